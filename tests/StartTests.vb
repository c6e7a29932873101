<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Jobs 1 and 18: the main window opens with the last controller IP, and the HELP pages.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Load_FillsDeviceIPWithLastSavedControllerIP()
        HelperFunctions.SaveLastSuccessedControllerIP("10.77.0.2")
        Using form As New Form1()
            form.Show()
            Assert.Equal("10.77.0.2", form.TextBoxIP.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Load_FillsAboutAndInfoPages()
        Using form As New Form1()
            form.Show()
            Assert.StartsWith("ABOUT THE APPLICATION", form.RichTextBoxAboutApp.Text)
            ' Shown, the About text keeps the RTF's formatting: a bold heading.
            form.TreeViewNavigation.SelectedNode = form.TreeViewNavigation.Nodes(2).Nodes(0)
            Application.DoEvents()
            form.RichTextBoxAboutApp.Select(0, 5)
            Assert.True(form.RichTextBoxAboutApp.SelectionFont.Bold)
            Dim info = form.RichTextBoxAppInfo.Text
            Assert.Contains("Version: " & GetType(Form1).Assembly.GetName().Version.ToString(), info)
            Assert.Contains("U144-X", info)
            Assert.Contains("U100-C", info)
        End Using
    End Sub

End Class

''' <summary>
''' Hides the tab headers at run time by answering TCM_ADJUSTRECT itself instead of passing it to
''' the base control.
''' </summary>
Friend Class TablessTabControl
    Inherits TabControl
    Private Const TCM_ADJUSTRECT As Integer = &H1328

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        If m.Msg = TCM_ADJUSTRECT AndAlso Not DesignMode Then
            m.Result = CType(1, IntPtr)
        Else
            MyBase.WndProc(m)
        End If
    End Sub

End Class

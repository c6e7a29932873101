Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Names Form1 as the main form that WindowsFormsApplicationBase opens at start.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TALVIRIO.Form1
        End Sub

    End Class

End Namespace

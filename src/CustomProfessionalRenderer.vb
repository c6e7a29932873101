''' <summary>
''' Paints the stock professional background, then turns rounded edges off for later painting and
''' draws a one-pixel LightGray line two pixels below the display area, widened four pixels each
''' side; a Lerp amount of 1 yields exactly the target RGB.
''' </summary>
Public Class CustomProfessionalRenderer
    Inherits ToolStripProfessionalRenderer
    Protected Overrides Sub OnRenderToolStripBackground(e As ToolStripRenderEventArgs)
        MyBase.OnRenderToolStripBackground(e)

        RoundedEdges = False
        Dim penColor = e.BackColor.Lerp(Color.LightGray, 1)
        Using borderPen As New Pen(penColor, 1)
            With e.ToolStrip.DisplayRectangle
                e.Graphics.DrawLine(borderPen, .Left - 4, .Bottom + 2, .Right + 4, .Bottom + 2)
            End With
        End Using

    End Sub

End Class

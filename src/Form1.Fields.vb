Partial Public Class Form1
    Inherits Form

#Region "Fields"

#End Region

End Class

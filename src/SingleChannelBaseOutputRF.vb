''' <summary>
''' Reports whether the status channel's enabled element holds one of six affirmative words; a
''' missing channel, a missing element or any other text gives False.
''' </summary>
Public MustInherit Class SingleChannelBaseOutputRF
    Inherits SingleChannelStatus

    Public ReadOnly Property Enabled As Boolean
        Get
            Select Case m_statChan?.Elements("enabled").Value
                Case "true", "on", "1", "enabled", "yes", "locked"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class

''' <summary>
''' Builds an RF output channel from its status and settings channel elements: Nothing becomes an
''' empty element, the status and settings roots are located above each one, and ts_mux output
''' elements are gathered from the settings root.
''' </summary>
Public MustInherit Class SingleChannelBaseOutputRFNew
    Inherits SingleChannelBaseOutputRF

    Private Sub New()
        ' hiding default constructor
    End Sub
    Sub New(statChannel As XElement, settChannel As XElement)
        m_statChan = If(statChannel, <empty/>)
        m_settChan = If(settChannel, <empty/>)
        m_rootStatus = m_statChan.GetSpecifiedParent("status", 10)
        m_rootSettings = m_settChan.GetSpecifiedParent("settings", 10)
        ' m_rootSettings may be Nothing, and then m_tsmuxes is empty.
        m_tsmuxes = If(m_rootSettings?.Descendants("ts_mux").Descendants("output"), Enumerable.Empty(Of XElement))
    End Sub

End Class

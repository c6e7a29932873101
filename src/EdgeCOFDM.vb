''' <summary>
''' Pairs channel settings with channel status from two XML trees and turns each matched pair into
''' an input or output channel object. The constructor takes both roots from the module base, or
''' uses an empty placeholder element when either is missing, so the queries find nothing. Inputs
''' and Outputs join a setting element to a status element when their "num" attributes are equal.
''' Each read of either property re-runs its query and builds new objects.
''' </summary>
Public Class EdgeCOFDM
    Private ReadOnly m_rootstat As XElement
    Private ReadOnly m_rootsett As XElement

    Public ReadOnly Property MB As TalvirioModuleBase

    Public Sub New(moduleBase As TalvirioModuleBase)
        MB = moduleBase
        ' With no module base or no root, the placeholder has no child elements, so both joins
        ' stay empty.
        m_rootstat = If(MB?.m_rootStatus, <test/>)
        m_rootsett = If(MB?.m_rootSettings, <test/>)
    End Sub

    ReadOnly Property Inputs As List(Of SingleChannelInputIPRX)
        Get
            Dim setEls = m_rootsett?.Elements("ip_receive").Elements("ip_rx")
            Dim statEls = m_rootstat?.Elements("ip_rx").Elements("channel")
            ' An empty side gives Nothing here, not an empty list.
            If setEls?.Count = 0 OrElse statEls?.Count = 0 Then Return Nothing
            ' Each equal-"num" pair yields one object, so a duplicated number on either side
            ' yields several.
            Dim channels = From setEl In setEls, statEl In statEls
                           Where setEl.@num = statEl.@num
                           Select New SingleChannelInputIPRX(statEl, setEl)
            Return channels?.ToList
        End Get
    End Property

    ReadOnly Property Outputs As List(Of SingleChannelOutputCOFDM)
        Get
            Dim statEls = m_rootstat?.Elements("output").Elements("channel")
            Dim setEls = m_rootsett.Elements("cofdm_service")?.Elements("channel")
            Dim channels = From chan In setEls, chanStat In statEls
                           Where chan.@num = chanStat.@num
                           Let rfout = New SingleChannelOutputCOFDM(chanStat, chan)
                           Order By rfout.Frequency Ascending
                           Select rfout
            Return channels.ToList
        End Get
    End Property

End Class

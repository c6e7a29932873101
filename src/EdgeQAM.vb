' Pairs a module's settings and status XML elements by their num attribute to build IP input
' channels and frequency-sorted QAM output channels. The constructor stores both XML roots once,
' and each property builds new channel objects from them on every read.
Imports System
Imports System.Xml.Linq
Public Class EdgeQAM
    Private ReadOnly m_rootstat As XElement
    Private ReadOnly m_rootsett As XElement
    Private _MB As TalvirioModuleBase
    Public ReadOnly Property MB As TalvirioModuleBase
        Get
            Return _MB
        End Get
    End Property
    Public ReadOnly Property Inputs As List(Of SingleChannelInputIPRX)
        Get
            Dim setEls = m_rootsett?.Elements("ip_receive").Elements("ip_rx")
            Dim statEls = m_rootstat?.Elements("ip_rx").Elements("channel")
            ' If either tree has no matching elements, the result is Nothing rather than an empty
            ' list.
            If setEls?.Count = 0 OrElse statEls?.Count = 0 Then Return Nothing
            ' Every settings element is compared with every status element. For example, num="2"
            ' on both sides gives one channel, and a num with no partner gives none.
            Dim channels = From setEl In setEls
                           From statEl In statEls
                           Where setEl.@num = statEl.@num
                           Select New SingleChannelInputIPRX(statEl, setEl)
            Return channels?.ToList
        End Get
    End Property
    Public ReadOnly Property Outputs As List(Of SingleChannelOutputQAM)
        Get
            Dim chanStats = m_rootstat?.Elements("output").Elements("channel")
            Dim chans = m_rootsett.Elements("qam_service")?.Elements("channel")
            Dim channels = From chan In chans
                           From chanStat In chanStats
                           Where chan.@num = chanStat.@num
                           Let rfout = New SingleChannelOutputQAM(chanStat, chan)
                           Order By rfout.Frequency
                           Select rfout
            Return channels?.ToList
        End Get
    End Property
    Sub New(moduleBase As TalvirioModuleBase)
        _MB = moduleBase
        ' An empty placeholder element lets later element queries run on an empty tree instead of
        ' a null root.
        m_rootstat = If(MB?.m_rootStatus, New XElement("test"))
        m_rootsett = If(MB?.m_rootSettings, New XElement("test"))
    End Sub
End Class

' Pairs settings and status XML channels from a module base by their num attribute, building IP
' receive inputs and FM outputs afresh on every property read. The constructor captures both roots
' once, so later reads see only these elements.
Option Explicit On
Option Strict On
Public Class EdgeFM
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
            Dim setEls As IEnumerable(Of XElement) =
                m_rootsett?.Elements("ip_receive").Elements("ip_rx")

            Dim statEls As IEnumerable(Of XElement) =
                m_rootstat?.Elements("ip_rx").Elements("channel")

            ' Returns Nothing rather than an empty list when either side has no elements, so
            ' callers must check for Nothing.
            If setEls?.Count = 0 OrElse statEls?.Count = 0 Then
                Return Nothing
            End If


            ' Each settings element is compared with every status element, so a num repeated among
            ' status channels yields several inputs for one settings channel.
            Return (From setEl In setEls
                    From statEl In statEls
                    Where setEl.@num = statEl.@num
                    Select New SingleChannelInputIPRX(statEl, setEl))?.ToList
        End Get
    End Property

    Public ReadOnly Property Outputs As List(Of SingleChannelOutputFM)
        Get
            Dim setEls As IEnumerable(Of XElement) =
                m_rootsett?.Elements("fm_service").Elements("channel")

            Dim statEls As IEnumerable(Of XElement) =
                m_rootstat?.Elements("output").Elements("channel")

            If setEls?.Count = 0 OrElse statEls?.Count = 0 Then
                Return Nothing
            End If


            ' Same pairing as Inputs, using the FM service and output sections.
            Return (From setEl In setEls
                    From statEl In statEls
                    Where setEl.@num = statEl.@num
                    Select New SingleChannelOutputFM(statEl, setEl))?.ToList
        End Get
    End Property

    Public Sub New(moduleBase As TalvirioModuleBase)
        Me._MB = moduleBase
        ' An empty placeholder element stands in when the module base or its root is Nothing, so
        ' the properties never dereference a missing root.
        m_rootstat = If(MB?.m_rootStatus, <test></test>)
        m_rootsett = If(MB?.m_rootSettings, <test></test>)
    End Sub

End Class

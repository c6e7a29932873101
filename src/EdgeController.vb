' Turns XML settings and status trees from a module into typed views. EdgeController reads a
' software version from the status tree, and from a "module_settings" root it takes the management
' IP, base and slot. EdgePAL rebuilds its lists on every property read. Inputs pairs ip_rx
' settings with status channels by their num attribute, and Outputs pairs output channels with
' tv_rf entries the same way.
Imports System.Windows.Forms
Imports System.Xml.Linq

''' <summary>
''' Edge Controller information holder
''' </summary>
Public Class EdgeController
    Public ReadOnly Property SW As String
    Public ReadOnly Property ManagementIP As String
    Public ReadOnly Property Base As Integer
    Public ReadOnly Property Slot As Integer
    Public ReadOnly Property ModulesStatus As XElement
    Public ReadOnly Property ModulesSettings As XElement

    Private Sub New()

    End Sub

    Public Sub New(modules_settings As XElement,
                   Optional modules_status As XElement = Nothing,
                   Optional status As XElement = Nothing)

        Me.ModulesSettings = modules_settings
        Me.ModulesStatus = modules_status

        If status IsNot Nothing Then
            ' The descendant axis takes the first swversion element at any depth, and SW stays
            ' Nothing when there is none.
            Me.SW = status...<swversion>.Value
        End If

        If modules_settings.Name.LocalName = "module_settings" Then
            For Each el As XElement In modules_settings.Elements("settings")
                ' Only childless entries whose trimmed text equals that exact phrase are used; if
                ' several match, the last one's values win.
                If el.HasElements = False AndAlso el.Value.Trim = "settings not available" Then
                    Me.ManagementIP = el.@mainip

                    ' A missing or non-numeric attribute leaves Base at 0, because TryParse writes
                    ' 0 when it fails.
                    Integer.TryParse(el.@base, Me.Base)

                    Integer.TryParse(el.@slot, Me.Slot)

                End If
            Next

        End If

    End Sub

End Class

Public Class EdgePAL
    Private ReadOnly m_rootstat As XElement
    Private ReadOnly m_rootsett As XElement
    ReadOnly Property MB As TalvirioModuleBase

    Public ReadOnly Property Inputs As List(Of SingleChannelInputIPRX)
        Get


            Dim ipRxSettElements = m_rootsett?.Elements("ip_receive").Elements("ip_rx")
            Dim ipRxStatElements = m_rootstat?.Elements("ip_rx").Elements("channel")
            ' An empty settings or status sequence makes the property return Nothing instead of an
            ' empty list.
            If ipRxSettElements?.Count = 0 OrElse
               ipRxStatElements?.Count = 0 _
            Then
                Return Nothing
            End If

            ' Each settings and status pair with an equal num gives one input, so settings nums
            ' 1,2 and status nums 2,3 give a single channel for num 2.
            Dim selectedValues = (
                From setEl As XElement In ipRxSettElements
                From statEl As XElement In ipRxStatElements
                Where setEl.@num = statEl.@num
                Select New SingleChannelInputIPRX(statEl, setEl))

            Return selectedValues?.ToList
        End Get
    End Property

    Public ReadOnly Property Outputs As List(Of SingleChannelOutputPAL)
        Get
            Dim tvServiceSettElements = m_rootsett?.Elements("tv_service").Elements("service")
            Dim tvRfSettElements = m_rootsett?.Elements("tv_rf").Elements("rf")
            Dim outputStatElements = m_rootstat?.Elements("output").Elements("channel")
            If tvRfSettElements?.Count = 0 OrElse
               outputStatElements?.Count = 0 _
            Then
                Return Nothing
            End If

            ' Disabled channels are dropped after pairing, and the rest are ordered by ascending
            ' frequency.
            Dim selectedValues = (
                From chEl As XElement In outputStatElements
                From rfEl As XElement In tvRfSettElements
                Where chEl.@num = rfEl.@num
                Let palChannel = New SingleChannelOutputPAL(chEl, rfEl)
                Where palChannel.Enabled
                Order By palChannel.Frequency
                Select palChannel)

            Return selectedValues?.ToList
        End Get
    End Property

    Public Sub New(moduleBase As TalvirioModuleBase)
        MB = moduleBase
        ' An empty placeholder element replaces a missing tree, so the properties then find no
        ' elements and return Nothing.
        m_rootstat = If(MB?.m_rootStatus, New XElement("test"))
        m_rootsett = If(MB?.m_rootSettings, New XElement("test"))
    End Sub

End Class

' Builds fresh lists of DVB inputs and IP transmit outputs on each property read, from the held
' module's status and settings XML.
Imports System.Xml.Linq

Public Class EdgeStreamer
    Public ReadOnly Property MB As TalvirioModuleBase

    Public ReadOnly Property DVBInputs As List(Of SingleChannelInputDVB)
        Get
            Return HelperFunctions.GetDVBInputs(MB.m_rootStatus, MB.m_rootSettings)
        End Get
    End Property

    Public ReadOnly Property IpOutputs As List(Of SingleChannelOutputIPTX)
        Get
            ' Pairs each status ip_tx channel with every settings ip_tx element whose num matches,
            ' so repeated nums give several outputs.
            Return (From ch In MB.m_rootStatus?.Elements("ip_tx").Elements("channel")
                    From iptx In MB.m_rootSettings?.Descendants("ip_tx")
                    Where ch.@num = iptx.@num
                    Select New SingleChannelOutputIPTX(ch, iptx, MB.DeviceName, MB.ManagementIP)).ToList()

        End Get
    End Property

    Public Sub New(moduleBase As TalvirioModuleBase)
        MB = moduleBase
    End Sub

End Class

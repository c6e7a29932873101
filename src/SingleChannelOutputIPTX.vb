' Presents one output channel, built from a status element and a settings element, as typed
' read-only properties, plus a device name and management address supplied by the caller. Most
' channel facts come from one free-text source string in the status data. Three regular
' expressions split that string into source kind and number, service name, type label and SID.
' Address, port and enable flag for ports A and B come from the settings. Each port's status comes
' from the status data and is forced to error when the service name reports a missing or
' unassigned service. Every read reparses the XML, and a Nothing element yields Nothing, empty,
' zero or default values.
Imports System.Text.RegularExpressions

Public Class SingleChannelOutputIPTX : Inherits SingleChannelStatus

#Region "Constants/Declares"
    ''' <summary>
    ''' Matches a parenthesised tail such as "(HD-TV, SID:1234)" and captures the label "HD-TV".
    ''' </summary>
    Private Const m_patternContentType As String = "\((\S+), SID:\d{1,5}\)"
    ''' <summary>
    ''' Captures the source kind and its number. The number is either one digit plus one non-dot
    ''' character, or a digit, any character and one or two digits. So "DVBS 2.13: x" yields "2.13"
    ''' and "CAM 1: x" yields "1:".
    ''' </summary>
    Private Const m_patternSource As String = "(DVBC/T|DVBS|MUX|CAM)[ ]?(\d{1}[^.]|(\d{1}).(\d{1,2}))"
    ''' <summary>
    ''' The groups are kind, number, service name, type label, and SID with its closing parenthesis.
    ''' On "DVBS 2.13: News (HD-TV, SID:1234)", group 3 is "News " including the space before the
    ''' parenthesis, because everything after it is optional.
    ''' </summary>
    Private Const m_patternSourceAll As String = "(DVBC/T|DVBS|MUX|CAM)[ ]??(\d{1}.??\d{0,2}): ([^:()\n]*)[ \(]*([^,: \n]*)[, ]*[SID:]*(\d{1,5}\))*"
#End Region

#Region "Properties"
    Public ReadOnly Property Name() As String
        Get
            Dim sourceValue As String = m_statChan?.<source>?.Value
            If String.IsNullOrEmpty(sourceValue) Then Return ""
            ' Falls back to the formatted Source text when the source string lacks the "kind
            ' number: name" shape.
            Dim rxMatch As Match = Regex.Match(sourceValue, m_patternSourceAll)
            If rxMatch.Success Then
                Return rxMatch.Groups(3).Value
            End If
            Return Source
        End Get
    End Property
    Public ReadOnly Property TSType() As HelperEnum.TSType
        Get
            Dim ts As HelperEnum.TSType
            ' A failed or missing parse leaves the enum's zero value; Protocol below behaves the
            ' same way.
            [Enum].TryParse(m_statChan?.<type>?.Value, ts)
            Return ts
        End Get
    End Property
    Public ReadOnly Property Protocol() As HelperEnum.IPProtocol
        Get
            Dim po As HelperEnum.IPProtocol
            [Enum].TryParse(m_settChan?.<mode>?.Value, po)
            Return po
        End Get
    End Property
    Public ReadOnly Property IpA() As String
        Get
            Return m_settChan?.<dest_ip_a>?.Value
        End Get
    End Property
    Public ReadOnly Property PortA() As Integer
        Get
            Dim tmp As Integer
            Integer.TryParse(m_settChan?.<dest_port_a>?.Value, tmp)
            Return tmp
        End Get
    End Property
    Public ReadOnly Property StatusA() As HelperEnum.StateOffErrorOk
        Get
            Dim status As HelperEnum.StateOffErrorOk
            ' Picks the data_port whose num attribute is "1" and parses its status text. Without
            ' such a port, status keeps the enum's zero value.
            [Enum].TryParse(m_statChan?.<data_port>?.Where(Function(d) d.@num = "1")?.<status>.Value, status)
            ' Unless the port is off, a service name containing "service not found" or
            ' "unassigned" overrides the parsed status with error. The match is case-sensitive.
            If status <> HelperEnum.StateOffErrorOk.off Then
                If Name.Contains("service not found") OrElse Name.Contains("unassigned") Then status = HelperEnum.StateOffErrorOk.error
            End If
            Return status
        End Get
    End Property
    Public ReadOnly Property AEnabled() As Boolean
        Get
            ' Only the exact text "1" enables the port. A missing element or missing settings
            ' gives False.
            Return m_settChan?.<txa>?.Value = "1"
        End Get
    End Property

    Public ReadOnly Property IpB() As String
        Get
            Return m_settChan?.<dest_ip_b>?.Value
        End Get
    End Property
    Public ReadOnly Property PortB() As Integer
        Get
            Dim tmp As Integer
            Integer.TryParse(m_settChan?.<dest_port_b>?.Value, tmp)
            Return tmp
        End Get
    End Property
    Public ReadOnly Property StatusB() As HelperEnum.StateOffErrorOk
        Get
            Dim status As HelperEnum.StateOffErrorOk
            ' Same rule as StatusA, applied to the data_port numbered "2".
            [Enum].TryParse(m_statChan?.<data_port>?.Where(Function(d) d.@num = "2")?.<status>.Value, status)
            If status <> HelperEnum.StateOffErrorOk.off Then
                If Name.Contains("service not found") OrElse Name.Contains("unassigned") Then status = HelperEnum.StateOffErrorOk.error
            End If
            Return status
        End Get
    End Property
    Public ReadOnly Property BEnabled() As Boolean
        Get
            Return m_settChan?.<txb>?.Value = "1"
        End Get
    End Property
    Public ReadOnly Property TSID() As Integer
        Get
            Dim tmpInt As Integer
            Integer.TryParse(m_statChan?.<tsid>?.Value, tmpInt)
            Return tmpInt
        End Get
    End Property
    Public ReadOnly Property ONID() As Integer
        Get
            Dim tmpInt As Integer
            Integer.TryParse(m_statChan?.<onid>?.Value, tmpInt)
            Return tmpInt
        End Get
    End Property
    Public ReadOnly Property SID() As Integer
        Get
            Dim sourceValue As String = m_statChan?.<source>?.Value
            If String.IsNullOrEmpty(sourceValue) Then Return 0
            ' At most five digits are captured, so CInt cannot overflow. "(HD-TV, SID:1234)" gives
            ' 1234, and no match gives 0.
            Dim rxMatch As Match = Regex.Match(sourceValue, "\(.*?SID:(\d{1,5})\)")
            If rxMatch.Success Then Return CInt(rxMatch.Groups(1).Value)
            Return 0
        End Get
    End Property
    Public ReadOnly Property ServiceType() As HelperEnum.VideoTypeEnum
        Get
            Dim sourceValue As String = m_statChan?.<source>?.Value
            If String.IsNullOrEmpty(sourceValue) Then Return HelperEnum.VideoTypeEnum.unknown
            ' These labels are the ones IncludedService writes to SType. An unrecognised label or
            ' missing parentheses yields unknown.
            Dim rxMatch As Match = Regex.Match(sourceValue, m_patternContentType)
            If rxMatch.Success Then
                Select Case rxMatch.Groups(1).Value
                    Case "SD-TV"
                        Return HelperEnum.VideoTypeEnum.SD
                    Case "HD-TV"
                        Return HelperEnum.VideoTypeEnum.HD
                    Case "Radio"
                        Return HelperEnum.VideoTypeEnum.Radio
                    Case "HEVC-DTV"
                        Return HelperEnum.VideoTypeEnum.UHD
                End Select
                Return HelperEnum.VideoTypeEnum.unknown
            End If
            Return HelperEnum.VideoTypeEnum.unknown
        End Get
    End Property
    Public ReadOnly Property Source() As String
        Get
            Dim sourceValue As String = m_statChan?.<source>?.Value
            If String.IsNullOrEmpty(sourceValue) Then Return ""
            Dim rxMatch As Match = Regex.Match(sourceValue, m_patternSource)
            ' Joins kind and number with one space, for example "DVBS 2.13". If the pattern fails,
            ' the whole source string is returned.
            If rxMatch.Success Then Return String.Format("{0} {1}", rxMatch.Groups(1).Value, rxMatch.Groups(2).Value)
            Return sourceValue
        End Get
    End Property
    Public Property Device() As String
    Public Property MgmtIP() As String
#End Region

#Region "Constructors"
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Device and MgmtIP are only stored for callers; no property of this class reads them.
    ''' </summary>
    Public Sub New(ByVal chanElemStat As XElement, ByVal iptxElemSett As XElement, Optional devicename As String = "", Optional deviceip As String = "")
        m_statChan = chanElemStat
        m_settChan = iptxElemSett
        Device = devicename
        MgmtIP = deviceip
    End Sub

#End Region
End Class

' Wraps a receiver channel's status and settings XML elements as typed DVB tuning values, and
' parses one network interface's XML into a fixed snapshot. For satellite and cable/terrestrial
' inputs, each property reads different element names. Satellite values usually come from the live
' status element, with the settings element as a fallback. When JESS mode is on, the satellite,
' user-band and polarisation values come from JESS-specific siblings under the settings element's
' parent. The interface class picks one of two XML layouts by module type and maps interface names
' to a type and port.
Imports System.Text.RegularExpressions

Public Class SingleChannelInputDVB
    Inherits SingleChannelStatus
    Public ReadOnly Property FrontendType As HelperEnum.StreamerInputType
    ''' <summary>
    ''' Satellite reads the status "standard" with hyphens removed, so "DVB-S2" is parsed as
    ''' "DVBS2". Cable/terrestrial parses the settings "system" text. A failed parse returns the
    ''' enum's default value.
    ''' </summary>
    Public ReadOnly Property Type As HelperEnum.DVBType
        Get
            Select Case FrontendType
                Case HelperEnum.StreamerInputType.DVBS
                    Dim standardvalue = m_statChan.Elements("standard")?.Value?.Replace("-", "")
                    Dim enum_out As HelperEnum.DVBType
                    System.Enum.TryParse(standardvalue, enum_out)
                    Return enum_out

                Case HelperEnum.StreamerInputType.DVBCT
                    Dim standardvalue = m_settChan.Elements("system").Value
                    Dim enum_out As HelperEnum.DVBType
                    System.Enum.TryParse(standardvalue, enum_out)
                    Return enum_out

                Case Else
                    Return HelperEnum.DVBType.Unknown
            End Select
        End Get
    End Property
    Public ReadOnly Property Frequency As Double
        Get
            Select Case FrontendType
                Case HelperEnum.StreamerInputType.DVBS
                    Dim freq As Double
                    ' The status value is scaled down by 1000, so 11494000 becomes 11494. A
                    ' missing or unparsable value leaves 0, and then the settings frequency is
                    ' used without that scaling.
                    Double.TryParse(m_statChan.Elements("frequency").Value, freq)
                    freq = freq / 1000
                    If freq = 0 Then
                        Double.TryParse(m_settChan.Elements("frequency").Value, freq)
                    End If
                    Return Math.Round(freq, 0)
                Case HelperEnum.StreamerInputType.DVBCT
                    Dim freq As Double
                    ' Cable/terrestrial frequencies are divided by 1000 and not rounded, unlike
                    ' the satellite branch.
                    Double.TryParse(m_settChan.Elements("frequency").Value, freq)
                    freq = freq / 1000
                    Return freq
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    Public ReadOnly Property Input As HelperEnum.RFInput
        Get
            Select Case FrontendType
                Case HelperEnum.StreamerInputType.DVBS
                    Dim input_enum As HelperEnum.RFInput
                    ' Satellite parses the settings "input" text directly into the enum.
                    System.Enum.TryParse(m_settChan.Elements("input").Value, input_enum)
                    Return input_enum

                Case HelperEnum.StreamerInputType.DVBCT
                    Dim val = -1
                    ' Cable/terrestrial reads "rf_output" from the parent settings and shifts it
                    ' by one, so "0" is parsed as RFInput "1".
                    Int32.TryParse(m_settChan.Parent.Elements("rf_output").Value, val)
                    Dim input_enum As HelperEnum.RFInput
                    System.Enum.TryParse((val + 1).ToString(), input_enum)
                    Return input_enum

                Case Else
                    Return HelperEnum.RFInput.unknown

            End Select
        End Get
    End Property
    Public ReadOnly Property JESS As Boolean
        Get
            ' True only when at least one jess_mode element exists under the parent and the first
            ' one's text is not "0".
            Return If(m_settChan.Parent.Elements("jess_mode")?.Count() > 0, False) AndAlso
                m_settChan.Parent.Elements("jess_mode")?.First().Value <> "0"
        End Get
    End Property
    Public ReadOnly Property UserBandID As Integer
        Get
            If JESS Then
                ' Finds the ub_id entry whose num attribute equals this channel's ub_chan and
                ' returns that num. First throws if no entry matches.
                Return m_settChan.Parent.Elements("ub_id").Where(Function(el) el.@num = m_settChan.Elements("ub_chan").Value).
                    Select(Function(el) CInt(el.@num)).First()
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property UserBandFreq As Integer
        Get
            If JESS Then
                ' Uses the same ub_id match as UserBandID, but returns its ub_freq, or 0 when that
                ' text is not numeric.
                Return m_settChan.Parent.Elements("ub_id").Where(Function(el) el.@num = m_settChan.Elements("ub_chan").Value).
                    Select(Function(el) el.Elements("ub_freq").Value).
                    Select(Function(freq) If(IsNumeric(freq), CInt(freq), 0)).First()
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property Sat As String
        Get
            If JESS Then
                Dim satSources = m_settChan.Parent.Elements("input_jess_sel")
                If satSources.Count > 0 Then
                    For Each satSource In satSources
                        ' In JESS mode the input code holds two characters. The first picks the
                        ' input_jess_sel entry by num, and the second picks the sat_name within
                        ' it. For example, "12" selects entry 1, name 2. A one-character code uses
                        ' itself for both.
                        If satSource.@num = m_settChan.Elements("input").Value.Substring(0, 1) Then
                            Dim inputValue = m_settChan.Elements("input").Value
                            inputValue = If(inputValue.Length > 1, inputValue.Substring(1, 1), inputValue)

                            ' A trailing ".sat" is stripped, so "X.sat" becomes "X".
                            Return satSource.Elements("sat_name").Where(Function(s) s.@num = inputValue)?.First().Value?.Replace(".sat", "")
                        End If
                    Next
                End If
            Else
                Dim satSources = m_settChan.Parent.Elements("input_sel")
                If satSources.Count > 0 Then
                    For Each satSource In satSources
                        ' Without JESS, the whole input code is matched against the input_sel num
                        ' attributes.
                        If satSource.@num = m_settChan.Elements("input").Value Then
                            Return satSource.Elements("sat_name").Value?.Replace(".sat", "")
                        End If
                    Next
                End If
            End If
            ' Reached when no entry matches or there are no source entries.
            Return ""
        End Get
    End Property
    Public ReadOnly Property Polarisation As String
        Get
            If JESS Then
                ' In JESS mode polarisation is stored on the channel itself rather than on the
                ' input entry.
                Return m_settChan.Elements("jess_pol").Value

            Else
                Dim satSources = m_settChan.Parent.Elements("input_sel")
                If satSources.Count > 0 Then
                    For Each satSource In satSources
                        If satSource.@num = m_settChan.Elements("input").Value Then
                            Return satSource.Elements("polarisation").Value
                        End If
                    Next
                End If
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property Symbolrate As Integer
        Get
            ' Parses directly into the property's implicit return variable. Missing or non-numeric
            ' text yields 0.
            Integer.TryParse(m_settChan.Elements("symbol_rate").Value, Symbolrate)
            Return Symbolrate
        End Get
    End Property
    Public ReadOnly Property PSK As String
        Get
            ' A missing modulation is replaced by a space so the regex simply fails and "" is
            ' returned. The leading digits and the PSK family are kept and any trailing rate is
            ' dropped. For example, "8PSK_23" gives "8PSK", "16APSK" gives "16APSK", and "QPSK"
            ' gives "QPSK".
            Dim match = Regex.Match(If(m_statChan.Elements("modulation").Value, " "), "(\d{0,2})(QPSK|PSK|APSK)_?(\d{1,3})?")
            If match.Success Then
                Return match.Groups.Item(1).Value & match.Groups.Item(2).Value
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property DVBStandard As String
        Get
            Return m_statChan.Elements("standard").Value
        End Get
    End Property
    Public ReadOnly Property [Alias] As String
        Get
            Return m_settChan.Elements("alias")?.Value
        End Get
    End Property
    Public ReadOnly Property TSID As Integer
        Get
            Dim tsid_str = m_statChan.Elements("ts_id").Value
            ' The status transport stream id wins unless it is empty or "0", in which case the
            ' configured value is used. Unparsable text gives 0.
            If String.IsNullOrEmpty(m_statChan.Elements("ts_id").Value) OrElse m_statChan.Elements("ts_id").Value = "0" Then
                tsid_str = m_settChan.Elements("ts_id").Value
            End If
            Dim tsid_int = 0
            Integer.TryParse(tsid_str, tsid_int)
            Return tsid_int
        End Get
    End Property
    Public ReadOnly Property ONID As Integer
        Get
            Dim onid_str = m_statChan.Elements("on_id").Value
            ' Same preference as TSID: the status original network id, falling back to the
            ' settings value when empty or "0".
            If String.IsNullOrEmpty(m_statChan.Elements("on_id").Value) OrElse m_statChan.Elements("on_id").Value = "0" Then
                onid_str = m_settChan.Elements("on_id").Value
            End If
            Dim onid_int = 0
            Integer.TryParse(onid_str, onid_int)
            Return onid_int
        End Get
    End Property
    Public ReadOnly Property Enabled As Boolean
        Get
            Dim stringvalue As String = ""

            Select Case FrontendType
                Case HelperEnum.StreamerInputType.DVBS
                    ' Satellite and cable/terrestrial store the enable flag under different
                    ' element names.
                    stringvalue = m_settChan.Elements("fe_ena").Value
                Case HelperEnum.StreamerInputType.DVBCT
                    stringvalue = m_settChan.Elements("enable").Value
                Case Else
                    Return False
            End Select

            ' Only these four exact strings count as enabled. Any other text, or a missing
            ' element, is False.
            If stringvalue = "on" OrElse stringvalue = "ok" OrElse stringvalue = "true" OrElse stringvalue = "enabled" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Hidden so an instance can only be built from both channel elements.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' The status element feeds the live values and the settings element the configured ones. Both
    ''' must be non-null, because the properties read from them without null checks.
    ''' </summary>
    Sub New(statChannel As XElement, settChannel As XElement, frontendtype As HelperEnum.StreamerInputType)
        m_statChan = statChannel
        m_settChan = settChannel
        _FrontendType = frontendtype
    End Sub
End Class

''' <summary>
''' Holds one interface's state, filled once in the constructor from whichever XML layout the module
''' type uses.
''' </summary>
Public Class ModuleInterfaceIP
    Private _Enabled As Boolean
    Private _LinkUp As Boolean
    Private _IP4 As String
    Private _IP6 As String
    Private _MAC As String
    Private _Type As HelperEnum.IPInterfaceType
    Private _Port As HelperEnum.Dataport

    Private Sub New()

    End Sub
    Sub New(ByRef elem As XElement, moduletype As HelperEnum.ModuleType)
        ' A null element leaves every field at its default: False, Nothing, or the enums' zero
        ' value.
        If Not elem Is Nothing Then
            If moduletype = HelperEnum.ModuleType.U159 Then
                _IP4 = elem.Elements("address4").Elements("address").Value
                _IP4 = Regex.Match(IP4, "(\d{1,3}.\d{1,3}.\d{1,3}.\d{1,3})[/]*?").Groups.Item(1).Value
                _IP6 = elem.Elements("address6").Elements("address").Value
                _Enabled = elem.Elements("enabled").Value = "true"
                _LinkUp = elem.Elements("up").Value = "true"
                _MAC = elem.Elements("mac").Value
                Dim loopback_type As HelperEnum.DataportLoopback
                ' The interface name is parsed case-insensitively, and the switch below splits it
                ' into an interface type and a data port.
                System.Enum.TryParse(elem.Elements("name").Value, True, loopback_type)
                Select Case loopback_type
                    Case HelperEnum.DataportLoopback.Mgmt_A
                        _Type = HelperEnum.IPInterfaceType.Mgmt
                        _Port = HelperEnum.Dataport.A
                    Case HelperEnum.DataportLoopback.Mgmt_B
                        _Type = HelperEnum.IPInterfaceType.Mgmt
                        _Port = HelperEnum.Dataport.B
                    Case HelperEnum.DataportLoopback.Data_A
                        _Type = HelperEnum.IPInterfaceType.Data
                        _Port = HelperEnum.Dataport.A
                    Case HelperEnum.DataportLoopback.Data_B
                        _Type = HelperEnum.IPInterfaceType.Data
                        _Port = HelperEnum.Dataport.B
                    Case HelperEnum.DataportLoopback.Data_C
                        _Type = HelperEnum.IPInterfaceType.Data
                        _Port = HelperEnum.Dataport.C
                    Case HelperEnum.DataportLoopback.Data_D
                        _Type = HelperEnum.IPInterfaceType.Data
                        _Port = HelperEnum.Dataport.D
                    Case HelperEnum.DataportLoopback.Lo
                        _Type = HelperEnum.IPInterfaceType.Loopback
                        _Port = HelperEnum.Dataport.Loopback
                    ' Unrecognised names fall through to Unknown for both type and port.
                    Case Else
                        _Type = HelperEnum.IPInterfaceType.Unknown
                        _Port = HelperEnum.Dataport.Unknown
                End Select
            Else
                ' The other layout has no IPv6 or MAC data, so both are set to empty strings.
                _IP4 = elem.Elements("address").Value
                _IP6 = ""
                _Enabled = elem.Elements("active").Value = "on"
                _LinkUp = elem.Elements("link").Value = "up"
                _MAC = ""

                ' Here the element's own tag name gives the type (case-insensitive), and its num
                ' attribute gives the port.
                System.Enum.TryParse(Of HelperEnum.IPInterfaceType)(elem.Name.LocalName, True, _Type)
                System.Enum.TryParse(Of HelperEnum.Dataport)(elem.@num, _Port)

            End If

        End If
    End Sub
    Public ReadOnly Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
    End Property
    Public ReadOnly Property LinkUp As Boolean
        Get
            Return _LinkUp
        End Get
    End Property
    Public ReadOnly Property IP4 As String
        Get
            Return _IP4
        End Get
    End Property
    Public ReadOnly Property IP6 As String
        Get
            Return _IP6
        End Get
    End Property
    Public ReadOnly Property MAC As String
        Get
            Return _MAC
        End Get
    End Property
    Public ReadOnly Property Type As HelperEnum.IPInterfaceType
        Get
            Return _Type
        End Get
    End Property
    Public ReadOnly Property Port As HelperEnum.Dataport
        Get
            Return _Port
        End Get
    End Property
End Class

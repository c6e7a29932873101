' Reads one two-line M3U playlist entry and can write it back out. The first line is an #EXTINF
' line holding a number and a service name; the second is an rtp or udp stream address. The
' two-argument constructor fills the properties from those lines. The empty constructor leaves
' them for the caller to set. The caller picks StringLineSatip or StringLineTvip to write the
' entry, or PhilipsXElement for an XML channel element.
Imports System.Text.RegularExpressions

Public Class M3UService
    ''' <summary>
    ''' The duration must be a single digit, and the number can have up to three digits;
    ''' "#EXTINF:0,12. News" gives number 12 and service name "News".
    ''' </summary>
    Private m_patternNumAlias As String = "#EXTINF:\d,(?<number>\d{0,3})[.][ ]\b(?<servicename>.+?)$"
    Private m_patternTvip As String = "(?<protocol>rtp|udp)://(?<ip>\d{1,3}.\d{1,3}.\d{1,3}.\d{1,3}):(?<port>\d{1,5})$"
    Private m_patternSatip As String = "(?<protocol>rtp|udp)://(?<ip>\d{1,3}.\d{1,3}.\d{1,3}.\d{1,3}):(?<port>\d{1,5})([?]stype=(?<stype>\d{1,2})&onid=(?<onid>\d{0,5})&tsid=(?<tsid>\d{0,5})&svcid=(?<sid>\d{0,5}))*?$"

    ''' <summary>
    ''' {2} is a CRLF, so the output splits into the #EXTINF line and the URL line, and the duration
    ''' is always written as 0.
    ''' </summary>
    Private Const m_formatSatip As String = "#EXTINF:0,{0}. {1}{2}{3}://{4}:{5}?stype={6}&onid={7}&tsid={8}&svcid={9}"
    Private Const m_formatTvip As String = "#EXTINF:0,{0}. {1}{2}{3}://{4}:{5}"
    Property Number As Int32
    Property [Alias] As String
    Property Protocol As String
    Property IPAddress As String
    Property Port As Int32
    Property SType As Int32
    Property TSID As Int32
    Property ONID As Int32
    Property SID As Int32
    Property IsValid As Boolean

    Property IsSatip As Boolean
    ReadOnly Property StringLineSatip As String
        Get
            Return String.Format(m_formatSatip, Number, [Alias], vbCrLf, Protocol, IPAddress, Port, SType, ONID, TSID, SID)
        End Get
    End Property

    ReadOnly Property StringLineTvip As String
        Get
            Return String.Format(m_formatTvip, Number, [Alias], vbCrLf, Protocol, IPAddress, Port)
        End Get
    End Property

    Private Sub CalculateService(ByVal line1 As String, ByVal line2 As String)
        ' Returning here leaves IsValid unchanged, which is False on a new instance.
        If String.IsNullOrEmpty(line1) Or String.IsNullOrEmpty(line2) Then Return

        Dim matchNumberAlias As Match = Regex.Match(line1, m_patternNumAlias)
        Dim matchIpPort = Regex.Match(line2, m_patternSatip)
        If Not (matchNumberAlias.Success) Or Not (matchIpPort.Success) Then
            IsValid = False
            Return
        End If
        IsValid = True

        Dim groups As GroupCollection = matchNumberAlias.Groups
        ' A failed parse, such as an empty number group, sets the property to 0.
        Int32.TryParse(groups.Item("number")?.Value, Me.Number)
        Me.Alias = groups.Item("servicename")?.Value

        groups = matchIpPort.Groups
        Me.Protocol = groups.Item("protocol")?.Value
        Me.IPAddress = groups.Item("ip")?.Value
        Int32.TryParse(groups.Item("port")?.Value, Me.Port)
        ' Groups that did not match have empty values, so these fields become 0.
        Int32.TryParse(groups.Item("stype")?.Value, Me.SType)
        Int32.TryParse(groups.Item("tsid")?.Value, Me.TSID)
        Int32.TryParse(groups.Item("onid")?.Value, Me.ONID)
        Int32.TryParse(groups.Item("sid")?.Value, Me.SID)
        Me.IsSatip = (Me.TSID + Me.ONID + Me.SID) > 0
    End Sub

    Public Sub New(line1 As String, line2 As String)
        Call CalculateService(line1, line2)
    End Sub

    Public Sub New()
    End Sub

    ReadOnly Property PhilipsXElement As XElement
        Get
            ' The url gets a fixed "/0/0/0/VBR" suffix, and only the name attribute of Setup comes
            ' from the entry.
            Return (<Channel>
                        <Multicast url=<%= $"multicast://{Me.IPAddress}:{Me.Port}/0/0/0/VBR" %>>
                        </Multicast>
                        <Setup presetnumber="0" name=<%= Me.Alias %> blank="0" skip="0" FreePKG="0" PayPKG1="0" PayPKG2="0" logo=""
                            TTV1="0" TTV2="0" TTV3="0" TTV4="0" TTV5="0" TTV6="0" TTV7="0" TTV8="0" TTV9="0" TTV10="0">
                        </Setup>
                    </Channel>)
        End Get
    End Property

End Class

' Wraps one module's status and settings XML roots and works out its identity, health and network
' details from them on every read; nothing is cached. Type is the hub of the class. It is parsed
' from the device name with a regular expression, it selects SubCategory and through that
' Category, and it chooses the U159 element layout. That layout differs for alarms, the software
' version, interfaces and the same-module check. Many getters use ?. on the roots, so a missing
' root gives Nothing or a zero value there. The two private helpers serve the U159 branch of
' IsSameModule.
Imports System.Text.RegularExpressions

Public Class TalvirioModuleBase
    Inherits BaseFieldsNonController
    Implements INonControllerXmlsProperties

    Public ReadOnly Property RootStatus As XElement Implements INonControllerXmlsProperties.RootStatus
        Get
            Return m_rootStatus
        End Get
    End Property
    Public ReadOnly Property RootSettings As XElement Implements INonControllerXmlsProperties.RootSettings
        Get
            Return m_rootSettings
        End Get
    End Property

    '
    ' information pertaining to the module itself
    '

    Public ReadOnly Property Name As String
        Get
            ' The name comes from the settings root's system/name, not from status, and is Nothing
            ' when either is absent.
            Return m_rootSettings?.Elements("system").Elements("name").Value
        End Get
    End Property
    Public ReadOnly Property Alarms As List(Of String)
        Get
            Dim table As IEnumerable(Of XElement)
            Select Case Me.Type
                Case ModuleType.U159
                    ' U159 keeps its alarms in alarm_table and other types use active_alarm_table;
                    ' the ... axis collects message elements at any depth below the table.
                    table = m_rootStatus?.<alarm_table>...<message>
                Case Else
                    table = m_rootStatus?.<active_alarm_table>...<message>
            End Select
            ' A missing status root gives Nothing, while a root with no alarm messages gives an
            ' empty list.
            Dim _alarms = table?.Select(Function(alarm) alarm.Value)
            Return _alarms?.ToList
        End Get
    End Property


    ''' <summary>
    ''' For U159 the sorted channel id lists from status and settings are compared, and a missing
    ''' settings root gives False. Other types compare the first hwid found in each root.
    ''' </summary>
    Public ReadOnly Property IsSameModule As Boolean
        Get
            If Me.Type = ModuleType.U159 Then
                Dim settingsIds = OutputCheckU159Settings()
                ' Both lists are sorted, so channel order in the XML does not matter: status ids
                ' "2","1" against settings ids "1","2" give True.
                Return settingsIds IsNot Nothing AndAlso OutputCheckU159Status.SequenceEqual(settingsIds)
            Else
                ' Descendants finds the first hwid at any depth; if neither root has one, both
                ' sides are Nothing and compare equal, which gives True.
                Dim mystatushwid = m_rootStatus?.Descendants("hwid").Value
                Dim mysettingshwid = m_rootSettings?.Descendants("hwid").Value
                Return mystatushwid = mysettingshwid
            End If
        End Get
    End Property

    Public ReadOnly Property DeviceName As String
        Get
            ' Type is parsed from this value, so every property driven by Type depends on what
            ' GetDeviceName returns for the status root.
            Return m_rootStatus.GetDeviceName
        End Get
    End Property
    Public ReadOnly Property DisplayName As String
        Get
            If Me.Type = ModuleType.U159 Then
                ' U159 always reports the fixed text "U159"; other types use the first
                ' display-name element found at any depth.
                Return "U159"
            Else
                Return m_rootStatus?.Descendants("display-name")?.Value
            End If
        End Get
    End Property
    Public ReadOnly Property Type As ModuleType
        Get
            ' An empty or missing device name skips the regex and returns Unknown directly.
            If String.IsNullOrEmpty(Me.DeviceName) Then Return ModuleType.Unknown
            ' Takes the model code from the end of the device name: "U", a 1 or 2, two digits, an
            ' optional hyphen, then an optional X or C. Only a C stays part of the code: "U100-C"
            ' gives "U100C" and "U144-X" gives "U144". With no match the text is empty, TryParse
            ' fails and the zero value is returned.
            Dim match = Regex.Match(DeviceName, "(U[1-2]\d{2})[-]?(X|C)?$")
            Dim ret As ModuleType
            ' A matched code that names no ModuleType member also fails to parse and returns the
            ' zero value.
            [Enum].TryParse(Of ModuleType)(match.Groups(1).Value & match.Groups(2).Value.Replace("X", ""), ret)
            Return ret
        End Get
    End Property
    Public ReadOnly Property SubCategory As ModuleSubCategory
        Get
            ' Type, regex included, is recomputed on each read. U159 shares the EdgeQAM
            ' subcategory with U154 and U158, and U100C is the only code mapped to Controller.
            Select Case Me.Type
                Case ModuleType.U100C : Return ModuleSubCategory.Controller
                Case ModuleType.U144,
						 ModuleType.U148, ModuleType.U149,
						 ModuleType.U164, ModuleType.U168 : Return ModuleSubCategory.EdgeStreamer
                Case ModuleType.U115, ModuleType.U116, ModuleType.U118, ModuleType.U208 : Return ModuleSubCategory.EdgePAL
                Case ModuleType.U159 : Return ModuleSubCategory.EdgeQAM
                Case ModuleType.U124, ModuleType.U125 : Return ModuleSubCategory.EdgeFM
                Case ModuleType.U154, ModuleType.U158 : Return ModuleSubCategory.EdgeQAM
                Case ModuleType.U174 : Return ModuleSubCategory.EdgeCOFDM
                Case ModuleType.U194 : Return ModuleSubCategory.EdgeDescrambler
                Case Else : Return ModuleSubCategory.Unknown
            End Select
        End Get
    End Property
    Public ReadOnly Property Category As ModuleCategory
        Get
            ' Every edge subcategory counts as NonController; Unknown stays Unknown.
            Select Case SubCategory
                Case ModuleSubCategory.Controller : Return ModuleCategory.Controller
                Case ModuleSubCategory.EdgeStreamer, ModuleSubCategory.EdgeQAM, ModuleSubCategory.EdgeCOFDM, ModuleSubCategory.EdgePAL, ModuleSubCategory.EdgeFM, ModuleSubCategory.EdgeDescrambler : Return ModuleCategory.NonController
                Case Else : Return ModuleCategory.Unknown
            End Select
        End Get
    End Property
    Public ReadOnly Property HWID As String
        Get
            Return m_rootStatus?.Descendants("hwid").Value
        End Get
    End Property
    Public ReadOnly Property [SW] As String
        Get
            ' U159 names the element sw_version and other types use swversion; the first match at
            ' any depth is returned.
            If Type = ModuleType.U159 Then
                Return m_rootStatus?.Descendants("sw_version").Value
            Else
                Return m_rootStatus?.Descendants("swversion").Value
            End If
        End Get
    End Property
    Public ReadOnly Property ModuleStatus As ModuleStatus
        Get
            Dim ret As ModuleStatus
            ' The first summary text under a general element is parsed by name; a missing root, a
            ' missing element or text that names no ModuleStatus member leaves the zero value.
            [Enum].TryParse(Of ModuleStatus)(m_rootStatus?.Descendants("general").Elements("summary").Value, ret)
            Return ret
        End Get
    End Property
    Public ReadOnly Property Interfaces As List(Of ModuleInterfaceIP)
        Get
            Dim nodes As IEnumerable(Of XElement)
            If Type = ModuleType.U159 Then
                ' U159 lists interfaces under netstats/interface, while other types treat every
                ' child of ip as an interface; each element goes to ModuleInterfaceIP together
                ' with Type.
                nodes = m_rootStatus?.Elements("netstats").Elements("interface")
            Else
                nodes = m_rootStatus?.Elements("ip").Elements()
            End If
            Dim _interfaces = nodes?.Select(Function(el) New ModuleInterfaceIP(el, Type))
            ' An empty result gives Nothing rather than an empty list. The query is lazy, so Count
            ' and ToList each enumerate it separately.
            If _interfaces Is Nothing OrElse _interfaces.Count <= 0 Then Return Nothing
            Return _interfaces?.ToList
        End Get
    End Property
    Public ReadOnly Property ManagementIP As String
        Get
            ' Interfaces is rebuilt on each access, three times here. The result is the IP4 of the
            ' first enabled, link-up interface of Mgmt type, or Nothing when none qualifies.
            If Me.Interfaces IsNot Nothing AndAlso Me.Interfaces.Count > 0 Then
                Dim ret = Me.Interfaces.Where(Function(iface) iface.Type = IPInterfaceType.Mgmt).
                                        Where(Function(iface) iface.Enabled).
                                        Where(Function(iface) iface.LinkUp).
                                        Select(Function(iface) iface.IP4)?.FirstOrDefault
                Return ret
            End If
            Return Nothing
        End Get
    End Property

    ' workaround for U159 odd implementation
    Private Function OutputCheckU159Status() As List(Of String)
        ' Status side of the U159 check: it takes the ids of output/channel_list/channel and sorts
        ' them in place, and a channel without an id adds Nothing. A missing status root gives
        ' Nothing.
        Dim collection As List(Of String) = m_rootStatus?.Elements("output").Elements("channel_list").Elements("channel").Select(Function(el) el.Elements("id").Value)?.ToList
        If collection Is Nothing Then Return Nothing
        collection.Sort()
        Return collection
    End Function
    Private Function OutputCheckU159Settings() As List(Of String)
        ' Settings side: it takes the ids of rf_data/rf_channel_list/chan and sorts them the same
        ' way, so both lists line up element by element.
        Dim collection As List(Of String) = m_rootSettings?.Elements("rf_data").Elements("rf_channel_list").Elements("chan").Select(Function(el) el.Elements("id").Value)?.ToList
        If collection Is Nothing Then Return Nothing
        collection.Sort()
        Return collection
    End Function


    Private Sub New()
        ' hiding default constructor
    End Sub
    ''' <summary>
    ''' The roots are stored as given and may be Nothing; because the getters re-read them on every
    ''' access, later changes to these XElements show up in results.
    ''' </summary>
    Public Sub New(rootstatus As XElement, rootsettings As XElement)
        m_rootStatus = rootstatus
        m_rootSettings = rootsettings
    End Sub

End Class

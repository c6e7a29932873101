' Loads one headend device's XML roots in one of three ways: over HTTP from an IP address, from
' two files the user picks, or from two elements passed in. The roots are stored in fields
' inherited from MainXmlRootFields, and then ControllerXmlsLoaded or NonControllerXmlsLoaded is
' raised. The class handles its own events, so module processing runs synchronously inside the
' LoadXmls call. The controller handler pairs each module's status with the settings entry that
' has the same mainip and passes each pair to ProcessNonController, which appends a
' TalvirioModuleBase to ModuleBases when both halves belong to the same module. Most failures are
' reported through message boxes, not thrown to the caller.
Imports System.Net
Imports System.Xml.XPath

''' <summary>
''' Holds the status and settings roots of one headend device, loaded from its IP or from two local
''' files. For controllers it builds one TalvirioModuleBase per module, or for a single module it
''' builds just that module.
''' </summary>
Public Class XmlContainer
    Inherits MainXmlRootFields
    Implements INonControllerXmlsProperties,
               IControllerXmlsProperties,
               IXmlsLoadedEvents
    ''' <summary>
    ''' Both events are raised only after the matching root fields are assigned, and the handlers
    ''' further down read those fields.
    ''' </summary>
    Public Event ControllerXmlsLoaded As IXmlsLoadedEvents.ControllerXmlsLoadedEventHandler Implements IXmlsLoadedEvents.ControllerXmlsLoaded
    Public Event NonControllerXmlsLoaded As IXmlsLoadedEvents.NonControllerXmlsLoadedEventHandler Implements IXmlsLoadedEvents.NonControllerXmlsLoaded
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
    Public ReadOnly Property RootModulesStatus As XElement Implements IControllerXmlsProperties.RootModulesStatus
        Get
            Return m_rootModulesStatus
        End Get
    End Property
    Public ReadOnly Property RootModulesSettings As XElement Implements IControllerXmlsProperties.RootModulesSettings
        Get
            Return m_rootModulesSettings
        End Get
    End Property
    Public ReadOnly Property DeviceCategory As ModuleCategory
        Get
            Return m_deviceCategory
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until the first module is accepted, and is never cleared, so repeated loads on
    ''' one instance keep appending.
    ''' </summary>
    Public ReadOnly Property ModuleBases As List(Of TalvirioModuleBase)
        Get
            Return m_mbases
        End Get
    End Property
    ''' <summary>
    ''' Set to True only when controller status and settings mainip lists differ, and never reset
    ''' afterwards.
    ''' </summary>
    Public ReadOnly Property Failed As Boolean
        Get
            Return m_failedProcessing
        End Get
    End Property
    Private m_mbases As List(Of TalvirioModuleBase)
    Private m_failedProcessing As Boolean
    ''' <summary>
    ''' Fetches status.xml first and builds a TalvirioModuleBase without settings only to read its
    ''' Category, which decides the next downloads: module_status and module_settings for a
    ''' controller, settings for a non-controller.
    ''' </summary>
    Public Overloads Sub LoadXmls(ip As String)
        Dim xmlip = ip.Trim()

        If String.IsNullOrEmpty(xmlip) OrElse Not Text.RegularExpressions.Regex.IsMatch(xmlip, g_patternIP) Then
            MsgBox("Cancelled. No valid IP.", vbExclamation)
            Return
        End If
        m_root1 = GetSingleXmlFromIP(xmlip, "status")
        ' A Nothing result means GetSingleXmlFromIP has already shown its message, so the method
        ' simply ends.
        If m_root1 IsNot Nothing Then
            Dim mbase = New TalvirioModuleBase(m_root1, Nothing)
            m_deviceCategory = mbase.Category
            Select Case m_deviceCategory
                Case ModuleCategory.Controller
                    m_rootModulesStatus = GetSingleXmlFromIP(xmlip, "module_status")
                    m_rootModulesSettings = GetSingleXmlFromIP(xmlip, "module_settings")
                    m_rootStatus = m_root1
                    m_deviceCategory = ModuleCategory.Controller
                    RaiseEvent ControllerXmlsLoaded()
                Case ModuleCategory.NonController
                    m_rootStatus = m_root1
                    m_rootSettings = GetSingleXmlFromIP(xmlip, "settings")
                    m_deviceCategory = ModuleCategory.NonController
                    RaiseEvent NonControllerXmlsLoaded()
                Case Else
                    MsgBox("Failed reading " & xmlip, vbExclamation)
            End Select
        End If
    End Sub
    Public Overloads Sub LoadXmls()
        ' FileNames order is not relied on, because BothXmlsLoaded accepts either file of a pair
        ' first.
        Using fdialog As New OpenFileDialog With {.Title = "Load exact two XMLs from same TALVIRIO device:", .DefaultExt = "xml", .Filter = "XML files|*.xml", .RestoreDirectory = True, .Multiselect = True}
            If fdialog.ShowDialog = DialogResult.OK Then
                If fdialog.FileNames.Count = 2 Then
                    Try
                        ' Both files are parsed before any processing, so a failure in either one
                        ' aborts the whole load.
                        m_root1 = XElement.Load(fdialog.FileNames(0))
                        m_root2 = XElement.Load(fdialog.FileNames(1))
                    Catch e As Exception
                        MsgBox($"Could not load XML files!{vbCrLf}{vbCrLf}Error: {vbCrLf}{e.Message}{vbCrLf}{vbCrLf}Source: {e.Source}", vbCritical)
                        Return
                    End Try
                    Try
                        BothXmlsLoaded()
                    Catch e As Exception
                        MsgBox($"Failed processing loaded XML files!{vbCrLf}{vbCrLf}Error: {vbCrLf}{e.Message}{vbCrLf}{vbCrLf}Reason: {e.StackTrace?.ToString}", vbCritical)
                        Return
                    End Try
                Else 'not two files chosen?
                    MsgBox($"Cancelled.{vbCrLf}Please choose exactly two files!", vbExclamation)
                    Return
                End If
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Lets callers that already hold parsed elements reuse the same classification and error
    ''' handling as the file dialog path.
    ''' </summary>
    Public Overloads Sub LoadXmls(root1 As XElement, root2 As XElement)
        m_root1 = root1
        m_root2 = root2
        Try
            BothXmlsLoaded()
        Catch e As Exception
            MsgBox($"Failed processing loaded XML files!{vbCrLf}{vbCrLf}Error: {vbCrLf}{e.Message}{vbCrLf}{vbCrLf}Reason: {e.StackTrace?.ToString}", vbCritical)
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Classifies the pair by root local name after namespaces are stripped, so prefixed roots
    ''' still match. A valid pair is status plus settings or module_status plus module_settings, in
    ''' either order. For example, root1 "settings" with root2 "status" takes the settings branch
    ''' and raises NonControllerXmlsLoaded.
    ''' </summary>
    Private Sub BothXmlsLoaded()
        ' If either root is Nothing, nothing happens and no message is shown.
        If m_root1 IsNot Nothing AndAlso m_root2 IsNot Nothing Then
            m_root1.RemoveAllNamespaces()
            m_root2.RemoveAllNamespaces()

            Select Case m_root1.Name.LocalName
                Case "status"
                    m_rootStatus = m_root1
                    If m_root2.Name.LocalName = "settings" Then
                        m_rootSettings = m_root2
                        RaiseEvent NonControllerXmlsLoaded()
                    Else
                        ' Only this branch clears the half it assigned on a mismatch; the other
                        ' branches leave their first root set.
                        m_rootStatus = Nothing
                        MsgBox("Wrong XML files!", vbCritical)
                    End If
                Case "settings"
                    m_rootSettings = m_root1
                    If m_root2.Name.LocalName = "status" Then
                        m_rootStatus = m_root2
                        RaiseEvent NonControllerXmlsLoaded()
                    Else
                        MsgBox("Wrong XML files!", vbCritical)
                    End If
                Case "module_status"
                    m_rootModulesStatus = m_root1
                    If m_root2.Name.LocalName = "module_settings" Then
                        m_rootModulesSettings = m_root2
                        RaiseEvent ControllerXmlsLoaded()
                    Else
                        MsgBox("Wrong XML files!", vbCritical)
                    End If
                Case "module_settings"
                    m_rootModulesSettings = m_root1
                    If m_root2.Name.LocalName = "module_status" Then
                        m_rootModulesStatus = m_root2
                        RaiseEvent ControllerXmlsLoaded()
                    Else
                        MsgBox("Wrong XML files!", vbCritical)
                    End If
                Case Else
                    MsgBox("Wrong XML files!", vbCritical)
            End Select
        End If
    End Sub
    Private Function GetSingleXmlFromIP(ipaddress As String, xmlname As String) As XElement
        Dim sampleUri As String = $"http://{ipaddress}/{xmlname}.xml"
        Dim resultatUri As Uri = Nothing
        If Not Uri.TryCreate(sampleUri, UriKind.Absolute, resultatUri) Then
            MsgBox("Cancelled. Invalid IP!", vbExclamation)
            Return Nothing
        Else
            If resultatUri.IsLoopback Then
                MsgBox("Cancelled. Invalid IP!", vbExclamation)
                Return Nothing
            End If
        End If
        Dim stream As IO.Stream
        Using WebReader As New WebClient
            Try
                stream = WebReader.OpenRead(resultatUri)
            Catch e As Exception
                MsgBox($"Could not get data.{vbCrLf}{vbCrLf}Reason: {e.Message}{vbCrLf}Details: {e.InnerException?.Message}", vbCritical)
                Return Nothing
            End Try
        End Using
        ' The stream is closed in Finally whether parsing succeeds or fails.
        Try
            Dim root1 = XElement.Load(stream)
            ' Stripping namespaces lets later lookups by plain names such as "module" and
            ' "settings" match.
            root1.RemoveAllNamespaces()
            Return root1
        Catch e As Exception
            MsgBox($"Could not load XML. {vbCrLf}{vbCrLf}Reason:{vbCrLf}{e.Message}{vbCrLf}{vbCrLf}Source: {e.Source}", vbCritical)
            Return Nothing
        Finally
            stream.Close()
        End Try
    End Function
    ''' <summary>
    ''' On the status side, only modules that have a status/name child are kept; on the settings
    ''' side, only settings elements that have both children and attributes. The two mainip
    ''' sequences must match in order: [a,b] against [a,b] passes, but [a,b] against [b,a] fails,
    ''' because SequenceEqual compares position by position.
    ''' </summary>
    Private Sub ControllerXml_Loaded() Handles Me.ControllerXmlsLoaded
        Dim xmlinstances As IEnumerable(Of String) = (m_rootModulesStatus?.Elements("module")).Where(Function(mx) mx.XPathSelectElement("./status/name") IsNot Nothing).Select(Function(mx) mx.@mainip)
        Dim xmlsettingsinstances As IEnumerable(Of String) = (m_rootModulesSettings?.Elements("settings")).Where(Function(mx) mx.HasElements AndAlso mx.HasAttributes).Select(Function(mx) mx.@mainip)
        m_deviceCategory = ModuleCategory.Controller
        If xmlinstances.SequenceEqual(xmlsettingsinstances) Then
            Dim xml1 = m_rootModulesStatus?.Elements("module")
            Dim xml2 = (m_rootModulesSettings?.Elements("settings")).Where(Function(mx) mx.HasElements AndAlso mx.HasAttributes)
            ' Pairs by mainip through a nested scan. xml1 is not filtered, so a module without
            ' status/name is still processed if a settings entry shares its mainip.
            For Each mx In xml1
                For Each mysx In xml2
                    If mx.@mainip = mysx.@mainip Then
                        ProcessNonController(mx.Elements("status").First, mysx)
                    End If
                Next
            Next
        Else
            m_failedProcessing = True
            MsgBox("Loaded XMLs not from same controller!", vbCritical)
        End If
    End Sub
    ''' <summary>
    ''' Rechecks the category from the status root, so a controller status file paired with a
    ''' settings file is rejected here.
    ''' </summary>
    Private Sub NonControllerXml_Loaded() Handles Me.NonControllerXmlsLoaded
        Dim mbase = New TalvirioModuleBase(m_rootStatus, Nothing)
        m_deviceCategory = mbase.Category
        If m_deviceCategory = ModuleCategory.NonController Then
            ProcessNonController(m_rootStatus, m_rootSettings)
        Else
            MsgBox("Loaded XMLs not from same module!", vbExclamation)
        End If
    End Sub
    Private Sub ProcessNonController(stat As XElement, sett As XElement)
        If stat IsNot Nothing Then
            ' A literal pattern makes this a substring test over the whole concatenated text of
            ' the status element.
            If Text.RegularExpressions.Regex.IsMatch(stat.Value, "status not available") Then
                ' Only a module inside a controller file has a parent carrying mainip; a
                ' standalone status root has no parent, so ip is Nothing.
                Dim ip = stat.Parent?.@mainip
                Dim failedModule = New TalvirioModuleBase(stat, sett)
                MsgBox($"Failed adding {failedModule.DeviceName} ({ip}) - <status.xml> empty!", vbExclamation)
            Else
                ' The list is created lazily, on the first status that is not empty.
                If m_mbases Is Nothing Then
                    m_mbases = New List(Of TalvirioModuleBase)
                End If
                Dim mbase = New TalvirioModuleBase(stat, sett)
                ' IsSameModule decides whether the status and settings pair is kept.
                If mbase.IsSameModule Then
                    m_mbases.Add(mbase)
                Else
                    MsgBox($"Failed adding {mbase.DisplayName} - XMLs not from same module!", vbExclamation)
                End If
            End If
        End If
    End Sub

End Class

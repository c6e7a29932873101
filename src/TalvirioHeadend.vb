' Builds an in-memory headend from device XML and turns it into tree views, data tables and text
' exports. ReadDevice or LoadDevice starts a new XmlContainer load. The container answers with a
' controller event or a non-controller event. Both handlers turn each loaded module base into a
' TalvirioModule through the private SingleModuleAdded event, then raise DeviceAdded unless the
' load was cancelled. m_modules and m_ctrl are the shared state that every export method reads
' again on each call, so the results always reflect the latest load.
Imports System.Text

Public Class TalvirioHeadend
    Public Event DeviceAdded()
    Private Event SingleModuleAdded(moduleBase As TalvirioModuleBase)
    Public Event ControllerAdded()
    Public Event NonControllerAdded()

    ''' <summary>
    ''' Each ReadDevice or LoadDevice assigns a new container. Because the field is WithEvents, the
    ''' Handles clauses move to that new instance, so only the latest load reaches Controller_Added
    ''' and NonController_Added.
    ''' </summary>
    Private WithEvents DeviceXmls As XmlContainer
    ''' <summary>
    ''' The same list that Modules returns. It stays Nothing until the first module is added, which
    ''' is why every reader checks for Nothing as well as for zero items.
    ''' </summary>
    Public m_modules As List(Of TalvirioModule)
    ''' <summary>
    ''' Assigned only when a controller load goes through. Single-module loads leave it alone, so a
    ''' controller from an earlier load stays and DisplayOverview still shows it.
    ''' </summary>
    Private m_ctrl As EdgeController
    ''' <summary>
    ''' Set only by single-module loads, to "TALVIRIO &lt;name&gt; loaded" for the first module of
    ''' that load.
    ''' </summary>
    Public Status As String
    ''' <summary>
    ''' True after a controller load, False after a load of single modules. A read via IP clears it
    ''' first, so it stays False when that read fails or is cancelled.
    ''' </summary>
    Public Property ControllerLoaded As Boolean
    Public ReadOnly Property Controller As EdgeController
        Get
            Return m_ctrl
        End Get
    End Property
    Public ReadOnly Property Modules As List(Of TalvirioModule)
        Get
            Return m_modules
        End Get
    End Property
    ''' <summary>
    ''' This and the following output properties build a new table or string from the current
    ''' modules on every read. Nothing is cached, so each binding gets a fresh snapshot.
    ''' </summary>
    Public ReadOnly Property InputStreamer As DataTable
        Get
            Return GetInputStreamer()
        End Get
    End Property

    Public ReadOnly Property OutputIPStreams As DataTable
        Get
            Return GetOutputIPStreams()
        End Get
    End Property

    Public ReadOnly Property OutputQAM As DataTable
        Get
            Return GetOutputQAM()
        End Get
    End Property
    ''' <summary>
    ''' Returns semicolon-separated text lines, not a DataTable. It returns Nothing when no module
    ''' was ever loaded.
    ''' </summary>
    Public ReadOnly Property ServicesQAM As String
        Get
            Return CalculateKommaSeparatedOutputQAM()
        End Get
    End Property

    Public ReadOnly Property OutputFM As DataTable
        Get
            Return GetOutputFM()
        End Get
    End Property

    Public ReadOnly Property OutputSPTS As DataTable
        Get
            Return GetOutputIPStreamsSPTS()
        End Get
    End Property

    Public ReadOnly Property OutputPAL As DataTable
        Get
            Return GetOutputPAL()
        End Get
    End Property
    ''' <summary>
    ''' Clears ControllerLoaded before loading, so a failed or cancelled read never leaves it True.
    ''' The outcome arrives only through the container's load events.
    ''' </summary>
    Public Sub ReadDevice(ip As String)
        ControllerLoaded = False
        DeviceXmls = New XmlContainer
        DeviceXmls.LoadXmls(ip)
    End Sub
    ''' <summary>
    ''' Unlike ReadDevice, this leaves ControllerLoaded unchanged until one of the load handlers
    ''' sets it.
    ''' </summary>
    Public Sub LoadDevice()
        DeviceXmls = New XmlContainer()
        DeviceXmls.LoadXmls()
    End Sub
    ''' <summary>
    ''' Runs when the container reports a controller load. It checks in order for a failed parse,
    ''' then for no module list, then asks for confirmation if modules already exist. Only after all
    ''' three does it replace the controller and the module list. Each early return leaves m_ctrl,
    ''' m_modules and ControllerLoaded as they were.
    ''' </summary>
    Private Sub Controller_Added() Handles DeviceXmls.ControllerXmlsLoaded
        If DeviceXmls.Failed Then
            MsgBox("Failed processing XML files", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return
        End If
        ' A Nothing list returns before m_ctrl is rebuilt. An empty but non-Nothing list goes on
        ' and yields a controller with no modules.
        If DeviceXmls.ModuleBases Is Nothing Then
            MsgBox("TALVIRIO Controller U100-C loaded, but no devices included!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Return
        End If
        ' When m_modules is Nothing, the null-conditional count is Nothing and the comparison is
        ' not True. So a first load skips the prompt.
        If m_modules?.Count > 0 Then
            Dim sb = New StringBuilder()
            sb.Append("TALVIRIO Controller U100-C loaded")
            sb.Append(vbCrLf)
            sb.Append(vbCrLf)
            sb.Append("Headend already include some devices.")
            sb.Append(vbCrLf)
            sb.Append("Adding controller will overwrite current data.")
            sb.Append(vbCrLf)
            sb.Append(vbCrLf)
            sb.Append("Yet continue?")
            ' The second button (Cancel) is the default, so pressing Enter keeps the current
            ' headend.
            Dim dr = MessageBox.Show(sb.ToString(), "Add controller", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = DialogResult.OK Then
                ' A controller load replaces everything. The list is emptied, and the new modules
                ' are then appended to the same list instance.
                m_modules.Clear()
            Else
                Return
            End If
        End If
        m_ctrl = New EdgeController(DeviceXmls.RootModulesSettings, DeviceXmls.RootModulesStatus, DeviceXmls.RootStatus)
        ' The event is handled in this class and runs synchronously, so every module is already in
        ' m_modules before DeviceAdded is raised.
        For Each mb As TalvirioModuleBase In DeviceXmls.ModuleBases
            RaiseEvent SingleModuleAdded(mb)
        Next
        RaiseEvent DeviceAdded()
        ' Set after DeviceAdded is raised, so DeviceAdded handlers still read the value left by
        ' the previous load (False on a read via IP).
        ControllerLoaded = True
        MsgBox("TALVIRIO Controller U100-C loaded", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
    End Sub
    ''' <summary>
    ''' Runs for loads of single modules. The new modules are appended first and the confirmation is
    ''' asked afterwards. A cancel therefore has to remove them again, and DeviceAdded is raised
    ''' only when the user keeps them.
    ''' </summary>
    Private Sub NonController_Added() Handles DeviceXmls.NonControllerXmlsLoaded
        If DeviceXmls.Failed Then
            MsgBox("Failed processing XML files", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return
        End If
        ' Unlike the controller path, an empty list counts as nothing loaded here, so no event is
        ' raised.
        If DeviceXmls.ModuleBases Is Nothing OrElse DeviceXmls.ModuleBases.Count = 0 Then
            MsgBox("Nothing loaded", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Return
        End If
        Dim sb As StringBuilder = New StringBuilder()
        For Each mb As TalvirioModuleBase In DeviceXmls.ModuleBases
            RaiseEvent SingleModuleAdded(mb)
        Next
        ' Set before the confirmation, so the text is updated even when the user then cancels. It
        ' names only the first module of the load.
        Status = $"TALVIRIO {DeviceXmls.ModuleBases(0).DisplayName} loaded"
        ' The count already includes the modules just appended. For example, 1 new module into an
        ' empty headend gives 1 and no prompt, while 1 new module onto 1 existing gives 2 and a
        ' prompt.
        If m_modules?.Count > 1 Then
            sb.Append("Headend already include some devices.")
            sb.Append(vbCrLf)
            sb.Append("New device will appended.")
            sb.Append(vbCrLf)
            sb.Append(vbCrLf)
            sb.Append("Yet continue?")
            Dim dr = MessageBox.Show(sb.ToString(), $"Add {DeviceXmls.ModuleBases(0).DisplayName}", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr <> DialogResult.OK Then
                ' Removes the trailing block that was just appended. For example, with 3 existing
                ' and 2 new modules the count is 5, so it removes 2 items starting at index 3,
                ' restoring the earlier list.
                m_modules.RemoveRange(m_modules.Count - DeviceXmls.ModuleBases.Count, DeviceXmls.ModuleBases.Count)
                Return
            End If
        End If
        RaiseEvent DeviceAdded()
        ' Assigned after DeviceAdded, so handlers of that event still see the value left by the
        ' previous load.
        ControllerLoaded = False
    End Sub
    ''' <summary>
    ''' The only place modules are added. It creates the list lazily on the first add, and each
    ''' module base becomes one new TalvirioModule at the end of the list.
    ''' </summary>
    Private Sub SingleModuleAdded_Added(moduleBase As TalvirioModuleBase) Handles Me.SingleModuleAdded
        If m_modules Is Nothing Then m_modules = New List(Of TalvirioModule)
        m_modules.Add(New TalvirioModule(moduleBase))
    End Sub
    ''' <summary>
    ''' Rebuilds the tree from scratch. The tree is cleared first, so an empty headend leaves an
    ''' empty tree rather than a root with no children. The controller node comes first, then one
    ''' node per module in list order. Module types not named in the Select Case get no node.
    ''' </summary>
    Public Sub DisplayOverview(tview As TreeView)
        tview.Nodes.Clear()
        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return
        End If
        tview.BeginUpdate()
        tview.SuspendLayout()
        Dim overview = New TreeNode()
        overview.Text = "Headend overview"
        overview.ToolTipText = "Right-click for context menu"
        tview.Nodes.Add(overview)
        ' Nodes was cleared above, so index 0 is the root just added.
        Dim treeNode = tview.Nodes(0)
        Dim tnc = New TreeNodeCreator()
        If Controller IsNot Nothing Then treeNode.Nodes.Add(tnc.CreateNodeController(Controller))
        For Each m As TalvirioModule In Modules
            Select Case m.Type
                Case HelperEnum.ModuleType.U115, HelperEnum.ModuleType.U116, HelperEnum.ModuleType.U118, HelperEnum.ModuleType.U208
                    treeNode.Nodes.Add(tnc.CreateNodePAL(m.PAL))
                Case HelperEnum.ModuleType.U124, HelperEnum.ModuleType.U125
                    treeNode.Nodes.Add(tnc.CreateNodeFM(m.FM))
                Case HelperEnum.ModuleType.U144, HelperEnum.ModuleType.U148, HelperEnum.ModuleType.U149, HelperEnum.ModuleType.U164, HelperEnum.ModuleType.U168
                    treeNode.Nodes.Add(tnc.CreateNodeStreamer(m.EdgeStreamer))
                Case HelperEnum.ModuleType.U159
                    treeNode.Nodes.Add(tnc.CreateNodeQAM(m.QAM159))
                Case HelperEnum.ModuleType.U154, HelperEnum.ModuleType.U158
                    treeNode.Nodes.Add(tnc.CreateNodeQAM2(m.QAM))
                Case HelperEnum.ModuleType.U174
                    treeNode.Nodes.Add(tnc.CreateNodeCOFDM(m.COFDM))
                Case HelperEnum.ModuleType.U194
                    treeNode.Nodes.Add(tnc.CreateNodeDescrambler(m.Descrambler))
            End Select
        Next
        tview.Nodes(0).Expand()
        tview.EndUpdate()
        tview.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Builds an M3U playlist from streamer outputs that have port A or port B enabled. Either flag
    ''' admits the output, whichever port is chosen. A dataport of "b" in any case selects the B
    ''' address and port; any other value selects A. It returns an empty string only when there are
    ''' no modules.
    ''' </summary>
    Public Function GetOutputIPStreamsAsM3U(Optional dataport As String = "A") As String
        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return ""
        End If

        ' Flattens every streamer module's outputs into one sequence, so the numbering continues
        ' across modules in list order.
        Dim query = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgeStreamer
                    From output In m.EdgeStreamer.IpOutputs
                    Where output.AEnabled Or output.BEnabled
                    Select output
        Dim lineNr = 0
        Dim lines = New List(Of String)()
        lines.Add("#EXTM3U")
        If dataport.ToLower() = "b" Then
            query.ToList().ForEach(Sub(output)
                                       lineNr += 1
                                       lines.Add($"#EXTINF:0,{lineNr}. {output.Name}{vbCrLf}{output.Protocol}://{output.IpB}:{output.PortB}")
                                   End Sub)
        Else
            query.ToList().ForEach(Sub(output)
                                       lineNr += 1
                                       lines.Add($"#EXTINF:0,{lineNr}. {output.Name}{vbCrLf}{output.Protocol}://{output.IpA}:{output.PortA}")
                                   End Sub)
        End If
        ' With modules but no enabled outputs, the result is just "#EXTM3U". That is not empty, so
        ' the caller still offers to save it.
        Return String.Join(vbCrLf, lines)
    End Function
    ''' <summary>
    ''' Offers a save dialog only when the playlist text is non-empty. A write error is reported in
    ''' a message box and otherwise swallowed, so the caller never sees an exception.
    ''' </summary>
    Public Sub SaveIPStreamsAsM3U(Optional dataport As String = "A")
        Dim m3u = GetOutputIPStreamsAsM3U(dataport)

        If String.IsNullOrEmpty(m3u) Then Return
        Using svd = New SaveFileDialog()
            svd.DefaultExt = "m3u"
            svd.Filter = "M3U files |*.m3u"
            svd.FileName = "iptx.m3u"
            svd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            svd.RestoreDirectory = True
            Dim dr = svd.ShowDialog()
            If dr = DialogResult.OK Then
                Try
                    IO.File.WriteAllText(svd.FileName, m3u)
                Catch ex As Exception
                    MsgBox($"Failed saving {svd.FileName}", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                End Try
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Lists every IP output, enabled or not. Streamer outputs come first, then descrambler
    ''' outputs. The column set comes from HelperFunctions, so the names written here must match
    ''' that table.
    ''' </summary>
    Public Function GetOutputIPStreams() As DataTable
        Dim t = HelperFunctions.CreateEmptyTableIPStreams()
        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return t
        End If
        ' One counter serves both loops, so descrambler rows continue the numbering. For example,
        ' 4 streamer outputs followed by 2 descrambler outputs give Nr 1 to 6.
        Dim numOutputIPTXOverall = 0
        ' The query is deferred: the loop runs it over Modules.
        Dim queryIPTX = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgeStreamer Select m
        For Each ams In queryIPTX
            Dim dispname = ams.DisplayName
            Dim ip = ams.ManagementIP
            For Each output In ams.EdgeStreamer.IpOutputs
                numOutputIPTXOverall += 1
                Dim row = t.NewRow()
                row("Nr") = numOutputIPTXOverall
                row("Name") = output.Name
                row("Type") = output.TSType
                row("Protocol") = output.Protocol.ToString()
                row("IP A") = output.IpA
                row("Port A") = output.PortA
                row("Status A") = output.StatusA.ToString()
                row("IP B") = output.IpB
                row("Port B") = output.PortB
                row("Status B") = output.StatusB.ToString()
                row("TSID") = output.TSID
                row("ONID") = output.ONID
                row("Device") = dispname
                row("Device IP") = ip
                t.Rows.Add(row)
            Next
        Next
        ' Returns the streamer rows alone when there is no descrambler module.
        Dim queryIPRX = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgeDescrambler Select m
        If queryIPRX.Count = 0 Then
            Return t
        End If
        For Each m In queryIPRX
            Dim displayname = m.DisplayName
            Dim ip = m.ManagementIP
            ' A descrambler whose output list is Nothing adds no rows. The lambda updates the
            ' shared counter.
            m.Descrambler.IpOutputs?.ForEach(
                Sub(output)
                    numOutputIPTXOverall += 1
                    Dim row = t.NewRow()
                    row("Nr") = numOutputIPTXOverall
                    Dim name = output.Name
                    If Not String.IsNullOrEmpty(name) Then
                        ' Turns "A, B" into "B (A)", e.g. "Prog, Net" becomes "Net (Prog)". The
                        ' lazy first group stops at the first ", " and the second group stops at
                        ' the next comma, so "a, b, c" gives "b (a)". A name without ", " stays.
                        Dim match = System.Text.RegularExpressions.Regex.Match(name, "(.*?), ([^,]+)")
                        If match.Success Then name = $"{match.Groups(2).Value} ({match.Groups(1).Value})"
                    End If
                    row("Name") = name
                    row("Type") = output.TSType
                    row("Protocol") = output.Protocol.ToString()
                    row("IP A") = output.IpA
                    row("Port A") = output.PortA
                    row("Status A") = output.StatusA.ToString()
                    row("IP B") = output.IpB
                    row("Port B") = output.PortB
                    row("Status B") = output.StatusB.ToString()
                    row("TSID") = output.TSID
                    row("ONID") = output.ONID
                    row("Device") = displayname
                    row("Device IP") = ip
                    t.Rows.Add(row)
                End Sub)
        Next
        Return t
    End Function
    ''' <summary>
    ''' Like GetOutputIPStreams, but limited to streamer outputs whose TSType is SPTS, and with the
    ''' SID and service type columns added. Nr counts only the matching outputs, so it has no gaps.
    ''' </summary>
    Public Function GetOutputIPStreamsSPTS() As DataTable
        Dim t = HelperFunctions.CreateEmptyTableSPTS()
        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return t
        End If
        Dim queryIPTX = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgeStreamer Select m
        If queryIPTX.Count = 0 Then
            Return t
        End If
        Dim num = 0
        For Each ams In queryIPTX
            Dim dispname = ams.DisplayName
            Dim ip = ams.ManagementIP
            For Each output In ams.EdgeStreamer.IpOutputs
                If output.TSType = HelperEnum.TSType.SPTS Then
                    num += 1
                    Dim row = t.NewRow()
                    row("Nr") = num
                    row("Name") = output.Name
                    row("Protocol") = output.Protocol.ToString()
                    row("IP A") = output.IpA
                    row("Port A") = output.PortA
                    row("Status A") = output.StatusA.ToString()
                    row("IP B") = output.IpB
                    row("Port B") = output.PortB
                    row("Status B") = output.StatusB.ToString()
                    row("TSID") = output.TSID
                    row("ONID") = output.ONID
                    row("SID") = output.SID
                    row("ServiceType") = output.ServiceType
                    row("Device") = dispname
                    row("Device IP") = ip
                    t.Rows.Add(row)
                End If

            Next
        Next
        Return t
    End Function
    ''' <summary>
    ''' Lists only enabled DVB inputs of streamer modules, numbered across modules in list order.
    ''' The table schema is built here, not by HelperFunctions.
    ''' </summary>
    Public Function GetInputStreamer() As DataTable
        Dim t = New DataTable()
        t.TableName = "DVBInput"
        t.Columns.Add("Nr", GetType(Integer))
        t.Columns.Add("Status", GetType(String))
        t.Columns.Add("DVB-Type", GetType(String))
        t.Columns.Add("Alias", GetType(String))
        t.Columns.Add("UB-ID", GetType(Integer))
        t.Columns.Add("UB-Freq", GetType(Integer))
        t.Columns.Add("Satellite", GetType(String))
        t.Columns.Add("Frequency", GetType(Double))
        t.Columns.Add("Pol", GetType(String))
        t.Columns.Add("Symbolrate", GetType(Integer))
        t.Columns.Add("PSK", GetType(String))
        t.Columns.Add("TS-ID", GetType(Integer))
        t.Columns.Add("ON-ID", GetType(Integer))
        t.Columns.Add("Device", GetType(String))
        t.Columns.Add("Device IP", GetType(String))

        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return t
        End If
        Dim queryIPTX = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgeStreamer Select m
        If queryIPTX.Count = 0 Then
            Return t
        End If
        Dim num = 0
        For Each ams In queryIPTX
            Dim displayname = ams.DisplayName
            Dim ip = ams.ManagementIP
            For Each input As SingleChannelInputDVB In ams.EdgeStreamer.DVBInputs
                If input.Enabled Then
                    num += 1
                    Dim row = t.NewRow()

                    Dim alias_ = input.Alias
                    Dim type = input.Type.ToString()
                    ' Inserts a hyphen after the first three characters, for example "DVBS2"
                    ' becomes "DVB-S2". The test is on "DVB" anywhere in the text, but the insert
                    ' position is always index 3.
                    If type.ToUpper().Contains("DVB") Then
                        type = type.Insert(3, "-")
                    End If
                    Dim sat = input.Sat
                    Dim freq = input.Frequency
                    Dim pol = input.Polarisation
                    Dim ubid = input.UserBandID
                    Dim ubfreq = input.UserBandFreq
                    Dim symbolrate = input.Symbolrate
                    Dim psk = input.PSK
                    Dim tsid = input.TSID
                    Dim onid = input.ONID
                    Dim status = input.Status.ToString()

                    row("Nr") = num
                    row("Status") = status
                    row("DVB-Type") = type
                    row("Alias") = alias_
                    row("UB-ID") = ubid
                    row("UB-Freq") = ubfreq
                    row("Satellite") = sat
                    row("Frequency") = freq
                    row("Pol") = pol
                    row("Symbolrate") = symbolrate
                    row("PSK") = psk
                    row("TS-ID") = tsid
                    row("ON-ID") = onid
                    row("Device") = displayname
                    row("Device IP") = ip

                    t.Rows.Add(row)
                End If

            Next
        Next
        Return t
    End Function

    ''' <summary>
    ''' Lists modulator outputs in three passes: U159 first, then U154 and U158, then U174.
    ''' Numbering runs across all three passes. Services, SIDs, service types and source addresses
    ''' of one output are each joined with CRLF into a single cell.
    ''' </summary>
    Public Function GetOutputQAM() As DataTable
        Dim t = New DataTable()
        t.TableName = "DVBOutput"
        t.Columns.Add("Nr", GetType(Integer))
        t.Columns.Add("Status", GetType(String))
        t.Columns.Add("Type", GetType(String))
        t.Columns.Add("Frequency", GetType(Double))
        t.Columns.Add("QAM", GetType(Integer))
        t.Columns.Add("SR", GetType(Double))
        t.Columns.Add("TSID", GetType(Integer))
        t.Columns.Add("ONID", GetType(Integer))
        t.Columns.Add("Alias", GetType(String))
        t.Columns.Add("Services", GetType(String))
        t.Columns.Add("SID", GetType(String))
        t.Columns.Add("SType", GetType(String))
        t.Columns.Add("Used IP-RX Main", GetType(String))
        t.Columns.Add("Used IP-RX Backup", GetType(String))
        t.Columns.Add("Device", GetType(String))
        t.Columns.Add("Device IP", GetType(String))

        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return t
        End If

        Dim queryQAM159 = From m In Modules Where (m.Type = HelperEnum.ModuleType.U159) Select m
        Dim queryQAM154158 = From m In Modules Where (m.Type = HelperEnum.ModuleType.U154 Or m.Type = HelperEnum.ModuleType.U158) Select m
        Dim queryCOFDM = From m In Modules Where (m.Type = HelperEnum.ModuleType.U174) Select m
        ' The plain And evaluates all three counts. Any one non-empty query is enough to go on.
        If queryQAM159.Count = 0 And queryCOFDM.Count = 0 And queryQAM154158.Count = 0 Then
            Return t
        End If
        Dim num = 0
        '///TALVIRIO U-159 OUTPUT///
        For Each m In queryQAM159
            ' For U159 the stream identifiers and services come from ActualOutput. Without it,
            ' TSID and ONID stay 0 and the service cells stay empty.
            Dim displayname = m.DisplayName
            Dim ip = m.ManagementIP
            For Each output In m.QAM159.Outputs
                num += 1
                Dim row = t.NewRow()

                Dim status = output.Status.ToString
                Dim alias_ = output.UsedTSAlias?.Alias
                Dim freq = output.Frequency
                Dim mod_ = output.QAMOrder
                Dim sr = output.Symbolrate
                Dim services = New List(Of String)()
                Dim sid = New List(Of String)()
                Dim stype = New List(Of String)()
                Dim tsid As Integer = 0
                Dim onid As Integer = 0
                If Not output.ActualOutput Is Nothing Then
                    tsid = output.ActualOutput.TSID
                    onid = output.ActualOutput.ONID
                    For Each asvc In output.ActualOutput.IncludedServices
                        ' Only entries marked as real services are listed, so the three service
                        ' cells stay aligned line by line.
                        If Not asvc.IsRealService Then Continue For
                        services.Add(asvc.Name)
                        sid.Add(asvc.SID.ToString())
                        stype.Add(asvc.SType)
                    Next
                End If
                Dim mainIPRX = ""
                If Not output.UsedInputsMain Is Nothing Then
                    ' One "IPDest:IPPort" entry per line. The cell stays empty when no main inputs
                    ' are set.
                    mainIPRX = String.Join(vbCrLf, output.UsedInputsMain.Select(Function(w) w.IPDest & ":" & w.IPPort))
                End If
                Dim backupIPRX = ""
                If Not output.UsedInputsBackup Is Nothing Then
                    backupIPRX = String.Join(vbCrLf, output.UsedInputsBackup.Select(Function(w) w.IPDest & ":" & w.IPPort))
                End If

                row("Nr") = num
                row("Status") = status
                row("Type") = "DVB-C"
                row("Frequency") = freq
                row("Alias") = alias_
                row("QAM") = mod_
                row("SR") = sr
                row("TSID") = tsid
                row("ONID") = onid
                row("Services") = String.Join(vbCrLf, services)
                row("SID") = String.Join(vbCrLf, sid)
                row("SType") = String.Join(vbCrLf, stype)
                row("Used IP-RX Main") = mainIPRX
                row("Used IP-RX Backup") = backupIPRX
                row("Device") = displayname
                row("Device IP") = ip

                t.Rows.Add(row)
            Next
        Next
        '///TALVIRIO U-154 / U-158 OUTPUT///
        For Each m In queryQAM154158
            Dim displayname = m.DisplayName
            Dim ip = m.ManagementIP
            ' The Try wraps the whole output loop of one module. An exception ends that module's
            ' remaining outputs and is only written to the console. Rows already added stay, and
            ' the loop goes on with the next module.
            Try
                For Each output In m.QAM.Outputs
                    num += 1
                    Console.WriteLine("i= " & num)
                    Dim row = t.NewRow()

                    Dim status = output.Status.ToString()
                    Dim alias_ = output.Alias
                    Dim freq = output.Frequency
                    Dim qamo = output.QAMOrder
                    Dim sr = output.Symbolrate
                    Dim tsid = output.TSID
                    Dim onid = output.ONID
                    Dim mainIPRX = String.Join(vbCrLf, output.SourcesMain)
                    Dim backupIPRX = String.Join(vbCrLf, output.SourcesBackup)
                    Dim services = New List(Of String)()
                    Dim sid = New List(Of String)()
                    Dim stype = New List(Of String)()
                    output.Services?.ForEach(
                        Sub(service)
                            services.Add(service.Name)
                            sid.Add(service.SID.ToString())
                            stype.Add(service.SType)
                        End Sub)

                    row("Nr") = num
                    row("Status") = status
                    row("Type") = "DVB-C"
                    row("Alias") = alias_
                    row("Frequency") = freq
                    row("QAM") = qamo
                    row("SR") = sr
                    row("TSID") = tsid
                    row("ONID") = onid
                    row("Services") = String.Join(vbCrLf, services)
                    row("SID") = String.Join(vbCrLf, sid)
                    row("SType") = String.Join(vbCrLf, stype)
                    row("Used IP-RX Main") = mainIPRX
                    row("Used IP-RX Backup") = backupIPRX
                    row("Device") = displayname
                    row("Device IP") = ip

                    t.Rows.Add(row)
                Next
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Next
        '///TALVIRIO COFDM OUTPUT///
        For Each m In queryCOFDM
            ' COFDM rows take the type from the output's Standard rather than the fixed "DVB-C".
            ' QAM and SR are written as 0 because the code reads no such values for these outputs.
            Dim displayname = m.DisplayName
            Dim ip = m.ManagementIP
            For Each output In m.COFDM.Outputs
                num += 1
                Dim row = t.NewRow()

                Dim status = output.Status.ToString
                Dim alias_ = output.Alias
                Dim freq = output.Frequency
                Dim mod_ = 0
                Dim sr = 0.0
                Dim tsid = output.TSID
                Dim onid = output.ONID
                Dim mainIPRX = String.Join(vbCrLf, output.SourcesMain)
                Dim backupIPRX = String.Join(vbCrLf, output.SourcesBackup)

                Dim servnames = New List(Of String)()
                Dim servids = New List(Of String)()
                Dim servtype = New List(Of String)()
                ' ToList works on a copy of the services, and a Nothing service list adds nothing.
                output?.Services?.ToList()?.ForEach(
                    Sub(service)
                        servnames.Add(service.Name)
                        servids.Add(service.SID.ToString())
                        servtype.Add(service.SType)
                    End Sub)

                row("Nr") = num
                row("Status") = status
                row("Type") = output.Standard
                row("Alias") = alias_
                row("Frequency") = freq
                row("QAM") = mod_
                row("SR") = sr
                row("TSID") = tsid
                row("ONID") = onid
                row("Services") = String.Join(vbCrLf, servnames)
                row("SID") = String.Join(vbCrLf, servids)
                row("SType") = String.Join(vbCrLf, servtype)
                row("Used IP-RX Main") = mainIPRX
                row("Used IP-RX Backup") = backupIPRX
                row("Device") = displayname
                row("Device IP") = ip

                t.Rows.Add(row)
            Next
        Next

        Return t
    End Function

    ''' <summary>
    ''' Lists only enabled outputs of FM modules that have at least one output. Nr runs across
    ''' modules starting at 1.
    ''' </summary>
    Public Function GetOutputFM() As DataTable
        Dim t = New DataTable()
        t.TableName = "FMOutput"
        t.Columns.Add("Nr", GetType(Integer))
        t.Columns.Add("Status", GetType(String))
        t.Columns.Add("Type", GetType(String))
        t.Columns.Add("Alias", GetType(String))
        t.Columns.Add("SID", GetType(Integer))
        t.Columns.Add("Frequency", GetType(Double))
        t.Columns.Add("Device", GetType(String))
        t.Columns.Add("Device IP", GetType(String))

        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return t
        End If

        Dim queryFMTX = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgeFM Select m
        ' Covers both a module with no FM object and one whose output list is Nothing or empty.
        Dim queryFMMatchingTX = From m In queryFMTX Where Not m.FM?.Outputs Is Nothing AndAlso m.FM.Outputs.Count > 0 Select m
        If queryFMMatchingTX.Count = 0 Then
            Return t
        End If
        Dim num As Integer
        For Each m In queryFMMatchingTX
            Dim displayname = m.DisplayName
            Dim ip = m.ManagementIP
            For Each output As SingleChannelOutputFM In m.FM.Outputs.Where(Function(op) op.Enabled)
                num += 1
                Dim row = t.NewRow()
                row("Nr") = num
                row("Status") = output.Status.ToString
                row("Type") = output.Modulation
                row("Alias") = output.Alias
                row("SID") = output.SID
                row("Frequency") = output.Frequency
                row("Device") = displayname
                row("Device IP") = ip
                t.Rows.Add(row)
            Next
        Next


        Return t
    End Function

    ''' <summary>
    ''' Lists every PAL output, enabled or not. The name falls back to "n.a." only when the alias is
    ''' Nothing; an empty alias stays empty.
    ''' </summary>
    Private Function GetOutputPAL() As DataTable
        Dim t = New DataTable()
        t.TableName = "OutputPAL"
        With t.Columns
            .Add("Nr", GetType(Integer))
            .Add("Status", GetType(String))
            .Add("Name", GetType(String))
            .Add("Channel", GetType(String))
            .Add("Frequency", GetType(Double))
            .Add("Modulation", GetType(String))
            .Add("SID", GetType(Integer))
            .Add("PCR", GetType(Integer))
            .Add("VPID", GetType(Integer))
            .Add("APID", GetType(Integer))
            .Add("Device", GetType(String))
            .Add("Device IP", GetType(String))
        End With
        If Modules Is Nothing OrElse Modules.Count = 0 Then
            Return t
        End If

        Dim queryPALTX = From m In Modules Where m.SubCategory = HelperEnum.ModuleSubCategory.EdgePAL Select m
        If queryPALTX.Count = 0 Then
            Return t
        End If
        Dim num As Integer
        For Each m In queryPALTX
            Dim displayname = m.DisplayName
            Dim ip = m.ManagementIP
            For Each output As SingleChannelOutputPAL In m.PAL.Outputs
                num += 1
                Dim row = t.NewRow()

                row("Nr") = num
                row("Status") = output.Status
                row("Name") = If(output.Alias, "n.a.")
                row("Channel") = output.Channel
                row("Frequency") = output.Frequency
                row("Modulation") = output.Modulation
                row("SID") = output.SID
                row("PCR") = output.PCR
                row("VPID") = output.VPID
                row("APID") = output.A1PID
                row("Device") = displayname
                row("Device IP") = ip
                t.Rows.Add(row)
            Next
        Next

        Return t
    End Function

    ''' <summary>
    ''' Builds semicolon-separated text: a header line, then one line per service. Each line is the
    ''' service fields followed by its output's fields. Modules are processed in list order, not
    ''' grouped by type as in GetOutputQAM, and one line number runs across all of them. It returns
    ''' Nothing when no module was loaded, and only the header when none of the listed types is
    ''' present.
    ''' </summary>
    Private Function CalculateKommaSeparatedOutputQAM() As String
        If Modules Is Nothing Then
            Return Nothing
        End If

        Dim modQAM = From m In Modules Where (m.Type = HelperEnum.ModuleType.U159 Or m.Type = HelperEnum.ModuleType.U158 Or m.Type = HelperEnum.ModuleType.U154 Or m.Type = HelperEnum.ModuleType.U174) Select m
        Dim Datensaetze As List(Of String) = New List(Of String)()
        Dim header = "Number;Service;SID;ServiceType;IsRunning;Standard;Frequency;QAM-Order;Symbolrate;TSID;ONID"
        Datensaetze.Add(header)
        Dim incrementingLineNumber = 1
        For Each m In modQAM
            Select Case m.Type
                Case HelperEnum.ModuleType.U159
                    If m.QAM159?.Outputs Is Nothing Then Continue For
                    For Each output As SingleChannelOutputQAM159 In m.QAM159.Outputs
                        ' A Nothing ActualOutput makes TSID and ONID empty fields. Such an output
                        ' is skipped anyway by the next line, because it has no services.
                        Dim ausgabe As String = $"DVB-C;{output.Frequency};{output.QAMOrder};{output.Symbolrate};{output.ActualOutput?.TSID};{output.ActualOutput?.ONID}"
                        If output.ActualOutput?.IncludedServices Is Nothing Then Continue For
                        For Each actserv As ActualOutputService In output.ActualOutput.IncludedServices
                            ' Semicolons in the name become "-" and commas become ".". For
                            ' example, service "A;B" with SID 101 becomes
                            ' "1;A-B;101;<type>;running" followed by ";DVB-C;<frequency>;..." for
                            ' its output.
                            Dim serviceLine = $"{incrementingLineNumber};{actserv.Name?.Replace(";", "-").Replace(",", ".")};{actserv.SID};{actserv.SType};{If(actserv.IsRunning, "running", "not running")}"
                            incrementingLineNumber += 1
                            Datensaetze.Add(serviceLine & ";" & ausgabe)
                        Next
                    Next
                Case HelperEnum.ModuleType.U158, HelperEnum.ModuleType.U154
                    If m.QAM?.Outputs Is Nothing Then Continue For
                    For Each output As SingleChannelOutputQAM In m.QAM.Outputs
                        Dim ausgabe As String = $"DVB-C;{output.Frequency};{output.QAMOrder};{output.Symbolrate};{output.TSID};{output.ONID}"
                        If output.Services Is Nothing Then Continue For
                        For Each _input As SingleChannelInputIPRX.IncludedService In output.Services
                            ' Here only semicolons are replaced and commas are kept. Every service
                            ' is written as running, since no running flag is read for these
                            ' outputs.
                            Dim ausgabeserv = $"{incrementingLineNumber};{_input.Name?.Replace(";", "-")};{_input.SID};{_input.SType};running"
                            incrementingLineNumber += 1
                            Datensaetze.Add(ausgabeserv & ";" & ausgabe)
                        Next
                    Next
                Case HelperEnum.ModuleType.U174
                    If m.COFDM?.Outputs Is Nothing Then Continue For
                    For Each output As SingleChannelOutputCOFDM In m.COFDM.Outputs
                        ' COFDM lines take the standard from the output and write 0 for both the
                        ' QAM order and the symbol rate.
                        Dim ausgabe As String = $"{output.Standard};{output.Frequency};0;0;{output.TSID};{output.ONID}"
                        If output.Services Is Nothing Then Continue For
                        For Each _input As SingleChannelInputIPRX.IncludedService In output.Services
                            Dim ausgabeserv = $"{incrementingLineNumber};{_input.Name?.Replace(";", "-").Replace(",", ".")};{_input.SID};{_input.SType};running"
                            incrementingLineNumber += 1
                            Datensaetze.Add(ausgabeserv & ";" & ausgabe)
                        Next
                    Next
            End Select
        Next
        ' Lines are joined with CRLF and there is no trailing line break.
        Return String.Join(vbCrLf, Datensaetze)
    End Function
End Class

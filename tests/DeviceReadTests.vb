''' <summary>
''' Jobs 2, 3 and 4: read a device via IP, import it from files, the overview tree; and the rules
''' they rest on.
''' </summary>
Public Class DeviceReadTests

    Private Shared ReadOnly ControllerModules As String() =
        {"U144-X", "U164-X", "U159", "U158", "U125", "U116", "U174", "U194"}

    <Fact>
    Public Sub ReadDevice_ControllerLoadsEveryModule()
        Dim container = ReadIP(ControllerIP)

        Assert.Equal(ModuleCategory.Controller, container.DeviceCategory)
        Assert.False(container.Failed)
        ' Assert.Equal on two sequences compares them element by element, so an extra, missing or
        ' reordered module fails here, as it does in the import test that reuses
        ' ControllerModules.
        Assert.Equal(ControllerModules, container.ModuleBases.Select(Function(mb) mb.DeviceName))
        Dim ah = Headend(container)
        Assert.Equal("5.1.0", ah.Controller.SW)
        ' Every loaded module must report IsImplemented, so a module type that can be read but has
        ' no implementation fails this check.
        Assert.True(ah.Modules.All(Function(m) m.IsImplemented))
    End Sub

    <Fact>
    Public Sub ReadDevice_SingleModuleLoadsThatModule()
        Dim container = ReadIP(ModuleIP)

        Assert.Equal(ModuleCategory.NonController, container.DeviceCategory)
        ' Assert.Single returns the only element and fails on zero or several, so a single-module
        ' device must yield exactly one module base.
        Dim mb = Assert.Single(container.ModuleBases)
        Assert.Equal(ModuleType.U149, mb.Type)
        ' Name holds the module's own label, which differs from the DeviceName "U149-X" checked in
        ' the import test.
        Assert.Equal("Sat Streamer 2", mb.Name)
    End Sub

    <Fact>
    Public Sub Import_TakesStatusAndSettingsInEitherOrder()
        ' Each file pair is imported in both orders, and all four results must agree, so Import
        ' cannot rely on which of the status and settings files comes first.
        Dim single1 = Import(File("module", "status"), File("module", "settings"))
        Dim single2 = Import(File("module", "settings"), File("module", "status"))
        Dim ctrl1 = Import(File("controller", "module_status"), File("controller", "module_settings"))
        Dim ctrl2 = Import(File("controller", "module_settings"), File("controller", "module_status"))

        For Each container In {single1, single2}
            Assert.Equal("U149-X", Assert.Single(container.ModuleBases).DeviceName)
        Next
        For Each container In {ctrl1, ctrl2}
            Assert.Equal(ModuleCategory.Controller, container.DeviceCategory)
            Assert.Equal(ControllerModules, container.ModuleBases.Select(Function(mb) mb.DeviceName))
        Next

        ' Every namespace declaration goes, also a default namespace that is not the first attribute.
        Dim nsStatus = File("module", "status")
        ' XNamespace.Xmlns + "a" yields a prefixed xmlns:a declaration, and the plain "xmlns"
        ' attribute added after it is a default namespace that is not the root's first attribute.
        nsStatus.Add(New XAttribute(XNamespace.Xmlns + "a", "urn:a"), New XAttribute("xmlns", "urn:x"))
        Dim nsSingle = Import(nsStatus, File("module", "settings"))
        Assert.Equal("U149-X", Assert.Single(nsSingle.ModuleBases).DeviceName)
        ' The check runs on the stored RootStatus text, so the declarations must be gone from the
        ' kept XML, not just skipped while reading names.
        Assert.DoesNotContain("xmlns", nsSingle.RootStatus.ToString())
    End Sub

    <Fact>
    Public Sub DisplayOverview_ShowsControllerAndModulesColouredByState()
        Dim ah = ControllerHeadend()
        Using tree As New TreeView
            ah.DisplayOverview(tree)

            ' The root has one child per device: the controller first, then the modules in
            ' ControllerModules order, most of them labelled with a suffix after the type.
            Dim devices = tree.Nodes(0).Nodes.Cast(Of TreeNode).ToList()
            Assert.Equal({"U100-C", "U144-X Sat", "U164-X Cable", "U159", "U158 QAM", "U125 FM", "U116 PAL", "U174 COFDM", "U194 Descrambler"},
                         devices.Select(Function(n) n.Text))
            ' The controller's rows are its IP, its base and slot, and its SW version, the same
            ' values the controller settings test reads.
            Assert.Equal({"10.77.0.2", "Base: 1 Slot: 0", "SW: 5.1.0"}, devices(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            ' devices(3) is the U159, devices(5) the U125 and devices(8) the U194.
            Assert.Equal(Color.Red, devices(3).ForeColor)
            Assert.Equal(Color.Orange, devices(5).ForeColor)
            Assert.Equal(Color.Red, devices(8).ForeColor)

            ' U144-X: name, mgmt IP, HWID, SW, status, then the inputs and the outputs.
            Dim streamer = devices(1)
            Assert.Equal("Mgmt IP: 10.77.1.11", streamer.Nodes(1).Text)
            ' Rows 0 to 4 are name, mgmt IP, HWID, SW and status, so the inputs sit at index 5 and
            ' the outputs at index 6.
            Dim inputs = streamer.Nodes(5)
            Assert.Equal(Color.Red, inputs.ForeColor)
            ' The DVB input test finds four inputs, the fourth "spare" being off, yet only three
            ' appear here, so the overview leaves that off input out.
            Assert.Equal({"11494 MHz: ARD HD", "12109 MHz: BR", "11766 MHz: RAI Mux"}, inputs.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            ' The second input, BR, is the one whose status is "error" in the DVB input test, and
            ' it is shown red.
            Assert.Equal(Color.Red, inputs.Nodes(1).ForeColor)
            Dim outputs = streamer.Nodes(6)
            Assert.Equal(6, outputs.Nodes.Count)
            ' Each output carries its own children, here the first data stream of output 0 as
            ' address and port.
            Assert.Equal("Data A: 239.10.1.1:5000", outputs.Nodes(0).Nodes(0).Text)
            Assert.Equal(Color.Gray, outputs.Nodes(4).ForeColor)
            Assert.Equal(Color.Red, outputs.Nodes(5).Nodes(0).ForeColor)

            ' U159 in error: its alarm under the status row, the output in error red.
            Dim qam = devices(3)
            ' The status row of a module in error gets its alarm text as a child.
            Assert.Equal("RF output 354 MHz: no input", qam.Nodes(4).Nodes(0).Text)
            ' The U159 outputs are listed by frequency alone, and 354, the channel named in the
            ' alarm, is the red one.
            Assert.Equal({"346", "354", "362"}, qam.Nodes(6).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            Assert.Equal(Color.Red, qam.Nodes(6).Nodes(1).ForeColor)
            Assert.Equal(Color.Gray, qam.Nodes(6).Nodes(2).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub OverviewContextMenu_ExpandsCollapsesAndCopies()
        ' The form is shown before the tree is used, and the message below is built from
        ' tree.Handle.
        Using form As New Form1()
            form.Show()
            form.AH = ControllerHeadend()
            form.AH.DisplayOverview(form.TreeViewHeadendOverview)
            Dim tree = form.TreeViewHeadendOverview
            Dim devices = tree.Nodes(0).Nodes.Cast(Of TreeNode).ToList()
            ' A right-click on the tree: Windows sends WM_CONTEXTMENU, which opens the tree's menu.
            Dim contextMenuMessage = Message.Create(tree.Handle, &H7B, tree.Handle, New IntPtr(-1))
            ' WndProc is protected on Control, so reflection hands the message straight to the
            ' tree, as a real right-click would.
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tree, {contextMenuMessage})

            form.ExpandAll.PerformClick()
            Assert.True(devices(1).Nodes(5).IsExpanded)
            form.CollapseDevices.PerformClick()
            ' Both collapse commands keep the root expanded, so the device rows stay visible.
            Assert.True(tree.Nodes(0).IsExpanded)
            Assert.False(devices.Any(Function(n) n.IsExpanded))
            form.ExpandDevices.PerformClick()
            Assert.True(devices.All(Function(n) n.IsExpanded))
            form.CollapseAll.PerformClick()
            Assert.True(tree.Nodes(0).IsExpanded)
            ' Or evaluates both sides, so the test fails if either the device or its inputs group
            ' is still expanded.
            Assert.False(devices(1).IsExpanded Or devices(1).Nodes(5).IsExpanded)

            tree.SelectedNode = devices(1)
            form.Copy.PerformClick()
            ' Copy takes only the selected node's own text and none of its children.
            Assert.Equal("U144-X Sat", Clipboard.GetText())
            form.ContextMenuStripHeadendOverview.Close()

            ' Copy all hands the whole tree, one node a line, indented by level.
            Dim lines = tree.ToStringAll().Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal("Headend overview", lines(0))
            Assert.Equal(vbTab & "U100-C", lines(1))
            Assert.Equal(vbTab & vbTab & "10.77.0.2", lines(2))
        End Using
    End Sub

    <Fact>
    Public Sub ModuleType_AndCategory_FromDeviceName()
        ' The controller's name sits under general, while a module's name sits directly under
        ' status.
        Dim controller = New TalvirioModuleBase(<status><general><name>U100-C</name></general></status>, Nothing)
        Dim streamer = New TalvirioModuleBase(<status><name>U144-X</name></status>, Nothing)
        Dim qam = New TalvirioModuleBase(<status><name>U159</name></status>, Nothing)
        Dim unknown = New TalvirioModuleBase(<status><name>U224</name></status>, Nothing)

        ' The suffix is dropped or folded in, so "U144-X" gives U144 and "U100-C" gives U100C.
        Assert.Equal({ModuleType.U100C, ModuleType.U144, ModuleType.U159, ModuleType.Unknown}, {controller.Type, streamer.Type, qam.Type, unknown.Type})
        Assert.Equal({ModuleSubCategory.Controller, ModuleSubCategory.EdgeStreamer, ModuleSubCategory.EdgeQAM, ModuleSubCategory.Unknown},
                     {controller.SubCategory, streamer.SubCategory, qam.SubCategory, unknown.SubCategory})
        ' U224 is not a known name, so all three properties fall to Unknown rather than throwing.
        Assert.Equal({ModuleCategory.Controller, ModuleCategory.NonController, ModuleCategory.NonController, ModuleCategory.Unknown},
                     {controller.Category, streamer.Category, qam.Category, unknown.Category})
    End Sub

    <Fact>
    Public Sub IsSameModule_ComparesHwidOrTheU159Channels()
        Dim statuses = File("controller", "module_status").Elements("module").Select(Function(m) m.Element("status")).ToList()
        ' Skip(1) drops the first settings element, so settings(i) pairs with statuses(i) below.
        Dim settings = File("controller", "module_settings").Elements("settings").Skip(1).ToList()

        Assert.True(New TalvirioModuleBase(statuses(0), settings(0)).IsSameModule)
        Assert.False(New TalvirioModuleBase(statuses(0), settings(1)).IsSameModule)
        ' Index 2 is the U159, which is compared by its RF channel list, so removing one channel
        ' makes the pair differ.
        Assert.True(New TalvirioModuleBase(statuses(2), settings(2)).IsSameModule)
        settings(2).Element("rf_data").Element("rf_channel_list").Elements("chan").Last().Remove()
        Assert.False(New TalvirioModuleBase(statuses(2), settings(2)).IsSameModule)
        ' Without settings there is nothing to compare, and the result is False rather than an
        ' exception.
        Assert.False(New TalvirioModuleBase(statuses(2), Nothing).IsSameModule)
    End Sub

    <Fact>
    Public Sub ManagementIP_IsTheEnabledMgmtInterfaceThatIsUp()
        Dim statuses = File("controller", "module_status").Elements("module").Select(Function(m) m.Element("status")).ToList()

        Assert.Equal("10.77.1.11", New TalvirioModuleBase(statuses(0), Nothing).ManagementIP)
        Assert.Equal("10.77.1.13", New TalvirioModuleBase(statuses(2), Nothing).ManagementIP)
        ' With the mgmt link set down, no other interface takes its place and the result becomes
        ' Nothing.
        statuses(0).Element("ip").Element("mgmt").SetElementValue("link", "down")
        Assert.Null(New TalvirioModuleBase(statuses(0), Nothing).ManagementIP)
    End Sub

    <Fact>
    Public Sub Controller_TakesIPBaseAndSlotFromItsSettingsNotAvailableEntry()
        ' Only the settings file is given, yet the IP, base and slot match the rows the overview
        ' shows for the controller.
        Dim ctrl As New EdgeController(File("controller", "module_settings"))

        Assert.Equal("10.77.0.2", ctrl.ManagementIP)
        Assert.Equal(1, ctrl.Base)
        Assert.Equal(0, ctrl.Slot)
    End Sub

    <Fact>
    Public Sub DVBInputs_PairStatusAndSettingsByFrontendAndChannel()
        Dim streamer = New EdgeStreamer(New TalvirioModuleBase(File("module", "status"), File("module", "settings")))
        ' Modules(0) is the U144-X, the same streamer whose inputs the overview test reads.
        Dim controllerStreamer = Headend(Import(File("controller", "module_status"), File("controller", "module_settings"))).Modules(0).EdgeStreamer

        Assert.Equal("arte", Assert.Single(streamer.DVBInputs).Alias)
        Dim inputs = controllerStreamer.DVBInputs
        Assert.Equal({"ARD HD", "BR", "RAI Mux", "spare"}, inputs.Select(Function(i) i.Alias))
        ' Status.ToString gives the lowercase state names.
        Assert.Equal({"ok", "error", "ok", "off"}, inputs.Select(Function(i) i.Status.ToString()))
    End Sub

End Class

Partial Class Form1
  Inherits System.Windows.Forms.Form

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("OVERVIEW")
    Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DVB INPUT")
    Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("IP STREAMS")
    Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DVB OUTPUT")
    Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("FM OUTPUT")
    Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PAL OUTPUT")
    Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(" HEADEND", New System.Windows.Forms.TreeNode() {TreeNode21, TreeNode22, TreeNode23, TreeNode24, TreeNode25, TreeNode26})
    Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("EDIT")
    Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(" M3U", New System.Windows.Forms.TreeNode() {TreeNode28})
    Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ABOUT")
    Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("INFO")
    Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode(" HELP", New System.Windows.Forms.TreeNode() {TreeNode30, TreeNode31})
    Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.TreeViewNavigation = New System.Windows.Forms.TreeView()
    Me.PanelNavigation = New System.Windows.Forms.Panel()
    Me.ContextMenuStripHeadendOverview = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.ExpandAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.ExpandDevices = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.CollapseAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.CollapseDevices = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.CopyAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.Copy = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
    Me.TablessTabControlMain = New TALVIRIO.TablessTabControl()
    Me.TabPageHeadend = New System.Windows.Forms.TabPage()
    Me.TablessTabControlHeadend = New TALVIRIO.TablessTabControl()
    Me.TabPageHeadendOverview = New System.Windows.Forms.TabPage()
    Me.TableLayoutPanelHeadendOverview = New System.Windows.Forms.TableLayoutPanel()
    Me.TreeViewHeadendOverview = New System.Windows.Forms.TreeView()
    Me.TabPageHeadendInput = New System.Windows.Forms.TabPage()
    Me.DataGridViewDVBInputs = New System.Windows.Forms.DataGridView()
    Me.TabPageHeadendIPStreams = New System.Windows.Forms.TabPage()
    Me.DataGridViewIPStreams = New System.Windows.Forms.DataGridView()
    Me.TabPageHeadendOutput = New System.Windows.Forms.TabPage()
    Me.DataGridViewQAMOutputs = New System.Windows.Forms.DataGridView()
    Me.TabPageFMOutput = New System.Windows.Forms.TabPage()
    Me.DataGridViewFMOutput = New System.Windows.Forms.DataGridView()
    Me.TabPageOutputPAL = New System.Windows.Forms.TabPage()
    Me.DataGridViewOutputPAL = New System.Windows.Forms.DataGridView()
    Me.ToolStripHeadend = New System.Windows.Forms.ToolStrip()
    Me.LabelDeviceIP = New System.Windows.Forms.ToolStripLabel()
    Me.TextBoxIP = New System.Windows.Forms.ToolStripTextBox()
    Me.ButtonReadDevice = New System.Windows.Forms.ToolStripButton()
    Me.ButtonImportDevice = New System.Windows.Forms.ToolStripButton()
    Me.DropDownButtonExportData = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ButtonToClipboardDVBInput = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonToClipboardIPStreams = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonToClipboardDVBOutput = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonToClipboardFMOutput = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonToClipboardPALOutput = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonDVBServicesAsCSV = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
    Me.IPStreamsAsM3UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.IPStreamsFromDataAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.IPStreamsFromDataBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ButtonClearAll = New System.Windows.Forms.ToolStripButton()
    Me.TabPageM3U = New System.Windows.Forms.TabPage()
    Me.TablessTabControlM3U = New TALVIRIO.TablessTabControl()
    Me.TabPageM3UEdit = New System.Windows.Forms.TabPage()
    Me.DataGridViewSPTS = New System.Windows.Forms.DataGridView()
    Me.TabPageM3UHelp = New System.Windows.Forms.TabPage()
    Me.ToolStripM3U = New System.Windows.Forms.ToolStrip()
    Me.LabelUsedDataport = New System.Windows.Forms.ToolStripLabel()
    Me.ComboBoxDataport = New System.Windows.Forms.ToolStripComboBox()
    Me.ButtonClearM3U = New System.Windows.Forms.ToolStripButton()
    Me.DropDownButtonSortingM3U = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ButtonStartingIndex = New System.Windows.Forms.ToolStripMenuItem()
    Me.TextBoxStartingSortIndex = New System.Windows.Forms.ToolStripTextBox()
    Me.ButtonNumberingAscending = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonMoveRadioToEnd = New System.Windows.Forms.ToolStripMenuItem()
    Me.DropDownButtonDownloadM3U = New System.Windows.Forms.ToolStripDropDownButton()
    Me.ButtonSaveSATIPM3U = New System.Windows.Forms.ToolStripMenuItem()
    Me.ButtonSaveTVIPM3U = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonSaveSatipmulticast = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
    Me.ButtonPhilipsXml = New System.Windows.Forms.ToolStripMenuItem()
    Me.ButtonUploadM3U = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
    Me.TextBoxSearchM3U = New System.Windows.Forms.ToolStripTextBox()
    Me.ButtonFilterM3U = New System.Windows.Forms.ToolStripButton()
    Me.TestButton = New System.Windows.Forms.ToolStripButton()
    Me.ComboBoxMpts = New System.Windows.Forms.ToolStripComboBox()
    Me.TabPageHelp = New System.Windows.Forms.TabPage()
    Me.TablessTabControlHelp = New TALVIRIO.TablessTabControl()
    Me.TabPageHelpAbout = New System.Windows.Forms.TabPage()
    Me.RichTextBoxAboutApp = New System.Windows.Forms.RichTextBox()
    Me.TabPageHelpInfo = New System.Windows.Forms.TabPage()
    Me.RichTextBoxAppInfo = New System.Windows.Forms.RichTextBox()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.PanelNavigation.SuspendLayout()
    Me.ContextMenuStripHeadendOverview.SuspendLayout()
    Me.StatusStrip1.SuspendLayout()
    Me.TablessTabControlMain.SuspendLayout()
    Me.TabPageHeadend.SuspendLayout()
    Me.TablessTabControlHeadend.SuspendLayout()
    Me.TabPageHeadendOverview.SuspendLayout()
    Me.TableLayoutPanelHeadendOverview.SuspendLayout()
    Me.TabPageHeadendInput.SuspendLayout()
    CType(Me.DataGridViewDVBInputs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPageHeadendIPStreams.SuspendLayout()
    CType(Me.DataGridViewIPStreams, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPageHeadendOutput.SuspendLayout()
    CType(Me.DataGridViewQAMOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPageFMOutput.SuspendLayout()
    CType(Me.DataGridViewFMOutput, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.TabPageOutputPAL.SuspendLayout()
    CType(Me.DataGridViewOutputPAL, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ToolStripHeadend.SuspendLayout()
    Me.TabPageM3U.SuspendLayout()
    Me.TablessTabControlM3U.SuspendLayout()
    Me.TabPageM3UEdit.SuspendLayout()
    CType(Me.DataGridViewSPTS, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ToolStripM3U.SuspendLayout()
    Me.TabPageHelp.SuspendLayout()
    Me.TablessTabControlHelp.SuspendLayout()
    Me.TabPageHelpAbout.SuspendLayout()
    Me.TabPageHelpInfo.SuspendLayout()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TreeViewNavigation
    '
    Me.TreeViewNavigation.BackColor = System.Drawing.SystemColors.ControlLight
    Me.TreeViewNavigation.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TreeViewNavigation.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TreeViewNavigation.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TreeViewNavigation.ForeColor = System.Drawing.Color.DimGray
    Me.TreeViewNavigation.FullRowSelect = True
    Me.TreeViewNavigation.HideSelection = False
    Me.TreeViewNavigation.Indent = 20
    Me.TreeViewNavigation.ItemHeight = 30
    Me.TreeViewNavigation.LineColor = System.Drawing.Color.DimGray
    Me.TreeViewNavigation.Location = New System.Drawing.Point(20, 46)
    Me.TreeViewNavigation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TreeViewNavigation.Name = "TreeViewNavigation"
    TreeNode21.Name = "Knoten2"
    TreeNode21.Text = "OVERVIEW"
    TreeNode21.ToolTipText = "Short info about used devices, signals and status"
    TreeNode22.Name = "Knoten3"
    TreeNode22.Text = "DVB INPUT"
    TreeNode22.ToolTipText = "Input signals from EdgeStreamer"
    TreeNode23.Name = "Knoten4"
    TreeNode23.Text = "IP STREAMS"
    TreeNode23.ToolTipText = "IP streams from EdgeStreamer and EdgeDescrambler"
    TreeNode24.Name = "Knoten5"
    TreeNode24.Text = "DVB OUTPUT"
    TreeNode24.ToolTipText = "Output signals from EdgeQAM and EdgeCOFDM devices"
    TreeNode25.Name = "Knoten0"
    TreeNode25.Text = "FM OUTPUT"
    TreeNode25.ToolTipText = "Output signals from EdgeFM devices"
    TreeNode26.Name = "Knoten0"
    TreeNode26.Text = "PAL OUTPUT"
    TreeNode26.ToolTipText = "Output signals from EdgePAL devices"
    TreeNode27.Name = "Knoten0"
    TreeNode27.Text = " HEADEND"
    TreeNode27.ToolTipText = "Information about TALVIRIO headend / device"
    TreeNode28.Name = "Knoten6"
    TreeNode28.Text = "EDIT"
    TreeNode29.Name = "Knoten1"
    TreeNode29.Text = " M3U"
    TreeNode29.ToolTipText = "Create and edit M3U for IPTV"
    TreeNode30.Name = "Knoten0"
    TreeNode30.Text = "ABOUT"
    TreeNode31.Name = "Knoten1"
    TreeNode31.Text = "INFO"
    TreeNode32.Name = "Knoten0"
    TreeNode32.Text = " HELP"
    Me.TreeViewNavigation.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode27, TreeNode29, TreeNode32})
    Me.TreeViewNavigation.ShowLines = False
    Me.TreeViewNavigation.ShowNodeToolTips = True
    Me.TreeViewNavigation.Size = New System.Drawing.Size(155, 510)
    Me.TreeViewNavigation.TabIndex = 10
    '
    'PanelNavigation
    '
    Me.PanelNavigation.BackColor = System.Drawing.SystemColors.ControlLight
    Me.PanelNavigation.Controls.Add(Me.TreeViewNavigation)
    Me.PanelNavigation.Dock = System.Windows.Forms.DockStyle.Left
    Me.PanelNavigation.Location = New System.Drawing.Point(0, 0)
    Me.PanelNavigation.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.PanelNavigation.Name = "PanelNavigation"
    Me.PanelNavigation.Padding = New System.Windows.Forms.Padding(20, 46, 0, 0)
    Me.PanelNavigation.Size = New System.Drawing.Size(175, 556)
    Me.PanelNavigation.TabIndex = 8
    '
    'ContextMenuStripHeadendOverview
    '
    Me.ContextMenuStripHeadendOverview.ImageScalingSize = New System.Drawing.Size(32, 32)
    Me.ContextMenuStripHeadendOverview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandAll, Me.ExpandDevices, Me.ToolStripSeparator1, Me.CollapseAll, Me.CollapseDevices, Me.ToolStripSeparator2, Me.CopyAll, Me.Copy})
    Me.ContextMenuStripHeadendOverview.Name = "ContextMenuStripHeadendOverview"
    Me.ContextMenuStripHeadendOverview.Size = New System.Drawing.Size(192, 244)
    '
    'ExpandAll
    '
    Me.ExpandAll.Image = My.Resources.Resources.enlarge_64px
    Me.ExpandAll.Name = "ExpandAll"
    Me.ExpandAll.Size = New System.Drawing.Size(191, 38)
    Me.ExpandAll.Text = "Expand all"
    '
    'ExpandDevices
    '
    Me.ExpandDevices.Name = "ExpandDevices"
    Me.ExpandDevices.Size = New System.Drawing.Size(191, 38)
    Me.ExpandDevices.Text = "Expand devices"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(188, 6)
    '
    'CollapseAll
    '
    Me.CollapseAll.Image = My.Resources.Resources.compress_64px
    Me.CollapseAll.Name = "CollapseAll"
    Me.CollapseAll.Size = New System.Drawing.Size(191, 38)
    Me.CollapseAll.Text = "Collapse all"
    '
    'CollapseDevices
    '
    Me.CollapseDevices.Name = "CollapseDevices"
    Me.CollapseDevices.Size = New System.Drawing.Size(191, 38)
    Me.CollapseDevices.Text = "Collapse devices"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
    '
    'CopyAll
    '
    Me.CopyAll.Image = My.Resources.Resources.copy_to_clipboard_64px
    Me.CopyAll.Name = "CopyAll"
    Me.CopyAll.Size = New System.Drawing.Size(191, 38)
    Me.CopyAll.Text = "Copy all"
    '
    'Copy
    '
    Me.Copy.Name = "Copy"
    Me.Copy.Size = New System.Drawing.Size(191, 38)
    Me.Copy.Text = "Copy selected item"
    '
    'ToolTip1
    '
    Me.ToolTip1.AutomaticDelay = 100
    Me.ToolTip1.AutoPopDelay = 1000
    Me.ToolTip1.ForeColor = System.Drawing.Color.DimGray
    Me.ToolTip1.InitialDelay = 1000
    Me.ToolTip1.ReshowDelay = 20
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 534)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(1169, 22)
    Me.StatusStrip1.TabIndex = 9
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'StatusLabel
    '
    Me.StatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.StatusLabel.Name = "StatusLabel"
    Me.StatusLabel.Size = New System.Drawing.Size(39, 17)
    Me.StatusLabel.Text = "Status"
    '
    'TablessTabControlMain
    '
    Me.TablessTabControlMain.Controls.Add(Me.TabPageHeadend)
    Me.TablessTabControlMain.Controls.Add(Me.TabPageM3U)
    Me.TablessTabControlMain.Controls.Add(Me.TabPageHelp)
    Me.TablessTabControlMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TablessTabControlMain.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TablessTabControlMain.Location = New System.Drawing.Point(0, 0)
    Me.TablessTabControlMain.Margin = New System.Windows.Forms.Padding(0)
    Me.TablessTabControlMain.Name = "TablessTabControlMain"
    Me.TablessTabControlMain.SelectedIndex = 0
    Me.TablessTabControlMain.Size = New System.Drawing.Size(1169, 534)
    Me.TablessTabControlMain.TabIndex = 1
    Me.TablessTabControlMain.TabStop = False
    '
    'TabPageHeadend
    '
    Me.TabPageHeadend.BackColor = System.Drawing.SystemColors.ControlLight
    Me.TabPageHeadend.Controls.Add(Me.TablessTabControlHeadend)
    Me.TabPageHeadend.Controls.Add(Me.ToolStripHeadend)
    Me.TabPageHeadend.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHeadend.Name = "TabPageHeadend"
    Me.TabPageHeadend.Size = New System.Drawing.Size(1161, 506)
    Me.TabPageHeadend.TabIndex = 0
    Me.TabPageHeadend.Text = "Headend"
    '
    'TablessTabControlHeadend
    '
    Me.TablessTabControlHeadend.Controls.Add(Me.TabPageHeadendOverview)
    Me.TablessTabControlHeadend.Controls.Add(Me.TabPageHeadendInput)
    Me.TablessTabControlHeadend.Controls.Add(Me.TabPageHeadendIPStreams)
    Me.TablessTabControlHeadend.Controls.Add(Me.TabPageHeadendOutput)
    Me.TablessTabControlHeadend.Controls.Add(Me.TabPageFMOutput)
    Me.TablessTabControlHeadend.Controls.Add(Me.TabPageOutputPAL)
    Me.TablessTabControlHeadend.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TablessTabControlHeadend.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TablessTabControlHeadend.Location = New System.Drawing.Point(0, 52)
    Me.TablessTabControlHeadend.Name = "TablessTabControlHeadend"
    Me.TablessTabControlHeadend.SelectedIndex = 0
    Me.TablessTabControlHeadend.Size = New System.Drawing.Size(1161, 454)
    Me.TablessTabControlHeadend.TabIndex = 0
    Me.TablessTabControlHeadend.TabStop = False
    '
    'TabPageHeadendOverview
    '
    Me.TabPageHeadendOverview.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageHeadendOverview.Controls.Add(Me.TableLayoutPanelHeadendOverview)
    Me.TabPageHeadendOverview.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHeadendOverview.Name = "TabPageHeadendOverview"
    Me.TabPageHeadendOverview.Padding = New System.Windows.Forms.Padding(6)
    Me.TabPageHeadendOverview.Size = New System.Drawing.Size(1153, 426)
    Me.TabPageHeadendOverview.TabIndex = 0
    Me.TabPageHeadendOverview.Text = "Overview"
    '
    'TableLayoutPanelHeadendOverview
    '
    Me.TableLayoutPanelHeadendOverview.ColumnCount = 2
    Me.TableLayoutPanelHeadendOverview.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 560.0!))
    Me.TableLayoutPanelHeadendOverview.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanelHeadendOverview.Controls.Add(Me.TreeViewHeadendOverview, 0, 0)
    Me.TableLayoutPanelHeadendOverview.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanelHeadendOverview.Location = New System.Drawing.Point(6, 6)
    Me.TableLayoutPanelHeadendOverview.Name = "TableLayoutPanelHeadendOverview"
    Me.TableLayoutPanelHeadendOverview.RowCount = 1
    Me.TableLayoutPanelHeadendOverview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanelHeadendOverview.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 410.0!))
    Me.TableLayoutPanelHeadendOverview.Size = New System.Drawing.Size(1141, 414)
    Me.TableLayoutPanelHeadendOverview.TabIndex = 2
    '
    'TreeViewHeadendOverview
    '
    Me.TreeViewHeadendOverview.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.TreeViewHeadendOverview.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TableLayoutPanelHeadendOverview.SetColumnSpan(Me.TreeViewHeadendOverview, 2)
    Me.TreeViewHeadendOverview.ContextMenuStrip = Me.ContextMenuStripHeadendOverview
    Me.TreeViewHeadendOverview.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TreeViewHeadendOverview.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TreeViewHeadendOverview.HideSelection = False
    Me.TreeViewHeadendOverview.Location = New System.Drawing.Point(3, 3)
    Me.TreeViewHeadendOverview.Name = "TreeViewHeadendOverview"
    Me.TreeViewHeadendOverview.ShowNodeToolTips = True
    Me.TreeViewHeadendOverview.Size = New System.Drawing.Size(1135, 408)
    Me.TreeViewHeadendOverview.TabIndex = 0
    '
    'TabPageHeadendInput
    '
    Me.TabPageHeadendInput.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageHeadendInput.Controls.Add(Me.DataGridViewDVBInputs)
    Me.TabPageHeadendInput.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TabPageHeadendInput.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHeadendInput.Name = "TabPageHeadendInput"
    Me.TabPageHeadendInput.Padding = New System.Windows.Forms.Padding(9)
    Me.TabPageHeadendInput.Size = New System.Drawing.Size(1147, 422)
    Me.TabPageHeadendInput.TabIndex = 1
    Me.TabPageHeadendInput.Text = "DVB Input"
    '
    'DataGridViewDVBInputs
    '
    Me.DataGridViewDVBInputs.AllowUserToAddRows = False
    Me.DataGridViewDVBInputs.AllowUserToDeleteRows = False
    DataGridViewCellStyle19.BackColor = System.Drawing.Color.White
    Me.DataGridViewDVBInputs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle19
    Me.DataGridViewDVBInputs.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridViewDVBInputs.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridViewDVBInputs.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.DataGridViewDVBInputs.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle20.BackColor = System.Drawing.Color.LightSkyBlue
    DataGridViewCellStyle20.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewDVBInputs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
    Me.DataGridViewDVBInputs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle21.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle21.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
    DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewDVBInputs.DefaultCellStyle = DataGridViewCellStyle21
    Me.DataGridViewDVBInputs.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridViewDVBInputs.Location = New System.Drawing.Point(9, 9)
    Me.DataGridViewDVBInputs.Margin = New System.Windows.Forms.Padding(6)
    Me.DataGridViewDVBInputs.Name = "DataGridViewDVBInputs"
    Me.DataGridViewDVBInputs.ReadOnly = True
    Me.DataGridViewDVBInputs.RowHeadersWidth = 82
    Me.DataGridViewDVBInputs.Size = New System.Drawing.Size(1129, 404)
    Me.DataGridViewDVBInputs.TabIndex = 3
    Me.DataGridViewDVBInputs.TabStop = False
    '
    'TabPageHeadendIPStreams
    '
    Me.TabPageHeadendIPStreams.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageHeadendIPStreams.Controls.Add(Me.DataGridViewIPStreams)
    Me.TabPageHeadendIPStreams.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TabPageHeadendIPStreams.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHeadendIPStreams.Name = "TabPageHeadendIPStreams"
    Me.TabPageHeadendIPStreams.Padding = New System.Windows.Forms.Padding(9)
    Me.TabPageHeadendIPStreams.Size = New System.Drawing.Size(1147, 422)
    Me.TabPageHeadendIPStreams.TabIndex = 2
    Me.TabPageHeadendIPStreams.Text = "IP Streams"
    '
    'DataGridViewIPStreams
    '
    Me.DataGridViewIPStreams.AllowUserToAddRows = False
    Me.DataGridViewIPStreams.AllowUserToDeleteRows = False
    DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
    Me.DataGridViewIPStreams.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle22
    Me.DataGridViewIPStreams.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridViewIPStreams.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridViewIPStreams.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.DataGridViewIPStreams.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle23.BackColor = System.Drawing.Color.LightSkyBlue
    DataGridViewCellStyle23.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewIPStreams.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
    Me.DataGridViewIPStreams.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle24.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle24.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
    DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewIPStreams.DefaultCellStyle = DataGridViewCellStyle24
    Me.DataGridViewIPStreams.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridViewIPStreams.Location = New System.Drawing.Point(9, 9)
    Me.DataGridViewIPStreams.Name = "DataGridViewIPStreams"
    Me.DataGridViewIPStreams.ReadOnly = True
    Me.DataGridViewIPStreams.RowHeadersWidth = 82
    Me.DataGridViewIPStreams.Size = New System.Drawing.Size(1129, 404)
    Me.DataGridViewIPStreams.TabIndex = 2
    '
    'TabPageHeadendOutput
    '
    Me.TabPageHeadendOutput.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageHeadendOutput.Controls.Add(Me.DataGridViewQAMOutputs)
    Me.TabPageHeadendOutput.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TabPageHeadendOutput.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHeadendOutput.Name = "TabPageHeadendOutput"
    Me.TabPageHeadendOutput.Padding = New System.Windows.Forms.Padding(9)
    Me.TabPageHeadendOutput.Size = New System.Drawing.Size(1147, 422)
    Me.TabPageHeadendOutput.TabIndex = 3
    Me.TabPageHeadendOutput.Text = "DVB Output"
    '
    'DataGridViewQAMOutputs
    '
    Me.DataGridViewQAMOutputs.AllowUserToAddRows = False
    Me.DataGridViewQAMOutputs.AllowUserToDeleteRows = False
    DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
    Me.DataGridViewQAMOutputs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle25
    Me.DataGridViewQAMOutputs.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridViewQAMOutputs.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridViewQAMOutputs.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.DataGridViewQAMOutputs.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle26.BackColor = System.Drawing.Color.LightSkyBlue
    DataGridViewCellStyle26.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewQAMOutputs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
    Me.DataGridViewQAMOutputs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle27.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle27.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
    DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewQAMOutputs.DefaultCellStyle = DataGridViewCellStyle27
    Me.DataGridViewQAMOutputs.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridViewQAMOutputs.Location = New System.Drawing.Point(9, 9)
    Me.DataGridViewQAMOutputs.Name = "DataGridViewQAMOutputs"
    Me.DataGridViewQAMOutputs.ReadOnly = True
    Me.DataGridViewQAMOutputs.RowHeadersWidth = 82
    DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DataGridViewQAMOutputs.RowsDefaultCellStyle = DataGridViewCellStyle28
    Me.DataGridViewQAMOutputs.Size = New System.Drawing.Size(1129, 404)
    Me.DataGridViewQAMOutputs.TabIndex = 3
    '
    'TabPageFMOutput
    '
    Me.TabPageFMOutput.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageFMOutput.Controls.Add(Me.DataGridViewFMOutput)
    Me.TabPageFMOutput.Location = New System.Drawing.Point(4, 24)
    Me.TabPageFMOutput.Name = "TabPageFMOutput"
    Me.TabPageFMOutput.Padding = New System.Windows.Forms.Padding(9)
    Me.TabPageFMOutput.Size = New System.Drawing.Size(1147, 422)
    Me.TabPageFMOutput.TabIndex = 4
    Me.TabPageFMOutput.Text = "FMOutput"
    '
    'DataGridViewFMOutput
    '
    Me.DataGridViewFMOutput.AllowUserToAddRows = False
    Me.DataGridViewFMOutput.AllowUserToDeleteRows = False
    DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Window
    Me.DataGridViewFMOutput.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle29
    Me.DataGridViewFMOutput.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridViewFMOutput.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridViewFMOutput.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.DataGridViewFMOutput.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle30.BackColor = System.Drawing.Color.LightSkyBlue
    DataGridViewCellStyle30.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewFMOutput.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle30
    Me.DataGridViewFMOutput.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle31.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle31.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
    DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewFMOutput.DefaultCellStyle = DataGridViewCellStyle31
    Me.DataGridViewFMOutput.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridViewFMOutput.Location = New System.Drawing.Point(9, 9)
    Me.DataGridViewFMOutput.Name = "DataGridViewFMOutput"
    Me.DataGridViewFMOutput.ReadOnly = True
    Me.DataGridViewFMOutput.RowHeadersWidth = 82
    DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DataGridViewFMOutput.RowsDefaultCellStyle = DataGridViewCellStyle32
    Me.DataGridViewFMOutput.Size = New System.Drawing.Size(1129, 404)
    Me.DataGridViewFMOutput.TabIndex = 4
    '
    'TabPageOutputPAL
    '
    Me.TabPageOutputPAL.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageOutputPAL.Controls.Add(Me.DataGridViewOutputPAL)
    Me.TabPageOutputPAL.Location = New System.Drawing.Point(4, 24)
    Me.TabPageOutputPAL.Name = "TabPageOutputPAL"
    Me.TabPageOutputPAL.Padding = New System.Windows.Forms.Padding(9)
    Me.TabPageOutputPAL.Size = New System.Drawing.Size(1147, 422)
    Me.TabPageOutputPAL.TabIndex = 5
    Me.TabPageOutputPAL.Text = "PAL OUTPUT"
    '
    'DataGridViewOutputPAL
    '
    Me.DataGridViewOutputPAL.AllowUserToAddRows = False
    Me.DataGridViewOutputPAL.AllowUserToDeleteRows = False
    DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Window
    Me.DataGridViewOutputPAL.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle33
    Me.DataGridViewOutputPAL.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridViewOutputPAL.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridViewOutputPAL.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    Me.DataGridViewOutputPAL.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle34.BackColor = System.Drawing.Color.LightSkyBlue
    DataGridViewCellStyle34.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle34.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle34.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewOutputPAL.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle34
    Me.DataGridViewOutputPAL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle35.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle35.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
    DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewOutputPAL.DefaultCellStyle = DataGridViewCellStyle35
    Me.DataGridViewOutputPAL.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridViewOutputPAL.Location = New System.Drawing.Point(9, 9)
    Me.DataGridViewOutputPAL.Name = "DataGridViewOutputPAL"
    Me.DataGridViewOutputPAL.ReadOnly = True
    Me.DataGridViewOutputPAL.RowHeadersWidth = 82
    DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DataGridViewOutputPAL.RowsDefaultCellStyle = DataGridViewCellStyle36
    Me.DataGridViewOutputPAL.Size = New System.Drawing.Size(1129, 404)
    Me.DataGridViewOutputPAL.TabIndex = 4
    '
    'ToolStripHeadend
    '
    Me.ToolStripHeadend.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
    Me.ToolStripHeadend.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ToolStripHeadend.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.ToolStripHeadend.ImageScalingSize = New System.Drawing.Size(32, 32)
    Me.ToolStripHeadend.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelDeviceIP, Me.TextBoxIP, Me.ButtonReadDevice, Me.ButtonImportDevice, Me.DropDownButtonExportData, Me.ButtonClearAll})
    Me.ToolStripHeadend.Location = New System.Drawing.Point(0, 0)
    Me.ToolStripHeadend.Name = "ToolStripHeadend"
    Me.ToolStripHeadend.Padding = New System.Windows.Forms.Padding(6)
    Me.ToolStripHeadend.Size = New System.Drawing.Size(1161, 52)
    Me.ToolStripHeadend.TabIndex = 0
    Me.ToolStripHeadend.Text = "ToolStrip1"
    '
    'LabelDeviceIP
    '
    Me.LabelDeviceIP.ForeColor = System.Drawing.SystemColors.WindowFrame
    Me.LabelDeviceIP.Name = "LabelDeviceIP"
    Me.LabelDeviceIP.Size = New System.Drawing.Size(58, 37)
    Me.LabelDeviceIP.Text = "Device IP:"
    '
    'TextBoxIP
    '
    Me.TextBoxIP.AutoCompleteCustomSource.AddRange(New String() {"192.168.1.70", "172.23.2.1"})
    Me.TextBoxIP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
    Me.TextBoxIP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
    Me.TextBoxIP.AutoToolTip = True
    Me.TextBoxIP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TextBoxIP.MaxLength = 40
    Me.TextBoxIP.Name = "TextBoxIP"
    Me.TextBoxIP.Size = New System.Drawing.Size(120, 40)
    Me.TextBoxIP.Text = "192.168.1.70"
    Me.TextBoxIP.ToolTipText = "Management IP address of device"
    '
    'ButtonReadDevice
    '
    Me.ButtonReadDevice.Image = My.Resources.Resources.plus_math_64px
    Me.ButtonReadDevice.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ButtonReadDevice.Margin = New System.Windows.Forms.Padding(2, 1, 20, 2)
    Me.ButtonReadDevice.Name = "ButtonReadDevice"
    Me.ButtonReadDevice.Size = New System.Drawing.Size(106, 37)
    Me.ButtonReadDevice.Text = "Read device"
    Me.ButtonReadDevice.ToolTipText = "Read device via IP"
    '
    'ButtonImportDevice
    '
    Me.ButtonImportDevice.Image = My.Resources.Resources.add_new_64px
    Me.ButtonImportDevice.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ButtonImportDevice.Margin = New System.Windows.Forms.Padding(0, 1, 20, 2)
    Me.ButtonImportDevice.Name = "ButtonImportDevice"
    Me.ButtonImportDevice.Size = New System.Drawing.Size(116, 37)
    Me.ButtonImportDevice.Text = "Import device"
    Me.ButtonImportDevice.ToolTipText = "Add device by loading XML files of TALVIRIO device manually"
    '
    'DropDownButtonExportData
    '
    Me.DropDownButtonExportData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonToClipboardDVBInput, Me.ToolStripSeparator4, Me.ButtonToClipboardIPStreams, Me.ToolStripSeparator5, Me.ButtonToClipboardDVBOutput, Me.ToolStripSeparator7, Me.ButtonToClipboardFMOutput, Me.ToolStripSeparator8, Me.ButtonToClipboardPALOutput, Me.ToolStripSeparator9, Me.ButtonDVBServicesAsCSV, Me.ToolStripSeparator11, Me.IPStreamsAsM3UToolStripMenuItem})
    Me.DropDownButtonExportData.Enabled = False
    Me.DropDownButtonExportData.Image = My.Resources.Resources.export_64px
    Me.DropDownButtonExportData.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.DropDownButtonExportData.Name = "DropDownButtonExportData"
    Me.DropDownButtonExportData.Size = New System.Drawing.Size(112, 37)
    Me.DropDownButtonExportData.Text = "Export data"
    Me.DropDownButtonExportData.ToolTipText = "Export data (copy to clipboard or download *.csv)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use Excel or similar " &
    "application to paste the copied data."
    '
    'ButtonToClipboardDVBInput
    '
    Me.ButtonToClipboardDVBInput.Image = My.Resources.Resources.copy_to_clipboard_64px
    Me.ButtonToClipboardDVBInput.Name = "ButtonToClipboardDVBInput"
    Me.ButtonToClipboardDVBInput.Size = New System.Drawing.Size(187, 38)
    Me.ButtonToClipboardDVBInput.Text = "DVB Input"
    '
    'ToolStripSeparator4
    '
    Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
    Me.ToolStripSeparator4.Size = New System.Drawing.Size(184, 6)
    '
    'ButtonToClipboardIPStreams
    '
    Me.ButtonToClipboardIPStreams.Image = My.Resources.Resources.copy_to_clipboard_64px
    Me.ButtonToClipboardIPStreams.Name = "ButtonToClipboardIPStreams"
    Me.ButtonToClipboardIPStreams.Size = New System.Drawing.Size(187, 38)
    Me.ButtonToClipboardIPStreams.Text = "IP Streams"
    '
    'ToolStripSeparator5
    '
    Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
    Me.ToolStripSeparator5.Size = New System.Drawing.Size(184, 6)
    '
    'ButtonToClipboardDVBOutput
    '
    Me.ButtonToClipboardDVBOutput.Image = My.Resources.Resources.copy_to_clipboard_64px
    Me.ButtonToClipboardDVBOutput.Name = "ButtonToClipboardDVBOutput"
    Me.ButtonToClipboardDVBOutput.Size = New System.Drawing.Size(187, 38)
    Me.ButtonToClipboardDVBOutput.Text = "DVB Output"
    '
    'ToolStripSeparator7
    '
    Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
    Me.ToolStripSeparator7.Size = New System.Drawing.Size(184, 6)
    '
    'ButtonToClipboardFMOutput
    '
    Me.ButtonToClipboardFMOutput.Image = My.Resources.Resources.copy_to_clipboard_64px
    Me.ButtonToClipboardFMOutput.Name = "ButtonToClipboardFMOutput"
    Me.ButtonToClipboardFMOutput.Size = New System.Drawing.Size(187, 38)
    Me.ButtonToClipboardFMOutput.Text = "FM Output"
    '
    'ToolStripSeparator8
    '
    Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
    Me.ToolStripSeparator8.Size = New System.Drawing.Size(184, 6)
    '
    'ButtonToClipboardPALOutput
    '
    Me.ButtonToClipboardPALOutput.Image = My.Resources.Resources.copy_to_clipboard_64px
    Me.ButtonToClipboardPALOutput.Name = "ButtonToClipboardPALOutput"
    Me.ButtonToClipboardPALOutput.Size = New System.Drawing.Size(187, 38)
    Me.ButtonToClipboardPALOutput.Text = "PAL Output"
    '
    'ToolStripSeparator9
    '
    Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
    Me.ToolStripSeparator9.Size = New System.Drawing.Size(184, 6)
    '
    'ButtonDVBServicesAsCSV
    '
    Me.ButtonDVBServicesAsCSV.AutoToolTip = True
    Me.ButtonDVBServicesAsCSV.Image = My.Resources.Resources.export_csv_64px
    Me.ButtonDVBServicesAsCSV.Name = "ButtonDVBServicesAsCSV"
    Me.ButtonDVBServicesAsCSV.Size = New System.Drawing.Size(187, 38)
    Me.ButtonDVBServicesAsCSV.Text = "Services as CSV"
    Me.ButtonDVBServicesAsCSV.ToolTipText = "Save services (DVB-C) as CSV"
    '
    'ToolStripSeparator11
    '
    Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
    Me.ToolStripSeparator11.Size = New System.Drawing.Size(184, 6)
    '
    'IPStreamsAsM3UToolStripMenuItem
    '
    Me.IPStreamsAsM3UToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IPStreamsFromDataAToolStripMenuItem, Me.IPStreamsFromDataBToolStripMenuItem})
    Me.IPStreamsAsM3UToolStripMenuItem.Image = My.Resources.Resources.file_download_64px
    Me.IPStreamsAsM3UToolStripMenuItem.Name = "IPStreamsAsM3UToolStripMenuItem"
    Me.IPStreamsAsM3UToolStripMenuItem.Size = New System.Drawing.Size(187, 38)
    Me.IPStreamsAsM3UToolStripMenuItem.Text = "IP Streams as M3U"
    '
    'IPStreamsFromDataAToolStripMenuItem
    '
    Me.IPStreamsFromDataAToolStripMenuItem.Name = "IPStreamsFromDataAToolStripMenuItem"
    Me.IPStreamsFromDataAToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
    Me.IPStreamsFromDataAToolStripMenuItem.Text = "IP Streams from Data A"
    '
    'IPStreamsFromDataBToolStripMenuItem
    '
    Me.IPStreamsFromDataBToolStripMenuItem.Name = "IPStreamsFromDataBToolStripMenuItem"
    Me.IPStreamsFromDataBToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
    Me.IPStreamsFromDataBToolStripMenuItem.Text = "IP Streams from Data B"
    '
    'ButtonClearAll
    '
    Me.ButtonClearAll.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ButtonClearAll.Image = My.Resources.Resources.delete_64px_red
    Me.ButtonClearAll.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ButtonClearAll.Margin = New System.Windows.Forms.Padding(0, 1, 0, 3)
    Me.ButtonClearAll.Name = "ButtonClearAll"
    Me.ButtonClearAll.Size = New System.Drawing.Size(70, 36)
    Me.ButtonClearAll.Text = "Clear"
    Me.ButtonClearAll.ToolTipText = "Clear all data, tables, lists"
    '
    'TabPageM3U
    '
    Me.TabPageM3U.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageM3U.Controls.Add(Me.TablessTabControlM3U)
    Me.TabPageM3U.Controls.Add(Me.ToolStripM3U)
    Me.TabPageM3U.Location = New System.Drawing.Point(4, 24)
    Me.TabPageM3U.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TabPageM3U.Name = "TabPageM3U"
    Me.TabPageM3U.Size = New System.Drawing.Size(1155, 502)
    Me.TabPageM3U.TabIndex = 1
    Me.TabPageM3U.Text = "M3U"
    '
    'TablessTabControlM3U
    '
    Me.TablessTabControlM3U.Controls.Add(Me.TabPageM3UEdit)
    Me.TablessTabControlM3U.Controls.Add(Me.TabPageM3UHelp)
    Me.TablessTabControlM3U.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TablessTabControlM3U.Location = New System.Drawing.Point(0, 52)
    Me.TablessTabControlM3U.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.TablessTabControlM3U.Name = "TablessTabControlM3U"
    Me.TablessTabControlM3U.SelectedIndex = 0
    Me.TablessTabControlM3U.Size = New System.Drawing.Size(1155, 450)
    Me.TablessTabControlM3U.TabIndex = 1
    '
    'TabPageM3UEdit
    '
    Me.TabPageM3UEdit.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageM3UEdit.Controls.Add(Me.DataGridViewSPTS)
    Me.TabPageM3UEdit.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.TabPageM3UEdit.Location = New System.Drawing.Point(4, 24)
    Me.TabPageM3UEdit.Name = "TabPageM3UEdit"
    Me.TabPageM3UEdit.Padding = New System.Windows.Forms.Padding(6)
    Me.TabPageM3UEdit.Size = New System.Drawing.Size(1147, 422)
    Me.TabPageM3UEdit.TabIndex = 0
    Me.TabPageM3UEdit.Text = "Edit"
    '
    'DataGridViewSPTS
    '
    DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Window
    Me.DataGridViewSPTS.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle37
    Me.DataGridViewSPTS.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridViewSPTS.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DataGridViewSPTS.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
    DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle38.BackColor = System.Drawing.Color.LightSkyBlue
    DataGridViewCellStyle38.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle38.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewSPTS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle38
    Me.DataGridViewSPTS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle39.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle39.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle39.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle39.Padding = New System.Windows.Forms.Padding(3, 6, 3, 6)
    DataGridViewCellStyle39.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle39.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle39.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DataGridViewSPTS.DefaultCellStyle = DataGridViewCellStyle39
    Me.DataGridViewSPTS.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DataGridViewSPTS.Location = New System.Drawing.Point(6, 6)
    Me.DataGridViewSPTS.Name = "DataGridViewSPTS"
    Me.DataGridViewSPTS.RowHeadersWidth = 82
    Me.DataGridViewSPTS.Size = New System.Drawing.Size(1135, 410)
    Me.DataGridViewSPTS.TabIndex = 2
    '
    'TabPageM3UHelp
    '
    Me.TabPageM3UHelp.Location = New System.Drawing.Point(4, 24)
    Me.TabPageM3UHelp.Name = "TabPageM3UHelp"
    Me.TabPageM3UHelp.Size = New System.Drawing.Size(1153, 424)
    Me.TabPageM3UHelp.TabIndex = 1
    Me.TabPageM3UHelp.Text = "DETAILS"
    Me.TabPageM3UHelp.UseVisualStyleBackColor = True
    '
    'ToolStripM3U
    '
    Me.ToolStripM3U.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
    Me.ToolStripM3U.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ToolStripM3U.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.ToolStripM3U.ImageScalingSize = New System.Drawing.Size(32,
    32)
    Me.ToolStripM3U.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelUsedDataport, Me.ComboBoxDataport, Me.ButtonClearM3U, Me.DropDownButtonSortingM3U, Me.DropDownButtonDownloadM3U, Me.ButtonUploadM3U, Me.ToolStripLabel1, Me.TextBoxSearchM3U, Me.ButtonFilterM3U, Me.TestButton, Me.ComboBoxMpts})
    Me.ToolStripM3U.Location = New System.Drawing.Point(0, 0)
    Me.ToolStripM3U.Name = "ToolStripM3U"
    Me.ToolStripM3U.Padding = New System.Windows.Forms.Padding(6)
    Me.ToolStripM3U.Size = New System.Drawing.Size(1155, 52)
    Me.ToolStripM3U.TabIndex = 0
    Me.ToolStripM3U.TabStop = True
    Me.ToolStripM3U.Text = "ToolStrip2"
    '
    'LabelUsedDataport
    '
    Me.LabelUsedDataport.ForeColor = System.Drawing.SystemColors.WindowFrame
    Me.LabelUsedDataport.Name = "LabelUsedDataport"
    Me.LabelUsedDataport.Size = New System.Drawing.Size(84, 37)
    Me.LabelUsedDataport.Text = "Used dataport:"
    '
    'ComboBoxDataport
    '
    Me.ComboBoxDataport.AutoToolTip = True
    Me.ComboBoxDataport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBoxDataport.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ComboBoxDataport.Items.AddRange(New Object() {"Data A + B", "Data A", "Data B"})
    Me.ComboBoxDataport.Margin = New System.Windows.Forms.Padding(2, 0, 20, 0)
    Me.ComboBoxDataport.Name = "ComboBoxDataport"
    Me.ComboBoxDataport.Size = New System.Drawing.Size(116, 40)
    Me.ComboBoxDataport.ToolTipText = "Select dataport used for IPTV"
    '
    'ButtonClearM3U
    '
    Me.ButtonClearM3U.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ButtonClearM3U.ForeColor = System.Drawing.Color.Black
    Me.ButtonClearM3U.Image = My.Resources.Resources.delete_64px_red
    Me.ButtonClearM3U.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ButtonClearM3U.Name = "ButtonClearM3U"
    Me.ButtonClearM3U.Size = New System.Drawing.Size(70, 37)
    Me.ButtonClearM3U.Text = "Clear"
    Me.ButtonClearM3U.ToolTipText = "Clear M3U"
    Me.ButtonClearM3U.Visible = False
    '
    'DropDownButtonSortingM3U
    '
    Me.DropDownButtonSortingM3U.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonStartingIndex, Me.TextBoxStartingSortIndex, Me.ButtonNumberingAscending, Me.ToolStripSeparator6, Me.ButtonMoveRadioToEnd})
    Me.DropDownButtonSortingM3U.Image = My.Resources.Resources.sorting_64px
    Me.DropDownButtonSortingM3U.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.DropDownButtonSortingM3U.Name = "DropDownButtonSortingM3U"
    Me.DropDownButtonSortingM3U.Size = New System.Drawing.Size(90, 37)
    Me.DropDownButtonSortingM3U.Text = "Sorting"
    '
    'ButtonStartingIndex
    '
    Me.ButtonStartingIndex.Enabled = False
    Me.ButtonStartingIndex.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
    Me.ButtonStartingIndex.Name = "ButtonStartingIndex"
    Me.ButtonStartingIndex.Size = New System.Drawing.Size(208, 38)
    Me.ButtonStartingIndex.Text = "Starting index:"
    '
    'TextBoxStartingSortIndex
    '
    Me.TextBoxStartingSortIndex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBoxStartingSortIndex.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.TextBoxStartingSortIndex.Margin = New System.Windows.Forms.Padding(2, 10, 2, 10)
    Me.TextBoxStartingSortIndex.MaxLength = 5
    Me.TextBoxStartingSortIndex.Name = "TextBoxStartingSortIndex"
    Me.TextBoxStartingSortIndex.Size = New System.Drawing.Size(100, 23)
    Me.TextBoxStartingSortIndex.Text = "1"
    Me.TextBoxStartingSortIndex.ToolTipText = "1...9999"
    '
    'ButtonNumberingAscending
    '
    Me.ButtonNumberingAscending.AutoToolTip = True
    Me.ButtonNumberingAscending.Image = My.Resources.Resources.numbered_list_64px
    Me.ButtonNumberingAscending.Name = "ButtonNumberingAscending"
    Me.ButtonNumberingAscending.Size = New System.Drawing.Size(208, 38)
    Me.ButtonNumberingAscending.Text = "Numbering sequential"
    Me.ButtonNumberingAscending.ToolTipText = "Numbering sequential:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Starting from StartIndex, numbering each service " &
    "sequential ascending."
    '
    'ToolStripSeparator6
    '
    Me.ToolStripSeparator6.Margin = New System.Windows.Forms.Padding(0, 10, 0, 10)
    Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
    Me.ToolStripSeparator6.Size = New System.Drawing.Size(205, 6)
    '
    'ButtonMoveRadioToEnd
    '
    Me.ButtonMoveRadioToEnd.AutoToolTip = True
    Me.ButtonMoveRadioToEnd.Image = My.Resources.Resources.transfer_64px
    Me.ButtonMoveRadioToEnd.Name = "ButtonMoveRadioToEnd"
    Me.ButtonMoveRadioToEnd.Size = New System.Drawing.Size(208, 38)
    Me.ButtonMoveRadioToEnd.Text = "Move radio to end"
    Me.ButtonMoveRadioToEnd.ToolTipText = "Move radio to end:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Append all radio services on end of list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "After appending start sequential numbering" &
    " from 1."
    '
    'DropDownButtonDownloadM3U
    '
    Me.DropDownButtonDownloadM3U.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonSaveSATIPM3U, Me.ButtonSaveTVIPM3U, Me.ToolStripSeparator3, Me.ButtonSaveSatipmulticast, Me.ToolStripSeparator10, Me.ButtonPhilipsXml})
    Me.DropDownButtonDownloadM3U.Image = My.Resources.Resources.download_64px
    Me.DropDownButtonDownloadM3U.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.DropDownButtonDownloadM3U.Margin = New System.Windows.Forms.Padding(12, 2, 0, 2)
    Me.DropDownButtonDownloadM3U.Name = "DropDownButtonDownloadM3U"
    Me.DropDownButtonDownloadM3U.Size = New System.Drawing.Size(106, 36)
    Me.DropDownButtonDownloadM3U.Text = "Download"
    Me.DropDownButtonDownloadM3U.ToolTipText = "Download"
    '
    'ButtonSaveSATIPM3U
    '
    Me.ButtonSaveSATIPM3U.AutoToolTip = True
    Me.ButtonSaveSATIPM3U.Image = My.Resources.Resources.playlist_64px
    Me.ButtonSaveSATIPM3U.Name = "ButtonSaveSATIPM3U"
    Me.ButtonSaveSATIPM3U.Size = New System.Drawing.Size(175, 38)
    Me.ButtonSaveSATIPM3U.Text = "satip.m3u"
    Me.ButtonSaveSATIPM3U.ToolTipText = "Download satip.m3u." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Extended M3U for Panasonic TVs including additio" &
    "nal details for faster searching." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Switched off or error services are not included."
    '
    'ButtonSaveTVIPM3U
    '
    Me.ButtonSaveTVIPM3U.AutoToolTip = True
    Me.ButtonSaveTVIPM3U.Image = My.Resources.Resources.playlist_64px
    Me.ButtonSaveTVIPM3U.Name = "ButtonSaveTVIPM3U"
    Me.ButtonSaveTVIPM3U.Size = New System.Drawing.Size(175, 38)
    Me.ButtonSaveTVIPM3U.Text = "tvip.m3u"
    Me.ButtonSaveTVIPM3U.ToolTipText = "Download tvip.m3u." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Standard M3U for common IPTV Set-Top-Boxes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Switched off or error services are" &
    " not included."
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(172, 6)
    '
    'ButtonSaveSatipmulticast
    '
    Me.ButtonSaveSatipmulticast.Image = My.Resources.Resources.txt_64px
    Me.ButtonSaveSatipmulticast.Name = "ButtonSaveSatipmulticast"
    Me.ButtonSaveSatipmulticast.Size = New System.Drawing.Size(175, 38)
    Me.ButtonSaveSatipmulticast.Text = "satip_multicast"
    Me.ButtonSaveSatipmulticast.ToolTipText = "Needed by Panasonic TV for configuration of server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Put this file on" &
    " USB and insert into TV." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Panasonic TV check included link for a satip.m3u."
    '
    'ToolStripSeparator10
    '
    Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
    Me.ToolStripSeparator10.Size = New System.Drawing.Size(172, 6)
    '
    'ButtonPhilipsXml
    '
    Me.ButtonPhilipsXml.Image = My.Resources.Resources.xml_64px
    Me.ButtonPhilipsXml.Name = "ButtonPhilipsXml"
    Me.ButtonPhilipsXml.Size = New System.Drawing.Size(175, 38)
    Me.ButtonPhilipsXml.Text = "ChannelList.xml"
    Me.ButtonPhilipsXml.ToolTipText = "XML file for Philips TV"
    '
    'ButtonUploadM3U
    '
    Me.ButtonUploadM3U.Image = My.Resources.Resources.upload_64px
    Me.ButtonUploadM3U.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ButtonUploadM3U.Name = "ButtonUploadM3U"
    Me.ButtonUploadM3U.Size = New System.Drawing.Size(81, 37)
    Me.ButtonUploadM3U.Text = "Upload"
    Me.ButtonUploadM3U.ToolTipText = "Upload M3U"
    '
    'ToolStripLabel1
    '
    Me.ToolStripLabel1.Enabled = False
    Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(18, 2, 0, 2)
    Me.ToolStripLabel1.Name = "ToolStripLabel1"
    Me.ToolStripLabel1.Size = New System.Drawing.Size(45, 36)
    Me.ToolStripLabel1.Text = "Search:"
    '
    'TextBoxSearchM3U
    '
    Me.TextBoxSearchM3U.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.TextBoxSearchM3U.MaxLength = 40
    Me.TextBoxSearchM3U.Name = "TextBoxSearchM3U"
    Me.TextBoxSearchM3U.Size = New System.Drawing.Size(120, 40)
    '
    'ButtonFilterM3U
    '
    Me.ButtonFilterM3U.CheckOnClick = True
    Me.ButtonFilterM3U.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.ButtonFilterM3U.Image = My.Resources.Resources.filter_64px
    Me.ButtonFilterM3U.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.ButtonFilterM3U.Name = "ButtonFilterM3U"
    Me.ButtonFilterM3U.Size = New System.Drawing.Size(36, 37)
    Me.ButtonFilterM3U.Text = "Filter"
    Me.ButtonFilterM3U.ToolTipText = "Filter service name"
    '
    'TestButton
    '
    Me.TestButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.TestButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.TestButton.Image = CType(resources.GetObject("TestButton.Image"), System.Drawing.Image)
    Me.TestButton.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.TestButton.Name = "TestButton"
    Me.TestButton.Size = New System.Drawing.Size(35, 37)
    Me.TestButton.Text = "TEST"
    Me.TestButton.Visible = False
    '
    'ComboBoxMpts
    '
    Me.ComboBoxMpts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.ComboBoxMpts.Items.AddRange(New Object() {"SPTS", "MPTS", "SPTS + MPTS"})
    Me.ComboBoxMpts.Name = "ComboBoxMpts"
    Me.ComboBoxMpts.Size = New System.Drawing.Size(121, 40)
    Me.ComboBoxMpts.ToolTipText = "Choose view (SPTS/MPTS)"
    Me.ComboBoxMpts.Visible = False
    '
    'TabPageHelp
    '
    Me.TabPageHelp.BackColor = System.Drawing.SystemColors.Control
    Me.TabPageHelp.Controls.Add(Me.TablessTabControlHelp)
    Me.TabPageHelp.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHelp.Name = "TabPageHelp"
    Me.TabPageHelp.Size = New System.Drawing.Size(1155, 502)
    Me.TabPageHelp.TabIndex = 2
    Me.TabPageHelp.Text = "Help"
    '
    'TablessTabControlHelp
    '
    Me.TablessTabControlHelp.Controls.Add(Me.TabPageHelpAbout)
    Me.TablessTabControlHelp.Controls.Add(Me.TabPageHelpInfo)
    Me.TablessTabControlHelp.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TablessTabControlHelp.Location = New System.Drawing.Point(0, 0)
    Me.TablessTabControlHelp.Name = "TablessTabControlHelp"
    Me.TablessTabControlHelp.SelectedIndex = 0
    Me.TablessTabControlHelp.Size = New System.Drawing.Size(1155, 502)
    Me.TablessTabControlHelp.TabIndex = 0
    Me.TablessTabControlHelp.TabStop = False
    '
    'TabPageHelpAbout
    '
    Me.TabPageHelpAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.TabPageHelpAbout.Controls.Add(Me.RichTextBoxAboutApp)
    Me.TabPageHelpAbout.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHelpAbout.Name = "TabPageHelpAbout"
    Me.TabPageHelpAbout.Padding = New System.Windows.Forms.Padding(12, 30, 3, 3)
    Me.TabPageHelpAbout.Size = New System.Drawing.Size(1147, 474)
    Me.TabPageHelpAbout.TabIndex = 0
    Me.TabPageHelpAbout.Text = "About"
    '
    'RichTextBoxAboutApp
    '
    Me.RichTextBoxAboutApp.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.RichTextBoxAboutApp.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.RichTextBoxAboutApp.Dock = System.Windows.Forms.DockStyle.Fill
    Me.RichTextBoxAboutApp.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.RichTextBoxAboutApp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.RichTextBoxAboutApp.Location = New System.Drawing.Point(12, 30)
    Me.RichTextBoxAboutApp.Name = "RichTextBoxAboutApp"
    Me.RichTextBoxAboutApp.ReadOnly = True
    Me.RichTextBoxAboutApp.Size = New System.Drawing.Size(1132, 441)
    Me.RichTextBoxAboutApp.TabIndex = 2
    Me.RichTextBoxAboutApp.TabStop = False
    Me.RichTextBoxAboutApp.Text = ""
    '
    'TabPageHelpInfo
    '
    Me.TabPageHelpInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.TabPageHelpInfo.Controls.Add(Me.RichTextBoxAppInfo)
    Me.TabPageHelpInfo.Location = New System.Drawing.Point(4, 24)
    Me.TabPageHelpInfo.Name = "TabPageHelpInfo"
    Me.TabPageHelpInfo.Padding = New System.Windows.Forms.Padding(12, 30, 3, 3)
    Me.TabPageHelpInfo.Size = New System.Drawing.Size(1153, 476)
    Me.TabPageHelpInfo.TabIndex = 1
    Me.TabPageHelpInfo.Text = "Info"
    '
    'RichTextBoxAppInfo
    '
    Me.RichTextBoxAppInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
    Me.RichTextBoxAppInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.RichTextBoxAppInfo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.RichTextBoxAppInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.RichTextBoxAppInfo.Location = New System.Drawing.Point(12, 30)
    Me.RichTextBoxAppInfo.Name = "RichTextBoxAppInfo"
    Me.RichTextBoxAppInfo.ReadOnly = True
    Me.RichTextBoxAppInfo.Size = New System.Drawing.Size(1138, 443)
    Me.RichTextBoxAppInfo.TabIndex = 0
    Me.RichTextBoxAppInfo.TabStop = False
    Me.RichTextBoxAppInfo.Text = ""
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.ColumnCount = 1
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.TablessTabControlMain, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 0, 1)
    Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(175, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 2
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(1169, 556)
    Me.TableLayoutPanel1.TabIndex = 10
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(1344, 556)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Controls.Add(Me.PanelNavigation)
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
    Me.MinimumSize = New System.Drawing.Size(600, 400)
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "TALVIRIO Headend Reader"
    Me.PanelNavigation.ResumeLayout(False)
    Me.ContextMenuStripHeadendOverview.ResumeLayout(False)
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.TablessTabControlMain.ResumeLayout(False)
    Me.TabPageHeadend.ResumeLayout(False)
    Me.TabPageHeadend.PerformLayout()
    Me.TablessTabControlHeadend.ResumeLayout(False)
    Me.TabPageHeadendOverview.ResumeLayout(False)
    Me.TableLayoutPanelHeadendOverview.ResumeLayout(False)
    Me.TabPageHeadendInput.ResumeLayout(False)
    CType(Me.DataGridViewDVBInputs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPageHeadendIPStreams.ResumeLayout(False)
    CType(Me.DataGridViewIPStreams, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPageHeadendOutput.ResumeLayout(False)
    CType(Me.DataGridViewQAMOutputs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPageFMOutput.ResumeLayout(False)
    CType(Me.DataGridViewFMOutput, System.ComponentModel.ISupportInitialize).EndInit()
    Me.TabPageOutputPAL.ResumeLayout(False)
    CType(Me.DataGridViewOutputPAL, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ToolStripHeadend.ResumeLayout(False)
    Me.ToolStripHeadend.PerformLayout()
    Me.TabPageM3U.ResumeLayout(False)
    Me.TabPageM3U.PerformLayout()
    Me.TablessTabControlM3U.ResumeLayout(False)
    Me.TabPageM3UEdit.ResumeLayout(False)
    CType(Me.DataGridViewSPTS, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ToolStripM3U.ResumeLayout(False)
    Me.ToolStripM3U.PerformLayout()
    Me.TabPageHelp.ResumeLayout(False)
    Me.TablessTabControlHelp.ResumeLayout(False)
    Me.TabPageHelpAbout.ResumeLayout(False)
    Me.TabPageHelpInfo.ResumeLayout(False)
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

End Class

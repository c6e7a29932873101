' Sets up the main window and handles its headend controls: on load it scales fixed sizes by an
' integer DPI factor, sizes the window from the screen width, creates the controller held in AH
' and binds the grids to binding sources. Reading an address or importing a device goes through
' AH, and its DeviceAdded event refills the binding sources, the status label and the overview
' tree. Each grid's DataBindingComplete handler resizes the grid, colours rows from status cells
' and enables the matching buttons. The navigation tree chooses the visible pages of the tabless
' tab controls, and the context menu actions work on whichever tree view owns the menu.
Imports System.Data
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.SuspendLayout()
        Dim graphics As Graphics = Me.CreateGraphics
        ' CInt rounds to the nearest integer, halves to even, so the factor is whole: 96 dpi gives
        ' 1, 120 dpi (1.25) gives 1, 144 dpi (1.5) gives 2 and 192 dpi gives 2. Every scaled size
        ' below multiplies by this value, so a 125% display gets the unscaled layout.
        DPIFactor = CInt(graphics.DpiX / 96)
        graphics.Dispose()

        ' Shared by the context menu and both tool strips so their images scale alike, e.g. 64 x
        ' 64 px at factor 2.
        Dim iconSize = New Size(32 * DPIFactor, 32 * DPIFactor)

        ' Picks the window size from the primary screen width. The ranges do not overlap and the
        ' last one covers everything wider, so a 1920 px screen gets a 1400 x 800 window with a
        ' 1000 x 600 minimum. These sizes are not multiplied by the DPI factor.
        Select Case My.Computer.Screen.Bounds.Width
            Case 0 To 1023
                ' The statements below this case still run after Application.Exit returns.
                MsgBox($"Display resolution to low.{vbCrLf}Application cannot run properly.{vbCrLf}At least 1024 x 600 required.", MsgBoxStyle.Critical)
                System.Windows.Forms.Application.Exit()
            Case 1024 To 1600
                Me.Size = New Size(1000, 600)
                Me.MinimumSize = New Size(800, 400)
            Case 1601 To 1920
                Me.Size = New Size(1400, 800)
                Me.MinimumSize = New Size(1000, 600)
            Case 1921 To 2400
                Me.Size = New Size(1800, 1000)
                Me.MinimumSize = New Size(1600, 900)
            Case 2401 To 3000
                Me.Size = New Size(2200, 1200)
                Me.MinimumSize = New Size(2000, 1000)
            Case Is > 3000
                Me.Size = New Size(2800, 1200)
                Me.MinimumSize = New Size(2400, 1100)
        End Select

        ' Scale static elements here
        '-----------------------------------------------------------------------------

        ' TableLayoutPanelHeadendOverview
        TableLayoutPanelHeadendOverview.ColumnStyles(0).Width = 360 * DPIFactor

        ' TreeViewNavigation
        With TreeViewNavigation
            ' The navigation tree stays fully expanded: it shows no plus/minus glyphs, and
            ' BeforeCollapse cancels every collapse.
            .ExpandAll()
            .ShowPlusMinus = False
            .ItemHeight = 34 * DPIFactor
            .Indent = 20 * DPIFactor
        End With

        ' TreeViewHeadendOverview
        With TreeViewHeadendOverview
            .ItemHeight = 22 * DPIFactor
            .Indent = 20 * DPIFactor
        End With

        ContextMenuStripHeadendOverview.ImageScalingSize = iconSize

        ' ToolStripHeadend
        With ToolStripHeadend
            .ImageScalingSize = iconSize
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = New CustomProfessionalRenderer()
            .Padding = New Padding(4 * DPIFactor)
            ' Re-applies the preferred size after the image size and padding change, so the
            ' strip's height fits its scaled buttons. PanelNavigation later reads this height.
            .Size = New Size(.PreferredSize.Width, .PreferredSize.Height)
            .Refresh()
        End With

        ' ToolStripM3U
        With ToolStripM3U
            .ImageScalingSize = iconSize
            .RenderMode = ToolStripRenderMode.ManagerRenderMode
            .Renderer = New CustomProfessionalRenderer()
            .Padding = New Padding(4 * DPIFactor)
            .Size = New Size(.PreferredSize.Width, .PreferredSize.Height)
            .Refresh()
        End With

        TextBoxIP.Size = New Size(140 * DPIFactor, TextBoxIP.Size.Height)
        TextBoxSearchM3U.Size = New Size(120 * DPIFactor, TextBoxSearchM3U.Size.Height)
        ' Mono's tool strips size a text box to its text and ignore the widths above (the empty
        ' search box is 1 px wide); a minimum width on the hosted boxes keeps them there.
        TextBoxIP.TextBox.MinimumSize = New Size(140 * DPIFactor, 0)
        TextBoxSearchM3U.TextBox.MinimumSize = New Size(120 * DPIFactor, 0)

        With ComboBoxDataport
            .Size = New Size(110 * DPIFactor, ComboBoxDataport.Height)
            .SelectedIndex = 0
        End With

        ' DataGridViews
        DataGridViewIPStreams.DefaultCellStyle.Padding = New Padding(3 * DPIFactor)
        DataGridViewSPTS.DefaultCellStyle.Padding = New Padding(3 * DPIFactor)
        DataGridViewDVBInputs.DefaultCellStyle.Padding = New Padding(3 * DPIFactor)
        DataGridViewQAMOutputs.DefaultCellStyle.Padding = New Padding(3 * DPIFactor)
        DataGridViewQAMOutputs.RowHeadersDefaultCellStyle.Padding = New Padding(3 * DPIFactor)
        DataGridViewFMOutput.DefaultCellStyle.Padding = New Padding(3 * DPIFactor)
        DataGridViewOutputPAL.DefaultCellStyle.Padding = New Padding(3 * DPIFactor)

        ' Help pages get wider padding than the headend and M3U pages, 12 versus 9 units.
        For Each tabPage1 As TabPage In TablessTabControlHelp.TabPages
            tabPage1.Padding = New Padding(12 * DPIFactor)
        Next
        For Each tabPage1 As TabPage In TablessTabControlHeadend.TabPages
            tabPage1.Padding = New Padding(9 * DPIFactor)
        Next
        For Each tabPage1 As TabPage In TablessTabControlM3U.TabPages
            tabPage1.Padding = New Padding(9 * DPIFactor)
        Next

        With PanelNavigation
            ' The top padding equals the headend tool strip's height, which pushes the navigation
            ' tree down by that amount. This must come after the strip is resized above.
            .Padding = New Padding(12 * DPIFactor, ToolStripHeadend.Size.Height, 0, 0)
            .Size = New Size(170 * DPIFactor, .Height)
        End With

        ' Under Mono a RichTextBox without a window handle drops the formatting of SelectedRtf, and
        ' the About page is still hidden here, so its handle is created first.
        Dim aboutHandle As IntPtr = RichTextBoxAboutApp.Handle
        RichTextBoxAboutApp.SelectedRtf = My.Resources.aboutapp
        RichTextBoxAppInfo.Text = TextInfoApp()

        ' Places the window 100 units from the top left of the desktop, scaled, e.g. at 200, 200
        ' when the factor is 2.
        Call SetDesktopLocation(100 * DPIFactor, 100 * DPIFactor) 'location (top left)

        Me.ResumeLayout()

        ' Load default controller object
        '-------------------------------------------
        AH = New TalvirioHeadend()

        ' Bind data sources
        '-------------------------------------------
        BindingSourcesInitializeNew()
        ' Order matters here: the binding sources are created and reset, then the SPTS source is
        ' pointed at AH.OutputSPTS, and only then are the grids attached to the sources.
        BindingSourcesAssignToNothing()

        ' Some data sources are using references of upper data sources
        BindingSourceOutputSPTS.DataSource = AH.OutputSPTS
        ' Gives the SPTS grid a trailing new-row placeholder. That is why its DataBindingComplete
        ' handler needs more than one row and reads cells through ?. first.
        DataGridViewSPTS.AllowUserToAddRows = True

        DataGridViewsAssignToBindingSources()

        ' Load last known static IP address
        Dim lastIP As String = GetStaticIPFromFile()
        ' When no address was stored, the box keeps its design-time text.
        If lastIP IsNot Nothing Then
            TextBoxIP.Text = lastIP
            TextBoxIP.AutoCompleteCustomSource.Add(lastIP)
        End If
        ' Selecting the first root raises AfterSelect, which moves the selection on to that root's
        ' first child and shows the matching pages.
        TreeViewNavigation.SelectedNode = TreeViewNavigation.Nodes(0)
        ToolStripHeadend.Select() ' set focus (otherwise it is on textbox with url)

        ComboBoxMpts.SelectedItem = "SPTS"

    End Sub

    ''' <summary>
    ''' Called both for Enter in the address box and for the read button. It resets the status
    ''' label, pulls an IPv4 address out of the typed text with ExtractIP4, reads the device through
    ''' AH and stores the address when a controller was loaded. An empty box does nothing, and text
    ''' without a valid address shows a warning and stops before any read.
    ''' </summary>
    Private Sub StartReadIP()

        StatusLabel.Text = "-"
        StatusLabel.ForeColor = Color.FromArgb(64, 64, 64)

        If Not String.IsNullOrEmpty(TextBoxIP.Text) Then

            Dim IP As String = ExtractIP4(TextBoxIP.Text)

            If String.IsNullOrEmpty(IP) Then
                MsgBox("Cancelled. No valid IP.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Offers the extracted address, not the raw text, for autocompletion, whether or not
            ' the read then succeeds.
            TextBoxIP.AutoCompleteCustomSource.Add(IP)

            ' The button stays disabled for the length of the read and is re-enabled on both the
            ' success and the failure path, because the exception is caught here instead of
            ' escaping.
            ButtonReadDevice.Enabled = False

            ' Try reading IP address
            Try
                AH.ReadDevice(IP)
            Catch ex As Exception
                ' Only the address is shown; the exception details are dropped.
                MsgBox("Failed reading IP " & IP, MsgBoxStyle.Critical)
            End Try

            ButtonReadDevice.Enabled = True

            ' The address is saved only when this read loaded a controller: ReadDevice clears
            ' ControllerLoaded first, so a read that fails or is cancelled leaves the stored
            ' address untouched.
            If AH.ControllerLoaded Then
                SaveLastSuccessedControllerIP(IP)
            End If

        End If

    End Sub

    Private Sub TextBoxIP_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxIP.KeyDown
        If e.KeyCode = Keys.Enter Then
            StartReadIP()
        End If
    End Sub

    Private Sub ButtonReadDevice_Click(sender As Object, e As EventArgs) Handles ButtonReadDevice.Click
        StartReadIP()
    End Sub

    Private Sub ButtonImportDevice_Click(sender As Object, e As EventArgs) Handles ButtonImportDevice.Click

        ' Resets the status to the neutral grey dash, as StartReadIP does, before AH.LoadDevice
        ' runs.
        StatusLabel.Text = "-"
        StatusLabel.ForeColor = Color.FromArgb(64, 64, 64)

        AH.LoadDevice()

    End Sub

    ''' <summary>
    ''' This handler is bound to AH through a Handles clause, so each new TalvirioHeadend assigned to
    ''' AH (at load and on Clear all) is wired to it automatically.
    ''' </summary>
    Private Sub AH_DeviceAdded() Handles AH.DeviceAdded

        ' Copy data from local TalvirioHeadendController class object (TalvirioHeadendController) to binding source
        BindingsourcesAssignToTalvirioHeadend()

        ' Export stays disabled while the controller holds no modules.
        DropDownButtonExportData.Enabled = AH.Modules.Count > 0

        ' Green marks an added device. Reads and imports set the label back to a grey dash.
        StatusLabel.Text = "- " & AH.Status
        StatusLabel.ForeColor = Color.Green

        ' Display headend overview
        Try
            ' A failing overview build is reported but does not stop the styling step below, which
            ' then works on whatever nodes exist.
            AH.DisplayOverview(TreeViewHeadendOverview)
        Catch ex As Exception
            MsgBox("Error occured while creating an overview", MsgBoxStyle.Exclamation)
        End Try

        ' Finally add small space (character) in second level to force updating
        If TreeViewHeadendOverview.Nodes.Count > 0 Then
            ' Only the children of the first root are restyled; children of other roots keep the
            ' tree's font.
            If TreeViewHeadendOverview.Nodes(0)?.Nodes IsNot Nothing Then
                For Each secondLevelNode As TreeNode In TreeViewHeadendOverview.Nodes(0).Nodes()
                    secondLevelNode.NodeFont = New System.Drawing.Font("Segoe UI Semibold", 9)
                    secondLevelNode.Text += String.Empty
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies every DataGridView on the visible headend tab. Row headers are hidden during the copy
    ''' so GetClipboardContent leaves them out, then they are shown again. Each grid gives its own
    ''' message, and with several grids each one overwrites the clipboard, so the last grid's rows
    ''' remain. A grid with one row or fewer reports that nothing was copied. Matching uses the
    ''' exact type name, so a control of a derived grid type is skipped.
    ''' </summary>
    Private Sub ButtonCopyToClipboard_Click(sender As Object, e As EventArgs)

        Dim currentTab As TabPage = TablessTabControlHeadend.SelectedTab
        For Each cntrl As Control In currentTab.Controls
            If cntrl.GetType().Name = "DataGridView" Then
                Dim dgv As DataGridView = DirectCast(cntrl, DataGridView)
                If dgv.Rows.Count > 1 Then
                    dgv.SuspendLayout()
                    dgv.RowHeadersVisible = False
                    dgv.SelectAll()
                    ' This will serialize the rows to the Clipboard
                    System.Windows.Forms.Clipboard.SetDataObject(dgv.GetClipboardContent())
                    dgv.ClearSelection()
                    dgv.RowHeadersVisible = True
                    dgv.ResumeLayout()
                    MsgBox("Copied to clipboard." & vbCrLf & "Open Excel to paste the data.", MsgBoxStyle.Information)
                Else
                    MsgBox("No data copied.", MsgBoxStyle.Information)
                End If
            End If
        Next

    End Sub


    Private Sub TextBoxIP_TextChanged(sender As Object, e As EventArgs) Handles TextBoxIP.TextChanged

        ' Only colours the text, red when g_patternIP does not match. Input is not blocked, and
        ' StartReadIP does its own address extraction.
        If Regex.IsMatch(TextBoxIP.Text, g_patternIP) Then
            TextBoxIP.ForeColor = Color.Black
        Else
            TextBoxIP.ForeColor = Color.Red
        End If

    End Sub


    Private Sub ButtonClearAll_Click(sender As Object, e As EventArgs) Handles ButtonClearAll.Click

        ' When Modules is Nothing, ?. makes the comparison Nothing, which If treats as false, so
        ' no prompt appears. The default button is Cancel, so pressing Enter keeps the data.
        If AH.Modules?.Count > 0 Then
            If MessageBox.Show("Headend has some devices. Clear all?", "Clear all data", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.OK Then

                Exit Sub

            End If
        End If

        ' Assigning a new controller rewires DeviceAdded through the Handles clause.
        AH = New TalvirioHeadend()
        DropDownButtonExportData.Enabled = False
        TreeViewHeadendOverview.Nodes.Clear()

        ' The grids are not attached again here. They keep the binding sources they got at load;
        ' only the sources are reset and the SPTS source is pointed at the new AH.OutputSPTS, as
        ' in Form1_Load.
        BindingSourcesAssignToNothing()


        ' Some data sources are using references of upper data sources
        BindingSourceOutputSPTS.DataSource = AH.OutputSPTS
        DataGridViewSPTS.AllowUserToAddRows = True


    End Sub

    ''' <summary>
    ''' Maps the selected navigation node to pages. The parent's index, or a root's own index, picks
    ''' the main tab, and the child's index picks the page in each of the help, headend and M3U tab
    ''' controls. For example, the third child of the second root shows main tab 1 and page 2 in all
    ''' three, while clicking the second root shows main tab 1 and page 0.
    ''' </summary>
    Private Sub TreeViewNavigation_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewNavigation.AfterSelect

        Dim currentLevel As Integer = e.Node.Level
        Dim currentIndex As Integer = e.Node.Index
        Dim currentIndexParent As Integer = If(e.Node.Parent Is Nothing, currentIndex, e.Node.Parent.Index)

        If currentLevel = 0 Then
            currentIndex = 0
            ' Moving the selection to the first child raises AfterSelect again for that child
            ' before this call continues. Both passes end with the same pages selected.
            TreeViewNavigation.SelectedNode = e.Node.Nodes(0)
        End If

        ' Bolds each root that has a selected child and sets the others to regular. The Exit For
        ' stops right after the selected child, so a later sibling cannot reset the bold. Roots
        ' without children keep their font.
        For Each rootNode As TreeNode In TreeViewNavigation.Nodes
            For Each childNode As TreeNode In rootNode.Nodes
                If childNode.IsSelected Then
                    rootNode.NodeFont = New System.Drawing.Font(TreeViewNavigation.Font, FontStyle.Bold)
                    ' forces update without flickering
                    rootNode.Text += String.Empty
                    Exit For
                Else
                    rootNode.NodeFont = New System.Drawing.Font(TreeViewNavigation.Font, FontStyle.Regular)
                    ' forces update without flickering
                    rootNode.Text += String.Empty
                End If
            Next childNode
        Next rootNode

        Try
            ' All three inner tab controls receive the same index, so their page order must follow
            ' the child order under each root. Any exception from these assignments is shown as a
            ' message.
            TablessTabControlMain.SelectedIndex = currentIndexParent
            TablessTabControlHelp.SelectedIndex = currentIndex
            TablessTabControlHeadend.SelectedIndex = currentIndex
            TablessTabControlM3U.SelectedIndex = currentIndex
            ' Gives focus back to the tree so its KeyDown handler keeps receiving arrow keys after
            ' a page switch.
            TreeViewNavigation.Select()
        Catch ex As Exception
            MsgBox("Failed selecting the navigation bar", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub TreeViewNavigation_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeViewNavigation.KeyDown
        HandleUpDownKeysInTreeViewWithTwoLevels(TreeViewNavigation, e)
    End Sub

    Private Sub TreeViewNavigation_BeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles TreeViewNavigation.BeforeCollapse
        ' Cancelling every collapse keeps the two-level navigation tree open, so each child page
        ' stays reachable.
        e.Cancel = True
    End Sub

    Private Sub TablessTabControlMain_KeyDown(sender As Object, e As KeyEventArgs) Handles TablessTabControlMain.KeyDown
        DisableKeyNavigationOnTabControl(e)
    End Sub

    Private Sub TablessTabControlM3U_KeyDown(sender As Object, e As KeyEventArgs) Handles TablessTabControlM3U.KeyDown
        DisableKeyNavigationOnTabControl(e)
    End Sub

    Private Sub TablessTabControlHeadend_KeyDown(sender As Object, e As KeyEventArgs) Handles TablessTabControlHeadend.KeyDown
        DisableKeyNavigationOnTabControl(e)
    End Sub

    Private Sub DisableKeyNavigationOnTabControl(e As KeyEventArgs)
        ' Arrow keys are left alone while the address box or the M3U search box has focus, so the
        ' caret can still move there.
        If Not (TextBoxIP.Focused Or TextBoxSearchM3U.Focused) Then
            Select Case e.KeyCode
                Case Keys.Left, Keys.Right
                    ' Disables keys left & right on tabcontrol (don't go to prev/next tab when user presses arrows while expanding tree on separate page)
                    e.Handled = True
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Running CollapseAll and then expanding the roots again shows exactly the second level, with
    ''' every node below it collapsed.
    ''' </summary>
    Private Sub CollapseAll_Click(sender As Object, e As EventArgs) Handles CollapseAll.Click
        Dim tView As TreeView = OwnerTreeViewFromContextMenu(sender)
        ' CollapseAll will also collapse root nodes and all its child nodes
        tView?.CollapseAll()
        ' Expand root nodes to see deeper (second level) nodes
        For Each node As TreeNode In tView?.Nodes()
            node.Expand()
        Next
    End Sub

    ''' <summary>
    ''' Collapses each second-level node together with all its descendants through Collapse(True).
    ''' The roots keep their state.
    ''' </summary>
    Private Sub CollapseDevices_Click(sender As Object, e As EventArgs) Handles CollapseDevices.Click
        Dim tView As TreeView = OwnerTreeViewFromContextMenu(sender)
        For Each root As TreeNode In tView?.Nodes()
            For Each node As TreeNode In root.Nodes()
                node?.Collapse(True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate stop the tree from repainting for each expanded node, so the whole
    ''' expansion appears in one redraw.
    ''' </summary>
    Private Sub ExpandAll_Click(sender As Object, e As EventArgs) Handles ExpandAll.Click
        Dim tView As TreeView = OwnerTreeViewFromContextMenu(sender)
        tView.BeginUpdate()
        tView?.ExpandAll()
        tView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Expands only the roots and their direct children. Expand does not touch deeper nodes, so
    ''' they keep whatever state they had.
    ''' </summary>
    Private Sub ExpandDevices_Click(sender As Object, e As EventArgs) Handles ExpandDevices.Click
        Dim tView As TreeView = OwnerTreeViewFromContextMenu(sender)
        tView.BeginUpdate()
        For Each root As TreeNode In tView?.Nodes()
            root.Expand()
            For Each node As TreeNode In root.Nodes()
                node.Expand()
            Next
        Next
        tView.EndUpdate()
    End Sub

    ''' <summary>
    ''' Copies only the selected node's own text, not its child nodes.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Copy.Click
        Dim tView As TreeView = OwnerTreeViewFromContextMenu(sender)
        If tView.SelectedNode IsNot Nothing Then
            Clipboard.SetText(tView.SelectedNode.Text)
        End If
    End Sub

    Private Sub CopyAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyAll.Click
        Dim tView As TreeView = OwnerTreeViewFromContextMenu(sender)
        If tView.Nodes.Count <> 0 Then
            ' An empty tree copies nothing and shows no message.
            Clipboard.SetText(tView.ToStringAll())
            MsgBox("Copied to clipboard." & vbCrLf & "Open Excel to paste the data.", MsgBoxStyle.Information)
        End If
    End Sub

    ' Highlight off and error rows
    Private Sub DataGridViewIPStreams_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridViewIPStreams.DataBindingComplete

        ' Column and row sizes are fitted to the new data before the row header width is set to 32
        ' units.
        With DataGridViewIPStreams
            .AutoResizeColumns()
            .AutoResizeRows()
            .FitRowsToPadding()
            .RowHeadersWidth = 32 * DPIFactor

            If .Columns.Count > 0 Then
                ' Cells 6 and 9 are read as the RTP and UDP status. A row with both off is greyed,
                ' and a row with either in error gets a pink background. The two cases cannot both
                ' apply to one row, since an off pair holds no error.
                For Each row As DataGridViewRow In .Rows
                    ' Extend colors (e.g if status errors show red background color) and allow to set it as last only if already not painted
                    Dim valueStatusRTP As String = row.Cells(6).Value.ToString()
                    Dim valueStatusUDP As String = row.Cells(9).Value.ToString()

                    If valueStatusRTP = "off" AndAlso valueStatusUDP = "off" Then
                        row.DefaultCellStyle.ForeColor = SystemColors.WindowFrame
                        row.DefaultCellStyle.BackColor = SystemColors.Control
                    End If

                    If valueStatusRTP = "error" Or valueStatusUDP = "error" Then
                        row.DefaultCellStyle.BackColor = Color.MistyRose
                    End If
                Next
            End If
            ' The M3U export menu item follows the clipboard button; both are enabled when the
            ' grid has any row.
            ButtonToClipboardIPStreams.Enabled = .Rows.Count > 0
            IPStreamsAsM3UToolStripMenuItem.Enabled = ButtonToClipboardIPStreams.Enabled
        End With

    End Sub

    ' For SPTS streams (output from nPVR)
    Private Sub DataGridViewSPTS_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridViewSPTS.DataBindingComplete

        With DataGridViewSPTS
            .AutoResizeColumns()
            .AutoResizeRows()
            .FitRowsToPadding()
            .RowHeadersWidth = 32 * DPIFactor

            ' The threshold is more than one row because of the new-row placeholder enabled at
            ' load and on Clear all, so a single row means no data. The ?. reads return Nothing
            ' for the placeholder's empty cells, and Nothing matches none of the texts.
            If .Rows.Count > 1 Then
                For Each row As DataGridViewRow In .Rows
                    ' Extend colors (e.g if status errors show red background color) and allow to set it as last only if already not painted
                    Dim valueStatusRTP As String = row.Cells(5).Value?.ToString()
                    Dim valueStatusUDP As String = row.Cells(8).Value?.ToString()
                    Dim channelName As String = row.Cells(1).Value?.ToString().Trim()

                    ' The error check runs before the off check, so a row that is off on both
                    ' paths but also unassigned ends up grey, not pink, because the later style
                    ' wins.
                    If valueStatusRTP = "error" Or valueStatusUDP = "error" Or channelName = "unassigned" Or channelName = "selected service not found" Then
                        row.DefaultCellStyle.BackColor = Color.MistyRose
                    End If

                    If valueStatusRTP = "off" AndAlso valueStatusUDP = "off" Then
                        row.DefaultCellStyle.ForeColor = SystemColors.WindowFrame
                        row.DefaultCellStyle.BackColor = SystemColors.Control
                    End If

                Next
            End If

        End With

    End Sub

    ' For IP DVB Input
    Private Sub DataGridViewDVBInputs_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridViewDVBInputs.DataBindingComplete
        With DataGridViewDVBInputs
            .AutoResizeColumns()
            .AutoResizeRows()
            .FitRowsToPadding()
            .RowHeadersWidth = 32 * DPIFactor

            ' A grid with a single row is left uncoloured, although the clipboard button below is
            ' still enabled.
            If .Rows.Count > 1 Then
                For Each row As DataGridViewRow In .Rows
                    ' Extend colors (e.g if status errors show red background color) and allow to set it as last only if already not painted
                    Dim valueStatus As String = row.Cells(1).Value.ToString()

                    ' Only exact status texts matter: error turns the row pink, any other non-off
                    ' text leaves it as it is, and off falls through to the grey style below.
                    If valueStatus <> "off" Then
                        If valueStatus = "error" Then
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                            Continue For
                        End If

                        Continue For

                    End If


                    row.DefaultCellStyle.ForeColor = SystemColors.WindowFrame
                    row.DefaultCellStyle.BackColor = SystemColors.Control
                Next row

            End If

            ButtonToClipboardDVBInput.Enabled = .Rows.Count > 0

        End With

    End Sub

    ' For IP QAM output
    Private Sub DataGridViewQAMOutputs_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridViewQAMOutputs.DataBindingComplete
        With DataGridViewQAMOutputs

            .AutoResizeColumns()
            .AutoResizeRows()
            .FitRowsToPadding()
            .RowHeadersWidth = 32 * DPIFactor

            If .Rows.Count > 1 Then

                ' Highlight rows if previous one has the same channel number
                For i As Integer = 1 To .Rows.Count - 1
                    Dim valuePrevious As String = .Rows(i - 1).Cells(3).Value.ToString().Trim()
                    Dim value As String = .Rows(i).Cells(3).Value.ToString().Trim()
                    If value = valuePrevious Then
                        .Rows(i).DefaultCellStyle.BackColor = Color.MistyRose
                    End If

                Next

                For Each row As DataGridViewRow In .Rows
                    ' Limit row height
                    If row.Height > 32 * DPIFactor Then
                        row.Height = 32 * DPIFactor
                    End If

                    Dim valueStatus As String = row.Cells(1).Value?.ToString()

                    ' The status decides the rest: off greys the row and replaces any duplicate
                    ' highlight, error keeps it pink, any text other than ok stops here, and only
                    ' ok rows go on to the empty-service check.
                    If valueStatus <> "off" Then

                        If valueStatus = "error" Then
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                            Continue For
                        End If

                        If valueStatus <> "ok" Then
                            Continue For
                        End If

                    Else
                        row.DefaultCellStyle.ForeColor = SystemColors.WindowFrame
                        row.DefaultCellStyle.BackColor = SystemColors.Control
                        Continue For

                    End If

                    ' Continue for status ok (only)

                    ' Detect unused QAM with empty services names (QAM service name and QAM service name 1)
                    Dim qamEmptyService1 As String = row.Cells(12).Value?.ToString()
                    Dim qamEmptyService2 As String = row.Cells(13).Value?.ToString()

                    ' In Visual Basic, comparing Nothing with an empty string gives True, so
                    ' missing cells also count as empty. An ok row with both service names empty
                    ' turns light yellow, which overwrites a duplicate highlight.
                    If qamEmptyService1 = "" AndAlso qamEmptyService2 = "" Then
                        row.DefaultCellStyle.BackColor = Color.LightYellow
                        Continue For

                    End If

                Next row


            End If

            ButtonToClipboardDVBOutput.Enabled = .Rows.Count > 0

        End With
        Dim csv As String = AH?.ServicesQAM
        ' Runs after each QAM binding. The CSV button is enabled only when AH's QAM services text
        ' exists and splits into more than one part on vbCrLf, so a missing or single-part text
        ' keeps the button disabled.
        ButtonDVBServicesAsCSV.Enabled = (csv IsNot Nothing AndAlso csv.Split(vbCrLf).Length > 1)

    End Sub

End Class

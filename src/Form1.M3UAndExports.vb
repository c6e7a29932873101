' Backs the form's service and output grids. The FM and PAL grids are sized and coloured after
' each binding. The SPTS service table is edited, checked, filtered, numbered, deleted from and
' filled from an M3U file, and it is saved in several export formats. All of these handlers share
' the six binding sources, the LastRow field and the data-port combo box, whose selection decides
' which A/B columns of the SPTS grid are shown. Binding sources made by
' BindingSourcesInitializeNew reach the grids only through DataGridViewsAssignToBindingSources.
' Around every change of the SPTS list, the grid's new-row line is turned off and back on.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits Form

#Region "Properties"



#End Region

    ''' <summary>
    ''' Runs after every binding of the FM grid. Rows whose second cell reads "off" are greyed and
    ''' rows reading "error" are tinted. An empty cell gives Nothing through ?., matches neither
    ''' case and leaves the row's style as it was.
    ''' </summary>
    Private Sub DataGridViewFMOutput_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridViewFMOutput.DataBindingComplete
        With DataGridViewFMOutput
            .AutoResizeColumns()
            .AutoResizeRows()
            .FitRowsToPadding()
            ' The header width scales with DPIFactor, so a factor of 1.5 gives 32 * 1.5 = 48.
            .RowHeadersWidth = 32 * DPIFactor

            ' A grid with exactly one row gets no Frequency format and no row colouring, though
            ' its copy button is still enabled below.
            If .Rows.Count > 1 Then
                .Columns("Frequency").DefaultCellStyle.Format = "F2"
                .Columns("Frequency").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                For Each row As DataGridViewRow In .Rows
                    Select Case row.Cells(1).Value?.ToString
                        Case "off"
                            row.DefaultCellStyle.ForeColor = SystemColors.WindowFrame
                            row.DefaultCellStyle.BackColor = SystemColors.Control
                        Case "error"
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                    End Select
                Next
            End If


            ' The copy button follows the row count alone, so it is enabled for a single row and
            ' disabled only when the grid is empty.
            ButtonToClipboardFMOutput.Enabled = .Rows.Count > 0

        End With
    End Sub

    ''' <summary>
    ''' Same sizing, colouring and button rule as the FM grid, without the Frequency column format.
    ''' </summary>
    Private Sub DataGridViewOutputPAL_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridViewOutputPAL.DataBindingComplete
        With DataGridViewOutputPAL
            .AutoResizeColumns()
            .AutoResizeRows()
            .FitRowsToPadding()
            .RowHeadersWidth = 32 * DPIFactor

            If .Rows.Count > 1 Then
                For Each row As DataGridViewRow In .Rows
                    Select Case row.Cells(1).Value?.ToString
                        Case "off"
                            row.DefaultCellStyle.ForeColor = SystemColors.WindowFrame
                            row.DefaultCellStyle.BackColor = SystemColors.Control
                        Case "error"
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                    End Select
                Next
            End If


            ButtonToClipboardPALOutput.Enabled = .Rows.Count > 0

        End With
    End Sub

    ''' <summary>
    ''' Focus moves off the combo box to ToolStripHeadend once its list closes.
    ''' </summary>
    Private Sub ComboBoxDataport_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBoxDataport.DropDownClosed
        ToolStripHeadend.Select()
    End Sub
    ''' <summary>
    ''' Index 1 shows only the A columns and index 2 only the B columns; any other index, -1
    ''' included, shows both sides. The early exit covers the time before any table is bound, when
    ''' the named column lookups would find no column.
    ''' </summary>
    Private Sub ComboBoxDataport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxDataport.SelectedIndexChanged
        If DataGridViewSPTS.Columns.Count = 0 Then Exit Sub

        With DataGridViewSPTS.Columns
            Select Case ComboBoxDataport.SelectedIndex
                Case 1
                    .Item("Port A").Visible = True
                    .Item("IP A").Visible = True
                    .Item("Status A").Visible = True
                    .Item("Port B").Visible = False
                    .Item("IP B").Visible = False
                    .Item("Status B").Visible = False
                Case 2
                    .Item("Port A").Visible = False
                    .Item("IP A").Visible = False
                    .Item("Status A").Visible = False
                    .Item("Port B").Visible = True
                    .Item("IP B").Visible = True
                    .Item("Status B").Visible = True
                Case Else
                    .Item("Port A").Visible = True
                    .Item("IP A").Visible = True
                    .Item("Status A").Visible = True
                    .Item("Port B").Visible = True
                    .Item("IP B").Visible = True
                    .Item("Status B").Visible = True
            End Select
        End With

    End Sub


    ''' <summary>
    ''' Numbering needs more than one row; a grid showing only its new-row line is left alone.
    ''' </summary>
    Private Sub NumberingAscendingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonNumberingAscending.Click
        If DataGridViewSPTS.Rows.Count <= 1 Then
            Exit Sub
        End If
        Dim SaveSelection As Integer = ComboBoxDataport.SelectedIndex
        Dim startIndex As Integer = 1
        ' When the text is not a number, TryParse leaves startIndex at 0, so "abc" is rejected by
        ' the range check below, as is "10000".
        Int32.TryParse(TextBoxStartingSortIndex.Text, startIndex)

        If startIndex < 1 Or startIndex > 9999 Then
            MsgBox("Value Not allowed!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The combo box is switched to 0 and back after sorting so that SelectedIndexChanged runs
        ' for the saved choice and its column visibility applies again. When the saved index is
        ' already 0, neither assignment raises the event, and index 0 already means both sides are
        ' shown.
        HelperFunctions.SortServicesSequential(DataGridViewSPTS, BindingSourceOutputSPTS, startIndex)
        ComboBoxDataport.SelectedIndex = 0
        ComboBoxDataport.SelectedIndex = SaveSelection
        MsgBox("Done. Please sort the services to number.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Works only when at least one row has ServiceType "2", which the tooltip lists as radio.
    ''' Column visibility is restored afterwards by the same combo box round trip as in the
    ''' numbering handler.
    ''' </summary>
    Private Sub MoveRadioToEndToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonMoveRadioToEnd.Click
        Dim DVs As IEnumerable(Of DataGridViewRow) = DataGridViewSPTS.Rows.Cast(Of DataGridViewRow)()
        If DVs.Any(Function(row) row.Cells("ServiceType").Value?.ToString = "2") Then
            Dim SaveSelection As Integer = ComboBoxDataport.SelectedIndex
            'run 3 times for safety
            HelperFunctions.SortRadioToEnd(DataGridViewSPTS, BindingSourceOutputSPTS)
            DataGridViewSPTS.Select()
            HelperFunctions.SortRadioToEnd(DataGridViewSPTS, BindingSourceOutputSPTS)
            DataGridViewSPTS.Select()
            HelperFunctions.SortRadioToEnd(DataGridViewSPTS, BindingSourceOutputSPTS)
            ComboBoxDataport.SelectedIndex = 0
            ComboBoxDataport.SelectedIndex = SaveSelection
        End If

    End Sub

    Private Sub ButtonFilterM3U_Click(sender As Object, e As EventArgs) Handles ButtonFilterM3U.Click
        ' While checked, the filter result decides whether the button stays checked. Unchecking it
        ' drops the filter. The new-row line is away meanwhile, as in TextBoxSearchM3U_TextChanged.
        DataGridViewSPTS.AllowUserToAddRows = False
        If ButtonFilterM3U.Checked Then
            ButtonFilterM3U.Checked = HelperFunctions.FilterNameInSPTS(BindingSourceOutputSPTS, TextBoxSearchM3U.Text)
        Else
            BindingSourceOutputSPTS.RemoveFilter()
        End If
        DataGridViewSPTS.AllowUserToAddRows = True
    End Sub

    Private Sub TextBoxSearchM3U_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearchM3U.TextChanged
        ' The filter is reapplied on every edit, and the check mark follows its result. Under Mono
        ' the SPTS grid overflows its stack when a filter leaves it with only its new-row line and
        ' the rows come back, so that line is away meanwhile.
        DataGridViewSPTS.AllowUserToAddRows = False
        ButtonFilterM3U.Checked = HelperFunctions.FilterNameInSPTS(BindingSourceOutputSPTS, TextBoxSearchM3U.Text)
        DataGridViewSPTS.AllowUserToAddRows = True
    End Sub
    Private Sub TextBoxSearchM3U_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxSearchM3U.KeyDown
        If e.KeyCode = Keys.Space Then
            ' A space is blocked once the text already holds more than three spaces. With three
            ' spaces a fourth may be typed; with four, the fifth is suppressed.
            e.SuppressKeyPress = TextBoxSearchM3U.Text.Count(Function(c) c = " ") > 3
        End If
    End Sub

    ''' <summary>
    ''' Both M3U buttons pass the same SPTS grid; only the format keyword differs.
    ''' </summary>
    Private Sub ButtonSaveSATIPM3U_Click(sender As Object, e As EventArgs) Handles ButtonSaveSATIPM3U.Click
        HelperFunctions.CreateAndSaveM3U(DataGridViewSPTS, "satip")
    End Sub

    Private Sub ButtonSaveTVIPM3U_Click(sender As Object, e As EventArgs) Handles ButtonSaveTVIPM3U.Click
        HelperFunctions.CreateAndSaveM3U(DataGridViewSPTS, "tvip")
    End Sub

    Private Sub DataGridViewSPTS_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewSPTS.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Every Delete of selected rows is asked and done here, a single row as well: under Mono
            ' the grid removes a selected row without raising UserDeletingRow.
            If DataGridViewSPTS.SelectedRows.Count > 0 Then
                ' LastRow is a form-level field that UserDeletingRow also sets. Here it takes the
                ' last entry of SelectedRows, and its name cell titles the prompt when exactly one
                ' row is selected.
                LastRow = DataGridViewSPTS.SelectedRows(DataGridViewSPTS.SelectedRows.Count - 1)
                Dim message As String = "Deleting multiple services!"
                If DataGridViewSPTS.SelectedRows.Count = 1 Then message = "Delete " & LastRow.Cells(1).Value?.ToString
                If MessageBox.Show("Are you sure?", message, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) =
                        DialogResult.OK Then
                    ' Each selected row is removed by its grid index from the binding source, so
                    ' the bound list loses the item and the grid then drops the row.
                    For Each row As DataGridViewRow In DataGridViewSPTS.SelectedRows
                        Try
                            ' Through the binding source: under Mono, Rows.Remove on a bound grid
                            ' drops the grid's row and leaves the data.
                            BindingSourceOutputSPTS.RemoveAt(row.Index)
                        Catch ex As Exception
                            'skip the LastRow
                        End Try
                    Next

                End If
                ' Handled, and with no row left selected (Mono's grid does not look at Handled), the
                ' grid deletes nothing itself: Cancel keeps the rows and OK asks no second time.
                e.Handled = True
                DataGridViewSPTS.ClearSelection()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Confirms a delete that the grid starts by itself; Cancel keeps the row in both grid and
    ''' list. The prompt title uses the row's second cell, the Name column in the tooltip layout.
    ''' </summary>
    Private Sub DataGridViewSPTS_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles DataGridViewSPTS.UserDeletingRow
        LastRow = e.Row

        Dim message As String = "Delete " & e.Row.Cells(1).Value.ToString
        If MessageBox.Show("Are you sure?", message, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <>
            DialogResult.OK Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Sets the help text of each cell as it is formatted, chosen by the cell's column.
    ''' DataGridViewSPTS_DataError later shows that same text as the allowed values.
    ''' </summary>
    Private Sub DataGridViewSPTS_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles _
                                                                                                              DataGridViewSPTS.CellFormatting
        Dim sbName As New StringBuilder
        sbName.AppendLine("Service name.")
        sbName.AppendLine("Up to 20 characters (A-Z, a-z, 0-9, 'space', '.'")

        Dim sbST As New StringBuilder
        sbST.AppendLine("ServiceType:")
        sbST.AppendLine("0 = unknown")
        sbST.AppendLine("1 = SD")
        sbST.AppendLine("2 = radio")
        sbST.AppendLine("25 = MPEG4/HD")
        sbST.AppendLine("31 = UHD")

        Dim ToolTipContent As String = ""
        ' Columns not listed in the Select Case get an empty tooltip, since ToolTipContent starts
        ' as "".
        Dim cell As DataGridViewCell = DataGridViewSPTS.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim value As String = cell.Value?.ToString

        Try
            With DataGridViewSPTS
                Select Case e.ColumnIndex
                    Case .Columns("Nr").Index
                        ToolTipContent = "1...999"
                    Case .Columns("Name").Index
                        ToolTipContent = sbName.ToString
                    Case .Columns("Protocol").Index
                        ToolTipContent = "UDP or RTP"
                    Case .Columns("IP A").Index, .Columns("IP B").Index
                        ToolTipContent = "239.x.x.x"
                    Case .Columns("Port A").Index, .Columns("Port B").Index
                        ToolTipContent = "1024...65535"
                    Case .Columns("Status A").Index, .Columns("Status B").Index
                        ToolTipContent = "off, ok"
                    Case .Columns("TSID").Index, .Columns("ONID").Index, .Columns("SID").Index
                        ToolTipContent = "0...65535"
                    Case .Columns("ServiceType").Index
                        ToolTipContent = sbST.ToString
                End Select
                ' The tooltip is written back to the cell on every formatting pass, so it follows
                ' any change to the column layout.
                .Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = ToolTipContent
            End With
        Catch ex As Exception
            'the latest row, thus empty 
        End Try
    End Sub

    Private Sub SatipmulticastToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        ButtonSaveSatipmulticast.Click
        ' The multicast file is built from whatever is in TextBoxIP; the text is not checked here.
        HelperFunctions.SaveSatipMulticastFile(TextBoxIP.Text)
    End Sub

    ''' <summary>
    ''' Makes new binding source objects over the AH lists. The grids keep references to the old
    ''' source objects until DataGridViewsAssignToBindingSources hands them the new ones.
    ''' </summary>
    Private Sub BindingSourcesInitializeNew()
        BindingSourceOutputSPTS = New BindingSource(AH.OutputSPTS, Nothing)
        BindingSourceOutputStreamer = New BindingSource(AH.OutputIPStreams, Nothing)
        BindingSourceInputDVB = New BindingSource(AH.InputStreamer, Nothing)
        BindingSourceOutputQAM = New BindingSource(AH.OutputQAM, Nothing)
        BindingSourceOutputFM = New BindingSource(AH.OutputFM, Nothing)
        BindingSourceOutputPAL = New BindingSource(AH.OutputPAL, Nothing)

    End Sub
    ''' <summary>
    ''' Detaches all six sources from their lists but keeps the source objects, so the grids stay
    ''' bound to them. The SPTS new-row line stays off on return; the caller switches it back on
    ''' once a list is in place.
    ''' </summary>
    Private Sub BindingSourcesAssignToNothing()
        BindingSourceOutputStreamer.DataSource = Nothing
        ' Under Mono the SPTS grid fails to keep its current cell on the new-row line when its list
        ' is dropped, and adds an empty row when a new list comes in under that line; the line is
        ' away until the callers have put the new list in.
        DataGridViewSPTS.AllowUserToAddRows = False
        BindingSourceOutputSPTS.DataSource = Nothing
        BindingSourceInputDVB.DataSource = Nothing
        BindingSourceOutputQAM.DataSource = Nothing
        BindingSourceOutputFM.DataSource = Nothing
        BindingSourceOutputPAL.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Detaching first and then reattaching the same AH lists makes every grid read its list again.
    ''' The SPTS new-row line returns directly after the SPTS list, before the other sources are
    ''' filled.
    ''' </summary>
    Private Sub BindingsourcesAssignToTalvirioHeadend()
        BindingSourcesAssignToNothing()

        BindingSourceOutputStreamer.DataSource = AH.OutputIPStreams
        BindingSourceOutputSPTS.DataSource = AH.OutputSPTS
        DataGridViewSPTS.AllowUserToAddRows = True
        BindingSourceInputDVB.DataSource = AH.InputStreamer
        BindingSourceOutputQAM.DataSource = AH.OutputQAM
        BindingSourceOutputFM.DataSource = AH.OutputFM
        BindingSourceOutputPAL.DataSource = AH.OutputPAL
    End Sub

    ''' <summary>
    ''' Hands each grid its binding source. This is needed after BindingSourcesInitializeNew, since
    ''' the grids would otherwise keep showing the replaced sources.
    ''' </summary>
    Private Sub DataGridViewsAssignToBindingSources()
        DataGridViewIPStreams.DataSource = BindingSourceOutputStreamer
        DataGridViewSPTS.DataSource = BindingSourceOutputSPTS
        DataGridViewDVBInputs.DataSource = BindingSourceInputDVB
        DataGridViewQAMOutputs.DataSource = BindingSourceOutputQAM
        DataGridViewFMOutput.DataSource = BindingSourceOutputFM
        DataGridViewOutputPAL.DataSource = BindingSourceOutputPAL
    End Sub

    ''' <summary>
    ''' The overwrite question appears only when the grid has more than its new-row line. The second
    ''' button, Cancel, is the default, so pressing Enter keeps the current table.
    ''' </summary>
    Private Sub ButtonUploadM3U_Click(sender As Object, e As EventArgs) Handles ButtonUploadM3U.Click
        If DataGridViewSPTS.Rows.Count > 1 Then
            Dim answer As DialogResult = MessageBox.Show("Overwrite existing M3U?", "Load M3U", MessageBoxButtons.OKCancel,
                                                         MessageBoxIcon.Exclamation,
                                                         MessageBoxDefaultButton.Button2)
            If answer <> DialogResult.OK Then Exit Sub
        End If
        Dim m3u As New M3UObject
        m3u.LoadM3U()
        ' An M3U with no services, or none loaded, stops here, before the current table is replaced.
        If If(m3u.Services?.Count, 0) < 1 Then Exit Sub

        ' From here the SPTS grid shows the loaded M3U table instead of AH.OutputSPTS, until the
        ' binding sources are pointed back at the headend.
        ' The new-row line is away while the list changes, as in BindingSourcesAssignToNothing.
        DataGridViewSPTS.AllowUserToAddRows = False
        BindingSourceOutputSPTS.DataSource = Nothing
        ' The grid now shows the table built from the M3U services, not the AH list.
        BindingSourceOutputSPTS.DataSource = m3u.ToTable
        DataGridViewSPTS.AllowUserToAddRows = True
        ' Binding the grid to the same source again makes it rebuild its columns from the new
        ' table.
        DataGridViewSPTS.DataSource = BindingSourceOutputSPTS
        ' Choosing this item raises SelectedIndexChanged when it differs from the current
        ' selection, which sets column visibility for the new table.
        ComboBoxDataport.SelectedItem = "Data A + B"

    End Sub
    ''' <summary>
    ''' Leaving the start-index box, by focus or by mouse, moves focus to the numbering button.
    ''' </summary>
    Private Sub TextBoxStartingSortIndex_LostFocus(sender As Object, e As EventArgs) Handles TextBoxStartingSortIndex.LostFocus
        ButtonNumberingAscending.Select()
    End Sub
    Private Sub TextBoxStartingSortIndex_MouseLeave(sender As Object, e As EventArgs) Handles TextBoxStartingSortIndex.MouseLeave
        ButtonNumberingAscending.Select()
    End Sub
    Private Sub DataGridViewSPTS_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles _
        DataGridViewSPTS.DataError
        ' The message shows the cell's tooltip, set in CellFormatting, as the allowed values; a
        ' column with no tooltip gives an empty list.
        Dim s As String = DataGridViewSPTS.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText
        MsgBox("Allowed value: " & vbNewLine & s, MsgBoxStyle.Critical)

        e.Cancel = False
    End Sub

    Private Sub DataGridViewSPTS_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles _
        DataGridViewSPTS.CellValidating
        ValidateCellSPTS(e.RowIndex, e.ColumnIndex)
    End Sub

    ' Under Mono CellValidating is raised only while an edit is committed, before the typed value is
    ' stored, and not when a cell is left; CellEndEdit follows the stored value, so the rules run
    ' again there.
    Private Sub DataGridViewSPTS_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles _
        DataGridViewSPTS.CellEndEdit
        ValidateCellSPTS(e.RowIndex, e.ColumnIndex)
    End Sub

    ''' <summary>
    ''' Puts a typed SPTS cell back inside its column's range. A number that does not parse counts
    ''' as 0: Port "80" or "abc" becomes 0, and Nr "1000" also becomes 0. A corrected value passes
    ''' its rule again unchanged, so running both from CellValidating and from CellEndEdit changes
    ''' nothing more; the IP columns rest on ExtractIP4 for this.
    ''' </summary>
    Private Sub ValidateCellSPTS(rowIndex As Integer, columnIndex As Integer)
        Dim cell As DataGridViewCell = DataGridViewSPTS.Rows(rowIndex).Cells(columnIndex)
        ' A cell that shows nothing is left as it is, so an empty field is never refilled here.
        If cell.FormattedValue.Equals("") Then Exit Sub

        Dim value As String = cell.Value?.ToString()
        If value Is Nothing Then value = ""
        Dim num As Integer
        Int32.TryParse(value, num)

        With DataGridViewSPTS
            Select Case columnIndex
                Case .Columns("Nr").Index
                    If num < 1 Or num > 999 Then cell.Value = 0
                Case .Columns("Name").Index
                    ' An empty name becomes "service"; value stays "", so the length check below
                    ' does nothing for it.
                    If String.IsNullOrEmpty(value) Then
                        cell.Value = "service"
                    End If
                    ' A name longer than 40 characters is cut to its first 40. For example, 45
                    ' characters become 40.
                    If value.Length > 40 Then
                        cell.Value = value.Substring(0, 40)
                    End If
                Case .Columns("Protocol").Index
                    ' The check ignores case and keeps the value as typed, so "RTP" stays "RTP"
                    ' while "tcp" is cleared.
                    If value.ToLower <> "rtp" And value.ToLower <> "udp" Then cell.Value = Nothing
                Case .Columns("IP A").Index, .Columns("IP B").Index
                    ' The IP cell always takes the result of ExtractIP4 on its text, even when the
                    ' text was already an address.
                    cell.Value = value.ExtractIP4
                Case .Columns("Port A").Index, .Columns("Port B").Index
                    If num < 1024 Or num > 65535 Then cell.Value = 0
                Case .Columns("Status A").Index, .Columns("Status B").Index
                    ' Any status other than ok or off, in any case, becomes "ok", so "on" turns
                    ' into "ok".
                    If value.ToLower <> "ok" And value.ToLower <> "off" Then cell.Value = "ok"
                Case .Columns("TSID").Index, .Columns("ONID").Index, .Columns("SID").Index
                    ' Negative or too large IDs become 0: "-5" and "70000" both give 0.
                    If num < 0 Or num > 65535 Then cell.Value = 0
                Case .Columns("ServiceType").Index
                    ' Only 1, 2, 25 and 31 pass as they are; anything else, 0 included, becomes 0.
                    If Regex.IsMatch(value, "^(1|2|25|31)$") Then
                        cell.Value = value
                    Else
                        cell.Value = 0
                    End If

            End Select

        End With


    End Sub

    ''' <summary>
    ''' Copies the whole grid as the clipboard content built from its selection. Row headers are
    ''' hidden during the copy so they are not part of that content, and layout is suspended
    ''' meanwhile. The selection is cleared afterwards, so the user's earlier selection is not kept.
    ''' </summary>
    Private Sub CopyDataGridViewToClipboard(dgv As DataGridView)
        If dgv Is Nothing OrElse dgv.Rows.Count < 1 Then Exit Sub
        With dgv
            .SuspendLayout()
            .RowHeadersVisible = False
            .SelectAll()
            Clipboard.SetDataObject(dgv.GetClipboardContent())
            .ClearSelection()
            .RowHeadersVisible = True
            .ResumeLayout()
        End With
        MsgBox("Copied to clipboard." & vbNewLine & "Open Excel to paste the data.", MsgBoxStyle.Information)
    End Sub

    Private Sub ButtonToClipboardDVBInput_Click(sender As Object, e As EventArgs) _
        Handles ButtonToClipboardDVBInput.Click
        ' Each clipboard button passes its own grid to the shared copy routine.
        CopyDataGridViewToClipboard(DataGridViewDVBInputs)
    End Sub
    Private Sub ButtonToClipboardIPStreams_Click(sender As Object, e As EventArgs) _
        Handles ButtonToClipboardIPStreams.Click
        CopyDataGridViewToClipboard(DataGridViewIPStreams)
    End Sub
    Private Sub ButtonToClipboardDVBOutput_Click(sender As Object, e As EventArgs) Handles _
        ButtonToClipboardDVBOutput.Click
        CopyDataGridViewToClipboard(DataGridViewQAMOutputs)
    End Sub
    Private Sub ButtonToClipboardFMOutput_Click(sender As Object, e As EventArgs) Handles _
        ButtonToClipboardFMOutput.Click
        CopyDataGridViewToClipboard(DataGridViewFMOutput)
    End Sub
    Private Sub ButtonToClipboardPALOutput_Click(sender As Object, e As EventArgs) Handles _
        ButtonToClipboardPALOutput.Click
        CopyDataGridViewToClipboard(DataGridViewOutputPAL)
    End Sub

    Private Sub ButtonDVBServicesAsCSV_Click(sender As Object, e As EventArgs) Handles _
        ButtonDVBServicesAsCSV.Click
        ' The CSV text comes ready-made from AH.ServicesQAM. When it is empty, or splitting it on
        ' line breaks gives fewer than two parts, as a single line does, no dialog is shown.
        Dim s As String = AH.ServicesQAM
        If String.IsNullOrEmpty(s) OrElse s.Split(vbNewLine).Length < 2 Then Exit Sub

        Using saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "CSV files (*.csv)|*.csv"
            saveFileDialog.FilterIndex = 1
            saveFileDialog.RestoreDirectory = True
            saveFileDialog.DefaultExt = "csv"
            saveFileDialog.FileName = "services"
            ' The dialog opens in the process's current directory with "services" as the suggested
            ' name.
            saveFileDialog.InitialDirectory = Environment.CurrentDirectory

            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    File.WriteAllText(saveFileDialog.FileName, s)
                Catch ex As Exception
                    ' A failed write only shows a message; the exception itself is not kept.
                    MsgBox("Could not save in " & saveFileDialog.FileName, MsgBoxStyle.Critical)
                End Try
            End If
        End Using

    End Sub
    Private Sub ButtonPhilipsXml_Click(sender As Object, e As EventArgs) Handles _
        ButtonPhilipsXml.Click

        ' The Philips XML export reads the rows of the SPTS grid as shown, so an active name
        ' filter or a loaded M3U table decides what it contains.
        HelperFunctions.CreateAndSavePhilipsXml(DataGridViewSPTS)

    End Sub


    Private Sub IPStreamsFromDataAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
                                                                                              IPStreamsFromDataAToolStripMenuItem.Click
        ' When AH is Nothing the ?. call does nothing; the letter picks data port A or B.
        AH?.SaveIPStreamsAsM3U("A")
    End Sub
    Private Sub IPStreamsFromDataBToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
                                                                                              IPStreamsFromDataBToolStripMenuItem.Click
        ' Same as the data A item, for data port B.
        AH?.SaveIPStreamsAsM3U("B")
    End Sub
End Class

' Shared UI helpers. They merge DVB tuner channel settings with their status, build empty
' DataTable schemas for IP streams and SPTS services, and keep the last controller IP in a text
' file beside the executable. They also export SAT>IP multicast, M3U and channel-list XML files
' through save dialogs, and renumber, reorder or filter service grids. The grid helpers expect a
' DataGridView bound to a BindingSource over a table with Nr, Name and ServiceType columns, as
' built by CreateEmptyTableSPTS. SortRadioToEnd finishes by calling SortServicesSequential.
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml.Linq

Module HelperFunctions

    ''' <summary>
    ''' Settings come from rootsett and status from rootstat, each holding dvbs_frontends or
    ''' dvbct_frontends children, with DVB-S tried first. The result is one SingleChannelInputDVB
    ''' per settings channel that has a matching status channel.
    ''' </summary>
    Public Function GetDVBInputs(rootstat As XElement, rootsett As XElement) As List(Of SingleChannelInputDVB)
        Dim tunersett As IEnumerable(Of XElement)
        Dim tunerstat As IEnumerable(Of XElement)
        Dim inputtype As HelperEnum.StreamerInputType = HelperEnum.StreamerInputType.DVBS

        tunersett = rootsett.Elements("dvbs_frontends")
        ' An empty sequence means the settings have no DVB-S frontends, so the DVB-C/T element
        ' name is tried next.
        If tunersett?.Count = 0 Then
            tunersett = rootsett.Elements("dvbct_frontends")
            inputtype = HelperEnum.StreamerInputType.DVBCT
        End If
        ' With neither kind present the result is Nothing rather than an empty list, so callers
        ' must check for Nothing.
        If tunersett?.Count = 0 Then Return Nothing

        'set type
        tunerstat = rootstat.Elements("dvbs_frontends")
        ' If the status has no dvbs_frontends, the type becomes DVBCT regardless of which name
        ' matched in the settings.
        If tunerstat?.Count = 0 Then
            tunerstat = rootstat.Elements("dvbct_frontends")
            inputtype = HelperEnum.StreamerInputType.DVBCT
        End If

        ' Only the first frontends element of the settings is searched, at any depth. Matches are
        ' looked up in every frontends element of the status.
        Dim allChElements As IEnumerable(Of XElement) = tunersett.First.Descendants("channel")
        If allChElements.Count = 0 Then Return Nothing

        ' A settings channel pairs with a status channel only when both its num and its parent's
        ' num agree, since channel numbers repeat under different parents. For example, channel 2
        ' under parent 1 matches only status channel 2 under parent 1. Unmatched settings channels
        ' are dropped, and a channel with several matches yields several entries.
        Dim jointCh As IEnumerable(Of SingleChannelInputDVB) = From ch As XElement In allChElements
                                                    From chStat As XElement In tunerstat.Descendants("channel")
                                                    Where ch.@num = chStat.@num AndAlso
                                                        ch.Parent.@num = chStat.Parent.@num
                                                    Select New SingleChannelInputDVB(chStat, ch, inputtype)
        ' When nothing matches, the result is an empty list, unlike the earlier exits, which
        ' return Nothing.
        Return jointCh?.ToList
    End Function

    ''' <summary>
    ''' Stream table schema; unlike the SPTS table it has a Type column, no SID or ServiceType, and
    ''' no TableName.
    ''' </summary>
    Public Function CreateEmptyTableIPStreams() As DataTable
        Dim dt As New DataTable
        With dt.Columns
            .Add("Nr", GetType(Integer))
            .Add("Name", GetType(String))
            .Add("Type", GetType(String))
            .Add("Protocol", GetType(String))
            .Add("IP A", GetType(String))
            .Add("Port A", GetType(Integer))
            .Add("Status A", GetType(String))
            .Add("IP B", GetType(String))
            .Add("Port B", GetType(Integer))
            .Add("Status B", GetType(String))
            .Add("TSID", GetType(Integer))
            .Add("ONID", GetType(Integer))
            .Add("Device", GetType(String))
            .Add("Device IP", GetType(String))
        End With
        Return dt
    End Function

    ''' <summary>
    ''' SortRadioToEnd filters on ServiceType, SortServicesSequential rewrites Nr and
    ''' FilterNameInSPTS matches Name, so these three column names are relied on.
    ''' </summary>
    Public Function CreateEmptyTableSPTS() As DataTable
        Dim dt As New DataTable
        With dt
            .TableName = "SPTS"
            With .Columns
                .Add("Nr", GetType(Integer))
                .Add("Name", GetType(String))
                .Add("Protocol", GetType(String))
                .Add("IP A", GetType(String))
                .Add("Port A", GetType(Integer))
                .Add("Status A", GetType(String))
                .Add("IP B", GetType(String))
                .Add("Port B", GetType(Integer))
                .Add("Status B", GetType(String))
                .Add("TSID", GetType(Integer))
                .Add("ONID", GetType(Integer))
                .Add("SID", GetType(Integer))
                .Add("ServiceType", GetType(Integer))
                .Add("Device", GetType(String))
                .Add("Device IP", GetType(String))
            End With
        End With
        Return dt
    End Function

    ''' <summary>
    ''' Writes five # header lines followed by the address as the last line, replacing any earlier
    ''' file. A write failure only shows a message box.
    ''' </summary>
    Public Sub SaveLastSuccessedControllerIP(ipaddr As String)
        Dim lines As New List(Of String) From {
            "# This file is created by TALVIRIO Headend Reader.",
            "# It contains IP address used as a default IP on programm start.",
            "# This file get created after each successful reading of TALVIRIO Controller.",
            "# Created: " & DateTime.Now.ToString,
            "#",
            ipaddr
        }
        Dim s As String = Application.StartupPath & "\AHR_ipstatic.txt"
        Try
            My.Computer.FileSystem.WriteAllText(s, String.Join(vbCrLf, lines), False)
        Catch ex As Exception
            MsgBox("***Failed saving 'AHR_ipstatic.txt'", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when the file is absent or larger than 4096 bytes. After a read error the
    ''' message box is shown and Nothing is still passed to ExtractIP4. On success the whole text,
    ''' header lines included, goes to ExtractIP4.
    ''' </summary>
    Public Function GetStaticIPFromFile() As String
        Dim filename As String = Application.StartupPath & "\AHR_ipstatic.txt"
        Dim contents As String = Nothing
        If System.IO.File.Exists(filename) = False Then Return Nothing

        Try
            Dim fileInfo As New IO.FileInfo(filename)
            'check size
            If fileInfo.Length > 4096 Then Return Nothing

            contents = System.IO.File.ReadAllText(filename)
        Catch ex As Exception
            MsgBox("***Failed reading 'AHR_ipstatic.txt'", MsgBoxStyle.Exclamation)
        End Try

        Return HelperExtensions.ExtractIP4(contents)
    End Function

    Public Sub SaveSatipMulticastFile(ipaddr As String)
        ' An empty address is replaced by a literal placeholder host, so the two URLs still get a
        ' host part.
        If String.IsNullOrEmpty(ipaddr) Then ipaddr = "controllerip"
        Dim lines As New List(Of String) From {
        "#EXTM3U_DOWNLOAD",
        "#EXTUPDATE: On",
        "#EXTUSE_NIT_LCN: Off",
        "#EXTUSE_SDT_NAME: Off",
        $"http://{ipaddr}/software/satip.m3u",
        $"http://{ipaddr}/custom/satip.m3u"
        }

        ' The file is written only if the user confirms the dialog. Its lines are joined with CRLF
        ' and it has no trailing newline.
        Using dialog As New SaveFileDialog
            dialog.Filter = "Text files (*.txt)|*.txt"
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True
            dialog.DefaultExt = "txt"
            dialog.FileName = "satip_multicast"
            ' RestoreDirectory makes the dialog put the process current directory back after the
            ' user browses elsewhere.
            dialog.InitialDirectory = System.Environment.CurrentDirectory

            If dialog.ShowDialog = DialogResult.OK Then
                Try
                    System.IO.File.WriteAllText(dialog.FileName, String.Join(vbCrLf, lines))
                Catch ex As Exception
                    MsgBox("Could not save in " & dialog.FileName, MsgBoxStyle.Critical)
                End Try
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Handle 2-leveled tree.
    ''' </summary>
    Public Sub HandleUpDownKeysInTreeViewWithTwoLevels(tview As TreeView, e As KeyEventArgs)
        ' Lets Up/Down cross parent boundaries among second-level nodes. At the first child, Up
        ' jumps to the last child of the previous parent. At the last child, Down jumps to the
        ' first child of the next parent. Root nodes, and a tree with no selected node, exit early.
        Dim item As TreeNode = tview.SelectedNode
        Dim parent As TreeNode = item?.Parent
        If parent Is Nothing Then Exit Sub
        Dim parentIsFirst As Boolean? = parent?.Index = 0
        ' Without this exit, Up on the first child of the first parent would set SelectedNode to
        ' Nothing, because that parent has no PrevNode.
        If parentIsFirst AndAlso item.Index = 0 Then Exit Sub
        ' Level 1 means a direct child of a root; deeper nodes get through the checks above but
        ' are left to default key handling.
        Dim lev As Integer = item.Level

        Select Case e.KeyCode
            Case Keys.Up, Keys.PageUp
                If lev = 1 AndAlso item.PrevNode Is Nothing Then
                    ' Marking the key handled stops the TreeView's own move from running after the
                    ' selection is changed here.
                    e.Handled = True
                    tview.SelectedNode = item.Parent.PrevNode?.LastNode
                End If
            Case Keys.Down, Keys.PageDown
                If lev = 1 AndAlso item.NextNode Is Nothing AndAlso parent.NextNode IsNot Nothing Then
                    e.Handled = True
                    tview.SelectedNode = item.Parent.NextNode?.FirstNode
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Works only when sender is a ToolStripMenuItem owned directly by a ContextMenuStrip opened
    ''' over a TreeView. A cast to another type throws and is turned into Nothing, so items in a
    ''' submenu, whose Owner is a dropdown, also give Nothing.
    ''' </summary>
    Public Function OwnerTreeViewFromContextMenu(ByRef sender As Object) As TreeView
        Try
            Dim menuItem = DirectCast(sender, ToolStripMenuItem)
            Dim menuStrip = DirectCast(menuItem?.Owner, ContextMenuStrip)
            Return DirectCast(menuStrip?.SourceControl, TreeView)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the About text, one item per line: the assembly version, a contact line, release
    ''' notes and the supported module families.
    ''' </summary>
    Public Function TextInfoApp() As String
        Dim sb As New StringBuilder
        sb.AppendLine("Version: " & My.Application.Info.Version.ToString())
        sb.AppendLine()
        sb.AppendLine("Contact: [support@vendor.example] for suggestions or bug report.")
        sb.AppendLine()
        sb.AppendLine("Release notes:")
        sb.AppendLine($"- JESS/Unicable in EdgeStreamer implemented")
        sb.AppendLine($"- ChannelList.xml for Philips TV implemented")
        sb.AppendLine($"- Improvement for not locked SAT transponder")
        sb.AppendLine()
        sb.AppendLine("Supported modules:")
        sb.AppendLine($"- Controller:{vbTab}U100-C")
        sb.AppendLine($"- EdgeStreamer:{vbTab}U144-X, U148-X, U164-X, U168-X, U149-X")
        sb.AppendLine($"- EdgeQAM:{vbTab}U159, U154, U158")
        sb.AppendLine($"- EdgeFM:{vbTab}U124, U125")
        sb.AppendLine($"- EdgePAL:{vbTab}U115, U116, U118, U208 / U224")
        sb.AppendLine($"- EdgeCOFDM:{vbTab}U174")
        sb.AppendLine($"- EdgeDESCR:{vbTab}U194")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Assigns startindex, startindex+1 and so on to Nr in the BindingSource's current order, then
    ''' sorts the grid by Nr so the order is kept with contiguous numbers. For example, with
    ''' startindex 1, rows ordered as Nr 5, 2, 9 become 1, 2, 3.
    ''' </summary>
    Public Sub SortServicesSequential(dgv As DataGridView, bs As BindingSource, startindex As Integer)
        If dgv.Rows.Count < 2 Then Exit Sub

        dgv.DataSource = Nothing

        'set the new numbering
        For Each ch As DataRowView In bs
            ch("Nr") = startindex
            startindex += 1
        Next

        ' EndEdit commits the Nr edits before the bindings are reset and the grid is rebound.
        bs.EndEdit()
        'repairs after sorting
        bs.ResetBindings(False)
        dgv.DataSource = bs
        dgv.ClearSelection()

        'sort
        dgv.Sort(dgv.Columns("Nr"), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    ''' <summary>
    ''' Moves rows whose ServiceType is Radio after all others, then renumbers everything from 1.
    ''' Non-radio rows keep their old Nr and therefore their relative order.
    ''' </summary>
    Public Sub SortRadioToEnd(dgv As DataGridView, bs As BindingSource)
        If dgv.Rows.Count < 2 Then Exit Sub

        dgv.DataSource = Nothing
        'set the new numbering
        ' Starting at 1, the counting loop leaves ind at row count + 1.
        Dim ind As Integer = 1
        For Each ch As DataRowView In bs
            ind += 1
        Next
        ' For example, 10 rows with 3 radio give the radio rows Nr 11, 12 and 13, so they come
        ' last when sorted by Nr before the renumbering.
        bs.Filter = "ServiceType = " & CInt(HelperEnum.VideoTypeEnum.Radio)
        For Each ch As DataRowView In bs
            ch("Nr") = ind
            ind += 1
        Next
        bs.EndEdit()
        ' EndEdit commits the radio numbers before RemoveFilter brings the other rows back into
        ' the list.
        bs.RemoveFilter()
        ' The renumbering below follows the current order, so the rows are put in Nr order first,
        ' whatever column the grid was sorted by.
        bs.Sort = "Nr"
        'repairs after sorting
        bs.ResetBindings(False)

        dgv.DataSource = bs
        ' The final renumbering closes the gap, so in the 10-row example the radio rows 11, 12 and
        ' 13 become 8, 9 and 10.
        SortServicesSequential(dgv, bs, 1)
    End Sub

    ''' <summary>
    ''' Returns True only when a Name filter was applied. A filter under two characters after
    ''' trimming, or a table with fewer than two rows, clears any filter and returns False. If
    ''' DataSource is not a DataTable, the cast throws, the exception is ignored and filtering goes
    ''' ahead.
    ''' </summary>
    Public Function FilterNameInSPTS(bs As BindingSource, filter As String) As Boolean
        If String.IsNullOrEmpty(filter) OrElse filter.Trim.Length < 2 Then
            bs.RemoveFilter()
            Return False
        End If

        Try
            If DirectCast(bs.DataSource, DataTable).Rows.Count < 2 Then
                bs.RemoveFilter()
                Return False
            End If
        Catch ex As Exception
            'no error handling
        End Try

        bs.RemoveFilter()
        Dim escaped As New StringBuilder
        ' Escapes for a DataColumn expression LIKE. Wildcard and bracket characters are wrapped in
        ' brackets to match literally, and a single quote is doubled so it cannot close the
        ' literal. For example, 50% becomes Name Like '%50[%]%'.
        For Each c As Char In filter
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    escaped.Append("[").Append(c).Append("]")
                Case "'"c
                    escaped.Append("''")
                Case Else
                    escaped.Append(c)
            End Select
        Next
        bs.Filter = "Name Like '%" & escaped.ToString & "%'"
        Return True
    End Function

    ''' <summary>
    ''' Fewer than two grid rows is refused with a message. No converted services returns silently.
    ''' TvipText is written only when name is exactly "tvip", otherwise SatipText, and name also
    ''' serves as the default file name.
    ''' </summary>
    Public Sub CreateAndSaveM3U(dgv As DataGridView, Optional name As String = "satip")
        If dgv Is Nothing OrElse dgv.Rows.Count < 2 Then
            MsgBox("Cancelled. No data.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim mObj = New M3UObject
        mObj.ProcessDataGridView(dgv)
        If mObj.Services?.Count = 0 Then Exit Sub

        Using dialog As New SaveFileDialog
            dialog.Filter = "M3U file (*.m3u)|*.m3u"
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True
            dialog.DefaultExt = "m3u"
            dialog.FileName = name
            dialog.InitialDirectory = System.Environment.CurrentDirectory

            If dialog.ShowDialog = DialogResult.OK Then
                Try
                    If name = "tvip" Then
                        System.IO.File.WriteAllText(dialog.FileName, mObj.TvipText)
                    Else
                        System.IO.File.WriteAllText(dialog.FileName, mObj.SatipText)
                    End If
                Catch ex As Exception
                    MsgBox("Could not save in " & dialog.FileName, MsgBoxStyle.Critical)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Converts the grid like the M3U export and saves PhilipsXML. Here Save is not wrapped in Try,
    ''' so its exception reaches the caller.
    ''' </summary>
    Public Sub CreateAndSavePhilipsXml(dgv As DataGridView)
        If dgv Is Nothing OrElse dgv.Rows.Count < 2 Then
            MsgBox("Cancelled. No data.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim mObj = New M3UObject
        mObj.ProcessDataGridView(dgv)
        If mObj.Services?.Count = 0 Then Exit Sub

        Using dialog As New SaveFileDialog
            dialog.Filter = "XML file (*.xml)|*.xml"
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True
            dialog.DefaultExt = "xml"
            dialog.FileName = "ChannelList.xml"
            dialog.InitialDirectory = System.Environment.CurrentDirectory

            If dialog.ShowDialog = DialogResult.OK Then
                mObj.PhilipsXML.Save(dialog.FileName)
            End If
        End Using
    End Sub

End Module

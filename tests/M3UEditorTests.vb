Imports System.Reflection

''' <summary>
''' Jobs 14 to 17: the M3U editor with the SPTS streams of the stand-in's controller; and the rules
''' the playlists rest on.
''' </summary>
Public Class M3UEditorTests

    ''' <summary>
    ''' The SPTS table of the stand-in's controller in a grid of its own, bound through a binding
    ''' source as Form1 binds its SPTS grid.
    ''' </summary>
    Private Shared Function SPTSGrid(ByRef bs As BindingSource) As DataGridView
        ' The grid sits on a form of its own, so it can be shown without Form1.
        Dim host As New Form With {.Size = New Size(1400, 600)}
        Dim dgv As New DataGridView With {.Dock = DockStyle.Fill}
        host.Controls.Add(dgv)
        ' bs is ByRef so the caller receives the same BindingSource the grid is bound to, as the
        ' sorting helper takes both.
        bs = New BindingSource(ControllerHeadend().OutputSPTS, Nothing)
        dgv.DataSource = bs
        host.Show()
        Return dgv
    End Function

    ''' <summary>
    ''' The playlists that the M3U downloads write from that grid, from data A or, with the A columns
    ''' hidden, from data B.
    ''' </summary>
    Private Shared Function Download(Optional fromDataB As Boolean = False) As M3UObject
        Dim bs As BindingSource = Nothing
        Dim dgv = SPTSGrid(bs)
        ' Hiding IP A makes ProcessDataGridView write from data B, so the visible columns choose
        ' the source.
        dgv.Columns("IP A").Visible = Not fromDataB
        Dim m3u As New M3UObject
        m3u.ProcessDataGridView(dgv)
        ' The host form is disposed once the playlists have been written from the grid.
        dgv.FindForm().Dispose()
        Return m3u
    End Function

    Private Shared Function Column(dgv As DataGridView, name As String) As String()
        ' The new-row placeholder is skipped so that only data rows are read.
        Return dgv.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(name).Value.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub Editor_ShowsSPTSStreams_DataportView_SearchAndCellRules()
        Using form = LoadedForm()
            Dim dgv = form.DataGridViewSPTS
            ' The SPTS grid holds the SPTS rows of the IP stream table; the MPTS row and the
            ' descrambler row are absent.
            Assert.Equal({"Das Erste HD ", "Bayern 3 ", "Rai 1 ", "tagesschau24 ", "unassigned", "ZDF HD "}, Column(dgv, "Name"))

            ' Index 1 shows only the A columns, index 2 only the B columns, and index 0 both.
            form.ComboBoxDataport.SelectedIndex = 1
            Assert.True(dgv.Columns("IP A").Visible)
            Assert.False(dgv.Columns("IP B").Visible Or dgv.Columns("Status B").Visible)
            form.ComboBoxDataport.SelectedIndex = 2
            Assert.False(dgv.Columns("IP A").Visible)
            Assert.True(dgv.Columns("IP B").Visible)
            form.ComboBoxDataport.SelectedIndex = 0
            Assert.True(dgv.Columns("IP A").Visible And dgv.Columns("IP B").Visible)

            ' The search box keeps its set width, and the rows a filter brings back their height.
            Assert.True(form.TextBoxSearchM3U.Width >= 120)
            ' Row 2's height is taken before filtering so the filtered row can be compared with
            ' it.
            Dim rowHeight = dgv.Rows(2).Height
            form.TextBoxSearchM3U.Text = "ra"
            Assert.True(form.ButtonFilterM3U.Checked)
            Assert.Equal({"Rai 1 "}, Column(dgv, "Name"))
            Assert.Equal(rowHeight, dgv.Rows(0).Height)
            ' A one-letter search unchecks the filter and shows all six rows, although "ZDF HD "
            ' and "unassigned" contain no r.
            form.TextBoxSearchM3U.Text = "r"
            Assert.False(form.ButtonFilterM3U.Checked)
            Assert.Equal(6, Column(dgv, "Name").Length)

            ' A value typed into a cell through the grid's own edit, as it is stored.
            Dim validate = Function(columnName As String, value As Object) As Object
                               ' Going through BeginEdit and EndEdit runs the grid's own parsing
                               ' and validation before the stored value is read back.
                               dgv.CurrentCell = dgv.Rows(0).Cells(columnName)
                               dgv.BeginEdit(True)
                               dgv.EditingControl.Text = value.ToString()
                               dgv.EndEdit()
                               Return dgv.CurrentCell.Value
                           End Function
            ' Expected results: ServiceType 25 is kept while 11 and 131 become 0; a 45-character
            ' name is cut to 40; port 80 becomes 0; an address with a port keeps only the address;
            ' http becomes empty; "on" in Status B becomes ok.
            Assert.Equal({"25", "0", "0", New String("x"c, 40), "0", "239.1.2.3", "", "ok"},
                         {validate("ServiceType", 25), validate("ServiceType", 11), validate("ServiceType", 131), validate("Name", New String("x"c, 45)),
                          validate("Port A", 80), validate("IP A", "239.1.2.3:5000"), validate("Protocol", "http"), validate("Status B", "on")}.Select(Function(v) v.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub Sorting_NumbersFromTheStartIndex_AndMovesRadioToTheEnd()
        Dim bs As BindingSource = Nothing
        Dim dgv = SPTSGrid(bs)

        ' Nr is renumbered from the start index upward in row order, so six rows get 100 to 105.
        HelperFunctions.SortServicesSequential(dgv, bs, 100)
        Assert.Equal({"100", "101", "102", "103", "104", "105"}, Column(dgv, "Nr"))
        dgv.FindForm().Dispose()

        Using form = LoadedForm()
            ' The grid sorted by another column: the others keep their Nr order.
            form.DataGridViewSPTS.Sort(form.DataGridViewSPTS.Columns("Name"), ComponentModel.ListSortDirection.Descending)
            form.ButtonMoveRadioToEnd.PerformClick()
            Assert.Equal({"1", "2", "3", "4", "5", "6"}, Column(form.DataGridViewSPTS, "Nr"))
            ' The one radio service moves to the end and Nr is renumbered 1 to 6 in the new order.
            Assert.Equal({"Das Erste HD ", "Rai 1 ", "tagesschau24 ", "unassigned", "ZDF HD ", "Bayern 3 "}, Column(form.DataGridViewSPTS, "Name"))
        End Using
    End Sub

    <Fact>
    Public Sub Download_SatipAndTvipLeaveOutRowsOffOrInError_PhilipsChannelList()
        Dim dataA = Download()
        Dim dataB = Download(fromDataB:=True)

        ' Satip URLs add stype, onid, tsid and svcid. Only rows 1 to 3 appear, since the others
        ' are off or in error in data A.
        Assert.Equal({"#EXTM3U",
                      "#EXTINF:0,1. Das Erste HD ", "udp://239.10.1.1:5000?stype=25&onid=1&tsid=1019&svcid=10301",
                      "#EXTINF:0,2. Bayern 3 ", "rtp://239.10.1.2:5000?stype=2&onid=1&tsid=1019&svcid=28400",
                      "#EXTINF:0,3. Rai 1 ", "udp://239.10.1.3:5000?stype=1&onid=318&tsid=300&svcid=3401"},
                     dataA.SatipText.Split({vbCrLf}, StringSplitOptions.None))
        ' Data B keeps rows 1, 3 and 6, whose B status is ok, and keeps the grid's numbers, so the
        ' numbering skips.
        Assert.Equal({"#EXTM3U",
                      "#EXTINF:0,1. Das Erste HD ", "udp://239.20.1.1:5000",
                      "#EXTINF:0,3. Rai 1 ", "udp://239.20.1.3:5000",
                      "#EXTINF:0,6. ZDF HD ", "rtp://239.20.2.1:5002"},
                     dataB.TvipText.Split({vbCrLf}, StringSplitOptions.None))

        Dim channels = dataA.PhilipsXML.Root.Element("ChannelMap").Elements("Channel").ToList()
        ' There is one Channel per Satip entry of data A; the second takes its preset number 2
        ' from its Nr.
        Assert.Equal(3, channels.Count)
        Assert.Equal("multicast://239.10.1.2:5000/0/0/0/VBR", channels(1).Element("Multicast").@url)
        Assert.Equal("2", channels(1).Element("Setup").@presetnumber)
        Assert.Equal("Bayern 3 ", channels(1).Element("Setup").@name)
    End Sub

    <Fact>
    Public Sub Upload_ADownloadedPlaylistLoadsBackWithTheSameServices()
        Dim playlist = Download()

        ' LoadM3U after its file dialog and its header, size and count checks.
        Dim upload As New M3UObject
        ' The downloaded Satip text, split into lines, takes the place of the file's lines.
        GetType(M3UObject).GetField("m_m3uLines", BindingFlags.Instance Or BindingFlags.NonPublic).
            SetValue(upload, playlist.SatipText.Split({vbCrLf}, StringSplitOptions.None).ToList())
        GetType(M3UObject).GetMethod("CalculateServicesFromStringLines", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(upload, Nothing)

        Assert.Equal({"1|Das Erste HD |udp|239.10.1.1|5000|ok|0.0.0.0|0|off|1019|1|10301|25|n.a|n.a",
                      "2|Bayern 3 |rtp|239.10.1.2|5000|ok|0.0.0.0|0|off|1019|1|28400|2|n.a|n.a",
                      "3|Rai 1 |udp|239.10.1.3|5000|ok|0.0.0.0|0|off|300|318|3401|1|n.a|n.a"},
                     upload.ToTable().Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub M3UService_ReadsSatipAndPlainLines_AndWritesThemBack()
        Dim satip = New M3UService("#EXTINF:0,12. Das Erste HD", "rtp://239.10.1.1:5000?stype=25&onid=1&tsid=1019&svcid=10301")
        Dim plain = New M3UService("#EXTINF:0,7. arte", "udp://239.10.9.1:1234")

        Assert.True(satip.IsValid And satip.IsSatip)
        ' The number and alias come from either side of ". " in the EXTINF title. Protocol,
        ' address and port come from the URL, and the four IDs from its query.
        Assert.Equal({"12", "Das Erste HD", "rtp", "239.10.1.1", "5000", "25", "1", "1019", "10301"},
                     {satip.Number, satip.Alias, satip.Protocol, satip.IPAddress, satip.Port, satip.SType, satip.ONID, satip.TSID, satip.SID}.Select(Function(v) v.ToString()))
        Assert.Equal("#EXTINF:0,12. Das Erste HD" & vbCrLf & "rtp://239.10.1.1:5000?stype=25&onid=1&tsid=1019&svcid=10301", satip.StringLineSatip)
        Assert.True(plain.IsValid)
        Assert.False(plain.IsSatip)
        Assert.Equal("#EXTINF:0,7. arte" & vbCrLf & "udp://239.10.9.1:1234", plain.StringLineTvip)
        ' An http URL is not valid, nor is a title line without the #EXTINF prefix.
        Assert.False(New M3UService("#EXTINF:0,7. arte", "http://239.10.9.1:1234").IsValid)
        Assert.False(New M3UService("arte", "udp://239.10.9.1:1234").IsValid)
    End Sub

    <Fact>
    Public Sub SearchFilter_EscapesLikeWildcardsAndQuotes()
        Dim bs As New BindingSource(ControllerHeadend().OutputSPTS, Nothing)

        Assert.True(HelperFunctions.FilterNameInSPTS(bs, "50%"))
        ' The text is wrapped in % for a contains match, and its own % is bracketed so the filter
        ' reads it literally.
        Assert.Equal("Name Like '%50[%]%'", bs.Filter)
        Assert.True(HelperFunctions.FilterNameInSPTS(bs, "d'a*"))
        ' A quote is doubled and * is bracketed.
        Assert.Equal("Name Like '%d''a[*]%'", bs.Filter)
        ' A search of " a " sets no filter and returns False, leaving Filter as Nothing.
        Assert.False(HelperFunctions.FilterNameInSPTS(bs, " a "))
        Assert.Null(bs.Filter)
    End Sub

End Class

''' <summary>
''' Jobs 5 to 13: the headend tables and their exports, on the stand-in's controller; and the rules
''' the tables rest on.
''' </summary>
Public Class HeadendTableTests

    ''' <summary>
    ''' A table row as its values joined by "|".
    ''' </summary>
    Private Shared Function Rows(table As DataTable) As String()
        ' Each row becomes one string of its ItemArray values in column order, joined with "|", so
        ' a whole table can be compared with an array of literals; an empty or DBNull value shows
        ' as nothing between two bars, as in "||".
        Return table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub DVBInput_ListsEnabledSatAndCableInputs()
        ' A DVB-S row without a modulation keeps that cell empty (row 2). The DVB-T2 row reports a
        ' symbol rate of 0.
        Assert.Equal({
            "1|ok|DVB-S2|ARD HD|0|0|Astra19.2E|11494|H|22000|8PSK|1019|1|U144-X Sat|10.77.1.11",
            "2|error|DVB-S|BR|0|0|Astra19.2E|12109|V|27500||1079|1|U144-X Sat|10.77.1.11",
            "3|ok|DVB-S2|RAI Mux|2|1420|Hotbird13E|11766|V|27500|QPSK|300|318|U144-X Sat|10.77.1.11",
            "4|ok|DVB-C|Cable Mux 1|0|0||346||6900||1101|61441|U164-X Cable|10.77.1.12",
            "5|error|DVB-T2|T2 Mux|0|0||474||0|QPSK|8|8468|U164-X Cable|10.77.1.12"},
            Rows(ControllerHeadend().InputStreamer))
    End Sub

    <Fact>
    Public Sub IPStreams_ListsStreamerThenDescramblerOutputs()
        ' Streamer outputs come first, module by module, and the descrambler output follows as row
        ' 8. Names keep their trailing space, and an output with no source is listed as unassigned
        ' with both IDs 0.
        Assert.Equal({
            "1|Das Erste HD |SPTS|udp|239.10.1.1|5000|ok|239.20.1.1|5000|ok|1019|1|U144-X Sat|10.77.1.11",
            "2|Bayern 3 |SPTS|rtp|239.10.1.2|5000|ok|239.20.1.2|5000|off|1019|1|U144-X Sat|10.77.1.11",
            "3|Rai 1 |SPTS|udp|239.10.1.3|5000|ok|239.20.1.3|5000|ok|300|318|U144-X Sat|10.77.1.11",
            "4|DVBS 1.1|MPTS|udp|239.10.1.4|5000|ok|239.20.1.4|5000|off|1019|1|U144-X Sat|10.77.1.11",
            "5|tagesschau24 |SPTS|udp|239.10.1.5|5000|off|239.20.1.5|5000|off|1019|1|U144-X Sat|10.77.1.11",
            "6|unassigned|SPTS|udp|239.10.1.6|5000|error|239.20.1.6|5000|error|0|0|U144-X Sat|10.77.1.11",
            "7|ZDF HD |SPTS|rtp|239.10.2.1|5000|off|239.20.2.1|5002|ok|1101|61441|U164-X Cable|10.77.1.12",
            "8|Sky Cinema  (Talvirio_04)|SPTS|udp|239.10.5.1|5000|ok|239.20.5.1|5000|off|4|133|U194 Descrambler|10.77.1.18"},
            Rows(ControllerHeadend().OutputIPStreams))
    End Sub

    <Fact>
    Public Sub IPStreams_OfADescramblerAlone()
        Dim ah = ControllerHeadend()
        ' Replacing m_modules directly leaves only the descrambler, so the next OutputIPStreams
        ' read is built from that one module.
        ah.m_modules = ah.Modules.Where(Function(m) m.SubCategory = ModuleSubCategory.EdgeDescrambler).ToList()

        ' Assert.Single fails unless exactly one row remains and returns it. Its number 1 shows
        ' that numbering starts again from the remaining modules rather than keeping row 8.
        Assert.StartsWith("1|Sky Cinema  (Talvirio_04)|SPTS", Assert.Single(Rows(ah.OutputIPStreams)))

        ' A name without ", " stays as it is.
        Dim status = File("controller", "module_status")
        ' The last source element belongs to the descrambler output, since row 8 is the one that
        ' changes. With this text, the name runs up to the parenthesis, keeps its trailing space
        ' and has no bracketed alias.
        status.Descendants("source").Last().Value = "CAM 1.1: Sky Cinema (HD-TV, SID:110)"
        ' Import takes the edited status root and the file's settings root without any HTTP
        ' request, so the edited text reaches the table directly.
        Assert.StartsWith("8|Sky Cinema |SPTS", Rows(Headend(Import(status, File("controller", "module_settings"))).OutputIPStreams).Last())
    End Sub

    <Fact>
    Public Sub DVBOutput_ListsU159ThenU158ThenCOFDM()
        ' Cells that list several services put one service per line, separated by vbCrLf, so the
        ' multi-service rows are written as interpolated strings.
        Dim nl = vbCrLf
        ' An output carrying no service shows 0 IDs and empty service cells (row 3). n.a. fills an
        ' address that is absent (rows 4 and 6).
        Assert.Equal({
            $"1|ok|DVB-C|346|256|6900|2001|61441|TS Munich|Das Erste HD{nl}Bayern 3|10301{nl}28400|HD-TV{nl}radio|239.10.1.1:5000{nl}239.10.1.2:5000|239.10.1.2:5000|U159|10.77.1.13",
            "2|error|DVB-C|354|64|6875|2002|61441|TS Italy||||239.10.1.2:5000||U159|10.77.1.13",
            "3|off|DVB-C|362|256|6900|0|0|||||||U159|10.77.1.13",
            "4|off|DVB-C|442|64|6875|300|318|Rai 1 (Talvirio_02)|Rai 1|3401|SD-TV|239.10.1.3:5000|n.a.|U158 QAM|10.77.1.14",
            $"5|ok|DVB-C|450|256|6900|1019|1|Das Erste HD (Talvirio_01)|Das Erste HD{nl}Bayern 3|10301{nl}28400|HD-TV{nl}Radio|239.10.1.1:5000{nl}239.10.1.11:5000|239.20.1.1:5000|U158 QAM|10.77.1.14",
            "6|ok|DVB-T|474|0|0|1101|61441|ZDF HD (Talvirio_03)|ZDF HD|11110|HD-TV|n.a.|239.10.2.1:5002|U174 COFDM|10.77.1.17"},
            Rows(ControllerHeadend().OutputQAM))

        ' A U159 actual output without its frequency matches no output; a COFDM alias without ", "
        ' stays as it is.
        Dim status = XElement.Parse(File("controller", "module_status").ToString().Replace("Talvirio_03, ZDF HD", "ZDF HD"))
        ' Removing the last rf_frequency element takes the frequency away from a U159 actual
        ' output, so that output can no longer be matched to a configured one.
        status.Descendants("rf_frequency").Last().Remove()
        Dim outputs = Rows(Headend(Import(status, File("controller", "module_settings"))).OutputQAM)
        ' Only row 2 changes: its TSID and ONID fall to 0, while its configured 354, its name and
        ' its address stay.
        Assert.Equal("2|error|DVB-C|354|64|6875|0|0|TS Italy||||239.10.1.2:5000||U159|10.77.1.13", outputs(1))
        ' After the Replace, the COFDM row's alias is the bare service name with no bracketed
        ' part.
        Assert.StartsWith("6|ok|DVB-T|474|0|0|1101|61441|ZDF HD|ZDF HD|11110", outputs(5))
    End Sub

    <Fact>
    Public Sub FMOutput_ListsEnabledOutputs()
        ' Settings hold "97.30" but the table shows 97.3, so the frequency is turned into a number
        ' rather than copied as text.
        Assert.Equal({
            "1|ok|FM stereo|Bayern 3|28400|97.3|U125 FM|10.77.1.15",
            "2|error|FM mono|Radio Italia|3410|101.5|U125 FM|10.77.1.15"},
            Rows(ControllerHeadend().OutputFM))

        ' A value with white space around it is still read.
        Dim settings = File("controller", "module_settings")
        ' Padding the value with spaces still gives 97.3 in row 1, as the assertion that follows
        ' checks.
        settings.Descendants("freq").First(Function(f) f.Value = "97.30").Value = " 97.30 "
        Assert.StartsWith("1|ok|FM stereo|Bayern 3|28400|97.3|", Rows(Headend(Import(File("controller", "module_status"), settings)).OutputFM)(0))
    End Sub

    <Fact>
    Public Sub PALOutput_ListsEnabledOutputsByFrequency()
        ' Rows follow frequency, 168.25 before 175.25. The alias is the service name before its
        ' comma: "Rai 1, RAI" shows as Rai 1.
        Assert.Equal({
            "1|error|Rai 1|S10|168.25|B/G|3401|512|512|650|U116 PAL|10.77.1.16",
            "2|ok|Das Erste HD|K05|175.25|B/G|10301|5101|5101|5102|U116 PAL|10.77.1.16"},
            Rows(ControllerHeadend().OutputPAL))

        ' An output without a service name shows n.a. as its alias.
        Dim status = File("controller", "module_status")
        ' Removing that service_name leaves the 168.25 output without a name. It keeps row 1 by
        ' frequency and shows n.a. as its alias.
        status.Descendants("service_name").First(Function(s) s.Value = "Rai 1, RAI").Remove()
        Assert.StartsWith("1|error|n.a.|S10|", Rows(Headend(Import(status, File("controller", "module_settings"))).OutputPAL)(0))
    End Sub

    <Fact>
    Public Sub ExportToClipboard_CopiesEachTable()
        ' LoadedForm has already opened every navigation page, so each grid is bound before its
        ' clipboard content is read.
        Using form = LoadedForm()
            Dim buttons = {form.ButtonToClipboardDVBInput, form.ButtonToClipboardIPStreams, form.ButtonToClipboardDVBOutput,
                           form.ButtonToClipboardFMOutput, form.ButtonToClipboardPALOutput}
            Assert.True(form.DropDownButtonExportData.Enabled)
            ' Once a headend is loaded, the export menu and all five clipboard buttons are
            ' enabled.
            Assert.True(buttons.All(Function(b) b.Enabled))

            ' What the copy handler puts on the clipboard: the selected cells without row headers.
            Dim grids = {form.DataGridViewDVBInputs, form.DataGridViewIPStreams, form.DataGridViewQAMOutputs,
                         form.DataGridViewFMOutput, form.DataGridViewOutputPAL}
            ' Each grid's rows are taller than a line of text in the cells' padding.
            Assert.All(grids, Sub(dgv) Assert.True(dgv.Rows(0).Height > dgv.DefaultCellStyle.Font.Height + dgv.DefaultCellStyle.Padding.Vertical))
            ' Hiding row headers and selecting every cell reproduces the copy handler's selection.
            ' GetClipboardContent then gives tab-separated cells, one row per line.
            Dim texts = grids.Select(Function(dgv)
                                         dgv.RowHeadersVisible = False
                                         dgv.SelectAll()
                                         Return dgv.GetClipboardContent().GetText()
                                     End Function).ToList()
            ' The header line shows that column header texts are copied together with the cells.
            Assert.Contains("Nr" & vbTab & "Status" & vbTab & "DVB-Type", texts(0))
            Assert.Contains("1" & vbTab & "ok" & vbTab & "DVB-S2" & vbTab & "ARD HD", texts(0))
            ' The double space inside the descrambler's name survives the copy unchanged.
            Assert.Contains("8" & vbTab & "Sky Cinema  (Talvirio_04)" & vbTab & "SPTS", texts(1))
            Assert.Contains("6" & vbTab & "ok" & vbTab & "DVB-T" & vbTab & "474", texts(2))
            Assert.Contains("2" & vbTab & "error" & vbTab & "FM mono" & vbTab & "Radio Italia", texts(3))
            Assert.Contains("2" & vbTab & "ok" & vbTab & "Das Erste HD" & vbTab & "K05", texts(4))
        End Using
    End Sub

    <Fact>
    Public Sub ExportServicesAsCSV_ListsEveryServiceOfTheDVBOutputs()
        ' The CSV is separated by ";" and lists every service of each output, including one that
        ' no table cell shows (the data broadcast, number 1). Services are numbered across outputs
        ' and each repeats its output's tuning values. The output with no service adds no line.
        Assert.Equal({
            "Number;Service;SID;ServiceType;IsRunning;Standard;Frequency;QAM-Order;Symbolrate;TSID;ONID",
            "1;EPG data;900;data broadcast;running;DVB-C;346;256;6900;2001;61441",
            "2;Das Erste HD;10301;HD-TV;running;DVB-C;346;256;6900;2001;61441",
            "3;Bayern 3;28400;radio;running;DVB-C;346;256;6900;2001;61441",
            "4;Rai 1;3401;SD-TV;not running;DVB-C;354;64;6875;2002;61441",
            "5;Rai 1;3401;SD-TV;running;DVB-C;442;64;6875;300;318",
            "6;Das Erste HD;10301;HD-TV;running;DVB-C;450;256;6900;1019;1",
            "7;Bayern 3;28400;Radio;running;DVB-C;450;256;6900;1019;1",
            "8;ZDF HD;11110;HD-TV;running;DVB-T;474;0;0;1101;61441"},
            ControllerHeadend().ServicesQAM.Split({vbCrLf}, StringSplitOptions.None))
    End Sub

    <Fact>
    Public Sub ExportIPStreamsAsM3U_FromDataAOrDataB()
        Dim ah = ControllerHeadend()
        ' "A" and "B" choose which address and port columns of the IP stream table the playlist
        ' takes.
        Dim dataA = ah.GetOutputIPStreamsAsM3U("A").Split({vbCrLf}, StringSplitOptions.None)
        Dim dataB = ah.GetOutputIPStreamsAsM3U("B").Split({vbCrLf}, StringSplitOptions.None)

        Assert.Equal({"#EXTM3U",
                      "#EXTINF:0,1. Das Erste HD ", "udp://239.10.1.1:5000",
                      "#EXTINF:0,2. Bayern 3 ", "rtp://239.10.1.2:5000",
                      "#EXTINF:0,3. Rai 1 ", "udp://239.10.1.3:5000",
                      "#EXTINF:0,4. DVBS 1.1", "udp://239.10.1.4:5000",
                      "#EXTINF:0,5. unassigned", "udp://239.10.1.6:5000",
                      "#EXTINF:0,6. ZDF HD ", "rtp://239.10.2.1:5000"}, dataA)
        ' Entry k's URL sits at index 2k after the header, so index 2 is the first entry's data B
        ' address.
        Assert.Equal("udp://239.20.1.1:5000", dataB(2))
        ' Index 12 is the sixth entry, whose data B port is 5002 where data A had 5000.
        Assert.Equal("rtp://239.20.2.1:5002", dataB(12))
    End Sub

    <Fact>
    Public Sub ClearAll_EmptiesTablesTreeAndExportMenu()
        Using form = LoadedForm()
            ' Five input rows confirm the loaded state before the clear.
            Assert.Equal(5, form.DataGridViewDVBInputs.Rows.Count)
            ' With devices loaded the handler asks first in a dialog; an emptied module list skips it,
            ' while the tables and the tree still show the loaded headend.
            form.AH.m_modules.Clear()
            form.ButtonClearAll.PerformClick()

            ' A single click empties the overview tree, the export menu, every grid and the module
            ' list, even though the tables still held data when it was clicked.
            Assert.Equal(0, form.TreeViewHeadendOverview.Nodes.Count)
            Assert.False(form.DropDownButtonExportData.Enabled)
            For Each dgv In {form.DataGridViewDVBInputs, form.DataGridViewIPStreams, form.DataGridViewQAMOutputs,
                             form.DataGridViewFMOutput, form.DataGridViewOutputPAL}
                Assert.Equal(0, dgv.Rows.Count)
            Next
            ' After clearing, Modules is Nothing rather than an empty list.
            Assert.Null(form.AH.Modules)
        End Using
    End Sub

    <Fact>
    Public Sub ChannelStatus_FromStatusAndTsLock()
        ' Nothing is passed as the second argument, so only the channel element's status and
        ' ts_lock decide Status.
        Dim status = Function(stat As XElement) New SingleChannelOutputIPTX(stat, Nothing).Status.ToString()

        Assert.Equal("ok", status(<channel><status>locked</status><ts_lock>true</ts_lock></channel>))
        ' A ts_lock of false turns an "on" status into error.
        Assert.Equal("error", status(<channel><status>on</status><ts_lock>false</ts_lock></channel>))
        ' With no ts_lock element, "not locked" on its own gives error.
        Assert.Equal("error", status(<channel><status>not locked</status></channel>))
        Assert.Equal("off", status(<channel><status>off</status></channel>))
        ' A channel with no status element gives unknown rather than failing.
        Assert.Equal("unknown", status(<channel/>))
    End Sub

    <Fact>
    Public Sub IPInputPriorities_SplitIntoMainAndBackupInSlotOrder()
        ' Slot 1 (dest_ip) has prio 0 and is dropped. Slot 2 (dest_ip_b) has 2 and goes to B. Slot
        ' 3 (secondary) has 1 and goes to A.
        Dim rx = New SingleChannelInputIPRX(<channel/>,
            <ip_rx><dest_ip>239.1.1.1</dest_ip><dest_port>1</dest_port><dest_ip_b>239.2.2.1</dest_ip_b><dest_port_b>2</dest_port_b>
                <dest_ip_secondary>239.1.1.2</dest_ip_secondary><dest_port_secondary>3</dest_port_secondary>
                <prio1>0</prio1><prio2>2</prio2><prio3>1</prio3><prio4>0</prio4><prio5>0</prio5><prio6>0</prio6></ip_rx>)

        Assert.Equal({"239.1.1.2:3"}, rx.IPsA)
        Assert.Equal({"239.2.2.1:2"}, rx.IPsB)
        ' An ip_rx with no addresses gives Nothing for IPsA, not an empty array.
        Assert.Null(New SingleChannelInputIPRX(<channel/>, <ip_rx/>).IPsA)
    End Sub

    <Fact>
    Public Sub ServiceType_FromSourceTextAndFromTypeCode()
        ' The service type is read from the parenthesised part of the source text; "DVBS 1.1",
        ' which has none, gives unknown.
        Dim fromSource = Function(source As String) New SingleChannelOutputIPTX(<channel><source><%= source %></source></channel>, Nothing).ServiceType
        Dim fromCode = Function(dez As String) New SingleChannelInputIPRX.IncludedService(<service><type dez=<%= dez %>>teletext</type></service>).SType

        ' HEVC-DTV maps to UHD, while Data falls to unknown.
        Assert.Equal({VideoTypeEnum.SD, VideoTypeEnum.Radio, VideoTypeEnum.HD, VideoTypeEnum.UHD, VideoTypeEnum.unknown, VideoTypeEnum.unknown},
                     {fromSource("DVBS 1.1: A (SD-TV, SID:1)"), fromSource("DVBS 1.1: B (Radio, SID:2)"), fromSource("DVBS 1.1: C (HD-TV, SID:3)"),
                      fromSource("DVBS 1.1: D (HEVC-DTV, SID:4)"), fromSource("DVBS 1.1: E (Data, SID:5)"), fromSource("DVBS 1.1")})
        ' Codes 1, 2, 25 and 31 give fixed names; code 12 gives the type element's own text.
        Assert.Equal({"SD-TV", "Radio", "HD-TV", "HEVC-DTV", "teletext"}, {fromCode("1"), fromCode("2"), fromCode("25"), fromCode("31"), fromCode("12")})
    End Sub

End Class

''' <summary>
''' Builds channel lists for one module and converts channel lists between M3U playlists, a grid, a
''' table and a channel-map XML. EdgeDescrambler takes its status and settings XML roots from the
''' module base when constructed, and its properties pair elements from those roots by their num
''' attribute each time they are read. M3UObject is filled either by LoadM3U, which parses line
''' pairs from a file, or by ProcessDataGridView. Both then regenerate the playlist lines and the
''' XML from m_services, which ToTable also reads.
''' </summary>
Public Class EdgeDescrambler
	Inherits HelperInterfaces.ChannelBaseFields

	Public ReadOnly Property MB As TalvirioModuleBase

	Public ReadOnly Property Inputs As List(Of SingleChannelInputIPRX)
		Get
			Dim inpEls = m_rootSettings?.Elements("ip_receive").Elements("ip_rx")
			Dim statChEls = m_rootStatus?.Elements("ip_rx").Elements("channel")
			If inpEls?.Count = 0 OrElse statChEls?.Count = 0 Then Return Nothing
			' Pairs every settings ip_rx with every status channel and keeps only pairs whose num
			' attributes are equal. For example, settings nums 1,2 and status nums 2,3 yield one
			' input, for num 2, and a duplicated num yields one input per matching pair.
			Return inpEls.SelectMany(Function(setEl As XElement) statChEls, Function(setEl As XElement, statEl As XElement) New With {.setEl = setEl, .statEl = statEl}).
				Where(Function(c) c.setEl.@num = c.statEl.@num).
				Select(Function(c) New SingleChannelInputIPRX(c.statEl, c.setEl))?.ToList
		End Get
	End Property

	Public ReadOnly Property IpOutputs As List(Of SingleChannelOutputIPTX)
		Get
			Dim chEls = m_rootStatus?.Elements("ip_tx").Elements("channel")
			If chEls Is Nothing OrElse chEls.Count = 0 Then Return Nothing
			' Joins status channels with every ip_tx element anywhere under settings by num. Each
			' matched output also reads DeviceName and ManagementIP from MB, so a matched pair
			' needs a non-null module base.
			Return chEls.SelectMany(Function(ch As XElement) m_rootSettings?.Descendants("ip_tx"), Function(ch As XElement, iptx As XElement) New With {.ch = ch, .iptx = iptx}).
				Where(Function(c) c.ch.@num = c.iptx.@num).
				Select(Function(c) New SingleChannelOutputIPTX(c.ch, c.iptx, MB.DeviceName, MB.ManagementIP)).ToList
		End Get
	End Property

	Public Sub New(ByVal moduleBase As TalvirioModuleBase)
		MB = moduleBase
		' Falls back to an empty element so the property queries find no elements instead of
		' starting from a null root.
		Me.m_rootStatus = If(MB?.m_rootStatus, <test/>)
		Me.m_rootSettings = If(MB?.m_rootSettings, <test/>)
	End Sub

End Class

Public Class M3UObject
	Private Const m_line0 As String = "#EXTM3U"
	Private Const m_formatSatip As String = "#EXTINF:0,{0}. {1}{2}{3}://{4}:{5}?stype={6}&onid={7}&tsid={8}&svcid={9}"
	Private Const m_formatTvip As String = "#EXTINF:0,{0}. {1}{2}{3}://{4}:{5}"

	Private m_patternNumAlias As String = "#EXTINF:\d,(?<number>\d{0,3}).\b(?<servicename>.+?)$"
	Private m_patternTvip As String = "(?<protocol>rtp|udp)://(?<ip>\d{1,3}.\d{1,3}.\d{1,3}.\d{1,3}):(?<port>\d{1,5})$"
	Private m_patternSatip As String = "(?<protocol>rtp|udp)://(?<ip>\d{1,3}.\d{1,3}.\d{1,3}.\d{1,3}):(?<port>\d{1,5})([?]stype=(?<stype>\d{1,2})&onid=(?<onid>\d{0,5})&tsid=(?<tsid>\d{0,5})&svcid=(?<sid>\d{0,5}))*?$"

	Private m_m3uLines As List(Of String)
	Private m_satip As List(Of String)
	Private m_tvip As List(Of String)
	Private m_satipServices As List(Of M3UService)
	Private m_tvipServices As List(Of M3UService)

	Private m_services As List(Of M3UService)
	Private m_philipsXml As XDocument
	Private num As Integer

	Public ReadOnly Property SatipText As String
		Get
			' Lines are joined with CRLF, and the result is an empty string until a playlist has
			' been generated.
			Return If(m_satip IsNot Nothing, String.Join(vbCrLf, m_satip), "")
		End Get
	End Property
	Public ReadOnly Property TvipText As String
		Get
			Return If(m_tvip IsNot Nothing, String.Join(vbCrLf, m_tvip), "")
		End Get
	End Property
	Public ReadOnly Property Services As List(Of M3UService)
		Get
			Return m_services
		End Get
	End Property

	Public ReadOnly Property PhilipsXML As XDocument
		Get
			Return m_philipsXml
		End Get
	End Property

	''' <summary>
	''' Every rejection shows a message and returns before the services, playlists or XML are
	''' rebuilt.
	''' </summary>
	Public Sub LoadM3U()
		Dim ofd As New OpenFileDialog With {
			.Title = "Load M3U file",
			.DefaultExt = "m3u",
			.Filter = "M3U files|*.m3u",
			.RestoreDirectory = True
		}
		If ofd.ShowDialog <> DialogResult.OK Then
			ofd.Dispose()
			Return
		End If
		Dim path = ofd.FileName
		ofd.Dispose()
		If IO.File.Exists(path) Then
			Dim fi As New IO.FileInfo(path)
			If fi.Length > 200000 Then
				MsgBox("File is too big!", vbExclamation)
				Return
			End If
			Dim allLines = IO.File.ReadAllLines(path)
			m_m3uLines = allLines.ToList
			' This counts raw lines, which are two per service plus the header, so the line limit
			' corresponds roughly to the stated service maximum.
			If m_m3uLines.Count > 2000 Then
				MsgBox("Too many services included! Maximum: 999", vbExclamation)
				Return
			End If
			If m_m3uLines Is Nothing OrElse m_m3uLines.Count = 0 OrElse m_m3uLines(0) <> m_line0 Then
				MsgBox("Loaded file empty / invalid", vbCritical)
				Return
			End If

			CalculateServicesFromStringLines()
			CalculateM3UStringsFromServices()
		End If
	End Sub

	Private Sub CalculateServicesFromStringLines()
		If m_m3uLines Is Nothing OrElse m_m3uLines.Count = 0 Then Return
		m_services = New List(Of M3UService)
		Dim inf As String
		Dim link As String
		' Slides over each adjacent pair after the header, so each line is tried both as an info
		' line and as a link line, and IsValid decides which pairs are kept. With 5 lines, i runs
		' from 1 to 3, giving pairs (1,2), (2,3) and (3,4).
		For i = 1 To m_m3uLines.Count - 2
			inf = m_m3uLines(i)
			link = m_m3uLines(i + 1)
			Dim serv As New M3UService(inf, link)
			If serv?.IsValid Then
				m_services.Add(serv)

			End If
		Next
	End Sub

	Private Sub CalculateM3UStringsFromServices()
		' With no services, the playlists keep only their header and the channel XML no channel.
		If m_services Is Nothing Then Return
		' Both lists restart from the header, so regenerating replaces earlier output instead of
		' appending to it.
		m_satip = {m_line0}.ToList
		m_tvip = {m_line0}.ToList
		num = 0

		m_philipsXml =
			<?xml version="1.0" encoding="UTF-8"?>
			<TvContents>
				<SchemaVersion MajorVerNo="2" MinorVerNo="0"/>
				<ChannelMap>
					<%= From serv In m_services
						Select <Channel>
								   <Multicast url=<%= $"multicast://{serv.IPAddress}:{serv.Port}/0/0/0/VBR" %>><%= "" %></Multicast>
								   <Setup presetnumber=<%= serv.Number %> name=<%= serv.Alias %> blank="0" skip="0" FreePKG="0" PayPKG1="0" PayPKG2="0" logo="" TTV1="0" TTV2="0" TTV3="0" TTV4="0" TTV5="0" TTV6="0" TTV7="0" TTV8="0" TTV9="0" TTV10="0"><%= "" %></Setup>
							   </Channel>
					%>
				</ChannelMap>
			</TvContents>

		For Each serv In m_services
			' SAT>IP services appear in both playlists, and all other services appear only in the
			' TV-IP playlist.
			If serv.IsSatip Then
				m_satip.Add(serv.StringLineSatip)
				m_tvip.Add(serv.StringLineTvip)
			Else
				m_tvip.Add(serv.StringLineTvip)
			End If
		Next
	End Sub

	Public Sub ProcessDataGridView(ByVal dgv As DataGridView)
		m_services = New List(Of M3UService)
		Dim lines As New List(Of String) From {m_line0}
		Dim cInd = "A"
		' Side B columns are used only when IP A is hidden and IP B is visible; otherwise side A
		' is used.
		If Not dgv.Columns("IP A").Visible And dgv.Columns("IP B").Visible Then cInd = "B"
		For Each r As DataGridViewRow In dgv.Rows
			' The grid's last row is never read.
			If r.Index = dgv.Rows.Count - 1 Then Exit For
			Dim nr = r.Cells("Nr").Value.ToString
			' Commas are replaced because #EXTINF uses a comma to separate the duration from the
			' title.
			Dim sname = r.Cells("Name").Value.ToString.Replace(",", ".")
			Dim proto = r.Cells("Protocol").Value.ToString
			Dim sip = r.Cells($"IP {cInd}").Value.ToString
			Dim sport = r.Cells($"Port {cInd}").Value.ToString
			Dim sstat = r.Cells($"Status {cInd}").Value.ToString
			If sstat <> "off" AndAlso sstat <> "error" Then
				Dim sstype = r.Cells("ServiceType").Value.ToString
				Dim sonid = r.Cells("ONID").Value.ToString
				Dim stsid = r.Cells("TSID").Value.ToString
				Dim ssid = r.Cells("SID").Value.ToString
				Dim service = New M3UService
				' If a cell does not parse, TryParse leaves the field at 0.
				Integer.TryParse(nr, service.Number)
				service.Alias = sname
				service.Protocol = proto
				service.IPAddress = sip
				Integer.TryParse(sport, service.Port)
				Integer.TryParse(sstype, service.SType)
				Integer.TryParse(sonid, service.ONID)
				Integer.TryParse(stsid, service.TSID)
				Integer.TryParse(ssid, service.SID)
				' Every row that is kept is marked SAT>IP, so it reaches both playlists.
				service.IsSatip = True
				m_services.Add(service)
			End If

		Next

		CalculateM3UStringsFromServices()


	End Sub

	Public Function ToTable() As DataTable
		Dim dt = HelperFunctions.CreateEmptyTableSPTS()
		' With no services, the empty table keeps its column layout.
		If m_services Is Nothing OrElse m_services.Count < 1 Then Return dt
		For Each serv In m_services
			Dim row = dt.NewRow
			With serv
				row("Nr") = .Number
				row("Name") = .Alias
				row("Protocol") = .Protocol.ToString
				row("IP A") = .IPAddress
				row("Port A") = .Port
				row("Status A") = "ok"
				row("IP B") = "0.0.0.0"
				row("Port B") = 0
				row("Status B") = "off"
				row("TSID") = .TSID
				row("ONID") = .ONID
				row("SID") = .SID
				row("ServiceType") = .SType
				row("Device") = "n.a"
				row("Device IP") = "n.a"
			End With
			dt.Rows.Add(row)
		Next


		Return dt
	End Function

	Public Sub New()
	End Sub

End Class

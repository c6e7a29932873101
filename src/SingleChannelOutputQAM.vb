' Presents one QAM output channel as read-only properties, recomputed on each access from its
' settings and status XML. It also links the output back to an IP input: the input whose full
' alias equals this output's supplies the included services and the main and backup source
' addresses. Failed lookups do not throw; they return Nothing or a single "n.a." entry.
Imports System.Text.RegularExpressions

Public Class SingleChannelOutputQAM
    Inherits SingleChannelBaseOutputRFNew

    Public ReadOnly Property AliasFull As String
        Get
            Return Me.m_statChan.Elements("alias").Value
        End Get
    End Property

    Public ReadOnly Property [Alias] As String
        Get
            Dim result As String = Me.AliasFull
            If Not String.IsNullOrEmpty(result) Then
                Dim matchgroups = Regex.Match(result, "(.*?), ([^,]+)")
                If matchgroups.Success Then
                    ' Swaps the parts around the first comma-space, so "Main, News" becomes "News
                    ' (Main)". For "A, B, C" the result is "B (A)", because the second group stops
                    ' at the next comma.
                    result = String.Format("{0} ({1})", matchgroups.Groups(2).Value, matchgroups.Groups(1).Value)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency As Double
        Get
            Dim result As Double
            Double.TryParse(Me.m_settChan.Elements("output").Elements("carrier_frequency").Value, g_style, g_culture, result)
            Return result
        End Get
    End Property

    Public ReadOnly Property QAMOrder As Integer
        Get
            Dim result As Integer
            Integer.TryParse(Me.m_settChan.Elements("parameter").Elements("qam_order").Value, result)
            Return result
        End Get
    End Property

    Public ReadOnly Property Symbolrate As Integer
        Get
            Dim result As Double = 0
            Double.TryParse(Me.m_settChan.Elements("parameter").Elements("symbol_rate").Value, g_style, g_culture, result)
            ' Scales the parsed value by 1000 and rounds it to Integer, so "6.9" becomes 6900.
            ' Unparsable text gives 0.
            Return CInt(result * 1000)
        End Get
    End Property

    Public ReadOnly Property Modulation As String
        Get
            Return Me.m_statChan.Elements("modulation").Value
        End Get
    End Property

    Public ReadOnly Property Standard As String
        Get
            Dim result As String = Me.m_settChan.Elements("parameter").Elements("standard").Value
            ' A standard of "0" falls back to the modulation text reported in status.
            If result = "0" Then result = Me.Modulation
            Return result
        End Get
    End Property

    Public ReadOnly Property TSID As Integer
        Get
            Dim result As Integer
            Me.m_statChan.Elements("tsid").ToInteger(result)
            Return result
        End Get
    End Property

    Public ReadOnly Property ONID As Integer
        Get
            Dim result As Integer
            Me.m_statChan.Elements("onid").ToInteger(result)
            Return result
        End Get
    End Property

    Public ReadOnly Property Services As List(Of SingleChannelInputIPRX.IncludedService)
        Get
            Return Me.GetServices()
        End Get
    End Property

    Private Function GetServices() As List(Of SingleChannelInputIPRX.IncludedService)
        Try
            ' Each status input channel is wrapped with this output's settings element. The first
            ' one whose full alias equals this output's is chosen.
            Dim allchannels = Me.m_rootStatus?.Elements("ip_rx").Elements("channel")?.Select(Function(el) New SingleChannelInputIPRX(el, Me.m_settChan))
            Dim singlechannel = allchannels?.Where(Function(el) el.AliasFull = Me.AliasFull).First()
            ' First throws when no alias matches, and a missing status root leaves singlechannel
            ' as Nothing so this access throws. Both cases are logged to the console and return
            ' Nothing.
            Return singlechannel.IncludedServices
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        End Try
    End Function

    Private Function GetServicesU159() As IEnumerable(Of SingleOutputService)
        Dim outputs = Me.m_rootStatus?.Elements("actual_output_overview").Elements("outputs").Elements("list")
        If outputs IsNot Nothing Then
            For Each single_output In outputs
                Dim singlefreq As Double
                Double.TryParse(single_output.Elements("rf_frequency").Value, singlefreq)
                ' Needs an exact Double match with Frequency. The returned sequence is lazy.
                ' Nothing is returned when no entry matches or the status root is absent.
                If singlefreq = Me.Frequency Then
                    Return single_output.Elements("services").Elements("list").Select(Function(el) New SingleOutputService(el))
                End If
            Next
        End If
        Return Nothing
    End Function

    Public ReadOnly Property SourcesMain As List(Of String)
        Get
            Return Me.GetSources(True)
        End Get
    End Property

    Public ReadOnly Property SourcesBackup As List(Of String)
        Get
            Return Me.GetSources(False)
        End Get
    End Property

    Sub New(ByVal statChannel As XElement, ByVal settChannel As XElement)
        MyBase.New(statChannel, settChannel)
    End Sub

    Private Function GetSources(Optional ByVal usedmain As Boolean = True) As List(Of String)
        Try
            Dim setChannels = Me.m_rootSettings?.Elements("ip_receive").Elements("ip_rx")
            Dim statChannels = Me.m_rootStatus?.Elements("ip_rx").Elements("channel")
            ' An empty list returns the placeholder before First can throw.
            If setChannels?.Count = 0 OrElse statChannels?.Count = 0 Then Return New List(Of String) From {"n.a."}
            ' Pairs settings and status input channels whose num attributes are equal.
            Dim inputs = From setEl In setChannels, statEl In statChannels
                         Where setEl.@num = statEl.@num
                         Select New SingleChannelInputIPRX(statEl, setEl)
            Dim singlechannel = inputs?.Where(Function(el) el.AliasFull = Me.AliasFull).First()
            If usedmain Then
                ' IPsA holds the main sources and IPsB the backup ones. A Nothing list becomes the
                ' "n.a." placeholder.
                Return If(singlechannel.IPsA, New List(Of String) From {"n.a."})
            Else
                Return If(singlechannel.IPsB, New List(Of String) From {"n.a."})
            End If
        Catch ex As Exception
            ' Any failure, such as no matching alias, yields the placeholder instead of an
            ' exception.
            Return New List(Of String) From {"n.a."}
        End Try
    End Function

End Class

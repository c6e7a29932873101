''' <summary>
''' Gives read-only views of one QAM RF output channel, built from XML the class reads through
''' m_settChan (the channel's settings), m_rootStatus, m_rootSettings and m_tsmuxes. Numbers are
''' parsed with TryParse, so a missing or malformed value becomes zero or the enum default instead
''' of throwing. The frequency in MHz is the key that links the channel to an entry in the status
''' "actual_output_overview", both for Services and ActualOutput. The TS multiplex picked by the
''' channel's ts_no drives UsedInputsMain and UsedInputsBackup, which resolve its rx_id references
''' to ip_receiver entries under ip_rx. Nothing is cached, so each property access searches the XML
''' again.
''' </summary>
Public Class SingleChannelOutputQAM159
    Inherits SingleChannelBaseOutputRFNew

    Public ReadOnly Property QAMOrder As Integer
        Get
            Dim i As Integer = 0
            ' Strips the "QAM" prefix, so "QAM256" and "256" both give 256; anything else gives 0.
            Integer.TryParse(m_settChan?.Elements("bits_per_symbol")?.Value?.Replace("QAM", ""), i)
            Return i
        End Get
    End Property

    Public ReadOnly Property GlobalRF As HelperEnum.StateOnOff
        Get
            Dim state As HelperEnum.StateOnOff
            ' rf_on sits two levels above the channel element; an unparsable value leaves the
            ' enum's default.
            [Enum].TryParse(m_settChan.Parent?.Parent?.Elements("rf_on")?.Value, state)
            Return state
        End Get
    End Property

    Public ReadOnly Property Frequency As Double
        Get
            Dim freq As Double = 0.0
            Double.TryParse(m_settChan?.Elements("freq")?.Value, freq)

            ' Converts Hz to MHz, e.g. 474000000 becomes 474; the Services matching below depends
            ' on this same scaling.
            Return freq / 1000000
        End Get
    End Property

    Public ReadOnly Property ID As String
        Get
            Return m_settChan?.Elements("id")?.Value
        End Get
    End Property
    Public ReadOnly Property Symbolrate As Double
        Get
            Dim rate As Integer = 0
            Integer.TryParse(m_settChan?.Elements("symbol_rate")?.Value, rate)
            ' The / operator returns a Double, so 6952000 becomes 6952 (thousands of symbols per
            ' second).
            Return rate / 1000
        End Get
    End Property
    Public ReadOnly Property AlreadyExist As Boolean
        Get
            For Each existingFrequency In m_settChan.Parent.Descendants("freq")
                ' Frequencies are compared as text, so values that are equal as numbers but
                ' written differently don't count as duplicates.
                If m_settChan.Elements("freq").Value = existingFrequency.Value Then
                    ' The id check skips this channel's own entry, so only a different sibling
                    ' with the same frequency returns True.
                    If m_settChan?.Elements("id")?.Value <> existingFrequency?.Parent.Elements("id")?.Value Then
                        Return True
                    End If
                End If
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property Services As IEnumerable(Of SingleOutputService)
        Get
            Dim outputs As IEnumerable(Of XElement) = m_rootStatus?.Elements("actual_output_overview").Elements("outputs").Elements("list")
            If outputs IsNot Nothing Then
                For Each output In outputs
                    Dim freq As Double = 0.0
                    Double.TryParse(output.Elements("rf_frequency").Value, freq)
                    freq /= 1000000
                    ' Exact Double equality is used, so both sides must come from the same
                    ' division; the first matching output wins.
                    If freq = Frequency Then
                        ' Select is lazy: a SingleOutputService is built each time the result is
                        ' enumerated. When no output matches, the property returns Nothing, not an
                        ' empty sequence.
                        Return output.Elements("services").Elements("list").Select(Function(el) New SingleOutputService(el))
                    End If
                Next
            End If
            Return Nothing
        End Get
    End Property
    Private Function GetActualOutput() As SingleActualOutputU159
        Dim outputs As IEnumerable(Of XElement) = m_rootStatus?.Elements("actual_output_overview").Elements("outputs").Elements("list")
        If outputs IsNot Nothing Then
            For Each output In outputs
                Dim actualOutput As New SingleActualOutputU159(output)
                If actualOutput.Frequency = Frequency Then
                    Return actualOutput
                End If
            Next
        End If
        Return Nothing
    End Function
    Public ReadOnly Property ActualOutput As SingleActualOutputU159
        Get
            ' Each read runs the search again, so keep the result in a local variable if you use
            ' it more than once.
            Return GetActualOutput()
        End Get
    End Property

    Public ReadOnly Property UsedTSAlias As SingleTSMultiplexU159
        Get
            ' The ids are compared as strings. Count and then First enumerate the query twice,
            ' which builds the wrapper objects twice.
            Dim aliases = m_tsmuxes.Where(Function(ts) ts.Elements("id").Value = m_settChan?.Elements("ts_no")?.Value).Select(Function(ts) New SingleTSMultiplexU159(ts))
            Return If(aliases.Count > 0, aliases?.First, Nothing)
        End Get
    End Property
    Public ReadOnly Property UsedInputsMain As List(Of UsedIPInput)
        Get
            If UsedTSAlias IsNot Nothing Then
                ' Main inputs are rx_id elements whose grandparent has num "1". Each one is
                ' cross-joined with every ip_receiver and only matching ids are kept, so a
                ' repeated rx_id gives repeated entries. The result is an empty list when nothing
                ' matches and Nothing only when there is no alias.
                Dim ipinputs = UsedTSAlias?._tsoutput.Descendants("rx_id").Where(Function(rx) rx.Parent?.Parent?.@num = "1").SelectMany(Function(rx) m_rootSettings.Elements("ip_rx").Descendants("ip_receiver"), Function(rx, iprx) New With {rx, iprx}).Where(Function(c) c.rx.Value = c.iprx.Elements("id").Value).Select(Function(c) New UsedIPInput(c.iprx))
                Return ipinputs.ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property UsedInputsBackup As List(Of UsedIPInput)
        Get
            If UsedTSAlias IsNot Nothing Then
                ' A missing num compares as an empty string, which is not "1", so such rx_id
                ' elements count as backup.
                Dim ipinputs = UsedTSAlias._tsoutput.Descendants("rx_id").Where(Function(rx) rx.Parent?.Parent?.@num <> "1").SelectMany(Function(rx) m_rootSettings.Elements("ip_rx").Descendants("ip_receiver"), Function(rx, iprx) New With {rx, iprx}).Where(Function(c) c.rx.Value = c.iprx.Elements("id").Value).Select(Function(c) New UsedIPInput(c.iprx))
                Return ipinputs.ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Sub New(ByVal statChannel As XElement, ByVal settChannel As XElement)
        MyBase.New(statChannel, settChannel)
    End Sub
    Public Class UsedIPInput
        Public ReadOnly Property ID As String
            Get
                Return _ID
            End Get
        End Property

        Public ReadOnly Property IPDest As String
            Get
                Return _IPDest
            End Get
        End Property
        Public ReadOnly Property IPPort As Integer
            Get
                Return _IPPort
            End Get
        End Property
        Public ReadOnly Property Dataport As HelperEnum.Dataport
            Get
                Return _Dataport
            End Get
        End Property
        Public ReadOnly Property [Alias] As String
            Get
                Return _Alias
            End Get
        End Property

        Private _ID As String
        Private _IPDest As String
        Private _IPPort As Integer
        Private _Dataport As HelperEnum.Dataport
        Private _Alias As String
        ''' <summary>
        ''' Hidden so that an instance can only be created from a receiver element.
        ''' </summary>
        Private Sub New()
        End Sub
        Public Sub New(ByVal ipreceiverElemSett As XElement)
            With ipreceiverElemSett
                _ID = .Elements("id").Value
                _IPDest = .Elements("destination").Value
                ' A port that fails to parse leaves 0.
                Integer.TryParse(.Elements("port").Value, _IPPort)
                _Alias = .Elements("alias").Value
                ' The same grandparent num that splits main from backup sets the data port here.
                [Enum].TryParse(.Parent.Parent.@num, _Dataport)
            End With
        End Sub

    End Class


End Class

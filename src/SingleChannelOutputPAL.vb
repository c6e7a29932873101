''' <summary>
''' Presents one PAL output channel as read-only values taken from a status element and a settings
''' element that the constructor hands to the base class. Integer and Double properties use TryParse
''' and ignore its result, so a missing or unparsable value reads as 0, while string properties give
''' the first matching child's text or Nothing. Alias trims the service name at its last comma, and
''' Type is the constant "PAL".
''' </summary>
Public Class SingleChannelOutputPAL
    Inherits SingleChannelBaseOutputRFNew

    Sub New(statChannel As XElement, settChannel As XElement)
        MyBase.New(statChannel, settChannel)
    End Sub

    Public ReadOnly Property SID As Integer
        Get
            Dim res As Integer
            ' sid, channel_name, service_name and the pid children are read from the status
            ' element, while the frequency and rf_on come from the settings element.
            Integer.TryParse(m_statChan.Elements("sid").Value, res)
            Return res
        End Get
    End Property
    Public ReadOnly Property Channel As String
        Get
            Return m_statChan.Elements("channel_name").Value
        End Get
    End Property
    Public ReadOnly Property Frequency As Double
        Get
            Dim res As Double
            Double.TryParse(m_settChan.Elements("picture_carrier_frequency").Value, g_style, g_culture, res)
            Return res
        End Get
    End Property
    Public ReadOnly Property [Alias] As String
        Get
            Dim s As String = m_statChan.Elements("service_name").Value
            Dim i As Integer = If(s?.LastIndexOf(","), -1)
            ' Keeps only the text before the last comma, so "Minimax, HD" gives "Minimax". The i >
            ' 0 test leaves a string that starts with a comma unchanged, and a missing name Nothing.
            If i > 0 Then
                s = s.Substring(0, i)
            End If
            Return s
        End Get
    End Property


    'PAL stuff
    Public ReadOnly Property Modulation As String
        Get
            Return m_statChan.Elements("modulation").Value
        End Get
    End Property
    Public ReadOnly Property PCR As Integer
        Get
            Dim res As Integer
            ' The PID values are nested under a pid element; if it or the named child is missing,
            ' Value is Nothing and TryParse leaves 0.
            Integer.TryParse(m_statChan.Elements("pid").Elements("pcr").Value, res)
            Return res
        End Get
    End Property
    Public ReadOnly Property VPID As Integer
        Get
            Dim res As Integer
            Integer.TryParse(m_statChan.Elements("pid").Elements("video").Value, res)
            Return res
        End Get
    End Property
    Public ReadOnly Property A1PID As Integer
        Get
            Dim res As Integer
            Integer.TryParse(m_statChan.Elements("pid").Elements("audio_a").Value, res)
            Return res
        End Get
    End Property
    Public ReadOnly Property A2PID As Integer
        Get
            Dim res As Integer
            Integer.TryParse(m_statChan.Elements("pid").Elements("audio_b").Value, res)
            Return res
        End Get
    End Property
    Public ReadOnly Property Enabled As Boolean
        Get
            ' Any value other than "on", including a missing rf_on element whose Value is Nothing,
            ' gives False.
            Return m_settChan.Elements("rf_on").Value = "on"
        End Get
    End Property
    Public ReadOnly Property Type As String
        Get
            Return "PAL"
        End Get
    End Property

End Class

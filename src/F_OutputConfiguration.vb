''' <summary>
''' Read-only typed views over XML elements that describe transport stream outputs and their
''' services. Each class keeps the element it was built from and parses child elements or attributes
''' on every property read. SingleActualOutputU159 builds an ActualOutputService for each
''' services/list child and returns them sorted by service ID. Missing elements yield Nothing for
''' strings, and missing or unparsable numbers yield 0 because a failed TryParse leaves the default.
''' </summary>
Public Class SingleTSMultiplexU159

    Public ReadOnly _tsoutput As XElement

    Public ReadOnly Property Number() As Integer
        Get
            Dim intTag As Integer
            ' A missing num attribute gives Nothing, so TryParse fails and 0 is returned; "12"
            ' gives 12.
            Integer.TryParse(_tsoutput?.@num, intTag)
            Return intTag
        End Get
    End Property

    Public ReadOnly Property ID() As String
        Get
            ' Returns the value of the first id child, or Nothing when there is none.
            Return _tsoutput?.Elements("id").Value
        End Get
    End Property

    Public ReadOnly Property [Alias]() As String
        Get
            Return _tsoutput?.Elements("alias").Value
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Sub New(tsoutput As XElement)

        ' The placeholder has no children or attributes, so Number returns 0 and ID and Alias
        ' return Nothing instead of throwing.
        If tsoutput Is Nothing Then
            _tsoutput = New XElement("test")
        Else
            _tsoutput = tsoutput
        End If

    End Sub

End Class
    Public Class SingleActualOutputU159

        Private m_listElemOutputs As XElement

        Public ReadOnly Property ID() As String
            Get
                Return m_listElemOutputs.Elements("id").Value
            End Get
        End Property

        Public ReadOnly Property TSID() As Integer
            Get
                Dim intTag As Integer
                Integer.TryParse(m_listElemOutputs.Elements("ts_id").Value, intTag)
                Return intTag
            End Get
        End Property

        Public ReadOnly Property ONID() As Integer
            Get
                Dim intTag As Integer
                Integer.TryParse(m_listElemOutputs.Elements("on_id").Value, intTag)
                Return intTag
            End Get
        End Property

        Public ReadOnly Property RFAlias() As String
            Get
                Return m_listElemOutputs.Elements("rf_alias").Value
            End Get
        End Property

        Public ReadOnly Property Frequency() As Double
            Get
                Dim freq As Double
                ' Dots are removed before parsing and the result is divided by a million, so
                ' "474.000.000" becomes 474000000 and then 474. A missing rf_frequency gives
                ' Nothing through ?., TryParse fails and 0 is returned.
                Double.TryParse(m_listElemOutputs.Elements("rf_frequency").Value?.Replace(".", ""), freq)
                Return freq / 1000000
            End Get
        End Property

        Public ReadOnly Property IncludedServices() As Generic.List(Of ActualOutputService)
            Get
                ' Collects the list elements under every services child, in document order.
                Dim listServices = m_listElemOutputs.Elements("services").Elements("list")
                ' New ActualOutputService objects are built on each read. Services whose id does
                ' not parse sort as SID 0, ahead of positive IDs, and equal SIDs keep document
                ' order.
                Dim returnList = From elem In listServices
                                 Let service = New ActualOutputService(elem)
                                 Order By service.SID
                                 Select service


                If returnList IsNot Nothing Then
                    Return returnList.ToList
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Private Sub New()
        End Sub


        Public Sub New(listElementOutputs As XElement)
            m_listElemOutputs = listElementOutputs
            ' Nothing is replaced by an element named "empty", so the getters can read it without
            ' a null check.
            If m_listElemOutputs Is Nothing Then
                m_listElemOutputs = New XElement("empty")
            End If
        End Sub
    End Class
Public Class ActualOutputService

    Private m_listElemservices As XElement

    Public ReadOnly Property SID() As Integer
        Get
            Dim intTag As Integer
            Integer.TryParse(m_listElemservices.Elements("id").Value, intTag)
            Return intTag
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return m_listElemservices.Elements("name").Value
        End Get
    End Property

    Public ReadOnly Property Provider() As String
        Get
            Return m_listElemservices.Elements("provider").Value
        End Get
    End Property

    Public ReadOnly Property SType() As String
        Get
            Return m_listElemservices.Elements("type").Value
        End Get
    End Property

    Public ReadOnly Property STypeDescription() As String
        Get
            Return m_listElemservices.Elements("type_description").Value
        End Get
    End Property

    Public ReadOnly Property ServiceString() As String
        Get
            ' For example, Name "News", SID 101 and SType "tv" give "News   (SID: 101; Type: tv)",
            ' with three spaces before the parenthesis.
            Return String.Format("{0}   (SID: {1}; Type: {2})", Name, SID, SType)
        End Get
    End Property

    Public ReadOnly Property IsRunning() As Boolean
        Get
            ' Only an exact "running" counts; a missing running_status element gives False.
            Return m_listElemservices.Elements("running_status").Value = "running"
        End Get
    End Property

    Public ReadOnly Property IsRealService() As Boolean
        Get
            ' A service is real only when it is running and its type is none of the three listed
            ' names. A stopped service is never real, whatever its type.
            If IsRunning Then
                Select Case SType
                    Case "user defined", "data broadcast", "reserved"
                        Return False
                    Case Else
                        Return True
                End Select
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other classes, this one can be built without an element. Every string is then
    ''' Nothing, SID is 0 and IsRunning is False.
    ''' </summary>
    Public Sub New()
        m_listElemservices = New XElement("empty")
    End Sub

    Public Sub New(listElementServices As XElement)
        m_listElemservices = listElementServices
        If m_listElemservices Is Nothing Then
            m_listElemservices = New XElement("empty")
        End If
    End Sub
End Class

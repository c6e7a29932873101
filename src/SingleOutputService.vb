''' <summary>
''' Reads one output service from its XML element: its name, numeric id, type code, type description
''' and running status. ServiceString joins the first three for display.
''' </summary>
Public Class SingleOutputService
    Private m_serviceElement As XElement

    Private Sub New()
        ' hiding default constructor
    End Sub

    Sub New(serviceElement As XElement)
        ' With an empty element in place of Nothing, the getters read no children; the text
        ' properties then return Nothing and SID returns 0.
        m_serviceElement = If(serviceElement, <empty/>)
    End Sub

    Public ReadOnly Property [Alias] As String
        Get
            Return m_serviceElement.Elements("name").Value
        End Get
    End Property
    Public ReadOnly Property ServiceString As String
        Get
            ' For name "News", id 5 and type 1 this gives "News   (SID: 5; Type: 1)"; a missing id
            ' shows 0.
            Return $"{[Alias]}   (SID: {SID}; Type: {ServiceType})"
        End Get
    End Property
    Public ReadOnly Property SID As Integer
        Get
            Dim retval As Integer
            Integer.TryParse(m_serviceElement.Elements("id").Value, retval)
            Return retval
        End Get
    End Property
    Public ReadOnly Property ServiceType As String
        Get
            Return m_serviceElement.Elements("type").Value
        End Get
    End Property
    Public ReadOnly Property IsReal As Boolean
        Get
            Select Case ServiceType
                ' The type is compared as text, so only these exact codes count as real; a missing
                ' type is Nothing and gives False.
                Case "1", "2", "25", "31"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceDescription As String
        Get
            Return m_serviceElement.Elements("type_description").Value
        End Get
    End Property
    Public ReadOnly Property IsRunning As Boolean
        Get
            ' Only the exact text "running" gives True; any other value or a missing element gives
            ' False.
            Return m_serviceElement.Elements("running_status").Value = "running"
        End Get
    End Property
End Class

''' <summary>
''' Exposes one IP receiver as typed values read from a settings element and a matching status
''' element, parsed again on every read. Numeric and enum fields fall back to zero when their text
''' is missing or does not parse. The constructor also takes a settings root from
''' HelperExtensions.GetSpecifiedParent and collects the multiplex outputs under it, which UsedInTS
''' searches for this receiver's id, while IsDuplicate compares against the settings element's
''' siblings.
''' </summary>
Public Class SingleChannelInputU159
    Inherits HelperInterfaces.ChannelBaseFields
#Region "From Controller"
    ''' <summary>
    ''' Normally we just let LINQ figure out the Number, but for 48 we want to
    ''' switch it back and forth.
    ''' </summary>
    ''' <returns></returns>
    Public Property AlternatingNumber As Integer

#End Region

#Region "Settings Root Related"
    Public ReadOnly Property Number As Integer
        Get
            Dim c As Integer
            ' A missing num attribute or non-numeric text leaves c at 0, so callers cannot tell 0
            ' from a failed parse.
            Integer.TryParse(m_settChan.@num, c)
            Return c
        End Get
    End Property

    Public ReadOnly Property ID As String
        Get
            Return m_settChan.<id>.Value
        End Get
    End Property

    Public ReadOnly Property [Alias] As String
        Get
            Return m_settChan.<alias>.Value
        End Get
    End Property

    Public ReadOnly Property Destination As String
        Get
            Return m_settChan.<destination>.Value
        End Get
    End Property

    Public ReadOnly Property Port As Integer
        Get
            Dim c As Integer
            Integer.TryParse(m_settChan.<port>.Value, c)
            Return c
        End Get
    End Property

    Public ReadOnly Property Source As String
        Get
            Return m_settChan.<source>.Value
        End Get
    End Property

    Public ReadOnly Property VLAN As Integer
        Get
            Dim c As Integer
            Integer.TryParse(m_settChan.<vlan>.Value, c)
            Return c
        End Get
    End Property

    Public ReadOnly Property State As HelperEnum.StateIPRX
        Get
            Dim c As HelperEnum.StateIPRX
            ' Enum.TryParse accepts a member name or a number, is case-sensitive here, and leaves
            ' c at the zero value on failure.
            [Enum].TryParse(m_settChan.<state>.Value, c)
            Return c
        End Get
    End Property

    Public ReadOnly Property Dataport As HelperEnum.Dataport
        Get
            Dim c As HelperEnum.Dataport
            ' Read from the parent element's num attribute, so it depends on where this receiver
            ' sits in the settings tree; without a parent it is the zero value.
            [Enum].TryParse(m_settChan.Parent?.@num, c)
            Return c
        End Get
    End Property

#End Region

#Region "Status Root Related"
    Public ReadOnly Property TSType As HelperEnum.TSType
        Get
            Dim c As HelperEnum.TSType
            [Enum].TryParse(m_statChan.<mpts>.Value, c)
            Return c
        End Get
    End Property

    Public ReadOnly Property Protocol As HelperEnum.IPProtocol
        Get
            Dim c As HelperEnum.IPProtocol
            [Enum].TryParse(m_statChan.<rtp>.Value, c)
            Return c
        End Get
    End Property

    Public ReadOnly Property UsedInTS As List(Of SingleTSMultiplexU159)
        Get
            ' Each multiplex is emitted once per rx_id descendant equal to ID, so a multiplex
            ' listing this receiver twice appears twice.
            Dim usedMuxes = From ts In m_tsmuxes, rxid In ts...<rx_id>
                            Where rxid.Value = ID
                            Select New SingleTSMultiplexU159(ts)
            Return usedMuxes?.ToList
        End Get
    End Property

#End Region

    Public ReadOnly Property IsDuplicate As Boolean
        Get
            ' The key is destination and port joined by a colon; for destination A and port 5000
            ' it is A:5000, and a receiver lacking both elements gets just a colon.
            Dim dest As String = m_settChan.<destination>.Value & ":" & m_settChan.<port>.Value
            ' Every sibling element on both sides is checked, not only receivers, and the first
            ' equal key returns True.
            For Each pr In m_settChan.ElementsAfterSelf
                Dim d1 As String = pr.<destination>.Value & ":" & pr.<port>.Value
                If dest = d1 Then
                    Return True
                End If
            Next
            For Each pr In m_settChan.ElementsBeforeSelf
                Dim d1 As String = pr.<destination>.Value & ":" & pr.<port>.Value
                If dest = d1 Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

#Region "Constructor"
    ''' <summary>
    ''' Hides the parameterless constructor so an instance is always built from both elements.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Sub New(rxStat As XElement, rxSett As XElement)
        ' Nothing inputs become empty placeholder elements, so property reads give empty values or
        ' zero instead of throwing.
        m_statChan = If(rxStat, New XElement("test"))
        m_settChan = If(rxSett, New XElement("test"))
        ' Sets could fail if inputting this class randomly.
        Try
            m_rootSettings = HelperExtensions.GetSpecifiedParent(m_settChan, "settings", 10)
            ' With no settings root the multiplex list is empty, so UsedInTS returns an empty
            ' list.
            m_tsmuxes = If(m_rootSettings?...<ts_mux>...<output>, Enumerable.Empty(Of XElement))
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class

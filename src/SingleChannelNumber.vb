''' <summary>
''' Reads the channel number from the status num attribute, giving 0 when it is missing or not
''' numeric, and compares the status and settings num values.
''' </summary>
Public MustInherit Class SingleChannelNumber
    Inherits ChannelBaseFields

    Public ReadOnly Property Number As Integer
        Get
            Dim ret As Integer
            Integer.TryParse(m_statChan?.@num, ret)
            Return ret
        End Get
    End Property

    Public ReadOnly Property SameNumber As Boolean
        Get
            ' A missing status channel or attribute also equals an empty string here, so two
            ' absent num values give False.
            If m_statChan?.@num = "" Then
                Return False ' U115
            Else
                Return m_statChan?.@num = m_settChan?.@num
            End If
        End Get
    End Property

End Class

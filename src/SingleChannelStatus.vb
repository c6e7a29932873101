''' <summary>
''' Maps the status channel's status text onto StateOffErrorOk, treating ok-like words as ok unless
''' a ts_lock element disagrees.
''' </summary>
Public MustInherit Class SingleChannelStatus
    Inherits SingleChannelNumber

    Public ReadOnly Property Status As StateOffErrorOk
        Get
            Dim ret As StateOffErrorOk
            Select Case m_statChan?.Elements("status").Value
                Case "ok", "on", "locked"
                    Dim tsLock = m_statChan?.Elements("ts_lock").Value
                    ' Only a present, non-empty ts_lock other than "true" turns an ok status into
                    ' error; for example, status "locked" with ts_lock "false" gives error, while
                    ' no ts_lock element leaves it ok.
                    If Not String.IsNullOrEmpty(tsLock) AndAlso tsLock <> "true" Then
                        ret = StateOffErrorOk.error
                    Else
                        ret = StateOffErrorOk.ok
                    End If
                Case "error", "not locked", "frontend not locked"
                    ret = StateOffErrorOk.error
                Case "off"
                    ret = StateOffErrorOk.off
                ' A missing status element or channel also ends up here as unknown.
                Case Else
                    ret = StateOffErrorOk.unknown
            End Select
            Return ret
        End Get
    End Property

End Class

' Presents one FM output channel as read-only properties, recomputed on every access from two XML
' elements passed to the base constructor. The settings element supplies the enable state, service
' name, frequency and SID, and the status element supplies modulation. Nothing is cached, so each
' read reflects the current XML. Numeric properties return 0 when their text is missing or does
' not parse.
Imports System.Text.RegularExpressions

Public Class SingleChannelOutputFM
    Inherits SingleChannelBaseOutputRFNew

    Public ReadOnly Property Enabled As Boolean
        Get
            Return Me.m_settChan.Elements("output").Elements("ena").Value = "on"
        End Get
    End Property

    Public ReadOnly Property AliasFull As String
        Get
            Return Me.m_settChan.Elements("service").Elements("service_name").Value
        End Get
    End Property

    Public ReadOnly Property [Alias] As String
        Get
            Dim result As String = Me.AliasFull
            If Not String.IsNullOrEmpty(result) Then
                ' The lazy first group stops at the first comma-space, so "News, Extra, HD" yields
                ' "News". A name without ", " is returned whole.
                Dim matchgroups = Regex.Match(result, "(.*?), ([^,]+)")
                If matchgroups.Success Then
                    result = matchgroups.Groups(1).Value
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Frequency As Double
        Get
            Dim result As Double
            Double.TryParse(Me.m_settChan.Elements("output").Elements("freq").Value, g_style, g_culture, result)
            Return result
        End Get
    End Property

    Public ReadOnly Property Modulation As String
        Get
            Return Me.m_statChan.Elements("modulation").Value
        End Get
    End Property

    Public ReadOnly Property SID As Integer
        Get
            Dim result As Integer
            Integer.TryParse(Me.m_settChan.Elements("service").Elements("sid").Value, result)
            Return result
        End Get
    End Property

    Sub New(ByVal statChannel As XElement, ByVal settChannel As XElement)
        MyBase.New(statChannel, settChannel)
    End Sub

End Class

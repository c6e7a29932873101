' Presents one COFDM output channel as read-only values taken from a status element and a settings
' element that the constructor hands to the base class. Each property rereads the XML on every
' call, so nothing is cached. Services, SourcesMain and SourcesBackup also scan the root status
' and settings trees for ip_rx channels, build SingleChannelInputIPRX objects, and use the first
' whose AliasFull equals this channel's AliasFull.
Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

Public Class SingleChannelOutputCOFDM
    Inherits SingleChannelBaseOutputRFNew

    Sub New(statChannel As XElement, settChannel As XElement)
        MyBase.New(statChannel, settChannel)
    End Sub

    Public ReadOnly Property AliasFull As String
        Get
            ' The VB Value axis property returns the first alias element's text, or Nothing when
            ' the status element has none.
            Return m_statChan.Elements("alias").Value
        End Get
    End Property
    Public ReadOnly Property [Alias] As String
        Get
            Dim sRet As String = Me.AliasFull
            'transform 
            'from: Talvirio_01, Minimax
            'to:   Minimax (Talvirio_01)
            If String.IsNullOrEmpty(sRet) = False Then
                ' The pattern is unanchored and its first group is lazy, so only the first two
                ' comma parts are used: "A, B, C" gives "B (A)". Text without ", " stays as it is.
                Dim rxMatch As Match = Regex.Match(sRet, "(.*?), ([^,]+)")
                If rxMatch.Success Then sRet = $"{rxMatch.Groups(2).Value} ({rxMatch.Groups(1).Value})"
            End If

            Return sRet
        End Get
    End Property
    Public ReadOnly Property Frequency As Double
        Get

            Dim res As Double
            ' The TryParse result is ignored, so a missing output/carrier_frequency element or
            ' unparsable text returns 0 rather than failing.
            Double.TryParse(m_settChan.Elements("output").Elements("carrier_frequency").Value, g_style, g_culture, res)
            Return res

        End Get
    End Property
    Public ReadOnly Property Modulation As String
        Get
            Return m_statChan.Elements("modulation").Value
        End Get
    End Property
    Public ReadOnly Property Standard As String
        Get
            Dim result As String = m_settChan.Elements("parameter").Elements("standard").Value
            ' A standard setting of "0" defers to the status element's modulation text, so this
            ' value may come from either element.
            If result = "0" Then
                result = Me.Modulation
            End If

            Return result
        End Get
    End Property


    'modulation SECTION
    Public ReadOnly Property TSID As Integer
        Get
            Dim v As Integer
            m_statChan.Elements("tsid").ToInteger(v)
            Return v
        End Get
    End Property
    Public ReadOnly Property ONID As Integer
        Get
            Dim v As Integer
            m_statChan.Elements("onid").ToInteger(v)
            Return v
        End Get
    End Property

    'Each service / channel
    Public ReadOnly Property Services As List(Of SingleChannelInputIPRX.IncludedService)
        Get
            ' Can return Nothing when the status root is absent or no ip_rx channel has a matching
            ' alias, unlike the source lists, which fall back to "n.a.".
            Return Me.GetServices
        End Get
    End Property


    Private Function GetServices() As List(Of SingleChannelInputIPRX.IncludedService)
        ' Every status ip_rx channel is paired with this output's own settings element m_settChan,
        ' not with a matching ip_rx settings element as the source properties do.
        Dim inputs = m_rootStatus?.Elements("ip_rx").Elements("channel")?.Select(Function(el) New SingleChannelInputIPRX(el, m_settChan))

        Dim inp As SingleChannelInputIPRX = inputs?.Where(Function(el) el.AliasFull = Me.AliasFull).FirstOrDefault()

        Return inp?.IncludedServices
    End Function


    Public ReadOnly Property SourcesMain As List(Of String)
        Get
            Dim setEls = m_rootSettings?.Elements("ip_receive").Elements("ip_rx")
            Dim statEls = m_rootStatus?.Elements("ip_rx").Elements("channel")


            ' If either section is empty or absent, this returns a single "n.a." entry, so callers
            ' get a placeholder instead of an empty list.
            If If(setEls?.Count, 0) = 0 OrElse If(statEls?.Count, 0) = 0 Then
                Return New List(Of String) From {"n.a."}
            End If

            ' Cross join of settings ip_rx and status channel elements, kept only where their num
            ' attributes are equal; the SingleChannelInputIPRX constructor takes the status
            ' element first.
            Dim inputs = From setEl In setEls
                         From statEl In statEls
                         Where setEl.@num = statEl.@num
                         Select New SingleChannelInputIPRX(statEl, setEl)

            ' Matching uses the unreordered full alias, and when several inputs share it, the
            ' first in document order wins.
            Dim input As SingleChannelInputIPRX = inputs?.Where(Function(el) el.AliasFull = Me.AliasFull).FirstOrDefault()

            Dim resList = input?.IPsA

            ' No matching input, or an input whose IPsA is Nothing, yields the same single "n.a."
            ' placeholder as the empty-section case.
            If resList Is Nothing Then
                resList = New List(Of String)
                resList.Add("n.a.")
            End If


            Return resList
        End Get
    End Property

    ''' <summary>
    ''' Follows the same steps as SourcesMain, differing only in reading IPsB, so a change to the
    ''' matching rules needs making in both.
    ''' </summary>
    Public ReadOnly Property SourcesBackup As List(Of String)
        Get
            Dim setEls = m_rootSettings?.Elements("ip_receive").Elements("ip_rx")
            Dim statEls = m_rootStatus?.Elements("ip_rx").Elements("channel")

            If If(setEls?.Count, 0) = 0 OrElse If(statEls?.Count, 0) = 0 Then
                Return New List(Of String) From {"n.a."}
            End If

            Dim inputs = From setEl In setEls
                         From statEl In statEls
                         Where setEl.@num = statEl.@num
                         Select New SingleChannelInputIPRX(statEl, setEl)

            Dim input = inputs?.Where(Function(el) el.AliasFull = Me.AliasFull).FirstOrDefault()

            Dim resList = input?.IPsB

            If resList Is Nothing Then
                resList = New List(Of String)
                resList.Add("n.a.")
            End If


            Return resList
        End Get
    End Property
End Class

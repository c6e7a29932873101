' Wraps a status element and a settings element for one input channel and exposes their values as
' typed read-only properties. Every property reparses the XML each time it is read. The status
' data supplies the stream IDs, the display alias and the list of carried services, and each
' service element becomes an IncludedService. The settings data supplies the enable flag and,
' through a new BaseInputIPRX, the destination lists. BaseInputIPRX splits six interleaved
' destination slots into main and backup lists according to their priority values.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Public Class SingleChannelInputIPRX : Inherits SingleChannelStatus

#Region "Properties"
    Public ReadOnly Property TSID() As Integer
        Get
            Dim tmpInt As Integer
            ' A missing element or non-numeric text leaves tmpInt at 0, so an absent or unparsable
            ' value reads as 0. ONID below follows the same rule.
            Integer.TryParse(m_statChan.<tsid>.Value, tmpInt)
            Return tmpInt
        End Get
    End Property
    Public ReadOnly Property ONID() As Integer
        Get
            Dim tmpInt As Integer
            Integer.TryParse(m_statChan.<onid>.Value, tmpInt)
            Return tmpInt
        End Get
    End Property
    Public ReadOnly Property AliasFull() As String
        Get
            Return m_statChan.<alias>.Value
        End Get
    End Property
    Public ReadOnly Property [Alias]() As String
        Get
            Dim aliasName As String = AliasFull
            If Not String.IsNullOrEmpty(aliasName) Then
                ' The lazy first group stops at the first comma-space and the second group runs up
                ' to the next comma. So "A, B" becomes "B (A)", and "A, B, C" also becomes "B
                ' (A)", dropping the rest. Text without ", " is returned unchanged, and so are
                ' Nothing and empty strings.
                Dim rxMatch As Match = Regex.Match(aliasName, "(.*?), ([^,]+)")
                If rxMatch.Success Then
                    aliasName = String.Format("{0} ({1})", rxMatch.Groups(2).Value, rxMatch.Groups(1).Value)
                End If
            End If
            Return aliasName
        End Get
    End Property
    Public ReadOnly Property IncludedServices() As List(Of IncludedService)
        Get
            Dim services As New List(Of IncludedService)
            ' Descendants searches at every depth, so service elements nested anywhere under the
            ' status channel are included. A new list is built on each read.
            For Each element As XElement In m_statChan.Descendants("service")
                services.Add(New IncludedService(element))
            Next
            Return services
        End Get
    End Property
    Public ReadOnly Property Enabled() As Boolean
        Get
            ' Only the exact text "1" counts as enabled. A missing rx element gives Nothing, which
            ' compares unequal to "1".
            Return m_settChan.<rx>.Value = "1"
        End Get
    End Property
    Public ReadOnly Property BaseIPRX() As BaseInputIPRX
        Get
            ' A new BaseInputIPRX is built on each read, so IPsA and IPsB each parse the settings
            ' again.
            Return New BaseInputIPRX(m_settChan)
        End Get
    End Property
    Public ReadOnly Property IPsA() As List(Of String)
        Get
            ' This is Nothing, not an empty list, when no main slot has a priority above zero.
            ' IPsB behaves the same for backup slots.
            Return BaseIPRX.UsedMain
        End Get
    End Property
    Public ReadOnly Property IPsB() As List(Of String)
        Get
            Return BaseIPRX.UsedBackup
        End Get
    End Property


#End Region

#Region "Constructors"
    Private Sub New()
    End Sub

    Public Sub New(ByVal statchannelIPRX As XElement, ByVal settChannelIPRX As XElement)
        m_statChan = statchannelIPRX
        m_settChan = settChannelIPRX
    End Sub
#End Region

#Region "Class: BaseInputIPRX"
    ''' <summary>
    ''' Reads three main (A) and three backup (B) destination address and port pairs from a settings
    ''' element. It keeps, in UsedMain and UsedBackup, the "address:port" strings whose priority is
    ''' above zero.
    ''' </summary>
    Public Class BaseInputIPRX
#Region "Properties"
        Public Property DestA1() As String
        Public Property DestA2() As String
        Public Property DestA3() As String
        Public Property PortA1() As Integer
        Public Property PortA2() As Integer
        Public Property PortA3() As Integer

        Public Property DestB1() As String
        Public Property DestB2() As String
        Public Property DestB3() As String
        Public Property PortB1() As Integer
        Public Property PortB2() As Integer
        Public Property PortB3() As Integer

        Public Property UsedMain() As List(Of String)
        Public Property UsedBackup() As List(Of String)
#End Region
#Region "Constructors"
        ''' <summary>
        ''' Hidden so that callers outside the class must supply a settings element.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Sub New(ByVal settIprx As XElement)
            ' With Nothing, every property keeps its default value and both lists stay Nothing.
            If Not settIprx Is Nothing Then
                With settIprx
                    'elements
                    DestA1 = .<dest_ip>.Value
                    PortA1 = .<dest_port>.ToInteger()
                    DestA2 = .<dest_ip_secondary>.Value
                    PortA2 = .<dest_port_secondary>.ToInteger()
                    DestA3 = .<dest_ip_tertiary>.Value
                    PortA3 = .<dest_port_tertiary>.ToInteger()
                    DestB1 = .<dest_ip_b>.Value
                    PortB1 = .<dest_port_b>.ToInteger()
                    DestB2 = .<dest_ip_secondary_b>.Value
                    PortB2 = .<dest_port_secondary_b>.ToInteger()
                    DestB3 = .<dest_ip_tertiary_b>.Value
                    PortB3 = .<dest_port_tertiary_b>.ToInteger()
                    ' The slots are interleaved as A1, B1, A2, B2, A3, B3, so dest(i) pairs with
                    ' element prio(i+1) in the prio array below.
                    Dim dest() As String = {String.Format("{0}:{1}", DestA1, PortA1), String.Format("{0}:{1}", DestB1, PortB1),
                                            String.Format("{0}:{1}", DestA2, PortA2), String.Format("{0}:{1}", DestB2, PortB2),
                                            String.Format("{0}:{1}", DestA3, PortA3), String.Format("{0}:{1}", DestB3, PortB3)}
                    Dim prio() As Integer = {.<prio1>.ToInteger(), .<prio2>.ToInteger(), .<prio3>.ToInteger(),
                                             .<prio4>.ToInteger(), .<prio5>.ToInteger(), .<prio6>.ToInteger()}
                    Dim uMain As New List(Of String)
                    Dim uBackup As New List(Of String)
                    ' Even indexes go to the main list and odd indexes to the backup list, in slot
                    ' order. The size of a positive priority does not change the order. For
                    ' example, prio {1,0,2,1,0,0} gives UsedMain {A1, A2} and UsedBackup {B2}.
                    For i As Integer = 0 To prio.Count - 1
                        If prio(i) > 0 Then
                            Select Case i
                                Case 0, 2, 4
                                    uMain.Add(dest(i))
                                Case 1, 3, 5
                                    uBackup.Add(dest(i))
                            End Select
                        End If
                    Next
                    ' Lists are assigned only when non-empty, so a side with no positive priority
                    ' stays Nothing.
                    If uMain.Count > 0 Then UsedMain = uMain
                    If uBackup.Count > 0 Then UsedBackup = uBackup
                End With
            End If
        End Sub
#End Region
    End Class
#End Region 'End Class: BaseInputIPRX

#Region "Class: IncludedService"
    ''' <summary>
    ''' Holds one service element's ID, names and type code, with SType as a display label derived
    ''' from that code.
    ''' </summary>
    Public Class IncludedService

#Region "Properties"
        Public ReadOnly Property SID() As Integer
        Public ReadOnly Property Name() As String
        Public ReadOnly Property Provider() As String
        Public ReadOnly Property ServiceType() As HelperEnum.VideoTypeEnum
        Public ReadOnly Property SType() As String
#End Region

#Region "Constructors"
        Private Sub New()
        End Sub

        Public Sub New(ByVal serviceElement As XElement)
            If Not serviceElement Is Nothing Then
                With serviceElement
                    'attributes
                    Dim serviceTypeENum As HelperEnum.VideoTypeEnum
                    Dim dez As Integer
                    ' SID is 0 when the sid attribute is absent or not numeric.
                    Integer.TryParse(.@sid, SID)
                    'elements
                    Name = .<name>?.Value
                    Provider = .<provider_name>?.Value
                    ' The same dez attribute feeds both this enum parse and the integer used to
                    ' pick the label below. A missing or unparsable value leaves ServiceType at
                    ' the enum's zero value.
                    [Enum].TryParse(.<type>?.@dez, serviceTypeENum)
                    Me.ServiceType = serviceTypeENum
                    Integer.TryParse(.<type>?.@dez, dez)
                    ' The four labels written here are exactly the strings that
                    ' SingleChannelOutputIPTX.ServiceType maps back to enum values. Any other code
                    ' falls back to the raw text of the type element.
                    Select Case dez
                        Case HelperEnum.VideoTypeEnum.SD
                            Me.SType = "SD-TV"
                        Case HelperEnum.VideoTypeEnum.Radio
                            Me.SType = "Radio"
                        Case HelperEnum.VideoTypeEnum.HD
                            Me.SType = "HD-TV"
                        Case HelperEnum.VideoTypeEnum.UHD
                            Me.SType = "HEVC-DTV"
                        Case Else
                            Me.SType = .<type>.Value
                    End Select
                End With
            End If
        End Sub
#End Region

    End Class
#End Region 'End Class: IncludedService

End Class

''' <summary>
''' Builds the module's input and output channel lists by joining settings elements to status
''' elements that carry the same id text; both trees come from the module base given to the
''' constructor, and each property read reruns its query and creates new channel objects.
''' </summary>
Public Class EdgeQAM159
    Inherits HelperInterfaces.BaseFieldsNonController
    ' Inputs not in MB. Don't hijack MB's root elements.
    Public ReadOnly Property Inputs() As List(Of SingleChannelInputU159)
        Get
            Dim rxSetts = m_rootSettings?.<ip_rx>...<ip_receiver>
            If rxSetts IsNot Nothing Then
                ' Filtered cross join, so a receiver whose id occurs twice in the status tree
                ' yields two inputs.
                Dim rxInputs = From rxsett In rxSetts, rxstat In m_rootStatus?.<ip_rx>...<ip_receiver>
                               Where rxsett.<id>.Value = rxstat.<id>.Value
                               Select New SingleChannelInputU159(rxstat, rxsett)
                If rxInputs?.Count > 0 Then
                    Dim list = rxInputs.ToList
                    Dim i As Integer = 1
                    For Each channel In list
                        ' Numbers follow join order from 1, so three matched receivers get 1, 2
                        ' and 3.
                        channel.AlternatingNumber = i
                        i += 1
                    Next
                    Return list
                End If
            End If
            Return Nothing
        End Get
    End Property

    ' Outputs not in MB. Don't hijack MB's root elements.
    Public ReadOnly Property Outputs() As List(Of SingleChannelOutputQAM159)
        Get
            Dim rfStats = m_rootSettings.<rf_data>?.<rf_channel_list>?.<chan>
            If rfStats IsNot Nothing Then
                Dim rfOutputs = From settChan In rfStats, statChan In m_rootStatus?.<output>...<channel>
                                Where settChan.<id>.Value = statChan.<id>.Value
                                Let rfout = New SingleChannelOutputQAM159(statChan, settChan)
                                Order By rfout.Frequency
                                Select rfout
                ' When nothing matches this returns an empty list, unlike Inputs, which returns
                ' Nothing.
                Return rfOutputs?.ToList
            End If
            Return Nothing
        End Get
    End Property

    Sub New(moduleBase As TalvirioModuleBase)
        ' With no module base both roots become empty placeholder elements, so the properties
        ' query an empty tree instead of failing.
        MB = moduleBase
        ' MB may have IsNothing().
        m_rootStatus = If(MB?.m_rootStatus, New XElement("test"))
        m_rootSettings = If(MB?.m_rootSettings, New XElement("test"))
    End Sub
    Public ReadOnly Property MB As TalvirioModuleBase
End Class

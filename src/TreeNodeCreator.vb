''' <summary>
''' Builds the WinForms TreeNode hierarchy that shows a controller and each kind of edge module with
''' its inputs and outputs, colouring nodes by status. Each module method starts from
''' CreateNodeModuleBase and recolours that node by module status. It then appends an Input and an
''' Output branch built by the per-channel helpers. Colour is the only status passed upward: several
''' methods read a child's ForeColor after building it and turn the parent red, so a helper must set
''' Color.Red itself for that check to see it. The class holds no fields, so its methods can be
''' called in any order, and every node is made through the two CreateTreeNode overloads.
''' </summary>
Friend Class TreeNodeCreator

    ''' <summary>
    ''' Builds a fixed "U100-C" root whose children show the management IP, base and slot, and
    ''' software version; no colour is set, so the root takes the view's default.
    ''' </summary>
    Protected Friend Function CreateNodeController(ByVal ctrl As EdgeController) As TreeNode
        Dim tn = CreateTreeNode("U100-C", "Controller")

        tn.Nodes.Add(CreateTreeNode(ctrl.ManagementIP, "Management IP of U100-C"))
        ' Example: Base 1 and Slot 4 give the text "Base: 1 Slot: 4".
        tn.Nodes.Add(CreateTreeNode(String.Format("Base: {0} Slot: {1}", ctrl.Base, ctrl.Slot),
            "Base/Slot"))

        ' Only a missing version is skipped; an empty string still yields a bare "SW: " child.
        If ctrl.SW IsNot Nothing Then
            tn.Nodes.Add(CreateTreeNode("SW: " & ctrl.SW, "Software version"))
        End If

        Return tn
    End Function

    ''' <summary>
    ''' Returns the module-base node for a PAL module, with an Input branch of enabled IPRX channels
    ''' and an Output branch of PAL channels.
    ''' </summary>
    Protected Friend Function CreateNodePAL(ByVal pal As EdgePAL) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(pal.MB)

        ' Adds the module-node colour for error, warning and off on top of CreateNodeModuleBase,
        ' which colours only the status child on error and the module node on off; ok keeps the
        ' default.
        Select Case pal.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", "IPRX")
        ' The enabled check runs first so that a list of only disabled inputs gives the same grey,
        ' empty Input branch as a missing list.
        If pal.Inputs IsNot Nothing AndAlso pal.Inputs.Where(Function(iprx) iprx.Enabled).Count > 0 Then
            For Each iprx As SingleChannelInputIPRX In pal.Inputs
                If iprx.Enabled Then inputNode.Nodes.Add(CreateTreeNodeInputSingleIPRX(iprx))
            Next
        Else
            inputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode = CreateTreeNode("Output", "Outgoing PAL signals [MHz]")
        ' An off module greys the Output header even when outputs exist; each child still carries
        ' its own status colour.
        If pal.MB.ModuleStatus = HelperEnum.ModuleStatus.off Then outputNode.ForeColor = Color.Gray

        ' With Outputs Nothing, the null-conditional makes Count Nothing, and Nothing > 0 is not
        ' True, so the loop is skipped. Once one output is enabled, every output in the list is
        ' added, disabled ones included.
        If pal.Outputs?.Where(Function(rf) rf.Enabled).Count > 0 Then
            For Each palout As SingleChannelOutputPAL In pal.Outputs
                outputNode.Nodes.Add(CreateNodePALOutput(palout))
            Next
        End If
        mbNode.Nodes.Add(outputNode)

        Return mbNode
    End Function

    Protected Friend Function CreateNodePALOutput(ByVal output As SingleChannelOutputPAL) As TreeNode
        ' Example: Frequency 471.25 with alias "News" gives "471.25 : News"; F2 always shows two
        ' decimals, using the current culture's separator.
        Dim outputAliasText As String = output.Frequency.ToString("F2") & " : " & output.Alias
        Dim outputNode As TreeNode = Me.CreateTreeNode(outputAliasText, output.Channel)
        Dim tnChannel As TreeNode = CreateTreeNode("Channel: " & output.Channel, "Channel")
        Dim tnSID As TreeNode = CreateTreeNode("SID: " & output.SID, "SID")

        ' Channel and SID children appear only for ok and error; an off output is a grey leaf, and
        ' any other status leaves an uncoloured leaf with no children.
        Select Case output.Status
            Case HelperEnum.StateOffErrorOk.ok
                outputNode.Nodes.Add(tnChannel)
                outputNode.Nodes.Add(tnSID)

            Case HelperEnum.StateOffErrorOk.error
                outputNode.ForeColor = Color.Red
                tnChannel.ForeColor = Color.Red
                tnSID.ForeColor = Color.Red

                outputNode.Nodes.Add(tnChannel)
                outputNode.Nodes.Add(tnSID)

            Case HelperEnum.StateOffErrorOk.off
                outputNode.ForeColor = Color.Gray
        End Select

        Return outputNode
    End Function

    ''' <summary>
    ''' Same layout and null handling as CreateNodePAL, with FM channels in the Output branch.
    ''' </summary>
    Protected Friend Function CreateNodeFM(ByVal fm As EdgeFM) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(fm.MB)

        Select Case fm.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", "IPRX")
        If fm.Inputs IsNot Nothing AndAlso fm.Inputs.Where(Function(iprx) iprx.Enabled).Count > 0 Then
            For Each iprx As SingleChannelInputIPRX In fm.Inputs
                If iprx.Enabled Then inputNode.Nodes.Add(CreateTreeNodeInputSingleIPRX(iprx))
            Next
        Else
            inputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode = CreateTreeNode("Output", "Outgoing FM signals [MHz]")
        If fm.MB.ModuleStatus = HelperEnum.ModuleStatus.off Then outputNode.ForeColor = Color.Gray

        ' As with the PAL outputs, nothing is added unless one output is enabled, and then all of
        ' them are.
        If fm.Outputs?.Where(Function(rf) rf.Enabled).Count > 0 Then
            For Each fmout As SingleChannelOutputFM In fm.Outputs
                outputNode.Nodes.Add(CreateNodeFMOutput(fmout))
            Next
        End If
        mbNode.Nodes.Add(outputNode)

        Return mbNode
    End Function

    Protected Friend Function CreateNodeFMOutput(ByVal output As SingleChannelOutputFM) As TreeNode
        ' The frequency is the text and the alias the tooltip; the single service child repeats
        ' the alias with the SID as its tooltip.
        Dim outputNode As TreeNode = CreateTreeNode(output.Frequency.ToString("F2"), output.Alias)
        Dim tnService As TreeNode = CreateTreeNode(output.Alias, "SID: " & output.SID.ToString)

        Select Case output.Status
            Case HelperEnum.StateOffErrorOk.ok
                outputNode.Nodes.Add(tnService)

            Case HelperEnum.StateOffErrorOk.error
                outputNode.ForeColor = Color.Red
                tnService.ForeColor = Color.Red

                outputNode.Nodes.Add(tnService)

            Case HelperEnum.StateOffErrorOk.off
                outputNode.ForeColor = Color.Gray
        End Select

        Return outputNode
    End Function

    ''' <summary>
    ''' Builds a streamer module from DVB tuner inputs and IPTX stream outputs, turning the Input or
    ''' Output header red when any listed channel is in error.
    ''' </summary>
    Protected Friend Function CreateNodeStreamer(ByVal streamer As EdgeStreamer) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(streamer.MB)

        Select Case streamer.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim strInputDVBText As String = ""
        ' The Input tooltip names the DVB family from the module type; any other type leaves it
        ' empty.
        Select Case streamer.MB.Type
            Case HelperEnum.ModuleType.U186, HelperEnum.ModuleType.U126, HelperEnum.ModuleType.U127
                strInputDVBText = "DVB-S/S2"

            Case HelperEnum.ModuleType.U154, HelperEnum.ModuleType.U158
                strInputDVBText = "DVB-C/T/T2"
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", strInputDVBText)
        ' Only enabled inputs are listed; a missing list or one with none enabled gives a grey,
        ' empty Input header.
        If streamer.DVBInputs IsNot Nothing AndAlso streamer.DVBInputs.Where(Function(inputDVB) inputDVB.Enabled).Count > 0 Then
            For Each iprx As SingleChannelInputDVB In streamer.DVBInputs
                If iprx.Enabled Then

                    ' CreateNodeStreamerInput returns Color.Red for every status other than ok and
                    ' off, so colour alone drives the parent check; Color equality matches only
                    ' nodes coloured with Color.Red itself, not an equal ARGB value.
                    Dim iprxNode = CreateNodeStreamerInput(iprx)
                    inputNode.Nodes.Add(iprxNode)

                    'mark the parent red if a child is red
                    If iprxNode.ForeColor = Color.Red Then
                        inputNode.ForeColor = Color.Red
                    End If
                End If
            Next
        Else
            inputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode = CreateTreeNode("Output", "IP streams")
        ' A stream counts if either its A or its B path is enabled; once one does, every IPTX
        ' output in the list is shown.
        If streamer.IpOutputs IsNot Nothing AndAlso streamer.IpOutputs.Where(Function(out) out.AEnabled Or out.BEnabled).Count > 0 Then
            For Each output As SingleChannelOutputIPTX In streamer.IpOutputs

                ' The child streams are checked rather than the returned node, because
                ' CreateNodeStreamerOutput colours only the Data A and Data B nodes red and marks
                ' the IPTX node with a tooltip.
                Dim outputIptxNode = CreateNodeStreamerOutput(output)
                outputNode.Nodes.Add(outputIptxNode)

                'mark the parent red if a stream of a child is red
                If outputIptxNode.Nodes.Cast(Of TreeNode).Any(Function(stream) stream.ForeColor = Color.Red) Then
                    outputNode.ForeColor = Color.Red
                End If

            Next
        Else
            outputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(outputNode)

        Return mbNode
    End Function

    ''' <summary>
    ''' Maps one DVB input to a single leaf: ok shows frequency and alias with the input type as
    ''' tooltip, off gives a grey "off" leaf, and every other status shows the same text in red with
    ''' the status name as tooltip.
    ''' </summary>
    Protected Friend Function CreateNodeStreamerInput(ByVal input As SingleChannelInputDVB) As TreeNode
        Dim inputNode As TreeNode
        Select Case input.Status
            Case HelperEnum.StateOffErrorOk.ok
                ' Example: Frequency 11494 with alias "Sat1" gives "11494 MHz: Sat1"; the default
                ' ToString adds no fixed decimals.
                inputNode = CreateTreeNode(input.Frequency.ToString & " MHz: " & input.Alias, input.Type.ToString)

            Case HelperEnum.StateOffErrorOk.off
                inputNode = CreateTreeNode("off", "", Color.Gray)

            Case Else
                inputNode = CreateTreeNode(input.Frequency.ToString & " MHz: " & input.Alias, input.Status.ToString, Color.Red)
        End Select

        Return inputNode
    End Function

    Protected Friend Function CreateNodeStreamerOutput(ByVal output As SingleChannelOutputIPTX) As TreeNode
        ' Number and Name form the text, e.g. "IPTX 3: Sport", and the tooltip puts both
        ' destination addresses on separate lines.
        Dim outputNode As TreeNode = CreateTreeNode("IPTX " & output.Number.ToString & ": " & output.Name, output.IpA & vbNewLine & output.IpB)
        Dim strDataText As String = output.TSType.ToString

        Dim dataANode As TreeNode = CreateTreeNode("Data A: " & output.IpA & ":" & output.PortA, strDataText)
        Dim dataBNode As TreeNode = CreateTreeNode("Data B: " & output.IpB & ":" & output.PortB, strDataText)

        ' A and B are judged separately; an error on either sets the parent tooltip to "error"
        ' while the parent colour stays default.
        If output.StatusA = HelperEnum.StateOffErrorOk.error Then
            dataANode.ForeColor = Color.Red
            outputNode.ToolTipText = "error"
        ElseIf output.StatusA = HelperEnum.StateOffErrorOk.off Then
            dataANode.ForeColor = Color.Gray
        End If
        If output.StatusB = HelperEnum.StateOffErrorOk.error Then
            dataBNode.ForeColor = Color.Red
            outputNode.ToolTipText = "error"
        ElseIf output.StatusB = HelperEnum.StateOffErrorOk.off Then
            dataBNode.ForeColor = Color.Gray
        End If

        ' When both paths are off, the node is rebuilt grey with a shorter text. This happens
        ' before the children are added, so they land on the new node, already grey from the
        ' checks above.
        If output.StatusA = HelperEnum.StateOffErrorOk.off AndAlso output.StatusB = HelperEnum.StateOffErrorOk.off Then
            outputNode = CreateTreeNode(output.Name, output.Number.ToString, Color.Gray)
        End If

        outputNode.Nodes.Add(dataANode)
        outputNode.Nodes.Add(dataBNode)

        Return outputNode
    End Function

    ''' <summary>
    ''' Builds a U159-style QAM module. Unlike the IPRX modules, every input is listed, enabled or
    ''' not, and a missing Inputs list leaves an empty Input header in the default colour rather
    ''' than grey.
    ''' </summary>
    Protected Friend Function CreateNodeQAM(ByVal u159 As EdgeQAM159) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(u159.MB)

        Select Case u159.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", "IPRX")
        ' The ?. skips ForEach entirely when Inputs is Nothing; each input is checked for red
        ' before it is attached.
        u159.Inputs?.ForEach(Sub(iprx)
                                 Dim iprxNode = CreateNodeQAMInput(iprx)
                                 'mark the parent red if a child is red
                                 If iprxNode.ForeColor = Color.Red Then
                                     inputNode.ForeColor = Color.Red
                                 End If
                                 inputNode.Nodes.Add(iprxNode)
                             End Sub)
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode
        ' Each RF output becomes a child by status: off gives a grey leaf, ok gets TS alias,
        ' modulation and symbol-rate children, and any other status gets the same children in red
        ' and turns the Output header red.
        If u159.Outputs IsNot Nothing AndAlso u159.Outputs.Count > 0 Then
            outputNode = CreateTreeNode("Output", "RF output signals [MHz]")
            For Each rfout As SingleChannelOutputQAM159 In u159.Outputs
                Select Case rfout.Status
                    Case HelperEnum.StateOffErrorOk.off
                        outputNode.Nodes.Add(CreateTreeNode(rfout.Frequency.ToString, rfout.UsedTSAlias?.Alias, Color.Gray))
                    Case HelperEnum.StateOffErrorOk.ok
                        ' UsedTSAlias may be Nothing; ?. then passes Nothing as this tooltip and
                        ' as the TS Alias child's text.
                        Dim rfoutNode = CreateTreeNode(rfout.Frequency.ToString, rfout.UsedTSAlias?.Alias)
                        With rfoutNode.Nodes
                            .Add(CreateTreeNode(rfout.UsedTSAlias?.Alias, "TS Alias"))
                            .Add(CreateTreeNode(rfout.QAMOrder.ToString, "QAM Modulation"))
                            .Add(CreateTreeNode(rfout.Symbolrate.ToString, "Symbolrate"))
                        End With
                        outputNode.Nodes.Add(rfoutNode)
                    Case Else
                        Dim rfoutNode = CreateTreeNode(rfout.Frequency.ToString, rfout.UsedTSAlias?.Alias, Color.Red)
                        With rfoutNode.Nodes
                            .Add(CreateTreeNode(rfout.UsedTSAlias?.Alias, "TS Alias", Color.Red))
                            .Add(CreateTreeNode(rfout.QAMOrder.ToString, "QAM Modulation", Color.Red))
                            .Add(CreateTreeNode(rfout.Symbolrate.ToString, "Symbolrate", Color.Red))
                        End With
                        outputNode.ForeColor = Color.Red
                        outputNode.Nodes.Add(rfoutNode)
                End Select
            Next
        Else
            ' No outputs, or a missing list, gives a grey, empty Output header.
            outputNode = CreateTreeNode("Output", "RF output signals [MHz]", Color.Gray)
        End If
        mbNode.Nodes.Add(outputNode)

        Return mbNode
    End Function

    ''' <summary>
    ''' Builds one IPRX input entry for the QAM module; packetsColor is applied to the node and to
    ''' every child, so the whole entry reads as one state.
    ''' </summary>
    Protected Friend Function CreateNodeQAMInput(ByVal input As SingleChannelInputU159) As TreeNode
        Dim packetsColor As Color
        ' cold shows steel blue, hot shows black, and off or any other state shows grey.
        Select Case input.State
            Case HelperEnum.StateIPRX.cold
                packetsColor = Color.SteelBlue
            Case HelperEnum.StateIPRX.hot
                packetsColor = Color.Black
            Case Else
                packetsColor = Color.Gray
        End Select

        Dim iprxNode As TreeNode
        ' A duplicate address overrides the state colour with red, which CreateNodeQAM then
        ' spreads to the Input header; off inputs are never flagged, so an unused duplicate stays
        ' grey.
        If input.State <> HelperEnum.StateIPRX.off AndAlso input.IsDuplicate Then
            packetsColor = Color.Red
            iprxNode = CreateTreeNode($"{input.Dataport}: {input.Destination}:{input.Port}", "Duplicated IP address", packetsColor)
        Else
            iprxNode = CreateTreeNode($"{input.Dataport}: {input.Destination}:{input.Port}", "Alias: " & input.Alias, packetsColor)
        End If

        With iprxNode.Nodes
            .Add(CreateTreeNode(input.State.ToString, "State", packetsColor))
            .Add(CreateTreeNode(input.Protocol.ToString.ToUpper, "Protocol", packetsColor))
            .Add(CreateTreeNode(input.TSType.ToString, "Transport stream type", packetsColor))

            'Add used Dataport
            .Add(CreateTreeNode(input.Dataport.ToString, "Dataport used", packetsColor))

            'Add used Source
            If input.Source <> "0.0.0.0" Then
                .Add(CreateTreeNode(input.Source, "Source used", packetsColor))
            End If

            'Add used VLAN
            If input.VLAN <> 0 Then
                ' A VLAN of 0 is treated as none and gives no child.
                .Add(CreateTreeNode(input.VLAN.ToString, "VLAN used", packetsColor))
            End If
        End With

        Return iprxNode
    End Function

    ''' <summary>
    ''' Builds the second QAM variant: enabled IPRX inputs as in CreateNodePAL, and RF outputs by
    ''' status as in CreateNodeQAM.
    ''' </summary>
    Protected Friend Function CreateNodeQAM2(ByVal qam2 As EdgeQAM) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(qam2.MB)

        Select Case qam2.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", "IPRX")
        If qam2.Inputs IsNot Nothing AndAlso qam2.Inputs.Where(Function(iprx) iprx.Enabled).Count > 0 Then
            For Each iprx As SingleChannelInputIPRX In qam2.Inputs
                If iprx.Enabled Then inputNode.Nodes.Add(CreateTreeNodeInputSingleIPRX(iprx))
            Next
        Else
            inputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode = CreateTreeNode("Output", "DVB-C signals from U154 / U158 in MHz")
        If qam2.MB.ModuleStatus = HelperEnum.ModuleStatus.off Then outputNode.ForeColor = Color.Gray

        If qam2.Outputs IsNot Nothing AndAlso qam2.Outputs.Count > 0 Then
            ' The header is rebuilt with the colour chosen above, so an off module keeps a grey
            ' Output header; an output in error later overrides that with red.
            outputNode = CreateTreeNode("Output", "RF output signals [MHz]", outputNode.ForeColor)

            For Each rfout As SingleChannelOutputQAM In qam2.Outputs
                Select Case rfout.Status
                    Case HelperEnum.StateOffErrorOk.off
                        outputNode.Nodes.Add(CreateTreeNode(rfout.Frequency.ToString, rfout.Alias, Color.Gray))

                    Case HelperEnum.StateOffErrorOk.ok
                        Dim rfoutNode = CreateTreeNode(rfout.Frequency.ToString, rfout.Alias)
                        With rfoutNode.Nodes
                            .Add(CreateTreeNode(rfout.Alias, "Alias"))
                            .Add(CreateTreeNode(rfout.QAMOrder.ToString, "QAM Modulation"))
                            .Add(CreateTreeNode(rfout.Symbolrate.ToString, "Symbolrate"))
                        End With
                        outputNode.Nodes.Add(rfoutNode)

                    Case Else
                        Dim rfoutNode = CreateTreeNode(rfout.Frequency.ToString, rfout.Alias, Color.Red)
                        With rfoutNode.Nodes
                            .Add(CreateTreeNode(rfout.Alias, "Alias", Color.Red))
                            .Add(CreateTreeNode(rfout.QAMOrder.ToString, "QAM Modulation", Color.Red))
                            .Add(CreateTreeNode(rfout.Symbolrate.ToString, "Symbolrate", Color.Red))
                        End With
                        outputNode.ForeColor = Color.Red
                        outputNode.Nodes.Add(rfoutNode)
                End Select
            Next
        Else
            outputNode = CreateTreeNode("Output", "RF output signals [MHz]", Color.Gray)
        End If

        mbNode.Nodes.Add(outputNode)
        Return mbNode
    End Function

    ''' <summary>
    ''' Builds a COFDM module in the same shape as CreateNodeQAM2, with each RF output listing its
    ''' alias and standard instead of modulation and symbol rate.
    ''' </summary>
    Protected Friend Function CreateNodeCOFDM(ByVal cofdm As EdgeCOFDM) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(cofdm.MB)

        Select Case cofdm.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", "IPRX")
        If cofdm.Inputs IsNot Nothing AndAlso cofdm.Inputs.Where(Function(iprx) iprx.Enabled).Count > 0 Then
            For Each iprx As SingleChannelInputIPRX In cofdm.Inputs
                If iprx.Enabled Then inputNode.Nodes.Add(CreateTreeNodeInputSingleIPRX(iprx))
            Next
        Else
            inputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode = CreateTreeNode("Output", "DVB-T signals from U174 in MHz")
        If cofdm.MB.ModuleStatus = HelperEnum.ModuleStatus.off Then outputNode.ForeColor = Color.Gray

        If cofdm.Outputs IsNot Nothing AndAlso cofdm.Outputs.Count > 0 Then
            ' Carries over the grey of an off module, as in CreateNodeQAM2; any output in error
            ' then switches the header to red.
            outputNode = CreateTreeNode("Output", "RF output signals [MHz]", outputNode.ForeColor)

            For Each rfout As SingleChannelOutputCOFDM In cofdm.Outputs
                Select Case rfout.Status
                    Case HelperEnum.StateOffErrorOk.off
                        outputNode.Nodes.Add(CreateTreeNode(rfout.Frequency.ToString, rfout.Alias, Color.Gray))

                    Case HelperEnum.StateOffErrorOk.ok
                        Dim rfoutNode = CreateTreeNode(rfout.Frequency.ToString, rfout.Alias)
                        With rfoutNode.Nodes
                            .Add(CreateTreeNode(rfout.Alias, "Alias"))
                            .Add(CreateTreeNode(rfout.Standard, "Standard"))
                        End With
                        outputNode.Nodes.Add(rfoutNode)

                    Case Else
                        Dim rfoutNode = CreateTreeNode(rfout.Frequency.ToString, rfout.Alias, Color.Red)
                        With rfoutNode.Nodes
                            .Add(CreateTreeNode(rfout.Alias, "Alias", Color.Red))
                            .Add(CreateTreeNode(rfout.Standard, "Standard", Color.Red))
                        End With
                        outputNode.ForeColor = Color.Red
                        outputNode.Nodes.Add(rfoutNode)
                End Select
            Next
        Else
            outputNode = CreateTreeNode("Output", "RF output signals [MHz]", Color.Gray)
        End If

        mbNode.Nodes.Add(outputNode)
        Return mbNode
    End Function

    ''' <summary>
    ''' Builds a descrambler module from enabled IPRX inputs and IPTX outputs drawn by
    ''' CreateNodeStreamerOutput, the same helper the streamer uses.
    ''' </summary>
    Protected Friend Function CreateNodeDescrambler(ByVal descr As EdgeDescrambler) As TreeNode
        Dim mbNode As TreeNode = CreateNodeModuleBase(descr.MB)

        Select Case descr.MB.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                mbNode.ForeColor = Color.Red

            Case HelperEnum.ModuleStatus.warning
                mbNode.ForeColor = Color.Orange

            Case HelperEnum.ModuleStatus.off
                mbNode.ForeColor = Color.Gray
        End Select

        Dim inputNode As TreeNode = CreateTreeNode("Input", "IPRX")
        If descr.Inputs IsNot Nothing AndAlso descr.Inputs.Where(Function(iprx) iprx.Enabled).Count > 0 Then
            For Each iprx As SingleChannelInputIPRX In descr.Inputs
                If iprx.Enabled Then inputNode.Nodes.Add(CreateTreeNodeInputSingleIPRX(iprx))
            Next
        Else
            inputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(inputNode)

        Dim outputNode As TreeNode = CreateTreeNode("Output", "IP streams")
        ' Same rule as the streamer: one enabled A or B path makes every IPTX output appear, and
        ' none gives a grey header.
        If descr.IpOutputs IsNot Nothing AndAlso descr.IpOutputs.Where(Function(out) out.AEnabled Or out.BEnabled).Count > 0 Then
            For Each output As SingleChannelOutputIPTX In descr.IpOutputs

                Dim outputIptxNode = CreateNodeStreamerOutput(output)
                outputNode.Nodes.Add(outputIptxNode)

                'mark the parent red if a child is red
                If outputIptxNode.ForeColor = Color.Red Then
                    outputNode.ForeColor = Color.Red
                End If
            Next
        Else
            outputNode.ForeColor = Color.Gray
        End If
        mbNode.Nodes.Add(outputNode)

        Return mbNode
    End Function

    'base for every module
    Protected Friend Function CreateNodeModuleBase(ByVal mb As TalvirioModuleBase) As TreeNode
        Dim moduleNode As TreeNode = CreateTreeNode(mb.DisplayName, mb.SubCategory.ToString)
        ' VB string comparison treats Nothing like an empty string, so a missing name also skips
        ' this child.
        If mb.Name <> "" Then moduleNode.Nodes.Add(CreateTreeNode(mb.Name, "Name (SNMP)"))
        moduleNode.Nodes.Add(CreateTreeNode("Mgmt IP: " & mb.ManagementIP, "Management IP used"))
        moduleNode.Nodes.Add(CreateTreeNode("HWID: " & mb.HWID, "Hardware ID"))
        moduleNode.Nodes.Add(CreateTreeNode("SW: " & mb.SW, "Software version"))

        'display module status
        Dim tnStatus = CreateTreeNode("Status: " & mb.ModuleStatus.ToString, "Module status")
        ' Only error and off change colour here; warning keeps the default, which is why each
        ' caller colours the module node orange itself.
        Select Case mb.ModuleStatus
            Case HelperEnum.ModuleStatus.error
                tnStatus.ForeColor = Color.Red

                'add alarms with tooltips
                mb.Alarms?.ForEach(Sub(alarm) tnStatus.Nodes.Add(CreateTreeNode(alarm, "active alarm", Color.Red)))

            Case HelperEnum.ModuleStatus.off
                tnStatus.ForeColor = Color.Gray
                ' Off greys the whole module node; callers set grey again, which changes nothing
                ' further.
                moduleNode.ForeColor = Color.Gray

            Case HelperEnum.ModuleStatus.ok
                ' do nothing (default is black)
        End Select
        moduleNode.Nodes.Add(tnStatus)

        Return moduleNode
    End Function

    ''' <summary>
    ''' Only the first address of each list is shown; with IPsA or IPsB Nothing, ?. yields Nothing
    ''' and the child has no text.
    ''' </summary>
    Protected Friend Function CreateTreeNodeInputSingleIPRX(ByVal input As SingleChannelInputIPRX) As TreeNode
        Dim iprxNode = CreateTreeNode(input.Alias, "Alias: " & input.Alias)
        iprxNode.Nodes.Add(CreateTreeNode(input.IPsA?(0), "IP A"))
        iprxNode.Nodes.Add(CreateTreeNode(input.IPsB?(0), "IP B"))
        Return iprxNode
    End Function

    ''' <summary>
    ''' This overload sets an explicit colour. The two-argument one leaves ForeColor at its default
    ''' Color.Empty, so the node takes the TreeView's colour and never equals Color.Red in the
    ''' parent checks.
    ''' </summary>
    Protected Friend Function CreateTreeNode(ByVal txt As String, ByVal tooltip As String, ByVal fcolor As Color) As TreeNode
        Return New TreeNode With {.Text = txt, .ToolTipText = tooltip, .ForeColor = fcolor}
    End Function

    Protected Friend Function CreateTreeNode(ByVal txt As String, ByVal tooltip As String) As TreeNode
        Return New TreeNode With {.Text = txt, .ToolTipText = tooltip}
    End Function

End Class

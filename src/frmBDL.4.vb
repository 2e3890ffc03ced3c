' Decodes incoming LocoNet packets into per-board, per-input message histories and shows them in a
' colour-coded grid, alongside buttons that send LocoNet commands. BDLDispMsg receives each packet
' with its time stamp. It updates the DS_Msg history for BDL16, DS54 and signal-element reports,
' the BDL16_Transp ring buffer for transponder reports, and the form's counters, and it can append
' a semicolon-separated line to List. Refresh_Grid reads those same arrays to set each row's
' visibility and each cell's text and style, so it shows only what BDLDispMsg has stored so far.
' The reset buttons clear counters and the heads of the histories before redrawing. The counter
' button sends a request whose ID BDLDispMsg uses to recognise the matching statistics reply.
Imports RRAutoLib

Partial Public Class frmBDL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called once per received packet. sensor_board and sensor_State are ByRef, so values written
    ''' here for input reports flow back to the caller; for other opcodes the caller's values are
    ''' left as passed and still appear in the list line. In DS_Msg, slot 1 of each board/input
    ''' holds the running message count and the first recorded state, and slot k holds the k-th
    ''' report.
    ''' </summary>
    Public Sub BDLDispMsg(ByRef loconetMsgNr As Integer, ByRef strTime As String, ByRef objPacket As RRAutoLib.Loconet.Packet, _
                          ByRef sensor_board As String, ByRef sensor_State As String, ByRef strNameElement As String)

        Select Case objPacket.OpCode

            Case Loconet.OpCodes.OpcSecurityElem
                ' The signal-element address is mapped through cml_translation to a row and
                ' column, so the packet is stored in the same DS_Msg array as input reports.
                Dim objPkSecurityElem As Loconet.PkSecurityElem = objPacket
                Dim intSEAddress As Short = objPkSecurityElem.Address
                Dim strBytes As String = objPkSecurityElem.BytesToString(True)
                Dim sensor_se_number As Integer = cml_translation(intSEAddress).se_number
                Dim sensor_se_port As Integer = cml_translation(intSEAddress).se_port
                ' Counting first means a port's first report gets temp_cntr 1 and writes slot 1.
                ' Once the count passes 1000, every new report overwrites slot 1000: the 1003rd
                ' report goes to slot 1000 while the counter reads 1003.
                DS_Msg(sensor_se_number, sensor_se_port, 1).counter += 1
                Dim temp_cntr As Integer = DS_Msg(sensor_se_number, sensor_se_port, 1).counter
                If temp_cntr > 1000 Then temp_cntr = 1000
                ' Unknown_Counter tracks ports with no known state; it drops when slot 1 has not
                ' been set yet, as on a port's first report after a reset.
                If DS_Msg(sensor_se_number, sensor_se_port, 1).state = state.not_defined Then Unknown_Counter -= 1
                ' Byte 6 selects the aspect; a value other than the four listed writes no state to
                ' the slot.
                Select Case objPkSecurityElem.Bytes(6)
                    Case &H0 ' RED
                        DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).state = state.red
                    Case &H8 ' AMBER
                        DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).state = state.amber
                    Case &H10 ' AMBER +
                        DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).state = state.double_amber
                    Case &H18 ' GREEN
                        DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).state = state.green
                End Select
                ' A non-zero byte 7 overrides the aspect just set, so the slot records
                ' state.reverse.
                If objPkSecurityElem.Bytes(7) <> 0 Then
                    DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).state = state.reverse
                End If

                DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).time_stamp = strTime
                DS_Msg(sensor_se_number, sensor_se_port, temp_cntr).board_type = sensor_type.SIGM10
                Se_Counter += 1
                int_counter += 1
                TextBoxUnknown_Status.Text = CStr(Unknown_Counter)
                TextBoxse_Messages.Text = CStr(Se_Counter)

            ' Each cancel packet is counted as a corrupted message.
            Case Loconet.OpCodes.OPC_SL_CANCEL
                CorruptedMsgCounter += 1
                TextBoxCorrupted.Text = CStr(CorruptedMsgCounter)

                'Collision 
            Case Loconet.OpCodes.OPC_PEER_XFER
                ' Only a packet whose request ID matches the one stored by
                ' Button_Update_Counter_Click_1 is decoded, so other peer transfers only count
                ' toward Loconet_Counter and the list.
                If objPacket.ReqID.Equals(m_sctReqID) Then
                    Dim objPkPeerXfer As Loconet.PkPeerXfer = objPacket
                    ' Each counter is three data bytes combined most significant first. For
                    ' example, Data(2)=0, Data(3)=1, Data(4)=5 gives 0*65536 + 1*256 + 5 = 261.
                    ' The collision count uses Data(6) to Data(8) the same way.
                    Dim intBadFrames As Integer = (objPkPeerXfer.Data(2) * 256 * 256) + (objPkPeerXfer.Data(3) * 256) + objPkPeerXfer.Data(4)
                    Dim intCollisions As Integer = (objPkPeerXfer.Data(6) * 256 * 256) + (objPkPeerXfer.Data(7) * 256) + objPkPeerXfer.Data(8)

                    TextBoxBad_Frames.Text = CStr(intBadFrames)
                    TextBoxCollisons.Text = CStr(intCollisions)
                End If


                'Multisense transponder message
            Case Loconet.OpCodes.OPC_MULTI_SENSE
                Dim objPkMultiSense As Loconet.PkMultiSense = objPacket

                ' Only these two types are stored, as release and detected entries respectively;
                ' other multi-sense types only count toward Loconet_Counter and the list.
                If objPkMultiSense.Type = Loconet.MultiSenseType.TurnoutMachine Or objPkMultiSense.Type = Loconet.MultiSenseType.TransponderMachine Then
                    '--- conversion to switch panel number for use of LocoBuffer ---
                    Dim board_nr As Short
                    Dim input_nr As Short
                    Dim detector_nr As Short
                    Dim transp_nr As Short
                    Dim DS_nr As Integer

                    board_nr = objPkMultiSense.TrDevAddress
                    detector_nr = objPkMultiSense.TrBlock
                    ' Two detectors per input: detectors 3 and 4 give input 2, 5 and 6 give input 3.
                    input_nr = (detector_nr + 1) \ 2
                    transp_nr = objPkMultiSense.TrDCCAddress
                    ' Adr_DS maps the bus board address to the first index of both history arrays,
                    ' which is also the grid row used by Refresh_Grid.
                    DS_nr = Adr_DS(board_nr)

                    ' BDL16_Transp is a ring buffer per board and input: slot 1's counter is the
                    ' last written position and slot 0's msg_counter is the total number of
                    ' reports. The position wraps from 1000 back to 1 (1000 + 1 = 1001 becomes 1),
                    ' overwriting the oldest entry, while msg_counter keeps growing. Refresh_Grid
                    ' uses msg_counter > 1000 to tell that the ring has wrapped.
                    Dim temp_cntr As Integer = BDL16_Transp(DS_nr, input_nr, 1).counter + 1
                    BDL16_Transp(DS_nr, input_nr, 0).msg_counter += 1

                    If temp_cntr > 1000 Then
                        temp_cntr = 1
                    End If

                    BDL16_Transp(DS_nr, input_nr, 1).counter = temp_cntr
                    ' Each entry keeps the running total at the time it was written, alongside the
                    ' transponder number and time stamp.
                    BDL16_Transp(DS_nr, input_nr, temp_cntr).msg_counter = BDL16_Transp(DS_nr, input_nr, 0).msg_counter
                    BDL16_Transp(DS_nr, input_nr, temp_cntr).transp_nr = transp_nr
                    BDL16_Transp(DS_nr, input_nr, temp_cntr).time_stamp = strTime
                    If objPkMultiSense.Type = Loconet.MultiSenseType.TurnoutMachine Then
                        BDL16_Transp(DS_nr, input_nr, temp_cntr).state = state_transp.release
                    End If
                    If objPkMultiSense.Type = Loconet.MultiSenseType.TransponderMachine Then
                        BDL16_Transp(DS_nr, input_nr, temp_cntr).state = state_transp.detected
                    End If

                End If

                ' Switch Reports (includes BDL16 and DS54)
            Case Loconet.OpCodes.OPC_SW_REP
                Dim objPkInputReport As Loconet.PkSwitchInput = objPacket

                If objPkInputReport.Type = Loconet.SwitchInputType.InputState Then
                    '--- conversion to switch panel number for use of LocoBuffer ---
                    Dim board_nr, board_consequent As Short
                    Dim input_nr, input_pair, consequent As Short
                    Dim DS_nr As Integer
                    ' DS54 addresses come in odd/even pairs that share one row. Address 3 gives
                    ' board_nr 1 and consequent 1, so row Adr_DS(2) with inputs 1 to 8. Address 4
                    ' gives board_nr 2 and consequent 0, so the same row Adr_DS(2), and 8 is added
                    ' to its inputs below.
                    board_nr = System.Math.Truncate(objPkInputReport.DS54Address / 2)
                    consequent = objPkInputReport.DS54Address Mod 2
                    board_consequent = board_nr + consequent
                    DS_nr = Adr_DS(board_nr + consequent)
                    ' input_pair arrives as the raw pair number; the steps below turn it into a
                    ' column, and an input type that is neither switch nor aux keeps the raw
                    ' number.
                    input_pair = objPkInputReport.DS54InputPair
                    ' Aux inputs take the even slot of their pair: pair 1 becomes 2, 2 becomes 4,
                    ' 3 becomes 6, 4 becomes 8; switch inputs take the odd slot (1, 3, 5, 7).
                    If objPkInputReport.DS54InputType = Loconet.DS54InputType.InputPairSwitch Then
                        input_pair = 2 * input_pair - 1
                    ElseIf objPkInputReport.DS54InputType = Loconet.DS54InputType.InputPairAux Then
                        Select Case input_pair
                            Case 1
                                input_pair += 1
                            Case 2
                                input_pair += 2
                            Case 3
                                input_pair += 3
                            Case 4
                                input_pair += 4
                        End Select
                    End If
                    ' Even addresses fill the second half of the shared row, so slots 1 to 8 move
                    ' to 9 to 16.
                    If (objPkInputReport.DS54Address Mod 2) = 0 Then
                        input_pair += 8
                    End If

                    ' Same slot-1 counting and 1000 clamp as for signal elements.
                    DS_Msg(DS_nr, input_pair, 1).counter += 1
                    Dim temp_cntr As Integer = DS_Msg(DS_nr, input_pair, 1).counter
                    If temp_cntr > 1000 Then temp_cntr = 1000
                    ' A state write and the Unknown_Counter update happen only for On or Off; any
                    ' other state still counts the message but stores no state.
                    If objPkInputReport.State = Loconet.OnOffState.On Then
                        If DS_Msg(DS_nr, input_pair, 1).state = state.not_defined Then Unknown_Counter -= 1
                        DS_Msg(DS_nr, input_pair, temp_cntr).state = state.hi
                    End If
                    If objPkInputReport.State = Loconet.OnOffState.Off Then
                        If DS_Msg(DS_nr, input_pair, 1).state = state.not_defined Then Unknown_Counter -= 1
                        DS_Msg(DS_nr, input_pair, temp_cntr).state = state.low
                    End If
                    ' Both halves of a DS54 pair are tagged DS54_1 here.
                    DS_Msg(DS_nr, input_pair, temp_cntr).board_type = sensor_type.DS54_1
                    DS_Msg(DS_nr, input_pair, temp_cntr).time_stamp = strTime
                    BDL_Counter += 1
                    int_counter += 1

                    TextBoxUnknown_Status.Text = CStr(Unknown_Counter)


                    ' sensor_State is written back to the caller; any state other than On is
                    ' reported as Off.
                    If objPkInputReport.State = Loconet.OnOffState.On Then
                        sensor_State = "On"
                    Else
                        sensor_State = "Off"
                    End If


                End If

                'BDL16 msg
            Case Loconet.OpCodes.OPC_INPUT_REP
                Dim objPkInputReport As Loconet.PkInput = objPacket
                Dim board_nr As Integer = objPkInputReport.BDL16Address
                Dim input_nr As Integer = objPkInputReport.BDL16Port
                Dim DS_nr As Integer = Adr_DS(board_nr)

                ' BDL16Port indexes the column directly, with the same counting and clamping as
                ' above.
                DS_Msg(DS_nr, objPkInputReport.BDL16Port, 1).counter += 1
                Dim temp_cntr As Integer = DS_Msg(DS_nr, objPkInputReport.BDL16Port, 1).counter
                If temp_cntr > 1000 Then temp_cntr = 1000
                If objPkInputReport.State = Loconet.OnOffState.On Then
                    If DS_Msg(DS_nr, input_nr, 1).state = state.not_defined Then Unknown_Counter -= 1
                    DS_Msg(DS_nr, input_nr, temp_cntr).state = state.hi
                End If
                If objPkInputReport.State = Loconet.OnOffState.Off Then
                    If DS_Msg(DS_nr, input_nr, 1).state = state.not_defined Then Unknown_Counter -= 1
                    DS_Msg(DS_nr, input_nr, temp_cntr).state = state.low
                End If
                DS_Msg(DS_nr, input_nr, temp_cntr).board_type = sensor_type.BDL16
                DS_Msg(DS_nr, input_nr, temp_cntr).time_stamp = strTime
                BDL_Counter += 1
                int_counter += 1

                TextBoxUnknown_Status.Text = CStr(Unknown_Counter)


                If objPkInputReport.State = Loconet.OnOffState.On Then
                    sensor_State = "On"
                Else
                    sensor_State = "Off"
                End If

                Dim str_board_nr, str_input_nr As String


                ' The board number is padded with underscores to three characters and the input to
                ' two. Board 7, input 5 gives "__7,_5"; board 42, input 12 gives "_42,12".
                If objPkInputReport.BDL16Address < 100 Then
                    If objPkInputReport.BDL16Address < 10 Then
                        str_board_nr = "__" & CStr(objPkInputReport.BDL16Address)
                    Else
                        str_board_nr = "_" & CStr(objPkInputReport.BDL16Address)
                    End If
                Else
                    str_board_nr = CStr(objPkInputReport.BDL16Address)
                End If

                If input_nr < 10 Then
                    str_input_nr = "_" & CStr(input_nr)
                Else
                    str_input_nr = CStr(input_nr)
                End If
                ' sensor_board is set only for BDL16 input reports; other opcodes keep the
                ' caller's value.
                sensor_board = str_board_nr & "," & str_input_nr


        End Select

        ' Every packet is counted, whatever its opcode and whether or not it is listed.
        Loconet_Counter += 1

        ' With auto update off, nothing is added to List and the BDL message box is not refreshed,
        ' although the counters still advance.
        If AutoUpdateMessage = True Then
            ' List
            If filtering_flag = True Then
                ' opcode_filter is indexed by opcode and decides which packets are listed while
                ' filtering is on.
                If opcode_filter(objPacket.OpCode) = True Then
                    ' Fields are joined with semicolons in this order: opcode name, description,
                    ' element name, parameters, board/input, state, raw bytes, running packet
                    ' count, time.
                    List.AddItem(CStr(CType(objPacket.OpCode, Loconet.OpCodes).ToString & ";" & objPacket.Description & ";" & strNameElement & ";" & objPacket.ParmsDesc & ";" & sensor_board & ";" & sensor_State & ";" & objPacket.BytesToString(True) & ";" & Loconet_Counter & ";" & strTime))
                    ListMsgCounter += 1
                End If
            Else
                List.AddItem(CStr(CType(objPacket.OpCode, Loconet.OpCodes).ToString & ";" & objPacket.Description & ";" & strNameElement & ";" & objPacket.ParmsDesc & ";" & sensor_board & ";" & sensor_State & ";" & objPacket.BytesToString(True) & ";" & Loconet_Counter & ";" & strTime))
                ListMsgCounter += 1
            End If

            ' Setting the top index to the item count scrolls the list to its newest line.
            List.TopIndex = List.ListCount
            TextBoxBDL_Messages.Text = CStr(BDL_Counter)

        End If

    End Sub

    ''' <summary>
    ''' Clears only slot 1 of each DS_Msg port and slots 0 and 1 of each transponder input. Older
    ''' entries stay in the arrays but are not read, because the readers in this file stop at the
    ''' reset counters. Unknown_Counter returns to its default, matching the not_defined states set
    ''' below.
    ''' </summary>
    Private Sub Button_Reset_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Reset_All.Click
        Dim i As Integer

        List.ClearItems()
        ListMsgCounter = 0
        overflow_transponding = False
        BDL_Counter = 0
        Se_Counter = 0
        Loconet_Counter = 0
        CorruptedMsgCounter = 0
        Unknown_Counter = Unknown_Counter_Default

        TextBoxBDL_Messages.Text = CStr(BDL_Counter)
        TextBoxse_Messages.Text = CStr(Se_Counter)
        TextBoxCorrupted.Text = CStr(CorruptedMsgCounter)
   
        TextBoxUnknown_Status.Text = CStr(Unknown_Counter)

        For i = 1 To Number_DS
            For j As Integer = 1 To 16
                DS_Msg(i, j, 1).counter = 0
                DS_Msg(i, j, 1).state = state.not_defined
            Next


            For j As Integer = 1 To 8
                BDL16_Transp(i, j, 1).counter = 0
                BDL16_Transp(i, j, 0).msg_counter = 0
            Next
        Next
        ' Redraws immediately so the grid matches the cleared arrays; Refresh_Grid does nothing
        ' while refresh_allowed is False.
        Button_Refresh_Grid_Click(New System.Object, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Resets only the message totals and their boxes; per-port history, Unknown_Counter and the
    ''' list are kept.
    ''' </summary>
    Private Sub Button_Reset_Counter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Reset_Counter.Click

        BDL_Counter = 0
        Se_Counter = 0
        Loconet_Counter = 0
        CorruptedMsgCounter = 0

        TextBoxse_Messages.Text = CStr(Se_Counter)
        TextBoxBDL_Messages.Text = CStr(BDL_Counter)
        TextBoxCorrupted.Text = CStr(CorruptedMsgCounter)

    End Sub

    ''' <summary>
    ''' Rebuilds every row from the history arrays. Columns 1 to 16 show each input's message count,
    ''' coloured by its latest state, with a lighter shade when the state has varied. Columns 17 to
    ''' 24 list the transponders last seen as detected on inputs 1 to 8.
    ''' </summary>
    Private Sub Refresh_Grid()

        Dim transp_nr As Short
        Dim transp_nr_list As Integer
        Dim transp_state As state_transp
        Dim transp_state_list As Short
        ' Holds the distinct transponders seen on one input; the search below stops at the first
        ' entry whose number is 0.
        Dim transp_msg(100) As transp_msg
        Dim sensor_current_state As sensor_type
        Dim sensor_changed_state As Boolean
        Dim addr1, addr2 As Integer
        Dim i, j, k, l, m, loop_end As Integer
        Dim updated_transp As Boolean
        Dim NewTopLeft As Point
        Dim sort_transponding As String

        If refresh_allowed = True Then

            ' Drawing is suspended and the scroll position saved while many cells are restyled;
            ' both are restored at the end so the view does not jump.
            Grid.Redraw = False

            NewTopLeft = Grid.ScrollPosition

            For j = 1 To Number_DS

                ' Row visibility follows the board type stored at column 0, slot 1 together with
                ' the matching display flag; any type other than BDL16, SIGM10 or a DS54 variant
                ' falls under Display_DS64.
                If DS_Msg(j, 0, 1).board_type = sensor_type.BDL16 Then
                    If Display_BDL = True Then
                        Grid.Rows(j).Visible = True
                    Else
                        Grid.Rows(j).Visible = False
                    End If
                ElseIf DS_Msg(j, 0, 1).board_type = sensor_type.SIGM10 Then
                    If Display_SIGM10 = True Then
                        Grid.Rows(j).Visible = True
                    Else
                        Grid.Rows(j).Visible = False
                    End If
                ElseIf DS_Msg(j, 0, 1).board_type = sensor_type.DS54_1 Or DS_Msg(j, 0, 1).board_type = sensor_type.DS54_2 Or DS_Msg(j, 0, 1).board_type = sensor_type.DS54_1_2 Then
                    If Display_DS54 = True Then
                        Grid.Rows(j).Visible = True
                    Else
                        Grid.Rows(j).Visible = False
                    End If
                Else
                    If Display_DS64 = True Then
                        Grid.Rows(j).Visible = True
                    Else
                        Grid.Rows(j).Visible = False
                    End If
                End If

                For i = 1 To 16
                    Grid.Col = i
                    Grid.Row = j
                    cr = Grid.GetCellRange(j, i)

                    ' Columns a board does not have are blanked: first-half DS54/DS64 boards use
                    ' columns 1 to 8, second-half ones use 9 to 16, and SIGM10 uses 1 to 10.
                    If (DS_Msg(j, 0, 1).board_type = sensor_type.DS54_1 Or DS_Msg(j, 0, 1).board_type = sensor_type.DS64_1) And i > 8 Then
                        cr.Style = cs_neutral
                        Grid(j, i) = ""
                    ElseIf (DS_Msg(j, 0, 1).board_type = sensor_type.DS54_2 Or DS_Msg(j, 0, 1).board_type = sensor_type.DS64_2) And i < 9 Then
                        cr.Style = cs_neutral
                        Grid(j, i) = ""
                    ElseIf DS_Msg(j, 0, 1).board_type = sensor_type.SIGM10 And i > 10 Then
                        cr.Style = cs_neutral
                        Grid(j, i) = ""
                    Else
                        Grid(j, i) = CStr(DS_Msg(j, i, 1).counter)

                        If DS_Msg(j, i, 1).counter > 0 Then

                            ' Slot 1 holds the first report since the last reset; any later slot
                            ' that differs from it marks the input as changed.
                            sensor_current_state = CType(DS_Msg(j, i, 1).state, sensor_type)
                            sensor_changed_state = False

                            ' Only slots 1 to the count are read, capped at 1000 like the writers,
                            ' so slot loop_end is the latest report. For example, a count of 3
                            ' with states low, hi, low gives changed and latest low, hence
                            ' cs_lightgreen on a BDL16.
                            loop_end = DS_Msg(j, i, 1).counter
                            If loop_end > 1000 Then loop_end = 1000

                            For k = 1 To loop_end
                                If DS_Msg(j, i, k).state <> sensor_current_state Then sensor_changed_state = True
                            Next

                            If DS_Msg(j, i, loop_end).state = state.not_defined Then
                                cr.Style = cs_yellow
                            End If

                            ' Input states have separate styles for BDL16 and for other board
                            ' types; the signal aspects below do not.
                            If DS_Msg(j, i, loop_end).state = state.low Then
                                If sensor_changed_state = True Then
                                    If DS_Msg(j, i, loop_end).board_type = sensor_type.BDL16 Then
                                        cr.Style = cs_lightgreen
                                    Else
                                        cr.Style = cs_lightgreen_ds54
                                    End If
                                Else
                                    If DS_Msg(j, i, loop_end).board_type = sensor_type.BDL16 Then
                                        cr.Style = cs_green
                                    Else
                                        cr.Style = cs_green_ds54
                                    End If
                                End If
                            End If

                            If DS_Msg(j, i, loop_end).state = state.hi Then
                                If sensor_changed_state = True Then
                                    If DS_Msg(j, i, loop_end).board_type = sensor_type.BDL16 Then
                                        cr.Style = cs_lightred
                                    Else
                                        cr.Style = cs_lightred_ds54
                                    End If
                                Else
                                    If DS_Msg(j, i, loop_end).board_type = sensor_type.BDL16 Then
                                        cr.Style = cs_red
                                    Else
                                        cr.Style = cs_red_ds54
                                    End If
                                End If
                            End If

                            If DS_Msg(j, i, loop_end).state = state.red Then
                                If sensor_changed_state = True Then
                                    cr.Style = cs_lightred
                                Else
                                    cr.Style = cs_red
                                End If
                            End If

                            If DS_Msg(j, i, loop_end).state = state.green Then
                                If sensor_changed_state = True Then
                                    cr.Style = cs_lightgreen
                                Else
                                    cr.Style = cs_green
                                End If
                            End If

                            If DS_Msg(j, i, loop_end).state = state.double_amber Then
                                If sensor_changed_state = True Then
                                    cr.Style = cs_lightdoubleamber
                                Else
                                    cr.Style = cs_doubleamber
                                End If
                            End If

                            If DS_Msg(j, i, loop_end).state = state.amber Then
                                If sensor_changed_state = True Then
                                    cr.Style = cs_lightamber
                                Else
                                    cr.Style = cs_amber
                                End If
                            End If

                            ' Reverse uses cs_reverse whether or not the state changed.
                            If DS_Msg(j, i, loop_end).state = state.reverse Then
                                If sensor_changed_state = True Then
                                    cr.Style = cs_reverse
                                Else
                                    cr.Style = cs_reverse
                                End If
                            End If


                        Else
                            ' An input with no reports since the reset is shown yellow.
                            If DS_Msg(j, i, 1).state = state.not_defined Then
                                cr.Style = cs_yellow
                            End If
                        End If
                    End If

                Next


                For i = 1 To 8
                    ' Transponder lists for inputs 1 to 8 go in columns 17 to 24.
                    transp_nr_list = i + 16

                    Grid.Col = transp_nr_list
                    Grid.Row = j

                    transp_state_list = 0
                    updated_transp = False

                    ' Clears entries 1 to 20 so the zero-terminated search starts from an empty
                    ' list for this input.
                    For m = 1 To 20

                        transp_msg(m).transp_nr = 0

                    Next m

                    sort_transponding = ""

                    If BDL16_Transp(j, i, 1).counter <> 0 Then

                        ' Replays the ring in write order: pass 1 covers the older wrapped part,
                        ' pass 2 covers slots 1 to the current position. With 1005 reports and
                        ' position 5, pass 1 reads slots 6 to 1000 and pass 2 reads slots 1 to 5.
                        ' With 1000 reports or fewer, pass 1 gets the empty range 3 to 2 and reads
                        ' nothing.
                        For k = 1 To 2

                            If k = 2 Then
                                addr1 = 1
                                addr2 = BDL16_Transp(j, i, 1).counter
                            Else
                                If BDL16_Transp(j, i, 0).msg_counter > 1000 Then
                                    addr1 = BDL16_Transp(j, i, 1).counter + 1
                                    addr2 = 1000
                                Else
                                    addr1 = 3
                                    addr2 = 2
                                End If
                            End If

                            For m = addr1 To addr2

                                transp_nr = BDL16_Transp(j, i, m).transp_nr
                                transp_state = BDL16_Transp(j, i, m).state

                                If transp_state_list = 0 Then
                                    transp_state_list = 1
                                    transp_msg(1).transp_nr = transp_nr
                                    transp_msg(1).last_state = transp_state
                                    transp_msg(1).counter = 1
                                Else
                                    l = 1
                                    ' Linear search for this transponder that stops at the first
                                    ' empty entry, where a new transponder is then added.
                                    Do Until (transp_nr = transp_msg(l).transp_nr) Or (transp_msg(l).transp_nr = 0)
                                        l += 1
                                    Loop
                                    If transp_nr = transp_msg(l).transp_nr Then
                                        ' updated_transp is set when a transponder repeats its
                                        ' last state or changes state a second time. Its counter
                                        ' starts at 1, the first change makes it 2, and the second
                                        ' makes it 3.
                                        If transp_msg(l).last_state = transp_state Then
                                            updated_transp = True
                                        Else
                                            transp_msg(l).last_state = transp_state
                                            transp_msg(l).counter += 1
                                            If transp_msg(l).counter > 2 Then
                                                updated_transp = True
                                            End If
                                        End If
                                    Else
                                        transp_msg(l).transp_nr = transp_nr
                                        transp_msg(l).last_state = transp_state
                                        transp_msg(l).counter = 1
                                        transp_state_list += 1
                                    End If
                                End If
                            Next m

                        Next k


                        ' The text starts with the input's total report count in brackets, then
                        ' each transponder whose last state is detected. Since the text is never
                        ' empty by then, each number gets a leading semicolon, as in
                        ' "[12];1234;56".
                        sort_transponding = "[" & BDL16_Transp(j, i, 0).msg_counter & "]"

                        For k = 1 To transp_state_list
                            If transp_msg(k).last_state = state_transp.detected Then
                                If sort_transponding <> "" Then
                                    sort_transponding &= ";"
                                End If
                                sort_transponding &= CStr(transp_msg(k).transp_nr)
                            End If
                        Next

                    End If

                    ' An input with no reports gets empty text and the neutral style, since
                    ' updated_transp stays False.
                    Grid(j, transp_nr_list) = sort_transponding

                    cr = Grid.GetCellRange(j, CInt(transp_nr_list))

                    If updated_transp = True Then
                        cr.Style = cs_white
                    Else
                        cr.Style = cs_neutral
                    End If


                Next

            Next
            ' The selection moves to cell 0,0 before the saved scroll position is restored, so the
            ' view ends where the user left it.
            Grid.Select(0, 0, True)
            Grid.ScrollPosition = NewTopLeft
            Grid.Redraw = True

        End If
    End Sub


    Private Sub Button_Refresh_Grid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Refresh_Grid.Click

        Refresh_Grid()


    End Sub

    ''' <summary>
    ''' With auto reset ticked, all counters and histories are cleared before the power command is
    ''' sent, so the grid shows only reports that arrive after it.
    ''' </summary>
    Private Sub PowerOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerOn.Click

        If CheckBoxAutoReset.Checked = True Then
            Call Button_Reset_All_Click(New System.Object, New System.EventArgs)
        End If

        LoconetAPI.TxPacket(New Loconet.PkSetPowerOn)

    End Sub

    Private Sub PowerOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerOff.Click

        If CheckBoxAutoReset.Checked = True Then
            Call Button_Reset_All_Click(New System.Object, New System.EventArgs)
        End If

        LoconetAPI.TxPacket(New Loconet.PkSetPowerOff)
    End Sub

    Private Sub CloseSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseSwitch.Click

        ' Sends a closed, on command for the typed switch number; Integer.Parse throws on text
        ' that is not a whole number, and then no packet is sent.
        LoconetAPI.TxPacket(New Loconet.PkSetSwitch(Integer.Parse(SwitchNum.Text), Loconet.SwitchState.Closed, Loconet.OnOffState.On))

    End Sub

    Private Sub ThrowSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThrowSwitch.Click

        LoconetAPI.TxPacket(New Loconet.PkSetSwitch(Integer.Parse(SwitchNum.Text), Loconet.SwitchState.Thrown, Loconet.OnOffState.On))

    End Sub

    ''' <summary>
    ''' Stores the busy packet's ID before sending it; BDLDispMsg compares incoming peer transfers
    ''' against this ID to pick out the bad-frame and collision reply.
    ''' </summary>
    Private Sub Button_Update_Counter_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Update_Counter.Click
        Dim packet As New Loconet.PkBusy
        m_sctReqID = packet.ID
        LoconetAPI.TxPacket(packet)
    End Sub

End Class

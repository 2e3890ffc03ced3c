' Reacts to LocoNet long-acknowledge replies from DS64 modules while the settings form reads or
' writes their option switches (OPSW), and sends the next request after each reply. There are two
' modes. Plain mode walks the OPSW flags of one board, or of all boards, one request per reply.
' DS64Mode reads or writes the address and route table: for each table index it first writes eight
' index bits, then transfers OPSW 33..64 bit by bit through DS64Res. The pending request, the
' DS64* fields and myTimerAckDS64 hold the shared state between replies, so each reply must be
' answered before the next request goes out.
Imports System.Windows.Forms

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    'All_Modules:true
    'DS64_Nr:unsichtbar!!! Array Adress of DS in Adress_DS
    'OPSW:Number of OPSW
    'Action:read, write

    Public Sub Packetds64(ByVal objPacket As RRAutoLib.Loconet.Packet)
        ' Only LONG_ACK packets are handled here; any other opcode is ignored.
        Select Case objPacket.OpCode
            Case RRAutoLib.Loconet.OpCodes.LONG_ACK
                Dim tmp_str As String
                Dim idx As Integer
                Dim idx2 As Integer
                Dim idx3 As Integer
                Dim switch_up As Integer
                Dim switch_low As Integer
                Dim switch_state As String
                Dim switch_state_neu As String
                Dim idx1 As Integer
                Dim idx_err As Integer
                Dim idx_found As Boolean
                Dim idx_done As Boolean
                Dim blank_state As String = ""
                Dim blank_state_neu As String = ""
                Dim i As Integer
                Dim Packet_LongAck As RRAutoLib.Loconet.PkLongAck
                ' The Select above guarantees the opcode, so the packet is treated as a long
                ' acknowledge.
                Packet_LongAck = objPacket
                If (debug) Then Call log_message("DS64 response received")
                ' Only accepted replies go on. Any other long-ack type returns without stopping
                ' the timer or sending a further request.
                If (Packet_LongAck.Type = RRAutoLib.Loconet.LongAckType.Accepted_Command_Implemented_Reply Or _
                     Packet_LongAck.Type = RRAutoLib.Loconet.LongAckType.Accepted_Command_Implemented_Blind) Then
                    ' Replies are compared as hex text. "B4 50 7F 64" acknowledges a write, "B4 50
                    ' 30 2B" reports a closed OPSW and "B4 50 10 0B" a thrown one.
                    Dim tmp_Packet As String = Packet_LongAck.BytesToString(True)
                    ' DS64Mode means the route/address table transfer is running; the Else branch
                    ' further down handles plain OPSW replies.
                    If DS64Mode = True Then
                        ' The reply arrived, so the acknowledge timer is stopped before the next
                        ' request is started further down.
                        myTimerAckDS64.Enabled = False
                        myTimerAckDS64.Stop()
                        ' DS64Setting is the phase that writes the table index bits through OPSW
                        ' 25..32, so every reply in it must be a plain write acknowledge.
                        If DS64Setting = True Then
                            If tmp_Packet = "B4 50 7F 64" Then
                                idx = 1
                            Else
                                MessageBox.Show("Error 2", "Configuration DS64", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' Sequence 7 is the eighth index bit (OPSW 32), so the index phase
                            ' ends and the data phase over OPSW 33..64 follows.
                            If DS64Sequence = 7 Then
                                DS64Setting = False
                            End If
                        Else
                            ' The data phase uses OPSW 33..64. In write mode only an acknowledge
                            ' is expected; in read mode the reply carries the bit.
                            If Pending_OPSW_DS64.Action = action_state.write Then
                                If tmp_Packet = "B4 50 7F 64" Then
                                    idx = 1
                                Else
                                    MessageBox.Show("Problem with write of index", "Configuration DS64", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                If tmp_Packet = "B4 50 30 2B" Then
                                    ' DS64Res is indexed by the OPSW number and holds 1 for closed
                                    ' and 0 for thrown.
                                    DS64Res(DS64OPSW) = 1
                                ElseIf tmp_Packet = "B4 50 10 0B" Then
                                    DS64Res(DS64OPSW) = 0
                                Else
                                    MessageBox.Show("Error-Msg " & tmp_Packet, "Configuration DS64", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                            ' OPSW 64 is the last data bit, so the table entry at DS64Index is
                            ' complete and is no longer marked as modified.
                            If DS64OPSW = 64 Then
                                DS64Idx(DS64SaveBoardNumber, DS64Index).modified = False
                                If Pending_OPSW_DS64.Action = action_state.read Then
                                    switch_up = 0
                                    switch_low = 0
                                    idx1 = 0
                                    idx_err = 0
                                    idx = 0
                                    ' Rebuilds the low seven address bits of both switches, from
                                    ' OPSW 33..39 for the first and 49..55 for the second.
                                    Do
                                        switch_up = switch_up + (DS64Res(33 + idx) * 2 ^ idx)
                                        switch_low = switch_low + (DS64Res(49 + idx) * 2 ^ idx)
                                        idx = idx + 1
                                    Loop While idx <= 6
                                    ' The upper four bits come from OPSW 41..44 and 57..60. OPSW
                                    ' 40 and 56 are skipped, which matches the layout used when
                                    ' writing.
                                    idx = 0
                                    Do
                                        idx1 = idx1 + (DS64Res(41 + idx) * 2 ^ idx)
                                        idx_err = idx_err + (DS64Res(57 + idx) * 2 ^ idx)
                                        idx = idx + 1
                                    Loop While idx <= 3
                                    ' The address is the 11-bit value plus one. Example: only OPSW
                                    ' 33 and 41 set gives low part 1 and high part 1, so 1 + 128 +
                                    ' 1 = 130.
                                    switch_up = switch_up + (idx1 << 7) + 1
                                    switch_low = switch_low + (idx_err << 7) + 1
                                    ' OPSW 46 and 62 are the closed/thrown flags of the first and
                                    ' second switch.
                                    If DS64Res(46) <> 0 Then
                                        switch_state = "(c)"
                                    Else
                                        switch_state = "(t)"
                                    End If
                                    If DS64Res(62) <> 0 Then
                                        switch_state_neu = "(c)"
                                    Else
                                        switch_state_neu = "(t)"
                                    End If
                                    ' Indices 0 and 1 hold the module's own switch addresses;
                                    ' indices from 16 up are route entries.
                                    Select Case DS64Index
                                        Case 0
                                            If ds64_ops_logic = True Then
                                                ' 10 >> 1 = 5 and 14 >> 1 = 7, so the rows come from
                                                ' DS64_OPSW_logic entries 5 and 7. The grid column
                                                ' is the board number + 1.
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(10 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                                DS64_Grid.Item(DS64_OPSW_logic(10 >> 1).grid_line, DS64SaveBoardNumber + 1) = switch_up
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(14 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                                DS64_Grid.Item(DS64_OPSW_logic(14 >> 1).grid_line, DS64SaveBoardNumber + 1) = switch_low
                                            End If
                                        Case 1
                                            If ds64_ops_logic = True Then
                                                ' Index 1 uses DS64_OPSW_logic entries 9 and 11 (18
                                                ' >> 1 and 22 >> 1) for addresses #3 and #4.
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(18 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                                DS64_Grid.Item(DS64_OPSW_logic(18 >> 1).grid_line, DS64SaveBoardNumber + 1) = switch_up
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(22 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                                DS64_Grid.Item(DS64_OPSW_logic(22 >> 1).grid_line, DS64SaveBoardNumber + 1) = switch_low
                                            End If
                                        Case Else
                                            ' Each route uses four indices, and routes 1..8 map to
                                            ' grid rows 29..36. Example: index 21 falls in 20..23,
                                            ' which is row 30. An index from 2 to 15 matches no
                                            ' range and leaves idx3 unchanged.
                                            If DS64Index >= 16 And DS64Index <= 19 Then
                                                idx3 = 29
                                            End If
                                            If DS64Index >= 20 And DS64Index <= 23 Then
                                                idx3 = 30
                                            End If
                                            If DS64Index >= 24 And DS64Index <= 27 Then
                                                idx3 = 31
                                            End If
                                            If DS64Index >= 28 And DS64Index <= 31 Then
                                                idx3 = 32
                                            End If
                                            If DS64Index >= 32 And DS64Index <= 35 Then
                                                idx3 = 33
                                            End If
                                            If DS64Index >= 36 And DS64Index <= 39 Then
                                                idx3 = 34
                                            End If
                                            If DS64Index >= 40 And DS64Index <= 43 Then
                                                idx3 = 35
                                            End If
                                            If DS64Index >= 44 And DS64Index <= ConstNumberDS64Index Then
                                                idx3 = 36
                                            End If
                                            If ds64_ops_logic = True Then
                                                ' 2048 is all eleven bits set plus one and is shown
                                                ' as an empty entry. Any other address is added as
                                                ' "address(c)," or "address(t),".
                                                If switch_up <> 2048 Then
                                                    tmp_str = switch_up.ToString & switch_state & ","
                                                Else
                                                    tmp_str = ""
                                                End If
                                                If switch_low <> 2048 Then
                                                    blank_state = switch_low.ToString & switch_state_neu & ","
                                                Else
                                                    blank_state = ""
                                                End If
                                                rg = DS64_Grid.GetCellRange(idx3, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Route
                                                ' The text is appended, so the four indices of a
                                                ' route add their switches to the same cell in index
                                                ' order.
                                                DS64_Grid.Item(idx3, DS64SaveBoardNumber + 1) = DS64_Grid.Item(idx3, DS64SaveBoardNumber + 1) + tmp_str & blank_state
                                            End If
                                            'Update DS64Idx(ds64_board,opsw_index)
                                            DS64Idx(DS64SaveBoardNumber, DS64Index).value1 = switch_up
                                            ' The decoded addresses and flags are also kept in
                                            ' DS64Idx, so a later write can rebuild the bits from
                                            ' them.
                                            If switch_state = "(c)" Then
                                                DS64Idx(DS64SaveBoardNumber, DS64Index).status1 = opsw_state.closed
                                            Else
                                                DS64Idx(DS64SaveBoardNumber, DS64Index).status1 = opsw_state.thrown
                                            End If
                                            DS64Idx(DS64SaveBoardNumber, DS64Index).value2 = switch_low
                                            If switch_state_neu = "(c)" Then
                                                DS64Idx(DS64SaveBoardNumber, DS64Index).status2 = opsw_state.closed
                                            Else
                                                DS64Idx(DS64SaveBoardNumber, DS64Index).status2 = opsw_state.thrown
                                            End If
                                    End Select
                                Else
                                    ' After a write the values are already in the grid, so only
                                    ' the cell style is reset.
                                    Select Case DS64Index
                                        Case 0
                                            If ds64_ops_logic = True Then
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(10 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(14 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                            End If
                                        Case 1
                                            If ds64_ops_logic = True Then
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(18 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                                rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(22 >> 1).grid_line, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                            End If
                                        Case Else
                                            If ds64_ops_logic = True Then
                                                ' Row 28 + DS64Route is the same row the read path
                                                ' uses; route 1 gives row 29.
                                                rg = DS64_Grid.GetCellRange(28 + DS64Route, DS64SaveBoardNumber + 1)
                                                rg.Style = cs_DS64Number
                                            End If
                                    End Select
                                End If 'next index when read of previous is in

                                ' Looks for the next modified index after the current one, but
                                ' only up to DS64Limit.
                                i = DS64Index + 1
                                idx_found = False
                                Do While i <= DS64Limit And idx_found = False
                                    If DS64Idx(DS64SaveBoardNumber, i).modified = True Then
                                        DS64Index = i
                                        idx_found = True
                                    Else
                                        i = i + 1
                                    End If
                                Loop
                                If idx_found = True Then
                                    Select Case DS64Index
                                        Case Is < 16
                                        Case Else
                                            ' Example: index 21 gives idx3 = 1, so this is route
                                            ' 2, and (21 − 20) * 2 + 1 = switch 3. Each index
                                            ' carries two switches, so the switch numbers are 1,
                                            ' 3, 5 and 7.
                                            idx3 = Fix((DS64Index - 16) / 4)
                                            DS64Route = idx3 + 1
                                            DS64RouteSwitch = (DS64Index - (16 + (idx3 * 4))) * 2 + 1
                                    End Select
                                    ' Restarts the index phase. Sequence −1 makes the first send
                                    ' use OPSW 25, and DS64OPSW 32 makes the data phase start at
                                    ' 33.
                                    DS64Setting = True
                                    DS64Sequence = -1
                                    DS64OPSW = 32
                                Else
                                    ' No table entries are left, so control goes back to plain
                                    ' OPSW handling with the action that was saved before the
                                    ' table transfer.
                                    DS64ModeDone = True
                                    DS64Mode = False 'Next Step DS64
                                    DS64Initialized = False
                                    'in reading routines enable button and resume subroutine
                                    idx = DS64SaveBoardNumber
                                    idx1 = DS64SaveOPSWNumber
                                    Pending_OPSW_DS64.Action = Pending_OPSW_DS64.Previous_Action
                                    idx_done = False
                                    ' Starting at the saved board and OPSW, looks for the next
                                    ' modified OPSW. When All_Modules is set it moves on through
                                    ' the boards up to index 60.
                                    Do While DS64_OPSW(idx, idx1).modified = False And idx_done = False

                                        If idx1 < ConstNumberOPSWDS64 Then
                                            idx1 = idx1 + 1
                                        Else
                                            If Pending_OPSW_DS64.All_Modules = True Then
                                                idx1 = 1
                                                If idx < 60 Then
                                                    idx = idx + 1
                                                Else
                                                    idx_done = True
                                                End If
                                            Else
                                                idx_done = True
                                            End If
                                        End If
                                    Loop
                                    If idx_done = False Then
                                        StatusBar1.Text = "Reading DS64 OPSW ..." 'Next reading step
                                    End If
                                End If
                            End If
                        End If
                    Else 'No DS64Mode
                        ' Plain mode: the reply gives the state of the pending OPSW of board
                        ' Adr_DS(DS64_Nr).
                        If tmp_Packet = "B4 50 7F 64" Then
                            idx = 1
                        End If
                        If tmp_Packet = "B4 50 30 2B" Then
                            DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW).state = opsw_state.closed
                        End If
                        If tmp_Packet = "B4 50 10 0B" Then
                            DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW).state = opsw_state.thrown
                        End If
                        If tmp_Packet <> "B4 50 30 2B" And tmp_Packet <> "B4 50 10 0B" And tmp_Packet <> "B4 50 7F 64" Then
                            idx3 = 51 + 4
                        End If
                        ' The modified flag is cleared for any accepted reply, whatever text it
                        ' carried.
                        DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW).modified = False
                        ' In the plain grid, thrown shows as an unchecked cell and closed as a
                        ' checked one. The row comes from board 0's entry, which all board columns
                        ' share, and the column is the board + 1.
                        If ds64_ops_logic = False Then
                            If DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW).state = opsw_state.thrown Then
                                DS64_Grid.Item(DS64_OPSW(0, Pending_OPSW_DS64.OPSW).grid_line, Adr_DS(Pending_OPSW_DS64.DS64_Nr) + 1) = False
                            Else
                                DS64_Grid.Item(DS64_OPSW(0, Pending_OPSW_DS64.OPSW).grid_line, Adr_DS(Pending_OPSW_DS64.DS64_Nr) + 1) = True
                            End If
                            cr_white = DS64_Grid.GetCellRange(DS64_OPSW(0, Pending_OPSW_DS64.OPSW).grid_line, Adr_DS(Pending_OPSW_DS64.DS64_Nr) + 1)
                            cr_white.Style = cs_DS64white
                        Else
                            ds64_opsw_update(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW)
                        End If
                        ' Editing of the board's column is turned back on once its last OPSW has
                        ' been answered.
                        If Pending_OPSW_DS64.OPSW = last_OPSW_DS64 Then
                            DS64_Grid.Cols(1 + Adr_DS(Pending_OPSW_DS64.DS64_Nr)).AllowEditing = True
                        End If

                        myTimerAckDS64.Enabled = False
                        myTimerAckDS64.Stop()
                        ' Looks for the next modified OPSW after the current one on the same
                        ' board, starting the grid selection at row 1 of that column.
                        idx = Adr_DS(Pending_OPSW_DS64.DS64_Nr)
                        idx1 = Pending_OPSW_DS64.OPSW
                        i = 0
                        idx_done = False
                        idx_found = False
                        Do While idx_found = False And idx_done = False
                            If idx1 < ConstNumberOPSWDS64 Then
                                idx1 += 1
                                If DS64_OPSW(idx, idx1).modified = True Then
                                    idx_found = True
                                End If
                                DS64_Grid.Select(1, Adr_DS(Pending_OPSW_DS64.DS64_Nr) + 1, True)
                            Else
                                'New routine to read routes
                                If i <= ConstNumberDS64Index Then
                                    ' Once the plain OPSW are used up, table indices are scanned
                                    ' from 0. The first modified one switches to DS64Mode, and
                                    ' route and switch are worked out as above.
                                    If DS64Idx(Adr_DS(Pending_OPSW_DS64.DS64_Nr), i).modified = True Then
                                        idx_found = True
                                        DS64Mode = True 'Next Step DS64
                                        DS64Index = i
                                        Select Case DS64Index
                                            Case Is < 16
                                            Case Else
                                                idx3 = Fix((DS64Index - 16) / 4)
                                                DS64Route = idx3 + 1
                                                DS64RouteSwitch = (DS64Index - (16 + (idx3 * 4))) * 2 + 1
                                        End Select
                                    Else
                                        i = i + 1
                                    End If
                                Else
                                    ' Moves to the next board. idx1 = 0 so the next loop pass
                                    ' first raises it to OPSW 1; i is reset so the table scan
                                    ' starts again at index 0.
                                    If Pending_OPSW_DS64.All_Modules = True Then
                                        idx1 = 0 ' set the opsw to 0 for the next module
                                        i = 0
                                        If idx < 60 Then
                                            idx = idx + 1
                                        Else
                                            idx_done = True
                                        End If
                                    Else
                                        idx_done = True
                                    End If
                                End If
                            End If
                        Loop
                    End If
                    ' Nothing is left to send, so both handlers are removed. Later packets and
                    ' timer ticks then no longer reach this code.
                    If idx_done = True And DS64_OPSW(idx, idx1).modified = False And DS64Mode = False Then
                        RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, New RRAutoLib.Loconet.LoconetService.RxPacketHandler(AddressOf RxPacketds64)
                        RemoveHandler myTimerAckDS64.Tick, AddressOf TimerEventAckDS64
                        ' When reading all modules, this step goes on to the CV read before the
                        ' buttons are enabled again.
                        If read_all_module = True Then
                            Call cml_read_cv()
                            enable_buttons()
                            StatusBar1.Text = "Done ..."
                        Else
                            StatusBar1.Text = "Done ..."
                            enable_buttons()
                        End If
                    ElseIf DS64Mode = False Then 'Routine Modules DS54_PM_Speed, etc.
                        ' Sends the next plain OPSW request with a fresh retry count. The board
                        ' number sent is taken from ds64_boards.
                        retry_counter_DS64 = 0
                        Pending_OPSW_DS64.DS64_Nr = ds64_boards(idx).number
                        Pending_OPSW_DS64.OPSW = idx1
                        send_ops_ds64()
                    Else 'DS64 Routes

                        ' The table transfer state is set up once per entry into DS64Mode, and the
                        ' board and OPSW are saved so the plain scan can resume there.
                        If DS64Initialized = False Then
                            DS64SaveBoardNumber = idx
                            DS64SaveOPSWNumber = idx1
                            DS64Initialized = True
                            DS64Setting = True
                            DS64ModeDone = False
                            DS64Sequence = -1
                            DS64OPSW = 32
                            ' The notice is shown once. The flag is kept under
                            ' Software\Loconet-Checker in the current user's registry hive.
                            If DS64FirstTime = False Then
                                DS64FirstTime = True
                                MessageBox.Show("Reading of the routes will take a while! If you don't use routes, set OPSW " & """" & "Routes disabled" & """", "Configuration DS64", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Dim FirstTimeRoute As Microsoft.Win32.RegistryKey
                                FirstTimeRoute = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                                FirstTimeRoute.SetValue("DS64FirstTime", "True")
                            End If

                            ' The whole table is handled only when OPSW 16 is thrown and
                            ' DS64RoutesRead is set. Otherwise the limit is 1, and the route
                            ' indices are unmarked so that only indices 0 and 1 are sent.
                            If DS64_OPSW(DS64SaveBoardNumber, 16).state = opsw_state.thrown And DS64RoutesRead = True Then
                                DS64Limit = ConstNumberDS64Index
                            Else
                                DS64Limit = 1
                                For idx = 16 To ConstNumberDS64Index
                                    DS64Idx(DS64SaveBoardNumber, idx).modified = False
                                Next
                            End If
                        End If
                        ' Previous_Action is checked because Action is overwritten with write for
                        ' every index-bit send.
                        If Pending_OPSW_DS64.Previous_Action = action_state.write Then
                            switch_state = "Writing"
                            ' At Sequence 6 the next send is the last index bit, so the data bits
                            ' for OPSW 33..64 are built from DS64Idx before the data phase starts.
                            If DS64Setting = True And DS64Sequence = 7 - 1 Then
                                For idx = 1 To 2
                                    If idx = 1 Then
                                        ' The base is OPSW 33 for the first switch and 49 for the
                                        ' second. The stored address minus one undoes the +1 added
                                        ' when reading.
                                        idx2 = 49 - 16
                                        idx3 = DS64Idx(DS64SaveBoardNumber, DS64Index).value1 - 1
                                    Else
                                        idx2 = 65 - 16
                                        idx3 = DS64Idx(DS64SaveBoardNumber, DS64Index).value2 - 1
                                    End If
                                    ' Address bits 0..6 go to OPSW base..base+6.
                                    For idx1 = 0 To 6
                                        If (idx3 >> idx1) And 1 Then
                                            DS64Res(idx2 + idx1) = 1
                                        Else
                                            DS64Res(idx2 + idx1) = 0
                                        End If
                                    Next
                                    ' OPSW 40 or 56 is always written as 0; the read decode skips
                                    ' it.
                                    DS64Res(idx2 + 7) = 0
                                    ' Address bits 7..10 go to OPSW base+8..base+11. Example:
                                    ' address 130 gives value 129, so OPSW 33 and 41 become 1.
                                    For idx1 = 7 To 10
                                        If (idx3 >> idx1) And 1 Then
                                            DS64Res(idx2 + 1 + idx1) = 1
                                        Else
                                            DS64Res(idx2 + 1 + idx1) = 0
                                        End If
                                    Next
                                    ' OPSW base+12..base+15 (45..48 or 61..64) are cleared; this
                                    ' includes the flag bits 46 and 62.
                                    For idx1 = 12 To 15
                                        DS64Res(idx2 + idx1) = 0
                                    Next
                                    ' The closed/thrown flags are written only when the index is
                                    ' above 2, so for indices 0..2 they stay 0 from the clearing
                                    ' above.
                                    If DS64Index > 2 Then
                                        DS64Res(46) = DS64Idx(DS64SaveBoardNumber, DS64Index).status1
                                        DS64Res(62) = DS64Idx(DS64SaveBoardNumber, DS64Index).status2
                                    End If
                                Next
                            End If
                            switch_state = "Writing"
                        Else
                            switch_state = "Reading"
                        End If
                        Select Case DS64Index
                            Case 0
                                StatusBar1.Text = switch_state & " DS64_" & DS64SaveBoardNumber & " Switch Adresses #1 and #2 ..."
                            Case 1
                                StatusBar1.Text = switch_state & " DS64_" & DS64SaveBoardNumber & " Switch Adresses #3 and #4 ..."
                            Case Else
                                StatusBar1.Text = switch_state & " DS64_" & DS64SaveBoardNumber & " Routes ...#" & DS64Route & " Switch  #" & DS64RouteSwitch
                        End Select
                        ' Index phase: each reply moves on by one bit. A set index bit is sent as
                        ' low and a clear one as high.
                        If DS64Setting = True Then
                            DS64Sequence = DS64Sequence + 1
                            ' Example: for index 17 (binary 10001), sequence 0 sends low, sequence
                            ' 1 sends high, and so on up to bit 7.
                            If (DS64Index >> DS64Sequence) And 1 Then
                                Pending_OPSW_DS64.state = LoconetChecker.state.low
                            Else
                                Pending_OPSW_DS64.state = LoconetChecker.state.hi
                            End If
                            Pending_OPSW_DS64.Action = action_state.write
                            ' Sequence values 0..7 map to OPSW 25..32.
                            Pending_OPSW_DS64.OPSW = 25 + DS64Sequence
                            send_ops_ds64()
                        Else
                            ' Data phase: steps through OPSW 33..64. At 64 nothing is sent from
                            ' here, because the reply for 64 is handled at the top of the data
                            ' branch.
                            If DS64OPSW < (65 - 1) Then
                                DS64OPSW += 1
                                Pending_OPSW_DS64.Action = Pending_OPSW_DS64.Previous_Action
                                Pending_OPSW_DS64.OPSW = DS64OPSW
                                If Pending_OPSW_DS64.Action = action_state.write Then
                                    ' For a write, the value sent is the bit prepared in DS64Res.
                                    Pending_OPSW_DS64.state = DS64Res(DS64OPSW)
                                End If
                                send_ops_ds64()
                            End If
                        End If
                    End If 'End If DS64Mode = True
                End If 'End Loconet.LongAckType.Accepted
        End Select
    End Sub

    ''' <summary>
    ''' One table entry per board and index, holding two switch addresses (decoded value plus one)
    ''' and their closed/thrown flags.
    ''' </summary>
    Public Structure IndexDS64
        Public modified As Boolean
        Public value1 As Integer
        Public value2 As Integer
        ''' <summary>
        ''' Status values are copied straight into DS64Res(46) and DS64Res(62), which are read back
        ''' as bits, so thrown must be 0 and closed 1.
        ''' </summary>
        Public status1 As opsw_state
        Public status2 As opsw_state
    End Structure

    ''' <summary>
    ''' Tells whether a pending request reads or writes the OPSW.
    ''' </summary>
    Public Enum action_state As Integer
        write = 0
        read = 1
    End Enum

    Public Enum cmlAction_type As Integer
        dccbase = 0
        sensorbase = 1
        display = 2
    End Enum

    Public Enum data_type As Integer
        header = 0
        bool = 1
        combobox = 2
        number = 3
        route = 4
    End Enum

    ''' <summary>
    ''' One plain OPSW of a board, as held in DS64_OPSW(board, opsw).
    ''' </summary>
    Public Structure opsw
        Public modified As Boolean
        Public state As opsw_state
        Public description As String
        Public active As Boolean
        Public def As Boolean
        ''' <summary>
        ''' The grid row that shows this OPSW. Only board 0's value is used to place every board's
        ''' cell.
        ''' </summary>
        Public grid_line As Integer
        Public logic_number As Integer
    End Structure

    Public Structure opsw_logic
        Public modified As Boolean
        Public state As opsw_state
        Public description As String
        Public data_type As data_type
        Public grid_line As Integer
    End Structure

    ''' <summary>
    ''' thrown = 0 and closed = 1 match the bit values in DS64Res.
    ''' </summary>
    Public Enum opsw_state As Integer
        thrown = 0
        closed = 1
        not_defined = 99
    End Enum

    ''' <summary>
    ''' Pending request for another module type, with the same shape as the DS64 request below but
    ''' without a saved action or state.
    ''' </summary>
    Public Structure pending_opws_bdl
        Public All_Modules As Boolean
        Public BDL_Nr As Integer
        Public OPSW As Integer
        Public Action As action_state
    End Structure

    ''' <summary>
    ''' The DS64 request currently in flight; send_ops_ds64 sends it and Packetds64 moves it
    ''' forward.
    ''' </summary>
    Public Structure pending_opws_ds64
        Public All_Modules As Boolean
        ''' <summary>
        ''' A module number taken from ds64_boards, which Adr_DS maps to the board index of the
        ''' arrays.
        ''' </summary>
        Public DS64_Nr As Integer
        Public OPSW As Integer
        Public Action As action_state
        ''' <summary>
        ''' The user's read or write choice, restored after the table transfer has overwritten
        ''' Action.
        ''' </summary>
        Public Previous_Action As action_state
        ''' <summary>
        ''' The value sent with a write request.
        ''' </summary>
        Public state As LoconetChecker.state
    End Structure

    Public Structure pending_opws_pm
        Public All_Modules As Boolean
        Public PM_Nr As Integer
        Public OPSW As Integer
        Public Action As action_state
    End Structure

    Public Structure pending_opws_se
        Public All_Modules As Boolean
        Public SE_Nr As Integer
        Public OPSW As Integer
        Public Action As action_state
    End Structure

    Public Structure route
        Public switch_adr As Integer
        Public switch_state As System.Diagnostics.Switch
    End Structure
End Class

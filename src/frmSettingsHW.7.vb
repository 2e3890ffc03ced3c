' Handles Loconet long-acknowledge replies while OPSW settings of the boards in ds64_boards and
' se_boards are read or written, one request at a time. Each reply is matched by its hex text,
' stored in the OPSW tables and shown in the grids, and the handler then looks for the next entry
' flagged modified and sends it with send_ops_ds64 or send_ops_se. Pending_OPSW_DS64 and
' Pending_OPSW_SE describe the request in flight, and the ack timers are stopped as soon as a
' reply arrives. For the switch-address and route entries in DS64Idx, RxPacketds64 runs an index
' mode: it writes the entry number bit by bit into OPSW 25 to 32, then reads or writes OPSW 33 to
' 64, which carry that entry's data. When nothing is left, each handler removes itself from
' RxPacketOnSyncThread and its timer Tick; with read_all_module set, the single-event pass hands
' over to start_read_opsw_ds64 and the DS64 pass to cml_read_cv.
#Region "Imports"

Imports RRAutoLib.Loconet
Imports System.Threading
Imports Microsoft.Win32

#End Region

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "DS64"
    ''' <summary>
    ''' Processes one reply in the DS64 sequence and then issues the next request, so it only does
    ''' useful work while attached to RxPacketOnSyncThread during a running sequence. Each accepted
    ''' reply ends either with a new send or with the handlers detached. With DS64Mode set it steps
    ''' through the index mode: DS64Setting is true while the entry number goes out, then one data
    ''' OPSW from 33 to 64 is handled per reply. Otherwise it handles a plain OPSW of DS64_OPSW.
    ''' </summary>
    Public Sub RxPacketds64(ByVal objPacket As RRAutoLib.Loconet.Packet)

        Dim shs1 As String = ""
        Dim shs2 As String = ""
        Dim j As Integer
        Dim k As Integer
        Dim i As Integer
        Dim grid_row As Integer
        Dim found As Boolean
        Dim result_hs_b As Boolean
        Dim bcd_hs1 As Integer
        Dim result_hs_s1 As String
        Dim result_hs_s2 As String
        Dim result_hs_s3 As String
        Dim result_hs_1 As Integer
        Dim result_hs_2 As Integer
        Dim result_hs_3 As Integer
        Dim result_hs_4 As Integer
        Dim key_ds64_setting As RegistryKey
        Dim k1 As Integer
        Dim k2 As Integer
        Dim k3 As Integer
        Dim k4 As Integer

        ' Loconet command flow
        '
        ' Master -> Slave              "E0 10 B7 01 3F 00 00 40 12 5A"
        ' Slave -> Master              "E4 10 7F 01 3F 00 00 2B 0E"
        '
        ' Master -> Slave              AD 13 00 00 36
        ' Slave -> Master              B4 50 04 31       Write first 64 OPSWs
        '
        ' Master -> Slave              AB 00 3E 2A
        ' Slave -> Master              B4 50 7F 64

        '
        ' Master -> Slave              "E0 10 B7 01 3F 00 00 4D 12 0D"
        ' Slave -> Master              "E4 10 7F 01 3F 00 00 2B 0E"
        '
        ' Master -> Slave              AD 78 00 00 1E
        ' Slave -> Master              80 70 15 0E       Write last 64 OPSWs
        '
        ' Master -> Slave              AB 00 3E 2A
        ' Slave -> Master              B4 50 7F 64

        ' Master -> Slave              "E0 10 BB FF B7 01 3D 00 40 09 00 54"
        ' Slave -> Master              "E4 10 7F 01 3D 2B 0E"
        '
        ' Master -> Slave              AD 10 00 10 0E
        ' Slave -> Master              80 70 15 0E       Write OPSW 1 to 8
        '
        ' Master -> Slave              AB 00 3E 2A
        ' Slave -> Master              B4 50 7F 64

        Dim objLongAck As RRAutoLib.Loconet.PkLongAck              ' define LongAck object

        Dim shs As String = ""

        ' Only LONG_ACK packets are considered, and among them only those of type 0x6F; every
        ' other packet passes through this handler without effect.
        If objPacket.OpCode = OpCodes.LONG_ACK Then
            objLongAck = objPacket
            If debug Then
                Dim str As String = "DS64 response received"
                functions.log_message(str)
            End If
            If objLongAck.Type = RRAutoLib.Loconet.LongAckType.ShortAck_0x6F Or _
                    objLongAck.Type = RRAutoLib.Loconet.LongAckType.LongAck_0x6F Then

                ' The reply is compared as the spaced hex text from BytesToString(True). "B4 50 7F
                ' 64" is the plain acknowledge, "B4 50 30 2B" reports a closed OPSW and "B4 50 10
                ' 0B" a thrown one.
                shs = objPacket.BytesToString(True)  ' get the packet as string
                If DS64Mode Then
                    ' A reply arrived, so the ack timer that would otherwise fire
                    ' TimerEventAckDS64 is stopped before the next request is sent.
                    myTimerAckDS64.Enabled = False
                    myTimerAckDS64.Stop()

                    ' While DS64Setting is true, the reply belongs to one of the writes of OPSW 25
                    ' to 32 that carry the bits of DS64Index, so only an acknowledge is expected.
                    If DS64Setting Then           ' Setting of the Bits

                        ' Any other reply only raises a message box; the sequence still goes on
                        ' with the next bit.
                        If shs = "B4 50 7F 64" Then
                            j = 1
                        Else
                            MessageBox.Show("Error 2", "Configuration DS64", _
                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                        ' DS64Sequence counts 0 to 7 for OPSW 25 to 32. Once the eighth bit is
                        ' acknowledged, the index is complete and the following replies belong to
                        ' the data OPSWs 33 to 64.
                        If DS64Sequence = 7 Then
                            DS64Setting = False
                        End If

                    Else            ' Reading End Bit

                        ' Pending_OPSW_DS64.Action was set to Previous_Action when the data OPSW
                        ' was sent, so it tells whether this reply acknowledges a write or reports
                        ' a read value.
                        If Pending_OPSW_DS64.Action = action_state.write Then
                            If shs = "B4 50 7F 64" Then
                                j = 1
                            Else
                                MessageBox.Show("Problem with write of index", "Configuration DS64", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            ' Read values go into DS64Res at position DS64OPSW, so DS64Res(33) to
                            ' DS64Res(64) mirror the data block of the current index. An
                            ' unexpected reply leaves the previous value in place.
                            If shs = "B4 50 30 2B" Then          ' Reading
                                DS64Res(DS64OPSW) = 1
                            ElseIf shs = "B4 50 10 0B" Then
                                DS64Res(DS64OPSW) = 0
                            Else
                                MessageBox.Show("Error-Msg " & shs, "Configuration DS64", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If

                        ' OPSW 64 is the last data OPSW of an index. Only then is the whole block
                        ' in DS64Res, and only then is the index cleared from the modified set.
                        If DS64OPSW = 64 Then
                            DS64Idx(DS64SaveBoardNumber, DS64Index).modified = False
                            If Pending_OPSW_DS64.Action = action_state.read Then
                                result_hs_1 = 0
                                result_hs_2 = 0
                                result_hs_3 = 0
                                result_hs_4 = 0
                                j = 0
                                ' Bits 0 to 6 of the first address come from DS64Res(33..39) and
                                ' those of the second from DS64Res(49..55), each weighted by 2 ^
                                ' j.
                                Do
                                    result_hs_1 = result_hs_1 + DS64Res(33 + j) * (2 ^ j)
                                    result_hs_2 = result_hs_2 + DS64Res(49 + j) * (2 ^ j)
                                    j = j + 1
                                Loop Until j > 6
                                j = 0
                                ' Bits 7 to 10 come from DS64Res(41..44) and DS64Res(57..60).
                                ' DS64Res(40) and DS64Res(56) are skipped, matching the 0 the
                                ' write path puts there.
                                Do
                                    result_hs_3 = result_hs_3 + DS64Res(41 + j) * (2 ^ j)
                                    result_hs_4 = result_hs_4 + DS64Res(57 + j) * (2 ^ j)
                                    j = j + 1
                                Loop Until j > 3
                                ' The 11-bit raw value is raised by one, giving 1 to 2048. For
                                ' example, DS64Res(33)=1, DS64Res(34)=1 and DS64Res(41)=1 give 3 +
                                ' (1 << 7) + 1 = 132; the write path subtracts this 1 again.
                                result_hs_1 = result_hs_1 + (result_hs_3 << 7) + 1
                                result_hs_2 = result_hs_2 + (result_hs_4 << 7) + 1

                                ' DS64Res(46) and DS64Res(62) hold the direction of each address:
                                ' non-zero is shown as "(c)" and stored as closed, zero as "(t)"
                                ' and stored as thrown.
                                If DS64Res(46) Then
                                    result_hs_s1 = "(c)"
                                Else
                                    result_hs_s1 = "(t)"
                                End If
                                If DS64Res(62) Then
                                    result_hs_s2 = "(c)"
                                Else
                                    result_hs_s2 = "(t)"
                                End If

                                ' Index 0 carries switch addresses 1 and 2 and index 1 carries
                                ' addresses 3 and 4, as the status bar text names them. Their
                                ' numbers go to the rows given by DS64_OPSW_logic entries 5, 7, 9
                                ' and 11, in column board position + 1.
                                If DS64Index = 0 Then
                                    If ds64_ops_logic Then
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(5).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                        DS64_Grid.Item(DS64_OPSW_logic(5).grid_line, DS64SaveBoardNumber + 1) = result_hs_1
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(7).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                        DS64_Grid.Item(DS64_OPSW_logic(7).grid_line, DS64SaveBoardNumber + 1) = result_hs_2
                                    End If
                                ElseIf DS64Index = 1 Then
                                    If ds64_ops_logic Then
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(9).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                        DS64_Grid.Item(DS64_OPSW_logic(9).grid_line, DS64SaveBoardNumber + 1) = result_hs_1
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(11).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                        DS64_Grid.Item(DS64_OPSW_logic(11).grid_line, DS64SaveBoardNumber + 1) = result_hs_2
                                    End If
                                Else
                                    ' Route rows are 28 + route: indices 16 to 19 go to row 29,
                                    ' and so on up to indices 44 to 47 on row 36.
                                    If DS64Index >= 16 And DS64Index <= 19 Then
                                        grid_row = 29
                                    End If
                                    If DS64Index >= 20 And DS64Index <= 23 Then
                                        grid_row = 30
                                    End If
                                    If DS64Index >= 24 And DS64Index <= 27 Then
                                        grid_row = 31
                                    End If
                                    If DS64Index >= 28 And DS64Index <= 31 Then
                                        grid_row = 32
                                    End If
                                    If DS64Index >= 32 And DS64Index <= 35 Then
                                        grid_row = 33
                                    End If
                                    If DS64Index >= 36 And DS64Index <= 39 Then
                                        grid_row = 34
                                    End If
                                    If DS64Index >= 40 And DS64Index <= 43 Then
                                        grid_row = 35
                                    End If
                                    ' The last band is bounded by ConstNumberDS64Index rather than
                                    ' a fixed 47.
                                    If DS64Index >= 44 And DS64Index <= ConstNumberDS64Index Then
                                        grid_row = 36
                                    End If
                                    If ds64_ops_logic Then
                                        ' A raw value with all eleven bits set reads back as 2048
                                        ' and is taken as an unused route entry, so nothing is
                                        ' added to the cell for it.
                                        If result_hs_1 <> 2048 Then
                                            shs1 = result_hs_1.ToString & result_hs_s1 & ","
                                        Else
                                            shs1 = ""
                                        End If
                                        If result_hs_2 <> 2048 Then
                                            shs2 = result_hs_2.ToString & result_hs_s2 & ","
                                        Else
                                            shs2 = ""
                                        End If

                                        rg = DS64_Grid.GetCellRange(grid_row, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Route
                                        ' Each index appends its pair, for example "132(c),7(t),",
                                        ' to the route row, so the four indices of a route build
                                        ' the row text in index order on top of what the cell
                                        ' already held.
                                        DS64_Grid.Item(grid_row, DS64SaveBoardNumber + 1) = _
                                             DS64_Grid.Item(grid_row, DS64SaveBoardNumber + 1) + shs1 & shs2
                                    End If
                                    ' Only route indices keep their values in DS64Idx here; for
                                    ' indices 0 and 1 the numbers go to the grid alone.
                                    DS64Idx(DS64SaveBoardNumber, DS64Index).value1 = result_hs_1
                                    If result_hs_s1 = "(c)" Then
                                        DS64Idx(DS64SaveBoardNumber, DS64Index).status1 = opsw_state.closed
                                    Else
                                        DS64Idx(DS64SaveBoardNumber, DS64Index).status1 = opsw_state.thrown
                                    End If
                                    DS64Idx(DS64SaveBoardNumber, DS64Index).value2 = result_hs_2
                                    If result_hs_s2 = "(c)" Then
                                        DS64Idx(DS64SaveBoardNumber, DS64Index).status2 = opsw_state.closed
                                    Else
                                        DS64Idx(DS64SaveBoardNumber, DS64Index).status2 = opsw_state.thrown
                                    End If
                                End If
                            Else
                                ' After a write no values are shown; the affected cells only get
                                ' the cs_DS64Number style again. For routes, row 28 + DS64Route is
                                ' the same row the bands above select.
                                If DS64Index = 0 Then
                                    If ds64_ops_logic Then
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(5).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(7).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                    End If
                                ElseIf DS64Index = 1 Then
                                    If ds64_ops_logic Then
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(9).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(11).grid_line, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                    End If
                                Else
                                    If ds64_ops_logic Then
                                        rg = DS64_Grid.GetCellRange(28 + DS64Route, DS64SaveBoardNumber + 1)
                                        rg.Style = cs_DS64Number
                                    End If
                                End If
                            End If

                            ' Searches the board's later indices up to DS64Limit for one still
                            ' flagged modified. DS64Limit is 1 when routes are skipped, so then
                            ' only indices 0 and 1 are visited.
                            i = DS64Index + 1
                            found = False
                            While i <= DS64Limit And found = False
                                If DS64Idx(DS64SaveBoardNumber, i).modified Then
                                    DS64Index = i
                                    found = True
                                Else
                                    i = i + 1
                                End If
                            End While
                            If found Then
                                Select Case DS64Index
                                    Case 0   ' nothing
                                    Case 1   ' nothing
                                    Case Is >= 16
                                        ' Route entries start at index 16, four per route.
                                        ' Fix((idx - 16) / 4) + 1 gives the route, and the
                                        ' remainder gives the first of the two switches the index
                                        ' holds: 1, 3, 5 or 7. For example, index 21 gives Fix(5 /
                                        ' 4) = 1, so route 2, and (21 - 16 - 4 + 1) * 2 - 1 = 3.
                                        bcd_hs1 = Fix((DS64Index - 16) / 4)
                                        DS64Route = bcd_hs1 + 1
                                        DS64RouteSwitch = (DS64Index - 16 - bcd_hs1 * 4 + 1) * 2 - 1
                                    Case Else
                                End Select
                                ' Restarts index mode for the new index. DS64Sequence -1 is raised
                                ' to 0 before the first bit is sent, and DS64OPSW 32 is raised to
                                ' 33 before the first data OPSW.
                                DS64Setting = True
                                DS64Sequence = -1
                                DS64OPSW = 32
                            Else
                                ' No modified index remains on this board, so index mode ends.
                                ' DS64Initialized is cleared so that a later index mode saves
                                ' board and OPSW numbers again.
                                DS64ModeDone = True
                                DS64Mode = False
                                DS64Initialized = False
                                ' The plain OPSW scan resumes at the board and OPSW saved when
                                ' index mode began, with the action restored to what it was before
                                ' the index bits were written.
                                j = DS64SaveBoardNumber
                                k = DS64SaveOPSWNumber
                                Pending_OPSW_DS64.Action = Pending_OPSW_DS64.Previous_Action
                                result_hs_b = False
                                ' Moves on through the remaining OPSWs of board j. After the last
                                ' one, with All_Modules set, the board's DS64Idx entries are
                                ' checked and a modified one re-enters index mode; otherwise the
                                ' next board starts at OPSW 1, up to board 60. Without All_Modules
                                ' the scan ends at the board's last OPSW.
                                While DS64_OPSW(j, k).modified = False And result_hs_b = False And DS64Mode = False
                                    If k < ConstNumberOPSWDS64 Then
                                        k = k + 1
                                    Else
                                        If Pending_OPSW_DS64.All_Modules Then
                                            i = 0
                                            While i <= ConstNumberDS64Index And DS64Mode = False
                                                If DS64Idx(j, i).modified Then
                                                    DS64Mode = True
                                                    DS64Index = i
                                                    Select Case DS64Index
                                                        Case Is >= 16
                                                            bcd_hs1 = Fix((DS64Index - 16) / 4)
                                                            DS64Route = bcd_hs1 + 1
                                                            DS64RouteSwitch = (DS64Index - 16 - bcd_hs1 * 4 + 1) * 2 - 1
                                                    End Select
                                                Else
                                                    i = i + 1
                                                End If
                                            End While
                                            If DS64Mode = False Then
                                                k = 1
                                                If j < 60 Then
                                                    j = j + 1
                                                Else
                                                    result_hs_b = True
                                                End If
                                            End If
                                        Else
                                            result_hs_b = True
                                        End If
                                    End If
                                End While
                                ' result_hs_b false means a modified OPSW or a new index mode was
                                ' found, and its request is sent further below.
                                If result_hs_b = False Then
                                    StatusBar1.Text = "Reading DS64 OPSW ..."
                                End If
                            End If
                        End If
                    End If

                Else               ' Writes / Reads of OPSW
                    If shs = "B4 50 7F 64" Then          ' ack
                        j = 1
                    End If

                    If shs = "B4 50 30 2B" Then          ' right format and value       Reading/Writing
                        DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW). _
                                    state = opsw_state.closed
                    End If
                    If shs = "B4 50 10 0B" Then
                        DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW). _
                                    state = opsw_state.thrown
                    End If

                    If shs <> "B4 50 30 2B" And shs <> "B4 50 10 0B" And shs <> "B4 50 7F 64" Then     ' error
                        j = 55
                    End If
                    ' The OPSW is cleared from the modified set whatever the reply was, so an
                    ' unexpected reply is not resent from here.
                    DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW).modified = False

                    ' Without ds64_ops_logic, the grid shows the OPSW as a check box in row
                    ' DS64_OPSW(0, n).grid_line, with row positions taken from entry 0: checked
                    ' for closed, unchecked for thrown. With ds64_ops_logic, the cell update is
                    ' left to ds64_opsw_update.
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

                    ' Editing of the board's column is allowed again once last_OPSW_DS64 has been
                    ' answered.
                    If Pending_OPSW_DS64.OPSW = last_OPSW_DS64 Then
                        DS64_Grid.Cols(1 + Adr_DS(Pending_OPSW_DS64.DS64_Nr)).AllowEditing = True
                    End If

                    myTimerAckDS64.Enabled = False
                    myTimerAckDS64.Stop()

                    ' Scan order for the next request: the remaining OPSWs of this board, then its
                    ' modified DS64Idx entries (which switch to index mode), then, with
                    ' All_Modules, the next board up to position 60. k = 0 and i = 0 restart both
                    ' counters for the new board.
                    j = Adr_DS(Pending_OPSW_DS64.DS64_Nr)
                    k = Pending_OPSW_DS64.OPSW
                    i = 0
                    result_hs_b = False
                    found = False
                    While found = False And result_hs_b = False
                        If k < ConstNumberOPSWDS64 Then
                            k = k + 1
                            If DS64_OPSW(j, k).modified Then
                                found = True
                            End If
                            ' While OPSWs are stepped, the grid selection is kept on row 1 of this
                            ' board's column.
                            DS64_Grid.Select(1, Adr_DS(Pending_OPSW_DS64.DS64_Nr) + 1, True)
                        ElseIf i <= ConstNumberDS64Index Then
                            If DS64Idx(j, i).modified Then
                                found = True
                                DS64Mode = True
                                DS64Index = i
                                Select Case DS64Index
                                    Case 0   ' nothing
                                    Case 1   ' nothing
                                    Case Is >= 16
                                        bcd_hs1 = Fix((DS64Index - 16) / 4)
                                        DS64Route = bcd_hs1 + 1
                                        DS64RouteSwitch = (DS64Index - 16 - bcd_hs1 * 4 + 1) * 2 - 1
                                    Case Else
                                        ' nothing
                                End Select
                            Else
                                i = i + 1
                            End If
                        ElseIf Pending_OPSW_DS64.All_Modules Then
                            k = 0
                            i = 0
                            If j < 60 Then
                                j = j + 1
                            Else
                                result_hs_b = True
                            End If
                        Else
                            result_hs_b = True
                        End If
                    End While
                End If

                ' The sequence ends only when the scan ran out, the last checked OPSW is not
                ' modified and no index mode is active. Both handlers are then detached, so later
                ' LONG_ACKs and timer ticks no longer reach this code.
                If result_hs_b And DS64_OPSW(j, k).modified = False And DS64Mode = False Then
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketds64
                    RemoveHandler myTimerAckDS64.Tick, AddressOf TimerEventAckDS64
                    ' With read_all_module, the CV read through cml_read_cv follows before the
                    ' buttons are enabled again.
                    If read_all_module Then
                        cml_read_cv()
                        enable_buttons()
                        StatusBar1.Text = "Done ..."
                    Else
                        StatusBar1.Text = "Done ..."
                        enable_buttons()
                    End If
                Else
                    ' A plain OPSW is next: the retry counter restarts, and the request carries
                    ' the board number from ds64_boards(j). The reply path finds the table
                    ' position again through Adr_DS.
                    If DS64Mode = False Then
                        retry_counter_DS64 = 0
                        Pending_OPSW_DS64.DS64_Nr = ds64_boards(j).number
                        Pending_OPSW_DS64.OPSW = k
                        send_ops_ds64()
                    Else
                        ' First step of an index mode on this board. Board and OPSW are saved for
                        ' the later resume, and writing the index starts from sequence -1 and data
                        ' OPSW 32.
                        If DS64Initialized = False Then
                            DS64SaveBoardNumber = j
                            Pending_OPSW_DS64.DS64_Nr = ds64_boards(j).number
                            DS64SaveOPSWNumber = k
                            DS64Initialized = True
                            DS64Setting = True
                            DS64ModeDone = False
                            DS64Sequence = -1
                            DS64OPSW = 32
                            ' The notice is shown once per run of this code path, and
                            ' DS64FirstTime is also written as "True" to the application's key
                            ' under HKEY_CURRENT_USER.
                            If DS64FirstTime = False Then
                                DS64FirstTime = True
                                MessageBox.Show("Reading of the routes will take a while! If you don't use routes, set OPSW ""Routes disabled""", _
                                      "Configuration DS64", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                key_ds64_setting = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                                key_ds64_setting.SetValue("DS64FirstTime", "True")
                            End If
                            ' Route entries 16 and up are only processed when OPSW 16 of the board
                            ' is thrown and DS64RoutesRead is set. Otherwise DS64Limit is 1 and
                            ' the route indices are cleared from the modified set, so no later
                            ' scan picks them up. The For loop reuses j, which then no longer
                            ' holds the board position; the code below uses DS64SaveBoardNumber.
                            If DS64_OPSW(DS64SaveBoardNumber, 16).state = opsw_state.thrown And DS64RoutesRead Then
                                DS64Limit = ConstNumberDS64Index
                            Else
                                DS64Limit = 1
                                For j = 16 To ConstNumberDS64Index
                                    DS64Idx(DS64SaveBoardNumber, j).modified = False
                                Next
                            End If
                        End If
                        If Pending_OPSW_DS64.Previous_Action = action_state.write Then
                            result_hs_s3 = "Writing"
                            ' DS64Sequence = 6 means the bit for OPSW 31 has just been
                            ' acknowledged. DS64Res is filled now, before the last bit goes out,
                            ' so the data OPSWs 33 to 64 can be written from it afterwards.
                            If DS64Setting = True And DS64Sequence = 6 Then
                                ' The first pass builds the block for value1 at DS64Res(33) and
                                ' the second builds the block for value2 at DS64Res(49), each from
                                ' the stored value minus 1. For example, value1 = 132 gives 131,
                                ' with bits 0, 1 and 7 set, so DS64Res(33), DS64Res(34) and
                                ' DS64Res(41) become 1.
                                For k1 = 1 To 2
                                    If k1 = 1 Then
                                        k4 = 33
                                        k3 = DS64Idx(DS64SaveBoardNumber, DS64Index).value1 - 1
                                    Else
                                        k4 = 49
                                        k3 = DS64Idx(DS64SaveBoardNumber, DS64Index).value2 - 1
                                    End If
                                    For k2 = 0 To 6
                                        If ((k3 >> k2) And 1) = 1 Then
                                            DS64Res(k4 + k2) = 1
                                        Else
                                            DS64Res(k4 + k2) = 0
                                        End If
                                    Next

                                    ' Position k4 + 7 (40 or 56) is the gap between the low seven
                                    ' bits and the high four bits and is written as 0.
                                    DS64Res(k4 + 7) = 0

                                    ' Bits 7 to 10 land one position further up, at k4 + 8 to k4 +
                                    ' 11 (41 to 44 or 57 to 60).
                                    For k2 = 7 To 10
                                        If ((k3 >> k2) And 1) = 1 Then
                                            DS64Res(k4 + 1 + k2) = 1
                                        Else
                                            DS64Res(k4 + 1 + k2) = 0
                                        End If
                                    Next

                                    ' Positions k4 + 12 to k4 + 15 are cleared; for route indices,
                                    ' 45/46 and 61/62 among them are set again just below.
                                    For k2 = 12 To 15
                                        DS64Res(k4 + k2) = 0
                                    Next

                                    ' DS64Res(45) and DS64Res(61) are set in both passes because
                                    ' the second pass clears 61 and 62 again; only the values
                                    ' after the second pass are sent.
                                    If DS64Index > 2 Then
                                        DS64Res(45) = 1
                                        DS64Res(61) = 1
                                    End If

                                    If DS64Index > 2 Then
                                        DS64Res(46) = DS64Idx(DS64SaveBoardNumber, DS64Index).status1
                                        DS64Res(62) = DS64Idx(DS64SaveBoardNumber, DS64Index).status2
                                    End If
                                Next
                            End If
                            result_hs_s3 = "Writing"
                        Else
                            result_hs_s3 = "Reading"
                        End If
                        ' The status bar names the board's table position and, for routes, the
                        ' route and switch derived from DS64Index.
                        If DS64Index = 0 Then
                            StatusBar1.Text = result_hs_s3 & " DS64_" & CType(DS64SaveBoardNumber, String) & " Switch Adresses #1 and #2 ..."
                        ElseIf DS64Index = 1 Then
                            StatusBar1.Text = result_hs_s3 & " DS64_" & CType(DS64SaveBoardNumber, String) & " Switch Adresses #3 and #4 ..."
                        Else
                            StatusBar1.Text = result_hs_s3 & " DS64_" & CType(DS64SaveBoardNumber, String) & " Routes ...#" & CType(DS64Route, String) & " Switch  #" & CType(DS64RouteSwitch, String)
                        End If
                        ' While the index is being written, each call sends the next bit: sequence
                        ' n goes to OPSW 25 + n, a 1 bit as state.low and a 0 bit as state.hi. For
                        ' example, DS64Index 21 (binary 00010101) sends low, hi, low, hi, low, hi,
                        ' hi, hi for OPSW 25 to 32.
                        If DS64Setting Then
                            DS64Sequence = DS64Sequence + 1
                            If ((DS64Index >> DS64Sequence) And 1) = 1 Then
                                Pending_OPSW_DS64.state = state.low
                            Else
                                Pending_OPSW_DS64.state = state.hi
                            End If
                            Pending_OPSW_DS64.Action = action_state.write
                            Pending_OPSW_DS64.OPSW = 25 + DS64Sequence
                            send_ops_ds64()
                        Else
                            ' After the index, each call sends the next data OPSW up to 64 with
                            ' the action saved in Previous_Action. For writes, the state is taken
                            ' directly from the 0 or 1 in DS64Res.
                            If DS64OPSW < 64 Then
                                DS64OPSW = DS64OPSW + 1
                                Pending_OPSW_DS64.Action = Pending_OPSW_DS64.Previous_Action
                                Pending_OPSW_DS64.OPSW = DS64OPSW
                                If Pending_OPSW_DS64.Action = action_state.write Then
                                    Pending_OPSW_DS64.state = DS64Res(DS64OPSW)
                                End If
                                send_ops_ds64()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "Single Event DS64"

    ''' <summary>
    ''' Handles a single-event board reply the same way as the plain OPSW path of RxPacketds64, but
    ''' without an index mode: OPSWs 1 to 30 per board, boards up to position 40.
    ''' </summary>
    Public Sub RxPacketSE(ByVal objPacket As RRAutoLib.Loconet.Packet)

        Dim i As Integer
        Dim j As Integer
        Dim shs As String
        Dim objLongAck As RRAutoLib.Loconet.PkLongAck              ' define LongAck object
        Dim result_hs_b As Boolean
        Dim result_hs_s1 As String = ""
        Dim result_hs_s2 As String = ""

        If objPacket.OpCode = OpCodes.LONG_ACK Then
            objLongAck = objPacket
            If debug Then
                Dim str As String = "SE response received"
                functions.log_message(str)
            End If
            ' Only LONG_ACK of type 0x00 counts. "B4 00 30 7B" marks the OPSW closed and "B4 00 10
            ' 5B" marks it thrown; "B4 00 7F 34" is the plain acknowledge and leaves the stored
            ' state as it was.
            If objLongAck.Type = RRAutoLib.Loconet.LongAckType.ShortAck_0x00 Or _
                    objLongAck.Type = RRAutoLib.Loconet.LongAckType.LongAck_0x00 Then

                shs = objPacket.BytesToString(True)  ' get the packet as string
                If shs = "B4 00 7F 34" Then          ' ack
                    i = 1
                End If

                If shs = "B4 00 30 7B" Then          ' right format and value       Reading/Writing
                    SE_OPSW(Adr_Se(Pending_OPSW_SE.SE_Nr), Pending_OPSW_SE.OPSW).state = opsw_state.closed
                End If
                If shs = "B4 00 10 5B" Then
                    SE_OPSW(Adr_Se(Pending_OPSW_SE.SE_Nr), Pending_OPSW_SE.OPSW).state = opsw_state.thrown
                End If

                ' Cleared regardless of the reply content, so the scan below moves past this OPSW.
                SE_OPSW(Adr_Se(Pending_OPSW_SE.SE_Nr), Pending_OPSW_SE.OPSW).modified = False

                ' The grid is updated as for DS64: a check box in row SE_OPSW(0, n).grid_line and
                ' column board position + 1, or se_opsw_update when se_ops_logic is set.
                If se_ops_logic = False Then
                    If SE_OPSW(Adr_Se(Pending_OPSW_SE.SE_Nr), Pending_OPSW_SE.OPSW).state = opsw_state.thrown Then
                        SE_Grid.Item(SE_OPSW(0, Pending_OPSW_SE.OPSW).grid_line, Adr_Se(Pending_OPSW_SE.SE_Nr) + 1) = False
                    Else
                        SE_Grid.Item(SE_OPSW(0, Pending_OPSW_SE.OPSW).grid_line, Adr_Se(Pending_OPSW_SE.SE_Nr) + 1) = True
                    End If
                    cr_white = SE_Grid.GetCellRange(SE_OPSW(0, Pending_OPSW_SE.OPSW).grid_line, Adr_Se(Pending_OPSW_SE.SE_Nr) + 1)
                    cr_white.Style = cs_SEwhite
                Else
                    se_opsw_update(Adr_Se(Pending_OPSW_SE.SE_Nr), Pending_OPSW_SE.OPSW)
                End If


                If Pending_OPSW_SE.OPSW = last_OPSW_SE Then
                    SE_Grid.Cols(1 + Adr_Se(Pending_OPSW_SE.SE_Nr)).AllowEditing = True
                End If

                ' The reply arrived, so the ack timer for TimerEventAckSE is stopped before the
                ' next send.
                myTimerAckSE.Enabled = False
                myTimerAckSE.Stop()

                i = Adr_Se(Pending_OPSW_SE.SE_Nr)
                j = Pending_OPSW_SE.OPSW
                result_hs_b = False
                ' Starting at the OPSW just answered, which is already unmodified, the loop
                ' advances to the next modified OPSW: up to 30 on this board, then, with
                ' All_Modules, OPSW 1 of the next board up to position 40.
                While SE_OPSW(i, j).modified = False And result_hs_b = False
                    If j < 30 Then
                        j = j + 1
                    Else
                        If Pending_OPSW_SE.All_Modules Then
                            j = 1
                            If i < 40 Then
                                i = i + 1
                            Else
                                result_hs_b = True
                            End If
                        Else
                            result_hs_b = True
                        End If
                    End If
                End While

                ' Nothing is left when the scan ended and the last position checked is not
                ' modified. The handlers are detached, and with read_all_module the DS64 read
                ' starts next through start_read_opsw_ds64.
                If result_hs_b = True And SE_OPSW(i, j).modified = False Then
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketSE
                    RemoveHandler myTimerAckSE.Tick, AddressOf TimerEventAckSE
                    If read_all_module Then
                        start_read_opsw_ds64()
                    Else
                        StatusBar1.Text = "Done ..."
                        enable_buttons()
                    End If
                Else
                    ' Otherwise the next OPSW is requested with a fresh retry count, using the
                    ' board number from se_boards(i) rather than the table position i.
                    retry_counter_SE = 0
                    Pending_OPSW_SE.SE_Nr = se_boards(i).number
                    Pending_OPSW_SE.OPSW = j
                    send_ops_se()
                End If
            End If
        End If

    End Sub
#End Region

End Class

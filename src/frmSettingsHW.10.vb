' Turns user edits in the DCS option-switch grid into switch states, and turns LocoNet replies
' seen during hardware auto-detection into records of the boards found. A grid edit either flips
' one OPSW entry directly or, in logic mode, maps a grid row to a logic entry and then sets one or
' more OPSW entries from the chosen value. Every change sets the entry's modified flag, colours
' the cell and enables the write-modified button, so that write step depends on these flags. The
' packet handler reads each reply by opcode and fills the temporary LocoIO, CML, PM, BDL, SE and
' DS64 arrays. Each counter is raised before its slot is written, so a counter always holds the
' index of the last record stored.
Imports RRAutoLib.Loconet
Imports System.Runtime.InteropServices

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    'Gridflex colors

    'Handle selected cells in grid.
    Private Sub dcs_grid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles DCS_grid.AfterEdit
        ' Comparing with defaults or switching the station type while edits are pending would work
        ' against the modified flags set below, so both controls are disabled as soon as any cell
        ' is edited.
        ButtonDCS100CompareDefault.Enabled = False
        ComboBoxDCS.Enabled = False
        Dim col = DCS_grid.Col
        Dim row = DCS_grid.Row
        ' In raw mode each grid row stands for one OPSW switch. In logic mode a row stands for a
        ' setting that may span several switches.
        If dcs_ops_logic = False Then
            'OPSW switches
            cr_changed = DCS_grid.GetCellRange(row, col)
            cr_changed.Style = cs_changed
            ' The search assumes the edited row appears as grid_line in some DCS_OPSW entry from
            ' index 1 upward; rows are not mapped directly to indices.
            Dim n = 1 'Look up the line number in the OPSW array.
            While row <> DCS_OPSW(n).grid_line
                n = n + 1
            End While
            ' Each edit flips the switch, so editing the same cell twice brings back the original
            ' state but leaves modified set.
            DCS_OPSW(n).modified = True
            If DCS_OPSW(n).state = opsw_state.closed Then
                DCS_OPSW(n).state = opsw_state.thrown
            Else
                DCS_OPSW(n).state = opsw_state.closed
            End If
        Else
            'Logic functions
            cr_changed = DCS_grid.GetCellRange(row, col)
            ' Two lookups follow: the grid row gives logic index n, then n gives the first OPSW
            ' index i whose logic_number equals n. Both loops assume a match exists.
            Dim n = 1 'Look up the line number in the logic array.
            While row <> DCS_OPSW_logic(n).grid_line
                n = n + 1 'Find the grid line in the logic array
            End While
            Dim i = 1
            While n <> DCS_OPSW(i).logic_number 'Find the logic number in OPSW array to change.
                i = i + 1
            End While
            ' A boolean logic entry flips only the switch found by the second lookup. Combobox
            ' entries ignore i and write fixed switch numbers chosen from the cell text.
            If DCS_OPSW_logic(n).data_type = data_type.bool Then
                cr_changed.Style = cs_DCSboolChanged
                If DCS_OPSW(i).state = opsw_state.closed Then
                    DCS_OPSW(i).state = opsw_state.thrown
                Else
                    DCS_OPSW(i).state = opsw_state.closed
                End If
                DCS_OPSW(i).modified = True
            End If
            If DCS_OPSW_logic(n).data_type = data_type.combobox Then
                ' And binds tighter than Or in Visual Basic, so this reads (DCS100 row and DCS100
                ' station) Or (DCS50 row and DCS50 station). The same pattern guards each setting
                ' below, so a row only acts for the station type it belongs to.
                If n = DCS100Command And cmd_type = ("DCS100") Or n = DCS50Command And cmd_type = ("DCS50") Then
                    cr_changed.Style = cs_DCSBoosterChanged
                    ' Both switches are marked modified before the text is checked. Text that
                    ' matches none of the three choices leaves their states as they were but still
                    ' flags them for writing.
                    DCS_OPSW(2).modified = True
                    DCS_OPSW(3).modified = True
                    ' The cell value is read back as a String and compared exactly, so the choices
                    ' must match these literals character for character.
                    Dim ctxt As String = DCS_grid(row, col)
                    ' Switch 2 separates command station from booster, and switch 3 separates
                    ' booster from autoreverse booster. For example, "Booster" gives 2 closed and
                    ' 3 thrown.
                    If ctxt = "Command Station" Then
                        DCS_OPSW(2).state = opsw_state.thrown
                        DCS_OPSW(3).state = opsw_state.thrown
                    End If
                    If ctxt = "Booster" Then
                        DCS_OPSW(2).state = opsw_state.closed
                        DCS_OPSW(3).state = opsw_state.thrown
                    End If
                    If ctxt = "Booster Autoreverse" Then
                        DCS_OPSW(2).state = opsw_state.closed
                        DCS_OPSW(3).state = opsw_state.closed
                    End If
                End If
                ' Purge uses switches 13, 14 and 15 together. For example, "600 seconds" gives
                ' closed, thrown, thrown.
                If n = DCS100Purge And cmd_type = ("DCS100") Or n = DCS50Purge And cmd_type = ("DCS50") Then
                    cr_changed.Style = cs_DCSPurgeChanged
                    DCS_OPSW(13).modified = True
                    DCS_OPSW(14).modified = True
                    DCS_OPSW(15).modified = True
                    Dim ctxt As String = DCS_grid(row, col)
                    If ctxt = "200 seconds" Then
                        DCS_OPSW(13).state = opsw_state.thrown
                        DCS_OPSW(14).state = opsw_state.thrown
                        DCS_OPSW(15).state = opsw_state.thrown
                    End If
                    If ctxt = "200 seconds, force speed to 0" Then
                        DCS_OPSW(13).state = opsw_state.thrown
                        DCS_OPSW(14).state = opsw_state.thrown
                        DCS_OPSW(15).state = opsw_state.closed
                    End If
                    If ctxt = "600 seconds" Then
                        DCS_OPSW(13).state = opsw_state.closed
                        DCS_OPSW(14).state = opsw_state.thrown
                        DCS_OPSW(15).state = opsw_state.thrown
                    End If
                    If ctxt = "600 seconds, force speed to 0" Then
                        DCS_OPSW(13).state = opsw_state.closed
                        DCS_OPSW(14).state = opsw_state.thrown
                        DCS_OPSW(15).state = opsw_state.closed
                    End If
                    If ctxt = "Disabled" Then
                        DCS_OPSW(13).state = opsw_state.closed
                        DCS_OPSW(14).state = opsw_state.closed
                        DCS_OPSW(15).state = opsw_state.closed
                    End If
                End If

                ' One switch, 18, holds this choice: "1/8 second" throws it and "1/2 second"
                ' closes it.
                If n = DCS100Extended And cmd_type = ("DCS100") Or n = DCS50Extended And cmd_type = ("DCS50") Then
                    cr_changed.Style = cs_DCSShortChanged
                    DCS_OPSW(18).modified = True
                    Dim ctxt As String = DCS_grid(row, col)
                    If ctxt = "1/8 second" Then
                        DCS_OPSW(18).state = opsw_state.thrown
                    End If
                    If ctxt = "1/2 second" Then
                        DCS_OPSW(18).state = opsw_state.closed
                    End If
                End If
                ' Switches 21, 22 and 23 together select the decoder format. For example, "28 step"
                ' gives closed, closed, thrown, and "128 step" gives thrown, thrown, thrown.
                If n = DCS100New And cmd_type = ("DCS100") Or n = DCS50New And cmd_type = ("DCS50") Then
                    ' All three switches are flagged even when the text matches no choice, as with
                    ' the other multi-switch settings.
                    cr_changed.Style = cs_DCSstepsChanged
                    DCS_OPSW(21).modified = True
                    DCS_OPSW(22).modified = True
                    DCS_OPSW(23).modified = True
                    Dim ctxt As String = DCS_grid(row, col)
                    If ctxt = "128 step FX" Then
                        DCS_OPSW(21).state = opsw_state.thrown
                        DCS_OPSW(22).state = opsw_state.thrown
                        DCS_OPSW(23).state = opsw_state.closed
                    End If
                    If ctxt = "128 step" Then
                        DCS_OPSW(21).state = opsw_state.thrown
                        DCS_OPSW(22).state = opsw_state.thrown
                        DCS_OPSW(23).state = opsw_state.thrown
                    End If
                    If ctxt = "Motorola Trinary" Then
                        DCS_OPSW(21).state = opsw_state.thrown
                        DCS_OPSW(22).state = opsw_state.closed
                        DCS_OPSW(23).state = opsw_state.thrown
                    End If
                    If ctxt = "14 step" Then
                        DCS_OPSW(21).state = opsw_state.closed
                        DCS_OPSW(22).state = opsw_state.thrown
                        DCS_OPSW(23).state = opsw_state.thrown
                    End If
                    If ctxt = "28 step" Then
                        DCS_OPSW(21).state = opsw_state.closed
                        DCS_OPSW(22).state = opsw_state.closed
                        DCS_OPSW(23).state = opsw_state.thrown
                    End If
                    If ctxt = "28 step FX" Then
                        DCS_OPSW(21).state = opsw_state.closed
                        DCS_OPSW(22).state = opsw_state.closed
                        DCS_OPSW(23).state = opsw_state.closed
                    End If
                End If
                ' Switches 33 and 34 together select the power-up
                ' behaviour. "Default" throws both.
                If n = DCS100power And cmd_type = ("DCS100") Or n = DCS50power And cmd_type = ("DCS50") Then
                    ' "Restore to prior state" differs from "Set to run state" only in switch 34.
                    cr_changed.Style = cs_DCSPowerChanged
                    DCS_OPSW(33).modified = True
                    DCS_OPSW(34).modified = True
                    Dim ctxt As String = DCS_grid(row, col)
                    If ctxt = "Restore to prior state" Then
                        DCS_OPSW(33).state = opsw_state.closed
                        DCS_OPSW(34).state = opsw_state.thrown
                    End If
                    If ctxt = "Set to run state" Then
                        DCS_OPSW(33).state = opsw_state.closed
                        DCS_OPSW(34).state = opsw_state.closed
                    End If
                    If ctxt = "Default" Then
                        DCS_OPSW(33).state = opsw_state.thrown
                        DCS_OPSW(34).state = opsw_state.thrown
                    End If
                End If
                ' This setting exists only for the DCS100: "23" throws switch 44 and "119" closes
                ' it.
                If n = DCS100Slot And cmd_type = ("DCS100") Then
                    cr_changed.Style = cs_DCSslotsChanged
                    DCS_OPSW(44).modified = True
                    Dim ctxt As String = DCS_grid(row, col)
                    If ctxt = "23" Then
                        DCS_OPSW(44).state = opsw_state.thrown
                    End If
                    If ctxt = "119" Then
                        DCS_OPSW(44).state = opsw_state.closed
                    End If
                End If
                ' This setting exists only for the DCS50 and uses switch 1, the reverse of the
                ' slot rule: "1" closes it and "2" throws it.
                If n = DCS50jump And cmd_type = ("DCS50") Then
                    cr_changed.Style = cs_DCSJumpChanged
                    DCS_OPSW(1).modified = True
                    Dim ctxt As String = DCS_grid(row, col)
                    If ctxt = "1" Then
                        DCS_OPSW(1).state = opsw_state.closed
                    End If
                    If ctxt = "2" Then
                        DCS_OPSW(1).state = opsw_state.thrown
                    End If
                End If
            End If
        End If
        ' Moves the grid cursor to cell 0,0. The False argument asks the grid not to scroll that
        ' cell into view.
        DCS_grid.Select(0, 0, False)

        ' The write step can now send the entries whose modified flag was set above.
        ButtonDCS100WriteModified.Enabled = True 'Enable modified button
    End Sub

    ''' <summary>
    ''' Called for each packet received while auto-detection runs. It only adds records and raises
    ''' counters, and leaves clearing or copying the temporary arrays to other code.
    ''' </summary>
    Public Sub RxPacketAutodedect(ByVal objPacket As Packet)

        ' The empty Catch drops any exception, such as a failed packet cast or an index past an
        ' array's end. Processing of that one packet stops, and counters already raised stay
        ' raised.
        Try
            Dim bdl_number, board_model, board_info, op_sw, n As Short
            Dim data_string As String
            Dim t As PkPeerXfer
            ' Only peer-transfer, long-acknowledge and multi-sense replies are examined. Any other
            ' opcode is ignored.
            Select Case objPacket.OpCode
                Case OpCodes.OPC_PEER_XFER '[0xE5]	//	25	/*(128 bytes) */
                    ' The implicit conversion assumes a packet with this opcode is a PkPeerXfer.
                    ' If it is not, the cast throws and the Catch discards the packet.
                    t = objPacket
                    data_string = t.BytesToString(True)
                    'There are two devices that respond with this value.
                    'LocoIO sv version
                    If t.Bytes.Item(4) = 1 And t.Bytes.Item(6) = 2 And Not (t.Bytes.Item(2) = &H50) Then
                        Number_of_LocoIOtmp = Number_of_LocoIOtmp + 1
                        LocoIO_boards_tmp(Number_of_LocoIOtmp).adr = t.Bytes.Item(2)
                        LocoIO_boards_tmp(Number_of_LocoIOtmp).sub_adr = t.Bytes.Item(11)
                        ' A reported sub-address of 0 is stored as 1, so stored sub-addresses are
                        ' never 0.
                        If CDbl(LocoIO_boards_tmp(Number_of_LocoIOtmp).sub_adr) = 0 Then
                            LocoIO_boards_tmp(Number_of_LocoIOtmp).sub_adr = 1
                        End If
                        ' LocoNet data bytes carry only 7 bits. Bit 2 of byte 5 is shifted left 5
                        ' to become bit 7 (value 128) of the version. For example, byte 8 = 37 and
                        ' byte 5 = &H04 give 37 + 128 = 165.
                        LocoIO_boards_tmp(Number_of_LocoIOtmp).sv_version = t.Bytes.Item(8) + ((t.Bytes.Item(5) And &H4) << 5)
                        log_message("LocoIo: " & LocoIO_boards_tmp(Number_of_LocoIOtmp).adr & "  Subadr: " & LocoIO_boards_tmp(Number_of_LocoIOtmp).sub_adr)
                    End If
                    'CML-BD board
                    If t.TargetLowAdr = &H47 And t.Bytes.Item(4) = 2 Then
                        Dim type As Short = t.Bytes.Item(11)
                        Dim cmladr As Short = t.Bytes.Item(8)
                        ' Shifts bind tighter than And, so each term is (byte 10 >> k) And 1. Bit
                        ' 2 of byte 10 completes the low byte (byte 13) and bit 3 completes the
                        ' high byte (byte 14). For example, byte 13 = 16, byte 14 = 2 and byte 10
                        ' = &H0C give 144 + 130 * 256 = 33424.
                        Dim cmlserial As Integer = t.Bytes.Item(13) + ((t.Bytes.Item(10) >> 2 And &H1) << 7) + ((t.Bytes(14) + ((t.Bytes.Item(10) >> 3 And &H1) << 7)) * 256)
                        ' Only replies whose byte 8 equals 1 are counted and stored. Other CML
                        ' replies are dropped without a record.
                        If cmladr = 1 Then
                            NumberDevices = NumberDevices + 1
                            StatusBar1.Text = "AutoDetection of HW, Detection time " & DedectionTime & " seconds  Number of devices found: " & NumberDevices
                            log_message(StatusBar1.Text)
                            Number_of_CMLtmp = Number_of_CMLtmp + 1
                            cml_boards_tmp(Number_of_CMLtmp).number = cmlserial
                            ' The raw bytes 13, 10 and 14 are kept next to the joined serial, so
                            ' the serial can be rebuilt or resent without decoding again.
                            cml_boards_tmp(Number_of_CMLtmp).b13 = t.Bytes.Item(13)
                            cml_boards_tmp(Number_of_CMLtmp).b10 = t.Bytes.Item(10)
                            cml_boards_tmp(Number_of_CMLtmp).b14 = t.Bytes.Item(14)

                            ' The type code in byte 11 chooses the enum value, product and
                            ' description. A code of 0 matches no branch, so those three fields
                            ' keep whatever the slot already held.
                            If type = 1 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.SIGM10
                                cml_boards_tmp(Number_of_CMLtmp).product = "SIGM10"
                                cml_boards_tmp(Number_of_CMLtmp).description = "Signal Controller"
                            End If
                            If type = 2 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.DTM16_RevA
                                cml_boards_tmp(Number_of_CMLtmp).product = "DTM30"
                                cml_boards_tmp(Number_of_CMLtmp).description = "Super Tower Master (DTM16 rev A upgrade)"
                            End If
                            If type = 3 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.DTM16_RevB
                                cml_boards_tmp(Number_of_CMLtmp).product = "DTM30"
                                cml_boards_tmp(Number_of_CMLtmp).description = "Super Tower Master (DTM16 rev B upgrade)"
                            End If
                            If type = 4 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.DTM30
                                cml_boards_tmp(Number_of_CMLtmp).product = "DTM30"
                                cml_boards_tmp(Number_of_CMLtmp).description = "Super Tower Master (DTM16 rev B upgrade)"
                            End If
                            If type = 5 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.SIGM10
                                cml_boards_tmp(Number_of_CMLtmp).product = "SIGM20"
                                cml_boards_tmp(Number_of_CMLtmp).description = "Signal Controller"
                            End If
                            If type = 6 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.DSS1
                                cml_boards_tmp(Number_of_CMLtmp).product = "DSS1"
                                cml_boards_tmp(Number_of_CMLtmp).description = "LocoShuttle"
                            End If
                            If type = 7 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.DAC20
                                cml_boards_tmp(Number_of_CMLtmp).product = "DAC20"
                                cml_boards_tmp(Number_of_CMLtmp).description = "Accessory decoder"
                            End If
                            If type > 7 Then
                                cml_boards_tmp(Number_of_CMLtmp).cml_type = LoconetChecker.cml_type.CML_unkown
                                cml_boards_tmp(Number_of_CMLtmp).description = "Unkown Device"
                                cml_boards_tmp(Number_of_CMLtmp).product = "Unkown"
                            End If
                            log_message("CML-Serial: " & cml_boards_tmp(Number_of_CMLtmp).number & "  Type: " & cml_boards_tmp(Number_of_CMLtmp).product)
                        End If
                    End If
                Case OpCodes.OPC_LONG_ACK '0xB4
                    Dim t1 As RRAutoLib.Loconet.PkLongAck
                    t1 = objPacket
                    ' Only acknowledgements of slot-data writes are considered here.
                    If t1.Type = LongAckType.Write_Slot_Data Or t1.Type = LongAckType.AckedWriteSlotData Then
                        data_string = t1.BytesToString(True)
                        ' Only this exact byte sequence creates a PM record, with number 1 and the
                        ' PM42 type. Every matching acknowledgement still raises the device count,
                        ' whether or not the string matched.
                        If data_string = "B4 50 10 0B" Then
                            Number_of_PMtmp = Number_of_PMtmp + 1
                            pm_boards_tmp(Number_of_PMtmp).number = 1
                            pm_boards_tmp(Number_of_PMtmp).pm_type = LoconetChecker.pm_type.pm42
                        End If
                        NumberDevices = NumberDevices + 1
                        StatusBar1.Text = "AutoDetection of HW, Detection time " & DedectionTime & " seconds  Number of devices found: " & NumberDevices
                        log_message(StatusBar1.Text)
                    End If
                Case OpCodes.OPC_MULTI_SENSE '0xD0
                    Dim t1 As RRAutoLib.Loconet.PkMultiSense
                    t1 = objPacket
                    Dim type1 As RRAutoLib.Loconet.MultiSenseType
                    type1 = t1.Type
                    ' Type is compared with the literal 3 rather than a named enum member.
                    If t1.Type = 3 Then
                        bdl_number = t1.ProgAddress
                        op_sw = t1.ProgOpSwitch
                        ' Byte 3 selects the board family and byte 4 the model within it.
                        ' ProgAddress becomes the board number for every family.
                        board_info = t1.Bytes.Item(3)
                        board_model = t1.Bytes.Item(4)
                        data_string = t1.BytesToString(True)
                        ' The device is counted before its family is known. A board_info value
                        ' other than 0 to 3 is counted and logged but stored in no array.
                        NumberDevices = NumberDevices + 1
                        StatusBar1.Text = "AutoDetection of HW, Detection time " & DedectionTime & " seconds  Number of devices found: " & NumberDevices
                        log_message(StatusBar1.Text)
                        If board_info = 1 Then
                            Number_of_BDLtmp = Number_of_BDLtmp + 1
                            bdl_boards_tmp(Number_of_BDLtmp).number = bdl_number
                            bdl_boards_tmp(Number_of_BDLtmp).board_model = board_model
                            ' Models 17, 21, 1, 5 and 117 are BDL168. Models 16, 96, 0 and 20 are
                            ' BDL162. The third test is the exact complement of both lists, so
                            ' each model gets exactly one type.
                            If board_model = 17 Or board_model = 21 Or board_model = 1 Or board_model = 5 Or board_model = 117 Then
                                bdl_boards_tmp(Number_of_BDLtmp).bdl_type = LoconetChecker.bdl_type.bdl168
                            End If
                            If board_model = 16 Or board_model = 96 Or board_model = 0 Or board_model = 20 Then
                                bdl_boards_tmp(Number_of_BDLtmp).bdl_type = LoconetChecker.bdl_type.bdl162
                            End If
                            If board_model <> 17 And board_model <> 16 And board_model <> 21 And board_model <> 1 And board_model <> 96 And board_model <> 0 And board_model <> 5 And board_model <> 20 And board_model <> 117 Then
                                bdl_boards_tmp(Number_of_BDLtmp).bdl_type = LoconetChecker.bdl_type.bdl_unkown
                            End If
                        End If
                        If board_info = 0 Then 'PM42
                            Number_of_PMtmp = Number_of_PMtmp + 1
                            pm_boards_tmp(Number_of_PMtmp).number = bdl_number
                            pm_boards_tmp(Number_of_PMtmp).board_model = board_model
                            ' A PM model of 1 is PM4, 0 is PM42 and anything else is unknown. For
                            ' example, a reply with board_info 0 and model 1 adds a PM4 record
                            ' numbered by ProgAddress.
                            If board_model = &H1 Then
                                pm_boards_tmp(Number_of_PMtmp).pm_type = LoconetChecker.pm_type.pm4
                            End If
                            If board_model = 0 Then
                                pm_boards_tmp(Number_of_PMtmp).pm_type = LoconetChecker.pm_type.pm42
                            End If
                            If board_model <> 0 And board_model <> &H1 Then
                                pm_boards_tmp(Number_of_PMtmp).pm_type = LoconetChecker.pm_type.pm_unkown
                            End If
                        End If
                        If board_info = 2 Then ' SE-8C
                            Number_of_SEtmp = Number_of_SEtmp + 1
                            se_boards_tmp(Number_of_SEtmp).number = bdl_number
                            se_boards_tmp(Number_of_SEtmp).board_model = board_model
                            ' SE models 18, 11 and 19 are SE8C. The next test is their complement,
                            ' so any other model is marked unknown.
                            If board_model = 18 Or board_model = 11 Or board_model = 19 Then
                                se_boards_tmp(Number_of_SEtmp).se_type = LoconetChecker.se_type.se8c
                            End If
                            If board_model <> 18 And board_model <> 11 And board_model <> 19 Then
                                se_boards_tmp(Number_of_SEtmp).se_type = LoconetChecker.se_type.se_unkown
                            End If
                        End If
                        If board_info = 3 Then 'DS64
                            Number_of_DS64tmp = Number_of_DS64tmp + 1
                            ds64_boards_tmp(Number_of_DS64tmp).number = bdl_number
                            ds64_boards_tmp(Number_of_DS64tmp).board_model = board_model
                            ' Only model &H10 (16) is a DS64. Every other model value is recorded
                            ' as an unknown DS64.
                            If board_model = &H10 Then
                                ds64_boards_tmp(Number_of_DS64tmp).ds64_type = LoconetChecker.ds64_type.ds64
                            End If
                            If board_model <> &H10 Then
                                ds64_boards_tmp(Number_of_DS64tmp).ds64_type = LoconetChecker.ds64_type.ds64_unkown
                            End If
                        End If

                    End If
            End Select
        Catch
        End Try
    End Sub
End Class

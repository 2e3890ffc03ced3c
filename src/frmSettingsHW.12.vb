' Starts reading the option switches (OPSW) of the detected BDL, PM, SE and DS64 boards over
' LocoNet, starts a slot 127 query for the DCS, and rebuilds the BDL, DS64 and PM settings grids.
' Each start_read routine selects its board tab and builds the maps between board numbers and
' positions. It then hooks packet and acknowledge-timer handlers, marks every active OPSW of every
' board as modified and sends the first read through its send_ops routine. When a group has no
' boards or has a double address, control passes on in the order BDL, PM, SE, DS64, cml_read_cv,
' unless that group's read-only flag is set; the flag is then cleared and the chain stops. The
' refresh routines set which OPSWs are active and which grid row each one uses, and the start_read
' routines use those active flags to choose what to read.
Imports RRAutoLib.Loconet
Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The BDL tab is shown whenever boards exist, but the read starts only when no two boards
    ''' share an address, because the number-to-position map below can hold just one position per
    ''' number.
    ''' </summary>
    Private Sub start_read_opsw_BDL()
        If Number_of_BDL <> 0 Then
            Me.TabControlSettingsHW.SelectedIndex = 1
        End If
        If Number_of_BDL <> 0 And Not bdl_double_address Then
            Me.StatusBar1.Text = "Reading BDL - OPSW ..."
            BDL_OPSW_gelesen = True
            ' Adr_DS and DS_Adr are also filled by the DS64 read, so the map is wiped over its
            ' whole 1 to 512 range before BDL numbers go in. Leftover DS64 entries would otherwise
            ' resolve to the wrong board.
            For i As Int16 = 1 To 512
                Adr_DS(i) = 0
            Next i
            ' DS_Adr maps board position to board number, and the LoconetChecker message slot for
            ' each position is tagged as a BDL16 carrying that number.
            For i As Int16 = 1 To Number_of_BDL
                LoconetChecker.DS_Msg(i, 0, 1).counter = bdl_boards(i).number
                LoconetChecker.DS_Msg(i, 0, 1).board_type = LoconetChecker.sensor_type.BDL16
                DS_Adr(i) = bdl_boards(i).number
            Next i
            ' Builds the reverse map from board number to position. For example, boards numbered 5
            ' and 12 give Adr_DS(5) = 1 and Adr_DS(12) = 2. A board number outside 1 to 512 would
            ' fall outside the map.
            For i As Int16 = 1 To Number_of_BDL
                Adr_DS(DS_Adr(i)) = i
            Next i
            ' Replies are handled by RxPacketBDL and ticks of the acknowledge timer by
            ' TimerEventAckBDL, both attached at each start.
            AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketBDL
            AddHandler myTimerAckBDL.Tick, AddressOf TimerEventAckBDL
            ' The pending request starts at the first board and has All_Modules set.
            Pending_OPSW_BDL.BDL_Nr = bdl_boards(1).number
            Pending_OPSW_BDL.All_Modules = True
            ' Row 0 of BDL_OPSW is the per-switch template whose active flag bdl_refresh set. Each
            ' active switch is flagged as modified on every board. last_OPSW_BDL ends as the
            ' highest active switch number, for example 20 when switches 1, 5 and 20 are active.
            For j As Int16 = 1 To Number_of_BDL
                For i As Int16 = 1 To ConstNumberOPSWBDL
                    If BDL_OPSW(0, i).active Then
                        BDL_OPSW(j, i).modified = True
                        last_OPSW_BDL = i
                    End If
                Next i
            Next j
            ' The request begins at switch 1 in read mode, and send_ops_bdl transmits it.
            Pending_OPSW_BDL.OPSW = 1
            Pending_OPSW_BDL.Action = action_state.read
            send_ops_bdl()
        Else
            ' With no boards or a double address, the PM read follows unless opsw_BDL_read_only is
            ' set; in that case the flag is reset and the chain stops.
            If Not opsw_BDL_read_only Then
                start_read_opsw_PM()
            Else
                opsw_BDL_read_only = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the BDL read but for DS64 boards. It shares the Adr_DS and
    ''' DS_Adr maps and the LoconetChecker.DS_Msg slots with the BDL read, which is why the map is
    ''' cleared first.
    ''' </summary>
    Private Sub start_read_opsw_ds64()
        If Number_of_DS64 <> 0 Then
            Me.TabControlSettingsHW.SelectedIndex = 4
        End If
        If Number_of_DS64 <> 0 And Not ds64_double_address Then
            Me.StatusBar1.Text = "Reading DS64 - OPSW ..."
            DS64_OPSW_gelesen = True
            For i As Int16 = 1 To 512
                Adr_DS(i) = 0
            Next i
            For i As Int16 = 1 To Number_of_DS64
                LoconetChecker.DS_Msg(i, 0, 1).counter = ds64_boards(i).number
                LoconetChecker.DS_Msg(i, 0, 1).board_type = LoconetChecker.sensor_type.DS64_1
                DS_Adr(i) = ds64_boards(i).number
            Next i
            For i As Int16 = 1 To Number_of_DS64
                Adr_DS(DS_Adr(i)) = i
            Next i
            AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketds64
            AddHandler myTimerAckDS64.Tick, AddressOf TimerEventAckDS64
            Pending_OPSW_DS64.DS64_Nr = ds64_boards(1).number
            Pending_OPSW_DS64.All_Modules = True
            For j As Int16 = 1 To Number_of_DS64
                For i As Int16 = 1 To ConstNumberOPSWDS64
                    If DS64_OPSW(0, i).active Then
                        DS64_OPSW(j, i).modified = True
                        last_OPSW_DS64 = i
                    End If
                Next i
                ' DS64Idx entries 0, 1 and 16 up to ConstNumberDS64Index are marked for reading.
                ' Entries 2 to 15 are explicitly cleared, so no flag left from an earlier pass
                ' causes a read.
                For i As Int16 = 0 To ConstNumberDS64Index
                    If i <= 1 Or i >= 16 Then
                        DS64Idx(j, i).modified = True
                    Else
                        DS64Idx(j, i).modified = False
                    End If
                Next i
            Next j
            Pending_OPSW_DS64.OPSW = 1
            Pending_OPSW_DS64.Action = action_state.read
            ' Unlike the BDL, PM and SE starts, Previous_Action is also set to read.
            Pending_OPSW_DS64.Previous_Action = action_state.read
            send_ops_ds64()
        Else
            ' A skipped DS64 group continues with cml_read_cv unless opsw_DS64_read_only is set,
            ' which is then cleared.
            If Not opsw_DS64_read_only Then
                cml_read_cv()
            Else
                opsw_DS64_read_only = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads PM board switches in the same way as the BDL routine. It uses its own Adr_PM and
    ''' PM_Adr maps, leaves LoconetChecker.DS_Msg untouched, and fixes the switch count at 30, as
    ''' pm_refresh does.
    ''' </summary>
    Private Sub start_read_opsw_PM()
        If Number_of_PM <> 0 Then
            Me.TabControlSettingsHW.SelectedIndex = 2
        End If
        If Number_of_PM <> 0 And Not pm_double_address Then
            Me.StatusBar1.Text = "Reading PM - OPSW ..."
            PM_OPSW_gelesen = True
            For i As Int16 = 1 To 512
                Adr_PM(i) = 0
            Next i
            For i As Int16 = 1 To Number_of_PM
                PM_Adr(i) = pm_boards(i).number
            Next i
            For i As Int16 = 1 To Number_of_PM
                Adr_PM(PM_Adr(i)) = i
            Next i
            AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketPM
            AddHandler myTimerAckPM.Tick, AddressOf TimerEventAckPM
            Pending_OPSW_PM.PM_Nr = pm_boards(1).number
            Pending_OPSW_PM.All_Modules = True
            For j As Int16 = 1 To Number_of_PM
                For i As Int16 = 1 To 30
                    If PM_OPSW(0, i).active Then
                        PM_OPSW(j, i).modified = True
                        last_OPSW_PM = i
                    End If
                Next i
            Next j
            Pending_OPSW_PM.OPSW = 1
            Pending_OPSW_PM.Action = action_state.read
            send_ops_pm()
        Else
            ' A skipped PM group hands over to the SE read.
            If Not opsw_PM_read_only Then
                start_read_opsw_SE()
            Else
                opsw_PM_read_only = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends a slot-data request for slot 127. Replies go to RxPacketDCSHW, and TimerEventDCS is
    ''' called every 2000 ms while the timer runs.
    ''' </summary>
    Private Sub start_read_opsw_DCS()
        AddHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSHW
        ' The timer is armed before the request goes out, so its interval counts from the moment
        ' of sending.
        myTimerDCS.Interval = 2000
        myTimerDCS.Start()
        myTimerDCS.Enabled = True
        If debug Then log_message("DCS request sent for slot 127")
        Dim pkq As New PkReqSlotData
        pkq.Slot = 127
        LoconetChecker.LoconetAPI.TxPacket(pkq)
        If debug Then log_message("DCS request sent for slot 127, after sent")
    End Sub
    ''' <summary>
    ''' Reads SE board switches with its own Adr_Se and Se_Adr maps and 30 switches per board,
    ''' following the PM pattern.
    ''' </summary>
    Private Sub start_read_opsw_SE()
        If Number_of_SE <> 0 Then
            Me.TabControlSettingsHW.SelectedIndex = 3
        End If
        If Number_of_SE <> 0 And Not se_double_address Then
            Me.StatusBar1.Text = "Reading SE - OPSW ..."
            SE_OPSW_gelesen = True
            For i As Int16 = 1 To 512
                Adr_Se(i) = 0
            Next i
            For i As Int16 = 1 To Number_of_SE
                Se_Adr(i) = se_boards(i).number
            Next i
            For i As Int16 = 1 To Number_of_SE
                Adr_Se(Se_Adr(i)) = i
            Next i
            AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketSE
            AddHandler myTimerAckSE.Tick, AddressOf TimerEventAckSE
            Pending_OPSW_SE.SE_Nr = se_boards(1).number
            Pending_OPSW_SE.All_Modules = True
            For j As Int16 = 1 To Number_of_SE
                For i As Int16 = 1 To 30
                    If SE_OPSW(0, i).active Then
                        SE_OPSW(j, i).modified = True
                        last_OPSW_SE = i
                    End If
                Next i
            Next j
            Pending_OPSW_SE.OPSW = 1
            Pending_OPSW_SE.Action = action_state.read
            send_ops_se()
        Else
            ' A skipped SE group continues with the DS64 read.
            If Not opsw_SE_read_only Then
                start_read_opsw_ds64()
            Else
                opsw_SE_read_only = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the BDL grid with one Boolean, non-editable column per board after the two fixed
    ''' columns. Row 1 holds board numbers, row 2 the model, and each active OPSW gets a row from
    ''' row 3 on. This routine also decides BDL_OPSW(0, g).active for the later read.
    ''' </summary>
    Private Sub bdl_refresh(ByVal old_number As Integer, ByVal new_number As Integer)
        Me.BDL_grid.Redraw = False
        ' A provisional row count leaves room for the switch rows written below; it is trimmed to
        ' the rows actually used at the end.
        Me.BDL_grid.Rows.Count = 48
        Me.BDL_grid(1, 1) = "Board Number"
        Me.BDL_grid(2, 1) = "Board Model"
        ' On later runs the old board columns are removed from right to left, so each removal
        ' leaves the lower indices unchanged. With old_number = 3 the loop removes columns 4, 3
        ' and 2.
        If Not BDLfirst_run_settings Then
            'Alte Spalten löschen
            For g As Int16 = 1 To old_number
                Me.BDL_grid.Cols.Remove(1 + old_number - g + 1)
            Next g
        End If
        'Neue Spalten erzeugen
        For g As Int16 = 1 To new_number
            Me.BDL_grid.Cols.Insert(1 + g).Caption = "BDL" & CType(g, String)
            Me.BDL_grid.Cols(1 + g).Width = 60
            Me.BDL_grid.Cols(1 + g).DataType = GetType(System.Boolean)
            Me.BDL_grid.Cols(1 + g).AllowEditing = False
            Me.BDL_grid.Cols(1 + g).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            rg = BDL_grid.GetCellRange(1, 1 + g)
            rg.Style = cs_nr
            Me.BDL_grid(1, 1 + g) = bdl_boards(g).number
            ' The type label is styled by type and then has board_model appended in parentheses. A
            ' type matching none of the three cases gets only the parenthesised model.
            If bdl_boards(g).bdl_type = bdl_type.bdl162 Then
                rg_type2 = BDL_grid.GetCellRange(2, 1 + g)
                rg_type2.Style = cs_type2
                BDL_grid(2, 1 + g) = "BDL16(2)"
            End If
            If bdl_boards(g).bdl_type = bdl_type.bdl168 Then
                rg_type3 = BDL_grid.GetCellRange(2, 1 + g)
                rg_type3.Style = cs_type3
                BDL_grid(2, 1 + g) = "BDL168"
            End If
            If bdl_boards(g).bdl_type = bdl_type.bdl_unkown Then
                rg_type4 = BDL_grid.GetCellRange(2, 1 + g)
                rg_type4.Style = cs_type4
                BDL_grid(2, 1 + g) = "BDL?"
            End If
            BDL_grid(2, 1 + g) = BDL_grid(2, 1 + g) & "(" & bdl_boards(g).board_model & ")"
        Next g
        ' A switch is active if it is marked def or bdl_ops_all is set. It gets a label padded to
        ' two digits (OPSW05, OPSW12), its description in column 1, and its row number in
        ' grid_line. Inactive switches get 999 as grid_line.
        Dim line As Int16 = 3
        For g As Int16 = 1 To ConstNumberOPSWBDL
            If BDL_OPSW(0, g).def Or bdl_ops_all Then
                BDL_OPSW(0, g).active = True
                If g <= 9 Then
                    Me.BDL_grid(line, 0) = "OPSW0" & CType(g, String)
                Else
                    Me.BDL_grid(line, 0) = "OPSW" & CType(g, String)
                End If
                Me.BDL_grid(line, 1) = BDL_OPSW(0, g).description
                BDL_OPSW(0, g).grid_line = line
                line = line + 1
            Else
                BDL_OPSW(0, g).active = False
                BDL_OPSW(0, g).grid_line = 999
            End If
        Next g
        ' For example, if switches 1, 4 and 10 are active they land in rows 3, 4 and 5, and the
        ' grid ends with 6 rows.
        Me.BDL_grid.Rows.Count = line
        BDL_grid.Redraw = True
    End Sub


    ''' <summary>
    ''' Rebuilds the DS64 grid like bdl_refresh, with two layouts. One is the plain OPSW list. The
    ''' other, used when ds64_ops_logic is set, is a grouped list from DS64_OPSW_logic with wide
    ''' text columns and column 0 hidden. Board columns are made non-editable only while
    ''' DS64first_run_settings is set.
    ''' </summary>
    Private Sub DS64_refresh(ByVal old_number As Integer, ByVal new_number As Integer)
        Me.DS64_Grid.Redraw = False
        Me.DS64_Grid.Rows.Count = 44
        Me.DS64_Grid(1, 1) = "Board Number"
        Me.DS64_Grid(2, 1) = "Board Model"
        If Not DS64first_run_settings Then
            'Alte Spalten löschen
            For g As Int16 = 1 To old_number
                Me.DS64_Grid.Cols.Remove(1 + old_number - g + 1)
            Next g
        End If
        'Neue Spalten erzeugen
        For g As Int16 = 1 To new_number
            Me.DS64_Grid.Cols.Insert(1 + g).Caption = "DS64_" & CType(g, String)
            Me.DS64_Grid.Cols(1 + g).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' Logic mode shows text rather than checkboxes, so its columns are wider and keep no
            ' Boolean data type.
            If ds64_ops_logic Then
                Me.DS64_Grid.Cols(1 + g).Width = 220
            Else
                Me.DS64_Grid.Cols(1 + g).Width = 60
            End If
            Me.DS64_Grid.Cols(1 + g).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            If Not ds64_ops_logic Then
                Me.DS64_Grid.Cols(1 + g).DataType = GetType(System.Boolean)
            End If
            If DS64first_run_settings Then
                Me.DS64_Grid.Cols(1 + g).AllowEditing = False
            End If
            rg = DS64_Grid.GetCellRange(1, 1 + g)
            rg.Style = cs_nr
            Me.DS64_Grid(1, 1 + g) = ds64_boards(g).number
            If ds64_boards(g).ds64_type = ds64_type.ds64 Then
                rg_type2 = DS64_Grid.GetCellRange(2, 1 + g)
                rg_type2.Style = cs_type2
                DS64_Grid(2, 1 + g) = "DS64"
            End If
            If ds64_boards(g).ds64_type = ds64_type.ds64_unkown Then
                rg_type4 = DS64_Grid.GetCellRange(2, 1 + g)
                rg_type4.Style = cs_type4
                DS64_Grid(2, 1 + g) = "DS64?"
            End If
            DS64_Grid(2, 1 + g) = DS64_Grid(2, 1 + g) & "(" & ds64_boards(g).board_model & ")"

        Next g
        Dim line As Int16 = 3
        If Not ds64_ops_logic Then
            Me.DS64_Grid.Cols(0).Visible = True
            For g As Int16 = 1 To ConstNumberOPSWDS64
                If DS64_OPSW(0, g).def Or ds64_ops_all Then
                    DS64_OPSW(0, g).active = True
                    If g <= 9 Then
                        Me.DS64_Grid(line, 0) = "OPSW0" & CType(g, String)
                    Else
                        Me.DS64_Grid(line, 0) = "OPSW" & CType(g, String)
                    End If
                    Me.DS64_Grid(line, 1) = DS64_OPSW(0, g).description
                    rg = DS64_Grid.GetCellRange(line, 1)
                    rg.Style = cs_DS64white
                    DS64_OPSW(0, g).grid_line = line
                    line = line + 1
                Else
                    DS64_OPSW(0, g).active = False
                    DS64_OPSW(0, g).grid_line = 999
                End If
            Next g
        Else
            ' In logic mode the active set comes from the def flags alone and ds64_ops_all is
            ' ignored. Every DS64_OPSW_logic entry gets a row; header entries are styled, and the
            ' other entries are indented under them.
            Me.DS64_Grid.Cols(0).Visible = False
            For g As Int16 = 1 To ConstNumberOPSWDS64
                If DS64_OPSW(0, g).def Then
                    DS64_OPSW(0, g).active = True
                Else
                    DS64_OPSW(0, g).active = False
                End If
            Next g
            line = 3
            For g As Int16 = 1 To ConstNumberDS64Logic
                DS64_OPSW_logic(g).grid_line = line
                If DS64_OPSW_logic(g).data_type = data_type.header Then
                    Me.DS64_Grid(line, 1) = DS64_OPSW_logic(g).description
                    rg = DS64_Grid.GetCellRange(line, 1)
                    rg.Style = cs_DS64header
                Else
                    Me.DS64_Grid(line, 1) = "       " & DS64_OPSW_logic(g).description
                End If
                line = line + 1
            Next g
        End If
        ' Trims the grid to the last row written, in both layouts.
        Me.DS64_Grid.Rows.Count = line
        DS64_Grid.Redraw = True
    End Sub
    ''' <summary>
    ''' Follows the structure of DS64_refresh for the PM grid, with 30 switches, columns 100 wide in
    ''' logic mode, and PM_OPSW_logic supplying the grouped rows.
    ''' </summary>
    Private Sub pm_refresh(ByVal old_number As Integer, ByVal new_number As Integer)
        Me.PM_Grid.Redraw = False
        Me.PM_Grid.Rows.Count = 33
        Me.PM_Grid(1, 1) = "Board Number"
        Me.PM_Grid(2, 1) = "Board Model"
        If Not PMfirst_run_settings Then
            'Alte Spalten löschen
            For g As Int16 = 1 To old_number
                Me.PM_Grid.Cols.Remove(1 + old_number - g + 1)
            Next g
        End If
        'Neue Spalten erzeugen
        For g As Int16 = 1 To new_number
            Me.PM_Grid.Cols.Insert(1 + g).Caption = "PM" & CType(g, String)
            Me.PM_Grid.Cols(1 + g).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            If pm_ops_logic Then
                Me.PM_Grid.Cols(1 + g).Width = 100
            Else
                Me.PM_Grid.Cols(1 + g).Width = 60
            End If
            Me.PM_Grid.Cols(1 + g).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            If Not pm_ops_logic Then
                Me.PM_Grid.Cols(1 + g).DataType = GetType(System.Boolean)
            End If
            If PMfirst_run_settings Then
                Me.PM_Grid.Cols(1 + g).AllowEditing = False
            End If
            rg = PM_Grid.GetCellRange(1, 1 + g)
            rg.Style = cs_nr
            Me.PM_Grid(1, 1 + g) = pm_boards(g).number
            If pm_boards(g).pm_type = pm_type.pm4 Then
                rg_type2 = PM_Grid.GetCellRange(2, 1 + g)
                rg_type2.Style = cs_type2
                PM_Grid(2, 1 + g) = "PM4"
            End If
            If pm_boards(g).pm_type = pm_type.pm42 Then
                rg_type3 = PM_Grid.GetCellRange(2, 1 + g)
                rg_type3.Style = cs_type3
                PM_Grid(2, 1 + g) = "PM42"
            End If
            If pm_boards(g).pm_type = pm_type.pm_unkown Then
                rg_type4 = PM_Grid.GetCellRange(2, 1 + g)
                rg_type4.Style = cs_type4
                PM_Grid(2, 1 + g) = "PM?"
            End If
            PM_Grid(2, 1 + g) = PM_Grid(2, 1 + g) & "(" & pm_boards(g).board_model & ")"

        Next g
        Dim line As Int16 = 3
        If Not pm_ops_logic Then
            Me.PM_Grid.Cols(0).Visible = True
            For g As Int16 = 1 To 30
                ' A switch counts as active when it is marked def or pm_ops_all is set; inactive
                ' switches get 999 as grid_line.
                If PM_OPSW(0, g).def Or pm_ops_all Then
                    PM_OPSW(0, g).active = True
                    If g <= 9 Then
                        Me.PM_Grid(line, 0) = "OPSW0" & CType(g, String)
                    Else
                        Me.PM_Grid(line, 0) = "OPSW" & CType(g, String)
                    End If
                    Me.PM_Grid(line, 1) = PM_OPSW(0, g).description
                    rg = PM_Grid.GetCellRange(line, 1)
                    rg.Style = cs_PMwhite
                    PM_OPSW(0, g).grid_line = line
                    line = line + 1
                Else
                    PM_OPSW(0, g).active = False
                    PM_OPSW(0, g).grid_line = 999
                End If
            Next g
        Else
            ' As in the DS64 logic layout, only def decides which switches are active, and every
            ' logic entry gets its own row.
            Me.PM_Grid.Cols(0).Visible = False
            For g As Int16 = 1 To 30
                If PM_OPSW(0, g).def Then
                    PM_OPSW(0, g).active = True
                Else
                    PM_OPSW(0, g).active = False
                End If
            Next g
            line = 3
            For g As Int16 = 1 To ConstNumberPMLogic
                PM_OPSW_logic(g).grid_line = line
                If PM_OPSW_logic(g).data_type = data_type.header Then
                    Me.PM_Grid(line, 1) = PM_OPSW_logic(g).description
                    rg = PM_Grid.GetCellRange(line, 1)
                    rg.Style = cs_PMheader
                Else
                    Me.PM_Grid(line, 1) = "       " & PM_OPSW_logic(g).description
                End If
                line = line + 1
            Next g
        End If
        ' Trims the grid to the rows actually used.
        Me.PM_Grid.Rows.Count = line
        PM_Grid.Redraw = True
    End Sub

End Class

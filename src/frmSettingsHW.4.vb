' Reads the command station's option switches from a LocoNet slot-read reply and shows them in a
' grid on the hardware settings form. RxPacketDCSHW waits for the reply for slot 127, then unhooks
' itself and the timer handler. It decodes nine data bytes bit by bit into the shared DCS_OPSW
' table and calls DCS_opsw_load to rebuild the grid rows before writing each switch's state into
' them. That order matters, because DCS_opsw_load sets each switch's active flag and grid_line,
' and the write-back uses grid_line as its row index. The dcs_ops_logic flag picks one of two
' layouts: a checkbox per switch, or a grouped list built from DCS_OPSW_logic.
Imports RRAutoLib

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The number of the command station's option switches.
    ''' </summary>
    Private Const ConstNumberOPSWDCS As Integer = 72

#Region " DCS OPSW "


    ''' <summary>
    ''' Rebuilds DCS_grid from scratch and records, for each shown entry, the grid row it landed on.
    ''' Row 0 is the header, so entries start at row 1. The grid ends with exactly one row per shown
    ''' entry plus the header.
    ''' </summary>
    Public Sub DCS_opsw_load()

        ' Painting stays off while rows and columns are reshaped, and is turned back on only at
        ' the end of this method.
        DCS_grid.Redraw = False
        ' The grid is sized generously first and trimmed to the real number of filled rows once
        ' the loops finish.
        DCS_grid.Rows.Count = 75
        ' Column 2 is inserted afresh on every call, so the copy left by a previous call is
        ' removed first. On the first call there is nothing to remove, so only the flag is
        ' cleared.
        If Not DCSfirst_run_settings Then
            DCS_grid.Cols.Remove(2)
        Else
            DCSfirst_run_settings = False
        End If
        ' Logic mode gives the value column a wide text cell. The plain mode gives it a narrow
        ' Boolean column, which the grid shows as a checkbox per switch.
        If dcs_ops_logic Then
            DCS_grid.Rows.Count = 73
            DCS_grid.Cols(1).Width = 400
            DCS_grid.Cols.Insert(2).Caption = ""
            DCS_grid.Cols(2).Width = 200
        Else
            DCS_grid.Rows.Count = 73
            DCS_grid.Cols(1).Width = 400
            DCS_grid.Cols.Insert(2).Caption = ""
            DCS_grid.Cols(2).Width = 50
            DCS_grid.Cols(2).DataType = GetType(Boolean)
        End If
        ' Centres the caption of the new value column whichever layout was chosen.
        DCS_grid.Cols(2).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        'load cell name:
        If Not dcs_ops_logic Then
            Dim i As Integer
            Dim line As Integer = 1
            ' Only switches marked as default, or every switch when dcs_ops_all is set, get a row.
            ' The rest are flagged inactive so the reply handler skips them when writing states.
            For i = 1 To ConstNumberOPSWDCS
                If DCS_OPSW(i).def Or dcs_ops_all Then
                    DCS_OPSW(i).active = True
                    ' Pads single-digit numbers to two digits so the names line up: switch 5 shows
                    ' as OPSW05 and switch 12 as OPSW12.
                    If i <= 9 Then
                        DCS_grid(line, 0) = "OPSW0" & CStr(i)
                    Else
                        DCS_grid(line, 0) = "OPSW" & CStr(i)
                    End If
                    DCS_grid(line, 1) = DCS_OPSW(i).description
                    ' rg is a shared field reused as a scratch range for styling single cells.
                    rg = DCS_grid.GetCellRange(line, 1)
                    rg.Style = cs_DCSwhite
                    ' Remembers the row so the reply handler can put this switch's state into
                    ' column 2 of the same row.
                    DCS_OPSW(i).grid_line = line
                    line = line + 1
                Else
                    DCS_OPSW(i).active = False
                    ' 999 is a row-number placeholder for switches that have no row. Writers check
                    ' active before using grid_line.
                    DCS_OPSW(i).grid_line = 999
                End If
            Next
            ' line has already moved past the last filled row, so it equals header plus entries.
            ' For example, 40 shown switches give 41 rows.
            DCS_grid.Rows.Count = line
            ' Column 0 holds the OPSWnn names, which only the per-switch layout fills.
            DCS_grid.Cols(0).Visible = True
        Else
            Dim i As Integer
            Dim line As Integer = 1

            ' Logic entries are listed one per row in table order, so headers and items share a
            ' single row counter.
            For i = 1 To NumberDCSLogic
                ' Header entries get only header styling and no grid_line, so they are never
                ' written to as values.
                If DCS_OPSW_logic(i).data_type = data_type.header Then
                    DCS_grid(line, 1) = DCS_OPSW_logic(i).description
                    rg = DCS_grid.GetCellRange(line, 1)
                    rg.Style = cs_DCSheader
                Else
                    ' Leading spaces indent item rows under their header.
                    DCS_grid(line, 1) = "       " & DCS_OPSW_logic(i).description
                    DCS_OPSW_logic(i).grid_line = line
                End If
                line = line + 1
            Next
            ' Trims the rows to the entries written, the same way as the plain layout.
            DCS_grid.Rows.Count = line
            ' Hidden because the logic layout leaves the name column empty.
            DCS_grid.Cols(0).Visible = False
        End If
        DCS_grid.Redraw = True
    End Sub
#End Region
    ''' <summary>
    ''' LocoNet receive handler for the option switch read. It looks only at slot-read data replies
    ''' for slot 127 and ignores every other packet, so it can stay subscribed while unrelated
    ''' traffic arrives.
    ''' </summary>
    Sub RxPacketDCSHW(ByVal objPacket As RRAutoLib.Loconet.Packet)
        Dim i As Integer = 0
        ' Logs every packet while debug is on, before any filtering.
        If debug Then functions.log_message("Loconet Message received")
        Select Case objPacket.OpCode
            Case RRAutoLib.Loconet.OpCodes.OPC_SL_RD_DATA
                Dim pkData As RRAutoLib.Loconet.PkRdWrSlotData = DirectCast(objPacket, RRAutoLib.Loconet.PkRdWrSlotData)
                ' Slot 127 marks the reply to the option switch read. Replies for other slots fall
                ' through with no effect.
                If pkData.Slot = 127 Then
                    If debug Then functions.log_message("DCS response received")
                    ' Stops and unhooks the timer so its tick handler cannot fire after the reply
                    ' has arrived.
                    myTimerDCS.Enabled = False
                    myTimerDCS.Stop()
                    RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
                    ' Unsubscribes itself, so only the first matching reply is decoded and any
                    ' later slot-127 reply is ignored.
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSHW
                    ' Each data byte carries eight switches, lowest bit first, and a set bit means
                    ' closed. For example, a value of 5 (binary 00000101) makes OPSW1 and OPSW3
                    ' closed and OPSW2 and OPSW4 to OPSW8 thrown.
                    i = pkData.Bytes(3)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(1).state = opsw_state.closed
                    Else
                        DCS_OPSW(1).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(2).state = opsw_state.closed
                    Else
                        DCS_OPSW(2).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(3).state = opsw_state.closed
                    Else
                        DCS_OPSW(3).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(4).state = opsw_state.closed
                    Else
                        DCS_OPSW(4).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(5).state = opsw_state.closed
                    Else
                        DCS_OPSW(5).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(6).state = opsw_state.closed
                    Else
                        DCS_OPSW(6).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(7).state = opsw_state.closed
                    Else
                        DCS_OPSW(7).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(8).state = opsw_state.closed
                    Else
                        DCS_OPSW(8).state = opsw_state.thrown
                    End If
                    ' Byte 4 carries switches 9 to 16, with the same bit order.
                    i = pkData.Bytes(4)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(9).state = opsw_state.closed
                    Else
                        DCS_OPSW(9).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(10).state = opsw_state.closed
                    Else
                        DCS_OPSW(10).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(11).state = opsw_state.closed
                    Else
                        DCS_OPSW(11).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(12).state = opsw_state.closed
                    Else
                        DCS_OPSW(12).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(13).state = opsw_state.closed
                    Else
                        DCS_OPSW(13).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(14).state = opsw_state.closed
                    Else
                        DCS_OPSW(14).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(15).state = opsw_state.closed
                    Else
                        DCS_OPSW(15).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(16).state = opsw_state.closed
                    Else
                        DCS_OPSW(16).state = opsw_state.thrown
                    End If
                    ' Byte 5 carries switches 17 to 24.
                    i = pkData.Bytes(5)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(17).state = opsw_state.closed
                    Else
                        DCS_OPSW(17).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(18).state = opsw_state.closed
                    Else
                        DCS_OPSW(18).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(19).state = opsw_state.closed
                    Else
                        DCS_OPSW(19).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(20).state = opsw_state.closed
                    Else
                        DCS_OPSW(20).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(21).state = opsw_state.closed
                    Else
                        DCS_OPSW(21).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(22).state = opsw_state.closed
                    Else
                        DCS_OPSW(22).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(23).state = opsw_state.closed
                    Else
                        DCS_OPSW(23).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(24).state = opsw_state.closed
                    Else
                        DCS_OPSW(24).state = opsw_state.thrown
                    End If
                    ' Byte 6 carries switches 25 to 32.
                    i = pkData.Bytes(6)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(25).state = opsw_state.closed
                    Else
                        DCS_OPSW(25).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(26).state = opsw_state.closed
                    Else
                        DCS_OPSW(26).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(27).state = opsw_state.closed
                    Else
                        DCS_OPSW(27).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(28).state = opsw_state.closed
                    Else
                        DCS_OPSW(28).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(29).state = opsw_state.closed
                    Else
                        DCS_OPSW(29).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(30).state = opsw_state.closed
                    Else
                        DCS_OPSW(30).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(31).state = opsw_state.closed
                    Else
                        DCS_OPSW(31).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(32).state = opsw_state.closed
                    Else
                        DCS_OPSW(32).state = opsw_state.thrown
                    End If
                    ' Byte 7 is not read. Switches 33 to 40 come from byte 8, so every later byte
                    ' sits one position further on.
                    i = pkData.Bytes(8)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(33).state = opsw_state.closed
                    Else
                        DCS_OPSW(33).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(34).state = opsw_state.closed
                    Else
                        DCS_OPSW(34).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(35).state = opsw_state.closed
                    Else
                        DCS_OPSW(35).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(36).state = opsw_state.closed
                    Else
                        DCS_OPSW(36).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(37).state = opsw_state.closed
                    Else
                        DCS_OPSW(37).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(38).state = opsw_state.closed
                    Else
                        DCS_OPSW(38).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(39).state = opsw_state.closed
                    Else
                        DCS_OPSW(39).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(40).state = opsw_state.closed
                    Else
                        DCS_OPSW(40).state = opsw_state.thrown
                    End If
                    ' Byte 9 carries switches 41 to 48. Its bit 6 (value 64) goes to the entry at
                    ' index ConstNumberDS64Index.
                    i = pkData.Bytes(9)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(41).state = opsw_state.closed
                    Else
                        DCS_OPSW(41).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(42).state = opsw_state.closed
                    Else
                        DCS_OPSW(42).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(43).state = opsw_state.closed
                    Else
                        DCS_OPSW(43).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(44).state = opsw_state.closed
                    Else
                        DCS_OPSW(44).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(45).state = opsw_state.closed
                    Else
                        DCS_OPSW(45).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(46).state = opsw_state.closed
                    Else
                        DCS_OPSW(46).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(ConstNumberDS64Index).state = opsw_state.closed
                    Else
                        DCS_OPSW(ConstNumberDS64Index).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(48).state = opsw_state.closed
                    Else
                        DCS_OPSW(48).state = opsw_state.thrown
                    End If
                    ' Byte 10 carries switches 49 to 56.
                    i = pkData.Bytes(10)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(49).state = opsw_state.closed
                    Else
                        DCS_OPSW(49).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(50).state = opsw_state.closed
                    Else
                        DCS_OPSW(50).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(51).state = opsw_state.closed
                    Else
                        DCS_OPSW(51).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(52).state = opsw_state.closed
                    Else
                        DCS_OPSW(52).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(53).state = opsw_state.closed
                    Else
                        DCS_OPSW(53).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(54).state = opsw_state.closed
                    Else
                        DCS_OPSW(54).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(55).state = opsw_state.closed
                    Else
                        DCS_OPSW(55).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(56).state = opsw_state.closed
                    Else
                        DCS_OPSW(56).state = opsw_state.thrown
                    End If
                    ' Byte 11 carries switches 57 to 64.
                    i = pkData.Bytes(11)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(57).state = opsw_state.closed
                    Else
                        DCS_OPSW(57).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(58).state = opsw_state.closed
                    Else
                        DCS_OPSW(58).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(59).state = opsw_state.closed
                    Else
                        DCS_OPSW(59).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(60).state = opsw_state.closed
                    Else
                        DCS_OPSW(60).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(61).state = opsw_state.closed
                    Else
                        DCS_OPSW(61).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(62).state = opsw_state.closed
                    Else
                        DCS_OPSW(62).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(63).state = opsw_state.closed
                    Else
                        DCS_OPSW(63).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(64).state = opsw_state.closed
                    Else
                        DCS_OPSW(64).state = opsw_state.thrown
                    End If
                    ' Byte 12 carries the last eight switches, 65 to 72, which fills the whole
                    ' ConstNumberOPSWDCS range.
                    i = pkData.Bytes(12)
                    If (i And 1) <> 0 Then
                        DCS_OPSW(65).state = opsw_state.closed
                    Else
                        DCS_OPSW(65).state = opsw_state.thrown
                    End If
                    If (i And 2) <> 0 Then
                        DCS_OPSW(66).state = opsw_state.closed
                    Else
                        DCS_OPSW(66).state = opsw_state.thrown
                    End If
                    If (i And 4) <> 0 Then
                        DCS_OPSW(67).state = opsw_state.closed
                    Else
                        DCS_OPSW(67).state = opsw_state.thrown
                    End If
                    If (i And 8) <> 0 Then
                        DCS_OPSW(68).state = opsw_state.closed
                    Else
                        DCS_OPSW(68).state = opsw_state.thrown
                    End If
                    If (i And 16) <> 0 Then
                        DCS_OPSW(69).state = opsw_state.closed
                    Else
                        DCS_OPSW(69).state = opsw_state.thrown
                    End If
                    If (i And 32) <> 0 Then
                        DCS_OPSW(70).state = opsw_state.closed
                    Else
                        DCS_OPSW(70).state = opsw_state.thrown
                    End If
                    If (i And 64) <> 0 Then
                        DCS_OPSW(71).state = opsw_state.closed
                    Else
                        DCS_OPSW(71).state = opsw_state.thrown
                    End If
                    If (i And 128) <> 0 Then
                        DCS_OPSW(72).state = opsw_state.closed
                    Else
                        DCS_OPSW(72).state = opsw_state.thrown
                    End If
                    ' Refreshes the station-type display before and after the grid is rebuilt,
                    ' with command_station called in between.
                    display_command_station_type()

                    command_station(CommandStation)
                    ' Must run before the write-back below, because it sets active and grid_line
                    ' for every switch in DCS_OPSW.
                    DCS_opsw_load()
                    'First time populate:

                    display_command_station_type()


                    Dim j As Integer

                    ' In the checkbox layout, each shown switch's decoded state becomes True for
                    ' closed and False for thrown in its own row. Switches without a row are
                    ' skipped by their active flag.
                    If Not dcs_ops_logic Then
                        For j = 1 To ConstNumberOPSWDCS
                            If DCS_OPSW(j).active Then
                                If DCS_OPSW(j).state = opsw_state.closed Then
                                    DCS_grid(DCS_OPSW(j).grid_line, 2) = True
                                Else
                                    DCS_grid(DCS_OPSW(j).grid_line, 2) = False
                                End If
                                ' Switches flagged as modified get the cs_white style on their
                                ' value cell, which sets them apart in the grid.
                                If DCS_OPSW(j).modified Then
                                    rg = DCS_grid.GetCellRange(DCS_OPSW(j).grid_line, 2)
                                    rg.Style = cs_white
                                End If
                            End If
                        Next
                    Else
                        ' In the logic layout, each switch is passed to dcs_opsw_update, which
                        ' maps switch states onto the grouped rows.
                        For j = 1 To ConstNumberOPSWDCS
                            dcs_opsw_update(j)
                        Next
                    End If

                    ' Unless the form is read-only, the next step follows straight on: either an
                    ' option switch read of the other modules, or hardware auto-detection.
                    ' Read-only mode just re-enables the buttons.
                    If Not opsw_DCS_read_only Then
                        If Not AutoDedection Then
                            ' read_all_module is set before start_read_opsw_BDL is called, so that
                            ' read covers all modules.
                            read_all_module = True
                            start_read_opsw_BDL()
                        Else
                            ' autodedect_once is cleared before detection starts, so only one
                            ' auto-detection is started. The device count is reset first so it
                            ' starts from zero.
                            If autodedect_once Then
                                autodedect_once = False
                                NumberDevices = 0
                                StatusBar1.Text = "AutoDetection of HW, Detection time " & DedectionTime & " seconds"
                                HWAutodedect()
                            End If
                        End If
                    Else
                        ' With nothing more to read, the buttons are enabled right away.
                        enable_buttons()

                    End If
                End If
        End Select

    End Sub

End Class

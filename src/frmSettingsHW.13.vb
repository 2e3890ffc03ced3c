' Handlers on the hardware-settings form that keep OPSW switch states for BDL, DS64 and
' command-station boards in the current user's registry, compare them with what the grids show,
' and start writes to the boards. Save handlers join each board's states into a
' semicolon-terminated string under a value named after the board number, and compare handlers
' split those strings back into the *_default arrays. A compare that finds differences marks the
' cells, locks the grid columns and enables Set Default, which the Save handlers unlock again.
' Write handlers find the first modified switch, fill a Pending_OPSW_* record, attach a receive
' handler and an ack timer, and hand over to send_ops_*. The command-station write instead packs
' every switch into one slot-127 packet and then requests that slot back.
Imports System.Windows.Forms.DialogResult
Imports System.Math

Partial Public Class frmSettingsHW
    Inherits Form

    Private Sub ButtonBDLSaveDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBDLSaveDefault.Click
        Dim values As String
        ' Preset to the numeric value of vbYes, so a key that was just created is written without
        ' a prompt; the result of MessageBox.Show is stored here as its number and compared with
        ' vbYes the same way.
        Dim dialog_default As String = "6"
        Dim Y, X As Short

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_BDL", True) 'open the actual key with write rights
        If regKey Is Nothing Then
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\", True)
            regKey = regKey.CreateSubKey("OPSW_BDL")
        Else
            dialog_default = MessageBox.Show("Do you want to overwrite your current defaults ?", "Save BDL-OPSW", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        ' A "No" answer skips the save but still reaches the Close below.
        If dialog_default = vbYes Then

            ' One registry value per board; the inner loop builds its string.
            For Y = 1 To Number_of_BDL
                values = ""
                For X = 1 To ConstNumberOPSWBDL
                    ' Each state is followed by ';', so three switches give "s1;s2;s3;" with a
                    ' trailing separator that the compare parser relies on.
                    values = values & BDL_OPSW(Y, X).state & ";"
                Next X
                ' The value name uses the board number, not the column index Y, so defaults still
                ' match a board after the column order changes.
                regKey.SetValue("BDL" & bdl_boards(Y).number, values)
            Next Y
            MessageBox.Show("BDL-OPSW successfully saved", "Save BDL-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        regKey.Close()
    End Sub

    Private Sub Buttonds64SaveDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDS64SaveDefault.Click

        Dim val, values As String
        Dim dialog_default As String = "6"
        Dim Y, X, Y_Rel As Short

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_DS64", True) 'open the actual key with write rights
        If regKey Is Nothing Then
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\", True)
            regKey = regKey.CreateSubKey("OPSW_DS64")
        Else
            dialog_default = MessageBox.Show("Do you want to overwrite your current defaults ?", "Save DS64-OPSW", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        ' Saving happens only in the logic view (ds64_ops_logic True); in any other view nothing
        ' is written, even after answering Yes.
        If dialog_default = vbYes AndAlso ds64_ops_logic = True Then


            For Y = 1 To Number_of_DS64
                values = ""
                For X = 1 To ConstNumberOPSWDS64
                    values = values & DS64_OPSW(Y, X).state & ";"
                Next X
                regKey.SetValue("DS64" & ds64_boards(Y).number, values)
            Next Y

            For Y = 1 To Number_of_DS64
                values = ""
                For X = 1 To ConstNumberDS64Logic
                    ' Logic items start at grid row 3, and board Y sits in column Y + 1.
                    values = values & DS64_Grid(X + 2, Y + 1) & ";"
                Next X
                ' The first two DS64Idx entries of the board are appended after the logic items,
                ' two fields each.
                For X = 1 To 2
                    values = values & DS64Idx(Y, X).value1 & ";"
                    values = values & DS64Idx(Y, X).value2 & ";"
                Next X
                regKey.SetValue("DS64_Logic" & ds64_boards(Y).number, values)

                ' Eight further values per board, each holding the four DS64Idx entries 16 + 4 *
                ' Y_Rel to 19 + 4 * Y_Rel; for Y_Rel = 2 that is entries 24 to 27.
                For Y_Rel = 0 To 7
                    val = ""
                    values = ""
                    For X = 0 To 3
                        ' Plain assignment restarts values for each entry; val collects the four
                        ' entries, giving 16 fields per registry value.
                        values = DS64Idx(Y, (Y_Rel * 4) + 16 + X).value1 & ";"
                        values = values & DS64Idx(Y, (Y_Rel * 4) + 16 + X).status1 & ";"
                        values = values & DS64Idx(Y, (Y_Rel * 4) + 16 + X).value2 & ";"
                        values = values & DS64Idx(Y, (Y_Rel * 4) + 16 + X).status2 & ";"
                        val = val & values
                    Next X
                    ' Stored as "DS64" & board number & "_R" & Y_Rel, for example DS64<n>_R0 to
                    ' DS64<n>_R7.
                    regKey.SetValue("DS64" & ds64_boards(Y).number & "_R" & Y_Rel, val)
                Next Y_Rel

            Next Y
            MessageBox.Show("DS64-OPSW successfully saved", "Save DS64-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        regKey.Close()
    End Sub

    Private Sub ButtonBDLCompareWithDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBDLCompareWithDefault.Click
        Dim Y, X As Short
        Dim val As String
        Dim pos As Short
        Dim difference As Boolean = False

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_BDL", True) 'open the actual key with write rights
        If regKey Is Nothing Then
            MessageBox.Show("No defaults saved!", "Compare BDL-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Painting is suspended while many cells change and is turned back on after the loop.
            BDL_grid.Redraw = False
            For Y = 1 To Number_of_BDL 'loop for every board
                ' A missing value comes back as Nothing.
                val = regKey.GetValue("BDL" & bdl_boards(Y).number)
                If val Is Nothing Then
                    ' A board with no stored string is handed to keep_states_as_defaults and
                    ' skipped.
                    keep_states_as_defaults(BDL_OPSW, BDL_OPSW_default, Y)
                    Continue For
                End If
                For X = 1 To ConstNumberOPSWBDL 'loop for every opsw
                    ' Takes the text before the first ';' and then drops it together with the ';';
                    ' "1;0;" gives state "1" and leaves "0;". The stored string must hold at least
                    ' ConstNumberOPSWBDL entries.
                    pos = val.IndexOf(";")
                    Dim state As String = val.Remove(pos, val.Length - pos)
                    ' The last entry is not stripped because nothing after it is read.
                    If X <> ConstNumberOPSWBDL Then
                        val = val.Remove(0, pos + 1)
                    End If
                    BDL_OPSW_default(Y, X).state = CType(state, opsw_state)
                    BDL_OPSW_default(Y, X).modified = False
                    ' Row 0 of BDL_OPSW holds the per-switch data (active flag, grid line), so
                    ' only active switches are compared. Because And evaluates both sides, the
                    ' state comparison runs even for inactive switches.
                    If BDL_OPSW(0, X).active = True And BDL_OPSW(Y, X).state <> BDL_OPSW_default(Y, X).state Then
                        difference = True
                        ' A thrown default shows as an unchecked cell, any other state as a
                        ' checked one.
                        If BDL_OPSW_default(Y, X).state = opsw_state.thrown Then
                            BDL_grid(BDL_OPSW(0, X).grid_line, Y + 1) = False
                        Else
                            BDL_grid(BDL_OPSW(0, X).grid_line, Y + 1) = True
                        End If
                        cr_default = BDL_grid.GetCellRange(BDL_OPSW(0, X).grid_line, Y + 1)
                        cr_default.Style = cs_default
                        ' The modified flag on the default marks which switches differ from the
                        ' board.
                        BDL_OPSW_default(Y, X).modified = True
                    End If
                Next X
            Next Y
            regKey.Close()
            BDL_grid.Redraw = True
            If difference = False Then
                MessageBox.Show("No differences found!", "Compare BDL-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Board columns are locked so the displayed defaults cannot be edited before Set
                ' Default, and Compare is disabled until then.
                For Y = 1 To Number_of_BDL 'loop for every board
                    BDL_grid.Cols(1 + Y).AllowEditing = False
                Next Y
                ButtonBDLSetDefault.Enabled = True
                ButtonBDLCompareWithDefault.Enabled = False
            End If
        End If
    End Sub

    Private Sub ButtonBDLWriteModified_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBDLWriteModified.Click
        Dim X As Integer
        Dim Y As Integer

        ButtonBDLWriteModified.Enabled = False
        ' The handlers are attached before the search, so the path that finds nothing must detach
        ' them again.
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketBDL
        AddHandler myTimerAckBDL.Tick, AddressOf TimerEventAckBDL
        ' Adr_DS and DS_Adr are shared with the DS64 tab, so the BDL map is set again first.
        For X = 1 To Number_of_BDL
            DS_Adr(X) = bdl_boards(X).number
            Adr_DS(DS_Adr(X)) = X
        Next
        X = 1
        Y = 1
        ' Scans row-major, switch by switch within a board, for boards 1 to 60; a first modified
        ' switch at board 2, switch 5 sets BDL_Nr to bdl_boards(2).number and OPSW to 5.
        Do While BDL_OPSW(X, Y).modified = False
            If Y < ConstNumberOPSWBDL Then
                Y = Y + 1
            Else
                Y = 1
                If X < 60 Then
                    X += 1
                Else
                    ' Nothing is modified, so no write starts.
                    RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketBDL
                    RemoveHandler myTimerAckBDL.Tick, AddressOf TimerEventAckBDL
                    Exit Sub
                End If
            End If
        Loop
        Pending_OPSW_BDL.BDL_Nr = bdl_boards(X).number
        Pending_OPSW_BDL.OPSW = Y
        Pending_OPSW_BDL.All_Modules = True
        Pending_OPSW_BDL.Action = action_state.write
        retry_counter_BDL = 0
        send_ops_bdl()
    End Sub

    Private Sub ButtonDS64WriteModified_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDS64WriteModified.Click
        Dim X, Y As Integer

        If debug = True Then
            log_message("##### DS64 write button pressed ***")
        End If
        ' The DS64 write turns off the form's buttons first through disable_buttons.
        disable_buttons()
        ButtonDS64WriteModified.Enabled = False
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDS64
        AddHandler myTimerAckDS64.Tick, AddressOf TimerEventAckDS64
        ' Adr_DS and DS_Adr are shared with the BDL tab, so the DS64 map is set again first.
        For X = 1 To Number_of_DS64
            DS_Adr(X) = ds64_boards(X).number
            Adr_DS(DS_Adr(X)) = X
        Next
        X = 1
        Y = 1
        ' Only switch 7 of the first board triggers this notice.
        If DS64_OPSW(X, 7).modified = True Then
            MessageBox.Show("The DS64 board address will be changed to #1 after factory reset!  Please reopen the Menu ""HW configuration (All)""", "DS64 Factory Reset", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Same row-major scan as the BDL write, over boards up to 60.
        Do While DS64_OPSW(X, Y).modified = False
            If Not Y >= Constnumberopswds64 Then
                Y = Y + 1
            Else
                Y = 1
                If X < 60 Then
                    X += 1
                Else
                    ' When nothing is modified, board 1 switch 1 is flagged so that the loop ends
                    ' there and a write always starts.
                    Y = 1
                    X = 1
                    DS64_OPSW(X, Y).modified = True
                End If
            End If
        Loop
        Pending_OPSW_DS64.DS64_Nr = ds64_boards(X).number
        Pending_OPSW_DS64.OPSW = Y
        Pending_OPSW_DS64.All_Modules = True
        Pending_OPSW_DS64.Action = action_state.write
        ' Previous_Action is also set to write at the start of the run.
        Pending_OPSW_DS64.Previous_Action = action_state.write
        retry_counter_DS64 = 0
        send_ops_ds64()
    End Sub

    Private Sub ButtonDCS100SaveDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDCS100SaveDefault.Click
        Dim values As String
        Dim dialog_default As String = "6"
        Dim X As Short

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_DCS", True) 'open the actual key with write rights
        If regKey Is Nothing Then
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\", True)
            regKey = regKey.CreateSubKey("OPSW_DCS")
        Else
            dialog_default = MessageBox.Show("Do you want to overwrite your current defaults ?", "Save CommandStation-OPSW", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
        If dialog_default = vbYes Then

            ' The switch states are saved in every view; the logic values are saved only in the
            ' logic view.
            values = ""
            For X = 1 To ConstNumberOPSWDCS
                values = values & DCS_OPSW(X).state & ";"
            Next X
            regKey.SetValue("DCS01", values)

            If dcs_ops_logic = True Then
                values = ""
                For X = 1 To NumberDCSLogic
                    values = values & DCS_grid(X, 2) & ";"
                Next X
                regKey.SetValue("DCS01_Logic", values)
            End If
            ' Saving unlocks column 2 and disables Set Default, undoing the lock set by a compare
            ' that found differences.
            DCS_grid.Cols(2).AllowEditing = True
            ButtonDCS100SetDefault.Enabled = False

            MessageBox.Show("CommandStation-OPSW successfully saved", "Save CommandStation-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        regKey.Close()
    End Sub

    Private Sub ButtonDCS100CompareDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDCS100CompareDefault.Click
        Dim val As String
        Dim pos As Short
        Dim difference As Boolean = False

        Dim regKey As Microsoft.Win32.RegistryKey
        ' The existing comment aside, the key is opened so that it can be created when missing,
        ' which lets the reads below run on an empty key.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_DCS", True) 'open the actual key with write rights
        If regKey Is Nothing Then
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\", True)
            regKey = regKey.CreateSubKey("OPSW_DCS")
        End If
        Dim X As Short
        Dim Value As String

        DCS_grid.Redraw = False
        ' A missing value reads as Nothing, which VB compares equal to "", so an empty key ends in
        ' the "No Default-Values stored" branch.
        If regKey.GetValue("DCS01") <> "" Then
            If dcs_ops_logic = True Then
                val = regKey.GetValue("DCS01_Logic")
                ' With no logic defaults the jump to trash1 restores painting and closes the key.
                If val = "" Then
                    MessageBox.Show("No defaults saved for Easy-Mode!", "Compare DCS-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo trash1
                Else
                    ' Same first-';' split as the BDL compare, over NumberDCSLogic entries.
                    For X = 1 To NumberDCSLogic
                        pos = val.IndexOf(";")
                        Value = val.Remove(pos, val.Length - pos)
                        If X <> NumberDCSLogic Then
                            val = val.Remove(0, pos + 1)
                        End If
                        DCS_OPSW_logic_default(X) = Value
                        ' Differing logic values are written into column 2 and passed row by row
                        ' to DCS_default.
                        If DCS_grid(X, 2) <> DCS_OPSW_logic_default(X) Then
                            DCS_grid(X, 2) = DCS_OPSW_logic_default(X)
                            difference = True
                            DCS_default(X, 2, X)
                        End If

                    Next X
                End If
                ' In the logic view the switch defaults are only loaded into DCS_OPSW_default,
                ' with no comparison.
                val = regKey.GetValue("DCS01")
                For X = 1 To ConstNumberOPSWDCS
                    pos = val.IndexOf(";")
                    Value = val.Remove(pos, val.Length - pos)
                    If X <> ConstNumberOPSWDCS Then
                        val = val.Remove(0, pos + 1)
                    End If
                    DCS_OPSW_default(X).state = CType(Value, opsw_state)
                Next X
            Else
                val = regKey.GetValue("DCS01")
                For X = 1 To ConstNumberOPSWDCS
                    pos = val.IndexOf(";")
                    Value = val.Remove(pos, val.Length - pos)
                    If X <> ConstNumberOPSWDCS Then
                        val = val.Remove(0, pos + 1)
                    End If
                    DCS_OPSW_default(X).state = CType(Value, opsw_state)
                    ' Inactive switches have no grid line and are skipped.
                    If DCS_OPSW(X).active = True Then
                        If DCS_OPSW(X).state <> DCS_OPSW_default(X).state Then
                            difference = True
                            If DCS_OPSW_default(X).state = opsw_state.thrown Then
                                DCS_grid(DCS_OPSW(X).grid_line, 2) = False
                            Else
                                DCS_grid(DCS_OPSW(X).grid_line, 2) = True
                            End If
                            ' Differing cells get cs_DCSboolDefault and matching cells are reset
                            ' to cs_white, so marks from an earlier compare are cleared.
                            cr_default = DCS_grid.GetCellRange(DCS_OPSW(X).grid_line, 2)
                            cr_default.Style = cs_DCSboolDefault
                        Else
                            cr_default = DCS_grid.GetCellRange(DCS_OPSW(X).grid_line, 2)
                            cr_default.Style = cs_white
                        End If

                    End If
                Next X
            End If
            DCS_grid.Redraw = True
            If difference = False Then
                MessageBox.Show("No differences found!", "Compare CommandStation-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Same lock as in the BDL compare: column 2 stays read-only until Set Default
                ' runs.
                DCS_grid.Cols(2).AllowEditing = False
                ButtonDCS100SetDefault.Enabled = True
                ButtonDCS100CompareDefault.Enabled = False
            End If
        Else
            MessageBox.Show("No Default-Values stored!", "Compare CommandStation-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
' Common exit for every path, including the early jump from the logic branch.
trash1:
        DCS_grid.Redraw = True
        regKey.Close()

    End Sub

    Private Sub display_command_station_type()
        ' Column 2 holds the command station, so its header shows the CommandStation value.
        DCS_grid.Cols(2).Caption = CommandStation
    End Sub

    Private Sub ComboBoxCommand_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxDCS.SelectedIndexChanged
        Dim Y As Short

        ' Ignored while DCSfirst_run_settings is True.
        If DCSfirst_run_settings = False Then
            ' Any view change clears pending Set Default and Write actions and allows a new
            ' compare.
            ButtonDCS100SetDefault.Enabled = False
            ButtonDCS100WriteModified.Enabled = False
            ButtonDCS100CompareDefault.Enabled = True

            ' The three views differ only in the flags: "Major Opsw" has both off, "Easy View" has
            ' both on, and "All Opsw" turns on only dcs_ops_all. Each view reloads with
            ' DCS_opsw_load and refills column 2.
            If ComboBoxDCS.Text = "Major Opsw" Then
                dcs_ops_logic = False
                dcs_ops_all = False
                DCS_opsw_load()
                display_command_station_type()
                For Y = 1 To ConstNumberOPSWDCS
                    If DCS_OPSW(Y).active = True Then
                        If DCS_OPSW(Y).state = opsw_state.thrown Then
                            DCS_grid(DCS_OPSW(Y).grid_line, 2) = False
                        Else
                            DCS_grid(DCS_OPSW(Y).grid_line, 2) = True
                        End If
                    End If
                Next Y
            End If
            If ComboBoxDCS.Text = "Easy View" Then
                dcs_ops_logic = True
                dcs_ops_all = True
                DCS_opsw_load()
                display_command_station_type()
                ' In the logic view the cells are filled through dcs_opsw_update rather than as
                ' check boxes.
                For Y = 1 To ConstNumberOPSWDCS 'grafical update
                    dcs_opsw_update(Y)
                Next Y
            End If

            If ComboBoxDCS.Text = "All Opsw" Then
                dcs_ops_logic = False
                dcs_ops_all = True
                DCS_opsw_load()
                display_command_station_type()
                For Y = 1 To ConstNumberOPSWDCS
                    If DCS_OPSW(Y).active = True Then
                        If DCS_OPSW(Y).state = opsw_state.thrown Then
                            DCS_grid(DCS_OPSW(Y).grid_line, 2) = False
                        Else
                            DCS_grid(DCS_OPSW(Y).grid_line, 2) = True
                        End If
                    End If
                Next Y

            End If

            ' A pending refresh request starts a read from the command station once and is then
            ' cleared.
            If dcs_ops_refresh = True Then
                start_read_opsw_DCS()
                dcs_ops_refresh = False
            End If

        End If

    End Sub

    Private Sub ButtonDCS100WriteModified_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDCS100WriteModified.Click
        Dim val As Integer

        Dim PktRdWrSlot As New RRAutoLib.Loconet.PkRdWrSlotData
        ButtonDCS100WriteModified.Enabled = False


        ' All 72 switches go out in one packet for slot 127, whatever their modified flags are.
        PktRdWrSlot.Slot = 127

        ' Eight switches per byte, lowest switch in bit 0; with states of 1 on switches 1 and 3
        ' and 0 on the others, the byte is 1 + 4 = 5.
        val = DCS_OPSW(1).state + (DCS_OPSW(2).state << 1) + (DCS_OPSW(3).state << 2) + (DCS_OPSW(4).state << 3) + _
            (DCS_OPSW(5).state << 4) + (DCS_OPSW(6).state << 5) + (DCS_OPSW(7).state << 6) + (DCS_OPSW(8).state << 7)
        PktRdWrSlot.Bytes(3) = val
        val = DCS_OPSW(9).state + (DCS_OPSW(10).state << 1) + (DCS_OPSW(11).state << 2) + (DCS_OPSW(12).state << 3) + _
           (DCS_OPSW(13).state << 4) + (DCS_OPSW(14).state << 5) + (DCS_OPSW(15).state << 6) + (DCS_OPSW(16).state << 7)
        PktRdWrSlot.Bytes(4) = val
        val = DCS_OPSW(17).state + (DCS_OPSW(18).state << 1) + (DCS_OPSW(19).state << 2) + (DCS_OPSW(20).state << 3) + _
            (DCS_OPSW(21).state << 4) + (DCS_OPSW(22).state << 5) + (DCS_OPSW(23).state << 6) + (DCS_OPSW(24).state << 7)
        PktRdWrSlot.Bytes(5) = val
        val = (DCS_OPSW(25).state) + (DCS_OPSW(26).state << 1) + (DCS_OPSW(27).state << 2) + (DCS_OPSW(28).state << 3) + _
            (DCS_OPSW(29).state << 4) + (DCS_OPSW(30).state << 5) + (DCS_Opsw(31).state << 6) + (DCS_OPSW(32).state << 7)
        PktRdWrSlot.Bytes(6) = val

        val = (DCS_OPSW(33).state) + (DCS_OPSW(34).state << 1) + (DCS_OPSW(35).state << 2) + (DCS_OPSW(36).state << 3) + _
            (DCS_OPSW(37).state << 4) + (DCS_OPSW(38).state << 5) + (DCS_OPSW(39).state << 6) + (DCS_OPSW(40).state << 7)
        ' Bytes(7) is skipped, so switches 33 to 72 fill Bytes(8) to Bytes(12).
        PktRdWrSlot.Bytes(8) = val

        val = (DCS_OPSW(41).state) + (DCS_OPSW(42).state << 1) + (DCS_OPSW(43).state << 2) + (DCS_OPSW(44).state << 3) + _
            (DCS_OPSW(45).state << 4) + (DCS_OPSW(46).state << 5) + (DCS_OPSW(47).state << 6) + (DCS_OPSW(48).state << 7)
        PktRdWrSlot.Bytes(9) = val
        val = (DCS_OPSW(49).state) + (DCS_OPSW(50).state << 1) + (DCS_OPSW(51).state << 2) + (DCS_OPSW(52).state << 3) + _
            (DCS_OPSW(53).state << 4) + (DCS_OPSW(54).state << 5) + (DCS_OPSW(55).state << 6) + (DCS_OPSW(56).state << 7)
        PktRdWrSlot.Bytes(10) = val
        val = (DCS_OPSW(57).state) + (DCS_OPSW(58).state << 1) + (DCS_OPSW(59).state << 2) + (DCS_OPSW(60).state << 3) + _
            (DCS_OPSW(61).state << 4) + (DCS_OPSW(62).state << 5) + (DCS_OPSW(63).state << 6) + (DCS_OPSW(64).state << 7)
        PktRdWrSlot.Bytes(11) = val
        val = (DCS_OPSW(65).state) + (DCS_OPSW(66).state << 1) + (DCS_OPSW(67).state << 2) + (DCS_OPSW(68).state << 3) + _
            (DCS_OPSW(69).state << 4) + (DCS_OPSW(70).state << 5) + (DCS_OPSW(71).state << 6) + (DCS_OPSW(72).state << 7)
        PktRdWrSlot.Bytes(12) = val

        LoconetChecker.LoconetAPI.TxPacket(PktRdWrSlot)
        opsw_DCS_read_only = True
        ' The receive handler and the 800 ms timer are set up before the read request below, so
        ' its reply can be caught.
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSHW
        AddHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        myTimerDCS.Interval = 800
        myTimerDCS.Start()
        myTimerDCS.Enabled = True
        ' This flag and opsw_DCS_read_only mark the coming reply as the read-back after a write.
        opsw_dcs_read_nach_write = True
        ' Requesting slot 127 again reads back the values just written.
        Dim PktReqSlot As New RRAutoLib.Loconet.PkReqSlotData
        PktReqSlot.Slot = 127
        LoconetChecker.LoconetAPI.TxPacket(PktReqSlot)
    End Sub

    Private Sub ButtonDCS100SetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDCS100SetDefault.Click
        Dim X As Short

        ButtonDCS100SetDefault.Enabled = False
        ' Copies every default state into the current states and carries over the modified flags
        ' set by the compare.
        For X = 1 To ConstNumberOPSWDCS 'loop for every opsw
            If DCS_OPSW_default(X).modified = True Then
                DCS_OPSW(X).modified = True
            End If
            DCS_OPSW(X).state = DCS_OPSW_default(X).state
        Next X

        ' Called directly with placeholder arguments, so the write sends the restored states at
        ' once.
        ButtonDCS100WriteModified_Click(New Object, New EventArgs)
    End Sub

    Private Sub ButtonPMWriteModified_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPMWriteModified.Click
        Dim X As Integer
        Dim Y As Integer

        ButtonPMWriteModified.Enabled = False
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketPM
        AddHandler myTimerAckPM.Tick, AddressOf TimerEventAckPM
        X = 1
        Y = 1
        ' Same row-major search as the BDL write, but with fixed bounds of 30 switches and 40
        ' boards.
        Do While PM_OPSW(X, Y).modified = False
            If Y < 30 Then
                Y = Y + 1
            Else
                Y = 1
                If X < 40 Then
                    X += 1
                Else
                    ' No modified switch was found, so the handlers are detached and nothing is
                    ' sent.
                    RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketPM
                    RemoveHandler myTimerAckPM.Tick, AddressOf TimerEventAckPM
                    Exit Sub
                End If
            End If
        Loop
        Pending_OPSW_PM.PM_Nr = pm_boards(X).number
        Pending_OPSW_PM.OPSW = Y
        Pending_OPSW_PM.All_Modules = True
        Pending_OPSW_PM.Action = action_state.write
        retry_counter_PM = 0
        send_ops_pm()
    End Sub

End Class

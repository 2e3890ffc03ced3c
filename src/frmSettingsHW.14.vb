' Compares option-switch grids with defaults saved under the current user's registry, switches the
' SE grid between its three views, starts reads, and begins writing modified SE switches for
' several Loconet board families on the hardware settings form. Each board's saved defaults are a
' semicolon-separated string keyed by the board number, which is parsed field by field into the
' default arrays. Any difference is written into the grid and the cell is marked with the shared
' cs_default style. disable_buttons runs before each read starts, and enable_buttons later
' re-enables controls only for families whose *_OPSW_gelesen flag is set. The SE write step hands
' the rest of the exchange to RxPacketSE and TimerEventAckSE through handlers it attaches.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports RRAutoLib.Loconet
Imports RRAutoLib.Loconet.Messages
Imports System.Threading
Imports RRAutoLib
Imports Microsoft.Win32

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

#Region "PM"
    ''' <summary>
    ''' Loads saved PM defaults for every board and shows any value that differs in the grid. Easy
    ''' mode compares ConstNumberPMLogic logic fields per board; normal mode compares 30 raw switch
    ''' states per board. If anything differs, the board columns are locked and only Set Default is
    ''' offered. If nothing differs, a message says so and the buttons are left unchanged.
    ''' </summary>
    Private Sub ButtonPMCompareWithDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPMCompareWithDefault.Click
        Dim Querycounter As Int16
        Dim BoardCounter As Int16
        Dim Value As String
        Dim WildValue As String
        Dim Position As Int16
        Dim reason As Boolean = False

        Dim rk As RegistryKey

        ' The key is opened for writing, although this method only reads from it. It is Nothing
        ' when no defaults were ever saved, and that case is reported without touching the grid.
        rk = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_PM", True)
        If rk Is Nothing Then
            MessageBox.Show("No defaults saved!", "Compare PM-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else

            If pm_ops_logic = True Then 'easy mode logic
                PM_Grid.Redraw = False
                For BoardCounter = 1 To Number_of_PM
                    Value = rk.GetValue("PM_Logic" & pm_boards(BoardCounter).number)
                    ' In VB a missing registry value (Nothing) compares equal to "", so a board
                    ' without easy-mode defaults ends the whole compare here.
                    If Value = "" Then
                        MessageBox.Show("No defaults saved for Easy-Mode!", "Compare PM-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Boards already processed keep their changed cells. The jump still passes
                        ' through Finish, so Redraw is restored and the key is closed, but the
                        ' result message is skipped.
                        GoTo Finish
                    End If
                    For Querycounter = 1 To ConstNumberPMLogic
                        ' Each field is the text before the first ';', and that prefix plus its
                        ' ';' is then removed. Every field, the last included, must end with ';'.
                        ' For example, with three fields "1;0;1;" yields "1", "0", "1", and Value
                        ' is left as "1;".
                        Position = Value.IndexOf(";")
                        WildValue = Value.Remove(Position, Value.Length - Position)
                        ' On the last field nothing is removed, because no further field is read.
                        If Querycounter = ConstNumberPMLogic Then
                        Else
                            Value = Value.Remove(0, Position + 1)
                        End If

                        PM_OPSW_logic_default(BoardCounter, Querycounter) = WildValue
                        ' Logic fields start at grid row 3, so the row is field+2. Boards start at
                        ' column 2, so the column is board+1. Under Option Strict Off the cell
                        ' object is compared with the stored text.
                        If Not PM_Grid(Querycounter + 2, BoardCounter + 1) = PM_OPSW_logic_default(BoardCounter, Querycounter) Then
                            PM_Grid(Querycounter + 2, BoardCounter + 1) = PM_OPSW_logic_default(BoardCounter, Querycounter)
                            reason = True
                            PM_default(Querycounter + 2, BoardCounter + 1, Querycounter)
                        End If
                    Next
                Next
                '################################## Update PM_OPSW_default
                For BoardCounter = 1 To Number_of_PM
                    ' Easy mode also refreshes the 30 raw defaults from the "PM" value, but
                    ' without comparing or marking them, so every modified flag ends up False.
                    ' This loop makes no empty-value check.
                    Value = rk.GetValue("PM" & pm_boards(BoardCounter).number)
                    For Querycounter = 1 To 30
                        Position = Value.IndexOf(";")
                        WildValue = Value.Remove(Position, Value.Length - Position)
                        If Not Querycounter = 30 Then Value = Value.Remove(0, Position + 1)

                        ' CInt turns the field text into the number compared with opsw_state
                        ' values.
                        PM_OPSW_default(BoardCounter, Querycounter).state = CInt(WildValue)
                        PM_OPSW_default(BoardCounter, Querycounter).modified = False
                    Next
                Next

            Else ' Normalmode
                PM_Grid.Redraw = False
                For BoardCounter = 1 To Number_of_PM
                    Value = rk.GetValue("PM" & pm_boards(BoardCounter).number)
                    If Value = "" Then
                        ' With no saved string for this board, keep_states_as_defaults is given
                        ' the current and default arrays for it, and no comparison is made for
                        ' that board.
                        keep_states_as_defaults(PM_OPSW, PM_OPSW_default, BoardCounter)
                        Continue For
                    End If
                    For Querycounter = 1 To 30
                        Position = Value.IndexOf(";")
                        WildValue = Value.Remove(Position, Value.Length - Position)
                        If Not Querycounter = 30 Then Value = Value.Remove(0, Position + 1)

                        PM_OPSW_default(BoardCounter, Querycounter).state = CInt(WildValue)
                        PM_OPSW_default(BoardCounter, Querycounter).modified = False
                        ' Row 0 of PM_OPSW holds per-switch metadata: active and grid_line. Only
                        ' switches marked active are compared and shown.
                        If PM_OPSW(0, Querycounter).active = True And Not PM_OPSW(BoardCounter, Querycounter).state = PM_OPSW_default(BoardCounter, Querycounter).state Then
                            reason = True
                            ' The grid shows thrown as False (unchecked) and any other state as
                            ' True.
                            If PM_OPSW_default(BoardCounter, Querycounter).state = opsw_state.thrown Then
                                PM_Grid.Item(PM_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = False
                            Else
                                PM_Grid.Item(PM_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = True
                            End If
                            ' The cell is restyled so that it stands out. modified=True records
                            ' that this default differs from the current state.
                            cr_default = PM_Grid.GetCellRange(PM_OPSW(0, Querycounter).grid_line, BoardCounter + 1)
                            cr_default.Style = cs_default
                            PM_OPSW_default(BoardCounter, Querycounter).modified = True
                        End If
                    Next
                Next
            End If
            PM_Grid.Redraw = True
            ' reason is set by either mode whenever at least one cell was changed.
            If reason = False Then
                MessageBox.Show("No differences found!", "Compare PM-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Board columns are locked so the displayed defaults cannot be edited before Set
                ' Default is chosen.
                For BoardCounter = 1 To Number_of_PM
                    PM_Grid.Cols(1 + BoardCounter).AllowEditing = False
                Next
                ButtonPMSetDefault.Enabled = True
                ButtonPMCompareWithDefault.Enabled = False
            End If
        End If
' Reached both normally and through GoTo. Redraw is restored on both paths, and the key is closed
' only if it was opened.
Finish:
        PM_Grid.Redraw = True
        If rk IsNot Nothing Then rk.Close()
    End Sub

#End Region

#Region "SE"

    ''' <summary>
    ''' Reloads the SE switches in the selected view and refills the grid. The view is chosen by
    ''' exact match on the combo text, which sets se_ops_logic and se_ops_all. Returns at once while
    ''' SEfirst_run_settings is set. Any other text only resets the three buttons.
    ''' </summary>
    Private Sub ComboBoxSe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSe.SelectedIndexChanged
        Dim Querycounter As Int16
        Dim BoardCounter As Int16

        If LoconetChecker.SEfirst_run_settings = True Then Exit Sub
        ButtonSESetDefault.Enabled = False
        ButtonSECompareWithDefault.Enabled = True
        ButtonSeWriteModified.Enabled = False

        ' Each active switch is shown by its grid_line row, with thrown as False and any other
        ' state as True.
        If ComboBoxSe.Text = "Major Opsw" Then
            se_ops_logic = False
            se_ops_all = False
            SE_opsw_load()
            For BoardCounter = 1 To Number_of_SE
                For Querycounter = 1 To 30
                    If SE_OPSW(0, Querycounter).active = True Then
                        If SE_OPSW(BoardCounter, Querycounter).state = opsw_state.thrown Then
                            SE_Grid.Item(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = False
                        Else
                            SE_Grid.Item(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = True
                        End If
                    End If
                Next
            Next
        End If

        ' Easy View fills the grid through se_opsw_update for every board and each of the 30
        ' switches.
        If ComboBoxSe.Text = "Easy View" Then
            se_ops_logic = True
            se_ops_all = False
            SE_opsw_load()
            For BoardCounter = 1 To Number_of_SE
                For Querycounter = 1 To 30
                    se_opsw_update(BoardCounter, Querycounter)
                Next
            Next
        End If

        If ComboBoxSe.Text = "All Opsw" Then
            se_ops_logic = False
            se_ops_all = True
            SE_opsw_load()
            ' SE_all_OPSW_loaded is set right after start_read_opsw_SE returns. Later selections
            ' of this view therefore take this branch and fill the grid from the states already
            ' stored.
            If SE_all_OPSW_loaded = True Then
                For BoardCounter = 1 To Number_of_SE
                    For Querycounter = 1 To 30
                        If SE_OPSW(0, Querycounter).active = True Then
                            If SE_OPSW(BoardCounter, Querycounter).state = opsw_state.thrown Then
                                SE_Grid.Item(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = False
                            Else
                                SE_Grid.Item(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = True
                            End If
                        End If
                    Next
                Next
            Else
                ' Controls are disabled before the read starts; enable_buttons turns them back on.
                disable_buttons()
                start_read_opsw_SE()
                SE_all_OPSW_loaded = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the first modified SE switch and starts writing it. The receive and ack-timer handlers
    ''' are attached first so the reply can drive the exchange. If no switch is modified, both
    ''' handlers are removed again and the button stays disabled.
    ''' </summary>
    Private Sub ButtonSeWriteModified_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSeWriteModified.Click

        Dim BoardCounter As Integer
        Dim QueryCounter As Integer

        ButtonSeWriteModified.Enabled = False
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketSE
        AddHandler myTimerAckSE.Tick, AddressOf TimerEventAckSE

        BoardCounter = 1
        QueryCounter = 1

        ' The scan runs in row-major order over boards 1 to 40 and switches 1 to 30. For example,
        ' if only SE_OPSW(2,5) is modified, all 30 switches of board 1 are passed, then board 2
        ' stops at switch 5. The limit is 40 regardless of Number_of_SE.
        Do While SE_OPSW(BoardCounter, QueryCounter).modified = False
            If QueryCounter < 30 Then
                QueryCounter += 1
            Else
                QueryCounter = 1
                If BoardCounter < 40 Then
                    BoardCounter += 1
                Else
                    RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketSE
                    RemoveHandler myTimerAckSE.Tick, AddressOf TimerEventAckSE
                    Exit Sub
                End If
            End If
        Loop
        ' The pending request records the board's number, not its array index.
        Pending_OPSW_SE.SE_Nr = se_boards(BoardCounter).number
        Pending_OPSW_SE.OPSW = QueryCounter
        Pending_OPSW_SE.All_Modules = True
        Pending_OPSW_SE.Action = action_state.write
        ' The retry count is reset before each new write is sent.
        retry_counter_SE = 0
        send_ops_se()
    End Sub

    ''' <summary>
    ''' Clears read_all_module and restores the wait cursor to default. DCS controls are always
    ''' re-enabled. The BDL, DS64, PM and SE controls are re-enabled only when the matching
    ''' *_OPSW_gelesen flag is True. Set Default and Write Modified buttons are not re-enabled here.
    ''' </summary>
    Private Sub enable_buttons()
        Dim BoardCounter As Int16

        read_all_module = False
        ComboBoxDCS.Enabled = True
        ButtonDCSRead.Enabled = True
        ' Only column 2 of the DCS grid is editable.
        DCS_grid.Cols(2).AllowEditing = True
        ButtonDCS100SaveDefault.Enabled = True
        ButtonDCS100CompareDefault.Enabled = True
        If BDL_OPSW_gelesen = True Then
            BDL_grid.AllowEditing = True
            ComboBoxBDL.Enabled = True
            ButtonBDLCompareWithDefault.Enabled = True
            ButtonBDLSaveDefault.Enabled = True
            ButtonBDLRead.Enabled = True
            ' Board columns start at column 2, so board n is column n+1.
            For BoardCounter = 1 To Number_of_BDL
                BDL_grid.Cols(1 + BoardCounter).AllowEditing = True
            Next
        End If

        If DS64_OPSW_gelesen = True Then
            DS64_Grid.AllowEditing = True
            ComboBoxDS64.Enabled = True
            ButtonDS64CompareWithDefault.Enabled = True
            ButtonDS64SaveDefault.Enabled = True
            ButtonDS64Read.Enabled = True
            For BoardCounter = 1 To Number_of_DS64
                DS64_Grid.Cols(1 + BoardCounter).AllowEditing = True
            Next
        End If

        If PM_OPSW_gelesen = True Then
            PM_Grid.AllowEditing = True
            ComboBoxPM.Enabled = True
            ButtonPMCompareWithDefault.Enabled = True
            ButtonPMSaveDefault.Enabled = True
            ButtonPMRead.Enabled = True
            For BoardCounter = 1 To Number_of_PM
                PM_Grid.Cols(1 + BoardCounter).AllowEditing = True
            Next
        End If

        If SE_OPSW_gelesen = True Then
            SE_Grid.AllowEditing = True
            ComboBoxSe.Enabled = True
            ButtonSECompareWithDefault.Enabled = True
            ButtonSESaveDefault.Enabled = True
            ButtonSeRead.Enabled = True
            For BoardCounter = 1 To Number_of_SE
                SE_Grid.Cols(1 + BoardCounter).AllowEditing = True
            Next
        End If
        TabControlSettingsHW.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Mirrors enable_buttons but also disables every Set Default and Write Modified button.
    ''' Families whose flag is False are left as they are.
    ''' </summary>
    Private Sub disable_buttons()
        Dim BoardCounter As Int16

        ' Shows the wait cursor until enable_buttons resets it.
        TabControlSettingsHW.Cursor = Cursors.WaitCursor
        ComboBoxDCS.Enabled = False
        ButtonDCSRead.Enabled = False
        DCS_grid.Cols(2).AllowEditing = False
        ButtonDCS100SaveDefault.Enabled = False
        ButtonDCS100CompareDefault.Enabled = False
        ButtonDCS100SetDefault.Enabled = False
        ButtonDCS100WriteModified.Enabled = False
        If BDL_OPSW_gelesen = True Then
            BDL_grid.AllowEditing = False
            ComboBoxBDL.Enabled = False
            ButtonBDLCompareWithDefault.Enabled = False
            ButtonBDLSaveDefault.Enabled = False
            ButtonBDLRead.Enabled = False
            ButtonBDLSetDefault.Enabled = False
            ButtonBDLWriteModified.Enabled = False
            For BoardCounter = 1 To Number_of_BDL
                BDL_grid.Cols(1 + BoardCounter).AllowEditing = False
            Next
        End If

        If DS64_OPSW_gelesen = True Then
            DS64_Grid.AllowEditing = False
            ComboBoxDS64.Enabled = False
            ButtonDS64CompareWithDefault.Enabled = False
            ButtonDS64SaveDefault.Enabled = False
            ButtonDS64Read.Enabled = False
            ButtonDS64SetDefault.Enabled = False
            ButtonDS64WriteModified.Enabled = False
            For BoardCounter = 1 To Number_of_DS64
                DS64_Grid.Cols(1 + BoardCounter).AllowEditing = False
            Next
        End If

        If PM_OPSW_gelesen = True Then
            PM_Grid.AllowEditing = False
            ComboBoxPM.Enabled = False
            ButtonPMCompareWithDefault.Enabled = False
            ButtonPMSaveDefault.Enabled = False
            ButtonPMRead.Enabled = False
            ButtonPMSetDefault.Enabled = False
            ButtonPMWriteModified.Enabled = False
            For BoardCounter = 1 To Number_of_PM
                PM_Grid.Cols(1 + BoardCounter).AllowEditing = False
            Next
        End If

        If SE_OPSW_gelesen = True Then
            SE_Grid.AllowEditing = False
            ComboBoxSe.Enabled = False
            ButtonSECompareWithDefault.Enabled = False
            ButtonSESaveDefault.Enabled = False
            ButtonSeRead.Enabled = False
            ButtonSESetDefault.Enabled = False
            ButtonSeWriteModified.Enabled = False
            For BoardCounter = 1 To Number_of_SE
                SE_Grid.Cols(1 + BoardCounter).AllowEditing = False
            Next
        End If
    End Sub

#End Region

#Region "DCS"

    ''' <summary>
    ''' Reuses the DCS command path by calling ComboBoxCommand_SelectedIndexChanged directly with
    ''' placeholder sender and event arguments. It first sets the read-only and refresh flags so
    ''' that path only reads.
    ''' </summary>
    Private Sub ButtonDCS_Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDCSRead.Click
        disable_buttons()
        opsw_DCS_read_only = True
        dcs_ops_refresh = True
        ComboBoxCommand_SelectedIndexChanged(New Object, New System.EventArgs)
    End Sub

#End Region

#Region "BDL"

    ''' <summary>
    ''' Reloads the BDL switch list, sets read-only mode, selects grid row 1 and then starts the
    ''' read. Controls are disabled first.
    ''' </summary>
    Private Sub ButtonBDLRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBDLRead.Click
        disable_buttons()
        bdl_opsw_load()
        opsw_BDL_read_only = True
        BDL_grid.Select(1, 0, True)
        start_read_opsw_BDL()
    End Sub
#End Region

#Region "DS64"
    ''' <summary>
    ''' Same order as the BDL read. A message is logged only when debug is on.
    ''' </summary>
    Private Sub ButtonDS64Read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDS64Read.Click
        If LoconetChecker.debug = True Then log_message("##### DS64 read button pressed ***")
        disable_buttons()
        ds64_opsw_load()
        opsw_DS64_read_only = True
        DS64_Grid.Select(1, 0, True)
        start_read_opsw_ds64()
    End Sub
#End Region

#Region "PM"
    ''' <summary>
    ''' Disables controls, reloads the PM switch list and sets read-only mode before the read
    ''' starts.
    ''' </summary>
    Private Sub ButtonPMRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPMRead.Click
        disable_buttons()
        pm_opsw_load()
        opsw_PM_read_only = True
        start_read_opsw_PM()
    End Sub
#End Region

#Region "SE"
    ''' <summary>
    ''' Disables controls, reloads the SE switch list and sets read-only mode before the read
    ''' starts.
    ''' </summary>
    Private Sub ButtonSeRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSeRead.Click
        disable_buttons()
        SE_opsw_load()
        opsw_SE_read_only = True
        start_read_opsw_SE()
    End Sub
#End Region

#Region "SE"
    ''' <summary>
    ''' Works like the PM compare but uses the OPSW_SE key. Easy mode reads 16 logic fields per
    ''' board from "SE_Logic" plus the board number, and normal mode compares 30 switch states.
    ''' </summary>
    Private Sub ButtonSECompareWithDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSECompareWithDefault.Click
        Dim Querycounter As Int16
        Dim BoardCounter As Int16
        Dim Value As String
        Dim WildValue As String
        Dim Position As Int16
        Dim reason As Boolean = False

        Dim rk As RegistryKey

        rk = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_SE", True)

        If rk Is Nothing Then
            MessageBox.Show("No defaults saved!", "Compare SE-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else

            If se_ops_logic = True Then 'easy mode logic
                SE_Grid.Redraw = False
                For BoardCounter = 1 To Number_of_SE
                    Value = rk.GetValue("SE_Logic" & se_boards(BoardCounter).number)
                    If Value = "" Then
                        MessageBox.Show("No defaults saved for Easy-Mode!", "Compare SE-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo Finish
                    End If

                    ' The same semicolon-terminated format as PM applies. The 16th field leaves
                    ' Value unchanged.
                    For Querycounter = 1 To 16
                        Position = Value.IndexOf(";")
                        WildValue = Value.Remove(Position, Value.Length - Position)
                        If Querycounter = 16 Then
                        Else
                            Value = Value.Remove(0, Position + 1)
                        End If

                        SE_OPSW_logic_default(BoardCounter, Querycounter) = WildValue
                        ' Logic field n of board b sits at grid row n+2, column b+1.
                        If Not SE_Grid(Querycounter + 2, BoardCounter + 1) = SE_OPSW_logic_default(BoardCounter, Querycounter) Then
                            SE_Grid(Querycounter + 2, BoardCounter + 1) = SE_OPSW_logic_default(BoardCounter, Querycounter)
                            reason = True
                            SE_default(Querycounter + 2, BoardCounter + 1, Querycounter)
                        End If
                    Next
                Next
                '################################## Update SE_OPSW_default
                For BoardCounter = 1 To Number_of_SE
                    ' Raw defaults are refreshed with modified cleared, and no empty-value check
                    ' is made in this loop.
                    Value = rk.GetValue("SE" & se_boards(BoardCounter).number)
                    For Querycounter = 1 To 30
                        Position = Value.IndexOf(";")
                        WildValue = Value.Remove(Position, Value.Length - Position)
                        If Not Querycounter = 30 Then Value = Value.Remove(0, Position + 1)

                        SE_OPSW_default(BoardCounter, Querycounter).state = CInt(WildValue)
                        SE_OPSW_default(BoardCounter, Querycounter).modified = False
                    Next
                Next
            Else
                SE_Grid.Redraw = False
                For BoardCounter = 1 To Number_of_SE
                    Value = rk.GetValue("SE" & se_boards(BoardCounter).number)
                    If Value = "" Then
                        ' A board without saved defaults keeps its current states, and nothing is
                        ' marked for it.
                        keep_states_as_defaults(SE_OPSW, SE_OPSW_default, BoardCounter)
                        Continue For
                    End If
                    For Querycounter = 1 To 30
                        Position = Value.IndexOf(";")
                        WildValue = Value.Remove(Position, Value.Length - Position)
                        If Not Querycounter = 30 Then Value = Value.Remove(0, Position + 1)

                        SE_OPSW_default(BoardCounter, Querycounter).state = CInt(WildValue)
                        SE_OPSW_default(BoardCounter, Querycounter).modified = False
                        ' Only active switches are compared. A difference sets the cell to the
                        ' default value and marks the default as modified.
                        If SE_OPSW(0, Querycounter).active = True And Not SE_OPSW(BoardCounter, Querycounter).state = SE_OPSW_default(BoardCounter, Querycounter).state Then
                            reason = True
                            If SE_OPSW_default(BoardCounter, Querycounter).state = opsw_state.thrown Then
                                SE_Grid.Item(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = False
                            Else
                                SE_Grid.Item(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1) = True
                            End If
                            cr_default = SE_Grid.GetCellRange(SE_OPSW(0, Querycounter).grid_line, BoardCounter + 1)
                            cr_default.Style = cs_default
                            SE_OPSW_default(BoardCounter, Querycounter).modified = True
                        End If
                    Next
                Next
            End If
            SE_Grid.Redraw = True
            If reason = False Then
                MessageBox.Show("No differences found!", "Compare SE-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' After a difference the board columns are locked, Set Default is enabled and
                ' compare is disabled.
                For BoardCounter = 1 To Number_of_SE
                    SE_Grid.Cols(1 + BoardCounter).AllowEditing = False
                Next
                ButtonSESetDefault.Enabled = True
                ButtonSECompareWithDefault.Enabled = False
            End If
        End If
Finish:
        ' Restores redraw after a normal run or an early jump, and closes the key if one was
        ' opened.
        SE_Grid.Redraw = True
        If rk IsNot Nothing Then rk.Close()
    End Sub

#End Region

End Class

' Monitors command-station slots in a grid. On load, the form clears each slot's message history
' and highlight countdowns, defines the grid cell styles and shows or hides the function columns.
' It also builds the throttle list, starts a 3-second DCS timer and receive handler, and asks for
' slot 127. Read_All_Slots asks for slot 0 and arms a timeout timer, whose handler re-sends up to
' three times before reporting an error. slot_row_update highlights a changed cell and starts a
' countdown in slot_update; the grid refresh timer counts these down, restores normal styles and
' periodically ages in-use slots. On close, the form stops its timers, detaches its handlers and
' writes its settings to the registry.
Imports RRAutoLib.Loconet
Imports System.Drawing.Color
Imports System.Drawing.Font
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Imports C1.Win.C1Command
Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when no slot reply arrives in time. The timer is stopped first so it cannot fire again
    ''' while the retry is decided. slot_retry_counter allows three re-sends of the request for
    ''' act_slot_number, four requests in all counting the first, before the error box is shown and
    ''' the timer stays stopped.
    ''' </summary>
    Private Sub TimerEventProcessor_SlotMsg(ByVal mySlotMsg As Object, _
                                            ByVal myEventArgs As EventArgs)
        myTimer_SlotMsg.Stop()
        If slot_retry_counter < 3 Then
            slot_retry_counter = slot_retry_counter + 1
            If debug Then
                log_message("Timeout for slot: " & act_slot_number & " Retry: " & slot_retry_counter)
            End If
            ' The timer is restarted before the request goes out, so the new timeout window covers
            ' the whole round trip of the re-sent request.
            myTimer_SlotMsg.Start()
            LoconetAPI.TxPacket(New PkReqSlotData(act_slot_number))
        Else
            myTimer_SlotMsg.Stop()
            MessageBox.Show("No response for Slot """ & act_slot_number & """ received! Check your system!", "Slot monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If debug Then
                log_message("Timeout for slot: " & act_slot_number & " Request aborted!")
            End If
        End If
    End Sub


    ''' <summary>
    ''' load_registry runs first because it sets slotF0F8 and slotF9F12, which decide the column
    ''' visibility further down.
    ''' </summary>
    Private Sub frmSlots_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim one_slot As Integer
        Dim one_msg As Integer

        load_registry()

        ' Index 0 of the second dimension holds per-slot bookkeeping (counter, previous_counter,
        ' msg_counter), and indices 1 to 1000 hold message entries. Only the address, name and
        ' change flags of those entries are cleared here.
        For one_slot = 0 To const_MaxSlot
            For one_msg = 1 To 1000
                slots_msg(one_slot, one_msg).adr = 0
                slots_msg(one_slot, one_msg).adr_changed = False
                slots_msg(one_slot, one_msg).locName = ""
                slots_msg(one_slot, one_msg).locName_changed = False
                slots_msg(one_slot, one_msg).consist_changed = False
                slots_msg(one_slot, one_msg).direction_changed = False
                slots_msg(one_slot, one_msg).speed_changed = False
                slots_msg(one_slot, one_msg).status_changed = False
                slots_msg(one_slot, one_msg).SpeedSteps_changed = False
                slots_msg(one_slot, one_msg).f0_changed = False
                slots_msg(one_slot, one_msg).f1_changed = False
                slots_msg(one_slot, one_msg).f2_changed = False
                slots_msg(one_slot, one_msg).f3_changed = False
                slots_msg(one_slot, one_msg).f3_changed = False
                slots_msg(one_slot, one_msg).f4_changed = False
                slots_msg(one_slot, one_msg).f5_changed = False
                slots_msg(one_slot, one_msg).f6_changed = False
                slots_msg(one_slot, one_msg).f7_changed = False
                slots_msg(one_slot, one_msg).f8_changed = False
                slots_msg(one_slot, one_msg).f9_changed = False
                slots_msg(one_slot, one_msg).f10_changed = False
                slots_msg(one_slot, one_msg).f11_changed = False
                slots_msg(one_slot, one_msg).f12_changed = False
            Next
            slots_msg(one_slot, 0).counter = 0
            slots_msg(one_slot, 0).previous_counter = 999
            slots_msg(one_slot, 0).msg_counter = 0
        Next

        ' A slot_col of 0 means no grid column is assigned to the slot yet. Zero countdowns in
        ' slot_update mean no cell is highlighted.
        For one_slot = 0 To const_MaxSlot
            slot_col(one_slot) = 0
            For r As Integer = 1 To const_Row
                slot_update(one_slot, r) = 0
            Next
        Next

        SlotGrid.Select(0, 0, True)
        SlotGrid.TopRow = 0
        SlotGrid.LeftCol = 0
        SlotGrid.Redraw = True

        ' These named styles are shared by slot_row_update and the refresh timer. The two Boolean
        ' styles are for the function columns 7 to 19, so the grid treats those cells as Boolean
        ' values, centred in the cell, while highlighting or restoring them.
        cs_top = SlotGrid.Styles.Add("top")
        cs_top.BackColor = [Color].Green
        cs_mid = SlotGrid.Styles.Add("mid")
        cs_mid.BackColor = [Color].LightSteelBlue
        cs_sub = SlotGrid.Styles.Add("sub")
        cs_sub.BackColor = [Color].LightGreen
        cs_changed = SlotGrid.Styles.Add("changed")
        cs_changed.BackColor = [Color].LightBlue
        cs_changed_bool = SlotGrid.Styles.Add("changedBool")
        cs_changed_bool.BackColor = [Color].LightBlue
        cs_changed_bool.DataType = [Type].GetType("System.Boolean")
        cs_changed_bool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_white = SlotGrid.Styles.Add("default")
        cs_white.BackColor = [Color].White
        cs_grey = SlotGrid.Styles.Add("gray")
        cs_grey.BackColor = [Color].LightGray
        cs_white_bool = SlotGrid.Styles.Add("whiteBool")
        cs_white_bool.BackColor = [Color].White
        cs_white_bool.DataType = [Type].GetType("System.Boolean")
        cs_white_bool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_double = SlotGrid.Styles.Add("double")
        cs_double.BackColor = [Color].Red
        cs_speed = SlotGrid.Styles.Add("speed")
        cs_speed.BackColor = [Color].Yellow
        cs_no_update = SlotGrid.Styles.Add("noupdate")
        cs_no_update.BackColor = [Color].Orange
        cs_no_update2 = SlotGrid.Styles.Add("noupdate2")
        cs_no_update2.BackColor = [Color].Violet
        cs_no_update3 = SlotGrid.Styles.Add("noupdate3")
        cs_no_update3.BackColor = [Color].Purple
        cs_released = SlotGrid.Styles.Add("released")
        cs_released.BackColor = [Color].Blue

        slot_used = 0
        max_slot_used = 0

        ' Columns 7 to 15 are the nine function columns toggled by slotF0F8, and columns 16 to 19
        ' are the four toggled by slotF9F12. The same four are toggled again by
        ' CheckBoxF9F12_CheckedChanged.
        If slotF0F8 = True Then
            SlotGrid.Cols(7).Visible = True
            SlotGrid.Cols(8).Visible = True
            SlotGrid.Cols(9).Visible = True
            SlotGrid.Cols(10).Visible = True
            SlotGrid.Cols(11).Visible = True
            SlotGrid.Cols(12).Visible = True
            SlotGrid.Cols(13).Visible = True
            SlotGrid.Cols(14).Visible = True
            SlotGrid.Cols(15).Visible = True
        Else
            SlotGrid.Cols(7).Visible = False
            SlotGrid.Cols(8).Visible = False
            SlotGrid.Cols(9).Visible = False
            SlotGrid.Cols(10).Visible = False
            SlotGrid.Cols(11).Visible = False
            SlotGrid.Cols(12).Visible = False
            SlotGrid.Cols(13).Visible = False
            SlotGrid.Cols(14).Visible = False
            SlotGrid.Cols(15).Visible = False
        End If
        If slotF9F12 = True Then
            SlotGrid.Cols(16).Visible = True
            SlotGrid.Cols(17).Visible = True
            SlotGrid.Cols(18).Visible = True
            SlotGrid.Cols(19).Visible = True
        Else
            SlotGrid.Cols(16).Visible = False
            SlotGrid.Cols(17).Visible = False
            SlotGrid.Cols(18).Visible = False
            SlotGrid.Cols(19).Visible = False
        End If


        ' Entry 1 is always this program itself. Every ALM entry of type Throttle in indices 0 to
        ' number_of_almdata is appended after it, so NrOfThrottle ends as 1 plus the number of
        ' such entries.
        Me.NrOfThrottle = 1
        almThrottle(1).id = 1
        almThrottle(1).name = "LN-Checker"
        For w = 0 To number_of_almdata
            If almData(w).type = ALMType.Throttle Then
                NrOfThrottle += 1
                almThrottle(NrOfThrottle).id = almData(w).adr
                almThrottle(NrOfThrottle).name = almData(w).description
            End If
        Next

        ' The handler is attached to the synchronous-thread receive event, so RxPacketDCSSlot can
        ' touch the form directly. The timer polls every 3000 ms.
        AddHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        AddHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSSlot
        myTimerDCS.Interval = 3000
        myTimerDCS.Start()
        myTimerDCS.Enabled = True

        ' request data for slot 127 (DCS)
        Dim dummyPacket As New PkReqSlotData
        dummyPacket.Slot = 127
        LoconetAPI.TxPacket(dummyPacket)
    End Sub


    ''' <summary>
    ''' Both timers are stopped and every handler is detached before settings are saved, so no tick
    ''' or received packet reaches this form after it has closed. The two flags tell the rest of the
    ''' program that slot monitoring is off.
    ''' </summary>
    Private Sub frmSlots_Unload(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed

        myTimer_Refresh.Stop()
        myTimerDCS.Stop()
        RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSSlot
        slot_monitor = False
        frmSlotsActive = False
        RemoveHandler myTimer_SlotMsg.Tick, AddressOf TimerEventProcessor_SlotMsg
        RemoveHandler myTimer_Refresh.Tick, AddressOf TimerEventProcessor_Update_grid

        Dim reg_key As RegistryKey
        ' The key is opened writable. If it does not exist yet, it is created under Software so
        ' the SetValue calls below always have a key.
        reg_key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If reg_key Is Nothing Then
            Dim sw_key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            reg_key = sw_key.CreateSubKey("Loconet-Checker")
            sw_key.Close()
        End If
        reg_key.SetValue("SlotSort", slotSort)
        reg_key.SetValue("SlotDisplay", slotDisplay)
        reg_key.SetValue("SlotF0F8", slotF0F8)
        reg_key.SetValue("SlotF9F12", slotF9F12)
        reg_key.SetValue("SlotAutoRefresh", SlotAutorefresh)
        reg_key.SetValue("SlotZone", slotZone)
        reg_key.SetValue("SlotSpdStp", slotBoxSpdStp)
        ' Position and size are stored only in the Normal state, so minimized or maximized bounds
        ' never overwrite the last normal layout. The window state itself is always stored.
        If frmSlotsMask.WindowState = FormWindowState.Normal Then
            reg_key.SetValue("frmSlotsLocationX", frmSlotsMask.Location.X)
            reg_key.SetValue("frmSlotsLocationY", frmSlotsMask.Location.Y)
            reg_key.SetValue("frmSlotsWidth", frmSlotsMask.Width)
            reg_key.SetValue("frmSlotsHeight", frmSlotsMask.Height)
        End If
        reg_key.SetValue("frmSlotsWindowState", frmSlotsMask.WindowState)
    End Sub

    ''' <summary>
    ''' Ignored while first_run_sort is True. Otherwise the new state goes into slotF9F12, which is
    ''' saved on close, and is applied to columns 16 to 19.
    ''' </summary>
    Private Sub CheckBoxF9F12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxF9F12.CheckedChanged
        If first_run_sort = False Then
            slotF9F12 = CheckBoxF9F12.Checked.ToString

            If slotF9F12 = True Then
                SlotGrid.Cols(16).Visible = True
                SlotGrid.Cols(17).Visible = True
                SlotGrid.Cols(18).Visible = True
                SlotGrid.Cols(19).Visible = True
            Else
                SlotGrid.Cols(16).Visible = False
                SlotGrid.Cols(17).Visible = False
                SlotGrid.Cols(18).Visible = False
                SlotGrid.Cols(19).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights the grid cell for one field of one slot and sets its countdown to 6 refresh
    ''' ticks. Setting slot_update(slotNr, 0) to 1 tells the refresh timer the slot has pending
    ''' countdowns. Rows 7 to 19 get the Boolean highlight style, other rows the plain one.
    ''' </summary>
    Private Sub slot_row_update(ByVal slotNr As Integer, ByVal row_number As Short)
        slot_update(slotNr, row_number) = 6
        slot_update(slotNr, 0) = 1
        cr = SlotGrid.GetCellRange(slot_col(slotNr), row_number)
        If row_number < 7 Or row_number > 19 Then
            cr.Style = cs_changed
        Else
            cr.Style = cs_changed_bool
        End If
    End Sub
   
    ''' <summary>
    ''' Runs on each refresh tick. It counts down cell highlights, ages in-use slots once
    ''' update_check reaches 5 (one tick in six after a reset), and sends stress-test speed commands
    ''' every 61 ticks.
    ''' </summary>
    Private Sub TimerEventProcessor_Update_grid(ByVal mySlotMsg As Object, _
                                                ByVal myEventArgs As EventArgs)
        Dim one_slot As Integer
        Dim one_row As Integer
        Dim msg_time As System.TimeSpan
        Dim sec_since_start As Integer
        Dim reset_row As Boolean
        Dim reset_value As Integer

        For one_slot = 0 To const_MaxSlot
            ' Only flagged slots are scanned. A countdown of 6 set by slot_row_update is cut to 5,
            ' 4, ... and reaches 0 on the sixth tick, when the cell style is restored. reset_row
            ' stays True only if every countdown still running hit 0 on this tick; then the slot
            ' flag is cleared.
            If slot_update(one_slot, 0) Then
                reset_row = True
                For one_row = 1 To const_Row
                    If slot_update(one_slot, one_row) Then
                        reset_value = slot_update(one_slot, one_row) - 1
                        slot_update(one_slot, one_row) = slot_update(one_slot, one_row) - 1
                        If slot_update(one_slot, one_row) = 0 Then
                            cr = SlotGrid.GetCellRange(slot_col(one_slot), one_row)
                            ' Row 6 keeps its highlight style. Row 4 is restored to white only
                            ' when the consist value in row 6 is NoConsist or Advanced; otherwise
                            ' it keeps its highlight.
                            If one_row < 7 Or one_row > 19 Then
                                If one_row = 6 Then
                                    one_row = 6
                                Else
                                    If one_row = 4 Then
                                        If (SlotGrid(slot_col(one_slot), 6) = ConsistType.NoConsist Or SlotGrid(slot_col(one_slot), 6) = ConsistType.Advanced) Then
                                            cr.Style = cs_white
                                        End If
                                    Else
                                        cr.Style = cs_white
                                    End If
                                End If
                            Else
                                cr.Style = cs_white_bool
                            End If
                        Else
                            reset_row = False
                        End If
                    End If
                Next
                If reset_row = True Then
                    slot_update(one_slot, 0) = 0
                End If
            End If

        Next

        If update_check = 5 And purging_enabled = True Then
            update_check = 0
            ' This pass runs over slots 0 to number_of_slots, and for each slot it reads the
            ' latest message entry, the one at index slots_msg(slot, 0).counter.
            For one_slot = 0 To number_of_slots
                If slots_msg(one_slot, slots_msg(one_slot, 0).counter).status = SlotActivity.InUse Then
                    slots_msg(one_slot, 0).over_0 = True
                    msg_time = DateTime.Now.Subtract(slots_msg(one_slot, slots_msg(one_slot, 0).counter).time_slot_refresh)
                    ' The value is the whole span in seconds: 2 min 5 s gives 125.
                    sec_since_start = CInt(Math.Floor(msg_time.TotalSeconds))
                    ' Row 23 of the slot's column shows the age in seconds of the slot's last
                    ' refresh.
                    SlotGrid(slot_col(one_slot), 23) = sec_since_start

                    ' Age bands for the row-23 cell. Under 60 s it returns to white, but only if
                    ' it had been marked over_60. From 60 to 179 s it gets the orange style, and
                    ' from 180 s up to purge_time it gets violet. At purge_time or later it gets
                    ' purple. Example: with purge_time 300, an age of 310 gives purple. Because
                    ' 310 is at least 300 + 10 and auto-refresh is checked, the slot is requested
                    ' again, and that repeats on every aging pass until a fresh reply lowers the
                    ' age.
                    If sec_since_start >= 60 Then
                        slots_msg(one_slot, 0).over_60 = True
                        If sec_since_start >= 180 Then
                            If sec_since_start >= purge_time Then
                                cr = SlotGrid.GetCellRange(slot_col(one_slot), 23)
                                cr.Style = cs_no_update3
                                If sec_since_start >= purge_time + 10 And CheckBoxAutoRefresh.Checked = True Then
                                    LoconetAPI.TxPacket(New PkReqSlotData(one_slot))
                                End If
                            Else
                                cr = SlotGrid.GetCellRange(slot_col(one_slot), 23)
                                cr.Style = cs_no_update2
                            End If
                        Else
                            cr = SlotGrid.GetCellRange(slot_col(one_slot), 23)
                            cr.Style = cs_no_update
                        End If
                    Else
                        If slots_msg(one_slot, 0).over_60 Then
                            slots_msg(one_slot, 0).over_60 = False
                            cr = SlotGrid.GetCellRange(slot_col(one_slot), 23)
                            cr.Style = cs_white
                        End If
                    End If
                Else
                    ' Slots not in use drop the over_0 mark and get a blank age cell.
                    slots_msg(one_slot, 0).over_0 = False
                    SlotGrid(slot_col(one_slot), 23) = ""
                End If
            Next

        Else
            update_check = update_check + 1
        End If

        ' In stress-test mode, each slot in adr_slot for addresses start_adr to act_adr gets speed
        ' 50 once update_check_speed reaches 60. adr_slot is indexed from 0, hence the
        ' subtraction.
        If update_check_speed >= 60 And slot_stress_test = True Then
            update_check_speed = 0

            For one_slot = start_adr To act_adr
                LoconetAPI.TxPacket(New PkSetSlotSpeed(adr_slot(one_slot - start_adr), 50, Nothing))
            Next
        Else
            update_check_speed = update_check_speed + 1
        End If

    End Sub

    ''' <summary>
    ''' Starts a read at slot 0 with a 2000 ms reply timeout. A missing reply is then handled by
    ''' TimerEventProcessor_SlotMsg using act_slot_number.
    ''' </summary>
    Public Sub Read_All_Slots()
        slot_start_time = DateTime.Now
        slot_refresh = True
        act_slot_number = 0
        reading_system_slots = False
        slot_limit = number_of_slots
        interactive_update = False


        myTimer_SlotMsg.Interval = 2000
        myTimer_SlotMsg.Start()
        LoconetAPI.TxPacket(New PkReqSlotData(act_slot_number))
    End Sub

    ''' <summary>
    ''' Carries the function states, name, direction and consist from the entry at
    ''' slot_previous_counter into the entry at slot_counter. Address, speed and status are not
    ''' copied.
    ''' </summary>
    Private Sub copy_previous_values(ByVal slot_counter As Integer, ByVal slot_number As Integer, ByVal slot_previous_counter As Integer)
        slots_msg(slot_number, slot_counter).f0 = slots_msg(slot_number, slot_previous_counter).f0
        slots_msg(slot_number, slot_counter).f1 = slots_msg(slot_number, slot_previous_counter).f1
        slots_msg(slot_number, slot_counter).f2 = slots_msg(slot_number, slot_previous_counter).f2
        slots_msg(slot_number, slot_counter).f3 = slots_msg(slot_number, slot_previous_counter).f3
        slots_msg(slot_number, slot_counter).f4 = slots_msg(slot_number, slot_previous_counter).f4
        slots_msg(slot_number, slot_counter).f5 = slots_msg(slot_number, slot_previous_counter).f5
        slots_msg(slot_number, slot_counter).f6 = slots_msg(slot_number, slot_previous_counter).f6
        slots_msg(slot_number, slot_counter).f7 = slots_msg(slot_number, slot_previous_counter).f7
        slots_msg(slot_number, slot_counter).f8 = slots_msg(slot_number, slot_previous_counter).f8
        slots_msg(slot_number, slot_counter).f9 = slots_msg(slot_number, slot_previous_counter).f9
        slots_msg(slot_number, slot_counter).f10 = slots_msg(slot_number, slot_previous_counter).f10
        slots_msg(slot_number, slot_counter).f11 = slots_msg(slot_number, slot_previous_counter).f11
        slots_msg(slot_number, slot_counter).f12 = slots_msg(slot_number, slot_previous_counter).f12
        slots_msg(slot_number, slot_counter).locName = slots_msg(slot_number, slot_previous_counter).locName
        slots_msg(slot_number, slot_counter).direction = slots_msg(slot_number, slot_previous_counter).direction
        slots_msg(slot_number, slot_counter).consist = slots_msg(slot_number, slot_previous_counter).consist
    End Sub

End Class

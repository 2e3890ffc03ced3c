' Keeps a grid of command-station slots in step with incoming slot messages and with settings
' saved under the current user's registry key. update_slot copies only the fields flagged as
' changed in a slot's latest message into that slot's grid row. It looks up locomotive and
' throttle names from the loaded lists and passes each touched cell to slot_row_update.
' load_registry and the filter combo's handler map the same filter names to the five display_
' flags, so the two tables must be changed together. do_consist_sort writes an ordering key into
' column 24 that keeps each consist's rows together. A double-click on a data cell opens a modal
' message dialog for that slot.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Grid indexing here is SlotGrid.Item(row, column), so slot_col(slot_number) is used as the
    ''' slot's row and the second index picks the field column. Example: a speed change for a slot
    ''' whose slot_col entry is 5 writes cell (5, 4) and then calls slot_row_update(slot, 4).
    ''' </summary>
    Private Sub update_slot(ByVal slot_number As Integer)
        Dim almFound As Boolean
        Dim j As Integer
        Dim LocName As String
        LocName = ""
        ' A slot_col entry of 0 means the slot has no grid row; writing to row 0 would overwrite
        ' the header. slot_error latches, so the box appears only once, however many unmapped
        ' slots report later.
        If slot_col(slot_number) = 0 Then
            If slot_error = False Then
                slot_error = True
                MessageBox.Show("Slot problem , Slot: " & slot_number, "Slot Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If
        Dim slot_counter As Integer

        ' Element 0 of a slot's message array holds the count of stored messages rather than a
        ' message, so the newest message sits at index counter. Example: a counter of 3 means the
        ' fields below are read from slots_msg(slot, 3).
        slot_counter = slots_msg(slot_number, 0).counter
        'find the correct counter

        If slots_msg(slot_number, slot_counter).status_changed = True Then
            SlotGrid.Item(slot_col(slot_number), 1) = slots_msg(slot_number, slot_counter).status
            Call slot_row_update(slot_number, 1)
        End If
        If slots_msg(slot_number, slot_counter).adr_changed = True Then
            SlotGrid.Item(slot_col(slot_number), 2) = slots_msg(slot_number, slot_counter).adr
            Call slot_row_update(slot_number, 2)

            ' The name lookup runs only when the alarm data is loaded and the slot number is below
            ' 120. Higher slot numbers get no name, as the trailing note says.
            If almdb_loaded = True And slot_number < 120 Then 'no name for alias adr
                almFound = False
                j = 0
                ' j is incremented before each test, so entries are checked from index 1 up to
                ' number_of_almdata. The loop stops at the first LocoAdr entry whose address
                ' matches, and that entry's name is used.
                Do Until j = number_of_almdata Or almFound = True
                    j = j + 1
                    If almData(j).type = ALMType.LocoAdr Then
                        If almData(j).adr = slots_msg(slot_number, slot_counter).adr Then
                            almFound = True
                            LocName = almData(j).description
                            ' When SlotLocoId is set, the name shown is the id and the description
                            ' joined by a slash, for example "12/Shunter".
                            If SlotLocoId = True Then
                                LocName = almData(j).id & "/" & LocName
                            End If
                        End If
                    End If
                Loop
                ' The loop leaves j equal to number_of_almdata both when the last entry matched
                ' and when nothing matched, so the last entry is compared again here, as a loco.
                If j = number_of_almdata Then
                    If almData(j).type = ALMType.LocoAdr And almData(j).adr = slots_msg(slot_number, slot_counter).adr Then
                        almFound = True
                        LocName = almData(j).description
                    End If
                End If
                ' A found name is stored in the message as well as in the grid, so the message
                ' keeps the name it was shown with.
                If almFound = True Then
                    slots_msg(slot_number, slot_counter).locName = LocName
                    SlotGrid.Item(slot_col(slot_number), 3) = slots_msg(slot_number, slot_counter).locName
                    Call slot_row_update(slot_number, 3)
                Else
                    ' The cell is cleared only if it holds text, which avoids a slot_row_update
                    ' call when the row is already blank.
                    If SlotGrid.Item(slot_col(slot_number), 3) <> "" Then
                        slots_msg(slot_number, slot_counter).locName = ""
                        SlotGrid.Item(slot_col(slot_number), 3) = slots_msg(slot_number, slot_counter).locName
                        Call slot_row_update(slot_number, 3)
                    End If
                End If
            End If
        End If

        If slots_msg(slot_number, slot_counter).speed_changed = True Then
            SlotGrid.Item(slot_col(slot_number), 4) = slots_msg(slot_number, slot_counter).speed
            Call slot_row_update(slot_number, 4)
        End If
        If slots_msg(slot_number, slot_counter).direction_changed = True Then
            SlotGrid.Item(slot_col(slot_number), 5) = slots_msg(slot_number, slot_counter).direction
            Call slot_row_update(slot_number, 5)
        End If
        If slots_msg(slot_number, slot_counter).consist_changed = True Then
            SlotGrid.Item(slot_col(slot_number), 6) = slots_msg(slot_number, slot_counter).consist
            Call slot_row_update(slot_number, 6)
        End If
        ' Function flags f0 to f12 map to the checkbox columns 7 to 19 in order, so fN goes to
        ' column 7 + N. Only an On state gives True; any other state gives False.
        If slots_msg(slot_number, slot_counter).f0_changed = True Then
            If slots_msg(slot_number, slot_counter).f0 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 7) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 7) = False
            End If
            Call slot_row_update(slot_number, 7)
        End If
        If slots_msg(slot_number, slot_counter).f1_changed = True Then
            If slots_msg(slot_number, slot_counter).f1 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 8) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 8) = False
            End If
            Call slot_row_update(slot_number, 8)
        End If
        If slots_msg(slot_number, slot_counter).f2_changed = True Then
            If slots_msg(slot_number, slot_counter).f2 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 9) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 9) = False
            End If
            Call slot_row_update(slot_number, 9)
        End If

        If slots_msg(slot_number, slot_counter).f3_changed = True Then
            If slots_msg(slot_number, slot_counter).f3 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 10) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 10) = False
            End If
            Call slot_row_update(slot_number, 10)
        End If
        If slots_msg(slot_number, slot_counter).f4_changed = True Then
            If slots_msg(slot_number, slot_counter).f4 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 11) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 11) = False
            End If
            Call slot_row_update(slot_number, 11)
        End If
        If slots_msg(slot_number, slot_counter).f5_changed = True Then
            If slots_msg(slot_number, slot_counter).f5 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 12) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 12) = False
            End If
            Call slot_row_update(slot_number, 12)
        End If
        If slots_msg(slot_number, slot_counter).f6_changed = True Then
            If slots_msg(slot_number, slot_counter).f6 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 13) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 13) = False
            End If
            Call slot_row_update(slot_number, 13)
        End If
        If slots_msg(slot_number, slot_counter).f7_changed = True Then
            If slots_msg(slot_number, slot_counter).f7 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 14) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 14) = False
            End If
            Call slot_row_update(slot_number, 14)
        End If
        If slots_msg(slot_number, slot_counter).f8_changed = True Then
            If slots_msg(slot_number, slot_counter).f8 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 15) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 15) = False
            End If
            Call slot_row_update(slot_number, 15)
        End If
        If slots_msg(slot_number, slot_counter).f9_changed = True Then
            If slots_msg(slot_number, slot_counter).f9 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 16) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 16) = False
            End If
            Call slot_row_update(slot_number, 16)
        End If
        If slots_msg(slot_number, slot_counter).f10_changed = True Then
            If slots_msg(slot_number, slot_counter).f10 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 17) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 17) = False
            End If
            Call slot_row_update(slot_number, 17)
        End If
        If slots_msg(slot_number, slot_counter).f11_changed = True Then
            If slots_msg(slot_number, slot_counter).f11 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 18) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 18) = False
            End If
            Call slot_row_update(slot_number, 18)
        End If
        If slots_msg(slot_number, slot_counter).f12_changed = True Then
            If slots_msg(slot_number, slot_counter).f12 = RRAutoLib.Loconet.OnOffState.On Then
                SlotGrid.Item(slot_col(slot_number), 19) = True
            Else
                SlotGrid.Item(slot_col(slot_number), 19) = False
            End If
            Call slot_row_update(slot_number, 19)
        End If
        ' The throttle name is only a prefix: the raw id is always shown after it. Every throttle
        ' entry is scanned, so if two entries share an id, the last one wins. Example: id "4711"
        ' matching the name "Yard" shows "Yard - 4711", while an unknown id shows just "4711".
        If slots_msg(slot_number, slot_counter).throttle_id_changed = True Then
            If slots_msg(slot_number, slot_counter).throttle_id <> "" Then
                Dim throttleName As String
                throttleName = ""
                For w = 1 To NrOfThrottle
                    If almThrottle(w).id = slots_msg(slot_number, slot_counter).throttle_id Then
                        throttleName = almThrottle(w).name & " - "
                    End If
                Next w
                SlotGrid.Item(slot_col(slot_number), ThrottleCol) = throttleName & slots_msg(slot_number, slot_counter).throttle_id
            Else
                SlotGrid.Item(slot_col(slot_number), ThrottleCol) = slots_msg(slot_number, slot_counter).throttle_id
            End If
            Call slot_row_update(slot_number, ThrottleCol)
        End If
        If slots_msg(slot_number, slot_counter).SpeedSteps_changed = True Then
            SlotGrid.Item(slot_col(slot_number), 21) = slots_msg(slot_number, slot_counter).SpeedSteps
            Call slot_row_update(slot_number, 21)
        End If


        ' The time stamp is written and reported on every call, even when no field flag was set,
        ' so the row shows when the slot was last heard from.
        SlotGrid.Item(slot_col(slot_number), const_Row) = slots_msg(slot_number, slot_counter).time_stamp

        Call slot_row_update(slot_number, const_Row)

    End Sub
    ''' <summary>
    ''' Opens HKCU\Software\Loconet-Checker for writing and creates it under Software if it does not
    ''' exist. It then loads each setting, falling back to a default when the value is missing or
    ''' empty. A missing value comes back as Nothing, and VB's string comparison treats Nothing as
    ''' "", so "&lt;&gt; """ is False and the default is used. Example: with no SlotZone value,
    ''' slotZone becomes True.
    ''' </summary>
    Friend Sub load_registry()
        Dim i As Integer
        Dim setting_key As RegistryKey
        setting_key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If setting_key Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            setting_key = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If
        ' Option Strict Off lets GetValue's Object result be compared with a string and assigned
        ' to the setting fields. The Boolean settings are therefore converted from their stored
        ' text at run time.
        If setting_key.GetValue("SlotSort") <> "" Then
            slotSort = setting_key.GetValue("SlotSort")
        Else
            slotSort = "Slot"
        End If

        If setting_key.GetValue("SlotDisplay") <> "" Then
            slotDisplay = setting_key.GetValue("SlotDisplay")
        Else
            slotDisplay = "Active + Idle"
        End If

        If setting_key.GetValue("SlotF0F8") <> "" Then
            slotF0F8 = setting_key.GetValue("SlotF0F8")
        Else
            slotF0F8 = True
        End If
        If setting_key.GetValue("SlotF9F12") <> "" Then
            slotF9F12 = setting_key.GetValue("SlotF9F12")
        Else
            slotF9F12 = True
        End If
        If setting_key.GetValue("SlotAutoRefresh") <> "" Then
            SlotAutorefresh = setting_key.GetValue("SlotAutoRefresh")
        Else
            SlotAutorefresh = True
        End If
        If setting_key.GetValue("SlotZone") <> "" Then
            slotZone = setting_key.GetValue("SlotZone")
        Else
            slotZone = True
        End If
        If setting_key.GetValue("SlotSpdStp") <> "" Then
            slotBoxSpdStp = setting_key.GetValue("SlotSpdStp")
        Else
            slotBoxSpdStp = True
        End If

        ' Column widths are kept in a separate Slot subkey as DispCol0 up to DispCol followed by
        ' ZoneCol's number. If that subkey is absent, the grid's current widths are left
        ' unchanged.
        setting_key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\Slot", True)
        If setting_key Is Nothing Then
        Else

            For i = 0 To ZoneCol
                If Str(setting_key.GetValue("DispCol" & i)) <> "" Then
                    SlotGrid.Cols.Item(i).Width = setting_key.GetValue("DispCol" & i)
                End If
            Next i
            setting_key.Close()
        End If

        ' The check boxes and combo boxes are set from the loaded values so the controls match the
        ' state the grid will be drawn with.
        CheckBoxAutoRefresh.Checked = SlotAutorefresh
        CheckBoxF0F8.Checked = slotF0F8
        CheckBoxF9F12.Checked = slotF9F12
        CheckBoxZone.Checked = slotZone
        CheckBoxSpdStp.Checked = slotBoxSpdStp

        ' The zone column and the speed-step column 21 are shown or hidden from their saved flags.
        If slotZone = True Then
            SlotGrid.Cols(ZoneCol).Visible = True
        Else
            SlotGrid.Cols(ZoneCol).Visible = False
        End If
        If slotBoxSpdStp = True Then
            SlotGrid.Cols(21).Visible = True
        Else
            SlotGrid.Cols(21).Visible = False
        End If

        ComboBoxSlotType.Text = slotDisplay
        ComboBoxSort.Text = slotSort

        ' Each filter name switches on a set of slot states (Free, Idle, Common, InUse, System)
        ' for display. A name not listed here leaves the display_ flags as they were. This table
        ' must stay identical to the one in ComboBoxSlotType_SelectedIndexChanged.
        Select Case slotDisplay
            Case "Active"
                display_Free = False
                display_Idle = False
                display_Common = True
                display_InUse = True
                display_System = False
            Case "Active + Idle"
                display_Free = False
                display_Idle = True
                display_Common = True
                display_InUse = True
                display_System = False
            Case "InActive"
                display_Free = True
                display_Idle = True
                display_Common = False
                display_InUse = False
                display_System = False
            Case "InUse"
                display_Free = False
                display_Idle = False
                display_Common = False
                display_InUse = True
                display_System = False
            Case "Common"
                display_Free = False
                display_Idle = False
                display_Common = True
                display_InUse = False
                display_System = False
            Case "Idle"
                display_Free = False
                display_Idle = True
                display_Common = False
                display_InUse = False
                display_System = False
            Case "Free"
                display_Free = True
                display_Idle = False
                display_Common = False
                display_InUse = False
                display_System = False
            Case "All"
                display_Free = True
                display_Idle = True
                display_Common = True
                display_InUse = True
                display_System = False
            Case "System"
                display_Free = False
                display_Idle = False
                display_Common = False
                display_InUse = False
                display_System = True
            Case "All incl. system"
                display_Free = True
                display_Idle = True
                display_Common = True
                display_InUse = True
                display_System = True
        End Select

    End Sub
    ''' <summary>
    ''' Locks the filter, sort, start/stop and function check boxes and clears interactive_update
    ''' and sets refresh_all_slots, so every row is rewritten once the slots are read again.
    ''' </summary>
    Private Sub ButtonRefreshSlots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefreshSlots.Click
        ComboBoxSlotType.Enabled = False
        ButtonRefreshSlots.Enabled = False
        interactive_update = False
        ComboBoxSort.Enabled = False
        ButtonStart.Enabled = False
        ButtonStop.Enabled = False
        CheckBoxF0F8.Enabled = False
        CheckBoxF9F12.Enabled = False
        CheckBoxSpdStp.Enabled = True
        CheckBoxZone.Enabled = False
        refresh_all_slots = True
        ' The flags are set before Read_All_Slots is called, so they are already in place when the
        ' slots are read.
        Read_All_Slots()

    End Sub
    ''' <summary>
    ''' Runs on a double-click despite its name. Column 0 holds the slot number rather than a field,
    ''' so clicks there are ignored.
    ''' </summary>
    Private Sub SlotGrid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SlotGrid.DoubleClick
        Dim Col, Row As Integer
        Col = SlotGrid.Col
        Row = SlotGrid.Row
        ' grid_y keeps the clicked column and grid_x the slot number from column 0 of the clicked
        ' row. These are form-level fields and hold their values while the dialog is open.
        grid_y = Col
        If SlotGrid.Col = 0 Or grid_y = 0 Then
            Exit Sub
        End If

        grid_x = SlotGrid(Row, 0)

        ' The dialog opens only for a row below the header and only if the slot has at least one
        ' stored message, as counted in element 0. It is modal and is disposed as soon as it
        ' closes.
        If SlotGrid.Row > 0 And slots_msg(grid_x, 0).counter > 0 Then
            Dim frmSlotMessages As New frmSlotMessages
            frmSlotMessages.ShowDialog(Me)
            frmSlotMessages.Dispose()
        End If

    End Sub
    Private Sub ComboBoxSlotType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBoxSlotType.SelectedIndexChanged
        ' The handler does nothing while first_run_slot is True, so changes to the combo text
        ' during start-up do not redraw the grid.
        If first_run_slot = True Then
            Exit Sub
        End If

        Select Case ComboBoxSlotType.Text
            Case "Active"
                display_Free = False
                display_Idle = False
                display_Common = True
                display_InUse = True
                display_System = False
            Case "Active + Idle"
                display_Free = False
                display_Idle = True
                display_Common = True
                display_InUse = True
                display_System = False
            Case "InActive"
                display_Free = True
                display_Idle = True
                display_Common = False
                display_InUse = False
                display_System = False
            Case "InUse"
                display_Free = False
                display_Idle = False
                display_Common = False
                display_InUse = True
                display_System = False
            Case "Common"
                display_Free = False
                display_Idle = False
                display_Common = True
                display_InUse = False
                display_System = False
            Case "Idle"
                display_Free = False
                display_Idle = True
                display_Common = False
                display_InUse = False
                display_System = False
            Case "Free"
                display_Free = True
                display_Idle = False
                display_Common = False
                display_InUse = False
                display_System = False
            Case "All"
                display_Free = True
                display_Idle = True
                display_Common = True
                display_InUse = True
                display_System = False
            Case "System"
                display_Free = False
                display_Idle = False
                display_Common = False
                display_InUse = False
                display_System = True
            Case "All incl. system"
                display_Free = True
                display_Idle = True
                display_Common = True
                display_InUse = True
                display_System = True
        End Select


        ' The chosen text is kept in slotDisplay before refresh_slotgrid redraws the grid with the
        ' new display_ flags.
        slotDisplay = ComboBoxSlotType.Text
        Call refresh_slotgrid()

    End Sub
    ''' <summary>
    ''' Builds a sort key in column 24 by comparing column 6 (consist type) and column 4 against the
    ''' slot number in column 0. Rows are scanned from 1, which skips the header, and in their
    ''' current grid order. The Short loop variables limit this to 32767 rows.
    ''' </summary>
    Private Sub do_consist_sort()
        Dim i, j, k As Short 'v1.3 temp change to short
        Dim consist_counter As Integer

        consist_counter = 0
        For i = 1 To SlotGrid.Rows.Count - 1
            ' Every row starts with key 999, so rows outside any consist sort after all numbered
            ' rows.
            SlotGrid.Item(i, 24) = 999
        Next i

        ' consist_counter only ever grows across all groups, so each group's keys form one
        ' unbroken run. Each Sub_Consist row takes the next key. It is followed by the Mid_Consist
        ' rows whose column 4 equals its slot number, then each matching Top_consist row, and that
        ' row's own Mid_Consist rows. Example: if row A is a Sub_Consist with two mid rows and one
        ' top row that has one mid row, the keys are A=1, the two mids 2 and 3, the top 4 and its
        ' mid 5.
        For i = 1 To SlotGrid.Rows.Count - 1
            If SlotGrid.Item(i, 6) = RRAutoLib.Loconet.ConsistType.Sub_Consist Then
                consist_counter = consist_counter + 1
                SlotGrid.Item(i, 24) = consist_counter
                For j = 1 To SlotGrid.Rows.Count - 1
                    If SlotGrid.Item(j, 6) = RRAutoLib.Loconet.ConsistType.Mid_Consist Then
                        If SlotGrid.Item(j, 4) = SlotGrid.Item(i, 0) Then
                            consist_counter = consist_counter + 1
                            ' A row that matches more than one parent keeps the key from the last
                            ' match, because later assignments overwrite earlier ones.
                            SlotGrid.Item(j, 24) = consist_counter
                        End If
                    End If
                Next j
                For j = 1 To SlotGrid.Rows.Count - 1
                    If SlotGrid.Item(j, 6) = RRAutoLib.Loconet.ConsistType.Top_consist Then
                        If SlotGrid.Item(j, 4) = SlotGrid.Item(i, 0) Then
                            consist_counter = consist_counter + 1
                            SlotGrid.Item(j, 24) = consist_counter
                            For k = 1 To SlotGrid.Rows.Count - 1
                                If SlotGrid.Item(k, 6) = RRAutoLib.Loconet.ConsistType.Mid_Consist Then
                                    If SlotGrid.Item(k, 4) = SlotGrid.Item(j, 0) Then
                                        consist_counter = consist_counter + 1
                                        SlotGrid.Item(k, 24) = consist_counter
                                    End If
                                End If
                            Next k
                        End If
                    End If
                Next j
            End If
        Next i

    End Sub
End Class

' Fills and refreshes the slot monitor grid from the slots_msg history, and reacts to changes in
' the sort selection. On its first call, refresh_slotgrid writes one row per slot (0 to
' number_of_slots, then 120 to 127), names locos from the throttle and ALM tables, and starts a
' 1.5 second timer whose Tick runs TimerEventProcessor_Update_grid. Every call then sorts the grid
' by the key in slotSort and rebuilds slot_col so each slot number maps to its current row. It
' also applies visibility, release, consist, speed and duplicate-address styles. The sort combo
' box sets slotSort and calls refresh_slotgrid straight away, so the new order shows at once.
Option Strict Off
Option Explicit On

Imports RRAutoLib
Imports RRAutoLib.Loconet
Imports System.Threading
Imports System.Timers
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two phases share the grid: a one-time fill guarded by slot_refresh_first_time, then a pass
    ''' run on every call that walks the rows in their sorted order. Both phases visit the same slot
    ''' ranges with the same number of rows, so r ends on the same last row each time. The flags
    ''' refresh_all_slots and update_all_data are both cleared before the method returns.
    ''' </summary>
    Private Sub refresh_slotgrid()

        Dim i As Integer
        Dim h As Integer
        Dim j As Integer
        Dim slot As Integer
        Dim r As Integer
        Dim last_r As Integer
        Dim category As Integer
        Dim ThrottleRea As String

        ' Recounted from zero on each call; the second pass adds one for every slot 1 to 119 whose
        ' newest status is in_use or common.
        slot_used = 0
        Dim alm As String = ""
        Dim adr_ok As Boolean
        Dim system_slot As Boolean

        ' Painting is held off while cells and styles change, and is turned back on only at the
        ' end of the method.
        SlotGrid.Redraw = False
        Dim error_message As String

        If debug Then
            error_message = "Refreshgrid Start"
            log_message(error_message)
        End If

        Dim loop_pass As Integer
        Dim Out_Of_Loop_For_1 As Integer
        Dim Out_Of_Loop_For_2 As Integer

        If slot_refresh_first_time = True Then
            ' We add all slots, even if their hidden with checkbox 

            slot_refresh_first_time = False

            r = 0
            ' Row 0 is never written; data rows are 1 to number_of_slots+9. For example, with
            ' number_of_slots = 20, slots 0 to 20 fill rows 1 to 21, slots 120 to 127 fill rows 22
            ' to 29, and Count is 30.
            SlotGrid.Rows.Count = number_of_slots + 10

            For loop_pass = 1 To 2 'Do it two times:
                ' First Slot 0-number_of_slots
                ' Then Slot 120-127
                Select Case loop_pass
                    Case 1
                        Out_Of_Loop_For_2 = 0
                        Out_Of_Loop_For_1 = number_of_slots
                    Case 2
                        Out_Of_Loop_For_2 = 120
                        Out_Of_Loop_For_1 = 127
                End Select

                ' r is raised before each write, so the first slot lands on row 1 and rows follow
                ' slot order until the first sort.
                For j = Out_Of_Loop_For_2 To Out_Of_Loop_For_1

                    If debug Then
                        error_message = "loop Slot first time " & slot & " Col " & r

                        log_message(error_message)
                    End If

                    'Slot Col

                    r = r + 1
                    SlotGrid(r, 0) = j
                    ' Element (j, 0) carries the counter used as the index of the slot's newest
                    ' message; every column of this row is read from that entry.
                    last_r = slots_msg(j, 0).counter

                    If debug Then
                        error_message = "status " & CStr(CInt(slots_msg(j, last_r).status))
                        log_message(error_message)
                    End If
                    'Status Col
                    SlotGrid(r, 1) = slots_msg(j, last_r).status

                    If debug Then
                        error_message = "adr " & slots_msg(j, last_r).adr
                        log_message(error_message)
                    End If
                    SlotGrid(r, 2) = slots_msg(j, last_r).adr
                    If debug Then
                        error_message = "locname " & slots_msg(j, last_r).locName
                        log_message(error_message)
                    End If
                    SlotGrid(r, 3) = slots_msg(j, last_r).locName
                    If debug Then
                        error_message = "speed " & slots_msg(j, last_r).speed
                        log_message(error_message)
                    End If
                    SlotGrid(r, 4) = slots_msg(j, last_r).speed
                    If debug Then
                        error_message = "direction " & CStr(CInt(slots_msg(j, last_r).direction))
                        log_message(error_message)
                    End If
                    SlotGrid(r, 5) = slots_msg(j, last_r).direction
                    If debug Then
                        error_message = "consist " & CStr(CInt(slots_msg(j, last_r).consist))
                        log_message(error_message)
                    End If
                    SlotGrid(r, 6) = slots_msg(j, last_r).consist
                    If debug Then
                        error_message = "loop Slot vor F.. "
                        log_message(error_message)
                    End If

                    ' Function bits F0 to F12 go to columns 7 to 19 as checkboxes, where any
                    ' nonzero value shows as checked.
                    If slots_msg(j, last_r).f0 = 0 Then
                        SlotGrid(r, 7) = False
                    Else
                        SlotGrid(r, 7) = True
                    End If
                    If slots_msg(j, last_r).f1 = 0 Then
                        SlotGrid(r, 8) = False
                    Else
                        SlotGrid(r, 8) = True
                    End If
                    If slots_msg(j, last_r).f2 = 0 Then
                        SlotGrid(r, 9) = False
                    Else
                        SlotGrid(r, 9) = True
                    End If
                    If slots_msg(j, last_r).f3 = 0 Then
                        SlotGrid(r, 10) = False
                    Else
                        SlotGrid(r, 10) = True
                    End If
                    If slots_msg(j, last_r).f4 = 0 Then
                        SlotGrid(r, 11) = False
                    Else
                        SlotGrid(r, 11) = True
                    End If
                    If slots_msg(j, last_r).f5 = 0 Then
                        SlotGrid(r, 12) = False
                    Else
                        SlotGrid(r, 12) = True
                    End If
                    If slots_msg(j, last_r).f6 = 0 Then
                        SlotGrid(r, 13) = False
                    Else
                        SlotGrid(r, 13) = True
                    End If
                    If slots_msg(j, last_r).f7 = 0 Then
                        SlotGrid(r, 14) = False
                    Else
                        SlotGrid(r, 14) = True
                    End If
                    If slots_msg(j, last_r).f8 = 0 Then
                        SlotGrid(r, 15) = False
                    Else
                        SlotGrid(r, 15) = True
                    End If
                    If slots_msg(j, last_r).f9 = 0 Then
                        SlotGrid(r, 16) = False
                    Else
                        SlotGrid(r, 16) = True
                    End If
                    If slots_msg(j, last_r).f10 = 0 Then
                        SlotGrid(r, 17) = False
                    Else
                        SlotGrid(r, 17) = True
                    End If
                    If slots_msg(j, last_r).f11 = 0 Then
                        SlotGrid(r, 18) = False
                    Else
                        SlotGrid(r, 18) = True
                    End If
                    If slots_msg(j, last_r).f12 = 0 Then
                        SlotGrid(r, 19) = False
                    Else
                        SlotGrid(r, 19) = True
                    End If
                    If debug Then
                        error_message = "throttle_id " & slots_msg(j, last_r).throttle_id
                        log_message(error_message)
                    End If

                    ' In Visual Basic an empty string compares equal to vbNullString, so a slot
                    ' with no throttle id takes the else branch and shows nothing extra.
                    If slots_msg(j, last_r).throttle_id <> vbNullString Then
                        ThrottleRea = ""

                        ' All throttles are scanned without stopping, so when several share the id
                        ' the last one's name is used, shown as "name - id". With no match, only
                        ' the id appears.
                        For w = 1 To NrOfThrottle
                            If almThrottle(w).id = slots_msg(j, last_r).throttle_id Then
                                ThrottleRea = almThrottle(w).name + " - "
                            End If
                        Next

                        SlotGrid(r, ThrottleCol) = ThrottleRea + slots_msg(j, last_r).throttle_id
                    Else
                        SlotGrid(r, ThrottleCol) = slots_msg(j, last_r).throttle_id
                    End If

                    If debug Then
                        error_message = "SpeedSteps " & slots_msg(j, last_r).SpeedSteps
                        log_message(error_message)
                    End If
                    SlotGrid(r, 21) = slots_msg(j, last_r).SpeedSteps

                    If (slots_msg(j, last_r).time_stamp = vbNullString) Then
                        category = 2
                    End If

                    ' The newest message's time stamp is shown in the const_Row column, the same
                    ' cell the release check below restyles.
                    SlotGrid(r, const_Row) = slots_msg(j, last_r).time_stamp

                    ' 999 is the starting key in column 24, the column the consist sort orders by
                    ' after do_consist_sort runs.
                    SlotGrid(r, 24) = 999

                    ' The ALM loco table overrides the name only once it has loaded, and only for
                    ' ordinary slots below 120 with a nonzero address.
                    If (almdb_loaded And j < 120) And slots_msg(j, last_r).adr <> 0 Then
                        adr_ok = False

                        h = 0

                        If debug Then
                            error_message = "loop ALM" & CStr(slot) & "Col " & CStr(r)
                            log_message(error_message)
                        End If

                        ' h is raised before each test, so entries 1 to number_of_almdata are
                        ' checked, stopping at the first LocoAdr entry with the slot's address.
                        ' With SlotLocoId set, the name becomes id/description.
                        Do Until h = number_of_almdata Or adr_ok
                            h = h + 1
                            'Get loc name
                            If almData(h).type = ALMType.LocoAdr Then
                                If almData(h).adr = slots_msg(j, last_r).adr Then
                                    adr_ok = True
                                    alm = almData(h).description

                                    If SlotLocoId Then
                                        alm = almData(h).id & "/" & alm
                                    End If
                                End If
                            End If
                        Loop

                        ' When the search ran to the last entry, that entry is tested once more; a
                        ' match there takes the description without the id prefix.
                        If h = number_of_almdata Then
                            If almData(h).type = ALMType.LocoAdr And almData(h).adr = slots_msg(j, last_r).adr Then
                                adr_ok = True
                                alm = almData(h).description
                            End If
                        End If

                        ' A found name is written back into slots_msg as well as into the grid, so
                        ' later reads of locName see it.
                        If adr_ok = True Then
                            slots_msg(j, last_r).locName = alm
                            SlotGrid(r, 3) = slots_msg(j, last_r).locName
                        End If
                    End If
                Next

            Next

            ' Refresh slots 

            AddHandler myTimer_Refresh.Tick, AddressOf TimerEventProcessor_Update_grid

            ' This runs only in the first-call branch, so the Tick handler is attached once; after
            ' Start it fires every 1500 ms.
            myTimer_Refresh.Interval = 1500

            myTimer_Refresh.Start()

        End If

        If debug Then
            error_message = "Refreshgrid vor Sorting"
            log_message(error_message)

        End If

        ' Column keys are 0 for slot number, 2 for address, 3 for loco name and 24 for the consist
        ' key. Any other slotSort value leaves the row order as it is.
        Select Case slotSort
            Case "adr"
                SlotGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 2)
            Case "consist"
                do_consist_sort()
                SlotGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 24)
            Case "slot"
                SlotGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 0)
            Case "LocName"
                SlotGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 3)

        End Select


        If debug Then
            error_message = "After vor Sorting"
            log_message(error_message)

        End If

        ' Rows may now be in sorted order, so this pass reads each row's slot number back from
        ' column 0 instead of using j, and records the row in slot_col. Every style and visibility
        ' call below finds a slot's row only through slot_col.
        r = 0

        For loop_pass = 1 To 2 'Do it two times:
            ' First Slot 0-number_of_slots
            ' Then Slot 120-127
            Select Case loop_pass
                Case 1
                    Out_Of_Loop_For_2 = 0
                    Out_Of_Loop_For_1 = number_of_slots
                Case 2
                    Out_Of_Loop_For_2 = 120
                    Out_Of_Loop_For_1 = 127
            End Select

            For j = Out_Of_Loop_For_2 To Out_Of_Loop_For_1

                r = r + 1
                slot = CInt(SlotGrid(r, 0))
                slot_col(slot) = r

                If debug Then
                    error_message = "loop Slot" & slot & "Col " & r
                    log_message(error_message)

                End If

                ' update_slot runs for each slot only when both flags are set. Both are cleared
                ' before returning, so a later call repeats this only if they are set again.
                If update_all_data And refresh_all_slots Then
                    update_slot(slot)
                End If


                ' Slot 0 and slots 120 to 127 follow display_System alone. Other slots follow the
                ' display flag for the status of their newest message, and a status outside the
                ' four cases leaves the row's visibility unchanged.
                If slot = 0 Or (slot >= 120 And slot <= 127) Then
                    system_slot = True

                    If display_System Then
                        SlotGrid.Rows(slot_col(slot)).Visible = True
                    Else
                        SlotGrid.Rows(slot_col(slot)).Visible = False
                    End If
                Else
                    system_slot = False

                    Select Case slots_msg(slot, slots_msg(slot, 0).counter).status
                        Case SlotActivity.common
                            If display_Common Then
                                SlotGrid.Rows(slot_col(slot)).Visible = True
                            Else
                                SlotGrid.Rows(slot_col(slot)).Visible = False
                            End If

                        Case SlotActivity.free
                            If display_Free Then
                                SlotGrid.Rows(slot_col(slot)).Visible = True
                            Else
                                SlotGrid.Rows(slot_col(slot)).Visible = False
                            End If
                        Case SlotActivity.idle
                            If display_Idle Then
                                SlotGrid.Rows(slot_col(slot)).Visible = True
                            Else
                                SlotGrid.Rows(slot_col(slot)).Visible = False
                            End If

                        Case SlotActivity.in_use
                            If display_InUse Then
                                SlotGrid.Rows(slot_col(slot)).Visible = True
                            Else
                                SlotGrid.Rows(slot_col(slot)).Visible = False
                            End If
                    End Select
                End If

                ' last_r is re-read here because slot comes from the sorted row, not from j.
                last_r = slots_msg(slot, 0).counter
                ' Only slots 1 to 119 count toward slot_used; system slots are never counted.
                If (slot <> 0) And (slot < 120) Then
                    If (slots_msg(slot, last_r).status = SlotActivity.in_use Or slots_msg(slot, last_r).status = SlotActivity.common) Then
                        slot_used = slot_used + 1
                    End If
                End If

                'slot update
                If slot <= number_of_slots Then
                    Dim previous_r As Integer

                    ' previous_counter indexes the message before the newest. A drop from in_use
                    ' or common to idle, or from in_use to common, marks the slot as released: its
                    ' const_Row cell gets cs_released and slot_update for that cell is reset to 0.
                    previous_r = slots_msg(slot, 0).previous_counter

                    If ((slots_msg(slot, last_r).status = SlotActivity.idle And (slots_msg(slot, previous_r).status = SlotActivity.common Or slots_msg(slot, previous_r).status = SlotActivity.in_use)) _
                    Or (slots_msg(slot, last_r).status = SlotActivity.common And slots_msg(slot, previous_r).status = SlotActivity.in_use)) Then

                        cr = SlotGrid.GetCellRange(slot_col(slot), const_Row)

                        cr.Style = cs_released

                        slot_update(slot, const_Row) = 0
                    End If
                End If

                If slot <= number_of_slots Then
                    ' Consist role colours column 6, and sub and mid members also grey the speed
                    ' column 4; none returns both cells to white. Any other consist value keeps
                    ' whatever style the cells already had.
                    Select Case slots_msg(slot, last_r).consist
                        Case ConsistType.top
                            cr = SlotGrid.GetCellRange(slot_col(slot), 6)
                            cr.Style = cs_top

                        Case ConsistType.sub
                            cr = SlotGrid.GetCellRange(slot_col(slot), 6)
                            cr.Style = cs_sub

                            cr = SlotGrid.GetCellRange(slot_col(slot), 4)
                            cr.Style = cs_grey

                        Case ConsistType.mid
                            cr = SlotGrid.GetCellRange(slot_col(slot), 6)
                            cr.Style = cs_mid

                            cr = SlotGrid.GetCellRange(slot_col(slot), 4)
                            cr.Style = cs_grey

                        Case ConsistType.none
                            cr = SlotGrid.GetCellRange(slot_col(slot), 6)

                            cr.Style = cs_white

                            cr = SlotGrid.GetCellRange(slot_col(slot), 4)
                            cr.Style = cs_white

                        Case Else

                    End Select
                End If
                If slot <= number_of_slots And system_slot = False Then
                    ' A nonzero speed on an idle or free slot is flagged by styling the slot
                    ' number cell with cs_speed and beeping, each time this pass runs while the
                    ' condition lasts.
                    If slots_msg(slot, last_r).speed <> 0 And (slots_msg(slot, last_r).status = SlotActivity.idle Or slots_msg(slot, last_r).status = SlotActivity.free) Then
                        ' error_flag is set here without a message box, which also suppresses the
                        ' duplicate-address box below while it stays set.
                        If error_flag = False Then
                            error_flag = True
                        End If

                        cr = SlotGrid.GetCellRange(slot_col(slot), 0)

                        cr.Style = cs_speed

                        Beep()
                    End If
                End If

                ' Every other slot from 1 to number_of_slots is compared by newest address, and a
                ' match counts only when neither side is free. Each slot of a pair is marked when
                ' its own row is visited. For example, if slots 3 and 7 both hold address 1234 and
                ' are in use, visiting 3 shows "Slot: 3 and Slot: 7" and sets error_flag, so
                ' visiting 7 only marks and beeps; both rows get cs_double.
                If slots_msg(slot, last_r).adr <> 0 Then
                    If slot <= number_of_slots And system_slot = False Then
                        For i = 1 To number_of_slots
                            If i <> slot And slots_msg(slot, last_r).adr = slots_msg(i, slots_msg(i, 0).counter).adr Then
                                If slots_msg(i, slots_msg(i, 0).counter).status <> SlotActivity.free And slots_msg(slot, last_r).status <> SlotActivity.free Then
                                    If error_flag = False Then
                                        error_flag = True

                                        MessageBox.Show("Same address twice! Slot: " + CStr(slot) + " and Slot: " + CStr(i), "Slot Monitor", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                                    End If

                                    cr = SlotGrid.GetCellRange(slot_col(slot), 0)

                                    cr.Style = cs_double

                                    Beep()
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        Next

        If debug Then
            error_message = "lAfter loop"
            log_message(error_message)

        End If

        refresh_all_slots = False

        TextBoxActiveSlots.Text = CStr(slot_used)
        ' The free count is number_of_slots minus slot_used; with 20 slots and 3 of them in use or
        ' common, this box shows 17.
        TextBoxFreeSlots.Text = CStr(number_of_slots - slot_used)

        ' max_slot_used is a high-water mark: its box changes only when a new peak is reached.
        If slot_used > max_slot_used Then
            max_slot_used = slot_used
            TextBoxMaxUsedSlots.Text = CStr(max_slot_used)
        End If

        SlotGrid.Redraw = True

        update_all_data = False

        If debug Then
            error_message = "After rewdraw"
            log_message(error_message)
        End If

    End Sub

    Private Sub ComboBoxSort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSort.SelectedIndexChanged
        ' Selections are ignored while first_run_sort is true. Otherwise the visible caption is
        ' mapped to the key refresh_slotgrid sorts by; an unknown caption keeps the previous key
        ' but still refreshes the grid.
        If first_run_sort = False Then
            Select Case ComboBoxSort.Text
                Case "Adr."
                    slotSort = "adr"

                Case "Slot#"
                    slotSort = "slot"

                Case "Consist"
                    slotSort = "consist"

                Case "LocName"
                    slotSort = "LocName"
            End Select

            refresh_slotgrid()

        End If
    End Sub

End Class

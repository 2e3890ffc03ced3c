Imports RRAutoLib.Loconet
Imports LoconetChecker
Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form

#Region "Public data declarations"

    ''' <summary>
    ''' Holds one recorded state of a slot; handlers read it as slots_msg(slot, slots_msg(slot,
    ''' 0).counter), so element 0's counter selects which record of that slot is the latest.
    ''' </summary>
    Public Structure slot_msg
        Dim counter As Short
        Dim previous_counter As Short 'used for to compare with the current one when LocoIO should be used
        Dim msg_counter As Integer
        Dim time_stamp As String
        Dim time_slot_refresh As Date
        Dim over_60 As Boolean
        Dim over_0 As Boolean
        ''' <summary>
        ''' Each value below is paired with a _changed flag so a single record can say both what the
        ''' slot holds and which fields differ from the earlier state.
        ''' </summary>
        Dim msg_type As String 'used to detect if the slot changed receiving a msg of correct type
        Dim status As SlotActivity
        Dim status_changed As Boolean
        Dim speed As Integer
        Dim speed_changed As Boolean
        Dim adr As Integer
        Dim adr_changed As Boolean
        Dim direction As LocoDirection
        Dim direction_changed As Boolean
        Dim consist As ConsistType
        Dim consist_changed As Boolean
        Dim SpeedSteps As SpeedSteps
        Dim SpeedSteps_changed As Boolean
        Dim throttle_id As String
        Dim throttle_id_changed As Boolean
        Dim locName As String
        Dim locName_changed As Boolean
        Dim f0 As OnOffState
        Dim f0_changed As Boolean
        Dim f1 As OnOffState
        Dim f1_changed As Boolean
        Dim f2 As OnOffState
        Dim f2_changed As Boolean
        Dim f3 As OnOffState
        Dim f3_changed As Boolean
        Dim f4 As OnOffState
        Dim f4_changed As Boolean
        Dim f5 As OnOffState
        Dim f5_changed As Boolean
        Dim f6 As OnOffState
        Dim f6_changed As Boolean
        Dim f7 As OnOffState
        Dim f7_changed As Boolean
        Dim f8 As OnOffState
        Dim f8_changed As Boolean
        Dim f9 As OnOffState
        Dim f9_changed As Boolean
        Dim f10 As OnOffState
        Dim f10_changed As Boolean
        Dim f11 As OnOffState
        Dim f11_changed As Boolean
        Dim f12 As OnOffState
        Dim f12_changed As Boolean
    End Structure
    Public Structure throttle
        Dim id As String
        Dim name As String
    End Structure
    ''' <summary>
    ''' not_defined (99) lies outside the thrown/closed pair, so a switch whose state was never set
    ''' can't be mistaken for either real position.
    ''' </summary>
    Public Enum opsw_state
        thrown = 0
        closed = 1
        not_defined = 99
    End Enum
    Public Structure opsw
        Dim modified As Boolean
        Dim state As opsw_state
        Dim description As String
        Dim active As Boolean
        Dim def As Boolean
        ''' <summary>
        ''' Grid row where this switch is shown, kept with its state so a switch change can be drawn
        ''' without searching the grid.
        ''' </summary>
        Dim grid_line As Integer
        Dim logic_number As Integer
    End Structure

#End Region
#Region "Public Events"

    ''' <summary>
    ''' Sends a write that empties the slot under the grid cursor: address, speed, activity,
    ''' direction and consist all 0, speed steps 3.
    ''' </summary>
    Private Sub ToolStripMenuClearSlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuClearSlot.Click
        Dim myrep As String
        Dim slot As Integer
        Dim SlSet As New PkLocoSlot

        Dim col As Integer = SlotGrid.Col
        Dim Row As Integer = SlotGrid.Row
        ' Row 1 is never treated as a slot row, so its column 0 is not read as a slot number.
        If Row = 1 Then Exit Sub
        slot = SlotGrid(Row, 0)
        ' ConsistType converts to True when nonzero, so any consist setting in the latest record
        ' asks for confirmation before clearing.
        If slots_msg(slot, slots_msg(slot, 0).counter).consist Then
            myrep = MessageBox.Show("Slot " & slot & " is part of a consist!  Do you still want to clear it ?", "Clearing Slot", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If myrep <> vbYes Then
                Exit Sub
            End If
        End If
        SlSet.Slot = slot
        SlSet.Address = 0
        SlSet.Speed = 0
        SlSet.Activity = 0
        SlSet.SpeedSteps = 3
        SlSet.Direction = 0
        SlSet.ConsistType = 0
        LoconetAPI.TxPacket(SlSet)
    End Sub

    ''' <summary>
    ''' Unlike clearing, release keeps the slot's address, speed steps and direction from the grid
    ''' row and sets activity 2 with speed 0. Only the slot field changes.
    ''' </summary>
    Private Sub ToolStripMenuItemReleaseSlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemReleaseSlot.Click
        Dim slot As Integer
        Dim SlSet As New PkLocoSlot

        Dim col As Integer = SlotGrid.Col
        Dim Row As Integer = SlotGrid.Row
        If Row = 1 Then Exit Sub
        slot = SlotGrid(Row, 0)
        SlSet.Slot = slot
        ' Column 2 supplies the address, column 21 the speed steps and column 5 the direction.
        ' Moving these grid columns would send wrong values.
        SlSet.Address = SlotGrid(Row, 2)
        SlSet.Speed = 0
        SlSet.Activity = 2
        SlSet.ConsistType = 0
        SlSet.SpeedSteps = SlotGrid(Row, 21)
        SlSet.Direction = SlotGrid(Row, 5)
        LoconetAPI.TxPacket(SlSet)
    End Sub
    Private Sub ToolStripMenuItemReleaseAllSlots_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemReleaseAllSlots.Click
        Dim i As Integer
        ' Walks slots 1 to number_of_slots and releases those whose latest record has status 3 or
        ' 1. Other slots get no packet.
        For i = 1 To number_of_slots
            If slots_msg(i, slots_msg(i, 0).counter).status = 3 Or slots_msg(i, slots_msg(i, 0).counter).status = 1 Then
                Dim myPkLocoSlot As New PkLocoSlot
                ' The slot number comes from the grid row that slot_col maps slot i to, while the
                ' other fields come from the stored record.
                myPkLocoSlot.Slot = SlotGrid(slot_col(i), 0)
                myPkLocoSlot.Address = slots_msg(i, slots_msg(i, 0).counter).adr
                myPkLocoSlot.Speed = 0
                myPkLocoSlot.Activity = 2
                myPkLocoSlot.ConsistType = 0
                myPkLocoSlot.SpeedSteps = slots_msg(i, slots_msg(i, 0).counter).SpeedSteps
                myPkLocoSlot.Direction = slots_msg(i, slots_msg(i, 0).counter).direction
                LoconetAPI.TxPacket(myPkLocoSlot)
            End If
        Next
    End Sub
    Private Sub ToolStripMenuItemRequireSlotStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRequireSlotStatus.Click
        Dim slot As Integer

        Dim col As Integer = SlotGrid.Col
        Dim Row As Integer = SlotGrid.Row
        If Row = 1 Then Exit Sub
        slot = SlotGrid(Row, 0)

        ' Only asks for the slot's data. The grid and records change only when the answer arrives
        ' through the normal receive path.
        LoconetAPI.TxPacket(New PkReqSlotData(slot))
    End Sub

    Private Sub ToolStripMenuItemResetErrorColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemResetErrorColour.Click
        Dim slot As Integer
        Dim col As Integer = SlotGrid.Col
        Dim Row As Integer = SlotGrid.Row
        If Row = 1 Then Exit Sub
        slot = SlotGrid(Row, 0)
        ' slot_col maps the slot number to its grid row. Restyling column 0 there with cs_grey
        ' removes the error colouring from that one cell.
        cr = SlotGrid.GetCellRange(slot_col(slot), 0)
        cr.Style = cs_grey
    End Sub

    Private Sub ButtonSynchALM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSynchALM.Click
        Dim i As Integer


        ' Clears each slot whose column 1 holds 2 or 1 while column 3 is empty, using the same
        ' all-zero write as the single-slot clear.
        For i = 1 To number_of_slots
            If (SlotGrid(slot_col(i), 1) = 2 Or SlotGrid(slot_col(i), 1) = 1) And SlotGrid(slot_col(i), 3) = "" Then
                Dim SlotorigPkLocoSlot As New PkLocoSlot
                ' Here the loop index itself is the slot number, not the value read from grid
                ' column 0.
                SlotorigPkLocoSlot.Slot = i
                SlotorigPkLocoSlot.Address = 0
                SlotorigPkLocoSlot.Speed = 0
                SlotorigPkLocoSlot.Activity = 0
                SlotorigPkLocoSlot.SpeedSteps = 3
                SlotorigPkLocoSlot.Direction = 0
                SlotorigPkLocoSlot.ConsistType = 0
                LoconetAPI.TxPacket(SlotorigPkLocoSlot)
            End If
        Next
    End Sub
    Private Sub ButtonRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRelease.Click
        Dim i As Integer

        For i = 1 To number_of_slots
            ' Matches only rows whose throttle column exactly equals "LN-Checker - 1", so slots
            ' held by any other throttle are left alone.
            If SlotGrid(slot_col(i), ThrottleCol) = "LN-Checker - 1" Then
                Dim SlRel As New PkLocoSlot
                SlRel.Slot = SlotGrid(slot_col(i), 0)
                SlRel.Address = 0
                SlRel.Speed = 0
                SlRel.Activity = 0
                SlRel.SpeedSteps = 3
                SlRel.Direction = 0
                LoconetAPI.TxPacket(SlRel)
            End If
        Next
    End Sub

#End Region
End Class

' Detects the command station type from its option switches, then drives the slot monitor form's
' user actions. A slot-127 read reply is decoded bit by bit into DCS_OPSW, which sets the form's
' caption, the configured slot count and the purge display, and then starts slot monitoring. A
' timer handler covers the case where no reply comes; both paths detach the timer and the receive
' handler, so whichever runs first stops the other. The remaining handlers send purge, speed-zero
' and address-request packets, show or hide grid columns, save column widths to the registry, keep
' a comma-terminated zone list per address, and step through the ALM loco addresses using the
' shared akt_lok cursor, which ButtonAllocate resets.
Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports RRAutoLib.Loconet
Imports Microsoft.Win32


Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form
#Region "DCS Functions"
    ''' <summary>
    ''' Besides the slot check below, the opcode must be OPC_SL_RD_DATA and the packet must be a
    ''' PkComStatOps, so a read reply of any other type is also ignored.
    ''' </summary>
    Sub RxPacketDCSSlot(ByVal objPacket As Packet)
        Dim DCS_OPSW_byte As Integer

        Select Case objPacket.OpCode
            Case OpCodes.OPC_SL_RD_DATA
                If (TypeOf objPacket Is PkComStatOps) Then
                    Dim dcs_slot_msg As PkComStatOps

                    dcs_slot_msg = objPacket
                    ' Only a read reply of slot 127 ends the search. Any other packet leaves the
                    ' timeout and this handler in place.
                    If dcs_slot_msg.Slot = 127 Then

                        ' The timeout and this handler are removed before decoding. This stops the
                        ' timeout message from appearing, and stops a later slot-127 reply from
                        ' being decoded again.
                        myTimerDCS.Enabled = False
                        myTimerDCS.Stop()
                        RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
                        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSSlot

                        ' Each of the three option bytes is unpacked bit by bit, lowest bit to
                        ' lowest switch: a set bit means closed and a clear bit means thrown. Byte
                        ' 4 feeds switches 9–16, byte 9 feeds 41–48 and byte 11 feeds 57–64. For
                        ' example, byte 4 = &H05 makes switches 9 and 11 closed and 10 and 12–16
                        ' thrown. Every switch in each range is written, so no value from an
                        ' earlier read survives.
                        DCS_OPSW_byte = dcs_slot_msg.Bytes(4)
                        If DCS_OPSW_byte And &H1 Then
                            DCS_OPSW(9).state = opsw_state.closed
                        Else
                            DCS_OPSW(9).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H2 Then
                            DCS_OPSW(10).state = opsw_state.closed
                        Else
                            DCS_OPSW(10).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H4 Then
                            DCS_OPSW(11).state = opsw_state.closed
                        Else
                            DCS_OPSW(11).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H8 Then
                            DCS_OPSW(12).state = opsw_state.closed
                        Else
                            DCS_OPSW(12).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H10 Then
                            DCS_OPSW(13).state = opsw_state.closed
                        Else
                            DCS_OPSW(13).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H20 Then
                            DCS_OPSW(14).state = opsw_state.closed
                        Else
                            DCS_OPSW(14).state = opsw_state.thrown

                        End If
                        If DCS_OPSW_byte And &H40 Then
                            DCS_OPSW(15).state = opsw_state.closed
                        Else
                            DCS_OPSW(15).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H80 Then
                            DCS_OPSW(16).state = opsw_state.closed
                        Else
                            DCS_OPSW(16).state = opsw_state.thrown
                        End If

                        DCS_OPSW_byte = dcs_slot_msg.Bytes(9)
                        If DCS_OPSW_byte And &H1 Then
                            DCS_OPSW(41).state = opsw_state.closed
                        Else
                            DCS_OPSW(41).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H2 Then
                            DCS_OPSW(42).state = opsw_state.closed
                        Else
                            DCS_OPSW(42).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H4 Then
                            DCS_OPSW(43).state = opsw_state.closed
                        Else
                            DCS_OPSW(43).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H8 Then
                            DCS_OPSW(44).state = opsw_state.closed
                        Else
                            DCS_OPSW(44).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H10 Then
                            DCS_OPSW(45).state = opsw_state.closed
                        Else
                            DCS_OPSW(45).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H20 Then
                            DCS_OPSW(46).state = opsw_state.closed
                        Else
                            DCS_OPSW(46).state = opsw_state.thrown

                        End If
                        If DCS_OPSW_byte And &H40 Then
                            DCS_OPSW(47).state = opsw_state.closed
                        Else
                            DCS_OPSW(47).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H80 Then
                            DCS_OPSW(48).state = opsw_state.closed
                        Else
                            DCS_OPSW(48).state = opsw_state.thrown
                        End If
                        DCS_OPSW_byte = dcs_slot_msg.Bytes(11)
                        If DCS_OPSW_byte And &H1 Then
                            DCS_OPSW(57).state = opsw_state.closed
                        Else
                            DCS_OPSW(57).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H2 Then
                            DCS_OPSW(58).state = opsw_state.closed
                        Else
                            DCS_OPSW(58).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H4 Then
                            DCS_OPSW(59).state = opsw_state.closed
                        Else
                            DCS_OPSW(59).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H8 Then
                            DCS_OPSW(60).state = opsw_state.closed
                        Else
                            DCS_OPSW(60).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H10 Then
                            DCS_OPSW(61).state = opsw_state.closed
                        Else
                            DCS_OPSW(61).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H20 Then
                            DCS_OPSW(62).state = opsw_state.closed
                        Else
                            DCS_OPSW(62).state = opsw_state.thrown

                        End If
                        If DCS_OPSW_byte And &H40 Then
                            DCS_OPSW(63).state = opsw_state.closed
                        Else
                            DCS_OPSW(63).state = opsw_state.thrown
                        End If
                        If DCS_OPSW_byte And &H80 Then
                            DCS_OPSW(64).state = opsw_state.closed
                        Else
                            DCS_OPSW(64).state = opsw_state.thrown
                        End If
                        ' The combination of switches 59, 60 and 61 selects the command-station
                        ' type. The blocks below test separate combinations, so at most one of
                        ' them sets the caption. For two of the types, switch 44 also picks the
                        ' configured slot count: 23 when thrown, 119 when closed.
                        If ((DCS_OPSW(59).state = opsw_state.thrown) And (DCS_OPSW(60).state = opsw_state.closed) And (DCS_OPSW(61).state = opsw_state.closed)) Then
                            GroupBoxSlot.Text = "Slot Configuration DCS100"
                            If DCS_OPSW(44).state = opsw_state.thrown Then
                                TextBoxConfiguredSlots.Text = "23"
                            End If
                            If DCS_OPSW(44).state = opsw_state.closed Then
                                TextBoxConfiguredSlots.Text = "119"
                            End If
                        End If
                        If ((DCS_OPSW(59).state = opsw_state.thrown) And (DCS_OPSW(60).state = opsw_state.closed) And (DCS_OPSW(61).state = opsw_state.thrown)) _
                        Or ((DCS_OPSW(59).state = opsw_state.closed) And (DCS_OPSW(60).state = opsw_state.closed) And (DCS_OPSW(61).state = opsw_state.closed)) Then
                            GroupBoxSlot.Text = "Slot Configuration DCS50"
                            ' The integer becomes text through the implicit conversion that Option
                            ' Strict Off allows; number_of_slots later reads it back from this
                            ' box.
                            TextBoxConfiguredSlots.Text = 12
                        End If
                        If ((DCS_OPSW(59).state = opsw_state.thrown) And (DCS_OPSW(60).state = opsw_state.thrown) And (DCS_OPSW(61).state = opsw_state.thrown)) _
                        Or ((DCS_OPSW(59).state = opsw_state.closed) And (DCS_OPSW(60).state = opsw_state.thrown) And (DCS_OPSW(61).state = opsw_state.thrown)) Then
                            GroupBoxSlot.Text = "Slot Configuration DB150"
                            ' For this type the configured count is taken from const_Row rather
                            ' than a literal.
                            TextBoxConfiguredSlots.Text = const_Row
                        End If
                        If ((DCS_OPSW(59).state = opsw_state.closed) And (DCS_OPSW(60).state = opsw_state.thrown) And (DCS_OPSW(61).state = opsw_state.closed)) Then
                            GroupBoxSlot.Text = "Slot Configuration DCS200"
                            If DCS_OPSW(44).state = opsw_state.thrown Then
                                TextBoxConfiguredSlots.Text = "23"
                            End If
                            If DCS_OPSW(44).state = opsw_state.closed Then
                                TextBoxConfiguredSlots.Text = "119"
                            End If
                        End If
                        If ((DCS_OPSW(59).state = opsw_state.closed) And (DCS_OPSW(60).state = opsw_state.closed) And (DCS_OPSW(61).state = opsw_state.thrown)) Then
                            GroupBoxSlot.Text = "Slot Configuration LocoPS"
                            TextBoxConfiguredSlots.Text = 16
                        End If
                        ' For example, 59 thrown, 60 thrown and 61 closed matches none of the
                        ' seven combinations above. If the caption is still blank at this point,
                        ' it becomes UNKNOWN and the message lists the three switch states.
                        If GroupBoxSlot.Text = "" Then
                            GroupBoxSlot.Text = "UNKNOWN"
                            MessageBox.Show("Unknown Commandstation " & DCS_OPSW(59).state & " " & DCS_OPSW(60).state & " " & DCS_OPSW(61).state _
                            & "!  Please inform Jonas", "Configuration CommandStation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                        ' While switch 14 is thrown, switch 13 picks 200 or 600 seconds and switch
                        ' 15 closed adds forcing the speed to 0. purge_time is written only in
                        ' these four blocks.
                        If ((DCS_OPSW(13).state = opsw_state.thrown) And (DCS_OPSW(14).state = opsw_state.thrown) And (DCS_OPSW(15).state = opsw_state.thrown)) Then
                            TextBoxSlotPurge.Text = "200s"
                            purge_time = 200
                        End If
                        If ((DCS_OPSW(13).state = opsw_state.thrown) And (DCS_OPSW(14).state = opsw_state.thrown) And (DCS_OPSW(15).state = opsw_state.closed)) Then
                            TextBoxSlotPurge.Text = "200s, force speed to 0"
                            purge_time = 200
                        End If
                        If ((DCS_OPSW(13).state = opsw_state.closed) And (DCS_OPSW(14).state = opsw_state.thrown) And (DCS_OPSW(15).state = opsw_state.thrown)) Then
                            TextBoxSlotPurge.Text = "600s"
                            purge_time = 600
                        End If
                        If ((DCS_OPSW(13).state = opsw_state.closed) And (DCS_OPSW(14).state = opsw_state.thrown) And (DCS_OPSW(15).state = opsw_state.closed)) Then
                            TextBoxSlotPurge.Text = "600s, force speed to 0"
                            purge_time = 600
                        End If

                        ' Switch 14 closed overrides the purge text whatever 13 and 15 are, and
                        ' purge_time is not written, so it keeps its earlier value. The labels,
                        ' the auto-refresh box and column 23 are hidden here, and nothing in this
                        ' method shows them again when purging is enabled.
                        If (DCS_OPSW(14).state = opsw_state.closed) Then
                            TextBoxSlotPurge.Text = "Disabled"
                            purging_enabled = False
                            Label2.Visible = False
                            Label7.Visible = False
                            Label8.Visible = False
                            CheckBoxAutoRefresh.Visible = False
                            SlotGrid.Cols(23).Visible = False
                        Else

                            purging_enabled = True
                        End If

                        ' The slot count is read back from the text box through implicit
                        ' conversion. After an UNKNOWN result, the box still holds whatever it
                        ' held before.
                        number_of_slots = TextBoxConfiguredSlots.Text
                        slot_monitor = True
                        AddHandler myTimer_SlotMsg.Tick, AddressOf TimerEventProcessor_SlotMsg
                        Read_All_Slots()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs when no slot-127 reply arrived before myTimerDCS elapsed. It removes the same two
    ''' handlers as the success path, so a reply that arrives after the message is not decoded.
    ''' </summary>
    Private Sub TimerEventDCS(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)
        myTimerDCS.Enabled = False
        myTimerDCS.Stop()
        RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSSlot
        MessageBox.Show("No Commandstation found!", "Configuration CommandStation SlotMonitor", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region

#Region "Consit Forms Handler"


    ''' <summary>
    ''' Purges the slot in the selected grid row, taking column 0 of that row as the slot number.
    ''' The stored record used is slots_msg(slot, n), where n is the counter kept in element 0 for
    ''' that slot. Address, speed steps and direction are copied from that record, while speed is
    ''' forced to 0, activity to purge and consist to none.
    ''' </summary>
    Private Sub MenuItemPurgeSlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result As String
        Dim idx As Integer
        Dim akt_col, akt_adr, akt_row As Integer

        Dim slot_msg As New PkLocoSlot

        akt_col = SlotGrid.Col
        akt_row = SlotGrid.Row
        akt_adr = SlotGrid(akt_row, 0)

        If slots_msg(akt_adr, slots_msg(akt_adr, 0).counter).consist <> 0 Then 'slot is part of a consist, ask if realy free
            result = MessageBox.Show("Slot " & akt_adr & " is part of a consist! Do you still want to release it ?", "Releasing Slot", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            ' MessageBox returns DialogResult.Yes, whose numeric value is 6; held in a String, it
            ' compares as "6". Answering No therefore returns before any packet is built.
            If result <> 6 Then
                Exit Sub
            End If

        End If

        slot_msg.Slot = akt_adr
        slot_msg.Address = slots_msg(akt_adr, slots_msg(akt_adr, 0).counter).adr
        slot_msg.Speed = 0
        slot_msg.Activity = SlotActivity.SlotPurge
        slot_msg.ConsistType = ConsistType.NoConsist

        slot_msg.SpeedSteps = slots_msg(akt_adr, slots_msg(akt_adr, 0).counter).SpeedSteps
        slot_msg.Direction = slots_msg(akt_adr, slots_msg(akt_adr, 0).counter).direction

        LoconetAPI.TxPacket(slot_msg)
    End Sub
#End Region
#Region "Slot Stress Test"
    ''' <summary>
    ''' Starts the slot stress test. TextBoxNrSlots is compared as a number through implicit
    ''' conversion; outside 1–120 it is reset to 1 and nothing is sent. Both buttons and the text
    ''' box are disabled here and are not re-enabled in this method.
    ''' </summary>
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        Dim slot_msg As PkSetLocoAdr
        If TextBoxNrSlots.Text > 120 Or TextBoxNrSlots.Text < 1 Then
            MessageBox.Show("Number of Slots must be between 1 and 120", "Number of Slots", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBoxNrSlots.Text = 1
            Exit Sub
        End If

        stress_start = True
        slot_stress_test = True
        ButtonStop.Enabled = False
        ButtonStart.Enabled = False
        TextBoxNrSlots.Enabled = False
        act_adr = start_adr
        ' The flag is set before the request for act_adr (starting at start_adr) is sent, so it is
        ' already set when the reply is handled.
        aquire_slot_SL_RD_DATA = True
        slot_msg = New PkSetLocoAdr(act_adr)
        LoconetAPI.TxPacket(slot_msg)

    End Sub

    ''' <summary>
    ''' Stops the stress test after the same 1–120 range check. adr_slot is indexed by how far the
    ''' current address is from start_adr: with start_adr 100 and act_adr 103, speed 0 goes to
    ''' adr_slot(3). release_slot_SPD is set before the packet goes out.
    ''' </summary>
    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        Dim slot_msg As PkSetSlotSpeed
        If TextBoxNrSlots.Text > 120 Or TextBoxNrSlots.Text < 1 Then
            MessageBox.Show("Number of Slots must be between 1 and 120", "Number of Slots", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBoxNrSlots.Text = 1
            Exit Sub
        End If

        stress_start = False
        slot_stress_test = False

        ButtonStop.Enabled = False
        ButtonStart.Enabled = False
        TextBoxNrSlots.Enabled = False
        release_slot_SPD = True
        slot_msg = New PkSetSlotSpeed(adr_slot(act_adr - start_adr), 0, Nothing)
        LoconetAPI.TxPacket(slot_msg)

    End Sub

#End Region
#Region "CheckBox Handle Sorted Slots"
    ''' <summary>
    ''' Shows or hides columns 7 through 15 as one group. While first_run_sort is set, the handler
    ''' returns before copying the check state into slotF0F8, so both the stored flag and the
    ''' columns stay unchanged.
    ''' </summary>
    Private Sub CheckBoxF1F8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxF0F8.CheckedChanged

        If first_run_sort Then Exit Sub
        slotF0F8 = CheckBoxF0F8.Checked

        If slotF0F8 Then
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
    End Sub
    ''' <summary>
    ''' After any column is resized, the widths of all columns 0 through ZoneCol are written, not
    ''' just the resized one. They are stored as values DispCol0, DispCol1 and so on under the
    ''' current user's Slot subkey; for example, column 3's width goes to DispCol3. The subkey is
    ''' opened writable and created when it does not exist.
    ''' </summary>
    Private Sub ResizeEventHandler(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles SlotGrid.AfterResizeColumn
        Dim regkey_slot As Microsoft.Win32.RegistryKey
        Dim slot_name As String
        Dim i As Integer

        regkey_slot = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\Slot", True)
        If regkey_slot Is Nothing Then
            regkey_slot = Registry.CurrentUser.CreateSubKey("Software\Loconet-Checker\Slot")
        End If

        For i = 0 To ZoneCol
            slot_name = "DispCol" & i
            regkey_slot.SetValue(slot_name, SlotGrid.Cols(i).Width)
        Next
        regkey_slot.Close()

    End Sub
#End Region


    ''' <summary>
    ''' Sends speed 0 to each slot in grid rows 1 through number_of_slots whose column 4 is nonzero,
    ''' using column 0 as the slot number. The loop assumes the grid has at least number_of_slots
    ''' data rows.
    ''' </summary>
    Private Sub ButtonStopLoks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStopLoks.Click
        Dim i As Integer
        Dim slot_msg As PkSetSlotSpeed

        For i = 1 To number_of_slots
            If SlotGrid(i, 4) <> 0 Then
                slot_msg = New PkSetSlotSpeed(SlotGrid(i, 0), 0, Nothing)
                LoconetAPI.TxPacket(slot_msg)
            End If
        Next

    End Sub

    ''' <summary>
    ''' SlotAutorefresh simply mirrors the check box state.
    ''' </summary>
    Private Sub CheckBoxAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAutoRefresh.CheckedChanged
        If CheckBoxAutoRefresh.Checked Then
            SlotAutorefresh = True
        Else
            SlotAutorefresh = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps a comma-terminated list of zones in the ZoneCol cell of the row whose column 2 holds
    ''' adr. The row is found by a whole-cell, case-insensitive search from row 1, and an address
    ''' with no row changes nothing. Entries use TranslateZone text, so a described zone appears as
    ''' its description with the number in brackets.
    ''' </summary>
    Public Sub updateZone(ByRef adr As Integer, ByRef ZoneNr As Integer, ByRef action As Object)
        Dim tempstring As String
        Dim actrow, adrpos As Integer

        actrow = SlotGrid.FindRow(adr, 1, 2, False, True, False)

        If actrow = -1 Then
            Exit Sub
        End If

        Dim zonestring As String
        zonestring = TranslateZone(ZoneNr) + ","

        If action = MultiSenseType.TransponderEntry Then
            tempstring = SlotGrid(actrow, ZoneCol)
            If tempstring = Nothing Then
                SlotGrid(actrow, ZoneCol) = zonestring
            Else
                ' A comma is put before both the cell text and the search text so each entry is
                ' matched from its start. For zone 3 in "13,3,", the search ",3," skips "13," and
                ' is found at index 3 of ",13,3,". The zone is appended only when absent, so
                ' repeated entry events do not add it twice.
                adrpos = ("," & tempstring).IndexOf("," & zonestring)
                If adrpos = -1 Then
                    SlotGrid(actrow, ZoneCol) = SlotGrid(actrow, ZoneCol) & zonestring
                End If
            End If
        Else
            ' Any action other than TransponderEntry is treated as leaving the zone.
            tempstring = SlotGrid(actrow, ZoneCol)
            If tempstring = Nothing Then
                Exit Sub
            Else
                adrpos = ("," & tempstring).IndexOf("," & zonestring)
                If adrpos <> -1 Then
                    ' Because of the added comma, the index found in the prefixed string is
                    ' exactly where the entry starts in the cell. So "13,3," with index 3 and
                    ' length 2 becomes "13,", and "3,7," with index 0 becomes "7,".
                    SlotGrid(actrow, ZoneCol) = tempstring.Remove(adrpos, zonestring.Length)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans ALM entries 1 through number_of_almdata; i is incremented before use, so index 0 is
    ''' never examined. The first ZoneNr entry whose address matches returns "description(ZoneNr)",
    ''' for example "Yard(5)". With no database loaded or no match, the bare number is returned as
    ''' text.
    ''' </summary>
    Public Function TranslateZone(ByVal ZoneNr As Integer) As String

        If almdb_loaded Then
            Dim ende As Boolean = False
            Dim i As Integer = 0
            While (i <> number_of_almdata) And Not ende
                i = i + 1
                If (LoconetChecker.almData(i).type = ALMType.ZoneNr) AndAlso (LoconetChecker.almData(i).adr = ZoneNr) Then
                    ende = True
                    Return (LoconetChecker.almData(i).description & "(" & ZoneNr & ")")
                End If
            End While
        End If
        Return (ZoneNr)

    End Function
    ''' <summary>
    ''' Continues from the shared akt_lok index, so each call picks up after the entry the previous
    ''' call stopped at. For a loco address entry, a request is sent and the scan stops when the
    ''' address has no grid row, or when its row's column 1 shows purge or free; addresses in other
    ''' states are skipped. If the end of the data is reached, nothing is sent and akt_lok stays at
    ''' number_of_almdata.
    ''' </summary>
    Private Sub GetNextLok()
        Dim ende As Boolean
        Dim akt_row As SlotActivity
        Dim slot_msg As PkSetLocoAdr
        Dim rowindex As Integer

        If almdb_loaded Then
            While (akt_lok <> number_of_almdata) And Not ende
                akt_lok = akt_lok + 1
                If (LoconetChecker.almData(akt_lok).type = ALMType.LocoAdr) Then
                    act_adr = almData(akt_lok).adr

                    rowindex = SlotGrid.FindRow(CStr(act_adr), 1, 2, False, True, False)
                    If rowindex = -1 Then
                        ende = True
                        ' The flag is set before the address request goes out, in both branches,
                        ' so it is in place when the reply arrives.
                        aquire_adr_SL_RD_DATA = True
                        slot_msg = New PkSetLocoAdr(act_adr)
                        LoconetAPI.TxPacket(slot_msg)
                    Else
                        akt_row = CInt(SlotGrid(rowindex, 1))
                        If akt_row = SlotActivity.SlotPurge Or akt_row = SlotActivity.Free Then
                            ende = True
                            aquire_adr_SL_RD_DATA = True
                            slot_msg = New PkSetLocoAdr(act_adr)
                            LoconetAPI.TxPacket(slot_msg)
                        End If
                    End If
                End If
            End While
        End If

    End Sub
    ''' <summary>
    ''' slotZone stores the check state, and the ZoneCol column's visibility follows it.
    ''' </summary>
    Private Sub CheckBoxZone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxZone.CheckedChanged
        slotZone = CheckBoxZone.Checked

        If slotZone Then
            SlotGrid.Cols(ZoneCol).Visible = True
        Else
            SlotGrid.Cols(ZoneCol).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' slotBoxSpdStp stores the check state, and column 21's visibility follows it.
    ''' </summary>
    Private Sub CheckBoxSpdStp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSpdStp.CheckedChanged
        slotBoxSpdStp = CheckBoxSpdStp.Checked
        If slotBoxSpdStp Then
            SlotGrid.Cols(21).Visible = True
        Else
            SlotGrid.Cols(21).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Requests slot data for consist members linked to the slot whose number is in column 0 of row
    ''' slot_col(slot). Column 6 is compared with the consist type and column 4 with the slot a
    ''' member points to. The first pass covers CS rows pointing at that slot. The second covers Mid
    ''' rows pointing at it and, for each of them, CS rows pointing at that Mid row, so members two
    ''' links away are also queried.
    ''' </summary>
    Private Sub AskStatusForConsistMember(ByVal slot As Integer)

        Dim rowindex As Integer
        Dim actrow As Integer

        'ask members of the consist for status

        Sleep(250)

        For rowindex = 1 To SlotGrid.Rows.Count - 1 'TOP consist
            If SlotGrid(rowindex, 6) = ConsistType.CS Then
                If SlotGrid(rowindex, 4) = SlotGrid(slot_col(slot), 0) Then

                    LoconetAPI.TxPacket(New PkReqSlotData(SlotGrid(rowindex, 0)))
                End If
            End If
        Next

        For rowindex = 1 To SlotGrid.Rows.Count - 1
            If SlotGrid(rowindex, 6) = ConsistType.Mid Then
                If SlotGrid(rowindex, 4) = SlotGrid(slot_col(slot), 0) Then
                    LoconetAPI.TxPacket(New PkReqSlotData(SlotGrid(rowindex, 0)))
                    For actrow = 1 To SlotGrid.Rows.Count - 1 'TOP consist
                        If SlotGrid(actrow, 6) = ConsistType.CS Then
                            If SlotGrid(actrow, 4) = SlotGrid(rowindex, 0) Then
                                LoconetAPI.TxPacket(New PkReqSlotData(SlotGrid(actrow, 0)))
                            End If
                        End If
                    Next


                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restarts the allocation scan at the beginning of the ALM data; each later GetNextLok call
    ''' moves on from the entry last requested.
    ''' </summary>
    Private Sub ButtonAllocate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAllocate.Click
        akt_lok = 0
        GetNextLok()
    End Sub

End Class

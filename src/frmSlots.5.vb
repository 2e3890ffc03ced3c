' Decodes each LocoNet packet the slot monitor receives and keeps a per-slot history in slots_msg.
' For each slot, index 0 holds header counters and indexes 1 to const_MaxSlotMsg form a ring of
' recorded messages. SlotMsg picks a branch by opcode and appends a ring entry. It fills the
' fields the packet carries, flags each one that differs from the previous entry, and carries the
' rest forward. Some branches send the next request when a reply arrives, driving the slot-by-slot
' refresh walk and the acquiring and releasing of slots for a range of addresses, each tracked by
' Boolean flags shared with the rest of the form; a common tail then counts the message, stamps
' its time and updates the grid.
Option Strict Off
Option Explicit On

Imports RRAutoLib.Loconet
Imports DCCPocketTester
Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form

    ' OPC_SLOT_STAT1 = &HB5(released slot)
    ' OPC_CONSIST_FUNC = &HB6
    ' OPC_UNLINK_SLOTS = &HB8
    ' OPC_LINK_SLOTS = &HB9
    ' OPC_MOVE_SLOTS = &HBA
    ' OPC_RQ_SL_DATA = &HBB
    ' OPC_LONG_ACK = &HB4
    ' OPC_SL_RD_DATA = &HE7
    ' OPC_WR_SL_DATA = &HEF

    ' OPC_IMM_PACKET = &HED
    ' OPC_LOCO_SPD = &HA0
    ' OPC_LOCO_DIRF = &HA1
    ' OPC_LOCO_SND = &HA2

    Public Sub SlotMsg(ByRef strTime As String, ByRef objPacket As RRAutoLib.Loconet.Packet)

        ' slot_nr_counter is the ring index the current message is written to.
        ' slot_nr_previous_counter is the index whose values the new entry is compared against and
        ' copied from.
        Dim slot_nr_counter As Integer
        Dim slot_nr_previous_counter As Integer
        ' slot_number selects the first dimension of slots_msg. The shared tail after the Select
        ' also uses it, to stamp the time and to pick the grid row to update.
        Dim slot_number As Integer
        ' Only the immediate packet branch uses i, as its row index while scanning the grid.
        Dim i As Integer
        Dim update_slot_SL_RD_DATA_SpeedSteps As Boolean = False

        ' received Loconet messages start
        If debug Then functions.log_message("Loconet Message received")
        ' Each recording branch below follows the same order: read the slot, advance the ring
        ' indexes in the header entry, stamp the new entry's running message number and type, then
        ' set or carry every field. Decoded values pass through form-level variables such as
        ' slot_speed and slot_status. The acquire and release steps read these again, in this call
        ' or a later one.
        Select Case objPacket.OpCode
        ' Only the no-free-slots reply is acted on; any other long acknowledge just falls through
        ' to the shared tail.
        Case OpCodes.LONG_ACK
            If debug Then functions.log_message("Slot message LONG_ACK received")
            ' Option Strict Off lets the general packet be assigned to PkLongAck without an
            ' explicit cast. A packet of another runtime type would raise an invalid cast
            ' exception here. The same holds for the other typed assignments in this method.
            Dim objLongAck As RRAutoLib.Loconet.PkLongAck = objPacket
            If objLongAck.Type = LongAckType.NoFreeSlotsAvailable Then
                MessageBox.Show("No free slots available!", "Slot Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        ' A slot data request carries no slot contents. The new entry takes every value from the
        ' previous entry, and only its type and counters are new.
        Case OpCodes.REQ_SLOT_DATA
            If debug Then functions.log_message("Slot message RQ_SL_DATA received")
            Dim objReqSlotData As RRAutoLib.Loconet.PkReqSlotData = objPacket
            slot_number = objReqSlotData.Slot
            ' The header entry at index 0 holds counter, the last ring index written. The next
            ' index is counter + 1, wrapped back to 1 once it passes const_MaxSlotMsg, so a
            ' message never lands on the header entry.
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            ' msg_counter in the header counts every message recorded for this slot and is never
            ' wrapped. It is copied into the new entry below, so entries can be ordered even after
            ' the ring has wrapped.
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            ' previous_counter is advanced and wrapped exactly like counter, so the gap between
            ' the two indexes stays the same from one message to the next. For example, with
            ' const_MaxSlotMsg 5, counter 5 and previous_counter 4, the new entry goes to index 1
            ' and is compared with index 5.
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            ' Read only after the wrap, so the index used for comparing and copying lies within
            ' the ring.
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            ' The header's counter is updated only after the new index is fixed, so the next
            ' message for this slot continues from this entry.
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_RQ_SL_DATA"
            ' Carrying these values makes the new entry a full picture of the slot, not just of
            ' the request.
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = slots_msg(slot_number, slot_nr_previous_counter).time_slot_refresh
            ' copy_previous_values receives the new index, the slot and the previous index, in
            ' that order. Branches that set every field themselves, such as SLOT_DATA, LOCO_SND
            ' and LOCO_DIRF, do not call it.
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)
        ' Read slot data is the full slot image. It is also the reply that drives both the refresh
        ' walk and the acquire steps.
        Case OpCodes.SLOT_DATA
            If debug Then functions.log_message("Slot message SL_RD_DATA received")

            Dim objSlotData As RRAutoLib.Loconet.PkRdWrSlotData = objPacket
            slot_number = objSlotData.Slot
            ' take care slot was not refreshed by initialisation
            If slot_refresh And act_slot_number = slot_number Then
                ' The timer was started when this slot was requested, and it is stopped when the
                ' awaited reply arrives. A reply for any other slot leaves it running.
                myTimer_SlotMsg.Stop()
            End If

            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_SL_RD_DATA"
            ' Only a PkLocoSlot carries the locomotive fields. Slot data of another type still
            ' gets a new entry with its counters and type, but none of the fields below are set,
            ' and the form-level slot_ values keep what the previous message left in them.
            Dim pk As PkLocoSlot = TryCast(objPacket, PkLocoSlot)
            If Not pk Is Nothing Then
                ' These form-level values outlive this call. The acquire step further down reads
                ' slot_status to decide whether the slot may be taken.
                slot_speed = pk.Speed
                slot_adr = pk.Address
                slot_status = pk.Activity
                slot_direction = pk.Direction
                slot_consist = pk.ConsistType
                slot_throttle_id = pk.ThrottleID

                ' Under Option Strict Off the ID is compared with 0 through late-bound conversion.
                ' A zero ID is replaced with an empty string, so a slot with no throttle records
                ' blank text rather than 0.
                If slot_throttle_id = 0 Then
                    slot_throttle_id = ""
                End If

                ' Functions0to4 indexes 0 to 4 map to F0 to F4, and Functions5to8 indexes 0 to 3
                ' map to F5 to F8.
                slot_f0 = pk.Functions0to4(0)
                slot_f1 = pk.Functions0to4(1)
                slot_f2 = pk.Functions0to4(2)
                slot_f3 = pk.Functions0to4(3)
                slot_f4 = pk.Functions0to4(4)
                slot_f5 = pk.Functions5to8(0)
                slot_f6 = pk.Functions5to8(1)
                slot_f7 = pk.Functions5to8(2)
                slot_f8 = pk.Functions5to8(3)
                ' No comparison or flag is made at this point; the speed step value goes through
                ' the same compare-then-store step as the other fields below.
                slot_SpeedSteps = pk.SpeedSteps
                ' end of decoding Loconet
                If slots_msg(slot_number, slot_nr_previous_counter).adr <> slot_adr Then slots_msg(slot_number, slot_nr_counter).adr_changed = True
                slots_msg(slot_number, slot_nr_counter).adr = slot_adr
                If slots_msg(slot_number, slot_nr_previous_counter).speed <> slot_speed Then slots_msg(slot_number, slot_nr_counter).speed_changed = True
                slots_msg(slot_number, slot_nr_counter).speed = slot_speed
                If slots_msg(slot_number, slot_nr_previous_counter).status <> slot_status Then slots_msg(slot_number, slot_nr_counter).status_changed = True
                slots_msg(slot_number, slot_nr_counter).status = slot_status
                If slots_msg(slot_number, slot_nr_previous_counter).f0 <> slot_f0 Then slots_msg(slot_number, slot_nr_counter).f0_changed = True
                slots_msg(slot_number, slot_nr_counter).f0 = slot_f0
                If slots_msg(slot_number, slot_nr_previous_counter).f1 <> slot_f1 Then slots_msg(slot_number, slot_nr_counter).f1_changed = True
                slots_msg(slot_number, slot_nr_counter).f1 = slot_f1
                If slots_msg(slot_number, slot_nr_previous_counter).f2 <> slot_f2 Then slots_msg(slot_number, slot_nr_counter).f2_changed = True
                slots_msg(slot_number, slot_nr_counter).f2 = slot_f2
                If slots_msg(slot_number, slot_nr_previous_counter).f3 <> slot_f3 Then slots_msg(slot_number, slot_nr_counter).f3_changed = True
                slots_msg(slot_number, slot_nr_counter).f3 = slot_f3
                If slots_msg(slot_number, slot_nr_previous_counter).f4 <> slot_f4 Then slots_msg(slot_number, slot_nr_counter).f4_changed = True
                slots_msg(slot_number, slot_nr_counter).f4 = slot_f4
                If slots_msg(slot_number, slot_nr_previous_counter).f5 <> slot_f5 Then slots_msg(slot_number, slot_nr_counter).f5_changed = True
                slots_msg(slot_number, slot_nr_counter).f5 = slot_f5
                If slots_msg(slot_number, slot_nr_previous_counter).f6 <> slot_f6 Then slots_msg(slot_number, slot_nr_counter).f6_changed = True
                slots_msg(slot_number, slot_nr_counter).f6 = slot_f6
                If slots_msg(slot_number, slot_nr_previous_counter).f7 <> slot_f7 Then slots_msg(slot_number, slot_nr_counter).f7_changed = True
                slots_msg(slot_number, slot_nr_counter).f7 = slot_f7
                If slots_msg(slot_number, slot_nr_previous_counter).f8 <> slot_f8 Then slots_msg(slot_number, slot_nr_counter).f8_changed = True
                slots_msg(slot_number, slot_nr_counter).f8 = slot_f8
                ' A zero ID was already turned into an empty string above, so two messages both
                ' without a throttle compare equal and raise no flag.
                If slots_msg(slot_number, slot_nr_previous_counter).throttle_id <> slot_throttle_id Then slots_msg(slot_number, slot_nr_counter).throttle_id_changed = True
                slots_msg(slot_number, slot_nr_counter).throttle_id = slot_throttle_id
                If slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps <> slot_SpeedSteps Then slots_msg(slot_number, slot_nr_counter).SpeedSteps_changed = True
                slots_msg(slot_number, slot_nr_counter).SpeedSteps = slot_SpeedSteps
                If slots_msg(slot_number, slot_nr_previous_counter).consist <> slot_consist Then slots_msg(slot_number, slot_nr_counter).consist_changed = True
                slots_msg(slot_number, slot_nr_counter).consist = slot_consist
                If slots_msg(slot_number, slot_nr_previous_counter).direction <> slot_direction Then slots_msg(slot_number, slot_nr_counter).direction_changed = True
                slots_msg(slot_number, slot_nr_counter).direction = slot_direction

            End If
            ' Gives the same index as the earlier read, because nothing in this branch changes the
            ' header's previous_counter in between.
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            ' take care slot was not refreshed by initialisation
            If slots_msg(slot_number, slot_nr_counter).status = SlotActivity.InUse And (slots_msg(slot_number, slot_nr_previous_counter).status = SlotActivity.CommonConsisted Or slots_msg(slot_number, slot_nr_previous_counter).status = SlotActivity.Free) Then
                slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            Else
                ' Carrying the earlier time keeps the moment the current use began across later
                ' reads of the same slot.
                slots_msg(slot_number, slot_nr_counter).time_slot_refresh = slots_msg(slot_number, slot_nr_previous_counter).time_slot_refresh
            End If
            ' take care slot was not refreshed by initialisation
            If slot_refresh And act_slot_number = slot_number Then
                ' Slots up to slot_limit are read first, then slots 120 to 127 in a second pass.
                ' For example, with slot_limit 10, the reply for slot 10 jumps the walk to 120
                ' with limit 127, and the reply for 127 ends it.
                If act_slot_number < slot_limit Then
                    act_slot_number = act_slot_number + 1
                    ' Each new request gets a fresh retry count, and the timer is restarted before
                    ' the request is sent, so the timer covers the whole wait for the reply.
                    slot_retry_counter = 0
                    myTimer_SlotMsg.Start()
                    LoconetAPI.TxPacket(New PkReqSlotData(act_slot_number))
                Else
                    ' reading_system_slots marks the second pass. Once set, reaching the limit
                    ' ends the walk instead of starting the second pass again.
                    If reading_system_slots = False Then
                        ' 120 and 127 are the first and last slot of the second pass.
                        act_slot_number = 120
                        slot_limit = 127
                        reading_system_slots = True
                        slot_retry_counter = 0
                        myTimer_SlotMsg.Start()
                        LoconetAPI.TxPacket(New PkReqSlotData(act_slot_number))
                    Else
                        ' Ending the walk stops the refresh timer and detaches the per-slot timer
                        ' handler. It then clears slot_refresh, so later read data no longer
                        ' advances the walk.
                        myTimer_Refresh.Stop()
                        RemoveHandler myTimer_SlotMsg.Tick, AddressOf TimerEventProcessor_SlotMsg
                        slot_refresh = False
                        ' update_all_data and interactive_update are set and the sort, slot type,
                        ' refresh and filter controls are enabled before the grid is redrawn.
                        update_all_data = True
                        ' The logged time is the span since slot_start_time, covering both passes
                        ' of the walk.
                        If debug Then functions.log_message("Time for reading Slots:" & Date.Now.Subtract(slot_start_time).ToString)
                        first_run_sort = False
                        first_run_slot = False
                        ComboBoxSlotType.Enabled = True
                        ButtonRefreshSlots.Enabled = True
                        interactive_update = True
                        ComboBoxSort.Enabled = True
                        ' stress_start decides whether Stop or Start is enabled, so only the
                        ' button matching the current stress state is offered.
                        If stress_start Then
                            ButtonStop.Enabled = True
                        Else
                            ButtonStart.Enabled = True
                        End If
                        CheckBoxF0F8.Enabled = True
                        CheckBoxF9F12.Enabled = True
                        CheckBoxSpdStp.Enabled = True
                        CheckBoxZone.Enabled = True
                        ' Called last, after every flag and control has been set, so the redraw
                        ' sees the finished state.
                        Call refresh_slotgrid()
                    End If
                End If
            ElseIf aquire_slot_SL_RD_DATA Or aquire_adr_SL_RD_DATA Then
                If aquire_slot_SL_RD_DATA Then
                    ' The slot returned for the requested address is stored at offset act_adr -
                    ' start_adr, so adr_slot(0) belongs to start_adr. The later acquire write and
                    ' the release steps use the same offsets.
                    adr_slot(act_adr - start_adr) = slot_number
                    ' Equal source and destination is the move the MOVE_SLOTS branch records as
                    ' InUse. The next step runs when a MOVE_SLOTS packet arrives with
                    ' aquire_slot_MOVE_SLOT set.
                    LoconetAPI.TxPacket(New PkSlotMove(slot_number, slot_number))
                    ' The read flag is cleared and the move flag set in one step, so only one
                    ' stage of the sequence reacts to each reply.
                    aquire_slot_SL_RD_DATA = False
                    aquire_slot_MOVE_SLOT = True
                Else
                    ' On the address path the slot is moved into use only when it is Free or
                    ' CommonConsisted; slot_status here is the value decoded above. For any other
                    ' state the move flag is cleared and no packet is sent, so this sequence goes
                    ' no further from here.
                    aquire_adr_SL_RD_DATA = False
                    aquire_adr_MOVE_SLOT = True
                    If slot_status = SlotActivity.Free Or slot_status = SlotActivity.CommonConsisted Then
                        LoconetAPI.TxPacket(New PkSlotMove(slot_number, slot_number))
                    Else
                        aquire_adr_MOVE_SLOT = False
                    End If
                End If
            End If
            If debug Then functions.log_message("Slot message SL_RD_DATA after decoding")

        Case OpCodes.SLOT_STAT1
            If debug Then functions.log_message("Slot message SLOT_STAT1 received")
            ' A status packet carries only activity, speed step and consist. Speed, address,
            ' throttle and refresh time are carried from the previous entry.
            Dim objSlotStatus As PkStatus = objPacket
            slot_number = objSlotStatus.Slot
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_SLOT_STAT1"
            ' Activity is read first but stored only after the speed and consist checks below,
            ' which may override it.
            slot_status = objSlotStatus.Activity
            ' end of decoding Loconet
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = slots_msg(slot_number, slot_nr_previous_counter).time_slot_refresh
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)
            ' SpeedSteps and consist are set after copy_previous_values runs, so whatever that
            ' call writes for these fields is replaced by this packet's values.
            slot_SpeedSteps = objSlotStatus.SpeedSteps
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slot_SpeedSteps
            If slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps <> slot_SpeedSteps Then slots_msg(slot_number, slot_nr_counter).SpeedSteps_changed = True
            slot_consist = objSlotStatus.ConsistType
            slots_msg(slot_number, slot_nr_counter).consist = slot_consist
            If slots_msg(slot_number, slot_nr_previous_counter).consist <> slot_consist Then slots_msg(slot_number, slot_nr_counter).consist_changed = True
            ' A slot with speed 0 and no consist is recorded as CommonConsisted, whatever activity
            ' the packet reported; the speed tested is the one carried from the previous entry.
            ' Example: the packet says InUse, the last speed was 0 and consist is None, so the
            ' entry shows CommonConsisted.
            If slots_msg(slot_number, slot_nr_counter).speed = 0 And slots_msg(slot_number, slot_nr_counter).consist = ConsistType.None Then slot_status = SlotActivity.CommonConsisted
            ' Compares the final status, after the override, with the previous entry.
            If slots_msg(slot_number, slot_nr_previous_counter).status <> slot_status Then slots_msg(slot_number, slot_nr_counter).status_changed = True
            slots_msg(slot_number, slot_nr_counter).status = slot_status

            ' aquire process
            If release_slot_STAT1 Then
                ' Release step. A status reply moves the release walk down by one address and asks
                ' for speed 0 on that address's slot. The LOCO_SPD branch continues from
                ' release_slot_SPD.
                release_slot_STAT1 = False
                ' The walk stops at start_adr. Example: with start_adr 100 and act_adr 102,
                ' act_adr becomes 101 and the slot at adr_slot(1) is sent speed 0.
                If act_adr <> start_adr Then
                    act_adr = act_adr - 1
                    release_slot_SPD = True
                    LoconetAPI.TxPacket(New PkSetSlotSpeed(adr_slot(act_adr - start_adr), 0, Nothing))
                End If
            End If

            ' Uses the consist just decoded, so every status packet for a slave slot triggers a
            ' query about its consist membership.
            If slot_consist = ConsistType.Slave Then
                AskStatusForConsistMember(slot_number)
            End If

        ' Write slot data is decoded like read data, but the entry's refresh time is set to the
        ' current time. Its echo also drives the next acquire or release step.
        Case OpCodes.WR_SLOT_DATA
            If debug Then functions.log_message("Slot message WR_SL_DATA received")
            ' Everything, including the slot number, comes from the PkLocoSlot. A write packet of
            ' another type records nothing in this branch.
            Dim pk As PkLocoSlot = TryCast(objPacket, RRAutoLib.Loconet.PkLocoSlot)
            If Not pk Is Nothing Then
                slot_number = pk.Slot
                slot_nr_counter = slots_msg(slot_number, 0).counter + 1
                slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
                slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
                If slot_nr_counter > const_MaxSlotMsg Then
                    slot_nr_counter = 1
                End If
                If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                    slots_msg(slot_number, 0).previous_counter = 1
                End If
                slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
                slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
                slots_msg(slot_number, 0).counter = slot_nr_counter
                slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_WR_RD_DATA"
                slot_speed = pk.Speed
                slot_adr = pk.Address
                slot_status = pk.Activity
                slot_direction = pk.Direction
                slot_consist = pk.ConsistType
                slot_f0 = pk.Functions0to4(0)
                slot_f1 = pk.Functions0to4(1)
                slot_f2 = pk.Functions0to4(2)
                slot_f3 = pk.Functions0to4(3)
                slot_f4 = pk.Functions0to4(4)
                slot_f5 = pk.Functions5to8(0)
                slot_f6 = pk.Functions5to8(1)
                slot_f7 = pk.Functions5to8(2)
                slot_f8 = pk.Functions5to8(3)
                slot_SpeedSteps = pk.SpeedSteps
                slot_throttle_id = pk.ThrottleID

                ' Same zero-to-empty-string rule as in the read data branch, so the comparison
                ' below matches values recorded there.
                If slot_throttle_id = 0 Then slot_throttle_id = ""
                ' end of speed relevant decoding
                If slots_msg(slot_number, slot_nr_previous_counter).adr <> slot_adr Then slots_msg(slot_number, slot_nr_counter).adr_changed = True
                slots_msg(slot_number, slot_nr_counter).adr = slot_adr
                If slots_msg(slot_number, slot_nr_previous_counter).speed <> slot_speed Then slots_msg(slot_number, slot_nr_counter).speed_changed = True
                slots_msg(slot_number, slot_nr_counter).speed = slot_speed
                If slots_msg(slot_number, slot_nr_previous_counter).status <> slot_status Then slots_msg(slot_number, slot_nr_counter).status_changed = True
                slots_msg(slot_number, slot_nr_counter).status = slot_status
                If slots_msg(slot_number, slot_nr_previous_counter).f0 <> slot_f0 Then slots_msg(slot_number, slot_nr_counter).f0_changed = True
                slots_msg(slot_number, slot_nr_counter).f0 = slot_f0
                If slots_msg(slot_number, slot_nr_previous_counter).f1 <> slot_f1 Then slots_msg(slot_number, slot_nr_counter).f1_changed = True
                slots_msg(slot_number, slot_nr_counter).f1 = slot_f1
                If slots_msg(slot_number, slot_nr_previous_counter).f2 <> slot_f2 Then slots_msg(slot_number, slot_nr_counter).f2_changed = True
                slots_msg(slot_number, slot_nr_counter).f2 = slot_f2
                If slots_msg(slot_number, slot_nr_previous_counter).f3 <> slot_f3 Then slots_msg(slot_number, slot_nr_counter).f3_changed = True
                slots_msg(slot_number, slot_nr_counter).f3 = slot_f3
                If slots_msg(slot_number, slot_nr_previous_counter).f4 <> slot_f4 Then slots_msg(slot_number, slot_nr_counter).f4_changed = True
                slots_msg(slot_number, slot_nr_counter).f4 = slot_f4
                If slots_msg(slot_number, slot_nr_previous_counter).f5 <> slot_f5 Then slots_msg(slot_number, slot_nr_counter).f5_changed = True
                slots_msg(slot_number, slot_nr_counter).f5 = slot_f5
                If slots_msg(slot_number, slot_nr_previous_counter).f6 <> slot_f6 Then slots_msg(slot_number, slot_nr_counter).f6_changed = True
                slots_msg(slot_number, slot_nr_counter).f6 = slot_f6
                If slots_msg(slot_number, slot_nr_previous_counter).f7 <> slot_f7 Then slots_msg(slot_number, slot_nr_counter).f7_changed = True
                slots_msg(slot_number, slot_nr_counter).f7 = slot_f7
                If slots_msg(slot_number, slot_nr_previous_counter).f8 <> slot_f8 Then slots_msg(slot_number, slot_nr_counter).f8_changed = True
                slots_msg(slot_number, slot_nr_counter).f8 = slot_f8
                If slots_msg(slot_number, slot_nr_previous_counter).throttle_id <> slot_throttle_id Then slots_msg(slot_number, slot_nr_counter).throttle_id_changed = True
                slots_msg(slot_number, slot_nr_counter).throttle_id = slot_throttle_id
                If slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps <> slot_SpeedSteps Then slots_msg(slot_number, slot_nr_counter).SpeedSteps_changed = True
                slots_msg(slot_number, slot_nr_counter).SpeedSteps = slot_SpeedSteps
                If slots_msg(slot_number, slot_nr_previous_counter).consist <> slot_consist Then slots_msg(slot_number, slot_nr_counter).consist_changed = True
                slots_msg(slot_number, slot_nr_counter).consist = slot_consist
                If slots_msg(slot_number, slot_nr_previous_counter).direction <> slot_direction Then slots_msg(slot_number, slot_nr_counter).direction_changed = True
                slots_msg(slot_number, slot_nr_counter).direction = slot_direction

                ' When the slot is freed, the zone text in the grid cell at slot_col(slot_number)
                ' and ZoneCol is cleared.
                If slot_status = SlotActivity.Free Then
                    SlotGrid(slot_col(slot_number), ZoneCol) = ""
                End If

                ' Unlike read data, a write counts as a refresh whatever the earlier status was.
                slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
                ' begin of aquire_slot steps, if a locomotive was aquired uder another address
                If aquire_slot_WR_SL_DATA Or aquire_adr_WR_SL_DATA Then
                    If aquire_slot_WR_SL_DATA Then
                        aquire_slot_WR_SL_DATA = False
                        ' TextBoxNrSlots.Text is turned into a number by Option Strict Off
                        ' arithmetic, and non-numeric text raises an exception here. The last
                        ' address is start_adr plus the count minus one. Example: start_adr 100
                        ' and text 3 acquire 100, 101 and 102, and the write echo for 102 only
                        ' enables Stop.
                        If act_adr <> start_adr + TextBoxNrSlots.Text - 1 Then
                            act_adr = act_adr + 1
                            aquire_slot_SL_RD_DATA = True
                            ' aquire_slot_SL_RD_DATA is set before the next address is requested,
                            ' so the read data reply for it is handled by the acquire step in the
                            ' SLOT_DATA branch.
                            LoconetAPI.TxPacket(New PkSetLocoAdr(act_adr))
                        Else
                            ButtonStop.Enabled = True
                        End If
                    Else
                        aquire_adr_WR_SL_DATA = False
                        ' On the address path, each write echo hands over to GetNextLok.
                        Call GetNextLok()
                    End If
                End If
                ' Release walk. Each write echo releases the next lower address, and reaching
                ' start_adr enables the count box and the Start button again.
                If release_slot_WR_SL_DATA Then
                    release_slot_WR_SL_DATA = False
                    If act_adr <> start_adr Then
                        act_adr = act_adr - 1
                        release_slot_SPD = True
                        ' Speed 0 goes to the slot stored for the new act_adr. Its LOCO_SPD echo
                        ' writes the slot back as CommonConsisted.
                        LoconetAPI.TxPacket(New PkSetSlotSpeed(adr_slot(act_adr - start_adr), 0, Nothing))
                    Else
                        TextBoxNrSlots.Enabled = True
                        ButtonStart.Enabled = True
                    End If
                End If
                ' end of aquire_slot steps, if a locomotive was aquired uder another address
            End If

        ' The message is recorded on the unlinked slot, with all of its values carried from its
        ' previous entry.
        Case OpCodes.UNLINK_SLOTS
            If debug Then functions.log_message("Slot message UNLINK_SLOTS received")
            Dim objUnlinkSlots As PkSlotUnlink = objPacket
            slot_number = objUnlinkSlots.UnlinkSlot
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_UNLINK_SLOTS"
            ' end of decoding Loconet
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = slots_msg(slot_number, slot_nr_previous_counter).time_slot_refresh
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)

        Case OpCodes.LINK_SLOTS
            If debug Then functions.log_message("Slot message LINK_SLOTS received")
            Dim objLinkSlots As PkSlotLink = objPacket
            ' slave_slot_number is kept in a form-level field. Only the master slot gets a new
            ' entry here.
            slave_slot_number = objLinkSlots.SlaveSlot
            master_slot_number = objLinkSlots.MasterSlot
            slot_number = master_slot_number
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LINK_SLOTS"
            ' The master's entry is given consist Slave and flagged as changed, whatever consist
            ' its previous entry held.
            slots_msg(slot_number, slot_nr_counter).consist = ConsistType.Slave
            slots_msg(slot_number, slot_nr_counter).consist_changed = True
            ' Fresh data for the master slot is requested at once. Its SL_RD_DATA reply then
            ' records the slot's full state as a new entry.
            LoconetAPI.TxPacket(New PkReqSlotData(master_slot_number))
            ' end of decoding Loconet
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)
            ' SpeedSteps is set after copy_previous_values, so this carried value replaces
            ' whatever that call wrote for it.
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps

        Case OpCodes.LOCO_SND
            If debug Then functions.log_message("Slot message LOCO_SND received")
            ' This packet does not set slot_direction. The direction is copied from the previous
            ' entry for this slot.
            Dim pk As PkSetSlotFunc5to8 = objPacket
            slot_number = pk.Slot

            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If

            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If

            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LOCO_SND"

            ' The packet's Functions indexes 0 to 3 hold F5 to F8.
            slot_f5 = pk.Functions(0)
            slot_f6 = pk.Functions(1)
            slot_f7 = pk.Functions(2)
            slot_f8 = pk.Functions(3)
            ' end of decoding Loconet
            slots_msg(slot_number, slot_nr_counter).direction = slots_msg(slot_number, slot_nr_previous_counter).direction


            ' Only F5 to F8 can be flagged as changed for this message type.
            If slots_msg(slot_number, slot_nr_previous_counter).f5 <> slot_f5 Then slots_msg(slot_number, slot_nr_counter).f5_changed = True
            slots_msg(slot_number, slot_nr_counter).f5 = slot_f5
            If slots_msg(slot_number, slot_nr_previous_counter).f6 <> slot_f6 Then slots_msg(slot_number, slot_nr_counter).f6_changed = True
            slots_msg(slot_number, slot_nr_counter).f6 = slot_f6
            If slots_msg(slot_number, slot_nr_previous_counter).f7 <> slot_f7 Then slots_msg(slot_number, slot_nr_counter).f7_changed = True
            slots_msg(slot_number, slot_nr_counter).f7 = slot_f7
            If slots_msg(slot_number, slot_nr_previous_counter).f8 <> slot_f8 Then slots_msg(slot_number, slot_nr_counter).f8_changed = True
            slots_msg(slot_number, slot_nr_counter).f8 = slot_f8

            ' Any F5 to F8 command counts as a refresh of the slot.
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            ' F0 to F4 and consist are carried explicitly because this branch does not call
            ' copy_previous_values.
            slots_msg(slot_number, slot_nr_counter).f0 = slots_msg(slot_number, slot_nr_previous_counter).f0
            slots_msg(slot_number, slot_nr_counter).f1 = slots_msg(slot_number, slot_nr_previous_counter).f1
            slots_msg(slot_number, slot_nr_counter).f2 = slots_msg(slot_number, slot_nr_previous_counter).f2
            slots_msg(slot_number, slot_nr_counter).f3 = slots_msg(slot_number, slot_nr_previous_counter).f3
            slots_msg(slot_number, slot_nr_counter).f4 = slots_msg(slot_number, slot_nr_previous_counter).f4
            slots_msg(slot_number, slot_nr_counter).consist = slots_msg(slot_number, slot_nr_previous_counter).consist

        Case OpCodes.LOCO_SPD
            If debug Then functions.log_message("Slot message LOCO_SPD received")
            ' Only the speed is taken from this packet; every other slot value is carried.
            Dim pk As PkSetSlotSpeed = objPacket
            slot_number = pk.Slot
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LOCO_SPD"
            slot_speed = pk.Speed
            ' end of decoding Loconet
            If slots_msg(slot_number, slot_nr_previous_counter).speed <> slot_speed Then slots_msg(slot_number, slot_nr_counter).speed_changed = True
            slots_msg(slot_number, slot_nr_counter).speed = slot_speed
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)

            ' With the DCC viewer on, each speed command is also added to frmDCCMask as a Speed
            ' entry. Address, speed steps and direction come from the previous entry and only the
            ' speed from this packet, with strTime as its time.
            If DCC_Viewer Then
                ' dccmsg is used without New, so it is a value type. Every field is set
                ' explicitly, with zeros and empty strings for those a speed message does not use.
                Dim dccmsg As DCCPocketTester.dcc_msg_def
                dccmsg.adr = slots_msg(slot_number, slot_nr_previous_counter).adr
                dccmsg.speed = slot_speed
                dccmsg.speedStep = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
                dccmsg.direction = slots_msg(slot_number, slot_nr_previous_counter).direction
                dccmsg.time = strTime
                dccmsg.Opcode = DCCOpCode.Speed
                dccmsg.OpcodeTxt = "Speed"
                dccmsg.dccData = "LOCO_SPD"
                dccmsg.msgSource = DCCPocketTester.msg_type.LocoNet
                dccmsg.errReason = ""
                dccmsg.msgNr = 0
                dccmsg.SwitchAct = 0
                dccmsg.SwitchStatus = 0
                dccmsg.Val = ""
                dccmsg.Num = ""
                frmDCCMask.DCCMsgAdd(dccmsg)
            End If

            ' Release step after the speed 0 echo. The slot at adr_slot(act_adr - start_adr) is
            ' written back as CommonConsisted with speed 0, default speed steps and forward
            ' direction. The write echo continues the walk in the WR_SLOT_DATA branch.
            If release_slot_SPD Then
                release_slot_SPD = False
                release_slot_WR_SL_DATA = True
                Dim objWrSlotData As PkLocoSlot = New PkLocoSlot
                objWrSlotData.Slot = adr_slot(act_adr - start_adr)
                objWrSlotData.Address = act_adr
                objWrSlotData.Speed = 0
                objWrSlotData.Activity = SlotActivity.CommonConsisted
                objWrSlotData.SpeedSteps = SpeedSteps.Default
                objWrSlotData.Direction = LocoDirection.Forward
                LoconetAPI.TxPacket(objWrSlotData)
            End If

        ' An immediate packet is recorded only for F9 to F12. Bits &H1, &H2, &H4 and &H8 of
        ' ImBytes(2) set f9, f10, f11 and f12 in that order.
        Case OpCodes.LOCO_IMM_PACKET
            If debug Then functions.log_message("Slot message LOCO_IMM_PACKET received")
            Dim pk As PkImmediate = objPacket

            ' With Option Strict Off the masked Integer is converted to Boolean, so any nonzero
            ' result counts as set.
            If pk.ImBytes(2) And &H1 Then
                slot_f9 = OnOffState.ON
            Else
                slot_f9 = OnOffState.OFF
            End If

            If pk.ImBytes(2) And &H2 Then
                slot_f10 = OnOffState.ON
            Else
                slot_f10 = OnOffState.OFF
            End If

            If pk.ImBytes(2) And &H4 Then
                slot_f11 = OnOffState.ON
            Else
                slot_f11 = OnOffState.OFF
            End If

            If pk.ImBytes(2) And &H8 Then
                slot_f12 = OnOffState.ON
            Else
                slot_f12 = OnOffState.OFF
            End If

            ' Starting at 1 skips grid row 0.
            i = 1

            ' An immediate packet carries no slot number. The slot is found by scanning rows from
            ' 1 for the first whose column 2 equals ImBytes(1); column 0 of that row holds the
            ' slot number. A packet for an address in no row is left unrecorded.
            While i < SlotGrid.Rows.Count AndAlso SlotGrid(i, 2) <> pk.ImBytes(1)
                i = i + 1
            End While
            ' Exit Select leaves only the Select block, so the message count and the tail below
            ' still run for an unmatched packet.
            If i = SlotGrid.Rows.Count Then Exit Select

            ' Column 0 of the matched row is converted to the slot number that all writes below
            ' use.
            slot_number = SlotGrid(i, 0)
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_IMM_PACKET"
            ' Every immediate packet matched to a slot counts as a refresh of that slot.
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)

            ' F9 to F12 are written after copy_previous_values, so this packet's values replace
            ' whatever that call left in them.
            If slots_msg(slot_number, slot_nr_previous_counter).f9 <> slot_f9 Then slots_msg(slot_number, slot_nr_counter).f9_changed = True
            slots_msg(slot_number, slot_nr_counter).f9 = slot_f9
            If slots_msg(slot_number, slot_nr_previous_counter).f10 <> slot_f10 Then slots_msg(slot_number, slot_nr_counter).f10_changed = True
            slots_msg(slot_number, slot_nr_counter).f10 = slot_f10
            If slots_msg(slot_number, slot_nr_previous_counter).f11 <> slot_f11 Then slots_msg(slot_number, slot_nr_counter).f11_changed = True
            slots_msg(slot_number, slot_nr_counter).f11 = slot_f11
            If slots_msg(slot_number, slot_nr_previous_counter).f12 <> slot_f12 Then slots_msg(slot_number, slot_nr_counter).f12_changed = True
            slots_msg(slot_number, slot_nr_counter).f12 = slot_f12

        ' Direction and F0 to F4 come from the packet. F5 to F8, consist and the other slot values
        ' are carried explicitly, because copy_previous_values is not called here.
        Case OpCodes.LOCO_DIRF
            If debug Then functions.log_message("Slot message LOCO_DIRF received")
            Dim pk As PkSetSlotDirFunc = objPacket
            slot_number = pk.Slot
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LOCO_DIRF"
            slot_direction = pk.Direction
            slot_f0 = pk.Functions(0)
            slot_f1 = pk.Functions(1)
            slot_f2 = pk.Functions(2)
            slot_f3 = pk.Functions(3)
            slot_f4 = pk.Functions(4)
            ' A direction change is flagged like a function change, so the grid can mark either
            ' one.
            If slots_msg(slot_number, slot_nr_previous_counter).direction <> slot_direction Then slots_msg(slot_number, slot_nr_counter).direction_changed = True
            slots_msg(slot_number, slot_nr_counter).direction = slot_direction
            If slots_msg(slot_number, slot_nr_previous_counter).f0 <> slot_f0 Then slots_msg(slot_number, slot_nr_counter).f0_changed = True
            slots_msg(slot_number, slot_nr_counter).f0 = slot_f0
            If slots_msg(slot_number, slot_nr_previous_counter).f1 <> slot_f1 Then slots_msg(slot_number, slot_nr_counter).f1_changed = True
            slots_msg(slot_number, slot_nr_counter).f1 = slot_f1
            If slots_msg(slot_number, slot_nr_previous_counter).f2 <> slot_f2 Then slots_msg(slot_number, slot_nr_counter).f2_changed = True
            slots_msg(slot_number, slot_nr_counter).f2 = slot_f2
            If slots_msg(slot_number, slot_nr_previous_counter).f3 <> slot_f3 Then slots_msg(slot_number, slot_nr_counter).f3_changed = True
            slots_msg(slot_number, slot_nr_counter).f3 = slot_f3
            If slots_msg(slot_number, slot_nr_previous_counter).f4 <> slot_f4 Then slots_msg(slot_number, slot_nr_counter).f4_changed = True
            slots_msg(slot_number, slot_nr_counter).f4 = slot_f4

            ' Any direction or F0 to F4 command counts as a refresh of the slot.
            slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).f5 = slots_msg(slot_number, slot_nr_previous_counter).f5
            slots_msg(slot_number, slot_nr_counter).f6 = slots_msg(slot_number, slot_nr_previous_counter).f6
            slots_msg(slot_number, slot_nr_counter).f7 = slots_msg(slot_number, slot_nr_previous_counter).f7
            slots_msg(slot_number, slot_nr_counter).f8 = slots_msg(slot_number, slot_nr_previous_counter).f8
            slots_msg(slot_number, slot_nr_counter).consist = slots_msg(slot_number, slot_nr_previous_counter).consist

        Case OpCodes.CONSIST_FUNC
            If debug Then functions.log_message("Slot message CONSIST_FUNC received")
            slots_msg(slot_number, slot_nr_counter).status = slots_msg(slot_number, slot_nr_previous_counter).status
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)

        ' A move is classified by its two slot numbers. Equal numbers put the slot into use, and a
        ' move from a nonzero slot to slot 0 releases it to CommonConsisted. Any other pair shows
        ' an error box and records whatever slot_status already held.
        Case OpCodes.MOVE_SLOTS
            If debug Then functions.log_message("Slot message MOVE_SLOTS received")
            Dim objMoveSlots As PkSlotMove = objPacket
            source_slot_number = objMoveSlots.SourceSlot
            dest_slot_number = objMoveSlots.DestSlot
            If source_slot_number = dest_slot_number Then
                slot_status = SlotActivity.InUse
            ElseIf source_slot_number <> 0 And dest_slot_number = 0 Then
                slot_status = SlotActivity.CommonConsisted
            Else
                MessageBox.Show("What kind of move is this ?", "Slot Monitoring", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' The message is recorded on the source slot, which for a move with equal numbers is
            ' also the destination.
            slot_number = source_slot_number
            slot_nr_counter = slots_msg(slot_number, 0).counter + 1
            slots_msg(slot_number, 0).msg_counter = slots_msg(slot_number, 0).msg_counter + 1
            slots_msg(slot_number, 0).previous_counter = slots_msg(slot_number, 0).previous_counter + 1
            If slot_nr_counter > const_MaxSlotMsg Then
                slot_nr_counter = 1
            End If
            If slots_msg(slot_number, 0).previous_counter > const_MaxSlotMsg Then
                slots_msg(slot_number, 0).previous_counter = 1
            End If
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            slots_msg(slot_number, slot_nr_counter).msg_counter = slots_msg(slot_number, 0).msg_counter
            slots_msg(slot_number, 0).counter = slot_nr_counter
            slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_MOVE_SLOTS"
            slots_msg(slot_number, slot_nr_counter).status = slot_status
            If slots_msg(slot_number, slot_nr_previous_counter).status <> slot_status Then slots_msg(slot_number, slot_nr_counter).status_changed = True
            slot_nr_previous_counter = slots_msg(slot_number, 0).previous_counter
            ' Here the refresh time restarts when the slot becomes InUse after AddressNibbleOnly
            ' or Free. The SLOT_DATA branch tests CommonConsisted or Free instead.
            If slots_msg(slot_number, slot_nr_counter).status = SlotActivity.InUse And (slots_msg(slot_number, slot_nr_previous_counter).status = SlotActivity.AddressNibbleOnly Or slots_msg(slot_number, slot_nr_previous_counter).status = SlotActivity.Free) Then
                slots_msg(slot_number, slot_nr_counter).time_slot_refresh = Date.Now
            Else
                slots_msg(slot_number, slot_nr_counter).time_slot_refresh = slots_msg(slot_number, slot_nr_previous_counter).time_slot_refresh
            End If
            slots_msg(slot_number, slot_nr_counter).speed = slots_msg(slot_number, slot_nr_previous_counter).speed
            slots_msg(slot_number, slot_nr_counter).adr = slots_msg(slot_number, slot_nr_previous_counter).adr
            slots_msg(slot_number, slot_nr_counter).throttle_id = slots_msg(slot_number, slot_nr_previous_counter).throttle_id
            slots_msg(slot_number, slot_nr_counter).SpeedSteps = slots_msg(slot_number, slot_nr_previous_counter).SpeedSteps
            Call copy_previous_values(slot_nr_counter, slot_number, slot_nr_previous_counter)

            ' This packet carries no consist, so the test reads the consist left in the new entry
            ' after copy_previous_values.
            If slots_msg(slot_number, slot_nr_counter).consist = ConsistType.Slave Then
                AskStatusForConsistMember(slot_number)
            End If

            ' begin of aquire_slot steps, if a locomotive was aquired uder another address, Main Track Power was executed
            If aquire_slot_MOVE_SLOT Or aquire_adr_MOVE_SLOT Then
                ' The slot path writes the acquired slot back as InUse with throttle ID 1, speed
                ' 50, default speed steps and forward direction, using the slot from adr_slot. Its
                ' write echo in WR_SLOT_DATA requests the next address.
                If aquire_slot_MOVE_SLOT Then
                    aquire_slot_MOVE_SLOT = False
                    aquire_slot_WR_SL_DATA = True
                    Dim objWrLok As PkLocoSlot = New PkLocoSlot
                    objWrLok.Slot = adr_slot(act_adr - start_adr)
                    objWrLok.ThrottleID = 1
                    objWrLok.Speed = 50
                    objWrLok.Address = act_adr
                    objWrLok.Activity = SlotActivity.InUse
                    objWrLok.SpeedSteps = SpeedSteps.Default
                    objWrLok.Direction = LocoDirection.Forward
                    LoconetAPI.TxPacket(objWrLok)
                Else
                    ' The address path writes to dest_slot_number from this move, with speed 0 and
                    ' no direction set. Its write echo calls GetNextLok.
                    aquire_adr_MOVE_SLOT = False
                    aquire_adr_WR_SL_DATA = True
                    Dim objWrLok As PkLocoSlot = New PkLocoSlot
                    objWrLok.Slot = dest_slot_number
                    objWrLok.ThrottleID = 1
                    objWrLok.Speed = 0
                    objWrLok.Address = act_adr
                    objWrLok.Activity = SlotActivity.InUse
                    objWrLok.SpeedSteps = SpeedSteps.Default
                    LoconetAPI.TxPacket(objWrLok)
                End If
            End If

        End Select
        ' received Loconet messages end

        msg_counter = msg_counter + 1
        ' msg_counter without a slot index is the form-wide total of handled packets. Option
        ' Strict Off converts it to text for the box.
        TextBoxSlot_Messages.Text = msg_counter

        ' The time stamp goes into the entry this call wrote, after the branch has filled it.
        slots_msg(slot_number, slot_nr_counter).time_stamp = strTime

        ' Grid work happens only while interactive_update is set, and the refresh walk sets it
        ' when it finishes.
        If interactive_update Then
            ' Redraw is switched off while update_slot changes the slot's cells.
            SlotGrid.Redraw = False
            Call update_slot(slot_number)

            ' Speed and function messages only get a speed check on the current entry. Every other
            ' message type redraws the whole grid through refresh_slotgrid.
            If slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LOCO_DIRF" Or slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LOCO_SND" Or slots_msg(slot_number, slot_nr_counter).msg_type = "OPC_LOCO_SPD" Then
                ' Reads the index just written from the header, which equals slot_nr_counter for
                ' these three message types.
                slot_nr_counter = slots_msg(slot_number, 0).counter
                If slot_number < number_of_slots Then
                    ' A nonzero speed is flagged on a slot that is CommonConsisted or Free, only
                    ' for slots 1 to 119 that are below number_of_slots. Example: a LOCO_SPD
                    ' giving speed 20 to slot 5 while its carried status is Free sets error_flag,
                    ' styles the cell and beeps.
                    If slots_msg(slot_number, slot_nr_counter).speed <> 0 And (slots_msg(slot_number, slot_nr_counter).status = SlotActivity.CommonConsisted Or slots_msg(slot_number, slot_nr_counter).status = SlotActivity.Free) And slot_number <> 0 And slot_number < 120 Then
                        If error_flag = False Then
                            error_flag = True
                        End If
                        ' The styled cell is at slot_col(slot_number) and column 0 of the grid.
                        cr = SlotGrid.GetCellRange(slot_col(slot_number), 0)
                        cr.Style = cs_speed
                        Beep()
                    End If
                End If
                ' Redraw is turned back on only in this branch, after the speed check.
                SlotGrid.Redraw = True
            Else
                ' Other message types can change any column of the slot, so the whole grid is
                ' refreshed.
                Call refresh_slotgrid()
            End If

        End If

    End Sub
End Class

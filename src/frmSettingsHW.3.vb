Option Explicit On

Imports System.IO.Ports
Imports QuaveTro.Loconet
Imports RailroadAccessories
Imports System.Windows
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports CommandStationSettings_HW
Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fills both option switch tables for one command station model: the grouped rows in
    ''' DCS_OPSW_logic and the raw switches in DCS_OPSW. Only "DCS50", "LocoPS", "DB150" and
    ''' "DCS100" match a case. Any other string matches nothing, so the tables, cmd_type and
    ''' NumberDCSLogic keep what an earlier call left. Only logic_number is cleared first, so a
    ''' switch this model leaves unlinked has no row; any other field a case does not write keeps
    ''' its previous value.
    ''' </summary>
    Public Sub command_station(ByVal type As String)
        ' Each call zeroes every switch's link first, so a switch that the chosen case leaves
        ' unlinked ends at 0 instead of keeping a row number from an earlier model. For example,
        ' after a DCS50 call switch 1 points at row 12. A later LocoPS call links nothing to
        ' switch 1, and only this loop brings it back to 0. The cases below write switches up to
        ' index 71 by literal index, so DCS_OPSW must have an index of at least 71.
        For i As Integer = 1 To ConstNumberOPSWDCS
            ' Zero can mean "no row" because logic rows are numbered from 1, and this method never
            ' fills index 0 of DCS_OPSW_logic.
            DCS_OPSW(i).logic_number = 0
        Next
        ' The name is compared with fixed literals, and DB150 and DCS100 share one branch. There
        ' is no Case Else, so a name that matches no literal runs nothing after the clearing loop
        ' above, and no error is raised.
        Select Case type
            ' This branch fills 21 rows. Four are headers (rows 1, 13, 15 and 19). Each of the
            ' other 17 gets its own variable and exactly one linked switch in the switch section
            ' below. No row is left without a switch, and no row has two.
            Case "DCS50"
                ' Logic rows are numbered from 1 in display order. Each non-header row is followed
                ' by a variable set to that same row number, and switches reach their row through
                ' that variable. If a row is inserted or moved, both the index and the variable
                ' must shift together.
                DCS_OPSW_logic(1).description = "System Setup"
                ' Header rows get no variable because no switch links to a header.
                DCS_OPSW_logic(1).data_type = data_type.header

                ' The row text says "Act as a command station", while its only linked switch,
                ' switch 2, reads "Act as a booster". The two strings are set separately, so
                ' editing one does not change the other.
                DCS_OPSW_logic(2).description = "Act as a command station"
                ' Combobox rows are the ones whose setting is named by a switch rather than by its
                ' own text. Here row 2 is fed by switch 2 alone.
                DCS_OPSW_logic(2).data_type = data_type.combobox
                ' This must equal the index used on the two lines above. DCS_OPSW(2).logic_number
                ' reads it further down, so it must be set before the switch section runs.
                DCS50Command = 2
                ' A bool row here has one switch with the same or nearly the same text. For
                ' example, row 3 and switch 3 both read "Booster is autoreversing".
                DCS_OPSW_logic(3).description = "Booster is autoreversing"
                DCS_OPSW_logic(3).data_type = data_type.bool
                DCS50Reverse = 3
                ' Row 4 links to switch 5, not switch 4. Logic row numbers follow display order
                ' and do not match switch numbers. Switch 4 has no text and stays unlinked.
                DCS_OPSW_logic(4).description = "No change allowed to Throttle ID, Vmax or Brake Rate"
                DCS_OPSW_logic(4).data_type = data_type.bool
                DCS50Throttle = 4
                DCS_OPSW_logic(5).description = "Function 3 is non-latching"
                DCS_OPSW_logic(5).data_type = data_type.bool
                DCS50Latching = 5
                DCS_OPSW_logic(6).description = "Automatic advance decoder assisted consists are disabled"
                DCS_OPSW_logic(6).data_type = data_type.bool
                DCS50Advanced = 6
                ' Row 7 is a combobox, yet only switch 18 links to it. That switch's text names
                ' both shutdown times, 1/8th and 1/2 second.
                DCS_OPSW_logic(7).description = "Extend booster short circuit shutdown time"
                DCS_OPSW_logic(7).data_type = data_type.combobox
                DCS50Extended = 7
                DCS_OPSW_logic(8).description = "Disable adress 0 or analog stretching for conventional locomotives"
                DCS_OPSW_logic(8).data_type = data_type.bool
                DCS50Analog = 8
                DCS_OPSW_logic(9).description = "Default type for NEW loco selections "
                DCS_OPSW_logic(9).data_type = data_type.combobox
                DCS50New = 9
                ' Row 10 links to switch 27. The DB150/DCS100 branch uses the same text and the
                ' same switch, but there the row is 11, because row numbers are set per model.
                DCS_OPSW_logic(10).description = "Disable normal switch commands to the track (Bushby bit)"
                DCS_OPSW_logic(10).data_type = data_type.bool
                DCS50Bushby = 10
                ' Row 11 links to switch 45, the highest-numbered switch that carries a link in
                ' this model.
                DCS_OPSW_logic(11).description = "Disable reply for switch state request"
                DCS_OPSW_logic(11).data_type = data_type.bool
                DCS50Replay = 11
                ' Row 12 is the last row in System Setup, yet it is fed by switch 1, the lowest
                ' switch number. This shows that display order and switch order are independent.
                DCS_OPSW_logic(12).description = "Number of Jump Ports"
                DCS_OPSW_logic(12).data_type = data_type.combobox
                DCS50jump = 12
                ' Slot Control holds a single row here, row 14. The DB150/DCS100 branch puts three
                ' rows under the same header.
                DCS_OPSW_logic(13).description = "Slot Control"
                DCS_OPSW_logic(13).data_type = data_type.header
                DCS_OPSW_logic(14).description = "Loco address purge"
                DCS_OPSW_logic(14).data_type = data_type.combobox
                DCS50Purge = 14
                ' The Power Up header is followed by rows 16 to 18. Switches 34, 28 and 43 feed
                ' them, in that order.
                DCS_OPSW_logic(15).description = "Power Up"
                DCS_OPSW_logic(15).data_type = data_type.header
                DCS_OPSW_logic(16).description = "Track power at power on"
                DCS_OPSW_logic(16).data_type = data_type.combobox
                DCS50power = 16
                DCS_OPSW_logic(17).description = "Disable interrogate command at power on"
                DCS_OPSW_logic(17).data_type = data_type.bool
                DCS50Interrogate = 17
                DCS_OPSW_logic(18).description = "Disable Loconet update of command station's track status"
                DCS_OPSW_logic(18).data_type = data_type.bool
                DCS50Track = 18
                ' The two Reset rows, 20 and 21, link to switches 36 and 39. The switches between
                ' them, 37 and 38, stay blank in this model.
                DCS_OPSW_logic(19).description = "Reset"
                DCS_OPSW_logic(19).data_type = data_type.header
                DCS_OPSW_logic(20).description = "Clear all mobile decoder & consist info"
                DCS_OPSW_logic(20).data_type = data_type.bool
                DCS50Clear = 20
                ' Row 21 reads "Reset DCS50 ..." while its switch, 39, reads "Return DCS50 ...".
                ' The wording differs because each string is written on its own.
                DCS_OPSW_logic(21).description = "Reset DCS50 to factory option switch settings"
                DCS_OPSW_logic(21).data_type = data_type.bool
                DCS50Reset = 21
                ' For this model the row count is the literal 21, the last row filled above.
                ' Adding a row means raising it too, or the extra row falls outside the count.
                NumberDCSLogic = 21
                ' cmd_type is set only after every logic row and variable for this model is in
                ' place.
                cmd_type = "DCS50"
                'Option Switches
                DCS_OPSW(1).description = "1 Jump Ports"
                ' The array index is the switch number, from 1 to 71. Index 0 is never written
                ' here, and every case walks all 71 switches.
                DCS_OPSW(1).def = True
                ' DCS50jump must already hold 12 here. It is assigned in the row section above, so
                ' moving the switch section ahead of it would link switch 1 to whatever the
                ' variable held before, such as the value from an earlier DCS50 call.
                DCS_OPSW(1).logic_number = DCS50jump
                DCS_OPSW(2).description = "Act as a booster"
                DCS_OPSW(2).def = True
                DCS_OPSW(2).logic_number = DCS50Command
                DCS_OPSW(3).description = "Booster is autoreversing"
                DCS_OPSW(3).def = True
                DCS_OPSW(3).logic_number = DCS50Reverse
                ' Blank switches still get both description and def written. This overwrites any
                ' text an earlier model left at this index. Their logic_number stays 0 from the
                ' clearing loop.
                DCS_OPSW(4).description = ""
                DCS_OPSW(4).def = False
                DCS_OPSW(5).description = "No change allowed to Throttle ID, Vmax or Brake Rate"
                DCS_OPSW(5).def = True
                DCS_OPSW(5).logic_number = DCS50Throttle
                DCS_OPSW(6).description = "Function 3 is non-latching"
                DCS_OPSW(6).def = True
                DCS_OPSW(6).logic_number = DCS50Latching
                DCS_OPSW(7).description = ""
                DCS_OPSW(7).def = False
                DCS_OPSW(8).description = ""
                DCS_OPSW(8).def = False
                DCS_OPSW(9).description = ""
                DCS_OPSW(9).def = False
                DCS_OPSW(10).description = ""
                DCS_OPSW(10).def = False
                DCS_OPSW(11).description = ""
                DCS_OPSW(11).def = False
                DCS_OPSW(12).description = ""
                DCS_OPSW(12).def = False
                DCS_OPSW(13).description = "Loco address purge time extend from 200 seconds to 600 seconds"
                DCS_OPSW(13).def = True
                DCS_OPSW(14).description = "Loco address purging is disabled"
                DCS_OPSW(14).def = True
                DCS_OPSW(15).description = "Purging will force a loco to Stop or 0 speed"
                DCS_OPSW(15).def = True
                ' Switches 13, 14 and 15 are all described, but only 15 gets a logic_number. It
                ' links to row 14, the "Loco address purge" combobox.
                DCS_OPSW(15).logic_number = DCS50Purge
                DCS_OPSW(16).description = ""
                DCS_OPSW(16).def = False
                DCS_OPSW(17).description = "Automatic advanced decoder assisted [FX] consists are disabled"
                DCS_OPSW(17).def = True
                DCS_OPSW(17).logic_number = DCS50Advanced
                DCS_OPSW(18).description = "Extend booster short circuit shutdown time from 1/8th to 1/2 second"
                DCS_OPSW(18).def = True
                DCS_OPSW(18).logic_number = DCS50Extended
                DCS_OPSW(19).description = ""
                DCS_OPSW(19).def = False
                DCS_OPSW(20).description = "Disable adress 0 or analog stretching for conventional locomotives"
                DCS_OPSW(20).def = True
                DCS_OPSW(20).logic_number = DCS50Analog
                DCS_OPSW(21).description = "Default type for NEW loco selections "
                DCS_OPSW(21).def = True
                DCS_OPSW(22).description = "Default type for NEW loco selections"
                DCS_OPSW(22).def = True
                DCS_OPSW(23).description = "Default type for NEW loco selections"
                DCS_OPSW(23).def = True
                ' Switches 21, 22 and 23 share the same description text, and only 23 links to the
                ' combobox row for new loco type.
                DCS_OPSW(23).logic_number = DCS50New
                DCS_OPSW(24).description = ""
                DCS_OPSW(24).def = False
                DCS_OPSW(25).description = ""
                DCS_OPSW(25).def = False
                DCS_OPSW(26).description = ""
                DCS_OPSW(26).def = False
                ' Switches 27 and 28 are adjacent but link to rows 10 and 17, which sit under
                ' different headers (System Setup and Power Up).
                DCS_OPSW(27).description = "Disable normal switch commands to the track (Bushby bit)"
                DCS_OPSW(27).def = True
                DCS_OPSW(27).logic_number = DCS50Bushby
                DCS_OPSW(28).description = "Disable interrogate commands at power on"
                DCS_OPSW(28).def = True
                DCS_OPSW(28).logic_number = DCS50Interrogate
                DCS_OPSW(29).description = ""
                DCS_OPSW(29).def = False
                DCS_OPSW(30).description = ""
                DCS_OPSW(30).def = False
                DCS_OPSW(31).description = ""
                DCS_OPSW(31).def = False
                DCS_OPSW(32).description = ""
                DCS_OPSW(32).def = False
                DCS_OPSW(33).description = "Allow track power to restore to prior state at power on"
                DCS_OPSW(33).def = True
                DCS_OPSW(34).description = "Allow track to power up to run state, it set to run prior to power on"
                DCS_OPSW(34).def = True
                ' Switch 33 has no logic_number. Only 34 links to the "Track power at power on"
                ' row.
                DCS_OPSW(34).logic_number = DCS50power
                DCS_OPSW(35).description = ""
                DCS_OPSW(35).def = False
                ' Links to row 20. In the DB150/DCS100 branch, switch 36 has extra warning text
                ' about clearing other switches; here it does not.
                DCS_OPSW(36).description = "Clear all mobile decoder & consist info"
                DCS_OPSW(36).def = True
                DCS_OPSW(36).logic_number = DCS50Clear
                DCS_OPSW(37).description = ""
                DCS_OPSW(37).def = False
                DCS_OPSW(38).description = ""
                DCS_OPSW(38).def = False
                DCS_OPSW(39).description = "Return DCS50 to factory option switch settings"
                DCS_OPSW(39).def = True
                DCS_OPSW(39).logic_number = DCS50Reset
                DCS_OPSW(40).description = ""
                DCS_OPSW(40).def = False
                DCS_OPSW(41).description = ""
                DCS_OPSW(41).def = False
                DCS_OPSW(42).description = ""
                DCS_OPSW(42).def = False
                ' Switch 43 links to row 18, the last row under Power Up. The DB150/DCS100 branch
                ' links the same switch to its own track-status row, 27.
                DCS_OPSW(43).description = "Disable Loconet update of command station's track status"
                DCS_OPSW(43).def = True
                DCS_OPSW(43).logic_number = DCS50Track
                DCS_OPSW(44).description = ""
                DCS_OPSW(44).def = False
                ' After this switch, nothing from 46 to 71 gets a link in this model, so all of
                ' those keep logic_number 0 from the loop.
                DCS_OPSW(45).description = "Disable reply for switch state request"
                DCS_OPSW(45).def = True
                DCS_OPSW(45).logic_number = DCS50Replay
                DCS_OPSW(46).description = ""
                DCS_OPSW(46).def = False
                DCS_OPSW(47).description = ""
                DCS_OPSW(47).def = False
                DCS_OPSW(48).description = ""
                DCS_OPSW(48).def = False
                DCS_OPSW(49).description = ""
                DCS_OPSW(49).def = False
                DCS_OPSW(50).description = ""
                DCS_OPSW(50).def = False
                DCS_OPSW(51).description = ""
                DCS_OPSW(51).def = False
                DCS_OPSW(52).description = ""
                DCS_OPSW(52).def = False
                DCS_OPSW(53).description = ""
                DCS_OPSW(53).def = False
                DCS_OPSW(54).description = ""
                DCS_OPSW(54).def = False
                DCS_OPSW(55).description = ""
                DCS_OPSW(56).def = False
                DCS_OPSW(57).description = ""
                DCS_OPSW(57).def = False
                DCS_OPSW(58).description = ""
                DCS_OPSW(58).def = False
                ' Switches 59 to 61 are the only described switches here with def False. None of
                ' them links to a logic row.
                DCS_OPSW(59).description = "Command Station Type"
                ' Only switches 59 to 61 have text with def False. Their def value is therefore no
                ' guide to whether a switch is described.
                DCS_OPSW(59).def = False
                DCS_OPSW(60).description = "Command Station Type"
                DCS_OPSW(60).def = False
                DCS_OPSW(61).description = "Command Station Type"
                DCS_OPSW(61).def = False
                DCS_OPSW(62).description = ""
                DCS_OPSW(62).def = False
                DCS_OPSW(63).description = ""
                DCS_OPSW(63).def = False
                DCS_OPSW(64).description = ""
                DCS_OPSW(64).def = False
                DCS_OPSW(65).description = ""
                DCS_OPSW(65).def = False
                DCS_OPSW(66).description = ""
                DCS_OPSW(66).def = False
                DCS_OPSW(67).description = ""
                DCS_OPSW(67).def = False
                DCS_OPSW(68).description = ""
                DCS_OPSW(68).def = False
                DCS_OPSW(69).description = ""
                DCS_OPSW(69).def = False
                DCS_OPSW(70).description = ""
                DCS_OPSW(70).def = False
                DCS_OPSW(71).description = ""
                DCS_OPSW(71).def = False
            ' This model fills only logic rows 1 to 7, with one header at row 1 and another at row
            ' 6.
            Case "LocoPS"
                ' Rows 1 to 7 are rewritten with the LocoPS layout. Rows 8 and above keep whatever
                ' an earlier DCS50 or DB150/DCS100 call wrote. Only NumberDCSLogic, set to 7
                ' below, marks where this model's rows end.
                DCS_OPSW_logic(1).description = "System Setup"
                DCS_OPSW_logic(1).data_type = data_type.header
                DCS_OPSW_logic(2).description = "Act as a command station"
                DCS_OPSW_logic(2).data_type = data_type.combobox
                ' LocoPSCommand gets 2, the same row number that DCS50Command and DCS100Command
                ' get. Each model keeps its own variable, and no other branch here writes
                ' LocoPSCommand, so a call for another model leaves it unchanged.
                LocoPSCommand = 2
                ' The same "Command station master mode" text sits at row 4 in the DB150/DCS100
                ' layout. In both models switch 5 links to it.
                DCS_OPSW_logic(3).description = "Command station master mode"
                DCS_OPSW_logic(3).data_type = data_type.bool
                LocoPSMaster = 3
                ' Here the purge and new-loco rows sit directly under System Setup, with no Slot
                ' Control header. Both are comboboxes, fed by switches 14 and 23.
                DCS_OPSW_logic(4).description = "Loco address purge"
                DCS_OPSW_logic(4).data_type = data_type.combobox
                LocoPSPurge = 4
                DCS_OPSW_logic(5).description = "Default type for NEW loco selections"
                DCS_OPSW_logic(5).data_type = data_type.combobox
                LocoPSNew = 5

                ' Power Up is the second and last header for this model. Its single row, row 7, is
                ' fed by switch 34.
                DCS_OPSW_logic(6).description = "Power Up"
                DCS_OPSW_logic(6).data_type = data_type.header
                DCS_OPSW_logic(7).description = "Track power at power on"
                DCS_OPSW_logic(7).data_type = data_type.combobox
                LocoPSPower = 7
                ' As in the DCS50 case, the count is the literal last row filled above.
                NumberDCSLogic = 7
                ' As in DCS50, cmd_type equals the name passed in, and it is written between the
                ' row section and the switch section.
                cmd_type = "LocoPS"
                ' Most switches for this model are blank with def False. Only 4, 5, 13, 14, 22,
                ' 23, 33 and 34 carry text.
                DCS_OPSW(1).description = ""
                ' Switches 1 to 3 are blanked and unlinked here. After a DCS50 or DB150/DCS100
                ' call they held text such as "Act as a booster", which this overwrites.
                DCS_OPSW(1).def = False
                DCS_OPSW(2).description = ""
                DCS_OPSW(2).def = False
                DCS_OPSW(3).description = ""
                DCS_OPSW(3).def = False
                ' Switch 4 links to row 2 in this model, whereas DCS50 and DB150/DCS100 use switch
                ' 2 for their row 2. After command_station("LocoPS"), DCS_OPSW(4).logic_number is
                ' 2 and DCS_OPSW_logic(2).description is "Act as a command station".
                DCS_OPSW(4).description = "Programmer mode only"
                DCS_OPSW(4).def = True
                DCS_OPSW(4).logic_number = LocoPSCommand
                DCS_OPSW(5).description = "Command station master mode"
                DCS_OPSW(5).def = True
                DCS_OPSW(5).logic_number = LocoPSMaster
                DCS_OPSW(6).description = ""
                DCS_OPSW(6).def = False
                DCS_OPSW(7).description = ""
                DCS_OPSW(7).def = False
                DCS_OPSW(8).description = ""
                DCS_OPSW(8).def = False
                DCS_OPSW(9).description = ""
                DCS_OPSW(9).def = False
                DCS_OPSW(10).description = ""
                DCS_OPSW(10).def = False
                DCS_OPSW(11).description = ""
                DCS_OPSW(11).def = False
                DCS_OPSW(12).description = ""
                DCS_OPSW(12).def = False
                DCS_OPSW(13).description = "Raise loco address purge time to 600 seconds"
                DCS_OPSW(13).def = True
                DCS_OPSW(14).description = "Disable loco address purging"
                DCS_OPSW(14).def = True
                ' Switch 13 has no link. Switch 14 alone points at the purge combobox, row 4.
                DCS_OPSW(14).logic_number = LocoPSPurge
                DCS_OPSW(15).description = ""
                DCS_OPSW(15).def = False
                DCS_OPSW(16).description = ""
                DCS_OPSW(16).def = False
                DCS_OPSW(17).description = ""
                DCS_OPSW(17).def = False
                DCS_OPSW(18).description = ""
                DCS_OPSW(18).def = False
                DCS_OPSW(19).description = ""
                DCS_OPSW(19).def = False
                DCS_OPSW(20).description = ""
                DCS_OPSW(20).def = False
                DCS_OPSW(21).description = ""
                DCS_OPSW(21).def = False
                DCS_OPSW(22).description = "Global default for new loco: 28 step"
                DCS_OPSW(22).def = True
                DCS_OPSW(23).description = "Global default for new loco: 14 step"
                DCS_OPSW(23).def = True
                ' Switch 22 has no link. Switch 23 alone points at the new loco combobox, row 5.
                DCS_OPSW(23).logic_number = LocoPSNew
                DCS_OPSW(24).description = ""
                DCS_OPSW(24).def = False
                DCS_OPSW(25).description = ""
                DCS_OPSW(25).def = False
                DCS_OPSW(26).description = ""
                DCS_OPSW(26).def = False
                DCS_OPSW(27).description = ""
                DCS_OPSW(27).def = False
                DCS_OPSW(28).description = ""
                DCS_OPSW(28).def = False
                DCS_OPSW(29).description = ""
                DCS_OPSW(29).def = False
                DCS_OPSW(30).description = ""
                DCS_OPSW(30).def = False
                DCS_OPSW(31).description = ""
                DCS_OPSW(31).def = False
                DCS_OPSW(32).description = ""
                DCS_OPSW(32).def = False
                DCS_OPSW(33).description = "Restore tack power to priror state an power on"
                DCS_OPSW(33).def = True
                DCS_OPSW(34).description = "Allow track to power up to run state"
                DCS_OPSW(34).def = True
                ' Switch 33 has no link. Switch 34 alone points at the power-on combobox, row 7.
                DCS_OPSW(34).logic_number = LocoPSPower
                ' From here to the end of the branch every described switch is blank with def
                ' False. That leaves switch 34 as the highest linked switch for LocoPS.
                DCS_OPSW(35).description = ""
                DCS_OPSW(35).def = False
                DCS_OPSW(36).description = ""
                DCS_OPSW(36).def = False
                DCS_OPSW(37).description = ""
                DCS_OPSW(37).def = False
                DCS_OPSW(38).description = ""
                DCS_OPSW(38).def = False
                DCS_OPSW(39).description = ""
                DCS_OPSW(39).def = False
                DCS_OPSW(40).description = ""
                DCS_OPSW(40).def = False
                DCS_OPSW(41).description = ""
                DCS_OPSW(41).def = False
                DCS_OPSW(42).description = ""
                DCS_OPSW(42).def = False
                DCS_OPSW(43).description = ""
                DCS_OPSW(43).def = False
                DCS_OPSW(44).description = ""
                DCS_OPSW(44).def = False
                DCS_OPSW(45).description = ""
                DCS_OPSW(45).def = False
                DCS_OPSW(46).description = ""
                DCS_OPSW(46).def = False
                DCS_OPSW(47).description = ""
                DCS_OPSW(47).def = False
                DCS_OPSW(48).description = ""
                DCS_OPSW(48).def = False
                DCS_OPSW(49).description = ""
                DCS_OPSW(49).def = False
                DCS_OPSW(50).description = ""
                DCS_OPSW(50).def = False
                DCS_OPSW(51).description = ""
                DCS_OPSW(51).def = False
                DCS_OPSW(52).description = ""
                DCS_OPSW(52).def = False
                DCS_OPSW(53).description = ""
                DCS_OPSW(53).def = False
                DCS_OPSW(54).description = ""
                DCS_OPSW(54).def = False
                DCS_OPSW(55).description = ""
                DCS_OPSW(56).def = False
                DCS_OPSW(57).description = ""
                DCS_OPSW(57).def = False
                DCS_OPSW(58).description = ""
                DCS_OPSW(58).def = False
                ' Switches 59 to 61 are blank here, while the DCS50 and DB150/DCS100 branches give
                ' them the text "Command Station Type".
                DCS_OPSW(59).description = ""
                DCS_OPSW(59).def = False
                DCS_OPSW(60).description = ""
                DCS_OPSW(60).def = False
                DCS_OPSW(61).description = ""
                DCS_OPSW(61).def = False
                DCS_OPSW(62).description = ""
                DCS_OPSW(62).def = False
                DCS_OPSW(63).description = ""
                DCS_OPSW(63).def = False
                DCS_OPSW(64).description = ""
                DCS_OPSW(64).def = False
                DCS_OPSW(65).description = ""
                DCS_OPSW(65).def = False
                DCS_OPSW(66).description = ""
                DCS_OPSW(66).def = False
                DCS_OPSW(67).description = ""
                DCS_OPSW(67).def = False
                DCS_OPSW(68).description = ""
                DCS_OPSW(68).def = False
                DCS_OPSW(69).description = ""
                DCS_OPSW(69).def = False
                DCS_OPSW(70).description = ""
                DCS_OPSW(70).def = False
                DCS_OPSW(71).description = ""
                DCS_OPSW(71).def = False

            ' Both model names fill identical tables and share the DCS100 variables.
            Case "DB150", "DCS100"
                ' This model has the most logic rows, 1 to 32, in five header groups: System
                ' Setup, Slot Control, Trinary Format, Power Up and Reset.
                DCS_OPSW_logic(1).description = "System Setup"
                ' This branch assigns only the DCS100 row variables. The DCS50 and LocoPS
                ' variables keep whatever earlier calls gave them.
                DCS_OPSW_logic(1).data_type = data_type.header
                DCS_OPSW_logic(2).description = "Act as a command station"
                DCS_OPSW_logic(2).data_type = data_type.combobox
                DCS100Command = 2
                DCS_OPSW_logic(3).description = "Booster is autoreversing"
                DCS_OPSW_logic(3).data_type = data_type.bool
                DCS100Reverse = 3
                ' Row 4 links to switch 5. LocoPS puts the same text at row 3 and also links it
                ' from switch 5.
                DCS_OPSW_logic(4).description = "Command station master mode"
                DCS_OPSW_logic(4).data_type = data_type.bool
                DCS100Master = 4
                DCS_OPSW_logic(5).description = "Automatic advance decoder assisted consists are disabled"
                DCS_OPSW_logic(5).data_type = data_type.bool
                DCS100Advanced = 5
                DCS_OPSW_logic(6).description = "Extend booster short circuit shutdown time"
                DCS_OPSW_logic(6).data_type = data_type.combobox
                DCS100Extended = 6
                DCS_OPSW_logic(7).description = "Disable adress 0 or analog stretching for conventional locomotives"
                DCS_OPSW_logic(7).data_type = data_type.bool
                DCS100Analog = 7
                DCS_OPSW_logic(8).description = "Default type for NEW loco selections "
                DCS_OPSW_logic(8).data_type = data_type.combobox
                DCS100New = 8
                ' The aliasing and routes rows, 9 and 10, link to switches 25 and 26. DCS50 has no
                ' rows for them, and switches 25 and 26 are blank there.
                DCS_OPSW_logic(9).description = "Disable aliasing"
                DCS_OPSW_logic(9).data_type = data_type.bool
                DCS100Alias = 9
                DCS_OPSW_logic(10).description = "Enable routes"
                DCS_OPSW_logic(10).data_type = data_type.bool
                DCS100Routes = 10
                DCS_OPSW_logic(11).description = "Disable normal switch commands to the track (Bushby bit)"
                DCS_OPSW_logic(11).data_type = data_type.bool
                DCS100Bushby = 11
                ' Row 12 is fed by switch 31, which sits under System Setup even though its switch
                ' number falls among the Power Up switches.
                DCS_OPSW_logic(12).description = "Meter route/switch outputrate when not trinary"
                DCS_OPSW_logic(12).data_type = data_type.bool
                DCS100Meter = 12
                ' Row 13 links to switch 47, the highest-numbered linked switch in this branch.
                DCS_OPSW_logic(13).description = "Programming track braking"
                DCS_OPSW_logic(13).data_type = data_type.bool
                DCS100Brack = 13
                ' Row 14 links to switch 41. The three adjacent switches 41 to 43 feed rows in
                ' three different header groups (rows 14, 18 and 27).
                DCS_OPSW_logic(14).description = "Diagnostic click when valid locont message"
                DCS_OPSW_logic(14).data_type = data_type.bool
                DCS100Diagnostic = 14
                DCS_OPSW_logic(15).description = "Slot Control"
                DCS_OPSW_logic(15).data_type = data_type.header
                DCS_OPSW_logic(16).description = "Number of slots"
                DCS_OPSW_logic(16).data_type = data_type.combobox
                DCS100Slot = 16
                DCS_OPSW_logic(17).description = "Loco address purge"
                DCS_OPSW_logic(17).data_type = data_type.combobox
                DCS100Purge = 17
                ' Row 18 links to switch 42. The Slot Control group is therefore fed by switches
                ' 44, 15 and 42, for rows 16, 17 and 18.
                DCS_OPSW_logic(18).description = "Disable 3 Beeps when loco adress is purged"
                DCS_OPSW_logic(18).data_type = data_type.bool
                DCS100Beep = 18
                ' The Trinary Format rows 20 to 23 take switches 9 to 12 in the same order. This
                ' is the one group where rows and switches run in step.
                DCS_OPSW_logic(19).description = "Trinary Format"
                DCS_OPSW_logic(19).data_type = data_type.header
                DCS_OPSW_logic(20).description = "Allow Motorola trinary format format"
                DCS_OPSW_logic(20).data_type = data_type.bool
                DCS100Trinary = 20
                ' This text names switch 9 by number. Switch 9 is the one linked to DCS100Trinary
                ' below, so renumbering that switch means editing this text and the descriptions
                ' of switches 10 and 11.
                DCS_OPSW_logic(21).description = "Expand trinary switch echo format to 1-256 when OPSW 9 = T"
                DCS_OPSW_logic(21).data_type = data_type.bool
                DCS100TrinaryExt = 21
                DCS_OPSW_logic(22).description = "Make trinary switches long duration "
                DCS_OPSW_logic(22).data_type = data_type.bool
                DCS100TrinarySw = 22
                DCS_OPSW_logic(23).description = "Motorola trinyry AC decoder allowed"
                DCS_OPSW_logic(23).data_type = data_type.bool
                DCS100Motorola = 23
                ' The Power Up rows 25 to 27 link to switches 34, 28 and 43. These are the same
                ' switches DCS50 uses for its rows 16 to 18.
                DCS_OPSW_logic(24).description = "Power Up"
                DCS_OPSW_logic(24).data_type = data_type.header
                DCS_OPSW_logic(25).description = "Track power at power on"
                DCS_OPSW_logic(25).data_type = data_type.combobox
                DCS100power = 25
                DCS_OPSW_logic(26).description = "Disable interrogate command at power on"
                DCS_OPSW_logic(26).data_type = data_type.bool
                DCS100Interrogate = 26
                DCS_OPSW_logic(27).description = "Disable Loconet update of command station's track status"
                DCS_OPSW_logic(27).data_type = data_type.bool
                DCS100Track = 27
                ' The Reset rows 29 to 32 link to switches 36 to 39 in order.
                DCS_OPSW_logic(28).description = "Reset"
                DCS_OPSW_logic(28).data_type = data_type.header
                DCS_OPSW_logic(29).description = "Clear all mobile decoder & consist info"
                DCS_OPSW_logic(29).data_type = data_type.bool
                DCS100Clear = 29
                DCS_OPSW_logic(30).description = "Clear all routes"
                DCS_OPSW_logic(30).data_type = data_type.bool
                DCS100ClearRoutes = 30
                DCS_OPSW_logic(31).description = "Clear the loco roster"
                DCS_OPSW_logic(31).data_type = data_type.bool
                DCS100ClearLoco = 31
                DCS_OPSW_logic(32).description = "Clear all internal memory states"
                DCS_OPSW_logic(32).data_type = data_type.bool
                DCS100Reset = 32
                ' The count comes from ConstNumberDCSLogic, which equals the 32 rows filled above.
                NumberDCSLogic = ConstNumberDCSLogic
                ' cmd_type is "DCS100" even when the caller passed "DB150", so code that reads
                ' cmd_type cannot tell the two apart.
                cmd_type = "DCS100"

                ' Switch 1 is blanked here, which removes the "1 Jump Ports" text and the link
                ' DCS50 writes at this index.
                DCS_OPSW(1).description = ""
                DCS_OPSW(1).def = False
                ' After command_station("DB150"), DCS_OPSW(2).logic_number is 2, and
                ' DCS_OPSW_logic(2) is the "Act as a command station" combobox. A "DCS100" call
                ' gives exactly the same result.
                DCS_OPSW(2).description = "Act as a booster"
                DCS_OPSW(2).def = True
                DCS_OPSW(2).logic_number = DCS100Command
                DCS_OPSW(3).description = "Booster is autoreversing"
                DCS_OPSW(3).def = True
                DCS_OPSW(3).logic_number = DCS100Reverse
                DCS_OPSW(4).description = ""
                DCS_OPSW(4).def = False
                DCS_OPSW(5).description = "Command station master mode"
                DCS_OPSW(5).def = True
                DCS_OPSW(5).logic_number = DCS100Master
                DCS_OPSW(6).description = ""
                DCS_OPSW(6).def = False
                DCS_OPSW(7).description = ""
                DCS_OPSW(7).def = False
                DCS_OPSW(8).description = ""
                DCS_OPSW(8).def = False
                ' Switches 10 and 11 describe themselves in terms of this switch, and each links
                ' to its own trinary row.
                DCS_OPSW(9).description = "Allow Motorola trinary switch packed command echo for switches 1-256"
                DCS_OPSW(9).def = True
                DCS_OPSW(9).logic_number = DCS100Trinary
                DCS_OPSW(10).description = "Expand trinary switch echo format to 1-256 when OPSW9 = c"
                DCS_OPSW(10).def = True
                DCS_OPSW(10).logic_number = DCS100TrinaryExt
                DCS_OPSW(11).description = "Make trinary switches long duration when OPSW9 = c"
                DCS_OPSW(11).def = True
                DCS_OPSW(11).logic_number = DCS100TrinarySw
                DCS_OPSW(12).description = "Motorola trinyry AC decoder allowed"
                DCS_OPSW(12).def = True
                DCS_OPSW(12).logic_number = DCS100Motorola
                ' The purge switches 13 to 15 follow the DCS50 pattern: all three are described,
                ' and only 15 is linked, here to row 17.
                DCS_OPSW(13).description = "Loco address purge time extend from 200 seconds to 600 seconds"
                DCS_OPSW(13).def = True
                DCS_OPSW(14).description = "Loco address purging is disabled"
                DCS_OPSW(14).def = True
                DCS_OPSW(15).description = "Purging will force a loco to Stop or 0 speed"
                DCS_OPSW(15).def = True
                DCS_OPSW(15).logic_number = DCS100Purge
                DCS_OPSW(16).description = ""
                DCS_OPSW(16).def = False
                DCS_OPSW(17).description = "Automatic advanced decoder assisted [FX] consists are disabled"
                DCS_OPSW(17).def = True
                DCS_OPSW(17).logic_number = DCS100Advanced
                DCS_OPSW(18).description = "Extend booster short circuit shutdown time from 1/8th to 1/2 second"
                DCS_OPSW(18).def = True
                DCS_OPSW(18).logic_number = DCS100Extended
                DCS_OPSW(19).description = ""
                DCS_OPSW(19).def = False
                DCS_OPSW(20).description = "Disable adress 0 or analog stretching for conventional locomotives"
                DCS_OPSW(20).def = True
                DCS_OPSW(20).logic_number = DCS100Analog
                ' Switches 21 to 23 again share the new-loco text. Only 23 links, here to row 8.
                DCS_OPSW(21).description = "Default type for NEW loco selections "
                DCS_OPSW(21).def = True
                DCS_OPSW(22).description = "Default type for NEW loco selections"
                DCS_OPSW(22).def = True
                DCS_OPSW(23).description = "Default type for NEW loco selections"
                DCS_OPSW(23).def = True
                DCS_OPSW(23).logic_number = DCS100New
                DCS_OPSW(24).description = ""
                DCS_OPSW(24).def = False
                ' The aliasing and routes switches have links only in this branch. The other two
                ' models leave switches 25 and 26 blank.
                DCS_OPSW(25).description = "Disable aliasing"
                DCS_OPSW(25).def = True
                DCS_OPSW(25).logic_number = DCS100Alias
                DCS_OPSW(26).description = "Enable routes"
                DCS_OPSW(26).def = True
                DCS_OPSW(26).logic_number = DCS100Routes
                DCS_OPSW(27).description = "Disable normal switch commands to the track (Bushby bit)"
                DCS_OPSW(27).def = True
                DCS_OPSW(27).logic_number = DCS100Bushby
                DCS_OPSW(28).description = "Disable interrogate commands at power on"
                DCS_OPSW(28).def = True
                DCS_OPSW(28).logic_number = DCS100Interrogate
                DCS_OPSW(29).description = ""
                DCS_OPSW(29).def = False
                DCS_OPSW(30).description = ""
                DCS_OPSW(30).def = False
                DCS_OPSW(31).description = "Meter route/switch output rate when not trinary"
                DCS_OPSW(31).def = True
                DCS_OPSW(31).logic_number = DCS100Meter
                DCS_OPSW(32).description = ""
                DCS_OPSW(32).def = False
                ' Switch 33 has text but no link, as in the other branches. Switch 34 links to row
                ' 25.
                DCS_OPSW(33).description = "Allow track power to restore to prior state at power on"
                DCS_OPSW(33).def = True
                DCS_OPSW(34).description = "Allow track to power up to run state, it set to run prior to power on"
                DCS_OPSW(34).def = True
                DCS_OPSW(34).logic_number = DCS100power
                DCS_OPSW(35).description = ""
                DCS_OPSW(35).def = False
                ' The description text itself warns that setting this switch clears other option
                ' switches. The same warning appears on switch 39.
                DCS_OPSW(36).description = "Clear all mobile decoder & consist info (will clear other OPSW!)"
                DCS_OPSW(36).def = True
                DCS_OPSW(36).logic_number = DCS100Clear
                ' The route and roster clears, switches 37 and 38, link to rows 30 and 31. In
                ' DCS50 both switches are blank.
                DCS_OPSW(37).description = "Clear all routes"
                DCS_OPSW(37).def = True
                DCS_OPSW(37).logic_number = DCS100ClearRoutes
                DCS_OPSW(38).description = "Clear the loco roster"
                DCS_OPSW(38).def = True
                DCS_OPSW(38).logic_number = DCS100ClearLoco
                DCS_OPSW(39).description = "Clear all internal memory states (will clear other OPSW!)"
                DCS_OPSW(39).def = True
                DCS_OPSW(39).logic_number = DCS100Reset
                DCS_OPSW(40).description = ""
                DCS_OPSW(40).def = False
                DCS_OPSW(41).description = "Diagnostic click when valid loconet message"
                DCS_OPSW(41).def = True
                DCS_OPSW(41).logic_number = DCS100Diagnostic
                DCS_OPSW(42).description = "Disable 3 Beeps when loco adress is purged"
                DCS_OPSW(42).def = True
                DCS_OPSW(42).logic_number = DCS100Beep
                DCS_OPSW(43).description = "Disable Loconet update of command station's track status"
                DCS_OPSW(43).def = True
                DCS_OPSW(43).logic_number = DCS100Track
                ' This single switch carries the "Number of slots" combobox, row 16. Its text
                ' gives the two choices as 23 and 119 slots.
                DCS_OPSW(44).description = "Expand to 119 Slots instead of 23 Slots"
                DCS_OPSW(44).def = True
                DCS_OPSW(44).logic_number = DCS100Slot
                DCS_OPSW(45).description = "Disable reply for switch state request"
                DCS_OPSW(45).def = True
                DCS_OPSW(46).description = ""
                DCS_OPSW(46).def = False
                ' Switch 47 links to row 13. It is the last switch in this branch with both text
                ' and a link.
                DCS_OPSW(47).description = "Programming track braking"
                DCS_OPSW(47).def = True
                DCS_OPSW(47).logic_number = DCS100Brack
                DCS_OPSW(48).description = ""
                DCS_OPSW(48).def = False
                DCS_OPSW(49).description = ""
                DCS_OPSW(49).def = False
                DCS_OPSW(50).description = ""
                DCS_OPSW(50).def = False
                DCS_OPSW(51).description = ""
                DCS_OPSW(51).def = False
                DCS_OPSW(52).description = ""
                DCS_OPSW(52).def = False
                DCS_OPSW(53).description = ""
                DCS_OPSW(53).def = False
                DCS_OPSW(54).description = ""
                DCS_OPSW(54).def = False
                DCS_OPSW(55).description = ""
                DCS_OPSW(56).def = False
                DCS_OPSW(57).description = ""
                DCS_OPSW(57).def = False
                DCS_OPSW(58).description = ""
                DCS_OPSW(58).def = False
                ' As in DCS50, switches 59 to 61 have text with def False and no link.
                DCS_OPSW(59).description = "Command Station Type"
                DCS_OPSW(59).def = False
                DCS_OPSW(60).description = "Command Station Type"
                DCS_OPSW(60).def = False
                DCS_OPSW(61).description = "Command Station Type"
                DCS_OPSW(61).def = False
                DCS_OPSW(62).description = ""
                DCS_OPSW(62).def = False
                DCS_OPSW(63).description = ""
                DCS_OPSW(63).def = False
                DCS_OPSW(64).description = ""
                DCS_OPSW(64).def = False
                DCS_OPSW(65).description = ""
                DCS_OPSW(65).def = False
                DCS_OPSW(66).description = ""
                DCS_OPSW(66).def = False
                DCS_OPSW(67).description = ""
                DCS_OPSW(67).def = False
                DCS_OPSW(68).description = ""
                DCS_OPSW(68).def = False
                DCS_OPSW(69).description = ""
                DCS_OPSW(69).def = False
                DCS_OPSW(70).description = ""
                DCS_OPSW(70).def = False
                ' This is the last write of the branch. Nothing follows End Select, so the method
                ' ends with the chosen model's tables and cmd_type in place.
                DCS_OPSW(71).description = ""
                DCS_OPSW(71).def = False
        End Select


    End Sub
End Class

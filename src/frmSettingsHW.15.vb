' Manages default option-switch settings for the attached boards, keeping them in
' HKEY_CURRENT_USER under Software\Loconet-Checker. The DS64 compare handler reads the saved
' default strings, puts differing logic values into DS64_Grid and fills the DS64 default arrays.
' The PM, SE and BDL Set Default handlers copy their default arrays into the working OPSW arrays
' and then call that board type's write-modified handler. The SE save handler writes the values in
' the format that the compare parser reads. DCS_default turns one DCS grid cell into default
' switch states.
Option Explicit On
Imports Microsoft.Win32

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

#Region "DigibasisDefault DS64"
    ''' <summary>
    ''' The handler does something only when the key exists and ds64_ops_logic is True. It then
    ''' fills three default stores per board from the registry: the logic values, the route slots
    ''' and the OPSW states. Differing logic values are written into the grid. It sets result when
    ''' at least one cell changed, and then locks the grid so Set Default can apply the loaded
    ''' defaults.
    ''' </summary>
    Private Sub ButtonDS64CompareWithDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDS64CompareWithDefault.Click
        Dim result As Boolean = False
        Dim i, j, tmp As Short
        Dim idx_value1 As Integer
        Dim ds64_get_idx As String
        Dim ds64_get_logic As String
        Dim s, value, value2 As String
        Dim destr_pos As Short
        Dim delstr As String
        Dim idx As Integer

        ' The key is opened writable, but this handler only reads from it.
        Dim ks As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_DS64", True)
        If ks Is Nothing Then
            ' No settings saved!
            MessageBox.Show("No defaults saved!", "Compare DS64-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ds64_ops_logic = True Then
            ' Dont redraw!
            DS64_Grid.Redraw = False

            ' DS64 logic
            For i = 1 To Number_of_DS64
                ' A missing value comes back as Nothing, and VB treats Nothing = "" as True, so an
                ' absent entry shows the warning too.
                ds64_get_logic = ks.GetValue("DS64_Logic" & ds64_boards(i).number)
                If ds64_get_logic = "" Then
                    MessageBox.Show("No defaults saved for Easy-Mode!", "Compare DS64-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' The jump skips all remaining parsing, but the code at ExitCompare still
                    ' restores Redraw and closes the key.
                    GoTo ExitCompare
                End If
                For j = 1 To ConstNumberDS64Logic
                    ' Every field, including the last one, must end with ";". Otherwise IndexOf
                    ' returns -1 and Remove throws. For example, "1;0;" with two fields gives s =
                    ' "1" and the remainder "0;", and then s = "0".
                    destr_pos = ds64_get_logic.IndexOf(";")
                    s = ds64_get_logic.Remove(destr_pos, ds64_get_logic.Length - destr_pos)

                    ' The cut is skipped on the last field, so the trailing ";" is left in place.
                    ' The string is not used again after that.
                    If j <> ConstNumberDS64Logic Then
                        ds64_get_logic = ds64_get_logic.Remove(0, destr_pos + 1)
                    End If
                    DS64_OPSW_logic_default(i, j) = s
                    ' The second index is the board position i+1, the same number the lock loop
                    ' below passes to Cols(1+j). The first index places logic field j from 3
                    ' onward.
                    If DS64_Grid.Item(j + 2, i + 1) <> DS64_OPSW_logic_default(i, j) Then
                        DS64_Grid.Item(j + 2, i + 1) = DS64_OPSW_logic_default(i, j)
                        result = True
                        ' This passes the cell position plus the logic index j, in the same way
                        ' DCS_default receives (y, x, z).
                        DS64_default(j + 2, i + 1, j)
                    End If
                Next

                'DS64 binary
                For j = 0 To 7
                    ' Each route value holds "value;status;" pairs, every field ending in ";", as
                    ' saved: pairs 2k-1 and 2k fill value1/status1 and value2/status2 of slot
                    ' j*4+16+k-1; for j=2 pairs 3 and 4 go to slot 25. Pairs past the eighth are
                    ' read but not stored.
                    ds64_get_idx = ks.GetValue("DS64" & ds64_boards(i).number & "_R" & j)
                    ' idx counts value/status pairs. For a missing value, value2 is Nothing, Not
                    ' (Nothing = "") is False, and the loop is skipped.
                    idx = 0
                    value2 = ds64_get_idx
                    Do While Not value2 = ""
                        idx += 1
                        destr_pos = value2.IndexOf(";")
                        ' The text before the first ";" is converted implicitly to Integer, so a
                        ' non-numeric field throws here.
                        idx_value1 = value2.Substring(0, destr_pos)
                        value2 = value2.Remove(0, destr_pos + 1)
                        destr_pos = value2.IndexOf(";")
                        value = value2.Substring(0, destr_pos)
                        value2 = value2.Remove(0, destr_pos + 1)
                        ' Worked example: idx 3 gives tmp = 1, so for j = 0 the pair goes to
                        ' value1/status1 of slot 17. idx 4 fills value2/status2 of the same slot.
                        tmp = (idx - 1) \ 2
                        Select Case idx
                            Case 1, 3, 5, 7
                                DS64Idx_default(i, (j * 4) + 16 + tmp).value1 = idx_value1
                                DS64Idx_default(i, (j * 4) + 16 + tmp).status1 = CInt(value)
                            Case 2, 4, 6, 8
                                DS64Idx_default(i, (j * 4) + 16 + tmp).value2 = idx_value1
                                DS64Idx_default(i, (j * 4) + 16 + tmp).status2 = CInt(value)
                        End Select
                    Loop
                Next
            Next

            ' ops of DS64's
            For i = 1 To Number_of_DS64
                ' This has the same ";"-terminated format as the logic string, with
                ' ConstNumberOPSWDS64 fields per board.
                s = ks.GetValue("DS64" & ds64_boards(i).number)

                For j = 1 To ConstNumberOPSWDS64
                    destr_pos = s.IndexOf(";")
                    delstr = s.Remove(destr_pos, s.Length - destr_pos)
                    If j <> ConstNumberOPSWDS64 Then
                        s = s.Remove(0, destr_pos + 1)
                    End If
                    DS64_OPSW_default(i, j).state = CInt(delstr)
                    ' The loaded defaults start as unmodified, unlike the PM, SE and BDL defaults,
                    ' which Set Default checks for a flag.
                    DS64_OPSW_default(i, j).modified = False
                Next j
            Next i

            ' Redraw is restored before the message box appears, so the grid shows the changed
            ' cells while it is open.
            DS64_Grid.Redraw = True

            If result = False Then
                MessageBox.Show("No differences found!", "Compare DS64-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Do not allow editing!
                For j = 1 To Number_of_DS64
                    ' This locks columns 2 through Number_of_DS64+1, one per board. Enabling Set
                    ' Default while disabling Compare means defaults can only be applied after a
                    ' comparison that found differences.
                    DS64_Grid.Cols(1 + j).AllowEditing = False
                Next
                ButtonDS64SetDefault.Enabled = True
                ButtonDS64CompareWithDefault.Enabled = False
            End If
        End If

' Both the normal path and the GoTo from the logic check end here.
ExitCompare:
        ' Redraw is set again in case of exit.
        DS64_Grid.Redraw = True
        If ks IsNot Nothing Then ks.Close()
    End Sub
    ''' <summary>
    ''' The handler copies the default state of switches 1 to 30 for each PM board into PM_OPSW,
    ''' then calls the PM write handler.
    ''' </summary>
    Private Sub ButtonPMSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPMSetDefault.Click
        ' for being used in the change_OPSW, else the registry will be set wrong!
        ButtonPMSetDefault.Enabled = False

        Dim i, j As Integer

        For i = 1 To Number_of_PM
            For j = 1 To 30
                ' The modified flag is only ever set here, never cleared. A switch already marked
                ' modified in PM_OPSW stays marked.
                If PM_OPSW_default(i, j).modified = True Then
                    PM_OPSW(i, j).modified = True
                End If
                ' The state is copied whether or not the default was flagged, so unflagged
                ' switches also take the default value.
                PM_OPSW(i, j).state = PM_OPSW_default(i, j).state
            Next
        Next

        ' Write the changes
        ButtonPMWriteModified_Click(New System.Object, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' This follows the same pattern as the PM handler: switches 1 to 30 are taken from
    ''' SE_OPSW_default, copying the modified flags, and the SE write handler is then called.
    ''' </summary>
    Private Sub ButtonSESetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSESetDefault.Click
        ' for being used in the change_OPSW, else the registry will be set wrong!
        ButtonSESetDefault.Enabled = False

        Dim i, j As Integer

        For i = 1 To Number_of_SE
            For j = 1 To 30
                If SE_OPSW_default(i, j).modified = True Then
                    SE_OPSW(i, j).modified = True
                End If
                SE_OPSW(i, j).state = SE_OPSW_default(i, j).state
            Next
        Next

        ' Write the changes
        ButtonSeWriteModified_Click(New System.Object, New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Unlike the PM and SE handlers, this one flags a switch as modified only when its current
    ''' state differs from the default. It works over ConstNumberOPSWBDL switches instead of 30.
    ''' </summary>
    Private Sub ButtonBDLSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBDLSetDefault.Click
        ' for being used in the change_OPSW, else the registry will be set wrong!
        ButtonBDLSetDefault.Enabled = False

        Dim i, j As Integer

        For i = 1 To Number_of_BDL
            For j = 1 To ConstNumberOPSWBDL
                If BDL_OPSW(i, j).state <> BDL_OPSW_default(i, j).state Then
                    BDL_OPSW(i, j).modified = True
                End If
                BDL_OPSW(i, j).state = BDL_OPSW_default(i, j).state
            Next
        Next

        ' Write the changes
        ButtonBDLWriteModified_Click(New System.Object, New System.EventArgs)
    End Sub
    Private Sub ButtonSESaveDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSESaveDefault.Click
        ' "6" is the numeric value of Yes, so when the key has to be created the values are saved
        ' without asking.
        Dim answer As String = "6"
        Dim j, i As Short

        ' Open Registry
        Dim ks As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_SE", True)
        ' If OPSW_SE is absent, it is created under the parent key. This requires the parent
        ' Software\Loconet-Checker key to exist.
        If ks Is Nothing Then
            ks = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\", True)
            ks = ks.CreateSubKey("OPSW_SE")
        Else
            ' CStr of the DialogResult gives its number, so Yes becomes "6" and No becomes "7".
            answer = CStr(MessageBox.Show("Do you want to overwrite your current defaults ?", "Save SE-OPSW", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
        End If

        ' The string is compared with MsgBoxResult.Yes (6) as a number, so only "6" saves.
        If answer = MsgBoxResult.Yes Then
            'Save OPSWs in Registry
            Dim s As String
            For i = 1 To Number_of_SE
                s = ""
                For j = 1 To 30
                    ' Each state is followed by ";", for example "0;1;...;0;" for 30 switches.
                    ' This trailing separator is what the parsers in the compare handler need.
                    s = s & CStr(SE_OPSW(i, j).state) & ";"
                Next
                ks.SetValue("SE" & se_boards(i).number, s)
            Next i

            If se_ops_logic = True Then
                For i = 1 To Number_of_SE
                    s = ""
                    For j = 1 To 16
                        ' Grid positions 3 to 18 on the board's row hold the 16 logic values. They
                        ' are joined in the same ";"-terminated format.
                        s = s & SE_Grid.Item(j + 2, i + 1) & ";"
                    Next
                    ks.SetValue("SE_Logic" & CStr(se_boards(i).number), s)
                Next
            End If
            MessageBox.Show("SE-OPSW successfully saved", "Save SE-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ks.Close()
    End Sub
#End Region
#Region "Booster"
    ''' <summary>
    ''' The handler styles the cell (y, x) as a default and sets the DCS_OPSW_default entries behind
    ''' logic item z, marking them as modified. Boolean items invert the current switch. Combobox
    ''' items map the cell text to fixed switch states, and only the branch matching cmd_type
    ''' applies.
    ''' </summary>
    Private Sub DCS_default(ByVal y As Integer, ByVal x As Integer, ByVal z As Integer)
        ' z = index into DCS_OPSW_logic
        Dim i As Short
        Dim value As String

        ' 2=booster, 13-15=purge, 17+18=short, 21-23=steps, 33+34=power, 44=slots
        cr_default = DCS_grid.GetCellRange(y, x)
        If DCS_OPSW_logic(z).data_type = data_type.bool Then
            cr_default.Style = cs_DCSboolDefault
            ' The handler searches for the first DCS_OPSW entry whose logic_number equals z. Some
            ' entry must match, or the index runs past the end of the array.
            i = 1
            Do Until DCS_OPSW(i).logic_number = z
                i += 1
            Loop

            ' The default is set to the opposite of the current switch state.
            If DCS_OPSW(i).state = opsw_state.closed Then
                DCS_OPSW_default(i).state = opsw_state.thrown
            Else
                DCS_OPSW_default(i).state = opsw_state.closed
            End If
            DCS_OPSW_default(i).modified = True
        End If

        If DCS_OPSW_logic(z).data_type = data_type.combobox Then
            ' In VB, And binds tighter than Or, so this reads as (z = DCS100Command And DCS100) Or
            ' (z = DCS50Command And DCS50).
            If z = DCS100Command And cmd_type = "DCS100" Or z = DCS50Command And cmd_type = "DCS50" Then
                cr_default.Style = cs_DCSBoosterDefault
                ' Switch 2 is marked modified before the text is checked. Text other than the two
                ' listed values therefore leaves the state unchanged but still flagged.
                DCS_OPSW_default(2).modified = True
                value = DCS_grid.Item(y, x)
                If value = "Command Station" Then
                    DCS_OPSW_default(2).state = opsw_state.thrown
                ElseIf value = "Booster" Then
                    DCS_OPSW_default(2).state = opsw_state.closed
                End If
            End If
            If z = DCS100Purge And cmd_type = "DCS100" Or z = DCS50Purge And cmd_type = "DCS50" Then
                cr_default.Style = cs_DCSPurgeDefault
                DCS_OPSW_default(13).modified = True
                DCS_OPSW_default(14).modified = True
                DCS_OPSW_default(15).modified = True
                value = DCS_grid.Item(y, x)
                ' Switches 13, 14 and 15 together encode purge. For example, "600 seconds" gives
                ' closed, thrown, thrown, and "Disabled" closes all three.
                If value = "200 seconds" Then
                    DCS_OPSW_default(13).state = opsw_state.thrown
                    DCS_OPSW_default(14).state = opsw_state.thrown
                    DCS_OPSW_default(15).state = opsw_state.thrown
                ElseIf value = "200 seconds, force speed to 0" Then
                    DCS_OPSW_default(13).state = opsw_state.thrown
                    DCS_OPSW_default(14).state = opsw_state.thrown
                    DCS_OPSW_default(15).state = opsw_state.closed
                ElseIf value = "600 seconds" Then
                    DCS_OPSW_default(13).state = opsw_state.closed
                    DCS_OPSW_default(14).state = opsw_state.thrown
                    DCS_OPSW_default(15).state = opsw_state.thrown
                ElseIf value = "600 seconds, force speed to 0" Then
                    DCS_OPSW_default(13).state = opsw_state.closed
                    DCS_OPSW_default(14).state = opsw_state.thrown
                    DCS_OPSW_default(15).state = opsw_state.closed
                ElseIf value = "Disabled" Then
                    DCS_OPSW_default(13).state = opsw_state.closed
                    DCS_OPSW_default(14).state = opsw_state.closed
                    DCS_OPSW_default(15).state = opsw_state.closed
                End If
            End If
            If z = DCS100Extended And cmd_type = "DCS100" Or z = DCS50Extended And cmd_type = "DCS50" Then
                cr_default.Style = cs_DCSShortDefault
                ' Both 17 and 18 are flagged, but only switch 18 gets a new state from the cell
                ' text.
                DCS_OPSW_default(17).modified = True
                DCS_OPSW_default(18).modified = True
                value = DCS_grid.Item(y, x)
                If value = "1/8 second" Then
                    DCS_OPSW_default(18).state = opsw_state.thrown
                ElseIf value = "1/2 second" Then
                    DCS_OPSW_default(18).state = opsw_state.closed
                End If
            End If
            If z = DCS100New And cmd_type = "DCS100" Or z = DCS50New And cmd_type = "DCS50" Then
                cr_default.Style = cs_DCSstepsDefault
                ' Switches 21, 22 and 23 together encode the step mode, e.g. "28 step" gives
                ' closed, closed, thrown.
                DCS_OPSW_default(21).modified = True
                DCS_OPSW_default(22).modified = True
                DCS_OPSW_default(23).modified = True
                value = DCS_grid.Item(y, x)
                If value = "128 step FX" Then
                    DCS_OPSW_default(21).state = opsw_state.thrown
                    DCS_OPSW_default(22).state = opsw_state.thrown
                    DCS_OPSW_default(23).state = opsw_state.closed
                ElseIf value = "128 step" Then
                    DCS_OPSW_default(21).state = opsw_state.thrown
                    DCS_OPSW_default(22).state = opsw_state.thrown
                    DCS_OPSW_default(23).state = opsw_state.thrown
                ElseIf value = "Motorola Trinary" Then
                    DCS_OPSW_default(21).state = opsw_state.thrown
                    DCS_OPSW_default(22).state = opsw_state.closed
                    DCS_OPSW_default(23).state = opsw_state.thrown
                ElseIf value = "14 step" Then
                    DCS_OPSW_default(21).state = opsw_state.closed
                    DCS_OPSW_default(22).state = opsw_state.thrown
                    DCS_OPSW_default(23).state = opsw_state.thrown
                ElseIf value = "28 step" Then
                    DCS_OPSW_default(21).state = opsw_state.closed
                    DCS_OPSW_default(22).state = opsw_state.closed
                    DCS_OPSW_default(23).state = opsw_state.thrown
                ElseIf value = "28 step FX" Then
                    DCS_OPSW_default(21).state = opsw_state.closed
                    DCS_OPSW_default(22).state = opsw_state.closed
                    DCS_OPSW_default(23).state = opsw_state.closed
                End If
            End If
            If z = DCS100power And cmd_type = "DCS100" Or z = DCS50power And cmd_type = "DCS50" Then
                cr_default.Style = cs_DCSPowerDefault
                DCS_OPSW_default(33).modified = True
                ' "Default" throws both 33 and 34.
                DCS_OPSW_default(34).modified = True
                value = DCS_grid.Item(y, x)
                ' Switch 33 decides between the "Default" value and the other two. Switch 34 then
                ' tells "Restore to prior state" (thrown) from "Set to run state" (closed).
                If value = "Restore to prior state" Then
                    DCS_OPSW_default(33).state = opsw_state.closed
                    DCS_OPSW_default(34).state = opsw_state.thrown
                ElseIf value = "Set to run state" Then
                    DCS_OPSW_default(33).state = opsw_state.closed
                    DCS_OPSW_default(34).state = opsw_state.closed
                ElseIf value = "Default" Then
                    DCS_OPSW_default(33).state = opsw_state.thrown
                    DCS_OPSW_default(34).state = opsw_state.thrown
                End If
            End If
            ' This item exists only for DCS50. The jump value "1" closes switch 1, and "2" throws
            ' it.
            If z = DCS50jump And cmd_type = "DCS50" Then
                cr_default.Style = cs_DCSJumpDefault
                DCS_OPSW_default(1).modified = True
                value = DCS_grid.Item(y, x)
                If value = "1" Then
                    DCS_OPSW_default(1).state = opsw_state.closed
                ElseIf value = "2" Then
                    DCS_OPSW_default(1).state = opsw_state.thrown
                End If
            End If
            ' This item exists only for DCS100. "23" throws switch 44, and "119" closes it.
            If z = DCS100Slot And cmd_type = "DCS100" Then
                cr_default.Style = cs_DCSslotsDefault
                DCS_OPSW_default(44).modified = True
                value = DCS_grid.Item(y, x)
                If value = "23" Then
                    DCS_OPSW_default(44).state = opsw_state.thrown
                ElseIf value = "119" Then
                    DCS_OPSW_default(44).state = opsw_state.closed
                End If
            End If
        End If
        ' Clear any selection
        DCS_grid.Select(0, 0, False)
    End Sub
#End Region
End Class

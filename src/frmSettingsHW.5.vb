' Fills the hardware settings form's grids, turning stored option switch states and board lists
' into the text, check boxes and styles that the grids show. dcs_opsw_update works on one switch
' index at a time: it reads that switch's logic number and writes column 2 of the grid row tied to
' that logic, with a style set to match the kind of value written. pm_opsw_load and ds64_opsw_load
' each read a board list from the current user's registry only while their first-run flag is set,
' refresh their grid on every call, and then create the grid styles once. The two load methods
' share the cs_changed and cs_default fields, so these fields end up holding the styles of
' whichever grid was set up last.
Partial Public Class frmSettingsHW
    Inherits Form


    '-----------------------------------------------------------------------------
    '----------- update grid based on clicked dcs_cmd and dcs_logic OPSW  --------
    '-----------------------------------------------------------------------------

    Private Sub dcs_opsw_update(ByVal i As Integer)

        ' Holds the logic number of switch i; this one value decides which Case runs and which
        ' grid row, through DCS_OPSW_logic(opsw_logic).grid_line, receives the result.
        Dim opsw_logic As Short

        opsw_logic = DCS_OPSW(i).logic_number

        Select Case opsw_logic

            ' A logic number of 0 falls through with no action, so the grid is left exactly as it
            ' was.
            Case 0

            Case DCS50Extended, DCS100Extended
                ' And binds tighter than Or here, so the test reads as (DCS100 logic on a DCS100)
                ' Or (DCS50 logic on a DCS50); for example, DCS50Extended while cmd_type is
                ' "DCS100" fails and the row is shown as a plain check box instead of a delay
                ' label.
                If opsw_logic = DCS100Extended And cmd_type = "DCS100" Or opsw_logic = DCS50Extended And cmd_type = "DCS50" Then
                    ' rg is not declared in this method, so it is a class-level field and is
                    ' overwritten on each call; the style is set before the value so that the
                    ' cell's style matches the text or boolean written next.
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSShort
                    ' The label comes from switch 18, not from switch i, so any switch carrying
                    ' this logic number shows the same text. If switch 18 is neither thrown nor
                    ' closed, the cell keeps its previous content.
                    If DCS_OPSW(18).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "1/8 second"
                    End If

                    If DCS_OPSW(18).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "1/2 second"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    ' The boolean sense is inverted: a thrown switch shows False and a closed
                    ' switch shows True. Every fallback branch below uses this same mapping.
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If

                End If

            Case DCS50Command, DCS100Command
                If opsw_logic = DCS100Command And cmd_type = "DCS100" Or opsw_logic = DCS50Command And cmd_type = "DCS50" Then
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSBooster
                    ' Switch 2 thrown gives "Command Station" whatever switch 3 holds; only with 2
                    ' closed does switch 3 choose between "Booster" (3 thrown) and "Booster
                    ' Autoreverse" (3 closed).
                    If DCS_OPSW(2).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Command Station"
                    End If

                    If DCS_OPSW(2).state = opsw_state.closed And DCS_OPSW(3).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Booster"
                    End If

                    If DCS_OPSW(2).state = opsw_state.closed And DCS_OPSW(3).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Booster Autoreverse"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If
                End If

            ' LocoPS logic numbers are not checked against cmd_type, so the multi-choice label is
            ' always written for them.
            Case LocoPSCommand
                rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                rg.Style = cs_DCSBooster
                If DCS_OPSW(2).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Command Station"
                End If

                If DCS_OPSW(2).state = opsw_state.closed And DCS_OPSW(3).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Booster"
                End If

                If DCS_OPSW(2).state = opsw_state.closed And DCS_OPSW(3).state = opsw_state.closed Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Booster Autoreverse"
                End If

            Case DCS100Purge, DCS50Purge
                If opsw_logic = DCS100Purge And cmd_type = "DCS100" Or opsw_logic = DCS50Purge And cmd_type = "DCS50" Then
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSPurge
                    ' This reads switches 13, 14 and 15. With 14 thrown, 13 picks 200 or 600
                    ' seconds and 15 closed adds the forced speed 0.
                    ' With 14 closed the result is Disabled whatever 13 and 15 are.
                    If DCS_OPSW(13).state = opsw_state.thrown And DCS_OPSW(14).state = opsw_state.thrown And DCS_OPSW(15).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "200 seconds"
                    End If
                    If DCS_OPSW(13).state = opsw_state.thrown And DCS_OPSW(14).state = opsw_state.thrown And DCS_OPSW(15).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "200 seconds, force speed to 0"
                    End If
                    If DCS_OPSW(13).state = opsw_state.closed And DCS_OPSW(14).state = opsw_state.thrown And DCS_OPSW(15).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "600 seconds"
                    End If
                    If DCS_OPSW(13).state = opsw_state.closed And DCS_OPSW(14).state = opsw_state.thrown And DCS_OPSW(15).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "600 seconds, force speed to 0"
                    End If
                    If DCS_OPSW(14).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Disabled"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If

                End If

            Case LocoPSPurge
                rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                rg.Style = cs_DCSPurge
                ' Only three outcomes exist for this logic. With 14 thrown and 15 closed, no If
                ' matches and the cell keeps whatever it showed before.
                If DCS_OPSW(13).state = opsw_state.thrown And DCS_OPSW(14).state = opsw_state.thrown And DCS_OPSW(15).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "200 seconds"
                End If

                If DCS_OPSW(13).state = opsw_state.closed And DCS_OPSW(14).state = opsw_state.thrown And DCS_OPSW(15).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "600 seconds"
                End If

                If DCS_OPSW(14).state = opsw_state.closed Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Disabled"
                End If

            Case DCS100New, DCS50New

                If opsw_logic = DCS100New And cmd_type = "DCS100" Or opsw_logic = DCS50New And cmd_type = "DCS50" Then
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSsteps
                    ' Switches 21, 22 and 23 pick the step mode.
                    ' Example: 21 closed, 22 closed, 23 thrown gives "28 step".
                    If DCS_OPSW(21).state = opsw_state.thrown And DCS_OPSW(22).state = opsw_state.thrown And DCS_OPSW(23).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "128 step"
                    End If
                    If DCS_OPSW(21).state = opsw_state.thrown And DCS_OPSW(22).state = opsw_state.thrown And DCS_OPSW(23).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "128 step FX"
                    End If
                    If DCS_OPSW(21).state = opsw_state.thrown And DCS_OPSW(22).state = opsw_state.closed And DCS_OPSW(23).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Motorola Trinary"
                    End If
                    If DCS_OPSW(21).state = opsw_state.closed And DCS_OPSW(22).state = opsw_state.thrown And DCS_OPSW(23).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "14 step"
                    End If
                    If DCS_OPSW(21).state = opsw_state.closed And DCS_OPSW(22).state = opsw_state.closed And DCS_OPSW(23).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "28 step"
                    End If
                    If DCS_OPSW(21).state = opsw_state.closed And DCS_OPSW(22).state = opsw_state.closed And DCS_OPSW(23).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "28 step FX"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If

                End If

            Case LocoPSNew
                rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                rg.Style = cs_DCSsteps
                ' This mapping differs from the DCS one above: 21 thrown, 22 closed, 23 thrown
                ' gives "28 step" here, but "Motorola Trinary" in the DCS branch. Combinations
                ' other than these three leave the cell unchanged.
                If DCS_OPSW(21).state = opsw_state.thrown And DCS_OPSW(22).state = opsw_state.thrown And DCS_OPSW(23).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "128 step"
                End If
                If DCS_OPSW(21).state = opsw_state.closed And DCS_OPSW(22).state = opsw_state.thrown And DCS_OPSW(23).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "14 step"
                End If
                If DCS_OPSW(21).state = opsw_state.thrown And DCS_OPSW(22).state = opsw_state.closed And DCS_OPSW(23).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "28 step"
                End If

            Case DCS100power, DCS50power
                If opsw_logic = DCS100power And cmd_type = "DCS100" Or opsw_logic = DCS50power And cmd_type = "DCS50" Then
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSPower
                    ' Switches 33 and 34 pick one of four power-on
                    ' labels, and each pair matches exactly one If. The label with the trailing
                    ' underscore and the one without are distinct strings for different switch
                    ' pairs.
                    If DCS_OPSW(33).state = opsw_state.closed And DCS_OPSW(34).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Restore to prior state"
                    End If
                    If DCS_OPSW(33).state = opsw_state.thrown And DCS_OPSW(34).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Set to run state_"
                    End If
                    If DCS_OPSW(33).state = opsw_state.thrown And DCS_OPSW(34).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Default"
                    End If
                    If DCS_OPSW(33).state = opsw_state.closed And DCS_OPSW(34).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Set to run state"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If

                End If

            Case LocoPSPower
                rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                rg.Style = cs_DCSPower
                ' Same four labels and switch pairs as the DCS power branch, but written with no
                ' cmd_type check.
                If DCS_OPSW(33).state = opsw_state.closed And DCS_OPSW(34).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Restore to prior state"
                End If
                If DCS_OPSW(33).state = opsw_state.thrown And DCS_OPSW(34).state = opsw_state.closed Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Set to run state_"
                End If
                If DCS_OPSW(33).state = opsw_state.thrown And DCS_OPSW(34).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Default"
                End If
                If DCS_OPSW(33).state = opsw_state.closed And DCS_OPSW(34).state = opsw_state.closed Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "Set to run state"
                End If

            Case DCS100Slot
                ' Only DCS100Slot reaches this Case, so the inner test depends on cmd_type alone;
                ' on a "DCS50" the row falls back to a check box.
                If opsw_logic = DCS100Slot And cmd_type = "DCS100" Then
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSslots
                    ' Switch 44 picks between two slot counts, written as strings: thrown gives
                    ' "23" and closed gives "119".
                    If DCS_OPSW(44).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "23"
                    End If
                    If DCS_OPSW(44).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "119"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If

                End If

            Case DCS50jump
                If opsw_logic = DCS50jump And cmd_type = "DCS50" Then
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSJump
                    ' Switch 1 alone sets the value: thrown gives "2" and closed gives "1".
                    If DCS_OPSW(1).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "2"
                    End If
                    If DCS_OPSW(1).state = opsw_state.closed Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = "1"
                    End If
                Else
                    rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                    rg.Style = cs_DCSbool
                    If DCS_OPSW(i).state = opsw_state.thrown Then
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                    Else
                        DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                    End If

                End If

            Case Else
                ' Every logic number not listed above is shown as a check box for switch i, with
                ' the same inverted sense (thrown gives False).
                rg = DCS_grid.GetCellRange(DCS_OPSW_logic(opsw_logic).grid_line, 2)
                rg.Style = cs_DCSbool
                If DCS_OPSW(i).state = opsw_state.thrown Then
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = False
                Else
                    DCS_grid.Item(DCS_OPSW_logic(opsw_logic).grid_line, 2) = True
                End If

        End Select

    End Sub

    '-----------------------------------------------------------------------------
    '--------------------------- load OPSWs for PM ------------------------------
    '-----------------------------------------------------------------------------

    Public Sub pm_opsw_load()

        Dim string_temp As String
        Dim numbers As String
        Dim number_string_length As Integer
        Dim i As Integer

        ' Reading the registry and building the board list happen only on the first call; later
        ' calls only refresh the grid from pm_boards as it already stands.
        If PMfirst_run_settings Then

            Dim reg As Microsoft.Win32.RegistryKey
            ' The key is opened writable under the current user. If it does not exist, it is
            ' created below Software, so later reads target an empty key rather than Nothing.
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If reg Is Nothing Then
                Dim regParent As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                reg = regParent.CreateSubKey("Loconet-Checker")
                regParent.Close()
            End If

            ' GetValue returns Nothing for a name that is not present, as it is in a freshly
            ' created key.
            Number_of_PM = reg.GetValue("PMNumber")
            numbers = reg.GetValue("PM")

            ' "PM" holds number;type pairs, each field ended by ';'. Example: "12;0;34;1;" with
            ' PMNumber 2 gives board 1 = number 12, type pm4, and board 2 = number 34, type pm42.
            For i = 1 To Number_of_PM

                number_string_length = numbers.IndexOf(";")
                ' Remove(index, rest) keeps only the text before the first ';'. If no ';' is left,
                ' IndexOf returns -1 and Remove throws, so every field, the last one included,
                ' must end with ';'.
                string_temp = numbers.Remove(number_string_length, numbers.Length - number_string_length)
                numbers = numbers.Remove(0, number_string_length + 1)
                pm_boards(i).number = CShort(string_temp)
                ' After the board number and its ';' are stripped, the type field now starts the
                ' string and is cut out the same way.
                number_string_length = numbers.IndexOf(";")
                string_temp = numbers.Remove(number_string_length, numbers.Length - number_string_length)

                ' For the last board the type field is not stripped, because nothing is read after
                ' it; in the example above, numbers is left as "1;".
                If i <> Number_of_PM Then
                    numbers = numbers.Remove(0, number_string_length + 1)                ' remove last ;
                End If

                ' Type code 0 maps to pm4, 1 maps to pm42, and any other integer maps to
                ' pm_unkown. Text that is not numeric makes CInt throw.
                If CInt(string_temp) = 0 Then
                    pm_boards(i).pm_type = LoconetChecker.pm_type.pm4
                ElseIf CInt(string_temp) = 1 Then
                    pm_boards(i).pm_type = LoconetChecker.pm_type.pm42
                Else
                    pm_boards(i).pm_type = LoconetChecker.pm_type.pm_unkown
                End If
            Next i
        End If

        ' Runs on every call, first or not, with the board count passed for both arguments.
        pm_refresh(Number_of_PM, Number_of_PM)

        If PMfirst_run_settings Then

            ' Styles are added to PM_Grid only inside this first-run block, so each named style is
            ' created once for the life of the form.
            cs_PMwhite = PM_Grid.Styles.Add("white")
            cs_PMwhite.BackColor = Color.White

            ' cs_changed and cs_default are also assigned by ds64_opsw_load, so these fields point
            ' at the styles of whichever grid was set up last.
            cs_changed = PM_Grid.Styles.Add("changed")
            cs_changed.BackColor = Color.LightBlue

            cs_default = PM_Grid.Styles.Add("default")
            ' ForeColor equals BackColor, so text in a cell with this style is drawn in the same
            ' colour as the background.
            cs_default.ForeColor = Color.LightGreen
            cs_default.BackColor = Color.LightGreen

            ' Clearing the flag here, after both the parse and the style setup, is what limits
            ' both blocks to the first call.
            PMfirst_run_settings = False

        End If

    End Sub

    '-----------------------------------------------------------------------------
    '--------------------------- load OPSWs for DS64 ----------------------------
    '-----------------------------------------------------------------------------
    Public Sub ds64_opsw_load()

        Dim string_temp As String
        Dim numbers As String
        Dim number_string_length As Integer
        Dim i As Integer

        ' Same first-run gate as pm_opsw_load, with its own flag, so the PM and DS64 lists load
        ' independently.
        If DS64first_run_settings Then

            Dim reg As Microsoft.Win32.RegistryKey
            ' Opens or creates the same registry key as the PM loader. The DS64 list sits under
            ' different value names in it.
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If reg Is Nothing Then
                Dim regParent As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                reg = regParent.CreateSubKey("Loconet-Checker")
                regParent.Close()
            End If

            ' "DS64" uses the same number;type; layout as "PM", and the same trailing ';' is
            ' needed after each field.
            Number_of_DS64 = reg.GetValue("DS64Number")
            numbers = reg.GetValue("DS64")

            For i = 1 To Number_of_DS64

                number_string_length = numbers.IndexOf(";")
                string_temp = numbers.Remove(number_string_length, numbers.Length - number_string_length)
                numbers = numbers.Remove(0, number_string_length + 1)
                ' Example: "5;0;" with DS64Number 1 sets board 1 number to 5; the type field "0"
                ' is then cut out, and as this is the last board it is not stripped.
                ds64_boards(i).number = CShort(string_temp)
                number_string_length = numbers.IndexOf(";")
                string_temp = numbers.Remove(number_string_length, numbers.Length - number_string_length)

                If i <> Number_of_DS64 Then
                    numbers = numbers.Remove(0, number_string_length + 1)                ' remove last ;
                End If

                ' Only type code 0 is recognised, as ds64; every other integer maps to
                ' ds64_unkown.
                If CInt(string_temp) = 0 Then
                    ds64_boards(i).ds64_type = LoconetChecker.ds64_type.ds64
                Else
                    ds64_boards(i).ds64_type = LoconetChecker.ds64_type.ds64_unkown
                End If
            Next i
        End If

        ' As on the PM side, the refresh runs on every call with the board count passed for both
        ' arguments.
        DS64_refresh(Number_of_DS64, Number_of_DS64)

        If DS64first_run_settings Then


            ' These styles belong to DS64_Grid; cs_white is a separate field from the PM grid's
            ' cs_PMwhite.
            cs_white = DS64_Grid.Styles.Add("white")
            cs_white.BackColor = Color.White

            ' Overwrites the shared cs_changed and cs_default fields that pm_opsw_load may already
            ' have set for PM_Grid.
            cs_changed = DS64_Grid.Styles.Add("changed")
            cs_changed.BackColor = Color.LightBlue

            cs_default = DS64_Grid.Styles.Add("default")
            cs_default.ForeColor = Color.LightGreen
            cs_default.BackColor = Color.LightGreen

            ' Clearing the flag makes later calls skip both the registry read and the style
            ' creation.
            DS64first_run_settings = False

        End If

    End Sub


End Class

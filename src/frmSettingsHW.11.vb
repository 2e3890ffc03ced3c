' Finishes one autodetect round when its timer fires. The packet handler that filled the temporary
' board lists is detached, and each list (BDL, DS64, PM, SE, CML, LocoIO) is copied into a sort
' array in ascending order of number or address. The sorted lists are checked for repeated
' addresses and compared with the current configuration, and on any difference the user is asked
' whether to overwrite. On Yes the current arrays and counts are replaced, and most families are
' saved as semicolon strings under Software\Loconet-Checker in the current user's registry. The
' round ends by starting the option-switch read with the BDL boards.
Imports System.Windows.Forms

Imports System.IO.Stream
Imports System.IO.StreamWriter
Imports System.IO.StreamReader
Imports Microsoft.Win32
Imports System.Type

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs as the Tick handler of myTimer_Autodetect, and removes itself from that event below.
    ''' Neither parameter is read.
    ''' </summary>
    Private Sub TimerEventAutodetect(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)
        ' The Int16 loop counters bound every board count the loops can walk. var_buffer_i16_2
        ' holds the index of the smallest entry found in a sort pass.
        Dim i, j, k As Int16
        Dim answer1 As MsgBoxResult
        Dim DS64string, BDLstring, PMstring, Sestring, LocoIOstring, var_buffer_string As String
        Dim var_buffer_bl, var_buffer_bl1 As Boolean
        Dim var_buffer_i16_1 As Integer, var_buffer_i16_2 As Int16

        ' Disabling and stopping the timer, then detaching both handlers, makes this a one-shot.
        ' No further tick re-enters the routine, and no received packet can add to the temporary
        ' lists while they are being sorted and compared.
        myTimer_Autodetect.Enabled = False
        myTimer_Autodetect.Stop()
        RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketAutodedect
        RemoveHandler myTimer_Autodetect.Tick, AddressOf TimerEventAutodetect

        ' Selection sort over 1-based arrays. Pass i scans slots i through the count for the
        ' smallest number and copies that entry into bdl_boards_tmp_sort(i). All later steps read
        ' only from the sort array.
        For i = 1 To Number_of_BDLtmp
            ' The start value sits above the board numbers the scan is meant to pick. Only a
            ' strictly smaller number updates the minimum and its index, so when two numbers are
            ' equal the first one found is taken.
            var_buffer_i16_1 = 5000
            k = i
            ' k is a copy of i, so each scan covers only the slots not yet placed.
            For j = k To Number_of_BDLtmp
                If bdl_boards_tmp(j).number < var_buffer_i16_1 Then
                    var_buffer_i16_1 = bdl_boards_tmp(j).number
                    var_buffer_i16_2 = j
                End If
            Next
            bdl_boards_tmp_sort(i).number = bdl_boards_tmp(var_buffer_i16_2).number
            bdl_boards_tmp_sort(i).bdl_type = bdl_boards_tmp(var_buffer_i16_2).bdl_type
            bdl_boards_tmp_sort(i).board_model = bdl_boards_tmp(var_buffer_i16_2).board_model
            ' Only half a swap is done: the chosen slot receives slot i's entry, while slot i
            ' keeps its old values and is never scanned again, because the next pass starts at
            ' i+1. Example with numbers 7,3,5: pass 1 picks 3 and leaves 7,7,5; pass 2 picks 5
            ' from 7,5 and leaves 7,7,7; pass 3 picks 7. The sort array ends up as 3,5,7.
            bdl_boards_tmp(var_buffer_i16_2).number = bdl_boards_tmp(i).number
            bdl_boards_tmp(var_buffer_i16_2).bdl_type = bdl_boards_tmp(i).bdl_type
            bdl_boards_tmp(var_buffer_i16_2).board_model = bdl_boards_tmp(i).board_model
        Next

        ' The same selection sort is applied to the DS64 list, keyed on number, with ds64_type and
        ' board_model carried along.
        For i = 1 To Number_of_DS64tmp
            var_buffer_i16_1 = 5000
            k = i
            For j = k To Number_of_DS64tmp
                If ds64_boards_tmp(j).number < var_buffer_i16_1 Then
                    var_buffer_i16_1 = ds64_boards_tmp(j).number
                    var_buffer_i16_2 = j
                End If
            Next
            ds64_boards_tmp_sort(i).number = ds64_boards_tmp(var_buffer_i16_2).number
            ds64_boards_tmp_sort(i).ds64_type = ds64_boards_tmp(var_buffer_i16_2).ds64_type
            ds64_boards_tmp_sort(i).board_model = ds64_boards_tmp(var_buffer_i16_2).board_model
            ds64_boards_tmp(var_buffer_i16_2).number = ds64_boards_tmp(i).number
            ds64_boards_tmp(var_buffer_i16_2).ds64_type = ds64_boards_tmp(i).ds64_type
            ds64_boards_tmp(var_buffer_i16_2).board_model = ds64_boards_tmp(i).board_model
        Next

        ' The same selection sort is applied to the PM boards, carrying pm_type and board_model.
        For i = 1 To Number_of_PMtmp
            var_buffer_i16_1 = 5000
            k = i
            For j = k To Number_of_PMtmp
                If pm_boards_tmp(j).number < var_buffer_i16_1 Then
                    var_buffer_i16_1 = pm_boards_tmp(j).number
                    var_buffer_i16_2 = j
                End If
            Next
            pm_boards_tmp_sort(i).number = pm_boards_tmp(var_buffer_i16_2).number
            pm_boards_tmp_sort(i).pm_type = pm_boards_tmp(var_buffer_i16_2).pm_type
            pm_boards_tmp_sort(i).board_model = pm_boards_tmp(var_buffer_i16_2).board_model
            pm_boards_tmp(var_buffer_i16_2).number = pm_boards_tmp(i).number
            pm_boards_tmp(var_buffer_i16_2).pm_type = pm_boards_tmp(i).pm_type
            pm_boards_tmp(var_buffer_i16_2).board_model = pm_boards_tmp(i).board_model
        Next

        ' The same selection sort is applied to the SE boards, carrying se_type and board_model.
        For i = 1 To Number_of_SEtmp
            var_buffer_i16_1 = 5000
            k = i
            For j = k To Number_of_SEtmp
                If se_boards_tmp(j).number < var_buffer_i16_1 Then
                    var_buffer_i16_1 = se_boards_tmp(j).number
                    var_buffer_i16_2 = j
                End If
            Next
            se_boards_tmp_sort(i).number = se_boards_tmp(var_buffer_i16_2).number
            se_boards_tmp_sort(i).se_type = se_boards_tmp(var_buffer_i16_2).se_type
            se_boards_tmp_sort(i).board_model = se_boards_tmp(var_buffer_i16_2).board_model
            se_boards_tmp(var_buffer_i16_2).number = se_boards_tmp(i).number
            se_boards_tmp(var_buffer_i16_2).se_type = se_boards_tmp(i).se_type
            se_boards_tmp(var_buffer_i16_2).board_model = se_boards_tmp(i).board_model
        Next

        ' Same selection sort, for CML boards. Every field copied here must also be swapped back
        ' below, or a board placed later loses that field. CML serials run up to 65535.
        For i = 1 To Number_of_CMLtmp
            ' var_buffer_i16_1 is declared Integer, not Int16, so this start value of 65536 fits,
            ' and a board numbered 65535 can still be picked as the minimum.
            var_buffer_i16_1 = 65536
            k = i
            For j = k To Number_of_CMLtmp
                If cml_boards_tmp(j).number < var_buffer_i16_1 Then
                    var_buffer_i16_1 = cml_boards_tmp(j).number
                    var_buffer_i16_2 = j
                End If
            Next
            cml_boards_tmp_sort(i).number = cml_boards_tmp(var_buffer_i16_2).number
            cml_boards_tmp_sort(i).cml_type = cml_boards_tmp(var_buffer_i16_2).cml_type
            cml_boards_tmp_sort(i).description = cml_boards_tmp(var_buffer_i16_2).description
            cml_boards_tmp_sort(i).product = cml_boards_tmp(var_buffer_i16_2).product
            cml_boards_tmp_sort(i).display = cml_boards_tmp(var_buffer_i16_2).display
            cml_boards_tmp_sort(i).b10 = cml_boards_tmp(var_buffer_i16_2).b10
            cml_boards_tmp_sort(i).b13 = cml_boards_tmp(var_buffer_i16_2).b13
            cml_boards_tmp_sort(i).b14 = cml_boards_tmp(var_buffer_i16_2).b14
            cml_boards_tmp_sort(i).sensoradr = cml_boards_tmp(var_buffer_i16_2).sensoradr
            cml_boards_tmp_sort(i).dccadr = cml_boards_tmp(var_buffer_i16_2).dccadr
            cml_boards_tmp(var_buffer_i16_2).number = cml_boards_tmp(i).number
            cml_boards_tmp(var_buffer_i16_2).cml_type = cml_boards_tmp(i).cml_type
            cml_boards_tmp(var_buffer_i16_2).description = cml_boards_tmp(i).description
            cml_boards_tmp(var_buffer_i16_2).product = cml_boards_tmp(i).product
            cml_boards_tmp(var_buffer_i16_2).display = cml_boards_tmp(i).display
            cml_boards_tmp(var_buffer_i16_2).b10 = cml_boards_tmp(i).b10
            cml_boards_tmp(var_buffer_i16_2).b13 = cml_boards_tmp(i).b13
            cml_boards_tmp(var_buffer_i16_2).b14 = cml_boards_tmp(i).b14
            cml_boards_tmp(var_buffer_i16_2).sensoradr = cml_boards_tmp(i).sensoradr
            cml_boards_tmp(var_buffer_i16_2).dccadr = cml_boards_tmp(i).dccadr
        Next

        ' LocoIO boards are ordered by adr rather than by number. sub_adr and sv_version travel
        ' with each entry.
        For i = 1 To Number_of_LocoIOtmp
            var_buffer_i16_1 = 5000
            k = i
            For j = k To Number_of_LocoIOtmp
                ' With the 5000 start value, an adr must be below 5000 to be picked in a pass.
                If LocoIO_boards_tmp(j).adr < var_buffer_i16_1 Then
                    var_buffer_i16_1 = LocoIO_boards_tmp(j).adr
                    var_buffer_i16_2 = j
                End If
            Next
            LocoIO_boards_tmp_sort(i).adr = LocoIO_boards_tmp(var_buffer_i16_2).adr
            LocoIO_boards_tmp_sort(i).sub_adr = LocoIO_boards_tmp(var_buffer_i16_2).sub_adr
            LocoIO_boards_tmp_sort(i).sv_version = LocoIO_boards_tmp(var_buffer_i16_2).sv_version
            LocoIO_boards_tmp(var_buffer_i16_2).adr = LocoIO_boards_tmp(i).adr
            LocoIO_boards_tmp(var_buffer_i16_2).sub_adr = LocoIO_boards_tmp(i).sub_adr
            LocoIO_boards_tmp(var_buffer_i16_2).sv_version = LocoIO_boards_tmp(i).sv_version
        Next

        'BDL
        bdl_double_address = False

        ' Adr_DS is a lookup indexed by address from 1 to 512 that holds the sort position which
        ' claimed that address; zero means unclaimed. It is cleared here because the DS64 check
        ' further down reuses the same table.
        For i = 1 To 512
            Adr_DS(i) = 0
        Next i

        ' DS_Adr lists the sorted BDL numbers by position, so the loop below can look each one up
        ' in Adr_DS.
        For i = 1 To Number_of_BDLtmp
            DS_Adr(i) = bdl_boards_tmp_sort(i).number 'tabelle mit adressen adr1=adressen adresse az bdl2=bdl tabellen2
        Next

        For i = 1 To Number_of_BDLtmp 'Prüfung auf Doppeladressen. Wenn Doppeladresse gleich FALSE
            ' Positions start at 1, so a stored position is never zero. Example: with sorted
            ' numbers 3,3, position 1 sets Adr_DS(3)=1, then position 2 finds 1 there and sets
            ' bdl_double_address.
            If Adr_DS(DS_Adr(i)) = 0 Then 'wenn adresse bdl1 bereits in adr1 vorhanden-> Doppeladresse!
                Adr_DS(DS_Adr(i)) = i 'wenn noch nicht vorhanden, adresse in adr1 eintragen und zuordnung adresse=bdl tabelle
            Else
                bdl_double_address = True 'wenn vorhanden Variable Doppeladresse auf TRUE
            End If
        Next
        ' The duplicate warning is only shown. Processing continues, and the list can still be
        ' accepted below.
        If bdl_double_address = True Then
            MessageBox.Show("Same addresses for two BDL-Boards found!! Please correct!", "Autodetect", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' var_buffer_bl marks a number mismatch and var_buffer_bl1 a type mismatch. Both stay
        ' False unless the counts match, because the position-by-position comparison runs only
        ' then.
        var_buffer_bl = False
        var_buffer_bl1 = False
        If Number_of_BDLtmp = Number_of_BDL Then
            For i = 1 To Number_of_BDLtmp
                ' The comparison is by position, so the stored bdl_boards must be in the same
                ' ascending order the sort produced for a match to be found.
                If bdl_boards(i).number <> bdl_boards_tmp_sort(i).number Then
                    var_buffer_bl = True
                End If
                If bdl_boards(i).bdl_type <> bdl_boards_tmp_sort(i).bdl_type Then
                    var_buffer_bl1 = True
                End If
            Next
        End If

        ' When neither the detected nor the stored list has a BDL board, the empty Then branch
        ' skips the whole block.
        If Number_of_BDLtmp = 0 And Number_of_BDL = 0 Then
        Else
            ' If numbers and types match in the same order, only board_model is refreshed from the
            ' detection. No question is asked and nothing is written to the registry.
            If Number_of_BDLtmp = Number_of_BDL And var_buffer_bl = False And var_buffer_bl1 = False Then
                For i = 1 To Number_of_BDLtmp
                    bdl_boards(i).board_model = bdl_boards_tmp_sort(i).board_model
                Next
                ' bdl_refresh receives the stored count and the detected count, which are equal on
                ' this path.
                bdl_refresh(Number_of_BDL, Number_of_BDLtmp)
            Else
                ' Questions are asked in turn, and each one overwrites answer1. The mismatch flags
                ' can only be set when the counts match, so a count difference yields just the
                ' More or Less question. Equal counts yield the sequence question, or the type
                ' question when only the types differ.
                If Number_of_BDLtmp = 0 Then
                    answer1 = MessageBox.Show("No BDL-Boards found! Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    If var_buffer_bl = True Then
                        answer1 = MessageBox.Show("Differences in BDL board sequence found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If var_buffer_bl1 = True And var_buffer_bl = False Then
                        answer1 = MessageBox.Show("Differences in BDL board types found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If Number_of_BDLtmp <> Number_of_BDL Then
                        If Number_of_BDLtmp > Number_of_BDL Then
                            answer1 = MessageBox.Show("More BDL boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            answer1 = MessageBox.Show("Less BDL boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                    End If
                End If
                ' Any answer other than Yes leaves bdl_boards, Number_of_BDL and the registry as
                ' they were.
                If answer1 = MsgBoxResult.Yes Then
                    For i = 1 To Number_of_BDLtmp
                        bdl_boards(i).number = bdl_boards_tmp_sort(i).number
                        bdl_boards(i).bdl_type = bdl_boards_tmp_sort(i).bdl_type
                        bdl_boards(i).board_model = bdl_boards_tmp_sort(i).board_model
                    Next
                    ' This is called before Number_of_BDL is updated, so bdl_refresh gets the
                    ' previous count as its first argument and the new count as its second.
                    bdl_refresh(Number_of_BDL, Number_of_BDLtmp)
                    ' From here on Number_of_BDL equals the detected count, which the string loop
                    ' below uses as its bound.
                    Number_of_BDL = Number_of_BDLtmp
                    BDLstring = ""
                    ' Str puts a leading space before a non-negative number. Boards 3 (type 1) and
                    ' 5 (type 0) therefore produce " 3; 1; 5; 0;". The count is stored separately
                    ' under BDLNumber.
                    For i = 1 To Number_of_BDL
                        BDLstring = BDLstring & Str(bdl_boards(i).number) & ";" & Str(bdl_boards(i).bdl_type) & ";"
                    Next
                    ' Opens the settings key writable, and creates it under Software when it does
                    ' not exist yet, so that SetValue has a key to write to.
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                    If key Is Nothing Then
                        Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                        key = parentKey.CreateSubKey("Loconet-Checker")
                        parentKey.Close()
                    End If
                    key.SetValue("BDL", BDLstring)
                    key.SetValue("BDLNumber", Number_of_BDL)

                    ' Any stored OPSW_BDL subkey is deleted after the BDL list is overwritten.
                    ' Opening it only tests whether it exists; it is closed before the parent is
                    ' reopened writable for DeleteSubKey.
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_BDL", True)
                    If key Is Nothing Then
                    Else
                        key.Close()
                        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                        key.DeleteSubKey("OPSW_BDL")
                    End If
                End If
            End If
        End If

        'DS64 
        ds64_double_address = False

        ' The same address table is cleared again before it is reused for the DS64 duplicate
        ' check.
        For i = 1 To 512
            Adr_DS(i) = 0
        Next i

        For i = 1 To Number_of_DS64tmp
            DS_Adr(i) = ds64_boards_tmp_sort(i).number  'tabelle mit adressen adr1=adressen adresse az bdl2=bdl tabellen2
        Next

        ' This is the same check as for BDL. Each sorted DS64 number claims its slot in Adr_DS,
        ' and a slot that already holds a position sets ds64_double_address.
        For i = 1 To Number_of_DS64tmp 'Prüfung auf Doppeladressen. Wenn Doppeladresse gleich FALSE
            If Adr_DS(DS_Adr(i)) = 0 Then 'wenn adresse bdl1 bereits in adr1 vorhanden-> Doppeladresse!
                Adr_DS(DS_Adr(i)) = i 'wenn noch nicht vorhanden, adresse in adr1 eintragen und zuordnung adresse=bdl tabelle
            Else
                ds64_double_address = True 'wenn vorhanden Variable Doppeladresse auf TRUE
            End If
        Next
        If ds64_double_address = True Then
            MessageBox.Show("Same adresses for two DS64-Boards found!! Please correct!", "Autodetect", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' The flags mean the same as for BDL: var_buffer_bl marks a number mismatch and
        ' var_buffer_bl1 a ds64_type mismatch.
        var_buffer_bl = False
        var_buffer_bl1 = False
        If Number_of_DS64tmp = Number_of_DS64 Then
            For i = 1 To Number_of_DS64tmp
                If ds64_boards(i).number <> ds64_boards_tmp_sort(i).number Then
                    var_buffer_bl = True
                End If
                If ds64_boards(i).ds64_type <> ds64_boards_tmp_sort(i).ds64_type Then
                    var_buffer_bl1 = True
                End If
            Next
        End If
        If Number_of_DS64tmp = 0 And Number_of_DS64 = 0 Then
        Else
            ' A full match only copies board_model and calls DS64_refresh with the two equal
            ' counts.
            If Number_of_DS64tmp = Number_of_DS64 And var_buffer_bl = False And var_buffer_bl1 = False Then
                For i = 1 To Number_of_DS64tmp
                    ds64_boards(i).board_model = ds64_boards_tmp_sort(i).board_model
                Next
                DS64_refresh(Number_of_DS64, Number_of_DS64tmp)
            Else
                ' A DS64 list that is configured but not detected at all gets its own question. On
                ' Yes the copy loop runs zero times, the count becomes zero and an empty DS64
                ' string is stored.
                If Number_of_DS64tmp = 0 Then
                    answer1 = MessageBox.Show("No DS64-Boards found! Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    If var_buffer_bl = True Then
                        answer1 = MessageBox.Show("Differences in DS64 board sequence found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If var_buffer_bl1 = True And var_buffer_bl = False Then
                        answer1 = MessageBox.Show("Differences in DS64 board types found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If Number_of_DS64tmp <> Number_of_DS64 Then
                        If Number_of_DS64tmp > Number_of_DS64 Then
                            answer1 = MessageBox.Show("More DS64 boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            answer1 = MessageBox.Show("Less DS64 boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                    End If
                End If
                ' On Yes the DS64 list, the count and the registry values DS64 and DS64Number are
                ' replaced.
                If answer1 = MsgBoxResult.Yes Then
                    For i = 1 To Number_of_DS64tmp
                        ds64_boards(i).number = ds64_boards_tmp_sort(i).number
                        ds64_boards(i).ds64_type = ds64_boards_tmp_sort(i).ds64_type
                        ds64_boards(i).board_model = ds64_boards_tmp_sort(i).board_model
                    Next
                    ' DS64_refresh again gets the old count before Number_of_DS64 changes.
                    DS64_refresh(Number_of_DS64, Number_of_DS64tmp)
                    Number_of_DS64 = Number_of_DS64tmp
                    DS64string = ""
                    For i = 1 To Number_of_DS64
                        ' The format matches the BDL string, with Str leaving a leading space: for
                        ' example " 12; 0;" for board 12 of type 0.
                        DS64string = DS64string & Str(ds64_boards(i).number) & ";" & Str(ds64_boards(i).ds64_type) & ";"
                    Next
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                    If key Is Nothing Then
                        Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                        key = parentKey.CreateSubKey("Loconet-Checker")
                        parentKey.Close()
                    End If
                    key.SetValue("DS64", DS64string)
                    key.SetValue("DS64Number", Number_of_DS64)

                    ' Any stored OPSW_DS64 subkey is removed after the new DS64 list is saved.
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_DS64", True)
                    If key Is Nothing Then
                    Else
                        key.Close()
                        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                        key.DeleteSubKey("OPSW_DS64")
                    End If
                End If
            End If
        End If

        'pm42
        pm_double_address = False

        ' PM uses its own tables, Adr_PM and PM_Adr, with the same claim-a-slot duplicate check as
        ' above.
        For i = 1 To 512
            Adr_PM(i) = 0
        Next i

        For i = 1 To Number_of_PMtmp
            PM_Adr(i) = pm_boards_tmp_sort(i).number  'tabelle mit adressen adr1=adressen adresse az bdl2=bdl tabellen2
        Next

        For i = 1 To Number_of_PMtmp 'Prüfung auf Doppeladressen. Wenn Doppeladresse gleich FALSE
            If Adr_PM(PM_Adr(i)) = 0 Then 'wenn adresse bdl1 bereits in adr1 vorhanden-> Doppeladresse!
                Adr_PM(PM_Adr(i)) = i 'wenn noch nicht vorhanden, adresse in adr1 eintragen und zuordnung adresse=bdl tabelle
            Else
                pm_double_address = True 'wenn vorhanden Variable Doppeladresse auf TRUE
            End If
        Next
        If pm_double_address = True Then
            MessageBox.Show("Same adresses for two PM-Boards found!! Please correct!", "Autodetect", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' In the PM block the flags swap roles: var_buffer_bl1 marks a number mismatch and
        ' var_buffer_bl a pm_type mismatch. The questions below read them in that swapped sense,
        ' so the same message still appears for the same difference.
        var_buffer_bl = False
        var_buffer_bl1 = False
        If Number_of_PMtmp = Number_of_PM Then
            For i = 1 To Number_of_PMtmp
                If pm_boards(i).number <> pm_boards_tmp_sort(i).number Then
                    var_buffer_bl1 = True
                End If
                If pm_boards(i).pm_type <> pm_boards_tmp_sort(i).pm_type Then
                    var_buffer_bl = True
                End If
            Next
        End If
        If Number_of_PMtmp = 0 And Number_of_PM = 0 Then
        Else
            ' On a full match only board_model is taken from detection, and pm_refresh is called
            ' with the unchanged count.
            If Number_of_PMtmp = Number_of_PM And var_buffer_bl = False And var_buffer_bl1 = False Then
                For i = 1 To Number_of_PMtmp
                    pm_boards(i).board_model = pm_boards_tmp_sort(i).board_model
                Next
                pm_refresh(Number_of_PM, Number_of_PMtmp)
            Else
                If Number_of_PMtmp = 0 Then
                    answer1 = MessageBox.Show("No PM-Boards found! Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    ' Here var_buffer_bl1 means the numbers or their order differ, so the sequence
                    ' question takes precedence over the type question.
                    If var_buffer_bl1 = True Then
                        answer1 = MessageBox.Show("Differences in PM board sequence found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If var_buffer_bl = True And var_buffer_bl1 = False Then
                        answer1 = MessageBox.Show("Differences in PM board types found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If Number_of_PMtmp <> Number_of_PM Then
                        If Number_of_PMtmp > Number_of_PM Then
                            answer1 = MessageBox.Show("More PM boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            answer1 = MessageBox.Show("Less PM boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                    End If
                End If
                ' Yes copies number, pm_type and board_model for each detected position. Entries
                ' beyond the new count stay in the array but fall outside Number_of_PM.
                If answer1 = MsgBoxResult.Yes Then
                    For i = 1 To Number_of_PMtmp
                        pm_boards(i).number = pm_boards_tmp_sort(i).number
                        pm_boards(i).pm_type = pm_boards_tmp_sort(i).pm_type
                        pm_boards(i).board_model = pm_boards_tmp_sort(i).board_model
                    Next
                    ' pm_refresh sees the old Number_of_PM before it is set to the detected count.
                    pm_refresh(Number_of_PM, Number_of_PMtmp)
                    Number_of_PM = Number_of_PMtmp
                    PMstring = ""
                    For i = 1 To Number_of_PM
                        PMstring = PMstring & Str(pm_boards(i).number) & ";" & Str(pm_boards(i).pm_type) & ";"
                    Next
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                    If key Is Nothing Then
                        Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                        key = parentKey.CreateSubKey("Loconet-Checker")
                        parentKey.Close()
                    End If
                    ' The PM list is written in the same space-padded number;type; format as BDL,
                    ' under the PM and PMNumber values.
                    key.SetValue("PM", PMstring)
                    key.SetValue("PMNumber", Number_of_PM)

                    ' Removes any stored OPSW_PM subkey after the PM list has been replaced.
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_PM", True)
                    If key Is Nothing Then
                    Else
                        key.Close()
                        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                        key.DeleteSubKey("OPSW_PM")
                    End If
                End If
            End If
        End If

        'se8
        se_double_address = False

        ' SE boards use Adr_Se and Se_Adr for the duplicate check, cleared and filled in the same
        ' way.
        For i = 1 To 512
            Adr_Se(i) = 0
        Next i
        For i = 1 To Number_of_SEtmp
            Se_Adr(i) = se_boards_tmp_sort(i).number 'tabelle mit adressen adr1=adressen adresse az bdl2=bdl tabellen2
        Next
        For i = 1 To Number_of_SEtmp 'Prüfung auf Doppeladressen. Wenn Doppeladresse gleich FALSE
            If Adr_Se(Se_Adr(i)) = 0 Then 'wenn adresse bdl1 bereits in adr1 vorhanden-> Doppeladresse!
                Adr_Se(Se_Adr(i)) = i 'wenn noch nicht vorhanden, adresse in adr1 eintragen und zuordnung adresse=bdl tabelle
            Else
                se_double_address = True 'wenn vorhanden Variable Doppeladresse auf TRUE
            End If
        Next
        If se_double_address = True Then
            MessageBox.Show("Same adresses for two SE-Boards found!! Please correct!", "autodetect", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' As in the PM block, var_buffer_bl1 marks a number mismatch and var_buffer_bl an se_type
        ' mismatch.
        var_buffer_bl1 = False
        var_buffer_bl = False
        If Number_of_SEtmp = Number_of_SE Then
            For i = 1 To Number_of_SEtmp
                If se_boards(i).number <> se_boards_tmp_sort(i).number Then
                    var_buffer_bl1 = True
                End If
                If se_boards(i).se_type <> se_boards_tmp_sort(i).se_type Then
                    var_buffer_bl = True
                End If
            Next
        End If
        If Number_of_SEtmp = 0 And Number_of_SE = 0 Then
        Else
            ' A full match keeps the stored SE list, copies only board_model and calls se_refresh.
            If Number_of_SEtmp = Number_of_SE And var_buffer_bl = False And var_buffer_bl1 = False Then
                For i = 1 To Number_of_SEtmp
                    se_boards(i).board_model = se_boards_tmp_sort(i).board_model
                Next
                se_refresh(Number_of_SE, Number_of_SEtmp)
            Else
                If Number_of_SEtmp = 0 Then
                    answer1 = MessageBox.Show("No SE-Boards found! Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    If var_buffer_bl1 = True Then
                        answer1 = MessageBox.Show("Differences in Se8 board sequence found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If var_buffer_bl = True And var_buffer_bl1 = False Then
                        answer1 = MessageBox.Show("Differences in Se8 board types found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If Number_of_SEtmp <> Number_of_SE Then
                        If Number_of_SEtmp > Number_of_SE Then
                            answer1 = MessageBox.Show("More SE8 boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            answer1 = MessageBox.Show("Less SE8 boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                    End If
                End If
                If answer1 = MsgBoxResult.Yes Then
                    For i = 1 To Number_of_SEtmp
                        se_boards(i).number = se_boards_tmp_sort(i).number
                        se_boards(i).se_type = se_boards_tmp_sort(i).se_type
                        se_boards(i).board_model = se_boards_tmp_sort(i).board_model
                    Next
                    ' se_refresh runs with the previous Number_of_SE, which is replaced right
                    ' after.
                    se_refresh(Number_of_SE, Number_of_SEtmp)
                    Number_of_SE = Number_of_SEtmp
                    Sestring = ""
                    For i = 1 To Number_of_SE
                        Sestring = Sestring & Str(se_boards(i).number) & ";" & Str(se_boards(i).se_type) & ";"
                    Next
                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                    If key Is Nothing Then
                        Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                        key = parentKey.CreateSubKey("Loconet-Checker")
                        parentKey.Close()
                    End If
                    ' The SE string uses the same format as the other families and is stored under
                    ' SE and SENumber. Any OPSW_SE subkey is then deleted.
                    key.SetValue("SE", Sestring)
                    key.SetValue("SENumber", Number_of_SE)

                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_SE", True)
                    If key Is Nothing Then
                    Else
                        key.Close()
                        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                        key.DeleteSubKey("OPSW_SE")
                    End If
                End If
            End If
        End If

        ' CML boards get no duplicate-address check. Only count, number and cml_type are compared,
        ' with var_buffer_bl for number and var_buffer_bl1 for type.
        var_buffer_bl1 = False
        var_buffer_bl = False
        If Number_of_CMLtmp = Number_of_CML Then
            For i = 1 To Number_of_CMLtmp
                If cml_boards(i).number <> cml_boards_tmp_sort(i).number Then
                    var_buffer_bl = True
                End If
                If cml_boards(i).cml_type <> cml_boards_tmp_sort(i).cml_type Then
                    var_buffer_bl1 = True
                End If
            Next
        End If
        ' When neither list has CML boards, the whole block is skipped.
        If Number_of_CMLtmp = 0 And Number_of_CML = 0 Then
        Else
            ' On a full match the detected fields are copied over the stored CML entries one by
            ' one, without asking and without touching the registry.
            If Number_of_CMLtmp = Number_of_CML And var_buffer_bl = False And var_buffer_bl1 = False Then
                For i = 1 To Number_of_CMLtmp
                    cml_boards(i).number = cml_boards_tmp_sort(i).number
                    cml_boards(i).cml_type = cml_boards_tmp_sort(i).cml_type
                    cml_boards(i).description = cml_boards_tmp_sort(i).description
                    cml_boards(i).product = cml_boards_tmp_sort(i).product
                    cml_boards(i).sensoradr = cml_boards_tmp_sort(i).sensoradr
                    cml_boards(i).b10 = cml_boards_tmp_sort(i).b10
                    cml_boards(i).b13 = cml_boards_tmp_sort(i).b13
                    cml_boards(i).b14 = cml_boards_tmp_sort(i).b14
                Next
            Else
                ' The questions follow the same precedence as for BDL. A count difference asks
                ' More or Less; equal counts ask about sequence first, then types.
                If Number_of_CMLtmp = 0 Then
                    answer1 = MessageBox.Show("No CML-Boards found! Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    If var_buffer_bl = True Then
                        answer1 = MessageBox.Show("Differences in CML board sequence found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If var_buffer_bl1 = True And var_buffer_bl = False Then
                        answer1 = MessageBox.Show("Differences in CML board types found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If Number_of_CMLtmp <> Number_of_CML Then
                        If Number_of_CMLtmp > Number_of_CML Then
                            answer1 = MessageBox.Show("More CML boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            answer1 = MessageBox.Show("Less CML boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                    End If
                End If
                ' On Yes the stored CML entries are overwritten and the count is replaced. No
                ' refresh routine is called for CML.
                If answer1 = MsgBoxResult.Yes Then
                    For i = 1 To Number_of_CMLtmp
                        cml_boards(i).number = cml_boards_tmp_sort(i).number
                        cml_boards(i).cml_type = cml_boards_tmp_sort(i).cml_type
                        cml_boards(i).description = cml_boards_tmp_sort(i).description
                        cml_boards(i).product = cml_boards_tmp_sort(i).product
                        cml_boards(i).dccadr = cml_boards_tmp_sort(i).dccadr
                        cml_boards(i).b10 = cml_boards_tmp_sort(i).b10
                        cml_boards(i).b13 = cml_boards_tmp_sort(i).b13
                        cml_boards(i).b14 = cml_boards_tmp_sort(i).b14
                    Next
                    ' Number_of_CML takes the detected count even when that count is zero, and the
                    ' check below relies on this.
                    Number_of_CML = Number_of_CMLtmp
                    ' The registry is updated here only when no CML boards remain, writing an
                    ' empty CML string and a count of 0. A non-empty CML list is not saved by this
                    ' routine.
                    If Number_of_CML = 0 Then
                        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                        If key Is Nothing Then
                            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                            key = parentKey.CreateSubKey("Loconet-Checker")
                            parentKey.Close()
                        End If
                        key.SetValue("CML", "")
                        key.SetValue("CMLNumber", Number_of_CML)
                    End If

                End If
            End If
        End If

        'LocoIO
        var_buffer_bl1 = False
        ' In the LocoIO comparison, var_buffer_bl marks a differing adr and var_buffer_bl1 a
        ' differing sub_adr. Again they are set only when the counts match.
        var_buffer_bl = False
        If Number_of_LocoIOtmp = Number_of_LocoIO Then
            For i = 1 To Number_of_LocoIOtmp
                If LocoIO_boards(i).adr <> LocoIO_boards_tmp_sort(i).adr Then
                    var_buffer_bl = True
                End If
                If LocoIO_boards(i).sub_adr <> LocoIO_boards_tmp_sort(i).sub_adr Then
                    var_buffer_bl1 = True
                End If
            Next
        End If
        If Number_of_LocoIOtmp = 0 And Number_of_LocoIO = 0 Then
        Else
            ' On a full match adr, sub_adr and sv_version are copied from the sort array without
            ' asking and without saving.
            If Number_of_LocoIOtmp = Number_of_LocoIO And var_buffer_bl = False And var_buffer_bl1 = False Then
                For i = 1 To Number_of_LocoIOtmp
                    LocoIO_boards(i).adr = LocoIO_boards_tmp_sort(i).adr
                    LocoIO_boards(i).sub_adr = LocoIO_boards_tmp_sort(i).sub_adr
                    LocoIO_boards(i).sv_version = LocoIO_boards_tmp_sort(i).sv_version
                Next
            Else
                If Number_of_LocoIOtmp = 0 Then
                    answer1 = MessageBox.Show("No LocoIO-Boards found! Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    If var_buffer_bl = True Then
                        answer1 = MessageBox.Show("Differences in LocoIO board sequence found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    ' Shown only when every adr matches and some sub_adr differs.
                    If var_buffer_bl1 = True And var_buffer_bl = False Then
                        answer1 = MessageBox.Show("Differences in LocoIO board subaddresses found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If Number_of_LocoIOtmp <> Number_of_LocoIO Then
                        If Number_of_LocoIOtmp > Number_of_LocoIO Then
                            answer1 = MessageBox.Show("More LocoIO boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            answer1 = MessageBox.Show("Less LocoIO boards found. Overwrite current configuration?", "Autodetect", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                    End If
                End If
                ' On Yes the LocoIO list and count are replaced and saved under LocoIO and
                ' LocoIONumber.
                If answer1 = MsgBoxResult.Yes Then
                    For i = 1 To Number_of_LocoIOtmp
                        LocoIO_boards(i).adr = LocoIO_boards_tmp_sort(i).adr
                        LocoIO_boards(i).sub_adr = LocoIO_boards_tmp_sort(i).sub_adr
                        LocoIO_boards(i).sv_version = LocoIO_boards_tmp_sort(i).sv_version
                    Next
                    Number_of_LocoIO = Number_of_LocoIOtmp
                    LocoIOstring = ""
                    For i = 1 To Number_of_LocoIO
                        ' sub_adr goes into the string through a String variable rather than
                        ' through Str, so it carries no leading space. For example, adr 81 with
                        ' sub-address 1 becomes " 81;1;".
                        var_buffer_string = LocoIO_boards(i).sub_adr
                        LocoIOstring = LocoIOstring & Str(LocoIO_boards(i).adr) & ";" & var_buffer_string & ";"
                    Next

                    key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
                    If key Is Nothing Then
                        Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                        key = parentKey.CreateSubKey("Loconet-Checker")
                        parentKey.Close()
                    End If
                    key.SetValue("LocoIO", LocoIOstring)
                    key.SetValue("LocoIONumber", Number_of_LocoIO)

                End If
            End If
        End If

        ' The start time and read_all_module are set before start_read_opsw_BDL is called, so both
        ' are already in place when that read begins.
        OPSW_start_time = Date.Now
        read_all_module = True

        ' The option-switch read starts with the BDL boards whatever the user answered above, so
        ' it works on whichever lists are current at this point.
        start_read_opsw_BDL()

    End Sub
End Class

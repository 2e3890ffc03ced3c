' Reads the saved checker settings from the current user's registry under Software\Loconet-Checker
' and copies them into LoconetChecker's shared fields and this form's fields. CML, BDL and DS64
' boards are stored as a count value plus a semicolon-delimited string, and DS54 addresses are
' stored as 96 numbered values read in consecutive pairs. load_registry sets Number_DS to the BDL
' count before it calls DS54_convert and DS64_convert. Those two then append occupancy slots after
' the BDL slots and add each board's inputs to Unknown_Counter_Default, and DS64_convert can reuse
' a slot it finds through Adr_DS. A setting that is absent keeps its default or current value.
Option Strict Off
Option Explicit On 
Imports Microsoft
Partial Public Class frmBDL
#Region " Windows Form Designer generated code "
    Inherits System.Windows.Forms.Form

#End Region

    ''' <summary>
    ''' Reads every stored setting in one pass and creates any missing key first, so later reads
    ''' never run against a null key. An absent value comes back as Nothing, which CInt and CBool
    ''' turn into 0 and False and CStr turns into an empty string. Every "&lt;&gt; """ test below
    ''' treats it as empty.
    ''' </summary>
    Friend Sub load_registry()
        Dim AppKey As Microsoft.Win32.RegistryKey
        Dim BDLKey As Microsoft.Win32.RegistryKey
        Dim convert_array As String

        Dim count_loop As Integer
        ' The key is opened writable, and if it is missing it is created through the writable
        ' Software key, which is then closed.
        AppKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If AppKey Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            AppKey = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If
        ' The DS54 subkey holds the DS54_1 to DS54_96 address values that are read further down.
        BDLKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\DS54", True)
        If BDLKey Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            BDLKey = parentKey.CreateSubKey("Loconet-Checker\DS54")
            parentKey.Close()
        End If
        ' Only the presence of a non-empty "Number_BDL" value triggers the wipe. After the tree is
        ' deleted and recreated, every value read from AppKey below is absent, so counts become
        ' zero and settings fall back to their defaults.
        If AppKey.GetValue("Number_BDL") <> "" Then
            'Delete Old Registry
            AppKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            AppKey.DeleteSubKeyTree("Loconet-Checker")
            AppKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            AppKey = AppKey.CreateSubKey("Loconet-Checker")
        End If
        ' The stored flag is negated before ButtonList_Click is called directly with a dummy
        ' sender and empty arguments, so the handler runs with listVisible holding the opposite of
        ' the saved setting.
        listVisible = CBool(AppKey.GetValue("BDLListVisible"))
        listVisible = Not listVisible
        ButtonList_Click(New Object, New EventArgs)
        ' The count limits the parsing loop. If there are fewer records than the count, the
        ' missing separators make IndexOf return -1 and Remove throw.
        LoconetChecker.Number_CML = CInt(AppKey.GetValue("CMLNumber"))
        'Get CML IDs
        convert_array = CStr(AppKey.GetValue("CML"))
        ' Each CML record has four fields: number, type code, DCC address and display flag, each
        ' followed by ';'. For example, with "12;3;100;True;" the first separator is at index 2,
        ' so part is "12" and the rest becomes "3;100;True;". cml_boards is filled from index 1.
        For count_loop = 1 To LoconetChecker.Number_CML
            ' Remove(position, Length - position) keeps only the text before the separator, and
            ' the next Remove drops that field together with its ';'.
            Dim position As Integer = convert_array.IndexOf(";")
            Dim part As String = convert_array.Remove(position, convert_array.Length - position)
            convert_array = convert_array.Remove(0, position + 1)
            cml_boards(count_loop).number = CInt(part)
            ' Type codes 1, 2, 3, 4 and 7 are mapped, and any other code leaves cml_type as it was
            ' before the call.
            position = convert_array.IndexOf(";")
            part = convert_array.Remove(position, convert_array.Length - position)
            convert_array = convert_array.Remove(0, position + 1)
            'CML Type
            Select Case CInt(part)
                Case 3
                    cml_boards(count_loop).cml_type = LoconetChecker.cml_type.DTM16_RevB
                Case 2
                    cml_boards(count_loop).cml_type = LoconetChecker.cml_type.DTM16_RevA
                Case 4
                    cml_boards(count_loop).cml_type = LoconetChecker.cml_type.DTM30
                Case 1
                    cml_boards(count_loop).cml_type = LoconetChecker.cml_type.SIGM10
                Case 7
                    cml_boards(count_loop).cml_type = LoconetChecker.cml_type.CML_unkown
            End Select
            ' The DCC address field must also end with ';', because the display field that follows
            ' it is optional.
            position = convert_array.IndexOf(";")
            part = convert_array.Remove(position, convert_array.Length - position)
            cml_boards(count_loop).dccadr = CInt(part)
            convert_array = convert_array.Remove(0, position + 1)
            ' If the display field has no trailing separator, position is -1, display keeps its
            ' old value, and the Remove below removes nothing.
            position = convert_array.IndexOf(";")
            If position <> -1 Then
                part = convert_array.Remove(position, convert_array.Length - position)
                cml_boards(count_loop).display = CBool(part)
            End If
            ' The last record is not trimmed, since the string is not used again after the loop.
            If count_loop <> LoconetChecker.Number_CML Then
                convert_array = convert_array.Remove(0, position + 1)
            End If
        Next count_loop

        ' Number_DS starts at the BDL count, so the DS54 and DS64 slots added below are numbered
        ' after the BDL boards.
        LoconetChecker.Number_BDL = CInt(AppKey.GetValue("BDLNumber"))
        LoconetChecker.Number_DS = LoconetChecker.Number_BDL

        'Get BDL IDs
        convert_array = CStr(AppKey.GetValue("BDL"))
        ' Each BDL record has two fields, number and type code, and both must end with ';',
        ' including those of the last record. For example, "3;1;" gives board number 3 of type
        ' bdl168.
        For count_loop = 1 To LoconetChecker.Number_BDL
            Dim position As Integer = convert_array.IndexOf(";")
            Dim part As String = convert_array.Remove(position, convert_array.Length - position)
            convert_array = convert_array.Remove(0, position + 1)
            bdl_boards(count_loop).number = CShort(part)
            position = convert_array.IndexOf(";")
            part = convert_array.Remove(position, convert_array.Length - position)
            ' The remainder is trimmed only between records. The type text in part is already
            ' extracted at this point, so the order of these steps does not change the result.
            If count_loop <> LoconetChecker.Number_BDL Then
                convert_array = convert_array.Remove(0, position + 1)
            End If
            'BDL Type
            Select Case CInt(part)
                ' Code 0 maps to bdl162 and code 1 to bdl168. Every other code, including codes
                ' that are not integers once CInt has run, is treated as unknown, but text that is
                ' not numeric makes CInt throw before Select Case is reached.
                Case 0
                    bdl_boards(count_loop).bdl_type = LoconetChecker.bdl_type.bdl162
                Case 1
                    bdl_boards(count_loop).bdl_type = LoconetChecker.bdl_type.bdl168
                Case Else
                    bdl_boards(count_loop).bdl_type = LoconetChecker.bdl_type.bdl_unkown
            End Select
        Next count_loop


        ' Each BDL board counts as 16 inputs. The DS54 and DS64 conversions below add 8 or 16 more
        ' per board half, so this assignment must come before them.
        LoconetChecker.Unknown_Counter_Default = 16 * LoconetChecker.Number_BDL

        'Get DS54 Addresses


        DS54_convert(CType(BDLKey.GetValue("DS54_1"), String), CType(BDLKey.GetValue("DS54_2"), String))
        ' Each call passes one consecutive odd/even pair (DS54_1 with DS54_2, DS54_3 with DS54_4,
        ' and so on), so 48 calls cover all 96 values. A pair where both values are absent adds no
        ' slot.
        DS54_convert(CType(BDLKey.GetValue("DS54_3"), String), CType(BDLKey.GetValue("DS54_4"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_5"), String), CType(BDLKey.GetValue("DS54_6"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_7"), String), CType(BDLKey.GetValue("DS54_8"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_9"), String), CType(BDLKey.GetValue("DS54_10"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_11"), String), CType(BDLKey.GetValue("DS54_12"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_13"), String), CType(BDLKey.GetValue("DS54_14"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_15"), String), CType(BDLKey.GetValue("DS54_16"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_17"), String), CType(BDLKey.GetValue("DS54_18"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_19"), String), CType(BDLKey.GetValue("DS54_20"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_21"), String), CType(BDLKey.GetValue("DS54_22"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_23"), String), CType(BDLKey.GetValue("DS54_24"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_25"), String), CType(BDLKey.GetValue("DS54_26"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_27"), String), CType(BDLKey.GetValue("DS54_28"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_29"), String), CType(BDLKey.GetValue("DS54_30"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_31"), String), CType(BDLKey.GetValue("DS54_32"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_33"), String), CType(BDLKey.GetValue("DS54_34"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_35"), String), CType(BDLKey.GetValue("DS54_36"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_37"), String), CType(BDLKey.GetValue("DS54_38"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_39"), String), CType(BDLKey.GetValue("DS54_40"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_41"), String), CType(BDLKey.GetValue("DS54_42"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_43"), String), CType(BDLKey.GetValue("DS54_44"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_45"), String), CType(BDLKey.GetValue("DS54_46"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_47"), String), CType(BDLKey.GetValue("DS54_48"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_49"), String), CType(BDLKey.GetValue("DS54_50"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_51"), String), CType(BDLKey.GetValue("DS54_52"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_53"), String), CType(BDLKey.GetValue("DS54_54"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_55"), String), CType(BDLKey.GetValue("DS54_56"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_57"), String), CType(BDLKey.GetValue("DS54_58"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_59"), String), CType(BDLKey.GetValue("DS54_60"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_61"), String), CType(BDLKey.GetValue("DS54_62"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_63"), String), CType(BDLKey.GetValue("DS54_64"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_65"), String), CType(BDLKey.GetValue("DS54_66"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_67"), String), CType(BDLKey.GetValue("DS54_68"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_69"), String), CType(BDLKey.GetValue("DS54_70"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_71"), String), CType(BDLKey.GetValue("DS54_72"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_73"), String), CType(BDLKey.GetValue("DS54_74"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_75"), String), CType(BDLKey.GetValue("DS54_76"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_77"), String), CType(BDLKey.GetValue("DS54_78"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_79"), String), CType(BDLKey.GetValue("DS54_80"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_81"), String), CType(BDLKey.GetValue("DS54_82"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_83"), String), CType(BDLKey.GetValue("DS54_84"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_85"), String), CType(BDLKey.GetValue("DS54_86"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_87"), String), CType(BDLKey.GetValue("DS54_88"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_89"), String), CType(BDLKey.GetValue("DS54_90"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_91"), String), CType(BDLKey.GetValue("DS54_92"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_93"), String), CType(BDLKey.GetValue("DS54_94"), String))
        DS54_convert(CType(BDLKey.GetValue("DS54_95"), String), CType(BDLKey.GetValue("DS54_96"), String))

        ' DS64 records use the same two-field "number;type;" layout as BDL records.
        LoconetChecker.Number_DS64 = CInt(AppKey.GetValue("DS64Number"))
        convert_array = CStr(AppKey.GetValue("DS64"))
        For count_loop = 1 To LoconetChecker.Number_DS64
            Dim position As Integer = convert_array.IndexOf(";")
            Dim part As String = convert_array.Remove(position, convert_array.Length - position)
            convert_array = convert_array.Remove(0, position + 1)
            ds64_boards(count_loop).number = CShort(part)
            position = convert_array.IndexOf(";")
            part = convert_array.Remove(position, convert_array.Length - position)
            If count_loop <> LoconetChecker.Number_DS64 Then
                convert_array = convert_array.Remove(0, position + 1)
            End If
            'DS64 Type
            Select Case CInt(part)
                Case 0
                    ds64_boards(count_loop).ds64_type = LoconetChecker.ds64_type.ds64
                ' Only code 0 maps to ds64, and every other code is treated as unknown.
                Case Else
                    ds64_boards(count_loop).ds64_type = LoconetChecker.ds64_type.ds64_unkown
            End Select
            ' The board number is turned into a sensor slot whatever its type code is, so unknown
            ' DS64 boards still occupy slots and add to the counter.
            DS64_convert(ds64_boards(count_loop).number)
        Next count_loop
        ' An absent AutoUpdateScreen or UpdateMessage value defaults to True, while an absent
        ' AutoUpdateLocoBufferCounter becomes False through CBool(Nothing).
        If AppKey.GetValue("AutoUpdateScreen") <> "" Then
            LoconetChecker.AutoUpdateScreen = CBool(AppKey.GetValue("AutoUpdateScreen"))
        Else
            LoconetChecker.AutoUpdateScreen = True
        End If
        If AppKey.GetValue("UpdateMessage") <> "" Then
            LoconetChecker.AutoUpdateMessage = CBool(AppKey.GetValue("UpdateMessage"))
        Else
            LoconetChecker.AutoUpdateMessage = True
        End If
        LoconetChecker.AutoUpdateLocobufferCounter = CBool(AppKey.GetValue("AutoUpdateLocoBufferCounter"))
        ' The refresh interval defaults to 3 when no value is stored.
        If AppKey.GetValue("AutoUpdateScreenInterval") <> "" Then
            LoconetChecker.AutoUpdateScreenInterval = CInt(AppKey.GetValue("AutoUpdateScreenInterval"))
        Else
            LoconetChecker.AutoUpdateScreenInterval = 3
        End If

        ' Normal transmission is the default when no value is stored.
        If AppKey.GetValue("Transmitt_Normal") = "" Then
            LoconetChecker.ButtonNormal = True
        Else
            LoconetChecker.ButtonNormal = CBool(AppKey.GetValue("Transmitt_Normal"))
        End If

        ' The priority setting is always the opposite of the normal one, so exactly one of the two
        ' is set.
        LoconetChecker.ButtonPriority = Not LoconetChecker.ButtonNormal
        ' The three message flags are False when no value is stored.
        LoconetChecker.SwitchMsg = CBool(AppKey.GetValue("SwitchMsg"))
        LoconetChecker.SpeedMsg = CBool(AppKey.GetValue("SpeedMsg"))
        LoconetChecker.IntMsg = CBool(AppKey.GetValue("IntMsg"))
        ' Default numbers are 1 for the switch, 44 for the slot and 1 for the interface.
        If AppKey.GetValue("SwitchNr") = "" Then
            LoconetChecker.SwitchNr = 1
        Else
            LoconetChecker.SwitchNr = CInt(AppKey.GetValue("SwitchNr"))
        End If
        If AppKey.GetValue("SlotNr") = "" Then
            LoconetChecker.SlotNr = 44
        Else
            LoconetChecker.SlotNr = CInt(AppKey.GetValue("SlotNr"))
        End If
        If AppKey.GetValue("IntNr") = "" Then
            LoconetChecker.IntNr = 1
        Else
            LoconetChecker.IntNr = CInt(AppKey.GetValue("IntNr"))
        End If

        ' When no split position is stored, BDLSplitPos keeps the value it had before
        ' load_registry ran.
        If AppKey.GetValue("BDLSplitPos") <> "" Then
            BDLSplitPos = CShort(AppKey.GetValue("BDLSplitPos"))
        End If

        ' BDLKey is reused here for the BDL subkey, which holds the display column settings.
        BDLKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\BDL", True)
        If BDLKey Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            BDLKey = parentKey.CreateSubKey("Loconet-Checker\BDL")
            parentKey.Close()
        End If
        ' Each of DispCol0 to DispCol7 is overwritten only when its value is present and
        ' non-empty, so absent values keep the form's current widths.
        If BDLKey.GetValue("DispCol0") <> "" Then
            DispCol0 = CShort(BDLKey.GetValue("DispCol0"))
        End If
        If BDLKey.GetValue("DispCol1") <> "" Then
            DispCol1 = CShort(BDLKey.GetValue("DispCol1"))
        End If
        If BDLKey.GetValue("DispCol2") <> "" Then
            DispCol2 = CShort(BDLKey.GetValue("DispCol2"))
        End If
        If BDLKey.GetValue("DispCol3") <> "" Then
            DispCol3 = CShort(BDLKey.GetValue("DispCol3"))
        End If
        If BDLKey.GetValue("DispCol4") <> "" Then
            DispCol4 = CShort(BDLKey.GetValue("DispCol4"))
        End If
        If BDLKey.GetValue("DispCol5") <> "" Then
            DispCol5 = CShort(BDLKey.GetValue("DispCol5"))
        End If
        If BDLKey.GetValue("DispCol6") <> "" Then
            DispCol6 = CShort(BDLKey.GetValue("DispCol6"))
        End If
        If BDLKey.GetValue("DispCol7") <> "" Then
            DispCol7 = CShort(BDLKey.GetValue("DispCol7"))
        End If
        BDLKey.Close()

    End Sub

    ''' <summary>
    ''' Places one DS64 board into the sensor slot table under the effective address it shares with
    ''' its neighbour. It either reuses the slot already recorded for that address or appends a new
    ''' one after Number_DS, and then merges the board into that slot's board_type.
    ''' </summary>
    Private Sub DS64_convert(ByVal ds64_adr As Integer)
        Dim sensor As LoconetChecker.sensor_type
        Dim count_loop, check_start_position As Integer
        Dim effective_adress As Short

        ' The board number is scaled by 4. Odd board numbers land on a multiple of 8 and fill the
        ' first half, and even ones fill the second half of the same effective address. Traced:
        ' board 1 gives 0, first half, CShort(-1/8 + 1) = 1; board 2 gives 4, second half,
        ' CShort((4-4-1)/8 + 1) = 1; board 3 gives 8, first half, CShort(7/8 + 1) = 2.
        ds64_adr = (ds64_adr - 1) * 4
        check_start_position = ds64_adr Mod 8
        If check_start_position = 0 Then
            sensor = LoconetChecker.sensor_type.DS64_1
            effective_adress = CShort(((ds64_adr - 1) / 8) + 1)
        Else
            sensor = LoconetChecker.sensor_type.DS64_2
            effective_adress = CShort(((ds64_adr - 4 - 1) / 8) + 1)
        End If
        ' A non-zero Adr_DS entry means an earlier DS64 already owns this effective address, so
        ' both halves are placed in the same slot.
        If LoconetChecker.Adr_DS(effective_adress) <> 0 Then
            count_loop = LoconetChecker.Adr_DS(effective_adress)
        Else
            LoconetChecker.Number_DS += 1
            count_loop = LoconetChecker.Number_DS
        End If
        ' The forward map (DS_Adr) and the reverse map (Adr_DS) are written together, so later
        ' lookups by address find this slot.
        LoconetChecker.DS_Adr(count_loop) = effective_adress
        LoconetChecker.Adr_DS(effective_adress) = count_loop
        LoconetChecker.DS_Msg(count_loop, 0, 1).counter = effective_adress
        ' Each branch either merges the board with the other half already stored in the slot or
        ' reports a clash. On a clash, the box's Yes/No answer is ignored, board_type stays as it
        ' was and no inputs are added.
        If sensor = LoconetChecker.sensor_type.DS64_1 Then
            Select Case LoconetChecker.DS_Msg(count_loop, 0, 1).board_type
                Case LoconetChecker.sensor_type.BDL16
                    MessageBox.Show("Adresse BDLxx & DS64 twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS54_1, LoconetChecker.sensor_type.DS54_1_2
                    MessageBox.Show("Adresse DS54 & DS64 twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS64_1_2
                    MessageBox.Show("Adresse DS64 twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS64_1
                    MessageBox.Show("Adresse ??? twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS64_2
                    ' A first half joining an existing second half turns the slot into a full DS64
                    ' and adds its 8 inputs.
                    LoconetChecker.DS_Msg(count_loop, 0, 1).board_type = LoconetChecker.sensor_type.DS64_1_2
                    LoconetChecker.Unknown_Counter_Default += 8
                Case Else
                    ' Any other existing board_type is replaced by DS64_1, and 8 inputs are added.
                    LoconetChecker.DS_Msg(count_loop, 0, 1).board_type = LoconetChecker.sensor_type.DS64_1
                    LoconetChecker.Unknown_Counter_Default += 8
            End Select
        Else
            ' The second half mirrors the first: it clashes with BDL16, DS54_2, DS54_1_2, DS64_1_2
            ' or an existing DS64_2, merges with DS64_1, and otherwise becomes DS64_2.
            Select Case LoconetChecker.DS_Msg(count_loop, 0, 1).board_type
                Case LoconetChecker.sensor_type.BDL16
                    MessageBox.Show("Adresse BDLxx & DS64 twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS54_2, LoconetChecker.sensor_type.DS54_1_2
                    MessageBox.Show("Adresse DS54 & DS64 twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS64_1_2
                    MessageBox.Show("Adresse DS64 twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS64_2
                    MessageBox.Show("Adresse ??? twice", "...", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case LoconetChecker.sensor_type.DS64_1
                    LoconetChecker.DS_Msg(count_loop, 0, 1).board_type = LoconetChecker.sensor_type.DS64_1_2
                    LoconetChecker.Unknown_Counter_Default += 8
                Case Else
                    LoconetChecker.DS_Msg(count_loop, 0, 1).board_type = LoconetChecker.sensor_type.DS64_2
                    LoconetChecker.Unknown_Counter_Default += 8
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Turns one pair of DS54 address strings into a new sensor slot appended after Number_DS. An
    ''' empty pair adds nothing. Text that is not numeric makes CInt throw.
    ''' </summary>
    Private Sub DS54_convert(ByVal ds1 As String, ByVal ds2 As String)
        Dim effective_adress As Short
        ' Trim turns an absent registry value (Nothing) into an empty string, so empty and missing
        ' addresses are treated the same.
        ds1 = Trim(ds1)
        ds2 = Trim(ds2)
        If ds1 <> "" Or ds2 <> "" Then
            LoconetChecker.Number_DS += 1
            ' When both halves are given, only ds1 sets the effective address and the slot counts
            ' 16 inputs. Example: ds1 = 9 gives CShort(8/8 + 1) = 2. Division with "/" is floating
            ' point and CShort rounds, so ds1 = 13 gives 2.5, which rounds to 2.
            If ds1 <> "" And ds2 <> "" Then
                effective_adress = CShort(((CInt(ds1) - 1) / 8) + 1)
                LoconetChecker.DS_Adr(LoconetChecker.Number_DS) = effective_adress
                LoconetChecker.DS_Msg(LoconetChecker.Number_DS, 0, 1).counter = effective_adress
                LoconetChecker.DS_Msg(LoconetChecker.Number_DS, 0, 1).board_type = LoconetChecker.sensor_type.DS54_1_2
                LoconetChecker.Unknown_Counter_Default += 16
            ElseIf ds1 <> "" Then
                effective_adress = CShort(((CInt(ds1) - 1) / 8) + 1)
                LoconetChecker.DS_Adr(LoconetChecker.Number_DS) = effective_adress
                LoconetChecker.DS_Msg(LoconetChecker.Number_DS, 0, 1).counter = effective_adress
                LoconetChecker.DS_Msg(LoconetChecker.Number_DS, 0, 1).board_type = LoconetChecker.sensor_type.DS54_1
                LoconetChecker.Unknown_Counter_Default += 8
            Else
                ' A second half alone is shifted down by 4 before dividing, so ds2 = 5 maps to
                ' address 1, the same address that ds1 = 1 gives.
                effective_adress = CShort(((CInt(ds2) - 4 - 1) / 8) + 1)
                LoconetChecker.DS_Adr(LoconetChecker.Number_DS) = effective_adress
                LoconetChecker.DS_Msg(LoconetChecker.Number_DS, 0, 1).counter = effective_adress
                LoconetChecker.DS_Msg(LoconetChecker.Number_DS, 0, 1).board_type = LoconetChecker.sensor_type.DS54_2
                LoconetChecker.Unknown_Counter_Default += 8
            End If
        End If
    End Sub

End Class

Imports RRAutoLib.Loconet
Imports Microsoft.Win32

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

#Region "SE"
    ''' <summary>
    ''' Same steps as pm_refresh for the SE8C boards: one column per board, then one row per shown
    ''' switch, or in Easy View one row per SE_OPSW_logic entry.
    ''' </summary>
    Private Sub se_refresh(ByVal old_number As Integer, ByVal new_number As Integer)
        Me.SE_Grid.Redraw = False
        Me.SE_Grid.Rows.Count = 33
        Me.SE_Grid(1, 1) = "Board Number"
        Me.SE_Grid(2, 1) = "Board Model"
        If Not SEfirst_run_settings Then
            'Alte Spalten löschen
            For g As Int16 = 1 To old_number
                Me.SE_Grid.Cols.Remove(1 + old_number - g + 1)
            Next g
        End If
        'Neue Spalten erzeugen
        For g As Int16 = 1 To new_number
            Me.SE_Grid.Cols.Insert(1 + g).Caption = "SE" & CType(g, String)
            Me.SE_Grid.Cols(1 + g).TextAlignFixed = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Me.SE_Grid.Cols(1 + g).Width = If(se_ops_logic, 220, 60)
            Me.SE_Grid.Cols(1 + g).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            If Not se_ops_logic Then Me.SE_Grid.Cols(1 + g).DataType = GetType(System.Boolean)
            If SEfirst_run_settings Then Me.SE_Grid.Cols(1 + g).AllowEditing = False
            rg = SE_Grid.GetCellRange(1, 1 + g)
            rg.Style = cs_nr
            Me.SE_Grid(1, 1 + g) = se_boards(g).number
            rg = SE_Grid.GetCellRange(2, 1 + g)
            rg.Style = Choose(se_boards(g).se_type + 1, cs_type2, cs_type3, cs_type4)
            SE_Grid(2, 1 + g) = Choose(se_boards(g).se_type + 1, "SE8C", "SE8F", "SE?") & "(" & se_boards(g).board_model & ")"
        Next g
        Dim line As Int16 = 3
        Me.SE_Grid.Cols(0).Visible = Not se_ops_logic
        ' As in pm_refresh, Easy View marks only the default switches active.
        For g As Int16 = 1 To 30
            SE_OPSW(0, g).active = SE_OPSW(0, g).def Or (se_ops_all And Not se_ops_logic)
            SE_OPSW(0, g).grid_line = 999
            If SE_OPSW(0, g).active And Not se_ops_logic Then
                Me.SE_Grid(line, 0) = "OPSW" & Format(g, "00")
                Me.SE_Grid(line, 1) = SE_OPSW(0, g).description
                rg = SE_Grid.GetCellRange(line, 1)
                rg.Style = cs_SEwhite
                SE_OPSW(0, g).grid_line = line
                line = line + 1
            End If
        Next g
        If se_ops_logic Then
            For g As Int16 = 1 To ConstNumberSELogic
                SE_OPSW_logic(g).grid_line = line
                If SE_OPSW_logic(g).data_type = data_type.header Then
                    Me.SE_Grid(line, 1) = SE_OPSW_logic(g).description
                    rg = SE_Grid.GetCellRange(line, 1)
                    rg.Style = cs_SEheader
                Else
                    Me.SE_Grid(line, 1) = "       " & SE_OPSW_logic(g).description
                End If
                line = line + 1
            Next g
        End If
        Me.SE_Grid.Rows.Count = line
        SE_Grid.Redraw = True
    End Sub

    Private Sub se_opsw_update(ByVal board As Integer, ByVal i As Integer)
        Dim z As Integer = SE_OPSW(0, i).logic_number
        If z <> 0 Then logic_cell(True, z, board, group_value(SE_OPSW, board, opsw_group(True, z, i)))
    End Sub

    Private Sub SE_default(ByVal y As Integer, ByVal x As Integer, ByVal z As Integer)
        logic_default(True, y, x, z)
    End Sub
#End Region

#Region "PM"
    Private Sub pm_opsw_update(ByVal board As Integer, ByVal i As Integer)
        Dim z As Integer = PM_OPSW(0, i).logic_number
        If z <> 0 Then logic_cell(False, z, board, group_value(PM_OPSW, board, opsw_group(False, z, i)))
    End Sub

    Private Sub PM_default(ByVal y As Integer, ByVal x As Integer, ByVal z As Integer)
        logic_default(False, y, x, z)
    End Sub

    Private Sub ButtonPMSaveDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPMSaveDefault.Click
        Dim answer As String = "6"
        Dim s As String
        Dim ks As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\OPSW_PM", True)
        If ks Is Nothing Then
            ks = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\", True)
            ks = ks.CreateSubKey("OPSW_PM")
        Else
            answer = CStr(MessageBox.Show("Do you want to overwrite your current defaults ?", "Save PM-OPSW", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
        End If
        If answer = MsgBoxResult.Yes Then
            ' The layout ButtonPMCompareWithDefault reads: "PM<n>" 30 states, and in Easy View
            ' "PM_Logic<n>" the ConstNumberPMLogic cells of rows 3 on.
            For i As Integer = 1 To Number_of_PM
                s = ""
                For j As Integer = 1 To 30
                    s = s & CStr(PM_OPSW(i, j).state) & ";"
                Next
                ks.SetValue("PM" & pm_boards(i).number, s)
                If pm_ops_logic Then
                    s = ""
                    For j As Integer = 1 To ConstNumberPMLogic
                        s = s & PM_Grid.Item(j + 2, i + 1) & ";"
                    Next
                    ks.SetValue("PM_Logic" & pm_boards(i).number, s)
                End If
            Next
            MessageBox.Show("PM-OPSW successfully saved", "Save PM-OPSW", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ks.Close()
    End Sub
#End Region

#Region "PM and SE Easy View"
    ''' <summary>
    ''' Switches behind PM (se False) or SE (se True) Easy-View row z, lowest bit first. i is the
    ''' switch carrying the row's logic_number, the last of its group.
    ''' </summary>
    Private Function opsw_group(ByVal se As Boolean, ByVal z As Integer, ByVal i As Integer) As Integer()
        If Not se And z = 2 Then Return New Integer() {1, 2, 9}
        If Not se And (z = 4 Or z = 7 Or z = 10 Or z = 13) Then Return New Integer() {i - 2, i}
        If se And (z = 3 Or z = 4) Then Return New Integer() {i - 2, i - 1, i}
        If se And z = 5 Then Return New Integer() {i - 1, i}
        Return New Integer() {i}
    End Function

    ''' <summary>
    ''' The value of a switch group of board b, closed = 1: for a combo row the index into its
    ''' ComboList.
    ''' </summary>
    Private Function group_value(ByVal a(,) As opsw, ByVal b As Integer, ByVal g() As Integer) As Integer
        For k As Integer = 0 To g.Length - 1
            If a(b, g(k)).state = opsw_state.closed Then group_value += 1 << k
        Next
    End Function

    ''' <summary>
    ''' Flags the switch group of board b as modified and, for v 0 or more, sets it to value v.
    ''' </summary>
    Private Sub set_group(ByVal a(,) As opsw, ByVal b As Integer, ByVal g() As Integer, ByVal v As Integer)
        For k As Integer = 0 To g.Length - 1
            a(b, g(k)).modified = True
            If v >= 0 Then a(b, g(k)).state = (v >> k) And 1
        Next
    End Sub

    ''' <summary>
    ''' Board b has no saved defaults (it was added after they were saved): its own states of
    ''' switch table a become its defaults in d, none of them differing.
    ''' </summary>
    Private Sub keep_states_as_defaults(ByVal a(,) As opsw, ByVal d(,) As opsw, ByVal b As Integer)
        For k As Integer = 1 To UBound(a, 2)
            d(b, k).state = a(b, k).state
            d(b, k).modified = False
        Next
    End Sub

    ''' <summary>
    ''' Style of PM or SE Easy-View row z: kind 0 plain, 1 changed, 2 default.
    ''' </summary>
    Private Function logic_style(ByVal se As Boolean, ByVal z As Integer, ByVal kind As Integer) As C1.Win.C1FlexGrid.CellStyle
        Select Case If(se, 100, 0) + z
            Case 2 : Return Choose(kind + 1, cs_PMcombo, cs_PMcombochanged, cs_PMcombodefault)
            Case 4, 7, 10, 13 : Return Choose(kind + 1, cs_PMcombo2, cs_PMcombochanged2, cs_PMcombodefault2)
            Case 102 : Return Choose(kind + 1, cs_SEcomboHead, cs_SEcomboHeadchanged, cs_SEcomboHeadDefault)
            Case 103, 104 : Return Choose(kind + 1, cs_SEcomboAspHead, cs_SEcomboAspHeadchanged, cs_SEcomboAspHeadDefault)
            Case 105 : Return Choose(kind + 1, cs_SEcomboAspect, cs_SEcomboAspectchanged, cs_SEcomboAspectdefault)
            Case 107 : Return Choose(kind + 1, cs_SEcomboMode, cs_SEcomboModechanged, cs_SEcomboModeDefault)
            Case Is >= 100 : Return Choose(kind + 1, cs_SEbool, cs_SEboolchanged, cs_SEbooldefault)
            Case Else : Return Choose(kind + 1, cs_PMbool, cs_PMboolchanged, cs_PMboolDefault)
        End Select
    End Function

    ''' <summary>
    ''' Item v of a ComboList (its first item is the empty one), or "" past its end.
    ''' </summary>
    Private Function combo_text(ByVal list As String, ByVal v As Integer) As String
        Dim s() As String = list.Split("|"c)
        If v + 1 < s.Length Then Return s(v + 1) Else Return ""
    End Function

    ''' <summary>
    ''' Draws the Easy-View cell of PM or SE row z for board b from the value v of its switches.
    ''' </summary>
    Private Sub logic_cell(ByVal se As Boolean, ByVal z As Integer, ByVal b As Integer, ByVal v As Integer)
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = If(se, SE_Grid, PM_Grid)
        Dim r As Integer = If(se, SE_OPSW_logic(z).grid_line, PM_OPSW_logic(z).grid_line)
        Dim cs As C1.Win.C1FlexGrid.CellStyle = logic_style(se, z, 0)
        rg = g.GetCellRange(r, b + 1)
        rg.Style = cs
        If cs.ComboList = "" Then g(r, b + 1) = (v = 1) Else g(r, b + 1) = combo_text(cs.ComboList, v)
    End Sub

    ''' <summary>
    ''' Cell (y, x) of row z now shows the saved default. The switches behind it are flagged, so
    ''' Set to Default writes their default states to board x - 1.
    ''' </summary>
    Private Sub logic_default(ByVal se As Boolean, ByVal y As Integer, ByVal x As Integer, ByVal z As Integer)
        Dim a(,) As opsw = If(se, SE_OPSW, PM_OPSW)
        Dim c As Integer = 1
        Do While a(0, c).logic_number <> z
            c += 1
        Loop
        rg = If(se, SE_Grid, PM_Grid).GetCellRange(y, x)
        rg.Style = logic_style(se, z, 2)
        set_group(a, x - 1, opsw_group(se, z, c), -1)
    End Sub

    ''' <summary>
    ''' Like the BDL and DS64 twins: an edited switch, or the switches behind an edited Easy-View
    ''' row, are marked modified and given the new state.
    ''' </summary>
    Private Sub PM_SE_grid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles PM_Grid.AfterEdit, SE_Grid.AfterEdit
        Dim se As Boolean = sender Is SE_Grid
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = sender
        Dim a(,) As opsw = If(se, SE_OPSW, PM_OPSW)
        Dim l() As opsw_logic = If(se, SE_OPSW_logic, PM_OPSW_logic)
        Dim col As Integer = g.Col
        Dim row As Integer = g.Row
        Dim n As Integer = 1
        Dim i As Integer = 1
        If se Then ComboBoxSe.Enabled = False Else ComboBoxPM.Enabled = False
        If se Then ButtonSECompareWithDefault.Enabled = False Else ButtonPMCompareWithDefault.Enabled = False
        rg = g.GetCellRange(row, col)
        If Not If(se, se_ops_logic, pm_ops_logic) Then
            While row <> a(0, n).grid_line
                n += 1
            End While
            rg.Style = logic_style(se, 0, 1)
            set_group(a, col - 1, New Integer() {n}, 1 - a(col - 1, n).state)
        Else
            While row <> l(n).grid_line
                n += 1
            End While
            While n <> a(0, i).logic_number
                i += 1
            End While
            rg.Style = logic_style(se, n, 1)
            If l(n).data_type = data_type.bool Then
                set_group(a, col - 1, New Integer() {i}, 1 - a(col - 1, i).state)
            Else
                ' Text that matches no item leaves the states as they are, still flagged.
                set_group(a, col - 1, opsw_group(se, n, i), Array.IndexOf(logic_style(se, n, 0).ComboList.Split("|"c), CStr(g(row, col))) - 1)
            End If
        End If
        g.Select(0, 0, False)
        If se Then ButtonSeWriteModified.Enabled = True Else ButtonPMWriteModified.Enabled = True
    End Sub

    ''' <summary>
    ''' The view combos of the BDL and PM tabs, as ComboBoxSe: "All Opsw" reads the boards the
    ''' first time, every other choice redraws from the switch arrays.
    ''' </summary>
    Private Sub ComboBoxBDL_PM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPM.SelectedIndexChanged, ComboBoxBDL.SelectedIndexChanged
        Dim bdl As Boolean = sender Is ComboBoxBDL
        If bdl And BDLfirst_run_settings Or Not bdl And PMfirst_run_settings Then Exit Sub
        If bdl Then
            ButtonBDLSetDefault.Enabled = False
            ButtonBDLCompareWithDefault.Enabled = True
            ButtonBDLWriteModified.Enabled = False
            bdl_ops_all = (ComboBoxBDL.Text = "All Opsw")
            bdl_opsw_load()
        Else
            ButtonPMSetDefault.Enabled = False
            ButtonPMCompareWithDefault.Enabled = True
            ButtonPMWriteModified.Enabled = False
            pm_ops_logic = (ComboBoxPM.Text = "Easy View")
            pm_ops_all = (ComboBoxPM.Text = "All Opsw")
            pm_opsw_load()
        End If
        If bdl And bdl_ops_all And Not BDL_all_OPSW_loaded Then
            disable_buttons()
            start_read_opsw_BDL()
            BDL_all_OPSW_loaded = True
        ElseIf Not bdl And pm_ops_all And Not PM_all_OPSW_loaded Then
            disable_buttons()
            start_read_opsw_PM()
            PM_all_OPSW_loaded = True
        Else
            For b As Integer = 1 To If(bdl, Number_of_BDL, Number_of_PM)
                For i As Integer = 1 To If(bdl, ConstNumberOPSWBDL, 30)
                    If bdl Then
                        If BDL_OPSW(0, i).active Then BDL_grid(BDL_OPSW(0, i).grid_line, b + 1) = (BDL_OPSW(b, i).state <> opsw_state.thrown)
                    ElseIf pm_ops_logic Then
                        pm_opsw_update(b, i)
                    ElseIf PM_OPSW(0, i).active Then
                        PM_Grid(PM_OPSW(0, i).grid_line, b + 1) = (PM_OPSW(b, i).state <> opsw_state.thrown)
                    End If
                Next
            Next
        End If
    End Sub
#End Region

#Region "DS64"
    ''' <summary>
    ''' Draws the Easy-View cell of the logic row tied to switch i of board b, with the same
    ''' texts DS64_grid_AfterEdit reads back.
    ''' </summary>
    Private Sub ds64_opsw_update(ByVal board As Integer, ByVal i As Integer)
        Dim z As Integer = DS64_OPSW(0, i).logic_number
        If z = 0 Then Exit Sub
        Dim v As Integer = DS64_OPSW(board, i).state
        Dim cs As C1.Win.C1FlexGrid.CellStyle = cs_DS64bool
        Select Case z
            Case 2 : cs = cs_DS64combotype : v = 1 - v
            Case 3 : cs = cs_DS64comboTime : v = group_value(DS64_OPSW, board, New Integer() {2, 3, 4, 5})
            Case 13 : cs = cs_DS64comboLast
            Case 14 : cs = cs_DS64comboStartup
            Case 17 : cs = cs_DS64comboMsg : v = 1 - v
            Case 23 : cs = cs_DS64comboPriority
        End Select
        rg = DS64_Grid.GetCellRange(DS64_OPSW_logic(z).grid_line, board + 1)
        rg.Style = cs
        If cs Is cs_DS64bool Then
            DS64_Grid(DS64_OPSW_logic(z).grid_line, board + 1) = (v = 1)
        Else
            DS64_Grid(DS64_OPSW_logic(z).grid_line, board + 1) = combo_text(cs.ComboList, v)
        End If
    End Sub

    ''' <summary>
    ''' As the PM, SE and BDL twins: the defaults loaded by Compare With Default, switches and
    ''' route entries, replace the values that differ, which are then written.
    ''' </summary>
    Private Sub ButtonDS64SetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDS64SetDefault.Click
        ButtonDS64SetDefault.Enabled = False
        For i As Integer = 1 To Number_of_DS64
            For j As Integer = 1 To ConstNumberOPSWDS64
                If DS64_OPSW(i, j).state <> DS64_OPSW_default(i, j).state Then DS64_OPSW(i, j).modified = True
                DS64_OPSW(i, j).state = DS64_OPSW_default(i, j).state
            Next
            For j As Integer = 16 To ConstNumberDS64Index
                With DS64Idx_default(i, j)
                    If .value1 <> DS64Idx(i, j).value1 Or .status1 <> DS64Idx(i, j).status1 Or .value2 <> DS64Idx(i, j).value2 Or .status2 <> DS64Idx(i, j).status2 Then
                        DS64Idx(i, j) = DS64Idx_default(i, j)
                        DS64Idx(i, j).modified = True
                    End If
                End With
            Next
        Next
        ' Write the changes
        ButtonDS64WriteModified_Click(New System.Object, New System.EventArgs)
    End Sub
#End Region

#Region "Autodetect"
    ''' <summary>
    ''' Starts the hardware detection: RxPacketAutodedect collects the replies into the *_tmp lists
    ''' for DedectionTime seconds, then TimerEventAutodetect sorts and stores them.
    ''' </summary>
    Private Sub HWAutodedect()
        Number_of_BDLtmp = 0
        Number_of_DS64tmp = 0
        Number_of_PMtmp = 0
        Number_of_SEtmp = 0
        Number_of_CMLtmp = 0
        Number_of_LocoIOtmp = 0
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketAutodedect
        AddHandler myTimer_Autodetect.Tick, AddressOf TimerEventAutodetect
        myTimer_Autodetect.Interval = CInt(DedectionTime) * 1000
        myTimer_Autodetect.Start()
        myTimer_Autodetect.Enabled = True
        ' An option switch read for family 7F: every PM4x, BDL16x, SE8C and DS64 answers with its
        ' family and model (Type 3).
        Dim PkMultiSense As New PkMultiSense
        PkMultiSense.Type = MultiSenseType.PM42
        PkMultiSense.Bytes(3) = &H7F
        LoconetChecker.LoconetAPI.TxPacket(PkMultiSense)
        ' Peer transfers from the PC: read of SV 0 at every LocoIO, and the SV discover request the
        ' CML boards answer.
        For Each q() As Integer In New Integer()() {New Integer() {&HE5, &H10, &H50, 0, 1, 0, 2, 0, 0, 0, 0, 0, 0, 0, 0}, _
                                                    New Integer() {&HE5, &H10, 1, 7, 2, &H10, 0, 0, 0, 0, &H10, 0, 0, 0, 0}}
            Dim pk As New Packet
            For k As Integer = 0 To 14
                pk.Bytes(k) = q(k)
            Next
            LoconetChecker.LoconetAPI.TxPacket(pk)
        Next
    End Sub
#End Region

#Region "CML"
    ''' <summary>
    ''' Last stage of the read-all chain (BDL, PM, SE, DS64, CML): lists the CML boards in CML_Grid
    ''' and ends the chain, as the other stages do when nothing is left to read.
    ''' </summary>
    Private Sub cml_read_cv()
        CML_Grid.Rows.Count = Number_of_CML + 1
        For cml_counter = 1 To Number_of_CML
            CML_Grid(cml_counter, 0) = cml_boards(cml_counter).number
            CML_Grid(cml_counter, 1) = cml_boards(cml_counter).cml_type.ToString
            CML_Grid(cml_counter, 2) = cml_boards(cml_counter).dccadr
            CML_Grid(cml_counter, 3) = cml_boards(cml_counter).sensoradr
            CML_Grid(cml_counter, 4) = cml_boards(cml_counter).display
        Next
        StatusBar1.Text = "Done ..."
        enable_buttons()
    End Sub
#End Region

End Class

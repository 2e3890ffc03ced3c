' Loads the saved hardware module lists (CML, LocoIO, SE and BDL boards) from the current user's
' registry key into the shared board arrays, sets up grid cell styles, saves window placement when
' the form closes, and handles replies while BDL option switches are being written. Each loader
' reads a count value and a semicolon-separated string, then takes fields off the front of that
' string in a fixed order for each board, so the string must hold at least that many groups. The
' SE and BDL loaders read the registry and create styles only while their first-run flag is set,
' then clear it, but they refresh their grid on every call. RxPacketBDL runs on the Loconet
' receive event: each LONG_ACK of type 8 or 9 updates the pending switch and its grid cell, then
' finds the next modified switch and either sends it or detaches its handlers and finishes.
Imports System.Threading
Imports RRAutoLib
Imports RRAutoLib.Loconet
Imports Microsoft.Win32

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Parses the "CML" registry string into cml_boards(1..CMLNumber), with four
    ''' semicolon-terminated fields per board: number, type code, DCC address and display flag. For
    ''' example, "12;3;100;True;" gives number 12, type DTM16_RevB, dccadr 100 and display True.
    ''' </summary>
    Sub CML_opsw_load()

        Dim leer As String
        Dim index As Integer
        Dim i As Integer
        Dim regSubKey As RegistryKey
        ' Opens the application key for writing; when it is absent, it is created under
        ' HKCU\Software so the reads below have a key to use.
        regSubKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If regSubKey Is Nothing Then
            Using regParent As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                regSubKey = regParent.CreateSubKey("Loconet-Checker")
            End Using
        End If

        Number_of_CML = regSubKey.GetValue("CMLNumber")

        Dim CML_NUM_String As String
        CML_NUM_String = regSubKey.GetValue("CML")

        For i = 1 To Number_of_CML
            ' Every field is taken the same way: the text before the first semicolon is kept in
            ' leer, then that text and its semicolon are cut from the front of the remaining
            ' string.
            index = CML_NUM_String.IndexOf(";")
            leer = CML_NUM_String.Remove(index, CML_NUM_String.Length - index)
            CML_NUM_String = CML_NUM_String.Remove(0, index + 1)
            cml_boards(i).number = CInt(leer)

            index = CML_NUM_String.IndexOf(";")
            leer = CML_NUM_String.Remove(index, CML_NUM_String.Length - index)
            CML_NUM_String = CML_NUM_String.Remove(0, index + 1)
            ' Type codes 1 to 7 map to board types; any other code leaves cml_type as it was.
            Select Case CInt(leer)
                Case 3 : cml_boards(i).cml_type = LoconetChecker.cml_type.DTM16_RevB
                Case 2 : cml_boards(i).cml_type = LoconetChecker.cml_type.DTM16_RevA
                Case 4 : cml_boards(i).cml_type = LoconetChecker.cml_type.DTM30
                Case 1 : cml_boards(i).cml_type = LoconetChecker.cml_type.SIGM10
                Case 5 : cml_boards(i).cml_type = LoconetChecker.cml_type.DSS1
                Case 6 : cml_boards(i).cml_type = LoconetChecker.cml_type.DAC20
                Case 7 : cml_boards(i).cml_type = LoconetChecker.cml_type.CML_unkown
            End Select

            index = CML_NUM_String.IndexOf(";")
            leer = CML_NUM_String.Remove(index, CML_NUM_String.Length - index)
            cml_boards(i).dccadr = CInt(leer)
            CML_NUM_String = CML_NUM_String.Remove(0, index + 1)

            ' The display flag is read only when a semicolon follows it; otherwise display keeps
            ' its earlier value.
            index = CML_NUM_String.IndexOf(";")
            If index <> -1 Then
                leer = CML_NUM_String.Remove(index, CML_NUM_String.Length - index)
                cml_boards(i).display = CBool(leer)
            End If
            ' Nothing is parsed after the last board, so its remainder is left in the string.
            If i <> Number_of_CML Then
                CML_NUM_String = CML_NUM_String.Remove(0, index + 1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads LocoIO boards from the "LocoIO" string, two semicolon-terminated fields per board:
    ''' address, then sub-address. For example, "81;1;82;2;" with LocoIONumber 2 gives adr 81 with
    ''' sub_adr 1, and adr 82 with sub_adr 2.
    ''' </summary>
    Sub locoio_opsw_load()

        Dim leer As String
        Dim index As Integer
        Dim i As Integer
        Dim regSubKey As RegistryKey
        regSubKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If regSubKey Is Nothing Then
            Using regParent As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                regSubKey = regParent.CreateSubKey("Loconet-Checker")
            End Using
        End If

        Number_of_LocoIO = regSubKey.GetValue("LocoIONumber")

        Dim LOCOIO_NUM_String As String
        LOCOIO_NUM_String = regSubKey.GetValue("LocoIO")

        For i = 1 To Number_of_LocoIO
            index = LOCOIO_NUM_String.IndexOf(";")
            leer = LOCOIO_NUM_String.Remove(index, LOCOIO_NUM_String.Length - index)
            LOCOIO_NUM_String = LOCOIO_NUM_String.Remove(0, index + 1)
            LocoIO_boards(i).adr = CShort(leer)

            index = LOCOIO_NUM_String.IndexOf(";")
            leer = LOCOIO_NUM_String.Remove(index, LOCOIO_NUM_String.Length - index)
            If i <> Number_of_LocoIO Then
                LOCOIO_NUM_String = LOCOIO_NUM_String.Remove(0, index + 1)
            End If
            ' leer was taken before the trim above, so the last board still gets its sub-address
            ' even though its field stays in the string.
            LocoIO_boards(i).sub_adr = leer

        Next

    End Sub

    ''' <summary>
    ''' Loads SE boards, then refreshes the SE grid and sets up cell styles; the registry read and
    ''' the style creation happen only while SEfirst_run_settings is True.
    ''' </summary>
    Sub SE_opsw_load()

        Dim leer As String
        Dim index As Integer
        Dim i As Integer
        Dim regSubKey As RegistryKey

        If SEfirst_run_settings Then
            regSubKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If regSubKey Is Nothing Then
                Using regParent As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                    regSubKey = regParent.CreateSubKey("Loconet-Checker")
                End Using
            End If

            Number_of_SE = regSubKey.GetValue("SENumber")

            Dim SE_NUM_String As String
            SE_NUM_String = regSubKey.GetValue("SE")

            ' Two fields per board: the board number and a type code, where 0 is se8c, 1 is se8f
            ' and any other value is se_unkown. For example, "7;1;" makes board 7 an se8f.
            For i = 1 To Number_of_SE
                index = SE_NUM_String.IndexOf(";")
                leer = SE_NUM_String.Remove(index, SE_NUM_String.Length - index)
                SE_NUM_String = SE_NUM_String.Remove(0, index + 1)
                se_boards(i).number = CShort(leer)

                index = SE_NUM_String.IndexOf(";")
                leer = SE_NUM_String.Remove(index, SE_NUM_String.Length - index)
                If i <> Number_of_SE Then
                    SE_NUM_String = SE_NUM_String.Remove(0, index + 1)
                End If
                If CInt(leer) = 0 Then
                    se_boards(i).se_type = LoconetChecker.se_type.se8c
                ElseIf CInt(leer) = 1 Then
                    se_boards(i).se_type = LoconetChecker.se_type.se8f
                Else
                    se_boards(i).se_type = LoconetChecker.se_type.se_unkown
                End If

            Next
        End If

        ' Runs on every call, so the grid is rebuilt from whatever se_boards and Number_of_SE
        ' already hold.
        se_refresh(Number_of_SE, Number_of_SE)

        If SEfirst_run_settings Then
            ' Adds the styles once: white for unchanged cells, light blue for changed ones, and
            ' default with matching fore- and background colours, so a cell's text does not stand
            ' out from its fill.
            cs_SEwhite = SE_Grid.Styles.Add("white")
            cs_SEwhite.BackColor = Color.White
            ' cs_changed and cs_default are shared with bdl_opsw_load, which reassigns them to
            ' BDL_grid styles; they refer to whichever grid's styles were created last.
            cs_changed = SE_Grid.Styles.Add("changed")
            cs_changed.BackColor = Color.LightBlue
            cs_default = SE_Grid.Styles.Add("default")
            cs_default.ForeColor = Color.LightGreen
            cs_default.BackColor = Color.LightGreen

            ' Clearing the flag keeps later calls from reading the registry again or adding the
            ' same style names twice.
            SEfirst_run_settings = False
        End If
    End Sub

    ''' <summary>
    ''' Works like SE_opsw_load but for BDL boards: type code 0 is bdl162, 1 is bdl168 and any other
    ''' value is bdl_unkown, and bdl_refresh runs on every call.
    ''' </summary>
    Sub bdl_opsw_load()

        Dim leer As String
        Dim index As Integer
        Dim i As Integer
        Dim regSubKey As RegistryKey

        If BDLfirst_run_settings Then
            regSubKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If regSubKey Is Nothing Then
                Using regParent As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
                    regSubKey = regParent.CreateSubKey("Loconet-Checker")
                End Using
            End If

            Number_of_BDL = regSubKey.GetValue("BDLNumber")

            Dim BDL_NUM_String As String
            BDL_NUM_String = regSubKey.GetValue("BDL")

            For i = 1 To Number_of_BDL
                index = BDL_NUM_String.IndexOf(";")
                leer = BDL_NUM_String.Remove(index, BDL_NUM_String.Length - index)
                BDL_NUM_String = BDL_NUM_String.Remove(0, index + 1)
                bdl_boards(i).number = CShort(leer)

                index = BDL_NUM_String.IndexOf(";")
                leer = BDL_NUM_String.Remove(index, BDL_NUM_String.Length - index)
                If i <> Number_of_BDL Then
                    BDL_NUM_String = BDL_NUM_String.Remove(0, index + 1)
                End If
                If CInt(leer) = 0 Then
                    bdl_boards(i).bdl_type = LoconetChecker.bdl_type.bdl162
                ElseIf CInt(leer) = 1 Then
                    bdl_boards(i).bdl_type = LoconetChecker.bdl_type.bdl168
                Else
                    bdl_boards(i).bdl_type = LoconetChecker.bdl_type.bdl_unkown
                End If

            Next
        End If
        bdl_refresh(Number_of_BDL, Number_of_BDL)

        If BDLfirst_run_settings Then

            ' cs_white is kept apart from cs_SEwhite; RxPacketBDL applies it to BDL cells once a
            ' write is confirmed.
            cs_white = BDL_grid.Styles.Add("white")
            cs_white.BackColor = Color.White
            cs_changed = BDL_grid.Styles.Add("changed")
            cs_changed.BackColor = Color.LightBlue
            cs_default = BDL_grid.Styles.Add("default")
            cs_default.ForeColor = Color.LightGreen
            cs_default.BackColor = Color.LightGreen

            BDLfirst_run_settings = False
        End If
    End Sub

    ''' <summary>
    ''' Runs after the form closes. It stops the DCS timer and detaches that timer and the receive
    ''' handler, so packets no longer reach this form, then clears the matching active flag and
    ''' saves the window placement.
    ''' </summary>
    Private Sub settingsHW_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Dim regSubKey As Microsoft.Win32.RegistryKey
        myTimerDCS.Stop()
        RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSHW
        ' onlyCommandStation picks which window's flag and geometry are stored, each under its own
        ' registry value names.
        If onlyCommandStation Then
            frmCommandStationActive = False
            regSubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If regSubKey Is Nothing Then
                Using regParent As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                    regSubKey = regParent.CreateSubKey("Loconet-Checker")
                End Using
            End If
            ' Location and size are saved only in the Normal state, so a minimized or maximized
            ' window does not overwrite the last normal bounds; the window state itself is saved
            ' either way.
            If frmCommandStationMask.WindowState = FormWindowState.Normal Then
                regSubKey.SetValue("frmCommandStationLocationX", frmCommandStationMask.Location.X)
                regSubKey.SetValue("frmCommandStationLocationY", frmCommandStationMask.Location.Y)
                regSubKey.SetValue("frmCommandStationWidth", frmCommandStationMask.Width)
                regSubKey.SetValue("frmCommandStationHeight", frmCommandStationMask.Height)
            End If
            regSubKey.SetValue("frmCommandStationWindowState", frmCommandStationMask.WindowState)
        Else
            frmSettingsHWActive = False
            regSubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If regSubKey Is Nothing Then
                Using regParent As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                    regSubKey = regParent.CreateSubKey("Loconet-Checker")
                End Using
            End If
            If frmSettingsHWMask.WindowState = FormWindowState.Normal Then
                regSubKey.SetValue("frmSettingsHWLocationX", frmSettingsHWMask.Location.X)
                regSubKey.SetValue("frmSettingsHWLocationY", frmSettingsHWMask.Location.Y)
                regSubKey.SetValue("frmSettingsHWWidth", frmSettingsHWMask.Width)
                regSubKey.SetValue("frmSettingsHWHeight", frmSettingsHWMask.Height)
            End If
            regSubKey.SetValue("frmSettingsHWWindowState", frmSettingsHWMask.WindowState)
        End If

    End Sub


    ''' <summary>
    ''' Pending_OPSW_BDL names the module and switch waiting for a reply; only a LONG_ACK of type 8
    ''' or 9 moves the write sequence forward.
    ''' </summary>
    Public Sub RxPacketBDL(ByVal objPacket As Loconet.Packet)
        Dim OpCode As Loconet.OpCodes
        Dim lname As String
        lname = ""
        Dim ldata As String
        Dim i As Integer
        Dim j As Integer
        ldata = ""

        OpCode = objPacket.OpCode

        Select Case OpCode
            Case OpCodes.LONG_ACK

                Dim response As Loconet.PkLongAck
                response = objPacket

                If debug Then log_message("BDL response received")

                If response.Type = CType(8, LongAckType) Or response.Type = CType(9, LongAckType) Then

                    lname = response.BytesToString(True)

                    ' The formatted reply bytes decide the new state: one pattern marks the switch
                    ' closed, the other thrown. Any other reply leaves the state unchanged but
                    ' still clears modified below.
                    If lname = "B4 00 30 7B" Then
                        BDL_OPSW(Adr_DS(Pending_OPSW_BDL.BDL_Nr), Pending_OPSW_BDL.OPSW).state = opsw_state.closed
                    End If

                    If lname = "B4 00 10 5B" Then
                        BDL_OPSW(Adr_DS(Pending_OPSW_BDL.BDL_Nr), Pending_OPSW_BDL.OPSW).state = opsw_state.thrown
                    End If

                    BDL_OPSW(Adr_DS(Pending_OPSW_BDL.BDL_Nr), Pending_OPSW_BDL.OPSW).modified = False
                    If BDL_OPSW(Adr_DS(Pending_OPSW_BDL.BDL_Nr), Pending_OPSW_BDL.OPSW).state = opsw_state.thrown Then
                        ' Row 0 of BDL_OPSW holds each switch's grid row, and the column is the
                        ' module's Adr_DS index plus one. Thrown shows as unchecked; any other
                        ' state shows as checked.
                        BDL_grid.Item(BDL_OPSW(0, Pending_OPSW_BDL.OPSW).grid_line, Adr_DS(Pending_OPSW_BDL.BDL_Nr) + 1) = False
                    Else
                        BDL_grid.Item(BDL_OPSW(0, Pending_OPSW_BDL.OPSW).grid_line, Adr_DS(Pending_OPSW_BDL.BDL_Nr) + 1) = True
                    End If

                    ' The white style removes the changed highlight from the confirmed cell.
                    cr_white = BDL_grid.GetCellRange(BDL_OPSW(0, Pending_OPSW_BDL.OPSW).grid_line, Adr_DS(Pending_OPSW_BDL.BDL_Nr) + 1)
                    cr_white.Style = cs_white
                    ' The module's column becomes editable again only once last_OPSW_BDL has been
                    ' confirmed.
                    If Pending_OPSW_BDL.OPSW = last_OPSW_BDL Then
                        BDL_grid.Cols(1 + Adr_DS(Pending_OPSW_BDL.BDL_Nr)).AllowEditing = True
                    End If
                    ' Stops the acknowledgement timer so its timeout does not fire for a reply
                    ' that has already arrived.
                    myTimerAckBDL.Enabled = False
                    myTimerAckBDL.Stop()

                    ' The search starts at the switch just confirmed, which is no longer modified,
                    ' so the loop advances at least once. j runs up to ConstNumberOPSWBDL, and
                    ' with All_Modules it wraps to switch 1 of the next module, up to index 60.
                    ' For example, after switch 5 is confirmed, if 6 is unmodified and 7 is
                    ' modified, the loop stops at j = 7.
                    i = Adr_DS(Pending_OPSW_BDL.BDL_Nr)
                    j = Pending_OPSW_BDL.OPSW
                    Dim leave As Boolean = False
                    While BDL_OPSW(i, j).modified = False And leave = False
                        If j < ConstNumberOPSWBDL Then
                            j = j + 1
                            BDL_grid.Select(1, Adr_DS(Pending_OPSW_BDL.BDL_Nr) + 1, True)
                        ElseIf Pending_OPSW_BDL.All_Modules Then
                            j = 1
                            If i < 60 Then
                                i = i + 1
                            Else
                                leave = True
                            End If
                        Else
                            leave = True
                        End If
                    End While
                    ' When nothing is left, the handlers are detached so later replies are
                    ' ignored. With read_all_module the sequence goes on to start_read_opsw_PM;
                    ' otherwise it reports done and re-enables the buttons.
                    If leave And BDL_OPSW(i, j).modified = False Then
                        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf Me.RxPacketBDL
                        RemoveHandler myTimerAckBDL.Tick, AddressOf TimerEventAckBDL
                        If read_all_module Then
                            start_read_opsw_PM()
                        Else
                            StatusBar1.Text = "Done ..."
                            enable_buttons()
                        End If
                        Exit Sub
                    Else
                        ' Otherwise the retry count restarts for the new switch, the pending entry
                        ' is set to bdl_boards(i).number and j, and send_ops_bdl issues the next
                        ' write.
                        retry_counter_BDL = 0
                        Pending_OPSW_BDL.BDL_Nr = bdl_boards(i).number
                        Pending_OPSW_BDL.OPSW = j
                        send_ops_bdl()
                    End If


                End If

        End Select
    End Sub
End Class

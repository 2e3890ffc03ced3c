''' <summary>
''' Fills a list box with the logged messages for the board and row held in frmBDL.grid_x and
''' frmBDL.grid_y. Rows up to 16 list per-input states from DS_Msg, either as signal aspects for a
''' SIGM10 board or as occupied/free sensor reports. Rows above 16 list transponder detect and
''' release messages from BDL16_Transp for zone grid_y - 16. The window title names the board
''' address from DS_Adr and the signal, sensor or zone. Everything is read from shared state on
''' LoconetChecker and frmBDL, so the grid position must be set before this form loads.
''' </summary>
Public Class frmMessages

    Private Sub frmMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim zone As String
        If frmBDL.grid_y <= 16 Then
            ' The board type is read from slot 1 of the selected row; for a SIGM10 board the row
            ' is treated as a signal and its aspect states are listed.
            If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, 1).board_type = LoconetChecker.sensor_type.SIGM10 Then
                Me.Text = "Se-Messages for SIGM" & LoconetChecker.DS_Adr(frmBDL.grid_x) & "  Signal " & frmBDL.grid_y
                ' The message count is kept only in slot 1, so the loop bound comes from there; a
                ' count of zero lists nothing.
                For i = 1 To LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, 1).counter
                    ' Slots above 1000 are skipped, so at most 1000 lines are listed even when the
                    ' counter runs higher; a state matching none of the four aspects adds no line.
                    If i <= 1000 Then
                        If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).state = LoconetChecker.state.green Then
                            ListBox.Items.Add(LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).time_stamp & " Message " & i & " was green")
                        End If
                    End If
                    If i <= 1000 Then
                        If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).state = LoconetChecker.state.red Then
                            ListBox.Items.Add(LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).time_stamp & " Message " & i & " was red")
                        End If
                    End If
                    If i <= 1000 Then
                        If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).state = LoconetChecker.state.amber Then
                            ListBox.Items.Add(LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).time_stamp & " Message " & i & " was amber")
                        End If
                    End If
                    If i <= 1000 Then
                        If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).state = LoconetChecker.state.double_amber Then
                            ListBox.Items.Add(LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).time_stamp & " Message " & i & " was double_amber")
                        End If
                    End If
                Next i
                ' After the loop i equals counter + 1, so the warning shows only when counter is
                ' at least 1001: counter 1000 leaves i at 1001 and no warning, while counter 1001
                ' leaves i at 1002 and adds it.
                If i > 1001 Then
                    ListBox.Items.Add("More than " & 1000 & " messages!")
                End If

            Else
                ' Here the board type comes from row 0 rather than the selected row; a type
                ' matching none of the cases leaves the title unchanged.
                Select Case LoconetChecker.DS_Msg(frmBDL.grid_x, 0, 1).board_type
                    Case LoconetChecker.sensor_type.BDL16
                        Me.Text = "DS-Messages for BDL" & LoconetChecker.DS_Adr(frmBDL.grid_x) & "  Sensor " & frmBDL.grid_y
                    Case LoconetChecker.sensor_type.DS54_1, LoconetChecker.sensor_type.DS54_2, LoconetChecker.sensor_type.DS54_1_2
                        Me.Text = "DS-Messages for DS54_" & LoconetChecker.DS_Adr(frmBDL.grid_x) & "  Sensor " & frmBDL.grid_y
                    Case LoconetChecker.sensor_type.DS64_1, LoconetChecker.sensor_type.DS64_2, LoconetChecker.sensor_type.DS64_1_2
                        Me.Text = "DS-Messages for DS64_" & LoconetChecker.DS_Adr(frmBDL.grid_x) & "  Sensor " & frmBDL.grid_y
                End Select
                For i = 1 To LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, 1).counter
                    If i <= 1000 Then
                        ' hi is shown as occupied and low as free; any other state adds no line.
                        If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).state = LoconetChecker.state.hi Then
                            ListBox.Items.Add(LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).time_stamp & " Message " & i & " was occupied")
                        End If
                    End If
                    If i <= 1000 Then
                        If LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).state = LoconetChecker.state.low Then
                            ListBox.Items.Add(LoconetChecker.DS_Msg(frmBDL.grid_x, frmBDL.grid_y, i).time_stamp & " Message " & i & " was free")
                        End If
                    End If
                Next i
                ' As in the signal branch, this shows only when the counter exceeded 1000.
                If i > 1001 Then
                    ListBox.Items.Add("More than " & 1000 & " messages!")
                End If
            End If

        Else

            ' Offsets 1 to 8 (rows 17 to 24) map to zones A to H; any other offset shows "?" in
            ' the title but is still used as the index into BDL16_Transp.
            Select Case (frmBDL.grid_y - 16)
                Case Is = 1
                    zone = "A"
                Case Is = 2
                    zone = "B"
                Case Is = 3
                    zone = "C"
                Case Is = 4
                    zone = "D"
                Case Is = 5
                    zone = "E"
                Case Is = 6
                    zone = "F"
                Case Is = 7
                    zone = "G"
                Case Is = 8
                    zone = "H"
                Case Else
                    zone = "?"
            End Select
            Me.Text = "Transponding Messages for BDL" & LoconetChecker.DS_Adr(frmBDL.grid_x) & " Zone: " & zone
            ' Slot 0 holds the total message count, and slot 1 holds the counter used as the loop
            ' bound. Once the total passes 1000, the warning comes first, then slots counter + 1
            ' to 1000, then, in the next loop, slots 1 to counter. For example, counter 40 lists
            ' slots 41 to 1000 and then 1 to 40.
            If LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, 0).msg_counter > 1000 Then
                ListBox.Items.Add("More than " & 1000 & " messages!")
                For i = LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, 1).counter + 1 To 1000
                    ' The number shown after Message is the entry's own msg_counter, not the slot
                    ' index i.
                    If LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).state = LoconetChecker.state_transp.detected Then
                        ' The zone number is (DS_Adr - 1) * 16 + (zone - 1) * 2. For example,
                        ' DS_Adr = 2 with zone C (3) gives 16 + 4 = 20.
                        ListBox.Items.Add(LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).time_stamp & " Message " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).msg_counter & "  Zone: " & ((LoconetChecker.DS_Adr(frmBDL.grid_x) - 1) * 16 + ((frmBDL.grid_y - 16) - 1) * 2) & "  DC_Adr: " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).transp_nr & " was Detected")
                    End If
                    ' Entries that are neither detected nor released add no line.
                    If LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).state = LoconetChecker.state_transp.release Then
                        ListBox.Items.Add(LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).time_stamp & " Message " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).msg_counter & "  Zone: " & ((LoconetChecker.DS_Adr(frmBDL.grid_x) - 1) * 16 + ((frmBDL.grid_y - 16) - 1) * 2) & "  DC_Adr: " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).transp_nr & " was Released")

                    End If
                Next i
            End If

            ' This loop runs whether or not the total passed 1000; a counter of 0 lists nothing.
            For i = 1 To LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, 1).counter
                If LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).state = LoconetChecker.state_transp.detected Then
                        ListBox.Items.Add(LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).time_stamp & " Message " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).msg_counter & "  Zone: " & ((LoconetChecker.DS_Adr(frmBDL.grid_x) - 1) * 16 + ((frmBDL.grid_y - 16) - 1) * 2) & "  DC_Adr: " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).transp_nr & " was Detected")
                    End If
                If LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).state = LoconetChecker.state_transp.release Then
                        ListBox.Items.Add(LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).time_stamp & " Message " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).msg_counter & "  Zone: " & ((LoconetChecker.DS_Adr(frmBDL.grid_x) - 1) * 16 + ((frmBDL.grid_y - 16) - 1) * 2) & "  DC_Adr: " & LoconetChecker.BDL16_Transp(frmBDL.grid_x, frmBDL.grid_y - 16, i).transp_nr & " was Released")

                    End If
            Next i
        End If
    End Sub

End Class

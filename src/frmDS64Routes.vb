Public Class frmDS64Routes
    Private Sub frmDS64Routes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "DS64 Route #" & frmSettingsHW.RouteNr & "   Module: DS64_" & frmSettingsHW.RouteModule
        Dim tmpData As String
        Dim cnt As Integer
        Dim selConPos1, selConPos2 As Integer
        Dim selConPos3 As String
        Dim addr As Integer
        Dim opsw As String

        cnt = 0
        tmpData = frmSettingsHW.RouteData 'Copy current route data to local variable for processing

        'Fill textboxes with route data
        'At this point we assume that route data is reliable i.e. at least 4 values and 4 status valid
        While tmpData <> ""
            cnt += 1
            ' Each entry is "addr(c)" or "addr(t)" followed by exactly one separator, e.g.
            ' "12(c),34(t)," gives 12/c and leaves "34(t),". A last entry without the separator
            ' makes Substring(selConPos2 + 2) run past the end and throw, and an entry without "("
            ' throws at the next line.
            selConPos1 = tmpData.IndexOf("(")
            selConPos2 = tmpData.IndexOf(")")
            ' Implicit String-to-Integer conversion: non-numeric text before "(" throws here.
            addr = tmpData.Substring(0, selConPos1)
            opsw = tmpData.Substring(selConPos1 + 1, selConPos2 - selConPos1 - 1)
            selConPos3 = tmpData.Substring(selConPos2 + 2)
            tmpData = selConPos3
            ' Entries beyond the eighth are consumed but not shown.
            Select Case cnt
                Case 1
                    TextBox1.Text = addr
                    ' Any status other than "c" is shown as thrown.
                    If opsw = "c" Then
                        Radio1_T.Checked = False
                        Radio1_C.Checked = True
                    Else
                        Radio1_T.Checked = True
                        Radio1_C.Checked = False
                    End If
                Case 2
                    TextBox2.Text = addr
                    If opsw = "c" Then
                        Radio2_T.Checked = False
                        Radio2_C.Checked = True
                    Else
                        Radio2_T.Checked = True
                        Radio2_C.Checked = False
                    End If
                Case 3
                    TextBox3.Text = addr
                    If opsw = "c" Then
                        Radio3_T.Checked = False
                        Radio3_C.Checked = True
                    Else
                        Radio3_T.Checked = True
                        Radio3_C.Checked = False
                    End If
                Case 4
                    TextBox4.Text = addr
                    If opsw = "c" Then
                        Radio4_T.Checked = False
                        Radio4_C.Checked = True
                    Else
                        Radio4_T.Checked = True
                        Radio4_C.Checked = False
                    End If
                Case 5
                    TextBox5.Text = addr
                    If opsw = "c" Then
                        Radio5_T.Checked = False
                        Radio5_C.Checked = True
                    Else
                        Radio5_T.Checked = True
                        Radio5_C.Checked = False
                    End If
                Case 6
                    TextBox6.Text = addr
                    If opsw = "c" Then
                        Radio6_T.Checked = False
                        Radio6_C.Checked = True
                    Else
                        Radio6_T.Checked = True
                        Radio6_C.Checked = False
                    End If
                Case 7
                    TextBox7.Text = addr
                    If opsw = "c" Then
                        Radio7_T.Checked = False
                        Radio7_C.Checked = True
                    Else
                        Radio7_T.Checked = True
                        Radio7_C.Checked = False
                    End If
                Case 8
                    TextBox8.Text = addr
                    If opsw = "c" Then
                        Radio8_T.Checked = False
                        Radio8_C.Checked = True
                    Else
                        Radio8_T.Checked = True
                        Radio8_C.Checked = False
                    End If
            End Select
        End While
    End Sub

    ''' <summary>
    ''' This runs on Closed, so the form has already closed. A rejected route is not kept open: it is
    ''' checked before anything is written, and only RouteDataNew is rolled back.
    ''' </summary>
    Private Sub frmDS64Routes_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim tf As Boolean
        Dim i As Integer
        Dim addr As Integer
        Dim base_idx As Integer
        Dim addr_idx As Integer
        Dim isFirst As Boolean
        Dim CS As RadioButton
        Dim opsw As String
        Dim STATE As Integer
        Dim TB As TextBox

        tf = False
        ' Each route owns four consecutive DS64Idx records, and each record holds two switch
        ' entries. For example, route 1 gives base 15 and records 16 to 19, and route 8 gives base
        ' 43 and records 44 to 47. The reset loops below cover 16 to 47, which is every route of
        ' the module.
        base_idx = (frmSettingsHW.RouteNr - 1) * 4 + 15 'calculate DS64 index position
        frmSettingsHW.RouteDataNew = ""

        'Check all boxes before anything is written: no gaps, whole numbers 1 - 999 only
        Dim boxes() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
        Dim num As Integer
        For i = 0 To 7
            If boxes(i).Text <> "" Then
                If tf Then
                    System.Windows.Forms.MessageBox.Show("No empty addresses are allowed between switch addresses", "DS64 route setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    frmSettingsHW.RouteDataNew = frmSettingsHW.RouteData 'Routedata changes are canceled
                    Exit Sub
                End If
                If Not Integer.TryParse(boxes(i).Text, num) OrElse num <= 0 OrElse num > 999 Then
                    System.Windows.Forms.MessageBox.Show("Invalid switch adress! Valid range 1 - 999", "DS64 route setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    frmSettingsHW.RouteDataNew = frmSettingsHW.RouteData 'Routedata changes are canceled
                    Exit Sub
                End If
            Else
                tf = True
            End If
        Next
        tf = False

        'Check if addresses are consecutive i.e. no empty address follows a valid address
        For i = 1 To 8

            ' Entries 1, 3, 5 and 7 (isFirst) use value1/status1 of a record, and entries 2, 4, 6
            ' and 8 use value2/status2 of the same record.
            Select Case i
                Case 1
                    addr_idx = base_idx + 1
                    TB = TextBox1
                    CS = Radio1_C
                    isFirst = True
                Case 2
                    addr_idx = base_idx + 1
                    TB = TextBox2
                    CS = Radio2_C
                    isFirst = False
                Case 3
                    addr_idx = base_idx + 2
                    TB = TextBox3
                    CS = Radio3_C
                    isFirst = True
                Case 4
                    addr_idx = base_idx + 2
                    TB = TextBox4
                    CS = Radio4_C
                    isFirst = False
                Case 5
                    addr_idx = base_idx + 3
                    TB = TextBox5
                    CS = Radio5_C
                    isFirst = True
                Case 6
                    addr_idx = base_idx + 3
                    TB = TextBox6
                    CS = Radio6_C
                    isFirst = False
                Case 7
                    addr_idx = base_idx + 4
                    TB = TextBox7
                    CS = Radio7_C
                    isFirst = True
                Case Else
                    addr_idx = base_idx + 4
                    TB = TextBox8
                    CS = Radio8_C
                    isFirst = False
            End Select
            If isFirst Then 'Even addresses represent coil values

                If TB.Text <> "" Then 'Check if address textbox contains something
                    ' tf stays set once any box was empty, so a filled box after an empty one is a
                    ' gap. The check before this loop has already turned such a route away.
                    If tf = True Then
                        System.Windows.Forms.MessageBox.Show("No empty addresses are allowed between switch addresses", "DS64 route setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        For addr = 16 To 47 'Reset modified to false
                            frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr).modified = False
                        Next
                        frmSettingsHW.RouteDataNew = frmSettingsHW.RouteData 'Routedata changes are canceled
                        Exit Sub
                    Else

                        addr = frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value1

                        ' The flag is only re-evaluated while it is still False. Once set, it
                        ' stays set for this record, even if the other entry of the same record
                        ' matches.
                        If Not frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified Then 'If modified flag is not set yet check if this is case
                            If frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value1 <> TB.Text Then
                                frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = True 'Set modified flag
                            Else
                                frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = False 'Clear modified flag i.e. new would be same as original
                            End If
                        End If
                        ' CInt throws on text that is not numeric. Text and range of every box
                        ' are checked before this loop, so only 1 - 999 reaches here.
                        frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value1 = CInt(TB.Text) ' update local memory copy
                        If (CS.Checked) Then 'update local memory copy
                            opsw = "c"
                            STATE = frmSettingsHW.opsw_state.closed
                        Else
                            opsw = "t"
                            STATE = frmSettingsHW.opsw_state.thrown
                        End If

                        ' The status compare must come after the value test, because the value
                        ' test may have just cleared the flag. It must also come before status1 is
                        ' overwritten below.
                        If Not frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified Then 'Set modified flag per record
                            If frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).status1 <> STATE Then 'This must be done after value test because value test copies memcopy original in local copy
                                frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = True
                            End If
                        End If

                        frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).status1 = STATE 'Update local memory copy
                        ' RouteDataNew is rebuilt in the same "addr(c|t)," form that Load parses,
                        ' trailing comma included.
                        frmSettingsHW.RouteDataNew = frmSettingsHW.RouteDataNew & TB.Text & "(" & opsw & ")" & "," 'update route data new locally
                    End If
                Else 'Set address to 0 (ie 2048) and status to thrown (invalid address indication for DS64
                    ' An empty box is stored as 2048 with status thrown. The record counts as
                    ' modified only if it held another value before.
                    If Not frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified Then 'Set modified flag per record
                        If frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value1 <> 2048 Then
                            frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = True
                        Else
                            frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = False
                        End If
                    End If
                    frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value1 = 2048 'update locally
                    frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).status1 = frmSettingsHW.opsw_state.thrown
                    tf = True 'Address is invalid

                End If
            Else
                If TB.Text <> "" Then
                    If tf = True Then
                        System.Windows.Forms.MessageBox.Show("No empty addresses are allowed between switch addresses", "DS64 route setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        For addr = 16 To 47 'Reset modified to false
                            frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr).modified = False
                        Next
                        frmSettingsHW.RouteDataNew = frmSettingsHW.RouteData 'Routedata changes are canceled
                        Exit Sub
                    Else

                        addr = frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value2

                        If Not frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified Then
                            If frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value2 <> TB.Text Then
                                frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = True
                            Else
                                frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = False
                            End If
                        End If
                        frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value2 = CInt(TB.Text) ' update local memory copy
                        If (CS.Checked) Then
                            opsw = "c"
                            STATE = frmSettingsHW.opsw_state.closed
                        Else
                            opsw = "t"
                            STATE = frmSettingsHW.opsw_state.thrown
                        End If

                        If Not frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified Then 'Set modified flag per record
                            If frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).status2 <> STATE Then
                                frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = True
                            End If
                        End If

                        frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).status2 = STATE 'Update local memory copy
                        frmSettingsHW.RouteDataNew = frmSettingsHW.RouteDataNew & TB.Text & "(" & opsw & ")" & "," 'update route data new locally
                    End If
                Else 'clear odd address and status
                    If Not frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified Then 'Set modified flag per record
                        If frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value2 <> 2048 Then
                            frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = True
                        Else
                            frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).modified = False
                        End If
                    End If
                    frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).value2 = 2048
                    frmSettingsHW.DS64Idx(frmSettingsHW.RouteModule, addr_idx).status2 = frmSettingsHW.opsw_state.thrown
                    tf = True
                End If
            End If
        Next
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, _
     TextBox3.TextChanged, TextBox4.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged, TextBox7.TextChanged, TextBox8.TextChanged

        ' Setting Text to "" raises TextChanged again, but that pass lands in this same branch and
        ' stops.
        If CStr(sender.Text) = "s" Or CStr(sender.Text) = " " Or CStr(sender.Text) = "" Then
            sender.text = ""
            sender.BackColor = Color.White
        Else
            If sender.Text <> "" Then
                ' Val reads only the leading number, so "12ab" counts as 12 and is accepted. Text
                ' with no leading digits gives 0 and is flagged. The message box shows on each
                ' keystroke that leaves the text out of range.
                If Val(sender.Text) <= 0 Or Val(sender.Text) > 999 Then
                    System.Windows.Forms.MessageBox.Show("Invalid switch adress! Valid range 1 - 999", "DS64 route setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    sender.BackColor = Color.Red
                Else
                    sender.BackColor = Color.White
                End If
            End If
        End If
    End Sub

End Class

' Drives a repeating LocoNet send test from a form timer, and handles the form's log, freeze and
' device-filter controls. Checking RadioButtonStartMsg attaches TimerEventProcessor_LoadLoconet to
' myTimer_sendLoconet, sets its interval and resets the counters. Checking RadioButtonStopMsg
' detaches it again. Each tick sends a switch or speed packet, either on the priority path or the
' normal one. In interrogate mode, a tick instead checks int_counter against 16 replies per BDL
' and starts the next interrogation cycle. The flags act_speed, SwitchStateON, int_counter and
' first carry state from one tick to the next.
Imports C1.Win.C1List
Imports RRAutoLib
Imports RRAutoLib.Loconet
Imports System.IO.File
Imports System.IO

Partial Public Class frmBDL
    Inherits System.Windows.Forms.Form


#Region "Declarations"

#End Region

#Region "Timer Proc"

    Private Sub TimerEventProcessor_LoadLoconet(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)

        ' The speed runs 0, 1, …, 121 and then wraps: at 120 it steps to 121, and at 121 it resets
        ' to 0.
        If act_speed <= 120 Then
            act_speed += 1
        Else
            act_speed = 0
        End If

        ' Flipped on every tick, so switch messages alternate between Closed and Thrown.
        SwitchStateON = Not SwitchStateON
        If LoconetChecker.ButtonPriority Then
            If LoconetChecker.SwitchMsg Then
                If SwitchStateON Then
                    LoconetChecker.LoconetAPI.TxPriorityPacket(New PkSetSwitch(LoconetChecker.SwitchNr, SwitchState.Closed, OnOffState.ButtonPushed))
                Else
                    LoconetChecker.LoconetAPI.TxPriorityPacket(New PkSetSwitch(LoconetChecker.SwitchNr, SwitchState.Thrown, OnOffState.ButtonPushed))
                End If
            Else
                LoconetChecker.LoconetAPI.TxPriorityBufferedSpeed(LoconetChecker.SlotNr, act_speed, Nothing)
            End If

        Else
            If LoconetChecker.IntMsg Then 'Interrogate message

                Dim Number_Trans_Msg As Integer
                Dim error_status As Boolean
                error_status = False
                Number_Trans_Msg = int_counter

                ' Fewer than 16 replies per BDL in the last cycle is an error. With CheckBoxStop ticked,
                ' more than that is an error too, so only exactly 16 per BDL passes.
                If int_counter < 16 * LoconetChecker.Number_BDL Then error_status = True 'Expected messege
                If CheckBoxStop.Checked Then
                    If int_counter > 16 * LoconetChecker.Number_BDL Then 'Unepected message
                        error_status = True
                    End If
                End If

                ' The first tick after Start is never judged, because int_counter has had no full
                ' cycle yet and first is still True.
                If error_status And Not first Then

                    ' Loop runs 0 To 6, giving seven beeps.
                    For i As Integer = 0 To 6
                        Beep()
                    Next

                    ' The timer stops before the modal message box, so no further ticks run while
                    ' the error is shown.
                    myTimer_sendLoconet.Stop()
                    myTimer_sendLoconet.Enabled = False
                    MessageBox.Show("Error Interrogate", "Interrogate Messages", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Checking the Stop button also runs RadioButtonStopMsg_CheckedChanged, which
                    ' stops the timer again.
                    RadioButtonStartMsg.Checked = False
                    RadioButtonStopMsg.Checked = True
                    RemoveHandler myTimer_sendLoconet.Tick, AddressOf TimerEventProcessor_LoadLoconet
                Else
                    ' From here on every tick is judged, and the reply count starts from zero for
                    ' the new cycle.
                    first = False
                    int_counter = 0
                    myTimer_sendLoconet.Stop()

                    ' Text plus 1 is converted and added as a number, so "0" becomes 1. Example:
                    ' after 3 cycles with 2 BDLs, the expected count is 3*16*2 = 96.
                    TextBoxBad_Frames.Text = TextBoxBad_Frames.Text + 1
                    TextBoxCollisons.Text = TextBoxBad_Frames.Text * 16 * LoconetChecker.Number_BDL

                    interrogate_counter = LoconetChecker.SwitchNr

                    ' The interrogation is framed by Thrown and then Closed on switch 1.
                    LoconetChecker.LoconetAPI.TxPacket(New PkSetSwitch(1, SwitchState.Thrown, OnOffState.ButtonPushed))
                    send_Interrogate(interrogate_counter)
                    LoconetChecker.LoconetAPI.TxPacket(New PkSetSwitch(1, SwitchState.Closed, OnOffState.ButtonPushed))

                    ' Restarting after Stop makes the next check come a full interval after this
                    ' cycle's sends.
                    myTimer_sendLoconet.Start()
                End If

            Else
                If LoconetChecker.SwitchMsg Then
                    If SwitchStateON Then
                        LoconetChecker.LoconetAPI.TxPacket(New PkSetSwitch(LoconetChecker.SwitchNr, SwitchState.Closed, OnOffState.ButtonPushed))
                    Else
                        LoconetChecker.LoconetAPI.TxPacket(New PkSetSwitch(LoconetChecker.SwitchNr, SwitchState.Thrown, OnOffState.ButtonPushed))
                    End If
                Else
                    LoconetChecker.LoconetAPI.TxPacket(New PkSetSlotSpeed(LoconetChecker.SlotNr, act_speed, Nothing))
                End If
            End If
        End If

    End Sub


#End Region

#Region "Timer changed"

    Private Sub TextBoxMsg_sec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxMsg_sec.TextChanged

        Dim rate As Double
        ' Text that doesn't parse, such as an empty box while typing, is ignored.
        If Not Double.TryParse(TextBoxMsg_sec.Text, rate) Then Exit Sub
        If rate > 1000 Or rate < 1 Then
            MessageBox.Show("Number of Messages/second must be between 1 and 1000", "Number of Messages/second", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Setting the text raises this handler again with "1", which sets a 1000 ms interval.
            TextBoxMsg_sec.Text = 1
        End If

        myTimer_sendLoconet.Stop()
        If Not LoconetChecker.IntMsg Then
            ' Interval is 1000 / rate in ms; for example, 50 msg/s gives 20 ms, and 3 msg/s gives
            ' 333.33, stored as the integer 333. In interrogate mode the 5000 ms interval from
            ' Start is kept.
            myTimer_sendLoconet.Interval = 1000 / CType(TextBoxMsg_sec.Text, Double)
        End If
        myTimer_sendLoconet.Start()

    End Sub

#End Region

#Region "Start the Timer"

    Private Sub RadioButtonStartMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonStartMsg.CheckedChanged

        If (RadioButtonStartMsg.Checked) Then
            ' Toggled here and again on Stop, so each start/stop pair leaves it flipped twice.
            LoconetOverFloot = Not LoconetOverFloot 'timer for ms

            ' Stop removes this same handler, so alternating Start and Stop keeps one handler
            ' attached.
            AddHandler myTimer_sendLoconet.Tick, AddressOf TimerEventProcessor_LoadLoconet
            If Not LoconetChecker.IntMsg Then
                myTimer_sendLoconet.Interval = 1000 / CType(TextBoxMsg_sec.Text, Double)
            Else
                ' Interrogate mode checks replies every 5 seconds, whatever the rate box says.
                myTimer_sendLoconet.Interval = 5000
            End If

            int_counter = 0
            first = True
            TextBoxBad_Frames.Text = 0
            TextBoxCollisons.Text = 0
            ' The labels are renamed to match what the interrogate ticks write into these boxes:
            ' cycles and expected messages.
            Label_Bad.Text = "#Cycles"
            Label_Collisions.Text = "#Expected Msg"
            myTimer_sendLoconet.Start()

        End If
    End Sub

#End Region

#Region "Stop the Timer"

    Private Sub RadioButtonStopMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonStopMsg.CheckedChanged

        If (RadioButtonStopMsg.Checked) Then
            LoconetOverFloot = Not LoconetOverFloot 'timer for ms

            myTimer_sendLoconet.Stop()
            RemoveHandler myTimer_sendLoconet.Tick, AddressOf TimerEventProcessor_LoadLoconet

        End If

    End Sub

#End Region

#Region "Save log"

    Private Sub MenuItemSaveLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaveLog.Click

        Dim path1 As String = ""
        SaveFileDialog.Filter = "Log (*.Log)|*.log"

        ' Cancelling leaves path1 empty, so nothing is written.
        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            path1 = SaveFileDialog.FileName
        End If

        If path1 <> "" Then

            Dim file As IO.StreamWriter
            ' StreamWriter(path) creates the file or overwrites an existing one.
            file = New StreamWriter(path1)

            For i As Integer = 0 To List.ListCount - 1

                ' Columns are written in the order 7, 8, 0, 1, 2, 3, separated by tabs, followed
                ' by 4, 5 and 6 joined with no separator.
                file.WriteLine(List.GetItemText(i, 7) & vbTab & List.GetItemText(i, 8) & vbTab & List.GetItemText(i, 0) & vbTab & _
                    List.GetItemText(i, 1) & vbTab & List.GetItemText(i, 2) & vbTab & List.GetItemText(i, 3) & vbTab & _
                    List.GetItemText(i, 4) & List.GetItemText(i, 5) & List.GetItemText(i, 6))
            Next

            file.Close()

        End If

    End Sub

#End Region

#Region "Clear log"

    Private Sub MenuItemClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemClear.Click
        ' The message counter is reset together with the list, so both stay in step.
        ListMsgCounter = 0
        List.ClearItems()

    End Sub

#End Region

#Region "Freez screen"

    Private Sub ButtonFreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFreeze.Click

        ' Each click toggles hold_messages, and the button text and colour show which state is
        ' active.
        hold_messages = Not hold_messages

        If hold_messages Then
            ButtonFreeze.Text = "Unfreez Upd"
            ButtonFreeze.BackColor = Color.Red

        Else
            ButtonFreeze.Text = "Freez Upd"
            ButtonFreeze.BackColor = Color.Gray
        End If

    End Sub

#End Region

#Region "Change the Beldemex Slave"

    Private Sub ComboBoxDS_selectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDS.SelectedIndexChanged

        ' Each known choice sets all four display flags; any other text leaves them unchanged
        ' before the grid is refreshed.
        If ComboBoxDS.Text = "All" Then
            Display_BDL = True
            Display_DS54 = True
            Display_SIGM10 = True
            Display_DS64 = True
        End If
        If ComboBoxDS.Text = "BDL" Then
            Display_BDL = True
            Display_DS54 = False
            Display_SIGM10 = False
            Display_DS64 = False
        End If
        If ComboBoxDS.Text = "DS64" Then
            Display_BDL = False
            Display_DS54 = False
            Display_DS64 = True
            Display_SIGM10 = False
        End If
        If ComboBoxDS.Text = "DS54" Then
            Display_BDL = False
            Display_DS54 = True
            Display_SIGM10 = False
            Display_DS64 = False
        End If
        If ComboBoxDS.Text = "SIGM10" Then
            Display_BDL = False
            Display_DS54 = False
            Display_SIGM10 = True
            Display_DS64 = False
        End If
        Refresh_Grid()
    End Sub

#End Region

End Class

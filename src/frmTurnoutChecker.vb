Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports RRAutoLib.Loconet

Public Class frmTurnoutChecker

    ''' <summary>
    ''' Address of the turnout in each row of ListViewTurnouts. turnoutNr is the row of the current
    ''' turnout.
    ''' </summary>
    Dim turnout_adr As New List(Of Integer)
    ''' <summary>
    ''' Step of the current turnout: 0 = to be thrown, 1 = thrown (to be closed), 2 = closed (the
    ''' next step moves on to the next row).
    ''' </summary>
    Dim switch_step As Integer
    Dim myTimerSwitch As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Lists the ALM's Switch-Solenoid and Switch-SlowMotion entries and listens to the LocoNet for
    ''' their feedback while the window is open.
    ''' </summary>
    Private Sub frmTurnoutChecker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim item As ListViewItem
        If almdb_loaded = True Then
            For i = 1 To number_of_almdata
                With almData(i)
                    If .type = ALMType.SwitchSolenoid Or .type = ALMType.SwitchSlowMotion Then
                        turnout_adr.Add(.adr)
                        item = ListViewTurnouts.Items.Add(CStr(.adr))
                        If .type = ALMType.SwitchSolenoid Then
                            item.SubItems.Add("Switch-Solenoid")
                        Else
                            item.SubItems.Add("Switch-SlowMotion")
                        End If
                        item.SubItems.Add(.description)
                        item.SubItems.Add("")
                        item.SubItems.Add("")
                    End If
                End With
            Next
        End If
        If SwitchSecond > 0 Then NumericUpDownSeconds.Value = SwitchSecond
        turnoutNr = 0
        switch_step = 0
        If turnout_adr.Count > 0 Then ListViewTurnouts.Items(0).Selected = True
        AddHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketTurnout
        AddHandler myTimerSwitch.Tick, AddressOf TimerEventSwitch
    End Sub

    ''' <summary>
    ''' Starts stepping at the current turnout: throw it, close it, move on, one step every
    ''' SwitchSecond seconds.
    ''' </summary>
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        If turnout_adr.Count > 0 Then
            SwitchSecond = NumericUpDownSeconds.Value
            ButtonStart.Enabled = False
            ButtonStop.Enabled = True
            TimerEventSwitch(New Object, New EventArgs)
            myTimerSwitch.Interval = SwitchSecond * 1000
            myTimerSwitch.Start()
        End If
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        myTimerSwitch.Stop()
        ButtonStart.Enabled = True
        ButtonStop.Enabled = False
    End Sub

    Private Sub TimerEventSwitch(ByVal sender As Object, ByVal e As EventArgs)
        If switch_step = 1 Then
            SendSwitch(SwitchState.Closed, "Closed")
            switch_step = 2
        Else
            If switch_step = 2 Then turnoutNr = turnoutNr + 1
            switch_step = 0
            If turnoutNr >= turnout_adr.Count Then
                ' All turnouts done: the last one stays the current one.
                turnoutNr = turnout_adr.Count - 1
                ButtonStop_Click(New Object, New EventArgs)
                LabelCurrent.Text = "Done"
            Else
                ListViewTurnouts.Items(turnoutNr).Selected = True
                ListViewTurnouts.Items(turnoutNr).EnsureVisible()
                SendSwitch(SwitchState.Thrown, "Thrown")
                switch_step = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the switch request for the current turnout and clears its feedback cell until the
    ''' feedback arrives.
    ''' </summary>
    Private Sub SendSwitch(ByVal state As SwitchState, ByVal stateText As String)
        LoconetChecker.LoconetAPI.TxPacket(New PkSetSwitch(turnout_adr(turnoutNr), state, OnOffState.On))
        ListViewTurnouts.Items(turnoutNr).SubItems(3).Text = stateText
        ListViewTurnouts.Items(turnoutNr).SubItems(4).Text = ""
        LabelCurrent.Text = "Turnout " + CStr(turnout_adr(turnoutNr)) + ": " + stateText
    End Sub

    ''' <summary>
    ''' A row picked by the user becomes the current turnout; a running check goes on from there.
    ''' </summary>
    Private Sub ListViewTurnouts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewTurnouts.SelectedIndexChanged
        If ListViewTurnouts.SelectedIndices.Count > 0 Then
            If ListViewTurnouts.SelectedIndices(0) <> turnoutNr Then
                turnoutNr = ListViewTurnouts.SelectedIndices(0)
                switch_step = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switch feedback (OPC_SW_REP output status) of a listed turnout. As in PkSwitchFeedback,
    ''' On is Thrown and Off is Closed.
    ''' </summary>
    Private Sub RxPacketTurnout(ByVal objPacket As RRAutoLib.Loconet.Packet)
        Dim objSwitchInput As RRAutoLib.Loconet.PkSwitchInput
        Dim row As Integer
        If objPacket.OpCode = OpCodes.OpcSwitchInput Then
            objSwitchInput = CType(objPacket, RRAutoLib.Loconet.PkSwitchInput)
            If objSwitchInput.Type = SwitchInputType.Setsw Then
                For row = 0 To turnout_adr.Count - 1
                    If turnout_adr(row) = objSwitchInput.Address Then
                        If objSwitchInput.State = OnOffState.On Then
                            ListViewTurnouts.Items(row).SubItems(4).Text = "Thrown"
                        Else
                            ListViewTurnouts.Items(row).SubItems(4).Text = "Closed"
                        End If
                    End If
                Next row
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records a problem with a comment for the current turnout. The dialog sets save_entry only
    ''' on OK; Cancel (or closing it) records nothing.
    ''' </summary>
    Private Sub ButtonProblem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonProblem.Click
        Dim row As Integer
        Dim item As ListViewItem
        If turnout_adr.Count > 0 Then
            ' The check may move on while the dialog is open; the problem belongs to this turnout.
            row = turnoutNr
            save_entry = False
            Dim frmMessage As New frmNewTurnoutMessage()
            frmMessage.ShowDialog()
            If save_entry Then
                item = ListViewProblems.Items.Add(Now.ToLongTimeString)
                item.SubItems.Add(CStr(turnout_adr(row)))
                item.SubItems.Add(ListViewTurnouts.Items(row).SubItems(2).Text)
                item.SubItems.Add(problem_msg)
                item.SubItems.Add(comment_msg)
            End If
        End If
    End Sub

    Private Sub frmTurnoutChecker_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        frmTurnoutCheckerActive = False
        myTimerSwitch.Stop()
        RemoveHandler myTimerSwitch.Tick, AddressOf TimerEventSwitch
        RemoveHandler LoconetChecker.LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketTurnout

        'Save the form position and width in the registry
        Dim regkeySoftware As RegistryKey
        Dim regkeyApp As RegistryKey
        regkeyApp = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If regkeyApp Is Nothing Then
            regkeySoftware = Registry.CurrentUser.OpenSubKey("Software", True)
            regkeyApp = regkeySoftware.CreateSubKey("Loconet-Checker")
            regkeySoftware.Close()
        End If
        If frmTurnoutMask.WindowState = FormWindowState.Normal Then
            regkeyApp.SetValue("frmTurnoutLocationX", CInt(frmTurnoutMask.Location.X))
            regkeyApp.SetValue("frmTurnoutLocationY", CInt(frmTurnoutMask.Location.Y))
            regkeyApp.SetValue("frmTurnoutWidth", CInt(frmTurnoutMask.Width))
            regkeyApp.SetValue("frmTurnoutHeight", CInt(frmTurnoutMask.Height))
        End If
        regkeyApp.SetValue("frmTurnoutWindowState", frmTurnoutMask.WindowState)
    End Sub
End Class

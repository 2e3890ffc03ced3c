' Reads and writes the option switches of PM, BDL, SE and DS64 modules and of the command station
' over Loconet, and keeps the configuration grids in step with them. Each send_ops_* routine
' builds a PkMultiSense packet from its Pending_OPSW_* record, starts that module type's
' acknowledge timer and transmits. RxPacketPM or a timer handler then moves the work on to the
' next switch or module. When read_all_module is set, a finished module type starts the next one,
' in the order BDL, PM, SE, DS64, and then the command station through cml_read_cv. The grid edit
' handlers block header rows and turn checkbox edits into switch states marked as modified.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports RRAutoLib.Loconet

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

#Region "Accessories PM-Modules comm"
    ''' <summary>
    ''' Handles PM replies while it is hooked to RxPacketOnSyncThread. Only long acknowledges of the
    ''' two short-packet types are used. The reply fixes the state of the pending switch, and then
    ''' the routine looks for the next switch still marked as modified and sends it.
    ''' </summary>
    Public Sub RxPacketPM(ByVal objPacket As RRAutoLib.Loconet.Packet)
        Dim i As Integer
        Dim iOPSW, iPM As Integer
        Dim sPacket As String
        Dim OPC_LONG_ACK As PkLongAck
        Dim all_data_received As Boolean
        Dim log_data As String = ""
        Dim log_msg As String = ""
        Select Case objPacket.OpCode
            Case OpCodes.LONG_ACK
                OPC_LONG_ACK = objPacket
                If debug Then
                    log_message("PM response received")
                End If
                If OPC_LONG_ACK.Type = LongAckType.ShortPacketAccepted Or OPC_LONG_ACK.Type = LongAckType.ShortPacketBusy Then
                    ' The reply is compared as a string of hex bytes. One exact pattern records
                    ' the switch as thrown and another records it as closed. Any other reply
                    ' leaves the stored state as it was.
                    sPacket = OPC_LONG_ACK.BytesToString(True)
                    If sPacket = "B4 50 7F 64" Then
                        i = 1
                    End If
                    If sPacket = "B4 50 10 0B" Then
                        PM_OPSW(Adr_PM(Pending_OPSW_PM.PM_Nr), Pending_OPSW_PM.OPSW).state = opsw_state.thrown
                    End If
                    If sPacket = "B4 50 30 2B" Then
                        PM_OPSW(Adr_PM(Pending_OPSW_PM.PM_Nr), Pending_OPSW_PM.OPSW).state = opsw_state.closed
                    End If
                    ' The answer has arrived, so the switch no longer counts as pending. This
                    ' matters because the search loop below stops only on switches whose modified
                    ' flag is still set.
                    PM_OPSW(Adr_PM(Pending_OPSW_PM.PM_Nr), Pending_OPSW_PM.OPSW).modified = False
                    ' In plain mode the grid row of a switch comes from row 0 of PM_OPSW
                    ' (grid_line), and the grid column is the module index plus one. The cell is
                    ' checked for closed and cleared for thrown, and its changed colour is reset
                    ' to white. In logic mode pm_opsw_update redraws the cell instead.
                    If Not pm_ops_logic Then
                        If PM_OPSW(Adr_PM(Pending_OPSW_PM.PM_Nr), Pending_OPSW_PM.OPSW).state = opsw_state.thrown Then
                            PM_Grid(PM_OPSW(0, Pending_OPSW_PM.OPSW).grid_line, Adr_PM(Pending_OPSW_PM.PM_Nr) + 1) = False
                        Else
                            PM_Grid(PM_OPSW(0, Pending_OPSW_PM.OPSW).grid_line, Adr_PM(Pending_OPSW_PM.PM_Nr) + 1) = True
                        End If
                        cr_white = PM_Grid.GetCellRange(PM_OPSW(0, Pending_OPSW_PM.OPSW).grid_line, Adr_PM(Pending_OPSW_PM.PM_Nr) + 1)
                        cr_white.Style = cs_PMwhite
                    Else
                        pm_opsw_update(Adr_PM(Pending_OPSW_PM.PM_Nr), Pending_OPSW_PM.OPSW)
                    End If
                    'Test if all response are received, then goto next (actual?) required module.
                    If Pending_OPSW_PM.OPSW = last_OPSW_PM Then
                        PM_Grid.Cols(1 + Adr_PM(Pending_OPSW_PM.PM_Nr)).AllowEditing = True
                    End If
                    ' The answer came in time, so the timeout must not fire and resend the
                    ' request.
                    myTimerAckPM.Enabled = False
                    myTimerAckPM.Stop()
                    iPM = Adr_PM(Pending_OPSW_PM.PM_Nr)
                    iOPSW = Pending_OPSW_PM.OPSW
                    all_data_received = False
                    ' Starts at the switch that was just answered, which is no longer modified, so
                    ' the loop always moves forward at least once. Switches run from 1 to 30
                    ' within a module. When All_Modules is set, the search wraps to switch 1 of
                    ' the next module index, up to index 40. For example, index 3 at switch 30
                    ' moves on to index 4 at switch 1. Without All_Modules the search stops at
                    ' switch 30 of the current module.
                    While Not PM_OPSW(iPM, iOPSW).modified And Not all_data_received
                        If iOPSW < 30 Then
                            iOPSW += 1
                        Else
                            If Pending_OPSW_PM.All_Modules Then
                                iOPSW = 1
                                If iPM < 40 Then
                                    iPM += 1
                                Else
                                    all_data_received = True
                                End If
                            Else
                                all_data_received = True
                            End If
                        End If
                    End While
                    ' If the search ran out and the last cell checked is not modified, nothing is
                    ' left to send. The reply and timer handlers are removed so later packets are
                    ' ignored, and then either the SE read starts or the form is released.
                    If all_data_received And Not PM_OPSW(iPM, iOPSW).modified Then
                        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketPM
                        RemoveHandler myTimerAckPM.Tick, AddressOf TimerEventAckPM
                        If read_all_module Then
                            start_read_opsw_SE()
                        Else
                            StatusBar1.Text = "Done ..."
                            enable_buttons()
                        End If
                    Else
                        ' A new switch starts with a fresh retry budget. The next module number
                        ' comes from pm_boards at the array index the loop reached, which turns
                        ' the index back into the address that is sent.
                        retry_counter_PM = 0
                        Pending_OPSW_PM.PM_Nr = pm_boards(iPM).number
                        Pending_OPSW_PM.OPSW = iOPSW
                        send_ops_pm()
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' A read leaves ProgWrite false. A write sends the state stored for the pending switch, where
    ''' closed maps to CLOSED and anything else to Thrown. The 1 s timer starts before transmission,
    ''' so a lost reply ends in TimerEventAckBDL.
    ''' </summary>
    Private Sub send_ops_bdl()
        Dim PkMultiSense As New PkMultiSense
        If Pending_OPSW_BDL.Action = action_state.read Then
            PkMultiSense.ProgWrite = False
        Else
            PkMultiSense.ProgWrite = True
            If BDL_OPSW(Adr_DS(Pending_OPSW_BDL.BDL_Nr), Pending_OPSW_BDL.OPSW).state = opsw_state.closed Then
                PkMultiSense.ProgOpsState = SwitchState.SwitchStateCLOSED    'line close
            Else
                PkMultiSense.ProgOpsState = SwitchState.SwitchStateThrown    'line throw
            End If
        End If
        PkMultiSense.Type = MultiSenseType.OPSW_Response
        PkMultiSense.ProgAddress = Pending_OPSW_BDL.BDL_Nr
        PkMultiSense.ProgOpSwitch = Pending_OPSW_BDL.OPSW  'opsw
        myTimerAckBDL.Interval = 1000
        myTimerAckBDL.Start()
        myTimerAckBDL.Enabled = True
        If debug Then
            log_message("BDL sent")
        End If
        LoconetAPI.TxPacket(PkMultiSense.Clone)
    End Sub
    ''' <summary>
    ''' Works like the BDL send, with a 3.5 s timeout. When DS64Mode is set, a write sends the state
    ''' held in the pending record itself and not the one stored in DS64_OPSW.
    ''' </summary>
    Private Sub send_ops_ds64()
        Dim PkMultiSense As New PkMultiSense
        If Pending_OPSW_DS64.Action = action_state.read Then
            PkMultiSense.ProgWrite = False
        Else
            PkMultiSense.ProgWrite = True
            If DS64Mode Then
                PkMultiSense.ProgOpsState = Pending_OPSW_DS64.state
            Else
                If DS64_OPSW(Adr_DS(Pending_OPSW_DS64.DS64_Nr), Pending_OPSW_DS64.OPSW).state = opsw_state.closed Then
                    PkMultiSense.ProgOpsState = SwitchState.SwitchStateCLOSED     'line close
                Else
                    PkMultiSense.ProgOpsState = SwitchState.SwitchStateThrown   'line throw
                End If
            End If
        End If
        PkMultiSense.Type = MultiSenseType.CVOPS_DS64
        PkMultiSense.ProgAddress = Pending_OPSW_DS64.DS64_Nr
        PkMultiSense.ProgOpSwitch = Pending_OPSW_DS64.OPSW ' opsw(bit7?)
        myTimerAckDS64.Interval = 3500
        myTimerAckDS64.Start()
        myTimerAckDS64.Enabled = True
        If debug Then
            log_message("** DS64 command sent: " & PkMultiSense.Description & "   " & PkMultiSense.ParmsDesc)
        End If
        LoconetAPI.TxPacket(PkMultiSense)
    End Sub
    ''' <summary>
    ''' Works like the BDL send for SE modules, with a 1 s timeout that ends in TimerEventAckSE.
    ''' </summary>
    Private Sub send_ops_se()
        Dim PkMultiSense As New PkMultiSense
        If Pending_OPSW_SE.Action = action_state.read Then
            PkMultiSense.ProgWrite = False
        Else
            PkMultiSense.ProgWrite = True
            If SE_OPSW(Adr_Se(Pending_OPSW_SE.SE_Nr), Pending_OPSW_SE.OPSW).state = opsw_state.closed Then
                PkMultiSense.ProgOpsState = SwitchState.SwitchStateCLOSED    'line close
            Else
                PkMultiSense.ProgOpsState = SwitchState.SwitchStateThrown    'line throw
            End If
        End If
        PkMultiSense.Type = MultiSenseType.IRPSM
        PkMultiSense.ProgAddress = Pending_OPSW_SE.SE_Nr
        PkMultiSense.ProgOpSwitch = Pending_OPSW_SE.OPSW  'opsw
        myTimerAckSE.Interval = 1000
        myTimerAckSE.Start()
        myTimerAckSE.Enabled = True
        If debug Then
            log_message("SE sent")
        End If
        LoconetAPI.TxPacket(PkMultiSense)
    End Sub
    ''' <summary>
    ''' Works like the BDL send for PM modules, with a 3 s timeout. The state written is read from
    ''' PM_OPSW at the index Adr_PM gives for the pending module number.
    ''' </summary>
    Private Sub send_ops_pm()
        Dim PkMultiSense As New PkMultiSense
        If Pending_OPSW_PM.Action = action_state.read Then
            PkMultiSense.ProgWrite = False
        Else
            PkMultiSense.ProgWrite = True
            If PM_OPSW(Adr_PM(Pending_OPSW_PM.PM_Nr), Pending_OPSW_PM.OPSW).state = opsw_state.closed Then
                PkMultiSense.ProgOpsState = SwitchState.SwitchStateCLOSED    'line close
            Else
                PkMultiSense.ProgOpsState = SwitchState.SwitchStateThrown   'line throw
            End If
        End If
        PkMultiSense.Type = MultiSenseType.PM42
        PkMultiSense.ProgAddress = Pending_OPSW_PM.PM_Nr
        PkMultiSense.ProgOpSwitch = Pending_OPSW_PM.OPSW   'opsw
        myTimerAckPM.Interval = 3000
        myTimerAckPM.Start()
        myTimerAckPM.Enabled = True
        If debug Then
            log_message("PM sent, before LoconetAPI.TxPacket(objPacket)")
        End If
        LoconetAPI.TxPacket(PkMultiSense)
        If debug Then
            log_message("PM sent, after LoconetAPI.TxPacket(objPacket)")
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Runs when no BDL answer came within the timer interval. The counter is raised before the
    ''' test, so the request is resent while the count is 1 to 5, which gives six transmissions in
    ''' all. After that the user chooses: Yes skips to the next module, No starts a new round of
    ''' retries, and Cancel stops the whole read.
    ''' </summary>
    Private Sub TimerEventAckBDL(ByVal myLoadLoconet As Object, ByVal myEventArgs As System.EventArgs)
        Dim msgbox_return As MessageBoxOptions
        retry_counter_BDL += 1
        myTimerAckBDL.Stop()
        myTimerAckBDL.Enabled = False
        If debug Then
            log_message("Timeout BDL")
        End If
        If retry_counter_BDL < 6 Then
            send_ops_bdl()
        Else
            msgbox_return = MessageBox.Show("BDL" & Adr_DS(Pending_OPSW_BDL.BDL_Nr) & "-Module(#" & Pending_OPSW_BDL.BDL_Nr & _
            ") and OPSW# " & Pending_OPSW_BDL.OPSW & " does not exist!  Skip this BDL-Module?", "Reading OPSW from BDL", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Stop)
            If msgbox_return = MsgBoxResult.Yes Then
                retry_counter_BDL = 0
                ' Adr_DS gives the list index of the current module, and DS_Adr of that index plus
                ' one gives the next module number. Reading restarts at switch 1. Once the last
                ' index, Number_of_BDL, has been passed, the handlers are removed and the chain
                ' continues with PM or ends.
                If Adr_DS(Pending_OPSW_BDL.BDL_Nr) < Number_of_BDL Then
                    Pending_OPSW_BDL.BDL_Nr = DS_Adr(Adr_DS(Pending_OPSW_BDL.BDL_Nr) + 1)
                    Pending_OPSW_BDL.OPSW = 1
                    send_ops_bdl()
                Else
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketBDL
                    RemoveHandler myTimerAckBDL.Tick, AddressOf TimerEventAckBDL
                    retry_counter_BDL = 0
                    If read_all_module Then
                        start_read_opsw_PM()
                    Else
                        StatusBar1.Text = "Done ..."
                        enable_buttons()
                    End If
                End If
            ElseIf msgbox_return = MsgBoxResult.No Then
                retry_counter_BDL = 0
                send_ops_bdl()
            ElseIf msgbox_return = MsgBoxResult.Cancel Then
                RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketBDL
                RemoveHandler myTimerAckBDL.Tick, AddressOf TimerEventAckBDL
                StatusBar1.Text = "Done ..."
                enable_buttons()
                retry_counter_BDL = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same as the BDL timeout for DS64 modules, and also shows the retry count in the
    ''' status bar.
    ''' </summary>
    Private Sub TimerEventAckDS64(ByVal myLoadLoconet As Object, ByVal myEventArgs As System.EventArgs)
        Dim msgbox_return As MessageBoxOptions
        Dim i As Integer
        retry_counter_DS64 += 1
        myTimerAckDS64.Stop()
        myTimerAckDS64.Enabled = False
        ' The suffix is added with three leading spaces. On later retries the text is cut three
        ' characters before "Retry:", which removes the old suffix and its spaces before the new
        ' count is appended. For example, "Reading   Retry: #1" becomes "Reading   Retry: #2".
        i = StatusBar1.Text.IndexOf("Retry:")
        If i = -1 Then    'first retry
            StatusBar1.Text = StatusBar1.Text & "   Retry: #" & retry_counter_DS64
        Else
            StatusBar1.Text = StatusBar1.Text.Substring(0, i - 3) & "   Retry: #" & retry_counter_DS64
        End If
        If debug Then
            log_message("Timeout DS64")
        End If
        If retry_counter_DS64 < 6 Then
            send_ops_ds64()
        Else
            msgbox_return = MessageBox.Show("DS64_" & Adr_DS(Pending_OPSW_DS64.DS64_Nr) & "-Module(#" & Pending_OPSW_DS64.DS64_Nr & _
            ") and OPSW# " & Pending_OPSW_DS64.OPSW & " does not exist!  Skip this DS64-Module?", "Reading OPSW from DS64", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Stop)
            If msgbox_return = MsgBoxResult.Yes Then
                retry_counter_DS64 = 0
                If Adr_DS(Pending_OPSW_DS64.DS64_Nr) < Number_of_DS64 Then
                    Pending_OPSW_DS64.DS64_Nr = DS_Adr(Adr_DS(Pending_OPSW_DS64.DS64_Nr) + 1)
                    Pending_OPSW_DS64.OPSW = 1
                    send_ops_ds64()
                Else
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketds64
                    RemoveHandler myTimerAckDS64.Tick, AddressOf TimerEventAckDS64
                    retry_counter_DS64 = 0
                    ' DS64 is the last module type in the chain, so a full read goes on to the
                    ' command-station switches here.
                    If read_all_module Then
                        cml_read_cv()
                    Else
                        StatusBar1.Text = "Done ..."
                        enable_buttons()
                    End If
                End If
            ElseIf msgbox_return = MsgBoxResult.No Then
                retry_counter_DS64 = 0
                send_ops_ds64()
            ElseIf msgbox_return = MsgBoxResult.Cancel Then
                RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketds64
                RemoveHandler myTimerAckDS64.Tick, AddressOf TimerEventAckDS64
                StatusBar1.Text = "Done ..."
                enable_buttons()
                retry_counter_DS64 = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same as the BDL timeout for PM modules, with six transmissions before the user is
    ''' asked.
    ''' </summary>
    Private Sub TimerEventAckPM(ByVal myLoadLoconet As Object, ByVal myEventArgs As System.EventArgs)
        Dim msgbox_return As MessageBoxOptions
        retry_counter_PM += 1
        myTimerAckPM.Stop()
        myTimerAckPM.Enabled = False
        If debug Then
            log_message("Timeout PM")
        End If
        If retry_counter_PM < 6 Then
            send_ops_pm()
        Else
            msgbox_return = MessageBox.Show("PM" & Adr_PM(Pending_OPSW_PM.PM_Nr) & "-Module(#" & Pending_OPSW_PM.PM_Nr & _
            ") and OPSW# " & Pending_OPSW_PM.OPSW & " does not exist!  Skip this PM-Module?", "Reading OPSW from PM", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Stop)
            If msgbox_return = MsgBoxResult.Yes Then
                retry_counter_PM = 0
                ' On Yes the next PM in the list is taken through PM_Adr, as for BDL and DS64.
                ' It starts again at OPSW 1.
                If Adr_PM(Pending_OPSW_PM.PM_Nr) < Number_of_PM Then
                    Pending_OPSW_PM.PM_Nr = PM_Adr(Adr_PM(Pending_OPSW_PM.PM_Nr) + 1)
                    Pending_OPSW_PM.OPSW = 1
                    send_ops_pm()
                Else
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketPM
                    RemoveHandler myTimerAckPM.Tick, AddressOf TimerEventAckPM
                    retry_counter_PM = 0
                    ' When the PM read has finished, a full read goes on to the SE modules.
                    If read_all_module Then
                        start_read_opsw_SE()
                    Else
                        StatusBar1.Text = "Done ..."
                        enable_buttons()
                    End If
                End If
            ElseIf msgbox_return = MsgBoxResult.No Then
                retry_counter_PM = 0
                send_ops_pm()
            ElseIf msgbox_return = MsgBoxResult.Cancel Then
                retry_counter_PM = 0
                RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketPM
                RemoveHandler myTimerAckPM.Tick, AddressOf TimerEventAckPM
                StatusBar1.Text = "Done ..."
                enable_buttons()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same as the BDL timeout for SE modules.
    ''' </summary>
    Private Sub TimerEventAckSE(ByVal myLoadLoconet As Object, ByVal myEventArgs As System.EventArgs)
        Dim msgbox_return As MessageBoxOptions
        retry_counter_SE += 1
        myTimerAckSE.Stop()
        myTimerAckSE.Enabled = False
        If debug Then
            log_message("Timeout SE")
        End If
        If retry_counter_SE < 6 Then
            send_ops_se()
        Else
            msgbox_return = MessageBox.Show("SE" & Adr_Se(Pending_OPSW_SE.SE_Nr) & "-Module(#" & Pending_OPSW_SE.SE_Nr & _
            ") and OPSW# " & Pending_OPSW_SE.OPSW & " does not exist!  Skip this SE-Module?", "Reading OPSW from SE", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Stop)
            If msgbox_return = MsgBoxResult.Yes Then
                retry_counter_SE = 0
                If Adr_Se(Pending_OPSW_SE.SE_Nr) < Number_of_SE Then
                    Pending_OPSW_SE.SE_Nr = Se_Adr(Adr_Se(Pending_OPSW_SE.SE_Nr) + 1)
                    Pending_OPSW_SE.OPSW = 1
                    send_ops_se()
                Else
                    RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketSE
                    RemoveHandler myTimerAckSE.Tick, AddressOf TimerEventAckSE
                    retry_counter_SE = 0
                    ' When the SE read has finished, a full read goes on to the DS64 modules.
                    If read_all_module Then
                        start_read_opsw_ds64()
                    Else
                        StatusBar1.Text = "Done ..."
                        enable_buttons()
                    End If
                End If
            ElseIf msgbox_return = MsgBoxResult.No Then
                retry_counter_SE = 0
                send_ops_se()
            ElseIf msgbox_return = MsgBoxResult.Cancel Then
                ' Unlike the other Cancel branches, this one leaves the status bar text as it is.
                RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketSE
                RemoveHandler myTimerAckSE.Tick, AddressOf TimerEventAckSE
                enable_buttons()
                retry_counter_SE = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' A one-shot timer for the command-station exchange, which unhooks its own Tick handler. The
    ''' interval is set back to 2 s for the next start. If opsw_dcs_read_nach_write is set, a
    ''' read-back is requested by asking for slot 127. Otherwise the search is given up: the reply
    ''' handler is removed and the default buttons are disabled.
    ''' </summary>
    Private Sub TimerEventDCS(ByVal myLoadLoconet As Object, ByVal myEventArgs As System.EventArgs)
        Dim PkReqSlotData As PkReqSlotData
        myTimerDCS.Enabled = False
        myTimerDCS.Stop()
        RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        If debug Then
            log_message("Timeout DCS")
        End If
        myTimerDCS.Interval = 2000
        If opsw_dcs_read_nach_write Then
            PkReqSlotData = New PkReqSlotData
            PkReqSlotData.Slot = 127
            LoconetAPI.TxPacket(PkReqSlotData)
        Else
            RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSHW
            ButtonDCS100SaveDefault.Enabled = False
            ButtonDCS100CompareDefault.Enabled = False
            ButtonDCS100SetDefault.Enabled = False
            TabControlSettingsHW.Cursor = Cursors.Default
            MessageBox.Show("No Commandstation found!", "Configuration CommandStation", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
    End Sub

    ''' <summary>
    ''' Rows 1 and 2 can never be edited. In logic mode, grid row r maps to PM_OPSW_logic(r - 2),
    ''' and header entries are blocked too. Row 0 is excluded from that lookup.
    ''' </summary>
    Private Sub pm_grid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles PM_Grid.BeforeEdit
        Dim row, col As Integer
        col = PM_Grid.Col
        row = PM_Grid.Row
        If row = 1 Or row = 2 Then
            e.Cancel = True
        ElseIf pm_ops_logic Then
            If row <> 0 Then
                If PM_OPSW_logic(row - 2).data_type = data_type.header Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The BDL grid only locks rows 1 and 2. All other rows, including row 0, stay editable.
    ''' </summary>
    Private Sub BDL_grid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles BDL_grid.BeforeEdit
        Dim col, row As Integer
        col = BDL_grid.Col
        row = BDL_grid.Row
        If row = 1 Or row = 2 Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Apart from the header blocking, in logic mode rows 29 to 37 hold DS64 routes and open the
    ''' route dialog instead of editing in place. The row gives the route number, row - 28, so row
    ''' 30 is route 2. The column gives the module, col - 1. RouteEdit keeps the handler from
    ''' opening a second dialog while one is already open.
    ''' </summary>
    Private Sub ds64_grid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles DS64_Grid.BeforeEdit
        Dim col, row As Integer
        col = DS64_Grid.Col
        row = DS64_Grid.Row
        If row = 1 Or row = 2 Then
            e.Cancel = True
        Else
            If ds64_ops_logic Then
                If row <> 0 Then
                    If DS64_OPSW_logic(row - 2).data_type = data_type.header Then
                        e.Cancel = True
                    End If
                End If
            End If
            If ds64_ops_logic Then
                If row >= 29 And row <= 37 Then
                    If Not RouteEdit Then
                        RouteEdit = True
                        RouteData = DS64_Grid(row, col)
                        RouteNr = row - 28
                        RouteModule = col - 1
                        Dim dlg As New frmDS64Routes
                        dlg.ShowDialog(Me)
                        ' The dialog returns its result in RouteDataNew. Only a changed value is
                        ' written back, styled as changed, and flagged on switch 1 of that module
                        ' so that Write Modified will send it.
                        If RouteData <> RouteDataNew Then
                            DS64_Grid(row, col) = RouteDataNew
                            cr_changed = DS64_Grid.GetCellRange(row, col)
                            cr_changed.Style = cs_changed
                            ButtonDS64WriteModified.Enabled = True
                            Dim data_modified As Boolean = DS64Idx(RouteModule, 1).modified
                            DS64_OPSW(col - 1, 1).modified = True
                        End If
                        ' Moving the selection to cell 0,0 takes focus away from the route cell,
                        ' so the dialog does not open again right away.
                        DS64_Grid.Select(0, 0, False)
                        RouteEdit = False
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same rule as the PM grid: rows 1 and 2 are locked, and in logic mode
    ''' SE_OPSW_logic(row - 2) header rows are locked as well.
    ''' </summary>
    Private Sub Se_grid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles SE_Grid.BeforeEdit
        Dim row, col As Integer
        col = SE_Grid.Col
        row = SE_Grid.Row
        If row = 1 Or row = 2 Then
            e.Cancel = True
        ElseIf se_ops_logic Then
            If row <> 0 Then
                If SE_OPSW_logic(row - 2).data_type = data_type.header Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The command-station grid locks no fixed rows. Its logic table is indexed by the grid row
    ''' with no offset.
    ''' </summary>
    Private Sub dcs_grid_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles DCS_grid.BeforeEdit
        Dim row, col As Integer
        col = DCS_grid.Col
        row = DCS_grid.Row
        If dcs_ops_logic Then
            If row <> 0 Then
                If DCS_OPSW_logic(row).data_type = data_type.header Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns a checkbox edit into stored switch states. A checked cell means closed and a cleared
    ''' cell means thrown. Every change is flagged as modified and coloured as changed, so that
    ''' Write Modified can send it. Comparing with defaults and choosing a module are disabled while
    ''' there are unsaved edits.
    ''' </summary>
    Private Sub bdl_grid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles BDL_grid.AfterEdit
        ComboBoxBDL.Enabled = False
        ButtonBDLCompareWithDefault.Enabled = False
        Dim col, row, i, j, opsw As Integer
        col = BDL_grid.Col
        row = BDL_grid.Row
        ' An edit in row 0 or column 0 can change many cells at once. So every active switch of
        ' every module, from 1 to Number_of_BDL, is compared with its checkbox in column i + 1.
        ' Only cells that differ from their stored state are marked.
        If col = 0 Or row = 0 Then
            For i = 1 To Number_of_BDL
                For j = 1 To ConstNumberOPSWBDL
                    If BDL_OPSW(0, j).active Then
                        opsw = BDL_OPSW(0, j).grid_line
                        If BDL_grid(opsw, i + 1) = True And BDL_OPSW(i, j).state = opsw_state.thrown Then
                            BDL_OPSW(i, j).state = opsw_state.closed
                            BDL_OPSW(i, j).modified = True
                            cr_changed = BDL_grid.GetCellRange(opsw, i + 1)
                            cr_changed.Style = cs_changed
                        ElseIf BDL_grid(opsw, i + 1) = False And BDL_OPSW(i, j).state = opsw_state.closed Then
                            BDL_OPSW(i, j).state = opsw_state.thrown
                            BDL_OPSW(i, j).modified = True
                            cr_changed = BDL_grid.GetCellRange(opsw, i + 1)
                            cr_changed.Style = cs_changed
                        End If
                    End If
                Next
            Next
        Else
            If col <> 1 Then
                cr_changed = BDL_grid.GetCellRange(row, col)
                cr_changed.Style = cs_changed
            End If
            ' Finds the switch number whose grid_line matches the edited row, starting at switch
            ' 1. The stored state is then toggled rather than read back from the cell, so it stays
            ' correct only if every checkbox edit passes through here.
            opsw = 1
            While row <> BDL_OPSW(0, opsw).grid_line
                opsw += 1
            End While
            BDL_OPSW(col - 1, opsw).modified = True
            If BDL_OPSW(col - 1, opsw).state = opsw_state.closed Then
                BDL_OPSW(col - 1, opsw).state = opsw_state.thrown
            Else
                BDL_OPSW(col - 1, opsw).state = opsw_state.closed
            End If
            BDL_grid.Select(0, 0, False)
            ButtonBDLWriteModified.Enabled = True
        End If
    End Sub

End Class

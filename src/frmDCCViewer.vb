''' <summary>
''' Shows decoded DCC packets in a scrolling message list and keeps two summary grids with the
''' latest state of each locomotive address and each accessory address. DCCMsgAdd takes every
''' message, moving onto the UI thread when needed, and maps the address to a table slot through
''' adrLok_dcc or adrSwitch_dcc. It ignores repeated identical loco commands, stores a new state in
''' slot 0 and in a ring of history entries, then calls DCCDspViewer for the list and DCCLokUpd or
''' DCCSwitchUpd for the grid. A one-second timer counts down per-cell highlights and restores the
''' white style when they reach zero. Load restores the layout from the registry, resets all tables,
''' creates the styles, starts the timer and only then opens the DCC connection; closing stops the
''' stream, timer and connection and saves the layout.
''' </summary>
Public Class frmDCCViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of refresh ticks a changed cell stays highlighted. The timer fires every 1000 ms, so
    ''' a value of 6 returns the cell to white on the sixth tick after it was set.
    ''' </summary>
    Public Const const_display_time As Short = 6

    ''' <summary>
    ''' Running message number shared by all opcode families. A loco message that only repeats the
    ''' stored state gets no number. Filtering happens later, in DCCDspViewer, so hidden messages
    ''' still use up numbers and the list can show gaps. It is reset to 0 on load and by Clear All,
    ''' so the next message is 1.
    ''' </summary>
    Private MsgCounter As Integer '01.07.07
    ''' <summary>
    ''' Slot in DccLok used by the message being processed, either newly allocated or looked up from
    ''' adrLok_dcc.
    ''' </summary>
    Private adrLokIndex As Short = 0
    Private adrSwitchIndex As Short = 0
    ''' <summary>
    ''' Count of loco slots handed out so far. New slots are numbered from 1, so 0 means none is in
    ''' use. It also bounds the loco rows the refresh timer scans, because each slot gets exactly
    ''' one grid row.
    ''' </summary>
    Private adrLokMasterIndex As Short = 0
    ''' <summary>
    ''' Count of accessory slots handed out; it works like adrLokMasterIndex and is compared with
    ''' SwitchArrNum before a new slot is allocated.
    ''' </summary>
    Private adrSwitchMasterIndex As Short = 0

    ''' <summary>
    ''' These bounds cap the number of distinct addresses that get a table slot, 300 accessories and
    ''' 130 locomotives; messages for any further address are dropped. They also size the highlight
    ''' countdown arrays.
    ''' </summary>
    Public Const SwitchArrNum As Short = 300 'ab 10.05.07
    Public Const LokArrNum As Short = 130 'ab 10.05.07
    ''' <summary>
    ''' Number of history entries kept per accessory address. Entries 1 to this value form a ring,
    ''' and entry 0 holds the current state.
    ''' </summary>
    Public Const const_MaxSwitchMsg As Short = 100
    ''' <summary>
    ''' Number of history entries kept per loco address; they form a ring in the same way as the
    ''' accessory entries.
    ''' </summary>
    Public Const const_MaxLokMsg As Short = 500

    ''' <summary>
    ''' Selection handed to the detail dialog: the grid kind ("Switch" or "Lok") and the address
    ''' read from column 0 of the double-clicked row.
    ''' </summary>
    Public Shared DCCDetailType As String
    Public Shared DCCDetailAdr As Integer

    ''' <summary>
    ''' When True, a newly added grid row triggers a re-sort by address. Both flags are toggled from
    ''' the menu and start on.
    ''' </summary>
    Private SortSwitchFlag As Boolean = True
    Private SortLokFlag As Boolean = True 'ab 4.09.07

    ''' <summary>
    ''' Cell styles created in Load. The "changed" styles paint a cell light blue. The white styles
    ''' restore it, and the Boolean variants keep check-box cells rendered as centred Booleans.
    ''' </summary>
    Private cs_changed_bool, cs_changed, cs_white_bool, cs_white As C1.Win.C1FlexGrid.CellStyle
    Private cs_switch_changed, cs_switch_white As C1.Win.C1FlexGrid.CellStyle
    Private cr As C1.Win.C1FlexGrid.CellRange
    ''' <summary>
    ''' Highlight countdowns indexed by grid row. Column 0 flags the row as having a live countdown,
    ''' and the other columns hold the remaining ticks for the cell with the same column index in
    ''' SwitchGrid or LokGrid.
    ''' </summary>
    Private switch_update(SwitchArrNum, 3) As Integer
    Private lok_update(LokArrNum, 16) As Integer

    Private DCCIdleMsg As Boolean
    Private ReadBytesNr As Integer = 2
    Private TimeOutDCC As Integer = 1500
    Private DCCmessage_hold As Boolean
    Private DCCSplitMittePos As Short

    ''' <summary>
    ''' Blocks the calling thread. Closing the form uses it on the UI thread, so the window does not
    ''' respond for the whole wait.
    ''' </summary>
    Private Shared Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    ''' <summary>
    ''' Shared timer that drives the highlight countdown. Load attaches the handler and starts it;
    ''' closing stops it and detaches the handler.
    ''' </summary>
    Private Shared myTimer_Refresh As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Maps a DCC address (index 1 to 9999) to its table slot (data) and its grid row (display). A
    ''' zero in either field means that slot or row has not been assigned yet.
    ''' </summary>
    Public Shared adrLok_dcc(9999) As index
    Public Shared adrSwitch_dcc(9999) As index

    ''' <summary>
    ''' First index is the address slot. Second index 0 holds the current state, and indexes 1 up to
    ''' the history size hold past states written in ring order. Slot row 0 is never allocated,
    ''' because slots start at 1.
    ''' </summary>
    Public Shared DccSwitch(SwitchArrNum, const_MaxSwitchMsg) As SwitchDataDef
    Public Shared DccLok(LokArrNum, const_MaxLokMsg) As LokDataDef

    ''' <summary>
    ''' Pair stored per address: data is the slot in DccSwitch or DccLok, and display is the row in
    ''' the matching grid. Row 0 is the grid header, so 0 can serve as "none".
    ''' </summary>
    Public Structure index
        Dim display As Short
        Dim data As Short
    End Structure
    ''' <summary>
    ''' One accessory state as stored in slot 0 and copied whole into the history ring.
    ''' historyCounter is meaningful only in entry 0, where it points at the most recently written
    ''' history entry.
    ''' </summary>
    Public Structure SwitchDataDef
        Dim msgNr As String
        Dim msgCounter As Integer
        Dim historyCounter As Integer
        Dim adr As Integer
        Dim OpCode As DCCOpCode '20.04.07
        Dim OpCodeTxt As String
        Dim type As msg_type
        Dim SwitchStatus As String
        Dim SwitchAct As String
        Dim time As String

    End Structure
    ''' <summary>
    ''' One loco state. Speed and function messages each update only their own fields in entry 0, so
    ''' the entry keeps the last known speed and all function groups together. repetition counts
    ''' ignored identical repeats.
    ''' </summary>
    Public Structure LokDataDef
        Dim msgNr As String
        Dim msgCounter As Integer
        Dim historyCounter As Integer
        Dim adr As Integer
        Dim OpCode As DCCOpCode '20.04.07
        Dim OpcodeTxt As String
        Dim type As msg_type
        Dim speed As String
        Dim direction As String
        Dim speedStep As String
        Dim Ffunction As FFunctionDef
        Dim repetition As Integer
        Dim time As String
    End Structure

    ''' <summary>
    ''' Runs once per second on the UI thread. For every row flagged in column 0, it decrements each
    ''' non-zero countdown and paints the cell white when the countdown reaches 0. The row flag is
    ''' cleared only when no countdown in that row is still running, so a row with one cell at 3 and
    ''' another at 1 stays flagged after this tick.
    ''' </summary>
    Private Sub TimerEventProcessor_Update_grid(ByVal mySlotMsg As Object, ByVal myEventArgs As System.EventArgs)
        Dim row, col, time As Integer
        Dim clear As Boolean

        ' Scans only as many rows as slots have been allocated, which equals the number of data
        ' rows in the grid.
        For row = 1 To adrSwitchMasterIndex
            If switch_update(row, 0) Then
                clear = True
                For col = 1 To 3
                    If switch_update(row, col) Then
                        time = switch_update(row, col) - 1
                        switch_update(row, col) -= 1
                        If switch_update(row, col) = 0 Then
                            ' The countdown is indexed by grid row, so this cell is the one
                            ' switch_row_update highlighted, provided the grid has not been
                            ' re-sorted since.
                            cr = SwitchGrid.GetCellRange(row, col)
                            cr.Style = cs_switch_white
                        Else
                            clear = False
                        End If
                    End If
                Next
                If clear Then
                    switch_update(row, 0) = 0
                End If
            End If
        Next

        ' Loco cells are restored the same way, but two white styles are used depending on the
        ' column.
        For row = 1 To adrLokMasterIndex
            If lok_update(row, 0) Then
                clear = True
                For col = 1 To 16
                    If lok_update(row, col) Then
                        time = lok_update(row, col) - 1
                        lok_update(row, col) -= 1
                        If lok_update(row, col) = 0 Then
                            cr = LokGrid.GetCellRange(row, col)
                            ' Columns 3 to 15 get the Boolean white style, and all other columns
                            ' get the plain white style.
                            If col < 3 Or col > 15 Then
                                cr.Style = cs_white
                            Else
                                cr.Style = cs_white_bool
                            End If
                        Else
                            clear = False
                        End If
                    End If
                Next
                If clear Then
                    lok_update(row, 0) = 0
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Starts a highlight for one SwitchGrid cell: it sets that cell's countdown to
    ''' const_display_time, flags the row for the timer and paints the cell light blue. It expects
    ''' adrSwitch_dcc(adr).display to already hold the row, which DCCSwitchUpd assigns, so
    ''' DCCSwitchUpd must run first.
    ''' </summary>
    Private Sub switch_row_update(ByVal adr As Integer, ByVal row_number As Short)
        switch_update(adrSwitch_dcc(adr).display, row_number) = const_display_time
        switch_update(adrSwitch_dcc(adr).display, 0) = 1
        cr = SwitchGrid.GetCellRange(adrSwitch_dcc(adr).display, row_number)
        cr.Style = cs_switch_changed
    End Sub

    ''' <summary>
    ''' The order of steps matters. Widths and the splitter position are restored, and the lookup
    ''' maps and slot 0 of every table are reset. The styles must exist before the timer starts,
    ''' because its handler applies them. DccOpen comes last, so messages can only arrive once the
    ''' tables and styles are ready.
    ''' </summary>
    Private Sub frmDCCViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rk As Microsoft.Win32.RegistryKey
        Dim DispCol0Width, DispCol1Width, DispCol2Width, DispCol3Width, DispCol4Width, DispCol5Width, DispCol6Width As Short
        Dim myCounter As Integer

        ' DCCMsgAdd checks this flag and ignores all messages while it is False.
        DCC_Viewer = True
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = True

        ' Opens the application's key under HKEY_CURRENT_USER\Software for writing and creates it
        ' if it is missing. The same open-or-create pattern appears whenever this form touches the
        ' registry.
        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If rk Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If

        ' Default list column widths. Each is replaced below only by a non-zero stored value; a
        ' missing value converts to 0 through CInt, so the default stays.
        DispCol0Width = 40
        DispCol1Width = 90
        DispCol2Width = 70
        DispCol3Width = 50
        DispCol4Width = 230
        DispCol5Width = 300
        DispCol6Width = 35

        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\DCCViewer", True)
        If rk Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker\DCCViewer")
            parentKey.Close()
        End If
        ' A missing value compares equal to "" in Visual Basic, so a first run falls back to a
        ' splitter position of 200.
        If (rk.GetValue("DCCSplitMittePos") <> "") Then
            DCCSplitMittePos = rk.GetValue("DCCSplitMittePos")
        Else
            DCCSplitMittePos = 200
        End If

        SplitterOben.SplitPosition = DCCSplitMittePos

        If CInt(rk.GetValue("DispCol0")) <> 0 Then
            DispCol0Width = rk.GetValue("DispCol0")
        End If
        If CInt(rk.GetValue("DispCol1")) <> 0 Then
            DispCol1Width = rk.GetValue("DispCol1")
        End If
        If CInt(rk.GetValue("DispCol2")) <> 0 Then
            DispCol2Width = rk.GetValue("DispCol2")
        End If
        If CInt(rk.GetValue("DispCol3")) <> 0 Then
            DispCol3Width = rk.GetValue("DispCol3")
        End If
        If CInt(rk.GetValue("DispCol4")) <> 0 Then
            DispCol4Width = rk.GetValue("DispCol4")
        End If
        If CInt(rk.GetValue("DispCol5")) <> 0 Then
            DispCol5Width = rk.GetValue("DispCol5")
        End If
        If CInt(rk.GetValue("DispCol6")) <> 0 Then
            DispCol6Width = rk.GetValue("DispCol6")
        End If

        DCCList.ClearItems()

        ' Seven semicolon-separated titles. Every row that DCCDspViewer adds must supply fields in
        ' this same order: number, time, command text, address, detail, raw DCC data and source.
        DCCList.AddItemTitles("Msg#;Time;CMD;Adr;Detail;DCCMsg;Type")

        DCCList.Splits(0).DisplayColumns(0).Width = DispCol0Width
        DCCList.Splits(0).DisplayColumns(1).Width = DispCol1Width
        DCCList.Splits(0).DisplayColumns(2).Width = DispCol2Width
        DCCList.Splits(0).DisplayColumns(3).Width = DispCol3Width
        DCCList.Splits(0).DisplayColumns(4).Width = DispCol4Width
        DCCList.Splits(0).DisplayColumns(5).Width = DispCol5Width
        DCCList.Splits(0).DisplayColumns(6).Width = DispCol6Width

        rk.Close()
        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If rk Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If

        ' A missing value reads as False, so on a first run idle messages are not wanted and the
        ' filter starts on.
        DCCIdleMsg = rk.GetValue("DCCIdleMsg")

        ' Switch and loco grid column widths are applied only when a non-zero stored value exists;
        ' otherwise the designer widths stay.
        For myCounter = 0 To 3 '21.05.06
            If CInt(rk.GetValue("SwitchCol" & myCounter)) <> 0 Then
                SwitchGrid.Cols(myCounter).Width = rk.GetValue("SwitchCol" & myCounter)
            End If
        Next
        For myCounter = 0 To 17 '20.05.06
            If CInt(rk.GetValue("LokCol" & myCounter)) <> 0 Then
                LokGrid.Cols(myCounter).Width = rk.GetValue("LokCol" & myCounter)
            End If
        Next

        ' Resets the address maps so that every address starts with no slot and no grid row.
        For myCounter = 1 To 9999
            adrLok_dcc(myCounter).data = 0
            adrLok_dcc(myCounter).display = 0
        Next

        For myCounter = 1 To 9999
            adrSwitch_dcc(myCounter).data = 0
            adrSwitch_dcc(myCounter).display = 0
        Next

        ' Only entry 0 of each slot is reset; history entries keep their old contents, and the
        ' historyCounter of 0 makes the next write start again at entry 1.
        For myCounter = 0 To 300 '03.06.07
            DccSwitch(myCounter, 0).adr = 0
            DccSwitch(myCounter, 0).msgCounter = 0
            DccSwitch(myCounter, 0).historyCounter = 0
            DccSwitch(myCounter, 0).SwitchStatus = ""
            DccSwitch(myCounter, 0).SwitchAct = ""
            DccSwitch(myCounter, 0).time = ""
            DccSwitch(myCounter, 0).OpCodeTxt = ""
            DccSwitch(myCounter, 0).msgNr = 0
        Next

        For myCounter = 0 To 130 '03.06.07
            DccLok(myCounter, 0).adr = 0
            DccLok(myCounter, 0).msgCounter = 0
            DccLok(myCounter, 0).historyCounter = 0
            ' The speed placeholder "..." differs from any real speed text, so the first speed
            ' message for a slot is never treated as a repeat.
            DccLok(myCounter, 0).speed = "..." '12.10.07
            DccLok(myCounter, 0).speedStep = ""
            DccLok(myCounter, 0).time = ""
            DccLok(myCounter, 0).OpcodeTxt = ""
            DccLok(myCounter, 0).repetition = 0
            ' FKey.undefined is neither on nor off, so the first function message for a slot never
            ' matches the stored state and is always recorded.
            DccLok(myCounter, 0).Ffunction.F0 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F1 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F2 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F3 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F4 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F5 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F6 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F7 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F8 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F9 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F10 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F11 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F12 = FKey.undefined
        Next
        'Setting Styles
        cs_switch_changed = SwitchGrid.Styles.Add("changed")
        cs_switch_changed.BackColor = Color.LightBlue
        cs_changed = LokGrid.Styles.Add("changed")
        cs_changed.BackColor = Color.LightBlue
        cs_changed_bool = LokGrid.Styles.Add("changedBool")
        cs_changed_bool.BackColor = Color.LightBlue
        cs_changed_bool.DataType = System.Type.GetType("System.Boolean")
        cs_changed_bool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_switch_white = SwitchGrid.Styles.Add("default")
        cs_switch_white.BackColor = Color.White
        cs_white = LokGrid.Styles.Add("default")
        cs_white.BackColor = Color.White
        cs_white_bool = LokGrid.Styles.Add("whiteBool")
        cs_white_bool.BackColor = Color.White
        cs_white_bool.DataType = System.Type.GetType("System.Boolean")
        cs_white_bool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

        ' The timer object is Shared, so the handler is attached here and removed when the form
        ' closes to avoid a second attachment on the next load.
        AddHandler myTimer_Refresh.Tick, AddressOf TimerEventProcessor_Update_grid
        myTimer_Refresh.Interval = 1000
        myTimer_Refresh.Start()

        strData = ""

        MsgCounter = 0

        ' When idle messages are not wanted, the filter starts on with DCCopcode_filter entries 6 and
        ' 9 off and the other entries from 1 to 15 on. DCCDspViewer indexes this array by the
        ' opcode value.
        If Not DCCIdleMsg Then
            DCCfiltering_flag = True
            StatusBarViewer.Panels(1).Text = "Filter: ON "
            For myCounter = 1 To 15
                If myCounter = 6 Or myCounter = 9 Then
                    DCCopcode_filter(myCounter) = False
                Else
                    DCCopcode_filter(myCounter) = True
                End If
            Next
        Else
            DCCfiltering_flag = False
            StatusBarViewer.Panels(1).Text = "Filter: Off "
        End If

        ' Opening the connection is the last step, because incoming messages rely on the tables,
        ' styles and filter set above.
        DccOpen("Viewer")
    End Sub

    Delegate Sub StatusDCCViewerPanel0Callback(ByVal [text] As String)
    ''' <summary>
    ''' Sets the text of status panel 0 from any thread. From a worker thread it queues a call to
    ''' itself on the UI thread through BeginInvoke and returns at once, and that queued call takes
    ''' the Else branch.
    ''' </summary>
    Public Sub StatusDCCViewerPanel0(ByVal text As String)

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.StatusBarViewer.InvokeRequired Then
            Dim d As New StatusDCCViewerPanel0Callback(AddressOf StatusDCCViewerPanel0)
            Me.BeginInvoke(d, New Object() {text})
        Else

            Me.StatusBarViewer.Panels(0).Text = text
        End If

    End Sub

    Delegate Sub StatusDCCViewerPanel2Callback(ByVal [text] As String)
    ''' <summary>
    ''' Same marshalling as panel 0, but for panel 2. Errors raised by BeginInvoke are ignored, so
    ''' an update that cannot be posted is simply lost.
    ''' </summary>
    Public Sub StatusDCCViewerPanel2(ByVal text As String)

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.StatusBarViewer.InvokeRequired Then
            Dim d As New StatusDCCViewerPanel2Callback(AddressOf StatusDCCViewerPanel2)
            On Error Resume Next
            Me.BeginInvoke(d, New Object() {text})

        Else
            Me.StatusBarViewer.Panels(2).Text = text
        End If

    End Sub

    Delegate Sub StatusDCCViewerPanel3Callback(ByVal [text] As String)
    ''' <summary>
    ''' Same pattern for panel 3, also ignoring BeginInvoke errors.
    ''' </summary>
    Public Sub StatusDCCViewerPanel3(ByVal text As String)

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.StatusBarViewer.InvokeRequired Then
            Dim d As New StatusDCCViewerPanel3Callback(AddressOf StatusDCCViewerPanel3)
            On Error Resume Next
            Me.BeginInvoke(d, New Object() {text})

        Else
            Me.StatusBarViewer.Panels(3).Text = text
        End If

    End Sub

    Delegate Sub DCCMsgAddCallback(ByRef DCCMsg As dcc_msg_def)
    ''' <summary>
    ''' Entry point for every decoded message. A call from a worker thread is re-posted
    ''' asynchronously to the UI thread, and the UI-thread call does the work. For each address it
    ''' finds or allocates a slot, updates slot 0 and the history ring, gives the message the next
    ''' number, and adds it to the list and the grid. When all slots are taken, messages for new
    ''' addresses are dropped without any notice.
    ''' </summary>
    Public Sub DCCMsgAdd(ByRef DCCMsg As dcc_msg_def)

        If DCC_Viewer Then
            ' InvokeRequired required compares the thread ID of the
            ' calling thread to the thread ID of the creating thread.
            ' If these threads are different, it returns true.
            If Me.DCCList.InvokeRequired Then
                Dim d As New DCCMsgAddCallback(AddressOf DCCMsgAdd)
                ' If BeginInvoke raises an error, execution jumps to the end of the method and the
                ' message is discarded.
                On Error GoTo L1
                Me.BeginInvoke(d, New Object() {DCCMsg})

            Else 'Handle update of list within invoking thread

                ' Loco families (speed, F0-F4, F5-F8, F9-F12) suppress a message that repeats the
                ' stored state for that family. Accessory messages are always recorded. The
                ' remaining recognised opcodes only get a number and a list row.
                Select Case DCCMsg.Opcode

                Case DCCOpCode.Speed
                    ' A data value of 0 means the address has no slot yet. The next free slot is
                    ' allocated unless all LokArrNum slots are already used.
                    If adrLok_dcc(DCCMsg.adr).data = 0 Then
                        If adrLokMasterIndex = LokArrNum Then Exit Sub
                        adrLokMasterIndex += 1
                        adrLokIndex = adrLokMasterIndex
                        adrLok_dcc(DCCMsg.adr).data = adrLokIndex
                    Else
                        adrLokIndex = adrLok_dcc(DCCMsg.adr).data
                    End If
                    ' Example: the stored state is speed "20" forward and the message is the same,
                    ' so only repetition is incremented; no number, list row, history entry or
                    ' grid update is produced.
                    If DccLok(adrLokIndex, 0).speed = DCCMsg.speed And DccLok(adrLokIndex, 0).direction = DCCMsg.direction Then
                        DccLok(adrLokIndex, 0).repetition += 1
                    Else
                        MsgCounter += 1
                        DCCMsg.msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgCounter += 1
                        DccLok(adrLokIndex, 0).adr = DCCMsg.adr
                        DccLok(adrLokIndex, 0).speed = DCCMsg.speed
                        DccLok(adrLokIndex, 0).direction = DCCMsg.direction
                        DccLok(adrLokIndex, 0).type = DCCMsg.msgSource '20.04.07
                        DccLok(adrLokIndex, 0).OpCode = DCCOpCode.Speed '20.04.07
                        DccLok(adrLokIndex, 0).OpcodeTxt = DCCMsg.OpcodeTxt
                        DccLok(adrLokIndex, 0).speedStep = DCCMsg.speedStep
                        DccLok(adrLokIndex, 0).time = DCCMsg.time
                        ' Ring write: after entry 500 the counter wraps to 1, so the newest state
                        ' overwrites the oldest history entry.
                        If DccLok(adrLokIndex, 0).historyCounter = const_MaxLokMsg Then
                            DccLok(adrLokIndex, 0).historyCounter = 1
                        Else : DccLok(adrLokIndex, 0).historyCounter += 1
                        End If
                        ' The whole structure is copied from entry 0, so each history entry is a
                        ' snapshot including fields set by other message families.
                        DccLok(adrLokIndex, DccLok(adrLokIndex, 0).historyCounter) = DccLok(adrLokIndex, 0)
                        ' The list row is added before the grid update, and only for messages that
                        ' changed the state.
                        DCCDspViewer(DCCMsg)
                        'Clean up displayed DCC Decoder begin
                        DCCLokUpd(DCCMsg)
                    End If

                Case DCCOpCode.FunctionF0F4
                    If adrLok_dcc(DCCMsg.adr).data = 0 Then
                        If adrLokMasterIndex = LokArrNum Then Exit Sub
                        adrLokMasterIndex += 1
                        adrLokIndex = adrLokMasterIndex
                        adrLok_dcc(DCCMsg.adr).data = adrLokIndex
                    Else
                        adrLokIndex = adrLok_dcc(DCCMsg.adr).data
                    End If
                    ' Only F0 to F4 are compared. Each function group is deduplicated
                    ' independently of the speed and of the other groups.
                    If DccLok(adrLokIndex, 0).Ffunction.F0 = DCCMsg.Ffunction.F0 And DccLok(adrLokIndex, 0).Ffunction.F1 = DCCMsg.Ffunction.F1 And DccLok(adrLokIndex, 0).Ffunction.F2 = DCCMsg.Ffunction.F2 And DccLok(adrLokIndex, 0).Ffunction.F3 = DCCMsg.Ffunction.F3 And DccLok(adrLokIndex, 0).Ffunction.F4 = DCCMsg.Ffunction.F4 Then
                        DccLok(adrLokIndex, 0).repetition += 1
                    Else
                        MsgCounter += 1
                        DCCMsg.msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgCounter += 1
                        DccLok(adrLokIndex, 0).adr = DCCMsg.adr
                        DccLok(adrLokIndex, 0).Ffunction.F0 = DCCMsg.Ffunction.F0
                        DccLok(adrLokIndex, 0).Ffunction.F1 = DCCMsg.Ffunction.F1
                        DccLok(adrLokIndex, 0).Ffunction.F2 = DCCMsg.Ffunction.F2
                        DccLok(adrLokIndex, 0).Ffunction.F3 = DCCMsg.Ffunction.F3
                        DccLok(adrLokIndex, 0).Ffunction.F4 = DCCMsg.Ffunction.F4
                        DccLok(adrLokIndex, 0).type = DCCMsg.msgSource '20.04.07
                        DccLok(adrLokIndex, 0).OpCode = DCCMsg.Opcode '20.04.07
                        DccLok(adrLokIndex, 0).OpcodeTxt = DCCMsg.OpcodeTxt
                        DccLok(adrLokIndex, 0).time = DCCMsg.time
                        If DccLok(adrLokIndex, 0).historyCounter = const_MaxLokMsg Then
                            DccLok(adrLokIndex, 0).historyCounter = 1
                        Else : DccLok(adrLokIndex, 0).historyCounter += 1
                        End If
                        DccLok(adrLokIndex, DccLok(adrLokIndex, 0).historyCounter) = DccLok(adrLokIndex, 0)
                        DCCDspViewer(DCCMsg)
                        'Clean up displayed DCC Decoder
                        DCCLokUpd(DCCMsg)
                    End If

                Case DCCOpCode.FunctionF5F8
                    If adrLok_dcc(DCCMsg.adr).data = 0 Then
                        If adrLokMasterIndex = LokArrNum Then Exit Sub
                        adrLokMasterIndex += 1
                        adrLokIndex = adrLokMasterIndex
                        adrLok_dcc(DCCMsg.adr).data = adrLokIndex
                    Else
                        adrLokIndex = adrLok_dcc(DCCMsg.adr).data
                    End If
                    ' Same deduplication for the F5 to F8 group only.
                    If DccLok(adrLokIndex, 0).Ffunction.F5 = DCCMsg.Ffunction.F5 And DccLok(adrLokIndex, 0).Ffunction.F6 = DCCMsg.Ffunction.F6 And DccLok(adrLokIndex, 0).Ffunction.F7 = DCCMsg.Ffunction.F7 And DccLok(adrLokIndex, 0).Ffunction.F8 = DCCMsg.Ffunction.F8 Then
                        DccLok(adrLokIndex, 0).repetition += 1
                    Else
                        MsgCounter += 1
                        DCCMsg.msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgCounter += 1
                        DccLok(adrLokIndex, 0).adr = DCCMsg.adr '05.09.07
                        DccLok(adrLokIndex, 0).Ffunction.F5 = DCCMsg.Ffunction.F5
                        DccLok(adrLokIndex, 0).Ffunction.F6 = DCCMsg.Ffunction.F6
                        DccLok(adrLokIndex, 0).Ffunction.F7 = DCCMsg.Ffunction.F7
                        DccLok(adrLokIndex, 0).Ffunction.F8 = DCCMsg.Ffunction.F8
                        DccLok(adrLokIndex, 0).type = DCCMsg.msgSource '20.04.07
                        DccLok(adrLokIndex, 0).OpCode = DCCMsg.Opcode '20.04.07
                        DccLok(adrLokIndex, 0).OpcodeTxt = DCCMsg.OpcodeTxt
                        DccLok(adrLokIndex, 0).time = DCCMsg.time
                        If DccLok(adrLokIndex, 0).historyCounter = const_MaxLokMsg Then
                            DccLok(adrLokIndex, 0).historyCounter = 1
                        Else : DccLok(adrLokIndex, 0).historyCounter += 1
                        End If
                        DccLok(adrLokIndex, DccLok(adrLokIndex, 0).historyCounter) = DccLok(adrLokIndex, 0)
                        DCCDspViewer(DCCMsg)
                        'Clean up displayed DCC Decoder begin
                        DCCLokUpd(DCCMsg)
                    End If

                Case DCCOpCode.FunctionF9F12
                    If adrLok_dcc(DCCMsg.adr).data = 0 Then
                        If adrLokMasterIndex = LokArrNum Then Exit Sub
                        adrLokMasterIndex += 1
                        adrLokIndex = adrLokMasterIndex
                        adrLok_dcc(DCCMsg.adr).data = adrLokIndex
                    Else
                        adrLokIndex = adrLok_dcc(DCCMsg.adr).data
                    End If
                    ' Same deduplication for the F9 to F12 group only.
                    If DccLok(adrLokIndex, 0).Ffunction.F9 = DCCMsg.Ffunction.F9 And DccLok(adrLokIndex, 0).Ffunction.F10 = DCCMsg.Ffunction.F10 And DccLok(adrLokIndex, 0).Ffunction.F11 = DCCMsg.Ffunction.F11 And DccLok(adrLokIndex, 0).Ffunction.F12 = DCCMsg.Ffunction.F12 Then
                        DccLok(adrLokIndex, 0).repetition += 1
                    Else
                        MsgCounter += 1
                        DCCMsg.msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgNr = MsgCounter
                        DccLok(adrLokIndex, 0).msgCounter += 1
                        DccLok(adrLokIndex, 0).adr = DCCMsg.adr '05.09.07
                        DccLok(adrLokIndex, 0).Ffunction.F9 = DCCMsg.Ffunction.F9
                        DccLok(adrLokIndex, 0).Ffunction.F10 = DCCMsg.Ffunction.F10
                        DccLok(adrLokIndex, 0).Ffunction.F11 = DCCMsg.Ffunction.F11
                        DccLok(adrLokIndex, 0).Ffunction.F12 = DCCMsg.Ffunction.F12
                        DccLok(adrLokIndex, 0).type = DCCMsg.msgSource '20.04.07
                        DccLok(adrLokIndex, 0).OpCode = DCCMsg.Opcode '20.04.07
                        DccLok(adrLokIndex, 0).OpcodeTxt = DCCMsg.OpcodeTxt
                        DccLok(adrLokIndex, 0).time = DCCMsg.time
                        If DccLok(adrLokIndex, 0).historyCounter = const_MaxLokMsg Then
                            DccLok(adrLokIndex, 0).historyCounter = 1
                        Else : DccLok(adrLokIndex, 0).historyCounter += 1
                        End If
                        DccLok(adrLokIndex, DccLok(adrLokIndex, 0).historyCounter) = DccLok(adrLokIndex, 0)
                        DCCDspViewer(DCCMsg)
                        'Clean up displayed DCC Decoder begin
                        DCCLokUpd(DCCMsg)
                    End If

                Case DCCOpCode.Accessory
                    If adrSwitch_dcc(DCCMsg.adr).data = 0 Then
                        ' When all SwitchArrNum accessory slots are taken, the message for a new
                        ' address is dropped before it receives a number.
                        If adrSwitchMasterIndex = SwitchArrNum Then Exit Sub
                        adrSwitchMasterIndex = adrSwitchMasterIndex + 1 '04.06.07
                        adrSwitchIndex = adrSwitchMasterIndex '04.06.07
                        adrSwitch_dcc(DCCMsg.adr).data = adrSwitchIndex '04.06.07
                    Else
                        adrSwitchIndex = adrSwitch_dcc(DCCMsg.adr).data
                    End If
                    ' Accessory messages are not deduplicated, so each one gets a number, a
                    ' history entry and a list row.
                    MsgCounter += 1
                    DCCMsg.msgNr = MsgCounter
                    DccSwitch(adrSwitchIndex, 0).msgNr = MsgCounter
                    DccSwitch(adrSwitchIndex, 0).msgCounter += 1
                    DccSwitch(adrSwitchIndex, 0).adr = DCCMsg.adr
                    DccSwitch(adrSwitchIndex, 0).SwitchStatus = DCCMsg.SwitchStatus
                    DccSwitch(adrSwitchIndex, 0).SwitchAct = DCCMsg.SwitchAct
                    DccSwitch(adrSwitchIndex, 0).type = DCCMsg.msgSource '20.04.07
                    DccSwitch(adrSwitchIndex, 0).OpCode = DCCMsg.Opcode '20.04.07
                    DccSwitch(adrSwitchIndex, 0).OpCodeTxt = DCCMsg.OpcodeTxt
                    DccSwitch(adrSwitchIndex, 0).time = DCCMsg.time
                    ' The accessory history wraps after const_MaxSwitchMsg entries, in the same
                    ' way as the loco ring.
                    If DccSwitch(adrSwitchIndex, 0).historyCounter = const_MaxSwitchMsg Then
                        DccSwitch(adrSwitchIndex, 0).historyCounter = 1
                    Else : DccSwitch(adrSwitchIndex, 0).historyCounter += 1
                    End If
                    DccSwitch(adrSwitchIndex, DccSwitch(adrSwitchIndex, 0).historyCounter) = DccSwitch(adrSwitchIndex, 0)
                    DCCDspViewer(DCCMsg)
                    'Clean up displayed DCC Decoder begin
                    DCCSwitchUpd(DCCMsg)
                    ' Highlighting of the status and action cells is started only while accessory
                    ' sorting is off.
                    If Not SortSwitchFlag Then
                        switch_row_update(DCCMsg.adr, 1)
                        switch_row_update(DCCMsg.adr, 2)
                    End If

                ' These opcodes carry no per-address state; they are numbered and passed to the
                ' list, where the filter may still hide them.
                Case DCCOpCode.Idle, DCCOpCode.Other, DCCOpCode.Corrupted, DCCOpCode.Broadcast, DCCOpCode.BroadcastDecoderReset, DCCOpCode.EmergencyStop, DCCOpCode.Analog '02.09.07, '12.07.2007, '20.10.07
                    MsgCounter += 1
                    DCCMsg.msgNr = MsgCounter
                    DCCDspViewer(DCCMsg) '01.07.07

                Case DCCOpCode.WriteCV, DCCOpCode.ReadCV, DCCOpCode.VerifyCV '5.11.07
                    MsgCounter += 1 '01.07.07
                    DCCMsg.msgNr = MsgCounter
                    DCCDspViewer(DCCMsg)

                Case Else
                    ' An unrecognised opcode is neither numbered nor displayed; only the time
                    ' field of the message is overwritten with an error text.
                    DCCMsg.time = "Error, Inform Jonas"
                End Select
            End If
        End If
L1:
    End Sub

    Delegate Sub frmDCCViewer_UnloadCallback(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Runs after the form has closed. It sends "S" on the DCC port if it is open and waits two
    ''' seconds, then stops the timer and closes the connection. After that it stores the window
    ''' geometry of frmDCCMask and the widths of the list and both grids.
    ''' </summary>
    Private Sub frmDCCViewer_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim myCounter As Integer
        Dim rk As Microsoft.Win32.RegistryKey

        If DCCPort.IsOpen Then DCCPort.WriteLine("S") 'issue stop DCC Messeage
        Sleep(2000)

        myTimer_Refresh.Stop()
        RemoveHandler myTimer_Refresh.Tick, AddressOf TimerEventProcessor_Update_grid

        frmDCCActive = False

        DCCClose("Viewer")

        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If rk Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If

        ' Position and size are stored only in the normal state, so maximized or minimized bounds
        ' never replace the last normal bounds. The window state itself is always stored.
        If frmDCCMask.WindowState = FormWindowState.Normal Then
            rk.SetValue("frmDCCLocationX", frmDCCMask.Location.X)
            rk.SetValue("frmDCCLocationY", frmDCCMask.Location.Y)
            rk.SetValue("frmDCCWidth", frmDCCMask.Width)
            rk.SetValue("frmDCCHeight", frmDCCMask.Height)
        End If

        rk.SetValue("frmDCCWindowState", frmDCCMask.WindowState)

        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\DCCViewer", True)
        If rk Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker\DCCViewer")
            parentKey.Close()
        End If

        ' Writes the seven list widths, four switch grid widths and eighteen loco grid widths into
        ' the viewer subkey.
        For myCounter = 0 To 6 '21.04.07
            rk.SetValue("DispCol" & myCounter, DCCList.Splits(0).DisplayColumns(myCounter).Width)
        Next

        For myCounter = 0 To 3 '04.06.07
            rk.SetValue("SwitchCol" & myCounter, SwitchGrid.Cols(myCounter).Width)
        Next
        For myCounter = 0 To 17 '04.09.07
            rk.SetValue("LokCol" & myCounter, LokGrid.Cols(myCounter).Width)
        Next
        rk.Close()

    End Sub

    ''' <summary>
    ''' Asked by the list for each row once FetchRowStyles is enabled. Rows whose Type column is not
    ''' "DCC" are shown bold blue, and rows whose CMD column is "Corrupted" are shown bold red. When
    ''' both apply, the later check wins and the row is red.
    ''' </summary>
    Private Sub C1List1_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1List.FetchRowStyleEventArgs) Handles DCCList.FetchRowStyle
        Dim fn As Font

        If DCCList.Columns("Type").CellValue(e.Row) = "LocoNet" Then
            fn = New Font(e.CellStyle.Font.Name, e.CellStyle.Font.Size, FontStyle.Bold)
            e.CellStyle.Font = fn
            e.CellStyle.ForeColor = Color.Blue
        End If

        If DCCList.Columns("CMD").CellValue(e.Row) = "Corrupted" Then
            fn = New Font(e.CellStyle.Font.Name, e.CellStyle.Font.Size, FontStyle.Bold)
            e.CellStyle.Font = fn
            e.CellStyle.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Adds one message to the list as a semicolon-separated row matching the seven column titles,
    ''' then scrolls to the end. The filter is applied here, after DCCMsgAdd has already numbered
    ''' and stored the message, so filtering hides list rows but never changes the grids or the
    ''' history.
    ''' </summary>
    Public Sub DCCDspViewer(ByRef DCCMsg As dcc_msg_def)
        Dim msgSourceText As String
        Dim F0ViewerTxt, F1ViewerTxt, F2ViewerTxt, F3ViewerTxt, F4ViewerTxt, F5ViewerTxt, _
        F6ViewerTxt, F7ViewerTxt, F8ViewerTxt, F9ViewerTxt, F10ViewerTxt, F11ViewerTxt, F12ViewerTxt As String

        DCCList.FetchRowStyles = True

        If DCCfiltering_flag Then
            ' DCCopcode_filter is indexed by the numeric opcode value; False means that opcode is
            ' hidden while filtering is on.
            If Not DCCopcode_filter(DCCMsg.Opcode) Then
                Exit Sub
            End If
        End If

        ' Any source other than msg_type.DCC is labelled "LocoNet". FetchRowStyle tests for that
        ' exact text.
        If DCCMsg.msgSource = msg_type.DCC Then
            msgSourceText = "DCC"
        Else : msgSourceText = "LocoNet"
        End If

        Select Case DCCMsg.Opcode

        Case DCCOpCode.Speed
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & ";" & DCCMsg.adr & ";Speed: " & DCCMsg.speed & "    SpeedStep: " & DCCMsg.speedStep & ";" & DCCMsg.dccData & ";" & msgSourceText) '20.04.07
        Case DCCOpCode.FunctionF0F4
            ' Only FKey.On_pressed shows as "On"; every other value, including undefined, shows as
            ' "Off".
            If DCCMsg.Ffunction.F0 = FKey.On_pressed Then
                F0ViewerTxt = "On"
            Else : F0ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F1 = FKey.On_pressed Then
                F1ViewerTxt = "On"
            Else : F1ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F2 = FKey.On_pressed Then
                F2ViewerTxt = "On"
            Else : F2ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F3 = FKey.On_pressed Then
                F3ViewerTxt = "On"
            Else : F3ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F4 = FKey.On_pressed Then
                F4ViewerTxt = "On"
            Else : F4ViewerTxt = "Off"
            End If
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & ";" & DCCMsg.adr & ";F0: " & F0ViewerTxt & "  F1: " & F1ViewerTxt & "  F2: " & F2ViewerTxt & "  F3: " & F3ViewerTxt & "  F4: " & F4ViewerTxt & ";" & DCCMsg.dccData & ";" & msgSourceText) '20.04.07
        Case DCCOpCode.FunctionF5F8
            If DCCMsg.Ffunction.F5 = FKey.On_pressed Then
                F5ViewerTxt = "On"
            Else : F5ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F6 = FKey.On_pressed Then
                F6ViewerTxt = "On"
            Else : F6ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F7 = FKey.On_pressed Then
                F7ViewerTxt = "On"
            Else : F7ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F8 = FKey.On_pressed Then
                F8ViewerTxt = "On"
            Else : F8ViewerTxt = "Off"
            End If
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & ";" & DCCMsg.adr & ";F5: " & F5ViewerTxt & "  F6: " & F6ViewerTxt & "  F7: " & F7ViewerTxt & "  F8: " & F8ViewerTxt & ";" & DCCMsg.dccData & ";" & msgSourceText) '20.04.07
        Case DCCOpCode.FunctionF9F12
            If DCCMsg.Ffunction.F9 = FKey.On_pressed Then
                F9ViewerTxt = "On"
            Else : F9ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F10 = FKey.On_pressed Then
                F10ViewerTxt = "On"
            Else : F10ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F11 = FKey.On_pressed Then
                F11ViewerTxt = "On"
            Else : F11ViewerTxt = "Off"
            End If
            If DCCMsg.Ffunction.F12 = FKey.On_pressed Then
                F12ViewerTxt = "On"
            Else : F12ViewerTxt = "Off"
            End If
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & ";" & DCCMsg.adr & ";F9: " & F9ViewerTxt & " F10: " & F10ViewerTxt & " F11: " & F11ViewerTxt & " F12: " & F12ViewerTxt & ";" & DCCMsg.dccData & ";" & msgSourceText) '20.04.07

        Case DCCOpCode.Idle, DCCOpCode.Other, DCCOpCode.Corrupted, DCCOpCode.Broadcast, DCCOpCode.BroadcastDecoderReset, DCCOpCode.EmergencyStop, DCCOpCode.Analog '02.09.07, '12.07.2007, '20.10.07
            ' These opcodes have no address or detail, so the address and detail fields are filled
            ' with blanks to keep the seven columns aligned.
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & "; ; ;" & DCCMsg.dccData & ";" & msgSourceText) '02.09.07

        Case DCCOpCode.WriteCV, DCCOpCode.ReadCV, DCCOpCode.VerifyCV '5.11.07
            ' CV messages use the address field for the CV number and the detail field for the
            ' value.
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & ";CV: " & DCCMsg.Num & ";VAL: " & DCCMsg.Val & ";" & DCCMsg.dccData & ";" & msgSourceText) '02.09.07

        Case DCCOpCode.Accessory 'Switch
            DCCList.AddItem(DCCMsg.msgNr & ";" & DCCMsg.time & ";" & DCCMsg.OpcodeTxt & ";" & DCCMsg.adr & ";Switch: " & DCCMsg.SwitchStatus & "   Act: " & DCCMsg.SwitchAct & ";" & DCCMsg.dccData & ";" & msgSourceText) '04.06.07
        End Select

        ' The scroll to the last row is best effort; an error from setting TopIndex is ignored.
        On Error Resume Next
        DCCList.TopIndex = DCCList.ListCount
        Exit Sub
    End Sub

    ''' <summary>
    ''' Copies the stored state of one loco into its LokGrid row, creating the row when the address
    ''' has none yet. It reads entry 0 of the slot in adrLok_dcc(adr).data, so DCCMsgAdd must update
    ''' that entry first. Only the columns of the message's own family are written: columns 1-3 for
    ''' speed, 4-16 for F0-F12, and 17 for the message count.
    ''' </summary>
    Public Sub DCCLokUpd(ByRef DCCMsg As dcc_msg_def)
        Dim display, data, row As Integer
        Dim new_entry As Boolean = False

        display = adrLok_dcc(DCCMsg.adr).display
        data = adrLok_dcc(DCCMsg.adr).data

        If display = 0 Then
            ' From this point on, every error in this method is ignored, including those from the
            ' grid writes and the sort below.
            On Error Resume Next
            LokGrid.Rows.Count += 1
            ' The new row is appended at the bottom; row 0 is the header.
            display = LokGrid.Rows.Count - 1
            adrLok_dcc(DCCMsg.adr).display = display
            new_entry = True
        End If

        With DccLok(data, 0)
            ' The switch uses the opcode stored in entry 0, which DCCMsgAdd has just set to this
            ' message's family.
            Select Case .OpCode
            Case DCCOpCode.Speed
                LokGrid.Item(display, 0) = .adr
                LokGrid.Item(display, 1) = .speed
                LokGrid.Item(display, 2) = .speedStep
                LokGrid.Item(display, 3) = .direction
                LokGrid.Item(display, 17) = .msgCounter

            Case DCCOpCode.FunctionF0F4
                LokGrid.Item(display, 0) = .adr
                If .Ffunction.F0 = FKey.On_pressed Then
                    LokGrid.Item(display, 4) = True
                Else
                    LokGrid.Item(display, 4) = False
                End If
                If .Ffunction.F1 = FKey.On_pressed Then
                    LokGrid.Item(display, 5) = True
                Else
                    LokGrid.Item(display, 5) = False
                End If
                If .Ffunction.F2 = FKey.On_pressed Then
                    LokGrid.Item(display, 6) = True
                Else
                    LokGrid.Item(display, 6) = False
                End If
                If .Ffunction.F3 = FKey.On_pressed Then
                    LokGrid.Item(display, 7) = True
                Else
                    LokGrid.Item(display, 7) = False
                End If
                If .Ffunction.F4 = FKey.On_pressed Then
                    LokGrid.Item(display, 8) = True
                Else
                    LokGrid.Item(display, 8) = False
                End If
                LokGrid.Item(display, 17) = .msgCounter

            Case DCCOpCode.FunctionF5F8
                LokGrid.Item(display, 0) = .adr
                If .Ffunction.F5 = FKey.On_pressed Then
                    LokGrid.Item(display, 9) = True
                Else
                    LokGrid.Item(display, 9) = False
                End If
                If .Ffunction.F6 = FKey.On_pressed Then
                    LokGrid.Item(display, 10) = True
                Else
                    LokGrid.Item(display, 10) = False
                End If
                If .Ffunction.F7 = FKey.On_pressed Then
                    LokGrid.Item(display, 11) = True
                Else
                    LokGrid.Item(display, 11) = False
                End If
                If .Ffunction.F8 = FKey.On_pressed Then
                    LokGrid.Item(display, 12) = True
                Else
                    LokGrid.Item(display, 12) = False
                End If
                LokGrid.Item(display, 17) = .msgCounter

            Case DCCOpCode.FunctionF9F12
                LokGrid.Item(display, 0) = .adr
                If .Ffunction.F9 = FKey.On_pressed Then
                    LokGrid.Item(display, 13) = True
                Else
                    LokGrid.Item(display, 13) = False
                End If
                If .Ffunction.F10 = FKey.On_pressed Then
                    LokGrid.Item(display, 14) = True
                Else
                    LokGrid.Item(display, 14) = False
                End If
                If .Ffunction.F11 = FKey.On_pressed Then
                    LokGrid.Item(display, 15) = True
                Else
                    LokGrid.Item(display, 15) = False
                End If
                If .Ffunction.F12 = FKey.On_pressed Then
                    LokGrid.Item(display, 16) = True
                Else
                    LokGrid.Item(display, 16) = False
                End If
                LokGrid.Item(display, 17) = .msgCounter
            End Select
        End With

        ' Example: addresses 3 and 10 sit in rows 1 and 2, and address 5 is appended as row 3.
        ' Sorting by column 0 moves 5 to row 2 and 10 to row 3, and the loop then rewrites every
        ' display index from the address in column 0. With sorting off, a new row stays at the
        ' bottom.
        If new_entry And SortLokFlag Then
            LokGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 0)
            For row = 1 To LokGrid.Rows.Count - 1
                adrLok_dcc(LokGrid.Item(row, 0)).display = row
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the accessory slot's current state into its SwitchGrid row, creating the row at the
    ''' bottom for a new address. The columns are address, status, action and message count. A
    ''' re-sort with remapping happens only when a row was added and sorting is on.
    ''' </summary>
    Public Sub DCCSwitchUpd(ByRef DCCMsg As dcc_msg_def)
        Dim display, data, row As Integer
        Dim new_entry As Boolean = False

        display = adrSwitch_dcc(DCCMsg.adr).display
        data = adrSwitch_dcc(DCCMsg.adr).data

        If display = 0 Then
            SwitchGrid.Rows.Count += 1
            display = SwitchGrid.Rows.Count - 1
            adrSwitch_dcc(DCCMsg.adr).display = display
            new_entry = True
        End If

        With DccSwitch(data, 0)
            SwitchGrid.Item(display, 0) = .adr
            SwitchGrid.Item(display, 1) = .SwitchStatus
            SwitchGrid.Item(display, 2) = .SwitchAct
            SwitchGrid.Item(display, 3) = .msgCounter

        End With

        If new_entry And SortSwitchFlag Then
            SwitchGrid.Sort(C1.Win.C1FlexGrid.SortFlags.Ascending, 0)
            For row = 1 To SwitchGrid.Rows.Count - 1
                ' After the sort, each row's address is read back to keep
                ' adrSwitch_dcc(adr).display pointing at the row that now holds it.
                adrSwitch_dcc(SwitchGrid.Item(row, 0)).display = row
            Next
        End If
    End Sub

    ''' <summary>
    ''' Double-click handler. Row 0 is the header and is skipped. The shared detail fields are set
    ''' before the modal dialog is shown, and the dialog is disposed after it closes.
    ''' </summary>
    Private Sub SwitchGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SwitchGrid.DoubleClick
        If SwitchGrid.Row > 0 Then
            DCCDetailType = "Switch" '04.06.07
            DCCDetailAdr = SwitchGrid.Item(SwitchGrid.Row, 0)
            Dim newfrmdccMessages As New frmdccMessages
            newfrmdccMessages.ShowDialog(Me)
            newfrmdccMessages.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Loco counterpart of the switch double-click: it sets the type "Lok" and the address from
    ''' column 0, then shows the same modal dialog.
    ''' </summary>
    Private Sub LokGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LokGrid.DoubleClick
        If LokGrid.Row > 0 Then
            DCCDetailType = "Lok" '04.06.07
            DCCDetailAdr = LokGrid.Item(LokGrid.Row, 0)
            Dim newfrmdccMessages As New frmdccMessages
            newfrmdccMessages.ShowDialog(Me)
            newfrmdccMessages.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' The filter dialog is modal, so the status panel is updated from DCCfiltering_flag only after
    ''' the dialog closes.
    ''' </summary>
    Private Sub MenuItemFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFilter.Click
        Dim newfrmDCCFilter As New frmDCCFilter
        newfrmDCCFilter.ShowDialog(Me)
        If DCCfiltering_flag Then
            StatusBarViewer.Panels(1).Text = "Filter: ON "
        Else
            StatusBarViewer.Panels(1).Text = "Filter: Off "
        End If

    End Sub

    ''' <summary>
    ''' Clears only the message list; grids, tables, history and the message number are kept, so
    ''' numbering continues.
    ''' </summary>
    Private Sub MenuItemClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemClear.Click
        DCCList.ClearItems()
    End Sub

    ''' <summary>
    ''' Writes every list row as one line of seven tab-separated columns. Cancelling the dialog
    ''' leaves the file name empty, and nothing is written.
    ''' </summary>
    Private Sub MenuItemSaveLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaveLog.Click
        Dim wmyFileName As String = ""

        SaveFileDialog.Filter = "Log (*.Log)|*.log"
        If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            wmyFileName = SaveFileDialog.FileName
        End If

        If wmyFileName <> "" Then

            Dim myOutputfile As New System.IO.StreamWriter(wmyFileName)
            Dim myCounter As Integer

            For myCounter = 0 To DCCList.ListCount - 1
                myOutputfile.WriteLine(DCCList.GetItemText(myCounter, 0) & Chr(9) & _
                                       DCCList.GetItemText(myCounter, 1) & Chr(9) & _
                                       DCCList.GetItemText(myCounter, 2) & Chr(9) & _
                                       DCCList.GetItemText(myCounter, 3) & Chr(9) & _
                                       DCCList.GetItemText(myCounter, 4) & Chr(9) & _
                                       DCCList.GetItemText(myCounter, 5) & Chr(9) & _
                                       DCCList.GetItemText(myCounter, 6))
            Next
            myOutputfile.Close()
        End If

    End Sub

    ''' <summary>
    ''' Toggles freezing the list by suspending or resuming its binding. DCCmessage_hold records the
    ''' current state and drives the menu text and status panel 2.
    ''' </summary>
    Private Sub MenuItemHold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemHold.Click
        If DCCmessage_hold Then
            DCCmessage_hold = False
            MenuItemHold.Text = "Freeze Messages"
            DCCList.ResumeBinding()
            StatusBarViewer.Panels(2).Text = ""
        Else
            DCCmessage_hold = True
            DCCList.SuspendBinding()
            MenuItemHold.Text = "Unfreeze Messages"
            StatusBarViewer.Panels(2).Text = "Messages Frozen"
        End If
    End Sub

    ''' <summary>
    ''' Stores the new splitter position in the registry on every move, and Load reads it back.
    ''' </summary>
    Private Sub SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitterOben.SplitterMoved
        Dim rk As Microsoft.Win32.RegistryKey

        DCCSplitMittePos = SplitterOben.SplitPosition

        rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\DCCViewer", True)
        If rk Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker\DCCViewer")
            parentKey.Close()
        End If

        rk.SetValue("DCCSplitMittePos", DCCSplitMittePos)
        rk.Close()

    End Sub

    ''' <summary>
    ''' Resets the list, both address maps, slot 0 of every table, all counters and both grids (down
    ''' to the header row), so the next message starts a fresh slot 1, row 1 and number 1. The
    ''' highlight countdown arrays are not touched.
    ''' </summary>
    Private Sub MenuItemClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemClearAll.Click
        Dim myCounter As Integer
        DCCList.ClearItems()

        For myCounter = 1 To 9999
            adrLok_dcc(myCounter).data = 0
            adrLok_dcc(myCounter).display = 0
        Next

        For myCounter = 1 To 9999
            adrSwitch_dcc(myCounter).data = 0
            adrSwitch_dcc(myCounter).display = 0
        Next

        For myCounter = 0 To 300 '03.06.07
            DccSwitch(myCounter, 0).adr = 0
            DccSwitch(myCounter, 0).msgCounter = 0
            DccSwitch(myCounter, 0).historyCounter = 0
            DccSwitch(myCounter, 0).SwitchStatus = ""
            DccSwitch(myCounter, 0).SwitchAct = ""
            DccSwitch(myCounter, 0).time = ""
            DccSwitch(myCounter, 0).OpCodeTxt = ""
            DccSwitch(myCounter, 0).msgNr = 0
        Next

        For myCounter = 0 To 130 '03.06.07
            DccLok(myCounter, 0).adr = 0
            DccLok(myCounter, 0).msgCounter = 0
            DccLok(myCounter, 0).historyCounter = 0
            DccLok(myCounter, 0).speed = "..." '12.10.07
            DccLok(myCounter, 0).speedStep = ""
            DccLok(myCounter, 0).time = ""
            DccLok(myCounter, 0).OpcodeTxt = ""
            DccLok(myCounter, 0).repetition = 0
            DccLok(myCounter, 0).Ffunction.F0 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F1 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F2 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F3 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F4 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F5 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F6 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F7 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F8 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F9 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F10 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F11 = FKey.undefined
            DccLok(myCounter, 0).Ffunction.F12 = FKey.undefined
        Next

        MsgCounter = 0
        adrLokIndex = 0
        adrSwitchIndex = 0
        adrLokMasterIndex = 0
        adrSwitchMasterIndex = 0

        LokGrid.Rows.Count = 1
        SwitchGrid.Rows.Count = 1

    End Sub

    ''' <summary>
    ''' Toggles loco sorting. The flag is checked only when a new row is added, so rows already in
    ''' place keep their order until the next new address arrives.
    ''' </summary>
    Private Sub MenuItemSorted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSorted.Click '05.09.07
        If SortLokFlag Then
            MenuItemSorted.Checked = False
            SortLokFlag = False
        Else
            MenuItemSorted.Checked = True
            SortLokFlag = True

        End If
    End Sub

    ''' <summary>
    ''' Toggles accessory sorting. It also decides whether accessory cell highlights are started,
    ''' which DCCMsgAdd does only while this flag is off.
    ''' </summary>
    Private Sub MenuItemSwitchSorted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSwitchSorted.Click '05.09.07
        If SortSwitchFlag Then
            MenuItemSwitchSorted.Checked = False
            SortSwitchFlag = False
        Else
            MenuItemSwitchSorted.Checked = True
            SortSwitchFlag = True

        End If
    End Sub

End Class

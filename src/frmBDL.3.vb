' Drives a LocoNet sensor-board viewer: loading builds one grid row per board from the BDL and
' SIGM10 lists, checks for reused addresses, prepares the cell styles and the message list, and
' may start a refresh timer. Each timer tick redraws the grid and can also transmit a PkBusy
' packet, until the auto-update option is switched off. Closing stops that timer and writes the
' window geometry to the current user's registry. Double-clicking a grid cell opens a message
' dialog for that cell. Interrogation sends switch packets, either one chosen number or numbers 1
' to 8 spaced one second apart by a second timer.
Option Explicit On 
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Imports RRAutoLib.Loconet
Imports RRAutoLib.Automation
Partial Public Class frmBDL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tick handler attached by frmBDL_Load. The interval is recomputed on every tick, so a changed
    ''' option takes effect from the next tick; for example, AutoUpdateScreenInterval = 5 gives 5 ×
    ''' 1000 = 5000 ms. Once AutoUpdateScreen is False, the tick detaches itself and hands
    ''' refreshing back to the two manual buttons.
    ''' </summary>
    Private Sub TimerEventProcessor_Update_Grid(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        'Update grid interval changed by user via "options"


        myTimer_Refresh.Interval = AutoUpdateScreenInterval * 1000 '1000 ms = 1 sec

        'Stop automatic grid refresh by user
        If AutoUpdateScreen = False Then
            ' Removes the handler added in frmBDL_Load, so this method no longer runs on ticks
            ' even if the timer is started again.
            RemoveHandler myTimer_Refresh.Tick, AddressOf Me.TimerEventProcessor_Update_Grid
            myTimer_Refresh.Stop()
            Button_Refresh_Grid.Enabled = True
            Button_Update_Counter.Enabled = True
        Else
            Refresh_Grid()
            'display counters also !!
            If AutoUpdateLocobufferCounter Then
                Dim m As New PkBusy

                ' The packet's ID is stored in the shared field m_sctReqID before the packet is
                ' handed to the LocoNet interface.
                m_sctReqID = m.ID
                'Tell LocoNet Interface to send packet on the bus
                LoconetAPI.TxPacket(m)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Everything here depends on this order: the board tables are rebuilt first, then checked for
    ''' reused addresses, then drawn into the grid. load_registry is called before BDLSplitPos and
    ''' the Display_* settings are read below.
    ''' </summary>
    Private Sub frmBDL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strGridString As String
        Dim i As Integer
        Dim j As Integer
        Dim qxz As Integer

        filtering_flag = False
        opcode_filter(15) = True
        opcode_filter(22) = True

        ' Adr_DS is indexed by board address, 1 to 512, and 0 marks an address no row has claimed
        ' yet. This clearing is what lets the duplicate check below start from nothing.
        For i = 1 To 512
            Adr_DS(i) = 0
        Next

        ' Resets the header entry (column 0) of the first 140 rows to Unknown type with address 0.
        For i = 1 To 140
            DS_Msg(i, 0, 1).board_type = sensor_type.Unknown
            DS_Adr(i) = 0
        Next

        Dim poc As Integer

        'If LocoBuffer not used then set control "invisible".
        If InterfaceType <> "LocoBuffer" Then
            ' The collision and bad-frame counters are shown only when the interface is a
            ' LocoBuffer.
            TextBoxCollisons.Visible = False
            Label_Collisions.Visible = False
            Label_Bad.Visible = False
            TextBoxBad_Frames.Visible = False
        End If


        'Moving Load_registry here - No need for it at frmLoconet_Load
        load_registry()

        'Set Splitter object control position
        Splitter1.SplitPosition = BDLSplitPos

        'Fill DS_Adr, BDL16_type, SIGM10_type arrays with Addressses & type of DS54 from number_DS BDL boards:
        '-------------------------------------------------------------------------------------------------------
        For poc = 1 To Number_BDL
            ' BDL boards fill rows 1 to Number_BDL. In the header entry, counter holds the board
            ' address rather than a count, and DS_Adr keeps the same address for the duplicate
            ' check.
            DS_Msg(poc, 0, 1).counter = bdl_boards(poc).number
            DS_Msg(poc, 0, 1).board_type = sensor_type.BDL16
            DS_Adr(poc) = bdl_boards(poc).number

        Next
        For poc = 1 To Number_CML
            ' Each SIGM10 board whose display flag is off is appended as a new row after the
            ' current Number_DS. Its 13 DCC addresses, dccadr to dccadr+12, are mapped to ports 1
            ' to 13 of that row. For example, dccadr 100 maps address 100 to port 1 and address
            ' 112 to port 13.
            If cml_boards(poc).cml_type = cml_type.SIGM10 And Not cml_boards(poc).display Then
                Number_DS += 1
                DS_Msg(Number_DS, 0, 1).counter = cml_boards(poc).number 'Put here Address value 
                DS_Msg(Number_DS, 0, 1).board_type = sensor_type.SIGM10
                DS_Adr(Number_DS) = cml_boards(poc).number
                For i = cml_boards(poc).dccadr To cml_boards(poc).dccadr + 12
                    cml_translation(i).se_port = i - cml_boards(poc).dccadr + 1
                    cml_translation(i).se_number = Number_DS
                Next

            End If
        Next
        ' The default grows by 10 for every CML board, not only for the SIGM10 rows added above.
        Unknown_Counter_Default += 10 * Number_CML

        ' Every row gets its 16 input counters zeroed and marked not_defined, which the drawing
        ' loop shows in yellow. Its 8 transponder counters are zeroed as well.
        For poc = 1 To Number_DS
            For qxz = 1 To 16
                DS_Msg(poc, qxz, 1).counter = 0
                DS_Msg(poc, qxz, 1).state = state.not_defined
            Next
            For qxz = 1 To 8
                BDL16_Transp(poc, qxz, 1).counter = 0
                BDL16_Transp(poc, qxz, 0).msg_counter = 0
            Next
        Next

        'check for double addresses BDL & DS64 or DS54
        '----------------------------------------------
        For i = 1 To Number_DS
            ' Adr_DS maps a board address to the first row that uses it (DS64 rows map
            ' themselves in DS64_convert). A later row with the same address sets the flag
            ' instead. SIGM10 rows are left out of this check. Addresses must lie within 1 to 512.
            If DS_Msg(i, 0, 1).board_type <> sensor_type.SIGM10 Then
                If Adr_DS(DS_Adr(i)) = 0 Or Adr_DS(DS_Adr(i)) = i Then
                    Adr_DS(DS_Adr(i)) = i
                Else
                    bdl_double_address = True
                End If
            End If
        Next

        ' The warning is only informational; loading continues and both rows are still drawn.
        If bdl_double_address Then
            MessageBox.Show("Same addresses for BDL and DS54/DS64 used!!, Please correct DS54/DS64 addresses or check that no two BDL's have the same address", "BDL Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        'Initialisation of Display 
        '-------------------------


        BDL_Counter = 0

        ' Row 0 is the header, so board row i of DS_Msg is grid row i.
        Grid.Rows.Count = Number_DS + 1


        LoconetOverFloot = False

        'indicator 1
        cs_red = Grid.Styles.Add("Red")
        cs_red.BackColor = Color.Red
        'indicator SIGM10
        cs_red_ds54 = Grid.Styles.Add("Redds54")
        cs_red_ds54.BackColor = Color.Red
        cs_red_ds54.ForeColor = Color.Azure

        'indicator 0
        cs_green = Grid.Styles.Add("Green")
        cs_green.BackColor = Color.Green

        cs_reverse = Grid.Styles.Add("Reverse")
        cs_reverse.BackColor = Color.Purple

        cs_amber = Grid.Styles.Add("Amber")
        ' Style names do not match their colours: Amber is blue, doubleamber is lime, lightamber
        ' is light blue and lihgtdoubleamber is lime green. The styles are looked up by these
        ' names, so the spelling must be kept.
        cs_amber.BackColor = Color.Blue

        cs_doubleamber = Grid.Styles.Add("doubleamber")
        cs_doubleamber.BackColor = Color.Lime

        cs_lightamber = Grid.Styles.Add("lightamber")
        cs_lightamber.BackColor = Color.LightBlue


        cs_lightdoubleamber = Grid.Styles.Add("lihgtdoubleamber")
        cs_lightdoubleamber.BackColor = Color.LimeGreen

        'indicator SIGM10
        cs_green_ds54 = Grid.Styles.Add("Greends54")
        ' Each _ds54 style pairs the same background as its plain twin with an Azure foreground.
        cs_green_ds54.BackColor = Color.Green
        cs_green_ds54.ForeColor = Color.Azure

        cs_yellow = Grid.Styles.Add("Yellow")
        cs_yellow.BackColor = Color.Yellow

        'Display 16 Bytes-----------------------------------------------------------------------
        'ConsIstent indicator 0 = green, 1 = red
        cs_white = Grid.Styles.Add("White")
        cs_white.BackColor = Color.White

        'indicator SIGM10
        cs_white_ds54 = Grid.Styles.Add("Whiteds54")
        cs_white_ds54.BackColor = Color.White
        cs_white_ds54.ForeColor = Color.Azure

        cs_lightred = Grid.Styles.Add("LightRed")
        cs_lightred.BackColor = Color.LightPink

        'indicator SIGM10
        cs_lightred_ds54 = Grid.Styles.Add("LightRedds54")
        cs_lightred_ds54.BackColor = Color.LightPink
        cs_lightred_ds54.ForeColor = Color.Azure

        cs_lightgreen = Grid.Styles.Add("LightGreen")
        cs_lightgreen.BackColor = Color.LightGreen

        'indicator SIGM10
        cs_lightgreen_ds54 = Grid.Styles.Add("LightGreends54")
        cs_lightgreen_ds54.BackColor = Color.LightGreen
        cs_lightgreen_ds54.ForeColor = Color.Azure

        cs_neutral = Grid.Styles.Add("Neutral")
        cs_neutral.BackColor = Color.LightGray

        ' The unknown counter starts from the default built above, including the CML increase.
        Unknown_Counter = Unknown_Counter_Default
        TextBoxUnknown_Status.Text = Unknown_Counter

        act_speed = 0

        ' Painting is suspended during the bulk fill so the grid is not redrawn after every cell;
        ' it is switched back on after positioning.
        Grid.Redraw = False

        For i = 1 To Number_DS
            Grid.Col = 0
            Grid.Row = i

            ' Picks the header prefix and row visibility from the board type. Any type that is not
            ' BDL16, SIGM10 or a DS54 variant falls into the DS64_ branch, Unknown included. The
            ' header reads prefix plus address, for example "BDL5" for a BDL16 at address 5.
            If DS_Msg(i, 0, 1).board_type = sensor_type.BDL16 Then
                strGridString = "BDL"
                If Display_BDL Then
                    Grid.Rows(i).Visible = True
                Else
                    Grid.Rows(i).Visible = False
                End If
            ElseIf DS_Msg(i, 0, 1).board_type = sensor_type.SIGM10 Then
                strGridString = "SIGM"
                If Display_SIGM10 Then
                    Grid.Rows(i).Visible = True
                Else
                    Grid.Rows(i).Visible = False
                End If
            ElseIf DS_Msg(i, 0, 1).board_type = sensor_type.DS54_1 Or DS_Msg(i, 0, 1).board_type = sensor_type.DS54_2 Or DS_Msg(i, 0, 1).board_type = sensor_type.DS54_1_2 Then
                strGridString = "DS54_"
                If Display_DS54 Then
                    Grid.Rows(i).Visible = True
                Else
                    Grid.Rows(i).Visible = False
                End If
            Else
                strGridString = "DS64_"
                If Display_DS64 Then
                    Grid.Rows(i).Visible = True
                Else
                    Grid.Rows(i).Visible = False
                End If
            End If

            Grid(i, 0) = strGridString & DS_Msg(i, 0, 1).counter

            For j = 1 To 16
                Grid.Col = j
                Grid.Row = i

                Grid(i, j) = CStr(DS_Msg(i, j, 1).counter)

                'Change background color 
                If j <> 0 Then
                    cr = Grid.GetCellRange(i, j)

                    'Not_defined state
                    If DS_Msg(i, j, 1).state = state.not_defined Then
                        cr.Style = cs_yellow
                    End If

                    ' A board using only one half of the 16 inputs has the other half greyed and
                    ' blanked: _1 types keep inputs 1 to 8 and _2 types keep 9 to 16. SIGM10 keeps
                    ' 1 to 10. These checks run after the yellow one, so neutral overrides it.
                    If (DS_Msg(i, 0, 1).board_type = sensor_type.DS54_1 Or DS_Msg(i, 0, 1).board_type = sensor_type.DS64_1) And j > 8 Then
                        cr.Style = cs_neutral
                        Grid(i, j) = ""
                    End If
                    If (DS_Msg(i, 0, 1).board_type = sensor_type.DS54_2 Or DS_Msg(i, 0, 1).board_type = sensor_type.DS64_2) And j < 9 Then
                        cr.Style = cs_neutral
                        Grid(i, j) = ""
                    End If
                    If DS_Msg(i, 0, 1).board_type = sensor_type.SIGM10 And j > 10 Then
                        cr.Style = cs_neutral
                        Grid(i, j) = ""
                    End If
                End If

            Next 'j

            'Display 8 bits "transponder counter"
            For j = 1 To 8
                ' Columns 17 to 24 hold the eight transponder counters and start out blank and
                ' neutral.
                Grid.Col = j + 16
                Grid.Row = i
                '------------------
                Grid(i, j + 16) = ""
                cr = Grid.GetCellRange(i, j + 16)
                cr.Style = cs_neutral
            Next 'j
        Next 'i

        'Initial position of Grid
        Grid.Select(0, 0, True)
        Grid.TopRow = 0
        Grid.LeftCol = 0

        Grid.Redraw = True

        'init of a List -displaying of received messages---------------------------------------

        List.ClearItems()
        ' The semicolon-separated titles create nine columns, and their widths are restored from
        ' DispCol0 to DispCol8 just below.
        List.AddItemTitles("OpCode;Description;Name;Parameters;BDL Adr;State;Raw Hex;Msg#;Time")

        'disp the columns from registry if possible
        'Every function of class C1List must be called when getting  value from correct control

        List.Splits(0).DisplayColumns(0).Width = DispCol0
        List.Splits(0).DisplayColumns(1).Width = DispCol1
        List.Splits(0).DisplayColumns(2).Width = DispCol2
        List.Splits(0).DisplayColumns(3).Width = DispCol3
        List.Splits(0).DisplayColumns(4).Width = DispCol4
        List.Splits(0).DisplayColumns(5).Width = DispCol5
        List.Splits(0).DisplayColumns(6).Width = DispCol6
        List.Splits(0).DisplayColumns(7).Width = DispCol7
        List.Splits(0).DisplayColumns(8).Width = DispCol8
        'All this done..

        ' Pictures for OpCode
        'first we have the valueitems of colum
        Dim vis As C1.Win.C1List.ValueItemCollection
        Dim vi As C1.Win.C1List.ValueItem

        vis = List.Columns("OpCode").ValueItems.Values
        Dim opc As OpCodes

        ' Builds one ValueItem per opcode value from 0 to 29, keyed by the enum's ToString text,
        ' so the OpCode column can show an image for matching text. Opcodes without a listed case
        ' get image 14. OPC_IDLE gets no image at all.
        For opc = 0 To 29
            vi = New C1.Win.C1List.ValueItem

            vi.Value = opc.ToString

            Select Case opc
                Case OpCodes.CF_verify_Packet
                    vi.DisplayValue = Me.ImageList.Images(16)
                Case OpCodes.coll_loco
                    vi.DisplayValue = Me.ImageList.Images(16)
                Case OpCodes.com_err
                    'Display Red icon for OpCode 27 (Communication error)
                    vi.DisplayValue = Me.ImageList.Images(17)
                Case OpCodes.OPC_GPON
                    vi.DisplayValue = Me.ImageList.Images(2)
                Case OpCodes.OPC_GPOF
                    vi.DisplayValue = Me.ImageList.Images(1)
                Case OpCodes.OPC_IDLE
                    'Go until first image
                Case OpCodes.OPC_LOCO_DIRF
                    vi.DisplayValue = Me.ImageList.Images(0)
                Case OpCodes.OPC_LACK
                    vi.DisplayValue = Me.ImageList.Images(7)
                Case OpCodes.OPC_Trace
                    vi.DisplayValue = Me.ImageList.Images(16)
                Case OpCodes.OPC_LOCO_SPD
                    vi.DisplayValue = Me.ImageList.Images(9)
                Case OpCodes.OPC_LOCO_ADR
                    vi.DisplayValue = Me.ImageList.Images(0)
                Case OpCodes.OPC_WR_SL_DATA
                    vi.DisplayValue = Me.ImageList.Images(0)
                Case OpCodes.OPC_SL_RD_DATA
                    vi.DisplayValue = Me.ImageList.Images(0)
                Case OpCodes.OPC_PEER_XFER
                    vi.DisplayValue = Me.ImageList.Images(0)
                Case OpCodes.OPC_PANEL_QUERY
                    vi.DisplayValue = Me.ImageList.Images(16)
                Case OpCodes.OPC_MOVE_SLOTS
                    vi.DisplayValue = Me.ImageList.Images(10)
                Case OpCodes.OPC_RQ_SL_DATA
                    vi.DisplayValue = Me.ImageList.Images(15)
                Case OpCodes.OPC_SLOT_STAT1
                    vi.DisplayValue = Me.ImageList.Images(4)
                Case OpCodes.OPC_SW_ACK
                    vi.DisplayValue = Me.ImageList.Images(5)
                Case OpCodes.OPC_LONG_ACK
                    vi.DisplayValue = Me.ImageList.Images(12)
                Case OpCodes.OPC_CONSIST_FUNC
                    vi.DisplayValue = Me.ImageList.Images(6)
                Case OpCodes.OPC_MULTI_SENSE
                    vi.DisplayValue = Me.ImageList.Images(11)
                Case OpCodes.OPC_BELDEMEX
                    vi.DisplayValue = Me.ImageList.Images(13)
                Case OpCodes.OPC_INPUT_REP
                    vi.DisplayValue = Me.ImageList.Images(8)
                Case OpCodes.chk_err
                    vi.DisplayValue = Me.ImageList.Images(16)
                Case OpCodes.ack_mine_ch1
                    vi.DisplayValue = Me.ImageList.Images(7)
                Case OpCodes.msg_val_err
                    vi.DisplayValue = Me.ImageList.Images(3)
                Case OpCodes.hdl_err
                    'Display Yellow icon for OpCode 26 (Handle Error)
                    vi.DisplayValue = Me.ImageList.Images(16)
                '*****************LocoIO Support*******************
                '----------------------------------------------------
                Case OpCodes.comm_err_from_loconet
                    vi.DisplayValue = Me.ImageList.Images(16)
                Case OpCodes.PM42
                    vi.DisplayValue = Me.ImageList.Images(3)
                '----------------------------------------------------
                Case Else
                    vi.DisplayValue = Me.ImageList.Images(14)
            End Select
            vis.Add(vi)
        Next
        ' Translate swaps the cell value for its ValueItem's DisplayValue, and AnnotatePicture
        ' shows the picture together with the text.
        List.Columns("OpCode").ValueItems.Translate = True
        List.Columns("OpCode").ValueItems.AnnotatePicture = True

        vis = Nothing

        ' With auto-update on, the Refresh button is disabled because the timer redraws the grid.
        ' The counter button stays disabled only when the tick also sends the counter request
        ' itself.
        If AutoUpdateScreen Then
            'Disable Button_Update_Counter
            Button_Update_Counter.Enabled = False

            AddHandler myTimer_Refresh.Tick, AddressOf Me.TimerEventProcessor_Update_Grid
            myTimer_Refresh.Interval = AutoUpdateScreenInterval * 1000 '1000 ms = 1 sec
            myTimer_Refresh.Start()
            Button_Refresh_Grid.Enabled = False
            If AutoUpdateLocobufferCounter = True Then
                Button_Update_Counter.Enabled = False

            Else
                Button_Update_Counter.Enabled = True
            End If
        End If

        If IntMsg Then
            CheckBoxStop.Visible = True
        Else
            CheckBoxStop.Visible = False
        End If
        ' Set only at the very end, once the grid and list are fully built.
        refresh_allowed = True

    End Sub

    ''' <summary>
    ''' Runs on Closed. It stops the refresh timer, clears the active flags, and saves the window
    ''' settings under HKCU\Software\Loconet-Checker, creating that key if it is missing.
    ''' </summary>
    Private Sub frmBDL_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        myTimer_Refresh.Stop()
        frmBDLActive = False
        bdl_viewer = False
        'Turn automatic grid refresh  off
        RemoveHandler myTimer_Refresh.Tick, AddressOf Me.TimerEventProcessor_Update_Grid


        Dim RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)

        If RegKey Is Nothing Then
            Dim SoftKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            RegKey = SoftKey.CreateSubKey("Loconet-Checker")
            SoftKey.Close()
        End If
        'if we are maximized we dont save location informations we keep from the last normal state ( last resize)

        If frmBDLMask.WindowState = FormWindowState.Normal Then
            RegKey.SetValue("frmBDLLocationX", frmBDLMask.Location.X)
            RegKey.SetValue("frmBDLLocationY", frmBDLMask.Location.Y)
            RegKey.SetValue("frmBDLWidth", frmBDLMask.Width)
            RegKey.SetValue("frmBDLHeight", frmBDLMask.Height)
        End If
        RegKey.SetValue("frmBDLWindowState", frmBDLMask.WindowState)
        RegKey.SetValue("BDLListVisible", listVisible)
    End Sub


    ''' <summary>
    ''' Handles DoubleClick. grid_x receives the row and grid_y the column, and both are shared
    ''' fields set before the dialog opens. Columns 1 to 16 test the input counter, and higher
    ''' columns test the transponder message counter at column minus 16; column 19, for example, is
    ''' transponder 3. The dialog is modal, opens only when that counter is above zero, and is
    ''' disposed after it closes.
    ''' </summary>
    Private Sub Grid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid.DoubleClick
        Dim mygrid_x As Integer
        Dim mygrid_y As Integer

        mygrid_y = Grid.Col
        mygrid_x = Grid.Row
        grid_x = mygrid_x
        grid_y = mygrid_y

        Dim frmMessagesMask As frmMessages

        If Grid.Col <> 0 Then 'Not headers
            If grid_y <= 16 Then
                If Grid.Row > 0 And DS_Msg(grid_x, grid_y, 1).counter > 0 Then
                    frmMessagesMask = New frmMessages
                    frmMessagesMask.ShowDialog(Me)
                    frmMessagesMask.Dispose()
                End If
            Else

                If Grid.Row > 0 And BDL16_Transp(grid_x, grid_y - 16, 1).msg_counter > 0 Then
                    frmMessagesMask = New frmMessages
                    frmMessagesMask.ShowDialog(Me)
                    frmMessagesMask.Dispose()
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Numbers 1 to 4 send switches 1017 to 1020 in the Output state, and numbers 5 to 8 send the
    ''' same switches in the Input state; all use the Unknown key.
    ''' </summary>
    Public Sub send_Interrogate(ByRef Number As Integer)
        Dim m As New PkSetSwitch

        Select Case Number
            Case 1 : m.Switch = 1017 : m.State = SwitchState.Output : m.Key = OnOffState.Unknown
            Case 2 : m.Switch = 1018 : m.State = SwitchState.Output : m.Key = OnOffState.Unknown
            Case 3 : m.Switch = 1019 : m.State = SwitchState.Output : m.Key = OnOffState.Unknown
            Case 4 : m.Switch = 1020 : m.State = SwitchState.Output : m.Key = OnOffState.Unknown
            Case 5 : m.Switch = 1017 : m.State = SwitchState.Input : m.Key = OnOffState.Unknown
            Case 6 : m.Switch = 1018 : m.State = SwitchState.Input : m.Key = OnOffState.Unknown
            Case 7 : m.Switch = 1019 : m.State = SwitchState.Input : m.Key = OnOffState.Unknown
            Case 8 : m.Switch = 1020 : m.State = SwitchState.Input : m.Key = OnOffState.Unknown
        End Select

        LoconetAPI.TxPacket(m)
        'Number one -> address 1017
        'Number two -> address 1018
        'Number Three -> address 1019
        'Number four -> address 1020

    End Sub

    ''' <summary>
    ''' Each tick advances the shared counter and sends that number. After number 8 is sent, the
    ''' timer is stopped, detached and the button re-enabled. The click handler sends number 1
    ''' itself, so the ticks cover 2 to 8, about seven seconds in all.
    ''' </summary>
    Private Sub TimerEventProcessor_Interrogate(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)
        'Handles Interrogate timer
        interrogate_counter += 1
        send_Interrogate(interrogate_counter)
        If interrogate_counter = 8 Then
            Button_send_Interrogate.Enabled = True
            myTimer_Interrogate.Stop()
            RemoveHandler myTimer_Interrogate.Tick, AddressOf Me.TimerEventProcessor_Interrogate
        End If
    End Sub

    Private Sub Button_send_Interrogate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_send_Interrogate.Click
        ' A value of 0 runs the whole 1-to-8 sequence, and any other value sends just that one
        ' number. The button stays disabled until the timer handler finishes, so a second sequence
        ' cannot overlap the counter. If auto-reset is ticked, all counters are reset before the
        ' first packet goes out.
        If NumericUpDownInterrogate.Text = 0 Then
            Button_send_Interrogate.Enabled = False
            If CheckBoxAutoReset.Checked Then
                Button_Reset_All_Click(New Object, New EventArgs)
            End If


            AddHandler myTimer_Interrogate.Tick, AddressOf Me.TimerEventProcessor_Interrogate
            myTimer_Interrogate.Interval = 1000 '1000 ms
            myTimer_Interrogate.Start()
            interrogate_counter = 1
            send_Interrogate(interrogate_counter)
        Else
            send_Interrogate(CInt(NumericUpDownInterrogate.Text))
        End If
    End Sub


End Class

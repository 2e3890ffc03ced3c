' Runs the main MDI window of a Loconet monitor and keeps, in Shared fields, the tables, flags and
' form references that its child windows share. Load reads settings from the registry, starts the
' shared LoconetService, loads the ALM grid into almData, and hooks up the packet handlers and
' timers. Detection is a chain: a slot 127 request with a 3 s timeout identifies the command
' station, then a busy packet with a 2 s timeout identifies the interface, and only after that
' does autostart open the configured windows. Each received packet is annotated from almData and
' passed to the log file and to any open viewers.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.IO
Imports RRAutoLib.Loconet
Imports RRAutoLib.Framework

''' <summary>
''' Child windows are opened with MdiParent set to this form and reach shared state through the
''' Public Shared members rather than through an instance. The instance field key is opened in Load
''' and used by every menu handler that restores window geometry, so those handlers rely on Load
''' having run first.
''' </summary>
Public Class LoconetChecker

    Public Enum cml_type
        SIGM10 = 1
        DTM16_RevA = 2
        DTM16_RevB = 3
        DTM30 = 4
        DSS1 = 5
        DAC20 = 6
        CML_unkown = 7
    End Enum

    Public Enum data_type
        header = 0
        number = 1
    End Enum

    ''' <summary>
    ''' Holds both two-level values (hi, low) and signal aspects (red through double_amber, plus
    ''' reverse), so a single sensor.state field can carry either kind; not_defined is the remaining
    ''' value.
    ''' </summary>
    Public Enum state
        hi = 0
        low = 1
        red = 2
        green = 3
        amber = 4
        double_amber = 5
        not_defined = 6
        reverse = 7
    End Enum

    Public Enum state_transp
        release = 0
        detected = 1
        not_defined = 2
    End Enum

    Public Enum ds64_type
        ds64 = 0
        ds64_unkown = 2
    End Enum

    Public Enum sensor_type
        BDL16 = 0
        DS54_1 = 1
        DS54_2 = 2
        DS54_1_2 = 3
        DS64_1 = 4
        DS64_2 = 5
        DS64_1_2 = 6
        SIGM10 = 7
        Unknown = 8
    End Enum

    Public Enum bdl_type
        bdl162 = 0
        bdl168 = 1
        bdl_unkown = 2
    End Enum

    Public Enum se_type
        se8c = 0
        se8f = 1
        se_unkown = 2
    End Enum

    Public Enum pm_type
        pm4 = 0
        pm42 = 1
        pm_unkown = 2
    End Enum

    ''' <summary>
    ''' ALMDb_Load maps the text in grid column 1 to these values. RxLoconetPacket searches ZoneNr
    ''' entries for transponding reports, DS entries for input reports, and both switch kinds for
    ''' turnout packets.
    ''' </summary>
    Public Enum ALMType
        LocoAdr = 1
        SwitchSlowMotion = 2
        SwitchSolenoid = 3
        DS = 4
        ZoneNr = 5
        Throttle = 6
    End Enum

    Public Enum DCCOpCode
        Speed = 1
        FunctionF0F4 = 2
        FunctionF5F8 = 3
        FunctionF9F12 = 4
        Accessory = 5
        Idle = 6
        Other = 7
        Corrupted = 8
        Broadcast = 9
        BroadcastDecoderReset = 10
        EmergencyStop = 11
        WriteCV = 12
        ReadCV = 13
        VerifyCV = 14
        Analog = 15
        Voltage = 16
        Statistik = 17
        Output_Repeat = 18
    End Enum

    ''' <summary>
    ''' One cell of DS_Msg, which indexes these by three bounds declared further down.
    ''' </summary>
    Public Structure sensor
        Dim board_type As sensor_type
        Dim state As state
        Dim counter As Integer
        Dim time_stamp As String
    End Structure

    Public Structure transponding
        Dim transp_nr As Integer
        Dim state As state_transp
        Dim counter As Integer
        Dim msg_counter As Integer
        Dim time_stamp As String
    End Structure

    Public Structure bdl_board
        Dim number As Short
        Dim bdl_type As bdl_type
        Dim board_model As Byte
    End Structure

    Public Structure ds64_board
        Dim number As Short
        Dim ds64_type As ds64_type
        Dim board_model As Byte
        Dim switch1_adr As Integer
        Dim switch2_adr As Integer
        Dim switch3_adr As Integer
        Dim switch4_adr As Integer
    End Structure


    Public Structure cml_board
        Dim number As Integer 'Adresse
        Dim product As String
        Dim cml_type As cml_type 'LocoIO Type
        Dim description As String
        Dim dccadr As Integer 'Turnout Nr
        Dim sensoradr As Integer 'Sectioncontrol
        Dim display As Boolean
        Dim b10 As Byte
        Dim b13 As Byte
        Dim b14 As Byte
    End Structure


    Public Structure LocoIO_board
        Dim adr As Short
        Dim sub_adr As String
        Dim sv_version As String
    End Structure


    Public Structure se_board
        Dim number As Short
        Dim se_type As se_type
        Dim board_model As Byte
    End Structure

    Public Structure pm_board
        Dim number As Short
        Dim pm_type As pm_type
        Dim board_model As Byte
    End Structure

    ''' <summary>
    ''' One row of the ALM grid, filled by ALMDb_Load from columns 1 to 5. id is text, yet the
    ''' lookups in RxLoconetPacket compare it with numeric device addresses, and late binding under
    ''' Option Strict Off converts between the two.
    ''' </summary>
    Public Structure alm
        Dim type As ALMType
        Dim id As String 'RJCId
        Dim adr As Integer
        Dim description As String
        Dim comment As String
        Dim error_flag As Boolean
    End Structure

    ''' <summary>
    ''' DCCStat holds a 101 by 101 table of these entries, because VB array bounds are inclusive.
    ''' </summary>
    Public Structure Statistic
        Dim description As String
        Dim data_type As data_type
        Dim value As Double
        Dim previous_value As Double
        Dim grid_start_position As Integer
    End Structure

#Region " attributes "
    ''' <summary>
    ''' VB arrays are declared with their upper bound, so almData(ConstNumberALM) holds 1001
    ''' elements indexed 0 to 1000. ALMDb_Load fills it from index 1, because it skips grid row 0.
    ''' </summary>
    Public Const ConstNumberBDL As Short = 60
    Public Const ConstNumberDS64 As Short = 60
    Public Const ConstNumberLocoIO As Short = 60
    Public Const ConstNumberCML As Short = 40
    Public Const ConstNumberDS54 As Short = 80
    Public Const ConstNumberSe As Short = 40
    Public Const ConstNumberPM As Short = 40
    Public Const ConstNumberAdr As Short = 512
    Public Const ConstMsg As Short = 1000
    Public Const ConstMsgTransp As Short = 1000
    Public Const ConstNumberALM As Short = 1000
    ''' <summary>
    ''' Set by ALMDb_Load to the grid's row count minus one. Every almData search in RxLoconetPacket
    ''' runs i from 1 up to this value.
    ''' </summary>
    Public Shared number_of_almdata As Short
    'Board Counters
    Public Shared Number_BDL As Integer
    Public Shared Number_DS64 As Integer
    Public Shared Number_DS As Integer
    Public Shared Number_CML As Integer
    Public Shared Number_LocoIO As Integer
    ''' <summary>
    ''' These are declared As Object, so arithmetic on them is late-bound. The first LoconetMsgNr +
    ''' 1 treats the unassigned Nothing as 0 and yields 1.
    ''' </summary>
    Public Shared BDL_Counter As Object
    Public Shared Loconet_Counter As Object
    Public Shared LoconetMsgNr As Object
    Public Shared Se_Counter As Object
    Public Shared BDL_message_counter As Object
    Public Shared Unknown_Counter As Object
    Public Shared Unknown_Counter_Default As Object
    Public Shared AutoUpdateScreen As Boolean
    Public Shared AutoUpdateMessage As Boolean
    Public Shared AutoUpdateLocobufferCounter As Boolean
    Public Shared AutoUpdateScreenInterval As Integer
    Public Shared ButtonNormal As Boolean
    Public Shared ButtonPriority As Boolean
    Public Shared SwitchMsg As Boolean
    Public Shared SpeedMsg As Boolean
    Public Shared IntMsg As Boolean
    Public Shared SwitchNr As Integer
    Public Shared SlotNr As Integer
    Public Shared IntNr As Integer
    Public Shared turnoutNr As Integer
    Public Shared Specific_Com As String

    ''' <summary>
    ''' Entry m mirrors grid row m, and entry 0 is never filled.
    ''' </summary>
    Public Shared almData(ConstNumberALM) As alm
    Public Shared DCCStat(100, 100) As Statistic
    Public Shared BDLfirst_run_settings As Boolean
    Public Shared DS64first_run_settings As Boolean
    Public Shared PMfirst_run_settings As Boolean
    Public Shared SEfirst_run_settings As Boolean
    Public Shared DCSfirst_run_settings As Boolean
    Public Shared SwitchSecond As Integer
    Public Shared problem_msg As String
    Public Shared comment_msg As String
    Public Shared save_entry As Boolean
    Public Shared DCC_Statistic As Boolean
    ''' <summary>
    ''' Shared log writer. MenuItemLogLoconet_Click opens it, RxLoconetPacket writes to it only
    ''' while loconet_log is True, and the same toggle closes it.
    ''' </summary>
    Public Shared sw As StreamWriter
    Public Shared StartupPath As String
    Public Shared config_file As String
    Public Shared loconet_log As Boolean
    Public Shared loconet_viewer As Boolean
    Public Shared DCC_Viewer As Boolean
    Public Shared slot_monitor As Boolean
    Public Shared bdl_viewer As Boolean
    Public Shared SlotLocoId As Boolean
    Public Shared InterfaceType As String
    Public Shared CommandStation As String
    ''' <summary>
    ''' Three-dimensional tables sized 141 by 17 by 1001 and 141 by 9 by 1001, since each declared
    ''' bound is inclusive.
    ''' </summary>
    Public Shared DS_Msg(140, 16, ConstMsg) As sensor
    Public Shared BDL16_Transp(140, 8, ConstMsgTransp) As transponding
    Public Shared DS_Adr(140) As Integer
    Public Shared Adr_DS(ConstNumberAdr) As Integer
    Public Shared error_white_flag As Boolean = False

    ''' <summary>
    ''' One reference per child window kind. RxLoconetPacket calls into four of these forms whenever
    ''' loconet_viewer, DCC_Viewer, slot_monitor or bdl_viewer is set, so each of those flags may
    ''' only be True while its form exists.
    ''' </summary>
    Public Shared frmBDLMask As frmBDL
    Public Shared frmTurnoutMask As frmTurnoutChecker
    Public Shared frmSlotsMask As frmSlots
    Public Shared frmALMMask As frmALMdb
    Public Shared frmDCCMask As frmDCCViewer
    Public Shared frmDCCStatMask As frmDCCStatistic
    Public Shared frmReplayMask As frmReplay
    Public Shared frmThrottleMask As frmThrottle
    Public Shared frmSettingsHWMask As frmSettingsHW
    Public Shared frmCommandStationMask As frmSettingsHW
    Public Shared frmLoconetViewerMask As frmLoconetViewer
    Public Shared frmDS54Mask As frmSettingDS54
    Public Shared frmOptionMask As frmOptions

    ''' <summary>
    ''' Guards that keep each child window single-instance. A menu handler creates the form when its
    ''' flag is False; otherwise it restores and raises the existing form. This class only ever sets
    ''' these flags to True.
    ''' </summary>
    Public Shared frmOptionsActive As Boolean = False
    Public Shared frmCommandStationActive As Boolean = False
    Public Shared CommandStationActive As Boolean = False
    Public Shared frmSettingsHWActive As Boolean = False
    Public Shared frmConsistActive As Boolean = False
    Public Shared frmReplayActive As Boolean = False
    Public Shared frmViewerActive As Boolean = False
    Public Shared frmALMActive As Boolean = False
    Public Shared frmBDLActive As Boolean = False
    Public Shared frmThrottleActive As Boolean = False
    Public Shared frmDS54Active As Boolean = False
    Public Shared frmDCCActive As Boolean = False
    Public Shared frmDCCStatActive As Boolean = False
    Public Shared frmSe8Active As Boolean = False
    Public Shared frmSendMessageActive As Boolean = False
    Public Shared frmSettingDS54Active As Boolean = False
    Public Shared frmSendThrottleMessageActive As Boolean = False
    Public Shared frmLoconetViewerActive As Boolean = False
    Public Shared frmSlotsActive As Boolean = False
    Public Shared frmTurnoutCheckerActive As Boolean = False
    Public Shared frmSIGM10Active As Boolean = False
    Public Shared AutoHWdedection As Boolean = False


    ''' <summary>
    ''' Filled from registry values in Load. autostart acts on the first four; Load itself acts on
    ''' StartLoconetViewer and the two DCC flags.
    ''' </summary>
    Public Shared StartBDLScreen As Boolean = False
    Public Shared StartSlot As Boolean = False
    Public Shared StartTurnoutChecker As Boolean = False
    Public Shared StartConfigurationScreen As Boolean = False
    Public Shared StartLoconetViewer As Boolean = False

    Public Shared StartDCCViewer As Boolean = False
    Public Shared StartDCCStatistic As Boolean = False

    Public Shared log_ongoing As Boolean = False
    Public Shared debug As Boolean = False
    Public Shared hidden_features As Boolean = False
    Public Shared DCC_Connected As Boolean = False
    Private y, x, i, k As Integer
    Private ComPortNumber As Integer
    Private ComBaudRate As Integer
    Private LocoNetComPort As String
    Private LocoNetBaudRate As String
    Private nr_name As String
    Private key As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' Again inclusive bounds: 30 and 19 Boolean entries.
    ''' </summary>
    Public Shared opcode_filter(29) As Boolean
    Public Shared DCCopcode_filter(18) As Boolean
    Public Shared filtering_flag As Boolean = False
    Public Shared DCCfiltering_flag As Boolean = False
    Private LogLoconet As Boolean = False
    Private LogLoconet_Filename As String
    Private LogLoconet_AddDate As Boolean
    Private time As Date
    Private LoconetConnected As Boolean = False
    Public Shared almdb_loaded As Boolean = False
    Dim rcv_msg As Integer
    Dim rcv_msg_max As Integer
    ''' <summary>
    ''' RxPacketDCSMain replaces this with the ID of the busy packet it sends during interface
    ''' detection.
    ''' </summary>
    Private m_sctReqID As Guid = Guid.NewGuid
    Private frmMainLocation As System.Drawing.Point

    ''' <summary>
    ''' Load and the detection handlers drive these Shared timers. myTimerDCS (3 s) and
    ''' myTimerInterface (2 s) are stopped and unhooked after one tick, or when their answer
    ''' arrives, so each acts as a one-shot timeout.
    ''' </summary>
    Private Shared myTimer_RcvMsg As New System.Windows.Forms.Timer 'checks every second
    Private Shared myTimerDCS As New System.Windows.Forms.Timer
    Private Shared myTimerInterface As New System.Windows.Forms.Timer
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' A single shared service instance for the whole program. Load configures and starts it and
    ''' OnClosing stops it; being Public Shared, it is also reachable from other forms.
    ''' </summary>
    Public Shared LoconetAPI As New LoconetService()

    ''' <summary>
    ''' Reads the whole configuration before anything touches the bus, so the port, baud rate,
    ''' logging and autostart flags are known when LoconetAPI.Start is called. A failed start, or a
    ''' port stored as NotConnected, disables the Loconet and operation menus and skips every timer
    ''' and handler registration. In that case autostart never runs.
    ''' </summary>
    Private Sub LoconetChecker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Check for specific Station ID:
        Dim MyCommandLine As String() = System.Environment.GetCommandLineArgs()
        ' The first command-line argument, if present, is a station id. It selects separate stored
        ' values named LocoNetComPort_<id> and LocoNetBaudRate_<id>, so each id keeps its own port
        ' and baud rate.
        If MyCommandLine.Length > 1 Then
            Specific_Com = MyCommandLine(1)
        Else
            Specific_Com = ""
        End If

        ' Capture messages from LoconetAPI and put them on my thread:
        LoconetAPI.RaiseEventsSyncContext = New SyncContext()

        Dim registry_pointer As System.Drawing.Point

        ' Opens the settings key writable, creating it under Software when it is absent. key stays
        ' open for the lifetime of the form, because the menu handlers read window geometry from
        ' it.
        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If key Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            key = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If

        ' A missing value reads back as Nothing, which CStr turns into an empty string, so each
        ' geometry item is applied only if it was stored. A stored Minimized state restores as
        ' Normal, so the main window never starts minimized.
        registry_pointer = Nothing
        If CStr(key.GetValue("frmMainLocationX")) <> "" Then
            registry_pointer.X = key.GetValue("frmMainLocationX")
            registry_pointer.Y = key.GetValue("frmMainLocationY")
            Me.Location = registry_pointer
        End If
        If CStr(key.GetValue("frmMainWidth")) <> "" Then
            Me.Width = key.GetValue("frmMainWidth")
        End If
        If CStr(key.GetValue("frmMainHeight")) <> "" Then
            Me.Height = key.GetValue("frmMainHeight")
        End If
        If CStr(key.GetValue("frmMainWindowState")) <> "" Then
            If key.GetValue("frmMainWindowState") = "Maximized" Then Me.WindowState = FormWindowState.Maximized
            If key.GetValue("frmMainWindowState") = "Minimized" Then Me.WindowState = FormWindowState.Normal
            If key.GetValue("frmMainWindowState") = "Normal" Then Me.WindowState = FormWindowState.Normal
        End If

        ' Each flag is converted from the stored value by late binding, and an absent value
        ' (Nothing) becomes False.
        StartBDLScreen = key.GetValue("AutoBDL")
        StartConfigurationScreen = key.GetValue("AutoHWSettings")
        AutoHWdedection = key.GetValue("AutoHWDetection")
        StartSlot = key.GetValue("AutoSlot")
        StartTurnoutChecker = key.GetValue("AutoTurnoutChecker")
        StartLoconetViewer = key.GetValue("AutoLoconetViewer")
        ' StartDCCViewer is read from DCCStatisticStartup and StartDCCStatistic from
        ' DCCViewerStartup. The calls at the end of Load cross them back again, so
        ' DCCViewerStartup opens the DCC viewer and DCCStatisticStartup opens the statistic
        ' window.
        StartDCCViewer = key.GetValue("DCCStatisticStartup")
        StartDCCStatistic = key.GetValue("DCCViewerStartup")

        LogLoconet = key.GetValue("LogLoconet")
        LogLoconet_Filename = CStr(key.GetValue("LogLoconet_Filename"))
        LogLoconet_AddDate = key.GetValue("LogLoconet_AddDate")


        ' Only the exact text True switches these on; the string "True" converts to the Boolean
        ' True. Any other value leaves the default False.
        If key.GetValue("LogLoconet_Extended") = "True" Then debug = "True"
        If key.GetValue("hidden_features") = "True" Then hidden_features = "True"


        ' SlotLocoId defaults to True when no value is stored.
        If key.GetValue("SlotLocoId") <> "" Then
            SlotLocoId = key.GetValue("SlotLocoId")
        Else
            SlotLocoId = True
        End If

        ' The program folder is written to the registry on first run and read from there
        ' afterwards. config_file, the release notes and the help documents are then opened from
        ' the stored folder, not from the current executable's folder.
        If key.GetValue("StartupPath") = "" Then
            StartupPath = Application.StartupPath
            key.SetValue("StartupPath", StartupPath)
        Else
            StartupPath = key.GetValue("StartupPath")
        End If


        config_file = StartupPath + "\alm.dat"

        ' Converts an integer ComPort value and a BaudeRate code into the string values
        ' LocoNetComPort and LocoNetBaudRate, then deletes the old values, so this block runs at
        ' most once. Codes 1, 2 and 3 become 19200, 57600 and 16457. When ComPort is absent,
        ' Nothing compares as 0 and the block is skipped.
        If key.GetValue("ComPort") <> 0 Then
            LocoNetComPort = "COM" + CStr(key.GetValue("ComPort"))
            key.DeleteValue("ComPort")
            key.SetValue("LocoNetComPort", LocoNetComPort)
            ComBaudRate = key.GetValue("BaudeRate")
            If ComBaudRate = 1 Then LocoNetBaudRate = CStr(19200)
            If ComBaudRate = 2 Then LocoNetBaudRate = CStr(57600)
            If ComBaudRate = 3 Then LocoNetBaudRate = CStr(16457)
            key.DeleteValue("BaudeRate")
            key.SetValue("LocoNetBaudRate", LocoNetBaudRate)
        End If

        ' With a station id the suffixed values are used. Without one, Specific_Com is empty, so
        ' the concatenations in the else branch read the plain value names. Either way, a missing
        ' port means NotConnected and a missing baud rate means 57600.
        If Specific_Com <> "" Then
            If key.GetValue("LocoNetComPort_" + Specific_Com) = "" Then
                LocoNetComPort = "NotConnected"
            Else
                LocoNetComPort = key.GetValue("LocoNetComPort_" + Specific_Com)
            End If
            If key.GetValue("LocoNetBaudRate_" + Specific_Com) = "" Then
                LocoNetBaudRate = "57600"
            Else
                LocoNetBaudRate = key.GetValue("LocoNetBaudRate_" + Specific_Com)
            End If
        Else
            If key.GetValue("LocoNetComPort" + Specific_Com) = "" Then
                LocoNetComPort = "NotConnected"
            Else
                LocoNetComPort = key.GetValue("LocoNetComPort" + Specific_Com)
            End If
            If key.GetValue("LocoNetBaudRate" + Specific_Com) = "" Then
                LocoNetBaudRate = "57600"
            Else
                LocoNetBaudRate = key.GetValue("LocoNetBaudRate" + Specific_Com)
            End If
        End If

        ' Select the COM port and the buadrate and start the Loconet Service:
        If LocoNetComPort <> "NotConnected" Then
            ' Start reports failure by returning the exception instead of throwing it, and this
            ' variable receives that result.
            Dim startError As Exception

            'RS232 PORT settings:

            Select Case LocoNetComPort
                ' Only COM1 to COM8 map to the library's ComPort values. Any other name shows a
                ' message and leaves LoconetAPI.ComPort as it was, and Start is still called
                ' afterwards.
                Case "COM1"
                    LoconetAPI.ComPort = ComPort.COM1
                Case "COM2"
                    LoconetAPI.ComPort = ComPort.COM2
                Case "COM3"
                    LoconetAPI.ComPort = ComPort.COM3
                Case "COM4"
                    LoconetAPI.ComPort = ComPort.COM4
                Case "COM5"
                    LoconetAPI.ComPort = ComPort.COM5
                Case "COM6"
                    LoconetAPI.ComPort = ComPort.COM6
                Case "COM7"
                    LoconetAPI.ComPort = ComPort.COM7
                Case "COM8"
                    LoconetAPI.ComPort = ComPort.COM8
                Case Else
                    MessageBox.Show("ComPort """ + LocoNetComPort + """ not supported!")
            End Select

            'BaudeRate settings:

            Select Case LocoNetBaudRate
                ' Both the named form and the bare number are accepted, because the conversion
                ' block above stores bare numbers. An unmatched value leaves BaudRate unchanged.
                Case "MS100_16457", "16457"
                    LoconetAPI.BaudRate = BaudRate.MS100_16457
                Case "LocoBuffer_19200", "19200"
                    LoconetAPI.BaudRate = BaudRate.LocoBuffer_19200
                Case "LocoBuffer_57600", "57600"
                    LoconetAPI.BaudRate = BaudRate.LocoBuffer_57600
            End Select


            startError = LoconetAPI.Start()

            If startError Is Nothing Then

                ' Panel 3 shows the connection. The packet counter and the per-second timer fill
                ' panels 0 to 2, and command station and interface detection fill panels 4 and 5.
                LoconetConnected = True
                StatusBar.Panels(3).Text = "Connected: " + LocoNetComPort + "   Baudrate: " + LocoNetBaudRate
                ALMDb_Load()

                If StartLoconetViewer Then MenuItemLoconetViewer_Click(New Object, New System.EventArgs)
                ' LogLoconet is cleared first because MenuItemLogLoconet_Click toggles on it: True
                ' runs the stop branch and False runs the start branch. Clearing it makes the call
                ' start logging, as the registry asked.
                If LogLoconet Then
                    LogLoconet = False
                    MenuItemLogLoconet_Click(New Object, New System.EventArgs)
                End If

                'call interval timer every second to monitor Loconet data
                AddHandler myTimer_RcvMsg.Tick, AddressOf TimerEventProcessor_Rcv_Msg
                'Sets the timer interval to 1 seconds
                myTimer_RcvMsg.Interval = 1000
                myTimer_RcvMsg.Start()


                'add event handler loconet data
                AddHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxLoconetPacket

                'Interval timer to test if the command station has answered
                AddHandler myTimerDCS.Tick, AddressOf TimerEventDCS
                ' RxPacketDCSMain shares the receive event with RxLoconetPacket only during
                ' detection. It is removed once the interface answers or when either timeout
                ' fires.
                AddHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSMain
                'Sets the timer interval to 3 seconds
                myTimerDCS.Interval = 3000
                ' The 3 s timeout is armed before the slot request is sent, so it covers the whole
                ' round trip.
                myTimerDCS.Start()
                myTimerDCS.Enabled = True


                'Request slot 127 to identify the command station. If no answer arrives within 3 seconds,
                'TimerEventDCS reports that no command station was found.

                Dim objPacket As New RRAutoLib.Loconet.PkReqSlotData()
                objPacket.Slot = CByte(127)
                If debug Then
                    log_message("Check for command station")
                End If
                LoconetAPI.TxPacket(objPacket)

            Else
                ' On a failed start the menus that need the bus are disabled, and no timer or
                ' packet handler is registered.
                MenuItemLoconet.Enabled = False
                MenuItemOpertion.Enabled = False
                StatusBar.Text = "Not Connected!"
                If debug Then
                    log_message("Could not connect to Loconet: " + startError.Message)
                End If
                MsgBox("Could not connect to Loconet: " + startError.Message)
            End If

        Else
            ' Same disabled state as a failed start, reached without ever calling Start.
            MenuItemLoconet.Enabled = False
            MenuItemOpertion.Enabled = False
            StatusBar.Text = "Not Connected!"
        End If

        ' Start DCC Interface (if defined)
        If (key.GetValue("DCCComPort") <> "NotConnected" And key.GetValue("DCCComPort") <> "") Then
            ' The DCC menu is enabled only when a DCC port is stored and is not NotConnected.
            ' Nothing compares equal to an empty string, so an absent value also keeps the menu
            ' disabled.
            MenuItemDCC.Enabled = True
        End If

        If StartDCCStatistic Then MenuItemDCCViewer_Click(New Object, New System.EventArgs)
        If StartDCCViewer Then MenuItemDCCStatistic_Click(New Object, New System.EventArgs)


    End Sub

    ''' <summary>
    ''' Opens the windows selected in the registry, each through its own menu handler so the
    ''' single-instance guard and geometry restore still apply. It is called only after interface
    ''' detection finishes, either by a peer-transfer answer in RxPacketDCSMain or by the
    ''' TimerEventInterface timeout.
    ''' </summary>
    Private Sub autostart()

        If StartBDLScreen Then
            If debug Then log_message("Autostart BDL")
            MenuItemBDL_Click(New Object, New System.EventArgs)
        End If
        If StartSlot Then
            If debug Then log_message("Autostart Slot")
            MenuItemSlots_Click(New Object, New System.EventArgs)
        End If
        If StartTurnoutChecker Then
            If debug Then log_message("Autostart Turnoutchecker")
            MenuItemTurnoutChecker_Click(New Object, New System.EventArgs)
        End If
        If StartConfigurationScreen Then
            If debug Then log_message("Autostart ConfigurationScreen")
            MenuItemConfiguration_Click(New Object, New System.EventArgs)
        End If
    End Sub


    ''' <summary>
    ''' Fills almData from the grid saved in config_file so RxLoconetPacket can attach descriptions
    ''' to packets. almdb_loaded gates every lookup. It is False when the file is missing, and
    ''' ALMGrid's GridError handler also clears it.
    ''' </summary>
    Friend Sub ALMDb_Load()
        ALMGrid.Cols(6).Visible = True
        ' A file found at C:\alm.dat is first moved into the program folder. File.Move throws if
        ' config_file already exists.
        If System.IO.File.Exists("C:\alm.dat") Then
            System.IO.File.Move("C:\alm.dat", config_file)
        End If
        If System.IO.File.Exists(config_file) Then
            ALMGrid.LoadGrid(config_file)
            almdb_loaded = True
        Else
            almdb_loaded = False
        End If
        Dim m As Short

        ' Row 0 is skipped, and grid row m lands in almData(m), with columns 1 to 5 giving type,
        ' id, address, description and comment. A type text that matches no case leaves
        ' almData(m).type unchanged, which on a first load is 0 and matches no ALMType value. At
        ' most ConstNumberALM data rows fit in almData.
        For m = 1 To ALMGrid.Rows.Count - 1
            Select Case ALMGrid.Item(m, 1)
                Case "Locomotive"
                    almData(m).type = ALMType.LocoAdr
                Case "TranspondingZone"
                    almData(m).type = ALMType.ZoneNr
                Case "Switch-Solenoid"
                    almData(m).type = ALMType.SwitchSolenoid
                Case "Switch-SlowMotion"
                    almData(m).type = ALMType.SwitchSlowMotion
                Case "DetectionSection"
                    almData(m).type = ALMType.DS
                Case "Throttle"
                    almData(m).type = ALMType.Throttle
            End Select
            almData(m).id = CStr(ALMGrid.Item(m, 2))
            almData(m).adr = CInt(ALMGrid.Item(m, 3))
            almData(m).description = CStr(ALMGrid.Item(m, 4))
            almData(m).comment = CStr(ALMGrid.Item(m, 5))
        Next m
        ' With the header row excluded, a grid of 11 rows gives 10 entries, searched as almData(1)
        ' to almData(10).
        number_of_almdata = CShort(ALMGrid.Rows.Count - 1)

    End Sub

    ''' <summary>
    ''' Runs on ALMGrid's GridError event. Any grid error marks the database as not loaded, which
    ''' turns off every lookup in RxLoconetPacket.
    ''' </summary>
    Private Sub ALMGrid_Click(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.GridErrorEventArgs) Handles ALMGrid.GridError
        almdb_loaded = False
    End Sub


    ''' <summary>
    ''' Shuts down in order: unhook the receive timer and packet handler, stop logging, let the base
    ''' class raise Closing, stop the service, then save the main window's geometry. Removing the
    ''' handler first keeps packets from reaching RxLoconetPacket while the log writer and the
    ''' service are being shut down.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        Dim registry_key As Microsoft.Win32.RegistryKey

        RemoveHandler myTimer_RcvMsg.Tick, AddressOf TimerEventProcessor_Rcv_Msg
        'remove data Handlers
        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxLoconetPacket

        ' While logging is on, the toggle takes its stop branch, which closes the writer.
        If LogLoconet And LoconetConnected Then
            MenuItemLogLoconet_Click(New Object, New System.EventArgs)
        End If

        MyBase.OnClosing(e)

        ' End the Loconet Service
        LoconetAPI.Stop()


        registry_key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If registry_key Is Nothing Then
            Dim parentKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            registry_key = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If


        ' Position and size are saved only in the Normal state. The values restored next time are
        ' therefore the bounds of a normal window, never those of a maximized or minimized one.
        If Me.WindowState = FormWindowState.Normal Then
            registry_key.SetValue("frmMainLocationX", Me.Location.X)
            registry_key.SetValue("frmMainLocationY", Me.Location.Y)
            registry_key.SetValue("frmMainWidth", Me.Width)
            registry_key.SetValue("frmMainHeight", Me.Height)
        End If
        ' The enum is stored as its name, which Load compares against Maximized, Minimized and
        ' Normal.
        registry_key.SetValue("frmMainWindowState", Me.WindowState)

    End Sub


    ''' <summary>
    ''' Single-instance pattern that the other menu handlers repeat. When frmOptionsActive is False,
    ''' a new form is created, flagged active, made an MDI child and given the stored frmOption*
    ''' location, size and state before being shown. Otherwise the existing form is restored and
    ''' brought to the front. As in Load, a stored Minimized state opens as Normal, and Y is read
    ''' together with X whenever the X value exists.
    ''' </summary>
    Private Sub MenuItemSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSettings.Click
        Dim registry_pointer As System.Drawing.Point
        If frmOptionsActive = False Then
            frmOptionMask = New frmOptions
            frmOptionsActive = True
            frmOptionMask.MdiParent = Me

            If CStr(key.GetValue("frmOptionLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmOptionLocationX")
                registry_pointer.Y = key.GetValue("frmOptionLocationY")
                frmOptionMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmOptionWidth")) <> "" Then
                frmOptionMask.Width = key.GetValue("frmOptionWidth")
            End If
            If CStr(key.GetValue("frmOptionHeight")) <> "" Then
                frmOptionMask.Height = key.GetValue("frmOptionHeight")
            End If
            If CStr(key.GetValue("frmOptionWindowState")) <> "" Then
                If key.GetValue("frmOptionWindowState") = "Maximized" Then frmOptionMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmOptionWindowState") = "Minimized" Then frmOptionMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmOptionWindowState") = "Normal" Then frmOptionMask.WindowState = FormWindowState.Normal
            End If
            frmOptionMask.Activate()
            frmOptionMask.Show()
        Else
            frmOptionMask.WindowState = FormWindowState.Normal
            frmOptionMask.BringToFront()
            frmOptionMask.Activate()
        End If
    End Sub

    Private Sub MenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Follows the pattern of MenuItemSettings_Click, using frmBDL* registry values.
    ''' </summary>
    Private Sub MenuItemBDL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemBDL.Click
        Dim registry_pointer As System.Drawing.Point
        ' Setting bdl_viewer makes RxLoconetPacket pass input, switch input, multisense,
        ' security, peer transfer and slot cancel packets to this window.
        If frmBDLActive = False Then
            frmBDLMask = New frmBDL
            frmBDLActive = True
            bdl_viewer = True
            frmBDLMask.MdiParent = Me

            If CStr(key.GetValue("frmBDLLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmBDLLocationX")
                registry_pointer.Y = key.GetValue("frmBDLLocationY")
                frmBDLMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmBDLWidth")) <> "" Then
                frmBDLMask.Width = key.GetValue("frmBDLWidth")
            End If
            If CStr(key.GetValue("frmBDLHeight")) <> "" Then
                frmBDLMask.Height = key.GetValue("frmBDLHeight")
            End If
            If CStr(key.GetValue("frmBDLWindowState")) <> "" Then
                If key.GetValue("frmBDLWindowState") = "Maximized" Then frmBDLMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmBDLWindowState") = "Minimized" Then frmBDLMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmBDLWindowState") = "Normal" Then frmBDLMask.WindowState = FormWindowState.Normal
            End If

            frmBDLMask.Activate()
            frmBDLMask.Show()
        Else
            frmBDLMask.WindowState = FormWindowState.Normal
            frmBDLMask.BringToFront()
            frmBDLMask.Activate()
        End If
    End Sub


    Private Sub MenuItemAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAbout.Click

        Dim frmNewAbout As About
        frmNewAbout = New About
        frmNewAbout.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Each opening of the hardware settings window first sets all five first_run flags to True.
    ''' This happens before the form is constructed, so the flags already hold True when its
    ''' constructor and load code run. Geometry comes from frmSettingsHW* values.
    ''' </summary>
    Private Sub MenuItemConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemConfiguration.Click
        Dim registry_pointer As System.Drawing.Point
        If frmSettingsHWActive = False Then
            BDLfirst_run_settings = True
            DS64first_run_settings = True
            PMfirst_run_settings = True
            SEfirst_run_settings = True
            DCSfirst_run_settings = True

            frmSettingsHWMask = New frmSettingsHW()
            frmSettingsHWActive = True
            frmSettingsHWMask.MdiParent = Me

            If CStr(key.GetValue("frmSettingsHWLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmSettingsHWLocationX")
                registry_pointer.Y = key.GetValue("frmSettingsHWLocationY")
                frmSettingsHWMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmSettingsHWWidth")) <> "" Then
                frmSettingsHWMask.Width = key.GetValue("frmSettingsHWWidth")
            End If
            If CStr(key.GetValue("frmSettingsHWHeight")) <> "" Then
                frmSettingsHWMask.Height = key.GetValue("frmSettingsHWHeight")
            End If
            If CStr(key.GetValue("frmSettingsHWWindowState")) <> "" Then
                If key.GetValue("frmSettingsHWWindowState") = "Maximized" Then frmSettingsHWMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmSettingsHWWindowState") = "Minimized" Then frmSettingsHWMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmSettingsHWWindowState") = "Normal" Then frmSettingsHWMask.WindowState = FormWindowState.Normal
            End If

            frmSettingsHWMask.Activate()

            frmSettingsHWMask.Show()
        Else

            frmSettingsHWMask.WindowState = FormWindowState.Normal
            frmSettingsHWMask.BringToFront()
            frmSettingsHWMask.Activate()
        End If
    End Sub


    ''' <summary>
    ''' MenuItem3 to MenuItem6 apply the four standard MDI layouts to the open child windows.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' Toggles logging based on LogLoconet. Starting builds the file name, opens a StreamWriter
    ''' into the Shared sw, writes a short header through log_message and sets loconet_log, which
    ''' RxLoconetPacket checks before every write. Stopping clears the flags and closes sw. Any
    ''' exception is reported in a message box, whether it comes from a bad name or a file that
    ''' cannot be opened.
    ''' </summary>
    Private Sub MenuItemLogLoconet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemLogLoconet.Click
        Dim pathname As String = ""
        Try
            pathname = ""
            If LogLoconet = True Then 'StopLogging
                LogLoconet = False
                MenuItemLogLoconet.Checked = False
                sw.Close()
                log_ongoing = False
                loconet_log = False
                NotifyIconLoconetLog.Visible = False
            Else
                Loconet_Counter = 0
                Dim extention_position As Short
                Dim filename As String
                Dim extention As String
                ' The name is split at its first dot. For bus.log, extention_position is 3,
                ' filename is bus and extention is log, so with the date option the file becomes
                ' bus_<time>.log. A name without a dot gives -1, Remove then throws, and the Catch
                ' reports it. A dot in a folder name is taken as the split point.
                extention_position = LogLoconet_Filename.IndexOf(".")
                filename = LogLoconet_Filename.Remove(extention_position, LogLoconet_Filename.Length - extention_position)
                extention = LogLoconet_Filename.Remove(0, extention_position + 1)
                Dim time As String
                ' CStr(DateTime.Now) follows the current culture. Colons become dots and slashes
                ' become underscores, since a Windows file name cannot contain either character.
                time = CStr(DateTime.Now)
                time = time.Replace(":", ".")
                time = time.Replace("/", "_")
                If LogLoconet_AddDate = True Then
                    pathname = filename + "_" + time + "." + extention
                Else
                    pathname = LogLoconet_Filename
                End If
                log_ongoing = True
                sw = New StreamWriter(pathname)
                log_message("Version: " + Application.ProductVersion)
                If debug = True Then
                    log_message("Extended loging: enabled")
                Else
                    log_message("Extended loging: disabled")
                End If

                log_message("Startup: " + Application.StartupPath)
                LogLoconet = True
                NotifyIconLoconetLog.Visible = True
                MenuItemLogLoconet.Checked = True
                log_message("ComPort: " + LocoNetComPort + " Baudrate: " + LocoNetBaudRate)
                loconet_log = True
            End If
        Catch excpt As Exception
            MessageBox.Show("Can't open file: " + pathname + " Error: " + excpt.Message, "Loconet Logging", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' LoconetAPI Event handler for incomming data:
    Public Sub RxLoconetPacket(ByVal objPacket As RRAutoLib.Loconet.Packet)
        ' Runs on the form's thread in a single pass. It rewraps throttle peer transfers, derives
        ' the address, state text and an almData description for each opcode, bumps the counters,
        ' writes one tab-separated log line, then hands the packet to each viewer whose flag is
        ' set. Each almData search stops at the first matching entry, signalled by error_flag.
        Dim stateText As String = ""
        Dim DS54_Address As String = ""
        Dim ZoneType As String = "Remote"
        Dim comment As String = ""
        Dim dcc_adr As Integer
        Dim error_flag As Boolean = False
        Dim DCCData As DCCPocketTester.dcc_msg_def
        Dim ObjAssignHooks As frmSendMessageThrottle.PkThrottleMsg
        Dim ObjStatusHooks As frmSendMessageThrottle.PkThrottleStatus
        ' One timestamp string per packet, shared by the log line and every viewer so they all
        ' show the same time.
        Dim time As String = getTime()


        Dim adr_dec As Short
        Dim port_adr As String
        Dim port_ds As Integer
        Dim port As Integer
        Dim adr_string As String
        Dim objSecurityElem As RRAutoLib.Loconet.PkSecurityElem
        Dim objGetSwitchState As RRAutoLib.Loconet.PkGetSwitchState
        Dim objSetSwitch As RRAutoLib.Loconet.PkSetSwitch
        Dim objInput As RRAutoLib.Loconet.PkInput
        Dim objMultiSense As RRAutoLib.Loconet.PkMultiSense
        Dim objSwitchInput As RRAutoLib.Loconet.PkSwitchInput


        ' Handle hooks (the 10-byte status first, as the throttle message test matches it too):
        If objPacket.OpCode = OpCodes.OpcPeerXfer And objPacket.Bytes(1) = 10 And objPacket.Bytes(2) = 127 Then
            ' The raw bytes are copied into the hook packet type and objPacket is replaced, so the
            ' description and parameters shown later come from that type. The choice between the
            ' two types depends only on bytes 1 and 2.
            ObjStatusHooks = New frmSendMessageThrottle.PkThrottleStatus()
            CType(objPacket, RRAutoLib.Loconet.Packet).Bytes.CopyTo(ObjStatusHooks.Bytes, 0)
            objPacket = ObjStatusHooks
        ElseIf objPacket.OpCode = OpCodes.OpcPeerXfer And objPacket.Bytes(2) = 127 Then
            ObjAssignHooks = New frmSendMessageThrottle.PkThrottleMsg()
            CType(objPacket, RRAutoLib.Loconet.Packet).Bytes.CopyTo(ObjAssignHooks.Bytes, 0)
            objPacket = ObjAssignHooks
        End If


        'Translate Loconet Message to DS54_Address and extract additional information:
        Select Case objPacket.OpCode
            Case OpCodes.OpcSecurityElem
                objSecurityElem = CType(objPacket, RRAutoLib.Loconet.PkSecurityElem)
                ' Byte 6 selects the aspect: 0, 8, 16 or 24 give red, amber, double_amber or
                ' green, and any other value leaves stateText empty. A nonzero byte 7 appends
                ' /reverse, so bytes 16 and 1 give double_amber/reverse.
                Select Case objSecurityElem.Bytes(6)
                    Case 0
                        stateText = "red"
                    Case 8
                        stateText = "amber"
                    Case 16
                        stateText = "double_amber"
                    Case 24
                        stateText = "green"
                End Select
                If (objSecurityElem.Bytes(7) <> 0) Then stateText += "/reverse"
            Case OpCodes.OpcMultiSense
                objMultiSense = CType(objPacket, RRAutoLib.Loconet.PkMultiSense)
                ' Only transponding reports are decoded. Other MultiSense kinds keep an empty
                ' address and state and get no description.
                If objMultiSense.Type = MultiSenseType.MsTransponding Or objMultiSense.Type = MultiSenseType.MsTranspondingAlt Then
                    port = CShort(objMultiSense.TrDevAddress)

                    ' Two blocks per input: blocks 3 and 4 give 2, blocks 5 and 6 give 3.
                    adr_dec = CShort((objMultiSense.TrBlock + 1) \ 2)
                    dcc_adr = CShort(objMultiSense.TrDCCAddress)
                    ' The zone's id is the device (BDL) address, as a detection section's id is.
                    port_ds = port
                    ' Looks for a ZoneNr entry whose address equals the zone number adr_dec and
                    ' whose id equals the device address. If almdb_loaded is False or nothing
                    ' matches, comment stays empty.
                    If almdb_loaded Then
                        Dim i As Integer = 0
                        While i <> number_of_almdata And Not error_flag
                            i = i + 1
                            If almData(i).type = ALMType.ZoneNr Then
                                If almData(i).adr = adr_dec And almData(i).id = port_ds Then
                                    error_flag = True
                                    comment = almData(i).description
                                End If
                            End If
                        End While
                    End If
                End If

            Case OpCodes.OpcSwitchInput
                objSwitchInput = CType(objPacket, RRAutoLib.Loconet.PkSwitchInput)
                ' Only Setsw-type switch inputs are handled. The packet is rewrapped as
                ' PkSwitchFeedback so it is described as switch feedback, while the lookup keeps
                ' reading the address from the original objSwitchInput.
                If objSwitchInput.Type = SwitchInputType.Setsw Then
                    If TypeOf objPacket Is RRAutoLib.Loconet.PkSwitchInput Then
                        objPacket = New PkSwitchFeedback(objPacket.Bytes)
                    End If

                    If almdb_loaded Then
                        Dim i As Integer = 0
                        While i <> number_of_almdata And Not error_flag
                            i = i + 1
                            If almData(i).type = ALMType.SwitchSlowMotion Or almData(i).type = ALMType.SwitchSolenoid Then
                                If almData(i).adr = objSwitchInput.Address Then
                                    error_flag = True
                                    comment = almData(i).description
                                End If
                            End If
                        End While
                    End If
                End If

            Case OpCodes.OpcInput
                objInput = CType(objPacket, RRAutoLib.Loconet.PkInput)
                port = CInt(objInput.BDL16Port)
                If objInput.State = OnOffState.On Then
                    stateText = "On"
                Else
                    stateText = "Off"
                End If
                ' Pads the board address to three characters and the port to two, using
                ' underscores. Board 5 port 3 becomes __5,_3 and board 42 port 12 becomes _42,12,
                ' which keeps the text the same width for board addresses under 1000.
                If objInput.BDL16Address < 100 Then
                    If objInput.BDL16Address < 10 Then
                        adr_string = "__" + CStr(objInput.BDL16Address)
                    Else
                        adr_string = "_" + CStr(objInput.BDL16Address)
                    End If
                Else
                    adr_string = CStr(objInput.BDL16Address)
                End If
                If port < 10 Then
                    port_adr = "_" + CStr(port)
                Else
                    port_adr = CStr(port)
                End If
                DS54_Address = adr_string + "," + port_adr
                If almdb_loaded Then
                    Dim i As Integer = 0
                    While i <> number_of_almdata And Not error_flag
                        i = i + 1
                        If almData(i).type = ALMType.DS Then
                            ' A DS entry matches when its address equals the port and its id
                            ' equals the board address.
                            If almData(i).adr = port And almData(i).id = objInput.BDL16Address Then
                                error_flag = True
                                comment = almData(i).description
                            End If
                        End If
                    End While
                End If


            Case OpCodes.OpcGetSwitchState 'To Write Turnout Data in ALMdb
                ' Set-switch requests and switch-state queries both search both switch kinds by
                ' switch number. The cast happens inside the almdb_loaded check, so with no
                ' database the packet is only counted and passed on.
                If almdb_loaded Then
                    objGetSwitchState = CType(objPacket, RRAutoLib.Loconet.PkGetSwitchState)
                    Dim i As Integer = 0
                    While i <> number_of_almdata And Not error_flag
                        i = i + 1
                        If almData(i).type = ALMType.SwitchSlowMotion Or almData(i).type = ALMType.SwitchSolenoid Then
                            If almData(i).adr = objGetSwitchState.Switch Then
                                error_flag = True
                                comment = almData(i).description
                            End If
                        End If
                    End While
                End If
            Case OpCodes.OpcSetSwitch 'To Write Turnout Data in ALMdb
                If almdb_loaded Then
                    objSetSwitch = CType(objPacket, RRAutoLib.Loconet.PkSetSwitch)
                    Dim i As Integer = 0
                    While i <> number_of_almdata And Not error_flag
                        i = i + 1
                        If almData(i).type = ALMType.SwitchSlowMotion Or almData(i).type = ALMType.SwitchSolenoid Then
                            If almData(i).adr = objSetSwitch.Switch Then
                                error_flag = True
                                comment = almData(i).description
                            End If
                        End If
                    End While
                End If
        End Select
        ' Echoed packets are tagged Local, and all others keep Remote.
        If objPacket.IsEchoe Then
            ZoneType = "Local"
        End If

        ' LoconetMsgNr is the running total since start; it is shown in panel 0 and used as the
        ' sequence number for the log and viewers. rcv_msg counts packets since the last timer
        ' tick and is reset once a second.
        LoconetMsgNr = LoconetMsgNr + 1
        rcv_msg += 1
        StatusBar.Panels(0).Text = "#Msg: " & LoconetMsgNr


        If loconet_log Then
            ' Columns are: time, message number, Local/Remote, description, parameters, padded
            ' address, state text, raw bytes and ALM comment. Flushing after every line keeps the
            ' file complete up to the last packet, even if the program stops abruptly.
            sw.WriteLine(time & vbTab & LoconetMsgNr & vbTab & ZoneType & vbTab & objPacket.Description & vbTab & objPacket.ParmsDesc & vbTab & DS54_Address & vbTab & stateText & vbTab & objPacket.BytesToString(True) & vbTab & comment)
            sw.Flush()
        End If

        ' Feature 1: Loconet viewer:
        If loconet_viewer Then
            Call frmLoconetViewerMask.LoconetViewerDispMsg(LoconetMsgNr, time, objPacket, DS54_Address, stateText, ZoneType, comment)
        End If

        ' Feature 2: DCC Viewer:
        If DCC_Viewer Then

            Select Case (objPacket.OpCode)
                ' Only set-switch requests reach the DCC viewer from Loconet. Each becomes an
                ' Accessory row with every field set: speed and CV fields are zeroed or empty, and
                ' the source is marked as Loconet.
                Case OpCodes.OpcSetSwitch
                    objSetSwitch = CType(objPacket, RRAutoLib.Loconet.PkSetSwitch)
                    DCCData.adr = objSetSwitch.Switch
                    If objSetSwitch.State = SwitchState.SwClosed Then
                        DCCData.SwitchStatus = "Closed/N(ON)"
                    Else
                        DCCData.SwitchStatus = "Thrown/R(OFF)"
                    End If
                    If objSetSwitch.Key = OnOffState.On Then
                        DCCData.SwitchAct = "ON"
                    Else
                        DCCData.SwitchAct = "OFF"
                    End If
                    DCCData.time = time
                    DCCData.Opcode = DCCOpCode.Accessory
                    DCCData.OpcodeTxt = "Accessory"
                    DCCData.dccData = "SW_REQ"
                    DCCData.msgSource = DCCPocketTester.msg_type.LocoNet
                    DCCData.errReason = ""
                    DCCData.speed = 0
                    DCCData.speedStep = ""
                    DCCData.direction = ""
                    DCCData.msgNr = 0
                    DCCData.Num = ""
                    DCCData.Val = ""

                    Call frmDCCMask.DCCMsgAdd(DCCData)
            End Select

        End If

        ' Feature 3: Slot Monitor:
        If slot_monitor Then
            ' Slot, locomotive and switch-report opcodes go to the slot window unchanged, while
            ' transponding reports update its zone table instead.
            Select Case objPacket.OpCode
                Case OpCodes.OpcLocoAdr, OpCodes.OpcSwAck, OpCodes.OpcSwState, OpCodes.OpcRqSlotData, OpCodes.OpcOutputReport, OpCodes.OpcInputReport, _
                    OpCodes.OpcLongAck, OpCodes.OpcSlotStatus1, OpCodes.OpcConsistFunc, OpCodes.OpcSlotStatus2, OpCodes.OpcWrSlotData, OpCodes.OpcSwRep, OpCodes.OpcRdWrSlotData, _
                    OpCodes.LOCO_SPD, OpCodes.LOCO_DIRF, OpCodes.LOCO_SND, OpCodes.LOCO_IMM_PACKET, OpCodes.MOVE_SLOTS, OpCodes.LINK_SLOTS, OpCodes.UNLINK_SLOTS
                    Call frmSlotsMask.SlotMsg(time, objPacket)
                Case OpCodes.OpcMultiSense
                    objMultiSense = CType(objPacket, RRAutoLib.Loconet.PkMultiSense)

                    ' The zone index is zero-based, with 16 blocks per device. Device 1 block 1
                    ' gives 0, and device 2 block 3 gives 16 + 2 = 18.
                    Dim indexzone As Integer = (objMultiSense.TrDevAddress - 1) * 16 + objMultiSense.TrBlock - 1
                    Call frmSlotsMask.updateZone(CInt((objMultiSense.TrDCCAddress)), indexzone, objMultiSense.Type)
            End Select
        End If

        If bdl_viewer Then
            Select Case (objPacket.OpCode)
                Case OpCodes.OpcInput, OpCodes.OpcSwitchInput, OpCodes.OpcMultiSense, OpCodes.OpcSecurityElem, OpCodes.OpcPeerXfer, OpCodes.OPC_SL_CANCEL
                    Call frmBDLMask.BDLDispMsg(LoconetMsgNr, time, objPacket, DS54_Address, stateText, comment)
            End Select
        End If

    End Sub

    ' Class if sensor messages are identified:
    Public Class PkSwitchFeedback
        Inherits RRAutoLib.Loconet.PkSwitchInput

        ''' <summary>
        ''' Copies the received bytes into the base class's packet buffer, so the inherited Address
        ''' and State read the same values as the original switch input. The buffer must be at least
        ''' as long as bytaBytes.
        ''' </summary>
        Public Sub New(ByVal bytaBytes() As Byte)
            bytaBytes.CopyTo(Me._bytaPacket, 0)
        End Sub

        Public Overrides ReadOnly Property Description() As String
            Get
                Return "Switch feedback"
            End Get
        End Property

        ''' <summary>
        ''' An On state reads as Thrown and any other state as Closed. For example, address 12 with
        ''' State On gives Num=12 Dir=Thrown.
        ''' </summary>
        Public Overrides ReadOnly Property ParmsDesc() As String
            Get
                Dim intNum As Integer
                Dim strDir As String

                intNum = Me.Address
                If Me.State = OnOffState.On Then
                    strDir = "Thrown"
                Else
                    strDir = "Closed"
                End If

                Return "Num=" + CStr(intNum) + " Dir=" + strDir

            End Get
        End Property
    End Class

    ' LocoMonitor:
    Private Sub TimerEventProcessor_Rcv_Msg(ByVal myRcvMsg As Object, ByVal myEventArgs As EventArgs)
        ' Shows the packets counted since the last tick in panel 1, raises the peak in panel 2
        ' when it is exceeded, then resets the count. After a previous peak of 25, a burst of 40
        ' shows 40 in both panels; a following second of 10 shows 10 and keeps the peak at 40.
        If rcv_msg > rcv_msg_max Then
            rcv_msg_max = rcv_msg
            StatusBar.Panels(2).Text = "#max Msg/Sec: " + CStr(rcv_msg_max)
        End If
        StatusBar.Panels(1).Text = "#Msg/Sec: " + CStr(rcv_msg)
        rcv_msg = 0

    End Sub


    ' LoconetAPI Event handler for incomming data:
    Public Sub RxPacketDCSMain(ByVal objPacket As RRAutoLib.Loconet.Packet)
        ' Second receive handler, active only during detection. A slot 127 read answer identifies
        ' the command station from three option bits and then sends a busy packet. A peer-transfer
        ' answer identifies the interface, unhooks this handler and the interface timer, and runs
        ' autostart. Other opcodes are ignored.
        If debug Then
            log_message("RxPacketDCSMain: " + CType(objPacket.OpCode, OpCodes).ToString)
        End If

        Dim intByte As Integer
        Dim blnSw1 As SwitchState
        Dim blnSw2 As SwitchState
        Dim blnSw3 As SwitchState
        Dim pkRdSlotData As RRAutoLib.Loconet.PkRdWrSlotData
        Dim IntVar1 As Integer
        Dim IntVar2 As Integer
        Dim HwVersion As String
        Dim SwVersion As String
        Dim SwVersionV1V2 As String
        Dim objPeerXfer As RRAutoLib.Loconet.PkPeerXfer
        Dim sv As String

        Select Case objPacket.OpCode
            Case OpCodes.OpcPeerXfer
                objPeerXfer = CType(objPacket, RRAutoLib.Loconet.PkPeerXfer)

                ' The interface timer is stopped and this handler removed first, so later peer
                ' transfers, such as throttle messages, never rerun detection.
                myTimerInterface.Enabled = False
                myTimerInterface.Stop()
                RemoveHandler myTimerInterface.Tick, AddressOf TimerEventInterface
                RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSMain
                IntVar1 = objPeerXfer.Data(2) * 256 * 256 + objPeerXfer.Data(3) * 256 + objPeerXfer.Data(4)
                IntVar2 = objPeerXfer.Data(6) * 256 * 256 + objPeerXfer.Data(7) * 256 + objPeerXfer.Data(8)
                SwVersion = Hex(objPeerXfer.Data(1))
                HwVersion = Hex(objPeerXfer.Data(5))


                ' Data(1) in hex gives a two-digit version, which is split with a dot and followed
                ' by the hex hardware byte. Data(1) = &H23 with Data(5) = 1 gives 2.31. Values
                ' below 16 give a single hex digit and the text ?.
                If SwVersion.Length = 2 Then SwVersionV1V2 = SwVersion.Chars(0) + "." + SwVersion.Chars(1) + HwVersion Else SwVersionV1V2 = "?"


                ' Bytes 1 to 4 must equal 16, 80, 80 and 1 for the first interface name. Any other
                ' reply takes the else branch, where the version texts are rebuilt from Data(6)
                ' and Data(5).
                If objPeerXfer.Bytes(1) = 16 And objPeerXfer.Bytes(2) = 80 And objPeerXfer.Bytes(3) = 80 And objPeerXfer.Bytes(4) = 1 Then
                    InterfaceType = "LocoBuffer"
                    StatusBar.Panels(5).Text = "Interface: " + InterfaceType + " (" + SwVersionV1V2 + ")"
                    log_message("Interface: " + InterfaceType + " (" + SwVersionV1V2 + ")")
                Else


                    SwVersion = Hex(objPeerXfer.Data(6))
                    HwVersion = Hex(objPeerXfer.Data(5))


                    ' Hex(20) is the text 14. With Option Strict Off, comparing it with the byte
                    ' converts it to the number 14, so the test is Bytes(8) = 14.
                    If objPeerXfer.Bytes(8) = Hex(20) Then
                        InterfaceType = "PR2"
                        StatusBar.Panels(5).Text = "Interface: " + InterfaceType + " (SW:" + SwVersion + " HW:" + HwVersion + ")"
                    Else
                        InterfaceType = "PR3/MS100"
                        StatusBar.Panels(5).Text = "Interface: " + InterfaceType + " (SW:" + SwVersion + " HW:" + HwVersion + ")"
                        sv = objPeerXfer.Data(1) * 256 + objPeerXfer.Data(0)
                    End If
                End If

                Call autostart()

            Case OpCodes.OpcRdWrSlotData  ' ip_cmd 

                pkRdSlotData = CType(objPacket, RRAutoLib.Loconet.PkRdWrSlotData)

                ' Only the slot 127 answer to the request sent in Load counts here; other slot
                ' reads are ignored.
                If pkRdSlotData.Slot = 127 Then

                    myTimerDCS.Enabled = False
                    myTimerDCS.Stop()
                    RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS

                    ' Byte 11 carries three option bits, 4, 8 and 16, and each set bit is read as
                    ' Closed. A value of 24 gives Thrown, Closed, Closed, which matches the first
                    ' branch below. A value of 28 gives all Closed, which matches the second
                    ' alternative of the second branch.
                    intByte = pkRdSlotData.Bytes(11)
                    If intByte And 4 Then blnSw1 = SwitchState.SwClosed Else blnSw1 = SwitchState.SwThrown
                    If intByte And 8 Then blnSw2 = SwitchState.SwClosed Else blnSw2 = SwitchState.SwThrown
                    If intByte And 16 Then blnSw3 = SwitchState.SwClosed Else blnSw3 = SwitchState.SwThrown
                    ' And binds tighter than Or, so each Or joins two complete three-state
                    ' patterns. Every listed pattern appears in exactly one branch. The only
                    ' unlisted combination, Thrown, Thrown, Closed, falls to UNKNOWN and an error
                    ' box.
                    If blnSw1 = SwitchState.SwThrown And blnSw2 = SwitchState.SwClosed And blnSw3 = SwitchState.SwClosed Then
                        CommandStation = "DCS100"
                    ElseIf blnSw1 = SwitchState.SwThrown And blnSw2 = SwitchState.SwClosed And blnSw3 = SwitchState.SwThrown Or blnSw1 = SwitchState.SwClosed And blnSw2 = SwitchState.SwClosed And blnSw3 = SwitchState.SwClosed Then
                        CommandStation = "DCS50"
                    ElseIf blnSw1 = SwitchState.SwThrown And blnSw2 = SwitchState.SwThrown And blnSw3 = SwitchState.SwThrown Or blnSw1 = SwitchState.SwClosed And blnSw2 = SwitchState.SwThrown And blnSw3 = SwitchState.SwThrown Then
                        CommandStation = "DB150"
                    ElseIf blnSw1 = SwitchState.SwClosed And blnSw2 = SwitchState.SwThrown And blnSw3 = SwitchState.SwClosed Then
                        CommandStation = "DCS200"
                    ElseIf blnSw1 = SwitchState.SwClosed And blnSw2 = SwitchState.SwClosed And blnSw3 = SwitchState.SwThrown Then
                        CommandStation = "LocoPS"
                    Else
                        CommandStation = "UNKNOWN"
                        MessageBox.Show("Unknown Commandstation " + CStr(blnSw1) + " " + CStr(blnSw2) + " " + CStr(blnSw3) + "!  Please inform Torberio", "Configuration CommandStation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    StatusBar.Panels(4).Text = "Station: " + CommandStation
                    log_message("CommandStation: " + CommandStation)
                    log_message("Commandstation OPSW:  " + CStr(blnSw1) + " " + CStr(blnSw2) + " " + CStr(blnSw3))

                    ' Arms the 2 s interface timeout before the busy packet is sent. The
                    ' peer-transfer branch above stops the timer if the interface answers.
                    AddHandler myTimerInterface.Tick, AddressOf TimerEventInterface
                    myTimerInterface.Interval = 2000
                    myTimerInterface.Start()
                    myTimerInterface.Enabled = True
                    ' The busy packet's ID is kept in m_sctReqID.
                    objPacket = New RRAutoLib.Loconet.PkBusy()
                    m_sctReqID = objPacket.ID
                    LoconetAPI.TxPacket(objPacket)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Fires when no slot 127 answer arrives within 3 s. It also unhooks RxPacketDCSMain, so
    ''' neither interface detection nor autostart happens for the rest of the session, and the user
    ''' sees an error box.
    ''' </summary>
    Private Sub TimerEventDCS(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)
        ' Stop timer
        myTimerDCS.Enabled = False
        myTimerDCS.Stop()

        RemoveHandler myTimerDCS.Tick, AddressOf TimerEventDCS
        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSMain
        If debug Then
            log_message("No Commandstation found! Please make sure in case you are using a PR3, that your PR3 is in the MS100 mode!")
        End If
        MessageBox.Show("No Commandstation found! Please make sure in case you are using a PR3, that your PR3 is in the MS100 mode!", "Loconet-Checker", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Fires when the interface sends no peer-transfer answer within 2 s after the busy packet. The
    ''' interface is then shown under a fixed name in panel 5, and autostart still runs.
    ''' </summary>
    Private Sub TimerEventInterface(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)
        ' Stop timer
        myTimerInterface.Enabled = False
        myTimerInterface.Stop()

        RemoveHandler myTimerInterface.Tick, AddressOf TimerEventInterface
        RemoveHandler LoconetAPI.RxPacketOnSyncThread, AddressOf RxPacketDCSMain

        InterfaceType = "MS-100"
        StatusBar.Panels(5).Text = "Interface: " + InterfaceType

        Call autostart()

    End Sub

    ''' <summary>
    ''' Runs the same toggle as the log menu item. It stops logging only when LogLoconet is True;
    ''' otherwise it starts logging.
    ''' </summary>
    Private Sub MenuItemStopLogging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemStopLogging.Click
        MenuItemLogLoconet_Click(New Object, New System.EventArgs)
    End Sub

    Private Sub MenuItemTurnoutChecker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemTurnoutChecker.Click
        Dim registry_pointer As System.Drawing.Point

        If frmTurnoutCheckerActive = False Then
            frmTurnoutMask = New frmTurnoutChecker()
            frmTurnoutCheckerActive = True
            frmTurnoutMask.MdiParent = Me

            ' The X test reads frmturnoutLocationX while the reads use frmTurnoutLocationX.
            ' Registry value names are case-insensitive, so both refer to the same value.
            If CStr(key.GetValue("frmturnoutLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmTurnoutLocationX")
                registry_pointer.Y = key.GetValue("frmTurnoutLocationY")
                frmTurnoutMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmTurnoutWidth")) <> "" Then
                frmTurnoutMask.Width = key.GetValue("frmTurnoutWidth")
            End If
            If CStr(key.GetValue("frmTurnoutHeight")) <> "" Then
                frmTurnoutMask.Height = key.GetValue("frmTurnoutHeight")
            End If
            If CStr(key.GetValue("frmTurnoutWindowState")) <> "" Then
                If key.GetValue("frmTurnoutWindowState") = "Maximized" Then frmTurnoutMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmTurnoutWindowState") = "Minimized" Then frmTurnoutMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmTurnoutWindowState") = "Normal" Then frmTurnoutMask.WindowState = FormWindowState.Normal
            End If
            frmTurnoutMask.Activate()

            frmTurnoutMask.Show()
        Else

            frmTurnoutMask.WindowState = FormWindowState.Normal
            frmTurnoutMask.BringToFront()
            frmTurnoutMask.Activate()

        End If
    End Sub

    ''' <summary>
    ''' Opens a second, separate frmSettingsHW instance with its own guard and frmCommandStation*
    ''' geometry. Unlike the configuration item, it sets CommandStationActive and leaves
    ''' PMfirst_run_settings unchanged.
    ''' </summary>
    Private Sub MenuItemCommandStation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCommandStation.Click

        Dim registry_pointer As System.Drawing.Point
        If frmCommandStationActive = False Then
            BDLfirst_run_settings = True
            DS64first_run_settings = True
            SEfirst_run_settings = True
            DCSfirst_run_settings = True
            frmCommandStationActive = True
            CommandStationActive = True

            frmCommandStationMask = New frmSettingsHW()
            frmCommandStationActive = True
            frmCommandStationMask.MdiParent = Me

            If CStr(key.GetValue("frmCommandStationLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmCommandStationLocationX")
                registry_pointer.Y = key.GetValue("frmCommandStationLocationY")
                frmCommandStationMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmCommandStationWidth")) <> "" Then
                frmCommandStationMask.Width = key.GetValue("frmCommandStationWidth")
            End If
            If CStr(key.GetValue("frmCommandStationHeight")) <> "" Then
                frmCommandStationMask.Height = key.GetValue("frmCommandStationHeight")
            End If
            If CStr(key.GetValue("frmCommandStationWindowState")) <> "" Then
                If key.GetValue("frmCommandStationWindowState") = "Maximized" Then frmCommandStationMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmCommandStationWindowState") = "Minimized" Then frmCommandStationMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmCommandStationWindowState") = "Normal" Then frmCommandStationMask.WindowState = FormWindowState.Normal
            End If
            frmCommandStationMask.Activate()

            frmCommandStationMask.Show()
        Else

            frmCommandStationMask.WindowState = FormWindowState.Normal
            frmCommandStationMask.BringToFront()
            frmCommandStationMask.Activate()
        End If
    End Sub

    Private Sub MenuItemALMdb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemALMdb.Click
        Dim registry_pointer As System.Drawing.Point

        If frmALMActive = False Then
            frmALMMask = New frmALMdb()
            frmALMActive = True
            frmALMMask.MdiParent = Me

            If CStr(key.GetValue("frmALMLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmALMLocationX")
                registry_pointer.Y = key.GetValue("frmALMLocationY")
                frmALMMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmALMWidth")) <> "" Then
                frmALMMask.Width = key.GetValue("frmALMWidth")
            End If
            If CStr(key.GetValue("frmALMHeight")) <> "" Then
                frmALMMask.Height = key.GetValue("frmALMHeight")
            End If
            If CStr(key.GetValue("frmALMWindowState")) <> "" Then
                If key.GetValue("frmALMWindowState") = "Maximized" Then frmALMMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmALMWindowState") = "Minimized" Then frmALMMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmALMWindowState") = "Normal" Then frmALMMask.WindowState = FormWindowState.Normal
            End If
            frmALMMask.Activate()

            frmALMMask.Show()
        Else

            frmALMMask.WindowState = FormWindowState.Normal
            frmALMMask.BringToFront()
            frmALMMask.Activate()

        End If
    End Sub

    ''' <summary>
    ''' slot_monitor, which RxLoconetPacket checks before calling frmSlotsMask, is not set by this
    ''' handler, unlike bdl_viewer in MenuItemBDL_Click.
    ''' </summary>
    Private Sub MenuItemSlots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSlots.Click
        Dim registry_pointer As System.Drawing.Point

        If frmSlotsActive = False Then
            frmSlotsMask = New frmSlots()
            frmSlotsActive = True
            frmSlotsMask.MdiParent = Me

            If CStr(key.GetValue("frmSlotsLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmSlotsLocationX")
                registry_pointer.Y = key.GetValue("frmSlotsLocationY")
                frmSlotsMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmSlotsWidth")) <> "" Then
                frmSlotsMask.Width = key.GetValue("frmSlotsWidth")
            End If
            If CStr(key.GetValue("frmSlotsHeight")) <> "" Then
                frmSlotsMask.Height = key.GetValue("frmSlotsHeight")
            End If
            If CStr(key.GetValue("frmSlotsWindowState")) <> "" Then
                If key.GetValue("frmSlotsWindowState") = "Maximized" Then frmSlotsMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmSlotsWindowState") = "Minimized" Then frmSlotsMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmSlotsWindowState") = "Normal" Then frmSlotsMask.WindowState = FormWindowState.Normal
            End If
            frmSlotsMask.Activate()

            frmSlotsMask.Show()
        Else

            frmSlotsMask.WindowState = FormWindowState.Normal
            frmSlotsMask.BringToFront()
            frmSlotsMask.Activate()

        End If
    End Sub

    Private Sub MenuItemRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemRecord.Click
        Dim registry_pointer As System.Drawing.Point

        If frmReplayActive = False Then
            frmReplayMask = New frmReplay()
            frmReplayActive = True
            frmReplayMask.MdiParent = Me

            If CStr(key.GetValue("frmReplayLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmReplayLocationX")
                registry_pointer.Y = key.GetValue("frmReplayLocationY")
                frmReplayMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmReplayWidth")) <> "" Then
                frmReplayMask.Width = key.GetValue("frmReplayWidth")
            End If
            If CStr(key.GetValue("frmReplayHeight")) <> "" Then
                frmReplayMask.Height = key.GetValue("frmReplayHeight")
            End If
            If CStr(key.GetValue("frmReplayWindowState")) <> "" Then
                If key.GetValue("frmReplayWindowState") = "Maximized" Then frmReplayMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmReplayWindowState") = "Minimized" Then frmReplayMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmReplayWindowState") = "Normal" Then frmReplayMask.WindowState = FormWindowState.Normal
            End If
            frmReplayMask.Activate()

            frmReplayMask.Show()
        Else

            frmReplayMask.WindowState = FormWindowState.Normal
            frmReplayMask.BringToFront()
            frmReplayMask.Activate()

        End If
    End Sub

    ''' <summary>
    ''' The send and consist windows skip the geometry restore and keep no Shared reference, only a
    ''' guard flag. While the flag is True, a second click does nothing, not even bring the window
    ''' forward.
    ''' </summary>
    Private Sub MenuItemSendLoconet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSendLoconet.Click

        If frmSendMessageActive = False Then
            Dim frmSendMessage As frmSendMessage = New frmSendMessage()
            frmSendMessageActive = True
            frmSendMessage.MdiParent = Me
            frmSendMessage.Show()
        End If
    End Sub


    ''' <summary>
    ''' As with the slot window, this handler does not set loconet_viewer, the flag that routes
    ''' packets to LoconetViewerDispMsg.
    ''' </summary>
    Private Sub MenuItemLoconetViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemLoconetViewer.Click
        Dim registry_pointer As System.Drawing.Point

        If frmLoconetViewerActive = False Then
            frmLoconetViewerMask = New frmLoconetViewer()
            frmLoconetViewerActive = True
            frmLoconetViewerMask.MdiParent = Me

            If CStr(key.GetValue("frmViewerLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmViewerLocationX")
                registry_pointer.Y = key.GetValue("frmViewerLocationY")
                frmLoconetViewerMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmViewerWidth")) <> "" Then
                frmLoconetViewerMask.Width = key.GetValue("frmViewerWidth")
            End If
            If CStr(key.GetValue("frmViewerHeight")) <> "" Then
                frmLoconetViewerMask.Height = key.GetValue("frmViewerHeight")
            End If
            If CStr(key.GetValue("frmViewerWindowState")) <> "" Then
                If key.GetValue("frmViewerWindowState") = "Maximized" Then frmLoconetViewerMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmViewerWindowState") = "Minimized" Then frmLoconetViewerMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmViewerWindowState") = "Normal" Then frmLoconetViewerMask.WindowState = FormWindowState.Normal
            End If
            frmLoconetViewerMask.Activate()

            frmLoconetViewerMask.Show()
        Else

            frmLoconetViewerMask.WindowState = FormWindowState.Normal
            frmLoconetViewerMask.BringToFront()
            frmLoconetViewerMask.Activate()

        End If
    End Sub

    ''' <summary>
    ''' Opens release.txt from the stored StartupPath in Notepad. The path is wrapped in quotes so
    ''' that a folder containing spaces still works.
    ''' </summary>
    Private Sub MenuItemHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHistory.Click
        System.Diagnostics.Process.Start("notepad.exe", """" + StartupPath + "\release.txt" + """")
    End Sub

    ''' <summary>
    ''' Same guard-only pattern as MenuItemSendLoconet_Click.
    ''' </summary>
    Private Sub MenuItemThrottleMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemThrottleMessage.Click

        If frmSendThrottleMessageActive = False Then
            Dim frmSendThrottle As frmSendMessageThrottle = New frmSendMessageThrottle()
            frmSendThrottleMessageActive = True
            frmSendThrottle.MdiParent = Me
            frmSendThrottle.Show()
        End If
    End Sub


    Private Sub MenuItemDS54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDS54.Click
        Dim registry_pointer As System.Drawing.Point

        If frmSettingDS54Active = False Then
            frmDS54Mask = New frmSettingDS54()
            frmSettingDS54Active = True
            frmDS54Mask.MdiParent = Me

            If CStr(key.GetValue("frmDS54LocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmDS54LocationX")
                registry_pointer.Y = key.GetValue("frmDS54LocationY")
                frmDS54Mask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmDS54Width")) <> "" Then
                frmDS54Mask.Width = key.GetValue("frmDS54Width")
            End If
            If CStr(key.GetValue("frmDS54Height")) <> "" Then
                frmDS54Mask.Height = key.GetValue("frmDS54Height")
            End If
            If CStr(key.GetValue("frmDS54WindowState")) <> "" Then
                If key.GetValue("frmDS54WindowState") = "Maximized" Then frmDS54Mask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmDS54WindowState") = "Minimized" Then frmDS54Mask.WindowState = FormWindowState.Normal
                If key.GetValue("frmDS54WindowState") = "Normal" Then frmDS54Mask.WindowState = FormWindowState.Normal
            End If
            frmDS54Mask.Activate()

            frmDS54Mask.Show()
        Else

            frmDS54Mask.WindowState = FormWindowState.Normal
            frmDS54Mask.BringToFront()
            frmDS54Mask.Activate()

        End If
    End Sub

    Private Sub MenuItemConsist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemConsist.Click

        If frmConsistActive = False Then
            Dim frmConsist As frmConsist = New frmConsist()
            frmConsistActive = True
            frmConsist.MdiParent = Me
            frmConsist.Show()
        End If

    End Sub

    Private Sub MenuItemThrottle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemThrottle.Click
        Dim registry_pointer As System.Drawing.Point

        If frmThrottleActive = False Then
            frmThrottleMask = New frmThrottle()
            frmThrottleActive = True
            frmThrottleMask.MdiParent = Me

            If CStr(key.GetValue("frmThrottleLocationX")) <> "" Then
                registry_pointer.X = key.GetValue("frmThrottleLocationX")
                registry_pointer.Y = key.GetValue("frmThrottleLocationY")
                frmThrottleMask.Location = registry_pointer
            End If
            If CStr(key.GetValue("frmThrottleWidth")) <> "" Then
                frmThrottleMask.Width = key.GetValue("frmThrottleWidth")
            End If
            If CStr(key.GetValue("frmThrottleHeight")) <> "" Then
                frmThrottleMask.Height = key.GetValue("frmThrottleHeight")
            End If
            If CStr(key.GetValue("frmThrottleWindowState")) <> "" Then
                If key.GetValue("frmThrottleWindowState") = "Maximized" Then frmThrottleMask.WindowState = FormWindowState.Maximized
                If key.GetValue("frmThrottleWindowState") = "Minimized" Then frmThrottleMask.WindowState = FormWindowState.Normal
                If key.GetValue("frmThrottleWindowState") = "Normal" Then frmThrottleMask.WindowState = FormWindowState.Normal
            End If
            frmThrottleMask.Activate()

            frmThrottleMask.Show()
        Else

            frmThrottleMask.WindowState = FormWindowState.Normal
            frmThrottleMask.BringToFront()
            frmThrottleMask.Activate()

        End If
    End Sub

    ''' <summary>
    ''' Reached from Load when StartDCCStatistic is set, as well as from the menu. DCC_Viewer, which
    ''' routes set-switch rows to frmDCCMask, is not set here.
    ''' </summary>
    Private Sub MenuItemDCCViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDCCViewer.Click
        Dim registry_pointer As System.Drawing.Point

        If frmDCCActive = False Then
            frmDCCMask = New frmDCCViewer()
            frmDCCActive = True
            frmDCCMask.MdiParent = Me

            If (CStr(key.GetValue("frmDCCLocationX")) <> "") Then
                registry_pointer.X = key.GetValue("frmDCCLocationX")
                registry_pointer.Y = key.GetValue("frmDCCLocationY")
                frmDCCMask.Location = registry_pointer
            End If
            If (CStr(key.GetValue("frmDCCWidth")) <> "") Then
                frmDCCMask.Width = key.GetValue("frmDCCWidth")
            End If
            If (CStr(key.GetValue("frmDCCHeight")) <> "") Then
                frmDCCMask.Height = key.GetValue("frmDCCHeight")
            End If
            If (CStr(key.GetValue("frmDCCWindowState")) <> "") Then
                If (key.GetValue("frmDCCWindowState") = "Maximized") Then frmDCCMask.WindowState = FormWindowState.Maximized
                If (key.GetValue("frmDCCWindowState") = "Minimized") Then frmDCCMask.WindowState = FormWindowState.Normal
                If (key.GetValue("frmDCCWindowState") = "Normal") Then frmDCCMask.WindowState = FormWindowState.Normal
            End If
            frmDCCMask.Activate()
            frmDCCMask.Show()
        Else
            frmDCCMask.WindowState = FormWindowState.Normal
            frmDCCMask.BringToFront()
            frmDCCMask.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Process.Start opens the document with the program associated with its extension, taking the
    ''' folder from the stored StartupPath.
    ''' </summary>
    Private Sub MenuItemReadMe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemReadMe.Click
        System.Diagnostics.Process.Start(StartupPath + "\read_me.doc")
    End Sub

    Private Sub MenuItemFirstTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFirstTime.Click
        System.Diagnostics.Process.Start(StartupPath + "\First_Time_User.doc")
    End Sub

    ''' <summary>
    ''' Reached from Load when StartDCCViewer is set, as well as from the menu. Geometry comes from
    ''' frmDCCStat* values.
    ''' </summary>
    Private Sub MenuItemDCCStatistic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDCCStatistic.Click
        Dim registry_pointer As System.Drawing.Point

        If frmDCCStatActive = False Then
            frmDCCStatMask = New frmDCCStatistic()
            frmDCCStatActive = True
            frmDCCStatMask.MdiParent = Me

            If (CStr(key.GetValue("frmDCCStatLocationX")) <> "") Then
                registry_pointer.X = key.GetValue("frmDCCStatLocationX")
                registry_pointer.Y = key.GetValue("frmDCCStatLocationY")
                frmDCCStatMask.Location = registry_pointer
            End If
            If (CStr(key.GetValue("frmDCCStatWidth")) <> "") Then
                frmDCCStatMask.Width = key.GetValue("frmDCCStatWidth")
            End If
            If (CStr(key.GetValue("frmDCCStatHeight")) <> "") Then
                frmDCCStatMask.Height = key.GetValue("frmDCCStatHeight")
            End If
            If (CStr(key.GetValue("frmDCCStatWindowState")) <> "") Then
                If (key.GetValue("frmDCCStatWindowState") = "Maximized") Then frmDCCStatMask.WindowState = FormWindowState.Maximized
                If (key.GetValue("frmDCCStatWindowState") = "Minimized") Then frmDCCStatMask.WindowState = FormWindowState.Normal
                If (key.GetValue("frmDCCStatWindowState") = "Normal") Then frmDCCStatMask.WindowState = FormWindowState.Normal
            End If
            frmDCCStatMask.Activate()
            frmDCCStatMask.Show()
        Else
            frmDCCStatMask.WindowState = FormWindowState.Normal
            frmDCCStatMask.BringToFront()
            frmDCCStatMask.Activate()
        End If

    End Sub

End Class

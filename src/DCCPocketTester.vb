' Drives a DCC tester that is attached by serial port and turns its text output into decoded
' messages for a viewer form and a statistic form. DccOpen reads the port and refresh settings
' from the current user's registry. It opens the port, stops any running dump, asks for the
' version and starts the connect-retry and voltage timers. SerialInput handles each DataReceived
' event: it joins new text to the unfinished tail left by the previous event and cuts it into
' CRLF-ended lines. Each line is either checked as the version banner or passed to DecodeMsg,
' whose fixed-column parse fills the shared msg structure before it is routed to a form. DCCClose
' detaches the handlers and clears the connected flag once neither form is open.
Imports System
Imports System.Runtime.InteropServices

Public Class DCCPocketTester

    ' Serial port Settings
    ' ====================
    Public Shared DCCComPort, DCCBaudRate As String
    Public Shared ComBaudRateDCC, ComPortDCC As Integer

    ''' <summary>
    ''' The one port that every method here uses. DccOpen closes and reopens this same instance, so
    ''' handlers and settings always apply to it.
    ''' </summary>
    Public Shared DCCPort As New DCCSerialPort

    ''' <summary>
    ''' Fires every 4000 ms after DccOpen to resend the version request. It is stopped either by
    ''' SerialInput when the banner arrives or by its own handler after the retries run out.
    ''' </summary>
    Public Shared myTimer_Connect As New Timer()
    ''' <summary>
    ''' Only stopped and detached here, in DCCClose, when the statistic form closes.
    ''' </summary>
    Public Shared myTimer_Stat As New Timer()
    ''' <summary>
    ''' Runs only when voltage refresh is active. Each tick sends "Q", and the reply comes back as a
    ''' " TV=" line.
    ''' </summary>
    Public Shared myTimer_Voltage As New Timer()

    ''' <summary>
    ''' Counts version retries. DccOpen resets it to 0, and the connect timer gives up once it
    ''' reaches 3.
    ''' </summary>
    Public Shared DCCRetry As Integer = 0
    ''' <summary>
    ''' Refresh intervals in seconds, read from the registry with a default of 10. The voltage value
    ''' is multiplied by 1000 to give timer milliseconds.
    ''' </summary>
    Public Shared DCCStatisticRefresh, DCCVoltageRefresh As Integer
    Public Shared DCCVoltageRefreshActive As Boolean
    ''' <summary>
    ''' While True, every incoming line is only checked as a version banner and none is decoded.
    ''' Only an accepted "1.52" banner clears it.
    ''' </summary>
    Public Shared versionMsgFlag As Boolean
    ''' <summary>
    ''' The four characters that follow the banner text at column 42, for example "1.52".
    ''' </summary>
    Public Shared dccVersion As String

    ''' <summary>
    ''' strData is the working buffer for one event. newLine is the current line without its CRLF.
    ''' strRestData is the text after the last CRLF, carried to the next DataReceived event.
    ''' </summary>
    Public Shared strData As String
    Public Shared newLine As String
    Public Shared strRestData As String
    ''' <summary>
    ''' Function key state. DecodeMsg assigns CInt of a single digit, so "1" becomes On_pressed and
    ''' "0" becomes Off_pressed.
    ''' </summary>
    Public Enum FKey As Integer
        On_pressed = 1
        Off_pressed = 0
        undefined = 2
    End Enum
    ''' <summary>
    ''' DecodeMsg writes only the group that a line names. The other keys keep the values from
    ''' earlier lines, because msg is reused and its Ffunction is never cleared.
    ''' </summary>
    Public Structure FFunctionDef
        Dim F0, F1, F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12 As FKey
    End Structure
    Public Enum msg_type As Integer
        DCC
        LocoNet
    End Enum
    ''' <summary>
    ''' One decoded line. speed, direction and the switch fields stay as display strings, and Num
    ''' and Val keep the raw column text.
    ''' </summary>
    Public Structure dcc_msg_def
        Dim msgNr As String
        Dim Opcode As DCCOpCode
        Dim OpcodeTxt As String
        Dim msgSource As msg_type
        Dim adr As Integer
        Dim speed, speedStep, direction As String
        Dim SwitchStatus, SwitchAct As String
        Dim Ffunction As FFunctionDef
        Dim time, errReason As String
        Dim dccData As String
        Dim Num, Val As String
    End Structure

    ''' <summary>
    ''' A single instance reused for every line. SerialInput clears some fields and DecodeMsg resets
    ''' others before each decode; Num, Val, speedStep and Ffunction carry over from earlier lines.
    ''' </summary>
    Public Shared msg As dcc_msg_def

    ''' <summary>
    ''' Index of the next CRLF in strData. A value of -1 ends the line loop in SerialInput.
    ''' </summary>
    Public Shared endLine As Integer

    ''' <summary>
    ''' Largest BytesToRead seen since start. It only grows, and each new peak is shown on the
    ''' viewer status bar.
    ''' </summary>
    Public Shared maxBuffer As Integer

    Public Shared BufferSize As Integer
    
    ''' <summary>
    ''' Column layout of a decoded line: "ADR=" at 0, the address from 4, "CMD=" at 9 and the
    ''' command text from 13. Each data start is its four-character name start plus 4.
    ''' </summary>
    Private Const AdrNameStart As Short = 0
    Private Const AdrDataStart As Short = AdrNameStart + 4
    Private Const CmdNameStart As Short = AdrDataStart + 5
    Private Const CmdDataStart As Short = CmdNameStart + 4

    ''' <summary>
    ''' Later fields share columns 22, 32 and 40, and their meaning depends on the command.
    ''' DecodeMsg uses the same offsets as literals.
    ''' </summary>
    Private Const SpeedNameStart As Short = 40
    Private Const SpeedDataStart As Short = SpeedNameStart + 4
    Private Const FunctionNameStart As Short = 22
    Private Const FunctionDataStart As Short = FunctionNameStart + 4
    Private Const DirNameStart As Short = 32
    Private Const DirDataStart As Short = DirNameStart + 4

    Private Const StepNameStart As Short = 22
    Private Const StepDataStart As Short = StepNameStart + 4
    Private Const ValNameStart As Short = 32
    Private Const ValDataStart As Short = ValNameStart + 4

    Private Const Num2NameStart As Short = 22
    Private Const Num2DataStart As Short = Num2NameStart + 4
    Private Const Val2NameStart As Short = 32
    Private Const Val2DataStart As Short = Val2NameStart + 4

    Private Const SwitchNameStart As Short = 22
    Private Const SwitchDataStart As Short = SwitchNameStart + 4
    Private Const SwitchActNameStart As Short = 40
    Private Const SwitchActDataStart As Short = SwitchActNameStart + 4

    ''' <summary>
    ''' Connects only when not already connected, and both connect paths leave through Exit Sub. The
    ''' action Select therefore runs only on a call made while already connected. On a first open,
    ''' SerialInput sends the viewer start commands after it accepts the version.
    ''' </summary>
    Public Shared Sub DccOpen(ByRef action As String)


        Dim msg As String
        '------------------------------------------------------
        If DCC_Connected = False Then
            Dim commkey As Microsoft.Win32.RegistryKey

            ' Opened writable. If the key is missing, it is created under Software so that later
            ' opens find it.
            commkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
            If (commkey Is Nothing) Then
                Dim softkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                commkey = softkey.CreateSubKey("Loconet-Checker")
                softkey.Close()
            End If

            ' GetValue returns Nothing for a missing value, and VB compares Nothing equal to "". A
            ' missing value and an empty value both take the default.
            If commkey.GetValue("DCCComPort") = "" Then
                DCCComPort = "NotConnected"
            Else
                DCCComPort = commkey.GetValue("DCCComPort")
            End If

            If commkey.GetValue("DCCBaudRate") = "" Then
                DCCBaudRate = "115200"
            Else
                DCCBaudRate = commkey.GetValue("DCCBaudRate")
            End If

            If commkey.GetValue("DCCRefreshStatistic") = "" Then
                ' Default of 10 seconds.
                DCCStatisticRefresh = CInt("10")
            Else
                DCCStatisticRefresh = commkey.GetValue("DCCRefreshStatistic")
            End If

            If commkey.GetValue("DCCRefreshVoltage") = "" Then
                DCCVoltageRefresh = CInt("10")
            Else
                DCCVoltageRefresh = commkey.GetValue("DCCRefreshVoltage")
            End If

            If commkey.GetValue("DCCRefreshVoltageActive") = "" Then
                DCCVoltageRefreshActive = True
            Else
                ' The stored value is converted implicitly to Boolean, so text such as "False"
                ' turns the voltage timer off.
                DCCVoltageRefreshActive = commkey.GetValue("DCCRefreshVoltageActive")
            End If

            ' Closing first lets a reopen start clean. Any error from closing a port that is not
            ' open is ignored.
            On Error Resume Next

            DCCPort.Close()

            ' From here to Exit Sub, any error, including one from the writes below, jumps to
            ' PortNotAvailable.
            On Error GoTo PortNotAvailable

            DCCPort.PortName = DCCComPort
            DCCPort.BaudRate = DCCBaudRate
            ' 8192-byte receive buffer.
            DCCPort.ReadBufferSize = 8192
            DCCPort.Open()

            ' start timer and check for comport & version
            ' -------------------------------------------
            AddHandler myTimer_Connect.Tick, AddressOf TimerEventProcessor_Connect
            ' Schedule: the first V goes out below, then ticks at 4, 8 and 12 s resend it, and the
            ' tick at 16 s gives up. Any accepted banner stops the timer earlier.
            DCCRetry = 0
            myTimer_Connect.Interval = 4000
            myTimer_Connect.Enabled = True
            myTimer_Connect.Start()

            ' Set before any data handler exists, so the first lines that arrive are tested as the
            ' version banner.
            versionMsgFlag = True

            'open connection successfull
            'status connected
            DCC_Connected = True

            ' first stop any dump and loops
            ' -----------------------------
            msg = "Stop Dump"
            log_message(msg)
            DCCPort.WriteLine("S")

            ' The 100 ms pause lets output still in flight from a running dump arrive, so it can
            ' be discarded and is not read as the version reply.
            Sleep(100)
            DCCPort.DiscardInBuffer()

            ' Drops any partial line left from an earlier session.
            strRestData = ""
            ' A threshold of 1 raises DataReceived for the short version reply at once.
            ' SerialInput raises it to 20 after the version is accepted.
            DCCPort.ReceivedBytesThreshold = 1

            ' check for version
            ' -----------------

            AddHandler DCCPort.DataReceived, AddressOf SerialInput
            ' Sent only after SerialInput is attached, so the reply cannot arrive before a handler
            ' exists.
            msg = "Ask Version"
            log_message(msg)
            DCCPort.WriteLine("V")

            If DCCVoltageRefreshActive = True Then
                AddHandler myTimer_Voltage.Tick, AddressOf TimerEventVoltage
                ' Seconds to milliseconds, for example 10 becomes 10000.
                myTimer_Voltage.Interval = DCCVoltageRefresh * 1000
                myTimer_Voltage.Enabled = True
                myTimer_Voltage.Start()
            End If


            ' Skips the error block below and the action Select.
            Exit Sub
' Closes the port and reports the failure on whichever forms are open. The connected flag keeps
' whatever value it had when the error happened.
PortNotAvailable:

            DCCPort.Close()

            If DCC_Viewer = True Then frmDCCMask.StatusDCCViewerPanel0("DCC Pocket Tester,   not connected!")
            If DCC_Statistic = True Then frmDCCStatMask.StatusDCCStatisticPanel0("DCC Pocket Tester,   not connected!")

            MessageBox.Show("No DCC Pocket Tester found!, ComPort in use", "Loconet-Checker", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If


        ' Reached only when already connected. Viewer refreshes its status bar and restarts the
        ' running message output with "F" then "T". Statistic only refreshes its status bar.
        Select Case action

            Case "Viewer"

                frmDCCMask.StatusBarViewer.Panels(0).Text = "DCC Pocket Tester,   Version: " & dccVersion & "    Comport: " & DCCComPort & "   Baudrate: " & DCCBaudRate

                DCCPort.WriteLine("F")
                msg = "Start Onoging Messages"
                log_message(msg)
                DCCPort.WriteLine("T")

            Case "Statistic"

                frmDCCStatMask.StatusBarViewer.Panels(0).Text = "DCC Pocket Tester,   Version: " & dccVersion & "    Comport: " & DCCComPort & "   Baudrate: " & DCCBaudRate


        End Select

    End Sub


    ''' <summary>
    ''' Runs on each connect-timer tick until SerialInput stops the timer. It resends "V" up to
    ''' three times while a form is open. On the next tick, or when no form is open, it stops and
    ''' detaches itself and reports that no tester was found.
    ''' </summary>
    Public Shared Sub TimerEventProcessor_Connect(ByVal mySlotMsg As Object, ByVal myEventArgs As EventArgs)

        Dim msg As String

        ' Uses And, not AndAlso, so both conditions are evaluated. The retry is skipped whenever
        ' both forms are closed.
        If DCCRetry < 3 And (DCC_Viewer = True Or DCC_Statistic = True) Then
            DCCRetry = DCCRetry + 1
            msg = "Retry DCC for Version"
            log_message(msg)
            DCCPort.WriteLine("V")
            Exit Sub
        End If
        myTimer_Connect.Enabled = False
        myTimer_Connect.Stop()
        RemoveHandler myTimer_Connect.Tick, AddressOf TimerEventProcessor_Connect

        If DCC_Viewer = True Then frmDCCMask.StatusDCCViewerPanel0("DCC Pocket Tester,   not connected!")
        If DCC_Statistic = True Then frmDCCStatMask.StatusDCCStatisticPanel0("DCC Pocket Tester,   not connected!")

        msg = "Retry DCC for Version, timeout"
        log_message(msg)
        ' The error box appears only if a form is still open to care about it.
        If DCC_Viewer = True Or DCC_Statistic = True Then MessageBox.Show("No DCC Pocket Tester found!", "Loconet-Checker", MessageBoxButtons.OK, MessageBoxIcon.Error)


    End Sub


    ''' <summary>
    ''' Builds complete lines from the stream. The text after the last CRLF is kept in strRestData,
    ''' so a line split across two events is joined on the next one.
    ''' </summary>
    Public Shared Sub SerialInput(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)

        ' Sampled before reading. ReadExisting may return more bytes if more arrived in between.
        BufferSize = DCCPort.BytesToRead
        ' ---------------------------------
        ' maxBuffer reading
        ' ---------------------------------
        If BufferSize > maxBuffer Then
            maxBuffer = BufferSize
            If DCC_Viewer = True Then frmDCCMask.StatusDCCViewerPanel2("Input max Buffer [Bytes]: " & CStr(maxBuffer))

        End If

        Dim logMsg As String

        logMsg = "*********************************************************"
        log_message(logMsg)
        logMsg = "Buffer-size: " & CStr(BufferSize)
        log_message(logMsg)

        ' Prepends the saved tail. For example, a tail of "ADR=00" plus new text "03~CMD=..." with
        ' CRLF rebuilds the whole line.
        strData = strRestData & DCCPort.ReadExisting()

        logMsg = "*********************************************************"
        log_message(logMsg)

        Do

            endLine = strData.Length
            ' The length assigned just above is overwritten here; only the CRLF position is used.
            endLine = strData.IndexOf(vbCrLf)

            ' No complete line is left. All remaining text becomes the tail and waits for the next
            ' event.
            If endLine = -1 Then          ' no cr found
                strRestData = strData
                logMsg = "DCC_REST_noCr: " & strRestData
                log_message(logMsg)

                Exit Do

            End If

            newLine = strData.Substring(0, endLine)       ' Zeichenkette bis zum CR lesen

            logMsg = "DCCLine: " & newLine
            log_message(logMsg)

            ' Skips the two CRLF characters. For "AB" plus CRLF, endLine is 2 and Substring(4)
            ' gives "", so nothing is carried over.
            If (strData.Length + 2) > endLine Then
                strRestData = strData.Substring(endLine + 2)
            Else
                logMsg = "DCC_RESTleer: " & strRestData & " STR " & strData
                log_message(logMsg)
                strRestData = ""
            End If
            ' Moves on to the next line, so each loop pass consumes exactly one CRLF-ended line.
            strData = strRestData
            
            ' Clears fields that DecodeMsg sets only for some commands. Without this, a Function
            ' line would still show the previous Speed line's direction.
            msg.adr = 0
            msg.speed = ""
            msg.direction = ""
            msg.SwitchAct = ""
            msg.SwitchStatus = ""

            If versionMsgFlag = True Then
                ' Guards the six-character prefix check below.
                If newLine.Length > 5 Then
                    If newLine.Substring(0, 6) = "PRICOM" Then
                        ' The banner must match the full 41-character prefix. The version is then
                        ' read from column 42, after the separating space.
                        If newLine.Substring(0, 41) = "PRICOM Design DCC Pocket Tester - Version" Then
                            dccVersion = newLine.Substring(42, 4)

                            ' A banner arrived, so no further retries are needed.
                            myTimer_Connect.Enabled = False
                            myTimer_Connect.Stop()
                            RemoveHandler myTimer_Connect.Tick, AddressOf TimerEventProcessor_Connect

                            If DCC_Viewer = True Then frmDCCMask.StatusDCCViewerPanel0("DCC Pocket Tester,   Version: " & dccVersion & "    Comport: " & DCCComPort & "   Baudrate: " & DCCBaudRate)
                            If DCC_Statistic = True Then frmDCCStatMask.StatusDCCStatisticPanel0("DCC Pocket Tester,   Version: " & dccVersion & "    Comport: " & DCCComPort & "   Baudrate: " & DCCBaudRate)
                            ' Only "1.52" is accepted. Otherwise versionMsgFlag stays True, the
                            ' retry timer is already stopped, and every later line is still only
                            ' tested as a banner.
                            If dccVersion <> "1.52" Then
                                MessageBox.Show("This version of Loconet_checker only supports the ""DCC Pocket Tester Version 1.52""", "DCC Pocket Tester", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                versionMsgFlag = False

                                If DCC_Viewer = True And DCC_Connected = True Then
                                    ' A larger threshold delivers the ongoing stream in fewer,
                                    ' bigger events. The tail logic above handles lines that are
                                    ' cut off.
                                    DCCPort.ReceivedBytesThreshold = 20
                                    ' The same "F" then "T" start that DccOpen sends for the
                                    ' viewer. It is issued here because the first DccOpen call
                                    ' returns before its action Select.
                                    DCCPort.WriteLine("F")
                                    DCCPort.WriteLine("T")
                                End If
                                If DCC_Statistic = True And DCC_Connected = True Then
                                    DCCPort.ReceivedBytesThreshold = 20

                                End If

                            End If
                        Else
                            ' The line starts with the device prefix but does not match the full
                            ' banner.
                            MessageBox.Show("Error reading DCC-Pocket Version, Please inform Torberio", "DCC-Viewer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                End If
                

            Else
                ' DecodeMsg fills msg by reference. It catches its own exceptions, so a bad line
                ' still yields a Corrupted message.
                DecodeMsg(newLine, msg)


                ' Statistic replies go only to the statistic form. Every other opcode, including
                ' Voltage and Corrupted, goes to the viewer list.
                Select Case (msg.Opcode)
                    Case DCCOpCode.Statistik

                        If DCC_Statistic = True Then frmDCCStatMask.DCCUpdStatistic(msg)

                    Case Else
                        If DCC_Viewer = True Then
                            If msg.Opcode = DCCOpCode.Corrupted Or msg.Opcode = DCCOpCode.Other Then
                                logMsg = "################### ERROR"
                                log_message(logMsg)
                            End If
                            frmDCCMask.DCCMsgAdd(msg)
                        End If

                End Select

            End If

        Loop Until endLine = -1

    End Sub


    ''' <summary>
    ''' Parses one line by fixed columns. It first stamps defaults that mark the message Corrupted,
    ''' so any early exit or exception leaves a consistent result. Lines under 22 characters are
    ''' sorted by exact length. Lines that do not start with "ADR=" are statistic replies or errors.
    ''' All other lines are split by the trimmed command text at columns 13 to 20 and then checked
    ''' field by field.
    ''' </summary>
    Public Shared Sub DecodeMsg(ByRef line As String, ByRef DCC_Msg As dcc_msg_def)
        Dim msgText, msgValue As String
        Dim faddr, i, x As Integer


        Dim temp As String

        Try ' ******************************************************************************

        ' The time is stamped before parsing, so even corrupted lines carry a receive time.
        DCC_Msg.time = getTime()
        ' The default result. Each successful branch overwrites both the opcode and its text.
        DCC_Msg.Opcode = DCCOpCode.Corrupted
        DCC_Msg.OpcodeTxt = ""
        DCC_Msg.msgSource = msg_type.DCC
        DCC_Msg.errReason = ""
        DCC_Msg.dccData = line

            ' len < 22
            ' ********
            If line.Length < 22 Then

                ' TV=00.00~00.00
                ' **************
                If line.Length = 14 Then

                    ' Joins the two-digit pieces at columns 9 and 11 with a point. For example,
                    ' "1450" there becomes "14.50".
                    If line.Substring(0, 4) = " TV=" Then
                        temp = line.Substring(9, 2) + "." + line.Substring(11, 2)
                        DCC_Msg.Opcode = DCCOpCode.Voltage
                        DCC_Msg.OpcodeTxt = "DCC-Voltage"

                        If DCC_Viewer = True Then frmDCCMask.StatusDCCViewerPanel3("DCC Voltage: " & temp & "[V]")
                        If DCC_Statistic = True Then frmDCCStatMask.StatusDCCStatisticPanel3("DCC Voltage: " & temp & "[V]")

                        ' Leaves with opcode Voltage, so SerialInput also adds this line to the
                        ' viewer list.
                        Exit Sub
                    End If
                End If


                ' broadcast loco in DCC format ad addr. 0
                ' =======================================
                ' adr. 0~spd~dir~F0~F1~F2~F3|F4~F5~F6~F7~F8~F9~F10~F11
                If line.Length = 16 Or line.Length = 21 Then
                    ' Identified by length alone. No fields are read.
                    DCC_Msg.Opcode = DCCOpCode.Broadcast
                    DCC_Msg.OpcodeTxt = "Broadcast"
                    Exit Sub
                End If

                If line.Length = 19 Then
                    DCC_Msg.Opcode = DCCOpCode.Idle
                    DCC_Msg.OpcodeTxt = "Idle"
                    Exit Sub
                End If
                ' Any other short length, including an empty line, ends up here.
                DCC_Msg.errReason = "Wrong data length"
                DCC_Msg.Opcode = DCCOpCode.Corrupted
                DCC_Msg.OpcodeTxt = "Corrupted"

                Exit Sub
            End If

            If line.Length = 23 Then
                ' Recognised only as this exact text.
                If line = "Broadcast Decoder Reset" Then
                    DCC_Msg.Opcode = DCCOpCode.BroadcastDecoderReset
                    DCC_Msg.OpcodeTxt = "Broadcast Decoder Reset"
                    Exit Sub
                End If
            End If

            ' ADR=01~CMD=Analog~ADR=02~CMD=A
            ' ====================================================================================
            If line.Substring(0, 4) <> "ADR=" Then

                ' Statistic reply. Column 1 holds a one-digit group, matching the "1" to "8" polls
                ' sent by TimerEventStatistic.
                If line.Substring(2, 2) = "A=" Then
                    ' A non-digit here raises an exception, which the Catch turns into Corrupted.
                    faddr = CInt(line.Substring(1, 1))
                    x = 4
                    ' DCCStat(faddr, 0).value gives the last entry to fill, starting at entry 2.
                    ' Each field is a four-character label plus ten digits, 14 columns in all. If
                    ' that value is 4, entries 2, 3 and 4 are read from columns 4, 18 and 32.
                    For i = 2 To CInt(DCCStat(faddr, 0).value)
                        msgText = line.Substring(x - 4, 4)
                        msgValue = line.Substring(x, 10)

                        ' The previous reading is kept before the new value overwrites it.
                        DCCStat(faddr, i).previous_value = DCCStat(faddr, i).value
                        DCCStat(faddr, i).value = CInt(msgValue)


                        x = x + 10 + 4

                    Next
                    ' The group number is stored as the address so the statistic form can tell the
                    ' groups apart.
                    DCC_Msg.adr = faddr
                    DCC_Msg.Opcode = DCCOpCode.Statistik
                    Exit Sub
                Else

                    DCC_Msg.errReason = "Field ADR missing"
                    DCC_Msg.Opcode = DCCOpCode.Corrupted
                    DCC_Msg.OpcodeTxt = "Corrupted"

                    Exit Sub

                End If


            End If

            ' Four address digits at columns 4 to 7, for example "0003" becomes 3.
            DCC_Msg.adr = CInt(line.Substring(4, 4))


            ' CMD=......
            ' ***************
            If line.Substring(9, 4) <> "CMD=" Then
                DCC_Msg.errReason = "Field CMD missing"
                DCC_Msg.Opcode = DCCOpCode.Corrupted
                DCC_Msg.OpcodeTxt = "Corrupted"

                Exit Sub

            End If
            ' Columns 13 to 20 trimmed, for example "Speed   " becomes "Speed". The Select below
            ' matches this exact text.
            DCC_Msg.OpcodeTxt = Trim(line.Substring(13, 8))

            Select Case (DCC_Msg.OpcodeTxt)

                ' ****************************************************************************************
                ' Programming Track
                ' -----------------
                ' CMD=[WriteCV | ReadCV | VerifyCV]~NUM=..~VAL=..
                ' ****************************************************************************************
                Case "WriteCV", "ReadCV", "VerifyCV"

                    Select Case (DCC_Msg.OpcodeTxt)
                        Case "WriteCV"
                            DCC_Msg.Opcode = DCCOpCode.WriteCV
                            DCC_Msg.OpcodeTxt = "WriteCV"
                        Case "ReadCV"
                            DCC_Msg.Opcode = DCCOpCode.ReadCV
                            DCC_Msg.OpcodeTxt = "ReadCV"
                        Case "VerifyCV"
                            DCC_Msg.Opcode = DCCOpCode.VerifyCV
                            DCC_Msg.OpcodeTxt = "VerifyCV"

                    End Select

                    ' NUM=......
                    ' ***************
                    If line.Substring(22, 4) <> "NUM=" Then
                        DCC_Msg.errReason = "Field NUM missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If
                    ' NUM data is at columns 26 to 29 and VAL data at 36 to 38. Both are kept as
                    ' text.
                    DCC_Msg.Num = line.Substring(26, 4)

                    ' VAL=...
                    ' *******
                    If line.Substring(32, 4) <> "VAL=" Then
                        DCC_Msg.errReason = "Field VAL missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If
                    DCC_Msg.Val = line.Substring(36, 3)

                    Exit Sub

                    ' ****************************************************************************************
                    ' Operation Track Loco
                    ' --------------------
                    ' CMD=Speed~STP=[1271 | 126 | 28].[4 | 3]~DIR=FWD|REV~SPD=E-Stop|Emer-Stop|Stop|[1-1271 | 1-126 | 1-28]
                    ' ****************************************************************************************
                Case "Analog"
                    ' Analog commands carry no further fields.
                    DCC_Msg.Opcode = DCCOpCode.Analog
                    DCC_Msg.OpcodeTxt = "Analog"
                    Exit Sub

                Case "Speed"
                    DCC_Msg.Opcode = DCCOpCode.Speed
                    ' 48 is the end of the last field, SPD data at 44 to 47.
                    If line.Length < 48 Then
                        DCC_Msg.errReason = "Wrong data length for CMD Speed"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"
                        Exit Sub
                    End If

                    ' STP=......
                    ' ***************
                    If line.Substring(22, 4) <> "STP=" Then
                        DCC_Msg.errReason = "Field STP missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If

                    ' The step mode is at columns 26 to 30, trimmed.
                    DCC_Msg.speedStep = Trim(line.Substring(26, 5))

                    ' DIR=...
                    ' *******
                    If line.Substring(32, 4) <> "DIR=" Then
                        DCC_Msg.errReason = "Field DIR missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If

                    ' Three characters, for example "FWD" or "REV".
                    DCC_Msg.direction = line.Substring(36, 3)

                    ' SPD=......
                    ' ***************
                    If line.Substring(40, 4) <> "SPD=" Then
                        DCC_Msg.errReason = "Field SPD missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If

                    ' The first four characters tell stop states from numbers. "E-St" is expanded
                    ' to "E-Stop", "Stop" is kept as it is, and both end the parse here.
                    DCC_Msg.speed = line.Substring(44, 4)
                    If DCC_Msg.speed = "E-St" Or DCC_Msg.speed = "Stop" Then
                        If DCC_Msg.speed = "E-St" Then
                            DCC_Msg.speed = "E-Stop"
                        End If
                        Exit Sub
                    End If
                    ' Numeric speeds are read from columns 45 to 47 and trimmed. An empty result
                    ' makes the character test below raise, and the Catch turns it into Corrupted.
                    DCC_Msg.speed = Trim(line.Substring(45, 3))

                    ' Leading zeros are replaced by spaces, keeping a width of three. For example,
                    ' "007" becomes "07" and then "  7", and "045" becomes " 45". A value such as
                    ' "126" is left as it is.
                    If DCC_Msg.speed.Length = 3 Then
                        If DCC_Msg.speed(0) = "0" Then
                            DCC_Msg.speed = DCC_Msg.speed.Substring(1, 2)
                            If DCC_Msg.speed(0) = "0" Then
                                DCC_Msg.speed = "  " + DCC_Msg.speed.Substring(1, 1)
                            Else

                                DCC_Msg.speed = " " + DCC_Msg.speed

                            End If

                            Exit Sub
                        End If
                    Else
                        ' Shorter values after trimming: "05" becomes "  5", and "5" becomes " 5".
                        If DCC_Msg.speed(0) = "0" Then
                            DCC_Msg.speed = "  " + DCC_Msg.speed.Substring(1, 1)

                        Else

                            DCC_Msg.speed = " " + DCC_Msg.speed

                        End If
                        Exit Sub
                    End If

                    
                Case "Function"

                    ' 41 covers VAL data starting at column 36 plus five digits for F0 to F4.
                    If line.Length < 41 Then
                        DCC_Msg.errReason = "Wrong data length for CMD Function"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"
                        Exit Sub
                    End If

                    ' GRP=......
                    ' ***************
                    If line.Substring(22, 4) <> "GRP=" Then
                        DCC_Msg.errReason = "Field GRP missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If


                    If line.Substring(32, 4) <> "VAL=" Then
                        DCC_Msg.errReason = "Field VAL missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If

                    ' The group name at columns 26 to 30 picks which keys are set. Each key takes
                    ' one digit from column 36 onward, converted through CInt to FKey.
                    Select Case Trim(line.Substring(26, 5))

                        Case "F0-4"
                            DCC_Msg.Opcode = DCCOpCode.FunctionF0F4
                            DCC_Msg.OpcodeTxt = "FuncF0F4"

                            DCC_Msg.Ffunction.F0 = CInt(line.Substring(36, 1))
                            DCC_Msg.Ffunction.F1 = CInt(line.Substring(37, 1))
                            DCC_Msg.Ffunction.F2 = CInt(line.Substring(38, 1))
                            DCC_Msg.Ffunction.F3 = CInt(line.Substring(39, 1))
                            DCC_Msg.Ffunction.F4 = CInt(line.Substring(40, 1))

                        Case "F5-8"
                            DCC_Msg.Opcode = DCCOpCode.FunctionF5F8
                            DCC_Msg.OpcodeTxt = "FuncF5F8"

                            DCC_Msg.Ffunction.F5 = CInt(line.Substring(36, 1))
                            DCC_Msg.Ffunction.F6 = CInt(line.Substring(37, 1))
                            DCC_Msg.Ffunction.F7 = CInt(line.Substring(38, 1))
                            DCC_Msg.Ffunction.F8 = CInt(line.Substring(39, 1))


                            Exit Sub
                        Case "F9-12"
                            DCC_Msg.Opcode = DCCOpCode.FunctionF9F12
                            DCC_Msg.OpcodeTxt = "FuncF9F12"

                            DCC_Msg.Ffunction.F9 = CInt(line.Substring(36, 1))
                            DCC_Msg.Ffunction.F10 = CInt(line.Substring(37, 1))
                            DCC_Msg.Ffunction.F11 = CInt(line.Substring(38, 1))
                            DCC_Msg.Ffunction.F12 = CInt(line.Substring(39, 1))

                        ' An unknown group keeps the default Corrupted opcode and gets only a
                        ' marker text.
                        Case Else
                            DCC_Msg.OpcodeTxt = "Func ? ?"
                    End Select

                    Exit Sub
                    ' ****************************************************************************************
                    ' Operation Track Switch
                    ' --------------------
                    ' CMD=Accessry~ACT=Thrown|Removed|On|Off~VAL=Left,On,Off|Right,On,Off
                    ' ****************************************************************************************

                Case "Accessry"
                    DCC_Msg.Opcode = DCCOpCode.Accessory
                    ' 44 is where the ACT data begins.
                    If line.Length < 44 Then
                        DCC_Msg.errReason = "Wrong data length for CMD Accessry"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"
                        Exit Sub
                    End If

                    ' VAL=......
                    ' ***************
                    If line.Substring(22, 4) <> "VAL=" Then
                        DCC_Msg.errReason = "Field VAL missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If

                    ' The switch state is at columns 26 to 38, trimmed, for example a side plus On
                    ' or Off.
                    DCC_Msg.SwitchStatus = Trim(line.Substring(26, 13))

                    ' ACT=...
                    ' *******
                    If line.Substring(40, 4) <> "ACT=" Then
                        DCC_Msg.errReason = "Field ACT missing"
                        DCC_Msg.Opcode = DCCOpCode.Corrupted
                        DCC_Msg.OpcodeTxt = "Corrupted"

                        Exit Sub
                    End If

                    ' Takes up to three characters after "ACT=", never past the end of the line. A
                    ' 46-character line yields two characters, and a 44-character line yields "".
                    DCC_Msg.SwitchAct = Trim(line.Substring(44, Math.Min(3, line.Length - 44)))

                    Exit Sub

                Case Else
                    ' An unknown command keeps the Corrupted opcode, but its text "Other" tells it
                    ' apart from malformed lines.
                    DCC_Msg.Opcode = DCCOpCode.Corrupted
                    DCC_Msg.OpcodeTxt = "Other"
                    Exit Sub

            End Select

        Catch ex As Exception

            ' Any parse failure, such as a Substring past the end or a non-numeric CInt, lands
            ' here. errReason keeps any value set before the failure.
            DCC_Msg.Opcode = DCCOpCode.Corrupted
            DCC_Msg.OpcodeTxt = "Corrupted"

        End Try


    End Sub


    ''' <summary>
    ''' Sends the digit of each statistic group 1 to 8 whose row-0 description is "On". The replies
    ''' come back through SerialInput, and DecodeMsg's statistic branch stores them in DCCStat.
    ''' </summary>
    Public Shared Sub TimerEventStatistic(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)

        If DCCStat(1, 0).description = "On" Then DCCPort.WriteLine("1")
        If DCCStat(2, 0).description = "On" Then DCCPort.WriteLine("2")
        If DCCStat(3, 0).description = "On" Then DCCPort.WriteLine("3")
        If DCCStat(4, 0).description = "On" Then DCCPort.WriteLine("4")
        If DCCStat(5, 0).description = "On" Then DCCPort.WriteLine("5")
        If DCCStat(6, 0).description = "On" Then DCCPort.WriteLine("6")
        If DCCStat(7, 0).description = "On" Then DCCPort.WriteLine("7")
        If DCCStat(8, 0).description = "On" Then DCCPort.WriteLine("8")

        ' Shows the time the polls were sent, not the time the replies arrived.
        frmDCCStatMask.StatusBarViewer.Panels(2).Text = "Last Refresh: " & getTime()


    End Sub

    Public Shared Sub TimerEventVoltage(ByVal myLoadLoconet As Object, ByVal myEventArgs As EventArgs)

        ' Requests a voltage reading. The reply is the 14-character " TV=" line that DecodeMsg
        ' shows on the status bars.
        DCCPort.WriteLine("Q")

    End Sub

    ''' <summary>
    ''' Marks one form closed and stops what only that form needs. When neither form remains, it
    ''' stops the voltage timer, discards pending input, detaches SerialInput and clears the
    ''' connected flag. The port itself stays open; the next DccOpen closes it before reopening.
    ''' </summary>
    Public Shared Sub DCCClose(ByRef action As String)
        Select Case (action)

            Case "Viewer"
                DCC_Viewer = False
                ' "S" stops the running message output, the same command DccOpen sends before
                ' asking for the version.
                If DCCPort.IsOpen Then DCCPort.WriteLine("S")

            Case "Statistic"
                DCC_Statistic = False
                myTimer_Stat.Stop()
                myTimer_Stat.Enabled = False
                RemoveHandler myTimer_Stat.Tick, AddressOf TimerEventStatistic

        End Select

        If DCC_Viewer = False And DCC_Statistic = False And DCC_Connected = True Then
            If DCCVoltageRefreshActive = True Then
                myTimer_Voltage.Enabled = False
                myTimer_Voltage.Stop()
                RemoveHandler myTimer_Voltage.Tick, AddressOf TimerEventVoltage
            End If
            ' Discards pending input before detaching the handler, so stale text is not parsed
            ' after a later reopen.
            DCCPort.DiscardInBuffer()
            RemoveHandler DCCPort.DataReceived, AddressOf SerialInput
            DCC_Connected = False
        End If

    End Sub


#Region "DLL - Sleep"

    ''' <summary>
    ''' Blocks the calling thread for the given milliseconds. DccOpen uses it for its 100 ms pause
    ''' before discarding input.
    ''' </summary>
    Private Shared Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region


End Class

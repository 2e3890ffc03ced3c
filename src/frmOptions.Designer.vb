Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControlOptions As System.Windows.Forms.TabControl
    Friend WithEvents TabPageLoconet As System.Windows.Forms.TabPage
    Friend WithEvents TabPageStartup As System.Windows.Forms.TabPage
    Friend WithEvents TabPageDCC As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSensor As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxLoconet As System.Windows.Forms.GroupBox
    Friend WithEvents LabelComPort As System.Windows.Forms.Label
    Friend WithEvents ComboBoxComPort As System.Windows.Forms.ComboBox
    Friend WithEvents LabelBaudRate As System.Windows.Forms.Label
    Friend WithEvents ComboBoxBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxLogging As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxLogLoconet As System.Windows.Forms.CheckBox
    Friend WithEvents LabelLogFilename As System.Windows.Forms.Label
    Friend WithEvents TextBoxLogFilename As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxLogAddDate As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxLogExtended As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxOther As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxSlotLocoId As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHiddenFeatures As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxStartup As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAutoLoconetViewer As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoBDL As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoSlot As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoTurnoutChecker As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoHWSettings As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCViewerStartup As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStatisticStartup As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxModule As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAutoHWDetection As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDetectionTime As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownDetectionTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxDS64RoutesRead As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDCC As System.Windows.Forms.GroupBox
    Friend WithEvents LabelDCCComPort As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDCCComPort As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDCCBaudRate As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDCCBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDCCRefreshStatistic As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownDCCRefreshStatistic As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxDCCRefreshVoltageActive As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDownDCCRefreshVoltage As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxDCCIdleMsg As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxDCCStat As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxDCCStat1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDCCStat8 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxAutoUpdateScreen As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDownAutoUpdateScreenInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxUpdateMessage As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoUpdateLocoBufferCounter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxTransmit As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonTransmittNormal As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTransmittPriority As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxMessage As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonSwitchMsg As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownSwitchNr As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButtonSpeedMsg As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownSlotNr As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButtonIntMsg As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownIntNr As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelRestart As System.Windows.Forms.Label
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControlOptions = New System.Windows.Forms.TabControl
        Me.TabPageLoconet = New System.Windows.Forms.TabPage
        Me.TabPageStartup = New System.Windows.Forms.TabPage
        Me.TabPageDCC = New System.Windows.Forms.TabPage
        Me.TabPageSensor = New System.Windows.Forms.TabPage
        Me.GroupBoxLoconet = New System.Windows.Forms.GroupBox
        Me.LabelComPort = New System.Windows.Forms.Label
        Me.ComboBoxComPort = New System.Windows.Forms.ComboBox
        Me.LabelBaudRate = New System.Windows.Forms.Label
        Me.ComboBoxBaudRate = New System.Windows.Forms.ComboBox
        Me.GroupBoxLogging = New System.Windows.Forms.GroupBox
        Me.CheckBoxLogLoconet = New System.Windows.Forms.CheckBox
        Me.LabelLogFilename = New System.Windows.Forms.Label
        Me.TextBoxLogFilename = New System.Windows.Forms.TextBox
        Me.CheckBoxLogAddDate = New System.Windows.Forms.CheckBox
        Me.CheckBoxLogExtended = New System.Windows.Forms.CheckBox
        Me.GroupBoxOther = New System.Windows.Forms.GroupBox
        Me.CheckBoxSlotLocoId = New System.Windows.Forms.CheckBox
        Me.CheckBoxHiddenFeatures = New System.Windows.Forms.CheckBox
        Me.GroupBoxStartup = New System.Windows.Forms.GroupBox
        Me.CheckBoxAutoLoconetViewer = New System.Windows.Forms.CheckBox
        Me.CheckBoxAutoBDL = New System.Windows.Forms.CheckBox
        Me.CheckBoxAutoSlot = New System.Windows.Forms.CheckBox
        Me.CheckBoxAutoTurnoutChecker = New System.Windows.Forms.CheckBox
        Me.CheckBoxAutoHWSettings = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCViewerStartup = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStatisticStartup = New System.Windows.Forms.CheckBox
        Me.GroupBoxModule = New System.Windows.Forms.GroupBox
        Me.CheckBoxAutoHWDetection = New System.Windows.Forms.CheckBox
        Me.LabelDetectionTime = New System.Windows.Forms.Label
        Me.NumericUpDownDetectionTime = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxDS64RoutesRead = New System.Windows.Forms.CheckBox
        Me.GroupBoxDCC = New System.Windows.Forms.GroupBox
        Me.LabelDCCComPort = New System.Windows.Forms.Label
        Me.ComboBoxDCCComPort = New System.Windows.Forms.ComboBox
        Me.LabelDCCBaudRate = New System.Windows.Forms.Label
        Me.ComboBoxDCCBaudRate = New System.Windows.Forms.ComboBox
        Me.LabelDCCRefreshStatistic = New System.Windows.Forms.Label
        Me.NumericUpDownDCCRefreshStatistic = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxDCCRefreshVoltageActive = New System.Windows.Forms.CheckBox
        Me.NumericUpDownDCCRefreshVoltage = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxDCCIdleMsg = New System.Windows.Forms.CheckBox
        Me.GroupBoxDCCStat = New System.Windows.Forms.GroupBox
        Me.CheckBoxDCCStat1 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat3 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat4 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat5 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat6 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat7 = New System.Windows.Forms.CheckBox
        Me.CheckBoxDCCStat8 = New System.Windows.Forms.CheckBox
        Me.GroupBoxSensor = New System.Windows.Forms.GroupBox
        Me.CheckBoxAutoUpdateScreen = New System.Windows.Forms.CheckBox
        Me.NumericUpDownAutoUpdateScreenInterval = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxUpdateMessage = New System.Windows.Forms.CheckBox
        Me.CheckBoxAutoUpdateLocoBufferCounter = New System.Windows.Forms.CheckBox
        Me.GroupBoxTransmit = New System.Windows.Forms.GroupBox
        Me.RadioButtonTransmittNormal = New System.Windows.Forms.RadioButton
        Me.RadioButtonTransmittPriority = New System.Windows.Forms.RadioButton
        Me.GroupBoxMessage = New System.Windows.Forms.GroupBox
        Me.RadioButtonSwitchMsg = New System.Windows.Forms.RadioButton
        Me.NumericUpDownSwitchNr = New System.Windows.Forms.NumericUpDown
        Me.RadioButtonSpeedMsg = New System.Windows.Forms.RadioButton
        Me.NumericUpDownSlotNr = New System.Windows.Forms.NumericUpDown
        Me.RadioButtonIntMsg = New System.Windows.Forms.RadioButton
        Me.NumericUpDownIntNr = New System.Windows.Forms.NumericUpDown
        Me.LabelRestart = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.TabControlOptions.SuspendLayout()
        Me.TabPageLoconet.SuspendLayout()
        Me.TabPageStartup.SuspendLayout()
        Me.TabPageDCC.SuspendLayout()
        Me.TabPageSensor.SuspendLayout()
        Me.GroupBoxLoconet.SuspendLayout()
        Me.GroupBoxLogging.SuspendLayout()
        Me.GroupBoxOther.SuspendLayout()
        Me.GroupBoxStartup.SuspendLayout()
        Me.GroupBoxModule.SuspendLayout()
        Me.GroupBoxDCC.SuspendLayout()
        Me.GroupBoxDCCStat.SuspendLayout()
        Me.GroupBoxSensor.SuspendLayout()
        Me.GroupBoxTransmit.SuspendLayout()
        Me.GroupBoxMessage.SuspendLayout()
        CType(Me.NumericUpDownDetectionTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDCCRefreshStatistic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownDCCRefreshVoltage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownAutoUpdateScreenInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSwitchNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownSlotNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownIntNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlOptions
        '
        Me.TabControlOptions.Controls.Add(Me.TabPageLoconet)
        Me.TabControlOptions.Controls.Add(Me.TabPageStartup)
        Me.TabControlOptions.Controls.Add(Me.TabPageDCC)
        Me.TabControlOptions.Controls.Add(Me.TabPageSensor)
        Me.TabControlOptions.Location = New System.Drawing.Point(4, 4)
        Me.TabControlOptions.Name = "TabControlOptions"
        Me.TabControlOptions.Size = New System.Drawing.Size(440, 336)
        Me.TabControlOptions.SelectedIndex = 0
        Me.TabControlOptions.TabIndex = 0
        '
        'TabPageLoconet
        '
        Me.TabPageLoconet.Controls.Add(Me.GroupBoxLoconet)
        Me.TabPageLoconet.Controls.Add(Me.GroupBoxLogging)
        Me.TabPageLoconet.Controls.Add(Me.GroupBoxOther)
        Me.TabPageLoconet.Name = "TabPageLoconet"
        Me.TabPageLoconet.Size = New System.Drawing.Size(432, 310)
        Me.TabPageLoconet.TabIndex = 1
        Me.TabPageLoconet.Text = "Loconet"
        '
        'TabPageStartup
        '
        Me.TabPageStartup.Controls.Add(Me.GroupBoxStartup)
        Me.TabPageStartup.Controls.Add(Me.GroupBoxModule)
        Me.TabPageStartup.Name = "TabPageStartup"
        Me.TabPageStartup.Size = New System.Drawing.Size(432, 310)
        Me.TabPageStartup.TabIndex = 2
        Me.TabPageStartup.Text = "Start-up"
        '
        'TabPageDCC
        '
        Me.TabPageDCC.Controls.Add(Me.GroupBoxDCC)
        Me.TabPageDCC.Controls.Add(Me.GroupBoxDCCStat)
        Me.TabPageDCC.Name = "TabPageDCC"
        Me.TabPageDCC.Size = New System.Drawing.Size(432, 310)
        Me.TabPageDCC.TabIndex = 3
        Me.TabPageDCC.Text = "DCC Pocket Tester"
        '
        'TabPageSensor
        '
        Me.TabPageSensor.Controls.Add(Me.GroupBoxSensor)
        Me.TabPageSensor.Controls.Add(Me.GroupBoxTransmit)
        Me.TabPageSensor.Controls.Add(Me.GroupBoxMessage)
        Me.TabPageSensor.Name = "TabPageSensor"
        Me.TabPageSensor.Size = New System.Drawing.Size(432, 310)
        Me.TabPageSensor.TabIndex = 4
        Me.TabPageSensor.Text = "Sensor Viewer"
        '
        'GroupBoxLoconet
        '
        Me.GroupBoxLoconet.Controls.Add(Me.LabelComPort)
        Me.GroupBoxLoconet.Controls.Add(Me.ComboBoxComPort)
        Me.GroupBoxLoconet.Controls.Add(Me.LabelBaudRate)
        Me.GroupBoxLoconet.Controls.Add(Me.ComboBoxBaudRate)
        Me.GroupBoxLoconet.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxLoconet.Name = "GroupBoxLoconet"
        Me.GroupBoxLoconet.Size = New System.Drawing.Size(416, 80)
        Me.GroupBoxLoconet.TabIndex = 5
        Me.GroupBoxLoconet.Text = "Loconet interface"
        '
        'LabelComPort
        '
        Me.LabelComPort.Location = New System.Drawing.Point(12, 23)
        Me.LabelComPort.Name = "LabelComPort"
        Me.LabelComPort.Size = New System.Drawing.Size(140, 16)
        Me.LabelComPort.TabIndex = 6
        Me.LabelComPort.Text = "Port:"
        '
        'ComboBoxComPort
        '
        Me.ComboBoxComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxComPort.Items.AddRange(New Object() {"NotConnected", "COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8"})
        Me.ComboBoxComPort.Location = New System.Drawing.Point(160, 20)
        Me.ComboBoxComPort.Name = "ComboBoxComPort"
        Me.ComboBoxComPort.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxComPort.TabIndex = 7
        '
        'LabelBaudRate
        '
        Me.LabelBaudRate.Location = New System.Drawing.Point(12, 51)
        Me.LabelBaudRate.Name = "LabelBaudRate"
        Me.LabelBaudRate.Size = New System.Drawing.Size(140, 16)
        Me.LabelBaudRate.TabIndex = 8
        Me.LabelBaudRate.Text = "Interface / baud rate:"
        '
        'ComboBoxBaudRate
        '
        Me.ComboBoxBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBaudRate.Items.AddRange(New Object() {"LocoBuffer_57600", "LocoBuffer_19200", "MS100_16457"})
        Me.ComboBoxBaudRate.Location = New System.Drawing.Point(160, 48)
        Me.ComboBoxBaudRate.Name = "ComboBoxBaudRate"
        Me.ComboBoxBaudRate.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxBaudRate.TabIndex = 9
        '
        'GroupBoxLogging
        '
        Me.GroupBoxLogging.Controls.Add(Me.CheckBoxLogLoconet)
        Me.GroupBoxLogging.Controls.Add(Me.LabelLogFilename)
        Me.GroupBoxLogging.Controls.Add(Me.TextBoxLogFilename)
        Me.GroupBoxLogging.Controls.Add(Me.CheckBoxLogAddDate)
        Me.GroupBoxLogging.Controls.Add(Me.CheckBoxLogExtended)
        Me.GroupBoxLogging.Location = New System.Drawing.Point(8, 96)
        Me.GroupBoxLogging.Name = "GroupBoxLogging"
        Me.GroupBoxLogging.Size = New System.Drawing.Size(416, 122)
        Me.GroupBoxLogging.TabIndex = 10
        Me.GroupBoxLogging.Text = "Logging"
        '
        'CheckBoxLogLoconet
        '
        Me.CheckBoxLogLoconet.Location = New System.Drawing.Point(12, 20)
        Me.CheckBoxLogLoconet.Name = "CheckBoxLogLoconet"
        Me.CheckBoxLogLoconet.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxLogLoconet.TabIndex = 11
        Me.CheckBoxLogLoconet.Text = "Log Loconet messages from the start"
        '
        'LabelLogFilename
        '
        Me.LabelLogFilename.Location = New System.Drawing.Point(12, 47)
        Me.LabelLogFilename.Name = "LabelLogFilename"
        Me.LabelLogFilename.Size = New System.Drawing.Size(70, 16)
        Me.LabelLogFilename.TabIndex = 12
        Me.LabelLogFilename.Text = "Log file:"
        '
        'TextBoxLogFilename
        '
        Me.TextBoxLogFilename.Location = New System.Drawing.Point(88, 44)
        Me.TextBoxLogFilename.Name = "TextBoxLogFilename"
        Me.TextBoxLogFilename.Size = New System.Drawing.Size(316, 20)
        Me.TextBoxLogFilename.TabIndex = 13
        '
        'CheckBoxLogAddDate
        '
        Me.CheckBoxLogAddDate.Location = New System.Drawing.Point(12, 70)
        Me.CheckBoxLogAddDate.Name = "CheckBoxLogAddDate"
        Me.CheckBoxLogAddDate.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxLogAddDate.TabIndex = 14
        Me.CheckBoxLogAddDate.Text = "Add date and time to the file name"
        '
        'CheckBoxLogExtended
        '
        Me.CheckBoxLogExtended.Location = New System.Drawing.Point(12, 94)
        Me.CheckBoxLogExtended.Name = "CheckBoxLogExtended"
        Me.CheckBoxLogExtended.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxLogExtended.TabIndex = 15
        Me.CheckBoxLogExtended.Text = "Extended logging"
        '
        'GroupBoxOther
        '
        Me.GroupBoxOther.Controls.Add(Me.CheckBoxSlotLocoId)
        Me.GroupBoxOther.Controls.Add(Me.CheckBoxHiddenFeatures)
        Me.GroupBoxOther.Location = New System.Drawing.Point(8, 226)
        Me.GroupBoxOther.Name = "GroupBoxOther"
        Me.GroupBoxOther.Size = New System.Drawing.Size(416, 72)
        Me.GroupBoxOther.TabIndex = 16
        Me.GroupBoxOther.Text = "Other"
        '
        'CheckBoxSlotLocoId
        '
        Me.CheckBoxSlotLocoId.Location = New System.Drawing.Point(12, 20)
        Me.CheckBoxSlotLocoId.Name = "CheckBoxSlotLocoId"
        Me.CheckBoxSlotLocoId.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxSlotLocoId.TabIndex = 17
        Me.CheckBoxSlotLocoId.Text = "Show the ALM id before the loco name"
        '
        'CheckBoxHiddenFeatures
        '
        Me.CheckBoxHiddenFeatures.Location = New System.Drawing.Point(12, 44)
        Me.CheckBoxHiddenFeatures.Name = "CheckBoxHiddenFeatures"
        Me.CheckBoxHiddenFeatures.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxHiddenFeatures.TabIndex = 18
        Me.CheckBoxHiddenFeatures.Text = "Hidden features"
        '
        'GroupBoxStartup
        '
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxAutoLoconetViewer)
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxAutoBDL)
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxAutoSlot)
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxAutoTurnoutChecker)
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxAutoHWSettings)
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxDCCViewerStartup)
        Me.GroupBoxStartup.Controls.Add(Me.CheckBoxDCCStatisticStartup)
        Me.GroupBoxStartup.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxStartup.Name = "GroupBoxStartup"
        Me.GroupBoxStartup.Size = New System.Drawing.Size(416, 190)
        Me.GroupBoxStartup.TabIndex = 19
        Me.GroupBoxStartup.Text = "Open at start"
        '
        'CheckBoxAutoLoconetViewer
        '
        Me.CheckBoxAutoLoconetViewer.Location = New System.Drawing.Point(12, 20)
        Me.CheckBoxAutoLoconetViewer.Name = "CheckBoxAutoLoconetViewer"
        Me.CheckBoxAutoLoconetViewer.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoLoconetViewer.TabIndex = 20
        Me.CheckBoxAutoLoconetViewer.Text = "Loconet Viewer"
        '
        'CheckBoxAutoBDL
        '
        Me.CheckBoxAutoBDL.Location = New System.Drawing.Point(12, 44)
        Me.CheckBoxAutoBDL.Name = "CheckBoxAutoBDL"
        Me.CheckBoxAutoBDL.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoBDL.TabIndex = 21
        Me.CheckBoxAutoBDL.Text = "Sensor && Transponding Viewer"
        '
        'CheckBoxAutoSlot
        '
        Me.CheckBoxAutoSlot.Location = New System.Drawing.Point(12, 68)
        Me.CheckBoxAutoSlot.Name = "CheckBoxAutoSlot"
        Me.CheckBoxAutoSlot.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoSlot.TabIndex = 22
        Me.CheckBoxAutoSlot.Text = "Slot Monitor"
        '
        'CheckBoxAutoTurnoutChecker
        '
        Me.CheckBoxAutoTurnoutChecker.Location = New System.Drawing.Point(12, 92)
        Me.CheckBoxAutoTurnoutChecker.Name = "CheckBoxAutoTurnoutChecker"
        Me.CheckBoxAutoTurnoutChecker.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoTurnoutChecker.TabIndex = 23
        Me.CheckBoxAutoTurnoutChecker.Text = "Turnout Checker"
        '
        'CheckBoxAutoHWSettings
        '
        Me.CheckBoxAutoHWSettings.Location = New System.Drawing.Point(12, 116)
        Me.CheckBoxAutoHWSettings.Name = "CheckBoxAutoHWSettings"
        Me.CheckBoxAutoHWSettings.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoHWSettings.TabIndex = 24
        Me.CheckBoxAutoHWSettings.Text = "Module Configuration (All)"
        '
        'CheckBoxDCCViewerStartup
        '
        Me.CheckBoxDCCViewerStartup.Location = New System.Drawing.Point(12, 140)
        Me.CheckBoxDCCViewerStartup.Name = "CheckBoxDCCViewerStartup"
        Me.CheckBoxDCCViewerStartup.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxDCCViewerStartup.TabIndex = 25
        Me.CheckBoxDCCViewerStartup.Text = "DCC Viewer"
        '
        'CheckBoxDCCStatisticStartup
        '
        Me.CheckBoxDCCStatisticStartup.Location = New System.Drawing.Point(12, 164)
        Me.CheckBoxDCCStatisticStartup.Name = "CheckBoxDCCStatisticStartup"
        Me.CheckBoxDCCStatisticStartup.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxDCCStatisticStartup.TabIndex = 26
        Me.CheckBoxDCCStatisticStartup.Text = "DCC Statistic"
        '
        'GroupBoxModule
        '
        Me.GroupBoxModule.Controls.Add(Me.CheckBoxAutoHWDetection)
        Me.GroupBoxModule.Controls.Add(Me.LabelDetectionTime)
        Me.GroupBoxModule.Controls.Add(Me.NumericUpDownDetectionTime)
        Me.GroupBoxModule.Controls.Add(Me.CheckBoxDS64RoutesRead)
        Me.GroupBoxModule.Location = New System.Drawing.Point(8, 204)
        Me.GroupBoxModule.Name = "GroupBoxModule"
        Me.GroupBoxModule.Size = New System.Drawing.Size(416, 94)
        Me.GroupBoxModule.TabIndex = 27
        Me.GroupBoxModule.Text = "Module Configuration"
        '
        'CheckBoxAutoHWDetection
        '
        Me.CheckBoxAutoHWDetection.Location = New System.Drawing.Point(12, 20)
        Me.CheckBoxAutoHWDetection.Name = "CheckBoxAutoHWDetection"
        Me.CheckBoxAutoHWDetection.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoHWDetection.TabIndex = 28
        Me.CheckBoxAutoHWDetection.Text = "Detect the modules automatically"
        '
        'LabelDetectionTime
        '
        Me.LabelDetectionTime.Location = New System.Drawing.Point(12, 47)
        Me.LabelDetectionTime.Name = "LabelDetectionTime"
        Me.LabelDetectionTime.Size = New System.Drawing.Size(140, 16)
        Me.LabelDetectionTime.TabIndex = 29
        Me.LabelDetectionTime.Text = "Detection time (s):"
        '
        'NumericUpDownDetectionTime
        '
        Me.NumericUpDownDetectionTime.Location = New System.Drawing.Point(160, 44)
        Me.NumericUpDownDetectionTime.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.NumericUpDownDetectionTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDetectionTime.Name = "NumericUpDownDetectionTime"
        Me.NumericUpDownDetectionTime.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownDetectionTime.TabIndex = 30
        Me.NumericUpDownDetectionTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBoxDS64RoutesRead
        '
        Me.CheckBoxDS64RoutesRead.Location = New System.Drawing.Point(12, 68)
        Me.CheckBoxDS64RoutesRead.Name = "CheckBoxDS64RoutesRead"
        Me.CheckBoxDS64RoutesRead.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxDS64RoutesRead.TabIndex = 31
        Me.CheckBoxDS64RoutesRead.Text = "Read the DS64 routes"
        '
        'GroupBoxDCC
        '
        Me.GroupBoxDCC.Controls.Add(Me.LabelDCCComPort)
        Me.GroupBoxDCC.Controls.Add(Me.ComboBoxDCCComPort)
        Me.GroupBoxDCC.Controls.Add(Me.LabelDCCBaudRate)
        Me.GroupBoxDCC.Controls.Add(Me.ComboBoxDCCBaudRate)
        Me.GroupBoxDCC.Controls.Add(Me.LabelDCCRefreshStatistic)
        Me.GroupBoxDCC.Controls.Add(Me.NumericUpDownDCCRefreshStatistic)
        Me.GroupBoxDCC.Controls.Add(Me.CheckBoxDCCRefreshVoltageActive)
        Me.GroupBoxDCC.Controls.Add(Me.NumericUpDownDCCRefreshVoltage)
        Me.GroupBoxDCC.Controls.Add(Me.CheckBoxDCCIdleMsg)
        Me.GroupBoxDCC.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxDCC.Name = "GroupBoxDCC"
        Me.GroupBoxDCC.Size = New System.Drawing.Size(416, 150)
        Me.GroupBoxDCC.TabIndex = 32
        Me.GroupBoxDCC.Text = "DCC Pocket Tester"
        '
        'LabelDCCComPort
        '
        Me.LabelDCCComPort.Location = New System.Drawing.Point(12, 23)
        Me.LabelDCCComPort.Name = "LabelDCCComPort"
        Me.LabelDCCComPort.Size = New System.Drawing.Size(180, 16)
        Me.LabelDCCComPort.TabIndex = 33
        Me.LabelDCCComPort.Text = "Port:"
        '
        'ComboBoxDCCComPort
        '
        Me.ComboBoxDCCComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDCCComPort.Items.AddRange(New Object() {"NotConnected", "COM1", "COM2", "COM3", "COM4", "COM5", "COM6", "COM7", "COM8"})
        Me.ComboBoxDCCComPort.Location = New System.Drawing.Point(200, 20)
        Me.ComboBoxDCCComPort.Name = "ComboBoxDCCComPort"
        Me.ComboBoxDCCComPort.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxDCCComPort.TabIndex = 34
        '
        'LabelDCCBaudRate
        '
        Me.LabelDCCBaudRate.Location = New System.Drawing.Point(12, 51)
        Me.LabelDCCBaudRate.Name = "LabelDCCBaudRate"
        Me.LabelDCCBaudRate.Size = New System.Drawing.Size(180, 16)
        Me.LabelDCCBaudRate.TabIndex = 35
        Me.LabelDCCBaudRate.Text = "Baud rate:"
        '
        'ComboBoxDCCBaudRate
        '
        Me.ComboBoxDCCBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDCCBaudRate.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.ComboBoxDCCBaudRate.Location = New System.Drawing.Point(200, 48)
        Me.ComboBoxDCCBaudRate.Name = "ComboBoxDCCBaudRate"
        Me.ComboBoxDCCBaudRate.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxDCCBaudRate.TabIndex = 36
        '
        'LabelDCCRefreshStatistic
        '
        Me.LabelDCCRefreshStatistic.Location = New System.Drawing.Point(12, 79)
        Me.LabelDCCRefreshStatistic.Name = "LabelDCCRefreshStatistic"
        Me.LabelDCCRefreshStatistic.Size = New System.Drawing.Size(180, 16)
        Me.LabelDCCRefreshStatistic.TabIndex = 37
        Me.LabelDCCRefreshStatistic.Text = "Statistic refresh (s):"
        '
        'NumericUpDownDCCRefreshStatistic
        '
        Me.NumericUpDownDCCRefreshStatistic.Location = New System.Drawing.Point(200, 76)
        Me.NumericUpDownDCCRefreshStatistic.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericUpDownDCCRefreshStatistic.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDCCRefreshStatistic.Name = "NumericUpDownDCCRefreshStatistic"
        Me.NumericUpDownDCCRefreshStatistic.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownDCCRefreshStatistic.TabIndex = 38
        Me.NumericUpDownDCCRefreshStatistic.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBoxDCCRefreshVoltageActive
        '
        Me.CheckBoxDCCRefreshVoltageActive.Location = New System.Drawing.Point(12, 100)
        Me.CheckBoxDCCRefreshVoltageActive.Name = "CheckBoxDCCRefreshVoltageActive"
        Me.CheckBoxDCCRefreshVoltageActive.Size = New System.Drawing.Size(186, 20)
        Me.CheckBoxDCCRefreshVoltageActive.TabIndex = 39
        Me.CheckBoxDCCRefreshVoltageActive.Text = "Refresh the voltage every (s):"
        '
        'NumericUpDownDCCRefreshVoltage
        '
        Me.NumericUpDownDCCRefreshVoltage.Location = New System.Drawing.Point(200, 100)
        Me.NumericUpDownDCCRefreshVoltage.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericUpDownDCCRefreshVoltage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownDCCRefreshVoltage.Name = "NumericUpDownDCCRefreshVoltage"
        Me.NumericUpDownDCCRefreshVoltage.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownDCCRefreshVoltage.TabIndex = 40
        Me.NumericUpDownDCCRefreshVoltage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBoxDCCIdleMsg
        '
        Me.CheckBoxDCCIdleMsg.Location = New System.Drawing.Point(12, 124)
        Me.CheckBoxDCCIdleMsg.Name = "CheckBoxDCCIdleMsg"
        Me.CheckBoxDCCIdleMsg.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxDCCIdleMsg.TabIndex = 41
        Me.CheckBoxDCCIdleMsg.Text = "Show idle messages in the DCC Viewer"
        '
        'GroupBoxDCCStat
        '
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat1)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat2)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat3)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat4)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat5)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat6)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat7)
        Me.GroupBoxDCCStat.Controls.Add(Me.CheckBoxDCCStat8)
        Me.GroupBoxDCCStat.Location = New System.Drawing.Point(8, 164)
        Me.GroupBoxDCCStat.Name = "GroupBoxDCCStat"
        Me.GroupBoxDCCStat.Size = New System.Drawing.Size(416, 134)
        Me.GroupBoxDCCStat.TabIndex = 42
        Me.GroupBoxDCCStat.Text = "Statistic groups polled"
        '
        'CheckBoxDCCStat1
        '
        Me.CheckBoxDCCStat1.Location = New System.Drawing.Point(12, 20)
        Me.CheckBoxDCCStat1.Name = "CheckBoxDCCStat1"
        Me.CheckBoxDCCStat1.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat1.TabIndex = 43
        Me.CheckBoxDCCStat1.Text = "Bit Statistics"
        '
        'CheckBoxDCCStat2
        '
        Me.CheckBoxDCCStat2.Location = New System.Drawing.Point(12, 46)
        Me.CheckBoxDCCStat2.Name = "CheckBoxDCCStat2"
        Me.CheckBoxDCCStat2.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat2.TabIndex = 44
        Me.CheckBoxDCCStat2.Text = "Preamble and Packet Summary"
        '
        'CheckBoxDCCStat3
        '
        Me.CheckBoxDCCStat3.Location = New System.Drawing.Point(12, 72)
        Me.CheckBoxDCCStat3.Name = "CheckBoxDCCStat3"
        Me.CheckBoxDCCStat3.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat3.TabIndex = 45
        Me.CheckBoxDCCStat3.Text = "Timing Statistics"
        '
        'CheckBoxDCCStat4
        '
        Me.CheckBoxDCCStat4.Location = New System.Drawing.Point(12, 98)
        Me.CheckBoxDCCStat4.Name = "CheckBoxDCCStat4"
        Me.CheckBoxDCCStat4.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat4.TabIndex = 46
        Me.CheckBoxDCCStat4.Text = "Packet Length Statistics"
        '
        'CheckBoxDCCStat5
        '
        Me.CheckBoxDCCStat5.Location = New System.Drawing.Point(212, 20)
        Me.CheckBoxDCCStat5.Name = "CheckBoxDCCStat5"
        Me.CheckBoxDCCStat5.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat5.TabIndex = 47
        Me.CheckBoxDCCStat5.Text = "Packet Error Statistics"
        '
        'CheckBoxDCCStat6
        '
        Me.CheckBoxDCCStat6.Location = New System.Drawing.Point(212, 46)
        Me.CheckBoxDCCStat6.Name = "CheckBoxDCCStat6"
        Me.CheckBoxDCCStat6.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat6.TabIndex = 48
        Me.CheckBoxDCCStat6.Text = "Address Summary Statistics"
        '
        'CheckBoxDCCStat7
        '
        Me.CheckBoxDCCStat7.Location = New System.Drawing.Point(212, 72)
        Me.CheckBoxDCCStat7.Name = "CheckBoxDCCStat7"
        Me.CheckBoxDCCStat7.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat7.TabIndex = 49
        Me.CheckBoxDCCStat7.Text = "Packet Type Statistics"
        '
        'CheckBoxDCCStat8
        '
        Me.CheckBoxDCCStat8.Location = New System.Drawing.Point(212, 98)
        Me.CheckBoxDCCStat8.Name = "CheckBoxDCCStat8"
        Me.CheckBoxDCCStat8.Size = New System.Drawing.Size(195, 20)
        Me.CheckBoxDCCStat8.TabIndex = 50
        Me.CheckBoxDCCStat8.Text = "Bit Timing Statistics"
        '
        'GroupBoxSensor
        '
        Me.GroupBoxSensor.Controls.Add(Me.CheckBoxAutoUpdateScreen)
        Me.GroupBoxSensor.Controls.Add(Me.NumericUpDownAutoUpdateScreenInterval)
        Me.GroupBoxSensor.Controls.Add(Me.CheckBoxUpdateMessage)
        Me.GroupBoxSensor.Controls.Add(Me.CheckBoxAutoUpdateLocoBufferCounter)
        Me.GroupBoxSensor.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxSensor.Name = "GroupBoxSensor"
        Me.GroupBoxSensor.Size = New System.Drawing.Size(416, 100)
        Me.GroupBoxSensor.TabIndex = 51
        Me.GroupBoxSensor.Text = "Screen update"
        '
        'CheckBoxAutoUpdateScreen
        '
        Me.CheckBoxAutoUpdateScreen.Location = New System.Drawing.Point(12, 20)
        Me.CheckBoxAutoUpdateScreen.Name = "CheckBoxAutoUpdateScreen"
        Me.CheckBoxAutoUpdateScreen.Size = New System.Drawing.Size(250, 20)
        Me.CheckBoxAutoUpdateScreen.TabIndex = 52
        Me.CheckBoxAutoUpdateScreen.Text = "Refresh the grid automatically every (s):"
        '
        'NumericUpDownAutoUpdateScreenInterval
        '
        Me.NumericUpDownAutoUpdateScreenInterval.Location = New System.Drawing.Point(270, 20)
        Me.NumericUpDownAutoUpdateScreenInterval.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumericUpDownAutoUpdateScreenInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownAutoUpdateScreenInterval.Name = "NumericUpDownAutoUpdateScreenInterval"
        Me.NumericUpDownAutoUpdateScreenInterval.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownAutoUpdateScreenInterval.TabIndex = 53
        Me.NumericUpDownAutoUpdateScreenInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBoxUpdateMessage
        '
        Me.CheckBoxUpdateMessage.Location = New System.Drawing.Point(12, 46)
        Me.CheckBoxUpdateMessage.Name = "CheckBoxUpdateMessage"
        Me.CheckBoxUpdateMessage.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxUpdateMessage.TabIndex = 54
        Me.CheckBoxUpdateMessage.Text = "Update the message list"
        '
        'CheckBoxAutoUpdateLocoBufferCounter
        '
        Me.CheckBoxAutoUpdateLocoBufferCounter.Location = New System.Drawing.Point(12, 72)
        Me.CheckBoxAutoUpdateLocoBufferCounter.Name = "CheckBoxAutoUpdateLocoBufferCounter"
        Me.CheckBoxAutoUpdateLocoBufferCounter.Size = New System.Drawing.Size(390, 20)
        Me.CheckBoxAutoUpdateLocoBufferCounter.TabIndex = 55
        Me.CheckBoxAutoUpdateLocoBufferCounter.Text = "Refresh the LocoBuffer counters automatically"
        '
        'GroupBoxTransmit
        '
        Me.GroupBoxTransmit.Controls.Add(Me.RadioButtonTransmittNormal)
        Me.GroupBoxTransmit.Controls.Add(Me.RadioButtonTransmittPriority)
        Me.GroupBoxTransmit.Location = New System.Drawing.Point(8, 114)
        Me.GroupBoxTransmit.Name = "GroupBoxTransmit"
        Me.GroupBoxTransmit.Size = New System.Drawing.Size(416, 50)
        Me.GroupBoxTransmit.TabIndex = 56
        Me.GroupBoxTransmit.Text = "Message generator: transmit"
        '
        'RadioButtonTransmittNormal
        '
        Me.RadioButtonTransmittNormal.Location = New System.Drawing.Point(12, 20)
        Me.RadioButtonTransmittNormal.Name = "RadioButtonTransmittNormal"
        Me.RadioButtonTransmittNormal.Size = New System.Drawing.Size(120, 20)
        Me.RadioButtonTransmittNormal.TabIndex = 57
        Me.RadioButtonTransmittNormal.Text = "Normal"
        '
        'RadioButtonTransmittPriority
        '
        Me.RadioButtonTransmittPriority.Location = New System.Drawing.Point(140, 20)
        Me.RadioButtonTransmittPriority.Name = "RadioButtonTransmittPriority"
        Me.RadioButtonTransmittPriority.Size = New System.Drawing.Size(120, 20)
        Me.RadioButtonTransmittPriority.TabIndex = 58
        Me.RadioButtonTransmittPriority.Text = "Priority"
        '
        'GroupBoxMessage
        '
        Me.GroupBoxMessage.Controls.Add(Me.RadioButtonSwitchMsg)
        Me.GroupBoxMessage.Controls.Add(Me.NumericUpDownSwitchNr)
        Me.GroupBoxMessage.Controls.Add(Me.RadioButtonSpeedMsg)
        Me.GroupBoxMessage.Controls.Add(Me.NumericUpDownSlotNr)
        Me.GroupBoxMessage.Controls.Add(Me.RadioButtonIntMsg)
        Me.GroupBoxMessage.Controls.Add(Me.NumericUpDownIntNr)
        Me.GroupBoxMessage.Location = New System.Drawing.Point(8, 170)
        Me.GroupBoxMessage.Name = "GroupBoxMessage"
        Me.GroupBoxMessage.Size = New System.Drawing.Size(416, 104)
        Me.GroupBoxMessage.TabIndex = 59
        Me.GroupBoxMessage.Text = "Message generator: message"
        '
        'RadioButtonSwitchMsg
        '
        Me.RadioButtonSwitchMsg.Location = New System.Drawing.Point(12, 20)
        Me.RadioButtonSwitchMsg.Name = "RadioButtonSwitchMsg"
        Me.RadioButtonSwitchMsg.Size = New System.Drawing.Size(250, 20)
        Me.RadioButtonSwitchMsg.TabIndex = 60
        Me.RadioButtonSwitchMsg.Text = "Switch message, switch number:"
        '
        'NumericUpDownSwitchNr
        '
        Me.NumericUpDownSwitchNr.Location = New System.Drawing.Point(270, 20)
        Me.NumericUpDownSwitchNr.Maximum = New Decimal(New Integer() {2048, 0, 0, 0})
        Me.NumericUpDownSwitchNr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownSwitchNr.Name = "NumericUpDownSwitchNr"
        Me.NumericUpDownSwitchNr.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownSwitchNr.TabIndex = 61
        Me.NumericUpDownSwitchNr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RadioButtonSpeedMsg
        '
        Me.RadioButtonSpeedMsg.Location = New System.Drawing.Point(12, 46)
        Me.RadioButtonSpeedMsg.Name = "RadioButtonSpeedMsg"
        Me.RadioButtonSpeedMsg.Size = New System.Drawing.Size(250, 20)
        Me.RadioButtonSpeedMsg.TabIndex = 62
        Me.RadioButtonSpeedMsg.Text = "Speed message, slot:"
        '
        'NumericUpDownSlotNr
        '
        Me.NumericUpDownSlotNr.Location = New System.Drawing.Point(270, 46)
        Me.NumericUpDownSlotNr.Maximum = New Decimal(New Integer() {119, 0, 0, 0})
        Me.NumericUpDownSlotNr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownSlotNr.Name = "NumericUpDownSlotNr"
        Me.NumericUpDownSlotNr.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownSlotNr.TabIndex = 63
        Me.NumericUpDownSlotNr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RadioButtonIntMsg
        '
        Me.RadioButtonIntMsg.Location = New System.Drawing.Point(12, 72)
        Me.RadioButtonIntMsg.Name = "RadioButtonIntMsg"
        Me.RadioButtonIntMsg.Size = New System.Drawing.Size(250, 20)
        Me.RadioButtonIntMsg.TabIndex = 64
        Me.RadioButtonIntMsg.Text = "Interrogate message, number:"
        '
        'NumericUpDownIntNr
        '
        Me.NumericUpDownIntNr.Location = New System.Drawing.Point(270, 72)
        Me.NumericUpDownIntNr.Maximum = New Decimal(New Integer() {2048, 0, 0, 0})
        Me.NumericUpDownIntNr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownIntNr.Name = "NumericUpDownIntNr"
        Me.NumericUpDownIntNr.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownIntNr.TabIndex = 65
        Me.NumericUpDownIntNr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelRestart
        '
        Me.LabelRestart.Location = New System.Drawing.Point(8, 344)
        Me.LabelRestart.Name = "LabelRestart"
        Me.LabelRestart.Size = New System.Drawing.Size(286, 48)
        Me.LabelRestart.TabIndex = 66
        Me.LabelRestart.Text = "Loconet, logging and start-up settings take effect at the next start of the program, the others when their window is next opened."
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(300, 360)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(66, 24)
        Me.ButtonOK.TabIndex = 67
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(374, 360)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(66, 24)
        Me.ButtonCancel.TabIndex = 68
        Me.ButtonCancel.Text = "Cancel"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(448, 396)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LabelRestart)
        Me.Controls.Add(Me.TabControlOptions)
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Options"
        CType(Me.NumericUpDownDetectionTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDCCRefreshStatistic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownDCCRefreshVoltage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownAutoUpdateScreenInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSwitchNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownSlotNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownIntNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlOptions.ResumeLayout(False)
        Me.TabPageLoconet.ResumeLayout(False)
        Me.TabPageStartup.ResumeLayout(False)
        Me.TabPageDCC.ResumeLayout(False)
        Me.TabPageSensor.ResumeLayout(False)
        Me.GroupBoxLoconet.ResumeLayout(False)
        Me.GroupBoxLogging.ResumeLayout(False)
        Me.GroupBoxOther.ResumeLayout(False)
        Me.GroupBoxStartup.ResumeLayout(False)
        Me.GroupBoxModule.ResumeLayout(False)
        Me.GroupBoxDCC.ResumeLayout(False)
        Me.GroupBoxDCCStat.ResumeLayout(False)
        Me.GroupBoxSensor.ResumeLayout(False)
        Me.GroupBoxTransmit.ResumeLayout(False)
        Me.GroupBoxMessage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

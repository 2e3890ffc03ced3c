Option Strict Off
Option Explicit On 
Imports RRAutoLib
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid
Partial Public Class frmBDL
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBDL))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.List = New C1.Win.C1List.C1List()
        Me.ContextMenuListBox = New System.Windows.Forms.ContextMenu()
        Me.MenuItemSaveLog = New System.Windows.Forms.MenuItem()
        Me.MenuItemClear = New System.Windows.Forms.MenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Grid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ButtonList = New System.Windows.Forms.Button()
        Me.NumericUpDownInterrogate = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxAutoReset = New System.Windows.Forms.CheckBox()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ThrowSwitch = New System.Windows.Forms.Button()
        Me.CloseSwitch = New System.Windows.Forms.Button()
        Me.SwitchNum = New System.Windows.Forms.TextBox()
        Me.PowerOff = New System.Windows.Forms.Button()
        Me.PowerOn = New System.Windows.Forms.Button()
        Me.Button_Reset_All = New System.Windows.Forms.Button()
        Me.Button_send_Interrogate = New System.Windows.Forms.Button()
        Me.Button_Reset_Counter = New System.Windows.Forms.Button()
        Me.Label_Green = New System.Windows.Forms.Label()
        Me.Label_Red = New System.Windows.Forms.Label()
        Me.Label_Blue = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButtonStopMsg = New System.Windows.Forms.RadioButton()
        Me.RadioButtonStartMsg = New System.Windows.Forms.RadioButton()
        Me.LabelSaturation = New System.Windows.Forms.Label()
        Me.TextBoxMsg_sec = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TextBoxBDL_Messages = New System.Windows.Forms.TextBox()
        Me.Label_BDL_Messages = New System.Windows.Forms.Label()
        Me.LabelUnknown_Status = New System.Windows.Forms.Label()
        Me.TextBoxUnknown_Status = New System.Windows.Forms.TextBox()
        Me.TextBoxse_Messages = New System.Windows.Forms.TextBox()
        Me.Labelse = New System.Windows.Forms.Label()
        Me.Button_Refresh_Grid = New System.Windows.Forms.Button()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxCorrupted = New System.Windows.Forms.TextBox()
        Me.ComboBoxDS = New System.Windows.Forms.ComboBox()
        Me.ButtonFreeze = New System.Windows.Forms.Button()
        Me.CheckBoxStop = New System.Windows.Forms.CheckBox()
        Me.TextBoxCollisons = New System.Windows.Forms.TextBox()
        Me.TextBoxBad_Frames = New System.Windows.Forms.TextBox()
        Me.Button_Update_Counter = New System.Windows.Forms.Button()
        Me.Label_Collisions = New System.Windows.Forms.Label()
        Me.Label_Bad = New System.Windows.Forms.Label()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.NumericUpDownInterrogate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Splitter4)
        Me.Panel1.Controls.Add(Me.List)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(816, 176)
        Me.Panel1.TabIndex = 0
        Me.Panel1.Visible = False
        '
        'Splitter4
        '
        Me.Splitter4.Location = New System.Drawing.Point(0, 0)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(3, 176)
        Me.Splitter4.TabIndex = 2
        Me.Splitter4.TabStop = False
        '
        'List
        '
        Me.List.AddItemSeparator = ";"c
        Me.List.AllowColMove = False
        Me.List.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.List.Caption = ""
        Me.List.CaptionHeight = 17
        Me.List.ColumnCaptionHeight = 17
        Me.List.ColumnFooterHeight = 17
        Me.List.ContextMenu = Me.ContextMenuListBox
        Me.List.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.List.DeadAreaBackColor = System.Drawing.SystemColors.ControlDark
        Me.List.ExtendRightColumn = True
        Me.List.Images.Add(CType(resources.GetObject("List.Images"), System.Drawing.Image))
        Me.List.ItemHeight = 15
        Me.List.Location = New System.Drawing.Point(8, 8)
        Me.List.MatchEntryTimeout = CType(2000, Long)
        Me.List.Name = "List"
        Me.List.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.List.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.List.Size = New System.Drawing.Size(800, 160)
        Me.List.TabIndex = 3
        Me.List.Visible = False
        Me.List.PropBag = resources.GetString("List.PropBag")
        '
        'ContextMenuListBox
        '
        Me.ContextMenuListBox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSaveLog, Me.MenuItemClear})
        '
        'MenuItemSaveLog
        '
        Me.MenuItemSaveLog.Index = 0
        Me.MenuItemSaveLog.Text = "Save Log"
        '
        'MenuItemClear
        '
        Me.MenuItemClear.Index = 1
        Me.MenuItemClear.Text = "Clear"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Splitter2)
        Me.Panel2.Controls.Add(Me.Grid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 176)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(816, 470)
        Me.Panel2.TabIndex = 1
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(0, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 470)
        Me.Splitter2.TabIndex = 29
        Me.Splitter2.TabStop = False
        '
        'Grid
        '
        Me.Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.Grid.AllowEditing = False
        Me.Grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnInfo = resources.GetString("Grid.ColumnInfo")
        Me.Grid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.Grid.Location = New System.Drawing.Point(8, 48)
        Me.Grid.Name = "Grid"
        Me.Grid.Rows.Count = 10
        Me.Grid.Rows.DefaultSize = 17
        Me.Grid.Size = New System.Drawing.Size(800, 416)
        Me.Grid.TabIndex = 30
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ButtonList)
        Me.Panel3.Controls.Add(Me.NumericUpDownInterrogate)
        Me.Panel3.Controls.Add(Me.CheckBoxAutoReset)
        Me.Panel3.Controls.Add(Me.Splitter3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.PowerOff)
        Me.Panel3.Controls.Add(Me.PowerOn)
        Me.Panel3.Controls.Add(Me.Button_Reset_All)
        Me.Panel3.Controls.Add(Me.Button_send_Interrogate)
        Me.Panel3.Controls.Add(Me.Button_Reset_Counter)
        Me.Panel3.Controls.Add(Me.Label_Green)
        Me.Panel3.Controls.Add(Me.Label_Red)
        Me.Panel3.Controls.Add(Me.Label_Blue)
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.GroupBox3)
        Me.Panel3.Controls.Add(Me.Button_Refresh_Grid)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(816, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(136, 646)
        Me.Panel3.TabIndex = 1
        '
        'ButtonList
        '
        Me.ButtonList.Location = New System.Drawing.Point(16, 616)
        Me.ButtonList.Name = "ButtonList"
        Me.ButtonList.Size = New System.Drawing.Size(112, 23)
        Me.ButtonList.TabIndex = 82
        Me.ButtonList.Text = "No detail Msg"
        '
        'NumericUpDownInterrogate
        '
        Me.NumericUpDownInterrogate.Location = New System.Drawing.Point(16, 552)
        Me.NumericUpDownInterrogate.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDownInterrogate.Name = "NumericUpDownInterrogate"
        Me.NumericUpDownInterrogate.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDownInterrogate.TabIndex = 80
        '
        'CheckBoxAutoReset
        '
        Me.CheckBoxAutoReset.Location = New System.Drawing.Point(80, 472)
        Me.CheckBoxAutoReset.Name = "CheckBoxAutoReset"
        Me.CheckBoxAutoReset.Size = New System.Drawing.Size(104, 24)
        Me.CheckBoxAutoReset.TabIndex = 78
        Me.CheckBoxAutoReset.Text = "Auto R"
        '
        'Splitter3
        '
        Me.Splitter3.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Splitter3.Cursor = System.Windows.Forms.Cursors.No
        Me.Splitter3.Enabled = False
        Me.Splitter3.Location = New System.Drawing.Point(0, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(2, 646)
        Me.Splitter3.TabIndex = 77
        Me.Splitter3.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(80, 528)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "Problem"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ThrowSwitch)
        Me.GroupBox1.Controls.Add(Me.CloseSwitch)
        Me.GroupBox1.Controls.Add(Me.SwitchNum)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 80)
        Me.GroupBox1.TabIndex = 69
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Switch"
        '
        'ThrowSwitch
        '
        Me.ThrowSwitch.Location = New System.Drawing.Point(72, 48)
        Me.ThrowSwitch.Name = "ThrowSwitch"
        Me.ThrowSwitch.Size = New System.Drawing.Size(48, 24)
        Me.ThrowSwitch.TabIndex = 4
        Me.ThrowSwitch.Text = "Throw"
        '
        'CloseSwitch
        '
        Me.CloseSwitch.Location = New System.Drawing.Point(8, 48)
        Me.CloseSwitch.Name = "CloseSwitch"
        Me.CloseSwitch.Size = New System.Drawing.Size(48, 24)
        Me.CloseSwitch.TabIndex = 3
        Me.CloseSwitch.Text = "Close"
        '
        'SwitchNum
        '
        Me.SwitchNum.Location = New System.Drawing.Point(16, 24)
        Me.SwitchNum.Name = "SwitchNum"
        Me.SwitchNum.Size = New System.Drawing.Size(32, 20)
        Me.SwitchNum.TabIndex = 0
        Me.SwitchNum.Text = "1"
        Me.SwitchNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PowerOff
        '
        Me.PowerOff.Location = New System.Drawing.Point(72, 8)
        Me.PowerOff.Name = "PowerOff"
        Me.PowerOff.Size = New System.Drawing.Size(56, 32)
        Me.PowerOff.TabIndex = 68
        Me.PowerOff.Text = "GPOFF"
        '
        'PowerOn
        '
        Me.PowerOn.Location = New System.Drawing.Point(8, 8)
        Me.PowerOn.Name = "PowerOn"
        Me.PowerOn.Size = New System.Drawing.Size(56, 32)
        Me.PowerOn.TabIndex = 67
        Me.PowerOn.Text = "GPON"
        '
        'Button_Reset_All
        '
        Me.Button_Reset_All.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Reset_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Reset_All.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Reset_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Reset_All.Location = New System.Drawing.Point(16, 472)
        Me.Button_Reset_All.Name = "Button_Reset_All"
        Me.Button_Reset_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Reset_All.Size = New System.Drawing.Size(56, 24)
        Me.Button_Reset_All.TabIndex = 66
        Me.Button_Reset_All.Text = "Reset All"
        Me.Button_Reset_All.UseVisualStyleBackColor = False
        '
        'Button_send_Interrogate
        '
        Me.Button_send_Interrogate.BackColor = System.Drawing.SystemColors.Control
        Me.Button_send_Interrogate.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_send_Interrogate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_send_Interrogate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_send_Interrogate.Location = New System.Drawing.Point(56, 552)
        Me.Button_send_Interrogate.Name = "Button_send_Interrogate"
        Me.Button_send_Interrogate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_send_Interrogate.Size = New System.Drawing.Size(72, 24)
        Me.Button_send_Interrogate.TabIndex = 62
        Me.Button_send_Interrogate.Text = "Interrogate"
        Me.Button_send_Interrogate.UseVisualStyleBackColor = False
        '
        'Button_Reset_Counter
        '
        Me.Button_Reset_Counter.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Reset_Counter.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Reset_Counter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Reset_Counter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Reset_Counter.Location = New System.Drawing.Point(16, 440)
        Me.Button_Reset_Counter.Name = "Button_Reset_Counter"
        Me.Button_Reset_Counter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Reset_Counter.Size = New System.Drawing.Size(112, 24)
        Me.Button_Reset_Counter.TabIndex = 61
        Me.Button_Reset_Counter.Text = "Reset Counter"
        Me.ToolTip.SetToolTip(Me.Button_Reset_Counter, "Reset of all counters")
        Me.Button_Reset_Counter.UseVisualStyleBackColor = False
        '
        'Label_Green
        '
        Me.Label_Green.BackColor = System.Drawing.Color.Green
        Me.Label_Green.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Green.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Green.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_Green.Location = New System.Drawing.Point(80, 504)
        Me.Label_Green.Name = "Label_Green"
        Me.Label_Green.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Green.Size = New System.Drawing.Size(48, 16)
        Me.Label_Green.TabIndex = 65
        Me.Label_Green.Text = "Free"
        '
        'Label_Red
        '
        Me.Label_Red.BackColor = System.Drawing.Color.Yellow
        Me.Label_Red.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Red.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Red.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_Red.Location = New System.Drawing.Point(16, 528)
        Me.Label_Red.Name = "Label_Red"
        Me.Label_Red.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Red.Size = New System.Drawing.Size(56, 16)
        Me.Label_Red.TabIndex = 64
        Me.Label_Red.Text = "Unknown"
        '
        'Label_Blue
        '
        Me.Label_Blue.BackColor = System.Drawing.Color.Red
        Me.Label_Blue.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Blue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Blue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_Blue.Location = New System.Drawing.Point(16, 504)
        Me.Label_Blue.Name = "Label_Blue"
        Me.Label_Blue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Blue.Size = New System.Drawing.Size(56, 16)
        Me.Label_Blue.TabIndex = 60
        Me.Label_Blue.Text = "Occupied"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButtonStopMsg)
        Me.GroupBox2.Controls.Add(Me.RadioButtonStartMsg)
        Me.GroupBox2.Controls.Add(Me.LabelSaturation)
        Me.GroupBox2.Controls.Add(Me.TextBoxMsg_sec)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 96)
        Me.GroupBox2.TabIndex = 74
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "send Msg"
        '
        'RadioButtonStopMsg
        '
        Me.RadioButtonStopMsg.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonStopMsg.Checked = True
        Me.RadioButtonStopMsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButtonStopMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonStopMsg.Location = New System.Drawing.Point(72, 16)
        Me.RadioButtonStopMsg.Name = "RadioButtonStopMsg"
        Me.RadioButtonStopMsg.Size = New System.Drawing.Size(48, 24)
        Me.RadioButtonStopMsg.TabIndex = 53
        Me.RadioButtonStopMsg.TabStop = True
        Me.RadioButtonStopMsg.Text = "Stop"
        Me.RadioButtonStopMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadioButtonStartMsg
        '
        Me.RadioButtonStartMsg.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonStartMsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButtonStartMsg.Location = New System.Drawing.Point(8, 16)
        Me.RadioButtonStartMsg.Name = "RadioButtonStartMsg"
        Me.RadioButtonStartMsg.Size = New System.Drawing.Size(48, 24)
        Me.RadioButtonStartMsg.TabIndex = 52
        Me.RadioButtonStartMsg.Text = "Start"
        Me.RadioButtonStartMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSaturation
        '
        Me.LabelSaturation.Location = New System.Drawing.Point(8, 40)
        Me.LabelSaturation.Name = "LabelSaturation"
        Me.LabelSaturation.Size = New System.Drawing.Size(88, 24)
        Me.LabelSaturation.TabIndex = 71
        Me.LabelSaturation.Text = "send #Msg/sec"
        Me.LabelSaturation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxMsg_sec
        '
        Me.TextBoxMsg_sec.Location = New System.Drawing.Point(16, 64)
        Me.TextBoxMsg_sec.Name = "TextBoxMsg_sec"
        Me.TextBoxMsg_sec.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxMsg_sec.TabIndex = 70
        Me.TextBoxMsg_sec.Text = "1"
        Me.TextBoxMsg_sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBoxBDL_Messages)
        Me.GroupBox3.Controls.Add(Me.Label_BDL_Messages)
        Me.GroupBox3.Controls.Add(Me.LabelUnknown_Status)
        Me.GroupBox3.Controls.Add(Me.TextBoxUnknown_Status)
        Me.GroupBox3.Controls.Add(Me.TextBoxse_Messages)
        Me.GroupBox3.Controls.Add(Me.Labelse)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 240)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(128, 192)
        Me.GroupBox3.TabIndex = 75
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Receive Msg"
        '
        'TextBoxBDL_Messages
        '
        Me.TextBoxBDL_Messages.AcceptsReturn = True
        Me.TextBoxBDL_Messages.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxBDL_Messages.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxBDL_Messages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxBDL_Messages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxBDL_Messages.Location = New System.Drawing.Point(16, 40)
        Me.TextBoxBDL_Messages.MaxLength = 0
        Me.TextBoxBDL_Messages.Name = "TextBoxBDL_Messages"
        Me.TextBoxBDL_Messages.ReadOnly = True
        Me.TextBoxBDL_Messages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxBDL_Messages.Size = New System.Drawing.Size(89, 20)
        Me.TextBoxBDL_Messages.TabIndex = 35
        Me.TextBoxBDL_Messages.TabStop = False
        Me.TextBoxBDL_Messages.Text = "0"
        Me.TextBoxBDL_Messages.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_BDL_Messages
        '
        Me.Label_BDL_Messages.BackColor = System.Drawing.SystemColors.Control
        Me.Label_BDL_Messages.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_BDL_Messages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_BDL_Messages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_BDL_Messages.Location = New System.Drawing.Point(16, 16)
        Me.Label_BDL_Messages.Name = "Label_BDL_Messages"
        Me.Label_BDL_Messages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_BDL_Messages.Size = New System.Drawing.Size(88, 17)
        Me.Label_BDL_Messages.TabIndex = 36
        Me.Label_BDL_Messages.Text = "#BDL Messages"
        Me.Label_BDL_Messages.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelUnknown_Status
        '
        Me.LabelUnknown_Status.BackColor = System.Drawing.SystemColors.Control
        Me.LabelUnknown_Status.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelUnknown_Status.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelUnknown_Status.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelUnknown_Status.Location = New System.Drawing.Point(16, 128)
        Me.LabelUnknown_Status.Name = "LabelUnknown_Status"
        Me.LabelUnknown_Status.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelUnknown_Status.Size = New System.Drawing.Size(89, 17)
        Me.LabelUnknown_Status.TabIndex = 46
        Me.LabelUnknown_Status.Text = "#Unknow Status"
        Me.LabelUnknown_Status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBoxUnknown_Status
        '
        Me.TextBoxUnknown_Status.AcceptsReturn = True
        Me.TextBoxUnknown_Status.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxUnknown_Status.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxUnknown_Status.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxUnknown_Status.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxUnknown_Status.Location = New System.Drawing.Point(16, 152)
        Me.TextBoxUnknown_Status.MaxLength = 0
        Me.TextBoxUnknown_Status.Name = "TextBoxUnknown_Status"
        Me.TextBoxUnknown_Status.ReadOnly = True
        Me.TextBoxUnknown_Status.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxUnknown_Status.Size = New System.Drawing.Size(89, 20)
        Me.TextBoxUnknown_Status.TabIndex = 45
        Me.TextBoxUnknown_Status.Text = "0"
        Me.TextBoxUnknown_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxse_Messages
        '
        Me.TextBoxse_Messages.AcceptsReturn = True
        Me.TextBoxse_Messages.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxse_Messages.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxse_Messages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxse_Messages.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxse_Messages.Location = New System.Drawing.Point(16, 96)
        Me.TextBoxse_Messages.MaxLength = 0
        Me.TextBoxse_Messages.Name = "TextBoxse_Messages"
        Me.TextBoxse_Messages.ReadOnly = True
        Me.TextBoxse_Messages.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxse_Messages.Size = New System.Drawing.Size(89, 20)
        Me.TextBoxse_Messages.TabIndex = 82
        Me.TextBoxse_Messages.TabStop = False
        Me.TextBoxse_Messages.Text = "0"
        Me.TextBoxse_Messages.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Labelse
        '
        Me.Labelse.BackColor = System.Drawing.SystemColors.Control
        Me.Labelse.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labelse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Labelse.Location = New System.Drawing.Point(16, 72)
        Me.Labelse.Name = "Labelse"
        Me.Labelse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labelse.Size = New System.Drawing.Size(88, 17)
        Me.Labelse.TabIndex = 81
        Me.Labelse.Text = "#SE Messages"
        Me.Labelse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button_Refresh_Grid
        '
        Me.Button_Refresh_Grid.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Refresh_Grid.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Refresh_Grid.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Refresh_Grid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Refresh_Grid.Location = New System.Drawing.Point(16, 584)
        Me.Button_Refresh_Grid.Name = "Button_Refresh_Grid"
        Me.Button_Refresh_Grid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Refresh_Grid.Size = New System.Drawing.Size(112, 24)
        Me.Button_Refresh_Grid.TabIndex = 59
        Me.Button_Refresh_Grid.Text = "Refresh Grid"
        Me.Button_Refresh_Grid.UseVisualStyleBackColor = False
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 176)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(816, 2)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        Me.Splitter1.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.TextBoxCorrupted)
        Me.Panel4.Controls.Add(Me.ComboBoxDS)
        Me.Panel4.Controls.Add(Me.ButtonFreeze)
        Me.Panel4.Controls.Add(Me.CheckBoxStop)
        Me.Panel4.Controls.Add(Me.TextBoxCollisons)
        Me.Panel4.Controls.Add(Me.TextBoxBad_Frames)
        Me.Panel4.Controls.Add(Me.Button_Update_Counter)
        Me.Panel4.Controls.Add(Me.Label_Collisions)
        Me.Panel4.Controls.Add(Me.Label_Bad)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 178)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(816, 40)
        Me.Panel4.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(368, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(64, 24)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "#Corrupted"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxCorrupted
        '
        Me.TextBoxCorrupted.AcceptsReturn = True
        Me.TextBoxCorrupted.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxCorrupted.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxCorrupted.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCorrupted.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxCorrupted.Location = New System.Drawing.Point(424, 8)
        Me.TextBoxCorrupted.MaxLength = 0
        Me.TextBoxCorrupted.Name = "TextBoxCorrupted"
        Me.TextBoxCorrupted.ReadOnly = True
        Me.TextBoxCorrupted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxCorrupted.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxCorrupted.TabIndex = 50
        Me.TextBoxCorrupted.Text = "0"
        Me.TextBoxCorrupted.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxDS
        '
        Me.ComboBoxDS.Items.AddRange(New Object() {"All", "BDL", "DS54", "DS64", "SIGM10"})
        Me.ComboBoxDS.Location = New System.Drawing.Point(728, 8)
        Me.ComboBoxDS.Name = "ComboBoxDS"
        Me.ComboBoxDS.Size = New System.Drawing.Size(80, 21)
        Me.ComboBoxDS.TabIndex = 48
        Me.ComboBoxDS.Text = "All"
        '
        'ButtonFreeze
        '
        Me.ButtonFreeze.AccessibleDescription = "t?"
        Me.ButtonFreeze.Location = New System.Drawing.Point(8, 8)
        Me.ButtonFreeze.Name = "ButtonFreeze"
        Me.ButtonFreeze.Size = New System.Drawing.Size(88, 24)
        Me.ButtonFreeze.TabIndex = 47
        Me.ButtonFreeze.Text = "Freez Upd"
        Me.ButtonFreeze.Visible = False
        '
        'CheckBoxStop
        '
        Me.CheckBoxStop.Checked = True
        Me.CheckBoxStop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStop.Location = New System.Drawing.Point(624, 8)
        Me.CheckBoxStop.Name = "CheckBoxStop"
        Me.CheckBoxStop.Size = New System.Drawing.Size(104, 24)
        Me.CheckBoxStop.TabIndex = 46
        Me.CheckBoxStop.Text = "Stop on Fail"
        Me.CheckBoxStop.Visible = False
        '
        'TextBoxCollisons
        '
        Me.TextBoxCollisons.AcceptsReturn = True
        Me.TextBoxCollisons.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxCollisons.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxCollisons.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCollisons.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxCollisons.Location = New System.Drawing.Point(320, 8)
        Me.TextBoxCollisons.MaxLength = 0
        Me.TextBoxCollisons.Name = "TextBoxCollisons"
        Me.TextBoxCollisons.ReadOnly = True
        Me.TextBoxCollisons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxCollisons.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxCollisons.TabIndex = 41
        Me.TextBoxCollisons.Text = "0"
        Me.TextBoxCollisons.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxBad_Frames
        '
        Me.TextBoxBad_Frames.AcceptsReturn = True
        Me.TextBoxBad_Frames.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxBad_Frames.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBoxBad_Frames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxBad_Frames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxBad_Frames.Location = New System.Drawing.Point(184, 8)
        Me.TextBoxBad_Frames.MaxLength = 0
        Me.TextBoxBad_Frames.Name = "TextBoxBad_Frames"
        Me.TextBoxBad_Frames.ReadOnly = True
        Me.TextBoxBad_Frames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBoxBad_Frames.Size = New System.Drawing.Size(48, 20)
        Me.TextBoxBad_Frames.TabIndex = 40
        Me.TextBoxBad_Frames.Text = "0"
        Me.TextBoxBad_Frames.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button_Update_Counter
        '
        Me.Button_Update_Counter.BackColor = System.Drawing.SystemColors.Control
        Me.Button_Update_Counter.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_Update_Counter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Update_Counter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_Update_Counter.Location = New System.Drawing.Point(480, 8)
        Me.Button_Update_Counter.Name = "Button_Update_Counter"
        Me.Button_Update_Counter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_Update_Counter.Size = New System.Drawing.Size(144, 24)
        Me.Button_Update_Counter.TabIndex = 42
        Me.Button_Update_Counter.Text = "Upd Locobuffer Counters"
        Me.Button_Update_Counter.UseVisualStyleBackColor = False
        '
        'Label_Collisions
        '
        Me.Label_Collisions.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Collisions.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Collisions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Collisions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_Collisions.Location = New System.Drawing.Point(248, 8)
        Me.Label_Collisions.Name = "Label_Collisions"
        Me.Label_Collisions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Collisions.Size = New System.Drawing.Size(64, 24)
        Me.Label_Collisions.TabIndex = 39
        Me.Label_Collisions.Text = "#Collisions"
        Me.Label_Collisions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Bad
        '
        Me.Label_Bad.BackColor = System.Drawing.SystemColors.Control
        Me.Label_Bad.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Bad.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Bad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_Bad.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label_Bad.Location = New System.Drawing.Point(104, 8)
        Me.Label_Bad.Name = "Label_Bad"
        Me.Label_Bad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_Bad.Size = New System.Drawing.Size(80, 24)
        Me.Label_Bad.TabIndex = 38
        Me.Label_Bad.Text = "#Bad frames"
        Me.Label_Bad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "throttle.ico")
        Me.ImageList.Images.SetKeyName(1, "trackon.ico")
        Me.ImageList.Images.SetKeyName(2, "trackoff.ico")
        Me.ImageList.Images.SetKeyName(3, "switch.ico")
        Me.ImageList.Images.SetKeyName(4, "corrupt.ico")
        Me.ImageList.Images.SetKeyName(5, "locoio.ico")
        Me.ImageList.Images.SetKeyName(6, "security.ico")
        Me.ImageList.Images.SetKeyName(7, "sensor.ico")
        Me.ImageList.Images.SetKeyName(8, "slotwrite.ico")
        Me.ImageList.Images.SetKeyName(9, "slotassign.ico")
        Me.ImageList.Images.SetKeyName(10, "slotmove.ico")
        Me.ImageList.Images.SetKeyName(11, "slotread.ico")
        Me.ImageList.Images.SetKeyName(12, "slotrequest.ico")
        Me.ImageList.Images.SetKeyName(13, "slotstatus.ico")
        Me.ImageList.Images.SetKeyName(14, "unknown.ico")
        Me.ImageList.Images.SetKeyName(15, "multisense.ico")
        Me.ImageList.Images.SetKeyName(16, "box.ico")
        Me.ImageList.Images.SetKeyName(17, "find.ico")
        '
        'frmBDL
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(952, 646)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBDL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Sensor & Transponding Viewer"
        Me.Panel1.ResumeLayout(False)
        CType(Me.List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.NumericUpDownInterrogate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class

Option Strict Off
Option Explicit On
Imports C1.Win.C1Command
Imports System.IO.Ports
Imports System.Drawing.Color
Imports System.Threading
Imports System.Math
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Partial Public Class frmSlots
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSlots))
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.Splitter2 = New System.Windows.Forms.Splitter
		Me.SlotGrid = New C1.Win.C1FlexGrid.C1FlexGrid
		Me.ComboBoxSlotType = New System.Windows.Forms.ComboBox
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.ButtonSynchALM = New System.Windows.Forms.Button
		Me.ButtonAllocate = New System.Windows.Forms.Button
		Me.ButtonRelease = New System.Windows.Forms.Button
		Me.CheckBoxSpdStp = New System.Windows.Forms.CheckBox
		Me.ButtonStopLoks = New System.Windows.Forms.Button
		Me.CheckBoxF9F12 = New System.Windows.Forms.CheckBox
		Me.CheckBoxF0F8 = New System.Windows.Forms.CheckBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.TextBoxNrSlots = New System.Windows.Forms.TextBox
		Me.ButtonStop = New System.Windows.Forms.Button
		Me.ButtonStart = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.TextBoxSlot_Messages = New System.Windows.Forms.TextBox
		Me.Label_BDL_Messages = New System.Windows.Forms.Label
		Me.ButtonRefreshSlots = New System.Windows.Forms.Button
		Me.CheckBoxAutoRefresh = New System.Windows.Forms.CheckBox
		Me.Splitter3 = New System.Windows.Forms.Splitter
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label_Red = New System.Windows.Forms.Label
		Me.Label_Blue = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.ComboBoxSort = New System.Windows.Forms.ComboBox
		Me.CheckBoxZone = New System.Windows.Forms.CheckBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.TextBoxSlotPurge = New System.Windows.Forms.TextBox
		Me.GroupBoxSlot = New System.Windows.Forms.GroupBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.TextBoxConfiguredSlots = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.TextBoxFreeSlots = New System.Windows.Forms.TextBox
		Me.Label_active_slots = New System.Windows.Forms.Label
		Me.TextBoxActiveSlots = New System.Windows.Forms.TextBox
		Me.Label_MaxUsedSlots = New System.Windows.Forms.Label
		Me.TextBoxMaxUsedSlots = New System.Windows.Forms.TextBox
		Me.ToolStripMenuClearSlot = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemReleaseSlot = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemReleaseAllSlots = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemRequireSlotStatus = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemResetErrorColour = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemConsist = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItemThrottle = New System.Windows.Forms.ToolStripMenuItem
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.Panel2.SuspendLayout()
		CType(Me.SlotGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel3.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.GroupBoxSlot.SuspendLayout()
		Me.ContextMenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel2
		'
		Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel2.Controls.Add(Me.Splitter2)
		Me.Panel2.Controls.Add(Me.SlotGrid)
		Me.Panel2.Location = New System.Drawing.Point(0, 56)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(848, 671)
		Me.Panel2.TabIndex = 1
		'
		'Splitter2
		'
		Me.Splitter2.Location = New System.Drawing.Point(0, 0)
		Me.Splitter2.Name = "Splitter2"
		Me.Splitter2.Size = New System.Drawing.Size(3, 671)
		Me.Splitter2.TabIndex = 29
		Me.Splitter2.TabStop = False
		'
		'SlotGrid
		'
		Me.SlotGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
		Me.SlotGrid.AllowEditing = False
		Me.SlotGrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
		Me.SlotGrid.ColumnInfo = resources.GetString("SlotGrid.ColumnInfo")
		Me.SlotGrid.ContextMenuStrip = Me.ContextMenuStrip1
		Me.SlotGrid.Cursor = System.Windows.Forms.Cursors.Default
		Me.SlotGrid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SlotGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
		Me.SlotGrid.Location = New System.Drawing.Point(0, 0)
		Me.SlotGrid.Name = "SlotGrid"
		Me.SlotGrid.Rows.Count = 1
		Me.SlotGrid.Rows.DefaultSize = 17
		Me.SlotGrid.Size = New System.Drawing.Size(848, 671)
		Me.SlotGrid.TabIndex = 30
		'
		'ComboBoxSlotType
		'
		Me.ComboBoxSlotType.Enabled = False
		Me.ComboBoxSlotType.Items.AddRange(New Object() {"Active", "Active + Idle", "All", "All incl. system", "System", "Free", "Idle", "InActive", "Common", "InUse"})
		Me.ComboBoxSlotType.Location = New System.Drawing.Point(8, 24)
		Me.ComboBoxSlotType.Name = "ComboBoxSlotType"
		Me.ComboBoxSlotType.Size = New System.Drawing.Size(96, 21)
		Me.ComboBoxSlotType.TabIndex = 82
		Me.ComboBoxSlotType.Text = "Active + Idle"
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.ButtonSynchALM)
		Me.Panel3.Controls.Add(Me.ButtonAllocate)
		Me.Panel3.Controls.Add(Me.ButtonRelease)
		Me.Panel3.Controls.Add(Me.CheckBoxSpdStp)
		Me.Panel3.Controls.Add(Me.ButtonStopLoks)
		Me.Panel3.Controls.Add(Me.CheckBoxF9F12)
		Me.Panel3.Controls.Add(Me.CheckBoxF0F8)
		Me.Panel3.Controls.Add(Me.Label9)
		Me.Panel3.Controls.Add(Me.Label8)
		Me.Panel3.Controls.Add(Me.Label7)
		Me.Panel3.Controls.Add(Me.GroupBox3)
		Me.Panel3.Controls.Add(Me.Label5)
		Me.Panel3.Controls.Add(Me.TextBoxSlot_Messages)
		Me.Panel3.Controls.Add(Me.Label_BDL_Messages)
		Me.Panel3.Controls.Add(Me.ButtonRefreshSlots)
		Me.Panel3.Controls.Add(Me.CheckBoxAutoRefresh)
		Me.Panel3.Controls.Add(Me.Splitter3)
		Me.Panel3.Controls.Add(Me.Label2)
		Me.Panel3.Controls.Add(Me.Label_Red)
		Me.Panel3.Controls.Add(Me.Label_Blue)
		Me.Panel3.Controls.Add(Me.GroupBox1)
		Me.Panel3.Controls.Add(Me.GroupBox2)
		Me.Panel3.Controls.Add(Me.CheckBoxZone)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
		Me.Panel3.Location = New System.Drawing.Point(848, 0)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(128, 732)
		Me.Panel3.TabIndex = 1
		'
		'ButtonSynchALM
		'
		Me.ButtonSynchALM.Location = New System.Drawing.Point(16, 697)
		Me.ButtonSynchALM.Name = "ButtonSynchALM"
		Me.ButtonSynchALM.Size = New System.Drawing.Size(96, 23)
		Me.ButtonSynchALM.TabIndex = 106
		Me.ButtonSynchALM.Text = "Synch with ALM"
		Me.ToolTip.SetToolTip(Me.ButtonSynchALM, "Synchronizes all slots with the ALM-Database")
		'
		'ButtonAllocate
		'
		Me.ButtonAllocate.Location = New System.Drawing.Point(16, 632)
		Me.ButtonAllocate.Name = "ButtonAllocate"
		Me.ButtonAllocate.Size = New System.Drawing.Size(96, 23)
		Me.ButtonAllocate.TabIndex = 105
		Me.ButtonAllocate.Text = "Allocate Loc's"
		Me.ToolTip.SetToolTip(Me.ButtonAllocate, "Allocates all locomotives from the ALM Database")
		'
		'ButtonRelease
		'
		Me.ButtonRelease.Location = New System.Drawing.Point(16, 656)
		Me.ButtonRelease.Name = "ButtonRelease"
		Me.ButtonRelease.Size = New System.Drawing.Size(96, 23)
		Me.ButtonRelease.TabIndex = 104
		Me.ButtonRelease.Text = "Release Loc's"
		Me.ToolTip.SetToolTip(Me.ButtonRelease, "Releases all locomotives")
		'
		'CheckBoxSpdStp
		'
		Me.CheckBoxSpdStp.Enabled = False
		Me.CheckBoxSpdStp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBoxSpdStp.Location = New System.Drawing.Point(64, 248)
		Me.CheckBoxSpdStp.Name = "CheckBoxSpdStp"
		Me.CheckBoxSpdStp.Size = New System.Drawing.Size(56, 16)
		Me.CheckBoxSpdStp.TabIndex = 101
		Me.CheckBoxSpdStp.Text = "Spd.Stp"
		Me.ToolTip.SetToolTip(Me.CheckBoxSpdStp, "Displays speed standard")
		'
		'ButtonStopLoks
		'
		Me.ButtonStopLoks.Location = New System.Drawing.Point(16, 600)
		Me.ButtonStopLoks.Name = "ButtonStopLoks"
		Me.ButtonStopLoks.Size = New System.Drawing.Size(96, 23)
		Me.ButtonStopLoks.TabIndex = 100
		Me.ButtonStopLoks.Text = "Stop all Loc's"
		Me.ToolTip.SetToolTip(Me.ButtonStopLoks, "Stops all runing locomotives")
		'
		'CheckBoxF9F12
		'
		Me.CheckBoxF9F12.Checked = True
		Me.CheckBoxF9F12.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckBoxF9F12.Enabled = False
		Me.CheckBoxF9F12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBoxF9F12.Location = New System.Drawing.Point(64, 232)
		Me.CheckBoxF9F12.Name = "CheckBoxF9F12"
		Me.CheckBoxF9F12.Size = New System.Drawing.Size(56, 16)
		Me.CheckBoxF9F12.TabIndex = 98
		Me.CheckBoxF9F12.Text = "F9-F12"
		Me.ToolTip.SetToolTip(Me.CheckBoxF9F12, "Displays F9-F12")
		'
		'CheckBoxF0F8
		'
		Me.CheckBoxF0F8.Checked = True
		Me.CheckBoxF0F8.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckBoxF0F8.Enabled = False
		Me.CheckBoxF0F8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBoxF0F8.Location = New System.Drawing.Point(16, 232)
		Me.CheckBoxF0F8.Name = "CheckBoxF0F8"
		Me.CheckBoxF0F8.Size = New System.Drawing.Size(56, 16)
		Me.CheckBoxF0F8.TabIndex = 97
		Me.CheckBoxF0F8.Text = "F0-F8"
		Me.ToolTip.SetToolTip(Me.CheckBoxF0F8, "Displays F0-F8")
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Blue
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(16, 320)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(96, 16)
		Me.Label9.TabIndex = 96
		Me.Label9.Text = "Slot released"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Purple
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(16, 464)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(96, 24)
		Me.Label8.TabIndex = 95
		Me.Label8.Text = "Purge time exeded!"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Violet
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(16, 432)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(96, 24)
		Me.Label7.TabIndex = 94
		Me.Label7.Text = "No message since 180 seconds"
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.Label3)
		Me.GroupBox3.Controls.Add(Me.TextBoxNrSlots)
		Me.GroupBox3.Controls.Add(Me.ButtonStop)
		Me.GroupBox3.Controls.Add(Me.ButtonStart)
		Me.GroupBox3.Location = New System.Drawing.Point(8, 496)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(112, 96)
		Me.GroupBox3.TabIndex = 93
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Slot Stress Test"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(48, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(56, 16)
		Me.Label3.TabIndex = 3
		Me.Label3.Text = "Nr of slots"
		'
		'TextBoxNrSlots
		'
		Me.TextBoxNrSlots.Location = New System.Drawing.Point(48, 64)
		Me.TextBoxNrSlots.Name = "TextBoxNrSlots"
		Me.TextBoxNrSlots.Size = New System.Drawing.Size(56, ThrottleCol)
		Me.TextBoxNrSlots.TabIndex = 2
		Me.TextBoxNrSlots.Text = "10"
		Me.TextBoxNrSlots.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ButtonStop
		'
		Me.ButtonStop.Enabled = False
		Me.ButtonStop.Location = New System.Drawing.Point(64, 16)
		Me.ButtonStop.Name = "ButtonStop"
		Me.ButtonStop.Size = New System.Drawing.Size(40, 24)
		Me.ButtonStop.TabIndex = 1
		Me.ButtonStop.Text = "Stop"
		Me.ToolTip.SetToolTip(Me.ButtonStop, "Stops the stress test")
		'
		'ButtonStart
		'
		Me.ButtonStart.Enabled = False
		Me.ButtonStart.Location = New System.Drawing.Point(8, 16)
		Me.ButtonStart.Name = "ButtonStart"
		Me.ButtonStart.Size = New System.Drawing.Size(40, 24)
		Me.ButtonStart.TabIndex = 0
		Me.ButtonStart.Text = "Start"
		Me.ToolTip.SetToolTip(Me.ButtonStart, "Starts the slot stress tet")
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.LightBlue
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(16, 296)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(96, 16)
		Me.Label5.TabIndex = 92
		Me.Label5.Text = "Value changed"
		'
		'TextBoxSlot_Messages
		'
		Me.TextBoxSlot_Messages.AcceptsReturn = True
		Me.TextBoxSlot_Messages.BackColor = System.Drawing.SystemColors.Window
		Me.TextBoxSlot_Messages.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBoxSlot_Messages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBoxSlot_Messages.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBoxSlot_Messages.Location = New System.Drawing.Point(16, 160)
		Me.TextBoxSlot_Messages.MaxLength = 0
		Me.TextBoxSlot_Messages.Name = "TextBoxSlot_Messages"
		Me.TextBoxSlot_Messages.ReadOnly = True
		Me.TextBoxSlot_Messages.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBoxSlot_Messages.Size = New System.Drawing.Size(96, ThrottleCol)
		Me.TextBoxSlot_Messages.TabIndex = 82
		Me.TextBoxSlot_Messages.TabStop = False
		Me.TextBoxSlot_Messages.Text = "0"
		Me.TextBoxSlot_Messages.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label_BDL_Messages
		'
		Me.Label_BDL_Messages.BackColor = System.Drawing.SystemColors.Control
		Me.Label_BDL_Messages.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_BDL_Messages.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_BDL_Messages.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_BDL_Messages.Location = New System.Drawing.Point(16, 128)
		Me.Label_BDL_Messages.Name = "Label_BDL_Messages"
		Me.Label_BDL_Messages.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_BDL_Messages.Size = New System.Drawing.Size(72, 32)
		Me.Label_BDL_Messages.TabIndex = 83
		Me.Label_BDL_Messages.Text = "#Slot relevant Messages"
		Me.Label_BDL_Messages.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ButtonRefreshSlots
		'
		Me.ButtonRefreshSlots.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonRefreshSlots.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonRefreshSlots.Enabled = False
		Me.ButtonRefreshSlots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ButtonRefreshSlots.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonRefreshSlots.Location = New System.Drawing.Point(16, 200)
		Me.ButtonRefreshSlots.Name = "ButtonRefreshSlots"
		Me.ButtonRefreshSlots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonRefreshSlots.Size = New System.Drawing.Size(96, 24)
		Me.ButtonRefreshSlots.TabIndex = 81
		Me.ButtonRefreshSlots.Tag = "Refrehes all slots"
		Me.ButtonRefreshSlots.Text = "Refresh all Slots"
		Me.ToolTip.SetToolTip(Me.ButtonRefreshSlots, "Refreshes all slots")
		Me.ButtonRefreshSlots.UseVisualStyleBackColor = False
		'
		'CheckBoxAutoRefresh
		'
		Me.CheckBoxAutoRefresh.Checked = True
		Me.CheckBoxAutoRefresh.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckBoxAutoRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBoxAutoRefresh.Location = New System.Drawing.Point(16, 272)
		Me.CheckBoxAutoRefresh.Name = "CheckBoxAutoRefresh"
		Me.CheckBoxAutoRefresh.Size = New System.Drawing.Size(96, 16)
		Me.CheckBoxAutoRefresh.TabIndex = 78
		Me.CheckBoxAutoRefresh.Text = "Auto Refresh Slot"
		Me.ToolTip.SetToolTip(Me.CheckBoxAutoRefresh, "Refreshes uses slots automaticaly")
		'
		'Splitter3
		'
		Me.Splitter3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.Splitter3.Cursor = System.Windows.Forms.Cursors.No
		Me.Splitter3.Enabled = False
		Me.Splitter3.Location = New System.Drawing.Point(0, 0)
		Me.Splitter3.MinExtra = 15
		Me.Splitter3.MinSize = 15
		Me.Splitter3.Name = "Splitter3"
		Me.Splitter3.Size = New System.Drawing.Size(4, 732)
		Me.Splitter3.TabIndex = 77
		Me.Splitter3.TabStop = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Orange
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 400)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(96, 24)
		Me.Label2.TabIndex = 76
		Me.Label2.Text = "No message since 60 seconds"
		'
		'Label_Red
		'
		Me.Label_Red.BackColor = System.Drawing.Color.Yellow
		Me.Label_Red.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_Red.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_Red.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_Red.Location = New System.Drawing.Point(16, 368)
		Me.Label_Red.Name = "Label_Red"
		Me.Label_Red.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_Red.Size = New System.Drawing.Size(96, 24)
		Me.Label_Red.TabIndex = 64
		Me.Label_Red.Text = "Speed <> 0, slot is idle"
		'
		'Label_Blue
		'
		Me.Label_Blue.BackColor = System.Drawing.Color.Red
		Me.Label_Blue.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_Blue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_Blue.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_Blue.Location = New System.Drawing.Point(16, 344)
		Me.Label_Blue.Name = "Label_Blue"
		Me.Label_Blue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_Blue.Size = New System.Drawing.Size(96, 16)
		Me.Label_Blue.TabIndex = 60
		Me.Label_Blue.Text = "Double Adress"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.ComboBoxSlotType)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(112, 56)
		Me.GroupBox1.TabIndex = 87
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Slots displayed"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.ComboBoxSort)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 72)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(112, 48)
		Me.GroupBox2.TabIndex = 89
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Sort Order"
		'
		'ComboBoxSort
		'
		Me.ComboBoxSort.Enabled = False
		Me.ComboBoxSort.Items.AddRange(New Object() {"Adr.", "Consist", "LocName", "Slot#"})
		Me.ComboBoxSort.Location = New System.Drawing.Point(8, 16)
		Me.ComboBoxSort.Name = "ComboBoxSort"
		Me.ComboBoxSort.Size = New System.Drawing.Size(96, 21)
		Me.ComboBoxSort.TabIndex = 88
		Me.ComboBoxSort.Text = "Adr."
		'
		'CheckBoxZone
		'
		Me.CheckBoxZone.Enabled = False
		Me.CheckBoxZone.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBoxZone.Location = New System.Drawing.Point(16, 248)
		Me.CheckBoxZone.Name = "CheckBoxZone"
		Me.CheckBoxZone.Size = New System.Drawing.Size(56, 16)
		Me.CheckBoxZone.TabIndex = 99
		Me.CheckBoxZone.Text = "Zone"
		Me.ToolTip.SetToolTip(Me.CheckBoxZone, "Displays transponding zones")
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.TextBoxSlotPurge)
		Me.Panel1.Controls.Add(Me.GroupBoxSlot)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Controls.Add(Me.TextBoxFreeSlots)
		Me.Panel1.Controls.Add(Me.Label_active_slots)
		Me.Panel1.Controls.Add(Me.TextBoxActiveSlots)
		Me.Panel1.Controls.Add(Me.Label_MaxUsedSlots)
		Me.Panel1.Controls.Add(Me.TextBoxMaxUsedSlots)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(848, 56)
		Me.Panel1.TabIndex = 95
		'
		'TextBoxSlotPurge
		'
		Me.TextBoxSlotPurge.AcceptsReturn = True
		Me.TextBoxSlotPurge.BackColor = System.Drawing.SystemColors.Window
		Me.TextBoxSlotPurge.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBoxSlotPurge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBoxSlotPurge.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBoxSlotPurge.Location = New System.Drawing.Point(648, 16)
		Me.TextBoxSlotPurge.MaxLength = 0
		Me.TextBoxSlotPurge.Name = "TextBoxSlotPurge"
		Me.TextBoxSlotPurge.ReadOnly = True
		Me.TextBoxSlotPurge.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBoxSlotPurge.Size = New System.Drawing.Size(144, ThrottleCol)
		Me.TextBoxSlotPurge.TabIndex = 94
		Me.TextBoxSlotPurge.TabStop = False
		Me.TextBoxSlotPurge.Text = "Unknown"
		'
		'GroupBoxSlot
		'
		Me.GroupBoxSlot.Controls.Add(Me.Label6)
		Me.GroupBoxSlot.Controls.Add(Me.Label4)
		Me.GroupBoxSlot.Controls.Add(Me.TextBoxConfiguredSlots)
		Me.GroupBoxSlot.Location = New System.Drawing.Point(520, 0)
		Me.GroupBoxSlot.Name = "GroupBoxSlot"
		Me.GroupBoxSlot.Size = New System.Drawing.Size(280, 48)
		Me.GroupBoxSlot.TabIndex = 95
		Me.GroupBoxSlot.TabStop = False
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(88, 16)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(40, 24)
		Me.Label6.TabIndex = 87
		Me.Label6.Text = "Purge"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(32, 24)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "Slot#"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TextBoxConfiguredSlots
		'
		Me.TextBoxConfiguredSlots.AcceptsReturn = True
		Me.TextBoxConfiguredSlots.BackColor = System.Drawing.SystemColors.Window
		Me.TextBoxConfiguredSlots.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBoxConfiguredSlots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBoxConfiguredSlots.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBoxConfiguredSlots.Location = New System.Drawing.Point(56, 16)
		Me.TextBoxConfiguredSlots.MaxLength = 0
		Me.TextBoxConfiguredSlots.Multiline = True
		Me.TextBoxConfiguredSlots.Name = "TextBoxConfiguredSlots"
		Me.TextBoxConfiguredSlots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBoxConfiguredSlots.Size = New System.Drawing.Size(32, 24)
		Me.TextBoxConfiguredSlots.TabIndex = 86
		Me.TextBoxConfiguredSlots.TabStop = False
		Me.TextBoxConfiguredSlots.Text = "1"
		Me.TextBoxConfiguredSlots.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Label1.Location = New System.Drawing.Point(176, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(64, 24)
		Me.Label1.TabIndex = 90
		Me.Label1.Text = "Free/Idle Slots#"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TextBoxFreeSlots
		'
		Me.TextBoxFreeSlots.AcceptsReturn = True
		Me.TextBoxFreeSlots.BackColor = System.Drawing.SystemColors.Window
		Me.TextBoxFreeSlots.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBoxFreeSlots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBoxFreeSlots.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBoxFreeSlots.Location = New System.Drawing.Point(264, 16)
		Me.TextBoxFreeSlots.MaxLength = 0
		Me.TextBoxFreeSlots.Name = "TextBoxFreeSlots"
		Me.TextBoxFreeSlots.ReadOnly = True
		Me.TextBoxFreeSlots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBoxFreeSlots.Size = New System.Drawing.Size(56, ThrottleCol)
		Me.TextBoxFreeSlots.TabIndex = 89
		Me.TextBoxFreeSlots.Text = "0"
		Me.TextBoxFreeSlots.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label_active_slots
		'
		Me.Label_active_slots.BackColor = System.Drawing.SystemColors.Control
		Me.Label_active_slots.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_active_slots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_active_slots.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_active_slots.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Label_active_slots.Location = New System.Drawing.Point(16, 16)
		Me.Label_active_slots.Name = "Label_active_slots"
		Me.Label_active_slots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_active_slots.Size = New System.Drawing.Size(72, 24)
		Me.Label_active_slots.TabIndex = 85
		Me.Label_active_slots.Text = "Active Slots#"
		Me.Label_active_slots.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TextBoxActiveSlots
		'
		Me.TextBoxActiveSlots.AcceptsReturn = True
		Me.TextBoxActiveSlots.BackColor = System.Drawing.SystemColors.Window
		Me.TextBoxActiveSlots.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBoxActiveSlots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBoxActiveSlots.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBoxActiveSlots.Location = New System.Drawing.Point(96, 16)
		Me.TextBoxActiveSlots.MaxLength = 0
		Me.TextBoxActiveSlots.Name = "TextBoxActiveSlots"
		Me.TextBoxActiveSlots.ReadOnly = True
		Me.TextBoxActiveSlots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBoxActiveSlots.Size = New System.Drawing.Size(56, ThrottleCol)
		Me.TextBoxActiveSlots.TabIndex = 87
		Me.TextBoxActiveSlots.Text = "0"
		Me.TextBoxActiveSlots.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label_MaxUsedSlots
		'
		Me.Label_MaxUsedSlots.BackColor = System.Drawing.SystemColors.Control
		Me.Label_MaxUsedSlots.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_MaxUsedSlots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label_MaxUsedSlots.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_MaxUsedSlots.Location = New System.Drawing.Point(336, 16)
		Me.Label_MaxUsedSlots.Name = "Label_MaxUsedSlots"
		Me.Label_MaxUsedSlots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_MaxUsedSlots.Size = New System.Drawing.Size(88, 24)
		Me.Label_MaxUsedSlots.TabIndex = 86
		Me.Label_MaxUsedSlots.Text = "Max used slots#"
		Me.Label_MaxUsedSlots.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TextBoxMaxUsedSlots
		'
		Me.TextBoxMaxUsedSlots.AcceptsReturn = True
		Me.TextBoxMaxUsedSlots.BackColor = System.Drawing.SystemColors.Window
		Me.TextBoxMaxUsedSlots.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBoxMaxUsedSlots.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBoxMaxUsedSlots.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBoxMaxUsedSlots.Location = New System.Drawing.Point(440, 16)
		Me.TextBoxMaxUsedSlots.MaxLength = 0
		Me.TextBoxMaxUsedSlots.Name = "TextBoxMaxUsedSlots"
		Me.TextBoxMaxUsedSlots.ReadOnly = True
		Me.TextBoxMaxUsedSlots.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBoxMaxUsedSlots.Size = New System.Drawing.Size(56, ThrottleCol)
		Me.TextBoxMaxUsedSlots.TabIndex = 88
		Me.TextBoxMaxUsedSlots.Text = "0"
		Me.TextBoxMaxUsedSlots.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ToolStripMenuClearSlot
		'
		Me.ToolStripMenuClearSlot.Name = "ToolStripMenuClearSlot"
		Me.ToolStripMenuClearSlot.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuClearSlot.Text = "Clear Slot"
		'
		'ToolStripMenuItemReleaseSlot
		'
		Me.ToolStripMenuItemReleaseSlot.Name = "ToolStripMenuItemReleaseSlot"
		Me.ToolStripMenuItemReleaseSlot.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuItemReleaseSlot.Text = "Release Slot"
		'
		'ToolStripMenuItemReleaseAllSlots
		'
		Me.ToolStripMenuItemReleaseAllSlots.Name = "ToolStripMenuItemReleaseAllSlots"
		Me.ToolStripMenuItemReleaseAllSlots.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuItemReleaseAllSlots.Text = "Release all Slots"
		'
		'ToolStripMenuItemRequireSlotStatus
		'
		Me.ToolStripMenuItemRequireSlotStatus.Name = "ToolStripMenuItemRequireSlotStatus"
		Me.ToolStripMenuItemRequireSlotStatus.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuItemRequireSlotStatus.Text = "Require Slot Status"
		'
		'ToolStripMenuItemResetErrorColour
		'
		Me.ToolStripMenuItemResetErrorColour.Name = "ToolStripMenuItemResetErrorColour"
		Me.ToolStripMenuItemResetErrorColour.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuItemResetErrorColour.Text = "Reset Error Colour"
		'
		'ToolStripMenuItemConsist
		'
		Me.ToolStripMenuItemConsist.Name = "ToolStripMenuItemConsist"
		Me.ToolStripMenuItemConsist.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuItemConsist.Text = "Consist"
		'
		'ToolStripMenuItemThrottle
		'
		Me.ToolStripMenuItemThrottle.Name = "ToolStripMenuItemThrottle"
		Me.ToolStripMenuItemThrottle.Size = New System.Drawing.Size(147, const_Row)
		Me.ToolStripMenuItemThrottle.Text = "Throttle"
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuClearSlot, Me.ToolStripMenuItemReleaseSlot, Me.ToolStripMenuItemReleaseAllSlots, Me.ToolStripMenuItemRequireSlotStatus, Me.ToolStripMenuItemResetErrorColour, Me.ToolStripMenuItemConsist, Me.ToolStripMenuItemThrottle})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip"
		Me.ContextMenuStrip1.ShowImageMargin = False
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(148, 158)
		'
		'frmSlots
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(976, 732)
		Me.ContextMenuStrip = Me.ContextMenuStrip1
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel3)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmSlots"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Slot Monitor"
		Me.Panel2.ResumeLayout(False)
		CType(Me.SlotGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.GroupBoxSlot.ResumeLayout(False)
		Me.GroupBoxSlot.PerformLayout()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class

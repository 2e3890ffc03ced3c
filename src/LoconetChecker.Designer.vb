Option Strict Off
Option Explicit On

Partial Class LoconetChecker
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItemFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLoconet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemBDL As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItemConfiguration As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents NotifyIconLoconetLog As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuMain As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemStopLogging As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemRecord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLogLoconet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSlots As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSendLoconet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTurnoutChecker As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCommandStation As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemALMdb As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemLoconetViewer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHistory As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemThrottle As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemThrottleMessage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDS54 As System.Windows.Forms.MenuItem
    Friend WithEvents Connection As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel6 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItemConsist As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDCCViewer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOpertion As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDCC As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFirstTime As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemDCCStatistic As System.Windows.Forms.MenuItem
    Friend WithEvents ALMGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MenuItemReadMe As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoconetChecker))
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItemFile = New System.Windows.Forms.MenuItem()
        Me.MenuItemSettings = New System.Windows.Forms.MenuItem()
        Me.MenuItemExit = New System.Windows.Forms.MenuItem()
        Me.MenuItemLoconet = New System.Windows.Forms.MenuItem()
        Me.MenuItemCommandStation = New System.Windows.Forms.MenuItem()
        Me.MenuItemConfiguration = New System.Windows.Forms.MenuItem()
        Me.MenuItemLoconetViewer = New System.Windows.Forms.MenuItem()
        Me.MenuItemBDL = New System.Windows.Forms.MenuItem()
        Me.MenuItemLogLoconet = New System.Windows.Forms.MenuItem()
        Me.MenuItemSlots = New System.Windows.Forms.MenuItem()
        Me.MenuItemTurnoutChecker = New System.Windows.Forms.MenuItem()
        Me.MenuItemDS54 = New System.Windows.Forms.MenuItem()
        Me.MenuItemALMdb = New System.Windows.Forms.MenuItem()
        Me.MenuItemSendLoconet = New System.Windows.Forms.MenuItem()
        Me.MenuItemThrottleMessage = New System.Windows.Forms.MenuItem()
        Me.MenuItemRecord = New System.Windows.Forms.MenuItem()
        Me.MenuItemOpertion = New System.Windows.Forms.MenuItem()
        Me.MenuItemThrottle = New System.Windows.Forms.MenuItem()
        Me.MenuItemConsist = New System.Windows.Forms.MenuItem()
        Me.MenuItemDCC = New System.Windows.Forms.MenuItem()
        Me.MenuItemDCCViewer = New System.Windows.Forms.MenuItem()
        Me.MenuItemDCCStatistic = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItemHelp = New System.Windows.Forms.MenuItem()
        Me.MenuItemAbout = New System.Windows.Forms.MenuItem()
        Me.MenuItemHistory = New System.Windows.Forms.MenuItem()
        Me.MenuItemFirstTime = New System.Windows.Forms.MenuItem()
        Me.MenuItemReadMe = New System.Windows.Forms.MenuItem()
        Me.StatusBar = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.Connection = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel6 = New System.Windows.Forms.StatusBarPanel()
        Me.NotifyIconLoconetLog = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuMain = New System.Windows.Forms.ContextMenu()
        Me.MenuItemStopLogging = New System.Windows.Forms.MenuItem()
        Me.ALMGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Connection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ALMGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFile, Me.MenuItemLoconet, Me.MenuItemOpertion, Me.MenuItemDCC, Me.MenuItem1, Me.MenuItemHelp})
        '
        'MenuItemFile
        '
        Me.MenuItemFile.Index = 0
        Me.MenuItemFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSettings, Me.MenuItemExit})
        Me.MenuItemFile.ShowShortcut = False
        Me.MenuItemFile.Text = "&File"
        '
        'MenuItemSettings
        '
        Me.MenuItemSettings.Index = 0
        Me.MenuItemSettings.ShowShortcut = False
        Me.MenuItemSettings.Text = "Options"
        '
        'MenuItemExit
        '
        Me.MenuItemExit.Index = 1
        Me.MenuItemExit.ShowShortcut = False
        Me.MenuItemExit.Text = "&Exit"
        '
        'MenuItemLoconet
        '
        Me.MenuItemLoconet.Index = 1
        Me.MenuItemLoconet.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemCommandStation, Me.MenuItemConfiguration, Me.MenuItemLoconetViewer, Me.MenuItemBDL, Me.MenuItemLogLoconet, Me.MenuItemSlots, Me.MenuItemTurnoutChecker, Me.MenuItemDS54, Me.MenuItemALMdb, Me.MenuItemSendLoconet, Me.MenuItemThrottleMessage, Me.MenuItemRecord})
        Me.MenuItemLoconet.Text = "Loconet"
        '
        'MenuItemCommandStation
        '
        Me.MenuItemCommandStation.Index = 0
        Me.MenuItemCommandStation.Text = "Command Station Configuration"
        '
        'MenuItemConfiguration
        '
        Me.MenuItemConfiguration.Index = 1
        Me.MenuItemConfiguration.Text = "Module Configuration (All)"
        '
        'MenuItemLoconetViewer
        '
        Me.MenuItemLoconetViewer.Index = 2
        Me.MenuItemLoconetViewer.Text = "Loconet Viewer"
        '
        'MenuItemBDL
        '
        Me.MenuItemBDL.Index = 3
        Me.MenuItemBDL.Text = "Sensor && Transponding Viewer (BDLxx,DS54,DS64)"
        '
        'MenuItemLogLoconet
        '
        Me.MenuItemLogLoconet.Index = 4
        Me.MenuItemLogLoconet.Text = "Log Loconet Messages"
        '
        'MenuItemSlots
        '
        Me.MenuItemSlots.Index = 5
        Me.MenuItemSlots.Text = "Slot Monitor"
        '
        'MenuItemTurnoutChecker
        '
        Me.MenuItemTurnoutChecker.Index = 6
        Me.MenuItemTurnoutChecker.Text = "Turnout Checker"
        '
        'MenuItemDS54
        '
        Me.MenuItemDS54.Index = 7
        Me.MenuItemDS54.Text = "DS54 entering"
        '
        'MenuItemALMdb
        '
        Me.MenuItemALMdb.Index = 8
        Me.MenuItemALMdb.Text = "ALMdb"
        '
        'MenuItemSendLoconet
        '
        Me.MenuItemSendLoconet.Index = 9
        Me.MenuItemSendLoconet.Text = "Send Loconet Message"
        '
        'MenuItemThrottleMessage
        '
        Me.MenuItemThrottleMessage.Index = 10
        Me.MenuItemThrottleMessage.Text = "Throttle message"
        '
        'MenuItemRecord
        '
        Me.MenuItemRecord.Index = 11
        Me.MenuItemRecord.Text = "Record/Replay"
        '
        'MenuItemOpertion
        '
        Me.MenuItemOpertion.Index = 2
        Me.MenuItemOpertion.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemThrottle, Me.MenuItemConsist})
        Me.MenuItemOpertion.Text = "Operation"
        Me.MenuItemOpertion.Visible = False
        '
        'MenuItemThrottle
        '
        Me.MenuItemThrottle.Index = 0
        Me.MenuItemThrottle.Text = "Throttle"
        '
        'MenuItemConsist
        '
        Me.MenuItemConsist.Index = 1
        Me.MenuItemConsist.Text = "Consist"
        Me.MenuItemConsist.Visible = False
        '
        'MenuItemDCC
        '
        Me.MenuItemDCC.Enabled = False
        Me.MenuItemDCC.Index = 3
        Me.MenuItemDCC.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemDCCViewer, Me.MenuItemDCCStatistic})
        Me.MenuItemDCC.Text = "DCC"
        '
        'MenuItemDCCViewer
        '
        Me.MenuItemDCCViewer.Index = 0
        Me.MenuItemDCCViewer.Text = "DCC Viewer"
        '
        'MenuItemDCCStatistic
        '
        Me.MenuItemDCCStatistic.Index = 1
        Me.MenuItemDCCStatistic.Text = "DCC Statistic"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.MdiList = True
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6})
        Me.MenuItem1.Text = "&Window"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "Cascade"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "Tile Horizontal"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "Tile Vertical"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "Arrange Icons"
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.Index = 5
        Me.MenuItemHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemAbout, Me.MenuItemHistory, Me.MenuItemFirstTime, Me.MenuItemReadMe})
        Me.MenuItemHelp.Text = "&Help"
        '
        'MenuItemAbout
        '
        Me.MenuItemAbout.Index = 0
        Me.MenuItemAbout.Text = "About"
        '
        'MenuItemHistory
        '
        Me.MenuItemHistory.Index = 1
        Me.MenuItemHistory.Text = "Version History"
        '
        'MenuItemFirstTime
        '
        Me.MenuItemFirstTime.Index = 2
        Me.MenuItemFirstTime.Text = "First time user"
        '
        'MenuItemReadMe
        '
        Me.MenuItemReadMe.Index = 3
        Me.MenuItemReadMe.Text = "Read me"
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 689)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.Connection, Me.StatusBarPanel5, Me.StatusBarPanel6})
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = New System.Drawing.Size(984, 16)
        Me.StatusBar.TabIndex = 1
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "#Msg: 0"
        Me.StatusBarPanel1.Width = 127
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Text = "#Msg/sec: 0"
        Me.StatusBarPanel2.Width = 120
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Text = "#Max  Msg/sec: 0"
        Me.StatusBarPanel3.Width = 120
        '
        'Connection
        '
        Me.Connection.Icon = CType(resources.GetObject("Connection.Icon"), System.Drawing.Icon)
        Me.Connection.Name = "Connection"
        Me.Connection.Text = "Connection: Not Connected"
        Me.Connection.Width = 300
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Name = "StatusBarPanel5"
        Me.StatusBarPanel5.Text = "Station: Unkown"
        '
        'StatusBarPanel6
        '
        Me.StatusBarPanel6.Name = "StatusBarPanel6"
        Me.StatusBarPanel6.Text = "Interface: Unkown"
        Me.StatusBarPanel6.Width = 200
        '
        'NotifyIconLoconetLog
        '
        Me.NotifyIconLoconetLog.ContextMenu = Me.ContextMenuMain
        Me.NotifyIconLoconetLog.Icon = CType(resources.GetObject("NotifyIconLoconetLog.Icon"), System.Drawing.Icon)
        Me.NotifyIconLoconetLog.Text = "LoconetLog"
        '
        'ContextMenuMain
        '
        Me.ContextMenuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemStopLogging})
        '
        'MenuItemStopLogging
        '
        Me.MenuItemStopLogging.Index = 0
        Me.MenuItemStopLogging.Text = "Stop Logging"
        '
        'ALMGrid
        '
        Me.ALMGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.ALMGrid.AllowEditing = False
        Me.ALMGrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.MultiColumn
        Me.ALMGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ALMGrid.ColumnInfo = resources.GetString("ALMGrid.ColumnInfo")
        Me.ALMGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.ALMGrid.Location = New System.Drawing.Point(48, 192)
        Me.ALMGrid.Name = "ALMGrid"
        Me.ALMGrid.Rows.Count = 1
        Me.ALMGrid.Rows.DefaultSize = 17
        Me.ALMGrid.Size = New System.Drawing.Size(72, 56)
        Me.ALMGrid.TabIndex = 32
        Me.ALMGrid.Visible = False
        '
        'LoconetChecker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(984, 705)
        Me.Controls.Add(Me.ALMGrid)
        Me.Controls.Add(Me.StatusBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu
        Me.Name = "LoconetChecker"
        Me.Text = "Loconet-Checker"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Connection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ALMGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

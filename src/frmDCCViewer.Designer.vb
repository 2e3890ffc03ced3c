Partial Class frmDCCViewer
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	Friend WithEvents ContextMenuListBox As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemSaveLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFilter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHold As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents PanelUntenLinks As System.Windows.Forms.Panel
    Friend WithEvents SplitterOben As System.Windows.Forms.Splitter
    Friend WithEvents DCCList As C1.Win.C1List.C1List
	Friend WithEvents LokGrid As C1.Win.C1FlexGrid.C1FlexGrid
	Friend WithEvents SwitchGrid As C1.Win.C1FlexGrid.C1FlexGrid
	Friend WithEvents StatusBarViewer As System.Windows.Forms.StatusBar
	Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents MenuItemClearAll As System.Windows.Forms.MenuItem
	Friend WithEvents ContextMenuLok As System.Windows.Forms.ContextMenu
	Friend WithEvents ContextMenuSwitch As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemSorted As System.Windows.Forms.MenuItem
	Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItemSwitchSorted As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDCCViewer))
        Dim Style1 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style2 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style3 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style4 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style5 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style6 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style7 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style8 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Me.ContextMenuListBox = New System.Windows.Forms.ContextMenu
        Me.MenuItemClear = New System.Windows.Forms.MenuItem
        Me.MenuItemClearAll = New System.Windows.Forms.MenuItem
        Me.MenuItemHold = New System.Windows.Forms.MenuItem
        Me.MenuItemFilter = New System.Windows.Forms.MenuItem
        Me.MenuItemSaveLog = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.PanelOben = New System.Windows.Forms.Panel
        Me.DCCList = New C1.Win.C1List.C1List
        Me.PanelUntenLinks = New System.Windows.Forms.Panel
        Me.LokGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ContextMenuLok = New System.Windows.Forms.ContextMenu
        Me.MenuItemSorted = New System.Windows.Forms.MenuItem
        Me.SwitchGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ContextMenuSwitch = New System.Windows.Forms.ContextMenu
        Me.MenuItemSwitchSorted = New System.Windows.Forms.MenuItem
        Me.SplitterOben = New System.Windows.Forms.Splitter
        Me.StatusBarViewer = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.PanelOben.SuspendLayout()
        CType(Me.DCCList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUntenLinks.SuspendLayout()
        CType(Me.LokGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SwitchGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuListBox
        '
        Me.ContextMenuListBox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemClear, Me.MenuItemClearAll, Me.MenuItemHold, Me.MenuItemFilter, Me.MenuItemSaveLog})
        '
        'MenuItemClear
        '
        Me.MenuItemClear.Index = 0
        Me.MenuItemClear.Text = "Clear Messages"
        '
        'MenuItemClearAll
        '
        Me.MenuItemClearAll.Index = 1
        Me.MenuItemClearAll.Text = "Clear all"
        '
        'MenuItemHold
        '
        Me.MenuItemHold.Index = 2
        Me.MenuItemHold.Text = "Freeze Messages"
        '
        'MenuItemFilter
        '
        Me.MenuItemFilter.Index = 3
        Me.MenuItemFilter.Text = "Filter"
        '
        'MenuItemSaveLog
        '
        Me.MenuItemSaveLog.Index = 4
        Me.MenuItemSaveLog.Text = "Save Log"
        '
        'PanelOben
        '
        Me.PanelOben.Controls.Add(Me.DCCList)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.PanelOben.Size = New System.Drawing.Size(808, 282)
        Me.PanelOben.TabIndex = 0
        '
        'DCCList
        '
        Me.DCCList.AccessibleDescription = ""
        Me.DCCList.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.DCCList.AllowColMove = False
        Me.DCCList.Caption = ""
        Me.DCCList.CaptionHeight = 17
        Me.DCCList.CaptionStyle = Style1
        Me.DCCList.ColumnCaptionHeight = 17
        Me.DCCList.ColumnFooterHeight = 17
        Me.DCCList.ColumnWidth = 100
        Me.DCCList.ContextMenu = Me.ContextMenuListBox
        Me.DCCList.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.DCCList.DeadAreaBackColor = System.Drawing.SystemColors.ControlDark
        Me.DCCList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DCCList.EvenRowStyle = Style2
        Me.DCCList.ExtendRightColumn = True
        Me.DCCList.FooterStyle = Style3
        Me.DCCList.HeadingStyle = Style4
        Me.DCCList.HighLightRowStyle = Style5
        Me.DCCList.Images.Add(CType(resources.GetObject("DCCList.Images"), System.Drawing.Image))
        Me.DCCList.ItemHeight = 15
        Me.DCCList.Location = New System.Drawing.Point(10, 5)
        Me.DCCList.MatchEntryTimeout = CType(2000, Long)
        Me.DCCList.Name = "DCCList"
        Me.DCCList.OddRowStyle = Style6
        Me.DCCList.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.DCCList.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.DCCList.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.DCCList.SelectedStyle = Style7
        Me.DCCList.Size = New System.Drawing.Size(793, 272)
        Me.DCCList.Style = Style8
        Me.DCCList.TabIndex = 6
        Me.DCCList.PropBag = resources.GetString("DCCList.PropBag")
        '
        'PanelUntenLinks
        '
        Me.PanelUntenLinks.Controls.Add(Me.LokGrid)
        Me.PanelUntenLinks.Controls.Add(Me.SwitchGrid)
        Me.PanelUntenLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUntenLinks.Location = New System.Drawing.Point(0, 285)
        Me.PanelUntenLinks.Name = "PanelUntenLinks"
        Me.PanelUntenLinks.Size = New System.Drawing.Size(808, 169)
        Me.PanelUntenLinks.TabIndex = 1
        '
        'LokGrid
        '
        Me.LokGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.LokGrid.AllowEditing = False
        Me.LokGrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.LokGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LokGrid.ColumnInfo = resources.GetString("LokGrid.ColumnInfo")
        Me.LokGrid.ContextMenu = Me.ContextMenuLok
        Me.LokGrid.ExtendLastCol = True
        Me.LokGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.LokGrid.Location = New System.Drawing.Point(8, 8)
        Me.LokGrid.Name = "LokGrid"
        Me.LokGrid.Rows.Count = 1
        Me.LokGrid.Rows.DefaultSize = 17
        Me.LokGrid.Size = New System.Drawing.Size(512, 134)
        Me.LokGrid.TabIndex = 34
        '
        'ContextMenuLok
        '
        Me.ContextMenuLok.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSorted})
        '
        'MenuItemSorted
        '
        Me.MenuItemSorted.Checked = True
        Me.MenuItemSorted.Index = 0
        Me.MenuItemSorted.Text = "Address sorted"
        '
        'SwitchGrid
        '
        Me.SwitchGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.SwitchGrid.AllowEditing = False
        Me.SwitchGrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.SwitchGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SwitchGrid.ColumnInfo = resources.GetString("SwitchGrid.ColumnInfo")
        Me.SwitchGrid.ContextMenu = Me.ContextMenuSwitch
        Me.SwitchGrid.ExtendLastCol = True
        Me.SwitchGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.SwitchGrid.Location = New System.Drawing.Point(536, 8)
        Me.SwitchGrid.Name = "SwitchGrid"
        Me.SwitchGrid.Rows.Count = 1
        Me.SwitchGrid.Rows.DefaultSize = 17
        Me.SwitchGrid.Size = New System.Drawing.Size(264, 134)
        Me.SwitchGrid.TabIndex = 35
        '
        'ContextMenuSwitch
        '
        Me.ContextMenuSwitch.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSwitchSorted})
        '
        'MenuItemSwitchSorted
        '
        Me.MenuItemSwitchSorted.Checked = True
        Me.MenuItemSwitchSorted.Index = 0
        Me.MenuItemSwitchSorted.Text = "Address sorted"
        '
        'SplitterOben
        '
        Me.SplitterOben.BackColor = System.Drawing.SystemColors.ControlText
        Me.SplitterOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterOben.Location = New System.Drawing.Point(0, 282)
        Me.SplitterOben.Name = "SplitterOben"
        Me.SplitterOben.Size = New System.Drawing.Size(808, 3)
        Me.SplitterOben.TabIndex = 3
        Me.SplitterOben.TabStop = False
        '
        'StatusBarViewer
        '
        Me.StatusBarViewer.Location = New System.Drawing.Point(0, 432)
        Me.StatusBarViewer.Name = "StatusBarViewer"
        Me.StatusBarViewer.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4})
        Me.StatusBarViewer.ShowPanels = True
        Me.StatusBarViewer.Size = New System.Drawing.Size(808, 22)
        Me.StatusBarViewer.TabIndex = 4
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 401
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Text = "Filter: Off"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 160
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        Me.StatusBarPanel4.Width = 130
        '
        'frmDCCViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(808, 454)
        Me.Controls.Add(Me.StatusBarViewer)
        Me.Controls.Add(Me.PanelUntenLinks)
        Me.Controls.Add(Me.SplitterOben)
        Me.Controls.Add(Me.PanelOben)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDCCViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DCCViewer"
        Me.PanelOben.ResumeLayout(False)
        CType(Me.DCCList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUntenLinks.ResumeLayout(False)
        CType(Me.LokGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SwitchGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

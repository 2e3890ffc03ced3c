<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoconetViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ListViewer As C1.Win.C1List.C1List
    Friend WithEvents ContextMenuListBox As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemSaveLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFilter As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StatusBarViewer As System.Windows.Forms.StatusBar
    Friend WithEvents KeyCounter As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItemHold As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoconetViewer))
        Me.ListViewer = New C1.Win.C1List.C1List
        Me.ContextMenuListBox = New System.Windows.Forms.ContextMenu
        Me.MenuItemSaveLog = New System.Windows.Forms.MenuItem
        Me.MenuItemClear = New System.Windows.Forms.MenuItem
        Me.MenuItemFilter = New System.Windows.Forms.MenuItem
        Me.MenuItemHold = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.StatusBarViewer = New System.Windows.Forms.StatusBar
        Me.KeyCounter = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.ListViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KeyCounter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListViewer
        '
        Me.ListViewer.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.ListViewer.AllowColMove = False
        Me.ListViewer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListViewer.Caption = ""
        Me.ListViewer.CaptionHeight = 17
        Me.ListViewer.ColumnCaptionHeight = 17
        Me.ListViewer.ColumnFooterHeight = 17
        Me.ListViewer.ContextMenu = Me.ContextMenuListBox
        Me.ListViewer.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.ListViewer.DeadAreaBackColor = System.Drawing.SystemColors.ControlDark
        Me.ListViewer.ExtendRightColumn = True
        Me.ListViewer.Images.Add(CType(resources.GetObject("ListViewer.Images"), System.Drawing.Image))
        Me.ListViewer.ItemHeight = 15
        Me.ListViewer.Location = New System.Drawing.Point(0, 0)
        Me.ListViewer.MatchEntryTimeout = CType(2000, Long)
        Me.ListViewer.Name = "ListViewer"
        Me.ListViewer.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.ListViewer.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.ListViewer.Size = New System.Drawing.Size(736, 509)
        Me.ListViewer.TabIndex = 4
        Me.ListViewer.PropBag = resources.GetString("ListViewer.PropBag")
        '
        'ContextMenuListBox
        '
        Me.ContextMenuListBox.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSaveLog, Me.MenuItemClear, Me.MenuItemFilter, Me.MenuItemHold})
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
        'MenuItemFilter
        '
        Me.MenuItemFilter.Index = 2
        Me.MenuItemFilter.Text = "Filter"
        '
        'MenuItemHold
        '
        Me.MenuItemHold.Index = 3
        Me.MenuItemHold.Text = "Freeze Messages"
        '
        'StatusBarViewer
        '
        Me.StatusBarViewer.Location = New System.Drawing.Point(0, 515)
        Me.StatusBarViewer.Name = "StatusBarViewer"
        Me.StatusBarViewer.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.KeyCounter, Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.StatusBarViewer.ShowPanels = True
        Me.StatusBarViewer.Size = New System.Drawing.Size(736, 18)
        Me.StatusBarViewer.TabIndex = 79
        Me.StatusBarViewer.Text = "StatusBarViewer"
        '
        'KeyCounter
        '
        Me.KeyCounter.Name = "KeyCounter"
        Me.KeyCounter.Text = "Counter"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "Filter: Off"
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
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
        'frmLoconetViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(736, 533)
        Me.Controls.Add(Me.StatusBarViewer)
        Me.Controls.Add(Me.ListViewer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLoconetViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "LoconetViewer"
        CType(Me.ListViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KeyCounter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

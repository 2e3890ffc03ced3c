<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDCCStatistic
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDCCStatistic))
        Me.Stat_Grid1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ContextMenuDCCStat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Clear_Statistic = New System.Windows.Forms.ToolStripMenuItem
        Me.Stat_Grid2 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.StatusBarViewer = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        CType(Me.Stat_Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuDCCStat.SuspendLayout()
        CType(Me.Stat_Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Stat_Grid1
        '
        Me.Stat_Grid1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.Stat_Grid1.AllowEditing = False
        Me.Stat_Grid1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.Stat_Grid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Stat_Grid1.ColumnInfo = resources.GetString("Stat_Grid1.ColumnInfo")
        Me.Stat_Grid1.ContextMenuStrip = Me.ContextMenuDCCStat
        Me.Stat_Grid1.ExtendLastCol = True
        Me.Stat_Grid1.Location = New System.Drawing.Point(12, 12)
        Me.Stat_Grid1.Name = "Stat_Grid1"
        Me.Stat_Grid1.Rows.Count = 10
        Me.Stat_Grid1.Rows.DefaultSize = 17
        Me.Stat_Grid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Stat_Grid1.ShowSort = False
        Me.Stat_Grid1.Size = New System.Drawing.Size(440, 549)
        Me.Stat_Grid1.StyleInfo = resources.GetString("Stat_Grid1.StyleInfo")
        Me.Stat_Grid1.TabIndex = 248
        '
        'ContextMenuDCCStat
        '
        Me.ContextMenuDCCStat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Clear_Statistic})
        Me.ContextMenuDCCStat.Name = "ContextMenuDCCStat"
        Me.ContextMenuDCCStat.ShowImageMargin = False
        Me.ContextMenuDCCStat.Size = New System.Drawing.Size(127, 26)
        '
        'Clear_Statistic
        '
        Me.Clear_Statistic.Name = "Clear_Statistic"
        Me.Clear_Statistic.Size = New System.Drawing.Size(126, 22)
        Me.Clear_Statistic.Text = "Clear Statistic"
        '
        'Stat_Grid2
        '
        Me.Stat_Grid2.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.Stat_Grid2.AllowEditing = False
        Me.Stat_Grid2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.Stat_Grid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Stat_Grid2.ColumnInfo = resources.GetString("Stat_Grid2.ColumnInfo")
        Me.Stat_Grid2.ContextMenuStrip = Me.ContextMenuDCCStat
        Me.Stat_Grid2.ExtendLastCol = True
        Me.Stat_Grid2.Location = New System.Drawing.Point(458, 12)
        Me.Stat_Grid2.Name = "Stat_Grid2"
        Me.Stat_Grid2.Rows.Count = 10
        Me.Stat_Grid2.Rows.DefaultSize = 17
        Me.Stat_Grid2.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Stat_Grid2.Size = New System.Drawing.Size(461, 549)
        Me.Stat_Grid2.StyleInfo = resources.GetString("Stat_Grid2.StyleInfo")
        Me.Stat_Grid2.TabIndex = 249
        '
        'StatusBarViewer
        '
        Me.StatusBarViewer.Location = New System.Drawing.Point(0, 567)
        Me.StatusBarViewer.Name = "StatusBarViewer"
        Me.StatusBarViewer.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4})
        Me.StatusBarViewer.ShowPanels = True
        Me.StatusBarViewer.Size = New System.Drawing.Size(931, 22)
        Me.StatusBarViewer.TabIndex = 250
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 394
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 120
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 200
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        Me.StatusBarPanel4.Width = 200
        '
        'frmDCCStatistic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(931, 589)
        Me.Controls.Add(Me.StatusBarViewer)
        Me.Controls.Add(Me.Stat_Grid2)
        Me.Controls.Add(Me.Stat_Grid1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDCCStatistic"
        Me.Text = "DCCStatistics"
        CType(Me.Stat_Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuDCCStat.ResumeLayout(False)
        CType(Me.Stat_Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Stat_Grid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Stat_Grid2 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents StatusBarViewer As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ContextMenuDCCStat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Clear_Statistic As System.Windows.Forms.ToolStripMenuItem
End Class

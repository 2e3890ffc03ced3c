Imports System
Imports System.Drawing
Imports C1.Win.C1List

Partial Class frmSlotMessages
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents SlotList As C1.Win.C1List.C1List

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSlotMessages))
        Me.SlotList = New C1.Win.C1List.C1List()
        CType(Me.SlotList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SlotList
        '
        Me.SlotList.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.SlotList.Caption = ""
        Me.SlotList.CaptionHeight = 17
        Me.SlotList.ColumnCaptionHeight = 17
        Me.SlotList.ColumnFooterHeight = 17
        Me.SlotList.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.SlotList.DeadAreaBackColor = System.Drawing.SystemColors.ControlDark
        Me.SlotList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SlotList.Images.Add(CType(resources.GetObject("SlotList.Images"), System.Drawing.Image))
        Me.SlotList.ItemHeight = 15
        Me.SlotList.Location = New System.Drawing.Point(0, 0)
        Me.SlotList.MatchEntryTimeout = CType(2000, Long)
        Me.SlotList.Name = "SlotList"
        Me.SlotList.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.SlotList.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.SlotList.Size = New System.Drawing.Size(896, 430)
        Me.SlotList.TabIndex = 0
        Me.SlotList.PropBag = resources.GetString("SlotList.PropBag")
        '
        'frmSlotMessages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 430)
        Me.Controls.Add(Me.SlotList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSlotMessages"
        Me.Text = "Messages for Slot ..."
        CType(Me.SlotList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmALMdb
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

    Friend WithEvents ALMGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ALMGrid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ButtonAdd = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        CType(Me.ALMGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ALMGrid
        '
        Me.ALMGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.ALMGrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.ALMGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ALMGrid.ColumnInfo = "7,1,0,0,0,85,Columns:0{Width:20;Caption:"""";}" & vbTab & "1{Width:120;Caption:""Type"";}" & _
            vbTab & "2{Width:60;Caption:""ID"";}" & vbTab & "3{Width:60;Caption:""Adr"";}" & vbTab & _
            "4{Width:180;Caption:""Description"";}" & vbTab & "5{Width:180;Caption:""Comment"";}" & vbTab & _
            "6{Width:40;Caption:""Error"";AllowEditing:False;}" & vbTab
        Me.ALMGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
        Me.ALMGrid.Location = New System.Drawing.Point(0, 40)
        Me.ALMGrid.Name = "ALMGrid"
        Me.ALMGrid.Rows.Count = 1
        Me.ALMGrid.Rows.DefaultSize = 17
        Me.ALMGrid.Size = New System.Drawing.Size(684, 322)
        Me.ALMGrid.TabIndex = 3
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Location = New System.Drawing.Point(8, 8)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(75, 24)
        Me.ButtonAdd.TabIndex = 0
        Me.ButtonAdd.Text = "Add"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(91, 8)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 24)
        Me.ButtonDelete.TabIndex = 1
        Me.ButtonDelete.Text = "Delete"
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(174, 8)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(75, 24)
        Me.ButtonSave.TabIndex = 2
        Me.ButtonSave.Text = "Save"
        '
        'frmALMdb
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(684, 362)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonAdd)
        Me.Controls.Add(Me.ALMGrid)
        Me.Name = "frmALMdb"
        Me.Text = "ALM database"
        CType(Me.ALMGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

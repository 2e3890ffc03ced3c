Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplay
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

    Friend WithEvents ButtonRecord As System.Windows.Forms.Button
    Friend WithEvents ButtonReplay As System.Windows.Forms.Button
    Friend WithEvents LabelRecord As System.Windows.Forms.Label
    Friend WithEvents LabelReplay As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TimerReplay As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ButtonRecord = New System.Windows.Forms.Button
        Me.ButtonReplay = New System.Windows.Forms.Button
        Me.LabelRecord = New System.Windows.Forms.Label
        Me.LabelReplay = New System.Windows.Forms.Label
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.TimerReplay = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ButtonRecord
        '
        Me.ButtonRecord.Location = New System.Drawing.Point(16, 16)
        Me.ButtonRecord.Name = "ButtonRecord"
        Me.ButtonRecord.Size = New System.Drawing.Size(100, 24)
        Me.ButtonRecord.TabIndex = 0
        Me.ButtonRecord.Text = "Record"
        '
        'ButtonReplay
        '
        Me.ButtonReplay.Location = New System.Drawing.Point(16, 56)
        Me.ButtonReplay.Name = "ButtonReplay"
        Me.ButtonReplay.Size = New System.Drawing.Size(100, 24)
        Me.ButtonReplay.TabIndex = 1
        Me.ButtonReplay.Text = "Replay"
        '
        'LabelRecord
        '
        Me.LabelRecord.Location = New System.Drawing.Point(128, 20)
        Me.LabelRecord.Name = "LabelRecord"
        Me.LabelRecord.Size = New System.Drawing.Size(240, 16)
        Me.LabelRecord.TabIndex = 2
        Me.LabelRecord.Text = "Packets recorded: 0"
        '
        'LabelReplay
        '
        Me.LabelReplay.Location = New System.Drawing.Point(128, 60)
        Me.LabelReplay.Name = "LabelReplay"
        Me.LabelReplay.Size = New System.Drawing.Size(240, 16)
        Me.LabelReplay.TabIndex = 3
        Me.LabelReplay.Text = "Packets replayed: 0"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.Filter = "Log (*.log)|*.log"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "Log (*.log)|*.log|All files (*.*)|*.*"
        '
        'TimerReplay
        '
        '
        'frmReplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 96)
        Me.Controls.Add(Me.LabelReplay)
        Me.Controls.Add(Me.LabelRecord)
        Me.Controls.Add(Me.ButtonReplay)
        Me.Controls.Add(Me.ButtonRecord)
        Me.Name = "frmReplay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Record/Replay"
        Me.ResumeLayout(False)

    End Sub

End Class

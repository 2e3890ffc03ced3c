Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendMessageThrottle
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

    Friend WithEvents LabelID As System.Windows.Forms.Label
    Friend WithEvents TextBoxID As System.Windows.Forms.TextBox
    Friend WithEvents LabelData As System.Windows.Forms.Label
    Friend WithEvents TextBoxData As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSend As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelID = New System.Windows.Forms.Label
        Me.TextBoxID = New System.Windows.Forms.TextBox
        Me.LabelData = New System.Windows.Forms.Label
        Me.TextBoxData = New System.Windows.Forms.TextBox
        Me.ButtonSend = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelID
        '
        Me.LabelID.Location = New System.Drawing.Point(12, 15)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(200, 16)
        Me.LabelID.TabIndex = 0
        Me.LabelID.Text = "Throttle ID (0 = all throttles):"
        '
        'TextBoxID
        '
        Me.TextBoxID.Location = New System.Drawing.Point(220, 12)
        Me.TextBoxID.Name = "TextBoxID"
        Me.TextBoxID.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxID.TabIndex = 1
        Me.TextBoxID.Text = "0"
        '
        'LabelData
        '
        Me.LabelData.Location = New System.Drawing.Point(12, 42)
        Me.LabelData.Name = "LabelData"
        Me.LabelData.Size = New System.Drawing.Size(336, 16)
        Me.LabelData.TabIndex = 2
        Me.LabelData.Text = "Data D1 to D8 (up to 8 hex bytes, e.g. 01 02 03):"
        '
        'TextBoxData
        '
        Me.TextBoxData.Location = New System.Drawing.Point(12, 62)
        Me.TextBoxData.Name = "TextBoxData"
        Me.TextBoxData.Size = New System.Drawing.Size(336, 20)
        Me.TextBoxData.TabIndex = 3
        '
        'ButtonSend
        '
        Me.ButtonSend.Location = New System.Drawing.Point(200, 94)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(70, 24)
        Me.ButtonSend.TabIndex = 4
        Me.ButtonSend.Text = "Send"
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(278, 94)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(70, 24)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.Text = "Close"
        '
        'frmSendMessageThrottle
        '
        Me.AcceptButton = Me.ButtonSend
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(360, 128)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonSend)
        Me.Controls.Add(Me.TextBoxData)
        Me.Controls.Add(Me.LabelData)
        Me.Controls.Add(Me.TextBoxID)
        Me.Controls.Add(Me.LabelID)
        Me.MaximizeBox = False
        Me.Name = "frmSendMessageThrottle"
        Me.Text = "Throttle message"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

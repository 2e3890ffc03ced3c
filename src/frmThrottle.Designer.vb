Partial Public Class frmThrottle
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TrackBarSpeed As System.Windows.Forms.TrackBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBoxF0 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF12 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxAddress As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmThrottle))
        Me.TrackBarSpeed = New System.Windows.Forms.TrackBar
        Me.CheckBoxF0 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF1 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF2 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF3 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF5 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF6 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF7 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF8 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF9 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF10 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF11 = New System.Windows.Forms.CheckBox
        Me.CheckBoxF12 = New System.Windows.Forms.CheckBox
        Me.ComboBoxAddress = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.TrackBarSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrackBarSpeed
        '
        Me.TrackBarSpeed.Location = New System.Drawing.Point(8, 176)
        Me.TrackBarSpeed.Maximum = 20
        Me.TrackBarSpeed.Name = "TrackBarSpeed"
        Me.TrackBarSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TrackBarSpeed.Size = New System.Drawing.Size(136, 45)
        Me.TrackBarSpeed.TabIndex = 0
        Me.TrackBarSpeed.Value = 10
        '
        'CheckBoxF0
        '
        Me.CheckBoxF0.Location = New System.Drawing.Point(16, 40)
        Me.CheckBoxF0.Name = "CheckBoxF0"
        Me.CheckBoxF0.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF0.TabIndex = 1
        Me.CheckBoxF0.Text = "F0"
        '
        'CheckBoxF1
        '
        Me.CheckBoxF1.Location = New System.Drawing.Point(16, 64)
        Me.CheckBoxF1.Name = "CheckBoxF1"
        Me.CheckBoxF1.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF1.TabIndex = 2
        Me.CheckBoxF1.Text = "F1"
        '
        'CheckBoxF2
        '
        Me.CheckBoxF2.Location = New System.Drawing.Point(16, 88)
        Me.CheckBoxF2.Name = "CheckBoxF2"
        Me.CheckBoxF2.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF2.TabIndex = 3
        Me.CheckBoxF2.Text = "F2"
        '
        'CheckBoxF3
        '
        Me.CheckBoxF3.Location = New System.Drawing.Point(16, 112)
        Me.CheckBoxF3.Name = "CheckBoxF3"
        Me.CheckBoxF3.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF3.TabIndex = 4
        Me.CheckBoxF3.Text = "F3"
        '
        'CheckBoxF5
        '
        Me.CheckBoxF5.Location = New System.Drawing.Point(56, 40)
        Me.CheckBoxF5.Name = "CheckBoxF5"
        Me.CheckBoxF5.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF5.TabIndex = 5
        Me.CheckBoxF5.Text = "F5"
        '
        'CheckBoxF6
        '
        Me.CheckBoxF6.Location = New System.Drawing.Point(56, 64)
        Me.CheckBoxF6.Name = "CheckBoxF6"
        Me.CheckBoxF6.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF6.TabIndex = 6
        Me.CheckBoxF6.Text = "F6"
        '
        'CheckBoxF7
        '
        Me.CheckBoxF7.Location = New System.Drawing.Point(56, 88)
        Me.CheckBoxF7.Name = "CheckBoxF7"
        Me.CheckBoxF7.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF7.TabIndex = 7
        Me.CheckBoxF7.Text = "F7"
        '
        'CheckBoxF8
        '
        Me.CheckBoxF8.Location = New System.Drawing.Point(56, 112)
        Me.CheckBoxF8.Name = "CheckBoxF8"
        Me.CheckBoxF8.Size = New System.Drawing.Size(40, 24)
        Me.CheckBoxF8.TabIndex = 8
        Me.CheckBoxF8.Text = "F8"
        '
        'CheckBoxF9
        '
        Me.CheckBoxF9.Location = New System.Drawing.Point(96, 40)
        Me.CheckBoxF9.Name = "CheckBoxF9"
        Me.CheckBoxF9.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxF9.TabIndex = 9
        Me.CheckBoxF9.Text = "F9"
        '
        'CheckBoxF10
        '
        Me.CheckBoxF10.Location = New System.Drawing.Point(96, 64)
        Me.CheckBoxF10.Name = "CheckBoxF10"
        Me.CheckBoxF10.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxF10.TabIndex = 10
        Me.CheckBoxF10.Text = "F10"
        '
        'CheckBoxF11
        '
        Me.CheckBoxF11.Location = New System.Drawing.Point(96, 88)
        Me.CheckBoxF11.Name = "CheckBoxF11"
        Me.CheckBoxF11.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxF11.TabIndex = 11
        Me.CheckBoxF11.Text = "F11"
        '
        'CheckBoxF12
        '
        Me.CheckBoxF12.Location = New System.Drawing.Point(96, 112)
        Me.CheckBoxF12.Name = "CheckBoxF12"
        Me.CheckBoxF12.Size = New System.Drawing.Size(48, 24)
        Me.CheckBoxF12.TabIndex = 12
        Me.CheckBoxF12.Text = "F12"
        '
        'ComboBoxAddress
        '
        Me.ComboBoxAddress.Location = New System.Drawing.Point(16, 8)
        Me.ComboBoxAddress.Name = "ComboBoxAddress"
        Me.ComboBoxAddress.Size = New System.Drawing.Size(128, 21)
        Me.ComboBoxAddress.TabIndex = 13
        Me.ComboBoxAddress.Text = "Adress/Name"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(16, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 24)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Fw"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(96, 144)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 24)
        Me.Button2.TabIndex = 15
        Me.Button2.Text = "Bw"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(40, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "In Work"
        '
        'frmThrottle
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(160, 230)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBoxAddress)
        Me.Controls.Add(Me.CheckBoxF12)
        Me.Controls.Add(Me.CheckBoxF11)
        Me.Controls.Add(Me.CheckBoxF10)
        Me.Controls.Add(Me.CheckBoxF9)
        Me.Controls.Add(Me.CheckBoxF8)
        Me.Controls.Add(Me.CheckBoxF7)
        Me.Controls.Add(Me.CheckBoxF6)
        Me.Controls.Add(Me.CheckBoxF5)
        Me.Controls.Add(Me.CheckBoxF3)
        Me.Controls.Add(Me.CheckBoxF2)
        Me.Controls.Add(Me.CheckBoxF1)
        Me.Controls.Add(Me.CheckBoxF0)
        Me.Controls.Add(Me.TrackBarSpeed)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmThrottle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Throttle"
        CType(Me.TrackBarSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

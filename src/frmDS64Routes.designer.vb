<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDS64Routes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDS64Routes))
        Me.Radio1_C = New System.Windows.Forms.RadioButton()
        Me.Radio1_T = New System.Windows.Forms.RadioButton()
        Me.Radio2_T = New System.Windows.Forms.RadioButton()
        Me.Radio2_C = New System.Windows.Forms.RadioButton()
        Me.Radio3_T = New System.Windows.Forms.RadioButton()
        Me.Radio3_C = New System.Windows.Forms.RadioButton()
        Me.Radio6_T = New System.Windows.Forms.RadioButton()
        Me.Radio6_C = New System.Windows.Forms.RadioButton()
        Me.Radio5_T = New System.Windows.Forms.RadioButton()
        Me.Radio5_C = New System.Windows.Forms.RadioButton()
        Me.Radio4_T = New System.Windows.Forms.RadioButton()
        Me.Radio4_C = New System.Windows.Forms.RadioButton()
        Me.Radio8_T = New System.Windows.Forms.RadioButton()
        Me.Radio8_C = New System.Windows.Forms.RadioButton()
        Me.Radio7_T = New System.Windows.Forms.RadioButton()
        Me.Radio7_C = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Radio1_C
        '
        Me.Radio1_C.AutoSize = True
        Me.Radio1_C.Location = New System.Drawing.Point(15, 9)
        Me.Radio1_C.Name = "Radio1_C"
        Me.Radio1_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio1_C.TabIndex = 0
        Me.Radio1_C.Text = "Closed"
        Me.Radio1_C.UseVisualStyleBackColor = True
        '
        'Radio1_T
        '
        Me.Radio1_T.AutoSize = True
        Me.Radio1_T.Checked = True
        Me.Radio1_T.Location = New System.Drawing.Point(81, 9)
        Me.Radio1_T.Name = "Radio1_T"
        Me.Radio1_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio1_T.TabIndex = 1
        Me.Radio1_T.TabStop = True
        Me.Radio1_T.Text = "Thrown"
        Me.Radio1_T.UseVisualStyleBackColor = True
        '
        'Radio2_T
        '
        Me.Radio2_T.AutoSize = True
        Me.Radio2_T.Checked = True
        Me.Radio2_T.Location = New System.Drawing.Point(81, 0)
        Me.Radio2_T.Name = "Radio2_T"
        Me.Radio2_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio2_T.TabIndex = 4
        Me.Radio2_T.TabStop = True
        Me.Radio2_T.Text = "Thrown"
        Me.Radio2_T.UseVisualStyleBackColor = True
        '
        'Radio2_C
        '
        Me.Radio2_C.AutoSize = True
        Me.Radio2_C.Location = New System.Drawing.Point(18, 0)
        Me.Radio2_C.Name = "Radio2_C"
        Me.Radio2_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio2_C.TabIndex = 3
        Me.Radio2_C.Text = "Closed"
        Me.Radio2_C.UseVisualStyleBackColor = True
        '
        'Radio3_T
        '
        Me.Radio3_T.AutoSize = True
        Me.Radio3_T.Checked = True
        Me.Radio3_T.Location = New System.Drawing.Point(81, 3)
        Me.Radio3_T.Name = "Radio3_T"
        Me.Radio3_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio3_T.TabIndex = 7
        Me.Radio3_T.TabStop = True
        Me.Radio3_T.Text = "Thrown"
        Me.Radio3_T.UseVisualStyleBackColor = True
        '
        'Radio3_C
        '
        Me.Radio3_C.AutoSize = True
        Me.Radio3_C.Location = New System.Drawing.Point(18, 3)
        Me.Radio3_C.Name = "Radio3_C"
        Me.Radio3_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio3_C.TabIndex = 6
        Me.Radio3_C.Text = "Closed"
        Me.Radio3_C.UseVisualStyleBackColor = True
        '
        'Radio6_T
        '
        Me.Radio6_T.AutoSize = True
        Me.Radio6_T.Checked = True
        Me.Radio6_T.Location = New System.Drawing.Point(81, -1)
        Me.Radio6_T.Name = "Radio6_T"
        Me.Radio6_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio6_T.TabIndex = 14
        Me.Radio6_T.TabStop = True
        Me.Radio6_T.Text = "Thrown"
        Me.Radio6_T.UseVisualStyleBackColor = True
        '
        'Radio6_C
        '
        Me.Radio6_C.AutoSize = True
        Me.Radio6_C.Location = New System.Drawing.Point(15, 0)
        Me.Radio6_C.Name = "Radio6_C"
        Me.Radio6_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio6_C.TabIndex = 13
        Me.Radio6_C.Text = "Closed"
        Me.Radio6_C.UseVisualStyleBackColor = True
        '
        'Radio5_T
        '
        Me.Radio5_T.AutoSize = True
        Me.Radio5_T.Checked = True
        Me.Radio5_T.Location = New System.Drawing.Point(81, 1)
        Me.Radio5_T.Name = "Radio5_T"
        Me.Radio5_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio5_T.TabIndex = 12
        Me.Radio5_T.TabStop = True
        Me.Radio5_T.Text = "Thrown"
        Me.Radio5_T.UseVisualStyleBackColor = True
        '
        'Radio5_C
        '
        Me.Radio5_C.AutoSize = True
        Me.Radio5_C.Location = New System.Drawing.Point(15, 2)
        Me.Radio5_C.Name = "Radio5_C"
        Me.Radio5_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio5_C.TabIndex = 11
        Me.Radio5_C.Text = "Closed"
        Me.Radio5_C.UseVisualStyleBackColor = True
        '
        'Radio4_T
        '
        Me.Radio4_T.AutoSize = True
        Me.Radio4_T.Checked = True
        Me.Radio4_T.Location = New System.Drawing.Point(81, 3)
        Me.Radio4_T.Name = "Radio4_T"
        Me.Radio4_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio4_T.TabIndex = 10
        Me.Radio4_T.TabStop = True
        Me.Radio4_T.Text = "Thrown"
        Me.Radio4_T.UseVisualStyleBackColor = True
        '
        'Radio4_C
        '
        Me.Radio4_C.AutoSize = True
        Me.Radio4_C.Location = New System.Drawing.Point(18, 3)
        Me.Radio4_C.Name = "Radio4_C"
        Me.Radio4_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio4_C.TabIndex = 9
        Me.Radio4_C.Text = "Closed"
        Me.Radio4_C.UseVisualStyleBackColor = True
        '
        'Radio8_T
        '
        Me.Radio8_T.AutoSize = True
        Me.Radio8_T.Checked = True
        Me.Radio8_T.Location = New System.Drawing.Point(78, 3)
        Me.Radio8_T.Name = "Radio8_T"
        Me.Radio8_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio8_T.TabIndex = 18
        Me.Radio8_T.TabStop = True
        Me.Radio8_T.Text = "Thrown"
        Me.Radio8_T.UseVisualStyleBackColor = True
        '
        'Radio8_C
        '
        Me.Radio8_C.AutoSize = True
        Me.Radio8_C.Location = New System.Drawing.Point(15, 3)
        Me.Radio8_C.Name = "Radio8_C"
        Me.Radio8_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio8_C.TabIndex = 17
        Me.Radio8_C.Text = "Closed"
        Me.Radio8_C.UseVisualStyleBackColor = True
        '
        'Radio7_T
        '
        Me.Radio7_T.AutoSize = True
        Me.Radio7_T.Checked = True
        Me.Radio7_T.Location = New System.Drawing.Point(79, 0)
        Me.Radio7_T.Name = "Radio7_T"
        Me.Radio7_T.Size = New System.Drawing.Size(61, 17)
        Me.Radio7_T.TabIndex = 16
        Me.Radio7_T.TabStop = True
        Me.Radio7_T.Text = "Thrown"
        Me.Radio7_T.UseVisualStyleBackColor = True
        '
        'Radio7_C
        '
        Me.Radio7_C.AutoSize = True
        Me.Radio7_C.Location = New System.Drawing.Point(16, 0)
        Me.Radio7_C.Name = "Radio7_C"
        Me.Radio7_C.Size = New System.Drawing.Size(57, 17)
        Me.Radio7_C.TabIndex = 15
        Me.Radio7_C.Text = "Closed"
        Me.Radio7_C.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Radio1_T)
        Me.Panel1.Controls.Add(Me.Radio1_C)
        Me.Panel1.Location = New System.Drawing.Point(91, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(203, 29)
        Me.Panel1.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Radio2_T)
        Me.Panel2.Controls.Add(Me.Radio2_C)
        Me.Panel2.Location = New System.Drawing.Point(91, 53)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(203, 21)
        Me.Panel2.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Radio3_T)
        Me.Panel3.Controls.Add(Me.Radio3_C)
        Me.Panel3.Location = New System.Drawing.Point(91, 85)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(203, 22)
        Me.Panel3.TabIndex = 21
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Radio4_C)
        Me.Panel4.Controls.Add(Me.Radio4_T)
        Me.Panel4.Location = New System.Drawing.Point(91, 114)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(203, 23)
        Me.Panel4.TabIndex = 22
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Radio5_C)
        Me.Panel5.Controls.Add(Me.Radio5_T)
        Me.Panel5.Location = New System.Drawing.Point(91, 151)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(203, 21)
        Me.Panel5.TabIndex = 23
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Radio6_C)
        Me.Panel6.Controls.Add(Me.Radio6_T)
        Me.Panel6.Location = New System.Drawing.Point(91, 187)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(203, 18)
        Me.Panel6.TabIndex = 29
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Radio7_T)
        Me.Panel7.Controls.Add(Me.Radio7_C)
        Me.Panel7.Location = New System.Drawing.Point(91, 220)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(203, 19)
        Me.Panel7.TabIndex = 30
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Radio8_T)
        Me.Panel8.Controls.Add(Me.Radio8_C)
        Me.Panel8.Location = New System.Drawing.Point(91, 250)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(203, 23)
        Me.Panel8.TabIndex = 31
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(18, 18)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(61, 20)
        Me.TextBox1.TabIndex = 32
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(18, 53)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(61, 20)
        Me.TextBox2.TabIndex = 33
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(18, 85)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(61, 20)
        Me.TextBox3.TabIndex = 34
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(18, 116)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(61, 20)
        Me.TextBox4.TabIndex = 35
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(18, 150)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(61, 20)
        Me.TextBox5.TabIndex = 36
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(18, 185)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(61, 20)
        Me.TextBox6.TabIndex = 37
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(18, 219)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(61, 20)
        Me.TextBox7.TabIndex = 38
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(18, 250)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(61, 20)
        Me.TextBox8.TabIndex = 39
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmDS64Routes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(266, 290)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDS64Routes"
        Me.Text = "DS64Route  #"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Radio1_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio1_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio2_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio2_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio3_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio3_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio6_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio6_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio5_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio5_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio4_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio4_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio8_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio8_C As System.Windows.Forms.RadioButton
    Friend WithEvents Radio7_T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio7_C As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
End Class

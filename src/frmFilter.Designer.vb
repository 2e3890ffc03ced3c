<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents CheckedListBoxFilter As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonFilterON As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFilterOFF As System.Windows.Forms.RadioButton

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.CheckedListBoxFilter = New System.Windows.Forms.CheckedListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButtonFilterON = New System.Windows.Forms.RadioButton
        Me.RadioButtonFilterOFF = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'CheckedListBoxFilter
        '
        Me.CheckedListBoxFilter.CheckOnClick = True
        Me.CheckedListBoxFilter.Enabled = False
        Me.CheckedListBoxFilter.Location = New System.Drawing.Point(16, 64)
        Me.CheckedListBoxFilter.Name = "CheckedListBoxFilter"
        Me.CheckedListBoxFilter.Size = New System.Drawing.Size(240, 259)
        Me.CheckedListBoxFilter.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Included Messagetypes"
        '
        'RadioButtonFilterON
        '
        Me.RadioButtonFilterON.Location = New System.Drawing.Point(16, 8)
        Me.RadioButtonFilterON.Name = "RadioButtonFilterON"
        Me.RadioButtonFilterON.Size = New System.Drawing.Size(112, 24)
        Me.RadioButtonFilterON.TabIndex = 1
        Me.RadioButtonFilterON.Text = "Filtering enabled"
        '
        'RadioButtonFilterOFF
        '
        Me.RadioButtonFilterOFF.Location = New System.Drawing.Point(144, 8)
        Me.RadioButtonFilterOFF.Name = "RadioButtonFilterOFF"
        Me.RadioButtonFilterOFF.Size = New System.Drawing.Size(120, 24)
        Me.RadioButtonFilterOFF.TabIndex = 5
        Me.RadioButtonFilterOFF.Text = "Filtering disabled"
        '
        'frmFilter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 358)
        Me.Controls.Add(Me.RadioButtonFilterOFF)
        Me.Controls.Add(Me.RadioButtonFilterON)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckedListBoxFilter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.Text = "Loconet-Filter"
        Me.ResumeLayout(False)

    End Sub

End Class

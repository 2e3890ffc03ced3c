Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDCCFilter
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents RadioButtonFilterOFF As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFilterON As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckedListBoxFilter As System.Windows.Forms.CheckedListBox
    Friend WithEvents RadioButtonFilterOFFDCC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFilterONDCC As System.Windows.Forms.RadioButton
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDCCFilter))
        Me.RadioButtonFilterOFF = New System.Windows.Forms.RadioButton
        Me.RadioButtonFilterON = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckedListBoxFilter = New System.Windows.Forms.CheckedListBox
        Me.RadioButtonFilterOFFDCC = New System.Windows.Forms.RadioButton
        Me.RadioButtonFilterONDCC = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'RadioButtonFilterOFF
        '
        Me.RadioButtonFilterOFF.Location = New System.Drawing.Point(150, -24)
        Me.RadioButtonFilterOFF.Name = "RadioButtonFilterOFF"
        Me.RadioButtonFilterOFF.Size = New System.Drawing.Size(120, 24)
        Me.RadioButtonFilterOFF.TabIndex = 23
        Me.RadioButtonFilterOFF.Text = "Filtering disabled"
        '
        'RadioButtonFilterON
        '
        Me.RadioButtonFilterON.Location = New System.Drawing.Point(22, -24)
        Me.RadioButtonFilterON.Name = "RadioButtonFilterON"
        Me.RadioButtonFilterON.Size = New System.Drawing.Size(112, 24)
        Me.RadioButtonFilterON.TabIndex = 21
        Me.RadioButtonFilterON.Text = "Filtering enabled"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Included Messagetypes"
        '
        'CheckedListBoxFilter
        '
        Me.CheckedListBoxFilter.CheckOnClick = True
        Me.CheckedListBoxFilter.Enabled = False
        Me.CheckedListBoxFilter.Location = New System.Drawing.Point(16, 64)
        Me.CheckedListBoxFilter.Name = "CheckedListBoxFilter"
        Me.CheckedListBoxFilter.Size = New System.Drawing.Size(240, 229)
        Me.CheckedListBoxFilter.TabIndex = 22
        '
        'RadioButtonFilterOFFDCC
        '
        Me.RadioButtonFilterOFFDCC.Location = New System.Drawing.Point(144, 8)
        Me.RadioButtonFilterOFFDCC.Name = "RadioButtonFilterOFFDCC"
        Me.RadioButtonFilterOFFDCC.Size = New System.Drawing.Size(120, 24)
        Me.RadioButtonFilterOFFDCC.TabIndex = 25
        Me.RadioButtonFilterOFFDCC.Text = "Filtering disabled"
        '
        'RadioButtonFilterONDCC
        '
        Me.RadioButtonFilterONDCC.Location = New System.Drawing.Point(16, 8)
        Me.RadioButtonFilterONDCC.Name = "RadioButtonFilterONDCC"
        Me.RadioButtonFilterONDCC.Size = New System.Drawing.Size(112, 24)
        Me.RadioButtonFilterONDCC.TabIndex = 26
        Me.RadioButtonFilterONDCC.Text = "Filtering enabled"
        '
        'frmDCCFilter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 299)
        Me.Controls.Add(Me.RadioButtonFilterONDCC)
        Me.Controls.Add(Me.RadioButtonFilterOFFDCC)
        Me.Controls.Add(Me.RadioButtonFilterOFF)
        Me.Controls.Add(Me.RadioButtonFilterON)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckedListBoxFilter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDCCFilter"
        Me.Text = "DCCFilter"
        Me.ResumeLayout(False)

    End Sub

End Class

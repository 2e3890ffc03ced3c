<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdccMessages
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ListBoxDCC As System.Windows.Forms.ListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdccMessages))
        Me.ListBoxDCC = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'ListBoxDCC
        '
        Me.ListBoxDCC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBoxDCC.Location = New System.Drawing.Point(0, 0)
        Me.ListBoxDCC.Name = "ListBoxDCC"
        Me.ListBoxDCC.Size = New System.Drawing.Size(752, 264)
        Me.ListBoxDCC.TabIndex = 1
        '
        'frmdccMessages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 266)
        Me.Controls.Add(Me.ListBoxDCC)
        Me.Icon = (CType(resources.GetObject("$this.Icon"), System.Drawing.Icon))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmdccMessages"
        Me.Text = "dccMessages"
        Me.ResumeLayout(False)

    End Sub

End Class

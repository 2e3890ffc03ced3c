Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTurnoutChecker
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelCurrent As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownSeconds As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents ButtonProblem As System.Windows.Forms.Button
    Friend WithEvents ListViewTurnouts As System.Windows.Forms.ListView
    Friend WithEvents ColumnAdr As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnType As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnRequest As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnFeedback As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewProblems As System.Windows.Forms.ListView
    Friend WithEvents ColumnTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnProblemAdr As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnProblemDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnProblem As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnComment As System.Windows.Forms.ColumnHeader

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelCurrent = New System.Windows.Forms.Label
        Me.NumericUpDownSeconds = New System.Windows.Forms.NumericUpDown
        Me.ButtonStart = New System.Windows.Forms.Button
        Me.ButtonStop = New System.Windows.Forms.Button
        Me.ButtonProblem = New System.Windows.Forms.Button
        Me.ListViewTurnouts = New System.Windows.Forms.ListView
        Me.ColumnAdr = New System.Windows.Forms.ColumnHeader
        Me.ColumnType = New System.Windows.Forms.ColumnHeader
        Me.ColumnDescription = New System.Windows.Forms.ColumnHeader
        Me.ColumnRequest = New System.Windows.Forms.ColumnHeader
        Me.ColumnFeedback = New System.Windows.Forms.ColumnHeader
        Me.ListViewProblems = New System.Windows.Forms.ListView
        Me.ColumnTime = New System.Windows.Forms.ColumnHeader
        Me.ColumnProblemAdr = New System.Windows.Forms.ColumnHeader
        Me.ColumnProblemDescription = New System.Windows.Forms.ColumnHeader
        Me.ColumnProblem = New System.Windows.Forms.ColumnHeader
        Me.ColumnComment = New System.Windows.Forms.ColumnHeader
        CType(Me.NumericUpDownSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Seconds:"
        '
        'NumericUpDownSeconds
        '
        Me.NumericUpDownSeconds.Location = New System.Drawing.Point(64, 9)
        Me.NumericUpDownSeconds.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NumericUpDownSeconds.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownSeconds.Name = "NumericUpDownSeconds"
        Me.NumericUpDownSeconds.Size = New System.Drawing.Size(48, 20)
        Me.NumericUpDownSeconds.TabIndex = 1
        Me.NumericUpDownSeconds.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'ButtonStart
        '
        Me.ButtonStart.Location = New System.Drawing.Point(128, 8)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(75, 24)
        Me.ButtonStart.TabIndex = 2
        Me.ButtonStart.Text = "Start"
        '
        'ButtonStop
        '
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Location = New System.Drawing.Point(211, 8)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(75, 24)
        Me.ButtonStop.TabIndex = 3
        Me.ButtonStop.Text = "Stop"
        '
        'ButtonProblem
        '
        Me.ButtonProblem.Location = New System.Drawing.Point(294, 8)
        Me.ButtonProblem.Name = "ButtonProblem"
        Me.ButtonProblem.Size = New System.Drawing.Size(75, 24)
        Me.ButtonProblem.TabIndex = 4
        Me.ButtonProblem.Text = "Problem..."
        '
        'LabelCurrent
        '
        Me.LabelCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCurrent.Location = New System.Drawing.Point(384, 12)
        Me.LabelCurrent.Name = "LabelCurrent"
        Me.LabelCurrent.Size = New System.Drawing.Size(200, 16)
        Me.LabelCurrent.TabIndex = 5
        '
        'ListViewTurnouts
        '
        Me.ListViewTurnouts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewTurnouts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnAdr, Me.ColumnType, Me.ColumnDescription, Me.ColumnRequest, Me.ColumnFeedback})
        Me.ListViewTurnouts.FullRowSelect = True
        Me.ListViewTurnouts.GridLines = True
        Me.ListViewTurnouts.HideSelection = False
        Me.ListViewTurnouts.Location = New System.Drawing.Point(8, 40)
        Me.ListViewTurnouts.MultiSelect = False
        Me.ListViewTurnouts.Name = "ListViewTurnouts"
        Me.ListViewTurnouts.Size = New System.Drawing.Size(576, 200)
        Me.ListViewTurnouts.TabIndex = 6
        Me.ListViewTurnouts.View = System.Windows.Forms.View.Details
        '
        'ColumnAdr
        '
        Me.ColumnAdr.Text = "Adr"
        Me.ColumnAdr.Width = 50
        '
        'ColumnType
        '
        Me.ColumnType.Text = "Type"
        Me.ColumnType.Width = 110
        '
        'ColumnDescription
        '
        Me.ColumnDescription.Text = "Description"
        Me.ColumnDescription.Width = 220
        '
        'ColumnRequest
        '
        Me.ColumnRequest.Text = "Request"
        Me.ColumnRequest.Width = 80
        '
        'ColumnFeedback
        '
        Me.ColumnFeedback.Text = "Feedback"
        Me.ColumnFeedback.Width = 80
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 248)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Problems:"
        '
        'ListViewProblems
        '
        Me.ListViewProblems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewProblems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnTime, Me.ColumnProblemAdr, Me.ColumnProblemDescription, Me.ColumnProblem, Me.ColumnComment})
        Me.ListViewProblems.FullRowSelect = True
        Me.ListViewProblems.GridLines = True
        Me.ListViewProblems.Location = New System.Drawing.Point(8, 266)
        Me.ListViewProblems.Name = "ListViewProblems"
        Me.ListViewProblems.Size = New System.Drawing.Size(576, 146)
        Me.ListViewProblems.TabIndex = 8
        Me.ListViewProblems.View = System.Windows.Forms.View.Details
        '
        'ColumnTime
        '
        Me.ColumnTime.Text = "Time"
        Me.ColumnTime.Width = 70
        '
        'ColumnProblemAdr
        '
        Me.ColumnProblemAdr.Text = "Adr"
        Me.ColumnProblemAdr.Width = 50
        '
        'ColumnProblemDescription
        '
        Me.ColumnProblemDescription.Text = "Description"
        Me.ColumnProblemDescription.Width = 150
        '
        'ColumnProblem
        '
        Me.ColumnProblem.Text = "Problem"
        Me.ColumnProblem.Width = 110
        '
        'ColumnComment
        '
        Me.ColumnComment.Text = "Comment"
        Me.ColumnComment.Width = 190
        '
        'frmTurnoutChecker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 420)
        Me.Controls.Add(Me.ListViewProblems)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListViewTurnouts)
        Me.Controls.Add(Me.LabelCurrent)
        Me.Controls.Add(Me.ButtonProblem)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.NumericUpDownSeconds)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmTurnoutChecker"
        Me.Text = "Turnout Checker"
        CType(Me.NumericUpDownSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class

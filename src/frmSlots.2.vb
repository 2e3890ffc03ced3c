' Declares the form's designer-generated controls, two text boxes and two labels; WithEvents lets
' Handles clauses in the partial class bind to their events.
Option Strict On
Option Explicit On

Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents TextBoxActiveSlots As System.Windows.Forms.TextBox
    Public WithEvents Label_MaxUsedSlots As System.Windows.Forms.Label
    Public WithEvents TextBoxMaxUsedSlots As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
#End Region


End Class

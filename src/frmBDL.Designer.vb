Partial Class frmBDL
  Inherits System.Windows.Forms.Form

  Public WithEvents Button_Update_Counter As System.Windows.Forms.Button
  Public WithEvents Label_Collisions As System.Windows.Forms.Label
  Public WithEvents Label_Bad As System.Windows.Forms.Label
  Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
  Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
  Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
  Friend WithEvents Grid As C1.Win.C1FlexGrid.C1FlexGrid
  Friend WithEvents CheckBoxAutoReset As System.Windows.Forms.CheckBox
  Friend WithEvents CheckBoxStop As System.Windows.Forms.CheckBox
  Friend WithEvents ButtonFreeze As System.Windows.Forms.Button
  Friend WithEvents List As C1.Win.C1List.C1List
  Friend WithEvents ComboBoxDS As System.Windows.Forms.ComboBox
  Friend WithEvents NumericUpDownInterrogate As System.Windows.Forms.NumericUpDown
  Public WithEvents TextBoxCorrupted As System.Windows.Forms.TextBox
  Public WithEvents Label3 As System.Windows.Forms.Label
  Public WithEvents Labelse As System.Windows.Forms.Label
  Public WithEvents TextBoxse_Messages As System.Windows.Forms.TextBox
  Friend WithEvents ImageList As System.Windows.Forms.ImageList
  Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
  Friend WithEvents ButtonList As System.Windows.Forms.Button
End Class

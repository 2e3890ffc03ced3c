Partial Class frmSettingsHW
    Inherits System.Windows.Forms.Form


    Friend WithEvents ButtonBDLSetDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonBDLSaveDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonBDLWriteModified As System.Windows.Forms.Button
    Friend WithEvents TabPM4x As System.Windows.Forms.TabPage
    Friend WithEvents TabSe8 As System.Windows.Forms.TabPage
    Friend WithEvents PM_Grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ButtonPMWriteModified As System.Windows.Forms.Button
    Friend WithEvents ButtonPMCompareWithDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonPMSetDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonPMSaveDefault As System.Windows.Forms.Button
    Friend WithEvents ComboBoxBDL As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxPM As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxSe As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSECompareWithDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonSESetDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonSESaveDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonSeWriteModified As System.Windows.Forms.Button
    Friend WithEvents SE_Grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ButtonBDLRead As System.Windows.Forms.Button
    Friend WithEvents ButtonPMRead As System.Windows.Forms.Button
    Friend WithEvents ButtonSeRead As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents BDL_grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPageCML As System.Windows.Forms.TabPage
    Friend WithEvents CML_Grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabLocoIO As System.Windows.Forms.TabPage
    Friend WithEvents LocoIO_Grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabDS64 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonDS64Read As System.Windows.Forms.Button
    Friend WithEvents ComboBoxDS64 As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonDS64CompareWithDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonDS64SetDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonDS64SaveDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonDS64WriteModified As System.Windows.Forms.Button
    Friend WithEvents TabDCS100 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonDCSRead As System.Windows.Forms.Button
    Friend WithEvents ComboBoxDCS As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonDCS100CompareDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonDCS100SetDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonDCS100SaveDefault As System.Windows.Forms.Button
    Friend WithEvents ButtonDCS100WriteModified As System.Windows.Forms.Button
    Friend WithEvents DCS_grid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DS64_Grid As C1.Win.C1FlexGrid.C1FlexGrid
End Class

Partial Class frmSettingsHW
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingsHW))
        Me.TabControlSettingsHW = New System.Windows.Forms.TabControl
        Me.TabDCS100 = New System.Windows.Forms.TabPage
        Me.ButtonDCSRead = New System.Windows.Forms.Button
        Me.ComboBoxDCS = New System.Windows.Forms.ComboBox
        Me.ButtonDCS100CompareDefault = New System.Windows.Forms.Button
        Me.ButtonDCS100SetDefault = New System.Windows.Forms.Button
        Me.ButtonDCS100SaveDefault = New System.Windows.Forms.Button
        Me.ButtonDCS100WriteModified = New System.Windows.Forms.Button
        Me.DCS_grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabBDL16x = New System.Windows.Forms.TabPage
        Me.ButtonBDLRead = New System.Windows.Forms.Button
        Me.ComboBoxBDL = New System.Windows.Forms.ComboBox
        Me.ButtonBDLCompareWithDefault = New System.Windows.Forms.Button
        Me.ButtonBDLSetDefault = New System.Windows.Forms.Button
        Me.ButtonBDLSaveDefault = New System.Windows.Forms.Button
        Me.ButtonBDLWriteModified = New System.Windows.Forms.Button
        Me.BDL_grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPM4x = New System.Windows.Forms.TabPage
        Me.ButtonPMRead = New System.Windows.Forms.Button
        Me.ComboBoxPM = New System.Windows.Forms.ComboBox
        Me.PM_Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ButtonPMCompareWithDefault = New System.Windows.Forms.Button
        Me.ButtonPMSetDefault = New System.Windows.Forms.Button
        Me.ButtonPMSaveDefault = New System.Windows.Forms.Button
        Me.ButtonPMWriteModified = New System.Windows.Forms.Button
        Me.TabSe8 = New System.Windows.Forms.TabPage
        Me.ButtonSeRead = New System.Windows.Forms.Button
        Me.ComboBoxSe = New System.Windows.Forms.ComboBox
        Me.ButtonSECompareWithDefault = New System.Windows.Forms.Button
        Me.ButtonSESetDefault = New System.Windows.Forms.Button
        Me.ButtonSESaveDefault = New System.Windows.Forms.Button
        Me.ButtonSeWriteModified = New System.Windows.Forms.Button
        Me.SE_Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabDS64 = New System.Windows.Forms.TabPage
        Me.ButtonDS64Read = New System.Windows.Forms.Button
        Me.ComboBoxDS64 = New System.Windows.Forms.ComboBox
        Me.ButtonDS64CompareWithDefault = New System.Windows.Forms.Button
        Me.ButtonDS64SetDefault = New System.Windows.Forms.Button
        Me.ButtonDS64SaveDefault = New System.Windows.Forms.Button
        Me.ButtonDS64WriteModified = New System.Windows.Forms.Button
        Me.DS64_Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabPageCML = New System.Windows.Forms.TabPage
        Me.CML_Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TabLocoIO = New System.Windows.Forms.TabPage
        Me.LocoIO_Grid = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.TabControlSettingsHW.SuspendLayout()
        Me.TabDCS100.SuspendLayout()
        CType(Me.DCS_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabBDL16x.SuspendLayout()
        CType(Me.BDL_grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPM4x.SuspendLayout()
        CType(Me.PM_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSe8.SuspendLayout()
        CType(Me.SE_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDS64.SuspendLayout()
        CType(Me.DS64_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCML.SuspendLayout()
        CType(Me.CML_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabLocoIO.SuspendLayout()
        CType(Me.LocoIO_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlSettingsHW
        '
        Me.TabControlSettingsHW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlSettingsHW.Controls.Add(Me.TabDCS100)
        Me.TabControlSettingsHW.Controls.Add(Me.TabBDL16x)
        Me.TabControlSettingsHW.Controls.Add(Me.TabPM4x)
        Me.TabControlSettingsHW.Controls.Add(Me.TabSe8)
        Me.TabControlSettingsHW.Controls.Add(Me.TabDS64)
        Me.TabControlSettingsHW.Controls.Add(Me.TabPageCML)
        Me.TabControlSettingsHW.Controls.Add(Me.TabLocoIO)
        Me.TabControlSettingsHW.Location = New System.Drawing.Point(8, 16)
        Me.TabControlSettingsHW.Name = "TabControlSettingsHW"
        Me.TabControlSettingsHW.SelectedIndex = 0
        Me.TabControlSettingsHW.Size = New System.Drawing.Size(984, 616)
        Me.TabControlSettingsHW.TabIndex = 0
        '
        'TabDCS100
        '
        Me.TabDCS100.Controls.Add(Me.ButtonDCSRead)
        Me.TabDCS100.Controls.Add(Me.ComboBoxDCS)
        Me.TabDCS100.Controls.Add(Me.ButtonDCS100CompareDefault)
        Me.TabDCS100.Controls.Add(Me.ButtonDCS100SetDefault)
        Me.TabDCS100.Controls.Add(Me.ButtonDCS100SaveDefault)
        Me.TabDCS100.Controls.Add(Me.ButtonDCS100WriteModified)
        Me.TabDCS100.Controls.Add(Me.DCS_grid)
        Me.TabDCS100.Location = New System.Drawing.Point(4, 22)
        Me.TabDCS100.Name = "TabDCS100"
        Me.TabDCS100.Size = New System.Drawing.Size(976, 590)
        Me.TabDCS100.TabIndex = 0
        Me.TabDCS100.Text = "Command Station"
        Me.TabDCS100.ToolTipText = "Command Station"
        Me.TabDCS100.UseVisualStyleBackColor = True
        '
        'ButtonDCSRead
        '
        Me.ButtonDCSRead.Enabled = False
        Me.ButtonDCSRead.Location = New System.Drawing.Point(136, 8)
        Me.ButtonDCSRead.Name = "ButtonDCSRead"
        Me.ButtonDCSRead.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDCSRead.TabIndex = 257
        Me.ButtonDCSRead.Text = "Read"
        '
        'ComboBoxDCS
        '
        Me.ComboBoxDCS.Enabled = False
        Me.ComboBoxDCS.Items.AddRange(New Object() {"Easy View", "Major Opsw", "All Opsw"})
        Me.ComboBoxDCS.Location = New System.Drawing.Point(16, 8)
        Me.ComboBoxDCS.Name = "ComboBoxDCS"
        Me.ComboBoxDCS.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxDCS.TabIndex = 254
        Me.ComboBoxDCS.Text = "Easy View"
        '
        'ButtonDCS100CompareDefault
        '
        Me.ButtonDCS100CompareDefault.Enabled = False
        Me.ButtonDCS100CompareDefault.Location = New System.Drawing.Point(360, 8)
        Me.ButtonDCS100CompareDefault.Name = "ButtonDCS100CompareDefault"
        Me.ButtonDCS100CompareDefault.Size = New System.Drawing.Size(136, 24)
        Me.ButtonDCS100CompareDefault.TabIndex = 253
        Me.ButtonDCS100CompareDefault.Text = "Compare With Default"
        '
        'ButtonDCS100SetDefault
        '
        Me.ButtonDCS100SetDefault.Enabled = False
        Me.ButtonDCS100SetDefault.Location = New System.Drawing.Point(512, 8)
        Me.ButtonDCS100SetDefault.Name = "ButtonDCS100SetDefault"
        Me.ButtonDCS100SetDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDCS100SetDefault.TabIndex = 252
        Me.ButtonDCS100SetDefault.Text = "Set to Default"
        '
        'ButtonDCS100SaveDefault
        '
        Me.ButtonDCS100SaveDefault.Enabled = False
        Me.ButtonDCS100SaveDefault.Location = New System.Drawing.Point(616, 8)
        Me.ButtonDCS100SaveDefault.Name = "ButtonDCS100SaveDefault"
        Me.ButtonDCS100SaveDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDCS100SaveDefault.TabIndex = 251
        Me.ButtonDCS100SaveDefault.Text = "Save Default"
        '
        'ButtonDCS100WriteModified
        '
        Me.ButtonDCS100WriteModified.Enabled = False
        Me.ButtonDCS100WriteModified.Location = New System.Drawing.Point(248, 8)
        Me.ButtonDCS100WriteModified.Name = "ButtonDCS100WriteModified"
        Me.ButtonDCS100WriteModified.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDCS100WriteModified.TabIndex = 248
        Me.ButtonDCS100WriteModified.Text = "WriteModified"
        '
        'DCS_grid
        '
        Me.DCS_grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.DCS_grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.DCS_grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DCS_grid.ColumnInfo = "2,0,0,0,0,85,Columns:0{Width:54;Name:""OPSW"";Caption:""OPSW#"";AllowEditing:False;}" & _
            vbTab & "1{Width:243;Caption:""Description"";AllowEditing:False;Style:""TextAlign:LeftC" & _
            "enter;"";}" & vbTab
        Me.DCS_grid.Cursor = System.Windows.Forms.Cursors.Default
        Me.DCS_grid.Location = New System.Drawing.Point(0, 38)
        Me.DCS_grid.Name = "DCS_grid"
        Me.DCS_grid.Rows.Count = 1
        Me.DCS_grid.Rows.DefaultSize = 17
        Me.DCS_grid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.DCS_grid.Size = New System.Drawing.Size(976, 534)
        Me.DCS_grid.StyleInfo = resources.GetString("DCS_grid.StyleInfo")
        Me.DCS_grid.TabIndex = 247
        '
        'TabBDL16x
        '
        Me.TabBDL16x.Controls.Add(Me.ButtonBDLRead)
        Me.TabBDL16x.Controls.Add(Me.ComboBoxBDL)
        Me.TabBDL16x.Controls.Add(Me.ButtonBDLCompareWithDefault)
        Me.TabBDL16x.Controls.Add(Me.ButtonBDLSetDefault)
        Me.TabBDL16x.Controls.Add(Me.ButtonBDLSaveDefault)
        Me.TabBDL16x.Controls.Add(Me.ButtonBDLWriteModified)
        Me.TabBDL16x.Controls.Add(Me.BDL_grid)
        Me.TabBDL16x.Location = New System.Drawing.Point(4, 22)
        Me.TabBDL16x.Name = "TabBDL16x"
        Me.TabBDL16x.Size = New System.Drawing.Size(976, 590)
        Me.TabBDL16x.TabIndex = 1
        Me.TabBDL16x.Text = "BDL16x"
        Me.TabBDL16x.ToolTipText = "BDL16x Modules"
        Me.TabBDL16x.UseVisualStyleBackColor = True
        '
        'ButtonBDLRead
        '
        Me.ButtonBDLRead.Enabled = False
        Me.ButtonBDLRead.Location = New System.Drawing.Point(136, 8)
        Me.ButtonBDLRead.Name = "ButtonBDLRead"
        Me.ButtonBDLRead.Size = New System.Drawing.Size(88, 24)
        Me.ButtonBDLRead.TabIndex = 256
        Me.ButtonBDLRead.Text = "Read"
        '
        'ComboBoxBDL
        '
        Me.ComboBoxBDL.Enabled = False
        Me.ComboBoxBDL.Items.AddRange(New Object() {"Major Opsw", "All Opsw"})
        Me.ComboBoxBDL.Location = New System.Drawing.Point(16, 8)
        Me.ComboBoxBDL.Name = "ComboBoxBDL"
        Me.ComboBoxBDL.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxBDL.TabIndex = 255
        Me.ComboBoxBDL.Text = "Major Opsw"
        '
        'ButtonBDLCompareWithDefault
        '
        Me.ButtonBDLCompareWithDefault.Enabled = False
        Me.ButtonBDLCompareWithDefault.Location = New System.Drawing.Point(360, 8)
        Me.ButtonBDLCompareWithDefault.Name = "ButtonBDLCompareWithDefault"
        Me.ButtonBDLCompareWithDefault.Size = New System.Drawing.Size(136, 24)
        Me.ButtonBDLCompareWithDefault.TabIndex = 179
        Me.ButtonBDLCompareWithDefault.Text = "Compare With Default"
        '
        'ButtonBDLSetDefault
        '
        Me.ButtonBDLSetDefault.Enabled = False
        Me.ButtonBDLSetDefault.Location = New System.Drawing.Point(512, 8)
        Me.ButtonBDLSetDefault.Name = "ButtonBDLSetDefault"
        Me.ButtonBDLSetDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonBDLSetDefault.TabIndex = 178
        Me.ButtonBDLSetDefault.Text = "Set to Default"
        '
        'ButtonBDLSaveDefault
        '
        Me.ButtonBDLSaveDefault.Enabled = False
        Me.ButtonBDLSaveDefault.Location = New System.Drawing.Point(616, 8)
        Me.ButtonBDLSaveDefault.Name = "ButtonBDLSaveDefault"
        Me.ButtonBDLSaveDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonBDLSaveDefault.TabIndex = 177
        Me.ButtonBDLSaveDefault.Text = "Save Default"
        '
        'ButtonBDLWriteModified
        '
        Me.ButtonBDLWriteModified.Enabled = False
        Me.ButtonBDLWriteModified.Location = New System.Drawing.Point(248, 8)
        Me.ButtonBDLWriteModified.Name = "ButtonBDLWriteModified"
        Me.ButtonBDLWriteModified.Size = New System.Drawing.Size(88, 24)
        Me.ButtonBDLWriteModified.TabIndex = 171
        Me.ButtonBDLWriteModified.Text = "WriteModified"
        '
        'BDL_grid
        '
        Me.BDL_grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.BDL_grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.BDL_grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BDL_grid.ColumnInfo = "2,2,0,0,0,85,Columns:0{Width:54;Name:""OPSW"";Caption:""OPSW#"";AllowEditing:False;}" & _
            vbTab & "1{Width:246;Caption:""Description"";AllowEditing:False;Style:""TextAlign:Left" & _
            "Center;"";}" & vbTab
        Me.BDL_grid.Location = New System.Drawing.Point(0, 38)
        Me.BDL_grid.Name = "BDL_grid"
        Me.BDL_grid.Rows.Count = 1
        Me.BDL_grid.Rows.DefaultSize = 17
        Me.BDL_grid.Size = New System.Drawing.Size(976, 538)
        Me.BDL_grid.StyleInfo = resources.GetString("BDL_grid.StyleInfo")
        Me.BDL_grid.TabIndex = 170
        '
        'TabPM4x
        '
        Me.TabPM4x.Controls.Add(Me.ButtonPMRead)
        Me.TabPM4x.Controls.Add(Me.ComboBoxPM)
        Me.TabPM4x.Controls.Add(Me.PM_Grid)
        Me.TabPM4x.Controls.Add(Me.ButtonPMCompareWithDefault)
        Me.TabPM4x.Controls.Add(Me.ButtonPMSetDefault)
        Me.TabPM4x.Controls.Add(Me.ButtonPMSaveDefault)
        Me.TabPM4x.Controls.Add(Me.ButtonPMWriteModified)
        Me.TabPM4x.Location = New System.Drawing.Point(4, 22)
        Me.TabPM4x.Name = "TabPM4x"
        Me.TabPM4x.Size = New System.Drawing.Size(976, 590)
        Me.TabPM4x.TabIndex = 2
        Me.TabPM4x.Text = "PM4x"
        Me.TabPM4x.ToolTipText = "PM4x Modules"
        Me.TabPM4x.UseVisualStyleBackColor = True
        '
        'ButtonPMRead
        '
        Me.ButtonPMRead.Enabled = False
        Me.ButtonPMRead.Location = New System.Drawing.Point(136, 8)
        Me.ButtonPMRead.Name = "ButtonPMRead"
        Me.ButtonPMRead.Size = New System.Drawing.Size(88, 24)
        Me.ButtonPMRead.TabIndex = 257
        Me.ButtonPMRead.Text = "Read"
        '
        'ComboBoxPM
        '
        Me.ComboBoxPM.Enabled = False
        Me.ComboBoxPM.Items.AddRange(New Object() {"Easy View", "Major Opsw", "All Opsw"})
        Me.ComboBoxPM.Location = New System.Drawing.Point(16, 8)
        Me.ComboBoxPM.Name = "ComboBoxPM"
        Me.ComboBoxPM.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxPM.TabIndex = 255
        Me.ComboBoxPM.Text = "Easy View"
        '
        'PM_Grid
        '
        Me.PM_Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.PM_Grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.PM_Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PM_Grid.ColumnInfo = "2,0,0,0,0,85,Columns:0{Width:54;Name:""OPSW"";Caption:""OPSW#"";AllowEditing:False;}" & _
            vbTab & "1{Width:243;Caption:""Description"";AllowEditing:False;Style:""TextAlign:LeftC" & _
            "enter;"";}" & vbTab
        Me.PM_Grid.Location = New System.Drawing.Point(0, 40)
        Me.PM_Grid.Name = "PM_Grid"
        Me.PM_Grid.Rows.Count = 1
        Me.PM_Grid.Rows.DefaultSize = 17
        Me.PM_Grid.Size = New System.Drawing.Size(976, 536)
        Me.PM_Grid.StyleInfo = resources.GetString("PM_Grid.StyleInfo")
        Me.PM_Grid.TabIndex = 187
        '
        'ButtonPMCompareWithDefault
        '
        Me.ButtonPMCompareWithDefault.Enabled = False
        Me.ButtonPMCompareWithDefault.Location = New System.Drawing.Point(360, 8)
        Me.ButtonPMCompareWithDefault.Name = "ButtonPMCompareWithDefault"
        Me.ButtonPMCompareWithDefault.Size = New System.Drawing.Size(136, 24)
        Me.ButtonPMCompareWithDefault.TabIndex = 186
        Me.ButtonPMCompareWithDefault.Text = "Compare With Default"
        '
        'ButtonPMSetDefault
        '
        Me.ButtonPMSetDefault.Enabled = False
        Me.ButtonPMSetDefault.Location = New System.Drawing.Point(512, 8)
        Me.ButtonPMSetDefault.Name = "ButtonPMSetDefault"
        Me.ButtonPMSetDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonPMSetDefault.TabIndex = 185
        Me.ButtonPMSetDefault.Text = "Set to Default"
        '
        'ButtonPMSaveDefault
        '
        Me.ButtonPMSaveDefault.Enabled = False
        Me.ButtonPMSaveDefault.Location = New System.Drawing.Point(616, 8)
        Me.ButtonPMSaveDefault.Name = "ButtonPMSaveDefault"
        Me.ButtonPMSaveDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonPMSaveDefault.TabIndex = 184
        Me.ButtonPMSaveDefault.Text = "Save Default"
        '
        'ButtonPMWriteModified
        '
        Me.ButtonPMWriteModified.Enabled = False
        Me.ButtonPMWriteModified.Location = New System.Drawing.Point(248, 8)
        Me.ButtonPMWriteModified.Name = "ButtonPMWriteModified"
        Me.ButtonPMWriteModified.Size = New System.Drawing.Size(88, 24)
        Me.ButtonPMWriteModified.TabIndex = 181
        Me.ButtonPMWriteModified.Text = "WriteModified"
        '
        'TabSe8
        '
        Me.TabSe8.Controls.Add(Me.ButtonSeRead)
        Me.TabSe8.Controls.Add(Me.ComboBoxSe)
        Me.TabSe8.Controls.Add(Me.ButtonSECompareWithDefault)
        Me.TabSe8.Controls.Add(Me.ButtonSESetDefault)
        Me.TabSe8.Controls.Add(Me.ButtonSESaveDefault)
        Me.TabSe8.Controls.Add(Me.ButtonSeWriteModified)
        Me.TabSe8.Controls.Add(Me.SE_Grid)
        Me.TabSe8.Location = New System.Drawing.Point(4, 22)
        Me.TabSe8.Name = "TabSe8"
        Me.TabSe8.Size = New System.Drawing.Size(976, 590)
        Me.TabSe8.TabIndex = 4
        Me.TabSe8.Text = "Se8"
        Me.TabSe8.ToolTipText = "Se8 Modules"
        Me.TabSe8.UseVisualStyleBackColor = True
        '
        'ButtonSeRead
        '
        Me.ButtonSeRead.Enabled = False
        Me.ButtonSeRead.Location = New System.Drawing.Point(136, 8)
        Me.ButtonSeRead.Name = "ButtonSeRead"
        Me.ButtonSeRead.Size = New System.Drawing.Size(88, 24)
        Me.ButtonSeRead.TabIndex = 262
        Me.ButtonSeRead.Text = "Read"
        '
        'ComboBoxSe
        '
        Me.ComboBoxSe.Enabled = False
        Me.ComboBoxSe.Items.AddRange(New Object() {"Easy View", "Major Opsw", "All Opsw"})
        Me.ComboBoxSe.Location = New System.Drawing.Point(16, 8)
        Me.ComboBoxSe.Name = "ComboBoxSe"
        Me.ComboBoxSe.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxSe.TabIndex = 261
        Me.ComboBoxSe.Text = "Easy View"
        '
        'ButtonSECompareWithDefault
        '
        Me.ButtonSECompareWithDefault.Enabled = False
        Me.ButtonSECompareWithDefault.Location = New System.Drawing.Point(360, 8)
        Me.ButtonSECompareWithDefault.Name = "ButtonSECompareWithDefault"
        Me.ButtonSECompareWithDefault.Size = New System.Drawing.Size(136, 24)
        Me.ButtonSECompareWithDefault.TabIndex = 260
        Me.ButtonSECompareWithDefault.Text = "Compare With Default"
        '
        'ButtonSESetDefault
        '
        Me.ButtonSESetDefault.Enabled = False
        Me.ButtonSESetDefault.Location = New System.Drawing.Point(512, 8)
        Me.ButtonSESetDefault.Name = "ButtonSESetDefault"
        Me.ButtonSESetDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonSESetDefault.TabIndex = 259
        Me.ButtonSESetDefault.Text = "Set to Default"
        '
        'ButtonSESaveDefault
        '
        Me.ButtonSESaveDefault.Enabled = False
        Me.ButtonSESaveDefault.Location = New System.Drawing.Point(616, 8)
        Me.ButtonSESaveDefault.Name = "ButtonSESaveDefault"
        Me.ButtonSESaveDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonSESaveDefault.TabIndex = 258
        Me.ButtonSESaveDefault.Text = "Save Default"
        '
        'ButtonSeWriteModified
        '
        Me.ButtonSeWriteModified.Enabled = False
        Me.ButtonSeWriteModified.Location = New System.Drawing.Point(248, 8)
        Me.ButtonSeWriteModified.Name = "ButtonSeWriteModified"
        Me.ButtonSeWriteModified.Size = New System.Drawing.Size(88, 24)
        Me.ButtonSeWriteModified.TabIndex = 257
        Me.ButtonSeWriteModified.Text = "WriteModified"
        '
        'SE_Grid
        '
        Me.SE_Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.SE_Grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.SE_Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SE_Grid.ColumnInfo = "2,0,0,0,0,85,Columns:0{Width:54;Name:""OPSW"";Caption:""OPSW#"";AllowEditing:False;}" & _
            vbTab & "1{Width:330;Caption:""Description"";AllowEditing:False;Style:""TextAlign:LeftC" & _
            "enter;"";}" & vbTab
        Me.SE_Grid.Location = New System.Drawing.Point(0, 40)
        Me.SE_Grid.Name = "SE_Grid"
        Me.SE_Grid.Rows.Count = 1
        Me.SE_Grid.Rows.DefaultSize = 17
        Me.SE_Grid.Size = New System.Drawing.Size(976, 536)
        Me.SE_Grid.StyleInfo = resources.GetString("SE_Grid.StyleInfo")
        Me.SE_Grid.TabIndex = 256
        '
        'TabDS64
        '
        Me.TabDS64.Controls.Add(Me.ButtonDS64Read)
        Me.TabDS64.Controls.Add(Me.ComboBoxDS64)
        Me.TabDS64.Controls.Add(Me.ButtonDS64CompareWithDefault)
        Me.TabDS64.Controls.Add(Me.ButtonDS64SetDefault)
        Me.TabDS64.Controls.Add(Me.ButtonDS64SaveDefault)
        Me.TabDS64.Controls.Add(Me.ButtonDS64WriteModified)
        Me.TabDS64.Controls.Add(Me.DS64_Grid)
        Me.TabDS64.Location = New System.Drawing.Point(4, 22)
        Me.TabDS64.Name = "TabDS64"
        Me.TabDS64.Size = New System.Drawing.Size(976, 590)
        Me.TabDS64.TabIndex = 7
        Me.TabDS64.Text = "DS64"
        Me.TabDS64.UseVisualStyleBackColor = True
        '
        'ButtonDS64Read
        '
        Me.ButtonDS64Read.Enabled = False
        Me.ButtonDS64Read.Location = New System.Drawing.Point(136, 11)
        Me.ButtonDS64Read.Name = "ButtonDS64Read"
        Me.ButtonDS64Read.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDS64Read.TabIndex = 269
        Me.ButtonDS64Read.Text = "Read"
        '
        'ComboBoxDS64
        '
        Me.ComboBoxDS64.Enabled = False
        Me.ComboBoxDS64.Items.AddRange(New Object() {"Easy View"})
        Me.ComboBoxDS64.Location = New System.Drawing.Point(16, 11)
        Me.ComboBoxDS64.Name = "ComboBoxDS64"
        Me.ComboBoxDS64.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxDS64.TabIndex = 268
        Me.ComboBoxDS64.Text = "Easy View"
        '
        'ButtonDS64CompareWithDefault
        '
        Me.ButtonDS64CompareWithDefault.Enabled = False
        Me.ButtonDS64CompareWithDefault.Location = New System.Drawing.Point(360, 11)
        Me.ButtonDS64CompareWithDefault.Name = "ButtonDS64CompareWithDefault"
        Me.ButtonDS64CompareWithDefault.Size = New System.Drawing.Size(136, 24)
        Me.ButtonDS64CompareWithDefault.TabIndex = 267
        Me.ButtonDS64CompareWithDefault.Text = "Compare With Default"
        '
        'ButtonDS64SetDefault
        '
        Me.ButtonDS64SetDefault.Enabled = False
        Me.ButtonDS64SetDefault.Location = New System.Drawing.Point(512, 11)
        Me.ButtonDS64SetDefault.Name = "ButtonDS64SetDefault"
        Me.ButtonDS64SetDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDS64SetDefault.TabIndex = 266
        Me.ButtonDS64SetDefault.Text = "Set to Default"
        '
        'ButtonDS64SaveDefault
        '
        Me.ButtonDS64SaveDefault.Enabled = False
        Me.ButtonDS64SaveDefault.Location = New System.Drawing.Point(616, 11)
        Me.ButtonDS64SaveDefault.Name = "ButtonDS64SaveDefault"
        Me.ButtonDS64SaveDefault.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDS64SaveDefault.TabIndex = 265
        Me.ButtonDS64SaveDefault.Text = "Save Default"
        '
        'ButtonDS64WriteModified
        '
        Me.ButtonDS64WriteModified.Enabled = False
        Me.ButtonDS64WriteModified.Location = New System.Drawing.Point(248, 11)
        Me.ButtonDS64WriteModified.Name = "ButtonDS64WriteModified"
        Me.ButtonDS64WriteModified.Size = New System.Drawing.Size(88, 24)
        Me.ButtonDS64WriteModified.TabIndex = 264
        Me.ButtonDS64WriteModified.Text = "WriteModified"
        '
        'DS64_Grid
        '
        Me.DS64_Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.DS64_Grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.DS64_Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DS64_Grid.ColumnInfo = "2,0,0,0,0,85,Columns:0{Width:54;Name:""OPSW"";Caption:""OPSW#"";AllowEditing:False;}" & _
            vbTab & "1{Width:330;Caption:""Description"";AllowEditing:False;Style:""TextAlign:LeftC" & _
            "enter;"";}" & vbTab
        Me.DS64_Grid.Location = New System.Drawing.Point(0, 43)
        Me.DS64_Grid.Name = "DS64_Grid"
        Me.DS64_Grid.Rows.Count = 1
        Me.DS64_Grid.Rows.DefaultSize = 17
        Me.DS64_Grid.Size = New System.Drawing.Size(976, 536)
        Me.DS64_Grid.StyleInfo = resources.GetString("DS64_Grid.StyleInfo")
        Me.DS64_Grid.TabIndex = 263
        '
        'TabPageCML
        '
        Me.TabPageCML.Controls.Add(Me.CML_Grid)
        Me.TabPageCML.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCML.Name = "TabPageCML"
        Me.TabPageCML.Size = New System.Drawing.Size(976, 590)
        Me.TabPageCML.TabIndex = 5
        Me.TabPageCML.Text = "CML"
        Me.TabPageCML.ToolTipText = "CML Modules"
        Me.TabPageCML.UseVisualStyleBackColor = True
        '
        'CML_Grid
        '
        Me.CML_Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.CML_Grid.AllowEditing = False
        Me.CML_Grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.CML_Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CML_Grid.ColumnInfo = resources.GetString("CML_Grid.ColumnInfo")
        Me.CML_Grid.Location = New System.Drawing.Point(0, 43)
        Me.CML_Grid.Name = "CML_Grid"
        Me.CML_Grid.Rows.Count = 1
        Me.CML_Grid.Rows.DefaultSize = 17
        Me.CML_Grid.Size = New System.Drawing.Size(976, 536)
        Me.CML_Grid.StyleInfo = resources.GetString("CML_Grid.StyleInfo")
        Me.CML_Grid.TabIndex = 262
        '
        'TabLocoIO
        '
        Me.TabLocoIO.Controls.Add(Me.LocoIO_Grid)
        Me.TabLocoIO.Location = New System.Drawing.Point(4, 22)
        Me.TabLocoIO.Name = "TabLocoIO"
        Me.TabLocoIO.Size = New System.Drawing.Size(976, 590)
        Me.TabLocoIO.TabIndex = 6
        Me.TabLocoIO.Text = "LocoIO"
        Me.TabLocoIO.ToolTipText = "LocoIO modules"
        Me.TabLocoIO.UseVisualStyleBackColor = True
        '
        'LocoIO_Grid
        '
        Me.LocoIO_Grid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.LocoIO_Grid.AllowEditing = False
        Me.LocoIO_Grid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.LocoIO_Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LocoIO_Grid.ColumnInfo = resources.GetString("LocoIO_Grid.ColumnInfo")
        Me.LocoIO_Grid.Location = New System.Drawing.Point(0, 27)
        Me.LocoIO_Grid.Name = "LocoIO_Grid"
        Me.LocoIO_Grid.Rows.Count = 1
        Me.LocoIO_Grid.Rows.DefaultSize = 17
        Me.LocoIO_Grid.Size = New System.Drawing.Size(976, 536)
        Me.LocoIO_Grid.StyleInfo = resources.GetString("LocoIO_Grid.StyleInfo")
        Me.LocoIO_Grid.TabIndex = 263
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 616)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusBar1.TabIndex = 1
        '
        'frmSettingsHW
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1000, 638)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.TabControlSettingsHW)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettingsHW"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Module Configuration"
        Me.TabControlSettingsHW.ResumeLayout(False)
        Me.TabDCS100.ResumeLayout(False)
        CType(Me.DCS_grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabBDL16x.ResumeLayout(False)
        CType(Me.BDL_grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPM4x.ResumeLayout(False)
        CType(Me.PM_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSe8.ResumeLayout(False)
        CType(Me.SE_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDS64.ResumeLayout(False)
        CType(Me.DS64_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCML.ResumeLayout(False)
        CType(Me.CML_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabLocoIO.ResumeLayout(False)
        CType(Me.LocoIO_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region


End Class

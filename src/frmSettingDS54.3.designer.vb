Partial Class frmSettingDS54
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingDS54))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DS54_96 = New System.Windows.Forms.TextBox()
        Me.DS54_94 = New System.Windows.Forms.TextBox()
        Me.DS54_92 = New System.Windows.Forms.TextBox()
        Me.DS54_90 = New System.Windows.Forms.TextBox()
        Me.DS54_88 = New System.Windows.Forms.TextBox()
        Me.DS54_86 = New System.Windows.Forms.TextBox()
        Me.DS54_84 = New System.Windows.Forms.TextBox()
        Me.DS54_82 = New System.Windows.Forms.TextBox()
        Me.DS54_80 = New System.Windows.Forms.TextBox()
        Me.DS54_78 = New System.Windows.Forms.TextBox()
        Me.DS54_76 = New System.Windows.Forms.TextBox()
        Me.DS54_74 = New System.Windows.Forms.TextBox()
        Me.DS54_95 = New System.Windows.Forms.TextBox()
        Me.DS54_93 = New System.Windows.Forms.TextBox()
        Me.DS54_91 = New System.Windows.Forms.TextBox()
        Me.DS54_89 = New System.Windows.Forms.TextBox()
        Me.DS54_87 = New System.Windows.Forms.TextBox()
        Me.DS54_85 = New System.Windows.Forms.TextBox()
        Me.DS54_83 = New System.Windows.Forms.TextBox()
        Me.DS54_81 = New System.Windows.Forms.TextBox()
        Me.DS54_79 = New System.Windows.Forms.TextBox()
        Me.DS54_77 = New System.Windows.Forms.TextBox()
        Me.DS54_75 = New System.Windows.Forms.TextBox()
        Me.DS54_73 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DS54_72 = New System.Windows.Forms.TextBox()
        Me.DS54_70 = New System.Windows.Forms.TextBox()
        Me.DS54_68 = New System.Windows.Forms.TextBox()
        Me.DS54_66 = New System.Windows.Forms.TextBox()
        Me.DS54_64 = New System.Windows.Forms.TextBox()
        Me.DS54_62 = New System.Windows.Forms.TextBox()
        Me.DS54_60 = New System.Windows.Forms.TextBox()
        Me.DS54_58 = New System.Windows.Forms.TextBox()
        Me.DS54_56 = New System.Windows.Forms.TextBox()
        Me.DS54_54 = New System.Windows.Forms.TextBox()
        Me.DS54_52 = New System.Windows.Forms.TextBox()
        Me.DS54_50 = New System.Windows.Forms.TextBox()
        Me.DS54_48 = New System.Windows.Forms.TextBox()
        Me.DS54_46 = New System.Windows.Forms.TextBox()
        Me.DS54_44 = New System.Windows.Forms.TextBox()
        Me.DS54_42 = New System.Windows.Forms.TextBox()
        Me.DS54_40 = New System.Windows.Forms.TextBox()
        Me.DS54_38 = New System.Windows.Forms.TextBox()
        Me.DS54_36 = New System.Windows.Forms.TextBox()
        Me.DS54_34 = New System.Windows.Forms.TextBox()
        Me.DS54_32 = New System.Windows.Forms.TextBox()
        Me.DS54_30 = New System.Windows.Forms.TextBox()
        Me.DS54_28 = New System.Windows.Forms.TextBox()
        Me.DS54_26 = New System.Windows.Forms.TextBox()
        Me.DS54_24 = New System.Windows.Forms.TextBox()
        Me.DS54_22 = New System.Windows.Forms.TextBox()
        Me.DS54_20 = New System.Windows.Forms.TextBox()
        Me.DS54_18 = New System.Windows.Forms.TextBox()
        Me.DS54_16 = New System.Windows.Forms.TextBox()
        Me.DS54_14 = New System.Windows.Forms.TextBox()
        Me.DS54_12 = New System.Windows.Forms.TextBox()
        Me.DS54_10 = New System.Windows.Forms.TextBox()
        Me.DS54_8 = New System.Windows.Forms.TextBox()
        Me.DS54_6 = New System.Windows.Forms.TextBox()
        Me.DS54_4 = New System.Windows.Forms.TextBox()
        Me.DS54_2 = New System.Windows.Forms.TextBox()
        Me.DS54_71 = New System.Windows.Forms.TextBox()
        Me.DS54_69 = New System.Windows.Forms.TextBox()
        Me.DS54_67 = New System.Windows.Forms.TextBox()
        Me.DS54_65 = New System.Windows.Forms.TextBox()
        Me.DS54_63 = New System.Windows.Forms.TextBox()
        Me.DS54_61 = New System.Windows.Forms.TextBox()
        Me.DS54_59 = New System.Windows.Forms.TextBox()
        Me.DS54_57 = New System.Windows.Forms.TextBox()
        Me.DS54_55 = New System.Windows.Forms.TextBox()
        Me.DS54_53 = New System.Windows.Forms.TextBox()
        Me.DS54_51 = New System.Windows.Forms.TextBox()
        Me.DS54_49 = New System.Windows.Forms.TextBox()
        Me.DS54_47 = New System.Windows.Forms.TextBox()
        Me.DS54_45 = New System.Windows.Forms.TextBox()
        Me.DS54_43 = New System.Windows.Forms.TextBox()
        Me.DS54_41 = New System.Windows.Forms.TextBox()
        Me.DS54_39 = New System.Windows.Forms.TextBox()
        Me.DS54_37 = New System.Windows.Forms.TextBox()
        Me.DS54_35 = New System.Windows.Forms.TextBox()
        Me.DS54_33 = New System.Windows.Forms.TextBox()
        Me.DS54_31 = New System.Windows.Forms.TextBox()
        Me.DS54_29 = New System.Windows.Forms.TextBox()
        Me.DS54_27 = New System.Windows.Forms.TextBox()
        Me.DS54_25 = New System.Windows.Forms.TextBox()
        Me.DS54_23 = New System.Windows.Forms.TextBox()
        Me.DS54_21 = New System.Windows.Forms.TextBox()
        Me.DS54_19 = New System.Windows.Forms.TextBox()
        Me.DS54_17 = New System.Windows.Forms.TextBox()
        Me.DS54_15 = New System.Windows.Forms.TextBox()
        Me.DS54_13 = New System.Windows.Forms.TextBox()
        Me.DS54_11 = New System.Windows.Forms.TextBox()
        Me.DS54_9 = New System.Windows.Forms.TextBox()
        Me.DS54_7 = New System.Windows.Forms.TextBox()
        Me.DS54_5 = New System.Windows.Forms.TextBox()
        Me.DS54_3 = New System.Windows.Forms.TextBox()
        Me.DS54_1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_36 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_35 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_34 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_33 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_32 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_31 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_30 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_29 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_28 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_27 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_26 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_25 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_24 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_23 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_22 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_21 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_20 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_19 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_18 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_17 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_16 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_15 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_14 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_13 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_12 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_11 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_10 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_9 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_8 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_7 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_6 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_5 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_4 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_3 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_2 = New System.Windows.Forms.Label()
        Me.DSAdrTxt_1 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(424, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 24)
        Me.Label1.TabIndex = 578
        Me.Label1.Text = "Empty = not used"
        '
        'DS54_96
        '
        Me.DS54_96.AcceptsReturn = True
        Me.DS54_96.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_96.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_96.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_96.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_96.Location = New System.Drawing.Point(736, 376)
        Me.DS54_96.MaxLength = 0
        Me.DS54_96.Name = "DS54_96"
        Me.DS54_96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_96.Size = New System.Drawing.Size(49, 20)
        Me.DS54_96.TabIndex = 565
        Me.DS54_96.Text = "381"
        Me.DS54_96.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_94
        '
        Me.DS54_94.AcceptsReturn = True
        Me.DS54_94.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_94.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_94.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_94.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_94.Location = New System.Drawing.Point(736, 352)
        Me.DS54_94.MaxLength = 0
        Me.DS54_94.Name = "DS54_94"
        Me.DS54_94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_94.Size = New System.Drawing.Size(49, 20)
        Me.DS54_94.TabIndex = 563
        Me.DS54_94.Text = "373"
        Me.DS54_94.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_92
        '
        Me.DS54_92.AcceptsReturn = True
        Me.DS54_92.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_92.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_92.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_92.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_92.Location = New System.Drawing.Point(736, 328)
        Me.DS54_92.MaxLength = 0
        Me.DS54_92.Name = "DS54_92"
        Me.DS54_92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_92.Size = New System.Drawing.Size(49, 20)
        Me.DS54_92.TabIndex = 561
        Me.DS54_92.Text = "365"
        Me.DS54_92.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_90
        '
        Me.DS54_90.AcceptsReturn = True
        Me.DS54_90.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_90.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_90.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_90.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_90.Location = New System.Drawing.Point(736, 304)
        Me.DS54_90.MaxLength = 0
        Me.DS54_90.Name = "DS54_90"
        Me.DS54_90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_90.Size = New System.Drawing.Size(49, 20)
        Me.DS54_90.TabIndex = 559
        Me.DS54_90.Text = "357"
        Me.DS54_90.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_88
        '
        Me.DS54_88.AcceptsReturn = True
        Me.DS54_88.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_88.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_88.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_88.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_88.Location = New System.Drawing.Point(736, 280)
        Me.DS54_88.MaxLength = 0
        Me.DS54_88.Name = "DS54_88"
        Me.DS54_88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_88.Size = New System.Drawing.Size(49, 20)
        Me.DS54_88.TabIndex = 557
        Me.DS54_88.Text = "349"
        Me.DS54_88.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_86
        '
        Me.DS54_86.AcceptsReturn = True
        Me.DS54_86.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_86.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_86.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_86.Location = New System.Drawing.Point(736, 256)
        Me.DS54_86.MaxLength = 0
        Me.DS54_86.Name = "DS54_86"
        Me.DS54_86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_86.Size = New System.Drawing.Size(49, 20)
        Me.DS54_86.TabIndex = 555
        Me.DS54_86.Text = "341"
        Me.DS54_86.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_84
        '
        Me.DS54_84.AcceptsReturn = True
        Me.DS54_84.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_84.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_84.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_84.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_84.Location = New System.Drawing.Point(736, 232)
        Me.DS54_84.MaxLength = 0
        Me.DS54_84.Name = "DS54_84"
        Me.DS54_84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_84.Size = New System.Drawing.Size(49, 20)
        Me.DS54_84.TabIndex = 553
        Me.DS54_84.Text = "333"
        Me.DS54_84.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_82
        '
        Me.DS54_82.AcceptsReturn = True
        Me.DS54_82.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_82.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_82.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_82.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_82.Location = New System.Drawing.Point(736, 208)
        Me.DS54_82.MaxLength = 0
        Me.DS54_82.Name = "DS54_82"
        Me.DS54_82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_82.Size = New System.Drawing.Size(49, 20)
        Me.DS54_82.TabIndex = 551
        Me.DS54_82.Text = "325"
        Me.DS54_82.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_80
        '
        Me.DS54_80.AcceptsReturn = True
        Me.DS54_80.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_80.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_80.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_80.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_80.Location = New System.Drawing.Point(736, 184)
        Me.DS54_80.MaxLength = 0
        Me.DS54_80.Name = "DS54_80"
        Me.DS54_80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_80.Size = New System.Drawing.Size(49, 20)
        Me.DS54_80.TabIndex = 549
        Me.DS54_80.Text = "317"
        Me.DS54_80.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_78
        '
        Me.DS54_78.AcceptsReturn = True
        Me.DS54_78.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_78.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_78.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_78.Location = New System.Drawing.Point(736, 160)
        Me.DS54_78.MaxLength = 0
        Me.DS54_78.Name = "DS54_78"
        Me.DS54_78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_78.Size = New System.Drawing.Size(49, 20)
        Me.DS54_78.TabIndex = 547
        Me.DS54_78.Text = "309"
        Me.DS54_78.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_76
        '
        Me.DS54_76.AcceptsReturn = True
        Me.DS54_76.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_76.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_76.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_76.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_76.Location = New System.Drawing.Point(736, 136)
        Me.DS54_76.MaxLength = 0
        Me.DS54_76.Name = "DS54_76"
        Me.DS54_76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_76.Size = New System.Drawing.Size(49, 20)
        Me.DS54_76.TabIndex = 545
        Me.DS54_76.Text = "301"
        Me.DS54_76.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_74
        '
        Me.DS54_74.AcceptsReturn = True
        Me.DS54_74.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_74.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_74.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_74.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_74.Location = New System.Drawing.Point(736, 112)
        Me.DS54_74.MaxLength = 0
        Me.DS54_74.Name = "DS54_74"
        Me.DS54_74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_74.Size = New System.Drawing.Size(49, 20)
        Me.DS54_74.TabIndex = 543
        Me.DS54_74.Text = "293"
        Me.DS54_74.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_95
        '
        Me.DS54_95.AcceptsReturn = True
        Me.DS54_95.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_95.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_95.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_95.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_95.Location = New System.Drawing.Point(680, 376)
        Me.DS54_95.MaxLength = 0
        Me.DS54_95.Name = "DS54_95"
        Me.DS54_95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_95.Size = New System.Drawing.Size(49, 20)
        Me.DS54_95.TabIndex = 564
        Me.DS54_95.Text = "377"
        Me.DS54_95.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_93
        '
        Me.DS54_93.AcceptsReturn = True
        Me.DS54_93.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_93.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_93.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_93.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_93.Location = New System.Drawing.Point(680, 352)
        Me.DS54_93.MaxLength = 0
        Me.DS54_93.Name = "DS54_93"
        Me.DS54_93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_93.Size = New System.Drawing.Size(49, 20)
        Me.DS54_93.TabIndex = 562
        Me.DS54_93.Text = "369"
        Me.DS54_93.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_91
        '
        Me.DS54_91.AcceptsReturn = True
        Me.DS54_91.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_91.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_91.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_91.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_91.Location = New System.Drawing.Point(680, 328)
        Me.DS54_91.MaxLength = 0
        Me.DS54_91.Name = "DS54_91"
        Me.DS54_91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_91.Size = New System.Drawing.Size(49, 20)
        Me.DS54_91.TabIndex = 560
        Me.DS54_91.Text = "361"
        Me.DS54_91.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_89
        '
        Me.DS54_89.AcceptsReturn = True
        Me.DS54_89.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_89.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_89.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_89.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_89.Location = New System.Drawing.Point(680, 304)
        Me.DS54_89.MaxLength = 0
        Me.DS54_89.Name = "DS54_89"
        Me.DS54_89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_89.Size = New System.Drawing.Size(49, 20)
        Me.DS54_89.TabIndex = 558
        Me.DS54_89.Text = "353"
        Me.DS54_89.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_87
        '
        Me.DS54_87.AcceptsReturn = True
        Me.DS54_87.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_87.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_87.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_87.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_87.Location = New System.Drawing.Point(680, 280)
        Me.DS54_87.MaxLength = 0
        Me.DS54_87.Name = "DS54_87"
        Me.DS54_87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_87.Size = New System.Drawing.Size(49, 20)
        Me.DS54_87.TabIndex = 556
        Me.DS54_87.Text = "345"
        Me.DS54_87.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_85
        '
        Me.DS54_85.AcceptsReturn = True
        Me.DS54_85.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_85.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_85.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_85.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_85.Location = New System.Drawing.Point(680, 256)
        Me.DS54_85.MaxLength = 0
        Me.DS54_85.Name = "DS54_85"
        Me.DS54_85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_85.Size = New System.Drawing.Size(49, 20)
        Me.DS54_85.TabIndex = 554
        Me.DS54_85.Text = "337"
        Me.DS54_85.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_83
        '
        Me.DS54_83.AcceptsReturn = True
        Me.DS54_83.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_83.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_83.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_83.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_83.Location = New System.Drawing.Point(680, 232)
        Me.DS54_83.MaxLength = 0
        Me.DS54_83.Name = "DS54_83"
        Me.DS54_83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_83.Size = New System.Drawing.Size(49, 20)
        Me.DS54_83.TabIndex = 552
        Me.DS54_83.Text = "329"
        Me.DS54_83.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_81
        '
        Me.DS54_81.AcceptsReturn = True
        Me.DS54_81.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_81.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_81.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_81.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_81.Location = New System.Drawing.Point(680, 208)
        Me.DS54_81.MaxLength = 0
        Me.DS54_81.Name = "DS54_81"
        Me.DS54_81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_81.Size = New System.Drawing.Size(49, 20)
        Me.DS54_81.TabIndex = 550
        Me.DS54_81.Text = "321"
        Me.DS54_81.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_79
        '
        Me.DS54_79.AcceptsReturn = True
        Me.DS54_79.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_79.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_79.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_79.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_79.Location = New System.Drawing.Point(680, 184)
        Me.DS54_79.MaxLength = 0
        Me.DS54_79.Name = "DS54_79"
        Me.DS54_79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_79.Size = New System.Drawing.Size(49, 20)
        Me.DS54_79.TabIndex = 548
        Me.DS54_79.Text = "313"
        Me.DS54_79.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_77
        '
        Me.DS54_77.AcceptsReturn = True
        Me.DS54_77.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_77.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_77.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_77.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_77.Location = New System.Drawing.Point(680, 160)
        Me.DS54_77.MaxLength = 0
        Me.DS54_77.Name = "DS54_77"
        Me.DS54_77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_77.Size = New System.Drawing.Size(49, 20)
        Me.DS54_77.TabIndex = 546
        Me.DS54_77.Text = "305"
        Me.DS54_77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_75
        '
        Me.DS54_75.AcceptsReturn = True
        Me.DS54_75.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_75.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_75.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_75.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_75.Location = New System.Drawing.Point(680, 136)
        Me.DS54_75.MaxLength = 0
        Me.DS54_75.Name = "DS54_75"
        Me.DS54_75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_75.Size = New System.Drawing.Size(49, 20)
        Me.DS54_75.TabIndex = 544
        Me.DS54_75.Text = "297"
        Me.DS54_75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_73
        '
        Me.DS54_73.AcceptsReturn = True
        Me.DS54_73.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_73.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_73.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_73.Location = New System.Drawing.Point(680, 112)
        Me.DS54_73.MaxLength = 0
        Me.DS54_73.Name = "DS54_73"
        Me.DS54_73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_73.Size = New System.Drawing.Size(49, 20)
        Me.DS54_73.TabIndex = 542
        Me.DS54_73.Text = "289"
        Me.DS54_73.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(616, 376)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(56, 17)
        Me.Label2.TabIndex = 577
        Me.Label2.Text = "# 95/96"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(616, 352)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(56, 17)
        Me.Label3.TabIndex = 576
        Me.Label3.Text = "# 93/94"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(616, 328)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 17)
        Me.Label6.TabIndex = 575
        Me.Label6.Text = "# 91/92"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(616, 304)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(56, 17)
        Me.Label7.TabIndex = 574
        Me.Label7.Text = "# 89/90"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(616, 280)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(56, 17)
        Me.Label9.TabIndex = 573
        Me.Label9.Text = "# 87/88"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(616, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(56, 17)
        Me.Label10.TabIndex = 572
        Me.Label10.Text = "# 85/86"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(616, 232)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(56, 17)
        Me.Label11.TabIndex = 571
        Me.Label11.Text = "# 83/84"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(616, 208)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(56, 17)
        Me.Label12.TabIndex = 570
        Me.Label12.Text = "# 81/82"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(616, 184)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(56, 17)
        Me.Label13.TabIndex = 569
        Me.Label13.Text = "# 79/80"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(616, 160)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(56, 17)
        Me.Label14.TabIndex = 568
        Me.Label14.Text = "# 77/78"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(616, 136)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(56, 17)
        Me.Label15.TabIndex = 567
        Me.Label15.Text = "# 75/76"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(616, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(56, 17)
        Me.Label16.TabIndex = 566
        Me.Label16.Text = "# 73/74"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(392, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 24)
        Me.Label5.TabIndex = 541
        Me.Label5.Text = "Note:  Enter first switch number of each board "
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(24, 424)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(384, 32)
        Me.Label4.TabIndex = 540
        Me.Label4.Text = "No complete checks for correct data entered!"
        '
        'DS54_72
        '
        Me.DS54_72.AcceptsReturn = True
        Me.DS54_72.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_72.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_72.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_72.Location = New System.Drawing.Point(536, 376)
        Me.DS54_72.MaxLength = 0
        Me.DS54_72.Name = "DS54_72"
        Me.DS54_72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_72.Size = New System.Drawing.Size(49, 20)
        Me.DS54_72.TabIndex = 500
        Me.DS54_72.Text = "285"
        Me.DS54_72.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_70
        '
        Me.DS54_70.AcceptsReturn = True
        Me.DS54_70.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_70.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_70.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_70.Location = New System.Drawing.Point(536, 352)
        Me.DS54_70.MaxLength = 0
        Me.DS54_70.Name = "DS54_70"
        Me.DS54_70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_70.Size = New System.Drawing.Size(49, 20)
        Me.DS54_70.TabIndex = 498
        Me.DS54_70.Text = "277"
        Me.DS54_70.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_68
        '
        Me.DS54_68.AcceptsReturn = True
        Me.DS54_68.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_68.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_68.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_68.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_68.Location = New System.Drawing.Point(536, 328)
        Me.DS54_68.MaxLength = 0
        Me.DS54_68.Name = "DS54_68"
        Me.DS54_68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_68.Size = New System.Drawing.Size(49, 20)
        Me.DS54_68.TabIndex = 496
        Me.DS54_68.Text = "269"
        Me.DS54_68.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_66
        '
        Me.DS54_66.AcceptsReturn = True
        Me.DS54_66.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_66.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_66.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_66.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_66.Location = New System.Drawing.Point(536, 304)
        Me.DS54_66.MaxLength = 0
        Me.DS54_66.Name = "DS54_66"
        Me.DS54_66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_66.Size = New System.Drawing.Size(49, 20)
        Me.DS54_66.TabIndex = 494
        Me.DS54_66.Text = "261"
        Me.DS54_66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_64
        '
        Me.DS54_64.AcceptsReturn = True
        Me.DS54_64.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_64.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_64.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_64.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_64.Location = New System.Drawing.Point(536, 280)
        Me.DS54_64.MaxLength = 0
        Me.DS54_64.Name = "DS54_64"
        Me.DS54_64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_64.Size = New System.Drawing.Size(49, 20)
        Me.DS54_64.TabIndex = 492
        Me.DS54_64.Text = "253"
        Me.DS54_64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_62
        '
        Me.DS54_62.AcceptsReturn = True
        Me.DS54_62.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_62.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_62.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_62.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_62.Location = New System.Drawing.Point(536, 256)
        Me.DS54_62.MaxLength = 0
        Me.DS54_62.Name = "DS54_62"
        Me.DS54_62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_62.Size = New System.Drawing.Size(49, 20)
        Me.DS54_62.TabIndex = 490
        Me.DS54_62.Text = "245"
        Me.DS54_62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_60
        '
        Me.DS54_60.AcceptsReturn = True
        Me.DS54_60.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_60.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_60.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_60.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_60.Location = New System.Drawing.Point(536, 232)
        Me.DS54_60.MaxLength = 0
        Me.DS54_60.Name = "DS54_60"
        Me.DS54_60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_60.Size = New System.Drawing.Size(49, 20)
        Me.DS54_60.TabIndex = 488
        Me.DS54_60.Text = "237"
        Me.DS54_60.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_58
        '
        Me.DS54_58.AcceptsReturn = True
        Me.DS54_58.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_58.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_58.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_58.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_58.Location = New System.Drawing.Point(536, 208)
        Me.DS54_58.MaxLength = 0
        Me.DS54_58.Name = "DS54_58"
        Me.DS54_58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_58.Size = New System.Drawing.Size(49, 20)
        Me.DS54_58.TabIndex = 486
        Me.DS54_58.Text = "229"
        Me.DS54_58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_56
        '
        Me.DS54_56.AcceptsReturn = True
        Me.DS54_56.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_56.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_56.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_56.Location = New System.Drawing.Point(536, 184)
        Me.DS54_56.MaxLength = 0
        Me.DS54_56.Name = "DS54_56"
        Me.DS54_56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_56.Size = New System.Drawing.Size(49, 20)
        Me.DS54_56.TabIndex = 484
        Me.DS54_56.Text = "221"
        Me.DS54_56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_54
        '
        Me.DS54_54.AcceptsReturn = True
        Me.DS54_54.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_54.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_54.Location = New System.Drawing.Point(536, 160)
        Me.DS54_54.MaxLength = 0
        Me.DS54_54.Name = "DS54_54"
        Me.DS54_54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_54.Size = New System.Drawing.Size(49, 20)
        Me.DS54_54.TabIndex = 482
        Me.DS54_54.Text = "213"
        Me.DS54_54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_52
        '
        Me.DS54_52.AcceptsReturn = True
        Me.DS54_52.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_52.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_52.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_52.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_52.Location = New System.Drawing.Point(536, 136)
        Me.DS54_52.MaxLength = 0
        Me.DS54_52.Name = "DS54_52"
        Me.DS54_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_52.Size = New System.Drawing.Size(49, 20)
        Me.DS54_52.TabIndex = 480
        Me.DS54_52.Text = "205"
        Me.DS54_52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_50
        '
        Me.DS54_50.AcceptsReturn = True
        Me.DS54_50.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_50.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_50.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_50.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_50.Location = New System.Drawing.Point(536, 112)
        Me.DS54_50.MaxLength = 0
        Me.DS54_50.Name = "DS54_50"
        Me.DS54_50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_50.Size = New System.Drawing.Size(49, 20)
        Me.DS54_50.TabIndex = 478
        Me.DS54_50.Text = "197"
        Me.DS54_50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_48
        '
        Me.DS54_48.AcceptsReturn = True
        Me.DS54_48.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_48.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_48.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_48.Location = New System.Drawing.Point(336, 376)
        Me.DS54_48.MaxLength = 0
        Me.DS54_48.Name = "DS54_48"
        Me.DS54_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_48.Size = New System.Drawing.Size(49, 20)
        Me.DS54_48.TabIndex = 476
        Me.DS54_48.Text = "189"
        Me.DS54_48.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_46
        '
        Me.DS54_46.AcceptsReturn = True
        Me.DS54_46.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_46.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_46.Location = New System.Drawing.Point(336, 352)
        Me.DS54_46.MaxLength = 0
        Me.DS54_46.Name = "DS54_46"
        Me.DS54_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_46.Size = New System.Drawing.Size(49, 20)
        Me.DS54_46.TabIndex = 474
        Me.DS54_46.Text = "181"
        Me.DS54_46.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_44
        '
        Me.DS54_44.AcceptsReturn = True
        Me.DS54_44.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_44.Location = New System.Drawing.Point(336, 328)
        Me.DS54_44.MaxLength = 0
        Me.DS54_44.Name = "DS54_44"
        Me.DS54_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_44.Size = New System.Drawing.Size(49, 20)
        Me.DS54_44.TabIndex = 472
        Me.DS54_44.Text = "173"
        Me.DS54_44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_42
        '
        Me.DS54_42.AcceptsReturn = True
        Me.DS54_42.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_42.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_42.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_42.Location = New System.Drawing.Point(336, 304)
        Me.DS54_42.MaxLength = 0
        Me.DS54_42.Name = "DS54_42"
        Me.DS54_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_42.Size = New System.Drawing.Size(49, 20)
        Me.DS54_42.TabIndex = 470
        Me.DS54_42.Text = "165"
        Me.DS54_42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_40
        '
        Me.DS54_40.AcceptsReturn = True
        Me.DS54_40.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_40.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_40.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_40.Location = New System.Drawing.Point(336, 280)
        Me.DS54_40.MaxLength = 0
        Me.DS54_40.Name = "DS54_40"
        Me.DS54_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_40.Size = New System.Drawing.Size(49, 20)
        Me.DS54_40.TabIndex = 468
        Me.DS54_40.Text = "157"
        Me.DS54_40.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_38
        '
        Me.DS54_38.AcceptsReturn = True
        Me.DS54_38.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_38.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_38.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_38.Location = New System.Drawing.Point(336, 256)
        Me.DS54_38.MaxLength = 0
        Me.DS54_38.Name = "DS54_38"
        Me.DS54_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_38.Size = New System.Drawing.Size(49, 20)
        Me.DS54_38.TabIndex = 466
        Me.DS54_38.Text = "149"
        Me.DS54_38.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_36
        '
        Me.DS54_36.AcceptsReturn = True
        Me.DS54_36.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_36.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_36.Location = New System.Drawing.Point(336, 232)
        Me.DS54_36.MaxLength = 0
        Me.DS54_36.Name = "DS54_36"
        Me.DS54_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_36.Size = New System.Drawing.Size(49, 20)
        Me.DS54_36.TabIndex = 464
        Me.DS54_36.Text = "141"
        Me.DS54_36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_34
        '
        Me.DS54_34.AcceptsReturn = True
        Me.DS54_34.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_34.Location = New System.Drawing.Point(336, 208)
        Me.DS54_34.MaxLength = 0
        Me.DS54_34.Name = "DS54_34"
        Me.DS54_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_34.Size = New System.Drawing.Size(49, 20)
        Me.DS54_34.TabIndex = 462
        Me.DS54_34.Text = "133"
        Me.DS54_34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_32
        '
        Me.DS54_32.AcceptsReturn = True
        Me.DS54_32.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_32.Location = New System.Drawing.Point(336, 184)
        Me.DS54_32.MaxLength = 0
        Me.DS54_32.Name = "DS54_32"
        Me.DS54_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_32.Size = New System.Drawing.Size(49, 20)
        Me.DS54_32.TabIndex = 460
        Me.DS54_32.Text = "125"
        Me.DS54_32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_30
        '
        Me.DS54_30.AcceptsReturn = True
        Me.DS54_30.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_30.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_30.Location = New System.Drawing.Point(336, 160)
        Me.DS54_30.MaxLength = 0
        Me.DS54_30.Name = "DS54_30"
        Me.DS54_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_30.Size = New System.Drawing.Size(49, 20)
        Me.DS54_30.TabIndex = 501
        Me.DS54_30.Text = "117"
        Me.DS54_30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_28
        '
        Me.DS54_28.AcceptsReturn = True
        Me.DS54_28.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_28.Location = New System.Drawing.Point(336, 136)
        Me.DS54_28.MaxLength = 0
        Me.DS54_28.Name = "DS54_28"
        Me.DS54_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_28.Size = New System.Drawing.Size(49, 20)
        Me.DS54_28.TabIndex = 457
        Me.DS54_28.Text = "109"
        Me.DS54_28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_26
        '
        Me.DS54_26.AcceptsReturn = True
        Me.DS54_26.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_26.Location = New System.Drawing.Point(336, 112)
        Me.DS54_26.MaxLength = 0
        Me.DS54_26.Name = "DS54_26"
        Me.DS54_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_26.Size = New System.Drawing.Size(49, 20)
        Me.DS54_26.TabIndex = 455
        Me.DS54_26.Text = "101"
        Me.DS54_26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_24
        '
        Me.DS54_24.AcceptsReturn = True
        Me.DS54_24.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_24.Location = New System.Drawing.Point(144, 376)
        Me.DS54_24.MaxLength = 0
        Me.DS54_24.Name = "DS54_24"
        Me.DS54_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_24.Size = New System.Drawing.Size(49, 20)
        Me.DS54_24.TabIndex = 453
        Me.DS54_24.Text = "93"
        Me.DS54_24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_22
        '
        Me.DS54_22.AcceptsReturn = True
        Me.DS54_22.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_22.Location = New System.Drawing.Point(144, 352)
        Me.DS54_22.MaxLength = 0
        Me.DS54_22.Name = "DS54_22"
        Me.DS54_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_22.Size = New System.Drawing.Size(49, 20)
        Me.DS54_22.TabIndex = 451
        Me.DS54_22.Text = "85"
        Me.DS54_22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_20
        '
        Me.DS54_20.AcceptsReturn = True
        Me.DS54_20.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_20.Location = New System.Drawing.Point(144, 328)
        Me.DS54_20.MaxLength = 0
        Me.DS54_20.Name = "DS54_20"
        Me.DS54_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_20.Size = New System.Drawing.Size(49, 20)
        Me.DS54_20.TabIndex = 449
        Me.DS54_20.Text = "77"
        Me.DS54_20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_18
        '
        Me.DS54_18.AcceptsReturn = True
        Me.DS54_18.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_18.Location = New System.Drawing.Point(144, 304)
        Me.DS54_18.MaxLength = 0
        Me.DS54_18.Name = "DS54_18"
        Me.DS54_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_18.Size = New System.Drawing.Size(49, 20)
        Me.DS54_18.TabIndex = 447
        Me.DS54_18.Text = "69"
        Me.DS54_18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_16
        '
        Me.DS54_16.AcceptsReturn = True
        Me.DS54_16.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_16.Location = New System.Drawing.Point(144, 280)
        Me.DS54_16.MaxLength = 0
        Me.DS54_16.Name = "DS54_16"
        Me.DS54_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_16.Size = New System.Drawing.Size(49, 20)
        Me.DS54_16.TabIndex = 445
        Me.DS54_16.Text = "61"
        Me.DS54_16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_14
        '
        Me.DS54_14.AcceptsReturn = True
        Me.DS54_14.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_14.Location = New System.Drawing.Point(144, 256)
        Me.DS54_14.MaxLength = 0
        Me.DS54_14.Name = "DS54_14"
        Me.DS54_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_14.Size = New System.Drawing.Size(49, 20)
        Me.DS54_14.TabIndex = 443
        Me.DS54_14.Text = "53"
        Me.DS54_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_12
        '
        Me.DS54_12.AcceptsReturn = True
        Me.DS54_12.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_12.Location = New System.Drawing.Point(144, 232)
        Me.DS54_12.MaxLength = 0
        Me.DS54_12.Name = "DS54_12"
        Me.DS54_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_12.Size = New System.Drawing.Size(49, 20)
        Me.DS54_12.TabIndex = 441
        Me.DS54_12.Text = "45"
        Me.DS54_12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_10
        '
        Me.DS54_10.AcceptsReturn = True
        Me.DS54_10.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_10.Location = New System.Drawing.Point(144, 208)
        Me.DS54_10.MaxLength = 0
        Me.DS54_10.Name = "DS54_10"
        Me.DS54_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_10.Size = New System.Drawing.Size(49, 20)
        Me.DS54_10.TabIndex = 439
        Me.DS54_10.Text = "37"
        Me.DS54_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_8
        '
        Me.DS54_8.AcceptsReturn = True
        Me.DS54_8.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_8.Location = New System.Drawing.Point(144, 184)
        Me.DS54_8.MaxLength = 0
        Me.DS54_8.Name = "DS54_8"
        Me.DS54_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_8.Size = New System.Drawing.Size(49, 20)
        Me.DS54_8.TabIndex = 437
        Me.DS54_8.Text = "29"
        Me.DS54_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_6
        '
        Me.DS54_6.AcceptsReturn = True
        Me.DS54_6.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_6.Location = New System.Drawing.Point(144, 160)
        Me.DS54_6.MaxLength = 0
        Me.DS54_6.Name = "DS54_6"
        Me.DS54_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_6.Size = New System.Drawing.Size(49, 20)
        Me.DS54_6.TabIndex = 435
        Me.DS54_6.Text = "21"
        Me.DS54_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_4
        '
        Me.DS54_4.AcceptsReturn = True
        Me.DS54_4.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_4.Location = New System.Drawing.Point(144, 136)
        Me.DS54_4.MaxLength = 0
        Me.DS54_4.Name = "DS54_4"
        Me.DS54_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_4.Size = New System.Drawing.Size(49, 20)
        Me.DS54_4.TabIndex = 433
        Me.DS54_4.Text = "13"
        Me.DS54_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_2
        '
        Me.DS54_2.AcceptsReturn = True
        Me.DS54_2.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_2.Location = New System.Drawing.Point(144, 112)
        Me.DS54_2.MaxLength = 0
        Me.DS54_2.Name = "DS54_2"
        Me.DS54_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_2.Size = New System.Drawing.Size(49, 20)
        Me.DS54_2.TabIndex = 431
        Me.DS54_2.Text = "5"
        Me.DS54_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_71
        '
        Me.DS54_71.AcceptsReturn = True
        Me.DS54_71.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_71.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_71.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_71.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_71.Location = New System.Drawing.Point(480, 376)
        Me.DS54_71.MaxLength = 0
        Me.DS54_71.Name = "DS54_71"
        Me.DS54_71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_71.Size = New System.Drawing.Size(49, 20)
        Me.DS54_71.TabIndex = 499
        Me.DS54_71.Text = "281"
        Me.DS54_71.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_69
        '
        Me.DS54_69.AcceptsReturn = True
        Me.DS54_69.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_69.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_69.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_69.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_69.Location = New System.Drawing.Point(480, 352)
        Me.DS54_69.MaxLength = 0
        Me.DS54_69.Name = "DS54_69"
        Me.DS54_69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_69.Size = New System.Drawing.Size(49, 20)
        Me.DS54_69.TabIndex = 497
        Me.DS54_69.Text = "273"
        Me.DS54_69.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_67
        '
        Me.DS54_67.AcceptsReturn = True
        Me.DS54_67.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_67.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_67.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_67.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_67.Location = New System.Drawing.Point(480, 328)
        Me.DS54_67.MaxLength = 0
        Me.DS54_67.Name = "DS54_67"
        Me.DS54_67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_67.Size = New System.Drawing.Size(49, 20)
        Me.DS54_67.TabIndex = 495
        Me.DS54_67.Text = "265"
        Me.DS54_67.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_65
        '
        Me.DS54_65.AcceptsReturn = True
        Me.DS54_65.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_65.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_65.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_65.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_65.Location = New System.Drawing.Point(480, 304)
        Me.DS54_65.MaxLength = 0
        Me.DS54_65.Name = "DS54_65"
        Me.DS54_65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_65.Size = New System.Drawing.Size(49, 20)
        Me.DS54_65.TabIndex = 493
        Me.DS54_65.Text = "257"
        Me.DS54_65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_63
        '
        Me.DS54_63.AcceptsReturn = True
        Me.DS54_63.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_63.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_63.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_63.Location = New System.Drawing.Point(480, 280)
        Me.DS54_63.MaxLength = 0
        Me.DS54_63.Name = "DS54_63"
        Me.DS54_63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_63.Size = New System.Drawing.Size(49, 20)
        Me.DS54_63.TabIndex = 491
        Me.DS54_63.Text = "249"
        Me.DS54_63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_61
        '
        Me.DS54_61.AcceptsReturn = True
        Me.DS54_61.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_61.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_61.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_61.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_61.Location = New System.Drawing.Point(480, 256)
        Me.DS54_61.MaxLength = 0
        Me.DS54_61.Name = "DS54_61"
        Me.DS54_61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_61.Size = New System.Drawing.Size(49, 20)
        Me.DS54_61.TabIndex = 489
        Me.DS54_61.Text = "241"
        Me.DS54_61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_59
        '
        Me.DS54_59.AcceptsReturn = True
        Me.DS54_59.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_59.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_59.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_59.Location = New System.Drawing.Point(480, 232)
        Me.DS54_59.MaxLength = 0
        Me.DS54_59.Name = "DS54_59"
        Me.DS54_59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_59.Size = New System.Drawing.Size(49, 20)
        Me.DS54_59.TabIndex = 487
        Me.DS54_59.Text = "233"
        Me.DS54_59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_57
        '
        Me.DS54_57.AcceptsReturn = True
        Me.DS54_57.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_57.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_57.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_57.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_57.Location = New System.Drawing.Point(480, 208)
        Me.DS54_57.MaxLength = 0
        Me.DS54_57.Name = "DS54_57"
        Me.DS54_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_57.Size = New System.Drawing.Size(49, 20)
        Me.DS54_57.TabIndex = 485
        Me.DS54_57.Text = "225"
        Me.DS54_57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_55
        '
        Me.DS54_55.AcceptsReturn = True
        Me.DS54_55.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_55.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_55.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_55.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_55.Location = New System.Drawing.Point(480, 184)
        Me.DS54_55.MaxLength = 0
        Me.DS54_55.Name = "DS54_55"
        Me.DS54_55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_55.Size = New System.Drawing.Size(49, 20)
        Me.DS54_55.TabIndex = 483
        Me.DS54_55.Text = "217"
        Me.DS54_55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_53
        '
        Me.DS54_53.AcceptsReturn = True
        Me.DS54_53.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_53.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_53.Location = New System.Drawing.Point(480, 160)
        Me.DS54_53.MaxLength = 0
        Me.DS54_53.Name = "DS54_53"
        Me.DS54_53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_53.Size = New System.Drawing.Size(49, 20)
        Me.DS54_53.TabIndex = 481
        Me.DS54_53.Text = "209"
        Me.DS54_53.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_51
        '
        Me.DS54_51.AcceptsReturn = True
        Me.DS54_51.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_51.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_51.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_51.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_51.Location = New System.Drawing.Point(480, 136)
        Me.DS54_51.MaxLength = 0
        Me.DS54_51.Name = "DS54_51"
        Me.DS54_51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_51.Size = New System.Drawing.Size(49, 20)
        Me.DS54_51.TabIndex = 479
        Me.DS54_51.Text = "201"
        Me.DS54_51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_49
        '
        Me.DS54_49.AcceptsReturn = True
        Me.DS54_49.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_49.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_49.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_49.Location = New System.Drawing.Point(480, 112)
        Me.DS54_49.MaxLength = 0
        Me.DS54_49.Name = "DS54_49"
        Me.DS54_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_49.Size = New System.Drawing.Size(49, 20)
        Me.DS54_49.TabIndex = 477
        Me.DS54_49.Text = "193"
        Me.DS54_49.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_47
        '
        Me.DS54_47.AcceptsReturn = True
        Me.DS54_47.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_47.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_47.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_47.Location = New System.Drawing.Point(280, 376)
        Me.DS54_47.MaxLength = 0
        Me.DS54_47.Name = "DS54_47"
        Me.DS54_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_47.Size = New System.Drawing.Size(49, 20)
        Me.DS54_47.TabIndex = 475
        Me.DS54_47.Text = "185"
        Me.DS54_47.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_45
        '
        Me.DS54_45.AcceptsReturn = True
        Me.DS54_45.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_45.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_45.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_45.Location = New System.Drawing.Point(280, 352)
        Me.DS54_45.MaxLength = 0
        Me.DS54_45.Name = "DS54_45"
        Me.DS54_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_45.Size = New System.Drawing.Size(49, 20)
        Me.DS54_45.TabIndex = 473
        Me.DS54_45.Text = "177"
        Me.DS54_45.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_43
        '
        Me.DS54_43.AcceptsReturn = True
        Me.DS54_43.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_43.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_43.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_43.Location = New System.Drawing.Point(280, 328)
        Me.DS54_43.MaxLength = 0
        Me.DS54_43.Name = "DS54_43"
        Me.DS54_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_43.Size = New System.Drawing.Size(49, 20)
        Me.DS54_43.TabIndex = 471
        Me.DS54_43.Text = "169"
        Me.DS54_43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_41
        '
        Me.DS54_41.AcceptsReturn = True
        Me.DS54_41.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_41.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_41.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_41.Location = New System.Drawing.Point(280, 304)
        Me.DS54_41.MaxLength = 0
        Me.DS54_41.Name = "DS54_41"
        Me.DS54_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_41.Size = New System.Drawing.Size(49, 20)
        Me.DS54_41.TabIndex = 469
        Me.DS54_41.Text = "161"
        Me.DS54_41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_39
        '
        Me.DS54_39.AcceptsReturn = True
        Me.DS54_39.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_39.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_39.Location = New System.Drawing.Point(280, 280)
        Me.DS54_39.MaxLength = 0
        Me.DS54_39.Name = "DS54_39"
        Me.DS54_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_39.Size = New System.Drawing.Size(49, 20)
        Me.DS54_39.TabIndex = 467
        Me.DS54_39.Text = "153"
        Me.DS54_39.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_37
        '
        Me.DS54_37.AcceptsReturn = True
        Me.DS54_37.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_37.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_37.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_37.Location = New System.Drawing.Point(280, 256)
        Me.DS54_37.MaxLength = 0
        Me.DS54_37.Name = "DS54_37"
        Me.DS54_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_37.Size = New System.Drawing.Size(49, 20)
        Me.DS54_37.TabIndex = 465
        Me.DS54_37.Text = "145"
        Me.DS54_37.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_35
        '
        Me.DS54_35.AcceptsReturn = True
        Me.DS54_35.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_35.Location = New System.Drawing.Point(280, 232)
        Me.DS54_35.MaxLength = 0
        Me.DS54_35.Name = "DS54_35"
        Me.DS54_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_35.Size = New System.Drawing.Size(49, 20)
        Me.DS54_35.TabIndex = 463
        Me.DS54_35.Text = "137"
        Me.DS54_35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_33
        '
        Me.DS54_33.AcceptsReturn = True
        Me.DS54_33.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_33.Location = New System.Drawing.Point(280, 208)
        Me.DS54_33.MaxLength = 0
        Me.DS54_33.Name = "DS54_33"
        Me.DS54_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_33.Size = New System.Drawing.Size(49, 20)
        Me.DS54_33.TabIndex = 461
        Me.DS54_33.Text = "129"
        Me.DS54_33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_31
        '
        Me.DS54_31.AcceptsReturn = True
        Me.DS54_31.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_31.Location = New System.Drawing.Point(280, 184)
        Me.DS54_31.MaxLength = 0
        Me.DS54_31.Name = "DS54_31"
        Me.DS54_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_31.Size = New System.Drawing.Size(49, 20)
        Me.DS54_31.TabIndex = 459
        Me.DS54_31.Text = "121"
        Me.DS54_31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_29
        '
        Me.DS54_29.AcceptsReturn = True
        Me.DS54_29.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_29.Location = New System.Drawing.Point(280, 160)
        Me.DS54_29.MaxLength = 0
        Me.DS54_29.Name = "DS54_29"
        Me.DS54_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_29.Size = New System.Drawing.Size(49, 20)
        Me.DS54_29.TabIndex = 458
        Me.DS54_29.Text = "113"
        Me.DS54_29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_27
        '
        Me.DS54_27.AcceptsReturn = True
        Me.DS54_27.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_27.Location = New System.Drawing.Point(280, 136)
        Me.DS54_27.MaxLength = 0
        Me.DS54_27.Name = "DS54_27"
        Me.DS54_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_27.Size = New System.Drawing.Size(49, 20)
        Me.DS54_27.TabIndex = 456
        Me.DS54_27.Text = "105"
        Me.DS54_27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_25
        '
        Me.DS54_25.AcceptsReturn = True
        Me.DS54_25.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_25.Location = New System.Drawing.Point(280, 112)
        Me.DS54_25.MaxLength = 0
        Me.DS54_25.Name = "DS54_25"
        Me.DS54_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_25.Size = New System.Drawing.Size(49, 20)
        Me.DS54_25.TabIndex = 454
        Me.DS54_25.Text = "97"
        Me.DS54_25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_23
        '
        Me.DS54_23.AcceptsReturn = True
        Me.DS54_23.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_23.Location = New System.Drawing.Point(88, 376)
        Me.DS54_23.MaxLength = 0
        Me.DS54_23.Name = "DS54_23"
        Me.DS54_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_23.Size = New System.Drawing.Size(49, 20)
        Me.DS54_23.TabIndex = 452
        Me.DS54_23.Text = "89"
        Me.DS54_23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_21
        '
        Me.DS54_21.AcceptsReturn = True
        Me.DS54_21.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_21.Location = New System.Drawing.Point(88, 352)
        Me.DS54_21.MaxLength = 0
        Me.DS54_21.Name = "DS54_21"
        Me.DS54_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_21.Size = New System.Drawing.Size(49, 20)
        Me.DS54_21.TabIndex = 450
        Me.DS54_21.Text = "81"
        Me.DS54_21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_19
        '
        Me.DS54_19.AcceptsReturn = True
        Me.DS54_19.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_19.Location = New System.Drawing.Point(88, 328)
        Me.DS54_19.MaxLength = 0
        Me.DS54_19.Name = "DS54_19"
        Me.DS54_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_19.Size = New System.Drawing.Size(49, 20)
        Me.DS54_19.TabIndex = 448
        Me.DS54_19.Text = "73"
        Me.DS54_19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_17
        '
        Me.DS54_17.AcceptsReturn = True
        Me.DS54_17.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_17.Location = New System.Drawing.Point(88, 304)
        Me.DS54_17.MaxLength = 0
        Me.DS54_17.Name = "DS54_17"
        Me.DS54_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_17.Size = New System.Drawing.Size(49, 20)
        Me.DS54_17.TabIndex = 446
        Me.DS54_17.Text = "65"
        Me.DS54_17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_15
        '
        Me.DS54_15.AcceptsReturn = True
        Me.DS54_15.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_15.Location = New System.Drawing.Point(88, 280)
        Me.DS54_15.MaxLength = 0
        Me.DS54_15.Name = "DS54_15"
        Me.DS54_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_15.Size = New System.Drawing.Size(49, 20)
        Me.DS54_15.TabIndex = 444
        Me.DS54_15.Text = "57"
        Me.DS54_15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_13
        '
        Me.DS54_13.AcceptsReturn = True
        Me.DS54_13.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_13.Location = New System.Drawing.Point(88, 256)
        Me.DS54_13.MaxLength = 0
        Me.DS54_13.Name = "DS54_13"
        Me.DS54_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_13.Size = New System.Drawing.Size(49, 20)
        Me.DS54_13.TabIndex = 442
        Me.DS54_13.Text = "49"
        Me.DS54_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_11
        '
        Me.DS54_11.AcceptsReturn = True
        Me.DS54_11.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_11.Location = New System.Drawing.Point(88, 232)
        Me.DS54_11.MaxLength = 0
        Me.DS54_11.Name = "DS54_11"
        Me.DS54_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_11.Size = New System.Drawing.Size(49, 20)
        Me.DS54_11.TabIndex = 440
        Me.DS54_11.Text = "41"
        Me.DS54_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_9
        '
        Me.DS54_9.AcceptsReturn = True
        Me.DS54_9.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_9.Location = New System.Drawing.Point(88, 208)
        Me.DS54_9.MaxLength = 0
        Me.DS54_9.Name = "DS54_9"
        Me.DS54_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_9.Size = New System.Drawing.Size(49, 20)
        Me.DS54_9.TabIndex = 438
        Me.DS54_9.Text = "33"
        Me.DS54_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_7
        '
        Me.DS54_7.AcceptsReturn = True
        Me.DS54_7.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_7.Location = New System.Drawing.Point(88, 184)
        Me.DS54_7.MaxLength = 0
        Me.DS54_7.Name = "DS54_7"
        Me.DS54_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_7.Size = New System.Drawing.Size(49, 20)
        Me.DS54_7.TabIndex = 436
        Me.DS54_7.Text = "25"
        Me.DS54_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_5
        '
        Me.DS54_5.AcceptsReturn = True
        Me.DS54_5.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_5.Location = New System.Drawing.Point(88, 160)
        Me.DS54_5.MaxLength = 0
        Me.DS54_5.Name = "DS54_5"
        Me.DS54_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_5.Size = New System.Drawing.Size(49, 20)
        Me.DS54_5.TabIndex = 434
        Me.DS54_5.Text = "17"
        Me.DS54_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_3
        '
        Me.DS54_3.AcceptsReturn = True
        Me.DS54_3.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_3.Location = New System.Drawing.Point(88, 136)
        Me.DS54_3.MaxLength = 0
        Me.DS54_3.Name = "DS54_3"
        Me.DS54_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_3.Size = New System.Drawing.Size(49, 20)
        Me.DS54_3.TabIndex = 432
        Me.DS54_3.Text = "9"
        Me.DS54_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DS54_1
        '
        Me.DS54_1.AcceptsReturn = True
        Me.DS54_1.BackColor = System.Drawing.SystemColors.Window
        Me.DS54_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DS54_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS54_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DS54_1.Location = New System.Drawing.Point(88, 112)
        Me.DS54_1.MaxLength = 0
        Me.DS54_1.Name = "DS54_1"
        Me.DS54_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DS54_1.Size = New System.Drawing.Size(49, 20)
        Me.DS54_1.TabIndex = 430
        Me.DS54_1.Text = "1"
        Me.DS54_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label8.Location = New System.Drawing.Point(24, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(200, 17)
        Me.Label8.TabIndex = 539
        Me.Label8.Text = "DS54 board address assignment"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DSAdrTxt_36
        '
        Me.DSAdrTxt_36.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_36.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_36.Location = New System.Drawing.Point(416, 376)
        Me.DSAdrTxt_36.Name = "DSAdrTxt_36"
        Me.DSAdrTxt_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_36.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_36.TabIndex = 538
        Me.DSAdrTxt_36.Text = "# 71/72"
        '
        'DSAdrTxt_35
        '
        Me.DSAdrTxt_35.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_35.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_35.Location = New System.Drawing.Point(416, 352)
        Me.DSAdrTxt_35.Name = "DSAdrTxt_35"
        Me.DSAdrTxt_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_35.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_35.TabIndex = 537
        Me.DSAdrTxt_35.Text = "# 69/70"
        '
        'DSAdrTxt_34
        '
        Me.DSAdrTxt_34.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_34.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_34.Location = New System.Drawing.Point(416, 328)
        Me.DSAdrTxt_34.Name = "DSAdrTxt_34"
        Me.DSAdrTxt_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_34.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_34.TabIndex = 536
        Me.DSAdrTxt_34.Text = "# 67/68"
        '
        'DSAdrTxt_33
        '
        Me.DSAdrTxt_33.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_33.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_33.Location = New System.Drawing.Point(416, 304)
        Me.DSAdrTxt_33.Name = "DSAdrTxt_33"
        Me.DSAdrTxt_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_33.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_33.TabIndex = 535
        Me.DSAdrTxt_33.Text = "# 65/66"
        '
        'DSAdrTxt_32
        '
        Me.DSAdrTxt_32.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_32.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_32.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_32.Location = New System.Drawing.Point(416, 280)
        Me.DSAdrTxt_32.Name = "DSAdrTxt_32"
        Me.DSAdrTxt_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_32.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_32.TabIndex = 534
        Me.DSAdrTxt_32.Text = "# 63/64"
        '
        'DSAdrTxt_31
        '
        Me.DSAdrTxt_31.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_31.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_31.Location = New System.Drawing.Point(416, 256)
        Me.DSAdrTxt_31.Name = "DSAdrTxt_31"
        Me.DSAdrTxt_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_31.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_31.TabIndex = 533
        Me.DSAdrTxt_31.Text = "# 61/62"
        '
        'DSAdrTxt_30
        '
        Me.DSAdrTxt_30.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_30.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_30.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_30.Location = New System.Drawing.Point(416, 232)
        Me.DSAdrTxt_30.Name = "DSAdrTxt_30"
        Me.DSAdrTxt_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_30.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_30.TabIndex = 532
        Me.DSAdrTxt_30.Text = "# 59/60"
        '
        'DSAdrTxt_29
        '
        Me.DSAdrTxt_29.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_29.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_29.Location = New System.Drawing.Point(416, 208)
        Me.DSAdrTxt_29.Name = "DSAdrTxt_29"
        Me.DSAdrTxt_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_29.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_29.TabIndex = 531
        Me.DSAdrTxt_29.Text = "# 57/58"
        '
        'DSAdrTxt_28
        '
        Me.DSAdrTxt_28.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_28.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_28.Location = New System.Drawing.Point(416, 184)
        Me.DSAdrTxt_28.Name = "DSAdrTxt_28"
        Me.DSAdrTxt_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_28.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_28.TabIndex = 530
        Me.DSAdrTxt_28.Text = "# 55/56"
        '
        'DSAdrTxt_27
        '
        Me.DSAdrTxt_27.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_27.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_27.Location = New System.Drawing.Point(416, 160)
        Me.DSAdrTxt_27.Name = "DSAdrTxt_27"
        Me.DSAdrTxt_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_27.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_27.TabIndex = 529
        Me.DSAdrTxt_27.Text = "# 53/54"
        '
        'DSAdrTxt_26
        '
        Me.DSAdrTxt_26.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_26.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_26.Location = New System.Drawing.Point(416, 136)
        Me.DSAdrTxt_26.Name = "DSAdrTxt_26"
        Me.DSAdrTxt_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_26.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_26.TabIndex = 528
        Me.DSAdrTxt_26.Text = "# 51/52"
        '
        'DSAdrTxt_25
        '
        Me.DSAdrTxt_25.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_25.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_25.Location = New System.Drawing.Point(416, 112)
        Me.DSAdrTxt_25.Name = "DSAdrTxt_25"
        Me.DSAdrTxt_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_25.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_25.TabIndex = 527
        Me.DSAdrTxt_25.Text = "# 49/50"
        '
        'DSAdrTxt_24
        '
        Me.DSAdrTxt_24.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_24.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_24.Location = New System.Drawing.Point(216, 376)
        Me.DSAdrTxt_24.Name = "DSAdrTxt_24"
        Me.DSAdrTxt_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_24.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_24.TabIndex = 526
        Me.DSAdrTxt_24.Text = "# 47/48"
        '
        'DSAdrTxt_23
        '
        Me.DSAdrTxt_23.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_23.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_23.Location = New System.Drawing.Point(216, 352)
        Me.DSAdrTxt_23.Name = "DSAdrTxt_23"
        Me.DSAdrTxt_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_23.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_23.TabIndex = 525
        Me.DSAdrTxt_23.Text = "# 45/46"
        '
        'DSAdrTxt_22
        '
        Me.DSAdrTxt_22.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_22.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_22.Location = New System.Drawing.Point(216, 328)
        Me.DSAdrTxt_22.Name = "DSAdrTxt_22"
        Me.DSAdrTxt_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_22.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_22.TabIndex = 524
        Me.DSAdrTxt_22.Text = "# 43/44"
        '
        'DSAdrTxt_21
        '
        Me.DSAdrTxt_21.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_21.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_21.Location = New System.Drawing.Point(216, 304)
        Me.DSAdrTxt_21.Name = "DSAdrTxt_21"
        Me.DSAdrTxt_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_21.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_21.TabIndex = 523
        Me.DSAdrTxt_21.Text = "# 41/42"
        '
        'DSAdrTxt_20
        '
        Me.DSAdrTxt_20.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_20.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_20.Location = New System.Drawing.Point(216, 280)
        Me.DSAdrTxt_20.Name = "DSAdrTxt_20"
        Me.DSAdrTxt_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_20.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_20.TabIndex = 522
        Me.DSAdrTxt_20.Text = "# 39/40"
        '
        'DSAdrTxt_19
        '
        Me.DSAdrTxt_19.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_19.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_19.Location = New System.Drawing.Point(216, 256)
        Me.DSAdrTxt_19.Name = "DSAdrTxt_19"
        Me.DSAdrTxt_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_19.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_19.TabIndex = 521
        Me.DSAdrTxt_19.Text = "# 37/38"
        '
        'DSAdrTxt_18
        '
        Me.DSAdrTxt_18.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_18.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_18.Location = New System.Drawing.Point(216, 232)
        Me.DSAdrTxt_18.Name = "DSAdrTxt_18"
        Me.DSAdrTxt_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_18.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_18.TabIndex = 520
        Me.DSAdrTxt_18.Text = "# 35/36"
        '
        'DSAdrTxt_17
        '
        Me.DSAdrTxt_17.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_17.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_17.Location = New System.Drawing.Point(216, 208)
        Me.DSAdrTxt_17.Name = "DSAdrTxt_17"
        Me.DSAdrTxt_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_17.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_17.TabIndex = 519
        Me.DSAdrTxt_17.Text = "# 33/34"
        '
        'DSAdrTxt_16
        '
        Me.DSAdrTxt_16.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_16.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_16.Location = New System.Drawing.Point(216, 184)
        Me.DSAdrTxt_16.Name = "DSAdrTxt_16"
        Me.DSAdrTxt_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_16.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_16.TabIndex = 518
        Me.DSAdrTxt_16.Text = "# 31/32"
        '
        'DSAdrTxt_15
        '
        Me.DSAdrTxt_15.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_15.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_15.Location = New System.Drawing.Point(216, 160)
        Me.DSAdrTxt_15.Name = "DSAdrTxt_15"
        Me.DSAdrTxt_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_15.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_15.TabIndex = 517
        Me.DSAdrTxt_15.Text = "# 29/30"
        '
        'DSAdrTxt_14
        '
        Me.DSAdrTxt_14.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_14.Location = New System.Drawing.Point(216, 136)
        Me.DSAdrTxt_14.Name = "DSAdrTxt_14"
        Me.DSAdrTxt_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_14.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_14.TabIndex = 516
        Me.DSAdrTxt_14.Text = "# 27/28"
        '
        'DSAdrTxt_13
        '
        Me.DSAdrTxt_13.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_13.Location = New System.Drawing.Point(216, 112)
        Me.DSAdrTxt_13.Name = "DSAdrTxt_13"
        Me.DSAdrTxt_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_13.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_13.TabIndex = 515
        Me.DSAdrTxt_13.Text = "# 25/26"
        '
        'DSAdrTxt_12
        '
        Me.DSAdrTxt_12.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_12.Location = New System.Drawing.Point(24, 376)
        Me.DSAdrTxt_12.Name = "DSAdrTxt_12"
        Me.DSAdrTxt_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_12.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_12.TabIndex = 514
        Me.DSAdrTxt_12.Text = "# 23/24"
        '
        'DSAdrTxt_11
        '
        Me.DSAdrTxt_11.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_11.Location = New System.Drawing.Point(24, 352)
        Me.DSAdrTxt_11.Name = "DSAdrTxt_11"
        Me.DSAdrTxt_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_11.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_11.TabIndex = 513
        Me.DSAdrTxt_11.Text = "# 21/22"
        '
        'DSAdrTxt_10
        '
        Me.DSAdrTxt_10.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_10.Location = New System.Drawing.Point(24, 328)
        Me.DSAdrTxt_10.Name = "DSAdrTxt_10"
        Me.DSAdrTxt_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_10.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_10.TabIndex = 512
        Me.DSAdrTxt_10.Text = "# 19/20"
        '
        'DSAdrTxt_9
        '
        Me.DSAdrTxt_9.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_9.Location = New System.Drawing.Point(24, 304)
        Me.DSAdrTxt_9.Name = "DSAdrTxt_9"
        Me.DSAdrTxt_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_9.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_9.TabIndex = 511
        Me.DSAdrTxt_9.Text = "# 17/18"
        '
        'DSAdrTxt_8
        '
        Me.DSAdrTxt_8.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_8.Location = New System.Drawing.Point(24, 280)
        Me.DSAdrTxt_8.Name = "DSAdrTxt_8"
        Me.DSAdrTxt_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_8.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_8.TabIndex = 510
        Me.DSAdrTxt_8.Text = "# 15/16"
        '
        'DSAdrTxt_7
        '
        Me.DSAdrTxt_7.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_7.Location = New System.Drawing.Point(24, 256)
        Me.DSAdrTxt_7.Name = "DSAdrTxt_7"
        Me.DSAdrTxt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_7.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_7.TabIndex = 509
        Me.DSAdrTxt_7.Text = "# 13/14"
        '
        'DSAdrTxt_6
        '
        Me.DSAdrTxt_6.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_6.Location = New System.Drawing.Point(24, 232)
        Me.DSAdrTxt_6.Name = "DSAdrTxt_6"
        Me.DSAdrTxt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_6.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_6.TabIndex = 508
        Me.DSAdrTxt_6.Text = "# 11/12"
        '
        'DSAdrTxt_5
        '
        Me.DSAdrTxt_5.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_5.Location = New System.Drawing.Point(24, 208)
        Me.DSAdrTxt_5.Name = "DSAdrTxt_5"
        Me.DSAdrTxt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_5.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_5.TabIndex = 507
        Me.DSAdrTxt_5.Text = "# 9/10"
        '
        'DSAdrTxt_4
        '
        Me.DSAdrTxt_4.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_4.Location = New System.Drawing.Point(24, 184)
        Me.DSAdrTxt_4.Name = "DSAdrTxt_4"
        Me.DSAdrTxt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_4.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_4.TabIndex = 506
        Me.DSAdrTxt_4.Text = "# 7/8"
        '
        'DSAdrTxt_3
        '
        Me.DSAdrTxt_3.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_3.Location = New System.Drawing.Point(24, 160)
        Me.DSAdrTxt_3.Name = "DSAdrTxt_3"
        Me.DSAdrTxt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_3.Size = New System.Drawing.Size(49, 17)
        Me.DSAdrTxt_3.TabIndex = 505
        Me.DSAdrTxt_3.Text = "# 5/6"
        '
        'DSAdrTxt_2
        '
        Me.DSAdrTxt_2.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_2.Location = New System.Drawing.Point(24, 136)
        Me.DSAdrTxt_2.Name = "DSAdrTxt_2"
        Me.DSAdrTxt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_2.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_2.TabIndex = 504
        Me.DSAdrTxt_2.Text = "# 3/4 "
        '
        'DSAdrTxt_1
        '
        Me.DSAdrTxt_1.BackColor = System.Drawing.SystemColors.Control
        Me.DSAdrTxt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.DSAdrTxt_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DSAdrTxt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DSAdrTxt_1.Location = New System.Drawing.Point(24, 112)
        Me.DSAdrTxt_1.Name = "DSAdrTxt_1"
        Me.DSAdrTxt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DSAdrTxt_1.Size = New System.Drawing.Size(56, 17)
        Me.DSAdrTxt_1.TabIndex = 503
        Me.DSAdrTxt_1.Text = "# 1/2 "
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.SystemColors.Control
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(424, 72)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(232, 16)
        Me.Label45.TabIndex = 502
        Me.Label45.Text = "New Settings need a restart of the application!"
        '
        'frmSettingDS54
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(808, 462)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DS54_96)
        Me.Controls.Add(Me.DS54_94)
        Me.Controls.Add(Me.DS54_92)
        Me.Controls.Add(Me.DS54_90)
        Me.Controls.Add(Me.DS54_88)
        Me.Controls.Add(Me.DS54_86)
        Me.Controls.Add(Me.DS54_84)
        Me.Controls.Add(Me.DS54_82)
        Me.Controls.Add(Me.DS54_80)
        Me.Controls.Add(Me.DS54_78)
        Me.Controls.Add(Me.DS54_76)
        Me.Controls.Add(Me.DS54_74)
        Me.Controls.Add(Me.DS54_95)
        Me.Controls.Add(Me.DS54_93)
        Me.Controls.Add(Me.DS54_91)
        Me.Controls.Add(Me.DS54_89)
        Me.Controls.Add(Me.DS54_87)
        Me.Controls.Add(Me.DS54_85)
        Me.Controls.Add(Me.DS54_83)
        Me.Controls.Add(Me.DS54_81)
        Me.Controls.Add(Me.DS54_79)
        Me.Controls.Add(Me.DS54_77)
        Me.Controls.Add(Me.DS54_75)
        Me.Controls.Add(Me.DS54_73)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DS54_72)
        Me.Controls.Add(Me.DS54_70)
        Me.Controls.Add(Me.DS54_68)
        Me.Controls.Add(Me.DS54_66)
        Me.Controls.Add(Me.DS54_64)
        Me.Controls.Add(Me.DS54_62)
        Me.Controls.Add(Me.DS54_60)
        Me.Controls.Add(Me.DS54_58)
        Me.Controls.Add(Me.DS54_56)
        Me.Controls.Add(Me.DS54_54)
        Me.Controls.Add(Me.DS54_52)
        Me.Controls.Add(Me.DS54_50)
        Me.Controls.Add(Me.DS54_48)
        Me.Controls.Add(Me.DS54_46)
        Me.Controls.Add(Me.DS54_44)
        Me.Controls.Add(Me.DS54_42)
        Me.Controls.Add(Me.DS54_40)
        Me.Controls.Add(Me.DS54_38)
        Me.Controls.Add(Me.DS54_36)
        Me.Controls.Add(Me.DS54_34)
        Me.Controls.Add(Me.DS54_32)
        Me.Controls.Add(Me.DS54_30)
        Me.Controls.Add(Me.DS54_28)
        Me.Controls.Add(Me.DS54_26)
        Me.Controls.Add(Me.DS54_24)
        Me.Controls.Add(Me.DS54_22)
        Me.Controls.Add(Me.DS54_20)
        Me.Controls.Add(Me.DS54_18)
        Me.Controls.Add(Me.DS54_16)
        Me.Controls.Add(Me.DS54_14)
        Me.Controls.Add(Me.DS54_12)
        Me.Controls.Add(Me.DS54_10)
        Me.Controls.Add(Me.DS54_8)
        Me.Controls.Add(Me.DS54_6)
        Me.Controls.Add(Me.DS54_4)
        Me.Controls.Add(Me.DS54_2)
        Me.Controls.Add(Me.DS54_71)
        Me.Controls.Add(Me.DS54_69)
        Me.Controls.Add(Me.DS54_67)
        Me.Controls.Add(Me.DS54_65)
        Me.Controls.Add(Me.DS54_63)
        Me.Controls.Add(Me.DS54_61)
        Me.Controls.Add(Me.DS54_59)
        Me.Controls.Add(Me.DS54_57)
        Me.Controls.Add(Me.DS54_55)
        Me.Controls.Add(Me.DS54_53)
        Me.Controls.Add(Me.DS54_51)
        Me.Controls.Add(Me.DS54_49)
        Me.Controls.Add(Me.DS54_47)
        Me.Controls.Add(Me.DS54_45)
        Me.Controls.Add(Me.DS54_43)
        Me.Controls.Add(Me.DS54_41)
        Me.Controls.Add(Me.DS54_39)
        Me.Controls.Add(Me.DS54_37)
        Me.Controls.Add(Me.DS54_35)
        Me.Controls.Add(Me.DS54_33)
        Me.Controls.Add(Me.DS54_31)
        Me.Controls.Add(Me.DS54_29)
        Me.Controls.Add(Me.DS54_27)
        Me.Controls.Add(Me.DS54_25)
        Me.Controls.Add(Me.DS54_23)
        Me.Controls.Add(Me.DS54_21)
        Me.Controls.Add(Me.DS54_19)
        Me.Controls.Add(Me.DS54_17)
        Me.Controls.Add(Me.DS54_15)
        Me.Controls.Add(Me.DS54_13)
        Me.Controls.Add(Me.DS54_11)
        Me.Controls.Add(Me.DS54_9)
        Me.Controls.Add(Me.DS54_7)
        Me.Controls.Add(Me.DS54_5)
        Me.Controls.Add(Me.DS54_3)
        Me.Controls.Add(Me.DS54_1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DSAdrTxt_36)
        Me.Controls.Add(Me.DSAdrTxt_35)
        Me.Controls.Add(Me.DSAdrTxt_34)
        Me.Controls.Add(Me.DSAdrTxt_33)
        Me.Controls.Add(Me.DSAdrTxt_32)
        Me.Controls.Add(Me.DSAdrTxt_31)
        Me.Controls.Add(Me.DSAdrTxt_30)
        Me.Controls.Add(Me.DSAdrTxt_29)
        Me.Controls.Add(Me.DSAdrTxt_28)
        Me.Controls.Add(Me.DSAdrTxt_27)
        Me.Controls.Add(Me.DSAdrTxt_26)
        Me.Controls.Add(Me.DSAdrTxt_25)
        Me.Controls.Add(Me.DSAdrTxt_24)
        Me.Controls.Add(Me.DSAdrTxt_23)
        Me.Controls.Add(Me.DSAdrTxt_22)
        Me.Controls.Add(Me.DSAdrTxt_21)
        Me.Controls.Add(Me.DSAdrTxt_20)
        Me.Controls.Add(Me.DSAdrTxt_19)
        Me.Controls.Add(Me.DSAdrTxt_18)
        Me.Controls.Add(Me.DSAdrTxt_17)
        Me.Controls.Add(Me.DSAdrTxt_16)
        Me.Controls.Add(Me.DSAdrTxt_15)
        Me.Controls.Add(Me.DSAdrTxt_14)
        Me.Controls.Add(Me.DSAdrTxt_13)
        Me.Controls.Add(Me.DSAdrTxt_12)
        Me.Controls.Add(Me.DSAdrTxt_11)
        Me.Controls.Add(Me.DSAdrTxt_10)
        Me.Controls.Add(Me.DSAdrTxt_9)
        Me.Controls.Add(Me.DSAdrTxt_8)
        Me.Controls.Add(Me.DSAdrTxt_7)
        Me.Controls.Add(Me.DSAdrTxt_6)
        Me.Controls.Add(Me.DSAdrTxt_5)
        Me.Controls.Add(Me.DSAdrTxt_4)
        Me.Controls.Add(Me.DSAdrTxt_3)
        Me.Controls.Add(Me.DSAdrTxt_2)
        Me.Controls.Add(Me.DSAdrTxt_1)
        Me.Controls.Add(Me.Label45)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSettingDS54"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SettingDS54"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class

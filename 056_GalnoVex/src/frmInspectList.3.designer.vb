Partial Public Class FrmInspectList
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmInspectList))
        Me.btnColA1 = New System.Windows.Forms.Button
        Me.btnColA10 = New System.Windows.Forms.Button
        Me.btnColA11 = New System.Windows.Forms.Button
        Me.btnColA12 = New System.Windows.Forms.Button
        Me.btnColA13 = New System.Windows.Forms.Button
        Me.btnColA14 = New System.Windows.Forms.Button
        Me.btnColA15 = New System.Windows.Forms.Button
        Me.btnColA2 = New System.Windows.Forms.Button
        Me.btnColA3 = New System.Windows.Forms.Button
        Me.btnColA4 = New System.Windows.Forms.Button
        Me.btnColA5 = New System.Windows.Forms.Button
        Me.btnColA6 = New System.Windows.Forms.Button
        Me.btnColA7 = New System.Windows.Forms.Button
        Me.btnColA8 = New System.Windows.Forms.Button
        Me.btnColA9 = New System.Windows.Forms.Button
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpWhereAdd = New System.Windows.Forms.GroupBox
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.lblWhere5 = New System.Windows.Forms.Label
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.txtColH15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColH = New System.Windows.Forms.Label
        Me.txtColG15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColG = New System.Windows.Forms.Label
        Me.lblColF = New System.Windows.Forms.Label
        Me.lblColE = New System.Windows.Forms.Label
        Me.lblColD = New System.Windows.Forms.Label
        Me.lblColC = New System.Windows.Forms.Label
        Me.lblColB = New System.Windows.Forms.Label
        Me.lblColA = New System.Windows.Forms.Label
        Me.txtColA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen.SuspendLayout()
        Me.grpWhereAdd.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnColA1
        '
        Me.btnColA1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA1.ForeColor = System.Drawing.Color.Blue
        Me.btnColA1.Location = New System.Drawing.Point(18, 46)
        Me.btnColA1.Name = "btnColA1"
        Me.btnColA1.Size = New System.Drawing.Size(40, 19)
        Me.btnColA1.TabIndex = 6
        Me.btnColA1.Tag = "btnColA"
        Me.btnColA1.Text = "詳細"
        '
        'btnColA10
        '
        Me.btnColA10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA10.ForeColor = System.Drawing.Color.Blue
        Me.btnColA10.Location = New System.Drawing.Point(18, 208)
        Me.btnColA10.Name = "btnColA10"
        Me.btnColA10.Size = New System.Drawing.Size(40, 19)
        Me.btnColA10.TabIndex = 15
        Me.btnColA10.Tag = "btnColA"
        Me.btnColA10.Text = "詳細"
        '
        'btnColA11
        '
        Me.btnColA11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA11.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA11.ForeColor = System.Drawing.Color.Blue
        Me.btnColA11.Location = New System.Drawing.Point(18, 226)
        Me.btnColA11.Name = "btnColA11"
        Me.btnColA11.Size = New System.Drawing.Size(40, 19)
        Me.btnColA11.TabIndex = 16
        Me.btnColA11.Tag = "btnColA"
        Me.btnColA11.Text = "詳細"
        '
        'btnColA12
        '
        Me.btnColA12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA12.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA12.ForeColor = System.Drawing.Color.Blue
        Me.btnColA12.Location = New System.Drawing.Point(18, 244)
        Me.btnColA12.Name = "btnColA12"
        Me.btnColA12.Size = New System.Drawing.Size(40, 19)
        Me.btnColA12.TabIndex = 17
        Me.btnColA12.Tag = "btnColA"
        Me.btnColA12.Text = "詳細"
        '
        'btnColA13
        '
        Me.btnColA13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA13.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA13.ForeColor = System.Drawing.Color.Blue
        Me.btnColA13.Location = New System.Drawing.Point(18, 262)
        Me.btnColA13.Name = "btnColA13"
        Me.btnColA13.Size = New System.Drawing.Size(40, 19)
        Me.btnColA13.TabIndex = 18
        Me.btnColA13.Tag = "btnColA"
        Me.btnColA13.Text = "詳細"
        '
        'btnColA14
        '
        Me.btnColA14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA14.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA14.ForeColor = System.Drawing.Color.Blue
        Me.btnColA14.Location = New System.Drawing.Point(18, 280)
        Me.btnColA14.Name = "btnColA14"
        Me.btnColA14.Size = New System.Drawing.Size(40, 19)
        Me.btnColA14.TabIndex = 19
        Me.btnColA14.Tag = "btnColA"
        Me.btnColA14.Text = "詳細"
        '
        'btnColA15
        '
        Me.btnColA15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA15.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA15.ForeColor = System.Drawing.Color.Blue
        Me.btnColA15.Location = New System.Drawing.Point(18, 298)
        Me.btnColA15.Name = "btnColA15"
        Me.btnColA15.Size = New System.Drawing.Size(40, 19)
        Me.btnColA15.TabIndex = 20
        Me.btnColA15.Tag = "btnColA"
        Me.btnColA15.Text = "詳細"
        '
        'btnColA2
        '
        Me.btnColA2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA2.ForeColor = System.Drawing.Color.Blue
        Me.btnColA2.Location = New System.Drawing.Point(18, 64)
        Me.btnColA2.Name = "btnColA2"
        Me.btnColA2.Size = New System.Drawing.Size(40, 19)
        Me.btnColA2.TabIndex = 7
        Me.btnColA2.Tag = "btnColA"
        Me.btnColA2.Text = "詳細"
        '
        'btnColA3
        '
        Me.btnColA3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA3.ForeColor = System.Drawing.Color.Blue
        Me.btnColA3.Location = New System.Drawing.Point(18, 82)
        Me.btnColA3.Name = "btnColA3"
        Me.btnColA3.Size = New System.Drawing.Size(40, 19)
        Me.btnColA3.TabIndex = 8
        Me.btnColA3.Tag = "btnColA"
        Me.btnColA3.Text = "詳細"
        '
        'btnColA4
        '
        Me.btnColA4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA4.ForeColor = System.Drawing.Color.Blue
        Me.btnColA4.Location = New System.Drawing.Point(18, 100)
        Me.btnColA4.Name = "btnColA4"
        Me.btnColA4.Size = New System.Drawing.Size(40, 19)
        Me.btnColA4.TabIndex = 9
        Me.btnColA4.Tag = "btnColA"
        Me.btnColA4.Text = "詳細"
        '
        'btnColA5
        '
        Me.btnColA5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA5.ForeColor = System.Drawing.Color.Blue
        Me.btnColA5.Location = New System.Drawing.Point(18, 118)
        Me.btnColA5.Name = "btnColA5"
        Me.btnColA5.Size = New System.Drawing.Size(40, 19)
        Me.btnColA5.TabIndex = 10
        Me.btnColA5.Tag = "btnColA"
        Me.btnColA5.Text = "詳細"
        '
        'btnColA6
        '
        Me.btnColA6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA6.ForeColor = System.Drawing.Color.Blue
        Me.btnColA6.Location = New System.Drawing.Point(18, 136)
        Me.btnColA6.Name = "btnColA6"
        Me.btnColA6.Size = New System.Drawing.Size(40, 19)
        Me.btnColA6.TabIndex = 11
        Me.btnColA6.Tag = "btnColA"
        Me.btnColA6.Text = "詳細"
        '
        'btnColA7
        '
        Me.btnColA7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA7.ForeColor = System.Drawing.Color.Blue
        Me.btnColA7.Location = New System.Drawing.Point(18, 154)
        Me.btnColA7.Name = "btnColA7"
        Me.btnColA7.Size = New System.Drawing.Size(40, 19)
        Me.btnColA7.TabIndex = 12
        Me.btnColA7.Tag = "btnColA"
        Me.btnColA7.Text = "詳細"
        '
        'btnColA8
        '
        Me.btnColA8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA8.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA8.ForeColor = System.Drawing.Color.Blue
        Me.btnColA8.Location = New System.Drawing.Point(18, 172)
        Me.btnColA8.Name = "btnColA8"
        Me.btnColA8.Size = New System.Drawing.Size(40, 19)
        Me.btnColA8.TabIndex = 13
        Me.btnColA8.Tag = "btnColA"
        Me.btnColA8.Text = "詳細"
        '
        'btnColA9
        '
        Me.btnColA9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA9.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA9.ForeColor = System.Drawing.Color.Blue
        Me.btnColA9.Location = New System.Drawing.Point(18, 190)
        Me.btnColA9.Name = "btnColA9"
        Me.btnColA9.Size = New System.Drawing.Size(40, 19)
        Me.btnColA9.TabIndex = 14
        Me.btnColA9.Tag = "btnColA"
        Me.btnColA9.Text = "詳細"
        '
        'cboWhere1
        '
        Me.cboWhere1.AllowLower = False
        Me.cboWhere1.AllowNumber = False
        Me.cboWhere1.AllowUpper = False
        Me.cboWhere1.DecimalPlace = 0
        Me.cboWhere1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere1.FormatText = "###,###,###.##"
        Me.cboWhere1.Fraction_Mode = False
        Me.cboWhere1.FractionType = 1
        Me.cboWhere1.HankakuOnly = False
        Me.cboWhere1.HighlightText = True
        Me.cboWhere1.Location = New System.Drawing.Point(32, 40)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = WeldeVio.IT2EXCcmbBox.press_Search_Mode.always_not
        Me.cboWhere1.Size = New System.Drawing.Size(160, 21)
        Me.cboWhere1.SplitChr = ""
        Me.cboWhere1.SplitMode = WeldeVio.IT2EXCcmbBox.SplitMode_Type.User
        Me.cboWhere1.TabIndex = 1
        Me.cboWhere1.TextMode = WeldeVio.IT2EXCcmbBox.Text_Mode.Text_Mode_Standard
        Me.cboWhere1.ValueText = CType(0, Decimal)
        Me.cboWhere1.ZenkakuOnly = False
        '
        'cboWhere2
        '
        Me.cboWhere2.AllowLower = False
        Me.cboWhere2.AllowNumber = False
        Me.cboWhere2.AllowUpper = False
        Me.cboWhere2.DecimalPlace = 0
        Me.cboWhere2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere2.FormatText = "###,###,###.##"
        Me.cboWhere2.Fraction_Mode = False
        Me.cboWhere2.FractionType = 1
        Me.cboWhere2.HankakuOnly = False
        Me.cboWhere2.HighlightText = True
        Me.cboWhere2.Location = New System.Drawing.Point(208, 40)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = WeldeVio.IT2EXCcmbBox.press_Search_Mode.always_not
        Me.cboWhere2.Size = New System.Drawing.Size(168, 21)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = WeldeVio.IT2EXCcmbBox.SplitMode_Type.User
        Me.cboWhere2.TabIndex = 2
        Me.cboWhere2.TextMode = WeldeVio.IT2EXCcmbBox.Text_Mode.Text_Mode_Standard
        Me.cboWhere2.ValueText = CType(0, Decimal)
        Me.cboWhere2.ZenkakuOnly = False
        '
        'cboWhere3
        '
        Me.cboWhere3.AllowLower = False
        Me.cboWhere3.AllowNumber = False
        Me.cboWhere3.AllowUpper = False
        Me.cboWhere3.DecimalPlace = 0
        Me.cboWhere3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere3.FormatText = "###,###,###.##"
        Me.cboWhere3.Fraction_Mode = False
        Me.cboWhere3.FractionType = 1
        Me.cboWhere3.HankakuOnly = False
        Me.cboWhere3.HighlightText = True
        Me.cboWhere3.Location = New System.Drawing.Point(392, 40)
        Me.cboWhere3.MaxLength = 20
        Me.cboWhere3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere3.MustBe = False
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.ObjectJpName = ""
        Me.cboWhere3.PressSearchMode = WeldeVio.IT2EXCcmbBox.press_Search_Mode.always_not
        Me.cboWhere3.Size = New System.Drawing.Size(160, 21)
        Me.cboWhere3.SplitChr = ":"
        Me.cboWhere3.SplitMode = WeldeVio.IT2EXCcmbBox.SplitMode_Type.User
        Me.cboWhere3.TabIndex = 3
        Me.cboWhere3.TextMode = WeldeVio.IT2EXCcmbBox.Text_Mode.Text_Mode_Standard
        Me.cboWhere3.ValueText = CType(0, Decimal)
        Me.cboWhere3.ZenkakuOnly = False
        '
        'cboWhere4
        '
        Me.cboWhere4.AllowLower = False
        Me.cboWhere4.AllowNumber = False
        Me.cboWhere4.AllowUpper = False
        Me.cboWhere4.DecimalPlace = 0
        Me.cboWhere4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere4.FormatText = "###,###,###.##"
        Me.cboWhere4.Fraction_Mode = False
        Me.cboWhere4.FractionType = 1
        Me.cboWhere4.HankakuOnly = False
        Me.cboWhere4.HighlightText = True
        Me.cboWhere4.Location = New System.Drawing.Point(568, 40)
        Me.cboWhere4.MaxLength = 20
        Me.cboWhere4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere4.MustBe = False
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.ObjectJpName = ""
        Me.cboWhere4.PressSearchMode = WeldeVio.IT2EXCcmbBox.press_Search_Mode.always_not
        Me.cboWhere4.Size = New System.Drawing.Size(160, 21)
        Me.cboWhere4.SplitChr = ":"
        Me.cboWhere4.SplitMode = WeldeVio.IT2EXCcmbBox.SplitMode_Type.User
        Me.cboWhere4.TabIndex = 4
        Me.cboWhere4.TextMode = WeldeVio.IT2EXCcmbBox.Text_Mode.Text_Mode_Standard
        Me.cboWhere4.ValueText = CType(0, Decimal)
        Me.cboWhere4.ZenkakuOnly = False
        '
        'cboWhere5
        '
        Me.cboWhere5.AllowLower = False
        Me.cboWhere5.AllowNumber = False
        Me.cboWhere5.AllowUpper = False
        Me.cboWhere5.DecimalPlace = 0
        Me.cboWhere5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere5.ForeColor = System.Drawing.Color.Black
        Me.cboWhere5.FormatText = "###,###,###.##"
        Me.cboWhere5.Fraction_Mode = False
        Me.cboWhere5.FractionType = 1
        Me.cboWhere5.HankakuOnly = False
        Me.cboWhere5.HighlightText = True
        Me.cboWhere5.Items.AddRange(New Object() {"", "不一致あり", "正常"})
        Me.cboWhere5.Location = New System.Drawing.Point(744, 40)
        Me.cboWhere5.MaxLength = 20
        Me.cboWhere5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere5.MustBe = False
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.ObjectJpName = ""
        Me.cboWhere5.PressSearchMode = WeldeVio.IT2EXCcmbBox.press_Search_Mode.always_not
        Me.cboWhere5.Size = New System.Drawing.Size(160, 21)
        Me.cboWhere5.SplitChr = ":"
        Me.cboWhere5.SplitMode = WeldeVio.IT2EXCcmbBox.SplitMode_Type.User
        Me.cboWhere5.TabIndex = 5
        Me.cboWhere5.TextMode = WeldeVio.IT2EXCcmbBox.Text_Mode.Text_Mode_Standard
        Me.cboWhere5.ValueText = CType(0, Decimal)
        Me.cboWhere5.ZenkakuOnly = False
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.Transparent
        Me.ctlGamen.BackgroundImage = CType(resources.GetObject("ctlGamen.BackgroundImage"), System.Drawing.Image)
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.Add(Me.picBefore)
        Me.ctlGamen.Controls.Add(Me.lblPaging)
        Me.ctlGamen.Controls.Add(Me.txtPageNow)
        Me.ctlGamen.Controls.Add(Me.picNext)
        Me.ctlGamen.Controls.Add(Me.txtPageMax)
        Me.ctlGamen.Controls.Add(Me.grpWhereAdd)
        Me.ctlGamen.Controls.Add(Me.grpList)
        Me.ctlGamen.Location = New System.Drawing.Point(-8, 56)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(1056, 520)
        Me.ctlGamen.TabIndex = 11
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(788, 132)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 243
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(860, 132)
        Me.lblPaging.Name = "lblPaging"
        Me.lblPaging.Size = New System.Drawing.Size(16, 19)
        Me.lblPaging.TabIndex = 242
        Me.lblPaging.Text = "／"
        Me.lblPaging.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPaging.Visible = False
        '
        'txtPageNow
        '
        Me.txtPageNow.AllowLower = False
        Me.txtPageNow.AllowNumber = False
        Me.txtPageNow.AllowUpper = False
        Me.txtPageNow.DecimalPlace = 0
        Me.txtPageNow.FormatText = ""
        Me.txtPageNow.FractionMode = False
        Me.txtPageNow.FractionType = 1
        Me.txtPageNow.HankakuOnly = False
        Me.txtPageNow.HighlightText = True
        Me.txtPageNow.Location = New System.Drawing.Point(828, 132)
        Me.txtPageNow.MaxLength = 100
        Me.txtPageNow.MaxValue = CType(9999, Decimal)
        Me.txtPageNow.MinValue = CType(0, Decimal)
        Me.txtPageNow.MustBe = False
        Me.txtPageNow.Name = "txtPageNow"
        Me.txtPageNow.ObjectJpName = ""
        Me.txtPageNow.ReadOnly = True
        Me.txtPageNow.Size = New System.Drawing.Size(32, 19)
        Me.txtPageNow.TabIndex = 241
        Me.txtPageNow.TabStop = False
        Me.txtPageNow.Text = "1"
        Me.txtPageNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageNow.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Number
        Me.txtPageNow.ValueText = CType(1, Decimal)
        Me.txtPageNow.Visible = False
        Me.txtPageNow.ZenkakuOnly = False
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(916, 132)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(32, 16)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNext.TabIndex = 240
        Me.picNext.TabStop = False
        Me.picNext.Visible = False
        '
        'txtPageMax
        '
        Me.txtPageMax.AllowLower = False
        Me.txtPageMax.AllowNumber = False
        Me.txtPageMax.AllowUpper = False
        Me.txtPageMax.DecimalPlace = 0
        Me.txtPageMax.FormatText = ""
        Me.txtPageMax.FractionMode = False
        Me.txtPageMax.FractionType = 1
        Me.txtPageMax.HankakuOnly = False
        Me.txtPageMax.HighlightText = True
        Me.txtPageMax.Location = New System.Drawing.Point(876, 132)
        Me.txtPageMax.MaxLength = 1000
        Me.txtPageMax.MaxValue = CType(9999, Decimal)
        Me.txtPageMax.MinValue = CType(0, Decimal)
        Me.txtPageMax.MustBe = False
        Me.txtPageMax.Name = "txtPageMax"
        Me.txtPageMax.ObjectJpName = ""
        Me.txtPageMax.ReadOnly = True
        Me.txtPageMax.Size = New System.Drawing.Size(32, 19)
        Me.txtPageMax.TabIndex = 238
        Me.txtPageMax.TabStop = False
        Me.txtPageMax.Text = "1"
        Me.txtPageMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageMax.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Number
        Me.txtPageMax.ValueText = CType(1, Decimal)
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'grpWhereAdd
        '
        Me.grpWhereAdd.Controls.Add(Me.lblWhere1)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere1)
        Me.grpWhereAdd.Controls.Add(Me.lblWhere5)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere5)
        Me.grpWhereAdd.Controls.Add(Me.lblWhere4)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere4)
        Me.grpWhereAdd.Controls.Add(Me.lblWhere3)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere3)
        Me.grpWhereAdd.Controls.Add(Me.lblWhere2)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere2)
        Me.grpWhereAdd.Enabled = False
        Me.grpWhereAdd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.grpWhereAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpWhereAdd.Location = New System.Drawing.Point(26, 24)
        Me.grpWhereAdd.Name = "grpWhereAdd"
        Me.grpWhereAdd.Size = New System.Drawing.Size(924, 80)
        Me.grpWhereAdd.TabIndex = 237
        Me.grpWhereAdd.TabStop = False
        Me.grpWhereAdd.Text = "検索条件"
        '
        'lblWhere1
        '
        Me.lblWhere1.Location = New System.Drawing.Point(16, 16)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere1.TabIndex = 1
        Me.lblWhere1.Text = "受信日時"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere5
        '
        Me.lblWhere5.Location = New System.Drawing.Point(728, 16)
        Me.lblWhere5.Name = "lblWhere5"
        Me.lblWhere5.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere5.TabIndex = 9
        Me.lblWhere5.Text = "状態"
        Me.lblWhere5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere4
        '
        Me.lblWhere4.Location = New System.Drawing.Point(552, 16)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere4.TabIndex = 7
        Me.lblWhere4.Text = "納品日"
        Me.lblWhere4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere3
        '
        Me.lblWhere3.Location = New System.Drawing.Point(376, 16)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere3.TabIndex = 5
        Me.lblWhere3.Text = "伝票番号"
        Me.lblWhere3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(200, 16)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere2.TabIndex = 3
        Me.lblWhere2.Text = "出荷元"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.btnColA1)
        Me.grpList.Controls.Add(Me.btnColA2)
        Me.grpList.Controls.Add(Me.btnColA3)
        Me.grpList.Controls.Add(Me.btnColA4)
        Me.grpList.Controls.Add(Me.btnColA5)
        Me.grpList.Controls.Add(Me.btnColA6)
        Me.grpList.Controls.Add(Me.btnColA7)
        Me.grpList.Controls.Add(Me.btnColA8)
        Me.grpList.Controls.Add(Me.btnColA9)
        Me.grpList.Controls.Add(Me.btnColA10)
        Me.grpList.Controls.Add(Me.btnColA11)
        Me.grpList.Controls.Add(Me.btnColA12)
        Me.grpList.Controls.Add(Me.btnColA13)
        Me.grpList.Controls.Add(Me.btnColA14)
        Me.grpList.Controls.Add(Me.txtColH15)
        Me.grpList.Controls.Add(Me.txtColH14)
        Me.grpList.Controls.Add(Me.txtColH13)
        Me.grpList.Controls.Add(Me.txtColH12)
        Me.grpList.Controls.Add(Me.txtColH11)
        Me.grpList.Controls.Add(Me.txtColH10)
        Me.grpList.Controls.Add(Me.txtColH9)
        Me.grpList.Controls.Add(Me.txtColH8)
        Me.grpList.Controls.Add(Me.txtColH7)
        Me.grpList.Controls.Add(Me.txtColH6)
        Me.grpList.Controls.Add(Me.txtColH5)
        Me.grpList.Controls.Add(Me.txtColH4)
        Me.grpList.Controls.Add(Me.txtColH3)
        Me.grpList.Controls.Add(Me.txtColH2)
        Me.grpList.Controls.Add(Me.txtColH1)
        Me.grpList.Controls.Add(Me.lblColH)
        Me.grpList.Controls.Add(Me.txtColG15)
        Me.grpList.Controls.Add(Me.txtColF15)
        Me.grpList.Controls.Add(Me.txtColE15)
        Me.grpList.Controls.Add(Me.txtColD15)
        Me.grpList.Controls.Add(Me.txtColC15)
        Me.grpList.Controls.Add(Me.txtColB15)
        Me.grpList.Controls.Add(Me.txtColG14)
        Me.grpList.Controls.Add(Me.txtColF14)
        Me.grpList.Controls.Add(Me.txtColE14)
        Me.grpList.Controls.Add(Me.txtColD14)
        Me.grpList.Controls.Add(Me.txtColC14)
        Me.grpList.Controls.Add(Me.txtColB14)
        Me.grpList.Controls.Add(Me.txtColG13)
        Me.grpList.Controls.Add(Me.txtColF13)
        Me.grpList.Controls.Add(Me.txtColE13)
        Me.grpList.Controls.Add(Me.txtColD13)
        Me.grpList.Controls.Add(Me.txtColC13)
        Me.grpList.Controls.Add(Me.txtColB13)
        Me.grpList.Controls.Add(Me.txtColG12)
        Me.grpList.Controls.Add(Me.txtColF12)
        Me.grpList.Controls.Add(Me.txtColE12)
        Me.grpList.Controls.Add(Me.txtColD12)
        Me.grpList.Controls.Add(Me.txtColC12)
        Me.grpList.Controls.Add(Me.txtColB12)
        Me.grpList.Controls.Add(Me.txtColG11)
        Me.grpList.Controls.Add(Me.txtColF11)
        Me.grpList.Controls.Add(Me.txtColE11)
        Me.grpList.Controls.Add(Me.txtColD11)
        Me.grpList.Controls.Add(Me.txtColC11)
        Me.grpList.Controls.Add(Me.txtColB11)
        Me.grpList.Controls.Add(Me.txtColG10)
        Me.grpList.Controls.Add(Me.txtColF10)
        Me.grpList.Controls.Add(Me.txtColE10)
        Me.grpList.Controls.Add(Me.txtColD10)
        Me.grpList.Controls.Add(Me.txtColC10)
        Me.grpList.Controls.Add(Me.txtColB10)
        Me.grpList.Controls.Add(Me.txtColG9)
        Me.grpList.Controls.Add(Me.txtColF9)
        Me.grpList.Controls.Add(Me.txtColE9)
        Me.grpList.Controls.Add(Me.txtColD9)
        Me.grpList.Controls.Add(Me.txtColC9)
        Me.grpList.Controls.Add(Me.txtColB9)
        Me.grpList.Controls.Add(Me.txtColG8)
        Me.grpList.Controls.Add(Me.txtColF8)
        Me.grpList.Controls.Add(Me.txtColE8)
        Me.grpList.Controls.Add(Me.txtColD8)
        Me.grpList.Controls.Add(Me.txtColC8)
        Me.grpList.Controls.Add(Me.txtColB8)
        Me.grpList.Controls.Add(Me.txtColG7)
        Me.grpList.Controls.Add(Me.txtColF7)
        Me.grpList.Controls.Add(Me.txtColE7)
        Me.grpList.Controls.Add(Me.txtColD7)
        Me.grpList.Controls.Add(Me.txtColC7)
        Me.grpList.Controls.Add(Me.txtColB7)
        Me.grpList.Controls.Add(Me.txtColG6)
        Me.grpList.Controls.Add(Me.txtColF6)
        Me.grpList.Controls.Add(Me.txtColE6)
        Me.grpList.Controls.Add(Me.txtColD6)
        Me.grpList.Controls.Add(Me.txtColC6)
        Me.grpList.Controls.Add(Me.txtColB6)
        Me.grpList.Controls.Add(Me.txtColG5)
        Me.grpList.Controls.Add(Me.txtColF5)
        Me.grpList.Controls.Add(Me.txtColE5)
        Me.grpList.Controls.Add(Me.txtColD5)
        Me.grpList.Controls.Add(Me.txtColC5)
        Me.grpList.Controls.Add(Me.txtColB5)
        Me.grpList.Controls.Add(Me.txtColG4)
        Me.grpList.Controls.Add(Me.txtColF4)
        Me.grpList.Controls.Add(Me.txtColE4)
        Me.grpList.Controls.Add(Me.txtColD4)
        Me.grpList.Controls.Add(Me.txtColC4)
        Me.grpList.Controls.Add(Me.txtColB4)
        Me.grpList.Controls.Add(Me.txtColG3)
        Me.grpList.Controls.Add(Me.txtColF3)
        Me.grpList.Controls.Add(Me.txtColE3)
        Me.grpList.Controls.Add(Me.txtColD3)
        Me.grpList.Controls.Add(Me.txtColC3)
        Me.grpList.Controls.Add(Me.txtColB3)
        Me.grpList.Controls.Add(Me.txtColG2)
        Me.grpList.Controls.Add(Me.txtColF2)
        Me.grpList.Controls.Add(Me.txtColE2)
        Me.grpList.Controls.Add(Me.txtColD2)
        Me.grpList.Controls.Add(Me.txtColC2)
        Me.grpList.Controls.Add(Me.txtColB2)
        Me.grpList.Controls.Add(Me.txtColG1)
        Me.grpList.Controls.Add(Me.txtColF1)
        Me.grpList.Controls.Add(Me.txtColE1)
        Me.grpList.Controls.Add(Me.txtColD1)
        Me.grpList.Controls.Add(Me.txtColC1)
        Me.grpList.Controls.Add(Me.txtColB1)
        Me.grpList.Controls.Add(Me.lblColG)
        Me.grpList.Controls.Add(Me.btnColA15)
        Me.grpList.Controls.Add(Me.lblColF)
        Me.grpList.Controls.Add(Me.lblColE)
        Me.grpList.Controls.Add(Me.lblColD)
        Me.grpList.Controls.Add(Me.lblColC)
        Me.grpList.Controls.Add(Me.lblColB)
        Me.grpList.Controls.Add(Me.lblColA)
        Me.grpList.Controls.Add(Me.txtColA1)
        Me.grpList.Controls.Add(Me.txtColA15)
        Me.grpList.Controls.Add(Me.txtColA14)
        Me.grpList.Controls.Add(Me.txtColA13)
        Me.grpList.Controls.Add(Me.txtColA12)
        Me.grpList.Controls.Add(Me.txtColA11)
        Me.grpList.Controls.Add(Me.txtColA10)
        Me.grpList.Controls.Add(Me.txtColA9)
        Me.grpList.Controls.Add(Me.txtColA8)
        Me.grpList.Controls.Add(Me.txtColA7)
        Me.grpList.Controls.Add(Me.txtColA6)
        Me.grpList.Controls.Add(Me.txtColA5)
        Me.grpList.Controls.Add(Me.txtColA4)
        Me.grpList.Controls.Add(Me.txtColA2)
        Me.grpList.Controls.Add(Me.txtColA3)
        Me.grpList.Enabled = False
        Me.grpList.Location = New System.Drawing.Point(26, 156)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(924, 334)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        Me.grpList.Text = "詳細"
        '
        'txtColH15
        '
        Me.txtColH15.AllowLower = False
        Me.txtColH15.AllowNumber = False
        Me.txtColH15.AllowUpper = False
        Me.txtColH15.DecimalPlace = 0
        Me.txtColH15.FormatText = "###,###,###.##"
        Me.txtColH15.FractionMode = False
        Me.txtColH15.FractionType = 1
        Me.txtColH15.HankakuOnly = False
        Me.txtColH15.HighlightText = True
        Me.txtColH15.Location = New System.Drawing.Point(798, 298)
        Me.txtColH15.MaxLength = 20
        Me.txtColH15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH15.MustBe = False
        Me.txtColH15.Name = "txtColH15"
        Me.txtColH15.ObjectJpName = ""
        Me.txtColH15.Size = New System.Drawing.Size(104, 19)
        Me.txtColH15.TabIndex = 1651
        Me.txtColH15.Tag = "txtColH"
        Me.txtColH15.Text = ""
        Me.txtColH15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH15.ValueText = CType(0, Decimal)
        Me.txtColH15.ZenkakuOnly = False
        '
        'txtColH14
        '
        Me.txtColH14.AllowLower = False
        Me.txtColH14.AllowNumber = False
        Me.txtColH14.AllowUpper = False
        Me.txtColH14.DecimalPlace = 0
        Me.txtColH14.FormatText = "###,###,###.##"
        Me.txtColH14.FractionMode = False
        Me.txtColH14.FractionType = 1
        Me.txtColH14.HankakuOnly = False
        Me.txtColH14.HighlightText = True
        Me.txtColH14.Location = New System.Drawing.Point(798, 280)
        Me.txtColH14.MaxLength = 20
        Me.txtColH14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH14.MustBe = False
        Me.txtColH14.Name = "txtColH14"
        Me.txtColH14.ObjectJpName = ""
        Me.txtColH14.Size = New System.Drawing.Size(104, 19)
        Me.txtColH14.TabIndex = 1643
        Me.txtColH14.Tag = "txtColH"
        Me.txtColH14.Text = ""
        Me.txtColH14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH14.ValueText = CType(0, Decimal)
        Me.txtColH14.ZenkakuOnly = False
        '
        'txtColH13
        '
        Me.txtColH13.AllowLower = False
        Me.txtColH13.AllowNumber = False
        Me.txtColH13.AllowUpper = False
        Me.txtColH13.DecimalPlace = 0
        Me.txtColH13.FormatText = "###,###,###.##"
        Me.txtColH13.FractionMode = False
        Me.txtColH13.FractionType = 1
        Me.txtColH13.HankakuOnly = False
        Me.txtColH13.HighlightText = True
        Me.txtColH13.Location = New System.Drawing.Point(798, 262)
        Me.txtColH13.MaxLength = 20
        Me.txtColH13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH13.MustBe = False
        Me.txtColH13.Name = "txtColH13"
        Me.txtColH13.ObjectJpName = ""
        Me.txtColH13.Size = New System.Drawing.Size(104, 19)
        Me.txtColH13.TabIndex = 1635
        Me.txtColH13.Tag = "txtColH"
        Me.txtColH13.Text = ""
        Me.txtColH13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH13.ValueText = CType(0, Decimal)
        Me.txtColH13.ZenkakuOnly = False
        '
        'txtColH12
        '
        Me.txtColH12.AllowLower = False
        Me.txtColH12.AllowNumber = False
        Me.txtColH12.AllowUpper = False
        Me.txtColH12.DecimalPlace = 0
        Me.txtColH12.FormatText = "###,###,###.##"
        Me.txtColH12.FractionMode = False
        Me.txtColH12.FractionType = 1
        Me.txtColH12.HankakuOnly = False
        Me.txtColH12.HighlightText = True
        Me.txtColH12.Location = New System.Drawing.Point(798, 244)
        Me.txtColH12.MaxLength = 20
        Me.txtColH12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH12.MustBe = False
        Me.txtColH12.Name = "txtColH12"
        Me.txtColH12.ObjectJpName = ""
        Me.txtColH12.Size = New System.Drawing.Size(104, 19)
        Me.txtColH12.TabIndex = 1627
        Me.txtColH12.Tag = "txtColH"
        Me.txtColH12.Text = ""
        Me.txtColH12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH12.ValueText = CType(0, Decimal)
        Me.txtColH12.ZenkakuOnly = False
        '
        'txtColH11
        '
        Me.txtColH11.AllowLower = False
        Me.txtColH11.AllowNumber = False
        Me.txtColH11.AllowUpper = False
        Me.txtColH11.DecimalPlace = 0
        Me.txtColH11.FormatText = "###,###,###.##"
        Me.txtColH11.FractionMode = False
        Me.txtColH11.FractionType = 1
        Me.txtColH11.HankakuOnly = False
        Me.txtColH11.HighlightText = True
        Me.txtColH11.Location = New System.Drawing.Point(798, 226)
        Me.txtColH11.MaxLength = 20
        Me.txtColH11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH11.MustBe = False
        Me.txtColH11.Name = "txtColH11"
        Me.txtColH11.ObjectJpName = ""
        Me.txtColH11.Size = New System.Drawing.Size(104, 19)
        Me.txtColH11.TabIndex = 1619
        Me.txtColH11.Tag = "txtColH"
        Me.txtColH11.Text = ""
        Me.txtColH11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH11.ValueText = CType(0, Decimal)
        Me.txtColH11.ZenkakuOnly = False
        '
        'txtColH10
        '
        Me.txtColH10.AllowLower = False
        Me.txtColH10.AllowNumber = False
        Me.txtColH10.AllowUpper = False
        Me.txtColH10.DecimalPlace = 0
        Me.txtColH10.FormatText = "###,###,###.##"
        Me.txtColH10.FractionMode = False
        Me.txtColH10.FractionType = 1
        Me.txtColH10.HankakuOnly = False
        Me.txtColH10.HighlightText = True
        Me.txtColH10.Location = New System.Drawing.Point(798, 208)
        Me.txtColH10.MaxLength = 20
        Me.txtColH10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH10.MustBe = False
        Me.txtColH10.Name = "txtColH10"
        Me.txtColH10.ObjectJpName = ""
        Me.txtColH10.Size = New System.Drawing.Size(104, 19)
        Me.txtColH10.TabIndex = 1611
        Me.txtColH10.Tag = "txtColH"
        Me.txtColH10.Text = ""
        Me.txtColH10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH10.ValueText = CType(0, Decimal)
        Me.txtColH10.ZenkakuOnly = False
        '
        'txtColH9
        '
        Me.txtColH9.AllowLower = False
        Me.txtColH9.AllowNumber = False
        Me.txtColH9.AllowUpper = False
        Me.txtColH9.DecimalPlace = 0
        Me.txtColH9.FormatText = "###,###,###.##"
        Me.txtColH9.FractionMode = False
        Me.txtColH9.FractionType = 1
        Me.txtColH9.HankakuOnly = False
        Me.txtColH9.HighlightText = True
        Me.txtColH9.Location = New System.Drawing.Point(798, 190)
        Me.txtColH9.MaxLength = 20
        Me.txtColH9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH9.MustBe = False
        Me.txtColH9.Name = "txtColH9"
        Me.txtColH9.ObjectJpName = ""
        Me.txtColH9.Size = New System.Drawing.Size(104, 19)
        Me.txtColH9.TabIndex = 1603
        Me.txtColH9.Tag = "txtColH"
        Me.txtColH9.Text = ""
        Me.txtColH9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH9.ValueText = CType(0, Decimal)
        Me.txtColH9.ZenkakuOnly = False
        '
        'txtColH8
        '
        Me.txtColH8.AllowLower = False
        Me.txtColH8.AllowNumber = False
        Me.txtColH8.AllowUpper = False
        Me.txtColH8.DecimalPlace = 0
        Me.txtColH8.FormatText = "###,###,###.##"
        Me.txtColH8.FractionMode = False
        Me.txtColH8.FractionType = 1
        Me.txtColH8.HankakuOnly = False
        Me.txtColH8.HighlightText = True
        Me.txtColH8.Location = New System.Drawing.Point(798, 172)
        Me.txtColH8.MaxLength = 20
        Me.txtColH8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH8.MustBe = False
        Me.txtColH8.Name = "txtColH8"
        Me.txtColH8.ObjectJpName = ""
        Me.txtColH8.Size = New System.Drawing.Size(104, 19)
        Me.txtColH8.TabIndex = 1595
        Me.txtColH8.Tag = "txtColH"
        Me.txtColH8.Text = ""
        Me.txtColH8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH8.ValueText = CType(0, Decimal)
        Me.txtColH8.ZenkakuOnly = False
        '
        'txtColH7
        '
        Me.txtColH7.AllowLower = False
        Me.txtColH7.AllowNumber = False
        Me.txtColH7.AllowUpper = False
        Me.txtColH7.DecimalPlace = 0
        Me.txtColH7.FormatText = "###,###,###.##"
        Me.txtColH7.FractionMode = False
        Me.txtColH7.FractionType = 1
        Me.txtColH7.HankakuOnly = False
        Me.txtColH7.HighlightText = True
        Me.txtColH7.Location = New System.Drawing.Point(798, 154)
        Me.txtColH7.MaxLength = 20
        Me.txtColH7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH7.MustBe = False
        Me.txtColH7.Name = "txtColH7"
        Me.txtColH7.ObjectJpName = ""
        Me.txtColH7.Size = New System.Drawing.Size(104, 19)
        Me.txtColH7.TabIndex = 1587
        Me.txtColH7.Tag = "txtColH"
        Me.txtColH7.Text = ""
        Me.txtColH7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH7.ValueText = CType(0, Decimal)
        Me.txtColH7.ZenkakuOnly = False
        '
        'txtColH6
        '
        Me.txtColH6.AllowLower = False
        Me.txtColH6.AllowNumber = False
        Me.txtColH6.AllowUpper = False
        Me.txtColH6.DecimalPlace = 0
        Me.txtColH6.FormatText = "###,###,###.##"
        Me.txtColH6.FractionMode = False
        Me.txtColH6.FractionType = 1
        Me.txtColH6.HankakuOnly = False
        Me.txtColH6.HighlightText = True
        Me.txtColH6.Location = New System.Drawing.Point(798, 136)
        Me.txtColH6.MaxLength = 20
        Me.txtColH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH6.MustBe = False
        Me.txtColH6.Name = "txtColH6"
        Me.txtColH6.ObjectJpName = ""
        Me.txtColH6.Size = New System.Drawing.Size(104, 19)
        Me.txtColH6.TabIndex = 1579
        Me.txtColH6.Tag = "txtColH"
        Me.txtColH6.Text = ""
        Me.txtColH6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH6.ValueText = CType(0, Decimal)
        Me.txtColH6.ZenkakuOnly = False
        '
        'txtColH5
        '
        Me.txtColH5.AllowLower = False
        Me.txtColH5.AllowNumber = False
        Me.txtColH5.AllowUpper = False
        Me.txtColH5.DecimalPlace = 0
        Me.txtColH5.FormatText = "###,###,###.##"
        Me.txtColH5.FractionMode = False
        Me.txtColH5.FractionType = 1
        Me.txtColH5.HankakuOnly = False
        Me.txtColH5.HighlightText = True
        Me.txtColH5.Location = New System.Drawing.Point(798, 118)
        Me.txtColH5.MaxLength = 20
        Me.txtColH5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH5.MustBe = False
        Me.txtColH5.Name = "txtColH5"
        Me.txtColH5.ObjectJpName = ""
        Me.txtColH5.Size = New System.Drawing.Size(104, 19)
        Me.txtColH5.TabIndex = 1556
        Me.txtColH5.Tag = "txtColH"
        Me.txtColH5.Text = ""
        Me.txtColH5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH5.ValueText = CType(0, Decimal)
        Me.txtColH5.ZenkakuOnly = False
        '
        'txtColH4
        '
        Me.txtColH4.AllowLower = False
        Me.txtColH4.AllowNumber = False
        Me.txtColH4.AllowUpper = False
        Me.txtColH4.DecimalPlace = 0
        Me.txtColH4.FormatText = "###,###,###.##"
        Me.txtColH4.FractionMode = False
        Me.txtColH4.FractionType = 1
        Me.txtColH4.HankakuOnly = False
        Me.txtColH4.HighlightText = True
        Me.txtColH4.Location = New System.Drawing.Point(798, 100)
        Me.txtColH4.MaxLength = 20
        Me.txtColH4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH4.MustBe = False
        Me.txtColH4.Name = "txtColH4"
        Me.txtColH4.ObjectJpName = ""
        Me.txtColH4.Size = New System.Drawing.Size(104, 19)
        Me.txtColH4.TabIndex = 1547
        Me.txtColH4.Tag = "txtColH"
        Me.txtColH4.Text = ""
        Me.txtColH4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH4.ValueText = CType(0, Decimal)
        Me.txtColH4.ZenkakuOnly = False
        '
        'txtColH3
        '
        Me.txtColH3.AllowLower = False
        Me.txtColH3.AllowNumber = False
        Me.txtColH3.AllowUpper = False
        Me.txtColH3.DecimalPlace = 0
        Me.txtColH3.FormatText = "###,###,###.##"
        Me.txtColH3.FractionMode = False
        Me.txtColH3.FractionType = 1
        Me.txtColH3.HankakuOnly = False
        Me.txtColH3.HighlightText = True
        Me.txtColH3.Location = New System.Drawing.Point(798, 82)
        Me.txtColH3.MaxLength = 20
        Me.txtColH3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH3.MustBe = False
        Me.txtColH3.Name = "txtColH3"
        Me.txtColH3.ObjectJpName = ""
        Me.txtColH3.Size = New System.Drawing.Size(104, 19)
        Me.txtColH3.TabIndex = 1536
        Me.txtColH3.Tag = "txtColH"
        Me.txtColH3.Text = ""
        Me.txtColH3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH3.ValueText = CType(0, Decimal)
        Me.txtColH3.ZenkakuOnly = False
        '
        'txtColH2
        '
        Me.txtColH2.AllowLower = False
        Me.txtColH2.AllowNumber = False
        Me.txtColH2.AllowUpper = False
        Me.txtColH2.DecimalPlace = 0
        Me.txtColH2.FormatText = "###,###,###.##"
        Me.txtColH2.FractionMode = False
        Me.txtColH2.FractionType = 1
        Me.txtColH2.HankakuOnly = False
        Me.txtColH2.HighlightText = True
        Me.txtColH2.Location = New System.Drawing.Point(798, 64)
        Me.txtColH2.MaxLength = 20
        Me.txtColH2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH2.MustBe = False
        Me.txtColH2.Name = "txtColH2"
        Me.txtColH2.ObjectJpName = ""
        Me.txtColH2.Size = New System.Drawing.Size(104, 19)
        Me.txtColH2.TabIndex = 1523
        Me.txtColH2.Tag = "txtColH"
        Me.txtColH2.Text = ""
        Me.txtColH2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH2.ValueText = CType(0, Decimal)
        Me.txtColH2.ZenkakuOnly = False
        '
        'txtColH1
        '
        Me.txtColH1.AllowLower = False
        Me.txtColH1.AllowNumber = False
        Me.txtColH1.AllowUpper = False
        Me.txtColH1.DecimalPlace = 0
        Me.txtColH1.FormatText = "###,###,###.##"
        Me.txtColH1.FractionMode = False
        Me.txtColH1.FractionType = 1
        Me.txtColH1.HankakuOnly = False
        Me.txtColH1.HighlightText = True
        Me.txtColH1.Location = New System.Drawing.Point(798, 46)
        Me.txtColH1.MaxLength = 20
        Me.txtColH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH1.MustBe = False
        Me.txtColH1.Name = "txtColH1"
        Me.txtColH1.ObjectJpName = ""
        Me.txtColH1.Size = New System.Drawing.Size(104, 19)
        Me.txtColH1.TabIndex = 1515
        Me.txtColH1.Tag = "txtColH"
        Me.txtColH1.Text = ""
        Me.txtColH1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColH1.ValueText = CType(0, Decimal)
        Me.txtColH1.ZenkakuOnly = False
        '
        'lblColH
        '
        Me.lblColH.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColH.Location = New System.Drawing.Point(798, 26)
        Me.lblColH.Name = "lblColH"
        Me.lblColH.Size = New System.Drawing.Size(104, 21)
        Me.lblColH.TabIndex = 1539
        Me.lblColH.Text = "状態"
        Me.lblColH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColG15
        '
        Me.txtColG15.AllowLower = False
        Me.txtColG15.AllowNumber = False
        Me.txtColG15.AllowUpper = False
        Me.txtColG15.DecimalPlace = 0
        Me.txtColG15.FormatText = "###,###,###.##"
        Me.txtColG15.FractionMode = False
        Me.txtColG15.FractionType = 1
        Me.txtColG15.HankakuOnly = False
        Me.txtColG15.HighlightText = True
        Me.txtColG15.Location = New System.Drawing.Point(684, 298)
        Me.txtColG15.MaxLength = 20
        Me.txtColG15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG15.MustBe = False
        Me.txtColG15.Name = "txtColG15"
        Me.txtColG15.ObjectJpName = ""
        Me.txtColG15.Size = New System.Drawing.Size(116, 19)
        Me.txtColG15.TabIndex = 1650
        Me.txtColG15.Tag = "txtColG"
        Me.txtColG15.Text = ""
        Me.txtColG15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG15.ValueText = CType(0, Decimal)
        Me.txtColG15.ZenkakuOnly = False
        '
        'txtColF15
        '
        Me.txtColF15.AllowLower = False
        Me.txtColF15.AllowNumber = False
        Me.txtColF15.AllowUpper = False
        Me.txtColF15.DecimalPlace = 0
        Me.txtColF15.FormatText = "###,###,###.##"
        Me.txtColF15.FractionMode = False
        Me.txtColF15.FractionType = 1
        Me.txtColF15.HankakuOnly = False
        Me.txtColF15.HighlightText = True
        Me.txtColF15.Location = New System.Drawing.Point(550, 298)
        Me.txtColF15.MaxLength = 20
        Me.txtColF15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF15.MustBe = False
        Me.txtColF15.Name = "txtColF15"
        Me.txtColF15.ObjectJpName = ""
        Me.txtColF15.Size = New System.Drawing.Size(136, 19)
        Me.txtColF15.TabIndex = 1649
        Me.txtColF15.Tag = "txtColF"
        Me.txtColF15.Text = ""
        Me.txtColF15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF15.ValueText = CType(0, Decimal)
        Me.txtColF15.ZenkakuOnly = False
        '
        'txtColE15
        '
        Me.txtColE15.AllowLower = False
        Me.txtColE15.AllowNumber = False
        Me.txtColE15.AllowUpper = False
        Me.txtColE15.DecimalPlace = 0
        Me.txtColE15.FormatText = "###,###,###.##"
        Me.txtColE15.FractionMode = False
        Me.txtColE15.FractionType = 1
        Me.txtColE15.HankakuOnly = False
        Me.txtColE15.HighlightText = True
        Me.txtColE15.Location = New System.Drawing.Point(426, 298)
        Me.txtColE15.MaxLength = 20
        Me.txtColE15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE15.MustBe = False
        Me.txtColE15.Name = "txtColE15"
        Me.txtColE15.ObjectJpName = ""
        Me.txtColE15.Size = New System.Drawing.Size(126, 19)
        Me.txtColE15.TabIndex = 1648
        Me.txtColE15.Tag = "txtColE"
        Me.txtColE15.Text = ""
        Me.txtColE15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE15.ValueText = CType(0, Decimal)
        Me.txtColE15.ZenkakuOnly = False
        '
        'txtColD15
        '
        Me.txtColD15.AllowLower = False
        Me.txtColD15.AllowNumber = False
        Me.txtColD15.AllowUpper = False
        Me.txtColD15.DecimalPlace = 0
        Me.txtColD15.FormatText = "###,###,###.##"
        Me.txtColD15.FractionMode = False
        Me.txtColD15.FractionType = 1
        Me.txtColD15.HankakuOnly = False
        Me.txtColD15.HighlightText = True
        Me.txtColD15.Location = New System.Drawing.Point(332, 298)
        Me.txtColD15.MaxLength = 20
        Me.txtColD15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD15.MustBe = False
        Me.txtColD15.Name = "txtColD15"
        Me.txtColD15.ObjectJpName = ""
        Me.txtColD15.Size = New System.Drawing.Size(95, 19)
        Me.txtColD15.TabIndex = 1647
        Me.txtColD15.Tag = "txtColD"
        Me.txtColD15.Text = ""
        Me.txtColD15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD15.ValueText = CType(0, Decimal)
        Me.txtColD15.ZenkakuOnly = False
        '
        'txtColC15
        '
        Me.txtColC15.AllowLower = False
        Me.txtColC15.AllowNumber = False
        Me.txtColC15.AllowUpper = False
        Me.txtColC15.DecimalPlace = 0
        Me.txtColC15.FormatText = "###,###,###.##"
        Me.txtColC15.FractionMode = False
        Me.txtColC15.FractionType = 1
        Me.txtColC15.HankakuOnly = False
        Me.txtColC15.HighlightText = True
        Me.txtColC15.Location = New System.Drawing.Point(180, 298)
        Me.txtColC15.MaxLength = 20
        Me.txtColC15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC15.MustBe = False
        Me.txtColC15.Name = "txtColC15"
        Me.txtColC15.ObjectJpName = ""
        Me.txtColC15.Size = New System.Drawing.Size(154, 19)
        Me.txtColC15.TabIndex = 1646
        Me.txtColC15.Tag = "txtColC"
        Me.txtColC15.Text = ""
        Me.txtColC15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC15.ValueText = CType(0, Decimal)
        Me.txtColC15.ZenkakuOnly = False
        '
        'txtColB15
        '
        Me.txtColB15.AllowLower = False
        Me.txtColB15.AllowNumber = False
        Me.txtColB15.AllowUpper = False
        Me.txtColB15.DecimalPlace = 0
        Me.txtColB15.FormatText = "###,###,###.##"
        Me.txtColB15.FractionMode = False
        Me.txtColB15.FractionType = 1
        Me.txtColB15.HankakuOnly = False
        Me.txtColB15.HighlightText = True
        Me.txtColB15.Location = New System.Drawing.Point(56, 298)
        Me.txtColB15.MaxLength = 20
        Me.txtColB15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB15.MustBe = False
        Me.txtColB15.Name = "txtColB15"
        Me.txtColB15.ObjectJpName = ""
        Me.txtColB15.Size = New System.Drawing.Size(126, 19)
        Me.txtColB15.TabIndex = 1645
        Me.txtColB15.Tag = "txtColB"
        Me.txtColB15.Text = ""
        Me.txtColB15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB15.ValueText = CType(0, Decimal)
        Me.txtColB15.ZenkakuOnly = False
        '
        'txtColG14
        '
        Me.txtColG14.AllowLower = False
        Me.txtColG14.AllowNumber = False
        Me.txtColG14.AllowUpper = False
        Me.txtColG14.DecimalPlace = 0
        Me.txtColG14.FormatText = "###,###,###.##"
        Me.txtColG14.FractionMode = False
        Me.txtColG14.FractionType = 1
        Me.txtColG14.HankakuOnly = False
        Me.txtColG14.HighlightText = True
        Me.txtColG14.Location = New System.Drawing.Point(684, 280)
        Me.txtColG14.MaxLength = 20
        Me.txtColG14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG14.MustBe = False
        Me.txtColG14.Name = "txtColG14"
        Me.txtColG14.ObjectJpName = ""
        Me.txtColG14.Size = New System.Drawing.Size(116, 19)
        Me.txtColG14.TabIndex = 1642
        Me.txtColG14.Tag = "txtColG"
        Me.txtColG14.Text = ""
        Me.txtColG14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG14.ValueText = CType(0, Decimal)
        Me.txtColG14.ZenkakuOnly = False
        '
        'txtColF14
        '
        Me.txtColF14.AllowLower = False
        Me.txtColF14.AllowNumber = False
        Me.txtColF14.AllowUpper = False
        Me.txtColF14.DecimalPlace = 0
        Me.txtColF14.FormatText = "###,###,###.##"
        Me.txtColF14.FractionMode = False
        Me.txtColF14.FractionType = 1
        Me.txtColF14.HankakuOnly = False
        Me.txtColF14.HighlightText = True
        Me.txtColF14.Location = New System.Drawing.Point(550, 280)
        Me.txtColF14.MaxLength = 20
        Me.txtColF14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF14.MustBe = False
        Me.txtColF14.Name = "txtColF14"
        Me.txtColF14.ObjectJpName = ""
        Me.txtColF14.Size = New System.Drawing.Size(136, 19)
        Me.txtColF14.TabIndex = 1641
        Me.txtColF14.Tag = "txtColF"
        Me.txtColF14.Text = ""
        Me.txtColF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF14.ValueText = CType(0, Decimal)
        Me.txtColF14.ZenkakuOnly = False
        '
        'txtColE14
        '
        Me.txtColE14.AllowLower = False
        Me.txtColE14.AllowNumber = False
        Me.txtColE14.AllowUpper = False
        Me.txtColE14.DecimalPlace = 0
        Me.txtColE14.FormatText = "###,###,###.##"
        Me.txtColE14.FractionMode = False
        Me.txtColE14.FractionType = 1
        Me.txtColE14.HankakuOnly = False
        Me.txtColE14.HighlightText = True
        Me.txtColE14.Location = New System.Drawing.Point(426, 280)
        Me.txtColE14.MaxLength = 20
        Me.txtColE14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE14.MustBe = False
        Me.txtColE14.Name = "txtColE14"
        Me.txtColE14.ObjectJpName = ""
        Me.txtColE14.Size = New System.Drawing.Size(126, 19)
        Me.txtColE14.TabIndex = 1640
        Me.txtColE14.Tag = "txtColE"
        Me.txtColE14.Text = ""
        Me.txtColE14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE14.ValueText = CType(0, Decimal)
        Me.txtColE14.ZenkakuOnly = False
        '
        'txtColD14
        '
        Me.txtColD14.AllowLower = False
        Me.txtColD14.AllowNumber = False
        Me.txtColD14.AllowUpper = False
        Me.txtColD14.DecimalPlace = 0
        Me.txtColD14.FormatText = "###,###,###.##"
        Me.txtColD14.FractionMode = False
        Me.txtColD14.FractionType = 1
        Me.txtColD14.HankakuOnly = False
        Me.txtColD14.HighlightText = True
        Me.txtColD14.Location = New System.Drawing.Point(332, 280)
        Me.txtColD14.MaxLength = 20
        Me.txtColD14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD14.MustBe = False
        Me.txtColD14.Name = "txtColD14"
        Me.txtColD14.ObjectJpName = ""
        Me.txtColD14.Size = New System.Drawing.Size(95, 19)
        Me.txtColD14.TabIndex = 1639
        Me.txtColD14.Tag = "txtColD"
        Me.txtColD14.Text = ""
        Me.txtColD14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD14.ValueText = CType(0, Decimal)
        Me.txtColD14.ZenkakuOnly = False
        '
        'txtColC14
        '
        Me.txtColC14.AllowLower = False
        Me.txtColC14.AllowNumber = False
        Me.txtColC14.AllowUpper = False
        Me.txtColC14.DecimalPlace = 0
        Me.txtColC14.FormatText = "###,###,###.##"
        Me.txtColC14.FractionMode = False
        Me.txtColC14.FractionType = 1
        Me.txtColC14.HankakuOnly = False
        Me.txtColC14.HighlightText = True
        Me.txtColC14.Location = New System.Drawing.Point(180, 280)
        Me.txtColC14.MaxLength = 20
        Me.txtColC14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC14.MustBe = False
        Me.txtColC14.Name = "txtColC14"
        Me.txtColC14.ObjectJpName = ""
        Me.txtColC14.Size = New System.Drawing.Size(154, 19)
        Me.txtColC14.TabIndex = 1638
        Me.txtColC14.Tag = "txtColC"
        Me.txtColC14.Text = ""
        Me.txtColC14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC14.ValueText = CType(0, Decimal)
        Me.txtColC14.ZenkakuOnly = False
        '
        'txtColB14
        '
        Me.txtColB14.AllowLower = False
        Me.txtColB14.AllowNumber = False
        Me.txtColB14.AllowUpper = False
        Me.txtColB14.DecimalPlace = 0
        Me.txtColB14.FormatText = "###,###,###.##"
        Me.txtColB14.FractionMode = False
        Me.txtColB14.FractionType = 1
        Me.txtColB14.HankakuOnly = False
        Me.txtColB14.HighlightText = True
        Me.txtColB14.Location = New System.Drawing.Point(56, 280)
        Me.txtColB14.MaxLength = 20
        Me.txtColB14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB14.MustBe = False
        Me.txtColB14.Name = "txtColB14"
        Me.txtColB14.ObjectJpName = ""
        Me.txtColB14.Size = New System.Drawing.Size(126, 19)
        Me.txtColB14.TabIndex = 1637
        Me.txtColB14.Tag = "txtColB"
        Me.txtColB14.Text = ""
        Me.txtColB14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB14.ValueText = CType(0, Decimal)
        Me.txtColB14.ZenkakuOnly = False
        '
        'txtColG13
        '
        Me.txtColG13.AllowLower = False
        Me.txtColG13.AllowNumber = False
        Me.txtColG13.AllowUpper = False
        Me.txtColG13.DecimalPlace = 0
        Me.txtColG13.FormatText = "###,###,###.##"
        Me.txtColG13.FractionMode = False
        Me.txtColG13.FractionType = 1
        Me.txtColG13.HankakuOnly = False
        Me.txtColG13.HighlightText = True
        Me.txtColG13.Location = New System.Drawing.Point(684, 262)
        Me.txtColG13.MaxLength = 20
        Me.txtColG13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG13.MustBe = False
        Me.txtColG13.Name = "txtColG13"
        Me.txtColG13.ObjectJpName = ""
        Me.txtColG13.Size = New System.Drawing.Size(116, 19)
        Me.txtColG13.TabIndex = 1634
        Me.txtColG13.Tag = "txtColG"
        Me.txtColG13.Text = ""
        Me.txtColG13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG13.ValueText = CType(0, Decimal)
        Me.txtColG13.ZenkakuOnly = False
        '
        'txtColF13
        '
        Me.txtColF13.AllowLower = False
        Me.txtColF13.AllowNumber = False
        Me.txtColF13.AllowUpper = False
        Me.txtColF13.DecimalPlace = 0
        Me.txtColF13.FormatText = "###,###,###.##"
        Me.txtColF13.FractionMode = False
        Me.txtColF13.FractionType = 1
        Me.txtColF13.HankakuOnly = False
        Me.txtColF13.HighlightText = True
        Me.txtColF13.Location = New System.Drawing.Point(550, 262)
        Me.txtColF13.MaxLength = 20
        Me.txtColF13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF13.MustBe = False
        Me.txtColF13.Name = "txtColF13"
        Me.txtColF13.ObjectJpName = ""
        Me.txtColF13.Size = New System.Drawing.Size(136, 19)
        Me.txtColF13.TabIndex = 1633
        Me.txtColF13.Tag = "txtColF"
        Me.txtColF13.Text = ""
        Me.txtColF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF13.ValueText = CType(0, Decimal)
        Me.txtColF13.ZenkakuOnly = False
        '
        'txtColE13
        '
        Me.txtColE13.AllowLower = False
        Me.txtColE13.AllowNumber = False
        Me.txtColE13.AllowUpper = False
        Me.txtColE13.DecimalPlace = 0
        Me.txtColE13.FormatText = "###,###,###.##"
        Me.txtColE13.FractionMode = False
        Me.txtColE13.FractionType = 1
        Me.txtColE13.HankakuOnly = False
        Me.txtColE13.HighlightText = True
        Me.txtColE13.Location = New System.Drawing.Point(426, 262)
        Me.txtColE13.MaxLength = 20
        Me.txtColE13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE13.MustBe = False
        Me.txtColE13.Name = "txtColE13"
        Me.txtColE13.ObjectJpName = ""
        Me.txtColE13.Size = New System.Drawing.Size(126, 19)
        Me.txtColE13.TabIndex = 1632
        Me.txtColE13.Tag = "txtColE"
        Me.txtColE13.Text = ""
        Me.txtColE13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE13.ValueText = CType(0, Decimal)
        Me.txtColE13.ZenkakuOnly = False
        '
        'txtColD13
        '
        Me.txtColD13.AllowLower = False
        Me.txtColD13.AllowNumber = False
        Me.txtColD13.AllowUpper = False
        Me.txtColD13.DecimalPlace = 0
        Me.txtColD13.FormatText = "###,###,###.##"
        Me.txtColD13.FractionMode = False
        Me.txtColD13.FractionType = 1
        Me.txtColD13.HankakuOnly = False
        Me.txtColD13.HighlightText = True
        Me.txtColD13.Location = New System.Drawing.Point(332, 262)
        Me.txtColD13.MaxLength = 20
        Me.txtColD13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD13.MustBe = False
        Me.txtColD13.Name = "txtColD13"
        Me.txtColD13.ObjectJpName = ""
        Me.txtColD13.Size = New System.Drawing.Size(95, 19)
        Me.txtColD13.TabIndex = 1631
        Me.txtColD13.Tag = "txtColD"
        Me.txtColD13.Text = ""
        Me.txtColD13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD13.ValueText = CType(0, Decimal)
        Me.txtColD13.ZenkakuOnly = False
        '
        'txtColC13
        '
        Me.txtColC13.AllowLower = False
        Me.txtColC13.AllowNumber = False
        Me.txtColC13.AllowUpper = False
        Me.txtColC13.DecimalPlace = 0
        Me.txtColC13.FormatText = "###,###,###.##"
        Me.txtColC13.FractionMode = False
        Me.txtColC13.FractionType = 1
        Me.txtColC13.HankakuOnly = False
        Me.txtColC13.HighlightText = True
        Me.txtColC13.Location = New System.Drawing.Point(180, 262)
        Me.txtColC13.MaxLength = 20
        Me.txtColC13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC13.MustBe = False
        Me.txtColC13.Name = "txtColC13"
        Me.txtColC13.ObjectJpName = ""
        Me.txtColC13.Size = New System.Drawing.Size(154, 19)
        Me.txtColC13.TabIndex = 1630
        Me.txtColC13.Tag = "txtColC"
        Me.txtColC13.Text = ""
        Me.txtColC13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC13.ValueText = CType(0, Decimal)
        Me.txtColC13.ZenkakuOnly = False
        '
        'txtColB13
        '
        Me.txtColB13.AllowLower = False
        Me.txtColB13.AllowNumber = False
        Me.txtColB13.AllowUpper = False
        Me.txtColB13.DecimalPlace = 0
        Me.txtColB13.FormatText = "###,###,###.##"
        Me.txtColB13.FractionMode = False
        Me.txtColB13.FractionType = 1
        Me.txtColB13.HankakuOnly = False
        Me.txtColB13.HighlightText = True
        Me.txtColB13.Location = New System.Drawing.Point(56, 262)
        Me.txtColB13.MaxLength = 20
        Me.txtColB13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB13.MustBe = False
        Me.txtColB13.Name = "txtColB13"
        Me.txtColB13.ObjectJpName = ""
        Me.txtColB13.Size = New System.Drawing.Size(126, 19)
        Me.txtColB13.TabIndex = 1629
        Me.txtColB13.Tag = "txtColB"
        Me.txtColB13.Text = ""
        Me.txtColB13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB13.ValueText = CType(0, Decimal)
        Me.txtColB13.ZenkakuOnly = False
        '
        'txtColG12
        '
        Me.txtColG12.AllowLower = False
        Me.txtColG12.AllowNumber = False
        Me.txtColG12.AllowUpper = False
        Me.txtColG12.DecimalPlace = 0
        Me.txtColG12.FormatText = "###,###,###.##"
        Me.txtColG12.FractionMode = False
        Me.txtColG12.FractionType = 1
        Me.txtColG12.HankakuOnly = False
        Me.txtColG12.HighlightText = True
        Me.txtColG12.Location = New System.Drawing.Point(684, 244)
        Me.txtColG12.MaxLength = 20
        Me.txtColG12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG12.MustBe = False
        Me.txtColG12.Name = "txtColG12"
        Me.txtColG12.ObjectJpName = ""
        Me.txtColG12.Size = New System.Drawing.Size(116, 19)
        Me.txtColG12.TabIndex = 1626
        Me.txtColG12.Tag = "txtColG"
        Me.txtColG12.Text = ""
        Me.txtColG12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG12.ValueText = CType(0, Decimal)
        Me.txtColG12.ZenkakuOnly = False
        '
        'txtColF12
        '
        Me.txtColF12.AllowLower = False
        Me.txtColF12.AllowNumber = False
        Me.txtColF12.AllowUpper = False
        Me.txtColF12.DecimalPlace = 0
        Me.txtColF12.FormatText = "###,###,###.##"
        Me.txtColF12.FractionMode = False
        Me.txtColF12.FractionType = 1
        Me.txtColF12.HankakuOnly = False
        Me.txtColF12.HighlightText = True
        Me.txtColF12.Location = New System.Drawing.Point(550, 244)
        Me.txtColF12.MaxLength = 20
        Me.txtColF12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF12.MustBe = False
        Me.txtColF12.Name = "txtColF12"
        Me.txtColF12.ObjectJpName = ""
        Me.txtColF12.Size = New System.Drawing.Size(136, 19)
        Me.txtColF12.TabIndex = 1625
        Me.txtColF12.Tag = "txtColF"
        Me.txtColF12.Text = ""
        Me.txtColF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF12.ValueText = CType(0, Decimal)
        Me.txtColF12.ZenkakuOnly = False
        '
        'txtColE12
        '
        Me.txtColE12.AllowLower = False
        Me.txtColE12.AllowNumber = False
        Me.txtColE12.AllowUpper = False
        Me.txtColE12.DecimalPlace = 0
        Me.txtColE12.FormatText = "###,###,###.##"
        Me.txtColE12.FractionMode = False
        Me.txtColE12.FractionType = 1
        Me.txtColE12.HankakuOnly = False
        Me.txtColE12.HighlightText = True
        Me.txtColE12.Location = New System.Drawing.Point(426, 244)
        Me.txtColE12.MaxLength = 20
        Me.txtColE12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE12.MustBe = False
        Me.txtColE12.Name = "txtColE12"
        Me.txtColE12.ObjectJpName = ""
        Me.txtColE12.Size = New System.Drawing.Size(126, 19)
        Me.txtColE12.TabIndex = 1624
        Me.txtColE12.Tag = "txtColE"
        Me.txtColE12.Text = ""
        Me.txtColE12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE12.ValueText = CType(0, Decimal)
        Me.txtColE12.ZenkakuOnly = False
        '
        'txtColD12
        '
        Me.txtColD12.AllowLower = False
        Me.txtColD12.AllowNumber = False
        Me.txtColD12.AllowUpper = False
        Me.txtColD12.DecimalPlace = 0
        Me.txtColD12.FormatText = "###,###,###.##"
        Me.txtColD12.FractionMode = False
        Me.txtColD12.FractionType = 1
        Me.txtColD12.HankakuOnly = False
        Me.txtColD12.HighlightText = True
        Me.txtColD12.Location = New System.Drawing.Point(332, 244)
        Me.txtColD12.MaxLength = 20
        Me.txtColD12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD12.MustBe = False
        Me.txtColD12.Name = "txtColD12"
        Me.txtColD12.ObjectJpName = ""
        Me.txtColD12.Size = New System.Drawing.Size(95, 19)
        Me.txtColD12.TabIndex = 1623
        Me.txtColD12.Tag = "txtColD"
        Me.txtColD12.Text = ""
        Me.txtColD12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD12.ValueText = CType(0, Decimal)
        Me.txtColD12.ZenkakuOnly = False
        '
        'txtColC12
        '
        Me.txtColC12.AllowLower = False
        Me.txtColC12.AllowNumber = False
        Me.txtColC12.AllowUpper = False
        Me.txtColC12.DecimalPlace = 0
        Me.txtColC12.FormatText = "###,###,###.##"
        Me.txtColC12.FractionMode = False
        Me.txtColC12.FractionType = 1
        Me.txtColC12.HankakuOnly = False
        Me.txtColC12.HighlightText = True
        Me.txtColC12.Location = New System.Drawing.Point(180, 244)
        Me.txtColC12.MaxLength = 20
        Me.txtColC12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC12.MustBe = False
        Me.txtColC12.Name = "txtColC12"
        Me.txtColC12.ObjectJpName = ""
        Me.txtColC12.Size = New System.Drawing.Size(154, 19)
        Me.txtColC12.TabIndex = 1622
        Me.txtColC12.Tag = "txtColC"
        Me.txtColC12.Text = ""
        Me.txtColC12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC12.ValueText = CType(0, Decimal)
        Me.txtColC12.ZenkakuOnly = False
        '
        'txtColB12
        '
        Me.txtColB12.AllowLower = False
        Me.txtColB12.AllowNumber = False
        Me.txtColB12.AllowUpper = False
        Me.txtColB12.DecimalPlace = 0
        Me.txtColB12.FormatText = "###,###,###.##"
        Me.txtColB12.FractionMode = False
        Me.txtColB12.FractionType = 1
        Me.txtColB12.HankakuOnly = False
        Me.txtColB12.HighlightText = True
        Me.txtColB12.Location = New System.Drawing.Point(56, 244)
        Me.txtColB12.MaxLength = 20
        Me.txtColB12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB12.MustBe = False
        Me.txtColB12.Name = "txtColB12"
        Me.txtColB12.ObjectJpName = ""
        Me.txtColB12.Size = New System.Drawing.Size(126, 19)
        Me.txtColB12.TabIndex = 1621
        Me.txtColB12.Tag = "txtColB"
        Me.txtColB12.Text = ""
        Me.txtColB12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB12.ValueText = CType(0, Decimal)
        Me.txtColB12.ZenkakuOnly = False
        '
        'txtColG11
        '
        Me.txtColG11.AllowLower = False
        Me.txtColG11.AllowNumber = False
        Me.txtColG11.AllowUpper = False
        Me.txtColG11.DecimalPlace = 0
        Me.txtColG11.FormatText = "###,###,###.##"
        Me.txtColG11.FractionMode = False
        Me.txtColG11.FractionType = 1
        Me.txtColG11.HankakuOnly = False
        Me.txtColG11.HighlightText = True
        Me.txtColG11.Location = New System.Drawing.Point(684, 226)
        Me.txtColG11.MaxLength = 20
        Me.txtColG11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG11.MustBe = False
        Me.txtColG11.Name = "txtColG11"
        Me.txtColG11.ObjectJpName = ""
        Me.txtColG11.Size = New System.Drawing.Size(116, 19)
        Me.txtColG11.TabIndex = 1618
        Me.txtColG11.Tag = "txtColG"
        Me.txtColG11.Text = ""
        Me.txtColG11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG11.ValueText = CType(0, Decimal)
        Me.txtColG11.ZenkakuOnly = False
        '
        'txtColF11
        '
        Me.txtColF11.AllowLower = False
        Me.txtColF11.AllowNumber = False
        Me.txtColF11.AllowUpper = False
        Me.txtColF11.DecimalPlace = 0
        Me.txtColF11.FormatText = "###,###,###.##"
        Me.txtColF11.FractionMode = False
        Me.txtColF11.FractionType = 1
        Me.txtColF11.HankakuOnly = False
        Me.txtColF11.HighlightText = True
        Me.txtColF11.Location = New System.Drawing.Point(550, 226)
        Me.txtColF11.MaxLength = 20
        Me.txtColF11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF11.MustBe = False
        Me.txtColF11.Name = "txtColF11"
        Me.txtColF11.ObjectJpName = ""
        Me.txtColF11.Size = New System.Drawing.Size(136, 19)
        Me.txtColF11.TabIndex = 1617
        Me.txtColF11.Tag = "txtColF"
        Me.txtColF11.Text = ""
        Me.txtColF11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF11.ValueText = CType(0, Decimal)
        Me.txtColF11.ZenkakuOnly = False
        '
        'txtColE11
        '
        Me.txtColE11.AllowLower = False
        Me.txtColE11.AllowNumber = False
        Me.txtColE11.AllowUpper = False
        Me.txtColE11.DecimalPlace = 0
        Me.txtColE11.FormatText = "###,###,###.##"
        Me.txtColE11.FractionMode = False
        Me.txtColE11.FractionType = 1
        Me.txtColE11.HankakuOnly = False
        Me.txtColE11.HighlightText = True
        Me.txtColE11.Location = New System.Drawing.Point(426, 226)
        Me.txtColE11.MaxLength = 20
        Me.txtColE11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE11.MustBe = False
        Me.txtColE11.Name = "txtColE11"
        Me.txtColE11.ObjectJpName = ""
        Me.txtColE11.Size = New System.Drawing.Size(126, 19)
        Me.txtColE11.TabIndex = 1616
        Me.txtColE11.Tag = "txtColE"
        Me.txtColE11.Text = ""
        Me.txtColE11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE11.ValueText = CType(0, Decimal)
        Me.txtColE11.ZenkakuOnly = False
        '
        'txtColD11
        '
        Me.txtColD11.AllowLower = False
        Me.txtColD11.AllowNumber = False
        Me.txtColD11.AllowUpper = False
        Me.txtColD11.DecimalPlace = 0
        Me.txtColD11.FormatText = "###,###,###.##"
        Me.txtColD11.FractionMode = False
        Me.txtColD11.FractionType = 1
        Me.txtColD11.HankakuOnly = False
        Me.txtColD11.HighlightText = True
        Me.txtColD11.Location = New System.Drawing.Point(332, 226)
        Me.txtColD11.MaxLength = 20
        Me.txtColD11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD11.MustBe = False
        Me.txtColD11.Name = "txtColD11"
        Me.txtColD11.ObjectJpName = ""
        Me.txtColD11.Size = New System.Drawing.Size(95, 19)
        Me.txtColD11.TabIndex = 1615
        Me.txtColD11.Tag = "txtColD"
        Me.txtColD11.Text = ""
        Me.txtColD11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD11.ValueText = CType(0, Decimal)
        Me.txtColD11.ZenkakuOnly = False
        '
        'txtColC11
        '
        Me.txtColC11.AllowLower = False
        Me.txtColC11.AllowNumber = False
        Me.txtColC11.AllowUpper = False
        Me.txtColC11.DecimalPlace = 0
        Me.txtColC11.FormatText = "###,###,###.##"
        Me.txtColC11.FractionMode = False
        Me.txtColC11.FractionType = 1
        Me.txtColC11.HankakuOnly = False
        Me.txtColC11.HighlightText = True
        Me.txtColC11.Location = New System.Drawing.Point(180, 226)
        Me.txtColC11.MaxLength = 20
        Me.txtColC11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC11.MustBe = False
        Me.txtColC11.Name = "txtColC11"
        Me.txtColC11.ObjectJpName = ""
        Me.txtColC11.Size = New System.Drawing.Size(154, 19)
        Me.txtColC11.TabIndex = 1614
        Me.txtColC11.Tag = "txtColC"
        Me.txtColC11.Text = ""
        Me.txtColC11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC11.ValueText = CType(0, Decimal)
        Me.txtColC11.ZenkakuOnly = False
        '
        'txtColB11
        '
        Me.txtColB11.AllowLower = False
        Me.txtColB11.AllowNumber = False
        Me.txtColB11.AllowUpper = False
        Me.txtColB11.DecimalPlace = 0
        Me.txtColB11.FormatText = "###,###,###.##"
        Me.txtColB11.FractionMode = False
        Me.txtColB11.FractionType = 1
        Me.txtColB11.HankakuOnly = False
        Me.txtColB11.HighlightText = True
        Me.txtColB11.Location = New System.Drawing.Point(56, 226)
        Me.txtColB11.MaxLength = 20
        Me.txtColB11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB11.MustBe = False
        Me.txtColB11.Name = "txtColB11"
        Me.txtColB11.ObjectJpName = ""
        Me.txtColB11.Size = New System.Drawing.Size(126, 19)
        Me.txtColB11.TabIndex = 1613
        Me.txtColB11.Tag = "txtColB"
        Me.txtColB11.Text = ""
        Me.txtColB11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB11.ValueText = CType(0, Decimal)
        Me.txtColB11.ZenkakuOnly = False
        '
        'txtColG10
        '
        Me.txtColG10.AllowLower = False
        Me.txtColG10.AllowNumber = False
        Me.txtColG10.AllowUpper = False
        Me.txtColG10.DecimalPlace = 0
        Me.txtColG10.FormatText = "###,###,###.##"
        Me.txtColG10.FractionMode = False
        Me.txtColG10.FractionType = 1
        Me.txtColG10.HankakuOnly = False
        Me.txtColG10.HighlightText = True
        Me.txtColG10.Location = New System.Drawing.Point(684, 208)
        Me.txtColG10.MaxLength = 20
        Me.txtColG10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG10.MustBe = False
        Me.txtColG10.Name = "txtColG10"
        Me.txtColG10.ObjectJpName = ""
        Me.txtColG10.Size = New System.Drawing.Size(116, 19)
        Me.txtColG10.TabIndex = 1610
        Me.txtColG10.Tag = "txtColG"
        Me.txtColG10.Text = ""
        Me.txtColG10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG10.ValueText = CType(0, Decimal)
        Me.txtColG10.ZenkakuOnly = False
        '
        'txtColF10
        '
        Me.txtColF10.AllowLower = False
        Me.txtColF10.AllowNumber = False
        Me.txtColF10.AllowUpper = False
        Me.txtColF10.DecimalPlace = 0
        Me.txtColF10.FormatText = "###,###,###.##"
        Me.txtColF10.FractionMode = False
        Me.txtColF10.FractionType = 1
        Me.txtColF10.HankakuOnly = False
        Me.txtColF10.HighlightText = True
        Me.txtColF10.Location = New System.Drawing.Point(550, 208)
        Me.txtColF10.MaxLength = 20
        Me.txtColF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF10.MustBe = False
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.ObjectJpName = ""
        Me.txtColF10.Size = New System.Drawing.Size(136, 19)
        Me.txtColF10.TabIndex = 1609
        Me.txtColF10.Tag = "txtColF"
        Me.txtColF10.Text = ""
        Me.txtColF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF10.ValueText = CType(0, Decimal)
        Me.txtColF10.ZenkakuOnly = False
        '
        'txtColE10
        '
        Me.txtColE10.AllowLower = False
        Me.txtColE10.AllowNumber = False
        Me.txtColE10.AllowUpper = False
        Me.txtColE10.DecimalPlace = 0
        Me.txtColE10.FormatText = "###,###,###.##"
        Me.txtColE10.FractionMode = False
        Me.txtColE10.FractionType = 1
        Me.txtColE10.HankakuOnly = False
        Me.txtColE10.HighlightText = True
        Me.txtColE10.Location = New System.Drawing.Point(426, 208)
        Me.txtColE10.MaxLength = 20
        Me.txtColE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE10.MustBe = False
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.ObjectJpName = ""
        Me.txtColE10.Size = New System.Drawing.Size(126, 19)
        Me.txtColE10.TabIndex = 1608
        Me.txtColE10.Tag = "txtColE"
        Me.txtColE10.Text = ""
        Me.txtColE10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE10.ValueText = CType(0, Decimal)
        Me.txtColE10.ZenkakuOnly = False
        '
        'txtColD10
        '
        Me.txtColD10.AllowLower = False
        Me.txtColD10.AllowNumber = False
        Me.txtColD10.AllowUpper = False
        Me.txtColD10.DecimalPlace = 0
        Me.txtColD10.FormatText = "###,###,###.##"
        Me.txtColD10.FractionMode = False
        Me.txtColD10.FractionType = 1
        Me.txtColD10.HankakuOnly = False
        Me.txtColD10.HighlightText = True
        Me.txtColD10.Location = New System.Drawing.Point(332, 208)
        Me.txtColD10.MaxLength = 20
        Me.txtColD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD10.MustBe = False
        Me.txtColD10.Name = "txtColD10"
        Me.txtColD10.ObjectJpName = ""
        Me.txtColD10.Size = New System.Drawing.Size(95, 19)
        Me.txtColD10.TabIndex = 1607
        Me.txtColD10.Tag = "txtColD"
        Me.txtColD10.Text = ""
        Me.txtColD10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD10.ValueText = CType(0, Decimal)
        Me.txtColD10.ZenkakuOnly = False
        '
        'txtColC10
        '
        Me.txtColC10.AllowLower = False
        Me.txtColC10.AllowNumber = False
        Me.txtColC10.AllowUpper = False
        Me.txtColC10.DecimalPlace = 0
        Me.txtColC10.FormatText = "###,###,###.##"
        Me.txtColC10.FractionMode = False
        Me.txtColC10.FractionType = 1
        Me.txtColC10.HankakuOnly = False
        Me.txtColC10.HighlightText = True
        Me.txtColC10.Location = New System.Drawing.Point(180, 208)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(154, 19)
        Me.txtColC10.TabIndex = 1606
        Me.txtColC10.Tag = "txtColC"
        Me.txtColC10.Text = ""
        Me.txtColC10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC10.ValueText = CType(0, Decimal)
        Me.txtColC10.ZenkakuOnly = False
        '
        'txtColB10
        '
        Me.txtColB10.AllowLower = False
        Me.txtColB10.AllowNumber = False
        Me.txtColB10.AllowUpper = False
        Me.txtColB10.DecimalPlace = 0
        Me.txtColB10.FormatText = "###,###,###.##"
        Me.txtColB10.FractionMode = False
        Me.txtColB10.FractionType = 1
        Me.txtColB10.HankakuOnly = False
        Me.txtColB10.HighlightText = True
        Me.txtColB10.Location = New System.Drawing.Point(56, 208)
        Me.txtColB10.MaxLength = 20
        Me.txtColB10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB10.MustBe = False
        Me.txtColB10.Name = "txtColB10"
        Me.txtColB10.ObjectJpName = ""
        Me.txtColB10.Size = New System.Drawing.Size(126, 19)
        Me.txtColB10.TabIndex = 1605
        Me.txtColB10.Tag = "txtColB"
        Me.txtColB10.Text = ""
        Me.txtColB10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB10.ValueText = CType(0, Decimal)
        Me.txtColB10.ZenkakuOnly = False
        '
        'txtColG9
        '
        Me.txtColG9.AllowLower = False
        Me.txtColG9.AllowNumber = False
        Me.txtColG9.AllowUpper = False
        Me.txtColG9.DecimalPlace = 0
        Me.txtColG9.FormatText = "###,###,###.##"
        Me.txtColG9.FractionMode = False
        Me.txtColG9.FractionType = 1
        Me.txtColG9.HankakuOnly = False
        Me.txtColG9.HighlightText = True
        Me.txtColG9.Location = New System.Drawing.Point(684, 190)
        Me.txtColG9.MaxLength = 20
        Me.txtColG9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG9.MustBe = False
        Me.txtColG9.Name = "txtColG9"
        Me.txtColG9.ObjectJpName = ""
        Me.txtColG9.Size = New System.Drawing.Size(116, 19)
        Me.txtColG9.TabIndex = 1602
        Me.txtColG9.Tag = "txtColG"
        Me.txtColG9.Text = ""
        Me.txtColG9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG9.ValueText = CType(0, Decimal)
        Me.txtColG9.ZenkakuOnly = False
        '
        'txtColF9
        '
        Me.txtColF9.AllowLower = False
        Me.txtColF9.AllowNumber = False
        Me.txtColF9.AllowUpper = False
        Me.txtColF9.DecimalPlace = 0
        Me.txtColF9.FormatText = "###,###,###.##"
        Me.txtColF9.FractionMode = False
        Me.txtColF9.FractionType = 1
        Me.txtColF9.HankakuOnly = False
        Me.txtColF9.HighlightText = True
        Me.txtColF9.Location = New System.Drawing.Point(550, 190)
        Me.txtColF9.MaxLength = 20
        Me.txtColF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF9.MustBe = False
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.ObjectJpName = ""
        Me.txtColF9.Size = New System.Drawing.Size(136, 19)
        Me.txtColF9.TabIndex = 1601
        Me.txtColF9.Tag = "txtColF"
        Me.txtColF9.Text = ""
        Me.txtColF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF9.ValueText = CType(0, Decimal)
        Me.txtColF9.ZenkakuOnly = False
        '
        'txtColE9
        '
        Me.txtColE9.AllowLower = False
        Me.txtColE9.AllowNumber = False
        Me.txtColE9.AllowUpper = False
        Me.txtColE9.DecimalPlace = 0
        Me.txtColE9.FormatText = "###,###,###.##"
        Me.txtColE9.FractionMode = False
        Me.txtColE9.FractionType = 1
        Me.txtColE9.HankakuOnly = False
        Me.txtColE9.HighlightText = True
        Me.txtColE9.Location = New System.Drawing.Point(426, 190)
        Me.txtColE9.MaxLength = 20
        Me.txtColE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE9.MustBe = False
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.ObjectJpName = ""
        Me.txtColE9.Size = New System.Drawing.Size(126, 19)
        Me.txtColE9.TabIndex = 1600
        Me.txtColE9.Tag = "txtColE"
        Me.txtColE9.Text = ""
        Me.txtColE9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE9.ValueText = CType(0, Decimal)
        Me.txtColE9.ZenkakuOnly = False
        '
        'txtColD9
        '
        Me.txtColD9.AllowLower = False
        Me.txtColD9.AllowNumber = False
        Me.txtColD9.AllowUpper = False
        Me.txtColD9.DecimalPlace = 0
        Me.txtColD9.FormatText = "###,###,###.##"
        Me.txtColD9.FractionMode = False
        Me.txtColD9.FractionType = 1
        Me.txtColD9.HankakuOnly = False
        Me.txtColD9.HighlightText = True
        Me.txtColD9.Location = New System.Drawing.Point(332, 190)
        Me.txtColD9.MaxLength = 20
        Me.txtColD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD9.MustBe = False
        Me.txtColD9.Name = "txtColD9"
        Me.txtColD9.ObjectJpName = ""
        Me.txtColD9.Size = New System.Drawing.Size(95, 19)
        Me.txtColD9.TabIndex = 1599
        Me.txtColD9.Tag = "txtColD"
        Me.txtColD9.Text = ""
        Me.txtColD9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD9.ValueText = CType(0, Decimal)
        Me.txtColD9.ZenkakuOnly = False
        '
        'txtColC9
        '
        Me.txtColC9.AllowLower = False
        Me.txtColC9.AllowNumber = False
        Me.txtColC9.AllowUpper = False
        Me.txtColC9.DecimalPlace = 0
        Me.txtColC9.FormatText = "###,###,###.##"
        Me.txtColC9.FractionMode = False
        Me.txtColC9.FractionType = 1
        Me.txtColC9.HankakuOnly = False
        Me.txtColC9.HighlightText = True
        Me.txtColC9.Location = New System.Drawing.Point(180, 190)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(154, 19)
        Me.txtColC9.TabIndex = 1598
        Me.txtColC9.Tag = "txtColC"
        Me.txtColC9.Text = ""
        Me.txtColC9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC9.ValueText = CType(0, Decimal)
        Me.txtColC9.ZenkakuOnly = False
        '
        'txtColB9
        '
        Me.txtColB9.AllowLower = False
        Me.txtColB9.AllowNumber = False
        Me.txtColB9.AllowUpper = False
        Me.txtColB9.DecimalPlace = 0
        Me.txtColB9.FormatText = "###,###,###.##"
        Me.txtColB9.FractionMode = False
        Me.txtColB9.FractionType = 1
        Me.txtColB9.HankakuOnly = False
        Me.txtColB9.HighlightText = True
        Me.txtColB9.Location = New System.Drawing.Point(56, 190)
        Me.txtColB9.MaxLength = 20
        Me.txtColB9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB9.MustBe = False
        Me.txtColB9.Name = "txtColB9"
        Me.txtColB9.ObjectJpName = ""
        Me.txtColB9.Size = New System.Drawing.Size(126, 19)
        Me.txtColB9.TabIndex = 1597
        Me.txtColB9.Tag = "txtColB"
        Me.txtColB9.Text = ""
        Me.txtColB9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB9.ValueText = CType(0, Decimal)
        Me.txtColB9.ZenkakuOnly = False
        '
        'txtColG8
        '
        Me.txtColG8.AllowLower = False
        Me.txtColG8.AllowNumber = False
        Me.txtColG8.AllowUpper = False
        Me.txtColG8.DecimalPlace = 0
        Me.txtColG8.FormatText = "###,###,###.##"
        Me.txtColG8.FractionMode = False
        Me.txtColG8.FractionType = 1
        Me.txtColG8.HankakuOnly = False
        Me.txtColG8.HighlightText = True
        Me.txtColG8.Location = New System.Drawing.Point(684, 172)
        Me.txtColG8.MaxLength = 20
        Me.txtColG8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG8.MustBe = False
        Me.txtColG8.Name = "txtColG8"
        Me.txtColG8.ObjectJpName = ""
        Me.txtColG8.Size = New System.Drawing.Size(116, 19)
        Me.txtColG8.TabIndex = 1594
        Me.txtColG8.Tag = "txtColG"
        Me.txtColG8.Text = ""
        Me.txtColG8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG8.ValueText = CType(0, Decimal)
        Me.txtColG8.ZenkakuOnly = False
        '
        'txtColF8
        '
        Me.txtColF8.AllowLower = False
        Me.txtColF8.AllowNumber = False
        Me.txtColF8.AllowUpper = False
        Me.txtColF8.DecimalPlace = 0
        Me.txtColF8.FormatText = "###,###,###.##"
        Me.txtColF8.FractionMode = False
        Me.txtColF8.FractionType = 1
        Me.txtColF8.HankakuOnly = False
        Me.txtColF8.HighlightText = True
        Me.txtColF8.Location = New System.Drawing.Point(550, 172)
        Me.txtColF8.MaxLength = 20
        Me.txtColF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF8.MustBe = False
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.ObjectJpName = ""
        Me.txtColF8.Size = New System.Drawing.Size(136, 19)
        Me.txtColF8.TabIndex = 1593
        Me.txtColF8.Tag = "txtColF"
        Me.txtColF8.Text = ""
        Me.txtColF8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF8.ValueText = CType(0, Decimal)
        Me.txtColF8.ZenkakuOnly = False
        '
        'txtColE8
        '
        Me.txtColE8.AllowLower = False
        Me.txtColE8.AllowNumber = False
        Me.txtColE8.AllowUpper = False
        Me.txtColE8.DecimalPlace = 0
        Me.txtColE8.FormatText = "###,###,###.##"
        Me.txtColE8.FractionMode = False
        Me.txtColE8.FractionType = 1
        Me.txtColE8.HankakuOnly = False
        Me.txtColE8.HighlightText = True
        Me.txtColE8.Location = New System.Drawing.Point(426, 172)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(126, 19)
        Me.txtColE8.TabIndex = 1592
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.Text = ""
        Me.txtColE8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE8.ValueText = CType(0, Decimal)
        Me.txtColE8.ZenkakuOnly = False
        '
        'txtColD8
        '
        Me.txtColD8.AllowLower = False
        Me.txtColD8.AllowNumber = False
        Me.txtColD8.AllowUpper = False
        Me.txtColD8.DecimalPlace = 0
        Me.txtColD8.FormatText = "###,###,###.##"
        Me.txtColD8.FractionMode = False
        Me.txtColD8.FractionType = 1
        Me.txtColD8.HankakuOnly = False
        Me.txtColD8.HighlightText = True
        Me.txtColD8.Location = New System.Drawing.Point(332, 172)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.Size = New System.Drawing.Size(95, 19)
        Me.txtColD8.TabIndex = 1591
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.Text = ""
        Me.txtColD8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD8.ValueText = CType(0, Decimal)
        Me.txtColD8.ZenkakuOnly = False
        '
        'txtColC8
        '
        Me.txtColC8.AllowLower = False
        Me.txtColC8.AllowNumber = False
        Me.txtColC8.AllowUpper = False
        Me.txtColC8.DecimalPlace = 0
        Me.txtColC8.FormatText = "###,###,###.##"
        Me.txtColC8.FractionMode = False
        Me.txtColC8.FractionType = 1
        Me.txtColC8.HankakuOnly = False
        Me.txtColC8.HighlightText = True
        Me.txtColC8.Location = New System.Drawing.Point(180, 172)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(154, 19)
        Me.txtColC8.TabIndex = 1590
        Me.txtColC8.Tag = "txtColC"
        Me.txtColC8.Text = ""
        Me.txtColC8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC8.ValueText = CType(0, Decimal)
        Me.txtColC8.ZenkakuOnly = False
        '
        'txtColB8
        '
        Me.txtColB8.AllowLower = False
        Me.txtColB8.AllowNumber = False
        Me.txtColB8.AllowUpper = False
        Me.txtColB8.DecimalPlace = 0
        Me.txtColB8.FormatText = "###,###,###.##"
        Me.txtColB8.FractionMode = False
        Me.txtColB8.FractionType = 1
        Me.txtColB8.HankakuOnly = False
        Me.txtColB8.HighlightText = True
        Me.txtColB8.Location = New System.Drawing.Point(56, 172)
        Me.txtColB8.MaxLength = 20
        Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB8.MustBe = False
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.ObjectJpName = ""
        Me.txtColB8.Size = New System.Drawing.Size(126, 19)
        Me.txtColB8.TabIndex = 1589
        Me.txtColB8.Tag = "txtColB"
        Me.txtColB8.Text = ""
        Me.txtColB8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB8.ValueText = CType(0, Decimal)
        Me.txtColB8.ZenkakuOnly = False
        '
        'txtColG7
        '
        Me.txtColG7.AllowLower = False
        Me.txtColG7.AllowNumber = False
        Me.txtColG7.AllowUpper = False
        Me.txtColG7.DecimalPlace = 0
        Me.txtColG7.FormatText = "###,###,###.##"
        Me.txtColG7.FractionMode = False
        Me.txtColG7.FractionType = 1
        Me.txtColG7.HankakuOnly = False
        Me.txtColG7.HighlightText = True
        Me.txtColG7.Location = New System.Drawing.Point(684, 154)
        Me.txtColG7.MaxLength = 20
        Me.txtColG7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG7.MustBe = False
        Me.txtColG7.Name = "txtColG7"
        Me.txtColG7.ObjectJpName = ""
        Me.txtColG7.Size = New System.Drawing.Size(116, 19)
        Me.txtColG7.TabIndex = 1586
        Me.txtColG7.Tag = "txtColG"
        Me.txtColG7.Text = ""
        Me.txtColG7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG7.ValueText = CType(0, Decimal)
        Me.txtColG7.ZenkakuOnly = False
        '
        'txtColF7
        '
        Me.txtColF7.AllowLower = False
        Me.txtColF7.AllowNumber = False
        Me.txtColF7.AllowUpper = False
        Me.txtColF7.DecimalPlace = 0
        Me.txtColF7.FormatText = "###,###,###.##"
        Me.txtColF7.FractionMode = False
        Me.txtColF7.FractionType = 1
        Me.txtColF7.HankakuOnly = False
        Me.txtColF7.HighlightText = True
        Me.txtColF7.Location = New System.Drawing.Point(550, 154)
        Me.txtColF7.MaxLength = 20
        Me.txtColF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF7.MustBe = False
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.ObjectJpName = ""
        Me.txtColF7.Size = New System.Drawing.Size(136, 19)
        Me.txtColF7.TabIndex = 1585
        Me.txtColF7.Tag = "txtColF"
        Me.txtColF7.Text = ""
        Me.txtColF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF7.ValueText = CType(0, Decimal)
        Me.txtColF7.ZenkakuOnly = False
        '
        'txtColE7
        '
        Me.txtColE7.AllowLower = False
        Me.txtColE7.AllowNumber = False
        Me.txtColE7.AllowUpper = False
        Me.txtColE7.DecimalPlace = 0
        Me.txtColE7.FormatText = "###,###,###.##"
        Me.txtColE7.FractionMode = False
        Me.txtColE7.FractionType = 1
        Me.txtColE7.HankakuOnly = False
        Me.txtColE7.HighlightText = True
        Me.txtColE7.Location = New System.Drawing.Point(426, 154)
        Me.txtColE7.MaxLength = 20
        Me.txtColE7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE7.MustBe = False
        Me.txtColE7.Name = "txtColE7"
        Me.txtColE7.ObjectJpName = ""
        Me.txtColE7.Size = New System.Drawing.Size(126, 19)
        Me.txtColE7.TabIndex = 1584
        Me.txtColE7.Tag = "txtColE"
        Me.txtColE7.Text = ""
        Me.txtColE7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE7.ValueText = CType(0, Decimal)
        Me.txtColE7.ZenkakuOnly = False
        '
        'txtColD7
        '
        Me.txtColD7.AllowLower = False
        Me.txtColD7.AllowNumber = False
        Me.txtColD7.AllowUpper = False
        Me.txtColD7.DecimalPlace = 0
        Me.txtColD7.FormatText = "###,###,###.##"
        Me.txtColD7.FractionMode = False
        Me.txtColD7.FractionType = 1
        Me.txtColD7.HankakuOnly = False
        Me.txtColD7.HighlightText = True
        Me.txtColD7.Location = New System.Drawing.Point(332, 154)
        Me.txtColD7.MaxLength = 20
        Me.txtColD7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD7.MustBe = False
        Me.txtColD7.Name = "txtColD7"
        Me.txtColD7.ObjectJpName = ""
        Me.txtColD7.Size = New System.Drawing.Size(95, 19)
        Me.txtColD7.TabIndex = 1583
        Me.txtColD7.Tag = "txtColD"
        Me.txtColD7.Text = ""
        Me.txtColD7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD7.ValueText = CType(0, Decimal)
        Me.txtColD7.ZenkakuOnly = False
        '
        'txtColC7
        '
        Me.txtColC7.AllowLower = False
        Me.txtColC7.AllowNumber = False
        Me.txtColC7.AllowUpper = False
        Me.txtColC7.DecimalPlace = 0
        Me.txtColC7.FormatText = "###,###,###.##"
        Me.txtColC7.FractionMode = False
        Me.txtColC7.FractionType = 1
        Me.txtColC7.HankakuOnly = False
        Me.txtColC7.HighlightText = True
        Me.txtColC7.Location = New System.Drawing.Point(180, 154)
        Me.txtColC7.MaxLength = 20
        Me.txtColC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC7.MustBe = False
        Me.txtColC7.Name = "txtColC7"
        Me.txtColC7.ObjectJpName = ""
        Me.txtColC7.Size = New System.Drawing.Size(154, 19)
        Me.txtColC7.TabIndex = 1582
        Me.txtColC7.Tag = "txtColC"
        Me.txtColC7.Text = ""
        Me.txtColC7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC7.ValueText = CType(0, Decimal)
        Me.txtColC7.ZenkakuOnly = False
        '
        'txtColB7
        '
        Me.txtColB7.AllowLower = False
        Me.txtColB7.AllowNumber = False
        Me.txtColB7.AllowUpper = False
        Me.txtColB7.DecimalPlace = 0
        Me.txtColB7.FormatText = "###,###,###.##"
        Me.txtColB7.FractionMode = False
        Me.txtColB7.FractionType = 1
        Me.txtColB7.HankakuOnly = False
        Me.txtColB7.HighlightText = True
        Me.txtColB7.Location = New System.Drawing.Point(56, 154)
        Me.txtColB7.MaxLength = 20
        Me.txtColB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB7.MustBe = False
        Me.txtColB7.Name = "txtColB7"
        Me.txtColB7.ObjectJpName = ""
        Me.txtColB7.Size = New System.Drawing.Size(126, 19)
        Me.txtColB7.TabIndex = 1581
        Me.txtColB7.Tag = "txtColB"
        Me.txtColB7.Text = ""
        Me.txtColB7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB7.ValueText = CType(0, Decimal)
        Me.txtColB7.ZenkakuOnly = False
        '
        'txtColG6
        '
        Me.txtColG6.AllowLower = False
        Me.txtColG6.AllowNumber = False
        Me.txtColG6.AllowUpper = False
        Me.txtColG6.DecimalPlace = 0
        Me.txtColG6.FormatText = "###,###,###.##"
        Me.txtColG6.FractionMode = False
        Me.txtColG6.FractionType = 1
        Me.txtColG6.HankakuOnly = False
        Me.txtColG6.HighlightText = True
        Me.txtColG6.Location = New System.Drawing.Point(684, 136)
        Me.txtColG6.MaxLength = 20
        Me.txtColG6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG6.MustBe = False
        Me.txtColG6.Name = "txtColG6"
        Me.txtColG6.ObjectJpName = ""
        Me.txtColG6.Size = New System.Drawing.Size(116, 19)
        Me.txtColG6.TabIndex = 1578
        Me.txtColG6.Tag = "txtColG"
        Me.txtColG6.Text = ""
        Me.txtColG6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG6.ValueText = CType(0, Decimal)
        Me.txtColG6.ZenkakuOnly = False
        '
        'txtColF6
        '
        Me.txtColF6.AllowLower = False
        Me.txtColF6.AllowNumber = False
        Me.txtColF6.AllowUpper = False
        Me.txtColF6.DecimalPlace = 0
        Me.txtColF6.FormatText = "###,###,###.##"
        Me.txtColF6.FractionMode = False
        Me.txtColF6.FractionType = 1
        Me.txtColF6.HankakuOnly = False
        Me.txtColF6.HighlightText = True
        Me.txtColF6.Location = New System.Drawing.Point(550, 136)
        Me.txtColF6.MaxLength = 20
        Me.txtColF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF6.MustBe = False
        Me.txtColF6.Name = "txtColF6"
        Me.txtColF6.ObjectJpName = ""
        Me.txtColF6.Size = New System.Drawing.Size(136, 19)
        Me.txtColF6.TabIndex = 1577
        Me.txtColF6.Tag = "txtColF"
        Me.txtColF6.Text = ""
        Me.txtColF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF6.ValueText = CType(0, Decimal)
        Me.txtColF6.ZenkakuOnly = False
        '
        'txtColE6
        '
        Me.txtColE6.AllowLower = False
        Me.txtColE6.AllowNumber = False
        Me.txtColE6.AllowUpper = False
        Me.txtColE6.DecimalPlace = 0
        Me.txtColE6.FormatText = "###,###,###.##"
        Me.txtColE6.FractionMode = False
        Me.txtColE6.FractionType = 1
        Me.txtColE6.HankakuOnly = False
        Me.txtColE6.HighlightText = True
        Me.txtColE6.Location = New System.Drawing.Point(426, 136)
        Me.txtColE6.MaxLength = 20
        Me.txtColE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE6.MustBe = False
        Me.txtColE6.Name = "txtColE6"
        Me.txtColE6.ObjectJpName = ""
        Me.txtColE6.Size = New System.Drawing.Size(126, 19)
        Me.txtColE6.TabIndex = 1576
        Me.txtColE6.Tag = "txtColE"
        Me.txtColE6.Text = ""
        Me.txtColE6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE6.ValueText = CType(0, Decimal)
        Me.txtColE6.ZenkakuOnly = False
        '
        'txtColD6
        '
        Me.txtColD6.AllowLower = False
        Me.txtColD6.AllowNumber = False
        Me.txtColD6.AllowUpper = False
        Me.txtColD6.DecimalPlace = 0
        Me.txtColD6.FormatText = "###,###,###.##"
        Me.txtColD6.FractionMode = False
        Me.txtColD6.FractionType = 1
        Me.txtColD6.HankakuOnly = False
        Me.txtColD6.HighlightText = True
        Me.txtColD6.Location = New System.Drawing.Point(332, 136)
        Me.txtColD6.MaxLength = 20
        Me.txtColD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD6.MustBe = False
        Me.txtColD6.Name = "txtColD6"
        Me.txtColD6.ObjectJpName = ""
        Me.txtColD6.Size = New System.Drawing.Size(95, 19)
        Me.txtColD6.TabIndex = 1575
        Me.txtColD6.Tag = "txtColD"
        Me.txtColD6.Text = ""
        Me.txtColD6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD6.ValueText = CType(0, Decimal)
        Me.txtColD6.ZenkakuOnly = False
        '
        'txtColC6
        '
        Me.txtColC6.AllowLower = False
        Me.txtColC6.AllowNumber = False
        Me.txtColC6.AllowUpper = False
        Me.txtColC6.DecimalPlace = 0
        Me.txtColC6.FormatText = "###,###,###.##"
        Me.txtColC6.FractionMode = False
        Me.txtColC6.FractionType = 1
        Me.txtColC6.HankakuOnly = False
        Me.txtColC6.HighlightText = True
        Me.txtColC6.Location = New System.Drawing.Point(180, 136)
        Me.txtColC6.MaxLength = 20
        Me.txtColC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC6.MustBe = False
        Me.txtColC6.Name = "txtColC6"
        Me.txtColC6.ObjectJpName = ""
        Me.txtColC6.Size = New System.Drawing.Size(154, 19)
        Me.txtColC6.TabIndex = 1574
        Me.txtColC6.Tag = "txtColC"
        Me.txtColC6.Text = ""
        Me.txtColC6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC6.ValueText = CType(0, Decimal)
        Me.txtColC6.ZenkakuOnly = False
        '
        'txtColB6
        '
        Me.txtColB6.AllowLower = False
        Me.txtColB6.AllowNumber = False
        Me.txtColB6.AllowUpper = False
        Me.txtColB6.DecimalPlace = 0
        Me.txtColB6.FormatText = "###,###,###.##"
        Me.txtColB6.FractionMode = False
        Me.txtColB6.FractionType = 1
        Me.txtColB6.HankakuOnly = False
        Me.txtColB6.HighlightText = True
        Me.txtColB6.Location = New System.Drawing.Point(56, 136)
        Me.txtColB6.MaxLength = 20
        Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB6.MustBe = False
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.ObjectJpName = ""
        Me.txtColB6.Size = New System.Drawing.Size(126, 19)
        Me.txtColB6.TabIndex = 1573
        Me.txtColB6.Tag = "txtColB"
        Me.txtColB6.Text = ""
        Me.txtColB6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB6.ValueText = CType(0, Decimal)
        Me.txtColB6.ZenkakuOnly = False
        '
        'txtColG5
        '
        Me.txtColG5.AllowLower = False
        Me.txtColG5.AllowNumber = False
        Me.txtColG5.AllowUpper = False
        Me.txtColG5.DecimalPlace = 0
        Me.txtColG5.FormatText = "###,###,###.##"
        Me.txtColG5.FractionMode = False
        Me.txtColG5.FractionType = 1
        Me.txtColG5.HankakuOnly = False
        Me.txtColG5.HighlightText = True
        Me.txtColG5.Location = New System.Drawing.Point(684, 118)
        Me.txtColG5.MaxLength = 20
        Me.txtColG5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG5.MustBe = False
        Me.txtColG5.Name = "txtColG5"
        Me.txtColG5.ObjectJpName = ""
        Me.txtColG5.Size = New System.Drawing.Size(116, 19)
        Me.txtColG5.TabIndex = 1555
        Me.txtColG5.Tag = "txtColG"
        Me.txtColG5.Text = ""
        Me.txtColG5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG5.ValueText = CType(0, Decimal)
        Me.txtColG5.ZenkakuOnly = False
        '
        'txtColF5
        '
        Me.txtColF5.AllowLower = False
        Me.txtColF5.AllowNumber = False
        Me.txtColF5.AllowUpper = False
        Me.txtColF5.DecimalPlace = 0
        Me.txtColF5.FormatText = "###,###,###.##"
        Me.txtColF5.FractionMode = False
        Me.txtColF5.FractionType = 1
        Me.txtColF5.HankakuOnly = False
        Me.txtColF5.HighlightText = True
        Me.txtColF5.Location = New System.Drawing.Point(550, 118)
        Me.txtColF5.MaxLength = 20
        Me.txtColF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF5.MustBe = False
        Me.txtColF5.Name = "txtColF5"
        Me.txtColF5.ObjectJpName = ""
        Me.txtColF5.Size = New System.Drawing.Size(136, 19)
        Me.txtColF5.TabIndex = 1554
        Me.txtColF5.Tag = "txtColF"
        Me.txtColF5.Text = ""
        Me.txtColF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF5.ValueText = CType(0, Decimal)
        Me.txtColF5.ZenkakuOnly = False
        '
        'txtColE5
        '
        Me.txtColE5.AllowLower = False
        Me.txtColE5.AllowNumber = False
        Me.txtColE5.AllowUpper = False
        Me.txtColE5.DecimalPlace = 0
        Me.txtColE5.FormatText = "###,###,###.##"
        Me.txtColE5.FractionMode = False
        Me.txtColE5.FractionType = 1
        Me.txtColE5.HankakuOnly = False
        Me.txtColE5.HighlightText = True
        Me.txtColE5.Location = New System.Drawing.Point(426, 118)
        Me.txtColE5.MaxLength = 20
        Me.txtColE5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE5.MustBe = False
        Me.txtColE5.Name = "txtColE5"
        Me.txtColE5.ObjectJpName = ""
        Me.txtColE5.Size = New System.Drawing.Size(126, 19)
        Me.txtColE5.TabIndex = 1553
        Me.txtColE5.Tag = "txtColE"
        Me.txtColE5.Text = ""
        Me.txtColE5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE5.ValueText = CType(0, Decimal)
        Me.txtColE5.ZenkakuOnly = False
        '
        'txtColD5
        '
        Me.txtColD5.AllowLower = False
        Me.txtColD5.AllowNumber = False
        Me.txtColD5.AllowUpper = False
        Me.txtColD5.DecimalPlace = 0
        Me.txtColD5.FormatText = "###,###,###.##"
        Me.txtColD5.FractionMode = False
        Me.txtColD5.FractionType = 1
        Me.txtColD5.HankakuOnly = False
        Me.txtColD5.HighlightText = True
        Me.txtColD5.Location = New System.Drawing.Point(332, 118)
        Me.txtColD5.MaxLength = 20
        Me.txtColD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD5.MustBe = False
        Me.txtColD5.Name = "txtColD5"
        Me.txtColD5.ObjectJpName = ""
        Me.txtColD5.Size = New System.Drawing.Size(95, 19)
        Me.txtColD5.TabIndex = 1552
        Me.txtColD5.Tag = "txtColD"
        Me.txtColD5.Text = ""
        Me.txtColD5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD5.ValueText = CType(0, Decimal)
        Me.txtColD5.ZenkakuOnly = False
        '
        'txtColC5
        '
        Me.txtColC5.AllowLower = False
        Me.txtColC5.AllowNumber = False
        Me.txtColC5.AllowUpper = False
        Me.txtColC5.DecimalPlace = 0
        Me.txtColC5.FormatText = "###,###,###.##"
        Me.txtColC5.FractionMode = False
        Me.txtColC5.FractionType = 1
        Me.txtColC5.HankakuOnly = False
        Me.txtColC5.HighlightText = True
        Me.txtColC5.Location = New System.Drawing.Point(180, 118)
        Me.txtColC5.MaxLength = 20
        Me.txtColC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC5.MustBe = False
        Me.txtColC5.Name = "txtColC5"
        Me.txtColC5.ObjectJpName = ""
        Me.txtColC5.Size = New System.Drawing.Size(154, 19)
        Me.txtColC5.TabIndex = 1550
        Me.txtColC5.Tag = "txtColC"
        Me.txtColC5.Text = ""
        Me.txtColC5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC5.ValueText = CType(0, Decimal)
        Me.txtColC5.ZenkakuOnly = False
        '
        'txtColB5
        '
        Me.txtColB5.AllowLower = False
        Me.txtColB5.AllowNumber = False
        Me.txtColB5.AllowUpper = False
        Me.txtColB5.DecimalPlace = 0
        Me.txtColB5.FormatText = "###,###,###.##"
        Me.txtColB5.FractionMode = False
        Me.txtColB5.FractionType = 1
        Me.txtColB5.HankakuOnly = False
        Me.txtColB5.HighlightText = True
        Me.txtColB5.Location = New System.Drawing.Point(56, 118)
        Me.txtColB5.MaxLength = 20
        Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB5.MustBe = False
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.ObjectJpName = ""
        Me.txtColB5.Size = New System.Drawing.Size(126, 19)
        Me.txtColB5.TabIndex = 1549
        Me.txtColB5.Tag = "txtColB"
        Me.txtColB5.Text = ""
        Me.txtColB5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB5.ValueText = CType(0, Decimal)
        Me.txtColB5.ZenkakuOnly = False
        '
        'txtColG4
        '
        Me.txtColG4.AllowLower = False
        Me.txtColG4.AllowNumber = False
        Me.txtColG4.AllowUpper = False
        Me.txtColG4.DecimalPlace = 0
        Me.txtColG4.FormatText = "###,###,###.##"
        Me.txtColG4.FractionMode = False
        Me.txtColG4.FractionType = 1
        Me.txtColG4.HankakuOnly = False
        Me.txtColG4.HighlightText = True
        Me.txtColG4.Location = New System.Drawing.Point(684, 100)
        Me.txtColG4.MaxLength = 20
        Me.txtColG4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG4.MustBe = False
        Me.txtColG4.Name = "txtColG4"
        Me.txtColG4.ObjectJpName = ""
        Me.txtColG4.Size = New System.Drawing.Size(116, 19)
        Me.txtColG4.TabIndex = 1546
        Me.txtColG4.Tag = "txtColG"
        Me.txtColG4.Text = ""
        Me.txtColG4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG4.ValueText = CType(0, Decimal)
        Me.txtColG4.ZenkakuOnly = False
        '
        'txtColF4
        '
        Me.txtColF4.AllowLower = False
        Me.txtColF4.AllowNumber = False
        Me.txtColF4.AllowUpper = False
        Me.txtColF4.DecimalPlace = 0
        Me.txtColF4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColF4.FormatText = "###,###,###.##"
        Me.txtColF4.FractionMode = False
        Me.txtColF4.FractionType = 1
        Me.txtColF4.HankakuOnly = False
        Me.txtColF4.HighlightText = True
        Me.txtColF4.Location = New System.Drawing.Point(550, 100)
        Me.txtColF4.MaxLength = 20
        Me.txtColF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF4.MustBe = False
        Me.txtColF4.Name = "txtColF4"
        Me.txtColF4.ObjectJpName = ""
        Me.txtColF4.Size = New System.Drawing.Size(136, 19)
        Me.txtColF4.TabIndex = 1545
        Me.txtColF4.Tag = "txtColF"
        Me.txtColF4.Text = ""
        Me.txtColF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF4.ValueText = CType(0, Decimal)
        Me.txtColF4.ZenkakuOnly = False
        '
        'txtColE4
        '
        Me.txtColE4.AllowLower = False
        Me.txtColE4.AllowNumber = False
        Me.txtColE4.AllowUpper = False
        Me.txtColE4.DecimalPlace = 0
        Me.txtColE4.FormatText = "###,###,###.##"
        Me.txtColE4.FractionMode = False
        Me.txtColE4.FractionType = 1
        Me.txtColE4.HankakuOnly = False
        Me.txtColE4.HighlightText = True
        Me.txtColE4.Location = New System.Drawing.Point(426, 100)
        Me.txtColE4.MaxLength = 20
        Me.txtColE4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE4.MustBe = False
        Me.txtColE4.Name = "txtColE4"
        Me.txtColE4.ObjectJpName = ""
        Me.txtColE4.Size = New System.Drawing.Size(126, 19)
        Me.txtColE4.TabIndex = 1544
        Me.txtColE4.Tag = "txtColE"
        Me.txtColE4.Text = ""
        Me.txtColE4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE4.ValueText = CType(0, Decimal)
        Me.txtColE4.ZenkakuOnly = False
        '
        'txtColD4
        '
        Me.txtColD4.AllowLower = False
        Me.txtColD4.AllowNumber = False
        Me.txtColD4.AllowUpper = False
        Me.txtColD4.DecimalPlace = 0
        Me.txtColD4.FormatText = "###,###,###.##"
        Me.txtColD4.FractionMode = False
        Me.txtColD4.FractionType = 1
        Me.txtColD4.HankakuOnly = False
        Me.txtColD4.HighlightText = True
        Me.txtColD4.Location = New System.Drawing.Point(332, 100)
        Me.txtColD4.MaxLength = 20
        Me.txtColD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD4.MustBe = False
        Me.txtColD4.Name = "txtColD4"
        Me.txtColD4.ObjectJpName = ""
        Me.txtColD4.Size = New System.Drawing.Size(95, 19)
        Me.txtColD4.TabIndex = 1543
        Me.txtColD4.Tag = "txtColD"
        Me.txtColD4.Text = ""
        Me.txtColD4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD4.ValueText = CType(0, Decimal)
        Me.txtColD4.ZenkakuOnly = False
        '
        'txtColC4
        '
        Me.txtColC4.AllowLower = False
        Me.txtColC4.AllowNumber = False
        Me.txtColC4.AllowUpper = False
        Me.txtColC4.DecimalPlace = 0
        Me.txtColC4.FormatText = "###,###,###.##"
        Me.txtColC4.FractionMode = False
        Me.txtColC4.FractionType = 1
        Me.txtColC4.HankakuOnly = False
        Me.txtColC4.HighlightText = True
        Me.txtColC4.Location = New System.Drawing.Point(180, 100)
        Me.txtColC4.MaxLength = 20
        Me.txtColC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC4.MustBe = False
        Me.txtColC4.Name = "txtColC4"
        Me.txtColC4.ObjectJpName = ""
        Me.txtColC4.Size = New System.Drawing.Size(154, 19)
        Me.txtColC4.TabIndex = 1542
        Me.txtColC4.Tag = "txtColC"
        Me.txtColC4.Text = ""
        Me.txtColC4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC4.ValueText = CType(0, Decimal)
        Me.txtColC4.ZenkakuOnly = False
        '
        'txtColB4
        '
        Me.txtColB4.AllowLower = False
        Me.txtColB4.AllowNumber = False
        Me.txtColB4.AllowUpper = False
        Me.txtColB4.DecimalPlace = 0
        Me.txtColB4.FormatText = "###,###,###.##"
        Me.txtColB4.FractionMode = False
        Me.txtColB4.FractionType = 1
        Me.txtColB4.HankakuOnly = False
        Me.txtColB4.HighlightText = True
        Me.txtColB4.Location = New System.Drawing.Point(56, 100)
        Me.txtColB4.MaxLength = 20
        Me.txtColB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB4.MustBe = False
        Me.txtColB4.Name = "txtColB4"
        Me.txtColB4.ObjectJpName = ""
        Me.txtColB4.Size = New System.Drawing.Size(126, 19)
        Me.txtColB4.TabIndex = 1541
        Me.txtColB4.Tag = "txtColB"
        Me.txtColB4.Text = ""
        Me.txtColB4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB4.ValueText = CType(0, Decimal)
        Me.txtColB4.ZenkakuOnly = False
        '
        'txtColG3
        '
        Me.txtColG3.AllowLower = False
        Me.txtColG3.AllowNumber = False
        Me.txtColG3.AllowUpper = False
        Me.txtColG3.DecimalPlace = 0
        Me.txtColG3.FormatText = "###,###,###.##"
        Me.txtColG3.FractionMode = False
        Me.txtColG3.FractionType = 1
        Me.txtColG3.HankakuOnly = False
        Me.txtColG3.HighlightText = True
        Me.txtColG3.Location = New System.Drawing.Point(684, 82)
        Me.txtColG3.MaxLength = 20
        Me.txtColG3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG3.MustBe = False
        Me.txtColG3.Name = "txtColG3"
        Me.txtColG3.ObjectJpName = ""
        Me.txtColG3.Size = New System.Drawing.Size(116, 19)
        Me.txtColG3.TabIndex = 1535
        Me.txtColG3.Tag = "txtColG"
        Me.txtColG3.Text = ""
        Me.txtColG3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG3.ValueText = CType(0, Decimal)
        Me.txtColG3.ZenkakuOnly = False
        '
        'txtColF3
        '
        Me.txtColF3.AllowLower = False
        Me.txtColF3.AllowNumber = False
        Me.txtColF3.AllowUpper = False
        Me.txtColF3.DecimalPlace = 0
        Me.txtColF3.FormatText = "###,###,###.##"
        Me.txtColF3.FractionMode = False
        Me.txtColF3.FractionType = 1
        Me.txtColF3.HankakuOnly = False
        Me.txtColF3.HighlightText = True
        Me.txtColF3.Location = New System.Drawing.Point(550, 82)
        Me.txtColF3.MaxLength = 20
        Me.txtColF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF3.MustBe = False
        Me.txtColF3.Name = "txtColF3"
        Me.txtColF3.ObjectJpName = ""
        Me.txtColF3.Size = New System.Drawing.Size(136, 19)
        Me.txtColF3.TabIndex = 1534
        Me.txtColF3.Tag = "txtColF"
        Me.txtColF3.Text = ""
        Me.txtColF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF3.ValueText = CType(0, Decimal)
        Me.txtColF3.ZenkakuOnly = False
        '
        'txtColE3
        '
        Me.txtColE3.AllowLower = False
        Me.txtColE3.AllowNumber = False
        Me.txtColE3.AllowUpper = False
        Me.txtColE3.DecimalPlace = 0
        Me.txtColE3.FormatText = "###,###,###.##"
        Me.txtColE3.FractionMode = False
        Me.txtColE3.FractionType = 1
        Me.txtColE3.HankakuOnly = False
        Me.txtColE3.HighlightText = True
        Me.txtColE3.Location = New System.Drawing.Point(426, 82)
        Me.txtColE3.MaxLength = 20
        Me.txtColE3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE3.MustBe = False
        Me.txtColE3.Name = "txtColE3"
        Me.txtColE3.ObjectJpName = ""
        Me.txtColE3.Size = New System.Drawing.Size(126, 19)
        Me.txtColE3.TabIndex = 1533
        Me.txtColE3.Tag = "txtColE"
        Me.txtColE3.Text = ""
        Me.txtColE3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE3.ValueText = CType(0, Decimal)
        Me.txtColE3.ZenkakuOnly = False
        '
        'txtColD3
        '
        Me.txtColD3.AllowLower = False
        Me.txtColD3.AllowNumber = False
        Me.txtColD3.AllowUpper = False
        Me.txtColD3.DecimalPlace = 0
        Me.txtColD3.FormatText = "###,###,###.##"
        Me.txtColD3.FractionMode = False
        Me.txtColD3.FractionType = 1
        Me.txtColD3.HankakuOnly = False
        Me.txtColD3.HighlightText = True
        Me.txtColD3.Location = New System.Drawing.Point(332, 82)
        Me.txtColD3.MaxLength = 20
        Me.txtColD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD3.MustBe = False
        Me.txtColD3.Name = "txtColD3"
        Me.txtColD3.ObjectJpName = ""
        Me.txtColD3.Size = New System.Drawing.Size(95, 19)
        Me.txtColD3.TabIndex = 1532
        Me.txtColD3.Tag = "txtColD"
        Me.txtColD3.Text = ""
        Me.txtColD3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD3.ValueText = CType(0, Decimal)
        Me.txtColD3.ZenkakuOnly = False
        '
        'txtColC3
        '
        Me.txtColC3.AllowLower = False
        Me.txtColC3.AllowNumber = False
        Me.txtColC3.AllowUpper = False
        Me.txtColC3.DecimalPlace = 0
        Me.txtColC3.FormatText = "###,###,###.##"
        Me.txtColC3.FractionMode = False
        Me.txtColC3.FractionType = 1
        Me.txtColC3.HankakuOnly = False
        Me.txtColC3.HighlightText = True
        Me.txtColC3.Location = New System.Drawing.Point(180, 82)
        Me.txtColC3.MaxLength = 20
        Me.txtColC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC3.MustBe = False
        Me.txtColC3.Name = "txtColC3"
        Me.txtColC3.ObjectJpName = ""
        Me.txtColC3.Size = New System.Drawing.Size(154, 19)
        Me.txtColC3.TabIndex = 1531
        Me.txtColC3.Tag = "txtColC"
        Me.txtColC3.Text = ""
        Me.txtColC3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC3.ValueText = CType(0, Decimal)
        Me.txtColC3.ZenkakuOnly = False
        '
        'txtColB3
        '
        Me.txtColB3.AllowLower = False
        Me.txtColB3.AllowNumber = False
        Me.txtColB3.AllowUpper = False
        Me.txtColB3.DecimalPlace = 0
        Me.txtColB3.FormatText = "###,###,###.##"
        Me.txtColB3.FractionMode = False
        Me.txtColB3.FractionType = 1
        Me.txtColB3.HankakuOnly = False
        Me.txtColB3.HighlightText = True
        Me.txtColB3.Location = New System.Drawing.Point(56, 82)
        Me.txtColB3.MaxLength = 20
        Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB3.MustBe = False
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.ObjectJpName = ""
        Me.txtColB3.Size = New System.Drawing.Size(126, 19)
        Me.txtColB3.TabIndex = 1530
        Me.txtColB3.Tag = "txtColB"
        Me.txtColB3.Text = ""
        Me.txtColB3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB3.ValueText = CType(0, Decimal)
        Me.txtColB3.ZenkakuOnly = False
        '
        'txtColG2
        '
        Me.txtColG2.AllowLower = False
        Me.txtColG2.AllowNumber = False
        Me.txtColG2.AllowUpper = False
        Me.txtColG2.DecimalPlace = 0
        Me.txtColG2.FormatText = "###,###,###.##"
        Me.txtColG2.FractionMode = False
        Me.txtColG2.FractionType = 1
        Me.txtColG2.HankakuOnly = False
        Me.txtColG2.HighlightText = True
        Me.txtColG2.Location = New System.Drawing.Point(684, 64)
        Me.txtColG2.MaxLength = 20
        Me.txtColG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG2.MustBe = False
        Me.txtColG2.Name = "txtColG2"
        Me.txtColG2.ObjectJpName = ""
        Me.txtColG2.Size = New System.Drawing.Size(116, 19)
        Me.txtColG2.TabIndex = 1522
        Me.txtColG2.Tag = "txtColG"
        Me.txtColG2.Text = ""
        Me.txtColG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG2.ValueText = CType(0, Decimal)
        Me.txtColG2.ZenkakuOnly = False
        '
        'txtColF2
        '
        Me.txtColF2.AllowLower = False
        Me.txtColF2.AllowNumber = False
        Me.txtColF2.AllowUpper = False
        Me.txtColF2.DecimalPlace = 0
        Me.txtColF2.FormatText = "###,###,###.##"
        Me.txtColF2.FractionMode = False
        Me.txtColF2.FractionType = 1
        Me.txtColF2.HankakuOnly = False
        Me.txtColF2.HighlightText = True
        Me.txtColF2.Location = New System.Drawing.Point(550, 64)
        Me.txtColF2.MaxLength = 20
        Me.txtColF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF2.MustBe = False
        Me.txtColF2.Name = "txtColF2"
        Me.txtColF2.ObjectJpName = ""
        Me.txtColF2.Size = New System.Drawing.Size(136, 19)
        Me.txtColF2.TabIndex = 1521
        Me.txtColF2.Tag = "txtColF"
        Me.txtColF2.Text = ""
        Me.txtColF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF2.ValueText = CType(0, Decimal)
        Me.txtColF2.ZenkakuOnly = False
        '
        'txtColE2
        '
        Me.txtColE2.AllowLower = False
        Me.txtColE2.AllowNumber = False
        Me.txtColE2.AllowUpper = False
        Me.txtColE2.DecimalPlace = 0
        Me.txtColE2.FormatText = "###,###,###.##"
        Me.txtColE2.FractionMode = False
        Me.txtColE2.FractionType = 1
        Me.txtColE2.HankakuOnly = False
        Me.txtColE2.HighlightText = True
        Me.txtColE2.Location = New System.Drawing.Point(426, 64)
        Me.txtColE2.MaxLength = 20
        Me.txtColE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE2.MustBe = False
        Me.txtColE2.Name = "txtColE2"
        Me.txtColE2.ObjectJpName = ""
        Me.txtColE2.Size = New System.Drawing.Size(126, 19)
        Me.txtColE2.TabIndex = 1520
        Me.txtColE2.Tag = "txtColE"
        Me.txtColE2.Text = ""
        Me.txtColE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE2.ValueText = CType(0, Decimal)
        Me.txtColE2.ZenkakuOnly = False
        '
        'txtColD2
        '
        Me.txtColD2.AllowLower = False
        Me.txtColD2.AllowNumber = False
        Me.txtColD2.AllowUpper = False
        Me.txtColD2.DecimalPlace = 0
        Me.txtColD2.FormatText = "###,###,###.##"
        Me.txtColD2.FractionMode = False
        Me.txtColD2.FractionType = 1
        Me.txtColD2.HankakuOnly = False
        Me.txtColD2.HighlightText = True
        Me.txtColD2.Location = New System.Drawing.Point(332, 64)
        Me.txtColD2.MaxLength = 20
        Me.txtColD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD2.MustBe = False
        Me.txtColD2.Name = "txtColD2"
        Me.txtColD2.ObjectJpName = ""
        Me.txtColD2.Size = New System.Drawing.Size(95, 19)
        Me.txtColD2.TabIndex = 1519
        Me.txtColD2.Tag = "txtColD"
        Me.txtColD2.Text = ""
        Me.txtColD2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD2.ValueText = CType(0, Decimal)
        Me.txtColD2.ZenkakuOnly = False
        '
        'txtColC2
        '
        Me.txtColC2.AllowLower = False
        Me.txtColC2.AllowNumber = False
        Me.txtColC2.AllowUpper = False
        Me.txtColC2.DecimalPlace = 0
        Me.txtColC2.FormatText = "###,###,###.##"
        Me.txtColC2.FractionMode = False
        Me.txtColC2.FractionType = 1
        Me.txtColC2.HankakuOnly = False
        Me.txtColC2.HighlightText = True
        Me.txtColC2.Location = New System.Drawing.Point(180, 64)
        Me.txtColC2.MaxLength = 20
        Me.txtColC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC2.MustBe = False
        Me.txtColC2.Name = "txtColC2"
        Me.txtColC2.ObjectJpName = ""
        Me.txtColC2.Size = New System.Drawing.Size(154, 19)
        Me.txtColC2.TabIndex = 1518
        Me.txtColC2.Tag = "txtColC"
        Me.txtColC2.Text = ""
        Me.txtColC2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC2.ValueText = CType(0, Decimal)
        Me.txtColC2.ZenkakuOnly = False
        '
        'txtColB2
        '
        Me.txtColB2.AllowLower = False
        Me.txtColB2.AllowNumber = False
        Me.txtColB2.AllowUpper = False
        Me.txtColB2.DecimalPlace = 0
        Me.txtColB2.FormatText = "###,###,###.##"
        Me.txtColB2.FractionMode = False
        Me.txtColB2.FractionType = 1
        Me.txtColB2.HankakuOnly = False
        Me.txtColB2.HighlightText = True
        Me.txtColB2.Location = New System.Drawing.Point(56, 64)
        Me.txtColB2.MaxLength = 20
        Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB2.MustBe = False
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.ObjectJpName = ""
        Me.txtColB2.Size = New System.Drawing.Size(126, 19)
        Me.txtColB2.TabIndex = 1517
        Me.txtColB2.Tag = "txtColB"
        Me.txtColB2.Text = ""
        Me.txtColB2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB2.ValueText = CType(0, Decimal)
        Me.txtColB2.ZenkakuOnly = False
        '
        'txtColG1
        '
        Me.txtColG1.AllowLower = False
        Me.txtColG1.AllowNumber = False
        Me.txtColG1.AllowUpper = False
        Me.txtColG1.DecimalPlace = 0
        Me.txtColG1.FormatText = "###,###,###.##"
        Me.txtColG1.FractionMode = False
        Me.txtColG1.FractionType = 1
        Me.txtColG1.HankakuOnly = False
        Me.txtColG1.HighlightText = True
        Me.txtColG1.Location = New System.Drawing.Point(684, 46)
        Me.txtColG1.MaxLength = 20
        Me.txtColG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG1.MustBe = False
        Me.txtColG1.Name = "txtColG1"
        Me.txtColG1.ObjectJpName = ""
        Me.txtColG1.Size = New System.Drawing.Size(116, 19)
        Me.txtColG1.TabIndex = 1514
        Me.txtColG1.Tag = "txtColG"
        Me.txtColG1.Text = ""
        Me.txtColG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColG1.ValueText = CType(0, Decimal)
        Me.txtColG1.ZenkakuOnly = False
        '
        'txtColF1
        '
        Me.txtColF1.AllowLower = False
        Me.txtColF1.AllowNumber = False
        Me.txtColF1.AllowUpper = False
        Me.txtColF1.DecimalPlace = 0
        Me.txtColF1.FormatText = "###,###,###.##"
        Me.txtColF1.FractionMode = False
        Me.txtColF1.FractionType = 1
        Me.txtColF1.HankakuOnly = False
        Me.txtColF1.HighlightText = True
        Me.txtColF1.Location = New System.Drawing.Point(550, 46)
        Me.txtColF1.MaxLength = 20
        Me.txtColF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF1.MustBe = False
        Me.txtColF1.Name = "txtColF1"
        Me.txtColF1.ObjectJpName = ""
        Me.txtColF1.Size = New System.Drawing.Size(136, 19)
        Me.txtColF1.TabIndex = 1513
        Me.txtColF1.Tag = "txtColF"
        Me.txtColF1.Text = ""
        Me.txtColF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColF1.ValueText = CType(0, Decimal)
        Me.txtColF1.ZenkakuOnly = False
        '
        'txtColE1
        '
        Me.txtColE1.AllowLower = False
        Me.txtColE1.AllowNumber = False
        Me.txtColE1.AllowUpper = False
        Me.txtColE1.DecimalPlace = 0
        Me.txtColE1.FormatText = "###,###,###.##"
        Me.txtColE1.FractionMode = False
        Me.txtColE1.FractionType = 1
        Me.txtColE1.HankakuOnly = False
        Me.txtColE1.HighlightText = True
        Me.txtColE1.Location = New System.Drawing.Point(426, 46)
        Me.txtColE1.MaxLength = 20
        Me.txtColE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE1.MustBe = False
        Me.txtColE1.Name = "txtColE1"
        Me.txtColE1.ObjectJpName = ""
        Me.txtColE1.Size = New System.Drawing.Size(126, 19)
        Me.txtColE1.TabIndex = 1512
        Me.txtColE1.Tag = "txtColE"
        Me.txtColE1.Text = ""
        Me.txtColE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColE1.ValueText = CType(0, Decimal)
        Me.txtColE1.ZenkakuOnly = False
        '
        'txtColD1
        '
        Me.txtColD1.AllowLower = False
        Me.txtColD1.AllowNumber = False
        Me.txtColD1.AllowUpper = False
        Me.txtColD1.DecimalPlace = 0
        Me.txtColD1.FormatText = "###,###,###.##"
        Me.txtColD1.FractionMode = False
        Me.txtColD1.FractionType = 1
        Me.txtColD1.HankakuOnly = False
        Me.txtColD1.HighlightText = True
        Me.txtColD1.Location = New System.Drawing.Point(332, 46)
        Me.txtColD1.MaxLength = 20
        Me.txtColD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD1.MustBe = False
        Me.txtColD1.Name = "txtColD1"
        Me.txtColD1.ObjectJpName = ""
        Me.txtColD1.Size = New System.Drawing.Size(95, 19)
        Me.txtColD1.TabIndex = 1511
        Me.txtColD1.Tag = "txtColD"
        Me.txtColD1.Text = ""
        Me.txtColD1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColD1.ValueText = CType(0, Decimal)
        Me.txtColD1.ZenkakuOnly = False
        '
        'txtColC1
        '
        Me.txtColC1.AllowLower = False
        Me.txtColC1.AllowNumber = False
        Me.txtColC1.AllowUpper = False
        Me.txtColC1.DecimalPlace = 0
        Me.txtColC1.FormatText = "###,###,###.##"
        Me.txtColC1.FractionMode = False
        Me.txtColC1.FractionType = 1
        Me.txtColC1.HankakuOnly = False
        Me.txtColC1.HighlightText = True
        Me.txtColC1.Location = New System.Drawing.Point(180, 46)
        Me.txtColC1.MaxLength = 20
        Me.txtColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC1.MustBe = False
        Me.txtColC1.Name = "txtColC1"
        Me.txtColC1.ObjectJpName = ""
        Me.txtColC1.Size = New System.Drawing.Size(154, 19)
        Me.txtColC1.TabIndex = 1510
        Me.txtColC1.Tag = "txtColC"
        Me.txtColC1.Text = ""
        Me.txtColC1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColC1.ValueText = CType(0, Decimal)
        Me.txtColC1.ZenkakuOnly = False
        '
        'txtColB1
        '
        Me.txtColB1.AllowLower = False
        Me.txtColB1.AllowNumber = False
        Me.txtColB1.AllowUpper = False
        Me.txtColB1.DecimalPlace = 0
        Me.txtColB1.FormatText = "###,###,###.##"
        Me.txtColB1.FractionMode = False
        Me.txtColB1.FractionType = 1
        Me.txtColB1.HankakuOnly = False
        Me.txtColB1.HighlightText = True
        Me.txtColB1.Location = New System.Drawing.Point(56, 46)
        Me.txtColB1.MaxLength = 20
        Me.txtColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB1.MustBe = False
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.ObjectJpName = ""
        Me.txtColB1.Size = New System.Drawing.Size(126, 19)
        Me.txtColB1.TabIndex = 1509
        Me.txtColB1.Tag = "txtColB"
        Me.txtColB1.Text = ""
        Me.txtColB1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColB1.ValueText = CType(0, Decimal)
        Me.txtColB1.ZenkakuOnly = False
        '
        'lblColG
        '
        Me.lblColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColG.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColG.Location = New System.Drawing.Point(684, 26)
        Me.lblColG.Name = "lblColG"
        Me.lblColG.Size = New System.Drawing.Size(116, 21)
        Me.lblColG.TabIndex = 1551
        Me.lblColG.Text = "納入受入判定"
        Me.lblColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColF
        '
        Me.lblColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColF.Location = New System.Drawing.Point(550, 26)
        Me.lblColF.Name = "lblColF"
        Me.lblColF.Size = New System.Drawing.Size(136, 21)
        Me.lblColF.TabIndex = 1538
        Me.lblColF.Text = "ASNデータ有無区分"
        Me.lblColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColE
        '
        Me.lblColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColE.Location = New System.Drawing.Point(426, 26)
        Me.lblColE.Name = "lblColE"
        Me.lblColE.Size = New System.Drawing.Size(126, 21)
        Me.lblColE.TabIndex = 1528
        Me.lblColE.Text = "納品日"
        Me.lblColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColD
        '
        Me.lblColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColD.Location = New System.Drawing.Point(332, 26)
        Me.lblColD.Name = "lblColD"
        Me.lblColD.Size = New System.Drawing.Size(95, 21)
        Me.lblColD.TabIndex = 1527
        Me.lblColD.Text = "伝票番号"
        Me.lblColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColC
        '
        Me.lblColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColC.Location = New System.Drawing.Point(180, 26)
        Me.lblColC.Name = "lblColC"
        Me.lblColC.Size = New System.Drawing.Size(154, 21)
        Me.lblColC.TabIndex = 1526
        Me.lblColC.Text = "出荷元"
        Me.lblColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColB
        '
        Me.lblColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColB.Location = New System.Drawing.Point(56, 26)
        Me.lblColB.Name = "lblColB"
        Me.lblColB.Size = New System.Drawing.Size(126, 21)
        Me.lblColB.TabIndex = 1525
        Me.lblColB.Text = "受信日時"
        Me.lblColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColA
        '
        Me.lblColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColA.Location = New System.Drawing.Point(18, 26)
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Size = New System.Drawing.Size(40, 21)
        Me.lblColA.TabIndex = 1524
        Me.lblColA.Text = "詳細"
        Me.lblColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColA1
        '
        Me.txtColA1.AllowLower = False
        Me.txtColA1.AllowNumber = False
        Me.txtColA1.AllowUpper = False
        Me.txtColA1.DecimalPlace = 0
        Me.txtColA1.Enabled = False
        Me.txtColA1.FormatText = "###,###,###.##"
        Me.txtColA1.FractionMode = False
        Me.txtColA1.FractionType = 1
        Me.txtColA1.HankakuOnly = False
        Me.txtColA1.HighlightText = True
        Me.txtColA1.Location = New System.Drawing.Point(58, 46)
        Me.txtColA1.MaxLength = 20
        Me.txtColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA1.MustBe = False
        Me.txtColA1.Name = "txtColA1"
        Me.txtColA1.ObjectJpName = ""
        Me.txtColA1.Size = New System.Drawing.Size(10, 19)
        Me.txtColA1.TabIndex = 1557
        Me.txtColA1.TabStop = False
        Me.txtColA1.Tag = "txtColA"
        Me.txtColA1.Text = ""
        Me.txtColA1.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA1.ValueText = CType(0, Decimal)
        Me.txtColA1.ZenkakuOnly = False
        '
        'txtColA15
        '
        Me.txtColA15.AllowLower = False
        Me.txtColA15.AllowNumber = False
        Me.txtColA15.AllowUpper = False
        Me.txtColA15.DecimalPlace = 0
        Me.txtColA15.Enabled = False
        Me.txtColA15.FormatText = "###,###,###.##"
        Me.txtColA15.FractionMode = False
        Me.txtColA15.FractionType = 1
        Me.txtColA15.HankakuOnly = False
        Me.txtColA15.HighlightText = True
        Me.txtColA15.Location = New System.Drawing.Point(58, 282)
        Me.txtColA15.MaxLength = 20
        Me.txtColA15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA15.MustBe = False
        Me.txtColA15.Name = "txtColA15"
        Me.txtColA15.ObjectJpName = ""
        Me.txtColA15.Size = New System.Drawing.Size(10, 19)
        Me.txtColA15.TabIndex = 1571
        Me.txtColA15.TabStop = False
        Me.txtColA15.Tag = "txtColA"
        Me.txtColA15.Text = ""
        Me.txtColA15.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA15.ValueText = CType(0, Decimal)
        Me.txtColA15.ZenkakuOnly = False
        '
        'txtColA14
        '
        Me.txtColA14.AllowLower = False
        Me.txtColA14.AllowNumber = False
        Me.txtColA14.AllowUpper = False
        Me.txtColA14.DecimalPlace = 0
        Me.txtColA14.Enabled = False
        Me.txtColA14.FormatText = "###,###,###.##"
        Me.txtColA14.FractionMode = False
        Me.txtColA14.FractionType = 1
        Me.txtColA14.HankakuOnly = False
        Me.txtColA14.HighlightText = True
        Me.txtColA14.Location = New System.Drawing.Point(58, 264)
        Me.txtColA14.MaxLength = 20
        Me.txtColA14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA14.MustBe = False
        Me.txtColA14.Name = "txtColA14"
        Me.txtColA14.ObjectJpName = ""
        Me.txtColA14.Size = New System.Drawing.Size(10, 19)
        Me.txtColA14.TabIndex = 1570
        Me.txtColA14.TabStop = False
        Me.txtColA14.Tag = "txtColA"
        Me.txtColA14.Text = ""
        Me.txtColA14.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA14.ValueText = CType(0, Decimal)
        Me.txtColA14.ZenkakuOnly = False
        '
        'txtColA13
        '
        Me.txtColA13.AllowLower = False
        Me.txtColA13.AllowNumber = False
        Me.txtColA13.AllowUpper = False
        Me.txtColA13.DecimalPlace = 0
        Me.txtColA13.Enabled = False
        Me.txtColA13.FormatText = "###,###,###.##"
        Me.txtColA13.FractionMode = False
        Me.txtColA13.FractionType = 1
        Me.txtColA13.HankakuOnly = False
        Me.txtColA13.HighlightText = True
        Me.txtColA13.Location = New System.Drawing.Point(58, 248)
        Me.txtColA13.MaxLength = 20
        Me.txtColA13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA13.MustBe = False
        Me.txtColA13.Name = "txtColA13"
        Me.txtColA13.ObjectJpName = ""
        Me.txtColA13.Size = New System.Drawing.Size(10, 19)
        Me.txtColA13.TabIndex = 1569
        Me.txtColA13.TabStop = False
        Me.txtColA13.Tag = "txtColA"
        Me.txtColA13.Text = ""
        Me.txtColA13.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA13.ValueText = CType(0, Decimal)
        Me.txtColA13.ZenkakuOnly = False
        '
        'txtColA12
        '
        Me.txtColA12.AllowLower = False
        Me.txtColA12.AllowNumber = False
        Me.txtColA12.AllowUpper = False
        Me.txtColA12.DecimalPlace = 0
        Me.txtColA12.Enabled = False
        Me.txtColA12.FormatText = "###,###,###.##"
        Me.txtColA12.FractionMode = False
        Me.txtColA12.FractionType = 1
        Me.txtColA12.HankakuOnly = False
        Me.txtColA12.HighlightText = True
        Me.txtColA12.Location = New System.Drawing.Point(58, 230)
        Me.txtColA12.MaxLength = 20
        Me.txtColA12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA12.MustBe = False
        Me.txtColA12.Name = "txtColA12"
        Me.txtColA12.ObjectJpName = ""
        Me.txtColA12.Size = New System.Drawing.Size(10, 19)
        Me.txtColA12.TabIndex = 1568
        Me.txtColA12.TabStop = False
        Me.txtColA12.Tag = "txtColA"
        Me.txtColA12.Text = ""
        Me.txtColA12.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA12.ValueText = CType(0, Decimal)
        Me.txtColA12.ZenkakuOnly = False
        '
        'txtColA11
        '
        Me.txtColA11.AllowLower = False
        Me.txtColA11.AllowNumber = False
        Me.txtColA11.AllowUpper = False
        Me.txtColA11.DecimalPlace = 0
        Me.txtColA11.Enabled = False
        Me.txtColA11.FormatText = "###,###,###.##"
        Me.txtColA11.FractionMode = False
        Me.txtColA11.FractionType = 1
        Me.txtColA11.HankakuOnly = False
        Me.txtColA11.HighlightText = True
        Me.txtColA11.Location = New System.Drawing.Point(58, 214)
        Me.txtColA11.MaxLength = 20
        Me.txtColA11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA11.MustBe = False
        Me.txtColA11.Name = "txtColA11"
        Me.txtColA11.ObjectJpName = ""
        Me.txtColA11.Size = New System.Drawing.Size(10, 19)
        Me.txtColA11.TabIndex = 1567
        Me.txtColA11.TabStop = False
        Me.txtColA11.Tag = "txtColA"
        Me.txtColA11.Text = ""
        Me.txtColA11.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA11.ValueText = CType(0, Decimal)
        Me.txtColA11.ZenkakuOnly = False
        '
        'txtColA10
        '
        Me.txtColA10.AllowLower = False
        Me.txtColA10.AllowNumber = False
        Me.txtColA10.AllowUpper = False
        Me.txtColA10.DecimalPlace = 0
        Me.txtColA10.Enabled = False
        Me.txtColA10.FormatText = "###,###,###.##"
        Me.txtColA10.FractionMode = False
        Me.txtColA10.FractionType = 1
        Me.txtColA10.HankakuOnly = False
        Me.txtColA10.HighlightText = True
        Me.txtColA10.Location = New System.Drawing.Point(58, 198)
        Me.txtColA10.MaxLength = 20
        Me.txtColA10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA10.MustBe = False
        Me.txtColA10.Name = "txtColA10"
        Me.txtColA10.ObjectJpName = ""
        Me.txtColA10.Size = New System.Drawing.Size(10, 19)
        Me.txtColA10.TabIndex = 1566
        Me.txtColA10.TabStop = False
        Me.txtColA10.Tag = "txtColA"
        Me.txtColA10.Text = ""
        Me.txtColA10.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA10.ValueText = CType(0, Decimal)
        Me.txtColA10.ZenkakuOnly = False
        '
        'txtColA9
        '
        Me.txtColA9.AllowLower = False
        Me.txtColA9.AllowNumber = False
        Me.txtColA9.AllowUpper = False
        Me.txtColA9.DecimalPlace = 0
        Me.txtColA9.Enabled = False
        Me.txtColA9.FormatText = "###,###,###.##"
        Me.txtColA9.FractionMode = False
        Me.txtColA9.FractionType = 1
        Me.txtColA9.HankakuOnly = False
        Me.txtColA9.HighlightText = True
        Me.txtColA9.Location = New System.Drawing.Point(58, 180)
        Me.txtColA9.MaxLength = 20
        Me.txtColA9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA9.MustBe = False
        Me.txtColA9.Name = "txtColA9"
        Me.txtColA9.ObjectJpName = ""
        Me.txtColA9.Size = New System.Drawing.Size(10, 19)
        Me.txtColA9.TabIndex = 1565
        Me.txtColA9.TabStop = False
        Me.txtColA9.Tag = "txtColA"
        Me.txtColA9.Text = ""
        Me.txtColA9.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA9.ValueText = CType(0, Decimal)
        Me.txtColA9.ZenkakuOnly = False
        '
        'txtColA8
        '
        Me.txtColA8.AllowLower = False
        Me.txtColA8.AllowNumber = False
        Me.txtColA8.AllowUpper = False
        Me.txtColA8.DecimalPlace = 0
        Me.txtColA8.Enabled = False
        Me.txtColA8.FormatText = "###,###,###.##"
        Me.txtColA8.FractionMode = False
        Me.txtColA8.FractionType = 1
        Me.txtColA8.HankakuOnly = False
        Me.txtColA8.HighlightText = True
        Me.txtColA8.Location = New System.Drawing.Point(58, 164)
        Me.txtColA8.MaxLength = 20
        Me.txtColA8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA8.MustBe = False
        Me.txtColA8.Name = "txtColA8"
        Me.txtColA8.ObjectJpName = ""
        Me.txtColA8.Size = New System.Drawing.Size(10, 19)
        Me.txtColA8.TabIndex = 1564
        Me.txtColA8.TabStop = False
        Me.txtColA8.Tag = "txtColA"
        Me.txtColA8.Text = ""
        Me.txtColA8.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA8.ValueText = CType(0, Decimal)
        Me.txtColA8.ZenkakuOnly = False
        '
        'txtColA7
        '
        Me.txtColA7.AllowLower = False
        Me.txtColA7.AllowNumber = False
        Me.txtColA7.AllowUpper = False
        Me.txtColA7.DecimalPlace = 0
        Me.txtColA7.Enabled = False
        Me.txtColA7.FormatText = "###,###,###.##"
        Me.txtColA7.FractionMode = False
        Me.txtColA7.FractionType = 1
        Me.txtColA7.HankakuOnly = False
        Me.txtColA7.HighlightText = True
        Me.txtColA7.Location = New System.Drawing.Point(58, 148)
        Me.txtColA7.MaxLength = 20
        Me.txtColA7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA7.MustBe = False
        Me.txtColA7.Name = "txtColA7"
        Me.txtColA7.ObjectJpName = ""
        Me.txtColA7.Size = New System.Drawing.Size(10, 19)
        Me.txtColA7.TabIndex = 1563
        Me.txtColA7.TabStop = False
        Me.txtColA7.Tag = "txtColA"
        Me.txtColA7.Text = ""
        Me.txtColA7.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA7.ValueText = CType(0, Decimal)
        Me.txtColA7.ZenkakuOnly = False
        '
        'txtColA6
        '
        Me.txtColA6.AllowLower = False
        Me.txtColA6.AllowNumber = False
        Me.txtColA6.AllowUpper = False
        Me.txtColA6.DecimalPlace = 0
        Me.txtColA6.Enabled = False
        Me.txtColA6.FormatText = "###,###,###.##"
        Me.txtColA6.FractionMode = False
        Me.txtColA6.FractionType = 1
        Me.txtColA6.HankakuOnly = False
        Me.txtColA6.HighlightText = True
        Me.txtColA6.Location = New System.Drawing.Point(58, 130)
        Me.txtColA6.MaxLength = 20
        Me.txtColA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA6.MustBe = False
        Me.txtColA6.Name = "txtColA6"
        Me.txtColA6.ObjectJpName = ""
        Me.txtColA6.Size = New System.Drawing.Size(10, 19)
        Me.txtColA6.TabIndex = 1562
        Me.txtColA6.TabStop = False
        Me.txtColA6.Tag = "txtColA"
        Me.txtColA6.Text = ""
        Me.txtColA6.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA6.ValueText = CType(0, Decimal)
        Me.txtColA6.ZenkakuOnly = False
        '
        'txtColA5
        '
        Me.txtColA5.AllowLower = False
        Me.txtColA5.AllowNumber = False
        Me.txtColA5.AllowUpper = False
        Me.txtColA5.DecimalPlace = 0
        Me.txtColA5.Enabled = False
        Me.txtColA5.FormatText = "###,###,###.##"
        Me.txtColA5.FractionMode = False
        Me.txtColA5.FractionType = 1
        Me.txtColA5.HankakuOnly = False
        Me.txtColA5.HighlightText = True
        Me.txtColA5.Location = New System.Drawing.Point(58, 114)
        Me.txtColA5.MaxLength = 20
        Me.txtColA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA5.MustBe = False
        Me.txtColA5.Name = "txtColA5"
        Me.txtColA5.ObjectJpName = ""
        Me.txtColA5.Size = New System.Drawing.Size(10, 19)
        Me.txtColA5.TabIndex = 1561
        Me.txtColA5.TabStop = False
        Me.txtColA5.Tag = "txtColA"
        Me.txtColA5.Text = ""
        Me.txtColA5.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA5.ValueText = CType(0, Decimal)
        Me.txtColA5.ZenkakuOnly = False
        '
        'txtColA4
        '
        Me.txtColA4.AllowLower = False
        Me.txtColA4.AllowNumber = False
        Me.txtColA4.AllowUpper = False
        Me.txtColA4.DecimalPlace = 0
        Me.txtColA4.Enabled = False
        Me.txtColA4.FormatText = "###,###,###.##"
        Me.txtColA4.FractionMode = False
        Me.txtColA4.FractionType = 1
        Me.txtColA4.HankakuOnly = False
        Me.txtColA4.HighlightText = True
        Me.txtColA4.Location = New System.Drawing.Point(58, 96)
        Me.txtColA4.MaxLength = 20
        Me.txtColA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA4.MustBe = False
        Me.txtColA4.Name = "txtColA4"
        Me.txtColA4.ObjectJpName = ""
        Me.txtColA4.Size = New System.Drawing.Size(10, 19)
        Me.txtColA4.TabIndex = 1560
        Me.txtColA4.TabStop = False
        Me.txtColA4.Tag = "txtColA"
        Me.txtColA4.Text = ""
        Me.txtColA4.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA4.ValueText = CType(0, Decimal)
        Me.txtColA4.ZenkakuOnly = False
        '
        'txtColA2
        '
        Me.txtColA2.AllowLower = False
        Me.txtColA2.AllowNumber = False
        Me.txtColA2.AllowUpper = False
        Me.txtColA2.DecimalPlace = 0
        Me.txtColA2.Enabled = False
        Me.txtColA2.FormatText = "###,###,###.##"
        Me.txtColA2.FractionMode = False
        Me.txtColA2.FractionType = 1
        Me.txtColA2.HankakuOnly = False
        Me.txtColA2.HighlightText = True
        Me.txtColA2.Location = New System.Drawing.Point(58, 64)
        Me.txtColA2.MaxLength = 20
        Me.txtColA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA2.MustBe = False
        Me.txtColA2.Name = "txtColA2"
        Me.txtColA2.ObjectJpName = ""
        Me.txtColA2.Size = New System.Drawing.Size(10, 19)
        Me.txtColA2.TabIndex = 1558
        Me.txtColA2.TabStop = False
        Me.txtColA2.Tag = "txtColA"
        Me.txtColA2.Text = ""
        Me.txtColA2.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA2.ValueText = CType(0, Decimal)
        Me.txtColA2.ZenkakuOnly = False
        '
        'txtColA3
        '
        Me.txtColA3.AllowLower = False
        Me.txtColA3.AllowNumber = False
        Me.txtColA3.AllowUpper = False
        Me.txtColA3.DecimalPlace = 0
        Me.txtColA3.Enabled = False
        Me.txtColA3.FormatText = "###,###,###.##"
        Me.txtColA3.FractionMode = False
        Me.txtColA3.FractionType = 1
        Me.txtColA3.HankakuOnly = False
        Me.txtColA3.HighlightText = True
        Me.txtColA3.Location = New System.Drawing.Point(58, 80)
        Me.txtColA3.MaxLength = 20
        Me.txtColA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA3.MustBe = False
        Me.txtColA3.Name = "txtColA3"
        Me.txtColA3.ObjectJpName = ""
        Me.txtColA3.Size = New System.Drawing.Size(10, 19)
        Me.txtColA3.TabIndex = 1559
        Me.txtColA3.TabStop = False
        Me.txtColA3.Tag = "txtColA"
        Me.txtColA3.Text = ""
        Me.txtColA3.TextMode = WeldeVio.IT2EXCtextBox.Text_Mode.Text_Mode_Standard
        Me.txtColA3.ValueText = CType(0, Decimal)
        Me.txtColA3.ZenkakuOnly = False
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(912, 0)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(40, 55)
        Me.ctlToolBer_Exit.TabIndex = 21
        Me.ctlToolBer_Exit.TabStop = True
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'FrmInspectList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(966, 564)
        Me.Controls.Add(Me.ctlGamen)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmInspectList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "検品受領一覧"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpWhereAdd.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7CommFileSettings
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7CommFileSettings))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gpFileInfo = New System.Windows.Forms.GroupBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.chkCharaCode = New System.Windows.Forms.CheckBox()
        Me.grpCharaCode = New System.Windows.Forms.GroupBox()
        Me.cboCharaCode = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblCharaCode = New System.Windows.Forms.Label()
        Me.chkFileOutputInfo = New System.Windows.Forms.CheckBox()
        Me.grpFileOutputInfo = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.txtFileOutputInfo2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblFileOutputInfo2 = New System.Windows.Forms.Label()
        Me.txtFileOutputInfo1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblFileOutputInfo1 = New System.Windows.Forms.Label()
        Me.txtContent4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblContent4 = New System.Windows.Forms.Label()
        Me.txtContent3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblContent3 = New System.Windows.Forms.Label()
        Me.lblContent2 = New System.Windows.Forms.Label()
        Me.cboContent2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblContent1 = New System.Windows.Forms.Label()
        Me.txtContent1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.GcMultiRow1 = New GarleDex.IT2EXECMultiRow.GcMultiRow()
        Me.DataSet1 = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.DataColumn10 = New System.Data.DataColumn()
        Me.DataColumn11 = New System.Data.DataColumn()
        Me.DataColumn12 = New System.Data.DataColumn()
        Me.DataColumn13 = New System.Data.DataColumn()
        Me.DataColumn14 = New System.Data.DataColumn()
        Me.DataColumn15 = New System.Data.DataColumn()
        Me.DataColumn16 = New System.Data.DataColumn()
        Me.DataColumn17 = New System.Data.DataColumn()
        Me.DataColumn18 = New System.Data.DataColumn()
        Me.DataColumn19 = New System.Data.DataColumn()
        Me.DataColumn20 = New System.Data.DataColumn()
        Me.DataColumn21 = New System.Data.DataColumn()
        Me.DataColumn22 = New System.Data.DataColumn()
        Me.DataColumn23 = New System.Data.DataColumn()
        Me.DataColumn24 = New System.Data.DataColumn()
        Me.DataColumn25 = New System.Data.DataColumn()
        Me.DataColumn26 = New System.Data.DataColumn()
        Me.DataColumn27 = New System.Data.DataColumn()
        Me.DataColumn28 = New System.Data.DataColumn()
        Me.DataColumn29 = New System.Data.DataColumn()
        Me.DataColumn30 = New System.Data.DataColumn()
        Me.DataColumn31 = New System.Data.DataColumn()
        Me.MrTmpl_DataTypeList1 = New NorlaTix.mrTmpl_DataTypeList()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.btnOption = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.gpFileInfo.SuspendLayout()
        Me.grpCharaCode.SuspendLayout()
        Me.grpFileOutputInfo.SuspendLayout()
        CType(Me.GcMultiRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.gpFileInfo)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Controls.Add(Me.GcMultiRow1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(713, 686)
        Me.Panel1.TabIndex = 0
        '
        'gpFileInfo
        '
        Me.gpFileInfo.Controls.Add(Me.btnOption)
        Me.gpFileInfo.Controls.Add(Me.btnCancel)
        Me.gpFileInfo.Controls.Add(Me.btnSave)
        Me.gpFileInfo.Controls.Add(Me.chkCharaCode)
        Me.gpFileInfo.Controls.Add(Me.grpCharaCode)
        Me.gpFileInfo.Controls.Add(Me.chkFileOutputInfo)
        Me.gpFileInfo.Controls.Add(Me.grpFileOutputInfo)
        Me.gpFileInfo.Controls.Add(Me.txtContent4)
        Me.gpFileInfo.Controls.Add(Me.lblContent4)
        Me.gpFileInfo.Controls.Add(Me.txtContent3)
        Me.gpFileInfo.Controls.Add(Me.lblContent3)
        Me.gpFileInfo.Controls.Add(Me.lblContent2)
        Me.gpFileInfo.Controls.Add(Me.cboContent2)
        Me.gpFileInfo.Controls.Add(Me.lblContent1)
        Me.gpFileInfo.Controls.Add(Me.txtContent1)
        Me.gpFileInfo.Location = New System.Drawing.Point(29, 234)
        Me.gpFileInfo.Name = "gpFileInfo"
        Me.gpFileInfo.Size = New System.Drawing.Size(615, 408)
        Me.gpFileInfo.TabIndex = 6
        Me.gpFileInfo.TabStop = False
        Me.gpFileInfo.Text = "通信ファイル情報"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(447, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(153, 31)
        Me.btnCancel.TabIndex = 267
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(288, 360)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(153, 31)
        Me.btnSave.TabIndex = 266
        Me.btnSave.Text = "保　存"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'chkCharaCode
        '
        Me.chkCharaCode.AutoSize = True
        Me.chkCharaCode.Location = New System.Drawing.Point(28, 275)
        Me.chkCharaCode.Name = "chkCharaCode"
        Me.chkCharaCode.Size = New System.Drawing.Size(99, 16)
        Me.chkCharaCode.TabIndex = 264
        Me.chkCharaCode.Text = "文字コード変換"
        Me.chkCharaCode.UseVisualStyleBackColor = True
        '
        'grpCharaCode
        '
        Me.grpCharaCode.Controls.Add(Me.cboCharaCode)
        Me.grpCharaCode.Controls.Add(Me.lblCharaCode)
        Me.grpCharaCode.Location = New System.Drawing.Point(19, 277)
        Me.grpCharaCode.Name = "grpCharaCode"
        Me.grpCharaCode.Size = New System.Drawing.Size(581, 70)
        Me.grpCharaCode.TabIndex = 265
        Me.grpCharaCode.TabStop = False
        '
        'cboCharaCode
        '
        Me.cboCharaCode.AllowLower = False
        Me.cboCharaCode.AllowNumber = False
        Me.cboCharaCode.AllowUpper = False
        Me.cboCharaCode.BackColorSet = ""
        Me.cboCharaCode.DecimalPlace = 0
        Me.cboCharaCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharaCode.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboCharaCode.FormatText = "######"
        Me.cboCharaCode.Fraction_Mode = False
        Me.cboCharaCode.FractionType = 1
        Me.cboCharaCode.HankakuOnly = False
        Me.cboCharaCode.HighlightText = True
        Me.cboCharaCode.Location = New System.Drawing.Point(115, 29)
        Me.cboCharaCode.MaxDropDownItems = 50
        Me.cboCharaCode.MaxLength = 50
        Me.cboCharaCode.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboCharaCode.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboCharaCode.MustBe = False
        Me.cboCharaCode.Name = "cboCharaCode"
        Me.cboCharaCode.ObjectJpName = ""
        Me.cboCharaCode.PressSearchMode = CType(0, Short)
        Me.cboCharaCode.Size = New System.Drawing.Size(272, 20)
        Me.cboCharaCode.SplitChr = ":"
        Me.cboCharaCode.SplitMode = 0
        Me.cboCharaCode.TabIndex = 266
        Me.cboCharaCode.TextMode = 0
        Me.cboCharaCode.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboCharaCode.ZenkakuOnly = False
        '
        'lblCharaCode
        '
        Me.lblCharaCode.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCharaCode.Location = New System.Drawing.Point(17, 29)
        Me.lblCharaCode.Name = "lblCharaCode"
        Me.lblCharaCode.Size = New System.Drawing.Size(92, 19)
        Me.lblCharaCode.TabIndex = 265
        Me.lblCharaCode.Text = "変換文字コード"
        Me.lblCharaCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFileOutputInfo
        '
        Me.chkFileOutputInfo.AutoSize = True
        Me.chkFileOutputInfo.Location = New System.Drawing.Point(28, 122)
        Me.chkFileOutputInfo.Name = "chkFileOutputInfo"
        Me.chkFileOutputInfo.Size = New System.Drawing.Size(118, 16)
        Me.chkFileOutputInfo.TabIndex = 262
        Me.chkFileOutputInfo.Text = "受信時ファイル出力"
        Me.chkFileOutputInfo.UseVisualStyleBackColor = True
        '
        'grpFileOutputInfo
        '
        Me.grpFileOutputInfo.Controls.Add(Me.Label1)
        Me.grpFileOutputInfo.Controls.Add(Me.LinkLabel1)
        Me.grpFileOutputInfo.Controls.Add(Me.txtFileOutputInfo2)
        Me.grpFileOutputInfo.Controls.Add(Me.lblFileOutputInfo2)
        Me.grpFileOutputInfo.Controls.Add(Me.txtFileOutputInfo1)
        Me.grpFileOutputInfo.Controls.Add(Me.lblFileOutputInfo1)
        Me.grpFileOutputInfo.Location = New System.Drawing.Point(19, 123)
        Me.grpFileOutputInfo.Name = "grpFileOutputInfo"
        Me.grpFileOutputInfo.Size = New System.Drawing.Size(581, 143)
        Me.grpFileOutputInfo.TabIndex = 263
        Me.grpFileOutputInfo.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(113, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(462, 56)
        Me.Label1.TabIndex = 268
        Me.Label1.Text = "※既に出力フォルダに同じ名称のファイルが存在する場合、出力ファイルは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　「ファイル名＋連番（＋拡張子）」となります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　　【例】 出力ファイル名が""FILE.dat""で既に出力フォルダに""FILE.dat""が存在する場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　　　　   出力されるファイルは""FILE1.dat""となります。"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(519, 28)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 16)
        Me.LinkLabel1.TabIndex = 267
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'txtFileOutputInfo2
        '
        Me.txtFileOutputInfo2.AllowLower = False
        Me.txtFileOutputInfo2.AllowNumber = False
        Me.txtFileOutputInfo2.AllowUpper = False
        Me.txtFileOutputInfo2.BackColorSet = ""
        Me.txtFileOutputInfo2.DecimalPlace = 0
        Me.txtFileOutputInfo2.FormatText = "###,###.#"
        Me.txtFileOutputInfo2.FractionMode = False
        Me.txtFileOutputInfo2.FractionType = 1
        Me.txtFileOutputInfo2.HankakuOnly = False
        Me.txtFileOutputInfo2.HighlightText = True
        Me.txtFileOutputInfo2.Location = New System.Drawing.Point(114, 58)
        Me.txtFileOutputInfo2.MaxLength = 20
        Me.txtFileOutputInfo2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtFileOutputInfo2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtFileOutputInfo2.MustBe = False
        Me.txtFileOutputInfo2.Name = "txtFileOutputInfo2"
        Me.txtFileOutputInfo2.ObjectJpName = ""
        Me.txtFileOutputInfo2.Size = New System.Drawing.Size(191, 19)
        Me.txtFileOutputInfo2.TabIndex = 266
        Me.txtFileOutputInfo2.TextMode = 0
        Me.txtFileOutputInfo2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFileOutputInfo2.ZenkakuOnly = False
        '
        'lblFileOutputInfo2
        '
        Me.lblFileOutputInfo2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFileOutputInfo2.Location = New System.Drawing.Point(17, 58)
        Me.lblFileOutputInfo2.Name = "lblFileOutputInfo2"
        Me.lblFileOutputInfo2.Size = New System.Drawing.Size(92, 19)
        Me.lblFileOutputInfo2.TabIndex = 265
        Me.lblFileOutputInfo2.Text = "出力ファイル名"
        Me.lblFileOutputInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFileOutputInfo1
        '
        Me.txtFileOutputInfo1.AllowLower = False
        Me.txtFileOutputInfo1.AllowNumber = False
        Me.txtFileOutputInfo1.AllowUpper = False
        Me.txtFileOutputInfo1.BackColorSet = ""
        Me.txtFileOutputInfo1.DecimalPlace = 0
        Me.txtFileOutputInfo1.FormatText = "###,###.#"
        Me.txtFileOutputInfo1.FractionMode = False
        Me.txtFileOutputInfo1.FractionType = 1
        Me.txtFileOutputInfo1.HankakuOnly = False
        Me.txtFileOutputInfo1.HighlightText = True
        Me.txtFileOutputInfo1.Location = New System.Drawing.Point(115, 25)
        Me.txtFileOutputInfo1.MaxLength = 20
        Me.txtFileOutputInfo1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtFileOutputInfo1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtFileOutputInfo1.MustBe = False
        Me.txtFileOutputInfo1.Name = "txtFileOutputInfo1"
        Me.txtFileOutputInfo1.ObjectJpName = ""
        Me.txtFileOutputInfo1.Size = New System.Drawing.Size(398, 19)
        Me.txtFileOutputInfo1.TabIndex = 264
        Me.txtFileOutputInfo1.TextMode = 0
        Me.txtFileOutputInfo1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFileOutputInfo1.ZenkakuOnly = False
        '
        'lblFileOutputInfo1
        '
        Me.lblFileOutputInfo1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFileOutputInfo1.Location = New System.Drawing.Point(17, 25)
        Me.lblFileOutputInfo1.Name = "lblFileOutputInfo1"
        Me.lblFileOutputInfo1.Size = New System.Drawing.Size(92, 19)
        Me.lblFileOutputInfo1.TabIndex = 264
        Me.lblFileOutputInfo1.Text = "出力フォルダ"
        Me.lblFileOutputInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtContent4
        '
        Me.txtContent4.AllowLower = False
        Me.txtContent4.AllowNumber = False
        Me.txtContent4.AllowUpper = False
        Me.txtContent4.BackColorSet = ""
        Me.txtContent4.DecimalPlace = 0
        Me.txtContent4.FormatText = "###,###.#"
        Me.txtContent4.FractionMode = False
        Me.txtContent4.FractionType = 1
        Me.txtContent4.HankakuOnly = False
        Me.txtContent4.HighlightText = True
        Me.txtContent4.Location = New System.Drawing.Point(133, 90)
        Me.txtContent4.MaxLength = 20
        Me.txtContent4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtContent4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtContent4.MustBe = False
        Me.txtContent4.Name = "txtContent4"
        Me.txtContent4.ObjectJpName = ""
        Me.txtContent4.Size = New System.Drawing.Size(191, 19)
        Me.txtContent4.TabIndex = 261
        Me.txtContent4.TextMode = 0
        Me.txtContent4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtContent4.ZenkakuOnly = False
        '
        'lblContent4
        '
        Me.lblContent4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblContent4.Location = New System.Drawing.Point(17, 90)
        Me.lblContent4.Name = "lblContent4"
        Me.lblContent4.Size = New System.Drawing.Size(92, 19)
        Me.lblContent4.TabIndex = 260
        Me.lblContent4.Text = "ドキュメント種別"
        Me.lblContent4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtContent3
        '
        Me.txtContent3.AllowLower = False
        Me.txtContent3.AllowNumber = False
        Me.txtContent3.AllowUpper = False
        Me.txtContent3.BackColorSet = ""
        Me.txtContent3.DecimalPlace = 0
        Me.txtContent3.FormatText = "###,###.#"
        Me.txtContent3.FractionMode = False
        Me.txtContent3.FractionType = 1
        Me.txtContent3.HankakuOnly = False
        Me.txtContent3.HighlightText = True
        Me.txtContent3.Location = New System.Drawing.Point(133, 60)
        Me.txtContent3.MaxLength = 20
        Me.txtContent3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtContent3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtContent3.MustBe = False
        Me.txtContent3.Name = "txtContent3"
        Me.txtContent3.ObjectJpName = ""
        Me.txtContent3.Size = New System.Drawing.Size(191, 19)
        Me.txtContent3.TabIndex = 259
        Me.txtContent3.TextMode = 0
        Me.txtContent3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtContent3.ZenkakuOnly = False
        '
        'lblContent3
        '
        Me.lblContent3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblContent3.Location = New System.Drawing.Point(17, 60)
        Me.lblContent3.Name = "lblContent3"
        Me.lblContent3.Size = New System.Drawing.Size(92, 19)
        Me.lblContent3.TabIndex = 258
        Me.lblContent3.Text = "ドキュメント形式"
        Me.lblContent3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblContent2
        '
        Me.lblContent2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblContent2.Location = New System.Drawing.Point(292, 29)
        Me.lblContent2.Name = "lblContent2"
        Me.lblContent2.Size = New System.Drawing.Size(92, 19)
        Me.lblContent2.TabIndex = 257
        Me.lblContent2.Text = "処理内容"
        Me.lblContent2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboContent2
        '
        Me.cboContent2.AllowLower = False
        Me.cboContent2.AllowNumber = False
        Me.cboContent2.AllowUpper = False
        Me.cboContent2.BackColorSet = ""
        Me.cboContent2.DecimalPlace = 0
        Me.cboContent2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContent2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboContent2.FormatText = "######"
        Me.cboContent2.Fraction_Mode = False
        Me.cboContent2.FractionType = 1
        Me.cboContent2.HankakuOnly = False
        Me.cboContent2.HighlightText = True
        Me.cboContent2.Location = New System.Drawing.Point(390, 29)
        Me.cboContent2.MaxDropDownItems = 50
        Me.cboContent2.MaxLength = 50
        Me.cboContent2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboContent2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboContent2.MustBe = False
        Me.cboContent2.Name = "cboContent2"
        Me.cboContent2.ObjectJpName = ""
        Me.cboContent2.PressSearchMode = CType(0, Short)
        Me.cboContent2.Size = New System.Drawing.Size(95, 20)
        Me.cboContent2.SplitChr = ":"
        Me.cboContent2.SplitMode = 0
        Me.cboContent2.TabIndex = 256
        Me.cboContent2.TextMode = 0
        Me.cboContent2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboContent2.ZenkakuOnly = False
        '
        'lblContent1
        '
        Me.lblContent1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblContent1.Location = New System.Drawing.Point(17, 29)
        Me.lblContent1.Name = "lblContent1"
        Me.lblContent1.Size = New System.Drawing.Size(92, 19)
        Me.lblContent1.TabIndex = 255
        Me.lblContent1.Text = "データ種名"
        Me.lblContent1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtContent1
        '
        Me.txtContent1.AllowLower = False
        Me.txtContent1.AllowNumber = False
        Me.txtContent1.AllowUpper = False
        Me.txtContent1.BackColorSet = ""
        Me.txtContent1.DecimalPlace = 0
        Me.txtContent1.FormatText = "###,###.#"
        Me.txtContent1.FractionMode = False
        Me.txtContent1.FractionType = 1
        Me.txtContent1.HankakuOnly = False
        Me.txtContent1.HighlightText = True
        Me.txtContent1.Location = New System.Drawing.Point(133, 29)
        Me.txtContent1.MaxLength = 20
        Me.txtContent1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtContent1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtContent1.MustBe = False
        Me.txtContent1.Name = "txtContent1"
        Me.txtContent1.ObjectJpName = ""
        Me.txtContent1.Size = New System.Drawing.Size(119, 19)
        Me.txtContent1.TabIndex = 254
        Me.txtContent1.TextMode = 0
        Me.txtContent1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtContent1.ZenkakuOnly = False
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(421, 188)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(153, 31)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "削　除"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(221, 188)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(153, 31)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "変　更"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(29, 188)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(153, 31)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "新　規"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'GcMultiRow1
        '
        Me.GcMultiRow1.AllowUserToAddRows = False
        Me.GcMultiRow1.AllowUserToDeleteRows = False
        Me.GcMultiRow1.AllowUserToResize = False
        Me.GcMultiRow1.AllowUserToZoom = False
        CellStyle1.BackColor = System.Drawing.Color.Khaki
        CellStyle1.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        Me.GcMultiRow1.ColumnHeadersDefaultHeaderCellStyle = CellStyle1
        Me.GcMultiRow1.DataMember = "Table1"
        Me.GcMultiRow1.DataSource = Me.DataSet1
        CellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GcMultiRow1.DefaultCellStyle = CellStyle2
        Me.GcMultiRow1.Location = New System.Drawing.Point(29, 12)
        Me.GcMultiRow1.Name = "GcMultiRow1"
        Me.GcMultiRow1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GcMultiRow1.Size = New System.Drawing.Size(600, 170)
        Me.GcMultiRow1.TabIndex = 2
        Me.GcMultiRow1.Template = Me.MrTmpl_DataTypeList1
        Me.GcMultiRow1.Text = "GcMultiRow1"
        Me.GcMultiRow1.ValidateError = False
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18, Me.DataColumn19, Me.DataColumn20, Me.DataColumn21, Me.DataColumn22, Me.DataColumn23, Me.DataColumn24, Me.DataColumn25, Me.DataColumn26, Me.DataColumn27, Me.DataColumn28, Me.DataColumn29, Me.DataColumn30, Me.DataColumn31})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "ColKey"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column1"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column2"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column3"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column4"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column5"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column6"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Column7"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Column8"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "Column9"
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "Column10"
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "Column11"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "Column12"
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "Column13"
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "Column14"
        '
        'DataColumn16
        '
        Me.DataColumn16.ColumnName = "Column15"
        '
        'DataColumn17
        '
        Me.DataColumn17.ColumnName = "Column16"
        '
        'DataColumn18
        '
        Me.DataColumn18.ColumnName = "Column17"
        '
        'DataColumn19
        '
        Me.DataColumn19.ColumnName = "Column18"
        '
        'DataColumn20
        '
        Me.DataColumn20.ColumnName = "Column19"
        '
        'DataColumn21
        '
        Me.DataColumn21.ColumnName = "Column20"
        '
        'DataColumn22
        '
        Me.DataColumn22.ColumnName = "Column21"
        '
        'DataColumn23
        '
        Me.DataColumn23.ColumnName = "Column22"
        '
        'DataColumn24
        '
        Me.DataColumn24.ColumnName = "Column23"
        '
        'DataColumn25
        '
        Me.DataColumn25.ColumnName = "Column24"
        '
        'DataColumn26
        '
        Me.DataColumn26.ColumnName = "Column25"
        '
        'DataColumn27
        '
        Me.DataColumn27.ColumnName = "Column26"
        '
        'DataColumn28
        '
        Me.DataColumn28.ColumnName = "Column27"
        '
        'DataColumn29
        '
        Me.DataColumn29.ColumnName = "Column28"
        '
        'DataColumn30
        '
        Me.DataColumn30.ColumnName = "Column29"
        '
        'DataColumn31
        '
        Me.DataColumn31.ColumnName = "Column30"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "33_保存.gif")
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
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(596, 1)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(65, 55)
        Me.ctlToolBer_Exit.TabIndex = 23
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'btnOption
        '
        Me.btnOption.Location = New System.Drawing.Point(19, 360)
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(109, 31)
        Me.btnOption.TabIndex = 268
        Me.btnOption.Text = "オプション設定"
        Me.btnOption.UseVisualStyleBackColor = True
        '
        'FrmV7CommFileSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(665, 702)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmV7CommFileSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "通信ファイル設定"
        Me.Panel1.ResumeLayout(False)
        Me.gpFileInfo.ResumeLayout(False)
        Me.gpFileInfo.PerformLayout()
        Me.grpCharaCode.ResumeLayout(False)
        Me.grpFileOutputInfo.ResumeLayout(False)
        Me.grpFileOutputInfo.PerformLayout()
        CType(Me.GcMultiRow1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents GcMultiRow1 As GarleDex.IT2EXECMultiRow.GcMultiRow
    Private WithEvents MrTmpl_DataTypeList1 As mrTmpl_DataTypeList
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents gpFileInfo As System.Windows.Forms.GroupBox
    Friend WithEvents txtContent1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkCharaCode As System.Windows.Forms.CheckBox
    Friend WithEvents grpCharaCode As System.Windows.Forms.GroupBox
    Public WithEvents cboCharaCode As WeldeVio.IT2EXCcmbBox
    Friend WithEvents lblCharaCode As System.Windows.Forms.Label
    Friend WithEvents chkFileOutputInfo As System.Windows.Forms.CheckBox
    Friend WithEvents grpFileOutputInfo As System.Windows.Forms.GroupBox
    Public WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtFileOutputInfo2 As WeldeVio.IT2EXCtextBox
    Friend WithEvents lblFileOutputInfo2 As System.Windows.Forms.Label
    Friend WithEvents txtFileOutputInfo1 As WeldeVio.IT2EXCtextBox
    Friend WithEvents lblFileOutputInfo1 As System.Windows.Forms.Label
    Friend WithEvents txtContent4 As WeldeVio.IT2EXCtextBox
    Friend WithEvents lblContent4 As System.Windows.Forms.Label
    Friend WithEvents txtContent3 As WeldeVio.IT2EXCtextBox
    Friend WithEvents lblContent3 As System.Windows.Forms.Label
    Friend WithEvents lblContent2 As System.Windows.Forms.Label
    Public WithEvents cboContent2 As WeldeVio.IT2EXCcmbBox
    Friend WithEvents lblContent1 As System.Windows.Forms.Label
    Public WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents DataColumn26 As System.Data.DataColumn
    Friend WithEvents DataColumn27 As System.Data.DataColumn
    Friend WithEvents DataColumn28 As System.Data.DataColumn
    Friend WithEvents DataColumn29 As System.Data.DataColumn
    Friend WithEvents DataColumn30 As System.Data.DataColumn
    Friend WithEvents DataColumn31 As System.Data.DataColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOption As System.Windows.Forms.Button
End Class

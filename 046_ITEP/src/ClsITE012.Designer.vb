Partial Class ClsITE012
    Inherits ITZP.ClsITZ012

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Protected WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents lbl_KEY1 As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_NM As ITYP.ClsITY011
    Friend WithEvents lbl_SHO_NM As System.Windows.Forms.Label
    Friend WithEvents lbl_SHO_IRO As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_IRO As ITYP.ClsITY011
    Friend WithEvents txt_SHO_SIZ As ITYP.ClsITY011
    Friend WithEvents lbl_SHO_SIZ As System.Windows.Forms.Label
    Friend WithEvents lbl_IRISU As System.Windows.Forms.Label
    Friend WithEvents num_IRISU As ITYP.ClsITY012
    Friend WithEvents num_GEN_TAN As ITYP.ClsITY012
    Friend WithEvents num_BAI_TAN As ITYP.ClsITY012
    Friend WithEvents lbl_GEN_TAN As System.Windows.Forms.Label
    Friend WithEvents lbl_BAI_TAN As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_KEY3 As System.Windows.Forms.Label
    Friend WithEvents lbl_KEY2 As System.Windows.Forms.Label
    Friend WithEvents cbo_KEY1 As System.Windows.Forms.ComboBox
    Friend WithEvents txt_TANI As ITYP.ClsITY011
    Friend WithEvents lbl_TANI As System.Windows.Forms.Label
    Friend WithEvents lbl_NSK_TAN As System.Windows.Forms.Label
    Friend WithEvents lbl_BAN_SU As System.Windows.Forms.Label
    Friend WithEvents lbl_DATA_KBN As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_KANA As ITYP.ClsITY011
    Friend WithEvents lbl_SHO_KANA As System.Windows.Forms.Label
    Friend WithEvents num_NSK_TAN As ITYP.ClsITY012
    Friend WithEvents num_BAN_SU As ITYP.ClsITY012
    Friend WithEvents txt_KEY2 As ITYP.ClsITY011
    Friend WithEvents txt_KEY3 As ITYP.ClsITY011
    'メモ: 以下のプロシージャは Windows Form デザイナで必要です。
    'Windows Form デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE012))
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.cbo_KEY1 = New System.Windows.Forms.ComboBox
        Me.lbl_KEY1 = New System.Windows.Forms.Label
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.txt_KEY3 = New ITYP.ClsITY011
        Me.txt_KEY2 = New ITYP.ClsITY011
        Me.lbl_DATA_KBN = New System.Windows.Forms.Label
        Me.num_BAN_SU = New ITYP.ClsITY012
        Me.lbl_BAN_SU = New System.Windows.Forms.Label
        Me.lbl_NSK_TAN = New System.Windows.Forms.Label
        Me.num_NSK_TAN = New ITYP.ClsITY012
        Me.txt_SHO_KANA = New ITYP.ClsITY011
        Me.lbl_SHO_KANA = New System.Windows.Forms.Label
        Me.lbl_KEY3 = New System.Windows.Forms.Label
        Me.lbl_KEY2 = New System.Windows.Forms.Label
        Me.txt_UPD_DT = New ITYP.ClsITY011
        Me.txt_ADD_DT = New ITYP.ClsITY011
        Me.lbl_UPD_DT = New System.Windows.Forms.Label
        Me.lbl_ADD_DT = New System.Windows.Forms.Label
        Me.lbl_BAI_TAN = New System.Windows.Forms.Label
        Me.lbl_GEN_TAN = New System.Windows.Forms.Label
        Me.num_BAI_TAN = New ITYP.ClsITY012
        Me.txt_TANI = New ITYP.ClsITY011
        Me.num_GEN_TAN = New ITYP.ClsITY012
        Me.lbl_TANI = New System.Windows.Forms.Label
        Me.num_IRISU = New ITYP.ClsITY012
        Me.lbl_IRISU = New System.Windows.Forms.Label
        Me.txt_SHO_SIZ = New ITYP.ClsITY011
        Me.lbl_SHO_SIZ = New System.Windows.Forms.Label
        Me.txt_SHO_IRO = New ITYP.ClsITY011
        Me.lbl_SHO_IRO = New System.Windows.Forms.Label
        Me.lbl_SHO_NM = New System.Windows.Forms.Label
        Me.txt_SHO_NM = New ITYP.ClsITY011
        Me.ctlKeyPanel.SuspendLayout()
        Me.ctlDataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctlKeyPanel
        '
        Me.ctlKeyPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlKeyPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlKeyPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_KEY1, Me.lbl_KEY1})
        Me.ctlKeyPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlKeyPanel.Name = "ctlKeyPanel"
        Me.ctlKeyPanel.Size = New System.Drawing.Size(394, 50)
        Me.ctlKeyPanel.TabIndex = 1
        '
        'cbo_KEY1
        '
        Me.cbo_KEY1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_KEY1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_KEY1.Location = New System.Drawing.Point(136, 8)
        Me.cbo_KEY1.MaxDropDownItems = 20
        Me.cbo_KEY1.MaxLength = 8
        Me.cbo_KEY1.Name = "cbo_KEY1"
        Me.cbo_KEY1.Size = New System.Drawing.Size(248, 23)
        Me.cbo_KEY1.TabIndex = 0
        Me.cbo_KEY1.Text = "ComboBox1"
        '
        'lbl_KEY1
        '
        Me.lbl_KEY1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY1.Location = New System.Drawing.Point(8, 8)
        Me.lbl_KEY1.Name = "lbl_KEY1"
        Me.lbl_KEY1.Size = New System.Drawing.Size(128, 24)
        Me.lbl_KEY1.TabIndex = 0
        Me.lbl_KEY1.Text = "日生協商品コード"
        '
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.txt_KEY3, Me.txt_KEY2, Me.lbl_DATA_KBN, Me.num_BAN_SU, Me.lbl_BAN_SU, Me.lbl_NSK_TAN, Me.num_NSK_TAN, Me.txt_SHO_KANA, Me.lbl_SHO_KANA, Me.lbl_KEY3, Me.lbl_KEY2, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.lbl_BAI_TAN, Me.lbl_GEN_TAN, Me.num_BAI_TAN, Me.txt_TANI, Me.num_GEN_TAN, Me.lbl_TANI, Me.num_IRISU, Me.lbl_IRISU, Me.txt_SHO_SIZ, Me.lbl_SHO_SIZ, Me.txt_SHO_IRO, Me.lbl_SHO_IRO, Me.lbl_SHO_NM, Me.txt_SHO_NM})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 103)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 472)
        Me.ctlDataPanel.TabIndex = 2
        '
        'txt_KEY3
        '
        Me.txt_KEY3.AllowLower = False
        Me.txt_KEY3.AllowNumber = False
        Me.txt_KEY3.AllowUpper = False
        Me.txt_KEY3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_KEY3.HankakuOnly = True
        Me.txt_KEY3.HighlightText = True
        Me.txt_KEY3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_KEY3.Location = New System.Drawing.Point(136, 72)
        Me.txt_KEY3.MaxLength = 16
        Me.txt_KEY3.Name = "txt_KEY3"
        Me.txt_KEY3.Size = New System.Drawing.Size(232, 22)
        Me.txt_KEY3.TabIndex = 2
        Me.txt_KEY3.Text = ""
        Me.txt_KEY3.ZenkakuOnly = False
        '
        'txt_KEY2
        '
        Me.txt_KEY2.AllowLower = False
        Me.txt_KEY2.AllowNumber = False
        Me.txt_KEY2.AllowUpper = False
        Me.txt_KEY2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_KEY2.HankakuOnly = True
        Me.txt_KEY2.HighlightText = True
        Me.txt_KEY2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_KEY2.Location = New System.Drawing.Point(136, 40)
        Me.txt_KEY2.MaxLength = 13
        Me.txt_KEY2.Name = "txt_KEY2"
        Me.txt_KEY2.Size = New System.Drawing.Size(232, 22)
        Me.txt_KEY2.TabIndex = 1
        Me.txt_KEY2.Text = ""
        Me.txt_KEY2.ZenkakuOnly = False
        '
        'lbl_DATA_KBN
        '
        Me.lbl_DATA_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_KBN.Location = New System.Drawing.Point(8, 8)
        Me.lbl_DATA_KBN.Name = "lbl_DATA_KBN"
        Me.lbl_DATA_KBN.Size = New System.Drawing.Size(144, 24)
        Me.lbl_DATA_KBN.TabIndex = 36
        Me.lbl_DATA_KBN.Text = "【商品マスタ情報】"
        '
        'num_BAN_SU
        '
        Me.num_BAN_SU.DecimalPlace = 0
        Me.num_BAN_SU.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_BAN_SU.FormatText = Nothing
        Me.num_BAN_SU.HighlightText = True
        Me.num_BAN_SU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_BAN_SU.Location = New System.Drawing.Point(136, 352)
        Me.num_BAN_SU.MaxLength = 2
        Me.num_BAN_SU.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_BAN_SU.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_BAN_SU.Name = "num_BAN_SU"
        Me.num_BAN_SU.Size = New System.Drawing.Size(72, 22)
        Me.num_BAN_SU.TabIndex = 12
        Me.num_BAN_SU.Text = "0"
        Me.num_BAN_SU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_BAN_SU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_BAN_SU
        '
        Me.lbl_BAN_SU.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BAN_SU.Location = New System.Drawing.Point(8, 352)
        Me.lbl_BAN_SU.Name = "lbl_BAN_SU"
        Me.lbl_BAN_SU.Size = New System.Drawing.Size(96, 24)
        Me.lbl_BAN_SU.TabIndex = 31
        Me.lbl_BAN_SU.Text = "バンドル数"
        '
        'lbl_NSK_TAN
        '
        Me.lbl_NSK_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_NSK_TAN.Location = New System.Drawing.Point(8, 256)
        Me.lbl_NSK_TAN.Name = "lbl_NSK_TAN"
        Me.lbl_NSK_TAN.Size = New System.Drawing.Size(120, 24)
        Me.lbl_NSK_TAN.TabIndex = 29
        Me.lbl_NSK_TAN.Text = "日生協原単価"
        '
        'num_NSK_TAN
        '
        Me.num_NSK_TAN.DecimalPlace = 2
        Me.num_NSK_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_NSK_TAN.FormatText = "#,##0.##"
        Me.num_NSK_TAN.HighlightText = True
        Me.num_NSK_TAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_NSK_TAN.Location = New System.Drawing.Point(136, 256)
        Me.num_NSK_TAN.MaxLength = 12
        Me.num_NSK_TAN.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.num_NSK_TAN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_NSK_TAN.Name = "num_NSK_TAN"
        Me.num_NSK_TAN.Size = New System.Drawing.Size(128, 22)
        Me.num_NSK_TAN.TabIndex = 9
        Me.num_NSK_TAN.Text = "0"
        Me.num_NSK_TAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_NSK_TAN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txt_SHO_KANA
        '
        Me.txt_SHO_KANA.AllowLower = False
        Me.txt_SHO_KANA.AllowNumber = False
        Me.txt_SHO_KANA.AllowUpper = False
        Me.txt_SHO_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_KANA.HankakuOnly = True
        Me.txt_SHO_KANA.HighlightText = True
        Me.txt_SHO_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_SHO_KANA.Location = New System.Drawing.Point(136, 112)
        Me.txt_SHO_KANA.MaxLength = 25
        Me.txt_SHO_KANA.Name = "txt_SHO_KANA"
        Me.txt_SHO_KANA.Size = New System.Drawing.Size(232, 22)
        Me.txt_SHO_KANA.TabIndex = 3
        Me.txt_SHO_KANA.Text = "ああああああああああああああああああああ"
        Me.txt_SHO_KANA.ZenkakuOnly = False
        '
        'lbl_SHO_KANA
        '
        Me.lbl_SHO_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_KANA.Location = New System.Drawing.Point(8, 112)
        Me.lbl_SHO_KANA.Name = "lbl_SHO_KANA"
        Me.lbl_SHO_KANA.Size = New System.Drawing.Size(80, 16)
        Me.lbl_SHO_KANA.TabIndex = 26
        Me.lbl_SHO_KANA.Text = "品名・規格"
        '
        'lbl_KEY3
        '
        Me.lbl_KEY3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY3.Location = New System.Drawing.Point(8, 72)
        Me.lbl_KEY3.Name = "lbl_KEY3"
        Me.lbl_KEY3.Size = New System.Drawing.Size(112, 24)
        Me.lbl_KEY3.TabIndex = 25
        Me.lbl_KEY3.Text = "商品JANコード"
        '
        'lbl_KEY2
        '
        Me.lbl_KEY2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY2.Location = New System.Drawing.Point(8, 40)
        Me.lbl_KEY2.Name = "lbl_KEY2"
        Me.lbl_KEY2.Size = New System.Drawing.Size(120, 24)
        Me.lbl_KEY2.TabIndex = 24
        Me.lbl_KEY2.Text = "取引先商品コード"
        '
        'txt_UPD_DT
        '
        Me.txt_UPD_DT.AllowLower = False
        Me.txt_UPD_DT.AllowNumber = False
        Me.txt_UPD_DT.AllowUpper = False
        Me.txt_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_UPD_DT.HankakuOnly = False
        Me.txt_UPD_DT.HighlightText = True
        Me.txt_UPD_DT.Location = New System.Drawing.Point(160, 424)
        Me.txt_UPD_DT.MaxLength = 30
        Me.txt_UPD_DT.Name = "txt_UPD_DT"
        Me.txt_UPD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_UPD_DT.TabIndex = 14
        Me.txt_UPD_DT.Text = "yyyy:mm:dd hh:mm"
        Me.txt_UPD_DT.ZenkakuOnly = False
        '
        'txt_ADD_DT
        '
        Me.txt_ADD_DT.AllowLower = False
        Me.txt_ADD_DT.AllowNumber = False
        Me.txt_ADD_DT.AllowUpper = False
        Me.txt_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ADD_DT.HankakuOnly = False
        Me.txt_ADD_DT.HighlightText = True
        Me.txt_ADD_DT.Location = New System.Drawing.Point(160, 392)
        Me.txt_ADD_DT.MaxLength = 30
        Me.txt_ADD_DT.Name = "txt_ADD_DT"
        Me.txt_ADD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_ADD_DT.TabIndex = 13
        Me.txt_ADD_DT.Text = "yyyy:mm:dd hh:mm"
        Me.txt_ADD_DT.ZenkakuOnly = False
        '
        'lbl_UPD_DT
        '
        Me.lbl_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_UPD_DT.Location = New System.Drawing.Point(64, 424)
        Me.lbl_UPD_DT.Name = "lbl_UPD_DT"
        Me.lbl_UPD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_UPD_DT.TabIndex = 23
        Me.lbl_UPD_DT.Text = "更新日時"
        '
        'lbl_ADD_DT
        '
        Me.lbl_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD_DT.Location = New System.Drawing.Point(64, 392)
        Me.lbl_ADD_DT.Name = "lbl_ADD_DT"
        Me.lbl_ADD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD_DT.TabIndex = 22
        Me.lbl_ADD_DT.Text = "登録日時"
        '
        'lbl_BAI_TAN
        '
        Me.lbl_BAI_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BAI_TAN.Location = New System.Drawing.Point(8, 320)
        Me.lbl_BAI_TAN.Name = "lbl_BAI_TAN"
        Me.lbl_BAI_TAN.Size = New System.Drawing.Size(96, 24)
        Me.lbl_BAI_TAN.TabIndex = 20
        Me.lbl_BAI_TAN.Text = "売単価"
        '
        'lbl_GEN_TAN
        '
        Me.lbl_GEN_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_GEN_TAN.Location = New System.Drawing.Point(8, 288)
        Me.lbl_GEN_TAN.Name = "lbl_GEN_TAN"
        Me.lbl_GEN_TAN.Size = New System.Drawing.Size(96, 24)
        Me.lbl_GEN_TAN.TabIndex = 19
        Me.lbl_GEN_TAN.Text = "原価単価"
        '
        'num_BAI_TAN
        '
        Me.num_BAI_TAN.DecimalPlace = 0
        Me.num_BAI_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_BAI_TAN.FormatText = "#,##0"
        Me.num_BAI_TAN.HighlightText = True
        Me.num_BAI_TAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_BAI_TAN.Location = New System.Drawing.Point(136, 320)
        Me.num_BAI_TAN.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.num_BAI_TAN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_BAI_TAN.Name = "num_BAI_TAN"
        Me.num_BAI_TAN.Size = New System.Drawing.Size(128, 22)
        Me.num_BAI_TAN.TabIndex = 11
        Me.num_BAI_TAN.Text = "0"
        Me.num_BAI_TAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_BAI_TAN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txt_TANI
        '
        Me.txt_TANI.AllowLower = False
        Me.txt_TANI.AllowNumber = False
        Me.txt_TANI.AllowUpper = False
        Me.txt_TANI.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TANI.HankakuOnly = True
        Me.txt_TANI.HighlightText = True
        Me.txt_TANI.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_TANI.Location = New System.Drawing.Point(304, 224)
        Me.txt_TANI.MaxLength = 1
        Me.txt_TANI.Name = "txt_TANI"
        Me.txt_TANI.Size = New System.Drawing.Size(72, 22)
        Me.txt_TANI.TabIndex = 8
        Me.txt_TANI.Text = "0"
        Me.txt_TANI.ZenkakuOnly = False
        '
        'num_GEN_TAN
        '
        Me.num_GEN_TAN.DecimalPlace = 2
        Me.num_GEN_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_GEN_TAN.FormatText = "#,##0.##"
        Me.num_GEN_TAN.HighlightText = True
        Me.num_GEN_TAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_GEN_TAN.Location = New System.Drawing.Point(136, 288)
        Me.num_GEN_TAN.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.num_GEN_TAN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_GEN_TAN.Name = "num_GEN_TAN"
        Me.num_GEN_TAN.Size = New System.Drawing.Size(128, 22)
        Me.num_GEN_TAN.TabIndex = 10
        Me.num_GEN_TAN.Text = "0"
        Me.num_GEN_TAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_GEN_TAN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_TANI
        '
        Me.lbl_TANI.BackColor = System.Drawing.Color.Beige
        Me.lbl_TANI.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TANI.Location = New System.Drawing.Point(232, 224)
        Me.lbl_TANI.Name = "lbl_TANI"
        Me.lbl_TANI.Size = New System.Drawing.Size(70, 24)
        Me.lbl_TANI.TabIndex = 12
        Me.lbl_TANI.Text = "単位区分"
        '
        'num_IRISU
        '
        Me.num_IRISU.DecimalPlace = 0
        Me.num_IRISU.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_IRISU.FormatText = "#,##0"
        Me.num_IRISU.HighlightText = True
        Me.num_IRISU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_IRISU.Location = New System.Drawing.Point(136, 224)
        Me.num_IRISU.MaxLength = 4
        Me.num_IRISU.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.num_IRISU.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_IRISU.Name = "num_IRISU"
        Me.num_IRISU.Size = New System.Drawing.Size(72, 22)
        Me.num_IRISU.TabIndex = 7
        Me.num_IRISU.Text = "0"
        Me.num_IRISU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_IRISU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_IRISU
        '
        Me.lbl_IRISU.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_IRISU.Location = New System.Drawing.Point(8, 224)
        Me.lbl_IRISU.Name = "lbl_IRISU"
        Me.lbl_IRISU.Size = New System.Drawing.Size(96, 24)
        Me.lbl_IRISU.TabIndex = 10
        Me.lbl_IRISU.Text = "入数"
        '
        'txt_SHO_SIZ
        '
        Me.txt_SHO_SIZ.AllowLower = False
        Me.txt_SHO_SIZ.AllowNumber = False
        Me.txt_SHO_SIZ.AllowUpper = False
        Me.txt_SHO_SIZ.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_SIZ.HankakuOnly = True
        Me.txt_SHO_SIZ.HighlightText = True
        Me.txt_SHO_SIZ.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_SHO_SIZ.Location = New System.Drawing.Point(304, 192)
        Me.txt_SHO_SIZ.MaxLength = 5
        Me.txt_SHO_SIZ.Name = "txt_SHO_SIZ"
        Me.txt_SHO_SIZ.Size = New System.Drawing.Size(72, 22)
        Me.txt_SHO_SIZ.TabIndex = 6
        Me.txt_SHO_SIZ.Text = "あああああ"
        Me.txt_SHO_SIZ.ZenkakuOnly = False
        '
        'lbl_SHO_SIZ
        '
        Me.lbl_SHO_SIZ.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_SIZ.Location = New System.Drawing.Point(232, 192)
        Me.lbl_SHO_SIZ.Name = "lbl_SHO_SIZ"
        Me.lbl_SHO_SIZ.Size = New System.Drawing.Size(64, 24)
        Me.lbl_SHO_SIZ.TabIndex = 8
        Me.lbl_SHO_SIZ.Text = "サイズ"
        '
        'txt_SHO_IRO
        '
        Me.txt_SHO_IRO.AllowLower = False
        Me.txt_SHO_IRO.AllowNumber = False
        Me.txt_SHO_IRO.AllowUpper = False
        Me.txt_SHO_IRO.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_IRO.HankakuOnly = True
        Me.txt_SHO_IRO.HighlightText = True
        Me.txt_SHO_IRO.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_SHO_IRO.Location = New System.Drawing.Point(136, 192)
        Me.txt_SHO_IRO.MaxLength = 7
        Me.txt_SHO_IRO.Name = "txt_SHO_IRO"
        Me.txt_SHO_IRO.Size = New System.Drawing.Size(72, 22)
        Me.txt_SHO_IRO.TabIndex = 5
        Me.txt_SHO_IRO.Text = "あああああ"
        Me.txt_SHO_IRO.ZenkakuOnly = False
        '
        'lbl_SHO_IRO
        '
        Me.lbl_SHO_IRO.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_IRO.Location = New System.Drawing.Point(8, 192)
        Me.lbl_SHO_IRO.Name = "lbl_SHO_IRO"
        Me.lbl_SHO_IRO.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SHO_IRO.TabIndex = 6
        Me.lbl_SHO_IRO.Text = "色"
        '
        'lbl_SHO_NM
        '
        Me.lbl_SHO_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_NM.Location = New System.Drawing.Point(8, 144)
        Me.lbl_SHO_NM.Name = "lbl_SHO_NM"
        Me.lbl_SHO_NM.Size = New System.Drawing.Size(120, 24)
        Me.lbl_SHO_NM.TabIndex = 3
        Me.lbl_SHO_NM.Text = "商品名称 (漢字)"
        '
        'txt_SHO_NM
        '
        Me.txt_SHO_NM.AllowLower = False
        Me.txt_SHO_NM.AllowNumber = False
        Me.txt_SHO_NM.AllowUpper = False
        Me.txt_SHO_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_NM.HankakuOnly = False
        Me.txt_SHO_NM.HighlightText = True
        Me.txt_SHO_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_SHO_NM.Location = New System.Drawing.Point(136, 144)
        Me.txt_SHO_NM.MaxLength = 50
        Me.txt_SHO_NM.Name = "txt_SHO_NM"
        Me.txt_SHO_NM.Size = New System.Drawing.Size(232, 22)
        Me.txt_SHO_NM.TabIndex = 4
        Me.txt_SHO_NM.Text = "ああああああああああああああああああああ"
        Me.txt_SHO_NM.ZenkakuOnly = True
        '
        'ClsITE012
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlDataPanel, Me.ctlKeyPanel})
        Me.Name = "ClsITE012"
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

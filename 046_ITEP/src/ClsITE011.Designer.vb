Option Strict Off
Option Explicit On

Partial Public Class ClsITE011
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Protected WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents lbl_KEY1 As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_NM As ITYP.ClsITY011
    Friend WithEvents lbl_SHO_NM As System.Windows.Forms.Label
    Friend WithEvents lbl_SHO_KKK As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_KKK As ITYP.ClsITY011
    Friend WithEvents lbl_SHO_IRO As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_IRO As ITYP.ClsITY011
    Friend WithEvents txt_SHO_SIZ As ITYP.ClsITY011
    Friend WithEvents lbl_SHO_SIZ As System.Windows.Forms.Label

    Friend WithEvents lbl_IRISU As System.Windows.Forms.Label
    Friend WithEvents num_IRISU As ITYP.ClsITY012
    Friend WithEvents num_GEN_TAN As ITYP.ClsITY012
    Friend WithEvents lbl_TANI As System.Windows.Forms.Label
    Friend WithEvents txt_TANI As ITYP.ClsITY011


    Friend WithEvents txt_BUN_CD As ITYP.ClsITY011
    Friend WithEvents lbl_BUN_CD As System.Windows.Forms.Label
    Friend WithEvents num_BAI_TAN As ITYP.ClsITY012
    Friend WithEvents num_OPT_TAN As ITYP.ClsITY012
    Friend WithEvents lbl_GEN_TAN As System.Windows.Forms.Label
    Friend WithEvents lbl_BAI_TAN As System.Windows.Forms.Label
    Friend WithEvents lbl_OPT_TAN As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_KEY3 As System.Windows.Forms.Label
    Friend WithEvents lbl_KEY2 As System.Windows.Forms.Label
    Friend WithEvents cbo_KEY1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_KEY3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_KEY2 As System.Windows.Forms.ComboBox
    Friend WithEvents num_BANDSU As ITYP.ClsITY012
    Friend WithEvents lbl_SHO_KBN As System.Windows.Forms.Label
    Friend WithEvents txt_SHO_KBN As ITYP.ClsITY011
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE011))
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.cbo_KEY1 = New System.Windows.Forms.ComboBox
        Me.lbl_KEY1 = New System.Windows.Forms.Label
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.cbo_KEY3 = New System.Windows.Forms.ComboBox
        Me.txt_SHO_KBN = New ITYP.ClsITY011
        Me.num_BANDSU = New ITYP.ClsITY012
        Me.cbo_KEY2 = New System.Windows.Forms.ComboBox
        Me.lbl_KEY3 = New System.Windows.Forms.Label
        Me.lbl_KEY2 = New System.Windows.Forms.Label
        Me.txt_UPD_DT = New ITYP.ClsITY011
        Me.txt_ADD_DT = New ITYP.ClsITY011
        Me.lbl_UPD_DT = New System.Windows.Forms.Label
        Me.lbl_ADD_DT = New System.Windows.Forms.Label
        Me.lbl_OPT_TAN = New System.Windows.Forms.Label
        Me.lbl_BAI_TAN = New System.Windows.Forms.Label
        Me.lbl_GEN_TAN = New System.Windows.Forms.Label
        Me.num_OPT_TAN = New ITYP.ClsITY012
        Me.num_BAI_TAN = New ITYP.ClsITY012
        Me.txt_BUN_CD = New ITYP.ClsITY011
        Me.lbl_BUN_CD = New System.Windows.Forms.Label
        Me.txt_TANI = New ITYP.ClsITY011
        Me.num_GEN_TAN = New ITYP.ClsITY012
        Me.lbl_TANI = New System.Windows.Forms.Label
        Me.num_IRISU = New ITYP.ClsITY012
        Me.lbl_IRISU = New System.Windows.Forms.Label
        Me.txt_SHO_SIZ = New ITYP.ClsITY011
        Me.lbl_SHO_SIZ = New System.Windows.Forms.Label
        Me.txt_SHO_IRO = New ITYP.ClsITY011
        Me.lbl_SHO_IRO = New System.Windows.Forms.Label
        Me.txt_SHO_KKK = New ITYP.ClsITY011
        Me.lbl_SHO_KKK = New System.Windows.Forms.Label
        Me.lbl_SHO_NM = New System.Windows.Forms.Label
        Me.txt_SHO_NM = New ITYP.ClsITY011
        Me.lbl_SHO_KBN = New System.Windows.Forms.Label
        Me.ctlKeyPanel.SuspendLayout()
        Me.ctlDataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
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
        Me.cbo_KEY1.Location = New System.Drawing.Point(120, 8)
        Me.cbo_KEY1.MaxDropDownItems = 20
        Me.cbo_KEY1.Name = "cbo_KEY1"
        Me.cbo_KEY1.Size = New System.Drawing.Size(264, 23)
        Me.cbo_KEY1.TabIndex = 1
        Me.cbo_KEY1.Text = "ComboBox1"
        '
        'lbl_KEY1
        '
        Me.lbl_KEY1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY1.Location = New System.Drawing.Point(8, 8)
        Me.lbl_KEY1.Name = "lbl_KEY1"
        Me.lbl_KEY1.Size = New System.Drawing.Size(112, 24)
        Me.lbl_KEY1.TabIndex = 0
        Me.lbl_KEY1.Text = "キー１"
        '
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_KEY3, Me.txt_SHO_KBN, Me.num_BANDSU, Me.cbo_KEY2, Me.lbl_KEY3, Me.lbl_KEY2, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.lbl_OPT_TAN, Me.lbl_BAI_TAN, Me.lbl_GEN_TAN, Me.num_OPT_TAN, Me.num_BAI_TAN, Me.txt_BUN_CD, Me.lbl_BUN_CD, Me.txt_TANI, Me.num_GEN_TAN, Me.lbl_TANI, Me.num_IRISU, Me.lbl_IRISU, Me.txt_SHO_SIZ, Me.lbl_SHO_SIZ, Me.txt_SHO_IRO, Me.lbl_SHO_IRO, Me.txt_SHO_KKK, Me.lbl_SHO_KKK, Me.lbl_SHO_NM, Me.txt_SHO_NM, Me.lbl_SHO_KBN})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 103)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 472)
        Me.ctlDataPanel.TabIndex = 2
        '
        'cbo_KEY3
        '
        Me.cbo_KEY3.BackColor = System.Drawing.Color.White
        Me.cbo_KEY3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_KEY3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_KEY3.Location = New System.Drawing.Point(120, 40)
        Me.cbo_KEY3.MaxDropDownItems = 20
        Me.cbo_KEY3.Name = "cbo_KEY3"
        Me.cbo_KEY3.Size = New System.Drawing.Size(264, 23)
        Me.cbo_KEY3.TabIndex = 3
        Me.cbo_KEY3.Text = "ComboBox3"
        '
        'txt_SHO_KBN
        '
        Me.txt_SHO_KBN.AllowLower = False
        Me.txt_SHO_KBN.AllowNumber = False
        Me.txt_SHO_KBN.AllowUpper = False
        Me.txt_SHO_KBN.Enabled = False
        Me.txt_SHO_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_KBN.HankakuOnly = False
        Me.txt_SHO_KBN.HighlightText = True
        Me.txt_SHO_KBN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt_SHO_KBN.Location = New System.Drawing.Point(120, 40)
        Me.txt_SHO_KBN.MaxLength = 4
        Me.txt_SHO_KBN.Name = "txt_SHO_KBN"
        Me.txt_SHO_KBN.Size = New System.Drawing.Size(32, 22)
        Me.txt_SHO_KBN.TabIndex = 28
        Me.txt_SHO_KBN.Text = ""
        Me.txt_SHO_KBN.Visible = False
        Me.txt_SHO_KBN.ZenkakuOnly = False
        '
        'num_BANDSU
        '
        Me.num_BANDSU.DecimalPlace = 2
        Me.num_BANDSU.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_BANDSU.FormatText = Nothing
        Me.num_BANDSU.HighlightText = True
        Me.num_BANDSU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_BANDSU.Location = New System.Drawing.Point(304, 224)
        Me.num_BANDSU.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_BANDSU.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_BANDSU.Name = "num_BANDSU"
        Me.num_BANDSU.Size = New System.Drawing.Size(72, 22)
        Me.num_BANDSU.TabIndex = 26
        Me.num_BANDSU.Text = "0"
        Me.num_BANDSU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_BANDSU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_BANDSU.Visible = False
        '
        'cbo_KEY2
        '
        Me.cbo_KEY2.BackColor = System.Drawing.Color.White
        Me.cbo_KEY2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_KEY2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_KEY2.Location = New System.Drawing.Point(120, 8)
        Me.cbo_KEY2.MaxDropDownItems = 20
        Me.cbo_KEY2.Name = "cbo_KEY2"
        Me.cbo_KEY2.Size = New System.Drawing.Size(264, 23)
        Me.cbo_KEY2.TabIndex = 2
        Me.cbo_KEY2.Text = "ComboBox2"
        '
        'lbl_KEY3
        '
        Me.lbl_KEY3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY3.Location = New System.Drawing.Point(8, 40)
        Me.lbl_KEY3.Name = "lbl_KEY3"
        Me.lbl_KEY3.Size = New System.Drawing.Size(112, 24)
        Me.lbl_KEY3.TabIndex = 25
        Me.lbl_KEY3.Text = "キー３"
        '
        'lbl_KEY2
        '
        Me.lbl_KEY2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY2.Location = New System.Drawing.Point(8, 8)
        Me.lbl_KEY2.Name = "lbl_KEY2"
        Me.lbl_KEY2.Size = New System.Drawing.Size(112, 24)
        Me.lbl_KEY2.TabIndex = 24
        Me.lbl_KEY2.Text = "キー２"
        '
        'txt_UPD_DT
        '
        Me.txt_UPD_DT.AllowLower = False
        Me.txt_UPD_DT.AllowNumber = False
        Me.txt_UPD_DT.AllowUpper = False
        Me.txt_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_UPD_DT.HankakuOnly = False
        Me.txt_UPD_DT.HighlightText = True
        Me.txt_UPD_DT.Location = New System.Drawing.Point(160, 392)
        Me.txt_UPD_DT.MaxLength = 30
        Me.txt_UPD_DT.Name = "txt_UPD_DT"
        Me.txt_UPD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_UPD_DT.TabIndex = 15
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
        Me.txt_ADD_DT.Location = New System.Drawing.Point(160, 360)
        Me.txt_ADD_DT.MaxLength = 30
        Me.txt_ADD_DT.Name = "txt_ADD_DT"
        Me.txt_ADD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_ADD_DT.TabIndex = 14
        Me.txt_ADD_DT.Text = "yyyy:mm:dd hh:mm"
        Me.txt_ADD_DT.ZenkakuOnly = False
        '
        'lbl_UPD_DT
        '
        Me.lbl_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_UPD_DT.Location = New System.Drawing.Point(64, 392)
        Me.lbl_UPD_DT.Name = "lbl_UPD_DT"
        Me.lbl_UPD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_UPD_DT.TabIndex = 23
        Me.lbl_UPD_DT.Text = "更新日時"
        '
        'lbl_ADD_DT
        '
        Me.lbl_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD_DT.Location = New System.Drawing.Point(64, 360)
        Me.lbl_ADD_DT.Name = "lbl_ADD_DT"
        Me.lbl_ADD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD_DT.TabIndex = 22
        Me.lbl_ADD_DT.Text = "登録日時"
        '
        'lbl_OPT_TAN
        '
        Me.lbl_OPT_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_OPT_TAN.Location = New System.Drawing.Point(8, 320)
        Me.lbl_OPT_TAN.Name = "lbl_OPT_TAN"
        Me.lbl_OPT_TAN.Size = New System.Drawing.Size(96, 24)
        Me.lbl_OPT_TAN.TabIndex = 21
        Me.lbl_OPT_TAN.Text = "オプション単価"
        '
        'lbl_BAI_TAN
        '
        Me.lbl_BAI_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BAI_TAN.Location = New System.Drawing.Point(8, 288)
        Me.lbl_BAI_TAN.Name = "lbl_BAI_TAN"
        Me.lbl_BAI_TAN.Size = New System.Drawing.Size(96, 24)
        Me.lbl_BAI_TAN.TabIndex = 20
        Me.lbl_BAI_TAN.Text = "売単価"
        '
        'lbl_GEN_TAN
        '
        Me.lbl_GEN_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_GEN_TAN.Location = New System.Drawing.Point(8, 256)
        Me.lbl_GEN_TAN.Name = "lbl_GEN_TAN"
        Me.lbl_GEN_TAN.Size = New System.Drawing.Size(96, 24)
        Me.lbl_GEN_TAN.TabIndex = 19
        Me.lbl_GEN_TAN.Text = "原価単価"
        '
        'num_OPT_TAN
        '
        Me.num_OPT_TAN.DecimalPlace = 3
        Me.num_OPT_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_OPT_TAN.FormatText = "#,##0"
        Me.num_OPT_TAN.HighlightText = True
        Me.num_OPT_TAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_OPT_TAN.Location = New System.Drawing.Point(120, 320)
        Me.num_OPT_TAN.MaxValue = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.num_OPT_TAN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPT_TAN.Name = "num_OPT_TAN"
        Me.num_OPT_TAN.Size = New System.Drawing.Size(128, 22)
        Me.num_OPT_TAN.TabIndex = 13
        Me.num_OPT_TAN.Text = "0"
        Me.num_OPT_TAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPT_TAN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_BAI_TAN
        '
        Me.num_BAI_TAN.DecimalPlace = 3
        Me.num_BAI_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_BAI_TAN.FormatText = "#,##0"
        Me.num_BAI_TAN.HighlightText = True
        Me.num_BAI_TAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_BAI_TAN.Location = New System.Drawing.Point(120, 288)
        Me.num_BAI_TAN.MaxValue = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.num_BAI_TAN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_BAI_TAN.Name = "num_BAI_TAN"
        Me.num_BAI_TAN.Size = New System.Drawing.Size(128, 22)
        Me.num_BAI_TAN.TabIndex = 12
        Me.num_BAI_TAN.Text = "0"
        Me.num_BAI_TAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_BAI_TAN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txt_BUN_CD
        '
        Me.txt_BUN_CD.AllowLower = False
        Me.txt_BUN_CD.AllowNumber = False
        Me.txt_BUN_CD.AllowUpper = False
        Me.txt_BUN_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_BUN_CD.HankakuOnly = False
        Me.txt_BUN_CD.HighlightText = True
        Me.txt_BUN_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt_BUN_CD.Location = New System.Drawing.Point(120, 80)
        Me.txt_BUN_CD.MaxLength = 4
        Me.txt_BUN_CD.Name = "txt_BUN_CD"
        Me.txt_BUN_CD.Size = New System.Drawing.Size(48, 22)
        Me.txt_BUN_CD.TabIndex = 4
        Me.txt_BUN_CD.Text = "ABCD"
        Me.txt_BUN_CD.ZenkakuOnly = False
        '
        'lbl_BUN_CD
        '
        Me.lbl_BUN_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BUN_CD.Location = New System.Drawing.Point(8, 80)
        Me.lbl_BUN_CD.Name = "lbl_BUN_CD"
        Me.lbl_BUN_CD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_BUN_CD.TabIndex = 15
        Me.lbl_BUN_CD.Text = "分類コード"
        '
        'txt_TANI
        '
        Me.txt_TANI.AllowLower = False
        Me.txt_TANI.AllowNumber = False
        Me.txt_TANI.AllowUpper = False
        Me.txt_TANI.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TANI.HankakuOnly = False
        Me.txt_TANI.HighlightText = True
        Me.txt_TANI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_TANI.Location = New System.Drawing.Point(304, 224)
        Me.txt_TANI.MaxLength = 10
        Me.txt_TANI.Name = "txt_TANI"
        Me.txt_TANI.Size = New System.Drawing.Size(72, 22)
        Me.txt_TANI.TabIndex = 10
        Me.txt_TANI.Text = "あああああ"
        Me.txt_TANI.ZenkakuOnly = False
        '
        'num_GEN_TAN
        '
        Me.num_GEN_TAN.DecimalPlace = 3
        Me.num_GEN_TAN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_GEN_TAN.FormatText = "#,##0"
        Me.num_GEN_TAN.HighlightText = True
        Me.num_GEN_TAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_GEN_TAN.Location = New System.Drawing.Point(120, 256)
        Me.num_GEN_TAN.MaxValue = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.num_GEN_TAN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_GEN_TAN.Name = "num_GEN_TAN"
        Me.num_GEN_TAN.Size = New System.Drawing.Size(128, 22)
        Me.num_GEN_TAN.TabIndex = 11
        Me.num_GEN_TAN.Text = "0"
        Me.num_GEN_TAN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_GEN_TAN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_TANI
        '
        Me.lbl_TANI.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TANI.Location = New System.Drawing.Point(208, 224)
        Me.lbl_TANI.Name = "lbl_TANI"
        Me.lbl_TANI.Size = New System.Drawing.Size(96, 24)
        Me.lbl_TANI.TabIndex = 12
        Me.lbl_TANI.Text = "単位"
        '
        'num_IRISU
        '
        Me.num_IRISU.DecimalPlace = 3
        Me.num_IRISU.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_IRISU.FormatText = Nothing
        Me.num_IRISU.HighlightText = True
        Me.num_IRISU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.num_IRISU.Location = New System.Drawing.Point(120, 224)
        Me.num_IRISU.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.num_IRISU.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_IRISU.Name = "num_IRISU"
        Me.num_IRISU.Size = New System.Drawing.Size(80, 22)
        Me.num_IRISU.TabIndex = 9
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
        Me.txt_SHO_SIZ.HankakuOnly = False
        Me.txt_SHO_SIZ.HighlightText = True
        Me.txt_SHO_SIZ.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_SHO_SIZ.Location = New System.Drawing.Point(304, 192)
        Me.txt_SHO_SIZ.MaxLength = 10
        Me.txt_SHO_SIZ.Name = "txt_SHO_SIZ"
        Me.txt_SHO_SIZ.Size = New System.Drawing.Size(72, 22)
        Me.txt_SHO_SIZ.TabIndex = 8
        Me.txt_SHO_SIZ.Text = "あああああ"
        Me.txt_SHO_SIZ.ZenkakuOnly = False
        '
        'lbl_SHO_SIZ
        '
        Me.lbl_SHO_SIZ.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_SIZ.Location = New System.Drawing.Point(208, 192)
        Me.lbl_SHO_SIZ.Name = "lbl_SHO_SIZ"
        Me.lbl_SHO_SIZ.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SHO_SIZ.TabIndex = 8
        Me.lbl_SHO_SIZ.Text = "サイズ"
        '
        'txt_SHO_IRO
        '
        Me.txt_SHO_IRO.AllowLower = False
        Me.txt_SHO_IRO.AllowNumber = False
        Me.txt_SHO_IRO.AllowUpper = False
        Me.txt_SHO_IRO.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_IRO.HankakuOnly = False
        Me.txt_SHO_IRO.HighlightText = True
        Me.txt_SHO_IRO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_SHO_IRO.Location = New System.Drawing.Point(120, 192)
        Me.txt_SHO_IRO.MaxLength = 10
        Me.txt_SHO_IRO.Name = "txt_SHO_IRO"
        Me.txt_SHO_IRO.Size = New System.Drawing.Size(80, 22)
        Me.txt_SHO_IRO.TabIndex = 7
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
        'txt_SHO_KKK
        '
        Me.txt_SHO_KKK.AllowLower = False
        Me.txt_SHO_KKK.AllowNumber = False
        Me.txt_SHO_KKK.AllowUpper = False
        Me.txt_SHO_KKK.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SHO_KKK.HankakuOnly = False
        Me.txt_SHO_KKK.HighlightText = True
        Me.txt_SHO_KKK.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_SHO_KKK.Location = New System.Drawing.Point(120, 160)
        Me.txt_SHO_KKK.MaxLength = 40
        Me.txt_SHO_KKK.Name = "txt_SHO_KKK"
        Me.txt_SHO_KKK.Size = New System.Drawing.Size(256, 22)
        Me.txt_SHO_KKK.TabIndex = 6
        Me.txt_SHO_KKK.Text = "ああああああああああ"
        Me.txt_SHO_KKK.ZenkakuOnly = False
        '
        'lbl_SHO_KKK
        '
        Me.lbl_SHO_KKK.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_KKK.Location = New System.Drawing.Point(8, 160)
        Me.lbl_SHO_KKK.Name = "lbl_SHO_KKK"
        Me.lbl_SHO_KKK.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SHO_KKK.TabIndex = 4
        Me.lbl_SHO_KKK.Text = "規格"
        '
        'lbl_SHO_NM
        '
        Me.lbl_SHO_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_NM.Location = New System.Drawing.Point(8, 112)
        Me.lbl_SHO_NM.Name = "lbl_SHO_NM"
        Me.lbl_SHO_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SHO_NM.TabIndex = 3
        Me.lbl_SHO_NM.Text = "商品名"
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
        Me.txt_SHO_NM.Location = New System.Drawing.Point(120, 112)
        Me.txt_SHO_NM.MaxLength = 50
        Me.txt_SHO_NM.Name = "txt_SHO_NM"
        Me.txt_SHO_NM.Size = New System.Drawing.Size(256, 22)
        Me.txt_SHO_NM.TabIndex = 5
        Me.txt_SHO_NM.Text = "ああああああああああああああああああああ"
        Me.txt_SHO_NM.ZenkakuOnly = False
        '
        'lbl_SHO_KBN
        '
        Me.lbl_SHO_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SHO_KBN.Location = New System.Drawing.Point(8, 40)
        Me.lbl_SHO_KBN.Name = "lbl_SHO_KBN"
        Me.lbl_SHO_KBN.Size = New System.Drawing.Size(104, 24)
        Me.lbl_SHO_KBN.TabIndex = 27
        Me.lbl_SHO_KBN.Text = "商品コード区分"
        Me.lbl_SHO_KBN.Visible = False
        '
        'ClsITE011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlDataPanel, Me.ctlKeyPanel})
        Me.Name = "ClsITE011"
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

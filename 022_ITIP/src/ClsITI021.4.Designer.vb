Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナにより生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITI021))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboRengo = New System.Windows.Forms.ComboBox
        Me.lblRengo = New System.Windows.Forms.Label
        Me.cboDenpyoNO = New System.Windows.Forms.ComboBox
        Me.lblDenpyoNO = New System.Windows.Forms.Label
        Me.cboKaiinJigyo = New System.Windows.Forms.ComboBox
        Me.lblKaiinJigyo = New System.Windows.Forms.Label
        Me.cboNouhinTo = New System.Windows.Forms.ComboBox
        Me.lblKara = New System.Windows.Forms.Label
        Me.cboRoot = New System.Windows.Forms.ComboBox
        Me.lblRoot = New System.Windows.Forms.Label
        Me.cboShounin = New System.Windows.Forms.ComboBox
        Me.cboNounyu = New System.Windows.Forms.ComboBox
        Me.cboKaiin = New System.Windows.Forms.ComboBox
        Me.lblShounin = New System.Windows.Forms.Label
        Me.lblNounyu = New System.Windows.Forms.Label
        Me.lblKaiin = New System.Windows.Forms.Label
        Me.cboJoukyo = New System.Windows.Forms.ComboBox
        Me.cboJushinDT = New System.Windows.Forms.ComboBox
        Me.cboSimeDT = New System.Windows.Forms.ComboBox
        Me.lblJoukyo = New System.Windows.Forms.Label
        Me.lblJushinDT = New System.Windows.Forms.Label
        Me.lblSimeDT = New System.Windows.Forms.Label
        Me.cboNouhinFrom = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.lblKDenTotal9 = New System.Windows.Forms.Label
        Me.lblKDenTotal8 = New System.Windows.Forms.Label
        Me.lblKDenTotal7 = New System.Windows.Forms.Label
        Me.lblKDenTotal6 = New System.Windows.Forms.Label
        Me.lblKDenTotal5 = New System.Windows.Forms.Label
        Me.lblKDenTotal4 = New System.Windows.Forms.Label
        Me.lblKDenTotal3 = New System.Windows.Forms.Label
        Me.lblKDenTotal2 = New System.Windows.Forms.Label
        Me.lblKDenTotal1 = New System.Windows.Forms.Label
        Me.lblKDenTotal10 = New System.Windows.Forms.Label
        Me.lblSDenTotal10 = New System.Windows.Forms.Label
        Me.lblSDenTotal9 = New System.Windows.Forms.Label
        Me.lblSDenTotal8 = New System.Windows.Forms.Label
        Me.lblSDenTotal7 = New System.Windows.Forms.Label
        Me.lblSDenTotal6 = New System.Windows.Forms.Label
        Me.lblSDenTotal5 = New System.Windows.Forms.Label
        Me.lblSDenTotal4 = New System.Windows.Forms.Label
        Me.lblSDenTotal3 = New System.Windows.Forms.Label
        Me.lblSDenTotal2 = New System.Windows.Forms.Label
        Me.lblSDenTotal1 = New System.Windows.Forms.Label
        Me.lblKNouhinDT10 = New System.Windows.Forms.Label
        Me.lblKNouhinDT9 = New System.Windows.Forms.Label
        Me.lblKNouhinDT8 = New System.Windows.Forms.Label
        Me.lblKNouhinDT7 = New System.Windows.Forms.Label
        Me.lblKNouhinDT6 = New System.Windows.Forms.Label
        Me.lblKNouhinDT5 = New System.Windows.Forms.Label
        Me.lblKNouhinDT4 = New System.Windows.Forms.Label
        Me.lblKNouhinDT3 = New System.Windows.Forms.Label
        Me.lblKNouhinDT2 = New System.Windows.Forms.Label
        Me.lblKNouhinDT1 = New System.Windows.Forms.Label
        Me.lblSNouhinDT10 = New System.Windows.Forms.Label
        Me.lblSNouhinDT9 = New System.Windows.Forms.Label
        Me.lblSNouhinDT8 = New System.Windows.Forms.Label
        Me.lblSNouhinDT7 = New System.Windows.Forms.Label
        Me.lblSNouhinDT6 = New System.Windows.Forms.Label
        Me.lblSNouhinDT4 = New System.Windows.Forms.Label
        Me.lblSNouhinDT5 = New System.Windows.Forms.Label
        Me.lblSNouhinDT3 = New System.Windows.Forms.Label
        Me.lblSNouhinDT2 = New System.Windows.Forms.Label
        Me.lblSNouhinDT1 = New System.Windows.Forms.Label
        Me.txtKaiinNM1 = New ITYP.ClsITY011
        Me.ChkShounin10 = New System.Windows.Forms.CheckBox
        Me.ChkShounin9 = New System.Windows.Forms.CheckBox
        Me.ChkShounin8 = New System.Windows.Forms.CheckBox
        Me.ChkShounin7 = New System.Windows.Forms.CheckBox
        Me.ChkShounin6 = New System.Windows.Forms.CheckBox
        Me.ChkShounin5 = New System.Windows.Forms.CheckBox
        Me.ChkShounin4 = New System.Windows.Forms.CheckBox
        Me.ChkShounin3 = New System.Windows.Forms.CheckBox
        Me.ChkShounin2 = New System.Windows.Forms.CheckBox
        Me.txtMShounin10 = New ITYP.ClsITY011
        Me.txtMShounin9 = New ITYP.ClsITY011
        Me.txtMShounin8 = New ITYP.ClsITY011
        Me.txtMShounin7 = New ITYP.ClsITY011
        Me.txtMShounin6 = New ITYP.ClsITY011
        Me.txtMShounin5 = New ITYP.ClsITY011
        Me.txtMShounin4 = New ITYP.ClsITY011
        Me.txtMShounin3 = New ITYP.ClsITY011
        Me.txtMShounin2 = New ITYP.ClsITY011
        Me.txtJokyo10 = New ITYP.ClsITY011
        Me.txtJokyo9 = New ITYP.ClsITY011
        Me.txtJokyo8 = New ITYP.ClsITY011
        Me.txtJokyo7 = New ITYP.ClsITY011
        Me.txtJokyo6 = New ITYP.ClsITY011
        Me.txtJokyo5 = New ITYP.ClsITY011
        Me.txtJokyo4 = New ITYP.ClsITY011
        Me.txtJokyo3 = New ITYP.ClsITY011
        Me.txtJokyo2 = New ITYP.ClsITY011
        Me.txtKaiinJigCD10 = New ITYP.ClsITY011
        Me.txtKaiinJigCD9 = New ITYP.ClsITY011
        Me.txtKaiinJigCD8 = New ITYP.ClsITY011
        Me.txtKaiinJigCD7 = New ITYP.ClsITY011
        Me.txtKaiinJigCD6 = New ITYP.ClsITY011
        Me.txtKaiinJigCD5 = New ITYP.ClsITY011
        Me.txtKaiinJigCD4 = New ITYP.ClsITY011
        Me.txtKaiinJigCD3 = New ITYP.ClsITY011
        Me.txtKaiinJigCD2 = New ITYP.ClsITY011
        Me.txtNounyusakiCD10 = New ITYP.ClsITY011
        Me.txtNounyusakiCD9 = New ITYP.ClsITY011
        Me.txtNounyusakiCD8 = New ITYP.ClsITY011
        Me.txtNounyusakiCD7 = New ITYP.ClsITY011
        Me.txtNounyusakiCD6 = New ITYP.ClsITY011
        Me.txtNounyusakiCD5 = New ITYP.ClsITY011
        Me.txtNounyusakiCD4 = New ITYP.ClsITY011
        Me.txtNounyusakiCD3 = New ITYP.ClsITY011
        Me.txtNounyusakiCD2 = New ITYP.ClsITY011
        Me.txtNounyuNM10 = New ITYP.ClsITY011
        Me.txtNounyuNM9 = New ITYP.ClsITY011
        Me.txtNounyuNM8 = New ITYP.ClsITY011
        Me.txtNounyuNM7 = New ITYP.ClsITY011
        Me.txtNounyuNM6 = New ITYP.ClsITY011
        Me.txtNounyuNM5 = New ITYP.ClsITY011
        Me.txtNounyuNM4 = New ITYP.ClsITY011
        Me.txtNounyuNM3 = New ITYP.ClsITY011
        Me.txtNounyuNM2 = New ITYP.ClsITY011
        Me.txtRenDenNO10 = New ITYP.ClsITY011
        Me.txtRenDenNO9 = New ITYP.ClsITY011
        Me.txtRenDenNO8 = New ITYP.ClsITY011
        Me.txtRenDenNO7 = New ITYP.ClsITY011
        Me.txtRenDenNO6 = New ITYP.ClsITY011
        Me.txtRenDenNO5 = New ITYP.ClsITY011
        Me.txtRenDenNO4 = New ITYP.ClsITY011
        Me.txtRenDenNO3 = New ITYP.ClsITY011
        Me.txtRenDenNO2 = New ITYP.ClsITY011
        Me.txtHachuJigCD10 = New ITYP.ClsITY011
        Me.txtHachuJigCD9 = New ITYP.ClsITY011
        Me.txtHachuJigCD8 = New ITYP.ClsITY011
        Me.txtHachuJigCD7 = New ITYP.ClsITY011
        Me.txtHachuJigCD6 = New ITYP.ClsITY011
        Me.txtHachuJigCD5 = New ITYP.ClsITY011
        Me.txtHachuJigCD4 = New ITYP.ClsITY011
        Me.txtHachuJigCD3 = New ITYP.ClsITY011
        Me.txtHachuJigCD2 = New ITYP.ClsITY011
        Me.txtHachuSeiCD10 = New ITYP.ClsITY011
        Me.txtHachuSeiCD9 = New ITYP.ClsITY011
        Me.txtHachuSeiCD8 = New ITYP.ClsITY011
        Me.txtHachuSeiCD7 = New ITYP.ClsITY011
        Me.txtHachuSeiCD6 = New ITYP.ClsITY011
        Me.txtHachuSeiCD5 = New ITYP.ClsITY011
        Me.txtHachuSeiCD4 = New ITYP.ClsITY011
        Me.txtHachuSeiCD3 = New ITYP.ClsITY011
        Me.txtHachuSeiCD2 = New ITYP.ClsITY011
        Me.txtKaiinNM9 = New ITYP.ClsITY011
        Me.txtKaiinNM10 = New ITYP.ClsITY011
        Me.txtKaiinNM8 = New ITYP.ClsITY011
        Me.txtKaiinNM7 = New ITYP.ClsITY011
        Me.txtKaiinNM6 = New ITYP.ClsITY011
        Me.txtKaiinNM5 = New ITYP.ClsITY011
        Me.txtKaiinNM4 = New ITYP.ClsITY011
        Me.txtKaiinNM3 = New ITYP.ClsITY011
        Me.txtKaiinNM2 = New ITYP.ClsITY011
        Me.txtDenNO10 = New ITYP.ClsITY011
        Me.txtDenNO9 = New ITYP.ClsITY011
        Me.txtDenNO8 = New ITYP.ClsITY011
        Me.txtDenNO7 = New ITYP.ClsITY011
        Me.txtDenNO6 = New ITYP.ClsITY011
        Me.txtDenNO5 = New ITYP.ClsITY011
        Me.txtDenNO4 = New ITYP.ClsITY011
        Me.txtDenNO3 = New ITYP.ClsITY011
        Me.txtDenNO2 = New ITYP.ClsITY011
        Me.txtMRoot10 = New ITYP.ClsITY011
        Me.txtMRoot9 = New ITYP.ClsITY011
        Me.txtMRoot8 = New ITYP.ClsITY011
        Me.txtMRoot7 = New ITYP.ClsITY011
        Me.txtMRoot6 = New ITYP.ClsITY011
        Me.txtMRoot5 = New ITYP.ClsITY011
        Me.txtMRoot4 = New ITYP.ClsITY011
        Me.txtMRoot3 = New ITYP.ClsITY011
        Me.txtMSimeDT10 = New ITYP.ClsITY011
        Me.txtMSimeDT9 = New ITYP.ClsITY011
        Me.txtMSimeDT8 = New ITYP.ClsITY011
        Me.txtMSimeDT7 = New ITYP.ClsITY011
        Me.txtMSimeDT6 = New ITYP.ClsITY011
        Me.txtMSimeDT5 = New ITYP.ClsITY011
        Me.txtMSimeDT4 = New ITYP.ClsITY011
        Me.ChkPrint10 = New System.Windows.Forms.CheckBox
        Me.ChkPrint9 = New System.Windows.Forms.CheckBox
        Me.ChkPrint8 = New System.Windows.Forms.CheckBox
        Me.ChkPrint7 = New System.Windows.Forms.CheckBox
        Me.ChkPrint6 = New System.Windows.Forms.CheckBox
        Me.ChkPrint4 = New System.Windows.Forms.CheckBox
        Me.ChkPrint5 = New System.Windows.Forms.CheckBox
        Me.btnMeisai10 = New System.Windows.Forms.Button
        Me.btnMeisai9 = New System.Windows.Forms.Button
        Me.btnMeisai8 = New System.Windows.Forms.Button
        Me.btnMeisai7 = New System.Windows.Forms.Button
        Me.btnMeisai6 = New System.Windows.Forms.Button
        Me.btnMeisai5 = New System.Windows.Forms.Button
        Me.btnMeisai4 = New System.Windows.Forms.Button
        Me.ChkPrint3 = New System.Windows.Forms.CheckBox
        Me.ChkPrint2 = New System.Windows.Forms.CheckBox
        Me.txtMRoot2 = New ITYP.ClsITY011
        Me.txtMSimeDT3 = New ITYP.ClsITY011
        Me.btnMeisai3 = New System.Windows.Forms.Button
        Me.txtMSimeDT2 = New ITYP.ClsITY011
        Me.btnMeisai2 = New System.Windows.Forms.Button
        Me.txtMRoot1 = New ITYP.ClsITY011
        Me.txtRenDenNO1 = New ITYP.ClsITY011
        Me.ChkPrint1 = New System.Windows.Forms.CheckBox
        Me.btnMeisai1 = New System.Windows.Forms.Button
        Me.txtMSimeDT1 = New ITYP.ClsITY011
        Me.txtNounyuNM1 = New ITYP.ClsITY011
        Me.txtNounyusakiCD1 = New ITYP.ClsITY011
        Me.txtHachuSeiCD1 = New ITYP.ClsITY011
        Me.txtKaiinJigCD1 = New ITYP.ClsITY011
        Me.ChkShounin1 = New System.Windows.Forms.CheckBox
        Me.lblMRoot = New System.Windows.Forms.Label
        Me.lblKNouhinDT = New System.Windows.Forms.Label
        Me.lblKDenTotal = New System.Windows.Forms.Label
        Me.lblRenDenNO = New System.Windows.Forms.Label
        Me.lblNounyuNM = New System.Windows.Forms.Label
        Me.lblNounyusakiCD = New System.Windows.Forms.Label
        Me.lblKaiinJigCD = New System.Windows.Forms.Label
        Me.lblMShounin = New System.Windows.Forms.Label
        Me.lblJokyo = New System.Windows.Forms.Label
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.lblDenNO = New System.Windows.Forms.Label
        Me.lblFree = New System.Windows.Forms.Label
        Me.lblHachuJigCD = New System.Windows.Forms.Label
        Me.lblKaiinNM = New System.Windows.Forms.Label
        Me.lblHachuSeiCD = New System.Windows.Forms.Label
        Me.txtHachuJigCD1 = New ITYP.ClsITY011
        Me.txtJokyo1 = New ITYP.ClsITY011
        Me.txtDenNO1 = New ITYP.ClsITY011
        Me.txtMShounin1 = New ITYP.ClsITY011
        Me.lblSDenTotal = New System.Windows.Forms.Label
        Me.lblSNouhinDT = New System.Windows.Forms.Label
        Me.lblMSimeDT = New System.Windows.Forms.Label
        Me.lblPrint = New System.Windows.Forms.Label
        Me.lblMeisai = New System.Windows.Forms.Label
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar2 = New System.Windows.Forms.ToolBar
        Me.tbbAllSelect = New System.Windows.Forms.ToolBarButton
        Me.tbbRelease = New System.Windows.Forms.ToolBarButton
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton
        Me.txtFree1 = New ITYP.ClsITY011
        Me.txtFree2 = New ITYP.ClsITY011
        Me.txtFree3 = New ITYP.ClsITY011
        Me.txtFree4 = New ITYP.ClsITY011
        Me.txtFree5 = New ITYP.ClsITY011
        Me.txtFree6 = New ITYP.ClsITY011
        Me.txtFree7 = New ITYP.ClsITY011
        Me.txtFree8 = New ITYP.ClsITY011
        Me.txtFree9 = New ITYP.ClsITY011
        Me.txtFree10 = New ITYP.ClsITY011
        Me.ctlPanel.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpCriteria, Me.grpDetail})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 55)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(992, 648)
        Me.ctlPanel.TabIndex = 1
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboRengo, Me.lblRengo, Me.cboDenpyoNO, Me.lblDenpyoNO, Me.cboKaiinJigyo, Me.lblKaiinJigyo, Me.cboNouhinTo, Me.lblKara, Me.cboRoot, Me.lblRoot, Me.cboShounin, Me.cboNounyu, Me.cboKaiin, Me.lblShounin, Me.lblNounyu, Me.lblKaiin, Me.cboJoukyo, Me.cboJushinDT, Me.cboSimeDT, Me.lblJoukyo, Me.lblJushinDT, Me.lblSimeDT, Me.cboNouhinFrom, Me.lblNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(c_INTMAXDETAIL, 16)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(958, 104)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "検索条件"
        '
        'cboRengo
        '
        Me.cboRengo.Location = New System.Drawing.Point(808, 72)
        Me.cboRengo.MaxLength = c_INTMAXDETAIL
        Me.cboRengo.Name = c_STRRENDENNO
        Me.cboRengo.Size = New System.Drawing.Size(128, 20)
        Me.cboRengo.Sorted = True
        Me.cboRengo.TabIndex = 12
        '
        'lblRengo
        '
        Me.lblRengo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRengo.Location = New System.Drawing.Point(712, 72)
        Me.lblRengo.Name = "lblRengo"
        Me.lblRengo.Size = New System.Drawing.Size(96, 19)
        Me.lblRengo.TabIndex = 24
        Me.lblRengo.Text = "連合会伝票№"
        Me.lblRengo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDenpyoNO
        '
        Me.cboDenpyoNO.Location = New System.Drawing.Point(576, 72)
        Me.cboDenpyoNO.MaxLength = 9
        Me.cboDenpyoNO.Name = c_STRDENNO
        Me.cboDenpyoNO.Size = New System.Drawing.Size(128, 20)
        Me.cboDenpyoNO.Sorted = True
        Me.cboDenpyoNO.TabIndex = 11
        '
        'lblDenpyoNO
        '
        Me.lblDenpyoNO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenpyoNO.Location = New System.Drawing.Point(472, 72)
        Me.lblDenpyoNO.Name = "lblDenpyoNO"
        Me.lblDenpyoNO.Size = New System.Drawing.Size(64, 19)
        Me.lblDenpyoNO.TabIndex = 22
        Me.lblDenpyoNO.Text = "伝票番号"
        Me.lblDenpyoNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKaiinJigyo
        '
        Me.cboKaiinJigyo.Location = New System.Drawing.Point(576, 48)
        Me.cboKaiinJigyo.MaxLength = 7
        Me.cboKaiinJigyo.Name = c_STRKAIINJIGYOCD
        Me.cboKaiinJigyo.Size = New System.Drawing.Size(128, 20)
        Me.cboKaiinJigyo.Sorted = True
        Me.cboKaiinJigyo.TabIndex = 7
        '
        'lblKaiinJigyo
        '
        Me.lblKaiinJigyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinJigyo.Location = New System.Drawing.Point(472, 48)
        Me.lblKaiinJigyo.Name = "lblKaiinJigyo"
        Me.lblKaiinJigyo.Size = New System.Drawing.Size(104, 19)
        Me.lblKaiinJigyo.TabIndex = 20
        Me.lblKaiinJigyo.Text = "会員事業所ｺｰﾄﾞ"
        Me.lblKaiinJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNouhinTo
        '
        Me.cboNouhinTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinTo.Location = New System.Drawing.Point(712, 24)
        Me.cboNouhinTo.MaxLength = 9
        Me.cboNouhinTo.Name = c_STRNOUHINDTTO
        Me.cboNouhinTo.Size = New System.Drawing.Size(88, 20)
        Me.cboNouhinTo.TabIndex = 4
        '
        'lblKara
        '
        Me.lblKara.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKara.Location = New System.Drawing.Point(680, 24)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(24, 19)
        Me.lblKara.TabIndex = 18
        Me.lblKara.Text = "～"
        Me.lblKara.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRoot
        '
        Me.cboRoot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoot.DropDownWidth = 88
        Me.cboRoot.Location = New System.Drawing.Point(376, 72)
        Me.cboRoot.MaxLength = 9
        Me.cboRoot.Name = c_STRROOT
        Me.cboRoot.Size = New System.Drawing.Size(88, 20)
        Me.cboRoot.Sorted = True
        Me.cboRoot.TabIndex = c_INTMAXDETAIL
        '
        'lblRoot
        '
        Me.lblRoot.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRoot.Location = New System.Drawing.Point(328, 72)
        Me.lblRoot.Name = "lblRoot"
        Me.lblRoot.Size = New System.Drawing.Size(48, 19)
        Me.lblRoot.TabIndex = 16
        Me.lblRoot.Text = "ルート"
        Me.lblRoot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboShounin
        '
        Me.cboShounin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShounin.DropDownWidth = 88
        Me.cboShounin.Location = New System.Drawing.Point(224, 72)
        Me.cboShounin.MaxLength = 9
        Me.cboShounin.Name = c_STRSHOUNIN
        Me.cboShounin.Size = New System.Drawing.Size(88, 20)
        Me.cboShounin.Sorted = True
        Me.cboShounin.TabIndex = 9
        '
        'cboNounyu
        '
        Me.cboNounyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNounyu.DropDownWidth = 240
        Me.cboNounyu.Location = New System.Drawing.Point(224, 48)
        Me.cboNounyu.MaxLength = 9
        Me.cboNounyu.Name = c_STRNOUNYUSAKI
        Me.cboNounyu.Size = New System.Drawing.Size(240, 20)
        Me.cboNounyu.Sorted = True
        Me.cboNounyu.TabIndex = 6
        '
        'cboKaiin
        '
        Me.cboKaiin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKaiin.DropDownWidth = 240
        Me.cboKaiin.Location = New System.Drawing.Point(224, 24)
        Me.cboKaiin.MaxLength = 9
        Me.cboKaiin.Name = c_STRKAIINSEIKYO
        Me.cboKaiin.Size = New System.Drawing.Size(240, 20)
        Me.cboKaiin.Sorted = True
        Me.cboKaiin.TabIndex = 2
        '
        'lblShounin
        '
        Me.lblShounin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShounin.Location = New System.Drawing.Point(168, 72)
        Me.lblShounin.Name = "lblShounin"
        Me.lblShounin.Size = New System.Drawing.Size(72, 19)
        Me.lblShounin.TabIndex = 12
        Me.lblShounin.Text = "承認状況"
        Me.lblShounin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNounyu
        '
        Me.lblNounyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyu.Location = New System.Drawing.Point(168, 48)
        Me.lblNounyu.Name = "lblNounyu"
        Me.lblNounyu.Size = New System.Drawing.Size(72, 19)
        Me.lblNounyu.TabIndex = 11
        Me.lblNounyu.Text = "納入先"
        Me.lblNounyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiin
        '
        Me.lblKaiin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiin.Location = New System.Drawing.Point(168, 24)
        Me.lblKaiin.Name = "lblKaiin"
        Me.lblKaiin.Size = New System.Drawing.Size(72, 19)
        Me.lblKaiin.TabIndex = c_INTMAXDETAIL
        Me.lblKaiin.Text = "会員生協"
        Me.lblKaiin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboJoukyo
        '
        Me.cboJoukyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoukyo.DropDownWidth = 104
        Me.cboJoukyo.Location = New System.Drawing.Point(56, 72)
        Me.cboJoukyo.MaxLength = 9
        Me.cboJoukyo.Name = "cboJoukyo"
        Me.cboJoukyo.Size = New System.Drawing.Size(104, 20)
        Me.cboJoukyo.TabIndex = 8
        '
        'cboJushinDT
        '
        Me.cboJushinDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinDT.DropDownWidth = 104
        Me.cboJushinDT.Location = New System.Drawing.Point(56, 48)
        Me.cboJushinDT.MaxLength = 9
        Me.cboJushinDT.Name = c_STRJUSHINDT
        Me.cboJushinDT.Size = New System.Drawing.Size(104, 20)
        Me.cboJushinDT.Sorted = True
        Me.cboJushinDT.TabIndex = 5
        '
        'cboSimeDT
        '
        Me.cboSimeDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeDT.DropDownWidth = 104
        Me.cboSimeDT.Location = New System.Drawing.Point(56, 24)
        Me.cboSimeDT.MaxLength = 9
        Me.cboSimeDT.Name = c_STRSIMEDT
        Me.cboSimeDT.Size = New System.Drawing.Size(104, 20)
        Me.cboSimeDT.Sorted = True
        Me.cboSimeDT.TabIndex = 1
        '
        'lblJoukyo
        '
        Me.lblJoukyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoukyo.Location = New System.Drawing.Point(8, 72)
        Me.lblJoukyo.Name = "lblJoukyo"
        Me.lblJoukyo.Size = New System.Drawing.Size(56, 19)
        Me.lblJoukyo.TabIndex = 6
        Me.lblJoukyo.Text = "状況"
        Me.lblJoukyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJushinDT
        '
        Me.lblJushinDT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJushinDT.Location = New System.Drawing.Point(8, 48)
        Me.lblJushinDT.Name = "lblJushinDT"
        Me.lblJushinDT.Size = New System.Drawing.Size(48, 19)
        Me.lblJushinDT.TabIndex = 5
        Me.lblJushinDT.Text = "受信日"
        Me.lblJushinDT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSimeDT
        '
        Me.lblSimeDT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeDT.Location = New System.Drawing.Point(8, 24)
        Me.lblSimeDT.Name = "lblSimeDT"
        Me.lblSimeDT.Size = New System.Drawing.Size(48, 19)
        Me.lblSimeDT.TabIndex = 4
        Me.lblSimeDT.Text = "締め日"
        Me.lblSimeDT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNouhinFrom
        '
        Me.cboNouhinFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinFrom.Location = New System.Drawing.Point(576, 24)
        Me.cboNouhinFrom.MaxLength = 9
        Me.cboNouhinFrom.Name = c_STRNOUHINDTFROM
        Me.cboNouhinFrom.Size = New System.Drawing.Size(88, 20)
        Me.cboNouhinFrom.Sorted = True
        Me.cboNouhinFrom.TabIndex = 3
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(472, 24)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(56, 19)
        Me.lblNouhin.TabIndex = 2
        Me.lblNouhin.Text = "納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtFree10, Me.txtFree9, Me.txtFree8, Me.txtFree7, Me.txtFree6, Me.txtFree5, Me.txtFree4, Me.txtFree3, Me.txtFree2, Me.txtFree1, Me.lblKDenTotal9, Me.lblKDenTotal8, Me.lblKDenTotal7, Me.lblKDenTotal6, Me.lblKDenTotal5, Me.lblKDenTotal4, Me.lblKDenTotal3, Me.lblKDenTotal2, Me.lblKDenTotal1, Me.lblKDenTotal10, Me.lblSDenTotal10, Me.lblSDenTotal9, Me.lblSDenTotal8, Me.lblSDenTotal7, Me.lblSDenTotal6, Me.lblSDenTotal5, Me.lblSDenTotal4, Me.lblSDenTotal3, Me.lblSDenTotal2, Me.lblSDenTotal1, Me.lblKNouhinDT10, Me.lblKNouhinDT9, Me.lblKNouhinDT8, Me.lblKNouhinDT7, Me.lblKNouhinDT6, Me.lblKNouhinDT5, Me.lblKNouhinDT4, Me.lblKNouhinDT3, Me.lblKNouhinDT2, Me.lblKNouhinDT1, Me.lblSNouhinDT10, Me.lblSNouhinDT9, Me.lblSNouhinDT8, Me.lblSNouhinDT7, Me.lblSNouhinDT6, Me.lblSNouhinDT4, Me.lblSNouhinDT5, Me.lblSNouhinDT3, Me.lblSNouhinDT2, Me.lblSNouhinDT1, Me.txtKaiinNM1, Me.ChkShounin10, Me.ChkShounin9, Me.ChkShounin8, Me.ChkShounin7, Me.ChkShounin6, Me.ChkShounin5, Me.ChkShounin4, Me.ChkShounin3, Me.ChkShounin2, Me.txtMShounin10, Me.txtMShounin9, Me.txtMShounin8, Me.txtMShounin7, Me.txtMShounin6, Me.txtMShounin5, Me.txtMShounin4, Me.txtMShounin3, Me.txtMShounin2, Me.txtJokyo10, Me.txtJokyo9, Me.txtJokyo8, Me.txtJokyo7, Me.txtJokyo6, Me.txtJokyo5, Me.txtJokyo4, Me.txtJokyo3, Me.txtJokyo2, Me.txtKaiinJigCD10, Me.txtKaiinJigCD9, Me.txtKaiinJigCD8, Me.txtKaiinJigCD7, Me.txtKaiinJigCD6, Me.txtKaiinJigCD5, Me.txtKaiinJigCD4, Me.txtKaiinJigCD3, Me.txtKaiinJigCD2, Me.txtNounyusakiCD10, Me.txtNounyusakiCD9, Me.txtNounyusakiCD8, Me.txtNounyusakiCD7, Me.txtNounyusakiCD6, Me.txtNounyusakiCD5, Me.txtNounyusakiCD4, Me.txtNounyusakiCD3, Me.txtNounyusakiCD2, Me.txtNounyuNM10, Me.txtNounyuNM9, Me.txtNounyuNM8, Me.txtNounyuNM7, Me.txtNounyuNM6, Me.txtNounyuNM5, Me.txtNounyuNM4, Me.txtNounyuNM3, Me.txtNounyuNM2, Me.txtRenDenNO10, Me.txtRenDenNO9, Me.txtRenDenNO8, Me.txtRenDenNO7, Me.txtRenDenNO6, Me.txtRenDenNO5, Me.txtRenDenNO4, Me.txtRenDenNO3, Me.txtRenDenNO2, Me.txtHachuJigCD10, Me.txtHachuJigCD9, Me.txtHachuJigCD8, Me.txtHachuJigCD7, Me.txtHachuJigCD6, Me.txtHachuJigCD5, Me.txtHachuJigCD4, Me.txtHachuJigCD3, Me.txtHachuJigCD2, Me.txtHachuSeiCD10, Me.txtHachuSeiCD9, Me.txtHachuSeiCD8, Me.txtHachuSeiCD7, Me.txtHachuSeiCD6, Me.txtHachuSeiCD5, Me.txtHachuSeiCD4, Me.txtHachuSeiCD3, Me.txtHachuSeiCD2, Me.txtKaiinNM9, Me.txtKaiinNM10, Me.txtKaiinNM8, Me.txtKaiinNM7, Me.txtKaiinNM6, Me.txtKaiinNM5, Me.txtKaiinNM4, Me.txtKaiinNM3, Me.txtKaiinNM2, Me.txtDenNO10, Me.txtDenNO9, Me.txtDenNO8, Me.txtDenNO7, Me.txtDenNO6, Me.txtDenNO5, Me.txtDenNO4, Me.txtDenNO3, Me.txtDenNO2, Me.txtMRoot10, Me.txtMRoot9, Me.txtMRoot8, Me.txtMRoot7, Me.txtMRoot6, Me.txtMRoot5, Me.txtMRoot4, Me.txtMRoot3, Me.txtMSimeDT10, Me.txtMSimeDT9, Me.txtMSimeDT8, Me.txtMSimeDT7, Me.txtMSimeDT6, Me.txtMSimeDT5, Me.txtMSimeDT4, Me.ChkPrint10, Me.ChkPrint9, Me.ChkPrint8, Me.ChkPrint7, Me.ChkPrint6, Me.ChkPrint4, Me.ChkPrint5, Me.btnMeisai10, Me.btnMeisai9, Me.btnMeisai8, Me.btnMeisai7, Me.btnMeisai6, Me.btnMeisai5, Me.btnMeisai4, Me.ChkPrint3, Me.ChkPrint2, Me.txtMRoot2, Me.txtMSimeDT3, Me.btnMeisai3, Me.txtMSimeDT2, Me.btnMeisai2, Me.txtMRoot1, Me.txtRenDenNO1, Me.ChkPrint1, Me.btnMeisai1, Me.txtMSimeDT1, Me.txtNounyuNM1, Me.txtNounyusakiCD1, Me.txtHachuSeiCD1, Me.txtKaiinJigCD1, Me.ChkShounin1, Me.lblMRoot, Me.lblKNouhinDT, Me.lblKDenTotal, Me.lblRenDenNO, Me.lblNounyuNM, Me.lblNounyusakiCD, Me.lblKaiinJigCD, Me.lblMShounin, Me.lblJokyo, Me.ctlVScrollBar, Me.lblDenNO, Me.lblFree, Me.lblHachuJigCD, Me.lblKaiinNM, Me.lblHachuSeiCD, Me.txtHachuJigCD1, Me.txtJokyo1, Me.txtDenNO1, Me.txtMShounin1, Me.lblSDenTotal, Me.lblSNouhinDT, Me.lblMSimeDT, Me.lblPrint, Me.lblMeisai})
        Me.grpDetail.Location = New System.Drawing.Point(c_INTMAXDETAIL, 128)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(958, 496)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "明細情報"
        '
        'lblKDenTotal9
        '
        Me.lblKDenTotal9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal9.Location = New System.Drawing.Point(240, 413)
        Me.lblKDenTotal9.Name = "lblKDenTotal9"
        Me.lblKDenTotal9.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal9.TabIndex = 409
        Me.lblKDenTotal9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal8
        '
        Me.lblKDenTotal8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal8.Location = New System.Drawing.Point(240, 372)
        Me.lblKDenTotal8.Name = "lblKDenTotal8"
        Me.lblKDenTotal8.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal8.TabIndex = 408
        Me.lblKDenTotal8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal7
        '
        Me.lblKDenTotal7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal7.Location = New System.Drawing.Point(240, 331)
        Me.lblKDenTotal7.Name = "lblKDenTotal7"
        Me.lblKDenTotal7.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal7.TabIndex = 407
        Me.lblKDenTotal7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal6
        '
        Me.lblKDenTotal6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal6.Location = New System.Drawing.Point(240, 290)
        Me.lblKDenTotal6.Name = "lblKDenTotal6"
        Me.lblKDenTotal6.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal6.TabIndex = 406
        Me.lblKDenTotal6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal5
        '
        Me.lblKDenTotal5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal5.Location = New System.Drawing.Point(240, 249)
        Me.lblKDenTotal5.Name = "lblKDenTotal5"
        Me.lblKDenTotal5.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal5.TabIndex = 405
        Me.lblKDenTotal5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal4
        '
        Me.lblKDenTotal4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal4.Location = New System.Drawing.Point(240, 208)
        Me.lblKDenTotal4.Name = "lblKDenTotal4"
        Me.lblKDenTotal4.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal4.TabIndex = 404
        Me.lblKDenTotal4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal3
        '
        Me.lblKDenTotal3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal3.Location = New System.Drawing.Point(240, 167)
        Me.lblKDenTotal3.Name = "lblKDenTotal3"
        Me.lblKDenTotal3.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal3.TabIndex = 403
        Me.lblKDenTotal3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal2
        '
        Me.lblKDenTotal2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal2.Location = New System.Drawing.Point(240, 126)
        Me.lblKDenTotal2.Name = "lblKDenTotal2"
        Me.lblKDenTotal2.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal2.TabIndex = 402
        Me.lblKDenTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal1
        '
        Me.lblKDenTotal1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal1.Location = New System.Drawing.Point(240, 85)
        Me.lblKDenTotal1.Name = "lblKDenTotal1"
        Me.lblKDenTotal1.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal1.TabIndex = 401
        Me.lblKDenTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKDenTotal10
        '
        Me.lblKDenTotal10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKDenTotal10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKDenTotal10.Location = New System.Drawing.Point(240, 454)
        Me.lblKDenTotal10.Name = "lblKDenTotal10"
        Me.lblKDenTotal10.Size = New System.Drawing.Size(99, 20)
        Me.lblKDenTotal10.TabIndex = 400
        Me.lblKDenTotal10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal10
        '
        Me.lblSDenTotal10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal10.Location = New System.Drawing.Point(240, 434)
        Me.lblSDenTotal10.Name = "lblSDenTotal10"
        Me.lblSDenTotal10.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal10.TabIndex = 399
        Me.lblSDenTotal10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal9
        '
        Me.lblSDenTotal9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal9.Location = New System.Drawing.Point(240, 393)
        Me.lblSDenTotal9.Name = "lblSDenTotal9"
        Me.lblSDenTotal9.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal9.TabIndex = 398
        Me.lblSDenTotal9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal8
        '
        Me.lblSDenTotal8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal8.Location = New System.Drawing.Point(240, 352)
        Me.lblSDenTotal8.Name = "lblSDenTotal8"
        Me.lblSDenTotal8.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal8.TabIndex = 397
        Me.lblSDenTotal8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal7
        '
        Me.lblSDenTotal7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal7.Location = New System.Drawing.Point(240, 311)
        Me.lblSDenTotal7.Name = "lblSDenTotal7"
        Me.lblSDenTotal7.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal7.TabIndex = 396
        Me.lblSDenTotal7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal6
        '
        Me.lblSDenTotal6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal6.Location = New System.Drawing.Point(240, 270)
        Me.lblSDenTotal6.Name = "lblSDenTotal6"
        Me.lblSDenTotal6.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal6.TabIndex = 395
        Me.lblSDenTotal6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal5
        '
        Me.lblSDenTotal5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal5.Location = New System.Drawing.Point(240, 229)
        Me.lblSDenTotal5.Name = "lblSDenTotal5"
        Me.lblSDenTotal5.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal5.TabIndex = 394
        Me.lblSDenTotal5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal4
        '
        Me.lblSDenTotal4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal4.Location = New System.Drawing.Point(240, 188)
        Me.lblSDenTotal4.Name = "lblSDenTotal4"
        Me.lblSDenTotal4.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal4.TabIndex = 393
        Me.lblSDenTotal4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal3
        '
        Me.lblSDenTotal3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal3.Location = New System.Drawing.Point(240, 147)
        Me.lblSDenTotal3.Name = "lblSDenTotal3"
        Me.lblSDenTotal3.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal3.TabIndex = 392
        Me.lblSDenTotal3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal2
        '
        Me.lblSDenTotal2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal2.Location = New System.Drawing.Point(240, 106)
        Me.lblSDenTotal2.Name = "lblSDenTotal2"
        Me.lblSDenTotal2.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal2.TabIndex = 391
        Me.lblSDenTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDenTotal1
        '
        Me.lblSDenTotal1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSDenTotal1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSDenTotal1.Location = New System.Drawing.Point(240, 65)
        Me.lblSDenTotal1.Name = "lblSDenTotal1"
        Me.lblSDenTotal1.Size = New System.Drawing.Size(99, 20)
        Me.lblSDenTotal1.TabIndex = 390
        Me.lblSDenTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKNouhinDT10
        '
        Me.lblKNouhinDT10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT10.Location = New System.Drawing.Point(160, 454)
        Me.lblKNouhinDT10.Name = "lblKNouhinDT10"
        Me.lblKNouhinDT10.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT10.TabIndex = 389
        Me.lblKNouhinDT10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT9
        '
        Me.lblKNouhinDT9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT9.Location = New System.Drawing.Point(160, 413)
        Me.lblKNouhinDT9.Name = "lblKNouhinDT9"
        Me.lblKNouhinDT9.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT9.TabIndex = 388
        Me.lblKNouhinDT9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT8
        '
        Me.lblKNouhinDT8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT8.Location = New System.Drawing.Point(160, 372)
        Me.lblKNouhinDT8.Name = "lblKNouhinDT8"
        Me.lblKNouhinDT8.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT8.TabIndex = 387
        Me.lblKNouhinDT8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT7
        '
        Me.lblKNouhinDT7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT7.Location = New System.Drawing.Point(160, 331)
        Me.lblKNouhinDT7.Name = "lblKNouhinDT7"
        Me.lblKNouhinDT7.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT7.TabIndex = 386
        Me.lblKNouhinDT7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT6
        '
        Me.lblKNouhinDT6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT6.Location = New System.Drawing.Point(160, 290)
        Me.lblKNouhinDT6.Name = "lblKNouhinDT6"
        Me.lblKNouhinDT6.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT6.TabIndex = 385
        Me.lblKNouhinDT6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT5
        '
        Me.lblKNouhinDT5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT5.Location = New System.Drawing.Point(160, 249)
        Me.lblKNouhinDT5.Name = "lblKNouhinDT5"
        Me.lblKNouhinDT5.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT5.TabIndex = 384
        Me.lblKNouhinDT5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT4
        '
        Me.lblKNouhinDT4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT4.Location = New System.Drawing.Point(160, 208)
        Me.lblKNouhinDT4.Name = "lblKNouhinDT4"
        Me.lblKNouhinDT4.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT4.TabIndex = 383
        Me.lblKNouhinDT4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT3
        '
        Me.lblKNouhinDT3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT3.Location = New System.Drawing.Point(160, 167)
        Me.lblKNouhinDT3.Name = "lblKNouhinDT3"
        Me.lblKNouhinDT3.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT3.TabIndex = 382
        Me.lblKNouhinDT3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT2
        '
        Me.lblKNouhinDT2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT2.Location = New System.Drawing.Point(160, 126)
        Me.lblKNouhinDT2.Name = "lblKNouhinDT2"
        Me.lblKNouhinDT2.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT2.TabIndex = 381
        Me.lblKNouhinDT2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKNouhinDT1
        '
        Me.lblKNouhinDT1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblKNouhinDT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKNouhinDT1.Location = New System.Drawing.Point(160, 85)
        Me.lblKNouhinDT1.Name = "lblKNouhinDT1"
        Me.lblKNouhinDT1.Size = New System.Drawing.Size(80, 20)
        Me.lblKNouhinDT1.TabIndex = 380
        Me.lblKNouhinDT1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT10
        '
        Me.lblSNouhinDT10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT10.Location = New System.Drawing.Point(160, 434)
        Me.lblSNouhinDT10.Name = "lblSNouhinDT10"
        Me.lblSNouhinDT10.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT10.TabIndex = 379
        Me.lblSNouhinDT10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT9
        '
        Me.lblSNouhinDT9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT9.Location = New System.Drawing.Point(160, 393)
        Me.lblSNouhinDT9.Name = "lblSNouhinDT9"
        Me.lblSNouhinDT9.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT9.TabIndex = 378
        Me.lblSNouhinDT9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT8
        '
        Me.lblSNouhinDT8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT8.Location = New System.Drawing.Point(160, 352)
        Me.lblSNouhinDT8.Name = "lblSNouhinDT8"
        Me.lblSNouhinDT8.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT8.TabIndex = 377
        Me.lblSNouhinDT8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT7
        '
        Me.lblSNouhinDT7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT7.Location = New System.Drawing.Point(160, 311)
        Me.lblSNouhinDT7.Name = "lblSNouhinDT7"
        Me.lblSNouhinDT7.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT7.TabIndex = 376
        Me.lblSNouhinDT7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT6
        '
        Me.lblSNouhinDT6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT6.Location = New System.Drawing.Point(160, 270)
        Me.lblSNouhinDT6.Name = "lblSNouhinDT6"
        Me.lblSNouhinDT6.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT6.TabIndex = 375
        Me.lblSNouhinDT6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT4
        '
        Me.lblSNouhinDT4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT4.Location = New System.Drawing.Point(160, 188)
        Me.lblSNouhinDT4.Name = "lblSNouhinDT4"
        Me.lblSNouhinDT4.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT4.TabIndex = 374
        Me.lblSNouhinDT4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT5
        '
        Me.lblSNouhinDT5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT5.Location = New System.Drawing.Point(160, 229)
        Me.lblSNouhinDT5.Name = "lblSNouhinDT5"
        Me.lblSNouhinDT5.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT5.TabIndex = 373
        Me.lblSNouhinDT5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT3
        '
        Me.lblSNouhinDT3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT3.Location = New System.Drawing.Point(160, 147)
        Me.lblSNouhinDT3.Name = "lblSNouhinDT3"
        Me.lblSNouhinDT3.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT3.TabIndex = 372
        Me.lblSNouhinDT3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT2
        '
        Me.lblSNouhinDT2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT2.Location = New System.Drawing.Point(160, 106)
        Me.lblSNouhinDT2.Name = "lblSNouhinDT2"
        Me.lblSNouhinDT2.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT2.TabIndex = 371
        Me.lblSNouhinDT2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSNouhinDT1
        '
        Me.lblSNouhinDT1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblSNouhinDT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSNouhinDT1.Location = New System.Drawing.Point(160, 65)
        Me.lblSNouhinDT1.Name = "lblSNouhinDT1"
        Me.lblSNouhinDT1.Size = New System.Drawing.Size(80, 20)
        Me.lblSNouhinDT1.TabIndex = 370
        Me.lblSNouhinDT1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKaiinNM1
        '
        Me.txtKaiinNM1.AllowLower = False
        Me.txtKaiinNM1.AllowNumber = False
        Me.txtKaiinNM1.AllowUpper = False
        Me.txtKaiinNM1.AutoSize = False
        Me.txtKaiinNM1.HankakuOnly = False
        Me.txtKaiinNM1.HighlightText = True
        Me.txtKaiinNM1.Location = New System.Drawing.Point(427, 65)
        Me.txtKaiinNM1.MaxLength = 50
        Me.txtKaiinNM1.Name = "txtKaiinNM1"
        Me.txtKaiinNM1.ReadOnly = True
        Me.txtKaiinNM1.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM1.TabIndex = 369
        Me.txtKaiinNM1.TabStop = False
        Me.txtKaiinNM1.Text = ""
        Me.txtKaiinNM1.ZenkakuOnly = False
        '
        'ChkShounin10
        '
        Me.ChkShounin10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin10.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin10.Location = New System.Drawing.Point(872, 454)
        Me.ChkShounin10.Name = "ChkShounin10"
        Me.ChkShounin10.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin10.TabIndex = 190
        '
        'ChkShounin9
        '
        Me.ChkShounin9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin9.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin9.Location = New System.Drawing.Point(872, 413)
        Me.ChkShounin9.Name = "ChkShounin9"
        Me.ChkShounin9.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin9.TabIndex = 171
        '
        'ChkShounin8
        '
        Me.ChkShounin8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin8.Location = New System.Drawing.Point(872, 372)
        Me.ChkShounin8.Name = "ChkShounin8"
        Me.ChkShounin8.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin8.TabIndex = 152
        '
        'ChkShounin7
        '
        Me.ChkShounin7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin7.Location = New System.Drawing.Point(872, 331)
        Me.ChkShounin7.Name = "ChkShounin7"
        Me.ChkShounin7.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin7.TabIndex = 133
        '
        'ChkShounin6
        '
        Me.ChkShounin6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin6.Location = New System.Drawing.Point(872, 290)
        Me.ChkShounin6.Name = "ChkShounin6"
        Me.ChkShounin6.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin6.TabIndex = 114
        '
        'ChkShounin5
        '
        Me.ChkShounin5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin5.Location = New System.Drawing.Point(872, 249)
        Me.ChkShounin5.Name = "ChkShounin5"
        Me.ChkShounin5.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin5.TabIndex = 95
        '
        'ChkShounin4
        '
        Me.ChkShounin4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin4.Location = New System.Drawing.Point(872, 208)
        Me.ChkShounin4.Name = "ChkShounin4"
        Me.ChkShounin4.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin4.TabIndex = 76
        '
        'ChkShounin3
        '
        Me.ChkShounin3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin3.Location = New System.Drawing.Point(872, 167)
        Me.ChkShounin3.Name = "ChkShounin3"
        Me.ChkShounin3.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin3.TabIndex = 57
        '
        'ChkShounin2
        '
        Me.ChkShounin2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin2.Location = New System.Drawing.Point(872, 126)
        Me.ChkShounin2.Name = "ChkShounin2"
        Me.ChkShounin2.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin2.TabIndex = 38
        '
        'txtMShounin10
        '
        Me.txtMShounin10.AllowLower = False
        Me.txtMShounin10.AllowNumber = False
        Me.txtMShounin10.AllowUpper = False
        Me.txtMShounin10.HankakuOnly = False
        Me.txtMShounin10.HighlightText = True
        Me.txtMShounin10.Location = New System.Drawing.Point(872, 434)
        Me.txtMShounin10.MaxLength = 50
        Me.txtMShounin10.Name = "txtMShounin10"
        Me.txtMShounin10.ReadOnly = True
        Me.txtMShounin10.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin10.TabIndex = 181
        Me.txtMShounin10.TabStop = False
        Me.txtMShounin10.Text = ""
        Me.txtMShounin10.ZenkakuOnly = False
        '
        'txtMShounin9
        '
        Me.txtMShounin9.AllowLower = False
        Me.txtMShounin9.AllowNumber = False
        Me.txtMShounin9.AllowUpper = False
        Me.txtMShounin9.HankakuOnly = False
        Me.txtMShounin9.HighlightText = True
        Me.txtMShounin9.Location = New System.Drawing.Point(872, 393)
        Me.txtMShounin9.MaxLength = 50
        Me.txtMShounin9.Name = "txtMShounin9"
        Me.txtMShounin9.ReadOnly = True
        Me.txtMShounin9.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin9.TabIndex = 162
        Me.txtMShounin9.TabStop = False
        Me.txtMShounin9.Text = ""
        Me.txtMShounin9.ZenkakuOnly = False
        '
        'txtMShounin8
        '
        Me.txtMShounin8.AllowLower = False
        Me.txtMShounin8.AllowNumber = False
        Me.txtMShounin8.AllowUpper = False
        Me.txtMShounin8.HankakuOnly = False
        Me.txtMShounin8.HighlightText = True
        Me.txtMShounin8.Location = New System.Drawing.Point(872, 352)
        Me.txtMShounin8.MaxLength = 50
        Me.txtMShounin8.Name = "txtMShounin8"
        Me.txtMShounin8.ReadOnly = True
        Me.txtMShounin8.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin8.TabIndex = 143
        Me.txtMShounin8.TabStop = False
        Me.txtMShounin8.Text = ""
        Me.txtMShounin8.ZenkakuOnly = False
        '
        'txtMShounin7
        '
        Me.txtMShounin7.AllowLower = False
        Me.txtMShounin7.AllowNumber = False
        Me.txtMShounin7.AllowUpper = False
        Me.txtMShounin7.HankakuOnly = False
        Me.txtMShounin7.HighlightText = True
        Me.txtMShounin7.Location = New System.Drawing.Point(872, 311)
        Me.txtMShounin7.MaxLength = 50
        Me.txtMShounin7.Name = "txtMShounin7"
        Me.txtMShounin7.ReadOnly = True
        Me.txtMShounin7.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin7.TabIndex = 124
        Me.txtMShounin7.TabStop = False
        Me.txtMShounin7.Text = ""
        Me.txtMShounin7.ZenkakuOnly = False
        '
        'txtMShounin6
        '
        Me.txtMShounin6.AllowLower = False
        Me.txtMShounin6.AllowNumber = False
        Me.txtMShounin6.AllowUpper = False
        Me.txtMShounin6.HankakuOnly = False
        Me.txtMShounin6.HighlightText = True
        Me.txtMShounin6.Location = New System.Drawing.Point(872, 270)
        Me.txtMShounin6.MaxLength = 50
        Me.txtMShounin6.Name = "txtMShounin6"
        Me.txtMShounin6.ReadOnly = True
        Me.txtMShounin6.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin6.TabIndex = 105
        Me.txtMShounin6.TabStop = False
        Me.txtMShounin6.Text = ""
        Me.txtMShounin6.ZenkakuOnly = False
        '
        'txtMShounin5
        '
        Me.txtMShounin5.AllowLower = False
        Me.txtMShounin5.AllowNumber = False
        Me.txtMShounin5.AllowUpper = False
        Me.txtMShounin5.HankakuOnly = False
        Me.txtMShounin5.HighlightText = True
        Me.txtMShounin5.Location = New System.Drawing.Point(872, 229)
        Me.txtMShounin5.MaxLength = 50
        Me.txtMShounin5.Name = "txtMShounin5"
        Me.txtMShounin5.ReadOnly = True
        Me.txtMShounin5.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin5.TabIndex = 86
        Me.txtMShounin5.TabStop = False
        Me.txtMShounin5.Text = ""
        Me.txtMShounin5.ZenkakuOnly = False
        '
        'txtMShounin4
        '
        Me.txtMShounin4.AllowLower = False
        Me.txtMShounin4.AllowNumber = False
        Me.txtMShounin4.AllowUpper = False
        Me.txtMShounin4.HankakuOnly = False
        Me.txtMShounin4.HighlightText = True
        Me.txtMShounin4.Location = New System.Drawing.Point(872, 188)
        Me.txtMShounin4.MaxLength = 50
        Me.txtMShounin4.Name = "txtMShounin4"
        Me.txtMShounin4.ReadOnly = True
        Me.txtMShounin4.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin4.TabIndex = 67
        Me.txtMShounin4.TabStop = False
        Me.txtMShounin4.Text = ""
        Me.txtMShounin4.ZenkakuOnly = False
        '
        'txtMShounin3
        '
        Me.txtMShounin3.AllowLower = False
        Me.txtMShounin3.AllowNumber = False
        Me.txtMShounin3.AllowUpper = False
        Me.txtMShounin3.HankakuOnly = False
        Me.txtMShounin3.HighlightText = True
        Me.txtMShounin3.Location = New System.Drawing.Point(872, 147)
        Me.txtMShounin3.MaxLength = 50
        Me.txtMShounin3.Name = "txtMShounin3"
        Me.txtMShounin3.ReadOnly = True
        Me.txtMShounin3.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin3.TabIndex = 48
        Me.txtMShounin3.TabStop = False
        Me.txtMShounin3.Text = ""
        Me.txtMShounin3.ZenkakuOnly = False
        '
        'txtMShounin2
        '
        Me.txtMShounin2.AllowLower = False
        Me.txtMShounin2.AllowNumber = False
        Me.txtMShounin2.AllowUpper = False
        Me.txtMShounin2.HankakuOnly = False
        Me.txtMShounin2.HighlightText = True
        Me.txtMShounin2.Location = New System.Drawing.Point(872, 106)
        Me.txtMShounin2.MaxLength = 50
        Me.txtMShounin2.Name = "txtMShounin2"
        Me.txtMShounin2.ReadOnly = True
        Me.txtMShounin2.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin2.TabIndex = 29
        Me.txtMShounin2.TabStop = False
        Me.txtMShounin2.Text = ""
        Me.txtMShounin2.ZenkakuOnly = False
        '
        'txtJokyo10
        '
        Me.txtJokyo10.AllowLower = False
        Me.txtJokyo10.AllowNumber = False
        Me.txtJokyo10.AllowUpper = False
        Me.txtJokyo10.AutoSize = False
        Me.txtJokyo10.HankakuOnly = False
        Me.txtJokyo10.HighlightText = True
        Me.txtJokyo10.Location = New System.Drawing.Point(776, 434)
        Me.txtJokyo10.MaxLength = 50
        Me.txtJokyo10.Name = "txtJokyo10"
        Me.txtJokyo10.ReadOnly = True
        Me.txtJokyo10.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo10.TabIndex = 180
        Me.txtJokyo10.TabStop = False
        Me.txtJokyo10.Text = ""
        Me.txtJokyo10.ZenkakuOnly = False
        '
        'txtJokyo9
        '
        Me.txtJokyo9.AllowLower = False
        Me.txtJokyo9.AllowNumber = False
        Me.txtJokyo9.AllowUpper = False
        Me.txtJokyo9.AutoSize = False
        Me.txtJokyo9.HankakuOnly = False
        Me.txtJokyo9.HighlightText = True
        Me.txtJokyo9.Location = New System.Drawing.Point(776, 393)
        Me.txtJokyo9.MaxLength = 50
        Me.txtJokyo9.Name = "txtJokyo9"
        Me.txtJokyo9.ReadOnly = True
        Me.txtJokyo9.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo9.TabIndex = 161
        Me.txtJokyo9.TabStop = False
        Me.txtJokyo9.Text = ""
        Me.txtJokyo9.ZenkakuOnly = False
        '
        'txtJokyo8
        '
        Me.txtJokyo8.AllowLower = False
        Me.txtJokyo8.AllowNumber = False
        Me.txtJokyo8.AllowUpper = False
        Me.txtJokyo8.AutoSize = False
        Me.txtJokyo8.HankakuOnly = False
        Me.txtJokyo8.HighlightText = True
        Me.txtJokyo8.Location = New System.Drawing.Point(776, 352)
        Me.txtJokyo8.MaxLength = 50
        Me.txtJokyo8.Name = "txtJokyo8"
        Me.txtJokyo8.ReadOnly = True
        Me.txtJokyo8.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo8.TabIndex = 142
        Me.txtJokyo8.TabStop = False
        Me.txtJokyo8.Text = ""
        Me.txtJokyo8.ZenkakuOnly = False
        '
        'txtJokyo7
        '
        Me.txtJokyo7.AllowLower = False
        Me.txtJokyo7.AllowNumber = False
        Me.txtJokyo7.AllowUpper = False
        Me.txtJokyo7.AutoSize = False
        Me.txtJokyo7.HankakuOnly = False
        Me.txtJokyo7.HighlightText = True
        Me.txtJokyo7.Location = New System.Drawing.Point(776, 311)
        Me.txtJokyo7.MaxLength = 50
        Me.txtJokyo7.Name = "txtJokyo7"
        Me.txtJokyo7.ReadOnly = True
        Me.txtJokyo7.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo7.TabIndex = 123
        Me.txtJokyo7.TabStop = False
        Me.txtJokyo7.Text = ""
        Me.txtJokyo7.ZenkakuOnly = False
        '
        'txtJokyo6
        '
        Me.txtJokyo6.AllowLower = False
        Me.txtJokyo6.AllowNumber = False
        Me.txtJokyo6.AllowUpper = False
        Me.txtJokyo6.AutoSize = False
        Me.txtJokyo6.HankakuOnly = False
        Me.txtJokyo6.HighlightText = True
        Me.txtJokyo6.Location = New System.Drawing.Point(776, 270)
        Me.txtJokyo6.MaxLength = 50
        Me.txtJokyo6.Name = "txtJokyo6"
        Me.txtJokyo6.ReadOnly = True
        Me.txtJokyo6.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo6.TabIndex = 104
        Me.txtJokyo6.TabStop = False
        Me.txtJokyo6.Text = ""
        Me.txtJokyo6.ZenkakuOnly = False
        '
        'txtJokyo5
        '
        Me.txtJokyo5.AllowLower = False
        Me.txtJokyo5.AllowNumber = False
        Me.txtJokyo5.AllowUpper = False
        Me.txtJokyo5.AutoSize = False
        Me.txtJokyo5.HankakuOnly = False
        Me.txtJokyo5.HighlightText = True
        Me.txtJokyo5.Location = New System.Drawing.Point(776, 229)
        Me.txtJokyo5.MaxLength = 50
        Me.txtJokyo5.Name = "txtJokyo5"
        Me.txtJokyo5.ReadOnly = True
        Me.txtJokyo5.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo5.TabIndex = 85
        Me.txtJokyo5.TabStop = False
        Me.txtJokyo5.Text = ""
        Me.txtJokyo5.ZenkakuOnly = False
        '
        'txtJokyo4
        '
        Me.txtJokyo4.AllowLower = False
        Me.txtJokyo4.AllowNumber = False
        Me.txtJokyo4.AllowUpper = False
        Me.txtJokyo4.AutoSize = False
        Me.txtJokyo4.HankakuOnly = False
        Me.txtJokyo4.HighlightText = True
        Me.txtJokyo4.Location = New System.Drawing.Point(776, 188)
        Me.txtJokyo4.MaxLength = 50
        Me.txtJokyo4.Name = "txtJokyo4"
        Me.txtJokyo4.ReadOnly = True
        Me.txtJokyo4.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo4.TabIndex = 66
        Me.txtJokyo4.TabStop = False
        Me.txtJokyo4.Text = ""
        Me.txtJokyo4.ZenkakuOnly = False
        '
        'txtJokyo3
        '
        Me.txtJokyo3.AllowLower = False
        Me.txtJokyo3.AllowNumber = False
        Me.txtJokyo3.AllowUpper = False
        Me.txtJokyo3.AutoSize = False
        Me.txtJokyo3.HankakuOnly = False
        Me.txtJokyo3.HighlightText = True
        Me.txtJokyo3.Location = New System.Drawing.Point(776, 147)
        Me.txtJokyo3.MaxLength = 50
        Me.txtJokyo3.Name = "txtJokyo3"
        Me.txtJokyo3.ReadOnly = True
        Me.txtJokyo3.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo3.TabIndex = 47
        Me.txtJokyo3.TabStop = False
        Me.txtJokyo3.Text = ""
        Me.txtJokyo3.ZenkakuOnly = False
        '
        'txtJokyo2
        '
        Me.txtJokyo2.AllowLower = False
        Me.txtJokyo2.AllowNumber = False
        Me.txtJokyo2.AllowUpper = False
        Me.txtJokyo2.AutoSize = False
        Me.txtJokyo2.HankakuOnly = False
        Me.txtJokyo2.HighlightText = True
        Me.txtJokyo2.Location = New System.Drawing.Point(776, 106)
        Me.txtJokyo2.MaxLength = 50
        Me.txtJokyo2.Name = "txtJokyo2"
        Me.txtJokyo2.ReadOnly = True
        Me.txtJokyo2.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo2.TabIndex = 28
        Me.txtJokyo2.TabStop = False
        Me.txtJokyo2.Text = ""
        Me.txtJokyo2.ZenkakuOnly = False
        '
        'txtKaiinJigCD10
        '
        Me.txtKaiinJigCD10.AllowLower = False
        Me.txtKaiinJigCD10.AllowNumber = False
        Me.txtKaiinJigCD10.AllowUpper = False
        Me.txtKaiinJigCD10.AutoSize = False
        Me.txtKaiinJigCD10.HankakuOnly = False
        Me.txtKaiinJigCD10.HighlightText = True
        Me.txtKaiinJigCD10.Location = New System.Drawing.Point(666, 454)
        Me.txtKaiinJigCD10.MaxLength = 50
        Me.txtKaiinJigCD10.Name = "txtKaiinJigCD10"
        Me.txtKaiinJigCD10.ReadOnly = True
        Me.txtKaiinJigCD10.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD10.TabIndex = 189
        Me.txtKaiinJigCD10.TabStop = False
        Me.txtKaiinJigCD10.Text = ""
        Me.txtKaiinJigCD10.ZenkakuOnly = False
        '
        'txtKaiinJigCD9
        '
        Me.txtKaiinJigCD9.AllowLower = False
        Me.txtKaiinJigCD9.AllowNumber = False
        Me.txtKaiinJigCD9.AllowUpper = False
        Me.txtKaiinJigCD9.AutoSize = False
        Me.txtKaiinJigCD9.HankakuOnly = False
        Me.txtKaiinJigCD9.HighlightText = True
        Me.txtKaiinJigCD9.Location = New System.Drawing.Point(666, 413)
        Me.txtKaiinJigCD9.MaxLength = 50
        Me.txtKaiinJigCD9.Name = "txtKaiinJigCD9"
        Me.txtKaiinJigCD9.ReadOnly = True
        Me.txtKaiinJigCD9.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD9.TabIndex = 170
        Me.txtKaiinJigCD9.TabStop = False
        Me.txtKaiinJigCD9.Text = ""
        Me.txtKaiinJigCD9.ZenkakuOnly = False
        '
        'txtKaiinJigCD8
        '
        Me.txtKaiinJigCD8.AllowLower = False
        Me.txtKaiinJigCD8.AllowNumber = False
        Me.txtKaiinJigCD8.AllowUpper = False
        Me.txtKaiinJigCD8.AutoSize = False
        Me.txtKaiinJigCD8.HankakuOnly = False
        Me.txtKaiinJigCD8.HighlightText = True
        Me.txtKaiinJigCD8.Location = New System.Drawing.Point(666, 372)
        Me.txtKaiinJigCD8.MaxLength = 50
        Me.txtKaiinJigCD8.Name = "txtKaiinJigCD8"
        Me.txtKaiinJigCD8.ReadOnly = True
        Me.txtKaiinJigCD8.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD8.TabIndex = 151
        Me.txtKaiinJigCD8.TabStop = False
        Me.txtKaiinJigCD8.Text = ""
        Me.txtKaiinJigCD8.ZenkakuOnly = False
        '
        'txtKaiinJigCD7
        '
        Me.txtKaiinJigCD7.AllowLower = False
        Me.txtKaiinJigCD7.AllowNumber = False
        Me.txtKaiinJigCD7.AllowUpper = False
        Me.txtKaiinJigCD7.AutoSize = False
        Me.txtKaiinJigCD7.HankakuOnly = False
        Me.txtKaiinJigCD7.HighlightText = True
        Me.txtKaiinJigCD7.Location = New System.Drawing.Point(666, 331)
        Me.txtKaiinJigCD7.MaxLength = 50
        Me.txtKaiinJigCD7.Name = "txtKaiinJigCD7"
        Me.txtKaiinJigCD7.ReadOnly = True
        Me.txtKaiinJigCD7.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD7.TabIndex = 132
        Me.txtKaiinJigCD7.TabStop = False
        Me.txtKaiinJigCD7.Text = ""
        Me.txtKaiinJigCD7.ZenkakuOnly = False
        '
        'txtKaiinJigCD6
        '
        Me.txtKaiinJigCD6.AllowLower = False
        Me.txtKaiinJigCD6.AllowNumber = False
        Me.txtKaiinJigCD6.AllowUpper = False
        Me.txtKaiinJigCD6.AutoSize = False
        Me.txtKaiinJigCD6.HankakuOnly = False
        Me.txtKaiinJigCD6.HighlightText = True
        Me.txtKaiinJigCD6.Location = New System.Drawing.Point(666, 290)
        Me.txtKaiinJigCD6.MaxLength = 50
        Me.txtKaiinJigCD6.Name = "txtKaiinJigCD6"
        Me.txtKaiinJigCD6.ReadOnly = True
        Me.txtKaiinJigCD6.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD6.TabIndex = 113
        Me.txtKaiinJigCD6.TabStop = False
        Me.txtKaiinJigCD6.Text = ""
        Me.txtKaiinJigCD6.ZenkakuOnly = False
        '
        'txtKaiinJigCD5
        '
        Me.txtKaiinJigCD5.AllowLower = False
        Me.txtKaiinJigCD5.AllowNumber = False
        Me.txtKaiinJigCD5.AllowUpper = False
        Me.txtKaiinJigCD5.AutoSize = False
        Me.txtKaiinJigCD5.HankakuOnly = False
        Me.txtKaiinJigCD5.HighlightText = True
        Me.txtKaiinJigCD5.Location = New System.Drawing.Point(666, 249)
        Me.txtKaiinJigCD5.MaxLength = 50
        Me.txtKaiinJigCD5.Name = "txtKaiinJigCD5"
        Me.txtKaiinJigCD5.ReadOnly = True
        Me.txtKaiinJigCD5.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD5.TabIndex = 94
        Me.txtKaiinJigCD5.TabStop = False
        Me.txtKaiinJigCD5.Text = ""
        Me.txtKaiinJigCD5.ZenkakuOnly = False
        '
        'txtKaiinJigCD4
        '
        Me.txtKaiinJigCD4.AllowLower = False
        Me.txtKaiinJigCD4.AllowNumber = False
        Me.txtKaiinJigCD4.AllowUpper = False
        Me.txtKaiinJigCD4.AutoSize = False
        Me.txtKaiinJigCD4.HankakuOnly = False
        Me.txtKaiinJigCD4.HighlightText = True
        Me.txtKaiinJigCD4.Location = New System.Drawing.Point(666, 208)
        Me.txtKaiinJigCD4.MaxLength = 50
        Me.txtKaiinJigCD4.Name = "txtKaiinJigCD4"
        Me.txtKaiinJigCD4.ReadOnly = True
        Me.txtKaiinJigCD4.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD4.TabIndex = 75
        Me.txtKaiinJigCD4.TabStop = False
        Me.txtKaiinJigCD4.Text = ""
        Me.txtKaiinJigCD4.ZenkakuOnly = False
        '
        'txtKaiinJigCD3
        '
        Me.txtKaiinJigCD3.AllowLower = False
        Me.txtKaiinJigCD3.AllowNumber = False
        Me.txtKaiinJigCD3.AllowUpper = False
        Me.txtKaiinJigCD3.AutoSize = False
        Me.txtKaiinJigCD3.HankakuOnly = False
        Me.txtKaiinJigCD3.HighlightText = True
        Me.txtKaiinJigCD3.Location = New System.Drawing.Point(666, 167)
        Me.txtKaiinJigCD3.MaxLength = 50
        Me.txtKaiinJigCD3.Name = "txtKaiinJigCD3"
        Me.txtKaiinJigCD3.ReadOnly = True
        Me.txtKaiinJigCD3.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD3.TabIndex = 56
        Me.txtKaiinJigCD3.TabStop = False
        Me.txtKaiinJigCD3.Text = ""
        Me.txtKaiinJigCD3.ZenkakuOnly = False
        '
        'txtKaiinJigCD2
        '
        Me.txtKaiinJigCD2.AllowLower = False
        Me.txtKaiinJigCD2.AllowNumber = False
        Me.txtKaiinJigCD2.AllowUpper = False
        Me.txtKaiinJigCD2.AutoSize = False
        Me.txtKaiinJigCD2.HankakuOnly = False
        Me.txtKaiinJigCD2.HighlightText = True
        Me.txtKaiinJigCD2.Location = New System.Drawing.Point(666, 126)
        Me.txtKaiinJigCD2.MaxLength = 50
        Me.txtKaiinJigCD2.Name = "txtKaiinJigCD2"
        Me.txtKaiinJigCD2.ReadOnly = True
        Me.txtKaiinJigCD2.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD2.TabIndex = 37
        Me.txtKaiinJigCD2.TabStop = False
        Me.txtKaiinJigCD2.Text = ""
        Me.txtKaiinJigCD2.ZenkakuOnly = False
        '
        'txtNounyusakiCD10
        '
        Me.txtNounyusakiCD10.AllowLower = False
        Me.txtNounyusakiCD10.AllowNumber = False
        Me.txtNounyusakiCD10.AllowUpper = False
        Me.txtNounyusakiCD10.AutoSize = False
        Me.txtNounyusakiCD10.HankakuOnly = False
        Me.txtNounyusakiCD10.HighlightText = True
        Me.txtNounyusakiCD10.Location = New System.Drawing.Point(562, 454)
        Me.txtNounyusakiCD10.MaxLength = 50
        Me.txtNounyusakiCD10.Name = "txtNounyusakiCD10"
        Me.txtNounyusakiCD10.ReadOnly = True
        Me.txtNounyusakiCD10.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD10.TabIndex = 188
        Me.txtNounyusakiCD10.TabStop = False
        Me.txtNounyusakiCD10.Text = ""
        Me.txtNounyusakiCD10.ZenkakuOnly = False
        '
        'txtNounyusakiCD9
        '
        Me.txtNounyusakiCD9.AllowLower = False
        Me.txtNounyusakiCD9.AllowNumber = False
        Me.txtNounyusakiCD9.AllowUpper = False
        Me.txtNounyusakiCD9.AutoSize = False
        Me.txtNounyusakiCD9.HankakuOnly = False
        Me.txtNounyusakiCD9.HighlightText = True
        Me.txtNounyusakiCD9.Location = New System.Drawing.Point(562, 413)
        Me.txtNounyusakiCD9.MaxLength = 50
        Me.txtNounyusakiCD9.Name = "txtNounyusakiCD9"
        Me.txtNounyusakiCD9.ReadOnly = True
        Me.txtNounyusakiCD9.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD9.TabIndex = 169
        Me.txtNounyusakiCD9.TabStop = False
        Me.txtNounyusakiCD9.Text = ""
        Me.txtNounyusakiCD9.ZenkakuOnly = False
        '
        'txtNounyusakiCD8
        '
        Me.txtNounyusakiCD8.AllowLower = False
        Me.txtNounyusakiCD8.AllowNumber = False
        Me.txtNounyusakiCD8.AllowUpper = False
        Me.txtNounyusakiCD8.AutoSize = False
        Me.txtNounyusakiCD8.HankakuOnly = False
        Me.txtNounyusakiCD8.HighlightText = True
        Me.txtNounyusakiCD8.Location = New System.Drawing.Point(562, 372)
        Me.txtNounyusakiCD8.MaxLength = 50
        Me.txtNounyusakiCD8.Name = "txtNounyusakiCD8"
        Me.txtNounyusakiCD8.ReadOnly = True
        Me.txtNounyusakiCD8.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD8.TabIndex = 150
        Me.txtNounyusakiCD8.TabStop = False
        Me.txtNounyusakiCD8.Text = ""
        Me.txtNounyusakiCD8.ZenkakuOnly = False
        '
        'txtNounyusakiCD7
        '
        Me.txtNounyusakiCD7.AllowLower = False
        Me.txtNounyusakiCD7.AllowNumber = False
        Me.txtNounyusakiCD7.AllowUpper = False
        Me.txtNounyusakiCD7.AutoSize = False
        Me.txtNounyusakiCD7.HankakuOnly = False
        Me.txtNounyusakiCD7.HighlightText = True
        Me.txtNounyusakiCD7.Location = New System.Drawing.Point(562, 331)
        Me.txtNounyusakiCD7.MaxLength = 50
        Me.txtNounyusakiCD7.Name = "txtNounyusakiCD7"
        Me.txtNounyusakiCD7.ReadOnly = True
        Me.txtNounyusakiCD7.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD7.TabIndex = 131
        Me.txtNounyusakiCD7.TabStop = False
        Me.txtNounyusakiCD7.Text = ""
        Me.txtNounyusakiCD7.ZenkakuOnly = False
        '
        'txtNounyusakiCD6
        '
        Me.txtNounyusakiCD6.AllowLower = False
        Me.txtNounyusakiCD6.AllowNumber = False
        Me.txtNounyusakiCD6.AllowUpper = False
        Me.txtNounyusakiCD6.AutoSize = False
        Me.txtNounyusakiCD6.HankakuOnly = False
        Me.txtNounyusakiCD6.HighlightText = True
        Me.txtNounyusakiCD6.Location = New System.Drawing.Point(562, 290)
        Me.txtNounyusakiCD6.MaxLength = 50
        Me.txtNounyusakiCD6.Name = "txtNounyusakiCD6"
        Me.txtNounyusakiCD6.ReadOnly = True
        Me.txtNounyusakiCD6.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD6.TabIndex = 112
        Me.txtNounyusakiCD6.TabStop = False
        Me.txtNounyusakiCD6.Text = ""
        Me.txtNounyusakiCD6.ZenkakuOnly = False
        '
        'txtNounyusakiCD5
        '
        Me.txtNounyusakiCD5.AllowLower = False
        Me.txtNounyusakiCD5.AllowNumber = False
        Me.txtNounyusakiCD5.AllowUpper = False
        Me.txtNounyusakiCD5.AutoSize = False
        Me.txtNounyusakiCD5.HankakuOnly = False
        Me.txtNounyusakiCD5.HighlightText = True
        Me.txtNounyusakiCD5.Location = New System.Drawing.Point(562, 249)
        Me.txtNounyusakiCD5.MaxLength = 50
        Me.txtNounyusakiCD5.Name = "txtNounyusakiCD5"
        Me.txtNounyusakiCD5.ReadOnly = True
        Me.txtNounyusakiCD5.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD5.TabIndex = 93
        Me.txtNounyusakiCD5.TabStop = False
        Me.txtNounyusakiCD5.Text = ""
        Me.txtNounyusakiCD5.ZenkakuOnly = False
        '
        'txtNounyusakiCD4
        '
        Me.txtNounyusakiCD4.AllowLower = False
        Me.txtNounyusakiCD4.AllowNumber = False
        Me.txtNounyusakiCD4.AllowUpper = False
        Me.txtNounyusakiCD4.AutoSize = False
        Me.txtNounyusakiCD4.HankakuOnly = False
        Me.txtNounyusakiCD4.HighlightText = True
        Me.txtNounyusakiCD4.Location = New System.Drawing.Point(562, 208)
        Me.txtNounyusakiCD4.MaxLength = 50
        Me.txtNounyusakiCD4.Name = "txtNounyusakiCD4"
        Me.txtNounyusakiCD4.ReadOnly = True
        Me.txtNounyusakiCD4.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD4.TabIndex = 74
        Me.txtNounyusakiCD4.TabStop = False
        Me.txtNounyusakiCD4.Text = ""
        Me.txtNounyusakiCD4.ZenkakuOnly = False
        '
        'txtNounyusakiCD3
        '
        Me.txtNounyusakiCD3.AllowLower = False
        Me.txtNounyusakiCD3.AllowNumber = False
        Me.txtNounyusakiCD3.AllowUpper = False
        Me.txtNounyusakiCD3.AutoSize = False
        Me.txtNounyusakiCD3.HankakuOnly = False
        Me.txtNounyusakiCD3.HighlightText = True
        Me.txtNounyusakiCD3.Location = New System.Drawing.Point(562, 167)
        Me.txtNounyusakiCD3.MaxLength = 50
        Me.txtNounyusakiCD3.Name = "txtNounyusakiCD3"
        Me.txtNounyusakiCD3.ReadOnly = True
        Me.txtNounyusakiCD3.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD3.TabIndex = 55
        Me.txtNounyusakiCD3.TabStop = False
        Me.txtNounyusakiCD3.Text = ""
        Me.txtNounyusakiCD3.ZenkakuOnly = False
        '
        'txtNounyusakiCD2
        '
        Me.txtNounyusakiCD2.AllowLower = False
        Me.txtNounyusakiCD2.AllowNumber = False
        Me.txtNounyusakiCD2.AllowUpper = False
        Me.txtNounyusakiCD2.AutoSize = False
        Me.txtNounyusakiCD2.HankakuOnly = False
        Me.txtNounyusakiCD2.HighlightText = True
        Me.txtNounyusakiCD2.Location = New System.Drawing.Point(562, 126)
        Me.txtNounyusakiCD2.MaxLength = 50
        Me.txtNounyusakiCD2.Name = "txtNounyusakiCD2"
        Me.txtNounyusakiCD2.ReadOnly = True
        Me.txtNounyusakiCD2.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD2.TabIndex = 36
        Me.txtNounyusakiCD2.TabStop = False
        Me.txtNounyusakiCD2.Text = ""
        Me.txtNounyusakiCD2.ZenkakuOnly = False
        '
        'txtNounyuNM10
        '
        Me.txtNounyuNM10.AllowLower = False
        Me.txtNounyuNM10.AllowNumber = False
        Me.txtNounyuNM10.AllowUpper = False
        Me.txtNounyuNM10.AutoSize = False
        Me.txtNounyuNM10.HankakuOnly = False
        Me.txtNounyuNM10.HighlightText = True
        Me.txtNounyuNM10.Location = New System.Drawing.Point(427, 454)
        Me.txtNounyuNM10.MaxLength = 50
        Me.txtNounyuNM10.Name = "txtNounyuNM10"
        Me.txtNounyuNM10.ReadOnly = True
        Me.txtNounyuNM10.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM10.TabIndex = 187
        Me.txtNounyuNM10.TabStop = False
        Me.txtNounyuNM10.Text = ""
        Me.txtNounyuNM10.ZenkakuOnly = False
        '
        'txtNounyuNM9
        '
        Me.txtNounyuNM9.AllowLower = False
        Me.txtNounyuNM9.AllowNumber = False
        Me.txtNounyuNM9.AllowUpper = False
        Me.txtNounyuNM9.AutoSize = False
        Me.txtNounyuNM9.HankakuOnly = False
        Me.txtNounyuNM9.HighlightText = True
        Me.txtNounyuNM9.Location = New System.Drawing.Point(427, 413)
        Me.txtNounyuNM9.MaxLength = 50
        Me.txtNounyuNM9.Name = "txtNounyuNM9"
        Me.txtNounyuNM9.ReadOnly = True
        Me.txtNounyuNM9.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM9.TabIndex = 168
        Me.txtNounyuNM9.TabStop = False
        Me.txtNounyuNM9.Text = ""
        Me.txtNounyuNM9.ZenkakuOnly = False
        '
        'txtNounyuNM8
        '
        Me.txtNounyuNM8.AllowLower = False
        Me.txtNounyuNM8.AllowNumber = False
        Me.txtNounyuNM8.AllowUpper = False
        Me.txtNounyuNM8.AutoSize = False
        Me.txtNounyuNM8.HankakuOnly = False
        Me.txtNounyuNM8.HighlightText = True
        Me.txtNounyuNM8.Location = New System.Drawing.Point(427, 372)
        Me.txtNounyuNM8.MaxLength = 50
        Me.txtNounyuNM8.Name = "txtNounyuNM8"
        Me.txtNounyuNM8.ReadOnly = True
        Me.txtNounyuNM8.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM8.TabIndex = 149
        Me.txtNounyuNM8.TabStop = False
        Me.txtNounyuNM8.Text = ""
        Me.txtNounyuNM8.ZenkakuOnly = False
        '
        'txtNounyuNM7
        '
        Me.txtNounyuNM7.AllowLower = False
        Me.txtNounyuNM7.AllowNumber = False
        Me.txtNounyuNM7.AllowUpper = False
        Me.txtNounyuNM7.AutoSize = False
        Me.txtNounyuNM7.HankakuOnly = False
        Me.txtNounyuNM7.HighlightText = True
        Me.txtNounyuNM7.Location = New System.Drawing.Point(427, 331)
        Me.txtNounyuNM7.MaxLength = 50
        Me.txtNounyuNM7.Name = "txtNounyuNM7"
        Me.txtNounyuNM7.ReadOnly = True
        Me.txtNounyuNM7.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM7.TabIndex = 130
        Me.txtNounyuNM7.TabStop = False
        Me.txtNounyuNM7.Text = ""
        Me.txtNounyuNM7.ZenkakuOnly = False
        '
        'txtNounyuNM6
        '
        Me.txtNounyuNM6.AllowLower = False
        Me.txtNounyuNM6.AllowNumber = False
        Me.txtNounyuNM6.AllowUpper = False
        Me.txtNounyuNM6.AutoSize = False
        Me.txtNounyuNM6.HankakuOnly = False
        Me.txtNounyuNM6.HighlightText = True
        Me.txtNounyuNM6.Location = New System.Drawing.Point(427, 290)
        Me.txtNounyuNM6.MaxLength = 50
        Me.txtNounyuNM6.Name = "txtNounyuNM6"
        Me.txtNounyuNM6.ReadOnly = True
        Me.txtNounyuNM6.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM6.TabIndex = 111
        Me.txtNounyuNM6.TabStop = False
        Me.txtNounyuNM6.Text = ""
        Me.txtNounyuNM6.ZenkakuOnly = False
        '
        'txtNounyuNM5
        '
        Me.txtNounyuNM5.AllowLower = False
        Me.txtNounyuNM5.AllowNumber = False
        Me.txtNounyuNM5.AllowUpper = False
        Me.txtNounyuNM5.AutoSize = False
        Me.txtNounyuNM5.HankakuOnly = False
        Me.txtNounyuNM5.HighlightText = True
        Me.txtNounyuNM5.Location = New System.Drawing.Point(427, 249)
        Me.txtNounyuNM5.MaxLength = 50
        Me.txtNounyuNM5.Name = "txtNounyuNM5"
        Me.txtNounyuNM5.ReadOnly = True
        Me.txtNounyuNM5.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM5.TabIndex = 92
        Me.txtNounyuNM5.TabStop = False
        Me.txtNounyuNM5.Text = ""
        Me.txtNounyuNM5.ZenkakuOnly = False
        '
        'txtNounyuNM4
        '
        Me.txtNounyuNM4.AllowLower = False
        Me.txtNounyuNM4.AllowNumber = False
        Me.txtNounyuNM4.AllowUpper = False
        Me.txtNounyuNM4.AutoSize = False
        Me.txtNounyuNM4.HankakuOnly = False
        Me.txtNounyuNM4.HighlightText = True
        Me.txtNounyuNM4.Location = New System.Drawing.Point(427, 208)
        Me.txtNounyuNM4.MaxLength = 50
        Me.txtNounyuNM4.Name = "txtNounyuNM4"
        Me.txtNounyuNM4.ReadOnly = True
        Me.txtNounyuNM4.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM4.TabIndex = 73
        Me.txtNounyuNM4.TabStop = False
        Me.txtNounyuNM4.Text = ""
        Me.txtNounyuNM4.ZenkakuOnly = False
        '
        'txtNounyuNM3
        '
        Me.txtNounyuNM3.AllowLower = False
        Me.txtNounyuNM3.AllowNumber = False
        Me.txtNounyuNM3.AllowUpper = False
        Me.txtNounyuNM3.AutoSize = False
        Me.txtNounyuNM3.HankakuOnly = False
        Me.txtNounyuNM3.HighlightText = True
        Me.txtNounyuNM3.Location = New System.Drawing.Point(427, 167)
        Me.txtNounyuNM3.MaxLength = 50
        Me.txtNounyuNM3.Name = "txtNounyuNM3"
        Me.txtNounyuNM3.ReadOnly = True
        Me.txtNounyuNM3.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM3.TabIndex = 54
        Me.txtNounyuNM3.TabStop = False
        Me.txtNounyuNM3.Text = ""
        Me.txtNounyuNM3.ZenkakuOnly = False
        '
        'txtNounyuNM2
        '
        Me.txtNounyuNM2.AllowLower = False
        Me.txtNounyuNM2.AllowNumber = False
        Me.txtNounyuNM2.AllowUpper = False
        Me.txtNounyuNM2.AutoSize = False
        Me.txtNounyuNM2.HankakuOnly = False
        Me.txtNounyuNM2.HighlightText = True
        Me.txtNounyuNM2.Location = New System.Drawing.Point(427, 126)
        Me.txtNounyuNM2.MaxLength = 50
        Me.txtNounyuNM2.Name = "txtNounyuNM2"
        Me.txtNounyuNM2.ReadOnly = True
        Me.txtNounyuNM2.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM2.TabIndex = 35
        Me.txtNounyuNM2.TabStop = False
        Me.txtNounyuNM2.Text = ""
        Me.txtNounyuNM2.ZenkakuOnly = False
        '
        'txtRenDenNO10
        '
        Me.txtRenDenNO10.AllowLower = False
        Me.txtRenDenNO10.AllowNumber = False
        Me.txtRenDenNO10.AllowUpper = False
        Me.txtRenDenNO10.AutoSize = False
        Me.txtRenDenNO10.HankakuOnly = False
        Me.txtRenDenNO10.HighlightText = True
        Me.txtRenDenNO10.Location = New System.Drawing.Point(339, 454)
        Me.txtRenDenNO10.MaxLength = 50
        Me.txtRenDenNO10.Name = "txtRenDenNO10"
        Me.txtRenDenNO10.ReadOnly = True
        Me.txtRenDenNO10.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO10.TabIndex = 186
        Me.txtRenDenNO10.TabStop = False
        Me.txtRenDenNO10.Text = ""
        Me.txtRenDenNO10.ZenkakuOnly = False
        '
        'txtRenDenNO9
        '
        Me.txtRenDenNO9.AllowLower = False
        Me.txtRenDenNO9.AllowNumber = False
        Me.txtRenDenNO9.AllowUpper = False
        Me.txtRenDenNO9.AutoSize = False
        Me.txtRenDenNO9.HankakuOnly = False
        Me.txtRenDenNO9.HighlightText = True
        Me.txtRenDenNO9.Location = New System.Drawing.Point(339, 413)
        Me.txtRenDenNO9.MaxLength = 50
        Me.txtRenDenNO9.Name = "txtRenDenNO9"
        Me.txtRenDenNO9.ReadOnly = True
        Me.txtRenDenNO9.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO9.TabIndex = 167
        Me.txtRenDenNO9.TabStop = False
        Me.txtRenDenNO9.Text = ""
        Me.txtRenDenNO9.ZenkakuOnly = False
        '
        'txtRenDenNO8
        '
        Me.txtRenDenNO8.AllowLower = False
        Me.txtRenDenNO8.AllowNumber = False
        Me.txtRenDenNO8.AllowUpper = False
        Me.txtRenDenNO8.AutoSize = False
        Me.txtRenDenNO8.HankakuOnly = False
        Me.txtRenDenNO8.HighlightText = True
        Me.txtRenDenNO8.Location = New System.Drawing.Point(339, 372)
        Me.txtRenDenNO8.MaxLength = 50
        Me.txtRenDenNO8.Name = "txtRenDenNO8"
        Me.txtRenDenNO8.ReadOnly = True
        Me.txtRenDenNO8.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO8.TabIndex = 148
        Me.txtRenDenNO8.TabStop = False
        Me.txtRenDenNO8.Text = ""
        Me.txtRenDenNO8.ZenkakuOnly = False
        '
        'txtRenDenNO7
        '
        Me.txtRenDenNO7.AllowLower = False
        Me.txtRenDenNO7.AllowNumber = False
        Me.txtRenDenNO7.AllowUpper = False
        Me.txtRenDenNO7.AutoSize = False
        Me.txtRenDenNO7.HankakuOnly = False
        Me.txtRenDenNO7.HighlightText = True
        Me.txtRenDenNO7.Location = New System.Drawing.Point(339, 331)
        Me.txtRenDenNO7.MaxLength = 50
        Me.txtRenDenNO7.Name = "txtRenDenNO7"
        Me.txtRenDenNO7.ReadOnly = True
        Me.txtRenDenNO7.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO7.TabIndex = 129
        Me.txtRenDenNO7.TabStop = False
        Me.txtRenDenNO7.Text = ""
        Me.txtRenDenNO7.ZenkakuOnly = False
        '
        'txtRenDenNO6
        '
        Me.txtRenDenNO6.AllowLower = False
        Me.txtRenDenNO6.AllowNumber = False
        Me.txtRenDenNO6.AllowUpper = False
        Me.txtRenDenNO6.AutoSize = False
        Me.txtRenDenNO6.HankakuOnly = False
        Me.txtRenDenNO6.HighlightText = True
        Me.txtRenDenNO6.Location = New System.Drawing.Point(339, 290)
        Me.txtRenDenNO6.MaxLength = 50
        Me.txtRenDenNO6.Name = "txtRenDenNO6"
        Me.txtRenDenNO6.ReadOnly = True
        Me.txtRenDenNO6.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO6.TabIndex = 110
        Me.txtRenDenNO6.TabStop = False
        Me.txtRenDenNO6.Text = ""
        Me.txtRenDenNO6.ZenkakuOnly = False
        '
        'txtRenDenNO5
        '
        Me.txtRenDenNO5.AllowLower = False
        Me.txtRenDenNO5.AllowNumber = False
        Me.txtRenDenNO5.AllowUpper = False
        Me.txtRenDenNO5.AutoSize = False
        Me.txtRenDenNO5.HankakuOnly = False
        Me.txtRenDenNO5.HighlightText = True
        Me.txtRenDenNO5.Location = New System.Drawing.Point(339, 249)
        Me.txtRenDenNO5.MaxLength = 50
        Me.txtRenDenNO5.Name = "txtRenDenNO5"
        Me.txtRenDenNO5.ReadOnly = True
        Me.txtRenDenNO5.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO5.TabIndex = 91
        Me.txtRenDenNO5.TabStop = False
        Me.txtRenDenNO5.Text = ""
        Me.txtRenDenNO5.ZenkakuOnly = False
        '
        'txtRenDenNO4
        '
        Me.txtRenDenNO4.AllowLower = False
        Me.txtRenDenNO4.AllowNumber = False
        Me.txtRenDenNO4.AllowUpper = False
        Me.txtRenDenNO4.AutoSize = False
        Me.txtRenDenNO4.HankakuOnly = False
        Me.txtRenDenNO4.HighlightText = True
        Me.txtRenDenNO4.Location = New System.Drawing.Point(339, 208)
        Me.txtRenDenNO4.MaxLength = 50
        Me.txtRenDenNO4.Name = "txtRenDenNO4"
        Me.txtRenDenNO4.ReadOnly = True
        Me.txtRenDenNO4.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO4.TabIndex = 72
        Me.txtRenDenNO4.TabStop = False
        Me.txtRenDenNO4.Text = ""
        Me.txtRenDenNO4.ZenkakuOnly = False
        '
        'txtRenDenNO3
        '
        Me.txtRenDenNO3.AllowLower = False
        Me.txtRenDenNO3.AllowNumber = False
        Me.txtRenDenNO3.AllowUpper = False
        Me.txtRenDenNO3.AutoSize = False
        Me.txtRenDenNO3.HankakuOnly = False
        Me.txtRenDenNO3.HighlightText = True
        Me.txtRenDenNO3.Location = New System.Drawing.Point(339, 167)
        Me.txtRenDenNO3.MaxLength = 50
        Me.txtRenDenNO3.Name = "txtRenDenNO3"
        Me.txtRenDenNO3.ReadOnly = True
        Me.txtRenDenNO3.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO3.TabIndex = 53
        Me.txtRenDenNO3.TabStop = False
        Me.txtRenDenNO3.Text = ""
        Me.txtRenDenNO3.ZenkakuOnly = False
        '
        'txtRenDenNO2
        '
        Me.txtRenDenNO2.AllowLower = False
        Me.txtRenDenNO2.AllowNumber = False
        Me.txtRenDenNO2.AllowUpper = False
        Me.txtRenDenNO2.AutoSize = False
        Me.txtRenDenNO2.HankakuOnly = False
        Me.txtRenDenNO2.HighlightText = True
        Me.txtRenDenNO2.Location = New System.Drawing.Point(339, 126)
        Me.txtRenDenNO2.MaxLength = 50
        Me.txtRenDenNO2.Name = "txtRenDenNO2"
        Me.txtRenDenNO2.ReadOnly = True
        Me.txtRenDenNO2.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO2.TabIndex = 34
        Me.txtRenDenNO2.TabStop = False
        Me.txtRenDenNO2.Text = ""
        Me.txtRenDenNO2.ZenkakuOnly = False
        '
        'txtHachuJigCD10
        '
        Me.txtHachuJigCD10.AllowLower = False
        Me.txtHachuJigCD10.AllowNumber = False
        Me.txtHachuJigCD10.AllowUpper = False
        Me.txtHachuJigCD10.AutoSize = False
        Me.txtHachuJigCD10.HankakuOnly = False
        Me.txtHachuJigCD10.HighlightText = True
        Me.txtHachuJigCD10.Location = New System.Drawing.Point(666, 434)
        Me.txtHachuJigCD10.MaxLength = 50
        Me.txtHachuJigCD10.Name = "txtHachuJigCD10"
        Me.txtHachuJigCD10.ReadOnly = True
        Me.txtHachuJigCD10.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD10.TabIndex = 179
        Me.txtHachuJigCD10.TabStop = False
        Me.txtHachuJigCD10.Text = ""
        Me.txtHachuJigCD10.ZenkakuOnly = False
        '
        'txtHachuJigCD9
        '
        Me.txtHachuJigCD9.AllowLower = False
        Me.txtHachuJigCD9.AllowNumber = False
        Me.txtHachuJigCD9.AllowUpper = False
        Me.txtHachuJigCD9.AutoSize = False
        Me.txtHachuJigCD9.HankakuOnly = False
        Me.txtHachuJigCD9.HighlightText = True
        Me.txtHachuJigCD9.Location = New System.Drawing.Point(666, 393)
        Me.txtHachuJigCD9.MaxLength = 50
        Me.txtHachuJigCD9.Name = "txtHachuJigCD9"
        Me.txtHachuJigCD9.ReadOnly = True
        Me.txtHachuJigCD9.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD9.TabIndex = 160
        Me.txtHachuJigCD9.TabStop = False
        Me.txtHachuJigCD9.Text = ""
        Me.txtHachuJigCD9.ZenkakuOnly = False
        '
        'txtHachuJigCD8
        '
        Me.txtHachuJigCD8.AllowLower = False
        Me.txtHachuJigCD8.AllowNumber = False
        Me.txtHachuJigCD8.AllowUpper = False
        Me.txtHachuJigCD8.AutoSize = False
        Me.txtHachuJigCD8.HankakuOnly = False
        Me.txtHachuJigCD8.HighlightText = True
        Me.txtHachuJigCD8.Location = New System.Drawing.Point(666, 352)
        Me.txtHachuJigCD8.MaxLength = 50
        Me.txtHachuJigCD8.Name = "txtHachuJigCD8"
        Me.txtHachuJigCD8.ReadOnly = True
        Me.txtHachuJigCD8.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD8.TabIndex = 141
        Me.txtHachuJigCD8.TabStop = False
        Me.txtHachuJigCD8.Text = ""
        Me.txtHachuJigCD8.ZenkakuOnly = False
        '
        'txtHachuJigCD7
        '
        Me.txtHachuJigCD7.AllowLower = False
        Me.txtHachuJigCD7.AllowNumber = False
        Me.txtHachuJigCD7.AllowUpper = False
        Me.txtHachuJigCD7.AutoSize = False
        Me.txtHachuJigCD7.HankakuOnly = False
        Me.txtHachuJigCD7.HighlightText = True
        Me.txtHachuJigCD7.Location = New System.Drawing.Point(666, 311)
        Me.txtHachuJigCD7.MaxLength = 50
        Me.txtHachuJigCD7.Name = "txtHachuJigCD7"
        Me.txtHachuJigCD7.ReadOnly = True
        Me.txtHachuJigCD7.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD7.TabIndex = 122
        Me.txtHachuJigCD7.TabStop = False
        Me.txtHachuJigCD7.Text = ""
        Me.txtHachuJigCD7.ZenkakuOnly = False
        '
        'txtHachuJigCD6
        '
        Me.txtHachuJigCD6.AllowLower = False
        Me.txtHachuJigCD6.AllowNumber = False
        Me.txtHachuJigCD6.AllowUpper = False
        Me.txtHachuJigCD6.AutoSize = False
        Me.txtHachuJigCD6.HankakuOnly = False
        Me.txtHachuJigCD6.HighlightText = True
        Me.txtHachuJigCD6.Location = New System.Drawing.Point(666, 270)
        Me.txtHachuJigCD6.MaxLength = 50
        Me.txtHachuJigCD6.Name = "txtHachuJigCD6"
        Me.txtHachuJigCD6.ReadOnly = True
        Me.txtHachuJigCD6.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD6.TabIndex = 103
        Me.txtHachuJigCD6.TabStop = False
        Me.txtHachuJigCD6.Text = ""
        Me.txtHachuJigCD6.ZenkakuOnly = False
        '
        'txtHachuJigCD5
        '
        Me.txtHachuJigCD5.AllowLower = False
        Me.txtHachuJigCD5.AllowNumber = False
        Me.txtHachuJigCD5.AllowUpper = False
        Me.txtHachuJigCD5.AutoSize = False
        Me.txtHachuJigCD5.HankakuOnly = False
        Me.txtHachuJigCD5.HighlightText = True
        Me.txtHachuJigCD5.Location = New System.Drawing.Point(666, 229)
        Me.txtHachuJigCD5.MaxLength = 50
        Me.txtHachuJigCD5.Name = "txtHachuJigCD5"
        Me.txtHachuJigCD5.ReadOnly = True
        Me.txtHachuJigCD5.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD5.TabIndex = 84
        Me.txtHachuJigCD5.TabStop = False
        Me.txtHachuJigCD5.Text = ""
        Me.txtHachuJigCD5.ZenkakuOnly = False
        '
        'txtHachuJigCD4
        '
        Me.txtHachuJigCD4.AllowLower = False
        Me.txtHachuJigCD4.AllowNumber = False
        Me.txtHachuJigCD4.AllowUpper = False
        Me.txtHachuJigCD4.AutoSize = False
        Me.txtHachuJigCD4.HankakuOnly = False
        Me.txtHachuJigCD4.HighlightText = True
        Me.txtHachuJigCD4.Location = New System.Drawing.Point(666, 188)
        Me.txtHachuJigCD4.MaxLength = 50
        Me.txtHachuJigCD4.Name = "txtHachuJigCD4"
        Me.txtHachuJigCD4.ReadOnly = True
        Me.txtHachuJigCD4.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD4.TabIndex = 65
        Me.txtHachuJigCD4.TabStop = False
        Me.txtHachuJigCD4.Text = ""
        Me.txtHachuJigCD4.ZenkakuOnly = False
        '
        'txtHachuJigCD3
        '
        Me.txtHachuJigCD3.AllowLower = False
        Me.txtHachuJigCD3.AllowNumber = False
        Me.txtHachuJigCD3.AllowUpper = False
        Me.txtHachuJigCD3.AutoSize = False
        Me.txtHachuJigCD3.HankakuOnly = False
        Me.txtHachuJigCD3.HighlightText = True
        Me.txtHachuJigCD3.Location = New System.Drawing.Point(666, 147)
        Me.txtHachuJigCD3.MaxLength = 50
        Me.txtHachuJigCD3.Name = "txtHachuJigCD3"
        Me.txtHachuJigCD3.ReadOnly = True
        Me.txtHachuJigCD3.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD3.TabIndex = 46
        Me.txtHachuJigCD3.TabStop = False
        Me.txtHachuJigCD3.Text = ""
        Me.txtHachuJigCD3.ZenkakuOnly = False
        '
        'txtHachuJigCD2
        '
        Me.txtHachuJigCD2.AllowLower = False
        Me.txtHachuJigCD2.AllowNumber = False
        Me.txtHachuJigCD2.AllowUpper = False
        Me.txtHachuJigCD2.AutoSize = False
        Me.txtHachuJigCD2.HankakuOnly = False
        Me.txtHachuJigCD2.HighlightText = True
        Me.txtHachuJigCD2.Location = New System.Drawing.Point(666, 106)
        Me.txtHachuJigCD2.MaxLength = 50
        Me.txtHachuJigCD2.Name = "txtHachuJigCD2"
        Me.txtHachuJigCD2.ReadOnly = True
        Me.txtHachuJigCD2.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD2.TabIndex = 27
        Me.txtHachuJigCD2.TabStop = False
        Me.txtHachuJigCD2.Text = ""
        Me.txtHachuJigCD2.ZenkakuOnly = False
        '
        'txtHachuSeiCD10
        '
        Me.txtHachuSeiCD10.AllowLower = False
        Me.txtHachuSeiCD10.AllowNumber = False
        Me.txtHachuSeiCD10.AllowUpper = False
        Me.txtHachuSeiCD10.AutoSize = False
        Me.txtHachuSeiCD10.HankakuOnly = False
        Me.txtHachuSeiCD10.HighlightText = True
        Me.txtHachuSeiCD10.Location = New System.Drawing.Point(562, 434)
        Me.txtHachuSeiCD10.MaxLength = 50
        Me.txtHachuSeiCD10.Name = "txtHachuSeiCD10"
        Me.txtHachuSeiCD10.ReadOnly = True
        Me.txtHachuSeiCD10.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD10.TabIndex = 178
        Me.txtHachuSeiCD10.TabStop = False
        Me.txtHachuSeiCD10.Text = ""
        Me.txtHachuSeiCD10.ZenkakuOnly = False
        '
        'txtHachuSeiCD9
        '
        Me.txtHachuSeiCD9.AllowLower = False
        Me.txtHachuSeiCD9.AllowNumber = False
        Me.txtHachuSeiCD9.AllowUpper = False
        Me.txtHachuSeiCD9.AutoSize = False
        Me.txtHachuSeiCD9.HankakuOnly = False
        Me.txtHachuSeiCD9.HighlightText = True
        Me.txtHachuSeiCD9.Location = New System.Drawing.Point(562, 393)
        Me.txtHachuSeiCD9.MaxLength = 50
        Me.txtHachuSeiCD9.Name = "txtHachuSeiCD9"
        Me.txtHachuSeiCD9.ReadOnly = True
        Me.txtHachuSeiCD9.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD9.TabIndex = 159
        Me.txtHachuSeiCD9.TabStop = False
        Me.txtHachuSeiCD9.Text = ""
        Me.txtHachuSeiCD9.ZenkakuOnly = False
        '
        'txtHachuSeiCD8
        '
        Me.txtHachuSeiCD8.AllowLower = False
        Me.txtHachuSeiCD8.AllowNumber = False
        Me.txtHachuSeiCD8.AllowUpper = False
        Me.txtHachuSeiCD8.AutoSize = False
        Me.txtHachuSeiCD8.HankakuOnly = False
        Me.txtHachuSeiCD8.HighlightText = True
        Me.txtHachuSeiCD8.Location = New System.Drawing.Point(562, 352)
        Me.txtHachuSeiCD8.MaxLength = 50
        Me.txtHachuSeiCD8.Name = "txtHachuSeiCD8"
        Me.txtHachuSeiCD8.ReadOnly = True
        Me.txtHachuSeiCD8.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD8.TabIndex = 140
        Me.txtHachuSeiCD8.TabStop = False
        Me.txtHachuSeiCD8.Text = ""
        Me.txtHachuSeiCD8.ZenkakuOnly = False
        '
        'txtHachuSeiCD7
        '
        Me.txtHachuSeiCD7.AllowLower = False
        Me.txtHachuSeiCD7.AllowNumber = False
        Me.txtHachuSeiCD7.AllowUpper = False
        Me.txtHachuSeiCD7.AutoSize = False
        Me.txtHachuSeiCD7.HankakuOnly = False
        Me.txtHachuSeiCD7.HighlightText = True
        Me.txtHachuSeiCD7.Location = New System.Drawing.Point(562, 311)
        Me.txtHachuSeiCD7.MaxLength = 50
        Me.txtHachuSeiCD7.Name = "txtHachuSeiCD7"
        Me.txtHachuSeiCD7.ReadOnly = True
        Me.txtHachuSeiCD7.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD7.TabIndex = 121
        Me.txtHachuSeiCD7.TabStop = False
        Me.txtHachuSeiCD7.Text = ""
        Me.txtHachuSeiCD7.ZenkakuOnly = False
        '
        'txtHachuSeiCD6
        '
        Me.txtHachuSeiCD6.AllowLower = False
        Me.txtHachuSeiCD6.AllowNumber = False
        Me.txtHachuSeiCD6.AllowUpper = False
        Me.txtHachuSeiCD6.AutoSize = False
        Me.txtHachuSeiCD6.HankakuOnly = False
        Me.txtHachuSeiCD6.HighlightText = True
        Me.txtHachuSeiCD6.Location = New System.Drawing.Point(562, 270)
        Me.txtHachuSeiCD6.MaxLength = 50
        Me.txtHachuSeiCD6.Name = "txtHachuSeiCD6"
        Me.txtHachuSeiCD6.ReadOnly = True
        Me.txtHachuSeiCD6.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD6.TabIndex = 102
        Me.txtHachuSeiCD6.TabStop = False
        Me.txtHachuSeiCD6.Text = ""
        Me.txtHachuSeiCD6.ZenkakuOnly = False
        '
        'txtHachuSeiCD5
        '
        Me.txtHachuSeiCD5.AllowLower = False
        Me.txtHachuSeiCD5.AllowNumber = False
        Me.txtHachuSeiCD5.AllowUpper = False
        Me.txtHachuSeiCD5.AutoSize = False
        Me.txtHachuSeiCD5.HankakuOnly = False
        Me.txtHachuSeiCD5.HighlightText = True
        Me.txtHachuSeiCD5.Location = New System.Drawing.Point(562, 229)
        Me.txtHachuSeiCD5.MaxLength = 50
        Me.txtHachuSeiCD5.Name = "txtHachuSeiCD5"
        Me.txtHachuSeiCD5.ReadOnly = True
        Me.txtHachuSeiCD5.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD5.TabIndex = 83
        Me.txtHachuSeiCD5.TabStop = False
        Me.txtHachuSeiCD5.Text = ""
        Me.txtHachuSeiCD5.ZenkakuOnly = False
        '
        'txtHachuSeiCD4
        '
        Me.txtHachuSeiCD4.AllowLower = False
        Me.txtHachuSeiCD4.AllowNumber = False
        Me.txtHachuSeiCD4.AllowUpper = False
        Me.txtHachuSeiCD4.AutoSize = False
        Me.txtHachuSeiCD4.HankakuOnly = False
        Me.txtHachuSeiCD4.HighlightText = True
        Me.txtHachuSeiCD4.Location = New System.Drawing.Point(562, 188)
        Me.txtHachuSeiCD4.MaxLength = 50
        Me.txtHachuSeiCD4.Name = "txtHachuSeiCD4"
        Me.txtHachuSeiCD4.ReadOnly = True
        Me.txtHachuSeiCD4.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD4.TabIndex = 64
        Me.txtHachuSeiCD4.TabStop = False
        Me.txtHachuSeiCD4.Text = ""
        Me.txtHachuSeiCD4.ZenkakuOnly = False
        '
        'txtHachuSeiCD3
        '
        Me.txtHachuSeiCD3.AllowLower = False
        Me.txtHachuSeiCD3.AllowNumber = False
        Me.txtHachuSeiCD3.AllowUpper = False
        Me.txtHachuSeiCD3.AutoSize = False
        Me.txtHachuSeiCD3.HankakuOnly = False
        Me.txtHachuSeiCD3.HighlightText = True
        Me.txtHachuSeiCD3.Location = New System.Drawing.Point(562, 147)
        Me.txtHachuSeiCD3.MaxLength = 50
        Me.txtHachuSeiCD3.Name = "txtHachuSeiCD3"
        Me.txtHachuSeiCD3.ReadOnly = True
        Me.txtHachuSeiCD3.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD3.TabIndex = 45
        Me.txtHachuSeiCD3.TabStop = False
        Me.txtHachuSeiCD3.Text = ""
        Me.txtHachuSeiCD3.ZenkakuOnly = False
        '
        'txtHachuSeiCD2
        '
        Me.txtHachuSeiCD2.AllowLower = False
        Me.txtHachuSeiCD2.AllowNumber = False
        Me.txtHachuSeiCD2.AllowUpper = False
        Me.txtHachuSeiCD2.AutoSize = False
        Me.txtHachuSeiCD2.HankakuOnly = False
        Me.txtHachuSeiCD2.HighlightText = True
        Me.txtHachuSeiCD2.Location = New System.Drawing.Point(562, 106)
        Me.txtHachuSeiCD2.MaxLength = 50
        Me.txtHachuSeiCD2.Name = "txtHachuSeiCD2"
        Me.txtHachuSeiCD2.ReadOnly = True
        Me.txtHachuSeiCD2.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD2.TabIndex = 26
        Me.txtHachuSeiCD2.TabStop = False
        Me.txtHachuSeiCD2.Text = ""
        Me.txtHachuSeiCD2.ZenkakuOnly = False
        '
        'txtKaiinNM9
        '
        Me.txtKaiinNM9.AllowLower = False
        Me.txtKaiinNM9.AllowNumber = False
        Me.txtKaiinNM9.AllowUpper = False
        Me.txtKaiinNM9.AutoSize = False
        Me.txtKaiinNM9.HankakuOnly = False
        Me.txtKaiinNM9.HighlightText = True
        Me.txtKaiinNM9.Location = New System.Drawing.Point(427, 393)
        Me.txtKaiinNM9.MaxLength = 50
        Me.txtKaiinNM9.Name = "txtKaiinNM9"
        Me.txtKaiinNM9.ReadOnly = True
        Me.txtKaiinNM9.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM9.TabIndex = 158
        Me.txtKaiinNM9.TabStop = False
        Me.txtKaiinNM9.Text = ""
        Me.txtKaiinNM9.ZenkakuOnly = False
        '
        'txtKaiinNM10
        '
        Me.txtKaiinNM10.AllowLower = False
        Me.txtKaiinNM10.AllowNumber = False
        Me.txtKaiinNM10.AllowUpper = False
        Me.txtKaiinNM10.AutoSize = False
        Me.txtKaiinNM10.HankakuOnly = False
        Me.txtKaiinNM10.HighlightText = True
        Me.txtKaiinNM10.Location = New System.Drawing.Point(427, 434)
        Me.txtKaiinNM10.MaxLength = 50
        Me.txtKaiinNM10.Name = "txtKaiinNM10"
        Me.txtKaiinNM10.ReadOnly = True
        Me.txtKaiinNM10.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM10.TabIndex = 177
        Me.txtKaiinNM10.TabStop = False
        Me.txtKaiinNM10.Text = ""
        Me.txtKaiinNM10.ZenkakuOnly = False
        '
        'txtKaiinNM8
        '
        Me.txtKaiinNM8.AllowLower = False
        Me.txtKaiinNM8.AllowNumber = False
        Me.txtKaiinNM8.AllowUpper = False
        Me.txtKaiinNM8.AutoSize = False
        Me.txtKaiinNM8.HankakuOnly = False
        Me.txtKaiinNM8.HighlightText = True
        Me.txtKaiinNM8.Location = New System.Drawing.Point(427, 352)
        Me.txtKaiinNM8.MaxLength = 50
        Me.txtKaiinNM8.Name = "txtKaiinNM8"
        Me.txtKaiinNM8.ReadOnly = True
        Me.txtKaiinNM8.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM8.TabIndex = 139
        Me.txtKaiinNM8.TabStop = False
        Me.txtKaiinNM8.Text = ""
        Me.txtKaiinNM8.ZenkakuOnly = False
        '
        'txtKaiinNM7
        '
        Me.txtKaiinNM7.AllowLower = False
        Me.txtKaiinNM7.AllowNumber = False
        Me.txtKaiinNM7.AllowUpper = False
        Me.txtKaiinNM7.AutoSize = False
        Me.txtKaiinNM7.HankakuOnly = False
        Me.txtKaiinNM7.HighlightText = True
        Me.txtKaiinNM7.Location = New System.Drawing.Point(427, 311)
        Me.txtKaiinNM7.MaxLength = 50
        Me.txtKaiinNM7.Name = "txtKaiinNM7"
        Me.txtKaiinNM7.ReadOnly = True
        Me.txtKaiinNM7.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM7.TabIndex = 120
        Me.txtKaiinNM7.TabStop = False
        Me.txtKaiinNM7.Text = ""
        Me.txtKaiinNM7.ZenkakuOnly = False
        '
        'txtKaiinNM6
        '
        Me.txtKaiinNM6.AllowLower = False
        Me.txtKaiinNM6.AllowNumber = False
        Me.txtKaiinNM6.AllowUpper = False
        Me.txtKaiinNM6.AutoSize = False
        Me.txtKaiinNM6.HankakuOnly = False
        Me.txtKaiinNM6.HighlightText = True
        Me.txtKaiinNM6.Location = New System.Drawing.Point(427, 270)
        Me.txtKaiinNM6.MaxLength = 50
        Me.txtKaiinNM6.Name = "txtKaiinNM6"
        Me.txtKaiinNM6.ReadOnly = True
        Me.txtKaiinNM6.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM6.TabIndex = 101
        Me.txtKaiinNM6.TabStop = False
        Me.txtKaiinNM6.Text = ""
        Me.txtKaiinNM6.ZenkakuOnly = False
        '
        'txtKaiinNM5
        '
        Me.txtKaiinNM5.AllowLower = False
        Me.txtKaiinNM5.AllowNumber = False
        Me.txtKaiinNM5.AllowUpper = False
        Me.txtKaiinNM5.AutoSize = False
        Me.txtKaiinNM5.HankakuOnly = False
        Me.txtKaiinNM5.HighlightText = True
        Me.txtKaiinNM5.Location = New System.Drawing.Point(427, 229)
        Me.txtKaiinNM5.MaxLength = 50
        Me.txtKaiinNM5.Name = "txtKaiinNM5"
        Me.txtKaiinNM5.ReadOnly = True
        Me.txtKaiinNM5.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM5.TabIndex = 82
        Me.txtKaiinNM5.TabStop = False
        Me.txtKaiinNM5.Text = ""
        Me.txtKaiinNM5.ZenkakuOnly = False
        '
        'txtKaiinNM4
        '
        Me.txtKaiinNM4.AllowLower = False
        Me.txtKaiinNM4.AllowNumber = False
        Me.txtKaiinNM4.AllowUpper = False
        Me.txtKaiinNM4.AutoSize = False
        Me.txtKaiinNM4.HankakuOnly = False
        Me.txtKaiinNM4.HighlightText = True
        Me.txtKaiinNM4.Location = New System.Drawing.Point(427, 188)
        Me.txtKaiinNM4.MaxLength = 50
        Me.txtKaiinNM4.Name = "txtKaiinNM4"
        Me.txtKaiinNM4.ReadOnly = True
        Me.txtKaiinNM4.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM4.TabIndex = 63
        Me.txtKaiinNM4.TabStop = False
        Me.txtKaiinNM4.Text = ""
        Me.txtKaiinNM4.ZenkakuOnly = False
        '
        'txtKaiinNM3
        '
        Me.txtKaiinNM3.AllowLower = False
        Me.txtKaiinNM3.AllowNumber = False
        Me.txtKaiinNM3.AllowUpper = False
        Me.txtKaiinNM3.AutoSize = False
        Me.txtKaiinNM3.HankakuOnly = False
        Me.txtKaiinNM3.HighlightText = True
        Me.txtKaiinNM3.Location = New System.Drawing.Point(427, 147)
        Me.txtKaiinNM3.MaxLength = 50
        Me.txtKaiinNM3.Name = "txtKaiinNM3"
        Me.txtKaiinNM3.ReadOnly = True
        Me.txtKaiinNM3.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM3.TabIndex = 44
        Me.txtKaiinNM3.TabStop = False
        Me.txtKaiinNM3.Text = ""
        Me.txtKaiinNM3.ZenkakuOnly = False
        '
        'txtKaiinNM2
        '
        Me.txtKaiinNM2.AllowLower = False
        Me.txtKaiinNM2.AllowNumber = False
        Me.txtKaiinNM2.AllowUpper = False
        Me.txtKaiinNM2.AutoSize = False
        Me.txtKaiinNM2.HankakuOnly = False
        Me.txtKaiinNM2.HighlightText = True
        Me.txtKaiinNM2.Location = New System.Drawing.Point(427, 106)
        Me.txtKaiinNM2.MaxLength = 50
        Me.txtKaiinNM2.Name = "txtKaiinNM2"
        Me.txtKaiinNM2.ReadOnly = True
        Me.txtKaiinNM2.Size = New System.Drawing.Size(135, 20)
        Me.txtKaiinNM2.TabIndex = 25
        Me.txtKaiinNM2.TabStop = False
        Me.txtKaiinNM2.Text = ""
        Me.txtKaiinNM2.ZenkakuOnly = False
        '
        'txtDenNO10
        '
        Me.txtDenNO10.AllowLower = False
        Me.txtDenNO10.AllowNumber = False
        Me.txtDenNO10.AllowUpper = False
        Me.txtDenNO10.AutoSize = False
        Me.txtDenNO10.HankakuOnly = False
        Me.txtDenNO10.HighlightText = True
        Me.txtDenNO10.Location = New System.Drawing.Point(339, 434)
        Me.txtDenNO10.MaxLength = 50
        Me.txtDenNO10.Name = "txtDenNO10"
        Me.txtDenNO10.ReadOnly = True
        Me.txtDenNO10.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO10.TabIndex = 176
        Me.txtDenNO10.TabStop = False
        Me.txtDenNO10.Text = ""
        Me.txtDenNO10.ZenkakuOnly = False
        '
        'txtDenNO9
        '
        Me.txtDenNO9.AllowLower = False
        Me.txtDenNO9.AllowNumber = False
        Me.txtDenNO9.AllowUpper = False
        Me.txtDenNO9.AutoSize = False
        Me.txtDenNO9.HankakuOnly = False
        Me.txtDenNO9.HighlightText = True
        Me.txtDenNO9.Location = New System.Drawing.Point(339, 393)
        Me.txtDenNO9.MaxLength = 50
        Me.txtDenNO9.Name = "txtDenNO9"
        Me.txtDenNO9.ReadOnly = True
        Me.txtDenNO9.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO9.TabIndex = 157
        Me.txtDenNO9.TabStop = False
        Me.txtDenNO9.Text = ""
        Me.txtDenNO9.ZenkakuOnly = False
        '
        'txtDenNO8
        '
        Me.txtDenNO8.AllowLower = False
        Me.txtDenNO8.AllowNumber = False
        Me.txtDenNO8.AllowUpper = False
        Me.txtDenNO8.AutoSize = False
        Me.txtDenNO8.HankakuOnly = False
        Me.txtDenNO8.HighlightText = True
        Me.txtDenNO8.Location = New System.Drawing.Point(339, 352)
        Me.txtDenNO8.MaxLength = 50
        Me.txtDenNO8.Name = "txtDenNO8"
        Me.txtDenNO8.ReadOnly = True
        Me.txtDenNO8.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO8.TabIndex = 138
        Me.txtDenNO8.TabStop = False
        Me.txtDenNO8.Text = ""
        Me.txtDenNO8.ZenkakuOnly = False
        '
        'txtDenNO7
        '
        Me.txtDenNO7.AllowLower = False
        Me.txtDenNO7.AllowNumber = False
        Me.txtDenNO7.AllowUpper = False
        Me.txtDenNO7.AutoSize = False
        Me.txtDenNO7.HankakuOnly = False
        Me.txtDenNO7.HighlightText = True
        Me.txtDenNO7.Location = New System.Drawing.Point(339, 311)
        Me.txtDenNO7.MaxLength = 50
        Me.txtDenNO7.Name = "txtDenNO7"
        Me.txtDenNO7.ReadOnly = True
        Me.txtDenNO7.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO7.TabIndex = 119
        Me.txtDenNO7.TabStop = False
        Me.txtDenNO7.Text = ""
        Me.txtDenNO7.ZenkakuOnly = False
        '
        'txtDenNO6
        '
        Me.txtDenNO6.AllowLower = False
        Me.txtDenNO6.AllowNumber = False
        Me.txtDenNO6.AllowUpper = False
        Me.txtDenNO6.AutoSize = False
        Me.txtDenNO6.HankakuOnly = False
        Me.txtDenNO6.HighlightText = True
        Me.txtDenNO6.Location = New System.Drawing.Point(339, 270)
        Me.txtDenNO6.MaxLength = 50
        Me.txtDenNO6.Name = "txtDenNO6"
        Me.txtDenNO6.ReadOnly = True
        Me.txtDenNO6.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO6.TabIndex = 100
        Me.txtDenNO6.TabStop = False
        Me.txtDenNO6.Text = ""
        Me.txtDenNO6.ZenkakuOnly = False
        '
        'txtDenNO5
        '
        Me.txtDenNO5.AllowLower = False
        Me.txtDenNO5.AllowNumber = False
        Me.txtDenNO5.AllowUpper = False
        Me.txtDenNO5.AutoSize = False
        Me.txtDenNO5.HankakuOnly = False
        Me.txtDenNO5.HighlightText = True
        Me.txtDenNO5.Location = New System.Drawing.Point(339, 229)
        Me.txtDenNO5.MaxLength = 50
        Me.txtDenNO5.Name = "txtDenNO5"
        Me.txtDenNO5.ReadOnly = True
        Me.txtDenNO5.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO5.TabIndex = 81
        Me.txtDenNO5.TabStop = False
        Me.txtDenNO5.Text = ""
        Me.txtDenNO5.ZenkakuOnly = False
        '
        'txtDenNO4
        '
        Me.txtDenNO4.AllowLower = False
        Me.txtDenNO4.AllowNumber = False
        Me.txtDenNO4.AllowUpper = False
        Me.txtDenNO4.AutoSize = False
        Me.txtDenNO4.HankakuOnly = False
        Me.txtDenNO4.HighlightText = True
        Me.txtDenNO4.Location = New System.Drawing.Point(339, 188)
        Me.txtDenNO4.MaxLength = 50
        Me.txtDenNO4.Name = "txtDenNO4"
        Me.txtDenNO4.ReadOnly = True
        Me.txtDenNO4.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO4.TabIndex = 62
        Me.txtDenNO4.TabStop = False
        Me.txtDenNO4.Text = ""
        Me.txtDenNO4.ZenkakuOnly = False
        '
        'txtDenNO3
        '
        Me.txtDenNO3.AllowLower = False
        Me.txtDenNO3.AllowNumber = False
        Me.txtDenNO3.AllowUpper = False
        Me.txtDenNO3.AutoSize = False
        Me.txtDenNO3.HankakuOnly = False
        Me.txtDenNO3.HighlightText = True
        Me.txtDenNO3.Location = New System.Drawing.Point(339, 147)
        Me.txtDenNO3.MaxLength = 50
        Me.txtDenNO3.Name = "txtDenNO3"
        Me.txtDenNO3.ReadOnly = True
        Me.txtDenNO3.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO3.TabIndex = 43
        Me.txtDenNO3.TabStop = False
        Me.txtDenNO3.Text = ""
        Me.txtDenNO3.ZenkakuOnly = False
        '
        'txtDenNO2
        '
        Me.txtDenNO2.AllowLower = False
        Me.txtDenNO2.AllowNumber = False
        Me.txtDenNO2.AllowUpper = False
        Me.txtDenNO2.AutoSize = False
        Me.txtDenNO2.HankakuOnly = False
        Me.txtDenNO2.HighlightText = True
        Me.txtDenNO2.Location = New System.Drawing.Point(339, 106)
        Me.txtDenNO2.MaxLength = 50
        Me.txtDenNO2.Name = "txtDenNO2"
        Me.txtDenNO2.ReadOnly = True
        Me.txtDenNO2.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO2.TabIndex = 24
        Me.txtDenNO2.TabStop = False
        Me.txtDenNO2.Text = ""
        Me.txtDenNO2.ZenkakuOnly = False
        '
        'txtMRoot10
        '
        Me.txtMRoot10.AllowLower = False
        Me.txtMRoot10.AllowNumber = False
        Me.txtMRoot10.AllowUpper = False
        Me.txtMRoot10.AutoSize = False
        Me.txtMRoot10.HankakuOnly = False
        Me.txtMRoot10.HighlightText = True
        Me.txtMRoot10.Location = New System.Drawing.Point(83, 454)
        Me.txtMRoot10.MaxLength = 50
        Me.txtMRoot10.Name = "txtMRoot10"
        Me.txtMRoot10.ReadOnly = True
        Me.txtMRoot10.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot10.TabIndex = 183
        Me.txtMRoot10.TabStop = False
        Me.txtMRoot10.Text = ""
        Me.txtMRoot10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot10.ZenkakuOnly = False
        '
        'txtMRoot9
        '
        Me.txtMRoot9.AllowLower = False
        Me.txtMRoot9.AllowNumber = False
        Me.txtMRoot9.AllowUpper = False
        Me.txtMRoot9.AutoSize = False
        Me.txtMRoot9.HankakuOnly = False
        Me.txtMRoot9.HighlightText = True
        Me.txtMRoot9.Location = New System.Drawing.Point(83, 413)
        Me.txtMRoot9.MaxLength = 50
        Me.txtMRoot9.Name = "txtMRoot9"
        Me.txtMRoot9.ReadOnly = True
        Me.txtMRoot9.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot9.TabIndex = 164
        Me.txtMRoot9.TabStop = False
        Me.txtMRoot9.Text = ""
        Me.txtMRoot9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot9.ZenkakuOnly = False
        '
        'txtMRoot8
        '
        Me.txtMRoot8.AllowLower = False
        Me.txtMRoot8.AllowNumber = False
        Me.txtMRoot8.AllowUpper = False
        Me.txtMRoot8.AutoSize = False
        Me.txtMRoot8.HankakuOnly = False
        Me.txtMRoot8.HighlightText = True
        Me.txtMRoot8.Location = New System.Drawing.Point(83, 372)
        Me.txtMRoot8.MaxLength = 50
        Me.txtMRoot8.Name = "txtMRoot8"
        Me.txtMRoot8.ReadOnly = True
        Me.txtMRoot8.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot8.TabIndex = 145
        Me.txtMRoot8.TabStop = False
        Me.txtMRoot8.Text = ""
        Me.txtMRoot8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot8.ZenkakuOnly = False
        '
        'txtMRoot7
        '
        Me.txtMRoot7.AllowLower = False
        Me.txtMRoot7.AllowNumber = False
        Me.txtMRoot7.AllowUpper = False
        Me.txtMRoot7.AutoSize = False
        Me.txtMRoot7.HankakuOnly = False
        Me.txtMRoot7.HighlightText = True
        Me.txtMRoot7.Location = New System.Drawing.Point(83, 331)
        Me.txtMRoot7.MaxLength = 50
        Me.txtMRoot7.Name = "txtMRoot7"
        Me.txtMRoot7.ReadOnly = True
        Me.txtMRoot7.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot7.TabIndex = 126
        Me.txtMRoot7.TabStop = False
        Me.txtMRoot7.Text = ""
        Me.txtMRoot7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot7.ZenkakuOnly = False
        '
        'txtMRoot6
        '
        Me.txtMRoot6.AllowLower = False
        Me.txtMRoot6.AllowNumber = False
        Me.txtMRoot6.AllowUpper = False
        Me.txtMRoot6.AutoSize = False
        Me.txtMRoot6.HankakuOnly = False
        Me.txtMRoot6.HighlightText = True
        Me.txtMRoot6.Location = New System.Drawing.Point(83, 290)
        Me.txtMRoot6.MaxLength = 50
        Me.txtMRoot6.Name = "txtMRoot6"
        Me.txtMRoot6.ReadOnly = True
        Me.txtMRoot6.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot6.TabIndex = 107
        Me.txtMRoot6.TabStop = False
        Me.txtMRoot6.Text = ""
        Me.txtMRoot6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot6.ZenkakuOnly = False
        '
        'txtMRoot5
        '
        Me.txtMRoot5.AllowLower = False
        Me.txtMRoot5.AllowNumber = False
        Me.txtMRoot5.AllowUpper = False
        Me.txtMRoot5.AutoSize = False
        Me.txtMRoot5.HankakuOnly = False
        Me.txtMRoot5.HighlightText = True
        Me.txtMRoot5.Location = New System.Drawing.Point(83, 249)
        Me.txtMRoot5.MaxLength = 50
        Me.txtMRoot5.Name = "txtMRoot5"
        Me.txtMRoot5.ReadOnly = True
        Me.txtMRoot5.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot5.TabIndex = 88
        Me.txtMRoot5.TabStop = False
        Me.txtMRoot5.Text = ""
        Me.txtMRoot5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot5.ZenkakuOnly = False
        '
        'txtMRoot4
        '
        Me.txtMRoot4.AllowLower = False
        Me.txtMRoot4.AllowNumber = False
        Me.txtMRoot4.AllowUpper = False
        Me.txtMRoot4.AutoSize = False
        Me.txtMRoot4.HankakuOnly = False
        Me.txtMRoot4.HighlightText = True
        Me.txtMRoot4.Location = New System.Drawing.Point(83, 208)
        Me.txtMRoot4.MaxLength = 50
        Me.txtMRoot4.Name = "txtMRoot4"
        Me.txtMRoot4.ReadOnly = True
        Me.txtMRoot4.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot4.TabIndex = 69
        Me.txtMRoot4.TabStop = False
        Me.txtMRoot4.Text = ""
        Me.txtMRoot4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot4.ZenkakuOnly = False
        '
        'txtMRoot3
        '
        Me.txtMRoot3.AllowLower = False
        Me.txtMRoot3.AllowNumber = False
        Me.txtMRoot3.AllowUpper = False
        Me.txtMRoot3.AutoSize = False
        Me.txtMRoot3.HankakuOnly = False
        Me.txtMRoot3.HighlightText = True
        Me.txtMRoot3.Location = New System.Drawing.Point(83, 167)
        Me.txtMRoot3.MaxLength = 50
        Me.txtMRoot3.Name = "txtMRoot3"
        Me.txtMRoot3.ReadOnly = True
        Me.txtMRoot3.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot3.TabIndex = 50
        Me.txtMRoot3.TabStop = False
        Me.txtMRoot3.Text = ""
        Me.txtMRoot3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot3.ZenkakuOnly = False
        '
        'txtMSimeDT10
        '
        Me.txtMSimeDT10.AllowLower = False
        Me.txtMSimeDT10.AllowNumber = False
        Me.txtMSimeDT10.AllowUpper = False
        Me.txtMSimeDT10.AutoSize = False
        Me.txtMSimeDT10.HankakuOnly = False
        Me.txtMSimeDT10.HighlightText = True
        Me.txtMSimeDT10.Location = New System.Drawing.Point(83, 434)
        Me.txtMSimeDT10.MaxLength = 50
        Me.txtMSimeDT10.Name = "txtMSimeDT10"
        Me.txtMSimeDT10.ReadOnly = True
        Me.txtMSimeDT10.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT10.TabIndex = 173
        Me.txtMSimeDT10.TabStop = False
        Me.txtMSimeDT10.Text = ""
        Me.txtMSimeDT10.ZenkakuOnly = False
        '
        'txtMSimeDT9
        '
        Me.txtMSimeDT9.AllowLower = False
        Me.txtMSimeDT9.AllowNumber = False
        Me.txtMSimeDT9.AllowUpper = False
        Me.txtMSimeDT9.AutoSize = False
        Me.txtMSimeDT9.HankakuOnly = False
        Me.txtMSimeDT9.HighlightText = True
        Me.txtMSimeDT9.Location = New System.Drawing.Point(83, 393)
        Me.txtMSimeDT9.MaxLength = 50
        Me.txtMSimeDT9.Name = "txtMSimeDT9"
        Me.txtMSimeDT9.ReadOnly = True
        Me.txtMSimeDT9.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT9.TabIndex = 154
        Me.txtMSimeDT9.TabStop = False
        Me.txtMSimeDT9.Text = ""
        Me.txtMSimeDT9.ZenkakuOnly = False
        '
        'txtMSimeDT8
        '
        Me.txtMSimeDT8.AllowLower = False
        Me.txtMSimeDT8.AllowNumber = False
        Me.txtMSimeDT8.AllowUpper = False
        Me.txtMSimeDT8.AutoSize = False
        Me.txtMSimeDT8.HankakuOnly = False
        Me.txtMSimeDT8.HighlightText = True
        Me.txtMSimeDT8.Location = New System.Drawing.Point(83, 352)
        Me.txtMSimeDT8.MaxLength = 50
        Me.txtMSimeDT8.Name = "txtMSimeDT8"
        Me.txtMSimeDT8.ReadOnly = True
        Me.txtMSimeDT8.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT8.TabIndex = 135
        Me.txtMSimeDT8.TabStop = False
        Me.txtMSimeDT8.Text = ""
        Me.txtMSimeDT8.ZenkakuOnly = False
        '
        'txtMSimeDT7
        '
        Me.txtMSimeDT7.AllowLower = False
        Me.txtMSimeDT7.AllowNumber = False
        Me.txtMSimeDT7.AllowUpper = False
        Me.txtMSimeDT7.AutoSize = False
        Me.txtMSimeDT7.HankakuOnly = False
        Me.txtMSimeDT7.HighlightText = True
        Me.txtMSimeDT7.Location = New System.Drawing.Point(83, 311)
        Me.txtMSimeDT7.MaxLength = 50
        Me.txtMSimeDT7.Name = "txtMSimeDT7"
        Me.txtMSimeDT7.ReadOnly = True
        Me.txtMSimeDT7.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT7.TabIndex = 116
        Me.txtMSimeDT7.TabStop = False
        Me.txtMSimeDT7.Text = ""
        Me.txtMSimeDT7.ZenkakuOnly = False
        '
        'txtMSimeDT6
        '
        Me.txtMSimeDT6.AllowLower = False
        Me.txtMSimeDT6.AllowNumber = False
        Me.txtMSimeDT6.AllowUpper = False
        Me.txtMSimeDT6.AutoSize = False
        Me.txtMSimeDT6.HankakuOnly = False
        Me.txtMSimeDT6.HighlightText = True
        Me.txtMSimeDT6.Location = New System.Drawing.Point(83, 270)
        Me.txtMSimeDT6.MaxLength = 50
        Me.txtMSimeDT6.Name = "txtMSimeDT6"
        Me.txtMSimeDT6.ReadOnly = True
        Me.txtMSimeDT6.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT6.TabIndex = 97
        Me.txtMSimeDT6.TabStop = False
        Me.txtMSimeDT6.Text = ""
        Me.txtMSimeDT6.ZenkakuOnly = False
        '
        'txtMSimeDT5
        '
        Me.txtMSimeDT5.AllowLower = False
        Me.txtMSimeDT5.AllowNumber = False
        Me.txtMSimeDT5.AllowUpper = False
        Me.txtMSimeDT5.AutoSize = False
        Me.txtMSimeDT5.HankakuOnly = False
        Me.txtMSimeDT5.HighlightText = True
        Me.txtMSimeDT5.Location = New System.Drawing.Point(83, 229)
        Me.txtMSimeDT5.MaxLength = 50
        Me.txtMSimeDT5.Name = "txtMSimeDT5"
        Me.txtMSimeDT5.ReadOnly = True
        Me.txtMSimeDT5.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT5.TabIndex = 78
        Me.txtMSimeDT5.TabStop = False
        Me.txtMSimeDT5.Text = ""
        Me.txtMSimeDT5.ZenkakuOnly = False
        '
        'txtMSimeDT4
        '
        Me.txtMSimeDT4.AllowLower = False
        Me.txtMSimeDT4.AllowNumber = False
        Me.txtMSimeDT4.AllowUpper = False
        Me.txtMSimeDT4.AutoSize = False
        Me.txtMSimeDT4.HankakuOnly = False
        Me.txtMSimeDT4.HighlightText = True
        Me.txtMSimeDT4.Location = New System.Drawing.Point(83, 188)
        Me.txtMSimeDT4.MaxLength = 50
        Me.txtMSimeDT4.Name = "txtMSimeDT4"
        Me.txtMSimeDT4.ReadOnly = True
        Me.txtMSimeDT4.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT4.TabIndex = 59
        Me.txtMSimeDT4.TabStop = False
        Me.txtMSimeDT4.Text = ""
        Me.txtMSimeDT4.ZenkakuOnly = False
        '
        'ChkPrint10
        '
        Me.ChkPrint10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint10.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint10.Location = New System.Drawing.Point(c_INTMAXDETAIL, 454)
        Me.ChkPrint10.Name = "ChkPrint10"
        Me.ChkPrint10.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint10.TabIndex = 182
        '
        'ChkPrint9
        '
        Me.ChkPrint9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint9.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint9.Location = New System.Drawing.Point(c_INTMAXDETAIL, 413)
        Me.ChkPrint9.Name = "ChkPrint9"
        Me.ChkPrint9.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint9.TabIndex = 163
        '
        'ChkPrint8
        '
        Me.ChkPrint8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint8.Location = New System.Drawing.Point(c_INTMAXDETAIL, 372)
        Me.ChkPrint8.Name = "ChkPrint8"
        Me.ChkPrint8.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint8.TabIndex = 144
        '
        'ChkPrint7
        '
        Me.ChkPrint7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint7.Location = New System.Drawing.Point(c_INTMAXDETAIL, 331)
        Me.ChkPrint7.Name = "ChkPrint7"
        Me.ChkPrint7.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint7.TabIndex = 125
        '
        'ChkPrint6
        '
        Me.ChkPrint6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint6.Location = New System.Drawing.Point(c_INTMAXDETAIL, 290)
        Me.ChkPrint6.Name = "ChkPrint6"
        Me.ChkPrint6.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint6.TabIndex = 106
        '
        'ChkPrint4
        '
        Me.ChkPrint4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint4.Location = New System.Drawing.Point(c_INTMAXDETAIL, 208)
        Me.ChkPrint4.Name = "ChkPrint4"
        Me.ChkPrint4.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint4.TabIndex = 68
        '
        'ChkPrint5
        '
        Me.ChkPrint5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint5.Location = New System.Drawing.Point(c_INTMAXDETAIL, 249)
        Me.ChkPrint5.Name = "ChkPrint5"
        Me.ChkPrint5.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint5.TabIndex = 87
        '
        'btnMeisai10
        '
        Me.btnMeisai10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai10.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai10.Location = New System.Drawing.Point(c_INTMAXDETAIL, 434)
        Me.btnMeisai10.Name = "btnMeisai10"
        Me.btnMeisai10.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai10.TabIndex = 172
        Me.btnMeisai10.Text = "明細表示"
        '
        'btnMeisai9
        '
        Me.btnMeisai9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai9.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai9.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai9.Location = New System.Drawing.Point(c_INTMAXDETAIL, 393)
        Me.btnMeisai9.Name = "btnMeisai9"
        Me.btnMeisai9.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai9.TabIndex = 153
        Me.btnMeisai9.Text = "明細表示"
        '
        'btnMeisai8
        '
        Me.btnMeisai8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai8.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai8.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai8.Location = New System.Drawing.Point(c_INTMAXDETAIL, 352)
        Me.btnMeisai8.Name = "btnMeisai8"
        Me.btnMeisai8.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai8.TabIndex = 134
        Me.btnMeisai8.Text = "明細表示"
        '
        'btnMeisai7
        '
        Me.btnMeisai7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai7.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai7.Location = New System.Drawing.Point(c_INTMAXDETAIL, 311)
        Me.btnMeisai7.Name = "btnMeisai7"
        Me.btnMeisai7.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai7.TabIndex = 115
        Me.btnMeisai7.Text = "明細表示"
        '
        'btnMeisai6
        '
        Me.btnMeisai6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai6.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai6.Location = New System.Drawing.Point(c_INTMAXDETAIL, 270)
        Me.btnMeisai6.Name = "btnMeisai6"
        Me.btnMeisai6.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai6.TabIndex = 96
        Me.btnMeisai6.Text = "明細表示"
        '
        'btnMeisai5
        '
        Me.btnMeisai5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai5.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai5.Location = New System.Drawing.Point(c_INTMAXDETAIL, 229)
        Me.btnMeisai5.Name = "btnMeisai5"
        Me.btnMeisai5.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai5.TabIndex = 77
        Me.btnMeisai5.Text = "明細表示"
        '
        'btnMeisai4
        '
        Me.btnMeisai4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai4.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai4.Location = New System.Drawing.Point(c_INTMAXDETAIL, 188)
        Me.btnMeisai4.Name = "btnMeisai4"
        Me.btnMeisai4.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai4.TabIndex = 58
        Me.btnMeisai4.Text = "明細表示"
        '
        'ChkPrint3
        '
        Me.ChkPrint3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint3.Location = New System.Drawing.Point(c_INTMAXDETAIL, 167)
        Me.ChkPrint3.Name = "ChkPrint3"
        Me.ChkPrint3.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint3.TabIndex = 49
        '
        'ChkPrint2
        '
        Me.ChkPrint2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint2.Location = New System.Drawing.Point(c_INTMAXDETAIL, 126)
        Me.ChkPrint2.Name = "ChkPrint2"
        Me.ChkPrint2.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint2.TabIndex = 30
        '
        'txtMRoot2
        '
        Me.txtMRoot2.AllowLower = False
        Me.txtMRoot2.AllowNumber = False
        Me.txtMRoot2.AllowUpper = False
        Me.txtMRoot2.AutoSize = False
        Me.txtMRoot2.HankakuOnly = False
        Me.txtMRoot2.HighlightText = True
        Me.txtMRoot2.Location = New System.Drawing.Point(83, 126)
        Me.txtMRoot2.MaxLength = 50
        Me.txtMRoot2.Name = "txtMRoot2"
        Me.txtMRoot2.ReadOnly = True
        Me.txtMRoot2.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot2.TabIndex = 31
        Me.txtMRoot2.TabStop = False
        Me.txtMRoot2.Text = ""
        Me.txtMRoot2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot2.ZenkakuOnly = False
        '
        'txtMSimeDT3
        '
        Me.txtMSimeDT3.AllowLower = False
        Me.txtMSimeDT3.AllowNumber = False
        Me.txtMSimeDT3.AllowUpper = False
        Me.txtMSimeDT3.AutoSize = False
        Me.txtMSimeDT3.HankakuOnly = False
        Me.txtMSimeDT3.HighlightText = True
        Me.txtMSimeDT3.Location = New System.Drawing.Point(83, 147)
        Me.txtMSimeDT3.MaxLength = 50
        Me.txtMSimeDT3.Name = "txtMSimeDT3"
        Me.txtMSimeDT3.ReadOnly = True
        Me.txtMSimeDT3.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT3.TabIndex = 40
        Me.txtMSimeDT3.TabStop = False
        Me.txtMSimeDT3.Text = ""
        Me.txtMSimeDT3.ZenkakuOnly = False
        '
        'btnMeisai3
        '
        Me.btnMeisai3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai3.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai3.Location = New System.Drawing.Point(c_INTMAXDETAIL, 147)
        Me.btnMeisai3.Name = "btnMeisai3"
        Me.btnMeisai3.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai3.TabIndex = 39
        Me.btnMeisai3.Text = "明細表示"
        '
        'txtMSimeDT2
        '
        Me.txtMSimeDT2.AllowLower = False
        Me.txtMSimeDT2.AllowNumber = False
        Me.txtMSimeDT2.AllowUpper = False
        Me.txtMSimeDT2.AutoSize = False
        Me.txtMSimeDT2.HankakuOnly = False
        Me.txtMSimeDT2.HighlightText = True
        Me.txtMSimeDT2.Location = New System.Drawing.Point(83, 106)
        Me.txtMSimeDT2.MaxLength = 50
        Me.txtMSimeDT2.Name = "txtMSimeDT2"
        Me.txtMSimeDT2.ReadOnly = True
        Me.txtMSimeDT2.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT2.TabIndex = 21
        Me.txtMSimeDT2.TabStop = False
        Me.txtMSimeDT2.Text = ""
        Me.txtMSimeDT2.ZenkakuOnly = False
        '
        'btnMeisai2
        '
        Me.btnMeisai2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai2.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai2.Location = New System.Drawing.Point(c_INTMAXDETAIL, 106)
        Me.btnMeisai2.Name = "btnMeisai2"
        Me.btnMeisai2.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai2.TabIndex = 20
        Me.btnMeisai2.Text = "明細表示"
        '
        'txtMRoot1
        '
        Me.txtMRoot1.AllowLower = False
        Me.txtMRoot1.AllowNumber = False
        Me.txtMRoot1.AllowUpper = False
        Me.txtMRoot1.AutoSize = False
        Me.txtMRoot1.HankakuOnly = False
        Me.txtMRoot1.HighlightText = True
        Me.txtMRoot1.Location = New System.Drawing.Point(83, 85)
        Me.txtMRoot1.MaxLength = 50
        Me.txtMRoot1.Name = "txtMRoot1"
        Me.txtMRoot1.ReadOnly = True
        Me.txtMRoot1.Size = New System.Drawing.Size(77, 20)
        Me.txtMRoot1.TabIndex = 12
        Me.txtMRoot1.TabStop = False
        Me.txtMRoot1.Text = ""
        Me.txtMRoot1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtMRoot1.ZenkakuOnly = False
        '
        'txtRenDenNO1
        '
        Me.txtRenDenNO1.AllowLower = False
        Me.txtRenDenNO1.AllowNumber = False
        Me.txtRenDenNO1.AllowUpper = False
        Me.txtRenDenNO1.AutoSize = False
        Me.txtRenDenNO1.HankakuOnly = False
        Me.txtRenDenNO1.HighlightText = True
        Me.txtRenDenNO1.Location = New System.Drawing.Point(339, 85)
        Me.txtRenDenNO1.MaxLength = 50
        Me.txtRenDenNO1.Name = "txtRenDenNO1"
        Me.txtRenDenNO1.ReadOnly = True
        Me.txtRenDenNO1.Size = New System.Drawing.Size(88, 20)
        Me.txtRenDenNO1.TabIndex = 15
        Me.txtRenDenNO1.TabStop = False
        Me.txtRenDenNO1.Text = ""
        Me.txtRenDenNO1.ZenkakuOnly = False
        '
        'ChkPrint1
        '
        Me.ChkPrint1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint1.Location = New System.Drawing.Point(c_INTMAXDETAIL, 85)
        Me.ChkPrint1.Name = "ChkPrint1"
        Me.ChkPrint1.Size = New System.Drawing.Size(73, 20)
        Me.ChkPrint1.TabIndex = 11
        '
        'btnMeisai1
        '
        Me.btnMeisai1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMeisai1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMeisai1.ForeColor = System.Drawing.Color.Blue
        Me.btnMeisai1.Location = New System.Drawing.Point(c_INTMAXDETAIL, 65)
        Me.btnMeisai1.Name = "btnMeisai1"
        Me.btnMeisai1.Size = New System.Drawing.Size(73, 20)
        Me.btnMeisai1.TabIndex = 1
        Me.btnMeisai1.Text = "明細表示"
        '
        'txtMSimeDT1
        '
        Me.txtMSimeDT1.AllowLower = False
        Me.txtMSimeDT1.AllowNumber = False
        Me.txtMSimeDT1.AllowUpper = False
        Me.txtMSimeDT1.AutoSize = False
        Me.txtMSimeDT1.HankakuOnly = False
        Me.txtMSimeDT1.HighlightText = True
        Me.txtMSimeDT1.Location = New System.Drawing.Point(83, 65)
        Me.txtMSimeDT1.MaxLength = 50
        Me.txtMSimeDT1.Name = "txtMSimeDT1"
        Me.txtMSimeDT1.ReadOnly = True
        Me.txtMSimeDT1.Size = New System.Drawing.Size(77, 20)
        Me.txtMSimeDT1.TabIndex = 2
        Me.txtMSimeDT1.TabStop = False
        Me.txtMSimeDT1.Text = ""
        Me.txtMSimeDT1.ZenkakuOnly = False
        '
        'txtNounyuNM1
        '
        Me.txtNounyuNM1.AllowLower = False
        Me.txtNounyuNM1.AllowNumber = False
        Me.txtNounyuNM1.AllowUpper = False
        Me.txtNounyuNM1.AutoSize = False
        Me.txtNounyuNM1.HankakuOnly = False
        Me.txtNounyuNM1.HighlightText = True
        Me.txtNounyuNM1.Location = New System.Drawing.Point(427, 85)
        Me.txtNounyuNM1.MaxLength = 50
        Me.txtNounyuNM1.Name = "txtNounyuNM1"
        Me.txtNounyuNM1.ReadOnly = True
        Me.txtNounyuNM1.Size = New System.Drawing.Size(135, 20)
        Me.txtNounyuNM1.TabIndex = 16
        Me.txtNounyuNM1.TabStop = False
        Me.txtNounyuNM1.Text = ""
        Me.txtNounyuNM1.ZenkakuOnly = False
        '
        'txtNounyusakiCD1
        '
        Me.txtNounyusakiCD1.AllowLower = False
        Me.txtNounyusakiCD1.AllowNumber = False
        Me.txtNounyusakiCD1.AllowUpper = False
        Me.txtNounyusakiCD1.AutoSize = False
        Me.txtNounyusakiCD1.HankakuOnly = False
        Me.txtNounyusakiCD1.HighlightText = True
        Me.txtNounyusakiCD1.Location = New System.Drawing.Point(562, 85)
        Me.txtNounyusakiCD1.MaxLength = 50
        Me.txtNounyusakiCD1.Name = "txtNounyusakiCD1"
        Me.txtNounyusakiCD1.ReadOnly = True
        Me.txtNounyusakiCD1.Size = New System.Drawing.Size(104, 20)
        Me.txtNounyusakiCD1.TabIndex = 17
        Me.txtNounyusakiCD1.TabStop = False
        Me.txtNounyusakiCD1.Text = ""
        Me.txtNounyusakiCD1.ZenkakuOnly = False
        '
        'txtHachuSeiCD1
        '
        Me.txtHachuSeiCD1.AllowLower = False
        Me.txtHachuSeiCD1.AllowNumber = False
        Me.txtHachuSeiCD1.AllowUpper = False
        Me.txtHachuSeiCD1.AutoSize = False
        Me.txtHachuSeiCD1.HankakuOnly = False
        Me.txtHachuSeiCD1.HighlightText = True
        Me.txtHachuSeiCD1.Location = New System.Drawing.Point(562, 65)
        Me.txtHachuSeiCD1.MaxLength = 50
        Me.txtHachuSeiCD1.Name = "txtHachuSeiCD1"
        Me.txtHachuSeiCD1.ReadOnly = True
        Me.txtHachuSeiCD1.Size = New System.Drawing.Size(104, 20)
        Me.txtHachuSeiCD1.TabIndex = 7
        Me.txtHachuSeiCD1.TabStop = False
        Me.txtHachuSeiCD1.Text = ""
        Me.txtHachuSeiCD1.ZenkakuOnly = False
        '
        'txtKaiinJigCD1
        '
        Me.txtKaiinJigCD1.AllowLower = False
        Me.txtKaiinJigCD1.AllowNumber = False
        Me.txtKaiinJigCD1.AllowUpper = False
        Me.txtKaiinJigCD1.AutoSize = False
        Me.txtKaiinJigCD1.HankakuOnly = False
        Me.txtKaiinJigCD1.HighlightText = True
        Me.txtKaiinJigCD1.Location = New System.Drawing.Point(666, 85)
        Me.txtKaiinJigCD1.MaxLength = 50
        Me.txtKaiinJigCD1.Name = "txtKaiinJigCD1"
        Me.txtKaiinJigCD1.ReadOnly = True
        Me.txtKaiinJigCD1.Size = New System.Drawing.Size(110, 20)
        Me.txtKaiinJigCD1.TabIndex = 18
        Me.txtKaiinJigCD1.TabStop = False
        Me.txtKaiinJigCD1.Text = ""
        Me.txtKaiinJigCD1.ZenkakuOnly = False
        '
        'ChkShounin1
        '
        Me.ChkShounin1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkShounin1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkShounin1.Location = New System.Drawing.Point(872, 85)
        Me.ChkShounin1.Name = "ChkShounin1"
        Me.ChkShounin1.Size = New System.Drawing.Size(56, 20)
        Me.ChkShounin1.TabIndex = 19
        '
        'lblMRoot
        '
        Me.lblMRoot.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMRoot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMRoot.Location = New System.Drawing.Point(83, 44)
        Me.lblMRoot.Name = "lblMRoot"
        Me.lblMRoot.Size = New System.Drawing.Size(77, 19)
        Me.lblMRoot.TabIndex = 368
        Me.lblMRoot.Text = "ルート"
        Me.lblMRoot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKNouhinDT
        '
        Me.lblKNouhinDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKNouhinDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKNouhinDT.Location = New System.Drawing.Point(160, 44)
        Me.lblKNouhinDT.Name = "lblKNouhinDT"
        Me.lblKNouhinDT.Size = New System.Drawing.Size(80, 19)
        Me.lblKNouhinDT.TabIndex = 367
        Me.lblKNouhinDT.Text = "納品日(仕入)"
        Me.lblKNouhinDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKDenTotal
        '
        Me.lblKDenTotal.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKDenTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenTotal.Location = New System.Drawing.Point(240, 44)
        Me.lblKDenTotal.Name = "lblKDenTotal"
        Me.lblKDenTotal.Size = New System.Drawing.Size(99, 19)
        Me.lblKDenTotal.TabIndex = 366
        Me.lblKDenTotal.Text = "伝票合計(仕入)"
        Me.lblKDenTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRenDenNO
        '
        Me.lblRenDenNO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblRenDenNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDenNO.Location = New System.Drawing.Point(339, 44)
        Me.lblRenDenNO.Name = "lblRenDenNO"
        Me.lblRenDenNO.Size = New System.Drawing.Size(88, 19)
        Me.lblRenDenNO.TabIndex = 365
        Me.lblRenDenNO.Text = "連合会伝票№"
        Me.lblRenDenNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuNM
        '
        Me.lblNounyuNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuNM.Location = New System.Drawing.Point(427, 44)
        Me.lblNounyuNM.Name = "lblNounyuNM"
        Me.lblNounyuNM.Size = New System.Drawing.Size(135, 19)
        Me.lblNounyuNM.TabIndex = 364
        Me.lblNounyuNM.Text = "納入先名"
        Me.lblNounyuNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyusakiCD
        '
        Me.lblNounyusakiCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyusakiCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyusakiCD.Location = New System.Drawing.Point(562, 44)
        Me.lblNounyusakiCD.Name = "lblNounyusakiCD"
        Me.lblNounyusakiCD.Size = New System.Drawing.Size(104, 19)
        Me.lblNounyusakiCD.TabIndex = 363
        Me.lblNounyusakiCD.Text = "納入先コード"
        Me.lblNounyusakiCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaiinJigCD
        '
        Me.lblKaiinJigCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinJigCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinJigCD.Location = New System.Drawing.Point(666, 44)
        Me.lblKaiinJigCD.Name = "lblKaiinJigCD"
        Me.lblKaiinJigCD.Size = New System.Drawing.Size(110, 19)
        Me.lblKaiinJigCD.TabIndex = 362
        Me.lblKaiinJigCD.Text = "会員事業所コード"
        Me.lblKaiinJigCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMShounin
        '
        Me.lblMShounin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMShounin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMShounin.Location = New System.Drawing.Point(872, 25)
        Me.lblMShounin.Name = "lblMShounin"
        Me.lblMShounin.Size = New System.Drawing.Size(56, 38)
        Me.lblMShounin.TabIndex = 361
        Me.lblMShounin.Text = "承認状況"
        Me.lblMShounin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJokyo
        '
        Me.lblJokyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJokyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJokyo.Location = New System.Drawing.Point(776, 25)
        Me.lblJokyo.Name = "lblJokyo"
        Me.lblJokyo.Size = New System.Drawing.Size(96, 19)
        Me.lblJokyo.TabIndex = 360
        Me.lblJokyo.Text = "状況"
        Me.lblJokyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(928, 63)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 414)
        Me.ctlVScrollBar.TabIndex = 358
        Me.ctlVScrollBar.Value = 1
        '
        'lblDenNO
        '
        Me.lblDenNO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO.Location = New System.Drawing.Point(339, 25)
        Me.lblDenNO.Name = "lblDenNO"
        Me.lblDenNO.Size = New System.Drawing.Size(88, 19)
        Me.lblDenNO.TabIndex = c_INTMAXDETAIL
        Me.lblDenNO.Text = "伝票番号"
        Me.lblDenNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFree
        '
        Me.lblFree.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree.Location = New System.Drawing.Point(776, 44)
        Me.lblFree.Name = "lblFree"
        Me.lblFree.Size = New System.Drawing.Size(96, 19)
        Me.lblFree.TabIndex = 17
        Me.lblFree.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHachuJigCD
        '
        Me.lblHachuJigCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHachuJigCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuJigCD.Location = New System.Drawing.Point(666, 25)
        Me.lblHachuJigCD.Name = "lblHachuJigCD"
        Me.lblHachuJigCD.Size = New System.Drawing.Size(110, 19)
        Me.lblHachuJigCD.TabIndex = 16
        Me.lblHachuJigCD.Text = "発注事業所コード"
        Me.lblHachuJigCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaiinNM
        '
        Me.lblKaiinNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinNM.Location = New System.Drawing.Point(427, 25)
        Me.lblKaiinNM.Name = "lblKaiinNM"
        Me.lblKaiinNM.Size = New System.Drawing.Size(135, 19)
        Me.lblKaiinNM.TabIndex = 12
        Me.lblKaiinNM.Text = "会員生協名"
        Me.lblKaiinNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHachuSeiCD
        '
        Me.lblHachuSeiCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHachuSeiCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHachuSeiCD.Location = New System.Drawing.Point(562, 25)
        Me.lblHachuSeiCD.Name = "lblHachuSeiCD"
        Me.lblHachuSeiCD.Size = New System.Drawing.Size(104, 19)
        Me.lblHachuSeiCD.TabIndex = 14
        Me.lblHachuSeiCD.Text = "発注生協コード"
        Me.lblHachuSeiCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHachuJigCD1
        '
        Me.txtHachuJigCD1.AllowLower = False
        Me.txtHachuJigCD1.AllowNumber = False
        Me.txtHachuJigCD1.AllowUpper = False
        Me.txtHachuJigCD1.AutoSize = False
        Me.txtHachuJigCD1.HankakuOnly = False
        Me.txtHachuJigCD1.HighlightText = True
        Me.txtHachuJigCD1.Location = New System.Drawing.Point(666, 65)
        Me.txtHachuJigCD1.MaxLength = 50
        Me.txtHachuJigCD1.Name = "txtHachuJigCD1"
        Me.txtHachuJigCD1.ReadOnly = True
        Me.txtHachuJigCD1.Size = New System.Drawing.Size(110, 20)
        Me.txtHachuJigCD1.TabIndex = 8
        Me.txtHachuJigCD1.TabStop = False
        Me.txtHachuJigCD1.Text = ""
        Me.txtHachuJigCD1.ZenkakuOnly = False
        '
        'txtJokyo1
        '
        Me.txtJokyo1.AllowLower = False
        Me.txtJokyo1.AllowNumber = False
        Me.txtJokyo1.AllowUpper = False
        Me.txtJokyo1.AutoSize = False
        Me.txtJokyo1.HankakuOnly = False
        Me.txtJokyo1.HighlightText = True
        Me.txtJokyo1.Location = New System.Drawing.Point(776, 65)
        Me.txtJokyo1.MaxLength = 50
        Me.txtJokyo1.Name = "txtJokyo1"
        Me.txtJokyo1.ReadOnly = True
        Me.txtJokyo1.Size = New System.Drawing.Size(96, 20)
        Me.txtJokyo1.TabIndex = 9
        Me.txtJokyo1.TabStop = False
        Me.txtJokyo1.Text = ""
        Me.txtJokyo1.ZenkakuOnly = False
        '
        'txtDenNO1
        '
        Me.txtDenNO1.AllowLower = False
        Me.txtDenNO1.AllowNumber = False
        Me.txtDenNO1.AllowUpper = False
        Me.txtDenNO1.AutoSize = False
        Me.txtDenNO1.HankakuOnly = False
        Me.txtDenNO1.HighlightText = True
        Me.txtDenNO1.Location = New System.Drawing.Point(339, 65)
        Me.txtDenNO1.MaxLength = 50
        Me.txtDenNO1.Name = "txtDenNO1"
        Me.txtDenNO1.ReadOnly = True
        Me.txtDenNO1.Size = New System.Drawing.Size(88, 20)
        Me.txtDenNO1.TabIndex = 5
        Me.txtDenNO1.TabStop = False
        Me.txtDenNO1.Text = ""
        Me.txtDenNO1.ZenkakuOnly = False
        '
        'txtMShounin1
        '
        Me.txtMShounin1.AllowLower = False
        Me.txtMShounin1.AllowNumber = False
        Me.txtMShounin1.AllowUpper = False
        Me.txtMShounin1.HankakuOnly = False
        Me.txtMShounin1.HighlightText = True
        Me.txtMShounin1.Location = New System.Drawing.Point(872, 65)
        Me.txtMShounin1.MaxLength = 50
        Me.txtMShounin1.Name = "txtMShounin1"
        Me.txtMShounin1.ReadOnly = True
        Me.txtMShounin1.Size = New System.Drawing.Size(56, 19)
        Me.txtMShounin1.TabIndex = c_INTMAXDETAIL
        Me.txtMShounin1.TabStop = False
        Me.txtMShounin1.Text = ""
        Me.txtMShounin1.ZenkakuOnly = False
        '
        'lblSDenTotal
        '
        Me.lblSDenTotal.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSDenTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDenTotal.Location = New System.Drawing.Point(240, 25)
        Me.lblSDenTotal.Name = "lblSDenTotal"
        Me.lblSDenTotal.Size = New System.Drawing.Size(99, 19)
        Me.lblSDenTotal.TabIndex = 6
        Me.lblSDenTotal.Text = "伝票合計(出荷)"
        Me.lblSDenTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSNouhinDT
        '
        Me.lblSNouhinDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSNouhinDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinDT.Location = New System.Drawing.Point(160, 25)
        Me.lblSNouhinDT.Name = "lblSNouhinDT"
        Me.lblSNouhinDT.Size = New System.Drawing.Size(80, 19)
        Me.lblSNouhinDT.TabIndex = 5
        Me.lblSNouhinDT.Text = "納品日(出荷)"
        Me.lblSNouhinDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMSimeDT
        '
        Me.lblMSimeDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSimeDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSimeDT.Location = New System.Drawing.Point(83, 25)
        Me.lblMSimeDT.Name = "lblMSimeDT"
        Me.lblMSimeDT.Size = New System.Drawing.Size(77, 19)
        Me.lblMSimeDT.TabIndex = 1
        Me.lblMSimeDT.Text = "締め日"
        Me.lblMSimeDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrint
        '
        Me.lblPrint.BackColor = System.Drawing.Color.PowderBlue
        Me.lblPrint.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrint.Location = New System.Drawing.Point(c_INTMAXDETAIL, 44)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(73, 19)
        Me.lblPrint.TabIndex = 2
        Me.lblPrint.Text = "印刷"
        Me.lblPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeisai
        '
        Me.lblMeisai.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMeisai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeisai.Location = New System.Drawing.Point(c_INTMAXDETAIL, 25)
        Me.lblMeisai.Name = "lblMeisai"
        Me.lblMeisai.Size = New System.Drawing.Size(73, 19)
        Me.lblMeisai.TabIndex = 0
        Me.lblMeisai.Text = "明細表示"
        Me.lblMeisai.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbCommit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(45, 52)
        Me.ctlToolBar.TabIndex = c_INTMAXDETAIL
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "確定"
        Me.tbbCommit.ToolTipText = "確定します"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(940, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(45, 52)
        Me.ctlToolBar_Exit.TabIndex = 11
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ctlToolBar2
        '
        Me.ctlToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbAllSelect, Me.tbbRelease, Me.tbbPrint, Me.tbbPreview})
        Me.ctlToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar2.Divider = False
        Me.ctlToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar2.DropDownArrows = True
        Me.ctlToolBar2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar2.ImageList = Me.ctlImageList
        Me.ctlToolBar2.Location = New System.Drawing.Point(625, 0)
        Me.ctlToolBar2.Name = "ctlToolBar2"
        Me.ctlToolBar2.ShowToolTips = True
        Me.ctlToolBar2.Size = New System.Drawing.Size(287, 52)
        Me.ctlToolBar2.TabIndex = 12
        '
        'tbbAllSelect
        '
        Me.tbbAllSelect.ImageIndex = 4
        Me.tbbAllSelect.Text = "全選択"
        Me.tbbAllSelect.ToolTipText = "全選択します"
        '
        'tbbRelease
        '
        Me.tbbRelease.ImageIndex = 2
        Me.tbbRelease.Text = "選択解除"
        Me.tbbRelease.ToolTipText = "選択解除します"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 5
        Me.tbbPrint.Text = "印刷"
        Me.tbbPrint.ToolTipText = "印刷します"
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 6
        Me.tbbPreview.Text = "印刷ﾌﾟﾚﾋﾞｭｰ"
        Me.tbbPreview.ToolTipText = "ﾌﾟﾚﾋﾞｭｰ表示します"
        '
        'txtFree1
        '
        Me.txtFree1.AllowLower = False
        Me.txtFree1.AllowNumber = False
        Me.txtFree1.AllowUpper = False
        Me.txtFree1.AutoSize = False
        Me.txtFree1.HankakuOnly = False
        Me.txtFree1.HighlightText = True
        Me.txtFree1.Location = New System.Drawing.Point(776, 85)
        Me.txtFree1.MaxLength = 50
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(96, 20)
        Me.txtFree1.TabIndex = 410
        Me.txtFree1.TabStop = False
        Me.txtFree1.Text = ""
        Me.txtFree1.ZenkakuOnly = False
        '
        'txtFree2
        '
        Me.txtFree2.AllowLower = False
        Me.txtFree2.AllowNumber = False
        Me.txtFree2.AllowUpper = False
        Me.txtFree2.AutoSize = False
        Me.txtFree2.HankakuOnly = False
        Me.txtFree2.HighlightText = True
        Me.txtFree2.Location = New System.Drawing.Point(776, 126)
        Me.txtFree2.MaxLength = 50
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(96, 20)
        Me.txtFree2.TabIndex = 411
        Me.txtFree2.TabStop = False
        Me.txtFree2.Text = ""
        Me.txtFree2.ZenkakuOnly = False
        '
        'txtFree3
        '
        Me.txtFree3.AllowLower = False
        Me.txtFree3.AllowNumber = False
        Me.txtFree3.AllowUpper = False
        Me.txtFree3.AutoSize = False
        Me.txtFree3.HankakuOnly = False
        Me.txtFree3.HighlightText = True
        Me.txtFree3.Location = New System.Drawing.Point(776, 167)
        Me.txtFree3.MaxLength = 50
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(96, 20)
        Me.txtFree3.TabIndex = 412
        Me.txtFree3.TabStop = False
        Me.txtFree3.Text = ""
        Me.txtFree3.ZenkakuOnly = False
        '
        'txtFree4
        '
        Me.txtFree4.AllowLower = False
        Me.txtFree4.AllowNumber = False
        Me.txtFree4.AllowUpper = False
        Me.txtFree4.AutoSize = False
        Me.txtFree4.HankakuOnly = False
        Me.txtFree4.HighlightText = True
        Me.txtFree4.Location = New System.Drawing.Point(776, 208)
        Me.txtFree4.MaxLength = 50
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(96, 20)
        Me.txtFree4.TabIndex = 413
        Me.txtFree4.TabStop = False
        Me.txtFree4.Text = ""
        Me.txtFree4.ZenkakuOnly = False
        '
        'txtFree5
        '
        Me.txtFree5.AllowLower = False
        Me.txtFree5.AllowNumber = False
        Me.txtFree5.AllowUpper = False
        Me.txtFree5.AutoSize = False
        Me.txtFree5.HankakuOnly = False
        Me.txtFree5.HighlightText = True
        Me.txtFree5.Location = New System.Drawing.Point(776, 249)
        Me.txtFree5.MaxLength = 50
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(96, 20)
        Me.txtFree5.TabIndex = 414
        Me.txtFree5.TabStop = False
        Me.txtFree5.Text = ""
        Me.txtFree5.ZenkakuOnly = False
        '
        'txtFree6
        '
        Me.txtFree6.AllowLower = False
        Me.txtFree6.AllowNumber = False
        Me.txtFree6.AllowUpper = False
        Me.txtFree6.AutoSize = False
        Me.txtFree6.HankakuOnly = False
        Me.txtFree6.HighlightText = True
        Me.txtFree6.Location = New System.Drawing.Point(776, 290)
        Me.txtFree6.MaxLength = 50
        Me.txtFree6.Name = "txtFree6"
        Me.txtFree6.ReadOnly = True
        Me.txtFree6.Size = New System.Drawing.Size(96, 20)
        Me.txtFree6.TabIndex = 415
        Me.txtFree6.TabStop = False
        Me.txtFree6.Text = ""
        Me.txtFree6.ZenkakuOnly = False
        '
        'txtFree7
        '
        Me.txtFree7.AllowLower = False
        Me.txtFree7.AllowNumber = False
        Me.txtFree7.AllowUpper = False
        Me.txtFree7.AutoSize = False
        Me.txtFree7.HankakuOnly = False
        Me.txtFree7.HighlightText = True
        Me.txtFree7.Location = New System.Drawing.Point(776, 331)
        Me.txtFree7.MaxLength = 50
        Me.txtFree7.Name = "txtFree7"
        Me.txtFree7.ReadOnly = True
        Me.txtFree7.Size = New System.Drawing.Size(96, 20)
        Me.txtFree7.TabIndex = 416
        Me.txtFree7.TabStop = False
        Me.txtFree7.Text = ""
        Me.txtFree7.ZenkakuOnly = False
        '
        'txtFree8
        '
        Me.txtFree8.AllowLower = False
        Me.txtFree8.AllowNumber = False
        Me.txtFree8.AllowUpper = False
        Me.txtFree8.AutoSize = False
        Me.txtFree8.HankakuOnly = False
        Me.txtFree8.HighlightText = True
        Me.txtFree8.Location = New System.Drawing.Point(776, 372)
        Me.txtFree8.MaxLength = 50
        Me.txtFree8.Name = "txtFree8"
        Me.txtFree8.ReadOnly = True
        Me.txtFree8.Size = New System.Drawing.Size(96, 20)
        Me.txtFree8.TabIndex = 417
        Me.txtFree8.TabStop = False
        Me.txtFree8.Text = ""
        Me.txtFree8.ZenkakuOnly = False
        '
        'txtFree9
        '
        Me.txtFree9.AllowLower = False
        Me.txtFree9.AllowNumber = False
        Me.txtFree9.AllowUpper = False
        Me.txtFree9.AutoSize = False
        Me.txtFree9.HankakuOnly = False
        Me.txtFree9.HighlightText = True
        Me.txtFree9.Location = New System.Drawing.Point(776, 413)
        Me.txtFree9.MaxLength = 50
        Me.txtFree9.Name = "txtFree9"
        Me.txtFree9.ReadOnly = True
        Me.txtFree9.Size = New System.Drawing.Size(96, 20)
        Me.txtFree9.TabIndex = 418
        Me.txtFree9.TabStop = False
        Me.txtFree9.Text = ""
        Me.txtFree9.ZenkakuOnly = False
        '
        'txtFree10
        '
        Me.txtFree10.AllowLower = False
        Me.txtFree10.AllowNumber = False
        Me.txtFree10.AllowUpper = False
        Me.txtFree10.AutoSize = False
        Me.txtFree10.HankakuOnly = False
        Me.txtFree10.HighlightText = True
        Me.txtFree10.Location = New System.Drawing.Point(776, 454)
        Me.txtFree10.MaxLength = 50
        Me.txtFree10.Name = "txtFree10"
        Me.txtFree10.ReadOnly = True
        Me.txtFree10.Size = New System.Drawing.Size(96, 20)
        Me.txtFree10.TabIndex = 419
        Me.txtFree10.TabStop = False
        Me.txtFree10.Text = ""
        Me.txtFree10.ZenkakuOnly = False
        '
        'ClsITI021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(992, 703)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar2, Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = c_STRMODCONF
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = c_STRMODCONF
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class

Partial Public Class ClsITOPEP022
    Inherits System.Windows.Forms.Form

#Region " Windows Form デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPEP022))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.txtNouhinCD9 = New ITYP.ClsITY011
        Me.txtNouhinCD8 = New ITYP.ClsITY011
        Me.txtNouhinCD7 = New ITYP.ClsITY011
        Me.txtNouhinCD6 = New ITYP.ClsITY011
        Me.txtNouhinCD5 = New ITYP.ClsITY011
        Me.txtNouhinCD4 = New ITYP.ClsITY011
        Me.txtNouhinCD3 = New ITYP.ClsITY011
        Me.txtNouhinCD2 = New ITYP.ClsITY011
        Me.txtNouhinCD1 = New ITYP.ClsITY011
        Me.lblNouhinkekkaCD = New System.Windows.Forms.Label
        Me.txtFree9 = New ITYP.ClsITY011
        Me.txtFree8 = New ITYP.ClsITY011
        Me.txtFree7 = New ITYP.ClsITY011
        Me.txtFree6 = New ITYP.ClsITY011
        Me.txtFree5 = New ITYP.ClsITY011
        Me.txtFree4 = New ITYP.ClsITY011
        Me.txtFree3 = New ITYP.ClsITY011
        Me.txtFree2 = New ITYP.ClsITY011
        Me.txtFree1 = New ITYP.ClsITY011
        Me.lblFree = New System.Windows.Forms.Label
        Me.lblKGenka9 = New System.Windows.Forms.Label
        Me.lblKSuryo9 = New System.Windows.Forms.Label
        Me.lblKTanisu9 = New System.Windows.Forms.Label
        Me.lblSGenka9 = New System.Windows.Forms.Label
        Me.lblSSuryo9 = New System.Windows.Forms.Label
        Me.lblSTanisu9 = New System.Windows.Forms.Label
        Me.txtNShoCD9 = New ITYP.ClsITY011
        Me.txtShoNM9 = New ITYP.ClsITY011
        Me.txtJANCD9 = New ITYP.ClsITY011
        Me.lblKGenka8 = New System.Windows.Forms.Label
        Me.lblKSuryo8 = New System.Windows.Forms.Label
        Me.lblKTanisu8 = New System.Windows.Forms.Label
        Me.lblKGenka7 = New System.Windows.Forms.Label
        Me.lblKSuryo7 = New System.Windows.Forms.Label
        Me.lblKTanisu7 = New System.Windows.Forms.Label
        Me.lblKGenka6 = New System.Windows.Forms.Label
        Me.lblKSuryo6 = New System.Windows.Forms.Label
        Me.lblKTanisu6 = New System.Windows.Forms.Label
        Me.lblKGenka5 = New System.Windows.Forms.Label
        Me.lblKSuryo5 = New System.Windows.Forms.Label
        Me.lblKTanisu5 = New System.Windows.Forms.Label
        Me.lblKGenka4 = New System.Windows.Forms.Label
        Me.lblKSuryo4 = New System.Windows.Forms.Label
        Me.lblKTanisu4 = New System.Windows.Forms.Label
        Me.lblKGenka3 = New System.Windows.Forms.Label
        Me.lblKSuryo3 = New System.Windows.Forms.Label
        Me.lblKTanisu3 = New System.Windows.Forms.Label
        Me.lblKGenka2 = New System.Windows.Forms.Label
        Me.lblKSuryo2 = New System.Windows.Forms.Label
        Me.lblKTanisu2 = New System.Windows.Forms.Label
        Me.lblSGenka5 = New System.Windows.Forms.Label
        Me.lblSGenka8 = New System.Windows.Forms.Label
        Me.lblSGenka7 = New System.Windows.Forms.Label
        Me.lblSGenka6 = New System.Windows.Forms.Label
        Me.lblSGenka4 = New System.Windows.Forms.Label
        Me.lblSGenka3 = New System.Windows.Forms.Label
        Me.lblSGenka2 = New System.Windows.Forms.Label
        Me.lblSSuryo6 = New System.Windows.Forms.Label
        Me.lblSSuryo8 = New System.Windows.Forms.Label
        Me.lblSSuryo7 = New System.Windows.Forms.Label
        Me.lblSSuryo5 = New System.Windows.Forms.Label
        Me.lblSSuryo4 = New System.Windows.Forms.Label
        Me.lblSSuryo3 = New System.Windows.Forms.Label
        Me.lblSSuryo2 = New System.Windows.Forms.Label
        Me.lblSTanisu8 = New System.Windows.Forms.Label
        Me.lblSTanisu7 = New System.Windows.Forms.Label
        Me.lblSTanisu6 = New System.Windows.Forms.Label
        Me.lblSTanisu5 = New System.Windows.Forms.Label
        Me.lblSTanisu4 = New System.Windows.Forms.Label
        Me.lblSTanisu3 = New System.Windows.Forms.Label
        Me.lblSTanisu2 = New System.Windows.Forms.Label
        Me.lblKGenka1 = New System.Windows.Forms.Label
        Me.lblSGenka1 = New System.Windows.Forms.Label
        Me.lblKSuryo1 = New System.Windows.Forms.Label
        Me.lblSSuryo1 = New System.Windows.Forms.Label
        Me.lblKTanisu1 = New System.Windows.Forms.Label
        Me.lblSTanisu1 = New System.Windows.Forms.Label
        Me.txtNShoCD8 = New ITYP.ClsITY011
        Me.txtShoNM8 = New ITYP.ClsITY011
        Me.txtJANCD8 = New ITYP.ClsITY011
        Me.txtNShoCD7 = New ITYP.ClsITY011
        Me.txtShoNM7 = New ITYP.ClsITY011
        Me.txtJANCD7 = New ITYP.ClsITY011
        Me.txtNShoCD6 = New ITYP.ClsITY011
        Me.txtShoNM6 = New ITYP.ClsITY011
        Me.txtJANCD6 = New ITYP.ClsITY011
        Me.txtNShoCD5 = New ITYP.ClsITY011
        Me.txtShoNM5 = New ITYP.ClsITY011
        Me.txtJANCD5 = New ITYP.ClsITY011
        Me.txtNShoCD4 = New ITYP.ClsITY011
        Me.txtShoNM4 = New ITYP.ClsITY011
        Me.txtJANCD4 = New ITYP.ClsITY011
        Me.txtNShoCD3 = New ITYP.ClsITY011
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.txtJANCD3 = New ITYP.ClsITY011
        Me.txtNShoCD2 = New ITYP.ClsITY011
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.txtJANCD2 = New ITYP.ClsITY011
        Me.lblKGenka = New System.Windows.Forms.Label
        Me.lblKSuryo = New System.Windows.Forms.Label
        Me.lblKTanisu = New System.Windows.Forms.Label
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.txtNShoCD1 = New ITYP.ClsITY011
        Me.lblSGenka = New System.Windows.Forms.Label
        Me.lblSSuryo = New System.Windows.Forms.Label
        Me.lblNShoCD = New System.Windows.Forms.Label
        Me.lblSTanisu = New System.Windows.Forms.Label
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.txtJANCD1 = New ITYP.ClsITY011
        Me.lblJANCD = New System.Windows.Forms.Label
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.lblKGoukei1 = New System.Windows.Forms.Label
        Me.lblSGoukei1 = New System.Windows.Forms.Label
        Me.txtDenpyoKBN = New ITYP.ClsITY011
        Me.txtTokubai = New ITYP.ClsITY011
        Me.txtJokyo = New ITYP.ClsITY011
        Me.txtKDenpyoNO = New ITYP.ClsITY011
        Me.txtDenpyoNO = New ITYP.ClsITY011
        Me.txtHatJigyoCD = New ITYP.ClsITY011
        Me.lblKGoukei = New System.Windows.Forms.Label
        Me.lblHatJigyoCD = New System.Windows.Forms.Label
        Me.lblJokyo = New System.Windows.Forms.Label
        Me.lblKDenpyoNO = New System.Windows.Forms.Label
        Me.lblDenpyoNO = New System.Windows.Forms.Label
        Me.txtKaiinNM = New ITYP.ClsITY011
        Me.txtSimebi = New ITYP.ClsITY011
        Me.lblDenpyoKBN = New System.Windows.Forms.Label
        Me.lblSGoukei = New System.Windows.Forms.Label
        Me.lblSimebi = New System.Windows.Forms.Label
        Me.lblKaiinNM = New System.Windows.Forms.Label
        Me.lblTokubai = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpDetail, Me.grpHeader})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 55)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(992, 648)
        Me.ctlPanel.TabIndex = 0
        '
        'grpDetail
        '
        Me.grpDetail.BackColor = System.Drawing.Color.Beige
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtNouhinCD9, Me.txtNouhinCD8, Me.txtNouhinCD7, Me.txtNouhinCD6, Me.txtNouhinCD5, Me.txtNouhinCD4, Me.txtNouhinCD3, Me.txtNouhinCD2, Me.txtNouhinCD1, Me.lblNouhinkekkaCD, Me.txtFree9, Me.txtFree8, Me.txtFree7, Me.txtFree6, Me.txtFree5, Me.txtFree4, Me.txtFree3, Me.txtFree2, Me.txtFree1, Me.lblFree, Me.lblKGenka9, Me.lblKSuryo9, Me.lblKTanisu9, Me.lblSGenka9, Me.lblSSuryo9, Me.lblSTanisu9, Me.txtNShoCD9, Me.txtShoNM9, Me.txtJANCD9, Me.lblKGenka8, Me.lblKSuryo8, Me.lblKTanisu8, Me.lblKGenka7, Me.lblKSuryo7, Me.lblKTanisu7, Me.lblKGenka6, Me.lblKSuryo6, Me.lblKTanisu6, Me.lblKGenka5, Me.lblKSuryo5, Me.lblKTanisu5, Me.lblKGenka4, Me.lblKSuryo4, Me.lblKTanisu4, Me.lblKGenka3, Me.lblKSuryo3, Me.lblKTanisu3, Me.lblKGenka2, Me.lblKSuryo2, Me.lblKTanisu2, Me.lblSGenka5, Me.lblSGenka8, Me.lblSGenka7, Me.lblSGenka6, Me.lblSGenka4, Me.lblSGenka3, Me.lblSGenka2, Me.lblSSuryo6, Me.lblSSuryo8, Me.lblSSuryo7, Me.lblSSuryo5, Me.lblSSuryo4, Me.lblSSuryo3, Me.lblSSuryo2, Me.lblSTanisu8, Me.lblSTanisu7, Me.lblSTanisu6, Me.lblSTanisu5, Me.lblSTanisu4, Me.lblSTanisu3, Me.lblSTanisu2, Me.lblKGenka1, Me.lblSGenka1, Me.lblKSuryo1, Me.lblSSuryo1, Me.lblKTanisu1, Me.lblSTanisu1, Me.txtNShoCD8, Me.txtShoNM8, Me.txtJANCD8, Me.txtNShoCD7, Me.txtShoNM7, Me.txtJANCD7, Me.txtNShoCD6, Me.txtShoNM6, Me.txtJANCD6, Me.txtNShoCD5, Me.txtShoNM5, Me.txtJANCD5, Me.txtNShoCD4, Me.txtShoNM4, Me.txtJANCD4, Me.txtNShoCD3, Me.txtShoNM3, Me.txtJANCD3, Me.txtNShoCD2, Me.txtShoNM2, Me.txtJANCD2, Me.lblKGenka, Me.lblKSuryo, Me.lblKTanisu, Me.ctlVScrollBar, Me.txtShoNM1, Me.txtNShoCD1, Me.lblSGenka, Me.lblSSuryo, Me.lblNShoCD, Me.lblSTanisu, Me.lblShoNM, Me.txtJANCD1, Me.lblJANCD})
        Me.grpDetail.Location = New System.Drawing.Point(10, 176)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(968, 432)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        '
        'txtNouhinCD9
        '
        Me.txtNouhinCD9.AllowLower = False
        Me.txtNouhinCD9.AllowNumber = False
        Me.txtNouhinCD9.AllowUpper = False
        Me.txtNouhinCD9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD9.AutoSize = False
        Me.txtNouhinCD9.HankakuOnly = False
        Me.txtNouhinCD9.HighlightText = True
        Me.txtNouhinCD9.Location = New System.Drawing.Point(368, 374)
        Me.txtNouhinCD9.MaxLength = 50
        Me.txtNouhinCD9.Name = "txtNouhinCD9"
        Me.txtNouhinCD9.ReadOnly = True
        Me.txtNouhinCD9.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD9.TabIndex = 467
        Me.txtNouhinCD9.TabStop = False
        Me.txtNouhinCD9.Text = ""
        Me.txtNouhinCD9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD9.ZenkakuOnly = False
        '
        'txtNouhinCD8
        '
        Me.txtNouhinCD8.AllowLower = False
        Me.txtNouhinCD8.AllowNumber = False
        Me.txtNouhinCD8.AllowUpper = False
        Me.txtNouhinCD8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD8.AutoSize = False
        Me.txtNouhinCD8.HankakuOnly = False
        Me.txtNouhinCD8.HighlightText = True
        Me.txtNouhinCD8.Location = New System.Drawing.Point(368, 334)
        Me.txtNouhinCD8.MaxLength = 50
        Me.txtNouhinCD8.Name = "txtNouhinCD8"
        Me.txtNouhinCD8.ReadOnly = True
        Me.txtNouhinCD8.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD8.TabIndex = 466
        Me.txtNouhinCD8.TabStop = False
        Me.txtNouhinCD8.Text = ""
        Me.txtNouhinCD8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD8.ZenkakuOnly = False
        '
        'txtNouhinCD7
        '
        Me.txtNouhinCD7.AllowLower = False
        Me.txtNouhinCD7.AllowNumber = False
        Me.txtNouhinCD7.AllowUpper = False
        Me.txtNouhinCD7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD7.AutoSize = False
        Me.txtNouhinCD7.HankakuOnly = False
        Me.txtNouhinCD7.HighlightText = True
        Me.txtNouhinCD7.Location = New System.Drawing.Point(368, 294)
        Me.txtNouhinCD7.MaxLength = 50
        Me.txtNouhinCD7.Name = "txtNouhinCD7"
        Me.txtNouhinCD7.ReadOnly = True
        Me.txtNouhinCD7.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD7.TabIndex = 465
        Me.txtNouhinCD7.TabStop = False
        Me.txtNouhinCD7.Text = ""
        Me.txtNouhinCD7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD7.ZenkakuOnly = False
        '
        'txtNouhinCD6
        '
        Me.txtNouhinCD6.AllowLower = False
        Me.txtNouhinCD6.AllowNumber = False
        Me.txtNouhinCD6.AllowUpper = False
        Me.txtNouhinCD6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD6.AutoSize = False
        Me.txtNouhinCD6.HankakuOnly = False
        Me.txtNouhinCD6.HighlightText = True
        Me.txtNouhinCD6.Location = New System.Drawing.Point(368, 254)
        Me.txtNouhinCD6.MaxLength = 50
        Me.txtNouhinCD6.Name = "txtNouhinCD6"
        Me.txtNouhinCD6.ReadOnly = True
        Me.txtNouhinCD6.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD6.TabIndex = 464
        Me.txtNouhinCD6.TabStop = False
        Me.txtNouhinCD6.Text = ""
        Me.txtNouhinCD6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD6.ZenkakuOnly = False
        '
        'txtNouhinCD5
        '
        Me.txtNouhinCD5.AllowLower = False
        Me.txtNouhinCD5.AllowNumber = False
        Me.txtNouhinCD5.AllowUpper = False
        Me.txtNouhinCD5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD5.AutoSize = False
        Me.txtNouhinCD5.HankakuOnly = False
        Me.txtNouhinCD5.HighlightText = True
        Me.txtNouhinCD5.Location = New System.Drawing.Point(368, 214)
        Me.txtNouhinCD5.MaxLength = 50
        Me.txtNouhinCD5.Name = "txtNouhinCD5"
        Me.txtNouhinCD5.ReadOnly = True
        Me.txtNouhinCD5.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD5.TabIndex = 463
        Me.txtNouhinCD5.TabStop = False
        Me.txtNouhinCD5.Text = ""
        Me.txtNouhinCD5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD5.ZenkakuOnly = False
        '
        'txtNouhinCD4
        '
        Me.txtNouhinCD4.AllowLower = False
        Me.txtNouhinCD4.AllowNumber = False
        Me.txtNouhinCD4.AllowUpper = False
        Me.txtNouhinCD4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD4.AutoSize = False
        Me.txtNouhinCD4.HankakuOnly = False
        Me.txtNouhinCD4.HighlightText = True
        Me.txtNouhinCD4.Location = New System.Drawing.Point(368, 174)
        Me.txtNouhinCD4.MaxLength = 50
        Me.txtNouhinCD4.Name = "txtNouhinCD4"
        Me.txtNouhinCD4.ReadOnly = True
        Me.txtNouhinCD4.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD4.TabIndex = 462
        Me.txtNouhinCD4.TabStop = False
        Me.txtNouhinCD4.Text = ""
        Me.txtNouhinCD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD4.ZenkakuOnly = False
        '
        'txtNouhinCD3
        '
        Me.txtNouhinCD3.AllowLower = False
        Me.txtNouhinCD3.AllowNumber = False
        Me.txtNouhinCD3.AllowUpper = False
        Me.txtNouhinCD3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD3.AutoSize = False
        Me.txtNouhinCD3.HankakuOnly = False
        Me.txtNouhinCD3.HighlightText = True
        Me.txtNouhinCD3.Location = New System.Drawing.Point(368, 134)
        Me.txtNouhinCD3.MaxLength = 50
        Me.txtNouhinCD3.Name = "txtNouhinCD3"
        Me.txtNouhinCD3.ReadOnly = True
        Me.txtNouhinCD3.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD3.TabIndex = 461
        Me.txtNouhinCD3.TabStop = False
        Me.txtNouhinCD3.Text = ""
        Me.txtNouhinCD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD3.ZenkakuOnly = False
        '
        'txtNouhinCD2
        '
        Me.txtNouhinCD2.AllowLower = False
        Me.txtNouhinCD2.AllowNumber = False
        Me.txtNouhinCD2.AllowUpper = False
        Me.txtNouhinCD2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD2.AutoSize = False
        Me.txtNouhinCD2.HankakuOnly = False
        Me.txtNouhinCD2.HighlightText = True
        Me.txtNouhinCD2.Location = New System.Drawing.Point(368, 94)
        Me.txtNouhinCD2.MaxLength = 50
        Me.txtNouhinCD2.Name = "txtNouhinCD2"
        Me.txtNouhinCD2.ReadOnly = True
        Me.txtNouhinCD2.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD2.TabIndex = 460
        Me.txtNouhinCD2.TabStop = False
        Me.txtNouhinCD2.Text = ""
        Me.txtNouhinCD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD2.ZenkakuOnly = False
        '
        'txtNouhinCD1
        '
        Me.txtNouhinCD1.AllowLower = False
        Me.txtNouhinCD1.AllowNumber = False
        Me.txtNouhinCD1.AllowUpper = False
        Me.txtNouhinCD1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNouhinCD1.AutoSize = False
        Me.txtNouhinCD1.HankakuOnly = False
        Me.txtNouhinCD1.HighlightText = True
        Me.txtNouhinCD1.Location = New System.Drawing.Point(368, 54)
        Me.txtNouhinCD1.MaxLength = 50
        Me.txtNouhinCD1.Name = "txtNouhinCD1"
        Me.txtNouhinCD1.ReadOnly = True
        Me.txtNouhinCD1.Size = New System.Drawing.Size(40, 40)
        Me.txtNouhinCD1.TabIndex = 459
        Me.txtNouhinCD1.TabStop = False
        Me.txtNouhinCD1.Text = ""
        Me.txtNouhinCD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNouhinCD1.ZenkakuOnly = False
        '
        'lblNouhinkekkaCD
        '
        Me.lblNouhinkekkaCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNouhinkekkaCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinkekkaCD.Location = New System.Drawing.Point(368, 16)
        Me.lblNouhinkekkaCD.Name = "lblNouhinkekkaCD"
        Me.lblNouhinkekkaCD.Size = New System.Drawing.Size(40, 38)
        Me.lblNouhinkekkaCD.TabIndex = 458
        Me.lblNouhinkekkaCD.Text = "行"
        Me.lblNouhinkekkaCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFree9
        '
        Me.txtFree9.AllowLower = False
        Me.txtFree9.AllowNumber = False
        Me.txtFree9.AllowUpper = False
        Me.txtFree9.AutoSize = False
        Me.txtFree9.HankakuOnly = False
        Me.txtFree9.HighlightText = True
        Me.txtFree9.Location = New System.Drawing.Point(248, 394)
        Me.txtFree9.MaxLength = 50
        Me.txtFree9.Name = "txtFree9"
        Me.txtFree9.ReadOnly = True
        Me.txtFree9.Size = New System.Drawing.Size(120, 20)
        Me.txtFree9.TabIndex = 457
        Me.txtFree9.TabStop = False
        Me.txtFree9.Text = ""
        Me.txtFree9.ZenkakuOnly = False
        '
        'txtFree8
        '
        Me.txtFree8.AllowLower = False
        Me.txtFree8.AllowNumber = False
        Me.txtFree8.AllowUpper = False
        Me.txtFree8.AutoSize = False
        Me.txtFree8.HankakuOnly = False
        Me.txtFree8.HighlightText = True
        Me.txtFree8.Location = New System.Drawing.Point(248, 354)
        Me.txtFree8.MaxLength = 50
        Me.txtFree8.Name = "txtFree8"
        Me.txtFree8.ReadOnly = True
        Me.txtFree8.Size = New System.Drawing.Size(120, 20)
        Me.txtFree8.TabIndex = 456
        Me.txtFree8.TabStop = False
        Me.txtFree8.Text = ""
        Me.txtFree8.ZenkakuOnly = False
        '
        'txtFree7
        '
        Me.txtFree7.AllowLower = False
        Me.txtFree7.AllowNumber = False
        Me.txtFree7.AllowUpper = False
        Me.txtFree7.AutoSize = False
        Me.txtFree7.HankakuOnly = False
        Me.txtFree7.HighlightText = True
        Me.txtFree7.Location = New System.Drawing.Point(248, 314)
        Me.txtFree7.MaxLength = 50
        Me.txtFree7.Name = "txtFree7"
        Me.txtFree7.ReadOnly = True
        Me.txtFree7.Size = New System.Drawing.Size(120, 20)
        Me.txtFree7.TabIndex = 455
        Me.txtFree7.TabStop = False
        Me.txtFree7.Text = ""
        Me.txtFree7.ZenkakuOnly = False
        '
        'txtFree6
        '
        Me.txtFree6.AllowLower = False
        Me.txtFree6.AllowNumber = False
        Me.txtFree6.AllowUpper = False
        Me.txtFree6.AutoSize = False
        Me.txtFree6.HankakuOnly = False
        Me.txtFree6.HighlightText = True
        Me.txtFree6.Location = New System.Drawing.Point(248, 274)
        Me.txtFree6.MaxLength = 50
        Me.txtFree6.Name = "txtFree6"
        Me.txtFree6.ReadOnly = True
        Me.txtFree6.Size = New System.Drawing.Size(120, 20)
        Me.txtFree6.TabIndex = 454
        Me.txtFree6.TabStop = False
        Me.txtFree6.Text = ""
        Me.txtFree6.ZenkakuOnly = False
        '
        'txtFree5
        '
        Me.txtFree5.AllowLower = False
        Me.txtFree5.AllowNumber = False
        Me.txtFree5.AllowUpper = False
        Me.txtFree5.AutoSize = False
        Me.txtFree5.HankakuOnly = False
        Me.txtFree5.HighlightText = True
        Me.txtFree5.Location = New System.Drawing.Point(248, 234)
        Me.txtFree5.MaxLength = 50
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.ReadOnly = True
        Me.txtFree5.Size = New System.Drawing.Size(120, 20)
        Me.txtFree5.TabIndex = 453
        Me.txtFree5.TabStop = False
        Me.txtFree5.Text = ""
        Me.txtFree5.ZenkakuOnly = False
        '
        'txtFree4
        '
        Me.txtFree4.AllowLower = False
        Me.txtFree4.AllowNumber = False
        Me.txtFree4.AllowUpper = False
        Me.txtFree4.AutoSize = False
        Me.txtFree4.HankakuOnly = False
        Me.txtFree4.HighlightText = True
        Me.txtFree4.Location = New System.Drawing.Point(248, 194)
        Me.txtFree4.MaxLength = 50
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(120, 20)
        Me.txtFree4.TabIndex = 452
        Me.txtFree4.TabStop = False
        Me.txtFree4.Text = ""
        Me.txtFree4.ZenkakuOnly = False
        '
        'txtFree3
        '
        Me.txtFree3.AllowLower = False
        Me.txtFree3.AllowNumber = False
        Me.txtFree3.AllowUpper = False
        Me.txtFree3.AutoSize = False
        Me.txtFree3.HankakuOnly = False
        Me.txtFree3.HighlightText = True
        Me.txtFree3.Location = New System.Drawing.Point(248, 154)
        Me.txtFree3.MaxLength = 50
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(120, 20)
        Me.txtFree3.TabIndex = 451
        Me.txtFree3.TabStop = False
        Me.txtFree3.Text = ""
        Me.txtFree3.ZenkakuOnly = False
        '
        'txtFree2
        '
        Me.txtFree2.AllowLower = False
        Me.txtFree2.AllowNumber = False
        Me.txtFree2.AllowUpper = False
        Me.txtFree2.AutoSize = False
        Me.txtFree2.HankakuOnly = False
        Me.txtFree2.HighlightText = True
        Me.txtFree2.Location = New System.Drawing.Point(248, 114)
        Me.txtFree2.MaxLength = 50
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(120, 20)
        Me.txtFree2.TabIndex = 450
        Me.txtFree2.TabStop = False
        Me.txtFree2.Text = ""
        Me.txtFree2.ZenkakuOnly = False
        '
        'txtFree1
        '
        Me.txtFree1.AllowLower = False
        Me.txtFree1.AllowNumber = False
        Me.txtFree1.AllowUpper = False
        Me.txtFree1.AutoSize = False
        Me.txtFree1.HankakuOnly = False
        Me.txtFree1.HighlightText = True
        Me.txtFree1.Location = New System.Drawing.Point(248, 74)
        Me.txtFree1.MaxLength = 50
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(120, 20)
        Me.txtFree1.TabIndex = 449
        Me.txtFree1.TabStop = False
        Me.txtFree1.Text = ""
        Me.txtFree1.ZenkakuOnly = False
        '
        'lblFree
        '
        Me.lblFree.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree.Location = New System.Drawing.Point(248, 35)
        Me.lblFree.Name = "lblFree"
        Me.lblFree.Size = New System.Drawing.Size(120, 19)
        Me.lblFree.TabIndex = 448
        Me.lblFree.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKGenka9
        '
        Me.lblKGenka9.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka9.Location = New System.Drawing.Point(712, 394)
        Me.lblKGenka9.Name = "lblKGenka9"
        Me.lblKGenka9.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka9.TabIndex = 433
        Me.lblKGenka9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo9
        '
        Me.lblKSuryo9.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo9.Location = New System.Drawing.Point(408, 394)
        Me.lblKSuryo9.Name = "lblKSuryo9"
        Me.lblKSuryo9.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo9.TabIndex = 432
        Me.lblKSuryo9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu9
        '
        Me.lblKTanisu9.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu9.Location = New System.Drawing.Point(568, 394)
        Me.lblKTanisu9.Name = "lblKTanisu9"
        Me.lblKTanisu9.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu9.TabIndex = 431
        Me.lblKTanisu9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka9
        '
        Me.lblSGenka9.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka9.Location = New System.Drawing.Point(712, 374)
        Me.lblSGenka9.Name = "lblSGenka9"
        Me.lblSGenka9.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka9.TabIndex = 426
        Me.lblSGenka9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo9
        '
        Me.lblSSuryo9.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo9.Location = New System.Drawing.Point(408, 374)
        Me.lblSSuryo9.Name = "lblSSuryo9"
        Me.lblSSuryo9.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo9.TabIndex = 425
        Me.lblSSuryo9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu9
        '
        Me.lblSTanisu9.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu9.Location = New System.Drawing.Point(568, 374)
        Me.lblSTanisu9.Name = "lblSTanisu9"
        Me.lblSTanisu9.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu9.TabIndex = 424
        Me.lblSTanisu9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNShoCD9
        '
        Me.txtNShoCD9.AllowLower = False
        Me.txtNShoCD9.AllowNumber = False
        Me.txtNShoCD9.AllowUpper = False
        Me.txtNShoCD9.AutoSize = False
        Me.txtNShoCD9.HankakuOnly = False
        Me.txtNShoCD9.HighlightText = True
        Me.txtNShoCD9.Location = New System.Drawing.Point(128, 394)
        Me.txtNShoCD9.MaxLength = 50
        Me.txtNShoCD9.Name = "txtNShoCD9"
        Me.txtNShoCD9.ReadOnly = True
        Me.txtNShoCD9.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD9.TabIndex = 422
        Me.txtNShoCD9.TabStop = False
        Me.txtNShoCD9.Text = ""
        Me.txtNShoCD9.ZenkakuOnly = False
        '
        'txtShoNM9
        '
        Me.txtShoNM9.AllowLower = False
        Me.txtShoNM9.AllowNumber = False
        Me.txtShoNM9.AllowUpper = False
        Me.txtShoNM9.AutoSize = False
        Me.txtShoNM9.HankakuOnly = False
        Me.txtShoNM9.HighlightText = True
        Me.txtShoNM9.Location = New System.Drawing.Point(8, 374)
        Me.txtShoNM9.MaxLength = 50
        Me.txtShoNM9.Name = "txtShoNM9"
        Me.txtShoNM9.ReadOnly = True
        Me.txtShoNM9.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM9.TabIndex = 421
        Me.txtShoNM9.TabStop = False
        Me.txtShoNM9.Text = ""
        Me.txtShoNM9.ZenkakuOnly = False
        '
        'txtJANCD9
        '
        Me.txtJANCD9.AllowLower = False
        Me.txtJANCD9.AllowNumber = False
        Me.txtJANCD9.AllowUpper = False
        Me.txtJANCD9.AutoSize = False
        Me.txtJANCD9.HankakuOnly = False
        Me.txtJANCD9.HighlightText = True
        Me.txtJANCD9.Location = New System.Drawing.Point(8, 394)
        Me.txtJANCD9.MaxLength = 50
        Me.txtJANCD9.Name = "txtJANCD9"
        Me.txtJANCD9.ReadOnly = True
        Me.txtJANCD9.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD9.TabIndex = 420
        Me.txtJANCD9.TabStop = False
        Me.txtJANCD9.Text = ""
        Me.txtJANCD9.ZenkakuOnly = False
        '
        'lblKGenka8
        '
        Me.lblKGenka8.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka8.Location = New System.Drawing.Point(712, 354)
        Me.lblKGenka8.Name = "lblKGenka8"
        Me.lblKGenka8.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka8.TabIndex = 419
        Me.lblKGenka8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo8
        '
        Me.lblKSuryo8.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo8.Location = New System.Drawing.Point(408, 354)
        Me.lblKSuryo8.Name = "lblKSuryo8"
        Me.lblKSuryo8.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo8.TabIndex = 418
        Me.lblKSuryo8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu8
        '
        Me.lblKTanisu8.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu8.Location = New System.Drawing.Point(568, 354)
        Me.lblKTanisu8.Name = "lblKTanisu8"
        Me.lblKTanisu8.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu8.TabIndex = 417
        Me.lblKTanisu8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka7
        '
        Me.lblKGenka7.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka7.Location = New System.Drawing.Point(712, 314)
        Me.lblKGenka7.Name = "lblKGenka7"
        Me.lblKGenka7.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka7.TabIndex = 416
        Me.lblKGenka7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo7
        '
        Me.lblKSuryo7.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo7.Location = New System.Drawing.Point(408, 314)
        Me.lblKSuryo7.Name = "lblKSuryo7"
        Me.lblKSuryo7.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo7.TabIndex = 415
        Me.lblKSuryo7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu7
        '
        Me.lblKTanisu7.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu7.Location = New System.Drawing.Point(568, 314)
        Me.lblKTanisu7.Name = "lblKTanisu7"
        Me.lblKTanisu7.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu7.TabIndex = 414
        Me.lblKTanisu7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka6
        '
        Me.lblKGenka6.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka6.Location = New System.Drawing.Point(712, 274)
        Me.lblKGenka6.Name = "lblKGenka6"
        Me.lblKGenka6.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka6.TabIndex = 413
        Me.lblKGenka6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo6
        '
        Me.lblKSuryo6.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo6.Location = New System.Drawing.Point(408, 274)
        Me.lblKSuryo6.Name = "lblKSuryo6"
        Me.lblKSuryo6.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo6.TabIndex = 412
        Me.lblKSuryo6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu6
        '
        Me.lblKTanisu6.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu6.Location = New System.Drawing.Point(568, 274)
        Me.lblKTanisu6.Name = "lblKTanisu6"
        Me.lblKTanisu6.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu6.TabIndex = 411
        Me.lblKTanisu6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka5
        '
        Me.lblKGenka5.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka5.Location = New System.Drawing.Point(712, 234)
        Me.lblKGenka5.Name = "lblKGenka5"
        Me.lblKGenka5.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka5.TabIndex = 410
        Me.lblKGenka5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo5
        '
        Me.lblKSuryo5.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo5.Location = New System.Drawing.Point(408, 234)
        Me.lblKSuryo5.Name = "lblKSuryo5"
        Me.lblKSuryo5.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo5.TabIndex = 409
        Me.lblKSuryo5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu5
        '
        Me.lblKTanisu5.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu5.Location = New System.Drawing.Point(568, 234)
        Me.lblKTanisu5.Name = "lblKTanisu5"
        Me.lblKTanisu5.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu5.TabIndex = 408
        Me.lblKTanisu5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka4
        '
        Me.lblKGenka4.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka4.Location = New System.Drawing.Point(712, 194)
        Me.lblKGenka4.Name = "lblKGenka4"
        Me.lblKGenka4.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka4.TabIndex = 407
        Me.lblKGenka4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo4
        '
        Me.lblKSuryo4.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo4.Location = New System.Drawing.Point(408, 194)
        Me.lblKSuryo4.Name = "lblKSuryo4"
        Me.lblKSuryo4.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo4.TabIndex = 406
        Me.lblKSuryo4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu4
        '
        Me.lblKTanisu4.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu4.Location = New System.Drawing.Point(568, 194)
        Me.lblKTanisu4.Name = "lblKTanisu4"
        Me.lblKTanisu4.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu4.TabIndex = 405
        Me.lblKTanisu4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka3
        '
        Me.lblKGenka3.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka3.Location = New System.Drawing.Point(712, 154)
        Me.lblKGenka3.Name = "lblKGenka3"
        Me.lblKGenka3.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka3.TabIndex = 404
        Me.lblKGenka3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo3
        '
        Me.lblKSuryo3.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo3.Location = New System.Drawing.Point(408, 154)
        Me.lblKSuryo3.Name = "lblKSuryo3"
        Me.lblKSuryo3.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo3.TabIndex = 403
        Me.lblKSuryo3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu3
        '
        Me.lblKTanisu3.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu3.Location = New System.Drawing.Point(568, 154)
        Me.lblKTanisu3.Name = "lblKTanisu3"
        Me.lblKTanisu3.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu3.TabIndex = 402
        Me.lblKTanisu3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka2
        '
        Me.lblKGenka2.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka2.Location = New System.Drawing.Point(712, 114)
        Me.lblKGenka2.Name = "lblKGenka2"
        Me.lblKGenka2.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka2.TabIndex = 401
        Me.lblKGenka2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo2
        '
        Me.lblKSuryo2.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo2.Location = New System.Drawing.Point(408, 114)
        Me.lblKSuryo2.Name = "lblKSuryo2"
        Me.lblKSuryo2.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo2.TabIndex = 400
        Me.lblKSuryo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu2
        '
        Me.lblKTanisu2.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu2.Location = New System.Drawing.Point(568, 114)
        Me.lblKTanisu2.Name = "lblKTanisu2"
        Me.lblKTanisu2.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu2.TabIndex = 399
        Me.lblKTanisu2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka5
        '
        Me.lblSGenka5.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka5.Location = New System.Drawing.Point(712, 214)
        Me.lblSGenka5.Name = "lblSGenka5"
        Me.lblSGenka5.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka5.TabIndex = 398
        Me.lblSGenka5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka8
        '
        Me.lblSGenka8.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka8.Location = New System.Drawing.Point(712, 334)
        Me.lblSGenka8.Name = "lblSGenka8"
        Me.lblSGenka8.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka8.TabIndex = 397
        Me.lblSGenka8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka7
        '
        Me.lblSGenka7.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka7.Location = New System.Drawing.Point(712, 294)
        Me.lblSGenka7.Name = "lblSGenka7"
        Me.lblSGenka7.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka7.TabIndex = 396
        Me.lblSGenka7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka6
        '
        Me.lblSGenka6.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka6.Location = New System.Drawing.Point(712, 254)
        Me.lblSGenka6.Name = "lblSGenka6"
        Me.lblSGenka6.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka6.TabIndex = 395
        Me.lblSGenka6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka4
        '
        Me.lblSGenka4.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka4.Location = New System.Drawing.Point(712, 174)
        Me.lblSGenka4.Name = "lblSGenka4"
        Me.lblSGenka4.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka4.TabIndex = 394
        Me.lblSGenka4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka3
        '
        Me.lblSGenka3.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka3.Location = New System.Drawing.Point(712, 134)
        Me.lblSGenka3.Name = "lblSGenka3"
        Me.lblSGenka3.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka3.TabIndex = 393
        Me.lblSGenka3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka2
        '
        Me.lblSGenka2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka2.Location = New System.Drawing.Point(712, 94)
        Me.lblSGenka2.Name = "lblSGenka2"
        Me.lblSGenka2.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka2.TabIndex = 392
        Me.lblSGenka2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo6
        '
        Me.lblSSuryo6.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo6.Location = New System.Drawing.Point(408, 254)
        Me.lblSSuryo6.Name = "lblSSuryo6"
        Me.lblSSuryo6.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo6.TabIndex = 391
        Me.lblSSuryo6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo8
        '
        Me.lblSSuryo8.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo8.Location = New System.Drawing.Point(408, 334)
        Me.lblSSuryo8.Name = "lblSSuryo8"
        Me.lblSSuryo8.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo8.TabIndex = 390
        Me.lblSSuryo8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo7
        '
        Me.lblSSuryo7.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo7.Location = New System.Drawing.Point(408, 294)
        Me.lblSSuryo7.Name = "lblSSuryo7"
        Me.lblSSuryo7.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo7.TabIndex = 389
        Me.lblSSuryo7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo5
        '
        Me.lblSSuryo5.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo5.Location = New System.Drawing.Point(408, 214)
        Me.lblSSuryo5.Name = "lblSSuryo5"
        Me.lblSSuryo5.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo5.TabIndex = 388
        Me.lblSSuryo5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo4
        '
        Me.lblSSuryo4.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo4.Location = New System.Drawing.Point(408, 174)
        Me.lblSSuryo4.Name = "lblSSuryo4"
        Me.lblSSuryo4.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo4.TabIndex = 387
        Me.lblSSuryo4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo3
        '
        Me.lblSSuryo3.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo3.Location = New System.Drawing.Point(408, 134)
        Me.lblSSuryo3.Name = "lblSSuryo3"
        Me.lblSSuryo3.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo3.TabIndex = 386
        Me.lblSSuryo3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo2
        '
        Me.lblSSuryo2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo2.Location = New System.Drawing.Point(408, 94)
        Me.lblSSuryo2.Name = "lblSSuryo2"
        Me.lblSSuryo2.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo2.TabIndex = 385
        Me.lblSSuryo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu8
        '
        Me.lblSTanisu8.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu8.Location = New System.Drawing.Point(568, 334)
        Me.lblSTanisu8.Name = "lblSTanisu8"
        Me.lblSTanisu8.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu8.TabIndex = 384
        Me.lblSTanisu8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu7
        '
        Me.lblSTanisu7.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu7.Location = New System.Drawing.Point(568, 294)
        Me.lblSTanisu7.Name = "lblSTanisu7"
        Me.lblSTanisu7.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu7.TabIndex = 383
        Me.lblSTanisu7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu6
        '
        Me.lblSTanisu6.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu6.Location = New System.Drawing.Point(568, 254)
        Me.lblSTanisu6.Name = "lblSTanisu6"
        Me.lblSTanisu6.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu6.TabIndex = 382
        Me.lblSTanisu6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu5
        '
        Me.lblSTanisu5.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu5.Location = New System.Drawing.Point(568, 214)
        Me.lblSTanisu5.Name = "lblSTanisu5"
        Me.lblSTanisu5.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu5.TabIndex = 381
        Me.lblSTanisu5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu4
        '
        Me.lblSTanisu4.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu4.Location = New System.Drawing.Point(568, 174)
        Me.lblSTanisu4.Name = "lblSTanisu4"
        Me.lblSTanisu4.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu4.TabIndex = 380
        Me.lblSTanisu4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu3
        '
        Me.lblSTanisu3.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu3.Location = New System.Drawing.Point(568, 134)
        Me.lblSTanisu3.Name = "lblSTanisu3"
        Me.lblSTanisu3.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu3.TabIndex = 379
        Me.lblSTanisu3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu2
        '
        Me.lblSTanisu2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu2.Location = New System.Drawing.Point(568, 94)
        Me.lblSTanisu2.Name = "lblSTanisu2"
        Me.lblSTanisu2.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu2.TabIndex = 378
        Me.lblSTanisu2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKGenka1
        '
        Me.lblKGenka1.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGenka1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGenka1.Location = New System.Drawing.Point(712, 74)
        Me.lblKGenka1.Name = "lblKGenka1"
        Me.lblKGenka1.Size = New System.Drawing.Size(224, 20)
        Me.lblKGenka1.TabIndex = 377
        Me.lblKGenka1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGenka1
        '
        Me.lblSGenka1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGenka1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGenka1.Location = New System.Drawing.Point(712, 54)
        Me.lblSGenka1.Name = "lblSGenka1"
        Me.lblSGenka1.Size = New System.Drawing.Size(224, 20)
        Me.lblSGenka1.TabIndex = 376
        Me.lblSGenka1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKSuryo1
        '
        Me.lblKSuryo1.BackColor = System.Drawing.SystemColors.Control
        Me.lblKSuryo1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKSuryo1.Location = New System.Drawing.Point(408, 74)
        Me.lblKSuryo1.Name = "lblKSuryo1"
        Me.lblKSuryo1.Size = New System.Drawing.Size(160, 20)
        Me.lblKSuryo1.TabIndex = 375
        Me.lblKSuryo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSSuryo1
        '
        Me.lblSSuryo1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSSuryo1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSSuryo1.Location = New System.Drawing.Point(408, 54)
        Me.lblSSuryo1.Name = "lblSSuryo1"
        Me.lblSSuryo1.Size = New System.Drawing.Size(160, 20)
        Me.lblSSuryo1.TabIndex = 374
        Me.lblSSuryo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKTanisu1
        '
        Me.lblKTanisu1.BackColor = System.Drawing.SystemColors.Control
        Me.lblKTanisu1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKTanisu1.Location = New System.Drawing.Point(568, 74)
        Me.lblKTanisu1.Name = "lblKTanisu1"
        Me.lblKTanisu1.Size = New System.Drawing.Size(144, 20)
        Me.lblKTanisu1.TabIndex = 373
        Me.lblKTanisu1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSTanisu1
        '
        Me.lblSTanisu1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSTanisu1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSTanisu1.Location = New System.Drawing.Point(568, 54)
        Me.lblSTanisu1.Name = "lblSTanisu1"
        Me.lblSTanisu1.Size = New System.Drawing.Size(144, 20)
        Me.lblSTanisu1.TabIndex = 372
        Me.lblSTanisu1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNShoCD8
        '
        Me.txtNShoCD8.AllowLower = False
        Me.txtNShoCD8.AllowNumber = False
        Me.txtNShoCD8.AllowUpper = False
        Me.txtNShoCD8.AutoSize = False
        Me.txtNShoCD8.HankakuOnly = False
        Me.txtNShoCD8.HighlightText = True
        Me.txtNShoCD8.Location = New System.Drawing.Point(128, 354)
        Me.txtNShoCD8.MaxLength = 50
        Me.txtNShoCD8.Name = "txtNShoCD8"
        Me.txtNShoCD8.ReadOnly = True
        Me.txtNShoCD8.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD8.TabIndex = 249
        Me.txtNShoCD8.TabStop = False
        Me.txtNShoCD8.Text = ""
        Me.txtNShoCD8.ZenkakuOnly = False
        '
        'txtShoNM8
        '
        Me.txtShoNM8.AllowLower = False
        Me.txtShoNM8.AllowNumber = False
        Me.txtShoNM8.AllowUpper = False
        Me.txtShoNM8.AutoSize = False
        Me.txtShoNM8.HankakuOnly = False
        Me.txtShoNM8.HighlightText = True
        Me.txtShoNM8.Location = New System.Drawing.Point(8, 334)
        Me.txtShoNM8.MaxLength = 50
        Me.txtShoNM8.Name = "txtShoNM8"
        Me.txtShoNM8.ReadOnly = True
        Me.txtShoNM8.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM8.TabIndex = 248
        Me.txtShoNM8.TabStop = False
        Me.txtShoNM8.Text = ""
        Me.txtShoNM8.ZenkakuOnly = False
        '
        'txtJANCD8
        '
        Me.txtJANCD8.AllowLower = False
        Me.txtJANCD8.AllowNumber = False
        Me.txtJANCD8.AllowUpper = False
        Me.txtJANCD8.AutoSize = False
        Me.txtJANCD8.HankakuOnly = False
        Me.txtJANCD8.HighlightText = True
        Me.txtJANCD8.Location = New System.Drawing.Point(8, 354)
        Me.txtJANCD8.MaxLength = 50
        Me.txtJANCD8.Name = "txtJANCD8"
        Me.txtJANCD8.ReadOnly = True
        Me.txtJANCD8.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD8.TabIndex = 247
        Me.txtJANCD8.TabStop = False
        Me.txtJANCD8.Text = ""
        Me.txtJANCD8.ZenkakuOnly = False
        '
        'txtNShoCD7
        '
        Me.txtNShoCD7.AllowLower = False
        Me.txtNShoCD7.AllowNumber = False
        Me.txtNShoCD7.AllowUpper = False
        Me.txtNShoCD7.AutoSize = False
        Me.txtNShoCD7.HankakuOnly = False
        Me.txtNShoCD7.HighlightText = True
        Me.txtNShoCD7.Location = New System.Drawing.Point(128, 314)
        Me.txtNShoCD7.MaxLength = 50
        Me.txtNShoCD7.Name = "txtNShoCD7"
        Me.txtNShoCD7.ReadOnly = True
        Me.txtNShoCD7.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD7.TabIndex = 246
        Me.txtNShoCD7.TabStop = False
        Me.txtNShoCD7.Text = ""
        Me.txtNShoCD7.ZenkakuOnly = False
        '
        'txtShoNM7
        '
        Me.txtShoNM7.AllowLower = False
        Me.txtShoNM7.AllowNumber = False
        Me.txtShoNM7.AllowUpper = False
        Me.txtShoNM7.AutoSize = False
        Me.txtShoNM7.HankakuOnly = False
        Me.txtShoNM7.HighlightText = True
        Me.txtShoNM7.Location = New System.Drawing.Point(8, 294)
        Me.txtShoNM7.MaxLength = 50
        Me.txtShoNM7.Name = "txtShoNM7"
        Me.txtShoNM7.ReadOnly = True
        Me.txtShoNM7.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM7.TabIndex = 245
        Me.txtShoNM7.TabStop = False
        Me.txtShoNM7.Text = ""
        Me.txtShoNM7.ZenkakuOnly = False
        '
        'txtJANCD7
        '
        Me.txtJANCD7.AllowLower = False
        Me.txtJANCD7.AllowNumber = False
        Me.txtJANCD7.AllowUpper = False
        Me.txtJANCD7.AutoSize = False
        Me.txtJANCD7.HankakuOnly = False
        Me.txtJANCD7.HighlightText = True
        Me.txtJANCD7.Location = New System.Drawing.Point(8, 314)
        Me.txtJANCD7.MaxLength = 50
        Me.txtJANCD7.Name = "txtJANCD7"
        Me.txtJANCD7.ReadOnly = True
        Me.txtJANCD7.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD7.TabIndex = 244
        Me.txtJANCD7.TabStop = False
        Me.txtJANCD7.Text = ""
        Me.txtJANCD7.ZenkakuOnly = False
        '
        'txtNShoCD6
        '
        Me.txtNShoCD6.AllowLower = False
        Me.txtNShoCD6.AllowNumber = False
        Me.txtNShoCD6.AllowUpper = False
        Me.txtNShoCD6.AutoSize = False
        Me.txtNShoCD6.HankakuOnly = False
        Me.txtNShoCD6.HighlightText = True
        Me.txtNShoCD6.Location = New System.Drawing.Point(128, 274)
        Me.txtNShoCD6.MaxLength = 50
        Me.txtNShoCD6.Name = "txtNShoCD6"
        Me.txtNShoCD6.ReadOnly = True
        Me.txtNShoCD6.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD6.TabIndex = 243
        Me.txtNShoCD6.TabStop = False
        Me.txtNShoCD6.Text = ""
        Me.txtNShoCD6.ZenkakuOnly = False
        '
        'txtShoNM6
        '
        Me.txtShoNM6.AllowLower = False
        Me.txtShoNM6.AllowNumber = False
        Me.txtShoNM6.AllowUpper = False
        Me.txtShoNM6.AutoSize = False
        Me.txtShoNM6.HankakuOnly = False
        Me.txtShoNM6.HighlightText = True
        Me.txtShoNM6.Location = New System.Drawing.Point(8, 254)
        Me.txtShoNM6.MaxLength = 50
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.ReadOnly = True
        Me.txtShoNM6.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM6.TabIndex = 242
        Me.txtShoNM6.TabStop = False
        Me.txtShoNM6.Text = ""
        Me.txtShoNM6.ZenkakuOnly = False
        '
        'txtJANCD6
        '
        Me.txtJANCD6.AllowLower = False
        Me.txtJANCD6.AllowNumber = False
        Me.txtJANCD6.AllowUpper = False
        Me.txtJANCD6.AutoSize = False
        Me.txtJANCD6.HankakuOnly = False
        Me.txtJANCD6.HighlightText = True
        Me.txtJANCD6.Location = New System.Drawing.Point(8, 274)
        Me.txtJANCD6.MaxLength = 50
        Me.txtJANCD6.Name = "txtJANCD6"
        Me.txtJANCD6.ReadOnly = True
        Me.txtJANCD6.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD6.TabIndex = 241
        Me.txtJANCD6.TabStop = False
        Me.txtJANCD6.Text = ""
        Me.txtJANCD6.ZenkakuOnly = False
        '
        'txtNShoCD5
        '
        Me.txtNShoCD5.AllowLower = False
        Me.txtNShoCD5.AllowNumber = False
        Me.txtNShoCD5.AllowUpper = False
        Me.txtNShoCD5.AutoSize = False
        Me.txtNShoCD5.HankakuOnly = False
        Me.txtNShoCD5.HighlightText = True
        Me.txtNShoCD5.Location = New System.Drawing.Point(128, 234)
        Me.txtNShoCD5.MaxLength = 50
        Me.txtNShoCD5.Name = "txtNShoCD5"
        Me.txtNShoCD5.ReadOnly = True
        Me.txtNShoCD5.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD5.TabIndex = 213
        Me.txtNShoCD5.TabStop = False
        Me.txtNShoCD5.Text = ""
        Me.txtNShoCD5.ZenkakuOnly = False
        '
        'txtShoNM5
        '
        Me.txtShoNM5.AllowLower = False
        Me.txtShoNM5.AllowNumber = False
        Me.txtShoNM5.AllowUpper = False
        Me.txtShoNM5.AutoSize = False
        Me.txtShoNM5.HankakuOnly = False
        Me.txtShoNM5.HighlightText = True
        Me.txtShoNM5.Location = New System.Drawing.Point(8, 214)
        Me.txtShoNM5.MaxLength = 50
        Me.txtShoNM5.Name = "txtShoNM5"
        Me.txtShoNM5.ReadOnly = True
        Me.txtShoNM5.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM5.TabIndex = 212
        Me.txtShoNM5.TabStop = False
        Me.txtShoNM5.Text = ""
        Me.txtShoNM5.ZenkakuOnly = False
        '
        'txtJANCD5
        '
        Me.txtJANCD5.AllowLower = False
        Me.txtJANCD5.AllowNumber = False
        Me.txtJANCD5.AllowUpper = False
        Me.txtJANCD5.AutoSize = False
        Me.txtJANCD5.HankakuOnly = False
        Me.txtJANCD5.HighlightText = True
        Me.txtJANCD5.Location = New System.Drawing.Point(8, 234)
        Me.txtJANCD5.MaxLength = 50
        Me.txtJANCD5.Name = "txtJANCD5"
        Me.txtJANCD5.ReadOnly = True
        Me.txtJANCD5.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD5.TabIndex = 211
        Me.txtJANCD5.TabStop = False
        Me.txtJANCD5.Text = ""
        Me.txtJANCD5.ZenkakuOnly = False
        '
        'txtNShoCD4
        '
        Me.txtNShoCD4.AllowLower = False
        Me.txtNShoCD4.AllowNumber = False
        Me.txtNShoCD4.AllowUpper = False
        Me.txtNShoCD4.AutoSize = False
        Me.txtNShoCD4.HankakuOnly = False
        Me.txtNShoCD4.HighlightText = True
        Me.txtNShoCD4.Location = New System.Drawing.Point(128, 194)
        Me.txtNShoCD4.MaxLength = 50
        Me.txtNShoCD4.Name = "txtNShoCD4"
        Me.txtNShoCD4.ReadOnly = True
        Me.txtNShoCD4.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD4.TabIndex = 197
        Me.txtNShoCD4.TabStop = False
        Me.txtNShoCD4.Text = ""
        Me.txtNShoCD4.ZenkakuOnly = False
        '
        'txtShoNM4
        '
        Me.txtShoNM4.AllowLower = False
        Me.txtShoNM4.AllowNumber = False
        Me.txtShoNM4.AllowUpper = False
        Me.txtShoNM4.AutoSize = False
        Me.txtShoNM4.HankakuOnly = False
        Me.txtShoNM4.HighlightText = True
        Me.txtShoNM4.Location = New System.Drawing.Point(8, 174)
        Me.txtShoNM4.MaxLength = 50
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.ReadOnly = True
        Me.txtShoNM4.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM4.TabIndex = 196
        Me.txtShoNM4.TabStop = False
        Me.txtShoNM4.Text = ""
        Me.txtShoNM4.ZenkakuOnly = False
        '
        'txtJANCD4
        '
        Me.txtJANCD4.AllowLower = False
        Me.txtJANCD4.AllowNumber = False
        Me.txtJANCD4.AllowUpper = False
        Me.txtJANCD4.AutoSize = False
        Me.txtJANCD4.HankakuOnly = False
        Me.txtJANCD4.HighlightText = True
        Me.txtJANCD4.Location = New System.Drawing.Point(8, 194)
        Me.txtJANCD4.MaxLength = 50
        Me.txtJANCD4.Name = "txtJANCD4"
        Me.txtJANCD4.ReadOnly = True
        Me.txtJANCD4.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD4.TabIndex = 195
        Me.txtJANCD4.TabStop = False
        Me.txtJANCD4.Text = ""
        Me.txtJANCD4.ZenkakuOnly = False
        '
        'txtNShoCD3
        '
        Me.txtNShoCD3.AllowLower = False
        Me.txtNShoCD3.AllowNumber = False
        Me.txtNShoCD3.AllowUpper = False
        Me.txtNShoCD3.AutoSize = False
        Me.txtNShoCD3.HankakuOnly = False
        Me.txtNShoCD3.HighlightText = True
        Me.txtNShoCD3.Location = New System.Drawing.Point(128, 154)
        Me.txtNShoCD3.MaxLength = 50
        Me.txtNShoCD3.Name = "txtNShoCD3"
        Me.txtNShoCD3.ReadOnly = True
        Me.txtNShoCD3.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD3.TabIndex = 179
        Me.txtNShoCD3.TabStop = False
        Me.txtNShoCD3.Text = ""
        Me.txtNShoCD3.ZenkakuOnly = False
        '
        'txtShoNM3
        '
        Me.txtShoNM3.AllowLower = False
        Me.txtShoNM3.AllowNumber = False
        Me.txtShoNM3.AllowUpper = False
        Me.txtShoNM3.AutoSize = False
        Me.txtShoNM3.HankakuOnly = False
        Me.txtShoNM3.HighlightText = True
        Me.txtShoNM3.Location = New System.Drawing.Point(8, 134)
        Me.txtShoNM3.MaxLength = 50
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.ReadOnly = True
        Me.txtShoNM3.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM3.TabIndex = 178
        Me.txtShoNM3.TabStop = False
        Me.txtShoNM3.Text = ""
        Me.txtShoNM3.ZenkakuOnly = False
        '
        'txtJANCD3
        '
        Me.txtJANCD3.AllowLower = False
        Me.txtJANCD3.AllowNumber = False
        Me.txtJANCD3.AllowUpper = False
        Me.txtJANCD3.AutoSize = False
        Me.txtJANCD3.HankakuOnly = False
        Me.txtJANCD3.HighlightText = True
        Me.txtJANCD3.Location = New System.Drawing.Point(8, 154)
        Me.txtJANCD3.MaxLength = 50
        Me.txtJANCD3.Name = "txtJANCD3"
        Me.txtJANCD3.ReadOnly = True
        Me.txtJANCD3.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD3.TabIndex = 177
        Me.txtJANCD3.TabStop = False
        Me.txtJANCD3.Text = ""
        Me.txtJANCD3.ZenkakuOnly = False
        '
        'txtNShoCD2
        '
        Me.txtNShoCD2.AllowLower = False
        Me.txtNShoCD2.AllowNumber = False
        Me.txtNShoCD2.AllowUpper = False
        Me.txtNShoCD2.AutoSize = False
        Me.txtNShoCD2.HankakuOnly = False
        Me.txtNShoCD2.HighlightText = True
        Me.txtNShoCD2.Location = New System.Drawing.Point(128, 114)
        Me.txtNShoCD2.MaxLength = 50
        Me.txtNShoCD2.Name = "txtNShoCD2"
        Me.txtNShoCD2.ReadOnly = True
        Me.txtNShoCD2.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD2.TabIndex = 161
        Me.txtNShoCD2.TabStop = False
        Me.txtNShoCD2.Text = ""
        Me.txtNShoCD2.ZenkakuOnly = False
        '
        'txtShoNM2
        '
        Me.txtShoNM2.AllowLower = False
        Me.txtShoNM2.AllowNumber = False
        Me.txtShoNM2.AllowUpper = False
        Me.txtShoNM2.AutoSize = False
        Me.txtShoNM2.HankakuOnly = False
        Me.txtShoNM2.HighlightText = True
        Me.txtShoNM2.Location = New System.Drawing.Point(8, 94)
        Me.txtShoNM2.MaxLength = 50
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.ReadOnly = True
        Me.txtShoNM2.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM2.TabIndex = 160
        Me.txtShoNM2.TabStop = False
        Me.txtShoNM2.Text = ""
        Me.txtShoNM2.ZenkakuOnly = False
        '
        'txtJANCD2
        '
        Me.txtJANCD2.AllowLower = False
        Me.txtJANCD2.AllowNumber = False
        Me.txtJANCD2.AllowUpper = False
        Me.txtJANCD2.AutoSize = False
        Me.txtJANCD2.HankakuOnly = False
        Me.txtJANCD2.HighlightText = True
        Me.txtJANCD2.Location = New System.Drawing.Point(8, 114)
        Me.txtJANCD2.MaxLength = 50
        Me.txtJANCD2.Name = "txtJANCD2"
        Me.txtJANCD2.ReadOnly = True
        Me.txtJANCD2.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD2.TabIndex = 159
        Me.txtJANCD2.TabStop = False
        Me.txtJANCD2.Text = ""
        Me.txtJANCD2.ZenkakuOnly = False
        '
        'lblKGenka
        '
        Me.lblKGenka.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKGenka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGenka.Location = New System.Drawing.Point(712, 35)
        Me.lblKGenka.Name = "lblKGenka"
        Me.lblKGenka.Size = New System.Drawing.Size(224, 19)
        Me.lblKGenka.TabIndex = 141
        Me.lblKGenka.Text = "原価金額（仕入実績）"
        Me.lblKGenka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKSuryo
        '
        Me.lblKSuryo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSuryo.Location = New System.Drawing.Point(408, 35)
        Me.lblKSuryo.Name = "lblKSuryo"
        Me.lblKSuryo.Size = New System.Drawing.Size(160, 19)
        Me.lblKSuryo.TabIndex = 140
        Me.lblKSuryo.Text = "入荷数(仕入実績)"
        Me.lblKSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKTanisu
        '
        Me.lblKTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKTanisu.Location = New System.Drawing.Point(568, 35)
        Me.lblKTanisu.Name = "lblKTanisu"
        Me.lblKTanisu.Size = New System.Drawing.Size(144, 19)
        Me.lblKTanisu.TabIndex = 139
        Me.lblKTanisu.Text = "原単価(仕入実績)"
        Me.lblKTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.BackColor = System.Drawing.Color.Beige
        Me.ctlVScrollBar.LargeChange = 4
        Me.ctlVScrollBar.Location = New System.Drawing.Point(937, 54)
        Me.ctlVScrollBar.Maximum = 10
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 362)
        Me.ctlVScrollBar.SmallChange = 2
        Me.ctlVScrollBar.TabIndex = 138
        Me.ctlVScrollBar.Value = 1
        '
        'txtShoNM1
        '
        Me.txtShoNM1.AllowLower = False
        Me.txtShoNM1.AllowNumber = False
        Me.txtShoNM1.AllowUpper = False
        Me.txtShoNM1.AutoSize = False
        Me.txtShoNM1.HankakuOnly = False
        Me.txtShoNM1.HighlightText = True
        Me.txtShoNM1.Location = New System.Drawing.Point(8, 54)
        Me.txtShoNM1.MaxLength = 50
        Me.txtShoNM1.Name = "txtShoNM1"
        Me.txtShoNM1.ReadOnly = True
        Me.txtShoNM1.Size = New System.Drawing.Size(360, 20)
        Me.txtShoNM1.TabIndex = 20
        Me.txtShoNM1.TabStop = False
        Me.txtShoNM1.Text = ""
        Me.txtShoNM1.ZenkakuOnly = False
        '
        'txtNShoCD1
        '
        Me.txtNShoCD1.AllowLower = False
        Me.txtNShoCD1.AllowNumber = False
        Me.txtNShoCD1.AllowUpper = False
        Me.txtNShoCD1.AutoSize = False
        Me.txtNShoCD1.HankakuOnly = False
        Me.txtNShoCD1.HighlightText = True
        Me.txtNShoCD1.Location = New System.Drawing.Point(128, 74)
        Me.txtNShoCD1.MaxLength = 50
        Me.txtNShoCD1.Name = "txtNShoCD1"
        Me.txtNShoCD1.ReadOnly = True
        Me.txtNShoCD1.Size = New System.Drawing.Size(120, 20)
        Me.txtNShoCD1.TabIndex = 19
        Me.txtNShoCD1.TabStop = False
        Me.txtNShoCD1.Text = ""
        Me.txtNShoCD1.ZenkakuOnly = False
        '
        'lblSGenka
        '
        Me.lblSGenka.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSGenka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGenka.Location = New System.Drawing.Point(712, 16)
        Me.lblSGenka.Name = "lblSGenka"
        Me.lblSGenka.Size = New System.Drawing.Size(224, 19)
        Me.lblSGenka.TabIndex = 14
        Me.lblSGenka.Text = "原価金額（入荷予定）"
        Me.lblSGenka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSSuryo
        '
        Me.lblSSuryo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSSuryo.Location = New System.Drawing.Point(408, 16)
        Me.lblSSuryo.Name = "lblSSuryo"
        Me.lblSSuryo.Size = New System.Drawing.Size(160, 19)
        Me.lblSSuryo.TabIndex = 11
        Me.lblSSuryo.Text = "入荷数(入荷予定)"
        Me.lblSSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNShoCD
        '
        Me.lblNShoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNShoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNShoCD.Location = New System.Drawing.Point(128, 35)
        Me.lblNShoCD.Name = "lblNShoCD"
        Me.lblNShoCD.Size = New System.Drawing.Size(120, 19)
        Me.lblNShoCD.TabIndex = 5
        Me.lblNShoCD.Text = "規格"
        Me.lblNShoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSTanisu
        '
        Me.lblSTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSTanisu.Location = New System.Drawing.Point(568, 16)
        Me.lblSTanisu.Name = "lblSTanisu"
        Me.lblSTanisu.Size = New System.Drawing.Size(144, 19)
        Me.lblSTanisu.TabIndex = 3
        Me.lblSTanisu.Text = "原単価(入荷予定)"
        Me.lblSTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShoNM
        '
        Me.lblShoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoNM.Location = New System.Drawing.Point(8, 16)
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Size = New System.Drawing.Size(360, 19)
        Me.lblShoNM.TabIndex = 1
        Me.lblShoNM.Text = "商品コード／商品名"
        Me.lblShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtJANCD1
        '
        Me.txtJANCD1.AllowLower = False
        Me.txtJANCD1.AllowNumber = False
        Me.txtJANCD1.AllowUpper = False
        Me.txtJANCD1.AutoSize = False
        Me.txtJANCD1.HankakuOnly = False
        Me.txtJANCD1.HighlightText = True
        Me.txtJANCD1.Location = New System.Drawing.Point(8, 74)
        Me.txtJANCD1.MaxLength = 50
        Me.txtJANCD1.Name = "txtJANCD1"
        Me.txtJANCD1.ReadOnly = True
        Me.txtJANCD1.Size = New System.Drawing.Size(120, 20)
        Me.txtJANCD1.TabIndex = 18
        Me.txtJANCD1.TabStop = False
        Me.txtJANCD1.Text = ""
        Me.txtJANCD1.ZenkakuOnly = False
        '
        'lblJANCD
        '
        Me.lblJANCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJANCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJANCD.Location = New System.Drawing.Point(8, 35)
        Me.lblJANCD.Name = "lblJANCD"
        Me.lblJANCD.Size = New System.Drawing.Size(120, 19)
        Me.lblJANCD.TabIndex = 0
        Me.lblJANCD.Text = "商品コード区分"
        Me.lblJANCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHeader
        '
        Me.grpHeader.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKGoukei1, Me.lblSGoukei1, Me.txtDenpyoKBN, Me.txtTokubai, Me.txtJokyo, Me.txtKDenpyoNO, Me.txtDenpyoNO, Me.txtHatJigyoCD, Me.lblKGoukei, Me.lblHatJigyoCD, Me.lblJokyo, Me.lblKDenpyoNO, Me.lblDenpyoNO, Me.txtKaiinNM, Me.txtSimebi, Me.lblDenpyoKBN, Me.lblSGoukei, Me.lblSimebi, Me.lblKaiinNM, Me.lblTokubai})
        Me.grpHeader.Location = New System.Drawing.Point(10, 16)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(968, 144)
        Me.grpHeader.TabIndex = 1
        Me.grpHeader.TabStop = False
        Me.grpHeader.Text = "ヘッダ情報"
        '
        'lblKGoukei1
        '
        Me.lblKGoukei1.BackColor = System.Drawing.SystemColors.Control
        Me.lblKGoukei1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGoukei1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblKGoukei1.Location = New System.Drawing.Point(182, 107)
        Me.lblKGoukei1.Name = "lblKGoukei1"
        Me.lblKGoukei1.Size = New System.Drawing.Size(184, 19)
        Me.lblKGoukei1.TabIndex = 374
        Me.lblKGoukei1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSGoukei1
        '
        Me.lblSGoukei1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSGoukei1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGoukei1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblSGoukei1.Location = New System.Drawing.Point(182, 88)
        Me.lblSGoukei1.Name = "lblSGoukei1"
        Me.lblSGoukei1.Size = New System.Drawing.Size(184, 19)
        Me.lblSGoukei1.TabIndex = 373
        Me.lblSGoukei1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDenpyoKBN
        '
        Me.txtDenpyoKBN.AllowLower = False
        Me.txtDenpyoKBN.AllowNumber = False
        Me.txtDenpyoKBN.AllowUpper = False
        Me.txtDenpyoKBN.AutoSize = False
        Me.txtDenpyoKBN.HankakuOnly = False
        Me.txtDenpyoKBN.HighlightText = True
        Me.txtDenpyoKBN.Location = New System.Drawing.Point(648, 43)
        Me.txtDenpyoKBN.MaxLength = 50
        Me.txtDenpyoKBN.Name = "txtDenpyoKBN"
        Me.txtDenpyoKBN.ReadOnly = True
        Me.txtDenpyoKBN.Size = New System.Drawing.Size(96, 19)
        Me.txtDenpyoKBN.TabIndex = 54
        Me.txtDenpyoKBN.TabStop = False
        Me.txtDenpyoKBN.Text = ""
        Me.txtDenpyoKBN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenpyoKBN.ZenkakuOnly = False
        '
        'txtTokubai
        '
        Me.txtTokubai.AllowLower = False
        Me.txtTokubai.AllowNumber = False
        Me.txtTokubai.AllowUpper = False
        Me.txtTokubai.AutoSize = False
        Me.txtTokubai.HankakuOnly = False
        Me.txtTokubai.HighlightText = True
        Me.txtTokubai.Location = New System.Drawing.Point(448, 43)
        Me.txtTokubai.MaxLength = 50
        Me.txtTokubai.Name = "txtTokubai"
        Me.txtTokubai.ReadOnly = True
        Me.txtTokubai.Size = New System.Drawing.Size(96, 19)
        Me.txtTokubai.TabIndex = 45
        Me.txtTokubai.TabStop = False
        Me.txtTokubai.Text = ""
        Me.txtTokubai.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTokubai.ZenkakuOnly = False
        '
        'txtJokyo
        '
        Me.txtJokyo.AllowLower = False
        Me.txtJokyo.AllowNumber = False
        Me.txtJokyo.AllowUpper = False
        Me.txtJokyo.AutoSize = False
        Me.txtJokyo.HankakuOnly = False
        Me.txtJokyo.HighlightText = True
        Me.txtJokyo.Location = New System.Drawing.Point(840, 43)
        Me.txtJokyo.MaxLength = 50
        Me.txtJokyo.Name = "txtJokyo"
        Me.txtJokyo.ReadOnly = True
        Me.txtJokyo.Size = New System.Drawing.Size(96, 19)
        Me.txtJokyo.TabIndex = 40
        Me.txtJokyo.TabStop = False
        Me.txtJokyo.Text = ""
        Me.txtJokyo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtJokyo.ZenkakuOnly = False
        '
        'txtKDenpyoNO
        '
        Me.txtKDenpyoNO.AllowLower = False
        Me.txtKDenpyoNO.AllowNumber = False
        Me.txtKDenpyoNO.AllowUpper = False
        Me.txtKDenpyoNO.AutoSize = False
        Me.txtKDenpyoNO.HankakuOnly = False
        Me.txtKDenpyoNO.HighlightText = True
        Me.txtKDenpyoNO.Location = New System.Drawing.Point(744, 43)
        Me.txtKDenpyoNO.MaxLength = 50
        Me.txtKDenpyoNO.Name = "txtKDenpyoNO"
        Me.txtKDenpyoNO.ReadOnly = True
        Me.txtKDenpyoNO.Size = New System.Drawing.Size(96, 19)
        Me.txtKDenpyoNO.TabIndex = 39
        Me.txtKDenpyoNO.TabStop = False
        Me.txtKDenpyoNO.Text = ""
        Me.txtKDenpyoNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKDenpyoNO.ZenkakuOnly = False
        '
        'txtDenpyoNO
        '
        Me.txtDenpyoNO.AllowLower = False
        Me.txtDenpyoNO.AllowNumber = False
        Me.txtDenpyoNO.AllowUpper = False
        Me.txtDenpyoNO.AutoSize = False
        Me.txtDenpyoNO.HankakuOnly = False
        Me.txtDenpyoNO.HighlightText = True
        Me.txtDenpyoNO.Location = New System.Drawing.Point(32, 43)
        Me.txtDenpyoNO.MaxLength = 50
        Me.txtDenpyoNO.Name = "txtDenpyoNO"
        Me.txtDenpyoNO.ReadOnly = True
        Me.txtDenpyoNO.Size = New System.Drawing.Size(104, 19)
        Me.txtDenpyoNO.TabIndex = 38
        Me.txtDenpyoNO.TabStop = False
        Me.txtDenpyoNO.Text = ""
        Me.txtDenpyoNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenpyoNO.ZenkakuOnly = False
        '
        'txtHatJigyoCD
        '
        Me.txtHatJigyoCD.AllowLower = False
        Me.txtHatJigyoCD.AllowNumber = False
        Me.txtHatJigyoCD.AllowUpper = False
        Me.txtHatJigyoCD.AutoSize = False
        Me.txtHatJigyoCD.HankakuOnly = False
        Me.txtHatJigyoCD.HighlightText = True
        Me.txtHatJigyoCD.Location = New System.Drawing.Point(544, 43)
        Me.txtHatJigyoCD.MaxLength = 50
        Me.txtHatJigyoCD.Name = "txtHatJigyoCD"
        Me.txtHatJigyoCD.ReadOnly = True
        Me.txtHatJigyoCD.Size = New System.Drawing.Size(104, 19)
        Me.txtHatJigyoCD.TabIndex = 35
        Me.txtHatJigyoCD.TabStop = False
        Me.txtHatJigyoCD.Text = ""
        Me.txtHatJigyoCD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtHatJigyoCD.ZenkakuOnly = False
        '
        'lblKGoukei
        '
        Me.lblKGoukei.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKGoukei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKGoukei.Location = New System.Drawing.Point(32, 107)
        Me.lblKGoukei.Name = "lblKGoukei"
        Me.lblKGoukei.Size = New System.Drawing.Size(150, 19)
        Me.lblKGoukei.TabIndex = 31
        Me.lblKGoukei.Text = "仕入実績原価金額合計"
        Me.lblKGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHatJigyoCD
        '
        Me.lblHatJigyoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHatJigyoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHatJigyoCD.Location = New System.Drawing.Point(544, 24)
        Me.lblHatJigyoCD.Name = "lblHatJigyoCD"
        Me.lblHatJigyoCD.Size = New System.Drawing.Size(104, 19)
        Me.lblHatJigyoCD.TabIndex = 27
        Me.lblHatJigyoCD.Text = "部門コード"
        Me.lblHatJigyoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJokyo
        '
        Me.lblJokyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJokyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJokyo.Location = New System.Drawing.Point(840, 24)
        Me.lblJokyo.Name = "lblJokyo"
        Me.lblJokyo.Size = New System.Drawing.Size(96, 19)
        Me.lblJokyo.TabIndex = 26
        Me.lblJokyo.Text = "差異区分"
        Me.lblJokyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKDenpyoNO
        '
        Me.lblKDenpyoNO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKDenpyoNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKDenpyoNO.Location = New System.Drawing.Point(744, 24)
        Me.lblKDenpyoNO.Name = "lblKDenpyoNO"
        Me.lblKDenpyoNO.Size = New System.Drawing.Size(96, 19)
        Me.lblKDenpyoNO.TabIndex = 25
        Me.lblKDenpyoNO.Text = "発注Ｎｏ．"
        Me.lblKDenpyoNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenpyoNO
        '
        Me.lblDenpyoNO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenpyoNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenpyoNO.Location = New System.Drawing.Point(32, 24)
        Me.lblDenpyoNO.Name = "lblDenpyoNO"
        Me.lblDenpyoNO.Size = New System.Drawing.Size(104, 19)
        Me.lblDenpyoNO.TabIndex = 24
        Me.lblDenpyoNO.Text = "仕入伝票番号"
        Me.lblDenpyoNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKaiinNM
        '
        Me.txtKaiinNM.AllowLower = False
        Me.txtKaiinNM.AllowNumber = False
        Me.txtKaiinNM.AllowUpper = False
        Me.txtKaiinNM.AutoSize = False
        Me.txtKaiinNM.HankakuOnly = False
        Me.txtKaiinNM.HighlightText = True
        Me.txtKaiinNM.Location = New System.Drawing.Point(224, 43)
        Me.txtKaiinNM.MaxLength = 50
        Me.txtKaiinNM.Name = "txtKaiinNM"
        Me.txtKaiinNM.ReadOnly = True
        Me.txtKaiinNM.Size = New System.Drawing.Size(224, 19)
        Me.txtKaiinNM.TabIndex = 20
        Me.txtKaiinNM.TabStop = False
        Me.txtKaiinNM.Text = ""
        Me.txtKaiinNM.ZenkakuOnly = False
        '
        'txtSimebi
        '
        Me.txtSimebi.AllowLower = False
        Me.txtSimebi.AllowNumber = False
        Me.txtSimebi.AllowUpper = False
        Me.txtSimebi.AutoSize = False
        Me.txtSimebi.HankakuOnly = False
        Me.txtSimebi.HighlightText = True
        Me.txtSimebi.Location = New System.Drawing.Point(136, 43)
        Me.txtSimebi.MaxLength = 50
        Me.txtSimebi.Name = "txtSimebi"
        Me.txtSimebi.ReadOnly = True
        Me.txtSimebi.Size = New System.Drawing.Size(88, 19)
        Me.txtSimebi.TabIndex = 23
        Me.txtSimebi.TabStop = False
        Me.txtSimebi.Text = ""
        Me.txtSimebi.ZenkakuOnly = False
        '
        'lblDenpyoKBN
        '
        Me.lblDenpyoKBN.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenpyoKBN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenpyoKBN.Location = New System.Drawing.Point(648, 24)
        Me.lblDenpyoKBN.Name = "lblDenpyoKBN"
        Me.lblDenpyoKBN.Size = New System.Drawing.Size(96, 19)
        Me.lblDenpyoKBN.TabIndex = 8
        Me.lblDenpyoKBN.Text = "項目コード"
        Me.lblDenpyoKBN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSGoukei
        '
        Me.lblSGoukei.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSGoukei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSGoukei.Location = New System.Drawing.Point(32, 88)
        Me.lblSGoukei.Name = "lblSGoukei"
        Me.lblSGoukei.Size = New System.Drawing.Size(150, 19)
        Me.lblSGoukei.TabIndex = 11
        Me.lblSGoukei.Text = "入荷予定原価金額合計"
        Me.lblSGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSimebi
        '
        Me.lblSimebi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSimebi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSimebi.Location = New System.Drawing.Point(136, 24)
        Me.lblSimebi.Name = "lblSimebi"
        Me.lblSimebi.Size = New System.Drawing.Size(88, 19)
        Me.lblSimebi.TabIndex = 2
        Me.lblSimebi.Text = "検収日"
        Me.lblSimebi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaiinNM
        '
        Me.lblKaiinNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinNM.Location = New System.Drawing.Point(224, 24)
        Me.lblKaiinNM.Name = "lblKaiinNM"
        Me.lblKaiinNM.Size = New System.Drawing.Size(224, 19)
        Me.lblKaiinNM.TabIndex = 0
        Me.lblKaiinNM.Text = "店舗"
        Me.lblKaiinNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokubai
        '
        Me.lblTokubai.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTokubai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTokubai.Location = New System.Drawing.Point(448, 24)
        Me.lblTokubai.Name = "lblTokubai"
        Me.lblTokubai.Size = New System.Drawing.Size(96, 19)
        Me.lblTokubai.TabIndex = 3
        Me.lblTokubai.Text = "特売区分"
        Me.lblTokubai.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(936, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
        Me.ctlToolBar_Exit.TabIndex = 12
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsITOPEP022
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(992, 703)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPEP022"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITOPEP022"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

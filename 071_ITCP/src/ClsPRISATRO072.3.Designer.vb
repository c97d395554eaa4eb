Imports System.Data.SqlClient
Imports ITBP.ClsITB001
Imports ITBP.ClsITB002
Imports ITBP.ClsITB005
Imports ITYP.ClsITY001
Imports ITZP.ClsITZ001
Partial Public Class ClsPRISATRO072
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO072))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpDen = New System.Windows.Forms.GroupBox
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.lblStatusJ = New System.Windows.Forms.Label
        Me.cboKSeikyo = New System.Windows.Forms.ComboBox
        Me.lblKSeikyo = New System.Windows.Forms.Label
        Me.cboKJigyou = New System.Windows.Forms.ComboBox
        Me.lblKJigyou = New System.Windows.Forms.Label
        Me.cboRenDen = New System.Windows.Forms.ComboBox
        Me.lblRenDenJ = New System.Windows.Forms.Label
        Me.cboNounyu = New System.Windows.Forms.ComboBox
        Me.lblNounyu = New System.Windows.Forms.Label
        Me.cboDen = New System.Windows.Forms.ComboBox
        Me.lblDen = New System.Windows.Forms.Label
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.txtReason6 = New ITYP.ClsITY011
        Me.txtReason5 = New ITYP.ClsITY011
        Me.txtReason4 = New ITYP.ClsITY011
        Me.txtReason3 = New ITYP.ClsITY011
        Me.txtReason2 = New ITYP.ClsITY011
        Me.txtReason1 = New ITYP.ClsITY011
        Me.txtUkeire6 = New ITYP.ClsITY011
        Me.txtUkeire5 = New ITYP.ClsITY011
        Me.txtUkeire4 = New ITYP.ClsITY011
        Me.txtUkeire3 = New ITYP.ClsITY011
        Me.txtUkeire2 = New ITYP.ClsITY011
        Me.txtUkeire1 = New ITYP.ClsITY011
        Me.lblJanCD6 = New System.Windows.Forms.Label
        Me.lblJanCD5 = New System.Windows.Forms.Label
        Me.lblJanCD4 = New System.Windows.Forms.Label
        Me.lblJanCD3 = New System.Windows.Forms.Label
        Me.lblJanCD2 = New System.Windows.Forms.Label
        Me.lblJanCD1 = New System.Windows.Forms.Label
        Me.txtSeizoubi6 = New ITYP.ClsITY011
        Me.txtSeizoubi5 = New ITYP.ClsITY011
        Me.txtSeizoubi4 = New ITYP.ClsITY011
        Me.txtSeizoubi3 = New ITYP.ClsITY011
        Me.txtSeizoubi2 = New ITYP.ClsITY011
        Me.txtSeizoubi1 = New ITYP.ClsITY011
        Me.lblSeizoubi2 = New System.Windows.Forms.Label
        Me.numBandor6 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.txtShoCD6 = New ITYP.ClsITY011
        Me.txtNaibuCD6 = New ITYP.ClsITY011
        Me.btnSeizoubi6 = New System.Windows.Forms.Button
        Me.numFreeB6 = New ITYP.ClsITY012
        Me.numSuryo6 = New ITYP.ClsITY012
        Me.numSuryoBF6 = New ITYP.ClsITY012
        Me.numIrisu6 = New ITYP.ClsITY012
        Me.numGenkin6 = New ITYP.ClsITY012
        Me.numGenkinBF6 = New ITYP.ClsITY012
        Me.numFreeA6 = New ITYP.ClsITY012
        Me.numGentan6 = New ITYP.ClsITY012
        Me.numTanisuBF6 = New ITYP.ClsITY012
        Me.txtLine6 = New ITYP.ClsITY011
        Me.txtTani6 = New ITYP.ClsITY011
        Me.txtShoNM6 = New ITYP.ClsITY011
        Me.numBandor5 = New ITYP.ClsITY012
        Me.numTanisu5 = New ITYP.ClsITY012
        Me.txtShoCD5 = New ITYP.ClsITY011
        Me.txtNaibuCD5 = New ITYP.ClsITY011
        Me.btnSeizoubi5 = New System.Windows.Forms.Button
        Me.numFreeB5 = New ITYP.ClsITY012
        Me.numSuryo5 = New ITYP.ClsITY012
        Me.numSuryoBF5 = New ITYP.ClsITY012
        Me.numIrisu5 = New ITYP.ClsITY012
        Me.numGenkin5 = New ITYP.ClsITY012
        Me.numGenkinBF5 = New ITYP.ClsITY012
        Me.numFreeA5 = New ITYP.ClsITY012
        Me.numGentan5 = New ITYP.ClsITY012
        Me.numTanisuBF5 = New ITYP.ClsITY012
        Me.txtLine5 = New ITYP.ClsITY011
        Me.txtTani5 = New ITYP.ClsITY011
        Me.txtShoNM5 = New ITYP.ClsITY011
        Me.numBandor4 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.txtShoCD4 = New ITYP.ClsITY011
        Me.txtNaibuCD4 = New ITYP.ClsITY011
        Me.btnSeizoubi4 = New System.Windows.Forms.Button
        Me.numFreeB4 = New ITYP.ClsITY012
        Me.numSuryo4 = New ITYP.ClsITY012
        Me.numSuryoBF4 = New ITYP.ClsITY012
        Me.numIrisu4 = New ITYP.ClsITY012
        Me.numGenkin4 = New ITYP.ClsITY012
        Me.numGenkinBF4 = New ITYP.ClsITY012
        Me.numFreeA4 = New ITYP.ClsITY012
        Me.numGentan4 = New ITYP.ClsITY012
        Me.numTanisuBF4 = New ITYP.ClsITY012
        Me.txtLine4 = New ITYP.ClsITY011
        Me.txtTani4 = New ITYP.ClsITY011
        Me.txtShoNM4 = New ITYP.ClsITY011
        Me.numBandor3 = New ITYP.ClsITY012
        Me.numTanisu3 = New ITYP.ClsITY012
        Me.txtShoCD3 = New ITYP.ClsITY011
        Me.txtNaibuCD3 = New ITYP.ClsITY011
        Me.btnSeizoubi3 = New System.Windows.Forms.Button
        Me.numFreeB3 = New ITYP.ClsITY012
        Me.numSuryo3 = New ITYP.ClsITY012
        Me.numSuryoBF3 = New ITYP.ClsITY012
        Me.numIrisu3 = New ITYP.ClsITY012
        Me.numGenkin3 = New ITYP.ClsITY012
        Me.numGenkinBF3 = New ITYP.ClsITY012
        Me.numFreeA3 = New ITYP.ClsITY012
        Me.numGentan3 = New ITYP.ClsITY012
        Me.numTanisuBF3 = New ITYP.ClsITY012
        Me.txtLine3 = New ITYP.ClsITY011
        Me.txtTani3 = New ITYP.ClsITY011
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.numBandor2 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.txtShoCD2 = New ITYP.ClsITY011
        Me.txtNaibuCD2 = New ITYP.ClsITY011
        Me.btnSeizoubi2 = New System.Windows.Forms.Button
        Me.numFreeB2 = New ITYP.ClsITY012
        Me.numSuryo2 = New ITYP.ClsITY012
        Me.numSuryoBF2 = New ITYP.ClsITY012
        Me.numIrisu2 = New ITYP.ClsITY012
        Me.numGenkin2 = New ITYP.ClsITY012
        Me.numGenkinBF2 = New ITYP.ClsITY012
        Me.numFreeA2 = New ITYP.ClsITY012
        Me.numGentan2 = New ITYP.ClsITY012
        Me.numTanisuBF2 = New ITYP.ClsITY012
        Me.txtLine2 = New ITYP.ClsITY011
        Me.txtTani2 = New ITYP.ClsITY011
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.lblSeizoubi1 = New System.Windows.Forms.Label
        Me.numBandor1 = New ITYP.ClsITY012
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.txtShoCD1 = New ITYP.ClsITY011
        Me.txtNaibuCD1 = New ITYP.ClsITY011
        Me.lblNaibuCD = New System.Windows.Forms.Label
        Me.btnSeizoubi1 = New System.Windows.Forms.Button
        Me.lblFreeB = New System.Windows.Forms.Label
        Me.numFreeB1 = New ITYP.ClsITY012
        Me.lblReason = New System.Windows.Forms.Label
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar
        Me.numSuryo1 = New ITYP.ClsITY012
        Me.lblSuryoBF = New System.Windows.Forms.Label
        Me.numSuryoBF1 = New ITYP.ClsITY012
        Me.numIrisu1 = New ITYP.ClsITY012
        Me.numGenkinSumBF = New ITYP.ClsITY012
        Me.numGenkinSum = New ITYP.ClsITY012
        Me.lblGenkinSumBF = New System.Windows.Forms.Label
        Me.lblGenkinSum = New System.Windows.Forms.Label
        Me.numGenkin1 = New ITYP.ClsITY012
        Me.numGenkinBF1 = New ITYP.ClsITY012
        Me.numFreeA1 = New ITYP.ClsITY012
        Me.numGentan1 = New ITYP.ClsITY012
        Me.numTanisuBF1 = New ITYP.ClsITY012
        Me.txtLine1 = New ITYP.ClsITY011
        Me.txtTani1 = New ITYP.ClsITY011
        Me.lblGenkin = New System.Windows.Forms.Label
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.lblGenkinBF = New System.Windows.Forms.Label
        Me.lblGentan = New System.Windows.Forms.Label
        Me.lblSuryo = New System.Windows.Forms.Label
        Me.lblTanisuBF = New System.Windows.Forms.Label
        Me.lblLine = New System.Windows.Forms.Label
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.lblBandor = New System.Windows.Forms.Label
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.lblJanCD = New System.Windows.Forms.Label
        Me.ctlPictureBox = New System.Windows.Forms.PictureBox
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.txtNouhinbi = New ITYP.ClsITY011
        Me.txtSyukabi = New ITYP.ClsITY011
        Me.txtBMessage = New ITYP.ClsITY011
        Me.txtStatus = New ITYP.ClsITY011
        Me.txtSNouhinbi = New ITYP.ClsITY011
        Me.txtRenDen = New ITYP.ClsITY011
        Me.lblFree1 = New System.Windows.Forms.Label
        Me.lblRenrakusaki = New System.Windows.Forms.Label
        Me.cboUnsoten = New System.Windows.Forms.ComboBox
        Me.lblKaiinjigyo = New System.Windows.Forms.Label
        Me.lblRenDen = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblOkurijyo = New System.Windows.Forms.Label
        Me.lblUnsoten = New System.Windows.Forms.Label
        Me.lblBMessage = New System.Windows.Forms.Label
        Me.txtNounyuCD = New ITYP.ClsITY011
        Me.txtMise = New ITYP.ClsITY011
        Me.txtFree1 = New ITYP.ClsITY011
        Me.txtRenrakusaki = New ITYP.ClsITY011
        Me.txtNounyuNM = New ITYP.ClsITY011
        Me.txtKSeikyoNM = New ITYP.ClsITY011
        Me.txtKSeikyoCD = New ITYP.ClsITY011
        Me.txtHattyubi = New ITYP.ClsITY011
        Me.lblMise = New System.Windows.Forms.Label
        Me.lblNounyuCD = New System.Windows.Forms.Label
        Me.txtOkurijyo = New ITYP.ClsITY011
        Me.txtKaiinjigyo = New ITYP.ClsITY011
        Me.lblSyukabi = New System.Windows.Forms.Label
        Me.lblHattyubi = New System.Windows.Forms.Label
        Me.lblNouhinbi = New System.Windows.Forms.Label
        Me.lblSNouhinbi = New System.Windows.Forms.Label
        Me.lblKSeikyoCD = New System.Windows.Forms.Label
        Me.lblNounyuNM = New System.Windows.Forms.Label
        Me.lblKSeikyoNM = New System.Windows.Forms.Label
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar2 = New System.Windows.Forms.ToolBar
        Me.tbbBack = New System.Windows.Forms.ToolBarButton
        Me.tbbForward = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grpDen.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpDen, Me.grpDetail, Me.grpHeader})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 58)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(992, 645)
        Me.ctlPanel.TabIndex = 0
        '
        'grpDen
        '
        Me.grpDen.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboStatus, Me.lblStatusJ, Me.cboKSeikyo, Me.lblKSeikyo, Me.cboKJigyou, Me.lblKJigyou, Me.cboRenDen, Me.lblRenDenJ, Me.cboNounyu, Me.lblNounyu, Me.cboDen, Me.lblDen, Me.cboNouhin, Me.lblNouhin})
        Me.grpDen.Location = New System.Drawing.Point(10, 5)
        Me.grpDen.Name = "grpDen"
        Me.grpDen.Size = New System.Drawing.Size(966, 80)
        Me.grpDen.TabIndex = 0
        Me.grpDen.TabStop = False
        Me.grpDen.Text = "検索条件"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Location = New System.Drawing.Point(840, 16)
        Me.cboStatus.MaxLength = 9
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(120, 20)
        Me.cboStatus.TabIndex = 7
        '
        'lblStatusJ
        '
        Me.lblStatusJ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStatusJ.Location = New System.Drawing.Point(792, 16)
        Me.lblStatusJ.Name = "lblStatusJ"
        Me.lblStatusJ.Size = New System.Drawing.Size(48, 19)
        Me.lblStatusJ.TabIndex = 6
        Me.lblStatusJ.Text = "状況"
        Me.lblStatusJ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKSeikyo
        '
        Me.cboKSeikyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKSeikyo.Location = New System.Drawing.Point(520, 16)
        Me.cboKSeikyo.MaxLength = 9
        Me.cboKSeikyo.Name = "cboKSeikyo"
        Me.cboKSeikyo.Size = New System.Drawing.Size(264, 20)
        Me.cboKSeikyo.TabIndex = 5
        '
        'lblKSeikyo
        '
        Me.lblKSeikyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKSeikyo.Location = New System.Drawing.Point(464, 16)
        Me.lblKSeikyo.Name = "lblKSeikyo"
        Me.lblKSeikyo.Size = New System.Drawing.Size(56, 19)
        Me.lblKSeikyo.TabIndex = 4
        Me.lblKSeikyo.Text = "会員生協"
        Me.lblKSeikyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKJigyou
        '
        Me.cboKJigyou.Location = New System.Drawing.Point(336, 48)
        Me.cboKJigyou.MaxLength = 9
        Me.cboKJigyou.Name = "cboKJigyou"
        Me.cboKJigyou.Size = New System.Drawing.Size(120, 20)
        Me.cboKJigyou.TabIndex = 11
        '
        'lblKJigyou
        '
        Me.lblKJigyou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKJigyou.Location = New System.Drawing.Point(240, 48)
        Me.lblKJigyou.Name = "lblKJigyou"
        Me.lblKJigyou.Size = New System.Drawing.Size(96, 19)
        Me.lblKJigyou.TabIndex = 10
        Me.lblKJigyou.Text = "会員事業所ｺｰﾄﾞ"
        Me.lblKJigyou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboRenDen
        '
        Me.cboRenDen.Location = New System.Drawing.Point(112, 48)
        Me.cboRenDen.MaxLength = 10
        Me.cboRenDen.Name = "cboRenDen"
        Me.cboRenDen.Size = New System.Drawing.Size(120, 20)
        Me.cboRenDen.TabIndex = 9
        '
        'lblRenDenJ
        '
        Me.lblRenDenJ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRenDenJ.Location = New System.Drawing.Point(16, 48)
        Me.lblRenDenJ.Name = "lblRenDenJ"
        Me.lblRenDenJ.Size = New System.Drawing.Size(80, 19)
        Me.lblRenDenJ.TabIndex = 8
        Me.lblRenDenJ.Text = "連合会伝票№"
        Me.lblRenDenJ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNounyu
        '
        Me.cboNounyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNounyu.Location = New System.Drawing.Point(520, 48)
        Me.cboNounyu.MaxLength = 9
        Me.cboNounyu.Name = "cboNounyu"
        Me.cboNounyu.Size = New System.Drawing.Size(264, 20)
        Me.cboNounyu.TabIndex = 13
        '
        'lblNounyu
        '
        Me.lblNounyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyu.Location = New System.Drawing.Point(464, 48)
        Me.lblNounyu.Name = "lblNounyu"
        Me.lblNounyu.Size = New System.Drawing.Size(56, 19)
        Me.lblNounyu.TabIndex = 12
        Me.lblNounyu.Text = "納入先"
        Me.lblNounyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDen
        '
        Me.cboDen.Location = New System.Drawing.Point(112, 16)
        Me.cboDen.MaxLength = 9
        Me.cboDen.Name = "cboDen"
        Me.cboDen.Size = New System.Drawing.Size(120, 20)
        Me.cboDen.TabIndex = 1
        '
        'lblDen
        '
        Me.lblDen.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDen.Location = New System.Drawing.Point(16, 16)
        Me.lblDen.Name = "lblDen"
        Me.lblDen.Size = New System.Drawing.Size(80, 19)
        Me.lblDen.TabIndex = 0
        Me.lblDen.Text = "伝票番号"
        Me.lblDen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(336, 16)
        Me.cboNouhin.MaxLength = 9
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(120, 20)
        Me.cboNouhin.TabIndex = 3
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(240, 16)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(96, 19)
        Me.lblNouhin.TabIndex = 2
        Me.lblNouhin.Text = "訂正後納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtReason6, Me.txtReason5, Me.txtReason4, Me.txtReason3, Me.txtReason2, Me.txtReason1, Me.txtUkeire6, Me.txtUkeire5, Me.txtUkeire4, Me.txtUkeire3, Me.txtUkeire2, Me.txtUkeire1, Me.lblJanCD6, Me.lblJanCD5, Me.lblJanCD4, Me.lblJanCD3, Me.lblJanCD2, Me.lblJanCD1, Me.txtSeizoubi6, Me.txtSeizoubi5, Me.txtSeizoubi4, Me.txtSeizoubi3, Me.txtSeizoubi2, Me.txtSeizoubi1, Me.lblSeizoubi2, Me.numBandor6, Me.numTanisu6, Me.txtShoCD6, Me.txtNaibuCD6, Me.btnSeizoubi6, Me.numFreeB6, Me.numSuryo6, Me.numSuryoBF6, Me.numIrisu6, Me.numGenkin6, Me.numGenkinBF6, Me.numFreeA6, Me.numGentan6, Me.numTanisuBF6, Me.txtLine6, Me.txtTani6, Me.txtShoNM6, Me.numBandor5, Me.numTanisu5, Me.txtShoCD5, Me.txtNaibuCD5, Me.btnSeizoubi5, Me.numFreeB5, Me.numSuryo5, Me.numSuryoBF5, Me.numIrisu5, Me.numGenkin5, Me.numGenkinBF5, Me.numFreeA5, Me.numGentan5, Me.numTanisuBF5, Me.txtLine5, Me.txtTani5, Me.txtShoNM5, Me.numBandor4, Me.numTanisu4, Me.txtShoCD4, Me.txtNaibuCD4, Me.btnSeizoubi4, Me.numFreeB4, Me.numSuryo4, Me.numSuryoBF4, Me.numIrisu4, Me.numGenkin4, Me.numGenkinBF4, Me.numFreeA4, Me.numGentan4, Me.numTanisuBF4, Me.txtLine4, Me.txtTani4, Me.txtShoNM4, Me.numBandor3, Me.numTanisu3, Me.txtShoCD3, Me.txtNaibuCD3, Me.btnSeizoubi3, Me.numFreeB3, Me.numSuryo3, Me.numSuryoBF3, Me.numIrisu3, Me.numGenkin3, Me.numGenkinBF3, Me.numFreeA3, Me.numGentan3, Me.numTanisuBF3, Me.txtLine3, Me.txtTani3, Me.txtShoNM3, Me.numBandor2, Me.numTanisu2, Me.txtShoCD2, Me.txtNaibuCD2, Me.btnSeizoubi2, Me.numFreeB2, Me.numSuryo2, Me.numSuryoBF2, Me.numIrisu2, Me.numGenkin2, Me.numGenkinBF2, Me.numFreeA2, Me.numGentan2, Me.numTanisuBF2, Me.txtLine2, Me.txtTani2, Me.txtShoNM2, Me.lblSeizoubi1, Me.numBandor1, Me.lblTanisu, Me.numTanisu1, Me.lblShoCD, Me.txtShoCD1, Me.txtNaibuCD1, Me.lblNaibuCD, Me.btnSeizoubi1, Me.lblFreeB, Me.numFreeB1, Me.lblReason, Me.ctlVScrollBar, Me.numSuryo1, Me.lblSuryoBF, Me.numSuryoBF1, Me.numIrisu1, Me.numGenkinSumBF, Me.numGenkinSum, Me.lblGenkinSumBF, Me.lblGenkinSum, Me.numGenkin1, Me.numGenkinBF1, Me.numFreeA1, Me.numGentan1, Me.numTanisuBF1, Me.txtLine1, Me.txtTani1, Me.lblGenkin, Me.lblFreeA, Me.lblGenkinBF, Me.lblGentan, Me.lblSuryo, Me.lblTanisuBF, Me.lblLine, Me.lblTani, Me.lblIrisu, Me.lblBandor, Me.lblShoNM, Me.txtShoNM1, Me.lblJanCD, Me.ctlPictureBox})
        Me.grpDetail.Location = New System.Drawing.Point(10, 248)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(966, 340)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "伝票明細"
        '
        'txtReason6
        '
        Me.txtReason6.AllowLower = False
        Me.txtReason6.AllowNumber = False
        Me.txtReason6.AllowUpper = False
        Me.txtReason6.AutoSize = False
        Me.txtReason6.HankakuOnly = False
        Me.txtReason6.HighlightText = True
        Me.txtReason6.Location = New System.Drawing.Point(787, 267)
        Me.txtReason6.MaxLength = 100
        Me.txtReason6.Name = "txtReason6"
        Me.txtReason6.ReadOnly = True
        Me.txtReason6.Size = New System.Drawing.Size(94, 20)
        Me.txtReason6.TabIndex = 574
        Me.txtReason6.TabStop = False
        Me.txtReason6.Text = "XXXXXXXX"
        Me.txtReason6.ZenkakuOnly = False
        '
        'txtReason5
        '
        Me.txtReason5.AllowLower = False
        Me.txtReason5.AllowNumber = False
        Me.txtReason5.AllowUpper = False
        Me.txtReason5.AutoSize = False
        Me.txtReason5.HankakuOnly = False
        Me.txtReason5.HighlightText = True
        Me.txtReason5.Location = New System.Drawing.Point(787, 225)
        Me.txtReason5.MaxLength = 100
        Me.txtReason5.Name = "txtReason5"
        Me.txtReason5.ReadOnly = True
        Me.txtReason5.Size = New System.Drawing.Size(94, 20)
        Me.txtReason5.TabIndex = 573
        Me.txtReason5.TabStop = False
        Me.txtReason5.Text = "XXXXXXXX"
        Me.txtReason5.ZenkakuOnly = False
        '
        'txtReason4
        '
        Me.txtReason4.AllowLower = False
        Me.txtReason4.AllowNumber = False
        Me.txtReason4.AllowUpper = False
        Me.txtReason4.AutoSize = False
        Me.txtReason4.HankakuOnly = False
        Me.txtReason4.HighlightText = True
        Me.txtReason4.Location = New System.Drawing.Point(787, 183)
        Me.txtReason4.MaxLength = 100
        Me.txtReason4.Name = "txtReason4"
        Me.txtReason4.ReadOnly = True
        Me.txtReason4.Size = New System.Drawing.Size(94, 20)
        Me.txtReason4.TabIndex = 572
        Me.txtReason4.TabStop = False
        Me.txtReason4.Text = "XXXXXXXX"
        Me.txtReason4.ZenkakuOnly = False
        '
        'txtReason3
        '
        Me.txtReason3.AllowLower = False
        Me.txtReason3.AllowNumber = False
        Me.txtReason3.AllowUpper = False
        Me.txtReason3.AutoSize = False
        Me.txtReason3.HankakuOnly = False
        Me.txtReason3.HighlightText = True
        Me.txtReason3.Location = New System.Drawing.Point(787, 141)
        Me.txtReason3.MaxLength = 100
        Me.txtReason3.Name = "txtReason3"
        Me.txtReason3.ReadOnly = True
        Me.txtReason3.Size = New System.Drawing.Size(94, 20)
        Me.txtReason3.TabIndex = 571
        Me.txtReason3.TabStop = False
        Me.txtReason3.Text = "XXXXXXXX"
        Me.txtReason3.ZenkakuOnly = False
        '
        'txtReason2
        '
        Me.txtReason2.AllowLower = False
        Me.txtReason2.AllowNumber = False
        Me.txtReason2.AllowUpper = False
        Me.txtReason2.AutoSize = False
        Me.txtReason2.HankakuOnly = False
        Me.txtReason2.HighlightText = True
        Me.txtReason2.Location = New System.Drawing.Point(787, 99)
        Me.txtReason2.MaxLength = 100
        Me.txtReason2.Name = "txtReason2"
        Me.txtReason2.ReadOnly = True
        Me.txtReason2.Size = New System.Drawing.Size(94, 20)
        Me.txtReason2.TabIndex = 570
        Me.txtReason2.TabStop = False
        Me.txtReason2.Text = "XXXXXXXX"
        Me.txtReason2.ZenkakuOnly = False
        '
        'txtReason1
        '
        Me.txtReason1.AllowLower = False
        Me.txtReason1.AllowNumber = False
        Me.txtReason1.AllowUpper = False
        Me.txtReason1.AutoSize = False
        Me.txtReason1.HankakuOnly = False
        Me.txtReason1.HighlightText = True
        Me.txtReason1.Location = New System.Drawing.Point(787, 57)
        Me.txtReason1.MaxLength = 100
        Me.txtReason1.Name = "txtReason1"
        Me.txtReason1.ReadOnly = True
        Me.txtReason1.Size = New System.Drawing.Size(94, 20)
        Me.txtReason1.TabIndex = 569
        Me.txtReason1.TabStop = False
        Me.txtReason1.Text = "XXXXXXXX"
        Me.txtReason1.ZenkakuOnly = False
        '
        'txtUkeire6
        '
        Me.txtUkeire6.AllowLower = False
        Me.txtUkeire6.AllowNumber = False
        Me.txtUkeire6.AllowUpper = False
        Me.txtUkeire6.AutoSize = False
        Me.txtUkeire6.HankakuOnly = True
        Me.txtUkeire6.HighlightText = True
        Me.txtUkeire6.Location = New System.Drawing.Point(88, 288)
        Me.txtUkeire6.MaxLength = 8
        Me.txtUkeire6.Name = "txtUkeire6"
        Me.txtUkeire6.ReadOnly = True
        Me.txtUkeire6.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire6.TabIndex = 568
        Me.txtUkeire6.Text = ""
        Me.txtUkeire6.Visible = False
        Me.txtUkeire6.ZenkakuOnly = False
        '
        'txtUkeire5
        '
        Me.txtUkeire5.AllowLower = False
        Me.txtUkeire5.AllowNumber = False
        Me.txtUkeire5.AllowUpper = False
        Me.txtUkeire5.AutoSize = False
        Me.txtUkeire5.HankakuOnly = True
        Me.txtUkeire5.HighlightText = True
        Me.txtUkeire5.Location = New System.Drawing.Point(88, 246)
        Me.txtUkeire5.MaxLength = 8
        Me.txtUkeire5.Name = "txtUkeire5"
        Me.txtUkeire5.ReadOnly = True
        Me.txtUkeire5.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire5.TabIndex = 567
        Me.txtUkeire5.Text = ""
        Me.txtUkeire5.Visible = False
        Me.txtUkeire5.ZenkakuOnly = False
        '
        'txtUkeire4
        '
        Me.txtUkeire4.AllowLower = False
        Me.txtUkeire4.AllowNumber = False
        Me.txtUkeire4.AllowUpper = False
        Me.txtUkeire4.AutoSize = False
        Me.txtUkeire4.HankakuOnly = True
        Me.txtUkeire4.HighlightText = True
        Me.txtUkeire4.Location = New System.Drawing.Point(88, 204)
        Me.txtUkeire4.MaxLength = 8
        Me.txtUkeire4.Name = "txtUkeire4"
        Me.txtUkeire4.ReadOnly = True
        Me.txtUkeire4.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire4.TabIndex = 566
        Me.txtUkeire4.Text = ""
        Me.txtUkeire4.Visible = False
        Me.txtUkeire4.ZenkakuOnly = False
        '
        'txtUkeire3
        '
        Me.txtUkeire3.AllowLower = False
        Me.txtUkeire3.AllowNumber = False
        Me.txtUkeire3.AllowUpper = False
        Me.txtUkeire3.AutoSize = False
        Me.txtUkeire3.HankakuOnly = True
        Me.txtUkeire3.HighlightText = True
        Me.txtUkeire3.Location = New System.Drawing.Point(88, 161)
        Me.txtUkeire3.MaxLength = 8
        Me.txtUkeire3.Name = "txtUkeire3"
        Me.txtUkeire3.ReadOnly = True
        Me.txtUkeire3.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire3.TabIndex = 565
        Me.txtUkeire3.Text = ""
        Me.txtUkeire3.Visible = False
        Me.txtUkeire3.ZenkakuOnly = False
        '
        'txtUkeire2
        '
        Me.txtUkeire2.AllowLower = False
        Me.txtUkeire2.AllowNumber = False
        Me.txtUkeire2.AllowUpper = False
        Me.txtUkeire2.AutoSize = False
        Me.txtUkeire2.HankakuOnly = True
        Me.txtUkeire2.HighlightText = True
        Me.txtUkeire2.Location = New System.Drawing.Point(88, 119)
        Me.txtUkeire2.MaxLength = 8
        Me.txtUkeire2.Name = "txtUkeire2"
        Me.txtUkeire2.ReadOnly = True
        Me.txtUkeire2.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire2.TabIndex = 564
        Me.txtUkeire2.Text = ""
        Me.txtUkeire2.Visible = False
        Me.txtUkeire2.ZenkakuOnly = False
        '
        'txtUkeire1
        '
        Me.txtUkeire1.AllowLower = False
        Me.txtUkeire1.AllowNumber = False
        Me.txtUkeire1.AllowUpper = False
        Me.txtUkeire1.AutoSize = False
        Me.txtUkeire1.HankakuOnly = True
        Me.txtUkeire1.HighlightText = True
        Me.txtUkeire1.Location = New System.Drawing.Point(88, 78)
        Me.txtUkeire1.MaxLength = 8
        Me.txtUkeire1.Name = "txtUkeire1"
        Me.txtUkeire1.ReadOnly = True
        Me.txtUkeire1.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire1.TabIndex = 563
        Me.txtUkeire1.Text = ""
        Me.txtUkeire1.Visible = False
        Me.txtUkeire1.ZenkakuOnly = False
        '
        'lblJanCD6
        '
        Me.lblJanCD6.BackColor = System.Drawing.SystemColors.Control
        Me.lblJanCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD6.Location = New System.Drawing.Point(97, 267)
        Me.lblJanCD6.Name = "lblJanCD6"
        Me.lblJanCD6.Size = New System.Drawing.Size(130, 20)
        Me.lblJanCD6.TabIndex = 267
        Me.lblJanCD6.Text = "XXXXXXXXXXXXX"
        Me.lblJanCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD5
        '
        Me.lblJanCD5.BackColor = System.Drawing.SystemColors.Control
        Me.lblJanCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD5.Location = New System.Drawing.Point(97, 225)
        Me.lblJanCD5.Name = "lblJanCD5"
        Me.lblJanCD5.Size = New System.Drawing.Size(130, 20)
        Me.lblJanCD5.TabIndex = 101
        Me.lblJanCD5.Text = "XXXXXXXXXXXXX"
        Me.lblJanCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD4
        '
        Me.lblJanCD4.BackColor = System.Drawing.SystemColors.Control
        Me.lblJanCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD4.Location = New System.Drawing.Point(97, 183)
        Me.lblJanCD4.Name = "lblJanCD4"
        Me.lblJanCD4.Size = New System.Drawing.Size(130, 20)
        Me.lblJanCD4.TabIndex = 81
        Me.lblJanCD4.Text = "XXXXXXXXXXXXX"
        Me.lblJanCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD3
        '
        Me.lblJanCD3.BackColor = System.Drawing.SystemColors.Control
        Me.lblJanCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD3.Location = New System.Drawing.Point(97, 141)
        Me.lblJanCD3.Name = "lblJanCD3"
        Me.lblJanCD3.Size = New System.Drawing.Size(130, 20)
        Me.lblJanCD3.TabIndex = 61
        Me.lblJanCD3.Text = "XXXXXXXXXXXXX"
        Me.lblJanCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD2
        '
        Me.lblJanCD2.BackColor = System.Drawing.SystemColors.Control
        Me.lblJanCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD2.Location = New System.Drawing.Point(97, 99)
        Me.lblJanCD2.Name = "lblJanCD2"
        Me.lblJanCD2.Size = New System.Drawing.Size(130, 20)
        Me.lblJanCD2.TabIndex = 41
        Me.lblJanCD2.Text = "XXXXXXXXXXXXX"
        Me.lblJanCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD1
        '
        Me.lblJanCD1.BackColor = System.Drawing.SystemColors.Control
        Me.lblJanCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD1.Location = New System.Drawing.Point(97, 57)
        Me.lblJanCD1.Name = "lblJanCD1"
        Me.lblJanCD1.Size = New System.Drawing.Size(130, 20)
        Me.lblJanCD1.TabIndex = 21
        Me.lblJanCD1.Text = "XXXXXXXXXXXXX"
        Me.lblJanCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeizoubi6
        '
        Me.txtSeizoubi6.AllowLower = False
        Me.txtSeizoubi6.AllowNumber = True
        Me.txtSeizoubi6.AllowUpper = False
        Me.txtSeizoubi6.AutoSize = False
        Me.txtSeizoubi6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeizoubi6.HankakuOnly = True
        Me.txtSeizoubi6.HighlightText = True
        Me.txtSeizoubi6.Location = New System.Drawing.Point(15, 287)
        Me.txtSeizoubi6.MaxLength = 8
        Me.txtSeizoubi6.Name = "txtSeizoubi6"
        Me.txtSeizoubi6.Size = New System.Drawing.Size(82, 20)
        Me.txtSeizoubi6.TabIndex = 131
        Me.txtSeizoubi6.Text = "20031204"
        Me.txtSeizoubi6.ZenkakuOnly = False
        '
        'txtSeizoubi5
        '
        Me.txtSeizoubi5.AllowLower = False
        Me.txtSeizoubi5.AllowNumber = True
        Me.txtSeizoubi5.AllowUpper = False
        Me.txtSeizoubi5.AutoSize = False
        Me.txtSeizoubi5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeizoubi5.HankakuOnly = True
        Me.txtSeizoubi5.HighlightText = True
        Me.txtSeizoubi5.Location = New System.Drawing.Point(15, 245)
        Me.txtSeizoubi5.MaxLength = 8
        Me.txtSeizoubi5.Name = "txtSeizoubi5"
        Me.txtSeizoubi5.Size = New System.Drawing.Size(82, 20)
        Me.txtSeizoubi5.TabIndex = 111
        Me.txtSeizoubi5.Text = "20031204"
        Me.txtSeizoubi5.ZenkakuOnly = False
        '
        'txtSeizoubi4
        '
        Me.txtSeizoubi4.AllowLower = False
        Me.txtSeizoubi4.AllowNumber = True
        Me.txtSeizoubi4.AllowUpper = False
        Me.txtSeizoubi4.AutoSize = False
        Me.txtSeizoubi4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeizoubi4.HankakuOnly = True
        Me.txtSeizoubi4.HighlightText = True
        Me.txtSeizoubi4.Location = New System.Drawing.Point(15, 203)
        Me.txtSeizoubi4.MaxLength = 8
        Me.txtSeizoubi4.Name = "txtSeizoubi4"
        Me.txtSeizoubi4.Size = New System.Drawing.Size(82, 20)
        Me.txtSeizoubi4.TabIndex = 91
        Me.txtSeizoubi4.Text = "20031204"
        Me.txtSeizoubi4.ZenkakuOnly = False
        '
        'txtSeizoubi3
        '
        Me.txtSeizoubi3.AllowLower = False
        Me.txtSeizoubi3.AllowNumber = True
        Me.txtSeizoubi3.AllowUpper = False
        Me.txtSeizoubi3.AutoSize = False
        Me.txtSeizoubi3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeizoubi3.HankakuOnly = True
        Me.txtSeizoubi3.HighlightText = True
        Me.txtSeizoubi3.Location = New System.Drawing.Point(15, 161)
        Me.txtSeizoubi3.MaxLength = 8
        Me.txtSeizoubi3.Name = "txtSeizoubi3"
        Me.txtSeizoubi3.Size = New System.Drawing.Size(82, 20)
        Me.txtSeizoubi3.TabIndex = 71
        Me.txtSeizoubi3.Text = "20031204"
        Me.txtSeizoubi3.ZenkakuOnly = False
        '
        'txtSeizoubi2
        '
        Me.txtSeizoubi2.AllowLower = False
        Me.txtSeizoubi2.AllowNumber = True
        Me.txtSeizoubi2.AllowUpper = False
        Me.txtSeizoubi2.AutoSize = False
        Me.txtSeizoubi2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeizoubi2.HankakuOnly = True
        Me.txtSeizoubi2.HighlightText = True
        Me.txtSeizoubi2.Location = New System.Drawing.Point(15, 119)
        Me.txtSeizoubi2.MaxLength = 8
        Me.txtSeizoubi2.Name = "txtSeizoubi2"
        Me.txtSeizoubi2.Size = New System.Drawing.Size(82, 20)
        Me.txtSeizoubi2.TabIndex = 51
        Me.txtSeizoubi2.Text = "20031204"
        Me.txtSeizoubi2.ZenkakuOnly = False
        '
        'txtSeizoubi1
        '
        Me.txtSeizoubi1.AllowLower = False
        Me.txtSeizoubi1.AllowNumber = True
        Me.txtSeizoubi1.AllowUpper = False
        Me.txtSeizoubi1.AutoSize = False
        Me.txtSeizoubi1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeizoubi1.HankakuOnly = True
        Me.txtSeizoubi1.HighlightText = True
        Me.txtSeizoubi1.Location = New System.Drawing.Point(15, 77)
        Me.txtSeizoubi1.MaxLength = 8
        Me.txtSeizoubi1.Name = "txtSeizoubi1"
        Me.txtSeizoubi1.Size = New System.Drawing.Size(82, 20)
        Me.txtSeizoubi1.TabIndex = 31
        Me.txtSeizoubi1.Text = "20031204"
        Me.txtSeizoubi1.ZenkakuOnly = False
        '
        'lblSeizoubi2
        '
        Me.lblSeizoubi2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeizoubi2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeizoubi2.Location = New System.Drawing.Point(15, 36)
        Me.lblSeizoubi2.Name = "lblSeizoubi2"
        Me.lblSeizoubi2.Size = New System.Drawing.Size(82, 19)
        Me.lblSeizoubi2.TabIndex = 11
        Me.lblSeizoubi2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numBandor6
        '
        Me.numBandor6.AutoSize = False
        Me.numBandor6.DecimalPlace = 2
        Me.numBandor6.FormatText = "#,###.##"
        Me.numBandor6.HighlightText = True
        Me.numBandor6.Location = New System.Drawing.Point(337, 287)
        Me.numBandor6.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numBandor6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBandor6.Name = "numBandor6"
        Me.numBandor6.ReadOnly = True
        Me.numBandor6.Size = New System.Drawing.Size(100, 20)
        Me.numBandor6.TabIndex = 133
        Me.numBandor6.TabStop = False
        Me.numBandor6.Text = "99"
        Me.numBandor6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBandor6.ValueText = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.AutoSize = False
        Me.numTanisu6.DecimalPlace = 2
        Me.numTanisu6.FormatText = "#,###.##"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(705, 267)
        Me.numTanisu6.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu6.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.ReadOnly = True
        Me.numTanisu6.Size = New System.Drawing.Size(82, 20)
        Me.numTanisu6.TabIndex = 128
        Me.numTanisu6.TabStop = False
        Me.numTanisu6.Text = "99,999"
        Me.numTanisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu6.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtShoCD6
        '
        Me.txtShoCD6.AllowLower = False
        Me.txtShoCD6.AllowNumber = False
        Me.txtShoCD6.AllowUpper = False
        Me.txtShoCD6.AutoSize = False
        Me.txtShoCD6.HankakuOnly = False
        Me.txtShoCD6.HighlightText = True
        Me.txtShoCD6.Location = New System.Drawing.Point(337, 267)
        Me.txtShoCD6.MaxLength = 100
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.ReadOnly = True
        Me.txtShoCD6.Size = New System.Drawing.Size(100, 20)
        Me.txtShoCD6.TabIndex = 123
        Me.txtShoCD6.TabStop = False
        Me.txtShoCD6.Text = "XXXXXXXX"
        Me.txtShoCD6.ZenkakuOnly = False
        '
        'txtNaibuCD6
        '
        Me.txtNaibuCD6.AllowLower = False
        Me.txtNaibuCD6.AllowNumber = False
        Me.txtNaibuCD6.AllowUpper = False
        Me.txtNaibuCD6.AutoSize = False
        Me.txtNaibuCD6.HankakuOnly = False
        Me.txtNaibuCD6.HighlightText = True
        Me.txtNaibuCD6.Location = New System.Drawing.Point(227, 267)
        Me.txtNaibuCD6.MaxLength = 100
        Me.txtNaibuCD6.Name = "txtNaibuCD6"
        Me.txtNaibuCD6.ReadOnly = True
        Me.txtNaibuCD6.Size = New System.Drawing.Size(110, 20)
        Me.txtNaibuCD6.TabIndex = 122
        Me.txtNaibuCD6.TabStop = False
        Me.txtNaibuCD6.Text = "XXXXXXXXXXXXX"
        Me.txtNaibuCD6.ZenkakuOnly = False
        '
        'btnSeizoubi6
        '
        Me.btnSeizoubi6.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi6.Font = New System.Drawing.Font("MS UI Gothic", 7.5!)
        Me.btnSeizoubi6.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi6.Location = New System.Drawing.Point(15, 267)
        Me.btnSeizoubi6.Name = "btnSeizoubi6"
        Me.btnSeizoubi6.Size = New System.Drawing.Size(82, 20)
        Me.btnSeizoubi6.TabIndex = 120
        Me.btnSeizoubi6.Text = "製造日(複数行)"
        '
        'numFreeB6
        '
        Me.numFreeB6.AutoSize = False
        Me.numFreeB6.DecimalPlace = 2
        Me.numFreeB6.FormatText = "#,###.##"
        Me.numFreeB6.HighlightText = True
        Me.numFreeB6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeB6.Location = New System.Drawing.Point(881, 287)
        Me.numFreeB6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeB6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeB6.Name = "numFreeB6"
        Me.numFreeB6.ReadOnly = True
        Me.numFreeB6.Size = New System.Drawing.Size(61, 20)
        Me.numFreeB6.TabIndex = 139
        Me.numFreeB6.TabStop = False
        Me.numFreeB6.Text = ""
        Me.numFreeB6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo6
        '
        Me.numSuryo6.AutoSize = False
        Me.numSuryo6.DecimalPlace = 2
        Me.numSuryo6.FormatText = "#,###.##"
        Me.numSuryo6.HighlightText = True
        Me.numSuryo6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo6.Location = New System.Drawing.Point(705, 287)
        Me.numSuryo6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryo6.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryo6.Name = "numSuryo6"
        Me.numSuryo6.ReadOnly = True
        Me.numSuryo6.Size = New System.Drawing.Size(82, 20)
        Me.numSuryo6.TabIndex = 137
        Me.numSuryo6.TabStop = False
        Me.numSuryo6.Text = "999,999,999.99"
        Me.numSuryo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo6.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numSuryoBF6
        '
        Me.numSuryoBF6.AutoSize = False
        Me.numSuryoBF6.DecimalPlace = 2
        Me.numSuryoBF6.FormatText = "#,###.##"
        Me.numSuryoBF6.HighlightText = True
        Me.numSuryoBF6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF6.Location = New System.Drawing.Point(517, 287)
        Me.numSuryoBF6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF6.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF6.Name = "numSuryoBF6"
        Me.numSuryoBF6.ReadOnly = True
        Me.numSuryoBF6.Size = New System.Drawing.Size(94, 20)
        Me.numSuryoBF6.TabIndex = 135
        Me.numSuryoBF6.TabStop = False
        Me.numSuryoBF6.Text = "999,999,999.99"
        Me.numSuryoBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF6.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numIrisu6
        '
        Me.numIrisu6.AutoSize = False
        Me.numIrisu6.DecimalPlace = 2
        Me.numIrisu6.FormatText = "#,###.##"
        Me.numIrisu6.HighlightText = True
        Me.numIrisu6.Location = New System.Drawing.Point(438, 267)
        Me.numIrisu6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.ReadOnly = True
        Me.numIrisu6.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu6.TabIndex = 124
        Me.numIrisu6.TabStop = False
        Me.numIrisu6.Text = "9,999"
        Me.numIrisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu6.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numGenkin6
        '
        Me.numGenkin6.AutoSize = False
        Me.numGenkin6.DecimalPlace = 0
        Me.numGenkin6.FormatText = "#,###.##"
        Me.numGenkin6.HighlightText = True
        Me.numGenkin6.Location = New System.Drawing.Point(787, 287)
        Me.numGenkin6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkin6.Name = "numGenkin6"
        Me.numGenkin6.ReadOnly = True
        Me.numGenkin6.Size = New System.Drawing.Size(94, 20)
        Me.numGenkin6.TabIndex = 138
        Me.numGenkin6.TabStop = False
        Me.numGenkin6.Text = "9,999,999,999"
        Me.numGenkin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin6.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinBF6
        '
        Me.numGenkinBF6.AutoSize = False
        Me.numGenkinBF6.DecimalPlace = 0
        Me.numGenkinBF6.FormatText = "#,###.##"
        Me.numGenkinBF6.HighlightText = True
        Me.numGenkinBF6.Location = New System.Drawing.Point(611, 287)
        Me.numGenkinBF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinBF6.Name = "numGenkinBF6"
        Me.numGenkinBF6.ReadOnly = True
        Me.numGenkinBF6.Size = New System.Drawing.Size(94, 20)
        Me.numGenkinBF6.TabIndex = 136
        Me.numGenkinBF6.TabStop = False
        Me.numGenkinBF6.Text = "9,999,999,999"
        Me.numGenkinBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF6.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numFreeA6
        '
        Me.numFreeA6.AutoSize = False
        Me.numFreeA6.DecimalPlace = 2
        Me.numFreeA6.FormatText = "#,###.##"
        Me.numFreeA6.HighlightText = True
        Me.numFreeA6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeA6.Location = New System.Drawing.Point(881, 267)
        Me.numFreeA6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeA6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeA6.Name = "numFreeA6"
        Me.numFreeA6.ReadOnly = True
        Me.numFreeA6.Size = New System.Drawing.Size(61, 20)
        Me.numFreeA6.TabIndex = 130
        Me.numFreeA6.TabStop = False
        Me.numFreeA6.Text = ""
        Me.numFreeA6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeA6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan6
        '
        Me.numGentan6.AutoSize = False
        Me.numGentan6.DecimalPlace = 2
        Me.numGentan6.FormatText = "#,###.##"
        Me.numGentan6.HighlightText = True
        Me.numGentan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan6.Location = New System.Drawing.Point(611, 267)
        Me.numGentan6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.ReadOnly = True
        Me.numGentan6.Size = New System.Drawing.Size(94, 20)
        Me.numGentan6.TabIndex = 127
        Me.numGentan6.TabStop = False
        Me.numGentan6.Text = "123,456,789.12"
        Me.numGentan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan6.ValueText = New Decimal(New Integer() {-539222976, 2, 0, 131072})
        '
        'numTanisuBF6
        '
        Me.numTanisuBF6.AutoSize = False
        Me.numTanisuBF6.DecimalPlace = 2
        Me.numTanisuBF6.FormatText = "#,###.##"
        Me.numTanisuBF6.HighlightText = True
        Me.numTanisuBF6.Location = New System.Drawing.Point(517, 267)
        Me.numTanisuBF6.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF6.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisuBF6.Name = "numTanisuBF6"
        Me.numTanisuBF6.ReadOnly = True
        Me.numTanisuBF6.Size = New System.Drawing.Size(94, 20)
        Me.numTanisuBF6.TabIndex = 126
        Me.numTanisuBF6.TabStop = False
        Me.numTanisuBF6.Text = ""
        Me.numTanisuBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine6
        '
        Me.txtLine6.AllowLower = False
        Me.txtLine6.AllowNumber = False
        Me.txtLine6.AllowUpper = False
        Me.txtLine6.AutoSize = False
        Me.txtLine6.HankakuOnly = False
        Me.txtLine6.HighlightText = True
        Me.txtLine6.Location = New System.Drawing.Point(498, 267)
        Me.txtLine6.MaxLength = 2
        Me.txtLine6.Name = "txtLine6"
        Me.txtLine6.ReadOnly = True
        Me.txtLine6.Size = New System.Drawing.Size(19, 40)
        Me.txtLine6.TabIndex = 125
        Me.txtLine6.TabStop = False
        Me.txtLine6.Text = "6"
        Me.txtLine6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine6.ZenkakuOnly = False
        '
        'txtTani6
        '
        Me.txtTani6.AllowLower = False
        Me.txtTani6.AllowNumber = False
        Me.txtTani6.AllowUpper = False
        Me.txtTani6.AutoSize = False
        Me.txtTani6.HankakuOnly = False
        Me.txtTani6.HighlightText = True
        Me.txtTani6.Location = New System.Drawing.Point(438, 287)
        Me.txtTani6.MaxLength = 10
        Me.txtTani6.Name = "txtTani6"
        Me.txtTani6.ReadOnly = True
        Me.txtTani6.Size = New System.Drawing.Size(60, 20)
        Me.txtTani6.TabIndex = 134
        Me.txtTani6.TabStop = False
        Me.txtTani6.Text = "1：ＮＮＮ"
        Me.txtTani6.ZenkakuOnly = False
        '
        'txtShoNM6
        '
        Me.txtShoNM6.AllowLower = False
        Me.txtShoNM6.AllowNumber = False
        Me.txtShoNM6.AllowUpper = False
        Me.txtShoNM6.AutoSize = False
        Me.txtShoNM6.HankakuOnly = False
        Me.txtShoNM6.HighlightText = True
        Me.txtShoNM6.Location = New System.Drawing.Point(97, 287)
        Me.txtShoNM6.MaxLength = 100
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.ReadOnly = True
        Me.txtShoNM6.Size = New System.Drawing.Size(240, 20)
        Me.txtShoNM6.TabIndex = 132
        Me.txtShoNM6.TabStop = False
        Me.txtShoNM6.Text = "XXXXXXXXXXXXXXXXXXXXXXXXX"
        Me.txtShoNM6.ZenkakuOnly = False
        '
        'numBandor5
        '
        Me.numBandor5.AutoSize = False
        Me.numBandor5.DecimalPlace = 2
        Me.numBandor5.FormatText = "#,###.##"
        Me.numBandor5.HighlightText = True
        Me.numBandor5.Location = New System.Drawing.Point(337, 245)
        Me.numBandor5.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numBandor5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBandor5.Name = "numBandor5"
        Me.numBandor5.ReadOnly = True
        Me.numBandor5.Size = New System.Drawing.Size(100, 20)
        Me.numBandor5.TabIndex = 113
        Me.numBandor5.TabStop = False
        Me.numBandor5.Text = "99"
        Me.numBandor5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBandor5.ValueText = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'numTanisu5
        '
        Me.numTanisu5.AutoSize = False
        Me.numTanisu5.DecimalPlace = 2
        Me.numTanisu5.FormatText = "#,###.##"
        Me.numTanisu5.HighlightText = True
        Me.numTanisu5.Location = New System.Drawing.Point(705, 225)
        Me.numTanisu5.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu5.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.ReadOnly = True
        Me.numTanisu5.Size = New System.Drawing.Size(82, 20)
        Me.numTanisu5.TabIndex = 108
        Me.numTanisu5.TabStop = False
        Me.numTanisu5.Text = "99,999"
        Me.numTanisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu5.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtShoCD5
        '
        Me.txtShoCD5.AllowLower = False
        Me.txtShoCD5.AllowNumber = False
        Me.txtShoCD5.AllowUpper = False
        Me.txtShoCD5.AutoSize = False
        Me.txtShoCD5.HankakuOnly = False
        Me.txtShoCD5.HighlightText = True
        Me.txtShoCD5.Location = New System.Drawing.Point(337, 225)
        Me.txtShoCD5.MaxLength = 100
        Me.txtShoCD5.Name = "txtShoCD5"
        Me.txtShoCD5.ReadOnly = True
        Me.txtShoCD5.Size = New System.Drawing.Size(100, 20)
        Me.txtShoCD5.TabIndex = 103
        Me.txtShoCD5.TabStop = False
        Me.txtShoCD5.Text = "XXXXXXXX"
        Me.txtShoCD5.ZenkakuOnly = False
        '
        'txtNaibuCD5
        '
        Me.txtNaibuCD5.AllowLower = False
        Me.txtNaibuCD5.AllowNumber = False
        Me.txtNaibuCD5.AllowUpper = False
        Me.txtNaibuCD5.AutoSize = False
        Me.txtNaibuCD5.HankakuOnly = False
        Me.txtNaibuCD5.HighlightText = True
        Me.txtNaibuCD5.Location = New System.Drawing.Point(227, 225)
        Me.txtNaibuCD5.MaxLength = 100
        Me.txtNaibuCD5.Name = "txtNaibuCD5"
        Me.txtNaibuCD5.ReadOnly = True
        Me.txtNaibuCD5.Size = New System.Drawing.Size(110, 20)
        Me.txtNaibuCD5.TabIndex = 102
        Me.txtNaibuCD5.TabStop = False
        Me.txtNaibuCD5.Text = "XXXXXXXXXXXXX"
        Me.txtNaibuCD5.ZenkakuOnly = False
        '
        'btnSeizoubi5
        '
        Me.btnSeizoubi5.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi5.Font = New System.Drawing.Font("MS UI Gothic", 7.5!)
        Me.btnSeizoubi5.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi5.Location = New System.Drawing.Point(15, 225)
        Me.btnSeizoubi5.Name = "btnSeizoubi5"
        Me.btnSeizoubi5.Size = New System.Drawing.Size(82, 20)
        Me.btnSeizoubi5.TabIndex = 100
        Me.btnSeizoubi5.Text = "製造日(複数行)"
        '
        'numFreeB5
        '
        Me.numFreeB5.AutoSize = False
        Me.numFreeB5.DecimalPlace = 2
        Me.numFreeB5.FormatText = "#,###.##"
        Me.numFreeB5.HighlightText = True
        Me.numFreeB5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeB5.Location = New System.Drawing.Point(881, 245)
        Me.numFreeB5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeB5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeB5.Name = "numFreeB5"
        Me.numFreeB5.ReadOnly = True
        Me.numFreeB5.Size = New System.Drawing.Size(61, 20)
        Me.numFreeB5.TabIndex = 119
        Me.numFreeB5.TabStop = False
        Me.numFreeB5.Text = ""
        Me.numFreeB5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo5
        '
        Me.numSuryo5.AutoSize = False
        Me.numSuryo5.DecimalPlace = 2
        Me.numSuryo5.FormatText = "#,###.##"
        Me.numSuryo5.HighlightText = True
        Me.numSuryo5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo5.Location = New System.Drawing.Point(705, 245)
        Me.numSuryo5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryo5.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryo5.Name = "numSuryo5"
        Me.numSuryo5.ReadOnly = True
        Me.numSuryo5.Size = New System.Drawing.Size(82, 20)
        Me.numSuryo5.TabIndex = 117
        Me.numSuryo5.TabStop = False
        Me.numSuryo5.Text = "999,999,999.99"
        Me.numSuryo5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo5.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numSuryoBF5
        '
        Me.numSuryoBF5.AutoSize = False
        Me.numSuryoBF5.DecimalPlace = 2
        Me.numSuryoBF5.FormatText = "#,###.##"
        Me.numSuryoBF5.HighlightText = True
        Me.numSuryoBF5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF5.Location = New System.Drawing.Point(517, 245)
        Me.numSuryoBF5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF5.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF5.Name = "numSuryoBF5"
        Me.numSuryoBF5.ReadOnly = True
        Me.numSuryoBF5.Size = New System.Drawing.Size(94, 20)
        Me.numSuryoBF5.TabIndex = 115
        Me.numSuryoBF5.TabStop = False
        Me.numSuryoBF5.Text = "999,999,999.99"
        Me.numSuryoBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF5.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numIrisu5
        '
        Me.numIrisu5.AutoSize = False
        Me.numIrisu5.DecimalPlace = 2
        Me.numIrisu5.FormatText = "#,###.##"
        Me.numIrisu5.HighlightText = True
        Me.numIrisu5.Location = New System.Drawing.Point(438, 225)
        Me.numIrisu5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.ReadOnly = True
        Me.numIrisu5.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu5.TabIndex = 104
        Me.numIrisu5.TabStop = False
        Me.numIrisu5.Text = "9,999"
        Me.numIrisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu5.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numGenkin5
        '
        Me.numGenkin5.AutoSize = False
        Me.numGenkin5.DecimalPlace = 0
        Me.numGenkin5.FormatText = "#,###.##"
        Me.numGenkin5.HighlightText = True
        Me.numGenkin5.Location = New System.Drawing.Point(787, 245)
        Me.numGenkin5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkin5.Name = "numGenkin5"
        Me.numGenkin5.ReadOnly = True
        Me.numGenkin5.Size = New System.Drawing.Size(94, 20)
        Me.numGenkin5.TabIndex = 118
        Me.numGenkin5.TabStop = False
        Me.numGenkin5.Text = "9,999,999,999"
        Me.numGenkin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin5.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinBF5
        '
        Me.numGenkinBF5.AutoSize = False
        Me.numGenkinBF5.DecimalPlace = 0
        Me.numGenkinBF5.FormatText = "#,###.##"
        Me.numGenkinBF5.HighlightText = True
        Me.numGenkinBF5.Location = New System.Drawing.Point(611, 245)
        Me.numGenkinBF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinBF5.Name = "numGenkinBF5"
        Me.numGenkinBF5.ReadOnly = True
        Me.numGenkinBF5.Size = New System.Drawing.Size(94, 20)
        Me.numGenkinBF5.TabIndex = 116
        Me.numGenkinBF5.TabStop = False
        Me.numGenkinBF5.Text = "9,999,999,999"
        Me.numGenkinBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF5.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numFreeA5
        '
        Me.numFreeA5.AutoSize = False
        Me.numFreeA5.DecimalPlace = 2
        Me.numFreeA5.FormatText = "#,###.##"
        Me.numFreeA5.HighlightText = True
        Me.numFreeA5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeA5.Location = New System.Drawing.Point(881, 225)
        Me.numFreeA5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeA5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeA5.Name = "numFreeA5"
        Me.numFreeA5.ReadOnly = True
        Me.numFreeA5.Size = New System.Drawing.Size(61, 20)
        Me.numFreeA5.TabIndex = 110
        Me.numFreeA5.TabStop = False
        Me.numFreeA5.Text = ""
        Me.numFreeA5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeA5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan5
        '
        Me.numGentan5.AutoSize = False
        Me.numGentan5.DecimalPlace = 2
        Me.numGentan5.FormatText = "#,###.##"
        Me.numGentan5.HighlightText = True
        Me.numGentan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan5.Location = New System.Drawing.Point(611, 225)
        Me.numGentan5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.ReadOnly = True
        Me.numGentan5.Size = New System.Drawing.Size(94, 20)
        Me.numGentan5.TabIndex = 107
        Me.numGentan5.TabStop = False
        Me.numGentan5.Text = "123,456,789.12"
        Me.numGentan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan5.ValueText = New Decimal(New Integer() {-539222976, 2, 0, 131072})
        '
        'numTanisuBF5
        '
        Me.numTanisuBF5.AutoSize = False
        Me.numTanisuBF5.DecimalPlace = 2
        Me.numTanisuBF5.FormatText = "#,###.##"
        Me.numTanisuBF5.HighlightText = True
        Me.numTanisuBF5.Location = New System.Drawing.Point(517, 225)
        Me.numTanisuBF5.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF5.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisuBF5.Name = "numTanisuBF5"
        Me.numTanisuBF5.ReadOnly = True
        Me.numTanisuBF5.Size = New System.Drawing.Size(94, 20)
        Me.numTanisuBF5.TabIndex = 106
        Me.numTanisuBF5.TabStop = False
        Me.numTanisuBF5.Text = ""
        Me.numTanisuBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine5
        '
        Me.txtLine5.AllowLower = False
        Me.txtLine5.AllowNumber = False
        Me.txtLine5.AllowUpper = False
        Me.txtLine5.AutoSize = False
        Me.txtLine5.HankakuOnly = False
        Me.txtLine5.HighlightText = True
        Me.txtLine5.Location = New System.Drawing.Point(498, 225)
        Me.txtLine5.MaxLength = 2
        Me.txtLine5.Name = "txtLine5"
        Me.txtLine5.ReadOnly = True
        Me.txtLine5.Size = New System.Drawing.Size(19, 40)
        Me.txtLine5.TabIndex = 105
        Me.txtLine5.TabStop = False
        Me.txtLine5.Text = "5"
        Me.txtLine5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine5.ZenkakuOnly = False
        '
        'txtTani5
        '
        Me.txtTani5.AllowLower = False
        Me.txtTani5.AllowNumber = False
        Me.txtTani5.AllowUpper = False
        Me.txtTani5.AutoSize = False
        Me.txtTani5.HankakuOnly = False
        Me.txtTani5.HighlightText = True
        Me.txtTani5.Location = New System.Drawing.Point(438, 245)
        Me.txtTani5.MaxLength = 10
        Me.txtTani5.Name = "txtTani5"
        Me.txtTani5.ReadOnly = True
        Me.txtTani5.Size = New System.Drawing.Size(60, 20)
        Me.txtTani5.TabIndex = 114
        Me.txtTani5.TabStop = False
        Me.txtTani5.Text = "1：ＮＮＮ"
        Me.txtTani5.ZenkakuOnly = False
        '
        'txtShoNM5
        '
        Me.txtShoNM5.AllowLower = False
        Me.txtShoNM5.AllowNumber = False
        Me.txtShoNM5.AllowUpper = False
        Me.txtShoNM5.AutoSize = False
        Me.txtShoNM5.HankakuOnly = False
        Me.txtShoNM5.HighlightText = True
        Me.txtShoNM5.Location = New System.Drawing.Point(97, 245)
        Me.txtShoNM5.MaxLength = 100
        Me.txtShoNM5.Name = "txtShoNM5"
        Me.txtShoNM5.ReadOnly = True
        Me.txtShoNM5.Size = New System.Drawing.Size(240, 20)
        Me.txtShoNM5.TabIndex = 112
        Me.txtShoNM5.TabStop = False
        Me.txtShoNM5.Text = "XXXXXXXXXXXXXXXXXXXXXXXXX"
        Me.txtShoNM5.ZenkakuOnly = False
        '
        'numBandor4
        '
        Me.numBandor4.AutoSize = False
        Me.numBandor4.DecimalPlace = 2
        Me.numBandor4.FormatText = "#,###.##"
        Me.numBandor4.HighlightText = True
        Me.numBandor4.Location = New System.Drawing.Point(337, 203)
        Me.numBandor4.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numBandor4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBandor4.Name = "numBandor4"
        Me.numBandor4.ReadOnly = True
        Me.numBandor4.Size = New System.Drawing.Size(100, 20)
        Me.numBandor4.TabIndex = 93
        Me.numBandor4.TabStop = False
        Me.numBandor4.Text = "99"
        Me.numBandor4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBandor4.ValueText = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.AutoSize = False
        Me.numTanisu4.DecimalPlace = 2
        Me.numTanisu4.FormatText = "#,###.##"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(705, 183)
        Me.numTanisu4.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu4.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.ReadOnly = True
        Me.numTanisu4.Size = New System.Drawing.Size(82, 20)
        Me.numTanisu4.TabIndex = 88
        Me.numTanisu4.TabStop = False
        Me.numTanisu4.Text = "99,999"
        Me.numTanisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu4.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtShoCD4
        '
        Me.txtShoCD4.AllowLower = False
        Me.txtShoCD4.AllowNumber = False
        Me.txtShoCD4.AllowUpper = False
        Me.txtShoCD4.AutoSize = False
        Me.txtShoCD4.HankakuOnly = False
        Me.txtShoCD4.HighlightText = True
        Me.txtShoCD4.Location = New System.Drawing.Point(337, 183)
        Me.txtShoCD4.MaxLength = 100
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.ReadOnly = True
        Me.txtShoCD4.Size = New System.Drawing.Size(100, 20)
        Me.txtShoCD4.TabIndex = 83
        Me.txtShoCD4.TabStop = False
        Me.txtShoCD4.Text = "XXXXXXXX"
        Me.txtShoCD4.ZenkakuOnly = False
        '
        'txtNaibuCD4
        '
        Me.txtNaibuCD4.AllowLower = False
        Me.txtNaibuCD4.AllowNumber = False
        Me.txtNaibuCD4.AllowUpper = False
        Me.txtNaibuCD4.AutoSize = False
        Me.txtNaibuCD4.HankakuOnly = False
        Me.txtNaibuCD4.HighlightText = True
        Me.txtNaibuCD4.Location = New System.Drawing.Point(227, 183)
        Me.txtNaibuCD4.MaxLength = 100
        Me.txtNaibuCD4.Name = "txtNaibuCD4"
        Me.txtNaibuCD4.ReadOnly = True
        Me.txtNaibuCD4.Size = New System.Drawing.Size(110, 20)
        Me.txtNaibuCD4.TabIndex = 82
        Me.txtNaibuCD4.TabStop = False
        Me.txtNaibuCD4.Text = "XXXXXXXXXXXXX"
        Me.txtNaibuCD4.ZenkakuOnly = False
        '
        'btnSeizoubi4
        '
        Me.btnSeizoubi4.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi4.Font = New System.Drawing.Font("MS UI Gothic", 7.5!)
        Me.btnSeizoubi4.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi4.Location = New System.Drawing.Point(15, 183)
        Me.btnSeizoubi4.Name = "btnSeizoubi4"
        Me.btnSeizoubi4.Size = New System.Drawing.Size(82, 20)
        Me.btnSeizoubi4.TabIndex = 80
        Me.btnSeizoubi4.Text = "製造日(複数行)"
        '
        'numFreeB4
        '
        Me.numFreeB4.AutoSize = False
        Me.numFreeB4.DecimalPlace = 2
        Me.numFreeB4.FormatText = "#,###.##"
        Me.numFreeB4.HighlightText = True
        Me.numFreeB4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeB4.Location = New System.Drawing.Point(881, 203)
        Me.numFreeB4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeB4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeB4.Name = "numFreeB4"
        Me.numFreeB4.ReadOnly = True
        Me.numFreeB4.Size = New System.Drawing.Size(61, 20)
        Me.numFreeB4.TabIndex = 99
        Me.numFreeB4.TabStop = False
        Me.numFreeB4.Text = ""
        Me.numFreeB4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo4
        '
        Me.numSuryo4.AutoSize = False
        Me.numSuryo4.DecimalPlace = 2
        Me.numSuryo4.FormatText = "#,###.##"
        Me.numSuryo4.HighlightText = True
        Me.numSuryo4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo4.Location = New System.Drawing.Point(705, 203)
        Me.numSuryo4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryo4.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryo4.Name = "numSuryo4"
        Me.numSuryo4.ReadOnly = True
        Me.numSuryo4.Size = New System.Drawing.Size(82, 20)
        Me.numSuryo4.TabIndex = 97
        Me.numSuryo4.TabStop = False
        Me.numSuryo4.Text = "999,999,999.99"
        Me.numSuryo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo4.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numSuryoBF4
        '
        Me.numSuryoBF4.AutoSize = False
        Me.numSuryoBF4.DecimalPlace = 2
        Me.numSuryoBF4.FormatText = "#,###.##"
        Me.numSuryoBF4.HighlightText = True
        Me.numSuryoBF4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF4.Location = New System.Drawing.Point(517, 203)
        Me.numSuryoBF4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF4.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF4.Name = "numSuryoBF4"
        Me.numSuryoBF4.ReadOnly = True
        Me.numSuryoBF4.Size = New System.Drawing.Size(94, 20)
        Me.numSuryoBF4.TabIndex = 95
        Me.numSuryoBF4.TabStop = False
        Me.numSuryoBF4.Text = "999,999,999.99"
        Me.numSuryoBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF4.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numIrisu4
        '
        Me.numIrisu4.AutoSize = False
        Me.numIrisu4.DecimalPlace = 2
        Me.numIrisu4.FormatText = "#,###.##"
        Me.numIrisu4.HighlightText = True
        Me.numIrisu4.Location = New System.Drawing.Point(438, 183)
        Me.numIrisu4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.ReadOnly = True
        Me.numIrisu4.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu4.TabIndex = 84
        Me.numIrisu4.TabStop = False
        Me.numIrisu4.Text = "9,999"
        Me.numIrisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu4.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numGenkin4
        '
        Me.numGenkin4.AutoSize = False
        Me.numGenkin4.DecimalPlace = 0
        Me.numGenkin4.FormatText = "#,###.##"
        Me.numGenkin4.HighlightText = True
        Me.numGenkin4.Location = New System.Drawing.Point(787, 203)
        Me.numGenkin4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkin4.Name = "numGenkin4"
        Me.numGenkin4.ReadOnly = True
        Me.numGenkin4.Size = New System.Drawing.Size(94, 20)
        Me.numGenkin4.TabIndex = 98
        Me.numGenkin4.TabStop = False
        Me.numGenkin4.Text = "9,999,999,999"
        Me.numGenkin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin4.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinBF4
        '
        Me.numGenkinBF4.AutoSize = False
        Me.numGenkinBF4.DecimalPlace = 0
        Me.numGenkinBF4.FormatText = "#,###.##"
        Me.numGenkinBF4.HighlightText = True
        Me.numGenkinBF4.Location = New System.Drawing.Point(611, 203)
        Me.numGenkinBF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinBF4.Name = "numGenkinBF4"
        Me.numGenkinBF4.ReadOnly = True
        Me.numGenkinBF4.Size = New System.Drawing.Size(94, 20)
        Me.numGenkinBF4.TabIndex = 96
        Me.numGenkinBF4.TabStop = False
        Me.numGenkinBF4.Text = "9,999,999,999"
        Me.numGenkinBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF4.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numFreeA4
        '
        Me.numFreeA4.AutoSize = False
        Me.numFreeA4.DecimalPlace = 2
        Me.numFreeA4.FormatText = "#,###.##"
        Me.numFreeA4.HighlightText = True
        Me.numFreeA4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeA4.Location = New System.Drawing.Point(881, 183)
        Me.numFreeA4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeA4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeA4.Name = "numFreeA4"
        Me.numFreeA4.ReadOnly = True
        Me.numFreeA4.Size = New System.Drawing.Size(61, 20)
        Me.numFreeA4.TabIndex = 90
        Me.numFreeA4.TabStop = False
        Me.numFreeA4.Text = ""
        Me.numFreeA4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeA4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan4
        '
        Me.numGentan4.AutoSize = False
        Me.numGentan4.DecimalPlace = 2
        Me.numGentan4.FormatText = "#,###.##"
        Me.numGentan4.HighlightText = True
        Me.numGentan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan4.Location = New System.Drawing.Point(611, 183)
        Me.numGentan4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.ReadOnly = True
        Me.numGentan4.Size = New System.Drawing.Size(94, 20)
        Me.numGentan4.TabIndex = 87
        Me.numGentan4.TabStop = False
        Me.numGentan4.Text = "123,456,789.12"
        Me.numGentan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan4.ValueText = New Decimal(New Integer() {-539222976, 2, 0, 131072})
        '
        'numTanisuBF4
        '
        Me.numTanisuBF4.AutoSize = False
        Me.numTanisuBF4.DecimalPlace = 2
        Me.numTanisuBF4.FormatText = "#,###.##"
        Me.numTanisuBF4.HighlightText = True
        Me.numTanisuBF4.Location = New System.Drawing.Point(517, 183)
        Me.numTanisuBF4.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF4.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisuBF4.Name = "numTanisuBF4"
        Me.numTanisuBF4.ReadOnly = True
        Me.numTanisuBF4.Size = New System.Drawing.Size(94, 20)
        Me.numTanisuBF4.TabIndex = 86
        Me.numTanisuBF4.TabStop = False
        Me.numTanisuBF4.Text = ""
        Me.numTanisuBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine4
        '
        Me.txtLine4.AllowLower = False
        Me.txtLine4.AllowNumber = False
        Me.txtLine4.AllowUpper = False
        Me.txtLine4.AutoSize = False
        Me.txtLine4.HankakuOnly = False
        Me.txtLine4.HighlightText = True
        Me.txtLine4.Location = New System.Drawing.Point(498, 183)
        Me.txtLine4.MaxLength = 2
        Me.txtLine4.Name = "txtLine4"
        Me.txtLine4.ReadOnly = True
        Me.txtLine4.Size = New System.Drawing.Size(19, 40)
        Me.txtLine4.TabIndex = 85
        Me.txtLine4.TabStop = False
        Me.txtLine4.Text = "4"
        Me.txtLine4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine4.ZenkakuOnly = False
        '
        'txtTani4
        '
        Me.txtTani4.AllowLower = False
        Me.txtTani4.AllowNumber = False
        Me.txtTani4.AllowUpper = False
        Me.txtTani4.AutoSize = False
        Me.txtTani4.HankakuOnly = False
        Me.txtTani4.HighlightText = True
        Me.txtTani4.Location = New System.Drawing.Point(438, 203)
        Me.txtTani4.MaxLength = 10
        Me.txtTani4.Name = "txtTani4"
        Me.txtTani4.ReadOnly = True
        Me.txtTani4.Size = New System.Drawing.Size(60, 20)
        Me.txtTani4.TabIndex = 94
        Me.txtTani4.TabStop = False
        Me.txtTani4.Text = "1：ＮＮＮ"
        Me.txtTani4.ZenkakuOnly = False
        '
        'txtShoNM4
        '
        Me.txtShoNM4.AllowLower = False
        Me.txtShoNM4.AllowNumber = False
        Me.txtShoNM4.AllowUpper = False
        Me.txtShoNM4.AutoSize = False
        Me.txtShoNM4.HankakuOnly = False
        Me.txtShoNM4.HighlightText = True
        Me.txtShoNM4.Location = New System.Drawing.Point(97, 203)
        Me.txtShoNM4.MaxLength = 100
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.ReadOnly = True
        Me.txtShoNM4.Size = New System.Drawing.Size(240, 20)
        Me.txtShoNM4.TabIndex = 92
        Me.txtShoNM4.TabStop = False
        Me.txtShoNM4.Text = "XXXXXXXXXXXXXXXXXXXXXXXXX"
        Me.txtShoNM4.ZenkakuOnly = False
        '
        'numBandor3
        '
        Me.numBandor3.AutoSize = False
        Me.numBandor3.DecimalPlace = 2
        Me.numBandor3.FormatText = "#,###.##"
        Me.numBandor3.HighlightText = True
        Me.numBandor3.Location = New System.Drawing.Point(337, 161)
        Me.numBandor3.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numBandor3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBandor3.Name = "numBandor3"
        Me.numBandor3.ReadOnly = True
        Me.numBandor3.Size = New System.Drawing.Size(100, 20)
        Me.numBandor3.TabIndex = 73
        Me.numBandor3.TabStop = False
        Me.numBandor3.Text = "99"
        Me.numBandor3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBandor3.ValueText = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.AutoSize = False
        Me.numTanisu3.DecimalPlace = 2
        Me.numTanisu3.FormatText = "#,###.##"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(705, 141)
        Me.numTanisu3.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu3.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.ReadOnly = True
        Me.numTanisu3.Size = New System.Drawing.Size(82, 20)
        Me.numTanisu3.TabIndex = 68
        Me.numTanisu3.TabStop = False
        Me.numTanisu3.Text = "99,999"
        Me.numTanisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu3.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtShoCD3
        '
        Me.txtShoCD3.AllowLower = False
        Me.txtShoCD3.AllowNumber = False
        Me.txtShoCD3.AllowUpper = False
        Me.txtShoCD3.AutoSize = False
        Me.txtShoCD3.HankakuOnly = False
        Me.txtShoCD3.HighlightText = True
        Me.txtShoCD3.Location = New System.Drawing.Point(337, 141)
        Me.txtShoCD3.MaxLength = 100
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.ReadOnly = True
        Me.txtShoCD3.Size = New System.Drawing.Size(100, 20)
        Me.txtShoCD3.TabIndex = 63
        Me.txtShoCD3.TabStop = False
        Me.txtShoCD3.Text = "XXXXXXXX"
        Me.txtShoCD3.ZenkakuOnly = False
        '
        'txtNaibuCD3
        '
        Me.txtNaibuCD3.AllowLower = False
        Me.txtNaibuCD3.AllowNumber = False
        Me.txtNaibuCD3.AllowUpper = False
        Me.txtNaibuCD3.AutoSize = False
        Me.txtNaibuCD3.HankakuOnly = False
        Me.txtNaibuCD3.HighlightText = True
        Me.txtNaibuCD3.Location = New System.Drawing.Point(227, 141)
        Me.txtNaibuCD3.MaxLength = 100
        Me.txtNaibuCD3.Name = "txtNaibuCD3"
        Me.txtNaibuCD3.ReadOnly = True
        Me.txtNaibuCD3.Size = New System.Drawing.Size(110, 20)
        Me.txtNaibuCD3.TabIndex = 62
        Me.txtNaibuCD3.TabStop = False
        Me.txtNaibuCD3.Text = "XXXXXXXXXXXXX"
        Me.txtNaibuCD3.ZenkakuOnly = False
        '
        'btnSeizoubi3
        '
        Me.btnSeizoubi3.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi3.Font = New System.Drawing.Font("MS UI Gothic", 7.5!)
        Me.btnSeizoubi3.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi3.Location = New System.Drawing.Point(15, 141)
        Me.btnSeizoubi3.Name = "btnSeizoubi3"
        Me.btnSeizoubi3.Size = New System.Drawing.Size(82, 20)
        Me.btnSeizoubi3.TabIndex = 60
        Me.btnSeizoubi3.Text = "製造日(複数行)"
        '
        'numFreeB3
        '
        Me.numFreeB3.AutoSize = False
        Me.numFreeB3.DecimalPlace = 2
        Me.numFreeB3.FormatText = "#,###.##"
        Me.numFreeB3.HighlightText = True
        Me.numFreeB3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeB3.Location = New System.Drawing.Point(881, 161)
        Me.numFreeB3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeB3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeB3.Name = "numFreeB3"
        Me.numFreeB3.ReadOnly = True
        Me.numFreeB3.Size = New System.Drawing.Size(61, 20)
        Me.numFreeB3.TabIndex = 79
        Me.numFreeB3.TabStop = False
        Me.numFreeB3.Text = ""
        Me.numFreeB3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo3
        '
        Me.numSuryo3.AutoSize = False
        Me.numSuryo3.DecimalPlace = 2
        Me.numSuryo3.FormatText = "#,###.##"
        Me.numSuryo3.HighlightText = True
        Me.numSuryo3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo3.Location = New System.Drawing.Point(705, 161)
        Me.numSuryo3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryo3.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryo3.Name = "numSuryo3"
        Me.numSuryo3.ReadOnly = True
        Me.numSuryo3.Size = New System.Drawing.Size(82, 20)
        Me.numSuryo3.TabIndex = 77
        Me.numSuryo3.TabStop = False
        Me.numSuryo3.Text = "999,999,999.99"
        Me.numSuryo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo3.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numSuryoBF3
        '
        Me.numSuryoBF3.AutoSize = False
        Me.numSuryoBF3.DecimalPlace = 2
        Me.numSuryoBF3.FormatText = "#,###.##"
        Me.numSuryoBF3.HighlightText = True
        Me.numSuryoBF3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF3.Location = New System.Drawing.Point(517, 161)
        Me.numSuryoBF3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF3.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF3.Name = "numSuryoBF3"
        Me.numSuryoBF3.ReadOnly = True
        Me.numSuryoBF3.Size = New System.Drawing.Size(94, 20)
        Me.numSuryoBF3.TabIndex = 75
        Me.numSuryoBF3.TabStop = False
        Me.numSuryoBF3.Text = "999,999,999.99"
        Me.numSuryoBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF3.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numIrisu3
        '
        Me.numIrisu3.AutoSize = False
        Me.numIrisu3.DecimalPlace = 2
        Me.numIrisu3.FormatText = "#,###.##"
        Me.numIrisu3.HighlightText = True
        Me.numIrisu3.Location = New System.Drawing.Point(438, 141)
        Me.numIrisu3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.ReadOnly = True
        Me.numIrisu3.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu3.TabIndex = 64
        Me.numIrisu3.TabStop = False
        Me.numIrisu3.Text = "9,999"
        Me.numIrisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu3.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numGenkin3
        '
        Me.numGenkin3.AutoSize = False
        Me.numGenkin3.DecimalPlace = 0
        Me.numGenkin3.FormatText = "#,###.##"
        Me.numGenkin3.HighlightText = True
        Me.numGenkin3.Location = New System.Drawing.Point(787, 161)
        Me.numGenkin3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkin3.Name = "numGenkin3"
        Me.numGenkin3.ReadOnly = True
        Me.numGenkin3.Size = New System.Drawing.Size(94, 20)
        Me.numGenkin3.TabIndex = 78
        Me.numGenkin3.TabStop = False
        Me.numGenkin3.Text = "9,999,999,999"
        Me.numGenkin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin3.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinBF3
        '
        Me.numGenkinBF3.AutoSize = False
        Me.numGenkinBF3.DecimalPlace = 0
        Me.numGenkinBF3.FormatText = "#,###.##"
        Me.numGenkinBF3.HighlightText = True
        Me.numGenkinBF3.Location = New System.Drawing.Point(611, 161)
        Me.numGenkinBF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinBF3.Name = "numGenkinBF3"
        Me.numGenkinBF3.ReadOnly = True
        Me.numGenkinBF3.Size = New System.Drawing.Size(94, 20)
        Me.numGenkinBF3.TabIndex = 76
        Me.numGenkinBF3.TabStop = False
        Me.numGenkinBF3.Text = "9,999,999,999"
        Me.numGenkinBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF3.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numFreeA3
        '
        Me.numFreeA3.AutoSize = False
        Me.numFreeA3.DecimalPlace = 2
        Me.numFreeA3.FormatText = "#,###.##"
        Me.numFreeA3.HighlightText = True
        Me.numFreeA3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeA3.Location = New System.Drawing.Point(881, 141)
        Me.numFreeA3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeA3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeA3.Name = "numFreeA3"
        Me.numFreeA3.ReadOnly = True
        Me.numFreeA3.Size = New System.Drawing.Size(61, 20)
        Me.numFreeA3.TabIndex = 70
        Me.numFreeA3.TabStop = False
        Me.numFreeA3.Text = ""
        Me.numFreeA3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan3
        '
        Me.numGentan3.AutoSize = False
        Me.numGentan3.DecimalPlace = 2
        Me.numGentan3.FormatText = "#,###.##"
        Me.numGentan3.HighlightText = True
        Me.numGentan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan3.Location = New System.Drawing.Point(611, 141)
        Me.numGentan3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.ReadOnly = True
        Me.numGentan3.Size = New System.Drawing.Size(94, 20)
        Me.numGentan3.TabIndex = 67
        Me.numGentan3.TabStop = False
        Me.numGentan3.Text = "123,456,789.12"
        Me.numGentan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan3.ValueText = New Decimal(New Integer() {-539222976, 2, 0, 131072})
        '
        'numTanisuBF3
        '
        Me.numTanisuBF3.AutoSize = False
        Me.numTanisuBF3.DecimalPlace = 2
        Me.numTanisuBF3.FormatText = "#,###.##"
        Me.numTanisuBF3.HighlightText = True
        Me.numTanisuBF3.Location = New System.Drawing.Point(517, 141)
        Me.numTanisuBF3.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF3.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisuBF3.Name = "numTanisuBF3"
        Me.numTanisuBF3.ReadOnly = True
        Me.numTanisuBF3.Size = New System.Drawing.Size(94, 20)
        Me.numTanisuBF3.TabIndex = 66
        Me.numTanisuBF3.TabStop = False
        Me.numTanisuBF3.Text = ""
        Me.numTanisuBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine3
        '
        Me.txtLine3.AllowLower = False
        Me.txtLine3.AllowNumber = False
        Me.txtLine3.AllowUpper = False
        Me.txtLine3.AutoSize = False
        Me.txtLine3.HankakuOnly = False
        Me.txtLine3.HighlightText = True
        Me.txtLine3.Location = New System.Drawing.Point(498, 141)
        Me.txtLine3.MaxLength = 2
        Me.txtLine3.Name = "txtLine3"
        Me.txtLine3.ReadOnly = True
        Me.txtLine3.Size = New System.Drawing.Size(19, 40)
        Me.txtLine3.TabIndex = 65
        Me.txtLine3.TabStop = False
        Me.txtLine3.Text = "3"
        Me.txtLine3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine3.ZenkakuOnly = False
        '
        'txtTani3
        '
        Me.txtTani3.AllowLower = False
        Me.txtTani3.AllowNumber = False
        Me.txtTani3.AllowUpper = False
        Me.txtTani3.AutoSize = False
        Me.txtTani3.HankakuOnly = False
        Me.txtTani3.HighlightText = True
        Me.txtTani3.Location = New System.Drawing.Point(438, 161)
        Me.txtTani3.MaxLength = 10
        Me.txtTani3.Name = "txtTani3"
        Me.txtTani3.ReadOnly = True
        Me.txtTani3.Size = New System.Drawing.Size(60, 20)
        Me.txtTani3.TabIndex = 74
        Me.txtTani3.TabStop = False
        Me.txtTani3.Text = "1：ＮＮＮ"
        Me.txtTani3.ZenkakuOnly = False
        '
        'txtShoNM3
        '
        Me.txtShoNM3.AllowLower = False
        Me.txtShoNM3.AllowNumber = False
        Me.txtShoNM3.AllowUpper = False
        Me.txtShoNM3.AutoSize = False
        Me.txtShoNM3.HankakuOnly = False
        Me.txtShoNM3.HighlightText = True
        Me.txtShoNM3.Location = New System.Drawing.Point(97, 161)
        Me.txtShoNM3.MaxLength = 100
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.ReadOnly = True
        Me.txtShoNM3.Size = New System.Drawing.Size(240, 20)
        Me.txtShoNM3.TabIndex = 72
        Me.txtShoNM3.TabStop = False
        Me.txtShoNM3.Text = "XXXXXXXXXXXXXXXXXXXXXXXXX"
        Me.txtShoNM3.ZenkakuOnly = False
        '
        'numBandor2
        '
        Me.numBandor2.AutoSize = False
        Me.numBandor2.DecimalPlace = 2
        Me.numBandor2.FormatText = "#,###.##"
        Me.numBandor2.HighlightText = True
        Me.numBandor2.Location = New System.Drawing.Point(337, 119)
        Me.numBandor2.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numBandor2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBandor2.Name = "numBandor2"
        Me.numBandor2.ReadOnly = True
        Me.numBandor2.Size = New System.Drawing.Size(100, 20)
        Me.numBandor2.TabIndex = 53
        Me.numBandor2.TabStop = False
        Me.numBandor2.Text = "99"
        Me.numBandor2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBandor2.ValueText = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.AutoSize = False
        Me.numTanisu2.DecimalPlace = 2
        Me.numTanisu2.FormatText = "#,###.##"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(705, 99)
        Me.numTanisu2.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu2.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.ReadOnly = True
        Me.numTanisu2.Size = New System.Drawing.Size(82, 20)
        Me.numTanisu2.TabIndex = 48
        Me.numTanisu2.TabStop = False
        Me.numTanisu2.Text = "99,999"
        Me.numTanisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu2.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtShoCD2
        '
        Me.txtShoCD2.AllowLower = False
        Me.txtShoCD2.AllowNumber = False
        Me.txtShoCD2.AllowUpper = False
        Me.txtShoCD2.AutoSize = False
        Me.txtShoCD2.HankakuOnly = False
        Me.txtShoCD2.HighlightText = True
        Me.txtShoCD2.Location = New System.Drawing.Point(337, 99)
        Me.txtShoCD2.MaxLength = 100
        Me.txtShoCD2.Name = "txtShoCD2"
        Me.txtShoCD2.ReadOnly = True
        Me.txtShoCD2.Size = New System.Drawing.Size(100, 20)
        Me.txtShoCD2.TabIndex = 43
        Me.txtShoCD2.TabStop = False
        Me.txtShoCD2.Text = "XXXXXXXX"
        Me.txtShoCD2.ZenkakuOnly = False
        '
        'txtNaibuCD2
        '
        Me.txtNaibuCD2.AllowLower = False
        Me.txtNaibuCD2.AllowNumber = False
        Me.txtNaibuCD2.AllowUpper = False
        Me.txtNaibuCD2.AutoSize = False
        Me.txtNaibuCD2.HankakuOnly = False
        Me.txtNaibuCD2.HighlightText = True
        Me.txtNaibuCD2.Location = New System.Drawing.Point(227, 99)
        Me.txtNaibuCD2.MaxLength = 100
        Me.txtNaibuCD2.Name = "txtNaibuCD2"
        Me.txtNaibuCD2.ReadOnly = True
        Me.txtNaibuCD2.Size = New System.Drawing.Size(110, 20)
        Me.txtNaibuCD2.TabIndex = 42
        Me.txtNaibuCD2.TabStop = False
        Me.txtNaibuCD2.Text = "XXXXXXXXXXXXX"
        Me.txtNaibuCD2.ZenkakuOnly = False
        '
        'btnSeizoubi2
        '
        Me.btnSeizoubi2.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi2.Font = New System.Drawing.Font("MS UI Gothic", 7.5!)
        Me.btnSeizoubi2.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi2.Location = New System.Drawing.Point(15, 99)
        Me.btnSeizoubi2.Name = "btnSeizoubi2"
        Me.btnSeizoubi2.Size = New System.Drawing.Size(82, 20)
        Me.btnSeizoubi2.TabIndex = 40
        Me.btnSeizoubi2.Text = "製造日(複数行)"
        '
        'numFreeB2
        '
        Me.numFreeB2.AutoSize = False
        Me.numFreeB2.DecimalPlace = 2
        Me.numFreeB2.FormatText = "#,###.##"
        Me.numFreeB2.HighlightText = True
        Me.numFreeB2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeB2.Location = New System.Drawing.Point(881, 119)
        Me.numFreeB2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeB2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeB2.Name = "numFreeB2"
        Me.numFreeB2.ReadOnly = True
        Me.numFreeB2.Size = New System.Drawing.Size(61, 20)
        Me.numFreeB2.TabIndex = 59
        Me.numFreeB2.TabStop = False
        Me.numFreeB2.Text = ""
        Me.numFreeB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo2
        '
        Me.numSuryo2.AutoSize = False
        Me.numSuryo2.DecimalPlace = 2
        Me.numSuryo2.FormatText = "#,###.##"
        Me.numSuryo2.HighlightText = True
        Me.numSuryo2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo2.Location = New System.Drawing.Point(705, 119)
        Me.numSuryo2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryo2.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryo2.Name = "numSuryo2"
        Me.numSuryo2.ReadOnly = True
        Me.numSuryo2.Size = New System.Drawing.Size(82, 20)
        Me.numSuryo2.TabIndex = 57
        Me.numSuryo2.TabStop = False
        Me.numSuryo2.Text = "999,999,999.99"
        Me.numSuryo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo2.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numSuryoBF2
        '
        Me.numSuryoBF2.AutoSize = False
        Me.numSuryoBF2.DecimalPlace = 2
        Me.numSuryoBF2.FormatText = "#,###.##"
        Me.numSuryoBF2.HighlightText = True
        Me.numSuryoBF2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF2.Location = New System.Drawing.Point(517, 119)
        Me.numSuryoBF2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF2.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF2.Name = "numSuryoBF2"
        Me.numSuryoBF2.ReadOnly = True
        Me.numSuryoBF2.Size = New System.Drawing.Size(94, 20)
        Me.numSuryoBF2.TabIndex = 55
        Me.numSuryoBF2.TabStop = False
        Me.numSuryoBF2.Text = "999,999,999.99"
        Me.numSuryoBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF2.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numIrisu2
        '
        Me.numIrisu2.AutoSize = False
        Me.numIrisu2.DecimalPlace = 2
        Me.numIrisu2.FormatText = "#,###.##"
        Me.numIrisu2.HighlightText = True
        Me.numIrisu2.Location = New System.Drawing.Point(438, 99)
        Me.numIrisu2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.ReadOnly = True
        Me.numIrisu2.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu2.TabIndex = 44
        Me.numIrisu2.TabStop = False
        Me.numIrisu2.Text = "9,999"
        Me.numIrisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu2.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numGenkin2
        '
        Me.numGenkin2.AutoSize = False
        Me.numGenkin2.DecimalPlace = 0
        Me.numGenkin2.FormatText = "#,###.##"
        Me.numGenkin2.HighlightText = True
        Me.numGenkin2.Location = New System.Drawing.Point(787, 119)
        Me.numGenkin2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkin2.Name = "numGenkin2"
        Me.numGenkin2.ReadOnly = True
        Me.numGenkin2.Size = New System.Drawing.Size(94, 20)
        Me.numGenkin2.TabIndex = 58
        Me.numGenkin2.TabStop = False
        Me.numGenkin2.Text = "9,999,999,999"
        Me.numGenkin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin2.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinBF2
        '
        Me.numGenkinBF2.AutoSize = False
        Me.numGenkinBF2.DecimalPlace = 0
        Me.numGenkinBF2.FormatText = "#,###.##"
        Me.numGenkinBF2.HighlightText = True
        Me.numGenkinBF2.Location = New System.Drawing.Point(611, 119)
        Me.numGenkinBF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinBF2.Name = "numGenkinBF2"
        Me.numGenkinBF2.ReadOnly = True
        Me.numGenkinBF2.Size = New System.Drawing.Size(94, 20)
        Me.numGenkinBF2.TabIndex = 56
        Me.numGenkinBF2.TabStop = False
        Me.numGenkinBF2.Text = "9,999,999,999"
        Me.numGenkinBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF2.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numFreeA2
        '
        Me.numFreeA2.AutoSize = False
        Me.numFreeA2.DecimalPlace = 2
        Me.numFreeA2.FormatText = "#,###.##"
        Me.numFreeA2.HighlightText = True
        Me.numFreeA2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeA2.Location = New System.Drawing.Point(881, 99)
        Me.numFreeA2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeA2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeA2.Name = "numFreeA2"
        Me.numFreeA2.ReadOnly = True
        Me.numFreeA2.Size = New System.Drawing.Size(61, 20)
        Me.numFreeA2.TabIndex = 50
        Me.numFreeA2.TabStop = False
        Me.numFreeA2.Text = ""
        Me.numFreeA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan2
        '
        Me.numGentan2.AutoSize = False
        Me.numGentan2.DecimalPlace = 2
        Me.numGentan2.FormatText = "#,###.##"
        Me.numGentan2.HighlightText = True
        Me.numGentan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan2.Location = New System.Drawing.Point(611, 99)
        Me.numGentan2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.ReadOnly = True
        Me.numGentan2.Size = New System.Drawing.Size(94, 20)
        Me.numGentan2.TabIndex = 47
        Me.numGentan2.TabStop = False
        Me.numGentan2.Text = "123,456,789.12"
        Me.numGentan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan2.ValueText = New Decimal(New Integer() {-539222976, 2, 0, 131072})
        '
        'numTanisuBF2
        '
        Me.numTanisuBF2.AutoSize = False
        Me.numTanisuBF2.DecimalPlace = 2
        Me.numTanisuBF2.FormatText = "#,###.##"
        Me.numTanisuBF2.HighlightText = True
        Me.numTanisuBF2.Location = New System.Drawing.Point(517, 99)
        Me.numTanisuBF2.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF2.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisuBF2.Name = "numTanisuBF2"
        Me.numTanisuBF2.ReadOnly = True
        Me.numTanisuBF2.Size = New System.Drawing.Size(94, 20)
        Me.numTanisuBF2.TabIndex = 46
        Me.numTanisuBF2.TabStop = False
        Me.numTanisuBF2.Text = ""
        Me.numTanisuBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine2
        '
        Me.txtLine2.AllowLower = False
        Me.txtLine2.AllowNumber = False
        Me.txtLine2.AllowUpper = False
        Me.txtLine2.AutoSize = False
        Me.txtLine2.HankakuOnly = False
        Me.txtLine2.HighlightText = True
        Me.txtLine2.Location = New System.Drawing.Point(498, 99)
        Me.txtLine2.MaxLength = 2
        Me.txtLine2.Name = "txtLine2"
        Me.txtLine2.ReadOnly = True
        Me.txtLine2.Size = New System.Drawing.Size(19, 40)
        Me.txtLine2.TabIndex = 45
        Me.txtLine2.TabStop = False
        Me.txtLine2.Text = "2"
        Me.txtLine2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine2.ZenkakuOnly = False
        '
        'txtTani2
        '
        Me.txtTani2.AllowLower = False
        Me.txtTani2.AllowNumber = False
        Me.txtTani2.AllowUpper = False
        Me.txtTani2.AutoSize = False
        Me.txtTani2.HankakuOnly = False
        Me.txtTani2.HighlightText = True
        Me.txtTani2.Location = New System.Drawing.Point(438, 119)
        Me.txtTani2.MaxLength = 10
        Me.txtTani2.Name = "txtTani2"
        Me.txtTani2.ReadOnly = True
        Me.txtTani2.Size = New System.Drawing.Size(60, 20)
        Me.txtTani2.TabIndex = 54
        Me.txtTani2.TabStop = False
        Me.txtTani2.Text = "1：ＮＮＮ"
        Me.txtTani2.ZenkakuOnly = False
        '
        'txtShoNM2
        '
        Me.txtShoNM2.AllowLower = False
        Me.txtShoNM2.AllowNumber = False
        Me.txtShoNM2.AllowUpper = False
        Me.txtShoNM2.AutoSize = False
        Me.txtShoNM2.HankakuOnly = False
        Me.txtShoNM2.HighlightText = True
        Me.txtShoNM2.Location = New System.Drawing.Point(97, 119)
        Me.txtShoNM2.MaxLength = 100
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.ReadOnly = True
        Me.txtShoNM2.Size = New System.Drawing.Size(240, 20)
        Me.txtShoNM2.TabIndex = 52
        Me.txtShoNM2.TabStop = False
        Me.txtShoNM2.Text = "XXXXXXXXXXXXXXXXXXXXXXXXX"
        Me.txtShoNM2.ZenkakuOnly = False
        '
        'lblSeizoubi1
        '
        Me.lblSeizoubi1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeizoubi1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeizoubi1.Location = New System.Drawing.Point(15, 17)
        Me.lblSeizoubi1.Name = "lblSeizoubi1"
        Me.lblSeizoubi1.Size = New System.Drawing.Size(82, 19)
        Me.lblSeizoubi1.TabIndex = 0
        Me.lblSeizoubi1.Text = "製造日"
        Me.lblSeizoubi1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numBandor1
        '
        Me.numBandor1.AutoSize = False
        Me.numBandor1.DecimalPlace = 2
        Me.numBandor1.FormatText = "#,###.##"
        Me.numBandor1.HighlightText = True
        Me.numBandor1.Location = New System.Drawing.Point(337, 77)
        Me.numBandor1.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numBandor1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBandor1.Name = "numBandor1"
        Me.numBandor1.ReadOnly = True
        Me.numBandor1.Size = New System.Drawing.Size(100, 20)
        Me.numBandor1.TabIndex = 33
        Me.numBandor1.TabStop = False
        Me.numBandor1.Text = "99"
        Me.numBandor1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBandor1.ValueText = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'lblTanisu
        '
        Me.lblTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisu.Location = New System.Drawing.Point(705, 17)
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Size = New System.Drawing.Size(82, 19)
        Me.lblTanisu.TabIndex = 8
        Me.lblTanisu.Text = "訂正後単位数"
        Me.lblTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numTanisu1
        '
        Me.numTanisu1.AutoSize = False
        Me.numTanisu1.DecimalPlace = 2
        Me.numTanisu1.FormatText = "#,###.##"
        Me.numTanisu1.HighlightText = True
        Me.numTanisu1.Location = New System.Drawing.Point(705, 57)
        Me.numTanisu1.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu1.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.ReadOnly = True
        Me.numTanisu1.Size = New System.Drawing.Size(82, 20)
        Me.numTanisu1.TabIndex = 28
        Me.numTanisu1.TabStop = False
        Me.numTanisu1.Text = "99,999"
        Me.numTanisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu1.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'lblShoCD
        '
        Me.lblShoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoCD.Location = New System.Drawing.Point(337, 17)
        Me.lblShoCD.Name = "lblShoCD"
        Me.lblShoCD.Size = New System.Drawing.Size(100, 19)
        Me.lblShoCD.TabIndex = 3
        Me.lblShoCD.Text = "日生協商品ｺｰﾄﾞ"
        Me.lblShoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtShoCD1
        '
        Me.txtShoCD1.AllowLower = False
        Me.txtShoCD1.AllowNumber = False
        Me.txtShoCD1.AllowUpper = False
        Me.txtShoCD1.AutoSize = False
        Me.txtShoCD1.HankakuOnly = False
        Me.txtShoCD1.HighlightText = True
        Me.txtShoCD1.Location = New System.Drawing.Point(337, 57)
        Me.txtShoCD1.MaxLength = 100
        Me.txtShoCD1.Name = "txtShoCD1"
        Me.txtShoCD1.ReadOnly = True
        Me.txtShoCD1.Size = New System.Drawing.Size(100, 20)
        Me.txtShoCD1.TabIndex = 23
        Me.txtShoCD1.TabStop = False
        Me.txtShoCD1.Text = "XXXXXXXX"
        Me.txtShoCD1.ZenkakuOnly = False
        '
        'txtNaibuCD1
        '
        Me.txtNaibuCD1.AllowLower = False
        Me.txtNaibuCD1.AllowNumber = False
        Me.txtNaibuCD1.AllowUpper = False
        Me.txtNaibuCD1.AutoSize = False
        Me.txtNaibuCD1.HankakuOnly = False
        Me.txtNaibuCD1.HighlightText = True
        Me.txtNaibuCD1.Location = New System.Drawing.Point(227, 57)
        Me.txtNaibuCD1.MaxLength = 100
        Me.txtNaibuCD1.Name = "txtNaibuCD1"
        Me.txtNaibuCD1.ReadOnly = True
        Me.txtNaibuCD1.Size = New System.Drawing.Size(110, 20)
        Me.txtNaibuCD1.TabIndex = 22
        Me.txtNaibuCD1.TabStop = False
        Me.txtNaibuCD1.Text = "XXXXXXXXXXXXX"
        Me.txtNaibuCD1.ZenkakuOnly = False
        '
        'lblNaibuCD
        '
        Me.lblNaibuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNaibuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNaibuCD.Location = New System.Drawing.Point(227, 17)
        Me.lblNaibuCD.Name = "lblNaibuCD"
        Me.lblNaibuCD.Size = New System.Drawing.Size(110, 19)
        Me.lblNaibuCD.TabIndex = 2
        Me.lblNaibuCD.Text = "内部商品ｺｰﾄﾞ"
        Me.lblNaibuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSeizoubi1
        '
        Me.btnSeizoubi1.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi1.Font = New System.Drawing.Font("MS UI Gothic", 7.5!)
        Me.btnSeizoubi1.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi1.Location = New System.Drawing.Point(15, 57)
        Me.btnSeizoubi1.Name = "btnSeizoubi1"
        Me.btnSeizoubi1.Size = New System.Drawing.Size(82, 20)
        Me.btnSeizoubi1.TabIndex = 20
        Me.btnSeizoubi1.Text = "製造日(複数行)"
        '
        'lblFreeB
        '
        Me.lblFreeB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeB.Location = New System.Drawing.Point(881, 36)
        Me.lblFreeB.Name = "lblFreeB"
        Me.lblFreeB.Size = New System.Drawing.Size(61, 19)
        Me.lblFreeB.TabIndex = 19
        Me.lblFreeB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numFreeB1
        '
        Me.numFreeB1.AutoSize = False
        Me.numFreeB1.DecimalPlace = 2
        Me.numFreeB1.FormatText = "#,###.##"
        Me.numFreeB1.HighlightText = True
        Me.numFreeB1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeB1.Location = New System.Drawing.Point(881, 77)
        Me.numFreeB1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeB1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeB1.Name = "numFreeB1"
        Me.numFreeB1.ReadOnly = True
        Me.numFreeB1.Size = New System.Drawing.Size(61, 20)
        Me.numFreeB1.TabIndex = 39
        Me.numFreeB1.TabStop = False
        Me.numFreeB1.Text = ""
        Me.numFreeB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblReason
        '
        Me.lblReason.BackColor = System.Drawing.Color.PowderBlue
        Me.lblReason.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReason.Location = New System.Drawing.Point(787, 17)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(94, 19)
        Me.lblReason.TabIndex = 9
        Me.lblReason.Text = "欠品理由"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(948, 55)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 254)
        Me.ctlVScrollBar.TabIndex = 119
        Me.ctlVScrollBar.Value = 1
        '
        'numSuryo1
        '
        Me.numSuryo1.AutoSize = False
        Me.numSuryo1.DecimalPlace = 2
        Me.numSuryo1.FormatText = "#,###.##"
        Me.numSuryo1.HighlightText = True
        Me.numSuryo1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo1.Location = New System.Drawing.Point(705, 77)
        Me.numSuryo1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryo1.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryo1.Name = "numSuryo1"
        Me.numSuryo1.ReadOnly = True
        Me.numSuryo1.Size = New System.Drawing.Size(82, 20)
        Me.numSuryo1.TabIndex = 37
        Me.numSuryo1.TabStop = False
        Me.numSuryo1.Text = "999,999,999.99"
        Me.numSuryo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo1.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'lblSuryoBF
        '
        Me.lblSuryoBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoBF.Location = New System.Drawing.Point(517, 36)
        Me.lblSuryoBF.Name = "lblSuryoBF"
        Me.lblSuryoBF.Size = New System.Drawing.Size(94, 19)
        Me.lblSuryoBF.TabIndex = 15
        Me.lblSuryoBF.Text = "発注数量"
        Me.lblSuryoBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numSuryoBF1
        '
        Me.numSuryoBF1.AutoSize = False
        Me.numSuryoBF1.DecimalPlace = 2
        Me.numSuryoBF1.FormatText = "#,###.##"
        Me.numSuryoBF1.HighlightText = True
        Me.numSuryoBF1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF1.Location = New System.Drawing.Point(517, 77)
        Me.numSuryoBF1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF1.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF1.Name = "numSuryoBF1"
        Me.numSuryoBF1.ReadOnly = True
        Me.numSuryoBF1.Size = New System.Drawing.Size(94, 20)
        Me.numSuryoBF1.TabIndex = 35
        Me.numSuryoBF1.TabStop = False
        Me.numSuryoBF1.Text = "999,999,999.99"
        Me.numSuryoBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF1.ValueText = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        '
        'numIrisu1
        '
        Me.numIrisu1.AutoSize = False
        Me.numIrisu1.DecimalPlace = 2
        Me.numIrisu1.FormatText = "#,###.##"
        Me.numIrisu1.HighlightText = True
        Me.numIrisu1.Location = New System.Drawing.Point(438, 57)
        Me.numIrisu1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.ReadOnly = True
        Me.numIrisu1.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu1.TabIndex = 24
        Me.numIrisu1.TabStop = False
        Me.numIrisu1.Text = "9,999"
        Me.numIrisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu1.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numGenkinSumBF
        '
        Me.numGenkinSumBF.DecimalPlace = 2
        Me.numGenkinSumBF.FormatText = "#,##0.###"
        Me.numGenkinSumBF.HighlightText = True
        Me.numGenkinSumBF.Location = New System.Drawing.Point(611, 312)
        Me.numGenkinSumBF.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numGenkinSumBF.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinSumBF.Name = "numGenkinSumBF"
        Me.numGenkinSumBF.ReadOnly = True
        Me.numGenkinSumBF.Size = New System.Drawing.Size(94, 19)
        Me.numGenkinSumBF.TabIndex = 141
        Me.numGenkinSumBF.TabStop = False
        Me.numGenkinSumBF.Text = "9,999,999,999"
        Me.numGenkinSumBF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinSumBF.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinSum
        '
        Me.numGenkinSum.DecimalPlace = 2
        Me.numGenkinSum.FormatText = "#,##0.###"
        Me.numGenkinSum.HighlightText = True
        Me.numGenkinSum.Location = New System.Drawing.Point(787, 312)
        Me.numGenkinSum.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 0})
        Me.numGenkinSum.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinSum.Name = "numGenkinSum"
        Me.numGenkinSum.ReadOnly = True
        Me.numGenkinSum.Size = New System.Drawing.Size(94, 19)
        Me.numGenkinSum.TabIndex = 143
        Me.numGenkinSum.TabStop = False
        Me.numGenkinSum.Text = "9,999,999,999"
        Me.numGenkinSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinSum.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'lblGenkinSumBF
        '
        Me.lblGenkinSumBF.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkinSumBF.Location = New System.Drawing.Point(536, 312)
        Me.lblGenkinSumBF.Name = "lblGenkinSumBF"
        Me.lblGenkinSumBF.Size = New System.Drawing.Size(64, 19)
        Me.lblGenkinSumBF.TabIndex = 140
        Me.lblGenkinSumBF.Text = "金額合計"
        Me.lblGenkinSumBF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGenkinSum
        '
        Me.lblGenkinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkinSum.Location = New System.Drawing.Point(704, 312)
        Me.lblGenkinSum.Name = "lblGenkinSum"
        Me.lblGenkinSum.Size = New System.Drawing.Size(80, 19)
        Me.lblGenkinSum.TabIndex = 142
        Me.lblGenkinSum.Text = "訂正後合計"
        Me.lblGenkinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numGenkin1
        '
        Me.numGenkin1.AutoSize = False
        Me.numGenkin1.DecimalPlace = 0
        Me.numGenkin1.FormatText = "#,###.##"
        Me.numGenkin1.HighlightText = True
        Me.numGenkin1.Location = New System.Drawing.Point(787, 77)
        Me.numGenkin1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkin1.Name = "numGenkin1"
        Me.numGenkin1.ReadOnly = True
        Me.numGenkin1.Size = New System.Drawing.Size(94, 20)
        Me.numGenkin1.TabIndex = 38
        Me.numGenkin1.TabStop = False
        Me.numGenkin1.Text = "9,999,999,999"
        Me.numGenkin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin1.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numGenkinBF1
        '
        Me.numGenkinBF1.AutoSize = False
        Me.numGenkinBF1.DecimalPlace = 0
        Me.numGenkinBF1.FormatText = "#,###.##"
        Me.numGenkinBF1.HighlightText = True
        Me.numGenkinBF1.Location = New System.Drawing.Point(611, 77)
        Me.numGenkinBF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, Integer.MinValue})
        Me.numGenkinBF1.Name = "numGenkinBF1"
        Me.numGenkinBF1.ReadOnly = True
        Me.numGenkinBF1.Size = New System.Drawing.Size(94, 20)
        Me.numGenkinBF1.TabIndex = 36
        Me.numGenkinBF1.TabStop = False
        Me.numGenkinBF1.Text = "9,999,999,999"
        Me.numGenkinBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF1.ValueText = New Decimal(New Integer() {1410065407, 2, 0, 0})
        '
        'numFreeA1
        '
        Me.numFreeA1.AutoSize = False
        Me.numFreeA1.DecimalPlace = 2
        Me.numFreeA1.FormatText = "#,###.##"
        Me.numFreeA1.HighlightText = True
        Me.numFreeA1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeA1.Location = New System.Drawing.Point(881, 57)
        Me.numFreeA1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeA1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeA1.Name = "numFreeA1"
        Me.numFreeA1.ReadOnly = True
        Me.numFreeA1.Size = New System.Drawing.Size(61, 20)
        Me.numFreeA1.TabIndex = 30
        Me.numFreeA1.TabStop = False
        Me.numFreeA1.Text = ""
        Me.numFreeA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan1
        '
        Me.numGentan1.AutoSize = False
        Me.numGentan1.DecimalPlace = 2
        Me.numGentan1.FormatText = "#,###.##"
        Me.numGentan1.HighlightText = True
        Me.numGentan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan1.Location = New System.Drawing.Point(611, 57)
        Me.numGentan1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.ReadOnly = True
        Me.numGentan1.Size = New System.Drawing.Size(94, 20)
        Me.numGentan1.TabIndex = 27
        Me.numGentan1.TabStop = False
        Me.numGentan1.Text = "123,456,789.12"
        Me.numGentan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan1.ValueText = New Decimal(New Integer() {-539222976, 2, 0, 131072})
        '
        'numTanisuBF1
        '
        Me.numTanisuBF1.AutoSize = False
        Me.numTanisuBF1.DecimalPlace = 2
        Me.numTanisuBF1.FormatText = "#,###.##"
        Me.numTanisuBF1.HighlightText = True
        Me.numTanisuBF1.Location = New System.Drawing.Point(517, 57)
        Me.numTanisuBF1.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF1.MinValue = New Decimal(New Integer() {99999, 0, 0, Integer.MinValue})
        Me.numTanisuBF1.Name = "numTanisuBF1"
        Me.numTanisuBF1.ReadOnly = True
        Me.numTanisuBF1.Size = New System.Drawing.Size(94, 20)
        Me.numTanisuBF1.TabIndex = 26
        Me.numTanisuBF1.TabStop = False
        Me.numTanisuBF1.Text = "99,999"
        Me.numTanisuBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF1.ValueText = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'txtLine1
        '
        Me.txtLine1.AllowLower = False
        Me.txtLine1.AllowNumber = False
        Me.txtLine1.AllowUpper = False
        Me.txtLine1.AutoSize = False
        Me.txtLine1.HankakuOnly = False
        Me.txtLine1.HighlightText = True
        Me.txtLine1.Location = New System.Drawing.Point(498, 57)
        Me.txtLine1.MaxLength = 2
        Me.txtLine1.Name = "txtLine1"
        Me.txtLine1.ReadOnly = True
        Me.txtLine1.Size = New System.Drawing.Size(19, 40)
        Me.txtLine1.TabIndex = 25
        Me.txtLine1.TabStop = False
        Me.txtLine1.Text = "1"
        Me.txtLine1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine1.ZenkakuOnly = False
        '
        'txtTani1
        '
        Me.txtTani1.AllowLower = False
        Me.txtTani1.AllowNumber = False
        Me.txtTani1.AllowUpper = False
        Me.txtTani1.AutoSize = False
        Me.txtTani1.HankakuOnly = False
        Me.txtTani1.HighlightText = True
        Me.txtTani1.Location = New System.Drawing.Point(438, 77)
        Me.txtTani1.MaxLength = 10
        Me.txtTani1.Name = "txtTani1"
        Me.txtTani1.ReadOnly = True
        Me.txtTani1.Size = New System.Drawing.Size(60, 20)
        Me.txtTani1.TabIndex = 34
        Me.txtTani1.TabStop = False
        Me.txtTani1.Text = "1：ＮＮＮ"
        Me.txtTani1.ZenkakuOnly = False
        '
        'lblGenkin
        '
        Me.lblGenkin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenkin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkin.Location = New System.Drawing.Point(787, 36)
        Me.lblGenkin.Name = "lblGenkin"
        Me.lblGenkin.Size = New System.Drawing.Size(94, 19)
        Me.lblGenkin.TabIndex = 18
        Me.lblGenkin.Text = "訂正後原価金額"
        Me.lblGenkin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeA
        '
        Me.lblFreeA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeA.Location = New System.Drawing.Point(881, 17)
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Size = New System.Drawing.Size(61, 19)
        Me.lblFreeA.TabIndex = 10
        Me.lblFreeA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenkinBF
        '
        Me.lblGenkinBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenkinBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkinBF.Location = New System.Drawing.Point(611, 36)
        Me.lblGenkinBF.Name = "lblGenkinBF"
        Me.lblGenkinBF.Size = New System.Drawing.Size(94, 19)
        Me.lblGenkinBF.TabIndex = 16
        Me.lblGenkinBF.Text = "日生協原価金額"
        Me.lblGenkinBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGentan
        '
        Me.lblGentan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGentan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGentan.Location = New System.Drawing.Point(611, 17)
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Size = New System.Drawing.Size(94, 19)
        Me.lblGentan.TabIndex = 7
        Me.lblGentan.Text = "日生協原単価"
        Me.lblGentan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSuryo
        '
        Me.lblSuryo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryo.Location = New System.Drawing.Point(705, 36)
        Me.lblSuryo.Name = "lblSuryo"
        Me.lblSuryo.Size = New System.Drawing.Size(82, 19)
        Me.lblSuryo.TabIndex = 17
        Me.lblSuryo.Text = "訂正後数量"
        Me.lblSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanisuBF
        '
        Me.lblTanisuBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisuBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisuBF.Location = New System.Drawing.Point(517, 17)
        Me.lblTanisuBF.Name = "lblTanisuBF"
        Me.lblTanisuBF.Size = New System.Drawing.Size(94, 19)
        Me.lblTanisuBF.TabIndex = 6
        Me.lblTanisuBF.Text = "発注単位数"
        Me.lblTanisuBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.PowderBlue
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Location = New System.Drawing.Point(498, 17)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(19, 38)
        Me.lblLine.TabIndex = 5
        Me.lblLine.Text = "行"
        Me.lblLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Location = New System.Drawing.Point(438, 36)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(60, 19)
        Me.lblTani.TabIndex = 14
        Me.lblTani.Text = "単位区分"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIrisu
        '
        Me.lblIrisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrisu.Location = New System.Drawing.Point(438, 17)
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Size = New System.Drawing.Size(60, 19)
        Me.lblIrisu.TabIndex = 4
        Me.lblIrisu.Text = "入数"
        Me.lblIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBandor
        '
        Me.lblBandor.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBandor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBandor.Location = New System.Drawing.Point(337, 36)
        Me.lblBandor.Name = "lblBandor"
        Me.lblBandor.Size = New System.Drawing.Size(100, 19)
        Me.lblBandor.TabIndex = 13
        Me.lblBandor.Text = "バンドル数"
        Me.lblBandor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShoNM
        '
        Me.lblShoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoNM.Location = New System.Drawing.Point(97, 36)
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Size = New System.Drawing.Size(240, 19)
        Me.lblShoNM.TabIndex = 12
        Me.lblShoNM.Text = "商品名称"
        Me.lblShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtShoNM1
        '
        Me.txtShoNM1.AllowLower = False
        Me.txtShoNM1.AllowNumber = False
        Me.txtShoNM1.AllowUpper = False
        Me.txtShoNM1.AutoSize = False
        Me.txtShoNM1.HankakuOnly = False
        Me.txtShoNM1.HighlightText = True
        Me.txtShoNM1.Location = New System.Drawing.Point(97, 77)
        Me.txtShoNM1.MaxLength = 100
        Me.txtShoNM1.Name = "txtShoNM1"
        Me.txtShoNM1.ReadOnly = True
        Me.txtShoNM1.Size = New System.Drawing.Size(240, 20)
        Me.txtShoNM1.TabIndex = 32
        Me.txtShoNM1.TabStop = False
        Me.txtShoNM1.Text = "XXXXXXXXXXXXXXXXXXXXXXXXX"
        Me.txtShoNM1.ZenkakuOnly = False
        '
        'lblJanCD
        '
        Me.lblJanCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJanCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD.Location = New System.Drawing.Point(97, 17)
        Me.lblJanCD.Name = "lblJanCD"
        Me.lblJanCD.Size = New System.Drawing.Size(130, 19)
        Me.lblJanCD.TabIndex = 1
        Me.lblJanCD.Text = "商品(JAN)ｺｰﾄﾞ"
        Me.lblJanCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlPictureBox
        '
        Me.ctlPictureBox.BackColor = System.Drawing.Color.Crimson
        Me.ctlPictureBox.Location = New System.Drawing.Point(8, 55)
        Me.ctlPictureBox.Name = "ctlPictureBox"
        Me.ctlPictureBox.Size = New System.Drawing.Size(938, 254)
        Me.ctlPictureBox.TabIndex = 341
        Me.ctlPictureBox.TabStop = False
        Me.ctlPictureBox.Visible = False
        '
        'grpHeader
        '
        Me.grpHeader.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtNouhinbi, Me.txtSyukabi, Me.txtBMessage, Me.txtStatus, Me.txtSNouhinbi, Me.txtRenDen, Me.lblFree1, Me.lblRenrakusaki, Me.cboUnsoten, Me.lblKaiinjigyo, Me.lblRenDen, Me.lblStatus, Me.lblOkurijyo, Me.lblUnsoten, Me.lblBMessage, Me.txtNounyuCD, Me.txtMise, Me.txtFree1, Me.txtRenrakusaki, Me.txtNounyuNM, Me.txtKSeikyoNM, Me.txtKSeikyoCD, Me.txtHattyubi, Me.lblMise, Me.lblNounyuCD, Me.txtOkurijyo, Me.txtKaiinjigyo, Me.lblSyukabi, Me.lblHattyubi, Me.lblNouhinbi, Me.lblSNouhinbi, Me.lblKSeikyoCD, Me.lblNounyuNM, Me.lblKSeikyoNM})
        Me.grpHeader.Location = New System.Drawing.Point(10, 90)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(966, 150)
        Me.grpHeader.TabIndex = 1
        Me.grpHeader.TabStop = False
        Me.grpHeader.Text = "伝票ヘッダ"
        '
        'txtNouhinbi
        '
        Me.txtNouhinbi.AllowLower = False
        Me.txtNouhinbi.AllowNumber = True
        Me.txtNouhinbi.AllowUpper = False
        Me.txtNouhinbi.AutoSize = False
        Me.txtNouhinbi.HankakuOnly = True
        Me.txtNouhinbi.HighlightText = True
        Me.txtNouhinbi.Location = New System.Drawing.Point(601, 97)
        Me.txtNouhinbi.MaxLength = 8
        Me.txtNouhinbi.Name = "txtNouhinbi"
        Me.txtNouhinbi.ReadOnly = True
        Me.txtNouhinbi.Size = New System.Drawing.Size(82, 19)
        Me.txtNouhinbi.TabIndex = 28
        Me.txtNouhinbi.TabStop = False
        Me.txtNouhinbi.Text = "20031204"
        Me.txtNouhinbi.ZenkakuOnly = False
        '
        'txtSyukabi
        '
        Me.txtSyukabi.AllowLower = False
        Me.txtSyukabi.AllowNumber = True
        Me.txtSyukabi.AllowUpper = False
        Me.txtSyukabi.AutoSize = False
        Me.txtSyukabi.HankakuOnly = True
        Me.txtSyukabi.HighlightText = True
        Me.txtSyukabi.Location = New System.Drawing.Point(601, 76)
        Me.txtSyukabi.MaxLength = 8
        Me.txtSyukabi.Name = "txtSyukabi"
        Me.txtSyukabi.Size = New System.Drawing.Size(82, 19)
        Me.txtSyukabi.TabIndex = 21
        Me.txtSyukabi.Text = "20031204"
        Me.txtSyukabi.ZenkakuOnly = False
        '
        'txtBMessage
        '
        Me.txtBMessage.AllowLower = False
        Me.txtBMessage.AllowNumber = False
        Me.txtBMessage.AllowUpper = False
        Me.txtBMessage.AutoSize = False
        Me.txtBMessage.HankakuOnly = False
        Me.txtBMessage.HighlightText = True
        Me.txtBMessage.Location = New System.Drawing.Point(15, 118)
        Me.txtBMessage.MaxLength = 100
        Me.txtBMessage.Name = "txtBMessage"
        Me.txtBMessage.Size = New System.Drawing.Size(669, 20)
        Me.txtBMessage.TabIndex = 31
        Me.txtBMessage.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ５０ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.txtBMessage.ZenkakuOnly = True
        '
        'txtStatus
        '
        Me.txtStatus.AllowLower = False
        Me.txtStatus.AllowNumber = False
        Me.txtStatus.AllowUpper = False
        Me.txtStatus.AutoSize = False
        Me.txtStatus.HankakuOnly = False
        Me.txtStatus.HighlightText = True
        Me.txtStatus.Location = New System.Drawing.Point(835, 97)
        Me.txtStatus.MaxLength = 100
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(100, 20)
        Me.txtStatus.TabIndex = 30
        Me.txtStatus.TabStop = False
        Me.txtStatus.Text = "ＮＮＮＮＮ"
        Me.txtStatus.ZenkakuOnly = False
        '
        'txtSNouhinbi
        '
        Me.txtSNouhinbi.AllowLower = False
        Me.txtSNouhinbi.AllowNumber = False
        Me.txtSNouhinbi.AllowUpper = False
        Me.txtSNouhinbi.AutoSize = False
        Me.txtSNouhinbi.HankakuOnly = False
        Me.txtSNouhinbi.HighlightText = True
        Me.txtSNouhinbi.Location = New System.Drawing.Point(518, 97)
        Me.txtSNouhinbi.MaxLength = 100
        Me.txtSNouhinbi.Name = "txtSNouhinbi"
        Me.txtSNouhinbi.ReadOnly = True
        Me.txtSNouhinbi.Size = New System.Drawing.Size(82, 20)
        Me.txtSNouhinbi.TabIndex = 27
        Me.txtSNouhinbi.TabStop = False
        Me.txtSNouhinbi.Text = "20031204"
        Me.txtSNouhinbi.ZenkakuOnly = False
        '
        'txtRenDen
        '
        Me.txtRenDen.AllowLower = False
        Me.txtRenDen.AllowNumber = False
        Me.txtRenDen.AllowUpper = False
        Me.txtRenDen.AutoSize = False
        Me.txtRenDen.HankakuOnly = False
        Me.txtRenDen.HighlightText = True
        Me.txtRenDen.Location = New System.Drawing.Point(835, 76)
        Me.txtRenDen.MaxLength = 100
        Me.txtRenDen.Name = "txtRenDen"
        Me.txtRenDen.ReadOnly = True
        Me.txtRenDen.Size = New System.Drawing.Size(100, 20)
        Me.txtRenDen.TabIndex = 23
        Me.txtRenDen.TabStop = False
        Me.txtRenDen.Text = "XXXXXXXXXX"
        Me.txtRenDen.ZenkakuOnly = False
        '
        'lblFree1
        '
        Me.lblFree1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree1.Location = New System.Drawing.Point(835, 56)
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Size = New System.Drawing.Size(100, 19)
        Me.lblFree1.TabIndex = 16
        Me.lblFree1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRenrakusaki
        '
        Me.lblRenrakusaki.BackColor = System.Drawing.Color.PowderBlue
        Me.lblRenrakusaki.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenrakusaki.Location = New System.Drawing.Point(684, 56)
        Me.lblRenrakusaki.Name = "lblRenrakusaki"
        Me.lblRenrakusaki.Size = New System.Drawing.Size(150, 19)
        Me.lblRenrakusaki.TabIndex = 15
        Me.lblRenrakusaki.Text = "運送店連絡先"
        Me.lblRenrakusaki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboUnsoten
        '
        Me.cboUnsoten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnsoten.ItemHeight = 12
        Me.cboUnsoten.Location = New System.Drawing.Point(684, 97)
        Me.cboUnsoten.Name = "cboUnsoten"
        Me.cboUnsoten.Size = New System.Drawing.Size(150, 20)
        Me.cboUnsoten.TabIndex = 29
        '
        'lblKaiinjigyo
        '
        Me.lblKaiinjigyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinjigyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinjigyo.Location = New System.Drawing.Point(418, 37)
        Me.lblKaiinjigyo.Name = "lblKaiinjigyo"
        Me.lblKaiinjigyo.Size = New System.Drawing.Size(100, 19)
        Me.lblKaiinjigyo.TabIndex = 9
        Me.lblKaiinjigyo.Text = "会員事業所ｺｰﾄﾞ"
        Me.lblKaiinjigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRenDen
        '
        Me.lblRenDen.BackColor = System.Drawing.Color.PowderBlue
        Me.lblRenDen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRenDen.Location = New System.Drawing.Point(835, 16)
        Me.lblRenDen.Name = "lblRenDen"
        Me.lblRenDen.Size = New System.Drawing.Size(100, 19)
        Me.lblRenDen.TabIndex = 6
        Me.lblRenDen.Text = "連合会伝票№"
        Me.lblRenDen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.PowderBlue
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(835, 36)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(100, 19)
        Me.lblStatus.TabIndex = 13
        Me.lblStatus.Text = "状況"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOkurijyo
        '
        Me.lblOkurijyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblOkurijyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOkurijyo.Location = New System.Drawing.Point(684, 17)
        Me.lblOkurijyo.Name = "lblOkurijyo"
        Me.lblOkurijyo.Size = New System.Drawing.Size(150, 19)
        Me.lblOkurijyo.TabIndex = 5
        Me.lblOkurijyo.Text = "送り状番号"
        Me.lblOkurijyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnsoten
        '
        Me.lblUnsoten.BackColor = System.Drawing.Color.PowderBlue
        Me.lblUnsoten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnsoten.Location = New System.Drawing.Point(684, 36)
        Me.lblUnsoten.Name = "lblUnsoten"
        Me.lblUnsoten.Size = New System.Drawing.Size(150, 19)
        Me.lblUnsoten.TabIndex = 12
        Me.lblUnsoten.Text = "運送店"
        Me.lblUnsoten.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBMessage
        '
        Me.lblBMessage.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBMessage.Location = New System.Drawing.Point(15, 56)
        Me.lblBMessage.Name = "lblBMessage"
        Me.lblBMessage.Size = New System.Drawing.Size(669, 19)
        Me.lblBMessage.TabIndex = 14
        Me.lblBMessage.Text = "物流情報メッセージ"
        Me.lblBMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCD
        '
        Me.txtNounyuCD.AllowLower = False
        Me.txtNounyuCD.AllowNumber = False
        Me.txtNounyuCD.AllowUpper = False
        Me.txtNounyuCD.AutoSize = False
        Me.txtNounyuCD.HankakuOnly = False
        Me.txtNounyuCD.HighlightText = True
        Me.txtNounyuCD.Location = New System.Drawing.Point(309, 97)
        Me.txtNounyuCD.MaxLength = 100
        Me.txtNounyuCD.Name = "txtNounyuCD"
        Me.txtNounyuCD.ReadOnly = True
        Me.txtNounyuCD.Size = New System.Drawing.Size(108, 20)
        Me.txtNounyuCD.TabIndex = 25
        Me.txtNounyuCD.TabStop = False
        Me.txtNounyuCD.Text = "XXXXXXXXXXXXX"
        Me.txtNounyuCD.ZenkakuOnly = False
        '
        'txtMise
        '
        Me.txtMise.AllowLower = False
        Me.txtMise.AllowNumber = False
        Me.txtMise.AllowUpper = False
        Me.txtMise.AutoSize = False
        Me.txtMise.HankakuOnly = False
        Me.txtMise.HighlightText = True
        Me.txtMise.Location = New System.Drawing.Point(418, 76)
        Me.txtMise.MaxLength = 100
        Me.txtMise.Name = "txtMise"
        Me.txtMise.ReadOnly = True
        Me.txtMise.Size = New System.Drawing.Size(100, 20)
        Me.txtMise.TabIndex = 19
        Me.txtMise.TabStop = False
        Me.txtMise.Text = "X-----13----X"
        Me.txtMise.ZenkakuOnly = False
        '
        'txtFree1
        '
        Me.txtFree1.AllowLower = False
        Me.txtFree1.AllowNumber = False
        Me.txtFree1.AllowUpper = False
        Me.txtFree1.AutoSize = False
        Me.txtFree1.HankakuOnly = False
        Me.txtFree1.HighlightText = True
        Me.txtFree1.Location = New System.Drawing.Point(835, 118)
        Me.txtFree1.MaxLength = 100
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(100, 20)
        Me.txtFree1.TabIndex = 33
        Me.txtFree1.TabStop = False
        Me.txtFree1.Text = ""
        Me.txtFree1.ZenkakuOnly = False
        '
        'txtRenrakusaki
        '
        Me.txtRenrakusaki.AllowLower = False
        Me.txtRenrakusaki.AllowNumber = False
        Me.txtRenrakusaki.AllowUpper = False
        Me.txtRenrakusaki.AutoSize = False
        Me.txtRenrakusaki.HankakuOnly = True
        Me.txtRenrakusaki.HighlightText = True
        Me.txtRenrakusaki.Location = New System.Drawing.Point(684, 118)
        Me.txtRenrakusaki.MaxLength = 17
        Me.txtRenrakusaki.Name = "txtRenrakusaki"
        Me.txtRenrakusaki.Size = New System.Drawing.Size(150, 20)
        Me.txtRenrakusaki.TabIndex = 32
        Me.txtRenrakusaki.Text = "XXXXXXXXXXXXXXXXX"
        Me.txtRenrakusaki.ZenkakuOnly = False
        '
        'txtNounyuNM
        '
        Me.txtNounyuNM.AllowLower = False
        Me.txtNounyuNM.AllowNumber = False
        Me.txtNounyuNM.AllowUpper = False
        Me.txtNounyuNM.AutoSize = False
        Me.txtNounyuNM.HankakuOnly = False
        Me.txtNounyuNM.HighlightText = True
        Me.txtNounyuNM.Location = New System.Drawing.Point(15, 97)
        Me.txtNounyuNM.MaxLength = 100
        Me.txtNounyuNM.Name = "txtNounyuNM"
        Me.txtNounyuNM.ReadOnly = True
        Me.txtNounyuNM.Size = New System.Drawing.Size(293, 20)
        Me.txtNounyuNM.TabIndex = 24
        Me.txtNounyuNM.TabStop = False
        Me.txtNounyuNM.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮ３０ＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.txtNounyuNM.ZenkakuOnly = False
        '
        'txtKSeikyoNM
        '
        Me.txtKSeikyoNM.AllowLower = False
        Me.txtKSeikyoNM.AllowNumber = False
        Me.txtKSeikyoNM.AllowUpper = False
        Me.txtKSeikyoNM.AutoSize = False
        Me.txtKSeikyoNM.HankakuOnly = False
        Me.txtKSeikyoNM.HighlightText = True
        Me.txtKSeikyoNM.Location = New System.Drawing.Point(15, 76)
        Me.txtKSeikyoNM.MaxLength = 100
        Me.txtKSeikyoNM.Name = "txtKSeikyoNM"
        Me.txtKSeikyoNM.ReadOnly = True
        Me.txtKSeikyoNM.Size = New System.Drawing.Size(293, 20)
        Me.txtKSeikyoNM.TabIndex = 17
        Me.txtKSeikyoNM.TabStop = False
        Me.txtKSeikyoNM.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮ３０ＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.txtKSeikyoNM.ZenkakuOnly = False
        '
        'txtKSeikyoCD
        '
        Me.txtKSeikyoCD.AllowLower = False
        Me.txtKSeikyoCD.AllowNumber = False
        Me.txtKSeikyoCD.AllowUpper = False
        Me.txtKSeikyoCD.AutoSize = False
        Me.txtKSeikyoCD.HankakuOnly = False
        Me.txtKSeikyoCD.HighlightText = True
        Me.txtKSeikyoCD.Location = New System.Drawing.Point(309, 76)
        Me.txtKSeikyoCD.MaxLength = 50
        Me.txtKSeikyoCD.Name = "txtKSeikyoCD"
        Me.txtKSeikyoCD.ReadOnly = True
        Me.txtKSeikyoCD.Size = New System.Drawing.Size(108, 20)
        Me.txtKSeikyoCD.TabIndex = 18
        Me.txtKSeikyoCD.TabStop = False
        Me.txtKSeikyoCD.Text = "XXXXXXXXXXXXX"
        Me.txtKSeikyoCD.ZenkakuOnly = False
        '
        'txtHattyubi
        '
        Me.txtHattyubi.AllowLower = False
        Me.txtHattyubi.AllowNumber = False
        Me.txtHattyubi.AllowUpper = False
        Me.txtHattyubi.AutoSize = False
        Me.txtHattyubi.HankakuOnly = False
        Me.txtHattyubi.HighlightText = True
        Me.txtHattyubi.Location = New System.Drawing.Point(518, 76)
        Me.txtHattyubi.MaxLength = 100
        Me.txtHattyubi.Name = "txtHattyubi"
        Me.txtHattyubi.ReadOnly = True
        Me.txtHattyubi.Size = New System.Drawing.Size(82, 20)
        Me.txtHattyubi.TabIndex = 20
        Me.txtHattyubi.TabStop = False
        Me.txtHattyubi.Text = "20031204"
        Me.txtHattyubi.ZenkakuOnly = False
        '
        'lblMise
        '
        Me.lblMise.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMise.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMise.Location = New System.Drawing.Point(418, 17)
        Me.lblMise.Name = "lblMise"
        Me.lblMise.Size = New System.Drawing.Size(100, 19)
        Me.lblMise.TabIndex = 2
        Me.lblMise.Text = "発注事業所ｺｰﾄﾞ"
        Me.lblMise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuCD
        '
        Me.lblNounyuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuCD.Location = New System.Drawing.Point(309, 36)
        Me.lblNounyuCD.Name = "lblNounyuCD"
        Me.lblNounyuCD.Size = New System.Drawing.Size(108, 19)
        Me.lblNounyuCD.TabIndex = 8
        Me.lblNounyuCD.Text = "納入先ｺｰﾄﾞ"
        Me.lblNounyuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOkurijyo
        '
        Me.txtOkurijyo.AllowLower = False
        Me.txtOkurijyo.AllowNumber = False
        Me.txtOkurijyo.AllowUpper = False
        Me.txtOkurijyo.AutoSize = False
        Me.txtOkurijyo.HankakuOnly = True
        Me.txtOkurijyo.HighlightText = True
        Me.txtOkurijyo.Location = New System.Drawing.Point(684, 76)
        Me.txtOkurijyo.MaxLength = 15
        Me.txtOkurijyo.Name = "txtOkurijyo"
        Me.txtOkurijyo.Size = New System.Drawing.Size(150, 20)
        Me.txtOkurijyo.TabIndex = 22
        Me.txtOkurijyo.Text = "XXXXXXXXXXXXXXX"
        Me.txtOkurijyo.ZenkakuOnly = False
        '
        'txtKaiinjigyo
        '
        Me.txtKaiinjigyo.AllowLower = False
        Me.txtKaiinjigyo.AllowNumber = False
        Me.txtKaiinjigyo.AllowUpper = False
        Me.txtKaiinjigyo.AutoSize = False
        Me.txtKaiinjigyo.HankakuOnly = False
        Me.txtKaiinjigyo.HighlightText = True
        Me.txtKaiinjigyo.Location = New System.Drawing.Point(418, 97)
        Me.txtKaiinjigyo.MaxLength = 100
        Me.txtKaiinjigyo.Name = "txtKaiinjigyo"
        Me.txtKaiinjigyo.ReadOnly = True
        Me.txtKaiinjigyo.Size = New System.Drawing.Size(100, 20)
        Me.txtKaiinjigyo.TabIndex = 26
        Me.txtKaiinjigyo.TabStop = False
        Me.txtKaiinjigyo.Text = "XXXXXXX"
        Me.txtKaiinjigyo.ZenkakuOnly = False
        '
        'lblSyukabi
        '
        Me.lblSyukabi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSyukabi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyukabi.Location = New System.Drawing.Point(601, 17)
        Me.lblSyukabi.Name = "lblSyukabi"
        Me.lblSyukabi.Size = New System.Drawing.Size(82, 19)
        Me.lblSyukabi.TabIndex = 4
        Me.lblSyukabi.Text = "出荷日"
        Me.lblSyukabi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHattyubi
        '
        Me.lblHattyubi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHattyubi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHattyubi.Location = New System.Drawing.Point(518, 17)
        Me.lblHattyubi.Name = "lblHattyubi"
        Me.lblHattyubi.Size = New System.Drawing.Size(82, 19)
        Me.lblHattyubi.TabIndex = 3
        Me.lblHattyubi.Text = "発注日"
        Me.lblHattyubi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNouhinbi
        '
        Me.lblNouhinbi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNouhinbi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinbi.Location = New System.Drawing.Point(601, 36)
        Me.lblNouhinbi.Name = "lblNouhinbi"
        Me.lblNouhinbi.Size = New System.Drawing.Size(82, 19)
        Me.lblNouhinbi.TabIndex = 11
        Me.lblNouhinbi.Text = "訂正後納品日"
        Me.lblNouhinbi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSNouhinbi
        '
        Me.lblSNouhinbi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSNouhinbi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSNouhinbi.Location = New System.Drawing.Point(518, 36)
        Me.lblSNouhinbi.Name = "lblSNouhinbi"
        Me.lblSNouhinbi.Size = New System.Drawing.Size(82, 19)
        Me.lblSNouhinbi.TabIndex = 10
        Me.lblSNouhinbi.Text = "指定納品日"
        Me.lblSNouhinbi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKSeikyoCD
        '
        Me.lblKSeikyoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKSeikyoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSeikyoCD.Location = New System.Drawing.Point(309, 17)
        Me.lblKSeikyoCD.Name = "lblKSeikyoCD"
        Me.lblKSeikyoCD.Size = New System.Drawing.Size(108, 19)
        Me.lblKSeikyoCD.TabIndex = 1
        Me.lblKSeikyoCD.Text = "発注生協ｺｰﾄﾞ"
        Me.lblKSeikyoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuNM
        '
        Me.lblNounyuNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuNM.Location = New System.Drawing.Point(15, 36)
        Me.lblNounyuNM.Name = "lblNounyuNM"
        Me.lblNounyuNM.Size = New System.Drawing.Size(293, 19)
        Me.lblNounyuNM.TabIndex = 7
        Me.lblNounyuNM.Text = "納入先名"
        Me.lblNounyuNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKSeikyoNM
        '
        Me.lblKSeikyoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKSeikyoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSeikyoNM.Location = New System.Drawing.Point(15, 17)
        Me.lblKSeikyoNM.Name = "lblKSeikyoNM"
        Me.lblKSeikyoNM.Size = New System.Drawing.Size(293, 19)
        Me.lblKSeikyoNM.TabIndex = 0
        Me.lblKSeikyoNM.Text = "会員生協名"
        Me.lblKSeikyoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.ctlToolBar.Size = New System.Drawing.Size(136, 52)
        Me.ctlToolBar.TabIndex = 11
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "確定"
        Me.tbbCommit.ToolTipText = "確定します"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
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
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
        Me.ctlToolBar_Exit.TabIndex = 12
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
        Me.ctlToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbBack, Me.tbbForward})
        Me.ctlToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar2.Divider = False
        Me.ctlToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar2.DropDownArrows = True
        Me.ctlToolBar2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar2.ImageList = Me.ctlImageList
        Me.ctlToolBar2.Location = New System.Drawing.Point(315, 0)
        Me.ctlToolBar2.Name = "ctlToolBar2"
        Me.ctlToolBar2.ShowToolTips = True
        Me.ctlToolBar2.Size = New System.Drawing.Size(136, 52)
        Me.ctlToolBar2.TabIndex = 12
        '
        'tbbBack
        '
        Me.tbbBack.ImageIndex = 5
        Me.tbbBack.Text = "前へ"
        '
        'tbbForward
        '
        Me.tbbForward.ImageIndex = 6
        Me.tbbForward.Text = "次へ"
        '
        'ClsPRISATRO072
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(992, 703)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar2, Me.ctlPanel, Me.ctlToolBar, Me.ctlToolBar_Exit})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = c_STRMODCONF
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = c_STRMODCONF
        Me.ctlPanel.ResumeLayout(False)
        Me.grpDen.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

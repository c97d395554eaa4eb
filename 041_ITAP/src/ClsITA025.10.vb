' ClsITA025 の InitializeComponent: フィールド宣言に並ぶコントロールを作り、
' 名前 (設定ファイルとコードが名前で引く) と入れ物 (grpHeader / grpDetail / grpDen、ツールバーのボタン順は
' コードの Buttons.IndexOf どおり) を与える。位置は明細を行ごとに並べただけの素の配置。
Partial Public Class ClsITA025

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.grpDen = New System.Windows.Forms.GroupBox
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.lblGentan = New System.Windows.Forms.Label
        Me.lblSuryo = New System.Windows.Forms.Label
        Me.lblLine = New System.Windows.Forms.Label
        Me.txtTani1 = New ITYP.ClsITY011
        Me.numIrisu1 = New ITYP.ClsITY012
        Me.numGentan1 = New ITYP.ClsITY012
        Me.numSuryo1 = New ITYP.ClsITY012
        Me.txtLine1 = New ITYP.ClsITY011
        Me.numSuryoBF1 = New ITYP.ClsITY012
        Me.ctlPictureBox = New System.Windows.Forms.PictureBox
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.cboDen = New System.Windows.Forms.ComboBox
        Me.lblDen = New System.Windows.Forms.Label
        Me.lblReason = New System.Windows.Forms.Label
        Me.cboReason1 = New System.Windows.Forms.ComboBox
        Me.lblSuryoBF = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.cboRenDen = New System.Windows.Forms.ComboBox
        Me.cboKJigyou = New System.Windows.Forms.ComboBox
        Me.lblKJigyou = New System.Windows.Forms.Label
        Me.cboNounyu = New System.Windows.Forms.ComboBox
        Me.lblNounyu = New System.Windows.Forms.Label
        Me.txtRenDen = New ITYP.ClsITY011
        Me.lblFree1 = New System.Windows.Forms.Label
        Me.lblRenrakusaki = New System.Windows.Forms.Label
        Me.cboUnsoten = New System.Windows.Forms.ComboBox
        Me.lblKaiinjigyo = New System.Windows.Forms.Label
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
        Me.txtSNouhinbi = New ITYP.ClsITY011
        Me.txtStatus = New ITYP.ClsITY011
        Me.txtBMessage = New ITYP.ClsITY011
        Me.btnSeizoubi1 = New System.Windows.Forms.Button
        Me.txtShoCD1 = New ITYP.ClsITY011
        Me.txtNaibuCD1 = New ITYP.ClsITY011
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.lblNaibuCD = New System.Windows.Forms.Label
        Me.numFreeB1 = New ITYP.ClsITY011
        Me.numGenkinSumBF = New ITYP.ClsITY012
        Me.numGenkinSum = New ITYP.ClsITY012
        Me.lblGenkinSumBF = New System.Windows.Forms.Label
        Me.lblGenkinSum = New System.Windows.Forms.Label
        Me.numGenkin1 = New ITYP.ClsITY012
        Me.numGenkinBF1 = New ITYP.ClsITY012
        Me.numFreeA1 = New ITYP.ClsITY011
        Me.numTanisuBF1 = New ITYP.ClsITY012
        Me.lblGenkin = New System.Windows.Forms.Label
        Me.lblGenkinBF = New System.Windows.Forms.Label
        Me.lblTanisuBF = New System.Windows.Forms.Label
        Me.lblBandor = New System.Windows.Forms.Label
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.lblJanCD = New System.Windows.Forms.Label
        Me.numBandor1 = New ITYP.ClsITY012
        Me.lblSeizoubi1 = New System.Windows.Forms.Label
        Me.numBandor2 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.txtShoCD2 = New ITYP.ClsITY011
        Me.txtNaibuCD2 = New ITYP.ClsITY011
        Me.btnSeizoubi2 = New System.Windows.Forms.Button
        Me.numFreeB2 = New ITYP.ClsITY011
        Me.cboReason2 = New System.Windows.Forms.ComboBox
        Me.numSuryo2 = New ITYP.ClsITY012
        Me.numSuryoBF2 = New ITYP.ClsITY012
        Me.numIrisu2 = New ITYP.ClsITY012
        Me.numGenkin2 = New ITYP.ClsITY012
        Me.numGenkinBF2 = New ITYP.ClsITY012
        Me.numFreeA2 = New ITYP.ClsITY011
        Me.numGentan2 = New ITYP.ClsITY012
        Me.numTanisuBF2 = New ITYP.ClsITY012
        Me.txtLine2 = New ITYP.ClsITY011
        Me.txtTani2 = New ITYP.ClsITY011
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.numBandor4 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.txtShoCD4 = New ITYP.ClsITY011
        Me.txtNaibuCD4 = New ITYP.ClsITY011
        Me.btnSeizoubi4 = New System.Windows.Forms.Button
        Me.numFreeB4 = New ITYP.ClsITY011
        Me.cboReason4 = New System.Windows.Forms.ComboBox
        Me.numSuryo4 = New ITYP.ClsITY012
        Me.numSuryoBF4 = New ITYP.ClsITY012
        Me.numIrisu4 = New ITYP.ClsITY012
        Me.numGenkin4 = New ITYP.ClsITY012
        Me.numGenkinBF4 = New ITYP.ClsITY012
        Me.numFreeA4 = New ITYP.ClsITY011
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
        Me.numFreeB3 = New ITYP.ClsITY011
        Me.cboReason3 = New System.Windows.Forms.ComboBox
        Me.numSuryo3 = New ITYP.ClsITY012
        Me.numSuryoBF3 = New ITYP.ClsITY012
        Me.numIrisu3 = New ITYP.ClsITY012
        Me.numGenkin3 = New ITYP.ClsITY012
        Me.numGenkinBF3 = New ITYP.ClsITY012
        Me.numFreeA3 = New ITYP.ClsITY011
        Me.numGentan3 = New ITYP.ClsITY012
        Me.numTanisuBF3 = New ITYP.ClsITY012
        Me.txtHTKKbn2 = New ITYP.ClsITY011
        Me.txtHTKKbn3 = New ITYP.ClsITY011
        Me.txtHTKKbn4 = New ITYP.ClsITY011
        Me.txtHTKKbn5 = New ITYP.ClsITY011
        Me.txtHTKKbn6 = New ITYP.ClsITY011
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.txtLine3 = New ITYP.ClsITY011
        Me.txtTani3 = New ITYP.ClsITY011
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.numBandor6 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.txtShoCD6 = New ITYP.ClsITY011
        Me.txtNaibuCD6 = New ITYP.ClsITY011
        Me.btnSeizoubi6 = New System.Windows.Forms.Button
        Me.numFreeB6 = New ITYP.ClsITY011
        Me.cboReason6 = New System.Windows.Forms.ComboBox
        Me.numSuryo6 = New ITYP.ClsITY012
        Me.numSuryoBF6 = New ITYP.ClsITY012
        Me.numIrisu6 = New ITYP.ClsITY012
        Me.numGenkin6 = New ITYP.ClsITY012
        Me.numGenkinBF6 = New ITYP.ClsITY012
        Me.numFreeA6 = New ITYP.ClsITY011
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
        Me.numFreeB5 = New ITYP.ClsITY011
        Me.cboReason5 = New System.Windows.Forms.ComboBox
        Me.numSuryo5 = New ITYP.ClsITY012
        Me.numSuryoBF5 = New ITYP.ClsITY012
        Me.numIrisu5 = New ITYP.ClsITY012
        Me.numGenkin5 = New ITYP.ClsITY012
        Me.numGenkinBF5 = New ITYP.ClsITY012
        Me.numFreeA5 = New ITYP.ClsITY011
        Me.numGentan5 = New ITYP.ClsITY012
        Me.numTanisuBF5 = New ITYP.ClsITY012
        Me.txtLine5 = New ITYP.ClsITY011
        Me.txtTani5 = New ITYP.ClsITY011
        Me.txtShoNM5 = New ITYP.ClsITY011
        Me.lblSeizoubi2 = New System.Windows.Forms.Label
        Me.cboSyukabi = New System.Windows.Forms.ComboBox
        Me.lblSyukabiJ = New System.Windows.Forms.Label
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.lblStatusJ = New System.Windows.Forms.Label
        Me.cboKSeikyo = New System.Windows.Forms.ComboBox
        Me.lblKSeikyo = New System.Windows.Forms.Label
        Me.lblRenDenJ = New System.Windows.Forms.Label
        Me.lblRenDen = New System.Windows.Forms.Label
        Me.lblFreeB = New System.Windows.Forms.Label
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.txtSyukabi = New ITYP.ClsITY011
        Me.txtNouhinbi = New ITYP.ClsITY011
        Me.txtSeizoubi1 = New ITYP.ClsITY011
        Me.txtSeizoubi2 = New ITYP.ClsITY011
        Me.txtSeizoubi3 = New ITYP.ClsITY011
        Me.txtSeizoubi4 = New ITYP.ClsITY011
        Me.txtSeizoubi5 = New ITYP.ClsITY011
        Me.txtSeizoubi6 = New ITYP.ClsITY011
        Me.lblJanCD1 = New System.Windows.Forms.Label
        Me.lblJanCD2 = New System.Windows.Forms.Label
        Me.lblJanCD3 = New System.Windows.Forms.Label
        Me.lblJanCD4 = New System.Windows.Forms.Label
        Me.lblJanCD5 = New System.Windows.Forms.Label
        Me.lblJanCD6 = New System.Windows.Forms.Label
        Me.ctlToolBar2 = New System.Windows.Forms.ToolBar
        Me.tbbBack = New System.Windows.Forms.ToolBarButton
        Me.tbbForward = New System.Windows.Forms.ToolBarButton
        Me.txtUkeire1 = New ITYP.ClsITY011
        Me.txtUkeire2 = New ITYP.ClsITY011
        Me.txtUkeire3 = New ITYP.ClsITY011
        Me.txtUkeire4 = New ITYP.ClsITY011
        Me.txtUkeire5 = New ITYP.ClsITY011
        Me.txtUkeire6 = New ITYP.ClsITY011
        Me.txtHTKKbn1 = New ITYP.ClsITY011
        Me.ctlPanel.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpDen.SuspendLayout()
        Me.SuspendLayout()
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "確定"
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbCommit})
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(48, 50)
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(58, 52)
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(48, 50)
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(936, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(58, 52)
        Me.tbbBack.ImageIndex = 8
        Me.tbbBack.Text = "前へ"
        Me.tbbForward.ImageIndex = 9
        Me.tbbForward.Text = "次へ"
        Me.ctlToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbBack, Me.tbbForward})
        Me.ctlToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar2.ButtonSize = New System.Drawing.Size(48, 50)
        Me.ctlToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar2.Divider = False
        Me.ctlToolBar2.ImageList = Me.ctlImageList
        Me.ctlToolBar2.Location = New System.Drawing.Point(66, 0)
        Me.ctlToolBar2.Name = "ctlToolBar2"
        Me.ctlToolBar2.Size = New System.Drawing.Size(108, 52)
        Me.cboNouhin.Location = New System.Drawing.Point(8, 16)
        Me.cboNouhin.Size = New System.Drawing.Size(160, 20)
        Me.lblNouhin.Location = New System.Drawing.Point(174, 16)
        Me.lblNouhin.Size = New System.Drawing.Size(70, 20)
        Me.cboDen.Location = New System.Drawing.Point(250, 16)
        Me.cboDen.Size = New System.Drawing.Size(160, 20)
        Me.lblDen.Location = New System.Drawing.Point(416, 16)
        Me.lblDen.Size = New System.Drawing.Size(70, 20)
        Me.grpDen.Location = New System.Drawing.Point(8, 4)
        Me.grpDen.Size = New System.Drawing.Size(960, 44)
        Me.lblRenDen.Location = New System.Drawing.Point(8, 16)
        Me.lblRenDen.Size = New System.Drawing.Size(80, 20)
        Me.cboRenDen.Location = New System.Drawing.Point(92, 16)
        Me.cboRenDen.Size = New System.Drawing.Size(148, 20)
        Me.lblKJigyou.Location = New System.Drawing.Point(248, 16)
        Me.lblKJigyou.Size = New System.Drawing.Size(80, 20)
        Me.cboKJigyou.Location = New System.Drawing.Point(332, 16)
        Me.cboKJigyou.Size = New System.Drawing.Size(148, 20)
        Me.lblNounyu.Location = New System.Drawing.Point(488, 16)
        Me.lblNounyu.Size = New System.Drawing.Size(80, 20)
        Me.cboNounyu.Location = New System.Drawing.Point(572, 16)
        Me.cboNounyu.Size = New System.Drawing.Size(148, 20)
        Me.txtRenDen.Location = New System.Drawing.Point(728, 16)
        Me.txtRenDen.Size = New System.Drawing.Size(232, 20)
        Me.lblUnsoten.Location = New System.Drawing.Point(8, 40)
        Me.lblUnsoten.Size = New System.Drawing.Size(80, 20)
        Me.cboUnsoten.Location = New System.Drawing.Point(92, 40)
        Me.cboUnsoten.Size = New System.Drawing.Size(148, 20)
        Me.lblNounyuCD.Location = New System.Drawing.Point(248, 40)
        Me.lblNounyuCD.Size = New System.Drawing.Size(80, 20)
        Me.txtNounyuCD.Location = New System.Drawing.Point(332, 40)
        Me.txtNounyuCD.Size = New System.Drawing.Size(148, 20)
        Me.lblMise.Location = New System.Drawing.Point(488, 40)
        Me.lblMise.Size = New System.Drawing.Size(80, 20)
        Me.txtMise.Location = New System.Drawing.Point(572, 40)
        Me.txtMise.Size = New System.Drawing.Size(148, 20)
        Me.lblFree1.Location = New System.Drawing.Point(728, 40)
        Me.lblFree1.Size = New System.Drawing.Size(80, 20)
        Me.txtFree1.Location = New System.Drawing.Point(812, 40)
        Me.txtFree1.Size = New System.Drawing.Size(148, 20)
        Me.lblRenrakusaki.Location = New System.Drawing.Point(8, 64)
        Me.lblRenrakusaki.Size = New System.Drawing.Size(80, 20)
        Me.txtRenrakusaki.Location = New System.Drawing.Point(92, 64)
        Me.txtRenrakusaki.Size = New System.Drawing.Size(148, 20)
        Me.lblNounyuNM.Location = New System.Drawing.Point(248, 64)
        Me.lblNounyuNM.Size = New System.Drawing.Size(80, 20)
        Me.txtNounyuNM.Location = New System.Drawing.Point(332, 64)
        Me.txtNounyuNM.Size = New System.Drawing.Size(148, 20)
        Me.lblKSeikyoNM.Location = New System.Drawing.Point(488, 64)
        Me.lblKSeikyoNM.Size = New System.Drawing.Size(80, 20)
        Me.txtKSeikyoNM.Location = New System.Drawing.Point(572, 64)
        Me.txtKSeikyoNM.Size = New System.Drawing.Size(148, 20)
        Me.lblKSeikyoCD.Location = New System.Drawing.Point(728, 64)
        Me.lblKSeikyoCD.Size = New System.Drawing.Size(80, 20)
        Me.txtKSeikyoCD.Location = New System.Drawing.Point(812, 64)
        Me.txtKSeikyoCD.Size = New System.Drawing.Size(148, 20)
        Me.lblHattyubi.Location = New System.Drawing.Point(8, 88)
        Me.lblHattyubi.Size = New System.Drawing.Size(80, 20)
        Me.txtHattyubi.Location = New System.Drawing.Point(92, 88)
        Me.txtHattyubi.Size = New System.Drawing.Size(148, 20)
        Me.lblOkurijyo.Location = New System.Drawing.Point(248, 88)
        Me.lblOkurijyo.Size = New System.Drawing.Size(80, 20)
        Me.txtOkurijyo.Location = New System.Drawing.Point(332, 88)
        Me.txtOkurijyo.Size = New System.Drawing.Size(148, 20)
        Me.lblKaiinjigyo.Location = New System.Drawing.Point(488, 88)
        Me.lblKaiinjigyo.Size = New System.Drawing.Size(80, 20)
        Me.txtKaiinjigyo.Location = New System.Drawing.Point(572, 88)
        Me.txtKaiinjigyo.Size = New System.Drawing.Size(148, 20)
        Me.lblSNouhinbi.Location = New System.Drawing.Point(728, 88)
        Me.lblSNouhinbi.Size = New System.Drawing.Size(80, 20)
        Me.txtSNouhinbi.Location = New System.Drawing.Point(812, 88)
        Me.txtSNouhinbi.Size = New System.Drawing.Size(148, 20)
        Me.lblStatus.Location = New System.Drawing.Point(8, 112)
        Me.lblStatus.Size = New System.Drawing.Size(80, 20)
        Me.txtStatus.Location = New System.Drawing.Point(92, 112)
        Me.txtStatus.Size = New System.Drawing.Size(148, 20)
        Me.lblBMessage.Location = New System.Drawing.Point(248, 112)
        Me.lblBMessage.Size = New System.Drawing.Size(80, 20)
        Me.txtBMessage.Location = New System.Drawing.Point(332, 112)
        Me.txtBMessage.Size = New System.Drawing.Size(148, 20)
        Me.lblGenkinSumBF.Location = New System.Drawing.Point(488, 112)
        Me.lblGenkinSumBF.Size = New System.Drawing.Size(80, 20)
        Me.numGenkinSumBF.Location = New System.Drawing.Point(572, 112)
        Me.numGenkinSumBF.Size = New System.Drawing.Size(148, 20)
        Me.lblGenkinSum.Location = New System.Drawing.Point(728, 112)
        Me.lblGenkinSum.Size = New System.Drawing.Size(80, 20)
        Me.numGenkinSum.Location = New System.Drawing.Point(812, 112)
        Me.numGenkinSum.Size = New System.Drawing.Size(148, 20)
        Me.lblSyukabi.Location = New System.Drawing.Point(8, 136)
        Me.lblSyukabi.Size = New System.Drawing.Size(80, 20)
        Me.cboSyukabi.Location = New System.Drawing.Point(92, 136)
        Me.cboSyukabi.Size = New System.Drawing.Size(148, 20)
        Me.cboStatus.Location = New System.Drawing.Point(248, 136)
        Me.cboStatus.Size = New System.Drawing.Size(232, 20)
        Me.lblKSeikyo.Location = New System.Drawing.Point(488, 136)
        Me.lblKSeikyo.Size = New System.Drawing.Size(80, 20)
        Me.cboKSeikyo.Location = New System.Drawing.Point(572, 136)
        Me.cboKSeikyo.Size = New System.Drawing.Size(148, 20)
        Me.txtSyukabi.Location = New System.Drawing.Point(728, 136)
        Me.txtSyukabi.Size = New System.Drawing.Size(232, 20)
        Me.lblNouhinbi.Location = New System.Drawing.Point(8, 160)
        Me.lblNouhinbi.Size = New System.Drawing.Size(80, 20)
        Me.txtNouhinbi.Location = New System.Drawing.Point(92, 160)
        Me.txtNouhinbi.Size = New System.Drawing.Size(148, 20)
        Me.Label2.Location = New System.Drawing.Point(248, 160)
        Me.Label2.Size = New System.Drawing.Size(232, 20)
        Me.Label1.Location = New System.Drawing.Point(488, 160)
        Me.Label1.Size = New System.Drawing.Size(232, 20)
        Me.Label3.Location = New System.Drawing.Point(728, 160)
        Me.Label3.Size = New System.Drawing.Size(232, 20)
        Me.Label4.Location = New System.Drawing.Point(8, 184)
        Me.Label4.Size = New System.Drawing.Size(232, 20)
        Me.lblSeizoubi1.Location = New System.Drawing.Point(248, 184)
        Me.lblSeizoubi1.Size = New System.Drawing.Size(232, 20)
        Me.lblSeizoubi2.Location = New System.Drawing.Point(488, 184)
        Me.lblSeizoubi2.Size = New System.Drawing.Size(232, 20)
        Me.lblSyukabiJ.Location = New System.Drawing.Point(728, 184)
        Me.lblSyukabiJ.Size = New System.Drawing.Size(232, 20)
        Me.lblStatusJ.Location = New System.Drawing.Point(8, 208)
        Me.lblStatusJ.Size = New System.Drawing.Size(232, 20)
        Me.lblRenDenJ.Location = New System.Drawing.Point(248, 208)
        Me.lblRenDenJ.Size = New System.Drawing.Size(232, 20)
        Me.grpHeader.Location = New System.Drawing.Point(8, 52)
        Me.grpHeader.Size = New System.Drawing.Size(960, 240)
        Me.lblTani.Location = New System.Drawing.Point(8, 16)
        Me.lblTani.Size = New System.Drawing.Size(90, 16)
        Me.txtTani1.Location = New System.Drawing.Point(8, 70)
        Me.txtTani1.Size = New System.Drawing.Size(90, 20)
        Me.txtTani2.Location = New System.Drawing.Point(8, 140)
        Me.txtTani2.Size = New System.Drawing.Size(90, 20)
        Me.txtTani3.Location = New System.Drawing.Point(8, 210)
        Me.txtTani3.Size = New System.Drawing.Size(90, 20)
        Me.txtTani4.Location = New System.Drawing.Point(8, 280)
        Me.txtTani4.Size = New System.Drawing.Size(90, 20)
        Me.txtTani5.Location = New System.Drawing.Point(8, 350)
        Me.txtTani5.Size = New System.Drawing.Size(90, 20)
        Me.txtTani6.Location = New System.Drawing.Point(8, 420)
        Me.txtTani6.Size = New System.Drawing.Size(90, 20)
        Me.lblIrisu.Location = New System.Drawing.Point(102, 16)
        Me.lblIrisu.Size = New System.Drawing.Size(90, 16)
        Me.numIrisu1.Location = New System.Drawing.Point(102, 70)
        Me.numIrisu1.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu2.Location = New System.Drawing.Point(102, 140)
        Me.numIrisu2.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu3.Location = New System.Drawing.Point(102, 210)
        Me.numIrisu3.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu4.Location = New System.Drawing.Point(102, 280)
        Me.numIrisu4.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu5.Location = New System.Drawing.Point(102, 350)
        Me.numIrisu5.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu6.Location = New System.Drawing.Point(102, 420)
        Me.numIrisu6.Size = New System.Drawing.Size(90, 20)
        Me.lblGentan.Location = New System.Drawing.Point(196, 16)
        Me.lblGentan.Size = New System.Drawing.Size(90, 16)
        Me.numGentan1.Location = New System.Drawing.Point(196, 70)
        Me.numGentan1.Size = New System.Drawing.Size(90, 20)
        Me.numGentan2.Location = New System.Drawing.Point(196, 140)
        Me.numGentan2.Size = New System.Drawing.Size(90, 20)
        Me.numGentan3.Location = New System.Drawing.Point(196, 210)
        Me.numGentan3.Size = New System.Drawing.Size(90, 20)
        Me.numGentan4.Location = New System.Drawing.Point(196, 280)
        Me.numGentan4.Size = New System.Drawing.Size(90, 20)
        Me.numGentan5.Location = New System.Drawing.Point(196, 350)
        Me.numGentan5.Size = New System.Drawing.Size(90, 20)
        Me.numGentan6.Location = New System.Drawing.Point(196, 420)
        Me.numGentan6.Size = New System.Drawing.Size(90, 20)
        Me.lblSuryo.Location = New System.Drawing.Point(290, 16)
        Me.lblSuryo.Size = New System.Drawing.Size(90, 16)
        Me.numSuryo1.Location = New System.Drawing.Point(290, 70)
        Me.numSuryo1.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo2.Location = New System.Drawing.Point(290, 140)
        Me.numSuryo2.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo3.Location = New System.Drawing.Point(290, 210)
        Me.numSuryo3.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo4.Location = New System.Drawing.Point(290, 280)
        Me.numSuryo4.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo5.Location = New System.Drawing.Point(290, 350)
        Me.numSuryo5.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo6.Location = New System.Drawing.Point(290, 420)
        Me.numSuryo6.Size = New System.Drawing.Size(90, 20)
        Me.lblLine.Location = New System.Drawing.Point(384, 16)
        Me.lblLine.Size = New System.Drawing.Size(90, 16)
        Me.txtLine1.Location = New System.Drawing.Point(384, 70)
        Me.txtLine1.Size = New System.Drawing.Size(90, 20)
        Me.txtLine2.Location = New System.Drawing.Point(384, 140)
        Me.txtLine2.Size = New System.Drawing.Size(90, 20)
        Me.txtLine3.Location = New System.Drawing.Point(384, 210)
        Me.txtLine3.Size = New System.Drawing.Size(90, 20)
        Me.txtLine4.Location = New System.Drawing.Point(384, 280)
        Me.txtLine4.Size = New System.Drawing.Size(90, 20)
        Me.txtLine5.Location = New System.Drawing.Point(384, 350)
        Me.txtLine5.Size = New System.Drawing.Size(90, 20)
        Me.txtLine6.Location = New System.Drawing.Point(384, 420)
        Me.txtLine6.Size = New System.Drawing.Size(90, 20)
        Me.lblSuryoBF.Location = New System.Drawing.Point(478, 16)
        Me.lblSuryoBF.Size = New System.Drawing.Size(90, 16)
        Me.numSuryoBF1.Location = New System.Drawing.Point(478, 70)
        Me.numSuryoBF1.Size = New System.Drawing.Size(90, 20)
        Me.numSuryoBF2.Location = New System.Drawing.Point(478, 140)
        Me.numSuryoBF2.Size = New System.Drawing.Size(90, 20)
        Me.numSuryoBF3.Location = New System.Drawing.Point(478, 210)
        Me.numSuryoBF3.Size = New System.Drawing.Size(90, 20)
        Me.numSuryoBF4.Location = New System.Drawing.Point(478, 280)
        Me.numSuryoBF4.Size = New System.Drawing.Size(90, 20)
        Me.numSuryoBF5.Location = New System.Drawing.Point(478, 350)
        Me.numSuryoBF5.Size = New System.Drawing.Size(90, 20)
        Me.numSuryoBF6.Location = New System.Drawing.Point(478, 420)
        Me.numSuryoBF6.Size = New System.Drawing.Size(90, 20)
        Me.lblReason.Location = New System.Drawing.Point(572, 16)
        Me.lblReason.Size = New System.Drawing.Size(90, 16)
        Me.cboReason1.Location = New System.Drawing.Point(572, 70)
        Me.cboReason1.Size = New System.Drawing.Size(90, 20)
        Me.cboReason2.Location = New System.Drawing.Point(572, 140)
        Me.cboReason2.Size = New System.Drawing.Size(90, 20)
        Me.cboReason3.Location = New System.Drawing.Point(572, 210)
        Me.cboReason3.Size = New System.Drawing.Size(90, 20)
        Me.cboReason4.Location = New System.Drawing.Point(572, 280)
        Me.cboReason4.Size = New System.Drawing.Size(90, 20)
        Me.cboReason5.Location = New System.Drawing.Point(572, 350)
        Me.cboReason5.Size = New System.Drawing.Size(90, 20)
        Me.cboReason6.Location = New System.Drawing.Point(572, 420)
        Me.cboReason6.Size = New System.Drawing.Size(90, 20)
        Me.btnSeizoubi1.Location = New System.Drawing.Point(666, 70)
        Me.btnSeizoubi1.Size = New System.Drawing.Size(90, 20)
        Me.btnSeizoubi2.Location = New System.Drawing.Point(666, 140)
        Me.btnSeizoubi2.Size = New System.Drawing.Size(90, 20)
        Me.btnSeizoubi3.Location = New System.Drawing.Point(666, 210)
        Me.btnSeizoubi3.Size = New System.Drawing.Size(90, 20)
        Me.btnSeizoubi4.Location = New System.Drawing.Point(666, 280)
        Me.btnSeizoubi4.Size = New System.Drawing.Size(90, 20)
        Me.btnSeizoubi5.Location = New System.Drawing.Point(666, 350)
        Me.btnSeizoubi5.Size = New System.Drawing.Size(90, 20)
        Me.btnSeizoubi6.Location = New System.Drawing.Point(666, 420)
        Me.btnSeizoubi6.Size = New System.Drawing.Size(90, 20)
        Me.lblShoCD.Location = New System.Drawing.Point(760, 16)
        Me.lblShoCD.Size = New System.Drawing.Size(90, 16)
        Me.txtShoCD1.Location = New System.Drawing.Point(760, 70)
        Me.txtShoCD1.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD2.Location = New System.Drawing.Point(760, 140)
        Me.txtShoCD2.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD3.Location = New System.Drawing.Point(760, 210)
        Me.txtShoCD3.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD4.Location = New System.Drawing.Point(760, 280)
        Me.txtShoCD4.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD5.Location = New System.Drawing.Point(760, 350)
        Me.txtShoCD5.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD6.Location = New System.Drawing.Point(760, 420)
        Me.txtShoCD6.Size = New System.Drawing.Size(90, 20)
        Me.lblNaibuCD.Location = New System.Drawing.Point(8, 34)
        Me.lblNaibuCD.Size = New System.Drawing.Size(90, 16)
        Me.txtNaibuCD1.Location = New System.Drawing.Point(8, 92)
        Me.txtNaibuCD1.Size = New System.Drawing.Size(90, 20)
        Me.txtNaibuCD2.Location = New System.Drawing.Point(8, 162)
        Me.txtNaibuCD2.Size = New System.Drawing.Size(90, 20)
        Me.txtNaibuCD3.Location = New System.Drawing.Point(8, 232)
        Me.txtNaibuCD3.Size = New System.Drawing.Size(90, 20)
        Me.txtNaibuCD4.Location = New System.Drawing.Point(8, 302)
        Me.txtNaibuCD4.Size = New System.Drawing.Size(90, 20)
        Me.txtNaibuCD5.Location = New System.Drawing.Point(8, 372)
        Me.txtNaibuCD5.Size = New System.Drawing.Size(90, 20)
        Me.txtNaibuCD6.Location = New System.Drawing.Point(8, 442)
        Me.txtNaibuCD6.Size = New System.Drawing.Size(90, 20)
        Me.lblTanisu.Location = New System.Drawing.Point(102, 34)
        Me.lblTanisu.Size = New System.Drawing.Size(90, 16)
        Me.numTanisu1.Location = New System.Drawing.Point(102, 92)
        Me.numTanisu1.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu2.Location = New System.Drawing.Point(102, 162)
        Me.numTanisu2.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu3.Location = New System.Drawing.Point(102, 232)
        Me.numTanisu3.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu4.Location = New System.Drawing.Point(102, 302)
        Me.numTanisu4.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu5.Location = New System.Drawing.Point(102, 372)
        Me.numTanisu5.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu6.Location = New System.Drawing.Point(102, 442)
        Me.numTanisu6.Size = New System.Drawing.Size(90, 20)
        Me.lblFreeB.Location = New System.Drawing.Point(196, 34)
        Me.lblFreeB.Size = New System.Drawing.Size(90, 16)
        Me.numFreeB1.Location = New System.Drawing.Point(196, 92)
        Me.numFreeB1.Size = New System.Drawing.Size(90, 20)
        Me.numFreeB2.Location = New System.Drawing.Point(196, 162)
        Me.numFreeB2.Size = New System.Drawing.Size(90, 20)
        Me.numFreeB3.Location = New System.Drawing.Point(196, 232)
        Me.numFreeB3.Size = New System.Drawing.Size(90, 20)
        Me.numFreeB4.Location = New System.Drawing.Point(196, 302)
        Me.numFreeB4.Size = New System.Drawing.Size(90, 20)
        Me.numFreeB5.Location = New System.Drawing.Point(196, 372)
        Me.numFreeB5.Size = New System.Drawing.Size(90, 20)
        Me.numFreeB6.Location = New System.Drawing.Point(196, 442)
        Me.numFreeB6.Size = New System.Drawing.Size(90, 20)
        Me.lblGenkin.Location = New System.Drawing.Point(290, 34)
        Me.lblGenkin.Size = New System.Drawing.Size(90, 16)
        Me.numGenkin1.Location = New System.Drawing.Point(290, 92)
        Me.numGenkin1.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin2.Location = New System.Drawing.Point(290, 162)
        Me.numGenkin2.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin3.Location = New System.Drawing.Point(290, 232)
        Me.numGenkin3.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin4.Location = New System.Drawing.Point(290, 302)
        Me.numGenkin4.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin5.Location = New System.Drawing.Point(290, 372)
        Me.numGenkin5.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin6.Location = New System.Drawing.Point(290, 442)
        Me.numGenkin6.Size = New System.Drawing.Size(90, 20)
        Me.lblGenkinBF.Location = New System.Drawing.Point(384, 34)
        Me.lblGenkinBF.Size = New System.Drawing.Size(90, 16)
        Me.numGenkinBF1.Location = New System.Drawing.Point(384, 92)
        Me.numGenkinBF1.Size = New System.Drawing.Size(90, 20)
        Me.numGenkinBF2.Location = New System.Drawing.Point(384, 162)
        Me.numGenkinBF2.Size = New System.Drawing.Size(90, 20)
        Me.numGenkinBF3.Location = New System.Drawing.Point(384, 232)
        Me.numGenkinBF3.Size = New System.Drawing.Size(90, 20)
        Me.numGenkinBF4.Location = New System.Drawing.Point(384, 302)
        Me.numGenkinBF4.Size = New System.Drawing.Size(90, 20)
        Me.numGenkinBF5.Location = New System.Drawing.Point(384, 372)
        Me.numGenkinBF5.Size = New System.Drawing.Size(90, 20)
        Me.numGenkinBF6.Location = New System.Drawing.Point(384, 442)
        Me.numGenkinBF6.Size = New System.Drawing.Size(90, 20)
        Me.lblFreeA.Location = New System.Drawing.Point(478, 34)
        Me.lblFreeA.Size = New System.Drawing.Size(90, 16)
        Me.numFreeA1.Location = New System.Drawing.Point(478, 92)
        Me.numFreeA1.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA2.Location = New System.Drawing.Point(478, 162)
        Me.numFreeA2.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA3.Location = New System.Drawing.Point(478, 232)
        Me.numFreeA3.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA4.Location = New System.Drawing.Point(478, 302)
        Me.numFreeA4.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA5.Location = New System.Drawing.Point(478, 372)
        Me.numFreeA5.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA6.Location = New System.Drawing.Point(478, 442)
        Me.numFreeA6.Size = New System.Drawing.Size(90, 20)
        Me.lblTanisuBF.Location = New System.Drawing.Point(572, 34)
        Me.lblTanisuBF.Size = New System.Drawing.Size(90, 16)
        Me.numTanisuBF1.Location = New System.Drawing.Point(572, 92)
        Me.numTanisuBF1.Size = New System.Drawing.Size(90, 20)
        Me.numTanisuBF2.Location = New System.Drawing.Point(572, 162)
        Me.numTanisuBF2.Size = New System.Drawing.Size(90, 20)
        Me.numTanisuBF3.Location = New System.Drawing.Point(572, 232)
        Me.numTanisuBF3.Size = New System.Drawing.Size(90, 20)
        Me.numTanisuBF4.Location = New System.Drawing.Point(572, 302)
        Me.numTanisuBF4.Size = New System.Drawing.Size(90, 20)
        Me.numTanisuBF5.Location = New System.Drawing.Point(572, 372)
        Me.numTanisuBF5.Size = New System.Drawing.Size(90, 20)
        Me.numTanisuBF6.Location = New System.Drawing.Point(572, 442)
        Me.numTanisuBF6.Size = New System.Drawing.Size(90, 20)
        Me.lblShoNM.Location = New System.Drawing.Point(666, 34)
        Me.lblShoNM.Size = New System.Drawing.Size(90, 16)
        Me.txtShoNM1.Location = New System.Drawing.Point(666, 92)
        Me.txtShoNM1.Size = New System.Drawing.Size(90, 20)
        Me.txtShoNM2.Location = New System.Drawing.Point(666, 162)
        Me.txtShoNM2.Size = New System.Drawing.Size(90, 20)
        Me.txtShoNM3.Location = New System.Drawing.Point(666, 232)
        Me.txtShoNM3.Size = New System.Drawing.Size(90, 20)
        Me.txtShoNM4.Location = New System.Drawing.Point(666, 302)
        Me.txtShoNM4.Size = New System.Drawing.Size(90, 20)
        Me.txtShoNM5.Location = New System.Drawing.Point(666, 372)
        Me.txtShoNM5.Size = New System.Drawing.Size(90, 20)
        Me.txtShoNM6.Location = New System.Drawing.Point(666, 442)
        Me.txtShoNM6.Size = New System.Drawing.Size(90, 20)
        Me.lblBandor.Location = New System.Drawing.Point(760, 34)
        Me.lblBandor.Size = New System.Drawing.Size(90, 16)
        Me.numBandor1.Location = New System.Drawing.Point(760, 92)
        Me.numBandor1.Size = New System.Drawing.Size(90, 20)
        Me.numBandor2.Location = New System.Drawing.Point(760, 162)
        Me.numBandor2.Size = New System.Drawing.Size(90, 20)
        Me.numBandor3.Location = New System.Drawing.Point(760, 232)
        Me.numBandor3.Size = New System.Drawing.Size(90, 20)
        Me.numBandor4.Location = New System.Drawing.Point(760, 302)
        Me.numBandor4.Size = New System.Drawing.Size(90, 20)
        Me.numBandor5.Location = New System.Drawing.Point(760, 372)
        Me.numBandor5.Size = New System.Drawing.Size(90, 20)
        Me.numBandor6.Location = New System.Drawing.Point(760, 442)
        Me.numBandor6.Size = New System.Drawing.Size(90, 20)
        Me.txtHTKKbn1.Location = New System.Drawing.Point(8, 114)
        Me.txtHTKKbn1.Size = New System.Drawing.Size(90, 20)
        Me.txtHTKKbn2.Location = New System.Drawing.Point(8, 184)
        Me.txtHTKKbn2.Size = New System.Drawing.Size(90, 20)
        Me.txtHTKKbn3.Location = New System.Drawing.Point(8, 254)
        Me.txtHTKKbn3.Size = New System.Drawing.Size(90, 20)
        Me.txtHTKKbn4.Location = New System.Drawing.Point(8, 324)
        Me.txtHTKKbn4.Size = New System.Drawing.Size(90, 20)
        Me.txtHTKKbn5.Location = New System.Drawing.Point(8, 394)
        Me.txtHTKKbn5.Size = New System.Drawing.Size(90, 20)
        Me.txtHTKKbn6.Location = New System.Drawing.Point(8, 464)
        Me.txtHTKKbn6.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi1.Location = New System.Drawing.Point(102, 114)
        Me.txtSeizoubi1.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi2.Location = New System.Drawing.Point(102, 184)
        Me.txtSeizoubi2.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi3.Location = New System.Drawing.Point(102, 254)
        Me.txtSeizoubi3.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi4.Location = New System.Drawing.Point(102, 324)
        Me.txtSeizoubi4.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi5.Location = New System.Drawing.Point(102, 394)
        Me.txtSeizoubi5.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi6.Location = New System.Drawing.Point(102, 464)
        Me.txtSeizoubi6.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD.Location = New System.Drawing.Point(196, 52)
        Me.lblJanCD.Size = New System.Drawing.Size(90, 16)
        Me.lblJanCD1.Location = New System.Drawing.Point(196, 114)
        Me.lblJanCD1.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD2.Location = New System.Drawing.Point(196, 184)
        Me.lblJanCD2.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD3.Location = New System.Drawing.Point(196, 254)
        Me.lblJanCD3.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD4.Location = New System.Drawing.Point(196, 324)
        Me.lblJanCD4.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD5.Location = New System.Drawing.Point(196, 394)
        Me.lblJanCD5.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD6.Location = New System.Drawing.Point(196, 464)
        Me.lblJanCD6.Size = New System.Drawing.Size(90, 20)
        Me.txtUkeire1.Location = New System.Drawing.Point(290, 114)
        Me.txtUkeire1.Size = New System.Drawing.Size(90, 20)
        Me.txtUkeire2.Location = New System.Drawing.Point(290, 184)
        Me.txtUkeire2.Size = New System.Drawing.Size(90, 20)
        Me.txtUkeire3.Location = New System.Drawing.Point(290, 254)
        Me.txtUkeire3.Size = New System.Drawing.Size(90, 20)
        Me.txtUkeire4.Location = New System.Drawing.Point(290, 324)
        Me.txtUkeire4.Size = New System.Drawing.Size(90, 20)
        Me.txtUkeire5.Location = New System.Drawing.Point(290, 394)
        Me.txtUkeire5.Size = New System.Drawing.Size(90, 20)
        Me.txtUkeire6.Location = New System.Drawing.Point(290, 464)
        Me.txtUkeire6.Size = New System.Drawing.Size(90, 20)
        Me.ctlVScrollBar.Location = New System.Drawing.Point(936, 16)
        Me.ctlVScrollBar.Size = New System.Drawing.Size(17, 482)
        Me.ctlPictureBox.Location = New System.Drawing.Point(8, 16)
        Me.ctlPictureBox.Size = New System.Drawing.Size(920, 482)
        Me.grpDetail.Location = New System.Drawing.Point(8, 296)
        Me.grpDetail.Size = New System.Drawing.Size(960, 506)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Label3"
        Me.Label3.TabIndex = 2
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Label4"
        Me.Label4.TabIndex = 3
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.TabIndex = 4
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Text = "grpHeader"
        Me.grpHeader.TabIndex = 5
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Text = "grpDetail"
        Me.grpDetail.TabIndex = 6
        Me.grpDen.Name = "grpDen"
        Me.grpDen.Text = "grpDen"
        Me.grpDen.TabIndex = 7
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Text = "Tani"
        Me.lblTani.TabIndex = 8
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Text = "Irisu"
        Me.lblIrisu.TabIndex = 9
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Text = "Gentan"
        Me.lblGentan.TabIndex = 10
        Me.lblSuryo.Name = "lblSuryo"
        Me.lblSuryo.Text = "Suryo"
        Me.lblSuryo.TabIndex = 11
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Text = "Line"
        Me.lblLine.TabIndex = 12
        Me.txtTani1.Name = "txtTani1"
        Me.txtTani1.TabIndex = 13
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.TabIndex = 14
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.TabIndex = 15
        Me.numSuryo1.Name = "numSuryo1"
        Me.numSuryo1.TabIndex = 16
        Me.txtLine1.Name = "txtLine1"
        Me.txtLine1.TabIndex = 17
        Me.numSuryoBF1.Name = "numSuryoBF1"
        Me.numSuryoBF1.TabIndex = 18
        Me.ctlPictureBox.Name = "ctlPictureBox"
        Me.ctlPictureBox.TabIndex = 19
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.TabIndex = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.TabIndex = 21
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Text = "Nouhin"
        Me.lblNouhin.TabIndex = 22
        Me.cboDen.Name = "cboDen"
        Me.cboDen.TabIndex = 23
        Me.lblDen.Name = "lblDen"
        Me.lblDen.Text = "Den"
        Me.lblDen.TabIndex = 24
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Text = "Reason"
        Me.lblReason.TabIndex = 25
        Me.cboReason1.Name = "cboReason1"
        Me.cboReason1.TabIndex = 26
        Me.lblSuryoBF.Name = "lblSuryoBF"
        Me.lblSuryoBF.Text = "SuryoBF"
        Me.lblSuryoBF.TabIndex = 27
        Me.cboRenDen.Name = "cboRenDen"
        Me.cboRenDen.TabIndex = 28
        Me.cboKJigyou.Name = "cboKJigyou"
        Me.cboKJigyou.TabIndex = 29
        Me.lblKJigyou.Name = "lblKJigyou"
        Me.lblKJigyou.Text = "KJigyou"
        Me.lblKJigyou.TabIndex = 30
        Me.cboNounyu.Name = "cboNounyu"
        Me.cboNounyu.TabIndex = 31
        Me.lblNounyu.Name = "lblNounyu"
        Me.lblNounyu.Text = "Nounyu"
        Me.lblNounyu.TabIndex = 32
        Me.txtRenDen.Name = "txtRenDen"
        Me.txtRenDen.TabIndex = 33
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Text = "Free1"
        Me.lblFree1.TabIndex = 34
        Me.lblRenrakusaki.Name = "lblRenrakusaki"
        Me.lblRenrakusaki.Text = "Renrakusaki"
        Me.lblRenrakusaki.TabIndex = 35
        Me.cboUnsoten.Name = "cboUnsoten"
        Me.cboUnsoten.TabIndex = 36
        Me.lblKaiinjigyo.Name = "lblKaiinjigyo"
        Me.lblKaiinjigyo.Text = "Kaiinjigyo"
        Me.lblKaiinjigyo.TabIndex = 37
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TabIndex = 38
        Me.lblOkurijyo.Name = "lblOkurijyo"
        Me.lblOkurijyo.Text = "Okurijyo"
        Me.lblOkurijyo.TabIndex = 39
        Me.lblUnsoten.Name = "lblUnsoten"
        Me.lblUnsoten.Text = "Unsoten"
        Me.lblUnsoten.TabIndex = 40
        Me.lblBMessage.Name = "lblBMessage"
        Me.lblBMessage.Text = "BMessage"
        Me.lblBMessage.TabIndex = 41
        Me.txtNounyuCD.Name = "txtNounyuCD"
        Me.txtNounyuCD.TabIndex = 42
        Me.txtMise.Name = "txtMise"
        Me.txtMise.TabIndex = 43
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.TabIndex = 44
        Me.txtRenrakusaki.Name = "txtRenrakusaki"
        Me.txtRenrakusaki.TabIndex = 45
        Me.txtNounyuNM.Name = "txtNounyuNM"
        Me.txtNounyuNM.TabIndex = 46
        Me.txtKSeikyoNM.Name = "txtKSeikyoNM"
        Me.txtKSeikyoNM.TabIndex = 47
        Me.txtKSeikyoCD.Name = "txtKSeikyoCD"
        Me.txtKSeikyoCD.TabIndex = 48
        Me.txtHattyubi.Name = "txtHattyubi"
        Me.txtHattyubi.TabIndex = 49
        Me.lblMise.Name = "lblMise"
        Me.lblMise.Text = "Mise"
        Me.lblMise.TabIndex = 50
        Me.lblNounyuCD.Name = "lblNounyuCD"
        Me.lblNounyuCD.Text = "NounyuCD"
        Me.lblNounyuCD.TabIndex = 51
        Me.txtOkurijyo.Name = "txtOkurijyo"
        Me.txtOkurijyo.TabIndex = 52
        Me.txtKaiinjigyo.Name = "txtKaiinjigyo"
        Me.txtKaiinjigyo.TabIndex = 53
        Me.lblSyukabi.Name = "lblSyukabi"
        Me.lblSyukabi.Text = "Syukabi"
        Me.lblSyukabi.TabIndex = 54
        Me.lblHattyubi.Name = "lblHattyubi"
        Me.lblHattyubi.Text = "Hattyubi"
        Me.lblHattyubi.TabIndex = 55
        Me.lblNouhinbi.Name = "lblNouhinbi"
        Me.lblNouhinbi.Text = "Nouhinbi"
        Me.lblNouhinbi.TabIndex = 56
        Me.lblSNouhinbi.Name = "lblSNouhinbi"
        Me.lblSNouhinbi.Text = "SNouhinbi"
        Me.lblSNouhinbi.TabIndex = 57
        Me.lblKSeikyoCD.Name = "lblKSeikyoCD"
        Me.lblKSeikyoCD.Text = "KSeikyoCD"
        Me.lblKSeikyoCD.TabIndex = 58
        Me.lblNounyuNM.Name = "lblNounyuNM"
        Me.lblNounyuNM.Text = "NounyuNM"
        Me.lblNounyuNM.TabIndex = 59
        Me.lblKSeikyoNM.Name = "lblKSeikyoNM"
        Me.lblKSeikyoNM.Text = "KSeikyoNM"
        Me.lblKSeikyoNM.TabIndex = 60
        Me.txtSNouhinbi.Name = "txtSNouhinbi"
        Me.txtSNouhinbi.TabIndex = 61
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.TabIndex = 62
        Me.txtBMessage.Name = "txtBMessage"
        Me.txtBMessage.TabIndex = 63
        Me.btnSeizoubi1.Name = "btnSeizoubi1"
        Me.btnSeizoubi1.TabIndex = 64
        Me.txtShoCD1.Name = "txtShoCD1"
        Me.txtShoCD1.TabIndex = 65
        Me.txtNaibuCD1.Name = "txtNaibuCD1"
        Me.txtNaibuCD1.TabIndex = 66
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Text = "Tanisu"
        Me.lblTanisu.TabIndex = 67
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.TabIndex = 68
        Me.lblShoCD.Name = "lblShoCD"
        Me.lblShoCD.Text = "ShoCD"
        Me.lblShoCD.TabIndex = 69
        Me.lblNaibuCD.Name = "lblNaibuCD"
        Me.lblNaibuCD.Text = "NaibuCD"
        Me.lblNaibuCD.TabIndex = 70
        Me.numFreeB1.Name = "numFreeB1"
        Me.numFreeB1.TabIndex = 71
        Me.numGenkinSumBF.Name = "numGenkinSumBF"
        Me.numGenkinSumBF.TabIndex = 72
        Me.numGenkinSum.Name = "numGenkinSum"
        Me.numGenkinSum.TabIndex = 73
        Me.lblGenkinSumBF.Name = "lblGenkinSumBF"
        Me.lblGenkinSumBF.Text = "GenkinSumBF"
        Me.lblGenkinSumBF.TabIndex = 74
        Me.lblGenkinSum.Name = "lblGenkinSum"
        Me.lblGenkinSum.Text = "GenkinSum"
        Me.lblGenkinSum.TabIndex = 75
        Me.numGenkin1.Name = "numGenkin1"
        Me.numGenkin1.TabIndex = 76
        Me.numGenkinBF1.Name = "numGenkinBF1"
        Me.numGenkinBF1.TabIndex = 77
        Me.numFreeA1.Name = "numFreeA1"
        Me.numFreeA1.TabIndex = 78
        Me.numTanisuBF1.Name = "numTanisuBF1"
        Me.numTanisuBF1.TabIndex = 79
        Me.lblGenkin.Name = "lblGenkin"
        Me.lblGenkin.Text = "Genkin"
        Me.lblGenkin.TabIndex = 80
        Me.lblGenkinBF.Name = "lblGenkinBF"
        Me.lblGenkinBF.Text = "GenkinBF"
        Me.lblGenkinBF.TabIndex = 81
        Me.lblTanisuBF.Name = "lblTanisuBF"
        Me.lblTanisuBF.Text = "TanisuBF"
        Me.lblTanisuBF.TabIndex = 82
        Me.lblBandor.Name = "lblBandor"
        Me.lblBandor.Text = "Bandor"
        Me.lblBandor.TabIndex = 83
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Text = "ShoNM"
        Me.lblShoNM.TabIndex = 84
        Me.txtShoNM1.Name = "txtShoNM1"
        Me.txtShoNM1.TabIndex = 85
        Me.lblJanCD.Name = "lblJanCD"
        Me.lblJanCD.Text = "JanCD"
        Me.lblJanCD.TabIndex = 86
        Me.numBandor1.Name = "numBandor1"
        Me.numBandor1.TabIndex = 87
        Me.lblSeizoubi1.Name = "lblSeizoubi1"
        Me.lblSeizoubi1.Text = "Seizoubi1"
        Me.lblSeizoubi1.TabIndex = 88
        Me.numBandor2.Name = "numBandor2"
        Me.numBandor2.TabIndex = 89
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.TabIndex = 90
        Me.txtShoCD2.Name = "txtShoCD2"
        Me.txtShoCD2.TabIndex = 91
        Me.txtNaibuCD2.Name = "txtNaibuCD2"
        Me.txtNaibuCD2.TabIndex = 92
        Me.btnSeizoubi2.Name = "btnSeizoubi2"
        Me.btnSeizoubi2.TabIndex = 93
        Me.numFreeB2.Name = "numFreeB2"
        Me.numFreeB2.TabIndex = 94
        Me.cboReason2.Name = "cboReason2"
        Me.cboReason2.TabIndex = 95
        Me.numSuryo2.Name = "numSuryo2"
        Me.numSuryo2.TabIndex = 96
        Me.numSuryoBF2.Name = "numSuryoBF2"
        Me.numSuryoBF2.TabIndex = 97
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.TabIndex = 98
        Me.numGenkin2.Name = "numGenkin2"
        Me.numGenkin2.TabIndex = 99
        Me.numGenkinBF2.Name = "numGenkinBF2"
        Me.numGenkinBF2.TabIndex = 100
        Me.numFreeA2.Name = "numFreeA2"
        Me.numFreeA2.TabIndex = 101
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.TabIndex = 102
        Me.numTanisuBF2.Name = "numTanisuBF2"
        Me.numTanisuBF2.TabIndex = 103
        Me.txtLine2.Name = "txtLine2"
        Me.txtLine2.TabIndex = 104
        Me.txtTani2.Name = "txtTani2"
        Me.txtTani2.TabIndex = 105
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.TabIndex = 106
        Me.numBandor4.Name = "numBandor4"
        Me.numBandor4.TabIndex = 107
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.TabIndex = 108
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.TabIndex = 109
        Me.txtNaibuCD4.Name = "txtNaibuCD4"
        Me.txtNaibuCD4.TabIndex = 110
        Me.btnSeizoubi4.Name = "btnSeizoubi4"
        Me.btnSeizoubi4.TabIndex = 111
        Me.numFreeB4.Name = "numFreeB4"
        Me.numFreeB4.TabIndex = 112
        Me.cboReason4.Name = "cboReason4"
        Me.cboReason4.TabIndex = 113
        Me.numSuryo4.Name = "numSuryo4"
        Me.numSuryo4.TabIndex = 114
        Me.numSuryoBF4.Name = "numSuryoBF4"
        Me.numSuryoBF4.TabIndex = 115
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.TabIndex = 116
        Me.numGenkin4.Name = "numGenkin4"
        Me.numGenkin4.TabIndex = 117
        Me.numGenkinBF4.Name = "numGenkinBF4"
        Me.numGenkinBF4.TabIndex = 118
        Me.numFreeA4.Name = "numFreeA4"
        Me.numFreeA4.TabIndex = 119
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.TabIndex = 120
        Me.numTanisuBF4.Name = "numTanisuBF4"
        Me.numTanisuBF4.TabIndex = 121
        Me.txtLine4.Name = "txtLine4"
        Me.txtLine4.TabIndex = 122
        Me.txtTani4.Name = "txtTani4"
        Me.txtTani4.TabIndex = 123
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.TabIndex = 124
        Me.numBandor3.Name = "numBandor3"
        Me.numBandor3.TabIndex = 125
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.TabIndex = 126
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.TabIndex = 127
        Me.txtNaibuCD3.Name = "txtNaibuCD3"
        Me.txtNaibuCD3.TabIndex = 128
        Me.btnSeizoubi3.Name = "btnSeizoubi3"
        Me.btnSeizoubi3.TabIndex = 129
        Me.numFreeB3.Name = "numFreeB3"
        Me.numFreeB3.TabIndex = 130
        Me.cboReason3.Name = "cboReason3"
        Me.cboReason3.TabIndex = 131
        Me.numSuryo3.Name = "numSuryo3"
        Me.numSuryo3.TabIndex = 132
        Me.numSuryoBF3.Name = "numSuryoBF3"
        Me.numSuryoBF3.TabIndex = 133
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.TabIndex = 134
        Me.numGenkin3.Name = "numGenkin3"
        Me.numGenkin3.TabIndex = 135
        Me.numGenkinBF3.Name = "numGenkinBF3"
        Me.numGenkinBF3.TabIndex = 136
        Me.numFreeA3.Name = "numFreeA3"
        Me.numFreeA3.TabIndex = 137
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.TabIndex = 138
        Me.numTanisuBF3.Name = "numTanisuBF3"
        Me.numTanisuBF3.TabIndex = 139
        Me.txtHTKKbn2.Name = "txtHTKKbn2"
        Me.txtHTKKbn2.TabIndex = 140
        Me.txtHTKKbn3.Name = "txtHTKKbn3"
        Me.txtHTKKbn3.TabIndex = 141
        Me.txtHTKKbn4.Name = "txtHTKKbn4"
        Me.txtHTKKbn4.TabIndex = 142
        Me.txtHTKKbn5.Name = "txtHTKKbn5"
        Me.txtHTKKbn5.TabIndex = 143
        Me.txtHTKKbn6.Name = "txtHTKKbn6"
        Me.txtHTKKbn6.TabIndex = 144
        Me.txtLine3.Name = "txtLine3"
        Me.txtLine3.TabIndex = 145
        Me.txtTani3.Name = "txtTani3"
        Me.txtTani3.TabIndex = 146
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.TabIndex = 147
        Me.numBandor6.Name = "numBandor6"
        Me.numBandor6.TabIndex = 148
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.TabIndex = 149
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.TabIndex = 150
        Me.txtNaibuCD6.Name = "txtNaibuCD6"
        Me.txtNaibuCD6.TabIndex = 151
        Me.btnSeizoubi6.Name = "btnSeizoubi6"
        Me.btnSeizoubi6.TabIndex = 152
        Me.numFreeB6.Name = "numFreeB6"
        Me.numFreeB6.TabIndex = 153
        Me.cboReason6.Name = "cboReason6"
        Me.cboReason6.TabIndex = 154
        Me.numSuryo6.Name = "numSuryo6"
        Me.numSuryo6.TabIndex = 155
        Me.numSuryoBF6.Name = "numSuryoBF6"
        Me.numSuryoBF6.TabIndex = 156
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.TabIndex = 157
        Me.numGenkin6.Name = "numGenkin6"
        Me.numGenkin6.TabIndex = 158
        Me.numGenkinBF6.Name = "numGenkinBF6"
        Me.numGenkinBF6.TabIndex = 159
        Me.numFreeA6.Name = "numFreeA6"
        Me.numFreeA6.TabIndex = 160
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.TabIndex = 161
        Me.numTanisuBF6.Name = "numTanisuBF6"
        Me.numTanisuBF6.TabIndex = 162
        Me.txtLine6.Name = "txtLine6"
        Me.txtLine6.TabIndex = 163
        Me.txtTani6.Name = "txtTani6"
        Me.txtTani6.TabIndex = 164
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.TabIndex = 165
        Me.numBandor5.Name = "numBandor5"
        Me.numBandor5.TabIndex = 166
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.TabIndex = 167
        Me.txtShoCD5.Name = "txtShoCD5"
        Me.txtShoCD5.TabIndex = 168
        Me.txtNaibuCD5.Name = "txtNaibuCD5"
        Me.txtNaibuCD5.TabIndex = 169
        Me.btnSeizoubi5.Name = "btnSeizoubi5"
        Me.btnSeizoubi5.TabIndex = 170
        Me.numFreeB5.Name = "numFreeB5"
        Me.numFreeB5.TabIndex = 171
        Me.cboReason5.Name = "cboReason5"
        Me.cboReason5.TabIndex = 172
        Me.numSuryo5.Name = "numSuryo5"
        Me.numSuryo5.TabIndex = 173
        Me.numSuryoBF5.Name = "numSuryoBF5"
        Me.numSuryoBF5.TabIndex = 174
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.TabIndex = 175
        Me.numGenkin5.Name = "numGenkin5"
        Me.numGenkin5.TabIndex = 176
        Me.numGenkinBF5.Name = "numGenkinBF5"
        Me.numGenkinBF5.TabIndex = 177
        Me.numFreeA5.Name = "numFreeA5"
        Me.numFreeA5.TabIndex = 178
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.TabIndex = 179
        Me.numTanisuBF5.Name = "numTanisuBF5"
        Me.numTanisuBF5.TabIndex = 180
        Me.txtLine5.Name = "txtLine5"
        Me.txtLine5.TabIndex = 181
        Me.txtTani5.Name = "txtTani5"
        Me.txtTani5.TabIndex = 182
        Me.txtShoNM5.Name = "txtShoNM5"
        Me.txtShoNM5.TabIndex = 183
        Me.lblSeizoubi2.Name = "lblSeizoubi2"
        Me.lblSeizoubi2.Text = "Seizoubi2"
        Me.lblSeizoubi2.TabIndex = 184
        Me.cboSyukabi.Name = "cboSyukabi"
        Me.cboSyukabi.TabIndex = 185
        Me.lblSyukabiJ.Name = "lblSyukabiJ"
        Me.lblSyukabiJ.Text = "SyukabiJ"
        Me.lblSyukabiJ.TabIndex = 186
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.TabIndex = 187
        Me.lblStatusJ.Name = "lblStatusJ"
        Me.lblStatusJ.Text = "StatusJ"
        Me.lblStatusJ.TabIndex = 188
        Me.cboKSeikyo.Name = "cboKSeikyo"
        Me.cboKSeikyo.TabIndex = 189
        Me.lblKSeikyo.Name = "lblKSeikyo"
        Me.lblKSeikyo.Text = "KSeikyo"
        Me.lblKSeikyo.TabIndex = 190
        Me.lblRenDenJ.Name = "lblRenDenJ"
        Me.lblRenDenJ.Text = "RenDenJ"
        Me.lblRenDenJ.TabIndex = 191
        Me.lblRenDen.Name = "lblRenDen"
        Me.lblRenDen.Text = "RenDen"
        Me.lblRenDen.TabIndex = 192
        Me.lblFreeB.Name = "lblFreeB"
        Me.lblFreeB.Text = "FreeB"
        Me.lblFreeB.TabIndex = 193
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Text = "FreeA"
        Me.lblFreeA.TabIndex = 194
        Me.txtSyukabi.Name = "txtSyukabi"
        Me.txtSyukabi.TabIndex = 195
        Me.txtNouhinbi.Name = "txtNouhinbi"
        Me.txtNouhinbi.TabIndex = 196
        Me.txtSeizoubi1.Name = "txtSeizoubi1"
        Me.txtSeizoubi1.TabIndex = 197
        Me.txtSeizoubi2.Name = "txtSeizoubi2"
        Me.txtSeizoubi2.TabIndex = 198
        Me.txtSeizoubi3.Name = "txtSeizoubi3"
        Me.txtSeizoubi3.TabIndex = 199
        Me.txtSeizoubi4.Name = "txtSeizoubi4"
        Me.txtSeizoubi4.TabIndex = 200
        Me.txtSeizoubi5.Name = "txtSeizoubi5"
        Me.txtSeizoubi5.TabIndex = 201
        Me.txtSeizoubi6.Name = "txtSeizoubi6"
        Me.txtSeizoubi6.TabIndex = 202
        Me.lblJanCD1.Name = "lblJanCD1"
        Me.lblJanCD1.Text = "JanCD1"
        Me.lblJanCD1.TabIndex = 203
        Me.lblJanCD2.Name = "lblJanCD2"
        Me.lblJanCD2.Text = "JanCD2"
        Me.lblJanCD2.TabIndex = 204
        Me.lblJanCD3.Name = "lblJanCD3"
        Me.lblJanCD3.Text = "JanCD3"
        Me.lblJanCD3.TabIndex = 205
        Me.lblJanCD4.Name = "lblJanCD4"
        Me.lblJanCD4.Text = "JanCD4"
        Me.lblJanCD4.TabIndex = 206
        Me.lblJanCD5.Name = "lblJanCD5"
        Me.lblJanCD5.Text = "JanCD5"
        Me.lblJanCD5.TabIndex = 207
        Me.lblJanCD6.Name = "lblJanCD6"
        Me.lblJanCD6.Text = "JanCD6"
        Me.lblJanCD6.TabIndex = 208
        Me.txtUkeire1.Name = "txtUkeire1"
        Me.txtUkeire1.TabIndex = 209
        Me.txtUkeire2.Name = "txtUkeire2"
        Me.txtUkeire2.TabIndex = 210
        Me.txtUkeire3.Name = "txtUkeire3"
        Me.txtUkeire3.TabIndex = 211
        Me.txtUkeire4.Name = "txtUkeire4"
        Me.txtUkeire4.TabIndex = 212
        Me.txtUkeire5.Name = "txtUkeire5"
        Me.txtUkeire5.TabIndex = 213
        Me.txtUkeire6.Name = "txtUkeire6"
        Me.txtUkeire6.TabIndex = 214
        Me.txtHTKKbn1.Name = "txtHTKKbn1"
        Me.txtHTKKbn1.TabIndex = 215
        Me.ctlPictureBox.BackColor = System.Drawing.Color.Crimson
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Size = New System.Drawing.Size(992, 669)
        Me.ctlPanel.AutoScroll = True
        Me.ctlPanel.Controls.Add(Me.grpHeader)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Controls.Add(Me.grpDen)
        Me.grpHeader.Controls.Add(Me.Label2)
        Me.grpHeader.Controls.Add(Me.Label1)
        Me.grpHeader.Controls.Add(Me.Label3)
        Me.grpHeader.Controls.Add(Me.Label4)
        Me.grpHeader.Controls.Add(Me.cboRenDen)
        Me.grpHeader.Controls.Add(Me.cboKJigyou)
        Me.grpHeader.Controls.Add(Me.lblKJigyou)
        Me.grpHeader.Controls.Add(Me.cboNounyu)
        Me.grpHeader.Controls.Add(Me.lblNounyu)
        Me.grpHeader.Controls.Add(Me.txtRenDen)
        Me.grpHeader.Controls.Add(Me.lblFree1)
        Me.grpHeader.Controls.Add(Me.lblRenrakusaki)
        Me.grpHeader.Controls.Add(Me.cboUnsoten)
        Me.grpHeader.Controls.Add(Me.lblKaiinjigyo)
        Me.grpHeader.Controls.Add(Me.lblStatus)
        Me.grpHeader.Controls.Add(Me.lblOkurijyo)
        Me.grpHeader.Controls.Add(Me.lblUnsoten)
        Me.grpHeader.Controls.Add(Me.lblBMessage)
        Me.grpHeader.Controls.Add(Me.txtNounyuCD)
        Me.grpHeader.Controls.Add(Me.txtMise)
        Me.grpHeader.Controls.Add(Me.txtFree1)
        Me.grpHeader.Controls.Add(Me.txtRenrakusaki)
        Me.grpHeader.Controls.Add(Me.txtNounyuNM)
        Me.grpHeader.Controls.Add(Me.txtKSeikyoNM)
        Me.grpHeader.Controls.Add(Me.txtKSeikyoCD)
        Me.grpHeader.Controls.Add(Me.txtHattyubi)
        Me.grpHeader.Controls.Add(Me.lblMise)
        Me.grpHeader.Controls.Add(Me.lblNounyuCD)
        Me.grpHeader.Controls.Add(Me.txtOkurijyo)
        Me.grpHeader.Controls.Add(Me.txtKaiinjigyo)
        Me.grpHeader.Controls.Add(Me.lblSyukabi)
        Me.grpHeader.Controls.Add(Me.lblHattyubi)
        Me.grpHeader.Controls.Add(Me.lblNouhinbi)
        Me.grpHeader.Controls.Add(Me.lblSNouhinbi)
        Me.grpHeader.Controls.Add(Me.lblKSeikyoCD)
        Me.grpHeader.Controls.Add(Me.lblNounyuNM)
        Me.grpHeader.Controls.Add(Me.lblKSeikyoNM)
        Me.grpHeader.Controls.Add(Me.txtSNouhinbi)
        Me.grpHeader.Controls.Add(Me.txtStatus)
        Me.grpHeader.Controls.Add(Me.txtBMessage)
        Me.grpHeader.Controls.Add(Me.numGenkinSumBF)
        Me.grpHeader.Controls.Add(Me.numGenkinSum)
        Me.grpHeader.Controls.Add(Me.lblGenkinSumBF)
        Me.grpHeader.Controls.Add(Me.lblGenkinSum)
        Me.grpHeader.Controls.Add(Me.lblSeizoubi1)
        Me.grpHeader.Controls.Add(Me.lblSeizoubi2)
        Me.grpHeader.Controls.Add(Me.cboSyukabi)
        Me.grpHeader.Controls.Add(Me.lblSyukabiJ)
        Me.grpHeader.Controls.Add(Me.cboStatus)
        Me.grpHeader.Controls.Add(Me.lblStatusJ)
        Me.grpHeader.Controls.Add(Me.cboKSeikyo)
        Me.grpHeader.Controls.Add(Me.lblKSeikyo)
        Me.grpHeader.Controls.Add(Me.lblRenDenJ)
        Me.grpHeader.Controls.Add(Me.lblRenDen)
        Me.grpHeader.Controls.Add(Me.txtSyukabi)
        Me.grpHeader.Controls.Add(Me.txtNouhinbi)
        Me.grpDetail.Controls.Add(Me.lblTani)
        Me.grpDetail.Controls.Add(Me.lblIrisu)
        Me.grpDetail.Controls.Add(Me.lblGentan)
        Me.grpDetail.Controls.Add(Me.lblSuryo)
        Me.grpDetail.Controls.Add(Me.lblLine)
        Me.grpDetail.Controls.Add(Me.txtTani1)
        Me.grpDetail.Controls.Add(Me.numIrisu1)
        Me.grpDetail.Controls.Add(Me.numGentan1)
        Me.grpDetail.Controls.Add(Me.numSuryo1)
        Me.grpDetail.Controls.Add(Me.txtLine1)
        Me.grpDetail.Controls.Add(Me.numSuryoBF1)
        Me.grpDetail.Controls.Add(Me.ctlVScrollBar)
        Me.grpDetail.Controls.Add(Me.lblReason)
        Me.grpDetail.Controls.Add(Me.cboReason1)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi1)
        Me.grpDetail.Controls.Add(Me.txtShoCD1)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD1)
        Me.grpDetail.Controls.Add(Me.lblTanisu)
        Me.grpDetail.Controls.Add(Me.numTanisu1)
        Me.grpDetail.Controls.Add(Me.lblShoCD)
        Me.grpDetail.Controls.Add(Me.lblNaibuCD)
        Me.grpDetail.Controls.Add(Me.numFreeB1)
        Me.grpDetail.Controls.Add(Me.numGenkin1)
        Me.grpDetail.Controls.Add(Me.numGenkinBF1)
        Me.grpDetail.Controls.Add(Me.numFreeA1)
        Me.grpDetail.Controls.Add(Me.numTanisuBF1)
        Me.grpDetail.Controls.Add(Me.lblGenkin)
        Me.grpDetail.Controls.Add(Me.lblGenkinBF)
        Me.grpDetail.Controls.Add(Me.lblTanisuBF)
        Me.grpDetail.Controls.Add(Me.lblBandor)
        Me.grpDetail.Controls.Add(Me.lblShoNM)
        Me.grpDetail.Controls.Add(Me.txtShoNM1)
        Me.grpDetail.Controls.Add(Me.lblJanCD)
        Me.grpDetail.Controls.Add(Me.numBandor1)
        Me.grpDetail.Controls.Add(Me.numBandor2)
        Me.grpDetail.Controls.Add(Me.numTanisu2)
        Me.grpDetail.Controls.Add(Me.txtShoCD2)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD2)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi2)
        Me.grpDetail.Controls.Add(Me.numFreeB2)
        Me.grpDetail.Controls.Add(Me.cboReason2)
        Me.grpDetail.Controls.Add(Me.numSuryo2)
        Me.grpDetail.Controls.Add(Me.numSuryoBF2)
        Me.grpDetail.Controls.Add(Me.numIrisu2)
        Me.grpDetail.Controls.Add(Me.numGenkin2)
        Me.grpDetail.Controls.Add(Me.numGenkinBF2)
        Me.grpDetail.Controls.Add(Me.numFreeA2)
        Me.grpDetail.Controls.Add(Me.numGentan2)
        Me.grpDetail.Controls.Add(Me.numTanisuBF2)
        Me.grpDetail.Controls.Add(Me.txtLine2)
        Me.grpDetail.Controls.Add(Me.txtTani2)
        Me.grpDetail.Controls.Add(Me.txtShoNM2)
        Me.grpDetail.Controls.Add(Me.numBandor4)
        Me.grpDetail.Controls.Add(Me.numTanisu4)
        Me.grpDetail.Controls.Add(Me.txtShoCD4)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD4)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi4)
        Me.grpDetail.Controls.Add(Me.numFreeB4)
        Me.grpDetail.Controls.Add(Me.cboReason4)
        Me.grpDetail.Controls.Add(Me.numSuryo4)
        Me.grpDetail.Controls.Add(Me.numSuryoBF4)
        Me.grpDetail.Controls.Add(Me.numIrisu4)
        Me.grpDetail.Controls.Add(Me.numGenkin4)
        Me.grpDetail.Controls.Add(Me.numGenkinBF4)
        Me.grpDetail.Controls.Add(Me.numFreeA4)
        Me.grpDetail.Controls.Add(Me.numGentan4)
        Me.grpDetail.Controls.Add(Me.numTanisuBF4)
        Me.grpDetail.Controls.Add(Me.txtLine4)
        Me.grpDetail.Controls.Add(Me.txtTani4)
        Me.grpDetail.Controls.Add(Me.txtShoNM4)
        Me.grpDetail.Controls.Add(Me.numBandor3)
        Me.grpDetail.Controls.Add(Me.numTanisu3)
        Me.grpDetail.Controls.Add(Me.txtShoCD3)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD3)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi3)
        Me.grpDetail.Controls.Add(Me.numFreeB3)
        Me.grpDetail.Controls.Add(Me.cboReason3)
        Me.grpDetail.Controls.Add(Me.numSuryo3)
        Me.grpDetail.Controls.Add(Me.numSuryoBF3)
        Me.grpDetail.Controls.Add(Me.numIrisu3)
        Me.grpDetail.Controls.Add(Me.numGenkin3)
        Me.grpDetail.Controls.Add(Me.numGenkinBF3)
        Me.grpDetail.Controls.Add(Me.numFreeA3)
        Me.grpDetail.Controls.Add(Me.numGentan3)
        Me.grpDetail.Controls.Add(Me.numTanisuBF3)
        Me.grpDetail.Controls.Add(Me.txtHTKKbn2)
        Me.grpDetail.Controls.Add(Me.txtHTKKbn3)
        Me.grpDetail.Controls.Add(Me.txtHTKKbn4)
        Me.grpDetail.Controls.Add(Me.txtHTKKbn5)
        Me.grpDetail.Controls.Add(Me.txtHTKKbn6)
        Me.grpDetail.Controls.Add(Me.txtLine3)
        Me.grpDetail.Controls.Add(Me.txtTani3)
        Me.grpDetail.Controls.Add(Me.txtShoNM3)
        Me.grpDetail.Controls.Add(Me.numBandor6)
        Me.grpDetail.Controls.Add(Me.numTanisu6)
        Me.grpDetail.Controls.Add(Me.txtShoCD6)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD6)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi6)
        Me.grpDetail.Controls.Add(Me.numFreeB6)
        Me.grpDetail.Controls.Add(Me.cboReason6)
        Me.grpDetail.Controls.Add(Me.numSuryo6)
        Me.grpDetail.Controls.Add(Me.numSuryoBF6)
        Me.grpDetail.Controls.Add(Me.numIrisu6)
        Me.grpDetail.Controls.Add(Me.numGenkin6)
        Me.grpDetail.Controls.Add(Me.numGenkinBF6)
        Me.grpDetail.Controls.Add(Me.numFreeA6)
        Me.grpDetail.Controls.Add(Me.numGentan6)
        Me.grpDetail.Controls.Add(Me.numTanisuBF6)
        Me.grpDetail.Controls.Add(Me.txtLine6)
        Me.grpDetail.Controls.Add(Me.txtTani6)
        Me.grpDetail.Controls.Add(Me.txtShoNM6)
        Me.grpDetail.Controls.Add(Me.numBandor5)
        Me.grpDetail.Controls.Add(Me.numTanisu5)
        Me.grpDetail.Controls.Add(Me.txtShoCD5)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD5)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi5)
        Me.grpDetail.Controls.Add(Me.numFreeB5)
        Me.grpDetail.Controls.Add(Me.cboReason5)
        Me.grpDetail.Controls.Add(Me.numSuryo5)
        Me.grpDetail.Controls.Add(Me.numSuryoBF5)
        Me.grpDetail.Controls.Add(Me.numIrisu5)
        Me.grpDetail.Controls.Add(Me.numGenkin5)
        Me.grpDetail.Controls.Add(Me.numGenkinBF5)
        Me.grpDetail.Controls.Add(Me.numFreeA5)
        Me.grpDetail.Controls.Add(Me.numGentan5)
        Me.grpDetail.Controls.Add(Me.numTanisuBF5)
        Me.grpDetail.Controls.Add(Me.txtLine5)
        Me.grpDetail.Controls.Add(Me.txtTani5)
        Me.grpDetail.Controls.Add(Me.txtShoNM5)
        Me.grpDetail.Controls.Add(Me.lblFreeB)
        Me.grpDetail.Controls.Add(Me.lblFreeA)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi1)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi2)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi3)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi4)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi5)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi6)
        Me.grpDetail.Controls.Add(Me.lblJanCD1)
        Me.grpDetail.Controls.Add(Me.lblJanCD2)
        Me.grpDetail.Controls.Add(Me.lblJanCD3)
        Me.grpDetail.Controls.Add(Me.lblJanCD4)
        Me.grpDetail.Controls.Add(Me.lblJanCD5)
        Me.grpDetail.Controls.Add(Me.lblJanCD6)
        Me.grpDetail.Controls.Add(Me.txtUkeire1)
        Me.grpDetail.Controls.Add(Me.txtUkeire2)
        Me.grpDetail.Controls.Add(Me.txtUkeire3)
        Me.grpDetail.Controls.Add(Me.txtUkeire4)
        Me.grpDetail.Controls.Add(Me.txtUkeire5)
        Me.grpDetail.Controls.Add(Me.txtUkeire6)
        Me.grpDetail.Controls.Add(Me.txtHTKKbn1)
        Me.grpDetail.Controls.Add(Me.ctlPictureBox)
        Me.grpDen.Controls.Add(Me.cboNouhin)
        Me.grpDen.Controls.Add(Me.lblNouhin)
        Me.grpDen.Controls.Add(Me.cboDen)
        Me.grpDen.Controls.Add(Me.lblDen)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.ctlToolBar2)
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(992, 723)
        Me.MaximizeBox = False
        Me.Name = "ClsITA025"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITA025"
        Me.grpDen.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpHeader.ResumeLayout(False)
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class

' ClsITA062 の InitializeComponent: フィールド宣言に並ぶコントロールを作り、
' 名前 (設定ファイルとコードが名前で引く) と入れ物 (grpHeader / grpDetail / grpDen、ツールバーのボタン順は
' コードの Buttons.IndexOf どおり) を与える。位置は明細を行ごとに並べただけの素の配置。
Partial Public Class ClsITA062

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.numSuryo3 = New ITYP.ClsITY012
        Me.numSuryo2 = New ITYP.ClsITY012
        Me.lblSuryo = New System.Windows.Forms.Label
        Me.numSuryo6 = New ITYP.ClsITY012
        Me.numSuryo5 = New ITYP.ClsITY012
        Me.numSuryo4 = New ITYP.ClsITY012
        Me.numBaikin6 = New ITYP.ClsITY012
        Me.numGenkin6 = New ITYP.ClsITY012
        Me.numGentan6 = New ITYP.ClsITY012
        Me.numBaikin5 = New ITYP.ClsITY012
        Me.numGenkin5 = New ITYP.ClsITY012
        Me.numGentan5 = New ITYP.ClsITY012
        Me.numBaikin4 = New ITYP.ClsITY012
        Me.numGenkin4 = New ITYP.ClsITY012
        Me.numGentan4 = New ITYP.ClsITY012
        Me.numBaikin3 = New ITYP.ClsITY012
        Me.numGenkin3 = New ITYP.ClsITY012
        Me.numGentan3 = New ITYP.ClsITY012
        Me.numBaikin2 = New ITYP.ClsITY012
        Me.numGenkin2 = New ITYP.ClsITY012
        Me.numGentan2 = New ITYP.ClsITY012
        Me.numNGenkin6 = New ITYP.ClsITY012
        Me.numNGentan6 = New ITYP.ClsITY012
        Me.numNGenkin5 = New ITYP.ClsITY012
        Me.numNGentan5 = New ITYP.ClsITY012
        Me.numNGenkin4 = New ITYP.ClsITY012
        Me.numNGentan4 = New ITYP.ClsITY012
        Me.numNGenkin3 = New ITYP.ClsITY012
        Me.numNGentan3 = New ITYP.ClsITY012
        Me.numNGenkin2 = New ITYP.ClsITY012
        Me.numNGentan2 = New ITYP.ClsITY012
        Me.numNGenkin1 = New ITYP.ClsITY012
        Me.numNGentan1 = New ITYP.ClsITY012
        Me.lblNGenkin = New System.Windows.Forms.Label
        Me.lblNGentan = New System.Windows.Forms.Label
        Me.txtFreeB6 = New ITYP.ClsITY011
        Me.txtFreeB5 = New ITYP.ClsITY011
        Me.txtFreeB4 = New ITYP.ClsITY011
        Me.txtFreeB3 = New ITYP.ClsITY011
        Me.txtFreeB2 = New ITYP.ClsITY011
        Me.txtFreeB1 = New ITYP.ClsITY011
        Me.txtFreeC6 = New ITYP.ClsITY011
        Me.txtShomibi6 = New ITYP.ClsITY011
        Me.txtSeizoubi6 = New ITYP.ClsITY011
        Me.txtFreeC5 = New ITYP.ClsITY011
        Me.txtShomibi5 = New ITYP.ClsITY011
        Me.txtSeizoubi5 = New ITYP.ClsITY011
        Me.txtFreeC4 = New ITYP.ClsITY011
        Me.txtShomibi4 = New ITYP.ClsITY011
        Me.txtSeizoubi4 = New ITYP.ClsITY011
        Me.txtFreeC3 = New ITYP.ClsITY011
        Me.txtShomibi3 = New ITYP.ClsITY011
        Me.txtSeizoubi3 = New ITYP.ClsITY011
        Me.txtFreeC2 = New ITYP.ClsITY011
        Me.txtShomibi2 = New ITYP.ClsITY011
        Me.txtSeizoubi2 = New ITYP.ClsITY011
        Me.txtFreeC1 = New ITYP.ClsITY011
        Me.txtShomibi1 = New ITYP.ClsITY011
        Me.txtSeizoubi1 = New ITYP.ClsITY011
        Me.lblFreeC = New System.Windows.Forms.Label
        Me.lblShomibi = New System.Windows.Forms.Label
        Me.lblFreeB = New System.Windows.Forms.Label
        Me.lblSeizoubi = New System.Windows.Forms.Label
        Me.numBaitan6 = New ITYP.ClsITY012
        Me.numBaitan5 = New ITYP.ClsITY012
        Me.numBaitan4 = New ITYP.ClsITY012
        Me.numBaitan3 = New ITYP.ClsITY012
        Me.numBaitan2 = New ITYP.ClsITY012
        Me.txtBMessage = New ITYP.ClsITY011
        Me.txtBun = New ITYP.ClsITY011
        Me.txtFree4 = New ITYP.ClsITY011
        Me.txtFree3 = New ITYP.ClsITY011
        Me.txtＴukaCd = New ITYP.ClsITY011
        Me.txtFree1 = New ITYP.ClsITY011
        Me.lblFree4 = New System.Windows.Forms.Label
        Me.tbbNew = New System.Windows.Forms.ToolBarButton
        Me.tbbUpdate = New System.Windows.Forms.ToolBarButton
        Me.tbbDelete = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.tbbBack = New System.Windows.Forms.ToolBarButton
        Me.lblBMessage = New System.Windows.Forms.Label
        Me.lblBun = New System.Windows.Forms.Label
        Me.lblBstNM = New System.Windows.Forms.Label
        Me.lblFree3 = New System.Windows.Forms.Label
        Me.lblTriCD = New System.Windows.Forms.Label
        Me.lblFree1 = New System.Windows.Forms.Label
        Me.lblTriNM = New System.Windows.Forms.Label
        Me.txtJanCD6 = New ITYP.ClsITY011
        Me.txtJanCD5 = New ITYP.ClsITY011
        Me.txtJanCD4 = New ITYP.ClsITY011
        Me.txtJanCD3 = New ITYP.ClsITY011
        Me.lblＴukaCd = New System.Windows.Forms.Label
        Me.numTani2 = New ITYP.ClsITY012
        Me.numTani3 = New ITYP.ClsITY012
        Me.numTani6 = New ITYP.ClsITY012
        Me.numTani5 = New ITYP.ClsITY012
        Me.numTani4 = New ITYP.ClsITY012
        Me.numTani1 = New ITYP.ClsITY012
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.lblFree2 = New System.Windows.Forms.Label
        Me.txtFree2 = New ITYP.ClsITY011
        Me.txtRenNo = New ITYP.ClsITY011
        Me.numSuryoSum = New ITYP.ClsITY012
        Me.numGenkinSum = New ITYP.ClsITY012
        Me.numBaikinSum = New ITYP.ClsITY012
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.txtOkurijyo = New ITYP.ClsITY011
        Me.lblOkurijyo = New System.Windows.Forms.Label
        Me.txtRenrakusaki = New ITYP.ClsITY011
        Me.lblRenrakusaki = New System.Windows.Forms.Label
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.cboNShoCD1 = New System.Windows.Forms.ComboBox
        Me.lblNShoCD = New System.Windows.Forms.Label
        Me.txtShoCD1 = New ITYP.ClsITY011
        Me.cboNShoCD6 = New System.Windows.Forms.ComboBox
        Me.cboNShoCD5 = New System.Windows.Forms.ComboBox
        Me.cboNShoCD4 = New System.Windows.Forms.ComboBox
        Me.cboNShoCD3 = New System.Windows.Forms.ComboBox
        Me.cboNShoCD2 = New System.Windows.Forms.ComboBox
        Me.txtShoNM6 = New ITYP.ClsITY011
        Me.txtShoCD6 = New ITYP.ClsITY011
        Me.txtShoNM5 = New ITYP.ClsITY011
        Me.txtShoCD5 = New ITYP.ClsITY011
        Me.txtShoNM4 = New ITYP.ClsITY011
        Me.txtShoCD4 = New ITYP.ClsITY011
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.txtShoCD3 = New ITYP.ClsITY011
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.txtShoCD2 = New ITYP.ClsITY011
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.txtJanCD2 = New ITYP.ClsITY011
        Me.txtJanCD1 = New ITYP.ClsITY011
        Me.lblJanCD = New System.Windows.Forms.Label
        Me.lblKikCD = New System.Windows.Forms.Label
        Me.txtKikCD = New ITYP.ClsITY011
        Me.lblTokKbn = New System.Windows.Forms.Label
        Me.cboTokKbn = New System.Windows.Forms.ComboBox
        Me.txtSiz6 = New ITYP.ClsITY011
        Me.txtIro6 = New ITYP.ClsITY011
        Me.txtSiz5 = New ITYP.ClsITY011
        Me.txtIro5 = New ITYP.ClsITY011
        Me.txtSiz4 = New ITYP.ClsITY011
        Me.txtIro4 = New ITYP.ClsITY011
        Me.txtSiz3 = New ITYP.ClsITY011
        Me.txtIro3 = New ITYP.ClsITY011
        Me.txtSiz2 = New ITYP.ClsITY011
        Me.txtIro2 = New ITYP.ClsITY011
        Me.txtSiz1 = New ITYP.ClsITY011
        Me.txtIro1 = New ITYP.ClsITY011
        Me.lblSiz = New System.Windows.Forms.Label
        Me.lblIro = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.numIrisu6 = New ITYP.ClsITY012
        Me.numIrisu5 = New ITYP.ClsITY012
        Me.numIrisu4 = New ITYP.ClsITY012
        Me.numIrisu3 = New ITYP.ClsITY012
        Me.numIrisu2 = New ITYP.ClsITY012
        Me.numIrisu1 = New ITYP.ClsITY012
        Me.lblBandor = New System.Windows.Forms.Label
        Me.numBandor6 = New ITYP.ClsITY012
        Me.numBandor5 = New ITYP.ClsITY012
        Me.numBandor4 = New ITYP.ClsITY012
        Me.numBandor3 = New ITYP.ClsITY012
        Me.numBandor2 = New ITYP.ClsITY012
        Me.numBandor1 = New ITYP.ClsITY012
        Me.numFreeA6 = New ITYP.ClsITY012
        Me.numFreeA5 = New ITYP.ClsITY012
        Me.numFreeA4 = New ITYP.ClsITY012
        Me.numFreeA3 = New ITYP.ClsITY012
        Me.numFreeA2 = New ITYP.ClsITY012
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.numFreeA1 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.numTanisu5 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.numTanisu3 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.lblTaniKbn = New System.Windows.Forms.Label
        Me.numSuryo1 = New ITYP.ClsITY012
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.grpDen = New System.Windows.Forms.GroupBox
        Me.cboDen = New System.Windows.Forms.ComboBox
        Me.lblDen = New System.Windows.Forms.Label
        Me.lblBaikin = New System.Windows.Forms.Label
        Me.lblBaitan = New System.Windows.Forms.Label
        Me.lblGenkin = New System.Windows.Forms.Label
        Me.lblGentan = New System.Windows.Forms.Label
        Me.lblSuryoSum = New System.Windows.Forms.Label
        Me.lblGenkinSum = New System.Windows.Forms.Label
        Me.lblBaikinSum = New System.Windows.Forms.Label
        Me.numBaikin1 = New ITYP.ClsITY012
        Me.numGenkin1 = New ITYP.ClsITY012
        Me.numBaitan1 = New ITYP.ClsITY012
        Me.numGentan1 = New ITYP.ClsITY012
        Me.tbbDenhakkou = New System.Windows.Forms.ToolBarButton
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.lblKSeikyoCD = New System.Windows.Forms.Label
        Me.ctlPictureBox = New System.Windows.Forms.PictureBox
        Me.ctlToolBar2 = New System.Windows.Forms.ToolBar
        Me.tbbForward = New System.Windows.Forms.ToolBarButton
        Me.cboKSeikyoCD = New System.Windows.Forms.ComboBox
        Me.txtSyaNM = New ITYP.ClsITY011
        Me.txtSyaCD = New ITYP.ClsITY011
        Me.lblSyaNM = New System.Windows.Forms.Label
        Me.lblSyaCD = New System.Windows.Forms.Label
        Me.txtTriNM = New ITYP.ClsITY011
        Me.cboTriCD = New System.Windows.Forms.ComboBox
        Me.txtNounyuKANA = New ITYP.ClsITY011
        Me.cboNounyuCD = New System.Windows.Forms.ComboBox
        Me.txtMseNM = New ITYP.ClsITY011
        Me.txtMseCD = New ITYP.ClsITY011
        Me.lblNounyuKANA = New System.Windows.Forms.Label
        Me.lblNounyuCD = New System.Windows.Forms.Label
        Me.lblMseNM = New System.Windows.Forms.Label
        Me.lblMseCD = New System.Windows.Forms.Label
        Me.txtKToriCD = New ITYP.ClsITY011
        Me.lblKToriCD = New System.Windows.Forms.Label
        Me.cboNDenKbn = New System.Windows.Forms.ComboBox
        Me.lblNDenKbn = New System.Windows.Forms.Label
        Me.txtBstNM = New ITYP.ClsITY011
        Me.cboBstKbn = New System.Windows.Forms.ComboBox
        Me.lblBstKbn = New System.Windows.Forms.Label
        Me.lblRenNo = New System.Windows.Forms.Label
        Me.txtKDenKbn = New ITYP.ClsITY011
        Me.lblKDenKbn = New System.Windows.Forms.Label
        Me.txtHattyubi = New ITYP.ClsITY011
        Me.lblHattyubi = New System.Windows.Forms.Label
        Me.txtNouhinbi = New ITYP.ClsITY011
        Me.lblNouhinbi = New System.Windows.Forms.Label
        Me.txtSyukabi = New ITYP.ClsITY011
        Me.lblSyukabi = New System.Windows.Forms.Label
        Me.cboUnsoten = New System.Windows.Forms.ComboBox
        Me.lblUnsoten = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.grpHeader.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpDen.SuspendLayout()
        Me.SuspendLayout()
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "確定"
        Me.tbbDenhakkou.ImageIndex = 6
        Me.tbbDenhakkou.Text = "印刷"
        Me.tbbNew.ImageIndex = 7
        Me.tbbNew.Text = "新規"
        Me.tbbUpdate.ImageIndex = 1
        Me.tbbUpdate.Text = "変更"
        Me.tbbDelete.ImageIndex = 2
        Me.tbbDelete.Text = "削除"
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbCommit, Me.tbbDenhakkou, Me.tbbNew, Me.tbbUpdate, Me.tbbDelete})
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(48, 50)
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(258, 52)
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
        Me.ctlToolBar2.Location = New System.Drawing.Point(266, 0)
        Me.ctlToolBar2.Name = "ctlToolBar2"
        Me.ctlToolBar2.Size = New System.Drawing.Size(108, 52)
        Me.cboDen.Location = New System.Drawing.Point(8, 16)
        Me.cboDen.Size = New System.Drawing.Size(160, 20)
        Me.lblDen.Location = New System.Drawing.Point(174, 16)
        Me.lblDen.Size = New System.Drawing.Size(70, 20)
        Me.grpDen.Location = New System.Drawing.Point(8, 4)
        Me.grpDen.Size = New System.Drawing.Size(960, 44)
        Me.lblBMessage.Location = New System.Drawing.Point(8, 16)
        Me.lblBMessage.Size = New System.Drawing.Size(80, 20)
        Me.txtBMessage.Location = New System.Drawing.Point(92, 16)
        Me.txtBMessage.Size = New System.Drawing.Size(148, 20)
        Me.lblBun.Location = New System.Drawing.Point(248, 16)
        Me.lblBun.Size = New System.Drawing.Size(80, 20)
        Me.txtBun.Location = New System.Drawing.Point(332, 16)
        Me.txtBun.Size = New System.Drawing.Size(148, 20)
        Me.lblFree4.Location = New System.Drawing.Point(488, 16)
        Me.lblFree4.Size = New System.Drawing.Size(80, 20)
        Me.txtFree4.Location = New System.Drawing.Point(572, 16)
        Me.txtFree4.Size = New System.Drawing.Size(148, 20)
        Me.lblFree3.Location = New System.Drawing.Point(728, 16)
        Me.lblFree3.Size = New System.Drawing.Size(80, 20)
        Me.txtFree3.Location = New System.Drawing.Point(812, 16)
        Me.txtFree3.Size = New System.Drawing.Size(148, 20)
        Me.lblＴukaCd.Location = New System.Drawing.Point(8, 40)
        Me.lblＴukaCd.Size = New System.Drawing.Size(80, 20)
        Me.txtＴukaCd.Location = New System.Drawing.Point(92, 40)
        Me.txtＴukaCd.Size = New System.Drawing.Size(148, 20)
        Me.lblFree1.Location = New System.Drawing.Point(248, 40)
        Me.lblFree1.Size = New System.Drawing.Size(80, 20)
        Me.txtFree1.Location = New System.Drawing.Point(332, 40)
        Me.txtFree1.Size = New System.Drawing.Size(148, 20)
        Me.lblFree2.Location = New System.Drawing.Point(488, 40)
        Me.lblFree2.Size = New System.Drawing.Size(80, 20)
        Me.txtFree2.Location = New System.Drawing.Point(572, 40)
        Me.txtFree2.Size = New System.Drawing.Size(148, 20)
        Me.lblRenNo.Location = New System.Drawing.Point(728, 40)
        Me.lblRenNo.Size = New System.Drawing.Size(80, 20)
        Me.txtRenNo.Location = New System.Drawing.Point(812, 40)
        Me.txtRenNo.Size = New System.Drawing.Size(148, 20)
        Me.lblSuryoSum.Location = New System.Drawing.Point(8, 64)
        Me.lblSuryoSum.Size = New System.Drawing.Size(80, 20)
        Me.numSuryoSum.Location = New System.Drawing.Point(92, 64)
        Me.numSuryoSum.Size = New System.Drawing.Size(148, 20)
        Me.lblGenkinSum.Location = New System.Drawing.Point(248, 64)
        Me.lblGenkinSum.Size = New System.Drawing.Size(80, 20)
        Me.numGenkinSum.Location = New System.Drawing.Point(332, 64)
        Me.numGenkinSum.Size = New System.Drawing.Size(148, 20)
        Me.lblBaikinSum.Location = New System.Drawing.Point(488, 64)
        Me.lblBaikinSum.Size = New System.Drawing.Size(80, 20)
        Me.numBaikinSum.Location = New System.Drawing.Point(572, 64)
        Me.numBaikinSum.Size = New System.Drawing.Size(148, 20)
        Me.lblOkurijyo.Location = New System.Drawing.Point(728, 64)
        Me.lblOkurijyo.Size = New System.Drawing.Size(80, 20)
        Me.txtOkurijyo.Location = New System.Drawing.Point(812, 64)
        Me.txtOkurijyo.Size = New System.Drawing.Size(148, 20)
        Me.lblRenrakusaki.Location = New System.Drawing.Point(8, 88)
        Me.lblRenrakusaki.Size = New System.Drawing.Size(80, 20)
        Me.txtRenrakusaki.Location = New System.Drawing.Point(92, 88)
        Me.txtRenrakusaki.Size = New System.Drawing.Size(148, 20)
        Me.lblKikCD.Location = New System.Drawing.Point(248, 88)
        Me.lblKikCD.Size = New System.Drawing.Size(80, 20)
        Me.txtKikCD.Location = New System.Drawing.Point(332, 88)
        Me.txtKikCD.Size = New System.Drawing.Size(148, 20)
        Me.lblTokKbn.Location = New System.Drawing.Point(488, 88)
        Me.lblTokKbn.Size = New System.Drawing.Size(80, 20)
        Me.cboTokKbn.Location = New System.Drawing.Point(572, 88)
        Me.cboTokKbn.Size = New System.Drawing.Size(148, 20)
        Me.lblKSeikyoCD.Location = New System.Drawing.Point(728, 88)
        Me.lblKSeikyoCD.Size = New System.Drawing.Size(80, 20)
        Me.cboKSeikyoCD.Location = New System.Drawing.Point(812, 88)
        Me.cboKSeikyoCD.Size = New System.Drawing.Size(148, 20)
        Me.lblSyaNM.Location = New System.Drawing.Point(8, 112)
        Me.lblSyaNM.Size = New System.Drawing.Size(80, 20)
        Me.txtSyaNM.Location = New System.Drawing.Point(92, 112)
        Me.txtSyaNM.Size = New System.Drawing.Size(148, 20)
        Me.lblSyaCD.Location = New System.Drawing.Point(248, 112)
        Me.lblSyaCD.Size = New System.Drawing.Size(80, 20)
        Me.txtSyaCD.Location = New System.Drawing.Point(332, 112)
        Me.txtSyaCD.Size = New System.Drawing.Size(148, 20)
        Me.lblTriNM.Location = New System.Drawing.Point(488, 112)
        Me.lblTriNM.Size = New System.Drawing.Size(80, 20)
        Me.txtTriNM.Location = New System.Drawing.Point(572, 112)
        Me.txtTriNM.Size = New System.Drawing.Size(148, 20)
        Me.lblTriCD.Location = New System.Drawing.Point(728, 112)
        Me.lblTriCD.Size = New System.Drawing.Size(80, 20)
        Me.cboTriCD.Location = New System.Drawing.Point(812, 112)
        Me.cboTriCD.Size = New System.Drawing.Size(148, 20)
        Me.lblNounyuKANA.Location = New System.Drawing.Point(8, 136)
        Me.lblNounyuKANA.Size = New System.Drawing.Size(80, 20)
        Me.txtNounyuKANA.Location = New System.Drawing.Point(92, 136)
        Me.txtNounyuKANA.Size = New System.Drawing.Size(148, 20)
        Me.lblNounyuCD.Location = New System.Drawing.Point(248, 136)
        Me.lblNounyuCD.Size = New System.Drawing.Size(80, 20)
        Me.cboNounyuCD.Location = New System.Drawing.Point(332, 136)
        Me.cboNounyuCD.Size = New System.Drawing.Size(148, 20)
        Me.lblMseNM.Location = New System.Drawing.Point(488, 136)
        Me.lblMseNM.Size = New System.Drawing.Size(80, 20)
        Me.txtMseNM.Location = New System.Drawing.Point(572, 136)
        Me.txtMseNM.Size = New System.Drawing.Size(148, 20)
        Me.lblMseCD.Location = New System.Drawing.Point(728, 136)
        Me.lblMseCD.Size = New System.Drawing.Size(80, 20)
        Me.txtMseCD.Location = New System.Drawing.Point(812, 136)
        Me.txtMseCD.Size = New System.Drawing.Size(148, 20)
        Me.lblKToriCD.Location = New System.Drawing.Point(8, 160)
        Me.lblKToriCD.Size = New System.Drawing.Size(80, 20)
        Me.txtKToriCD.Location = New System.Drawing.Point(92, 160)
        Me.txtKToriCD.Size = New System.Drawing.Size(148, 20)
        Me.lblNDenKbn.Location = New System.Drawing.Point(248, 160)
        Me.lblNDenKbn.Size = New System.Drawing.Size(80, 20)
        Me.cboNDenKbn.Location = New System.Drawing.Point(332, 160)
        Me.cboNDenKbn.Size = New System.Drawing.Size(148, 20)
        Me.lblBstNM.Location = New System.Drawing.Point(488, 160)
        Me.lblBstNM.Size = New System.Drawing.Size(80, 20)
        Me.txtBstNM.Location = New System.Drawing.Point(572, 160)
        Me.txtBstNM.Size = New System.Drawing.Size(148, 20)
        Me.lblBstKbn.Location = New System.Drawing.Point(728, 160)
        Me.lblBstKbn.Size = New System.Drawing.Size(80, 20)
        Me.cboBstKbn.Location = New System.Drawing.Point(812, 160)
        Me.cboBstKbn.Size = New System.Drawing.Size(148, 20)
        Me.lblKDenKbn.Location = New System.Drawing.Point(8, 184)
        Me.lblKDenKbn.Size = New System.Drawing.Size(80, 20)
        Me.txtKDenKbn.Location = New System.Drawing.Point(92, 184)
        Me.txtKDenKbn.Size = New System.Drawing.Size(148, 20)
        Me.lblHattyubi.Location = New System.Drawing.Point(248, 184)
        Me.lblHattyubi.Size = New System.Drawing.Size(80, 20)
        Me.txtHattyubi.Location = New System.Drawing.Point(332, 184)
        Me.txtHattyubi.Size = New System.Drawing.Size(148, 20)
        Me.lblNouhinbi.Location = New System.Drawing.Point(488, 184)
        Me.lblNouhinbi.Size = New System.Drawing.Size(80, 20)
        Me.txtNouhinbi.Location = New System.Drawing.Point(572, 184)
        Me.txtNouhinbi.Size = New System.Drawing.Size(148, 20)
        Me.lblSyukabi.Location = New System.Drawing.Point(728, 184)
        Me.lblSyukabi.Size = New System.Drawing.Size(80, 20)
        Me.txtSyukabi.Location = New System.Drawing.Point(812, 184)
        Me.txtSyukabi.Size = New System.Drawing.Size(148, 20)
        Me.lblUnsoten.Location = New System.Drawing.Point(8, 208)
        Me.lblUnsoten.Size = New System.Drawing.Size(80, 20)
        Me.cboUnsoten.Location = New System.Drawing.Point(92, 208)
        Me.cboUnsoten.Size = New System.Drawing.Size(148, 20)
        Me.lblTaniKbn.Location = New System.Drawing.Point(248, 208)
        Me.lblTaniKbn.Size = New System.Drawing.Size(232, 20)
        Me.grpHeader.Location = New System.Drawing.Point(8, 52)
        Me.grpHeader.Size = New System.Drawing.Size(960, 240)
        Me.lblSuryo.Location = New System.Drawing.Point(8, 16)
        Me.lblSuryo.Size = New System.Drawing.Size(90, 16)
        Me.numSuryo1.Location = New System.Drawing.Point(8, 70)
        Me.numSuryo1.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo2.Location = New System.Drawing.Point(8, 140)
        Me.numSuryo2.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo3.Location = New System.Drawing.Point(8, 210)
        Me.numSuryo3.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo4.Location = New System.Drawing.Point(8, 280)
        Me.numSuryo4.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo5.Location = New System.Drawing.Point(8, 350)
        Me.numSuryo5.Size = New System.Drawing.Size(90, 20)
        Me.numSuryo6.Location = New System.Drawing.Point(8, 420)
        Me.numSuryo6.Size = New System.Drawing.Size(90, 20)
        Me.lblBaikin.Location = New System.Drawing.Point(102, 16)
        Me.lblBaikin.Size = New System.Drawing.Size(90, 16)
        Me.numBaikin1.Location = New System.Drawing.Point(102, 70)
        Me.numBaikin1.Size = New System.Drawing.Size(90, 20)
        Me.numBaikin2.Location = New System.Drawing.Point(102, 140)
        Me.numBaikin2.Size = New System.Drawing.Size(90, 20)
        Me.numBaikin3.Location = New System.Drawing.Point(102, 210)
        Me.numBaikin3.Size = New System.Drawing.Size(90, 20)
        Me.numBaikin4.Location = New System.Drawing.Point(102, 280)
        Me.numBaikin4.Size = New System.Drawing.Size(90, 20)
        Me.numBaikin5.Location = New System.Drawing.Point(102, 350)
        Me.numBaikin5.Size = New System.Drawing.Size(90, 20)
        Me.numBaikin6.Location = New System.Drawing.Point(102, 420)
        Me.numBaikin6.Size = New System.Drawing.Size(90, 20)
        Me.lblGenkin.Location = New System.Drawing.Point(196, 16)
        Me.lblGenkin.Size = New System.Drawing.Size(90, 16)
        Me.numGenkin1.Location = New System.Drawing.Point(196, 70)
        Me.numGenkin1.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin2.Location = New System.Drawing.Point(196, 140)
        Me.numGenkin2.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin3.Location = New System.Drawing.Point(196, 210)
        Me.numGenkin3.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin4.Location = New System.Drawing.Point(196, 280)
        Me.numGenkin4.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin5.Location = New System.Drawing.Point(196, 350)
        Me.numGenkin5.Size = New System.Drawing.Size(90, 20)
        Me.numGenkin6.Location = New System.Drawing.Point(196, 420)
        Me.numGenkin6.Size = New System.Drawing.Size(90, 20)
        Me.lblGentan.Location = New System.Drawing.Point(290, 16)
        Me.lblGentan.Size = New System.Drawing.Size(90, 16)
        Me.numGentan1.Location = New System.Drawing.Point(290, 70)
        Me.numGentan1.Size = New System.Drawing.Size(90, 20)
        Me.numGentan2.Location = New System.Drawing.Point(290, 140)
        Me.numGentan2.Size = New System.Drawing.Size(90, 20)
        Me.numGentan3.Location = New System.Drawing.Point(290, 210)
        Me.numGentan3.Size = New System.Drawing.Size(90, 20)
        Me.numGentan4.Location = New System.Drawing.Point(290, 280)
        Me.numGentan4.Size = New System.Drawing.Size(90, 20)
        Me.numGentan5.Location = New System.Drawing.Point(290, 350)
        Me.numGentan5.Size = New System.Drawing.Size(90, 20)
        Me.numGentan6.Location = New System.Drawing.Point(290, 420)
        Me.numGentan6.Size = New System.Drawing.Size(90, 20)
        Me.lblNGenkin.Location = New System.Drawing.Point(384, 16)
        Me.lblNGenkin.Size = New System.Drawing.Size(90, 16)
        Me.numNGenkin1.Location = New System.Drawing.Point(384, 70)
        Me.numNGenkin1.Size = New System.Drawing.Size(90, 20)
        Me.numNGenkin2.Location = New System.Drawing.Point(384, 140)
        Me.numNGenkin2.Size = New System.Drawing.Size(90, 20)
        Me.numNGenkin3.Location = New System.Drawing.Point(384, 210)
        Me.numNGenkin3.Size = New System.Drawing.Size(90, 20)
        Me.numNGenkin4.Location = New System.Drawing.Point(384, 280)
        Me.numNGenkin4.Size = New System.Drawing.Size(90, 20)
        Me.numNGenkin5.Location = New System.Drawing.Point(384, 350)
        Me.numNGenkin5.Size = New System.Drawing.Size(90, 20)
        Me.numNGenkin6.Location = New System.Drawing.Point(384, 420)
        Me.numNGenkin6.Size = New System.Drawing.Size(90, 20)
        Me.lblNGentan.Location = New System.Drawing.Point(478, 16)
        Me.lblNGentan.Size = New System.Drawing.Size(90, 16)
        Me.numNGentan1.Location = New System.Drawing.Point(478, 70)
        Me.numNGentan1.Size = New System.Drawing.Size(90, 20)
        Me.numNGentan2.Location = New System.Drawing.Point(478, 140)
        Me.numNGentan2.Size = New System.Drawing.Size(90, 20)
        Me.numNGentan3.Location = New System.Drawing.Point(478, 210)
        Me.numNGentan3.Size = New System.Drawing.Size(90, 20)
        Me.numNGentan4.Location = New System.Drawing.Point(478, 280)
        Me.numNGentan4.Size = New System.Drawing.Size(90, 20)
        Me.numNGentan5.Location = New System.Drawing.Point(478, 350)
        Me.numNGentan5.Size = New System.Drawing.Size(90, 20)
        Me.numNGentan6.Location = New System.Drawing.Point(478, 420)
        Me.numNGentan6.Size = New System.Drawing.Size(90, 20)
        Me.lblFreeB.Location = New System.Drawing.Point(572, 16)
        Me.lblFreeB.Size = New System.Drawing.Size(90, 16)
        Me.txtFreeB1.Location = New System.Drawing.Point(572, 70)
        Me.txtFreeB1.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeB2.Location = New System.Drawing.Point(572, 140)
        Me.txtFreeB2.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeB3.Location = New System.Drawing.Point(572, 210)
        Me.txtFreeB3.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeB4.Location = New System.Drawing.Point(572, 280)
        Me.txtFreeB4.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeB5.Location = New System.Drawing.Point(572, 350)
        Me.txtFreeB5.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeB6.Location = New System.Drawing.Point(572, 420)
        Me.txtFreeB6.Size = New System.Drawing.Size(90, 20)
        Me.lblFreeC.Location = New System.Drawing.Point(666, 16)
        Me.lblFreeC.Size = New System.Drawing.Size(90, 16)
        Me.txtFreeC1.Location = New System.Drawing.Point(666, 70)
        Me.txtFreeC1.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeC2.Location = New System.Drawing.Point(666, 140)
        Me.txtFreeC2.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeC3.Location = New System.Drawing.Point(666, 210)
        Me.txtFreeC3.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeC4.Location = New System.Drawing.Point(666, 280)
        Me.txtFreeC4.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeC5.Location = New System.Drawing.Point(666, 350)
        Me.txtFreeC5.Size = New System.Drawing.Size(90, 20)
        Me.txtFreeC6.Location = New System.Drawing.Point(666, 420)
        Me.txtFreeC6.Size = New System.Drawing.Size(90, 20)
        Me.lblShomibi.Location = New System.Drawing.Point(760, 16)
        Me.lblShomibi.Size = New System.Drawing.Size(90, 16)
        Me.txtShomibi1.Location = New System.Drawing.Point(760, 70)
        Me.txtShomibi1.Size = New System.Drawing.Size(90, 20)
        Me.txtShomibi2.Location = New System.Drawing.Point(760, 140)
        Me.txtShomibi2.Size = New System.Drawing.Size(90, 20)
        Me.txtShomibi3.Location = New System.Drawing.Point(760, 210)
        Me.txtShomibi3.Size = New System.Drawing.Size(90, 20)
        Me.txtShomibi4.Location = New System.Drawing.Point(760, 280)
        Me.txtShomibi4.Size = New System.Drawing.Size(90, 20)
        Me.txtShomibi5.Location = New System.Drawing.Point(760, 350)
        Me.txtShomibi5.Size = New System.Drawing.Size(90, 20)
        Me.txtShomibi6.Location = New System.Drawing.Point(760, 420)
        Me.txtShomibi6.Size = New System.Drawing.Size(90, 20)
        Me.lblSeizoubi.Location = New System.Drawing.Point(8, 34)
        Me.lblSeizoubi.Size = New System.Drawing.Size(90, 16)
        Me.txtSeizoubi1.Location = New System.Drawing.Point(8, 92)
        Me.txtSeizoubi1.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi2.Location = New System.Drawing.Point(8, 162)
        Me.txtSeizoubi2.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi3.Location = New System.Drawing.Point(8, 232)
        Me.txtSeizoubi3.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi4.Location = New System.Drawing.Point(8, 302)
        Me.txtSeizoubi4.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi5.Location = New System.Drawing.Point(8, 372)
        Me.txtSeizoubi5.Size = New System.Drawing.Size(90, 20)
        Me.txtSeizoubi6.Location = New System.Drawing.Point(8, 442)
        Me.txtSeizoubi6.Size = New System.Drawing.Size(90, 20)
        Me.lblBaitan.Location = New System.Drawing.Point(102, 34)
        Me.lblBaitan.Size = New System.Drawing.Size(90, 16)
        Me.numBaitan1.Location = New System.Drawing.Point(102, 92)
        Me.numBaitan1.Size = New System.Drawing.Size(90, 20)
        Me.numBaitan2.Location = New System.Drawing.Point(102, 162)
        Me.numBaitan2.Size = New System.Drawing.Size(90, 20)
        Me.numBaitan3.Location = New System.Drawing.Point(102, 232)
        Me.numBaitan3.Size = New System.Drawing.Size(90, 20)
        Me.numBaitan4.Location = New System.Drawing.Point(102, 302)
        Me.numBaitan4.Size = New System.Drawing.Size(90, 20)
        Me.numBaitan5.Location = New System.Drawing.Point(102, 372)
        Me.numBaitan5.Size = New System.Drawing.Size(90, 20)
        Me.numBaitan6.Location = New System.Drawing.Point(102, 442)
        Me.numBaitan6.Size = New System.Drawing.Size(90, 20)
        Me.lblJanCD.Location = New System.Drawing.Point(196, 34)
        Me.lblJanCD.Size = New System.Drawing.Size(90, 16)
        Me.txtJanCD1.Location = New System.Drawing.Point(196, 92)
        Me.txtJanCD1.Size = New System.Drawing.Size(90, 20)
        Me.txtJanCD2.Location = New System.Drawing.Point(196, 162)
        Me.txtJanCD2.Size = New System.Drawing.Size(90, 20)
        Me.txtJanCD3.Location = New System.Drawing.Point(196, 232)
        Me.txtJanCD3.Size = New System.Drawing.Size(90, 20)
        Me.txtJanCD4.Location = New System.Drawing.Point(196, 302)
        Me.txtJanCD4.Size = New System.Drawing.Size(90, 20)
        Me.txtJanCD5.Location = New System.Drawing.Point(196, 372)
        Me.txtJanCD5.Size = New System.Drawing.Size(90, 20)
        Me.txtJanCD6.Location = New System.Drawing.Point(196, 442)
        Me.txtJanCD6.Size = New System.Drawing.Size(90, 20)
        Me.numTani1.Location = New System.Drawing.Point(290, 92)
        Me.numTani1.Size = New System.Drawing.Size(90, 20)
        Me.numTani2.Location = New System.Drawing.Point(290, 162)
        Me.numTani2.Size = New System.Drawing.Size(90, 20)
        Me.numTani3.Location = New System.Drawing.Point(290, 232)
        Me.numTani3.Size = New System.Drawing.Size(90, 20)
        Me.numTani4.Location = New System.Drawing.Point(290, 302)
        Me.numTani4.Size = New System.Drawing.Size(90, 20)
        Me.numTani5.Location = New System.Drawing.Point(290, 372)
        Me.numTani5.Size = New System.Drawing.Size(90, 20)
        Me.numTani6.Location = New System.Drawing.Point(290, 442)
        Me.numTani6.Size = New System.Drawing.Size(90, 20)
        Me.lblTanisu.Location = New System.Drawing.Point(384, 34)
        Me.lblTanisu.Size = New System.Drawing.Size(90, 16)
        Me.numTanisu1.Location = New System.Drawing.Point(384, 92)
        Me.numTanisu1.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu2.Location = New System.Drawing.Point(384, 162)
        Me.numTanisu2.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu3.Location = New System.Drawing.Point(384, 232)
        Me.numTanisu3.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu4.Location = New System.Drawing.Point(384, 302)
        Me.numTanisu4.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu5.Location = New System.Drawing.Point(384, 372)
        Me.numTanisu5.Size = New System.Drawing.Size(90, 20)
        Me.numTanisu6.Location = New System.Drawing.Point(384, 442)
        Me.numTanisu6.Size = New System.Drawing.Size(90, 20)
        Me.lblNShoCD.Location = New System.Drawing.Point(478, 34)
        Me.lblNShoCD.Size = New System.Drawing.Size(90, 16)
        Me.cboNShoCD1.Location = New System.Drawing.Point(478, 92)
        Me.cboNShoCD1.Size = New System.Drawing.Size(90, 20)
        Me.cboNShoCD2.Location = New System.Drawing.Point(478, 162)
        Me.cboNShoCD2.Size = New System.Drawing.Size(90, 20)
        Me.cboNShoCD3.Location = New System.Drawing.Point(478, 232)
        Me.cboNShoCD3.Size = New System.Drawing.Size(90, 20)
        Me.cboNShoCD4.Location = New System.Drawing.Point(478, 302)
        Me.cboNShoCD4.Size = New System.Drawing.Size(90, 20)
        Me.cboNShoCD5.Location = New System.Drawing.Point(478, 372)
        Me.cboNShoCD5.Size = New System.Drawing.Size(90, 20)
        Me.cboNShoCD6.Location = New System.Drawing.Point(478, 442)
        Me.cboNShoCD6.Size = New System.Drawing.Size(90, 20)
        Me.lblShoCD.Location = New System.Drawing.Point(572, 34)
        Me.lblShoCD.Size = New System.Drawing.Size(90, 16)
        Me.txtShoCD1.Location = New System.Drawing.Point(572, 92)
        Me.txtShoCD1.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD2.Location = New System.Drawing.Point(572, 162)
        Me.txtShoCD2.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD3.Location = New System.Drawing.Point(572, 232)
        Me.txtShoCD3.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD4.Location = New System.Drawing.Point(572, 302)
        Me.txtShoCD4.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD5.Location = New System.Drawing.Point(572, 372)
        Me.txtShoCD5.Size = New System.Drawing.Size(90, 20)
        Me.txtShoCD6.Location = New System.Drawing.Point(572, 442)
        Me.txtShoCD6.Size = New System.Drawing.Size(90, 20)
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
        Me.lblSiz.Location = New System.Drawing.Point(760, 34)
        Me.lblSiz.Size = New System.Drawing.Size(90, 16)
        Me.txtSiz1.Location = New System.Drawing.Point(760, 92)
        Me.txtSiz1.Size = New System.Drawing.Size(90, 20)
        Me.txtSiz2.Location = New System.Drawing.Point(760, 162)
        Me.txtSiz2.Size = New System.Drawing.Size(90, 20)
        Me.txtSiz3.Location = New System.Drawing.Point(760, 232)
        Me.txtSiz3.Size = New System.Drawing.Size(90, 20)
        Me.txtSiz4.Location = New System.Drawing.Point(760, 302)
        Me.txtSiz4.Size = New System.Drawing.Size(90, 20)
        Me.txtSiz5.Location = New System.Drawing.Point(760, 372)
        Me.txtSiz5.Size = New System.Drawing.Size(90, 20)
        Me.txtSiz6.Location = New System.Drawing.Point(760, 442)
        Me.txtSiz6.Size = New System.Drawing.Size(90, 20)
        Me.lblIro.Location = New System.Drawing.Point(8, 52)
        Me.lblIro.Size = New System.Drawing.Size(90, 16)
        Me.txtIro1.Location = New System.Drawing.Point(8, 114)
        Me.txtIro1.Size = New System.Drawing.Size(90, 20)
        Me.txtIro2.Location = New System.Drawing.Point(8, 184)
        Me.txtIro2.Size = New System.Drawing.Size(90, 20)
        Me.txtIro3.Location = New System.Drawing.Point(8, 254)
        Me.txtIro3.Size = New System.Drawing.Size(90, 20)
        Me.txtIro4.Location = New System.Drawing.Point(8, 324)
        Me.txtIro4.Size = New System.Drawing.Size(90, 20)
        Me.txtIro5.Location = New System.Drawing.Point(8, 394)
        Me.txtIro5.Size = New System.Drawing.Size(90, 20)
        Me.txtIro6.Location = New System.Drawing.Point(8, 464)
        Me.txtIro6.Size = New System.Drawing.Size(90, 20)
        Me.lblIrisu.Location = New System.Drawing.Point(102, 52)
        Me.lblIrisu.Size = New System.Drawing.Size(90, 16)
        Me.numIrisu1.Location = New System.Drawing.Point(102, 114)
        Me.numIrisu1.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu2.Location = New System.Drawing.Point(102, 184)
        Me.numIrisu2.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu3.Location = New System.Drawing.Point(102, 254)
        Me.numIrisu3.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu4.Location = New System.Drawing.Point(102, 324)
        Me.numIrisu4.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu5.Location = New System.Drawing.Point(102, 394)
        Me.numIrisu5.Size = New System.Drawing.Size(90, 20)
        Me.numIrisu6.Location = New System.Drawing.Point(102, 464)
        Me.numIrisu6.Size = New System.Drawing.Size(90, 20)
        Me.lblBandor.Location = New System.Drawing.Point(196, 52)
        Me.lblBandor.Size = New System.Drawing.Size(90, 16)
        Me.numBandor1.Location = New System.Drawing.Point(196, 114)
        Me.numBandor1.Size = New System.Drawing.Size(90, 20)
        Me.numBandor2.Location = New System.Drawing.Point(196, 184)
        Me.numBandor2.Size = New System.Drawing.Size(90, 20)
        Me.numBandor3.Location = New System.Drawing.Point(196, 254)
        Me.numBandor3.Size = New System.Drawing.Size(90, 20)
        Me.numBandor4.Location = New System.Drawing.Point(196, 324)
        Me.numBandor4.Size = New System.Drawing.Size(90, 20)
        Me.numBandor5.Location = New System.Drawing.Point(196, 394)
        Me.numBandor5.Size = New System.Drawing.Size(90, 20)
        Me.numBandor6.Location = New System.Drawing.Point(196, 464)
        Me.numBandor6.Size = New System.Drawing.Size(90, 20)
        Me.lblFreeA.Location = New System.Drawing.Point(290, 52)
        Me.lblFreeA.Size = New System.Drawing.Size(90, 16)
        Me.numFreeA1.Location = New System.Drawing.Point(290, 114)
        Me.numFreeA1.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA2.Location = New System.Drawing.Point(290, 184)
        Me.numFreeA2.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA3.Location = New System.Drawing.Point(290, 254)
        Me.numFreeA3.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA4.Location = New System.Drawing.Point(290, 324)
        Me.numFreeA4.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA5.Location = New System.Drawing.Point(290, 394)
        Me.numFreeA5.Size = New System.Drawing.Size(90, 20)
        Me.numFreeA6.Location = New System.Drawing.Point(290, 464)
        Me.numFreeA6.Size = New System.Drawing.Size(90, 20)
        Me.ctlVScrollBar.Location = New System.Drawing.Point(936, 16)
        Me.ctlVScrollBar.Size = New System.Drawing.Size(17, 482)
        Me.ctlPictureBox.Location = New System.Drawing.Point(8, 16)
        Me.ctlPictureBox.Size = New System.Drawing.Size(920, 482)
        Me.grpDetail.Location = New System.Drawing.Point(8, 296)
        Me.grpDetail.Size = New System.Drawing.Size(960, 506)
        Me.numSuryo3.Name = "numSuryo3"
        Me.numSuryo3.TabIndex = 0
        Me.numSuryo2.Name = "numSuryo2"
        Me.numSuryo2.TabIndex = 1
        Me.lblSuryo.Name = "lblSuryo"
        Me.lblSuryo.Text = "Suryo"
        Me.lblSuryo.TabIndex = 2
        Me.numSuryo6.Name = "numSuryo6"
        Me.numSuryo6.TabIndex = 3
        Me.numSuryo5.Name = "numSuryo5"
        Me.numSuryo5.TabIndex = 4
        Me.numSuryo4.Name = "numSuryo4"
        Me.numSuryo4.TabIndex = 5
        Me.numBaikin6.Name = "numBaikin6"
        Me.numBaikin6.TabIndex = 6
        Me.numGenkin6.Name = "numGenkin6"
        Me.numGenkin6.TabIndex = 7
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.TabIndex = 8
        Me.numBaikin5.Name = "numBaikin5"
        Me.numBaikin5.TabIndex = 9
        Me.numGenkin5.Name = "numGenkin5"
        Me.numGenkin5.TabIndex = 10
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.TabIndex = 11
        Me.numBaikin4.Name = "numBaikin4"
        Me.numBaikin4.TabIndex = 12
        Me.numGenkin4.Name = "numGenkin4"
        Me.numGenkin4.TabIndex = 13
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.TabIndex = 14
        Me.numBaikin3.Name = "numBaikin3"
        Me.numBaikin3.TabIndex = 15
        Me.numGenkin3.Name = "numGenkin3"
        Me.numGenkin3.TabIndex = 16
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.TabIndex = 17
        Me.numBaikin2.Name = "numBaikin2"
        Me.numBaikin2.TabIndex = 18
        Me.numGenkin2.Name = "numGenkin2"
        Me.numGenkin2.TabIndex = 19
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.TabIndex = 20
        Me.numNGenkin6.Name = "numNGenkin6"
        Me.numNGenkin6.TabIndex = 21
        Me.numNGentan6.Name = "numNGentan6"
        Me.numNGentan6.TabIndex = 22
        Me.numNGenkin5.Name = "numNGenkin5"
        Me.numNGenkin5.TabIndex = 23
        Me.numNGentan5.Name = "numNGentan5"
        Me.numNGentan5.TabIndex = 24
        Me.numNGenkin4.Name = "numNGenkin4"
        Me.numNGenkin4.TabIndex = 25
        Me.numNGentan4.Name = "numNGentan4"
        Me.numNGentan4.TabIndex = 26
        Me.numNGenkin3.Name = "numNGenkin3"
        Me.numNGenkin3.TabIndex = 27
        Me.numNGentan3.Name = "numNGentan3"
        Me.numNGentan3.TabIndex = 28
        Me.numNGenkin2.Name = "numNGenkin2"
        Me.numNGenkin2.TabIndex = 29
        Me.numNGentan2.Name = "numNGentan2"
        Me.numNGentan2.TabIndex = 30
        Me.numNGenkin1.Name = "numNGenkin1"
        Me.numNGenkin1.TabIndex = 31
        Me.numNGentan1.Name = "numNGentan1"
        Me.numNGentan1.TabIndex = 32
        Me.lblNGenkin.Name = "lblNGenkin"
        Me.lblNGenkin.Text = "NGenkin"
        Me.lblNGenkin.TabIndex = 33
        Me.lblNGentan.Name = "lblNGentan"
        Me.lblNGentan.Text = "NGentan"
        Me.lblNGentan.TabIndex = 34
        Me.txtFreeB6.Name = "txtFreeB6"
        Me.txtFreeB6.TabIndex = 35
        Me.txtFreeB5.Name = "txtFreeB5"
        Me.txtFreeB5.TabIndex = 36
        Me.txtFreeB4.Name = "txtFreeB4"
        Me.txtFreeB4.TabIndex = 37
        Me.txtFreeB3.Name = "txtFreeB3"
        Me.txtFreeB3.TabIndex = 38
        Me.txtFreeB2.Name = "txtFreeB2"
        Me.txtFreeB2.TabIndex = 39
        Me.txtFreeB1.Name = "txtFreeB1"
        Me.txtFreeB1.TabIndex = 40
        Me.txtFreeC6.Name = "txtFreeC6"
        Me.txtFreeC6.TabIndex = 41
        Me.txtShomibi6.Name = "txtShomibi6"
        Me.txtShomibi6.TabIndex = 42
        Me.txtSeizoubi6.Name = "txtSeizoubi6"
        Me.txtSeizoubi6.TabIndex = 43
        Me.txtFreeC5.Name = "txtFreeC5"
        Me.txtFreeC5.TabIndex = 44
        Me.txtShomibi5.Name = "txtShomibi5"
        Me.txtShomibi5.TabIndex = 45
        Me.txtSeizoubi5.Name = "txtSeizoubi5"
        Me.txtSeizoubi5.TabIndex = 46
        Me.txtFreeC4.Name = "txtFreeC4"
        Me.txtFreeC4.TabIndex = 47
        Me.txtShomibi4.Name = "txtShomibi4"
        Me.txtShomibi4.TabIndex = 48
        Me.txtSeizoubi4.Name = "txtSeizoubi4"
        Me.txtSeizoubi4.TabIndex = 49
        Me.txtFreeC3.Name = "txtFreeC3"
        Me.txtFreeC3.TabIndex = 50
        Me.txtShomibi3.Name = "txtShomibi3"
        Me.txtShomibi3.TabIndex = 51
        Me.txtSeizoubi3.Name = "txtSeizoubi3"
        Me.txtSeizoubi3.TabIndex = 52
        Me.txtFreeC2.Name = "txtFreeC2"
        Me.txtFreeC2.TabIndex = 53
        Me.txtShomibi2.Name = "txtShomibi2"
        Me.txtShomibi2.TabIndex = 54
        Me.txtSeizoubi2.Name = "txtSeizoubi2"
        Me.txtSeizoubi2.TabIndex = 55
        Me.txtFreeC1.Name = "txtFreeC1"
        Me.txtFreeC1.TabIndex = 56
        Me.txtShomibi1.Name = "txtShomibi1"
        Me.txtShomibi1.TabIndex = 57
        Me.txtSeizoubi1.Name = "txtSeizoubi1"
        Me.txtSeizoubi1.TabIndex = 58
        Me.lblFreeC.Name = "lblFreeC"
        Me.lblFreeC.Text = "FreeC"
        Me.lblFreeC.TabIndex = 59
        Me.lblShomibi.Name = "lblShomibi"
        Me.lblShomibi.Text = "Shomibi"
        Me.lblShomibi.TabIndex = 60
        Me.lblFreeB.Name = "lblFreeB"
        Me.lblFreeB.Text = "FreeB"
        Me.lblFreeB.TabIndex = 61
        Me.lblSeizoubi.Name = "lblSeizoubi"
        Me.lblSeizoubi.Text = "Seizoubi"
        Me.lblSeizoubi.TabIndex = 62
        Me.numBaitan6.Name = "numBaitan6"
        Me.numBaitan6.TabIndex = 63
        Me.numBaitan5.Name = "numBaitan5"
        Me.numBaitan5.TabIndex = 64
        Me.numBaitan4.Name = "numBaitan4"
        Me.numBaitan4.TabIndex = 65
        Me.numBaitan3.Name = "numBaitan3"
        Me.numBaitan3.TabIndex = 66
        Me.numBaitan2.Name = "numBaitan2"
        Me.numBaitan2.TabIndex = 67
        Me.txtBMessage.Name = "txtBMessage"
        Me.txtBMessage.TabIndex = 68
        Me.txtBun.Name = "txtBun"
        Me.txtBun.TabIndex = 69
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.TabIndex = 70
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.TabIndex = 71
        Me.txtＴukaCd.Name = "txtＴukaCd"
        Me.txtＴukaCd.TabIndex = 72
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.TabIndex = 73
        Me.lblFree4.Name = "lblFree4"
        Me.lblFree4.Text = "Free4"
        Me.lblFree4.TabIndex = 74
        Me.lblBMessage.Name = "lblBMessage"
        Me.lblBMessage.Text = "BMessage"
        Me.lblBMessage.TabIndex = 75
        Me.lblBun.Name = "lblBun"
        Me.lblBun.Text = "Bun"
        Me.lblBun.TabIndex = 76
        Me.lblBstNM.Name = "lblBstNM"
        Me.lblBstNM.Text = "BstNM"
        Me.lblBstNM.TabIndex = 77
        Me.lblFree3.Name = "lblFree3"
        Me.lblFree3.Text = "Free3"
        Me.lblFree3.TabIndex = 78
        Me.lblTriCD.Name = "lblTriCD"
        Me.lblTriCD.Text = "TriCD"
        Me.lblTriCD.TabIndex = 79
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Text = "Free1"
        Me.lblFree1.TabIndex = 80
        Me.lblTriNM.Name = "lblTriNM"
        Me.lblTriNM.Text = "TriNM"
        Me.lblTriNM.TabIndex = 81
        Me.txtJanCD6.Name = "txtJanCD6"
        Me.txtJanCD6.TabIndex = 82
        Me.txtJanCD5.Name = "txtJanCD5"
        Me.txtJanCD5.TabIndex = 83
        Me.txtJanCD4.Name = "txtJanCD4"
        Me.txtJanCD4.TabIndex = 84
        Me.txtJanCD3.Name = "txtJanCD3"
        Me.txtJanCD3.TabIndex = 85
        Me.lblＴukaCd.Name = "lblＴukaCd"
        Me.lblＴukaCd.Text = "ＴukaCd"
        Me.lblＴukaCd.TabIndex = 86
        Me.numTani2.Name = "numTani2"
        Me.numTani2.TabIndex = 87
        Me.numTani3.Name = "numTani3"
        Me.numTani3.TabIndex = 88
        Me.numTani6.Name = "numTani6"
        Me.numTani6.TabIndex = 89
        Me.numTani5.Name = "numTani5"
        Me.numTani5.TabIndex = 90
        Me.numTani4.Name = "numTani4"
        Me.numTani4.TabIndex = 91
        Me.numTani1.Name = "numTani1"
        Me.numTani1.TabIndex = 92
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.TabIndex = 93
        Me.lblFree2.Name = "lblFree2"
        Me.lblFree2.Text = "Free2"
        Me.lblFree2.TabIndex = 94
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.TabIndex = 95
        Me.txtRenNo.Name = "txtRenNo"
        Me.txtRenNo.TabIndex = 96
        Me.numSuryoSum.Name = "numSuryoSum"
        Me.numSuryoSum.TabIndex = 97
        Me.numGenkinSum.Name = "numGenkinSum"
        Me.numGenkinSum.TabIndex = 98
        Me.numBaikinSum.Name = "numBaikinSum"
        Me.numBaikinSum.TabIndex = 99
        Me.txtOkurijyo.Name = "txtOkurijyo"
        Me.txtOkurijyo.TabIndex = 100
        Me.lblOkurijyo.Name = "lblOkurijyo"
        Me.lblOkurijyo.Text = "Okurijyo"
        Me.lblOkurijyo.TabIndex = 101
        Me.txtRenrakusaki.Name = "txtRenrakusaki"
        Me.txtRenrakusaki.TabIndex = 102
        Me.lblRenrakusaki.Name = "lblRenrakusaki"
        Me.lblRenrakusaki.Text = "Renrakusaki"
        Me.lblRenrakusaki.TabIndex = 103
        Me.lblShoCD.Name = "lblShoCD"
        Me.lblShoCD.Text = "ShoCD"
        Me.lblShoCD.TabIndex = 104
        Me.cboNShoCD1.Name = "cboNShoCD1"
        Me.cboNShoCD1.TabIndex = 105
        Me.lblNShoCD.Name = "lblNShoCD"
        Me.lblNShoCD.Text = "NShoCD"
        Me.lblNShoCD.TabIndex = 106
        Me.txtShoCD1.Name = "txtShoCD1"
        Me.txtShoCD1.TabIndex = 107
        Me.cboNShoCD6.Name = "cboNShoCD6"
        Me.cboNShoCD6.TabIndex = 108
        Me.cboNShoCD5.Name = "cboNShoCD5"
        Me.cboNShoCD5.TabIndex = 109
        Me.cboNShoCD4.Name = "cboNShoCD4"
        Me.cboNShoCD4.TabIndex = 110
        Me.cboNShoCD3.Name = "cboNShoCD3"
        Me.cboNShoCD3.TabIndex = 111
        Me.cboNShoCD2.Name = "cboNShoCD2"
        Me.cboNShoCD2.TabIndex = 112
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.TabIndex = 113
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.TabIndex = 114
        Me.txtShoNM5.Name = "txtShoNM5"
        Me.txtShoNM5.TabIndex = 115
        Me.txtShoCD5.Name = "txtShoCD5"
        Me.txtShoCD5.TabIndex = 116
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.TabIndex = 117
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.TabIndex = 118
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.TabIndex = 119
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.TabIndex = 120
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.TabIndex = 121
        Me.txtShoCD2.Name = "txtShoCD2"
        Me.txtShoCD2.TabIndex = 122
        Me.txtShoNM1.Name = "txtShoNM1"
        Me.txtShoNM1.TabIndex = 123
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Text = "ShoNM"
        Me.lblShoNM.TabIndex = 124
        Me.txtJanCD2.Name = "txtJanCD2"
        Me.txtJanCD2.TabIndex = 125
        Me.txtJanCD1.Name = "txtJanCD1"
        Me.txtJanCD1.TabIndex = 126
        Me.lblJanCD.Name = "lblJanCD"
        Me.lblJanCD.Text = "JanCD"
        Me.lblJanCD.TabIndex = 127
        Me.lblKikCD.Name = "lblKikCD"
        Me.lblKikCD.Text = "KikCD"
        Me.lblKikCD.TabIndex = 128
        Me.txtKikCD.Name = "txtKikCD"
        Me.txtKikCD.TabIndex = 129
        Me.lblTokKbn.Name = "lblTokKbn"
        Me.lblTokKbn.Text = "TokKbn"
        Me.lblTokKbn.TabIndex = 130
        Me.cboTokKbn.Name = "cboTokKbn"
        Me.cboTokKbn.TabIndex = 131
        Me.txtSiz6.Name = "txtSiz6"
        Me.txtSiz6.TabIndex = 132
        Me.txtIro6.Name = "txtIro6"
        Me.txtIro6.TabIndex = 133
        Me.txtSiz5.Name = "txtSiz5"
        Me.txtSiz5.TabIndex = 134
        Me.txtIro5.Name = "txtIro5"
        Me.txtIro5.TabIndex = 135
        Me.txtSiz4.Name = "txtSiz4"
        Me.txtSiz4.TabIndex = 136
        Me.txtIro4.Name = "txtIro4"
        Me.txtIro4.TabIndex = 137
        Me.txtSiz3.Name = "txtSiz3"
        Me.txtSiz3.TabIndex = 138
        Me.txtIro3.Name = "txtIro3"
        Me.txtIro3.TabIndex = 139
        Me.txtSiz2.Name = "txtSiz2"
        Me.txtSiz2.TabIndex = 140
        Me.txtIro2.Name = "txtIro2"
        Me.txtIro2.TabIndex = 141
        Me.txtSiz1.Name = "txtSiz1"
        Me.txtSiz1.TabIndex = 142
        Me.txtIro1.Name = "txtIro1"
        Me.txtIro1.TabIndex = 143
        Me.lblSiz.Name = "lblSiz"
        Me.lblSiz.Text = "Siz"
        Me.lblSiz.TabIndex = 144
        Me.lblIro.Name = "lblIro"
        Me.lblIro.Text = "Iro"
        Me.lblIro.TabIndex = 145
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Text = "Irisu"
        Me.lblIrisu.TabIndex = 146
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.TabIndex = 147
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.TabIndex = 148
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.TabIndex = 149
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.TabIndex = 150
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.TabIndex = 151
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.TabIndex = 152
        Me.lblBandor.Name = "lblBandor"
        Me.lblBandor.Text = "Bandor"
        Me.lblBandor.TabIndex = 153
        Me.numBandor6.Name = "numBandor6"
        Me.numBandor6.TabIndex = 154
        Me.numBandor5.Name = "numBandor5"
        Me.numBandor5.TabIndex = 155
        Me.numBandor4.Name = "numBandor4"
        Me.numBandor4.TabIndex = 156
        Me.numBandor3.Name = "numBandor3"
        Me.numBandor3.TabIndex = 157
        Me.numBandor2.Name = "numBandor2"
        Me.numBandor2.TabIndex = 158
        Me.numBandor1.Name = "numBandor1"
        Me.numBandor1.TabIndex = 159
        Me.numFreeA6.Name = "numFreeA6"
        Me.numFreeA6.TabIndex = 160
        Me.numFreeA5.Name = "numFreeA5"
        Me.numFreeA5.TabIndex = 161
        Me.numFreeA4.Name = "numFreeA4"
        Me.numFreeA4.TabIndex = 162
        Me.numFreeA3.Name = "numFreeA3"
        Me.numFreeA3.TabIndex = 163
        Me.numFreeA2.Name = "numFreeA2"
        Me.numFreeA2.TabIndex = 164
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Text = "FreeA"
        Me.lblFreeA.TabIndex = 165
        Me.numFreeA1.Name = "numFreeA1"
        Me.numFreeA1.TabIndex = 166
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.TabIndex = 167
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.TabIndex = 168
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.TabIndex = 169
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.TabIndex = 170
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.TabIndex = 171
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Text = "Tanisu"
        Me.lblTanisu.TabIndex = 172
        Me.lblTaniKbn.Name = "lblTaniKbn"
        Me.lblTaniKbn.Text = "TaniKbn"
        Me.lblTaniKbn.TabIndex = 173
        Me.numSuryo1.Name = "numSuryo1"
        Me.numSuryo1.TabIndex = 174
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.TabIndex = 175
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Text = "grpHeader"
        Me.grpHeader.TabIndex = 176
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Text = "grpDetail"
        Me.grpDetail.TabIndex = 177
        Me.grpDen.Name = "grpDen"
        Me.grpDen.Text = "grpDen"
        Me.grpDen.TabIndex = 178
        Me.cboDen.Name = "cboDen"
        Me.cboDen.TabIndex = 179
        Me.lblDen.Name = "lblDen"
        Me.lblDen.Text = "Den"
        Me.lblDen.TabIndex = 180
        Me.lblBaikin.Name = "lblBaikin"
        Me.lblBaikin.Text = "Baikin"
        Me.lblBaikin.TabIndex = 181
        Me.lblBaitan.Name = "lblBaitan"
        Me.lblBaitan.Text = "Baitan"
        Me.lblBaitan.TabIndex = 182
        Me.lblGenkin.Name = "lblGenkin"
        Me.lblGenkin.Text = "Genkin"
        Me.lblGenkin.TabIndex = 183
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Text = "Gentan"
        Me.lblGentan.TabIndex = 184
        Me.lblSuryoSum.Name = "lblSuryoSum"
        Me.lblSuryoSum.Text = "SuryoSum"
        Me.lblSuryoSum.TabIndex = 185
        Me.lblGenkinSum.Name = "lblGenkinSum"
        Me.lblGenkinSum.Text = "GenkinSum"
        Me.lblGenkinSum.TabIndex = 186
        Me.lblBaikinSum.Name = "lblBaikinSum"
        Me.lblBaikinSum.Text = "BaikinSum"
        Me.lblBaikinSum.TabIndex = 187
        Me.numBaikin1.Name = "numBaikin1"
        Me.numBaikin1.TabIndex = 188
        Me.numGenkin1.Name = "numGenkin1"
        Me.numGenkin1.TabIndex = 189
        Me.numBaitan1.Name = "numBaitan1"
        Me.numBaitan1.TabIndex = 190
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.TabIndex = 191
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.TabIndex = 192
        Me.lblKSeikyoCD.Name = "lblKSeikyoCD"
        Me.lblKSeikyoCD.Text = "KSeikyoCD"
        Me.lblKSeikyoCD.TabIndex = 193
        Me.ctlPictureBox.Name = "ctlPictureBox"
        Me.ctlPictureBox.TabIndex = 194
        Me.cboKSeikyoCD.Name = "cboKSeikyoCD"
        Me.cboKSeikyoCD.TabIndex = 195
        Me.txtSyaNM.Name = "txtSyaNM"
        Me.txtSyaNM.TabIndex = 196
        Me.txtSyaCD.Name = "txtSyaCD"
        Me.txtSyaCD.TabIndex = 197
        Me.lblSyaNM.Name = "lblSyaNM"
        Me.lblSyaNM.Text = "SyaNM"
        Me.lblSyaNM.TabIndex = 198
        Me.lblSyaCD.Name = "lblSyaCD"
        Me.lblSyaCD.Text = "SyaCD"
        Me.lblSyaCD.TabIndex = 199
        Me.txtTriNM.Name = "txtTriNM"
        Me.txtTriNM.TabIndex = 200
        Me.cboTriCD.Name = "cboTriCD"
        Me.cboTriCD.TabIndex = 201
        Me.txtNounyuKANA.Name = "txtNounyuKANA"
        Me.txtNounyuKANA.TabIndex = 202
        Me.cboNounyuCD.Name = "cboNounyuCD"
        Me.cboNounyuCD.TabIndex = 203
        Me.txtMseNM.Name = "txtMseNM"
        Me.txtMseNM.TabIndex = 204
        Me.txtMseCD.Name = "txtMseCD"
        Me.txtMseCD.TabIndex = 205
        Me.lblNounyuKANA.Name = "lblNounyuKANA"
        Me.lblNounyuKANA.Text = "NounyuKANA"
        Me.lblNounyuKANA.TabIndex = 206
        Me.lblNounyuCD.Name = "lblNounyuCD"
        Me.lblNounyuCD.Text = "NounyuCD"
        Me.lblNounyuCD.TabIndex = 207
        Me.lblMseNM.Name = "lblMseNM"
        Me.lblMseNM.Text = "MseNM"
        Me.lblMseNM.TabIndex = 208
        Me.lblMseCD.Name = "lblMseCD"
        Me.lblMseCD.Text = "MseCD"
        Me.lblMseCD.TabIndex = 209
        Me.txtKToriCD.Name = "txtKToriCD"
        Me.txtKToriCD.TabIndex = 210
        Me.lblKToriCD.Name = "lblKToriCD"
        Me.lblKToriCD.Text = "KToriCD"
        Me.lblKToriCD.TabIndex = 211
        Me.cboNDenKbn.Name = "cboNDenKbn"
        Me.cboNDenKbn.TabIndex = 212
        Me.lblNDenKbn.Name = "lblNDenKbn"
        Me.lblNDenKbn.Text = "NDenKbn"
        Me.lblNDenKbn.TabIndex = 213
        Me.txtBstNM.Name = "txtBstNM"
        Me.txtBstNM.TabIndex = 214
        Me.cboBstKbn.Name = "cboBstKbn"
        Me.cboBstKbn.TabIndex = 215
        Me.lblBstKbn.Name = "lblBstKbn"
        Me.lblBstKbn.Text = "BstKbn"
        Me.lblBstKbn.TabIndex = 216
        Me.lblRenNo.Name = "lblRenNo"
        Me.lblRenNo.Text = "RenNo"
        Me.lblRenNo.TabIndex = 217
        Me.txtKDenKbn.Name = "txtKDenKbn"
        Me.txtKDenKbn.TabIndex = 218
        Me.lblKDenKbn.Name = "lblKDenKbn"
        Me.lblKDenKbn.Text = "KDenKbn"
        Me.lblKDenKbn.TabIndex = 219
        Me.txtHattyubi.Name = "txtHattyubi"
        Me.txtHattyubi.TabIndex = 220
        Me.lblHattyubi.Name = "lblHattyubi"
        Me.lblHattyubi.Text = "Hattyubi"
        Me.lblHattyubi.TabIndex = 221
        Me.txtNouhinbi.Name = "txtNouhinbi"
        Me.txtNouhinbi.TabIndex = 222
        Me.lblNouhinbi.Name = "lblNouhinbi"
        Me.lblNouhinbi.Text = "Nouhinbi"
        Me.lblNouhinbi.TabIndex = 223
        Me.txtSyukabi.Name = "txtSyukabi"
        Me.txtSyukabi.TabIndex = 224
        Me.lblSyukabi.Name = "lblSyukabi"
        Me.lblSyukabi.Text = "Syukabi"
        Me.lblSyukabi.TabIndex = 225
        Me.cboUnsoten.Name = "cboUnsoten"
        Me.cboUnsoten.TabIndex = 226
        Me.lblUnsoten.Name = "lblUnsoten"
        Me.lblUnsoten.Text = "Unsoten"
        Me.lblUnsoten.TabIndex = 227
        Me.ctlPictureBox.BackColor = System.Drawing.Color.Crimson
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Size = New System.Drawing.Size(992, 669)
        Me.ctlPanel.AutoScroll = True
        Me.ctlPanel.Controls.Add(Me.grpHeader)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Controls.Add(Me.grpDen)
        Me.grpHeader.Controls.Add(Me.txtBMessage)
        Me.grpHeader.Controls.Add(Me.txtBun)
        Me.grpHeader.Controls.Add(Me.txtFree4)
        Me.grpHeader.Controls.Add(Me.txtFree3)
        Me.grpHeader.Controls.Add(Me.txtＴukaCd)
        Me.grpHeader.Controls.Add(Me.txtFree1)
        Me.grpHeader.Controls.Add(Me.lblFree4)
        Me.grpHeader.Controls.Add(Me.lblBMessage)
        Me.grpHeader.Controls.Add(Me.lblBun)
        Me.grpHeader.Controls.Add(Me.lblBstNM)
        Me.grpHeader.Controls.Add(Me.lblFree3)
        Me.grpHeader.Controls.Add(Me.lblTriCD)
        Me.grpHeader.Controls.Add(Me.lblFree1)
        Me.grpHeader.Controls.Add(Me.lblTriNM)
        Me.grpHeader.Controls.Add(Me.lblＴukaCd)
        Me.grpHeader.Controls.Add(Me.lblFree2)
        Me.grpHeader.Controls.Add(Me.txtFree2)
        Me.grpHeader.Controls.Add(Me.txtRenNo)
        Me.grpHeader.Controls.Add(Me.numSuryoSum)
        Me.grpHeader.Controls.Add(Me.numGenkinSum)
        Me.grpHeader.Controls.Add(Me.numBaikinSum)
        Me.grpHeader.Controls.Add(Me.txtOkurijyo)
        Me.grpHeader.Controls.Add(Me.lblOkurijyo)
        Me.grpHeader.Controls.Add(Me.txtRenrakusaki)
        Me.grpHeader.Controls.Add(Me.lblRenrakusaki)
        Me.grpHeader.Controls.Add(Me.lblKikCD)
        Me.grpHeader.Controls.Add(Me.txtKikCD)
        Me.grpHeader.Controls.Add(Me.lblTokKbn)
        Me.grpHeader.Controls.Add(Me.cboTokKbn)
        Me.grpHeader.Controls.Add(Me.lblTaniKbn)
        Me.grpHeader.Controls.Add(Me.lblSuryoSum)
        Me.grpHeader.Controls.Add(Me.lblGenkinSum)
        Me.grpHeader.Controls.Add(Me.lblBaikinSum)
        Me.grpHeader.Controls.Add(Me.lblKSeikyoCD)
        Me.grpHeader.Controls.Add(Me.cboKSeikyoCD)
        Me.grpHeader.Controls.Add(Me.txtSyaNM)
        Me.grpHeader.Controls.Add(Me.txtSyaCD)
        Me.grpHeader.Controls.Add(Me.lblSyaNM)
        Me.grpHeader.Controls.Add(Me.lblSyaCD)
        Me.grpHeader.Controls.Add(Me.txtTriNM)
        Me.grpHeader.Controls.Add(Me.cboTriCD)
        Me.grpHeader.Controls.Add(Me.txtNounyuKANA)
        Me.grpHeader.Controls.Add(Me.cboNounyuCD)
        Me.grpHeader.Controls.Add(Me.txtMseNM)
        Me.grpHeader.Controls.Add(Me.txtMseCD)
        Me.grpHeader.Controls.Add(Me.lblNounyuKANA)
        Me.grpHeader.Controls.Add(Me.lblNounyuCD)
        Me.grpHeader.Controls.Add(Me.lblMseNM)
        Me.grpHeader.Controls.Add(Me.lblMseCD)
        Me.grpHeader.Controls.Add(Me.txtKToriCD)
        Me.grpHeader.Controls.Add(Me.lblKToriCD)
        Me.grpHeader.Controls.Add(Me.cboNDenKbn)
        Me.grpHeader.Controls.Add(Me.lblNDenKbn)
        Me.grpHeader.Controls.Add(Me.txtBstNM)
        Me.grpHeader.Controls.Add(Me.cboBstKbn)
        Me.grpHeader.Controls.Add(Me.lblBstKbn)
        Me.grpHeader.Controls.Add(Me.lblRenNo)
        Me.grpHeader.Controls.Add(Me.txtKDenKbn)
        Me.grpHeader.Controls.Add(Me.lblKDenKbn)
        Me.grpHeader.Controls.Add(Me.txtHattyubi)
        Me.grpHeader.Controls.Add(Me.lblHattyubi)
        Me.grpHeader.Controls.Add(Me.txtNouhinbi)
        Me.grpHeader.Controls.Add(Me.lblNouhinbi)
        Me.grpHeader.Controls.Add(Me.txtSyukabi)
        Me.grpHeader.Controls.Add(Me.lblSyukabi)
        Me.grpHeader.Controls.Add(Me.cboUnsoten)
        Me.grpHeader.Controls.Add(Me.lblUnsoten)
        Me.grpDetail.Controls.Add(Me.numSuryo3)
        Me.grpDetail.Controls.Add(Me.numSuryo2)
        Me.grpDetail.Controls.Add(Me.lblSuryo)
        Me.grpDetail.Controls.Add(Me.numSuryo6)
        Me.grpDetail.Controls.Add(Me.numSuryo5)
        Me.grpDetail.Controls.Add(Me.numSuryo4)
        Me.grpDetail.Controls.Add(Me.numBaikin6)
        Me.grpDetail.Controls.Add(Me.numGenkin6)
        Me.grpDetail.Controls.Add(Me.numGentan6)
        Me.grpDetail.Controls.Add(Me.numBaikin5)
        Me.grpDetail.Controls.Add(Me.numGenkin5)
        Me.grpDetail.Controls.Add(Me.numGentan5)
        Me.grpDetail.Controls.Add(Me.numBaikin4)
        Me.grpDetail.Controls.Add(Me.numGenkin4)
        Me.grpDetail.Controls.Add(Me.numGentan4)
        Me.grpDetail.Controls.Add(Me.numBaikin3)
        Me.grpDetail.Controls.Add(Me.numGenkin3)
        Me.grpDetail.Controls.Add(Me.numGentan3)
        Me.grpDetail.Controls.Add(Me.numBaikin2)
        Me.grpDetail.Controls.Add(Me.numGenkin2)
        Me.grpDetail.Controls.Add(Me.numGentan2)
        Me.grpDetail.Controls.Add(Me.numNGenkin6)
        Me.grpDetail.Controls.Add(Me.numNGentan6)
        Me.grpDetail.Controls.Add(Me.numNGenkin5)
        Me.grpDetail.Controls.Add(Me.numNGentan5)
        Me.grpDetail.Controls.Add(Me.numNGenkin4)
        Me.grpDetail.Controls.Add(Me.numNGentan4)
        Me.grpDetail.Controls.Add(Me.numNGenkin3)
        Me.grpDetail.Controls.Add(Me.numNGentan3)
        Me.grpDetail.Controls.Add(Me.numNGenkin2)
        Me.grpDetail.Controls.Add(Me.numNGentan2)
        Me.grpDetail.Controls.Add(Me.numNGenkin1)
        Me.grpDetail.Controls.Add(Me.numNGentan1)
        Me.grpDetail.Controls.Add(Me.lblNGenkin)
        Me.grpDetail.Controls.Add(Me.lblNGentan)
        Me.grpDetail.Controls.Add(Me.txtFreeB6)
        Me.grpDetail.Controls.Add(Me.txtFreeB5)
        Me.grpDetail.Controls.Add(Me.txtFreeB4)
        Me.grpDetail.Controls.Add(Me.txtFreeB3)
        Me.grpDetail.Controls.Add(Me.txtFreeB2)
        Me.grpDetail.Controls.Add(Me.txtFreeB1)
        Me.grpDetail.Controls.Add(Me.txtFreeC6)
        Me.grpDetail.Controls.Add(Me.txtShomibi6)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi6)
        Me.grpDetail.Controls.Add(Me.txtFreeC5)
        Me.grpDetail.Controls.Add(Me.txtShomibi5)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi5)
        Me.grpDetail.Controls.Add(Me.txtFreeC4)
        Me.grpDetail.Controls.Add(Me.txtShomibi4)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi4)
        Me.grpDetail.Controls.Add(Me.txtFreeC3)
        Me.grpDetail.Controls.Add(Me.txtShomibi3)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi3)
        Me.grpDetail.Controls.Add(Me.txtFreeC2)
        Me.grpDetail.Controls.Add(Me.txtShomibi2)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi2)
        Me.grpDetail.Controls.Add(Me.txtFreeC1)
        Me.grpDetail.Controls.Add(Me.txtShomibi1)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi1)
        Me.grpDetail.Controls.Add(Me.lblFreeC)
        Me.grpDetail.Controls.Add(Me.lblShomibi)
        Me.grpDetail.Controls.Add(Me.lblFreeB)
        Me.grpDetail.Controls.Add(Me.lblSeizoubi)
        Me.grpDetail.Controls.Add(Me.numBaitan6)
        Me.grpDetail.Controls.Add(Me.numBaitan5)
        Me.grpDetail.Controls.Add(Me.numBaitan4)
        Me.grpDetail.Controls.Add(Me.numBaitan3)
        Me.grpDetail.Controls.Add(Me.numBaitan2)
        Me.grpDetail.Controls.Add(Me.txtJanCD6)
        Me.grpDetail.Controls.Add(Me.txtJanCD5)
        Me.grpDetail.Controls.Add(Me.txtJanCD4)
        Me.grpDetail.Controls.Add(Me.txtJanCD3)
        Me.grpDetail.Controls.Add(Me.numTani2)
        Me.grpDetail.Controls.Add(Me.numTani3)
        Me.grpDetail.Controls.Add(Me.numTani6)
        Me.grpDetail.Controls.Add(Me.numTani5)
        Me.grpDetail.Controls.Add(Me.numTani4)
        Me.grpDetail.Controls.Add(Me.numTani1)
        Me.grpDetail.Controls.Add(Me.numTanisu1)
        Me.grpDetail.Controls.Add(Me.lblShoCD)
        Me.grpDetail.Controls.Add(Me.cboNShoCD1)
        Me.grpDetail.Controls.Add(Me.lblNShoCD)
        Me.grpDetail.Controls.Add(Me.txtShoCD1)
        Me.grpDetail.Controls.Add(Me.cboNShoCD6)
        Me.grpDetail.Controls.Add(Me.cboNShoCD5)
        Me.grpDetail.Controls.Add(Me.cboNShoCD4)
        Me.grpDetail.Controls.Add(Me.cboNShoCD3)
        Me.grpDetail.Controls.Add(Me.cboNShoCD2)
        Me.grpDetail.Controls.Add(Me.txtShoNM6)
        Me.grpDetail.Controls.Add(Me.txtShoCD6)
        Me.grpDetail.Controls.Add(Me.txtShoNM5)
        Me.grpDetail.Controls.Add(Me.txtShoCD5)
        Me.grpDetail.Controls.Add(Me.txtShoNM4)
        Me.grpDetail.Controls.Add(Me.txtShoCD4)
        Me.grpDetail.Controls.Add(Me.txtShoNM3)
        Me.grpDetail.Controls.Add(Me.txtShoCD3)
        Me.grpDetail.Controls.Add(Me.txtShoNM2)
        Me.grpDetail.Controls.Add(Me.txtShoCD2)
        Me.grpDetail.Controls.Add(Me.txtShoNM1)
        Me.grpDetail.Controls.Add(Me.lblShoNM)
        Me.grpDetail.Controls.Add(Me.txtJanCD2)
        Me.grpDetail.Controls.Add(Me.txtJanCD1)
        Me.grpDetail.Controls.Add(Me.lblJanCD)
        Me.grpDetail.Controls.Add(Me.txtSiz6)
        Me.grpDetail.Controls.Add(Me.txtIro6)
        Me.grpDetail.Controls.Add(Me.txtSiz5)
        Me.grpDetail.Controls.Add(Me.txtIro5)
        Me.grpDetail.Controls.Add(Me.txtSiz4)
        Me.grpDetail.Controls.Add(Me.txtIro4)
        Me.grpDetail.Controls.Add(Me.txtSiz3)
        Me.grpDetail.Controls.Add(Me.txtIro3)
        Me.grpDetail.Controls.Add(Me.txtSiz2)
        Me.grpDetail.Controls.Add(Me.txtIro2)
        Me.grpDetail.Controls.Add(Me.txtSiz1)
        Me.grpDetail.Controls.Add(Me.txtIro1)
        Me.grpDetail.Controls.Add(Me.lblSiz)
        Me.grpDetail.Controls.Add(Me.lblIro)
        Me.grpDetail.Controls.Add(Me.lblIrisu)
        Me.grpDetail.Controls.Add(Me.numIrisu6)
        Me.grpDetail.Controls.Add(Me.numIrisu5)
        Me.grpDetail.Controls.Add(Me.numIrisu4)
        Me.grpDetail.Controls.Add(Me.numIrisu3)
        Me.grpDetail.Controls.Add(Me.numIrisu2)
        Me.grpDetail.Controls.Add(Me.numIrisu1)
        Me.grpDetail.Controls.Add(Me.lblBandor)
        Me.grpDetail.Controls.Add(Me.numBandor6)
        Me.grpDetail.Controls.Add(Me.numBandor5)
        Me.grpDetail.Controls.Add(Me.numBandor4)
        Me.grpDetail.Controls.Add(Me.numBandor3)
        Me.grpDetail.Controls.Add(Me.numBandor2)
        Me.grpDetail.Controls.Add(Me.numBandor1)
        Me.grpDetail.Controls.Add(Me.numFreeA6)
        Me.grpDetail.Controls.Add(Me.numFreeA5)
        Me.grpDetail.Controls.Add(Me.numFreeA4)
        Me.grpDetail.Controls.Add(Me.numFreeA3)
        Me.grpDetail.Controls.Add(Me.numFreeA2)
        Me.grpDetail.Controls.Add(Me.lblFreeA)
        Me.grpDetail.Controls.Add(Me.numFreeA1)
        Me.grpDetail.Controls.Add(Me.numTanisu6)
        Me.grpDetail.Controls.Add(Me.numTanisu5)
        Me.grpDetail.Controls.Add(Me.numTanisu4)
        Me.grpDetail.Controls.Add(Me.numTanisu3)
        Me.grpDetail.Controls.Add(Me.numTanisu2)
        Me.grpDetail.Controls.Add(Me.lblTanisu)
        Me.grpDetail.Controls.Add(Me.numSuryo1)
        Me.grpDetail.Controls.Add(Me.lblBaikin)
        Me.grpDetail.Controls.Add(Me.lblBaitan)
        Me.grpDetail.Controls.Add(Me.lblGenkin)
        Me.grpDetail.Controls.Add(Me.lblGentan)
        Me.grpDetail.Controls.Add(Me.numBaikin1)
        Me.grpDetail.Controls.Add(Me.numGenkin1)
        Me.grpDetail.Controls.Add(Me.numBaitan1)
        Me.grpDetail.Controls.Add(Me.numGentan1)
        Me.grpDetail.Controls.Add(Me.ctlVScrollBar)
        Me.grpDetail.Controls.Add(Me.ctlPictureBox)
        Me.grpDen.Controls.Add(Me.cboDen)
        Me.grpDen.Controls.Add(Me.lblDen)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.ctlToolBar2)
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(992, 723)
        Me.MaximizeBox = False
        Me.Name = "ClsITA062"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITA062"
        Me.grpDen.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpHeader.ResumeLayout(False)
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class

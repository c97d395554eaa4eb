Imports System.Math
Imports ITBP.ClsITB003
Imports ITOP.ClsITO012
Imports ITZP.ClsITZ001
Imports ITYP.ClsITY012

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form


#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA063))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbHome = New System.Windows.Forms.ToolBarButton
        Me.tbbNew = New System.Windows.Forms.ToolBarButton
        Me.tbbUpdate = New System.Windows.Forms.ToolBarButton
        Me.tbbDelete = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.tbbDenhakkou = New System.Windows.Forms.ToolBarButton
        Me.tbbMaster = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.lblMode = New System.Windows.Forms.Label
        Me.grpDen = New System.Windows.Forms.GroupBox
        Me.cboDen = New System.Windows.Forms.ComboBox
        Me.lblDen = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.num_OPKin6 = New ITYP.ClsITY012
        Me.num_OPKin5 = New ITYP.ClsITY012
        Me.num_OPKin4 = New ITYP.ClsITY012
        Me.num_OPKin3 = New ITYP.ClsITY012
        Me.num_OPKin2 = New ITYP.ClsITY012
        Me.num_OPTanK6 = New ITYP.ClsITY012
        Me.num_OPTanK5 = New ITYP.ClsITY012
        Me.num_OPTanK4 = New ITYP.ClsITY012
        Me.num_OPTanK3 = New ITYP.ClsITY012
        Me.num_OPTanK2 = New ITYP.ClsITY012
        Me.num_OPKin1 = New ITYP.ClsITY012
        Me.num_OPTanK1 = New ITYP.ClsITY012
        ' Mono では Minimum を後から上げると ValueChanged が起き、まだ組み立て前の画面の処理が走るので、作るときに与える
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.numSuryo1 = New ITYP.ClsITY012
        Me.lblFreeG = New System.Windows.Forms.Label
        Me.numFreeG6 = New ITYP.ClsITY012
        Me.numFreeF6 = New ITYP.ClsITY012
        Me.numFreeG5 = New ITYP.ClsITY012
        Me.numFreeF5 = New ITYP.ClsITY012
        Me.numFreeG4 = New ITYP.ClsITY012
        Me.numFreeF4 = New ITYP.ClsITY012
        Me.numFreeG3 = New ITYP.ClsITY012
        Me.numFreeF3 = New ITYP.ClsITY012
        Me.numFreeG2 = New ITYP.ClsITY012
        Me.numFreeF2 = New ITYP.ClsITY012
        Me.numFreeG1 = New ITYP.ClsITY012
        Me.numFreeF1 = New ITYP.ClsITY012
        Me.numIrisu6 = New ITYP.ClsITY012
        Me.numIrisu5 = New ITYP.ClsITY012
        Me.numIrisu4 = New ITYP.ClsITY012
        Me.numIrisu3 = New ITYP.ClsITY012
        Me.numIrisu2 = New ITYP.ClsITY012
        Me.numIrisu1 = New ITYP.ClsITY012
        Me.numSuryoSum = New ITYP.ClsITY012
        Me.numGenkinSum = New ITYP.ClsITY012
        Me.numBaikinSum = New ITYP.ClsITY012
        Me.lblSuryoSum = New System.Windows.Forms.Label
        Me.lblGenkinSum = New System.Windows.Forms.Label
        Me.lblBaikinSum = New System.Windows.Forms.Label
        Me.numBaikin5 = New ITYP.ClsITY012
        Me.numGenkin5 = New ITYP.ClsITY012
        Me.numBaitan5 = New ITYP.ClsITY012
        Me.numGentan5 = New ITYP.ClsITY012
        Me.numSuryo5 = New ITYP.ClsITY012
        Me.numTanisu5 = New ITYP.ClsITY012
        Me.txtLine5 = New ITYP.ClsITY011
        Me.txtFreeC5 = New ITYP.ClsITY011
        Me.txtFreeB5 = New ITYP.ClsITY011
        Me.txtTani5 = New ITYP.ClsITY011
        Me.txtFreeA5 = New ITYP.ClsITY011
        Me.numBaikin6 = New ITYP.ClsITY012
        Me.numGenkin6 = New ITYP.ClsITY012
        Me.numBaitan6 = New ITYP.ClsITY012
        Me.numGentan6 = New ITYP.ClsITY012
        Me.numSuryo6 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.txtLine6 = New ITYP.ClsITY011
        Me.txtFreeC6 = New ITYP.ClsITY011
        Me.txtFreeB6 = New ITYP.ClsITY011
        Me.txtTani6 = New ITYP.ClsITY011
        Me.txtFreeA6 = New ITYP.ClsITY011
        Me.numBaikin4 = New ITYP.ClsITY012
        Me.numGenkin4 = New ITYP.ClsITY012
        Me.numBaitan4 = New ITYP.ClsITY012
        Me.numGentan4 = New ITYP.ClsITY012
        Me.numSuryo4 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.txtLine4 = New ITYP.ClsITY011
        Me.txtFreeC4 = New ITYP.ClsITY011
        Me.txtFreeB4 = New ITYP.ClsITY011
        Me.txtTani4 = New ITYP.ClsITY011
        Me.txtFreeA4 = New ITYP.ClsITY011
        Me.numBaikin3 = New ITYP.ClsITY012
        Me.numGenkin3 = New ITYP.ClsITY012
        Me.numBaitan3 = New ITYP.ClsITY012
        Me.numGentan3 = New ITYP.ClsITY012
        Me.numSuryo3 = New ITYP.ClsITY012
        Me.numTanisu3 = New ITYP.ClsITY012
        Me.txtLine3 = New ITYP.ClsITY011
        Me.txtFreeC3 = New ITYP.ClsITY011
        Me.txtFreeB3 = New ITYP.ClsITY011
        Me.txtTani3 = New ITYP.ClsITY011
        Me.txtFreeA3 = New ITYP.ClsITY011
        Me.numBaikin2 = New ITYP.ClsITY012
        Me.numGenkin2 = New ITYP.ClsITY012
        Me.numBaitan2 = New ITYP.ClsITY012
        Me.numGentan2 = New ITYP.ClsITY012
        Me.numSuryo2 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.txtLine2 = New ITYP.ClsITY011
        Me.txtFreeC2 = New ITYP.ClsITY011
        Me.txtFreeB2 = New ITYP.ClsITY011
        Me.txtTani2 = New ITYP.ClsITY011
        Me.txtFreeA2 = New ITYP.ClsITY011
        Me.numBaikin1 = New ITYP.ClsITY012
        Me.numGenkin1 = New ITYP.ClsITY012
        Me.numBaitan1 = New ITYP.ClsITY012
        Me.numGentan1 = New ITYP.ClsITY012
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.txtLine1 = New ITYP.ClsITY011
        Me.txtFreeC1 = New ITYP.ClsITY011
        Me.txtFreeB1 = New ITYP.ClsITY011
        Me.txtTani1 = New ITYP.ClsITY011
        Me.lblBaikin = New System.Windows.Forms.Label
        Me.lblBaitan = New System.Windows.Forms.Label
        Me.lblGenkin = New System.Windows.Forms.Label
        Me.lblGentan = New System.Windows.Forms.Label
        Me.lblSuryo = New System.Windows.Forms.Label
        Me.lblFreeF = New System.Windows.Forms.Label
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.lblLine = New System.Windows.Forms.Label
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.lblOPKin = New System.Windows.Forms.Label
        Me.lblOPTanK = New System.Windows.Forms.Label
        Me.lblFreeC = New System.Windows.Forms.Label
        Me.lblFreeB = New System.Windows.Forms.Label
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.txtFreeA1 = New ITYP.ClsITY011
        Me.cboShoCD1 = New System.Windows.Forms.ComboBox
        Me.cboShoCD2 = New System.Windows.Forms.ComboBox
        Me.cboShoCD3 = New System.Windows.Forms.ComboBox
        Me.cboShoCD4 = New System.Windows.Forms.ComboBox
        Me.cboShoCD5 = New System.Windows.Forms.ComboBox
        Me.cboShoCD6 = New System.Windows.Forms.ComboBox
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.ctlPictureBox = New System.Windows.Forms.PictureBox
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.num_MSE_CD = New ITYP.ClsITY012
        Me.txt_MSE_NM = New ITYP.ClsITY011
        Me.txt_SEI_NM = New ITYP.ClsITY011
        Me.txt_GLN_CD = New ITYP.ClsITY011
        Me.txt_SEI_TRI_CD = New ITYP.ClsITY011
        Me.lblSEI_CD = New System.Windows.Forms.Label
        Me.txtFree1 = New ITYP.ClsITY011
        Me.lblSEI_TRI_CD = New System.Windows.Forms.Label
        Me.lblGLN_CD = New System.Windows.Forms.Label
        Me.txtFree4 = New ITYP.ClsITY011
        Me.txtFree2 = New ITYP.ClsITY011
        Me.lblFree3 = New System.Windows.Forms.Label
        Me.lblFree1 = New System.Windows.Forms.Label
        Me.lblFree4 = New System.Windows.Forms.Label
        Me.cboMise = New System.Windows.Forms.ComboBox
        Me.lblFree2 = New System.Windows.Forms.Label
        Me.lblNouhinbi = New System.Windows.Forms.Label
        Me.lblHattyubi = New System.Windows.Forms.Label
        Me.lblMSE_CD = New System.Windows.Forms.Label
        Me.lblMSE_NM = New System.Windows.Forms.Label
        Me.lblSEI_NM = New System.Windows.Forms.Label
        Me.lblSEIKYO = New System.Windows.Forms.Label
        Me.dtpHattyubi = New System.Windows.Forms.DateTimePicker
        Me.dtpNouhinbi = New System.Windows.Forms.DateTimePicker
        Me.txtFree3 = New ITYP.ClsITY011
        Me.num_SEI_CD = New ITYP.ClsITY012
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grpDen.SuspendLayout()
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
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbNew, Me.tbbUpdate, Me.tbbDelete, Me.tbbCommit, Me.tbbDenhakkou, Me.tbbMaster})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(300, 52)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbHome
        '
        Me.tbbHome.ImageIndex = 4
        Me.tbbHome.Text = "戻る"
        Me.tbbHome.ToolTipText = "戻ります"
        '
        'tbbNew
        '
        Me.tbbNew.ImageIndex = 7
        Me.tbbNew.Text = "新規"
        Me.tbbNew.ToolTipText = "新しい情報を登録します"
        '
        'tbbUpdate
        '
        Me.tbbUpdate.ImageIndex = 1
        Me.tbbUpdate.Text = "変更"
        Me.tbbUpdate.ToolTipText = "既存の情報を更新します"
        '
        'tbbDelete
        '
        Me.tbbDelete.ImageIndex = 2
        Me.tbbDelete.Text = "削除"
        Me.tbbDelete.ToolTipText = "既存の情報を削除します"
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "確定"
        Me.tbbCommit.ToolTipText = "入力内容を確定します"
        '
        'tbbDenhakkou
        '
        Me.tbbDenhakkou.ImageIndex = 6
        Me.tbbDenhakkou.Text = "印刷"
        '
        'tbbMaster
        '
        Me.tbbMaster.ImageIndex = 5
        Me.tbbMaster.Text = "マスタ"
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMode, Me.grpDen, Me.grpDetail, Me.grpHeader})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(792, 519)
        Me.ctlPanel.TabIndex = 0
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("MS UI Gothic", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.Blue
        Me.lblMode.Location = New System.Drawing.Point(667, 17)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(96, 28)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "修正"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMode.Visible = False
        '
        'grpDen
        '
        Me.grpDen.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboDen, Me.lblDen})
        Me.grpDen.Location = New System.Drawing.Point(10, 5)
        Me.grpDen.Name = "grpDen"
        Me.grpDen.Size = New System.Drawing.Size(769, 48)
        Me.grpDen.TabIndex = 0
        Me.grpDen.TabStop = False
        Me.grpDen.Text = "伝票番号"
        '
        'cboDen
        '
        Me.cboDen.Location = New System.Drawing.Point(94, 17)
        Me.cboDen.MaxLength = 9
        Me.cboDen.Name = "cboDen"
        Me.cboDen.Size = New System.Drawing.Size(120, 20)
        Me.cboDen.TabIndex = 1
        '
        'lblDen
        '
        Me.lblDen.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDen.Location = New System.Drawing.Point(11, 17)
        Me.lblDen.Name = "lblDen"
        Me.lblDen.Size = New System.Drawing.Size(80, 19)
        Me.lblDen.TabIndex = 0
        Me.lblDen.Text = "伝票番号"
        Me.lblDen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetail
        '
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.num_OPKin6, Me.num_OPKin5, Me.num_OPKin4, Me.num_OPKin3, Me.num_OPKin2, Me.num_OPTanK6, Me.num_OPTanK5, Me.num_OPTanK4, Me.num_OPTanK3, Me.num_OPTanK2, Me.num_OPKin1, Me.num_OPTanK1, Me.ctlVScrollBar, Me.numSuryo1, Me.lblFreeG, Me.numFreeG6, Me.numFreeF6, Me.numFreeG5, Me.numFreeF5, Me.numFreeG4, Me.numFreeF4, Me.numFreeG3, Me.numFreeF3, Me.numFreeG2, Me.numFreeF2, Me.numFreeG1, Me.numFreeF1, Me.numIrisu6, Me.numIrisu5, Me.numIrisu4, Me.numIrisu3, Me.numIrisu2, Me.numIrisu1, Me.numSuryoSum, Me.numGenkinSum, Me.numBaikinSum, Me.lblSuryoSum, Me.lblGenkinSum, Me.lblBaikinSum, Me.numBaikin5, Me.numGenkin5, Me.numBaitan5, Me.numGentan5, Me.numSuryo5, Me.numTanisu5, Me.txtLine5, Me.txtFreeC5, Me.txtFreeB5, Me.txtTani5, Me.txtFreeA5, Me.numBaikin6, Me.numGenkin6, Me.numBaitan6, Me.numGentan6, Me.numSuryo6, Me.numTanisu6, Me.txtLine6, Me.txtFreeC6, Me.txtFreeB6, Me.txtTani6, Me.txtFreeA6, Me.numBaikin4, Me.numGenkin4, Me.numBaitan4, Me.numGentan4, Me.numSuryo4, Me.numTanisu4, Me.txtLine4, Me.txtFreeC4, Me.txtFreeB4, Me.txtTani4, Me.txtFreeA4, Me.numBaikin3, Me.numGenkin3, Me.numBaitan3, Me.numGentan3, Me.numSuryo3, Me.numTanisu3, Me.txtLine3, Me.txtFreeC3, Me.txtFreeB3, Me.txtTani3, Me.txtFreeA3, Me.numBaikin2, Me.numGenkin2, Me.numBaitan2, Me.numGentan2, Me.numSuryo2, Me.numTanisu2, Me.txtLine2, Me.txtFreeC2, Me.txtFreeB2, Me.txtTani2, Me.txtFreeA2, Me.numBaikin1, Me.numGenkin1, Me.numBaitan1, Me.numGentan1, Me.numTanisu1, Me.txtLine1, Me.txtFreeC1, Me.txtFreeB1, Me.txtTani1, Me.lblBaikin, Me.lblBaitan, Me.lblGenkin, Me.lblGentan, Me.lblSuryo, Me.lblFreeF, Me.lblTanisu, Me.lblLine, Me.lblTani, Me.lblIrisu, Me.lblOPKin, Me.lblOPTanK, Me.lblFreeC, Me.lblFreeB, Me.lblFreeA, Me.txtFreeA1, Me.cboShoCD1, Me.cboShoCD2, Me.cboShoCD3, Me.cboShoCD4, Me.cboShoCD5, Me.cboShoCD6, Me.lblShoCD, Me.ctlPictureBox})
        Me.grpDetail.Location = New System.Drawing.Point(10, 172)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(769, 340)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "伝票明細"
        '
        'num_OPKin6
        '
        Me.num_OPKin6.AutoSize = False
        Me.num_OPKin6.DecimalPlace = 0
        Me.num_OPKin6.FormatText = "#,###.##"
        Me.num_OPKin6.HighlightText = True
        Me.num_OPKin6.Location = New System.Drawing.Point(664, 287)
        Me.num_OPKin6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.num_OPKin6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.num_OPKin6.Name = "num_OPKin6"
        Me.num_OPKin6.ReadOnly = True
        Me.num_OPKin6.Size = New System.Drawing.Size(71, 20)
        Me.num_OPKin6.TabIndex = 371
        Me.num_OPKin6.TabStop = False
        Me.num_OPKin6.Text = ""
        Me.num_OPKin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPKin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPKin5
        '
        Me.num_OPKin5.AutoSize = False
        Me.num_OPKin5.DecimalPlace = 0
        Me.num_OPKin5.FormatText = "#,###.##"
        Me.num_OPKin5.HighlightText = True
        Me.num_OPKin5.Location = New System.Drawing.Point(664, 245)
        Me.num_OPKin5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.num_OPKin5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.num_OPKin5.Name = "num_OPKin5"
        Me.num_OPKin5.ReadOnly = True
        Me.num_OPKin5.Size = New System.Drawing.Size(71, 20)
        Me.num_OPKin5.TabIndex = 370
        Me.num_OPKin5.TabStop = False
        Me.num_OPKin5.Text = ""
        Me.num_OPKin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPKin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPKin4
        '
        Me.num_OPKin4.AutoSize = False
        Me.num_OPKin4.DecimalPlace = 0
        Me.num_OPKin4.FormatText = "#,###.##"
        Me.num_OPKin4.HighlightText = True
        Me.num_OPKin4.Location = New System.Drawing.Point(664, 203)
        Me.num_OPKin4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.num_OPKin4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.num_OPKin4.Name = "num_OPKin4"
        Me.num_OPKin4.ReadOnly = True
        Me.num_OPKin4.Size = New System.Drawing.Size(71, 20)
        Me.num_OPKin4.TabIndex = 369
        Me.num_OPKin4.TabStop = False
        Me.num_OPKin4.Text = ""
        Me.num_OPKin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPKin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPKin3
        '
        Me.num_OPKin3.AutoSize = False
        Me.num_OPKin3.DecimalPlace = 0
        Me.num_OPKin3.FormatText = "#,###.##"
        Me.num_OPKin3.HighlightText = True
        Me.num_OPKin3.Location = New System.Drawing.Point(664, 161)
        Me.num_OPKin3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.num_OPKin3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.num_OPKin3.Name = "num_OPKin3"
        Me.num_OPKin3.ReadOnly = True
        Me.num_OPKin3.Size = New System.Drawing.Size(71, 20)
        Me.num_OPKin3.TabIndex = 368
        Me.num_OPKin3.TabStop = False
        Me.num_OPKin3.Text = ""
        Me.num_OPKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPKin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPKin2
        '
        Me.num_OPKin2.AutoSize = False
        Me.num_OPKin2.DecimalPlace = 0
        Me.num_OPKin2.FormatText = "#,###.##"
        Me.num_OPKin2.HighlightText = True
        Me.num_OPKin2.Location = New System.Drawing.Point(664, 119)
        Me.num_OPKin2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.num_OPKin2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.num_OPKin2.Name = "num_OPKin2"
        Me.num_OPKin2.ReadOnly = True
        Me.num_OPKin2.Size = New System.Drawing.Size(71, 20)
        Me.num_OPKin2.TabIndex = 367
        Me.num_OPKin2.TabStop = False
        Me.num_OPKin2.Text = ""
        Me.num_OPKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPKin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPTanK6
        '
        Me.num_OPTanK6.AutoSize = False
        Me.num_OPTanK6.DecimalPlace = 2
        Me.num_OPTanK6.FormatText = "#,###.##"
        Me.num_OPTanK6.HighlightText = True
        Me.num_OPTanK6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.num_OPTanK6.Location = New System.Drawing.Point(664, 267)
        Me.num_OPTanK6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_OPTanK6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPTanK6.Name = "num_OPTanK6"
        Me.num_OPTanK6.Size = New System.Drawing.Size(71, 20)
        Me.num_OPTanK6.TabIndex = 118
        Me.num_OPTanK6.Text = ""
        Me.num_OPTanK6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPTanK6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPTanK5
        '
        Me.num_OPTanK5.AutoSize = False
        Me.num_OPTanK5.DecimalPlace = 2
        Me.num_OPTanK5.FormatText = "#,###.##"
        Me.num_OPTanK5.HighlightText = True
        Me.num_OPTanK5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.num_OPTanK5.Location = New System.Drawing.Point(664, 225)
        Me.num_OPTanK5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_OPTanK5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPTanK5.Name = "num_OPTanK5"
        Me.num_OPTanK5.Size = New System.Drawing.Size(71, 20)
        Me.num_OPTanK5.TabIndex = 101
        Me.num_OPTanK5.Text = ""
        Me.num_OPTanK5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPTanK5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPTanK4
        '
        Me.num_OPTanK4.AutoSize = False
        Me.num_OPTanK4.DecimalPlace = 2
        Me.num_OPTanK4.FormatText = "#,###.##"
        Me.num_OPTanK4.HighlightText = True
        Me.num_OPTanK4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.num_OPTanK4.Location = New System.Drawing.Point(664, 183)
        Me.num_OPTanK4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_OPTanK4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPTanK4.Name = "num_OPTanK4"
        Me.num_OPTanK4.Size = New System.Drawing.Size(71, 20)
        Me.num_OPTanK4.TabIndex = 84
        Me.num_OPTanK4.Text = ""
        Me.num_OPTanK4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPTanK4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPTanK3
        '
        Me.num_OPTanK3.AutoSize = False
        Me.num_OPTanK3.DecimalPlace = 2
        Me.num_OPTanK3.FormatText = "#,###.##"
        Me.num_OPTanK3.HighlightText = True
        Me.num_OPTanK3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.num_OPTanK3.Location = New System.Drawing.Point(664, 141)
        Me.num_OPTanK3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_OPTanK3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPTanK3.Name = "num_OPTanK3"
        Me.num_OPTanK3.Size = New System.Drawing.Size(71, 20)
        Me.num_OPTanK3.TabIndex = 67
        Me.num_OPTanK3.Text = ""
        Me.num_OPTanK3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPTanK3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPTanK2
        '
        Me.num_OPTanK2.AutoSize = False
        Me.num_OPTanK2.DecimalPlace = 2
        Me.num_OPTanK2.FormatText = "#,###.##"
        Me.num_OPTanK2.HighlightText = True
        Me.num_OPTanK2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.num_OPTanK2.Location = New System.Drawing.Point(664, 99)
        Me.num_OPTanK2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_OPTanK2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPTanK2.Name = "num_OPTanK2"
        Me.num_OPTanK2.Size = New System.Drawing.Size(71, 20)
        Me.num_OPTanK2.TabIndex = 50
        Me.num_OPTanK2.Text = ""
        Me.num_OPTanK2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPTanK2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPKin1
        '
        Me.num_OPKin1.AutoSize = False
        Me.num_OPKin1.DecimalPlace = 0
        Me.num_OPKin1.FormatText = "#,###.##"
        Me.num_OPKin1.HighlightText = True
        Me.num_OPKin1.Location = New System.Drawing.Point(664, 77)
        Me.num_OPKin1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.num_OPKin1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.num_OPKin1.Name = "num_OPKin1"
        Me.num_OPKin1.ReadOnly = True
        Me.num_OPKin1.Size = New System.Drawing.Size(71, 20)
        Me.num_OPKin1.TabIndex = 361
        Me.num_OPKin1.TabStop = False
        Me.num_OPKin1.Text = ""
        Me.num_OPKin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPKin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_OPTanK1
        '
        Me.num_OPTanK1.AutoSize = False
        Me.num_OPTanK1.DecimalPlace = 2
        Me.num_OPTanK1.FormatText = "#,###.##"
        Me.num_OPTanK1.HighlightText = True
        Me.num_OPTanK1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.num_OPTanK1.Location = New System.Drawing.Point(664, 57)
        Me.num_OPTanK1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.num_OPTanK1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_OPTanK1.Name = "num_OPTanK1"
        Me.num_OPTanK1.Size = New System.Drawing.Size(71, 20)
        Me.num_OPTanK1.TabIndex = 33
        Me.num_OPTanK1.Text = ""
        Me.num_OPTanK1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_OPTanK1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(739, 55)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 254)
        Me.ctlVScrollBar.TabIndex = 359
        Me.ctlVScrollBar.Value = 1
        '
        'numSuryo1
        '
        Me.numSuryo1.AutoSize = False
        Me.numSuryo1.DecimalPlace = 2
        Me.numSuryo1.FormatText = "#,###.##"
        Me.numSuryo1.HighlightText = True
        Me.numSuryo1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo1.Location = New System.Drawing.Point(448, 57)
        Me.numSuryo1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo1.Name = "numSuryo1"
        Me.numSuryo1.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo1.TabIndex = 28
        Me.numSuryo1.Text = ""
        Me.numSuryo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblFreeG
        '
        Me.lblFreeG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeG.Location = New System.Drawing.Point(450, 36)
        Me.lblFreeG.Name = "lblFreeG"
        Me.lblFreeG.Size = New System.Drawing.Size(70, 19)
        Me.lblFreeG.TabIndex = 137
        Me.lblFreeG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numFreeG6
        '
        Me.numFreeG6.AutoSize = False
        Me.numFreeG6.DecimalPlace = 2
        Me.numFreeG6.FormatText = "#,###.##"
        Me.numFreeG6.HighlightText = True
        Me.numFreeG6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeG6.Location = New System.Drawing.Point(448, 287)
        Me.numFreeG6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG6.Name = "numFreeG6"
        Me.numFreeG6.ReadOnly = True
        Me.numFreeG6.Size = New System.Drawing.Size(71, 20)
        Me.numFreeG6.TabIndex = 114
        Me.numFreeG6.TabStop = False
        Me.numFreeG6.Text = ""
        Me.numFreeG6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeF6
        '
        Me.numFreeF6.AutoSize = False
        Me.numFreeF6.DecimalPlace = 2
        Me.numFreeF6.FormatText = "#,###.##"
        Me.numFreeF6.HighlightText = True
        Me.numFreeF6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF6.Location = New System.Drawing.Point(377, 287)
        Me.numFreeF6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF6.Name = "numFreeF6"
        Me.numFreeF6.ReadOnly = True
        Me.numFreeF6.Size = New System.Drawing.Size(71, 20)
        Me.numFreeF6.TabIndex = 112
        Me.numFreeF6.TabStop = False
        Me.numFreeF6.Text = ""
        Me.numFreeF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeG5
        '
        Me.numFreeG5.AutoSize = False
        Me.numFreeG5.DecimalPlace = 2
        Me.numFreeG5.FormatText = "#,###.##"
        Me.numFreeG5.HighlightText = True
        Me.numFreeG5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeG5.Location = New System.Drawing.Point(448, 245)
        Me.numFreeG5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG5.Name = "numFreeG5"
        Me.numFreeG5.ReadOnly = True
        Me.numFreeG5.Size = New System.Drawing.Size(71, 20)
        Me.numFreeG5.TabIndex = 97
        Me.numFreeG5.TabStop = False
        Me.numFreeG5.Text = ""
        Me.numFreeG5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeF5
        '
        Me.numFreeF5.AutoSize = False
        Me.numFreeF5.DecimalPlace = 2
        Me.numFreeF5.FormatText = "#,###.##"
        Me.numFreeF5.HighlightText = True
        Me.numFreeF5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF5.Location = New System.Drawing.Point(377, 245)
        Me.numFreeF5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF5.Name = "numFreeF5"
        Me.numFreeF5.ReadOnly = True
        Me.numFreeF5.Size = New System.Drawing.Size(71, 20)
        Me.numFreeF5.TabIndex = 95
        Me.numFreeF5.TabStop = False
        Me.numFreeF5.Text = ""
        Me.numFreeF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeG4
        '
        Me.numFreeG4.AutoSize = False
        Me.numFreeG4.DecimalPlace = 2
        Me.numFreeG4.FormatText = "#,###.##"
        Me.numFreeG4.HighlightText = True
        Me.numFreeG4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeG4.Location = New System.Drawing.Point(448, 203)
        Me.numFreeG4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG4.Name = "numFreeG4"
        Me.numFreeG4.ReadOnly = True
        Me.numFreeG4.Size = New System.Drawing.Size(71, 20)
        Me.numFreeG4.TabIndex = 80
        Me.numFreeG4.TabStop = False
        Me.numFreeG4.Text = ""
        Me.numFreeG4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeF4
        '
        Me.numFreeF4.AutoSize = False
        Me.numFreeF4.DecimalPlace = 2
        Me.numFreeF4.FormatText = "#,###.##"
        Me.numFreeF4.HighlightText = True
        Me.numFreeF4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF4.Location = New System.Drawing.Point(377, 203)
        Me.numFreeF4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF4.Name = "numFreeF4"
        Me.numFreeF4.ReadOnly = True
        Me.numFreeF4.Size = New System.Drawing.Size(71, 20)
        Me.numFreeF4.TabIndex = 78
        Me.numFreeF4.TabStop = False
        Me.numFreeF4.Text = ""
        Me.numFreeF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeG3
        '
        Me.numFreeG3.AutoSize = False
        Me.numFreeG3.DecimalPlace = 2
        Me.numFreeG3.FormatText = "#,###.##"
        Me.numFreeG3.HighlightText = True
        Me.numFreeG3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeG3.Location = New System.Drawing.Point(448, 161)
        Me.numFreeG3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG3.Name = "numFreeG3"
        Me.numFreeG3.ReadOnly = True
        Me.numFreeG3.Size = New System.Drawing.Size(71, 20)
        Me.numFreeG3.TabIndex = 63
        Me.numFreeG3.TabStop = False
        Me.numFreeG3.Text = ""
        Me.numFreeG3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeF3
        '
        Me.numFreeF3.AutoSize = False
        Me.numFreeF3.DecimalPlace = 2
        Me.numFreeF3.FormatText = "#,###.##"
        Me.numFreeF3.HighlightText = True
        Me.numFreeF3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF3.Location = New System.Drawing.Point(378, 161)
        Me.numFreeF3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF3.Name = "numFreeF3"
        Me.numFreeF3.ReadOnly = True
        Me.numFreeF3.Size = New System.Drawing.Size(71, 20)
        Me.numFreeF3.TabIndex = 61
        Me.numFreeF3.TabStop = False
        Me.numFreeF3.Text = ""
        Me.numFreeF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeG2
        '
        Me.numFreeG2.AutoSize = False
        Me.numFreeG2.DecimalPlace = 2
        Me.numFreeG2.FormatText = "#,###.##"
        Me.numFreeG2.HighlightText = True
        Me.numFreeG2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeG2.Location = New System.Drawing.Point(448, 119)
        Me.numFreeG2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG2.Name = "numFreeG2"
        Me.numFreeG2.ReadOnly = True
        Me.numFreeG2.Size = New System.Drawing.Size(71, 20)
        Me.numFreeG2.TabIndex = 46
        Me.numFreeG2.TabStop = False
        Me.numFreeG2.Text = ""
        Me.numFreeG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeF2
        '
        Me.numFreeF2.AutoSize = False
        Me.numFreeF2.DecimalPlace = 2
        Me.numFreeF2.FormatText = "#,###.##"
        Me.numFreeF2.HighlightText = True
        Me.numFreeF2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF2.Location = New System.Drawing.Point(378, 119)
        Me.numFreeF2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF2.Name = "numFreeF2"
        Me.numFreeF2.ReadOnly = True
        Me.numFreeF2.Size = New System.Drawing.Size(71, 20)
        Me.numFreeF2.TabIndex = 44
        Me.numFreeF2.TabStop = False
        Me.numFreeF2.Text = ""
        Me.numFreeF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeG1
        '
        Me.numFreeG1.AutoSize = False
        Me.numFreeG1.DecimalPlace = 2
        Me.numFreeG1.FormatText = "#,###.##"
        Me.numFreeG1.HighlightText = True
        Me.numFreeG1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeG1.Location = New System.Drawing.Point(448, 77)
        Me.numFreeG1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG1.Name = "numFreeG1"
        Me.numFreeG1.ReadOnly = True
        Me.numFreeG1.Size = New System.Drawing.Size(71, 20)
        Me.numFreeG1.TabIndex = 29
        Me.numFreeG1.TabStop = False
        Me.numFreeG1.Text = ""
        Me.numFreeG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeF1
        '
        Me.numFreeF1.AutoSize = False
        Me.numFreeF1.DecimalPlace = 2
        Me.numFreeF1.FormatText = "#,###.##"
        Me.numFreeF1.HighlightText = True
        Me.numFreeF1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF1.Location = New System.Drawing.Point(377, 77)
        Me.numFreeF1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF1.Name = "numFreeF1"
        Me.numFreeF1.ReadOnly = True
        Me.numFreeF1.Size = New System.Drawing.Size(71, 20)
        Me.numFreeF1.TabIndex = 27
        Me.numFreeF1.TabStop = False
        Me.numFreeF1.Text = ""
        Me.numFreeF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu6
        '
        Me.numIrisu6.AutoSize = False
        Me.numIrisu6.DecimalPlace = 2
        Me.numIrisu6.FormatText = "#,###.##"
        Me.numIrisu6.HighlightText = True
        Me.numIrisu6.Location = New System.Drawing.Point(307, 267)
        Me.numIrisu6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.Size = New System.Drawing.Size(71, 20)
        Me.numIrisu6.TabIndex = 108
        Me.numIrisu6.Text = ""
        Me.numIrisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu5
        '
        Me.numIrisu5.AutoSize = False
        Me.numIrisu5.DecimalPlace = 2
        Me.numIrisu5.FormatText = "#,###.##"
        Me.numIrisu5.HighlightText = True
        Me.numIrisu5.Location = New System.Drawing.Point(307, 225)
        Me.numIrisu5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.Size = New System.Drawing.Size(71, 20)
        Me.numIrisu5.TabIndex = 91
        Me.numIrisu5.Text = ""
        Me.numIrisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu4
        '
        Me.numIrisu4.AutoSize = False
        Me.numIrisu4.DecimalPlace = 2
        Me.numIrisu4.FormatText = "#,###.##"
        Me.numIrisu4.HighlightText = True
        Me.numIrisu4.Location = New System.Drawing.Point(307, 183)
        Me.numIrisu4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.Size = New System.Drawing.Size(71, 20)
        Me.numIrisu4.TabIndex = 74
        Me.numIrisu4.Text = ""
        Me.numIrisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu3
        '
        Me.numIrisu3.AutoSize = False
        Me.numIrisu3.DecimalPlace = 2
        Me.numIrisu3.FormatText = "#,###.##"
        Me.numIrisu3.HighlightText = True
        Me.numIrisu3.Location = New System.Drawing.Point(307, 141)
        Me.numIrisu3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.Size = New System.Drawing.Size(71, 20)
        Me.numIrisu3.TabIndex = 57
        Me.numIrisu3.Text = ""
        Me.numIrisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu2
        '
        Me.numIrisu2.AutoSize = False
        Me.numIrisu2.DecimalPlace = 2
        Me.numIrisu2.FormatText = "#,###.##"
        Me.numIrisu2.HighlightText = True
        Me.numIrisu2.Location = New System.Drawing.Point(307, 99)
        Me.numIrisu2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.Size = New System.Drawing.Size(71, 20)
        Me.numIrisu2.TabIndex = 40
        Me.numIrisu2.Text = ""
        Me.numIrisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu1
        '
        Me.numIrisu1.AutoSize = False
        Me.numIrisu1.DecimalPlace = 2
        Me.numIrisu1.FormatText = "#,###.##"
        Me.numIrisu1.HighlightText = True
        Me.numIrisu1.Location = New System.Drawing.Point(307, 57)
        Me.numIrisu1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.Size = New System.Drawing.Size(71, 20)
        Me.numIrisu1.TabIndex = 23
        Me.numIrisu1.Text = ""
        Me.numIrisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoSum
        '
        Me.numSuryoSum.DecimalPlace = 2
        Me.numSuryoSum.FormatText = "#,##0.###"
        Me.numSuryoSum.HighlightText = True
        Me.numSuryoSum.Location = New System.Drawing.Point(282, 312)
        Me.numSuryoSum.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoSum.Name = "numSuryoSum"
        Me.numSuryoSum.ReadOnly = True
        Me.numSuryoSum.Size = New System.Drawing.Size(80, 19)
        Me.numSuryoSum.TabIndex = 120
        Me.numSuryoSum.TabStop = False
        Me.numSuryoSum.Text = "0"
        Me.numSuryoSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinSum
        '
        Me.numGenkinSum.DecimalPlace = 2
        Me.numGenkinSum.FormatText = "#,##0.###"
        Me.numGenkinSum.HighlightText = True
        Me.numGenkinSum.Location = New System.Drawing.Point(469, 312)
        Me.numGenkinSum.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGenkinSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkinSum.Name = "numGenkinSum"
        Me.numGenkinSum.ReadOnly = True
        Me.numGenkinSum.Size = New System.Drawing.Size(80, 19)
        Me.numGenkinSum.TabIndex = 122
        Me.numGenkinSum.TabStop = False
        Me.numGenkinSum.Text = "0"
        Me.numGenkinSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaikinSum
        '
        Me.numBaikinSum.DecimalPlace = 2
        Me.numBaikinSum.FormatText = "#,##0.###"
        Me.numBaikinSum.HighlightText = True
        Me.numBaikinSum.Location = New System.Drawing.Point(655, 312)
        Me.numBaikinSum.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaikinSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikinSum.Name = "numBaikinSum"
        Me.numBaikinSum.ReadOnly = True
        Me.numBaikinSum.Size = New System.Drawing.Size(80, 19)
        Me.numBaikinSum.TabIndex = 124
        Me.numBaikinSum.TabStop = False
        Me.numBaikinSum.Text = "0"
        Me.numBaikinSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikinSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblSuryoSum
        '
        Me.lblSuryoSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSuryoSum.Location = New System.Drawing.Point(198, 312)
        Me.lblSuryoSum.Name = "lblSuryoSum"
        Me.lblSuryoSum.Size = New System.Drawing.Size(80, 19)
        Me.lblSuryoSum.TabIndex = 119
        Me.lblSuryoSum.Text = "数量合計"
        Me.lblSuryoSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGenkinSum
        '
        Me.lblGenkinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkinSum.Location = New System.Drawing.Point(386, 312)
        Me.lblGenkinSum.Name = "lblGenkinSum"
        Me.lblGenkinSum.Size = New System.Drawing.Size(80, 19)
        Me.lblGenkinSum.TabIndex = 121
        Me.lblGenkinSum.Text = "原価金額合計"
        Me.lblGenkinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBaikinSum
        '
        Me.lblBaikinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBaikinSum.Location = New System.Drawing.Point(572, 312)
        Me.lblBaikinSum.Name = "lblBaikinSum"
        Me.lblBaikinSum.Size = New System.Drawing.Size(80, 19)
        Me.lblBaikinSum.TabIndex = 123
        Me.lblBaikinSum.Text = "売価金額合計"
        Me.lblBaikinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numBaikin5
        '
        Me.numBaikin5.AutoSize = False
        Me.numBaikin5.DecimalPlace = 0
        Me.numBaikin5.FormatText = "#,###.##"
        Me.numBaikin5.HighlightText = True
        Me.numBaikin5.Location = New System.Drawing.Point(592, 245)
        Me.numBaikin5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin5.Name = "numBaikin5"
        Me.numBaikin5.ReadOnly = True
        Me.numBaikin5.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin5.TabIndex = 101
        Me.numBaikin5.TabStop = False
        Me.numBaikin5.Text = ""
        Me.numBaikin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin5
        '
        Me.numGenkin5.AutoSize = False
        Me.numGenkin5.DecimalPlace = 0
        Me.numGenkin5.FormatText = "#,###.##"
        Me.numGenkin5.HighlightText = True
        Me.numGenkin5.Location = New System.Drawing.Point(520, 245)
        Me.numGenkin5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin5.Name = "numGenkin5"
        Me.numGenkin5.ReadOnly = True
        Me.numGenkin5.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin5.TabIndex = 99
        Me.numGenkin5.TabStop = False
        Me.numGenkin5.Text = ""
        Me.numGenkin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan5
        '
        Me.numBaitan5.AutoSize = False
        Me.numBaitan5.DecimalPlace = 2
        Me.numBaitan5.FormatText = "#,###.##"
        Me.numBaitan5.HighlightText = True
        Me.numBaitan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan5.Location = New System.Drawing.Point(592, 225)
        Me.numBaitan5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan5.Name = "numBaitan5"
        Me.numBaitan5.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan5.TabIndex = 100
        Me.numBaitan5.Text = ""
        Me.numBaitan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan5
        '
        Me.numGentan5.AutoSize = False
        Me.numGentan5.DecimalPlace = 2
        Me.numGentan5.FormatText = "#,###.##"
        Me.numGentan5.HighlightText = True
        Me.numGentan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan5.Location = New System.Drawing.Point(520, 225)
        Me.numGentan5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.Size = New System.Drawing.Size(71, 20)
        Me.numGentan5.TabIndex = 98
        Me.numGentan5.Text = ""
        Me.numGentan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo5
        '
        Me.numSuryo5.AutoSize = False
        Me.numSuryo5.DecimalPlace = 2
        Me.numSuryo5.FormatText = "#,###.##"
        Me.numSuryo5.HighlightText = True
        Me.numSuryo5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo5.Location = New System.Drawing.Point(448, 225)
        Me.numSuryo5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo5.Name = "numSuryo5"
        Me.numSuryo5.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo5.TabIndex = 96
        Me.numSuryo5.Text = ""
        Me.numSuryo5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu5
        '
        Me.numTanisu5.AutoSize = False
        Me.numTanisu5.DecimalPlace = 2
        Me.numTanisu5.FormatText = "#,###.##"
        Me.numTanisu5.HighlightText = True
        Me.numTanisu5.Location = New System.Drawing.Point(377, 225)
        Me.numTanisu5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu5.TabIndex = 94
        Me.numTanisu5.TabStop = False
        Me.numTanisu5.Text = ""
        Me.numTanisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine5
        '
        Me.txtLine5.AllowLower = False
        Me.txtLine5.AllowNumber = False
        Me.txtLine5.AllowUpper = False
        Me.txtLine5.AutoSize = False
        Me.txtLine5.HankakuOnly = False
        Me.txtLine5.HighlightText = True
        Me.txtLine5.Location = New System.Drawing.Point(288, 225)
        Me.txtLine5.MaxLength = 2
        Me.txtLine5.Name = "txtLine5"
        Me.txtLine5.ReadOnly = True
        Me.txtLine5.Size = New System.Drawing.Size(19, 40)
        Me.txtLine5.TabIndex = 93
        Me.txtLine5.TabStop = False
        Me.txtLine5.Text = "5"
        Me.txtLine5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine5.ZenkakuOnly = False
        '
        'txtFreeC5
        '
        Me.txtFreeC5.AllowLower = False
        Me.txtFreeC5.AllowNumber = False
        Me.txtFreeC5.AllowUpper = False
        Me.txtFreeC5.AutoSize = False
        Me.txtFreeC5.HankakuOnly = False
        Me.txtFreeC5.HighlightText = True
        Me.txtFreeC5.Location = New System.Drawing.Point(198, 245)
        Me.txtFreeC5.MaxLength = 50
        Me.txtFreeC5.Name = "txtFreeC5"
        Me.txtFreeC5.ReadOnly = True
        Me.txtFreeC5.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeC5.TabIndex = 88
        Me.txtFreeC5.TabStop = False
        Me.txtFreeC5.Text = ""
        Me.txtFreeC5.ZenkakuOnly = False
        '
        'txtFreeB5
        '
        Me.txtFreeB5.AllowLower = False
        Me.txtFreeB5.AllowNumber = False
        Me.txtFreeB5.AllowUpper = False
        Me.txtFreeB5.AutoSize = False
        Me.txtFreeB5.HankakuOnly = False
        Me.txtFreeB5.HighlightText = True
        Me.txtFreeB5.Location = New System.Drawing.Point(107, 245)
        Me.txtFreeB5.MaxLength = 50
        Me.txtFreeB5.Name = "txtFreeB5"
        Me.txtFreeB5.ReadOnly = True
        Me.txtFreeB5.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB5.TabIndex = 87
        Me.txtFreeB5.TabStop = False
        Me.txtFreeB5.Text = ""
        Me.txtFreeB5.ZenkakuOnly = False
        '
        'txtTani5
        '
        Me.txtTani5.AllowLower = False
        Me.txtTani5.AllowNumber = False
        Me.txtTani5.AllowUpper = False
        Me.txtTani5.AutoSize = False
        Me.txtTani5.HankakuOnly = False
        Me.txtTani5.HighlightText = True
        Me.txtTani5.Location = New System.Drawing.Point(307, 245)
        Me.txtTani5.MaxLength = 10
        Me.txtTani5.Name = "txtTani5"
        Me.txtTani5.Size = New System.Drawing.Size(71, 20)
        Me.txtTani5.TabIndex = 92
        Me.txtTani5.TabStop = False
        Me.txtTani5.Text = ""
        Me.txtTani5.ZenkakuOnly = False
        '
        'txtFreeA5
        '
        Me.txtFreeA5.AllowLower = False
        Me.txtFreeA5.AllowNumber = False
        Me.txtFreeA5.AllowUpper = False
        Me.txtFreeA5.AutoSize = False
        Me.txtFreeA5.HankakuOnly = False
        Me.txtFreeA5.HighlightText = True
        Me.txtFreeA5.Location = New System.Drawing.Point(15, 245)
        Me.txtFreeA5.MaxLength = 50
        Me.txtFreeA5.Name = "txtFreeA5"
        Me.txtFreeA5.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA5.TabIndex = 86
        Me.txtFreeA5.TabStop = False
        Me.txtFreeA5.Text = ""
        Me.txtFreeA5.ZenkakuOnly = False
        '
        'numBaikin6
        '
        Me.numBaikin6.AutoSize = False
        Me.numBaikin6.DecimalPlace = 0
        Me.numBaikin6.FormatText = "#,###.##"
        Me.numBaikin6.HighlightText = True
        Me.numBaikin6.Location = New System.Drawing.Point(592, 287)
        Me.numBaikin6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin6.Name = "numBaikin6"
        Me.numBaikin6.ReadOnly = True
        Me.numBaikin6.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin6.TabIndex = 118
        Me.numBaikin6.TabStop = False
        Me.numBaikin6.Text = ""
        Me.numBaikin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin6
        '
        Me.numGenkin6.AutoSize = False
        Me.numGenkin6.DecimalPlace = 0
        Me.numGenkin6.FormatText = "#,###.##"
        Me.numGenkin6.HighlightText = True
        Me.numGenkin6.Location = New System.Drawing.Point(520, 287)
        Me.numGenkin6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin6.Name = "numGenkin6"
        Me.numGenkin6.ReadOnly = True
        Me.numGenkin6.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin6.TabIndex = 116
        Me.numGenkin6.TabStop = False
        Me.numGenkin6.Text = ""
        Me.numGenkin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan6
        '
        Me.numBaitan6.AutoSize = False
        Me.numBaitan6.DecimalPlace = 2
        Me.numBaitan6.FormatText = "#,###.##"
        Me.numBaitan6.HighlightText = True
        Me.numBaitan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan6.Location = New System.Drawing.Point(592, 267)
        Me.numBaitan6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan6.Name = "numBaitan6"
        Me.numBaitan6.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan6.TabIndex = 117
        Me.numBaitan6.Text = ""
        Me.numBaitan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan6
        '
        Me.numGentan6.AutoSize = False
        Me.numGentan6.DecimalPlace = 2
        Me.numGentan6.FormatText = "#,###.##"
        Me.numGentan6.HighlightText = True
        Me.numGentan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan6.Location = New System.Drawing.Point(520, 267)
        Me.numGentan6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.Size = New System.Drawing.Size(71, 20)
        Me.numGentan6.TabIndex = 115
        Me.numGentan6.Text = ""
        Me.numGentan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo6
        '
        Me.numSuryo6.AutoSize = False
        Me.numSuryo6.DecimalPlace = 2
        Me.numSuryo6.FormatText = "#,###.##"
        Me.numSuryo6.HighlightText = True
        Me.numSuryo6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo6.Location = New System.Drawing.Point(448, 267)
        Me.numSuryo6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo6.Name = "numSuryo6"
        Me.numSuryo6.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo6.TabIndex = 113
        Me.numSuryo6.Text = ""
        Me.numSuryo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.AutoSize = False
        Me.numTanisu6.DecimalPlace = 2
        Me.numTanisu6.FormatText = "#,###.##"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(377, 267)
        Me.numTanisu6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu6.TabIndex = 111
        Me.numTanisu6.TabStop = False
        Me.numTanisu6.Text = ""
        Me.numTanisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine6
        '
        Me.txtLine6.AllowLower = False
        Me.txtLine6.AllowNumber = False
        Me.txtLine6.AllowUpper = False
        Me.txtLine6.AutoSize = False
        Me.txtLine6.HankakuOnly = False
        Me.txtLine6.HighlightText = True
        Me.txtLine6.Location = New System.Drawing.Point(288, 267)
        Me.txtLine6.MaxLength = 2
        Me.txtLine6.Name = "txtLine6"
        Me.txtLine6.ReadOnly = True
        Me.txtLine6.Size = New System.Drawing.Size(19, 40)
        Me.txtLine6.TabIndex = 110
        Me.txtLine6.TabStop = False
        Me.txtLine6.Text = "6"
        Me.txtLine6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine6.ZenkakuOnly = False
        '
        'txtFreeC6
        '
        Me.txtFreeC6.AllowLower = False
        Me.txtFreeC6.AllowNumber = False
        Me.txtFreeC6.AllowUpper = False
        Me.txtFreeC6.AutoSize = False
        Me.txtFreeC6.HankakuOnly = False
        Me.txtFreeC6.HighlightText = True
        Me.txtFreeC6.Location = New System.Drawing.Point(198, 287)
        Me.txtFreeC6.MaxLength = 50
        Me.txtFreeC6.Name = "txtFreeC6"
        Me.txtFreeC6.ReadOnly = True
        Me.txtFreeC6.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeC6.TabIndex = 105
        Me.txtFreeC6.TabStop = False
        Me.txtFreeC6.Text = ""
        Me.txtFreeC6.ZenkakuOnly = False
        '
        'txtFreeB6
        '
        Me.txtFreeB6.AllowLower = False
        Me.txtFreeB6.AllowNumber = False
        Me.txtFreeB6.AllowUpper = False
        Me.txtFreeB6.AutoSize = False
        Me.txtFreeB6.HankakuOnly = False
        Me.txtFreeB6.HighlightText = True
        Me.txtFreeB6.Location = New System.Drawing.Point(107, 287)
        Me.txtFreeB6.MaxLength = 50
        Me.txtFreeB6.Name = "txtFreeB6"
        Me.txtFreeB6.ReadOnly = True
        Me.txtFreeB6.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB6.TabIndex = 104
        Me.txtFreeB6.TabStop = False
        Me.txtFreeB6.Text = ""
        Me.txtFreeB6.ZenkakuOnly = False
        '
        'txtTani6
        '
        Me.txtTani6.AllowLower = False
        Me.txtTani6.AllowNumber = False
        Me.txtTani6.AllowUpper = False
        Me.txtTani6.AutoSize = False
        Me.txtTani6.HankakuOnly = False
        Me.txtTani6.HighlightText = True
        Me.txtTani6.Location = New System.Drawing.Point(307, 287)
        Me.txtTani6.MaxLength = 10
        Me.txtTani6.Name = "txtTani6"
        Me.txtTani6.Size = New System.Drawing.Size(71, 20)
        Me.txtTani6.TabIndex = 109
        Me.txtTani6.TabStop = False
        Me.txtTani6.Text = ""
        Me.txtTani6.ZenkakuOnly = False
        '
        'txtFreeA6
        '
        Me.txtFreeA6.AllowLower = False
        Me.txtFreeA6.AllowNumber = False
        Me.txtFreeA6.AllowUpper = False
        Me.txtFreeA6.AutoSize = False
        Me.txtFreeA6.HankakuOnly = False
        Me.txtFreeA6.HighlightText = True
        Me.txtFreeA6.Location = New System.Drawing.Point(15, 287)
        Me.txtFreeA6.MaxLength = 50
        Me.txtFreeA6.Name = "txtFreeA6"
        Me.txtFreeA6.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA6.TabIndex = 103
        Me.txtFreeA6.TabStop = False
        Me.txtFreeA6.Text = ""
        Me.txtFreeA6.ZenkakuOnly = False
        '
        'numBaikin4
        '
        Me.numBaikin4.AutoSize = False
        Me.numBaikin4.DecimalPlace = 0
        Me.numBaikin4.FormatText = "#,###.##"
        Me.numBaikin4.HighlightText = True
        Me.numBaikin4.Location = New System.Drawing.Point(592, 203)
        Me.numBaikin4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin4.Name = "numBaikin4"
        Me.numBaikin4.ReadOnly = True
        Me.numBaikin4.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin4.TabIndex = 84
        Me.numBaikin4.TabStop = False
        Me.numBaikin4.Text = ""
        Me.numBaikin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin4
        '
        Me.numGenkin4.AutoSize = False
        Me.numGenkin4.DecimalPlace = 0
        Me.numGenkin4.FormatText = "#,###.##"
        Me.numGenkin4.HighlightText = True
        Me.numGenkin4.Location = New System.Drawing.Point(520, 203)
        Me.numGenkin4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin4.Name = "numGenkin4"
        Me.numGenkin4.ReadOnly = True
        Me.numGenkin4.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin4.TabIndex = 82
        Me.numGenkin4.TabStop = False
        Me.numGenkin4.Text = ""
        Me.numGenkin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan4
        '
        Me.numBaitan4.AutoSize = False
        Me.numBaitan4.DecimalPlace = 2
        Me.numBaitan4.FormatText = "#,###.##"
        Me.numBaitan4.HighlightText = True
        Me.numBaitan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan4.Location = New System.Drawing.Point(592, 183)
        Me.numBaitan4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan4.Name = "numBaitan4"
        Me.numBaitan4.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan4.TabIndex = 83
        Me.numBaitan4.Text = ""
        Me.numBaitan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan4
        '
        Me.numGentan4.AutoSize = False
        Me.numGentan4.DecimalPlace = 2
        Me.numGentan4.FormatText = "#,###.##"
        Me.numGentan4.HighlightText = True
        Me.numGentan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan4.Location = New System.Drawing.Point(520, 183)
        Me.numGentan4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.Size = New System.Drawing.Size(71, 20)
        Me.numGentan4.TabIndex = 81
        Me.numGentan4.Text = ""
        Me.numGentan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo4
        '
        Me.numSuryo4.AutoSize = False
        Me.numSuryo4.DecimalPlace = 2
        Me.numSuryo4.FormatText = "#,###.##"
        Me.numSuryo4.HighlightText = True
        Me.numSuryo4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo4.Location = New System.Drawing.Point(448, 183)
        Me.numSuryo4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo4.Name = "numSuryo4"
        Me.numSuryo4.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo4.TabIndex = 79
        Me.numSuryo4.Text = ""
        Me.numSuryo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.AutoSize = False
        Me.numTanisu4.DecimalPlace = 2
        Me.numTanisu4.FormatText = "#,###.##"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(377, 183)
        Me.numTanisu4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu4.TabIndex = 77
        Me.numTanisu4.TabStop = False
        Me.numTanisu4.Text = ""
        Me.numTanisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine4
        '
        Me.txtLine4.AllowLower = False
        Me.txtLine4.AllowNumber = False
        Me.txtLine4.AllowUpper = False
        Me.txtLine4.AutoSize = False
        Me.txtLine4.HankakuOnly = False
        Me.txtLine4.HighlightText = True
        Me.txtLine4.Location = New System.Drawing.Point(288, 183)
        Me.txtLine4.MaxLength = 2
        Me.txtLine4.Name = "txtLine4"
        Me.txtLine4.ReadOnly = True
        Me.txtLine4.Size = New System.Drawing.Size(19, 40)
        Me.txtLine4.TabIndex = 76
        Me.txtLine4.TabStop = False
        Me.txtLine4.Text = "4"
        Me.txtLine4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine4.ZenkakuOnly = False
        '
        'txtFreeC4
        '
        Me.txtFreeC4.AllowLower = False
        Me.txtFreeC4.AllowNumber = False
        Me.txtFreeC4.AllowUpper = False
        Me.txtFreeC4.AutoSize = False
        Me.txtFreeC4.HankakuOnly = False
        Me.txtFreeC4.HighlightText = True
        Me.txtFreeC4.Location = New System.Drawing.Point(198, 203)
        Me.txtFreeC4.MaxLength = 50
        Me.txtFreeC4.Name = "txtFreeC4"
        Me.txtFreeC4.ReadOnly = True
        Me.txtFreeC4.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeC4.TabIndex = 71
        Me.txtFreeC4.TabStop = False
        Me.txtFreeC4.Text = ""
        Me.txtFreeC4.ZenkakuOnly = False
        '
        'txtFreeB4
        '
        Me.txtFreeB4.AllowLower = False
        Me.txtFreeB4.AllowNumber = False
        Me.txtFreeB4.AllowUpper = False
        Me.txtFreeB4.AutoSize = False
        Me.txtFreeB4.HankakuOnly = False
        Me.txtFreeB4.HighlightText = True
        Me.txtFreeB4.Location = New System.Drawing.Point(107, 203)
        Me.txtFreeB4.MaxLength = 50
        Me.txtFreeB4.Name = "txtFreeB4"
        Me.txtFreeB4.ReadOnly = True
        Me.txtFreeB4.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB4.TabIndex = 70
        Me.txtFreeB4.TabStop = False
        Me.txtFreeB4.Text = ""
        Me.txtFreeB4.ZenkakuOnly = False
        '
        'txtTani4
        '
        Me.txtTani4.AllowLower = False
        Me.txtTani4.AllowNumber = False
        Me.txtTani4.AllowUpper = False
        Me.txtTani4.AutoSize = False
        Me.txtTani4.HankakuOnly = False
        Me.txtTani4.HighlightText = True
        Me.txtTani4.Location = New System.Drawing.Point(307, 203)
        Me.txtTani4.MaxLength = 10
        Me.txtTani4.Name = "txtTani4"
        Me.txtTani4.Size = New System.Drawing.Size(71, 20)
        Me.txtTani4.TabIndex = 75
        Me.txtTani4.TabStop = False
        Me.txtTani4.Text = ""
        Me.txtTani4.ZenkakuOnly = False
        '
        'txtFreeA4
        '
        Me.txtFreeA4.AllowLower = False
        Me.txtFreeA4.AllowNumber = False
        Me.txtFreeA4.AllowUpper = False
        Me.txtFreeA4.AutoSize = False
        Me.txtFreeA4.HankakuOnly = False
        Me.txtFreeA4.HighlightText = True
        Me.txtFreeA4.Location = New System.Drawing.Point(15, 203)
        Me.txtFreeA4.MaxLength = 50
        Me.txtFreeA4.Name = "txtFreeA4"
        Me.txtFreeA4.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA4.TabIndex = 69
        Me.txtFreeA4.TabStop = False
        Me.txtFreeA4.Text = ""
        Me.txtFreeA4.ZenkakuOnly = False
        '
        'numBaikin3
        '
        Me.numBaikin3.AutoSize = False
        Me.numBaikin3.DecimalPlace = 0
        Me.numBaikin3.FormatText = "#,###.##"
        Me.numBaikin3.HighlightText = True
        Me.numBaikin3.Location = New System.Drawing.Point(592, 161)
        Me.numBaikin3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin3.Name = "numBaikin3"
        Me.numBaikin3.ReadOnly = True
        Me.numBaikin3.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin3.TabIndex = 67
        Me.numBaikin3.TabStop = False
        Me.numBaikin3.Text = ""
        Me.numBaikin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin3
        '
        Me.numGenkin3.AutoSize = False
        Me.numGenkin3.DecimalPlace = 0
        Me.numGenkin3.FormatText = "#,###.##"
        Me.numGenkin3.HighlightText = True
        Me.numGenkin3.Location = New System.Drawing.Point(520, 161)
        Me.numGenkin3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin3.Name = "numGenkin3"
        Me.numGenkin3.ReadOnly = True
        Me.numGenkin3.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin3.TabIndex = 65
        Me.numGenkin3.TabStop = False
        Me.numGenkin3.Text = ""
        Me.numGenkin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan3
        '
        Me.numBaitan3.AutoSize = False
        Me.numBaitan3.DecimalPlace = 2
        Me.numBaitan3.FormatText = "#,###.##"
        Me.numBaitan3.HighlightText = True
        Me.numBaitan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan3.Location = New System.Drawing.Point(592, 141)
        Me.numBaitan3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan3.Name = "numBaitan3"
        Me.numBaitan3.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan3.TabIndex = 66
        Me.numBaitan3.Text = ""
        Me.numBaitan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan3
        '
        Me.numGentan3.AutoSize = False
        Me.numGentan3.DecimalPlace = 2
        Me.numGentan3.FormatText = "#,###.##"
        Me.numGentan3.HighlightText = True
        Me.numGentan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan3.Location = New System.Drawing.Point(520, 141)
        Me.numGentan3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.Size = New System.Drawing.Size(71, 20)
        Me.numGentan3.TabIndex = 64
        Me.numGentan3.Text = ""
        Me.numGentan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo3
        '
        Me.numSuryo3.AutoSize = False
        Me.numSuryo3.DecimalPlace = 2
        Me.numSuryo3.FormatText = "#,###.##"
        Me.numSuryo3.HighlightText = True
        Me.numSuryo3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo3.Location = New System.Drawing.Point(448, 141)
        Me.numSuryo3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo3.Name = "numSuryo3"
        Me.numSuryo3.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo3.TabIndex = 62
        Me.numSuryo3.Text = ""
        Me.numSuryo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.AutoSize = False
        Me.numTanisu3.DecimalPlace = 2
        Me.numTanisu3.FormatText = "#,###.##"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(377, 141)
        Me.numTanisu3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu3.TabIndex = 60
        Me.numTanisu3.TabStop = False
        Me.numTanisu3.Text = ""
        Me.numTanisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine3
        '
        Me.txtLine3.AllowLower = False
        Me.txtLine3.AllowNumber = False
        Me.txtLine3.AllowUpper = False
        Me.txtLine3.AutoSize = False
        Me.txtLine3.HankakuOnly = False
        Me.txtLine3.HighlightText = True
        Me.txtLine3.Location = New System.Drawing.Point(288, 141)
        Me.txtLine3.MaxLength = 2
        Me.txtLine3.Name = "txtLine3"
        Me.txtLine3.ReadOnly = True
        Me.txtLine3.Size = New System.Drawing.Size(19, 40)
        Me.txtLine3.TabIndex = 59
        Me.txtLine3.TabStop = False
        Me.txtLine3.Text = "3"
        Me.txtLine3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine3.ZenkakuOnly = False
        '
        'txtFreeC3
        '
        Me.txtFreeC3.AllowLower = False
        Me.txtFreeC3.AllowNumber = False
        Me.txtFreeC3.AllowUpper = False
        Me.txtFreeC3.AutoSize = False
        Me.txtFreeC3.HankakuOnly = False
        Me.txtFreeC3.HighlightText = True
        Me.txtFreeC3.Location = New System.Drawing.Point(198, 161)
        Me.txtFreeC3.MaxLength = 50
        Me.txtFreeC3.Name = "txtFreeC3"
        Me.txtFreeC3.ReadOnly = True
        Me.txtFreeC3.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeC3.TabIndex = 54
        Me.txtFreeC3.TabStop = False
        Me.txtFreeC3.Text = ""
        Me.txtFreeC3.ZenkakuOnly = False
        '
        'txtFreeB3
        '
        Me.txtFreeB3.AllowLower = False
        Me.txtFreeB3.AllowNumber = False
        Me.txtFreeB3.AllowUpper = False
        Me.txtFreeB3.AutoSize = False
        Me.txtFreeB3.HankakuOnly = False
        Me.txtFreeB3.HighlightText = True
        Me.txtFreeB3.Location = New System.Drawing.Point(107, 161)
        Me.txtFreeB3.MaxLength = 50
        Me.txtFreeB3.Name = "txtFreeB3"
        Me.txtFreeB3.ReadOnly = True
        Me.txtFreeB3.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB3.TabIndex = 53
        Me.txtFreeB3.TabStop = False
        Me.txtFreeB3.Text = ""
        Me.txtFreeB3.ZenkakuOnly = False
        '
        'txtTani3
        '
        Me.txtTani3.AllowLower = False
        Me.txtTani3.AllowNumber = False
        Me.txtTani3.AllowUpper = False
        Me.txtTani3.AutoSize = False
        Me.txtTani3.HankakuOnly = False
        Me.txtTani3.HighlightText = True
        Me.txtTani3.Location = New System.Drawing.Point(307, 161)
        Me.txtTani3.MaxLength = 10
        Me.txtTani3.Name = "txtTani3"
        Me.txtTani3.Size = New System.Drawing.Size(71, 20)
        Me.txtTani3.TabIndex = 58
        Me.txtTani3.TabStop = False
        Me.txtTani3.Text = ""
        Me.txtTani3.ZenkakuOnly = False
        '
        'txtFreeA3
        '
        Me.txtFreeA3.AllowLower = False
        Me.txtFreeA3.AllowNumber = False
        Me.txtFreeA3.AllowUpper = False
        Me.txtFreeA3.AutoSize = False
        Me.txtFreeA3.HankakuOnly = False
        Me.txtFreeA3.HighlightText = True
        Me.txtFreeA3.Location = New System.Drawing.Point(15, 161)
        Me.txtFreeA3.MaxLength = 50
        Me.txtFreeA3.Name = "txtFreeA3"
        Me.txtFreeA3.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA3.TabIndex = 52
        Me.txtFreeA3.TabStop = False
        Me.txtFreeA3.Text = ""
        Me.txtFreeA3.ZenkakuOnly = False
        '
        'numBaikin2
        '
        Me.numBaikin2.AutoSize = False
        Me.numBaikin2.DecimalPlace = 0
        Me.numBaikin2.FormatText = "#,###.##"
        Me.numBaikin2.HighlightText = True
        Me.numBaikin2.Location = New System.Drawing.Point(592, 119)
        Me.numBaikin2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin2.Name = "numBaikin2"
        Me.numBaikin2.ReadOnly = True
        Me.numBaikin2.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin2.TabIndex = 50
        Me.numBaikin2.TabStop = False
        Me.numBaikin2.Text = ""
        Me.numBaikin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin2
        '
        Me.numGenkin2.AutoSize = False
        Me.numGenkin2.DecimalPlace = 0
        Me.numGenkin2.FormatText = "#,###.##"
        Me.numGenkin2.HighlightText = True
        Me.numGenkin2.Location = New System.Drawing.Point(520, 119)
        Me.numGenkin2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin2.Name = "numGenkin2"
        Me.numGenkin2.ReadOnly = True
        Me.numGenkin2.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin2.TabIndex = 48
        Me.numGenkin2.TabStop = False
        Me.numGenkin2.Text = ""
        Me.numGenkin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan2
        '
        Me.numBaitan2.AutoSize = False
        Me.numBaitan2.DecimalPlace = 2
        Me.numBaitan2.FormatText = "#,###.##"
        Me.numBaitan2.HighlightText = True
        Me.numBaitan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan2.Location = New System.Drawing.Point(592, 99)
        Me.numBaitan2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan2.Name = "numBaitan2"
        Me.numBaitan2.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan2.TabIndex = 49
        Me.numBaitan2.Text = ""
        Me.numBaitan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan2
        '
        Me.numGentan2.AutoSize = False
        Me.numGentan2.DecimalPlace = 2
        Me.numGentan2.FormatText = "#,###.##"
        Me.numGentan2.HighlightText = True
        Me.numGentan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan2.Location = New System.Drawing.Point(520, 99)
        Me.numGentan2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.Size = New System.Drawing.Size(71, 20)
        Me.numGentan2.TabIndex = 47
        Me.numGentan2.Text = ""
        Me.numGentan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo2
        '
        Me.numSuryo2.AutoSize = False
        Me.numSuryo2.DecimalPlace = 2
        Me.numSuryo2.FormatText = "#,###.##"
        Me.numSuryo2.HighlightText = True
        Me.numSuryo2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo2.Location = New System.Drawing.Point(448, 99)
        Me.numSuryo2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo2.Name = "numSuryo2"
        Me.numSuryo2.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo2.TabIndex = 45
        Me.numSuryo2.Text = ""
        Me.numSuryo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.AutoSize = False
        Me.numTanisu2.DecimalPlace = 2
        Me.numTanisu2.FormatText = "#,###.##"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(377, 99)
        Me.numTanisu2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu2.TabIndex = 43
        Me.numTanisu2.TabStop = False
        Me.numTanisu2.Text = ""
        Me.numTanisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine2
        '
        Me.txtLine2.AllowLower = False
        Me.txtLine2.AllowNumber = False
        Me.txtLine2.AllowUpper = False
        Me.txtLine2.AutoSize = False
        Me.txtLine2.HankakuOnly = False
        Me.txtLine2.HighlightText = True
        Me.txtLine2.Location = New System.Drawing.Point(288, 99)
        Me.txtLine2.MaxLength = 2
        Me.txtLine2.Name = "txtLine2"
        Me.txtLine2.ReadOnly = True
        Me.txtLine2.Size = New System.Drawing.Size(19, 40)
        Me.txtLine2.TabIndex = 42
        Me.txtLine2.TabStop = False
        Me.txtLine2.Text = "2"
        Me.txtLine2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine2.ZenkakuOnly = False
        '
        'txtFreeC2
        '
        Me.txtFreeC2.AllowLower = False
        Me.txtFreeC2.AllowNumber = False
        Me.txtFreeC2.AllowUpper = False
        Me.txtFreeC2.AutoSize = False
        Me.txtFreeC2.HankakuOnly = False
        Me.txtFreeC2.HighlightText = True
        Me.txtFreeC2.Location = New System.Drawing.Point(198, 119)
        Me.txtFreeC2.MaxLength = 50
        Me.txtFreeC2.Name = "txtFreeC2"
        Me.txtFreeC2.ReadOnly = True
        Me.txtFreeC2.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeC2.TabIndex = 37
        Me.txtFreeC2.TabStop = False
        Me.txtFreeC2.Text = ""
        Me.txtFreeC2.ZenkakuOnly = False
        '
        'txtFreeB2
        '
        Me.txtFreeB2.AllowLower = False
        Me.txtFreeB2.AllowNumber = False
        Me.txtFreeB2.AllowUpper = False
        Me.txtFreeB2.AutoSize = False
        Me.txtFreeB2.HankakuOnly = False
        Me.txtFreeB2.HighlightText = True
        Me.txtFreeB2.Location = New System.Drawing.Point(107, 119)
        Me.txtFreeB2.MaxLength = 50
        Me.txtFreeB2.Name = "txtFreeB2"
        Me.txtFreeB2.ReadOnly = True
        Me.txtFreeB2.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB2.TabIndex = 36
        Me.txtFreeB2.TabStop = False
        Me.txtFreeB2.Text = ""
        Me.txtFreeB2.ZenkakuOnly = False
        '
        'txtTani2
        '
        Me.txtTani2.AllowLower = False
        Me.txtTani2.AllowNumber = False
        Me.txtTani2.AllowUpper = False
        Me.txtTani2.AutoSize = False
        Me.txtTani2.HankakuOnly = False
        Me.txtTani2.HighlightText = True
        Me.txtTani2.Location = New System.Drawing.Point(307, 119)
        Me.txtTani2.MaxLength = 10
        Me.txtTani2.Name = "txtTani2"
        Me.txtTani2.Size = New System.Drawing.Size(71, 20)
        Me.txtTani2.TabIndex = 41
        Me.txtTani2.TabStop = False
        Me.txtTani2.Text = ""
        Me.txtTani2.ZenkakuOnly = False
        '
        'txtFreeA2
        '
        Me.txtFreeA2.AllowLower = False
        Me.txtFreeA2.AllowNumber = False
        Me.txtFreeA2.AllowUpper = False
        Me.txtFreeA2.AutoSize = False
        Me.txtFreeA2.HankakuOnly = False
        Me.txtFreeA2.HighlightText = True
        Me.txtFreeA2.Location = New System.Drawing.Point(15, 119)
        Me.txtFreeA2.MaxLength = 50
        Me.txtFreeA2.Name = "txtFreeA2"
        Me.txtFreeA2.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA2.TabIndex = 35
        Me.txtFreeA2.TabStop = False
        Me.txtFreeA2.Text = ""
        Me.txtFreeA2.ZenkakuOnly = False
        '
        'numBaikin1
        '
        Me.numBaikin1.AutoSize = False
        Me.numBaikin1.DecimalPlace = 0
        Me.numBaikin1.FormatText = "#,###.##"
        Me.numBaikin1.HighlightText = True
        Me.numBaikin1.Location = New System.Drawing.Point(592, 77)
        Me.numBaikin1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin1.Name = "numBaikin1"
        Me.numBaikin1.ReadOnly = True
        Me.numBaikin1.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin1.TabIndex = 33
        Me.numBaikin1.TabStop = False
        Me.numBaikin1.Text = ""
        Me.numBaikin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin1
        '
        Me.numGenkin1.AutoSize = False
        Me.numGenkin1.DecimalPlace = 0
        Me.numGenkin1.FormatText = "#,###.##"
        Me.numGenkin1.HighlightText = True
        Me.numGenkin1.Location = New System.Drawing.Point(520, 77)
        Me.numGenkin1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin1.Name = "numGenkin1"
        Me.numGenkin1.ReadOnly = True
        Me.numGenkin1.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin1.TabIndex = 31
        Me.numGenkin1.TabStop = False
        Me.numGenkin1.Text = ""
        Me.numGenkin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan1
        '
        Me.numBaitan1.AutoSize = False
        Me.numBaitan1.DecimalPlace = 2
        Me.numBaitan1.FormatText = "#,###.##"
        Me.numBaitan1.HighlightText = True
        Me.numBaitan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan1.Location = New System.Drawing.Point(592, 57)
        Me.numBaitan1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan1.Name = "numBaitan1"
        Me.numBaitan1.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan1.TabIndex = 32
        Me.numBaitan1.Text = ""
        Me.numBaitan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan1
        '
        Me.numGentan1.AutoSize = False
        Me.numGentan1.DecimalPlace = 2
        Me.numGentan1.FormatText = "#,###.##"
        Me.numGentan1.HighlightText = True
        Me.numGentan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan1.Location = New System.Drawing.Point(520, 57)
        Me.numGentan1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.Size = New System.Drawing.Size(71, 20)
        Me.numGentan1.TabIndex = 30
        Me.numGentan1.Text = ""
        Me.numGentan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu1
        '
        Me.numTanisu1.AutoSize = False
        Me.numTanisu1.DecimalPlace = 2
        Me.numTanisu1.FormatText = "#,###.##"
        Me.numTanisu1.HighlightText = True
        Me.numTanisu1.Location = New System.Drawing.Point(377, 57)
        Me.numTanisu1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu1.TabIndex = 26
        Me.numTanisu1.TabStop = False
        Me.numTanisu1.Text = ""
        Me.numTanisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine1
        '
        Me.txtLine1.AllowLower = False
        Me.txtLine1.AllowNumber = False
        Me.txtLine1.AllowUpper = False
        Me.txtLine1.AutoSize = False
        Me.txtLine1.HankakuOnly = False
        Me.txtLine1.HighlightText = True
        Me.txtLine1.Location = New System.Drawing.Point(288, 57)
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
        'txtFreeC1
        '
        Me.txtFreeC1.AllowLower = False
        Me.txtFreeC1.AllowNumber = False
        Me.txtFreeC1.AllowUpper = False
        Me.txtFreeC1.AutoSize = False
        Me.txtFreeC1.HankakuOnly = False
        Me.txtFreeC1.HighlightText = True
        Me.txtFreeC1.Location = New System.Drawing.Point(198, 77)
        Me.txtFreeC1.MaxLength = 50
        Me.txtFreeC1.Name = "txtFreeC1"
        Me.txtFreeC1.ReadOnly = True
        Me.txtFreeC1.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeC1.TabIndex = 20
        Me.txtFreeC1.TabStop = False
        Me.txtFreeC1.Text = ""
        Me.txtFreeC1.ZenkakuOnly = False
        '
        'txtFreeB1
        '
        Me.txtFreeB1.AllowLower = False
        Me.txtFreeB1.AllowNumber = False
        Me.txtFreeB1.AllowUpper = False
        Me.txtFreeB1.AutoSize = False
        Me.txtFreeB1.HankakuOnly = False
        Me.txtFreeB1.HighlightText = True
        Me.txtFreeB1.Location = New System.Drawing.Point(107, 77)
        Me.txtFreeB1.MaxLength = 50
        Me.txtFreeB1.Name = "txtFreeB1"
        Me.txtFreeB1.ReadOnly = True
        Me.txtFreeB1.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB1.TabIndex = 19
        Me.txtFreeB1.TabStop = False
        Me.txtFreeB1.Text = ""
        Me.txtFreeB1.ZenkakuOnly = False
        '
        'txtTani1
        '
        Me.txtTani1.AllowLower = False
        Me.txtTani1.AllowNumber = False
        Me.txtTani1.AllowUpper = False
        Me.txtTani1.AutoSize = False
        Me.txtTani1.HankakuOnly = False
        Me.txtTani1.HighlightText = True
        Me.txtTani1.Location = New System.Drawing.Point(307, 77)
        Me.txtTani1.MaxLength = 10
        Me.txtTani1.Name = "txtTani1"
        Me.txtTani1.Size = New System.Drawing.Size(71, 20)
        Me.txtTani1.TabIndex = 24
        Me.txtTani1.TabStop = False
        Me.txtTani1.Text = ""
        Me.txtTani1.ZenkakuOnly = False
        '
        'lblBaikin
        '
        Me.lblBaikin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaikin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaikin.Location = New System.Drawing.Point(592, 36)
        Me.lblBaikin.Name = "lblBaikin"
        Me.lblBaikin.Size = New System.Drawing.Size(70, 19)
        Me.lblBaikin.TabIndex = 16
        Me.lblBaikin.Text = "売価金額"
        Me.lblBaikin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBaitan
        '
        Me.lblBaitan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaitan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaitan.Location = New System.Drawing.Point(592, 17)
        Me.lblBaitan.Name = "lblBaitan"
        Me.lblBaitan.Size = New System.Drawing.Size(70, 19)
        Me.lblBaitan.TabIndex = 15
        Me.lblBaitan.Text = "売価単価"
        Me.lblBaitan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenkin
        '
        Me.lblGenkin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenkin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkin.Location = New System.Drawing.Point(521, 36)
        Me.lblGenkin.Name = "lblGenkin"
        Me.lblGenkin.Size = New System.Drawing.Size(70, 19)
        Me.lblGenkin.TabIndex = 14
        Me.lblGenkin.Text = "原価金額"
        Me.lblGenkin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGentan
        '
        Me.lblGentan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGentan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGentan.Location = New System.Drawing.Point(521, 17)
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Size = New System.Drawing.Size(70, 19)
        Me.lblGentan.TabIndex = 13
        Me.lblGentan.Text = "原価単価"
        Me.lblGentan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSuryo
        '
        Me.lblSuryo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryo.Location = New System.Drawing.Point(450, 17)
        Me.lblSuryo.Name = "lblSuryo"
        Me.lblSuryo.Size = New System.Drawing.Size(70, 19)
        Me.lblSuryo.TabIndex = 11
        Me.lblSuryo.Text = "数量"
        Me.lblSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeF
        '
        Me.lblFreeF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeF.Location = New System.Drawing.Point(379, 36)
        Me.lblFreeF.Name = "lblFreeF"
        Me.lblFreeF.Size = New System.Drawing.Size(70, 19)
        Me.lblFreeF.TabIndex = 12
        Me.lblFreeF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanisu
        '
        Me.lblTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisu.Location = New System.Drawing.Point(379, 17)
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Size = New System.Drawing.Size(70, 19)
        Me.lblTanisu.TabIndex = 10
        Me.lblTanisu.Text = "ケース"
        Me.lblTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.PowderBlue
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Location = New System.Drawing.Point(288, 17)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(19, 38)
        Me.lblLine.TabIndex = 9
        Me.lblLine.Text = "行"
        Me.lblLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Location = New System.Drawing.Point(308, 36)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(70, 19)
        Me.lblTani.TabIndex = 8
        Me.lblTani.Text = "単位"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIrisu
        '
        Me.lblIrisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrisu.Location = New System.Drawing.Point(308, 17)
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Size = New System.Drawing.Size(70, 19)
        Me.lblIrisu.TabIndex = 7
        Me.lblIrisu.Text = "入数"
        Me.lblIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOPKin
        '
        Me.lblOPKin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblOPKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOPKin.Location = New System.Drawing.Point(663, 36)
        Me.lblOPKin.Name = "lblOPKin"
        Me.lblOPKin.Size = New System.Drawing.Size(72, 19)
        Me.lblOPKin.TabIndex = 6
        Me.lblOPKin.Text = "ｵﾌﾟｼｮﾝ金額"
        Me.lblOPKin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOPTanK
        '
        Me.lblOPTanK.BackColor = System.Drawing.Color.PowderBlue
        Me.lblOPTanK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOPTanK.Location = New System.Drawing.Point(663, 17)
        Me.lblOPTanK.Name = "lblOPTanK"
        Me.lblOPTanK.Size = New System.Drawing.Size(72, 19)
        Me.lblOPTanK.TabIndex = 5
        Me.lblOPTanK.Text = "ｵﾌﾟｼｮﾝ単価"
        Me.lblOPTanK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeC
        '
        Me.lblFreeC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeC.Location = New System.Drawing.Point(198, 36)
        Me.lblFreeC.Name = "lblFreeC"
        Me.lblFreeC.Size = New System.Drawing.Size(90, 19)
        Me.lblFreeC.TabIndex = 4
        Me.lblFreeC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeB
        '
        Me.lblFreeB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeB.Location = New System.Drawing.Point(107, 36)
        Me.lblFreeB.Name = "lblFreeB"
        Me.lblFreeB.Size = New System.Drawing.Size(90, 19)
        Me.lblFreeB.TabIndex = 3
        Me.lblFreeB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeA
        '
        Me.lblFreeA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeA.Location = New System.Drawing.Point(15, 36)
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Size = New System.Drawing.Size(91, 19)
        Me.lblFreeA.TabIndex = 1
        Me.lblFreeA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFreeA1
        '
        Me.txtFreeA1.AllowLower = False
        Me.txtFreeA1.AllowNumber = False
        Me.txtFreeA1.AllowUpper = False
        Me.txtFreeA1.AutoSize = False
        Me.txtFreeA1.HankakuOnly = False
        Me.txtFreeA1.HighlightText = True
        Me.txtFreeA1.Location = New System.Drawing.Point(15, 77)
        Me.txtFreeA1.MaxLength = 50
        Me.txtFreeA1.Name = "txtFreeA1"
        Me.txtFreeA1.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA1.TabIndex = 18
        Me.txtFreeA1.TabStop = False
        Me.txtFreeA1.Text = ""
        Me.txtFreeA1.ZenkakuOnly = False
        '
        'cboShoCD1
        '
        Me.cboShoCD1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCD1.DropDownWidth = 300
        Me.cboShoCD1.Location = New System.Drawing.Point(15, 57)
        Me.cboShoCD1.Name = "cboShoCD1"
        Me.cboShoCD1.Size = New System.Drawing.Size(274, 20)
        Me.cboShoCD1.TabIndex = 17
        '
        'cboShoCD2
        '
        Me.cboShoCD2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCD2.DropDownWidth = 300
        Me.cboShoCD2.Location = New System.Drawing.Point(15, 99)
        Me.cboShoCD2.Name = "cboShoCD2"
        Me.cboShoCD2.Size = New System.Drawing.Size(274, 20)
        Me.cboShoCD2.TabIndex = 34
        '
        'cboShoCD3
        '
        Me.cboShoCD3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCD3.DropDownWidth = 300
        Me.cboShoCD3.Location = New System.Drawing.Point(15, 141)
        Me.cboShoCD3.Name = "cboShoCD3"
        Me.cboShoCD3.Size = New System.Drawing.Size(274, 20)
        Me.cboShoCD3.TabIndex = 51
        '
        'cboShoCD4
        '
        Me.cboShoCD4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCD4.DropDownWidth = 300
        Me.cboShoCD4.Location = New System.Drawing.Point(15, 183)
        Me.cboShoCD4.Name = "cboShoCD4"
        Me.cboShoCD4.Size = New System.Drawing.Size(274, 20)
        Me.cboShoCD4.TabIndex = 68
        '
        'cboShoCD5
        '
        Me.cboShoCD5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCD5.DropDownWidth = 300
        Me.cboShoCD5.Location = New System.Drawing.Point(15, 225)
        Me.cboShoCD5.Name = "cboShoCD5"
        Me.cboShoCD5.Size = New System.Drawing.Size(274, 20)
        Me.cboShoCD5.TabIndex = 85
        '
        'cboShoCD6
        '
        Me.cboShoCD6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCD6.DropDownWidth = 300
        Me.cboShoCD6.Location = New System.Drawing.Point(15, 267)
        Me.cboShoCD6.Name = "cboShoCD6"
        Me.cboShoCD6.Size = New System.Drawing.Size(274, 20)
        Me.cboShoCD6.TabIndex = 102
        '
        'lblShoCD
        '
        Me.lblShoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoCD.Location = New System.Drawing.Point(15, 17)
        Me.lblShoCD.Name = "lblShoCD"
        Me.lblShoCD.Size = New System.Drawing.Size(273, 19)
        Me.lblShoCD.TabIndex = 0
        Me.lblShoCD.Text = "商品コード／名称"
        Me.lblShoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlPictureBox
        '
        Me.ctlPictureBox.BackColor = System.Drawing.Color.Crimson
        Me.ctlPictureBox.Location = New System.Drawing.Point(8, 55)
        Me.ctlPictureBox.Name = "ctlPictureBox"
        Me.ctlPictureBox.Size = New System.Drawing.Size(729, 254)
        Me.ctlPictureBox.TabIndex = 341
        Me.ctlPictureBox.TabStop = False
        Me.ctlPictureBox.Visible = False
        '
        'grpHeader
        '
        Me.grpHeader.Controls.AddRange(New System.Windows.Forms.Control() {Me.num_MSE_CD, Me.txt_MSE_NM, Me.txt_SEI_NM, Me.txt_GLN_CD, Me.txt_SEI_TRI_CD, Me.lblSEI_CD, Me.txtFree1, Me.lblSEI_TRI_CD, Me.lblGLN_CD, Me.txtFree4, Me.txtFree2, Me.lblFree3, Me.lblFree1, Me.lblFree4, Me.cboMise, Me.lblFree2, Me.lblNouhinbi, Me.lblHattyubi, Me.lblMSE_CD, Me.lblMSE_NM, Me.lblSEI_NM, Me.lblSEIKYO, Me.dtpHattyubi, Me.dtpNouhinbi, Me.txtFree3, Me.num_SEI_CD})
        Me.grpHeader.Location = New System.Drawing.Point(10, 59)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(769, 107)
        Me.grpHeader.TabIndex = 1
        Me.grpHeader.TabStop = False
        Me.grpHeader.Text = "伝票ヘッダ"
        '
        'num_MSE_CD
        '
        Me.num_MSE_CD.AutoSize = False
        Me.num_MSE_CD.DecimalPlace = 0
        Me.num_MSE_CD.FormatText = "00000"
        Me.num_MSE_CD.HighlightText = True
        Me.num_MSE_CD.Location = New System.Drawing.Point(217, 57)
        Me.num_MSE_CD.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.num_MSE_CD.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_MSE_CD.Name = "num_MSE_CD"
        Me.num_MSE_CD.Size = New System.Drawing.Size(90, 20)
        Me.num_MSE_CD.TabIndex = 373
        Me.num_MSE_CD.TabStop = False
        Me.num_MSE_CD.Text = "00000"
        Me.num_MSE_CD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_MSE_CD.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txt_MSE_NM
        '
        Me.txt_MSE_NM.AllowLower = False
        Me.txt_MSE_NM.AllowNumber = False
        Me.txt_MSE_NM.AllowUpper = False
        Me.txt_MSE_NM.AutoSize = False
        Me.txt_MSE_NM.HankakuOnly = False
        Me.txt_MSE_NM.HighlightText = True
        Me.txt_MSE_NM.Location = New System.Drawing.Point(161, 77)
        Me.txt_MSE_NM.MaxLength = 50
        Me.txt_MSE_NM.Name = "txt_MSE_NM"
        Me.txt_MSE_NM.Size = New System.Drawing.Size(147, 20)
        Me.txt_MSE_NM.TabIndex = 34
        Me.txt_MSE_NM.TabStop = False
        Me.txt_MSE_NM.Text = ""
        Me.txt_MSE_NM.ZenkakuOnly = False
        '
        'txt_SEI_NM
        '
        Me.txt_SEI_NM.AllowLower = False
        Me.txt_SEI_NM.AllowNumber = False
        Me.txt_SEI_NM.AllowUpper = False
        Me.txt_SEI_NM.AutoSize = False
        Me.txt_SEI_NM.HankakuOnly = False
        Me.txt_SEI_NM.HighlightText = True
        Me.txt_SEI_NM.Location = New System.Drawing.Point(15, 77)
        Me.txt_SEI_NM.MaxLength = 50
        Me.txt_SEI_NM.Name = "txt_SEI_NM"
        Me.txt_SEI_NM.Size = New System.Drawing.Size(145, 20)
        Me.txt_SEI_NM.TabIndex = 33
        Me.txt_SEI_NM.TabStop = False
        Me.txt_SEI_NM.Text = ""
        Me.txt_SEI_NM.ZenkakuOnly = False
        '
        'txt_GLN_CD
        '
        Me.txt_GLN_CD.AllowLower = False
        Me.txt_GLN_CD.AllowNumber = False
        Me.txt_GLN_CD.AllowUpper = False
        Me.txt_GLN_CD.AutoSize = False
        Me.txt_GLN_CD.HankakuOnly = False
        Me.txt_GLN_CD.HighlightText = True
        Me.txt_GLN_CD.Location = New System.Drawing.Point(394, 77)
        Me.txt_GLN_CD.MaxLength = 50
        Me.txt_GLN_CD.Name = "txt_GLN_CD"
        Me.txt_GLN_CD.Size = New System.Drawing.Size(158, 20)
        Me.txt_GLN_CD.TabIndex = 32
        Me.txt_GLN_CD.TabStop = False
        Me.txt_GLN_CD.Text = ""
        Me.txt_GLN_CD.ZenkakuOnly = False
        '
        'txt_SEI_TRI_CD
        '
        Me.txt_SEI_TRI_CD.AllowLower = False
        Me.txt_SEI_TRI_CD.AllowNumber = False
        Me.txt_SEI_TRI_CD.AllowUpper = False
        Me.txt_SEI_TRI_CD.AutoSize = False
        Me.txt_SEI_TRI_CD.HankakuOnly = False
        Me.txt_SEI_TRI_CD.HighlightText = True
        Me.txt_SEI_TRI_CD.Location = New System.Drawing.Point(395, 57)
        Me.txt_SEI_TRI_CD.MaxLength = 50
        Me.txt_SEI_TRI_CD.Name = "txt_SEI_TRI_CD"
        Me.txt_SEI_TRI_CD.Size = New System.Drawing.Size(158, 20)
        Me.txt_SEI_TRI_CD.TabIndex = 31
        Me.txt_SEI_TRI_CD.TabStop = False
        Me.txt_SEI_TRI_CD.Text = ""
        Me.txt_SEI_TRI_CD.ZenkakuOnly = False
        '
        'lblSEI_CD
        '
        Me.lblSEI_CD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSEI_CD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSEI_CD.Location = New System.Drawing.Point(129, 17)
        Me.lblSEI_CD.Name = "lblSEI_CD"
        Me.lblSEI_CD.Size = New System.Drawing.Size(88, 19)
        Me.lblSEI_CD.TabIndex = 30
        Me.lblSEI_CD.Text = "社コード"
        Me.lblSEI_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFree1
        '
        Me.txtFree1.AllowLower = False
        Me.txtFree1.AllowNumber = False
        Me.txtFree1.AllowUpper = False
        Me.txtFree1.AutoSize = False
        Me.txtFree1.HankakuOnly = False
        Me.txtFree1.HighlightText = True
        Me.txtFree1.Location = New System.Drawing.Point(553, 57)
        Me.txtFree1.MaxLength = 50
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(101, 20)
        Me.txtFree1.TabIndex = 20
        Me.txtFree1.TabStop = False
        Me.txtFree1.Text = ""
        Me.txtFree1.ZenkakuOnly = False
        '
        'lblSEI_TRI_CD
        '
        Me.lblSEI_TRI_CD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSEI_TRI_CD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSEI_TRI_CD.Location = New System.Drawing.Point(395, 17)
        Me.lblSEI_TRI_CD.Name = "lblSEI_TRI_CD"
        Me.lblSEI_TRI_CD.Size = New System.Drawing.Size(158, 19)
        Me.lblSEI_TRI_CD.TabIndex = 6
        Me.lblSEI_TRI_CD.Text = "コープきんき取引先ｺｰﾄﾞ"
        Me.lblSEI_TRI_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGLN_CD
        '
        Me.lblGLN_CD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGLN_CD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGLN_CD.Location = New System.Drawing.Point(395, 36)
        Me.lblGLN_CD.Name = "lblGLN_CD"
        Me.lblGLN_CD.Size = New System.Drawing.Size(158, 19)
        Me.lblGLN_CD.TabIndex = 7
        Me.lblGLN_CD.Text = "共通企業事業所ｺｰﾄﾞ"
        Me.lblGLN_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFree4
        '
        Me.txtFree4.AllowLower = False
        Me.txtFree4.AllowNumber = False
        Me.txtFree4.AllowUpper = False
        Me.txtFree4.AutoSize = False
        Me.txtFree4.HankakuOnly = False
        Me.txtFree4.HighlightText = True
        Me.txtFree4.Location = New System.Drawing.Point(654, 77)
        Me.txtFree4.MaxLength = 50
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.Size = New System.Drawing.Size(101, 20)
        Me.txtFree4.TabIndex = 23
        Me.txtFree4.TabStop = False
        Me.txtFree4.Text = ""
        Me.txtFree4.ZenkakuOnly = False
        '
        'txtFree2
        '
        Me.txtFree2.AllowLower = False
        Me.txtFree2.AllowNumber = False
        Me.txtFree2.AllowUpper = False
        Me.txtFree2.AutoSize = False
        Me.txtFree2.HankakuOnly = False
        Me.txtFree2.HighlightText = True
        Me.txtFree2.Location = New System.Drawing.Point(553, 77)
        Me.txtFree2.MaxLength = 50
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.Size = New System.Drawing.Size(101, 20)
        Me.txtFree2.TabIndex = 21
        Me.txtFree2.TabStop = False
        Me.txtFree2.Text = ""
        Me.txtFree2.ZenkakuOnly = False
        '
        'lblFree3
        '
        Me.lblFree3.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree3.Location = New System.Drawing.Point(655, 17)
        Me.lblFree3.Name = "lblFree3"
        Me.lblFree3.Size = New System.Drawing.Size(100, 19)
        Me.lblFree3.TabIndex = 10
        Me.lblFree3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFree1
        '
        Me.lblFree1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree1.Location = New System.Drawing.Point(554, 17)
        Me.lblFree1.Name = "lblFree1"
        Me.lblFree1.Size = New System.Drawing.Size(100, 19)
        Me.lblFree1.TabIndex = 8
        Me.lblFree1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFree4
        '
        Me.lblFree4.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree4.Location = New System.Drawing.Point(655, 36)
        Me.lblFree4.Name = "lblFree4"
        Me.lblFree4.Size = New System.Drawing.Size(100, 19)
        Me.lblFree4.TabIndex = 11
        Me.lblFree4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboMise
        '
        Me.cboMise.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMise.ItemHeight = 12
        Me.cboMise.Location = New System.Drawing.Point(15, 57)
        Me.cboMise.Name = "cboMise"
        Me.cboMise.Size = New System.Drawing.Size(113, 20)
        Me.cboMise.TabIndex = 12
        '
        'lblFree2
        '
        Me.lblFree2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree2.Location = New System.Drawing.Point(554, 36)
        Me.lblFree2.Name = "lblFree2"
        Me.lblFree2.Size = New System.Drawing.Size(100, 19)
        Me.lblFree2.TabIndex = 9
        Me.lblFree2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNouhinbi
        '
        Me.lblNouhinbi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNouhinbi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinbi.Location = New System.Drawing.Point(309, 36)
        Me.lblNouhinbi.Name = "lblNouhinbi"
        Me.lblNouhinbi.Size = New System.Drawing.Size(85, 19)
        Me.lblNouhinbi.TabIndex = 5
        Me.lblNouhinbi.Text = "納品日"
        Me.lblNouhinbi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHattyubi
        '
        Me.lblHattyubi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHattyubi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHattyubi.Location = New System.Drawing.Point(309, 17)
        Me.lblHattyubi.Name = "lblHattyubi"
        Me.lblHattyubi.Size = New System.Drawing.Size(85, 19)
        Me.lblHattyubi.TabIndex = 4
        Me.lblHattyubi.Text = "発注日"
        Me.lblHattyubi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMSE_CD
        '
        Me.lblMSE_CD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSE_CD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSE_CD.Location = New System.Drawing.Point(218, 17)
        Me.lblMSE_CD.Name = "lblMSE_CD"
        Me.lblMSE_CD.Size = New System.Drawing.Size(90, 19)
        Me.lblMSE_CD.TabIndex = 3
        Me.lblMSE_CD.Text = "店コード"
        Me.lblMSE_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMSE_NM
        '
        Me.lblMSE_NM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMSE_NM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMSE_NM.Location = New System.Drawing.Point(161, 36)
        Me.lblMSE_NM.Name = "lblMSE_NM"
        Me.lblMSE_NM.Size = New System.Drawing.Size(147, 19)
        Me.lblMSE_NM.TabIndex = 2
        Me.lblMSE_NM.Text = "店名"
        Me.lblMSE_NM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSEI_NM
        '
        Me.lblSEI_NM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSEI_NM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSEI_NM.Location = New System.Drawing.Point(15, 36)
        Me.lblSEI_NM.Name = "lblSEI_NM"
        Me.lblSEI_NM.Size = New System.Drawing.Size(145, 19)
        Me.lblSEI_NM.TabIndex = 1
        Me.lblSEI_NM.Text = "社名"
        Me.lblSEI_NM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSEIKYO
        '
        Me.lblSEIKYO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSEIKYO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSEIKYO.Location = New System.Drawing.Point(15, 17)
        Me.lblSEIKYO.Name = "lblSEIKYO"
        Me.lblSEIKYO.Size = New System.Drawing.Size(113, 19)
        Me.lblSEIKYO.TabIndex = 0
        Me.lblSEIKYO.Text = "会員生協"
        Me.lblSEIKYO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpHattyubi
        '
        Me.dtpHattyubi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpHattyubi.CustomFormat = "yyyy/MM/dd"
        Me.dtpHattyubi.Location = New System.Drawing.Point(309, 57)
        Me.dtpHattyubi.Name = "dtpHattyubi"
        Me.dtpHattyubi.Size = New System.Drawing.Size(86, 19)
        Me.dtpHattyubi.TabIndex = 16
        '
        'dtpNouhinbi
        '
        Me.dtpNouhinbi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi.Location = New System.Drawing.Point(309, 77)
        Me.dtpNouhinbi.Name = "dtpNouhinbi"
        Me.dtpNouhinbi.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi.TabIndex = 17
        '
        'txtFree3
        '
        Me.txtFree3.AllowLower = False
        Me.txtFree3.AllowNumber = False
        Me.txtFree3.AllowUpper = False
        Me.txtFree3.AutoSize = False
        Me.txtFree3.HankakuOnly = False
        Me.txtFree3.HighlightText = True
        Me.txtFree3.Location = New System.Drawing.Point(654, 57)
        Me.txtFree3.MaxLength = 50
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.Size = New System.Drawing.Size(101, 20)
        Me.txtFree3.TabIndex = 22
        Me.txtFree3.TabStop = False
        Me.txtFree3.Text = ""
        Me.txtFree3.ZenkakuOnly = False
        '
        'num_SEI_CD
        '
        Me.num_SEI_CD.AutoSize = False
        Me.num_SEI_CD.DecimalPlace = 0
        Me.num_SEI_CD.FormatText = "0000"
        Me.num_SEI_CD.HighlightText = True
        Me.num_SEI_CD.Location = New System.Drawing.Point(128, 57)
        Me.num_SEI_CD.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.num_SEI_CD.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_SEI_CD.Name = "num_SEI_CD"
        Me.num_SEI_CD.Size = New System.Drawing.Size(88, 20)
        Me.num_SEI_CD.TabIndex = 372
        Me.num_SEI_CD.TabStop = False
        Me.num_SEI_CD.Text = "0000"
        Me.num_SEI_CD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_SEI_CD.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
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
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(744, 0)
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
        'ClsITA063
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ClsITA063"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITA063"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpDen.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

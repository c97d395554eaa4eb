Imports ITBP.ClsITB001

Partial Public Class ClsITA022
    Inherits System.Windows.Forms.Form

#Region "部品の配置"

    'フォームデザイナの作成に必要です。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClsITA022))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpDen = New System.Windows.Forms.GroupBox
        Me.cboMse = New System.Windows.Forms.ComboBox
        Me.lblMse = New System.Windows.Forms.Label
        Me.cboDen = New System.Windows.Forms.ComboBox
        Me.lblDen = New System.Windows.Forms.Label
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.numFreeG6 = New ITYP.ClsITY012
        Me.numFreeG5 = New ITYP.ClsITY012
        Me.numFreeG4 = New ITYP.ClsITY012
        Me.numFreeG3 = New ITYP.ClsITY012
        Me.numFreeG2 = New ITYP.ClsITY012
        Me.numFreeG1 = New ITYP.ClsITY012
        Me.numFreeF6 = New ITYP.ClsITY012
        Me.numFreeF5 = New ITYP.ClsITY012
        Me.numFreeF4 = New ITYP.ClsITY012
        Me.numFreeF3 = New ITYP.ClsITY012
        Me.numFreeF2 = New ITYP.ClsITY012
        Me.numFreeF1 = New ITYP.ClsITY012
        Me.lblFreeE = New System.Windows.Forms.Label
        Me.numFreeE6 = New ITYP.ClsITY012
        Me.numFreeE5 = New ITYP.ClsITY012
        Me.numFreeE4 = New ITYP.ClsITY012
        Me.numFreeE3 = New ITYP.ClsITY012
        Me.numFreeE2 = New ITYP.ClsITY012
        Me.numFreeE1 = New ITYP.ClsITY012
        Me.cboReason6 = New System.Windows.Forms.ComboBox
        Me.cboReason5 = New System.Windows.Forms.ComboBox
        Me.cboReason4 = New System.Windows.Forms.ComboBox
        Me.cboReason3 = New System.Windows.Forms.ComboBox
        Me.cboReason2 = New System.Windows.Forms.ComboBox
        Me.lblReason = New System.Windows.Forms.Label
        Me.cboReason1 = New System.Windows.Forms.ComboBox
        Me.txtShoCD6 = New ITYP.ClsITY011
        Me.txtShoCD5 = New ITYP.ClsITY011
        Me.txtShoCD4 = New ITYP.ClsITY011
        Me.txtShoCD3 = New ITYP.ClsITY011
        Me.txtShoCD2 = New ITYP.ClsITY011
        ' Mono では Minimum を後から上げると ValueChanged が起き、まだ組み立て前の画面の処理が走るので、作るときに与える
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.numSuryo1 = New ITYP.ClsITY012
        Me.lblSuryoBF = New System.Windows.Forms.Label
        Me.numSuryoBF6 = New ITYP.ClsITY012
        Me.numFreeD6 = New ITYP.ClsITY012
        Me.numSuryoBF5 = New ITYP.ClsITY012
        Me.numFreeD5 = New ITYP.ClsITY012
        Me.numSuryoBF4 = New ITYP.ClsITY012
        Me.numFreeD4 = New ITYP.ClsITY012
        Me.numSuryoBF3 = New ITYP.ClsITY012
        Me.numFreeD3 = New ITYP.ClsITY012
        Me.numSuryoBF2 = New ITYP.ClsITY012
        Me.numFreeD2 = New ITYP.ClsITY012
        Me.numSuryoBF1 = New ITYP.ClsITY012
        Me.numFreeD1 = New ITYP.ClsITY012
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
        Me.lblFreeD = New System.Windows.Forms.Label
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.lblLine = New System.Windows.Forms.Label
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.lblFreeC = New System.Windows.Forms.Label
        Me.lblFreeB = New System.Windows.Forms.Label
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.txtFreeA1 = New ITYP.ClsITY011
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.txtShoCD1 = New ITYP.ClsITY011
        Me.ctlPictureBox = New System.Windows.Forms.PictureBox
        Me.grpHeader = New System.Windows.Forms.GroupBox
        Me.txtBusiten = New ITYP.ClsITY011
        Me.txtGroup = New ITYP.ClsITY011
        Me.dtpNouhinbi = New System.Windows.Forms.DateTimePicker
        Me.txtBin = New ITYP.ClsITY011
        Me.txtBunCD = New ITYP.ClsITY011
        Me.txtDenKbn = New ITYP.ClsITY011
        Me.txtMise = New ITYP.ClsITY011
        Me.txtHattyubi = New ITYP.ClsITY011
        Me.txtFree1 = New ITYP.ClsITY011
        Me.lblGroup = New System.Windows.Forms.Label
        Me.lblBusiten = New System.Windows.Forms.Label
        Me.txtFree4 = New ITYP.ClsITY011
        Me.txtFree2 = New ITYP.ClsITY011
        Me.lblFree3 = New System.Windows.Forms.Label
        Me.lblFree1 = New System.Windows.Forms.Label
        Me.lblFree4 = New System.Windows.Forms.Label
        Me.lblFree2 = New System.Windows.Forms.Label
        Me.lblNouhinbi = New System.Windows.Forms.Label
        Me.lblHattyubi = New System.Windows.Forms.Label
        Me.lblBin = New System.Windows.Forms.Label
        Me.lblBunCD = New System.Windows.Forms.Label
        Me.lblDenKbn = New System.Windows.Forms.Label
        Me.lblMise = New System.Windows.Forms.Label
        Me.txtFree3 = New ITYP.ClsITY011
        Me.lblFree6 = New System.Windows.Forms.Label
        Me.lblFree5 = New System.Windows.Forms.Label
        Me.dtpFree1 = New System.Windows.Forms.DateTimePicker
        Me.txtFree5 = New ITYP.ClsITY011
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbHome = New System.Windows.Forms.ToolBarButton
        Me.tbbItiran = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ttbDenhakkou = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.lblTorratia = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.grpDen.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        CType(Me.ctlPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.grpDen)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Controls.Add(Me.grpHeader)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(792, 519)
        Me.ctlPanel.TabIndex = 0
        '
        'grpDen
        '
        Me.grpDen.Controls.Add(Me.cboMse)
        Me.grpDen.Controls.Add(Me.lblMse)
        Me.grpDen.Controls.Add(Me.cboDen)
        Me.grpDen.Controls.Add(Me.lblDen)
        Me.grpDen.Controls.Add(Me.cboNouhin)
        Me.grpDen.Controls.Add(Me.lblNouhin)
        Me.grpDen.Location = New System.Drawing.Point(10, 5)
        Me.grpDen.Name = "grpDen"
        Me.grpDen.Size = New System.Drawing.Size(769, 48)
        Me.grpDen.TabIndex = 0
        Me.grpDen.TabStop = False
        Me.grpDen.Text = "検索条件"
        '
        'cboMse
        '
        Me.cboMse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMse.Location = New System.Drawing.Point(600, 14)
        Me.cboMse.MaxLength = 9
        Me.cboMse.Name = "cboMse"
        Me.cboMse.Size = New System.Drawing.Size(120, 20)
        Me.cboMse.TabIndex = 5
        '
        'lblMse
        '
        Me.lblMse.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMse.Location = New System.Drawing.Point(500, 15)
        Me.lblMse.Name = "lblMse"
        Me.lblMse.Size = New System.Drawing.Size(80, 19)
        Me.lblMse.TabIndex = 4
        Me.lblMse.Text = "店コード"
        Me.lblMse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDen
        '
        Me.cboDen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDen.Location = New System.Drawing.Point(350, 17)
        Me.cboDen.MaxLength = 9
        Me.cboDen.Name = "cboDen"
        Me.cboDen.Size = New System.Drawing.Size(120, 20)
        Me.cboDen.TabIndex = 3
        '
        'lblDen
        '
        Me.lblDen.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDen.Location = New System.Drawing.Point(250, 17)
        Me.lblDen.Name = "lblDen"
        Me.lblDen.Size = New System.Drawing.Size(80, 19)
        Me.lblDen.TabIndex = 2
        Me.lblDen.Text = "伝票番号"
        Me.lblDen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(94, 17)
        Me.cboNouhin.MaxLength = 9
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(120, 20)
        Me.cboNouhin.TabIndex = 1
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(11, 17)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(80, 19)
        Me.lblNouhin.TabIndex = 0
        Me.lblNouhin.Text = "納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.numFreeG6)
        Me.grpDetail.Controls.Add(Me.numFreeG5)
        Me.grpDetail.Controls.Add(Me.numFreeG4)
        Me.grpDetail.Controls.Add(Me.numFreeG3)
        Me.grpDetail.Controls.Add(Me.numFreeG2)
        Me.grpDetail.Controls.Add(Me.numFreeG1)
        Me.grpDetail.Controls.Add(Me.numFreeF6)
        Me.grpDetail.Controls.Add(Me.numFreeF5)
        Me.grpDetail.Controls.Add(Me.numFreeF4)
        Me.grpDetail.Controls.Add(Me.numFreeF3)
        Me.grpDetail.Controls.Add(Me.numFreeF2)
        Me.grpDetail.Controls.Add(Me.numFreeF1)
        Me.grpDetail.Controls.Add(Me.lblFreeE)
        Me.grpDetail.Controls.Add(Me.numFreeE6)
        Me.grpDetail.Controls.Add(Me.numFreeE5)
        Me.grpDetail.Controls.Add(Me.numFreeE4)
        Me.grpDetail.Controls.Add(Me.numFreeE3)
        Me.grpDetail.Controls.Add(Me.numFreeE2)
        Me.grpDetail.Controls.Add(Me.numFreeE1)
        Me.grpDetail.Controls.Add(Me.cboReason6)
        Me.grpDetail.Controls.Add(Me.cboReason5)
        Me.grpDetail.Controls.Add(Me.cboReason4)
        Me.grpDetail.Controls.Add(Me.cboReason3)
        Me.grpDetail.Controls.Add(Me.cboReason2)
        Me.grpDetail.Controls.Add(Me.lblReason)
        Me.grpDetail.Controls.Add(Me.cboReason1)
        Me.grpDetail.Controls.Add(Me.txtShoCD6)
        Me.grpDetail.Controls.Add(Me.txtShoCD5)
        Me.grpDetail.Controls.Add(Me.txtShoCD4)
        Me.grpDetail.Controls.Add(Me.txtShoCD3)
        Me.grpDetail.Controls.Add(Me.txtShoCD2)
        Me.grpDetail.Controls.Add(Me.ctlVScrollBar)
        Me.grpDetail.Controls.Add(Me.numSuryo1)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF)
        Me.grpDetail.Controls.Add(Me.numSuryoBF6)
        Me.grpDetail.Controls.Add(Me.numFreeD6)
        Me.grpDetail.Controls.Add(Me.numSuryoBF5)
        Me.grpDetail.Controls.Add(Me.numFreeD5)
        Me.grpDetail.Controls.Add(Me.numSuryoBF4)
        Me.grpDetail.Controls.Add(Me.numFreeD4)
        Me.grpDetail.Controls.Add(Me.numSuryoBF3)
        Me.grpDetail.Controls.Add(Me.numFreeD3)
        Me.grpDetail.Controls.Add(Me.numSuryoBF2)
        Me.grpDetail.Controls.Add(Me.numFreeD2)
        Me.grpDetail.Controls.Add(Me.numSuryoBF1)
        Me.grpDetail.Controls.Add(Me.numFreeD1)
        Me.grpDetail.Controls.Add(Me.numIrisu6)
        Me.grpDetail.Controls.Add(Me.numIrisu5)
        Me.grpDetail.Controls.Add(Me.numIrisu4)
        Me.grpDetail.Controls.Add(Me.numIrisu3)
        Me.grpDetail.Controls.Add(Me.numIrisu2)
        Me.grpDetail.Controls.Add(Me.numIrisu1)
        Me.grpDetail.Controls.Add(Me.numSuryoSum)
        Me.grpDetail.Controls.Add(Me.numGenkinSum)
        Me.grpDetail.Controls.Add(Me.numBaikinSum)
        Me.grpDetail.Controls.Add(Me.lblSuryoSum)
        Me.grpDetail.Controls.Add(Me.lblGenkinSum)
        Me.grpDetail.Controls.Add(Me.lblBaikinSum)
        Me.grpDetail.Controls.Add(Me.numBaikin5)
        Me.grpDetail.Controls.Add(Me.numGenkin5)
        Me.grpDetail.Controls.Add(Me.numBaitan5)
        Me.grpDetail.Controls.Add(Me.numGentan5)
        Me.grpDetail.Controls.Add(Me.numSuryo5)
        Me.grpDetail.Controls.Add(Me.numTanisu5)
        Me.grpDetail.Controls.Add(Me.txtLine5)
        Me.grpDetail.Controls.Add(Me.txtFreeC5)
        Me.grpDetail.Controls.Add(Me.txtFreeB5)
        Me.grpDetail.Controls.Add(Me.txtTani5)
        Me.grpDetail.Controls.Add(Me.txtFreeA5)
        Me.grpDetail.Controls.Add(Me.numBaikin6)
        Me.grpDetail.Controls.Add(Me.numGenkin6)
        Me.grpDetail.Controls.Add(Me.numBaitan6)
        Me.grpDetail.Controls.Add(Me.numGentan6)
        Me.grpDetail.Controls.Add(Me.numSuryo6)
        Me.grpDetail.Controls.Add(Me.numTanisu6)
        Me.grpDetail.Controls.Add(Me.txtLine6)
        Me.grpDetail.Controls.Add(Me.txtFreeC6)
        Me.grpDetail.Controls.Add(Me.txtFreeB6)
        Me.grpDetail.Controls.Add(Me.txtTani6)
        Me.grpDetail.Controls.Add(Me.txtFreeA6)
        Me.grpDetail.Controls.Add(Me.numBaikin4)
        Me.grpDetail.Controls.Add(Me.numGenkin4)
        Me.grpDetail.Controls.Add(Me.numBaitan4)
        Me.grpDetail.Controls.Add(Me.numGentan4)
        Me.grpDetail.Controls.Add(Me.numSuryo4)
        Me.grpDetail.Controls.Add(Me.numTanisu4)
        Me.grpDetail.Controls.Add(Me.txtLine4)
        Me.grpDetail.Controls.Add(Me.txtFreeC4)
        Me.grpDetail.Controls.Add(Me.txtFreeB4)
        Me.grpDetail.Controls.Add(Me.txtTani4)
        Me.grpDetail.Controls.Add(Me.txtFreeA4)
        Me.grpDetail.Controls.Add(Me.numBaikin3)
        Me.grpDetail.Controls.Add(Me.numGenkin3)
        Me.grpDetail.Controls.Add(Me.numBaitan3)
        Me.grpDetail.Controls.Add(Me.numGentan3)
        Me.grpDetail.Controls.Add(Me.numSuryo3)
        Me.grpDetail.Controls.Add(Me.numTanisu3)
        Me.grpDetail.Controls.Add(Me.txtLine3)
        Me.grpDetail.Controls.Add(Me.txtFreeC3)
        Me.grpDetail.Controls.Add(Me.txtFreeB3)
        Me.grpDetail.Controls.Add(Me.txtTani3)
        Me.grpDetail.Controls.Add(Me.txtFreeA3)
        Me.grpDetail.Controls.Add(Me.numBaikin2)
        Me.grpDetail.Controls.Add(Me.numGenkin2)
        Me.grpDetail.Controls.Add(Me.numBaitan2)
        Me.grpDetail.Controls.Add(Me.numGentan2)
        Me.grpDetail.Controls.Add(Me.numSuryo2)
        Me.grpDetail.Controls.Add(Me.numTanisu2)
        Me.grpDetail.Controls.Add(Me.txtLine2)
        Me.grpDetail.Controls.Add(Me.txtFreeC2)
        Me.grpDetail.Controls.Add(Me.txtFreeB2)
        Me.grpDetail.Controls.Add(Me.txtTani2)
        Me.grpDetail.Controls.Add(Me.txtFreeA2)
        Me.grpDetail.Controls.Add(Me.numBaikin1)
        Me.grpDetail.Controls.Add(Me.numGenkin1)
        Me.grpDetail.Controls.Add(Me.numBaitan1)
        Me.grpDetail.Controls.Add(Me.numGentan1)
        Me.grpDetail.Controls.Add(Me.numTanisu1)
        Me.grpDetail.Controls.Add(Me.txtLine1)
        Me.grpDetail.Controls.Add(Me.txtFreeC1)
        Me.grpDetail.Controls.Add(Me.txtFreeB1)
        Me.grpDetail.Controls.Add(Me.txtTani1)
        Me.grpDetail.Controls.Add(Me.lblBaikin)
        Me.grpDetail.Controls.Add(Me.lblBaitan)
        Me.grpDetail.Controls.Add(Me.lblGenkin)
        Me.grpDetail.Controls.Add(Me.lblGentan)
        Me.grpDetail.Controls.Add(Me.lblSuryo)
        Me.grpDetail.Controls.Add(Me.lblFreeD)
        Me.grpDetail.Controls.Add(Me.lblTanisu)
        Me.grpDetail.Controls.Add(Me.lblLine)
        Me.grpDetail.Controls.Add(Me.lblTani)
        Me.grpDetail.Controls.Add(Me.lblIrisu)
        Me.grpDetail.Controls.Add(Me.lblFreeC)
        Me.grpDetail.Controls.Add(Me.lblFreeB)
        Me.grpDetail.Controls.Add(Me.lblFreeA)
        Me.grpDetail.Controls.Add(Me.txtFreeA1)
        Me.grpDetail.Controls.Add(Me.lblShoCD)
        Me.grpDetail.Controls.Add(Me.txtShoCD1)
        Me.grpDetail.Controls.Add(Me.ctlPictureBox)
        Me.grpDetail.Location = New System.Drawing.Point(10, 172)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(769, 340)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "伝票明細"
        '
        'numFreeG6
        '
        Me.numFreeG6.DecimalPlace = 2
        Me.numFreeG6.FormatText = "#,###.##"
        Me.numFreeG6.HighlightText = True
        Me.numFreeG6.Location = New System.Drawing.Point(198, 287)
        Me.numFreeG6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG6.Multiline = True
        Me.numFreeG6.Name = "numFreeG6"
        Me.numFreeG6.ReadOnly = True
        Me.numFreeG6.Size = New System.Drawing.Size(91, 20)
        Me.numFreeG6.TabIndex = 353
        Me.numFreeG6.TabStop = False
        Me.numFreeG6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG6.Visible = False
        '
        'numFreeG5
        '
        Me.numFreeG5.DecimalPlace = 2
        Me.numFreeG5.FormatText = "#,###.##"
        Me.numFreeG5.HighlightText = True
        Me.numFreeG5.Location = New System.Drawing.Point(198, 245)
        Me.numFreeG5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG5.Multiline = True
        Me.numFreeG5.Name = "numFreeG5"
        Me.numFreeG5.ReadOnly = True
        Me.numFreeG5.Size = New System.Drawing.Size(91, 20)
        Me.numFreeG5.TabIndex = 352
        Me.numFreeG5.TabStop = False
        Me.numFreeG5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG5.Visible = False
        '
        'numFreeG4
        '
        Me.numFreeG4.DecimalPlace = 2
        Me.numFreeG4.FormatText = "#,###.##"
        Me.numFreeG4.HighlightText = True
        Me.numFreeG4.Location = New System.Drawing.Point(198, 203)
        Me.numFreeG4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG4.Multiline = True
        Me.numFreeG4.Name = "numFreeG4"
        Me.numFreeG4.ReadOnly = True
        Me.numFreeG4.Size = New System.Drawing.Size(91, 20)
        Me.numFreeG4.TabIndex = 351
        Me.numFreeG4.TabStop = False
        Me.numFreeG4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG4.Visible = False
        '
        'numFreeG3
        '
        Me.numFreeG3.DecimalPlace = 2
        Me.numFreeG3.FormatText = "#,###.##"
        Me.numFreeG3.HighlightText = True
        Me.numFreeG3.Location = New System.Drawing.Point(198, 161)
        Me.numFreeG3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG3.Multiline = True
        Me.numFreeG3.Name = "numFreeG3"
        Me.numFreeG3.ReadOnly = True
        Me.numFreeG3.Size = New System.Drawing.Size(91, 20)
        Me.numFreeG3.TabIndex = 350
        Me.numFreeG3.TabStop = False
        Me.numFreeG3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG3.Visible = False
        '
        'numFreeG2
        '
        Me.numFreeG2.DecimalPlace = 2
        Me.numFreeG2.FormatText = "#,###.##"
        Me.numFreeG2.HighlightText = True
        Me.numFreeG2.Location = New System.Drawing.Point(198, 119)
        Me.numFreeG2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG2.Multiline = True
        Me.numFreeG2.Name = "numFreeG2"
        Me.numFreeG2.ReadOnly = True
        Me.numFreeG2.Size = New System.Drawing.Size(91, 20)
        Me.numFreeG2.TabIndex = 349
        Me.numFreeG2.TabStop = False
        Me.numFreeG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG2.Visible = False
        '
        'numFreeG1
        '
        Me.numFreeG1.DecimalPlace = 2
        Me.numFreeG1.FormatText = "#,###.##"
        Me.numFreeG1.HighlightText = True
        Me.numFreeG1.Location = New System.Drawing.Point(198, 77)
        Me.numFreeG1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeG1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG1.Multiline = True
        Me.numFreeG1.Name = "numFreeG1"
        Me.numFreeG1.ReadOnly = True
        Me.numFreeG1.Size = New System.Drawing.Size(91, 20)
        Me.numFreeG1.TabIndex = 348
        Me.numFreeG1.TabStop = False
        Me.numFreeG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeG1.Visible = False
        '
        'numFreeF6
        '
        Me.numFreeF6.DecimalPlace = 2
        Me.numFreeF6.FormatText = "#,###.##"
        Me.numFreeF6.HighlightText = True
        Me.numFreeF6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF6.Location = New System.Drawing.Point(652, 267)
        Me.numFreeF6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF6.Multiline = True
        Me.numFreeF6.Name = "numFreeF6"
        Me.numFreeF6.ReadOnly = True
        Me.numFreeF6.Size = New System.Drawing.Size(86, 20)
        Me.numFreeF6.TabIndex = 347
        Me.numFreeF6.TabStop = False
        Me.numFreeF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF6.Visible = False
        '
        'numFreeF5
        '
        Me.numFreeF5.DecimalPlace = 2
        Me.numFreeF5.FormatText = "#,###.##"
        Me.numFreeF5.HighlightText = True
        Me.numFreeF5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF5.Location = New System.Drawing.Point(652, 225)
        Me.numFreeF5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF5.Multiline = True
        Me.numFreeF5.Name = "numFreeF5"
        Me.numFreeF5.ReadOnly = True
        Me.numFreeF5.Size = New System.Drawing.Size(86, 20)
        Me.numFreeF5.TabIndex = 346
        Me.numFreeF5.TabStop = False
        Me.numFreeF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF5.Visible = False
        '
        'numFreeF4
        '
        Me.numFreeF4.DecimalPlace = 2
        Me.numFreeF4.FormatText = "#,###.##"
        Me.numFreeF4.HighlightText = True
        Me.numFreeF4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF4.Location = New System.Drawing.Point(652, 183)
        Me.numFreeF4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF4.Multiline = True
        Me.numFreeF4.Name = "numFreeF4"
        Me.numFreeF4.ReadOnly = True
        Me.numFreeF4.Size = New System.Drawing.Size(86, 20)
        Me.numFreeF4.TabIndex = 345
        Me.numFreeF4.TabStop = False
        Me.numFreeF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF4.Visible = False
        '
        'numFreeF3
        '
        Me.numFreeF3.DecimalPlace = 2
        Me.numFreeF3.FormatText = "#,###.##"
        Me.numFreeF3.HighlightText = True
        Me.numFreeF3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF3.Location = New System.Drawing.Point(652, 141)
        Me.numFreeF3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF3.Multiline = True
        Me.numFreeF3.Name = "numFreeF3"
        Me.numFreeF3.ReadOnly = True
        Me.numFreeF3.Size = New System.Drawing.Size(86, 20)
        Me.numFreeF3.TabIndex = 344
        Me.numFreeF3.TabStop = False
        Me.numFreeF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF3.Visible = False
        '
        'numFreeF2
        '
        Me.numFreeF2.DecimalPlace = 2
        Me.numFreeF2.FormatText = "#,###.##"
        Me.numFreeF2.HighlightText = True
        Me.numFreeF2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF2.Location = New System.Drawing.Point(652, 99)
        Me.numFreeF2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF2.Multiline = True
        Me.numFreeF2.Name = "numFreeF2"
        Me.numFreeF2.ReadOnly = True
        Me.numFreeF2.Size = New System.Drawing.Size(86, 20)
        Me.numFreeF2.TabIndex = 343
        Me.numFreeF2.TabStop = False
        Me.numFreeF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF2.Visible = False
        '
        'numFreeF1
        '
        Me.numFreeF1.DecimalPlace = 2
        Me.numFreeF1.FormatText = "#,###.##"
        Me.numFreeF1.HighlightText = True
        Me.numFreeF1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeF1.Location = New System.Drawing.Point(652, 57)
        Me.numFreeF1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeF1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF1.Multiline = True
        Me.numFreeF1.Name = "numFreeF1"
        Me.numFreeF1.ReadOnly = True
        Me.numFreeF1.Size = New System.Drawing.Size(86, 20)
        Me.numFreeF1.TabIndex = 342
        Me.numFreeF1.TabStop = False
        Me.numFreeF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeF1.Visible = False
        '
        'lblFreeE
        '
        Me.lblFreeE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeE.Location = New System.Drawing.Point(653, 36)
        Me.lblFreeE.Name = "lblFreeE"
        Me.lblFreeE.Size = New System.Drawing.Size(85, 19)
        Me.lblFreeE.TabIndex = 16
        Me.lblFreeE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numFreeE6
        '
        Me.numFreeE6.DecimalPlace = 2
        Me.numFreeE6.FormatText = "#,###.##"
        Me.numFreeE6.HighlightText = True
        Me.numFreeE6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeE6.Location = New System.Drawing.Point(652, 287)
        Me.numFreeE6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeE6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeE6.Multiline = True
        Me.numFreeE6.Name = "numFreeE6"
        Me.numFreeE6.ReadOnly = True
        Me.numFreeE6.Size = New System.Drawing.Size(86, 20)
        Me.numFreeE6.TabIndex = 118
        Me.numFreeE6.TabStop = False
        Me.numFreeE6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeE5
        '
        Me.numFreeE5.DecimalPlace = 2
        Me.numFreeE5.FormatText = "#,###.##"
        Me.numFreeE5.HighlightText = True
        Me.numFreeE5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeE5.Location = New System.Drawing.Point(652, 245)
        Me.numFreeE5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeE5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeE5.Multiline = True
        Me.numFreeE5.Name = "numFreeE5"
        Me.numFreeE5.ReadOnly = True
        Me.numFreeE5.Size = New System.Drawing.Size(86, 20)
        Me.numFreeE5.TabIndex = 101
        Me.numFreeE5.TabStop = False
        Me.numFreeE5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeE4
        '
        Me.numFreeE4.DecimalPlace = 2
        Me.numFreeE4.FormatText = "#,###.##"
        Me.numFreeE4.HighlightText = True
        Me.numFreeE4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeE4.Location = New System.Drawing.Point(652, 203)
        Me.numFreeE4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeE4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeE4.Multiline = True
        Me.numFreeE4.Name = "numFreeE4"
        Me.numFreeE4.ReadOnly = True
        Me.numFreeE4.Size = New System.Drawing.Size(86, 20)
        Me.numFreeE4.TabIndex = 84
        Me.numFreeE4.TabStop = False
        Me.numFreeE4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeE3
        '
        Me.numFreeE3.DecimalPlace = 2
        Me.numFreeE3.FormatText = "#,###.##"
        Me.numFreeE3.HighlightText = True
        Me.numFreeE3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeE3.Location = New System.Drawing.Point(652, 161)
        Me.numFreeE3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeE3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeE3.Multiline = True
        Me.numFreeE3.Name = "numFreeE3"
        Me.numFreeE3.ReadOnly = True
        Me.numFreeE3.Size = New System.Drawing.Size(86, 20)
        Me.numFreeE3.TabIndex = 67
        Me.numFreeE3.TabStop = False
        Me.numFreeE3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeE2
        '
        Me.numFreeE2.DecimalPlace = 2
        Me.numFreeE2.FormatText = "#,###.##"
        Me.numFreeE2.HighlightText = True
        Me.numFreeE2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeE2.Location = New System.Drawing.Point(652, 119)
        Me.numFreeE2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeE2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeE2.Multiline = True
        Me.numFreeE2.Name = "numFreeE2"
        Me.numFreeE2.ReadOnly = True
        Me.numFreeE2.Size = New System.Drawing.Size(86, 20)
        Me.numFreeE2.TabIndex = 50
        Me.numFreeE2.TabStop = False
        Me.numFreeE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeE1
        '
        Me.numFreeE1.DecimalPlace = 2
        Me.numFreeE1.FormatText = "#,###.##"
        Me.numFreeE1.HighlightText = True
        Me.numFreeE1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeE1.Location = New System.Drawing.Point(652, 77)
        Me.numFreeE1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeE1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeE1.Multiline = True
        Me.numFreeE1.Name = "numFreeE1"
        Me.numFreeE1.ReadOnly = True
        Me.numFreeE1.Size = New System.Drawing.Size(86, 20)
        Me.numFreeE1.TabIndex = 33
        Me.numFreeE1.TabStop = False
        Me.numFreeE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboReason6
        '
        Me.cboReason6.Location = New System.Drawing.Point(652, 267)
        Me.cboReason6.Name = "cboReason6"
        Me.cboReason6.Size = New System.Drawing.Size(86, 20)
        Me.cboReason6.TabIndex = 117
        '
        'cboReason5
        '
        Me.cboReason5.Location = New System.Drawing.Point(652, 225)
        Me.cboReason5.Name = "cboReason5"
        Me.cboReason5.Size = New System.Drawing.Size(86, 20)
        Me.cboReason5.TabIndex = 100
        '
        'cboReason4
        '
        Me.cboReason4.Location = New System.Drawing.Point(652, 183)
        Me.cboReason4.Name = "cboReason4"
        Me.cboReason4.Size = New System.Drawing.Size(86, 20)
        Me.cboReason4.TabIndex = 83
        '
        'cboReason3
        '
        Me.cboReason3.Location = New System.Drawing.Point(652, 141)
        Me.cboReason3.Name = "cboReason3"
        Me.cboReason3.Size = New System.Drawing.Size(86, 20)
        Me.cboReason3.TabIndex = 66
        '
        'cboReason2
        '
        Me.cboReason2.Location = New System.Drawing.Point(652, 99)
        Me.cboReason2.Name = "cboReason2"
        Me.cboReason2.Size = New System.Drawing.Size(86, 20)
        Me.cboReason2.TabIndex = 49
        '
        'lblReason
        '
        Me.lblReason.BackColor = System.Drawing.Color.PowderBlue
        Me.lblReason.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReason.Location = New System.Drawing.Point(653, 17)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(85, 19)
        Me.lblReason.TabIndex = 15
        Me.lblReason.Text = "欠品理由"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboReason1
        '
        Me.cboReason1.ItemHeight = 12
        Me.cboReason1.Location = New System.Drawing.Point(652, 57)
        Me.cboReason1.Name = "cboReason1"
        Me.cboReason1.Size = New System.Drawing.Size(86, 20)
        Me.cboReason1.TabIndex = 32
        '
        'txtShoCD6
        '
        Me.txtShoCD6.AllowLower = False
        Me.txtShoCD6.AllowNumber = False
        Me.txtShoCD6.AllowUpper = False
        Me.txtShoCD6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtShoCD6.HankakuOnly = False
        Me.txtShoCD6.HighlightText = True
        Me.txtShoCD6.Location = New System.Drawing.Point(15, 267)
        Me.txtShoCD6.MaxLength = 100
        Me.txtShoCD6.Multiline = True
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.ReadOnly = True
        Me.txtShoCD6.Size = New System.Drawing.Size(274, 20)
        Me.txtShoCD6.TabIndex = 102
        Me.txtShoCD6.TabStop = False
        Me.txtShoCD6.ZenkakuOnly = False
        '
        'txtShoCD5
        '
        Me.txtShoCD5.AllowLower = False
        Me.txtShoCD5.AllowNumber = False
        Me.txtShoCD5.AllowUpper = False
        Me.txtShoCD5.HankakuOnly = False
        Me.txtShoCD5.HighlightText = True
        Me.txtShoCD5.Location = New System.Drawing.Point(15, 225)
        Me.txtShoCD5.MaxLength = 100
        Me.txtShoCD5.Multiline = True
        Me.txtShoCD5.Name = "txtShoCD5"
        Me.txtShoCD5.ReadOnly = True
        Me.txtShoCD5.Size = New System.Drawing.Size(274, 20)
        Me.txtShoCD5.TabIndex = 85
        Me.txtShoCD5.TabStop = False
        Me.txtShoCD5.ZenkakuOnly = False
        '
        'txtShoCD4
        '
        Me.txtShoCD4.AllowLower = False
        Me.txtShoCD4.AllowNumber = False
        Me.txtShoCD4.AllowUpper = False
        Me.txtShoCD4.HankakuOnly = False
        Me.txtShoCD4.HighlightText = True
        Me.txtShoCD4.Location = New System.Drawing.Point(15, 183)
        Me.txtShoCD4.MaxLength = 100
        Me.txtShoCD4.Multiline = True
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.ReadOnly = True
        Me.txtShoCD4.Size = New System.Drawing.Size(274, 20)
        Me.txtShoCD4.TabIndex = 68
        Me.txtShoCD4.TabStop = False
        Me.txtShoCD4.ZenkakuOnly = False
        '
        'txtShoCD3
        '
        Me.txtShoCD3.AllowLower = False
        Me.txtShoCD3.AllowNumber = False
        Me.txtShoCD3.AllowUpper = False
        Me.txtShoCD3.HankakuOnly = False
        Me.txtShoCD3.HighlightText = True
        Me.txtShoCD3.Location = New System.Drawing.Point(15, 141)
        Me.txtShoCD3.MaxLength = 100
        Me.txtShoCD3.Multiline = True
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.ReadOnly = True
        Me.txtShoCD3.Size = New System.Drawing.Size(274, 20)
        Me.txtShoCD3.TabIndex = 51
        Me.txtShoCD3.TabStop = False
        Me.txtShoCD3.ZenkakuOnly = False
        '
        'txtShoCD2
        '
        Me.txtShoCD2.AllowLower = False
        Me.txtShoCD2.AllowNumber = False
        Me.txtShoCD2.AllowUpper = False
        Me.txtShoCD2.HankakuOnly = False
        Me.txtShoCD2.HighlightText = True
        Me.txtShoCD2.Location = New System.Drawing.Point(15, 99)
        Me.txtShoCD2.MaxLength = 100
        Me.txtShoCD2.Multiline = True
        Me.txtShoCD2.Name = "txtShoCD2"
        Me.txtShoCD2.ReadOnly = True
        Me.txtShoCD2.Size = New System.Drawing.Size(274, 20)
        Me.txtShoCD2.TabIndex = 34
        Me.txtShoCD2.TabStop = False
        Me.txtShoCD2.ZenkakuOnly = False
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(742, 55)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 254)
        Me.ctlVScrollBar.TabIndex = 119
        Me.ctlVScrollBar.Value = 1
        '
        'numSuryo1
        '
        Me.numSuryo1.DecimalPlace = 2
        Me.numSuryo1.FormatText = "#,###.##"
        Me.numSuryo1.HighlightText = True
        Me.numSuryo1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo1.Location = New System.Drawing.Point(439, 57)
        Me.numSuryo1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo1.Multiline = True
        Me.numSuryo1.Name = "numSuryo1"
        Me.numSuryo1.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo1.TabIndex = 26
        Me.numSuryo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblSuryoBF
        '
        Me.lblSuryoBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoBF.Location = New System.Drawing.Point(440, 36)
        Me.lblSuryoBF.Name = "lblSuryoBF"
        Me.lblSuryoBF.Size = New System.Drawing.Size(70, 19)
        Me.lblSuryoBF.TabIndex = 10
        Me.lblSuryoBF.Text = "訂正前数量"
        Me.lblSuryoBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numSuryoBF6
        '
        Me.numSuryoBF6.DecimalPlace = 2
        Me.numSuryoBF6.FormatText = "#,###.##"
        Me.numSuryoBF6.HighlightText = True
        Me.numSuryoBF6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF6.Location = New System.Drawing.Point(439, 287)
        Me.numSuryoBF6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoBF6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoBF6.Multiline = True
        Me.numSuryoBF6.Name = "numSuryoBF6"
        Me.numSuryoBF6.ReadOnly = True
        Me.numSuryoBF6.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoBF6.TabIndex = 112
        Me.numSuryoBF6.TabStop = False
        Me.numSuryoBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeD6
        '
        Me.numFreeD6.DecimalPlace = 2
        Me.numFreeD6.FormatText = "#,###.##"
        Me.numFreeD6.HighlightText = True
        Me.numFreeD6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeD6.Location = New System.Drawing.Point(368, 287)
        Me.numFreeD6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeD6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeD6.Multiline = True
        Me.numFreeD6.Name = "numFreeD6"
        Me.numFreeD6.ReadOnly = True
        Me.numFreeD6.Size = New System.Drawing.Size(71, 20)
        Me.numFreeD6.TabIndex = 110
        Me.numFreeD6.TabStop = False
        Me.numFreeD6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF5
        '
        Me.numSuryoBF5.DecimalPlace = 2
        Me.numSuryoBF5.FormatText = "#,###.##"
        Me.numSuryoBF5.HighlightText = True
        Me.numSuryoBF5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF5.Location = New System.Drawing.Point(439, 245)
        Me.numSuryoBF5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoBF5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoBF5.Multiline = True
        Me.numSuryoBF5.Name = "numSuryoBF5"
        Me.numSuryoBF5.ReadOnly = True
        Me.numSuryoBF5.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoBF5.TabIndex = 95
        Me.numSuryoBF5.TabStop = False
        Me.numSuryoBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeD5
        '
        Me.numFreeD5.DecimalPlace = 2
        Me.numFreeD5.FormatText = "#,###.##"
        Me.numFreeD5.HighlightText = True
        Me.numFreeD5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeD5.Location = New System.Drawing.Point(368, 245)
        Me.numFreeD5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeD5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeD5.Multiline = True
        Me.numFreeD5.Name = "numFreeD5"
        Me.numFreeD5.ReadOnly = True
        Me.numFreeD5.Size = New System.Drawing.Size(71, 20)
        Me.numFreeD5.TabIndex = 93
        Me.numFreeD5.TabStop = False
        Me.numFreeD5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF4
        '
        Me.numSuryoBF4.DecimalPlace = 2
        Me.numSuryoBF4.FormatText = "#,###.##"
        Me.numSuryoBF4.HighlightText = True
        Me.numSuryoBF4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF4.Location = New System.Drawing.Point(439, 203)
        Me.numSuryoBF4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoBF4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoBF4.Multiline = True
        Me.numSuryoBF4.Name = "numSuryoBF4"
        Me.numSuryoBF4.ReadOnly = True
        Me.numSuryoBF4.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoBF4.TabIndex = 78
        Me.numSuryoBF4.TabStop = False
        Me.numSuryoBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeD4
        '
        Me.numFreeD4.DecimalPlace = 2
        Me.numFreeD4.FormatText = "#,###.##"
        Me.numFreeD4.HighlightText = True
        Me.numFreeD4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeD4.Location = New System.Drawing.Point(368, 203)
        Me.numFreeD4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeD4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeD4.Multiline = True
        Me.numFreeD4.Name = "numFreeD4"
        Me.numFreeD4.ReadOnly = True
        Me.numFreeD4.Size = New System.Drawing.Size(71, 20)
        Me.numFreeD4.TabIndex = 76
        Me.numFreeD4.TabStop = False
        Me.numFreeD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF3
        '
        Me.numSuryoBF3.DecimalPlace = 2
        Me.numSuryoBF3.FormatText = "#,###.##"
        Me.numSuryoBF3.HighlightText = True
        Me.numSuryoBF3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF3.Location = New System.Drawing.Point(439, 161)
        Me.numSuryoBF3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoBF3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoBF3.Multiline = True
        Me.numSuryoBF3.Name = "numSuryoBF3"
        Me.numSuryoBF3.ReadOnly = True
        Me.numSuryoBF3.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoBF3.TabIndex = 61
        Me.numSuryoBF3.TabStop = False
        Me.numSuryoBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeD3
        '
        Me.numFreeD3.DecimalPlace = 2
        Me.numFreeD3.FormatText = "#,###.##"
        Me.numFreeD3.HighlightText = True
        Me.numFreeD3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeD3.Location = New System.Drawing.Point(368, 161)
        Me.numFreeD3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeD3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeD3.Multiline = True
        Me.numFreeD3.Name = "numFreeD3"
        Me.numFreeD3.ReadOnly = True
        Me.numFreeD3.Size = New System.Drawing.Size(71, 20)
        Me.numFreeD3.TabIndex = 59
        Me.numFreeD3.TabStop = False
        Me.numFreeD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF2
        '
        Me.numSuryoBF2.DecimalPlace = 2
        Me.numSuryoBF2.FormatText = "#,###.##"
        Me.numSuryoBF2.HighlightText = True
        Me.numSuryoBF2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF2.Location = New System.Drawing.Point(439, 119)
        Me.numSuryoBF2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoBF2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoBF2.Multiline = True
        Me.numSuryoBF2.Name = "numSuryoBF2"
        Me.numSuryoBF2.ReadOnly = True
        Me.numSuryoBF2.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoBF2.TabIndex = 44
        Me.numSuryoBF2.TabStop = False
        Me.numSuryoBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeD2
        '
        Me.numFreeD2.DecimalPlace = 2
        Me.numFreeD2.FormatText = "#,###.##"
        Me.numFreeD2.HighlightText = True
        Me.numFreeD2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeD2.Location = New System.Drawing.Point(368, 119)
        Me.numFreeD2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeD2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeD2.Multiline = True
        Me.numFreeD2.Name = "numFreeD2"
        Me.numFreeD2.ReadOnly = True
        Me.numFreeD2.Size = New System.Drawing.Size(71, 20)
        Me.numFreeD2.TabIndex = 42
        Me.numFreeD2.TabStop = False
        Me.numFreeD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF1
        '
        Me.numSuryoBF1.DecimalPlace = 2
        Me.numSuryoBF1.FormatText = "#,###.##"
        Me.numSuryoBF1.HighlightText = True
        Me.numSuryoBF1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoBF1.Location = New System.Drawing.Point(439, 77)
        Me.numSuryoBF1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoBF1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryoBF1.Multiline = True
        Me.numSuryoBF1.Name = "numSuryoBF1"
        Me.numSuryoBF1.ReadOnly = True
        Me.numSuryoBF1.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoBF1.TabIndex = 27
        Me.numSuryoBF1.TabStop = False
        Me.numSuryoBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numFreeD1
        '
        Me.numFreeD1.DecimalPlace = 2
        Me.numFreeD1.FormatText = "#,###.##"
        Me.numFreeD1.HighlightText = True
        Me.numFreeD1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numFreeD1.Location = New System.Drawing.Point(368, 77)
        Me.numFreeD1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numFreeD1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFreeD1.Multiline = True
        Me.numFreeD1.Name = "numFreeD1"
        Me.numFreeD1.ReadOnly = True
        Me.numFreeD1.Size = New System.Drawing.Size(71, 20)
        Me.numFreeD1.TabIndex = 25
        Me.numFreeD1.TabStop = False
        Me.numFreeD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFreeD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu6
        '
        Me.numIrisu6.DecimalPlace = 2
        Me.numIrisu6.FormatText = "#,###.##"
        Me.numIrisu6.HighlightText = True
        Me.numIrisu6.Location = New System.Drawing.Point(289, 267)
        Me.numIrisu6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu6.Multiline = True
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.ReadOnly = True
        Me.numIrisu6.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu6.TabIndex = 106
        Me.numIrisu6.TabStop = False
        Me.numIrisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu5
        '
        Me.numIrisu5.DecimalPlace = 2
        Me.numIrisu5.FormatText = "#,###.##"
        Me.numIrisu5.HighlightText = True
        Me.numIrisu5.Location = New System.Drawing.Point(289, 225)
        Me.numIrisu5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu5.Multiline = True
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.ReadOnly = True
        Me.numIrisu5.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu5.TabIndex = 89
        Me.numIrisu5.TabStop = False
        Me.numIrisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu4
        '
        Me.numIrisu4.DecimalPlace = 2
        Me.numIrisu4.FormatText = "#,###.##"
        Me.numIrisu4.HighlightText = True
        Me.numIrisu4.Location = New System.Drawing.Point(289, 183)
        Me.numIrisu4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu4.Multiline = True
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.ReadOnly = True
        Me.numIrisu4.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu4.TabIndex = 72
        Me.numIrisu4.TabStop = False
        Me.numIrisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu3
        '
        Me.numIrisu3.DecimalPlace = 2
        Me.numIrisu3.FormatText = "#,###.##"
        Me.numIrisu3.HighlightText = True
        Me.numIrisu3.Location = New System.Drawing.Point(289, 141)
        Me.numIrisu3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu3.Multiline = True
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.ReadOnly = True
        Me.numIrisu3.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu3.TabIndex = 55
        Me.numIrisu3.TabStop = False
        Me.numIrisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu2
        '
        Me.numIrisu2.DecimalPlace = 2
        Me.numIrisu2.FormatText = "#,###.##"
        Me.numIrisu2.HighlightText = True
        Me.numIrisu2.Location = New System.Drawing.Point(289, 99)
        Me.numIrisu2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu2.Multiline = True
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.ReadOnly = True
        Me.numIrisu2.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu2.TabIndex = 38
        Me.numIrisu2.TabStop = False
        Me.numIrisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu1
        '
        Me.numIrisu1.DecimalPlace = 2
        Me.numIrisu1.FormatText = "#,###.##"
        Me.numIrisu1.HighlightText = True
        Me.numIrisu1.Location = New System.Drawing.Point(289, 57)
        Me.numIrisu1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numIrisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu1.Multiline = True
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.ReadOnly = True
        Me.numIrisu1.Size = New System.Drawing.Size(60, 20)
        Me.numIrisu1.TabIndex = 21
        Me.numIrisu1.TabStop = False
        Me.numIrisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoSum
        '
        Me.numSuryoSum.DecimalPlace = 2
        Me.numSuryoSum.FormatText = "#,##0.###"
        Me.numSuryoSum.HighlightText = True
        Me.numSuryoSum.Location = New System.Drawing.Point(232, 312)
        Me.numSuryoSum.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryoSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoSum.Name = "numSuryoSum"
        Me.numSuryoSum.ReadOnly = True
        Me.numSuryoSum.Size = New System.Drawing.Size(80, 19)
        Me.numSuryoSum.TabIndex = 121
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
        Me.numGenkinSum.Location = New System.Drawing.Point(448, 312)
        Me.numGenkinSum.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGenkinSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkinSum.Name = "numGenkinSum"
        Me.numGenkinSum.ReadOnly = True
        Me.numGenkinSum.Size = New System.Drawing.Size(80, 19)
        Me.numGenkinSum.TabIndex = 123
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
        Me.numBaikinSum.TabIndex = 125
        Me.numBaikinSum.TabStop = False
        Me.numBaikinSum.Text = "0"
        Me.numBaikinSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikinSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblSuryoSum
        '
        Me.lblSuryoSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSuryoSum.Location = New System.Drawing.Point(112, 312)
        Me.lblSuryoSum.Name = "lblSuryoSum"
        Me.lblSuryoSum.Size = New System.Drawing.Size(120, 19)
        Me.lblSuryoSum.TabIndex = 120
        Me.lblSuryoSum.Text = "数量合計"
        Me.lblSuryoSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGenkinSum
        '
        Me.lblGenkinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkinSum.Location = New System.Drawing.Point(320, 312)
        Me.lblGenkinSum.Name = "lblGenkinSum"
        Me.lblGenkinSum.Size = New System.Drawing.Size(128, 19)
        Me.lblGenkinSum.TabIndex = 122
        Me.lblGenkinSum.Text = "原価金額合計"
        Me.lblGenkinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBaikinSum
        '
        Me.lblBaikinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBaikinSum.Location = New System.Drawing.Point(536, 312)
        Me.lblBaikinSum.Name = "lblBaikinSum"
        Me.lblBaikinSum.Size = New System.Drawing.Size(120, 19)
        Me.lblBaikinSum.TabIndex = 124
        Me.lblBaikinSum.Text = "売価金額合計"
        Me.lblBaikinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numBaikin5
        '
        Me.numBaikin5.DecimalPlace = 0
        Me.numBaikin5.FormatText = "#,###.##"
        Me.numBaikin5.HighlightText = True
        Me.numBaikin5.Location = New System.Drawing.Point(581, 245)
        Me.numBaikin5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin5.Multiline = True
        Me.numBaikin5.Name = "numBaikin5"
        Me.numBaikin5.ReadOnly = True
        Me.numBaikin5.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin5.TabIndex = 99
        Me.numBaikin5.TabStop = False
        Me.numBaikin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin5
        '
        Me.numGenkin5.DecimalPlace = 0
        Me.numGenkin5.FormatText = "#,###.##"
        Me.numGenkin5.HighlightText = True
        Me.numGenkin5.Location = New System.Drawing.Point(510, 245)
        Me.numGenkin5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin5.Multiline = True
        Me.numGenkin5.Name = "numGenkin5"
        Me.numGenkin5.ReadOnly = True
        Me.numGenkin5.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin5.TabIndex = 97
        Me.numGenkin5.TabStop = False
        Me.numGenkin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan5
        '
        Me.numBaitan5.DecimalPlace = 2
        Me.numBaitan5.FormatText = "#,###.##"
        Me.numBaitan5.HighlightText = True
        Me.numBaitan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan5.Location = New System.Drawing.Point(581, 225)
        Me.numBaitan5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan5.Multiline = True
        Me.numBaitan5.Name = "numBaitan5"
        Me.numBaitan5.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan5.TabIndex = 98
        Me.numBaitan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan5
        '
        Me.numGentan5.DecimalPlace = 2
        Me.numGentan5.FormatText = "#,###.##"
        Me.numGentan5.HighlightText = True
        Me.numGentan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan5.Location = New System.Drawing.Point(510, 225)
        Me.numGentan5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan5.Multiline = True
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.Size = New System.Drawing.Size(71, 20)
        Me.numGentan5.TabIndex = 96
        Me.numGentan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo5
        '
        Me.numSuryo5.DecimalPlace = 2
        Me.numSuryo5.FormatText = "#,###.##"
        Me.numSuryo5.HighlightText = True
        Me.numSuryo5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo5.Location = New System.Drawing.Point(439, 225)
        Me.numSuryo5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo5.Multiline = True
        Me.numSuryo5.Name = "numSuryo5"
        Me.numSuryo5.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo5.TabIndex = 94
        Me.numSuryo5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu5
        '
        Me.numTanisu5.DecimalPlace = 2
        Me.numTanisu5.FormatText = "#,###.##"
        Me.numTanisu5.HighlightText = True
        Me.numTanisu5.Location = New System.Drawing.Point(368, 225)
        Me.numTanisu5.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu5.Multiline = True
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.ReadOnly = True
        Me.numTanisu5.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu5.TabIndex = 92
        Me.numTanisu5.TabStop = False
        Me.numTanisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine5
        '
        Me.txtLine5.AllowLower = False
        Me.txtLine5.AllowNumber = False
        Me.txtLine5.AllowUpper = False
        Me.txtLine5.HankakuOnly = False
        Me.txtLine5.HighlightText = True
        Me.txtLine5.Location = New System.Drawing.Point(349, 225)
        Me.txtLine5.MaxLength = 2
        Me.txtLine5.Multiline = True
        Me.txtLine5.Name = "txtLine5"
        Me.txtLine5.ReadOnly = True
        Me.txtLine5.Size = New System.Drawing.Size(19, 40)
        Me.txtLine5.TabIndex = 91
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
        Me.txtFreeC5.HankakuOnly = False
        Me.txtFreeC5.HighlightText = True
        Me.txtFreeC5.Location = New System.Drawing.Point(198, 245)
        Me.txtFreeC5.MaxLength = 100
        Me.txtFreeC5.Name = "txtFreeC5"
        Me.txtFreeC5.ReadOnly = True
        Me.txtFreeC5.Size = New System.Drawing.Size(91, 19)
        Me.txtFreeC5.TabIndex = 88
        Me.txtFreeC5.TabStop = False
        Me.txtFreeC5.ZenkakuOnly = False
        '
        'txtFreeB5
        '
        Me.txtFreeB5.AllowLower = False
        Me.txtFreeB5.AllowNumber = False
        Me.txtFreeB5.AllowUpper = False
        Me.txtFreeB5.HankakuOnly = False
        Me.txtFreeB5.HighlightText = True
        Me.txtFreeB5.Location = New System.Drawing.Point(107, 245)
        Me.txtFreeB5.MaxLength = 100
        Me.txtFreeB5.Multiline = True
        Me.txtFreeB5.Name = "txtFreeB5"
        Me.txtFreeB5.ReadOnly = True
        Me.txtFreeB5.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB5.TabIndex = 87
        Me.txtFreeB5.TabStop = False
        Me.txtFreeB5.ZenkakuOnly = False
        '
        'txtTani5
        '
        Me.txtTani5.AllowLower = False
        Me.txtTani5.AllowNumber = False
        Me.txtTani5.AllowUpper = False
        Me.txtTani5.HankakuOnly = False
        Me.txtTani5.HighlightText = True
        Me.txtTani5.Location = New System.Drawing.Point(289, 245)
        Me.txtTani5.MaxLength = 10
        Me.txtTani5.Multiline = True
        Me.txtTani5.Name = "txtTani5"
        Me.txtTani5.ReadOnly = True
        Me.txtTani5.Size = New System.Drawing.Size(60, 20)
        Me.txtTani5.TabIndex = 90
        Me.txtTani5.TabStop = False
        Me.txtTani5.ZenkakuOnly = False
        '
        'txtFreeA5
        '
        Me.txtFreeA5.AllowLower = False
        Me.txtFreeA5.AllowNumber = False
        Me.txtFreeA5.AllowUpper = False
        Me.txtFreeA5.HankakuOnly = False
        Me.txtFreeA5.HighlightText = True
        Me.txtFreeA5.Location = New System.Drawing.Point(15, 245)
        Me.txtFreeA5.MaxLength = 100
        Me.txtFreeA5.Multiline = True
        Me.txtFreeA5.Name = "txtFreeA5"
        Me.txtFreeA5.ReadOnly = True
        Me.txtFreeA5.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA5.TabIndex = 86
        Me.txtFreeA5.TabStop = False
        Me.txtFreeA5.ZenkakuOnly = False
        '
        'numBaikin6
        '
        Me.numBaikin6.DecimalPlace = 0
        Me.numBaikin6.FormatText = "#,###.##"
        Me.numBaikin6.HighlightText = True
        Me.numBaikin6.Location = New System.Drawing.Point(581, 287)
        Me.numBaikin6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin6.Multiline = True
        Me.numBaikin6.Name = "numBaikin6"
        Me.numBaikin6.ReadOnly = True
        Me.numBaikin6.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin6.TabIndex = 116
        Me.numBaikin6.TabStop = False
        Me.numBaikin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin6
        '
        Me.numGenkin6.DecimalPlace = 0
        Me.numGenkin6.FormatText = "#,###.##"
        Me.numGenkin6.HighlightText = True
        Me.numGenkin6.Location = New System.Drawing.Point(510, 287)
        Me.numGenkin6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin6.Multiline = True
        Me.numGenkin6.Name = "numGenkin6"
        Me.numGenkin6.ReadOnly = True
        Me.numGenkin6.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin6.TabIndex = 114
        Me.numGenkin6.TabStop = False
        Me.numGenkin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan6
        '
        Me.numBaitan6.DecimalPlace = 2
        Me.numBaitan6.FormatText = "#,###.##"
        Me.numBaitan6.HighlightText = True
        Me.numBaitan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan6.Location = New System.Drawing.Point(581, 267)
        Me.numBaitan6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan6.Multiline = True
        Me.numBaitan6.Name = "numBaitan6"
        Me.numBaitan6.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan6.TabIndex = 115
        Me.numBaitan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan6
        '
        Me.numGentan6.DecimalPlace = 2
        Me.numGentan6.FormatText = "#,###.##"
        Me.numGentan6.HighlightText = True
        Me.numGentan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan6.Location = New System.Drawing.Point(510, 267)
        Me.numGentan6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan6.Multiline = True
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.Size = New System.Drawing.Size(71, 20)
        Me.numGentan6.TabIndex = 113
        Me.numGentan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo6
        '
        Me.numSuryo6.DecimalPlace = 2
        Me.numSuryo6.FormatText = "#,###.##"
        Me.numSuryo6.HighlightText = True
        Me.numSuryo6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo6.Location = New System.Drawing.Point(439, 267)
        Me.numSuryo6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo6.Multiline = True
        Me.numSuryo6.Name = "numSuryo6"
        Me.numSuryo6.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo6.TabIndex = 111
        Me.numSuryo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.DecimalPlace = 2
        Me.numTanisu6.FormatText = "#,###.##"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(368, 267)
        Me.numTanisu6.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu6.Multiline = True
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.ReadOnly = True
        Me.numTanisu6.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu6.TabIndex = 109
        Me.numTanisu6.TabStop = False
        Me.numTanisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine6
        '
        Me.txtLine6.AllowLower = False
        Me.txtLine6.AllowNumber = False
        Me.txtLine6.AllowUpper = False
        Me.txtLine6.HankakuOnly = False
        Me.txtLine6.HighlightText = True
        Me.txtLine6.Location = New System.Drawing.Point(349, 267)
        Me.txtLine6.MaxLength = 2
        Me.txtLine6.Multiline = True
        Me.txtLine6.Name = "txtLine6"
        Me.txtLine6.ReadOnly = True
        Me.txtLine6.Size = New System.Drawing.Size(19, 40)
        Me.txtLine6.TabIndex = 108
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
        Me.txtFreeC6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFreeC6.HankakuOnly = False
        Me.txtFreeC6.HighlightText = True
        Me.txtFreeC6.Location = New System.Drawing.Point(198, 287)
        Me.txtFreeC6.MaxLength = 100
        Me.txtFreeC6.Name = "txtFreeC6"
        Me.txtFreeC6.ReadOnly = True
        Me.txtFreeC6.Size = New System.Drawing.Size(91, 19)
        Me.txtFreeC6.TabIndex = 105
        Me.txtFreeC6.TabStop = False
        Me.txtFreeC6.ZenkakuOnly = False
        '
        'txtFreeB6
        '
        Me.txtFreeB6.AllowLower = False
        Me.txtFreeB6.AllowNumber = False
        Me.txtFreeB6.AllowUpper = False
        Me.txtFreeB6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFreeB6.HankakuOnly = False
        Me.txtFreeB6.HighlightText = True
        Me.txtFreeB6.Location = New System.Drawing.Point(107, 287)
        Me.txtFreeB6.MaxLength = 100
        Me.txtFreeB6.Multiline = True
        Me.txtFreeB6.Name = "txtFreeB6"
        Me.txtFreeB6.ReadOnly = True
        Me.txtFreeB6.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB6.TabIndex = 104
        Me.txtFreeB6.TabStop = False
        Me.txtFreeB6.ZenkakuOnly = False
        '
        'txtTani6
        '
        Me.txtTani6.AllowLower = False
        Me.txtTani6.AllowNumber = False
        Me.txtTani6.AllowUpper = False
        Me.txtTani6.HankakuOnly = False
        Me.txtTani6.HighlightText = True
        Me.txtTani6.Location = New System.Drawing.Point(289, 287)
        Me.txtTani6.MaxLength = 10
        Me.txtTani6.Multiline = True
        Me.txtTani6.Name = "txtTani6"
        Me.txtTani6.ReadOnly = True
        Me.txtTani6.Size = New System.Drawing.Size(60, 20)
        Me.txtTani6.TabIndex = 107
        Me.txtTani6.TabStop = False
        Me.txtTani6.ZenkakuOnly = False
        '
        'txtFreeA6
        '
        Me.txtFreeA6.AllowLower = False
        Me.txtFreeA6.AllowNumber = False
        Me.txtFreeA6.AllowUpper = False
        Me.txtFreeA6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFreeA6.HankakuOnly = False
        Me.txtFreeA6.HighlightText = True
        Me.txtFreeA6.Location = New System.Drawing.Point(15, 287)
        Me.txtFreeA6.MaxLength = 100
        Me.txtFreeA6.Multiline = True
        Me.txtFreeA6.Name = "txtFreeA6"
        Me.txtFreeA6.ReadOnly = True
        Me.txtFreeA6.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA6.TabIndex = 103
        Me.txtFreeA6.TabStop = False
        Me.txtFreeA6.ZenkakuOnly = False
        '
        'numBaikin4
        '
        Me.numBaikin4.DecimalPlace = 0
        Me.numBaikin4.FormatText = "#,###.##"
        Me.numBaikin4.HighlightText = True
        Me.numBaikin4.Location = New System.Drawing.Point(581, 203)
        Me.numBaikin4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin4.Multiline = True
        Me.numBaikin4.Name = "numBaikin4"
        Me.numBaikin4.ReadOnly = True
        Me.numBaikin4.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin4.TabIndex = 82
        Me.numBaikin4.TabStop = False
        Me.numBaikin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin4
        '
        Me.numGenkin4.DecimalPlace = 0
        Me.numGenkin4.FormatText = "#,###.##"
        Me.numGenkin4.HighlightText = True
        Me.numGenkin4.Location = New System.Drawing.Point(510, 203)
        Me.numGenkin4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin4.Multiline = True
        Me.numGenkin4.Name = "numGenkin4"
        Me.numGenkin4.ReadOnly = True
        Me.numGenkin4.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin4.TabIndex = 80
        Me.numGenkin4.TabStop = False
        Me.numGenkin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan4
        '
        Me.numBaitan4.DecimalPlace = 2
        Me.numBaitan4.FormatText = "#,###.##"
        Me.numBaitan4.HighlightText = True
        Me.numBaitan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan4.Location = New System.Drawing.Point(581, 183)
        Me.numBaitan4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan4.Multiline = True
        Me.numBaitan4.Name = "numBaitan4"
        Me.numBaitan4.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan4.TabIndex = 81
        Me.numBaitan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan4
        '
        Me.numGentan4.DecimalPlace = 2
        Me.numGentan4.FormatText = "#,###.##"
        Me.numGentan4.HighlightText = True
        Me.numGentan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan4.Location = New System.Drawing.Point(510, 183)
        Me.numGentan4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan4.Multiline = True
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.Size = New System.Drawing.Size(71, 20)
        Me.numGentan4.TabIndex = 79
        Me.numGentan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo4
        '
        Me.numSuryo4.DecimalPlace = 2
        Me.numSuryo4.FormatText = "#,###.##"
        Me.numSuryo4.HighlightText = True
        Me.numSuryo4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo4.Location = New System.Drawing.Point(439, 183)
        Me.numSuryo4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo4.Multiline = True
        Me.numSuryo4.Name = "numSuryo4"
        Me.numSuryo4.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo4.TabIndex = 77
        Me.numSuryo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.DecimalPlace = 2
        Me.numTanisu4.FormatText = "#,###.##"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(368, 183)
        Me.numTanisu4.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu4.Multiline = True
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.ReadOnly = True
        Me.numTanisu4.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu4.TabIndex = 75
        Me.numTanisu4.TabStop = False
        Me.numTanisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine4
        '
        Me.txtLine4.AllowLower = False
        Me.txtLine4.AllowNumber = False
        Me.txtLine4.AllowUpper = False
        Me.txtLine4.HankakuOnly = False
        Me.txtLine4.HighlightText = True
        Me.txtLine4.Location = New System.Drawing.Point(349, 183)
        Me.txtLine4.MaxLength = 2
        Me.txtLine4.Multiline = True
        Me.txtLine4.Name = "txtLine4"
        Me.txtLine4.ReadOnly = True
        Me.txtLine4.Size = New System.Drawing.Size(19, 40)
        Me.txtLine4.TabIndex = 74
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
        Me.txtFreeC4.HankakuOnly = False
        Me.txtFreeC4.HighlightText = True
        Me.txtFreeC4.Location = New System.Drawing.Point(198, 203)
        Me.txtFreeC4.MaxLength = 100
        Me.txtFreeC4.Name = "txtFreeC4"
        Me.txtFreeC4.ReadOnly = True
        Me.txtFreeC4.Size = New System.Drawing.Size(91, 19)
        Me.txtFreeC4.TabIndex = 71
        Me.txtFreeC4.TabStop = False
        Me.txtFreeC4.ZenkakuOnly = False
        '
        'txtFreeB4
        '
        Me.txtFreeB4.AllowLower = False
        Me.txtFreeB4.AllowNumber = False
        Me.txtFreeB4.AllowUpper = False
        Me.txtFreeB4.HankakuOnly = False
        Me.txtFreeB4.HighlightText = True
        Me.txtFreeB4.Location = New System.Drawing.Point(107, 203)
        Me.txtFreeB4.MaxLength = 100
        Me.txtFreeB4.Multiline = True
        Me.txtFreeB4.Name = "txtFreeB4"
        Me.txtFreeB4.ReadOnly = True
        Me.txtFreeB4.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB4.TabIndex = 70
        Me.txtFreeB4.TabStop = False
        Me.txtFreeB4.ZenkakuOnly = False
        '
        'txtTani4
        '
        Me.txtTani4.AllowLower = False
        Me.txtTani4.AllowNumber = False
        Me.txtTani4.AllowUpper = False
        Me.txtTani4.HankakuOnly = False
        Me.txtTani4.HighlightText = True
        Me.txtTani4.Location = New System.Drawing.Point(289, 203)
        Me.txtTani4.MaxLength = 10
        Me.txtTani4.Multiline = True
        Me.txtTani4.Name = "txtTani4"
        Me.txtTani4.ReadOnly = True
        Me.txtTani4.Size = New System.Drawing.Size(60, 20)
        Me.txtTani4.TabIndex = 73
        Me.txtTani4.TabStop = False
        Me.txtTani4.ZenkakuOnly = False
        '
        'txtFreeA4
        '
        Me.txtFreeA4.AllowLower = False
        Me.txtFreeA4.AllowNumber = False
        Me.txtFreeA4.AllowUpper = False
        Me.txtFreeA4.HankakuOnly = False
        Me.txtFreeA4.HighlightText = True
        Me.txtFreeA4.Location = New System.Drawing.Point(15, 203)
        Me.txtFreeA4.MaxLength = 100
        Me.txtFreeA4.Multiline = True
        Me.txtFreeA4.Name = "txtFreeA4"
        Me.txtFreeA4.ReadOnly = True
        Me.txtFreeA4.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA4.TabIndex = 69
        Me.txtFreeA4.TabStop = False
        Me.txtFreeA4.ZenkakuOnly = False
        '
        'numBaikin3
        '
        Me.numBaikin3.DecimalPlace = 0
        Me.numBaikin3.FormatText = "#,###.##"
        Me.numBaikin3.HighlightText = True
        Me.numBaikin3.Location = New System.Drawing.Point(581, 161)
        Me.numBaikin3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin3.Multiline = True
        Me.numBaikin3.Name = "numBaikin3"
        Me.numBaikin3.ReadOnly = True
        Me.numBaikin3.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin3.TabIndex = 65
        Me.numBaikin3.TabStop = False
        Me.numBaikin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin3
        '
        Me.numGenkin3.DecimalPlace = 0
        Me.numGenkin3.FormatText = "#,###.##"
        Me.numGenkin3.HighlightText = True
        Me.numGenkin3.Location = New System.Drawing.Point(510, 161)
        Me.numGenkin3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin3.Multiline = True
        Me.numGenkin3.Name = "numGenkin3"
        Me.numGenkin3.ReadOnly = True
        Me.numGenkin3.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin3.TabIndex = 63
        Me.numGenkin3.TabStop = False
        Me.numGenkin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan3
        '
        Me.numBaitan3.DecimalPlace = 2
        Me.numBaitan3.FormatText = "#,###.##"
        Me.numBaitan3.HighlightText = True
        Me.numBaitan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan3.Location = New System.Drawing.Point(581, 141)
        Me.numBaitan3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan3.Multiline = True
        Me.numBaitan3.Name = "numBaitan3"
        Me.numBaitan3.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan3.TabIndex = 64
        Me.numBaitan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan3
        '
        Me.numGentan3.DecimalPlace = 2
        Me.numGentan3.FormatText = "#,###.##"
        Me.numGentan3.HighlightText = True
        Me.numGentan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan3.Location = New System.Drawing.Point(510, 141)
        Me.numGentan3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan3.Multiline = True
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.Size = New System.Drawing.Size(71, 20)
        Me.numGentan3.TabIndex = 62
        Me.numGentan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo3
        '
        Me.numSuryo3.DecimalPlace = 2
        Me.numSuryo3.FormatText = "#,###.##"
        Me.numSuryo3.HighlightText = True
        Me.numSuryo3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo3.Location = New System.Drawing.Point(439, 141)
        Me.numSuryo3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo3.Multiline = True
        Me.numSuryo3.Name = "numSuryo3"
        Me.numSuryo3.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo3.TabIndex = 60
        Me.numSuryo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.DecimalPlace = 2
        Me.numTanisu3.FormatText = "#,###.##"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(368, 141)
        Me.numTanisu3.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu3.Multiline = True
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.ReadOnly = True
        Me.numTanisu3.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu3.TabIndex = 58
        Me.numTanisu3.TabStop = False
        Me.numTanisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine3
        '
        Me.txtLine3.AllowLower = False
        Me.txtLine3.AllowNumber = False
        Me.txtLine3.AllowUpper = False
        Me.txtLine3.HankakuOnly = False
        Me.txtLine3.HighlightText = True
        Me.txtLine3.Location = New System.Drawing.Point(349, 141)
        Me.txtLine3.MaxLength = 2
        Me.txtLine3.Multiline = True
        Me.txtLine3.Name = "txtLine3"
        Me.txtLine3.ReadOnly = True
        Me.txtLine3.Size = New System.Drawing.Size(19, 40)
        Me.txtLine3.TabIndex = 57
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
        Me.txtFreeC3.HankakuOnly = False
        Me.txtFreeC3.HighlightText = True
        Me.txtFreeC3.Location = New System.Drawing.Point(198, 161)
        Me.txtFreeC3.MaxLength = 100
        Me.txtFreeC3.Name = "txtFreeC3"
        Me.txtFreeC3.ReadOnly = True
        Me.txtFreeC3.Size = New System.Drawing.Size(91, 19)
        Me.txtFreeC3.TabIndex = 54
        Me.txtFreeC3.TabStop = False
        Me.txtFreeC3.ZenkakuOnly = False
        '
        'txtFreeB3
        '
        Me.txtFreeB3.AllowLower = False
        Me.txtFreeB3.AllowNumber = False
        Me.txtFreeB3.AllowUpper = False
        Me.txtFreeB3.HankakuOnly = False
        Me.txtFreeB3.HighlightText = True
        Me.txtFreeB3.Location = New System.Drawing.Point(107, 161)
        Me.txtFreeB3.MaxLength = 100
        Me.txtFreeB3.Multiline = True
        Me.txtFreeB3.Name = "txtFreeB3"
        Me.txtFreeB3.ReadOnly = True
        Me.txtFreeB3.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB3.TabIndex = 53
        Me.txtFreeB3.TabStop = False
        Me.txtFreeB3.ZenkakuOnly = False
        '
        'txtTani3
        '
        Me.txtTani3.AllowLower = False
        Me.txtTani3.AllowNumber = False
        Me.txtTani3.AllowUpper = False
        Me.txtTani3.HankakuOnly = False
        Me.txtTani3.HighlightText = True
        Me.txtTani3.Location = New System.Drawing.Point(289, 161)
        Me.txtTani3.MaxLength = 10
        Me.txtTani3.Multiline = True
        Me.txtTani3.Name = "txtTani3"
        Me.txtTani3.ReadOnly = True
        Me.txtTani3.Size = New System.Drawing.Size(60, 20)
        Me.txtTani3.TabIndex = 56
        Me.txtTani3.TabStop = False
        Me.txtTani3.ZenkakuOnly = False
        '
        'txtFreeA3
        '
        Me.txtFreeA3.AllowLower = False
        Me.txtFreeA3.AllowNumber = False
        Me.txtFreeA3.AllowUpper = False
        Me.txtFreeA3.HankakuOnly = False
        Me.txtFreeA3.HighlightText = True
        Me.txtFreeA3.Location = New System.Drawing.Point(15, 161)
        Me.txtFreeA3.MaxLength = 100
        Me.txtFreeA3.Multiline = True
        Me.txtFreeA3.Name = "txtFreeA3"
        Me.txtFreeA3.ReadOnly = True
        Me.txtFreeA3.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA3.TabIndex = 52
        Me.txtFreeA3.TabStop = False
        Me.txtFreeA3.ZenkakuOnly = False
        '
        'numBaikin2
        '
        Me.numBaikin2.DecimalPlace = 0
        Me.numBaikin2.FormatText = "#,###.##"
        Me.numBaikin2.HighlightText = True
        Me.numBaikin2.Location = New System.Drawing.Point(581, 119)
        Me.numBaikin2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin2.Multiline = True
        Me.numBaikin2.Name = "numBaikin2"
        Me.numBaikin2.ReadOnly = True
        Me.numBaikin2.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin2.TabIndex = 48
        Me.numBaikin2.TabStop = False
        Me.numBaikin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin2
        '
        Me.numGenkin2.DecimalPlace = 0
        Me.numGenkin2.FormatText = "#,###.##"
        Me.numGenkin2.HighlightText = True
        Me.numGenkin2.Location = New System.Drawing.Point(510, 119)
        Me.numGenkin2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin2.Multiline = True
        Me.numGenkin2.Name = "numGenkin2"
        Me.numGenkin2.ReadOnly = True
        Me.numGenkin2.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin2.TabIndex = 46
        Me.numGenkin2.TabStop = False
        Me.numGenkin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan2
        '
        Me.numBaitan2.DecimalPlace = 2
        Me.numBaitan2.FormatText = "#,###.##"
        Me.numBaitan2.HighlightText = True
        Me.numBaitan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan2.Location = New System.Drawing.Point(581, 99)
        Me.numBaitan2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan2.Multiline = True
        Me.numBaitan2.Name = "numBaitan2"
        Me.numBaitan2.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan2.TabIndex = 47
        Me.numBaitan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan2
        '
        Me.numGentan2.DecimalPlace = 2
        Me.numGentan2.FormatText = "#,###.##"
        Me.numGentan2.HighlightText = True
        Me.numGentan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan2.Location = New System.Drawing.Point(510, 99)
        Me.numGentan2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan2.Multiline = True
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.Size = New System.Drawing.Size(71, 20)
        Me.numGentan2.TabIndex = 45
        Me.numGentan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryo2
        '
        Me.numSuryo2.DecimalPlace = 2
        Me.numSuryo2.FormatText = "#,###.##"
        Me.numSuryo2.HighlightText = True
        Me.numSuryo2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryo2.Location = New System.Drawing.Point(439, 99)
        Me.numSuryo2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSuryo2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numSuryo2.Multiline = True
        Me.numSuryo2.Name = "numSuryo2"
        Me.numSuryo2.Size = New System.Drawing.Size(71, 20)
        Me.numSuryo2.TabIndex = 43
        Me.numSuryo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryo2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.DecimalPlace = 2
        Me.numTanisu2.FormatText = "#,###.##"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(368, 99)
        Me.numTanisu2.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu2.Multiline = True
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.ReadOnly = True
        Me.numTanisu2.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu2.TabIndex = 41
        Me.numTanisu2.TabStop = False
        Me.numTanisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine2
        '
        Me.txtLine2.AllowLower = False
        Me.txtLine2.AllowNumber = False
        Me.txtLine2.AllowUpper = False
        Me.txtLine2.HankakuOnly = False
        Me.txtLine2.HighlightText = True
        Me.txtLine2.Location = New System.Drawing.Point(349, 99)
        Me.txtLine2.MaxLength = 2
        Me.txtLine2.Multiline = True
        Me.txtLine2.Name = "txtLine2"
        Me.txtLine2.ReadOnly = True
        Me.txtLine2.Size = New System.Drawing.Size(19, 40)
        Me.txtLine2.TabIndex = 40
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
        Me.txtFreeC2.HankakuOnly = False
        Me.txtFreeC2.HighlightText = True
        Me.txtFreeC2.Location = New System.Drawing.Point(198, 119)
        Me.txtFreeC2.MaxLength = 100
        Me.txtFreeC2.Name = "txtFreeC2"
        Me.txtFreeC2.ReadOnly = True
        Me.txtFreeC2.Size = New System.Drawing.Size(91, 19)
        Me.txtFreeC2.TabIndex = 37
        Me.txtFreeC2.TabStop = False
        Me.txtFreeC2.ZenkakuOnly = False
        '
        'txtFreeB2
        '
        Me.txtFreeB2.AllowLower = False
        Me.txtFreeB2.AllowNumber = False
        Me.txtFreeB2.AllowUpper = False
        Me.txtFreeB2.HankakuOnly = False
        Me.txtFreeB2.HighlightText = True
        Me.txtFreeB2.Location = New System.Drawing.Point(107, 119)
        Me.txtFreeB2.MaxLength = 100
        Me.txtFreeB2.Multiline = True
        Me.txtFreeB2.Name = "txtFreeB2"
        Me.txtFreeB2.ReadOnly = True
        Me.txtFreeB2.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB2.TabIndex = 36
        Me.txtFreeB2.TabStop = False
        Me.txtFreeB2.ZenkakuOnly = False
        '
        'txtTani2
        '
        Me.txtTani2.AllowLower = False
        Me.txtTani2.AllowNumber = False
        Me.txtTani2.AllowUpper = False
        Me.txtTani2.HankakuOnly = False
        Me.txtTani2.HighlightText = True
        Me.txtTani2.Location = New System.Drawing.Point(289, 119)
        Me.txtTani2.MaxLength = 10
        Me.txtTani2.Multiline = True
        Me.txtTani2.Name = "txtTani2"
        Me.txtTani2.ReadOnly = True
        Me.txtTani2.Size = New System.Drawing.Size(60, 20)
        Me.txtTani2.TabIndex = 39
        Me.txtTani2.TabStop = False
        Me.txtTani2.ZenkakuOnly = False
        '
        'txtFreeA2
        '
        Me.txtFreeA2.AllowLower = False
        Me.txtFreeA2.AllowNumber = False
        Me.txtFreeA2.AllowUpper = False
        Me.txtFreeA2.HankakuOnly = False
        Me.txtFreeA2.HighlightText = True
        Me.txtFreeA2.Location = New System.Drawing.Point(15, 119)
        Me.txtFreeA2.MaxLength = 100
        Me.txtFreeA2.Multiline = True
        Me.txtFreeA2.Name = "txtFreeA2"
        Me.txtFreeA2.ReadOnly = True
        Me.txtFreeA2.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA2.TabIndex = 35
        Me.txtFreeA2.TabStop = False
        Me.txtFreeA2.ZenkakuOnly = False
        '
        'numBaikin1
        '
        Me.numBaikin1.DecimalPlace = 0
        Me.numBaikin1.FormatText = "#,###.##"
        Me.numBaikin1.HighlightText = True
        Me.numBaikin1.Location = New System.Drawing.Point(581, 77)
        Me.numBaikin1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaikin1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaikin1.Multiline = True
        Me.numBaikin1.Name = "numBaikin1"
        Me.numBaikin1.ReadOnly = True
        Me.numBaikin1.Size = New System.Drawing.Size(71, 20)
        Me.numBaikin1.TabIndex = 31
        Me.numBaikin1.TabStop = False
        Me.numBaikin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkin1
        '
        Me.numGenkin1.DecimalPlace = 0
        Me.numGenkin1.FormatText = "#,###.##"
        Me.numGenkin1.HighlightText = True
        Me.numGenkin1.Location = New System.Drawing.Point(510, 77)
        Me.numGenkin1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkin1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkin1.Multiline = True
        Me.numGenkin1.Name = "numGenkin1"
        Me.numGenkin1.ReadOnly = True
        Me.numGenkin1.Size = New System.Drawing.Size(71, 20)
        Me.numGenkin1.TabIndex = 29
        Me.numGenkin1.TabStop = False
        Me.numGenkin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan1
        '
        Me.numBaitan1.DecimalPlace = 2
        Me.numBaitan1.FormatText = "#,###.##"
        Me.numBaitan1.HighlightText = True
        Me.numBaitan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan1.Location = New System.Drawing.Point(581, 57)
        Me.numBaitan1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numBaitan1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan1.Multiline = True
        Me.numBaitan1.Name = "numBaitan1"
        Me.numBaitan1.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan1.TabIndex = 30
        Me.numBaitan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan1
        '
        Me.numGentan1.DecimalPlace = 2
        Me.numGentan1.FormatText = "#,###.##"
        Me.numGentan1.HighlightText = True
        Me.numGentan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan1.Location = New System.Drawing.Point(510, 57)
        Me.numGentan1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numGentan1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan1.Multiline = True
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.Size = New System.Drawing.Size(71, 20)
        Me.numGentan1.TabIndex = 28
        Me.numGentan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu1
        '
        Me.numTanisu1.DecimalPlace = 2
        Me.numTanisu1.FormatText = "#,###.##"
        Me.numTanisu1.HighlightText = True
        Me.numTanisu1.Location = New System.Drawing.Point(368, 57)
        Me.numTanisu1.MaxValue = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numTanisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu1.Multiline = True
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.ReadOnly = True
        Me.numTanisu1.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu1.TabIndex = 24
        Me.numTanisu1.TabStop = False
        Me.numTanisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtLine1
        '
        Me.txtLine1.AllowLower = False
        Me.txtLine1.AllowNumber = False
        Me.txtLine1.AllowUpper = False
        Me.txtLine1.HankakuOnly = False
        Me.txtLine1.HighlightText = True
        Me.txtLine1.Location = New System.Drawing.Point(349, 57)
        Me.txtLine1.MaxLength = 2
        Me.txtLine1.Multiline = True
        Me.txtLine1.Name = "txtLine1"
        Me.txtLine1.ReadOnly = True
        Me.txtLine1.Size = New System.Drawing.Size(19, 40)
        Me.txtLine1.TabIndex = 23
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
        Me.txtFreeC1.HankakuOnly = False
        Me.txtFreeC1.HighlightText = True
        Me.txtFreeC1.Location = New System.Drawing.Point(198, 77)
        Me.txtFreeC1.MaxLength = 100
        Me.txtFreeC1.Name = "txtFreeC1"
        Me.txtFreeC1.ReadOnly = True
        Me.txtFreeC1.Size = New System.Drawing.Size(91, 19)
        Me.txtFreeC1.TabIndex = 20
        Me.txtFreeC1.TabStop = False
        Me.txtFreeC1.ZenkakuOnly = False
        '
        'txtFreeB1
        '
        Me.txtFreeB1.AllowLower = False
        Me.txtFreeB1.AllowNumber = False
        Me.txtFreeB1.AllowUpper = False
        Me.txtFreeB1.HankakuOnly = False
        Me.txtFreeB1.HighlightText = True
        Me.txtFreeB1.Location = New System.Drawing.Point(107, 77)
        Me.txtFreeB1.MaxLength = 100
        Me.txtFreeB1.Multiline = True
        Me.txtFreeB1.Name = "txtFreeB1"
        Me.txtFreeB1.ReadOnly = True
        Me.txtFreeB1.Size = New System.Drawing.Size(91, 20)
        Me.txtFreeB1.TabIndex = 19
        Me.txtFreeB1.TabStop = False
        Me.txtFreeB1.ZenkakuOnly = False
        '
        'txtTani1
        '
        Me.txtTani1.AllowLower = False
        Me.txtTani1.AllowNumber = False
        Me.txtTani1.AllowUpper = False
        Me.txtTani1.HankakuOnly = False
        Me.txtTani1.HighlightText = True
        Me.txtTani1.Location = New System.Drawing.Point(289, 77)
        Me.txtTani1.MaxLength = 10
        Me.txtTani1.Multiline = True
        Me.txtTani1.Name = "txtTani1"
        Me.txtTani1.ReadOnly = True
        Me.txtTani1.Size = New System.Drawing.Size(60, 20)
        Me.txtTani1.TabIndex = 22
        Me.txtTani1.TabStop = False
        Me.txtTani1.ZenkakuOnly = False
        '
        'lblBaikin
        '
        Me.lblBaikin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaikin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaikin.Location = New System.Drawing.Point(582, 36)
        Me.lblBaikin.Name = "lblBaikin"
        Me.lblBaikin.Size = New System.Drawing.Size(70, 19)
        Me.lblBaikin.TabIndex = 14
        Me.lblBaikin.Text = "売価金額"
        Me.lblBaikin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBaitan
        '
        Me.lblBaitan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaitan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaitan.Location = New System.Drawing.Point(582, 17)
        Me.lblBaitan.Name = "lblBaitan"
        Me.lblBaitan.Size = New System.Drawing.Size(70, 19)
        Me.lblBaitan.TabIndex = 13
        Me.lblBaitan.Text = "売価単価"
        Me.lblBaitan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenkin
        '
        Me.lblGenkin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenkin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkin.Location = New System.Drawing.Point(511, 36)
        Me.lblGenkin.Name = "lblGenkin"
        Me.lblGenkin.Size = New System.Drawing.Size(70, 19)
        Me.lblGenkin.TabIndex = 12
        Me.lblGenkin.Text = "原価金額"
        Me.lblGenkin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGentan
        '
        Me.lblGentan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGentan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGentan.Location = New System.Drawing.Point(511, 17)
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Size = New System.Drawing.Size(70, 19)
        Me.lblGentan.TabIndex = 11
        Me.lblGentan.Text = "原価単価"
        Me.lblGentan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSuryo
        '
        Me.lblSuryo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryo.Location = New System.Drawing.Point(440, 17)
        Me.lblSuryo.Name = "lblSuryo"
        Me.lblSuryo.Size = New System.Drawing.Size(70, 19)
        Me.lblSuryo.TabIndex = 9
        Me.lblSuryo.Text = "数量"
        Me.lblSuryo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeD
        '
        Me.lblFreeD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeD.Location = New System.Drawing.Point(369, 36)
        Me.lblFreeD.Name = "lblFreeD"
        Me.lblFreeD.Size = New System.Drawing.Size(70, 19)
        Me.lblFreeD.TabIndex = 8
        Me.lblFreeD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanisu
        '
        Me.lblTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisu.Location = New System.Drawing.Point(369, 17)
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Size = New System.Drawing.Size(70, 19)
        Me.lblTanisu.TabIndex = 7
        Me.lblTanisu.Text = "発注単位数"
        Me.lblTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.PowderBlue
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLine.Location = New System.Drawing.Point(349, 17)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(19, 38)
        Me.lblLine.TabIndex = 6
        Me.lblLine.Text = "行"
        Me.lblLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Location = New System.Drawing.Point(289, 36)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(60, 19)
        Me.lblTani.TabIndex = 5
        Me.lblTani.Text = "単位"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIrisu
        '
        Me.lblIrisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrisu.Location = New System.Drawing.Point(289, 17)
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Size = New System.Drawing.Size(60, 19)
        Me.lblIrisu.TabIndex = 4
        Me.lblIrisu.Text = "入数"
        Me.lblIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeC
        '
        Me.lblFreeC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeC.Location = New System.Drawing.Point(198, 36)
        Me.lblFreeC.Name = "lblFreeC"
        Me.lblFreeC.Size = New System.Drawing.Size(90, 19)
        Me.lblFreeC.TabIndex = 3
        Me.lblFreeC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeB
        '
        Me.lblFreeB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeB.Location = New System.Drawing.Point(107, 36)
        Me.lblFreeB.Name = "lblFreeB"
        Me.lblFreeB.Size = New System.Drawing.Size(90, 19)
        Me.lblFreeB.TabIndex = 2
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
        Me.txtFreeA1.HankakuOnly = False
        Me.txtFreeA1.HighlightText = True
        Me.txtFreeA1.Location = New System.Drawing.Point(15, 77)
        Me.txtFreeA1.MaxLength = 100
        Me.txtFreeA1.Multiline = True
        Me.txtFreeA1.Name = "txtFreeA1"
        Me.txtFreeA1.ReadOnly = True
        Me.txtFreeA1.Size = New System.Drawing.Size(92, 20)
        Me.txtFreeA1.TabIndex = 18
        Me.txtFreeA1.TabStop = False
        Me.txtFreeA1.ZenkakuOnly = False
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
        'txtShoCD1
        '
        Me.txtShoCD1.AllowLower = False
        Me.txtShoCD1.AllowNumber = False
        Me.txtShoCD1.AllowUpper = False
        Me.txtShoCD1.HankakuOnly = False
        Me.txtShoCD1.HighlightText = True
        Me.txtShoCD1.Location = New System.Drawing.Point(15, 57)
        Me.txtShoCD1.MaxLength = 100
        Me.txtShoCD1.Multiline = True
        Me.txtShoCD1.Name = "txtShoCD1"
        Me.txtShoCD1.ReadOnly = True
        Me.txtShoCD1.Size = New System.Drawing.Size(274, 20)
        Me.txtShoCD1.TabIndex = 17
        Me.txtShoCD1.TabStop = False
        Me.txtShoCD1.ZenkakuOnly = False
        '
        'ctlPictureBox
        '
        Me.ctlPictureBox.BackColor = System.Drawing.Color.Crimson
        Me.ctlPictureBox.Location = New System.Drawing.Point(10, 55)
        Me.ctlPictureBox.Name = "ctlPictureBox"
        Me.ctlPictureBox.Size = New System.Drawing.Size(734, 254)
        Me.ctlPictureBox.TabIndex = 341
        Me.ctlPictureBox.TabStop = False
        Me.ctlPictureBox.Visible = False
        '
        'grpHeader
        '
        Me.grpHeader.Controls.Add(Me.txtBusiten)
        Me.grpHeader.Controls.Add(Me.txtGroup)
        Me.grpHeader.Controls.Add(Me.dtpNouhinbi)
        Me.grpHeader.Controls.Add(Me.txtBin)
        Me.grpHeader.Controls.Add(Me.txtBunCD)
        Me.grpHeader.Controls.Add(Me.txtDenKbn)
        Me.grpHeader.Controls.Add(Me.txtMise)
        Me.grpHeader.Controls.Add(Me.txtHattyubi)
        Me.grpHeader.Controls.Add(Me.txtFree1)
        Me.grpHeader.Controls.Add(Me.lblGroup)
        Me.grpHeader.Controls.Add(Me.lblBusiten)
        Me.grpHeader.Controls.Add(Me.txtFree4)
        Me.grpHeader.Controls.Add(Me.txtFree2)
        Me.grpHeader.Controls.Add(Me.lblFree3)
        Me.grpHeader.Controls.Add(Me.lblFree1)
        Me.grpHeader.Controls.Add(Me.lblFree4)
        Me.grpHeader.Controls.Add(Me.lblFree2)
        Me.grpHeader.Controls.Add(Me.lblNouhinbi)
        Me.grpHeader.Controls.Add(Me.lblHattyubi)
        Me.grpHeader.Controls.Add(Me.lblBin)
        Me.grpHeader.Controls.Add(Me.lblBunCD)
        Me.grpHeader.Controls.Add(Me.lblDenKbn)
        Me.grpHeader.Controls.Add(Me.lblMise)
        Me.grpHeader.Controls.Add(Me.txtFree3)
        Me.grpHeader.Controls.Add(Me.lblFree6)
        Me.grpHeader.Controls.Add(Me.lblFree5)
        Me.grpHeader.Controls.Add(Me.dtpFree1)
        Me.grpHeader.Controls.Add(Me.txtFree5)
        Me.grpHeader.Location = New System.Drawing.Point(10, 59)
        Me.grpHeader.Name = "grpHeader"
        Me.grpHeader.Size = New System.Drawing.Size(769, 107)
        Me.grpHeader.TabIndex = 1
        Me.grpHeader.TabStop = False
        Me.grpHeader.Text = "伝票ヘッダ"
        '
        'txtBusiten
        '
        Me.txtBusiten.AllowLower = False
        Me.txtBusiten.AllowNumber = False
        Me.txtBusiten.AllowUpper = False
        Me.txtBusiten.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBusiten.HankakuOnly = False
        Me.txtBusiten.HighlightText = True
        Me.txtBusiten.Location = New System.Drawing.Point(395, 77)
        Me.txtBusiten.MaxLength = 100
        Me.txtBusiten.Multiline = True
        Me.txtBusiten.Name = "txtBusiten"
        Me.txtBusiten.ReadOnly = True
        Me.txtBusiten.Size = New System.Drawing.Size(158, 20)
        Me.txtBusiten.TabIndex = 19
        Me.txtBusiten.TabStop = False
        Me.txtBusiten.ZenkakuOnly = False
        '
        'txtGroup
        '
        Me.txtGroup.AllowLower = False
        Me.txtGroup.AllowNumber = False
        Me.txtGroup.AllowUpper = False
        Me.txtGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGroup.HankakuOnly = False
        Me.txtGroup.HighlightText = True
        Me.txtGroup.Location = New System.Drawing.Point(395, 57)
        Me.txtGroup.MaxLength = 100
        Me.txtGroup.Multiline = True
        Me.txtGroup.Name = "txtGroup"
        Me.txtGroup.ReadOnly = True
        Me.txtGroup.Size = New System.Drawing.Size(158, 20)
        Me.txtGroup.TabIndex = 18
        Me.txtGroup.TabStop = False
        Me.txtGroup.ZenkakuOnly = False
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
        'txtBin
        '
        Me.txtBin.AllowLower = False
        Me.txtBin.AllowNumber = False
        Me.txtBin.AllowUpper = False
        Me.txtBin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBin.HankakuOnly = False
        Me.txtBin.HighlightText = True
        Me.txtBin.Location = New System.Drawing.Point(218, 77)
        Me.txtBin.MaxLength = 100
        Me.txtBin.Multiline = True
        Me.txtBin.Name = "txtBin"
        Me.txtBin.ReadOnly = True
        Me.txtBin.Size = New System.Drawing.Size(91, 20)
        Me.txtBin.TabIndex = 15
        Me.txtBin.TabStop = False
        Me.txtBin.ZenkakuOnly = False
        '
        'txtBunCD
        '
        Me.txtBunCD.AllowLower = False
        Me.txtBunCD.AllowNumber = False
        Me.txtBunCD.AllowUpper = False
        Me.txtBunCD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBunCD.HankakuOnly = False
        Me.txtBunCD.HighlightText = True
        Me.txtBunCD.Location = New System.Drawing.Point(127, 77)
        Me.txtBunCD.MaxLength = 100
        Me.txtBunCD.Multiline = True
        Me.txtBunCD.Name = "txtBunCD"
        Me.txtBunCD.ReadOnly = True
        Me.txtBunCD.Size = New System.Drawing.Size(91, 20)
        Me.txtBunCD.TabIndex = 14
        Me.txtBunCD.TabStop = False
        Me.txtBunCD.ZenkakuOnly = False
        '
        'txtDenKbn
        '
        Me.txtDenKbn.AllowLower = False
        Me.txtDenKbn.AllowNumber = False
        Me.txtDenKbn.AllowUpper = False
        Me.txtDenKbn.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDenKbn.HankakuOnly = False
        Me.txtDenKbn.HighlightText = True
        Me.txtDenKbn.Location = New System.Drawing.Point(15, 77)
        Me.txtDenKbn.MaxLength = 100
        Me.txtDenKbn.Multiline = True
        Me.txtDenKbn.Name = "txtDenKbn"
        Me.txtDenKbn.ReadOnly = True
        Me.txtDenKbn.Size = New System.Drawing.Size(112, 20)
        Me.txtDenKbn.TabIndex = 13
        Me.txtDenKbn.TabStop = False
        Me.txtDenKbn.ZenkakuOnly = False
        '
        'txtMise
        '
        Me.txtMise.AllowLower = False
        Me.txtMise.AllowNumber = False
        Me.txtMise.AllowUpper = False
        Me.txtMise.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMise.HankakuOnly = False
        Me.txtMise.HighlightText = True
        Me.txtMise.Location = New System.Drawing.Point(15, 57)
        Me.txtMise.MaxLength = 100
        Me.txtMise.Multiline = True
        Me.txtMise.Name = "txtMise"
        Me.txtMise.ReadOnly = True
        Me.txtMise.Size = New System.Drawing.Size(294, 20)
        Me.txtMise.TabIndex = 12
        Me.txtMise.TabStop = False
        Me.txtMise.ZenkakuOnly = False
        '
        'txtHattyubi
        '
        Me.txtHattyubi.AllowLower = False
        Me.txtHattyubi.AllowNumber = False
        Me.txtHattyubi.AllowUpper = False
        Me.txtHattyubi.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHattyubi.HankakuOnly = False
        Me.txtHattyubi.HighlightText = True
        Me.txtHattyubi.Location = New System.Drawing.Point(309, 57)
        Me.txtHattyubi.MaxLength = 50
        Me.txtHattyubi.Multiline = True
        Me.txtHattyubi.Name = "txtHattyubi"
        Me.txtHattyubi.ReadOnly = True
        Me.txtHattyubi.Size = New System.Drawing.Size(86, 20)
        Me.txtHattyubi.TabIndex = 16
        Me.txtHattyubi.TabStop = False
        Me.txtHattyubi.ZenkakuOnly = False
        '
        'txtFree1
        '
        Me.txtFree1.AllowLower = False
        Me.txtFree1.AllowNumber = False
        Me.txtFree1.AllowUpper = False
        Me.txtFree1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFree1.HankakuOnly = False
        Me.txtFree1.HighlightText = True
        Me.txtFree1.Location = New System.Drawing.Point(553, 57)
        Me.txtFree1.MaxLength = 100
        Me.txtFree1.Multiline = True
        Me.txtFree1.Name = "txtFree1"
        Me.txtFree1.ReadOnly = True
        Me.txtFree1.Size = New System.Drawing.Size(101, 20)
        Me.txtFree1.TabIndex = 20
        Me.txtFree1.TabStop = False
        Me.txtFree1.ZenkakuOnly = False
        '
        'lblGroup
        '
        Me.lblGroup.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGroup.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGroup.Location = New System.Drawing.Point(395, 17)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(158, 19)
        Me.lblGroup.TabIndex = 6
        Me.lblGroup.Text = "グループコード／名称"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBusiten
        '
        Me.lblBusiten.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBusiten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBusiten.Location = New System.Drawing.Point(395, 36)
        Me.lblBusiten.Name = "lblBusiten"
        Me.lblBusiten.Size = New System.Drawing.Size(158, 19)
        Me.lblBusiten.TabIndex = 7
        Me.lblBusiten.Text = "部支店コード／名称"
        Me.lblBusiten.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFree4
        '
        Me.txtFree4.AllowLower = False
        Me.txtFree4.AllowNumber = False
        Me.txtFree4.AllowUpper = False
        Me.txtFree4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFree4.HankakuOnly = False
        Me.txtFree4.HighlightText = True
        Me.txtFree4.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtFree4.Location = New System.Drawing.Point(654, 77)
        Me.txtFree4.MaxLength = 100
        Me.txtFree4.Multiline = True
        Me.txtFree4.Name = "txtFree4"
        Me.txtFree4.ReadOnly = True
        Me.txtFree4.Size = New System.Drawing.Size(101, 20)
        Me.txtFree4.TabIndex = 23
        Me.txtFree4.TabStop = False
        Me.txtFree4.ZenkakuOnly = False
        '
        'txtFree2
        '
        Me.txtFree2.AllowLower = False
        Me.txtFree2.AllowNumber = False
        Me.txtFree2.AllowUpper = False
        Me.txtFree2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFree2.HankakuOnly = False
        Me.txtFree2.HighlightText = True
        Me.txtFree2.Location = New System.Drawing.Point(553, 77)
        Me.txtFree2.MaxLength = 100
        Me.txtFree2.Multiline = True
        Me.txtFree2.Name = "txtFree2"
        Me.txtFree2.ReadOnly = True
        Me.txtFree2.Size = New System.Drawing.Size(101, 20)
        Me.txtFree2.TabIndex = 21
        Me.txtFree2.TabStop = False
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
        'lblBin
        '
        Me.lblBin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBin.Location = New System.Drawing.Point(218, 36)
        Me.lblBin.Name = "lblBin"
        Me.lblBin.Size = New System.Drawing.Size(90, 19)
        Me.lblBin.TabIndex = 3
        Me.lblBin.Text = "便№"
        Me.lblBin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBunCD
        '
        Me.lblBunCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBunCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBunCD.Location = New System.Drawing.Point(127, 36)
        Me.lblBunCD.Name = "lblBunCD"
        Me.lblBunCD.Size = New System.Drawing.Size(90, 19)
        Me.lblBunCD.TabIndex = 2
        Me.lblBunCD.Text = "分類コード"
        Me.lblBunCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenKbn
        '
        Me.lblDenKbn.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenKbn.Location = New System.Drawing.Point(15, 36)
        Me.lblDenKbn.Name = "lblDenKbn"
        Me.lblDenKbn.Size = New System.Drawing.Size(111, 19)
        Me.lblDenKbn.TabIndex = 1
        Me.lblDenKbn.Text = "伝票区分"
        Me.lblDenKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMise
        '
        Me.lblMise.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMise.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMise.Location = New System.Drawing.Point(15, 17)
        Me.lblMise.Name = "lblMise"
        Me.lblMise.Size = New System.Drawing.Size(293, 19)
        Me.lblMise.TabIndex = 0
        Me.lblMise.Text = "店舗コード／名称"
        Me.lblMise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFree3
        '
        Me.txtFree3.AllowLower = False
        Me.txtFree3.AllowNumber = False
        Me.txtFree3.AllowUpper = False
        Me.txtFree3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFree3.HankakuOnly = False
        Me.txtFree3.HighlightText = True
        Me.txtFree3.Location = New System.Drawing.Point(654, 57)
        Me.txtFree3.MaxLength = 100
        Me.txtFree3.Multiline = True
        Me.txtFree3.Name = "txtFree3"
        Me.txtFree3.ReadOnly = True
        Me.txtFree3.Size = New System.Drawing.Size(101, 20)
        Me.txtFree3.TabIndex = 22
        Me.txtFree3.TabStop = False
        Me.txtFree3.ZenkakuOnly = False
        '
        'lblFree6
        '
        Me.lblFree6.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree6.Location = New System.Drawing.Point(472, 36)
        Me.lblFree6.Name = "lblFree6"
        Me.lblFree6.Size = New System.Drawing.Size(81, 19)
        Me.lblFree6.TabIndex = 24
        Me.lblFree6.Text = "出荷日"
        Me.lblFree6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFree6.Visible = False
        '
        'lblFree5
        '
        Me.lblFree5.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFree5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFree5.Font = New System.Drawing.Font("MS UI Gothic", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFree5.Location = New System.Drawing.Point(395, 36)
        Me.lblFree5.Name = "lblFree5"
        Me.lblFree5.Size = New System.Drawing.Size(77, 19)
        Me.lblFree5.TabIndex = 9
        Me.lblFree5.Text = "納品予定時刻"
        Me.lblFree5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFree5.Visible = False
        '
        'dtpFree1
        '
        Me.dtpFree1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFree1.CustomFormat = "yyyy/MM/dd"
        Me.dtpFree1.Location = New System.Drawing.Point(472, 77)
        Me.dtpFree1.Name = "dtpFree1"
        Me.dtpFree1.Size = New System.Drawing.Size(81, 19)
        Me.dtpFree1.TabIndex = 25
        Me.dtpFree1.Visible = False
        '
        'txtFree5
        '
        Me.txtFree5.AllowLower = False
        Me.txtFree5.AllowNumber = True
        Me.txtFree5.AllowUpper = False
        Me.txtFree5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFree5.HankakuOnly = True
        Me.txtFree5.HighlightText = True
        Me.txtFree5.Location = New System.Drawing.Point(395, 77)
        Me.txtFree5.MaxLength = 10
        Me.txtFree5.Name = "txtFree5"
        Me.txtFree5.Size = New System.Drawing.Size(77, 19)
        Me.txtFree5.TabIndex = 26
        Me.txtFree5.TabStop = False
        Me.txtFree5.Visible = False
        Me.txtFree5.ZenkakuOnly = False
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbItiran, Me.tbbCommit, Me.ttbDenhakkou})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        Me.ctlToolBar.TabIndex = 11
        '
        'tbbHome
        '
        Me.tbbHome.ImageIndex = 1
        Me.tbbHome.Name = "tbbHome"
        Me.tbbHome.Text = "戻る"
        '
        'tbbItiran
        '
        Me.tbbItiran.ImageIndex = 2
        Me.tbbItiran.Name = "tbbItiran"
        Me.tbbItiran.Text = "一覧"
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Name = "tbbCommit"
        Me.tbbCommit.Text = "確定"
        Me.tbbCommit.ToolTipText = "確定します"
        '
        'ttbDenhakkou
        '
        Me.ttbDenhakkou.ImageIndex = 4
        Me.ttbDenhakkou.Name = "ttbDenhakkou"
        Me.ttbDenhakkou.Text = "印刷"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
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
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        Me.ctlToolBar_Exit.TabIndex = 12
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'lblTorratia
        '
        Me.lblTorratia.AutoSize = True
        Me.lblTorratia.BackColor = System.Drawing.Color.Transparent
        Me.lblTorratia.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTorratia.Location = New System.Drawing.Point(185, 13)
        Me.lblTorratia.Name = "lblTorratia"
        Me.lblTorratia.Size = New System.Drawing.Size(428, 32)
        Me.lblTorratia.TabIndex = 13
        Me.lblTorratia.Text = "※納品検査の完了期日は納品日当日となります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※支払期日、方法等は「支払条件に関する覚書」" & _
            "によります。"
        Me.lblTorratia.Visible = False
        '
        'ClsITA022
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.lblTorratia)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ClsITA022"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITA022"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpDen.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        CType(Me.ctlPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHeader.ResumeLayout(False)
        Me.grpHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class

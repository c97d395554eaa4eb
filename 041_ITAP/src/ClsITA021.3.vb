Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' デザイナサポートに必要なメソッドです。
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA021))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboShohin = New System.Windows.Forms.ComboBox
        Me.lblShohin = New System.Windows.Forms.Label
        Me.cboMise = New System.Windows.Forms.ComboBox
        Me.lblMise = New System.Windows.Forms.Label
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        ' Mono では Minimum を後から上げると ValueChanged が起き、まだ組み立て前の画面の処理が走るので、作るときに与える
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.numGenkin6 = New ITYP.ClsITY012
        Me.numBaikin6 = New ITYP.ClsITY012
        Me.numGenkin5 = New ITYP.ClsITY012
        Me.numBaikin5 = New ITYP.ClsITY012
        Me.numGenkin4 = New ITYP.ClsITY012
        Me.numBaikin4 = New ITYP.ClsITY012
        Me.numGenkin3 = New ITYP.ClsITY012
        Me.numBaikin3 = New ITYP.ClsITY012
        Me.numGenkin2 = New ITYP.ClsITY012
        Me.numBaikin2 = New ITYP.ClsITY012
        Me.numGenkin1 = New ITYP.ClsITY012
        Me.numBaikin1 = New ITYP.ClsITY012
        Me.numIrisu6 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.numIrisu5 = New ITYP.ClsITY012
        Me.numTanisu5 = New ITYP.ClsITY012
        Me.numIrisu4 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.numIrisu3 = New ITYP.ClsITY012
        Me.numTanisu3 = New ITYP.ClsITY012
        Me.numIrisu2 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.numIrisu1 = New ITYP.ClsITY012
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.cboReason6 = New System.Windows.Forms.ComboBox
        Me.numSuryoBF6 = New ITYP.ClsITY012
        Me.numSuryoAF6 = New ITYP.ClsITY012
        Me.numGentan6 = New ITYP.ClsITY012
        Me.numBaitan6 = New ITYP.ClsITY012
        Me.txtFreeC6 = New ITYP.ClsITY011
        Me.txtFreeD6 = New ITYP.ClsITY011
        Me.txtFreeB6 = New ITYP.ClsITY011
        Me.txtShoNM6 = New ITYP.ClsITY011
        Me.txtShoCD6 = New ITYP.ClsITY011
        Me.txtFreeA6 = New ITYP.ClsITY011
        Me.txtDenGyo6 = New ITYP.ClsITY011
        Me.txtMiseNM6 = New ITYP.ClsITY011
        Me.txtMiseCD6 = New ITYP.ClsITY011
        Me.txtDenNo6 = New ITYP.ClsITY011
        Me.dtpNouhinbi6 = New System.Windows.Forms.DateTimePicker
        Me.cboReason5 = New System.Windows.Forms.ComboBox
        Me.numSuryoBF5 = New ITYP.ClsITY012
        Me.numSuryoAF5 = New ITYP.ClsITY012
        Me.numGentan5 = New ITYP.ClsITY012
        Me.numBaitan5 = New ITYP.ClsITY012
        Me.txtFreeC5 = New ITYP.ClsITY011
        Me.txtFreeD5 = New ITYP.ClsITY011
        Me.txtFreeB5 = New ITYP.ClsITY011
        Me.txtShoNM5 = New ITYP.ClsITY011
        Me.txtShoCD5 = New ITYP.ClsITY011
        Me.txtFreeA5 = New ITYP.ClsITY011
        Me.txtDenGyo5 = New ITYP.ClsITY011
        Me.txtMiseNM5 = New ITYP.ClsITY011
        Me.txtMiseCD5 = New ITYP.ClsITY011
        Me.txtDenNo5 = New ITYP.ClsITY011
        Me.dtpNouhinbi5 = New System.Windows.Forms.DateTimePicker
        Me.cboReason4 = New System.Windows.Forms.ComboBox
        Me.numSuryoBF4 = New ITYP.ClsITY012
        Me.numSuryoAF4 = New ITYP.ClsITY012
        Me.numGentan4 = New ITYP.ClsITY012
        Me.numBaitan4 = New ITYP.ClsITY012
        Me.txtFreeC4 = New ITYP.ClsITY011
        Me.txtFreeD4 = New ITYP.ClsITY011
        Me.txtFreeB4 = New ITYP.ClsITY011
        Me.txtShoNM4 = New ITYP.ClsITY011
        Me.txtShoCD4 = New ITYP.ClsITY011
        Me.txtFreeA4 = New ITYP.ClsITY011
        Me.txtDenGyo4 = New ITYP.ClsITY011
        Me.txtMiseNM4 = New ITYP.ClsITY011
        Me.txtMiseCD4 = New ITYP.ClsITY011
        Me.txtDenNo4 = New ITYP.ClsITY011
        Me.dtpNouhinbi4 = New System.Windows.Forms.DateTimePicker
        Me.cboReason3 = New System.Windows.Forms.ComboBox
        Me.numSuryoBF3 = New ITYP.ClsITY012
        Me.numSuryoAF3 = New ITYP.ClsITY012
        Me.numGentan3 = New ITYP.ClsITY012
        Me.numBaitan3 = New ITYP.ClsITY012
        Me.txtFreeC3 = New ITYP.ClsITY011
        Me.txtFreeD3 = New ITYP.ClsITY011
        Me.txtFreeB3 = New ITYP.ClsITY011
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.txtShoCD3 = New ITYP.ClsITY011
        Me.txtFreeA3 = New ITYP.ClsITY011
        Me.txtDenGyo3 = New ITYP.ClsITY011
        Me.txtMiseNM3 = New ITYP.ClsITY011
        Me.txtMiseCD3 = New ITYP.ClsITY011
        Me.txtDenNo3 = New ITYP.ClsITY011
        Me.dtpNouhinbi3 = New System.Windows.Forms.DateTimePicker
        Me.cboReason2 = New System.Windows.Forms.ComboBox
        Me.numSuryoBF2 = New ITYP.ClsITY012
        Me.numSuryoAF2 = New ITYP.ClsITY012
        Me.numGentan2 = New ITYP.ClsITY012
        Me.numBaitan2 = New ITYP.ClsITY012
        Me.txtFreeC2 = New ITYP.ClsITY011
        Me.txtFreeD2 = New ITYP.ClsITY011
        Me.txtFreeB2 = New ITYP.ClsITY011
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.txtShoCD2 = New ITYP.ClsITY011
        Me.txtFreeA2 = New ITYP.ClsITY011
        Me.txtDenGyo2 = New ITYP.ClsITY011
        Me.txtMiseNM2 = New ITYP.ClsITY011
        Me.txtMiseCD2 = New ITYP.ClsITY011
        Me.txtDenNo2 = New ITYP.ClsITY011
        Me.dtpNouhinbi2 = New System.Windows.Forms.DateTimePicker
        Me.lblReason = New System.Windows.Forms.Label
        Me.lblNouhinbi = New System.Windows.Forms.Label
        Me.cboReason1 = New System.Windows.Forms.ComboBox
        Me.lblSuryoAF = New System.Windows.Forms.Label
        Me.numSuryoBF1 = New ITYP.ClsITY012
        Me.numSuryoAF1 = New ITYP.ClsITY012
        Me.lblSuryoBF = New System.Windows.Forms.Label
        Me.lblGentan = New System.Windows.Forms.Label
        Me.lblBaitan = New System.Windows.Forms.Label
        Me.numGentan1 = New ITYP.ClsITY012
        Me.numBaitan1 = New ITYP.ClsITY012
        Me.txtFreeC1 = New ITYP.ClsITY011
        Me.txtFreeD1 = New ITYP.ClsITY011
        Me.txtFreeB1 = New ITYP.ClsITY011
        Me.lblFreeD = New System.Windows.Forms.Label
        Me.lblFreeC = New System.Windows.Forms.Label
        Me.lblFreeB = New System.Windows.Forms.Label
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.txtShoCD1 = New ITYP.ClsITY011
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.txtFreeA1 = New ITYP.ClsITY011
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.txtDenGyo1 = New ITYP.ClsITY011
        Me.txtMiseNM1 = New ITYP.ClsITY011
        Me.txtMiseCD1 = New ITYP.ClsITY011
        Me.lblDenGyo = New System.Windows.Forms.Label
        Me.lblMiseNM = New System.Windows.Forms.Label
        Me.lblDenNo = New System.Windows.Forms.Label
        Me.lblMiseCD = New System.Windows.Forms.Label
        Me.txtDenNo1 = New ITYP.ClsITY011
        Me.dtpNouhinbi1 = New System.Windows.Forms.DateTimePicker
        Me.ctlSyukkazumi1 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi2 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi3 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi4 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi5 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi6 = New System.Windows.Forms.PictureBox
        Me.grpAssist = New System.Windows.Forms.GroupBox
        Me.numBaikinSumAF = New ITYP.ClsITY012
        Me.numGenkinSumAF = New ITYP.ClsITY012
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.numSuryoSumAF = New ITYP.ClsITY012
        Me.numBaikinSum = New ITYP.ClsITY012
        Me.numGenkinSum = New ITYP.ClsITY012
        Me.numSuryoSum = New ITYP.ClsITY012
        Me.numRows = New ITYP.ClsITY012
        Me.lblBaikinSum = New System.Windows.Forms.Label
        Me.lblGenkinSum = New System.Windows.Forms.Label
        Me.lblSuryoSum = New System.Windows.Forms.Label
        Me.lblRows = New System.Windows.Forms.Label
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbHome = New System.Windows.Forms.ToolBarButton
        Me.tbbItiran = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpAssist.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpCriteria, Me.grpDetail, Me.grpAssist})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(792, 519)
        Me.ctlPanel.TabIndex = 1
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboShohin, Me.lblShohin, Me.cboMise, Me.lblMise, Me.cboNouhin, Me.lblNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(10, 16)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(374, 144)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "検索条件"
        '
        'cboShohin
        '
        Me.cboShohin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShohin.DropDownWidth = 300
        Me.cboShohin.Location = New System.Drawing.Point(121, 31)
        Me.cboShohin.MaxLength = 9
        Me.cboShohin.Name = "cboShohin"
        Me.cboShohin.Size = New System.Drawing.Size(210, 20)
        Me.cboShohin.Sorted = True
        Me.cboShohin.TabIndex = 1
        '
        'lblShohin
        '
        Me.lblShohin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShohin.Location = New System.Drawing.Point(28, 31)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(88, 19)
        Me.lblShohin.TabIndex = 0
        Me.lblShohin.Text = "商品コード"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMise
        '
        Me.cboMise.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMise.Location = New System.Drawing.Point(121, 95)
        Me.cboMise.MaxLength = 9
        Me.cboMise.Name = "cboMise"
        Me.cboMise.Size = New System.Drawing.Size(210, 20)
        Me.cboMise.Sorted = True
        Me.cboMise.TabIndex = 5
        '
        'lblMise
        '
        Me.lblMise.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMise.Location = New System.Drawing.Point(28, 95)
        Me.lblMise.Name = "lblMise"
        Me.lblMise.Size = New System.Drawing.Size(88, 19)
        Me.lblMise.TabIndex = 4
        Me.lblMise.Text = "店舗コード"
        Me.lblMise.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(121, 63)
        Me.cboNouhin.MaxLength = 9
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(210, 20)
        Me.cboNouhin.Sorted = True
        Me.cboNouhin.TabIndex = 3
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(28, 63)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(88, 19)
        Me.lblNouhin.TabIndex = 2
        Me.lblNouhin.Text = "納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpDetail
        '
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlVScrollBar, Me.numGenkin6, Me.numBaikin6, Me.numGenkin5, Me.numBaikin5, Me.numGenkin4, Me.numBaikin4, Me.numGenkin3, Me.numBaikin3, Me.numGenkin2, Me.numBaikin2, Me.numGenkin1, Me.numBaikin1, Me.numIrisu6, Me.numTanisu6, Me.numIrisu5, Me.numTanisu5, Me.numIrisu4, Me.numTanisu4, Me.numIrisu3, Me.numTanisu3, Me.numIrisu2, Me.numTanisu2, Me.lblIrisu, Me.lblTanisu, Me.numIrisu1, Me.numTanisu1, Me.cboReason6, Me.numSuryoBF6, Me.numSuryoAF6, Me.numGentan6, Me.numBaitan6, Me.txtFreeC6, Me.txtFreeD6, Me.txtFreeB6, Me.txtShoNM6, Me.txtShoCD6, Me.txtFreeA6, Me.txtDenGyo6, Me.txtMiseNM6, Me.txtMiseCD6, Me.txtDenNo6, Me.dtpNouhinbi6, Me.cboReason5, Me.numSuryoBF5, Me.numSuryoAF5, Me.numGentan5, Me.numBaitan5, Me.txtFreeC5, Me.txtFreeD5, Me.txtFreeB5, Me.txtShoNM5, Me.txtShoCD5, Me.txtFreeA5, Me.txtDenGyo5, Me.txtMiseNM5, Me.txtMiseCD5, Me.txtDenNo5, Me.dtpNouhinbi5, Me.cboReason4, Me.numSuryoBF4, Me.numSuryoAF4, Me.numGentan4, Me.numBaitan4, Me.txtFreeC4, Me.txtFreeD4, Me.txtFreeB4, Me.txtShoNM4, Me.txtShoCD4, Me.txtFreeA4, Me.txtDenGyo4, Me.txtMiseNM4, Me.txtMiseCD4, Me.txtDenNo4, Me.dtpNouhinbi4, Me.cboReason3, Me.numSuryoBF3, Me.numSuryoAF3, Me.numGentan3, Me.numBaitan3, Me.txtFreeC3, Me.txtFreeD3, Me.txtFreeB3, Me.txtShoNM3, Me.txtShoCD3, Me.txtFreeA3, Me.txtDenGyo3, Me.txtMiseNM3, Me.txtMiseCD3, Me.txtDenNo3, Me.dtpNouhinbi3, Me.cboReason2, Me.numSuryoBF2, Me.numSuryoAF2, Me.numGentan2, Me.numBaitan2, Me.txtFreeC2, Me.txtFreeD2, Me.txtFreeB2, Me.txtShoNM2, Me.txtShoCD2, Me.txtFreeA2, Me.txtDenGyo2, Me.txtMiseNM2, Me.txtMiseCD2, Me.txtDenNo2, Me.dtpNouhinbi2, Me.lblReason, Me.lblNouhinbi, Me.cboReason1, Me.lblSuryoAF, Me.numSuryoBF1, Me.numSuryoAF1, Me.lblSuryoBF, Me.lblGentan, Me.lblBaitan, Me.numGentan1, Me.numBaitan1, Me.txtFreeC1, Me.txtFreeD1, Me.txtFreeB1, Me.lblFreeD, Me.lblFreeC, Me.lblFreeB, Me.txtShoNM1, Me.txtShoCD1, Me.lblShoNM, Me.lblShoCD, Me.txtFreeA1, Me.lblFreeA, Me.txtDenGyo1, Me.txtMiseNM1, Me.txtMiseCD1, Me.lblDenGyo, Me.lblMiseNM, Me.lblDenNo, Me.lblMiseCD, Me.txtDenNo1, Me.dtpNouhinbi1, Me.ctlSyukkazumi1, Me.ctlSyukkazumi2, Me.ctlSyukkazumi3, Me.ctlSyukkazumi4, Me.ctlSyukkazumi5, Me.ctlSyukkazumi6})
        Me.grpDetail.Location = New System.Drawing.Point(10, 172)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(769, 332)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "明細情報"
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(740, 63)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 248)
        Me.ctlVScrollBar.TabIndex = 358
        Me.ctlVScrollBar.Value = 1
        '
        'numGenkin6
        '
        Me.numGenkin6.DecimalPlace = 3
        Me.numGenkin6.Enabled = False
        Me.numGenkin6.FormatText = "#,###.###"
        Me.numGenkin6.HighlightText = True
        Me.numGenkin6.Location = New System.Drawing.Point(725, 270)
        Me.numGenkin6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin6.Name = "numGenkin6"
        Me.numGenkin6.ReadOnly = True
        Me.numGenkin6.Size = New System.Drawing.Size(10, 19)
        Me.numGenkin6.TabIndex = 356
        Me.numGenkin6.TabStop = False
        Me.numGenkin6.Text = ""
        Me.numGenkin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin6.Visible = False
        '
        'numBaikin6
        '
        Me.numBaikin6.AutoSize = False
        Me.numBaikin6.DecimalPlace = 3
        Me.numBaikin6.Enabled = False
        Me.numBaikin6.FormatText = "#,###.###"
        Me.numBaikin6.HighlightText = True
        Me.numBaikin6.Location = New System.Drawing.Point(725, 289)
        Me.numBaikin6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin6.Name = "numBaikin6"
        Me.numBaikin6.ReadOnly = True
        Me.numBaikin6.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin6.TabIndex = 357
        Me.numBaikin6.TabStop = False
        Me.numBaikin6.Text = ""
        Me.numBaikin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin6.Visible = False
        '
        'numGenkin5
        '
        Me.numGenkin5.DecimalPlace = 3
        Me.numGenkin5.Enabled = False
        Me.numGenkin5.FormatText = "#,###.###"
        Me.numGenkin5.HighlightText = True
        Me.numGenkin5.Location = New System.Drawing.Point(725, 229)
        Me.numGenkin5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin5.Name = "numGenkin5"
        Me.numGenkin5.ReadOnly = True
        Me.numGenkin5.Size = New System.Drawing.Size(10, 19)
        Me.numGenkin5.TabIndex = 354
        Me.numGenkin5.TabStop = False
        Me.numGenkin5.Text = ""
        Me.numGenkin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin5.Visible = False
        '
        'numBaikin5
        '
        Me.numBaikin5.AutoSize = False
        Me.numBaikin5.DecimalPlace = 3
        Me.numBaikin5.Enabled = False
        Me.numBaikin5.FormatText = "#,###.###"
        Me.numBaikin5.HighlightText = True
        Me.numBaikin5.Location = New System.Drawing.Point(725, 248)
        Me.numBaikin5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin5.Name = "numBaikin5"
        Me.numBaikin5.ReadOnly = True
        Me.numBaikin5.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin5.TabIndex = 355
        Me.numBaikin5.TabStop = False
        Me.numBaikin5.Text = ""
        Me.numBaikin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin5.Visible = False
        '
        'numGenkin4
        '
        Me.numGenkin4.DecimalPlace = 3
        Me.numGenkin4.Enabled = False
        Me.numGenkin4.FormatText = "#,###.###"
        Me.numGenkin4.HighlightText = True
        Me.numGenkin4.Location = New System.Drawing.Point(725, 188)
        Me.numGenkin4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin4.Name = "numGenkin4"
        Me.numGenkin4.ReadOnly = True
        Me.numGenkin4.Size = New System.Drawing.Size(10, 19)
        Me.numGenkin4.TabIndex = 352
        Me.numGenkin4.TabStop = False
        Me.numGenkin4.Text = ""
        Me.numGenkin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin4.Visible = False
        '
        'numBaikin4
        '
        Me.numBaikin4.AutoSize = False
        Me.numBaikin4.DecimalPlace = 3
        Me.numBaikin4.Enabled = False
        Me.numBaikin4.FormatText = "#,###.###"
        Me.numBaikin4.HighlightText = True
        Me.numBaikin4.Location = New System.Drawing.Point(725, 207)
        Me.numBaikin4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin4.Name = "numBaikin4"
        Me.numBaikin4.ReadOnly = True
        Me.numBaikin4.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin4.TabIndex = 353
        Me.numBaikin4.TabStop = False
        Me.numBaikin4.Text = ""
        Me.numBaikin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin4.Visible = False
        '
        'numGenkin3
        '
        Me.numGenkin3.DecimalPlace = 3
        Me.numGenkin3.Enabled = False
        Me.numGenkin3.FormatText = "#,###.###"
        Me.numGenkin3.HighlightText = True
        Me.numGenkin3.Location = New System.Drawing.Point(725, 147)
        Me.numGenkin3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin3.Name = "numGenkin3"
        Me.numGenkin3.ReadOnly = True
        Me.numGenkin3.Size = New System.Drawing.Size(10, 19)
        Me.numGenkin3.TabIndex = 350
        Me.numGenkin3.TabStop = False
        Me.numGenkin3.Text = ""
        Me.numGenkin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin3.Visible = False
        '
        'numBaikin3
        '
        Me.numBaikin3.AutoSize = False
        Me.numBaikin3.DecimalPlace = 3
        Me.numBaikin3.Enabled = False
        Me.numBaikin3.FormatText = "#,###.###"
        Me.numBaikin3.HighlightText = True
        Me.numBaikin3.Location = New System.Drawing.Point(725, 166)
        Me.numBaikin3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin3.Name = "numBaikin3"
        Me.numBaikin3.ReadOnly = True
        Me.numBaikin3.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin3.TabIndex = 351
        Me.numBaikin3.TabStop = False
        Me.numBaikin3.Text = ""
        Me.numBaikin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin3.Visible = False
        '
        'numGenkin2
        '
        Me.numGenkin2.DecimalPlace = 3
        Me.numGenkin2.Enabled = False
        Me.numGenkin2.FormatText = "#,###.###"
        Me.numGenkin2.HighlightText = True
        Me.numGenkin2.Location = New System.Drawing.Point(725, 106)
        Me.numGenkin2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin2.Name = "numGenkin2"
        Me.numGenkin2.ReadOnly = True
        Me.numGenkin2.Size = New System.Drawing.Size(10, 19)
        Me.numGenkin2.TabIndex = 348
        Me.numGenkin2.TabStop = False
        Me.numGenkin2.Text = ""
        Me.numGenkin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin2.Visible = False
        '
        'numBaikin2
        '
        Me.numBaikin2.AutoSize = False
        Me.numBaikin2.DecimalPlace = 3
        Me.numBaikin2.Enabled = False
        Me.numBaikin2.FormatText = "#,###.###"
        Me.numBaikin2.HighlightText = True
        Me.numBaikin2.Location = New System.Drawing.Point(725, 125)
        Me.numBaikin2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin2.Name = "numBaikin2"
        Me.numBaikin2.ReadOnly = True
        Me.numBaikin2.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin2.TabIndex = 349
        Me.numBaikin2.TabStop = False
        Me.numBaikin2.Text = ""
        Me.numBaikin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin2.Visible = False
        '
        'numGenkin1
        '
        Me.numGenkin1.DecimalPlace = 3
        Me.numGenkin1.Enabled = False
        Me.numGenkin1.FormatText = "#,###.###"
        Me.numGenkin1.HighlightText = True
        Me.numGenkin1.Location = New System.Drawing.Point(725, 65)
        Me.numGenkin1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin1.Name = "numGenkin1"
        Me.numGenkin1.ReadOnly = True
        Me.numGenkin1.Size = New System.Drawing.Size(10, 19)
        Me.numGenkin1.TabIndex = 346
        Me.numGenkin1.TabStop = False
        Me.numGenkin1.Text = ""
        Me.numGenkin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin1.Visible = False
        '
        'numBaikin1
        '
        Me.numBaikin1.AutoSize = False
        Me.numBaikin1.DecimalPlace = 3
        Me.numBaikin1.Enabled = False
        Me.numBaikin1.FormatText = "#,###.###"
        Me.numBaikin1.HighlightText = True
        Me.numBaikin1.Location = New System.Drawing.Point(725, 84)
        Me.numBaikin1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin1.Name = "numBaikin1"
        Me.numBaikin1.ReadOnly = True
        Me.numBaikin1.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin1.TabIndex = 347
        Me.numBaikin1.TabStop = False
        Me.numBaikin1.Text = ""
        Me.numBaikin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin1.Visible = False
        '
        'numIrisu6
        '
        Me.numIrisu6.DecimalPlace = 3
        Me.numIrisu6.FormatText = "#,###.###"
        Me.numIrisu6.HighlightText = True
        Me.numIrisu6.Location = New System.Drawing.Point(436, 270)
        Me.numIrisu6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.ReadOnly = True
        Me.numIrisu6.Size = New System.Drawing.Size(71, 19)
        Me.numIrisu6.TabIndex = 118
        Me.numIrisu6.TabStop = False
        Me.numIrisu6.Text = ""
        Me.numIrisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.AutoSize = False
        Me.numTanisu6.DecimalPlace = 3
        Me.numTanisu6.FormatText = "#,###.###"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(436, 289)
        Me.numTanisu6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.ReadOnly = True
        Me.numTanisu6.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu6.TabIndex = 119
        Me.numTanisu6.TabStop = False
        Me.numTanisu6.Text = ""
        Me.numTanisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu5
        '
        Me.numIrisu5.DecimalPlace = 3
        Me.numIrisu5.FormatText = "#,###.###"
        Me.numIrisu5.HighlightText = True
        Me.numIrisu5.Location = New System.Drawing.Point(436, 229)
        Me.numIrisu5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.ReadOnly = True
        Me.numIrisu5.Size = New System.Drawing.Size(71, 19)
        Me.numIrisu5.TabIndex = 100
        Me.numIrisu5.TabStop = False
        Me.numIrisu5.Text = ""
        Me.numIrisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu5
        '
        Me.numTanisu5.AutoSize = False
        Me.numTanisu5.DecimalPlace = 3
        Me.numTanisu5.FormatText = "#,###.###"
        Me.numTanisu5.HighlightText = True
        Me.numTanisu5.Location = New System.Drawing.Point(436, 248)
        Me.numTanisu5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.ReadOnly = True
        Me.numTanisu5.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu5.TabIndex = 101
        Me.numTanisu5.TabStop = False
        Me.numTanisu5.Text = ""
        Me.numTanisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu4
        '
        Me.numIrisu4.DecimalPlace = 3
        Me.numIrisu4.FormatText = "#,###.###"
        Me.numIrisu4.HighlightText = True
        Me.numIrisu4.Location = New System.Drawing.Point(436, 188)
        Me.numIrisu4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.ReadOnly = True
        Me.numIrisu4.Size = New System.Drawing.Size(71, 19)
        Me.numIrisu4.TabIndex = 82
        Me.numIrisu4.TabStop = False
        Me.numIrisu4.Text = ""
        Me.numIrisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.AutoSize = False
        Me.numTanisu4.DecimalPlace = 3
        Me.numTanisu4.FormatText = "#,###.###"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(436, 207)
        Me.numTanisu4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.ReadOnly = True
        Me.numTanisu4.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu4.TabIndex = 83
        Me.numTanisu4.TabStop = False
        Me.numTanisu4.Text = ""
        Me.numTanisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu3
        '
        Me.numIrisu3.DecimalPlace = 3
        Me.numIrisu3.FormatText = "#,###.###"
        Me.numIrisu3.HighlightText = True
        Me.numIrisu3.Location = New System.Drawing.Point(436, 147)
        Me.numIrisu3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.ReadOnly = True
        Me.numIrisu3.Size = New System.Drawing.Size(71, 19)
        Me.numIrisu3.TabIndex = 64
        Me.numIrisu3.TabStop = False
        Me.numIrisu3.Text = ""
        Me.numIrisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.AutoSize = False
        Me.numTanisu3.DecimalPlace = 3
        Me.numTanisu3.FormatText = "#,###.###"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(436, 166)
        Me.numTanisu3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.ReadOnly = True
        Me.numTanisu3.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu3.TabIndex = 65
        Me.numTanisu3.TabStop = False
        Me.numTanisu3.Text = ""
        Me.numTanisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numIrisu2
        '
        Me.numIrisu2.DecimalPlace = 3
        Me.numIrisu2.FormatText = "#,###.###"
        Me.numIrisu2.HighlightText = True
        Me.numIrisu2.Location = New System.Drawing.Point(436, 106)
        Me.numIrisu2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.ReadOnly = True
        Me.numIrisu2.Size = New System.Drawing.Size(71, 19)
        Me.numIrisu2.TabIndex = 46
        Me.numIrisu2.TabStop = False
        Me.numIrisu2.Text = ""
        Me.numIrisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.AutoSize = False
        Me.numTanisu2.DecimalPlace = 3
        Me.numTanisu2.FormatText = "#,###.###"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(436, 125)
        Me.numTanisu2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.ReadOnly = True
        Me.numTanisu2.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu2.TabIndex = 47
        Me.numTanisu2.TabStop = False
        Me.numTanisu2.Text = ""
        Me.numTanisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblIrisu
        '
        Me.lblIrisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrisu.Location = New System.Drawing.Point(437, 25)
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Size = New System.Drawing.Size(70, 19)
        Me.lblIrisu.TabIndex = 10
        Me.lblIrisu.Text = "入数"
        Me.lblIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanisu
        '
        Me.lblTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisu.Location = New System.Drawing.Point(437, 44)
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Size = New System.Drawing.Size(70, 19)
        Me.lblTanisu.TabIndex = 11
        Me.lblTanisu.Text = "発注単位数"
        Me.lblTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numIrisu1
        '
        Me.numIrisu1.DecimalPlace = 3
        Me.numIrisu1.FormatText = "#,###.###"
        Me.numIrisu1.HighlightText = True
        Me.numIrisu1.Location = New System.Drawing.Point(436, 65)
        Me.numIrisu1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.ReadOnly = True
        Me.numIrisu1.Size = New System.Drawing.Size(71, 19)
        Me.numIrisu1.TabIndex = 28
        Me.numIrisu1.TabStop = False
        Me.numIrisu1.Text = ""
        Me.numIrisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu1
        '
        Me.numTanisu1.AutoSize = False
        Me.numTanisu1.DecimalPlace = 3
        Me.numTanisu1.FormatText = "#,###.###"
        Me.numTanisu1.HighlightText = True
        Me.numTanisu1.Location = New System.Drawing.Point(436, 84)
        Me.numTanisu1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.ReadOnly = True
        Me.numTanisu1.Size = New System.Drawing.Size(71, 20)
        Me.numTanisu1.TabIndex = 29
        Me.numTanisu1.TabStop = False
        Me.numTanisu1.Text = ""
        Me.numTanisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboReason6
        '
        Me.cboReason6.Location = New System.Drawing.Point(649, 289)
        Me.cboReason6.Name = "cboReason6"
        Me.cboReason6.Size = New System.Drawing.Size(86, 20)
        Me.cboReason6.TabIndex = 125
        '
        'numSuryoBF6
        '
        Me.numSuryoBF6.DecimalPlace = 3
        Me.numSuryoBF6.FormatText = "#,###.###"
        Me.numSuryoBF6.HighlightText = True
        Me.numSuryoBF6.Location = New System.Drawing.Point(507, 270)
        Me.numSuryoBF6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF6.Name = "numSuryoBF6"
        Me.numSuryoBF6.ReadOnly = True
        Me.numSuryoBF6.Size = New System.Drawing.Size(71, 19)
        Me.numSuryoBF6.TabIndex = 120
        Me.numSuryoBF6.TabStop = False
        Me.numSuryoBF6.Text = ""
        Me.numSuryoBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF6
        '
        Me.numSuryoAF6.AutoSize = False
        Me.numSuryoAF6.DecimalPlace = 3
        Me.numSuryoAF6.FormatText = "#,###.###"
        Me.numSuryoAF6.HighlightText = True
        Me.numSuryoAF6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF6.Location = New System.Drawing.Point(507, 289)
        Me.numSuryoAF6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF6.Name = "numSuryoAF6"
        Me.numSuryoAF6.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoAF6.TabIndex = 121
        Me.numSuryoAF6.Text = ""
        Me.numSuryoAF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan6
        '
        Me.numGentan6.DecimalPlace = 3
        Me.numGentan6.FormatText = "#,###.###"
        Me.numGentan6.HighlightText = True
        Me.numGentan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan6.Location = New System.Drawing.Point(578, 270)
        Me.numGentan6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.Size = New System.Drawing.Size(71, 19)
        Me.numGentan6.TabIndex = 122
        Me.numGentan6.Text = ""
        Me.numGentan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan6
        '
        Me.numBaitan6.AutoSize = False
        Me.numBaitan6.DecimalPlace = 3
        Me.numBaitan6.FormatText = "#,###.###"
        Me.numBaitan6.HighlightText = True
        Me.numBaitan6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan6.Location = New System.Drawing.Point(578, 289)
        Me.numBaitan6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan6.Name = "numBaitan6"
        Me.numBaitan6.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan6.TabIndex = 123
        Me.numBaitan6.Text = ""
        Me.numBaitan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtFreeC6
        '
        Me.txtFreeC6.AllowLower = False
        Me.txtFreeC6.AllowNumber = False
        Me.txtFreeC6.AllowUpper = False
        Me.txtFreeC6.AutoSize = False
        Me.txtFreeC6.HankakuOnly = False
        Me.txtFreeC6.HighlightText = True
        Me.txtFreeC6.Location = New System.Drawing.Point(302, 289)
        Me.txtFreeC6.MaxLength = 50
        Me.txtFreeC6.Name = "txtFreeC6"
        Me.txtFreeC6.ReadOnly = True
        Me.txtFreeC6.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeC6.TabIndex = 116
        Me.txtFreeC6.TabStop = False
        Me.txtFreeC6.Text = ""
        Me.txtFreeC6.ZenkakuOnly = False
        '
        'txtFreeD6
        '
        Me.txtFreeD6.AllowLower = False
        Me.txtFreeD6.AllowNumber = False
        Me.txtFreeD6.AllowUpper = False
        Me.txtFreeD6.AutoSize = False
        Me.txtFreeD6.HankakuOnly = False
        Me.txtFreeD6.HighlightText = True
        Me.txtFreeD6.Location = New System.Drawing.Point(369, 289)
        Me.txtFreeD6.MaxLength = 50
        Me.txtFreeD6.Name = "txtFreeD6"
        Me.txtFreeD6.ReadOnly = True
        Me.txtFreeD6.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeD6.TabIndex = 117
        Me.txtFreeD6.TabStop = False
        Me.txtFreeD6.Text = ""
        Me.txtFreeD6.ZenkakuOnly = False
        '
        'txtFreeB6
        '
        Me.txtFreeB6.AllowLower = False
        Me.txtFreeB6.AllowNumber = False
        Me.txtFreeB6.AllowUpper = False
        Me.txtFreeB6.AutoSize = False
        Me.txtFreeB6.HankakuOnly = False
        Me.txtFreeB6.HighlightText = True
        Me.txtFreeB6.Location = New System.Drawing.Point(200, 289)
        Me.txtFreeB6.MaxLength = 50
        Me.txtFreeB6.Name = "txtFreeB6"
        Me.txtFreeB6.ReadOnly = True
        Me.txtFreeB6.Size = New System.Drawing.Size(102, 20)
        Me.txtFreeB6.TabIndex = 115
        Me.txtFreeB6.TabStop = False
        Me.txtFreeB6.Text = ""
        Me.txtFreeB6.ZenkakuOnly = False
        '
        'txtShoNM6
        '
        Me.txtShoNM6.AllowLower = False
        Me.txtShoNM6.AllowNumber = False
        Me.txtShoNM6.AllowUpper = False
        Me.txtShoNM6.HankakuOnly = False
        Me.txtShoNM6.HighlightText = True
        Me.txtShoNM6.Location = New System.Drawing.Point(302, 270)
        Me.txtShoNM6.MaxLength = 50
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.ReadOnly = True
        Me.txtShoNM6.Size = New System.Drawing.Size(134, 19)
        Me.txtShoNM6.TabIndex = 114
        Me.txtShoNM6.TabStop = False
        Me.txtShoNM6.Text = ""
        Me.txtShoNM6.ZenkakuOnly = False
        '
        'txtShoCD6
        '
        Me.txtShoCD6.AllowLower = False
        Me.txtShoCD6.AllowNumber = False
        Me.txtShoCD6.AllowUpper = False
        Me.txtShoCD6.HankakuOnly = False
        Me.txtShoCD6.HighlightText = True
        Me.txtShoCD6.Location = New System.Drawing.Point(200, 270)
        Me.txtShoCD6.MaxLength = 50
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.ReadOnly = True
        Me.txtShoCD6.Size = New System.Drawing.Size(102, 19)
        Me.txtShoCD6.TabIndex = 113
        Me.txtShoCD6.TabStop = False
        Me.txtShoCD6.Text = ""
        Me.txtShoCD6.ZenkakuOnly = False
        '
        'txtFreeA6
        '
        Me.txtFreeA6.AllowLower = False
        Me.txtFreeA6.AllowNumber = False
        Me.txtFreeA6.AllowUpper = False
        Me.txtFreeA6.AutoSize = False
        Me.txtFreeA6.HankakuOnly = False
        Me.txtFreeA6.HighlightText = True
        Me.txtFreeA6.Location = New System.Drawing.Point(112, 289)
        Me.txtFreeA6.MaxLength = 50
        Me.txtFreeA6.Name = "txtFreeA6"
        Me.txtFreeA6.ReadOnly = True
        Me.txtFreeA6.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeA6.TabIndex = 112
        Me.txtFreeA6.TabStop = False
        Me.txtFreeA6.Text = ""
        Me.txtFreeA6.ZenkakuOnly = False
        '
        'txtDenGyo6
        '
        Me.txtDenGyo6.AllowLower = False
        Me.txtDenGyo6.AllowNumber = False
        Me.txtDenGyo6.AllowUpper = False
        Me.txtDenGyo6.AutoSize = False
        Me.txtDenGyo6.HankakuOnly = False
        Me.txtDenGyo6.HighlightText = True
        Me.txtDenGyo6.Location = New System.Drawing.Point(88, 289)
        Me.txtDenGyo6.MaxLength = 50
        Me.txtDenGyo6.Name = "txtDenGyo6"
        Me.txtDenGyo6.ReadOnly = True
        Me.txtDenGyo6.Size = New System.Drawing.Size(24, 20)
        Me.txtDenGyo6.TabIndex = 111
        Me.txtDenGyo6.TabStop = False
        Me.txtDenGyo6.Text = ""
        Me.txtDenGyo6.ZenkakuOnly = False
        '
        'txtMiseNM6
        '
        Me.txtMiseNM6.AllowLower = False
        Me.txtMiseNM6.AllowNumber = False
        Me.txtMiseNM6.AllowUpper = False
        Me.txtMiseNM6.HankakuOnly = False
        Me.txtMiseNM6.HighlightText = True
        Me.txtMiseNM6.Location = New System.Drawing.Point(88, 270)
        Me.txtMiseNM6.MaxLength = 50
        Me.txtMiseNM6.Name = "txtMiseNM6"
        Me.txtMiseNM6.ReadOnly = True
        Me.txtMiseNM6.Size = New System.Drawing.Size(112, 19)
        Me.txtMiseNM6.TabIndex = 109
        Me.txtMiseNM6.TabStop = False
        Me.txtMiseNM6.Text = ""
        Me.txtMiseNM6.ZenkakuOnly = False
        '
        'txtMiseCD6
        '
        Me.txtMiseCD6.AllowLower = False
        Me.txtMiseCD6.AllowNumber = False
        Me.txtMiseCD6.AllowUpper = False
        Me.txtMiseCD6.HankakuOnly = False
        Me.txtMiseCD6.HighlightText = True
        Me.txtMiseCD6.Location = New System.Drawing.Point(15, 270)
        Me.txtMiseCD6.MaxLength = 50
        Me.txtMiseCD6.Name = "txtMiseCD6"
        Me.txtMiseCD6.ReadOnly = True
        Me.txtMiseCD6.Size = New System.Drawing.Size(73, 19)
        Me.txtMiseCD6.TabIndex = 108
        Me.txtMiseCD6.TabStop = False
        Me.txtMiseCD6.Text = ""
        Me.txtMiseCD6.ZenkakuOnly = False
        '
        'txtDenNo6
        '
        Me.txtDenNo6.AllowLower = False
        Me.txtDenNo6.AllowNumber = False
        Me.txtDenNo6.AllowUpper = False
        Me.txtDenNo6.AutoSize = False
        Me.txtDenNo6.HankakuOnly = False
        Me.txtDenNo6.HighlightText = True
        Me.txtDenNo6.Location = New System.Drawing.Point(15, 289)
        Me.txtDenNo6.MaxLength = 50
        Me.txtDenNo6.Name = "txtDenNo6"
        Me.txtDenNo6.ReadOnly = True
        Me.txtDenNo6.Size = New System.Drawing.Size(73, 20)
        Me.txtDenNo6.TabIndex = 110
        Me.txtDenNo6.TabStop = False
        Me.txtDenNo6.Text = ""
        Me.txtDenNo6.ZenkakuOnly = False
        '
        'dtpNouhinbi6
        '
        Me.dtpNouhinbi6.Enabled = False
        Me.dtpNouhinbi6.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi6.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi6.Location = New System.Drawing.Point(649, 270)
        Me.dtpNouhinbi6.Name = "dtpNouhinbi6"
        Me.dtpNouhinbi6.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi6.TabIndex = 124
        '
        'cboReason5
        '
        Me.cboReason5.Location = New System.Drawing.Point(649, 248)
        Me.cboReason5.Name = "cboReason5"
        Me.cboReason5.Size = New System.Drawing.Size(86, 20)
        Me.cboReason5.TabIndex = 107
        '
        'numSuryoBF5
        '
        Me.numSuryoBF5.DecimalPlace = 3
        Me.numSuryoBF5.FormatText = "#,###.###"
        Me.numSuryoBF5.HighlightText = True
        Me.numSuryoBF5.Location = New System.Drawing.Point(507, 229)
        Me.numSuryoBF5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF5.Name = "numSuryoBF5"
        Me.numSuryoBF5.ReadOnly = True
        Me.numSuryoBF5.Size = New System.Drawing.Size(71, 19)
        Me.numSuryoBF5.TabIndex = 102
        Me.numSuryoBF5.TabStop = False
        Me.numSuryoBF5.Text = ""
        Me.numSuryoBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF5
        '
        Me.numSuryoAF5.AutoSize = False
        Me.numSuryoAF5.DecimalPlace = 3
        Me.numSuryoAF5.FormatText = "#,###.###"
        Me.numSuryoAF5.HighlightText = True
        Me.numSuryoAF5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF5.Location = New System.Drawing.Point(507, 248)
        Me.numSuryoAF5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF5.Name = "numSuryoAF5"
        Me.numSuryoAF5.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoAF5.TabIndex = 103
        Me.numSuryoAF5.Text = ""
        Me.numSuryoAF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan5
        '
        Me.numGentan5.DecimalPlace = 3
        Me.numGentan5.FormatText = "#,###.###"
        Me.numGentan5.HighlightText = True
        Me.numGentan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan5.Location = New System.Drawing.Point(578, 229)
        Me.numGentan5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.Size = New System.Drawing.Size(71, 19)
        Me.numGentan5.TabIndex = 104
        Me.numGentan5.Text = ""
        Me.numGentan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan5
        '
        Me.numBaitan5.AutoSize = False
        Me.numBaitan5.DecimalPlace = 3
        Me.numBaitan5.FormatText = "#,###.###"
        Me.numBaitan5.HighlightText = True
        Me.numBaitan5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan5.Location = New System.Drawing.Point(578, 248)
        Me.numBaitan5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan5.Name = "numBaitan5"
        Me.numBaitan5.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan5.TabIndex = 105
        Me.numBaitan5.Text = ""
        Me.numBaitan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtFreeC5
        '
        Me.txtFreeC5.AllowLower = False
        Me.txtFreeC5.AllowNumber = False
        Me.txtFreeC5.AllowUpper = False
        Me.txtFreeC5.AutoSize = False
        Me.txtFreeC5.HankakuOnly = False
        Me.txtFreeC5.HighlightText = True
        Me.txtFreeC5.Location = New System.Drawing.Point(302, 248)
        Me.txtFreeC5.MaxLength = 50
        Me.txtFreeC5.Name = "txtFreeC5"
        Me.txtFreeC5.ReadOnly = True
        Me.txtFreeC5.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeC5.TabIndex = 98
        Me.txtFreeC5.TabStop = False
        Me.txtFreeC5.Text = ""
        Me.txtFreeC5.ZenkakuOnly = False
        '
        'txtFreeD5
        '
        Me.txtFreeD5.AllowLower = False
        Me.txtFreeD5.AllowNumber = False
        Me.txtFreeD5.AllowUpper = False
        Me.txtFreeD5.AutoSize = False
        Me.txtFreeD5.HankakuOnly = False
        Me.txtFreeD5.HighlightText = True
        Me.txtFreeD5.Location = New System.Drawing.Point(369, 248)
        Me.txtFreeD5.MaxLength = 50
        Me.txtFreeD5.Name = "txtFreeD5"
        Me.txtFreeD5.ReadOnly = True
        Me.txtFreeD5.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeD5.TabIndex = 99
        Me.txtFreeD5.TabStop = False
        Me.txtFreeD5.Text = ""
        Me.txtFreeD5.ZenkakuOnly = False
        '
        'txtFreeB5
        '
        Me.txtFreeB5.AllowLower = False
        Me.txtFreeB5.AllowNumber = False
        Me.txtFreeB5.AllowUpper = False
        Me.txtFreeB5.AutoSize = False
        Me.txtFreeB5.HankakuOnly = False
        Me.txtFreeB5.HighlightText = True
        Me.txtFreeB5.Location = New System.Drawing.Point(200, 248)
        Me.txtFreeB5.MaxLength = 50
        Me.txtFreeB5.Name = "txtFreeB5"
        Me.txtFreeB5.ReadOnly = True
        Me.txtFreeB5.Size = New System.Drawing.Size(102, 20)
        Me.txtFreeB5.TabIndex = 97
        Me.txtFreeB5.TabStop = False
        Me.txtFreeB5.Text = ""
        Me.txtFreeB5.ZenkakuOnly = False
        '
        'txtShoNM5
        '
        Me.txtShoNM5.AllowLower = False
        Me.txtShoNM5.AllowNumber = False
        Me.txtShoNM5.AllowUpper = False
        Me.txtShoNM5.HankakuOnly = False
        Me.txtShoNM5.HighlightText = True
        Me.txtShoNM5.Location = New System.Drawing.Point(302, 229)
        Me.txtShoNM5.MaxLength = 50
        Me.txtShoNM5.Name = "txtShoNM5"
        Me.txtShoNM5.ReadOnly = True
        Me.txtShoNM5.Size = New System.Drawing.Size(134, 19)
        Me.txtShoNM5.TabIndex = 96
        Me.txtShoNM5.TabStop = False
        Me.txtShoNM5.Text = ""
        Me.txtShoNM5.ZenkakuOnly = False
        '
        'txtShoCD5
        '
        Me.txtShoCD5.AllowLower = False
        Me.txtShoCD5.AllowNumber = False
        Me.txtShoCD5.AllowUpper = False
        Me.txtShoCD5.HankakuOnly = False
        Me.txtShoCD5.HighlightText = True
        Me.txtShoCD5.Location = New System.Drawing.Point(200, 229)
        Me.txtShoCD5.MaxLength = 50
        Me.txtShoCD5.Name = "txtShoCD5"
        Me.txtShoCD5.ReadOnly = True
        Me.txtShoCD5.Size = New System.Drawing.Size(102, 19)
        Me.txtShoCD5.TabIndex = 95
        Me.txtShoCD5.TabStop = False
        Me.txtShoCD5.Text = ""
        Me.txtShoCD5.ZenkakuOnly = False
        '
        'txtFreeA5
        '
        Me.txtFreeA5.AllowLower = False
        Me.txtFreeA5.AllowNumber = False
        Me.txtFreeA5.AllowUpper = False
        Me.txtFreeA5.AutoSize = False
        Me.txtFreeA5.HankakuOnly = False
        Me.txtFreeA5.HighlightText = True
        Me.txtFreeA5.Location = New System.Drawing.Point(112, 248)
        Me.txtFreeA5.MaxLength = 50
        Me.txtFreeA5.Name = "txtFreeA5"
        Me.txtFreeA5.ReadOnly = True
        Me.txtFreeA5.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeA5.TabIndex = 94
        Me.txtFreeA5.TabStop = False
        Me.txtFreeA5.Text = ""
        Me.txtFreeA5.ZenkakuOnly = False
        '
        'txtDenGyo5
        '
        Me.txtDenGyo5.AllowLower = False
        Me.txtDenGyo5.AllowNumber = False
        Me.txtDenGyo5.AllowUpper = False
        Me.txtDenGyo5.AutoSize = False
        Me.txtDenGyo5.HankakuOnly = False
        Me.txtDenGyo5.HighlightText = True
        Me.txtDenGyo5.Location = New System.Drawing.Point(88, 248)
        Me.txtDenGyo5.MaxLength = 50
        Me.txtDenGyo5.Name = "txtDenGyo5"
        Me.txtDenGyo5.ReadOnly = True
        Me.txtDenGyo5.Size = New System.Drawing.Size(24, 20)
        Me.txtDenGyo5.TabIndex = 93
        Me.txtDenGyo5.TabStop = False
        Me.txtDenGyo5.Text = ""
        Me.txtDenGyo5.ZenkakuOnly = False
        '
        'txtMiseNM5
        '
        Me.txtMiseNM5.AllowLower = False
        Me.txtMiseNM5.AllowNumber = False
        Me.txtMiseNM5.AllowUpper = False
        Me.txtMiseNM5.HankakuOnly = False
        Me.txtMiseNM5.HighlightText = True
        Me.txtMiseNM5.Location = New System.Drawing.Point(88, 229)
        Me.txtMiseNM5.MaxLength = 50
        Me.txtMiseNM5.Name = "txtMiseNM5"
        Me.txtMiseNM5.ReadOnly = True
        Me.txtMiseNM5.Size = New System.Drawing.Size(112, 19)
        Me.txtMiseNM5.TabIndex = 91
        Me.txtMiseNM5.TabStop = False
        Me.txtMiseNM5.Text = ""
        Me.txtMiseNM5.ZenkakuOnly = False
        '
        'txtMiseCD5
        '
        Me.txtMiseCD5.AllowLower = False
        Me.txtMiseCD5.AllowNumber = False
        Me.txtMiseCD5.AllowUpper = False
        Me.txtMiseCD5.HankakuOnly = False
        Me.txtMiseCD5.HighlightText = True
        Me.txtMiseCD5.Location = New System.Drawing.Point(15, 229)
        Me.txtMiseCD5.MaxLength = 50
        Me.txtMiseCD5.Name = "txtMiseCD5"
        Me.txtMiseCD5.ReadOnly = True
        Me.txtMiseCD5.Size = New System.Drawing.Size(73, 19)
        Me.txtMiseCD5.TabIndex = 90
        Me.txtMiseCD5.TabStop = False
        Me.txtMiseCD5.Text = ""
        Me.txtMiseCD5.ZenkakuOnly = False
        '
        'txtDenNo5
        '
        Me.txtDenNo5.AllowLower = False
        Me.txtDenNo5.AllowNumber = False
        Me.txtDenNo5.AllowUpper = False
        Me.txtDenNo5.AutoSize = False
        Me.txtDenNo5.HankakuOnly = False
        Me.txtDenNo5.HighlightText = True
        Me.txtDenNo5.Location = New System.Drawing.Point(15, 248)
        Me.txtDenNo5.MaxLength = 50
        Me.txtDenNo5.Name = "txtDenNo5"
        Me.txtDenNo5.ReadOnly = True
        Me.txtDenNo5.Size = New System.Drawing.Size(73, 20)
        Me.txtDenNo5.TabIndex = 92
        Me.txtDenNo5.TabStop = False
        Me.txtDenNo5.Text = ""
        Me.txtDenNo5.ZenkakuOnly = False
        '
        'dtpNouhinbi5
        '
        Me.dtpNouhinbi5.Enabled = False
        Me.dtpNouhinbi5.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi5.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi5.Location = New System.Drawing.Point(649, 229)
        Me.dtpNouhinbi5.Name = "dtpNouhinbi5"
        Me.dtpNouhinbi5.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi5.TabIndex = 106
        '
        'cboReason4
        '
        Me.cboReason4.Location = New System.Drawing.Point(649, 207)
        Me.cboReason4.Name = "cboReason4"
        Me.cboReason4.Size = New System.Drawing.Size(86, 20)
        Me.cboReason4.TabIndex = 89
        '
        'numSuryoBF4
        '
        Me.numSuryoBF4.DecimalPlace = 3
        Me.numSuryoBF4.FormatText = "#,###.###"
        Me.numSuryoBF4.HighlightText = True
        Me.numSuryoBF4.Location = New System.Drawing.Point(507, 188)
        Me.numSuryoBF4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF4.Name = "numSuryoBF4"
        Me.numSuryoBF4.ReadOnly = True
        Me.numSuryoBF4.Size = New System.Drawing.Size(71, 19)
        Me.numSuryoBF4.TabIndex = 84
        Me.numSuryoBF4.TabStop = False
        Me.numSuryoBF4.Text = ""
        Me.numSuryoBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF4
        '
        Me.numSuryoAF4.AutoSize = False
        Me.numSuryoAF4.DecimalPlace = 3
        Me.numSuryoAF4.FormatText = "#,###.###"
        Me.numSuryoAF4.HighlightText = True
        Me.numSuryoAF4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF4.Location = New System.Drawing.Point(507, 207)
        Me.numSuryoAF4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF4.Name = "numSuryoAF4"
        Me.numSuryoAF4.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoAF4.TabIndex = 85
        Me.numSuryoAF4.Text = ""
        Me.numSuryoAF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan4
        '
        Me.numGentan4.DecimalPlace = 3
        Me.numGentan4.FormatText = "#,###.###"
        Me.numGentan4.HighlightText = True
        Me.numGentan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan4.Location = New System.Drawing.Point(578, 188)
        Me.numGentan4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.Size = New System.Drawing.Size(71, 19)
        Me.numGentan4.TabIndex = 86
        Me.numGentan4.Text = ""
        Me.numGentan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan4
        '
        Me.numBaitan4.AutoSize = False
        Me.numBaitan4.DecimalPlace = 3
        Me.numBaitan4.FormatText = "#,###.###"
        Me.numBaitan4.HighlightText = True
        Me.numBaitan4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan4.Location = New System.Drawing.Point(578, 207)
        Me.numBaitan4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan4.Name = "numBaitan4"
        Me.numBaitan4.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan4.TabIndex = 87
        Me.numBaitan4.Text = ""
        Me.numBaitan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtFreeC4
        '
        Me.txtFreeC4.AllowLower = False
        Me.txtFreeC4.AllowNumber = False
        Me.txtFreeC4.AllowUpper = False
        Me.txtFreeC4.AutoSize = False
        Me.txtFreeC4.HankakuOnly = False
        Me.txtFreeC4.HighlightText = True
        Me.txtFreeC4.Location = New System.Drawing.Point(302, 207)
        Me.txtFreeC4.MaxLength = 50
        Me.txtFreeC4.Name = "txtFreeC4"
        Me.txtFreeC4.ReadOnly = True
        Me.txtFreeC4.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeC4.TabIndex = 80
        Me.txtFreeC4.TabStop = False
        Me.txtFreeC4.Text = ""
        Me.txtFreeC4.ZenkakuOnly = False
        '
        'txtFreeD4
        '
        Me.txtFreeD4.AllowLower = False
        Me.txtFreeD4.AllowNumber = False
        Me.txtFreeD4.AllowUpper = False
        Me.txtFreeD4.AutoSize = False
        Me.txtFreeD4.HankakuOnly = False
        Me.txtFreeD4.HighlightText = True
        Me.txtFreeD4.Location = New System.Drawing.Point(369, 207)
        Me.txtFreeD4.MaxLength = 50
        Me.txtFreeD4.Name = "txtFreeD4"
        Me.txtFreeD4.ReadOnly = True
        Me.txtFreeD4.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeD4.TabIndex = 81
        Me.txtFreeD4.TabStop = False
        Me.txtFreeD4.Text = ""
        Me.txtFreeD4.ZenkakuOnly = False
        '
        'txtFreeB4
        '
        Me.txtFreeB4.AllowLower = False
        Me.txtFreeB4.AllowNumber = False
        Me.txtFreeB4.AllowUpper = False
        Me.txtFreeB4.AutoSize = False
        Me.txtFreeB4.HankakuOnly = False
        Me.txtFreeB4.HighlightText = True
        Me.txtFreeB4.Location = New System.Drawing.Point(200, 207)
        Me.txtFreeB4.MaxLength = 50
        Me.txtFreeB4.Name = "txtFreeB4"
        Me.txtFreeB4.ReadOnly = True
        Me.txtFreeB4.Size = New System.Drawing.Size(102, 20)
        Me.txtFreeB4.TabIndex = 79
        Me.txtFreeB4.TabStop = False
        Me.txtFreeB4.Text = ""
        Me.txtFreeB4.ZenkakuOnly = False
        '
        'txtShoNM4
        '
        Me.txtShoNM4.AllowLower = False
        Me.txtShoNM4.AllowNumber = False
        Me.txtShoNM4.AllowUpper = False
        Me.txtShoNM4.HankakuOnly = False
        Me.txtShoNM4.HighlightText = True
        Me.txtShoNM4.Location = New System.Drawing.Point(302, 188)
        Me.txtShoNM4.MaxLength = 50
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.ReadOnly = True
        Me.txtShoNM4.Size = New System.Drawing.Size(134, 19)
        Me.txtShoNM4.TabIndex = 78
        Me.txtShoNM4.TabStop = False
        Me.txtShoNM4.Text = ""
        Me.txtShoNM4.ZenkakuOnly = False
        '
        'txtShoCD4
        '
        Me.txtShoCD4.AllowLower = False
        Me.txtShoCD4.AllowNumber = False
        Me.txtShoCD4.AllowUpper = False
        Me.txtShoCD4.HankakuOnly = False
        Me.txtShoCD4.HighlightText = True
        Me.txtShoCD4.Location = New System.Drawing.Point(200, 188)
        Me.txtShoCD4.MaxLength = 50
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.ReadOnly = True
        Me.txtShoCD4.Size = New System.Drawing.Size(102, 19)
        Me.txtShoCD4.TabIndex = 77
        Me.txtShoCD4.TabStop = False
        Me.txtShoCD4.Text = ""
        Me.txtShoCD4.ZenkakuOnly = False
        '
        'txtFreeA4
        '
        Me.txtFreeA4.AllowLower = False
        Me.txtFreeA4.AllowNumber = False
        Me.txtFreeA4.AllowUpper = False
        Me.txtFreeA4.AutoSize = False
        Me.txtFreeA4.HankakuOnly = False
        Me.txtFreeA4.HighlightText = True
        Me.txtFreeA4.Location = New System.Drawing.Point(112, 207)
        Me.txtFreeA4.MaxLength = 50
        Me.txtFreeA4.Name = "txtFreeA4"
        Me.txtFreeA4.ReadOnly = True
        Me.txtFreeA4.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeA4.TabIndex = 76
        Me.txtFreeA4.TabStop = False
        Me.txtFreeA4.Text = ""
        Me.txtFreeA4.ZenkakuOnly = False
        '
        'txtDenGyo4
        '
        Me.txtDenGyo4.AllowLower = False
        Me.txtDenGyo4.AllowNumber = False
        Me.txtDenGyo4.AllowUpper = False
        Me.txtDenGyo4.AutoSize = False
        Me.txtDenGyo4.HankakuOnly = False
        Me.txtDenGyo4.HighlightText = True
        Me.txtDenGyo4.Location = New System.Drawing.Point(88, 207)
        Me.txtDenGyo4.MaxLength = 50
        Me.txtDenGyo4.Name = "txtDenGyo4"
        Me.txtDenGyo4.ReadOnly = True
        Me.txtDenGyo4.Size = New System.Drawing.Size(24, 20)
        Me.txtDenGyo4.TabIndex = 75
        Me.txtDenGyo4.TabStop = False
        Me.txtDenGyo4.Text = ""
        Me.txtDenGyo4.ZenkakuOnly = False
        '
        'txtMiseNM4
        '
        Me.txtMiseNM4.AllowLower = False
        Me.txtMiseNM4.AllowNumber = False
        Me.txtMiseNM4.AllowUpper = False
        Me.txtMiseNM4.HankakuOnly = False
        Me.txtMiseNM4.HighlightText = True
        Me.txtMiseNM4.Location = New System.Drawing.Point(88, 188)
        Me.txtMiseNM4.MaxLength = 50
        Me.txtMiseNM4.Name = "txtMiseNM4"
        Me.txtMiseNM4.ReadOnly = True
        Me.txtMiseNM4.Size = New System.Drawing.Size(112, 19)
        Me.txtMiseNM4.TabIndex = 73
        Me.txtMiseNM4.TabStop = False
        Me.txtMiseNM4.Text = ""
        Me.txtMiseNM4.ZenkakuOnly = False
        '
        'txtMiseCD4
        '
        Me.txtMiseCD4.AllowLower = False
        Me.txtMiseCD4.AllowNumber = False
        Me.txtMiseCD4.AllowUpper = False
        Me.txtMiseCD4.HankakuOnly = False
        Me.txtMiseCD4.HighlightText = True
        Me.txtMiseCD4.Location = New System.Drawing.Point(15, 188)
        Me.txtMiseCD4.MaxLength = 50
        Me.txtMiseCD4.Name = "txtMiseCD4"
        Me.txtMiseCD4.ReadOnly = True
        Me.txtMiseCD4.Size = New System.Drawing.Size(73, 19)
        Me.txtMiseCD4.TabIndex = 72
        Me.txtMiseCD4.TabStop = False
        Me.txtMiseCD4.Text = ""
        Me.txtMiseCD4.ZenkakuOnly = False
        '
        'txtDenNo4
        '
        Me.txtDenNo4.AllowLower = False
        Me.txtDenNo4.AllowNumber = False
        Me.txtDenNo4.AllowUpper = False
        Me.txtDenNo4.AutoSize = False
        Me.txtDenNo4.HankakuOnly = False
        Me.txtDenNo4.HighlightText = True
        Me.txtDenNo4.Location = New System.Drawing.Point(15, 207)
        Me.txtDenNo4.MaxLength = 50
        Me.txtDenNo4.Name = "txtDenNo4"
        Me.txtDenNo4.ReadOnly = True
        Me.txtDenNo4.Size = New System.Drawing.Size(73, 20)
        Me.txtDenNo4.TabIndex = 74
        Me.txtDenNo4.TabStop = False
        Me.txtDenNo4.Text = ""
        Me.txtDenNo4.ZenkakuOnly = False
        '
        'dtpNouhinbi4
        '
        Me.dtpNouhinbi4.Enabled = False
        Me.dtpNouhinbi4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi4.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi4.Location = New System.Drawing.Point(649, 188)
        Me.dtpNouhinbi4.Name = "dtpNouhinbi4"
        Me.dtpNouhinbi4.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi4.TabIndex = 88
        '
        'cboReason3
        '
        Me.cboReason3.Location = New System.Drawing.Point(649, 166)
        Me.cboReason3.Name = "cboReason3"
        Me.cboReason3.Size = New System.Drawing.Size(86, 20)
        Me.cboReason3.TabIndex = 71
        '
        'numSuryoBF3
        '
        Me.numSuryoBF3.DecimalPlace = 3
        Me.numSuryoBF3.FormatText = "#,###.###"
        Me.numSuryoBF3.HighlightText = True
        Me.numSuryoBF3.Location = New System.Drawing.Point(507, 147)
        Me.numSuryoBF3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF3.Name = "numSuryoBF3"
        Me.numSuryoBF3.ReadOnly = True
        Me.numSuryoBF3.Size = New System.Drawing.Size(71, 19)
        Me.numSuryoBF3.TabIndex = 66
        Me.numSuryoBF3.TabStop = False
        Me.numSuryoBF3.Text = ""
        Me.numSuryoBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF3
        '
        Me.numSuryoAF3.AutoSize = False
        Me.numSuryoAF3.DecimalPlace = 3
        Me.numSuryoAF3.FormatText = "#,###.###"
        Me.numSuryoAF3.HighlightText = True
        Me.numSuryoAF3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF3.Location = New System.Drawing.Point(507, 166)
        Me.numSuryoAF3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF3.Name = "numSuryoAF3"
        Me.numSuryoAF3.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoAF3.TabIndex = 67
        Me.numSuryoAF3.Text = ""
        Me.numSuryoAF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan3
        '
        Me.numGentan3.DecimalPlace = 3
        Me.numGentan3.FormatText = "#,###.###"
        Me.numGentan3.HighlightText = True
        Me.numGentan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan3.Location = New System.Drawing.Point(578, 147)
        Me.numGentan3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.Size = New System.Drawing.Size(71, 19)
        Me.numGentan3.TabIndex = 68
        Me.numGentan3.Text = ""
        Me.numGentan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan3
        '
        Me.numBaitan3.AutoSize = False
        Me.numBaitan3.DecimalPlace = 3
        Me.numBaitan3.FormatText = "#,###.###"
        Me.numBaitan3.HighlightText = True
        Me.numBaitan3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan3.Location = New System.Drawing.Point(578, 166)
        Me.numBaitan3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan3.Name = "numBaitan3"
        Me.numBaitan3.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan3.TabIndex = 69
        Me.numBaitan3.Text = ""
        Me.numBaitan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtFreeC3
        '
        Me.txtFreeC3.AllowLower = False
        Me.txtFreeC3.AllowNumber = False
        Me.txtFreeC3.AllowUpper = False
        Me.txtFreeC3.AutoSize = False
        Me.txtFreeC3.HankakuOnly = False
        Me.txtFreeC3.HighlightText = True
        Me.txtFreeC3.Location = New System.Drawing.Point(302, 166)
        Me.txtFreeC3.MaxLength = 50
        Me.txtFreeC3.Name = "txtFreeC3"
        Me.txtFreeC3.ReadOnly = True
        Me.txtFreeC3.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeC3.TabIndex = 62
        Me.txtFreeC3.TabStop = False
        Me.txtFreeC3.Text = ""
        Me.txtFreeC3.ZenkakuOnly = False
        '
        'txtFreeD3
        '
        Me.txtFreeD3.AllowLower = False
        Me.txtFreeD3.AllowNumber = False
        Me.txtFreeD3.AllowUpper = False
        Me.txtFreeD3.AutoSize = False
        Me.txtFreeD3.HankakuOnly = False
        Me.txtFreeD3.HighlightText = True
        Me.txtFreeD3.Location = New System.Drawing.Point(369, 166)
        Me.txtFreeD3.MaxLength = 50
        Me.txtFreeD3.Name = "txtFreeD3"
        Me.txtFreeD3.ReadOnly = True
        Me.txtFreeD3.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeD3.TabIndex = 63
        Me.txtFreeD3.TabStop = False
        Me.txtFreeD3.Text = ""
        Me.txtFreeD3.ZenkakuOnly = False
        '
        'txtFreeB3
        '
        Me.txtFreeB3.AllowLower = False
        Me.txtFreeB3.AllowNumber = False
        Me.txtFreeB3.AllowUpper = False
        Me.txtFreeB3.AutoSize = False
        Me.txtFreeB3.HankakuOnly = False
        Me.txtFreeB3.HighlightText = True
        Me.txtFreeB3.Location = New System.Drawing.Point(200, 166)
        Me.txtFreeB3.MaxLength = 50
        Me.txtFreeB3.Name = "txtFreeB3"
        Me.txtFreeB3.ReadOnly = True
        Me.txtFreeB3.Size = New System.Drawing.Size(102, 20)
        Me.txtFreeB3.TabIndex = 61
        Me.txtFreeB3.TabStop = False
        Me.txtFreeB3.Text = ""
        Me.txtFreeB3.ZenkakuOnly = False
        '
        'txtShoNM3
        '
        Me.txtShoNM3.AllowLower = False
        Me.txtShoNM3.AllowNumber = False
        Me.txtShoNM3.AllowUpper = False
        Me.txtShoNM3.HankakuOnly = False
        Me.txtShoNM3.HighlightText = True
        Me.txtShoNM3.Location = New System.Drawing.Point(302, 147)
        Me.txtShoNM3.MaxLength = 50
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.ReadOnly = True
        Me.txtShoNM3.Size = New System.Drawing.Size(134, 19)
        Me.txtShoNM3.TabIndex = 60
        Me.txtShoNM3.TabStop = False
        Me.txtShoNM3.Text = ""
        Me.txtShoNM3.ZenkakuOnly = False
        '
        'txtShoCD3
        '
        Me.txtShoCD3.AllowLower = False
        Me.txtShoCD3.AllowNumber = False
        Me.txtShoCD3.AllowUpper = False
        Me.txtShoCD3.HankakuOnly = False
        Me.txtShoCD3.HighlightText = True
        Me.txtShoCD3.Location = New System.Drawing.Point(200, 147)
        Me.txtShoCD3.MaxLength = 50
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.ReadOnly = True
        Me.txtShoCD3.Size = New System.Drawing.Size(102, 19)
        Me.txtShoCD3.TabIndex = 59
        Me.txtShoCD3.TabStop = False
        Me.txtShoCD3.Text = ""
        Me.txtShoCD3.ZenkakuOnly = False
        '
        'txtFreeA3
        '
        Me.txtFreeA3.AllowLower = False
        Me.txtFreeA3.AllowNumber = False
        Me.txtFreeA3.AllowUpper = False
        Me.txtFreeA3.AutoSize = False
        Me.txtFreeA3.HankakuOnly = False
        Me.txtFreeA3.HighlightText = True
        Me.txtFreeA3.Location = New System.Drawing.Point(112, 166)
        Me.txtFreeA3.MaxLength = 50
        Me.txtFreeA3.Name = "txtFreeA3"
        Me.txtFreeA3.ReadOnly = True
        Me.txtFreeA3.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeA3.TabIndex = 58
        Me.txtFreeA3.TabStop = False
        Me.txtFreeA3.Text = ""
        Me.txtFreeA3.ZenkakuOnly = False
        '
        'txtDenGyo3
        '
        Me.txtDenGyo3.AllowLower = False
        Me.txtDenGyo3.AllowNumber = False
        Me.txtDenGyo3.AllowUpper = False
        Me.txtDenGyo3.AutoSize = False
        Me.txtDenGyo3.HankakuOnly = False
        Me.txtDenGyo3.HighlightText = True
        Me.txtDenGyo3.Location = New System.Drawing.Point(88, 166)
        Me.txtDenGyo3.MaxLength = 50
        Me.txtDenGyo3.Name = "txtDenGyo3"
        Me.txtDenGyo3.ReadOnly = True
        Me.txtDenGyo3.Size = New System.Drawing.Size(24, 20)
        Me.txtDenGyo3.TabIndex = 57
        Me.txtDenGyo3.TabStop = False
        Me.txtDenGyo3.Text = ""
        Me.txtDenGyo3.ZenkakuOnly = False
        '
        'txtMiseNM3
        '
        Me.txtMiseNM3.AllowLower = False
        Me.txtMiseNM3.AllowNumber = False
        Me.txtMiseNM3.AllowUpper = False
        Me.txtMiseNM3.HankakuOnly = False
        Me.txtMiseNM3.HighlightText = True
        Me.txtMiseNM3.Location = New System.Drawing.Point(88, 147)
        Me.txtMiseNM3.MaxLength = 50
        Me.txtMiseNM3.Name = "txtMiseNM3"
        Me.txtMiseNM3.ReadOnly = True
        Me.txtMiseNM3.Size = New System.Drawing.Size(112, 19)
        Me.txtMiseNM3.TabIndex = 55
        Me.txtMiseNM3.TabStop = False
        Me.txtMiseNM3.Text = ""
        Me.txtMiseNM3.ZenkakuOnly = False
        '
        'txtMiseCD3
        '
        Me.txtMiseCD3.AllowLower = False
        Me.txtMiseCD3.AllowNumber = False
        Me.txtMiseCD3.AllowUpper = False
        Me.txtMiseCD3.HankakuOnly = False
        Me.txtMiseCD3.HighlightText = True
        Me.txtMiseCD3.Location = New System.Drawing.Point(15, 147)
        Me.txtMiseCD3.MaxLength = 50
        Me.txtMiseCD3.Name = "txtMiseCD3"
        Me.txtMiseCD3.ReadOnly = True
        Me.txtMiseCD3.Size = New System.Drawing.Size(73, 19)
        Me.txtMiseCD3.TabIndex = 54
        Me.txtMiseCD3.TabStop = False
        Me.txtMiseCD3.Text = ""
        Me.txtMiseCD3.ZenkakuOnly = False
        '
        'txtDenNo3
        '
        Me.txtDenNo3.AllowLower = False
        Me.txtDenNo3.AllowNumber = False
        Me.txtDenNo3.AllowUpper = False
        Me.txtDenNo3.AutoSize = False
        Me.txtDenNo3.HankakuOnly = False
        Me.txtDenNo3.HighlightText = True
        Me.txtDenNo3.Location = New System.Drawing.Point(15, 166)
        Me.txtDenNo3.MaxLength = 50
        Me.txtDenNo3.Name = "txtDenNo3"
        Me.txtDenNo3.ReadOnly = True
        Me.txtDenNo3.Size = New System.Drawing.Size(73, 20)
        Me.txtDenNo3.TabIndex = 56
        Me.txtDenNo3.TabStop = False
        Me.txtDenNo3.Text = ""
        Me.txtDenNo3.ZenkakuOnly = False
        '
        'dtpNouhinbi3
        '
        Me.dtpNouhinbi3.Enabled = False
        Me.dtpNouhinbi3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi3.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi3.Location = New System.Drawing.Point(649, 147)
        Me.dtpNouhinbi3.Name = "dtpNouhinbi3"
        Me.dtpNouhinbi3.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi3.TabIndex = 70
        '
        'cboReason2
        '
        Me.cboReason2.Location = New System.Drawing.Point(649, 125)
        Me.cboReason2.Name = "cboReason2"
        Me.cboReason2.Size = New System.Drawing.Size(86, 20)
        Me.cboReason2.TabIndex = 53
        '
        'numSuryoBF2
        '
        Me.numSuryoBF2.DecimalPlace = 3
        Me.numSuryoBF2.FormatText = "#,###.###"
        Me.numSuryoBF2.HighlightText = True
        Me.numSuryoBF2.Location = New System.Drawing.Point(507, 106)
        Me.numSuryoBF2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF2.Name = "numSuryoBF2"
        Me.numSuryoBF2.ReadOnly = True
        Me.numSuryoBF2.Size = New System.Drawing.Size(71, 19)
        Me.numSuryoBF2.TabIndex = 48
        Me.numSuryoBF2.TabStop = False
        Me.numSuryoBF2.Text = ""
        Me.numSuryoBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF2
        '
        Me.numSuryoAF2.AutoSize = False
        Me.numSuryoAF2.DecimalPlace = 3
        Me.numSuryoAF2.FormatText = "#,###.###"
        Me.numSuryoAF2.HighlightText = True
        Me.numSuryoAF2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF2.Location = New System.Drawing.Point(507, 125)
        Me.numSuryoAF2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF2.Name = "numSuryoAF2"
        Me.numSuryoAF2.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoAF2.TabIndex = 49
        Me.numSuryoAF2.Text = ""
        Me.numSuryoAF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan2
        '
        Me.numGentan2.DecimalPlace = 3
        Me.numGentan2.FormatText = "#,###.###"
        Me.numGentan2.HighlightText = True
        Me.numGentan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan2.Location = New System.Drawing.Point(578, 106)
        Me.numGentan2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.Size = New System.Drawing.Size(71, 19)
        Me.numGentan2.TabIndex = 50
        Me.numGentan2.Text = ""
        Me.numGentan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan2
        '
        Me.numBaitan2.AutoSize = False
        Me.numBaitan2.DecimalPlace = 3
        Me.numBaitan2.FormatText = "#,###.###"
        Me.numBaitan2.HighlightText = True
        Me.numBaitan2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan2.Location = New System.Drawing.Point(578, 125)
        Me.numBaitan2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan2.Name = "numBaitan2"
        Me.numBaitan2.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan2.TabIndex = 51
        Me.numBaitan2.Text = ""
        Me.numBaitan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtFreeC2
        '
        Me.txtFreeC2.AllowLower = False
        Me.txtFreeC2.AllowNumber = False
        Me.txtFreeC2.AllowUpper = False
        Me.txtFreeC2.AutoSize = False
        Me.txtFreeC2.HankakuOnly = False
        Me.txtFreeC2.HighlightText = True
        Me.txtFreeC2.Location = New System.Drawing.Point(302, 125)
        Me.txtFreeC2.MaxLength = 50
        Me.txtFreeC2.Name = "txtFreeC2"
        Me.txtFreeC2.ReadOnly = True
        Me.txtFreeC2.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeC2.TabIndex = 44
        Me.txtFreeC2.TabStop = False
        Me.txtFreeC2.Text = ""
        Me.txtFreeC2.ZenkakuOnly = False
        '
        'txtFreeD2
        '
        Me.txtFreeD2.AllowLower = False
        Me.txtFreeD2.AllowNumber = False
        Me.txtFreeD2.AllowUpper = False
        Me.txtFreeD2.AutoSize = False
        Me.txtFreeD2.HankakuOnly = False
        Me.txtFreeD2.HighlightText = True
        Me.txtFreeD2.Location = New System.Drawing.Point(369, 125)
        Me.txtFreeD2.MaxLength = 50
        Me.txtFreeD2.Name = "txtFreeD2"
        Me.txtFreeD2.ReadOnly = True
        Me.txtFreeD2.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeD2.TabIndex = 45
        Me.txtFreeD2.TabStop = False
        Me.txtFreeD2.Text = ""
        Me.txtFreeD2.ZenkakuOnly = False
        '
        'txtFreeB2
        '
        Me.txtFreeB2.AllowLower = False
        Me.txtFreeB2.AllowNumber = False
        Me.txtFreeB2.AllowUpper = False
        Me.txtFreeB2.AutoSize = False
        Me.txtFreeB2.HankakuOnly = False
        Me.txtFreeB2.HighlightText = True
        Me.txtFreeB2.Location = New System.Drawing.Point(200, 125)
        Me.txtFreeB2.MaxLength = 50
        Me.txtFreeB2.Name = "txtFreeB2"
        Me.txtFreeB2.ReadOnly = True
        Me.txtFreeB2.Size = New System.Drawing.Size(102, 20)
        Me.txtFreeB2.TabIndex = 43
        Me.txtFreeB2.TabStop = False
        Me.txtFreeB2.Text = ""
        Me.txtFreeB2.ZenkakuOnly = False
        '
        'txtShoNM2
        '
        Me.txtShoNM2.AllowLower = False
        Me.txtShoNM2.AllowNumber = False
        Me.txtShoNM2.AllowUpper = False
        Me.txtShoNM2.HankakuOnly = False
        Me.txtShoNM2.HighlightText = True
        Me.txtShoNM2.Location = New System.Drawing.Point(302, 106)
        Me.txtShoNM2.MaxLength = 50
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.ReadOnly = True
        Me.txtShoNM2.Size = New System.Drawing.Size(134, 19)
        Me.txtShoNM2.TabIndex = 42
        Me.txtShoNM2.TabStop = False
        Me.txtShoNM2.Text = ""
        Me.txtShoNM2.ZenkakuOnly = False
        '
        'txtShoCD2
        '
        Me.txtShoCD2.AllowLower = False
        Me.txtShoCD2.AllowNumber = False
        Me.txtShoCD2.AllowUpper = False
        Me.txtShoCD2.HankakuOnly = False
        Me.txtShoCD2.HighlightText = True
        Me.txtShoCD2.Location = New System.Drawing.Point(200, 106)
        Me.txtShoCD2.MaxLength = 50
        Me.txtShoCD2.Name = "txtShoCD2"
        Me.txtShoCD2.ReadOnly = True
        Me.txtShoCD2.Size = New System.Drawing.Size(102, 19)
        Me.txtShoCD2.TabIndex = 41
        Me.txtShoCD2.TabStop = False
        Me.txtShoCD2.Text = ""
        Me.txtShoCD2.ZenkakuOnly = False
        '
        'txtFreeA2
        '
        Me.txtFreeA2.AllowLower = False
        Me.txtFreeA2.AllowNumber = False
        Me.txtFreeA2.AllowUpper = False
        Me.txtFreeA2.AutoSize = False
        Me.txtFreeA2.HankakuOnly = False
        Me.txtFreeA2.HighlightText = True
        Me.txtFreeA2.Location = New System.Drawing.Point(112, 125)
        Me.txtFreeA2.MaxLength = 50
        Me.txtFreeA2.Name = "txtFreeA2"
        Me.txtFreeA2.ReadOnly = True
        Me.txtFreeA2.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeA2.TabIndex = 40
        Me.txtFreeA2.TabStop = False
        Me.txtFreeA2.Text = ""
        Me.txtFreeA2.ZenkakuOnly = False
        '
        'txtDenGyo2
        '
        Me.txtDenGyo2.AllowLower = False
        Me.txtDenGyo2.AllowNumber = False
        Me.txtDenGyo2.AllowUpper = False
        Me.txtDenGyo2.AutoSize = False
        Me.txtDenGyo2.HankakuOnly = False
        Me.txtDenGyo2.HighlightText = True
        Me.txtDenGyo2.Location = New System.Drawing.Point(88, 125)
        Me.txtDenGyo2.MaxLength = 50
        Me.txtDenGyo2.Name = "txtDenGyo2"
        Me.txtDenGyo2.ReadOnly = True
        Me.txtDenGyo2.Size = New System.Drawing.Size(24, 20)
        Me.txtDenGyo2.TabIndex = 39
        Me.txtDenGyo2.TabStop = False
        Me.txtDenGyo2.Text = ""
        Me.txtDenGyo2.ZenkakuOnly = False
        '
        'txtMiseNM2
        '
        Me.txtMiseNM2.AllowLower = False
        Me.txtMiseNM2.AllowNumber = False
        Me.txtMiseNM2.AllowUpper = False
        Me.txtMiseNM2.HankakuOnly = False
        Me.txtMiseNM2.HighlightText = True
        Me.txtMiseNM2.Location = New System.Drawing.Point(88, 106)
        Me.txtMiseNM2.MaxLength = 50
        Me.txtMiseNM2.Name = "txtMiseNM2"
        Me.txtMiseNM2.ReadOnly = True
        Me.txtMiseNM2.Size = New System.Drawing.Size(112, 19)
        Me.txtMiseNM2.TabIndex = 37
        Me.txtMiseNM2.TabStop = False
        Me.txtMiseNM2.Text = ""
        Me.txtMiseNM2.ZenkakuOnly = False
        '
        'txtMiseCD2
        '
        Me.txtMiseCD2.AllowLower = False
        Me.txtMiseCD2.AllowNumber = False
        Me.txtMiseCD2.AllowUpper = False
        Me.txtMiseCD2.HankakuOnly = False
        Me.txtMiseCD2.HighlightText = True
        Me.txtMiseCD2.Location = New System.Drawing.Point(15, 106)
        Me.txtMiseCD2.MaxLength = 50
        Me.txtMiseCD2.Name = "txtMiseCD2"
        Me.txtMiseCD2.ReadOnly = True
        Me.txtMiseCD2.Size = New System.Drawing.Size(73, 19)
        Me.txtMiseCD2.TabIndex = 36
        Me.txtMiseCD2.TabStop = False
        Me.txtMiseCD2.Text = ""
        Me.txtMiseCD2.ZenkakuOnly = False
        '
        'txtDenNo2
        '
        Me.txtDenNo2.AllowLower = False
        Me.txtDenNo2.AllowNumber = False
        Me.txtDenNo2.AllowUpper = False
        Me.txtDenNo2.AutoSize = False
        Me.txtDenNo2.HankakuOnly = False
        Me.txtDenNo2.HighlightText = True
        Me.txtDenNo2.Location = New System.Drawing.Point(15, 125)
        Me.txtDenNo2.MaxLength = 50
        Me.txtDenNo2.Name = "txtDenNo2"
        Me.txtDenNo2.ReadOnly = True
        Me.txtDenNo2.Size = New System.Drawing.Size(73, 20)
        Me.txtDenNo2.TabIndex = 38
        Me.txtDenNo2.TabStop = False
        Me.txtDenNo2.Text = ""
        Me.txtDenNo2.ZenkakuOnly = False
        '
        'dtpNouhinbi2
        '
        Me.dtpNouhinbi2.Enabled = False
        Me.dtpNouhinbi2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi2.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi2.Location = New System.Drawing.Point(649, 106)
        Me.dtpNouhinbi2.Name = "dtpNouhinbi2"
        Me.dtpNouhinbi2.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi2.TabIndex = 52
        '
        'lblReason
        '
        Me.lblReason.BackColor = System.Drawing.Color.PowderBlue
        Me.lblReason.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReason.Location = New System.Drawing.Point(650, 44)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(85, 19)
        Me.lblReason.TabIndex = 17
        Me.lblReason.Text = "欠品理由"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNouhinbi
        '
        Me.lblNouhinbi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNouhinbi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouhinbi.Location = New System.Drawing.Point(650, 25)
        Me.lblNouhinbi.Name = "lblNouhinbi"
        Me.lblNouhinbi.Size = New System.Drawing.Size(85, 19)
        Me.lblNouhinbi.TabIndex = 16
        Me.lblNouhinbi.Text = "納品日"
        Me.lblNouhinbi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboReason1
        '
        Me.cboReason1.ItemHeight = 12
        Me.cboReason1.Location = New System.Drawing.Point(649, 84)
        Me.cboReason1.Name = "cboReason1"
        Me.cboReason1.Size = New System.Drawing.Size(86, 20)
        Me.cboReason1.TabIndex = 35
        '
        'lblSuryoAF
        '
        Me.lblSuryoAF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoAF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoAF.Location = New System.Drawing.Point(508, 44)
        Me.lblSuryoAF.Name = "lblSuryoAF"
        Me.lblSuryoAF.Size = New System.Drawing.Size(70, 19)
        Me.lblSuryoAF.TabIndex = 13
        Me.lblSuryoAF.Text = "数量"
        Me.lblSuryoAF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numSuryoBF1
        '
        Me.numSuryoBF1.DecimalPlace = 3
        Me.numSuryoBF1.FormatText = "#,###.###"
        Me.numSuryoBF1.HighlightText = True
        Me.numSuryoBF1.Location = New System.Drawing.Point(507, 65)
        Me.numSuryoBF1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF1.Name = "numSuryoBF1"
        Me.numSuryoBF1.ReadOnly = True
        Me.numSuryoBF1.Size = New System.Drawing.Size(71, 19)
        Me.numSuryoBF1.TabIndex = 30
        Me.numSuryoBF1.TabStop = False
        Me.numSuryoBF1.Text = ""
        Me.numSuryoBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF1
        '
        Me.numSuryoAF1.AutoSize = False
        Me.numSuryoAF1.DecimalPlace = 3
        Me.numSuryoAF1.FormatText = "#,###.###"
        Me.numSuryoAF1.HighlightText = True
        Me.numSuryoAF1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF1.Location = New System.Drawing.Point(507, 84)
        Me.numSuryoAF1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF1.Name = "numSuryoAF1"
        Me.numSuryoAF1.Size = New System.Drawing.Size(71, 20)
        Me.numSuryoAF1.TabIndex = 31
        Me.numSuryoAF1.Text = ""
        Me.numSuryoAF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblSuryoBF
        '
        Me.lblSuryoBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoBF.Location = New System.Drawing.Point(508, 25)
        Me.lblSuryoBF.Name = "lblSuryoBF"
        Me.lblSuryoBF.Size = New System.Drawing.Size(70, 19)
        Me.lblSuryoBF.TabIndex = 12
        Me.lblSuryoBF.Text = "訂正前数量"
        Me.lblSuryoBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGentan
        '
        Me.lblGentan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGentan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGentan.Location = New System.Drawing.Point(579, 25)
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Size = New System.Drawing.Size(70, 19)
        Me.lblGentan.TabIndex = 14
        Me.lblGentan.Text = "原価単価"
        Me.lblGentan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBaitan
        '
        Me.lblBaitan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaitan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaitan.Location = New System.Drawing.Point(579, 44)
        Me.lblBaitan.Name = "lblBaitan"
        Me.lblBaitan.Size = New System.Drawing.Size(70, 19)
        Me.lblBaitan.TabIndex = 15
        Me.lblBaitan.Text = "売価単価"
        Me.lblBaitan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numGentan1
        '
        Me.numGentan1.DecimalPlace = 3
        Me.numGentan1.FormatText = "#,###.###"
        Me.numGentan1.HighlightText = True
        Me.numGentan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numGentan1.Location = New System.Drawing.Point(578, 65)
        Me.numGentan1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGentan1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.Size = New System.Drawing.Size(71, 19)
        Me.numGentan1.TabIndex = 32
        Me.numGentan1.Text = ""
        Me.numGentan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaitan1
        '
        Me.numBaitan1.AutoSize = False
        Me.numBaitan1.DecimalPlace = 3
        Me.numBaitan1.FormatText = "#,###.###"
        Me.numBaitan1.HighlightText = True
        Me.numBaitan1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numBaitan1.Location = New System.Drawing.Point(578, 84)
        Me.numBaitan1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan1.Name = "numBaitan1"
        Me.numBaitan1.Size = New System.Drawing.Size(71, 20)
        Me.numBaitan1.TabIndex = 33
        Me.numBaitan1.Text = ""
        Me.numBaitan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtFreeC1
        '
        Me.txtFreeC1.AllowLower = False
        Me.txtFreeC1.AllowNumber = False
        Me.txtFreeC1.AllowUpper = False
        Me.txtFreeC1.AutoSize = False
        Me.txtFreeC1.HankakuOnly = False
        Me.txtFreeC1.HighlightText = True
        Me.txtFreeC1.Location = New System.Drawing.Point(302, 84)
        Me.txtFreeC1.MaxLength = 50
        Me.txtFreeC1.Name = "txtFreeC1"
        Me.txtFreeC1.ReadOnly = True
        Me.txtFreeC1.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeC1.TabIndex = 26
        Me.txtFreeC1.TabStop = False
        Me.txtFreeC1.Text = ""
        Me.txtFreeC1.ZenkakuOnly = False
        '
        'txtFreeD1
        '
        Me.txtFreeD1.AllowLower = False
        Me.txtFreeD1.AllowNumber = False
        Me.txtFreeD1.AllowUpper = False
        Me.txtFreeD1.AutoSize = False
        Me.txtFreeD1.HankakuOnly = False
        Me.txtFreeD1.HighlightText = True
        Me.txtFreeD1.Location = New System.Drawing.Point(369, 84)
        Me.txtFreeD1.MaxLength = 50
        Me.txtFreeD1.Name = "txtFreeD1"
        Me.txtFreeD1.ReadOnly = True
        Me.txtFreeD1.Size = New System.Drawing.Size(67, 20)
        Me.txtFreeD1.TabIndex = 27
        Me.txtFreeD1.TabStop = False
        Me.txtFreeD1.Text = ""
        Me.txtFreeD1.ZenkakuOnly = False
        '
        'txtFreeB1
        '
        Me.txtFreeB1.AllowLower = False
        Me.txtFreeB1.AllowNumber = False
        Me.txtFreeB1.AllowUpper = False
        Me.txtFreeB1.AutoSize = False
        Me.txtFreeB1.HankakuOnly = False
        Me.txtFreeB1.HighlightText = True
        Me.txtFreeB1.Location = New System.Drawing.Point(200, 84)
        Me.txtFreeB1.MaxLength = 50
        Me.txtFreeB1.Name = "txtFreeB1"
        Me.txtFreeB1.ReadOnly = True
        Me.txtFreeB1.Size = New System.Drawing.Size(102, 20)
        Me.txtFreeB1.TabIndex = 25
        Me.txtFreeB1.TabStop = False
        Me.txtFreeB1.Text = ""
        Me.txtFreeB1.ZenkakuOnly = False
        '
        'lblFreeD
        '
        Me.lblFreeD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeD.Location = New System.Drawing.Point(370, 44)
        Me.lblFreeD.Name = "lblFreeD"
        Me.lblFreeD.Size = New System.Drawing.Size(66, 19)
        Me.lblFreeD.TabIndex = 9
        Me.lblFreeD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeC
        '
        Me.lblFreeC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeC.Location = New System.Drawing.Point(303, 44)
        Me.lblFreeC.Name = "lblFreeC"
        Me.lblFreeC.Size = New System.Drawing.Size(66, 19)
        Me.lblFreeC.TabIndex = 8
        Me.lblFreeC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeB
        '
        Me.lblFreeB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeB.Location = New System.Drawing.Point(201, 44)
        Me.lblFreeB.Name = "lblFreeB"
        Me.lblFreeB.Size = New System.Drawing.Size(101, 19)
        Me.lblFreeB.TabIndex = 7
        Me.lblFreeB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtShoNM1
        '
        Me.txtShoNM1.AllowLower = False
        Me.txtShoNM1.AllowNumber = False
        Me.txtShoNM1.AllowUpper = False
        Me.txtShoNM1.HankakuOnly = False
        Me.txtShoNM1.HighlightText = True
        Me.txtShoNM1.Location = New System.Drawing.Point(302, 65)
        Me.txtShoNM1.MaxLength = 50
        Me.txtShoNM1.Name = "txtShoNM1"
        Me.txtShoNM1.ReadOnly = True
        Me.txtShoNM1.Size = New System.Drawing.Size(134, 19)
        Me.txtShoNM1.TabIndex = 24
        Me.txtShoNM1.TabStop = False
        Me.txtShoNM1.Text = ""
        Me.txtShoNM1.ZenkakuOnly = False
        '
        'txtShoCD1
        '
        Me.txtShoCD1.AllowLower = False
        Me.txtShoCD1.AllowNumber = False
        Me.txtShoCD1.AllowUpper = False
        Me.txtShoCD1.HankakuOnly = False
        Me.txtShoCD1.HighlightText = True
        Me.txtShoCD1.Location = New System.Drawing.Point(200, 65)
        Me.txtShoCD1.MaxLength = 50
        Me.txtShoCD1.Name = "txtShoCD1"
        Me.txtShoCD1.ReadOnly = True
        Me.txtShoCD1.Size = New System.Drawing.Size(102, 19)
        Me.txtShoCD1.TabIndex = 23
        Me.txtShoCD1.TabStop = False
        Me.txtShoCD1.Text = ""
        Me.txtShoCD1.ZenkakuOnly = False
        '
        'lblShoNM
        '
        Me.lblShoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoNM.Location = New System.Drawing.Point(303, 25)
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Size = New System.Drawing.Size(133, 19)
        Me.lblShoNM.TabIndex = 6
        Me.lblShoNM.Text = "商品名称"
        Me.lblShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShoCD
        '
        Me.lblShoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoCD.Location = New System.Drawing.Point(201, 25)
        Me.lblShoCD.Name = "lblShoCD"
        Me.lblShoCD.Size = New System.Drawing.Size(101, 19)
        Me.lblShoCD.TabIndex = 5
        Me.lblShoCD.Text = "商品コード"
        Me.lblShoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFreeA1
        '
        Me.txtFreeA1.AllowLower = False
        Me.txtFreeA1.AllowNumber = False
        Me.txtFreeA1.AllowUpper = False
        Me.txtFreeA1.AutoSize = False
        Me.txtFreeA1.HankakuOnly = False
        Me.txtFreeA1.HighlightText = True
        Me.txtFreeA1.Location = New System.Drawing.Point(112, 84)
        Me.txtFreeA1.MaxLength = 50
        Me.txtFreeA1.Name = "txtFreeA1"
        Me.txtFreeA1.ReadOnly = True
        Me.txtFreeA1.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeA1.TabIndex = 22
        Me.txtFreeA1.TabStop = False
        Me.txtFreeA1.Text = ""
        Me.txtFreeA1.ZenkakuOnly = False
        '
        'lblFreeA
        '
        Me.lblFreeA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeA.Location = New System.Drawing.Point(113, 44)
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Size = New System.Drawing.Size(87, 19)
        Me.lblFreeA.TabIndex = 4
        Me.lblFreeA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenGyo1
        '
        Me.txtDenGyo1.AllowLower = False
        Me.txtDenGyo1.AllowNumber = False
        Me.txtDenGyo1.AllowUpper = False
        Me.txtDenGyo1.AutoSize = False
        Me.txtDenGyo1.HankakuOnly = False
        Me.txtDenGyo1.HighlightText = True
        Me.txtDenGyo1.Location = New System.Drawing.Point(88, 84)
        Me.txtDenGyo1.MaxLength = 50
        Me.txtDenGyo1.Name = "txtDenGyo1"
        Me.txtDenGyo1.ReadOnly = True
        Me.txtDenGyo1.Size = New System.Drawing.Size(24, 20)
        Me.txtDenGyo1.TabIndex = 21
        Me.txtDenGyo1.TabStop = False
        Me.txtDenGyo1.Text = ""
        Me.txtDenGyo1.ZenkakuOnly = False
        '
        'txtMiseNM1
        '
        Me.txtMiseNM1.AllowLower = False
        Me.txtMiseNM1.AllowNumber = False
        Me.txtMiseNM1.AllowUpper = False
        Me.txtMiseNM1.HankakuOnly = False
        Me.txtMiseNM1.HighlightText = True
        Me.txtMiseNM1.Location = New System.Drawing.Point(88, 65)
        Me.txtMiseNM1.MaxLength = 50
        Me.txtMiseNM1.Name = "txtMiseNM1"
        Me.txtMiseNM1.ReadOnly = True
        Me.txtMiseNM1.Size = New System.Drawing.Size(112, 19)
        Me.txtMiseNM1.TabIndex = 19
        Me.txtMiseNM1.TabStop = False
        Me.txtMiseNM1.Text = ""
        Me.txtMiseNM1.ZenkakuOnly = False
        '
        'txtMiseCD1
        '
        Me.txtMiseCD1.AllowLower = False
        Me.txtMiseCD1.AllowNumber = False
        Me.txtMiseCD1.AllowUpper = False
        Me.txtMiseCD1.HankakuOnly = False
        Me.txtMiseCD1.HighlightText = True
        Me.txtMiseCD1.Location = New System.Drawing.Point(15, 65)
        Me.txtMiseCD1.MaxLength = 50
        Me.txtMiseCD1.Name = "txtMiseCD1"
        Me.txtMiseCD1.ReadOnly = True
        Me.txtMiseCD1.Size = New System.Drawing.Size(73, 19)
        Me.txtMiseCD1.TabIndex = 18
        Me.txtMiseCD1.TabStop = False
        Me.txtMiseCD1.Text = ""
        Me.txtMiseCD1.ZenkakuOnly = False
        '
        'lblDenGyo
        '
        Me.lblDenGyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenGyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenGyo.Location = New System.Drawing.Point(89, 44)
        Me.lblDenGyo.Name = "lblDenGyo"
        Me.lblDenGyo.Size = New System.Drawing.Size(23, 19)
        Me.lblDenGyo.TabIndex = 3
        Me.lblDenGyo.Text = "行"
        Me.lblDenGyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMiseNM
        '
        Me.lblMiseNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMiseNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMiseNM.Location = New System.Drawing.Point(89, 25)
        Me.lblMiseNM.Name = "lblMiseNM"
        Me.lblMiseNM.Size = New System.Drawing.Size(111, 19)
        Me.lblMiseNM.TabIndex = 1
        Me.lblMiseNM.Text = "店舗名称"
        Me.lblMiseNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNo
        '
        Me.lblDenNo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNo.Location = New System.Drawing.Point(15, 44)
        Me.lblDenNo.Name = "lblDenNo"
        Me.lblDenNo.Size = New System.Drawing.Size(73, 19)
        Me.lblDenNo.TabIndex = 2
        Me.lblDenNo.Text = "伝票番号"
        Me.lblDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMiseCD
        '
        Me.lblMiseCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMiseCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMiseCD.Location = New System.Drawing.Point(15, 25)
        Me.lblMiseCD.Name = "lblMiseCD"
        Me.lblMiseCD.Size = New System.Drawing.Size(73, 19)
        Me.lblMiseCD.TabIndex = 0
        Me.lblMiseCD.Text = "店舗コード"
        Me.lblMiseCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo1
        '
        Me.txtDenNo1.AllowLower = False
        Me.txtDenNo1.AllowNumber = False
        Me.txtDenNo1.AllowUpper = False
        Me.txtDenNo1.AutoSize = False
        Me.txtDenNo1.HankakuOnly = False
        Me.txtDenNo1.HighlightText = True
        Me.txtDenNo1.Location = New System.Drawing.Point(15, 84)
        Me.txtDenNo1.MaxLength = 50
        Me.txtDenNo1.Name = "txtDenNo1"
        Me.txtDenNo1.ReadOnly = True
        Me.txtDenNo1.Size = New System.Drawing.Size(73, 20)
        Me.txtDenNo1.TabIndex = 20
        Me.txtDenNo1.TabStop = False
        Me.txtDenNo1.Text = ""
        Me.txtDenNo1.ZenkakuOnly = False
        '
        'dtpNouhinbi1
        '
        Me.dtpNouhinbi1.Enabled = False
        Me.dtpNouhinbi1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpNouhinbi1.CustomFormat = "yyyy/MM/dd"
        Me.dtpNouhinbi1.Location = New System.Drawing.Point(649, 65)
        Me.dtpNouhinbi1.Name = "dtpNouhinbi1"
        Me.dtpNouhinbi1.Size = New System.Drawing.Size(86, 19)
        Me.dtpNouhinbi1.TabIndex = 34
        '
        'ctlSyukkazumi1
        '
        Me.ctlSyukkazumi1.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi1.Location = New System.Drawing.Point(10, 63)
        Me.ctlSyukkazumi1.Name = "ctlSyukkazumi1"
        Me.ctlSyukkazumi1.Size = New System.Drawing.Size(730, 43)
        Me.ctlSyukkazumi1.TabIndex = 340
        Me.ctlSyukkazumi1.TabStop = False
        Me.ctlSyukkazumi1.Visible = False
        '
        'ctlSyukkazumi2
        '
        Me.ctlSyukkazumi2.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi2.Location = New System.Drawing.Point(10, 104)
        Me.ctlSyukkazumi2.Name = "ctlSyukkazumi2"
        Me.ctlSyukkazumi2.Size = New System.Drawing.Size(730, 43)
        Me.ctlSyukkazumi2.TabIndex = 341
        Me.ctlSyukkazumi2.TabStop = False
        Me.ctlSyukkazumi2.Visible = False
        '
        'ctlSyukkazumi3
        '
        Me.ctlSyukkazumi3.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi3.Location = New System.Drawing.Point(10, 145)
        Me.ctlSyukkazumi3.Name = "ctlSyukkazumi3"
        Me.ctlSyukkazumi3.Size = New System.Drawing.Size(730, 43)
        Me.ctlSyukkazumi3.TabIndex = 342
        Me.ctlSyukkazumi3.TabStop = False
        Me.ctlSyukkazumi3.Visible = False
        '
        'ctlSyukkazumi4
        '
        Me.ctlSyukkazumi4.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi4.Location = New System.Drawing.Point(10, 186)
        Me.ctlSyukkazumi4.Name = "ctlSyukkazumi4"
        Me.ctlSyukkazumi4.Size = New System.Drawing.Size(730, 43)
        Me.ctlSyukkazumi4.TabIndex = 343
        Me.ctlSyukkazumi4.TabStop = False
        Me.ctlSyukkazumi4.Visible = False
        '
        'ctlSyukkazumi5
        '
        Me.ctlSyukkazumi5.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi5.Location = New System.Drawing.Point(10, 227)
        Me.ctlSyukkazumi5.Name = "ctlSyukkazumi5"
        Me.ctlSyukkazumi5.Size = New System.Drawing.Size(730, 43)
        Me.ctlSyukkazumi5.TabIndex = 344
        Me.ctlSyukkazumi5.TabStop = False
        Me.ctlSyukkazumi5.Visible = False
        '
        'ctlSyukkazumi6
        '
        Me.ctlSyukkazumi6.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi6.Location = New System.Drawing.Point(10, 268)
        Me.ctlSyukkazumi6.Name = "ctlSyukkazumi6"
        Me.ctlSyukkazumi6.Size = New System.Drawing.Size(730, 43)
        Me.ctlSyukkazumi6.TabIndex = 345
        Me.ctlSyukkazumi6.TabStop = False
        Me.ctlSyukkazumi6.Visible = False
        '
        'grpAssist
        '
        Me.grpAssist.Controls.AddRange(New System.Windows.Forms.Control() {Me.numBaikinSumAF, Me.numGenkinSumAF, Me.Label3, Me.Label2, Me.Label1, Me.numSuryoSumAF, Me.numBaikinSum, Me.numGenkinSum, Me.numSuryoSum, Me.numRows, Me.lblBaikinSum, Me.lblGenkinSum, Me.lblSuryoSum, Me.lblRows})
        Me.grpAssist.Location = New System.Drawing.Point(400, 16)
        Me.grpAssist.Name = "grpAssist"
        Me.grpAssist.Size = New System.Drawing.Size(376, 144)
        Me.grpAssist.TabIndex = 1
        Me.grpAssist.TabStop = False
        Me.grpAssist.Text = "補足情報"
        '
        'numBaikinSumAF
        '
        Me.numBaikinSumAF.DecimalPlace = 3
        Me.numBaikinSumAF.FormatText = "#,###.###"
        Me.numBaikinSumAF.HighlightText = True
        Me.numBaikinSumAF.Location = New System.Drawing.Point(251, 105)
        Me.numBaikinSumAF.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikinSumAF.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikinSumAF.Name = "numBaikinSumAF"
        Me.numBaikinSumAF.ReadOnly = True
        Me.numBaikinSumAF.Size = New System.Drawing.Size(81, 19)
        Me.numBaikinSumAF.TabIndex = 14
        Me.numBaikinSumAF.TabStop = False
        Me.numBaikinSumAF.Text = ""
        Me.numBaikinSumAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikinSumAF.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinSumAF
        '
        Me.numGenkinSumAF.DecimalPlace = 3
        Me.numGenkinSumAF.FormatText = "#,###.###"
        Me.numGenkinSumAF.HighlightText = True
        Me.numGenkinSumAF.Location = New System.Drawing.Point(251, 77)
        Me.numGenkinSumAF.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkinSumAF.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkinSumAF.Name = "numGenkinSumAF"
        Me.numGenkinSumAF.ReadOnly = True
        Me.numGenkinSumAF.Size = New System.Drawing.Size(81, 19)
        Me.numGenkinSumAF.TabIndex = 13
        Me.numGenkinSumAF.TabStop = False
        Me.numGenkinSumAF.Text = ""
        Me.numGenkinSumAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinSumAF.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(220, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 19)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "⇒"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(220, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "⇒"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(220, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "⇒"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numSuryoSumAF
        '
        Me.numSuryoSumAF.DecimalPlace = 3
        Me.numSuryoSumAF.FormatText = "#,###.###"
        Me.numSuryoSumAF.HighlightText = True
        Me.numSuryoSumAF.Location = New System.Drawing.Point(251, 49)
        Me.numSuryoSumAF.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoSumAF.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoSumAF.Name = "numSuryoSumAF"
        Me.numSuryoSumAF.ReadOnly = True
        Me.numSuryoSumAF.Size = New System.Drawing.Size(81, 19)
        Me.numSuryoSumAF.TabIndex = 9
        Me.numSuryoSumAF.TabStop = False
        Me.numSuryoSumAF.Text = ""
        Me.numSuryoSumAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoSumAF.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaikinSum
        '
        Me.numBaikinSum.DecimalPlace = 3
        Me.numBaikinSum.FormatText = "#,###.###"
        Me.numBaikinSum.HighlightText = True
        Me.numBaikinSum.Location = New System.Drawing.Point(137, 105)
        Me.numBaikinSum.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikinSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikinSum.Name = "numBaikinSum"
        Me.numBaikinSum.ReadOnly = True
        Me.numBaikinSum.Size = New System.Drawing.Size(81, 19)
        Me.numBaikinSum.TabIndex = 8
        Me.numBaikinSum.TabStop = False
        Me.numBaikinSum.Text = ""
        Me.numBaikinSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikinSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinSum
        '
        Me.numGenkinSum.DecimalPlace = 3
        Me.numGenkinSum.FormatText = "#,###.###"
        Me.numGenkinSum.HighlightText = True
        Me.numGenkinSum.Location = New System.Drawing.Point(137, 77)
        Me.numGenkinSum.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkinSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkinSum.Name = "numGenkinSum"
        Me.numGenkinSum.ReadOnly = True
        Me.numGenkinSum.Size = New System.Drawing.Size(81, 19)
        Me.numGenkinSum.TabIndex = 6
        Me.numGenkinSum.TabStop = False
        Me.numGenkinSum.Text = ""
        Me.numGenkinSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoSum
        '
        Me.numSuryoSum.DecimalPlace = 3
        Me.numSuryoSum.FormatText = "#,###.###"
        Me.numSuryoSum.HighlightText = True
        Me.numSuryoSum.Location = New System.Drawing.Point(137, 49)
        Me.numSuryoSum.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoSum.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoSum.Name = "numSuryoSum"
        Me.numSuryoSum.ReadOnly = True
        Me.numSuryoSum.Size = New System.Drawing.Size(81, 19)
        Me.numSuryoSum.TabIndex = 4
        Me.numSuryoSum.TabStop = False
        Me.numSuryoSum.Text = ""
        Me.numSuryoSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoSum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numRows
        '
        Me.numRows.DecimalPlace = 0
        Me.numRows.FormatText = "#,###"
        Me.numRows.HighlightText = True
        Me.numRows.Location = New System.Drawing.Point(137, 21)
        Me.numRows.MaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.numRows.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numRows.Name = "numRows"
        Me.numRows.ReadOnly = True
        Me.numRows.Size = New System.Drawing.Size(81, 19)
        Me.numRows.TabIndex = 1
        Me.numRows.TabStop = False
        Me.numRows.Text = ""
        Me.numRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numRows.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblBaikinSum
        '
        Me.lblBaikinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBaikinSum.Location = New System.Drawing.Point(41, 105)
        Me.lblBaikinSum.Name = "lblBaikinSum"
        Me.lblBaikinSum.Size = New System.Drawing.Size(88, 19)
        Me.lblBaikinSum.TabIndex = 7
        Me.lblBaikinSum.Text = "売価金額合計"
        Me.lblBaikinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGenkinSum
        '
        Me.lblGenkinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkinSum.Location = New System.Drawing.Point(41, 77)
        Me.lblGenkinSum.Name = "lblGenkinSum"
        Me.lblGenkinSum.Size = New System.Drawing.Size(88, 19)
        Me.lblGenkinSum.TabIndex = 5
        Me.lblGenkinSum.Text = "原価金額合計"
        Me.lblGenkinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSuryoSum
        '
        Me.lblSuryoSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSuryoSum.Location = New System.Drawing.Point(41, 49)
        Me.lblSuryoSum.Name = "lblSuryoSum"
        Me.lblSuryoSum.Size = New System.Drawing.Size(88, 19)
        Me.lblSuryoSum.TabIndex = 3
        Me.lblSuryoSum.Text = "数量合計"
        Me.lblSuryoSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRows
        '
        Me.lblRows.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRows.Location = New System.Drawing.Point(41, 21)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(88, 19)
        Me.lblRows.TabIndex = 0
        Me.lblRows.Text = "抽出件数"
        Me.lblRows.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbItiran, Me.tbbCommit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(150, 52)
        Me.ctlToolBar.TabIndex = 10
        '
        'tbbHome
        '
        Me.tbbHome.ImageIndex = 1
        Me.tbbHome.Text = "戻る"
        '
        'tbbItiran
        '
        Me.tbbItiran.ImageIndex = 2
        Me.tbbItiran.Text = "一覧"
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
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(736, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
        Me.ctlToolBar_Exit.TabIndex = 11
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsITA021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ClsITA021"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITA021"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpAssist.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class

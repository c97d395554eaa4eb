Partial Public Class ClsITA024
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

    'メモ : 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboKJigyou = New System.Windows.Forms.ComboBox
        Me.lblKJigyou = New System.Windows.Forms.Label
        Me.cboNounyu = New System.Windows.Forms.ComboBox
        Me.lblNounyu = New System.Windows.Forms.Label
        Me.cboSyukabiJ = New System.Windows.Forms.ComboBox
        Me.lblSyukabiJ = New System.Windows.Forms.Label
        Me.cboShoCDJ = New System.Windows.Forms.ComboBox
        Me.lblShoCDJ = New System.Windows.Forms.Label
        Me.cboJanCDJ = New System.Windows.Forms.ComboBox
        Me.lblJanCDJ = New System.Windows.Forms.Label
        Me.cboKSeikyo = New System.Windows.Forms.ComboBox
        Me.lblKSeikyo = New System.Windows.Forms.Label
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.txtFreeE7 = New ITYP.ClsITY011
        Me.txtFreeD7 = New ITYP.ClsITY011
        Me.txtFreeE6 = New ITYP.ClsITY011
        Me.txtFreeD6 = New ITYP.ClsITY011
        Me.txtFreeE5 = New ITYP.ClsITY011
        Me.txtFreeD5 = New ITYP.ClsITY011
        Me.txtFreeE4 = New ITYP.ClsITY011
        Me.txtFreeD4 = New ITYP.ClsITY011
        Me.txtFreeE3 = New ITYP.ClsITY011
        Me.txtFreeD3 = New ITYP.ClsITY011
        Me.txtFreeE2 = New ITYP.ClsITY011
        Me.txtFreeD2 = New ITYP.ClsITY011
        Me.txtFreeE1 = New ITYP.ClsITY011
        Me.txtFreeD1 = New ITYP.ClsITY011
        Me.lblFreeE = New System.Windows.Forms.Label
        Me.lblFreeD = New System.Windows.Forms.Label
        Me.txtHTKKbn7 = New ITYP.ClsITY011
        Me.txtHTKKbn6 = New ITYP.ClsITY011
        Me.txtHTKKbn5 = New ITYP.ClsITY011
        Me.txtHTKKbn4 = New ITYP.ClsITY011
        Me.txtHTKKbn3 = New ITYP.ClsITY011
        Me.txtHTKKbn2 = New ITYP.ClsITY011
        Me.txtHTKKbn1 = New ITYP.ClsITY011
        ' Mono では Minimum を後から上げると ValueChanged が起き、まだ組み立て前の画面の処理が走るので、作るときに与える
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.lblSeizoubi = New System.Windows.Forms.Label
        Me.lblShoNM = New System.Windows.Forms.Label
        Me.txtUkeire7 = New ITYP.ClsITY011
        Me.txtUkeire6 = New ITYP.ClsITY011
        Me.txtUkeire5 = New ITYP.ClsITY011
        Me.txtUkeire4 = New ITYP.ClsITY011
        Me.txtUkeire3 = New ITYP.ClsITY011
        Me.txtUkeire2 = New ITYP.ClsITY011
        Me.txtUkeire1 = New ITYP.ClsITY011
        Me.numBaikin7 = New ITYP.ClsITY012
        Me.numBaikin6 = New ITYP.ClsITY012
        Me.numBaikin5 = New ITYP.ClsITY012
        Me.numBaikin4 = New ITYP.ClsITY012
        Me.numBaikin3 = New ITYP.ClsITY012
        Me.numBaikin2 = New ITYP.ClsITY012
        Me.numBaikin1 = New ITYP.ClsITY012
        Me.numBaitan7 = New ITYP.ClsITY012
        Me.numBaitan6 = New ITYP.ClsITY012
        Me.numBaitan5 = New ITYP.ClsITY012
        Me.numBaitan4 = New ITYP.ClsITY012
        Me.numBaitan3 = New ITYP.ClsITY012
        Me.numBaitan2 = New ITYP.ClsITY012
        Me.numBaitan1 = New ITYP.ClsITY012
        Me.lblJanCD7 = New System.Windows.Forms.Label
        Me.lblJanCD6 = New System.Windows.Forms.Label
        Me.lblJanCD5 = New System.Windows.Forms.Label
        Me.lblJanCD4 = New System.Windows.Forms.Label
        Me.lblJanCD3 = New System.Windows.Forms.Label
        Me.lblJanCD2 = New System.Windows.Forms.Label
        Me.lblJanCD1 = New System.Windows.Forms.Label
        Me.txtSeizoubi7 = New ITYP.ClsITY011
        Me.txtSeizoubi6 = New ITYP.ClsITY011
        Me.txtSeizoubi5 = New ITYP.ClsITY011
        Me.txtSeizoubi4 = New ITYP.ClsITY011
        Me.txtSeizoubi3 = New ITYP.ClsITY011
        Me.txtSeizoubi2 = New ITYP.ClsITY011
        Me.txtSeizoubi1 = New ITYP.ClsITY011
        Me.lblTanisuBF = New System.Windows.Forms.Label
        Me.lblNou = New System.Windows.Forms.Label
        Me.lblSuryoBF = New System.Windows.Forms.Label
        Me.lblGenkinAF = New System.Windows.Forms.Label
        Me.lblReason = New System.Windows.Forms.Label
        Me.txtNounyuCD7 = New ITYP.ClsITY011
        Me.numSuryoAF7 = New ITYP.ClsITY012
        Me.numTanisu7 = New ITYP.ClsITY012
        Me.numGenkinAF7 = New ITYP.ClsITY012
        Me.numGenkinBF7 = New ITYP.ClsITY012
        Me.numGentan7 = New ITYP.ClsITY012
        Me.txtNou7 = New ITYP.ClsITY011
        Me.numIrisu7 = New ITYP.ClsITY012
        Me.numSuryoBF7 = New ITYP.ClsITY012
        Me.txtKaiinjigyo7 = New ITYP.ClsITY011
        Me.txtMise7 = New ITYP.ClsITY011
        Me.numTanisuBF7 = New ITYP.ClsITY012
        Me.txtKSeikyoCD7 = New ITYP.ClsITY011
        Me.txtNounyuNM7 = New ITYP.ClsITY011
        Me.txtKSeikyoNM7 = New ITYP.ClsITY011
        Me.txtShoNM7 = New ITYP.ClsITY011
        Me.txtFreeA7 = New ITYP.ClsITY011
        Me.txtNaibuCD7 = New ITYP.ClsITY011
        Me.txtShoCD7 = New ITYP.ClsITY011
        Me.cboReason7 = New System.Windows.Forms.ComboBox
        Me.txtTani7 = New ITYP.ClsITY011
        Me.txtFreeC7 = New ITYP.ClsITY011
        Me.btnSeizoubi7 = New System.Windows.Forms.Button
        Me.btnSeizoubi3 = New System.Windows.Forms.Button
        Me.btnSeizoubi5 = New System.Windows.Forms.Button
        Me.numSuryoAF4 = New ITYP.ClsITY012
        Me.numTanisu4 = New ITYP.ClsITY012
        Me.numGenkinAF4 = New ITYP.ClsITY012
        Me.numGenkinBF4 = New ITYP.ClsITY012
        Me.numGentan4 = New ITYP.ClsITY012
        Me.txtNou4 = New ITYP.ClsITY011
        Me.numIrisu4 = New ITYP.ClsITY012
        Me.numSuryoBF4 = New ITYP.ClsITY012
        Me.txtKaiinjigyo4 = New ITYP.ClsITY011
        Me.txtMise4 = New ITYP.ClsITY011
        Me.numTanisuBF4 = New ITYP.ClsITY012
        Me.txtNounyuCD4 = New ITYP.ClsITY011
        Me.txtKSeikyoCD4 = New ITYP.ClsITY011
        Me.txtNounyuNM4 = New ITYP.ClsITY011
        Me.txtKSeikyoNM4 = New ITYP.ClsITY011
        Me.txtShoNM4 = New ITYP.ClsITY011
        Me.txtFreeA4 = New ITYP.ClsITY011
        Me.txtNaibuCD4 = New ITYP.ClsITY011
        Me.txtFreeC4 = New ITYP.ClsITY011
        Me.btnSeizoubi4 = New System.Windows.Forms.Button
        Me.txtShoCD4 = New ITYP.ClsITY011
        Me.cboReason4 = New System.Windows.Forms.ComboBox
        Me.txtTani4 = New ITYP.ClsITY011
        Me.numSuryoAF6 = New ITYP.ClsITY012
        Me.numTanisu6 = New ITYP.ClsITY012
        Me.numGenkinAF6 = New ITYP.ClsITY012
        Me.numGenkinBF6 = New ITYP.ClsITY012
        Me.numGentan6 = New ITYP.ClsITY012
        Me.txtNou6 = New ITYP.ClsITY011
        Me.numIrisu6 = New ITYP.ClsITY012
        Me.numSuryoBF6 = New ITYP.ClsITY012
        Me.txtKaiinjigyo6 = New ITYP.ClsITY011
        Me.txtMise6 = New ITYP.ClsITY011
        Me.numTanisuBF6 = New ITYP.ClsITY012
        Me.txtNounyuCD6 = New ITYP.ClsITY011
        Me.txtKSeikyoCD6 = New ITYP.ClsITY011
        Me.txtNounyuNM6 = New ITYP.ClsITY011
        Me.txtKSeikyoNM6 = New ITYP.ClsITY011
        Me.txtShoNM6 = New ITYP.ClsITY011
        Me.txtFreeA6 = New ITYP.ClsITY011
        Me.txtNaibuCD6 = New ITYP.ClsITY011
        Me.txtFreeC6 = New ITYP.ClsITY011
        Me.btnSeizoubi6 = New System.Windows.Forms.Button
        Me.txtShoCD6 = New ITYP.ClsITY011
        Me.cboReason6 = New System.Windows.Forms.ComboBox
        Me.txtTani6 = New ITYP.ClsITY011
        Me.ctlSyukkazumi6 = New System.Windows.Forms.PictureBox
        Me.numSuryoAF3 = New ITYP.ClsITY012
        Me.numTanisu3 = New ITYP.ClsITY012
        Me.numGenkinAF3 = New ITYP.ClsITY012
        Me.numGenkinBF3 = New ITYP.ClsITY012
        Me.numGentan3 = New ITYP.ClsITY012
        Me.txtNou3 = New ITYP.ClsITY011
        Me.numIrisu3 = New ITYP.ClsITY012
        Me.numSuryoBF3 = New ITYP.ClsITY012
        Me.txtKaiinjigyo3 = New ITYP.ClsITY011
        Me.txtMise3 = New ITYP.ClsITY011
        Me.numTanisuBF3 = New ITYP.ClsITY012
        Me.txtNounyuCD3 = New ITYP.ClsITY011
        Me.txtKSeikyoCD3 = New ITYP.ClsITY011
        Me.txtNounyuNM3 = New ITYP.ClsITY011
        Me.txtKSeikyoNM3 = New ITYP.ClsITY011
        Me.txtShoNM3 = New ITYP.ClsITY011
        Me.txtFreeA3 = New ITYP.ClsITY011
        Me.txtNaibuCD3 = New ITYP.ClsITY011
        Me.txtFreeC3 = New ITYP.ClsITY011
        Me.txtShoCD3 = New ITYP.ClsITY011
        Me.cboReason3 = New System.Windows.Forms.ComboBox
        Me.txtTani3 = New ITYP.ClsITY011
        Me.ctlSyukkazumi3 = New System.Windows.Forms.PictureBox
        Me.numSuryoAF2 = New ITYP.ClsITY012
        Me.numTanisu2 = New ITYP.ClsITY012
        Me.numGenkinAF2 = New ITYP.ClsITY012
        Me.numGenkinBF2 = New ITYP.ClsITY012
        Me.numGentan2 = New ITYP.ClsITY012
        Me.txtNou2 = New ITYP.ClsITY011
        Me.numIrisu2 = New ITYP.ClsITY012
        Me.numSuryoBF2 = New ITYP.ClsITY012
        Me.txtKaiinjigyo2 = New ITYP.ClsITY011
        Me.txtMise2 = New ITYP.ClsITY011
        Me.numTanisuBF2 = New ITYP.ClsITY012
        Me.txtNounyuCD2 = New ITYP.ClsITY011
        Me.txtKSeikyoCD2 = New ITYP.ClsITY011
        Me.txtNounyuNM2 = New ITYP.ClsITY011
        Me.txtKSeikyoNM2 = New ITYP.ClsITY011
        Me.txtShoNM2 = New ITYP.ClsITY011
        Me.txtFreeA2 = New ITYP.ClsITY011
        Me.txtNaibuCD2 = New ITYP.ClsITY011
        Me.txtFreeC2 = New ITYP.ClsITY011
        Me.btnSeizoubi2 = New System.Windows.Forms.Button
        Me.txtShoCD2 = New ITYP.ClsITY011
        Me.cboReason2 = New System.Windows.Forms.ComboBox
        Me.txtTani2 = New ITYP.ClsITY011
        Me.ctlSyukkazumi2 = New System.Windows.Forms.PictureBox
        Me.numSuryoAF1 = New ITYP.ClsITY012
        Me.numTanisu1 = New ITYP.ClsITY012
        Me.numGenkinAF1 = New ITYP.ClsITY012
        Me.numGenkinBF1 = New ITYP.ClsITY012
        Me.numGentan1 = New ITYP.ClsITY012
        Me.txtNou1 = New ITYP.ClsITY011
        Me.numIrisu1 = New ITYP.ClsITY012
        Me.numSuryoBF1 = New ITYP.ClsITY012
        Me.txtKaiinjigyo1 = New ITYP.ClsITY011
        Me.txtMise1 = New ITYP.ClsITY011
        Me.numTanisuBF1 = New ITYP.ClsITY012
        Me.txtNounyuCD1 = New ITYP.ClsITY011
        Me.txtKSeikyoCD1 = New ITYP.ClsITY011
        Me.txtNounyuNM1 = New ITYP.ClsITY011
        Me.txtKSeikyoNM1 = New ITYP.ClsITY011
        Me.txtShoNM1 = New ITYP.ClsITY011
        Me.txtFreeA1 = New ITYP.ClsITY011
        Me.txtNaibuCD1 = New ITYP.ClsITY011
        Me.txtFreeC1 = New ITYP.ClsITY011
        Me.btnSeizoubi1 = New System.Windows.Forms.Button
        Me.txtShoCD1 = New ITYP.ClsITY011
        Me.cboReason1 = New System.Windows.Forms.ComboBox
        Me.txtTani1 = New ITYP.ClsITY011
        Me.ctlSyukkazumi1 = New System.Windows.Forms.PictureBox
        Me.numSuryoAF5 = New ITYP.ClsITY012
        Me.numTanisu5 = New ITYP.ClsITY012
        Me.numGenkinAF5 = New ITYP.ClsITY012
        Me.numGenkinBF5 = New ITYP.ClsITY012
        Me.numGentan5 = New ITYP.ClsITY012
        Me.txtNou5 = New ITYP.ClsITY011
        Me.numIrisu5 = New ITYP.ClsITY012
        Me.numSuryoBF5 = New ITYP.ClsITY012
        Me.txtKaiinjigyo5 = New ITYP.ClsITY011
        Me.txtMise5 = New ITYP.ClsITY011
        Me.numTanisuBF5 = New ITYP.ClsITY012
        Me.txtNounyuCD5 = New ITYP.ClsITY011
        Me.txtKSeikyoCD5 = New ITYP.ClsITY011
        Me.txtNounyuNM5 = New ITYP.ClsITY011
        Me.txtKSeikyoNM5 = New ITYP.ClsITY011
        Me.txtShoNM5 = New ITYP.ClsITY011
        Me.txtFreeA5 = New ITYP.ClsITY011
        Me.txtNaibuCD5 = New ITYP.ClsITY011
        Me.txtFreeC5 = New ITYP.ClsITY011
        Me.txtShoCD5 = New ITYP.ClsITY011
        Me.lblGenkinBF = New System.Windows.Forms.Label
        Me.lblKaiinjigyo = New System.Windows.Forms.Label
        Me.lblShoCD = New System.Windows.Forms.Label
        Me.lblTanisu = New System.Windows.Forms.Label
        Me.lblMise = New System.Windows.Forms.Label
        Me.lblKSeikyoCD = New System.Windows.Forms.Label
        Me.lblKSeikyoNM = New System.Windows.Forms.Label
        Me.lblNaibuCD = New System.Windows.Forms.Label
        Me.lblIrisu = New System.Windows.Forms.Label
        Me.cboReason5 = New System.Windows.Forms.ComboBox
        Me.lblSuryoAF = New System.Windows.Forms.Label
        Me.lblGentan = New System.Windows.Forms.Label
        Me.txtTani5 = New ITYP.ClsITY011
        Me.lblTani = New System.Windows.Forms.Label
        Me.lblNounyuCD = New System.Windows.Forms.Label
        Me.lblJanCD = New System.Windows.Forms.Label
        Me.lblFreeA = New System.Windows.Forms.Label
        Me.lblNounyuNM = New System.Windows.Forms.Label
        Me.ctlSyukkazumi5 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi4 = New System.Windows.Forms.PictureBox
        Me.ctlSyukkazumi7 = New System.Windows.Forms.PictureBox
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.txtSsgKbn1 = New ITYP.ClsITY011
        Me.txtSsgKbn2 = New ITYP.ClsITY011
        Me.txtSsgKbn3 = New ITYP.ClsITY011
        Me.txtSsgKbn4 = New ITYP.ClsITY011
        Me.txtSsgKbn5 = New ITYP.ClsITY011
        Me.txtSsgKbn6 = New ITYP.ClsITY011
        Me.txtSsgKbn7 = New ITYP.ClsITY011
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
        Me.ctlPanel.Location = New System.Drawing.Point(0, 58)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(992, 665)
        Me.ctlPanel.TabIndex = 1
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboKJigyou, Me.lblKJigyou, Me.cboNounyu, Me.lblNounyu, Me.cboSyukabiJ, Me.lblSyukabiJ, Me.cboShoCDJ, Me.lblShoCDJ, Me.cboJanCDJ, Me.lblJanCDJ, Me.cboKSeikyo, Me.lblKSeikyo, Me.cboNouhin, Me.lblNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(10, 16)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(960, 90)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "検索条件"
        '
        'cboKJigyou
        '
        Me.cboKJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKJigyou.Location = New System.Drawing.Point(384, 32)
        Me.cboKJigyou.MaxLength = 9
        Me.cboKJigyou.Name = "cboKJigyou"
        Me.cboKJigyou.Size = New System.Drawing.Size(120, 20)
        Me.cboKJigyou.Sorted = True
        Me.cboKJigyou.TabIndex = 3
        '
        'lblKJigyou
        '
        Me.lblKJigyou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKJigyou.Location = New System.Drawing.Point(275, 32)
        Me.lblKJigyou.Name = "lblKJigyou"
        Me.lblKJigyou.Size = New System.Drawing.Size(104, 19)
        Me.lblKJigyou.TabIndex = 12
        Me.lblKJigyou.Text = "会員事業所コード"
        Me.lblKJigyou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNounyu
        '
        Me.cboNounyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNounyu.Location = New System.Drawing.Point(752, 56)
        Me.cboNounyu.MaxLength = 9
        Me.cboNounyu.Name = "cboNounyu"
        Me.cboNounyu.Size = New System.Drawing.Size(200, 20)
        Me.cboNounyu.Sorted = True
        Me.cboNounyu.TabIndex = 7
        '
        'lblNounyu
        '
        Me.lblNounyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyu.Location = New System.Drawing.Point(695, 56)
        Me.lblNounyu.Name = "lblNounyu"
        Me.lblNounyu.Size = New System.Drawing.Size(55, 19)
        Me.lblNounyu.TabIndex = 10
        Me.lblNounyu.Text = "納入先"
        Me.lblNounyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSyukabiJ
        '
        Me.cboSyukabiJ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyukabiJ.Location = New System.Drawing.Point(580, 56)
        Me.cboSyukabiJ.MaxLength = 9
        Me.cboSyukabiJ.Name = "cboSyukabiJ"
        Me.cboSyukabiJ.Size = New System.Drawing.Size(110, 20)
        Me.cboSyukabiJ.Sorted = True
        Me.cboSyukabiJ.TabIndex = 5
        '
        'lblSyukabiJ
        '
        Me.lblSyukabiJ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyukabiJ.Location = New System.Drawing.Point(510, 56)
        Me.lblSyukabiJ.Name = "lblSyukabiJ"
        Me.lblSyukabiJ.Size = New System.Drawing.Size(50, 19)
        Me.lblSyukabiJ.TabIndex = 8
        Me.lblSyukabiJ.Text = "出荷日"
        Me.lblSyukabiJ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboShoCDJ
        '
        Me.cboShoCDJ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShoCDJ.DropDownWidth = 150
        Me.cboShoCDJ.Location = New System.Drawing.Point(116, 56)
        Me.cboShoCDJ.MaxLength = 9
        Me.cboShoCDJ.Name = "cboShoCDJ"
        Me.cboShoCDJ.Size = New System.Drawing.Size(150, 20)
        Me.cboShoCDJ.Sorted = True
        Me.cboShoCDJ.TabIndex = 2
        '
        'lblShoCDJ
        '
        Me.lblShoCDJ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShoCDJ.Location = New System.Drawing.Point(8, 56)
        Me.lblShoCDJ.Name = "lblShoCDJ"
        Me.lblShoCDJ.Size = New System.Drawing.Size(110, 19)
        Me.lblShoCDJ.TabIndex = 6
        Me.lblShoCDJ.Text = "日生協商品コード"
        Me.lblShoCDJ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboJanCDJ
        '
        Me.cboJanCDJ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJanCDJ.DropDownWidth = 150
        Me.cboJanCDJ.Location = New System.Drawing.Point(116, 31)
        Me.cboJanCDJ.MaxLength = 9
        Me.cboJanCDJ.Name = "cboJanCDJ"
        Me.cboJanCDJ.Size = New System.Drawing.Size(150, 20)
        Me.cboJanCDJ.Sorted = True
        Me.cboJanCDJ.TabIndex = 1
        '
        'lblJanCDJ
        '
        Me.lblJanCDJ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJanCDJ.Location = New System.Drawing.Point(8, 31)
        Me.lblJanCDJ.Name = "lblJanCDJ"
        Me.lblJanCDJ.Size = New System.Drawing.Size(100, 19)
        Me.lblJanCDJ.TabIndex = 0
        Me.lblJanCDJ.Text = "商品(JAN)コード"
        Me.lblJanCDJ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKSeikyo
        '
        Me.cboKSeikyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKSeikyo.Location = New System.Drawing.Point(752, 32)
        Me.cboKSeikyo.MaxLength = 9
        Me.cboKSeikyo.Name = "cboKSeikyo"
        Me.cboKSeikyo.Size = New System.Drawing.Size(200, 20)
        Me.cboKSeikyo.Sorted = True
        Me.cboKSeikyo.TabIndex = 6
        '
        'lblKSeikyo
        '
        Me.lblKSeikyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKSeikyo.Location = New System.Drawing.Point(695, 32)
        Me.lblKSeikyo.Name = "lblKSeikyo"
        Me.lblKSeikyo.Size = New System.Drawing.Size(55, 19)
        Me.lblKSeikyo.TabIndex = 4
        Me.lblKSeikyo.Text = "会員生協"
        Me.lblKSeikyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(580, 32)
        Me.cboNouhin.MaxLength = 9
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(110, 20)
        Me.cboNouhin.Sorted = True
        Me.cboNouhin.TabIndex = 4
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(510, 32)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(70, 19)
        Me.lblNouhin.TabIndex = 2
        Me.lblNouhin.Text = "指定納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSsgKbn7, Me.txtSsgKbn6, Me.txtSsgKbn5, Me.txtSsgKbn4, Me.txtSsgKbn3, Me.txtSsgKbn2, Me.txtSsgKbn1, Me.txtFreeE7, Me.txtFreeD7, Me.txtFreeE6, Me.txtFreeD6, Me.txtFreeE5, Me.txtFreeD5, Me.txtFreeE4, Me.txtFreeD4, Me.txtFreeE3, Me.txtFreeD3, Me.txtFreeE2, Me.txtFreeD2, Me.txtFreeE1, Me.txtFreeD1, Me.lblFreeE, Me.lblFreeD, Me.txtHTKKbn7, Me.txtHTKKbn6, Me.txtHTKKbn5, Me.txtHTKKbn4, Me.txtHTKKbn3, Me.txtHTKKbn2, Me.txtHTKKbn1, Me.ctlVScrollBar, Me.lblSeizoubi, Me.lblShoNM, Me.txtUkeire7, Me.txtUkeire6, Me.txtUkeire5, Me.txtUkeire4, Me.txtUkeire3, Me.txtUkeire2, Me.txtUkeire1, Me.numBaikin7, Me.numBaikin6, Me.numBaikin5, Me.numBaikin4, Me.numBaikin3, Me.numBaikin2, Me.numBaikin1, Me.numBaitan7, Me.numBaitan6, Me.numBaitan5, Me.numBaitan4, Me.numBaitan3, Me.numBaitan2, Me.numBaitan1, Me.lblJanCD7, Me.lblJanCD6, Me.lblJanCD5, Me.lblJanCD4, Me.lblJanCD3, Me.lblJanCD2, Me.lblJanCD1, Me.txtSeizoubi7, Me.txtSeizoubi6, Me.txtSeizoubi5, Me.txtSeizoubi4, Me.txtSeizoubi3, Me.txtSeizoubi2, Me.txtSeizoubi1, Me.lblTanisuBF, Me.lblNou, Me.lblSuryoBF, Me.lblGenkinAF, Me.lblReason, Me.txtNounyuCD7, Me.numSuryoAF7, Me.numTanisu7, Me.numGenkinAF7, Me.numGenkinBF7, Me.numGentan7, Me.txtNou7, Me.numIrisu7, Me.numSuryoBF7, Me.txtKaiinjigyo7, Me.txtMise7, Me.numTanisuBF7, Me.txtKSeikyoCD7, Me.txtNounyuNM7, Me.txtKSeikyoNM7, Me.txtShoNM7, Me.txtFreeA7, Me.txtNaibuCD7, Me.txtShoCD7, Me.cboReason7, Me.txtTani7, Me.txtFreeC7, Me.btnSeizoubi7, Me.btnSeizoubi3, Me.btnSeizoubi5, Me.numSuryoAF4, Me.numTanisu4, Me.numGenkinAF4, Me.numGenkinBF4, Me.numGentan4, Me.txtNou4, Me.numIrisu4, Me.numSuryoBF4, Me.txtKaiinjigyo4, Me.txtMise4, Me.numTanisuBF4, Me.txtNounyuCD4, Me.txtKSeikyoCD4, Me.txtNounyuNM4, Me.txtKSeikyoNM4, Me.txtShoNM4, Me.txtFreeA4, Me.txtNaibuCD4, Me.txtFreeC4, Me.btnSeizoubi4, Me.txtShoCD4, Me.cboReason4, Me.txtTani4, Me.numSuryoAF6, Me.numTanisu6, Me.numGenkinAF6, Me.numGenkinBF6, Me.numGentan6, Me.txtNou6, Me.numIrisu6, Me.numSuryoBF6, Me.txtKaiinjigyo6, Me.txtMise6, Me.numTanisuBF6, Me.txtNounyuCD6, Me.txtKSeikyoCD6, Me.txtNounyuNM6, Me.txtKSeikyoNM6, Me.txtShoNM6, Me.txtFreeA6, Me.txtNaibuCD6, Me.txtFreeC6, Me.btnSeizoubi6, Me.txtShoCD6, Me.cboReason6, Me.txtTani6, Me.ctlSyukkazumi6, Me.numSuryoAF3, Me.numTanisu3, Me.numGenkinAF3, Me.numGenkinBF3, Me.numGentan3, Me.txtNou3, Me.numIrisu3, Me.numSuryoBF3, Me.txtKaiinjigyo3, Me.txtMise3, Me.numTanisuBF3, Me.txtNounyuCD3, Me.txtKSeikyoCD3, Me.txtNounyuNM3, Me.txtKSeikyoNM3, Me.txtShoNM3, Me.txtFreeA3, Me.txtNaibuCD3, Me.txtFreeC3, Me.txtShoCD3, Me.cboReason3, Me.txtTani3, Me.ctlSyukkazumi3, Me.numSuryoAF2, Me.numTanisu2, Me.numGenkinAF2, Me.numGenkinBF2, Me.numGentan2, Me.txtNou2, Me.numIrisu2, Me.numSuryoBF2, Me.txtKaiinjigyo2, Me.txtMise2, Me.numTanisuBF2, Me.txtNounyuCD2, Me.txtKSeikyoCD2, Me.txtNounyuNM2, Me.txtKSeikyoNM2, Me.txtShoNM2, Me.txtFreeA2, Me.txtNaibuCD2, Me.txtFreeC2, Me.btnSeizoubi2, Me.txtShoCD2, Me.cboReason2, Me.txtTani2, Me.ctlSyukkazumi2, Me.numSuryoAF1, Me.numTanisu1, Me.numGenkinAF1, Me.numGenkinBF1, Me.numGentan1, Me.txtNou1, Me.numIrisu1, Me.numSuryoBF1, Me.txtKaiinjigyo1, Me.txtMise1, Me.numTanisuBF1, Me.txtNounyuCD1, Me.txtKSeikyoCD1, Me.txtNounyuNM1, Me.txtKSeikyoNM1, Me.txtShoNM1, Me.txtFreeA1, Me.txtNaibuCD1, Me.txtFreeC1, Me.btnSeizoubi1, Me.txtShoCD1, Me.cboReason1, Me.txtTani1, Me.ctlSyukkazumi1, Me.numSuryoAF5, Me.numTanisu5, Me.numGenkinAF5, Me.numGenkinBF5, Me.numGentan5, Me.txtNou5, Me.numIrisu5, Me.numSuryoBF5, Me.txtKaiinjigyo5, Me.txtMise5, Me.numTanisuBF5, Me.txtNounyuCD5, Me.txtKSeikyoCD5, Me.txtNounyuNM5, Me.txtKSeikyoNM5, Me.txtShoNM5, Me.txtFreeA5, Me.txtNaibuCD5, Me.txtFreeC5, Me.txtShoCD5, Me.lblGenkinBF, Me.lblKaiinjigyo, Me.lblShoCD, Me.lblTanisu, Me.lblMise, Me.lblKSeikyoCD, Me.lblKSeikyoNM, Me.lblNaibuCD, Me.lblIrisu, Me.cboReason5, Me.lblSuryoAF, Me.lblGentan, Me.txtTani5, Me.lblTani, Me.lblNounyuCD, Me.lblJanCD, Me.lblFreeA, Me.lblNounyuNM, Me.ctlSyukkazumi5, Me.ctlSyukkazumi4, Me.ctlSyukkazumi7})
        Me.grpDetail.Location = New System.Drawing.Point(10, 112)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(960, 525)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "明細情報"
        '
        'txtFreeE7
        '
        Me.txtFreeE7.AllowLower = False
        Me.txtFreeE7.AllowNumber = False
        Me.txtFreeE7.AllowUpper = False
        Me.txtFreeE7.AutoSize = False
        Me.txtFreeE7.HankakuOnly = False
        Me.txtFreeE7.HighlightText = True
        Me.txtFreeE7.Location = New System.Drawing.Point(394, 492)
        Me.txtFreeE7.MaxLength = 50
        Me.txtFreeE7.Name = "txtFreeE7"
        Me.txtFreeE7.ReadOnly = True
        Me.txtFreeE7.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE7.TabIndex = 591
        Me.txtFreeE7.TabStop = False
        Me.txtFreeE7.Text = ""
        Me.txtFreeE7.ZenkakuOnly = False
        '
        'txtFreeD7
        '
        Me.txtFreeD7.AllowLower = False
        Me.txtFreeD7.AllowNumber = False
        Me.txtFreeD7.AllowUpper = False
        Me.txtFreeD7.AutoSize = False
        Me.txtFreeD7.HankakuOnly = False
        Me.txtFreeD7.HighlightText = True
        Me.txtFreeD7.Location = New System.Drawing.Point(315, 492)
        Me.txtFreeD7.MaxLength = 50
        Me.txtFreeD7.Name = "txtFreeD7"
        Me.txtFreeD7.ReadOnly = True
        Me.txtFreeD7.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD7.TabIndex = 590
        Me.txtFreeD7.TabStop = False
        Me.txtFreeD7.Text = ""
        Me.txtFreeD7.ZenkakuOnly = False
        '
        'txtFreeE6
        '
        Me.txtFreeE6.AllowLower = False
        Me.txtFreeE6.AllowNumber = False
        Me.txtFreeE6.AllowUpper = False
        Me.txtFreeE6.AutoSize = False
        Me.txtFreeE6.HankakuOnly = False
        Me.txtFreeE6.HighlightText = True
        Me.txtFreeE6.Location = New System.Drawing.Point(394, 430)
        Me.txtFreeE6.MaxLength = 50
        Me.txtFreeE6.Name = "txtFreeE6"
        Me.txtFreeE6.ReadOnly = True
        Me.txtFreeE6.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE6.TabIndex = 589
        Me.txtFreeE6.TabStop = False
        Me.txtFreeE6.Text = ""
        Me.txtFreeE6.ZenkakuOnly = False
        '
        'txtFreeD6
        '
        Me.txtFreeD6.AllowLower = False
        Me.txtFreeD6.AllowNumber = False
        Me.txtFreeD6.AllowUpper = False
        Me.txtFreeD6.AutoSize = False
        Me.txtFreeD6.HankakuOnly = False
        Me.txtFreeD6.HighlightText = True
        Me.txtFreeD6.Location = New System.Drawing.Point(315, 430)
        Me.txtFreeD6.MaxLength = 50
        Me.txtFreeD6.Name = "txtFreeD6"
        Me.txtFreeD6.ReadOnly = True
        Me.txtFreeD6.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD6.TabIndex = 588
        Me.txtFreeD6.TabStop = False
        Me.txtFreeD6.Text = ""
        Me.txtFreeD6.ZenkakuOnly = False
        '
        'txtFreeE5
        '
        Me.txtFreeE5.AllowLower = False
        Me.txtFreeE5.AllowNumber = False
        Me.txtFreeE5.AllowUpper = False
        Me.txtFreeE5.AutoSize = False
        Me.txtFreeE5.HankakuOnly = False
        Me.txtFreeE5.HighlightText = True
        Me.txtFreeE5.Location = New System.Drawing.Point(394, 366)
        Me.txtFreeE5.MaxLength = 50
        Me.txtFreeE5.Name = "txtFreeE5"
        Me.txtFreeE5.ReadOnly = True
        Me.txtFreeE5.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE5.TabIndex = 587
        Me.txtFreeE5.TabStop = False
        Me.txtFreeE5.Text = ""
        Me.txtFreeE5.ZenkakuOnly = False
        '
        'txtFreeD5
        '
        Me.txtFreeD5.AllowLower = False
        Me.txtFreeD5.AllowNumber = False
        Me.txtFreeD5.AllowUpper = False
        Me.txtFreeD5.AutoSize = False
        Me.txtFreeD5.HankakuOnly = False
        Me.txtFreeD5.HighlightText = True
        Me.txtFreeD5.Location = New System.Drawing.Point(315, 366)
        Me.txtFreeD5.MaxLength = 50
        Me.txtFreeD5.Name = "txtFreeD5"
        Me.txtFreeD5.ReadOnly = True
        Me.txtFreeD5.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD5.TabIndex = 586
        Me.txtFreeD5.TabStop = False
        Me.txtFreeD5.Text = ""
        Me.txtFreeD5.ZenkakuOnly = False
        '
        'txtFreeE4
        '
        Me.txtFreeE4.AllowLower = False
        Me.txtFreeE4.AllowNumber = False
        Me.txtFreeE4.AllowUpper = False
        Me.txtFreeE4.AutoSize = False
        Me.txtFreeE4.HankakuOnly = False
        Me.txtFreeE4.HighlightText = True
        Me.txtFreeE4.Location = New System.Drawing.Point(394, 304)
        Me.txtFreeE4.MaxLength = 50
        Me.txtFreeE4.Name = "txtFreeE4"
        Me.txtFreeE4.ReadOnly = True
        Me.txtFreeE4.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE4.TabIndex = 585
        Me.txtFreeE4.TabStop = False
        Me.txtFreeE4.Text = ""
        Me.txtFreeE4.ZenkakuOnly = False
        '
        'txtFreeD4
        '
        Me.txtFreeD4.AllowLower = False
        Me.txtFreeD4.AllowNumber = False
        Me.txtFreeD4.AllowUpper = False
        Me.txtFreeD4.AutoSize = False
        Me.txtFreeD4.HankakuOnly = False
        Me.txtFreeD4.HighlightText = True
        Me.txtFreeD4.Location = New System.Drawing.Point(315, 304)
        Me.txtFreeD4.MaxLength = 50
        Me.txtFreeD4.Name = "txtFreeD4"
        Me.txtFreeD4.ReadOnly = True
        Me.txtFreeD4.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD4.TabIndex = 584
        Me.txtFreeD4.TabStop = False
        Me.txtFreeD4.Text = ""
        Me.txtFreeD4.ZenkakuOnly = False
        '
        'txtFreeE3
        '
        Me.txtFreeE3.AllowLower = False
        Me.txtFreeE3.AllowNumber = False
        Me.txtFreeE3.AllowUpper = False
        Me.txtFreeE3.AutoSize = False
        Me.txtFreeE3.HankakuOnly = False
        Me.txtFreeE3.HighlightText = True
        Me.txtFreeE3.Location = New System.Drawing.Point(394, 242)
        Me.txtFreeE3.MaxLength = 50
        Me.txtFreeE3.Name = "txtFreeE3"
        Me.txtFreeE3.ReadOnly = True
        Me.txtFreeE3.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE3.TabIndex = 583
        Me.txtFreeE3.TabStop = False
        Me.txtFreeE3.Text = ""
        Me.txtFreeE3.ZenkakuOnly = False
        '
        'txtFreeD3
        '
        Me.txtFreeD3.AllowLower = False
        Me.txtFreeD3.AllowNumber = False
        Me.txtFreeD3.AllowUpper = False
        Me.txtFreeD3.AutoSize = False
        Me.txtFreeD3.HankakuOnly = False
        Me.txtFreeD3.HighlightText = True
        Me.txtFreeD3.Location = New System.Drawing.Point(315, 242)
        Me.txtFreeD3.MaxLength = 50
        Me.txtFreeD3.Name = "txtFreeD3"
        Me.txtFreeD3.ReadOnly = True
        Me.txtFreeD3.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD3.TabIndex = 582
        Me.txtFreeD3.TabStop = False
        Me.txtFreeD3.Text = ""
        Me.txtFreeD3.ZenkakuOnly = False
        '
        'txtFreeE2
        '
        Me.txtFreeE2.AllowLower = False
        Me.txtFreeE2.AllowNumber = False
        Me.txtFreeE2.AllowUpper = False
        Me.txtFreeE2.AutoSize = False
        Me.txtFreeE2.HankakuOnly = False
        Me.txtFreeE2.HighlightText = True
        Me.txtFreeE2.Location = New System.Drawing.Point(394, 180)
        Me.txtFreeE2.MaxLength = 50
        Me.txtFreeE2.Name = "txtFreeE2"
        Me.txtFreeE2.ReadOnly = True
        Me.txtFreeE2.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE2.TabIndex = 581
        Me.txtFreeE2.TabStop = False
        Me.txtFreeE2.Text = ""
        Me.txtFreeE2.ZenkakuOnly = False
        '
        'txtFreeD2
        '
        Me.txtFreeD2.AllowLower = False
        Me.txtFreeD2.AllowNumber = False
        Me.txtFreeD2.AllowUpper = False
        Me.txtFreeD2.AutoSize = False
        Me.txtFreeD2.HankakuOnly = False
        Me.txtFreeD2.HighlightText = True
        Me.txtFreeD2.Location = New System.Drawing.Point(315, 180)
        Me.txtFreeD2.MaxLength = 50
        Me.txtFreeD2.Name = "txtFreeD2"
        Me.txtFreeD2.ReadOnly = True
        Me.txtFreeD2.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD2.TabIndex = 580
        Me.txtFreeD2.TabStop = False
        Me.txtFreeD2.Text = ""
        Me.txtFreeD2.ZenkakuOnly = False
        '
        'txtFreeE1
        '
        Me.txtFreeE1.AllowLower = False
        Me.txtFreeE1.AllowNumber = False
        Me.txtFreeE1.AllowUpper = False
        Me.txtFreeE1.AutoSize = False
        Me.txtFreeE1.HankakuOnly = False
        Me.txtFreeE1.HighlightText = True
        Me.txtFreeE1.Location = New System.Drawing.Point(394, 118)
        Me.txtFreeE1.MaxLength = 50
        Me.txtFreeE1.Name = "txtFreeE1"
        Me.txtFreeE1.ReadOnly = True
        Me.txtFreeE1.Size = New System.Drawing.Size(81, 20)
        Me.txtFreeE1.TabIndex = 579
        Me.txtFreeE1.TabStop = False
        Me.txtFreeE1.Text = ""
        Me.txtFreeE1.ZenkakuOnly = False
        '
        'txtFreeD1
        '
        Me.txtFreeD1.AllowLower = False
        Me.txtFreeD1.AllowNumber = False
        Me.txtFreeD1.AllowUpper = False
        Me.txtFreeD1.AutoSize = False
        Me.txtFreeD1.HankakuOnly = False
        Me.txtFreeD1.HighlightText = True
        Me.txtFreeD1.Location = New System.Drawing.Point(315, 118)
        Me.txtFreeD1.MaxLength = 50
        Me.txtFreeD1.Name = "txtFreeD1"
        Me.txtFreeD1.ReadOnly = True
        Me.txtFreeD1.Size = New System.Drawing.Size(80, 20)
        Me.txtFreeD1.TabIndex = 578
        Me.txtFreeD1.TabStop = False
        Me.txtFreeD1.Text = ""
        Me.txtFreeD1.ZenkakuOnly = False
        '
        'lblFreeE
        '
        Me.lblFreeE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeE.Location = New System.Drawing.Point(394, 56)
        Me.lblFreeE.Name = "lblFreeE"
        Me.lblFreeE.Size = New System.Drawing.Size(80, 19)
        Me.lblFreeE.TabIndex = 577
        Me.lblFreeE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeD
        '
        Me.lblFreeD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeD.Location = New System.Drawing.Point(314, 56)
        Me.lblFreeD.Name = "lblFreeD"
        Me.lblFreeD.Size = New System.Drawing.Size(80, 19)
        Me.lblFreeD.TabIndex = 576
        Me.lblFreeD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHTKKbn7
        '
        Me.txtHTKKbn7.AllowLower = False
        Me.txtHTKKbn7.AllowNumber = False
        Me.txtHTKKbn7.AllowUpper = False
        Me.txtHTKKbn7.AutoSize = False
        Me.txtHTKKbn7.HankakuOnly = True
        Me.txtHTKKbn7.HighlightText = True
        Me.txtHTKKbn7.Location = New System.Drawing.Point(920, 472)
        Me.txtHTKKbn7.MaxLength = 1
        Me.txtHTKKbn7.Name = "txtHTKKbn7"
        Me.txtHTKKbn7.ReadOnly = True
        Me.txtHTKKbn7.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn7.TabIndex = 575
        Me.txtHTKKbn7.TabStop = False
        Me.txtHTKKbn7.Text = ""
        Me.txtHTKKbn7.Visible = False
        Me.txtHTKKbn7.ZenkakuOnly = False
        '
        'txtHTKKbn6
        '
        Me.txtHTKKbn6.AllowLower = False
        Me.txtHTKKbn6.AllowNumber = False
        Me.txtHTKKbn6.AllowUpper = False
        Me.txtHTKKbn6.AutoSize = False
        Me.txtHTKKbn6.HankakuOnly = True
        Me.txtHTKKbn6.HighlightText = True
        Me.txtHTKKbn6.Location = New System.Drawing.Point(920, 410)
        Me.txtHTKKbn6.MaxLength = 1
        Me.txtHTKKbn6.Name = "txtHTKKbn6"
        Me.txtHTKKbn6.ReadOnly = True
        Me.txtHTKKbn6.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn6.TabIndex = 574
        Me.txtHTKKbn6.TabStop = False
        Me.txtHTKKbn6.Text = ""
        Me.txtHTKKbn6.Visible = False
        Me.txtHTKKbn6.ZenkakuOnly = False
        '
        'txtHTKKbn5
        '
        Me.txtHTKKbn5.AllowLower = False
        Me.txtHTKKbn5.AllowNumber = False
        Me.txtHTKKbn5.AllowUpper = False
        Me.txtHTKKbn5.AutoSize = False
        Me.txtHTKKbn5.HankakuOnly = True
        Me.txtHTKKbn5.HighlightText = True
        Me.txtHTKKbn5.Location = New System.Drawing.Point(920, 346)
        Me.txtHTKKbn5.MaxLength = 1
        Me.txtHTKKbn5.Name = "txtHTKKbn5"
        Me.txtHTKKbn5.ReadOnly = True
        Me.txtHTKKbn5.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn5.TabIndex = 573
        Me.txtHTKKbn5.TabStop = False
        Me.txtHTKKbn5.Text = ""
        Me.txtHTKKbn5.Visible = False
        Me.txtHTKKbn5.ZenkakuOnly = False
        '
        'txtHTKKbn4
        '
        Me.txtHTKKbn4.AllowLower = False
        Me.txtHTKKbn4.AllowNumber = False
        Me.txtHTKKbn4.AllowUpper = False
        Me.txtHTKKbn4.AutoSize = False
        Me.txtHTKKbn4.HankakuOnly = True
        Me.txtHTKKbn4.HighlightText = True
        Me.txtHTKKbn4.Location = New System.Drawing.Point(920, 284)
        Me.txtHTKKbn4.MaxLength = 1
        Me.txtHTKKbn4.Name = "txtHTKKbn4"
        Me.txtHTKKbn4.ReadOnly = True
        Me.txtHTKKbn4.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn4.TabIndex = 572
        Me.txtHTKKbn4.TabStop = False
        Me.txtHTKKbn4.Text = ""
        Me.txtHTKKbn4.Visible = False
        Me.txtHTKKbn4.ZenkakuOnly = False
        '
        'txtHTKKbn3
        '
        Me.txtHTKKbn3.AllowLower = False
        Me.txtHTKKbn3.AllowNumber = False
        Me.txtHTKKbn3.AllowUpper = False
        Me.txtHTKKbn3.AutoSize = False
        Me.txtHTKKbn3.HankakuOnly = True
        Me.txtHTKKbn3.HighlightText = True
        Me.txtHTKKbn3.Location = New System.Drawing.Point(919, 222)
        Me.txtHTKKbn3.MaxLength = 1
        Me.txtHTKKbn3.Name = "txtHTKKbn3"
        Me.txtHTKKbn3.ReadOnly = True
        Me.txtHTKKbn3.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn3.TabIndex = 571
        Me.txtHTKKbn3.TabStop = False
        Me.txtHTKKbn3.Text = ""
        Me.txtHTKKbn3.Visible = False
        Me.txtHTKKbn3.ZenkakuOnly = False
        '
        'txtHTKKbn2
        '
        Me.txtHTKKbn2.AllowLower = False
        Me.txtHTKKbn2.AllowNumber = False
        Me.txtHTKKbn2.AllowUpper = False
        Me.txtHTKKbn2.AutoSize = False
        Me.txtHTKKbn2.HankakuOnly = True
        Me.txtHTKKbn2.HighlightText = True
        Me.txtHTKKbn2.Location = New System.Drawing.Point(919, 160)
        Me.txtHTKKbn2.MaxLength = 1
        Me.txtHTKKbn2.Name = "txtHTKKbn2"
        Me.txtHTKKbn2.ReadOnly = True
        Me.txtHTKKbn2.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn2.TabIndex = 570
        Me.txtHTKKbn2.TabStop = False
        Me.txtHTKKbn2.Text = ""
        Me.txtHTKKbn2.Visible = False
        Me.txtHTKKbn2.ZenkakuOnly = False
        '
        'txtHTKKbn1
        '
        Me.txtHTKKbn1.AllowLower = False
        Me.txtHTKKbn1.AllowNumber = False
        Me.txtHTKKbn1.AllowUpper = False
        Me.txtHTKKbn1.AutoSize = False
        Me.txtHTKKbn1.HankakuOnly = True
        Me.txtHTKKbn1.HighlightText = True
        Me.txtHTKKbn1.Location = New System.Drawing.Point(920, 98)
        Me.txtHTKKbn1.MaxLength = 1
        Me.txtHTKKbn1.Name = "txtHTKKbn1"
        Me.txtHTKKbn1.ReadOnly = True
        Me.txtHTKKbn1.Size = New System.Drawing.Size(10, 20)
        Me.txtHTKKbn1.TabIndex = 569
        Me.txtHTKKbn1.TabStop = False
        Me.txtHTKKbn1.Text = ""
        Me.txtHTKKbn1.Visible = False
        Me.txtHTKKbn1.ZenkakuOnly = False
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(938, 80)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 440)
        Me.ctlVScrollBar.TabIndex = 358
        Me.ctlVScrollBar.Value = 1
        '
        'lblSeizoubi
        '
        Me.lblSeizoubi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeizoubi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeizoubi.Location = New System.Drawing.Point(7, 18)
        Me.lblSeizoubi.Name = "lblSeizoubi"
        Me.lblSeizoubi.Size = New System.Drawing.Size(85, 57)
        Me.lblSeizoubi.TabIndex = 359
        Me.lblSeizoubi.Text = "製造日"
        Me.lblSeizoubi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShoNM
        '
        Me.lblShoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoNM.Location = New System.Drawing.Point(93, 56)
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Size = New System.Drawing.Size(220, 19)
        Me.lblShoNM.TabIndex = 6
        Me.lblShoNM.Text = "商品名称"
        Me.lblShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUkeire7
        '
        Me.txtUkeire7.AllowLower = False
        Me.txtUkeire7.AllowNumber = False
        Me.txtUkeire7.AllowUpper = False
        Me.txtUkeire7.AutoSize = False
        Me.txtUkeire7.HankakuOnly = True
        Me.txtUkeire7.HighlightText = True
        Me.txtUkeire7.Location = New System.Drawing.Point(84, 472)
        Me.txtUkeire7.MaxLength = 8
        Me.txtUkeire7.Name = "txtUkeire7"
        Me.txtUkeire7.ReadOnly = True
        Me.txtUkeire7.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire7.TabIndex = 568
        Me.txtUkeire7.Text = ""
        Me.txtUkeire7.Visible = False
        Me.txtUkeire7.ZenkakuOnly = False
        '
        'txtUkeire6
        '
        Me.txtUkeire6.AllowLower = False
        Me.txtUkeire6.AllowNumber = False
        Me.txtUkeire6.AllowUpper = False
        Me.txtUkeire6.AutoSize = False
        Me.txtUkeire6.HankakuOnly = True
        Me.txtUkeire6.HighlightText = True
        Me.txtUkeire6.Location = New System.Drawing.Point(85, 410)
        Me.txtUkeire6.MaxLength = 8
        Me.txtUkeire6.Name = "txtUkeire6"
        Me.txtUkeire6.ReadOnly = True
        Me.txtUkeire6.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire6.TabIndex = 567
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
        Me.txtUkeire5.Location = New System.Drawing.Point(84, 347)
        Me.txtUkeire5.MaxLength = 8
        Me.txtUkeire5.Name = "txtUkeire5"
        Me.txtUkeire5.ReadOnly = True
        Me.txtUkeire5.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire5.TabIndex = 566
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
        Me.txtUkeire4.Location = New System.Drawing.Point(85, 284)
        Me.txtUkeire4.MaxLength = 8
        Me.txtUkeire4.Name = "txtUkeire4"
        Me.txtUkeire4.ReadOnly = True
        Me.txtUkeire4.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire4.TabIndex = 565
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
        Me.txtUkeire3.Location = New System.Drawing.Point(85, 222)
        Me.txtUkeire3.MaxLength = 8
        Me.txtUkeire3.Name = "txtUkeire3"
        Me.txtUkeire3.ReadOnly = True
        Me.txtUkeire3.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire3.TabIndex = 564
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
        Me.txtUkeire2.Location = New System.Drawing.Point(84, 160)
        Me.txtUkeire2.MaxLength = 8
        Me.txtUkeire2.Name = "txtUkeire2"
        Me.txtUkeire2.ReadOnly = True
        Me.txtUkeire2.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire2.TabIndex = 563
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
        Me.txtUkeire1.Location = New System.Drawing.Point(84, 98)
        Me.txtUkeire1.MaxLength = 8
        Me.txtUkeire1.Name = "txtUkeire1"
        Me.txtUkeire1.ReadOnly = True
        Me.txtUkeire1.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire1.TabIndex = 562
        Me.txtUkeire1.Text = ""
        Me.txtUkeire1.Visible = False
        Me.txtUkeire1.ZenkakuOnly = False
        '
        'numBaikin7
        '
        Me.numBaikin7.AutoSize = False
        Me.numBaikin7.DecimalPlace = 3
        Me.numBaikin7.Enabled = False
        Me.numBaikin7.FormatText = "#,###.###"
        Me.numBaikin7.HighlightText = True
        Me.numBaikin7.Location = New System.Drawing.Point(928, 472)
        Me.numBaikin7.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin7.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin7.Name = "numBaikin7"
        Me.numBaikin7.ReadOnly = True
        Me.numBaikin7.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin7.TabIndex = 561
        Me.numBaikin7.TabStop = False
        Me.numBaikin7.Text = ""
        Me.numBaikin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin7.Visible = False
        '
        'numBaikin6
        '
        Me.numBaikin6.AutoSize = False
        Me.numBaikin6.DecimalPlace = 3
        Me.numBaikin6.Enabled = False
        Me.numBaikin6.FormatText = "#,###.###"
        Me.numBaikin6.HighlightText = True
        Me.numBaikin6.Location = New System.Drawing.Point(930, 410)
        Me.numBaikin6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin6.Name = "numBaikin6"
        Me.numBaikin6.ReadOnly = True
        Me.numBaikin6.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin6.TabIndex = 560
        Me.numBaikin6.TabStop = False
        Me.numBaikin6.Text = ""
        Me.numBaikin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin6.Visible = False
        '
        'numBaikin5
        '
        Me.numBaikin5.AutoSize = False
        Me.numBaikin5.DecimalPlace = 3
        Me.numBaikin5.Enabled = False
        Me.numBaikin5.FormatText = "#,###.###"
        Me.numBaikin5.HighlightText = True
        Me.numBaikin5.Location = New System.Drawing.Point(928, 346)
        Me.numBaikin5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin5.Name = "numBaikin5"
        Me.numBaikin5.ReadOnly = True
        Me.numBaikin5.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin5.TabIndex = 559
        Me.numBaikin5.TabStop = False
        Me.numBaikin5.Text = ""
        Me.numBaikin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin5.Visible = False
        '
        'numBaikin4
        '
        Me.numBaikin4.AutoSize = False
        Me.numBaikin4.DecimalPlace = 3
        Me.numBaikin4.Enabled = False
        Me.numBaikin4.FormatText = "#,###.###"
        Me.numBaikin4.HighlightText = True
        Me.numBaikin4.Location = New System.Drawing.Point(928, 283)
        Me.numBaikin4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin4.Name = "numBaikin4"
        Me.numBaikin4.ReadOnly = True
        Me.numBaikin4.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin4.TabIndex = 558
        Me.numBaikin4.TabStop = False
        Me.numBaikin4.Text = ""
        Me.numBaikin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin4.Visible = False
        '
        'numBaikin3
        '
        Me.numBaikin3.AutoSize = False
        Me.numBaikin3.DecimalPlace = 3
        Me.numBaikin3.Enabled = False
        Me.numBaikin3.FormatText = "#,###.###"
        Me.numBaikin3.HighlightText = True
        Me.numBaikin3.Location = New System.Drawing.Point(928, 224)
        Me.numBaikin3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin3.Name = "numBaikin3"
        Me.numBaikin3.ReadOnly = True
        Me.numBaikin3.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin3.TabIndex = 557
        Me.numBaikin3.TabStop = False
        Me.numBaikin3.Text = ""
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

#End Region

End Class

Option Strict Off
Option Explicit On
Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コードエディタを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.grpCriteria = New System.Windows.Forms.GroupBox()
        Me.cboJyoukyo = New System.Windows.Forms.ComboBox()
        Me.lblJyoukyo = New System.Windows.Forms.Label()
        Me.cboKJigyou = New System.Windows.Forms.ComboBox()
        Me.lblKJigyou = New System.Windows.Forms.Label()
        Me.cboNounyu = New System.Windows.Forms.ComboBox()
        Me.lblNounyu = New System.Windows.Forms.Label()
        Me.cboSyukabiJ = New System.Windows.Forms.ComboBox()
        Me.lblSyukabiJ = New System.Windows.Forms.Label()
        Me.cboShoCDJ = New System.Windows.Forms.ComboBox()
        Me.lblShoCDJ = New System.Windows.Forms.Label()
        Me.cboJanCDJ = New System.Windows.Forms.ComboBox()
        Me.lblJanCDJ = New System.Windows.Forms.Label()
        Me.cboKSeikyo = New System.Windows.Forms.ComboBox()
        Me.lblKSeikyo = New System.Windows.Forms.Label()
        Me.cboNouhin = New System.Windows.Forms.ComboBox()
        Me.lblNouhin = New System.Windows.Forms.Label()
        Me.grpDetail = New System.Windows.Forms.GroupBox()
        Me.txtUkeire7 = New ITYP.ClsITY011()
        Me.txtUkeire6 = New ITYP.ClsITY011()
        Me.txtUkeire5 = New ITYP.ClsITY011()
        Me.txtUkeire4 = New ITYP.ClsITY011()
        Me.txtUkeire3 = New ITYP.ClsITY011()
        Me.txtUkeire2 = New ITYP.ClsITY011()
        Me.txtUkeire1 = New ITYP.ClsITY011()
        Me.txtReason7 = New ITYP.ClsITY011()
        Me.txtReason6 = New ITYP.ClsITY011()
        Me.txtReason5 = New ITYP.ClsITY011()
        Me.txtReason4 = New ITYP.ClsITY011()
        Me.txtReason3 = New ITYP.ClsITY011()
        Me.txtReason2 = New ITYP.ClsITY011()
        Me.txtReason1 = New ITYP.ClsITY011()
        Me.numBaikin7 = New ITYP.ClsITY012()
        Me.numBaikin6 = New ITYP.ClsITY012()
        Me.numBaikin5 = New ITYP.ClsITY012()
        Me.numBaikin4 = New ITYP.ClsITY012()
        Me.numBaikin3 = New ITYP.ClsITY012()
        Me.numBaikin2 = New ITYP.ClsITY012()
        Me.numBaikin1 = New ITYP.ClsITY012()
        Me.numBaitan7 = New ITYP.ClsITY012()
        Me.numBaitan6 = New ITYP.ClsITY012()
        Me.numBaitan5 = New ITYP.ClsITY012()
        Me.numBaitan4 = New ITYP.ClsITY012()
        Me.numBaitan3 = New ITYP.ClsITY012()
        Me.numBaitan2 = New ITYP.ClsITY012()
        Me.numBaitan1 = New ITYP.ClsITY012()
        Me.lblJanCD7 = New System.Windows.Forms.Label()
        Me.lblJanCD6 = New System.Windows.Forms.Label()
        Me.lblJanCD5 = New System.Windows.Forms.Label()
        Me.lblJanCD4 = New System.Windows.Forms.Label()
        Me.lblJanCD3 = New System.Windows.Forms.Label()
        Me.lblJanCD2 = New System.Windows.Forms.Label()
        Me.lblJanCD1 = New System.Windows.Forms.Label()
        Me.txtSeizoubi7 = New ITYP.ClsITY011()
        Me.txtSeizoubi6 = New ITYP.ClsITY011()
        Me.txtSeizoubi5 = New ITYP.ClsITY011()
        Me.txtSeizoubi4 = New ITYP.ClsITY011()
        Me.txtSeizoubi3 = New ITYP.ClsITY011()
        Me.txtSeizoubi2 = New ITYP.ClsITY011()
        Me.txtSeizoubi1 = New ITYP.ClsITY011()
        Me.lblTanisuBF = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblSuryoBF = New System.Windows.Forms.Label()
        Me.lblGenkinAF = New System.Windows.Forms.Label()
        Me.lblReason = New System.Windows.Forms.Label()
        Me.lblShoNM = New System.Windows.Forms.Label()
        Me.txtNounyuCD7 = New ITYP.ClsITY011()
        Me.numSuryoAF7 = New ITYP.ClsITY012()
        Me.numTanisu7 = New ITYP.ClsITY012()
        Me.numGenkinAF7 = New ITYP.ClsITY012()
        Me.numGenkinBF7 = New ITYP.ClsITY012()
        Me.numGentan7 = New ITYP.ClsITY012()
        Me.txtStatus7 = New ITYP.ClsITY011()
        Me.numIrisu7 = New ITYP.ClsITY012()
        Me.numSuryoBF7 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo7 = New ITYP.ClsITY011()
        Me.txtMise7 = New ITYP.ClsITY011()
        Me.numTanisuBF7 = New ITYP.ClsITY012()
        Me.txtKSeikyoCD7 = New ITYP.ClsITY011()
        Me.txtNounyuNM7 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM7 = New ITYP.ClsITY011()
        Me.txtShoNM7 = New ITYP.ClsITY011()
        Me.txtFreeA7 = New ITYP.ClsITY011()
        Me.txtNaibuCD7 = New ITYP.ClsITY011()
        Me.txtShoCD7 = New ITYP.ClsITY011()
        Me.txtTani7 = New ITYP.ClsITY011()
        Me.txtFreeB7 = New ITYP.ClsITY011()
        Me.btnSeizoubi7 = New System.Windows.Forms.Button()
        Me.btnSeizoubi3 = New System.Windows.Forms.Button()
        Me.btnSeizoubi5 = New System.Windows.Forms.Button()
        Me.numSuryoAF4 = New ITYP.ClsITY012()
        Me.numTanisu4 = New ITYP.ClsITY012()
        Me.numGenkinAF4 = New ITYP.ClsITY012()
        Me.numGenkinBF4 = New ITYP.ClsITY012()
        Me.numGentan4 = New ITYP.ClsITY012()
        Me.txtStatus4 = New ITYP.ClsITY011()
        Me.numIrisu4 = New ITYP.ClsITY012()
        Me.numSuryoBF4 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo4 = New ITYP.ClsITY011()
        Me.txtMise4 = New ITYP.ClsITY011()
        Me.numTanisuBF4 = New ITYP.ClsITY012()
        Me.txtNounyuCD4 = New ITYP.ClsITY011()
        Me.txtKSeikyoCD4 = New ITYP.ClsITY011()
        Me.txtNounyuNM4 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM4 = New ITYP.ClsITY011()
        Me.txtShoNM4 = New ITYP.ClsITY011()
        Me.txtFreeA4 = New ITYP.ClsITY011()
        Me.txtNaibuCD4 = New ITYP.ClsITY011()
        Me.txtFreeB4 = New ITYP.ClsITY011()
        Me.btnSeizoubi4 = New System.Windows.Forms.Button()
        Me.txtShoCD4 = New ITYP.ClsITY011()
        Me.txtTani4 = New ITYP.ClsITY011()
        Me.numSuryoAF6 = New ITYP.ClsITY012()
        Me.numTanisu6 = New ITYP.ClsITY012()
        Me.numGenkinAF6 = New ITYP.ClsITY012()
        Me.numGenkinBF6 = New ITYP.ClsITY012()
        Me.numGentan6 = New ITYP.ClsITY012()
        Me.txtStatus6 = New ITYP.ClsITY011()
        Me.numIrisu6 = New ITYP.ClsITY012()
        Me.numSuryoBF6 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo6 = New ITYP.ClsITY011()
        Me.txtMise6 = New ITYP.ClsITY011()
        Me.numTanisuBF6 = New ITYP.ClsITY012()
        Me.txtNounyuCD6 = New ITYP.ClsITY011()
        Me.txtKSeikyoCD6 = New ITYP.ClsITY011()
        Me.txtNounyuNM6 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM6 = New ITYP.ClsITY011()
        Me.txtShoNM6 = New ITYP.ClsITY011()
        Me.txtFreeA6 = New ITYP.ClsITY011()
        Me.txtNaibuCD6 = New ITYP.ClsITY011()
        Me.txtFreeB6 = New ITYP.ClsITY011()
        Me.btnSeizoubi6 = New System.Windows.Forms.Button()
        Me.txtShoCD6 = New ITYP.ClsITY011()
        Me.txtTani6 = New ITYP.ClsITY011()
        Me.numSuryoAF3 = New ITYP.ClsITY012()
        Me.numTanisu3 = New ITYP.ClsITY012()
        Me.numGenkinAF3 = New ITYP.ClsITY012()
        Me.numGenkinBF3 = New ITYP.ClsITY012()
        Me.numGentan3 = New ITYP.ClsITY012()
        Me.txtStatus3 = New ITYP.ClsITY011()
        Me.numIrisu3 = New ITYP.ClsITY012()
        Me.numSuryoBF3 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo3 = New ITYP.ClsITY011()
        Me.txtMise3 = New ITYP.ClsITY011()
        Me.numTanisuBF3 = New ITYP.ClsITY012()
        Me.txtNounyuCD3 = New ITYP.ClsITY011()
        Me.txtKSeikyoCD3 = New ITYP.ClsITY011()
        Me.txtNounyuNM3 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM3 = New ITYP.ClsITY011()
        Me.txtShoNM3 = New ITYP.ClsITY011()
        Me.txtFreeA3 = New ITYP.ClsITY011()
        Me.txtNaibuCD3 = New ITYP.ClsITY011()
        Me.txtFreeB3 = New ITYP.ClsITY011()
        Me.txtShoCD3 = New ITYP.ClsITY011()
        Me.txtTani3 = New ITYP.ClsITY011()
        Me.numSuryoAF2 = New ITYP.ClsITY012()
        Me.numTanisu2 = New ITYP.ClsITY012()
        Me.numGenkinAF2 = New ITYP.ClsITY012()
        Me.numGenkinBF2 = New ITYP.ClsITY012()
        Me.numGentan2 = New ITYP.ClsITY012()
        Me.txtStatus2 = New ITYP.ClsITY011()
        Me.numIrisu2 = New ITYP.ClsITY012()
        Me.numSuryoBF2 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo2 = New ITYP.ClsITY011()
        Me.txtMise2 = New ITYP.ClsITY011()
        Me.numTanisuBF2 = New ITYP.ClsITY012()
        Me.txtNounyuCD2 = New ITYP.ClsITY011()
        Me.txtKSeikyoCD2 = New ITYP.ClsITY011()
        Me.txtNounyuNM2 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM2 = New ITYP.ClsITY011()
        Me.txtShoNM2 = New ITYP.ClsITY011()
        Me.txtFreeA2 = New ITYP.ClsITY011()
        Me.txtNaibuCD2 = New ITYP.ClsITY011()
        Me.txtFreeB2 = New ITYP.ClsITY011()
        Me.btnSeizoubi2 = New System.Windows.Forms.Button()
        Me.txtShoCD2 = New ITYP.ClsITY011()
        Me.txtTani2 = New ITYP.ClsITY011()
        Me.numSuryoAF1 = New ITYP.ClsITY012()
        Me.numTanisu1 = New ITYP.ClsITY012()
        Me.numGenkinAF1 = New ITYP.ClsITY012()
        Me.numGenkinBF1 = New ITYP.ClsITY012()
        Me.numGentan1 = New ITYP.ClsITY012()
        Me.txtStatus1 = New ITYP.ClsITY011()
        Me.numIrisu1 = New ITYP.ClsITY012()
        Me.numSuryoBF1 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo1 = New ITYP.ClsITY011()
        Me.txtMise1 = New ITYP.ClsITY011()
        Me.numTanisuBF1 = New ITYP.ClsITY012()
        Me.txtNounyuCD1 = New ITYP.ClsITY011()
        Me.txtKSeikyoCD1 = New ITYP.ClsITY011()
        Me.txtNounyuNM1 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM1 = New ITYP.ClsITY011()
        Me.txtShoNM1 = New ITYP.ClsITY011()
        Me.txtFreeA1 = New ITYP.ClsITY011()
        Me.txtNaibuCD1 = New ITYP.ClsITY011()
        Me.txtFreeB1 = New ITYP.ClsITY011()
        Me.btnSeizoubi1 = New System.Windows.Forms.Button()
        Me.txtShoCD1 = New ITYP.ClsITY011()
        Me.txtTani1 = New ITYP.ClsITY011()
        Me.numSuryoAF5 = New ITYP.ClsITY012()
        Me.numTanisu5 = New ITYP.ClsITY012()
        Me.numGenkinAF5 = New ITYP.ClsITY012()
        Me.numGenkinBF5 = New ITYP.ClsITY012()
        Me.numGentan5 = New ITYP.ClsITY012()
        Me.txtStatus5 = New ITYP.ClsITY011()
        Me.numIrisu5 = New ITYP.ClsITY012()
        Me.numSuryoBF5 = New ITYP.ClsITY012()
        Me.txtKaiinjigyo5 = New ITYP.ClsITY011()
        Me.txtMise5 = New ITYP.ClsITY011()
        Me.numTanisuBF5 = New ITYP.ClsITY012()
        Me.txtNounyuCD5 = New ITYP.ClsITY011()
        Me.txtKSeikyoCD5 = New ITYP.ClsITY011()
        Me.txtNounyuNM5 = New ITYP.ClsITY011()
        Me.txtKSeikyoNM5 = New ITYP.ClsITY011()
        Me.txtShoNM5 = New ITYP.ClsITY011()
        Me.txtFreeA5 = New ITYP.ClsITY011()
        Me.txtNaibuCD5 = New ITYP.ClsITY011()
        Me.txtFreeB5 = New ITYP.ClsITY011()
        Me.txtShoCD5 = New ITYP.ClsITY011()
        Me.lblGenkinBF = New System.Windows.Forms.Label()
        Me.lblKaiinjigyo = New System.Windows.Forms.Label()
        Me.lblShoCD = New System.Windows.Forms.Label()
        Me.lblTanisu = New System.Windows.Forms.Label()
        Me.lblMise = New System.Windows.Forms.Label()
        Me.lblKSeikyoCD = New System.Windows.Forms.Label()
        Me.lblKSeikyoNM = New System.Windows.Forms.Label()
        Me.lblNaibuCD = New System.Windows.Forms.Label()
        Me.lblIrisu = New System.Windows.Forms.Label()
        Me.lblSuryoAF = New System.Windows.Forms.Label()
        Me.lblGentan = New System.Windows.Forms.Label()
        Me.txtTani5 = New ITYP.ClsITY011()
        Me.lblTani = New System.Windows.Forms.Label()
        Me.lblNounyuCD = New System.Windows.Forms.Label()
        Me.lblJanCD = New System.Windows.Forms.Label()
        Me.lblFreeA = New System.Windows.Forms.Label()
        Me.lblNounyuNM = New System.Windows.Forms.Label()
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar()
        Me.lblSeizoubi = New System.Windows.Forms.Label()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton()
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.ctlPanel.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.grpCriteria)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Location = New System.Drawing.Point(0, 58)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(992, 665)
        Me.ctlPanel.TabIndex = 1
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.Add(Me.cboJyoukyo)
        Me.grpCriteria.Controls.Add(Me.lblJyoukyo)
        Me.grpCriteria.Controls.Add(Me.cboKJigyou)
        Me.grpCriteria.Controls.Add(Me.lblKJigyou)
        Me.grpCriteria.Controls.Add(Me.cboNounyu)
        Me.grpCriteria.Controls.Add(Me.lblNounyu)
        Me.grpCriteria.Controls.Add(Me.cboSyukabiJ)
        Me.grpCriteria.Controls.Add(Me.lblSyukabiJ)
        Me.grpCriteria.Controls.Add(Me.cboShoCDJ)
        Me.grpCriteria.Controls.Add(Me.lblShoCDJ)
        Me.grpCriteria.Controls.Add(Me.cboJanCDJ)
        Me.grpCriteria.Controls.Add(Me.lblJanCDJ)
        Me.grpCriteria.Controls.Add(Me.cboKSeikyo)
        Me.grpCriteria.Controls.Add(Me.lblKSeikyo)
        Me.grpCriteria.Controls.Add(Me.cboNouhin)
        Me.grpCriteria.Controls.Add(Me.lblNouhin)
        Me.grpCriteria.Location = New System.Drawing.Point(10, 10)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(970, 90)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "検索条件"
        '
        'cboJyoukyo
        '
        Me.cboJyoukyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyoukyo.Location = New System.Drawing.Point(380, 56)
        Me.cboJyoukyo.MaxLength = 9
        Me.cboJyoukyo.Name = "cboJyoukyo"
        Me.cboJyoukyo.Size = New System.Drawing.Size(120, 20)
        Me.cboJyoukyo.Sorted = True
        Me.cboJyoukyo.TabIndex = 4
        '
        'lblJyoukyo
        '
        Me.lblJyoukyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyoukyo.Location = New System.Drawing.Point(272, 56)
        Me.lblJyoukyo.Name = "lblJyoukyo"
        Me.lblJyoukyo.Size = New System.Drawing.Size(104, 19)
        Me.lblJyoukyo.TabIndex = 13
        Me.lblJyoukyo.Text = "状況"
        Me.lblJyoukyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKJigyou
        '
        Me.cboKJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKJigyou.Location = New System.Drawing.Point(380, 32)
        Me.cboKJigyou.MaxLength = 9
        Me.cboKJigyou.Name = "cboKJigyou"
        Me.cboKJigyou.Size = New System.Drawing.Size(120, 20)
        Me.cboKJigyou.Sorted = True
        Me.cboKJigyou.TabIndex = 3
        '
        'lblKJigyou
        '
        Me.lblKJigyou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKJigyou.Location = New System.Drawing.Point(272, 32)
        Me.lblKJigyou.Name = "lblKJigyou"
        Me.lblKJigyou.Size = New System.Drawing.Size(104, 19)
        Me.lblKJigyou.TabIndex = 12
        Me.lblKJigyou.Text = "会員事業所コード"
        Me.lblKJigyou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNounyu
        '
        Me.cboNounyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNounyu.Location = New System.Drawing.Point(760, 56)
        Me.cboNounyu.MaxLength = 9
        Me.cboNounyu.Name = "cboNounyu"
        Me.cboNounyu.Size = New System.Drawing.Size(190, 20)
        Me.cboNounyu.Sorted = True
        Me.cboNounyu.TabIndex = 8
        '
        'lblNounyu
        '
        Me.lblNounyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyu.Location = New System.Drawing.Point(700, 56)
        Me.lblNounyu.Name = "lblNounyu"
        Me.lblNounyu.Size = New System.Drawing.Size(60, 19)
        Me.lblNounyu.TabIndex = 10
        Me.lblNounyu.Text = "納入先"
        Me.lblNounyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSyukabiJ
        '
        Me.cboSyukabiJ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyukabiJ.Location = New System.Drawing.Point(585, 56)
        Me.cboSyukabiJ.MaxLength = 9
        Me.cboSyukabiJ.Name = "cboSyukabiJ"
        Me.cboSyukabiJ.Size = New System.Drawing.Size(110, 20)
        Me.cboSyukabiJ.Sorted = True
        Me.cboSyukabiJ.TabIndex = 6
        '
        'lblSyukabiJ
        '
        Me.lblSyukabiJ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyukabiJ.Location = New System.Drawing.Point(505, 56)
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
        Me.cboKSeikyo.Location = New System.Drawing.Point(760, 32)
        Me.cboKSeikyo.MaxLength = 9
        Me.cboKSeikyo.Name = "cboKSeikyo"
        Me.cboKSeikyo.Size = New System.Drawing.Size(190, 20)
        Me.cboKSeikyo.Sorted = True
        Me.cboKSeikyo.TabIndex = 7
        '
        'lblKSeikyo
        '
        Me.lblKSeikyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKSeikyo.Location = New System.Drawing.Point(700, 32)
        Me.lblKSeikyo.Name = "lblKSeikyo"
        Me.lblKSeikyo.Size = New System.Drawing.Size(60, 19)
        Me.lblKSeikyo.TabIndex = 4
        Me.lblKSeikyo.Text = "会員生協"
        Me.lblKSeikyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(585, 32)
        Me.cboNouhin.MaxLength = 9
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(110, 20)
        Me.cboNouhin.Sorted = True
        Me.cboNouhin.TabIndex = 5
        '
        'lblNouhin
        '
        Me.lblNouhin.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhin.Location = New System.Drawing.Point(505, 32)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(80, 19)
        Me.lblNouhin.TabIndex = 2
        Me.lblNouhin.Text = "訂正後納品日"
        Me.lblNouhin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.txtUkeire7)
        Me.grpDetail.Controls.Add(Me.txtUkeire6)
        Me.grpDetail.Controls.Add(Me.txtUkeire5)
        Me.grpDetail.Controls.Add(Me.txtUkeire4)
        Me.grpDetail.Controls.Add(Me.txtUkeire3)
        Me.grpDetail.Controls.Add(Me.txtUkeire2)
        Me.grpDetail.Controls.Add(Me.txtUkeire1)
        Me.grpDetail.Controls.Add(Me.txtReason7)
        Me.grpDetail.Controls.Add(Me.txtReason6)
        Me.grpDetail.Controls.Add(Me.txtReason5)
        Me.grpDetail.Controls.Add(Me.txtReason4)
        Me.grpDetail.Controls.Add(Me.txtReason3)
        Me.grpDetail.Controls.Add(Me.txtReason2)
        Me.grpDetail.Controls.Add(Me.txtReason1)
        Me.grpDetail.Controls.Add(Me.numBaikin7)
        Me.grpDetail.Controls.Add(Me.numBaikin6)
        Me.grpDetail.Controls.Add(Me.numBaikin5)
        Me.grpDetail.Controls.Add(Me.numBaikin4)
        Me.grpDetail.Controls.Add(Me.numBaikin3)
        Me.grpDetail.Controls.Add(Me.numBaikin2)
        Me.grpDetail.Controls.Add(Me.numBaikin1)
        Me.grpDetail.Controls.Add(Me.numBaitan7)
        Me.grpDetail.Controls.Add(Me.numBaitan6)
        Me.grpDetail.Controls.Add(Me.numBaitan5)
        Me.grpDetail.Controls.Add(Me.numBaitan4)
        Me.grpDetail.Controls.Add(Me.numBaitan3)
        Me.grpDetail.Controls.Add(Me.numBaitan2)
        Me.grpDetail.Controls.Add(Me.numBaitan1)
        Me.grpDetail.Controls.Add(Me.lblJanCD7)
        Me.grpDetail.Controls.Add(Me.lblJanCD6)
        Me.grpDetail.Controls.Add(Me.lblJanCD5)
        Me.grpDetail.Controls.Add(Me.lblJanCD4)
        Me.grpDetail.Controls.Add(Me.lblJanCD3)
        Me.grpDetail.Controls.Add(Me.lblJanCD2)
        Me.grpDetail.Controls.Add(Me.lblJanCD1)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi7)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi6)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi5)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi4)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi3)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi2)
        Me.grpDetail.Controls.Add(Me.txtSeizoubi1)
        Me.grpDetail.Controls.Add(Me.lblTanisuBF)
        Me.grpDetail.Controls.Add(Me.lblStatus)
        Me.grpDetail.Controls.Add(Me.lblSuryoBF)
        Me.grpDetail.Controls.Add(Me.lblGenkinAF)
        Me.grpDetail.Controls.Add(Me.lblReason)
        Me.grpDetail.Controls.Add(Me.lblShoNM)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD7)
        Me.grpDetail.Controls.Add(Me.numSuryoAF7)
        Me.grpDetail.Controls.Add(Me.numTanisu7)
        Me.grpDetail.Controls.Add(Me.numGenkinAF7)
        Me.grpDetail.Controls.Add(Me.numGenkinBF7)
        Me.grpDetail.Controls.Add(Me.numGentan7)
        Me.grpDetail.Controls.Add(Me.txtStatus7)
        Me.grpDetail.Controls.Add(Me.numIrisu7)
        Me.grpDetail.Controls.Add(Me.numSuryoBF7)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo7)
        Me.grpDetail.Controls.Add(Me.txtMise7)
        Me.grpDetail.Controls.Add(Me.numTanisuBF7)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD7)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM7)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM7)
        Me.grpDetail.Controls.Add(Me.txtShoNM7)
        Me.grpDetail.Controls.Add(Me.txtFreeA7)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD7)
        Me.grpDetail.Controls.Add(Me.txtShoCD7)
        Me.grpDetail.Controls.Add(Me.txtTani7)
        Me.grpDetail.Controls.Add(Me.txtFreeB7)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi7)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi3)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi5)
        Me.grpDetail.Controls.Add(Me.numSuryoAF4)
        Me.grpDetail.Controls.Add(Me.numTanisu4)
        Me.grpDetail.Controls.Add(Me.numGenkinAF4)
        Me.grpDetail.Controls.Add(Me.numGenkinBF4)
        Me.grpDetail.Controls.Add(Me.numGentan4)
        Me.grpDetail.Controls.Add(Me.txtStatus4)
        Me.grpDetail.Controls.Add(Me.numIrisu4)
        Me.grpDetail.Controls.Add(Me.numSuryoBF4)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo4)
        Me.grpDetail.Controls.Add(Me.txtMise4)
        Me.grpDetail.Controls.Add(Me.numTanisuBF4)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD4)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD4)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM4)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM4)
        Me.grpDetail.Controls.Add(Me.txtShoNM4)
        Me.grpDetail.Controls.Add(Me.txtFreeA4)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD4)
        Me.grpDetail.Controls.Add(Me.txtFreeB4)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi4)
        Me.grpDetail.Controls.Add(Me.txtShoCD4)
        Me.grpDetail.Controls.Add(Me.txtTani4)
        Me.grpDetail.Controls.Add(Me.numSuryoAF6)
        Me.grpDetail.Controls.Add(Me.numTanisu6)
        Me.grpDetail.Controls.Add(Me.numGenkinAF6)
        Me.grpDetail.Controls.Add(Me.numGenkinBF6)
        Me.grpDetail.Controls.Add(Me.numGentan6)
        Me.grpDetail.Controls.Add(Me.txtStatus6)
        Me.grpDetail.Controls.Add(Me.numIrisu6)
        Me.grpDetail.Controls.Add(Me.numSuryoBF6)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo6)
        Me.grpDetail.Controls.Add(Me.txtMise6)
        Me.grpDetail.Controls.Add(Me.numTanisuBF6)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD6)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD6)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM6)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM6)
        Me.grpDetail.Controls.Add(Me.txtShoNM6)
        Me.grpDetail.Controls.Add(Me.txtFreeA6)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD6)
        Me.grpDetail.Controls.Add(Me.txtFreeB6)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi6)
        Me.grpDetail.Controls.Add(Me.txtShoCD6)
        Me.grpDetail.Controls.Add(Me.txtTani6)
        Me.grpDetail.Controls.Add(Me.numSuryoAF3)
        Me.grpDetail.Controls.Add(Me.numTanisu3)
        Me.grpDetail.Controls.Add(Me.numGenkinAF3)
        Me.grpDetail.Controls.Add(Me.numGenkinBF3)
        Me.grpDetail.Controls.Add(Me.numGentan3)
        Me.grpDetail.Controls.Add(Me.txtStatus3)
        Me.grpDetail.Controls.Add(Me.numIrisu3)
        Me.grpDetail.Controls.Add(Me.numSuryoBF3)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo3)
        Me.grpDetail.Controls.Add(Me.txtMise3)
        Me.grpDetail.Controls.Add(Me.numTanisuBF3)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD3)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD3)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM3)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM3)
        Me.grpDetail.Controls.Add(Me.txtShoNM3)
        Me.grpDetail.Controls.Add(Me.txtFreeA3)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD3)
        Me.grpDetail.Controls.Add(Me.txtFreeB3)
        Me.grpDetail.Controls.Add(Me.txtShoCD3)
        Me.grpDetail.Controls.Add(Me.txtTani3)
        Me.grpDetail.Controls.Add(Me.numSuryoAF2)
        Me.grpDetail.Controls.Add(Me.numTanisu2)
        Me.grpDetail.Controls.Add(Me.numGenkinAF2)
        Me.grpDetail.Controls.Add(Me.numGenkinBF2)
        Me.grpDetail.Controls.Add(Me.numGentan2)
        Me.grpDetail.Controls.Add(Me.txtStatus2)
        Me.grpDetail.Controls.Add(Me.numIrisu2)
        Me.grpDetail.Controls.Add(Me.numSuryoBF2)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo2)
        Me.grpDetail.Controls.Add(Me.txtMise2)
        Me.grpDetail.Controls.Add(Me.numTanisuBF2)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD2)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD2)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM2)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM2)
        Me.grpDetail.Controls.Add(Me.txtShoNM2)
        Me.grpDetail.Controls.Add(Me.txtFreeA2)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD2)
        Me.grpDetail.Controls.Add(Me.txtFreeB2)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi2)
        Me.grpDetail.Controls.Add(Me.txtShoCD2)
        Me.grpDetail.Controls.Add(Me.txtTani2)
        Me.grpDetail.Controls.Add(Me.numSuryoAF1)
        Me.grpDetail.Controls.Add(Me.numTanisu1)
        Me.grpDetail.Controls.Add(Me.numGenkinAF1)
        Me.grpDetail.Controls.Add(Me.numGenkinBF1)
        Me.grpDetail.Controls.Add(Me.numGentan1)
        Me.grpDetail.Controls.Add(Me.txtStatus1)
        Me.grpDetail.Controls.Add(Me.numIrisu1)
        Me.grpDetail.Controls.Add(Me.numSuryoBF1)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo1)
        Me.grpDetail.Controls.Add(Me.txtMise1)
        Me.grpDetail.Controls.Add(Me.numTanisuBF1)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD1)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD1)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM1)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM1)
        Me.grpDetail.Controls.Add(Me.txtShoNM1)
        Me.grpDetail.Controls.Add(Me.txtFreeA1)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD1)
        Me.grpDetail.Controls.Add(Me.txtFreeB1)
        Me.grpDetail.Controls.Add(Me.btnSeizoubi1)
        Me.grpDetail.Controls.Add(Me.txtShoCD1)
        Me.grpDetail.Controls.Add(Me.txtTani1)
        Me.grpDetail.Controls.Add(Me.numSuryoAF5)
        Me.grpDetail.Controls.Add(Me.numTanisu5)
        Me.grpDetail.Controls.Add(Me.numGenkinAF5)
        Me.grpDetail.Controls.Add(Me.numGenkinBF5)
        Me.grpDetail.Controls.Add(Me.numGentan5)
        Me.grpDetail.Controls.Add(Me.txtStatus5)
        Me.grpDetail.Controls.Add(Me.numIrisu5)
        Me.grpDetail.Controls.Add(Me.numSuryoBF5)
        Me.grpDetail.Controls.Add(Me.txtKaiinjigyo5)
        Me.grpDetail.Controls.Add(Me.txtMise5)
        Me.grpDetail.Controls.Add(Me.numTanisuBF5)
        Me.grpDetail.Controls.Add(Me.txtNounyuCD5)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoCD5)
        Me.grpDetail.Controls.Add(Me.txtNounyuNM5)
        Me.grpDetail.Controls.Add(Me.txtKSeikyoNM5)
        Me.grpDetail.Controls.Add(Me.txtShoNM5)
        Me.grpDetail.Controls.Add(Me.txtFreeA5)
        Me.grpDetail.Controls.Add(Me.txtNaibuCD5)
        Me.grpDetail.Controls.Add(Me.txtFreeB5)
        Me.grpDetail.Controls.Add(Me.txtShoCD5)
        Me.grpDetail.Controls.Add(Me.lblGenkinBF)
        Me.grpDetail.Controls.Add(Me.lblKaiinjigyo)
        Me.grpDetail.Controls.Add(Me.lblShoCD)
        Me.grpDetail.Controls.Add(Me.lblTanisu)
        Me.grpDetail.Controls.Add(Me.lblMise)
        Me.grpDetail.Controls.Add(Me.lblKSeikyoCD)
        Me.grpDetail.Controls.Add(Me.lblKSeikyoNM)
        Me.grpDetail.Controls.Add(Me.lblNaibuCD)
        Me.grpDetail.Controls.Add(Me.lblIrisu)
        Me.grpDetail.Controls.Add(Me.lblSuryoAF)
        Me.grpDetail.Controls.Add(Me.lblGentan)
        Me.grpDetail.Controls.Add(Me.txtTani5)
        Me.grpDetail.Controls.Add(Me.lblTani)
        Me.grpDetail.Controls.Add(Me.lblNounyuCD)
        Me.grpDetail.Controls.Add(Me.lblJanCD)
        Me.grpDetail.Controls.Add(Me.lblFreeA)
        Me.grpDetail.Controls.Add(Me.lblNounyuNM)
        Me.grpDetail.Controls.Add(Me.ctlVScrollBar)
        Me.grpDetail.Controls.Add(Me.lblSeizoubi)
        Me.grpDetail.Location = New System.Drawing.Point(10, 105)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(970, 525)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "明細情報"
        '
        'txtUkeire7
        '
        Me.txtUkeire7.AllowLower = False
        Me.txtUkeire7.AllowNumber = False
        Me.txtUkeire7.AllowUpper = False
        Me.txtUkeire7.AutoSize = False
        Me.txtUkeire7.HankakuOnly = True
        Me.txtUkeire7.HighlightText = True
        Me.txtUkeire7.Location = New System.Drawing.Point(84, 470)
        Me.txtUkeire7.MaxLength = 8
        Me.txtUkeire7.Name = "txtUkeire7"
        Me.txtUkeire7.ReadOnly = True
        Me.txtUkeire7.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire7.TabIndex = 575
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
        Me.txtUkeire6.Location = New System.Drawing.Point(85, 408)
        Me.txtUkeire6.MaxLength = 8
        Me.txtUkeire6.Name = "txtUkeire6"
        Me.txtUkeire6.ReadOnly = True
        Me.txtUkeire6.Size = New System.Drawing.Size(10, 20)
        Me.txtUkeire6.TabIndex = 574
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
        Me.txtUkeire5.TabIndex = 573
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
        Me.txtUkeire4.TabIndex = 572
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
        Me.txtUkeire3.TabIndex = 571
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
        Me.txtUkeire2.TabIndex = 570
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
        Me.txtUkeire1.TabIndex = 569
        Me.txtUkeire1.Text = ""
        Me.txtUkeire1.Visible = False
        Me.txtUkeire1.ZenkakuOnly = False
        '
        'txtReason7
        '
        Me.txtReason7.AllowLower = False
        Me.txtReason7.AllowNumber = False
        Me.txtReason7.AllowUpper = False
        Me.txtReason7.AutoSize = False
        Me.txtReason7.HankakuOnly = False
        Me.txtReason7.HighlightText = True
        Me.txtReason7.Location = New System.Drawing.Point(860, 490)
        Me.txtReason7.MaxLength = 50
        Me.txtReason7.Name = "txtReason7"
        Me.txtReason7.ReadOnly = True
        Me.txtReason7.Size = New System.Drawing.Size(91, 20)
        Me.txtReason7.TabIndex = 568
        Me.txtReason7.TabStop = False
        Me.txtReason7.Text = ""
        Me.txtReason7.ZenkakuOnly = False
        '
        'txtReason6
        '
        Me.txtReason6.AllowLower = False
        Me.txtReason6.AllowNumber = False
        Me.txtReason6.AllowUpper = False
        Me.txtReason6.AutoSize = False
        Me.txtReason6.HankakuOnly = False
        Me.txtReason6.HighlightText = True
        Me.txtReason6.Location = New System.Drawing.Point(860, 428)
        Me.txtReason6.MaxLength = 50
        Me.txtReason6.Name = "txtReason6"
        Me.txtReason6.ReadOnly = True
        Me.txtReason6.Size = New System.Drawing.Size(91, 20)
        Me.txtReason6.TabIndex = 567
        Me.txtReason6.TabStop = False
        Me.txtReason6.Text = ""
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
        Me.txtReason5.Location = New System.Drawing.Point(860, 366)
        Me.txtReason5.MaxLength = 50
        Me.txtReason5.Name = "txtReason5"
        Me.txtReason5.ReadOnly = True
        Me.txtReason5.Size = New System.Drawing.Size(91, 20)
        Me.txtReason5.TabIndex = 566
        Me.txtReason5.TabStop = False
        Me.txtReason5.Text = ""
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
        Me.txtReason4.Location = New System.Drawing.Point(860, 304)
        Me.txtReason4.MaxLength = 50
        Me.txtReason4.Name = "txtReason4"
        Me.txtReason4.ReadOnly = True
        Me.txtReason4.Size = New System.Drawing.Size(91, 20)
        Me.txtReason4.TabIndex = 565
        Me.txtReason4.TabStop = False
        Me.txtReason4.Text = ""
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
        Me.txtReason3.Location = New System.Drawing.Point(860, 242)
        Me.txtReason3.MaxLength = 50
        Me.txtReason3.Name = "txtReason3"
        Me.txtReason3.ReadOnly = True
        Me.txtReason3.Size = New System.Drawing.Size(91, 20)
        Me.txtReason3.TabIndex = 564
        Me.txtReason3.TabStop = False
        Me.txtReason3.Text = ""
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
        Me.txtReason2.Location = New System.Drawing.Point(860, 180)
        Me.txtReason2.MaxLength = 50
        Me.txtReason2.Name = "txtReason2"
        Me.txtReason2.ReadOnly = True
        Me.txtReason2.Size = New System.Drawing.Size(91, 20)
        Me.txtReason2.TabIndex = 563
        Me.txtReason2.TabStop = False
        Me.txtReason2.Text = ""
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
        Me.txtReason1.Location = New System.Drawing.Point(860, 118)
        Me.txtReason1.MaxLength = 50
        Me.txtReason1.Name = "txtReason1"
        Me.txtReason1.ReadOnly = True
        Me.txtReason1.Size = New System.Drawing.Size(91, 20)
        Me.txtReason1.TabIndex = 562
        Me.txtReason1.TabStop = False
        Me.txtReason1.Text = ""
        Me.txtReason1.ZenkakuOnly = False
        '
        'numBaikin7
        '
        Me.numBaikin7.AutoSize = False
        Me.numBaikin7.DecimalPlace = 3
        Me.numBaikin7.Enabled = False
        Me.numBaikin7.FormatText = "#,###.###"
        Me.numBaikin7.HighlightText = True
        Me.numBaikin7.Location = New System.Drawing.Point(945, 470)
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
        Me.numBaikin6.Location = New System.Drawing.Point(945, 407)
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
        Me.numBaikin5.Location = New System.Drawing.Point(945, 346)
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
        Me.numBaikin4.Location = New System.Drawing.Point(945, 283)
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
        Me.numBaikin3.Location = New System.Drawing.Point(945, 224)
        Me.numBaikin3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin3.Name = "numBaikin3"
        Me.numBaikin3.ReadOnly = True
        Me.numBaikin3.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin3.TabIndex = 557
        Me.numBaikin3.TabStop = False
        Me.numBaikin3.Text = ""
        Me.numBaikin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin3.Visible = False
        '
        'numBaikin2
        '
        Me.numBaikin2.AutoSize = False
        Me.numBaikin2.DecimalPlace = 3
        Me.numBaikin2.Enabled = False
        Me.numBaikin2.FormatText = "#,###.###"
        Me.numBaikin2.HighlightText = True
        Me.numBaikin2.Location = New System.Drawing.Point(945, 160)
        Me.numBaikin2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin2.Name = "numBaikin2"
        Me.numBaikin2.ReadOnly = True
        Me.numBaikin2.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin2.TabIndex = 556
        Me.numBaikin2.TabStop = False
        Me.numBaikin2.Text = ""
        Me.numBaikin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin2.Visible = False
        '
        'numBaikin1
        '
        Me.numBaikin1.AutoSize = False
        Me.numBaikin1.DecimalPlace = 3
        Me.numBaikin1.Enabled = False
        Me.numBaikin1.FormatText = "#,###.###"
        Me.numBaikin1.HighlightText = True
        Me.numBaikin1.Location = New System.Drawing.Point(945, 97)
        Me.numBaikin1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin1.Name = "numBaikin1"
        Me.numBaikin1.ReadOnly = True
        Me.numBaikin1.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin1.TabIndex = 555
        Me.numBaikin1.TabStop = False
        Me.numBaikin1.Text = ""
        Me.numBaikin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin1.Visible = False
        '
        'numBaitan7
        '
        Me.numBaitan7.AutoSize = False
        Me.numBaitan7.DecimalPlace = 3
        Me.numBaitan7.Enabled = False
        Me.numBaitan7.FormatText = "#,###.###"
        Me.numBaitan7.HighlightText = True
        Me.numBaitan7.Location = New System.Drawing.Point(945, 450)
        Me.numBaitan7.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan7.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan7.Name = "numBaitan7"
        Me.numBaitan7.ReadOnly = True
        Me.numBaitan7.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan7.TabIndex = 554
        Me.numBaitan7.TabStop = False
        Me.numBaitan7.Text = ""
        Me.numBaitan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan7.Visible = False
        '
        'numBaitan6
        '
        Me.numBaitan6.AutoSize = False
        Me.numBaitan6.DecimalPlace = 3
        Me.numBaitan6.Enabled = False
        Me.numBaitan6.FormatText = "#,###.###"
        Me.numBaitan6.HighlightText = True
        Me.numBaitan6.Location = New System.Drawing.Point(945, 388)
        Me.numBaitan6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan6.Name = "numBaitan6"
        Me.numBaitan6.ReadOnly = True
        Me.numBaitan6.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan6.TabIndex = 553
        Me.numBaitan6.TabStop = False
        Me.numBaitan6.Text = ""
        Me.numBaitan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan6.Visible = False
        '
        'numBaitan5
        '
        Me.numBaitan5.AutoSize = False
        Me.numBaitan5.DecimalPlace = 3
        Me.numBaitan5.Enabled = False
        Me.numBaitan5.FormatText = "#,###.###"
        Me.numBaitan5.HighlightText = True
        Me.numBaitan5.Location = New System.Drawing.Point(945, 326)
        Me.numBaitan5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan5.Name = "numBaitan5"
        Me.numBaitan5.ReadOnly = True
        Me.numBaitan5.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan5.TabIndex = 552
        Me.numBaitan5.TabStop = False
        Me.numBaitan5.Text = ""
        Me.numBaitan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan5.Visible = False
        '
        'numBaitan4
        '
        Me.numBaitan4.AutoSize = False
        Me.numBaitan4.DecimalPlace = 3
        Me.numBaitan4.Enabled = False
        Me.numBaitan4.FormatText = "#,###.###"
        Me.numBaitan4.HighlightText = True
        Me.numBaitan4.Location = New System.Drawing.Point(945, 264)
        Me.numBaitan4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan4.Name = "numBaitan4"
        Me.numBaitan4.ReadOnly = True
        Me.numBaitan4.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan4.TabIndex = 551
        Me.numBaitan4.TabStop = False
        Me.numBaitan4.Text = ""
        Me.numBaitan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan4.Visible = False
        '
        'numBaitan3
        '
        Me.numBaitan3.AutoSize = False
        Me.numBaitan3.DecimalPlace = 3
        Me.numBaitan3.Enabled = False
        Me.numBaitan3.FormatText = "#,###.###"
        Me.numBaitan3.HighlightText = True
        Me.numBaitan3.Location = New System.Drawing.Point(945, 202)
        Me.numBaitan3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan3.Name = "numBaitan3"
        Me.numBaitan3.ReadOnly = True
        Me.numBaitan3.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan3.TabIndex = 550
        Me.numBaitan3.TabStop = False
        Me.numBaitan3.Text = ""
        Me.numBaitan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan3.Visible = False
        '
        'numBaitan2
        '
        Me.numBaitan2.AutoSize = False
        Me.numBaitan2.DecimalPlace = 3
        Me.numBaitan2.Enabled = False
        Me.numBaitan2.FormatText = "#,###.###"
        Me.numBaitan2.HighlightText = True
        Me.numBaitan2.Location = New System.Drawing.Point(945, 140)
        Me.numBaitan2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan2.Name = "numBaitan2"
        Me.numBaitan2.ReadOnly = True
        Me.numBaitan2.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan2.TabIndex = 549
        Me.numBaitan2.TabStop = False
        Me.numBaitan2.Text = ""
        Me.numBaitan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan2.Visible = False
        '
        'numBaitan1
        '
        Me.numBaitan1.AutoSize = False
        Me.numBaitan1.DecimalPlace = 3
        Me.numBaitan1.Enabled = False
        Me.numBaitan1.FormatText = "#,###.###"
        Me.numBaitan1.HighlightText = True
        Me.numBaitan1.Location = New System.Drawing.Point(945, 78)
        Me.numBaitan1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan1.Name = "numBaitan1"
        Me.numBaitan1.ReadOnly = True
        Me.numBaitan1.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan1.TabIndex = 548
        Me.numBaitan1.TabStop = False
        Me.numBaitan1.Text = ""
        Me.numBaitan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan1.Visible = False
        '
        'lblJanCD7
        '
        Me.lblJanCD7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD7.Location = New System.Drawing.Point(93, 450)
        Me.lblJanCD7.Name = "lblJanCD7"
        Me.lblJanCD7.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD7.TabIndex = 547
        Me.lblJanCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD6
        '
        Me.lblJanCD6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD6.Location = New System.Drawing.Point(93, 388)
        Me.lblJanCD6.Name = "lblJanCD6"
        Me.lblJanCD6.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD6.TabIndex = 546
        Me.lblJanCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD5
        '
        Me.lblJanCD5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD5.Location = New System.Drawing.Point(93, 326)
        Me.lblJanCD5.Name = "lblJanCD5"
        Me.lblJanCD5.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD5.TabIndex = 545
        Me.lblJanCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD4
        '
        Me.lblJanCD4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD4.Location = New System.Drawing.Point(93, 264)
        Me.lblJanCD4.Name = "lblJanCD4"
        Me.lblJanCD4.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD4.TabIndex = 544
        Me.lblJanCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD3
        '
        Me.lblJanCD3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD3.Location = New System.Drawing.Point(93, 202)
        Me.lblJanCD3.Name = "lblJanCD3"
        Me.lblJanCD3.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD3.TabIndex = 543
        Me.lblJanCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD2
        '
        Me.lblJanCD2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD2.Location = New System.Drawing.Point(93, 140)
        Me.lblJanCD2.Name = "lblJanCD2"
        Me.lblJanCD2.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD2.TabIndex = 542
        Me.lblJanCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD1
        '
        Me.lblJanCD1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD1.Location = New System.Drawing.Point(93, 78)
        Me.lblJanCD1.Name = "lblJanCD1"
        Me.lblJanCD1.Size = New System.Drawing.Size(117, 20)
        Me.lblJanCD1.TabIndex = 541
        Me.lblJanCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeizoubi7
        '
        Me.txtSeizoubi7.AllowLower = False
        Me.txtSeizoubi7.AllowNumber = False
        Me.txtSeizoubi7.AllowUpper = False
        Me.txtSeizoubi7.AutoSize = False
        Me.txtSeizoubi7.HankakuOnly = True
        Me.txtSeizoubi7.HighlightText = True
        Me.txtSeizoubi7.Location = New System.Drawing.Point(5, 470)
        Me.txtSeizoubi7.MaxLength = 8
        Me.txtSeizoubi7.Name = "txtSeizoubi7"
        Me.txtSeizoubi7.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi7.TabIndex = 155
        Me.txtSeizoubi7.Text = ""
        Me.txtSeizoubi7.ZenkakuOnly = False
        '
        'txtSeizoubi6
        '
        Me.txtSeizoubi6.AllowLower = False
        Me.txtSeizoubi6.AllowNumber = False
        Me.txtSeizoubi6.AllowUpper = False
        Me.txtSeizoubi6.AutoSize = False
        Me.txtSeizoubi6.HankakuOnly = True
        Me.txtSeizoubi6.HighlightText = True
        Me.txtSeizoubi6.Location = New System.Drawing.Point(5, 408)
        Me.txtSeizoubi6.MaxLength = 8
        Me.txtSeizoubi6.Name = "txtSeizoubi6"
        Me.txtSeizoubi6.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi6.TabIndex = 130
        Me.txtSeizoubi6.Text = ""
        Me.txtSeizoubi6.ZenkakuOnly = False
        '
        'txtSeizoubi5
        '
        Me.txtSeizoubi5.AllowLower = False
        Me.txtSeizoubi5.AllowNumber = False
        Me.txtSeizoubi5.AllowUpper = False
        Me.txtSeizoubi5.AutoSize = False
        Me.txtSeizoubi5.HankakuOnly = True
        Me.txtSeizoubi5.HighlightText = True
        Me.txtSeizoubi5.Location = New System.Drawing.Point(5, 346)
        Me.txtSeizoubi5.MaxLength = 8
        Me.txtSeizoubi5.Name = "txtSeizoubi5"
        Me.txtSeizoubi5.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi5.TabIndex = 107
        Me.txtSeizoubi5.Text = ""
        Me.txtSeizoubi5.ZenkakuOnly = False
        '
        'txtSeizoubi4
        '
        Me.txtSeizoubi4.AllowLower = False
        Me.txtSeizoubi4.AllowNumber = False
        Me.txtSeizoubi4.AllowUpper = False
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class

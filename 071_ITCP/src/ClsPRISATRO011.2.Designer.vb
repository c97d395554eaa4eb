Partial Class ClsPRISATRO011
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO011))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tbbRtn = New System.Windows.Forms.ToolBarButton
        Me.tbbItiran = New System.Windows.Forms.ToolBarButton
        Me.tbbAllSelect = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBer = New System.Windows.Forms.ToolBar
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.grpItiran = New System.Windows.Forms.GroupBox
        Me.ctlScrollBar = New System.Windows.Forms.VScrollBar
        Me.lblSumSyuryo15 = New System.Windows.Forms.Label
        Me.lblSumGenka15 = New System.Windows.Forms.Label
        Me.lblMseNM15 = New System.Windows.Forms.Label
        Me.lblMseCD15 = New System.Windows.Forms.Label
        Me.lblSyaCD15 = New System.Windows.Forms.Label
        Me.lblNouDT15 = New System.Windows.Forms.Label
        Me.lblDenNO15 = New System.Windows.Forms.Label
        Me.lblSumSyuryo14 = New System.Windows.Forms.Label
        Me.lblSumGenka14 = New System.Windows.Forms.Label
        Me.lblMseNM14 = New System.Windows.Forms.Label
        Me.lblMseCD14 = New System.Windows.Forms.Label
        Me.lblSyaCD14 = New System.Windows.Forms.Label
        Me.lblNouDT14 = New System.Windows.Forms.Label
        Me.lblDenNO14 = New System.Windows.Forms.Label
        Me.lblSumSyuryo13 = New System.Windows.Forms.Label
        Me.lblSumGenka13 = New System.Windows.Forms.Label
        Me.lblMseNM13 = New System.Windows.Forms.Label
        Me.lblMseCD13 = New System.Windows.Forms.Label
        Me.lblSyaCD13 = New System.Windows.Forms.Label
        Me.lblNouDT13 = New System.Windows.Forms.Label
        Me.lblDenNO13 = New System.Windows.Forms.Label
        Me.lblSumSyuryo12 = New System.Windows.Forms.Label
        Me.lblSumGenka12 = New System.Windows.Forms.Label
        Me.lblMseNM12 = New System.Windows.Forms.Label
        Me.lblMseCD12 = New System.Windows.Forms.Label
        Me.lblSyaCD12 = New System.Windows.Forms.Label
        Me.lblNouDT12 = New System.Windows.Forms.Label
        Me.lblDenNO12 = New System.Windows.Forms.Label
        Me.lblSumSyuryo11 = New System.Windows.Forms.Label
        Me.lblSumGenka11 = New System.Windows.Forms.Label
        Me.lblMseNM11 = New System.Windows.Forms.Label
        Me.lblMseCD11 = New System.Windows.Forms.Label
        Me.lblSyaCD11 = New System.Windows.Forms.Label
        Me.lblNouDT11 = New System.Windows.Forms.Label
        Me.lblDenNO11 = New System.Windows.Forms.Label
        Me.lblSumSyuryo10 = New System.Windows.Forms.Label
        Me.lblSumGenka10 = New System.Windows.Forms.Label
        Me.lblMseNM10 = New System.Windows.Forms.Label
        Me.lblMseCD10 = New System.Windows.Forms.Label
        Me.lblSyaCD10 = New System.Windows.Forms.Label
        Me.lblNouDT10 = New System.Windows.Forms.Label
        Me.lblDenNO10 = New System.Windows.Forms.Label
        Me.lblSumSyuryo9 = New System.Windows.Forms.Label
        Me.lblSumGenka9 = New System.Windows.Forms.Label
        Me.lblMseNM9 = New System.Windows.Forms.Label
        Me.lblMseCD9 = New System.Windows.Forms.Label
        Me.lblSyaCD9 = New System.Windows.Forms.Label
        Me.lblNouDT9 = New System.Windows.Forms.Label
        Me.lblDenNO9 = New System.Windows.Forms.Label
        Me.lblSumSyuryo8 = New System.Windows.Forms.Label
        Me.lblSumGenka8 = New System.Windows.Forms.Label
        Me.lblMseNM8 = New System.Windows.Forms.Label
        Me.lblMseCD8 = New System.Windows.Forms.Label
        Me.lblSyaCD8 = New System.Windows.Forms.Label
        Me.lblNouDT8 = New System.Windows.Forms.Label
        Me.lblDenNO8 = New System.Windows.Forms.Label
        Me.lblSumSyuryo7 = New System.Windows.Forms.Label
        Me.lblSumGenka7 = New System.Windows.Forms.Label
        Me.lblMseNM7 = New System.Windows.Forms.Label
        Me.lblMseCD7 = New System.Windows.Forms.Label
        Me.lblSyaCD7 = New System.Windows.Forms.Label
        Me.lblNouDT7 = New System.Windows.Forms.Label
        Me.lblDenNO7 = New System.Windows.Forms.Label
        Me.lblSumSyuryo6 = New System.Windows.Forms.Label
        Me.lblSumGenka6 = New System.Windows.Forms.Label
        Me.lblMseNM6 = New System.Windows.Forms.Label
        Me.lblMseCD6 = New System.Windows.Forms.Label
        Me.lblSyaCD6 = New System.Windows.Forms.Label
        Me.lblNouDT6 = New System.Windows.Forms.Label
        Me.lblDenNO6 = New System.Windows.Forms.Label
        Me.lblSumSyuryo5 = New System.Windows.Forms.Label
        Me.lblSumGenka5 = New System.Windows.Forms.Label
        Me.lblMseNM5 = New System.Windows.Forms.Label
        Me.lblMseCD5 = New System.Windows.Forms.Label
        Me.lblSyaCD5 = New System.Windows.Forms.Label
        Me.lblNouDT5 = New System.Windows.Forms.Label
        Me.lblDenNO5 = New System.Windows.Forms.Label
        Me.lblSumSyuryo4 = New System.Windows.Forms.Label
        Me.lblSumGenka4 = New System.Windows.Forms.Label
        Me.lblMseNM4 = New System.Windows.Forms.Label
        Me.lblMseCD4 = New System.Windows.Forms.Label
        Me.lblSyaCD4 = New System.Windows.Forms.Label
        Me.lblNouDT4 = New System.Windows.Forms.Label
        Me.lblDenNO4 = New System.Windows.Forms.Label
        Me.lblSumSyuryo3 = New System.Windows.Forms.Label
        Me.lblSumGenka3 = New System.Windows.Forms.Label
        Me.lblMseNM3 = New System.Windows.Forms.Label
        Me.lblMseCD3 = New System.Windows.Forms.Label
        Me.lblSyaCD3 = New System.Windows.Forms.Label
        Me.lblNouDT3 = New System.Windows.Forms.Label
        Me.lblDenNO3 = New System.Windows.Forms.Label
        Me.lblSumSyuryo2 = New System.Windows.Forms.Label
        Me.lblSumGenka2 = New System.Windows.Forms.Label
        Me.lblMseNM2 = New System.Windows.Forms.Label
        Me.lblMseCD2 = New System.Windows.Forms.Label
        Me.lblSyaCD2 = New System.Windows.Forms.Label
        Me.lblNouDT2 = New System.Windows.Forms.Label
        Me.lblDenNO2 = New System.Windows.Forms.Label
        Me.lblSumSyuryo1 = New System.Windows.Forms.Label
        Me.lblSumGenka1 = New System.Windows.Forms.Label
        Me.lblMseNM1 = New System.Windows.Forms.Label
        Me.lblMseCD1 = New System.Windows.Forms.Label
        Me.lblSyaCD1 = New System.Windows.Forms.Label
        Me.lblNouDT1 = New System.Windows.Forms.Label
        Me.lblDenNO1 = New System.Windows.Forms.Label
        Me.lblKoumoku5 = New System.Windows.Forms.Label
        Me.lblKoumoku4 = New System.Windows.Forms.Label
        Me.lblKoumokuMse = New System.Windows.Forms.Label
        Me.lblKoumoku3 = New System.Windows.Forms.Label
        Me.lblKoumoku2 = New System.Windows.Forms.Label
        Me.lblKoumoku1 = New System.Windows.Forms.Label
        Me.lblKoumokuChk = New System.Windows.Forms.Label
        Me.chkSel15 = New System.Windows.Forms.CheckBox
        Me.chkSel14 = New System.Windows.Forms.CheckBox
        Me.chkSel13 = New System.Windows.Forms.CheckBox
        Me.chkSel12 = New System.Windows.Forms.CheckBox
        Me.chkSel11 = New System.Windows.Forms.CheckBox
        Me.chkSel10 = New System.Windows.Forms.CheckBox
        Me.chkSel9 = New System.Windows.Forms.CheckBox
        Me.chkSel8 = New System.Windows.Forms.CheckBox
        Me.chkSel7 = New System.Windows.Forms.CheckBox
        Me.chkSel6 = New System.Windows.Forms.CheckBox
        Me.chkSel5 = New System.Windows.Forms.CheckBox
        Me.chkSel4 = New System.Windows.Forms.CheckBox
        Me.chkSel3 = New System.Windows.Forms.CheckBox
        Me.chkSel2 = New System.Windows.Forms.CheckBox
        Me.chkSel1 = New System.Windows.Forms.CheckBox
        Me.grpKey = New System.Windows.Forms.GroupBox
        Me.grpDataSelect = New System.Windows.Forms.GroupBox
        Me.optKakutei = New System.Windows.Forms.RadioButton
        Me.optMikakutei = New System.Windows.Forms.RadioButton
        Me.grpMSESelect = New System.Windows.Forms.GroupBox
        Me.lblKey1 = New System.Windows.Forms.Label
        Me.cboKey1 = New System.Windows.Forms.ComboBox
        Me.lblKey2 = New System.Windows.Forms.Label
        Me.cboKey2 = New System.Windows.Forms.ComboBox
        Me.grpDateSelect = New System.Windows.Forms.GroupBox
        Me.cboJushinDate = New System.Windows.Forms.ComboBox
        Me.cboNohinDate = New System.Windows.Forms.ComboBox
        Me.optNohin = New System.Windows.Forms.RadioButton
        Me.optJusin = New System.Windows.Forms.RadioButton
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen.SuspendLayout()
        Me.grpItiran.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.grpDataSelect.SuspendLayout()
        Me.grpMSESelect.SuspendLayout()
        Me.grpDateSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'tbbRtn
        '
        Me.tbbRtn.ImageIndex = 1
        Me.tbbRtn.Text = "戻る"
        Me.tbbRtn.ToolTipText = "検索条件に戻ります"
        '
        'tbbItiran
        '
        Me.tbbItiran.ImageIndex = 2
        Me.tbbItiran.Text = "一覧"
        Me.tbbItiran.ToolTipText = "一覧表示します"
        '
        'tbbAllSelect
        '
        Me.tbbAllSelect.ImageIndex = 3
        Me.tbbAllSelect.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbAllSelect.Text = "全選"
        Me.tbbAllSelect.ToolTipText = "全頁の明細を選択します"
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 4
        Me.tbbCommit.Text = "確定"
        Me.tbbCommit.ToolTipText = "確定します"
        '
        'ctlToolBer
        '
        Me.ctlToolBer.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbRtn, Me.tbbItiran, Me.tbbAllSelect, Me.tbbCommit})
        Me.ctlToolBer.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBer.Divider = False
        Me.ctlToolBer.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer.DropDownArrows = True
        Me.ctlToolBer.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer.ImageList = Me.ctlImageList
        Me.ctlToolBer.Name = "ctlToolBer"
        Me.ctlToolBer.ShowToolTips = True
        Me.ctlToolBer.Size = New System.Drawing.Size(200, 52)
        Me.ctlToolBer.TabIndex = 9
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.Beige
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpItiran, Me.grpKey})
        Me.ctlGamen.Location = New System.Drawing.Point(0, 55)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(794, 575)
        Me.ctlGamen.TabIndex = 1
        '
        'grpItiran
        '
        Me.grpItiran.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlScrollBar, Me.lblSumSyuryo15, Me.lblSumGenka15, Me.lblMseNM15, Me.lblMseCD15, Me.lblSyaCD15, Me.lblNouDT15, Me.lblDenNO15, Me.lblSumSyuryo14, Me.lblSumGenka14, Me.lblMseNM14, Me.lblMseCD14, Me.lblSyaCD14, Me.lblNouDT14, Me.lblDenNO14, Me.lblSumSyuryo13, Me.lblSumGenka13, Me.lblMseNM13, Me.lblMseCD13, Me.lblSyaCD13, Me.lblNouDT13, Me.lblDenNO13, Me.lblSumSyuryo12, Me.lblSumGenka12, Me.lblMseNM12, Me.lblMseCD12, Me.lblSyaCD12, Me.lblNouDT12, Me.lblDenNO12, Me.lblSumSyuryo11, Me.lblSumGenka11, Me.lblMseNM11, Me.lblMseCD11, Me.lblSyaCD11, Me.lblNouDT11, Me.lblDenNO11, Me.lblSumSyuryo10, Me.lblSumGenka10, Me.lblMseNM10, Me.lblMseCD10, Me.lblSyaCD10, Me.lblNouDT10, Me.lblDenNO10, Me.lblSumSyuryo9, Me.lblSumGenka9, Me.lblMseNM9, Me.lblMseCD9, Me.lblSyaCD9, Me.lblNouDT9, Me.lblDenNO9, Me.lblSumSyuryo8, Me.lblSumGenka8, Me.lblMseNM8, Me.lblMseCD8, Me.lblSyaCD8, Me.lblNouDT8, Me.lblDenNO8, Me.lblSumSyuryo7, Me.lblSumGenka7, Me.lblMseNM7, Me.lblMseCD7, Me.lblSyaCD7, Me.lblNouDT7, Me.lblDenNO7, Me.lblSumSyuryo6, Me.lblSumGenka6, Me.lblMseNM6, Me.lblMseCD6, Me.lblSyaCD6, Me.lblNouDT6, Me.lblDenNO6, Me.lblSumSyuryo5, Me.lblSumGenka5, Me.lblMseNM5, Me.lblMseCD5, Me.lblSyaCD5, Me.lblNouDT5, Me.lblDenNO5, Me.lblSumSyuryo4, Me.lblSumGenka4, Me.lblMseNM4, Me.lblMseCD4, Me.lblSyaCD4, Me.lblNouDT4, Me.lblDenNO4, Me.lblSumSyuryo3, Me.lblSumGenka3, Me.lblMseNM3, Me.lblMseCD3, Me.lblSyaCD3, Me.lblNouDT3, Me.lblDenNO3, Me.lblSumSyuryo2, Me.lblSumGenka2, Me.lblMseNM2, Me.lblMseCD2, Me.lblSyaCD2, Me.lblNouDT2, Me.lblDenNO2, Me.lblSumSyuryo1, Me.lblSumGenka1, Me.lblMseNM1, Me.lblMseCD1, Me.lblSyaCD1, Me.lblNouDT1, Me.lblDenNO1, Me.lblKoumoku5, Me.lblKoumoku4, Me.lblKoumokuMse, Me.lblKoumoku3, Me.lblKoumoku2, Me.lblKoumoku1, Me.lblKoumokuChk, Me.chkSel15, Me.chkSel14, Me.chkSel13, Me.chkSel12, Me.chkSel11, Me.chkSel10, Me.chkSel9, Me.chkSel8, Me.chkSel7, Me.chkSel6, Me.chkSel5, Me.chkSel4, Me.chkSel3, Me.chkSel2, Me.chkSel1})
        Me.grpItiran.Location = New System.Drawing.Point(2, 100)
        Me.grpItiran.Name = "grpItiran"
        Me.grpItiran.Size = New System.Drawing.Size(800, 408)
        Me.grpItiran.TabIndex = 236
        Me.grpItiran.TabStop = False
        Me.grpItiran.Text = "明細"
        '
        'ctlScrollBar
        '
        Me.ctlScrollBar.Location = New System.Drawing.Point(767, 40)
        Me.ctlScrollBar.Name = "ctlScrollBar"
        Me.ctlScrollBar.Size = New System.Drawing.Size(16, 355)
        Me.ctlScrollBar.TabIndex = 364
        '
        'lblSumSyuryo15
        '
        Me.lblSumSyuryo15.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo15.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo15.Location = New System.Drawing.Point(553, 376)
        Me.lblSumSyuryo15.Name = "lblSumSyuryo15"
        Me.lblSumSyuryo15.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo15.TabIndex = 363
        Me.lblSumSyuryo15.Text = "99,999,999,999.9"
        Me.lblSumSyuryo15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka15
        '
        Me.lblSumGenka15.BackColor = System.Drawing.Color.White
        Me.lblSumGenka15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka15.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka15.Location = New System.Drawing.Point(661, 376)
        Me.lblSumGenka15.Name = "lblSumGenka15"
        Me.lblSumGenka15.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka15.TabIndex = 362
        Me.lblSumGenka15.Text = "9,999,999,999,999"
        Me.lblSumGenka15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM15
        '
        Me.lblMseNM15.BackColor = System.Drawing.Color.White
        Me.lblMseNM15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM15.Location = New System.Drawing.Point(410, 376)
        Me.lblMseNM15.Name = "lblMseNM15"
        Me.lblMseNM15.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM15.TabIndex = 361
        Me.lblMseNM15.Text = "ああああああああああああ"
        Me.lblMseNM15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD15
        '
        Me.lblMseCD15.BackColor = System.Drawing.Color.White
        Me.lblMseCD15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD15.Location = New System.Drawing.Point(317, 376)
        Me.lblMseCD15.Name = "lblMseCD15"
        Me.lblMseCD15.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD15.TabIndex = 360
        Me.lblMseCD15.Text = "XXXXXXXXXX"
        Me.lblMseCD15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD15
        '
        Me.lblSyaCD15.BackColor = System.Drawing.Color.White
        Me.lblSyaCD15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD15.Location = New System.Drawing.Point(222, 376)
        Me.lblSyaCD15.Name = "lblSyaCD15"
        Me.lblSyaCD15.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD15.TabIndex = 359
        Me.lblSyaCD15.Text = "XXXXXXXXXX"
        Me.lblSyaCD15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT15
        '
        Me.lblNouDT15.BackColor = System.Drawing.Color.White
        Me.lblNouDT15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT15.Location = New System.Drawing.Point(35, 376)
        Me.lblNouDT15.Name = "lblNouDT15"
        Me.lblNouDT15.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT15.TabIndex = 358
        Me.lblNouDT15.Text = "XXXXXXXXXX"
        Me.lblNouDT15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO15
        '
        Me.lblDenNO15.BackColor = System.Drawing.Color.White
        Me.lblDenNO15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO15.Location = New System.Drawing.Point(127, 376)
        Me.lblDenNO15.Name = "lblDenNO15"
        Me.lblDenNO15.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO15.TabIndex = 357
        Me.lblDenNO15.Text = "XXXXXXXXXX"
        Me.lblDenNO15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo14
        '
        Me.lblSumSyuryo14.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo14.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo14.Location = New System.Drawing.Point(553, 352)
        Me.lblSumSyuryo14.Name = "lblSumSyuryo14"
        Me.lblSumSyuryo14.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo14.TabIndex = 356
        Me.lblSumSyuryo14.Text = "99,999,999,999.9"
        Me.lblSumSyuryo14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka14
        '
        Me.lblSumGenka14.BackColor = System.Drawing.Color.White
        Me.lblSumGenka14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka14.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka14.Location = New System.Drawing.Point(661, 352)
        Me.lblSumGenka14.Name = "lblSumGenka14"
        Me.lblSumGenka14.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka14.TabIndex = 355
        Me.lblSumGenka14.Text = "9,999,999,999,999"
        Me.lblSumGenka14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM14
        '
        Me.lblMseNM14.BackColor = System.Drawing.Color.White
        Me.lblMseNM14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM14.Location = New System.Drawing.Point(410, 352)
        Me.lblMseNM14.Name = "lblMseNM14"
        Me.lblMseNM14.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM14.TabIndex = 354
        Me.lblMseNM14.Text = "ああああああああああああ"
        Me.lblMseNM14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD14
        '
        Me.lblMseCD14.BackColor = System.Drawing.Color.White
        Me.lblMseCD14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD14.Location = New System.Drawing.Point(317, 352)
        Me.lblMseCD14.Name = "lblMseCD14"
        Me.lblMseCD14.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD14.TabIndex = 353
        Me.lblMseCD14.Text = "XXXXXXXXXX"
        Me.lblMseCD14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD14
        '
        Me.lblSyaCD14.BackColor = System.Drawing.Color.White
        Me.lblSyaCD14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD14.Location = New System.Drawing.Point(222, 352)
        Me.lblSyaCD14.Name = "lblSyaCD14"
        Me.lblSyaCD14.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD14.TabIndex = 352
        Me.lblSyaCD14.Text = "XXXXXXXXXX"
        Me.lblSyaCD14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT14
        '
        Me.lblNouDT14.BackColor = System.Drawing.Color.White
        Me.lblNouDT14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT14.Location = New System.Drawing.Point(35, 352)
        Me.lblNouDT14.Name = "lblNouDT14"
        Me.lblNouDT14.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT14.TabIndex = 351
        Me.lblNouDT14.Text = "XXXXXXXXXX"
        Me.lblNouDT14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO14
        '
        Me.lblDenNO14.BackColor = System.Drawing.Color.White
        Me.lblDenNO14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO14.Location = New System.Drawing.Point(127, 352)
        Me.lblDenNO14.Name = "lblDenNO14"
        Me.lblDenNO14.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO14.TabIndex = 350
        Me.lblDenNO14.Text = "XXXXXXXXXX"
        Me.lblDenNO14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo13
        '
        Me.lblSumSyuryo13.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo13.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo13.Location = New System.Drawing.Point(553, 328)
        Me.lblSumSyuryo13.Name = "lblSumSyuryo13"
        Me.lblSumSyuryo13.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo13.TabIndex = 349
        Me.lblSumSyuryo13.Text = "99,999,999,999.9"
        Me.lblSumSyuryo13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka13
        '
        Me.lblSumGenka13.BackColor = System.Drawing.Color.White
        Me.lblSumGenka13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka13.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka13.Location = New System.Drawing.Point(661, 328)
        Me.lblSumGenka13.Name = "lblSumGenka13"
        Me.lblSumGenka13.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka13.TabIndex = 348
        Me.lblSumGenka13.Text = "9,999,999,999,999"
        Me.lblSumGenka13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM13
        '
        Me.lblMseNM13.BackColor = System.Drawing.Color.White
        Me.lblMseNM13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM13.Location = New System.Drawing.Point(410, 328)
        Me.lblMseNM13.Name = "lblMseNM13"
        Me.lblMseNM13.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM13.TabIndex = 347
        Me.lblMseNM13.Text = "ああああああああああああ"
        Me.lblMseNM13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD13
        '
        Me.lblMseCD13.BackColor = System.Drawing.Color.White
        Me.lblMseCD13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD13.Location = New System.Drawing.Point(317, 328)
        Me.lblMseCD13.Name = "lblMseCD13"
        Me.lblMseCD13.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD13.TabIndex = 346
        Me.lblMseCD13.Text = "XXXXXXXXXX"
        Me.lblMseCD13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD13
        '
        Me.lblSyaCD13.BackColor = System.Drawing.Color.White
        Me.lblSyaCD13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD13.Location = New System.Drawing.Point(222, 328)
        Me.lblSyaCD13.Name = "lblSyaCD13"
        Me.lblSyaCD13.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD13.TabIndex = 345
        Me.lblSyaCD13.Text = "XXXXXXXXXX"
        Me.lblSyaCD13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT13
        '
        Me.lblNouDT13.BackColor = System.Drawing.Color.White
        Me.lblNouDT13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT13.Location = New System.Drawing.Point(35, 328)
        Me.lblNouDT13.Name = "lblNouDT13"
        Me.lblNouDT13.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT13.TabIndex = 344
        Me.lblNouDT13.Text = "XXXXXXXXXX"
        Me.lblNouDT13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO13
        '
        Me.lblDenNO13.BackColor = System.Drawing.Color.White
        Me.lblDenNO13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO13.Location = New System.Drawing.Point(127, 328)
        Me.lblDenNO13.Name = "lblDenNO13"
        Me.lblDenNO13.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO13.TabIndex = 343
        Me.lblDenNO13.Text = "XXXXXXXXXX"
        Me.lblDenNO13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo12
        '
        Me.lblSumSyuryo12.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo12.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo12.Location = New System.Drawing.Point(553, 304)
        Me.lblSumSyuryo12.Name = "lblSumSyuryo12"
        Me.lblSumSyuryo12.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo12.TabIndex = 342
        Me.lblSumSyuryo12.Text = "99,999,999,999.9"
        Me.lblSumSyuryo12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka12
        '
        Me.lblSumGenka12.BackColor = System.Drawing.Color.White
        Me.lblSumGenka12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka12.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka12.Location = New System.Drawing.Point(661, 304)
        Me.lblSumGenka12.Name = "lblSumGenka12"
        Me.lblSumGenka12.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka12.TabIndex = 341
        Me.lblSumGenka12.Text = "9,999,999,999,999"
        Me.lblSumGenka12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM12
        '
        Me.lblMseNM12.BackColor = System.Drawing.Color.White
        Me.lblMseNM12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM12.Location = New System.Drawing.Point(410, 304)
        Me.lblMseNM12.Name = "lblMseNM12"
        Me.lblMseNM12.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM12.TabIndex = 340
        Me.lblMseNM12.Text = "ああああああああああああ"
        Me.lblMseNM12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD12
        '
        Me.lblMseCD12.BackColor = System.Drawing.Color.White
        Me.lblMseCD12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD12.Location = New System.Drawing.Point(317, 304)
        Me.lblMseCD12.Name = "lblMseCD12"
        Me.lblMseCD12.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD12.TabIndex = 339
        Me.lblMseCD12.Text = "XXXXXXXXXX"
        Me.lblMseCD12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD12
        '
        Me.lblSyaCD12.BackColor = System.Drawing.Color.White
        Me.lblSyaCD12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD12.Location = New System.Drawing.Point(222, 304)
        Me.lblSyaCD12.Name = "lblSyaCD12"
        Me.lblSyaCD12.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD12.TabIndex = 338
        Me.lblSyaCD12.Text = "XXXXXXXXXX"
        Me.lblSyaCD12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT12
        '
        Me.lblNouDT12.BackColor = System.Drawing.Color.White
        Me.lblNouDT12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT12.Location = New System.Drawing.Point(35, 304)
        Me.lblNouDT12.Name = "lblNouDT12"
        Me.lblNouDT12.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT12.TabIndex = 337
        Me.lblNouDT12.Text = "XXXXXXXXXX"
        Me.lblNouDT12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO12
        '
        Me.lblDenNO12.BackColor = System.Drawing.Color.White
        Me.lblDenNO12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO12.Location = New System.Drawing.Point(127, 304)
        Me.lblDenNO12.Name = "lblDenNO12"
        Me.lblDenNO12.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO12.TabIndex = 336
        Me.lblDenNO12.Text = "XXXXXXXXXX"
        Me.lblDenNO12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo11
        '
        Me.lblSumSyuryo11.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo11.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo11.Location = New System.Drawing.Point(553, 280)
        Me.lblSumSyuryo11.Name = "lblSumSyuryo11"
        Me.lblSumSyuryo11.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo11.TabIndex = 335
        Me.lblSumSyuryo11.Text = "99,999,999,999.9"
        Me.lblSumSyuryo11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka11
        '
        Me.lblSumGenka11.BackColor = System.Drawing.Color.White
        Me.lblSumGenka11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka11.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka11.Location = New System.Drawing.Point(661, 280)
        Me.lblSumGenka11.Name = "lblSumGenka11"
        Me.lblSumGenka11.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka11.TabIndex = 334
        Me.lblSumGenka11.Text = "9,999,999,999,999"
        Me.lblSumGenka11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM11
        '
        Me.lblMseNM11.BackColor = System.Drawing.Color.White
        Me.lblMseNM11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM11.Location = New System.Drawing.Point(410, 280)
        Me.lblMseNM11.Name = "lblMseNM11"
        Me.lblMseNM11.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM11.TabIndex = 333
        Me.lblMseNM11.Text = "ああああああああああああ"
        Me.lblMseNM11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD11
        '
        Me.lblMseCD11.BackColor = System.Drawing.Color.White
        Me.lblMseCD11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD11.Location = New System.Drawing.Point(317, 280)
        Me.lblMseCD11.Name = "lblMseCD11"
        Me.lblMseCD11.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD11.TabIndex = 332
        Me.lblMseCD11.Text = "XXXXXXXXXX"
        Me.lblMseCD11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD11
        '
        Me.lblSyaCD11.BackColor = System.Drawing.Color.White
        Me.lblSyaCD11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD11.Location = New System.Drawing.Point(222, 280)
        Me.lblSyaCD11.Name = "lblSyaCD11"
        Me.lblSyaCD11.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD11.TabIndex = 331
        Me.lblSyaCD11.Text = "XXXXXXXXXX"
        Me.lblSyaCD11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT11
        '
        Me.lblNouDT11.BackColor = System.Drawing.Color.White
        Me.lblNouDT11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT11.Location = New System.Drawing.Point(35, 280)
        Me.lblNouDT11.Name = "lblNouDT11"
        Me.lblNouDT11.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT11.TabIndex = 330
        Me.lblNouDT11.Text = "XXXXXXXXXX"
        Me.lblNouDT11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO11
        '
        Me.lblDenNO11.BackColor = System.Drawing.Color.White
        Me.lblDenNO11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO11.Location = New System.Drawing.Point(127, 280)
        Me.lblDenNO11.Name = "lblDenNO11"
        Me.lblDenNO11.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO11.TabIndex = 329
        Me.lblDenNO11.Text = "XXXXXXXXXX"
        Me.lblDenNO11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo10
        '
        Me.lblSumSyuryo10.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo10.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo10.Location = New System.Drawing.Point(553, 256)
        Me.lblSumSyuryo10.Name = "lblSumSyuryo10"
        Me.lblSumSyuryo10.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo10.TabIndex = 328
        Me.lblSumSyuryo10.Text = "99,999,999,999.9"
        Me.lblSumSyuryo10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka10
        '
        Me.lblSumGenka10.BackColor = System.Drawing.Color.White
        Me.lblSumGenka10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka10.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka10.Location = New System.Drawing.Point(661, 256)
        Me.lblSumGenka10.Name = "lblSumGenka10"
        Me.lblSumGenka10.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka10.TabIndex = 327
        Me.lblSumGenka10.Text = "9,999,999,999,999"
        Me.lblSumGenka10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM10
        '
        Me.lblMseNM10.BackColor = System.Drawing.Color.White
        Me.lblMseNM10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM10.Location = New System.Drawing.Point(410, 256)
        Me.lblMseNM10.Name = "lblMseNM10"
        Me.lblMseNM10.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM10.TabIndex = 326
        Me.lblMseNM10.Text = "ああああああああああああ"
        Me.lblMseNM10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD10
        '
        Me.lblMseCD10.BackColor = System.Drawing.Color.White
        Me.lblMseCD10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD10.Location = New System.Drawing.Point(317, 256)
        Me.lblMseCD10.Name = "lblMseCD10"
        Me.lblMseCD10.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD10.TabIndex = 325
        Me.lblMseCD10.Text = "XXXXXXXXXX"
        Me.lblMseCD10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD10
        '
        Me.lblSyaCD10.BackColor = System.Drawing.Color.White
        Me.lblSyaCD10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD10.Location = New System.Drawing.Point(222, 256)
        Me.lblSyaCD10.Name = "lblSyaCD10"
        Me.lblSyaCD10.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD10.TabIndex = 324
        Me.lblSyaCD10.Text = "XXXXXXXXXX"
        Me.lblSyaCD10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT10
        '
        Me.lblNouDT10.BackColor = System.Drawing.Color.White
        Me.lblNouDT10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT10.Location = New System.Drawing.Point(35, 256)
        Me.lblNouDT10.Name = "lblNouDT10"
        Me.lblNouDT10.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT10.TabIndex = 323
        Me.lblNouDT10.Text = "XXXXXXXXXX"
        Me.lblNouDT10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO10
        '
        Me.lblDenNO10.BackColor = System.Drawing.Color.White
        Me.lblDenNO10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO10.Location = New System.Drawing.Point(127, 256)
        Me.lblDenNO10.Name = "lblDenNO10"
        Me.lblDenNO10.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO10.TabIndex = 322
        Me.lblDenNO10.Text = "XXXXXXXXXX"
        Me.lblDenNO10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo9
        '
        Me.lblSumSyuryo9.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo9.Location = New System.Drawing.Point(553, 232)
        Me.lblSumSyuryo9.Name = "lblSumSyuryo9"
        Me.lblSumSyuryo9.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo9.TabIndex = 321
        Me.lblSumSyuryo9.Text = "99,999,999,999.9"
        Me.lblSumSyuryo9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka9
        '
        Me.lblSumGenka9.BackColor = System.Drawing.Color.White
        Me.lblSumGenka9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka9.Location = New System.Drawing.Point(661, 232)
        Me.lblSumGenka9.Name = "lblSumGenka9"
        Me.lblSumGenka9.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka9.TabIndex = 320
        Me.lblSumGenka9.Text = "9,999,999,999,999"
        Me.lblSumGenka9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM9
        '
        Me.lblMseNM9.BackColor = System.Drawing.Color.White
        Me.lblMseNM9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM9.Location = New System.Drawing.Point(410, 232)
        Me.lblMseNM9.Name = "lblMseNM9"
        Me.lblMseNM9.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM9.TabIndex = 319
        Me.lblMseNM9.Text = "ああああああああああああ"
        Me.lblMseNM9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD9
        '
        Me.lblMseCD9.BackColor = System.Drawing.Color.White
        Me.lblMseCD9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD9.Location = New System.Drawing.Point(317, 232)
        Me.lblMseCD9.Name = "lblMseCD9"
        Me.lblMseCD9.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD9.TabIndex = 318
        Me.lblMseCD9.Text = "XXXXXXXXXX"
        Me.lblMseCD9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD9
        '
        Me.lblSyaCD9.BackColor = System.Drawing.Color.White
        Me.lblSyaCD9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD9.Location = New System.Drawing.Point(222, 232)
        Me.lblSyaCD9.Name = "lblSyaCD9"
        Me.lblSyaCD9.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD9.TabIndex = 317
        Me.lblSyaCD9.Text = "XXXXXXXXXX"
        Me.lblSyaCD9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT9
        '
        Me.lblNouDT9.BackColor = System.Drawing.Color.White
        Me.lblNouDT9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT9.Location = New System.Drawing.Point(35, 232)
        Me.lblNouDT9.Name = "lblNouDT9"
        Me.lblNouDT9.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT9.TabIndex = 316
        Me.lblNouDT9.Text = "XXXXXXXXXX"
        Me.lblNouDT9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO9
        '
        Me.lblDenNO9.BackColor = System.Drawing.Color.White
        Me.lblDenNO9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO9.Location = New System.Drawing.Point(127, 232)
        Me.lblDenNO9.Name = "lblDenNO9"
        Me.lblDenNO9.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO9.TabIndex = 315
        Me.lblDenNO9.Text = "XXXXXXXXXX"
        Me.lblDenNO9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo8
        '
        Me.lblSumSyuryo8.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo8.Location = New System.Drawing.Point(553, 208)
        Me.lblSumSyuryo8.Name = "lblSumSyuryo8"
        Me.lblSumSyuryo8.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo8.TabIndex = 314
        Me.lblSumSyuryo8.Text = "99,999,999,999.9"
        Me.lblSumSyuryo8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka8
        '
        Me.lblSumGenka8.BackColor = System.Drawing.Color.White
        Me.lblSumGenka8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka8.Location = New System.Drawing.Point(661, 208)
        Me.lblSumGenka8.Name = "lblSumGenka8"
        Me.lblSumGenka8.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka8.TabIndex = 313
        Me.lblSumGenka8.Text = "9,999,999,999,999"
        Me.lblSumGenka8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM8
        '
        Me.lblMseNM8.BackColor = System.Drawing.Color.White
        Me.lblMseNM8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM8.Location = New System.Drawing.Point(410, 208)
        Me.lblMseNM8.Name = "lblMseNM8"
        Me.lblMseNM8.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM8.TabIndex = 312
        Me.lblMseNM8.Text = "ああああああああああああ"
        Me.lblMseNM8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD8
        '
        Me.lblMseCD8.BackColor = System.Drawing.Color.White
        Me.lblMseCD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD8.Location = New System.Drawing.Point(317, 208)
        Me.lblMseCD8.Name = "lblMseCD8"
        Me.lblMseCD8.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD8.TabIndex = 311
        Me.lblMseCD8.Text = "XXXXXXXXXX"
        Me.lblMseCD8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD8
        '
        Me.lblSyaCD8.BackColor = System.Drawing.Color.White
        Me.lblSyaCD8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD8.Location = New System.Drawing.Point(222, 208)
        Me.lblSyaCD8.Name = "lblSyaCD8"
        Me.lblSyaCD8.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD8.TabIndex = 310
        Me.lblSyaCD8.Text = "XXXXXXXXXX"
        Me.lblSyaCD8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT8
        '
        Me.lblNouDT8.BackColor = System.Drawing.Color.White
        Me.lblNouDT8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT8.Location = New System.Drawing.Point(35, 208)
        Me.lblNouDT8.Name = "lblNouDT8"
        Me.lblNouDT8.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT8.TabIndex = 309
        Me.lblNouDT8.Text = "XXXXXXXXXX"
        Me.lblNouDT8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO8
        '
        Me.lblDenNO8.BackColor = System.Drawing.Color.White
        Me.lblDenNO8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO8.Location = New System.Drawing.Point(127, 208)
        Me.lblDenNO8.Name = "lblDenNO8"
        Me.lblDenNO8.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO8.TabIndex = 308
        Me.lblDenNO8.Text = "XXXXXXXXXX"
        Me.lblDenNO8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo7
        '
        Me.lblSumSyuryo7.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo7.Location = New System.Drawing.Point(553, 184)
        Me.lblSumSyuryo7.Name = "lblSumSyuryo7"
        Me.lblSumSyuryo7.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo7.TabIndex = 307
        Me.lblSumSyuryo7.Text = "99,999,999,999.9"
        Me.lblSumSyuryo7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka7
        '
        Me.lblSumGenka7.BackColor = System.Drawing.Color.White
        Me.lblSumGenka7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka7.Location = New System.Drawing.Point(661, 184)
        Me.lblSumGenka7.Name = "lblSumGenka7"
        Me.lblSumGenka7.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka7.TabIndex = 306
        Me.lblSumGenka7.Text = "9,999,999,999,999"
        Me.lblSumGenka7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM7
        '
        Me.lblMseNM7.BackColor = System.Drawing.Color.White
        Me.lblMseNM7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM7.Location = New System.Drawing.Point(410, 184)
        Me.lblMseNM7.Name = "lblMseNM7"
        Me.lblMseNM7.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM7.TabIndex = 305
        Me.lblMseNM7.Text = "ああああああああああああ"
        Me.lblMseNM7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD7
        '
        Me.lblMseCD7.BackColor = System.Drawing.Color.White
        Me.lblMseCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD7.Location = New System.Drawing.Point(317, 184)
        Me.lblMseCD7.Name = "lblMseCD7"
        Me.lblMseCD7.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD7.TabIndex = 304
        Me.lblMseCD7.Text = "XXXXXXXXXX"
        Me.lblMseCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD7
        '
        Me.lblSyaCD7.BackColor = System.Drawing.Color.White
        Me.lblSyaCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD7.Location = New System.Drawing.Point(222, 184)
        Me.lblSyaCD7.Name = "lblSyaCD7"
        Me.lblSyaCD7.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD7.TabIndex = 303
        Me.lblSyaCD7.Text = "XXXXXXXXXX"
        Me.lblSyaCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT7
        '
        Me.lblNouDT7.BackColor = System.Drawing.Color.White
        Me.lblNouDT7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT7.Location = New System.Drawing.Point(35, 184)
        Me.lblNouDT7.Name = "lblNouDT7"
        Me.lblNouDT7.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT7.TabIndex = 302
        Me.lblNouDT7.Text = "XXXXXXXXXX"
        Me.lblNouDT7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO7
        '
        Me.lblDenNO7.BackColor = System.Drawing.Color.White
        Me.lblDenNO7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO7.Location = New System.Drawing.Point(127, 184)
        Me.lblDenNO7.Name = "lblDenNO7"
        Me.lblDenNO7.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO7.TabIndex = 301
        Me.lblDenNO7.Text = "XXXXXXXXXX"
        Me.lblDenNO7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo6
        '
        Me.lblSumSyuryo6.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo6.Location = New System.Drawing.Point(553, 160)
        Me.lblSumSyuryo6.Name = "lblSumSyuryo6"
        Me.lblSumSyuryo6.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo6.TabIndex = 300
        Me.lblSumSyuryo6.Text = "99,999,999,999.9"
        Me.lblSumSyuryo6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka6
        '
        Me.lblSumGenka6.BackColor = System.Drawing.Color.White
        Me.lblSumGenka6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka6.Location = New System.Drawing.Point(661, 160)
        Me.lblSumGenka6.Name = "lblSumGenka6"
        Me.lblSumGenka6.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka6.TabIndex = 299
        Me.lblSumGenka6.Text = "9,999,999,999,999"
        Me.lblSumGenka6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM6
        '
        Me.lblMseNM6.BackColor = System.Drawing.Color.White
        Me.lblMseNM6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM6.Location = New System.Drawing.Point(410, 160)
        Me.lblMseNM6.Name = "lblMseNM6"
        Me.lblMseNM6.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM6.TabIndex = 298
        Me.lblMseNM6.Text = "ああああああああああああ"
        Me.lblMseNM6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD6
        '
        Me.lblMseCD6.BackColor = System.Drawing.Color.White
        Me.lblMseCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD6.Location = New System.Drawing.Point(317, 160)
        Me.lblMseCD6.Name = "lblMseCD6"
        Me.lblMseCD6.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD6.TabIndex = 297
        Me.lblMseCD6.Text = "XXXXXXXXXX"
        Me.lblMseCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD6
        '
        Me.lblSyaCD6.BackColor = System.Drawing.Color.White
        Me.lblSyaCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD6.Location = New System.Drawing.Point(222, 160)
        Me.lblSyaCD6.Name = "lblSyaCD6"
        Me.lblSyaCD6.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD6.TabIndex = 296
        Me.lblSyaCD6.Text = "XXXXXXXXXX"
        Me.lblSyaCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT6
        '
        Me.lblNouDT6.BackColor = System.Drawing.Color.White
        Me.lblNouDT6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT6.Location = New System.Drawing.Point(35, 160)
        Me.lblNouDT6.Name = "lblNouDT6"
        Me.lblNouDT6.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT6.TabIndex = 295
        Me.lblNouDT6.Text = "XXXXXXXXXX"
        Me.lblNouDT6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO6
        '
        Me.lblDenNO6.BackColor = System.Drawing.Color.White
        Me.lblDenNO6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO6.Location = New System.Drawing.Point(127, 160)
        Me.lblDenNO6.Name = "lblDenNO6"
        Me.lblDenNO6.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO6.TabIndex = 294
        Me.lblDenNO6.Text = "XXXXXXXXXX"
        Me.lblDenNO6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo5
        '
        Me.lblSumSyuryo5.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo5.Location = New System.Drawing.Point(553, 136)
        Me.lblSumSyuryo5.Name = "lblSumSyuryo5"
        Me.lblSumSyuryo5.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo5.TabIndex = 293
        Me.lblSumSyuryo5.Text = "99,999,999,999.9"
        Me.lblSumSyuryo5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka5
        '
        Me.lblSumGenka5.BackColor = System.Drawing.Color.White
        Me.lblSumGenka5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka5.Location = New System.Drawing.Point(661, 136)
        Me.lblSumGenka5.Name = "lblSumGenka5"
        Me.lblSumGenka5.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka5.TabIndex = 292
        Me.lblSumGenka5.Text = "9,999,999,999,999"
        Me.lblSumGenka5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM5
        '
        Me.lblMseNM5.BackColor = System.Drawing.Color.White
        Me.lblMseNM5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM5.Location = New System.Drawing.Point(410, 136)
        Me.lblMseNM5.Name = "lblMseNM5"
        Me.lblMseNM5.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM5.TabIndex = 291
        Me.lblMseNM5.Text = "ああああああああああああ"
        Me.lblMseNM5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD5
        '
        Me.lblMseCD5.BackColor = System.Drawing.Color.White
        Me.lblMseCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD5.Location = New System.Drawing.Point(317, 136)
        Me.lblMseCD5.Name = "lblMseCD5"
        Me.lblMseCD5.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD5.TabIndex = 290
        Me.lblMseCD5.Text = "XXXXXXXXXX"
        Me.lblMseCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD5
        '
        Me.lblSyaCD5.BackColor = System.Drawing.Color.White
        Me.lblSyaCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD5.Location = New System.Drawing.Point(222, 136)
        Me.lblSyaCD5.Name = "lblSyaCD5"
        Me.lblSyaCD5.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD5.TabIndex = 289
        Me.lblSyaCD5.Text = "XXXXXXXXXX"
        Me.lblSyaCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT5
        '
        Me.lblNouDT5.BackColor = System.Drawing.Color.White
        Me.lblNouDT5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT5.Location = New System.Drawing.Point(35, 136)
        Me.lblNouDT5.Name = "lblNouDT5"
        Me.lblNouDT5.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT5.TabIndex = 288
        Me.lblNouDT5.Text = "XXXXXXXXXX"
        Me.lblNouDT5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO5
        '
        Me.lblDenNO5.BackColor = System.Drawing.Color.White
        Me.lblDenNO5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO5.Location = New System.Drawing.Point(127, 136)
        Me.lblDenNO5.Name = "lblDenNO5"
        Me.lblDenNO5.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO5.TabIndex = 287
        Me.lblDenNO5.Text = "XXXXXXXXXX"
        Me.lblDenNO5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo4
        '
        Me.lblSumSyuryo4.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo4.Location = New System.Drawing.Point(553, 112)
        Me.lblSumSyuryo4.Name = "lblSumSyuryo4"
        Me.lblSumSyuryo4.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo4.TabIndex = 286
        Me.lblSumSyuryo4.Text = "99,999,999,999.9"
        Me.lblSumSyuryo4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka4
        '
        Me.lblSumGenka4.BackColor = System.Drawing.Color.White
        Me.lblSumGenka4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka4.Location = New System.Drawing.Point(661, 112)
        Me.lblSumGenka4.Name = "lblSumGenka4"
        Me.lblSumGenka4.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka4.TabIndex = 285
        Me.lblSumGenka4.Text = "9,999,999,999,999"
        Me.lblSumGenka4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM4
        '
        Me.lblMseNM4.BackColor = System.Drawing.Color.White
        Me.lblMseNM4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM4.Location = New System.Drawing.Point(410, 112)
        Me.lblMseNM4.Name = "lblMseNM4"
        Me.lblMseNM4.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM4.TabIndex = 284
        Me.lblMseNM4.Text = "ああああああああああああ"
        Me.lblMseNM4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD4
        '
        Me.lblMseCD4.BackColor = System.Drawing.Color.White
        Me.lblMseCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD4.Location = New System.Drawing.Point(317, 112)
        Me.lblMseCD4.Name = "lblMseCD4"
        Me.lblMseCD4.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD4.TabIndex = 283
        Me.lblMseCD4.Text = "XXXXXXXXXX"
        Me.lblMseCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD4
        '
        Me.lblSyaCD4.BackColor = System.Drawing.Color.White
        Me.lblSyaCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD4.Location = New System.Drawing.Point(222, 112)
        Me.lblSyaCD4.Name = "lblSyaCD4"
        Me.lblSyaCD4.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD4.TabIndex = 282
        Me.lblSyaCD4.Text = "XXXXXXXXXX"
        Me.lblSyaCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT4
        '
        Me.lblNouDT4.BackColor = System.Drawing.Color.White
        Me.lblNouDT4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT4.Location = New System.Drawing.Point(35, 112)
        Me.lblNouDT4.Name = "lblNouDT4"
        Me.lblNouDT4.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT4.TabIndex = 281
        Me.lblNouDT4.Text = "XXXXXXXXXX"
        Me.lblNouDT4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO4
        '
        Me.lblDenNO4.BackColor = System.Drawing.Color.White
        Me.lblDenNO4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO4.Location = New System.Drawing.Point(127, 112)
        Me.lblDenNO4.Name = "lblDenNO4"
        Me.lblDenNO4.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO4.TabIndex = 280
        Me.lblDenNO4.Text = "XXXXXXXXXX"
        Me.lblDenNO4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo3
        '
        Me.lblSumSyuryo3.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo3.Location = New System.Drawing.Point(553, 88)
        Me.lblSumSyuryo3.Name = "lblSumSyuryo3"
        Me.lblSumSyuryo3.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo3.TabIndex = 279
        Me.lblSumSyuryo3.Text = "99,999,999,999.9"
        Me.lblSumSyuryo3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka3
        '
        Me.lblSumGenka3.BackColor = System.Drawing.Color.White
        Me.lblSumGenka3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka3.Location = New System.Drawing.Point(661, 88)
        Me.lblSumGenka3.Name = "lblSumGenka3"
        Me.lblSumGenka3.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka3.TabIndex = 278
        Me.lblSumGenka3.Text = "9,999,999,999,999"
        Me.lblSumGenka3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM3
        '
        Me.lblMseNM3.BackColor = System.Drawing.Color.White
        Me.lblMseNM3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM3.Location = New System.Drawing.Point(411, 88)
        Me.lblMseNM3.Name = "lblMseNM3"
        Me.lblMseNM3.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM3.TabIndex = 277
        Me.lblMseNM3.Text = "ああああああああああああ"
        Me.lblMseNM3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD3
        '
        Me.lblMseCD3.BackColor = System.Drawing.Color.White
        Me.lblMseCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD3.Location = New System.Drawing.Point(317, 88)
        Me.lblMseCD3.Name = "lblMseCD3"
        Me.lblMseCD3.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD3.TabIndex = 276
        Me.lblMseCD3.Text = "XXXXXXXXXX"
        Me.lblMseCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD3
        '
        Me.lblSyaCD3.BackColor = System.Drawing.Color.White
        Me.lblSyaCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD3.Location = New System.Drawing.Point(222, 88)
        Me.lblSyaCD3.Name = "lblSyaCD3"
        Me.lblSyaCD3.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD3.TabIndex = 275
        Me.lblSyaCD3.Text = "XXXXXXXXXX"
        Me.lblSyaCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT3
        '
        Me.lblNouDT3.BackColor = System.Drawing.Color.White
        Me.lblNouDT3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT3.Location = New System.Drawing.Point(35, 88)
        Me.lblNouDT3.Name = "lblNouDT3"
        Me.lblNouDT3.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT3.TabIndex = 274
        Me.lblNouDT3.Text = "XXXXXXXXXX"
        Me.lblNouDT3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO3
        '
        Me.lblDenNO3.BackColor = System.Drawing.Color.White
        Me.lblDenNO3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO3.Location = New System.Drawing.Point(127, 88)
        Me.lblDenNO3.Name = "lblDenNO3"
        Me.lblDenNO3.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO3.TabIndex = 273
        Me.lblDenNO3.Text = "XXXXXXXXXX"
        Me.lblDenNO3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo2
        '
        Me.lblSumSyuryo2.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumSyuryo2.Location = New System.Drawing.Point(553, 64)
        Me.lblSumSyuryo2.Name = "lblSumSyuryo2"
        Me.lblSumSyuryo2.Size = New System.Drawing.Size(105, 20)
        Me.lblSumSyuryo2.TabIndex = 272
        Me.lblSumSyuryo2.Text = "99,999,999,999.9"
        Me.lblSumSyuryo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka2
        '
        Me.lblSumGenka2.BackColor = System.Drawing.Color.White
        Me.lblSumGenka2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka2.Location = New System.Drawing.Point(661, 64)
        Me.lblSumGenka2.Name = "lblSumGenka2"
        Me.lblSumGenka2.Size = New System.Drawing.Size(105, 20)
        Me.lblSumGenka2.TabIndex = 271
        Me.lblSumGenka2.Text = "9,999,999,999,999"
        Me.lblSumGenka2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM2
        '
        Me.lblMseNM2.BackColor = System.Drawing.Color.White
        Me.lblMseNM2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM2.Location = New System.Drawing.Point(410, 64)
        Me.lblMseNM2.Name = "lblMseNM2"
        Me.lblMseNM2.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM2.TabIndex = 270
        Me.lblMseNM2.Text = "ああああああああああああ"
        Me.lblMseNM2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD2
        '
        Me.lblMseCD2.BackColor = System.Drawing.Color.White
        Me.lblMseCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD2.Location = New System.Drawing.Point(317, 64)
        Me.lblMseCD2.Name = "lblMseCD2"
        Me.lblMseCD2.Size = New System.Drawing.Size(92, 20)
        Me.lblMseCD2.TabIndex = 269
        Me.lblMseCD2.Text = "XXXXXXXXXX"
        Me.lblMseCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD2
        '
        Me.lblSyaCD2.BackColor = System.Drawing.Color.White
        Me.lblSyaCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD2.Location = New System.Drawing.Point(222, 64)
        Me.lblSyaCD2.Name = "lblSyaCD2"
        Me.lblSyaCD2.Size = New System.Drawing.Size(95, 20)
        Me.lblSyaCD2.TabIndex = 268
        Me.lblSyaCD2.Text = "XXXXXXXXXX"
        Me.lblSyaCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT2
        '
        Me.lblNouDT2.BackColor = System.Drawing.Color.White
        Me.lblNouDT2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT2.Location = New System.Drawing.Point(35, 64)
        Me.lblNouDT2.Name = "lblNouDT2"
        Me.lblNouDT2.Size = New System.Drawing.Size(92, 20)
        Me.lblNouDT2.TabIndex = 267
        Me.lblNouDT2.Text = "XXXXXXXXXX"
        Me.lblNouDT2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO2
        '
        Me.lblDenNO2.BackColor = System.Drawing.Color.White
        Me.lblDenNO2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO2.Location = New System.Drawing.Point(127, 64)
        Me.lblDenNO2.Name = "lblDenNO2"
        Me.lblDenNO2.Size = New System.Drawing.Size(95, 20)
        Me.lblDenNO2.TabIndex = 266
        Me.lblDenNO2.Text = "XXXXXXXXXX"
        Me.lblDenNO2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumSyuryo1
        '
        Me.lblSumSyuryo1.BackColor = System.Drawing.Color.White
        Me.lblSumSyuryo1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumSyuryo1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumSyuryo1.Location = New System.Drawing.Point(553, 40)
        Me.lblSumSyuryo1.Name = "lblSumSyuryo1"
        Me.lblSumSyuryo1.Size = New System.Drawing.Size(105, 21)
        Me.lblSumSyuryo1.TabIndex = 265
        Me.lblSumSyuryo1.Text = "99,999,999,999.9"
        Me.lblSumSyuryo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka1
        '
        Me.lblSumGenka1.BackColor = System.Drawing.Color.White
        Me.lblSumGenka1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSumGenka1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSumGenka1.Location = New System.Drawing.Point(661, 40)
        Me.lblSumGenka1.Name = "lblSumGenka1"
        Me.lblSumGenka1.Size = New System.Drawing.Size(105, 21)
        Me.lblSumGenka1.TabIndex = 264
        Me.lblSumGenka1.Text = "9,999,999,999,999"
        Me.lblSumGenka1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMseNM1
        '
        Me.lblMseNM1.BackColor = System.Drawing.Color.White
        Me.lblMseNM1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseNM1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseNM1.Location = New System.Drawing.Point(410, 40)
        Me.lblMseNM1.Name = "lblMseNM1"
        Me.lblMseNM1.Size = New System.Drawing.Size(140, 20)
        Me.lblMseNM1.TabIndex = 263
        Me.lblMseNM1.Text = "ああああああああああああ"
        Me.lblMseNM1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMseCD1
        '
        Me.lblMseCD1.BackColor = System.Drawing.Color.White
        Me.lblMseCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMseCD1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseCD1.Location = New System.Drawing.Point(317, 40)
        Me.lblMseCD1.Name = "lblMseCD1"
        Me.lblMseCD1.Size = New System.Drawing.Size(92, 21)
        Me.lblMseCD1.TabIndex = 262
        Me.lblMseCD1.Text = "XXXXXXXXXX"
        Me.lblMseCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyaCD1
        '
        Me.lblSyaCD1.BackColor = System.Drawing.Color.White
        Me.lblSyaCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyaCD1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyaCD1.Location = New System.Drawing.Point(222, 40)
        Me.lblSyaCD1.Name = "lblSyaCD1"
        Me.lblSyaCD1.Size = New System.Drawing.Size(95, 21)
        Me.lblSyaCD1.TabIndex = 261
        Me.lblSyaCD1.Text = "XXXXXXXXXX"
        Me.lblSyaCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNouDT1
        '
        Me.lblNouDT1.BackColor = System.Drawing.Color.White
        Me.lblNouDT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNouDT1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT1.Location = New System.Drawing.Point(35, 40)
        Me.lblNouDT1.Name = "lblNouDT1"
        Me.lblNouDT1.Size = New System.Drawing.Size(92, 21)
        Me.lblNouDT1.TabIndex = 260
        Me.lblNouDT1.Text = "XXXXXXXXXX"
        Me.lblNouDT1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNO1
        '
        Me.lblDenNO1.BackColor = System.Drawing.Color.White
        Me.lblDenNO1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNO1.Location = New System.Drawing.Point(127, 40)
        Me.lblDenNO1.Name = "lblDenNO1"
        Me.lblDenNO1.Size = New System.Drawing.Size(95, 21)
        Me.lblDenNO1.TabIndex = 259
        Me.lblDenNO1.Text = "XXXXXXXXXX"
        Me.lblDenNO1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKoumoku5
        '
        Me.lblKoumoku5.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku5.Location = New System.Drawing.Point(661, 16)
        Me.lblKoumoku5.Name = "lblKoumoku5"
        Me.lblKoumoku5.Size = New System.Drawing.Size(105, 21)
        Me.lblKoumoku5.TabIndex = 258
        Me.lblKoumoku5.Text = "原価金額計"
        Me.lblKoumoku5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku4
        '
        Me.lblKoumoku4.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku4.Location = New System.Drawing.Point(553, 16)
        Me.lblKoumoku4.Name = "lblKoumoku4"
        Me.lblKoumoku4.Size = New System.Drawing.Size(108, 21)
        Me.lblKoumoku4.TabIndex = 257
        Me.lblKoumoku4.Text = "数量計"
        Me.lblKoumoku4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumokuMse
        '
        Me.lblKoumokuMse.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumokuMse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumokuMse.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumokuMse.Location = New System.Drawing.Point(317, 16)
        Me.lblKoumokuMse.Name = "lblKoumokuMse"
        Me.lblKoumokuMse.Size = New System.Drawing.Size(236, 21)
        Me.lblKoumokuMse.TabIndex = 256
        Me.lblKoumokuMse.Text = "店舗コード／名称"
        Me.lblKoumokuMse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku3
        '
        Me.lblKoumoku3.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku3.Location = New System.Drawing.Point(222, 16)
        Me.lblKoumoku3.Name = "lblKoumoku3"
        Me.lblKoumoku3.Size = New System.Drawing.Size(95, 21)
        Me.lblKoumoku3.TabIndex = 255
        Me.lblKoumoku3.Text = "社コード"
        Me.lblKoumoku3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku2
        '
        Me.lblKoumoku2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku2.Location = New System.Drawing.Point(127, 16)
        Me.lblKoumoku2.Name = "lblKoumoku2"
        Me.lblKoumoku2.Size = New System.Drawing.Size(95, 21)
        Me.lblKoumoku2.TabIndex = 254
        Me.lblKoumoku2.Text = "伝票番号"
        Me.lblKoumoku2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku1
        '
        Me.lblKoumoku1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku1.Location = New System.Drawing.Point(35, 16)
        Me.lblKoumoku1.Name = "lblKoumoku1"
        Me.lblKoumoku1.Size = New System.Drawing.Size(92, 21)
        Me.lblKoumoku1.TabIndex = 253
        Me.lblKoumoku1.Text = "納品日"
        Me.lblKoumoku1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumokuChk
        '
        Me.lblKoumokuChk.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumokuChk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumokuChk.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumokuChk.Location = New System.Drawing.Point(0, 16)
        Me.lblKoumokuChk.Name = "lblKoumokuChk"
        Me.lblKoumokuChk.Size = New System.Drawing.Size(35, 21)
        Me.lblKoumokuChk.TabIndex = 252
        Me.lblKoumokuChk.Text = "ﾁｪｯｸ"
        Me.lblKoumokuChk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSel15
        '
        Me.chkSel15.BackColor = System.Drawing.Color.Beige
        Me.chkSel15.Location = New System.Drawing.Point(8, 376)
        Me.chkSel15.Name = "chkSel15"
        Me.chkSel15.Size = New System.Drawing.Size(20, 20)
        Me.chkSel15.TabIndex = 251
        Me.chkSel15.Text = "CheckBox15"
        '
        'chkSel14
        '
        Me.chkSel14.BackColor = System.Drawing.Color.Beige
        Me.chkSel14.Location = New System.Drawing.Point(8, 352)
        Me.chkSel14.Name = "chkSel14"
        Me.chkSel14.Size = New System.Drawing.Size(20, 20)
        Me.chkSel14.TabIndex = 250
        Me.chkSel14.Text = "CheckBox14"
        '
        'chkSel13
        '
        Me.chkSel13.BackColor = System.Drawing.Color.Beige
        Me.chkSel13.Location = New System.Drawing.Point(8, 328)
        Me.chkSel13.Name = "chkSel13"
        Me.chkSel13.Size = New System.Drawing.Size(20, 20)
        Me.chkSel13.TabIndex = 249
        Me.chkSel13.Text = "CheckBox13"
        '
        'chkSel12
        '
        Me.chkSel12.Location = New System.Drawing.Point(8, 304)
        Me.chkSel12.Name = "chkSel12"
        Me.chkSel12.Size = New System.Drawing.Size(20, 20)
        Me.chkSel12.TabIndex = 248
        Me.chkSel12.Text = "CheckBox12"
        '
        'chkSel11
        '
        Me.chkSel11.Location = New System.Drawing.Point(8, 280)
        Me.chkSel11.Name = "chkSel11"
        Me.chkSel11.Size = New System.Drawing.Size(20, 20)
        Me.chkSel11.TabIndex = 247
        Me.chkSel11.Text = "CheckBox11"
        '
        'chkSel10
        '
        Me.chkSel10.Location = New System.Drawing.Point(8, 256)
        Me.chkSel10.Name = "chkSel10"
        Me.chkSel10.Size = New System.Drawing.Size(20, 20)
        Me.chkSel10.TabIndex = 246
        Me.chkSel10.Text = "CheckBox10"
        '
        'chkSel9
        '
        Me.chkSel9.Location = New System.Drawing.Point(8, 232)
        Me.chkSel9.Name = "chkSel9"
        Me.chkSel9.Size = New System.Drawing.Size(20, 20)
        Me.chkSel9.TabIndex = 245
        Me.chkSel9.Text = "CheckBox9"
        '
        'chkSel8
        '
        Me.chkSel8.Location = New System.Drawing.Point(8, 208)
        Me.chkSel8.Name = "chkSel8"
        Me.chkSel8.Size = New System.Drawing.Size(20, 20)
        Me.chkSel8.TabIndex = 244
        Me.chkSel8.Text = "CheckBox8"
        '
        'chkSel7
        '
        Me.chkSel7.Location = New System.Drawing.Point(8, 184)
        Me.chkSel7.Name = "chkSel7"
        Me.chkSel7.Size = New System.Drawing.Size(20, 20)
        Me.chkSel7.TabIndex = 243
        Me.chkSel7.Text = "CheckBox7"
        '
        'chkSel6
        '
        Me.chkSel6.Location = New System.Drawing.Point(8, 160)
        Me.chkSel6.Name = "chkSel6"
        Me.chkSel6.Size = New System.Drawing.Size(20, 20)
        Me.chkSel6.TabIndex = 242
        Me.chkSel6.Text = "CheckBox6"
        '
        'chkSel5
        '
        Me.chkSel5.Location = New System.Drawing.Point(8, 136)
        Me.chkSel5.Name = "chkSel5"
        Me.chkSel5.Size = New System.Drawing.Size(20, 20)
        Me.chkSel5.TabIndex = 241
        Me.chkSel5.Text = "CheckBox5"
        '
        'chkSel4
        '
        Me.chkSel4.Location = New System.Drawing.Point(8, 112)
        Me.chkSel4.Name = "chkSel4"
        Me.chkSel4.Size = New System.Drawing.Size(20, 20)
        Me.chkSel4.TabIndex = 240
        Me.chkSel4.Text = "CheckBox4"
        '
        'chkSel3
        '
        Me.chkSel3.Location = New System.Drawing.Point(8, 88)
        Me.chkSel3.Name = "chkSel3"
        Me.chkSel3.Size = New System.Drawing.Size(20, 20)
        Me.chkSel3.TabIndex = 239
        Me.chkSel3.Text = "CheckBox3"
        '
        'chkSel2
        '
        Me.chkSel2.Location = New System.Drawing.Point(8, 64)
        Me.chkSel2.Name = "chkSel2"
        Me.chkSel2.Size = New System.Drawing.Size(20, 20)
        Me.chkSel2.TabIndex = 238
        Me.chkSel2.Text = "CheckBox2"
        '
        'chkSel1
        '
        Me.chkSel1.Location = New System.Drawing.Point(8, 40)
        Me.chkSel1.Name = "chkSel1"
        Me.chkSel1.Size = New System.Drawing.Size(20, 21)
        Me.chkSel1.TabIndex = 237
        '
        'grpKey
        '
        Me.grpKey.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpDataSelect, Me.grpMSESelect, Me.grpDateSelect})
        Me.grpKey.Location = New System.Drawing.Point(3, 10)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(784, 88)
        Me.grpKey.TabIndex = 235
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "検索条件"
        '
        'grpDataSelect
        '
        Me.grpDataSelect.Controls.AddRange(New System.Windows.Forms.Control() {Me.optKakutei, Me.optMikakutei})
        Me.grpDataSelect.Location = New System.Drawing.Point(536, 16)
        Me.grpDataSelect.Name = "grpDataSelect"
        Me.grpDataSelect.Size = New System.Drawing.Size(139, 64)
        Me.grpDataSelect.TabIndex = 2
        Me.grpDataSelect.TabStop = False
        '
        'optKakutei
        '
        Me.optKakutei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKakutei.Location = New System.Drawing.Point(16, 32)
        Me.optKakutei.Name = "optKakutei"
        Me.optKakutei.Size = New System.Drawing.Size(120, 25)
        Me.optKakutei.TabIndex = 2
        Me.optKakutei.Text = "確定済みデータ"
        '
        'optMikakutei
        '
        Me.optMikakutei.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optMikakutei.Location = New System.Drawing.Point(16, 8)
        Me.optMikakutei.Name = "optMikakutei"
        Me.optMikakutei.Size = New System.Drawing.Size(120, 25)
        Me.optMikakutei.TabIndex = 3
        Me.optMikakutei.Text = "未確定データ"
        '
        'grpMSESelect
        '
        Me.grpMSESelect.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKey1, Me.cboKey1, Me.lblKey2, Me.cboKey2})
        Me.grpMSESelect.Location = New System.Drawing.Point(215, 16)
        Me.grpMSESelect.Name = "grpMSESelect"
        Me.grpMSESelect.Size = New System.Drawing.Size(320, 64)
        Me.grpMSESelect.TabIndex = 1
        Me.grpMSESelect.TabStop = False
        '
        'lblKey1
        '
        Me.lblKey1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKey1.Location = New System.Drawing.Point(3, 13)
        Me.lblKey1.Name = "lblKey1"
        Me.lblKey1.Size = New System.Drawing.Size(109, 24)
        Me.lblKey1.TabIndex = 3
        Me.lblKey1.Text = "Key1"
        '
        'cboKey1
        '
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKey1.Location = New System.Drawing.Point(120, 11)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Size = New System.Drawing.Size(196, 23)
        Me.cboKey1.TabIndex = 2
        '
        'lblKey2
        '
        Me.lblKey2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKey2.Location = New System.Drawing.Point(3, 38)
        Me.lblKey2.Name = "lblKey2"
        Me.lblKey2.Size = New System.Drawing.Size(109, 24)
        Me.lblKey2.TabIndex = 1
        Me.lblKey2.Text = "Key2"
        '
        'cboKey2
        '
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKey2.Location = New System.Drawing.Point(120, 36)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Size = New System.Drawing.Size(196, 23)
        Me.cboKey2.TabIndex = 0
        '
        'grpDateSelect
        '
        Me.grpDateSelect.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboJushinDate, Me.cboNohinDate, Me.optNohin, Me.optJusin})
        Me.grpDateSelect.Location = New System.Drawing.Point(5, 16)
        Me.grpDateSelect.Name = "grpDateSelect"
        Me.grpDateSelect.Size = New System.Drawing.Size(208, 64)
        Me.grpDateSelect.TabIndex = 0
        Me.grpDateSelect.TabStop = False
        '
        'cboJushinDate
        '
        Me.cboJushinDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinDate.Location = New System.Drawing.Point(75, 35)
        Me.cboJushinDate.Name = "cboJushinDate"
        Me.cboJushinDate.Size = New System.Drawing.Size(128, 23)
        Me.cboJushinDate.TabIndex = 7
        '
        'cboNohinDate
        '
        Me.cboNohinDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNohinDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNohinDate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboNohinDate.Location = New System.Drawing.Point(75, 11)
        Me.cboNohinDate.Name = "cboNohinDate"
        Me.cboNohinDate.Size = New System.Drawing.Size(128, 23)
        Me.cboNohinDate.TabIndex = 6
        '
        'optNohin
        '
        Me.optNohin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optNohin.Location = New System.Drawing.Point(8, 12)
        Me.optNohin.Name = "optNohin"
        Me.optNohin.Size = New System.Drawing.Size(70, 25)
        Me.optNohin.TabIndex = 4
        Me.optNohin.Text = "納品日"
        '
        'optJusin
        '
        Me.optJusin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optJusin.Location = New System.Drawing.Point(8, 36)
        Me.optJusin.Name = "optJusin"
        Me.optJusin.Size = New System.Drawing.Size(70, 25)
        Me.optJusin.TabIndex = 5
        Me.optJusin.Text = "受信日"
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(740, 0)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBer_Exit.TabIndex = 10
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsPRISATRO011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(794, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBer_Exit, Me.ctlToolBer, Me.ctlGamen})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 600)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "ClsPRISATRO011"
        Me.ShowInTaskbar = False
        Me.Text = "出荷確定"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpItiran.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.grpDataSelect.ResumeLayout(False)
        Me.grpMSESelect.ResumeLayout(False)
        Me.grpDateSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

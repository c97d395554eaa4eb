Partial Class ClsITOPF022
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            '---> デザイナによって生成されたコンポーネント
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            '<--- デザイナによって生成されたコンポーネント
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents GrpData As System.Windows.Forms.GroupBox
    Friend WithEvents GrpHead As System.Windows.Forms.GroupBox
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbclear As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDum1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbStart As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblKenDT As System.Windows.Forms.Label
    Friend WithEvents lblDenNo As System.Windows.Forms.Label
    Friend WithEvents lblMseCD As System.Windows.Forms.Label
    Friend WithEvents lblMseNM As System.Windows.Forms.Label
    Friend WithEvents lblDtMseCd As System.Windows.Forms.Label
    Friend WithEvents lblDtMseNM As System.Windows.Forms.Label
    Friend WithEvents lblSime As System.Windows.Forms.Label
    Friend WithEvents lblDtSime As System.Windows.Forms.Label
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents lblDtKikan As System.Windows.Forms.Label
    Friend WithEvents lblSeiKbn As System.Windows.Forms.Label
    Friend WithEvents lblDenKbn As System.Windows.Forms.Label
    Friend WithEvents lblKin As System.Windows.Forms.Label
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents lblBaiKbn As System.Windows.Forms.Label
    Friend WithEvents lblBunCd As System.Windows.Forms.Label
    Friend WithEvents lblKouCd As System.Windows.Forms.Label
    Friend WithEvents txtKouCd As ITYP.ClsITY011
    Friend WithEvents txtBunCd As ITYP.ClsITY011
    Friend WithEvents cboBaiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cboSeiKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cboDenKbn As System.Windows.Forms.ComboBox
    Friend WithEvents txtTax As ITYP.ClsITY012
    Friend WithEvents txtKin As ITYP.ClsITY012
    Friend WithEvents DTPKenDT As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDenNo As ITYP.ClsITY011

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '      修正するには、Windows フォーム デザイナを使用してください。  
    '      コード エディタを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPF022))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.GrpHead = New System.Windows.Forms.GroupBox
        Me.lblDtKikan = New System.Windows.Forms.Label
        Me.lblKikan = New System.Windows.Forms.Label
        Me.lblDtSime = New System.Windows.Forms.Label
        Me.lblSime = New System.Windows.Forms.Label
        Me.lblDtMseNM = New System.Windows.Forms.Label
        Me.lblDtMseCd = New System.Windows.Forms.Label
        Me.lblMseNM = New System.Windows.Forms.Label
        Me.lblMseCD = New System.Windows.Forms.Label
        Me.GrpData = New System.Windows.Forms.GroupBox
        Me.txtKouCd = New ITYP.ClsITY011
        Me.txtBunCd = New ITYP.ClsITY011
        Me.lblKouCd = New System.Windows.Forms.Label
        Me.lblBunCd = New System.Windows.Forms.Label
        Me.cboBaiKbn = New System.Windows.Forms.ComboBox
        Me.lblBaiKbn = New System.Windows.Forms.Label
        Me.cboSeiKbn = New System.Windows.Forms.ComboBox
        Me.cboDenKbn = New System.Windows.Forms.ComboBox
        Me.txtTax = New ITYP.ClsITY012
        Me.txtKin = New ITYP.ClsITY012
        Me.lblTax = New System.Windows.Forms.Label
        Me.lblKin = New System.Windows.Forms.Label
        Me.DTPKenDT = New System.Windows.Forms.DateTimePicker
        Me.lblSeiKbn = New System.Windows.Forms.Label
        Me.lblDenKbn = New System.Windows.Forms.Label
        Me.txtDenNo = New ITYP.ClsITY011
        Me.lblKenDT = New System.Windows.Forms.Label
        Me.lblDenNo = New System.Windows.Forms.Label
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbclear = New System.Windows.Forms.ToolBarButton
        Me.tbbDum1 = New System.Windows.Forms.ToolBarButton
        Me.tbbStart = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.GrpHead.SuspendLayout()
        Me.GrpData.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.GrpHead)
        Me.ctlPanel.Controls.Add(Me.GrpData)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 58)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(914, 350)
        Me.ctlPanel.TabIndex = 0
        '
        'GrpHead
        '
        Me.GrpHead.Controls.Add(Me.lblDtKikan)
        Me.GrpHead.Controls.Add(Me.lblKikan)
        Me.GrpHead.Controls.Add(Me.lblDtSime)
        Me.GrpHead.Controls.Add(Me.lblSime)
        Me.GrpHead.Controls.Add(Me.lblDtMseNM)
        Me.GrpHead.Controls.Add(Me.lblDtMseCd)
        Me.GrpHead.Controls.Add(Me.lblMseNM)
        Me.GrpHead.Controls.Add(Me.lblMseCD)
        Me.GrpHead.Location = New System.Drawing.Point(16, 24)
        Me.GrpHead.Name = "GrpHead"
        Me.GrpHead.Size = New System.Drawing.Size(880, 96)
        Me.GrpHead.TabIndex = 2
        Me.GrpHead.TabStop = False
        Me.GrpHead.Text = "ヘッダ情報"
        '
        'lblDtKikan
        '
        Me.lblDtKikan.Location = New System.Drawing.Point(576, 56)
        Me.lblDtKikan.Name = "lblDtKikan"
        Me.lblDtKikan.Size = New System.Drawing.Size(224, 24)
        Me.lblDtKikan.TabIndex = 7
        Me.lblDtKikan.Text = "YYYY/MM/DD ～ YYYY/MM/DD"
        '
        'lblKikan
        '
        Me.lblKikan.Location = New System.Drawing.Point(440, 56)
        Me.lblKikan.Name = "lblKikan"
        Me.lblKikan.Size = New System.Drawing.Size(104, 24)
        Me.lblKikan.TabIndex = 6
        Me.lblKikan.Text = "対象期間"
        '
        'lblDtSime
        '
        Me.lblDtSime.Location = New System.Drawing.Point(576, 24)
        Me.lblDtSime.Name = "lblDtSime"
        Me.lblDtSime.Size = New System.Drawing.Size(104, 24)
        Me.lblDtSime.TabIndex = 5
        Me.lblDtSime.Text = "YYYY/MM/DD"
        '
        'lblSime
        '
        Me.lblSime.Location = New System.Drawing.Point(440, 24)
        Me.lblSime.Name = "lblSime"
        Me.lblSime.Size = New System.Drawing.Size(104, 24)
        Me.lblSime.TabIndex = 4
        Me.lblSime.Text = "締年月日"
        '
        'lblDtMseNM
        '
        Me.lblDtMseNM.Location = New System.Drawing.Point(176, 56)
        Me.lblDtMseNM.Name = "lblDtMseNM"
        Me.lblDtMseNM.Size = New System.Drawing.Size(216, 24)
        Me.lblDtMseNM.TabIndex = 3
        Me.lblDtMseNM.Text = "XXXXXXXXXXXXXX"
        '
        'lblDtMseCd
        '
        Me.lblDtMseCd.Location = New System.Drawing.Point(176, 24)
        Me.lblDtMseCd.Name = "lblDtMseCd"
        Me.lblDtMseCd.Size = New System.Drawing.Size(216, 24)
        Me.lblDtMseCd.TabIndex = 2
        Me.lblDtMseCd.Text = "XXXXX"
        '
        'lblMseNM
        '
        Me.lblMseNM.Location = New System.Drawing.Point(64, 56)
        Me.lblMseNM.Name = "lblMseNM"
        Me.lblMseNM.Size = New System.Drawing.Size(104, 24)
        Me.lblMseNM.TabIndex = 1
        Me.lblMseNM.Text = "店舗名称"
        '
        'lblMseCD
        '
        Me.lblMseCD.Location = New System.Drawing.Point(64, 24)
        Me.lblMseCD.Name = "lblMseCD"
        Me.lblMseCD.Size = New System.Drawing.Size(104, 24)
        Me.lblMseCD.TabIndex = 0
        Me.lblMseCD.Text = "店舗"
        '
        'GrpData
        '
        Me.GrpData.Controls.Add(Me.txtKouCd)
        Me.GrpData.Controls.Add(Me.txtBunCd)
        Me.GrpData.Controls.Add(Me.lblKouCd)
        Me.GrpData.Controls.Add(Me.lblBunCd)
        Me.GrpData.Controls.Add(Me.cboBaiKbn)
        Me.GrpData.Controls.Add(Me.lblBaiKbn)
        Me.GrpData.Controls.Add(Me.cboSeiKbn)
        Me.GrpData.Controls.Add(Me.cboDenKbn)
        Me.GrpData.Controls.Add(Me.txtTax)
        Me.GrpData.Controls.Add(Me.txtKin)
        Me.GrpData.Controls.Add(Me.lblTax)
        Me.GrpData.Controls.Add(Me.lblKin)
        Me.GrpData.Controls.Add(Me.DTPKenDT)
        Me.GrpData.Controls.Add(Me.lblSeiKbn)
        Me.GrpData.Controls.Add(Me.lblDenKbn)
        Me.GrpData.Controls.Add(Me.txtDenNo)
        Me.GrpData.Controls.Add(Me.lblKenDT)
        Me.GrpData.Controls.Add(Me.lblDenNo)
        Me.GrpData.Location = New System.Drawing.Point(16, 128)
        Me.GrpData.Name = "GrpData"
        Me.GrpData.Size = New System.Drawing.Size(880, 152)
        Me.GrpData.TabIndex = 1
        Me.GrpData.TabStop = False
        '
        'txtKouCd
        '
        Me.txtKouCd.AllowLower = False
        Me.txtKouCd.AllowNumber = False
        Me.txtKouCd.AllowUpper = False
        Me.txtKouCd.AutoSize = False
        Me.txtKouCd.HankakuOnly = False
        Me.txtKouCd.HighlightText = True
        Me.txtKouCd.Location = New System.Drawing.Point(256, 99)
        Me.txtKouCd.MaxLength = 4
        Me.txtKouCd.Name = "txtKouCd"
        Me.txtKouCd.Size = New System.Drawing.Size(104, 19)
        Me.txtKouCd.TabIndex = 8
        Me.txtKouCd.Text = ""
        Me.txtKouCd.ZenkakuOnly = False
        '
        'txtBunCd
        '
        Me.txtBunCd.AllowLower = False
        Me.txtBunCd.AllowNumber = False
        Me.txtBunCd.AllowUpper = False
        Me.txtBunCd.AutoSize = False
        Me.txtBunCd.HankakuOnly = False
        Me.txtBunCd.HighlightText = True
        Me.txtBunCd.Location = New System.Drawing.Point(152, 99)
        Me.txtBunCd.MaxLength = 4
        Me.txtBunCd.Name = "txtBunCd"
        Me.txtBunCd.Size = New System.Drawing.Size(104, 19)
        Me.txtBunCd.TabIndex = 7
        Me.txtBunCd.Text = ""
        Me.txtBunCd.ZenkakuOnly = False
        '
        'lblKouCd
        '
        Me.lblKouCd.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKouCd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKouCd.Location = New System.Drawing.Point(256, 80)
        Me.lblKouCd.Name = "lblKouCd"
        Me.lblKouCd.Size = New System.Drawing.Size(104, 19)
        Me.lblKouCd.TabIndex = 67
        Me.lblKouCd.Text = "項目コード"
        Me.lblKouCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBunCd
        '
        Me.lblBunCd.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBunCd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBunCd.Location = New System.Drawing.Point(152, 80)
        Me.lblBunCd.Name = "lblBunCd"
        Me.lblBunCd.Size = New System.Drawing.Size(104, 19)
        Me.lblBunCd.TabIndex = 66
        Me.lblBunCd.Text = "部門コード"
        Me.lblBunCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboBaiKbn
        '
        Me.cboBaiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaiKbn.Location = New System.Drawing.Point(48, 99)
        Me.cboBaiKbn.Name = "cboBaiKbn"
        Me.cboBaiKbn.Size = New System.Drawing.Size(104, 20)
        Me.cboBaiKbn.TabIndex = 6
        '
        'lblBaiKbn
        '
        Me.lblBaiKbn.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaiKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaiKbn.Location = New System.Drawing.Point(48, 80)
        Me.lblBaiKbn.Name = "lblBaiKbn"
        Me.lblBaiKbn.Size = New System.Drawing.Size(104, 19)
        Me.lblBaiKbn.TabIndex = 64
        Me.lblBaiKbn.Text = "特売区分"
        Me.lblBaiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSeiKbn
        '
        Me.cboSeiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn.Location = New System.Drawing.Point(728, 34)
        Me.cboSeiKbn.Name = "cboSeiKbn"
        Me.cboSeiKbn.Size = New System.Drawing.Size(104, 20)
        Me.cboSeiKbn.TabIndex = 5
        '
        'cboDenKbn
        '
        Me.cboDenKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenKbn.Location = New System.Drawing.Point(624, 35)
        Me.cboDenKbn.Name = "cboDenKbn"
        Me.cboDenKbn.Size = New System.Drawing.Size(104, 20)
        Me.cboDenKbn.TabIndex = 4
        '
        'txtTax
        '
        Me.txtTax.DecimalPlace = 0
        Me.txtTax.FormatText = "###,###,###,##0"
        Me.txtTax.HighlightText = True
        Me.txtTax.Location = New System.Drawing.Point(480, 35)
        Me.txtTax.MaxLength = 50
        Me.txtTax.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtTax.Name = "txtTax"
        Me.txtTax.ReadOnly = True
        Me.txtTax.Size = New System.Drawing.Size(144, 19)
        Me.txtTax.TabIndex = 60
        Me.txtTax.TabStop = False
        Me.txtTax.Text = "0"
        Me.txtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKin
        '
        Me.txtKin.DecimalPlace = 0
        Me.txtKin.FormatText = "###,###,###,##0"
        Me.txtKin.HighlightText = True
        Me.txtKin.Location = New System.Drawing.Point(336, 35)
        Me.txtKin.MaxLength = 50
        Me.txtKin.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKin.Name = "txtKin"
        Me.txtKin.Size = New System.Drawing.Size(144, 19)
        Me.txtKin.TabIndex = 3
        Me.txtKin.Text = "0"
        Me.txtKin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblTax
        '
        Me.lblTax.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTax.Location = New System.Drawing.Point(480, 16)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Size = New System.Drawing.Size(144, 19)
        Me.lblTax.TabIndex = 58
        Me.lblTax.Text = "請求消費税額"
        Me.lblTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKin
        '
        Me.lblKin.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKin.Location = New System.Drawing.Point(336, 16)
        Me.lblKin.Name = "lblKin"
        Me.lblKin.Size = New System.Drawing.Size(144, 19)
        Me.lblKin.TabIndex = 57
        Me.lblKin.Text = "請求金額"
        Me.lblKin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DTPKenDT
        '
        Me.DTPKenDT.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPKenDT.Location = New System.Drawing.Point(224, 35)
        Me.DTPKenDT.Name = "DTPKenDT"
        Me.DTPKenDT.Size = New System.Drawing.Size(113, 19)
        Me.DTPKenDT.TabIndex = 2
        Me.DTPKenDT.TabStop = True
        '
        'lblSeiKbn
        '
        Me.lblSeiKbn.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeiKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeiKbn.Location = New System.Drawing.Point(728, 16)
        Me.lblSeiKbn.Name = "lblSeiKbn"
        Me.lblSeiKbn.Size = New System.Drawing.Size(104, 19)
        Me.lblSeiKbn.TabIndex = 25
        Me.lblSeiKbn.Text = "請求区分"
        Me.lblSeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenKbn
        '
        Me.lblDenKbn.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenKbn.Location = New System.Drawing.Point(624, 16)
        Me.lblDenKbn.Name = "lblDenKbn"
        Me.lblDenKbn.Size = New System.Drawing.Size(104, 19)
        Me.lblDenKbn.TabIndex = 24
        Me.lblDenKbn.Text = "伝票区分"
        Me.lblDenKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AllowLower = False
        Me.txtDenNo.AllowNumber = True
        Me.txtDenNo.AllowUpper = False
        Me.txtDenNo.AutoSize = False
        Me.txtDenNo.HankakuOnly = True
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(48, 35)
        Me.txtDenNo.MaxLength = 7
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.Size = New System.Drawing.Size(176, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.TabStop = True
        Me.txtDenNo.Text = ""
        Me.txtDenNo.ZenkakuOnly = False
        '
        'lblKenDT
        '
        Me.lblKenDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKenDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKenDT.Location = New System.Drawing.Point(224, 16)
        Me.lblKenDT.Name = "lblKenDT"
        Me.lblKenDT.Size = New System.Drawing.Size(112, 19)
        Me.lblKenDT.TabIndex = 4
        Me.lblKenDT.Text = "検収日"
        Me.lblKenDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenNo
        '
        Me.lblDenNo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNo.Location = New System.Drawing.Point(48, 16)
        Me.lblDenNo.Name = "lblDenNo"
        Me.lblDenNo.Size = New System.Drawing.Size(176, 19)
        Me.lblDenNo.TabIndex = 0
        Me.lblDenNo.Text = "仕入伝票番号"
        Me.lblDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbclear, Me.tbbDum1, Me.tbbStart})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(8, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        Me.ctlToolBar.TabIndex = 11
        '
        'tbbclear
        '
        Me.tbbclear.ImageIndex = 1
        Me.tbbclear.Text = "戻る"
        '
        'tbbDum1
        '
        Me.tbbDum1.Enabled = False
        '
        'tbbStart
        '
        Me.tbbStart.ImageIndex = 6
        Me.tbbStart.Text = "追加"
        Me.tbbStart.ToolTipText = "データの作成処理を開始します"
        '
        'ClsITOPF022
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(914, 408)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPF022"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITOPF022"
        Me.ctlPanel.ResumeLayout(False)
        Me.GrpHead.ResumeLayout(False)
        Me.GrpData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

Partial Public Class FrmShipTrans
	Inherits System.Windows.Forms.Form

	'フォームは、コンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
	Friend WithEvents grpRpt As System.Windows.Forms.GroupBox
	Friend WithEvents chkRpt5 As System.Windows.Forms.CheckBox
	Friend WithEvents chkRpt4 As System.Windows.Forms.CheckBox
	Friend WithEvents chkRpt3 As System.Windows.Forms.CheckBox
	Friend WithEvents chkRpt2 As System.Windows.Forms.CheckBox
	Friend WithEvents chkRpt1 As System.Windows.Forms.CheckBox
	Friend WithEvents grpTarget As System.Windows.Forms.GroupBox
	Friend WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
	Friend WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
	Friend WithEvents btnTrans As System.Windows.Forms.Button
	Friend WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
	Friend WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox
	Friend WithEvents lblResultTitle2 As System.Windows.Forms.Label

	Public WithEvents lblWhere1 As System.Windows.Forms.Label

	Public WithEvents lblWhere2 As System.Windows.Forms.Label

	Public WithEvents lblWhere3 As System.Windows.Forms.Label

	Public WithEvents lblWhere4 As System.Windows.Forms.Label

	Public WithEvents lblResultTitle1 As System.Windows.Forms.Label

	Public WithEvents lblResult As System.Windows.Forms.Label


	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。 
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmShipTrans))
		Me.grpRpt = New System.Windows.Forms.GroupBox
		Me.chkRpt5 = New System.Windows.Forms.CheckBox
		Me.chkRpt4 = New System.Windows.Forms.CheckBox
		Me.chkRpt3 = New System.Windows.Forms.CheckBox
		Me.chkRpt2 = New System.Windows.Forms.CheckBox
		Me.chkRpt1 = New System.Windows.Forms.CheckBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.grpTarget = New System.Windows.Forms.GroupBox
		Me.lblResult = New System.Windows.Forms.Label
		Me.lblResultTitle1 = New System.Windows.Forms.Label
		Me.lblWhere4 = New System.Windows.Forms.Label
		Me.lblWhere3 = New System.Windows.Forms.Label
		Me.lblWhere2 = New System.Windows.Forms.Label
		Me.lblWhere1 = New System.Windows.Forms.Label
		Me.lblResultTitle2 = New System.Windows.Forms.Label
		Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
		Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
		Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
		Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
		Me.btnTrans = New System.Windows.Forms.Button
		Me.ToolBar1 = New System.Windows.Forms.ToolBar
		Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.grpRpt.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.grpTarget.SuspendLayout()
		Me.SuspendLayout()
		'
		'grpRpt
		'
		Me.grpRpt.BackColor = System.Drawing.Color.Transparent
		Me.grpRpt.Controls.Add(Me.chkRpt5)
		Me.grpRpt.Controls.Add(Me.chkRpt4)
		Me.grpRpt.Controls.Add(Me.chkRpt3)
		Me.grpRpt.Controls.Add(Me.chkRpt2)
		Me.grpRpt.Controls.Add(Me.chkRpt1)
		Me.grpRpt.Location = New System.Drawing.Point(24, 232)
		Me.grpRpt.Name = "grpRpt"
		Me.grpRpt.Size = New System.Drawing.Size(352, 200)
		Me.grpRpt.TabIndex = 0
		Me.grpRpt.TabStop = False
		Me.grpRpt.Text = "出力帳票"
		'
		'chkRpt5
		'
		Me.chkRpt5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.chkRpt5.Location = New System.Drawing.Point(32, 160)
		Me.chkRpt5.Name = "chkRpt5"
		Me.chkRpt5.Size = New System.Drawing.Size(296, 24)
		Me.chkRpt5.TabIndex = 4
		Me.chkRpt5.Text = "chkRpt5"
		'
		'chkRpt4
		'
		Me.chkRpt4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.chkRpt4.Location = New System.Drawing.Point(32, 128)
		Me.chkRpt4.Name = "chkRpt4"
		Me.chkRpt4.Size = New System.Drawing.Size(296, 24)
		Me.chkRpt4.TabIndex = 3
		Me.chkRpt4.Text = "chkRpt4"
		'
		'chkRpt3
		'
		Me.chkRpt3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.chkRpt3.Location = New System.Drawing.Point(32, 96)
		Me.chkRpt3.Name = "chkRpt3"
		Me.chkRpt3.Size = New System.Drawing.Size(296, 24)
		Me.chkRpt3.TabIndex = 2
		Me.chkRpt3.Text = "chkRpt3"
		'
		'chkRpt2
		'
		Me.chkRpt2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.chkRpt2.Location = New System.Drawing.Point(32, 64)
		Me.chkRpt2.Name = "chkRpt2"
		Me.chkRpt2.Size = New System.Drawing.Size(296, 24)
		Me.chkRpt2.TabIndex = 1
		Me.chkRpt2.Text = "chkRpt2"
		'
		'chkRpt1
		'
		Me.chkRpt1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.chkRpt1.Location = New System.Drawing.Point(32, 32)
		Me.chkRpt1.Name = "chkRpt1"
		Me.chkRpt1.Size = New System.Drawing.Size(296, 24)
		Me.chkRpt1.TabIndex = 0
		Me.chkRpt1.Text = "chkRpt1"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Beige
		Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel1.Controls.Add(Me.grpTarget)
		Me.Panel1.Controls.Add(Me.btnTrans)
		Me.Panel1.Controls.Add(Me.grpRpt)
		Me.Panel1.Location = New System.Drawing.Point(0, 56)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(488, 528)
		Me.Panel1.TabIndex = 1
		'
		'grpTarget
		'
		Me.grpTarget.BackColor = System.Drawing.Color.Transparent
		Me.grpTarget.Controls.Add(Me.lblResult)
		Me.grpTarget.Controls.Add(Me.lblResultTitle1)
		Me.grpTarget.Controls.Add(Me.lblWhere4)
		Me.grpTarget.Controls.Add(Me.lblWhere3)
		Me.grpTarget.Controls.Add(Me.lblWhere2)
		Me.grpTarget.Controls.Add(Me.lblWhere1)
		Me.grpTarget.Controls.Add(Me.lblResultTitle2)
		Me.grpTarget.Controls.Add(Me.cboWhere4)
		Me.grpTarget.Controls.Add(Me.cboWhere3)
		Me.grpTarget.Controls.Add(Me.cboWhere2)
		Me.grpTarget.Controls.Add(Me.cboWhere1)
		Me.grpTarget.Location = New System.Drawing.Point(24, 16)
		Me.grpTarget.Name = "grpTarget"
		Me.grpTarget.Size = New System.Drawing.Size(352, 200)
		Me.grpTarget.TabIndex = 2
		Me.grpTarget.TabStop = False
		Me.grpTarget.Text = "送信対象"
		'
		'lblResult
		'
		Me.lblResult.BackColor = System.Drawing.Color.Transparent
		Me.lblResult.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblResult.Location = New System.Drawing.Point(124, 166)
		Me.lblResult.Name = "lblResult"
		Me.lblResult.Size = New System.Drawing.Size(56, 16)
		Me.lblResult.TabIndex = 23
		Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblResultTitle1
		'
		Me.lblResultTitle1.BackColor = System.Drawing.Color.Transparent
		Me.lblResultTitle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblResultTitle1.Location = New System.Drawing.Point(18, 167)
		Me.lblResultTitle1.Name = "lblResultTitle1"
		Me.lblResultTitle1.Size = New System.Drawing.Size(104, 16)
		Me.lblResultTitle1.TabIndex = 22
		Me.lblResultTitle1.Text = "送信対象伝票条件"
		'
		'lblWhere4
		'
		Me.lblWhere4.BackColor = System.Drawing.Color.Transparent
		Me.lblWhere4.Location = New System.Drawing.Point(16, 128)
		Me.lblWhere4.Name = "lblWhere4"
		Me.lblWhere4.Size = New System.Drawing.Size(128, 16)
		Me.lblWhere4.TabIndex = 21
		Me.lblWhere4.Text = "Label4"
		'
		'lblWhere3
		'
		Me.lblWhere3.BackColor = System.Drawing.Color.Transparent
		Me.lblWhere3.Location = New System.Drawing.Point(16, 96)
		Me.lblWhere3.Name = "lblWhere3"
		Me.lblWhere3.Size = New System.Drawing.Size(128, 16)
		Me.lblWhere3.TabIndex = 20
		Me.lblWhere3.Text = "Label3"
		'
		'lblWhere2
		'
		Me.lblWhere2.BackColor = System.Drawing.Color.Transparent
		Me.lblWhere2.Location = New System.Drawing.Point(16, 64)
		Me.lblWhere2.Name = "lblWhere2"
		Me.lblWhere2.Size = New System.Drawing.Size(128, 16)
		Me.lblWhere2.TabIndex = 19
		Me.lblWhere2.Text = "Label2"
		'
		'lblWhere1
		'
		Me.lblWhere1.BackColor = System.Drawing.Color.Transparent
		Me.lblWhere1.Location = New System.Drawing.Point(16, 35)
		Me.lblWhere1.Name = "lblWhere1"
		Me.lblWhere1.Size = New System.Drawing.Size(128, 16)
		Me.lblWhere1.TabIndex = 18
		Me.lblWhere1.Text = "Label1"
		'
		'lblResultTitle2
		'
		Me.lblResultTitle2.BackColor = System.Drawing.Color.Transparent
		Me.lblResultTitle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblResultTitle2.Location = New System.Drawing.Point(184, 166)
		Me.lblResultTitle2.Name = "lblResultTitle2"
		Me.lblResultTitle2.Size = New System.Drawing.Size(32, 16)
		Me.lblResultTitle2.TabIndex = 17
		Me.lblResultTitle2.Text = "件"
		'
		'cboWhere4
		'
		Me.cboWhere4.AllowLower = False
		Me.cboWhere4.AllowNumber = False
		Me.cboWhere4.AllowUpper = False
		Me.cboWhere4.DecimalPlace = 0
		Me.cboWhere4.FormatText = "###,###,###.##"
		Me.cboWhere4.Fraction_Mode = False
		Me.cboWhere4.FractionType = 1
		Me.cboWhere4.HankakuOnly = False
		Me.cboWhere4.HighlightText = True
		Me.cboWhere4.Location = New System.Drawing.Point(168, 128)
		Me.cboWhere4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere4.MustBe = False
		Me.cboWhere4.Name = "cboWhere4"
		Me.cboWhere4.ObjectJpName = ""
		Me.cboWhere4.PressSearchMode = WeldeVio.IT2EXCcmbBox.PressSrcMode.PartialForward
		Me.cboWhere4.Size = New System.Drawing.Size(160, 20)
		Me.cboWhere4.SplitChr = ":"
		Me.cboWhere4.SplitMode = False
		Me.cboWhere4.TabIndex = 14
		Me.cboWhere4.TextMode = WeldeVio.IT2EXCcmbBox.ModeConstants.Text
		Me.cboWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere4.ZenkakuOnly = False
		'
		'cboWhere3
		'
		Me.cboWhere3.AllowLower = False
		Me.cboWhere3.AllowNumber = False
		Me.cboWhere3.AllowUpper = False
		Me.cboWhere3.DecimalPlace = 0
		Me.cboWhere3.FormatText = "###,###,###.##"
		Me.cboWhere3.Fraction_Mode = False
		Me.cboWhere3.FractionType = 1
		Me.cboWhere3.HankakuOnly = False
		Me.cboWhere3.HighlightText = True
		Me.cboWhere3.Location = New System.Drawing.Point(168, 96)
		Me.cboWhere3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere3.MustBe = False
		Me.cboWhere3.Name = "cboWhere3"
		Me.cboWhere3.ObjectJpName = ""
		Me.cboWhere3.PressSearchMode = WeldeVio.IT2EXCcmbBox.PressSrcMode.PartialForward
		Me.cboWhere3.Size = New System.Drawing.Size(160, 20)
		Me.cboWhere3.SplitChr = ";"
		Me.cboWhere3.SplitMode = False
		Me.cboWhere3.TabIndex = 13
		Me.cboWhere3.TextMode = WeldeVio.IT2EXCcmbBox.ModeConstants.Text
		Me.cboWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere3.ZenkakuOnly = False
		'
		'cboWhere2
		'
		Me.cboWhere2.AllowLower = False
		Me.cboWhere2.AllowNumber = False
		Me.cboWhere2.AllowUpper = False
		Me.cboWhere2.DecimalPlace = 0
		Me.cboWhere2.FormatText = "###,###,###.##"
		Me.cboWhere2.Fraction_Mode = False
		Me.cboWhere2.FractionType = 1
		Me.cboWhere2.HankakuOnly = False
		Me.cboWhere2.HighlightText = True
		Me.cboWhere2.Location = New System.Drawing.Point(168, 64)
		Me.cboWhere2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere2.MustBe = False
		Me.cboWhere2.Name = "cboWhere2"
		Me.cboWhere2.ObjectJpName = ""
		Me.cboWhere2.PressSearchMode = WeldeVio.IT2EXCcmbBox.PressSrcMode.PartialForward
		Me.cboWhere2.Size = New System.Drawing.Size(160, 20)
		Me.cboWhere2.SplitChr = ":"
		Me.cboWhere2.SplitMode = False
		Me.cboWhere2.TabIndex = 8
		Me.cboWhere2.TextMode = WeldeVio.IT2EXCcmbBox.ModeConstants.Text
		Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere2.ZenkakuOnly = False
		'
		'cboWhere1
		'
		Me.cboWhere1.AllowLower = False
		Me.cboWhere1.AllowNumber = False
		Me.cboWhere1.AllowUpper = False
		Me.cboWhere1.DecimalPlace = 0
		Me.cboWhere1.FormatText = "###,###,###.##"
		Me.cboWhere1.Fraction_Mode = False
		Me.cboWhere1.FractionType = 1
		Me.cboWhere1.HankakuOnly = False
		Me.cboWhere1.HighlightText = True
		Me.cboWhere1.Location = New System.Drawing.Point(168, 32)
		Me.cboWhere1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere1.MustBe = False
		Me.cboWhere1.Name = "cboWhere1"
		Me.cboWhere1.ObjectJpName = ""
		Me.cboWhere1.PressSearchMode = WeldeVio.IT2EXCcmbBox.PressSrcMode.PartialForward
		Me.cboWhere1.Size = New System.Drawing.Size(160, 20)
		Me.cboWhere1.SplitChr = ":"
		Me.cboWhere1.SplitMode = False
		Me.cboWhere1.TabIndex = 6
		Me.cboWhere1.TextMode = WeldeVio.IT2EXCcmbBox.ModeConstants.Text
		Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboWhere1.ZenkakuOnly = False
		'
		'btnTrans
		'
		Me.btnTrans.BackColor = System.Drawing.SystemColors.Control
		Me.btnTrans.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnTrans.Location = New System.Drawing.Point(208, 448)
		Me.btnTrans.Name = "btnTrans"
		Me.btnTrans.Size = New System.Drawing.Size(168, 32)
		Me.btnTrans.TabIndex = 1
		Me.btnTrans.Text = "送信開始"
		'
		'ToolBar1
		'
		Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
		Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
		Me.ToolBar1.Divider = False
		Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
		Me.ToolBar1.DropDownArrows = True
		Me.ToolBar1.ImageList = Me.ImageList1
		Me.ToolBar1.Location = New System.Drawing.Point(356, 1)
		Me.ToolBar1.Name = "ToolBar1"
		Me.ToolBar1.ShowToolTips = True
		Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
		Me.ToolBar1.TabIndex = 2
		'
		'ToolBarButton1
		'
		Me.ToolBarButton1.ImageIndex = 1
		Me.ToolBarButton1.Text = "閉じる"
		'
		'ImageList1
		'
		Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Green
		'
		'FrmShipTrans
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.Color.SpringGreen
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.ClientSize = New System.Drawing.Size(406, 548)
		Me.Controls.Add(Me.ToolBar1)
		Me.Controls.Add(Me.Panel1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "FrmShipTrans"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "出荷送信"
		Me.grpRpt.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.grpTarget.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class

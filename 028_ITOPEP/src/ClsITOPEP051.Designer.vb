Partial Class ClsITOPEP051
	Inherits ITZP.ClsITZ013

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	Friend WithEvents ctlPanel As System.Windows.Forms.Panel
	Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
	Friend WithEvents rdoAll As System.Windows.Forms.RadioButton
	Friend WithEvents rdoSai As System.Windows.Forms.RadioButton
	Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
	Friend WithEvents cboKenshu As System.Windows.Forms.ComboBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cboKenshu_TO As System.Windows.Forms.ComboBox
	Friend WithEvents rdoJusin As System.Windows.Forms.RadioButton
	Friend WithEvents rdoKenshu As System.Windows.Forms.RadioButton
	Friend WithEvents cboJushin As System.Windows.Forms.ComboBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPEP051))
		Me.ctlPanel = New System.Windows.Forms.Panel()
		Me.grpSyubetsu = New System.Windows.Forms.GroupBox()
		Me.rdoSai = New System.Windows.Forms.RadioButton()
		Me.rdoAll = New System.Windows.Forms.RadioButton()
		Me.grpCriteria = New System.Windows.Forms.GroupBox()
		Me.cboJushin = New System.Windows.Forms.ComboBox()
		Me.rdoJusin = New System.Windows.Forms.RadioButton()
		Me.rdoKenshu = New System.Windows.Forms.RadioButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cboKenshu_TO = New System.Windows.Forms.ComboBox()
		Me.cboKenshu = New System.Windows.Forms.ComboBox()
		Me.ctlPanel.SuspendLayout()
		Me.grpSyubetsu.SuspendLayout()
		Me.grpCriteria.SuspendLayout()
		Me.SuspendLayout()
		'
		'ctlToolBar
		'
		Me.ctlToolBar.Name = "ctlToolBar"
		Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
		'
		'ctlToolBar_Exit
		'
		Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
		'
		'ctlImageList
		'
		Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		'
		'ctlPanel
		'
		Me.ctlPanel.BackColor = System.Drawing.Color.Beige
		Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.ctlPanel.Controls.Add(Me.grpSyubetsu)
		Me.ctlPanel.Controls.Add(Me.grpCriteria)
		Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
		Me.ctlPanel.Name = "ctlPanel"
		Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
		Me.ctlPanel.TabIndex = 4
		'
		'grpSyubetsu
		'
		Me.grpSyubetsu.Controls.Add(Me.rdoSai)
		Me.grpSyubetsu.Controls.Add(Me.rdoAll)
		Me.grpSyubetsu.Location = New System.Drawing.Point(24, 192)
		Me.grpSyubetsu.Name = "grpSyubetsu"
		Me.grpSyubetsu.Size = New System.Drawing.Size(344, 72)
		Me.grpSyubetsu.TabIndex = 5
		Me.grpSyubetsu.TabStop = False
		Me.grpSyubetsu.Text = "対象"
		'
		'rdoSai
		'
		Me.rdoSai.Location = New System.Drawing.Point(176, 32)
		Me.rdoSai.Name = "rdoSai"
		Me.rdoSai.Size = New System.Drawing.Size(105, 16)
		Me.rdoSai.TabIndex = 7
		Me.rdoSai.Text = "差異有りのみ"
		'
		'rdoAll
		'
		Me.rdoAll.Checked = True
		Me.rdoAll.Location = New System.Drawing.Point(48, 32)
		Me.rdoAll.Name = "rdoAll"
		Me.rdoAll.Size = New System.Drawing.Size(105, 16)
		Me.rdoAll.TabIndex = 6
		Me.rdoAll.TabStop = True
		Me.rdoAll.Text = "全件"
		'
		'grpCriteria
		'
		Me.grpCriteria.Controls.Add(Me.cboJushin)
		Me.grpCriteria.Controls.Add(Me.rdoJusin)
		Me.grpCriteria.Controls.Add(Me.rdoKenshu)
		Me.grpCriteria.Controls.Add(Me.Label1)
		Me.grpCriteria.Controls.Add(Me.cboKenshu_TO)
		Me.grpCriteria.Controls.Add(Me.cboKenshu)
		Me.grpCriteria.Location = New System.Drawing.Point(24, 40)
		Me.grpCriteria.Name = "grpCriteria"
		Me.grpCriteria.Size = New System.Drawing.Size(344, 104)
		Me.grpCriteria.TabIndex = 0
		Me.grpCriteria.TabStop = False
		Me.grpCriteria.Text = "条件"
		'
		'cboJushin
		'
		Me.cboJushin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboJushin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboJushin.ItemHeight = 12
		Me.cboJushin.Location = New System.Drawing.Point(88, 24)
		Me.cboJushin.Name = "cboJushin"
		Me.cboJushin.Size = New System.Drawing.Size(152, 20)
		Me.cboJushin.TabIndex = 2
		'
		'rdoJusin
		'
		Me.rdoJusin.Checked = True
		Me.rdoJusin.Location = New System.Drawing.Point(16, 24)
		Me.rdoJusin.Name = "rdoJusin"
		Me.rdoJusin.Size = New System.Drawing.Size(64, 24)
		Me.rdoJusin.TabIndex = 1
		Me.rdoJusin.TabStop = True
		Me.rdoJusin.Text = "受信日"
		'
		'rdoKenshu
		'
		Me.rdoKenshu.Location = New System.Drawing.Point(16, 64)
		Me.rdoKenshu.Name = "rdoKenshu"
		Me.rdoKenshu.Size = New System.Drawing.Size(64, 24)
		Me.rdoKenshu.TabIndex = 3
		Me.rdoKenshu.Text = "検収日"
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.Location = New System.Drawing.Point(192, 64)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(20, 20)
		Me.Label1.TabIndex = 104
		Me.Label1.Text = "～"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cboKenshu_TO
		'
		Me.cboKenshu_TO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboKenshu_TO.Location = New System.Drawing.Point(224, 64)
		Me.cboKenshu_TO.MaxDropDownItems = 10
		Me.cboKenshu_TO.Name = "cboKenshu_TO"
		Me.cboKenshu_TO.Size = New System.Drawing.Size(96, 20)
		Me.cboKenshu_TO.TabIndex = 5
		'
		'cboKenshu
		'
		Me.cboKenshu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboKenshu.Location = New System.Drawing.Point(88, 64)
		Me.cboKenshu.MaxDropDownItems = 10
		Me.cboKenshu.Name = "cboKenshu"
		Me.cboKenshu.Size = New System.Drawing.Size(96, 20)
		Me.cboKenshu.TabIndex = 4
		'
		'ClsITOPEP051
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(394, 375)
		Me.Controls.Add(Me.ctlPanel)
		Me.Name = "ClsITOPEP051"
		Me.Controls.SetChildIndex(Me.ctlPanel, 0)
		Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
		Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
		Me.ctlPanel.ResumeLayout(False)
		Me.grpSyubetsu.ResumeLayout(False)
		Me.grpCriteria.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class

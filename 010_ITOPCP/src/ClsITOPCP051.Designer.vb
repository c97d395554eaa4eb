Partial Class ClsITOPCP051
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

	Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
	Friend WithEvents btnSubmit As System.Windows.Forms.Button
	Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
	Friend WithEvents txtpath As ITYP.ClsITY011
	Friend WithEvents lblpath As System.Windows.Forms.Label
	Friend WithEvents lblJushinDT As System.Windows.Forms.Label
	Friend WithEvents cboJushinFROM As System.Windows.Forms.ComboBox
	Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
	Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
	Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
	Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPCP051))
		Me.ctl_Gamen = New System.Windows.Forms.Panel
		Me.grpFormat = New System.Windows.Forms.GroupBox
		Me.rdoFixed = New System.Windows.Forms.RadioButton
		Me.rdoCSV = New System.Windows.Forms.RadioButton
		Me.cboJushinFROM = New System.Windows.Forms.ComboBox
		Me.lblJushinDT = New System.Windows.Forms.Label
		Me.lnkpath = New System.Windows.Forms.LinkLabel
		Me.txtpath = New ITYP.ClsITY011
		Me.lblpath = New System.Windows.Forms.Label
		Me.btnSubmit = New System.Windows.Forms.Button
		Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
		Me.ctl_Gamen.SuspendLayout()
		Me.grpFormat.SuspendLayout()
		Me.SuspendLayout()
		'ctlImageList
		Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		'ctlToolBar
		Me.ctlToolBar.Visible = True
		'ctlToolBar_Exit
		Me.ctlToolBar_Exit.Visible = True
		'ctl_Gamen
		Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
		Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpFormat, Me.lnkpath, Me.txtpath, Me.lblpath, Me.btnSubmit})
		Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
		Me.ctl_Gamen.Name = "ctl_Gamen"
		Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
		Me.ctl_Gamen.TabIndex = 7
		'grpFormat
		Me.grpFormat.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoFixed, Me.rdoCSV, Me.cboJushinFROM, Me.lblJushinDT})
		Me.grpFormat.Location = New System.Drawing.Point(24, 32)
		Me.grpFormat.Name = "grpFormat"
		Me.grpFormat.Size = New System.Drawing.Size(344, 160)
		Me.grpFormat.TabIndex = 7
		Me.grpFormat.TabStop = False
		'rdoFixed
		Me.rdoFixed.Checked = True
		Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.rdoFixed.Location = New System.Drawing.Point(56, 88)
		Me.rdoFixed.Name = "rdoFixed"
		Me.rdoFixed.Size = New System.Drawing.Size(96, 24)
		Me.rdoFixed.TabIndex = 1
		Me.rdoFixed.TabStop = True
		Me.rdoFixed.Text = "固定長"
		'rdoCSV
		Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.rdoCSV.Location = New System.Drawing.Point(56, 120)
		Me.rdoCSV.Name = "rdoCSV"
		Me.rdoCSV.Size = New System.Drawing.Size(96, 24)
		Me.rdoCSV.TabIndex = 0
		Me.rdoCSV.Text = "ＣＳＶ"
		'cboJushinFROM
		Me.cboJushinFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboJushinFROM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cboJushinFROM.Location = New System.Drawing.Point(101, 28)
		Me.cboJushinFROM.Name = "cboJushinFROM"
		Me.cboJushinFROM.Size = New System.Drawing.Size(192, 20)
		Me.cboJushinFROM.TabIndex = 1
		'lblJushinDT
		Me.lblJushinDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblJushinDT.Location = New System.Drawing.Point(24, 32)
		Me.lblJushinDT.Name = "lblJushinDT"
		Me.lblJushinDT.Size = New System.Drawing.Size(64, 16)
		Me.lblJushinDT.TabIndex = 102
		Me.lblJushinDT.Text = "受信日"
		'lnkpath
		Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lnkpath.Location = New System.Drawing.Point(296, 224)
		Me.lnkpath.Name = "lnkpath"
		Me.lnkpath.Size = New System.Drawing.Size(40, 16)
		Me.lnkpath.TabIndex = 9
		Me.lnkpath.TabStop = True
		Me.lnkpath.Text = "参照"
		'txtpath
		Me.txtpath.AllowLower = False
		Me.txtpath.AllowNumber = False
		Me.txtpath.AllowUpper = False
		Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtpath.HankakuOnly = False
		Me.txtpath.HighlightText = True
		Me.txtpath.Location = New System.Drawing.Point(120, 224)
		Me.txtpath.MaxLength = 50
		Me.txtpath.Name = "txtpath"
		Me.txtpath.Size = New System.Drawing.Size(170, 19)
		Me.txtpath.TabIndex = 8
		Me.txtpath.Text = ""
		Me.txtpath.ZenkakuOnly = False
		'lblpath
		Me.lblpath.BackColor = System.Drawing.Color.Beige
		Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblpath.Location = New System.Drawing.Point(50, 224)
		Me.lblpath.Name = "lblpath"
		Me.lblpath.Size = New System.Drawing.Size(64, 24)
		Me.lblpath.TabIndex = 100
		Me.lblpath.Text = "保存先"
		'btnSubmit
		Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
		Me.btnSubmit.Location = New System.Drawing.Point(128, 264)
		Me.btnSubmit.Name = "btnSubmit"
		Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
		Me.btnSubmit.TabIndex = 10
		Me.btnSubmit.Text = "仕入データ作成"
		'ctlDlg
		Me.ctlDlg.CheckFileExists = False
		Me.ctlDlg.RestoreDirectory = True
		'ClsITOPCP051
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(394, 375)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctl_Gamen})
		Me.Name = "ClsITOPCP051"
		Me.Text = "ClsITOPCP051"
		Me.ctl_Gamen.ResumeLayout(False)
		Me.grpFormat.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class

Partial Class ClsITOPBP021
	Inherits ITZP.ClsITZ013

	'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtpath As System.Windows.Forms.TextBox
    Friend WithEvents grp_data_syu As System.Windows.Forms.GroupBox
    Friend WithEvents rbo_Jyuryo As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Henpin As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Shiharai As System.Windows.Forms.RadioButton
    Friend WithEvents dtp_NOU_end As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_NOU_ST As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPBP021))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grp_data_syu = New System.Windows.Forms.GroupBox
        Me.rbo_Shiharai = New System.Windows.Forms.RadioButton
        Me.rbo_Henpin = New System.Windows.Forms.RadioButton
        Me.rbo_Jyuryo = New System.Windows.Forms.RadioButton
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.txtpath = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.dtp_NOU_end = New System.Windows.Forms.DateTimePicker
        Me.dtp_NOU_ST = New System.Windows.Forms.DateTimePicker
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctl_Gamen.SuspendLayout()
        Me.grp_data_syu.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grp_data_syu, Me.LinkLabel1, Me.txtpath, Me.Label1, Me.grpMain, Me.btnSubmit})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 55)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 430)
        Me.ctl_Gamen.TabIndex = 6
        '
        'grp_data_syu
        '
        Me.grp_data_syu.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbo_Shiharai, Me.rbo_Henpin, Me.rbo_Jyuryo})
        Me.grp_data_syu.Location = New System.Drawing.Point(40, 235)
        Me.grp_data_syu.Name = "grp_data_syu"
        Me.grp_data_syu.Size = New System.Drawing.Size(304, 105)
        Me.grp_data_syu.TabIndex = 9
        Me.grp_data_syu.TabStop = False
        Me.grp_data_syu.Text = "データ種類"
        '
        'rbo_Shiharai
        '
        Me.rbo_Shiharai.Location = New System.Drawing.Point(40, 70)
        Me.rbo_Shiharai.Name = "rbo_Shiharai"
        Me.rbo_Shiharai.Size = New System.Drawing.Size(232, 24)
        Me.rbo_Shiharai.TabIndex = 2
        Me.rbo_Shiharai.Text = "支払連携データ"
        '
        'rbo_Henpin
        '
        Me.rbo_Henpin.Location = New System.Drawing.Point(40, 45)
        Me.rbo_Henpin.Name = "rbo_Henpin"
        Me.rbo_Henpin.Size = New System.Drawing.Size(224, 24)
        Me.rbo_Henpin.TabIndex = 1
        Me.rbo_Henpin.Text = "返品・値引き連携データ"
        '
        'rbo_Jyuryo
        '
        Me.rbo_Jyuryo.Location = New System.Drawing.Point(40, 20)
        Me.rbo_Jyuryo.Name = "rbo_Jyuryo"
        Me.rbo_Jyuryo.Size = New System.Drawing.Size(224, 24)
        Me.rbo_Jyuryo.TabIndex = 0
        Me.rbo_Jyuryo.Text = "受領連携データ"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(336, 190)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(48, 16)
        Me.LinkLabel1.TabIndex = 8
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtpath
        '
        Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpath.Location = New System.Drawing.Point(80, 185)
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(248, 20)
        Me.txtpath.TabIndex = 7
        Me.txtpath.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 185)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "保存パス"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpMain
        '
        Me.grpMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.rdoCSV, Me.rdoFixed, Me.dtp_NOU_end, Me.dtp_NOU_ST})
        Me.grpMain.Location = New System.Drawing.Point(40, 20)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(304, 150)
        Me.grpMain.TabIndex = 5
        Me.grpMain.TabStop = False
        Me.grpMain.Text = "納品日（返却日）"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(136, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 20)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(40, 100)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(230, 24)
        Me.rdoCSV.TabIndex = 3
        Me.rdoCSV.Text = "CSV形式"
        '
        'rdoFixed
        '
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(40, 60)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(230, 30)
        Me.rdoFixed.TabIndex = 2
        Me.rdoFixed.Text = "固定長形式"
        '
        'dtp_NOU_end
        '
        Me.dtp_NOU_end.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom の Text を空にする
        Me.dtp_NOU_end.CustomFormat = "yyyy/MM/dd"
        Me.dtp_NOU_end.Location = New System.Drawing.Point(160, 30)
        Me.dtp_NOU_end.Name = "dtp_NOU_end"
        Me.dtp_NOU_end.Size = New System.Drawing.Size(95, 19)
        Me.dtp_NOU_end.TabIndex = 21
        '
        'dtp_NOU_ST
        '
        Me.dtp_NOU_ST.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom の Text を空にする
        Me.dtp_NOU_ST.CustomFormat = "yyyy/MM/dd"
        Me.dtp_NOU_ST.Location = New System.Drawing.Point(40, 30)
        Me.dtp_NOU_ST.Name = "dtp_NOU_ST"
        Me.dtp_NOU_ST.Size = New System.Drawing.Size(95, 19)
        Me.dtp_NOU_ST.TabIndex = 20
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
        Me.btnSubmit.Location = New System.Drawing.Point(120, 360)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
        Me.btnSubmit.TabIndex = 4
        Me.btnSubmit.Text = "連携データ作成"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITOPBP021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 485)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctl_Gamen})
        Me.Name = "ClsITOPBP021"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grp_data_syu.ResumeLayout(False)
        Me.grpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

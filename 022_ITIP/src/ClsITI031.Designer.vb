Partial Class ClsITI031
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITI031))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grpFormat = New System.Windows.Forms.GroupBox
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.grpHEADER = New System.Windows.Forms.GroupBox
        Me.lblNouhinKARA = New System.Windows.Forms.Label
        Me.cboNouhinTO = New System.Windows.Forms.ComboBox
        Me.cboKaiinSeikyo = New System.Windows.Forms.ComboBox
        Me.lblJushinKARA = New System.Windows.Forms.Label
        Me.cboJushinTO = New System.Windows.Forms.ComboBox
        Me.cboJushinFROM = New System.Windows.Forms.ComboBox
        Me.cboSimeDT = New System.Windows.Forms.ComboBox
        Me.lblKaiinSeikyo = New System.Windows.Forms.Label
        Me.lblSimeDT = New System.Windows.Forms.Label
        Me.lblJushinDT = New System.Windows.Forms.Label
        Me.lblNouhinDT = New System.Windows.Forms.Label
        Me.cboNouhinFROM = New System.Windows.Forms.ComboBox
        Me.lnkpath = New System.Windows.Forms.LinkLabel
        Me.txtpath = New ITYP.ClsITY011
        Me.lblpath = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctl_Gamen.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.grpHEADER.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpFormat, Me.grpHEADER, Me.lnkpath, Me.txtpath, Me.lblpath, Me.btnSubmit})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 7
        '
        'grpFormat
        '
        Me.grpFormat.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoFixed, Me.rdoCSV})
        Me.grpFormat.Location = New System.Drawing.Point(24, 152)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(344, 72)
        Me.grpFormat.TabIndex = 7
        Me.grpFormat.TabStop = False
        '
        'rdoFixed
        '
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(56, 16)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(96, 24)
        Me.rdoFixed.TabIndex = 1
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "固定長"
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(56, 40)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(96, 24)
        Me.rdoCSV.TabIndex = 0
        Me.rdoCSV.Text = "ＣＳＶ"
        '
        'grpHEADER
        '
        Me.grpHEADER.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNouhinKARA, Me.cboNouhinTO, Me.cboKaiinSeikyo, Me.lblJushinKARA, Me.cboJushinTO, Me.cboJushinFROM, Me.cboSimeDT, Me.lblKaiinSeikyo, Me.lblSimeDT, Me.lblJushinDT, Me.lblNouhinDT, Me.cboNouhinFROM})
        Me.grpHEADER.Location = New System.Drawing.Point(24, 8)
        Me.grpHEADER.Name = "grpHEADER"
        Me.grpHEADER.Size = New System.Drawing.Size(344, 144)
        Me.grpHEADER.TabIndex = 0
        Me.grpHEADER.TabStop = False
        '
        'lblNouhinKARA
        '
        Me.lblNouhinKARA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinKARA.Location = New System.Drawing.Point(200, 80)
        Me.lblNouhinKARA.Name = "lblNouhinKARA"
        Me.lblNouhinKARA.Size = New System.Drawing.Size(24, 16)
        Me.lblNouhinKARA.TabIndex = 111
        Me.lblNouhinKARA.Text = "～"
        '
        'cboNouhinTO
        '
        Me.cboNouhinTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinTO.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNouhinTO.Location = New System.Drawing.Point(224, 80)
        Me.cboNouhinTO.Name = "cboNouhinTO"
        Me.cboNouhinTO.Size = New System.Drawing.Size(96, 20)
        Me.cboNouhinTO.TabIndex = 5
        '
        'cboKaiinSeikyo
        '
        Me.cboKaiinSeikyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKaiinSeikyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKaiinSeikyo.Location = New System.Drawing.Point(96, 112)
        Me.cboKaiinSeikyo.Name = "cboKaiinSeikyo"
        Me.cboKaiinSeikyo.Size = New System.Drawing.Size(224, 20)
        Me.cboKaiinSeikyo.Sorted = True
        Me.cboKaiinSeikyo.TabIndex = 6
        '
        'lblJushinKARA
        '
        Me.lblJushinKARA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJushinKARA.Location = New System.Drawing.Point(200, 24)
        Me.lblJushinKARA.Name = "lblJushinKARA"
        Me.lblJushinKARA.Size = New System.Drawing.Size(24, 16)
        Me.lblJushinKARA.TabIndex = 108
        Me.lblJushinKARA.Text = "～"
        '
        'cboJushinTO
        '
        Me.cboJushinTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinTO.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinTO.Location = New System.Drawing.Point(224, 20)
        Me.cboJushinTO.Name = "cboJushinTO"
        Me.cboJushinTO.Size = New System.Drawing.Size(96, 20)
        Me.cboJushinTO.TabIndex = 2
        '
        'cboJushinFROM
        '
        Me.cboJushinFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinFROM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinFROM.Location = New System.Drawing.Point(96, 20)
        Me.cboJushinFROM.Name = "cboJushinFROM"
        Me.cboJushinFROM.Size = New System.Drawing.Size(96, 20)
        Me.cboJushinFROM.Sorted = True
        Me.cboJushinFROM.TabIndex = 1
        '
        'cboSimeDT
        '
        Me.cboSimeDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeDT.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeDT.Location = New System.Drawing.Point(96, 48)
        Me.cboSimeDT.Name = "cboSimeDT"
        Me.cboSimeDT.Size = New System.Drawing.Size(96, 20)
        Me.cboSimeDT.Sorted = True
        Me.cboSimeDT.TabIndex = 3
        '
        'lblKaiinSeikyo
        '
        Me.lblKaiinSeikyo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeikyo.Location = New System.Drawing.Point(16, 112)
        Me.lblKaiinSeikyo.Name = "lblKaiinSeikyo"
        Me.lblKaiinSeikyo.Size = New System.Drawing.Size(72, 16)
        Me.lblKaiinSeikyo.TabIndex = 104
        Me.lblKaiinSeikyo.Text = "会員生協"
        '
        'lblSimeDT
        '
        Me.lblSimeDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeDT.Location = New System.Drawing.Point(16, 48)
        Me.lblSimeDT.Name = "lblSimeDT"
        Me.lblSimeDT.Size = New System.Drawing.Size(64, 16)
        Me.lblSimeDT.TabIndex = 103
        Me.lblSimeDT.Text = "締め日"
        '
        'lblJushinDT
        '
        Me.lblJushinDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJushinDT.Location = New System.Drawing.Point(16, 24)
        Me.lblJushinDT.Name = "lblJushinDT"
        Me.lblJushinDT.Size = New System.Drawing.Size(64, 16)
        Me.lblJushinDT.TabIndex = 102
        Me.lblJushinDT.Text = "受信日"
        '
        'lblNouhinDT
        '
        Me.lblNouhinDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouhinDT.Location = New System.Drawing.Point(16, 80)
        Me.lblNouhinDT.Name = "lblNouhinDT"
        Me.lblNouhinDT.Size = New System.Drawing.Size(64, 16)
        Me.lblNouhinDT.TabIndex = 0
        Me.lblNouhinDT.Text = "納品日"
        '
        'cboNouhinFROM
        '
        Me.cboNouhinFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinFROM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNouhinFROM.Location = New System.Drawing.Point(96, 80)
        Me.cboNouhinFROM.Name = "cboNouhinFROM"
        Me.cboNouhinFROM.Size = New System.Drawing.Size(96, 20)
        Me.cboNouhinFROM.Sorted = True
        Me.cboNouhinFROM.TabIndex = 4
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(296, 232)
        Me.lnkpath.Name = "lnkpath"
        Me.lnkpath.Size = New System.Drawing.Size(40, 16)
        Me.lnkpath.TabIndex = 9
        Me.lnkpath.TabStop = True
        Me.lnkpath.Text = "参照"
        '
        'txtpath
        '
        Me.txtpath.AllowLower = False
        Me.txtpath.AllowNumber = False
        Me.txtpath.AllowUpper = False
        Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpath.HankakuOnly = False
        Me.txtpath.HighlightText = True
        Me.txtpath.Location = New System.Drawing.Point(120, 232)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(170, 19)
        Me.txtpath.TabIndex = 8
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(50, 232)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(64, 24)
        Me.lblpath.TabIndex = 100
        Me.lblpath.Text = "保存先"
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
        Me.btnSubmit.Location = New System.Drawing.Point(128, 264)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
        Me.btnSubmit.TabIndex = 10
        Me.btnSubmit.Text = "連携データ作成"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITI031
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctl_Gamen})
        Me.Name = "ClsITI031"
        Me.Text = "ClsITI031"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpFormat.ResumeLayout(False)
        Me.grpHEADER.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtpath As ITYP.ClsITY011
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents lblNouhinDT As System.Windows.Forms.Label
    Friend WithEvents cboNouhinFROM As System.Windows.Forms.ComboBox
    Friend WithEvents grpHEADER As System.Windows.Forms.GroupBox
    Friend WithEvents lblJushinDT As System.Windows.Forms.Label
    Friend WithEvents lblSimeDT As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeikyo As System.Windows.Forms.Label
    Friend WithEvents cboSimeDT As System.Windows.Forms.ComboBox
    Friend WithEvents cboJushinFROM As System.Windows.Forms.ComboBox
    Friend WithEvents cboJushinTO As System.Windows.Forms.ComboBox
    Friend WithEvents lblJushinKARA As System.Windows.Forms.Label
    Friend WithEvents cboKaiinSeikyo As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhinTO As System.Windows.Forms.ComboBox
    Friend WithEvents lblNouhinKARA As System.Windows.Forms.Label
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
End Class

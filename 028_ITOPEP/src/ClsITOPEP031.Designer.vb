Partial Class ClsITOPEP031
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtpath As ITYP.ClsITY011
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboJushinTO As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboJushinFROM As System.Windows.Forms.ComboBox
    Friend WithEvents rdoKenshu As System.Windows.Forms.RadioButton
    Friend WithEvents rdoJusin As System.Windows.Forms.RadioButton
    Friend WithEvents cboJushin As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPEP031))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboJushin = New System.Windows.Forms.ComboBox
        Me.rdoJusin = New System.Windows.Forms.RadioButton
        Me.rdoKenshu = New System.Windows.Forms.RadioButton
        Me.cboJushinTO = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboJushinFROM = New System.Windows.Forms.ComboBox
        Me.grpFormat = New System.Windows.Forms.GroupBox
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.lnkpath = New System.Windows.Forms.LinkLabel
        Me.txtpath = New ITYP.ClsITY011
        Me.lblpath = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctl_Gamen.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.GroupBox1)
        Me.ctl_Gamen.Controls.Add(Me.grpFormat)
        Me.ctl_Gamen.Controls.Add(Me.lnkpath)
        Me.ctl_Gamen.Controls.Add(Me.txtpath)
        Me.ctl_Gamen.Controls.Add(Me.lblpath)
        Me.ctl_Gamen.Controls.Add(Me.btnSubmit)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboJushin)
        Me.GroupBox1.Controls.Add(Me.rdoJusin)
        Me.GroupBox1.Controls.Add(Me.rdoKenshu)
        Me.GroupBox1.Controls.Add(Me.cboJushinTO)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboJushinFROM)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 104)
        Me.GroupBox1.TabIndex = 101
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "対象"
        '
        'cboJushin
        '
        Me.cboJushin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushin.ItemHeight = 12
        Me.cboJushin.Location = New System.Drawing.Point(88, 24)
        Me.cboJushin.Name = "cboJushin"
        Me.cboJushin.Size = New System.Drawing.Size(152, 20)
        Me.cboJushin.TabIndex = 115
        '
        'rdoJusin
        '
        Me.rdoJusin.Checked = True
        Me.rdoJusin.Location = New System.Drawing.Point(16, 24)
        Me.rdoJusin.Name = "rdoJusin"
        Me.rdoJusin.Size = New System.Drawing.Size(64, 24)
        Me.rdoJusin.TabIndex = 114
        Me.rdoJusin.TabStop = True
        Me.rdoJusin.Text = "受信日"
        '
        'rdoKenshu
        '
        Me.rdoKenshu.Location = New System.Drawing.Point(16, 64)
        Me.rdoKenshu.Name = "rdoKenshu"
        Me.rdoKenshu.Size = New System.Drawing.Size(64, 24)
        Me.rdoKenshu.TabIndex = 113
        Me.rdoKenshu.Text = "検収日"
        '
        'cboJushinTO
        '
        Me.cboJushinTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinTO.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinTO.Location = New System.Drawing.Point(208, 64)
        Me.cboJushinTO.Name = "cboJushinTO"
        Me.cboJushinTO.Size = New System.Drawing.Size(96, 20)
        Me.cboJushinTO.TabIndex = 112
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(184, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 20)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJushinFROM
        '
        Me.cboJushinFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinFROM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinFROM.ItemHeight = 12
        Me.cboJushinFROM.Location = New System.Drawing.Point(88, 64)
        Me.cboJushinFROM.Name = "cboJushinFROM"
        Me.cboJushinFROM.Size = New System.Drawing.Size(96, 20)
        Me.cboJushinFROM.TabIndex = 109
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.rdoFixed)
        Me.grpFormat.Controls.Add(Me.rdoCSV)
        Me.grpFormat.Location = New System.Drawing.Point(24, 144)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(344, 64)
        Me.grpFormat.TabIndex = 7
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "出力形式"
        '
        'rdoFixed
        '
        Me.rdoFixed.CausesValidation = False
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(40, 24)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(96, 24)
        Me.rdoFixed.TabIndex = 1
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "固定長形式"
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(176, 24)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(96, 24)
        Me.rdoCSV.TabIndex = 0
        Me.rdoCSV.Text = "ＣＳＶ形式"
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(328, 224)
        Me.lnkpath.Name = "lnkpath"
        Me.lnkpath.Size = New System.Drawing.Size(40, 19)
        Me.lnkpath.TabIndex = 9
        Me.lnkpath.TabStop = True
        Me.lnkpath.Text = "参照"
        Me.lnkpath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtpath
        '
        Me.txtpath.AllowLower = False
        Me.txtpath.AllowNumber = False
        Me.txtpath.AllowUpper = False
        Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpath.HankakuOnly = False
        Me.txtpath.HighlightText = True
        Me.txtpath.Location = New System.Drawing.Point(72, 224)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(248, 19)
        Me.txtpath.TabIndex = 8
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(24, 224)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(48, 19)
        Me.lblpath.TabIndex = 100
        Me.lblpath.Text = "保存先"
        Me.lblpath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnSubmit.Text = "外部データ出力"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITOPEP031
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITOPEP031"
        Me.Text = "ClsITOPEP031"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpFormat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

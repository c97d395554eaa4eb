Partial Class ClsITOPF051
    Inherits ITZP.ClsITZ013

    'Fromは、コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    '-----------------------------------------------------------------------------
    ' Dispose
    '-----------------------------------------------------------------------------
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '変更するには、Windows フォーム デザイナを使用してください。   
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtpath As ITYP.ClsITY011
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    Friend WithEvents lblMse As System.Windows.Forms.Label
    Friend WithEvents lblSime As System.Windows.Forms.Label
    Friend WithEvents CboSime As System.Windows.Forms.ComboBox
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents CboKikan As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPF051))
        Me.ctl_Gamen = New System.Windows.Forms.Panel()
        Me.CboKikan = New System.Windows.Forms.ComboBox()
        Me.grpFormat = New System.Windows.Forms.GroupBox()
        Me.rdoFixed = New System.Windows.Forms.RadioButton()
        Me.rdoCSV = New System.Windows.Forms.RadioButton()
        Me.lnkpath = New System.Windows.Forms.LinkLabel()
        Me.txtpath = New ITYP.ClsITY011()
        Me.lblpath = New System.Windows.Forms.Label()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.cboMse = New System.Windows.Forms.ComboBox()
        Me.lblSime = New System.Windows.Forms.Label()
        Me.CboSime = New System.Windows.Forms.ComboBox()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.lblMse = New System.Windows.Forms.Label()
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog()
        Me.ctl_Gamen.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.CboKikan, Me.grpFormat, Me.lnkpath, Me.txtpath, Me.lblpath, Me.btnSubmit, Me.cboMse, Me.lblSime, Me.CboSime, Me.lblKikan, Me.lblMse})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 56)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 368)
        Me.ctl_Gamen.TabIndex = 7
        '
        'CboKikan
        '
        Me.CboKikan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboKikan.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboKikan.Location = New System.Drawing.Point(120, 64)
        Me.CboKikan.Name = "CboKikan"
        Me.CboKikan.Size = New System.Drawing.Size(264, 20)
        Me.CboKikan.TabIndex = 106
        '
        'grpFormat
        '
        Me.grpFormat.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoFixed, Me.rdoCSV})
        Me.grpFormat.Location = New System.Drawing.Point(104, 128)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(200, 88)
        Me.grpFormat.TabIndex = 7
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "出力形式"
        '
        'rdoFixed
        '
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
        Me.rdoCSV.Location = New System.Drawing.Point(40, 56)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(96, 24)
        Me.rdoCSV.TabIndex = 0
        Me.rdoCSV.Text = "ＣＳＶ形式"
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(336, 264)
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
        Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpath.HankakuOnly = False
        Me.txtpath.HighlightText = True
        Me.txtpath.Location = New System.Drawing.Point(96, 264)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(216, 19)
        Me.txtpath.TabIndex = 8
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(32, 264)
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
        Me.btnSubmit.Location = New System.Drawing.Point(128, 312)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
        Me.btnSubmit.TabIndex = 10
        Me.btnSubmit.Text = "外部データ作成"
        '
        'cboMse
        '
        Me.cboMse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMse.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboMse.Location = New System.Drawing.Point(120, 24)
        Me.cboMse.Name = "cboMse"
        Me.cboMse.Size = New System.Drawing.Size(192, 20)
        Me.cboMse.TabIndex = 1
        '
        'lblSime
        '
        Me.lblSime.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSime.Location = New System.Drawing.Point(24, 72)
        Me.lblSime.Name = "lblSime"
        Me.lblSime.Size = New System.Drawing.Size(80, 16)
        Me.lblSime.TabIndex = 103
        Me.lblSime.Text = "締年月日"
        Me.lblSime.Visible = False
        '
        'CboSime
        '
        Me.CboSime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSime.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboSime.Location = New System.Drawing.Point(128, 80)
        Me.CboSime.Name = "CboSime"
        Me.CboSime.Size = New System.Drawing.Size(192, 20)
        Me.CboSime.TabIndex = 104
        Me.CboSime.Visible = False
        '
        'lblKikan
        '
        Me.lblKikan.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKikan.Location = New System.Drawing.Point(24, 64)
        Me.lblKikan.Name = "lblKikan"
        Me.lblKikan.Size = New System.Drawing.Size(80, 16)
        Me.lblKikan.TabIndex = 105
        Me.lblKikan.Text = "対象期間"
        '
        'lblMse
        '
        Me.lblMse.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMse.Location = New System.Drawing.Point(24, 27)
        Me.lblMse.Name = "lblMse"
        Me.lblMse.Size = New System.Drawing.Size(80, 16)
        Me.lblMse.TabIndex = 102
        Me.lblMse.Text = "請求店舗"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITOPF051
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 424)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctl_Gamen})
        Me.Name = "ClsITOPF051"
        Me.Text = "ClsITOPF051"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpFormat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

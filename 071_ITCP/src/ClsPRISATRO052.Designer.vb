Partial Class ClsPRISATRO052
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    Friend WithEvents rdoFixed As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtpath As ITYP.ClsITY011
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents cboSndTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSndFrom As System.Windows.Forms.ComboBox
    Friend WithEvents lblSndDate As System.Windows.Forms.Label
    Friend WithEvents cboSei As System.Windows.Forms.ComboBox
    Friend WithEvents lblSei As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO052))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grpFormat = New System.Windows.Forms.GroupBox
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.lnkpath = New System.Windows.Forms.LinkLabel
        Me.txtpath = New ITYP.ClsITY011
        Me.lblpath = New System.Windows.Forms.Label
        Me.grpMain = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboSndTo = New System.Windows.Forms.ComboBox
        Me.cboSndFrom = New System.Windows.Forms.ComboBox
        Me.lblSndDate = New System.Windows.Forms.Label
        Me.cboSei = New System.Windows.Forms.ComboBox
        Me.lblSei = New System.Windows.Forms.Label
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox
        Me.lblSyoriDate = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctl_Gamen.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.grpMain.SuspendLayout()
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
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpFormat, Me.lnkpath, Me.txtpath, Me.lblpath, Me.grpMain, Me.btnSubmit})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 6
        '
        'grpFormat
        '
        Me.grpFormat.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoCSV, Me.rdoFixed})
        Me.grpFormat.Location = New System.Drawing.Point(32, 142)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(320, 64)
        Me.grpFormat.TabIndex = 6
        Me.grpFormat.TabStop = False
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(24, 35)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(184, 20)
        Me.rdoCSV.TabIndex = 8
        Me.rdoCSV.TabStop = True
        Me.rdoCSV.Text = "CSV形式"
        '
        'rdoFixed
        '
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(24, 11)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(184, 20)
        Me.rdoFixed.TabIndex = 7
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "固定長形式"
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(298, 230)
        Me.lnkpath.Name = "lnkpath"
        Me.lnkpath.Size = New System.Drawing.Size(40, 16)
        Me.lnkpath.TabIndex = 10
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
        Me.txtpath.Location = New System.Drawing.Point(122, 228)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(170, 19)
        Me.txtpath.TabIndex = 9
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(55, 229)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(51, 24)
        Me.lblpath.TabIndex = 103
        Me.lblpath.Text = "保存先"
        '
        'grpMain
        '
        Me.grpMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.cboSndTo, Me.cboSndFrom, Me.lblSndDate, Me.cboSei, Me.lblSei, Me.cboSyoriDate, Me.lblSyoriDate})
        Me.grpMain.Location = New System.Drawing.Point(32, 7)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(320, 128)
        Me.grpMain.TabIndex = 5
        Me.grpMain.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(162, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "～"
        '
        'cboSndTo
        '
        Me.cboSndTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSndTo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSndTo.Location = New System.Drawing.Point(184, 96)
        Me.cboSndTo.Name = "cboSndTo"
        Me.cboSndTo.Size = New System.Drawing.Size(120, 20)
        Me.cboSndTo.TabIndex = 4
        '
        'cboSndFrom
        '
        Me.cboSndFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSndFrom.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSndFrom.Location = New System.Drawing.Point(40, 96)
        Me.cboSndFrom.Name = "cboSndFrom"
        Me.cboSndFrom.Size = New System.Drawing.Size(120, 20)
        Me.cboSndFrom.TabIndex = 3
        '
        'lblSndDate
        '
        Me.lblSndDate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSndDate.Location = New System.Drawing.Point(10, 78)
        Me.lblSndDate.Name = "lblSndDate"
        Me.lblSndDate.Size = New System.Drawing.Size(82, 16)
        Me.lblSndDate.TabIndex = 6
        Me.lblSndDate.Text = "送信日時"
        '
        'cboSei
        '
        Me.cboSei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSei.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSei.Location = New System.Drawing.Point(104, 20)
        Me.cboSei.Name = "cboSei"
        Me.cboSei.Size = New System.Drawing.Size(160, 20)
        Me.cboSei.TabIndex = 1
        '
        'lblSei
        '
        Me.lblSei.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSei.Location = New System.Drawing.Point(10, 20)
        Me.lblSei.Name = "lblSei"
        Me.lblSei.Size = New System.Drawing.Size(80, 16)
        Me.lblSei.TabIndex = 4
        Me.lblSei.Text = "会員生協"
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSyoriDate.Location = New System.Drawing.Point(104, 49)
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(160, 20)
        Me.cboSyoriDate.TabIndex = 2
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(10, 50)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(90, 16)
        Me.lblSyoriDate.TabIndex = 0
        Me.lblSyoriDate.Text = "訂正後納品日"
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
        Me.btnSubmit.Location = New System.Drawing.Point(130, 264)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
        Me.btnSubmit.TabIndex = 11
        Me.btnSubmit.Text = "連携データ作成"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsPRISATRO052
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctl_Gamen})
        Me.Name = "ClsPRISATRO052"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpFormat.ResumeLayout(False)
        Me.grpMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

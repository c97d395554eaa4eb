Partial Class ClsITA073
    Inherits ITZP.ClsITZ013

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtpath As ITYP.ClsITY011
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents lblJushinDT As System.Windows.Forms.Label
    Friend WithEvents lblKaiinSeikyo As System.Windows.Forms.Label
    Friend WithEvents cboJushinFROM As System.Windows.Forms.ComboBox
    Friend WithEvents cboJushinTO As System.Windows.Forms.ComboBox
    Friend WithEvents lblJushinKARA As System.Windows.Forms.Label
    Friend WithEvents cboKaiinSeikyo As System.Windows.Forms.ComboBox
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chkOnline As System.Windows.Forms.CheckBox
    Friend WithEvents chkTel As System.Windows.Forms.CheckBox
    Friend WithEvents cboNos As System.Windows.Forms.ComboBox
    Friend WithEvents lblNos As System.Windows.Forms.Label
    Friend WithEvents lblNouDT As System.Windows.Forms.Label
    Friend WithEvents cboNouDt As System.Windows.Forms.ComboBox
    Friend WithEvents grpKeisiki As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCsv As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKotei As System.Windows.Forms.RadioButton
    Friend WithEvents grpOutputJoken As System.Windows.Forms.GroupBox
    Friend WithEvents grpJuchuShurui As System.Windows.Forms.GroupBox
    Friend WithEvents grpShuturyoku As System.Windows.Forms.GroupBox
    Friend WithEvents rdoHituyou As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFuyou As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA073))
        Me.ctl_Gamen = New System.Windows.Forms.Panel()
        Me.grpShuturyoku = New System.Windows.Forms.GroupBox()
        Me.rdoFuyou = New System.Windows.Forms.RadioButton()
        Me.rdoHituyou = New System.Windows.Forms.RadioButton()
        Me.grpKeisiki = New System.Windows.Forms.GroupBox()
        Me.rdoKotei = New System.Windows.Forms.RadioButton()
        Me.rdoCsv = New System.Windows.Forms.RadioButton()
        Me.grpJuchuShurui = New System.Windows.Forms.GroupBox()
        Me.chkTel = New System.Windows.Forms.CheckBox()
        Me.chkOnline = New System.Windows.Forms.CheckBox()
        Me.grpOutputJoken = New System.Windows.Forms.GroupBox()
        Me.cboKaiinSeikyo = New System.Windows.Forms.ComboBox()
        Me.lblJushinKARA = New System.Windows.Forms.Label()
        Me.cboJushinTO = New System.Windows.Forms.ComboBox()
        Me.cboJushinFROM = New System.Windows.Forms.ComboBox()
        Me.cboNos = New System.Windows.Forms.ComboBox()
        Me.lblKaiinSeikyo = New System.Windows.Forms.Label()
        Me.lblNos = New System.Windows.Forms.Label()
        Me.lblJushinDT = New System.Windows.Forms.Label()
        Me.lblNouDT = New System.Windows.Forms.Label()
        Me.cboNouDt = New System.Windows.Forms.ComboBox()
        Me.lnkpath = New System.Windows.Forms.LinkLabel()
        Me.txtpath = New ITYP.ClsITY011()
        Me.lblpath = New System.Windows.Forms.Label()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog()
        Me.ctl_Gamen.SuspendLayout()
        Me.grpShuturyoku.SuspendLayout()
        Me.grpKeisiki.SuspendLayout()
        Me.grpJuchuShurui.SuspendLayout()
        Me.grpOutputJoken.SuspendLayout()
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
        Me.ctl_Gamen.Controls.Add(Me.grpShuturyoku)
        Me.ctl_Gamen.Controls.Add(Me.grpKeisiki)
        Me.ctl_Gamen.Controls.Add(Me.grpJuchuShurui)
        Me.ctl_Gamen.Controls.Add(Me.grpOutputJoken)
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
        'grpShuturyoku
        '
        Me.grpShuturyoku.Controls.Add(Me.rdoFuyou)
        Me.grpShuturyoku.Controls.Add(Me.rdoHituyou)
        Me.grpShuturyoku.Location = New System.Drawing.Point(200, 176)
        Me.grpShuturyoku.Name = "grpShuturyoku"
        Me.grpShuturyoku.Size = New System.Drawing.Size(168, 64)
        Me.grpShuturyoku.TabIndex = 6
        Me.grpShuturyoku.TabStop = False
        '
        'rdoFuyou
        '
        Me.rdoFuyou.Location = New System.Drawing.Point(48, 38)
        Me.rdoFuyou.Name = "rdoFuyou"
        Me.rdoFuyou.Size = New System.Drawing.Size(96, 16)
        Me.rdoFuyou.TabIndex = 1
        Me.rdoFuyou.Text = "不要明細有り"
        '
        'rdoHituyou
        '
        Me.rdoHituyou.Checked = True
        Me.rdoHituyou.Location = New System.Drawing.Point(48, 14)
        Me.rdoHituyou.Name = "rdoHituyou"
        Me.rdoHituyou.Size = New System.Drawing.Size(96, 16)
        Me.rdoHituyou.TabIndex = 0
        Me.rdoHituyou.TabStop = True
        Me.rdoHituyou.Text = "不要明細無し"
        '
        'grpKeisiki
        '
        Me.grpKeisiki.Controls.Add(Me.rdoKotei)
        Me.grpKeisiki.Controls.Add(Me.rdoCsv)
        Me.grpKeisiki.Location = New System.Drawing.Point(24, 176)
        Me.grpKeisiki.Name = "grpKeisiki"
        Me.grpKeisiki.Size = New System.Drawing.Size(168, 64)
        Me.grpKeisiki.TabIndex = 5
        Me.grpKeisiki.TabStop = False
        '
        'rdoKotei
        '
        Me.rdoKotei.Checked = True
        Me.rdoKotei.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoKotei.Location = New System.Drawing.Point(48, 14)
        Me.rdoKotei.Name = "rdoKotei"
        Me.rdoKotei.Size = New System.Drawing.Size(64, 18)
        Me.rdoKotei.TabIndex = 0
        Me.rdoKotei.TabStop = True
        Me.rdoKotei.Text = "固定長"
        '
        'rdoCsv
        '
        Me.rdoCsv.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCsv.Location = New System.Drawing.Point(48, 38)
        Me.rdoCsv.Name = "rdoCsv"
        Me.rdoCsv.Size = New System.Drawing.Size(56, 18)
        Me.rdoCsv.TabIndex = 1
        Me.rdoCsv.Text = "CSV"
        '
        'grpJuchuShurui
        '
        Me.grpJuchuShurui.Controls.Add(Me.chkTel)
        Me.grpJuchuShurui.Controls.Add(Me.chkOnline)
        Me.grpJuchuShurui.Location = New System.Drawing.Point(24, 0)
        Me.grpJuchuShurui.Name = "grpJuchuShurui"
        Me.grpJuchuShurui.Size = New System.Drawing.Size(344, 64)
        Me.grpJuchuShurui.TabIndex = 3
        Me.grpJuchuShurui.TabStop = False
        '
        'chkTel
        '
        Me.chkTel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkTel.Location = New System.Drawing.Point(40, 38)
        Me.chkTel.Name = "chkTel"
        Me.chkTel.Size = New System.Drawing.Size(104, 18)
        Me.chkTel.TabIndex = 1
        Me.chkTel.Text = "電話受注"
        '
        'chkOnline
        '
        Me.chkOnline.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkOnline.Location = New System.Drawing.Point(40, 14)
        Me.chkOnline.Name = "chkOnline"
        Me.chkOnline.Size = New System.Drawing.Size(104, 18)
        Me.chkOnline.TabIndex = 0
        Me.chkOnline.Text = "オンライン受注"
        '
        'grpOutputJoken
        '
        Me.grpOutputJoken.Controls.Add(Me.cboKaiinSeikyo)
        Me.grpOutputJoken.Controls.Add(Me.lblJushinKARA)
        Me.grpOutputJoken.Controls.Add(Me.cboJushinTO)
        Me.grpOutputJoken.Controls.Add(Me.cboJushinFROM)
        Me.grpOutputJoken.Controls.Add(Me.cboNos)
        Me.grpOutputJoken.Controls.Add(Me.lblKaiinSeikyo)
        Me.grpOutputJoken.Controls.Add(Me.lblNos)
        Me.grpOutputJoken.Controls.Add(Me.lblJushinDT)
        Me.grpOutputJoken.Controls.Add(Me.lblNouDT)
        Me.grpOutputJoken.Controls.Add(Me.cboNouDt)
        Me.grpOutputJoken.Location = New System.Drawing.Point(24, 64)
        Me.grpOutputJoken.Name = "grpOutputJoken"
        Me.grpOutputJoken.Size = New System.Drawing.Size(344, 112)
        Me.grpOutputJoken.TabIndex = 4
        Me.grpOutputJoken.TabStop = False
        '
        'cboKaiinSeikyo
        '
        Me.cboKaiinSeikyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKaiinSeikyo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKaiinSeikyo.Location = New System.Drawing.Point(100, 16)
        Me.cboKaiinSeikyo.Name = "cboKaiinSeikyo"
        Me.cboKaiinSeikyo.Size = New System.Drawing.Size(224, 20)
        Me.cboKaiinSeikyo.Sorted = True
        Me.cboKaiinSeikyo.TabIndex = 0
        '
        'lblJushinKARA
        '
        Me.lblJushinKARA.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJushinKARA.Location = New System.Drawing.Point(204, 92)
        Me.lblJushinKARA.Name = "lblJushinKARA"
        Me.lblJushinKARA.Size = New System.Drawing.Size(15, 8)
        Me.lblJushinKARA.TabIndex = 15
        Me.lblJushinKARA.Text = "～"
        '
        'cboJushinTO
        '
        Me.cboJushinTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinTO.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinTO.Location = New System.Drawing.Point(220, 88)
        Me.cboJushinTO.Name = "cboJushinTO"
        Me.cboJushinTO.Size = New System.Drawing.Size(104, 20)
        Me.cboJushinTO.TabIndex = 4
        '
        'cboJushinFROM
        '
        Me.cboJushinFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJushinFROM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboJushinFROM.Location = New System.Drawing.Point(100, 88)
        Me.cboJushinFROM.Name = "cboJushinFROM"
        Me.cboJushinFROM.Size = New System.Drawing.Size(104, 20)
        Me.cboJushinFROM.Sorted = True
        Me.cboJushinFROM.TabIndex = 3
        '
        'cboNos
        '
        Me.cboNos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNos.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNos.Location = New System.Drawing.Point(100, 40)
        Me.cboNos.Name = "cboNos"
        Me.cboNos.Size = New System.Drawing.Size(224, 20)
        Me.cboNos.Sorted = True
        Me.cboNos.TabIndex = 1
        '
        'lblKaiinSeikyo
        '
        Me.lblKaiinSeikyo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaiinSeikyo.Location = New System.Drawing.Point(5, 16)
        Me.lblKaiinSeikyo.Name = "lblKaiinSeikyo"
        Me.lblKaiinSeikyo.Size = New System.Drawing.Size(72, 16)
        Me.lblKaiinSeikyo.TabIndex = 7
        Me.lblKaiinSeikyo.Text = "会員生協"
        '
        'lblNos
        '
        Me.lblNos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNos.Location = New System.Drawing.Point(5, 40)
        Me.lblNos.Name = "lblNos"
        Me.lblNos.Size = New System.Drawing.Size(64, 16)
        Me.lblNos.TabIndex = 9
        Me.lblNos.Text = "納入先"
        '
        'lblJushinDT
        '
        Me.lblJushinDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJushinDT.Location = New System.Drawing.Point(5, 88)
        Me.lblJushinDT.Name = "lblJushinDT"
        Me.lblJushinDT.Size = New System.Drawing.Size(95, 16)
        Me.lblJushinDT.TabIndex = 13
        Me.lblJushinDT.Text = "受信日(入力日)"
        '
        'lblNouDT
        '
        Me.lblNouDT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNouDT.Location = New System.Drawing.Point(5, 64)
        Me.lblNouDT.Name = "lblNouDT"
        Me.lblNouDT.Size = New System.Drawing.Size(72, 16)
        Me.lblNouDT.TabIndex = 11
        Me.lblNouDT.Text = "指定納品日"
        '
        'cboNouDt
        '
        Me.cboNouDt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouDt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboNouDt.Location = New System.Drawing.Point(100, 64)
        Me.cboNouDt.Name = "cboNouDt"
        Me.cboNouDt.Size = New System.Drawing.Size(104, 20)
        Me.cboNouDt.Sorted = True
        Me.cboNouDt.TabIndex = 2
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(296, 248)
        Me.lnkpath.Name = "lnkpath"
        Me.lnkpath.Size = New System.Drawing.Size(40, 16)
        Me.lnkpath.TabIndex = 8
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
        Me.txtpath.Location = New System.Drawing.Point(120, 248)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(170, 19)
        Me.txtpath.TabIndex = 7
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(50, 248)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(54, 24)
        Me.lblpath.TabIndex = 20
        Me.lblpath.Text = "保存先"
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
        Me.btnSubmit.Location = New System.Drawing.Point(136, 272)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
        Me.btnSubmit.TabIndex = 9
        Me.btnSubmit.Text = "連携データ作成"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITA073
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITA073"
        Me.Text = "ClsITI073"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpShuturyoku.ResumeLayout(False)
        Me.grpKeisiki.ResumeLayout(False)
        Me.grpJuchuShurui.ResumeLayout(False)
        Me.grpOutputJoken.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

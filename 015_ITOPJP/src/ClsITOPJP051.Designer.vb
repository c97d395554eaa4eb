Partial Class ClsITOPJP051
    Inherits ITZP.ClsITZ013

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
    Friend WithEvents CboSkyDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblSkyDT As System.Windows.Forms.Label
    Friend WithEvents grpJouken As System.Windows.Forms.GroupBox
    Friend WithEvents rdoMikakutei As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKakuteizumi As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBoth As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboTnhFrom As System.Windows.Forms.ComboBox
    Friend WithEvents CboTnhTo As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' リソースのクリ－ンアップを行うのために オーバ－ライドされました
    ''' </summary>
    ''' <param name="disposing">通常の破棄処理を行う場合にはTrue、ガベ－ジコレクタにより終結処理が呼ばれた場合にはFalse</param>
    ''' <remarks>このメソッドを直接変更してはいけません</remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPJP051))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.CboTnhTo = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CboTnhFrom = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpJouken = New System.Windows.Forms.GroupBox
        Me.rdoBoth = New System.Windows.Forms.RadioButton
        Me.rdoMikakutei = New System.Windows.Forms.RadioButton
        Me.rdoKakuteizumi = New System.Windows.Forms.RadioButton
        Me.grpFormat = New System.Windows.Forms.GroupBox
        Me.rdoFixed = New System.Windows.Forms.RadioButton
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.lnkpath = New System.Windows.Forms.LinkLabel
        Me.txtpath = New ITYP.ClsITY011
        Me.lblpath = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.lblSkyDT = New System.Windows.Forms.Label
        Me.CboSkyDT = New System.Windows.Forms.ComboBox
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctl_Gamen.SuspendLayout()
        Me.grpJouken.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.CboTnhTo)
        Me.ctl_Gamen.Controls.Add(Me.Label2)
        Me.ctl_Gamen.Controls.Add(Me.CboTnhFrom)
        Me.ctl_Gamen.Controls.Add(Me.Label1)
        Me.ctl_Gamen.Controls.Add(Me.grpJouken)
        Me.ctl_Gamen.Controls.Add(Me.grpFormat)
        Me.ctl_Gamen.Controls.Add(Me.lnkpath)
        Me.ctl_Gamen.Controls.Add(Me.txtpath)
        Me.ctl_Gamen.Controls.Add(Me.lblpath)
        Me.ctl_Gamen.Controls.Add(Me.btnSubmit)
        Me.ctl_Gamen.Controls.Add(Me.lblSkyDT)
        Me.ctl_Gamen.Controls.Add(Me.CboSkyDT)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 56)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 368)
        Me.ctl_Gamen.TabIndex = 7
        '
        'CboTnhTo
        '
        Me.CboTnhTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTnhTo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboTnhTo.Location = New System.Drawing.Point(256, 56)
        Me.CboTnhTo.Name = "CboTnhTo"
        Me.CboTnhTo.Size = New System.Drawing.Size(112, 23)
        Me.CboTnhTo.TabIndex = 109
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(232, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 24)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboTnhFrom
        '
        Me.CboTnhFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTnhFrom.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboTnhFrom.Location = New System.Drawing.Point(120, 56)
        Me.CboTnhFrom.Name = "CboTnhFrom"
        Me.CboTnhFrom.Size = New System.Drawing.Size(112, 23)
        Me.CboTnhFrom.TabIndex = 107
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 24)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "実納品日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpJouken
        '
        Me.grpJouken.Controls.Add(Me.rdoBoth)
        Me.grpJouken.Controls.Add(Me.rdoMikakutei)
        Me.grpJouken.Controls.Add(Me.rdoKakuteizumi)
        Me.grpJouken.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpJouken.Location = New System.Drawing.Point(104, 176)
        Me.grpJouken.Name = "grpJouken"
        Me.grpJouken.Size = New System.Drawing.Size(200, 88)
        Me.grpJouken.TabIndex = 105
        Me.grpJouken.TabStop = False
        Me.grpJouken.Text = "条件"
        '
        'rdoBoth
        '
        Me.rdoBoth.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoBoth.Location = New System.Drawing.Point(40, 64)
        Me.rdoBoth.Name = "rdoBoth"
        Me.rdoBoth.Size = New System.Drawing.Size(144, 18)
        Me.rdoBoth.TabIndex = 2
        Me.rdoBoth.Text = "両方"
        '
        'rdoMikakutei
        '
        Me.rdoMikakutei.Checked = True
        Me.rdoMikakutei.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMikakutei.Location = New System.Drawing.Point(40, 16)
        Me.rdoMikakutei.Name = "rdoMikakutei"
        Me.rdoMikakutei.Size = New System.Drawing.Size(144, 18)
        Me.rdoMikakutei.TabIndex = 1
        Me.rdoMikakutei.TabStop = True
        Me.rdoMikakutei.Text = "未確定請求データ"
        '
        'rdoKakuteizumi
        '
        Me.rdoKakuteizumi.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoKakuteizumi.Location = New System.Drawing.Point(40, 40)
        Me.rdoKakuteizumi.Name = "rdoKakuteizumi"
        Me.rdoKakuteizumi.Size = New System.Drawing.Size(144, 18)
        Me.rdoKakuteizumi.TabIndex = 0
        Me.rdoKakuteizumi.Text = "確定済請求データ"
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.rdoFixed)
        Me.grpFormat.Controls.Add(Me.rdoCSV)
        Me.grpFormat.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpFormat.Location = New System.Drawing.Point(104, 96)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(200, 72)
        Me.grpFormat.TabIndex = 7
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "出力形式"
        '
        'rdoFixed
        '
        Me.rdoFixed.Checked = True
        Me.rdoFixed.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFixed.Location = New System.Drawing.Point(40, 16)
        Me.rdoFixed.Name = "rdoFixed"
        Me.rdoFixed.Size = New System.Drawing.Size(120, 24)
        Me.rdoFixed.TabIndex = 2
        Me.rdoFixed.TabStop = True
        Me.rdoFixed.Text = "固定長形式"
        '
        'rdoCSV
        '
        Me.rdoCSV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCSV.Location = New System.Drawing.Point(40, 40)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(96, 24)
        Me.rdoCSV.TabIndex = 0
        Me.rdoCSV.TabStop = True
        Me.rdoCSV.Text = "ＣＳＶ形式"
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(328, 272)
        Me.lnkpath.Name = "lnkpath"
        Me.lnkpath.Size = New System.Drawing.Size(40, 24)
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
        Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpath.HankakuOnly = False
        Me.txtpath.HighlightText = True
        Me.txtpath.Location = New System.Drawing.Point(96, 272)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(216, 22)
        Me.txtpath.TabIndex = 8
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(24, 272)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(64, 24)
        Me.lblpath.TabIndex = 100
        Me.lblpath.Text = "保存先"
        Me.lblpath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
        Me.btnSubmit.Location = New System.Drawing.Point(136, 312)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(130, 40)
        Me.btnSubmit.TabIndex = 10
        Me.btnSubmit.Text = "外部データ作成"
        '
        'lblSkyDT
        '
        Me.lblSkyDT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSkyDT.Location = New System.Drawing.Point(24, 24)
        Me.lblSkyDT.Name = "lblSkyDT"
        Me.lblSkyDT.Size = New System.Drawing.Size(88, 24)
        Me.lblSkyDT.TabIndex = 103
        Me.lblSkyDT.Text = "請求年月度"
        Me.lblSkyDT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CboSkyDT
        '
        Me.CboSkyDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSkyDT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboSkyDT.Location = New System.Drawing.Point(120, 24)
        Me.CboSkyDT.Name = "CboSkyDT"
        Me.CboSkyDT.Size = New System.Drawing.Size(128, 23)
        Me.CboSkyDT.TabIndex = 1
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITOPJP051
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 424)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITOPJP051"
        Me.Text = "ClsITOPJP051"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpJouken.ResumeLayout(False)
        Me.grpFormat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

Partial Class ClsITE021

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

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Friend WithEvents cbo_KEY1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_KEY1 As System.Windows.Forms.Label
    Friend WithEvents cbo_KEY2 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_KEY2 As System.Windows.Forms.Label
    Protected WithEvents ctlDataPanel As System.Windows.Forms.Panel

    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_TAN_NM As System.Windows.Forms.Label
    Friend WithEvents lbl_FAX As System.Windows.Forms.Label
    Friend WithEvents txt_MSE_NM As ITYP.ClsITY011
    Friend WithEvents txt_FAX As ITYP.ClsITY011
    Friend WithEvents lbl_TEL As System.Windows.Forms.Label
    Friend WithEvents txt_TEL As ITYP.ClsITY011
    Friend WithEvents lbl_ADD As System.Windows.Forms.Label
    Friend WithEvents txt_PST_CD As ITYP.ClsITY011
    Friend WithEvents lbl_PST_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_MSE_KANA As System.Windows.Forms.Label
    Friend WithEvents txt_MSE_KANA As ITYP.ClsITY011
    Friend WithEvents txt_TAN_NM As ITYP.ClsITY011
    Friend WithEvents txt_ADD As ITYP.ClsITY011
    Friend WithEvents lbl_MSE_NM As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE021))
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.cbo_KEY2 = New System.Windows.Forms.ComboBox
        Me.lbl_KEY2 = New System.Windows.Forms.Label
        Me.cbo_KEY1 = New System.Windows.Forms.ComboBox
        Me.lbl_KEY1 = New System.Windows.Forms.Label
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.txt_TAN_NM = New ITYP.ClsITY011
        Me.txt_UPD_DT = New ITYP.ClsITY011
        Me.txt_ADD_DT = New ITYP.ClsITY011
        Me.lbl_UPD_DT = New System.Windows.Forms.Label
        Me.lbl_ADD_DT = New System.Windows.Forms.Label
        Me.lbl_TAN_NM = New System.Windows.Forms.Label
        Me.lbl_FAX = New System.Windows.Forms.Label
        Me.txt_MSE_NM = New ITYP.ClsITY011
        Me.lbl_MSE_NM = New System.Windows.Forms.Label
        Me.txt_FAX = New ITYP.ClsITY011
        Me.lbl_TEL = New System.Windows.Forms.Label
        Me.txt_TEL = New ITYP.ClsITY011
        Me.txt_ADD = New ITYP.ClsITY011
        Me.lbl_ADD = New System.Windows.Forms.Label
        Me.txt_PST_CD = New ITYP.ClsITY011
        Me.lbl_PST_CD = New System.Windows.Forms.Label
        Me.lbl_MSE_KANA = New System.Windows.Forms.Label
        Me.txt_MSE_KANA = New ITYP.ClsITY011
        Me.ctlKeyPanel.SuspendLayout()
        Me.ctlDataPanel.SuspendLayout()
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
        'ctlKeyPanel
        '
        Me.ctlKeyPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlKeyPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlKeyPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_KEY2, Me.lbl_KEY2, Me.cbo_KEY1, Me.lbl_KEY1})
        Me.ctlKeyPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlKeyPanel.Name = "ctlKeyPanel"
        Me.ctlKeyPanel.Size = New System.Drawing.Size(394, 74)
        Me.ctlKeyPanel.TabIndex = 2
        '
        'cbo_KEY2
        '
        Me.cbo_KEY2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_KEY2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_KEY2.Location = New System.Drawing.Point(120, 40)
        Me.cbo_KEY2.MaxDropDownItems = 20
        Me.cbo_KEY2.MaxLength = 10
        Me.cbo_KEY2.Name = "cbo_KEY2"
        Me.cbo_KEY2.Size = New System.Drawing.Size(264, 23)
        Me.cbo_KEY2.TabIndex = 2
        Me.cbo_KEY2.Text = "ComboBox2"
        '
        'lbl_KEY2
        '
        Me.lbl_KEY2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY2.Location = New System.Drawing.Point(8, 40)
        Me.lbl_KEY2.Name = "lbl_KEY2"
        Me.lbl_KEY2.Size = New System.Drawing.Size(112, 24)
        Me.lbl_KEY2.TabIndex = 27
        Me.lbl_KEY2.Text = "キー２"
        '
        'cbo_KEY1
        '
        Me.cbo_KEY1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_KEY1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_KEY1.Location = New System.Drawing.Point(120, 8)
        Me.cbo_KEY1.MaxDropDownItems = 20
        Me.cbo_KEY1.MaxLength = 10
        Me.cbo_KEY1.Name = "cbo_KEY1"
        Me.cbo_KEY1.Size = New System.Drawing.Size(264, 23)
        Me.cbo_KEY1.TabIndex = 1
        Me.cbo_KEY1.Text = "ComboBox1"
        '
        'lbl_KEY1
        '
        Me.lbl_KEY1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KEY1.Location = New System.Drawing.Point(8, 8)
        Me.lbl_KEY1.Name = "lbl_KEY1"
        Me.lbl_KEY1.Size = New System.Drawing.Size(112, 24)
        Me.lbl_KEY1.TabIndex = 0
        Me.lbl_KEY1.Text = "キー１"
        '
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.txt_TAN_NM, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.lbl_TAN_NM, Me.lbl_FAX, Me.txt_MSE_NM, Me.lbl_MSE_NM, Me.txt_FAX, Me.lbl_TEL, Me.txt_TEL, Me.txt_ADD, Me.lbl_ADD, Me.txt_PST_CD, Me.lbl_PST_CD, Me.lbl_MSE_KANA, Me.txt_MSE_KANA})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 127)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 448)
        Me.ctlDataPanel.TabIndex = 3
        '
        'txt_TAN_NM
        '
        Me.txt_TAN_NM.AllowLower = False
        Me.txt_TAN_NM.AllowNumber = False
        Me.txt_TAN_NM.AllowUpper = False
        Me.txt_TAN_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TAN_NM.HankakuOnly = False
        Me.txt_TAN_NM.HighlightText = True
        Me.txt_TAN_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_TAN_NM.Location = New System.Drawing.Point(120, 248)
        Me.txt_TAN_NM.MaxLength = 20
        Me.txt_TAN_NM.Name = "txt_TAN_NM"
        Me.txt_TAN_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_TAN_NM.TabIndex = 9
        Me.txt_TAN_NM.Text = "名前長々長々長々太郎"
        Me.txt_TAN_NM.ZenkakuOnly = False
        '
        'txt_UPD_DT
        '
        Me.txt_UPD_DT.AllowLower = False
        Me.txt_UPD_DT.AllowNumber = False
        Me.txt_UPD_DT.AllowUpper = False
        Me.txt_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_UPD_DT.HankakuOnly = False
        Me.txt_UPD_DT.HighlightText = True
        Me.txt_UPD_DT.Location = New System.Drawing.Point(160, 328)
        Me.txt_UPD_DT.MaxLength = 30
        Me.txt_UPD_DT.Name = "txt_UPD_DT"
        Me.txt_UPD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_UPD_DT.TabIndex = 11
        Me.txt_UPD_DT.Text = "yyyy:mm:dd hh:mm"
        Me.txt_UPD_DT.ZenkakuOnly = False
        '
        'txt_ADD_DT
        '
        Me.txt_ADD_DT.AllowLower = False
        Me.txt_ADD_DT.AllowNumber = False
        Me.txt_ADD_DT.AllowUpper = False
        Me.txt_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ADD_DT.HankakuOnly = False
        Me.txt_ADD_DT.HighlightText = True
        Me.txt_ADD_DT.Location = New System.Drawing.Point(160, 296)
        Me.txt_ADD_DT.MaxLength = 30
        Me.txt_ADD_DT.Name = "txt_ADD_DT"
        Me.txt_ADD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_ADD_DT.TabIndex = 10
        Me.txt_ADD_DT.Text = "yyyy:mm:dd hh:mm"
        Me.txt_ADD_DT.ZenkakuOnly = False
        '
        'lbl_UPD_DT
        '
        Me.lbl_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_UPD_DT.Location = New System.Drawing.Point(64, 328)
        Me.lbl_UPD_DT.Name = "lbl_UPD_DT"
        Me.lbl_UPD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_UPD_DT.TabIndex = 23
        Me.lbl_UPD_DT.Text = "更新日時"
        '
        'lbl_ADD_DT
        '
        Me.lbl_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD_DT.Location = New System.Drawing.Point(64, 296)
        Me.lbl_ADD_DT.Name = "lbl_ADD_DT"
        Me.lbl_ADD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD_DT.TabIndex = 22
        Me.lbl_ADD_DT.Text = "登録日時"
        '
        'lbl_TAN_NM
        '
        Me.lbl_TAN_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TAN_NM.Location = New System.Drawing.Point(8, 248)
        Me.lbl_TAN_NM.Name = "lbl_TAN_NM"
        Me.lbl_TAN_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_TAN_NM.TabIndex = 20
        Me.lbl_TAN_NM.Text = "担当者名"
        '
        'lbl_FAX
        '
        Me.lbl_FAX.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_FAX.Location = New System.Drawing.Point(8, 216)
        Me.lbl_FAX.Name = "lbl_FAX"
        Me.lbl_FAX.Size = New System.Drawing.Size(96, 24)
        Me.lbl_FAX.TabIndex = 19
        Me.lbl_FAX.Text = "FAX番号"
        '
        'txt_MSE_NM
        '
        Me.txt_MSE_NM.AllowLower = False
        Me.txt_MSE_NM.AllowNumber = False
        Me.txt_MSE_NM.AllowUpper = False
        Me.txt_MSE_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_MSE_NM.HankakuOnly = False
        Me.txt_MSE_NM.HighlightText = True
        Me.txt_MSE_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_MSE_NM.Location = New System.Drawing.Point(120, 16)
        Me.txt_MSE_NM.MaxLength = 20
        Me.txt_MSE_NM.Name = "txt_MSE_NM"
        Me.txt_MSE_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_MSE_NM.TabIndex = 3
        Me.txt_MSE_NM.Text = "名前長々々々々々々店"
        Me.txt_MSE_NM.ZenkakuOnly = False
        '
        'lbl_MSE_NM
        '
        Me.lbl_MSE_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MSE_NM.Location = New System.Drawing.Point(8, 16)
        Me.lbl_MSE_NM.Name = "lbl_MSE_NM"
        Me.lbl_MSE_NM.Size = New System.Drawing.Size(104, 24)
        Me.lbl_MSE_NM.TabIndex = 15
        Me.lbl_MSE_NM.Text = "名称"
        '
        'txt_FAX
        '
        Me.txt_FAX.AllowLower = False
        Me.txt_FAX.AllowNumber = False
        Me.txt_FAX.AllowUpper = False
        Me.txt_FAX.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_FAX.HankakuOnly = True
        Me.txt_FAX.HighlightText = True
        Me.txt_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt_FAX.Location = New System.Drawing.Point(120, 216)
        Me.txt_FAX.MaxLength = 20
        Me.txt_FAX.Name = "txt_FAX"
        Me.txt_FAX.Size = New System.Drawing.Size(176, 22)
        Me.txt_FAX.TabIndex = 8
        Me.txt_FAX.Text = "12345678901234567890"
        Me.txt_FAX.ZenkakuOnly = False
        '
        'lbl_TEL
        '
        Me.lbl_TEL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TEL.Location = New System.Drawing.Point(8, 184)
        Me.lbl_TEL.Name = "lbl_TEL"
        Me.lbl_TEL.Size = New System.Drawing.Size(96, 24)
        Me.lbl_TEL.TabIndex = 10
        Me.lbl_TEL.Text = "電話番号"
        '
        'txt_TEL
        '
        Me.txt_TEL.AllowLower = False
        Me.txt_TEL.AllowNumber = False
        Me.txt_TEL.AllowUpper = False
        Me.txt_TEL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TEL.HankakuOnly = True
        Me.txt_TEL.HighlightText = True
        Me.txt_TEL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt_TEL.Location = New System.Drawing.Point(120, 184)
        Me.txt_TEL.MaxLength = 20
        Me.txt_TEL.Name = "txt_TEL"
        Me.txt_TEL.Size = New System.Drawing.Size(176, 22)
        Me.txt_TEL.TabIndex = 7
        Me.txt_TEL.Text = "12345678901234567890"
        Me.txt_TEL.ZenkakuOnly = False
        '
        'txt_ADD
        '
        Me.txt_ADD.AllowLower = False
        Me.txt_ADD.AllowNumber = False
        Me.txt_ADD.AllowUpper = False
        Me.txt_ADD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ADD.HankakuOnly = False
        Me.txt_ADD.HighlightText = True
        Me.txt_ADD.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_ADD.Location = New System.Drawing.Point(120, 120)
        Me.txt_ADD.MaxLength = 80
        Me.txt_ADD.Multiline = True
        Me.txt_ADD.Name = "txt_ADD"
        Me.txt_ADD.Size = New System.Drawing.Size(264, 54)
        Me.txt_ADD.TabIndex = 6
        Me.txt_ADD.Text = "住所長々長々長々二十長々長々長々長々四十長々長々長々長々六十長々長々長々長々八十"
        Me.txt_ADD.ZenkakuOnly = False
        '
        'lbl_ADD
        '
        Me.lbl_ADD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD.Location = New System.Drawing.Point(8, 120)
        Me.lbl_ADD.Name = "lbl_ADD"
        Me.lbl_ADD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD.TabIndex = 6
        Me.lbl_ADD.Text = "住所"
        '
        'txt_PST_CD
        '
        Me.txt_PST_CD.AllowLower = False
        Me.txt_PST_CD.AllowNumber = False
        Me.txt_PST_CD.AllowUpper = False
        Me.txt_PST_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_PST_CD.HankakuOnly = True
        Me.txt_PST_CD.HighlightText = True
        Me.txt_PST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt_PST_CD.Location = New System.Drawing.Point(120, 88)
        Me.txt_PST_CD.MaxLength = 10
        Me.txt_PST_CD.Name = "txt_PST_CD"
        Me.txt_PST_CD.Size = New System.Drawing.Size(88, 22)
        Me.txt_PST_CD.TabIndex = 5
        Me.txt_PST_CD.Text = "1234567890"
        Me.txt_PST_CD.ZenkakuOnly = False
        '
        'lbl_PST_CD
        '
        Me.lbl_PST_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PST_CD.Location = New System.Drawing.Point(8, 88)
        Me.lbl_PST_CD.Name = "lbl_PST_CD"
        Me.lbl_PST_CD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_PST_CD.TabIndex = 4
        Me.lbl_PST_CD.Text = "郵便番号"
        '
        'lbl_MSE_KANA
        '
        Me.lbl_MSE_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MSE_KANA.Location = New System.Drawing.Point(8, 48)
        Me.lbl_MSE_KANA.Name = "lbl_MSE_KANA"
        Me.lbl_MSE_KANA.Size = New System.Drawing.Size(104, 24)
        Me.lbl_MSE_KANA.TabIndex = 3
        Me.lbl_MSE_KANA.Text = "半角ｶﾅ名称"
        '
        'txt_MSE_KANA
        '
        Me.txt_MSE_KANA.AllowLower = False
        Me.txt_MSE_KANA.AllowNumber = False
        Me.txt_MSE_KANA.AllowUpper = False
        Me.txt_MSE_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_MSE_KANA.HankakuOnly = True
        Me.txt_MSE_KANA.HighlightText = True
        Me.txt_MSE_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_MSE_KANA.Location = New System.Drawing.Point(120, 48)
        Me.txt_MSE_KANA.MaxLength = 20
        Me.txt_MSE_KANA.Name = "txt_MSE_KANA"
        Me.txt_MSE_KANA.Size = New System.Drawing.Size(176, 22)
        Me.txt_MSE_KANA.TabIndex = 4
        Me.txt_MSE_KANA.Text = "ﾅﾏｴﾅｶﾞﾅｶﾞﾅｶﾞﾅｶﾞｰｰｲﾐｾ"
        Me.txt_MSE_KANA.ZenkakuOnly = False
        '
        'ClsITE021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlDataPanel, Me.ctlKeyPanel, Me.ctlToolBar})
        Me.Name = "ClsITE021"
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

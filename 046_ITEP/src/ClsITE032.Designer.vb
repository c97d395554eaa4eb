Partial Class ClsITE032
    Inherits ITZP.ClsITZ012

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents lbl_BST As System.Windows.Forms.Label
    Friend WithEvents cbo_BST_CD As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_SYA_CD As System.Windows.Forms.Label
    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents lbl_BST_NM As System.Windows.Forms.Label
    Friend WithEvents txt_BST_NM As ITYP.ClsITY011
    Friend WithEvents txt_BST_KANA As ITYP.ClsITY011
    Friend WithEvents lbl_BST_KANA As System.Windows.Forms.Label
    Friend WithEvents lbl_SYA As System.Windows.Forms.Label
    Friend WithEvents txt_TAN_NM As ITYP.ClsITY011
    Friend WithEvents lbl_TAN_NM As System.Windows.Forms.Label
    Friend WithEvents lbl_FAX As System.Windows.Forms.Label
    Friend WithEvents txt_FAX As ITYP.ClsITY011
    Friend WithEvents lbl_TEL As System.Windows.Forms.Label
    Friend WithEvents txt_TEL As ITYP.ClsITY011
    Friend WithEvents txt_ADD As ITYP.ClsITY011
    Friend WithEvents lbl_ADD As System.Windows.Forms.Label
    Friend WithEvents txt_PST_CD As ITYP.ClsITY011
    Friend WithEvents lbl_PST_CD As System.Windows.Forms.Label
    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_DATA_KBN As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE032))
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.lbl_SYA_CD = New System.Windows.Forms.Label
        Me.cbo_BST_CD = New System.Windows.Forms.ComboBox
        Me.lbl_BST = New System.Windows.Forms.Label
        Me.lbl_SYA = New System.Windows.Forms.Label
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.lbl_DATA_KBN = New System.Windows.Forms.Label
        Me.txt_UPD_DT = New ITYP.ClsITY011
        Me.txt_ADD_DT = New ITYP.ClsITY011
        Me.lbl_UPD_DT = New System.Windows.Forms.Label
        Me.lbl_ADD_DT = New System.Windows.Forms.Label
        Me.txt_TAN_NM = New ITYP.ClsITY011
        Me.lbl_TAN_NM = New System.Windows.Forms.Label
        Me.lbl_FAX = New System.Windows.Forms.Label
        Me.txt_FAX = New ITYP.ClsITY011
        Me.lbl_TEL = New System.Windows.Forms.Label
        Me.txt_TEL = New ITYP.ClsITY011
        Me.txt_ADD = New ITYP.ClsITY011
        Me.lbl_ADD = New System.Windows.Forms.Label
        Me.txt_PST_CD = New ITYP.ClsITY011
        Me.lbl_PST_CD = New System.Windows.Forms.Label
        Me.txt_BST_KANA = New ITYP.ClsITY011
        Me.lbl_BST_KANA = New System.Windows.Forms.Label
        Me.txt_BST_NM = New ITYP.ClsITY011
        Me.lbl_BST_NM = New System.Windows.Forms.Label
        Me.ctlKeyPanel.SuspendLayout()
        Me.ctlDataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlKeyPanel
        '
        Me.ctlKeyPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlKeyPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlKeyPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_SYA_CD, Me.cbo_BST_CD, Me.lbl_BST, Me.lbl_SYA})
        Me.ctlKeyPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlKeyPanel.Name = "ctlKeyPanel"
        Me.ctlKeyPanel.Size = New System.Drawing.Size(396, 74)
        Me.ctlKeyPanel.TabIndex = 2
        '
        'lbl_SYA_CD
        '
        Me.lbl_SYA_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SYA_CD.Location = New System.Drawing.Point(144, 8)
        Me.lbl_SYA_CD.Name = "lbl_SYA_CD"
        Me.lbl_SYA_CD.Size = New System.Drawing.Size(240, 24)
        Me.lbl_SYA_CD.TabIndex = 3
        Me.lbl_SYA_CD.Text = "XXXXXXXXXXXXX"
        '
        'cbo_BST_CD
        '
        Me.cbo_BST_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_BST_CD.Location = New System.Drawing.Point(144, 40)
        Me.cbo_BST_CD.MaxDropDownItems = 20
        Me.cbo_BST_CD.MaxLength = 2
        Me.cbo_BST_CD.Name = "cbo_BST_CD"
        Me.cbo_BST_CD.Size = New System.Drawing.Size(240, 23)
        Me.cbo_BST_CD.TabIndex = 0
        Me.cbo_BST_CD.Text = "XX："
        '
        'lbl_BST
        '
        Me.lbl_BST.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BST.Location = New System.Drawing.Point(8, 40)
        Me.lbl_BST.Name = "lbl_BST"
        Me.lbl_BST.Size = New System.Drawing.Size(112, 24)
        Me.lbl_BST.TabIndex = 1
        Me.lbl_BST.Text = "部支所区分"
        '
        'lbl_SYA
        '
        Me.lbl_SYA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SYA.Location = New System.Drawing.Point(8, 8)
        Me.lbl_SYA.Name = "lbl_SYA"
        Me.lbl_SYA.Size = New System.Drawing.Size(144, 24)
        Me.lbl_SYA.TabIndex = 0
        Me.lbl_SYA.Text = "発注帳合企業コード"
        '
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_DATA_KBN, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.txt_TAN_NM, Me.lbl_TAN_NM, Me.lbl_FAX, Me.txt_FAX, Me.lbl_TEL, Me.txt_TEL, Me.txt_ADD, Me.lbl_ADD, Me.txt_PST_CD, Me.lbl_PST_CD, Me.txt_BST_KANA, Me.lbl_BST_KANA, Me.txt_BST_NM, Me.lbl_BST_NM})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 127)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 448)
        Me.ctlDataPanel.TabIndex = 3
        '
        'lbl_DATA_KBN
        '
        Me.lbl_DATA_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_KBN.Location = New System.Drawing.Point(8, 24)
        Me.lbl_DATA_KBN.Name = "lbl_DATA_KBN"
        Me.lbl_DATA_KBN.Size = New System.Drawing.Size(152, 24)
        Me.lbl_DATA_KBN.TabIndex = 37
        Me.lbl_DATA_KBN.Text = "【部支所マスタ情報】"
        '
        'txt_UPD_DT
        '
        Me.txt_UPD_DT.AllowLower = False
        Me.txt_UPD_DT.AllowNumber = False
        Me.txt_UPD_DT.AllowUpper = False
        Me.txt_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_UPD_DT.HankakuOnly = False
        Me.txt_UPD_DT.HighlightText = True
        Me.txt_UPD_DT.Location = New System.Drawing.Point(160, 376)
        Me.txt_UPD_DT.MaxLength = 30
        Me.txt_UPD_DT.Name = "txt_UPD_DT"
        Me.txt_UPD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_UPD_DT.TabIndex = 9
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
        Me.txt_ADD_DT.Location = New System.Drawing.Point(160, 344)
        Me.txt_ADD_DT.MaxLength = 30
        Me.txt_ADD_DT.Name = "txt_ADD_DT"
        Me.txt_ADD_DT.Size = New System.Drawing.Size(176, 22)
        Me.txt_ADD_DT.TabIndex = 8
        Me.txt_ADD_DT.Text = "yyyy:mm:dd hh:mm"
        Me.txt_ADD_DT.ZenkakuOnly = False
        '
        'lbl_UPD_DT
        '
        Me.lbl_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_UPD_DT.Location = New System.Drawing.Point(64, 376)
        Me.lbl_UPD_DT.Name = "lbl_UPD_DT"
        Me.lbl_UPD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_UPD_DT.TabIndex = 34
        Me.lbl_UPD_DT.Text = "更新日時"
        '
        'lbl_ADD_DT
        '
        Me.lbl_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD_DT.Location = New System.Drawing.Point(64, 344)
        Me.lbl_ADD_DT.Name = "lbl_ADD_DT"
        Me.lbl_ADD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD_DT.TabIndex = 33
        Me.lbl_ADD_DT.Text = "登録日時"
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
        Me.txt_TAN_NM.Location = New System.Drawing.Point(144, 296)
        Me.txt_TAN_NM.MaxLength = 20
        Me.txt_TAN_NM.Name = "txt_TAN_NM"
        Me.txt_TAN_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_TAN_NM.TabIndex = 7
        Me.txt_TAN_NM.Text = "名前長々長々長々太郎"
        Me.txt_TAN_NM.ZenkakuOnly = False
        '
        'lbl_TAN_NM
        '
        Me.lbl_TAN_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TAN_NM.Location = New System.Drawing.Point(8, 296)
        Me.lbl_TAN_NM.Name = "lbl_TAN_NM"
        Me.lbl_TAN_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_TAN_NM.TabIndex = 30
        Me.lbl_TAN_NM.Text = "担当者名"
        '
        'lbl_FAX
        '
        Me.lbl_FAX.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_FAX.Location = New System.Drawing.Point(8, 264)
        Me.lbl_FAX.Name = "lbl_FAX"
        Me.lbl_FAX.Size = New System.Drawing.Size(96, 24)
        Me.lbl_FAX.TabIndex = 29
        Me.lbl_FAX.Text = "FAX番号"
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
        Me.txt_FAX.Location = New System.Drawing.Point(144, 264)
        Me.txt_FAX.MaxLength = 20
        Me.txt_FAX.Name = "txt_FAX"
        Me.txt_FAX.Size = New System.Drawing.Size(176, 22)
        Me.txt_FAX.TabIndex = 6
        Me.txt_FAX.Text = "12345678901234567890"
        Me.txt_FAX.ZenkakuOnly = False
        '
        'lbl_TEL
        '
        Me.lbl_TEL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TEL.Location = New System.Drawing.Point(8, 232)
        Me.lbl_TEL.Name = "lbl_TEL"
        Me.lbl_TEL.Size = New System.Drawing.Size(96, 24)
        Me.lbl_TEL.TabIndex = 28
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
        Me.txt_TEL.Location = New System.Drawing.Point(144, 232)
        Me.txt_TEL.MaxLength = 20
        Me.txt_TEL.Name = "txt_TEL"
        Me.txt_TEL.Size = New System.Drawing.Size(176, 22)
        Me.txt_TEL.TabIndex = 5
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
        Me.txt_ADD.Location = New System.Drawing.Point(144, 168)
        Me.txt_ADD.MaxLength = 80
        Me.txt_ADD.Multiline = True
        Me.txt_ADD.Name = "txt_ADD"
        Me.txt_ADD.Size = New System.Drawing.Size(240, 54)
        Me.txt_ADD.TabIndex = 4
        Me.txt_ADD.Text = "東京都見本区見本町9999-999-99"
        Me.txt_ADD.ZenkakuOnly = False
        '
        'lbl_ADD
        '
        Me.lbl_ADD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD.Location = New System.Drawing.Point(10, 168)
        Me.lbl_ADD.Name = "lbl_ADD"
        Me.lbl_ADD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD.TabIndex = 23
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
        Me.txt_PST_CD.Location = New System.Drawing.Point(144, 136)
        Me.txt_PST_CD.MaxLength = 10
        Me.txt_PST_CD.Name = "txt_PST_CD"
        Me.txt_PST_CD.Size = New System.Drawing.Size(88, 22)
        Me.txt_PST_CD.TabIndex = 3
        Me.txt_PST_CD.Text = "05915-0015"
        Me.txt_PST_CD.ZenkakuOnly = False
        '
        'lbl_PST_CD
        '
        Me.lbl_PST_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PST_CD.Location = New System.Drawing.Point(8, 136)
        Me.lbl_PST_CD.Name = "lbl_PST_CD"
        Me.lbl_PST_CD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_PST_CD.TabIndex = 21
        Me.lbl_PST_CD.Text = "郵便番号"
        '
        'txt_BST_KANA
        '
        Me.txt_BST_KANA.AllowLower = False
        Me.txt_BST_KANA.AllowNumber = False
        Me.txt_BST_KANA.AllowUpper = False
        Me.txt_BST_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_BST_KANA.HankakuOnly = True
        Me.txt_BST_KANA.HighlightText = True
        Me.txt_BST_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_BST_KANA.Location = New System.Drawing.Point(144, 96)
        Me.txt_BST_KANA.MaxLength = 18
        Me.txt_BST_KANA.Name = "txt_BST_KANA"
        Me.txt_BST_KANA.Size = New System.Drawing.Size(176, 22)
        Me.txt_BST_KANA.TabIndex = 2
        Me.txt_BST_KANA.Text = "XXXXXXXXXXXXXXXXXX"
        Me.txt_BST_KANA.ZenkakuOnly = False
        '
        'lbl_BST_KANA
        '
        Me.lbl_BST_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BST_KANA.Location = New System.Drawing.Point(8, 96)
        Me.lbl_BST_KANA.Name = "lbl_BST_KANA"
        Me.lbl_BST_KANA.Size = New System.Drawing.Size(120, 24)
        Me.lbl_BST_KANA.TabIndex = 4
        Me.lbl_BST_KANA.Text = "部支所区分ｶﾅ名"
        '
        'txt_BST_NM
        '
        Me.txt_BST_NM.AllowLower = False
        Me.txt_BST_NM.AllowNumber = False
        Me.txt_BST_NM.AllowUpper = False
        Me.txt_BST_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_BST_NM.HankakuOnly = False
        Me.txt_BST_NM.HighlightText = True
        Me.txt_BST_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_BST_NM.Location = New System.Drawing.Point(144, 64)
        Me.txt_BST_NM.MaxLength = 20
        Me.txt_BST_NM.Name = "txt_BST_NM"
        Me.txt_BST_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_BST_NM.TabIndex = 1
        Me.txt_BST_NM.Text = "上野支店"
        Me.txt_BST_NM.ZenkakuOnly = True
        '
        'lbl_BST_NM
        '
        Me.lbl_BST_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_BST_NM.Location = New System.Drawing.Point(8, 64)
        Me.lbl_BST_NM.Name = "lbl_BST_NM"
        Me.lbl_BST_NM.Size = New System.Drawing.Size(104, 24)
        Me.lbl_BST_NM.TabIndex = 2
        Me.lbl_BST_NM.Text = "部支所区分名"
        '
        'ClsITE032
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlDataPanel, Me.ctlKeyPanel})
        Me.Name = "ClsITE032"
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

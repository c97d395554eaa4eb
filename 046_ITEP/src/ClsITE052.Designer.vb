Partial Class ClsITE052
    Inherits ITZP.ClsITZ012

    '機能 :  後処理
    '説明 :  オブジェクトの後処理
    '引数 :  disposing As Boolean - Disposeメソッドが呼び出されたか
    '        がtrue:直接的又は間接的に呼び出された
    '        がfalse:ファイナライザから呼び出された
    '戻値 :  なし
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'デザイナで使用するコンテナ
    Private components As System.ComponentModel.IContainer

#Region " フォームデザイナで生成されたコード "

    '''<summary>
    '''デザイナ サポートに必要なメソッドです。
    '''このメソッドの内容をコード エディタで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE052))
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.lbl_DATA_KBN = New System.Windows.Forms.Label
        Me.lbl_TRI_CD2 = New System.Windows.Forms.Label
        Me.lbl_TRI_CD3 = New System.Windows.Forms.Label
        Me.txt_TRI_KANA = New ITYP.ClsITY011
        Me.lbl_TRI_KANA = New System.Windows.Forms.Label
        Me.txt_TRI_CD3 = New ITYP.ClsITY011
        Me.txt_TRI_CD2 = New ITYP.ClsITY011
        Me.txt_PST_CD = New ITYP.ClsITY011
        Me.lbl_PST_CD = New System.Windows.Forms.Label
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
        Me.txt_TRI_NM = New ITYP.ClsITY011
        Me.lbl_TRI_NM = New System.Windows.Forms.Label
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.cbo_TRI_CD = New System.Windows.Forms.ComboBox
        Me.lbl_TRI_CD = New System.Windows.Forms.Label
        Me.ctlDataPanel.SuspendLayout()
        Me.ctlKeyPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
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
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_DATA_KBN, Me.lbl_TRI_CD2, Me.lbl_TRI_CD3, Me.txt_TRI_KANA, Me.lbl_TRI_KANA, Me.txt_TRI_CD3, Me.txt_TRI_CD2, Me.txt_PST_CD, Me.lbl_PST_CD, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.txt_TAN_NM, Me.lbl_TAN_NM, Me.lbl_FAX, Me.txt_FAX, Me.lbl_TEL, Me.txt_TEL, Me.txt_ADD, Me.lbl_ADD, Me.txt_TRI_NM, Me.lbl_TRI_NM})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 127)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 448)
        Me.ctlDataPanel.TabIndex = 4
        '
        'lbl_DATA_KBN
        '
        Me.lbl_DATA_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_KBN.Location = New System.Drawing.Point(8, 8)
        Me.lbl_DATA_KBN.Name = "lbl_DATA_KBN"
        Me.lbl_DATA_KBN.Size = New System.Drawing.Size(152, 24)
        Me.lbl_DATA_KBN.TabIndex = 43
        Me.lbl_DATA_KBN.Text = "【自社マスタ情報】"
        '
        'lbl_TRI_CD2
        '
        Me.lbl_TRI_CD2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_CD2.Location = New System.Drawing.Point(8, 64)
        Me.lbl_TRI_CD2.Name = "lbl_TRI_CD2"
        Me.lbl_TRI_CD2.Size = New System.Drawing.Size(144, 16)
        Me.lbl_TRI_CD2.TabIndex = 42
        Me.lbl_TRI_CD2.Text = "日生協取引先コード"
        '
        'lbl_TRI_CD3
        '
        Me.lbl_TRI_CD3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_CD3.Location = New System.Drawing.Point(8, 96)
        Me.lbl_TRI_CD3.Name = "lbl_TRI_CD3"
        Me.lbl_TRI_CD3.Size = New System.Drawing.Size(136, 16)
        Me.lbl_TRI_CD3.TabIndex = 41
        Me.lbl_TRI_CD3.Text = "受注帳合企業コード"
        '
        'txt_TRI_KANA
        '
        Me.txt_TRI_KANA.AllowLower = False
        Me.txt_TRI_KANA.AllowNumber = False
        Me.txt_TRI_KANA.AllowUpper = False
        Me.txt_TRI_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_KANA.HankakuOnly = True
        Me.txt_TRI_KANA.HighlightText = True
        Me.txt_TRI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_TRI_KANA.Location = New System.Drawing.Point(152, 128)
        Me.txt_TRI_KANA.MaxLength = 20
        Me.txt_TRI_KANA.Name = "txt_TRI_KANA"
        Me.txt_TRI_KANA.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_KANA.TabIndex = 4
        Me.txt_TRI_KANA.Text = ""
        Me.txt_TRI_KANA.ZenkakuOnly = False
        '
        'lbl_TRI_KANA
        '
        Me.lbl_TRI_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_KANA.Location = New System.Drawing.Point(8, 128)
        Me.lbl_TRI_KANA.Name = "lbl_TRI_KANA"
        Me.lbl_TRI_KANA.Size = New System.Drawing.Size(104, 16)
        Me.lbl_TRI_KANA.TabIndex = 40
        Me.lbl_TRI_KANA.Text = "取引先カナ名"
        '
        'txt_TRI_CD3
        '
        Me.txt_TRI_CD3.AllowLower = False
        Me.txt_TRI_CD3.AllowNumber = False
        Me.txt_TRI_CD3.AllowUpper = False
        Me.txt_TRI_CD3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_CD3.HankakuOnly = True
        Me.txt_TRI_CD3.HighlightText = True
        Me.txt_TRI_CD3.Location = New System.Drawing.Point(152, 96)
        Me.txt_TRI_CD3.MaxLength = 13
        Me.txt_TRI_CD3.Name = "txt_TRI_CD3"
        Me.txt_TRI_CD3.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_CD3.TabIndex = 3
        Me.txt_TRI_CD3.Text = ""
        Me.txt_TRI_CD3.ZenkakuOnly = False
        '
        'txt_TRI_CD2
        '
        Me.txt_TRI_CD2.AllowLower = False
        Me.txt_TRI_CD2.AllowNumber = False
        Me.txt_TRI_CD2.AllowUpper = False
        Me.txt_TRI_CD2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_CD2.HankakuOnly = True
        Me.txt_TRI_CD2.HighlightText = True
        Me.txt_TRI_CD2.Location = New System.Drawing.Point(152, 64)
        Me.txt_TRI_CD2.MaxLength = 7
        Me.txt_TRI_CD2.Name = "txt_TRI_CD2"
        Me.txt_TRI_CD2.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_CD2.TabIndex = 2
        Me.txt_TRI_CD2.Text = ""
        Me.txt_TRI_CD2.ZenkakuOnly = False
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
        Me.txt_PST_CD.Location = New System.Drawing.Point(152, 160)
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
        Me.lbl_PST_CD.Location = New System.Drawing.Point(8, 160)
        Me.lbl_PST_CD.Name = "lbl_PST_CD"
        Me.lbl_PST_CD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_PST_CD.TabIndex = 36
        Me.lbl_PST_CD.Text = "郵便番号"
        '
        'txt_UPD_DT
        '
        Me.txt_UPD_DT.AllowLower = False
        Me.txt_UPD_DT.AllowNumber = False
        Me.txt_UPD_DT.AllowUpper = False
        Me.txt_UPD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_UPD_DT.HankakuOnly = False
        Me.txt_UPD_DT.HighlightText = True
        Me.txt_UPD_DT.Location = New System.Drawing.Point(160, 400)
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
        Me.txt_ADD_DT.Location = New System.Drawing.Point(160, 368)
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
        Me.lbl_UPD_DT.Location = New System.Drawing.Point(64, 400)
        Me.lbl_UPD_DT.Name = "lbl_UPD_DT"
        Me.lbl_UPD_DT.Size = New System.Drawing.Size(96, 24)
        Me.lbl_UPD_DT.TabIndex = 34
        Me.lbl_UPD_DT.Text = "更新日時"
        '
        'lbl_ADD_DT
        '
        Me.lbl_ADD_DT.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD_DT.Location = New System.Drawing.Point(64, 368)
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
        Me.txt_TAN_NM.Location = New System.Drawing.Point(152, 320)
        Me.txt_TAN_NM.MaxLength = 20
        Me.txt_TAN_NM.Name = "txt_TAN_NM"
        Me.txt_TAN_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_TAN_NM.TabIndex = 9
        Me.txt_TAN_NM.Text = "名前長々長々長々太郎"
        Me.txt_TAN_NM.ZenkakuOnly = False
        '
        'lbl_TAN_NM
        '
        Me.lbl_TAN_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TAN_NM.Location = New System.Drawing.Point(8, 320)
        Me.lbl_TAN_NM.Name = "lbl_TAN_NM"
        Me.lbl_TAN_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_TAN_NM.TabIndex = 30
        Me.lbl_TAN_NM.Text = "担当者名"
        '
        'lbl_FAX
        '
        Me.lbl_FAX.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_FAX.Location = New System.Drawing.Point(8, 288)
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
        Me.txt_FAX.Location = New System.Drawing.Point(152, 288)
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
        Me.lbl_TEL.Location = New System.Drawing.Point(8, 256)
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
        Me.txt_TEL.Location = New System.Drawing.Point(152, 256)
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
        Me.txt_ADD.Location = New System.Drawing.Point(152, 192)
        Me.txt_ADD.MaxLength = 80
        Me.txt_ADD.Multiline = True
        Me.txt_ADD.Name = "txt_ADD"
        Me.txt_ADD.Size = New System.Drawing.Size(232, 54)
        Me.txt_ADD.TabIndex = 6
        Me.txt_ADD.Text = "見本県見本市見本町9999-999-99"
        Me.txt_ADD.ZenkakuOnly = False
        '
        'lbl_ADD
        '
        Me.lbl_ADD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ADD.Location = New System.Drawing.Point(10, 192)
        Me.lbl_ADD.Name = "lbl_ADD"
        Me.lbl_ADD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_ADD.TabIndex = 23
        Me.lbl_ADD.Text = "住所"
        '
        'txt_TRI_NM
        '
        Me.txt_TRI_NM.AllowLower = False
        Me.txt_TRI_NM.AllowNumber = False
        Me.txt_TRI_NM.AllowUpper = False
        Me.txt_TRI_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_NM.HankakuOnly = False
        Me.txt_TRI_NM.HighlightText = True
        Me.txt_TRI_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_TRI_NM.Location = New System.Drawing.Point(152, 32)
        Me.txt_TRI_NM.MaxLength = 60
        Me.txt_TRI_NM.Name = "txt_TRI_NM"
        Me.txt_TRI_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_NM.TabIndex = 1
        Me.txt_TRI_NM.Text = ""
        Me.txt_TRI_NM.ZenkakuOnly = True
        '
        'lbl_TRI_NM
        '
        Me.lbl_TRI_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_NM.Location = New System.Drawing.Point(8, 32)
        Me.lbl_TRI_NM.Name = "lbl_TRI_NM"
        Me.lbl_TRI_NM.Size = New System.Drawing.Size(104, 16)
        Me.lbl_TRI_NM.TabIndex = 2
        Me.lbl_TRI_NM.Text = "取引先名"
        '
        'ctlKeyPanel
        '
        Me.ctlKeyPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlKeyPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlKeyPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_TRI_CD, Me.lbl_TRI_CD})
        Me.ctlKeyPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlKeyPanel.Name = "ctlKeyPanel"
        Me.ctlKeyPanel.Size = New System.Drawing.Size(394, 74)
        Me.ctlKeyPanel.TabIndex = 5
        '
        'cbo_TRI_CD
        '
        Me.cbo_TRI_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_TRI_CD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_TRI_CD.Location = New System.Drawing.Point(120, 24)
        Me.cbo_TRI_CD.MaxDropDownItems = 20
        Me.cbo_TRI_CD.MaxLength = 13
        Me.cbo_TRI_CD.Name = "cbo_TRI_CD"
        Me.cbo_TRI_CD.Size = New System.Drawing.Size(264, 23)
        Me.cbo_TRI_CD.TabIndex = 0
        '
        'lbl_TRI_CD
        '
        Me.lbl_TRI_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_CD.Location = New System.Drawing.Point(8, 24)
        Me.lbl_TRI_CD.Name = "lbl_TRI_CD"
        Me.lbl_TRI_CD.Size = New System.Drawing.Size(112, 24)
        Me.lbl_TRI_CD.TabIndex = 27
        Me.lbl_TRI_CD.Text = "取引先コード"
        '
        'ClsITE052
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlKeyPanel, Me.ctlDataPanel})
        Me.Name = "ClsITE052"
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    'Form Designer Variable

#Region " Control Array Variable "
    Friend WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents txt_TAN_NM As ITYP.ClsITY011
    Friend WithEvents lbl_TAN_NM As System.Windows.Forms.Label
    Friend WithEvents lbl_FAX As System.Windows.Forms.Label
    Friend WithEvents txt_FAX As ITYP.ClsITY011
    Friend WithEvents lbl_TEL As System.Windows.Forms.Label
    Friend WithEvents txt_TEL As ITYP.ClsITY011
    Friend WithEvents txt_ADD As ITYP.ClsITY011
    Friend WithEvents lbl_ADD As System.Windows.Forms.Label
    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Friend WithEvents cbo_TRI_CD As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_TRI_CD As System.Windows.Forms.Label
    Friend WithEvents txt_PST_CD As ITYP.ClsITY011
    Friend WithEvents lbl_PST_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_TRI_NM As System.Windows.Forms.Label
    Friend WithEvents txt_TRI_KANA As ITYP.ClsITY011
    Friend WithEvents lbl_TRI_KANA As System.Windows.Forms.Label
    Friend WithEvents lbl_DATA_KBN As System.Windows.Forms.Label
    Friend WithEvents lbl_TRI_CD2 As System.Windows.Forms.Label
    Friend WithEvents lbl_TRI_CD3 As System.Windows.Forms.Label
    Friend WithEvents txt_TRI_CD3 As ITYP.ClsITY011
    Friend WithEvents txt_TRI_CD2 As ITYP.ClsITY011
    Friend WithEvents txt_TRI_NM As ITYP.ClsITY011
#End Region
End Class

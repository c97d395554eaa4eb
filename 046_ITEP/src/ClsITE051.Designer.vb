Partial Class ClsITE051
    Inherits ITZP.ClsITZ012

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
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

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE051))
        Me.ctlDataPanel = New System.Windows.Forms.Panel()
        Me.txt_TRI_KANA = New ITYP.ClsITY011()
        Me.lbl_TRI_KANA = New System.Windows.Forms.Label()
        Me.txt_TRI_NM3 = New ITYP.ClsITY011()
        Me.txt_TRI_NM2 = New ITYP.ClsITY011()
        Me.txt_PST_CD = New ITYP.ClsITY011()
        Me.lbl_PST_CD = New System.Windows.Forms.Label()
        Me.lbl_TRI_KBN = New System.Windows.Forms.Label()
        Me.txt_UPD_DT = New ITYP.ClsITY011()
        Me.txt_ADD_DT = New ITYP.ClsITY011()
        Me.lbl_UPD_DT = New System.Windows.Forms.Label()
        Me.lbl_ADD_DT = New System.Windows.Forms.Label()
        Me.txt_TAN_NM = New ITYP.ClsITY011()
        Me.lbl_TAN_NM = New System.Windows.Forms.Label()
        Me.lbl_FAX = New System.Windows.Forms.Label()
        Me.txt_FAX = New ITYP.ClsITY011()
        Me.lbl_TEL = New System.Windows.Forms.Label()
        Me.txt_TEL = New ITYP.ClsITY011()
        Me.txt_ADD = New ITYP.ClsITY011()
        Me.lbl_ADD = New System.Windows.Forms.Label()
        Me.txt_TRI_NM1 = New ITYP.ClsITY011()
        Me.lbl_TRI_NM = New System.Windows.Forms.Label()
        Me.ctlKeyPanel = New System.Windows.Forms.Panel()
        Me.cbo_TRI_CD = New System.Windows.Forms.ComboBox()
        Me.lbl_TRI_CD = New System.Windows.Forms.Label()
        Me.ctlDataPanel.SuspendLayout()
        Me.ctlKeyPanel.SuspendLayout()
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
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.txt_TRI_KANA, Me.lbl_TRI_KANA, Me.txt_TRI_NM3, Me.txt_TRI_NM2, Me.txt_PST_CD, Me.lbl_PST_CD, Me.lbl_TRI_KBN, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.txt_TAN_NM, Me.lbl_TAN_NM, Me.lbl_FAX, Me.txt_FAX, Me.lbl_TEL, Me.txt_TEL, Me.txt_ADD, Me.lbl_ADD, Me.txt_TRI_NM1, Me.lbl_TRI_NM})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 127)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 448)
        Me.ctlDataPanel.TabIndex = 4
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
        Me.txt_TRI_KANA.Location = New System.Drawing.Point(120, 119)
        Me.txt_TRI_KANA.MaxLength = 20
        Me.txt_TRI_KANA.Name = "txt_TRI_KANA"
        Me.txt_TRI_KANA.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_KANA.TabIndex = 6
        Me.txt_TRI_KANA.Text = ""
        Me.txt_TRI_KANA.ZenkakuOnly = False
        '
        'lbl_TRI_KANA
        '
        Me.lbl_TRI_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_KANA.Location = New System.Drawing.Point(8, 119)
        Me.lbl_TRI_KANA.Name = "lbl_TRI_KANA"
        Me.lbl_TRI_KANA.Size = New System.Drawing.Size(104, 16)
        Me.lbl_TRI_KANA.TabIndex = 40
        Me.lbl_TRI_KANA.Text = "XXXカナ名"
        '
        'txt_TRI_NM3
        '
        Me.txt_TRI_NM3.AllowLower = False
        Me.txt_TRI_NM3.AllowNumber = False
        Me.txt_TRI_NM3.AllowUpper = False
        Me.txt_TRI_NM3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_NM3.HankakuOnly = False
        Me.txt_TRI_NM3.HighlightText = True
        Me.txt_TRI_NM3.Location = New System.Drawing.Point(120, 84)
        Me.txt_TRI_NM3.MaxLength = 20
        Me.txt_TRI_NM3.Name = "txt_TRI_NM3"
        Me.txt_TRI_NM3.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_NM3.TabIndex = 5
        Me.txt_TRI_NM3.Text = ""
        Me.txt_TRI_NM3.ZenkakuOnly = False
        '
        'txt_TRI_NM2
        '
        Me.txt_TRI_NM2.AllowLower = False
        Me.txt_TRI_NM2.AllowNumber = False
        Me.txt_TRI_NM2.AllowUpper = False
        Me.txt_TRI_NM2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_NM2.HankakuOnly = False
        Me.txt_TRI_NM2.HighlightText = True
        Me.txt_TRI_NM2.Location = New System.Drawing.Point(120, 62)
        Me.txt_TRI_NM2.MaxLength = 20
        Me.txt_TRI_NM2.Name = "txt_TRI_NM2"
        Me.txt_TRI_NM2.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_NM2.TabIndex = 4
        Me.txt_TRI_NM2.Text = ""
        Me.txt_TRI_NM2.ZenkakuOnly = False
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
        Me.txt_PST_CD.Location = New System.Drawing.Point(120, 160)
        Me.txt_PST_CD.MaxLength = 10
        Me.txt_PST_CD.Name = "txt_PST_CD"
        Me.txt_PST_CD.Size = New System.Drawing.Size(88, 22)
        Me.txt_PST_CD.TabIndex = 7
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
        'lbl_TRI_KBN
        '
        Me.lbl_TRI_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_KBN.Location = New System.Drawing.Point(8, 16)
        Me.lbl_TRI_KBN.Name = "lbl_TRI_KBN"
        Me.lbl_TRI_KBN.Size = New System.Drawing.Size(96, 20)
        Me.lbl_TRI_KBN.TabIndex = 35
        Me.lbl_TRI_KBN.Text = "XXXXX"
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
        Me.txt_UPD_DT.TabIndex = 14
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
        Me.txt_ADD_DT.TabIndex = 13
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
        Me.txt_TAN_NM.Location = New System.Drawing.Point(120, 320)
        Me.txt_TAN_NM.MaxLength = 20
        Me.txt_TAN_NM.Name = "txt_TAN_NM"
        Me.txt_TAN_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_TAN_NM.TabIndex = 12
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
        Me.txt_FAX.Location = New System.Drawing.Point(120, 288)
        Me.txt_FAX.MaxLength = 20
        Me.txt_FAX.Name = "txt_FAX"
        Me.txt_FAX.Size = New System.Drawing.Size(176, 22)
        Me.txt_FAX.TabIndex = 11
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
        Me.txt_TEL.Location = New System.Drawing.Point(120, 256)
        Me.txt_TEL.MaxLength = 20
        Me.txt_TEL.Name = "txt_TEL"
        Me.txt_TEL.Size = New System.Drawing.Size(176, 22)
        Me.txt_TEL.TabIndex = 9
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
        Me.txt_ADD.Location = New System.Drawing.Point(120, 192)
        Me.txt_ADD.MaxLength = 80
        Me.txt_ADD.Multiline = True
        Me.txt_ADD.Name = "txt_ADD"
        Me.txt_ADD.Size = New System.Drawing.Size(264, 54)
        Me.txt_ADD.TabIndex = 8
        Me.txt_ADD.Text = "東京都見本区架空町9999-999-99"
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
        'txt_TRI_NM1
        '
        Me.txt_TRI_NM1.AllowLower = False
        Me.txt_TRI_NM1.AllowNumber = False
        Me.txt_TRI_NM1.AllowUpper = False
        Me.txt_TRI_NM1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_TRI_NM1.HankakuOnly = False
        Me.txt_TRI_NM1.HighlightText = True
        Me.txt_TRI_NM1.Location = New System.Drawing.Point(120, 40)
        Me.txt_TRI_NM1.MaxLength = 20
        Me.txt_TRI_NM1.Name = "txt_TRI_NM1"
        Me.txt_TRI_NM1.Size = New System.Drawing.Size(176, 22)
        Me.txt_TRI_NM1.TabIndex = 3
        Me.txt_TRI_NM1.Text = ""
        Me.txt_TRI_NM1.ZenkakuOnly = False
        '
        'lbl_TRI_NM
        '
        Me.lbl_TRI_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_NM.Location = New System.Drawing.Point(8, 48)
        Me.lbl_TRI_NM.Name = "lbl_TRI_NM"
        Me.lbl_TRI_NM.Size = New System.Drawing.Size(104, 24)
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
        Me.cbo_TRI_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cbo_TRI_CD.Location = New System.Drawing.Point(120, 24)
        Me.cbo_TRI_CD.MaxDropDownItems = 20
        Me.cbo_TRI_CD.MaxLength = 10
        Me.cbo_TRI_CD.Name = "cbo_TRI_CD"
        Me.cbo_TRI_CD.Size = New System.Drawing.Size(264, 23)
        Me.cbo_TRI_CD.TabIndex = 2
        '
        'lbl_TRI_CD
        '
        Me.lbl_TRI_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TRI_CD.Location = New System.Drawing.Point(8, 24)
        Me.lbl_TRI_CD.Name = "lbl_TRI_CD"
        Me.lbl_TRI_CD.Size = New System.Drawing.Size(112, 24)
        Me.lbl_TRI_CD.TabIndex = 27
        Me.lbl_TRI_CD.Text = "XXXXXXXX"
        '
        'ClsITE051
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlKeyPanel, Me.ctlDataPanel, Me.ctlToolBar})
        Me.Name = "ClsITE051"
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Friend WithEvents cbo_TRI_CD As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_TRI_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_TRI_KBN As System.Windows.Forms.Label
    Friend WithEvents txt_TRI_NM1 As ITYP.ClsITY011
    Friend WithEvents txt_PST_CD As ITYP.ClsITY011
    Friend WithEvents lbl_PST_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_TRI_NM As System.Windows.Forms.Label
    Friend WithEvents txt_TRI_NM2 As ITYP.ClsITY011
    Friend WithEvents txt_TRI_NM3 As ITYP.ClsITY011
    Friend WithEvents txt_TRI_KANA As ITYP.ClsITY011
    Friend WithEvents lbl_TRI_KANA As System.Windows.Forms.Label

   
End Class

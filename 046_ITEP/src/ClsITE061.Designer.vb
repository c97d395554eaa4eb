Partial Class ClsITE061
    Inherits ITZP.ClsITZ012

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     フォームが破棄されるときに発生するイベントをオーバーライドしコンポーネントを破棄します。
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナでは必要です
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。

    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Protected WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_NSK_CD As System.Windows.Forms.Label
    Friend WithEvents txt_SYA_CD As ITYP.ClsITY011
    Friend WithEvents lbl_SYA_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_SYA_KANA As System.Windows.Forms.Label
    Friend WithEvents txt_SYA_KANA As ITYP.ClsITY011
    Friend WithEvents txt_MSE_CD As ITYP.ClsITY011
    Friend WithEvents lbl_MSE_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_MSE_KANA As System.Windows.Forms.Label
    Friend WithEvents txt_MSE_KANA As ITYP.ClsITY011
    Friend WithEvents cbo_NSK_CD As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_MSE_NM As System.Windows.Forms.Label
    Friend WithEvents txt_MSE_NM As ITYP.ClsITY011
    Friend WithEvents lbl_DATA_KBN As System.Windows.Forms.Label
    Friend WithEvents lbl_SYA_NM As System.Windows.Forms.Label
    Friend WithEvents txt_SYA_NM As ITYP.ClsITY011

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE061))
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.cbo_NSK_CD = New System.Windows.Forms.ComboBox
        Me.lbl_NSK_CD = New System.Windows.Forms.Label
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.lbl_SYA_NM = New System.Windows.Forms.Label
        Me.txt_SYA_NM = New ITYP.ClsITY011
        Me.lbl_DATA_KBN = New System.Windows.Forms.Label
        Me.lbl_MSE_NM = New System.Windows.Forms.Label
        Me.txt_MSE_NM = New ITYP.ClsITY011
        Me.txt_MSE_CD = New ITYP.ClsITY011
        Me.lbl_MSE_CD = New System.Windows.Forms.Label
        Me.lbl_MSE_KANA = New System.Windows.Forms.Label
        Me.txt_MSE_KANA = New ITYP.ClsITY011
        Me.txt_UPD_DT = New ITYP.ClsITY011
        Me.txt_ADD_DT = New ITYP.ClsITY011
        Me.lbl_UPD_DT = New System.Windows.Forms.Label
        Me.lbl_ADD_DT = New System.Windows.Forms.Label
        Me.txt_SYA_CD = New ITYP.ClsITY011
        Me.lbl_SYA_CD = New System.Windows.Forms.Label
        Me.lbl_SYA_KANA = New System.Windows.Forms.Label
        Me.txt_SYA_KANA = New ITYP.ClsITY011
        Me.ctlKeyPanel.SuspendLayout()
        Me.ctlDataPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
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
        Me.ctlKeyPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_NSK_CD, Me.lbl_NSK_CD})
        Me.ctlKeyPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlKeyPanel.Name = "ctlKeyPanel"
        Me.ctlKeyPanel.Size = New System.Drawing.Size(394, 74)
        Me.ctlKeyPanel.TabIndex = 2
        '
        'cbo_NSK_CD
        '
        Me.cbo_NSK_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_NSK_CD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_NSK_CD.Location = New System.Drawing.Point(120, 8)
        Me.cbo_NSK_CD.MaxDropDownItems = 20
        Me.cbo_NSK_CD.MaxLength = 7
        Me.cbo_NSK_CD.Name = "cbo_NSK_CD"
        Me.cbo_NSK_CD.Size = New System.Drawing.Size(264, 23)
        Me.cbo_NSK_CD.TabIndex = 0
        Me.cbo_NSK_CD.Text = "ComboBox1"
        '
        'lbl_NSK_CD
        '
        Me.lbl_NSK_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_NSK_CD.Location = New System.Drawing.Point(8, 8)
        Me.lbl_NSK_CD.Name = "lbl_NSK_CD"
        Me.lbl_NSK_CD.Size = New System.Drawing.Size(112, 24)
        Me.lbl_NSK_CD.TabIndex = 0
        Me.lbl_NSK_CD.Text = "会員生協コード"
        '
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_SYA_NM, Me.txt_SYA_NM, Me.lbl_DATA_KBN, Me.lbl_MSE_NM, Me.txt_MSE_NM, Me.txt_MSE_CD, Me.lbl_MSE_CD, Me.lbl_MSE_KANA, Me.txt_MSE_KANA, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT, Me.txt_SYA_CD, Me.lbl_SYA_CD, Me.lbl_SYA_KANA, Me.txt_SYA_KANA})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 127)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 448)
        Me.ctlDataPanel.TabIndex = 3
        '
        'lbl_SYA_NM
        '
        Me.lbl_SYA_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SYA_NM.Location = New System.Drawing.Point(8, 120)
        Me.lbl_SYA_NM.Name = "lbl_SYA_NM"
        Me.lbl_SYA_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SYA_NM.TabIndex = 38
        Me.lbl_SYA_NM.Text = "社名 （漢字）"
        '
        'txt_SYA_NM
        '
        Me.txt_SYA_NM.AllowLower = False
        Me.txt_SYA_NM.AllowNumber = False
        Me.txt_SYA_NM.AllowUpper = False
        Me.txt_SYA_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SYA_NM.HankakuOnly = False
        Me.txt_SYA_NM.HighlightText = True
        Me.txt_SYA_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_SYA_NM.Location = New System.Drawing.Point(120, 120)
        Me.txt_SYA_NM.MaxLength = 60
        Me.txt_SYA_NM.Name = "txt_SYA_NM"
        Me.txt_SYA_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_SYA_NM.TabIndex = 3
        Me.txt_SYA_NM.Text = "名前長々々々々々々社"
        Me.txt_SYA_NM.ZenkakuOnly = True
        '
        'lbl_DATA_KBN
        '
        Me.lbl_DATA_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_KBN.Location = New System.Drawing.Point(8, 24)
        Me.lbl_DATA_KBN.Name = "lbl_DATA_KBN"
        Me.lbl_DATA_KBN.Size = New System.Drawing.Size(152, 24)
        Me.lbl_DATA_KBN.TabIndex = 36
        Me.lbl_DATA_KBN.Text = "【会員生協マスタ情報】"
        '
        'lbl_MSE_NM
        '
        Me.lbl_MSE_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MSE_NM.Location = New System.Drawing.Point(8, 216)
        Me.lbl_MSE_NM.Name = "lbl_MSE_NM"
        Me.lbl_MSE_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_MSE_NM.TabIndex = 29
        Me.lbl_MSE_NM.Text = "店名 (漢字)"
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
        Me.txt_MSE_NM.Location = New System.Drawing.Point(120, 216)
        Me.txt_MSE_NM.MaxLength = 60
        Me.txt_MSE_NM.Name = "txt_MSE_NM"
        Me.txt_MSE_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_MSE_NM.TabIndex = 6
        Me.txt_MSE_NM.Text = "名前長々々々々々々店"
        Me.txt_MSE_NM.ZenkakuOnly = True
        '
        'txt_MSE_CD
        '
        Me.txt_MSE_CD.AllowLower = False
        Me.txt_MSE_CD.AllowNumber = False
        Me.txt_MSE_CD.AllowUpper = False
        Me.txt_MSE_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_MSE_CD.HankakuOnly = True
        Me.txt_MSE_CD.HighlightText = True
        Me.txt_MSE_CD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_MSE_CD.Location = New System.Drawing.Point(120, 152)
        Me.txt_MSE_CD.MaxLength = 13
        Me.txt_MSE_CD.Name = "txt_MSE_CD"
        Me.txt_MSE_CD.Size = New System.Drawing.Size(176, 22)
        Me.txt_MSE_CD.TabIndex = 4
        Me.txt_MSE_CD.Text = "123456"
        Me.txt_MSE_CD.ZenkakuOnly = False
        '
        'lbl_MSE_CD
        '
        Me.lbl_MSE_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MSE_CD.Location = New System.Drawing.Point(8, 152)
        Me.lbl_MSE_CD.Name = "lbl_MSE_CD"
        Me.lbl_MSE_CD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_MSE_CD.TabIndex = 27
        Me.lbl_MSE_CD.Text = "店コード"
        '
        'lbl_MSE_KANA
        '
        Me.lbl_MSE_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MSE_KANA.Location = New System.Drawing.Point(8, 184)
        Me.lbl_MSE_KANA.Name = "lbl_MSE_KANA"
        Me.lbl_MSE_KANA.Size = New System.Drawing.Size(96, 24)
        Me.lbl_MSE_KANA.TabIndex = 24
        Me.lbl_MSE_KANA.Text = "店名"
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
        Me.txt_MSE_KANA.Location = New System.Drawing.Point(120, 184)
        Me.txt_MSE_KANA.MaxLength = 18
        Me.txt_MSE_KANA.Name = "txt_MSE_KANA"
        Me.txt_MSE_KANA.Size = New System.Drawing.Size(176, 22)
        Me.txt_MSE_KANA.TabIndex = 5
        Me.txt_MSE_KANA.Text = "ﾅﾏｴﾅｶﾞﾅｶﾞﾅｶﾞﾅｶﾞｰｰｲﾐｾ"
        Me.txt_MSE_KANA.ZenkakuOnly = False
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
        Me.txt_UPD_DT.TabIndex = 8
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
        Me.txt_ADD_DT.TabIndex = 7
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
        'txt_SYA_CD
        '
        Me.txt_SYA_CD.AllowLower = False
        Me.txt_SYA_CD.AllowNumber = False
        Me.txt_SYA_CD.AllowUpper = False
        Me.txt_SYA_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SYA_CD.HankakuOnly = True
        Me.txt_SYA_CD.HighlightText = True
        Me.txt_SYA_CD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt_SYA_CD.Location = New System.Drawing.Point(120, 56)
        Me.txt_SYA_CD.MaxLength = 13
        Me.txt_SYA_CD.Name = "txt_SYA_CD"
        Me.txt_SYA_CD.Size = New System.Drawing.Size(176, 22)
        Me.txt_SYA_CD.TabIndex = 1
        Me.txt_SYA_CD.Text = "123456"
        Me.txt_SYA_CD.ZenkakuOnly = False
        '
        'lbl_SYA_CD
        '
        Me.lbl_SYA_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SYA_CD.Location = New System.Drawing.Point(8, 56)
        Me.lbl_SYA_CD.Name = "lbl_SYA_CD"
        Me.lbl_SYA_CD.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SYA_CD.TabIndex = 15
        Me.lbl_SYA_CD.Text = "社コード"
        '
        'lbl_SYA_KANA
        '
        Me.lbl_SYA_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SYA_KANA.Location = New System.Drawing.Point(8, 88)
        Me.lbl_SYA_KANA.Name = "lbl_SYA_KANA"
        Me.lbl_SYA_KANA.Size = New System.Drawing.Size(96, 24)
        Me.lbl_SYA_KANA.TabIndex = 3
        Me.lbl_SYA_KANA.Text = "社名"
        '
        'txt_SYA_KANA
        '
        Me.txt_SYA_KANA.AllowLower = False
        Me.txt_SYA_KANA.AllowNumber = False
        Me.txt_SYA_KANA.AllowUpper = False
        Me.txt_SYA_KANA.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SYA_KANA.HankakuOnly = True
        Me.txt_SYA_KANA.HighlightText = True
        Me.txt_SYA_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_SYA_KANA.Location = New System.Drawing.Point(120, 88)
        Me.txt_SYA_KANA.MaxLength = 20
        Me.txt_SYA_KANA.Name = "txt_SYA_KANA"
        Me.txt_SYA_KANA.Size = New System.Drawing.Size(176, 22)
        Me.txt_SYA_KANA.TabIndex = 2
        Me.txt_SYA_KANA.Text = "ﾅﾏｴﾅｶﾞﾅｶﾞﾅｶﾞﾅｶﾞｰｰｲﾐｾ"
        Me.txt_SYA_KANA.ZenkakuOnly = False
        '
        'ClsITE061
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlDataPanel, Me.ctlKeyPanel})
        Me.Name = "ClsITE061"
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Public Class ClsITE071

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected WithEvents ctlKeyPanel As System.Windows.Forms.Panel
    Protected WithEvents ctlDataPanel As System.Windows.Forms.Panel
    Friend WithEvents txt_UPD_DT As ITYP.ClsITY011
    Friend WithEvents txt_ADD_DT As ITYP.ClsITY011
    Friend WithEvents lbl_UPD_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_ADD_DT As System.Windows.Forms.Label
    Friend WithEvents cbo_USO_CD As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_USO_CD As System.Windows.Forms.Label
    Friend WithEvents lbl_USO_NM As System.Windows.Forms.Label
    Friend WithEvents txt_USO_NM As ITYP.ClsITY011
    Friend WithEvents lbl_USO_REN As System.Windows.Forms.Label
    Friend WithEvents txt_USO_REN As ITYP.ClsITY011
    Friend WithEvents lbl_DATA_KBN As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE071))
        Me.ctlKeyPanel = New System.Windows.Forms.Panel
        Me.cbo_USO_CD = New System.Windows.Forms.ComboBox
        Me.lbl_USO_CD = New System.Windows.Forms.Label
        Me.ctlDataPanel = New System.Windows.Forms.Panel
        Me.lbl_DATA_KBN = New System.Windows.Forms.Label
        Me.lbl_USO_NM = New System.Windows.Forms.Label
        Me.txt_USO_NM = New ITYP.ClsITY011
        Me.lbl_USO_REN = New System.Windows.Forms.Label
        Me.txt_USO_REN = New ITYP.ClsITY011
        Me.txt_UPD_DT = New ITYP.ClsITY011
        Me.txt_ADD_DT = New ITYP.ClsITY011
        Me.lbl_UPD_DT = New System.Windows.Forms.Label
        Me.lbl_ADD_DT = New System.Windows.Forms.Label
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
        Me.ctlKeyPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_USO_CD, Me.lbl_USO_CD})
        Me.ctlKeyPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlKeyPanel.Name = "ctlKeyPanel"
        Me.ctlKeyPanel.Size = New System.Drawing.Size(394, 74)
        Me.ctlKeyPanel.TabIndex = 2
        '
        'cbo_USO_CD
        '
        Me.cbo_USO_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_USO_CD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cbo_USO_CD.Location = New System.Drawing.Point(120, 16)
        Me.cbo_USO_CD.MaxDropDownItems = 20
        Me.cbo_USO_CD.MaxLength = 10
        Me.cbo_USO_CD.Name = "cbo_USO_CD"
        Me.cbo_USO_CD.Size = New System.Drawing.Size(264, 23)
        Me.cbo_USO_CD.TabIndex = 0
        Me.cbo_USO_CD.Text = "ComboBox1"
        '
        'lbl_USO_CD
        '
        Me.lbl_USO_CD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_USO_CD.Location = New System.Drawing.Point(8, 16)
        Me.lbl_USO_CD.Name = "lbl_USO_CD"
        Me.lbl_USO_CD.Size = New System.Drawing.Size(112, 24)
        Me.lbl_USO_CD.TabIndex = 0
        Me.lbl_USO_CD.Text = "運送店コード"
        '
        'ctlDataPanel
        '
        Me.ctlDataPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlDataPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_DATA_KBN, Me.lbl_USO_NM, Me.txt_USO_NM, Me.lbl_USO_REN, Me.txt_USO_REN, Me.txt_UPD_DT, Me.txt_ADD_DT, Me.lbl_UPD_DT, Me.lbl_ADD_DT})
        Me.ctlDataPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlDataPanel.Location = New System.Drawing.Point(0, 127)
        Me.ctlDataPanel.Name = "ctlDataPanel"
        Me.ctlDataPanel.Size = New System.Drawing.Size(394, 448)
        Me.ctlDataPanel.TabIndex = 3
        '
        'lbl_DATA_KBN
        '
        Me.lbl_DATA_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_DATA_KBN.Location = New System.Drawing.Point(8, 16)
        Me.lbl_DATA_KBN.Name = "lbl_DATA_KBN"
        Me.lbl_DATA_KBN.Size = New System.Drawing.Size(144, 24)
        Me.lbl_DATA_KBN.TabIndex = 36
        Me.lbl_DATA_KBN.Text = "【運送店マスタ情報】"
        '
        'lbl_USO_NM
        '
        Me.lbl_USO_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_USO_NM.Location = New System.Drawing.Point(8, 48)
        Me.lbl_USO_NM.Name = "lbl_USO_NM"
        Me.lbl_USO_NM.Size = New System.Drawing.Size(96, 24)
        Me.lbl_USO_NM.TabIndex = 29
        Me.lbl_USO_NM.Text = "運送店名称"
        '
        'txt_USO_NM
        '
        Me.txt_USO_NM.AllowLower = False
        Me.txt_USO_NM.AllowNumber = False
        Me.txt_USO_NM.AllowUpper = False
        Me.txt_USO_NM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_USO_NM.HankakuOnly = False
        Me.txt_USO_NM.HighlightText = True
        Me.txt_USO_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_USO_NM.Location = New System.Drawing.Point(120, 48)
        Me.txt_USO_NM.MaxLength = 20
        Me.txt_USO_NM.Name = "txt_USO_NM"
        Me.txt_USO_NM.Size = New System.Drawing.Size(176, 22)
        Me.txt_USO_NM.TabIndex = 1
        Me.txt_USO_NM.Text = "名前長々々々々々々店"
        Me.txt_USO_NM.ZenkakuOnly = True
        '
        'lbl_USO_REN
        '
        Me.lbl_USO_REN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_USO_REN.Location = New System.Drawing.Point(8, 88)
        Me.lbl_USO_REN.Name = "lbl_USO_REN"
        Me.lbl_USO_REN.Size = New System.Drawing.Size(104, 24)
        Me.lbl_USO_REN.TabIndex = 24
        Me.lbl_USO_REN.Text = "運送店連絡先"
        '
        'txt_USO_REN
        '
        Me.txt_USO_REN.AllowLower = False
        Me.txt_USO_REN.AllowNumber = False
        Me.txt_USO_REN.AllowUpper = False
        Me.txt_USO_REN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_USO_REN.HankakuOnly = True
        Me.txt_USO_REN.HighlightText = True
        Me.txt_USO_REN.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_USO_REN.Location = New System.Drawing.Point(120, 88)
        Me.txt_USO_REN.MaxLength = 17
        Me.txt_USO_REN.Name = "txt_USO_REN"
        Me.txt_USO_REN.Size = New System.Drawing.Size(176, 22)
        Me.txt_USO_REN.TabIndex = 2
        Me.txt_USO_REN.Text = "03-XXXX-XXXX"
        Me.txt_USO_REN.ZenkakuOnly = False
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
        Me.txt_UPD_DT.TabIndex = 4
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
        Me.txt_ADD_DT.TabIndex = 3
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
        'ClsITE071
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlDataPanel, Me.ctlKeyPanel})
        Me.Name = "ClsITE071"
        Me.ctlKeyPanel.ResumeLayout(False)
        Me.ctlDataPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

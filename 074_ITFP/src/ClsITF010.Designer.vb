Option Strict Off
Option Explicit On

Partial Class ClsITF010
#Region "Windows フォーム デザイナ生成コード"

    'Form は dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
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
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents grp_RCV As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_RCV_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_RCV_KBN As System.Windows.Forms.Label
    Friend WithEvents txt_RCV_TEL2 As ITYP.ClsITY011
    Friend WithEvents lbl_RCV_TEL2 As System.Windows.Forms.Label
    Friend WithEvents txt_RCV_TEL1 As ITYP.ClsITY011
    Friend WithEvents txt_RCV_KANA As ITYP.ClsITY011
    Friend WithEvents lbl_RCV_TEL1 As System.Windows.Forms.Label
    Friend WithEvents lbl_RCV_KANA As System.Windows.Forms.Label
    Friend WithEvents grp_SND As System.Windows.Forms.GroupBox
    Friend WithEvents txt_SND_TEL2 As ITYP.ClsITY011
    Friend WithEvents lbl_SND_TEL2 As System.Windows.Forms.Label
    Friend WithEvents txt_SND_TEL1 As ITYP.ClsITY011
    Friend WithEvents txt_SND_KANA As ITYP.ClsITY011
    Friend WithEvents lbl_SND_TEL1 As System.Windows.Forms.Label
    Friend WithEvents lbl_SND_KANA As System.Windows.Forms.Label
    Friend WithEvents cbo_PRT_NO As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_SND_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_SND_KBN As System.Windows.Forms.Label
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPRT As System.Windows.Forms.Button
    Friend WithEvents lbl_PRT_NO As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF010))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbReset = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.cbo_PRT_NO = New System.Windows.Forms.ComboBox
        Me.lbl_PRT_NO = New System.Windows.Forms.Label
        Me.grp_SND = New System.Windows.Forms.GroupBox
        Me.cbo_SND_KBN = New System.Windows.Forms.ComboBox
        Me.lbl_SND_KBN = New System.Windows.Forms.Label
        Me.txt_SND_TEL2 = New ITYP.ClsITY011
        Me.lbl_SND_TEL2 = New System.Windows.Forms.Label
        Me.txt_SND_TEL1 = New ITYP.ClsITY011
        Me.txt_SND_KANA = New ITYP.ClsITY011
        Me.lbl_SND_TEL1 = New System.Windows.Forms.Label
        Me.lbl_SND_KANA = New System.Windows.Forms.Label
        Me.grp_RCV = New System.Windows.Forms.GroupBox
        Me.cbo_RCV_KBN = New System.Windows.Forms.ComboBox
        Me.lbl_RCV_KBN = New System.Windows.Forms.Label
        Me.txt_RCV_TEL2 = New ITYP.ClsITY011
        Me.lbl_RCV_TEL2 = New System.Windows.Forms.Label
        Me.txt_RCV_TEL1 = New ITYP.ClsITY011
        Me.txt_RCV_KANA = New ITYP.ClsITY011
        Me.lbl_RCV_TEL1 = New System.Windows.Forms.Label
        Me.lbl_RCV_KANA = New System.Windows.Forms.Label
        Me.btnPRT = New System.Windows.Forms.Button
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grp_SND.SuspendLayout()
        Me.grp_RCV.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbReset, Me.tbbSave})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(8, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(100, 52)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbReset
        '
        Me.tbbReset.ImageIndex = 1
        Me.tbbReset.Tag = "画面内容をリセットします。"
        Me.tbbReset.Text = "リセット"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 2
        Me.tbbSave.Tag = "画面内容を保存します"
        Me.tbbSave.Text = "保存"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_PRT_NO, Me.lbl_PRT_NO, Me.grp_SND, Me.grp_RCV, Me.btnPRT})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(632, 399)
        Me.ctlPanel.TabIndex = 1
        '
        'cbo_PRT_NO
        '
        Me.cbo_PRT_NO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_PRT_NO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_PRT_NO.Items.AddRange(New Object() {"", "1：HTTPS", "2：JCA", "3：全銀TCP", "4：ROS3"})
        Me.cbo_PRT_NO.Location = New System.Drawing.Point(168, 336)
        Me.cbo_PRT_NO.Name = "cbo_PRT_NO"
        Me.cbo_PRT_NO.Size = New System.Drawing.Size(112, 21)
        Me.cbo_PRT_NO.TabIndex = 9
        '
        'lbl_PRT_NO
        '
        Me.lbl_PRT_NO.BackColor = System.Drawing.Color.Beige
        Me.lbl_PRT_NO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PRT_NO.Location = New System.Drawing.Point(56, 336)
        Me.lbl_PRT_NO.Name = "lbl_PRT_NO"
        Me.lbl_PRT_NO.Size = New System.Drawing.Size(96, 16)
        Me.lbl_PRT_NO.TabIndex = 28
        Me.lbl_PRT_NO.Text = "既定プロトコル"
        '
        'grp_SND
        '
        Me.grp_SND.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_SND_KBN, Me.lbl_SND_KBN, Me.txt_SND_TEL2, Me.lbl_SND_TEL2, Me.txt_SND_TEL1, Me.txt_SND_KANA, Me.lbl_SND_TEL1, Me.lbl_SND_KANA})
        Me.grp_SND.Location = New System.Drawing.Point(48, 168)
        Me.grp_SND.Name = "grp_SND"
        Me.grp_SND.Size = New System.Drawing.Size(500, 150)
        Me.grp_SND.TabIndex = 21
        Me.grp_SND.TabStop = False
        Me.grp_SND.Text = "送信情報"
        '
        'cbo_SND_KBN
        '
        Me.cbo_SND_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_SND_KBN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_SND_KBN.Items.AddRange(New Object() {"", "0：送信不可", "1：送信可"})
        Me.cbo_SND_KBN.Location = New System.Drawing.Point(170, 20)
        Me.cbo_SND_KBN.Name = "cbo_SND_KBN"
        Me.cbo_SND_KBN.Size = New System.Drawing.Size(112, 21)
        Me.cbo_SND_KBN.TabIndex = 5
        '
        'lbl_SND_KBN
        '
        Me.lbl_SND_KBN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SND_KBN.Location = New System.Drawing.Point(10, 20)
        Me.lbl_SND_KBN.Name = "lbl_SND_KBN"
        Me.lbl_SND_KBN.Size = New System.Drawing.Size(160, 16)
        Me.lbl_SND_KBN.TabIndex = 28
        Me.lbl_SND_KBN.Text = "送信可否区分"
        '
        'txt_SND_TEL2
        '
        Me.txt_SND_TEL2.AllowLower = False
        Me.txt_SND_TEL2.AllowNumber = False
        Me.txt_SND_TEL2.AllowUpper = False
        Me.txt_SND_TEL2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SND_TEL2.HankakuOnly = True
        Me.txt_SND_TEL2.HighlightText = True
        Me.txt_SND_TEL2.Location = New System.Drawing.Point(170, 110)
        Me.txt_SND_TEL2.MaxLength = 20
        Me.txt_SND_TEL2.Name = "txt_SND_TEL2"
        Me.txt_SND_TEL2.Size = New System.Drawing.Size(150, 20)
        Me.txt_SND_TEL2.TabIndex = 8
        Me.txt_SND_TEL2.Text = "03-1234-5678"
        Me.txt_SND_TEL2.ZenkakuOnly = False
        '
        'lbl_SND_TEL2
        '
        Me.lbl_SND_TEL2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SND_TEL2.Location = New System.Drawing.Point(10, 110)
        Me.lbl_SND_TEL2.Name = "lbl_SND_TEL2"
        Me.lbl_SND_TEL2.Size = New System.Drawing.Size(160, 16)
        Me.lbl_SND_TEL2.TabIndex = 24
        Me.lbl_SND_TEL2.Text = "送信代用ＡＰ電話番号"
        '
        'txt_SND_TEL1
        '
        Me.txt_SND_TEL1.AllowLower = False
        Me.txt_SND_TEL1.AllowNumber = False
        Me.txt_SND_TEL1.AllowUpper = False
        Me.txt_SND_TEL1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SND_TEL1.HankakuOnly = True
        Me.txt_SND_TEL1.HighlightText = True
        Me.txt_SND_TEL1.Location = New System.Drawing.Point(170, 80)
        Me.txt_SND_TEL1.MaxLength = 20
        Me.txt_SND_TEL1.Name = "txt_SND_TEL1"
        Me.txt_SND_TEL1.Size = New System.Drawing.Size(150, 20)
        Me.txt_SND_TEL1.TabIndex = 7
        Me.txt_SND_TEL1.Text = "03-1234-5678"
        Me.txt_SND_TEL1.ZenkakuOnly = False
        '
        'txt_SND_KANA
        '
        Me.txt_SND_KANA.AllowLower = False
        Me.txt_SND_KANA.AllowNumber = False
        Me.txt_SND_KANA.AllowUpper = False
        Me.txt_SND_KANA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_SND_KANA.HankakuOnly = True
        Me.txt_SND_KANA.HighlightText = True
        Me.txt_SND_KANA.Location = New System.Drawing.Point(170, 50)
        Me.txt_SND_KANA.MaxLength = 40
        Me.txt_SND_KANA.Name = "txt_SND_KANA"
        Me.txt_SND_KANA.Size = New System.Drawing.Size(300, 20)
        Me.txt_SND_KANA.TabIndex = 6
        Me.txt_SND_KANA.Text = "ｱｱｱｱｱｱｱｱｱｱｲｲｲｲｲｲｲｲｲｲｳｳｳｳｳｳｳｳｳｳｴｴｴｴｴｴｴｴｴｴ"
        Me.txt_SND_KANA.ZenkakuOnly = False
        '
        'lbl_SND_TEL1
        '
        Me.lbl_SND_TEL1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SND_TEL1.Location = New System.Drawing.Point(10, 80)
        Me.lbl_SND_TEL1.Name = "lbl_SND_TEL1"
        Me.lbl_SND_TEL1.Size = New System.Drawing.Size(160, 16)
        Me.lbl_SND_TEL1.TabIndex = 21
        Me.lbl_SND_TEL1.Text = "送信ＡＰ電話番号"
        '
        'lbl_SND_KANA
        '
        Me.lbl_SND_KANA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_SND_KANA.Location = New System.Drawing.Point(10, 50)
        Me.lbl_SND_KANA.Name = "lbl_SND_KANA"
        Me.lbl_SND_KANA.Size = New System.Drawing.Size(160, 16)
        Me.lbl_SND_KANA.TabIndex = 20
        Me.lbl_SND_KANA.Text = "送信側カナ名"
        '
        'grp_RCV
        '
        Me.grp_RCV.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_RCV_KBN, Me.lbl_RCV_KBN, Me.txt_RCV_TEL2, Me.lbl_RCV_TEL2, Me.txt_RCV_TEL1, Me.txt_RCV_KANA, Me.lbl_RCV_TEL1, Me.lbl_RCV_KANA})
        Me.grp_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_RCV.Location = New System.Drawing.Point(48, 8)
        Me.grp_RCV.Name = "grp_RCV"
        Me.grp_RCV.Size = New System.Drawing.Size(500, 150)
        Me.grp_RCV.TabIndex = 20
        Me.grp_RCV.TabStop = False
        Me.grp_RCV.Text = "受信情報"
        '
        'cbo_RCV_KBN
        '
        Me.cbo_RCV_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_RCV_KBN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo_RCV_KBN.ItemHeight = 13
        Me.cbo_RCV_KBN.Items.AddRange(New Object() {"", "0：受信不可", "1：受信可"})
        Me.cbo_RCV_KBN.Location = New System.Drawing.Point(170, 20)
        Me.cbo_RCV_KBN.Name = "cbo_RCV_KBN"
        Me.cbo_RCV_KBN.Size = New System.Drawing.Size(112, 21)
        Me.cbo_RCV_KBN.TabIndex = 1
        '
        'lbl_RCV_KBN
        '
        Me.lbl_RCV_KBN.BackColor = System.Drawing.Color.Beige
        Me.lbl_RCV_KBN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_RCV_KBN.Location = New System.Drawing.Point(10, 20)
        Me.lbl_RCV_KBN.Name = "lbl_RCV_KBN"
        Me.lbl_RCV_KBN.Size = New System.Drawing.Size(160, 16)
        Me.lbl_RCV_KBN.TabIndex = 24
        Me.lbl_RCV_KBN.Text = "受信可否区分"
        '
        'txt_RCV_TEL2
        '
        Me.txt_RCV_TEL2.AllowLower = False
        Me.txt_RCV_TEL2.AllowNumber = False
        Me.txt_RCV_TEL2.AllowUpper = False
        Me.txt_RCV_TEL2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_RCV_TEL2.HankakuOnly = True
        Me.txt_RCV_TEL2.HighlightText = True
        Me.txt_RCV_TEL2.Location = New System.Drawing.Point(170, 110)
        Me.txt_RCV_TEL2.MaxLength = 20
        Me.txt_RCV_TEL2.Name = "txt_RCV_TEL2"
        Me.txt_RCV_TEL2.Size = New System.Drawing.Size(150, 20)
        Me.txt_RCV_TEL2.TabIndex = 4
        Me.txt_RCV_TEL2.Text = "03-1234-5678"
        Me.txt_RCV_TEL2.ZenkakuOnly = False
        '
        'lbl_RCV_TEL2
        '
        Me.lbl_RCV_TEL2.BackColor = System.Drawing.Color.Beige
        Me.lbl_RCV_TEL2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_RCV_TEL2.Location = New System.Drawing.Point(10, 110)
        Me.lbl_RCV_TEL2.Name = "lbl_RCV_TEL2"
        Me.lbl_RCV_TEL2.Size = New System.Drawing.Size(160, 16)
        Me.lbl_RCV_TEL2.TabIndex = 22
        Me.lbl_RCV_TEL2.Text = "受信代用ＡＰ電話番号"
        '
        'txt_RCV_TEL1
        '
        Me.txt_RCV_TEL1.AllowLower = False
        Me.txt_RCV_TEL1.AllowNumber = False
        Me.txt_RCV_TEL1.AllowUpper = False
        Me.txt_RCV_TEL1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_RCV_TEL1.HankakuOnly = True
        Me.txt_RCV_TEL1.HighlightText = True
        Me.txt_RCV_TEL1.Location = New System.Drawing.Point(170, 80)
        Me.txt_RCV_TEL1.MaxLength = 20
        Me.txt_RCV_TEL1.Name = "txt_RCV_TEL1"
        Me.txt_RCV_TEL1.Size = New System.Drawing.Size(150, 20)
        Me.txt_RCV_TEL1.TabIndex = 3
        Me.txt_RCV_TEL1.Text = "03-1234-5678"
        Me.txt_RCV_TEL1.ZenkakuOnly = False
        '
        'txt_RCV_KANA
        '
        Me.txt_RCV_KANA.AllowLower = False
        Me.txt_RCV_KANA.AllowNumber = False
        Me.txt_RCV_KANA.AllowUpper = False
        Me.txt_RCV_KANA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_RCV_KANA.HankakuOnly = True
        Me.txt_RCV_KANA.HighlightText = True
        Me.txt_RCV_KANA.Location = New System.Drawing.Point(170, 50)
        Me.txt_RCV_KANA.MaxLength = 40
        Me.txt_RCV_KANA.Name = "txt_RCV_KANA"
        Me.txt_RCV_KANA.Size = New System.Drawing.Size(300, 20)
        Me.txt_RCV_KANA.TabIndex = 2
        Me.txt_RCV_KANA.Text = "ｱｱｱｱｱｱｱｱｱｱｲｲｲｲｲｲｲｲｲｲｳｳｳｳｳｳｳｳｳｳｴｴｴｴｴｴｴｴｴｴ"
        Me.txt_RCV_KANA.ZenkakuOnly = False
        '
        'lbl_RCV_TEL1
        '
        Me.lbl_RCV_TEL1.BackColor = System.Drawing.Color.Beige
        Me.lbl_RCV_TEL1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_RCV_TEL1.Location = New System.Drawing.Point(10, 80)
        Me.lbl_RCV_TEL1.Name = "lbl_RCV_TEL1"
        Me.lbl_RCV_TEL1.Size = New System.Drawing.Size(160, 16)
        Me.lbl_RCV_TEL1.TabIndex = 19
        Me.lbl_RCV_TEL1.Text = "受信ＡＰ電話番号"
        '
        'lbl_RCV_KANA
        '
        Me.lbl_RCV_KANA.BackColor = System.Drawing.Color.Beige
        Me.lbl_RCV_KANA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_RCV_KANA.Location = New System.Drawing.Point(10, 50)
        Me.lbl_RCV_KANA.Name = "lbl_RCV_KANA"
        Me.lbl_RCV_KANA.Size = New System.Drawing.Size(160, 16)
        Me.lbl_RCV_KANA.TabIndex = 18
        Me.lbl_RCV_KANA.Text = "受信側カナ名"
        '
        'btnPRT
        '
        Me.btnPRT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPRT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPRT.ForeColor = System.Drawing.Color.Blue
        Me.btnPRT.Location = New System.Drawing.Point(430, 340)
        Me.btnPRT.Name = "btnPRT"
        Me.btnPRT.Size = New System.Drawing.Size(120, 30)
        Me.btnPRT.TabIndex = 11
        Me.btnPRT.Text = "送受信先設定"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(580, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBar_Exit.TabIndex = 2
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Tag = "画面を終了します"
        Me.tbbExit.Text = "閉じる"
        '
        'ClsITF010
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITF010"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITF010"
        Me.ctlPanel.ResumeLayout(False)
        Me.grp_SND.ResumeLayout(False)
        Me.grp_RCV.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

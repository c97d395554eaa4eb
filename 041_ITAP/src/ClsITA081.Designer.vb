Partial Class ClsITA081
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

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
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbRtn As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbItiran As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents grpJoken As System.Windows.Forms.GroupBox
    Friend WithEvents grpMesai As System.Windows.Forms.GroupBox
    Friend WithEvents lblNou As System.Windows.Forms.Label
    Friend WithEvents lblWk As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents ctlScrollBar As System.Windows.Forms.VScrollBar
    Friend WithEvents lblKoumoku1 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku2 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku3 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku4 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku8 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku7 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku6 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku5 As System.Windows.Forms.Label
    Friend WithEvents cboTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents tbbPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtKoumoku1_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku2_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku3_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku4_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku5_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku6_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku7_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku8_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku8_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku7_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku6_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku5_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku4_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku3_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku2_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku1_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku8_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku7_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku6_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku5_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku4_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku3_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku2_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku1_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku8_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku7_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku6_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku5_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku4_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku3_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku2_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku1_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku8_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku7_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku6_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku5_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku4_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku3_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku2_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku1_5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku8_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku7_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku6_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku5_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku4_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku3_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku2_6 As System.Windows.Forms.TextBox
    Friend WithEvents txtKoumoku1_6 As System.Windows.Forms.TextBox
    Friend WithEvents lblWk1 As System.Windows.Forms.Label
    Friend WithEvents lblWk2 As System.Windows.Forms.Label
    Friend WithEvents lblWk3 As System.Windows.Forms.Label
    Friend WithEvents lblWk4 As System.Windows.Forms.Label
    Friend WithEvents lblWk5 As System.Windows.Forms.Label
    Friend WithEvents lblWk6 As System.Windows.Forms.Label
    Friend WithEvents lblKoumoku9 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA081))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbRtn = New System.Windows.Forms.ToolBarButton
        Me.tbbItiran = New System.Windows.Forms.ToolBarButton
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpMesai = New System.Windows.Forms.GroupBox
        Me.lblWk6 = New System.Windows.Forms.Label
        Me.lblWk5 = New System.Windows.Forms.Label
        Me.lblWk4 = New System.Windows.Forms.Label
        Me.lblWk3 = New System.Windows.Forms.Label
        Me.lblWk2 = New System.Windows.Forms.Label
        Me.lblWk1 = New System.Windows.Forms.Label
        Me.txtKoumoku8_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku7_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku6_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku5_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku4_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku3_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku2_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku1_6 = New System.Windows.Forms.TextBox
        Me.txtKoumoku8_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku7_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku6_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku5_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku4_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku3_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku2_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku1_5 = New System.Windows.Forms.TextBox
        Me.txtKoumoku8_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku7_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku6_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku5_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku4_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku3_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku2_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku1_4 = New System.Windows.Forms.TextBox
        Me.txtKoumoku8_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku7_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku6_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku5_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku4_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku3_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku2_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku1_3 = New System.Windows.Forms.TextBox
        Me.txtKoumoku8_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku7_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku6_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku5_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku4_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku3_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku2_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku1_2 = New System.Windows.Forms.TextBox
        Me.txtKoumoku8_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku7_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku6_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku5_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku4_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku3_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku2_1 = New System.Windows.Forms.TextBox
        Me.txtKoumoku1_1 = New System.Windows.Forms.TextBox
        Me.ctlScrollBar = New System.Windows.Forms.VScrollBar
        Me.lblKoumoku9 = New System.Windows.Forms.Label
        Me.lblKoumoku8 = New System.Windows.Forms.Label
        Me.lblKoumoku7 = New System.Windows.Forms.Label
        Me.lblKoumoku6 = New System.Windows.Forms.Label
        Me.lblKoumoku5 = New System.Windows.Forms.Label
        Me.lblKoumoku4 = New System.Windows.Forms.Label
        Me.lblKoumoku3 = New System.Windows.Forms.Label
        Me.lblKoumoku2 = New System.Windows.Forms.Label
        Me.lblKoumoku1 = New System.Windows.Forms.Label
        Me.grpJoken = New System.Windows.Forms.GroupBox
        Me.lblWk = New System.Windows.Forms.Label
        Me.cboTo = New System.Windows.Forms.ComboBox
        Me.cboFrom = New System.Windows.Forms.ComboBox
        Me.lblNou = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.grpMesai.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbRtn, Me.tbbItiran, Me.tbbPrint, Me.tbbPreview})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(176, 52)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbRtn
        '
        Me.tbbRtn.ImageIndex = 1
        Me.tbbRtn.Text = "戻る"
        '
        'tbbItiran
        '
        Me.tbbItiran.ImageIndex = 2
        Me.tbbItiran.Text = "一覧"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 3
        Me.tbbPrint.Text = "印刷"
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 4
        Me.tbbPreview.Text = "確認"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(584, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBar_Exit.TabIndex = 1
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpMesai, Me.grpJoken})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 53)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 400)
        Me.Panel1.TabIndex = 2
        '
        'grpMesai
        '
        Me.grpMesai.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWk6, Me.lblWk5, Me.lblWk4, Me.lblWk3, Me.lblWk2, Me.lblWk1, Me.txtKoumoku8_6, Me.txtKoumoku7_6, Me.txtKoumoku6_6, Me.txtKoumoku5_6, Me.txtKoumoku4_6, Me.txtKoumoku3_6, Me.txtKoumoku2_6, Me.txtKoumoku1_6, Me.txtKoumoku8_5, Me.txtKoumoku7_5, Me.txtKoumoku6_5, Me.txtKoumoku5_5, Me.txtKoumoku4_5, Me.txtKoumoku3_5, Me.txtKoumoku2_5, Me.txtKoumoku1_5, Me.txtKoumoku8_4, Me.txtKoumoku7_4, Me.txtKoumoku6_4, Me.txtKoumoku5_4, Me.txtKoumoku4_4, Me.txtKoumoku3_4, Me.txtKoumoku2_4, Me.txtKoumoku1_4, Me.txtKoumoku8_3, Me.txtKoumoku7_3, Me.txtKoumoku6_3, Me.txtKoumoku5_3, Me.txtKoumoku4_3, Me.txtKoumoku3_3, Me.txtKoumoku2_3, Me.txtKoumoku1_3, Me.txtKoumoku8_2, Me.txtKoumoku7_2, Me.txtKoumoku6_2, Me.txtKoumoku5_2, Me.txtKoumoku4_2, Me.txtKoumoku3_2, Me.txtKoumoku2_2, Me.txtKoumoku1_2, Me.txtKoumoku8_1, Me.txtKoumoku7_1, Me.txtKoumoku6_1, Me.txtKoumoku5_1, Me.txtKoumoku4_1, Me.txtKoumoku3_1, Me.txtKoumoku2_1, Me.txtKoumoku1_1, Me.ctlScrollBar, Me.lblKoumoku9, Me.lblKoumoku8, Me.lblKoumoku7, Me.lblKoumoku6, Me.lblKoumoku5, Me.lblKoumoku4, Me.lblKoumoku3, Me.lblKoumoku2, Me.lblKoumoku1})
        Me.grpMesai.Location = New System.Drawing.Point(8, 72)
        Me.grpMesai.Name = "grpMesai"
        Me.grpMesai.Size = New System.Drawing.Size(610, 315)
        Me.grpMesai.TabIndex = 1
        Me.grpMesai.TabStop = False
        Me.grpMesai.Text = "明細情報"
        '
        'lblWk6
        '
        Me.lblWk6.BackColor = System.Drawing.Color.LightGray
        Me.lblWk6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWk6.Location = New System.Drawing.Point(491, 286)
        Me.lblWk6.Name = "lblWk6"
        Me.lblWk6.Size = New System.Drawing.Size(85, 20)
        Me.lblWk6.TabIndex = 425
        '
        'lblWk5
        '
        Me.lblWk5.BackColor = System.Drawing.Color.LightGray
        Me.lblWk5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWk5.Location = New System.Drawing.Point(491, 244)
        Me.lblWk5.Name = "lblWk5"
        Me.lblWk5.Size = New System.Drawing.Size(85, 20)
        Me.lblWk5.TabIndex = 424
        '
        'lblWk4
        '
        Me.lblWk4.BackColor = System.Drawing.Color.LightGray
        Me.lblWk4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWk4.Location = New System.Drawing.Point(492, 202)
        Me.lblWk4.Name = "lblWk4"
        Me.lblWk4.Size = New System.Drawing.Size(85, 20)
        Me.lblWk4.TabIndex = 423
        '
        'lblWk3
        '
        Me.lblWk3.BackColor = System.Drawing.Color.LightGray
        Me.lblWk3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWk3.Location = New System.Drawing.Point(491, 160)
        Me.lblWk3.Name = "lblWk3"
        Me.lblWk3.Size = New System.Drawing.Size(85, 20)
        Me.lblWk3.TabIndex = 422
        '
        'lblWk2
        '
        Me.lblWk2.BackColor = System.Drawing.Color.LightGray
        Me.lblWk2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWk2.Location = New System.Drawing.Point(491, 118)
        Me.lblWk2.Name = "lblWk2"
        Me.lblWk2.Size = New System.Drawing.Size(85, 20)
        Me.lblWk2.TabIndex = 421
        '
        'lblWk1
        '
        Me.lblWk1.BackColor = System.Drawing.Color.LightGray
        Me.lblWk1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWk1.Location = New System.Drawing.Point(490, 76)
        Me.lblWk1.Name = "lblWk1"
        Me.lblWk1.Size = New System.Drawing.Size(85, 20)
        Me.lblWk1.TabIndex = 420
        '
        'txtKoumoku8_6
        '
        Me.txtKoumoku8_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku8_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku8_6.Location = New System.Drawing.Point(409, 286)
        Me.txtKoumoku8_6.Name = "txtKoumoku8_6"
        Me.txtKoumoku8_6.ReadOnly = True
        Me.txtKoumoku8_6.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku8_6.TabIndex = 48
        Me.txtKoumoku8_6.Text = ""
        '
        'txtKoumoku7_6
        '
        Me.txtKoumoku7_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku7_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku7_6.Location = New System.Drawing.Point(328, 286)
        Me.txtKoumoku7_6.Name = "txtKoumoku7_6"
        Me.txtKoumoku7_6.ReadOnly = True
        Me.txtKoumoku7_6.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku7_6.TabIndex = 47
        Me.txtKoumoku7_6.Text = ""
        '
        'txtKoumoku6_6
        '
        Me.txtKoumoku6_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku6_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku6_6.Location = New System.Drawing.Point(5, 286)
        Me.txtKoumoku6_6.Name = "txtKoumoku6_6"
        Me.txtKoumoku6_6.ReadOnly = True
        Me.txtKoumoku6_6.Size = New System.Drawing.Size(323, 20)
        Me.txtKoumoku6_6.TabIndex = 46
        Me.txtKoumoku6_6.Text = ""
        '
        'txtKoumoku5_6
        '
        Me.txtKoumoku5_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku5_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku5_6.Location = New System.Drawing.Point(490, 266)
        Me.txtKoumoku5_6.Name = "txtKoumoku5_6"
        Me.txtKoumoku5_6.ReadOnly = True
        Me.txtKoumoku5_6.Size = New System.Drawing.Size(85, 20)
        Me.txtKoumoku5_6.TabIndex = 45
        Me.txtKoumoku5_6.Text = ""
        '
        'txtKoumoku4_6
        '
        Me.txtKoumoku4_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku4_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku4_6.Location = New System.Drawing.Point(328, 266)
        Me.txtKoumoku4_6.Name = "txtKoumoku4_6"
        Me.txtKoumoku4_6.ReadOnly = True
        Me.txtKoumoku4_6.Size = New System.Drawing.Size(162, 20)
        Me.txtKoumoku4_6.TabIndex = 44
        Me.txtKoumoku4_6.Text = ""
        '
        'txtKoumoku3_6
        '
        Me.txtKoumoku3_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku3_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku3_6.Location = New System.Drawing.Point(207, 266)
        Me.txtKoumoku3_6.Name = "txtKoumoku3_6"
        Me.txtKoumoku3_6.ReadOnly = True
        Me.txtKoumoku3_6.Size = New System.Drawing.Size(120, 20)
        Me.txtKoumoku3_6.TabIndex = 43
        Me.txtKoumoku3_6.Text = ""
        '
        'txtKoumoku2_6
        '
        Me.txtKoumoku2_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku2_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku2_6.Location = New System.Drawing.Point(96, 266)
        Me.txtKoumoku2_6.Name = "txtKoumoku2_6"
        Me.txtKoumoku2_6.ReadOnly = True
        Me.txtKoumoku2_6.Size = New System.Drawing.Size(110, 20)
        Me.txtKoumoku2_6.TabIndex = 42
        Me.txtKoumoku2_6.Text = ""
        '
        'txtKoumoku1_6
        '
        Me.txtKoumoku1_6.BackColor = System.Drawing.Color.White
        Me.txtKoumoku1_6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku1_6.Location = New System.Drawing.Point(5, 266)
        Me.txtKoumoku1_6.Name = "txtKoumoku1_6"
        Me.txtKoumoku1_6.ReadOnly = True
        Me.txtKoumoku1_6.Size = New System.Drawing.Size(90, 20)
        Me.txtKoumoku1_6.TabIndex = 41
        Me.txtKoumoku1_6.Text = ""
        '
        'txtKoumoku8_5
        '
        Me.txtKoumoku8_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku8_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku8_5.Location = New System.Drawing.Point(409, 244)
        Me.txtKoumoku8_5.Name = "txtKoumoku8_5"
        Me.txtKoumoku8_5.ReadOnly = True
        Me.txtKoumoku8_5.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku8_5.TabIndex = 40
        Me.txtKoumoku8_5.Text = ""
        '
        'txtKoumoku7_5
        '
        Me.txtKoumoku7_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku7_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku7_5.Location = New System.Drawing.Point(328, 244)
        Me.txtKoumoku7_5.Name = "txtKoumoku7_5"
        Me.txtKoumoku7_5.ReadOnly = True
        Me.txtKoumoku7_5.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku7_5.TabIndex = 39
        Me.txtKoumoku7_5.Text = ""
        '
        'txtKoumoku6_5
        '
        Me.txtKoumoku6_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku6_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku6_5.Location = New System.Drawing.Point(5, 244)
        Me.txtKoumoku6_5.Name = "txtKoumoku6_5"
        Me.txtKoumoku6_5.ReadOnly = True
        Me.txtKoumoku6_5.Size = New System.Drawing.Size(323, 20)
        Me.txtKoumoku6_5.TabIndex = 38
        Me.txtKoumoku6_5.Text = ""
        '
        'txtKoumoku5_5
        '
        Me.txtKoumoku5_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku5_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku5_5.Location = New System.Drawing.Point(490, 224)
        Me.txtKoumoku5_5.Name = "txtKoumoku5_5"
        Me.txtKoumoku5_5.ReadOnly = True
        Me.txtKoumoku5_5.Size = New System.Drawing.Size(85, 20)
        Me.txtKoumoku5_5.TabIndex = 37
        Me.txtKoumoku5_5.Text = ""
        '
        'txtKoumoku4_5
        '
        Me.txtKoumoku4_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku4_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku4_5.Location = New System.Drawing.Point(328, 224)
        Me.txtKoumoku4_5.Name = "txtKoumoku4_5"
        Me.txtKoumoku4_5.ReadOnly = True
        Me.txtKoumoku4_5.Size = New System.Drawing.Size(162, 20)
        Me.txtKoumoku4_5.TabIndex = 36
        Me.txtKoumoku4_5.Text = ""
        '
        'txtKoumoku3_5
        '
        Me.txtKoumoku3_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku3_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku3_5.Location = New System.Drawing.Point(207, 224)
        Me.txtKoumoku3_5.Name = "txtKoumoku3_5"
        Me.txtKoumoku3_5.ReadOnly = True
        Me.txtKoumoku3_5.Size = New System.Drawing.Size(120, 20)
        Me.txtKoumoku3_5.TabIndex = 35
        Me.txtKoumoku3_5.Text = ""
        '
        'txtKoumoku2_5
        '
        Me.txtKoumoku2_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku2_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku2_5.Location = New System.Drawing.Point(96, 224)
        Me.txtKoumoku2_5.Name = "txtKoumoku2_5"
        Me.txtKoumoku2_5.ReadOnly = True
        Me.txtKoumoku2_5.Size = New System.Drawing.Size(110, 20)
        Me.txtKoumoku2_5.TabIndex = 34
        Me.txtKoumoku2_5.Text = ""
        '
        'txtKoumoku1_5
        '
        Me.txtKoumoku1_5.BackColor = System.Drawing.Color.White
        Me.txtKoumoku1_5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku1_5.Location = New System.Drawing.Point(5, 224)
        Me.txtKoumoku1_5.Name = "txtKoumoku1_5"
        Me.txtKoumoku1_5.ReadOnly = True
        Me.txtKoumoku1_5.Size = New System.Drawing.Size(90, 20)
        Me.txtKoumoku1_5.TabIndex = 33
        Me.txtKoumoku1_5.Text = ""
        '
        'txtKoumoku8_4
        '
        Me.txtKoumoku8_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku8_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku8_4.Location = New System.Drawing.Point(409, 202)
        Me.txtKoumoku8_4.Name = "txtKoumoku8_4"
        Me.txtKoumoku8_4.ReadOnly = True
        Me.txtKoumoku8_4.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku8_4.TabIndex = 32
        Me.txtKoumoku8_4.Text = ""
        '
        'txtKoumoku7_4
        '
        Me.txtKoumoku7_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku7_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku7_4.Location = New System.Drawing.Point(328, 202)
        Me.txtKoumoku7_4.Name = "txtKoumoku7_4"
        Me.txtKoumoku7_4.ReadOnly = True
        Me.txtKoumoku7_4.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku7_4.TabIndex = 31
        Me.txtKoumoku7_4.Text = ""
        '
        'txtKoumoku6_4
        '
        Me.txtKoumoku6_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku6_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku6_4.Location = New System.Drawing.Point(5, 202)
        Me.txtKoumoku6_4.Name = "txtKoumoku6_4"
        Me.txtKoumoku6_4.ReadOnly = True
        Me.txtKoumoku6_4.Size = New System.Drawing.Size(323, 20)
        Me.txtKoumoku6_4.TabIndex = 30
        Me.txtKoumoku6_4.Text = ""
        '
        'txtKoumoku5_4
        '
        Me.txtKoumoku5_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku5_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku5_4.Location = New System.Drawing.Point(490, 182)
        Me.txtKoumoku5_4.Name = "txtKoumoku5_4"
        Me.txtKoumoku5_4.ReadOnly = True
        Me.txtKoumoku5_4.Size = New System.Drawing.Size(85, 20)
        Me.txtKoumoku5_4.TabIndex = 29
        Me.txtKoumoku5_4.Text = ""
        '
        'txtKoumoku4_4
        '
        Me.txtKoumoku4_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku4_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku4_4.Location = New System.Drawing.Point(328, 182)
        Me.txtKoumoku4_4.Name = "txtKoumoku4_4"
        Me.txtKoumoku4_4.ReadOnly = True
        Me.txtKoumoku4_4.Size = New System.Drawing.Size(162, 20)
        Me.txtKoumoku4_4.TabIndex = 28
        Me.txtKoumoku4_4.Text = ""
        '
        'txtKoumoku3_4
        '
        Me.txtKoumoku3_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku3_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku3_4.Location = New System.Drawing.Point(207, 182)
        Me.txtKoumoku3_4.Name = "txtKoumoku3_4"
        Me.txtKoumoku3_4.ReadOnly = True
        Me.txtKoumoku3_4.Size = New System.Drawing.Size(120, 20)
        Me.txtKoumoku3_4.TabIndex = 27
        Me.txtKoumoku3_4.Text = ""
        '
        'txtKoumoku2_4
        '
        Me.txtKoumoku2_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku2_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku2_4.Location = New System.Drawing.Point(96, 182)
        Me.txtKoumoku2_4.Name = "txtKoumoku2_4"
        Me.txtKoumoku2_4.ReadOnly = True
        Me.txtKoumoku2_4.Size = New System.Drawing.Size(110, 20)
        Me.txtKoumoku2_4.TabIndex = 26
        Me.txtKoumoku2_4.Text = ""
        '
        'txtKoumoku1_4
        '
        Me.txtKoumoku1_4.BackColor = System.Drawing.Color.White
        Me.txtKoumoku1_4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku1_4.Location = New System.Drawing.Point(5, 182)
        Me.txtKoumoku1_4.Name = "txtKoumoku1_4"
        Me.txtKoumoku1_4.ReadOnly = True
        Me.txtKoumoku1_4.Size = New System.Drawing.Size(90, 20)
        Me.txtKoumoku1_4.TabIndex = 25
        Me.txtKoumoku1_4.Text = ""
        '
        'txtKoumoku8_3
        '
        Me.txtKoumoku8_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku8_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku8_3.Location = New System.Drawing.Point(409, 160)
        Me.txtKoumoku8_3.Name = "txtKoumoku8_3"
        Me.txtKoumoku8_3.ReadOnly = True
        Me.txtKoumoku8_3.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku8_3.TabIndex = 24
        Me.txtKoumoku8_3.Text = ""
        '
        'txtKoumoku7_3
        '
        Me.txtKoumoku7_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku7_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku7_3.Location = New System.Drawing.Point(328, 160)
        Me.txtKoumoku7_3.Name = "txtKoumoku7_3"
        Me.txtKoumoku7_3.ReadOnly = True
        Me.txtKoumoku7_3.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku7_3.TabIndex = 23
        Me.txtKoumoku7_3.Text = ""
        '
        'txtKoumoku6_3
        '
        Me.txtKoumoku6_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku6_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku6_3.Location = New System.Drawing.Point(5, 160)
        Me.txtKoumoku6_3.Name = "txtKoumoku6_3"
        Me.txtKoumoku6_3.ReadOnly = True
        Me.txtKoumoku6_3.Size = New System.Drawing.Size(323, 20)
        Me.txtKoumoku6_3.TabIndex = 22
        Me.txtKoumoku6_3.Text = ""
        '
        'txtKoumoku5_3
        '
        Me.txtKoumoku5_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku5_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku5_3.Location = New System.Drawing.Point(490, 140)
        Me.txtKoumoku5_3.Name = "txtKoumoku5_3"
        Me.txtKoumoku5_3.ReadOnly = True
        Me.txtKoumoku5_3.Size = New System.Drawing.Size(85, 20)
        Me.txtKoumoku5_3.TabIndex = 21
        Me.txtKoumoku5_3.Text = ""
        '
        'txtKoumoku4_3
        '
        Me.txtKoumoku4_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku4_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku4_3.Location = New System.Drawing.Point(328, 140)
        Me.txtKoumoku4_3.Name = "txtKoumoku4_3"
        Me.txtKoumoku4_3.ReadOnly = True
        Me.txtKoumoku4_3.Size = New System.Drawing.Size(162, 20)
        Me.txtKoumoku4_3.TabIndex = 20
        Me.txtKoumoku4_3.Text = ""
        '
        'txtKoumoku3_3
        '
        Me.txtKoumoku3_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku3_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku3_3.Location = New System.Drawing.Point(207, 140)
        Me.txtKoumoku3_3.Name = "txtKoumoku3_3"
        Me.txtKoumoku3_3.ReadOnly = True
        Me.txtKoumoku3_3.Size = New System.Drawing.Size(120, 20)
        Me.txtKoumoku3_3.TabIndex = 19
        Me.txtKoumoku3_3.Text = ""
        '
        'txtKoumoku2_3
        '
        Me.txtKoumoku2_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku2_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku2_3.Location = New System.Drawing.Point(96, 140)
        Me.txtKoumoku2_3.Name = "txtKoumoku2_3"
        Me.txtKoumoku2_3.ReadOnly = True
        Me.txtKoumoku2_3.Size = New System.Drawing.Size(110, 20)
        Me.txtKoumoku2_3.TabIndex = 18
        Me.txtKoumoku2_3.Text = ""
        '
        'txtKoumoku1_3
        '
        Me.txtKoumoku1_3.BackColor = System.Drawing.Color.White
        Me.txtKoumoku1_3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku1_3.Location = New System.Drawing.Point(5, 140)
        Me.txtKoumoku1_3.Name = "txtKoumoku1_3"
        Me.txtKoumoku1_3.ReadOnly = True
        Me.txtKoumoku1_3.Size = New System.Drawing.Size(90, 20)
        Me.txtKoumoku1_3.TabIndex = 17
        Me.txtKoumoku1_3.Text = ""
        '
        'txtKoumoku8_2
        '
        Me.txtKoumoku8_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku8_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku8_2.Location = New System.Drawing.Point(409, 118)
        Me.txtKoumoku8_2.Name = "txtKoumoku8_2"
        Me.txtKoumoku8_2.ReadOnly = True
        Me.txtKoumoku8_2.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku8_2.TabIndex = 16
        Me.txtKoumoku8_2.Text = ""
        '
        'txtKoumoku7_2
        '
        Me.txtKoumoku7_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku7_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku7_2.Location = New System.Drawing.Point(328, 118)
        Me.txtKoumoku7_2.Name = "txtKoumoku7_2"
        Me.txtKoumoku7_2.ReadOnly = True
        Me.txtKoumoku7_2.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku7_2.TabIndex = 15
        Me.txtKoumoku7_2.Text = ""
        '
        'txtKoumoku6_2
        '
        Me.txtKoumoku6_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku6_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku6_2.Location = New System.Drawing.Point(5, 118)
        Me.txtKoumoku6_2.Name = "txtKoumoku6_2"
        Me.txtKoumoku6_2.ReadOnly = True
        Me.txtKoumoku6_2.Size = New System.Drawing.Size(323, 20)
        Me.txtKoumoku6_2.TabIndex = 14
        Me.txtKoumoku6_2.Text = ""
        '
        'txtKoumoku5_2
        '
        Me.txtKoumoku5_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku5_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku5_2.Location = New System.Drawing.Point(490, 98)
        Me.txtKoumoku5_2.Name = "txtKoumoku5_2"
        Me.txtKoumoku5_2.ReadOnly = True
        Me.txtKoumoku5_2.Size = New System.Drawing.Size(85, 20)
        Me.txtKoumoku5_2.TabIndex = 13
        Me.txtKoumoku5_2.Text = ""
        '
        'txtKoumoku4_2
        '
        Me.txtKoumoku4_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku4_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku4_2.Location = New System.Drawing.Point(328, 98)
        Me.txtKoumoku4_2.Name = "txtKoumoku4_2"
        Me.txtKoumoku4_2.ReadOnly = True
        Me.txtKoumoku4_2.Size = New System.Drawing.Size(162, 20)
        Me.txtKoumoku4_2.TabIndex = 12
        Me.txtKoumoku4_2.Text = ""
        '
        'txtKoumoku3_2
        '
        Me.txtKoumoku3_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku3_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku3_2.Location = New System.Drawing.Point(207, 98)
        Me.txtKoumoku3_2.Name = "txtKoumoku3_2"
        Me.txtKoumoku3_2.ReadOnly = True
        Me.txtKoumoku3_2.Size = New System.Drawing.Size(120, 20)
        Me.txtKoumoku3_2.TabIndex = 11
        Me.txtKoumoku3_2.Text = ""
        '
        'txtKoumoku2_2
        '
        Me.txtKoumoku2_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku2_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku2_2.Location = New System.Drawing.Point(96, 98)
        Me.txtKoumoku2_2.Name = "txtKoumoku2_2"
        Me.txtKoumoku2_2.ReadOnly = True
        Me.txtKoumoku2_2.Size = New System.Drawing.Size(110, 20)
        Me.txtKoumoku2_2.TabIndex = 10
        Me.txtKoumoku2_2.Text = ""
        '
        'txtKoumoku1_2
        '
        Me.txtKoumoku1_2.BackColor = System.Drawing.Color.White
        Me.txtKoumoku1_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku1_2.Location = New System.Drawing.Point(5, 98)
        Me.txtKoumoku1_2.Name = "txtKoumoku1_2"
        Me.txtKoumoku1_2.ReadOnly = True
        Me.txtKoumoku1_2.Size = New System.Drawing.Size(90, 20)
        Me.txtKoumoku1_2.TabIndex = 9
        Me.txtKoumoku1_2.Text = ""
        '
        'txtKoumoku8_1
        '
        Me.txtKoumoku8_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku8_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku8_1.Location = New System.Drawing.Point(409, 76)
        Me.txtKoumoku8_1.Name = "txtKoumoku8_1"
        Me.txtKoumoku8_1.ReadOnly = True
        Me.txtKoumoku8_1.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku8_1.TabIndex = 8
        Me.txtKoumoku8_1.Text = ""
        '
        'txtKoumoku7_1
        '
        Me.txtKoumoku7_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku7_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku7_1.Location = New System.Drawing.Point(328, 76)
        Me.txtKoumoku7_1.Name = "txtKoumoku7_1"
        Me.txtKoumoku7_1.ReadOnly = True
        Me.txtKoumoku7_1.Size = New System.Drawing.Size(81, 20)
        Me.txtKoumoku7_1.TabIndex = 7
        Me.txtKoumoku7_1.Text = ""
        '
        'txtKoumoku6_1
        '
        Me.txtKoumoku6_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku6_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku6_1.Location = New System.Drawing.Point(5, 76)
        Me.txtKoumoku6_1.Name = "txtKoumoku6_1"
        Me.txtKoumoku6_1.ReadOnly = True
        Me.txtKoumoku6_1.Size = New System.Drawing.Size(323, 20)
        Me.txtKoumoku6_1.TabIndex = 6
        Me.txtKoumoku6_1.Text = ""
        '
        'txtKoumoku5_1
        '
        Me.txtKoumoku5_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku5_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku5_1.Location = New System.Drawing.Point(490, 56)
        Me.txtKoumoku5_1.Name = "txtKoumoku5_1"
        Me.txtKoumoku5_1.ReadOnly = True
        Me.txtKoumoku5_1.Size = New System.Drawing.Size(85, 20)
        Me.txtKoumoku5_1.TabIndex = 5
        Me.txtKoumoku5_1.Text = ""
        '
        'txtKoumoku4_1
        '
        Me.txtKoumoku4_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku4_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku4_1.Location = New System.Drawing.Point(328, 56)
        Me.txtKoumoku4_1.Name = "txtKoumoku4_1"
        Me.txtKoumoku4_1.ReadOnly = True
        Me.txtKoumoku4_1.Size = New System.Drawing.Size(162, 20)
        Me.txtKoumoku4_1.TabIndex = 4
        Me.txtKoumoku4_1.Text = ""
        '
        'txtKoumoku3_1
        '
        Me.txtKoumoku3_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku3_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku3_1.Location = New System.Drawing.Point(207, 56)
        Me.txtKoumoku3_1.Name = "txtKoumoku3_1"
        Me.txtKoumoku3_1.ReadOnly = True
        Me.txtKoumoku3_1.Size = New System.Drawing.Size(120, 20)
        Me.txtKoumoku3_1.TabIndex = 3
        Me.txtKoumoku3_1.Text = ""
        '
        'txtKoumoku2_1
        '
        Me.txtKoumoku2_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku2_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku2_1.Location = New System.Drawing.Point(96, 56)
        Me.txtKoumoku2_1.Name = "txtKoumoku2_1"
        Me.txtKoumoku2_1.ReadOnly = True
        Me.txtKoumoku2_1.Size = New System.Drawing.Size(110, 20)
        Me.txtKoumoku2_1.TabIndex = 2
        Me.txtKoumoku2_1.Text = ""
        '
        'txtKoumoku1_1
        '
        Me.txtKoumoku1_1.BackColor = System.Drawing.Color.White
        Me.txtKoumoku1_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKoumoku1_1.Location = New System.Drawing.Point(5, 56)
        Me.txtKoumoku1_1.Name = "txtKoumoku1_1"
        Me.txtKoumoku1_1.ReadOnly = True
        Me.txtKoumoku1_1.Size = New System.Drawing.Size(90, 20)
        Me.txtKoumoku1_1.TabIndex = 1
        Me.txtKoumoku1_1.Text = ""
        '
        'ctlScrollBar
        '
        Me.ctlScrollBar.Location = New System.Drawing.Point(575, 57)
        Me.ctlScrollBar.Name = "ctlScrollBar"
        Me.ctlScrollBar.Size = New System.Drawing.Size(16, 249)
        Me.ctlScrollBar.TabIndex = 365
        '
        'lblKoumoku9
        '
        Me.lblKoumoku9.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku9.Location = New System.Drawing.Point(490, 35)
        Me.lblKoumoku9.Name = "lblKoumoku9"
        Me.lblKoumoku9.Size = New System.Drawing.Size(85, 21)
        Me.lblKoumoku9.TabIndex = 261
        Me.lblKoumoku9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku8
        '
        Me.lblKoumoku8.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku8.Location = New System.Drawing.Point(409, 35)
        Me.lblKoumoku8.Name = "lblKoumoku8"
        Me.lblKoumoku8.Size = New System.Drawing.Size(80, 21)
        Me.lblKoumoku8.TabIndex = 260
        Me.lblKoumoku8.Text = "サイズ"
        Me.lblKoumoku8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku7
        '
        Me.lblKoumoku7.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku7.Location = New System.Drawing.Point(328, 35)
        Me.lblKoumoku7.Name = "lblKoumoku7"
        Me.lblKoumoku7.Size = New System.Drawing.Size(80, 21)
        Me.lblKoumoku7.TabIndex = 259
        Me.lblKoumoku7.Text = "カラー"
        Me.lblKoumoku7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku6
        '
        Me.lblKoumoku6.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku6.Location = New System.Drawing.Point(5, 35)
        Me.lblKoumoku6.Name = "lblKoumoku6"
        Me.lblKoumoku6.Size = New System.Drawing.Size(322, 21)
        Me.lblKoumoku6.TabIndex = 258
        Me.lblKoumoku6.Text = "クラス名"
        Me.lblKoumoku6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku5
        '
        Me.lblKoumoku5.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku5.Location = New System.Drawing.Point(490, 14)
        Me.lblKoumoku5.Name = "lblKoumoku5"
        Me.lblKoumoku5.Size = New System.Drawing.Size(85, 21)
        Me.lblKoumoku5.TabIndex = 257
        Me.lblKoumoku5.Text = "発注数合計"
        Me.lblKoumoku5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku4
        '
        Me.lblKoumoku4.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku4.Location = New System.Drawing.Point(328, 14)
        Me.lblKoumoku4.Name = "lblKoumoku4"
        Me.lblKoumoku4.Size = New System.Drawing.Size(161, 21)
        Me.lblKoumoku4.TabIndex = 256
        Me.lblKoumoku4.Text = "SKU"
        Me.lblKoumoku4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku3
        '
        Me.lblKoumoku3.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku3.Location = New System.Drawing.Point(207, 14)
        Me.lblKoumoku3.Name = "lblKoumoku3"
        Me.lblKoumoku3.Size = New System.Drawing.Size(120, 21)
        Me.lblKoumoku3.TabIndex = 255
        Me.lblKoumoku3.Text = "JANコード"
        Me.lblKoumoku3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku2
        '
        Me.lblKoumoku2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku2.Location = New System.Drawing.Point(96, 14)
        Me.lblKoumoku2.Name = "lblKoumoku2"
        Me.lblKoumoku2.Size = New System.Drawing.Size(110, 21)
        Me.lblKoumoku2.TabIndex = 254
        Me.lblKoumoku2.Text = "取引先コメント"
        Me.lblKoumoku2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKoumoku1
        '
        Me.lblKoumoku1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKoumoku1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoumoku1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoumoku1.Location = New System.Drawing.Point(5, 14)
        Me.lblKoumoku1.Name = "lblKoumoku1"
        Me.lblKoumoku1.Size = New System.Drawing.Size(90, 21)
        Me.lblKoumoku1.TabIndex = 253
        Me.lblKoumoku1.Text = "取引先品番"
        Me.lblKoumoku1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpJoken
        '
        Me.grpJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblWk, Me.cboTo, Me.cboFrom, Me.lblNou})
        Me.grpJoken.Location = New System.Drawing.Point(8, 8)
        Me.grpJoken.Name = "grpJoken"
        Me.grpJoken.Size = New System.Drawing.Size(610, 60)
        Me.grpJoken.TabIndex = 0
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "検索条件"
        '
        'lblWk
        '
        Me.lblWk.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWk.Location = New System.Drawing.Point(229, 26)
        Me.lblWk.Name = "lblWk"
        Me.lblWk.Size = New System.Drawing.Size(30, 18)
        Me.lblWk.TabIndex = 3
        Me.lblWk.Text = "～"
        '
        'cboTo
        '
        Me.cboTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTo.Location = New System.Drawing.Point(270, 25)
        Me.cboTo.Name = "cboTo"
        Me.cboTo.Size = New System.Drawing.Size(142, 20)
        Me.cboTo.TabIndex = 2
        '
        'cboFrom
        '
        Me.cboFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrom.Location = New System.Drawing.Point(65, 25)
        Me.cboFrom.Name = "cboFrom"
        Me.cboFrom.Size = New System.Drawing.Size(142, 20)
        Me.cboFrom.TabIndex = 1
        '
        'lblNou
        '
        Me.lblNou.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNou.Location = New System.Drawing.Point(17, 25)
        Me.lblNou.Name = "lblNou"
        Me.lblNou.Size = New System.Drawing.Size(50, 18)
        Me.lblNou.TabIndex = 0
        Me.lblNou.Text = "納品日"
        '
        'ClsITA081
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1, Me.ctlToolBar_Exit, Me.ctlToolBar})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITA081"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITA081"
        Me.Panel1.ResumeLayout(False)
        Me.grpMesai.ResumeLayout(False)
        Me.grpJoken.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

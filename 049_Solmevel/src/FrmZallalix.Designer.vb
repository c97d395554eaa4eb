Partial Class FrmZallalix
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanelSellect As System.Windows.Forms.Panel
    Friend WithEvents ctlPanelMenu As System.Windows.Forms.Panel
    Friend WithEvents cboVender As System.Windows.Forms.ComboBox
    Friend WithEvents cboChain As System.Windows.Forms.ComboBox
    Friend WithEvents lblVender As System.Windows.Forms.Label
    Friend WithEvents lblChain As System.Windows.Forms.Label
    Protected WithEvents Button15 As System.Windows.Forms.Button
    Protected WithEvents Button14 As System.Windows.Forms.Button
    Protected WithEvents Button13 As System.Windows.Forms.Button
    Protected WithEvents Button12 As System.Windows.Forms.Button
    Protected WithEvents Button11 As System.Windows.Forms.Button
    Protected WithEvents Button10 As System.Windows.Forms.Button
    Protected WithEvents Button9 As System.Windows.Forms.Button
    Protected WithEvents Button8 As System.Windows.Forms.Button
    Protected WithEvents Button7 As System.Windows.Forms.Button
    Protected WithEvents Button6 As System.Windows.Forms.Button
    Protected WithEvents Button5 As System.Windows.Forms.Button
    Protected WithEvents Button4 As System.Windows.Forms.Button
    Protected WithEvents Button3 As System.Windows.Forms.Button
    Protected WithEvents Button2 As System.Windows.Forms.Button
    Protected WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ImageListNew As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarEnd As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarMaster As System.Windows.Forms.ToolBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblCopyRight As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tobtnHistory As System.Windows.Forms.ToolBarButton
    Friend WithEvents tobtnSystem As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents lblTrial As System.Windows.Forms.Label
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmZallalix))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanelSellect = New System.Windows.Forms.Panel()
        Me.lblTrial = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblChain = New System.Windows.Forms.Label()
        Me.lblVender = New System.Windows.Forms.Label()
        Me.cboChain = New System.Windows.Forms.ComboBox()
        Me.cboVender = New System.Windows.Forms.ComboBox()
        Me.ctlPanelMenu = New System.Windows.Forms.Panel()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ImageListNew = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarEnd = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolBarMaster = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tobtnSystem = New System.Windows.Forms.ToolBarButton()
        Me.tobtnHistory = New System.Windows.Forms.ToolBarButton()
        Me.ctlPanelSellect.SuspendLayout()
        Me.ctlPanelMenu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlPanelSellect
        '
        Me.ctlPanelSellect.BackColor = System.Drawing.Color.Transparent
        Me.ctlPanelSellect.Controls.Add(Me.lblTrial)
        Me.ctlPanelSellect.Controls.Add(Me.lblVersion)
        Me.ctlPanelSellect.Controls.Add(Me.Label2)
        Me.ctlPanelSellect.Controls.Add(Me.Label1)
        Me.ctlPanelSellect.ForeColor = System.Drawing.Color.Blue
        Me.ctlPanelSellect.Location = New System.Drawing.Point(153, 0)
        Me.ctlPanelSellect.Name = "ctlPanelSellect"
        Me.ctlPanelSellect.Size = New System.Drawing.Size(396, 131)
        Me.ctlPanelSellect.TabIndex = 1
        '
        'lblTrial
        '
        Me.lblTrial.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTrial.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrial.Location = New System.Drawing.Point(563, 30)
        Me.lblTrial.Name = "lblTrial"
        Me.lblTrial.Size = New System.Drawing.Size(114, 30)
        Me.lblTrial.TabIndex = 3
        Me.lblTrial.Text = "試用版"
        Me.lblTrial.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Gray
        Me.lblVersion.Location = New System.Drawing.Point(579, 75)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(73, 17)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.Text = "4.0.0"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(516, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "version"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Beige
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(25, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(351, 122)
        Me.Label1.TabIndex = 0
        '
        'lblChain
        '
        Me.lblChain.AutoSize = True
        Me.lblChain.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblChain.Location = New System.Drawing.Point(261, 20)
        Me.lblChain.Name = "lblChain"
        Me.lblChain.Size = New System.Drawing.Size(45, 15)
        Me.lblChain.TabIndex = 3
        Me.lblChain.Text = "lblChain"
        '
        'lblVender
        '
        Me.lblVender.AutoSize = True
        Me.lblVender.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblVender.Location = New System.Drawing.Point(264, 50)
        Me.lblVender.Name = "lblVender"
        Me.lblVender.Size = New System.Drawing.Size(53, 15)
        Me.lblVender.TabIndex = 2
        Me.lblVender.Text = "lblVender"
        '
        'cboChain
        '
        Me.cboChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChain.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboChain.Location = New System.Drawing.Point(344, 16)
        Me.cboChain.Name = "cboChain"
        Me.cboChain.Size = New System.Drawing.Size(300, 20)
        Me.cboChain.TabIndex = 0
        '
        'cboVender
        '
        Me.cboVender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVender.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboVender.Location = New System.Drawing.Point(345, 49)
        Me.cboVender.Name = "cboVender"
        Me.cboVender.Size = New System.Drawing.Size(300, 20)
        Me.cboVender.TabIndex = 1
        '
        'ctlPanelMenu
        '
        Me.ctlPanelMenu.BackColor = System.Drawing.Color.Transparent
        Me.ctlPanelMenu.Controls.Add(Me.lblCopyRight)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox10)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox7)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox8)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox9)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox2)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox3)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox4)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox5)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox6)
        Me.ctlPanelMenu.Controls.Add(Me.PictureBox1)
        Me.ctlPanelMenu.Controls.Add(Me.Button15)
        Me.ctlPanelMenu.Controls.Add(Me.Button14)
        Me.ctlPanelMenu.Controls.Add(Me.Button13)
        Me.ctlPanelMenu.Controls.Add(Me.Button12)
        Me.ctlPanelMenu.Controls.Add(Me.Button11)
        Me.ctlPanelMenu.Controls.Add(Me.Button10)
        Me.ctlPanelMenu.Controls.Add(Me.Button9)
        Me.ctlPanelMenu.Controls.Add(Me.Button8)
        Me.ctlPanelMenu.Controls.Add(Me.Button7)
        Me.ctlPanelMenu.Controls.Add(Me.Button6)
        Me.ctlPanelMenu.Controls.Add(Me.Button5)
        Me.ctlPanelMenu.Controls.Add(Me.Button4)
        Me.ctlPanelMenu.Controls.Add(Me.Button3)
        Me.ctlPanelMenu.Controls.Add(Me.Button2)
        Me.ctlPanelMenu.Controls.Add(Me.Button1)
        Me.ctlPanelMenu.Controls.Add(Me.cboVender)
        Me.ctlPanelMenu.Controls.Add(Me.cboChain)
        Me.ctlPanelMenu.Controls.Add(Me.lblChain)
        Me.ctlPanelMenu.Controls.Add(Me.lblVender)
        Me.ctlPanelMenu.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.ctlPanelMenu.Location = New System.Drawing.Point(12, 128)
        Me.ctlPanelMenu.Name = "ctlPanelMenu"
        Me.ctlPanelMenu.Size = New System.Drawing.Size(744, 381)
        Me.ctlPanelMenu.TabIndex = 2
        '
        'lblCopyRight
        '
        Me.lblCopyRight.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCopyRight.ForeColor = System.Drawing.Color.Black
        Me.lblCopyRight.Location = New System.Drawing.Point(194, 349)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblCopyRight.Size = New System.Drawing.Size(504, 10)
        Me.lblCopyRight.TabIndex = 3
        Me.lblCopyRight.Text = "SAMPLE SOFT"
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(15, 88)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(18, 240)
        Me.PictureBox10.TabIndex = 45
        Me.PictureBox10.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(682, 89)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(20, 240)
        Me.PictureBox7.TabIndex = 42
        Me.PictureBox7.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(442, 88)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(75, 240)
        Me.PictureBox8.TabIndex = 43
        Me.PictureBox8.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(201, 88)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(76, 239)
        Me.PictureBox9.TabIndex = 44
        Me.PictureBox9.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(18, 127)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(680, 18)
        Me.PictureBox2.TabIndex = 37
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(17, 177)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(680, 18)
        Me.PictureBox3.TabIndex = 38
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(20, 227)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(680, 18)
        Me.PictureBox4.TabIndex = 39
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(26, 276)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(680, 19)
        Me.PictureBox5.TabIndex = 40
        Me.PictureBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(18, 326)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(680, 12)
        Me.PictureBox6.TabIndex = 41
        Me.PictureBox6.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(18, 90)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(680, 5)
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Transparent
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button15.ForeColor = System.Drawing.Color.Blue
        Me.Button15.Image = CType(resources.GetObject("Button15.Image"), System.Drawing.Image)
        Me.Button15.Location = New System.Drawing.Point(512, 290)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(179, 42)
        Me.Button15.TabIndex = 35
        Me.Button15.Text = "Button15"
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Transparent
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button14.ForeColor = System.Drawing.Color.Blue
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.Location = New System.Drawing.Point(512, 240)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(179, 42)
        Me.Button14.TabIndex = 34
        Me.Button14.Text = "Button14"
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Transparent
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button13.ForeColor = System.Drawing.Color.Blue
        Me.Button13.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.Button13.Location = New System.Drawing.Point(512, 190)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(179, 42)
        Me.Button13.TabIndex = 33
        Me.Button13.Text = "Button13"
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Transparent
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button12.ForeColor = System.Drawing.Color.Blue
        Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
        Me.Button12.Location = New System.Drawing.Point(512, 140)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(179, 42)
        Me.Button12.TabIndex = 32
        Me.Button12.Text = "Button12"
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Transparent
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button11.ForeColor = System.Drawing.Color.Blue
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.Location = New System.Drawing.Point(512, 90)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(179, 42)
        Me.Button11.TabIndex = 31
        Me.Button11.Text = "Button11"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Transparent
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button10.ForeColor = System.Drawing.Color.Blue
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(272, 290)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(179, 42)
        Me.Button10.TabIndex = 29
        Me.Button10.Text = "Button10"
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Transparent
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.ForeColor = System.Drawing.Color.Blue
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(272, 240)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(179, 42)
        Me.Button9.TabIndex = 28
        Me.Button9.Text = "Button9"
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Transparent
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.ForeColor = System.Drawing.Color.Blue
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.Location = New System.Drawing.Point(27, 190)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(179, 42)
        Me.Button8.TabIndex = 27
        Me.Button8.Text = "Button8"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Transparent
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.ForeColor = System.Drawing.Color.Blue
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.Location = New System.Drawing.Point(272, 140)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(179, 42)
        Me.Button7.TabIndex = 26
        Me.Button7.Text = "Button7"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.ForeColor = System.Drawing.Color.Blue
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(272, 90)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(179, 42)
        Me.Button6.TabIndex = 25
        Me.Button6.Text = "Button6"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.ForeColor = System.Drawing.Color.Blue
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(27, 290)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(179, 42)
        Me.Button5.TabIndex = 24
        Me.Button5.Text = "Button5"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.ForeColor = System.Drawing.Color.Blue
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(27, 240)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(179, 42)
        Me.Button4.TabIndex = 23
        Me.Button4.Text = "Button4"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.ForeColor = System.Drawing.Color.Blue
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(272, 190)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(179, 42)
        Me.Button3.TabIndex = 22
        Me.Button3.Text = "Button3"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(27, 140)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(179, 42)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Button2"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(27, 90)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(179, 42)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "Button1"
        '
        'ImageListNew
        '
        Me.ImageListNew.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListNew.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageListNew.ImageStream = CType(resources.GetObject("ImageListNew.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNew.TransparentColor = System.Drawing.Color.DarkSeaGreen
        '
        'ToolBarEnd
        '
        Me.ToolBarEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBarEnd.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBarEnd.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton5})
        Me.ToolBarEnd.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBarEnd.Divider = False
        Me.ToolBarEnd.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarEnd.DropDownArrows = True
        Me.ToolBarEnd.ImageList = Me.ImageListNew
        Me.ToolBarEnd.Location = New System.Drawing.Point(742, 419)
        Me.ToolBarEnd.Name = "ToolBarEnd"
        Me.ToolBarEnd.ShowToolTips = True
        Me.ToolBarEnd.Size = New System.Drawing.Size(50, 55)
        Me.ToolBarEnd.TabIndex = 3
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ImageIndex = 9
        Me.ToolBarButton5.Text = "閉じる"
        Me.ToolBarButton5.ToolTipText = "quateRen/AEを終了します"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ctlPanelSellect)
        Me.Panel1.Controls.Add(Me.ctlPanelMenu)
        Me.Panel1.Location = New System.Drawing.Point(-15, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(723, 501)
        Me.Panel1.TabIndex = 1
        '
        'ToolBarMaster
        '
        Me.ToolBarMaster.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBarMaster.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBarMaster.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton3})
        Me.ToolBarMaster.ButtonSize = New System.Drawing.Size(35, 40)
        Me.ToolBarMaster.Divider = False
        Me.ToolBarMaster.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarMaster.DropDownArrows = True
        Me.ToolBarMaster.ImageList = Me.ImageList1
        Me.ToolBarMaster.Location = New System.Drawing.Point(716, 130)
        Me.ToolBarMaster.Name = "ToolBarMaster"
        Me.ToolBarMaster.ShowToolTips = True
        Me.ToolBarMaster.Size = New System.Drawing.Size(99, 51)
        Me.ToolBarMaster.TabIndex = 4
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Text = "利用会社の登録"
        Me.ToolBarButton3.ToolTipText = "利用会社登録画面を表示します"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(28, 28)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tobtnSystem, Me.tobtnHistory})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(35, 40)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ImageListNew
        Me.ctlToolBar.Location = New System.Drawing.Point(724, 22)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(77, 106)
        Me.ctlToolBar.TabIndex = 5
        '
        'tobtnSystem
        '
        Me.tobtnSystem.ImageIndex = 7
        Me.tobtnSystem.Text = "ｼｽﾃﾑ情報"
        Me.tobtnSystem.ToolTipText = "サポートツールを起動します"
        '
        'tobtnHistory
        '
        Me.tobtnHistory.ImageIndex = 6
        Me.tobtnHistory.Text = "全履歴照会"
        Me.tobtnHistory.ToolTipText = "全ﾁｪｰﾝの履歴情報を表示します"
        '
        'FrmZallalix
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(815, 497)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Controls.Add(Me.ToolBarMaster)
        Me.Controls.Add(Me.ToolBarEnd)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmZallalix"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zallalix"
        Me.ctlPanelSellect.ResumeLayout(False)
        Me.ctlPanelMenu.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

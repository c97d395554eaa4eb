<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7SetupUser
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7SetupUser))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MenuList = New System.Windows.Forms.ToolBar
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel03 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSave_Shipment = New System.Windows.Forms.Button
        Me.grpShipmentPackingCreateCondition = New System.Windows.Forms.GroupBox
        Me.rdbCondition3 = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.rdbCondition2 = New System.Windows.Forms.RadioButton
        Me.rdbCondition1 = New System.Windows.Forms.RadioButton
        Me.grpShipmentType = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.rdbShipmentType3 = New System.Windows.Forms.RadioButton
        Me.rdbShipmentType2 = New System.Windows.Forms.RadioButton
        Me.rdbShipmentType1 = New System.Windows.Forms.RadioButton
        Me.Panel01 = New System.Windows.Forms.Panel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.cboProtcol = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel02 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnSave_TestKbn = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.rbTestKbn_4 = New System.Windows.Forms.RadioButton
        Me.rbTestKbn_3 = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.rbTestKbn_2 = New System.Windows.Forms.RadioButton
        Me.rbTestKbn_1 = New System.Windows.Forms.RadioButton
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.grpShipmentSend = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.rdbShipmentSend2 = New System.Windows.Forms.RadioButton
        Me.rdbShipmentSend1 = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel03.SuspendLayout()
        Me.grpShipmentPackingCreateCondition.SuspendLayout()
        Me.grpShipmentType.SuspendLayout()
        Me.Panel01.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel02.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpShipmentSend.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel03)
        Me.Panel1.Controls.Add(Me.Panel01)
        Me.Panel1.Controls.Add(Me.Panel02)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(809, 518)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(231, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Label2"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MenuList)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(-11, -3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(214, 513)
        Me.Panel2.TabIndex = 0
        '
        'MenuList
        '
        Me.MenuList.AllowDrop = True
        Me.MenuList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MenuList.AutoSize = False
        Me.MenuList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MenuList.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton15, Me.ToolBarButton7, Me.ToolBarButton11})
        Me.MenuList.ButtonSize = New System.Drawing.Size(200, 25)
        Me.MenuList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MenuList.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuList.DropDownArrows = True
        Me.MenuList.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuList.ImageList = Me.ImageList1
        Me.MenuList.Location = New System.Drawing.Point(25, 58)
        Me.MenuList.Name = "MenuList"
        Me.MenuList.ShowToolTips = True
        Me.MenuList.Size = New System.Drawing.Size(168, 121)
        Me.MenuList.TabIndex = 1
        Me.MenuList.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Name = "ToolBarButton15"
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton15.Text = "　     通信設定"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton7.Text = "    テスト区分設定"
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton11.Text = "　  出荷機能設定"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkOrchid
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Panel03
        '
        Me.Panel03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel03.Controls.Add(Me.grpShipmentSend)
        Me.Panel03.Controls.Add(Me.Label8)
        Me.Panel03.Controls.Add(Me.Label7)
        Me.Panel03.Controls.Add(Me.btnSave_Shipment)
        Me.Panel03.Controls.Add(Me.grpShipmentPackingCreateCondition)
        Me.Panel03.Controls.Add(Me.grpShipmentType)
        Me.Panel03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel03.Location = New System.Drawing.Point(202, 51)
        Me.Panel03.Name = "Panel03"
        Me.Panel03.Size = New System.Drawing.Size(599, 460)
        Me.Panel03.TabIndex = 23
        Me.Panel03.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(41, 394)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(385, 12)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "出荷確定済みデータを全て出荷未確定の状態に戻し、再度設定を行ってください"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(29, 378)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(461, 12)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "※出荷確定済、かつ未送信のデータが存在する場合、出荷機能設定を変更することはできません"
        '
        'btnSave_Shipment
        '
        Me.btnSave_Shipment.BackColor = System.Drawing.Color.White
        Me.btnSave_Shipment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave_Shipment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave_Shipment.Location = New System.Drawing.Point(471, 421)
        Me.btnSave_Shipment.Name = "btnSave_Shipment"
        Me.btnSave_Shipment.Size = New System.Drawing.Size(94, 24)
        Me.btnSave_Shipment.TabIndex = 10
        Me.btnSave_Shipment.Text = "保存"
        Me.btnSave_Shipment.UseVisualStyleBackColor = False
        '
        'grpShipmentPackingCreateCondition
        '
        Me.grpShipmentPackingCreateCondition.BackColor = System.Drawing.Color.Transparent
        Me.grpShipmentPackingCreateCondition.Controls.Add(Me.rdbCondition3)
        Me.grpShipmentPackingCreateCondition.Controls.Add(Me.Label6)
        Me.grpShipmentPackingCreateCondition.Controls.Add(Me.rdbCondition2)
        Me.grpShipmentPackingCreateCondition.Controls.Add(Me.rdbCondition1)
        Me.grpShipmentPackingCreateCondition.Location = New System.Drawing.Point(30, 213)
        Me.grpShipmentPackingCreateCondition.Name = "grpShipmentPackingCreateCondition"
        Me.grpShipmentPackingCreateCondition.Size = New System.Drawing.Size(535, 148)
        Me.grpShipmentPackingCreateCondition.TabIndex = 9
        Me.grpShipmentPackingCreateCondition.TabStop = False
        Me.grpShipmentPackingCreateCondition.Text = "出荷梱包作成条件"
        '
        'rdbCondition3
        '
        Me.rdbCondition3.Location = New System.Drawing.Point(55, 111)
        Me.rdbCondition3.Name = "rdbCondition3"
        Me.rdbCondition3.Size = New System.Drawing.Size(312, 24)
        Me.rdbCondition3.TabIndex = 5
        Me.rdbCondition3.Text = "iTERANファイル入力機能使用"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(25, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(261, 12)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "出荷梱包作成時に利用する納品日を選択してください"
        '
        'rdbCondition2
        '
        Me.rdbCondition2.Location = New System.Drawing.Point(55, 81)
        Me.rdbCondition2.Name = "rdbCondition2"
        Me.rdbCondition2.Size = New System.Drawing.Size(312, 24)
        Me.rdbCondition2.TabIndex = 2
        Me.rdbCondition2.Text = "最終納品先納品日"
        '
        'rdbCondition1
        '
        Me.rdbCondition1.Location = New System.Drawing.Point(55, 49)
        Me.rdbCondition1.Name = "rdbCondition1"
        Me.rdbCondition1.Size = New System.Drawing.Size(312, 24)
        Me.rdbCondition1.TabIndex = 1
        Me.rdbCondition1.Text = "訂正後直接納品先納品日"
        '
        'grpShipmentType
        '
        Me.grpShipmentType.BackColor = System.Drawing.Color.Transparent
        Me.grpShipmentType.Controls.Add(Me.Label5)
        Me.grpShipmentType.Controls.Add(Me.rdbShipmentType3)
        Me.grpShipmentType.Controls.Add(Me.rdbShipmentType2)
        Me.grpShipmentType.Controls.Add(Me.rdbShipmentType1)
        Me.grpShipmentType.Location = New System.Drawing.Point(30, 47)
        Me.grpShipmentType.Name = "grpShipmentType"
        Me.grpShipmentType.Size = New System.Drawing.Size(251, 150)
        Me.grpShipmentType.TabIndex = 8
        Me.grpShipmentType.TabStop = False
        Me.grpShipmentType.Text = "出荷タイプ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(182, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "利用する出荷タイプを選択してください"
        '
        'rdbShipmentType3
        '
        Me.rdbShipmentType3.Location = New System.Drawing.Point(55, 112)
        Me.rdbShipmentType3.Name = "rdbShipmentType3"
        Me.rdbShipmentType3.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentType3.TabIndex = 2
        Me.rdbShipmentType3.Text = "出荷梱包（紐付けあり）"
        '
        'rdbShipmentType2
        '
        Me.rdbShipmentType2.Location = New System.Drawing.Point(55, 80)
        Me.rdbShipmentType2.Name = "rdbShipmentType2"
        Me.rdbShipmentType2.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentType2.TabIndex = 1
        Me.rdbShipmentType2.Text = "出荷梱包（紐付けなし）"
        '
        'rdbShipmentType1
        '
        Me.rdbShipmentType1.Location = New System.Drawing.Point(55, 48)
        Me.rdbShipmentType1.Name = "rdbShipmentType1"
        Me.rdbShipmentType1.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentType1.TabIndex = 0
        Me.rdbShipmentType1.Text = "出荷伝票"
        '
        'Panel01
        '
        Me.Panel01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel01.Controls.Add(Me.GroupBox4)
        Me.Panel01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel01.Location = New System.Drawing.Point(202, 51)
        Me.Panel01.Name = "Panel01"
        Me.Panel01.Size = New System.Drawing.Size(599, 460)
        Me.Panel01.TabIndex = 23
        Me.Panel01.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.cboProtcol)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(535, 147)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "通信設定"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.White
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(383, 109)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "詳細設定"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'cboProtcol
        '
        Me.cboProtcol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProtcol.FormattingEnabled = True
        Me.cboProtcol.Location = New System.Drawing.Point(72, 62)
        Me.cboProtcol.Name = "cboProtcol"
        Me.cboProtcol.Size = New System.Drawing.Size(265, 20)
        Me.cboProtcol.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(176, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "使用するプロトコルを選択してください"
        '
        'Panel02
        '
        Me.Panel02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel02.Controls.Add(Me.Label9)
        Me.Panel02.Controls.Add(Me.btnSave_TestKbn)
        Me.Panel02.Controls.Add(Me.GroupBox6)
        Me.Panel02.Controls.Add(Me.GroupBox7)
        Me.Panel02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel02.Location = New System.Drawing.Point(202, 51)
        Me.Panel02.Name = "Panel02"
        Me.Panel02.Size = New System.Drawing.Size(599, 460)
        Me.Panel02.TabIndex = 24
        Me.Panel02.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(31, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(198, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "利用するモードをデータ種毎に設定します"
        '
        'btnSave_TestKbn
        '
        Me.btnSave_TestKbn.BackColor = System.Drawing.Color.White
        Me.btnSave_TestKbn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave_TestKbn.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave_TestKbn.Location = New System.Drawing.Point(447, 337)
        Me.btnSave_TestKbn.Name = "btnSave_TestKbn"
        Me.btnSave_TestKbn.Size = New System.Drawing.Size(97, 24)
        Me.btnSave_TestKbn.TabIndex = 5
        Me.btnSave_TestKbn.Text = "保存"
        Me.btnSave_TestKbn.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.rbTestKbn_4)
        Me.GroupBox6.Controls.Add(Me.rbTestKbn_3)
        Me.GroupBox6.Location = New System.Drawing.Point(30, 190)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(535, 119)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "請求データ送信モード"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(25, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(184, 12)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "利用する送信モードを選択してください"
        '
        'rbTestKbn_4
        '
        Me.rbTestKbn_4.Location = New System.Drawing.Point(55, 81)
        Me.rbTestKbn_4.Name = "rbTestKbn_4"
        Me.rbTestKbn_4.Size = New System.Drawing.Size(312, 24)
        Me.rbTestKbn_4.TabIndex = 2
        Me.rbTestKbn_4.Text = "テストモード"
        '
        'rbTestKbn_3
        '
        Me.rbTestKbn_3.Location = New System.Drawing.Point(55, 49)
        Me.rbTestKbn_3.Name = "rbTestKbn_3"
        Me.rbTestKbn_3.Size = New System.Drawing.Size(312, 24)
        Me.rbTestKbn_3.TabIndex = 1
        Me.rbTestKbn_3.Text = "本番モード"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.Label12)
        Me.GroupBox7.Controls.Add(Me.rbTestKbn_2)
        Me.GroupBox7.Controls.Add(Me.rbTestKbn_1)
        Me.GroupBox7.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(535, 119)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "出荷データ送信モード"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(25, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(184, 12)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "利用する送信モードを選択してください"
        '
        'rbTestKbn_2
        '
        Me.rbTestKbn_2.Location = New System.Drawing.Point(55, 80)
        Me.rbTestKbn_2.Name = "rbTestKbn_2"
        Me.rbTestKbn_2.Size = New System.Drawing.Size(312, 24)
        Me.rbTestKbn_2.TabIndex = 1
        Me.rbTestKbn_2.Text = "テストモード"
        '
        'rbTestKbn_1
        '
        Me.rbTestKbn_1.Location = New System.Drawing.Point(55, 48)
        Me.rbTestKbn_1.Name = "rbTestKbn_1"
        Me.rbTestKbn_1.Size = New System.Drawing.Size(312, 24)
        Me.rbTestKbn_1.TabIndex = 0
        Me.rbTestKbn_1.Text = "本番モード"
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(733, 2)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(65, 55)
        Me.ctlToolBar.TabIndex = 2
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        '
        'grpShipmentSend
        '
        Me.grpShipmentSend.BackColor = System.Drawing.Color.Transparent
        Me.grpShipmentSend.Controls.Add(Me.Label4)
        Me.grpShipmentSend.Controls.Add(Me.rdbShipmentSend2)
        Me.grpShipmentSend.Controls.Add(Me.rdbShipmentSend1)
        Me.grpShipmentSend.Enabled = False
        Me.grpShipmentSend.Location = New System.Drawing.Point(314, 47)
        Me.grpShipmentSend.Name = "grpShipmentSend"
        Me.grpShipmentSend.Size = New System.Drawing.Size(251, 150)
        Me.grpShipmentSend.TabIndex = 9
        Me.grpShipmentSend.TabStop = False
        Me.grpShipmentSend.Text = "出荷送信利用有無"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(199, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "出荷データの送信有無を選択してください"
        '
        'rdbShipmentSend2
        '
        Me.rdbShipmentSend2.Enabled = False
        Me.rdbShipmentSend2.Location = New System.Drawing.Point(55, 80)
        Me.rdbShipmentSend2.Name = "rdbShipmentSend2"
        Me.rdbShipmentSend2.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentSend2.TabIndex = 1
        Me.rdbShipmentSend2.Text = "出荷送信しない"
        '
        'rdbShipmentSend1
        '
        Me.rdbShipmentSend1.Enabled = False
        Me.rdbShipmentSend1.Location = New System.Drawing.Point(55, 48)
        Me.rdbShipmentSend1.Name = "rdbShipmentSend1"
        Me.rdbShipmentSend1.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentSend1.TabIndex = 0
        Me.rdbShipmentSend1.Text = "出荷送信する"
        '
        'FrmV7SetupUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Pink
        Me.ClientSize = New System.Drawing.Size(800, 567)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctlToolBar)
        Me.ForeColor = System.Drawing.Color.Blue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmV7SetupUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定！"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel03.ResumeLayout(False)
        Me.Panel03.PerformLayout()
        Me.grpShipmentPackingCreateCondition.ResumeLayout(False)
        Me.grpShipmentPackingCreateCondition.PerformLayout()
        Me.grpShipmentType.ResumeLayout(False)
        Me.grpShipmentType.PerformLayout()
        Me.Panel01.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel02.ResumeLayout(False)
        Me.Panel02.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.grpShipmentSend.ResumeLayout(False)
        Me.grpShipmentSend.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MenuList As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnSave_Shipment As System.Windows.Forms.Button
    Friend WithEvents grpShipmentPackingCreateCondition As System.Windows.Forms.GroupBox
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSave_TestKbn As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents rbTestKbn_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTestKbn_3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rbTestKbn_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTestKbn_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rdbCondition2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCondition1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpShipmentType As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rdbShipmentType3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbShipmentType2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbShipmentType1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cboProtcol As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rdbCondition3 As System.Windows.Forms.RadioButton
    Friend WithEvents grpShipmentSend As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rdbShipmentSend2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbShipmentSend1 As System.Windows.Forms.RadioButton

End Class

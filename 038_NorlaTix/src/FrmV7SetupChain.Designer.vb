<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7SetupChain
    Inherits System.Windows.Forms.Form

    'フォームは dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
    Protected WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuList As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton20 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDataDelete As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumSaving As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents grp3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoOut As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIn As System.Windows.Forms.RadioButton
    Friend WithEvents grp2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoXML As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFix As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboKey As System.Windows.Forms.ComboBox
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUp As System.Windows.Forms.CheckBox
    Friend WithEvents chkNew As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend WithEvents listReport As System.Windows.Forms.ListBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAutoDataDelete As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rdbAutoSetYes As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAutoSetNo As System.Windows.Forms.RadioButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7SetupChain))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MenuList = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel01 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnDataDelete = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumSaving = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel03 = New System.Windows.Forms.Panel()
        Me.listReport = New System.Windows.Forms.ListBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel04 = New System.Windows.Forms.Panel()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkUp = New System.Windows.Forms.CheckBox()
        Me.chkNew = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel02 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.grp3 = New System.Windows.Forms.GroupBox()
        Me.rdoOut = New System.Windows.Forms.RadioButton()
        Me.rdoIn = New System.Windows.Forms.RadioButton()
        Me.grp2 = New System.Windows.Forms.GroupBox()
        Me.rdoXML = New System.Windows.Forms.RadioButton()
        Me.rdoFix = New System.Windows.Forms.RadioButton()
        Me.rdoCSV = New System.Windows.Forms.RadioButton()
        Me.grp1 = New System.Windows.Forms.GroupBox()
        Me.cboKey = New System.Windows.Forms.ComboBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnAutoDataDelete = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.rdbAutoSetNo = New System.Windows.Forms.RadioButton()
        Me.rdbAutoSetYes = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel01.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumSaving, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel03.SuspendLayout()
        Me.Panel04.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Panel02.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grp3.SuspendLayout()
        Me.grp2.SuspendLayout()
        Me.grp1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel01)
        Me.Panel1.Controls.Add(Me.Panel03)
        Me.Panel1.Controls.Add(Me.Panel04)
        Me.Panel1.Controls.Add(Me.Panel02)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(809, 518)
        Me.Panel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(231, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 12)
        Me.Label2.TabIndex = 27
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
        Me.MenuList.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton11, Me.ToolBarButton1, Me.ToolBarButton9, Me.ToolBarButton12})
        Me.MenuList.ButtonSize = New System.Drawing.Size(200, 25)
        Me.MenuList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MenuList.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuList.DropDownArrows = True
        Me.MenuList.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuList.ImageList = Me.ImageList1
        Me.MenuList.Location = New System.Drawing.Point(25, 58)
        Me.MenuList.Name = "MenuList"
        Me.MenuList.ShowToolTips = True
        Me.MenuList.Size = New System.Drawing.Size(168, 160)
        Me.MenuList.TabIndex = 1
        Me.MenuList.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton11.Text = " 　データ整理設定"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton1.Text = "　　  プリンタ設定"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton9.Text = "入出力レイアウト設定"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton12.Text = "マスタ自動登録設定"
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
        'Panel01
        '
        Me.Panel01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel01.Controls.Add(Me.GroupBox4)
        Me.Panel01.Controls.Add(Me.GroupBox2)
        Me.Panel01.Controls.Add(Me.GroupBox1)
        Me.Panel01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel01.Location = New System.Drawing.Point(202, 51)
        Me.Panel01.Name = "Panel01"
        Me.Panel01.Size = New System.Drawing.Size(599, 460)
        Me.Panel01.TabIndex = 27
        Me.Panel01.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnDataDelete)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(32, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(535, 118)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "データ整理実行"
        '
        'btnDataDelete
        '
        Me.btnDataDelete.BackColor = System.Drawing.Color.White
        Me.btnDataDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDataDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDataDelete.Location = New System.Drawing.Point(410, 75)
        Me.btnDataDelete.Name = "btnDataDelete"
        Me.btnDataDelete.Size = New System.Drawing.Size(94, 23)
        Me.btnDataDelete.TabIndex = 5
        Me.btnDataDelete.Text = "データ整理実行"
        Me.btnDataDelete.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(29, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(306, 12)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "※データの整理は、データ量によって時間がかかる場合があります"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(29, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(226, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "以下の『データ整理実行』ボタンを押してください"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(256, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "設定した保有期間を超えたデータを削除する場合は、"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.NumSaving)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(535, 101)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "保有期間設定"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(420, 62)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(139, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "ヶ月"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "保有期間"
        '
        'NumSaving
        '
        Me.NumSaving.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumSaving.Location = New System.Drawing.Point(85, 57)
        Me.NumSaving.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumSaving.Name = "NumSaving"
        Me.NumSaving.Size = New System.Drawing.Size(48, 22)
        Me.NumSaving.TabIndex = 3
        Me.NumSaving.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumSaving.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(254, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "データの保有期間を、0～12ヶ月の範囲で設定します"
        '
        'Panel03
        '
        Me.Panel03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel03.Controls.Add(Me.listReport)
        Me.Panel03.Controls.Add(Me.Button4)
        Me.Panel03.Controls.Add(Me.Label14)
        Me.Panel03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel03.Location = New System.Drawing.Point(202, 51)
        Me.Panel03.Name = "Panel03"
        Me.Panel03.Size = New System.Drawing.Size(599, 460)
        Me.Panel03.TabIndex = 27
        Me.Panel03.Visible = False
        '
        'listReport
        '
        Me.listReport.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.listReport.FormattingEnabled = True
        Me.listReport.ItemHeight = 19
        Me.listReport.Location = New System.Drawing.Point(31, 57)
        Me.listReport.Name = "listReport"
        Me.listReport.Size = New System.Drawing.Size(530, 308)
        Me.listReport.TabIndex = 6
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.White
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.Location = New System.Drawing.Point(428, 377)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(108, 23)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "設定開始"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(32, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(156, 12)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "設定する帳票を選択してください"
        '
        'Panel04
        '
        Me.Panel04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel04.Controls.Add(Me.GroupBox8)
        Me.Panel04.Controls.Add(Me.Button3)
        Me.Panel04.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel04.Location = New System.Drawing.Point(202, 51)
        Me.Panel04.Name = "Panel04"
        Me.Panel04.Size = New System.Drawing.Size(599, 460)
        Me.Panel04.TabIndex = 26
        Me.Panel04.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.chkUp)
        Me.GroupBox8.Controls.Add(Me.chkNew)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(535, 136)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "商品マスタ自動登録"
        '
        'chkUp
        '
        Me.chkUp.Location = New System.Drawing.Point(80, 80)
        Me.chkUp.Name = "chkUp"
        Me.chkUp.Size = New System.Drawing.Size(360, 24)
        Me.chkUp.TabIndex = 2
        Me.chkUp.Text = "　既存商品情報の更新を行う"
        '
        'chkNew
        '
        Me.chkNew.Location = New System.Drawing.Point(80, 48)
        Me.chkNew.Name = "chkNew"
        Me.chkNew.Size = New System.Drawing.Size(328, 24)
        Me.chkNew.TabIndex = 1
        Me.chkNew.Text = "　新規商品のみ登録する"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(48, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(392, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "受信した発注データ内の商品情報を商品マスタへの反映方法を設定します"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.White
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(413, 220)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(94, 24)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "保存"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Panel02
        '
        Me.Panel02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel02.Controls.Add(Me.GroupBox3)
        Me.Panel02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel02.Location = New System.Drawing.Point(202, 51)
        Me.Panel02.Name = "Panel02"
        Me.Panel02.Size = New System.Drawing.Size(599, 460)
        Me.Panel02.TabIndex = 23
        Me.Panel02.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grp3)
        Me.GroupBox3.Controls.Add(Me.grp2)
        Me.GroupBox3.Controls.Add(Me.grp1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(535, 359)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "入出力レイアウト設定"
        '
        'grp3
        '
        Me.grp3.Controls.Add(Me.rdoOut)
        Me.grp3.Controls.Add(Me.rdoIn)
        Me.grp3.Location = New System.Drawing.Point(28, 213)
        Me.grp3.Name = "grp3"
        Me.grp3.Size = New System.Drawing.Size(471, 72)
        Me.grp3.TabIndex = 7
        Me.grp3.TabStop = False
        Me.grp3.Text = "処理区分を選択"
        '
        'rdoOut
        '
        Me.rdoOut.AutoSize = True
        Me.rdoOut.Location = New System.Drawing.Point(160, 30)
        Me.rdoOut.Name = "rdoOut"
        Me.rdoOut.Size = New System.Drawing.Size(47, 16)
        Me.rdoOut.TabIndex = 1
        Me.rdoOut.TabStop = True
        Me.rdoOut.Text = "出力"
        Me.rdoOut.UseVisualStyleBackColor = True
        '
        'rdoIn
        '
        Me.rdoIn.AutoSize = True
        Me.rdoIn.Location = New System.Drawing.Point(32, 30)
        Me.rdoIn.Name = "rdoIn"
        Me.rdoIn.Size = New System.Drawing.Size(47, 16)
        Me.rdoIn.TabIndex = 0
        Me.rdoIn.TabStop = True
        Me.rdoIn.Text = "入力"
        Me.rdoIn.UseVisualStyleBackColor = True
        '
        'grp2
        '
        Me.grp2.Controls.Add(Me.rdoXML)
        Me.grp2.Controls.Add(Me.rdoFix)
        Me.grp2.Controls.Add(Me.rdoCSV)
        Me.grp2.Location = New System.Drawing.Point(28, 125)
        Me.grp2.Name = "grp2"
        Me.grp2.Size = New System.Drawing.Size(471, 72)
        Me.grp2.TabIndex = 6
        Me.grp2.TabStop = False
        Me.grp2.Text = "形式を選択"
        '
        'rdoXML
        '
        Me.rdoXML.AutoSize = True
        Me.rdoXML.Location = New System.Drawing.Point(302, 30)
        Me.rdoXML.Name = "rdoXML"
        Me.rdoXML.Size = New System.Drawing.Size(69, 16)
        Me.rdoXML.TabIndex = 2
        Me.rdoXML.TabStop = True
        Me.rdoXML.Text = "XML形式"
        Me.rdoXML.UseVisualStyleBackColor = True
        '
        'rdoFix
        '
        Me.rdoFix.AutoSize = True
        Me.rdoFix.Location = New System.Drawing.Point(160, 30)
        Me.rdoFix.Name = "rdoFix"
        Me.rdoFix.Size = New System.Drawing.Size(83, 16)
        Me.rdoFix.TabIndex = 1
        Me.rdoFix.TabStop = True
        Me.rdoFix.Text = "固定長形式"
        Me.rdoFix.UseVisualStyleBackColor = True
        '
        'rdoCSV
        '
        Me.rdoCSV.AutoSize = True
        Me.rdoCSV.Location = New System.Drawing.Point(32, 30)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(70, 16)
        Me.rdoCSV.TabIndex = 0
        Me.rdoCSV.TabStop = True
        Me.rdoCSV.Text = "CSV形式"
        Me.rdoCSV.UseVisualStyleBackColor = True
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.cboKey)
        Me.grp1.Controls.Add(Me.lbl1)
        Me.grp1.Location = New System.Drawing.Point(28, 37)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(471, 72)
        Me.grp1.TabIndex = 5
        Me.grp1.TabStop = False
        Me.grp1.Text = "情報種を選択"
        '
        'cboKey
        '
        Me.cboKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey.FormattingEnabled = True
        Me.cboKey.Location = New System.Drawing.Point(126, 32)
        Me.cboKey.Name = "cboKey"
        Me.cboKey.Size = New System.Drawing.Size(232, 20)
        Me.cboKey.TabIndex = 1
        '
        'lbl1
        '
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(49, 35)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(41, 12)
        Me.lbl1.TabIndex = 0
        Me.lbl1.Text = "情報種"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(383, 308)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "設定開始"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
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
        Me.ctlToolBar.TabIndex = 1
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdbAutoSetYes)
        Me.GroupBox4.Controls.Add(Me.rdbAutoSetNo)
        Me.GroupBox4.Controls.Add(Me.btnAutoDataDelete)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(30, 312)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(535, 121)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "自動データ削除設定"
        '
        'btnAutoDataDelete
        '
        Me.btnAutoDataDelete.BackColor = System.Drawing.Color.White
        Me.btnAutoDataDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAutoDataDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAutoDataDelete.Location = New System.Drawing.Point(420, 87)
        Me.btnAutoDataDelete.Name = "btnAutoDataDelete"
        Me.btnAutoDataDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnAutoDataDelete.TabIndex = 6
        Me.btnAutoDataDelete.Text = "保存"
        Me.btnAutoDataDelete.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(28, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(488, 32)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "[自動データ削除機能を利用する]に設定すると、設定した保有期間を超えたデータを" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "quateRen/AE終了時に削除します"
        '
        'rdbAutoSetNo
        '
        Me.rdbAutoSetNo.Checked = True
        Me.rdbAutoSetNo.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetNo.Location = New System.Drawing.Point(33, 63)
        Me.rdbAutoSetNo.Name = "rdbAutoSetNo"
        Me.rdbAutoSetNo.Size = New System.Drawing.Size(329, 24)
        Me.rdbAutoSetNo.TabIndex = 9
        Me.rdbAutoSetNo.Text = "自動データ削除機能を利用しない"
        '
        'rdbAutoSetYes
        '
        Me.rdbAutoSetYes.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetYes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetYes.Location = New System.Drawing.Point(33, 87)
        Me.rdbAutoSetYes.Name = "rdbAutoSetYes"
        Me.rdbAutoSetYes.Size = New System.Drawing.Size(329, 24)
        Me.rdbAutoSetYes.TabIndex = 10
        Me.rdbAutoSetYes.Text = "自動データ削除機能を利用する"
        '
        'FrmV7SetupChain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Pink
        Me.ClientSize = New System.Drawing.Size(800, 567)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.Blue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmV7SetupChain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "共通設定！"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel01.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumSaving, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel03.ResumeLayout(False)
        Me.Panel03.PerformLayout()
        Me.Panel04.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.Panel02.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.grp3.ResumeLayout(False)
        Me.grp3.PerformLayout()
        Me.grp2.ResumeLayout(False)
        Me.grp2.PerformLayout()
        Me.grp1.ResumeLayout(False)
        Me.grp1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

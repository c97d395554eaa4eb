<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7SetupCommon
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7SetupCommon))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel02 = New System.Windows.Forms.Panel
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.grpAutoSetting = New System.Windows.Forms.GroupBox
        Me.btnAutoBackupSave = New System.Windows.Forms.Button
        Me.rdbAutoSetting3 = New System.Windows.Forms.RadioButton
        Me.lblAutoBackupSetting = New System.Windows.Forms.Label
        Me.rdbAutoSetting2 = New System.Windows.Forms.RadioButton
        Me.rdbAutoSetting1 = New System.Windows.Forms.RadioButton
        Me.Panel03 = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ctlProgressBar = New System.Windows.Forms.ProgressBar
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnOptimization = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Panel01 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnSchedule = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.rdbScheduleNo = New System.Windows.Forms.RadioButton
        Me.rdbScheduleYes = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.MenuList = New System.Windows.Forms.ToolBar
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel02.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpAutoSetting.SuspendLayout()
        Me.Panel03.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel01.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Panel02)
        Me.Panel1.Controls.Add(Me.Panel03)
        Me.Panel1.Controls.Add(Me.Panel01)
        Me.Panel1.Controls.Add(Me.Panel2)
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
        Me.Label2.Size = New System.Drawing.Size(492, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "quateRen/AE共通設定画面で行った設定は、全てのチェーン、利用会社に共通で設定されます"
        '
        'Panel02
        '
        Me.Panel02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel02.Controls.Add(Me.GroupBox6)
        Me.Panel02.Controls.Add(Me.grpAutoSetting)
        Me.Panel02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel02.Location = New System.Drawing.Point(202, 51)
        Me.Panel02.Name = "Panel02"
        Me.Panel02.Size = New System.Drawing.Size(599, 460)
        Me.Panel02.TabIndex = 19
        Me.Panel02.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.Button2)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Black
        Me.GroupBox6.Location = New System.Drawing.Point(30, 269)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(535, 130)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "退避/復元"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(21, 30)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(443, 31)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "業務データ、設定データの退避/復元を行います" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "退避/復元を行う場合は、『退避/復元画面を開く』ボタンを押してください"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(311, 82)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(153, 24)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "退避/復元画面を開く"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'grpAutoSetting
        '
        Me.grpAutoSetting.BackColor = System.Drawing.Color.Transparent
        Me.grpAutoSetting.Controls.Add(Me.btnAutoBackupSave)
        Me.grpAutoSetting.Controls.Add(Me.rdbAutoSetting3)
        Me.grpAutoSetting.Controls.Add(Me.lblAutoBackupSetting)
        Me.grpAutoSetting.Controls.Add(Me.rdbAutoSetting2)
        Me.grpAutoSetting.Controls.Add(Me.rdbAutoSetting1)
        Me.grpAutoSetting.ForeColor = System.Drawing.Color.Black
        Me.grpAutoSetting.Location = New System.Drawing.Point(30, 41)
        Me.grpAutoSetting.Name = "grpAutoSetting"
        Me.grpAutoSetting.Size = New System.Drawing.Size(535, 190)
        Me.grpAutoSetting.TabIndex = 7
        Me.grpAutoSetting.TabStop = False
        Me.grpAutoSetting.Text = "自動バックアップ設定"
        '
        'btnAutoBackupSave
        '
        Me.btnAutoBackupSave.BackColor = System.Drawing.Color.White
        Me.btnAutoBackupSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAutoBackupSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAutoBackupSave.ForeColor = System.Drawing.Color.Black
        Me.btnAutoBackupSave.Location = New System.Drawing.Point(360, 141)
        Me.btnAutoBackupSave.Name = "btnAutoBackupSave"
        Me.btnAutoBackupSave.Size = New System.Drawing.Size(104, 24)
        Me.btnAutoBackupSave.TabIndex = 4
        Me.btnAutoBackupSave.Text = "保存"
        Me.btnAutoBackupSave.UseVisualStyleBackColor = False
        '
        'rdbAutoSetting3
        '
        Me.rdbAutoSetting3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetting3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetting3.Location = New System.Drawing.Point(30, 115)
        Me.rdbAutoSetting3.Name = "rdbAutoSetting3"
        Me.rdbAutoSetting3.Size = New System.Drawing.Size(329, 32)
        Me.rdbAutoSetting3.TabIndex = 11
        Me.rdbAutoSetting3.Text = "バックアップ前に確認する"
        '
        'lblAutoBackupSetting
        '
        Me.lblAutoBackupSetting.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAutoBackupSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutoBackupSetting.Location = New System.Drawing.Point(21, 23)
        Me.lblAutoBackupSetting.Name = "lblAutoBackupSetting"
        Me.lblAutoBackupSetting.Size = New System.Drawing.Size(443, 31)
        Me.lblAutoBackupSetting.TabIndex = 10
        Me.lblAutoBackupSetting.Text = "quateRen/AE終了時に自動でバックアップを行うことができます" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※バックアップデータサイズによっては、時間がかかる場合があります"
        '
        'rdbAutoSetting2
        '
        Me.rdbAutoSetting2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetting2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetting2.Location = New System.Drawing.Point(30, 87)
        Me.rdbAutoSetting2.Name = "rdbAutoSetting2"
        Me.rdbAutoSetting2.Size = New System.Drawing.Size(329, 32)
        Me.rdbAutoSetting2.TabIndex = 7
        Me.rdbAutoSetting2.Text = "バックアップする"
        '
        'rdbAutoSetting1
        '
        Me.rdbAutoSetting1.Checked = True
        Me.rdbAutoSetting1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbAutoSetting1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAutoSetting1.Location = New System.Drawing.Point(30, 58)
        Me.rdbAutoSetting1.Name = "rdbAutoSetting1"
        Me.rdbAutoSetting1.Size = New System.Drawing.Size(329, 32)
        Me.rdbAutoSetting1.TabIndex = 6
        Me.rdbAutoSetting1.TabStop = True
        Me.rdbAutoSetting1.Text = "バックアップしない"
        '
        'Panel03
        '
        Me.Panel03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel03.Controls.Add(Me.GroupBox5)
        Me.Panel03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel03.Location = New System.Drawing.Point(202, 51)
        Me.Panel03.Name = "Panel03"
        Me.Panel03.Size = New System.Drawing.Size(599, 460)
        Me.Panel03.TabIndex = 20
        Me.Panel03.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.ctlProgressBar)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.btnOptimization)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(535, 190)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "データベース最適化"
        '
        'ctlProgressBar
        '
        Me.ctlProgressBar.Location = New System.Drawing.Point(91, 141)
        Me.ctlProgressBar.Maximum = 120
        Me.ctlProgressBar.Name = "ctlProgressBar"
        Me.ctlProgressBar.Size = New System.Drawing.Size(248, 24)
        Me.ctlProgressBar.TabIndex = 8
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(21, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(400, 12)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "検索等の処理時間を改善することができます"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(21, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(400, 12)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "最適化を行うことで、データベースファイルのサイズが縮小され、"
        '
        'btnOptimization
        '
        Me.btnOptimization.BackColor = System.Drawing.Color.White
        Me.btnOptimization.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOptimization.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOptimization.ForeColor = System.Drawing.Color.Black
        Me.btnOptimization.Location = New System.Drawing.Point(360, 87)
        Me.btnOptimization.Name = "btnOptimization"
        Me.btnOptimization.Size = New System.Drawing.Size(104, 24)
        Me.btnOptimization.TabIndex = 4
        Me.btnOptimization.Text = "最適化開始"
        Me.btnOptimization.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(21, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(200, 12)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "データベースの最適化を行います"
        '
        'Panel01
        '
        Me.Panel01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel01.Controls.Add(Me.Label9)
        Me.Panel01.Controls.Add(Me.Label7)
        Me.Panel01.Controls.Add(Me.Label6)
        Me.Panel01.Controls.Add(Me.Label5)
        Me.Panel01.Controls.Add(Me.Label4)
        Me.Panel01.Controls.Add(Me.GroupBox2)
        Me.Panel01.Controls.Add(Me.GroupBox1)
        Me.Panel01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel01.Location = New System.Drawing.Point(202, 51)
        Me.Panel01.Name = "Panel01"
        Me.Panel01.Size = New System.Drawing.Size(599, 460)
        Me.Panel01.TabIndex = 4
        Me.Panel01.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(78, 402)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 12)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "ご注意ください"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(73, 385)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(380, 12)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "・スケジューラはパソコンがスタンバイ状態、未ログイン状態では起動しませんので、"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(78, 368)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(196, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "JOBは実行されませんのでご注意ください"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(73, 351)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(374, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "・スケジューラに登録しているJOBの起動時間にiTERAN/AEが起動していると、"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(55, 330)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(154, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "スケジューラについての注意事項"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnSchedule)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(30, 195)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(535, 102)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "スケジューラ起動"
        '
        'btnSchedule
        '
        Me.btnSchedule.BackColor = System.Drawing.Color.White
        Me.btnSchedule.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSchedule.Location = New System.Drawing.Point(394, 63)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(120, 23)
        Me.btnSchedule.TabIndex = 1
        Me.btnSchedule.Text = "スケジューラ起動"
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(28, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(372, 12)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "今すぐスケジューラを起動する場合は、『スケジューラ起動』ボタンを押してください"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.rdbScheduleNo)
        Me.GroupBox1.Controls.Add(Me.rdbScheduleYes)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(535, 101)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "スケジューラ自動起動設定"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(422, 62)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'rdbScheduleNo
        '
        Me.rdbScheduleNo.Checked = True
        Me.rdbScheduleNo.Location = New System.Drawing.Point(45, 62)
        Me.rdbScheduleNo.Name = "rdbScheduleNo"
        Me.rdbScheduleNo.Size = New System.Drawing.Size(88, 16)
        Me.rdbScheduleNo.TabIndex = 7
        Me.rdbScheduleNo.TabStop = True
        Me.rdbScheduleNo.Text = "使用しない"
        '
        'rdbScheduleYes
        '
        Me.rdbScheduleYes.Location = New System.Drawing.Point(133, 62)
        Me.rdbScheduleYes.Name = "rdbScheduleYes"
        Me.rdbScheduleYes.Size = New System.Drawing.Size(88, 16)
        Me.rdbScheduleYes.TabIndex = 6
        Me.rdbScheduleYes.Text = "使用する"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(299, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "パソコン起動時に自動的にスケジューラを起動するか設定します"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LavenderBlush
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.MenuList)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(-11, -3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(214, 513)
        Me.Panel2.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Controls.Add(Me.GroupBox4)
        Me.Panel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel5.Location = New System.Drawing.Point(212, 53)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(599, 460)
        Me.Panel5.TabIndex = 19
        Me.Panel5.Visible = False
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.GroupBox3)
        Me.Panel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel6.Location = New System.Drawing.Point(280, 303)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(599, 460)
        Me.Panel6.TabIndex = 20
        Me.Panel6.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ProgressBar1)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(535, 198)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "データベース最適化"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(64, 146)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(392, 23)
        Me.ProgressBar1.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(28, 70)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(215, 12)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "検索等の処理時間を改善することができます"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(294, 12)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "最適化を行うことで、データベースファイルのサイズが縮小され、"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(28, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(158, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "データベースの最適化を行います"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton3)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Controls.Add(Me.RadioButton2)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(30, 47)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(535, 175)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "自動バックアップ設定"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(45, 120)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(150, 16)
        Me.RadioButton3.TabIndex = 9
        Me.RadioButton3.Text = "バックアップ前に確認する"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(28, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(311, 12)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "※バックアップデータサイズによっては、時間がかかる場合があります"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(45, 80)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(150, 16)
        Me.RadioButton1.TabIndex = 7
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "バックアップしない"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(45, 100)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(150, 16)
        Me.RadioButton2.TabIndex = 6
        Me.RadioButton2.Text = "バックアップする"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(28, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(288, 12)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "quateRen/AE終了時に自動でバックアップを行うことができます"
        '
        'MenuList
        '
        Me.MenuList.AllowDrop = True
        Me.MenuList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.MenuList.AutoSize = False
        Me.MenuList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MenuList.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton15, Me.ToolBarButton8, Me.ToolBarButton9})
        Me.MenuList.ButtonSize = New System.Drawing.Size(200, 25)
        Me.MenuList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MenuList.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuList.DropDownArrows = True
        Me.MenuList.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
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
        Me.ToolBarButton15.Text = " スケジューラ設定 "
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton8.Text = " 退避/復元"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton9.Text = " データベース最適化"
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
        Me.Label1.Size = New System.Drawing.Size(163, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "quateRen/AE共通設定"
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
        Me.ctlToolBar.TabIndex = 7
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
        'FrmV7SetupCommon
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
        Me.Name = DISPLAY_NAME
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "quateRen/AE共通設定"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel02.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.grpAutoSetting.ResumeLayout(False)
        Me.Panel03.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel01.ResumeLayout(False)
        Me.Panel01.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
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
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSchedule As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents rdbScheduleNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbScheduleYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents grpAutoSetting As System.Windows.Forms.GroupBox
    Friend WithEvents btnAutoBackupSave As System.Windows.Forms.Button
    Friend WithEvents rdbAutoSetting3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblAutoBackupSetting As System.Windows.Forms.Label
    Friend WithEvents rdbAutoSetting2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAutoSetting1 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOptimization As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ctlProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class

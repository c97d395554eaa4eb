Partial Public Class frmEnvironment
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents NumSaving As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents btnDataDelete As System.Windows.Forms.Button
    Friend WithEvents rdbAutoDelNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAutoDelYes As System.Windows.Forms.RadioButton
    Friend WithEvents rdbScheduleNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbScheduleYes As System.Windows.Forms.RadioButton
    Friend WithEvents grpDataDel As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSchedule As System.Windows.Forms.Button
    Friend WithEvents grpScheDefine As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents grpShipmentType As System.Windows.Forms.GroupBox
    Friend WithEvents grpShipmentPackingCreateCondition As System.Windows.Forms.GroupBox
    Friend WithEvents rdbShipmentType1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbShipmentType2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbShipmentType3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCondition1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCondition2 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave_Shipment As System.Windows.Forms.Button
    Friend WithEvents grpDelTiming As System.Windows.Forms.GroupBox
    Friend WithEvents rdbStart As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEnd As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lblTestKbn As System.Windows.Forms.Label
    Friend WithEvents rbTestKbn_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTestKbn_1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave_TestKbn As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkNew As System.Windows.Forms.CheckBox
    Friend WithEvents chkUp As System.Windows.Forms.CheckBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEnvironment))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnDataDelete = New System.Windows.Forms.Button
        Me.grpDataDel = New System.Windows.Forms.GroupBox
        Me.grpDelTiming = New System.Windows.Forms.GroupBox
        Me.rdbEnd = New System.Windows.Forms.RadioButton
        Me.rdbStart = New System.Windows.Forms.RadioButton
        Me.rdbAutoDelNo = New System.Windows.Forms.RadioButton
        Me.rdbAutoDelYes = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.NumSaving = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnSave_Shipment = New System.Windows.Forms.Button
        Me.grpShipmentPackingCreateCondition = New System.Windows.Forms.GroupBox
        Me.rdbCondition2 = New System.Windows.Forms.RadioButton
        Me.rdbCondition1 = New System.Windows.Forms.RadioButton
        Me.grpShipmentType = New System.Windows.Forms.GroupBox
        Me.rdbShipmentType3 = New System.Windows.Forms.RadioButton
        Me.rdbShipmentType2 = New System.Windows.Forms.RadioButton
        Me.rdbShipmentType1 = New System.Windows.Forms.RadioButton
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnSchedule = New System.Windows.Forms.Button
        Me.grpScheDefine = New System.Windows.Forms.GroupBox
        Me.rdbScheduleNo = New System.Windows.Forms.RadioButton
        Me.rdbScheduleYes = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnSave_TestKbn = New System.Windows.Forms.Button
        Me.rbTestKbn_2 = New System.Windows.Forms.RadioButton
        Me.rbTestKbn_1 = New System.Windows.Forms.RadioButton
        Me.lblTestKbn = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkUp = New System.Windows.Forms.CheckBox
        Me.chkNew = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpDataDel.SuspendLayout()
        Me.grpDelTiming.SuspendLayout()
        CType(Me.NumSaving, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.grpShipmentPackingCreateCondition.SuspendLayout()
        Me.grpShipmentType.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.grpScheDefine.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 344)
        Me.Panel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabControl1.Location = New System.Drawing.Point(8, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(512, 304)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Gray
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.btnDataDelete)
        Me.TabPage1.Controls.Add(Me.grpDataDel)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.NumSaving)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(504, 279)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "データ整理定義"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(155, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 24)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "ヶ月"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnDataDelete
        '
        Me.btnDataDelete.BackColor = System.Drawing.SystemColors.Control
        Me.btnDataDelete.Location = New System.Drawing.Point(24, 232)
        Me.btnDataDelete.Name = "btnDataDelete"
        Me.btnDataDelete.Size = New System.Drawing.Size(120, 24)
        Me.btnDataDelete.TabIndex = 6
        Me.btnDataDelete.Text = "データ整理実行"
        '
        'grpDataDel
        '
        Me.grpDataDel.BackColor = System.Drawing.Color.Transparent
        Me.grpDataDel.Controls.Add(Me.grpDelTiming)
        Me.grpDataDel.Controls.Add(Me.rdbAutoDelNo)
        Me.grpDataDel.Controls.Add(Me.rdbAutoDelYes)
        Me.grpDataDel.Controls.Add(Me.Label3)
        Me.grpDataDel.Enabled = False
        Me.grpDataDel.Location = New System.Drawing.Point(24, 64)
        Me.grpDataDel.Name = "grpDataDel"
        Me.grpDataDel.Size = New System.Drawing.Size(440, 128)
        Me.grpDataDel.TabIndex = 0
        Me.grpDataDel.TabStop = False
        Me.grpDataDel.Text = "データ自動整理"
        '
        'grpDelTiming
        '
        Me.grpDelTiming.Controls.Add(Me.rdbEnd)
        Me.grpDelTiming.Controls.Add(Me.rdbStart)
        Me.grpDelTiming.Location = New System.Drawing.Point(72, 72)
        Me.grpDelTiming.Name = "grpDelTiming"
        Me.grpDelTiming.Size = New System.Drawing.Size(232, 48)
        Me.grpDelTiming.TabIndex = 6
        Me.grpDelTiming.TabStop = False
        Me.grpDelTiming.Text = "起動タイミング"
        '
        'rdbEnd
        '
        Me.rdbEnd.Checked = True
        Me.rdbEnd.Location = New System.Drawing.Point(112, 16)
        Me.rdbEnd.Name = "rdbEnd"
        Me.rdbEnd.Size = New System.Drawing.Size(64, 24)
        Me.rdbEnd.TabIndex = 5
        Me.rdbEnd.TabStop = True
        Me.rdbEnd.Text = "終了時"
        '
        'rdbStart
        '
        Me.rdbStart.Location = New System.Drawing.Point(24, 16)
        Me.rdbStart.Name = "rdbStart"
        Me.rdbStart.Size = New System.Drawing.Size(72, 24)
        Me.rdbStart.TabIndex = 4
        Me.rdbStart.Text = "起動時"
        '
        'rdbAutoDelNo
        '
        Me.rdbAutoDelNo.Checked = True
        Me.rdbAutoDelNo.Location = New System.Drawing.Point(112, 24)
        Me.rdbAutoDelNo.Name = "rdbAutoDelNo"
        Me.rdbAutoDelNo.Size = New System.Drawing.Size(88, 16)
        Me.rdbAutoDelNo.TabIndex = 3
        Me.rdbAutoDelNo.TabStop = True
        Me.rdbAutoDelNo.Text = "使用しない"
        '
        'rdbAutoDelYes
        '
        Me.rdbAutoDelYes.Location = New System.Drawing.Point(24, 24)
        Me.rdbAutoDelYes.Name = "rdbAutoDelYes"
        Me.rdbAutoDelYes.Size = New System.Drawing.Size(88, 16)
        Me.rdbAutoDelYes.TabIndex = 2
        Me.rdbAutoDelYes.Text = "使用する"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(384, 24)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "iTERAN起動時、もしくは終了時にデータの整理を自動的に行います"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(208, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(272, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "データ、履歴の保有期間を設定します。"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "保有期間"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'NumSaving
        '
        Me.NumSaving.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumSaving.Location = New System.Drawing.Point(104, 29)
        Me.NumSaving.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumSaving.Name = "NumSaving"
        Me.NumSaving.Size = New System.Drawing.Size(48, 22)
        Me.NumSaving.TabIndex = 1
        Me.NumSaving.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumSaving.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(448, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "データの整理は、データの蓄積量によって時間が掛かる場合があります"
        '
        'TabPage3
        '
        Me.TabPage3.BackgroundImage = CType(resources.GetObject("TabPage3.BackgroundImage"), System.Drawing.Image)
        Me.TabPage3.Controls.Add(Me.btnSave_Shipment)
        Me.TabPage3.Controls.Add(Me.grpShipmentPackingCreateCondition)
        Me.TabPage3.Controls.Add(Me.grpShipmentType)
        Me.TabPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(504, 279)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "出荷機能定義"
        '
        'btnSave_Shipment
        '
        Me.btnSave_Shipment.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave_Shipment.Location = New System.Drawing.Point(40, 240)
        Me.btnSave_Shipment.Name = "btnSave_Shipment"
        Me.btnSave_Shipment.Size = New System.Drawing.Size(184, 24)
        Me.btnSave_Shipment.TabIndex = 7
        Me.btnSave_Shipment.Text = "設定保存"
        '
        'grpShipmentPackingCreateCondition
        '
        Me.grpShipmentPackingCreateCondition.BackColor = System.Drawing.Color.Transparent
        Me.grpShipmentPackingCreateCondition.Controls.Add(Me.rdbCondition2)
        Me.grpShipmentPackingCreateCondition.Controls.Add(Me.rdbCondition1)
        Me.grpShipmentPackingCreateCondition.Location = New System.Drawing.Point(40, 144)
        Me.grpShipmentPackingCreateCondition.Name = "grpShipmentPackingCreateCondition"
        Me.grpShipmentPackingCreateCondition.Size = New System.Drawing.Size(424, 80)
        Me.grpShipmentPackingCreateCondition.TabIndex = 1
        Me.grpShipmentPackingCreateCondition.TabStop = False
        Me.grpShipmentPackingCreateCondition.Text = "出荷梱包作成条件"
        '
        'rdbCondition2
        '
        Me.rdbCondition2.Location = New System.Drawing.Point(24, 48)
        Me.rdbCondition2.Name = "rdbCondition2"
        Me.rdbCondition2.Size = New System.Drawing.Size(312, 24)
        Me.rdbCondition2.TabIndex = 2
        Me.rdbCondition2.Text = "最終納品先納品日"
        '
        'rdbCondition1
        '
        Me.rdbCondition1.Location = New System.Drawing.Point(24, 16)
        Me.rdbCondition1.Name = "rdbCondition1"
        Me.rdbCondition1.Size = New System.Drawing.Size(312, 24)
        Me.rdbCondition1.TabIndex = 1
        Me.rdbCondition1.Text = NorlaTix.frmEnvironment.c_DirectNM
        '
        'grpShipmentType
        '
        Me.grpShipmentType.BackColor = System.Drawing.Color.Transparent
        Me.grpShipmentType.Controls.Add(Me.rdbShipmentType3)
        Me.grpShipmentType.Controls.Add(Me.rdbShipmentType2)
        Me.grpShipmentType.Controls.Add(Me.rdbShipmentType1)
        Me.grpShipmentType.Location = New System.Drawing.Point(40, 16)
        Me.grpShipmentType.Name = "grpShipmentType"
        Me.grpShipmentType.Size = New System.Drawing.Size(424, 112)
        Me.grpShipmentType.TabIndex = 0
        Me.grpShipmentType.TabStop = False
        Me.grpShipmentType.Text = "出荷タイプ"
        '
        'rdbShipmentType3
        '
        Me.rdbShipmentType3.Location = New System.Drawing.Point(24, 80)
        Me.rdbShipmentType3.Name = "rdbShipmentType3"
        Me.rdbShipmentType3.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentType3.TabIndex = 2
        Me.rdbShipmentType3.Text = "出荷梱包あり（紐付あり）"
        '
        'rdbShipmentType2
        '
        Me.rdbShipmentType2.Location = New System.Drawing.Point(24, 48)
        Me.rdbShipmentType2.Name = "rdbShipmentType2"
        Me.rdbShipmentType2.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentType2.TabIndex = 1
        Me.rdbShipmentType2.Text = "出荷梱包あり（紐付なし）"
        '
        'rdbShipmentType1
        '
        Me.rdbShipmentType1.Location = New System.Drawing.Point(24, 16)
        Me.rdbShipmentType1.Name = "rdbShipmentType1"
        Me.rdbShipmentType1.Size = New System.Drawing.Size(312, 24)
        Me.rdbShipmentType1.TabIndex = 0
        Me.rdbShipmentType1.Text = "出荷伝票"
        '
        'TabPage2
        '
        Me.TabPage2.BackgroundImage = CType(resources.GetObject("TabPage2.BackgroundImage"), System.Drawing.Image)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.btnSchedule)
        Me.TabPage2.Controls.Add(Me.grpScheDefine)
        Me.TabPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(504, 279)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "スケジューラ定義"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(32, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(416, 48)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "スケジューラにJOBが登録してある時間にiTERANが起動している場合、JOBは実行されませんのでご注意く" & _
            "ださい"
        '
        'btnSchedule
        '
        Me.btnSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.btnSchedule.Location = New System.Drawing.Point(32, 240)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(200, 24)
        Me.btnSchedule.TabIndex = 6
        Me.btnSchedule.Text = "今すぐスケジューラを起動する"
        '
        'grpScheDefine
        '
        Me.grpScheDefine.BackColor = System.Drawing.Color.Transparent
        Me.grpScheDefine.Controls.Add(Me.rdbScheduleNo)
        Me.grpScheDefine.Controls.Add(Me.rdbScheduleYes)
        Me.grpScheDefine.Controls.Add(Me.Label5)
        Me.grpScheDefine.Location = New System.Drawing.Point(24, 32)
        Me.grpScheDefine.Name = "grpScheDefine"
        Me.grpScheDefine.Size = New System.Drawing.Size(440, 104)
        Me.grpScheDefine.TabIndex = 5
        Me.grpScheDefine.TabStop = False
        Me.grpScheDefine.Text = "スケジューラ自動起動"
        '
        'rdbScheduleNo
        '
        Me.rdbScheduleNo.Checked = True
        Me.rdbScheduleNo.Location = New System.Drawing.Point(112, 24)
        Me.rdbScheduleNo.Name = "rdbScheduleNo"
        Me.rdbScheduleNo.Size = New System.Drawing.Size(88, 16)
        Me.rdbScheduleNo.TabIndex = 5
        Me.rdbScheduleNo.TabStop = True
        Me.rdbScheduleNo.Text = "使用しない"
        '
        'rdbScheduleYes
        '
        Me.rdbScheduleYes.Location = New System.Drawing.Point(24, 24)
        Me.rdbScheduleYes.Name = "rdbScheduleYes"
        Me.rdbScheduleYes.Size = New System.Drawing.Size(88, 16)
        Me.rdbScheduleYes.TabIndex = 4
        Me.rdbScheduleYes.Text = "使用する"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(48, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(368, 24)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "パソコン起動時にスケジューラを起動するか設定します"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Transparent
        Me.TabPage4.BackgroundImage = CType(resources.GetObject("TabPage4.BackgroundImage"), System.Drawing.Image)
        Me.TabPage4.Controls.Add(Me.btnSave_TestKbn)
        Me.TabPage4.Controls.Add(Me.rbTestKbn_2)
        Me.TabPage4.Controls.Add(Me.rbTestKbn_1)
        Me.TabPage4.Controls.Add(Me.lblTestKbn)
        Me.TabPage4.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(504, 279)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "テスト区分定義"
        '
        'btnSave_TestKbn
        '
        Me.btnSave_TestKbn.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave_TestKbn.Location = New System.Drawing.Point(40, 240)
        Me.btnSave_TestKbn.Name = "btnSave_TestKbn"
        Me.btnSave_TestKbn.Size = New System.Drawing.Size(184, 24)
        Me.btnSave_TestKbn.TabIndex = 3
        Me.btnSave_TestKbn.Text = "設定保存"
        '
        'rbTestKbn_2
        '
        Me.rbTestKbn_2.BackColor = System.Drawing.Color.Transparent
        Me.rbTestKbn_2.Location = New System.Drawing.Point(80, 80)
        Me.rbTestKbn_2.Name = "rbTestKbn_2"
        Me.rbTestKbn_2.Size = New System.Drawing.Size(312, 24)
        Me.rbTestKbn_2.TabIndex = 2
        Me.rbTestKbn_2.Text = "テストモード"
        '
        'rbTestKbn_1
        '
        Me.rbTestKbn_1.BackColor = System.Drawing.Color.Transparent
        Me.rbTestKbn_1.Location = New System.Drawing.Point(80, 48)
        Me.rbTestKbn_1.Name = "rbTestKbn_1"
        Me.rbTestKbn_1.Size = New System.Drawing.Size(312, 24)
        Me.rbTestKbn_1.TabIndex = 1
        Me.rbTestKbn_1.Text = "本番運用"
        '
        'lblTestKbn
        '
        Me.lblTestKbn.BackColor = System.Drawing.Color.Transparent
        Me.lblTestKbn.Location = New System.Drawing.Point(24, 24)
        Me.lblTestKbn.Name = "lblTestKbn"
        Me.lblTestKbn.Size = New System.Drawing.Size(80, 24)
        Me.lblTestKbn.TabIndex = 0
        Me.lblTestKbn.Text = "テスト区分"
        '
        'TabPage5
        '
        Me.TabPage5.BackgroundImage = CType(resources.GetObject("TabPage5.BackgroundImage"), System.Drawing.Image)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Controls.Add(Me.Button1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(504, 279)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "マスタ自動登録"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkUp)
        Me.GroupBox1.Controls.Add(Me.chkNew)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 112)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "商品マスタ自動登録"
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
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(48, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(392, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "オンラインで受信した発注データ内の商品情報を商品マスタに自動登録します"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(40, 240)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(184, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "設定保存"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(486, 1)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 55)
        Me.ctlToolBar_Exit.TabIndex = 1
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Text = "閉じる"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmEnvironment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.PaleTurquoise
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(536, 395)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEnvironment"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "環境定義メンテナンス"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.grpDataDel.ResumeLayout(False)
        Me.grpDelTiming.ResumeLayout(False)
        CType(Me.NumSaving, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.grpShipmentPackingCreateCondition.ResumeLayout(False)
        Me.grpShipmentType.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.grpScheDefine.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

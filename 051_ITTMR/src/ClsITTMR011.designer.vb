Partial Class ClsITTMR011
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlListView As System.Windows.Forms.ListView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lblChain As System.Windows.Forms.Label
    Friend WithEvents cboChain As System.Windows.Forms.ComboBox
    Friend WithEvents lblVender As System.Windows.Forms.Label
    Friend WithEvents cboVender As System.Windows.Forms.ComboBox
    Friend WithEvents grpInput As System.Windows.Forms.GroupBox
    Friend WithEvents rdoSend As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReceive As System.Windows.Forms.RadioButton
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITTMR011))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpInput = New System.Windows.Forms.GroupBox
        Me.cboFileid = New System.Windows.Forms.ComboBox
        Me.rdoSend = New System.Windows.Forms.RadioButton
        Me.rdoReceive = New System.Windows.Forms.RadioButton
        Me.dtpTime = New System.Windows.Forms.DateTimePicker
        Me.lblVender = New System.Windows.Forms.Label
        Me.cboVender = New System.Windows.Forms.ComboBox
        Me.lblChain = New System.Windows.Forms.Label
        Me.cboChain = New System.Windows.Forms.ComboBox
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.ctlListView = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ctlPanel.SuspendLayout()
        Me.grpInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 52)
        Me.ctlToolBar.Visible = True
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.grpInput, Me.lblVender, Me.cboVender, Me.lblChain, Me.cboChain, Me.btnRemove, Me.btnAdd, Me.ctlListView})
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 322)
        Me.ctlPanel.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(192, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 12)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "設定されているスケジュール"
        '
        'grpInput
        '
        Me.grpInput.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboFileid, Me.rdoSend, Me.rdoReceive, Me.dtpTime})
        Me.grpInput.Location = New System.Drawing.Point(18, 120)
        Me.grpInput.Name = "grpInput"
        Me.grpInput.Size = New System.Drawing.Size(136, 160)
        Me.grpInput.TabIndex = 12
        Me.grpInput.TabStop = False
        Me.grpInput.Text = "設定値"
        '
        'cboFileid
        '
        Me.cboFileid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileid.Location = New System.Drawing.Point(8, 112)
        Me.cboFileid.MaxLength = 50
        Me.cboFileid.Name = "cboFileid"
        Me.cboFileid.Size = New System.Drawing.Size(120, 20)
        Me.cboFileid.TabIndex = 11
        '
        'rdoSend
        '
        Me.rdoSend.Location = New System.Drawing.Point(24, 80)
        Me.rdoSend.Name = "rdoSend"
        Me.rdoSend.Size = New System.Drawing.Size(80, 16)
        Me.rdoSend.TabIndex = 10
        Me.rdoSend.Text = "送信"
        '
        'rdoReceive
        '
        Me.rdoReceive.Location = New System.Drawing.Point(24, 54)
        Me.rdoReceive.Name = "rdoReceive"
        Me.rdoReceive.Size = New System.Drawing.Size(80, 16)
        Me.rdoReceive.TabIndex = 9
        Me.rdoReceive.Text = "受信"
        '
        'dtpTime
        '
        Me.dtpTime.Checked = False
        Me.dtpTime.CustomFormat = " HH 時 mm 分"
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTime.Location = New System.Drawing.Point(17, 24)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.ShowUpDown = True
        Me.dtpTime.Size = New System.Drawing.Size(93, 19)
        Me.dtpTime.TabIndex = 8
        Me.dtpTime.Value = New Date(2003, 2, 12, 0, 0, 0, 0)
        '
        'lblVender
        '
        Me.lblVender.AutoSize = True
        Me.lblVender.Location = New System.Drawing.Point(45, 60)
        Me.lblVender.Name = "lblVender"
        Me.lblVender.Size = New System.Drawing.Size(54, 12)
        Me.lblVender.TabIndex = 11
        Me.lblVender.Text = "利用会社"
        '
        'cboVender
        '
        Me.cboVender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVender.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboVender.Location = New System.Drawing.Point(45, 76)
        Me.cboVender.Name = "cboVender"
        Me.cboVender.Size = New System.Drawing.Size(300, 20)
        Me.cboVender.TabIndex = 10
        '
        'lblChain
        '
        Me.lblChain.AutoSize = True
        Me.lblChain.Location = New System.Drawing.Point(45, 15)
        Me.lblChain.Name = "lblChain"
        Me.lblChain.Size = New System.Drawing.Size(41, 12)
        Me.lblChain.TabIndex = 9
        Me.lblChain.Text = "チェーン"
        '
        'cboChain
        '
        Me.cboChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChain.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboChain.Location = New System.Drawing.Point(45, 31)
        Me.cboChain.Name = "cboChain"
        Me.cboChain.Size = New System.Drawing.Size(300, 20)
        Me.cboChain.TabIndex = 8
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnRemove.ForeColor = System.Drawing.Color.Blue
        Me.btnRemove.Location = New System.Drawing.Point(158, 216)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(29, 19)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "<<"
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAdd.ForeColor = System.Drawing.Color.Blue
        Me.btnAdd.Location = New System.Drawing.Point(159, 173)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(29, 19)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = ">>"
        '
        'ctlListView
        '
        Me.ctlListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ctlListView.FullRowSelect = True
        Me.ctlListView.Location = New System.Drawing.Point(192, 134)
        Me.ctlListView.Name = "ctlListView"
        Me.ctlListView.Size = New System.Drawing.Size(184, 146)
        Me.ctlListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ctlListView.TabIndex = 2
        Me.ctlListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "スケジュール"
        Me.ColumnHeader1.Width = 69
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "タスク"
        Me.ColumnHeader2.Width = 50
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ファイルID"
        '
        'ClsITTMR011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITTMR011"
        Me.ShowInTaskbar = True
        Me.Text = "スケジュール設定画面"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpInput.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboFileid As System.Windows.Forms.ComboBox

End Class

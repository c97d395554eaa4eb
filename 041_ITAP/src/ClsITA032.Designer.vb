Imports ITZP

Partial Class ClsITA032
    Inherits ClsITZ013

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents rdoNouhin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoJyusin As System.Windows.Forms.RadioButton
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboNouhin_OP As System.Windows.Forms.ComboBox
    Friend WithEvents cboJyusin_OP As System.Windows.Forms.ComboBox
    Friend WithEvents rbo_NY_SOU As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_NY_MISOU As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA032))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbo_NY_SOU = New System.Windows.Forms.RadioButton
        Me.rbo_NY_MISOU = New System.Windows.Forms.RadioButton
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboNouhin_OP = New System.Windows.Forms.ComboBox
        Me.cboJyusin_OP = New System.Windows.Forms.ComboBox
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoJyusin = New System.Windows.Forms.RadioButton
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.SuspendLayout()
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
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.grpCriteria})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 55)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 335)
        Me.ctlPanel.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbo_NY_SOU, Me.rbo_NY_MISOU})
        Me.GroupBox1.Location = New System.Drawing.Point(32, 215)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 85)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "出力条件"
        '
        'rbo_NY_SOU
        '
        Me.rbo_NY_SOU.Location = New System.Drawing.Point(32, 50)
        Me.rbo_NY_SOU.Name = "rbo_NY_SOU"
        Me.rbo_NY_SOU.Size = New System.Drawing.Size(264, 20)
        Me.rbo_NY_SOU.TabIndex = 1
        Me.rbo_NY_SOU.Text = "入荷予定送信済のみ"
        '
        'rbo_NY_MISOU
        '
        Me.rbo_NY_MISOU.Checked = True
        Me.rbo_NY_MISOU.Location = New System.Drawing.Point(32, 25)
        Me.rbo_NY_MISOU.Name = "rbo_NY_MISOU"
        Me.rbo_NY_MISOU.Size = New System.Drawing.Size(256, 20)
        Me.rbo_NY_MISOU.TabIndex = 0
        Me.rbo_NY_MISOU.TabStop = True
        Me.rbo_NY_MISOU.Text = "入荷予定送信済を含まない"
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Label1, Me.cboNouhin_OP, Me.cboJyusin_OP, Me.rdoNouhin, Me.rdoJyusin, Me.cboJyusin, Me.cboNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(32, 20)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(320, 178)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "日付の選択"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(152, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "～"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(152, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "～"
        '
        'cboNouhin_OP
        '
        Me.cboNouhin_OP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin_OP.Items.AddRange(New Object() {"のみ", "以前", "以降"})
        Me.cboNouhin_OP.Location = New System.Drawing.Point(176, 120)
        Me.cboNouhin_OP.MaxDropDownItems = 20
        Me.cboNouhin_OP.Name = "cboNouhin_OP"
        Me.cboNouhin_OP.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin_OP.TabIndex = 5
        '
        'cboJyusin_OP
        '
        Me.cboJyusin_OP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin_OP.Items.AddRange(New Object() {"のみ", "以前", "以降"})
        Me.cboJyusin_OP.Location = New System.Drawing.Point(176, 56)
        Me.cboJyusin_OP.MaxDropDownItems = 20
        Me.cboJyusin_OP.Name = "cboJyusin_OP"
        Me.cboJyusin_OP.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin_OP.TabIndex = 4
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(16, 100)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(190, 16)
        Me.rdoNouhin.TabIndex = 2
        Me.rdoNouhin.Text = "納品予定日"
        '
        'rdoJyusin
        '
        Me.rdoJyusin.Checked = True
        Me.rdoJyusin.Location = New System.Drawing.Point(16, 35)
        Me.rdoJyusin.Name = "rdoJyusin"
        Me.rdoJyusin.Size = New System.Drawing.Size(190, 16)
        Me.rdoJyusin.TabIndex = 0
        Me.rdoJyusin.TabStop = True
        Me.rdoJyusin.Text = "受信日"
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(24, 56)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.TabIndex = 1
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(24, 120)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.TabIndex = 3
        '
        'ClsITA032
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 390)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITA032"
        Me.ctlPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

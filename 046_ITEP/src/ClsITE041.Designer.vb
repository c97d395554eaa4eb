Partial Public Class ClsITE041
    Inherits ITZP.ClsITZ013

#Region " Windows フォームデザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更することができます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents cmdSubmit As System.Windows.Forms.Button
    Friend WithEvents chkSho As System.Windows.Forms.CheckBox
    Friend WithEvents chkMse As System.Windows.Forms.CheckBox
    Friend WithEvents lblShoName As System.Windows.Forms.Label
    Friend WithEvents lblMseName As System.Windows.Forms.Label
    Friend WithEvents grpTaisyo As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITE041))
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpTaisyo = New System.Windows.Forms.GroupBox
        Me.lblMseName = New System.Windows.Forms.Label
        Me.lblShoName = New System.Windows.Forms.Label
        Me.chkMse = New System.Windows.Forms.CheckBox
        Me.chkSho = New System.Windows.Forms.CheckBox
        Me.cmdSubmit = New System.Windows.Forms.Button
        Me.ctlPanel.SuspendLayout()
        Me.grpTaisyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Visible = True
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.Location = New System.Drawing.Point(32, 64)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(248, 24)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.Text = "ComboBox1"
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpTaisyo, Me.cmdSubmit})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 55)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 320)
        Me.ctlPanel.TabIndex = 2
        '
        'grpTaisyo
        '
        Me.grpTaisyo.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMseName, Me.lblShoName, Me.chkMse, Me.chkSho})
        Me.grpTaisyo.Location = New System.Drawing.Point(56, 56)
        Me.grpTaisyo.Name = "grpTaisyo"
        Me.grpTaisyo.Size = New System.Drawing.Size(280, 90)
        Me.grpTaisyo.TabIndex = 1
        Me.grpTaisyo.TabStop = False
        Me.grpTaisyo.Text = "ダウンロード対象を選択してください"
        '
        'lblMseName
        '
        Me.lblMseName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMseName.Location = New System.Drawing.Point(104, 56)
        Me.lblMseName.Name = "lblMseName"
        Me.lblMseName.Size = New System.Drawing.Size(104, 20)
        Me.lblMseName.TabIndex = 3
        Me.lblMseName.Text = "店マスタ"
        '
        'lblShoName
        '
        Me.lblShoName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblShoName.Location = New System.Drawing.Point(104, 24)
        Me.lblShoName.Name = "lblShoName"
        Me.lblShoName.Size = New System.Drawing.Size(104, 20)
        Me.lblShoName.TabIndex = 2
        Me.lblShoName.Text = "商品マスタ"
        '
        'chkMse
        '
        Me.chkMse.Location = New System.Drawing.Point(80, 56)
        Me.chkMse.Name = "chkMse"
        Me.chkMse.Size = New System.Drawing.Size(112, 16)
        Me.chkMse.TabIndex = 1
        '
        'chkSho
        '
        Me.chkSho.Location = New System.Drawing.Point(80, 24)
        Me.chkSho.Name = "chkSho"
        Me.chkSho.Size = New System.Drawing.Size(128, 16)
        Me.chkSho.TabIndex = 0
        '
        'cmdSubmit
        '
        Me.cmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.Blue
        Me.cmdSubmit.Location = New System.Drawing.Point(120, 192)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.Size = New System.Drawing.Size(136, 40)
        Me.cmdSubmit.TabIndex = 4
        Me.cmdSubmit.Text = "ダウンロード実行"
        '
        'ClsITE041
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctlPanel})
        Me.Name = "ClsITE041"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpTaisyo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

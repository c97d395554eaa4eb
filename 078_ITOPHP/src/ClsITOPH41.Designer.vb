Partial Class ClsITOPH41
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents rdoMise As System.Windows.Forms.RadioButton
    Friend WithEvents rdoShohin As System.Windows.Forms.RadioButton
    Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents rdoMseyoko As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPH41))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpSyubetsu = New System.Windows.Forms.GroupBox
        Me.rdoMseyoko = New System.Windows.Forms.RadioButton
        Me.rdoShohin = New System.Windows.Forms.RadioButton
        Me.rdoMise = New System.Windows.Forms.RadioButton
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
        Me.grpSyubetsu.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.grpSyubetsu, Me.grpCriteria})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 312)
        Me.ctlPanel.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 224)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 48)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "※出荷報告データ確定後・出荷報告データ送信後のデータも、出力されます"
        '
        'grpSyubetsu
        '
        Me.grpSyubetsu.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoMseyoko, Me.rdoShohin, Me.rdoMise})
        Me.grpSyubetsu.Location = New System.Drawing.Point(50, 114)
        Me.grpSyubetsu.Name = "grpSyubetsu"
        Me.grpSyubetsu.Size = New System.Drawing.Size(280, 90)
        Me.grpSyubetsu.TabIndex = 5
        Me.grpSyubetsu.TabStop = False
        Me.grpSyubetsu.Text = "帳票の選択"
        '
        'rdoMseyoko
        '
        Me.rdoMseyoko.Checked = True
        Me.rdoMseyoko.Location = New System.Drawing.Point(64, 15)
        Me.rdoMseyoko.Name = "rdoMseyoko"
        Me.rdoMseyoko.Size = New System.Drawing.Size(105, 16)
        Me.rdoMseyoko.TabIndex = 8
        Me.rdoMseyoko.TabStop = True
        Me.rdoMseyoko.Text = "商品別よこ並び"
        '
        'rdoShohin
        '
        Me.rdoShohin.Location = New System.Drawing.Point(64, 40)
        Me.rdoShohin.Name = "rdoShohin"
        Me.rdoShohin.Size = New System.Drawing.Size(192, 16)
        Me.rdoShohin.TabIndex = 7
        Me.rdoShohin.Text = "商品別たて並び（通常と同じ）"
        '
        'rdoMise
        '
        Me.rdoMise.Location = New System.Drawing.Point(64, 64)
        Me.rdoMise.Name = "rdoMise"
        Me.rdoMise.Size = New System.Drawing.Size(192, 16)
        Me.rdoMise.TabIndex = 6
        Me.rdoMise.Text = "店別（通常と同じ）"
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(50, 32)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(280, 62)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "納品日"
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(72, 24)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.TabIndex = 4
        '
        'ClsITOPH41
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 368)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITOPH41"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpSyubetsu.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

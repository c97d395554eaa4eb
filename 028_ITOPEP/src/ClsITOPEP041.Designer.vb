Partial Class ClsITOPEP041
    Inherits ITZP.ClsITZ013

    '注意: Dispose() も Windows フォーム デザイナで必要です。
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

    '注意: 次のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更します。  
    'コードエディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNouhin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoJyusin As System.Windows.Forms.RadioButton
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPEP041))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoJyusin = New System.Windows.Forms.RadioButton
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpCriteria})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoNouhin, Me.rdoJyusin, Me.cboJyusin, Me.cboNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(48, 56)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(280, 178)
        Me.grpCriteria.TabIndex = 3
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "日付の選択"
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(65, 102)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(190, 16)
        Me.rdoNouhin.TabIndex = 2
        Me.rdoNouhin.Text = "検収日"
        '
        'rdoJyusin
        '
        Me.rdoJyusin.Checked = True
        Me.rdoJyusin.Location = New System.Drawing.Point(65, 37)
        Me.rdoJyusin.Name = "rdoJyusin"
        Me.rdoJyusin.Size = New System.Drawing.Size(190, 16)
        Me.rdoJyusin.TabIndex = 0
        Me.rdoJyusin.TabStop = True
        Me.rdoJyusin.Text = "受信日"
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(88, 56)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.TabIndex = 1
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(88, 120)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.TabIndex = 3
        '
        'ClsITOPEP041
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITOPEP041"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

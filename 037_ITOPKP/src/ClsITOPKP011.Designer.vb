Partial Class ClsITOPKP011

    'フォームがコンポーネントをクリーンアップするために
    'Dispose() をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents grpMode As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNormal As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRereceive As System.Windows.Forms.RadioButton
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPKP011))
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.grpMode = New System.Windows.Forms.GroupBox()
        Me.rdoRereceive = New System.Windows.Forms.RadioButton()
        Me.rdoNormal = New System.Windows.Forms.RadioButton()
        Me.ctlPanel.SuspendLayout()
        Me.grpMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
        Me.ctlToolBar.Visible = False
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.lblMode)
        Me.ctlPanel.Controls.Add(Me.btnStart)
        Me.ctlPanel.Controls.Add(Me.grpMode)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 2
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMode.ForeColor = System.Drawing.Color.Blue
        Me.lblMode.Location = New System.Drawing.Point(56, 32)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(72, 19)
        Me.lblMode.TabIndex = 5
        Me.lblMode.Text = "受信モード"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(243, 256)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(93, 24)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "受信開始"
        '
        'grpMode
        '
        Me.grpMode.Controls.Add(Me.rdoRereceive)
        Me.grpMode.Controls.Add(Me.rdoNormal)
        Me.grpMode.ForeColor = System.Drawing.Color.Red
        Me.grpMode.Location = New System.Drawing.Point(50, 40)
        Me.grpMode.Name = "grpMode"
        Me.grpMode.Size = New System.Drawing.Size(286, 80)
        Me.grpMode.TabIndex = 0
        Me.grpMode.TabStop = False
        '
        'rdoRereceive
        '
        Me.rdoRereceive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoRereceive.Location = New System.Drawing.Point(65, 50)
        Me.rdoRereceive.Name = "rdoRereceive"
        Me.rdoRereceive.Size = New System.Drawing.Size(128, 16)
        Me.rdoRereceive.TabIndex = 2
        Me.rdoRereceive.Text = "再受信"
        '
        'rdoNormal
        '
        Me.rdoNormal.Checked = True
        Me.rdoNormal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdoNormal.Location = New System.Drawing.Point(65, 25)
        Me.rdoNormal.Name = "rdoNormal"
        Me.rdoNormal.Size = New System.Drawing.Size(128, 16)
        Me.rdoNormal.TabIndex = 1
        Me.rdoNormal.TabStop = True
        Me.rdoNormal.Text = "受信"
        '
        'ClsITOPKP011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITOPKP011"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.grpMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

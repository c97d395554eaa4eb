Partial Class ClsITI011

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

    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblServerTitle As System.Windows.Forms.Label
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpMode As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNormal As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRereceive As System.Windows.Forms.RadioButton
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents chkProof As System.Windows.Forms.CheckBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents chkIsan As System.Windows.Forms.CheckBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClsITI011))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.lblReport = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.grpReport = New System.Windows.Forms.GroupBox
        Me.chkIsan = New System.Windows.Forms.CheckBox
        Me.chkProof = New System.Windows.Forms.CheckBox
        Me.grpMode = New System.Windows.Forms.GroupBox
        Me.rdoRereceive = New System.Windows.Forms.RadioButton
        Me.rdoNormal = New System.Windows.Forms.RadioButton
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblServerTitle = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.grpReport.SuspendLayout()
        Me.grpMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.lblReport)
        Me.ctlPanel.Controls.Add(Me.lblMode)
        Me.ctlPanel.Controls.Add(Me.btnStart)
        Me.ctlPanel.Controls.Add(Me.grpReport)
        Me.ctlPanel.Controls.Add(Me.grpMode)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 2
        '
        'lblReport
        '
        Me.lblReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblReport.ForeColor = System.Drawing.Color.Blue
        Me.lblReport.Location = New System.Drawing.Point(56, 105)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(72, 19)
        Me.lblReport.TabIndex = 6
        Me.lblReport.Text = "出力帳票"
        Me.lblReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMode.ForeColor = System.Drawing.Color.Blue
        Me.lblMode.Location = New System.Drawing.Point(56, 10)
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
        Me.btnStart.Location = New System.Drawing.Point(243, 272)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(93, 24)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "受信開始"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'grpReport
        '
        Me.grpReport.Controls.Add(Me.chkIsan)
        Me.grpReport.Controls.Add(Me.chkProof)
        Me.grpReport.ForeColor = System.Drawing.Color.Red
        Me.grpReport.Location = New System.Drawing.Point(50, 110)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(286, 150)
        Me.grpReport.TabIndex = 3
        Me.grpReport.TabStop = False
        '
        'chkIsan
        '
        Me.chkIsan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIsan.Location = New System.Drawing.Point(65, 45)
        Me.chkIsan.Name = "chkIsan"
        Me.chkIsan.Size = New System.Drawing.Size(164, 16)
        Me.chkIsan.TabIndex = 5
        Me.chkIsan.Text = "違算明細書"
        '
        'chkProof
        '
        Me.chkProof.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProof.Location = New System.Drawing.Point(65, 20)
        Me.chkProof.Name = "chkProof"
        Me.chkProof.Size = New System.Drawing.Size(160, 16)
        Me.chkProof.TabIndex = 4
        Me.chkProof.Text = "受信プルーフリスト"
        '
        'grpMode
        '
        Me.grpMode.Controls.Add(Me.rdoRereceive)
        Me.grpMode.Controls.Add(Me.rdoNormal)
        Me.grpMode.ForeColor = System.Drawing.Color.Red
        Me.grpMode.Location = New System.Drawing.Point(50, 15)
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
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServer.ForeColor = System.Drawing.Color.Red
        Me.lblServer.Location = New System.Drawing.Point(156, 19)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(63, 15)
        Me.lblServer.TabIndex = 11
        Me.lblServer.Text = "東サーバ"
        Me.lblServer.Visible = False
        '
        'lblServerTitle
        '
        Me.lblServerTitle.AutoSize = True
        Me.lblServerTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblServerTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServerTitle.Location = New System.Drawing.Point(57, 19)
        Me.lblServerTitle.Name = "lblServerTitle"
        Me.lblServerTitle.Size = New System.Drawing.Size(96, 15)
        Me.lblServerTitle.TabIndex = 10
        Me.lblServerTitle.Text = "通信接続先："
        Me.lblServerTitle.Visible = False
        '
        'ClsITI011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.lblServerTitle)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITI011"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.lblServerTitle, 0)
        Me.Controls.SetChildIndex(Me.lblServer, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.grpReport.ResumeLayout(False)
        Me.grpMode.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

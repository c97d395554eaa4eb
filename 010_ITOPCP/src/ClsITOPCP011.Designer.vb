Partial Class ClsITOPCP011
    Inherits ITZP.ClsITZ013
#Region " Windows フォーム デザイナ生成のコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '* フォーム デザイナのサポートに必要な変数です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpMode As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNormal As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRereceive As System.Windows.Forms.RadioButton
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents chkProof As System.Windows.Forms.CheckBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents chkMeisai As System.Windows.Forms.CheckBox
    Friend WithEvents chkGokei As System.Windows.Forms.CheckBox
    'リモート フォームでは、Windows フォーム デザイナが必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPCP011))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.lblReport = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.grpReport = New System.Windows.Forms.GroupBox
        Me.chkGokei = New System.Windows.Forms.CheckBox
        Me.chkProof = New System.Windows.Forms.CheckBox
        Me.grpMode = New System.Windows.Forms.GroupBox
        Me.rdoRereceive = New System.Windows.Forms.RadioButton
        Me.rdoNormal = New System.Windows.Forms.RadioButton
        Me.chkMeisai = New System.Windows.Forms.CheckBox
        Me.ctlPanel.SuspendLayout()
        Me.grpReport.SuspendLayout()
        Me.grpMode.SuspendLayout()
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
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Visible = True
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblReport, Me.lblMode, Me.btnStart, Me.grpReport, Me.grpMode})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 2
        '
        'lblReport
        '
        Me.lblReport.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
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
        Me.lblMode.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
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
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(243, 272)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(93, 24)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "受信開始"
        '
        'grpReport
        '
        Me.grpReport.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkMeisai, Me.chkGokei, Me.chkProof})
        Me.grpReport.ForeColor = System.Drawing.Color.Red
        Me.grpReport.Location = New System.Drawing.Point(50, 110)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(286, 150)
        Me.grpReport.TabIndex = 3
        Me.grpReport.TabStop = False
        '
        'chkGokei
        '
        Me.chkGokei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGokei.Location = New System.Drawing.Point(65, 45)
        Me.chkGokei.Name = "chkGokei"
        Me.chkGokei.Size = New System.Drawing.Size(164, 16)
        Me.chkGokei.TabIndex = 5
        Me.chkGokei.Text = "仕入合計リスト"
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
        Me.grpMode.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoRereceive, Me.rdoNormal})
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
        'chkMeisai
        '
        Me.chkMeisai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMeisai.Location = New System.Drawing.Point(65, 72)
        Me.chkMeisai.Name = "chkMeisai"
        Me.chkMeisai.Size = New System.Drawing.Size(164, 16)
        Me.chkMeisai.TabIndex = 6
        Me.chkMeisai.Text = "仕入明細リスト"
        '
        'ClsITOPCP011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITOPCP011"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpReport.ResumeLayout(False)
        Me.grpMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

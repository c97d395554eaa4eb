Partial Class ClsITJ012

    'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDenpyo As System.Windows.Forms.CheckBox

    '**********************************************************************************
    '*　【機能】　フォームを初期化する。
    '*　【戻値】　なし
    '*　【備考】　なし
    '**********************************************************************************
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClsITJ012))
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.chkDenpyo = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.lblServerTitle = New System.Windows.Forms.Label()
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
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
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.chkDenpyo)
        Me.ctlPanel.Controls.Add(Me.Label1)
        Me.ctlPanel.Controls.Add(Me.btnStart)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 3
        '
        'chkDenpyo
        '
        Me.chkDenpyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDenpyo.Location = New System.Drawing.Point(136, 120)
        Me.chkDenpyo.Name = "chkDenpyo"
        Me.chkDenpyo.Size = New System.Drawing.Size(144, 16)
        Me.chkDenpyo.TabIndex = 15
        Me.chkDenpyo.Text = "伝票発行"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(80, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 32)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "複数会員生協のデータを一括受信し伝票発行を行います。"
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(130, 176)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(130, 40)
        Me.btnStart.TabIndex = 13
        Me.btnStart.Text = "受信開始"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServer.ForeColor = System.Drawing.Color.Red
        Me.lblServer.Location = New System.Drawing.Point(158, 22)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(63, 15)
        Me.lblServer.TabIndex = 17
        Me.lblServer.Text = "東サーバ"
        Me.lblServer.Visible = False
        '
        'lblServerTitle
        '
        Me.lblServerTitle.AutoSize = True
        Me.lblServerTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblServerTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServerTitle.Location = New System.Drawing.Point(59, 22)
        Me.lblServerTitle.Name = "lblServerTitle"
        Me.lblServerTitle.Size = New System.Drawing.Size(96, 15)
        Me.lblServerTitle.TabIndex = 16
        Me.lblServerTitle.Text = "通信接続先："
        Me.lblServerTitle.Visible = False
        '
        'ClsITJ012
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.lblServerTitle)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITJ012"
        Me.Text = "ClsITJ012"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.lblServerTitle, 0)
        Me.Controls.SetChildIndex(Me.lblServer, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

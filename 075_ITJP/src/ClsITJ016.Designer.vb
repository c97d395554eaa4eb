Partial Class ClsITJ016

#Region " Windows フォーム デザイナで生成されたコード "

    'Form は、コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents chkProofList As System.Windows.Forms.CheckBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblServerTitle As System.Windows.Forms.Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClsITJ016))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnStart = New System.Windows.Forms.Button
        Me.grpReport = New System.Windows.Forms.GroupBox
        Me.chkProofList = New System.Windows.Forms.CheckBox
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblServerTitle = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.grpReport.SuspendLayout()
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
        Me.ctlPanel.Controls.Add(Me.Label1)
        Me.ctlPanel.Controls.Add(Me.btnStart)
        Me.ctlPanel.Controls.Add(Me.grpReport)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 319)
        Me.ctlPanel.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 32)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "すべての利用会社の出荷確定済データを送信します"
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(128, 240)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(130, 40)
        Me.btnStart.TabIndex = 13
        Me.btnStart.Text = "送信開始"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'grpReport
        '
        Me.grpReport.Controls.Add(Me.chkProofList)
        Me.grpReport.Location = New System.Drawing.Point(64, 112)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(256, 68)
        Me.grpReport.TabIndex = 16
        Me.grpReport.TabStop = False
        Me.grpReport.Text = "出力帳票"
        '
        'chkProofList
        '
        Me.chkProofList.Checked = True
        Me.chkProofList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProofList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProofList.Location = New System.Drawing.Point(32, 28)
        Me.chkProofList.Name = "chkProofList"
        Me.chkProofList.Size = New System.Drawing.Size(88, 16)
        Me.chkProofList.TabIndex = 16
        Me.chkProofList.Text = "送信プルーフ"
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServer.ForeColor = System.Drawing.Color.Red
        Me.lblServer.Location = New System.Drawing.Point(153, 22)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(63, 15)
        Me.lblServer.TabIndex = 18
        Me.lblServer.Text = "東サーバ"
        Me.lblServer.Visible = False
        '
        'lblServerTitle
        '
        Me.lblServerTitle.AutoSize = True
        Me.lblServerTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblServerTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServerTitle.Location = New System.Drawing.Point(54, 22)
        Me.lblServerTitle.Name = "lblServerTitle"
        Me.lblServerTitle.Size = New System.Drawing.Size(96, 15)
        Me.lblServerTitle.TabIndex = 17
        Me.lblServerTitle.Text = "通信接続先："
        Me.lblServerTitle.Visible = False
        '
        'ClsITJ016
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.lblServerTitle)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITJ016"
        Me.Text = "ClsITJ016"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.lblServerTitle, 0)
        Me.Controls.SetChildIndex(Me.lblServer, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.grpReport.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class

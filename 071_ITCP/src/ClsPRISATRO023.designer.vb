Partial Class ClsPRISATRO023
    Inherits ITZP.ClsITZ013

#Region "Windows フォーム デザイナで必要です。"
    'UserControl はコンポーネント クラスをオーバーライドしてクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblServerTitle As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClsPRISATRO023))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grpSoushin = New System.Windows.Forms.GroupBox
        Me.chkProofList = New System.Windows.Forms.CheckBox
        Me.btnSoushin = New System.Windows.Forms.Button
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblServerTitle = New System.Windows.Forms.Label
        Me.ctl_Gamen.SuspendLayout()
        Me.grpSoushin.SuspendLayout()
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
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.grpSoushin)
        Me.ctl_Gamen.Controls.Add(Me.btnSoushin)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 5
        '
        'grpSoushin
        '
        Me.grpSoushin.Controls.Add(Me.chkProofList)
        Me.grpSoushin.Location = New System.Drawing.Point(50, 50)
        Me.grpSoushin.Name = "grpSoushin"
        Me.grpSoushin.Size = New System.Drawing.Size(288, 86)
        Me.grpSoushin.TabIndex = 5
        Me.grpSoushin.TabStop = False
        Me.grpSoushin.Text = "出力帳票"
        '
        'chkProofList
        '
        Me.chkProofList.Checked = True
        Me.chkProofList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProofList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkProofList.Location = New System.Drawing.Point(88, 32)
        Me.chkProofList.Name = "chkProofList"
        Me.chkProofList.Size = New System.Drawing.Size(112, 24)
        Me.chkProofList.TabIndex = 1
        Me.chkProofList.Text = "送信プルーフ"
        '
        'btnSoushin
        '
        Me.btnSoushin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSoushin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSoushin.ForeColor = System.Drawing.Color.Blue
        Me.btnSoushin.Location = New System.Drawing.Point(232, 256)
        Me.btnSoushin.Name = "btnSoushin"
        Me.btnSoushin.Size = New System.Drawing.Size(130, 40)
        Me.btnSoushin.TabIndex = 4
        Me.btnSoushin.Text = "送信開始"
        Me.btnSoushin.UseVisualStyleBackColor = False
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.BackColor = System.Drawing.Color.Transparent
        Me.lblServer.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServer.ForeColor = System.Drawing.Color.Red
        Me.lblServer.Location = New System.Drawing.Point(161, 21)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(63, 15)
        Me.lblServer.TabIndex = 9
        Me.lblServer.Text = "東サーバ"
        Me.lblServer.Visible = False
        '
        'lblServerTitle
        '
        Me.lblServerTitle.AutoSize = True
        Me.lblServerTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblServerTitle.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblServerTitle.Location = New System.Drawing.Point(62, 21)
        Me.lblServerTitle.Name = "lblServerTitle"
        Me.lblServerTitle.Size = New System.Drawing.Size(96, 15)
        Me.lblServerTitle.TabIndex = 8
        Me.lblServerTitle.Text = "通信接続先："
        Me.lblServerTitle.Visible = False
        '
        'ClsPRISATRO023
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.lblServer)
        Me.Controls.Add(Me.lblServerTitle)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsPRISATRO023"
        Me.Text = "出荷報告送信指示"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.lblServerTitle, 0)
        Me.Controls.SetChildIndex(Me.lblServer, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpSoushin.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents btnSoushin As System.Windows.Forms.Button
    Friend WithEvents chkProofList As System.Windows.Forms.CheckBox
    Friend WithEvents grpSoushin As System.Windows.Forms.GroupBox
#End Region

End Class

Partial Class ClsITOPF031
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
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    Friend WithEvents btnSoushin As System.Windows.Forms.Button
    Friend WithEvents chkProofList As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaiSoushin As System.Windows.Forms.CheckBox
    Friend WithEvents grpSoushin As System.Windows.Forms.GroupBox
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPF031))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpSoushin = New System.Windows.Forms.GroupBox
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox
        Me.chkProofList = New System.Windows.Forms.CheckBox
        Me.chkSaiSoushin = New System.Windows.Forms.CheckBox
        Me.lblSyoriDate = New System.Windows.Forms.Label
        Me.btnSoushin = New System.Windows.Forms.Button
        Me.ctl_Gamen.SuspendLayout()
        Me.grpSoushin.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.Label1)
        Me.ctl_Gamen.Controls.Add(Me.grpSoushin)
        Me.ctl_Gamen.Controls.Add(Me.btnSoushin)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 56)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(402, 352)
        Me.ctl_Gamen.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(48, 208)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 56)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "送信対象請求データに、EDI・EDI外の両方が作成されていることを確認後、送信を行って下さい"
        '
        'grpSoushin
        '
        Me.grpSoushin.Controls.Add(Me.cboSyoriDate)
        Me.grpSoushin.Controls.Add(Me.chkProofList)
        Me.grpSoushin.Controls.Add(Me.chkSaiSoushin)
        Me.grpSoushin.Controls.Add(Me.lblSyoriDate)
        Me.grpSoushin.Location = New System.Drawing.Point(50, 50)
        Me.grpSoushin.Name = "grpSoushin"
        Me.grpSoushin.Size = New System.Drawing.Size(288, 142)
        Me.grpSoushin.TabIndex = 5
        Me.grpSoushin.TabStop = False
        Me.grpSoushin.Text = "処理内容を指定してください"
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.cboSyoriDate.Location = New System.Drawing.Point(88, 104)
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(160, 23)
        Me.cboSyoriDate.TabIndex = 3
        '
        'chkProofList
        '
        Me.chkProofList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkProofList.Location = New System.Drawing.Point(16, 24)
        Me.chkProofList.Name = "chkProofList"
        Me.chkProofList.Size = New System.Drawing.Size(180, 24)
        Me.chkProofList.TabIndex = 1
        Me.chkProofList.Text = "請求リスト印刷"
        '
        'chkSaiSoushin
        '
        Me.chkSaiSoushin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkSaiSoushin.Location = New System.Drawing.Point(16, 64)
        Me.chkSaiSoushin.Name = "chkSaiSoushin"
        Me.chkSaiSoushin.Size = New System.Drawing.Size(88, 24)
        Me.chkSaiSoushin.TabIndex = 2
        Me.chkSaiSoushin.Text = "再送信"
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(16, 104)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(88, 16)
        Me.lblSyoriDate.TabIndex = 0
        Me.lblSyoriDate.Text = "締年月日"
        '
        'btnSoushin
        '
        Me.btnSoushin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSoushin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSoushin.ForeColor = System.Drawing.Color.Blue
        Me.btnSoushin.Location = New System.Drawing.Point(136, 280)
        Me.btnSoushin.Name = "btnSoushin"
        Me.btnSoushin.Size = New System.Drawing.Size(100, 40)
        Me.btnSoushin.TabIndex = 4
        Me.btnSoushin.Text = "送信"
        '
        'ClsITOPF031
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(402, 408)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITOPF031"
        Me.Text = "出荷報告送信指示"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpSoushin.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Public Class ClsITOPIP021
    Inherits ITZP.ClsITZ013

#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnSoushin As System.Windows.Forms.Button
    Friend WithEvents chkProofList As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaiSoushin As System.Windows.Forms.CheckBox
    Friend WithEvents grpSoushin As System.Windows.Forms.GroupBox
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPIP021))
        Me.ctl_Gamen = New System.Windows.Forms.Panel()
        Me.grpSoushin = New System.Windows.Forms.GroupBox()
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox()
        Me.chkProofList = New System.Windows.Forms.CheckBox()
        Me.chkSaiSoushin = New System.Windows.Forms.CheckBox()
        Me.lblSyoriDate = New System.Windows.Forms.Label()
        Me.btnSoushin = New System.Windows.Forms.Button()
        Me.ctl_Gamen.SuspendLayout()
        Me.grpSoushin.SuspendLayout()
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
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpSoushin, Me.btnSoushin})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 5
        '
        'grpSoushin
        '
        Me.grpSoushin.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboSyoriDate, Me.chkProofList, Me.chkSaiSoushin, Me.lblSyoriDate})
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
        Me.cboSyoriDate.Size = New System.Drawing.Size(176, 23)
        Me.cboSyoriDate.TabIndex = 3
        '
        'chkProofList
        '
        Me.chkProofList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkProofList.Location = New System.Drawing.Point(16, 24)
        Me.chkProofList.Name = "chkProofList"
        Me.chkProofList.Size = New System.Drawing.Size(180, 24)
        Me.chkProofList.TabIndex = 1
        Me.chkProofList.Text = "プルーフリストの同時印刷"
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
        Me.lblSyoriDate.Text = "送信日時"
        '
        'btnSoushin
        '
        Me.btnSoushin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSoushin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSoushin.ForeColor = System.Drawing.Color.Blue
        Me.btnSoushin.Location = New System.Drawing.Point(140, 232)
        Me.btnSoushin.Name = "btnSoushin"
        Me.btnSoushin.Size = New System.Drawing.Size(100, 40)
        Me.btnSoushin.TabIndex = 4
        Me.btnSoushin.Text = "送信"
        '
        'ClsITOPIP021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar, Me.ctlToolBar_Exit, Me.ctl_Gamen})
        Me.Name = "ClsITOPIP021"
        Me.Text = "出荷報告送信指示"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpSoushin.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

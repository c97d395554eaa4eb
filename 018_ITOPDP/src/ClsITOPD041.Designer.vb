Partial Public Class ClsITOPD041

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    Friend WithEvents lblMse As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
    '変更するには、Windows フォーム デザイナを使用してください。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPD041))
        Me.ctl_Gamen = New System.Windows.Forms.Panel()
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox()
        Me.lblSyoriDate = New System.Windows.Forms.Label()
        Me.lblMse = New System.Windows.Forms.Label()
        Me.cboMse = New System.Windows.Forms.ComboBox()
        Me.ctl_Gamen.SuspendLayout()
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
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboMse, Me.lblMse, Me.cboSyoriDate, Me.lblSyoriDate})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 4
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSyoriDate.Location = New System.Drawing.Point(136, 80)
        Me.cboSyoriDate.MaxDropDownItems = 20
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(184, 23)
        Me.cboSyoriDate.TabIndex = 6
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(24, 80)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(88, 18)
        Me.lblSyoriDate.TabIndex = 4
        Me.lblSyoriDate.Text = "納品予定日"
        '
        'lblMse
        '
        Me.lblMse.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMse.Location = New System.Drawing.Point(24, 146)
        Me.lblMse.Name = "lblMse"
        Me.lblMse.Size = New System.Drawing.Size(88, 18)
        Me.lblMse.TabIndex = 7
        Me.lblMse.Text = "店舗"
        '
        'cboMse
        '
        Me.cboMse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMse.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboMse.Location = New System.Drawing.Point(136, 144)
        Me.cboMse.MaxDropDownItems = 20
        Me.cboMse.Name = "cboMse"
        Me.cboMse.Size = New System.Drawing.Size(184, 23)
        Me.cboMse.TabIndex = 8
        '
        'ClsITOPD041
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctl_Gamen, Me.ctlToolBar})
        Me.Name = "ClsITOPD041"
        Me.Text = "納品リスト印刷指示"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Public Class ClsITOPJP041

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    Friend WithEvents btnSoushin As System.Windows.Forms.Button
    Friend WithEvents chkSaiSoushin As System.Windows.Forms.CheckBox
    Friend WithEvents grpSoushin As System.Windows.Forms.GroupBox
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents chkGoukei As System.Windows.Forms.CheckBox
    Friend WithEvents chkMeisai As System.Windows.Forms.CheckBox
    Friend WithEvents lblName As System.Windows.Forms.Label

    '''<summary> 
    '''Dispose 
    '''</summary> 
    '''<remarks></remarks> 
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    '''<summary> 
    '''InitializeComponent 
    '''</summary> 
    '''<remarks></remarks> 
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPJP041))
        Me.ctl_Gamen = New System.Windows.Forms.Panel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.grpSoushin = New System.Windows.Forms.GroupBox()
        Me.chkMeisai = New System.Windows.Forms.CheckBox()
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox()
        Me.chkGoukei = New System.Windows.Forms.CheckBox()
        Me.chkSaiSoushin = New System.Windows.Forms.CheckBox()
        Me.lblSyoriDate = New System.Windows.Forms.Label()
        Me.btnSoushin = New System.Windows.Forms.Button()
        Me.ctl_Gamen.SuspendLayout()
        Me.grpSoushin.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.lblName)
        Me.ctl_Gamen.Controls.Add(Me.grpSoushin)
        Me.ctl_Gamen.Controls.Add(Me.btnSoushin)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 5
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Beige
        Me.lblName.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Red
        Me.lblName.Location = New System.Drawing.Point(32, 208)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(328, 48)
        Me.lblName.TabIndex = 102
        Me.lblName.Text = "注意"
        '
        'grpSoushin
        '
        Me.grpSoushin.Controls.Add(Me.chkMeisai)
        Me.grpSoushin.Controls.Add(Me.cboSyoriDate)
        Me.grpSoushin.Controls.Add(Me.chkGoukei)
        Me.grpSoushin.Controls.Add(Me.chkSaiSoushin)
        Me.grpSoushin.Controls.Add(Me.lblSyoriDate)
        Me.grpSoushin.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpSoushin.Location = New System.Drawing.Point(32, 16)
        Me.grpSoushin.Name = "grpSoushin"
        Me.grpSoushin.Size = New System.Drawing.Size(328, 184)
        Me.grpSoushin.TabIndex = 5
        Me.grpSoushin.TabStop = False
        Me.grpSoushin.Text = "処理内容を指定してください"
        '
        'chkMeisai
        '
        Me.chkMeisai.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkMeisai.Location = New System.Drawing.Point(16, 64)
        Me.chkMeisai.Name = "chkMeisai"
        Me.chkMeisai.Size = New System.Drawing.Size(180, 24)
        Me.chkMeisai.TabIndex = 2
        Me.chkMeisai.Text = "請求明細リスト印刷"
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSyoriDate.Location = New System.Drawing.Point(192, 136)
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(112, 24)
        Me.cboSyoriDate.TabIndex = 4
        '
        'chkGoukei
        '
        Me.chkGoukei.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkGoukei.Location = New System.Drawing.Point(16, 32)
        Me.chkGoukei.Name = "chkGoukei"
        Me.chkGoukei.Size = New System.Drawing.Size(180, 24)
        Me.chkGoukei.TabIndex = 1
        Me.chkGoukei.Text = "請求合計リスト印刷"
        '
        'chkSaiSoushin
        '
        Me.chkSaiSoushin.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkSaiSoushin.Location = New System.Drawing.Point(16, 96)
        Me.chkSaiSoushin.Name = "chkSaiSoushin"
        Me.chkSaiSoushin.Size = New System.Drawing.Size(256, 24)
        Me.chkSaiSoushin.TabIndex = 3
        Me.chkSaiSoushin.Text = "確定済請求データ再送信"
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(16, 136)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(160, 24)
        Me.lblSyoriDate.TabIndex = 0
        Me.lblSyoriDate.Text = "請求年月度"
        Me.lblSyoriDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSoushin
        '
        Me.btnSoushin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSoushin.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSoushin.ForeColor = System.Drawing.Color.Blue
        Me.btnSoushin.Location = New System.Drawing.Point(136, 264)
        Me.btnSoushin.Name = "btnSoushin"
        Me.btnSoushin.Size = New System.Drawing.Size(100, 40)
        Me.btnSoushin.TabIndex = 5
        Me.btnSoushin.Text = "送信"
        '
        'ClsITOPJP041
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITOPJP041"
        Me.Text = "請求データ送信"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpSoushin.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

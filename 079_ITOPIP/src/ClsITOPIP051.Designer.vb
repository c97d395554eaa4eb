Partial Class ClsITOPIP051
    Inherits ITZP.ClsITZ013

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

#Region "変数宣言"
    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents lbl_END As System.Windows.Forms.Label
    Friend WithEvents lbl_Start As System.Windows.Forms.Label
    Friend WithEvents dtp_SEI_end As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_SEI_ST As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpSEI_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_SEI As System.Windows.Forms.Label
    Friend WithEvents grp_SEIKIKAN As System.Windows.Forms.GroupBox

#End Region

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPIP051))
        Me.ctl_Gamen = New System.Windows.Forms.Panel()
        Me.dtpSEI_Date = New System.Windows.Forms.DateTimePicker()
        Me.lbl_SEI = New System.Windows.Forms.Label()
        Me.grp_SEIKIKAN = New System.Windows.Forms.GroupBox()
        Me.lbl_END = New System.Windows.Forms.Label()
        Me.lbl_Start = New System.Windows.Forms.Label()
        Me.dtp_SEI_end = New System.Windows.Forms.DateTimePicker()
        Me.dtp_SEI_ST = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ctl_Gamen.SuspendLayout()
        Me.grp_SEIKIKAN.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.dtpSEI_Date)
        Me.ctl_Gamen.Controls.Add(Me.lbl_SEI)
        Me.ctl_Gamen.Controls.Add(Me.grp_SEIKIKAN)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 4
        '
        'dtpSEI_Date
        '
        Me.dtpSEI_Date.Checked = False
        Me.dtpSEI_Date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom では Text を扱えない
        Me.dtpSEI_Date.CustomFormat = "yyyy/MM/dd"
        Me.dtpSEI_Date.Location = New System.Drawing.Point(144, 72)
        Me.dtpSEI_Date.Name = "dtpSEI_Date"
        Me.dtpSEI_Date.Size = New System.Drawing.Size(120, 19)
        Me.dtpSEI_Date.TabIndex = 19
        Me.dtpSEI_Date.TabStop = False
        Me.dtpSEI_Date.Value = New Date(2006, 3, 14, 14, 32, 19, 878)
        '
        'lbl_SEI
        '
        Me.lbl_SEI.Location = New System.Drawing.Point(32, 72)
        Me.lbl_SEI.Name = "lbl_SEI"
        Me.lbl_SEI.Size = New System.Drawing.Size(96, 23)
        Me.lbl_SEI.TabIndex = 9
        Me.lbl_SEI.Text = "請求日"
        Me.lbl_SEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_SEIKIKAN
        '
        Me.grp_SEIKIKAN.BackColor = System.Drawing.Color.Beige
        Me.grp_SEIKIKAN.Controls.Add(Me.lbl_END)
        Me.grp_SEIKIKAN.Controls.Add(Me.lbl_Start)
        Me.grp_SEIKIKAN.Controls.Add(Me.dtp_SEI_end)
        Me.grp_SEIKIKAN.Controls.Add(Me.dtp_SEI_ST)
        Me.grp_SEIKIKAN.Controls.Add(Me.Label1)
        Me.grp_SEIKIKAN.Location = New System.Drawing.Point(24, 136)
        Me.grp_SEIKIKAN.Name = "grp_SEIKIKAN"
        Me.grp_SEIKIKAN.Size = New System.Drawing.Size(328, 104)
        Me.grp_SEIKIKAN.TabIndex = 7
        Me.grp_SEIKIKAN.TabStop = False
        Me.grp_SEIKIKAN.Text = "請求対象期間"
        '
        'lbl_END
        '
        Me.lbl_END.BackColor = System.Drawing.Color.Beige
        Me.lbl_END.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_END.Location = New System.Drawing.Point(168, 40)
        Me.lbl_END.Name = "lbl_END"
        Me.lbl_END.Size = New System.Drawing.Size(48, 20)
        Me.lbl_END.TabIndex = 21
        Me.lbl_END.Text = "終了日"
        Me.lbl_END.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Start
        '
        Me.lbl_Start.BackColor = System.Drawing.Color.Beige
        Me.lbl_Start.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Start.Location = New System.Drawing.Point(8, 40)
        Me.lbl_Start.Name = "lbl_Start"
        Me.lbl_Start.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Start.TabIndex = 20
        Me.lbl_Start.Text = "開始日"
        Me.lbl_Start.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_SEI_end
        '
        Me.dtp_SEI_end.Checked = False
        Me.dtp_SEI_end.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom では Text を扱えない
        Me.dtp_SEI_end.CustomFormat = "yyyy/MM/dd"
        Me.dtp_SEI_end.Location = New System.Drawing.Point(216, 40)
        Me.dtp_SEI_end.Name = "dtp_SEI_end"
        Me.dtp_SEI_end.Size = New System.Drawing.Size(95, 19)
        Me.dtp_SEI_end.TabIndex = 19
        Me.dtp_SEI_end.TabStop = False
        Me.dtp_SEI_end.Value = New Date(2006, 3, 14, 14, 32, 19, 862)
        '
        'dtp_SEI_ST
        '
        Me.dtp_SEI_ST.Checked = False
        Me.dtp_SEI_ST.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom では Text を扱えない
        Me.dtp_SEI_ST.CustomFormat = "yyyy/MM/dd"
        Me.dtp_SEI_ST.Location = New System.Drawing.Point(56, 40)
        Me.dtp_SEI_ST.Name = "dtp_SEI_ST"
        Me.dtp_SEI_ST.Size = New System.Drawing.Size(95, 19)
        Me.dtp_SEI_ST.TabIndex = 18
        Me.dtp_SEI_ST.TabStop = False
        Me.dtp_SEI_ST.Value = New Date(2006, 3, 14, 14, 32, 19, 878)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Beige
        Me.Label1.Location = New System.Drawing.Point(152, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ClsITOPIP051
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITOPIP051"
        Me.Text = "請求区分別内訳票"
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grp_SEIKIKAN.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

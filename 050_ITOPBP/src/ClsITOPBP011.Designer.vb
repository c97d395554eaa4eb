Partial Class CLSITOPBP011
    Inherits ITZP.ClsITZ013

    '------------------------------------------------------------------------------  
    ' システムリソースのクリーンアップを行う 
    ' 
    '------------------------------------------------------------------------------  
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '  Windows フォーム デザイナで必要です。 
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents rbo_Sai As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Henpin As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_Jyuryo As System.Windows.Forms.RadioButton
    Friend WithEvents grp_SYU_List As System.Windows.Forms.GroupBox
    Friend WithEvents grp_NOU As System.Windows.Forms.GroupBox
    Friend WithEvents dtp_NOU_ST As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_NOU_end As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Start As System.Windows.Forms.Label
    Friend WithEvents lbl_END As System.Windows.Forms.Label

    '-------------------------------------------------------------------------------
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使って変更してください。コードエディタを使って変更しないで下さい。
    '-------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CLSITOPBP011))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grp_SYU_List = New System.Windows.Forms.GroupBox
        Me.rbo_Jyuryo = New System.Windows.Forms.RadioButton
        Me.rbo_Henpin = New System.Windows.Forms.RadioButton
        Me.rbo_Sai = New System.Windows.Forms.RadioButton
        Me.grp_NOU = New System.Windows.Forms.GroupBox
        Me.lbl_END = New System.Windows.Forms.Label
        Me.lbl_Start = New System.Windows.Forms.Label
        Me.dtp_NOU_end = New System.Windows.Forms.DateTimePicker
        Me.dtp_NOU_ST = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.ctl_Gamen.SuspendLayout()
        Me.grp_SYU_List.SuspendLayout()
        Me.grp_NOU.SuspendLayout()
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
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grp_SYU_List, Me.grp_NOU})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 4
        '
        'grp_SYU_List
        '
        Me.grp_SYU_List.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbo_Jyuryo, Me.rbo_Henpin, Me.rbo_Sai})
        Me.grp_SYU_List.Location = New System.Drawing.Point(24, 145)
        Me.grp_SYU_List.Name = "grp_SYU_List"
        Me.grp_SYU_List.Size = New System.Drawing.Size(328, 115)
        Me.grp_SYU_List.TabIndex = 8
        Me.grp_SYU_List.TabStop = False
        Me.grp_SYU_List.Text = "出力リスト"
        '
        'rbo_Jyuryo
        '
        Me.rbo_Jyuryo.Location = New System.Drawing.Point(56, 75)
        Me.rbo_Jyuryo.Name = "rbo_Jyuryo"
        Me.rbo_Jyuryo.Size = New System.Drawing.Size(200, 24)
        Me.rbo_Jyuryo.TabIndex = 2
        Me.rbo_Jyuryo.Text = "受領リスト"
        '
        'rbo_Henpin
        '
        Me.rbo_Henpin.Location = New System.Drawing.Point(56, 50)
        Me.rbo_Henpin.Name = "rbo_Henpin"
        Me.rbo_Henpin.Size = New System.Drawing.Size(200, 24)
        Me.rbo_Henpin.TabIndex = 1
        Me.rbo_Henpin.Text = "返品リスト"
        '
        'rbo_Sai
        '
        Me.rbo_Sai.Location = New System.Drawing.Point(56, 25)
        Me.rbo_Sai.Name = "rbo_Sai"
        Me.rbo_Sai.Size = New System.Drawing.Size(200, 24)
        Me.rbo_Sai.TabIndex = 0
        Me.rbo_Sai.Text = "差異リスト"
        '
        'grp_NOU
        '
        Me.grp_NOU.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_END, Me.lbl_Start, Me.dtp_NOU_end, Me.dtp_NOU_ST, Me.Label1})
        Me.grp_NOU.Location = New System.Drawing.Point(24, 30)
        Me.grp_NOU.Name = "grp_NOU"
        Me.grp_NOU.Size = New System.Drawing.Size(328, 90)
        Me.grp_NOU.TabIndex = 7
        Me.grp_NOU.TabStop = False
        Me.grp_NOU.Text = "締日(納品日)範囲を指定"
        '
        'lbl_END
        '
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
        Me.lbl_Start.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Start.Location = New System.Drawing.Point(8, 40)
        Me.lbl_Start.Name = "lbl_Start"
        Me.lbl_Start.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Start.TabIndex = 20
        Me.lbl_Start.Text = "開始日"
        Me.lbl_Start.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_NOU_end
        '
        Me.dtp_NOU_end.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom の Text を空にする
        Me.dtp_NOU_end.CustomFormat = "yyyy/MM/dd"
        Me.dtp_NOU_end.Location = New System.Drawing.Point(216, 40)
        Me.dtp_NOU_end.Name = "dtp_NOU_end"
        Me.dtp_NOU_end.Size = New System.Drawing.Size(95, 19)
        Me.dtp_NOU_end.TabIndex = 19
        '
        'dtp_NOU_ST
        '
        Me.dtp_NOU_ST.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom の Text を空にする
        Me.dtp_NOU_ST.CustomFormat = "yyyy/MM/dd"
        Me.dtp_NOU_ST.Location = New System.Drawing.Point(56, 40)
        Me.dtp_NOU_ST.Name = "dtp_NOU_ST"
        Me.dtp_NOU_ST.Size = New System.Drawing.Size(95, 19)
        Me.dtp_NOU_ST.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(152, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CLSITOPBP011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctl_Gamen, Me.ctlToolBar})
        Me.Name = "CLSITOPBP011"
        Me.Text = "差異リスト出力"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grp_SYU_List.ResumeLayout(False)
        Me.grp_NOU.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

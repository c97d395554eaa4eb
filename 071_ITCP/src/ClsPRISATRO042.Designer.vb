Partial Class ClsPRISATRO042
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbo_startDT As System.Windows.Forms.ComboBox
    Friend WithEvents rbo_sitei As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_all As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_endDT As System.Windows.Forms.ComboBox
    Friend WithEvents grp_outselect As System.Windows.Forms.GroupBox
    Friend WithEvents grp_ten As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_endDT As System.Windows.Forms.Label
    Friend WithEvents lbl_startDT As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO042))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grp_ten = New System.Windows.Forms.GroupBox
        Me.cbo_endDT = New System.Windows.Forms.ComboBox
        Me.lbl_endDT = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbo_startDT = New System.Windows.Forms.ComboBox
        Me.lbl_startDT = New System.Windows.Forms.Label
        Me.grp_outselect = New System.Windows.Forms.GroupBox
        Me.rbo_sitei = New System.Windows.Forms.RadioButton
        Me.rbo_all = New System.Windows.Forms.RadioButton
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox
        Me.lblSyoriDate = New System.Windows.Forms.Label
        Me.ctl_Gamen.SuspendLayout()
        Me.grp_ten.SuspendLayout()
        Me.grp_outselect.SuspendLayout()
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
        Me.ctl_Gamen.Controls.AddRange(New System.Windows.Forms.Control() {Me.grp_ten, Me.grp_outselect, Me.cboSyoriDate, Me.lblSyoriDate})
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 4
        '
        'grp_ten
        '
        Me.grp_ten.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_endDT, Me.lbl_endDT, Me.Label2, Me.cbo_startDT, Me.lbl_startDT})
        Me.grp_ten.Location = New System.Drawing.Point(32, 185)
        Me.grp_ten.Name = "grp_ten"
        Me.grp_ten.Size = New System.Drawing.Size(312, 90)
        Me.grp_ten.TabIndex = 8
        Me.grp_ten.TabStop = False
        Me.grp_ten.Text = "店ｺｰﾄﾞの範囲を指定"
        '
        'cbo_endDT
        '
        Me.cbo_endDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_endDT.Location = New System.Drawing.Point(184, 35)
        Me.cbo_endDT.MaxDropDownItems = 50
        Me.cbo_endDT.MaxLength = 10
        Me.cbo_endDT.Name = "cbo_endDT"
        Me.cbo_endDT.Size = New System.Drawing.Size(80, 20)
        Me.cbo_endDT.TabIndex = 4
        '
        'lbl_endDT
        '
        Me.lbl_endDT.Location = New System.Drawing.Point(144, 35)
        Me.lbl_endDT.Name = "lbl_endDT"
        Me.lbl_endDT.Size = New System.Drawing.Size(40, 23)
        Me.lbl_endDT.TabIndex = 3
        Me.lbl_endDT.Text = "終了"
        Me.lbl_endDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(128, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "～"
        '
        'cbo_startDT
        '
        Me.cbo_startDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_startDT.Location = New System.Drawing.Point(48, 35)
        Me.cbo_startDT.MaxDropDownItems = 50
        Me.cbo_startDT.MaxLength = 10
        Me.cbo_startDT.Name = "cbo_startDT"
        Me.cbo_startDT.Size = New System.Drawing.Size(80, 20)
        Me.cbo_startDT.TabIndex = 1
        '
        'lbl_startDT
        '
        Me.lbl_startDT.Location = New System.Drawing.Point(8, 35)
        Me.lbl_startDT.Name = "lbl_startDT"
        Me.lbl_startDT.Size = New System.Drawing.Size(40, 23)
        Me.lbl_startDT.TabIndex = 0
        Me.lbl_startDT.Text = "開始"
        Me.lbl_startDT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_outselect
        '
        Me.grp_outselect.Controls.AddRange(New System.Windows.Forms.Control() {Me.rbo_sitei, Me.rbo_all})
        Me.grp_outselect.Location = New System.Drawing.Point(32, 30)
        Me.grp_outselect.Name = "grp_outselect"
        Me.grp_outselect.Size = New System.Drawing.Size(312, 80)
        Me.grp_outselect.TabIndex = 7
        Me.grp_outselect.TabStop = False
        Me.grp_outselect.Text = "出力選択"
        '
        'rbo_sitei
        '
        Me.rbo_sitei.Location = New System.Drawing.Point(24, 45)
        Me.rbo_sitei.Name = "rbo_sitei"
        Me.rbo_sitei.TabIndex = 1
        Me.rbo_sitei.Text = "部分指定出力"
        '
        'rbo_all
        '
        Me.rbo_all.Checked = True
        Me.rbo_all.Location = New System.Drawing.Point(24, 20)
        Me.rbo_all.Name = "rbo_all"
        Me.rbo_all.TabIndex = 0
        Me.rbo_all.TabStop = True
        Me.rbo_all.Text = "全ページ出力"
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSyoriDate.Location = New System.Drawing.Point(120, 135)
        Me.cboSyoriDate.MaxDropDownItems = 20
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(184, 23)
        Me.cboSyoriDate.TabIndex = 6
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(60, 135)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(80, 18)
        Me.lblSyoriDate.TabIndex = 4
        Me.lblSyoriDate.Text = "XXX日"
        '
        'ClsPRISATRO042
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctl_Gamen, Me.ctlToolBar})
        Me.Name = "ClsPRISATRO042"
        Me.Text = "出荷報告リスト"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grp_ten.ResumeLayout(False)
        Me.grp_outselect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

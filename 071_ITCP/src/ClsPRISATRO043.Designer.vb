Partial Class ClsPRISATRO043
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
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbo_startDT As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_endDT As System.Windows.Forms.ComboBox
    Friend WithEvents grp_ten As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_endDT As System.Windows.Forms.Label
    Friend WithEvents lbl_startDT As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO043))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grp_ten = New System.Windows.Forms.GroupBox
        Me.cbo_endDT = New System.Windows.Forms.ComboBox
        Me.lbl_endDT = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbo_startDT = New System.Windows.Forms.ComboBox
        Me.lbl_startDT = New System.Windows.Forms.Label
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox
        Me.lblSyoriDate = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.ctl_Gamen.SuspendLayout()
        Me.grp_ten.SuspendLayout()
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
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.Controls.Add(Me.Label1)
        Me.ctl_Gamen.Controls.Add(Me.grp_ten)
        Me.ctl_Gamen.Controls.Add(Me.cboSyoriDate)
        Me.ctl_Gamen.Controls.Add(Me.lblSyoriDate)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 4
        '
        'grp_ten
        '
        Me.grp_ten.Controls.Add(Me.cbo_endDT)
        Me.grp_ten.Controls.Add(Me.lbl_endDT)
        Me.grp_ten.Controls.Add(Me.Label2)
        Me.grp_ten.Controls.Add(Me.cbo_startDT)
        Me.grp_ten.Controls.Add(Me.lbl_startDT)
        Me.grp_ten.Location = New System.Drawing.Point(32, 136)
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
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSyoriDate.Location = New System.Drawing.Point(120, 72)
        Me.cboSyoriDate.MaxDropDownItems = 20
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(184, 23)
        Me.cboSyoriDate.TabIndex = 6
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(60, 72)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(52, 18)
        Me.lblSyoriDate.TabIndex = 4
        Me.lblSyoriDate.Text = "納品日"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(40, 248)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 48)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "（注）　本再出力画面では、既に送信済みの出荷データのみ出力可能です。"
        '
        'ClsPRISATRO043
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsPRISATRO043"
        Me.Text = "出荷報告ﾘｽﾄ再出力"
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grp_ten.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class ClsITH072

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Friend WithEvents cboSyoriDate As System.Windows.Forms.ComboBox
    Friend WithEvents lblSyoriDate As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lnkpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtpath As ITYP.ClsITY011
    Friend WithEvents lblpath As System.Windows.Forms.Label

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターは使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITH072))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.lnkpath = New System.Windows.Forms.LinkLabel
        Me.txtpath = New ITYP.ClsITY011
        Me.lblpath = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.lblSyoriDate = New System.Windows.Forms.Label
        Me.cboSyoriDate = New System.Windows.Forms.ComboBox
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.ctl_Gamen.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.lnkpath)
        Me.ctl_Gamen.Controls.Add(Me.txtpath)
        Me.ctl_Gamen.Controls.Add(Me.lblpath)
        Me.ctl_Gamen.Controls.Add(Me.btnSubmit)
        Me.ctl_Gamen.Controls.Add(Me.lblSyoriDate)
        Me.ctl_Gamen.Controls.Add(Me.cboSyoriDate)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 7
        '
        'lnkpath
        '
        Me.lnkpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkpath.Location = New System.Drawing.Point(290, 115)
        Me.lnkpath.Name = "lnkpath"
        Me.lnkpath.Size = New System.Drawing.Size(40, 16)
        Me.lnkpath.TabIndex = 3
        Me.lnkpath.TabStop = True
        Me.lnkpath.Text = "参照"
        '
        'txtpath
        '
        Me.txtpath.AllowLower = False
        Me.txtpath.AllowNumber = False
        Me.txtpath.AllowUpper = False
        Me.txtpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtpath.HankakuOnly = False
        Me.txtpath.HighlightText = True
        Me.txtpath.Location = New System.Drawing.Point(120, 112)
        Me.txtpath.MaxLength = 50
        Me.txtpath.Name = "txtpath"
        Me.txtpath.Size = New System.Drawing.Size(170, 22)
        Me.txtpath.TabIndex = 2
        Me.txtpath.Text = ""
        Me.txtpath.ZenkakuOnly = False
        '
        'lblpath
        '
        Me.lblpath.BackColor = System.Drawing.Color.Beige
        Me.lblpath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblpath.Location = New System.Drawing.Point(50, 112)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(64, 24)
        Me.lblpath.TabIndex = 100
        Me.lblpath.Text = "保存パス"
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSubmit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSubmit.ForeColor = System.Drawing.Color.Blue
        Me.btnSubmit.Location = New System.Drawing.Point(120, 176)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(152, 40)
        Me.btnSubmit.TabIndex = 4
        Me.btnSubmit.Text = "ＩＣカードデータ連携"
        '
        'lblSyoriDate
        '
        Me.lblSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyoriDate.Location = New System.Drawing.Point(50, 72)
        Me.lblSyoriDate.Name = "lblSyoriDate"
        Me.lblSyoriDate.Size = New System.Drawing.Size(64, 16)
        Me.lblSyoriDate.TabIndex = 0
        Me.lblSyoriDate.Text = "納品日"
        '
        'cboSyoriDate
        '
        Me.cboSyoriDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyoriDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.cboSyoriDate.Location = New System.Drawing.Point(120, 72)
        Me.cboSyoriDate.Name = "cboSyoriDate"
        Me.cboSyoriDate.Size = New System.Drawing.Size(176, 23)
        Me.cboSyoriDate.TabIndex = 1
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'ClsITH072
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "ClsITH072"
        Me.Text = "ClsITH072"
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

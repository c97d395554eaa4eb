Partial Public Class CLSITOPIP041
    Inherits ITZP.ClsITZ013

    '**************************************************
    '*Name     :Sub Dispose
    '*Purpose  :リソースをクリーンアップします
    '**************************************************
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
    Friend WithEvents lbl_Send_DT As System.Windows.Forms.Label
    Friend WithEvents lbl_NOU_DT As System.Windows.Forms.Label
    Friend WithEvents grpOutPut As System.Windows.Forms.GroupBox
    Friend WithEvents rbo_Miso As System.Windows.Forms.RadioButton
    Friend WithEvents rbo_SOSUMI As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_MSE As System.Windows.Forms.Label
    Friend WithEvents grpSYU_List As System.Windows.Forms.GroupBox
    Friend WithEvents grpOut_Cond As System.Windows.Forms.GroupBox
    Friend WithEvents cboSnd_DT As System.Windows.Forms.ComboBox
    Friend WithEvents cboNou_DT As System.Windows.Forms.ComboBox
    Friend WithEvents cboMSE As System.Windows.Forms.ComboBox
    Friend WithEvents rboNou_List As System.Windows.Forms.RadioButton
    Friend WithEvents rboKo_List As System.Windows.Forms.RadioButton
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CLSITOPIP041))
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grpOutPut = New System.Windows.Forms.GroupBox
        Me.rbo_SOSUMI = New System.Windows.Forms.RadioButton
        Me.rbo_Miso = New System.Windows.Forms.RadioButton
        Me.grpSYU_List = New System.Windows.Forms.GroupBox
        Me.grpOut_Cond = New System.Windows.Forms.GroupBox
        Me.cboMSE = New System.Windows.Forms.ComboBox
        Me.cboNou_DT = New System.Windows.Forms.ComboBox
        Me.cboSnd_DT = New System.Windows.Forms.ComboBox
        Me.lbl_MSE = New System.Windows.Forms.Label
        Me.lbl_Send_DT = New System.Windows.Forms.Label
        Me.lbl_NOU_DT = New System.Windows.Forms.Label
        Me.rboNou_List = New System.Windows.Forms.RadioButton
        Me.rboKo_List = New System.Windows.Forms.RadioButton
        Me.ctl_Gamen.SuspendLayout()
        Me.grpOutPut.SuspendLayout()
        Me.grpSYU_List.SuspendLayout()
        Me.grpOut_Cond.SuspendLayout()
        Me.SuspendLayout()
        '
        ' ctlToolBar
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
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
        Me.ctl_Gamen.Controls.Add(Me.grpOutPut)
        Me.ctl_Gamen.Controls.Add(Me.grpSYU_List)
        Me.ctl_Gamen.Controls.Add(Me.grpOut_Cond)
        Me.ctl_Gamen.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 54)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(394, 321)
        Me.ctl_Gamen.TabIndex = 4
        '
        'grpOutPut
        '
        Me.grpOutPut.Controls.Add(Me.rbo_SOSUMI)
        Me.grpOutPut.Controls.Add(Me.rbo_Miso)
        Me.grpOutPut.Location = New System.Drawing.Point(32, 104)
        Me.grpOutPut.Name = "grpOutPut"
        Me.grpOutPut.Size = New System.Drawing.Size(328, 64)
        Me.grpOutPut.TabIndex = 9
        Me.grpOutPut.TabStop = False
        Me.grpOutPut.Text = "出力対象"
        '
        'rbo_SOSUMI
        '
        Me.rbo_SOSUMI.Checked = True
        Me.rbo_SOSUMI.Location = New System.Drawing.Point(72, 16)
        Me.rbo_SOSUMI.Name = "rbo_SOSUMI"
        Me.rbo_SOSUMI.TabIndex = 1
        Me.rbo_SOSUMI.TabStop = True
        Me.rbo_SOSUMI.Text = "送信済"
        '
        'rbo_Miso
        '
        Me.rbo_Miso.Location = New System.Drawing.Point(72, 40)
        Me.rbo_Miso.Name = "rbo_Miso"
        Me.rbo_Miso.Size = New System.Drawing.Size(104, 16)
        Me.rbo_Miso.TabIndex = 0
        Me.rbo_Miso.Text = "未送信"
        '
        'grpSYU_List
        '
        Me.grpSYU_List.Controls.Add(Me.rboKo_List)
        Me.grpSYU_List.Controls.Add(Me.rboNou_List)
        Me.grpSYU_List.Location = New System.Drawing.Point(32, 24)
        Me.grpSYU_List.Name = "grpSYU_List"
        Me.grpSYU_List.Size = New System.Drawing.Size(328, 72)
        Me.grpSYU_List.TabIndex = 8
        Me.grpSYU_List.TabStop = False
        Me.grpSYU_List.Text = "出力帳票"
        '
        'grpOut_Cond
        '
        Me.grpOut_Cond.Controls.Add(Me.cboMSE)
        Me.grpOut_Cond.Controls.Add(Me.cboNou_DT)
        Me.grpOut_Cond.Controls.Add(Me.cboSnd_DT)
        Me.grpOut_Cond.Controls.Add(Me.lbl_MSE)
        Me.grpOut_Cond.Controls.Add(Me.lbl_Send_DT)
        Me.grpOut_Cond.Controls.Add(Me.lbl_NOU_DT)
        Me.grpOut_Cond.Location = New System.Drawing.Point(32, 176)
        Me.grpOut_Cond.Name = "grpOut_Cond"
        Me.grpOut_Cond.Size = New System.Drawing.Size(328, 128)
        Me.grpOut_Cond.TabIndex = 7
        Me.grpOut_Cond.TabStop = False
        Me.grpOut_Cond.Text = "出力条件"
        '
        'cboMSE
        '
        Me.cboMSE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMSE.Location = New System.Drawing.Point(112, 88)
        Me.cboMSE.Name = "cboMSE"
        Me.cboMSE.Size = New System.Drawing.Size(136, 20)
        Me.cboMSE.TabIndex = 24
        '
        'cboNou_DT
        '
        Me.cboNou_DT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNou_DT.Location = New System.Drawing.Point(112, 54)
        Me.cboNou_DT.Name = "cboNou_DT"
        Me.cboNou_DT.Size = New System.Drawing.Size(136, 20)
        Me.cboNou_DT.TabIndex = 23
        '
        'cboSnd_DT
        '
        Me.cboSnd_DT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSnd_DT.Location = New System.Drawing.Point(112, 24)
        Me.cboSnd_DT.Name = "cboSnd_DT"
        Me.cboSnd_DT.Size = New System.Drawing.Size(136, 20)
        Me.cboSnd_DT.TabIndex = 22
        '
        'lbl_MSE
        '
        Me.lbl_MSE.Location = New System.Drawing.Point(16, 88)
        Me.lbl_MSE.Name = "lbl_MSE"
        Me.lbl_MSE.Size = New System.Drawing.Size(80, 20)
        Me.lbl_MSE.TabIndex = 21
        Me.lbl_MSE.Text = "店舗"
        Me.lbl_MSE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Send_DT
        '
        Me.lbl_Send_DT.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_Send_DT.Location = New System.Drawing.Point(16, 24)
        Me.lbl_Send_DT.Name = "lbl_Send_DT"
        Me.lbl_Send_DT.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Send_DT.TabIndex = 20
        Me.lbl_Send_DT.Text = "送信日"
        Me.lbl_Send_DT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_NOU_DT
        '
        Me.lbl_NOU_DT.Location = New System.Drawing.Point(16, 56)
        Me.lbl_NOU_DT.Name = "lbl_NOU_DT"
        Me.lbl_NOU_DT.Size = New System.Drawing.Size(80, 20)
        Me.lbl_NOU_DT.TabIndex = 3
        Me.lbl_NOU_DT.Text = "納品日"
        Me.lbl_NOU_DT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rboNou_List
        '
        Me.rboNou_List.Checked = True
        Me.rboNou_List.Location = New System.Drawing.Point(72, 16)
        Me.rboNou_List.Name = "rboNou_List"
        Me.rboNou_List.Size = New System.Drawing.Size(152, 24)
        Me.rboNou_List.TabIndex = 5
        Me.rboNou_List.TabStop = True
        Me.rboNou_List.Text = "納品明細リスト"
        '
        'rboKo_List
        '
        Me.rboKo_List.Location = New System.Drawing.Point(72, 40)
        Me.rboKo_List.Name = "rboKo_List"
        Me.rboKo_List.Size = New System.Drawing.Size(176, 24)
        Me.rboKo_List.TabIndex = 6
        Me.rboKo_List.Text = "個口リスト"
        '
        'CLSITOPIP041
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Name = "CLSITOPIP041"
        Me.Text = "納品／個口リスト"
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctl_Gamen, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpOutPut.ResumeLayout(False)
        Me.grpSYU_List.ResumeLayout(False)
        Me.grpOut_Cond.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

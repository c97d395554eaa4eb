Partial Class ClsITF060
    Inherits ITZP.ClsITZ013

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents grp_KBN As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_SND As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_RCV As System.Windows.Forms.RadioButton
    Friend WithEvents lblFile_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_KBN As System.Windows.Forms.Label
    Friend WithEvents cbo_File_ID As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF060))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.lbl_KBN = New System.Windows.Forms.Label
        Me.cbo_File_ID = New System.Windows.Forms.ComboBox
        Me.lblFile_ID = New System.Windows.Forms.Label
        Me.grp_KBN = New System.Windows.Forms.GroupBox
        Me.rdo_SND = New System.Windows.Forms.RadioButton
        Me.rdo_RCV = New System.Windows.Forms.RadioButton
        Me.btnStart = New System.Windows.Forms.Button
        Me.ctlPanel.SuspendLayout()
        Me.grp_KBN.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
        Me.ctlToolBar_Exit.Visible = True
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
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl_KBN, Me.cbo_File_ID, Me.lblFile_ID, Me.grp_KBN, Me.btnStart})
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'lbl_KBN
        '
        Me.lbl_KBN.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_KBN.Location = New System.Drawing.Point(32, 75)
        Me.lbl_KBN.Name = "lbl_KBN"
        Me.lbl_KBN.Size = New System.Drawing.Size(90, 16)
        Me.lbl_KBN.TabIndex = 9
        Me.lbl_KBN.Text = "送受信区分"
        '
        'cbo_File_ID
        '
        Me.cbo_File_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_File_ID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.cbo_File_ID.Location = New System.Drawing.Point(128, 131)
        Me.cbo_File_ID.Name = "cbo_File_ID"
        Me.cbo_File_ID.Size = New System.Drawing.Size(192, 23)
        Me.cbo_File_ID.TabIndex = 8
        '
        'lblFile_ID
        '
        Me.lblFile_ID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFile_ID.Location = New System.Drawing.Point(32, 131)
        Me.lblFile_ID.Name = "lblFile_ID"
        Me.lblFile_ID.Size = New System.Drawing.Size(64, 16)
        Me.lblFile_ID.TabIndex = 7
        Me.lblFile_ID.Text = "ファイルID"
        '
        'grp_KBN
        '
        Me.grp_KBN.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_SND, Me.rdo_RCV})
        Me.grp_KBN.Location = New System.Drawing.Point(128, 59)
        Me.grp_KBN.Name = "grp_KBN"
        Me.grp_KBN.Size = New System.Drawing.Size(184, 50)
        Me.grp_KBN.TabIndex = 6
        Me.grp_KBN.TabStop = False
        '
        'rdo_SND
        '
        Me.rdo_SND.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_SND.Location = New System.Drawing.Point(104, 16)
        Me.rdo_SND.Name = "rdo_SND"
        Me.rdo_SND.Size = New System.Drawing.Size(70, 24)
        Me.rdo_SND.TabIndex = 3
        Me.rdo_SND.Text = "送信"
        '
        'rdo_RCV
        '
        Me.rdo_RCV.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_RCV.Location = New System.Drawing.Point(16, 16)
        Me.rdo_RCV.Name = "rdo_RCV"
        Me.rdo_RCV.Size = New System.Drawing.Size(70, 24)
        Me.rdo_RCV.TabIndex = 2
        Me.rdo_RCV.Text = "受信"
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnStart.ForeColor = System.Drawing.Color.Blue
        Me.btnStart.Location = New System.Drawing.Point(224, 235)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(93, 24)
        Me.btnStart.TabIndex = 2
        Me.btnStart.Text = "通信開始"
        '
        'ClsITF060
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITF060"
        Me.ctlPanel.ResumeLayout(False)
        Me.grp_KBN.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

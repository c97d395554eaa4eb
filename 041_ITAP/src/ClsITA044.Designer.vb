Partial Class ClsITA044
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

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpReissue As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNouhin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoJyusin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMise As System.Windows.Forms.RadioButton
    Friend WithEvents rdoShohin As System.Windows.Forms.RadioButton
    Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
    Friend WithEvents rdoUnissue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReissue As System.Windows.Forms.RadioButton
    Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    Friend WithEvents rdoMseyoko As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_Jusin_OP As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Nouhinbi_OP As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMakerCD As System.Windows.Forms.Label
    Friend WithEvents cboMakerCD As System.Windows.Forms.ComboBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA044))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboMakerCD = New System.Windows.Forms.ComboBox
        Me.lblMakerCD = New System.Windows.Forms.Label
        Me.grpSyubetsu = New System.Windows.Forms.GroupBox
        Me.rdoMseyoko = New System.Windows.Forms.RadioButton
        Me.rdoShohin = New System.Windows.Forms.RadioButton
        Me.rdoMise = New System.Windows.Forms.RadioButton
        Me.grpReissue = New System.Windows.Forms.GroupBox
        Me.rdoReissue = New System.Windows.Forms.RadioButton
        Me.rdoUnissue = New System.Windows.Forms.RadioButton
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbo_Nouhinbi_OP = New System.Windows.Forms.ComboBox
        Me.cbo_Jusin_OP = New System.Windows.Forms.ComboBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoJyusin = New System.Windows.Forms.RadioButton
        Me.ctlPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpSyubetsu.SuspendLayout()
        Me.grpReissue.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(394, 55)
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.GroupBox1)
        Me.ctlPanel.Controls.Add(Me.grpSyubetsu)
        Me.ctlPanel.Controls.Add(Me.grpReissue)
        Me.ctlPanel.Controls.Add(Me.grpCriteria)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 432)
        Me.ctlPanel.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboMakerCD)
        Me.GroupBox1.Controls.Add(Me.lblMakerCD)
        Me.GroupBox1.Location = New System.Drawing.Point(39, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(312, 60)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "メーカー識別コードの選択"
        '
        'cboMakerCD
        '
        Me.cboMakerCD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMakerCD.Location = New System.Drawing.Point(184, 24)
        Me.cboMakerCD.Name = "cboMakerCD"
        Me.cboMakerCD.Size = New System.Drawing.Size(88, 20)
        Me.cboMakerCD.TabIndex = 1
        '
        'lblMakerCD
        '
        Me.lblMakerCD.Location = New System.Drawing.Point(40, 29)
        Me.lblMakerCD.Name = "lblMakerCD"
        Me.lblMakerCD.Size = New System.Drawing.Size(114, 23)
        Me.lblMakerCD.TabIndex = 0
        Me.lblMakerCD.Text = "メーカー識別コード"
        '
        'grpSyubetsu
        '
        Me.grpSyubetsu.Controls.Add(Me.rdoMseyoko)
        Me.grpSyubetsu.Controls.Add(Me.rdoShohin)
        Me.grpSyubetsu.Controls.Add(Me.rdoMise)
        Me.grpSyubetsu.Location = New System.Drawing.Point(40, 234)
        Me.grpSyubetsu.Name = "grpSyubetsu"
        Me.grpSyubetsu.Size = New System.Drawing.Size(312, 90)
        Me.grpSyubetsu.TabIndex = 5
        Me.grpSyubetsu.TabStop = False
        Me.grpSyubetsu.Text = "帳票の選択"
        '
        'rdoMseyoko
        '
        Me.rdoMseyoko.Location = New System.Drawing.Point(64, 65)
        Me.rdoMseyoko.Name = "rdoMseyoko"
        Me.rdoMseyoko.Size = New System.Drawing.Size(105, 16)
        Me.rdoMseyoko.TabIndex = 8
        Me.rdoMseyoko.Text = "商品別店横"
        '
        'rdoShohin
        '
        Me.rdoShohin.Location = New System.Drawing.Point(65, 39)
        Me.rdoShohin.Name = "rdoShohin"
        Me.rdoShohin.Size = New System.Drawing.Size(105, 16)
        Me.rdoShohin.TabIndex = 7
        Me.rdoShohin.Text = "商品別"
        '
        'rdoMise
        '
        Me.rdoMise.Checked = True
        Me.rdoMise.Location = New System.Drawing.Point(65, 15)
        Me.rdoMise.Name = "rdoMise"
        Me.rdoMise.Size = New System.Drawing.Size(105, 16)
        Me.rdoMise.TabIndex = 6
        Me.rdoMise.TabStop = True
        Me.rdoMise.Text = "店別"
        '
        'grpReissue
        '
        Me.grpReissue.Controls.Add(Me.rdoReissue)
        Me.grpReissue.Controls.Add(Me.rdoUnissue)
        Me.grpReissue.Location = New System.Drawing.Point(40, 336)
        Me.grpReissue.Name = "grpReissue"
        Me.grpReissue.Size = New System.Drawing.Size(312, 60)
        Me.grpReissue.TabIndex = 9
        Me.grpReissue.TabStop = False
        Me.grpReissue.Text = "対象"
        '
        'rdoReissue
        '
        Me.rdoReissue.Location = New System.Drawing.Point(64, 35)
        Me.rdoReissue.Name = "rdoReissue"
        Me.rdoReissue.Size = New System.Drawing.Size(105, 16)
        Me.rdoReissue.TabIndex = 11
        Me.rdoReissue.Text = "再発行"
        '
        'rdoUnissue
        '
        Me.rdoUnissue.Checked = True
        Me.rdoUnissue.Location = New System.Drawing.Point(64, 12)
        Me.rdoUnissue.Name = "rdoUnissue"
        Me.rdoUnissue.Size = New System.Drawing.Size(105, 16)
        Me.rdoUnissue.TabIndex = 10
        Me.rdoUnissue.TabStop = True
        Me.rdoUnissue.Text = "未発行"
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.Add(Me.Label2)
        Me.grpCriteria.Controls.Add(Me.Label1)
        Me.grpCriteria.Controls.Add(Me.cbo_Nouhinbi_OP)
        Me.grpCriteria.Controls.Add(Me.cbo_Jusin_OP)
        Me.grpCriteria.Controls.Add(Me.cboNouhin)
        Me.grpCriteria.Controls.Add(Me.cboJyusin)
        Me.grpCriteria.Controls.Add(Me.rdoNouhin)
        Me.grpCriteria.Controls.Add(Me.rdoJyusin)
        Me.grpCriteria.Location = New System.Drawing.Point(40, 15)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(312, 130)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "日付の選択"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(168, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 23)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(168, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbo_Nouhinbi_OP
        '
        Me.cbo_Nouhinbi_OP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Nouhinbi_OP.Items.AddRange(New Object() {"のみ", "以前", "以降"})
        Me.cbo_Nouhinbi_OP.Location = New System.Drawing.Point(184, 88)
        Me.cbo_Nouhinbi_OP.MaxDropDownItems = 40
        Me.cbo_Nouhinbi_OP.Name = "cbo_Nouhinbi_OP"
        Me.cbo_Nouhinbi_OP.Size = New System.Drawing.Size(120, 20)
        Me.cbo_Nouhinbi_OP.TabIndex = 6
        '
        'cbo_Jusin_OP
        '
        Me.cbo_Jusin_OP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Jusin_OP.Items.AddRange(New Object() {"のみ", "以前", "以降"})
        Me.cbo_Jusin_OP.Location = New System.Drawing.Point(184, 37)
        Me.cbo_Jusin_OP.MaxDropDownItems = 40
        Me.cbo_Jusin_OP.Name = "cbo_Jusin_OP"
        Me.cbo_Jusin_OP.Size = New System.Drawing.Size(120, 20)
        Me.cbo_Jusin_OP.TabIndex = 5
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(40, 88)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.Sorted = True
        Me.cboNouhin.TabIndex = 4
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(40, 37)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.TabIndex = 2
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(24, 68)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(128, 16)
        Me.rdoNouhin.TabIndex = 3
        Me.rdoNouhin.Text = "納品日"
        '
        'rdoJyusin
        '
        Me.rdoJyusin.Checked = True
        Me.rdoJyusin.Location = New System.Drawing.Point(24, 16)
        Me.rdoJyusin.Name = "rdoJyusin"
        Me.rdoJyusin.Size = New System.Drawing.Size(136, 16)
        Me.rdoJyusin.TabIndex = 1
        Me.rdoJyusin.TabStop = True
        Me.rdoJyusin.Text = "受信日(電話受注日)"
        '
        'ClsITA044
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 488)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITA044"
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpSyubetsu.ResumeLayout(False)
        Me.grpReissue.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class ClsITA051
    Inherits ITZP.ClsITZ013

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
    Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
    Friend WithEvents txtFrom As ITYP.ClsITY011
    Friend WithEvents txtTo As ITYP.ClsITY011
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents rdoDen As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReissue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUnissue As System.Windows.Forms.RadioButton
    Friend WithEvents chkOnline As System.Windows.Forms.CheckBox
    Friend WithEvents chkTel As System.Windows.Forms.CheckBox
    Friend WithEvents rdoAll As System.Windows.Forms.RadioButton
    Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA051))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpSyubetsu = New System.Windows.Forms.GroupBox
        Me.chkOnline = New System.Windows.Forms.CheckBox
        Me.chkTel = New System.Windows.Forms.CheckBox
        Me.grpReissue = New System.Windows.Forms.GroupBox
        Me.rdoReissue = New System.Windows.Forms.RadioButton
        Me.rdoUnissue = New System.Windows.Forms.RadioButton
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.rdoAll = New System.Windows.Forms.RadioButton
        Me.lblKara = New System.Windows.Forms.Label
        Me.txtTo = New ITYP.ClsITY011
        Me.txtFrom = New ITYP.ClsITY011
        Me.rdoDen = New System.Windows.Forms.RadioButton
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoJyusin = New System.Windows.Forms.RadioButton
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
        Me.grpSyubetsu.SuspendLayout()
        Me.grpReissue.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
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
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpSyubetsu, Me.grpReissue, Me.grpCriteria})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 5
        '
        'grpSyubetsu
        '
        Me.grpSyubetsu.BackColor = System.Drawing.Color.Beige
        Me.grpSyubetsu.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkOnline, Me.chkTel})
        Me.grpSyubetsu.Location = New System.Drawing.Point(50, 16)
        Me.grpSyubetsu.Name = "grpSyubetsu"
        Me.grpSyubetsu.Size = New System.Drawing.Size(285, 72)
        Me.grpSyubetsu.TabIndex = 1
        Me.grpSyubetsu.TabStop = False
        Me.grpSyubetsu.Text = "受注形態の選択"
        '
        'chkOnline
        '
        Me.chkOnline.Checked = True
        Me.chkOnline.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnline.Location = New System.Drawing.Point(65, 23)
        Me.chkOnline.Name = "chkOnline"
        Me.chkOnline.Size = New System.Drawing.Size(190, 16)
        Me.chkOnline.TabIndex = 2
        Me.chkOnline.Text = "オンライン伝票発行"
        '
        'chkTel
        '
        Me.chkTel.Checked = True
        Me.chkTel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTel.Location = New System.Drawing.Point(65, 43)
        Me.chkTel.Name = "chkTel"
        Me.chkTel.Size = New System.Drawing.Size(190, 16)
        Me.chkTel.TabIndex = 3
        Me.chkTel.Text = "電話受注伝票発行"
        '
        'grpReissue
        '
        Me.grpReissue.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoReissue, Me.rdoUnissue})
        Me.grpReissue.Location = New System.Drawing.Point(50, 240)
        Me.grpReissue.Name = "grpReissue"
        Me.grpReissue.Size = New System.Drawing.Size(285, 64)
        Me.grpReissue.TabIndex = 13
        Me.grpReissue.TabStop = False
        Me.grpReissue.Text = "対象"
        '
        'rdoReissue
        '
        Me.rdoReissue.Location = New System.Drawing.Point(65, 38)
        Me.rdoReissue.Name = "rdoReissue"
        Me.rdoReissue.Size = New System.Drawing.Size(190, 16)
        Me.rdoReissue.TabIndex = 15
        Me.rdoReissue.Text = "再発行"
        '
        'rdoUnissue
        '
        Me.rdoUnissue.Checked = True
        Me.rdoUnissue.Location = New System.Drawing.Point(65, 18)
        Me.rdoUnissue.Name = "rdoUnissue"
        Me.rdoUnissue.Size = New System.Drawing.Size(190, 16)
        Me.rdoUnissue.TabIndex = 14
        Me.rdoUnissue.TabStop = True
        Me.rdoUnissue.Text = "未発行"
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoAll, Me.lblKara, Me.txtTo, Me.txtFrom, Me.rdoDen, Me.rdoNouhin, Me.rdoJyusin, Me.cboJyusin, Me.cboNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(50, 96)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(285, 136)
        Me.grpCriteria.TabIndex = 4
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "出力条件の選択"
        '
        'rdoAll
        '
        Me.rdoAll.Checked = True
        Me.rdoAll.Location = New System.Drawing.Point(15, 27)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(190, 16)
        Me.rdoAll.TabIndex = 5
        Me.rdoAll.TabStop = True
        Me.rdoAll.Text = "条件を選択しない"
        '
        'lblKara
        '
        Me.lblKara.Location = New System.Drawing.Point(178, 100)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(16, 16)
        Me.lblKara.TabIndex = 7
        Me.lblKara.Text = "～"
        '
        'txtTo
        '
        Me.txtTo.AllowLower = False
        Me.txtTo.AllowNumber = False
        Me.txtTo.AllowUpper = False
        Me.txtTo.HankakuOnly = True
        Me.txtTo.HighlightText = True
        Me.txtTo.Location = New System.Drawing.Point(195, 97)
        Me.txtTo.MaxLength = 9
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(70, 19)
        Me.txtTo.TabIndex = 12
        Me.txtTo.Text = ""
        Me.txtTo.ZenkakuOnly = False
        '
        'txtFrom
        '
        Me.txtFrom.AllowLower = False
        Me.txtFrom.AllowNumber = False
        Me.txtFrom.AllowUpper = False
        Me.txtFrom.HankakuOnly = True
        Me.txtFrom.HighlightText = True
        Me.txtFrom.Location = New System.Drawing.Point(107, 97)
        Me.txtFrom.MaxLength = 9
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(70, 19)
        Me.txtFrom.TabIndex = 11
        Me.txtFrom.Text = ""
        Me.txtFrom.ZenkakuOnly = False
        '
        'rdoDen
        '
        Me.rdoDen.Location = New System.Drawing.Point(15, 99)
        Me.rdoDen.Name = "rdoDen"
        Me.rdoDen.Size = New System.Drawing.Size(190, 16)
        Me.rdoDen.TabIndex = 10
        Me.rdoDen.Text = "伝票番号"
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(15, 75)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(112, 16)
        Me.rdoNouhin.TabIndex = 8
        Me.rdoNouhin.Text = "納品日"
        '
        'rdoJyusin
        '
        Me.rdoJyusin.Location = New System.Drawing.Point(15, 51)
        Me.rdoJyusin.Name = "rdoJyusin"
        Me.rdoJyusin.Size = New System.Drawing.Size(135, 16)
        Me.rdoJyusin.TabIndex = 6
        Me.rdoJyusin.Text = "受信日（電話受注日）"
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(152, 48)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.TabIndex = 7
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(152, 72)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.TabIndex = 9
        '
        'ClsITA051
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.Name = "ClsITA051"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpSyubetsu.ResumeLayout(False)
        Me.grpReissue.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class ClsITA052

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '必要なコンポーネント
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpReissue As System.Windows.Forms.GroupBox
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
    Friend WithEvents rdoReissue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUnissue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSlctRyoho As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTel As System.Windows.Forms.RadioButton
    Friend WithEvents lblSei As System.Windows.Forms.Label
    Friend WithEvents lblKara1 As System.Windows.Forms.Label
    Friend WithEvents cboSei As System.Windows.Forms.ComboBox
    Friend WithEvents cboZyusinFrom As System.Windows.Forms.ComboBox
    Friend WithEvents lblZyusin As System.Windows.Forms.Label
    Friend WithEvents lblNouhin As System.Windows.Forms.Label
    Friend WithEvents lblDenNo As System.Windows.Forms.Label
    Friend WithEvents cboZyusinTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhinFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cboNouhinTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKara2 As System.Windows.Forms.Label
    Friend WithEvents lblKara3 As System.Windows.Forms.Label
    Friend WithEvents cboDenTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboDenFrom As System.Windows.Forms.ComboBox
    Friend WithEvents rdoOnline As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTaisyoRyoho As System.Windows.Forms.RadioButton
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA052))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpSyubetsu = New System.Windows.Forms.GroupBox
        Me.rdoSlctRyoho = New System.Windows.Forms.RadioButton
        Me.rdoTel = New System.Windows.Forms.RadioButton
        Me.rdoOnline = New System.Windows.Forms.RadioButton
        Me.grpReissue = New System.Windows.Forms.GroupBox
        Me.rdoTaisyoRyoho = New System.Windows.Forms.RadioButton
        Me.rdoReissue = New System.Windows.Forms.RadioButton
        Me.rdoUnissue = New System.Windows.Forms.RadioButton
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.lblKara3 = New System.Windows.Forms.Label
        Me.cboDenTo = New System.Windows.Forms.ComboBox
        Me.cboDenFrom = New System.Windows.Forms.ComboBox
        Me.lblKara2 = New System.Windows.Forms.Label
        Me.cboNouhinTo = New System.Windows.Forms.ComboBox
        Me.cboNouhinFrom = New System.Windows.Forms.ComboBox
        Me.cboZyusinTo = New System.Windows.Forms.ComboBox
        Me.lblDenNo = New System.Windows.Forms.Label
        Me.lblNouhin = New System.Windows.Forms.Label
        Me.lblZyusin = New System.Windows.Forms.Label
        Me.lblSei = New System.Windows.Forms.Label
        Me.lblKara1 = New System.Windows.Forms.Label
        Me.cboSei = New System.Windows.Forms.ComboBox
        Me.cboZyusinFrom = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
        Me.grpSyubetsu.SuspendLayout()
        Me.grpReissue.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.SuspendLayout()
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
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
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
        Me.ctlPanel.TabIndex = 0
        '
        'grpSyubetsu
        '
        Me.grpSyubetsu.BackColor = System.Drawing.Color.Beige
        Me.grpSyubetsu.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoSlctRyoho, Me.rdoTel, Me.rdoOnline})
        Me.grpSyubetsu.Location = New System.Drawing.Point(20, 8)
        Me.grpSyubetsu.Name = "grpSyubetsu"
        Me.grpSyubetsu.Size = New System.Drawing.Size(350, 80)
        Me.grpSyubetsu.TabIndex = 1
        Me.grpSyubetsu.TabStop = False
        Me.grpSyubetsu.Text = "受注形態の選択"
        '
        'rdoSlctRyoho
        '
        Me.rdoSlctRyoho.Location = New System.Drawing.Point(64, 56)
        Me.rdoSlctRyoho.Name = "rdoSlctRyoho"
        Me.rdoSlctRyoho.Size = New System.Drawing.Size(190, 16)
        Me.rdoSlctRyoho.TabIndex = 4
        Me.rdoSlctRyoho.Text = "両方"
        '
        'rdoTel
        '
        Me.rdoTel.Location = New System.Drawing.Point(64, 36)
        Me.rdoTel.Name = "rdoTel"
        Me.rdoTel.Size = New System.Drawing.Size(190, 16)
        Me.rdoTel.TabIndex = 3
        Me.rdoTel.Text = "電話受注伝票発行"
        '
        'rdoOnline
        '
        Me.rdoOnline.Checked = True
        Me.rdoOnline.Location = New System.Drawing.Point(64, 16)
        Me.rdoOnline.Name = "rdoOnline"
        Me.rdoOnline.Size = New System.Drawing.Size(190, 16)
        Me.rdoOnline.TabIndex = 2
        Me.rdoOnline.TabStop = True
        Me.rdoOnline.Text = "オンライン伝票発行"
        '
        'grpReissue
        '
        Me.grpReissue.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoTaisyoRyoho, Me.rdoReissue, Me.rdoUnissue})
        Me.grpReissue.Location = New System.Drawing.Point(20, 96)
        Me.grpReissue.Name = "grpReissue"
        Me.grpReissue.Size = New System.Drawing.Size(350, 80)
        Me.grpReissue.TabIndex = 5
        Me.grpReissue.TabStop = False
        Me.grpReissue.Text = "出力対象"
        '
        'rdoTaisyoRyoho
        '
        Me.rdoTaisyoRyoho.Location = New System.Drawing.Point(64, 56)
        Me.rdoTaisyoRyoho.Name = "rdoTaisyoRyoho"
        Me.rdoTaisyoRyoho.Size = New System.Drawing.Size(190, 16)
        Me.rdoTaisyoRyoho.TabIndex = 8
        Me.rdoTaisyoRyoho.Text = "両方"
        '
        'rdoReissue
        '
        Me.rdoReissue.Location = New System.Drawing.Point(64, 36)
        Me.rdoReissue.Name = "rdoReissue"
        Me.rdoReissue.Size = New System.Drawing.Size(190, 16)
        Me.rdoReissue.TabIndex = 7
        Me.rdoReissue.Text = "発行済（再発行）"
        '
        'rdoUnissue
        '
        Me.rdoUnissue.Checked = True
        Me.rdoUnissue.Location = New System.Drawing.Point(64, 16)
        Me.rdoUnissue.Name = "rdoUnissue"
        Me.rdoUnissue.Size = New System.Drawing.Size(190, 16)
        Me.rdoUnissue.TabIndex = 6
        Me.rdoUnissue.TabStop = True
        Me.rdoUnissue.Text = "未発行"
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblKara3, Me.cboDenTo, Me.cboDenFrom, Me.lblKara2, Me.cboNouhinTo, Me.cboNouhinFrom, Me.cboZyusinTo, Me.lblDenNo, Me.lblNouhin, Me.lblZyusin, Me.lblSei, Me.lblKara1, Me.cboSei, Me.cboZyusinFrom})
        Me.grpCriteria.Location = New System.Drawing.Point(20, 184)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(350, 120)
        Me.grpCriteria.TabIndex = 9
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "出力条件の指定"
        '
        'lblKara3
        '
        Me.lblKara3.Location = New System.Drawing.Point(210, 95)
        Me.lblKara3.Name = "lblKara3"
        Me.lblKara3.Size = New System.Drawing.Size(16, 16)
        Me.lblKara3.TabIndex = 23
        Me.lblKara3.Text = "～"
        '
        'cboDenTo
        '
        Me.cboDenTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenTo.Location = New System.Drawing.Point(226, 93)
        Me.cboDenTo.MaxDropDownItems = 20
        Me.cboDenTo.Name = "cboDenTo"
        Me.cboDenTo.Size = New System.Drawing.Size(115, 20)
        Me.cboDenTo.TabIndex = 16
        '
        'cboDenFrom
        '
        Me.cboDenFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenFrom.Location = New System.Drawing.Point(92, 93)
        Me.cboDenFrom.MaxDropDownItems = 20
        Me.cboDenFrom.Name = "cboDenFrom"
        Me.cboDenFrom.Size = New System.Drawing.Size(115, 20)
        Me.cboDenFrom.TabIndex = 15
        '
        'lblKara2
        '
        Me.lblKara2.Location = New System.Drawing.Point(210, 70)
        Me.lblKara2.Name = "lblKara2"
        Me.lblKara2.Size = New System.Drawing.Size(16, 16)
        Me.lblKara2.TabIndex = 22
        Me.lblKara2.Text = "～"
        '
        'cboNouhinTo
        '
        Me.cboNouhinTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinTo.Location = New System.Drawing.Point(226, 68)
        Me.cboNouhinTo.MaxDropDownItems = 20
        Me.cboNouhinTo.Name = "cboNouhinTo"
        Me.cboNouhinTo.Size = New System.Drawing.Size(115, 20)
        Me.cboNouhinTo.TabIndex = 14
        '
        'cboNouhinFrom
        '
        Me.cboNouhinFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhinFrom.Location = New System.Drawing.Point(92, 68)
        Me.cboNouhinFrom.MaxDropDownItems = 20
        Me.cboNouhinFrom.Name = "cboNouhinFrom"
        Me.cboNouhinFrom.Size = New System.Drawing.Size(115, 20)
        Me.cboNouhinFrom.TabIndex = 13
        '
        'cboZyusinTo
        '
        Me.cboZyusinTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZyusinTo.Location = New System.Drawing.Point(226, 43)
        Me.cboZyusinTo.MaxDropDownItems = 20
        Me.cboZyusinTo.Name = "cboZyusinTo"
        Me.cboZyusinTo.Size = New System.Drawing.Size(115, 20)
        Me.cboZyusinTo.TabIndex = 12
        '
        'lblDenNo
        '
        Me.lblDenNo.Location = New System.Drawing.Point(5, 95)
        Me.lblDenNo.Name = "lblDenNo"
        Me.lblDenNo.Size = New System.Drawing.Size(56, 16)
        Me.lblDenNo.TabIndex = 20
        Me.lblDenNo.Text = "伝票番号"
        '
        'lblNouhin
        '
        Me.lblNouhin.Location = New System.Drawing.Point(5, 70)
        Me.lblNouhin.Name = "lblNouhin"
        Me.lblNouhin.Size = New System.Drawing.Size(67, 16)
        Me.lblNouhin.TabIndex = 19
        Me.lblNouhin.Text = "指定納品日"
        '
        'lblZyusin
        '
        Me.lblZyusin.Location = New System.Drawing.Point(5, 45)
        Me.lblZyusin.Name = "lblZyusin"
        Me.lblZyusin.Size = New System.Drawing.Size(86, 16)
        Me.lblZyusin.TabIndex = 18
        Me.lblZyusin.Text = "受信日(入力日)"
        '
        'lblSei
        '
        Me.lblSei.Location = New System.Drawing.Point(5, 20)
        Me.lblSei.Name = "lblSei"
        Me.lblSei.Size = New System.Drawing.Size(56, 16)
        Me.lblSei.TabIndex = 17
        Me.lblSei.Text = "会員生協"
        '
        'lblKara1
        '
        Me.lblKara1.Location = New System.Drawing.Point(210, 45)
        Me.lblKara1.Name = "lblKara1"
        Me.lblKara1.Size = New System.Drawing.Size(16, 16)
        Me.lblKara1.TabIndex = 21
        Me.lblKara1.Text = "～"
        '
        'cboSei
        '
        Me.cboSei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSei.Location = New System.Drawing.Point(92, 18)
        Me.cboSei.MaxDropDownItems = 20
        Me.cboSei.Name = "cboSei"
        Me.cboSei.Size = New System.Drawing.Size(249, 20)
        Me.cboSei.TabIndex = 10
        '
        'cboZyusinFrom
        '
        Me.cboZyusinFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZyusinFrom.Location = New System.Drawing.Point(92, 43)
        Me.cboZyusinFrom.MaxDropDownItems = 20
        Me.cboZyusinFrom.Name = "cboZyusinFrom"
        Me.cboZyusinFrom.Size = New System.Drawing.Size(115, 20)
        Me.cboZyusinFrom.TabIndex = 11
        '
        'ClsITA052
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITA052"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpSyubetsu.ResumeLayout(False)
        Me.grpReissue.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

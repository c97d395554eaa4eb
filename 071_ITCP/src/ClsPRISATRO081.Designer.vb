Partial Class ClsPRISATRO081

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナが必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナが必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents rdoReissue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUnissue As System.Windows.Forms.RadioButton
    Friend WithEvents grpTyohyo As System.Windows.Forms.GroupBox
    Friend WithEvents grpTaisyo As System.Windows.Forms.GroupBox
    Friend WithEvents grpZyoken As System.Windows.Forms.GroupBox
    Friend WithEvents lblKara3 As System.Windows.Forms.Label
    Friend WithEvents cboNouTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKara2 As System.Windows.Forms.Label
    Friend WithEvents cboNouFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cboSeiKai As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyuTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyuFrom As System.Windows.Forms.ComboBox
    Friend WithEvents rdoRyoho As System.Windows.Forms.RadioButton
    Friend WithEvents lblSeiKai As System.Windows.Forms.Label
    Friend WithEvents lblNou As System.Windows.Forms.Label
    Friend WithEvents lblSyu As System.Windows.Forms.Label
    Friend WithEvents rdoSouPru As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPrintRyoho As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSyuList As System.Windows.Forms.RadioButton
    Friend WithEvents lblShsDt As System.Windows.Forms.Label
    Friend WithEvents cboShsDtTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboShsDtFrom As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsPRISATRO081))
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.grpTyohyo = New System.Windows.Forms.GroupBox()
        Me.rdoSouPru = New System.Windows.Forms.RadioButton()
        Me.rdoPrintRyoho = New System.Windows.Forms.RadioButton()
        Me.rdoSyuList = New System.Windows.Forms.RadioButton()
        Me.grpTaisyo = New System.Windows.Forms.GroupBox()
        Me.rdoRyoho = New System.Windows.Forms.RadioButton()
        Me.rdoReissue = New System.Windows.Forms.RadioButton()
        Me.rdoUnissue = New System.Windows.Forms.RadioButton()
        Me.grpZyoken = New System.Windows.Forms.GroupBox()
        Me.lblSyu = New System.Windows.Forms.Label()
        Me.lblNou = New System.Windows.Forms.Label()
        Me.lblShsDt = New System.Windows.Forms.Label()
        Me.lblSeiKai = New System.Windows.Forms.Label()
        Me.cboSyuTo = New System.Windows.Forms.ComboBox()
        Me.lblKara3 = New System.Windows.Forms.Label()
        Me.cboSyuFrom = New System.Windows.Forms.ComboBox()
        Me.cboNouTo = New System.Windows.Forms.ComboBox()
        Me.lblKara2 = New System.Windows.Forms.Label()
        Me.cboNouFrom = New System.Windows.Forms.ComboBox()
        Me.cboShsDtTo = New System.Windows.Forms.ComboBox()
        Me.lblKara = New System.Windows.Forms.Label()
        Me.cboSeiKai = New System.Windows.Forms.ComboBox()
        Me.cboShsDtFrom = New System.Windows.Forms.ComboBox()
        Me.ctlPanel.SuspendLayout()
        Me.grpTyohyo.SuspendLayout()
        Me.grpTaisyo.SuspendLayout()
        Me.grpZyoken.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpTyohyo, Me.grpTaisyo, Me.grpZyoken})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 28
        '
        'grpTyohyo
        '
        Me.grpTyohyo.BackColor = System.Drawing.Color.Beige
        Me.grpTyohyo.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoSouPru, Me.rdoPrintRyoho, Me.rdoSyuList})
        Me.grpTyohyo.Location = New System.Drawing.Point(16, 16)
        Me.grpTyohyo.Name = "grpTyohyo"
        Me.grpTyohyo.Size = New System.Drawing.Size(352, 64)
        Me.grpTyohyo.TabIndex = 0
        Me.grpTyohyo.TabStop = False
        Me.grpTyohyo.Text = "出力帳票"
        '
        'rdoSouPru
        '
        Me.rdoSouPru.Checked = True
        Me.rdoSouPru.Location = New System.Drawing.Point(64, 8)
        Me.rdoSouPru.Name = "rdoSouPru"
        Me.rdoSouPru.Size = New System.Drawing.Size(88, 16)
        Me.rdoSouPru.TabIndex = 1
        Me.rdoSouPru.TabStop = True
        Me.rdoSouPru.Text = "送信プルーフリスト"
        '
        'rdoPrintRyoho
        '
        Me.rdoPrintRyoho.Location = New System.Drawing.Point(64, 40)
        Me.rdoPrintRyoho.Name = "rdoPrintRyoho"
        Me.rdoPrintRyoho.Size = New System.Drawing.Size(48, 16)
        Me.rdoPrintRyoho.TabIndex = 3
        Me.rdoPrintRyoho.Text = "両方"
        '
        'rdoSyuList
        '
        Me.rdoSyuList.Location = New System.Drawing.Point(64, 24)
        Me.rdoSyuList.Name = "rdoSyuList"
        Me.rdoSyuList.Size = New System.Drawing.Size(80, 16)
        Me.rdoSyuList.TabIndex = 2
        Me.rdoSyuList.Text = "出荷リスト"
        '
        'grpTaisyo
        '
        Me.grpTaisyo.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoRyoho, Me.rdoReissue, Me.rdoUnissue})
        Me.grpTaisyo.Location = New System.Drawing.Point(16, 96)
        Me.grpTaisyo.Name = "grpTaisyo"
        Me.grpTaisyo.Size = New System.Drawing.Size(352, 64)
        Me.grpTaisyo.TabIndex = 8
        Me.grpTaisyo.TabStop = False
        Me.grpTaisyo.Text = "出力対象"
        '
        'rdoRyoho
        '
        Me.rdoRyoho.Location = New System.Drawing.Point(64, 40)
        Me.rdoRyoho.Name = "rdoRyoho"
        Me.rdoRyoho.Size = New System.Drawing.Size(48, 16)
        Me.rdoRyoho.TabIndex = 11
        Me.rdoRyoho.Text = "両方"
        '
        'rdoReissue
        '
        Me.rdoReissue.Location = New System.Drawing.Point(64, 24)
        Me.rdoReissue.Name = "rdoReissue"
        Me.rdoReissue.Size = New System.Drawing.Size(112, 16)
        Me.rdoReissue.TabIndex = 10
        Me.rdoReissue.Text = "発行済 (再発行)"
        '
        'rdoUnissue
        '
        Me.rdoUnissue.Checked = True
        Me.rdoUnissue.Location = New System.Drawing.Point(64, 8)
        Me.rdoUnissue.Name = "rdoUnissue"
        Me.rdoUnissue.Size = New System.Drawing.Size(64, 16)
        Me.rdoUnissue.TabIndex = 9
        Me.rdoUnissue.TabStop = True
        Me.rdoUnissue.Text = "未発行"
        '
        'grpZyoken
        '
        Me.grpZyoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSyu, Me.lblNou, Me.lblShsDt, Me.lblSeiKai, Me.cboSyuTo, Me.lblKara3, Me.cboSyuFrom, Me.cboNouTo, Me.lblKara2, Me.cboNouFrom, Me.cboShsDtTo, Me.lblKara, Me.cboSeiKai, Me.cboShsDtFrom})
        Me.grpZyoken.Location = New System.Drawing.Point(16, 176)
        Me.grpZyoken.Name = "grpZyoken"
        Me.grpZyoken.Size = New System.Drawing.Size(352, 120)
        Me.grpZyoken.TabIndex = 12
        Me.grpZyoken.TabStop = False
        Me.grpZyoken.Text = "出力条件の選択"
        '
        'lblSyu
        '
        Me.lblSyu.Location = New System.Drawing.Point(8, 88)
        Me.lblSyu.Name = "lblSyu"
        Me.lblSyu.Size = New System.Drawing.Size(56, 16)
        Me.lblSyu.TabIndex = 24
        Me.lblSyu.Text = "出荷日"
        '
        'lblNou
        '
        Me.lblNou.Location = New System.Drawing.Point(8, 64)
        Me.lblNou.Name = "lblNou"
        Me.lblNou.Size = New System.Drawing.Size(80, 16)
        Me.lblNou.TabIndex = 23
        Me.lblNou.Text = "訂正後納品日"
        '
        'lblShsDt
        '
        Me.lblShsDt.Location = New System.Drawing.Point(8, 40)
        Me.lblShsDt.Name = "lblShsDt"
        Me.lblShsDt.Size = New System.Drawing.Size(56, 16)
        Me.lblShsDt.TabIndex = 22
        Me.lblShsDt.Text = "送信日"
        '
        'lblSeiKai
        '
        Me.lblSeiKai.Location = New System.Drawing.Point(8, 16)
        Me.lblSeiKai.Name = "lblSeiKai"
        Me.lblSeiKai.Size = New System.Drawing.Size(56, 16)
        Me.lblSeiKai.TabIndex = 21
        Me.lblSeiKai.Text = "会員生協"
        '
        'cboSyuTo
        '
        Me.cboSyuTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyuTo.Location = New System.Drawing.Point(216, 88)
        Me.cboSyuTo.MaxDropDownItems = 20
        Me.cboSyuTo.Name = "cboSyuTo"
        Me.cboSyuTo.Size = New System.Drawing.Size(112, 20)
        Me.cboSyuTo.TabIndex = 19
        '
        'lblKara3
        '
        Me.lblKara3.Location = New System.Drawing.Point(200, 95)
        Me.lblKara3.Name = "lblKara3"
        Me.lblKara3.Size = New System.Drawing.Size(16, 8)
        Me.lblKara3.TabIndex = 27
        Me.lblKara3.Text = "～"
        '
        'cboSyuFrom
        '
        Me.cboSyuFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyuFrom.Location = New System.Drawing.Point(88, 88)
        Me.cboSyuFrom.MaxDropDownItems = 20
        Me.cboSyuFrom.Name = "cboSyuFrom"
        Me.cboSyuFrom.Size = New System.Drawing.Size(112, 20)
        Me.cboSyuFrom.TabIndex = 18
        '
        'cboNouTo
        '
        Me.cboNouTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouTo.Location = New System.Drawing.Point(216, 64)
        Me.cboNouTo.MaxDropDownItems = 20
        Me.cboNouTo.Name = "cboNouTo"
        Me.cboNouTo.Size = New System.Drawing.Size(112, 20)
        Me.cboNouTo.TabIndex = 17
        '
        'lblKara2
        '
        Me.lblKara2.Location = New System.Drawing.Point(200, 70)
        Me.lblKara2.Name = "lblKara2"
        Me.lblKara2.Size = New System.Drawing.Size(16, 16)
        Me.lblKara2.TabIndex = 26
        Me.lblKara2.Text = "～"
        '
        'cboNouFrom
        '
        Me.cboNouFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouFrom.Location = New System.Drawing.Point(88, 64)
        Me.cboNouFrom.MaxDropDownItems = 20
        Me.cboNouFrom.Name = "cboNouFrom"
        Me.cboNouFrom.Size = New System.Drawing.Size(112, 20)
        Me.cboNouFrom.TabIndex = 16
        '
        'cboShsDtTo
        '
        Me.cboShsDtTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShsDtTo.Location = New System.Drawing.Point(216, 40)
        Me.cboShsDtTo.MaxDropDownItems = 20
        Me.cboShsDtTo.Name = "cboShsDtTo"
        Me.cboShsDtTo.Size = New System.Drawing.Size(112, 20)
        Me.cboShsDtTo.TabIndex = 15
        '
        'lblKara
        '
        Me.lblKara.Location = New System.Drawing.Point(200, 45)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(16, 16)
        Me.lblKara.TabIndex = 25
        Me.lblKara.Text = "～"
        '
        'cboSeiKai
        '
        Me.cboSeiKai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKai.Location = New System.Drawing.Point(88, 16)
        Me.cboSeiKai.MaxDropDownItems = 20
        Me.cboSeiKai.Name = "cboSeiKai"
        Me.cboSeiKai.Size = New System.Drawing.Size(208, 20)
        Me.cboSeiKai.TabIndex = 13
        '
        'cboShsDtFrom
        '
        Me.cboShsDtFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShsDtFrom.Location = New System.Drawing.Point(88, 40)
        Me.cboShsDtFrom.MaxDropDownItems = 20
        Me.cboShsDtFrom.Name = "cboShsDtFrom"
        Me.cboShsDtFrom.Size = New System.Drawing.Size(112, 20)
        Me.cboShsDtFrom.TabIndex = 14
        '
        'ClsPRISATRO081
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsPRISATRO081"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpTyohyo.ResumeLayout(False)
        Me.grpTaisyo.ResumeLayout(False)
        Me.grpZyoken.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

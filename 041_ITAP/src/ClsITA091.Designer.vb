Partial Public Class ClsITA091
#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更します。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents rdoReissue As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUnissue As System.Windows.Forms.RadioButton
    Friend WithEvents grpTyohyo As System.Windows.Forms.GroupBox
    Friend WithEvents rdoZsnPru As System.Windows.Forms.RadioButton
    Friend WithEvents rdoShoSyu As System.Windows.Forms.RadioButton
    Friend WithEvents rdoShoNou As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNouhin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBupin As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMseSyu As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMseNou As System.Windows.Forms.RadioButton
    Friend WithEvents grpTaisyo As System.Windows.Forms.GroupBox
    Friend WithEvents grpZyoken As System.Windows.Forms.GroupBox
    Friend WithEvents lblKara3 As System.Windows.Forms.Label
    Friend WithEvents cboNouTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKara2 As System.Windows.Forms.Label
    Friend WithEvents cboNouFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cboZysnTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSeiKai As System.Windows.Forms.ComboBox
    Friend WithEvents cboZysnFrom As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyuTo As System.Windows.Forms.ComboBox
    Friend WithEvents cboSyuFrom As System.Windows.Forms.ComboBox
    Friend WithEvents rdoRyoho As System.Windows.Forms.RadioButton
    Friend WithEvents lblSeiKai As System.Windows.Forms.Label
    Friend WithEvents lblZysn As System.Windows.Forms.Label
    Friend WithEvents lblNou As System.Windows.Forms.Label
    Friend WithEvents lblSyu As System.Windows.Forms.Label
    Friend WithEvents grpTaisyo2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoZenken As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSizi As System.Windows.Forms.RadioButton

    'Windows フォーム デザイナで必要です。  
    Private components As System.ComponentModel.IContainer


    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。  
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA091))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpTyohyo = New System.Windows.Forms.GroupBox
        Me.rdoZsnPru = New System.Windows.Forms.RadioButton
        Me.rdoShoSyu = New System.Windows.Forms.RadioButton
        Me.rdoShoNou = New System.Windows.Forms.RadioButton
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoBupin = New System.Windows.Forms.RadioButton
        Me.rdoMseSyu = New System.Windows.Forms.RadioButton
        Me.rdoMseNou = New System.Windows.Forms.RadioButton
        Me.grpTaisyo = New System.Windows.Forms.GroupBox
        Me.rdoRyoho = New System.Windows.Forms.RadioButton
        Me.rdoReissue = New System.Windows.Forms.RadioButton
        Me.rdoUnissue = New System.Windows.Forms.RadioButton
        Me.grpZyoken = New System.Windows.Forms.GroupBox
        Me.lblSyu = New System.Windows.Forms.Label
        Me.lblNou = New System.Windows.Forms.Label
        Me.lblZysn = New System.Windows.Forms.Label
        Me.lblSeiKai = New System.Windows.Forms.Label
        Me.cboSyuTo = New System.Windows.Forms.ComboBox
        Me.lblKara3 = New System.Windows.Forms.Label
        Me.cboSyuFrom = New System.Windows.Forms.ComboBox
        Me.cboNouTo = New System.Windows.Forms.ComboBox
        Me.lblKara2 = New System.Windows.Forms.Label
        Me.cboNouFrom = New System.Windows.Forms.ComboBox
        Me.cboZysnTo = New System.Windows.Forms.ComboBox
        Me.lblKara = New System.Windows.Forms.Label
        Me.cboSeiKai = New System.Windows.Forms.ComboBox
        Me.cboZysnFrom = New System.Windows.Forms.ComboBox
        Me.grpTaisyo2 = New System.Windows.Forms.GroupBox
        Me.rdoZenken = New System.Windows.Forms.RadioButton
        Me.rdoSizi = New System.Windows.Forms.RadioButton
        Me.ctlPanel.SuspendLayout()
        Me.grpTyohyo.SuspendLayout()
        Me.grpTaisyo.SuspendLayout()
        Me.grpZyoken.SuspendLayout()
        Me.grpTaisyo2.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpTyohyo, Me.grpTaisyo, Me.grpZyoken, Me.grpTaisyo2})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 28
        '
        'grpTyohyo
        '
        Me.grpTyohyo.BackColor = System.Drawing.Color.Beige
        Me.grpTyohyo.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoZsnPru, Me.rdoShoSyu, Me.rdoShoNou, Me.rdoNouhin, Me.rdoBupin, Me.rdoMseSyu, Me.rdoMseNou})
        Me.grpTyohyo.Location = New System.Drawing.Point(16, 8)
        Me.grpTyohyo.Name = "grpTyohyo"
        Me.grpTyohyo.Size = New System.Drawing.Size(352, 128)
        Me.grpTyohyo.TabIndex = 0
        Me.grpTyohyo.TabStop = False
        Me.grpTyohyo.Text = "出力帳票"
        '
        'rdoZsnPru
        '
        Me.rdoZsnPru.Checked = True
        Me.rdoZsnPru.Location = New System.Drawing.Point(64, 8)
        Me.rdoZsnPru.Name = "rdoZsnPru"
        Me.rdoZsnPru.Size = New System.Drawing.Size(88, 16)
        Me.rdoZsnPru.TabIndex = 1
        Me.rdoZsnPru.TabStop = True
        Me.rdoZsnPru.Text = "受信プルーフ"
        '
        'rdoShoSyu
        '
        Me.rdoShoSyu.Location = New System.Drawing.Point(64, 40)
        Me.rdoShoSyu.Name = "rdoShoSyu"
        Me.rdoShoSyu.Size = New System.Drawing.Size(184, 16)
        Me.rdoShoSyu.TabIndex = 3
        Me.rdoShoSyu.Text = "商品別ピッｷﾝｸﾞリスト　（出荷日）"
        '
        'rdoShoNou
        '
        Me.rdoShoNou.Location = New System.Drawing.Point(64, 24)
        Me.rdoShoNou.Name = "rdoShoNou"
        Me.rdoShoNou.Size = New System.Drawing.Size(184, 16)
        Me.rdoShoNou.TabIndex = 2
        Me.rdoShoNou.Text = "商品別ピッｷﾝｸﾞリスト　（納品日）"
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(64, 88)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(88, 16)
        Me.rdoNouhin.TabIndex = 6
        Me.rdoNouhin.Text = "納品明細書"
        '
        'rdoBupin
        '
        Me.rdoBupin.Location = New System.Drawing.Point(64, 104)
        Me.rdoBupin.Name = "rdoBupin"
        Me.rdoBupin.Size = New System.Drawing.Size(88, 16)
        Me.rdoBupin.TabIndex = 7
        Me.rdoBupin.Text = "物品受領書"
        '
        'rdoMseSyu
        '
        Me.rdoMseSyu.Location = New System.Drawing.Point(64, 72)
        Me.rdoMseSyu.Name = "rdoMseSyu"
        Me.rdoMseSyu.Size = New System.Drawing.Size(176, 16)
        Me.rdoMseSyu.TabIndex = 5
        Me.rdoMseSyu.Text = "店別ピッｷﾝｸﾞリスト　（出荷日）"
        '
        'rdoMseNou
        '
        Me.rdoMseNou.Location = New System.Drawing.Point(64, 56)
        Me.rdoMseNou.Name = "rdoMseNou"
        Me.rdoMseNou.Size = New System.Drawing.Size(176, 16)
        Me.rdoMseNou.TabIndex = 4
        Me.rdoMseNou.Text = "店別ピッｷﾝｸﾞリスト　（納品日）"
        '
        'grpTaisyo
        '
        Me.grpTaisyo.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoRyoho, Me.rdoReissue, Me.rdoUnissue})
        Me.grpTaisyo.Location = New System.Drawing.Point(16, 136)
        Me.grpTaisyo.Name = "grpTaisyo"
        Me.grpTaisyo.Size = New System.Drawing.Size(173, 64)
        Me.grpTaisyo.TabIndex = 8
        Me.grpTaisyo.TabStop = False
        Me.grpTaisyo.Text = "出力対象"
        '
        'rdoRyoho
        '
        Me.rdoRyoho.Location = New System.Drawing.Point(56, 40)
        Me.rdoRyoho.Name = "rdoRyoho"
        Me.rdoRyoho.Size = New System.Drawing.Size(48, 16)
        Me.rdoRyoho.TabIndex = 11
        Me.rdoRyoho.Text = "両方"
        '
        'rdoReissue
        '
        Me.rdoReissue.Location = New System.Drawing.Point(56, 24)
        Me.rdoReissue.Name = "rdoReissue"
        Me.rdoReissue.Size = New System.Drawing.Size(112, 16)
        Me.rdoReissue.TabIndex = 10
        Me.rdoReissue.Text = "発行済 (再発行)"
        '
        'rdoUnissue
        '
        Me.rdoUnissue.Checked = True
        Me.rdoUnissue.Location = New System.Drawing.Point(56, 8)
        Me.rdoUnissue.Name = "rdoUnissue"
        Me.rdoUnissue.Size = New System.Drawing.Size(64, 16)
        Me.rdoUnissue.TabIndex = 9
        Me.rdoUnissue.TabStop = True
        Me.rdoUnissue.Text = "未発行"
        '
        'grpZyoken
        '
        Me.grpZyoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSyu, Me.lblNou, Me.lblZysn, Me.lblSeiKai, Me.cboSyuTo, Me.lblKara3, Me.cboSyuFrom, Me.cboNouTo, Me.lblKara2, Me.cboNouFrom, Me.cboZysnTo, Me.lblKara, Me.cboSeiKai, Me.cboZysnFrom})
        Me.grpZyoken.Location = New System.Drawing.Point(16, 200)
        Me.grpZyoken.Name = "grpZyoken"
        Me.grpZyoken.Size = New System.Drawing.Size(352, 112)
        Me.grpZyoken.TabIndex = 15
        Me.grpZyoken.TabStop = False
        Me.grpZyoken.Text = "出力条件の選択"
        '
        'lblSyu
        '
        Me.lblSyu.Location = New System.Drawing.Point(5, 88)
        Me.lblSyu.Name = "lblSyu"
        Me.lblSyu.Size = New System.Drawing.Size(56, 16)
        Me.lblSyu.TabIndex = 26
        Me.lblSyu.Text = "出荷日"
        '
        'lblNou
        '
        Me.lblNou.Location = New System.Drawing.Point(5, 64)
        Me.lblNou.Name = "lblNou"
        Me.lblNou.Size = New System.Drawing.Size(67, 16)
        Me.lblNou.TabIndex = 22
        Me.lblNou.Text = "指定納品日"
        '
        'lblZysn
        '
        Me.lblZysn.Location = New System.Drawing.Point(5, 40)
        Me.lblZysn.Name = "lblZysn"
        Me.lblZysn.Size = New System.Drawing.Size(86, 16)
        Me.lblZysn.TabIndex = 18
        Me.lblZysn.Text = "受信日(入力日)"
        '
        'lblSeiKai
        '
        Me.lblSeiKai.Location = New System.Drawing.Point(5, 16)
        Me.lblSeiKai.Name = "lblSeiKai"
        Me.lblSeiKai.Size = New System.Drawing.Size(56, 16)
        Me.lblSeiKai.TabIndex = 16
        Me.lblSeiKai.Text = "会員生協"
        '
        'cboSyuTo
        '
        Me.cboSyuTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyuTo.Location = New System.Drawing.Point(226, 88)
        Me.cboSyuTo.MaxDropDownItems = 20
        Me.cboSyuTo.Name = "cboSyuTo"
        Me.cboSyuTo.Size = New System.Drawing.Size(115, 20)
        Me.cboSyuTo.TabIndex = 29
        '
        'lblKara3
        '
        Me.lblKara3.Location = New System.Drawing.Point(210, 95)
        Me.lblKara3.Name = "lblKara3"
        Me.lblKara3.Size = New System.Drawing.Size(16, 9)
        Me.lblKara3.TabIndex = 28
        Me.lblKara3.Text = "～"
        '
        'cboSyuFrom
        '
        Me.cboSyuFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyuFrom.Location = New System.Drawing.Point(92, 88)
        Me.cboSyuFrom.MaxDropDownItems = 20
        Me.cboSyuFrom.Name = "cboSyuFrom"
        Me.cboSyuFrom.Size = New System.Drawing.Size(115, 20)
        Me.cboSyuFrom.TabIndex = 27
        '
        'cboNouTo
        '
        Me.cboNouTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouTo.Location = New System.Drawing.Point(226, 64)
        Me.cboNouTo.MaxDropDownItems = 20
        Me.cboNouTo.Name = "cboNouTo"
        Me.cboNouTo.Size = New System.Drawing.Size(115, 20)
        Me.cboNouTo.TabIndex = 25
        '
        'lblKara2
        '
        Me.lblKara2.Location = New System.Drawing.Point(210, 70)
        Me.lblKara2.Name = "lblKara2"
        Me.lblKara2.Size = New System.Drawing.Size(16, 16)
        Me.lblKara2.TabIndex = 24
        Me.lblKara2.Text = "～"
        '
        'cboNouFrom
        '
        Me.cboNouFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouFrom.Location = New System.Drawing.Point(92, 64)
        Me.cboNouFrom.MaxDropDownItems = 20
        Me.cboNouFrom.Name = "cboNouFrom"
        Me.cboNouFrom.Size = New System.Drawing.Size(115, 20)
        Me.cboNouFrom.TabIndex = 23
        '
        'cboZysnTo
        '
        Me.cboZysnTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZysnTo.Location = New System.Drawing.Point(226, 40)
        Me.cboZysnTo.MaxDropDownItems = 20
        Me.cboZysnTo.Name = "cboZysnTo"
        Me.cboZysnTo.Size = New System.Drawing.Size(115, 20)
        Me.cboZysnTo.TabIndex = 21
        '
        'lblKara
        '
        Me.lblKara.Location = New System.Drawing.Point(210, 45)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(16, 16)
        Me.lblKara.TabIndex = 20
        Me.lblKara.Text = "～"
        '
        'cboSeiKai
        '
        Me.cboSeiKai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKai.Location = New System.Drawing.Point(92, 16)
        Me.cboSeiKai.MaxDropDownItems = 20
        Me.cboSeiKai.Name = "cboSeiKai"
        Me.cboSeiKai.Size = New System.Drawing.Size(249, 20)
        Me.cboSeiKai.TabIndex = 17
        '
        'cboZysnFrom
        '
        Me.cboZysnFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZysnFrom.Location = New System.Drawing.Point(92, 40)
        Me.cboZysnFrom.MaxDropDownItems = 20
        Me.cboZysnFrom.Name = "cboZysnFrom"
        Me.cboZysnFrom.Size = New System.Drawing.Size(115, 20)
        Me.cboZysnFrom.TabIndex = 19
        '
        'grpTaisyo2
        '
        Me.grpTaisyo2.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoZenken, Me.rdoSizi})
        Me.grpTaisyo2.Location = New System.Drawing.Point(195, 136)
        Me.grpTaisyo2.Name = "grpTaisyo2"
        Me.grpTaisyo2.Size = New System.Drawing.Size(173, 64)
        Me.grpTaisyo2.TabIndex = 12
        Me.grpTaisyo2.TabStop = False
        '
        'rdoZenken
        '
        Me.rdoZenken.Location = New System.Drawing.Point(16, 36)
        Me.rdoZenken.Name = "rdoZenken"
        Me.rdoZenken.Size = New System.Drawing.Size(144, 16)
        Me.rdoZenken.TabIndex = 14
        Me.rdoZenken.Text = "全件"
        '
        'rdoSizi
        '
        Me.rdoSizi.Checked = True
        Me.rdoSizi.Location = New System.Drawing.Point(16, 20)
        Me.rdoSizi.Name = "rdoSizi"
        Me.rdoSizi.Size = New System.Drawing.Size(144, 16)
        Me.rdoSizi.TabIndex = 13
        Me.rdoSizi.TabStop = True
        Me.rdoSizi.Text = "日生協出力指示あり"
        '
        'ClsITA091
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITA091"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpTyohyo.ResumeLayout(False)
        Me.grpTaisyo.ResumeLayout(False)
        Me.grpZyoken.ResumeLayout(False)
        Me.grpTaisyo2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

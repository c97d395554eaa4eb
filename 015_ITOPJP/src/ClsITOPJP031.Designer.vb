<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITOPJP031
    Inherits ITZP.ClsITZ013

    '----------------------------------------------------------------------------------------------------
    '       Sub           : Dispose
    '       Bref          : Disposeオーバーライド
    '                         アプリケーション終了時にイベントが発生し、アプリケーションで使用している
    '                         すべてのリソースを解放する。
    '                         （formのloadイベントへも記述可能）
    '       Para          : なし
    '       Rreturn       : なし
    '----------------------------------------------------------------------------------------------------
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPJP031))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpJouken = New System.Windows.Forms.GroupBox
        Me.rdoBoth = New System.Windows.Forms.RadioButton
        Me.rdoMikakutei = New System.Windows.Forms.RadioButton
        Me.rdoKakuteizumi = New System.Windows.Forms.RadioButton
        Me.grpSyubetsu = New System.Windows.Forms.GroupBox
        Me.rdoMeisai = New System.Windows.Forms.RadioButton
        Me.rdoGoukei = New System.Windows.Forms.RadioButton
        Me.cboSkyDT = New System.Windows.Forms.ComboBox
        Me.lblSkyDT = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.grpJouken.SuspendLayout()
        Me.grpSyubetsu.SuspendLayout()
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
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.grpJouken)
        Me.ctlPanel.Controls.Add(Me.grpSyubetsu)
        Me.ctlPanel.Controls.Add(Me.cboSkyDT)
        Me.ctlPanel.Controls.Add(Me.lblSkyDT)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'grpJouken
        '
        Me.grpJouken.Controls.Add(Me.rdoBoth)
        Me.grpJouken.Controls.Add(Me.rdoMikakutei)
        Me.grpJouken.Controls.Add(Me.rdoKakuteizumi)
        Me.grpJouken.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpJouken.Location = New System.Drawing.Point(56, 176)
        Me.grpJouken.Name = "grpJouken"
        Me.grpJouken.Size = New System.Drawing.Size(280, 112)
        Me.grpJouken.TabIndex = 106
        Me.grpJouken.TabStop = False
        Me.grpJouken.Text = "条件"
        '
        'rdoBoth
        '
        Me.rdoBoth.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoBoth.Location = New System.Drawing.Point(40, 80)
        Me.rdoBoth.Name = "rdoBoth"
        Me.rdoBoth.Size = New System.Drawing.Size(200, 24)
        Me.rdoBoth.TabIndex = 10
        Me.rdoBoth.Text = "両方"
        '
        'rdoMikakutei
        '
        Me.rdoMikakutei.Checked = True
        Me.rdoMikakutei.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMikakutei.Location = New System.Drawing.Point(40, 16)
        Me.rdoMikakutei.Name = "rdoMikakutei"
        Me.rdoMikakutei.Size = New System.Drawing.Size(200, 24)
        Me.rdoMikakutei.TabIndex = 8
        Me.rdoMikakutei.TabStop = True
        Me.rdoMikakutei.Text = "未確定請求データ"
        '
        'rdoKakuteizumi
        '
        Me.rdoKakuteizumi.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoKakuteizumi.Location = New System.Drawing.Point(40, 48)
        Me.rdoKakuteizumi.Name = "rdoKakuteizumi"
        Me.rdoKakuteizumi.Size = New System.Drawing.Size(200, 24)
        Me.rdoKakuteizumi.TabIndex = 9
        Me.rdoKakuteizumi.Text = "確定済請求データ"
        '
        'grpSyubetsu
        '
        Me.grpSyubetsu.Controls.Add(Me.rdoMeisai)
        Me.grpSyubetsu.Controls.Add(Me.rdoGoukei)
        Me.grpSyubetsu.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpSyubetsu.Location = New System.Drawing.Point(56, 72)
        Me.grpSyubetsu.Name = "grpSyubetsu"
        Me.grpSyubetsu.Size = New System.Drawing.Size(280, 96)
        Me.grpSyubetsu.TabIndex = 6
        Me.grpSyubetsu.TabStop = False
        Me.grpSyubetsu.Text = "帳票の選択"
        '
        'rdoMeisai
        '
        Me.rdoMeisai.Location = New System.Drawing.Point(64, 56)
        Me.rdoMeisai.Name = "rdoMeisai"
        Me.rdoMeisai.Size = New System.Drawing.Size(160, 24)
        Me.rdoMeisai.TabIndex = 7
        Me.rdoMeisai.Text = "請求明細リスト"
        '
        'rdoGoukei
        '
        Me.rdoGoukei.Checked = True
        Me.rdoGoukei.Location = New System.Drawing.Point(64, 24)
        Me.rdoGoukei.Name = "rdoGoukei"
        Me.rdoGoukei.Size = New System.Drawing.Size(167, 24)
        Me.rdoGoukei.TabIndex = 6
        Me.rdoGoukei.TabStop = True
        Me.rdoGoukei.Text = "請求合計リスト"
        '
        'cboSkyDT
        '
        Me.cboSkyDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSkyDT.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSkyDT.ItemHeight = 16
        Me.cboSkyDT.Location = New System.Drawing.Point(176, 24)
        Me.cboSkyDT.MaxDropDownItems = 20
        Me.cboSkyDT.Name = "cboSkyDT"
        Me.cboSkyDT.Size = New System.Drawing.Size(144, 24)
        Me.cboSkyDT.TabIndex = 4
        '
        'lblSkyDT
        '
        Me.lblSkyDT.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSkyDT.Location = New System.Drawing.Point(56, 24)
        Me.lblSkyDT.Name = "lblSkyDT"
        Me.lblSkyDT.Size = New System.Drawing.Size(112, 24)
        Me.lblSkyDT.TabIndex = 3
        Me.lblSkyDT.Text = "請求年月度"
        Me.lblSkyDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ClsITOPJP031
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITOPJP031"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.grpJouken.ResumeLayout(False)
        Me.grpSyubetsu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents cboSkyDT As System.Windows.Forms.ComboBox
    Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
    Friend WithEvents lblSkyDT As System.Windows.Forms.Label
    Friend WithEvents rdoMeisai As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGoukei As System.Windows.Forms.RadioButton
    Friend WithEvents grpJouken As System.Windows.Forms.GroupBox
    Friend WithEvents rdoBoth As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMikakutei As System.Windows.Forms.RadioButton
    Friend WithEvents rdoKakuteizumi As System.Windows.Forms.RadioButton
End Class

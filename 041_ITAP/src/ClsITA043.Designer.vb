Option Strict Off
Option Explicit On 

Imports ITZP

Partial Public Class ClsITA043
    Inherits ClsITZ013

    'フォームをオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
    Friend WithEvents rdoDenpo As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPKG As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CboPGKFile As System.Windows.Forms.ComboBox
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA043))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CboPGKFile = New System.Windows.Forms.ComboBox
        Me.rdoPKG = New System.Windows.Forms.RadioButton
        Me.rdoDenpo = New System.Windows.Forms.RadioButton
        Me.grpSyubetsu = New System.Windows.Forms.GroupBox
        Me.rdoMseyoko = New System.Windows.Forms.RadioButton
        Me.rdoShohin = New System.Windows.Forms.RadioButton
        Me.rdoMise = New System.Windows.Forms.RadioButton
        Me.grpReissue = New System.Windows.Forms.GroupBox
        Me.rdoReissue = New System.Windows.Forms.RadioButton
        Me.rdoUnissue = New System.Windows.Forms.RadioButton
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.rdoNouhin = New System.Windows.Forms.RadioButton
        Me.rdoJyusin = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ctlPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.ctlPanel.Controls.Add(Me.GroupBox1)
        Me.ctlPanel.Controls.Add(Me.rdoPKG)
        Me.ctlPanel.Controls.Add(Me.rdoDenpo)
        Me.ctlPanel.Controls.Add(Me.grpSyubetsu)
        Me.ctlPanel.Controls.Add(Me.grpReissue)
        Me.ctlPanel.Controls.Add(Me.grpCriteria)
        Me.ctlPanel.Controls.Add(Me.GroupBox2)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 456)
        Me.ctlPanel.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CboPGKFile)
        Me.GroupBox1.Location = New System.Drawing.Point(56, 360)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 72)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "対象"
        '
        'CboPGKFile
        '
        Me.CboPGKFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPGKFile.Enabled = False
        Me.CboPGKFile.Location = New System.Drawing.Point(32, 26)
        Me.CboPGKFile.MaxDropDownItems = 20
        Me.CboPGKFile.Name = "CboPGKFile"
        Me.CboPGKFile.Size = New System.Drawing.Size(224, 20)
        Me.CboPGKFile.TabIndex = 5
        '
        'rdoPKG
        '
        Me.rdoPKG.Location = New System.Drawing.Point(24, 336)
        Me.rdoPKG.Name = "rdoPKG"
        Me.rdoPKG.Size = New System.Drawing.Size(152, 24)
        Me.rdoPKG.TabIndex = 11
        Me.rdoPKG.Text = "ピッキングデータ"
        '
        'rdoDenpo
        '
        Me.rdoDenpo.Checked = True
        Me.rdoDenpo.Location = New System.Drawing.Point(24, 8)
        Me.rdoDenpo.Name = "rdoDenpo"
        Me.rdoDenpo.Size = New System.Drawing.Size(152, 24)
        Me.rdoDenpo.TabIndex = 10
        Me.rdoDenpo.TabStop = True
        Me.rdoDenpo.Text = "オンライン受注データ"
        '
        'grpSyubetsu
        '
        Me.grpSyubetsu.Controls.Add(Me.rdoMseyoko)
        Me.grpSyubetsu.Controls.Add(Me.rdoShohin)
        Me.grpSyubetsu.Controls.Add(Me.rdoMise)
        Me.grpSyubetsu.Location = New System.Drawing.Point(56, 160)
        Me.grpSyubetsu.Name = "grpSyubetsu"
        Me.grpSyubetsu.Size = New System.Drawing.Size(280, 90)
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
        Me.grpReissue.Location = New System.Drawing.Point(56, 264)
        Me.grpReissue.Name = "grpReissue"
        Me.grpReissue.Size = New System.Drawing.Size(280, 60)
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
        Me.grpCriteria.Controls.Add(Me.cboNouhin)
        Me.grpCriteria.Controls.Add(Me.cboJyusin)
        Me.grpCriteria.Controls.Add(Me.rdoNouhin)
        Me.grpCriteria.Controls.Add(Me.rdoJyusin)
        Me.grpCriteria.Location = New System.Drawing.Point(56, 32)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(280, 120)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "日付の選択"
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(96, 88)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.Sorted = True
        Me.cboNouhin.TabIndex = 4
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(96, 37)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.Sorted = True
        Me.cboJyusin.TabIndex = 2
        '
        'rdoNouhin
        '
        Me.rdoNouhin.Location = New System.Drawing.Point(65, 68)
        Me.rdoNouhin.Name = "rdoNouhin"
        Me.rdoNouhin.Size = New System.Drawing.Size(190, 16)
        Me.rdoNouhin.TabIndex = 3
        Me.rdoNouhin.Text = "納品日"
        '
        'rdoJyusin
        '
        Me.rdoJyusin.Checked = True
        Me.rdoJyusin.Location = New System.Drawing.Point(65, 16)
        Me.rdoJyusin.Name = "rdoJyusin"
        Me.rdoJyusin.Size = New System.Drawing.Size(190, 16)
        Me.rdoJyusin.TabIndex = 1
        Me.rdoJyusin.TabStop = True
        Me.rdoJyusin.Text = "受信日(電話受注日)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(16, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(352, 440)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        '
        'ClsITA043
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 512)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Name = "ClsITA043"
        Me.ctlPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpSyubetsu.ResumeLayout(False)
        Me.grpReissue.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Option Strict Off
Option Explicit On

Partial Public Class ClsITOPCP041
#Region " Windows フォーム デザイナで生成されたコード "

	Inherits ITZP.ClsITZ013

	'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso Not (components Is Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents ctlPanel As System.Windows.Forms.Panel
	Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
	Friend WithEvents rdoMise As System.Windows.Forms.RadioButton
	Friend WithEvents rdoShohin As System.Windows.Forms.RadioButton
	Friend WithEvents grpSyubetsu As System.Windows.Forms.GroupBox
	Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox

	'Windows フォーム デザイナで必要です。
	Dim components As System.ComponentModel.IContainer

	'Windows フォーム デザイナは、このメソッドを必要とします。
	'Windows フォーム デザイナを使用して変更することができます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPCP041))
		Me.ctlPanel = New System.Windows.Forms.Panel()
		Me.grpSyubetsu = New System.Windows.Forms.GroupBox()
		Me.rdoShohin = New System.Windows.Forms.RadioButton()
		Me.rdoMise = New System.Windows.Forms.RadioButton()
		Me.grpCriteria = New System.Windows.Forms.GroupBox()
		Me.cboJyusin = New System.Windows.Forms.ComboBox()
		Me.ctlPanel.SuspendLayout()
		Me.grpSyubetsu.SuspendLayout()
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
		Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpSyubetsu, Me.grpCriteria})
		Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
		Me.ctlPanel.Name = "ctlPanel"
		Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
		Me.ctlPanel.TabIndex = 4
		'
		'grpSyubetsu
		'
		Me.grpSyubetsu.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoShohin, Me.rdoMise})
		Me.grpSyubetsu.Location = New System.Drawing.Point(50, 112)
		Me.grpSyubetsu.Name = "grpSyubetsu"
		Me.grpSyubetsu.Size = New System.Drawing.Size(280, 112)
		Me.grpSyubetsu.TabIndex = 5
		Me.grpSyubetsu.TabStop = False
		Me.grpSyubetsu.Text = "帳票の選択"
		'
		'rdoShohin
		'
		Me.rdoShohin.Location = New System.Drawing.Point(65, 64)
		Me.rdoShohin.Name = "rdoShohin"
		Me.rdoShohin.Size = New System.Drawing.Size(105, 16)
		Me.rdoShohin.TabIndex = 7
		Me.rdoShohin.Text = "仕入明細リスト"
		'
		'rdoMise
		'
		Me.rdoMise.Checked = True
		Me.rdoMise.Location = New System.Drawing.Point(65, 40)
		Me.rdoMise.Name = "rdoMise"
		Me.rdoMise.Size = New System.Drawing.Size(105, 16)
		Me.rdoMise.TabIndex = 6
		Me.rdoMise.TabStop = True
		Me.rdoMise.Text = "仕入合計リスト"
		'
		'grpCriteria
		'
		Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboJyusin})
		Me.grpCriteria.Location = New System.Drawing.Point(50, 10)
		Me.grpCriteria.Name = "grpCriteria"
		Me.grpCriteria.Size = New System.Drawing.Size(280, 86)
		Me.grpCriteria.TabIndex = 0
		Me.grpCriteria.TabStop = False
		Me.grpCriteria.Text = "受信日"
		'
		'cboJyusin
		'
		Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboJyusin.Location = New System.Drawing.Point(56, 37)
		Me.cboJyusin.MaxDropDownItems = 20
		Me.cboJyusin.Name = "cboJyusin"
		Me.cboJyusin.Size = New System.Drawing.Size(176, 20)
		Me.cboJyusin.TabIndex = 2
		'
		'ClsITOPCP041
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(394, 375)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
		Me.Name = "ClsITOPCP041"
		Me.ctlPanel.ResumeLayout(False)
		Me.grpSyubetsu.ResumeLayout(False)
		Me.grpCriteria.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class

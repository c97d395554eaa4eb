Option Strict Off
Option Explicit On 

Partial Public Class ClsITOPF141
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents lblMse As System.Windows.Forms.Label
    Friend WithEvents cboMse As System.Windows.Forms.ComboBox
    Friend WithEvents lblShime As System.Windows.Forms.Label
    Friend WithEvents cboShime As System.Windows.Forms.ComboBox
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents cboKikan As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
        'Windows フォーム デザイナを使用して変更できます。  
        'コード エディタを使って変更しないでください。
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPF141))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.lblMse = New System.Windows.Forms.Label
        Me.cboMse = New System.Windows.Forms.ComboBox
        Me.lblShime = New System.Windows.Forms.Label
        Me.cboShime = New System.Windows.Forms.ComboBox
        Me.lblKikan = New System.Windows.Forms.Label
        Me.cboKikan = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar_Exit
        '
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboKikan, Me.lblKikan, Me.cboShime, Me.lblShime, Me.lblMse, Me.cboMse})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'lblMse
        '
        Me.lblMse.Location = New System.Drawing.Point(24, 48)
        Me.lblMse.Name = "lblMse"
        Me.lblMse.Size = New System.Drawing.Size(64, 16)
        Me.lblMse.TabIndex = 2
        Me.lblMse.Text = "請求店舗"
        '
        'cboMse
        '
        Me.cboMse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMse.ItemHeight = 12
        Me.cboMse.Location = New System.Drawing.Point(104, 48)
        Me.cboMse.MaxDropDownItems = 20
        Me.cboMse.Name = "cboMse"
        Me.cboMse.Size = New System.Drawing.Size(232, 20)
        Me.cboMse.TabIndex = 1
        '
        'lblShime
        '
        Me.lblShime.Location = New System.Drawing.Point(24, 108)
        Me.lblShime.Name = "lblShime"
        Me.lblShime.Size = New System.Drawing.Size(64, 16)
        Me.lblShime.TabIndex = 3
        Me.lblShime.Text = "締年月日"
        '
        'cboShime
        '
        Me.cboShime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShime.ItemHeight = 12
        Me.cboShime.Location = New System.Drawing.Point(104, 104)
        Me.cboShime.MaxDropDownItems = 20
        Me.cboShime.Name = "cboShime"
        Me.cboShime.Size = New System.Drawing.Size(232, 20)
        Me.cboShime.TabIndex = 4
        '
        'lblKikan
        '
        Me.lblKikan.Location = New System.Drawing.Point(24, 172)
        Me.lblKikan.Name = "lblKikan"
        Me.lblKikan.Size = New System.Drawing.Size(64, 16)
        Me.lblKikan.TabIndex = 5
        Me.lblKikan.Text = "対象期間"
        '
        'cboKikan
        '
        Me.cboKikan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKikan.ItemHeight = 12
        Me.cboKikan.Location = New System.Drawing.Point(104, 168)
        Me.cboKikan.MaxDropDownItems = 20
        Me.cboKikan.Name = "cboKikan"
        Me.cboKikan.Size = New System.Drawing.Size(232, 20)
        Me.cboKikan.TabIndex = 6
        '
        'ClsITOPF141
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITOPF141"
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

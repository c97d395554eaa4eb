<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClsITOPKP021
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
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents cboJyusin As System.Windows.Forms.ComboBox
    Friend WithEvents txtJusin As System.Windows.Forms.Label

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPKP021))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboJyusin = New System.Windows.Forms.ComboBox
        Me.txtJusin = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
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
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.grpCriteria)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.Add(Me.txtJusin)
        Me.grpCriteria.Controls.Add(Me.cboJyusin)
        Me.grpCriteria.Location = New System.Drawing.Point(48, 72)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(280, 120)
        Me.grpCriteria.TabIndex = 3
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "日付の選択"
        '
        'cboJyusin
        '
        Me.cboJyusin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJyusin.Location = New System.Drawing.Point(80, 56)
        Me.cboJyusin.MaxDropDownItems = 20
        Me.cboJyusin.Name = "cboJyusin"
        Me.cboJyusin.Size = New System.Drawing.Size(125, 20)
        Me.cboJyusin.TabIndex = 1
        '
        'txtJusin
        '
        Me.txtJusin.Location = New System.Drawing.Point(72, 32)
        Me.txtJusin.Name = "txtJusin"
        Me.txtJusin.TabIndex = 2
        Me.txtJusin.Text = "受信日"
        '
        'ClsITOPKP021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.ctlPanel)
        Me.Name = "ClsITOPKP021"
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar_Exit, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

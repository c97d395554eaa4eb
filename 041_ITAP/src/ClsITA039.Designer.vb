Partial Class ClsITA039

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents grpCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents cboNouhin As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITA039))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.cboNouhin = New System.Windows.Forms.ComboBox
        Me.ctlPanel.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpCriteria})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(394, 321)
        Me.ctlPanel.TabIndex = 3
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboNouhin})
        Me.grpCriteria.Location = New System.Drawing.Point(50, 54)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(280, 90)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "納品日の選択"
        '
        'cboNouhin
        '
        Me.cboNouhin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNouhin.Location = New System.Drawing.Point(80, 32)
        Me.cboNouhin.MaxDropDownItems = 20
        Me.cboNouhin.Name = "cboNouhin"
        Me.cboNouhin.Size = New System.Drawing.Size(125, 20)
        Me.cboNouhin.TabIndex = 3
        '
        'ClsITA039
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlPanel})
        Me.Name = "ClsITA039"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

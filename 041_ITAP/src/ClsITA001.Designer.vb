Partial Public Class ClsITA001
    Inherits ITZP.ClsITZ011

    '基底クラスが Windows.Forms.Form のコンポーネントを定義するためにデザイナで必要です。
    Friend WithEvents lblCK As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更してください。  
    'コード エディタを使って変更しないでください。
    Private components As System.ComponentModel.IContainer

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClsITA001))
        Me.lblCK = New System.Windows.Forms.Label
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Location = New System.Drawing.Point(336, 0)
        Me.ctlToolBar.Size = New System.Drawing.Size(50, 55)
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.Images.SetKeyName(0, "")
        '
        'ctlPanel
        '
        Me.ctlPanel.Location = New System.Drawing.Point(0, 85)
        '
        'lblMenu
        '
        Me.lblMenu.Location = New System.Drawing.Point(0, 57)
        '
        'lblCK
        '
        Me.lblCK.BackColor = System.Drawing.Color.Transparent
        Me.lblCK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCK.Location = New System.Drawing.Point(130, 4)
        Me.lblCK.Name = "lblCK"
        Me.lblCK.Size = New System.Drawing.Size(206, 52)
        Me.lblCK.TabIndex = 16
        Me.lblCK.Visible = False
        '
        'ClsITA001
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(394, 375)
        Me.Controls.Add(Me.lblCK)
        Me.Name = "ClsITA001"
        Me.Controls.SetChildIndex(Me.lblCK, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBar, 0)
        Me.Controls.SetChildIndex(Me.ctlPanel, 0)
        Me.Controls.SetChildIndex(Me.lblMenu, 0)
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Public Class ClsITX091
    Inherits ITZP.ClsITZ011

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITX091))
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMenu
        '
        Me.lblMenu.Visible = True
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Location = New System.Drawing.Point(336, 0)
        Me.ctlToolBar.Visible = True
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlPanel
        '
        Me.ctlPanel.Location = New System.Drawing.Point(0, 95)
        Me.ctlPanel.Size = New System.Drawing.Size(396, 290)
        Me.ctlPanel.Visible = True
        '
        'Button1
        '
        Me.Button1.Visible = True
        '
        'Button10
        '
        Me.Button10.Visible = True
        '
        'Button9
        '
        Me.Button9.Visible = True
        '
        'Button8
        '
        Me.Button8.Visible = True
        '
        'Button7
        '
        Me.Button7.Visible = True
        '
        'Button6
        '
        Me.Button6.Visible = True
        '
        'Button5
        '
        Me.Button5.Visible = True
        '
        'Button4
        '
        Me.Button4.Visible = True
        '
        'Button3
        '
        Me.Button3.Visible = True
        '
        'Button2
        '
        Me.Button2.Visible = True
        '
        'ClsITX091
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(396, 385)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMenu, Me.ctlPanel, Me.ctlToolBar})
        Me.Name = "ClsITX091"
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class FrmDelvDataOutput
    Inherits FrmOutputBase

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDelvDataOutput))
        Me.Panel1.SuspendLayout()
        Me.grp.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        '
        'ToolBar1
        '
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        '
        'txtOutPath
        '
        Me.txtOutPath.MaxLength = 259
        '
        'cboWhere11
        '
        Me.cboWhere11.Text = ""
        '
        'cboWhere12
        '
        Me.cboWhere12.Text = ""
        '
        'cboWhere21
        '
        Me.cboWhere21.Text = ""
        '
        'cboWhere22
        '
        Me.cboWhere22.Text = ""
        '
        'cboWhere31
        '
        Me.cboWhere31.Text = ""
        '
        'cboWhere32
        '
        Me.cboWhere32.Text = ""
        '
        'cboWhere42
        '
        Me.cboWhere42.Text = ""
        '
        'cboWhere41
        '
        Me.cboWhere41.Text = ""
        '
        'cboWhere52
        '
        Me.cboWhere52.Text = ""
        '
        'cboWhere51
        '
        Me.cboWhere51.Text = ""
        '
        'FrmDelvDataOutput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(422, 443)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDelvDataOutput"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grp.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grpWhere.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

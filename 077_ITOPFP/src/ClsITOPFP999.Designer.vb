Partial Class ClsITOPFP999
    Inherits System.Windows.Forms.Form

    ' フォームが dispose をオーバーライドしてコンポーネントのリストをクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 48)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "この機能は提供されていません"
        '
        'ClsITOPFP999
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(392, 93)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPFP999"
        Me.Text = "オプション機能ITOPFP"
        Me.ResumeLayout(False)

    End Sub

End Class

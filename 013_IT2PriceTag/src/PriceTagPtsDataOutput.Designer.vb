Option Strict On
Option Explicit On
Partial Class PriceTagPtsDataOutput
    Inherits PrivoLia.FrmV7OutputBase

    'デザイナーのコンポーネント（基底の components は Private）
    Private components As System.ComponentModel.IContainer

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceTagPtsDataOutput))
        Me.Panel1.SuspendLayout()
        Me.grp.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Size = New System.Drawing.Size(448, 320)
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
        Me.ToolBar1.Size = New System.Drawing.Size(60, 55)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(272, 264)
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(384, 232)
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(16, 216)
        '
        'txtOutPath
        '
        Me.txtOutPath.Location = New System.Drawing.Point(32, 232)
        '
        'grpWhere
        '
        Me.grpWhere.Location = New System.Drawing.Point(24, 16)
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'PriceTagPtsDataOutput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(422, 364)
        Me.Name = "PriceTagPtsDataOutput"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grp.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grpWhere.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

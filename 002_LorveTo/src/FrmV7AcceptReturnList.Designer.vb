<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmV7AcceptReturnList
    Inherits GarleDex.frmBaseListMR

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7AcceptReturnList))
		CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ctlGamen.SuspendLayout()
		Me.GrpWhereAdd.SuspendLayout()
		Me.grpList.SuspendLayout()
		Me.GrpWhereDate.SuspendLayout()
		Me.SuspendLayout()
		'
		'ctlImageList
		'
		Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlImageList.Images.SetKeyName(0, "")
		Me.ctlImageList.Images.SetKeyName(1, "")
		'
		'ctlToolBer_Exit
		'
		Me.ctlToolBer_Exit.Size = New System.Drawing.Size(65, 55)
		'
		'oemImageList
		'
		Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.oemImageList.Images.SetKeyName(0, "")
		'
		'FrmV7AcceptReturnList
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(1006, 612)
		Me.Name = "FrmV7AcceptReturnList"
		Me.Text = "FrmV7AcceptReturnList"
		CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ctlGamen.ResumeLayout(False)
		Me.GrpWhereAdd.ResumeLayout(False)
		Me.grpList.ResumeLayout(False)
		Me.GrpWhereDate.ResumeLayout(False)
		Me.GrpWhereDate.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class

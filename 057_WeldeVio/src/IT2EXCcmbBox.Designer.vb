Partial Class IT2EXCcmbBox
	Inherits System.Windows.Forms.ComboBox

	'---------------------------------------------------------------------------------
	' メソッド名	：Dispose
	' 機能　　　	：オブジェクトをクリアします
	' 返り値　　	：なし
	' 機能説明　	：なし
	' 備考　　　　：なし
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

	' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	' Windows フォーム デザイナを使用して変更できます。  
	' コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container

	End Sub

End Class

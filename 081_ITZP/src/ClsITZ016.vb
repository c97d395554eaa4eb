''' <summary>
''' Empty dialog form that only opens itself centred on the screen.
''' </summary>
Public Class ClsITZ016

   Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

   Public Sub New()
      MyBase.New()

      'この呼び出しは、Windows フォーム デザイナーで必要です。
      InitializeComponent()

      'InitializeComponent() 呼び出しの後で初期化を追加します。
      '画面サイズの自動調整
      Me.StartPosition = FormStartPosition.CenterScreen

   End Sub

#End Region

End Class

''' <summary>
''' Form holding only a label saying the feature is not provided.
''' </summary>
Public Class ClsITOPFP999

    Public Sub New()
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() の呼び出しの後で初期化を追加します。

    End Sub

End Class

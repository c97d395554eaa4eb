Public Class mrTmpl_List

    ''' <summary>
    ''' Cell fields stay Nothing until InitializeComponent runs, so add setup after it.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、コンポーネント デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

End Class

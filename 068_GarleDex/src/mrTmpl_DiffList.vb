Imports GrapeCity.Win.MultiRow


''' <summary>
''' IT2用MultiRowマルチテンプレートスーパークラス(リスト：差分表示対応版)
''' </summary>
''' <remarks>
''' リスト表示用スーパークラス
''' </remarks>
Public Class mrTmpl_DiffList

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

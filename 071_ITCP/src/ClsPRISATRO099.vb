' ClsPRISATRO099: ITCP の共通ヘルパー。画面設定の適用 (SetHeaderProp / SetDetailProp) と
' 丸め (Round / RoundUp / RoundDown / IsExistDecimal) は ITAP.ClsITA099 と同じ面なので、それを継承する。
Public Class ClsPRISATRO099
    Inherits ITAP.ClsITA099

    Private ITZ99Z As ITZP.ClsITZ99Z

    Public Sub New()
        MyBase.New()
    End Sub

    ' スケジューラ (029 / 051) は共通情報を渡して作る
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        MyBase.New()
        ITZ99Z = paraITZ99Z
    End Sub

End Class

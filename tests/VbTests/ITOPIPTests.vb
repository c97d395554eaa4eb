Imports System.IO
Imports Xunit

' 079 ITOPIP: メニュー ClsITOPIP000 から各画面 (011 ASN データ作成 / 021 出荷報告送信 / 031 送信プルーフリスト /
' 041 納品明細・個口リスト / 051 請求区分別内訳票 / 061 外部データ連携) が開く。
' 011 は Mono ではデザイナの ScrollBar.Minimum 設定で ValueChanged が起き、明細の準備前に表示が走って開けない。
' 051 は Mono では書式 Custom (CustomFormat 無し) の DateTimePicker に Text を入れると FormatException で開けない (README)。
Public Class ITOPIPTests

    ' 画面の設定 (業務 ITOPIP と各機能): 行一つだけの最小のもの
    Friend Shared Function MakeApp(ByVal sql As String) As String
        Dim root As String = ITOPTestApp.MakeApp(sql)
        For Each c As String In "ITOPIP ITOPIP01 ITOPIP02 ITOPIP03 ITOPIP041 ITOPIP05 ITOPIP061".Split(" "c)
            File.WriteAllText(Path.Combine(root, "conf", "C1", c & ".xml"), "<" & c & "Configuration>" & ITOPTestApp.Row("OPTION", "", "", "") & "</" & c & "Configuration>")
        Next
        Return root
    End Function

    Private Shared Sub JobMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using m As New ITOPIP.ClsITOPIP000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button2", "Button6", "Button7", "Button10"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreen()
        Assert.Equal("ClsITOPIP021,CLSITOPIP031,CLSITOPIP041,ClsITOPIP061",
                     ITOPTestApp.RunInApp(MakeApp(""), AddressOf JobMenu))
    End Sub

End Class

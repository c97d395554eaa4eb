Imports System.IO
Imports Xunit

' 077 ITOPFP: 起動クラス ClsITOPFP099 が画面 0 で拡張メニュー ClsITOPF000 を開き、メニューから各画面
' (021 EDI外請求データ作成 / 031 請求データ送信 / 041 請求リスト / 051 請求データ出力 / 111 支払データ受信 / 121 支払データ照会 /
' 141 支払リスト / 151 支払データ出力) が開く。ほかの番号は「提供されていません」。
' 021 / 121 は Mono ではデザイナの ScrollBar.Minimum 設定で ValueChanged が起き、明細の準備前に処理が走って開けない (README)。
Public Class ITOPFPTests

    ' 画面の設定 (業務 ITOPF と各機能): 行一つだけの最小のもの
    Friend Shared Function MakeApp(ByVal sql As String) As String
        Dim root As String = ITOPTestApp.MakeApp(sql)
        For Each c As String In "ITOPF ITOPF02 ITOPF021 ITOPF03 ITOPF04 ITOPF05 ITOPF11 ITOPF121 ITOPF14 ITOPF15".Split(" "c)
            File.WriteAllText(Path.Combine(root, "conf", "C1", c & ".xml"), "<" & c & "Configuration>" & ITOPTestApp.Row("OPTION", "", "", "") & "</" & c & "Configuration>")
        Next
        Return root
    End Function

    Private Shared Sub JobLauncherAndMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim launcher As New ITOPFP.ClsITOPFP099(s, ito)
                               launcher.MyClsFormShow(0)
                               launcher.MyClsFormShow(999)
                               tmr.Stop()
                               Using m As New ITOPFP.ClsITOPF000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button2", "Button3", "Button4", "Button5", "Button7", "Button8"}, seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub LauncherOpensMenuAndMenuOpensEachScreen()
        Assert.Equal("ClsITOPF000,ClsITOPFP999,ClsITOPF031,ClsITOPF041,ClsITOPF051,ClsITOPF111,ClsITOPF141,ClsITOPF151",
                     ITOPTestApp.RunInApp(MakeApp(""), AddressOf JobLauncherAndMenu))
    End Sub

End Class

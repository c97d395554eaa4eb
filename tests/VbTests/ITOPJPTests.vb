Imports Xunit

' 015 ITOPJP: 起動クラス ClsITOPJP099 が画面 0 でメニュー ClsITOPJP000 を開き、メニューから各画面
' (021 請求データ作成 / 031 請求リスト / 041 送信 / 051 出力 / 061 確定) が開く。ほかの番号は「提供されていません」。
' 011 (伝票修正) は Mono ではデザイナの ScrollBar.Minimum 設定で ValueChanged が起き、明細の準備前に検査が走って開けない (README)。
Public Class ITOPJPTests

    Private Shared Sub JobLauncherAndMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim launcher As New ITOPJP.ClsITOPJP099(s, ito)
                               launcher.MyClsFormShow(0)
                               launcher.MyClsFormShow(5)
                               tmr.Stop()
                               Using m As New ITOPJP.ClsITOPJP000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button2", "Button3", "Button4", "Button5", "Button6"}, seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub LauncherOpensMenuAndMenuOpensEachScreen()
        Assert.Equal("ClsITOPJP000,ClsITOPJP999,ClsITOPJP021,ClsITOPJP031,ClsITOPJP041,ClsITOPJP051,ClsITOPJP061",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobLauncherAndMenu))
    End Sub

End Class

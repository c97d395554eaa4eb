Imports Xunit

' 018/076 ITOPDP: メニュー ClsITOPD000 から各画面 (011 出荷確定 / 021 出荷報告送信 / 051 データ作成 / 031 プルーフ / 041 納品リスト / 061 送り状) が開く
Public Class ITOPDPTests

    Private Shared Sub JobMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using m As New ITOPDP.ClsITOPD000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button1", "Button2", "Button3", "Button6", "Button7", "Button8"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreen()
        Assert.Equal("ClsITOPD011,ClsITOPD021,ClsITOPD051,ClsITOPD031,ClsITOPD041,ClsITOPD061",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMenu))
    End Sub

End Class

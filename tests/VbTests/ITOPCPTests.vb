Imports Xunit

' 010 ITOPCP: quateRen のメニューの入口 ClsITOPCP011 (仕入計上受信) と、031 / 041 / 051 の画面が開く
Public Class ITOPCPTests

    Private Shared Sub JobScreens()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               For Each f As Form In New Form() {New ITOPCP.ClsITOPCP011(s, ito), New ITOPCP.ClsITOPCP031(s, ito),
                                                                 New ITOPCP.ClsITOPCP041(s, ito), New ITOPCP.ClsITOPCP051(s, ito)}
                                   f.ShowDialog()
                                   f.Dispose()
                               Next
                               tmr.Stop()
                               Return String.Join(",", seen)
                           End Function)
    End Sub

    <Fact>
    Public Sub EachScreenOpens()
        Assert.Equal("ClsITOPCP011,ClsITOPCP031,ClsITOPCP041,ClsITOPCP051",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobScreens))
    End Sub

End Class

''' <summary>
''' ドライブ変更: ドライブ文字のないルート (Mono の "/") では変更しない
''' </summary>
Partial Class clsTar
    Private Shared Sub ChDrive(ByVal Drive As String)
        If Drive Is Nothing OrElse Drive.Length < 2 OrElse Drive.Chars(1) <> ":"c Then Exit Sub
        Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub
End Class

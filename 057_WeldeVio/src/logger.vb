Imports System.IO

Public Class Logger

    '父フォルダが存在しない場合は、ログファイルのフォルダも作成する
    Public Overloads Shared Sub OutputLogFile(ByVal strFilePath As String, ByVal strMsg As String)
        ' A bare file name gives an empty folder part, and no folder is created for it.
        Dim strDirPath As String = Path.GetDirectoryName(strFilePath)
        If Not String.IsNullOrEmpty(strDirPath) AndAlso Not System.IO.Directory.Exists(strDirPath) Then
            'フォルダの作成
            System.IO.Directory.CreateDirectory(strDirPath)
        End If

        OutputLog2(strFilePath, strMsg)

    End Sub
    Public Overloads Shared Sub OutputLog(ByVal strFilePath As String, ByVal strMsg As String)
        Dim sw As StreamWriter = Nothing
        Try
            '存在する場合は追加書き込み、存在しなければ新規作成する。
            sw = New StreamWriter(strFilePath, True)

            '指定されたパスに、改行付きでテキストを書き込む
            sw.WriteLine(strMsg)

            '閉じる
            sw.Close()
        Catch ex As Exception

            If sw IsNot Nothing Then
                sw.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each call appends two lines, a "Time yyyy/MM/dd HH:mm:ss" stamp and then the message.
    ''' Any failure is swallowed, so logging never throws to the caller.
    ''' </summary>
    Public Overloads Shared Sub OutputLog2(ByVal strFilePath As String, ByVal strMsg As String)
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim strData As String

        Try
            '存在する場合は追加書き込み、存在しなければ新規作成する。
            fs = System.IO.File.Open(strFilePath, FileMode.Append, FileAccess.Write, FileShare.Read)
            ' FileShare.Read lets others read the log while it is being written.
            sw = New StreamWriter(fs)

            'ファイルに書き込む文字列(たとえば)
            strData = "Time " & Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
            '指定されたパスに、改行付きでテキストを書き込む
            sw.WriteLine(strData)
            sw.WriteLine(strMsg)

            '閉じる
            sw.Close()
            fs.Close()
        Catch ex As Exception
            If sw IsNot Nothing Then
                sw.Dispose()
            End If
            If fs IsNot Nothing Then
                fs.Dispose()
            End If
        End Try
    End Sub

End Class

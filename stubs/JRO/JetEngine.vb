' Stand-in for the COM library JRO (Jet Replication Objects): JetEngine.CompactDatabase, the member that
' 081_ITZP ClsITZ09D.CompactMDB calls (also 039). The .mdb here is the SQLite file of the OleDb
' stand-in (stubs/OleDb), so compacting writes a compacted copy with SQLite's VACUUM INTO.
Imports System.IO
Imports System.Text.RegularExpressions

Public Interface JetEngine
    Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
End Interface

<System.Runtime.InteropServices.ProgId("JRO.JetEngine")>
Public Class JetEngineClass
    Implements JetEngine

    ' 接続文字列の Data Source を取り出す
    Private Shared Function DataSource(ByVal strConn As String) As String
        Dim m As Match = Regex.Match(strConn, "Data Source\s*=\s*(""[^""]*""|[^;]*)", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New ArgumentException("Data Source がありません: " & strConn)
        Return m.Groups(1).Value.Trim().Trim(""""c)
    End Function

    Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String) Implements JetEngine.CompactDatabase
        Dim strSrc As String = DataSource(SourceConnection)
        Dim strDst As String = DataSource(Destconnection)
        If Not File.Exists(strSrc) Then Throw New FileNotFoundException("データベースがありません", strSrc)
        ' Jet と同じく、出力先が既にあれば失敗する
        If File.Exists(strDst) Then Throw New IOException("出力先のデータベースが既にあります: " & strDst)
        ' 元の DB から詰めた写しを作る(WAL の内容も入る)
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strSrc)
            con.Open()
            Using cmd = con.CreateCommand()
                cmd.CommandText = "VACUUM INTO @dst"
                cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter("@dst", strDst))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class

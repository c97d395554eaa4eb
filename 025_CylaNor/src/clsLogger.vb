''' <summary>
''' CylaNor のログ出力。ログ定義ファイル（既定: アセンブリのフォルダの CylaNorLog.xml）
''' &lt;LOG&gt;&lt;LOG_LEVEL&gt;n&lt;/LOG_LEVEL&gt;&lt;OUT_FILE&gt;path&lt;/OUT_FILE&gt;&lt;/LOG&gt; が無ければ何も書かない。
''' LOG_LEVEL 16 は通信ツールのトレース、32 はパラメタの出力も行う。
''' </summary>
Public Class clsLogger

    ''' <summary>
    ''' These are the level values compared in out. A message at level n is written only when
    ''' SYS_LOG_REVEL is at least n, so PROCEDURE (1) is written from level 1 up and DEBUG (2) from
    ''' level 2 up.
    ''' </summary>
    Public Const PROCEDURE As Integer = 1
    Public Const DEBUG As Integer = 2
    Private Const DEFAULT_DEF As String = "CylaNorLog.xml"

    ''' <summary>
    ''' This stays 0 when the definition file is missing or unreadable, so out then drops every call
    ''' with a level above 0.
    ''' </summary>
    Public SYS_LOG_REVEL As Integer = 0
    Private outFile As String = ""

    Public Sub New()
        Me.New(IO.Path.Combine(getMyPath(), DEFAULT_DEF))
    End Sub

    Public Sub New(ByVal logDefFile As String)
        Try
            If Not IO.File.Exists(logDefFile) Then Exit Sub
            Dim ds As New DataSet
            ds.ReadXml(logDefFile)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            SYS_LOG_REVEL = CInt(row("LOG_LEVEL"))
            ' OUT_FILE is resolved against the definition file's folder; an absolute OUT_FILE is
            ' returned unchanged by Path.Combine.
            outFile = IO.Path.Combine(IO.Path.GetDirectoryName(logDefFile), CStr(row("OUT_FILE")))
        Catch ex As Exception
            SYS_LOG_REVEL = 0
        End Try
    End Sub

    ''' <summary>レベルがログ定義以下なら一行書く</summary>
    Public Sub out(ByVal level As Integer, ByVal msg As String)
        ' Example: with SYS_LOG_REVEL 2, out(1, ...) and out(2, ...) are written, but out(16, ...)
        ' is not.
        If SYS_LOG_REVEL < level OrElse outFile = "" Then Exit Sub
        Try
            ' Each call opens the file, appends one tab-separated line (time, level, message) in
            ' Shift_JIS and closes it again. Any error is swallowed so logging does not interrupt
            ' the caller.
            IO.File.AppendAllText(outFile, Format(Now, "yyyy/MM/dd HH:mm:ss") & vbTab & level & vbTab & msg & vbCrLf, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>このアセンブリのフォルダ</summary>
    Public Shared Function getMyPath() As String
        Return IO.Path.GetDirectoryName(GetType(clsLogger).Assembly.Location)
    End Function

End Class

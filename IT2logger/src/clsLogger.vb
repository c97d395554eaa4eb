' Writes one tab-separated line per call and rereads the settings file next to the assembly each
' time, so creating or deleting it changes logging on the very next call. A message is kept only
' when its level is at least the configured one. Lines are appended under a process-wide lock to
' OUT_FILE with .log added, in Shift_JIS.
Imports System.IO
Imports System.Text

'ログ出力クラス
'  bin2\IT2log.xml (LOG / DEFAULT / LOG_LEVEL, OUT_FILE) があるときだけ出力する。
'  サポートツールがこのファイルを作成・削除してログ取得の開始・終了を切り替える。
Public Class clsLogger

    Private Const LOG_XML As String = "IT2log.xml"

    ''' <summary>
    ''' Shared by all instances, so lines from different threads do not interleave; other processes
    ''' are not covered.
    ''' </summary>
    Private Shared ReadOnly LockObj As New Object

    Private ReadOnly strClassId As String

    Public Sub New()
        Me.New("")
    End Sub

    Public Sub New(ByVal classId As String)
        strClassId = classId
    End Sub

    Public Sub DEBUG(ByVal msg As String)
        OutLog(1, "DEBUG", msg)
    End Sub

    Public Sub INFO(ByVal msg As String)
        OutLog(2, "INFO", msg)
    End Sub

    Public Sub ERR(ByVal msg As String)
        OutLog(3, "ERR", msg)
    End Sub

    '画面から共有で呼ぶ形 (clsLogger.NET_INFO / NET_ERROR)
    Public Shared Sub NET_INFO(ByVal msg As String)
        Call New clsLogger().INFO(msg)
    End Sub

    Public Shared Sub NET_ERROR(ByVal msg As String)
        Call New clsLogger().ERR(msg)
    End Sub

    '出力レベル(1:debug 2:info 3:err)と出力先を設定ファイルから読む。設定ファイルが無ければ出力しない
    Private Shared Function ReadSetting(ByRef outFile As String) As Integer
        Dim xmlPath As String = Path.Combine(Path.GetDirectoryName(GetType(clsLogger).Assembly.Location), LOG_XML)
        If Not File.Exists(xmlPath) Then Return 0
        Dim ds As New DataSet
        ds.ReadXml(xmlPath)
        If ds.Tables("DEFAULT") Is Nothing OrElse ds.Tables("DEFAULT").Rows.Count = 0 Then Return 0
        Dim dr As DataRow = ds.Tables("DEFAULT").Rows(0)
        outFile = dr("OUT_FILE").ToString
        ' For example, " Info " becomes info and gives 2; an unknown text gives 0 and turns
        ' logging off.
        Select Case dr("LOG_LEVEL").ToString.Trim.ToLower
            Case "debug" : Return 1
            Case "info" : Return 2
            Case "err", "error" : Return 3
            Case Else : Return 0
        End Select
    End Function

    Private Sub OutLog(ByVal level As Integer, ByVal levelName As String, ByVal msg As String)
        Try
            Dim outFile As String = ""
            Dim setLevel As Integer = ReadSetting(outFile)
            ' With level info (2), DEBUG (1) is dropped while INFO and ERR are written.
            If setLevel = 0 OrElse level < setLevel OrElse outFile = "" Then Exit Sub
            Dim line As String = Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & vbTab & levelName & vbTab & strClassId & vbTab & msg
            SyncLock LockObj
                File.AppendAllText(outFile & ".log", line & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
            End SyncLock
        Catch ex As Exception
            'ログ出力の失敗で業務処理は止めない
        End Try
    End Sub

End Class

' Supplies the file operations that Main drives, all rooted at one work folder derived once in the
' constructor from the assembly location. Input files are copied into its data subfolder under
' timestamped names. Each outcome is appended as one row to an XML result file that is read and
' rewritten whole, and an end flag file marks completion. The next command can be launched and
' awaited, and errors other than logging failures are rethrown to Main.
Option Explicit On 
Imports System.IO
Imports Microsoft.Win32
Imports System.Reflection

Public Class clsPrivanoCommProc

    ' ログレベル
    Public LOG_LEVEL As Integer = LOG_NORMAL
    ''' <summary>
    ''' LOG_ERR shares the value 1 with LOG_DEBUG, so error messages are written to the log file
    ''' while LOG_NORMAL ones are dropped.
    ''' </summary>
    Public Const LOG_NORMAL As Integer = 0
    Public Const LOG_DEBUG As Integer = 1
    Public Const LOG_ERR As Integer = 1

    ' 戻り値
    Public END_VALUES As Integer = 0

    ' Error Code
    Public Const ERR_NO_PARAM As Integer = 9001
    Public Const ERR_EXCEPTION As Integer = 9999

    ' ファイル名
    Public Const RESULT_FILE_NAME As String = "PRIVANO_RESULT.xml"

    ' 定数
    Public Const DS_NAME As String = "PRIVANO_RESULT"
    Public Const TABLE_NAME As String = "RESULT"

    ' レジストリ設定
    ' iTERANレジストリキー
    Private Const c_REGISTRY_KEY As String = "SOFTWARE\EVRIFEN\quateRen"
    ' ACAT本体パス
    Private Const c_INSTALL_DIR As String = "INSTALL_DIR"
    ' 処理終了を通知するファイル名
    Private Const c_PRIVANO_END_FILE As String = "PRIVANO_PROC"

    ''' <summary>
    ''' Shared by every file operation; it is set only in New.
    ''' </summary>
    Private WorkDir As String

#Region "New & Dispose"

    Public Sub New()
        ' getMyPath gives the folder of the assembly, so an executable in C:\app\bin gets
        ' C:\app\bin\..\wk\; Path.Combine does not normalize the dots.
        WorkDir = Path.Combine(getMyPath(), "..\wk\")
    End Sub

#End Region

#Region " Method"

    ''' <summary>
    ''' 次のコマンドを実行する
    ''' </summary>
    ''' <param name="strNextCommand">実行するコマンド</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NextRecv(ByVal strNextCommand As String) As Boolean

        Try
            ' With Wait set, Shell blocks until the hidden program ends and then returns 0; Main
            ' ignores the Boolean result.
            If Shell(strNextCommand, AppWinStyle.Hide, True) = 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' ACMS終了フラグの作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MakePrivanoEndFile()

        Try
            ' CreateText overwrites any earlier flag; the file's presence, holding END, marks that
            ' processing is over.
            Dim sw As StreamWriter = File.CreateText(Path.Combine(WorkDir, c_PRIVANO_END_FILE))
            sw.Write("END")
            sw.Close()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' PRIVANO コマンドメッセージの作成
    ''' </summary>
    ''' <param name="strResult">処理結果</param>
    ''' <param name="strResultCode">処理結果コード</param>
    ''' <param name="strDataKind">処理次別</param>
    ''' <param name="strFilePath">処理後の取り込み時ファイルパス</param>
    ''' <remarks></remarks>
    Public Sub MakeResultFile(ByVal strResult As String, ByVal strResultCode As String, _
                           ByVal strDataKind As String, ByVal strFilePath As String, _
                           ByVal strOutFilePath As String)

        Try
            Dim dsResult As New DataSet
            Dim dtResult As New DataTable
            Dim drResultRow As DataRow
            dsResult.DataSetName = DS_NAME
            dtResult.TableName = TABLE_NAME
            Dim filePath As String = Path.Combine(WorkDir, RESULT_FILE_NAME)

            ' An existing file is loaded with its own schema and table, so dtResult is used only
            ' when the file is first created; each call adds one row and rewrites the whole file.
            If File.Exists(filePath) Then
                dsResult.ReadXml(filePath)
            Else
                ' 結果ファイル新規作成時はスキーマを追加する
                dtResult.Columns.Add("PROC_DATE")
                dtResult.Columns.Add("PROC_RESULT")
                dtResult.Columns.Add("PROC_CODE")
                dtResult.Columns.Add("DATA_ID")
                dtResult.Columns.Add("DATA_FILE_PATH")
                dtResult.Columns.Add("PRIVANO_FILE_PATH")

                dsResult.Tables.Add(dtResult)
            End If

            drResultRow = dsResult.Tables(0).NewRow
            ' HH is the 24-hour clock.
            drResultRow("PROC_DATE") = Format(Now, "yyyyMMddHHmmss")
            drResultRow("PROC_RESULT") = strResult
            drResultRow("PROC_CODE") = strResultCode
            drResultRow("DATA_ID") = strDataKind
            ' ファイルが存在しない場合は、フルパスの代わりとしてパス名にダミー文字を付与する
            If File.Exists(strFilePath) Then
                drResultRow("DATA_FILE_PATH") = Path.GetFullPath(strFilePath)
            Else
                drResultRow("DATA_FILE_PATH") = strFilePath & "Dummy"
            End If
            If File.Exists(strOutFilePath) Then
                drResultRow("PRIVANO_FILE_PATH") = Path.GetFullPath(strOutFilePath)
            Else
                drResultRow("PRIVANO_FILE_PATH") = strOutFilePath & "Dummy"
            End If

            dsResult.Tables(0).Rows.Add(drResultRow)
            dsResult.AcceptChanges() ' M1.00

            dsResult.WriteXml(filePath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' データ移動処理
    ''' </summary>
    ''' <param name="strDataKind">データ種別</param>
    ''' <param name="strFilePath">ファイルパス</param>
    ''' <returns>コピー先のフルパス</returns>
    ''' <remarks></remarks>
    Public Function procDataMove(ByVal strDataKind As String, ByVal strFilePath As String) As String
        Try
            ' A missing source returns the code 9003 instead of a path; Main recognizes it by its
            ' leading 9.
            If Not File.Exists(strFilePath) Then
                Return "9003"
            End If

            ' The name is the data kind plus full date and 24-hour time. Two copies of one
            ' kind within a second get the same name, and File.Copy without overwrite then throws.
            ' WorkDir\data (the receive folder of the other protocols and of the import) must already exist.
            Dim strDataFileName As String = strDataKind & Format(Now, "yyyyMMddHHmmss")
            ' Kind ABC yields WorkDir\data\ABC followed by 14 timestamp digits, with no extension.
            Dim strCopyFilePath As String = Path.Combine(Path.Combine(WorkDir, "data"), strDataFileName)

            ' The source file is left in place; only a copy is made.
            File.Copy(strFilePath, strCopyFilePath)

            Return strCopyFilePath
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' ログを出力する。
    ''' </summary>
    ''' <param name="intLevel">ログレベル</param>
    ''' <param name="strMsg">表示するメッセージなど</param>
    ''' <remarks></remarks>
    Public Sub log(ByVal intLevel As Integer, ByVal strMsg As String)
        ' Any failure while writing is swallowed, so logging can never abort the run.
        Try
            ' Only level 1 writes: the message is appended as one Shift-JIS line to
            ' BrariTraComm.log in WorkDir, and the file is opened and closed on each call.
            Select Case intLevel
                Case LOG_NORMAL
                    ' ログレベルLOG_NORMAL
                Case LOG_DEBUG
                    ' ログレベルLOG_DEBUG
                    Dim sWriter As New StreamWriter(Path.Combine(WorkDir, "BrariTraComm.log"), True, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    sWriter.WriteLine(strMsg)
                    sWriter.Close()
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Function getMyPath() As String
        Return Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
    End Function

#End Region

End Class

' Keeps a per-user log of sent files in an XML file under info.DIR_CHAIN_XML. All four methods
' share the dsXML DataSet. initSetXML loads the file, or builds an empty five-column table.
' saveNewData appends a row for info.USER_CODE and rewrites the whole file. getUserDataDataTable
' filters the loaded rows in memory. deleteHistory drops old rows and rewrites the file. Each
' method wraps any failure in a new Exception whose text is a fixed Japanese label plus the
' original message.
Option Explicit On

Imports IT2ShareInfo
Imports System.IO

''' <summary>
''' PSTN 送信履歴の管理 (DIR_CHAIN_XML\SendFileHistory.xml)。
''' FrmV7PSTNSendData が送信ごとに一行を登録し、利用者ごとの一覧を表示する。
''' initSetXML を先に呼ぶこと。
''' </summary>
Public Class clsSendFileHistoryCtrl

    ''' <summary>
    ''' Supplies both the folder for the history file and the USER_CODE that every row is stamped
    ''' and filtered with.
    ''' </summary>
    Private info As clsShareInfo
    Private SET_FILE_PATH As String = String.Empty
    ''' <summary>
    ''' Starts with no tables, so Tables(TABLE_NAME) is Nothing until initSetXML has run; the other
    ''' methods then fail and throw their wrapped exception.
    ''' </summary>
    Private dsXML As New System.Data.DataSet

    Private Const SET_FILE_NAME As String = "SendFileHistory.xml"
    Private Const DS_NAME As String = "SendFileHistory"
    Private Const TABLE_NAME As String = "SEND_FILE_HISTORY"

    Private Const COL_USER_CODE As String = "USER_CODE"
    Private Const COL_SEND_TIME As String = "SEND_TIME"
    Private Const COL_DATA_NAME As String = "DATA_NAME"
    Private Const COL_FILE_PATH As String = "FILE_PATH"
    Private Const COL_FILE_SIZE As String = "FILE_SIZE"

    '履歴の保持月数 (データ整理の履歴保持と同じ 3 ヶ月)
    Private Const KEEP_MONTHS As Integer = 3

    Public Sub New(ByVal paraInfo As clsShareInfo)
        info = paraInfo
        ' The path is fixed here; later changes to info.DIR_CHAIN_XML are not picked up.
        SET_FILE_PATH = Path.Combine(info.DIR_CHAIN_XML, SET_FILE_NAME)
    End Sub

    '----------------------------------------------------------------------
    '　機能：履歴ファイル読込 (無いときは空の表を作る)
    '----------------------------------------------------------------------
    Public Function initSetXML() As Boolean
        Try
            dsXML = New System.Data.DataSet
            If File.Exists(SET_FILE_PATH) Then
                ' ReadSchema applies the inline schema that the WriteXml calls write, so SEND_TIME
                ' comes back as DateTime and FILE_SIZE as Long.
                dsXML.ReadXml(SET_FILE_PATH, XmlReadMode.ReadSchema)
            End If
            ' Covers both a missing file and a file without this table; the whole DataSet is
            ' replaced, so any other tables just read are discarded.
            If Not dsXML.Tables.Contains(TABLE_NAME) Then
                dsXML = New System.Data.DataSet
                dsXML.DataSetName = DS_NAME
                With dsXML.Tables.Add(TABLE_NAME)
                    .Columns.Add(COL_USER_CODE, GetType(String))
                    .Columns.Add(COL_SEND_TIME, GetType(DateTime))
                    .Columns.Add(COL_DATA_NAME, GetType(String))
                    .Columns.Add(COL_FILE_PATH, GetType(String))
                    .Columns.Add(COL_FILE_SIZE, GetType(Long))
                End With
            End If
            Return True
        Catch ex As Exception
            Throw New Exception("送信履歴ファイル読込例外エラー" + vbCrLf + ex.Message)
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：利用者の送信履歴 (新しい順)
    '----------------------------------------------------------------------
    Public Function getUserDataDataTable() As DataRow()
        Try
            ' Keeps only the current user's rows, newest first: rows sent at 10:00 and 09:00 come
            ' back in that order. No match gives an empty array.
            Return (From r As DataRow In dsXML.Tables(TABLE_NAME).Rows
                    Where CStr(r(COL_USER_CODE)) = info.USER_CODE
                    Order By CDate(r(COL_SEND_TIME)) Descending).ToArray()
        Catch ex As Exception
            Throw New Exception("送信履歴一覧データ取得エラー" + vbCrLf + ex.Message)
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：送信履歴の登録 (ファイルへ保存)
    '----------------------------------------------------------------------
    Public Sub saveNewData(ByVal sendTime As DateTime, ByVal dataName As String, ByVal filePath As String, ByVal fileSize As Long)
        Try
            Dim row As DataRow = dsXML.Tables(TABLE_NAME).NewRow
            row(COL_USER_CODE) = info.USER_CODE
            row(COL_SEND_TIME) = sendTime
            row(COL_DATA_NAME) = dataName
            row(COL_FILE_PATH) = filePath
            row(COL_FILE_SIZE) = fileSize
            dsXML.Tables(TABLE_NAME).Rows.Add(row)
            ' Writing the schema lets the next initSetXML restore the column types rather than
            ' reading everything as text.
            dsXML.WriteXml(SET_FILE_PATH, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw New Exception("送信履歴登録エラー" + vbCrLf + ex.Message)
        End Try
    End Sub

    '----------------------------------------------------------------------
    '　機能：保持月数を過ぎた履歴の削除 (画面終了時)
    '----------------------------------------------------------------------
    Public Sub deleteHistory()
        Try
            ' The cutoff is the current time three months back; AddMonths clamps the day to the
            ' target month's length.
            Dim limit As DateTime = DateTime.Now.AddMonths(-KEEP_MONTHS)
            Dim tbl As DataTable = dsXML.Tables(TABLE_NAME)
            ' Rows are collected into a list first, because removing rows while enumerating
            ' tbl.Rows would invalidate the enumeration. A row exactly at the limit is kept, since
            ' the test is strictly less-than.
            Dim oldRows = (From r As DataRow In tbl.Rows Where CDate(r(COL_SEND_TIME)) < limit).ToList()
            ' When nothing is old, the file is not rewritten.
            If oldRows.Count = 0 Then Exit Sub
            For Each r As DataRow In oldRows
                tbl.Rows.Remove(r)
            Next
            dsXML.WriteXml(SET_FILE_PATH, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            Throw New Exception("送信履歴削除エラー" + vbCrLf + ex.Message)
        End Try
    End Sub

End Class

''' <summary>
''' スケジュール設定XML（SCHEDULE_SET.xml）。DEFINE / SCHEDULE の形は clsScheduleJobqXml と同じ
''' （JOB_STATUS・開始終了時刻なし）。
''' </summary>
Public Class clsScheduleSetXml

    ''' <summary>
    ''' These names must match the XML root and row elements so that ReadXml fills the predefined
    ''' table.
    ''' </summary>
    Private Const c_DEFINE = "DEFINE"
    Private Const c_SCHEDULE = "SCHEDULE"
    ''' <summary>
    ''' The order matters: setNewData puts values(i) into column i. Columns.Add with a name only
    ''' creates String columns, so every field, including the hour and minute, is text.
    ''' </summary>
    Private Shared ReadOnly c_COLUMNS() As String = {"CHAIN_CODE", "CHAIN_NAME", "USER_CODE", "USER_NAME", _
        "JOB_TIME_H", "JOB_TIME_M", "JOB_ID", "JOB_NAME", "JOB_PRINT", "JOB_FILE_OUT_PATH", "JOB_FILE_TYPE"}

    Private Xmlds As DataSet
    Private strFilePath As String
    ''' <summary>
    ''' Set by initScheduleSetXml and getRow on an exception; a later success does not clear it.
    ''' </summary>
    Public ERR_MSG As String

    Public Sub New(ByVal paraFilePath As String)
        strFilePath = paraFilePath
    End Sub

    Public ReadOnly Property MyDs() As DataSet
        Get
            Return Xmlds
        End Get
    End Property

    ''' <summary>
    ''' 初期化処理（ファイルがなければFalse）
    ''' </summary>
    Public Function initScheduleSetXml() As Boolean
        ' The table is built before the file check, so MyDs holds an empty SCHEDULE table even
        ' when this returns False, and setNewData can then create the file.
        Xmlds = New DataSet
        Xmlds.DataSetName = c_DEFINE
        Dim tb As New DataTable(c_SCHEDULE)
        For Each c As String In c_COLUMNS
            tb.Columns.Add(c)
        Next
        Xmlds.Tables.Add(tb)
        If Not System.IO.File.Exists(strFilePath) Then
            Return False
        End If
        Try
            Xmlds.ReadXml(strFilePath)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' dateFromより後、dateTo以前（HHmm）に起動時刻があるジョブを取得（clsScheduleJobqXml.getJOBと同じ規則）
    ''' </summary>
    Public Function getJOB(ByRef Dr() As DataRow, ByVal dateFrom As DateTime, ByVal dateTo As DateTime) As Boolean
        ' Works on a copy, so the helper TIME column never reaches Xmlds or the saved file; the
        ' returned rows belong to the copy.
        Dim tempDs As DataSet = Xmlds.Copy
        tempDs.Tables(c_SCHEDULE).Columns.Add("TIME", GetType(String))
        For Each r As DataRow In tempDs.Tables(c_SCHEDULE).Rows
            ' Joins the hour and minute strings, e.g. "09" & "05" gives "0905", so the comparisons
            ' below are string comparisons that rely on two-digit values.
            r("TIME") = r("JOB_TIME_H") & r("JOB_TIME_M")
        Next
        ' The window excludes the start and includes the end: from 09:00 to 09:05 it matches
        ' "0901" through "0905". A range ending after midnight matches nothing, because no string
        ' is both above "2358" and at most "0002".
        Dr = tempDs.Tables(c_SCHEDULE).Select("TIME > '" & Format(dateFrom, "HHmm") & "' and TIME <= '" & Format(dateTo, "HHmm") & "'")
        Return Dr.Length > 0
    End Function

    ''' <summary>
    ''' 他のXMLの行（チェーン・ユーザ・時・分・JOB_ID）に当たる設定行を取得
    ''' </summary>
    Public Function getRow(ByVal keyDr As DataRow, ByRef setDr As DataRow(), Optional ByVal addWhere As String = Nothing) As Boolean
        Try
            ' Key values are inserted as they are; a value containing a single quote makes Select
            ' throw, which lands in the Catch and returns False.
            Dim strWhere As String = "CHAIN_CODE='" & keyDr("CHAIN_CODE") & "' AND USER_CODE='" & keyDr("USER_CODE") & _
                "' AND JOB_TIME_H='" & keyDr("JOB_TIME_H") & "' AND JOB_TIME_M='" & keyDr("JOB_TIME_M") & _
                "' AND JOB_ID='" & keyDr("JOB_ID") & "'"
            ' addWhere is appended as a raw filter expression joined with AND.
            If Not IsNothing(addWhere) Then
                strWhere &= " AND " & addWhere
            End If
            setDr = Xmlds.Tables(c_SCHEDULE).Select(strWhere)
            Return setDr.Length > 0
        Catch ex As Exception
            ERR_MSG = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ジョブを登録してファイルに書く（登録画面）
    ''' </summary>
    Public Function setNewData(ByVal ParamArray values() As String) As Boolean
        ' values needs at least eleven entries in c_COLUMNS order; fewer raise an uncaught
        ' IndexOutOfRangeException, and extra entries are ignored.
        Dim dr As DataRow = Xmlds.Tables(c_SCHEDULE).NewRow
        For i As Integer = 0 To c_COLUMNS.Length - 1
            dr(c_COLUMNS(i)) = values(i)
        Next
        Xmlds.Tables(c_SCHEDULE).Rows.Add(dr)
        ' Rewrites the whole DataSet without schema on every registration.
        Xmlds.WriteXml(strFilePath)
        Return True
    End Function

    Private Function getValue(ByVal dr As DataRow, ByVal name As String) As String
        ' A missing column and DBNull both give String.Empty, so the getters also work on rows
        ' from tables that lack some of these columns.
        If Not dr.Table.Columns.Contains(name) OrElse IsDBNull(dr(name)) Then
            Return String.Empty
        End If
        Return CStr(dr(name))
    End Function

    Public Function getChainCode(ByVal dr As DataRow) As String
        Return getValue(dr, "CHAIN_CODE")
    End Function
    Public Function getChainName(ByVal dr As DataRow) As String
        Return getValue(dr, "CHAIN_NAME")
    End Function
    Public Function getUserCode(ByVal dr As DataRow) As String
        Return getValue(dr, "USER_CODE")
    End Function
    Public Function getUserName(ByVal dr As DataRow) As String
        Return getValue(dr, "USER_NAME")
    End Function
    Public Function getJobTimeH(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_TIME_H")
    End Function
    Public Function getJobTimeM(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_TIME_M")
    End Function
    Public Function getJobID(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_ID")
    End Function
    Public Function getJobName(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_NAME")
    End Function
    Public Function getJobPrint(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_PRINT")
    End Function
    Public Function getJobFileType(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_FILE_TYPE")
    End Function
    Public Function getJobFileOutPath(ByVal dr As DataRow) As String
        Return getValue(dr, "JOB_FILE_OUT_PATH")
    End Function

End Class

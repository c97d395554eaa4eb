''' <summary>
''' Keeps a schedule table in an XML file through a DataSet. initScheduleJobqXml or MyDs must supply
''' Xmlds before any row method runs. Init loads the file, or builds the SCHEDULE columns and writes
''' them when the file is missing or has no tables. setNewData and delValue change rows only in
''' memory, getJOB and getRow query them, and xmlFileMake writes the whole set back to the same
''' path. writeBatch reloads the file; on a start it removes expired rows and today's row for the
''' job and adds rows for today and tomorrow, on an end it adds one row stamped with the current
''' time, and then it saves.
''' </summary>
Public Class clsScheduleJobqXml

#Region "定数"

    ''' <summary>
    ''' Becomes the DataSetName, and so the root element, of a newly built file.
    ''' </summary>
    Private Const c_DEFINE = "DEFINE"

    Private Const c_SCHEDULE = "SCHEDULE"               'SCHEDULEテーブル名

    Private Const c_SCHEDULE_DATE = "SCHEDULE_DATE"     '実行予定日
    Private Const c_CHAIN_CODE = "CHAIN_CODE"           '実行企業
    Private Const c_CHAIN_NAME = "CHAIN_NAME"           '実行企業名
    Private Const c_USER_CODE = "USER_CODE"             '実行者
    Private Const c_USER_NAME = "USER_NAME"             '実行者名
    Private Const c_JOB_TIME_H = "JOB_TIME_H"           '実行予定時
    Private Const c_JOB_TIME_M = "JOB_TIME_M"           '実行予定分
    Private Const c_JOB_ID = "JOB_ID"                   'JOB_ID
    Private Const c_JOB_NAME = "JOB_NAME"               'JOB名称
    Private Const c_JOB_PRINT = "JOB_PRINT"             'プリンタ
    Private Const c_JOB_FILE_TYPE = "JOB_FILE_TYPE"     'ファイル生成タイプ
    Private Const c_JOB_FILE_OUT_PATH = "JOB_FILE_OUT_PATH" 'ファイル出力場所
    Private Const c_JOB_STATUS = "JOB_STATUS"           'JOB状態
    Private Const c_JOB_START_DATE = "JOB_START_DATE"   'JOB開始時刻
    Private Const c_JOB_END_DATE = "JOB_END_DATE"       'JOB終了時刻

    Private Const ExceptionMessage As String = "JOB結果ファイル処理"

#End Region

#Region "変数"
    Private strErrMsg As String                '実行時エラーメッセージ
    Private intErrNo As Integer                'エラーナンバー
    ''' <summary>
    ''' The working set. It is Nothing until initScheduleJobqXml, newScheduleJobqXmlDataset or MyDs
    ''' assigns it, and each of those replaces it wholesale.
    ''' </summary>
    Private Xmlds As DataSet
    ''' <summary>
    ''' Fixed at construction and used for both reading and writing, so xmlFileMake overwrites the
    ''' file that was loaded.
    ''' </summary>
    Private strFilePath As String
    ''' <summary>
    ''' xmlFileMake refuses to write and returns False while this is True.
    ''' </summary>
    Private ReadOnlyFlg As Boolean = False
#End Region

#Region "コンストラクタ"
    Public Sub New(ByVal paraFilePath As String)
        strFilePath = paraFilePath
    End Sub
#End Region

#Region "プロパティ"
    Public Property ERR_MSG() As String
        Get
            Return strErrMsg
        End Get
        Set(ByVal Value As String)
            strErrMsg = Value
        End Set
    End Property

    Public Property ERR_NO() As Integer
        Get
            Return intErrNo
        End Get
        Set(ByVal Value As Integer)
            intErrNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Hands out the working DataSet itself, so any changes a caller makes to it are what
    ''' xmlFileMake later writes.
    ''' </summary>
    Public Property MyDs() As DataSet
        Get
            Return Xmlds
        End Get
        Set(ByVal value As DataSet)
            Xmlds = value
        End Set
    End Property
#End Region

#Region "初期化処理"
    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <returns>True：Sucess  False:error</returns>
    Public Function initScheduleJobqXml() As Boolean
        Try
            ' Reloading discards any rows added in memory since the last xmlFileMake, because a
            ' new DataSet replaces Xmlds.
            If System.IO.File.Exists(strFilePath) Then
                Xmlds = New DataSet
                Xmlds.ReadXml(strFilePath)
                ' A file holding only a root element reads as zero tables, so it is replaced by
                ' the fresh SCHEDULE schema and rewritten. A file that does have tables is kept
                ' with whatever columns it has.
                If Xmlds.Tables.Count = 0 Then
                    newScheduleJobqXmlDataset()
                    Xmlds.WriteXml(strFilePath)
                End If
            Else
                newScheduleJobqXmlDataset()
                Xmlds.WriteXml(strFilePath)
            End If
            Return True
        Catch ex As Exception
            ' Read or write failures, such as malformed XML, come back wrapped with the stack
            ' trace. This method never returns False.
            Throw New Exception("初期化エラー:" & ex.Message + ControlChars.CrLf + ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Xmlファイルを新規作成
    ''' </summary>
    Public Function newScheduleJobqXmlDataset() As Boolean
        Try
            ' Columns are added without a type, so all of them hold strings. Filters such as
            ' SCHEDULE_DATE<= and the TIME range in getJOB therefore compare them as text.
            Dim tb As DataTable = New DataTable

            tb.TableName = c_SCHEDULE

            'SCHEDULEテーブル項目の作成
            tb.Columns.Add(c_SCHEDULE_DATE)     '実行予定日
            tb.Columns.Add(c_CHAIN_CODE)        '実行企業
            tb.Columns.Add(c_CHAIN_NAME)        '実行企業名
            tb.Columns.Add(c_USER_CODE)         '実行者
            tb.Columns.Add(c_USER_NAME)         '実行者名
            tb.Columns.Add(c_JOB_TIME_H)        '実行予定時
            tb.Columns.Add(c_JOB_TIME_M)        '実行予定分
            tb.Columns.Add(c_JOB_ID)            'JOB_ID
            tb.Columns.Add(c_JOB_NAME)          'JOB名称
            tb.Columns.Add(c_JOB_PRINT)         'プリンタ
            tb.Columns.Add(c_JOB_FILE_OUT_PATH) 'ファイル出力場所
            tb.Columns.Add(c_JOB_STATUS)        'JOB状態
            tb.Columns.Add(c_JOB_START_DATE)    'JOB開始時刻
            tb.Columns.Add(c_JOB_END_DATE)      'JOB終了時刻
            tb.Columns.Add(c_JOB_FILE_TYPE)     'ファイル生成タイプ
            ' Replaces Xmlds and drops any rows it held. On a failure before this point, the
            ' earlier set is left untouched and False is returned with ERR_MSG set.
            Xmlds = New DataSet
            Xmlds.DataSetName = c_DEFINE
            Xmlds.Tables.Add(tb)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try
    End Function

#End Region

#Region "書き込み系メソッド"

    ''' <summary>
    ''' データセットに新規行を設定
    ''' </summary>
    ''' <param name="scheduleDate">実行予定日</param>
    ''' <param name="chainCode">実行企業</param>
    ''' <param name="userCode">実行者</param>
    ''' <param name="jobID">JOB_ID</param>
    ''' <param name="jobName">JOB名称</param>
    ''' <param name="jobPrint">プリンタ</param>
    ''' <param name="jobStatus">JOB状態</param>
    ''' <param name="jobStartDate">JOB開始時刻</param>
    ''' <param name="jobEndDate">JOB終了時刻</param>
    ''' <returns>True:Success  False:Error</returns>
    Public Function setNewData(ByVal scheduleDate As String, _
                                ByVal chainCode As String, _
                                ByVal chainName As String, _
                                ByVal userCode As String, _
                                ByVal userName As String, _
                                ByVal jobTimeH As String, _
                                ByVal jobTimeM As String, _
                                ByVal jobID As String, _
                                ByVal jobName As String, _
                                ByVal jobPrint As String, _
                                ByVal jobFileOutPath As String, _
                                ByVal jobStatus As String, _
                                ByVal jobStartDate As String, _
                                ByVal jobEndDate As String, _
                                ByVal jobFileType As String) As Boolean
        Try
            ' Uses the first table rather than SCHEDULE by name. If a loaded file's first table is
            ' another one, the row goes there, or the add fails on the missing columns.
            Dim dr As DataRow = Xmlds.Tables(0).NewRow
            dr(c_SCHEDULE_DATE) = scheduleDate
            dr(c_CHAIN_CODE) = chainCode
            dr(c_CHAIN_NAME) = chainName
            dr(c_USER_CODE) = userCode
            dr(c_USER_NAME) = userName
            dr(c_JOB_TIME_H) = jobTimeH
            dr(c_JOB_TIME_M) = jobTimeM
            dr(c_JOB_ID) = jobID
            dr(c_JOB_NAME) = jobName
            dr(c_JOB_PRINT) = jobPrint
            dr(c_JOB_FILE_OUT_PATH) = jobFileOutPath
            dr(c_JOB_STATUS) = jobStatus
            dr(c_JOB_START_DATE) = jobStartDate
            dr(c_JOB_END_DATE) = jobEndDate
            dr(c_JOB_FILE_TYPE) = jobFileType
            ' The row exists only in memory until xmlFileMake is called.
            Xmlds.Tables(0).Rows.Add(dr)
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' データセットに新規行を設定
    ''' </summary>
    ''' <param name="paraDr">仮想接続情報レコード</param>
    ''' <param name="scheduleDate">実行予定日</param>
    ''' <param name="jobStatus">JOB状態</param>
    ''' <param name="jobStartDate">JOB開始時刻</param>
    ''' <param name="jobEndDate">JOB終了時刻</param>
    Public Function setNewData(ByVal paraDr As DataRow, _
                                ByVal scheduleDate As String, _
                                ByVal jobStatus As String, _
                                ByVal jobStartDate As String, _
                                ByVal jobEndDate As String) As Boolean
        Try
            ' Copies the job fields from paraDr by column name, so paraDr needs every SCHEDULE
            ' column used here. A missing one throws, is caught, and gives False with ERR_MSG set.
            ' Only the date, the status and the two times come from the arguments.
            Dim dr As DataRow = Xmlds.Tables(0).NewRow
            dr(c_SCHEDULE_DATE) = scheduleDate
            dr(c_CHAIN_CODE) = paraDr(c_CHAIN_CODE)
            dr(c_CHAIN_NAME) = paraDr(c_CHAIN_NAME)
            dr(c_USER_CODE) = paraDr(c_USER_CODE)
            dr(c_USER_NAME) = paraDr(c_USER_NAME)
            dr(c_JOB_TIME_H) = paraDr(c_JOB_TIME_H)
            dr(c_JOB_TIME_M) = paraDr(c_JOB_TIME_M)
            dr(c_JOB_ID) = paraDr(c_JOB_ID)
            dr(c_JOB_NAME) = paraDr(c_JOB_NAME)
            dr(c_JOB_PRINT) = paraDr(c_JOB_PRINT)
            dr(c_JOB_FILE_OUT_PATH) = paraDr(c_JOB_FILE_OUT_PATH)
            dr(c_JOB_STATUS) = jobStatus
            dr(c_JOB_START_DATE) = jobStartDate
            dr(c_JOB_END_DATE) = jobEndDate
            dr(c_JOB_FILE_TYPE) = paraDr(c_JOB_FILE_TYPE)

            Xmlds.Tables(0).Rows.Add(dr)
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 削除情報を設定
    ''' </summary>
    ''' <param name="scheduleDate">実行予定日条件</param>
    ''' <param name="chainCode">実行企業条件</param>
    ''' <param name="userCode">実行者条件</param>
    ''' <param name="jobTimeH">実行予定時条件</param>
    ''' <param name="jobTimeM">実行予定分条件</param>
    ''' <param name="jobID">JOB_ID条件</param>
    ''' <returns>true:sucess false:error</returns>
    Public Function delValue(Optional ByVal scheduleDate As String = "", _
                             Optional ByVal chainCode As String = "", _
                             Optional ByVal userCode As String = "", _
                             Optional ByVal jobTimeH As String = "", _
                             Optional ByVal jobTimeM As String = "", _
                             Optional ByVal jobID As String = "" _
                             ) As Boolean
        Try
            Dim strWhere As String
            ' Rows whose JOB_STATUS is '99' never match, so this method cannot remove them. Each
            ' empty argument drops its condition, so a call with no arguments removes every other
            ' row.
            strWhere = "JOB_STATUS <> '99'"
            '実行予定日
            If scheduleDate <> "" Then
                ' This is a cutoff, not an equality. SCHEDULE_DATE values are MMdd text compared
                ' as strings, so '0310' removes rows for '0309' and '0310' but keeps '0311'.
                strWhere &= " AND SCHEDULE_DATE<='" & scheduleDate & "'"    'ここややこしい
            End If
            '実行企業条件
            If chainCode <> "" Then
                ' Arguments are pasted into the filter as they are. One containing a single quote
                ' makes Select throw, which ends in the empty Catch below.
                strWhere &= " AND CHAIN_CODE='" & chainCode & "'"
            End If
            '実行者条件
            If userCode <> "" Then
                strWhere &= " AND USER_CODE='" & userCode & "'"
            End If
            '実行予定時
            If jobTimeH <> "" Then
                strWhere &= " AND JOB_TIME_H='" & jobTimeH & "'"
            End If
            '実行予定分
            If jobTimeM <> "" Then
                strWhere &= " AND JOB_TIME_M='" & jobTimeM & "'"
            End If
            'JOB_ID条件
            If jobID <> "" Then
                strWhere &= " AND JOB_ID='" & jobID & "'"
            End If

            ' Select returns an array, so rows can be removed from the table while looping over
            ' it.
            Dim delDr() As DataRow = Xmlds.Tables(c_SCHEDULE).Select(strWhere)
            Dim selDr As DataRow
            For Each selDr In delDr
                Xmlds.Tables(c_SCHEDULE).Rows.Remove(selDr)
            Next

            ' Returns True on success. On an exception, the empty Catch lets the function end with
            ' its default False and leaves ERR_MSG unchanged.
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' レコードを削除
    ''' </summary>
    ''' <param name="paraDr">削除レコード</param>
    Public Function delValue(ByVal paraDr As DataRow) As Boolean
        Try
            Xmlds.Tables(c_SCHEDULE).Select()
            ' paraDr must belong to the SCHEDULE table of Xmlds. A row from getJOB's copy or from
            ' any other table throws, which sets ERR_MSG and gives the default False.
            Xmlds.Tables(c_SCHEDULE).Rows.Remove(paraDr)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
        End Try
    End Function

    ''' <summary>
    ''' DataSetからxmlファイルを作成する
    ''' </summary>
    ''' <returns>True:Sucsess  False:Error</returns>
    Public Function xmlFileMake() As Boolean
        Try
            If ReadOnlyFlg = False Then
                ' With no set loaded, an empty DataSet is written, leaving only a root element.
                ' The next initScheduleJobqXml then rebuilds the schema.
                If IsNothing(Xmlds) = True Then
                    Xmlds = New DataSet
                End If
                Xmlds.WriteXml(strFilePath)
            Else
                ERR_MSG = "読み取り専用で開いているため、書き込みできません"
                Return False
            End If
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try
        Return True
    End Function

#End Region

#Region "読み込み処理"

    ''' <summary>
    ''' JOB実行時刻を取得する
    ''' </summary>
    ''' <param name="Dr">データ行</param>
    ''' <param name="dateFrom">開始時刻</param>
    ''' <param name="dateTo">終了時刻</param>
    ''' <returns>True:Sucess  False:Error</returns>
    Public Function getJOB(ByRef Dr() As DataRow, ByVal dateFrom As DateTime, ByVal dateTo As DateTime) As Boolean
        Dim strFilter As String
        Try
            ' Xmlds must already be loaded. When it is Nothing, the NullReferenceException is
            ' rethrown wrapped below.
            If Not Xmlds.Tables.Contains(c_SCHEDULE) Then
                Return False
            End If
            ' Works on a copy so the helper TIME column never reaches the file. The rows handed
            ' back belong to this copy, not to Xmlds.
            Dim tempDs As DataSet = Xmlds.Copy
            If Not tempDs.Tables(c_SCHEDULE).Columns.Contains("TIME") Then
                tempDs.Tables(c_SCHEDULE).Columns.Add("TIME", System.Type.GetType("System.String"))
            End If
            Dim tempDr() As DataRow = tempDs.Tables(c_SCHEDULE).Select()
            Dim tempI As Integer
            For tempI = 0 To tempDr.Length - 1
                ' TIME is the hour text followed by the minute text, so '08' and '05' give '0805'.
                ' This lines up with HHmm only when both parts are two digits.
                tempDr(tempI)("TIME") = tempDr(tempI)(c_JOB_TIME_H) & tempDr(tempI)(c_JOB_TIME_M)
            Next

            ' The window excludes dateFrom and includes dateTo. From 08:00 to 08:10 it compares
            ' '0800' < TIME <= '0810', which picks '0805' and '0810' but not '0800'. A window
            ' crossing midnight, such as '2355' to '0005', matches no row.
            strFilter = strFilter & "TIME > '" & Format(dateFrom, "HHmm") & "' and "
            strFilter = strFilter & "TIME <= '" & Format(dateTo, "HHmm") & "' "
            Dr = tempDs.Tables(c_SCHEDULE).Select(strFilter)
            If IsNothing(Dr) Then
                Return False
            End If
            ' False also means that no job falls in the window, not only that an error occurred.
            If Dr.Length = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New Exception("JOB取得エラー:" & ex.Message + ControlChars.CrLf + ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' データ行を取得する
    ''' </summary>
    ''' <param name="setDr">取得元データ行</param>
    ''' <param name="jobqDr">取得データ行</param>
    ''' <returns>true:sucess   false:error</returns>
    Public Function getRow(ByVal setDr As DataRow, _
                           ByRef jobqDr As DataRow(), _
                           Optional ByVal addWhere As String = Nothing) As Boolean
        Try
            'ヘッダーレコード取得
            Dim strWhere As String = "CHAIN_CODE='" & setDr(c_CHAIN_CODE) & "' AND "
            strWhere += "USER_CODE='" & setDr(c_USER_CODE) & "' AND "
            strWhere += "JOB_TIME_H='" & setDr(c_JOB_TIME_H) & "' AND "
            strWhere += "JOB_TIME_M='" & setDr(c_JOB_TIME_M) & "' AND "
            strWhere += "JOB_ID='" & setDr(c_JOB_ID) & "'"
            If Not IsNothing(addWhere) Then
                strWhere += " AND " & addWhere
            End If
            'ヘッダーレコード取得
            jobqDr = Xmlds.Tables(c_SCHEDULE).Select(strWhere)
            If IsNothing(jobqDr) Then
                Return False
            End If
            If jobqDr.Length = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' An exception, such as one from a bad addWhere, sets ERR_MSG and returns the default
            ' False.
            ERR_MSG = ex.Message + ":" + ex.StackTrace
        End Try
    End Function

#End Region

#Region "汎用関数"
    ''' <summary>
    ''' 期限切れのレコードを削除
    ''' </summary>
    Private Sub delExpired(ByVal deleteScheduleDate As String, ByVal nextDate As String)
        ' MMdd has no year, so when the cutoff sorts after tomorrow it belongs to last year and
        ' only the month-days after tomorrow up to the cutoff are expired.
        If deleteScheduleDate < nextDate Then
            ' Normal case, for example cutoff '0310' and next '0313'. delValue with only a date
            ' removes every non-'99' row up to the cutoff for all chains, users and jobs, not just
            ' the current job.
            delValue(deleteScheduleDate)
            Return
        End If
        ' Year turn, for example cutoff '1230' and next '0102'. Rows from '0103' through '1230'
        ' are removed, while rows dated '1231', '0101' and '0102', including today's and
        ' tomorrow's, stay.
        Dim delDr() As DataRow = Xmlds.Tables(c_SCHEDULE).Select("JOB_STATUS <> '99' AND SCHEDULE_DATE<='" & deleteScheduleDate & "' AND SCHEDULE_DATE>'" & nextDate & "'")
        For Each selDr As DataRow In delDr
            Xmlds.Tables(c_SCHEDULE).Rows.Remove(selDr)
        Next
    End Sub
    ''' <summary>
    ''' ジョブの実行状況を記録する
    ''' </summary>
    ''' <param name="paraDr">JOBQを構成するデータロウ</param>
    ''' <param name="startFlg">開始フラグ</param>
    Public Sub writeBatch(ByVal paraDr As DataRow, _
                                ByVal startFlg As String, _
                                ByVal jobStatus As String, _
                                ByVal jobStartDate As String, _
                                ByVal jobEndDate As String)

        Try
            ' All three dates are MMdd text: today, the expiry cutoff two days back, and tomorrow.
            Dim scheduleDate As String = Format(Now(), "MMdd")
            Dim deleteScheduleDate As String = Format(Now.AddDays(-2), "MMdd")
            Dim nextDate As String = Format(Now.AddDays(1), "MMdd")
            ' Reloads the file each time, so this call sees only rows saved by earlier calls.
            ' initScheduleJobqXml either returns True or throws, so the save below runs whenever
            ' nothing has thrown.
            If Me.initScheduleJobqXml() = True Then
                ' startFlg is compared as text with Boolean.TrueString. Any other text, including
                ' Nothing, takes the end branch.
                If startFlg = Boolean.TrueString Then
                    '開始
                    ' 期限切れのレコードを削除
                    delExpired(deleteScheduleDate, nextDate)
                    ' Removes every non-'99' row of this job dated up to today, including the '11'
                    ' row that a start on the previous day added for today. A DBNull field in
                    ' paraDr makes CStr throw, and the whole call then fails wrapped.
                    delValue(scheduleDate, CStr(paraDr(c_CHAIN_CODE)), CStr(paraDr(c_USER_CODE)), CStr(paraDr(c_JOB_TIME_H)), CStr(paraDr(c_JOB_TIME_M)), CStr(paraDr(c_JOB_ID)))
                    ' The Boolean results of setNewData are ignored. A failed add leaves ERR_MSG
                    ' set, but the file is still written.
                    setNewData(paraDr, scheduleDate, jobStatus, jobStartDate, jobEndDate)
                    ' 明日分を作成する
                    setNewData(paraDr, nextDate, "11", "", "")
                Else
                    '終了
                    setNewData(scheduleDate, CStr(paraDr(c_CHAIN_CODE)), CStr(paraDr(c_CHAIN_NAME)), _
                    CStr(paraDr(c_USER_CODE)), CStr(paraDr(c_USER_NAME)), _
                     Format(Now, "HH"), Format(Now, "mm"), _
                     CStr(paraDr(c_JOB_ID)), CStr(paraDr(c_JOB_NAME)), CStr(paraDr(c_JOB_PRINT)), CStr(paraDr(c_JOB_FILE_OUT_PATH)), _
                     jobStatus, jobStartDate, jobEndDate, CStr(paraDr(c_JOB_FILE_TYPE)))
                End If
                ' A failed write sets ERR_MSG and is raised as an exception.
                If Not xmlFileMake() Then
                    Throw New Exception(ERR_MSG)
                End If
            End If
        Catch ex As Exception
            ' Inner messages, including ERR_MSG from xmlFileMake, end up nested inside this one
            ' along with both stack traces.
            Throw New Exception("JOB結果書き込みエラー:" & ex.Message + ControlChars.CrLf + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' ジョブの実行状況を記録する
    ''' </summary>
    ''' <param name="chainCode">実行企業</param>
    ''' <param name="chainName">実行企業名</param>
    ''' <param name="userCode">実行者</param>
    ''' <param name="userName">実行者名</param>
    ''' <param name="jobTimeH">実行予定時</param>
    ''' <param name="jobTimeM">実行予定分</param>
    ''' <param name="jobID">JOB_ID</param>
    ''' <param name="jobName">JOB名称</param>
    ''' <param name="jobPrint">プリンタ</param>
    ''' <param name="jobFileOutPath">ファイル出力場所</param>
    ''' <param name="jobStatus">JOB状態</param>
    ''' <param name="jobStartDate">JOB開始時刻</param>
    ''' <param name="jobEndDate">JOB終了時刻</param>
    Public Sub writeBatch(ByVal startFlg As String, _
                                ByVal chainCode As String, _
                                ByVal chainName As String, _
                                ByVal userCode As String, _
                                ByVal userName As String, _
                                ByVal jobTimeH As String, _
                                ByVal jobTimeM As String, _
                                ByVal jobID As String, _
                                ByVal jobName As String, _
                                ByVal jobPrint As String, _
                                ByVal jobFileOutPath As String, _
                                ByVal jobStatus As String, _
                                ByVal jobStartDate As String, _
                                ByVal jobEndDate As String, _
                                Optional ByVal jobFileType As String = "0")

        ' Follows the same flow as the DataRow overload, with each field passed separately.
        ' jobFileType defaults to '0' when it is omitted.
        Try
            Dim scheduleDate As String = Format(Now(), "MMdd")
            Dim deleteScheduleDate As String = Format(Now.AddDays(-2), "MMdd")
            Dim nextDate As String = Format(Now.AddDays(1), "MMdd")
            If Me.initScheduleJobqXml() = True Then
                If startFlg = Boolean.TrueString Then
                    '開始
                    ' 期限切れのレコードを削除
                    delExpired(deleteScheduleDate, nextDate)
                    ' Same cleanup as the other overload. Empty arguments here would widen the
                    ' delete, since delValue drops the condition for each empty one.
                    delValue(scheduleDate, chainCode, userCode, jobTimeH, jobTimeM, jobID)
                    setNewData(scheduleDate, chainCode, chainName, userCode, userName, _
                                 jobTimeH, jobTimeM, jobID, jobName, jobPrint, jobFileOutPath, _
                                 jobStatus, jobStartDate, jobEndDate, jobFileType)
                    ' 明日分を作成する
                    setNewData(nextDate, chainCode, chainName, userCode, userName, _
                                jobTimeH, jobTimeM, jobID, jobName, jobPrint, jobFileOutPath, _
                                "11", "", "", jobFileType)
                Else
                    '終了
                    setNewData(scheduleDate, chainCode, chainName, _
                               userCode, userName, _
                                Format(Now, "HH"), Format(Now, "mm"), _
                                jobID, jobName, jobPrint, jobFileOutPath, _
                                jobStatus, jobStartDate, jobEndDate, jobFileType)
                End If
                ' A failed write sets ERR_MSG and is raised as an exception.
                If Not xmlFileMake() Then
                    Throw New Exception(ERR_MSG)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("JOB結果書き込みエラー:" & ex.Message + ControlChars.CrLf + ex.StackTrace)
        End Try
    End Sub


#End Region

End Class

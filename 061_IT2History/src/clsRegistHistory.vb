' Writes processing, communication and input/output history records by one of two routes. The DBE
' route uses the clsDBEngineCtl from the first constructor: initDBE gets the HISTORY engine,
' makeDataRowInsert or makeDataRowUpdate supplies a row template for a named SQL definition, and
' clsSQLEdit turns that row plus an IT2EXHashTable of column values into SQL. The NotDBE route
' builds the SQL text itself, escaping strings with escapeSQL, runs it on the clsdbctl from the
' second constructor, and adds a version string read by getVersion. Each constructor sets only its
' own controller, so the constructor chosen decides which route can run. Chain and user values
' from setChainInfo and setUserInfo go into every insert, and each insert returns the number from
' getManageNo. That number is how a later end or result-code call finds the communication row that
' a start call opened.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Data
Imports Microsoft.VisualBasic
Imports ZenmeRa
Imports TelteVik
Imports WeldeVio

Public Class clsRegistHistory

    '****************************************************
    '*履歴格納用クラス
    '**************************************************** 
#Region "メンバー変数"
    Public Const CLASS_ID As String = "IT2HISTORY"
    ''' <summary>
    ''' Engine name passed to DBEctl.getEngine in initDBE, which selects the engine used by every
    ''' DBE-route method.
    ''' </summary>
    Private Const c_DB_ENGINE_NAME As String = "HISTORY"  '履歴DBエンジン名

    ''' <summary>
    ''' Names of the SQL definitions handed to makeDataRowInsert and makeDataRowUpdate; each
    ''' DBE-route method picks the one for its table to get its row template.
    ''' </summary>
    Private Const c_HISTORY_PROC_INS As String = "HISTORY_PROC_INS" '処理履歴挿入SQL名
    Private Const c_HISTORY_COMM_INS As String = "HISTORY_COMM_INS" '通信履歴挿入SQL名
    Private Const c_HISTORY_COMM_UPD As String = "HISTORY_COMM_UPD" '通信履歴更新SQL名
    Private Const c_HISTORY_INOUT_INS As String = "HISTORY_INOUT_INS" '入出力履歴挿入SQL名
    Private Const c_HISTORY_INOUT_UPD As String = "HISTORY_INOUT_UPD" '入出力履歴更新SQL名

    ''' <summary>
    ''' Column names used as hash keys by registProcHistory; the communication and input/output
    ''' methods write their column names inline instead.
    ''' </summary>
    Private Const c_PH_NO As String = "PH_NO"
    Private Const c_PH_CHAIN_CD As String = "PH_CHAIN_CD"
    Private Const c_PH_CLAIM_CD As String = "PH_CLAIM_CD"
    Private Const c_PH_CHAIN_NAME As String = "PH_CHAIN_NAME"
    Private Const c_PH_CLAIM_NAME As String = "PH_CLAIM_NAME"
    Private Const c_PH_LEVEL As String = "PH_LEVEL"
    Private Const c_PH_PROC_TYPE As String = "PH_PROC_TYPE"
    Private Const c_PH_NAME As String = "PH_PROC_NAME"
    Private Const c_PH_CONTENTS As String = "PH_PROC_CONTENTS"
    Private Const c_PH_EXTRA_TEXT1 As String = "PH_EXTRA_TEXT1"
    Private Const c_PH_EXTRA_TEXT2 As String = "PH_EXTRA_TEXT2"
    Private Const c_PH_EXTRA_NUM1 As String = "PH_EXTRA_NUM1"
    Private Const c_PH_EXTRA_NUM2 As String = "PH_EXTRA_NUM2"
    Private Const c_PH_ADD_DATE As String = "PH_ADD_DATE"

    ''' <summary>
    ''' DBE is replaced on every initDBE call, so its value is only meaningful after that call has
    ''' returned True.
    ''' </summary>
    Private DBEctl As clsDBEngineCtl
    Private DBE As clsBaseEngine
    Private InitDBEFlg As Boolean

    ''' <summary>
    ''' These fields stay Nothing until setChainInfo and setUserInfo are called, and every insert on
    ''' both routes copies them into its chain and claim columns, so set them before any regist
    ''' call.
    ''' </summary>
    Private strChainCode As String
    Private strChainName As String
    Private strUserCode As String
    Private strUserName As String

    ''' <summary>
    ''' Counter behind getManageNo, shared by every instance in the process.
    ''' </summary>
    Private Shared strSystemCount As Long = 0
#End Region
    ''' <summary>
    ''' Later inserts by this instance use the new pair; rows already written keep the values they
    ''' were inserted with.
    ''' </summary>
    Public Sub setChainInfo(ByVal strCode As String, ByVal strName As String)
        strChainCode = strCode
        strChainName = strName
    End Sub
    Public Sub setUserInfo(ByVal strCode As String, ByVal strName As String)
        strUserCode = strCode
        strUserName = strName
    End Sub
    ''' <summary>
    ''' Builds a 14-character number: the timestamp without its first three characters, followed by
    ''' a three-digit counter. For example, 2024-03-15 10:20:30 with count 7 gives "40315102030"
    ''' &amp; "007". The counter runs from 1 to 1000 across the process's instances, and 1000 is
    ''' written as "000" because only the last three digits are kept.
    ''' </summary>
    Private Function getManageNo() As String
        '****************************************************
        '*管理番号取得
        '**************************************************** 
        Try
            ' The reset comes before the increment, so after the value 1000 the next number uses
            ' 1, not 0.
            If strSystemCount >= 1000 Then
                strSystemCount = 0
            End If
            strSystemCount += 1
            ' Now() is read here and again for the ADD_DATE column, so the time inside the number
            ' and the stored add date can differ slightly.
            getManageNo = Mid(Format(Now(), "yyyyMMddHHmmss"), 4) & Right(Format(strSystemCount, "000"), 3)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets only DBEctl, so DBctl stays Nothing and a NotDBE method called on this instance throws
    ''' when it reaches DBctl.Execute.
    ''' </summary>
    Public Sub New(ByRef paraDBEctl As clsDBEngineCtl)
        '****************************************************
        '*コンストラクタ
        '**************************************************** 
        DBEctl = paraDBEctl
    End Sub
    ''' <summary>
    ''' Every DBE-route method calls this before it writes, so a stopped engine is started again
    ''' each time. Returns False when no engine exists under the name, when engineStart(True) fails,
    ''' or when a call throws. If the instance came from the second constructor, DBEctl is Nothing,
    ''' getEngine throws, and the result is False.
    ''' </summary>
    Public Function initDBE() As Boolean
        '****************************************************
        '*DBEngine初期化
        '**************************************************** 
        Try
            DBE = DBEctl.getEngine(c_DB_ENGINE_NAME)
            If IsNothing(DBE) Then
                initDBE = False
                Exit Function
            End If
            ' The engine is started only when engineStatus reports it is not running; a running
            ' engine is left as it is.
            If DBE.engineStatus = False Then
                If DBE.engineStart(True) = False Then
                    initDBE = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        initDBE = True
    End Function
    ''' <summary>
    ''' Inserts one processing-history row through the PROC insert template and returns its number.
    ''' The number is taken before initDBE, so a failed initialisation still advances the shared
    ''' counter. On any failure a message box shows the message and stack trace, and then the
    ''' exception is rethrown so the caller still receives it. Contents are stored in full here,
    ''' while registProcHistoryNotDBE keeps only 70 characters.
    ''' </summary>
    Public Function registProcHistory(ByVal strTitle As String, ByVal strContents As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*処理履歴データをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim SQLDSet As DataRow
        Dim strsql As String

        Try
            Dim clsSQLEdit1 As New clsSQLEdit

            'OverAllNoセット
            strNo = getManageNo()

            If initDBE() = False Then
                Throw New Exception("[処理履歴格納処理]DBEngine初期化エラー")
            End If

            ' makeDataRowInsert fills SQLDSet by reference. Both a False result and a Nothing row
            ' count as failure, so makeSQLInsert is never reached without a template.
            If DBE.makeDataRowInsert(SQLDSet, c_HISTORY_PROC_INS) = False Then
                Throw New Exception("[処理履歴格納処理]SQLDataSet作成エラー")
            End If

            If IsNothing(SQLDSet) = True Then
                Throw New Exception("[処理履歴格納処理]SQLDataSet作成エラー")
            End If

            ' Keys are column names and values are the data to insert; intLevel is 0 unless the
            ' caller passes a level.
            Dim wHash As New IT2EXHashTable
            wHash.Add(c_PH_NO, strNo)
            wHash.Add(c_PH_CHAIN_CD, strChainCode)
            wHash.Add(c_PH_CHAIN_NAME, strChainName)
            wHash.Add(c_PH_CLAIM_CD, strUserCode)
            wHash.Add(c_PH_CLAIM_NAME, strUserName)
            wHash.Add(c_PH_LEVEL, intLevel)
            wHash.Add(c_PH_NAME, strTitle)
            wHash.Add(c_PH_CONTENTS, strContents)
            wHash.Add(c_PH_ADD_DATE, Now())

            strsql = clsSQLEdit1.makeSQLInsert(SQLDSet, wHash)
            ' The result of executeSQL is read as an error code: anything above zero throws, while
            ' zero or below counts as success.
            If DBE.executeSQL(strsql) > 0 Then
                Throw New Exception("[処理履歴格納処理]SQL実行エラー")
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
        registProcHistory = strNo
    End Function

    ''' <summary>
    ''' Inserts a complete communication-history row in one call and returns its CH_NO.
    ''' registStartCommunication calls it with placeholder end values. The size of the data file is
    ''' read from disk during this call.
    ''' </summary>
    Public Function registCommunicationHistory(ByVal strProtocol As String, ByVal StartDate As Date, ByVal EndDate As Date _
                                                , ByVal intSRType As Integer, ByVal strDataKind As String, ByVal recodeCount As Long _
                                                , ByVal strFilePath As String, ByVal ModuleNo As Long, ByVal strResultCode As String _
                                                , Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*通信履歴データをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim strsql As String
        Dim DataSize As Long
        Dim SQLDSet As DataRow

        Try
            Dim clsSQLEdit1 As New clsSQLEdit()

            'OverAllNoセット
            strNo = getManageNo()

            If initDBE() = False Then
                Throw New Exception("[通信履歴格納処理]DBEngine初期化エラー")
            End If

            If DBE.makeDataRowInsert(SQLDSet, c_HISTORY_COMM_INS) = False Then
                Throw New Exception("[通信履歴格納処理]SQLDataSet作成エラー")
            End If

            If IsNothing(SQLDSet) = True Then
                Throw New Exception("[通信履歴格納処理]SQLDataSet作成エラー")
            End If

            '2004.12.31 ファイルが存在していない場合は0を設定する
            If File.Exists(strFilePath) Then
                Dim FALength As New FileInfo(strFilePath)
                DataSize = FALength.Length
            End If

            Dim wHash As New IT2EXHashTable
            ' CH_NO holds the number from getManageNo, and updateCommunicationHistory later finds
            ' the row by this value.
            wHash.Add("CH_NO", strNo)
            wHash.Add("CH_CHAIN_CD", strChainCode)
            wHash.Add("CH_CHAIN_NAME", strChainName)
            wHash.Add("CH_CLAIM_CD", strUserCode)
            wHash.Add("CH_CLAIM_NAME", strUserName)

            wHash.Add("CH_LEVEL", intLevel)
            wHash.Add("CH_PROTOCOL", strProtocol)
            wHash.Add("CH_START_TIME", StartDate)
            wHash.Add("CH_END_TIME", EndDate)
            wHash.Add("CH_SR_TYPE", intSRType)

            wHash.Add("CH_DATA_KIND", strDataKind)
            wHash.Add("CH_RECODE_LENGTH", recodeCount)
            wHash.Add("CH_DATA_FILE", strFilePath)
            wHash.Add("CH_DATA_SIZE", DataSize)
            ' CH_MANAGE_NO receives ModuleNo; the row's own number is in CH_NO, not here.
            wHash.Add("CH_MANAGE_NO", ModuleNo)
            wHash.Add("CH_RESULT_CODE", strResultCode)
            wHash.Add("CH_ADD_DATE", Now())

            '啓動ログをINSERT
            strsql = clsSQLEdit1.makeSQLInsert(SQLDSet, wHash)
            If DBE.executeSQL(strsql) > 0 Then
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If
        Catch ex As Exception
            Throw ex
        End Try

        registCommunicationHistory = strNo
    End Function
    ''' <summary>
    ''' Updates the communication row whose CH_NO equals strManageNo, using the column values in
    ''' ValueHash keyed by column name. registEndCommunication and UpdateCommunicationResultCode
    ''' both go through here. As with the inserts, success is judged only by the return code of
    ''' executeSQL.
    ''' </summary>
    Public Sub updateCommunicationHistory(ByVal strManageNo As String, ByRef ValueHash As IT2EXHashTable)
        '****************************************************
        '*終了通信ログをUPDATE
        '**************************************************** 
        Dim strsql As String
        Dim SQLDSet As DataRow

        Try
            Dim clsSQLEdit1 As New clsSQLEdit()

            If initDBE() = False Then
                Throw New Exception("[通信履歴更新処理]DBEngine初期化エラー")
            End If

            If DBE.makeDataRowUpdate(SQLDSet, c_HISTORY_COMM_UPD) = False Then
                Throw New Exception("[通信履歴更新処理]SQLDataSet作成エラー1")
            End If

            If IsNothing(SQLDSet) = True Then
                Throw New Exception("[通信履歴更新処理]SQLDataSet作成エラー2")
            End If

            'Update文作成
            strsql = clsSQLEdit1.makeSQLUpdate(SQLDSet, ValueHash, "WHERE CH_NO='" & escapeSQL(strManageNo) & "' ")

            '啓動ログをUpdate
            If DBE.executeSQL(strsql) > 0 Then
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens a communication record at the start of a transfer. Start time is now, end time is
    ''' Date.MinValue, record count and ModuleNo are 0, and the result code is empty. The returned
    ''' number must be kept and passed to registEndCommunication or UpdateCommunicationResultCode to
    ''' complete the same row.
    ''' </summary>
    Public Function registStartCommunication(ByVal strProtocol As String, ByVal intSRType As Integer, ByVal strDataKind As String, ByVal strFilePath As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*通信開始時点のデータをINSERT
        '**************************************************** 
        Try
            Return registCommunicationHistory(strProtocol, Now, Date.MinValue, intSRType, strDataKind, 0, strFilePath, 0, "", intLevel)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Completes the row that registStartCommunication opened. It sets the end time to now and
    ''' overwrites record count, file path, data size, ModuleNo and result code through
    ''' updateCommunicationHistory.
    ''' </summary>
    Public Sub registEndCommunication(ByVal strManageNo As String, ByVal recodeCount As Long, ByVal strFilePath As String, ByVal ModuleNo As Long, ByVal strResultCode As String, Optional ByVal intLevel As Integer = 0)
        '****************************************************
        '*通信終了時点のデータをUPDATE
        '**************************************************** 
        Dim DataSize As Long


        Try
            '2004.12.31 ファイルが存在していない場合は0を設定する
            If File.Exists(strFilePath) Then
                Dim FALength As New FileInfo(strFilePath)
                DataSize = FALength.Length
            End If

            Dim wHash As New IT2EXHashTable
            wHash.Add("CH_END_TIME", Now())
            wHash.Add("CH_RECODE_LENGTH", recodeCount)
            wHash.Add("CH_DATA_FILE", strFilePath)
            wHash.Add("CH_DATA_SIZE", DataSize)
            wHash.Add("CH_MANAGE_NO", ModuleNo)
            wHash.Add("CH_RESULT_CODE", strResultCode)

            updateCommunicationHistory(strManageNo, wHash)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Changes only CH_RESULT_CODE of an existing row; end time, counts and size stay as they were.
    ''' </summary>
    Public Sub UpdateCommunicationResultCode(ByVal strManageNo As String, ByVal strResultCode As String)
        '****************************************************
        '*通信結果のみをUPDATE
        '**************************************************** 

        Try
            Dim wHash As New IT2EXHashTable
            wHash.Add("CH_RESULT_CODE", strResultCode)

            updateCommunicationHistory(strManageNo, wHash)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one input/output-history row through the INOUT insert template and returns its
    ''' number. The level, online type, data kind, record count and path come from the caller, and
    ''' chain and user come from the fields.
    ''' </summary>
    Public Function registInOutHistory(ByVal intOnlineType As Integer, ByVal strDataKind As String, ByVal recodeCount As Long, ByVal strFilePath As String, ByVal strMessage As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*入出力処理完了時点のデータをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim strsql As String
        Dim DataSize As Long
        Dim SQLDSet As DataRow

        Try
            Dim clsSQLEdit1 As New clsSQLEdit()

            'OverAllNoセット
            strNo = getManageNo()

            If initDBE() = False Then
                Throw New Exception("[入出力履歴格納処理]DBEngine初期化エラー")
            End If

            If DBE.makeDataRowInsert(SQLDSet, c_HISTORY_INOUT_INS) = False Then
                Throw New Exception("[入出力履歴格納処理]SQLDataSet作成エラー")
            End If

            If IsNothing(SQLDSet) = True Then
                Throw New Exception("[入出力履歴格納処理]SQLDataSet作成エラー")
            End If

            '2004.12.31 ファイルが存在していない場合は0を設定する
            If File.Exists(strFilePath) Then
                Dim FALength As New FileInfo(strFilePath)
                DataSize = FALength.Length
            End If

            Dim wHash As New IT2EXHashTable
            wHash.Add("IOH_NO", strNo)
            wHash.Add("IOH_CHAIN_CD", strChainCode)
            wHash.Add("IOH_CHAIN_NAME", strChainName)
            wHash.Add("IOH_CLAIM_CD", strUserCode)
            wHash.Add("IOH_CLAIM_NAME", strUserName)

            wHash.Add("IOH_LEVEL", intLevel)
            wHash.Add("IOH_ONLINE", intOnlineType)
            wHash.Add("IOH_DATA_KIND", strDataKind)
            wHash.Add("IOH_DATA_LENGTH", recodeCount)
            wHash.Add("IOH_DATA_FILE", strFilePath)

            ' Only the first 250 characters of the message are kept; a 300-character message is
            ' stored as characters 1 to 250, and a shorter one is stored whole.
            wHash.Add("IOH_MESSAGE", Mid(strMessage, 1, 250))
            wHash.Add("IOH_ADD_DATE", Now())

            'INSERT用SQL作成
            strsql = clsSQLEdit1.makeSQLInsert(SQLDSet, wHash)
            'SQL実行
            If DBE.executeSQL(strsql) > 0 Then
                Throw New Exception("[入出力履歴格納処理]SQL実行エラー")
            End If
        Catch ex As Exception
            Throw ex
        End Try
        registInOutHistory = strNo
    End Function

    '**************************************************** 
    '*2005.01.09 追加分 
    '**************************************************** 
    Private DBctl As clsdbctl
    ''' <summary>
    ''' getVersionFilePath combines this folder and file name to find the XML that getVersion reads.
    ''' </summary>
    Private Const c_CONF As String = "conf"
    Private Const c_VERSION_FILE = "IT2System.xml"

    ''' <summary>
    ''' Sets only DBctl, so DBEctl stays Nothing and every DBE-route method fails at initDBE with
    ''' its initialisation error.
    ''' </summary>
    Public Sub New(ByRef paraDBctl As clsdbctl)
        '****************************************************
        '*コンストラクタ（2005.01.09）
        '**************************************************** 
        DBctl = paraDBctl
    End Sub

    ''' <summary>
    ''' Doubles every single quote so a value cannot end its SQL literal early: it's becomes it''s.
    ''' The generated number and numeric values are concatenated without it.
    ''' </summary>
    Private Function escapeSQL(ByVal strValue As String) As String
        '****************************************************
        '*SQL文字列値のエスケープ
        '**************************************************** 
        Return Replace(strValue, "'", "''")
    End Function

    ''' <summary>
    ''' SQL-text version of registProcHistory for the DBctl route. It writes the same columns plus
    ''' PH_EXTRA_TEXT1, which holds the version from getVersion. It keeps only the first 70
    ''' characters of the contents. PH_ADD_DATE gets Now converted to text, so its format follows
    ''' the current culture. On failure a message box is shown before the exception is rethrown.
    ''' </summary>
    Public Function registProcHistoryNotDBE(ByVal strTitle As String, ByVal strContents As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*処理履歴データをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim strsql As String
        Dim strVER As String
        Dim strCOM As String

        Try

            strVER = getVersion()
            strCOM = Mid(strContents, 1, 70)

            'OverAllNoセット
            strNo = getManageNo()

            ' The column list must keep the same order as the VALUES list below; intLevel is the
            ' only value written without quotes.
            strsql = "INSERT INTO PROC_HISTORY ("
            strsql = strsql & "PH_NO,PH_CHAIN_CD,PH_CHAIN_NAME,PH_CLAIM_CD,PH_CLAIM_NAME,PH_LEVEL,PH_PROC_NAME,PH_PROC_CONTENTS,PH_EXTRA_TEXT1,PH_ADD_DATE)"
            strsql = strsql & " VALUES ('" _
                & strNo & "','" _
                & escapeSQL(strChainCode) & "','" _
                & escapeSQL(strChainName) & "','" _
                & escapeSQL(strUserCode) & "','" _
                & escapeSQL(strUserName) & "'," _
                & intLevel & ",'" _
                & escapeSQL(strTitle) & "','" _
                & escapeSQL(strCOM) & "','" _
                & escapeSQL(strVER) & "','" _
                & Now & "')"

            ' DBctl.Execute is read the same way as executeSQL: any result above zero throws.
            If DBctl.Execute(strsql) > 0 Then
                Throw New Exception("[処理履歴格納処理]SQL実行エラー")
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
        registProcHistoryNotDBE = strNo
    End Function

    ''' <summary>
    ''' SQL-text version of registCommunicationHistory. The version goes into CH_EXTRA_TEXT1, and
    ''' start, end and add dates are written as quoted text in the current culture's format. On
    ''' failure the message box shows DBctl.ERR_MSG before the exception is thrown. The number is
    ''' assigned as the return value only after Execute succeeds.
    ''' </summary>
    Public Function registCommunicationHistoryNotDBE(ByVal strProtocol As String, ByVal StartDate As Date, ByVal EndDate As Date _
                                                , ByVal intSRType As Integer, ByVal strDataKind As String, ByVal recodeCount As Long _
                                                , ByVal strFilePath As String, ByVal ModuleNo As Long, ByVal strResultCode As String _
                                                , Optional ByVal intLevel As Integer = 0 _
                                                , Optional ByVal strDataSize As Long = -1) As String
        '****************************************************
        '*通信履歴データをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim strsql As String
        Dim DataSize As Long
        Dim strVER As String

        Try
            '2004.12.31 ファイルが存在していない場合は0を設定する
            DataSize = 0

            strVER = getVersion()

            ' -1 is the default that means the size should be measured. For example, with -1 an
            ' existing 500-byte file stores 500 and a missing file stores 0. Any other value, such
            ' as 2048 or 0, is stored as given without touching the disk.
            If strDataSize = -1 Then
                If File.Exists(strFilePath) Then
                    Dim FALength As New FileInfo(strFilePath)
                    DataSize = FALength.Length
                Else
                    DataSize = 0
                End If
            Else
                DataSize = strDataSize
            End If

            'OverAllNoセット
            strNo = getManageNo()

            strsql = "INSERT INTO COMMUNICATION_HISTORY ("

            strsql = strsql & "CH_NO,CH_CHAIN_CD,CH_CHAIN_NAME,CH_CLAIM_CD,CH_CLAIM_NAME,CH_LEVEL,CH_PROTOCOL,CH_START_TIME,CH_END_TIME,"
            strsql = strsql & "CH_SR_TYPE,CH_DATA_KIND,CH_RECODE_LENGTH,CH_DATA_FILE,CH_DATA_SIZE,CH_MANAGE_NO,CH_RESULT_CODE,CH_EXTRA_TEXT1,CH_ADD_DATE)"

            strsql = strsql & " VALUES ('" & strNo & "',"
            strsql = strsql & "'" & escapeSQL(strChainCode) & "',"
            strsql = strsql & "'" & escapeSQL(strChainName) & "',"
            strsql = strsql & "'" & escapeSQL(strUserCode) & "',"
            strsql = strsql & "'" & escapeSQL(strUserName) & "',"

            strsql = strsql & intLevel & ","
            strsql = strsql & "'" & escapeSQL(strProtocol) & "',"
            strsql = strsql & "'" & StartDate & "',"
            strsql = strsql & "'" & EndDate & "',"
            ' intSRType is written inside quotes, while the other numeric values in this statement
            ' are not.
            strsql = strsql & "'" & intSRType & "',"

            strsql = strsql & "'" & escapeSQL(strDataKind) & "',"
            strsql = strsql & recodeCount & ","
            strsql = strsql & "'" & escapeSQL(strFilePath) & "',"
            strsql = strsql & DataSize & ","
            strsql = strsql & ModuleNo & ",'"
            strsql = strsql & escapeSQL(strResultCode) & "','"
            strsql = strsql & escapeSQL(strVER) & "','"
            strsql = strsql & Now & "')"

            If DBctl.Execute(strsql) > 0 Then
                MsgBox(DBctl.ERR_MSG)
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If

            '正常終了
            registCommunicationHistoryNotDBE = strNo

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' DBctl version of registStartCommunication; it passes -1 so the file size is measured when
    ''' the transfer starts.
    ''' </summary>
    Public Function registStartCommunicationNotDBE(ByVal strProtocol As String, ByVal intSRType As Integer, ByVal strDataKind As String, ByVal strFilePath As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*通信開始時点のデータをINSERT
        '**************************************************** 
        Try
            Return registCommunicationHistoryNotDBE(strProtocol, Now, Date.MinValue, intSRType, strDataKind, 0, strFilePath, 0, "", intLevel, -1)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' DBctl version of registEndCommunication, with the UPDATE written directly. The end time is
    ''' Now as culture-formatted text, the size is measured again, and the row is chosen by the
    ''' escaped number from the start call.
    ''' </summary>
    Public Sub registEndCommunicationNotDBE(ByVal strManageNo As String, ByVal recodeCount As Long, ByVal strFilePath As String, ByVal ModuleNo As Long, ByVal strResultCode As String, Optional ByVal intLevel As Integer = 0)
        '****************************************************
        '*通信終了時点のデータをUPDATE
        '**************************************************** 
        Dim DataSize As Long


        Try
            '2004.12.31 ファイルが存在していない場合は0を設定する
            If File.Exists(strFilePath) Then
                Dim FALength As New FileInfo(strFilePath)
                DataSize = FALength.Length
            End If

            Dim strsql As String

            strsql = "UPDATE COMMUNICATION_HISTORY "
            strsql = strsql & "SET CH_END_TIME='" & Now & "',"
            strsql = strsql & " CH_RECODE_LENGTH=" & recodeCount & ","
            strsql = strsql & " CH_DATA_FILE='" & escapeSQL(strFilePath) & "',"
            strsql = strsql & " CH_DATA_SIZE=" & DataSize & ","
            strsql = strsql & " CH_MANAGE_NO=" & ModuleNo & ","
            strsql = strsql & " CH_RESULT_CODE='" & escapeSQL(strResultCode) & "' "
            strsql = strsql & "WHERE CH_NO='" & escapeSQL(strManageNo) & "'"

            If DBctl.Execute(strsql) > 0 Then
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets only CH_RESULT_CODE on the row whose CH_NO matches the escaped number; every other
    ''' column is left unchanged.
    ''' </summary>
    Public Sub UpdateCommunicationResultCodeNotDBE(ByVal strManageNo As String, ByVal strResultCode As String)
        '****************************************************
        '*通信結果のみをUPDATE
        '**************************************************** 

        Try

            Dim strsql As String

            strsql = "UPDATE COMMUNICATION_HISTORY "
            strsql = strsql & "SET CH_RESULT_CODE='" & escapeSQL(strResultCode) & "' "
            strsql = strsql & "WHERE CH_NO='" & escapeSQL(strManageNo) & "'"

            If DBctl.Execute(strsql) > 0 Then
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Inserts an input/output row. IOH_INOUT comes from intInOutType, the message is cut to 250
    ''' characters, and the version goes into IOH_EXTRA_TEXT1. No file size is measured here. On
    ''' failure DBctl.ERR_MSG is shown before the exception is thrown.
    ''' </summary>
    Public Function registInOutHistoryNotDBE(ByVal intOnlineType As Integer, ByVal intInOutType As Integer, ByVal strDataKind As String, ByVal recodeCount As Long, ByVal strFilePath As String, ByVal strMessage As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*入出力処理完了時点のデータをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim strsql As String
        Dim strVER As String
        Dim strMES As String

        Try

            strVER = getVersion()
            strMES = Mid(strMessage, 1, 250)

            'OverAllNoセット
            strNo = getManageNo()

            strsql = "INSERT INTO INOUT_HISTORY ("

            strsql = strsql & "IOH_NO,IOH_CHAIN_CD,IOH_CHAIN_NAME,IOH_CLAIM_CD,IOH_CLAIM_NAME,IOH_LEVEL,IOH_ONLINE,IOH_INOUT,"
            strsql = strsql & "IOH_DATA_KIND,IOH_DATA_LENGTH,IOH_DATA_FILE,IOH_MESSAGE,IOH_EXTRA_TEXT1,IOH_ADD_DATE)"

            strsql = strsql & " VALUES ('" & strNo & "',"
            strsql = strsql & "'" & escapeSQL(strChainCode) & "',"
            strsql = strsql & "'" & escapeSQL(strChainName) & "',"
            strsql = strsql & "'" & escapeSQL(strUserCode) & "',"
            strsql = strsql & "'" & escapeSQL(strUserName) & "',"

            strsql = strsql & intLevel & ","
            strsql = strsql & intOnlineType & ","
            strsql = strsql & intInOutType & ","

            strsql = strsql & "'" & escapeSQL(strDataKind) & "',"
            strsql = strsql & recodeCount & ","
            strsql = strsql & "'" & escapeSQL(strFilePath) & "',"
            strsql = strsql & "'" & escapeSQL(strMES) & "',"
            strsql = strsql & "'" & escapeSQL(strVER) & "',"
            strsql = strsql & "'" & Now & "')"

            If DBctl.Execute(strsql) > 0 Then
                MsgBox(DBctl.ERR_MSG)
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If

            '正常終了
            registInOutHistoryNotDBE = strNo

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Overload of the method above that also writes six count columns, the input, update and error
    ''' counts each as a P and C pair, between IOH_DATA_LENGTH and IOH_DATA_FILE. When either list
    ''' is edited, the column list and the VALUES list must be changed in the same order.
    ''' </summary>
    Public Function registInOutHistoryNotDBE(ByVal intOnlineType As Integer, ByVal intInOutType As Integer, ByVal strDataKind As String, ByVal recodeCount As Long, ByVal inputPCount As Long, ByVal inputCCount As Long, ByVal updatePCount As Long, ByVal updateCCount As Long, ByVal errorPCount As Long, ByVal errorCCount As Long, ByVal strFilePath As String, ByVal strMessage As String, Optional ByVal intLevel As Integer = 0) As String
        '****************************************************
        '*入出力処理完了時点のデータをINSERT
        '**************************************************** 
        Dim strNo As String
        Dim strsql As String
        Dim strVER As String
        Dim strMES As String

        Try

            strVER = getVersion()
            strMES = Mid(strMessage, 1, 250)

            'OverAllNoセット
            strNo = getManageNo()

            strsql = "INSERT INTO INOUT_HISTORY ("

            strsql = strsql & "IOH_NO,IOH_CHAIN_CD,IOH_CHAIN_NAME,IOH_CLAIM_CD,IOH_CLAIM_NAME,IOH_LEVEL,IOH_ONLINE,IOH_INOUT,"
            strsql = strsql & "IOH_DATA_KIND,IOH_DATA_LENGTH,IOH_INPUT_P_COUNT,IOH_INPUT_C_COUNT,"
            strsql = strsql & "IOH_UPDATE_P_COUNT,IOH_UPDATE_C_COUNT, IOH_ERROR_P_COUNT,"
            strsql = strsql & "IOH_ERROR_C_COUNT,IOH_DATA_FILE,IOH_MESSAGE,IOH_EXTRA_TEXT1,IOH_ADD_DATE)"


            strsql = strsql & " VALUES ('" & strNo & "',"
            strsql = strsql & "'" & escapeSQL(strChainCode) & "',"
            strsql = strsql & "'" & escapeSQL(strChainName) & "',"
            strsql = strsql & "'" & escapeSQL(strUserCode) & "',"
            strsql = strsql & "'" & escapeSQL(strUserName) & "',"

            strsql = strsql & intLevel & ","
            strsql = strsql & intOnlineType & ","
            strsql = strsql & intInOutType & ","

            strsql = strsql & "'" & escapeSQL(strDataKind) & "',"
            strsql = strsql & recodeCount & ","
            strsql = strsql & inputPCount & ","
            strsql = strsql & inputCCount & ","
            strsql = strsql & updatePCount & ","
            strsql = strsql & updateCCount & ","
            strsql = strsql & errorPCount & ","
            strsql = strsql & errorCCount & ","
            strsql = strsql & "'" & escapeSQL(strFilePath) & "',"
            strsql = strsql & "'" & escapeSQL(strMES) & "',"
            strsql = strsql & "'" & escapeSQL(strVER) & "',"
            strsql = strsql & "'" & Now & "')"

            If DBctl.Execute(strsql) > 0 Then
                MsgBox(DBctl.ERR_MSG)
                Throw New Exception("[通信履歴格納処理]SQL実行エラー")
            End If

            '正常終了
            registInOutHistoryNotDBE = strNo

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns VERSION from the first row of the BASIC_INFO table in the version XML, or 不明. It
    ''' returns 不明 when the path is empty, the file is missing, the table has no rows, the value is
    ''' empty, or reading throws. A file without a BASIC_INFO table also gives 不明: Tables returns
    ''' Nothing, Select then throws, and the catch handles it. Every NotDBE insert calls this, so
    ''' the file is read again each time.
    ''' </summary>
    Private Function getVersion() As String

        Dim strResult As String = String.Empty
        Dim strDefalt As String = "不明"

        Try

            ' バージョン情報の取得
            Dim strPath As String = getVersionFilePath()
            If strPath = String.Empty Then
                Return strDefalt
            End If
            If Not File.Exists(strPath) Then
                Return strDefalt
            End If

            ' バージョンファイルの読込
            Dim ds As New DataSet()
            ' ReadXml infers the tables from the file's elements, so BASIC_INFO and VERSION exist
            ' only when the XML contains elements with those names.
            ds.ReadXml(strPath)

            ' バージョン情報取得
            Dim dr As DataRow() = ds.Tables("BASIC_INFO").Select()
            If dr.Length = 0 Then
                Return strDefalt
            End If
            strResult = dr(0)("VERSION").ToString

            ' 空の場合
            If strResult = String.Empty Then
                Return strDefalt
            End If

            ' データセット破棄
            ds.Dispose()

            Return strResult

        Catch ex As Exception

            Return strDefalt

        End Try

    End Function

    Private Function getVersionFilePath() As String

        Try

            ' Resolves the location of the assembly that called this method, takes the folder
            ' containing it, and then that folder's parent. For example, an assembly in …\app\bin
            ' gives …\app\conf\IT2System.xml. Any exception gives an empty string, which
            ' getVersion turns into 不明.
            Return Path.Combine(Path.Combine(Path.GetDirectoryName(Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly().Location).FullName), c_CONF), c_VERSION_FILE)

        Catch ex As Exception

            Return String.Empty

        End Try

    End Function


End Class

' Appends one scheduler history record per call to one of two .mdb databases, kept in an mdb
' folder inside the parent of the calling assembly's folder. Callers set the CHAIN_CODE,
' CHAIN_NAME, USER_CODE and USER_NAME fields first. WriteHistoryForIT2History then writes a
' PROC_HISTORY row, and WriteHistoryForiteranMDB writes an ITCOPH row. Each write refreshes the
' two path fields, opens the database through clsdbctl, builds a literal INSERT with single quotes
' doubled, runs it inside a transaction and closes the connection. The PROC_HISTORY row also
' carries a number from GetManageNo and a version text read from conf\IT2System.xml, or a fixed
' fallback text when that file cannot be read.
Imports TelteVik

Public Class clsScheduleHistory

    ''' <summary>
    ''' Column order of the PROC_HISTORY insert. WriteHistoryForIT2History appends its 15 values by
    ''' position, so adding or moving a name here means changing the value list to match.
    ''' </summary>
    Private colIT2History() As String = {"PH_NO", "PH_CHAIN_CD", "PH_CHAIN_NAME", _
                                          "PH_CLAIM_CD", "PH_CLAIM_NAME", "PH_LEVEL", _
                                          "PH_PROC_TYPE", "PH_PROC_NAME", "PH_PROC_CONTENTS", _
                                          "PH_EXTRA_TEXT1", "PH_EXTRA_TEXT2", _
                                          "PH_EXTRA_NUM1", "PH_EXTRA_NUM2", "PH_ADD_DATE", "CH_PROGRAM_ID"}
    ''' <summary>
    ''' Seven ITCOPH columns, matched one to one by position with the values built in
    ''' WriteHistoryForiteranMDB.
    ''' </summary>
    Private coliteran() As String = {"OPH_ADD_DT", "OPH_SYA_CD", "OPH_SYA_NM", _
                                        "OPH_TRI_CD", "OPH_TRI_NM", _
                                        "OPH_OP_NM", "OPH_OP_MSG"}
    ''' <summary>
    ''' Per-instance counter behind GetManageNo. A fresh instance starts at 0, so its first number
    ''' ends in 999, and two instances can produce the same number within one second.
    ''' </summary>
    Public strSystemCount As Long = 0

    ''' <summary>
    ''' Both paths stay empty until getHistoryFilePath runs, and each write method calls it before
    ''' using them.
    ''' </summary>
    Private HISTORY_PATH_BMS As String
    Private HISTORY_PATH_NOT_BMS As String

    Private Const c_CONF = "conf"
    Private Const c_MDB = "mdb"

    Private Const c_VERSION_FILE = "IT2System.xml"
    Private Const c_BMS_HISTORY_FILE = "IT2history.mdb"
    Private Const c_NOT_BMS_HISTORY_FILE = "quateren.mdb"

    ''' <summary>
    ''' Written into every record at the time of the call, with single quotes doubled. Set these
    ''' before calling either write method.
    ''' </summary>
    Public CHAIN_CODE As String
    Public CHAIN_NAME As String
    Public USER_CODE As String
    Public USER_NAME As String

    Public Sub New()
        CHAIN_CODE = String.Empty
        CHAIN_NAME = String.Empty
        USER_CODE = String.Empty
        USER_NAME = String.Empty
    End Sub


    ''' <summary>
    ''' Returns False when the history path cannot be built. A non-zero Execute result only shows a
    ''' message box. An exception during Execute is rolled back and swallowed, so neither case
    ''' raises to the caller; both return False. Errors while opening the database are rethrown wrapped.
    ''' </summary>
    Public Function WriteHistoryForIT2History(ByVal strContents As String) As Boolean

        Try
            Dim buf As New clsdbctl
            If Not getHistoryFilePath() Then
                Return False
            End If
            ' Points clsdbctl at IT2history.mdb. A DBOpen failure happens outside the inner Try,
            ' so it reaches the outer Catch, which rethrows it wrapped.
            buf.strDBpath = HISTORY_PATH_BMS
            buf.DBOpen()
            Dim manageNo As String = GetManageNo()
            Dim version As String = getVersion()
            Dim strInsertSQL As String = "INSERT INTO PROC_HISTORY("
            strInsertSQL = strInsertSQL & String.Join(", ", colIT2History)
            strInsertSQL = strInsertSQL & ") VALUES("
            ' The number goes in without quote doubling because GetManageNo returns digits only.
            strInsertSQL = strInsertSQL & "'" & manageNo & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(CHAIN_CODE, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(CHAIN_NAME, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(USER_CODE, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(USER_NAME, "'", "''") & "',"
            ' PH_LEVEL and PH_PROC_TYPE are written as unquoted numeric zero, and so are
            ' PH_EXTRA_NUM1 and PH_EXTRA_NUM2 below.
            strInsertSQL = strInsertSQL & "0,"
            strInsertSQL = strInsertSQL & "0,"
            strInsertSQL = strInsertSQL & "'" & "スケジューラ" & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(strContents, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(version, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & DBNull.Value & "',"
            strInsertSQL = strInsertSQL & "" & Convert.ToInt32(0) & ","
            strInsertSQL = strInsertSQL & "" & Convert.ToInt32(0) & ","
            ' PH_ADD_DATE reads the clock again here, so it can differ by a second from the time
            ' inside the management number.
            strInsertSQL = strInsertSQL & "'" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "',"
            strInsertSQL = strInsertSQL & "'" & DBNull.Value & "'"
            strInsertSQL = strInsertSQL & ")"
            ' The transaction starts only after the SQL is built, and it is committed only when
            ' Execute returns 0.
            buf.BeginTrans()
            Try
                If buf.Execute(strInsertSQL) = 0 Then
                    buf.CommitTrans()
                    Return True
                Else
                    ' After the message, the code falls through to the end of the function, which
                    ' returns False once Finally has closed the database.
                    MsgBox(buf.ERR_MSG)
                End If
            Catch ex As Exception
                buf.RollbackTrans()
            Finally
                ' Runs on every path, including after Return True, so each call opens and closes
                ' its own connection.
                buf.DBClose()
            End Try
        Catch ex As Exception
            Throw New Exception("履歴書込エラー : WriteHistoryForIT2History" & System.Environment.NewLine & ex.Message.ToString)
        End Try
    End Function

    Private Function GetManageNo() As String
        Try
            ' The suffix runs down from 999, so that it does not meet the numbers that the session's
            ' own history writer (061 clsRegistHistory, counting up from 001) takes in the same
            ' second. Mid from position 4 drops the first three year digits and keeps 11
            ' characters, so the number is 14 characters long.
            If strSystemCount >= 1000 Then strSystemCount = 0
            ' With the reset above, the counter runs from 1 to 1000, giving suffixes 999 down to
            ' 000. The next call resets it and gives 999 again.
            strSystemCount += 1
            Return Mid(Now.ToString("yyyyMMddHHmmss"), 4) & Right(Format(1000 - strSystemCount, "000"), 3)
        Catch ex As Exception
            Throw New Exception("管理番号取得エラー : GetManageNo" & System.Environment.NewLine & ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Writes the same caller fields to ITCOPH in quateren.mdb, with the current time first and a
    ''' fixed operator name. Errors are handled as in WriteHistoryForIT2History: it returns False on
    ''' a path failure, an execute error or a swallowed exception, and rethrows open errors wrapped.
    ''' </summary>
    Public Function WriteHistoryForiteranMDB(ByVal strContents As String) As Boolean

        Try
            Dim buf As New clsdbctl
            If Not getHistoryFilePath() Then
                Return False
            End If
            buf.strDBpath = HISTORY_PATH_NOT_BMS
            buf.DBOpen()
            Dim manageNo As String = GetManageNo()
            Dim version As String = getVersion()
            Dim strInsertSQL As String = "INSERT INTO ITCOPH("
            strInsertSQL = strInsertSQL & String.Join(", ", coliteran)
            strInsertSQL = strInsertSQL & ") VALUES("
            strInsertSQL = strInsertSQL & "'" & Now.ToString("yyyy/MM/dd HH:mm:ss") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(CHAIN_CODE, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(CHAIN_NAME, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(USER_CODE, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(USER_NAME, "'", "''") & "',"
            strInsertSQL = strInsertSQL & "'" & "スケジューラ" & "',"
            strInsertSQL = strInsertSQL & "'" & Replace(strContents, "'", "''") & "'"
            strInsertSQL = strInsertSQL & ")"
            buf.BeginTrans()
            Try
                If buf.Execute(strInsertSQL) = 0 Then
                    buf.CommitTrans()
                    Return True
                Else
                    MsgBox(buf.ERR_MSG)
                End If
            Catch ex As Exception
                buf.RollbackTrans()
            Finally
                buf.DBClose()
            End Try
        Catch ex As Exception
            Throw New Exception("履歴書込エラー : WriteHistoryForiteranMDB" & System.Environment.NewLine & ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns the VERSION value of the first BASIC_INFO row in the version file. It returns the
    ''' fixed text in strReturn instead when the path is empty, the file is missing, there is no
    ''' row, the value is empty, or reading throws, for example when the file has no BASIC_INFO
    ''' table.
    ''' </summary>
    Private Function getVersion() As String
        Dim strVersionFilePath As String

        Dim strVersion As String = String.Empty
        Dim strReturn As String = "不明"
        Try
            strVersionFilePath = getVersionFilePath()
            If strVersionFilePath = String.Empty Then
                Return strReturn
            End If
            If Not System.IO.File.Exists(strVersionFilePath) Then
                Return strReturn
            End If
            Dim BasicInfoDs As New DataSet
            BasicInfoDs.ReadXml(strVersionFilePath)
            Dim cDr() As DataRow = BasicInfoDs.Tables("BASIC_INFO").Select
            If cDr.Length = 0 Then
                Return strReturn
            End If
            strVersion = cDr(0)("VERSION").ToString
            If strVersion = String.Empty Then
                Return strReturn
            End If
            BasicInfoDs.Dispose()
            Return strVersion
        Catch ex As Exception
            Return strReturn
        End Try
    End Function

    ''' <summary>
    ''' Builds the conf\IT2System.xml path in the parent of the calling assembly's folder, so
    ''' ...\App\bin\Lib.dll gives ...\App\conf\IT2System.xml. Any exception yields String.Empty,
    ''' which getVersion treats as an unknown version.
    ''' </summary>
    Private Function getVersionFilePath() As String
        Dim strPath As String
        Dim strPathDirectory As String
        Try
            strPath = System.Reflection.Assembly.GetCallingAssembly.Location
            strPathDirectory = System.IO.Path.GetDirectoryName(System.IO.Directory.GetParent(strPath).FullName)
            Return System.IO.Path.Combine(System.IO.Path.Combine(strPathDirectory, c_CONF), c_VERSION_FILE)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Sets both path fields as a side effect, resolved the same way as getVersionFilePath. For
    ''' example, ...\App\bin\Lib.dll gives ...\App\mdb\IT2history.mdb and ...\App\mdb\quateren.mdb.
    ''' </summary>
    Private Function getHistoryFilePath() As Boolean
        Dim strDirectory As String

        Try
            strDirectory = System.Reflection.Assembly.GetCallingAssembly.Location
            strDirectory = System.IO.Directory.GetParent(strDirectory).FullName
            strDirectory = System.IO.Path.GetDirectoryName(strDirectory)

            ' Both files share the same mdb folder; only the file name differs.
            HISTORY_PATH_BMS = System.IO.Path.Combine(System.IO.Path.Combine(strDirectory, c_MDB), c_BMS_HISTORY_FILE)
            HISTORY_PATH_NOT_BMS = System.IO.Path.Combine(System.IO.Path.Combine(strDirectory, c_MDB), c_NOT_BMS_HISTORY_FILE)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

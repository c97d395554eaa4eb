' Provides the support form's helper routines: an operation-history insert into an Access
' database, copying the mdb folder into rotated backups, running batches of SQL in one
' transaction, and building UPDATE fragments from settings rows in a DataSet. It also reads a
' version string from an XML file next to the program, and loads and lists tax-rate settings kept
' in two per-folder XML files. registProcHistory depends on getManageNo, the shared counter
' strSystemCount, getVersion and the history table already loaded into dsXML. getUpdateString
' gathers its column names through getPropertyColNames and getUpdateInfo.
Imports System.Xml
Imports System.IO
Imports System.Reflection

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' getVersionFilePath joins these two names onto the folder above the executing assembly's
    ''' folder to find the version file.
    ''' </summary>
    Private Const c_CONF As String = "conf"
    Private Const c_VERSION_FILE As String = "IT2System.xml"

    '------システム管理情報テーブル値保持

    '消費税率設定テーブル
    Private Const confPath10000 As String = "conf\10000"
    ''' <summary>
    ''' Both folders are joined onto strMyPath; dispTaxSettings loads a settings set only when its
    ''' folder exists.
    ''' </summary>
    Private Const confPath10001 As String = "conf\10001"
    Private Const taxSetFileName As String = "TaxSettings.xml"
    ''' <summary>
    ''' Full paths of the two tax settings files; showTaxList checks them to decide which dataset to
    ''' list, and a VB string left as Nothing compares equal to String.Empty there.
    ''' </summary>
    Private taxSetFile10000 As String
    Private taxSetFile10001 As String

#Region "プロセス履歴用"
    ''' <summary>
    ''' プロセス履歴登録処理
    ''' </summary>
    ''' <param name="strTitle">処理概要</param>
    ''' <param name="strContents">処理内容</param>
    ''' <remarks></remarks>
    Public Function registProcHistory(ByVal strTitle As String, _
                                      ByVal strContents As String, _
                                      Optional ByVal intLevel As Integer = 0) As Boolean

        ' The row goes to the database file named in the first row of dsXML's HistoryInfo table; a
        ' missing table makes the method return False before any connection is opened.
        Dim con As OleDbConnection = Nothing
        Dim scmd As OleDbCommand = Nothing
        Dim sql As String   'SQL分格納先
        Dim strManageNo As String
        Dim strProcContents As String
        Dim strChainCode As String = String.Empty
        Dim strChainName As String = String.Empty
        Dim strClaimCode As String = String.Empty
        Dim strClaimName As String = String.Empty
        Dim strMdbName As String = String.Empty
        Dim strMdbPath As String
        Dim strVersion As String

        ' Every failure inside this Try returns False and is never rethrown, so a history write
        ' that fails never stops the caller's own work.
        Try
            '処理内容を論理長にあわせる
            strProcContents = Mid(strContents, 1, 70)

            'ログインしたチェーン／クライアント情報
            strChainCode = CodeListValue(getStringItem(cboSendChain.SelectedItem), 0)
            ' Field 0 of each selected combo item becomes the code column and field 1 the name
            ' column, for both the chain and the user lists.
            strChainName = CodeListValue(getStringItem(cboSendChain.SelectedItem), 1)
            strClaimCode = CodeListValue(getStringItem(cboSendUser.SelectedItem), 0)
            strClaimName = CodeListValue(getStringItem(cboSendUser.SelectedItem), 1)
            strVersion = getVersion()

            If Not dsXML.Tables.Contains("HistoryInfo") Then
                Return False
            End If

            '更新対象のMDB名取得
            strMdbName = dsXML.Tables("HistoryInfo").Rows(0)("DB_NAME")

            'MDBパス設定
            strMdbPath = Nothing
            strMdbPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & MDB_DIR & strMdbName

            con = New OleDbConnection(strMdbPath)
            'DBオープン
            con.Open()
            scmd = con.CreateCommand()

            ' Each call advances the shared counter, so the history number is taken only once the
            ' insert is about to be built.
            strManageNo = getManageNo()
            sql = "INSERT INTO PROC_HISTORY ("
            sql &= "PH_NO" _
                 & ",PH_CHAIN_CD" _
                 & ",PH_CHAIN_NAME" _
                 & ",PH_CLAIM_CD" _
                 & ",PH_CLAIM_NAME" _
                 & ",PH_LEVEL" _
                 & ",PH_PROC_NAME" _
                 & ",PH_PROC_CONTENTS" _
                 & ",PH_EXTRA_TEXT1" _
                 & ",PH_ADD_DATE)"
            ' OLE DB matches "?" markers by position, not by name, so the AddWithValue calls below
            ' must stay in the same order as this column list.
            sql &= " VALUES (?,?,?,?,?,?,?,?,?,?)"

            scmd.CommandText = sql
            scmd.Parameters.AddWithValue("@PH_NO", strManageNo)
            scmd.Parameters.AddWithValue("@PH_CHAIN_CD", strChainCode)
            scmd.Parameters.AddWithValue("@PH_CHAIN_NAME", strChainName)
            scmd.Parameters.AddWithValue("@PH_CLAIM_CD", strClaimCode)
            scmd.Parameters.AddWithValue("@PH_CLAIM_NAME", strClaimName)
            scmd.Parameters.AddWithValue("@PH_LEVEL", intLevel)
            scmd.Parameters.AddWithValue("@PH_PROC_NAME", If(strTitle, String.Empty))
            scmd.Parameters.AddWithValue("@PH_PROC_CONTENTS", If(strProcContents, String.Empty))
            scmd.Parameters.AddWithValue("@PH_EXTRA_TEXT1", strVersion)
            ' The add date is stored as the text form of the current time, so its format follows
            ' the machine's culture settings.
            scmd.Parameters.AddWithValue("@PH_ADD_DATE", CStr(Now()))
            Dim tran As OleDbTransaction
            tran = con.BeginTransaction

            'コマンドオブジェクトとトランザクションを関連付けるように設定
            scmd.Transaction = tran
            Try
                ' A negative row count or an OleDbException rolls the transaction back and returns
                ' False; Commit is reached only after a successful insert.
                If scmd.ExecuteNonQuery < 0 Then
                    Return False
                End If
            Catch ex As OleDbException
                tran.Rollback()
                Return False
            End Try
            tran.Commit()
            Return True
        Catch ex As Exception
            Return False
        Finally

            ' The Finally block runs on every path, including the early returns, so the connection
            ' opened above is always closed.
            If Not IsNothing(scmd) Then
                scmd.CommandText = Nothing
                scmd = Nothing
            End If
            If Not IsNothing(con) Then
                con.Close()
                con = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' 管理番号採番処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getManageNo() As String

        ' The number is the 14-character timestamp from its 4th character on (11 characters)
        ' followed by the last three digits of the counter, giving 14 characters in all.
        Try
            '処理通番が上限の場合最小値に戻す
            If strSystemCount >= 1000 Then
                ' Counter trace: 998 gives "998"; 999 goes to 1000, whose last three digits are
                ' "000"; on the next call 1000 is reset to 0 and then incremented, giving "001".
                strSystemCount = 0
            End If
            '通番更新
            strSystemCount += 1

            '管理番号作成
            getManageNo = Mid(Format(Now, "yyyyMMddHHmmss"), 4) & Microsoft.VisualBasic.Strings.Right(Format(strSystemCount, "000"), 3)

        Catch ex As Exception
            Throw ex
        End Try

    End Function


#End Region

    ''' <summary>
    ''' MDB退避処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getMDBBackup() As Boolean

        ' The copy goes to strMyPath\wk\backup\mdb_backup\<timestamp>_MDB; each missing level of
        ' that path is created first.
        Try

            Dim existsDirectorys() As String = Nothing '存在するディレクトリリスト
            Dim delDirectorytime As Date = Nothing '削除対象のディレクトリ作成日時整理
            Dim delDirectoryPath As String = String.Empty '削除対象のディレクトリパス整理
            Dim mdbDirectoryPath As String = Path.Combine(strMyPath, "mdb") 'MDB格納先のパス
            Dim backUpDirectoryPath As String = String.Empty 'MDB退避先のパス
            Dim strMakeDirectoryPath As String = String.Empty '最終的に作成したフォルダのパス


            'バックアップ格納場所の作成
            strMakeDirectoryPath = strMyPath & "\wk\"
            strMakeDirectoryPath = Path.Combine(strMakeDirectoryPath, "backup")
            If Not Directory.Exists(strMakeDirectoryPath) Then
                Directory.CreateDirectory(strMakeDirectoryPath)
            End If

            strMakeDirectoryPath = Path.Combine(strMakeDirectoryPath, "mdb_backup")
            If Not Directory.Exists(strMakeDirectoryPath) Then
                Directory.CreateDirectory(strMakeDirectoryPath)
            End If

            ' The folder list is read before the new copy exists, so the new folder is never
            ' picked as the oldest one to delete.
            backUpDirectoryPath = Path.Combine(strMakeDirectoryPath, Format(Now, "yyyyMMddHHmmss") & "_MDB")
            '存在するディレクトリを取得
            existsDirectorys = Directory.GetDirectories(strMakeDirectoryPath)

            'ディレクトリ数が2より大きい場合、削除対象を選出1個目を削除
            If existsDirectorys.Length > 2 Then
                For Each backDir As String In existsDirectorys
                    ' delDirectorytime starts as Date.MinValue, which no creation time is earlier
                    ' than, so the empty-path test is what lets the first folder become the first
                    ' candidate.
                    If delDirectoryPath = String.Empty OrElse delDirectorytime > Directory.GetCreationTime(backDir) Then
                        delDirectorytime = Directory.GetCreationTime(backDir)
                        delDirectoryPath = backDir
                    End If
                Next

                ' Only one folder, the one with the earliest creation time, is removed per call.
                ' With three existing folders one is deleted and the new copy makes three again;
                ' with two, nothing is deleted and the new copy also makes three.
                Directory.Delete(delDirectoryPath, True)
            End If


            'MDBをコピー
            Call CopyDirectory(mdbDirectoryPath, backUpDirectoryPath)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies a folder tree recursively, overwriting files of the same name. A missing source
    ''' folder returns without copying anything, and any failure is rethrown wrapped with its
    ''' message and stack trace.
    ''' </summary>
    Private Sub CopyDirectory(ByVal sourceDirPath As String, _
                      ByVal destDirPath As String)
        Try
            Dim targetDirectory As String = Path.GetFileName(sourceDirPath)
            If Not Directory.Exists(sourceDirPath) Then Exit Sub

            ' If the destination already exists, read-only flags are cleared throughout it first,
            ' so File.Copy with overwrite can replace those files.
            If Not Directory.Exists(destDirPath) Then
                Directory.CreateDirectory(destDirPath)
            Else
                '読み取り専用ファイルを通常のファイルにする
                RemoveReadonlyAttribute(destDirPath)
            End If

            'ディレクトリ内のすべてファイルをコピー
            Dim srcFiles() As String = Directory.GetFiles(sourceDirPath)
            For Each srcFilePath As String In srcFiles
                Dim targetFileName As String = Path.GetFileName(srcFilePath)
                ' Files are copied before subfolders, and each copied file then has its attributes
                ' set to Normal, so later runs can overwrite it.
                System.IO.File.Copy(srcFilePath, System.IO.Path.Combine(destDirPath, targetFileName), True)
                '読み取り専用属性などが付加されていた場合を考慮に入れ、通常属性をセット
                System.IO.File.SetAttributes(System.IO.Path.Combine(destDirPath, targetFileName), System.IO.FileAttributes.Normal)
            Next

            'ディレクトリ内のすべてディレクトリをコピー
            '再帰処理
            Dim srcDirs() As String = Directory.GetDirectories(sourceDirPath)
            For Each srcDirPath As String In srcDirs
                Dim targetDir As String = Path.GetFileName(srcDirPath)
                Call CopyDirectory(srcDirPath, Path.Combine(destDirPath, targetDir))
            Next
        Catch ex As Exception
            Throw New Exception("ファイルのコピーエラー : CopyDirectory" & Environment.NewLine _
                                & ex.Message.ToString & Environment.NewLine & ex.StackTrace.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets attributes to Normal on the folder and on each file that has ReadOnly set, then
    ''' recurses into every subfolder; Normal replaces all other attributes too, such as Hidden.
    ''' </summary>
    Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)

        Try
            Dim info As DirectoryInfo
            'ディレクトリの長のReadOnly属性をはずす
            info = New DirectoryInfo(dirPath)
            If (info.Attributes And FileAttributes.ReadOnly) = FileAttributes. _
                    ReadOnly Then
                ' Assigning Normal clears every attribute flag, not only ReadOnly.
                info.Attributes = FileAttributes.Normal '読み取り専用属性を解除
            End If

            '下にある全ファイルのReadOnly属性をはずす
            Dim fi As FileInfo
            For Each fi In info.GetFiles()
                If (fi.Attributes And FileAttributes.ReadOnly) = FileAttributes. _
                        ReadOnly Then
                    fi.Attributes = FileAttributes.Normal '読み取り専用属性を解除
                End If
            Next

            '下にある全ディレクトリに対して再帰的に呼び出す
            Dim d As String
            For Each d In System.IO.Directory.GetDirectories(dirPath)
                RemoveReadonlyAttribute(d)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' SQL一括実行処理
    ''' </summary>
    ''' <param name="SQLArray">SQLの配列</param>
    ''' <param name="dbCon">DBコネクション</param>
    ''' <param name="dbCmd">DBコマンド</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExecuteSQLAry(ByVal SQLArray As ArrayList, _
                                     ByVal dbCon As OleDbConnection, _
                                     ByVal dbCmd As OleDbCommand) As Boolean

        Try

            Dim tran As OleDbTransaction '//トランザクション管理

            ' The caller must pass a connection that is already open and a command made from it;
            ' all the statements share this one transaction.
            tran = dbCon.BeginTransaction()
            dbCmd.Transaction = tran

            For Each str As String In SQLArray

                dbCmd.CommandText = str
                dbCmd.Transaction = tran

                Try
                    ' The first statement that returns a negative count or throws an
                    ' OleDbException shows the failing SQL, rolls back everything run so far and
                    ' returns False, so no later statement runs.
                    If dbCmd.ExecuteNonQuery() < 0 Then
                        MsgBox("SQL実行に失敗しました" & vbCrLf & str, MsgBoxStyle.Exclamation, "更新処理")
                        tran.Rollback()
                        Return False
                    End If

                Catch ex As OleDbException

                    '//SQL実行でエラーが発生した場合はロールバックする
                    MsgBox("SQL実行に失敗しました" & vbCrLf & ex.Message & vbCrLf & str, MsgBoxStyle.Exclamation, "更新処理")
                    tran.Rollback()
                    Return False

                End Try

            Next

            ' Reached only after every statement in the list has run, so the batch is committed
            ' all together or not at all.
            tran.Commit()
            Return True

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' データテーブル行の予約送信補正情報を取得
    ''' </summary>
    ''' <param name="dr">補正対象のデータテーブル行データ</param>
    ''' <param name="tableName">補正対象テーブル名</param>
    ''' <param name="colName">送信対象日付の補正対象項目名</param>     
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getDrBaseInfo(ByVal dr As DataRow, _
                                   ByRef tableName As String, _
                                   ByRef colName As String, _
                                   ByRef chainColName As String, _
                                   ByRef UserColName As String) As Boolean

        ' The four columns are checked in this order, and the first empty one stops with a message
        ' and False. ByRef values before it are already set and later ones are left unchanged; a
        ' missing column throws and is rethrown.
        Try

            '対象テーブル名を取得
            If GetStringItem(dr("TABLE_NAME")) <> String.Empty Then
                tableName = GetStringItem(dr("TABLE_NAME"))
            Else
                MsgBox("[TABLE_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            '補正対象のカラム名取得
            If GetStringItem(dr("SEND_DATE_COL_NAME")) <> String.Empty Then
                colName = GetStringItem(dr("SEND_DATE_COL_NAME"))
            Else
                MsgBox("[SEND_DATE_COL_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            If GetStringItem(dr("CHAIN_COL")) <> String.Empty Then
                chainColName = GetStringItem(dr("CHAIN_COL"))
            Else
                MsgBox("[CHAIN_COL]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            If GetStringItem(dr("USER_COL")) <> String.Empty Then
                UserColName = GetStringItem(dr("USER_COL"))
            Else
                MsgBox("[USER_COL]が定義されていません", MsgBoxStyle.Exclamation, "送信日取得")
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' データテーブル行の予約送信補正情報（更新先追記文字列）を取得
    ''' </summary>
    ''' <param name="dr">補正対象のデータテーブル行データ</param>
    ''' <param name="strSQL"></param>
    ''' <remarks></remarks>
    Private Sub getUpdateString(ByVal dr As DataRow, _
                                ByRef strSQL As String)

        Try

            ' The time is taken once, so every system-date column in a single statement gets the
            ' same value.
            Dim nowTime As Date = Now
            Dim nullUpdateColAry As ArrayList = New ArrayList()
            Dim sysDateUpdateColAry As ArrayList = New ArrayList()
            Dim updateColInfo As Hashtable = New Hashtable()

            nullUpdateColAry = getPropertyColNames(dr, "NULL_UPDATE_COL_INFO")
            sysDateUpdateColAry = getPropertyColNames(dr, "SYS_DATE_UPDATE_COL_INFO")

            updateColInfo = getUpdateInfo(dr)

            'NULLクリア対象がある場合追記分に追記
            If nullUpdateColAry IsNot Nothing AndAlso nullUpdateColAry.Count > 0 Then

                For cnt As Integer = 0 To nullUpdateColAry.Count - 1
                    ' Each fragment begins with a comma, so strSQL must already hold an UPDATE
                    ' with at least one SET assignment. For example, "UPDATE T SET A = 1" with
                    ' NULL column B and text entry C = x becomes "UPDATE T SET A = 1, B = NULL, C
                    ' = 'x'".
                    strSQL &= ", " & getStringItem(nullUpdateColAry(cnt)) & " = NULL"
                Next

            End If

            If sysDateUpdateColAry IsNot Nothing AndAlso sysDateUpdateColAry.Count > 0 Then

                For cnt As Integer = 0 To sysDateUpdateColAry.Count - 1
                    ' Dates are written as Jet literals enclosed in #, in year/month/day time
                    ' order.
                    strSQL &= ", " & getStringItem(sysDateUpdateColAry(cnt)) & " = #" & Format(nowTime, "yyyy/MM/dd HH:mm:ss") & "#"
                Next

            End If
            'UPDATE対象がある場合追記分に追記
            If updateColInfo IsNot Nothing AndAlso updateColInfo.Count > 0 Then

                ' Hashtable enumeration order is not defined, so these assignments may appear in
                ' any order after the NULL and date columns.
                For Each strKey As String In updateColInfo.Keys
                    strSQL &= ", " & strKey & " = " & getStringItem(updateColInfo.Item(strKey))
                Next

            End If

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Arraylistにテーブル項目データを登録
    ''' </summary>
    ''' <param name="targetDr"></param>
    ''' <param name="tagName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getPropertyColNames(ByVal targetDr As DataRow, ByVal tagName As String) As ArrayList

        Try

            ' Child rows are found through the relation that DataSet.ReadXml builds for nested
            ' elements, named parent_child; here the parent is ReSendInfo.
            Dim resultAry As New ArrayList()

            '第一階層の場合
            If Not targetDr.Table.ChildRelations.Contains("ReSendInfo_" & tagName) Then
                ' Returns Nothing rather than an empty list when the relation is absent, which is
                ' why getUpdateString checks IsNot Nothing before Count.
                Return Nothing
            End If

            Dim drs() As DataRow = targetDr.GetChildRows("ReSendInfo_" & tagName)
            Dim childDr As DataRow

            For Each childDr In drs
                resultAry.Add(GetStringItem(childDr("COL_NAME")))
            Next

            Return resultAry

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' アップデート用テーブルのタグ情報を取得
    ''' </summary>
    ''' <param name="targetDr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getUpdateInfo(ByVal targetDr As DataRow) As Hashtable

        Try
            Dim resultTbl As New Hashtable()

            '第一階層の場合
            If Not targetDr.Table.ChildRelations.Contains("ReSendInfo_UPDATE_COL_INFO") Then
                Return Nothing
            End If


            'アップデートノード上を通る場合は下位階層のデータを追記する
            Dim drs() As DataRow = targetDr.GetChildRows("ReSendInfo_UPDATE_COL_INFO")
            Dim childDr As DataRow

            For Each childDr In drs
                ' TYPE "0" wraps the value in single quotes as a text literal; any other TYPE
                ' inserts the value unquoted as an SQL expression. A COL_NAME that appears twice
                ' makes Hashtable.Add throw, and the exception is rethrown.
                If GetStringItem(childDr("TYPE")) = "0" Then
                    resultTbl.Add(GetStringItem(childDr("COL_NAME")), "'" & GetStringItem(childDr("VALUE")) & "'")
                Else
                    resultTbl.Add(GetStringItem(childDr("COL_NAME")), (GetStringItem(childDr("VALUE"))))
                End If
            Next

            Return resultTbl

        Catch ex As Exception
            Throw ex
        End Try


    End Function

#Region "データteble値"
    ''' <summary>
    ''' オブジェクトをStringとして取得
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetStringItem(ByVal obj As Object) As String
        ' VB names are case-insensitive, so the getStringItem calls elsewhere in this class reach
        ' this method. DBNull returns an empty string, and Nothing also ends as an empty string
        ' because the ToString call fails into the Catch.
        Try

            If IsDBNull(obj) Then
                Return String.Empty
            End If

            Return obj.ToString

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' オブジェクトを数字型として取得
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try

            Dim intValue As Integer = 0

            If IsDBNull(obj) Then
                Return 0
            End If

            ' The object is converted to a string for TryParse, so "12" gives 12, while "12.5" or
            ' text gives 0.
            If Integer.TryParse(obj, intValue) Then
                Return intValue
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' オブジェクトを以下型として取得
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDateItem(ByVal obj As Object) As Date
        Try
            Dim dtValue As Date = Nothing

            ' Date Nothing is Date.MinValue, so callers cannot tell DBNull, unparsable text and a
            ' real minimum date apart.
            If IsDBNull(obj) Then
                Return Nothing
            End If

            If Date.TryParse(obj, dtValue) Then
                Return dtValue
            End If

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region


#Region "バージョン情報"
    ''' <summary>
    ''' バージョン情報を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getVersion() As String

        Dim strVersion As String = String.Empty
        Dim strReVersion As String = "不明"
        Dim versionInfoFilePath As String
        Dim versionInfoDs As System.Data.DataSet

        Try
            '設定ファイルのバージョン情報を取得
            versionInfoFilePath = getVersionFilePath()

            If versionInfoFilePath = String.Empty Then
                Return strReVersion
            End If

            'ファイル存在チェック
            If IO.File.Exists(versionInfoFilePath) = False Then
                Return strReVersion
            End If

            versionInfoDs = New System.Data.DataSet()
            versionInfoDs.ReadXml(versionInfoFilePath)

            ' A file without a BASIC_INFO table makes Tables(...) return Nothing, and the
            ' resulting exception falls through to the "不明" fallback like every other failure.
            Dim drs() As DataRow = versionInfoDs.Tables("BASIC_INFO").Select()

            If drs.Length = 0 Then
                Return strReVersion
            End If

            ' Only the first row's VERSION value is used; registProcHistory stores it in
            ' PH_EXTRA_TEXT1.
            strVersion = drs(0)("VERSION").ToString()

            If strVersion = String.Empty Then
                Return strReVersion
            End If

            versionInfoDs.Dispose()

            Return strVersion

        Catch ex As Exception
            Return strReVersion
        End Try

    End Function

    Private Function getVersionFilePath() As String

        Try
            ' For an assembly at X\bin\app.exe, GetParent gives X\bin, GetDirectoryName gives X,
            ' and the result is X\conf\IT2System.xml.
            Return IO.Path.Combine(IO.Path.Combine(IO.Path.GetDirectoryName(IO.Directory.GetParent(System.Reflection.Assembly _
                                                            .GetCallingAssembly().Location).FullName), c_CONF), c_VERSION_FILE)
        Catch ex As Exception
            Return String.Empty
        End Try


    End Function

#End Region

    ''' <summary>
    ''' Mdb退避/復元ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            Dim process As System.Diagnostics.Process
            ' Starts the backup tool under strMyPath\bin2 with the argument "1" and waits for it
            ' to exit, so this form does not respond until the tool closes.
            process = System.Diagnostics.Process.Start(Path.Combine(strMyPath, "bin2\BackupTool.exe"), CStr(1))
            process.WaitForExit()
            process.Dispose()

        Catch ex As Exception
            MsgBox("退避/復元画面の表示に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    '----------消費税率変更用処理
    ''' <summary>
    ''' 消費税率変更設定情報を表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function dispTaxSettings() As Boolean

        Try

            ' Detaching the checkbox handlers keeps chk_CheckedChanged from firing while the
            ' settings are reloaded; they are attached again only at the end of the successful
            ' path.
            RemoveHandler chk10000.CheckedChanged, AddressOf chk_CheckedChanged
            RemoveHandler chk10001.CheckedChanged, AddressOf chk_CheckedChanged


            Dim taxSetFileDir10000 As String = Path.Combine(strMyPath, confPath10000)
            Dim taxSetFileDir10001 As String = Path.Combine(strMyPath, confPath10001)

            txtTaxRate.Text = String.Empty
            txtChangeDate.Text = String.Empty
            grpTaxInfoEdit.Visible = False

            ' The 10000 set is checked first, and a failure there returns before the 10001 set is
            ' read.
            If Directory.Exists(taxSetFileDir10000) Then

                taxSetFile10000 = Path.Combine(taxSetFileDir10000, taxSetFileName)

                If Not IO.File.Exists(taxSetFile10000) Then
                    ' A missing settings file is created before reading, so ReadXml below always
                    ' has a file to open when the folder exists.
                    CreateTaxSetFile(taxSetFile10000)
                End If

                Try
                    ' A read failure disables adding, binds the grid to the current list-view
                    ' table and returns False.
                    dsTaxSet10000.ReadXml(taxSetFile10000)
                Catch ex As Exception
                    MsgBox("サクラ商事用消費税設定ファイルが破損しています。" & ControlChars.NewLine & _
                           "設定ファイルの読み込みに失敗しました。", MsgBoxStyle.Critical, "消費税率設定ファイル読込")
                    btnAddTaxInfo.Enabled = False
                    Me.dgTaxSetList.DataSource = dsTaxListView.Tables(0)
                    Return False
                End Try

                'テーブルがあるが行数がシステムデフォルト行数以下の場合
                If dsTaxSet10000.Tables.Count = 0 OrElse _
                   dsTaxSet10000.Tables(0).Rows.Count < 2 Then
                    ' A file with no table, or with fewer than two rows in its first table, is
                    ' treated as damaged, with the same disable-and-return handling as a read
                    ' failure.
                    MsgBox("サクラ商事用消費税設定ファイルが破損しています。", MsgBoxStyle.Exclamation, _
                           "消費税率設定ファイル検査")
                    btnAddTaxInfo.Enabled = False
                    Me.dgTaxSetList.DataSource = dsTaxListView.Tables(0)
                    Return False
                End If
            End If

            If Directory.Exists(taxSetFileDir10001) Then
                taxSetFile10001 = Path.Combine(taxSetFileDir10001, taxSetFileName)

                If Not IO.File.Exists(taxSetFile10001) Then
                    CreateTaxSetFile(taxSetFile10001)
                End If

                Try
                    dsTaxSet10001.ReadXml(taxSetFile10001)
                Catch ex As Exception
                    MsgBox("ミドリ商会用消費税設定ファイルが破損しています。" & ControlChars.NewLine & _
                           "設定ファイルの読み込みに失敗しました。", MsgBoxStyle.Critical, "消費税率設定ファイル読込")
                    btnAddTaxInfo.Enabled = False
                    Me.dgTaxSetList.DataSource = dsTaxListView.Tables(0)
                    Return False
                End Try


                'テーブルがあるが行数がシステムデフォルト行数以下の場合
                If dsTaxSet10001.Tables.Count = 0 OrElse _
                   dsTaxSet10001.Tables(0).Rows.Count < 2 Then
                    MsgBox("ミドリ商会用消費税設定ファイルが破損しています。", MsgBoxStyle.Exclamation, "消費税率設定ファイル検査")
                    btnAddTaxInfo.Enabled = False
                    Me.dgTaxSetList.DataSource = dsTaxListView.Tables(0)
                    Return False
                End If

            End If

            ' If neither settings folder was found, both paths count as empty and adding is
            ' disabled; the list below is still rebuilt.
            If taxSetFile10000 = String.Empty AndAlso taxSetFile10001 = String.Empty Then
                btnAddTaxInfo.Enabled = False
            End If

            showTaxList()

            AddHandler chk10000.CheckedChanged, AddressOf chk_CheckedChanged
            AddHandler chk10001.CheckedChanged, AddressOf chk_CheckedChanged

            Return True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "消費税設定")
            Return False
        End Try


    End Function

    Private Sub showTaxList()

        Try

            Dim getDatas() As DataRow

            ' The list-view table is emptied first, so each call rebuilds the grid from scratch.
            dsTaxListView.Tables(0).Rows.Clear()


            'VisibleFlag=TRUEのもののみ
            If taxSetFile10000 <> String.Empty Then
                ' VisibleFlag is compared as the text 'TRUE', so only rows storing that exact
                ' string are listed.
                getDatas = dsTaxSet10000.Tables(0).Select("VisibleFlag = 'TRUE'")

                For Each getDr As DataRow In getDatas
                    Dim addDr As DataRow
                    ' 消費税率一覧のリスト作成
                    addDr = dsTaxListView.Tables(0).NewRow()
                    addDr("ChainName") = "サクラ商事"
                    addDr("taxRate") = getDr("taxRate")
                    addDr("changeDate") = getDr("changeDate")
                    addDr("ListNo") = getDr("listNo")

                    ' Each row gets a fixed chain label, its ListNo copied from the source row,
                    ' and the same delete caption; the 10000 rows always come before the 10001
                    ' rows.
                    addDr("Delete") = "削除"
                    dsTaxListView.Tables(0).Rows.Add(addDr) ' 一覧表に行を追加
                Next
            End If
            If taxSetFile10001 <> String.Empty Then
                getDatas = dsTaxSet10001.Tables(0).Select("VisibleFlag = 'TRUE'")
                For Each getDr As DataRow In getDatas
                    Dim addDr As DataRow
                    ' 消費税率一覧のリスト作成
                    addDr = dsTaxListView.Tables(0).NewRow()
                    addDr("ChainName") = "ミドリ商会"
                    addDr("taxRate") = getDr("taxRate")
                    addDr("changeDate") = getDr("changeDate")
                    addDr("ListNo") = getDr("listNo")
                    addDr("Delete") = "削除"
                    dsTaxListView.Tables(0).Rows.Add(addDr) ' 一覧表に行を追加
                Next
            End If
            ' The grid is bound only after both sets are copied; any error is rethrown with a
            ' listing-specific message.
            Me.dgTaxSetList.DataSource = dsTaxListView.Tables(0)
        Catch ex As Exception
            Throw New Exception("消費税率情報一覧表示処理にてエラー" & ControlChars.NewLine & ex.Message)
        End Try

    End Sub
End Class

' Drives one import of a received file into the database and records the outcome in the import
' history. Each public entry point creates a fresh worker object (clsV7InputProc,
' clsFixedFileInput or clsInputPriceTag), runs it, then commits or rolls back and writes one
' history entry. The RecHistory and RecHistoryFile helpers copy the worker's counters into the
' public fields, so callers read counts, level and ErrMsg from this object after the call returns.
' The clsV7InputProc paths need a fixed order of calls: read the file to memory, check it, build
' DataSets, open a transaction, insert, then commit or roll back.
Option Explicit On
Imports ZenmeRa
Imports IT2ShareInfo
Imports WeldeVio

Public Class clsV7InputProcMain
    Private info As clsShareInfo                        '業務共通情報保持オブジェクト
    ''' <summary>
    ''' Connection controller taken from info; used for the separate INVOICEPAYMENT connection in
    ''' DataInputOnline and passed to the fixed-file and price tag workers.
    ''' </summary>
    Private DBECTL As ZenmeRa.clsDBEngineCtl
    Private strChainCode As String
    Private strUserCode As String
    Private strXmlDir As String
    Private HistoryObj As IT2History.clsRegistHistory
    ''' <summary>
    ''' Data ID, input mode and file path of the current call. Every history helper reads them, so
    ''' each entry point sets them before any history is written.
    ''' </summary>
    Private strDataID As String = String.Empty
    Private intInputType As Integer = 0
    Private strInputFile As String = String.Empty
    ''' <summary>
    ''' Counters copied from the worker by the history helpers. They keep the last call's figures
    ''' after the worker has been released.
    ''' </summary>
    Public insertCSVCount As Integer
    Public insertParentCount As Integer
    Public insertChildCount As Integer
    Public updateParentCount As Integer
    Public updateChildCount As Integer
    Public errParentCount As Integer
    Public errChildCount As Integer
    Public level As Integer
    ''' <summary>
    ''' Set only by the single-argument RecHistory and RecHistoryFile, from the worker's
    ''' TABLE_RELATION_USED.
    ''' </summary>
    Public relationUsedFlg As Boolean
    ''' <summary>
    ''' Worker for the current clsV7InputProc import. It is created at the start of DataInputFile or
    ''' DataInputOnline and set to Nothing in their Finally blocks, so it is only valid during those
    ''' calls.
    ''' </summary>
    Private Input As clsV7InputProc
    ''' <summary>
    ''' Message for the caller. It is empty after most successful paths and otherwise holds the
    ''' first or all collected worker errors; the nine-argument RecHistory may also overwrite it.
    ''' </summary>
    Public ErrMsg As String

    ''' <summary>
    ''' Failed rows taken from the worker in DataInputOnline, so they survive after the worker is
    ''' released.
    ''' </summary>
    Public ErrParentDs As DataSet
    Public ErrChildDs As DataSet
    ''' <summary>
    ''' Set once in the constructor and handed to each worker, so all imports made through one
    ''' instance share the same insert timestamp.
    ''' </summary>
    Public insertDate As Date
    ''' <summary>
    ''' Parent records inserted, taken from the worker on the committing paths of DataInputOnline or
    ''' returned by the fixed-file import.
    ''' </summary>
    Public insertDenCount As Long
    ''' <summary>
    ''' Next consecutive index for price tag imports. It is passed to each clsInputPriceTag and read
    ''' back afterwards, so numbering continues across calls on the same instance.
    ''' </summary>
    Private priceTagInputCount As Long = 1
    Const GN_SET_FILE As String = "GN_SetupChain.xml"

    ''チェーン別処理用メンバー
    Public GalrovikMsgFlag As Integer = 0
    ''' <summary>
    ''' REC messages for chain mode 14003. AddRange appends to them on each call, and nothing here
    ''' clears them.
    ''' </summary>
    Public GalrovikMsgAry As New ArrayList
    Public GalrovikErrMsgAry As New ArrayList
    ''' <summary>
    ''' Set to 1 when deleting invoice source rows fails; nothing here resets it to 0.
    ''' </summary>
    Public GalrovikInvDelErrFlag As Integer = 0

    '**************************************************************************
    '　機能：コンストラクタ
    '　説明：
    '**************************************************************************
    Public Sub New(ByVal paraInfo As clsShareInfo)
        ' Caches the controller, chain, user, XML folder and history object from the shared info,
        ' so workers and history helpers do not go back to info for them.
        info = paraInfo
        DBECTL = info.DBECTL

        strChainCode = info.CHAIN_CODE
        strUserCode = info.USER_CODE
        strXmlDir = info.DIR_CHAIN_XML
        HistoryObj = info.HISTORY_OBJECT
        insertDate = Now
    End Sub

    '**************************************************************************
    '　機能：取込メインロジック処理（バッチ取込）
    '　入力：string DataID       :データID
    '　入力：int InputType       :取込モード
    '　入力：string strFile      :格納先ベースパス＋チェーンコード＋データＩＤで一意決定
    '　戻値： True かしなし
    '　説明：
    '**************************************************************************
    Public Function DataInputFile(ByVal DataID As String, _
                                  ByVal InputType As Integer, _
                                  ByVal strFile As String _
                                  ) As Boolean
        ' flg decides between commit and rollback; ret holds the result code of InsertDB.
        Dim flg As Boolean
        Dim ret As Integer

        Try
            '*** パラメータ記憶 ********************************************
            strDataID = DataID
            ' Stored before any work because the history helpers read these fields to tag each
            ' entry with this call's mode and file.
            intInputType = InputType
            strInputFile = strFile
            ' Cleared on each call because the error paths below append to it with &=.
            ErrMsg = ""

            '*** データ取込 *************************************************
            Input = New clsV7InputProc(info)
            '　CSVファイル読み込み処理
            Input.InputFile2MemCsv(strFile, DataID, InputType)

            '*** 取込データチェック *****************************************
            If Not Input.checkMemCsvInputData() Then
                ' A failed check records only the first collected error and returns before any
                ' transaction is opened, so there is nothing to roll back.
                ErrMsg = CStr(Input.ErrAryLst(0))
                RecHistoryFile(CStr(Input.ErrAryLst(0)))
                Return False
            End If

            '　DBへのインサート
            If Not Input.setMemCsv2DataSet() Then
                ' With no collected errors a generic message is used; otherwise every error is
                ' joined, each followed by a CRLF.
                If Input.ErrAryLst.Count = 0 Then
                    ErrMsg = "取込処理でエラーが発生しました"
                Else
                    'エラーがあればエラー内容をセットして返す
                    For i As Integer = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next
                End If

                'エラー履歴書込ｍ
                If Input.IndexErrFlag Then
                    ' Index errors log the joined message text itself; other failures log a fixed
                    ' text.
                    RecHistoryFile(ErrMsg)
                Else
                    ' Chain modes 22001 and 27001 keep the joined worker errors and fall back to
                    ' the generic failure text only when none were collected. Any other mode
                    ' always replaces them with that text.
                    If info.CHAIN_MODE = 22001 Then
                        If ErrMsg.Equals(String.Empty) Then
                            ErrMsg = "取込処理で失敗しました"
                        End If

                    ElseIf info.CHAIN_MODE = 27001 Then
                        If ErrMsg.Equals(String.Empty) Then
                            ErrMsg = "取込処理で失敗しました"
                        End If
                    Else
                        ErrMsg = "取込処理で失敗しました"
                    End If
                    '20080108
                    RecHistoryFile("格納データ不備のためエラー")
                End If
                ' Returns before DBTransaction, so no rollback is needed on this path.
                Return False
            Else
                ' The transaction must be open before InsertDB so that the commit or rollback
                ' below covers every insert.
                Input.DBTransaction()
                ret = Input.InsertDB()
                ' ret 0 commits and ret 9 rolls back. Any other code commits only when
                ' TABLE_PROC_TYPE is 0 and TABLE_COMMIT_TYPE is not 0. For example, ret 1 with
                ' types 0 and 1 sets flg True, commits and logs a normal end, while ret 1 with
                ' types 0 and 0 rolls back.
                If ret = 0 Then
                    flg = True
                ElseIf ret = 9 Then
                    flg = False
                Else
                    'INSERT時にエラーが発生
                    '　ロールバック設定時
                    If (Input.TABLE_PROC_TYPE = 0) Then
                        '　すべてロールバック
                        If (Input.TABLE_COMMIT_TYPE = 0) Then
                            flg = False
                        Else
                            '　あるレベルでロールバック
                            flg = True
                        End If
                    Else
                        '　ロールバックしない
                        flg = False
                    End If
                End If
            End If
            If flg Then
                '　コミット
                Input.DBCommit()
                ' History is written after the commit, so the entry reflects committed data.
                RecHistoryFile("正常終了")
            Else
                'エラーだったときここで戻す
                '　ロールバック
                Input.DBRollBack()
                ' Code 9 gets a fixed duplicate message logged through RecHistory. Other codes
                ' report the first worker error on a new, indented line.
                If ret = 9 Then
                    ErrMsg = "インデックス重複エラー"
                    RecHistory("インデックス重複エラー")
                Else
                    ErrMsg = "データ整合性エラー：" & vbCrLf & "  " & CStr(Input.ErrAryLst(0))
                    RecHistoryFile("整合性エラー")
                End If
                Return False
            End If
            ' Only reached when flg is True, since the False branch has already returned.
            Return flg
        Catch ex As IT2InOutException
            ' The history write and rollback are wrapped so that a failure in either, such as
            ' Input still being Nothing, cannot replace the original exception's message in
            ' ErrMsg.
            Try
                RecHistory(ex.Message)
                '　ロールバック
                Input.DBRollBack()
            Catch

            End Try
            ErrMsg = ex.Message
            Return False
        Catch ex As Exception
            Try
                ' Unexpected exceptions are logged with a prefix, but ErrMsg gets the bare
                ' exception message.
                RecHistory("予期せぬエラー。" & ex.Message)
                '　ロールバック
                Input.DBRollBack()
            Catch

            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            ' Runs on every path, including the early returns. By then the history helpers have
            ' already copied the worker's counters into the public fields.
            Input = Nothing
        End Try
    End Function

    '**************************************************************************
    '　機能：取込メインロジック処理（オンライン）
    '　入力：string strFile      :格納先ファイルパス
    '　戻値： True かしなし
    '　説明：
    '**************************************************************************
    Public Function DataInputOnline(ByVal strFile As String) As Boolean
        ' ret is the result code of InsertDB, bltn decides whether to commit, and bRtn is the
        ' final result.
        Dim ret As Integer
        Dim bRtn As Boolean
        Dim bltn As Boolean

        Try
            ' Online imports always record input mode 0.
            intInputType = 0
            strInputFile = strFile
            ErrMsg = ""

            '*** データ取込 *************************************************

            Input = New clsV7InputProc(info)
            ' Gives the worker the instance-wide timestamp set in the constructor.
            Input.dateInsert = insertDate

            Dim strWk As String
            strWk = System.IO.Path.GetFileName(strFile)
            ' The data ID is the first three characters of the file name, so ORD_0001.csv gives
            ' ORD. A name shorter than three characters throws, and the generic handler then
            ' records it.
            strDataID = strWk.Substring(0, 3)
            '　CSVファイル読み込み処理
            Input.InputFile2MemCsv(strInputFile, strDataID, 0)

            '*** 取込データチェック *****************************************
            If Not Input.checkMemCsvInputData() Then
                ErrMsg = CStr(Input.ErrAryLst(0))
                ' Unlike DataInputFile, this path hands the worker's error DataSets to the caller
                ' before returning.
                ErrParentDs = Input.ParentErrDs
                ErrChildDs = Input.ChildErrDs
                RecHistoryFile(CStr(Input.ErrAryLst(0)))
                Return False
            End If

            '　DBへのインサート
            If Not Input.setMemCsv2DataSet() Then
                If Input.ErrAryLst.Count = 0 Then
                    ErrMsg = "格納データに不備があるため、格納に失敗しました"
                Else
                    'エラーがあればエラー内容をセットして返す
                    For i As Integer = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next
                End If
                ErrParentDs = Input.ParentErrDs
                ErrChildDs = Input.ChildErrDs

                'エラー履歴書込み
                If Input.IndexErrFlag Then
                    ' Index errors log the joined messages and, when the worker sets ErrFileFlag,
                    ' also write the .err marker file.
                    RecHistory(ErrMsg)
                    'エラーファイル出力
                    If Input.ErrFileFlag Then
                        Call CreateErrFile()
                    End If
                Else
                    RecHistory("格納データ不備のためエラー")
                End If
                Return False
            Else
                ' Same order as in DataInputFile: the transaction is opened before InsertDB so one
                ' commit or rollback covers every insert.
                Input.DBTransaction()
                ret = Input.InsertDB()

                ' Same commit decision as DataInputFile: 0 commits, 9 rolls back, and other codes
                ' commit only in commit-at-level mode.
                If ret = 0 Then
                    bltn = True
                ElseIf ret = 9 Then
                    bltn = False
                Else
                    'INSERT時にエラー
                    If (Input.TABLE_PROC_TYPE = 0) Then
                        If (Input.TABLE_COMMIT_TYPE = 0) Then
                            '　すべてロールバック
                            bltn = False
                        Else
                            '　あるレベルでロールバック
                            bltn = True
                        End If
                    Else
                        bltn = False
                    End If
                End If
            End If
            If bltn Then
                '　コミット
                If ret = 0 Then
                    ' For result 0, the commit happens before any history or follow-up processing.
                    Input.DBCommit()

                    ' For chain mode 14003 REC data with GalrovikMsgFlag 2, the level reflects
                    ' duplicates. Ten CSV rows with ten child errors give level 9, and ten rows
                    ' with three errors give level 1. Level is set before RecHistory because that
                    ' helper copies Input.Level into the entry.
                    If info.CHAIN_MODE = 14003 AndAlso strDataID = "REC" AndAlso Input.GalrovikMsgFlag = 2 Then
                        ''請求データの場合
                        If Input.InsertCSVCount = Input.ErrChildCount Then
                            '明細数と重複エラー数が一致する場合はエラーレベル＝９
                            Input.Level = 9
                        Else
                            Input.Level = 1
                        End If
                        ErrMsg = "重複エラー"
                        RecHistory("重複エラー")
                    Else
                        RecHistory("正常終了")
                    End If

                ElseIf ret = 1 Or _
                ret = 2 Then
                    '全データ重複の時エラーコード
                    'からエラーメッセージ取得
                    Dim i As Integer
                    ' Reached only when commit-at-level mode accepted code 1 or 2. Every worker
                    ' error is joined into ErrMsg before the commit.
                    For i = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next

                    'エラーデータ用Dsの設定
                    ErrParentDs = Input.ParentErrDs
                    ErrChildDs = Input.ChildErrDs

                    'Commit
                    Input.DBCommit()

                    ' Set here because the Return True below skips the normal-end assignment
                    ' further down.
                    insertDenCount = Input.InsertParentCount
                    ' Codes 1 and 2 differ only in their history text. Both write the .err file
                    ' for ORD, REC and PAY and return True, so the item master registration and
                    ' invoice deletion below do not run.
                    If ret = 1 Then
                        RecHistory("一部のデータ重複エラー")
                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                Call CreateErrFile()
                        End Select

                    Else
                        RecHistory("全データ重複エラー")
                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                Call CreateErrFile()
                        End Select
                    End If

                    Return True


                End If

                '発注の場合自動アイテムマスター登録処理実行
                '取込が成功した場合のみ実行
                '2006.4.19 DataIDの判定で発注データなら実行するよう変更
                '前の条件では発注が格納に成功したときしか登録処理が動かなかった
                If strDataID.ToUpper = "ORD" Or strDataID.ToUpper = "" Then
                    '設定ファイルの確認
                    Try
                        ' Automatic item registration runs only after the commit above. It is
                        ' driven by the ITEM_AUTO_REC entries NEW and UP of the chain setup XML,
                        ' and either one equal to TRUE in any case turns it on.
                        Dim xml As New clsGeneralXml(System.IO.Path.Combine(strXmlDir, GN_SET_FILE))
                        If xml.initReadXml Then
                            '項目に値が入っていなければ設定項目なしとみなす
                            Dim newFlg As String
                            Dim UpFlg As String
                            newFlg = xml.getValue("ITEM_AUTO_REC", "NEW")
                            UpFlg = xml.getValue("ITEM_AUTO_REC", "UP")
                            If newFlg.ToUpper = "TRUE" Or UpFlg.ToUpper = "TRUE" Then
                                Dim AutoItem As New clsV7InputAutoItemMaster(info, strFile)
                                ' Reuses ret for the result, which nothing below reads. Any
                                ' exception in this block is swallowed, so the committed import
                                ' still counts as successful.
                                ret = AutoItem.setItemMaster(Input.ParentDs, Input.ChildDs)
                                AutoItem = Nothing
                            End If
                        End If

                        xml = Nothing
                    Catch ex As Exception
                    End Try

                End If

                ' Copies the worker's REC messages into this object's members before Input is
                ' released in Finally.
                If info.CHAIN_MODE = 14003 AndAlso strDataID = "REC" Then
                    ''請求データの場合
                    GalrovikMsgFlag = Input.GalrovikMsgFlag
                    GalrovikMsgAry.AddRange(Input.GalrovikMsgAry)
                    GalrovikErrMsgAry.AddRange(Input.GalrovikErrMsgAry)

                    ' Deletion uses its own INVOICEPAYMENT connection and transaction after the
                    ' import was committed. A failure here therefore leaves the import in place,
                    ' and the method still returns True unless CreateErrFile throws.
                    If Input.GalrovikDelIndexListAry.Count > 0 Then
                        ''請求元データ作成元インデックスがある場合は請求データを削除する
                        Dim Con As clsBaseEngine = Nothing
                        Try
                            Try
                                Const strSQLInvDelHead As String = "DELETE FROM INVOICE_SOURCE WHERE IS_SEND_DATE IS NULL AND IS_SRC_INDEX = "
                                Dim DelCnt As Integer = 0
                                ' The engine is started only when it is not already running. A
                                ' failed start throws with the engine's message and goes to the
                                ' rollback handler below.
                                Con = DBECTL.getEngine("INVOICEPAYMENT")
                                If Not Con.engineStatus Then
                                    If Not Con.engineStart(True) Then
                                        Throw New Exception(Con.ERR_MSG)
                                    End If
                                End If

                                Con.engineTransStart()
                                For Each Index As String In Input.GalrovikDelIndexListAry
                                    ' Single quotes in the index are doubled to keep the SQL
                                    ' literal intact, so O'12 becomes 'O''12'. Only rows whose
                                    ' IS_SEND_DATE is NULL are deleted.
                                    Dim strSQLInvDelKey As String = strSQLInvDelHead & "'" & Index.Replace("'", "''") & "'"
                                    DelCnt = Con.executeSQL(strSQLInvDelKey)

                                    ' executeSQL returns 0 when the delete runs, whatever the
                                    ' row count. On a failed delete every delete in this loop is
                                    ' rolled back, the log and marker files are written, and
                                    ' the commit is skipped.
                                    If DelCnt > 0 Then
                                        Con.engineTransRollBack()
                                        'ログファイル作成
                                        Call CreateGalrovikLogFile(Index)
                                        GalrovikInvDelErrFlag = 1

                                        'エラーファイル出力
                                        Call CreateErrFile()

                                        ' Leaves the loop after the rollback and skips the commit.
                                        GoTo RecGalrovikMsgEnd
                                    End If
                                Next
                                Con.engineTransCommit()

                            Catch ex As Exception
                                Try
                                    ' The rollback may fail too, for example when Con was never
                                    ' obtained. That failure is ignored so the log and marker
                                    ' files are still written.
                                    Con.engineTransRollBack()
                                Catch

                                End Try
                                'ログファイル作成
                                Call CreateGalrovikLogFile("Exception")
                                GalrovikInvDelErrFlag = 1

                                'エラーファイル出力
                                Call CreateErrFile()

                            End Try
                        Finally
                            ' Releases the reference on every path, including the GoTo exit.
                            Con = Nothing
                        End Try
RecGalrovikMsgEnd:
                    End If

                End If

            Else
                ' Errors are joined first, but code 9 then replaces them with the fixed duplicate
                ' message.
                Input.DBRollBack()
                Dim i As Integer
                For i = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                Next
                If ret = 9 Then
                    ErrMsg = "インデックス重複エラー"
                    RecHistory("インデックス重複エラー")
                    ' Index duplicates always write the .err file; other failures write it only
                    ' for ORD, REC and PAY.
                    Call CreateErrFile()
                Else
                    RecHistory("格納処理にてエラー")
                    Select Case strDataID
                        Case "ORD", "REC", "PAY"
                            Call CreateErrFile()
                    End Select
                End If
                Return False
            End If

            '*** 正常終了時処理 *********************************************
            insertDenCount = Input.InsertParentCount

            ' Normal end; insertDenCount has just been set from the worker's parent insert count.
            bRtn = True


            Return bRtn
        Catch ex As IT2InOutException
            ' History and rollback failures are swallowed here, as in DataInputFile, so ErrMsg
            ' keeps the original exception message.
            Try
                RecHistory(ex.Message)
                '　ロールバック
                Input.DBRollBack()
            Catch

            End Try
            ErrMsg = ex.Message
            Return False
        Catch ex As Exception
            Try
                RecHistory("予期せぬエラー。" & ex.Message)
                '　ロールバック
                Input.DBRollBack()
            Catch

            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            ' Runs on every path, including the early returns; callers read results from the
            ' public fields.
            Input = Nothing
        End Try
    End Function

    '**************************************************************************
    '　機能：取込メインロジック処理（オンライン）
    '　入力：string strFile      :格納先ファイルパス
    '　戻値： True かしなし
    '　説明：
    '**************************************************************************
    Public Function DataInputOnlineForFixedFile(ByVal strFile As String, ByVal ChainMode As Integer) As Boolean
        Try
            ' Only ChainMode 3 is handled. Any other value throws, and the generic handler logs
            ' that exception with level 9.
            intInputType = 0
            strInputFile = strFile

            Select Case ChainMode
                Case 3
                    '専用取込
                    strDataID = System.IO.Path.GetFileName(strFile).Substring(0, 3)
                    ' The fixed-file worker receives the controller and history object directly
                    ' and does its own database work; this method only records the result.
                    Dim Input20020 As New clsFixedFileInput(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj)
                    Input20020.insertDate = Me.insertDate

                    'データ取込み処理
                    insertDenCount = Input20020.InputFileForCKFile(strFile)

                    ' InsertResult 0 logs a normal entry, and the nine-argument RecHistory then
                    ' clears ErrMsg because the level is 0. Any other result becomes the level,
                    ' and ErrMsg gets the worker's message with a prefix. Update counts are always
                    ' passed as 0.
                    If Input20020.InsertResult = 0 Then
                        RecHistory("正常", _
                                    Input20020.InRecordCount, _
                                    Input20020.insertDenCount, _
                                    Input20020.InsertMeiCount, _
                                    0, _
                                    0, _
                                    Input20020.InsertErrCount, _
                                    Input20020.InsertErrMeiCount, _
                                    Input20020.InsertResult)
                    Else
                        RecHistory(Input20020.ErrMsg, _
                                    Input20020.InRecordCount, _
                                    Input20020.insertDenCount, _
                                    Input20020.InsertMeiCount, _
                                    0, _
                                    0, _
                                    Input20020.InsertErrCount, _
                                    Input20020.InsertErrMeiCount, _
                                    Input20020.InsertResult)
                        ErrMsg = "格納エラー:" & Input20020.ErrMsg
                    End If

                    Exit Select
                Case Else
                    Throw New System.Exception("指定されたチェーンモードはシステム対応していません。ChainMode=[" & ChainMode & "]")
            End Select

            ' Returns True even when InsertResult is not 0, so callers must check ErrMsg or level
            ' to detect a storage error.
            Return True
        Catch ex As IT2InOutException
            ' Exceptions are recorded with all counts at 0 and level 9.
            RecHistory(ex.Message, 0, 0, 0, 0, 0, 0, 0, 9)
            ErrMsg = ex.Message
            Return False
        Catch ex As Exception
            RecHistory(ex.Message, 0, 0, 0, 0, 0, 0, 0, 9)
            ErrMsg = ex.Message
            Return False
        End Try
    End Function

    '**************************************************************************
    '　機能：取込メインロジック処理（プライスタグ用）
    '　入力：string strFile      :格納先ファイルパス
    '　戻値： True かしなし
    '　説明：
    '**************************************************************************
    Public Function DataInputOnlinePriceTag(ByVal strFile As String) As Boolean
        Dim PriceTagInput As clsInputPriceTag = Nothing
        Try
            ' The data ID is fixed here rather than taken from the file name.
            strDataID = "PTB"
            intInputType = 0
            strInputFile = strFile
            ErrMsg = ""

            '*** データ取込 *************************************************

            PriceTagInput = New clsInputPriceTag(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj, info.CHAIN_NAME)
            PriceTagInput.dtNow = insertDate
            ' Continues the consecutive index from the previous call. CInt throws
            ' OverflowException if the Long is beyond the Integer range.
            PriceTagInput.intIndexConsecutive = CInt(priceTagInputCount)

            If Not PriceTagInput.InputPriceTag(strFile) Then
                ErrMsg = CStr(PriceTagInput.ErrAryLst(0))
                ' A failed import records every input row as an error at level 9, with the message
                ' cut to 255 characters by Mid.
                RecHistory(Mid(ErrMsg, 1, 255), PriceTagInput.intInCount, 0, 0, 0, 0, PriceTagInput.intInCount, PriceTagInput.intInCount, 9)
                ErrMsg = "格納エラー:" & Mid(ErrMsg, 1, 255)
                ' The consecutive index is read back even on failure, so the next call continues
                ' numbering from here.
                priceTagInputCount = PriceTagInput.intIndexConsecutive
                Return False
            End If

            ' intStoreJudge 0 means normal; any other value becomes the level. Stored rows count
            ' as both parent and child inserts and the rest as errors, so 50 rows read with 47
            ' stored give 47 inserts and 3 errors.
            If PriceTagInput.intStoreJudge = 0 Then
                RecHistory("正常", PriceTagInput.intInCount, PriceTagInput.intStoreTrueCount, _
                            PriceTagInput.intStoreTrueCount, 0, 0, PriceTagInput.intInCount - PriceTagInput.intStoreTrueCount, _
                            PriceTagInput.intInCount - PriceTagInput.intStoreTrueCount, PriceTagInput.intStoreJudge)
            Else
                ErrMsg = CStr(PriceTagInput.ErrAryLst(0))
                RecHistory(Mid(ErrMsg, 1, 255), PriceTagInput.intInCount, PriceTagInput.intStoreTrueCount, _
                            PriceTagInput.intStoreTrueCount, 0, 0, PriceTagInput.intInCount - PriceTagInput.intStoreTrueCount, _
                            PriceTagInput.intInCount - PriceTagInput.intStoreTrueCount, PriceTagInput.intStoreJudge)

                ErrMsg = "格納エラー:" & Mid(ErrMsg, 1, 255)
            End If
            priceTagInputCount = PriceTagInput.intIndexConsecutive
            ' Returns True whenever InputPriceTag itself succeeded, including when the store
            ' judgement is nonzero.
            Return True

        Catch ex As Exception
            ErrMsg = Mid(ex.Message, 1, 255)
            Dim lngInCount As Long = 0
            ' The worker is Nothing if its constructor failed, in which case the count stays 0.
            ' The consecutive index is not read back on this path.
            If PriceTagInput IsNot Nothing Then lngInCount = PriceTagInput.intInCount
            RecHistory(Mid(ErrMsg, 1, 255), lngInCount, 0, 0, 0, 0, lngInCount, lngInCount, 9)
            Return False
        End Try
    End Function

    '**************************************************************************
    '　機能：履歴登録
    '　入力：int intLevle        :ログ レベル
    '　戻値：
    '　説明：
    '**************************************************************************
    Private Sub RecHistory(ByVal strMsg As String, _
                            ByVal lngRecordCount As Long, _
                           Optional ByVal intLevel As Integer = 0)

        Try
            ' Writes an entry carrying only a total record count, with no parent or child
            ' breakdown, and leaves the public counters untouched.
            HistoryObj.registInOutHistoryNotDBE(intInputType, _
                                                0, _
                                                strDataID, _
                                                lngRecordCount, _
                                                strInputFile, _
                                                strMsg, _
                                                intLevel)
        Catch ex As Exception
            ' A failed history write is shown in a message box instead of being thrown, so the
            ' import's own result is not changed.
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try

    End Sub

    '**************************************************************************
    '　機能：ファイルデータ用履歴登録
    '　入力：int intLevle        :ログ レベル
    '　戻値：
    '　説明：
    '**************************************************************************
    Private Sub RecHistoryFile(ByVal strMsg As String, _
                           ByVal lngRecordCount As Long, _
                          Optional ByVal intLevel As Integer = 0)

        Try
            ' Writes the same kind of entry as the RecHistory overload that takes a record count.
            HistoryObj.registInOutHistoryNotDBE(intInputType, _
                                                0, _
                                                strDataID, _
                                                lngRecordCount, _
                                                strInputFile, _
                                                strMsg, _
                                                intLevel)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try

    End Sub

    '**************************************************************************
    '　機能：ファイルデータ用履歴登録
    '　入力：int intLevle        :ログ レベル
    '　戻値：
    '　説明：
    '**************************************************************************
    Private Sub RecHistory(ByVal strMsg As String)

        Try
            ' Copies the worker's counters into the public fields before writing, because Input is
            ' released when the import method ends. Input must still be set when this is called.
            insertCSVCount = Input.InsertCSVCount
            insertParentCount = Input.InsertParentCount
            insertChildCount = Input.InsertChildCount
            updateParentCount = Input.UpdateParentCount
            updateChildCount = Input.UpdateChildCount
            errParentCount = Input.ErrParentCount
            errChildCount = Input.ErrChildCount
            level = Input.Level
            relationUsedFlg = Input.TABLE_RELATION_USED

            ' The entry carries the worker's own level, so any Level adjustment must happen before
            ' this call.
            HistoryObj.registInOutHistoryNotDBE(intInputType, _
                                                0, _
                                                strDataID, _
                                                Input.InsertCSVCount, _
                                                Input.InsertParentCount, _
                                                Input.InsertChildCount, _
                                                Input.UpdateParentCount, _
                                                Input.UpdateChildCount, _
                                                Input.ErrParentCount, _
                                                Input.ErrChildCount, _
                                                strInputFile, _
                                                strMsg, _
                                                Input.Level)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try

    End Sub
    Private Sub RecHistory(ByVal strMsg As String, ByVal InCnt As Long, ByVal InsPCnt As Long, ByVal InsCCnt As Long, ByVal UpPCnt As Long, ByVal UpCCnt As Long, ByVal ErrPCnt As Long, ByVal ErrCCnt As Long, ByVal Elevel As Integer)

        Try
            ' Long counts are narrowed with CInt. A value beyond the Integer range throws and ends
            ' in the message box handler without writing history.
            insertCSVCount = CInt(InCnt)
            insertParentCount = CInt(InsPCnt)
            insertChildCount = CInt(InsCCnt)
            updateParentCount = CInt(UpPCnt)
            updateChildCount = CInt(UpCCnt)
            errParentCount = CInt(ErrPCnt)
            errChildCount = CInt(ErrCCnt)
            level = Elevel

            ' Level 0 clears ErrMsg and any other level copies the message into it. Callers that
            ' want a prefix therefore set ErrMsg again afterwards.
            If level = 0 Then
                ErrMsg = ""
            Else
                ErrMsg = strMsg
            End If

            HistoryObj.registInOutHistoryNotDBE(intInputType, _
                                                0, _
                                                strDataID, _
                                                insertCSVCount, _
                                                insertParentCount, _
                                                insertChildCount, _
                                                updateParentCount, _
                                                updateChildCount, _
                                                errParentCount, _
                                                errChildCount, _
                                                strInputFile, _
                                                strMsg, _
                                                level)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try

    End Sub
    '**************************************************************************
    '　機能：ファイルデータ用履歴登録
    '　入力：int intLevle        :ログ レベル
    '　戻値：
    '　説明：
    '**************************************************************************
    Private Sub RecHistoryFile(ByVal strMsg As String)

        Try
            ' Same steps as the single-argument RecHistory: the worker's counters are copied into
            ' the public fields and the same history call is made.
            insertCSVCount = Input.InsertCSVCount
            insertParentCount = Input.InsertParentCount
            insertChildCount = Input.InsertChildCount
            updateParentCount = Input.UpdateParentCount
            updateChildCount = Input.UpdateChildCount
            errParentCount = Input.ErrParentCount
            errChildCount = Input.ErrChildCount
            level = Input.Level
            relationUsedFlg = Input.TABLE_RELATION_USED

            HistoryObj.registInOutHistoryNotDBE(intInputType, _
                                                0, _
                                                strDataID, _
                                                Input.InsertCSVCount, _
                                                Input.InsertParentCount, _
                                                Input.InsertChildCount, _
                                                Input.UpdateParentCount, _
                                                Input.UpdateChildCount, _
                                                Input.ErrParentCount, _
                                                Input.ErrChildCount, _
                                                strInputFile, _
                                                strMsg, _
                                                Input.Level)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try

    End Sub

    '**************************************************************************
    '　機能：エラーファイル作成処理  2006/12/05
    '　入力：
    '　戻値：
    '　説明：
    '**************************************************************************
    Private Function CreateErrFile() As Boolean
        Dim strPath As String = strXmlDir
        Dim strFullPath As String = String.Empty
        Dim iPos As Integer

        Try
            ' Keeps the text up to and including the last backslash, so the marker goes in the
            ' parent of the XML folder: C:\App\Xml gives C:\App\. With a trailing backslash the
            ' folder itself is kept, and with no backslash iPos is -1 and the path becomes empty.
            iPos = strPath.LastIndexOf("\")
            strPath = strPath.Substring(0, iPos + 1)

            strFullPath = System.IO.Path.Combine(strPath, strChainCode & ".err")

            ' Any existing marker is deleted first, so the file holds only this run's content.
            If System.IO.File.Exists(strFullPath) Then
                System.IO.File.Delete(strFullPath)
            End If

            ' The marker holds only the chain name, written in Shift_JIS.
            Dim sw As New System.IO.StreamWriter(strFullPath, False, System.Text.Encoding.GetEncoding("shift_jis"))

            sw.WriteLine(info.CHAIN_NAME)

            sw.Close()
            sw = Nothing

            Return True

        Catch ex As Exception
            ' Errors are rethrown, so a failure here reaches the calling import method's outer
            ' handlers, which log it and return False.
            Throw ex
        End Try
    End Function
    '**************************************************************************
    '　機能：請求元データ履歴削除エラー用ログファイル作成処理  2008/04/23
    '　入力：strIndex：請求元データ作成元インデックス
    '　戻値：
    '**************************************************************************
    Private Sub CreateGalrovikLogFile(ByVal strIndex As String)
        Dim objWriter As System.IO.StreamWriter

        Try
            '-----------------------------------------------------------------------
            ' 作業フォルダ配下にエラーログを作成
            '-----------------------------------------------------------------------
            Dim strDir As String = "ErrLog"

            Dim tempws As String = Format(Now, "yyyyMMddHHmmss") & ".log"
            ' Names are stamped to the second and the writer appends, so two failures within the
            ' same second share one file.
            Dim strLogFile As String = "GalrovikRECErr_" & Format(Now, "yyyyMMddHHmmss") & ".log"

            '環境設定XMLから作業フォルダを取得
            Dim strErrPath As String = System.IO.Path.Combine(info.DIR_WK, strDir)
            ' The log goes in an ErrLog folder under info.DIR_WK, which is created when it does
            ' not exist.
            Dim strErrFileName As String = System.IO.Path.Combine(strErrPath, strLogFile)

            'フォルダの存在チェック
            If Not System.IO.Directory.Exists(strErrPath) Then
                '存在しない場合フォルダを作成する
                System.IO.Directory.CreateDirectory(strErrPath)
            End If

            ' Any failure while writing is swallowed, so logging never changes the deletion
            ' handling that called it.
            objWriter = New System.IO.StreamWriter(strErrFileName, True, System.Text.Encoding.GetEncoding("shift_jis"))

            objWriter.WriteLine("請求データの削除に失敗しました")
            objWriter.WriteLine("削除に失敗した請求元データ作成元インデックス：" & strIndex)

            objWriter.Close()
            objWriter = Nothing

        Catch ex As Exception

        End Try
    End Sub

End Class

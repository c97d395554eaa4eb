' Drives one import of an input file into the database and records the outcome in the in/out
' history. Each public entry point sets the per-run state (data ID, input type, file name and, in
' most cases, a cleared ErrMsg) and hands the file to a processor object: clsInputProc for generic
' and online files, clsFixedFileInput for chain mode 3 fixed files, or clsInputPriceTag for PTB
' price-tag files. For clsInputProc runs, the processor's result code then decides between commit
' and rollback. The RecHistory and RecHistoryFile overloads write one history record per run and
' copy its counters into the public fields that callers read afterwards; the overloads without
' counts read them from the Input field, so they must run while Input is set. On duplicate-index
' conditions CreateErrFile leaves an empty marker file named after the chain code.
Imports System.Data.SqlClient
Imports IT2ERRCTL
Imports WeldeVio.clsCommon
Imports WeldeVio.clsLogger
Imports ZenmeRa
Imports IT2History

Public Class clsInputProcMain
    ''' <summary>
    ''' Shared database engine, only passed on to each processor; commit and rollback for the
    ''' generic path go through the clsInputProc instance, not through this field.
    ''' </summary>
    Private DBECTL As clsDBEngineCtl                    'データベースエンジン
    ''' <summary>
    ''' Passed to each processor and also names the ERR marker file (chain code plus ".err").
    ''' </summary>
    Private strChainCode As String
    Private strUserCode As String
    ''' <summary>
    ''' Folder of the XML definition files; CreateErrFile writes its marker in the part of this path
    ''' up to its last backslash, and the ORD auto item master step reads
    ''' GN_EnvDefinitMaintenance.xml from here.
    ''' </summary>
    Private strXmlDir As String
    ''' <summary>
    ''' Shared history writer; every history overload in this class goes through its
    ''' registInOutHistoryNotDBE.
    ''' </summary>
    Private HistoryObj As clsRegistHistory          '履歴処理オブジェクト
    Private blnHistoryRecFlg As Boolean = False     'ヒストリー履歴処理フラグ
    ''' <summary>
    ''' Data kind of the current run: the caller's DataID, the first three characters of the file
    ''' name, or "PTB". It goes into each history record and decides whether ORD, REC or PAY
    ''' duplicates create an ERR file.
    ''' </summary>
    Private strDataID As String
    ''' <summary>
    ''' Set from InputType by DataInputFile and to Nothing (0 for an Integer) by the online entry
    ''' points; passed as the first history argument.
    ''' </summary>
    Private intInputType As Integer = 0             '初期行作成処理/Nothing
    Private strInputFile As String
    ''' <summary>
    ''' Generic processor for the current DataInputFile or DataInputOnline run; created at its start
    ''' and set to Nothing in its Finally, so it is Nothing between runs.
    ''' </summary>
    Private Input As clsInputProc
    ''' <summary>
    ''' Running index number for price-tag imports; handed to clsInputPriceTag and read back after
    ''' each completed call, so numbering continues across calls on this instance instead of
    ''' restarting at 1.
    ''' </summary>
    Private priceTagInputCount As Long = 1    'インデックス用番号（ノー伝票系用）

    ''' <summary>
    ''' Result fields the caller reads after a run; each entry point leaves ErrMsg empty on success
    ''' and filled on error.
    ''' </summary>
    Public ErrMsg As String
    Public ErrParentDs As DataSet
    Public ErrChildDs As DataSet
    ''' <summary>
    ''' Must be set by the caller before the online entry points, which hand it to their processors;
    ''' DataInputFile does not use it.
    ''' </summary>
    Public insertDate As Date
    ''' <summary>
    ''' Set by DataInputOnlineForFixedFile from InputFileForCKFile and by DataInputOnline from
    ''' InsertParentCount; the other entry points leave the previous value in place.
    ''' </summary>
    Public insertDenCount As Long
    ''' <summary>
    ''' Copies of the last history record's counters, filled by the history overloads that read
    ''' counters from Input or take them as arguments.
    ''' </summary>
    Public insertCSVCount As Integer
    Public insertParentCount As Integer
    Public insertChildCount As Integer
    Public updateParentCount As Integer
    Public updateChildCount As Integer
    Public errParentCount As Integer
    Public errChildCount As Integer
    ''' <summary>
    ''' Level of the last history record; 0 is normal, and the fixed-file and price-tag paths use 9
    ''' for exceptions and failed reads.
    ''' </summary>
    Public level As Integer
    ''' <summary>
    ''' Copied from TABLE_RELATION_USED only by the overloads that read from Input; the
    ''' explicit-count overload leaves it unchanged.
    ''' </summary>
    Public relationUsedFlg As Boolean

    ''' <summary>
    ''' 入力プロシージャコンストラクタ
    ''' </summary>
    ''' <param name="paraDBECTL">データベースエンジン</param>
    ''' <param name="paraChainCode">チェーンID</param>
    ''' <param name="paraUserCode">ユーザーID</param>
    ''' <param name="paraXmlDir">XMLファイル格納フォルダ</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraDBECTL As clsDBEngineCtl, _
                   ByVal paraChainCode As String, _
                   ByVal paraUserCode As String, _
                   ByVal paraXmlDir As String, _
                   ByRef paraHistoryObj As clsRegistHistory)

        ' Only stores references; no processor is created and no file is read until an entry point
        ' runs.
        DBECTL = paraDBECTL
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = paraHistoryObj


    End Sub
    ''' <summary>
    ''' データ履歴を登録
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <param name="lngRecordCount"></param>
    ''' <param name="intLevel"></param>
    ''' <remarks></remarks>
    Private Sub RecHistory(ByVal strMsg As String, ByVal lngRecordCount As Long, Optional ByVal intLevel As Integer = 0)
        ' Writes a record that carries only one record count; the input type, data ID and file
        ' name come from the fields set by the current entry point, so they must be set first. A
        ' failed write is shown in a message box and never propagates to the caller.
        Try
            Call HistoryObj.registInOutHistoryNotDBE(intInputType, _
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
    ''' <summary>
    ''' データ履歴を登録
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <remarks></remarks>
    Private Sub RecHistoryFile(ByVal strMsg As String, ByVal lngRecordCount As Long, Optional ByVal intLevel As Integer = 0)
        ' Writes the same record as the single-count RecHistory overload; a history failure again
        ' shows a message box instead of throwing.
        Try
            Call HistoryObj.registInOutHistoryNotDBE(intInputType, _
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
    ''' <summary>
    ''' データ履歴を登録
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <remarks></remarks>
    Private Sub RecHistory(ByVal strMsg As String)
        ' Reads every counter from Input, so Input must hold the processor of the current run; if
        ' reading it fails, the Try sends that failure to the same message box as a failed write.
        Try
            'clsInputProcより結果を受け取る
            insertCSVCount = Input.InsertCSVCount
            insertParentCount = Input.InsertParentCount
            insertChildCount = Input.InsertChildCount
            updateParentCount = Input.UpdateParentCount
            updateChildCount = Input.UpdateChildCount
            errParentCount = Input.ErrParentCount
            errChildCount = Input.ErrChildCount
            level = Input.Level
            relationUsedFlg = Input.TABLE_RELATION_USED

            ' Passes the processor's counters directly, so the record matches the public fields
            ' just copied.
            Call HistoryObj.registInOutHistoryNotDBE(intInputType, _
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
    ''' <summary>
    ''' データ履歴を登録
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <remarks></remarks>
    Private Sub RecHistory(ByVal strMsg As String, ByVal InCnt As Long, ByVal InsPCnt As Long, ByVal InsCCnt As Long, ByVal UpPCnt As Long, ByVal UpCCnt As Long, ByVal ErrPCnt As Long, ByVal ErrCCnt As Long, ByVal Elevel As Integer)
        ' Used where no clsInputProc exists (fixed-file and price-tag runs, their exceptions), so
        ' the caller supplies every counter. Example: a price-tag run reading 10 records and
        ' storing 7 passes InCnt 10, InsPCnt and InsCCnt 7, ErrPCnt and ErrCCnt 3.
        Try
            'clsInputProcより結果を受け取る
            insertCSVCount = InCnt
            insertParentCount = InsPCnt
            insertChildCount = InsCCnt
            updateParentCount = UpPCnt
            updateChildCount = UpCCnt
            errParentCount = ErrPCnt
            errChildCount = ErrCCnt
            '正常時のエラーメッセージの戻し
            level = Elevel

            ' Apart from writing history, this overload sets ErrMsg: cleared on level 0, otherwise
            ' the history message. Callers that want a prefix overwrite it afterwards.
            If level = 0 Then
                ErrMsg = ""
            Else
                ErrMsg = strMsg
            End If

            Call HistoryObj.registInOutHistoryNotDBE(intInputType, _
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
    ''' <summary>
    ''' データ履歴を登録
    ''' </summary>
    ''' <param name="strMsg"></param>
    ''' <remarks></remarks>
    Private Sub RecHistoryFile(ByVal strMsg As String)
        ' Same behaviour as RecHistory(strMsg): copies all counters from Input, including
        ' TABLE_RELATION_USED, and writes them; DataInputFile uses this name for most of its
        ' records.
        Try
            'clsInputProcより結果を受け取る
            insertCSVCount = Input.InsertCSVCount
            insertParentCount = Input.InsertParentCount
            insertChildCount = Input.InsertChildCount
            updateParentCount = Input.UpdateParentCount
            updateChildCount = Input.UpdateChildCount
            errParentCount = Input.ErrParentCount
            errChildCount = Input.ErrChildCount
            level = Input.Level
            relationUsedFlg = Input.TABLE_RELATION_USED


            Call HistoryObj.registInOutHistoryNotDBE(intInputType, _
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
    ''' <summary>
    ''' データ入力メイン処理
    ''' </summary>
    ''' <param name="DataID">入力データID</param>
    ''' <param name="InputType">入力処理タイプ
    ''' 0 = 標準
    ''' 2 = 初期行設定処理
    ''' </param>
    ''' <remarks></remarks>
    Public Function DataInputFile(ByVal DataID As String,
                                  ByVal InputType As Integer,
                                  ByVal strFile As String) As Boolean
        ' Returns True only when the data was committed; every other outcome sets ErrMsg and
        ' returns False. The steps run in a fixed order: load into memory CSV, field checks,
        ' conversion to DataSet, InsertDB, then commit or rollback.
        Try '全体を囲むTry
            'システム変数化
            strDataID = DataID
            intInputType = InputType
            strInputFile = strFile
            ErrMsg = ""

            ' A fresh processor per run, so counters and error lists from an earlier run do not
            ' carry into this one.
            Input = New clsInputProc(DBECTL, strChainCode, strUserCode, strXmlDir)

            'ファイルからメモリCSVに格納。
            Call Input.InputFile2MemCsv(strFile, DataID, InputType)
            'チェック処理
            If Input.checkMemCsvInputData = False Then
                'チェックにてエラー。終了
                Call RecHistoryFile("データチェックエラー。必須、入力制限、属性チェックにてエラー")
                ' Only the first checked error goes into ErrMsg.
                ErrMsg = "データチェックエラー：" & vbCrLf & "  " & Input.ErrAryLst.Item(0)
                Return False
            End If
            '格納処理
            If Input.setMemCsv2DataSet = False Then
                'エラー。
                ErrMsg = "取込処理で失敗しました"
                ' Returns before InsertDB is called.
                Call RecHistoryFile("格納データ不備のためエラー")
                Return False
            End If

            'DataSetの格納
            Dim flgCommit As Boolean       'コミットOK/NG
            Dim ResultCode As Integer

            ' Result code 0 commits; 9 (duplicate index on new creation) always rolls back. Any
            ' other code commits only for a transaction master (TABLE_PROC_TYPE 0) whose
            ' TABLE_COMMIT_TYPE is not 0; relation masters never commit on a nonzero code.
            ' Example: code 1 with TABLE_PROC_TYPE 0 and TABLE_COMMIT_TYPE 1 commits.
            ResultCode = Input.InsertDB
            Select Case ResultCode     'テーブル操作
                Case 0
                    'データ格納成功
                    flgCommit = True
                Case 9
                    '9=新規作成時のインデックス重複時エラー
                    flgCommit = False
                Case Else
                    'テーブル処理のあれこれで分岐
                    If Input.TABLE_PROC_TYPE = 0 Then
                        'トランザクションマスター
                        If Input.TABLE_COMMIT_TYPE = 0 Then
                            flgCommit = False
                        Else
                            flgCommit = True
                        End If
                    Else
                        'リレーションマスター 取込データはPARENTテーブル
                        flgCommit = False
                    End If
            End Select

            If flgCommit = True Then
                'テーブル更新成功
                Input.InsertDBcommit()

                Call RecHistoryFile("正常終了")
            Else
                'テーブル更新失敗
                If Input.NoRollBackFlag = False Then
                    ' The rollback is skipped when the processor has set NoRollBackFlag.
                    Input.InsertDBRollBack()
                End If
                For i As Integer = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst.Item(i) & vbCrLf
                Next
                ' ErrMsg ends up holding only the first error after a fixed heading.
                ErrMsg = "データ整合性エラー：" & vbCrLf & "  " & Input.ErrAryLst.Item(0)

                ' Only code 9 leaves the ERR marker file; its history goes through the RecHistory
                ' overload, which records the same counters as RecHistoryFile.
                If ResultCode = 9 Then
                    'テーブル作成によって処理変化
                    '9=新規作成時のインデックス重複時エラー
                    Call RecHistory("インデックス重複エラー")
                    'ERRファイルを作成
                    Call CreateErrFile()
                Else
                    Call RecHistoryFile("整合性エラー")
                End If
                Return False
            End If
            Return True
        Catch iex As IT2InOutException '入力処理の全体を囲むIT2例外をチェック
            Try
                Call RecHistory(iex.Message)
                Input.InsertDBRollBack()

            Catch
                'RollBackエラーにより、例外を破棄
            End Try

            ErrMsg = iex.Message
            Return False
        Catch ex As Exception
            Try
                ' Same cleanup for any other exception, with the message prefixed in the history
                ' record only.
                Call RecHistory("予期せぬエラー。" & ex.Message)
                Input.InsertDBRollBack()
            Catch
                '処理終了のため、例外を捨てる
            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            ' Drops the processor on every exit, including the early Returns.
            Input = Nothing
        End Try
    End Function
    ''' <summary>
    ''' データ入力メイン処理
    ''' </summary>
    ''' <param name="strFile">入力ファイル</param>
    ''' <remarks></remarks>
    Public Function DataInputOnlineForFixedFile(ByVal strFile As String, _
                                                ByVal ChainMode As Integer) As Boolean

        ' Only ChainMode 3 is handled; any other value throws and is recorded as a level 9 history
        ' record. The method returns True whenever no exception escapes, even when InsertResult is
        ' nonzero; that case shows only in ErrMsg and the history level.
        Try '全体を囲むTry

            intInputType = Nothing
            strInputFile = strFile

            Select Case ChainMode
                Case 3
                    ' The data ID is the first three characters of the file name, e.g.
                    ' "CKD0001.txt" gives "CKD"; a shorter name makes Substring throw, and the
                    ' generic handler records it.
                    strDataID = System.IO.Path.GetFileName(strFile).Substring(0, 3)
                    Dim FixedFileInput As New clsFixedFileInput(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj)
                    FixedFileInput.insertDate = Me.insertDate
                    ' No commit or rollback is issued in this class for the fixed-file path; only
                    ' the returned count is kept.
                    Me.insertDenCount = FixedFileInput.InputFileForCKFile(strFile)

                    ' InsertResult becomes the history level; update counts are not tracked for
                    ' this path and are recorded as 0.
                    If FixedFileInput.InsertResult = 0 Then
                        Call RecHistory("正常", FixedFileInput.InRecordCount, FixedFileInput.insertDenCount, FixedFileInput.InsertMeiCount, 0, 0, FixedFileInput.InsertErrCount, FixedFileInput.InsertErrMeiCount, FixedFileInput.InsertResult)

                    Else
                        Call RecHistory(FixedFileInput.ErrMsg, FixedFileInput.InRecordCount, FixedFileInput.insertDenCount, FixedFileInput.InsertMeiCount, 0, 0, FixedFileInput.InsertErrCount, FixedFileInput.InsertErrMeiCount, FixedFileInput.InsertResult)

                        ' Replaces the plain message that RecHistory just put in ErrMsg with a
                        ' prefixed one.
                        ErrMsg = "格納エラー:" & FixedFileInput.ErrMsg
                    End If


                Case Else
                    Throw New System.Exception("指定されたチェーンモードはシステム対応していません。ChainMode=[" & ChainMode & "]")
            End Select

            Return True


        Catch iex As IT2InOutException
            ' Exceptions record zero counters with level 9; the RecHistory call has already put
            ' the message in ErrMsg.
            Call RecHistory(iex.Message, 0, 0, 0, 0, 0, 0, 0, 9)
            ErrMsg = iex.Message
            Return False
        Catch ex As Exception
            Call RecHistory(ex.Message, 0, 0, 0, 0, 0, 0, 0, 9)
            ErrMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' ノー伝票型商品マスターのデータ入力メイン処理
    ''' </summary>
    ''' <param name="strFile">入力ファイル</param>
    ''' <remarks></remarks>
    Public Function DataInputOnlinePriceTag(ByVal strFile As String) As Boolean
        ' Declared outside the Try so the handler can still read the count of records read when a
        ' later step throws.
        Dim InputObj As clsInputPriceTag

        Try '全体を囲むTry
            ' Price-tag runs always use the fixed data ID PTB.
            strDataID = "PTB"
            intInputType = Nothing
            strInputFile = strFile
            ErrMsg = ""

            '入力処理オブジェクトインスタンス化
            InputObj = New clsInputPriceTag(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj, "")
            InputObj.dtNow = Me.insertDate
            ' Continues the index numbering from the previous completed price-tag call on this
            ' instance.
            InputObj.intIndexConsecutive = Me.priceTagInputCount

            ' A False result counts every record read as an error in both the parent and child
            ' columns and none as inserted, with level 9.
            If InputObj.InputPriceTag(strFile) = False Then '入力処理呼び出し
                ErrMsg = InputObj.ErrAryLst.Item(0)
                ' The message is cut to its first 255 characters with Mid before it is recorded
                ' and shown.
                Call RecHistory((Mid(ErrMsg, 1, 255)), InputObj.intInCount, 0, 0, 0, 0, InputObj.intInCount, InputObj.intInCount, 9)
                ErrMsg = "格納エラー:" & (Mid(ErrMsg, 1, 255))

                ' The index counter is read back on this failure path as well.
                Me.priceTagInputCount = InputObj.intIndexConsecutive
                Return False
            End If

            ' intStoreJudge becomes the history level; the stored count fills both insert columns
            ' and the remaining read records fill both error columns, e.g. 10 read and 7 stored
            ' gives 7 inserted and 3 errors.
            If InputObj.intStoreJudge = 0 Then
                Call RecHistory("正常", InputObj.intInCount, InputObj.intStoreTrueCount, InputObj.intStoreTrueCount, 0, 0, InputObj.intInCount - InputObj.intStoreTrueCount, InputObj.intInCount - InputObj.intStoreTrueCount, InputObj.intStoreJudge)
            Else
                ' A nonzero judge still returns True; the error shows only in ErrMsg and the
                ' history.
                ErrMsg = InputObj.ErrAryLst.Item(0)
                Call RecHistory((Mid(ErrMsg, 1, 255)), InputObj.intInCount, InputObj.intStoreTrueCount, InputObj.intStoreTrueCount, 0, 0, InputObj.intInCount - InputObj.intStoreTrueCount, InputObj.intInCount - InputObj.intStoreTrueCount, InputObj.intStoreJudge)
                ErrMsg = "格納エラー:" & (Mid(ErrMsg, 1, 255))
            End If

            Me.priceTagInputCount = InputObj.intIndexConsecutive

            Return True
        Catch ex As Exception
            ' The index counter is not read back here, so the next call continues from the value
            ' saved by the last completed call.
            ErrMsg = Mid(ex.Message, 1, 255)
            Dim lngInCount As Long = 0
            ' If the processor was never created, the read count is recorded as 0.
            If InputObj IsNot Nothing Then lngInCount = InputObj.intInCount
            Call RecHistory((Mid(ErrMsg, 1, 255)), lngInCount, 0, 0, 0, 0, lngInCount, lngInCount, 9)
            Return False

        End Try
    End Function
    ''' <summary>
    ''' データ入力メイン処理
    ''' </summary>
    ''' <param name="strFile">入力ファイル</param>
    ''' <remarks></remarks>
    Public Function DataInputOnline(ByVal strFile As String) As Boolean

        ' Follows the same load, check, convert and InsertDB sequence as DataInputFile, but the
        ' data ID comes from the file name and insertDate is passed on. Duplicate results 1 and 2
        ' still commit, and the rejected rows are exposed to the caller. Returns False on any
        ' failure before commit and after a rollback.
        Try '全体を囲むTry

            intInputType = Nothing
            strInputFile = strFile
            ErrMsg = ""
            Dim ResultCode As Integer

            Input = New clsInputProc(DBECTL, strChainCode, strUserCode, strXmlDir)
            ' Uses the insertDate the caller set on this instance.
            Input.dateInsert = Me.insertDate

            Dim strFName As String = System.IO.Path.GetFileName(strFile)
            strDataID = strFName.Substring(0, 3)
            Input.InputFile2MemCsv(strInputFile, strDataID, Nothing) 'オンライン用に切り替え
            If Input.checkMemCsvInputData = False Then
                ' Unlike DataInputFile, every check error is joined with CRLF, and the rejected
                ' parent and child rows are handed to the caller through ErrParentDs and
                ' ErrChildDs.
                For i As Integer = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst.Item(i) & vbCrLf
                Next

                Me.ErrParentDs = Input.ParentErrDs
                Me.ErrChildDs = Input.ChildErrDs

                Call RecHistory("データチェックエラー。必須、入力制限、属性チェックにてエラー")
                Return False
            End If

            If Input.setMemCsv2DataSet = False Then
                ' IndexErrFlag separates an exhausted index range from other conversion failures;
                ' both return before InsertDB.
                If Input.IndexErrFlag = True Then
                    ErrMsg = "インデックスが最大値を超えました"
                    Call RecHistory("インデックス最大値超過エラー")
                Else
                    ErrMsg = "格納データに不備があるため、格納に失敗しました"
                    Call RecHistory("格納データ不備のためエラー")

                End If

                Me.ErrParentDs = Input.ParentErrDs
                Me.ErrChildDs = Input.ChildErrDs

                Return False
            End If

            'DataSetの格納
            Dim flgCommit As Boolean       'コミットOK/NG

            ResultCode = Input.InsertDB
            Select Case ResultCode     'テーブル操作
                Case 0
                    'データ格納成功
                    flgCommit = True
                Case 9
                    '9=新規作成時のインデックス重複時エラー
                    flgCommit = False
                Case Else
                    'テーブル処理のあれこれで分岐
                    If Input.TABLE_PROC_TYPE = 0 Then
                        'トランザクションマスター
                        If Input.TABLE_COMMIT_TYPE = 0 Then
                            flgCommit = False
                        Else
                            flgCommit = True
                        End If
                    Else
                        'リレーションマスター 取込データはPARENTテーブル
                        flgCommit = False
                    End If
            End Select

            ' Code 0 commits and then continues to the optional item master step below; codes 1
            ' and 2 commit what was stored and return early.
            If flgCommit = True Then
                'テーブル更新成功

                If ResultCode = 0 Then
                    Input.InsertDBcommit()
                    Call RecHistory("正常終了")
                ElseIf (ResultCode = 1 Or ResultCode = 2) Then

                    '一部コミット（戻値 = 1）
                    For i As Integer = 0 To Input.ErrAryLst.Count - 1
                        ' For partial (1) or complete (2) duplicates the good rows are still
                        ' committed while the errors and rejected rows are handed back; ORD, REC
                        ' and PAY data then also get the ERR marker file.
                        ErrMsg &= Input.ErrAryLst.Item(i) & vbCrLf
                    Next

                    Me.ErrParentDs = Input.ParentErrDs
                    Me.ErrChildDs = Input.ChildErrDs

                    Input.InsertDBcommit()
                    ' insertDenCount is set here because this branch returns before the assignment
                    ' at the end.
                    Me.insertDenCount = Input.InsertParentCount

                    If ResultCode = 1 Then
                        Call RecHistory("一部のデータ重複エラー")

                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                Call CreateErrFile()

                            Case Else

                        End Select
                    Else
                        Call RecHistory("全データ重複エラー")

                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                Call CreateErrFile()
                            Case Else

                        End Select
                    End If
                    Return True
                End If

                ' For ORD data, the environment definition can turn on automatic item master
                ' registration from the child rows; ITEM_AUTO_REC NEW or UP equal to TRUE, in any
                ' letter case, enables it.
                If strDataID.ToUpper = "ORD" Or strDataID.ToUpper = "" Then
                    ' Any failure in this step is swallowed and does not change the return value.
                    Try
                        Dim objENV As New WeldeVio.clsGeneralXml(System.IO.Path.Combine(strXmlDir, "GN_EnvDefinitMaintenance.xml"))
                        If objENV.initReadXml = True Then
                            Dim str As String = objENV.getValue("ITEM_AUTO_REC", "NEW")
                            str = str.ToUpper
                            Dim strupdate As String = objENV.getValue("ITEM_AUTO_REC", "UP")
                            strupdate = strupdate.ToUpper
                            If str = "TRUE" Or strupdate = "TRUE" Then
                                Dim ResultOrder As Integer
                                Dim objItemAutoRec As New clsInputAutoItemMaster(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj, strInputFile)
                                ResultOrder = objItemAutoRec.setItemMaster(Input.ChildDs)
                                objItemAutoRec = Nothing
                            End If
                        End If
                        objENV = Nothing

                    Catch ex As Exception

                    End Try
                End If


            Else
                'テーブル更新失敗
                If Input.NoRollBackFlag = False Then
                    Input.InsertDBRollBack()
                End If
                For i As Integer = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst.Item(i) & vbCrLf
                Next

                ' Code 9 also leaves the ERR marker; every other failing code only records
                ' history. Unlike DataInputFile, ErrMsg keeps all the joined errors.
                If ResultCode = 9 Then
                    'テーブル作成によって処理変化
                    '9=新規作成時のインデックス重複時エラー
                    Call RecHistory("インデックス重複エラー")
                    'ERRファイルを作成
                    Call CreateErrFile()
                Else
                    Call RecHistory("格納処理にてエラー")
                End If
                Return False
            End If
            ' Reached after the code 0 path or a committing code other than 1 and 2.
            insertDenCount = Input.InsertParentCount
            Return True


        Catch iex As IT2InOutException '入力処理の全体を囲むIT2例外をチェック
            Try
                ' Records the processor's counters with the exception message, then rolls back;
                ' cleanup failures are discarded.
                Call RecHistory(iex.Message)
                Input.InsertDBRollBack()

            Catch
                'RollBackエラーにより、例外を破棄
            End Try

            ErrMsg = iex.Message

            Return False
        Catch ex As Exception
            Try
                Call RecHistory("予期せぬエラー。" & ex.Message)
                Input.InsertDBRollBack()
            Catch
                '処理終了のため、例外を捨てる
            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            ' Input is cleared on every exit, as in DataInputFile.
            Input = Nothing
        End Try
    End Function


    ''' <summary>
    ''' ERRファイルを作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateErrFile() As Boolean

        Try


            Dim strDirName As String = strXmlDir
            Dim strFName As String = String.Empty
            Dim intPos As Integer

            intPos = strDirName.LastIndexOf("\")
            ' The marker goes in the text of strXmlDir up to and including its last backslash,
            ' e.g. C:\App\Xml gives C:\App\ while C:\App\Xml\ keeps C:\App\Xml\; with no backslash
            ' the prefix is empty and the bare file name is used.
            strDirName = strDirName.Substring(0, intPos + 1)

            strFName = System.IO.Path.Combine(strDirName, strChainCode & ".err")


            '既に存在している場合には削除する
            If System.IO.File.Exists(strFName) = True Then
                ' An existing marker is deleted and then recreated empty; the stream from
                ' File.Create is closed at once, so the file is not left open.
                Call System.IO.File.Delete(strFName)
            End If

            'ファイルを作成する
            Call System.IO.File.Create(strFName).Close()

            Return True


        Catch ex As Exception

            ' Any failure is rethrown to the calling entry point, whose handlers record it in
            ' history and return False.
            Throw ex


        End Try


    End Function

End Class

''' <summary>
''' Imports one input file into the database and records the outcome in the import history. Each
''' public entry point first stores the file name, data ID and input type in member fields. It then
''' hands the file to a worker object: clsInputProc for the standard route, clsFixedFileInput for
''' fixed-length files and clsInputPriceTag for price tables. From the worker's result code it
''' decides whether to commit or roll back, then writes a history record through the shared history
''' object. When the call returns, the public counters, level, ErrMsg and the error DataSets carry
''' the result to the caller; insertDate is copied into the worker, so the caller sets it
''' beforehand.
''' </summary>
Public Class clsInputProcMain

#Region "プロパティ"

    '-- 格納結果のエラーメッセージ
    Public ErrMsg As String
    ''' <summary>
    ''' Set only by DataInputOnline, from the worker's error sets. They are never cleared at the
    ''' start of a call, so after a successful import they can still hold the sets from an earlier
    ''' call.
    ''' </summary>
    Public ErrParentDs As DataSet
    Public ErrChildDs As DataSet

    '-- 格納処理時に一意の日付
    Public insertDate As Date
    ''' <summary>
    ''' Filled from the CK fixed-length worker's return value, or from Input.InsertParentCount when
    ''' DataInputOnline commits.
    ''' </summary>
    Public insertDenCount As Long

    ''' <summary>
    ''' These counters are written only by the RecHistory and RecHistoryFile overloads that read
    ''' Input or take counts as arguments; the overloads taking just a message and a record count
    ''' leave them as they were.
    ''' </summary>
    Public insertCSVCount As Integer
    Public insertParentCount As Integer
    Public insertChildCount As Integer
    Public updateParentCount As Integer
    Public updateChildCount As Integer
    Public errParentCount As Integer
    Public errChildCount As Integer
    ''' <summary>
    ''' Holds Input.Level or the level passed in by the caller. In the nine-argument RecHistory,
    ''' level 0 also clears ErrMsg.
    ''' </summary>
    Public level As Integer
    ''' <summary>
    ''' Copied from Input.TABLE_RELATION_USED only by the two single-argument history overloads that
    ''' read Input.
    ''' </summary>
    Public relationUsedFlg As Boolean
#End Region

#Region "メンバー変数"
    '-- DBアクセスクラス
    Dim DBECTL As ZenmeRa.clsDBEngineCtl

    '-- チェーンコード
    Dim strChainCode As String
    '-- ユーザーコード
    Dim strUserCode As String
    '-- Xmlディレクトリ
    Dim strXmlDir As String
    '-- 履歴書込み用クラス
    Dim HistoryObj As IT2History.clsRegistHistory
    '-- 履歴書込みフラグ（True:書込み済み）
    Dim blnHistoryRecFlg As Boolean = False
    '-- データId
    Dim strDataID As String
    '-- 入力区分
    Dim intInputType As Integer = 0
    '-- 入力ファイル名
    Dim strInputFile As String
    '-- 入力処理クラス
    Dim Input As clsInputProc
    '-- 価格表の連番
    Dim priceTagInputCount As Long = 1

#End Region
    ''' <summary>
    ''' Only stores the shared references; every worker created later receives the same DB control,
    ''' chain code, user code and XML directory.
    ''' </summary>
    Public Sub New(ByRef paraDBECTL As ZenmeRa.clsDBEngineCtl, ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraXmlDir As String, ByRef paraHistoryObj As IT2History.clsRegistHistory)
        DBECTL = paraDBECTL
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = paraHistoryObj
    End Sub

#Region "Private Ｍethod"
    '----------------------------------------------------------------------
    '　機能：履歴ファイル書き込み
    '
    '  引数：strMsg         [IN]結果メッセージ
    '        lngReocrdCount [IN]格納レコード数
    '  戻値：
    '----------------------------------------------------------------------
    Private Sub RecHistory(ByVal strMsg As String, ByVal lngRecordCount As Long, Optional ByVal intLevel As Integer = 0)
        ' Writes one history record using the input type, data ID and file name stored by the
        ' current entry point. A failure is shown in a message box and not rethrown, so a history
        ' error never changes the import result.
        Try
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, lngRecordCount, strInputFile, strMsg, intLevel)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub
    '----------------------------------------------------------------------
    '　機能：履歴ファイル書き込み
    '
    '  引数：strMsg         [IN]結果メッセージ
    '        lngReocrdCount [IN]格納レコード数
    '  戻値：
    '----------------------------------------------------------------------
    Private Sub RecHistoryFile(ByVal strMsg As String, ByVal lngRecordCount As Long, Optional ByVal intLevel As Integer = 0)
        ' Makes the same history call as the RecHistory overload above and changes no state.
        Try
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, lngRecordCount, strInputFile, strMsg, intLevel)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub

    '----------------------------------------------------------------------
    '　機能：履歴ファイル書き込み
    '
    '  引数：strMsg         [IN]結果メッセージ
    '
    '  戻値：
    '----------------------------------------------------------------------
    Private Sub RecHistory(ByVal strMsg As String)
        ' Copies the worker's counters into the public fields before writing, so callers can read
        ' them afterwards. If Input is Nothing, the first line throws, the message box appears and
        ' no field is changed.
        Try
            insertCSVCount = Input.InsertCSVCount
            insertParentCount = Input.InsertParentCount
            insertChildCount = Input.InsertChildCount
            updateParentCount = Input.UpdateParentCount
            updateChildCount = Input.UpdateChildCount
            errParentCount = Input.ErrParentCount
            errChildCount = Input.ErrChildCount
            level = Input.Level
            relationUsedFlg = Input.TABLE_RELATION_USED
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, Input.InsertCSVCount, Input.InsertParentCount, Input.InsertChildCount, Input.UpdateParentCount, Input.UpdateChildCount, Input.ErrParentCount, Input.ErrChildCount, strInputFile, strMsg, Input.Level)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub

    ''' <summary>
    ''' Used where no clsInputProc exists (the fixed-length and price-table routes), so the counts
    ''' come from the caller. ErrMsg is cleared when Elevel is 0 and otherwise set to strMsg;
    ''' callers may then overwrite it with a prefixed form.
    ''' </summary>
    Private Sub RecHistory(ByVal strMsg As String, ByVal InCnt As Long, ByVal InsPCnt As Long, ByVal InsCCnt As Long, ByVal UpPCnt As Long, ByVal UpCCnt As Long, ByVal ErrPCnt As Long, ByVal ErrCCnt As Long, ByVal Elevel As Integer)
        Try
            insertCSVCount = InCnt
            insertParentCount = InsPCnt
            insertChildCount = InsCCnt
            updateParentCount = UpPCnt
            updateChildCount = UpCCnt
            errParentCount = ErrPCnt
            errChildCount = ErrCCnt
            level = Elevel
            If level = 0 Then
                ErrMsg = ""
            Else
                ErrMsg = strMsg
            End If
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, insertCSVCount, insertParentCount, insertChildCount, updateParentCount, updateChildCount, errParentCount, errChildCount, strInputFile, strMsg, level)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub

    '----------------------------------------------------------------------
    '　機能：履歴ファイル書き込み
    '
    '  引数：strMsg         [IN]結果メッセージ
    '
    '  戻値：
    '----------------------------------------------------------------------
    Private Sub RecHistoryFile(ByVal strMsg As String)
        ' Same behaviour as the single-argument RecHistory; DataInputFile uses this name for its
        ' history records.
        Try
            insertCSVCount = Input.InsertCSVCount
            insertParentCount = Input.InsertParentCount
            insertChildCount = Input.InsertChildCount
            updateParentCount = Input.UpdateParentCount
            updateChildCount = Input.UpdateChildCount
            errParentCount = Input.ErrParentCount
            errChildCount = Input.ErrChildCount
            level = Input.Level
            relationUsedFlg = Input.TABLE_RELATION_USED
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, Input.InsertCSVCount, Input.InsertParentCount, Input.InsertChildCount, Input.UpdateParentCount, Input.UpdateChildCount, Input.ErrParentCount, Input.ErrChildCount, strInputFile, strMsg, Input.Level)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub
#End Region

#Region "Public Ｍethod"
    '----------------------------------------------------------------------
    '　機能：データ格納処理
    '
    '　引数：DataID      [IN] 処理対象のデータID
    '　　　：InputType   [IN] 入力処理区分
    '  戻値：[TRUE]  処理正常
    '　　　：[FALSE] 処理失敗
    '----------------------------------------------------------------------
    Public Function DataInputFile(ByVal DataID As String, ByVal InputType As Integer, ByVal strFile As String) As Boolean
        ' Flow: expand the file into an in-memory CSV, check it, convert it to DataSets, insert,
        ' then commit or roll back from the result code. Every exit writes exactly one history
        ' record.
        Try
            ' 一時変数へ格納
            strDataID = DataID
            intInputType = InputType
            strInputFile = strFile

            ' A new worker is created for each call and released in Finally, so no state from an
            ' earlier file carries over.
            Input = New clsInputProc(DBECTL, strChainCode, strUserCode, strXmlDir)
            Input.InputFile2MemCsv(strFile, DataID, InputType)
            ' Only the first entry of the worker's error list is reported in ErrMsg; the history
            ' record is written before ErrMsg is set.
            If Not Input.checkMemCsvInputData() Then
                Call RecHistoryFile("データチェックエラー。必須、入力制限、属性チェックにてエラー")
                ErrMsg = "データチェックエラー：" & vbCrLf & "  " & Input.ErrAryLst(0)
                Return False
            End If
            ' InsertDB has not run yet at this point, so no rollback is attempted.
            If Not Input.setMemCsv2DataSet Then
                ErrMsg = "取込処理で失敗しました"
                Call RecHistoryFile("格納データ不備のためエラー")
                Return False
            End If

            '-- コミットフラグ
            Dim blnCommitFlag As Boolean

            '-- View_Tran_Join_B_Dへの格納処理を実施
            Dim intInsertResult As Integer = Input.InsertDB
            ' Result 0 commits and 9 always rolls back. Any other code commits only when
            ' TABLE_PROC_TYPE is 0 and TABLE_COMMIT_TYPE is not 0. For example, result 1 with proc
            ' type 0 and commit type 1 commits; the same result with commit type 0 rolls back.
            If (intInsertResult = 0) Then
                blnCommitFlag = True
            ElseIf (intInsertResult = 9) Then
                blnCommitFlag = False
            Else
                If Input.TABLE_PROC_TYPE = 0 Then       '-- テーブル単位なら一部のエラーの場合も登録後コミット 
                    If Input.TABLE_COMMIT_TYPE = 0 Then     '-- コミット条件　AND
                        blnCommitFlag = False
                    Else
                        blnCommitFlag = True
                    End If
                Else
                    blnCommitFlag = False
                End If
            End If
            ' The history reads as a normal end even when a partial-error code led to the commit.
            If blnCommitFlag = True Then
                Input.InsertDBcommit()
                Call RecHistoryFile("正常終了")
            Else
                ' A worker that sets NoRollBackFlag keeps its inserted rows even on this failure
                ' route.
                If Input.NoRollBackFlag = False Then
                    Input.InsertDBRollBack()
                End If
                For i As Integer = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                Next
                ' The message returned to the caller carries a heading and the first error entry
                ' only.
                ErrMsg = "データ整合性エラー：" & vbCrLf & "  " & Input.ErrAryLst(0)
                ' Code 9 is recorded as an index-duplicate error and also produces the empty
                ' marker file made by CreateErrFile.
                If (intInsertResult = 9) Then
                    Call RecHistory("インデックス重複エラー")
                    Call CreateErrFile()
                Else
                    Call RecHistoryFile("整合性エラー")
                End If
                Return False
            End If
            Return True
        Catch ioEx As IT2InOutException
            ' History and rollback sit in their own Try, so a failure in either does not replace
            ' the original message returned in ErrMsg.
            Try
                Call RecHistory(ioEx.Message)
                Input.InsertDBRollBack()
            Catch ex As Exception

            End Try
            ErrMsg = ioEx.Message
            Return False
        Catch ex As Exception
            Try
                Call RecHistory("予期せぬエラー。" + ex.Message)
                Input.InsertDBRollBack()
            Catch ex1 As Exception

            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            ' Clearing Input here means the history overloads that read it can only be used during
            ' an import.
            Input = Nothing
        End Try
    End Function


    '----------------------------------------------------------------------
    '　機能：データ格納処理(オンライン手動表示取込)　固定長処理
    '
    '　引数：strFile      [IN] 入力ファイル全パス名称
    '  戻値：[TRUE]  処理正常
    '　　　：[FALSE] 処理失敗
    '----------------------------------------------------------------------
    Public Function DataInputOnlineForFixedFile(ByVal strFile As String, ByVal ChainMode As Integer) As Boolean
        ' Handles fixed-length files. Only ChainMode 3 is supported; any other mode throws, and
        ' the handler below records it at level 9.
        Try
            intInputType = 0
            strInputFile = strFile
            Select Case ChainMode
                Case 3
                    ' CK処理の場合は、データID特定で処理対象を確定している
                    strDataID = System.IO.Path.GetFileName(strFile).Substring(0, 3)
                    ' The worker receives the history object and the same insert date as this
                    ' class.
                    Dim FileInput As New clsFixedFileInput(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj)
                    FileInput.insertDate = insertDate
                    insertDenCount = FileInput.InputFileForCKFile(strFile)
                    ' Every result code returns True, including 2 and 3. The caller learns of a
                    ' failed store only through ErrMsg and level, which is 0 only when all records
                    ' were stored.
                    If FileInput.InsertResult = 0 Then  '-- 0:全件正常, 1:異常データ存在(処理正常）, 2:異常データ存在(処理異常）, 3:ロジックエラー,
                        Call RecHistory("正常", FileInput.InRecordCount, FileInput.insertDenCount, FileInput.InsertMeiCount, 0, 0, FileInput.InsertErrCount, FileInput.InsertErrMeiCount, FileInput.InsertResult)
                    Else
                        Call RecHistory(FileInput.ErrMsg, FileInput.InRecordCount, FileInput.insertDenCount, FileInput.InsertMeiCount, 0, 0, FileInput.InsertErrCount, FileInput.InsertErrMeiCount, FileInput.InsertResult)
                        ErrMsg = "格納エラー:" + FileInput.ErrMsg
                    End If
                Case Else
                    Throw New Exception("指定されたチェーンモードはシステム対応していません。ChainMode=[" & ChainMode & "]")
            End Select

            '-- 戻り値
            Return True

        Catch ioEx As IT2InOutException
            ' Records a count of 0 at level 9; the public counters keep their previous values.
            Call RecHistory(ioEx.Message, 0, 9)
            ErrMsg = ioEx.Message
            Return False
        Catch ex As Exception
            '-- ログ書込み
            Call RecHistory(ex.Message, 0, 9)
            ErrMsg = ex.Message
            Return False
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：データ格納処理(オンライン手動表示取込)　価格表処理
    '
    '　引数：strFile      [IN] 入力ファイル全パス名称
    '  戻値：[TRUE]  処理正常
    '　　　：[FALSE] 処理失敗
    '----------------------------------------------------------------------
    Public Function DataInputOnlinePriceTag(ByVal strFile As String) As Boolean
        ' clsip stays Nothing if construction fails, which the handler below uses to choose zero
        ' counts.
        Dim clsip As clsInputPriceTag
        Try
            '-- メンバー変数部へ格納
            strDataID = "PTB"
            intInputType = 0
            strInputFile = strFile
            ErrMsg = ""

            '-- 価格表クラス生成
            clsip = New clsInputPriceTag(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj)

            clsip.dtNow = insertDate                '格納日時をセット
            ' The sequence number carries over between calls. The worker advances it, and every
            ' exit after construction copies it back, so the next file continues from where this
            ' one ended.
            clsip.intIndexConsecutive = priceTagInputCount       '連番

            '-- 価格表クラス呼出し
            If Not clsip.InputPriceTag(strFile) Then
                '-- 取込処理Error
                ErrMsg = CStr(clsip.ErrAryLst(0))
                ' On failure, every input record is counted as an error for both parent and child,
                ' with level 9. Messages are cut to 255 characters with Mid.
                Call RecHistory(Mid(ErrMsg, 1, 255), clsip.intInCount, 0, 0, 0, 0, clsip.intInCount, clsip.intInCount, 9)
                ErrMsg = "格納エラー:" & Mid(ErrMsg, 1, 255)
                priceTagInputCount = clsip.intIndexConsecutive
                Return False
            End If

            '-- 正常処理
            If clsip.intStoreJudge = 0 Then
                ' The stored count is used for both parent and child, and errors are the rest. For
                ' example, 10 read and 7 stored gives 7 inserts and 3 errors on each side.
                Call RecHistory("正常", clsip.intInCount, clsip.intStoreTrueCount, clsip.intStoreTrueCount, 0, 0, clsip.intInCount - clsip.intStoreTrueCount, clsip.intInCount - clsip.intStoreTrueCount, clsip.intStoreJudge)
            Else
                ' A nonzero store judgement still returns True; the judgement value becomes the
                ' history level, and ErrMsg carries the first error.
                ErrMsg = CStr(clsip.ErrAryLst(0))
                Call RecHistory(Mid(ErrMsg, 1, 255), clsip.intInCount, clsip.intStoreTrueCount, clsip.intStoreTrueCount, 0, 0, clsip.intInCount - clsip.intStoreTrueCount, clsip.intInCount - clsip.intStoreTrueCount, clsip.intStoreJudge)
                ErrMsg = "格納エラー:" & Mid(ErrMsg, 1, 255)
            End If

            '-- 戻り値
            priceTagInputCount = clsip.intIndexConsecutive
            Return True
        Catch ex As Exception
            ' The message is cut to 255 characters before it is returned or recorded.
            ErrMsg = Mid(ex.Message, 1, 255)
            If clsip Is Nothing Then
                Call RecHistory(Mid(ErrMsg, 1, 255), 0, 0, 0, 0, 0, 0, 0, 9)
            Else
                Call RecHistory(Mid(ErrMsg, 1, 255), clsip.intInCount, 0, 0, 0, 0, clsip.intInCount, clsip.intInCount, 9)
                priceTagInputCount = clsip.intIndexConsecutive
            End If
            Return False
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：データ格納処理(オンライン手動表示取込)　標準処理
    '
    '　引数：strFile      [IN] 入力ファイル全パス名称
    '  戻値：[TRUE]  処理正常
    '　　　：[FALSE] 処理失敗
    '----------------------------------------------------------------------
    Public Function DataInputOnline(ByVal strFile As String) As Boolean
        ' The standard online import follows the same steps as DataInputFile. In addition it
        ' exposes the error DataSets, commits partial results by code, and may register item
        ' masters for order data.
        Try
            ' 一時変数へ格納
            intInputType = 0
            strInputFile = strFile
            ErrMsg = ""

            '-- オブジェクト生成
            Input = New clsInputProc(DBECTL, strChainCode, strUserCode, strXmlDir)

            ' The worker stamps inserted rows with the date the caller set in insertDate.
            Input.dateInsert = insertDate               '格納日時をセット

            '-- データIDは、ファイル名の先頭３byteより取得(4byte目は".")
            Dim buff As String = System.IO.Path.GetFileName(strFile)
            ' The data ID is the first three characters of the file name, for example "ORD" from
            ' "ORD.csv".
            strDataID = buff.Substring(0, 3)

            '-- データをメモリ上のＣＳＶへ展開
            Input.InputFile2MemCsv(strInputFile, strDataID, 0)

            '-- メモリ上のCSVへ展開したデータをチェック
            If Not Input.checkMemCsvInputData Then
                '-- データチェックエラー発生時処理
                For i As Integer = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                Next
                ' 下二つのデータセットの内容をエラーファイルへ書き込み
                ErrParentDs = Input.ParentErrDs
                ErrChildDs = Input.ChildErrDs
                RecHistory("データチェックエラー。必須、入力制限、属性チェックにてエラー")
                Return False
            End If

            ' IndexErrFlag separates an index-overflow failure from other conversion failures,
            ' both for the message and for the history text.
            If Not Input.setMemCsv2DataSet Then
                If Input.IndexErrFlag Then
                    ErrMsg = "インデックスが最大値を超えました"
                    RecHistory("インデックス最大値超過エラー")
                Else
                    ErrMsg = "格納データに不備があるため、格納に失敗しました"
                    RecHistory("格納データ不備のためエラー")
                End If
                ' 下二つのデータセットの内容をエラーファイルへ書き込み
                ErrParentDs = Input.ParentErrDs
                ErrChildDs = Input.ChildErrDs
                Return False
            End If

            '-- コミットフラグ
            Dim blnCommitFlag As Boolean

            '-- DBへの格納処理を実施
            Dim intInsertResult As Integer = Input.InsertDB
            ' Uses the same commit decision as DataInputFile.
            If (intInsertResult = 0) Then
                blnCommitFlag = True
            ElseIf (intInsertResult = 9) Then
                blnCommitFlag = False
            Else
                If Input.TABLE_PROC_TYPE = 0 Then       '-- テーブル単位なら一部のエラーの場合も登録後コミット 
                    If Input.TABLE_COMMIT_TYPE = 0 Then     '-- コミット条件　AND
                        blnCommitFlag = False
                    Else
                        blnCommitFlag = True
                    End If
                Else
                    blnCommitFlag = False
                End If
            End If
            If blnCommitFlag = True Then
                ' Result 0 commits and continues to the item-master step. Codes 1 and 2 commit and
                ' return True at once, so they never reach that step.
                If (intInsertResult = 0) Then           '-- 全件正常
                    Input.InsertDBcommit()
                    RecHistory("正常終了")
                ElseIf (intInsertResult = 1) Or (intInsertResult = 2) Then      '-- 一部重複エラー、一部データエラー。一部でもデータが登録されればコミットしてしまう。
                    For i As Integer = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next
                    ' 下二つのデータセットの内容をエラーファイルへ書き込み
                    ErrParentDs = Input.ParentErrDs
                    ErrChildDs = Input.ChildErrDs

                    Input.InsertDBcommit()
                    insertDenCount = Input.InsertParentCount

                    ' Code 2 is recorded as an all-duplicate error. The .err marker is created
                    ' only for the ORD, REC and PAY data IDs.
                    If intInsertResult = 1 Then
                        Call RecHistory("一部のデータ重複エラー")
                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                Call CreateErrFile()
                        End Select
                    Else
                        Call RecHistory("全データ重複エラー")
                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                Call CreateErrFile()
                        End Select
                    End If
                    Return True

                End If

                ' 発注データの受信の場合は、子テーブル[M04_JAN_INFO]にデータをコピーする
                If strDataID.ToUpper = "ORD" Or strDataID.ToUpper = "" Then
                    Try
                        Dim clsGXml As New WeldeVio.clsGeneralXml(System.IO.Path.Combine(strXmlDir, "GN_EnvDefinitMaintenance.xml"))
                        If clsGXml.initReadXml Then
                            If clsGXml.getValue("ITEM_AUTO_REC", "NEW").ToUpper = "TRUE" Or clsGXml.getValue("ITEM_AUTO_REC", "UP").ToUpper = "TRUE" Then
                                Dim sTBI As New clsInputAutoItemMaster(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj, strInputFile)
                                sTBI.setItemMaster(Input.ChildDs)
                            End If
                        End If
                        clsGXml = Nothing
                    Catch ex As Exception
                    End Try
                End If

            Else
                ' As in DataInputFile, NoRollBackFlag keeps inserted rows on this failure route.
                If Input.NoRollBackFlag = False Then
                    Input.InsertDBRollBack()
                End If
                For i As Integer = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                Next
                If (intInsertResult = 9) Then
                    Call RecHistory("インデックス重複エラー")
                    Call CreateErrFile()
                Else
                    Call RecHistory("格納処理にてエラー")
                End If
                Return False
            End If
            ' insertDenCount is updated only on this success route; the failure routes leave the
            ' previous value in place.
            insertDenCount = Input.InsertParentCount
            Return True
        Catch ioEx As IT2InOutException
            Try
                Call RecHistory(ioEx.Message)
                Input.InsertDBRollBack()
            Catch ex As Exception

            End Try
            ErrMsg = ioEx.Message
            Return False
        Catch ex As Exception
            Try
                Call RecHistory("予期せぬエラー。" + ex.Message)
                Input.InsertDBRollBack()
            Catch ex1 As Exception

            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            Input = Nothing
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：エラーファイル作成
    '
    '　引数：
    '  戻値：
    '----------------------------------------------------------------------
    Private Function CreateErrFile() As Boolean
        ' Creates an empty marker file, named after the chain code, in the parent of the XML
        ' directory. For example, "C:\app\xml" gives "C:\app\" followed by the chain code and
        ' ".err".
        Dim strErrFullPath As String

        Try
            strErrFullPath = String.Empty

            Dim s As String = strXmlDir
            Dim i As Integer
            ' With no backslash in strXmlDir, i is -1 and Substring(0, 0) is empty, so the file is
            ' created relative to the current directory.
            i = s.LastIndexOf("\")
            strErrFullPath = System.IO.Path.Combine(s.Substring(0, i + 1), strChainCode + ".err")


            ' An existing marker is deleted first, so the file is always recreated empty.
            If System.IO.File.Exists(strErrFullPath) Then
                System.IO.File.Delete(strErrFullPath)
            End If

            ' Dispose closes the handle at once, so later code can open or delete the file.
            System.IO.File.Create(strErrFullPath).Dispose()

            Return True
        Catch ex As Exception
            ' Any error propagates to the calling import's general handler, which records an
            ' unexpected error and returns False.
            Throw ex
        End Try
    End Function
#End Region

End Class

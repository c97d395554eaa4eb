' Drives one data import at a time. Each entry point loads a file through a helper importer
' (clsV7InputProc, clsFixedFileInput or clsInputPriceTag), decides from its result codes whether
' to commit or roll back, and records the outcome in the shared history object. Each entry point
' sets the per-run state in strDataID, intInputType and strInputFile first, because every history
' overload reads it. The RecHistory and RecHistoryFile overloads copy counters into the public
' count fields and ErrMsg, so callers read results from this object after the call returns, even
' though Input is released in each Finally block.
Imports System.IO
Imports System.Text
Imports ZenmeRa


''' <summary>
''' One instance can serve several imports: insertDate and priceTagInputCount persist across calls,
''' and the Galrovik lists keep growing.
''' </summary>
Public Class clsV7InputProcMain

    ''' <summary>
    ''' Shared settings source. The constructor copies codes, directories, the engine controller and
    ''' the history object from it, while CHAIN_MODE, CHAIN_NAME and DIR_WK are still read from it
    ''' at each use.
    ''' </summary>
    Private info As IT2ShareInfo.clsShareInfo = Nothing
    Private DBECTL As clsDBEngineCtl
    Private strChainCode As String
    Private strUserCode As String
    Private strXmlDir As String
    Private HistoryObj As IT2History.clsRegistHistory
    ''' <summary>
    ''' These three identify the current run in every history record; each entry point overwrites
    ''' them before any history write.
    ''' </summary>
    Private strDataID As String = String.Empty
    Private intInputType As Integer = 0
    Private strInputFile As String = String.Empty


    ''' <summary>
    ''' Result counters exposed to callers. Only the RecHistory/RecHistoryFile overloads fill them,
    ''' so they reflect the last history write. relationUsedFlg is set only by the overloads that
    ''' read from Input.
    ''' </summary>
    Public insertCSVCount As Integer
    Public insertParentCount As Integer
    Public insertChildCount As Integer
    Public updateParentCount As Integer
    Public updateChildCount As Integer
    Public errParentCount As Integer
    Public errChildCount As Integer
    Public level As Integer
    Public relationUsedFlg As Boolean

    ''' <summary>
    ''' Importer for the current file or online run. DataInputFile and DataInputOnline create it at
    ''' the start and set it to Nothing in their Finally blocks.
    ''' </summary>
    Private Input As clsV7InputProc

    ''' <summary>
    ''' Caller-facing error text for the last run. The fixed-file and price-tag paths also set it
    ''' through the nine-count RecHistory, which clears it on level 0.
    ''' </summary>
    Public ErrMsg As String

    ''' <summary>
    ''' Rows rejected by the importer. Only DataInputOnline exposes them; other entry points leave
    ''' the previous values in place.
    ''' </summary>
    Public ErrParentDs As DataSet
    Public ErrChildDs As DataSet

    ''' <summary>
    ''' Taken once at construction and handed to the online, fixed-file and price-tag importers, so
    ''' all runs of one instance share the same insert timestamp.
    ''' </summary>
    Public insertDate As DateTime
    ''' <summary>
    ''' Parent count of the last successful online or fixed-file run.
    ''' </summary>
    Public insertDenCount As Long
    ''' <summary>
    ''' Running index handed to the price-tag importer and read back from it, so numbering continues
    ''' across calls on the same instance. It starts at 1.
    ''' </summary>
    Private priceTagInputCount As Long = 1

    ''' <summary>
    ''' Chain settings file under strXmlDir, read for the ITEM_AUTO_REC switches after an ORD
    ''' import.
    ''' </summary>
    Private Const GN_SET_FILE As String = "GN_SetupChain.xml"
    ''' <summary>
    ''' Copied from the importer only for chain mode 14003 REC imports. The two lists are appended
    ''' with AddRange and never cleared here, so they accumulate over calls.
    ''' </summary>
    Public GalrovikMsgFlag As Integer = 0
    Public GalrovikMsgAry As New ArrayList
    Public GalrovikErrMsgAry As New ArrayList
    ''' <summary>
    ''' Set to 1 when the follow-up INVOICE_SOURCE deletion is abandoned; it is never reset here.
    ''' </summary>
    Public GalrovikInvDelErrFlag As Integer = 0

    ''' <summary>
    ''' Copies the frequently used values out of the shared info once. insertDate is fixed here
    ''' rather than per run.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo)
        info = paraInfo
        DBECTL = info.DBECTL
        strChainCode = info.CHAIN_CODE
        strUserCode = info.USER_CODE
        strXmlDir = info.DIR_CHAIN_XML
        HistoryObj = info.HISTORY_OBJECT
        insertDate = Now
    End Sub

    ''' <summary>
    ''' データ取込処理
    ''' </summary>
    ''' <param name="DataID"></param>
    ''' <param name="InputType"></param>
    ''' <param name="strFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataInputFile(ByVal DataID As String, ByVal InputType As Integer, ByVal strFile As String) As Boolean
        ' Pipeline: read the file into a memory CSV, validate it, convert it to parent/child
        ' DataSets, insert, then commit or roll back by the result code. Returns True only when
        ' data was committed, or, in DEBUG builds, whenever InsertDB returns, because the
        ' transaction steps are compiled out.
        Try
            strDataID = DataID
            intInputType = InputType
            strInputFile = strFile
            ErrMsg = ""
            ' A fresh importer per call keeps counts and error lists from a previous run out of
            ' this one.
            Input = New clsV7InputProc(info)
            Input.InputFile2MemCsv(strFile, DataID, InputType)
            If Input.checkMemCsvInputData() = False Then
                ' Takes the first message only, so this path expects ErrAryLst to hold at least
                ' one entry when validation fails.
                ErrMsg = Input.ErrAryLst(0)
                RecHistoryFile(Input.ErrAryLst(0))
                Return False
            End If

            If Input.setMemCsv2DataSet() = False Then
                ' All importer messages are joined with CRLF; a generic message stands in when the
                ' list is empty.
                If Input.ErrAryLst.Count = 0 Then
                    ErrMsg = "取込処理でエラーが発生しました"
                Else
                    For i = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next
                End If
                ' With IndexErrFlag set, the joined messages go to history. Otherwise a fixed
                ' history text is written and ErrMsg depends on the chain mode: 22001 and 27001
                ' keep the joined messages and fall back to the generic text only when empty,
                ' while every other mode replaces them with the generic text.
                If Input.IndexErrFlag Then
                    RecHistoryFile(ErrMsg)
                Else
                    If info.CHAIN_MODE = 22001 Then
                        If ErrMsg.Equals(String.Empty) = True Then
                            ErrMsg = "取込処理で失敗しました"
                        End If
                    ElseIf info.CHAIN_MODE = 27001 Then
                        If ErrMsg.Equals(String.Empty) = True Then
                            ErrMsg = "取込処理で失敗しました"
                        End If
                    Else
                        ErrMsg = "取込処理で失敗しました"
                    End If
                    RecHistoryFile("格納データ不備のためエラー")
                End If
                Return False
            End If
#If Not DEBUG Then
            ' Only in release builds does InsertDB run inside the importer's transaction, so the
            ' decision below can undo it.
            Input.DBTransaction()
#End If
            '格納処理
            Dim ret As Integer = Input.InsertDB()
            Dim bl As Boolean
            ' Result mapping: 0 commits and 9 rolls back. Any other code commits only for
            ' detail-bearing tables (TABLE_PROC_TYPE 0) whose TABLE_COMMIT_TYPE is non-zero.
            ' Example: ret 1 with proc type 0 and commit type 1 commits; ret 1 with proc type 1
            ' rolls back.
            If ret = 0 Then
                bl = True
            ElseIf ret = 9 Then
                bl = False
            Else
                If Input.TABLE_PROC_TYPE = 0 Then
                    '明細ありのデータ格納でのコミットタイプ判定
                    If Input.TABLE_COMMIT_TYPE = 0 Then
                        bl = False
                    Else
                        bl = True
                    End If
                Else
                    bl = False
                End If
            End If
#If Not DEBUG Then
            If bl Then
                Input.DBCommit()
                RecHistoryFile("正常終了")
            Else
                Input.DBRollBack()
                ' A rolled-back result other than 9 reports the importer's first error message
                ' after a fixed prefix.
                If ret = 9 Then
                    ErrMsg = "インデックス重複エラー"
                    RecHistory("インデックス重複エラー")
                Else
                    ErrMsg = "データ整合性エラー：" & vbCrLf & "  " & Input.ErrAryLst(0)
                    RecHistoryFile("整合性エラー")
                End If
                Return False
            End If
#End If
            Return True
        Catch iex As IT2InOutException
            ' Rollback is attempted after the history write, and its own failure is swallowed, so
            ' ErrMsg still receives the original exception text.
            Try
                RecHistory(iex.Message)
                Input.DBRollBack()
            Catch ex As Exception
            End Try
            ErrMsg = iex.Message
            Return False
        Catch ex As Exception
            Try
                RecHistory("予期せぬエラー。" & ex.Message)
                Input.DBRollBack()
            Catch exp As Exception
            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            ' Because the importer is released here, callers must read counts from the public
            ' fields, not from Input, after return.
            Input = Nothing
        End Try
    End Function

    ''' <summary>
    ''' データオンライン処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataInputOnline(ByVal strFile As String) As Boolean
        ' Engine for the optional INVOICE_SOURCE clean-up, used only in the chain mode 14003 REC
        ' branch.
        Dim engine As clsBaseEngine = Nothing
        Try
            intInputType = 0
            strInputFile = strFile
            ErrMsg = ""
            Input = New clsV7InputProc(info)
            ' The importer receives this instance's insertDate, so repeated online runs share one
            ' timestamp.
            Input.dateInsert = insertDate
            'データID抜き出し
            Dim f As String = System.IO.Path.GetFileName(strFile)
            ' The data ID is the first three characters of the file name: "ORD0001.csv" gives
            ' "ORD". A name shorter than three characters throws and ends in the generic catch
            ' with False.
            strDataID = f.Substring(0, 3)
            Input.InputFile2MemCsv(strInputFile, strDataID, 0)
            If Input.checkMemCsvInputData() = False Then
                ErrMsg = Input.ErrAryLst(0)
                ' On failure the rejected rows are exposed to the caller before returning.
                ErrParentDs = Input.ParentErrDs
                ErrChildDs = Input.ChildErrDs
                RecHistoryFile(Input.ErrAryLst(0))
                Return False
            End If

            If Input.setMemCsv2DataSet() = False Then
                If Input.ErrAryLst.Count = 0 Then
                    ErrMsg = "格納データに不備があるため、格納に失敗しました"
                Else
                    For i = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next
                End If

                ErrParentDs = Input.ParentErrDs
                ErrChildDs = Input.ChildErrDs
                If Input.IndexErrFlag Then
                    RecHistory(ErrMsg)
                    ' The error file for index errors is written only when the importer requests
                    ' it through ErrFileFlag.
                    If Input.ErrFileFlag Then
                        CreateErrFile()
                    End If
                Else
                    RecHistory("格納データ不備のためエラー")
                End If
                Return False
            End If

#If Not DEBUG Then
            Input.DBTransaction()
#End If
            '格納処理
            Dim ret As Integer = Input.InsertDB()
            Dim bl As Boolean
            ' Same result-code mapping as DataInputFile; codes 1 and 2 are then handled below as
            ' partial and total duplicates.
            If ret = 0 Then
                bl = True
            ElseIf ret = 9 Then
                bl = False
            Else
                If Input.TABLE_PROC_TYPE = 0 Then
                    '明細ありのデータ格納でのコミットタイプ判定
                    If Input.TABLE_COMMIT_TYPE = 0 Then
                        bl = False
                    Else
                        bl = True
                    End If
                Else
                    bl = False
                End If
            End If
#If Not DEBUG Then
            If bl Then
                If ret = 0 Then
                    Input.DBCommit()
                    ' For chain 14003 REC runs with GalrovikMsgFlag 2, Level is set before
                    ' RecHistory reads it. If every CSV record counted as a child error (4 read, 4
                    ' errors), Level becomes 9; otherwise (4 read, 1 error) it becomes 1.
                    If info.CHAIN_MODE = 14003 Then
                        If strDataID = "REC" Then
                            '重複エラー発生時
                            If Input.GalrovikMsgFlag = 2 Then
                                If Input.InsertCSVCount = Input.ErrChildCount Then  'レコード数が1件のエラーの場合「正常終了」
                                    Input.Level = 9
                                Else
                                    Input.Level = 1
                                End If
                                ErrMsg = "重複エラー"
                                RecHistory("重複エラー")
                            Else
                                RecHistory("正常終了")
                            End If
                        Else
                            RecHistory("正常終了")
                        End If
                    Else
                        RecHistory("正常終了")

                    End If
                ElseIf ret = 1 Or ret = 2 Then
                    For i = 0 To Input.ErrAryLst.Count - 1
                        ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                    Next
                    ErrParentDs = Input.ParentErrDs
                    ErrChildDs = Input.ChildErrDs
                    Input.DBCommit()
                    insertDenCount = Input.InsertParentCount
                    If ret = 1 Then
                        RecHistory("一部のデータ重複エラー")
                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                CreateErrFile()
                        End Select
                    Else
                        RecHistory("全データ重複エラー")
                        Select Case strDataID
                            Case "ORD", "REC", "PAY"
                                CreateErrFile()
                        End Select
                    End If
                    Return True
                End If
                'カスタマイズ追加
                If strDataID.ToUpper = "ORD" Or strDataID.ToUpper = "" Then
                    Try
                        Dim calssAdXml As New WeldeVio.clsGeneralXml(System.IO.Path.Combine(strXmlDir, GN_SET_FILE))
                        If calssAdXml.initReadXml() = True Then
                            If calssAdXml.getValue("ITEM_AUTO_REC", "NEW").ToUpper = "TRUE" Or calssAdXml.getValue("ITEM_AUTO_REC", "UP").ToUpper = "TRUE" Then
                                Dim clsAuto As New clsV7InputAutoItemMaster(info, strFile)
                                clsAuto.setItemMaster(Input.ParentDs, Input.ChildDs)
                            End If
                        End If
                        calssAdXml = Nothing
                    Catch ex As Exception
                    End Try
                End If
                ' Galrovik results are copied out of the importer before Finally releases it.
                If info.CHAIN_MODE = 14003 AndAlso strDataID = "REC" Then
                    GalrovikMsgFlag = Input.GalrovikMsgFlag
                    GalrovikMsgAry.AddRange(Input.GalrovikMsgAry)
                    GalrovikErrMsgAry.AddRange(Input.GalrovikErrMsgAry)
                    If Input.GalrovikDelIndexListAry.Count > 0 Then
                        Try
                            ' This local shadows the strDataID field inside the Try, so the
                            ' history data ID is unaffected; here it only selects the database
                            ' engine.
                            Dim strDataID As String = "INVOICEPAYMENT"
                            Dim str As String = "DELETE FROM INVOICE_SOURCE WHERE IS_SEND_DATE IS NULL AND IS_SRC_INDEX = "
                            engine = DBECTL.getEngine(strDataID)
                            ' The engine is started only if it is not already running; a failed
                            ' start aborts the clean-up through the catch below.
                            If Not engine.engineStatus AndAlso Not engine.engineStart(True) Then
                                Throw New Exception(engine.ERR_MSG)
                            End If
                            ' The deletions run in their own transaction on a separate engine,
                            ' independent of the import already committed.
                            engine.engineTransStart()
                            For Each strIndex As String In Input.GalrovikDelIndexListAry
                                ' Single quotes in the index are doubled to keep it inside the SQL
                                ' literal: A'1 becomes 'A''1'.
                                Dim sqlDel As String = str & "'" + strIndex.Replace("'", "''") + "'"
                                ' A positive return from executeSQL ends the loop. The whole
                                ' deletion transaction is rolled back, the index is logged, the
                                ' flag is set and the error file is written. Control then jumps
                                ' past the remaining indexes, and Finally still runs on the way
                                ' out.
                                If engine.executeSQL(sqlDel) > 0 Then
                                    engine.engineTransRollBack()
                                    CreateGalrovikLogFile(strIndex)
                                    GalrovikInvDelErrFlag = 1
                                    CreateErrFile()
                                    GoTo GalrovikNext
                                End If
                            Next
                            engine.engineTransCommit()
                        Catch ex As Exception
                            Try
                                engine.engineTransRollBack()
                            Catch
                            End Try
                            CreateGalrovikLogFile("Exception")
                            GalrovikInvDelErrFlag = 1
                            CreateErrFile()
                        Finally
                            engine = Nothing
                        End Try

                    End If
                End If
GalrovikNext:
            Else
                ' Rolled-back results: messages are collected first, but code 9 replaces them with
                ' the index-duplicate text and always writes the error file. Other codes write it
                ' only for ORD, REC and PAY.
                Input.DBRollBack()
                For i = 0 To Input.ErrAryLst.Count - 1
                    ErrMsg &= Input.ErrAryLst(i) & vbCrLf
                Next
                If ret = 9 Then
                    ErrMsg = "インデックス重複エラー"
                    RecHistory("インデックス重複エラー")
                    CreateErrFile()
                Else
                    RecHistory("格納処理にてエラー")
                    Select Case strDataID
                        Case "ORD", "REC", "PAY"
                            CreateErrFile()
                    End Select
                End If
                Return False
            End If
#End If
            ' In DEBUG builds execution reaches here straight after InsertDB, whatever its result.
            insertDenCount = Input.InsertParentCount
            Return True
        Catch iex As IT2InOutException
            Try
                RecHistory(iex.Message)
                Input.DBRollBack()
            Catch ex As Exception
            End Try
            ErrMsg = iex.Message
            Return False
        Catch ex As Exception
            Try
                RecHistory("予期せぬエラー。" & ex.Message)
                Input.DBRollBack()
            Catch exp As Exception
            End Try
            ErrMsg = ex.Message
            Return False
        Finally
            Input = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fixed-format import handled by clsFixedFileInput instead of clsV7InputProc. Only ChainMode 3
    ''' is accepted; any other value throws and is recorded with level 9. For mode 3 the method
    ''' returns True even when InsertResult is non-zero, so callers must check ErrMsg or level for
    ''' the actual outcome.
    ''' </summary>
    Public Function DataInputOnlineForFixedFile(strFile As String, ChainMode As Integer) As Boolean
        Try
            intInputType = 0
            strInputFile = strFile
            Select Case ChainMode
                Case 3
                    strDataID = System.IO.Path.GetFileName(strFile).Substring(0, 3)
                    Dim objInputCK As New clsFixedFileInput(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj)
                    objInputCK.insertDate = Me.insertDate
                    insertDenCount = objInputCK.InputFileForCKFile(strFile)
                    If objInputCK.InsertResult = 0 Then
                        ' The nine-count RecHistory clears ErrMsg when InsertResult is 0.
                        ' Otherwise it sets ErrMsg to the importer message, which the next line
                        ' then prefixes.
                        RecHistory("正常", objInputCK.InRecordCount, objInputCK.insertDenCount, objInputCK.InsertMeiCount, 0, 0, objInputCK.InsertErrCount, objInputCK.InsertErrMeiCount, objInputCK.InsertResult)
                    Else
                        RecHistory(objInputCK.ErrMsg, objInputCK.InRecordCount, objInputCK.insertDenCount, objInputCK.InsertMeiCount, 0, 0, objInputCK.InsertErrCount, objInputCK.InsertErrMeiCount, objInputCK.InsertResult)
                        ErrMsg = "格納エラー:" & objInputCK.ErrMsg
                    End If
                Case Else
                    Throw New Exception("指定されたチェーンモードはシステム対応していません。ChainMode=[" & ChainMode & "]")
            End Select
            Return True
        Catch iex As IT2InOutException
            ' Failures here are recorded with all counts zero and level 9.
            RecHistory(iex.Message, 0, 0, 0, 0, 0, 0, 0, 9)
            ErrMsg = iex.Message
            Return False
        Catch ex As Exception
            RecHistory(ex.Message, 0, 0, 0, 0, 0, 0, 0, 9)
            ErrMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データ取込処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>価格情報用</remarks>
    Public Function DataInputOnlinePriceTag(ByVal strFile As String) As Boolean
        ' Declared outside Try so the catch can still read how many records were read.
        Dim calssInputPriceTag As clsInputPriceTag = Nothing
        Try
            strDataID = "PTB"
            intInputType = 0
            strInputFile = strFile
            ErrMsg = ""
            calssInputPriceTag = New clsInputPriceTag(DBECTL, strChainCode, strUserCode, strXmlDir, HistoryObj, info.CHAIN_NAME)
            calssInputPriceTag.dtNow = insertDate
            ' Continues the running index from the previous price-tag run of this instance.
            calssInputPriceTag.intIndexConsecutive = priceTagInputCount
            If calssInputPriceTag.InputPriceTag(strFile) = False Then
                ErrMsg = calssInputPriceTag.ErrAryLst(0)
                ' Messages are cut to 255 characters with Mid before being stored. On this path
                ' all read records count as both parent and child errors, with level 9.
                RecHistory(Mid(ErrMsg, 1, 255), calssInputPriceTag.intInCount, 0, 0, 0, 0, calssInputPriceTag.intInCount, calssInputPriceTag.intInCount, 9)
                ErrMsg = "格納エラー:" & Mid(ErrMsg, 1, 255)
                priceTagInputCount = calssInputPriceTag.intIndexConsecutive
                ' Exit Try skips to End Function, so the method returns the default False; the
                ' running index is still carried forward just above.
                Exit Try
            End If
            ' intStoreJudge 0 means success. In both branches errors are derived as read minus
            ' stored: 10 read and 7 stored records give 3 parent and 3 child errors.
            If calssInputPriceTag.intStoreJudge = 0 Then
                RecHistory("正常", calssInputPriceTag.intInCount, calssInputPriceTag.intStoreTrueCount, calssInputPriceTag.intStoreTrueCount, 0, 0, calssInputPriceTag.intInCount - calssInputPriceTag.intStoreTrueCount, calssInputPriceTag.intInCount - calssInputPriceTag.intStoreTrueCount, calssInputPriceTag.intStoreJudge)
            Else
                ErrMsg = calssInputPriceTag.ErrAryLst(0)
                RecHistory(Mid(ErrMsg, 1, 255), calssInputPriceTag.intInCount, calssInputPriceTag.intStoreTrueCount, calssInputPriceTag.intStoreTrueCount, 0, 0, calssInputPriceTag.intInCount - calssInputPriceTag.intStoreTrueCount, calssInputPriceTag.intInCount - calssInputPriceTag.intStoreTrueCount, calssInputPriceTag.intStoreJudge)
                ErrMsg = "格納エラー:" & Mid(ErrMsg, 1, 255)
            End If
            priceTagInputCount = calssInputPriceTag.intIndexConsecutive

            ' Returns True whenever InputPriceTag itself succeeds, even when intStoreJudge reports
            ' a storage error; ErrMsg then carries the prefixed message.
            Return True
        Catch ex As Exception
            ' The running index is not updated on an exception, so the next call reuses the
            ' previous value.
            ErrMsg = Mid(ex.Message, 1, 255)
            Dim lngInCount As Long = 0
            If calssInputPriceTag IsNot Nothing Then lngInCount = calssInputPriceTag.intInCount
            RecHistory(Mid(ErrMsg, 1, 255), lngInCount, 0, 0, 0, 0, lngInCount, lngInCount, 9)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 履歴へ書込み
    ''' </summary>
    ''' <param name="strMsg">エラーメッセージ</param>
    ''' <param name="lngRecordCount">取込レコード数</param>
    ''' <remarks></remarks>
    Private Sub RecHistory(ByVal strMsg As String, ByVal lngRecordCount As Long, Optional ByVal intLevel As Integer = 0)
        ' Writes a history entry with the record count only; the data ID, input type and file name
        ' come from the per-run fields. A failed write raises a message box rather than an
        ' exception, so callers continue.
        Try
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, lngRecordCount, strInputFile, strMsg, intLevel)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub
    ''' <summary>
    ''' Makes the same history call as the matching RecHistory overload.
    ''' </summary>
    Private Sub RecHistoryFile(ByVal strMsg As String, ByVal lngRecordCount As Long, Optional ByVal intLevel As Integer = 0)
        Try
            HistoryObj.registInOutHistoryNotDBE(intInputType, 0, strDataID, lngRecordCount, strInputFile, strMsg, intLevel)
        Catch ex As Exception
            MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the importer's counters into the public fields before writing, so they stay readable
    ''' after Input is released. Requires Input to be set; otherwise the resulting exception is
    ''' caught and only the message box appears.
    ''' </summary>
    Private Sub RecHistory(ByVal strMsg As String)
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

    ''' <summary>履歴に書込み</summary>
    ''' <param name="strMsg">[in]メッセージ</param>
    ''' <param name="InCnt">[in]入力レコード数</param>
    ''' <param name="InsPCnt">[in]親データ読込数</param>
    ''' <param name="InsCCnt">[in]子データ読込数</param>
    ''' <param name="UpPCnt">[in]親データ更新数</param>
    ''' <param name="UpCCnt">[in]子データ更新数</param>
    ''' <param name="ErrPCnt">[in]親データエラー数</param>
    ''' <param name="ErrCCnt">[in]子データエラー数</param>
    ''' <param name="Elevel">[in]エラーレベル</param>
    Private Sub RecHistory(ByVal strMsg As String, ByVal InCnt As Long, ByVal InsPCnt As Long, ByVal InsCCnt As Long, ByVal UpPCnt As Long, ByVal UpCCnt As Long, ByVal ErrPCnt As Long, ByVal ErrCCnt As Long, ByVal Elevel As Integer)
        ' Used by the fixed-file and price-tag paths, whose importers report counts directly.
        ' Level 0 clears ErrMsg and any other level stores strMsg in it, so callers that want a
        ' prefixed message must set ErrMsg after calling.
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

    ''' <summary>
    ''' Sets the same fields and makes the same history call as RecHistory(strMsg).
    ''' </summary>
    Private Sub RecHistoryFile(ByVal strMsg As String)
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
    ''' エラーファイル生成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CreateErrFile() As Boolean
        ' Writes a marker file named after the chain code into the parent of strXmlDir: strXmlDir
        ' D:\app\xml gives D:\app\ plus the chain code and ".err". Without a backslash the path
        ' becomes relative. Any old file is deleted first, the new one holds only the chain name
        ' in Shift_JIS, and exceptions are rethrown to the caller.
        Try
            Dim str2 As String = strXmlDir
            Dim errcsv As String = String.Empty
            Dim idx2 As Integer = str2.LastIndexOf("\")
            errcsv = Path.Combine(str2.Substring(0, idx2 + 1), strChainCode & ".err")
            If File.Exists(errcsv) Then
                File.Delete(errcsv)
            End If
            Dim sw As New StreamWriter(errcsv, False, Encoding.GetEncoding("shift_jis"))
            sw.WriteLine(info.CHAIN_NAME)

            sw.Close()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Appends two Shift_JIS lines naming the failed index to a log under DIR_WK\ErrLog, creating
    ''' the folder if needed. The name uses the current time to the second, so failures in the same
    ''' second share one file. All errors are swallowed.
    ''' </summary>
    Private Sub CreateGalrovikLogFile(ByVal strIndex As String)
        Try
            Dim ErrDir As String = "ErrLog"
            Dim filename As String = Format(Now(), "yyyyMMddHHmmss") & ".log"
            Dim errorFileName As String = "GalrovikRECErr_" & Format(Now(), "yyyyMMddHHmmss") & ".log"
            Dim ukeLogDir As String = System.IO.Path.Combine(info.DIR_WK, ErrDir)
            Dim errorLogFileName As String = Path.Combine(ukeLogDir, errorFileName)

            'Dirチェック、なければ作成
            If Not System.IO.Directory.Exists(ukeLogDir) Then
                System.IO.Directory.CreateDirectory(ukeLogDir)
            End If
            Dim sw As New StreamWriter(errorLogFileName, True, Encoding.GetEncoding("shift_jis"))

            sw.WriteLine("請求データの削除に失敗しました")
            sw.WriteLine("削除に失敗した請求元データ作成元インデックス：" & strIndex)
            sw.Close()

        Catch ex As Exception
        End Try
    End Sub

End Class

' Runs one scheduled batch job: it starts the shared system context, receives data files through a
' receive form, and, when an output folder is configured, exports each received data kind to a
' text file. JobProc drives the whole flow and keeps its state in the info, scr, Out and OutDs
' fields. For the chain-mode-3 exports, scr.initScreen must run first, because
' getOutData(recvColn) and UpdateStatus read the engine, SQL ID and table from that screen
' definition. getOutData then fills OutDs, an output routine writes OutDs to a file, and
' UpdateStatus stamps the exported rows with the current time.
Option Explicit On

Imports IT2ScheCommonLib
Imports System.windows.forms

Public Class clsBatchProc
    ''' <summary>
    ''' Shared context taken from the system start object in JobProc; every database call in this
    ''' class goes through its DBECTL, chain code and user code.
    ''' </summary>
    Dim info As IT2ShareInfo.clsShareInfo
    Dim scr As GarleDex.clsScreenCtl
    Dim Out As PrivoLia.clsOutputProc
    ''' <summary>
    ''' Result text for the caller, set on both success and failure paths; it is left unchanged when
    ''' the job ID is not RECEIVE.
    ''' </summary>
    Public ErrMsg As String
    ''' <summary>
    ''' Rows read by the latest getOutData call and passed on to the file writers; each getOutData
    ''' call replaces it with a new DataSet.
    ''' </summary>
    Dim OutDs As DataSet

    ''' <summary>
    ''' Returns True for a job ID other than RECEIVE, when no files arrive, or when the loop below
    ''' finds no result with ERR_FLG False. It returns False on receive, export or runtime failure,
    ''' and whenever AllRecvOK ends True.
    ''' </summary>
    Public Function JobProc() As Boolean
        Dim StateOK As Boolean
        Dim SystemStartObj As IT2DLLctl.clsIT2SystemStart = Nothing
        Dim obj As Object = Nothing
        Dim objOut As Object = Nothing
        Dim strFileDataKind As String
        Dim strFileName As String
        Dim hasFileDataKind As New ArrayList
        ' ErrFileCount and AllRecvOK are set only in the result loop below; together they pick
        ' ErrMsg and the final return value.
        Dim AllRecvOK As Boolean = False
        Dim ErrFileCount As Integer = 0
        Try
            '" ◆グローバルデータセット＋ＤＢオープン

            SystemStartObj = New IT2DLLctl.clsIT2SystemStart


            ' The history database is opened before the startup history entry is written. The
            ' chain and user come from the scheduler's main module.
            SystemStartObj.info.setHistoryDBOpen()
            SystemStartObj.info.setProcHistory("システム：情報", "システム起動", 0)
            SystemStartObj.getChainList()
            SystemStartObj.setChainCode(IT2ScheBMain.chainCode)
            SystemStartObj.setUserName(IT2ScheBMain.userCode)

            ' From here on, scr and every query use this context, so the chain and user set above
            ' decide which rows the job reads and updates.
            Me.info = SystemStartObj.info
            scr = New GarleDex.clsScreenCtl(Me.info.DBECTL, Me.info.CHAIN_CODE, Me.info.USER_CODE)
            ' RECEIVE is the only job ID handled; any other value skips straight to the final
            ' return with AllRecvOK still False.
            Select Case IT2ScheBMain.jobID

                Case "RECEIVE"
                    ' BMS system 7 uses the V7 receive form; both forms are late-bound through
                    ' Object, so their members are resolved at run time.
                    If Me.info.CHAIN_BMS_SYSTEM = 7 Then
                        obj = New BrariLio.FrmV7Receive(Me.info)
                    Else
                        obj = New BrariLio.frmReceive(Me.info)
                    End If

                    ' StateOK is read back after ReceiveProc and decides whether the job
                    ' continues; jobPrint is handed to the form unchanged.
                    obj.SetScheduler()
                    obj.ReceiveProc(False, IT2ScheBMain.jobPrint, StateOK)

                    ' When R_PROC_ERR_FLG is not set, the failure is reported as a communication
                    ' error; otherwise it is reported as a receive or report-output exception.
                    If StateOK = False Then
                        If Not obj.commInfo.R_PROC_ERR_FLG Then
                            Me.ErrMsg = "データ受信エラー（通信）"
                        Else
                            Me.ErrMsg = "データ受信または帳票出力例外エラー"
                        End If

                        Return False
                    End If
                    ' An empty receive counts as success and skips the file export.
                    If obj.commInfo.R_FILE_COUNT = 0 Then
                        Me.ErrMsg = "受信データなし"
                        Return True
                    End If

                    ' Each result whose ERR_FLG is False adds one to ErrFileCount, and AllRecvOK
                    ' turns True as soon as one is found.
                    For i As Integer = 0 To obj.commInfo.R_FILE_COUNT - 1

                        If Not obj.commInfo.RESULT(i).ERR_FLG Then
                            ErrFileCount = ErrFileCount + 1
                            AllRecvOK = True
                        End If
                    Next
                    ' For example, with R_FILE_COUNT 3 and two results whose ERR_FLG is False, the
                    ' message reads "received 3 files, 2 with errors" in the form's wording.
                    If AllRecvOK Then
                        Me.ErrMsg = "受信" & obj.commInfo.R_FILE_COUNT & "ファイル中" & ErrFileCount & "ファイルでエラー発生"
                    Else
                        Me.ErrMsg = "受信 " & obj.commInfo.R_FILE_COUNT & "ファイル"
                    End If

                    ' An empty output path disables file export entirely; the result depends only
                    ' on the receive step.
                    If IT2ScheBMain.jobFileOutPath <> "" Then
                        For i As Integer = 0 To obj.commInfo.R_FILE_COUNT - 1
                            strFileDataKind = obj.commInfo.RESULT(i).FILE_DATA_KIND
                            ' The count is turned into a string and then compared with a number,
                            ' so it is converted back to a numeric value; results with a count of
                            ' zero or less are skipped.
                            If CStr(obj.commInfo.RESULT(i).INPUT_P_COUNT) > 0 Then
                                ' The folder is checked for each result that has data. A missing
                                ' folder shows a message box and ends the job, even in a scheduled
                                ' run.
                                If System.IO.Directory.Exists(IT2ScheBMain.jobFileOutPath) = False Then
                                    MsgBox("指定したパスは存在しません" & vbCrLf & vbCrLf & "出力ファイルパス：" & IT2ScheBMain.jobFileOutPath, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                                    Me.ErrMsg = "ファイル出力エラー　指定出力パスが存在しない"
                                    Return False
                                End If
                                ' Builds the output path, a backslash, the data kind, a
                                ' twelve-digit year-to-second timestamp and ".txt", for example
                                ' "CKO" followed by the timestamp.
                                strFileName = IT2ScheBMain.jobFileOutPath & "\" & strFileDataKind & Format(Now, "yyMMddHHmmss") & ".txt"

                                ' Only the first result of each data kind is exported. The queries
                                ' select every row received on or after the start date, not a
                                ' single file's rows, so one export per kind covers them all. A
                                ' kind with no matching case is still recorded here.
                                If hasFileDataKind.Contains(strFileDataKind) = False Then
                                    hasFileDataKind.Add(strFileDataKind)
                                    Select Case Me.info.CHAIN_MODE
                                        ' Chain mode 3 runs a query, writes the file and stamps
                                        ' the rows inside this class. Other modes hand the whole
                                        ' export to an output form.
                                        Case 3

                                            ' Each of the three kinds loads its own screen XML,
                                            ' which supplies the ENGINE_NAME, DATA_OUT_SQL_ID,
                                            ' DATA_OUT_TABLE and DATA_UPDATE_SQL_ID values.
                                            ' getOutData and UpdateStatus both read these values,
                                            ' so initScreen has to come first. A kind with no case
                                            ' here writes no file and raises no error.
                                            Select Case strFileDataKind
                                                Case "CKO"
                                                    ''発注済みデータ
                                                    Me.scr.initScreen(System.IO.Path.Combine(Me.info.DIR_CHAIN_XML, "DISP_INOUTOrderDataOutput.xml"))
                                                    ' A new output processor is created for each export
                                                    ' and set up with the kind's own code (ORD, INS or
                                                    ' REC) before OutputDS2CSVforCK writes OutDs.
                                                    Me.Out = New PrivoLia.clsOutputProc(Me.info.CHAIN_CODE, Me.info.USER_CODE, Me.info.DIR_CHAIN_XML, Me.info.HISTORY_OBJECT)
                                                    If Not Me.Out.initOutputProc("ORD", 1, 1) Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    If getOutData("CKOL_RECV_DATE") = False Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If

                                                    If Me.Out.OutputDS2CSVforCK(Me.OutDs, strFileName, False) = False Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    ' This stamps the order-file date column on the rows
                                                    ' that match the same receive-date filter used for
                                                    ' the export. Its Boolean result is not checked, so
                                                    ' the loop continues either way.
                                                    UpdateStatus(Me.scr.getExtraValue("ENGINE_NAME"), Me.scr.getExtraValue("DATA_UPDATE_SQL_ID"), Me.scr.getExtraValue("DATA_OUT_TABLE"), "CKOL_RECV_DATE", "CKOL_ORDER_FILE_DATE")
                                                Case "CKI"

                                                    ''直納データ
                                                    Me.scr.initScreen(System.IO.Path.Combine(Me.info.DIR_CHAIN_XML, "DISP_FrmInspectDataOutputList.xml"))
                                                    Me.Out = New PrivoLia.clsOutputProc(Me.info.CHAIN_CODE, Me.info.USER_CODE, Me.info.DIR_CHAIN_XML, Me.info.HISTORY_OBJECT)
                                                    If Not Me.Out.initOutputProc("INS", 1, 1) Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    If getOutData("CKIS_RECV_DATE") = False Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    If Me.Out.OutputDS2CSVforCK(Me.OutDs, strFileName, False) = False Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    UpdateStatus(Me.scr.getExtraValue("ENGINE_NAME"), Me.scr.getExtraValue("DATA_UPDATE_SQL_ID"), Me.scr.getExtraValue("DATA_OUT_TABLE"), "CKIS_RECV_DATE", "CKIS_FILE_DATE")
                                                Case "CKR"
                                                    ''返品データ
                                                    Me.scr.initScreen(System.IO.Path.Combine(Me.info.DIR_CHAIN_XML, "DISP_FrmReceiveList.xml"))
                                                    Me.Out = New PrivoLia.clsOutputProc(Me.info.CHAIN_CODE, Me.info.USER_CODE, Me.info.DIR_CHAIN_XML, Me.info.HISTORY_OBJECT)
                                                    If Not Me.Out.initOutputProc("REC", 1, 1) Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    If getOutData("CKRC_RECV_DATE") = False Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If

                                                    If Me.Out.OutputDS2CSVforCK(Me.OutDs, strFileName, False) = False Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If

                                                    ' The return list uses a fixed update SQL ID instead
                                                    ' of the screen's DATA_UPDATE_SQL_ID, but still
                                                    ' takes the engine and table from the screen.
                                                    UpdateStatus(Me.scr.getExtraValue("ENGINE_NAME"), "RECEIVE_LIST_FILE_UPDATE", Me.scr.getExtraValue("DATA_OUT_TABLE"), "CKRC_RECV_DATE", "CKRC_FILE_DATE")
#If GALNOVEX Then
' 056 GalnoVex（売上計画の出力 makeCSVfile）がビルドに入ったら GALNOVEX を定義する
                                                Case "CKL"
                                                    ' These three kinds are compiled only when the
                                                    ' GALNOVEX symbol is defined. They use the fixed
                                                    ' CKDATA2 engine and named SQL IDs, do not call
                                                    ' initScreen, and have the sales-plan list forms
                                                    ' build the CSV.
                                                    Dim SalePlanListObj As New GalnoVex.frmSalePlanList
                                                    If Not getOutData("CKDATA2", "SALE_PLAN_ALL", "SALE_PLAN", "SP_RECV_DATE") Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If

                                                    If Not SalePlanListObj.makeCSVfile(Me.OutDs, strFileName) Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    UpdateStatus("CKDATA2", "SALE_PLAN_UPDATE", "SALE_PLAN", "SP_RECV_DATE", "SP_FILE_DATE")
                                                Case "CKT"
                                                    Dim SalePlanStoreListObj As New GalnoVex.frmSaleStoreList
                                                    If Not getOutData("CKDATA2", "SALE_STORE_ALL", "SALE_PLAN_STORE", "ST_RECV_DATE") Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If

                                                    If Not SalePlanStoreListObj.makeCSVfile(Me.OutDs, strFileName) Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    UpdateStatus("CKDATA2", "SALE_STORE_UPDATE", "SALE_PLAN_STORE", "ST_RECV_DATE", "ST_FILE_DATE")
                                                Case "CKM"
                                                    Dim SaleSummaryListObj As New GalnoVex.frmSaleSummaryList
                                                    If Not getOutData("CKDATA2", "SALE_SUMMARY_ALL", "SALE_PLAN_SUMMARY", "SS_RECV_DATE") Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If

                                                    If Not SaleSummaryListObj.makeCSVfile(Me.OutDs, strFileName) Then
                                                        Me.ErrMsg = "ファイル出力エラー　データ種：" & strFileDataKind
                                                        Return False
                                                    End If
                                                    UpdateStatus("CKDATA2", "SALE_SUMMARY_UPDATE", "SALE_PLAN_SUMMARY", "SS_RECV_DATE", "SS_FILE_DATE")
#End If

                                            End Select
                                        ' For chain mode 14002, the generic output form always
                                        ' handles the export, whatever the BMS system.
                                        Case 14002
                                            objOut = New PrivoLia.frmOutputBase(Me.info)
                                            ' The form receives the data kind, a file name rebuilt
                                            ' with the same pattern from the current time, and the
                                            ' start date. A False result ends the job.
                                            If Not objOut.SetScheduler(strFileDataKind, IT2ScheBMain.jobFileOutPath & "\" & strFileDataKind & Format(Now, "yyMMddHHmmss") & ".txt", IT2ScheBMain.startDate) Then
                                                Me.ErrMsg = "ファイル出力エラー　データ種:" & strFileDataKind
                                                Return False
                                            End If
                                            ' A jobFileType of "1" selects fixed-length output;
                                            ' any other value selects CSV. This is done by setting
                                            ' the form's radio buttons before OutPutProc runs.
                                            If IT2ScheBMain.jobFileType = "1" Then
                                                objOut.rdoCsv.Checked = False
                                                objOut.rdoFix.Checked = True
                                            Else
                                                objOut.rdoCsv.Checked = True
                                                objOut.rdoFix.Checked = False
                                            End If
                                            ' The form's output result is read back through
                                            ' StateOK, which was last set by the receive step.
                                            objOut.OutPutProc(StateOK)
                                            If StateOK = False Then
                                                Me.ErrMsg = "ファイル出力エラー　データ種:" & strFileDataKind
                                                Return False
                                            End If
                                        Case Else
                                            ' Other chain modes pick the V7 output form for BMS
                                            ' system 7, so they follow the same rule as the
                                            ' receive step.
                                            If Me.info.CHAIN_BMS_SYSTEM = 7 Then
                                                objOut = New PrivoLia.FrmV7OutputBase(Me.info)
                                            Else
                                                objOut = New PrivoLia.frmOutputBase(Me.info)
                                            End If
                                            If Not objOut.SetScheduler(strFileDataKind, IT2ScheBMain.jobFileOutPath & "\" & strFileDataKind & Format(Now, "yyMMddHHmmss") & ".txt", IT2ScheBMain.startDate) Then
                                                Me.ErrMsg = "ファイル出力エラー　データ種:" & strFileDataKind
                                                Return False
                                            End If
                                            If IT2ScheBMain.jobFileType = "1" Then
                                                objOut.rdoCsv.Checked = False
                                                objOut.rdoFix.Checked = True
                                            Else
                                                objOut.rdoCsv.Checked = True
                                                objOut.rdoFix.Checked = False
                                            End If
                                            objOut.OutPutProc(StateOK)
                                            If StateOK = False Then
                                                Me.ErrMsg = "ファイル出力エラー　データ種:" & strFileDataKind
                                                Return False
                                            End If
                                    End Select
                                End If
                            End If
                        Next
                    End If
            End Select
            ' After a completed run, AllRecvOK set by the result loop makes the job report False
            ' even though every export succeeded.
            If AllRecvOK Then
                Return False
            Else
                Return True
            End If


        Catch ex As Exception
            ' Any runtime error shows its message and stack trace in a message box and fails the
            ' job without setting ErrMsg.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Return False
        Finally
            ' Only the local references are released; the info, scr and Out fields keep their last
            ' objects.
            SystemStartObj = Nothing
            obj = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fills OutDs from the named engine and SQL ID. Rows are limited to the current chain and user
    ''' on strTable and to recvColn on or after the scheduler start date. Any exception returns
    ''' False, leaving OutDs as an empty DataSet.
    ''' </summary>
    Public Function getOutData(ByVal strEngineName As String, ByVal strSQLID As String, ByVal strTable As String, ByVal recvColn As String) As Boolean
        Try
            Dim DBEngine As ZenmeRa.clsBaseEngine
            Dim whereHash As WeldeVio.IT2EXHashTable
            Dim fieldHash As WeldeVio.IT2EXHashTable
            ' OutDs is replaced before any database work, so a failed call never leaves rows from
            ' an earlier kind for the writer.
            Me.OutDs = New DataSet
            DBEngine = Me.info.DBECTL.getEngine(strEngineName)
            ' The engine is started on demand; the result of engineStart is not checked here, so a
            ' failed start surfaces later as an exception.
            If Not DBEngine.engineStatus Then
                DBEngine.engineStart(True)
            End If

            whereHash = New WeldeVio.IT2EXHashTable
            fieldHash = New WeldeVio.IT2EXHashTable

            scr.setDBWhereHashChainCode(strTable, whereHash)
            scr.setDBWhereHashUserCode(strTable, whereHash)
            ' The same three conditions are built in the other getOutData overload and in
            ' UpdateStatus, so reading and stamping use one filter.
            scr.setDBWhereHash(recvColn, 3, IT2ScheBMain.startDate, whereHash, ">=")

            ' fieldHash stays empty; the columns come from the SQL ID alone.
            DBEngine.getDataDataSet(Me.OutDs, strSQLID, whereHash, fieldHash)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Performs the same query as the four-argument overload, but takes the engine, SQL ID and
    ''' table from the screen definition last loaded into scr. It therefore has to run after
    ''' initScreen for the intended data kind.
    ''' </summary>
    Public Function getOutData(ByVal recvColn As String) As Boolean
        Try
            Me.OutDs = New DataSet

            Dim strEngineName As String = Me.scr.getExtraValue("ENGINE_NAME")
            Dim strSQLID As String = Me.scr.getExtraValue("DATA_OUT_SQL_ID")
            Dim strTable As String = Me.scr.getExtraValue("DATA_OUT_TABLE")

            Dim DBEngine As ZenmeRa.clsBaseEngine = Me.info.DBECTL.getEngine(strEngineName)
            If Not DBEngine.engineStatus Then
                DBEngine.engineStart(True)
            End If

            Dim whereHash As New WeldeVio.IT2EXHashTable
            Dim fieldHash As New WeldeVio.IT2EXHashTable

            scr.setDBWhereHashChainCode(strTable, whereHash)
            scr.setDBWhereHashUserCode(strTable, whereHash)
            scr.setDBWhereHash(recvColn, 3, IT2ScheBMain.startDate, whereHash, ">=")

            DBEngine.getDataDataSet(Me.OutDs, strSQLID, whereHash, fieldHash)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets strUpdateColumn to the current time on the rows that match the chain, user and recvColn
    ''' on-or-after-start-date filter. It returns True only when the update statement is built and
    ''' executeSQL returns 0.
    ''' </summary>
    Public Function UpdateStatus(ByVal useDBEngine As String, _
                                 ByVal strSQLID As String, _
                                 ByVal strTable As String, _
                                 ByVal recvColn As String, _
                                 ByVal strUpdateColumn As String) As Boolean
        Try
            Dim DBEngine As ZenmeRa.clsBaseEngine
            Dim HashTable As New WeldeVio.IT2EXHashTable
            Dim SQLEdit As New ZenmeRa.clsSQLEdit
            Dim UpdateDataRow As DataRow

            Dim strSql As String
            DBEngine = Me.info.DBECTL.getEngine(useDBEngine)
            If Not DBEngine.engineStatus Then
                ' Unlike getOutData, a failed engine start returns False here.
                If DBEngine.engineStart(True) = False Then
                    Return False
                End If
            End If

            ' The engine builds a row template for the update SQL ID, and this row gives
            ' makeSQLUpdate its column layout; without it nothing is updated.
            If DBEngine.makeDataRowUpdate(UpdateDataRow, strSQLID) = False Then
                Return False
            End If

            Dim whereHash As New WeldeVio.IT2EXHashTable
            Dim afterHash As New WeldeVio.IT2EXHashTable
            Dim NotDoubleKeyColumn As WeldeVio.IT2EXHashTable

            scr.setDBWhereHashChainCode(strTable, whereHash)
            scr.setDBWhereHashUserCode(strTable, whereHash)
            scr.setDBWhereHash(recvColn, 3, IT2ScheBMain.startDate, whereHash, ">=")

            ' Only one column is set, holding the current time taken when this line runs.
            HashTable.Add(strUpdateColumn, Now)
            strSql = SQLEdit.makeSQLUpdate(UpdateDataRow, HashTable, whereHash, NotDoubleKeyColumn, "")

            If strSql = String.Empty Then
                Return False
            End If
            ' Any nonzero return from executeSQL is treated as failure.
            If DBEngine.executeSQL(strSql) <> 0 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

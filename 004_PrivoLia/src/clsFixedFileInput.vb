' Imports fixed-length text files into database tables, choosing a handler from the first three
' letters of the file name. Each handler reads the file into one string per record through cmf and
' copies byte ranges of each record into columns of DataRows. It then fetches the engine for its
' data key, opens a transaction and writes the rows one at a time, counting successes and failures
' in the public counters. The order, inspection, receiving and three sale plan handlers insert
' rows, commit and stop the engine themselves. The shipment handler only updates existing order
' rows and leaves its transaction open for InputFileForCKFile to commit. Callers read the return
' value with InsertResult, the counters, InputErrFlg and ErrMsg, which InputFileForCKFile resets
' before each file.
Imports System.IO
Imports WeldeVio
Imports IT2logger.IT2Util

''' <summary>
''' One instance keeps the chain code, the insert time and the result counters for a run. Every
''' InputFileForCKFile call overwrites the counters, flags and ErrMsg, so a caller must read the
''' results of one file before importing the next.
''' </summary>
Public Class clsFixedFileInput
#Region "Fields"
    ''' <summary>
    ''' Filled from the first entry of ErrAryLst when a handler finds no records or stores rows with
    ''' errors. InputFileForCKFile clears it before each file, and its CKS branch fills it only when
    ''' it is still empty.
    ''' </summary>
    Public ErrMsg As String

    Public ErrParentDs As System.Data.DataSet

    Public ErrChildDs As System.Data.DataSet

    ''' <summary>
    ''' Captured once in the constructor and written to every RECV_DATE and ADD_DATE column and to
    ''' the shipment date columns. Every file imported through one instance therefore carries the
    ''' same timestamp.
    ''' </summary>
    Public insertDate As Date

    ''' <summary>
    ''' Counts stored headers for the order file and stored rows for the other insert handlers.
    ''' Those handlers return this value, converted to Integer, as their result.
    ''' </summary>
    Public insertDenCount As Long

    ''' <summary>
    ''' For orders, the details of each stored header, including details that were reported as
    ''' duplicates. For the other insert handlers it rises together with insertDenCount, one per
    ''' stored row.
    ''' </summary>
    Public InsertMeiCount As Long

    ''' <summary>
    ''' Headers or rows that were rejected as duplicates or whose insert failed. An order header
    ''' skipped because one of its details failed is not counted here.
    ''' </summary>
    Public InsertErrCount As Long

    ''' <summary>
    ''' Detail rows that belong to the entries counted in InsertErrCount. For orders this adds the
    ''' whole detail count of the rejected header.
    ''' </summary>
    Public InsertErrMeiCount As Long

    ''' <summary>
    ''' 0: OK / 1: partly failed / 9: nothing stored
    ''' </summary>
    Public InsertResult As Integer

    ''' <summary>
    ''' Set when any row of the current file was a duplicate or failed. Together with insertDenCount
    ''' it decides between InsertResult 1 and 9.
    ''' </summary>
    Public InputErrFlg As Boolean = False

    ''' <summary>
    ''' Supplies the engine for a data key. The order, inspection, receiving and shipment handlers
    ''' ask for CKDATA1, and the three sale plan handlers ask for CKDATA2.
    ''' </summary>
    Private DBECTL As ZenmeRa.clsDBEngineCtl

    ''' <summary>
    ''' Written into the chain code column of every row built here, and used as the chain code in
    ''' the shipment lookup.
    ''' </summary>
    Private strChainCode As String

    Private strUserCode As String

    Private strXmlDir As String

    Private HistoryObj As IT2History.clsRegistHistory

    Private cmf As clsCommonFunc

    ''' <summary>
    ''' Receives messages from FixedFile2StringAry and then the handlers' own messages, in the order
    ''' they occur. The first entry becomes ErrMsg, and later entries stay in the list.
    ''' </summary>
    Private ErrAryLst As ArrayList

    ''' <summary>
    ''' Engine of the most recent handler. It is public and outlives each call, so the CKS branch of
    ''' InputFileForCKFile commits, rolls back and stops the same engine that forCKinputShipment
    ''' fetched.
    ''' </summary>
    Public engine As ZenmeRa.clsBaseEngine

    Private log As IT2logger.clsLogger

    ''' <summary>
    ''' Record count reported by FixedFile2StringAry for the current file. Zero or less means there
    ''' is nothing to import, and the CKS branch checks it again after the shipment handler returns.
    ''' </summary>
    Public InRecordCount As Long

    ''' <summary>
    ''' Last value handed out by getIndexNo. It is kept per instance so that two headers built
    ''' within the same millisecond do not get the same index.
    ''' </summary>
    Private BeforeIndexNo As String

    ''' <summary>
    ''' True when forCKinputShipment started the engine itself. Only then is it stopped after the
    ''' shipment import, as the connection is shared with the engines of the same DB_KEY.
    ''' </summary>
    Private ShipEngineStarted As Boolean

    ''' <summary>
    ''' Only stores its arguments and creates the helpers. No engine is fetched or started until a
    ''' file is imported.
    ''' </summary>
    Public Sub New(ByRef paraDBECTL As ZenmeRa.clsDBEngineCtl, _
                   ByVal paraChainCode As String, _
                   ByVal paraUserCode As String, _
                   ByVal paraXmlDir As String, _
                   ByRef paraHistoryObj As IT2History.clsRegistHistory)

        DBECTL = paraDBECTL
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = paraHistoryObj

        cmf = New clsCommonFunc
        log = New IT2logger.clsLogger

        ' Fixed for the lifetime of the instance, so importing several files on one instance
        ' stamps them all with this same time.
        insertDate = Now

    End Sub

#End Region

#Region "Input"

    ''' <summary>
    ''' Returns whatever the handler returns: the number of headers or rows stored, 0 or -1 when the
    ''' file yields no records, or -1 on an invalid record layout. CKS returns 0, or -1 for a failed
    ''' or empty file. Counters and flags are reset first so that they describe only this file.
    ''' </summary>
    Public Function InputFileForCKFile(ByVal strFile As String) As Integer
        ' Every exception passes through the outer Catch to the caller, including those the
        ' handlers rethrow after their rollback attempt.
        Try
            Dim prefix As String

            ' Uppercased first three characters of the file name without its folder; a file named
            ' cko_123.txt yields CKO. A name shorter than three characters makes Substring throw,
            ' and that exception reaches the caller.
            prefix = System.IO.Path.GetFileName(strFile).Substring(0, 3).ToUpper

            ' Reset here rather than in the handlers, so the counters and flags describe only the
            ' file passed in. InRecordCount is reset inside each handler instead.
            insertDenCount = 0
            InsertMeiCount = 0
            InsertErrCount = 0
            InsertErrMeiCount = 0
            InsertResult = 0
            InputErrFlg = False
            ErrMsg = ""

            ' Dispatch uses only the prefix. Each handler then reads the file with its own record
            ' length and layout, without checking that the content matches the prefix.
            Select Case prefix
                Case "CKO"
                    Return forCKinputOrder(strFile)
                Case "CKI"
                    Return forCKinputInspection(strFile)
                Case "CKR"
                    Return forCKinputReceiving(strFile)
                Case "CKL"
                    Return forCKinputSalePlan(strFile)
                Case "CKM"
                    Return forCKinputSalePlanSummay(strFile)
                Case "CKT"
                    Return forCKinputSalePlanStore(strFile)
                Case "CKS"
                    ' forCKinputShipment leaves its updates in an open transaction on engine, and
                    ' they are committed here. A failed or empty shipment file returns -1. A commit
                    ' failure (the engine rolls it back) is shown in a message box and returns -1.
                    ' The counters and InsertResult stay at 0 for this file type.
                    Dim shipRet As Integer
                    ' Cleared before each call, so a value left from an earlier shipment file
                    ' cannot make this call stop an engine it did not start.
                    ShipEngineStarted = False
                    Try
                        shipRet = forCKinputShipment(strFile)
                    Catch ex As Exception
                        ' Reached when the shipment handler throws, for example on a failed
                        ' update. Its uncommitted updates are discarded, errors during the
                        ' rollback are only logged, and the exception is rethrown with its
                        ' original stack.
                        Try
                            engine.engineTransRollBack()
                        Catch rbEx As Exception
                            log.ERR(rbEx.Message)
                        End Try
                        Try
                            ' The engine is stopped only if forCKinputShipment started it, and any
                            ' error from stopping is discarded. An engine that was already running
                            ' when the file arrived is left running.
                            If ShipEngineStarted Then engine.engineStop()
                        Catch stopEx As Exception
                        End Try
                        Throw
                    End Try
                    ' Both early exits of forCKinputShipment, a file with no records and an
                    ' unknown record identifier, return before it fetches the engine, so nothing
                    ' has been opened that needs committing, rolling back or stopping. For
                    ' example, a file for which the reader reports 0 records gives shipRet 0 but
                    ' InRecordCount 0, and the result is -1.
                    If shipRet <> 0 OrElse InRecordCount <= 0 Then
                        ' Keeps a message the handler already set, and otherwise takes the first
                        ' collected message. The checks cover a list that is absent or empty.
                        If ErrMsg = "" AndAlso ErrAryLst IsNot Nothing AndAlso ErrAryLst.Count > 0 Then ErrMsg = ErrAryLst(0)
                        Return -1
                    End If
                    Try
                        ' A False result from the commit is turned into an exception, so it takes
                        ' the same message path as an exception thrown by the commit itself.
                        If Not engine.engineTransCommit() Then
                            Throw New Exception(engine.ERR_MSG)
                        End If
                    Catch ex As Exception
                        ' Shows a modal critical box with the message and the stack trace. The
                        ' caller still sees only -1.
                        MsgBox("入荷予定データのUターン処理で失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
                        Return -1
                    Finally
                        Try
                            ' Runs after a successful commit and after a failed one alike, and
                            ' discards any error from stopping.
                            If ShipEngineStarted Then engine.engineStop()
                        Catch stopEx As Exception
                        End Try
                    End Try
                    ' Reached only after a successful commit.
                    Return 0
                Case Else
                    ' Unknown prefixes throw. The message is built from the first five characters
                    ' of strFile as it was passed in.
                    Throw New Exception("該当ファイルIDが存在しません。FileID=[" & strFile.Substring(0, 5).ToUpper & "]")
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Imports an order file of 256-byte records. B records become ORDER_LIST headers and D records
    ''' become ORDER_DETAILS rows of the header above them. Headers and details are linked by an
    ''' index from getIndexNo, and details also inherit the header's user code and order number.
    ''' Returns the number of headers stored, 0 for a file with no records, or -1 for a layout error
    ''' found before any database write.
    ''' </summary>
    Function forCKinputOrder(ByVal strFile As String) As Integer

        Try
            Dim FieldAry() As String

            Dim DataDs As DataSet
            Dim MeisaiDs As DataSet
            Dim Denpyou As Boolean
            Dim Meisai As Boolean
            Dim Identifier As String
            Dim IndexNo As String
            Dim Newrow As System.Data.DataRow
            Dim UserCode As String
            Dim Denno As String

            Dim i As Long
            Dim ret As Integer
            Dim errFlg As Boolean
            Dim childcount As Integer

            InRecordCount = 0

            Denpyou = False
            Meisai = False
            Dim Newmeisairow As System.Data.DataRow
            ' FieldAry receives one string per record. In the header layout below the fields
            ' follow each other from offset 3: 3 plus 10 gives 13 for the order number, and the
            ' last field ends at 223 plus 13, which is 236.
            InRecordCount = cmf.FixedFile2StringAry(strFile, 256, "", FieldAry, ErrAryLst)
            ' Returns 0 without opening a transaction. The Finally below still calls engineStop on
            ' whatever engine the field holds and discards any error from that call.
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                Return 0
            End If

            ' The engine is started only if it is not running, but the Finally below stops it in
            ' either case.
            engine = DBECTL.getEngine("CKDATA1")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    log.DEBUG("--- CKDATA1エンジンを起動しました")
                End If

            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If

            DataDs = New DataSet
            ' After getNullDataset, Tables(0) of each DataSet supplies the rows whose columns are
            ' set by name below. A False result throws before any record is read.
            If Not engine.getNullDataset(DataDs, "ORDER_LIST", "CKOL_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If
            MeisaiDs = New DataSet
            If Not engine.getNullDataset(MeisaiDs, "ORDER_DETAILS", "CKOD_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If
            log.DEBUG("--- レコードごとにDSへ格納")
            ' This first pass only builds rows in memory. Any layout error returns -1 here before
            ' a transaction is opened, so a malformed file writes nothing.
            For i = 0 To FieldAry.Length - 1

                ' The first byte of the record is its identifier, and the ToUpper comparisons
                ' accept either case.
                Identifier = cmf.MidB(FieldAry(i), 1, 1)
                If Identifier.ToUpper = "B" Then
                    ' Meisai is cleared at each header, so a header with no detail before the
                    ' next header is rejected.
                    If Denpyou = True And Meisai = False Then
                        ErrAryLst.Add(i & "レコードはヘッダーレコードが連続しています。")
                        Return -1
                    Else
                        Denpyou = True
                        Meisai = False
                    End If
                    ' One new index per header. Every detail that follows, until the next header,
                    ' receives the same value through IndexNo.
                    IndexNo = getIndexNo()
                    Newrow = DataDs.Tables(0).NewRow()
                    Newrow("CKOL_CHAIN_CD") = strChainCode
                    cmf.setFixed2DrColumn(FieldAry(i), 167, 13, 0, 0, "CKOL_USER_CD", Newrow)
                    ' CKOL_USER_CD here and CKOL_SELLER_CD below read the same 13 bytes at offset
                    ' 167, so they always hold the same value. UserCode carries it into the
                    ' details.
                    UserCode = Newrow("CKOL_USER_CD")
                    Newrow("CKOL_INDEX") = IndexNo
                    cmf.setFixed2DrColumn(FieldAry(i), 3, 10, 0, 0, "CKOL_DATA_MESSAGE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 13, 6, 0, 0, "CKOL_ORDER_NO", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 19, 8, 0, 0, "CKOL_MAKE_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 27, 8, 0, 0, "CKOL_ORDER_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 35, 8, 0, 0, "CKOL_STORE_DELV_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 43, 4, 0, 0, "CKOL_DELV_TIME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 47, 8, 0, 0, "CKOL_DELV_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 55, 8, 0, 0, "CKOL_INVOICE_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 63, 6, 0, 0, "CKOL_SALE_NO", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 69, 1, 0, 0, "CKOL_DELV_FORM_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 70, 2, 0, 0, "CKOL_ORDER_TYPE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 72, 3, 0, 0, "CKOL_DELV_SERVICE_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 75, 1, 0, 0, "CKOL_ROUTE_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 76, 3, 0, 0, "CKOL_DELV_PLACE_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 79, 1, 0, 0, "CKOL_SECTION_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 80, 1, 0, 0, "CKOL_PRODUCT_TYPE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 81, 5, 0, 0, "CKOL_PACKING_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 86, 1, 0, 0, "CKOL_PAYMENT_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 87, 4, 0, 0, "CKOL_SHIP_PLACE_SHORT", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 91, 3, 0, 0, "CKOL_STORE_DIST_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 94, 3, 0, 0, "CKOL_LINE_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 97, 1, 0, 0, "CKOL_SALE_TYPE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 98, 13, 0, 0, "CKOL_BUYER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 111, 10, 3, 0, "CKOL_BUYER_NAME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 121, 4, 0, 0, "CKOL_BUYER_JIGYO_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 125, 20, 3, 0, "CKOL_BUYER_JIGYO_NAME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 145, 4, 0, 0, "CKOL_DELV_JIGYO_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 149, 18, 3, 0, "CKOL_DELV_JIGYO_NAME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 167, 13, 0, 0, "CKOL_SELLER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 180, 20, 3, 0, "CKOL_SELLER_NAME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 200, 3, 0, 0, "CKOL_BUYER_SEIKYO_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 203, 20, 3, 0, "CKOL_BUYER_SEIKYO_NAME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 223, 13, 0, 0, "CKOL_SHIP_PLACE", Newrow)
                    ' The shipment columns start empty, with a packing quantity of 1.
                    ' forCKinputShipment later overwrites the packing quantity and number when a
                    ' shipment file matches this header.
                    Newrow("CKOL_SHIP_PACKING_MGNO") = ""
                    Newrow("CKOL_SHIP_PACKING_QUANT") = 1
                    ' The editable delivery date starts as a copy of the delivery date read from
                    ' the file.
                    Newrow("CKOL_DELV_DATE_EDIT") = Newrow("CKOL_DELV_DATE")
                    Newrow("CKOL_SHIP_PACKING_NO") = ""
                    Newrow("CKOL_RECV_DATE") = insertDate
                    Newrow("CKOL_ADD_DATE") = insertDate

                    ' Kept for the details, which store this header's order number instead of
                    ' reading one from their own record.
                    Denno = Newrow("CKOL_ORDER_NO")

                    DataDs.Tables(0).Rows.Add(Newrow)
                    log.DEBUG(i & "レコード（へっだ）OK")

                ElseIf Identifier.ToUpper = "D" Then
                    ' A detail before any header is rejected. A header without details at the end
                    ' of the file is accepted, because the consecutive-header check runs only when
                    ' the next header arrives. B D B D passes, B B D fails at record 1, and B D B
                    ' passes with the last header stored without details.
                    If Denpyou = False Then
                        ErrAryLst.Add("ヘッダ情報がない明細行が存在します")
                        Return -1
                    Else
                        Meisai = True
                    End If

                    Newmeisairow = MeisaiDs.Tables(0).NewRow()
                    Newmeisairow("CKOD_CHAIN_CD") = strChainCode
                    Newmeisairow("CKOD_USER_CD") = UserCode
                    Newmeisairow("CKOD_INDEX") = IndexNo
                    Newmeisairow("CKOD_ORDER_NO") = Denno

                    ' Detail fields also start at offset 3 and follow each other; the last one
                    ' ends at 142 plus 3, which is 145.
                    cmf.setFixed2DrColumn(FieldAry(i), 3, 13, 0, 0, "CKOD_JAN_CD", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 16, 2, 0, 0, "CKOD_ORDER_LINE_NO", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 18, 10, 0, 0, "CKOD_USER_ITEM_CD", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 28, 6, 0, 0, "CKOD_ITEM_CD", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 34, 5, 3, 0, "CKOD_SIZE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 39, 20, 3, 0, "CKOD_ITEM_NAME", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 59, 7, 3, 0, "CKOD_COLOR", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 66, 3, 1, 0, "CKOD_HAI_MEN", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 69, 2, 1, 0, "CKOD_HAI_DAN", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 71, 6, 1, 0, "CKOD_QUANT", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 77, 6, 1, 0, "CKOD_UNIT_QUANT", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 83, 4, 1, 0, "CKOD_UNIT", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 87, 2, 1, 0, "CKOD_BUNDLE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 89, 10, 1, 0, "CKOD_AMOUNT_ORIGNL_PRICE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 99, 10, 1, 0, "CKOD_AMOUNT_SELL_PRICE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 109, 11, 1, 2, "CKOD_ORIGNL_PRICE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 120, 9, 1, 0, "CKOD_SELL_PRICE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 129, 3, 0, 0, "CKOD_SELL_PLACE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 132, 1, 0, 0, "CKOD_MATEHAN_CD", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 133, 1, 0, 0, "CKOD_FRESH_TYPE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 134, 2, 0, 0, "CKOD_KIND_CD", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 136, 1, 0, 0, "CKOD_TAX_TYPE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 137, 5, 1, 3, "CKOD_TAX_RATE", Newmeisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 142, 3, 0, 0, "CKOD_LINE_CD", Newmeisairow)

                    ' Shipped quantities and amounts start as copies of the ordered ones, with
                    ' stock-out code 0 and empty item dates. forCKinputShipment later overwrites
                    ' the quantities, the stock-out code and the dates, but not the amounts.
                    Newmeisairow("CKOD_SHIP_QUANT") = Newmeisairow("CKOD_QUANT")
                    Newmeisairow("CKOD_SHIP_UNIT_QUANT") = Newmeisairow("CKOD_UNIT_QUANT")
                    Newmeisairow("CKOD_STOCKOUT_CD") = "0"
                    Newmeisairow("CKOD_ITEM_MAKE_DATE") = ""
                    Newmeisairow("CKOD_ITEM_EXP_DATE") = ""
                    Newmeisairow("CKOD_SHIP_AMOUNT_ORIGNL_PRICE") = Newmeisairow("CKOD_AMOUNT_ORIGNL_PRICE")
                    Newmeisairow("CKOD_SHIP_AMOUNT_SELL_PRICE") = Newmeisairow("CKOD_AMOUNT_SELL_PRICE")
                    Newmeisairow("CKOD_ADD_DATE") = insertDate

                    MeisaiDs.Tables(0).Rows.Add(Newmeisairow)
                    log.DEBUG(i & "レコード（明細）OK")

                Else
                    ' Any other identifier, a blank one included, stops the import with -1 before
                    ' any write.
                    ErrAryLst.Add(i & "レコードに無効なの識別子が存在します。識別子=[" & Identifier & "]")
                    Return -1
                End If
            Next i
            log.DEBUG("トランザクションを開始します")
            ' A failed start throws, and the Catch turns that into a rollback attempt and a
            ' rethrow.
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")

            errFlg = False

            ' Headers are taken in CKOL_INDEX order. Because getIndexNo builds that index from the
            ' current time, this order follows the order in which the headers were read.
            Dim Rows() As DataRow = DataDs.Tables(0).Select("", "CKOL_INDEX")
            For parentIdx As Integer = 0 To Rows.Length - 1
                childcount = 0

                ' A header's details are selected by its index and written first, in order-line
                ' order. The header itself is written only if none of its details failed.
                Dim ChildRows() As DataRow = MeisaiDs.Tables(0).Select("CKOD_INDEX='" & Rows(parentIdx)("CKOL_INDEX") & "'", "CKOD_ORDER_LINE_NO")
                For cnt As Integer = 0 To ChildRows.Length - 1
                    childcount += 1
                    ' executeDataRow returns 0 when the row is stored and 1 for a duplicate. A
                    ' duplicate detail is only reported and does not stop its header, while any
                    ' other value marks the header as failed.
                    ret = engine.executeDataRow(ChildRows(cnt))
                    If ret = 0 Then
                        log.DEBUG(cnt.ToString & "行目：子:DB格納成功")
                    ElseIf ret = 1 Then
                        ' cnt + 1 numbers the detail within its header, not the record within the
                        ' file.
                        ErrAryLst.Add((cnt + 1).ToString & "行目のデータは重複しています")
                    Else
                        errFlg = True
                        ErrAryLst.Add((cnt + 1).ToString & "行目のデータの格納に失敗しました")
                        ErrAryLst.Add(engine.ERR_MSG)
                    End If
                Next

                ' When a detail failed, the header is not written and no insert counter changes
                ' for it. Only InputErrFlg and the messages record the failure.
                If errFlg = True Then
                    InputErrFlg = True
                Else
                    ret = engine.executeDataRow(Rows(parentIdx))
                    If ret = 0 Then
                        log.DEBUG(parentIdx.ToString & "行目：親:DB格納成功")
                        insertDenCount += 1
                        ' childcount includes details reported as duplicates, because it counts
                        ' every detail that was tried. A header with 3 details, one of them a
                        ' duplicate, adds 1 to insertDenCount and 3 to InsertMeiCount.
                        InsertMeiCount += childcount
                    ElseIf ret = 1 Then
                        ErrAryLst.Add((parentIdx + 1).ToString & "行目のデータは重複しています")
                        InsertErrCount += 1
                        InsertErrMeiCount += childcount
                        InputErrFlg = True
                        ' A rejected header also sets errFlg, so that the details already stored
                        ' for it are deleted below.
                        errFlg = True
                    Else
                        InsertErrCount += 1
                        InsertErrMeiCount += childcount
                        InputErrFlg = True
                        errFlg = True
                        ErrAryLst.Add((parentIdx + 1).ToString & "行目のデータの格納に失敗しました")
                        ErrAryLst.Add(engine.ERR_MSG)
                    End If
                End If
                ' Deletes every detail stored under this header's index inside the same
                ' transaction, so no detail is left without its header. An error from the delete
                ' is discarded. Doubling each single quote keeps the index a valid SQL string
                ' literal.
                If errFlg = True Then
                    Try
                        Dim delsql As String
                        delsql = "DELETE FROM ORDER_DETAILS WHERE CKOD_INDEX='" & Rows(parentIdx)("CKOL_INDEX").ToString.Replace("'", "''") & "'"
                        engine.executeSQL(delsql)
                    Catch ex As Exception

                    End Try
                End If

                ' Cleared for each header, so one failed header does not cause the details of the
                ' next header to be deleted.
                errFlg = False
            Next

            log.DEBUG("コミット処理開始")
            ' Commits everything that was stored, including the headers that succeeded while
            ' others failed. Rejected rows are reported only through ErrAryLst and the counters.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")
            ' With 4 headers of which 1 is rejected, insertDenCount is 3 and InsertResult is 1. If
            ' all 4 are rejected, InsertResult is 9 and the method returns 0.
            If InputErrFlg = True Then
                If insertDenCount > 0 Then
                    InsertResult = 1
                Else
                    InsertResult = 9
                End If
                ' ErrMsg carries only the first collected message; the rest remain in ErrAryLst.
                ErrMsg = ErrAryLst(0)
            Else
                InsertResult = 0
            End If

            ' CInt converts the Long counter into the Integer return value.
            Return CInt(insertDenCount)

        Catch ex As Exception
            ' Rolls back what was written since engineTransStart. If the rollback itself fails,
            ' that error is only logged and the original exception is rethrown.
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch exceptEx As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(exceptEx.Message)
            End Try
            Throw ex
        Finally
            Try
                ' Runs on every exit. It also stops an engine that was already running when the
                ' method began, and it runs after the early return taken before getEngine.
                engine.engineStop()
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Imports an inspection file of 128-byte records into INSPECTION, storing one row per D or E
    ''' record. B records hold header values and C records hold packing values, and both are copied
    ''' into the rows built from the records that follow them; neither is stored itself. Returns the
    ''' number of rows stored, 0 for a file with no records, or -1 for an unknown identifier.
    ''' </summary>
    Function forCKinputInspection(ByVal strFile As String) As Integer

        Try
            Dim FieldAry() As String

            Dim DataDs As DataSet
            Dim Strdrow As Boolean
            Dim Pdrow As Boolean
            Dim Idrow As Boolean
            Dim Eitfrow As Boolean
            Dim Identifier As String

            Dim Newrow As System.Data.DataRow
            Dim Pdnewrow As System.Data.DataRow
            Dim idtfnewrow As System.Data.DataRow

            Dim rows() As DataRow
            Dim idx As Long
            Dim ret As Integer

            Strdrow = False
            Pdrow = False
            Idrow = False
            Eitfrow = False

            InRecordCount = 0

            InRecordCount = cmf.FixedFile2StringAry(strFile, 128, "", FieldAry, ErrAryLst)
            ' Returns 0 before the engine is fetched, and the Finally still calls engineStop on
            ' whatever engine the field holds.
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                Return 0
            End If

            engine = DBECTL.getEngine("CKDATA1")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    log.DEBUG("--- CKDATA1エンジンを起動しました")
                End If

            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If

            DataDs = New DataSet
            If Not engine.getNullDataset(DataDs, "INSPECTION", "CKIS_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")
            For idx = 0 To FieldAry.Length - 1
                Identifier = cmf.MidB(FieldAry(idx), 1, 1)
                If Identifier.ToUpper = "B" Then
                    Strdrow = True
                    ' Each B replaces Newrow, so later C and E records copy the most recent
                    ' header.
                    Newrow = DataDs.Tables(0).NewRow()
                    Newrow("CKIS_CHAIN_CD") = strChainCode
                    ' CKIS_USER_CD and CKIS_SELLER_CD read the same 13 bytes at offset 46.
                    cmf.setFixed2DrColumn(FieldAry(idx), 46, 13, 0, 0, "CKIS_USER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 3, 10, 0, 0, "CKIS_DATA_MESSAGE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 13, 8, 0, 0, "CKIS_MAKE_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 21, 8, 0, 0, "CKIS_DELV_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 29, 13, 0, 0, "CKIS_BUYER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 42, 4, 0, 0, "CKIS_DELV_JIGYO_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 46, 13, 0, 0, "CKIS_SELLER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 59, 20, 3, 0, "CKIS_SELLER_NAME", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 79, 13, 0, 0, "CKIS_SHIP_PLACE", Newrow)


                    Newrow("CKIS_RECV_DATE") = insertDate
                    Newrow("CKIS_ADD_DATE") = insertDate

                    log.DEBUG(idx & "レコード（へっだ）OK")

                ElseIf Identifier.ToUpper = "C" Then
                    Pdrow = True
                    Pdnewrow = DataDs.Tables(0).NewRow()

                    ' The C row starts as a copy of every column of the current header and then
                    ' gets its packing fields; it is never added to the table. A C record before
                    ' any B has no header row, so reading Newrow.ItemArray throws and the method
                    ' goes to its Catch.
                    Pdnewrow.ItemArray = Newrow.ItemArray


                    cmf.setFixed2DrColumn(FieldAry(idx), 3, 20, 0, 0, "CKIS_P_PACKING_NO", Pdnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 23, 1, 0, 0, "CKIS_P_ASN_DATA", Pdnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 24, 2, 0, 0, "CKIS_P_DELV_RESULT", Pdnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 26, 1, 0, 0, "CKIS_P_SALE_TYPE", Pdnewrow)

                    log.DEBUG(idx & "レコード（梱包）OK")

                ElseIf Identifier.ToUpper = "D" Then
                    Idrow = True
                    idtfnewrow = DataDs.Tables(0).NewRow()
                    ' A D row copies the latest C row, so it carries both header and packing
                    ' values. A D before any C throws in the same way. CKIS_DATA_TYPE 0 marks rows
                    ' built from D records.
                    idtfnewrow.ItemArray = Pdnewrow.ItemArray

                    cmf.setFixed2DrColumn(FieldAry(idx), 3, 13, 0, 0, "CKIS_P_JAN_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 16, 6, 0, 0, "CKIS_P_ITEM_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 22, 6, 1, 0, "CKIS_P_UNIT_QUANT", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 28, 6, 1, 0, "CKIS_P_CHECK_UNIT_QUANT", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 34, 6, 0, 0, "CKIS_ORDER_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 40, 2, 0, 0, "CKIS_ORDER_LINE_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 42, 8, 0, 0, "CKIS_SELLER_ORDER_NO", idtfnewrow)
                    idtfnewrow("CKIS_DATA_TYPE") = 0


                    DataDs.Tables(0).Rows.Add(idtfnewrow)

                    log.DEBUG(idx & "レコード（梱包明細）OK")

                ElseIf Identifier.ToUpper = "E" Then
                    Idrow = True
                    idtfnewrow = DataDs.Tables(0).NewRow()
                    ' An E row copies the header directly and skips the C row, so its packing
                    ' columns are not filled from any C record. CKIS_DATA_TYPE 1 marks these rows.
                    idtfnewrow.ItemArray = Newrow.ItemArray


                    cmf.setFixed2DrColumn(FieldAry(idx), 3, 16, 0, 0, "CKIS_I_ITF_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 19, 13, 0, 0, "CKIS_I_JAN_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 32, 6, 0, 0, "CKIS_I_ITEM_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 38, 4, 1, 0, "CKIS_I_UNIT_QUANT", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 42, 4, 1, 0, "CKIS_I_CHECK_UNIT_QUANT", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 46, 6, 0, 0, "CKIS_ORDER_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 52, 2, 0, 0, "CKIS_ORDER_LINE_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 54, 1, 0, 0, "CKIS_I_SALE_TYPE", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 55, 8, 0, 0, "CKIS_SELLER_ORDER_NO", idtfnewrow)
                    idtfnewrow("CKIS_DATA_TYPE") = 1

                    DataDs.Tables(0).Rows.Add(idtfnewrow)

                    log.DEBUG(idx & "レコード（ITF）OK")

                Else
                    ErrAryLst.Add(idx & "レコードに無効なの識別子が存在します。識別子=[" & Identifier & "]")
                    Return -1
                End If
            Next idx

            log.DEBUG("トランザクションを開始します")
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")

            Dim errFlg As Boolean = False

            ' Rows are written in the order they were added. Each stored row counts once in both
            ' insertDenCount and InsertMeiCount.
            rows = DataDs.Tables(0).Select("")
            For rowIdx As Integer = 0 To rows.Length - 1
                ret = engine.executeDataRow(rows(rowIdx))
                If ret = 0 Then
                    log.DEBUG(rowIdx.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    ' A duplicate is counted as an error here, unlike a duplicate detail in the
                    ' order import.
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータは重複しています")
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    InputErrFlg = True
                Else
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    InputErrFlg = True
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If

            Next
            log.DEBUG("コミット処理開始")
            ' Commits the rows that were stored, even when other rows were rejected.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")
            ' With 10 rows of which 2 are duplicates, the method returns 8 and InsertResult is 1.
            If InputErrFlg = True Then
                If insertDenCount > 0 Then
                    InsertResult = 1
                Else
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst(0)
            Else
                InsertResult = 0
            End If

            Return CInt(insertDenCount)

        Catch ex As Exception
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch exceptEx As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(exceptEx.Message)
            End Try
            Throw ex
        Finally
            Try
                engine.engineStop()
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Imports a receiving file of 256-byte records into RECEIVING, storing one row per D record.
    ''' Each row carries a copy of the columns of the B header above it. Returns the number of rows
    ''' stored, 0 for a file with no records, or -1 for a layout error found before any write.
    ''' </summary>
    Function forCKinputReceiving(ByVal strFile As String) As Integer

        Try
            Dim FieldAry() As String

            Dim DataDs As DataSet
            Dim Denpyou As Boolean
            Dim Meisai As Boolean
            Dim Identifier As String

            Dim Newrow As System.Data.DataRow
            Dim Meisairow As System.Data.DataRow

            Dim rows() As DataRow
            Dim i As Long
            Dim ret As Integer

            InRecordCount = 0

            Denpyou = False
            Meisai = False

            InRecordCount = cmf.FixedFile2StringAry(strFile, 256, "", FieldAry, ErrAryLst)
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                Return 0
            End If

            engine = DBECTL.getEngine("CKDATA1")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    log.DEBUG("--- CKDATA1エンジンを起動しました")
                End If

            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If

            DataDs = New DataSet
            If Not engine.getNullDataset(DataDs, "RECEIVING", "CKRC_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")
            For i = 0 To FieldAry.Length - 1

                Identifier = cmf.MidB(FieldAry(i), 1, 1)

                If Identifier.ToUpper = "B" Then
                    ' Meisai is never cleared in this method, so this check only catches a second
                    ' header before the first detail of the file. B B D fails at record 1, while B
                    ' D B B D is accepted and its third record yields no row.
                    If Denpyou = True And Meisai = False Then
                        ErrAryLst.Add(i & "レコードはヘッダーレコードが連続しています。")
                        Return -1
                    Else
                        Denpyou = True
                    End If

                    Newrow = DataDs.Tables(0).NewRow()
                    Newrow("CKRC_CHAIN_CD") = strChainCode

                    ' CKRC_USER_CD and CKRC_SELLER_CD read the same 13 bytes at offset 90.
                    cmf.setFixed2DrColumn(FieldAry(i), 90, 13, 0, 0, "CKRC_USER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 3, 10, 0, 0, "CKRC_DATA_MESSAGE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 13, 6, 0, 0, "CKRC_ORDER_NO", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 19, 8, 0, 0, "CKRC_DATA_MAKE_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 27, 8, 0, 0, "CKRC_ORDER_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 35, 8, 0, 0, "CKRC_SHIPLOC_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 43, 8, 0, 0, "CKRC_CLOSE_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 51, 2, 0, 0, "CKRC_ORDER_TYPE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 53, 1, 0, 0, "CKRC_SALE_TYPE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 54, 6, 0, 0, "CKRC_SALE_PLAN_NO", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 60, 9, 0, 0, "CKRC_SELLER_ORDER_NO", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 69, 13, 0, 0, "CKRC_BUYER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 82, 4, 0, 0, "CKRC_BUYER_JIGYO_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 86, 4, 0, 0, "CKRC_DELV_JIGYO_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 90, 13, 0, 0, "CKRC_SELLER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(i), 103, 20, 3, 0, "CKRC_SELLER_NAME", Newrow)

                    Newrow("CKRC_RECV_DATE") = insertDate
                    Newrow("CKRC_ADD_DATE") = insertDate
                    log.DEBUG(i & "レコード（へっだ）OK")

                ElseIf Identifier.ToUpper = "D" Then
                    If Denpyou = False Then
                        ErrAryLst.Add("ヘッダ情報がない明細行が存在します")
                        Return -1
                    Else
                        Meisai = True
                    End If

                    Meisairow = DataDs.Tables(0).NewRow()
                    ' The detail row starts as a copy of all header columns, dates included, and
                    ' then gets its own fields. The header row is never added itself, so a header
                    ' without details stores nothing.
                    Meisairow.ItemArray = Newrow.ItemArray


                    cmf.setFixed2DrColumn(FieldAry(i), 3, 13, 0, 0, "CKRC_JAN_CD", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 16, 2, 0, 0, "CKRC_ORDER_LINE_NO", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 18, 9, 1, 2, "CKRC_UNIT_QUANT", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 27, 9, 1, 0, "CKRC_SELL_PRICE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 36, 12, 1, 0, "CKRC_AMOUNT_SELL_PRICE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 48, 12, 1, 2, "CKRC_ORIGNL_PRICE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 60, 12, 1, 0, "CKRC_AMOUNT_ORIGNL_PRICE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 72, 6, 1, 3, "CKRC_TAX_RATE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 78, 1, 0, 0, "CKRC_TAX_TYPE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 79, 20, 3, 0, "CKRC_ITEM_NAME", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 99, 1, 0, 0, "CKRC_CENTER_FEE_TYPE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 100, 5, 1, 2, "CKRC_CENTER_FEE_RATE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 105, 12, 1, 2, "CKRC_CENTER_FEE_PRICE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 117, 7, 3, 0, "CKRC_COLOR", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 124, 5, 3, 0, "CKRC_SIZE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 129, 2, 0, 2, "CKRC_RESULT_CD", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 131, 3, 0, 0, "CKRC_SELL_PLACE", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 134, 6, 0, 0, "CKRC_ITEM_CD", Meisairow)
                    cmf.setFixed2DrColumn(FieldAry(i), 140, 10, 0, 0, "CKRC_USER_ITEM_CD", Meisairow)

                    DataDs.Tables(0).Rows.Add(Meisairow)

                    log.DEBUG(i & "レコード（明細）OK")

                Else
                    ErrAryLst.Add(i & "レコードに無効なの識別子が存在します。識別子=[" & Identifier & "]")
                    Return -1
                End If
            Next i

            log.DEBUG("トランザクションを開始します")
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")

            Dim errFlg As Boolean = False

            rows = DataDs.Tables(0).Select("")
            For rowIdx As Integer = 0 To rows.Length - 1
                ' Each row is a separate insert. Duplicates and failures are counted and reported,
                ' and the loop goes on to the next row.
                ret = engine.executeDataRow(rows(rowIdx))
                If ret = 0 Then
                    log.DEBUG(rowIdx.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    errFlg = True
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If

            Next
            log.DEBUG("コミット処理開始")
            ' Commits the rows that were stored, even when others were rejected.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")
            If InputErrFlg = True Then
                If insertDenCount > 0 Then
                    InsertResult = 1
                Else
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst(0)
            Else
                InsertResult = 0
            End If

            ' Returns the count of stored rows; InsertResult follows the same 0, 1 and 9 rule as
            ' the other handlers.
            Return CInt(insertDenCount)

        Catch ex As Exception
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch exceptEx As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(exceptEx.Message)
            End Try
            Throw ex
        Finally
            Try
                engine.engineStop()
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Imports a sale plan file into SALE_PLAN through the CKDATA2 engine, storing one row per
    ''' non-blank record; these records carry no identifier. Returns the number of rows stored, or
    ''' -1 when the reader reports no records.
    ''' </summary>
    Function forCKinputSalePlan(ByVal strFile As String) As Integer
        Try
            Dim FieldAry() As String

            Dim DataDs As DataSet
            Dim Denpyou As Boolean
            Dim Meisai As Boolean
            Dim rows() As DataRow
            Dim i As Long
            Dim ret As Integer
            Dim Newmeisairow As System.Data.DataRow
            InRecordCount = 0
            Denpyou = False
            Meisai = False
            ' Read with record length 287 and LF. The last field below, SP_FILLER, ends at 263
            ' plus 24, which is 287.
            InRecordCount = cmf.FixedFile2StringAry(strFile, 287, "LF", FieldAry, ErrAryLst)
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                ' Unlike the order, inspection and receiving handlers, a file with no records
                ' returns -1 here.
                Return -1
            End If
            engine = DBECTL.getEngine("CKDATA2")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    log.DEBUG("--- CKDATA2エンジンを起動しました")
                End If

            Else
                log.DEBUG("--- CKDATA2エンジンは既に起動しています")
            End If
            DataDs = New DataSet
            If Not engine.getNullDataset(DataDs, "SALE_PLAN", "SP_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If
            log.DEBUG("--- レコードごとにDSへ格納")
            For i = 0 To FieldAry.Length - 1
                ' Records that are empty or contain only spaces are skipped instead of being
                ' rejected.
                If FieldAry(i).Trim = String.Empty Then
                    Continue For
                End If
                Newmeisairow = DataDs.Tables(0).NewRow()
                Newmeisairow("SP_CHAIN_CD") = strChainCode
                ' Offsets here start at 0 with the 8-byte date. SP_USER_CD and SP_SELLER_CD both
                ' read the 13 bytes at offset 8.
                cmf.setFixed2DrColumn(FieldAry(i), 8, 13, 0, 0, "SP_USER_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 0, 8, 0, 0, "SP_DATA_MAKE_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 8, 13, 0, 0, "SP_SELLER_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 21, 60, 0, 0, "SP_SELLER_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 81, 4, 0, 0, "SP_BIND_NO", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 85, 3, 0, 0, "SP_SALE_POST", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 88, 13, 0, 0, "SP_JAN_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 101, 6, 0, 0, "SP_ITEM_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 107, 50, 0, 0, "SP_ITEM_STANDRAD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 157, 6, 0, 0, "SP_SALE_PLAN_NO", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 163, 40, 0, 0, "SP_SALE_PLAN_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 203, 1, 0, 0, "SP_ROUTE_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 204, 9, 1, 2, "SP_ORIGNL_PRICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 213, 7, 1, 0, "SP_SELL_PRICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 220, 2, 0, 0, "SP_HANDBILL_FLG", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 222, 3, 1, 0, "SP_STORE_COUNT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 225, 8, 0, 0, "SP_SALE_START", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 233, 8, 0, 0, "SP_SALE_END", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 241, 8, 0, 0, "SP_DELV_START_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 249, 8, 0, 0, "SP_DELV_END_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 257, 6, 1, 2, "SP_UNIT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 263, 24, 0, 0, "SP_FILLER", Newmeisairow)
                Newmeisairow("SP_RECV_DATE") = insertDate
                Newmeisairow("SP_ADD_DATE") = insertDate
                DataDs.Tables(0).Rows.Add(Newmeisairow)
                log.DEBUG(i & "レコードOK")
            Next i
            log.DEBUG("トランザクションを開始します")
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")
            Dim errFlg As Boolean = False
            rows = DataDs.Tables(0).Select("")
            For rowIdx As Integer = 0 To rows.Length - 1
                ' Each row is a separate insert. A duplicate or a failure is counted and reported,
                ' and the loop goes on.
                ret = engine.executeDataRow(rows(rowIdx))
                If ret = 0 Then
                    log.DEBUG(rowIdx.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    errFlg = True
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next
            log.DEBUG("コミット処理開始")
            ' Commits the rows that were stored, even when others were rejected.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")
            If InputErrFlg = True Then
                If insertDenCount > 0 Then
                    InsertResult = 1
                Else
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst(0)
            Else
                InsertResult = 0
            End If
            Return CInt(insertDenCount)
        Catch ex As Exception
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch exceptEx As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(exceptEx.Message)
            End Try
            Throw ex
        Finally
            Try
                engine.engineStop()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Imports a sale plan summary file into SALE_PLAN_SUMMARY through CKDATA2, with the same flow
    ''' as forCKinputSalePlan and its own column layout. The last field ends at 252 plus 35, which
    ''' matches the record length of 287. Returns the number of rows stored, or -1 for a file with
    ''' no records.
    ''' </summary>
    Function forCKinputSalePlanSummay(ByVal strFile As String) As Integer
        Try
            Dim FieldAry() As String

            Dim DataDs As DataSet
            Dim Denpyou As Boolean
            Dim Meisai As Boolean
            Dim rows() As DataRow
            Dim i As Long
            Dim ret As Integer
            Dim Newmeisairow As System.Data.DataRow

            InRecordCount = 0
            Denpyou = False
            Meisai = False
            InRecordCount = cmf.FixedFile2StringAry(strFile, 287, "LF", FieldAry, ErrAryLst)
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                ' A file with no records returns -1, as in the other sale plan handlers.
                Return -1
            End If
            engine = DBECTL.getEngine("CKDATA2")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    log.DEBUG("--- CKDATA2エンジンを起動しました")
                End If

            Else
                log.DEBUG("--- CKDATA2エンジンは既に起動しています")
            End If
            DataDs = New DataSet
            If Not engine.getNullDataset(DataDs, "SALE_PLAN_SUMMARY", "SS_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If
            log.DEBUG("--- レコードごとにDSへ格納")
            For i = 0 To FieldAry.Length - 1
                ' Blank records are skipped.
                If FieldAry(i).Trim = String.Empty Then
                    Continue For
                End If
                Newmeisairow = DataDs.Tables(0).NewRow()
                Newmeisairow("SS_CHAIN_CD") = strChainCode
                ' SS_USER_CD and SS_SELLER_CD read the same 13 bytes at offset 8.
                cmf.setFixed2DrColumn(FieldAry(i), 8, 13, 0, 0, "SS_USER_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 0, 8, 0, 0, "SS_DATA_MAKE_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 8, 13, 0, 0, "SS_SELLER_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 21, 60, 0, 0, "SS_SELLER_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 81, 4, 0, 0, "SS_BIND_NO", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 85, 3, 0, 0, "SS_SALE_POST", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 88, 13, 0, 0, "SS_JAN_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 101, 6, 0, 0, "SS_ITEM_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 107, 50, 0, 0, "SS_ITEM_STANDRAD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 157, 6, 0, 0, "SS_SALE_PLAN_NO", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 163, 40, 0, 0, "SS_SALE_PLAN_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 203, 1, 0, 0, "SS_ROUTE_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 204, 8, 0, 0, "SS_DELV_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 212, 6, 1, 2, "SS_UNIT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 218, 5, 1, 1, "SS_UNIT_QUANT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 223, 10, 1, 2, "SS_QUANT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 233, 9, 1, 2, "SS_ORIGNL_PRICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 242, 9, 1, 2, "SS_AMOUNT_ORIGNL_PRICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 251, 1, 0, 0, "SS_DELV_SERVICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 252, 35, 0, 0, "SS_FILLER", Newmeisairow)

                Newmeisairow("SS_RECV_DATE") = insertDate
                Newmeisairow("SS_ADD_DATE") = insertDate

                DataDs.Tables(0).Rows.Add(Newmeisairow)
                log.DEBUG(i & "レコードOK")
            Next i
            log.DEBUG("トランザクションを開始します")
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")
            Dim errFlg As Boolean = False
            rows = DataDs.Tables(0).Select("")
            For rowIdx As Integer = 0 To rows.Length - 1
                ' Each row is a separate insert; duplicates and failures are counted and the loop
                ' goes on.
                ret = engine.executeDataRow(rows(rowIdx))
                If ret = 0 Then
                    log.DEBUG(rowIdx.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    errFlg = True
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next
            log.DEBUG("コミット処理開始")
            ' Commits the rows that were stored, even when others were rejected.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")
            If InputErrFlg = True Then
                If insertDenCount > 0 Then
                    InsertResult = 1
                Else
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst(0)
            Else
                InsertResult = 0
            End If
            Return CInt(insertDenCount)
        Catch ex As Exception
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch exceptEx As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(exceptEx.Message)
            End Try
            Throw ex
        Finally
            Try
                engine.engineStop()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Imports a per-store sale plan file into SALE_PLAN_STORE through CKDATA2, with the same flow
    ''' as forCKinputSalePlan and 319-byte records. The last field ends at 297 plus 22, which is
    ''' 319. Returns the number of rows stored, or -1 for a file with no records.
    ''' </summary>
    Function forCKinputSalePlanStore(ByVal strFile As String) As Integer
        Try
            Dim FieldAry() As String

            Dim DataDs As DataSet
            Dim Denpyou As Boolean
            Dim Meisai As Boolean
            Dim rows() As DataRow
            Dim i As Long
            Dim ret As Integer
            Dim Newmeisairow As System.Data.DataRow
            InRecordCount = 0
            Denpyou = False
            Meisai = False
            InRecordCount = cmf.FixedFile2StringAry(strFile, 319, "LF", FieldAry, ErrAryLst)
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                ' A file with no records returns -1.
                Return -1
            End If
            engine = DBECTL.getEngine("CKDATA2")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    log.DEBUG("--- CKDATA2エンジンを起動しました")
                End If

            Else
                log.DEBUG("--- CKDATA2エンジンは既に起動しています")
            End If
            DataDs = New DataSet
            If Not engine.getNullDataset(DataDs, "SALE_PLAN_STORE", "ST_CHAIN_CD") Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If
            log.DEBUG("--- レコードごとにDSへ格納")
            For i = 0 To FieldAry.Length - 1
                ' Blank records are skipped.
                If FieldAry(i).Trim = String.Empty Then
                    Continue For
                End If
                Newmeisairow = DataDs.Tables(0).NewRow()
                Newmeisairow("ST_CHAIN_CD") = strChainCode
                ' ST_USER_CD and ST_SELLER_CD read the same 13 bytes at offset 8.
                cmf.setFixed2DrColumn(FieldAry(i), 8, 13, 0, 0, "ST_USER_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 0, 8, 0, 0, "ST_DATA_MAKE_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 8, 13, 0, 0, "ST_SELLER_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 21, 60, 0, 0, "ST_SELLER_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 81, 4, 0, 0, "ST_BIND_NO", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 85, 3, 0, 0, "ST_SALE_POST", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 88, 13, 0, 0, "ST_JAN_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 101, 6, 0, 0, "ST_ITEM_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 107, 50, 0, 0, "ST_ITEM_STANDRAD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 157, 6, 0, 0, "ST_SALE_PLAN_NO", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 163, 40, 0, 0, "ST_SALE_PLAN_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 203, 1, 0, 0, "ST_ROUTE_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 204, 8, 0, 0, "ST_DELV_DATE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 212, 6, 1, 2, "ST_UNIT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 218, 5, 1, 1, "ST_UNIT_QUANT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 223, 10, 1, 2, "ST_QUANT", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 233, 9, 1, 2, "ST_ORIGNL_PRICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 242, 9, 1, 2, "ST_AMOUNT_ORIGNL_PRICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 251, 1, 0, 0, "ST_DELV_SERVICE", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 252, 3, 0, 0, "ST_SEIKYO_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 255, 20, 0, 0, "ST_SEIKYO_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 275, 4, 0, 0, "ST_JIGYO_CD", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 279, 18, 0, 0, "ST_JIGYO_NAME", Newmeisairow)
                cmf.setFixed2DrColumn(FieldAry(i), 297, 22, 0, 0, "ST_FILLER", Newmeisairow)
                Newmeisairow("ST_RECV_DATE") = insertDate
                Newmeisairow("ST_ADD_DATE") = insertDate
                DataDs.Tables(0).Rows.Add(Newmeisairow)
                log.DEBUG(i & "レコードOK")
            Next i
            log.DEBUG("トランザクションを開始します")
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")

            Dim errFlg As Boolean = False

            rows = DataDs.Tables(0).Select("")
            For rowIdx As Integer = 0 To rows.Length - 1
                ' Each row is a separate insert; duplicates and failures are counted and the loop
                ' goes on.
                ret = engine.executeDataRow(rows(rowIdx))
                If ret = 0 Then
                    log.DEBUG(rowIdx.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    errFlg = True
                    ErrAryLst.Add((rowIdx + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If

            Next
            log.DEBUG("コミット処理開始")
            ' Commits the rows that were stored, even when others were rejected.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")
            If InputErrFlg = True Then
                If insertDenCount > 0 Then
                    InsertResult = 1
                Else
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst(0)
            Else
                InsertResult = 0
            End If

            Return CInt(insertDenCount)
        Catch ex As Exception
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch exceptEx As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(exceptEx.Message)
            End Try
            Throw ex
        Finally
            Try
                engine.engineStop()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Writes the shipment results back to ORDER_LIST and ORDER_DETAILS.
    ''' The transaction is left open for the caller to commit.
    ''' </summary>
    ''' <param name="strFile"></param>
    Function forCKinputShipment(ByVal strFile As String) As Integer

        ' Reads the shipment records into an in-memory table first. Only after the whole file
        ' parses does it fetch CKDATA1 and open a transaction, so a layout error returns -1 with
        ' no database work. Each slip is looked up in ORDER_LIST to find its index, and that index
        ' then keys the updates of the slip's detail lines.
        Try
            Dim FieldAry() As String

            Dim Strdrow As Boolean
            Dim Pdrow As Boolean
            Dim Idrow As Boolean
            Dim Eitfrow As Boolean
            Dim Identifier As String
            Dim filebyte As Double

            Dim MeisaiDs As DataSet
            Dim MeisaiTable As DataTable

            Dim Newrow As System.Data.DataRow
            Dim Pdnewrow As System.Data.DataRow
            Dim idtfnewrow As System.Data.DataRow

            Dim rows() As DataRow
            Dim idx As Long

            Dim whereParamHash As WeldeVio.IT2EXHashTable
            Dim whereMeisaiParamHash As WeldeVio.IT2EXHashTable

            Dim updateParamHash As WeldeVio.IT2EXHashTable
            Dim updateMeisaiParamHash As WeldeVio.IT2EXHashTable

            Dim ds As DataSet
            Dim strSQL As String
            Dim dbctl As TelteVik.clsdbctl

            Dim sqledit As ZenmeRa.clsSQLEdit
            Dim selectdr As DataRow

            Dim denno As String


            Strdrow = False
            Pdrow = False
            Idrow = False
            Eitfrow = False

            ds = New DataSet
            ' MeisaiTable is a plain DataTable whose columns, added by name only, are of type
            ' String. It only carries values into the update statements and is never written to
            ' the database itself.
            MeisaiTable = New DataTable
            MeisaiTable.Columns.Add("CKOL_CHAIN_CD")
            MeisaiTable.Columns.Add("CKOL_USER_CD")
            MeisaiTable.Columns.Add("CKOL_ORDER_NO")
            MeisaiTable.Columns.Add("CKOL_DELV_DATE")
            MeisaiTable.Columns.Add("CKOL_BUYER_CD")
            MeisaiTable.Columns.Add("CKOL_BUYER_JIGYO_CD")
            MeisaiTable.Columns.Add("CKOL_DELV_JIGYO_CD")
            MeisaiTable.Columns.Add("CKOL_SELLER_CD")
            MeisaiTable.Columns.Add("CKOL_SHIP_PACKING_QUANT")
            MeisaiTable.Columns.Add("CKOL_SHIP_PACKING_NO")
            MeisaiTable.Columns.Add("CKOL_SHIPFIX_DATE")
            MeisaiTable.Columns.Add("CKOL_SHIPSEND_DATE")
            MeisaiTable.Columns.Add("CKOD_ORDER_LINE_NO")
            MeisaiTable.Columns.Add("CKOD_SHIP_QUANT")
            MeisaiTable.Columns.Add("CKOD_SHIP_UNIT_QUANT")
            MeisaiTable.Columns.Add("CKOD_STOCKOUT_CD")
            MeisaiTable.Columns.Add("CKOD_ITEM_MAKE_DATE")
            MeisaiTable.Columns.Add("CKOD_ITEM_EXP_DATE")

            InRecordCount = 0

            ' Shipment records are 128 bytes long.
            InRecordCount = cmf.FixedFile2StringAry(strFile, 128, "", FieldAry, ErrAryLst)
            If InRecordCount <= 0 Then
                ErrMsg = ErrAryLst(0)
                ' Returns 0 here, and InputFileForCKFile turns the zero InRecordCount into -1.
                Return 0
            End If


            ' File size in bytes, stored with each updated header as CKOL_EXTRA_NUM3.
            filebyte = (New FileInfo(strFile).Length)


            For idx = 0 To FieldAry.Length - 1
                ' Records that are empty or contain only spaces are skipped.
                If FieldAry(idx).Trim = "" Then
                    Continue For
                End If

                Identifier = cmf.MidB(FieldAry(idx), 1, 1)

                If Identifier.ToUpper = "B" Then
                    Strdrow = True
                    ' CKOL_USER_CD and CKOL_SELLER_CD share offset 42. The header row is never
                    ' added to the table; it is only copied into the rows that follow.
                    Newrow = MeisaiTable.NewRow()
                    Newrow("CKOL_CHAIN_CD") = strChainCode
                    cmf.setFixed2DrColumn(FieldAry(idx), 42, 13, 0, 0, "CKOL_USER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 21, 8, 0, 0, "CKOL_DELV_DATE", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 29, 13, 0, 0, "CKOL_BUYER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 42, 13, 0, 0, "CKOL_SELLER_CD", Newrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 55, 4, 0, 0, "CKOL_DELV_JIGYO_CD", Newrow)
                    log.DEBUG(idx & "レコード（へっだ）OK")

                ElseIf Identifier.ToUpper = "C" Then
                    Pdrow = True
                    Pdnewrow = MeisaiTable.NewRow()
                    ' The C row copies the header and adds CKOL_BUYER_JIGYO_CD, the packing
                    ' quantity and the packing number; like the header, it is only a template. A C
                    ' before any B throws when reading Newrow.ItemArray, and that exception
                    ' reaches the caller.
                    Pdnewrow.ItemArray = Newrow.ItemArray

                    cmf.setFixed2DrColumn(FieldAry(idx), 31, 4, 0, 0, "CKOL_BUYER_JIGYO_CD", Pdnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 3, 4, 1, 0, "CKOL_SHIP_PACKING_QUANT", Pdnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 7, 20, 0, 0, "CKOL_SHIP_PACKING_NO", Pdnewrow)
                    log.DEBUG(idx & "レコード（梱包）OK")

                ElseIf Identifier.ToUpper = "D" Then
                    Idrow = True
                    idtfnewrow = MeisaiTable.NewRow()
                    ' D rows inherit the header and packing columns from the latest C and add the
                    ' order number and line used to find the detail. CKOD_SHIP_UNIT_QUANT is not
                    ' set for them.
                    idtfnewrow.ItemArray = Pdnewrow.ItemArray

                    cmf.setFixed2DrColumn(FieldAry(idx), 96, 6, 0, 0, "CKOL_ORDER_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 102, 2, 0, 0, "CKOD_ORDER_LINE_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 54, 6, 1, 0, "CKOD_SHIP_QUANT", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 94, 2, 0, 0, "CKOD_STOCKOUT_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 78, 8, 0, 0, "CKOD_ITEM_MAKE_DATE", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 86, 8, 0, 0, "CKOD_ITEM_EXP_DATE", idtfnewrow)

                    MeisaiTable.Rows.Add(idtfnewrow)
                    log.DEBUG(idx & "レコード（梱包明細）OK")

                ElseIf Identifier.ToUpper = "E" Then
                    Idrow = True
                    idtfnewrow = MeisaiTable.NewRow()
                    ' E rows copy the header only, so their packing quantity and number are not
                    ' set, and they read their own CKOL_BUYER_JIGYO_CD. They set
                    ' CKOD_SHIP_UNIT_QUANT instead of CKOD_SHIP_QUANT.
                    idtfnewrow.ItemArray = Newrow.ItemArray

                    cmf.setFixed2DrColumn(FieldAry(idx), 111, 4, 0, 0, "CKOL_BUYER_JIGYO_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 93, 6, 0, 0, "CKOL_ORDER_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 99, 2, 0, 0, "CKOD_ORDER_LINE_NO", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 55, 4, 1, 0, "CKOD_SHIP_UNIT_QUANT", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 101, 2, 0, 0, "CKOD_STOCKOUT_CD", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 75, 8, 0, 0, "CKOD_ITEM_MAKE_DATE", idtfnewrow)
                    cmf.setFixed2DrColumn(FieldAry(idx), 83, 8, 0, 0, "CKOD_ITEM_EXP_DATE", idtfnewrow)

                    log.DEBUG(idx & "レコード（ITF）OK")

                    MeisaiTable.Rows.Add(idtfnewrow)

                Else
                    ' An empty identifier is skipped. Any other unknown identifier returns -1
                    ' before the engine is fetched.
                    If Identifier = String.Empty Then
                        Continue For
                    Else
                        ErrAryLst.Add(idx & "レコードに無効なの識別子が存在します。識別子=[" & Identifier & "]")
                        Return -1
                    End If
                End If

            Next idx

            Identifier = ""

            engine = DBECTL.getEngine("CKDATA1")
            If Not engine.engineStatus() Then
                If Not engine.engineStart(True) Then
                    Throw New Exception(engine.ERR_MSG)
                Else
                    ' Set only when the start happens here, which tells InputFileForCKFile whether
                    ' to stop the engine after it commits.
                    ShipEngineStarted = True
                    log.DEBUG("--- CKDATA1エンジンを起動しました")
                End If
            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If

            log.DEBUG("トランザクションを開始します")
            ' This transaction is still open when the method returns. InputFileForCKFile commits
            ' it, or rolls it back if this method throws.
            If Not engine.engineTransStart() Then Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            log.DEBUG("トランザクションを開始しました")
            sqledit = New ZenmeRa.clsSQLEdit

            ' Sorting on the header columns and then the line number places rows of one slip next
            ' to each other. The ORDER_LIST lookup and update below then run only when the slip
            ' key changes between adjacent rows.
            rows = MeisaiTable.Select("", "CKOL_CHAIN_CD,CKOL_USER_CD,CKOL_DELV_DATE,CKOL_BUYER_CD,CKOL_BUYER_JIGYO_CD,CKOL_DELV_JIGYO_CD,CKOL_SELLER_CD,CKOL_ORDER_NO,CKOD_ORDER_LINE_NO")
            ' Gives access to the reader on the same engine that holds the transaction.
            dbctl = engine.getDBctl

            For rowIdx As Integer = 0 To rows.Length - 1
                ' The slip key joins the order number, the delivery date and CKOL_BUYER_JIGYO_CD.
                ' With values A1, D1 and J1 the key is A1D1J1, and a following row with the same
                ' three values skips the lookup and reuses Identifier.
                If Not (denno = (rows(rowIdx)("CKOL_ORDER_NO") & rows(rowIdx)("CKOL_DELV_DATE") & rows(rowIdx)("CKOL_BUYER_JIGYO_CD"))) Then
                    denno = rows(rowIdx)("CKOL_ORDER_NO") & rows(rowIdx)("CKOL_DELV_DATE") & rows(rowIdx)("CKOL_BUYER_JIGYO_CD")
                    whereParamHash = New WeldeVio.IT2EXHashTable
                    updateMeisaiParamHash = New WeldeVio.IT2EXHashTable
                    ' The where hash holds the chain code and the seven header values taken from
                    ' the file, and it serves both the select and the header update.
                    whereParamHash.Add("CKOL_CHAIN_CD", rows(rowIdx)("CKOL_CHAIN_CD"))
                    whereParamHash.Add("CKOL_USER_CD", rows(rowIdx)("CKOL_USER_CD"))
                    whereParamHash.Add("CKOL_ORDER_NO", rows(rowIdx)("CKOL_ORDER_NO"))
                    whereParamHash.Add("CKOL_DELV_DATE", rows(rowIdx)("CKOL_DELV_DATE"))
                    whereParamHash.Add("CKOL_BUYER_CD", rows(rowIdx)("CKOL_BUYER_CD"))
                    whereParamHash.Add("CKOL_BUYER_JIGYO_CD", rows(rowIdx)("CKOL_BUYER_JIGYO_CD"))
                    whereParamHash.Add("CKOL_DELV_JIGYO_CD", rows(rowIdx)("CKOL_DELV_JIGYO_CD"))
                    whereParamHash.Add("CKOL_SELLER_CD", rows(rowIdx)("CKOL_SELLER_CD"))

                    ' selectdr is prepared from the ORDER_LIST_INDEX definition, and makeSQLSelect
                    ' combines it with the where hash into the query text.
                    engine.makeDataRowSelect(selectdr, "ORDER_LIST_INDEX")
                    strSQL = sqledit.makeSQLSelect(selectdr, whereParamHash, updateParamHash, "")

                    dbctl.OpenReader(dbctl.p_oleRdr, strSQL)
                    ' Only the first returned row is used, and its first column is read as a
                    ' string. The reader is closed on both branches before the next statement
                    ' runs.
                    If dbctl.p_oleRdr.Read() Then
                        Identifier = dbctl.p_oleRdr.GetString(0)
                        dbctl.p_oleRdr.Close()

                        ' The header update takes the packing quantity and number from the first
                        ' row of the slip in sorted order. If that row came from an E record,
                        ' these two values were never set.
                        updateMeisaiParamHash.Add("CKOL_SHIP_PACKING_QUANT", rows(rowIdx)("CKOL_SHIP_PACKING_QUANT"))
                        updateMeisaiParamHash.Add("CKOL_SHIP_PACKING_NO", rows(rowIdx)("CKOL_SHIP_PACKING_NO"))
                        updateMeisaiParamHash.Add("CKOL_SHIPFIX_DATE", insertDate)
                        updateMeisaiParamHash.Add("CKOL_SHIPSEND_DATE", insertDate)
                        updateMeisaiParamHash.Add("CKOL_EXTRA_NUM3", filebyte)

                        ' The same where hash limits the header update to the row the lookup just
                        ' found.
                        engine.makeDataRowUpdate(selectdr, "ORDER_LIST_UPDATE_FOR_DS")
                        strSQL = sqledit.makeSQLUpdate(selectdr, updateMeisaiParamHash, whereParamHash, updateParamHash, "")
                        ' A failed update throws, so the caller rolls the transaction back.
                        If engine.executeSQL(strSQL) <> 0 Then
                            Throw New Exception("更新失敗" & vbCrLf & strSQL & vbCrLf & engine.ERR_MSG)
                        End If
                    Else
                        ' With no matching header, the details of this slip are skipped without
                        ' any message or count.
                        Identifier = ""
                        dbctl.p_oleRdr.Close()
                    End If
                End If

                ' Identifier was cleared before this loop and now holds the ORDER_LIST index found
                ' by the lookup. Details are skipped when the lookup for their slip found no header.
                If Identifier = String.Empty Then
                    Continue For
                End If

                ' Each detail is matched by its header's index and its order line number.
                whereMeisaiParamHash = New WeldeVio.IT2EXHashTable
                whereMeisaiParamHash.Add("CKOD_INDEX", Identifier)
                whereMeisaiParamHash.Add("CKOD_ORDER_LINE_NO", rows(rowIdx)("CKOD_ORDER_LINE_NO"))

                updateMeisaiParamHash = New WeldeVio.IT2EXHashTable
                ' Values are passed exactly as they are in the table. A D row supplies
                ' CKOD_SHIP_QUANT and an E row supplies CKOD_SHIP_UNIT_QUANT, so one of the two
                ' carries no value on each row.
                updateMeisaiParamHash.Add("CKOD_SHIP_QUANT", rows(rowIdx)("CKOD_SHIP_QUANT"))
                updateMeisaiParamHash.Add("CKOD_SHIP_UNIT_QUANT", rows(rowIdx)("CKOD_SHIP_UNIT_QUANT"))
                updateMeisaiParamHash.Add("CKOD_STOCKOUT_CD", rows(rowIdx)("CKOD_STOCKOUT_CD"))
                updateMeisaiParamHash.Add("CKOD_ITEM_MAKE_DATE", rows(rowIdx)("CKOD_ITEM_MAKE_DATE"))
                updateMeisaiParamHash.Add("CKOD_ITEM_EXP_DATE", rows(rowIdx)("CKOD_ITEM_EXP_DATE"))

                engine.makeDataRowUpdate(selectdr, "ORDER_DETAILS_UPDATE_FOR_DS")
                strSQL = sqledit.makeSQLUpdate(selectdr, updateMeisaiParamHash, whereMeisaiParamHash, updateParamHash, "")
                ' As with the header update, a non-zero result throws, so a single failed detail
                ' makes the caller roll back all of this file's updates.
                If engine.executeSQL(strSQL) <> 0 Then
                    Throw New Exception("更新失敗" & vbCrLf & strSQL & vbCrLf & engine.ERR_MSG)
                End If
            Next
            ' 0 tells the caller to commit. The caller also checks InRecordCount, which still
            ' holds the reader's count for this file.
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Builds a unique index number from the current time.
    ''' </summary>
    Private Function getIndexNo() As String
        ' Returns the current time as a 15-character yyMMddHHmmssfff string. When that equals the
        ' value last handed out, it waits and retries, so successive headers on one instance get
        ' distinct, increasing indexes.
        Dim Nowdate As String
        Try
            Dim i1 As Integer = 0

            ' Each repeat sleeps 100 milliseconds, which moves the millisecond part, so a retry
            ' normally differs. After 11 equal readings, about 1.1 seconds of sleeping, the loop
            ' ends and the repeated value is returned.
            Do
                Nowdate = Format(Now, "yyMMddHHmmssfff")
                ' The comparison is only with the last value of this instance; another instance
                ' keeps its own BeforeIndexNo.
                If BeforeIndexNo = Nowdate Then
                    System.Threading.Thread.Sleep(100)
                Else
                    BeforeIndexNo = Nowdate
                    Exit Do
                End If

                i1 += 1
                If i1 > 10 Then
                    Exit Do
                End If
            Loop
            Return Nowdate
        Catch ex As Exception
            ' Any exception yields this fixed value of the same length instead of a time.
            Return "000000000000000"
        End Try
    End Function

End Class

' Imports fixed-width text files into database tables, choosing the import by the first three
' letters of the file name. Each import reads the file into an array of records and builds
' DataRows by cutting fields at fixed offsets. It then opens a transaction on a named engine taken
' from the shared controller, writes the rows, and adds successes, duplicates and failures to
' public counters. The order, inspection, receiving and shipment files use a leading record-type
' letter to nest detail rows under headers, while the three sale-plan files hold one row per line.
' The shipment import updates existing order rows instead of inserting, and leaves its transaction
' for the dispatcher to commit. Only InputFileForCKFile resets the counters, since every import
' method adds to them.
Imports ZenmeRa
Imports WeldeVio
Imports IT2logger
Imports IT2History
Imports System.Text
Imports System.IO


Public Class clsFixedFileInput

    ''' <summary>
    ''' First message of the error list after a failed or partly failed import; the dispatcher
    ''' clears it before each file.
    ''' </summary>
    Public ErrMsg As String
    ''' <summary>
    ''' Set once when the object is built and written into every receive, add and ship date column,
    ''' so all files imported through one instance carry the same timestamp.
    ''' </summary>
    Public insertDate As DateTime
    ''' <summary>
    ''' Headers written in the current file, or rows written for the single-table imports; also the
    ''' value the import methods return.
    ''' </summary>
    Public insertDenCount As Long
    ''' <summary>
    ''' Detail rows written; in the single-table imports it rises in step with insertDenCount.
    ''' </summary>
    Public InsertMeiCount As Long
    ''' <summary>
    ''' Headers or rows whose insert came back as a duplicate or a failure.
    ''' </summary>
    Public InsertErrCount As Long
    ''' <summary>
    ''' Detail rows belonging to the headers counted in InsertErrCount.
    ''' </summary>
    Public InsertErrMeiCount As Long
    Public ErrParentDs As DataSet
    Public ErrChildDs As DataSet
    ''' <summary>
    ''' 0 when every row went in, 1 when some went in but at least one did not, 9 when errors
    ''' occurred and nothing went in.
    ''' </summary>
    Public InsertResult As Integer
    ''' <summary>
    ''' Raised by any duplicate or failed insert; it decides whether InsertResult and ErrMsg are set
    ''' from the error list.
    ''' </summary>
    Public InputErrFlg As Boolean = False

    ''' <summary>
    ''' Shared source of named engines; each import asks it for CKDATA1 or CKDATA2.
    ''' </summary>
    Private DBECTL As clsDBEngineCtl
    ''' <summary>
    ''' Written into the chain code column of every row built here.
    ''' </summary>
    Private strChainCode As String
    Private strUserCode As String
    Private strXmlDir As String
    Private HistoryObj As clsRegistHistory
    Private cmf As clsCommonFunc
    ''' <summary>
    ''' Collects error messages; it is handed to FixedFile2StringAry when a file is read and
    ''' appended to by the parsing and writing steps. Its first entry becomes ErrMsg.
    ''' </summary>
    Private ErrAryLst As ArrayList
    ''' <summary>
    ''' Engine of the most recent import. It stays in this public field after the import returns
    ''' because the shipment branch of the dispatcher commits and stops it afterwards.
    ''' </summary>
    Public engine As clsBaseEngine
    Private log As clsLogger

    ''' <summary>
    ''' Record count returned by the last file read; the dispatcher checks it to tell an empty
    ''' shipment file from a parsed one.
    ''' </summary>
    Public InRecordCount As Long
    ''' <summary>
    ''' Last value handed out by getIndexNo, compared against so that two headers in a row do not
    ''' get the same index.
    ''' </summary>
    Private BeforeIndexNo As String
    ''' <summary>
    ''' True when forCKinputShipment started the engine itself. Only then is it stopped after the
    ''' shipment import, as the connection is shared with the engines of the same DB_KEY.
    ''' </summary>
    Private ShipEngineStarted As Boolean

    ''' <summary>
    ''' Keeps the controller and history object passed ByRef, creates its own helper and logger, and
    ''' fixes insertDate for the object's lifetime.
    ''' </summary>
    Public Sub New(ByRef paraDBECTL As clsDBEngineCtl, _
                    ByVal paraChainCode As String, _
                    ByVal paraUserCode As String, _
                    ByVal paraXmlDir As String, _
                    ByRef paraHistoryObj As clsRegistHistory)

        DBECTL = paraDBECTL
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = paraHistoryObj
        cmf = New clsCommonFunc
        log = New clsLogger
        insertDate = Now
    End Sub

    ''' <summary>
    ''' Dispatches on the first three letters of the file name, without regard to case. A name
    ''' shorter than three characters makes Substring throw. Returns what the import method returns,
    ''' except for CKS, which returns 0 or -1.
    ''' </summary>
    Public Function InputFileForCKFile(ByVal strFile As String) As Integer
        ' The outer handler only rethrows, so any exception from the imports, including the
        ' unknown-prefix one below, reaches the caller.
        Try
            '先頭３文字を取得
            Dim pre As String = IO.Path.GetFileName(strFile).Substring(0, 3).ToUpper

            ' Counters and result flags are cleared before dispatch because the import methods add
            ' to them rather than set them.
            insertDenCount = 0
            InsertMeiCount = 0
            InsertErrCount = 0
            InsertErrMeiCount = 0
            InsertResult = 0
            InputErrFlg = False
            ErrMsg = ""


            ' Example: a file named cko_0501.dat yields "CKO" and goes to the order import, while
            ' xyz_0501.dat falls to Case Else.
            Select Case pre
                Case "CKO"      '発注
                    Return Me.forCKinputOrder(strFile)

                Case "CKI"      '検品
                    Return Me.forCKinputInspection(strFile)

                Case "CKR"      '入荷
                    Return Me.forCKinputReceiving(strFile)

                Case "CKL"      '売上計画
                    Return Me.forCKinputSalePlan(strFile)

                Case "CKM"      '売上計画集計
                    Return Me.forCKinputSalePlanSummay(strFile)

                Case "CKT"      '売上計画店毎
                    Return Me.forCKinputSalePlanStore(strFile)

                Case "CKS"      '納品
                    ' A failed or empty shipment file returns -1. None of the insert counters are
                    ' changed for a shipment file.
                    Dim shipRet As Integer
                    ' Cleared before each shipment call so a value left true by an earlier file
                    ' cannot make this call stop an engine it did not start.
                    ShipEngineStarted = False
                    Try
                        shipRet = Me.forCKinputShipment(strFile)
                    Catch ex As Exception
                        ' Rolls back whatever forCKinputShipment wrote before it threw; a rollback
                        ' failure is only logged, so the original exception is still the one
                        ' rethrown.
                        Try
                            engine.engineTransRollBack()
                        Catch rbEx As Exception
                            log.ERR(rbEx.Message)
                        End Try
                        ' The engine is stopped only if this shipment call started it, and errors
                        ' while stopping are swallowed so they cannot replace the original
                        ' exception.
                        Try
                            If ShipEngineStarted Then engine.engineStop()
                        Catch stopEx As Exception
                        End Try
                        ' Throw without an argument rethrows the original exception with its stack
                        ' trace.
                        Throw
                    End Try
                    ' An empty file makes forCKinputShipment return 0, so the record count is what
                    ' turns that case into -1 here. On both -1 paths no engine was fetched,
                    ' because the shipment import reads and parses the file before touching the
                    ' database.
                    If shipRet <> 0 OrElse InRecordCount <= 0 Then
                        ' Copies the first collected error into ErrMsg only when the import left
                        ' it empty, as it does on an unknown record type.
                        If ErrMsg = "" AndAlso ErrAryLst IsNot Nothing AndAlso ErrAryLst.Count > 0 Then ErrMsg = ErrAryLst(0)
                        Return -1
                    End If
                    Try

                        ' forCKinputShipment opens a transaction on the shared engine and never
                        ' commits it, so the commit for CKS files happens here. If that commit
                        ' fails (the engine rolls it back), a message box is shown and the call
                        ' returns -1.
                        If engine.engineTransCommit() = False Then
                            Throw New Exception(engine.ERR_MSG)
                        End If

                    Catch ex As Exception
                        ' The message box is modal, so processing waits for the user before the
                        ' failure is reported to the caller as -1.
                        MsgBox("入荷予定データのUターン処理で失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
                        Return -1
                    Finally
                        Try
                            ' Runs after a successful commit and after the -1 return above alike,
                            ' so an engine started by this call is stopped on both paths.
                            If ShipEngineStarted Then engine.engineStop()
                        Catch stopEx As Exception
                        End Try
                    End Try

                    Return 0

                Case Else
                    ' The message shows up to five characters of the file name, although only
                    ' three were used to choose the import.
                    Throw New Exception("該当ファイルIDが存在しません。FileID=[" & Left(IO.Path.GetFileName(strFile), 5).ToUpper & "]")
            End Select


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Imports an order file of 256-character records: each B record starts an order header and
    ''' each following D record adds a detail line to it. Headers and details are first built in two
    ''' in-memory tables linked by an index from getIndexNo, then written order by order inside one
    ''' transaction, details before their header. Returns the number of headers written, 0 for an
    ''' empty file and -1 for a malformed record sequence.
    ''' </summary>
    Public Function forCKinputOrder(ByVal strFile As String) As Integer

        Dim strAry() As String

        Dim datecode As String
        Dim tmpIndexNo As String
        Dim tmpOrderNO As String
        Dim tmpAddLoginCode As String

        Dim denData As DataSet
        Dim meiData As DataSet

        Dim denFlg As Boolean
        Dim meiFlg As Boolean
        ' denFlg says a header has been seen; meiFlg says the current header has at least one
        ' detail.
        denFlg = False : meiFlg = False

        InRecordCount = 0

        Try
            ' The return value is taken as the number of records; the array then holds one string
            ' per record.
            InRecordCount = cmf.FixedFile2StringAry(strFile, 256, "", strAry, ErrAryLst)

            ' An empty or unreadable file returns 0 with the first collected message, before any
            ' engine is fetched or transaction opened.
            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return 0
            End If

            ' Reuses an engine that is already running and starts it otherwise; either way the
            ' Finally block below stops it when this method ends.
            engine = DBECTL.getEngine("CKDATA1")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                log.DEBUG("--- CKDATA1エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If

            '伝票データ用のデータセット
            denData = New DataSet
            ' Every column name assigned below must exist in the table this call places in
            ' denData, since the DataRow indexer throws on an unknown column.
            If engine.getNullDataset(denData, "ORDER_LIST", "CKOL_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            '明細データ用のデータセット
            meiData = New DataSet
            If engine.getNullDataset(meiData, "ORDER_DETAILS", "CKOD_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")


            ' The parsing loop only builds rows in memory; nothing reaches the database until
            ' every record has been accepted, so a -1 return here leaves the tables untouched.
            For i As Long = 0 To strAry.Length - 1
                ' The record type is the single character at position 1 of the record.
                datecode = cmf.MidB(strAry(i), 1, 1)

                '伝票の処理
                If datecode.ToUpper = "B" Then

                    ' A second B with no D since the previous B means an order without lines. The
                    ' check runs only when the next B arrives, so a header that is the last record
                    ' of the file passes it.
                    If denFlg = True And meiFlg = False Then
                        'ヘッダーしかない時
                        ErrAryLst.Add(i & "レコードはヘッダーレコードが連続しています。")
                        Return -1
                    End If

                    ' meiFlg is cleared so the next B can tell whether this header received any
                    ' detail.
                    denFlg = True
                    meiFlg = False

                    ' Every detail of this order is stamped with this index, which is how the
                    ' writing phase finds them again.
                    tmpIndexNo = getIndexNo()

                    Dim dr1 As DataRow
                    dr1 = denData.Tables(0).NewRow
                    dr1("CKOL_CHAIN_CD") = strChainCode
                    ' The user code is read from the same 13 characters, starting at 167, as
                    ' CKOL_SELLER_CD further down, and is then copied into every detail line of
                    ' this order.
                    cmf.setFixed2DrColumn(strAry(i), 167, 13, 0, 0, "CKOL_USER_CD", dr1)
                    tmpAddLoginCode = dr1("CKOL_USER_CD")
                    dr1("CKOL_INDEX") = tmpIndexNo

                    ' Fields lie back to back: start 3 plus length 10 gives the next start 13, 13
                    ' plus 6 gives 19, and so on up to 223 plus 13, which ends within the
                    ' 256-character record.
                    cmf.setFixed2DrColumn(strAry(i), 3, 10, 0, 0, "CKOL_DATA_MESSAGE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 13, 6, 0, 0, "CKOL_ORDER_NO", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 19, 8, 0, 0, "CKOL_MAKE_DATE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 27, 8, 0, 0, "CKOL_ORDER_DATE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 35, 8, 0, 0, "CKOL_STORE_DELV_DATE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 43, 4, 0, 0, "CKOL_DELV_TIME", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 47, 8, 0, 0, "CKOL_DELV_DATE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 55, 8, 0, 0, "CKOL_INVOICE_DATE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 63, 6, 0, 0, "CKOL_SALE_NO", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 69, 1, 0, 0, "CKOL_DELV_FORM_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 70, 2, 0, 0, "CKOL_ORDER_TYPE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 72, 3, 0, 0, "CKOL_DELV_SERVICE_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 75, 1, 0, 0, "CKOL_ROUTE_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 76, 3, 0, 0, "CKOL_DELV_PLACE_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 79, 1, 0, 0, "CKOL_SECTION_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 80, 1, 0, 0, "CKOL_PRODUCT_TYPE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 81, 5, 0, 0, "CKOL_PACKING_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 86, 1, 0, 0, "CKOL_PAYMENT_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 87, 4, 0, 0, "CKOL_SHIP_PLACE_SHORT", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 91, 3, 0, 0, "CKOL_STORE_DIST_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 94, 3, 0, 0, "CKOL_LINE_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 97, 1, 0, 0, "CKOL_SALE_TYPE", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 98, 13, 0, 0, "CKOL_BUYER_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 111, 10, 3, 0, "CKOL_BUYER_NAME", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 121, 4, 0, 0, "CKOL_BUYER_JIGYO_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 125, 20, 3, 0, "CKOL_BUYER_JIGYO_NAME", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 145, 4, 0, 0, "CKOL_DELV_JIGYO_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 149, 18, 3, 0, "CKOL_DELV_JIGYO_NAME", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 167, 13, 0, 0, "CKOL_SELLER_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 180, 20, 3, 0, "CKOL_SELLER_NAME", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 200, 3, 0, 0, "CKOL_BUYER_SEIKYO_CD", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 203, 20, 3, 0, "CKOL_BUYER_SEIKYO_NAME", dr1)
                    cmf.setFixed2DrColumn(strAry(i), 223, 13, 0, 0, "CKOL_SHIP_PLACE", dr1)
                    ' Shipping columns get starting values here; the shipment import later
                    ' overwrites the packing quantity, packing number and ship dates.
                    dr1("CKOL_SHIP_PACKING_MGNO") = ""
                    dr1("CKOL_SHIP_PACKING_QUANT") = 1
                    ' The editable delivery date starts as a copy of the delivery date read from
                    ' the file.
                    dr1("CKOL_DELV_DATE_EDIT") = dr1("CKOL_DELV_DATE")
                    dr1("CKOL_SHIP_PACKING_NO") = ""

                    dr1("CKOL_RECV_DATE") = insertDate
                    dr1("CKOL_ADD_DATE") = insertDate
                    ' Order number kept for the detail rows that follow this header.
                    tmpOrderNO = dr1("CKOL_ORDER_NO")
                    denData.Tables(0).Rows.Add(dr1)

                    log.DEBUG(i & "レコード（へっだ）OK")

                Else

                    '明細の処理
                    '-----------

                    If datecode.ToUpper = "D" Then

                        ' A D before any B has no header to attach to and stops the import with
                        ' -1.
                        If denFlg = False Then
                            ErrAryLst.Add("ヘッダ情報がない明細行が存在します")
                            Return -1
                        End If

                        meiFlg = True

                        Dim dr2 As DataRow
                        dr2 = meiData.Tables(0).NewRow
                        dr2("CKOD_CHAIN_CD") = strChainCode
                        ' User code, index and order number come from the latest header, not from
                        ' the detail record.
                        dr2("CKOD_USER_CD") = tmpAddLoginCode
                        dr2("CKOD_INDEX") = tmpIndexNo
                        dr2("CKOD_ORDER_NO") = tmpOrderNO

                        cmf.setFixed2DrColumn(strAry(i), 3, 13, 0, 0, "CKOD_JAN_CD", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 16, 2, 0, 0, "CKOD_ORDER_LINE_NO", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 18, 10, 0, 0, "CKOD_USER_ITEM_CD", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 28, 6, 0, 0, "CKOD_ITEM_CD", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 34, 5, 3, 0, "CKOD_SIZE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 39, 20, 3, 0, "CKOD_ITEM_NAME", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 59, 7, 3, 0, "CKOD_COLOR", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 66, 3, 1, 0, "CKOD_HAI_MEN", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 69, 2, 1, 0, "CKOD_HAI_DAN", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 71, 6, 1, 0, "CKOD_QUANT", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 77, 6, 1, 0, "CKOD_UNIT_QUANT", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 83, 4, 1, 0, "CKOD_UNIT", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 87, 2, 1, 0, "CKOD_BUNDLE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 89, 10, 1, 0, "CKOD_AMOUNT_ORIGNL_PRICE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 99, 10, 1, 0, "CKOD_AMOUNT_SELL_PRICE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 109, 11, 1, 2, "CKOD_ORIGNL_PRICE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 120, 9, 1, 0, "CKOD_SELL_PRICE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 129, 3, 0, 0, "CKOD_SELL_PLACE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 132, 1, 0, 0, "CKOD_MATEHAN_CD", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 133, 1, 0, 0, "CKOD_FRESH_TYPE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 134, 2, 0, 0, "CKOD_KIND_CD", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 136, 1, 0, 0, "CKOD_TAX_TYPE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 137, 5, 1, 3, "CKOD_TAX_RATE", dr2)
                        cmf.setFixed2DrColumn(strAry(i), 142, 3, 0, 0, "CKOD_LINE_CD", dr2)
                        ' Ship quantities and ship amounts start equal to the ordered ones with
                        ' stock-out code "0"; the shipment import overwrites the quantities,
                        ' stock-out code and item dates.
                        dr2("CKOD_SHIP_QUANT") = dr2("CKOD_QUANT")
                        dr2("CKOD_SHIP_UNIT_QUANT") = dr2("CKOD_UNIT_QUANT")
                        dr2("CKOD_STOCKOUT_CD") = "0"
                        dr2("CKOD_ITEM_MAKE_DATE") = ""
                        dr2("CKOD_ITEM_EXP_DATE") = ""
                        dr2("CKOD_SHIP_AMOUNT_ORIGNL_PRICE") = dr2("CKOD_AMOUNT_ORIGNL_PRICE")
                        dr2("CKOD_SHIP_AMOUNT_SELL_PRICE") = dr2("CKOD_AMOUNT_SELL_PRICE")

                        dr2("CKOD_ADD_DATE") = insertDate

                        meiData.Tables(0).Rows.Add(dr2)
                        log.DEBUG(i & "レコード（明細）OK")

                    Else
                        '無効なレコードタイプがあります
                        ErrAryLst.Add(i & "レコードに無効なの識別子が存在します。識別子=[" & datecode & "]")
                        Return -1
                    End If
                End If

            Next


            log.DEBUG("トランザクションを開始します")
            ' The transaction opens only after the whole file parsed, so a rejected record never
            ' leaves one open.
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            ' Set per order by a failed detail or header insert and cleared at the end of each
            ' order.
            Dim denErrFlg As Boolean
            denErrFlg = False


            ' The index is a fixed-width timestamp, so sorting by it writes headers in the order
            ' they were read.
            Dim dr1Ary As DataRow() = denData.Tables(0).Select("", "CKOL_INDEX")
            For i1 As Integer = 0 To dr1Ary.Length - 1

                Dim cnt1 As Integer
                cnt1 = 0

                ' Details of this header are found by its index and written in line-number order;
                ' the filter is built by concatenating the index, which getIndexNo makes from
                ' digits only.
                Dim dr2Ary As DataRow() = meiData.Tables(0).Select( _
                    "CKOD_INDEX='" & dr1Ary(i1)("CKOL_INDEX") & "'" _
                    , "CKOD_ORDER_LINE_NO")
                For i2 As Integer = 0 To dr2Ary.Length - 1
                    cnt1 = cnt1 + 1
                    ' The three branches below treat 0 as success, 1 as a duplicate and any other
                    ' value as a failure.
                    Dim t1 As Integer = engine.executeDataRow(dr2Ary(i2))
                    If t1 = 0 Then
                        log.DEBUG(i2.ToString & "行目：子:DB格納成功")
                    ElseIf t1 = 1 Then
                        ' A duplicate detail is only noted: it does not mark the order as failed,
                        ' so the header is still written. The number in the message is the line's
                        ' position within this order, counting from 1.
                        ErrAryLst.Add((i2 + 1).ToString & "行目のデータは重複しています")
                    Else
                        ' A failed detail marks the order, so its header is skipped and its new
                        ' details are deleted below.
                        denErrFlg = True
                        ErrAryLst.Add((i2 + 1).ToString & "行目のデータの格納に失敗しました")
                        ErrAryLst.Add(engine.ERR_MSG)
                    End If
                Next

                Dim ret As Integer
                ' When a detail failed, InputErrFlg is raised but the header is neither written
                ' nor counted in InsertErrCount.
                If denErrFlg = True Then
                    '子にエラーがある場合
                    InputErrFlg = True
                Else
                    ret = engine.executeDataRow(dr1Ary(i1))
                    If ret = 0 Then
                        log.DEBUG(i1.ToString & "行目：親:DB格納成功")
                        ' Details are added to the totals as a block only once the header goes in,
                        ' duplicates included: an order with three lines, one of them a duplicate,
                        ' adds 1 to insertDenCount and 3 to InsertMeiCount.
                        insertDenCount += 1
                        InsertMeiCount += cnt1
                    ElseIf ret = 1 Then
                        ' A duplicate header counts the order and all its lines as errors.
                        ErrAryLst.Add((i1 + 1).ToString & "行目のデータは重複しています")
                        InsertErrCount += 1
                        InsertErrMeiCount += cnt1
                        InputErrFlg = True
                        denErrFlg = True
                    Else
                        InsertErrCount += 1
                        InsertErrMeiCount += cnt1
                        InputErrFlg = True
                        denErrFlg = True
                        ErrAryLst.Add((i1 + 1).ToString & "行目のデータの格納に失敗しました")
                        ErrAryLst.Add(engine.ERR_MSG)
                    End If
                End If

                ' For a failed order, the detail rows already inserted in this transaction are
                ' removed by index so they do not remain without their header; errors from the
                ' delete are ignored.
                If denErrFlg = True Then
                    '親にエラーがある場合
                    Dim expstr As String
                    Try
                        expstr = "DELETE FROM ORDER_DETAILS WHERE CKOD_INDEX='" & dr1Ary(i1)("CKOL_INDEX") & "'"
                        engine.executeSQL(expstr)

                    Catch ex As Exception
                    End Try
                End If

                ' Cleared so the next order starts without the error mark.
                denErrFlg = False

            Next

            log.DEBUG("コミット処理開始")
            ' Commits both the written orders and the deletions of failed ones.
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")

            ' Example: three orders with the second a duplicate header give insertDenCount 2 and
            ' InsertResult 1; if all three fail, InsertResult is 9.
            If InputErrFlg = True Then
                '登録でエラーがある場合
                If insertDenCount > 0 Then
                    '伝票は登録したから警告
                    InsertResult = 1
                Else
                    '１件も伝票は登録してないからエラー
                    InsertResult = 9
                End If
                ' ErrMsg shows only the first message; the rest stay in the error list.
                ErrMsg = ErrAryLst.Item(0)
            Else
                InsertResult = 0

            End If

            ' The Long count is converted to the Integer return type.
            Return insertDenCount

        Catch ex As Exception

            ' Rolls back whatever part of the transaction was written; a failure here is logged
            ' and the original exception is rethrown.
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch ex2 As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(ex2.Message)
            End Try

            Throw ex
        Finally
            Try
                ' The engine is stopped on every exit, including the early returns, even when it
                ' was already running before this method fetched it.
                engine.engineStop()
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Imports an inspection file of 128-character records into the single INSPECTION table. A B
    ''' record sets the header values, a C record adds packing values on top of them, and each D or
    ''' E record becomes one stored row that copies those values and adds its own; B and C records
    ''' are not stored themselves. Returns the number of rows written, 0 for an empty file and -1
    ''' for an unknown record type.
    ''' </summary>
    Public Function forCKinputInspection(ByVal strFile As String) As Integer

        Dim strAry() As String

        Dim denData As DataSet

        InRecordCount = 0

        Try
            InRecordCount = cmf.FixedFile2StringAry(strFile, 128, "", strAry, ErrAryLst)

            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return 0
            End If

            engine = DBECTL.getEngine("CKDATA1")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                log.DEBUG("--- CKDATA1エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If


            denData = New DataSet
            If engine.getNullDataset(denData, "INSPECTION", "CKIS_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")


            Dim mainDRold As DataRow
            Dim mainDRnew As DataRow

            Dim dateCD As String

            For i As Long = 0 To strAry.Length - 1

                dateCD = cmf.MidB(strAry(i), 1, 1)

                '伝票の処理
                If dateCD.ToUpper = "B" Then
                    ' The header row is built but never added; it only serves as the template
                    ' copied into later rows.
                    mainDRold = denData.Tables(0).NewRow

                    mainDRold("CKIS_CHAIN_CD") = strChainCode
                    ' User code and seller code are both read from the 13 characters starting at
                    ' 46.
                    cmf.setFixed2DrColumn(strAry(i), 46, 13, 0, 0, "CKIS_USER_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 3, 10, 0, 0, "CKIS_DATA_MESSAGE", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 13, 8, 0, 0, "CKIS_MAKE_DATE", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 21, 8, 0, 0, "CKIS_DELV_DATE", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 29, 13, 0, 0, "CKIS_BUYER_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 42, 4, 0, 0, "CKIS_DELV_JIGYO_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 46, 13, 0, 0, "CKIS_SELLER_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 59, 20, 3, 0, "CKIS_SELLER_NAME", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 79, 13, 0, 0, "CKIS_SHIP_PLACE", mainDRold)

                    mainDRold("CKIS_RECV_DATE") = insertDate
                    mainDRold("CKIS_ADD_DATE") = insertDate
                    log.DEBUG(i & "レコード（へっだ）OK")

                Else
                    '明細の処理
                    '-----------
                    If dateCD.ToUpper = "C" Then

                        ' The packing row starts as a copy of the last header so its header
                        ' columns match; it is also a template and is not added. Assigning
                        ' ItemArray copies the values, so later changes to a template do not alter
                        ' rows already added.
                        mainDRnew = denData.Tables(0).NewRow
                        mainDRnew.ItemArray = mainDRold.ItemArray

                        cmf.setFixed2DrColumn(strAry(i), 3, 20, 0, 0, "CKIS_P_PACKING_NO", mainDRnew)
                        cmf.setFixed2DrColumn(strAry(i), 23, 1, 0, 0, "CKIS_P_ASN_DATA", mainDRnew)
                        cmf.setFixed2DrColumn(strAry(i), 24, 2, 0, 0, "CKIS_P_DELV_RESULT", mainDRnew)
                        cmf.setFixed2DrColumn(strAry(i), 26, 1, 0, 0, "CKIS_P_SALE_TYPE", mainDRnew)

                        log.DEBUG(i & "レコード（梱包）OK")
                    Else
                        If dateCD.ToUpper = "D" Then
                            Dim meiDR As DataRow
                            ' A D row copies the current packing row and so carries both header
                            ' and packing values; a D before any C finds no packing row, and the
                            ' resulting exception is rolled back and rethrown.
                            meiDR = denData.Tables(0).NewRow

                            meiDR.ItemArray = mainDRnew.ItemArray


                            cmf.setFixed2DrColumn(strAry(i), 3, 13, 0, 0, "CKIS_P_JAN_CD", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 16, 6, 0, 0, "CKIS_P_ITEM_CD", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 22, 6, 1, 0, "CKIS_P_UNIT_QUANT", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 28, 6, 1, 0, "CKIS_P_CHECK_UNIT_QUANT", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 34, 6, 0, 0, "CKIS_ORDER_NO", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 40, 2, 0, 0, "CKIS_ORDER_LINE_NO", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 42, 8, 0, 0, "CKIS_SELLER_ORDER_NO", meiDR)
                            ' Data type 0 marks a packing-detail row; E rows below get 1.
                            meiDR("CKIS_DATA_TYPE") = 0

                            denData.Tables(0).Rows.Add(meiDR)
                            log.DEBUG(i & "レコード（梱包明細）OK")
                        Else
                            If dateCD.ToUpper = "E" Then
                                Dim meiDR As DataRow

                                meiDR = denData.Tables(0).NewRow
                                ' An E row copies the header only, so its packing columns keep the
                                ' values NewRow gave them.
                                meiDR.ItemArray = mainDRold.ItemArray

                                cmf.setFixed2DrColumn(strAry(i), 3, 16, 0, 0, "CKIS_I_ITF_CD", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 19, 13, 0, 0, "CKIS_I_JAN_CD", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 32, 6, 0, 0, "CKIS_I_ITEM_CD", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 38, 4, 1, 0, "CKIS_I_UNIT_QUANT", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 42, 4, 1, 0, "CKIS_I_CHECK_UNIT_QUANT", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 46, 6, 0, 0, "CKIS_ORDER_NO", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 52, 2, 0, 0, "CKIS_ORDER_LINE_NO", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 54, 1, 0, 0, "CKIS_I_SALE_TYPE", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 55, 8, 0, 0, "CKIS_SELLER_ORDER_NO", meiDR)
                                meiDR("CKIS_DATA_TYPE") = 1
                                denData.Tables(0).Rows.Add(meiDR)


                                log.DEBUG(i & "レコード（ITF）OK")
                            Else
                                ' Any type other than B, C, D or E stops the file with -1 before
                                ' the database is touched.
                                ErrAryLst.Add(i & "レコードに無効なの識別子が存在します。識別子=[" & dateCD & "]")
                                Return -1
                            End If
                        End If

                    End If

                End If
            Next

            log.DEBUG("トランザクションを開始します")
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            Dim ret As Integer
            ' All rows sit in one table, so each is written on its own and counted as both a
            ' header and a detail.
            Dim drAry As DataRow() = denData.Tables(0).Select
            For i As Integer = 0 To drAry.Length - 1
                ret = engine.executeDataRow(drAry(i))
                If ret = 0 Then
                    log.DEBUG(i.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    ' Duplicates and failures alike are recorded and skipped; the rest of the file
                    ' is still written and committed.
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next

            log.DEBUG("コミット処理開始")
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")

            If InputErrFlg = True Then
                '登録でエラーがある場合
                If insertDenCount > 0 Then
                    '伝票は登録したから警告
                    InsertResult = 1
                Else
                    '１件も伝票は登録してないからエラー
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst.Item(0)
            Else
                InsertResult = 0

            End If

            Return insertDenCount

        Catch ex As Exception

            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch ex2 As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(ex2.Message)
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
    ''' Imports a receiving file of 256-character records into the RECEIVING table. A B record sets
    ''' header values in a template row, and each following D record is stored as a copy of it with
    ''' the line's own fields added. Returns the number of rows written, 0 for an empty file and -1
    ''' for a bad record sequence or type.
    ''' </summary>
    Public Function forCKinputReceiving(ByVal strFile As String) As Integer

        Dim strAry() As String

        Dim datecode As String
        Dim denData As DataSet

        Dim denFlg As Boolean
        Dim meiFlg As Boolean
        denFlg = False : meiFlg = False
        InRecordCount = 0

        Try
            InRecordCount = cmf.FixedFile2StringAry(strFile, 256, "", strAry, ErrAryLst)

            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return 0
            End If

            engine = DBECTL.getEngine("CKDATA1")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                log.DEBUG("--- CKDATA1エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If

            denData = New DataSet
            If engine.getNullDataset(denData, "RECEIVING", "CKRC_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")

            Dim mainDRnew As DataRow

            For i As Long = 0 To strAry.Length - 1

                datecode = cmf.MidB(strAry(i), 1, 1)

                '伝票の処理
                If datecode.ToUpper = "B" Then

                    ' Same header-only check as the order import: a B following a B with no D
                    ' between them stops the file.
                    If denFlg = True And meiFlg = False Then
                        'ヘッダーしかない時
                        ErrAryLst.Add(i & "レコードはヘッダーレコードが連続しています。")
                        Return -1
                    End If

                    denFlg = True

                    ' Template only; it is never added, and each D copies it.
                    mainDRnew = denData.Tables(0).NewRow
                    mainDRnew("CKRC_CHAIN_CD") = strChainCode
                    ' User code and seller code come from the same 13 characters at 90.
                    cmf.setFixed2DrColumn(strAry(i), 90, 13, 0, 0, "CKRC_USER_CD", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 3, 10, 0, 0, "CKRC_DATA_MESSAGE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 13, 6, 0, 0, "CKRC_ORDER_NO", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 19, 8, 0, 0, "CKRC_DATA_MAKE_DATE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 27, 8, 0, 0, "CKRC_ORDER_DATE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 35, 8, 0, 0, "CKRC_SHIPLOC_DATE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 43, 8, 0, 0, "CKRC_CLOSE_DATE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 51, 2, 0, 0, "CKRC_ORDER_TYPE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 53, 1, 0, 0, "CKRC_SALE_TYPE", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 54, 6, 0, 0, "CKRC_SALE_PLAN_NO", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 60, 9, 0, 0, "CKRC_SELLER_ORDER_NO", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 69, 13, 0, 0, "CKRC_BUYER_CD", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 82, 4, 0, 0, "CKRC_BUYER_JIGYO_CD", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 86, 4, 0, 0, "CKRC_DELV_JIGYO_CD", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 90, 13, 0, 0, "CKRC_SELLER_CD", mainDRnew)
                    cmf.setFixed2DrColumn(strAry(i), 103, 20, 3, 0, "CKRC_SELLER_NAME", mainDRnew)

                    mainDRnew("CKRC_RECV_DATE") = insertDate
                    mainDRnew("CKRC_ADD_DATE") = insertDate

                    log.DEBUG(i & "レコード（へっだ）OK")

                Else
                    If datecode.ToUpper = "D" Then

                        ' A D before any B stops the import with -1, since there is no header to
                        ' copy.
                        If denFlg = False Then
                            ErrAryLst.Add("ヘッダ情報がない明細行が存在します")
                            Return -1
                        End If

                        meiFlg = True

                        Dim meiDR As DataRow
                        meiDR = denData.Tables(0).NewRow

                        ' Copies the header values; the detail fields then overwrite their own
                        ' columns.
                        meiDR.ItemArray = mainDRnew.ItemArray

                        cmf.setFixed2DrColumn(strAry(i), 3, 13, 0, 0, "CKRC_JAN_CD", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 16, 2, 0, 0, "CKRC_ORDER_LINE_NO", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 18, 9, 1, 2, "CKRC_UNIT_QUANT", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 27, 9, 1, 0, "CKRC_SELL_PRICE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 36, 12, 1, 0, "CKRC_AMOUNT_SELL_PRICE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 48, 12, 1, 2, "CKRC_ORIGNL_PRICE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 60, 12, 1, 0, "CKRC_AMOUNT_ORIGNL_PRICE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 72, 6, 1, 3, "CKRC_TAX_RATE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 78, 1, 0, 0, "CKRC_TAX_TYPE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 79, 20, 3, 0, "CKRC_ITEM_NAME", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 99, 1, 0, 0, "CKRC_CENTER_FEE_TYPE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 100, 5, 1, 2, "CKRC_CENTER_FEE_RATE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 105, 12, 1, 2, "CKRC_CENTER_FEE_PRICE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 117, 7, 3, 0, "CKRC_COLOR", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 124, 5, 3, 0, "CKRC_SIZE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 129, 2, 0, 2, "CKRC_RESULT_CD", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 131, 3, 0, 0, "CKRC_SELL_PLACE", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 134, 6, 0, 0, "CKRC_ITEM_CD", meiDR)
                        cmf.setFixed2DrColumn(strAry(i), 140, 10, 0, 0, "CKRC_USER_ITEM_CD", meiDR)

                        denData.Tables(0).Rows.Add(meiDR)
                        log.DEBUG(i & "レコード（明細）OK")

                    Else
                        '無効なレコードタイプがあります
                        ErrAryLst.Add(i & "レコードに無効なの識別子が存在します。識別子=[" & datecode & "]")
                        Return -1
                    End If
                End If

            Next

            log.DEBUG("トランザクションを開始します")
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            Dim ret As Integer
            Dim drAry As DataRow() = denData.Tables(0).Select
            For i As Integer = 0 To drAry.Length - 1
                ' Each stored row is written and counted on its own, so one failure does not stop
                ' the others.
                ret = engine.executeDataRow(drAry(i))
                If ret = 0 Then
                    log.DEBUG(i.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next

            log.DEBUG("コミット処理開始")
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")


            If InputErrFlg = True Then
                '登録でエラーがある場合
                If insertDenCount > 0 Then
                    '伝票は登録したから警告
                    InsertResult = 1
                Else
                    '１件も伝票は登録してないからエラー
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst.Item(0)
            Else
                InsertResult = 0

            End If

            Return insertDenCount

        Catch ex As Exception
            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch ex2 As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(ex2.Message)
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
    ''' Imports a sale plan file into SALE_PLAN on the CKDATA2 engine, one row per 287-character
    ''' record with no record-type letter. Returns the number of rows written, or -1 when the file
    ''' has no records, where the order-side imports return 0 in that case.
    ''' </summary>
    Public Function forCKinputSalePlan(ByVal strFile As String) As Integer

        Dim strAry() As String

        Dim denData As DataSet

        InRecordCount = 0

        Try
            ' The "LF" argument is passed here and for the other sale-plan files, where the
            ' order-side imports pass an empty string.
            InRecordCount = cmf.FixedFile2StringAry(strFile, 287, "LF", strAry, ErrAryLst)

            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return -1
            End If

            engine = DBECTL.getEngine("CKDATA2")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                log.DEBUG("--- CKDATA2エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA2エンジンは既に起動しています")
            End If

            denData = New DataSet
            If engine.getNullDataset(denData, "SALE_PLAN", "SP_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")

            Dim mainDRnew As DataRow

            For i As Long = 0 To strAry.Length - 1

                ' A line of only spaces produces no row and is not counted as an error.
                If strAry(i).Trim = String.Empty Then Continue For
                mainDRnew = denData.Tables(0).NewRow
                mainDRnew("SP_CHAIN_CD") = strChainCode

                ' Offsets here count from 0: the make date fills 0 to 7, and user and seller code
                ' both take the 13 characters from 8. The last field, the 24-character filler at
                ' 263, ends at 287, the record width.
                cmf.setFixed2DrColumn(strAry(i), 8, 13, 0, 0, "SP_USER_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 0, 8, 0, 0, "SP_DATA_MAKE_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 8, 13, 0, 0, "SP_SELLER_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 21, 60, 0, 0, "SP_SELLER_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 81, 4, 0, 0, "SP_BIND_NO", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 85, 3, 0, 0, "SP_SALE_POST", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 88, 13, 0, 0, "SP_JAN_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 101, 6, 0, 0, "SP_ITEM_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 107, 50, 0, 0, "SP_ITEM_STANDRAD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 157, 6, 0, 0, "SP_SALE_PLAN_NO", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 163, 40, 0, 0, "SP_SALE_PLAN_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 203, 1, 0, 0, "SP_ROUTE_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 204, 9, 1, 2, "SP_ORIGNL_PRICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 213, 7, 1, 0, "SP_SELL_PRICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 220, 2, 0, 0, "SP_HANDBILL_FLG", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 222, 3, 1, 0, "SP_STORE_COUNT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 225, 8, 0, 0, "SP_SALE_START", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 233, 8, 0, 0, "SP_SALE_END", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 241, 8, 0, 0, "SP_DELV_START_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 249, 8, 0, 0, "SP_DELV_END_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 257, 6, 1, 2, "SP_UNIT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 263, 24, 0, 0, "SP_FILLER", mainDRnew)

                mainDRnew("SP_RECV_DATE") = insertDate
                mainDRnew("SP_ADD_DATE") = insertDate

                denData.Tables(0).Rows.Add(mainDRnew)
                log.DEBUG(i & "レコードOK")
            Next

            log.DEBUG("トランザクションを開始します")
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            Dim ret As Integer
            Dim drAry As DataRow() = denData.Tables(0).Select
            ' Each record is its own row, so one failure does not stop the others; all successful
            ' rows are committed together.
            For i As Integer = 0 To drAry.Length - 1
                ret = engine.executeDataRow(drAry(i))
                If ret = 0 Then
                    log.DEBUG(i.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next

            log.DEBUG("コミット処理開始")
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")

            If InputErrFlg = True Then
                '登録でエラーがある場合
                If insertDenCount > 0 Then
                    '伝票は登録したから警告
                    InsertResult = 1
                Else
                    '１件も伝票は登録してないからエラー
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst.Item(0)
            Else
                InsertResult = 0

            End If

            Return insertDenCount

        Catch ex As Exception

            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch ex2 As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(ex2.Message)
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
    ''' Imports a sale plan summary file into SALE_PLAN_SUMMARY on CKDATA2 with the same flow as
    ''' forCKinputSalePlan. The first 204 characters share that layout; from 204 on the record holds
    ''' a delivery date, quantities and prices instead, and its filler at 252 for 35 characters
    ''' again ends at 287.
    ''' </summary>
    Public Function forCKinputSalePlanSummay(ByVal strFile As String) As Integer

        Dim strAry() As String

        Dim denData As DataSet

        InRecordCount = 0

        Try
            InRecordCount = cmf.FixedFile2StringAry(strFile, 287, "LF", strAry, ErrAryLst)

            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return -1
            End If

            engine = DBECTL.getEngine("CKDATA2")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                log.DEBUG("--- CKDATA2エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA2エンジンは既に起動しています")
            End If

            denData = New DataSet
            If engine.getNullDataset(denData, "SALE_PLAN_SUMMARY", "SS_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")

            Dim mainDRnew As DataRow

            For i As Long = 0 To strAry.Length - 1

                If strAry(i).Trim = String.Empty Then Continue For
                mainDRnew = denData.Tables(0).NewRow
                mainDRnew("SS_CHAIN_CD") = strChainCode

                ' As in the sale plan import, user and seller code are read from the same 13
                ' characters at offset 8.
                cmf.setFixed2DrColumn(strAry(i), 8, 13, 0, 0, "SS_USER_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 0, 8, 0, 0, "SS_DATA_MAKE_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 8, 13, 0, 0, "SS_SELLER_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 21, 60, 0, 0, "SS_SELLER_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 81, 4, 0, 0, "SS_BIND_NO", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 85, 3, 0, 0, "SS_SALE_POST", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 88, 13, 0, 0, "SS_JAN_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 101, 6, 0, 0, "SS_ITEM_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 107, 50, 0, 0, "SS_ITEM_STANDRAD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 157, 6, 0, 0, "SS_SALE_PLAN_NO", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 163, 40, 0, 0, "SS_SALE_PLAN_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 203, 1, 0, 0, "SS_ROUTE_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 204, 8, 0, 0, "SS_DELV_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 212, 6, 1, 2, "SS_UNIT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 218, 5, 1, 1, "SS_UNIT_QUANT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 223, 10, 1, 2, "SS_QUANT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 233, 9, 1, 2, "SS_ORIGNL_PRICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 242, 9, 1, 2, "SS_AMOUNT_ORIGNL_PRICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 251, 1, 0, 0, "SS_DELV_SERVICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 252, 35, 0, 0, "SS_FILLER", mainDRnew)

                mainDRnew("SS_RECV_DATE") = insertDate
                mainDRnew("SS_ADD_DATE") = insertDate

                denData.Tables(0).Rows.Add(mainDRnew)
                log.DEBUG(i & "レコードOK")
            Next

            log.DEBUG("トランザクションを開始します")
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            Dim ret As Integer
            Dim drAry As DataRow() = denData.Tables(0).Select
            For i As Integer = 0 To drAry.Length - 1
                ' Rows are written one by one; duplicates and failures are counted and the
                ' remaining rows still commit.
                ret = engine.executeDataRow(drAry(i))
                If ret = 0 Then
                    log.DEBUG(i.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next

            log.DEBUG("コミット処理開始")
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")

            If InputErrFlg = True Then
                '登録でエラーがある場合
                If insertDenCount > 0 Then
                    '伝票は登録したから警告
                    InsertResult = 1
                Else
                    '１件も伝票は登録してないからエラー
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst.Item(0)
            Else
                InsertResult = 0

            End If

            Return insertDenCount

        Catch ex As Exception

            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch ex2 As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(ex2.Message)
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
    ''' Imports a per-store sale plan file into SALE_PLAN_STORE on CKDATA2 with the same flow as the
    ''' other sale-plan imports, but with 319-character records. The layout matches the summary file
    ''' up to 252 and then adds ST_SEIKYO and ST_JIGYO code and name fields; the filler at 297 for
    ''' 22 characters ends at 319.
    ''' </summary>
    Public Function forCKinputSalePlanStore(ByVal strFile As String) As Integer

        Dim strAry() As String
        Dim denData As DataSet

        InRecordCount = 0

        Try
            InRecordCount = cmf.FixedFile2StringAry(strFile, 319, "LF", strAry, ErrAryLst)

            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return -1
            End If

            engine = DBECTL.getEngine("CKDATA2")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                log.DEBUG("--- CKDATA2エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA2エンジンは既に起動しています")
            End If

            denData = New DataSet
            If engine.getNullDataset(denData, "SALE_PLAN_STORE", "ST_CHAIN_CD") = False Then
                Throw New Exception("DBエンジンエラー:" & engine.ERR_MSG)
            End If

            log.DEBUG("--- レコードごとにDSへ格納")

            Dim mainDRnew As DataRow

            For i As Long = 0 To strAry.Length - 1

                ' Blank lines are skipped without a row or an error.
                If strAry(i).Trim = String.Empty Then Continue For

                mainDRnew = denData.Tables(0).NewRow

                mainDRnew("ST_CHAIN_CD") = strChainCode

                cmf.setFixed2DrColumn(strAry(i), 8, 13, 0, 0, "ST_USER_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 0, 8, 0, 0, "ST_DATA_MAKE_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 8, 13, 0, 0, "ST_SELLER_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 21, 60, 0, 0, "ST_SELLER_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 81, 4, 0, 0, "ST_BIND_NO", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 85, 3, 0, 0, "ST_SALE_POST", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 88, 13, 0, 0, "ST_JAN_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 101, 6, 0, 0, "ST_ITEM_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 107, 50, 0, 0, "ST_ITEM_STANDRAD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 157, 6, 0, 0, "ST_SALE_PLAN_NO", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 163, 40, 0, 0, "ST_SALE_PLAN_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 203, 1, 0, 0, "ST_ROUTE_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 204, 8, 0, 0, "ST_DELV_DATE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 212, 6, 1, 2, "ST_UNIT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 218, 5, 1, 1, "ST_UNIT_QUANT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 223, 10, 1, 2, "ST_QUANT", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 233, 9, 1, 2, "ST_ORIGNL_PRICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 242, 9, 1, 2, "ST_AMOUNT_ORIGNL_PRICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 251, 1, 0, 0, "ST_DELV_SERVICE", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 252, 3, 0, 0, "ST_SEIKYO_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 255, 20, 0, 0, "ST_SEIKYO_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 275, 4, 0, 0, "ST_JIGYO_CD", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 279, 18, 0, 0, "ST_JIGYO_NAME", mainDRnew)
                cmf.setFixed2DrColumn(strAry(i), 297, 22, 0, 0, "ST_FILLER", mainDRnew)

                mainDRnew("ST_RECV_DATE") = insertDate
                mainDRnew("ST_ADD_DATE") = insertDate

                denData.Tables(0).Rows.Add(mainDRnew)
                log.DEBUG(i & "レコードOK")
            Next

            log.DEBUG("トランザクションを開始します")
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            Dim ret As Integer
            Dim drAry As DataRow() = denData.Tables(0).Select
            For i As Integer = 0 To drAry.Length - 1
                ' InsertErrCount and InsertErrMeiCount always rise together here, as do
                ' insertDenCount and InsertMeiCount.
                ret = engine.executeDataRow(drAry(i))
                If ret = 0 Then
                    log.DEBUG(i.ToString & "行目：親:DB格納成功")
                    insertDenCount += 1
                    InsertMeiCount += 1
                ElseIf ret = 1 Then
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータは重複しています")
                Else
                    InputErrFlg = True
                    InsertErrCount += 1
                    InsertErrMeiCount += 1
                    ErrAryLst.Add((i + 1).ToString & "行目のデータの格納に失敗しました")
                    ErrAryLst.Add(engine.ERR_MSG)
                End If
            Next

            log.DEBUG("コミット処理開始")
            engine.engineTransCommit()
            log.DEBUG("コミット処理終了")

            If InputErrFlg = True Then
                '登録でエラーがある場合
                If insertDenCount > 0 Then
                    '伝票は登録したから警告
                    InsertResult = 1
                Else
                    '１件も伝票は登録してないからエラー
                    InsertResult = 9
                End If
                ErrMsg = ErrAryLst.Item(0)
            Else
                InsertResult = 0

            End If

            Return insertDenCount

        Catch ex As Exception

            Try
                log.DEBUG("ロールバック処理開始")
                engine.engineTransRollBack()
                log.DEBUG("ロールバック処理終了")
            Catch ex2 As Exception
                log.DEBUG("ロールバック処理でエラー")
                log.ERR(ex2.Message)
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
    ''' Applies a shipment file to orders already stored by the order import. It parses
    ''' 128-character records into a plain table of key and shipping columns, then updates the
    ''' matching ORDER_LIST and ORDER_DETAILS rows inside a transaction it opens but does not
    ''' commit. Returns 0 on success or on an empty file and -1 on an unknown record type, and
    ''' throws on any failed update.
    ''' </summary>
    Public Function forCKinputShipment(ByVal strFile As String) As Integer

        Dim strAry() As String

        Dim datecode As String
        Dim denData As DataSet

        Dim tmpIndexNo As String

        Try
            denData = New DataSet
            Dim dataDt As DataTable
            ' The working table is built by hand with columns named after ORDER_LIST and
            ' ORDER_DETAILS; columns added without a type hold strings, so every value, quantities
            ' included, is kept and sorted as text.
            dataDt = New DataTable

            dataDt.Columns.Add("CKOL_CHAIN_CD")

            dataDt.Columns.Add("CKOL_USER_CD")
            dataDt.Columns.Add("CKOL_ORDER_NO")
            dataDt.Columns.Add("CKOL_DELV_DATE")
            dataDt.Columns.Add("CKOL_BUYER_CD")
            dataDt.Columns.Add("CKOL_BUYER_JIGYO_CD")
            dataDt.Columns.Add("CKOL_DELV_JIGYO_CD")
            dataDt.Columns.Add("CKOL_SELLER_CD")
            dataDt.Columns.Add("CKOL_SHIP_PACKING_QUANT")
            dataDt.Columns.Add("CKOL_SHIP_PACKING_NO")
            dataDt.Columns.Add("CKOL_SHIPFIX_DATE")
            dataDt.Columns.Add("CKOL_SHIPSEND_DATE")

            dataDt.Columns.Add("CKOD_ORDER_LINE_NO")
            dataDt.Columns.Add("CKOD_SHIP_QUANT")
            dataDt.Columns.Add("CKOD_SHIP_UNIT_QUANT")
            dataDt.Columns.Add("CKOD_STOCKOUT_CD")
            dataDt.Columns.Add("CKOD_ITEM_MAKE_DATE")
            dataDt.Columns.Add("CKOD_ITEM_EXP_DATE")

            InRecordCount = 0
            ' The file is read before the engine is fetched, so an empty file or a bad record
            ' returns without touching the database.
            InRecordCount = cmf.FixedFile2StringAry(strFile, 128, "", strAry, ErrAryLst)

            If InRecordCount <= 0 Then
                '読込レコード数が0以下の時はエラー終了
                '=================================================
                ErrMsg = ErrAryLst.Item(0)
                Return 0
            End If

            ' The file's size in bytes is written into CKOL_EXTRA_NUM3 of every order header
            ' updated from this file.
            Dim ff As FileInfo = New System.IO.FileInfo(strFile)
            Dim fl As Double = ff.Length

            Dim mainDRold As DataRow
            Dim mainDRnew As DataRow

            For i As Long = 0 To strAry.Length - 1

                ' Blank records are skipped here, unlike in the order and inspection imports.
                If strAry(i).Trim = "" Then Continue For

                datecode = cmf.MidB(strAry(i), 1, 1)
                '伝票の処理
                If datecode.ToUpper = "B" Then

                    ' Header template, never added to the table; later C, D and E rows copy it.
                    mainDRold = dataDt.NewRow

                    mainDRold("CKOL_CHAIN_CD") = strChainCode
                    ' User and seller code share the 13 characters at 42.
                    cmf.setFixed2DrColumn(strAry(i), 42, 13, 0, 0, "CKOL_USER_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 21, 8, 0, 0, "CKOL_DELV_DATE", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 29, 13, 0, 0, "CKOL_BUYER_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 42, 13, 0, 0, "CKOL_SELLER_CD", mainDRold)
                    cmf.setFixed2DrColumn(strAry(i), 55, 4, 0, 0, "CKOL_DELV_JIGYO_CD", mainDRold)

                    log.DEBUG(i & "レコード（へっだ）OK")

                Else
                    '明細の処理
                    '-----------
                    If datecode.ToUpper = "C" Then
                        ' A C record copies the header and adds CKOL_BUYER_JIGYO_CD, the packing
                        ' quantity and the packing number.
                        mainDRnew = dataDt.NewRow
                        mainDRnew.ItemArray = mainDRold.ItemArray

                        cmf.setFixed2DrColumn(strAry(i), 31, 4, 0, 0, "CKOL_BUYER_JIGYO_CD", mainDRnew)
                        cmf.setFixed2DrColumn(strAry(i), 3, 4, 1, 0, "CKOL_SHIP_PACKING_QUANT", mainDRnew)
                        cmf.setFixed2DrColumn(strAry(i), 7, 20, 0, 0, "CKOL_SHIP_PACKING_NO", mainDRnew)

                        log.DEBUG(i & "レコード（梱包）OK")

                    Else
                        If datecode.ToUpper = "D" Then
                            Dim meiDR As DataRow
                            meiDR = dataDt.NewRow
                            ' D rows inherit packing values from the last C but carry their own
                            ' order number and line, so one packing block can cover several
                            ' orders.
                            meiDR.ItemArray = mainDRnew.ItemArray
                            cmf.setFixed2DrColumn(strAry(i), 96, 6, 0, 0, "CKOL_ORDER_NO", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 102, 2, 0, 0, "CKOD_ORDER_LINE_NO", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 54, 6, 1, 0, "CKOD_SHIP_QUANT", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 94, 2, 0, 0, "CKOD_STOCKOUT_CD", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 78, 8, 0, 0, "CKOD_ITEM_MAKE_DATE", meiDR)
                            cmf.setFixed2DrColumn(strAry(i), 86, 8, 0, 0, "CKOD_ITEM_EXP_DATE", meiDR)

                            dataDt.Rows.Add(meiDR)
                            log.DEBUG(i & "レコード（梱包明細）OK")
                        Else
                            If datecode.ToUpper = "E" Then
                                Dim meiDR As DataRow
                                meiDR = dataDt.NewRow
                                ' E rows copy the header, not the packing row, and read
                                ' CKOL_BUYER_JIGYO_CD from their own record.
                                meiDR.ItemArray = mainDRold.ItemArray
                                cmf.setFixed2DrColumn(strAry(i), 111, 4, 0, 0, "CKOL_BUYER_JIGYO_CD", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 93, 6, 0, 0, "CKOL_ORDER_NO", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 99, 2, 0, 0, "CKOD_ORDER_LINE_NO", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 55, 4, 1, 0, "CKOD_SHIP_UNIT_QUANT", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 101, 2, 0, 0, "CKOD_STOCKOUT_CD", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 75, 8, 0, 0, "CKOD_ITEM_MAKE_DATE", meiDR)
                                cmf.setFixed2DrColumn(strAry(i), 83, 8, 0, 0, "CKOD_ITEM_EXP_DATE", meiDR)

                                log.DEBUG(i & "レコード（ITF）OK")
                                dataDt.Rows.Add(meiDR)
                            Else
                                ' An empty type code is passed over instead of rejected.
                                If datecode = String.Empty Then Continue For
                                ErrAryLst.Add(i & "レコードに無効なの識別子が存在します。識別子=[" & datecode & "]")
                                Return -1
                            End If
                        End If

                    End If
                End If
            Next
            '-----------

            tmpIndexNo = ""

            ' Reached only after every record parsed, so a -1 return never fetches or starts an
            ' engine.
            engine = DBECTL.getEngine("CKDATA1")
            If engine.engineStatus = False Then
                If engine.engineStart(True) = False Then
                    Throw New Exception(engine.ERR_MSG)
                End If
                ShipEngineStarted = True
                log.DEBUG("--- CKDATA1エンジンを起動しました")
            Else
                log.DEBUG("--- CKDATA1エンジンは既に起動しています")
            End If


            log.DEBUG("トランザクションを開始します")
            ' A failure to start the transaction throws to the dispatcher, which still attempts a
            ' rollback and stops an engine started above.
            If engine.engineTransStart() = False Then
                Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
            End If
            log.DEBUG("トランザクションを開始しました")

            Dim sqlE As New ZenmeRa.clsSQLEdit
            Dim firstOrderKey As String
            Dim optionHT As WeldeVio.IT2EXHashTable
            Dim dr1 As DataRow

            ' Sorting by all key columns puts the rows of one order next to each other, so the
            ' header lookup below runs once per order; line numbers sort as text, which keeps
            ' two-digit values in order, "02" before "10".
            Dim drAry As DataRow() = dataDt.Select("", "CKOL_CHAIN_CD,CKOL_USER_CD,CKOL_DELV_DATE,CKOL_BUYER_CD,CKOL_BUYER_JIGYO_CD,CKOL_DELV_JIGYO_CD,CKOL_SELLER_CD,CKOL_ORDER_NO,CKOD_ORDER_LINE_NO")

            Dim lineDBctl As TelteVik.clsdbctl
            ' The reader on this controller is reused for every lookup, so it is closed in both
            ' branches before the next order opens it again.
            lineDBctl = engine.getDBctl


            For i As Integer = 0 To drAry.Length - 1


                ' A new order starts when CKOL_ORDER_NO, CKOL_DELV_DATE and CKOL_BUYER_JIGYO_CD
                ' together differ from the previous row's; rows differing only in the other five
                ' key columns reuse the previous lookup. firstOrderKey starts as Nothing, which VB
                ' compares equal to an empty string.
                If Not (firstOrderKey = drAry(i).Item("CKOL_ORDER_NO") & drAry(i).Item("CKOL_DELV_DATE") & drAry(i).Item("CKOL_BUYER_JIGYO_CD")) Then

                    firstOrderKey = drAry(i).Item("CKOL_ORDER_NO") & drAry(i).Item("CKOL_DELV_DATE") & drAry(i).Item("CKOL_BUYER_JIGYO_CD")

                    ' The header lookup matches all eight key columns.
                    Dim whereHT As New WeldeVio.IT2EXHashTable
                    Dim updateHT2 As New WeldeVio.IT2EXHashTable
                    whereHT.Add("CKOL_CHAIN_CD", drAry(i).Item("CKOL_CHAIN_CD"))
                    whereHT.Add("CKOL_USER_CD", drAry(i).Item("CKOL_USER_CD"))
                    whereHT.Add("CKOL_ORDER_NO", drAry(i).Item("CKOL_ORDER_NO"))
                    whereHT.Add("CKOL_DELV_DATE", drAry(i).Item("CKOL_DELV_DATE"))
                    whereHT.Add("CKOL_BUYER_CD", drAry(i).Item("CKOL_BUYER_CD"))
                    whereHT.Add("CKOL_BUYER_JIGYO_CD", drAry(i).Item("CKOL_BUYER_JIGYO_CD"))
                    whereHT.Add("CKOL_DELV_JIGYO_CD", drAry(i).Item("CKOL_DELV_JIGYO_CD"))
                    whereHT.Add("CKOL_SELLER_CD", drAry(i).Item("CKOL_SELLER_CD"))

                    ' makeDataRowSelect prepares dr1 from the ORDER_LIST_INDEX definition, and
                    ' makeSQLSelect turns it and the key table into the query, with optionHT
                    ' passed as Nothing.
                    engine.makeDataRowSelect(dr1, "ORDER_LIST_INDEX")
                    Dim sqlstr As String = sqlE.makeSQLSelect(dr1, whereHT, optionHT, "")
                    lineDBctl.OpenReader(lineDBctl.p_oleRdr, sqlstr)
                    ' The first column of the first matching row is taken as the order's index;
                    ' further matches are not read.
                    If (lineDBctl.p_oleRdr.Read) Then
                        tmpIndexNo = lineDBctl.p_oleRdr.GetString(0)

                        lineDBctl.p_oleRdr.Close()

                        updateHT2.Add("CKOL_SHIP_PACKING_QUANT", drAry(i).Item("CKOL_SHIP_PACKING_QUANT"))
                        updateHT2.Add("CKOL_SHIP_PACKING_NO", drAry(i).Item("CKOL_SHIP_PACKING_NO"))
                        ' Both ship dates get the object's insertDate, not the time of this
                        ' update.
                        updateHT2.Add("CKOL_SHIPFIX_DATE", insertDate)
                        updateHT2.Add("CKOL_SHIPSEND_DATE", insertDate)
                        updateHT2.Add("CKOL_EXTRA_NUM3", fl)

                        engine.makeDataRowUpdate(dr1, "ORDER_LIST_UPDATE_FOR_DS")
                        Dim sqlstr2 As String = sqlE.makeSQLUpdate(dr1, updateHT2, whereHT, optionHT, "")
                        Dim t1 As Integer = engine.executeSQL(sqlstr2)
                        ' A failed update throws, so the caller rolls the transaction back.
                        If t1 <> 0 Then
                            Throw New Exception("更新失敗" & vbCrLf & sqlstr2 & vbCrLf & engine.ERR_MSG)
                        End If
                    Else
                        ' No matching header: the index is cleared so every detail row of this
                        ' order is skipped, with no error and no count.
                        lineDBctl.p_oleRdr.Close()
                        tmpIndexNo = ""
                    End If

                End If


                ' Runs for every row, the first of each order included, using the index found for
                ' the current order.
                If String.Equals(tmpIndexNo, String.Empty) = False Then

                    Dim updateHT As WeldeVio.IT2EXHashTable

                    Dim whereHT2 As New WeldeVio.IT2EXHashTable
                    ' Each detail is matched by the order's index and its two-character line
                    ' number.
                    whereHT2.Add("CKOD_INDEX", tmpIndexNo)
                    whereHT2.Add("CKOD_ORDER_LINE_NO", drAry(i).Item("CKOD_ORDER_LINE_NO"))
                    updateHT = New WeldeVio.IT2EXHashTable
                    updateHT.Add("CKOD_SHIP_QUANT", drAry(i).Item("CKOD_SHIP_QUANT"))
                    updateHT.Add("CKOD_SHIP_UNIT_QUANT", drAry(i).Item("CKOD_SHIP_UNIT_QUANT"))
                    updateHT.Add("CKOD_STOCKOUT_CD", drAry(i).Item("CKOD_STOCKOUT_CD"))
                    updateHT.Add("CKOD_ITEM_MAKE_DATE", drAry(i).Item("CKOD_ITEM_MAKE_DATE"))
                    updateHT.Add("CKOD_ITEM_EXP_DATE", drAry(i).Item("CKOD_ITEM_EXP_DATE"))

                    engine.makeDataRowUpdate(dr1, "ORDER_DETAILS_UPDATE_FOR_DS")
                    Dim sqlstr As String = sqlE.makeSQLUpdate(dr1, updateHT, whereHT2, optionHT, "")
                    Dim t1 As Integer = engine.executeSQL(sqlstr)
                    If t1 <> 0 Then
                        Throw New Exception("更新失敗" & vbCrLf & sqlstr & vbCrLf & engine.ERR_MSG)
                    End If

                End If

            Next



            Return 0

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns a 15-character timestamp, two digits each for year, month, day, hour, minute and
    ''' second plus three for milliseconds, used as the order index. If it equals the value handed
    ''' out last, it sleeps 100 ms and tries again; after eleven waits it returns the repeated
    ''' value. Any exception returns fifteen zeros of the same length.
    ''' </summary>
    Private Function getIndexNo() As String

        Try

            Dim indexNo As String

            Dim i As Integer = 0

            Do
                ' Example: two headers read in the same millisecond format to the same string; the
                ' second sees the match, waits 100 ms and formats again, getting a later value.
                indexNo = Format(Now, "yyMMddHHmmssfff")
                If BeforeIndexNo = indexNo Then
                    System.Threading.Thread.Sleep(100)
                Else
                    ' Only the immediately previous value is remembered, and only within this
                    ' instance.
                    BeforeIndexNo = indexNo
                    Exit Do
                End If
                i += 1
                If i > 10 Then Exit Do
            Loop

            Return indexNo

        Catch ex As Exception
            Dim tmp As String
            tmp = "000000000000000"
            Return tmp
        End Try
    End Function


End Class

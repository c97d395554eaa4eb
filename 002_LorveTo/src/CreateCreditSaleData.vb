' Builds credit-sale (receivables) data inside one engine transaction, with an optional progress
' display while it runs. CreateData drives the run: it gets the ACCEPTRETURN engine and the
' IT2data1 database control from the shared info object, and starts a display. It then builds the
' in-memory DataTables, calls GetCreditSaleData and then CreateCreditSale, and commits or rolls
' back. Those steps share the class-level tables and views, the running total fields, and the
' public ERRCODE, ERRMSG and ErrRecvTradeNoList, so the tables must exist before any data is
' fetched. The Finally block stops a running engine, closes the display that was opened and
' reports any skipped trade numbers.
Imports ZenmeRa
Imports TelteVik.clsdbctl
Imports IT2ShareInfo.clsShareInfo
Imports System.Windows.Forms.Form
Imports SelsaRex.clsPrint10001

Partial Public Class CreateCreditSaleData

#Region "クラス変数"
    ''' <summary>
    ''' Shared settings object passed to the constructor; it supplies the engine and DB control, the
    ''' directory paths and CREDITSALE_MODE.
    ''' </summary>
    Private info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Set at the start of CreateData, not in the constructor, so every other member depends on
    ''' CreateData having run first.
    ''' </summary>
    Private engine As ZenmeRa.clsBaseEngine
    ''' <summary>
    ''' Its ERR_MSG text is appended to ERRMSG or thrown whenever a transaction step fails.
    ''' </summary>
    Private dbCtl As TelteVik.clsdbctl
    Private strSQL As String                '作成用共通SQL変数
    Private returnListSQL As String

    '売掛受領
    Private alTbl As New DataTable          'リスト部分
    ''' <summary>
    ''' Has no columns until CreateAcceptDetailsTable runs, and that happens only when
    ''' CREDITSALE_MODE is 0.
    ''' </summary>
    Private adTbl As New DataTable          '明細部分
    ''' <summary>
    ''' The view wraps the same table object, so it sees columns and rows added to adTbl after this
    ''' field is initialised.
    ''' </summary>
    Private adView As New DataView(adTbl)  '部門別明細合計用

    '売掛注文出荷
    Private olTbl As New DataTable          '注文出荷リスト部分
    ''' <summary>
    ''' Built by CreateTable in every mode, unlike the accept and return tables.
    ''' </summary>
    Private odTbl As New DataTable          '注文出荷明細部分
    ''' <summary>
    ''' Like adView, it tracks odTbl directly rather than holding a copy.
    ''' </summary>
    Private odView As New DataView(odTbl)  '部門別注文出荷明細合計用

    '売掛返品用データテーブル・ビュー宣言
    Private rlTbl As New DataTable          'リスト部分
    ''' <summary>
    ''' Gets its columns only when CREDITSALE_MODE is 0.
    ''' </summary>
    Private rdTbl As New DataTable          '明細部分
    ''' <summary>
    ''' Wraps rdTbl, so it reflects later changes to that table.
    ''' </summary>
    Private rdView As New DataView(rdTbl)  '部門別明細合計用

    '連帳・納品書用データテーブル・ビュー宣言
    '仮想データテーブル，仮想データビュー宣言
    Private clTbl As New DataTable         'リスト部分
    Private cdTbl As New DataTable         '明細部分
    ''' <summary>
    ''' Wraps cdTbl, so later column and row changes to cdTbl appear here.
    ''' </summary>
    Private cdView As New DataView(cdTbl)  '部門別明細合計用

    ''' <summary>
    ''' Row arrays for the credit-sale list and detail tables; they stay Nothing until another step
    ''' assigns them.
    ''' </summary>
    Private clRow() As DataRow
    Private cdRow() As DataRow

    ''' <summary>
    ''' Flags and counters shared by the creation steps; iCnt starts at 0 for each new instance.
    ''' </summary>
    Private dataFlg As Boolean
    Private returnOnly As Boolean
    Private creditIndex As String
    Private iCnt As Integer = 0
    ''' <summary>
    ''' Stored as Integer, the same type as the Int32 TRANS_OWNERSHIP_DATE columns in the AL and AD
    ''' tables.
    ''' </summary>
    Private transOwnershipDate As Integer
    '合計金額用作成変数宣言
    '売掛受領
    Private orignlPriceTotalShip As Decimal
    Private orignlPriceTotalInvoice As Integer = 0
    Private sellPriceTotalInvoice As Integer = 0
    Private taxTotalInvoice As Integer = 0
    Private quantTotalShip As Decimal
    Private quantTotalInvoice As Integer = 0
    Private orderunitQuantTotalInvoice As Integer = 0

#End Region

#Region "パブリック変数"
    ''' <summary>
    ''' Result code read by callers: 9000 when table creation or data fetch fails, 9001 when
    ''' creation fails and is rolled back, 0 on success. A value of 1000 left by the creation step
    ''' makes CreateData return False after committing.
    ''' </summary>
    Public ERRCODE As Integer = ZERO
    ''' <summary>
    ''' Messages are appended after a line break, so one run can build up several lines of text.
    ''' </summary>
    Public ERRMSG As String = String.Empty
    ''' <summary>
    ''' Reset to empty at the start of CreateData; if it is non-empty when CreateData finishes, the
    ''' list is shown to the user in a message box.
    ''' </summary>
    Public ErrRecvTradeNoList As String
#End Region

#Region " 定数　"
    ''' <summary>
    ''' Pieces for building SQL text, so that string values can be wrapped in single quotes and
    ''' joined with commas or AND.
    ''' </summary>
    Private Const COMMA As String = ","
    Private Const SC As String = "',"
    Private Const CS As String = ",'"
    Private Const SCS As String = "','"
    Private Const SAND As String = "' AND "
    ''' <summary>
    ''' ERRCODE's initial value, so a new instance reports no error before CreateData runs.
    ''' </summary>
    Private Const ZERO As Integer = 0
    Private Const PLUS As String = "+"
    Private Const MINUS As String = "-"

    Private Const PAYCONTENTS As String = "1001"
    Private Const ONLINETYPE As String = "0"

    ''' <summary>
    ''' AL, RL and OL match the column-name prefixes of the accept list, return list and order-ship
    ''' tables.
    ''' </summary>
    Private Const NEWINDEX As String = "NEW"
    Private Const ALINDEX As String = "AL"
    Private Const RLINDEX As String = "RL"
    Private Const OLINDEX As String = "OL"

    '新表示処理コマンドライン実行用文字列
    Private Const RunCrs As String = "\RunCrs"
    ''' <summary>
    ''' Appended to info.DIR_BIN_NEW to form the path of the executable that is started with
    ''' argument "2".
    ''' </summary>
    Private Const NewDispExe As String = "\IT2newDisp.exe"
    ''' <summary>
    ''' CreateData checks for these two files under info.DIR_XML: NonDisplay.xml turns off any
    ''' progress display, and NewDisplay.xml selects the external executable instead of the thread
    ''' dialog.
    ''' </summary>
    Private Const NonDisplayFile As String = "NonDisplay.xml"
    Private Const NewDisplayFile As String = "\NewDisplay.xml"

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Only stores the shared object; no engine or database work happens until CreateData is
    ''' called.
    ''' </summary>
    Public Sub New(ByRef prmInfo As IT2ShareInfo.clsShareInfo)
        info = prmInfo
    End Sub
#End Region

#Region "売掛データ作成処理"
    ''' <summary>
    ''' Returns True only when both steps succeed and the commit works. Expected failures return
    ''' False with ERRCODE set, and unexpected errors are rethrown as one wrapped exception.
    ''' </summary>
    Public Function CreateData() As Boolean
        ' Both flags default to True, so with neither XML file present the in-process thread
        ' dialog is used. SP2DispObj stays Nothing unless both flags remain True.
        Dim SP2DispObj As clsThreadDisplay = Nothing
        Dim SP2DisplayFlg As Boolean = True
        Dim NDisplayFlg As Boolean = True

        Try
            '初期処理
            engine = info.DBECTL.getEngine("ACCEPTRETURN")      ' エンジンクラス取得
            dbCtl = info.DBECTL.getDBctl("IT2data1")
            ' Cleared before any work, so the message box in Finally lists only trade numbers from
            ' this run.
            ErrRecvTradeNoList = ""
            ' A missing engine is allowed here; the transaction check below then throws. An engine
            ' that is already running is not restarted.
            If IsNothing(engine) Then
            Else
                If engine.engineStatus Then
                Else
                    engine.engineStart(True)
                End If
            End If

            '表示中ダイアログ用の切り替えフラグの設定
            If System.IO.File.Exists(info.DIR_XML & NonDisplayFile) Then
                SP2DisplayFlg = False
            End If
            If System.IO.File.Exists(info.DIR_XML & NewDisplayFile) Then
                NDisplayFlg = False
            End If

            ' Example: with only NewDisplay.xml present, SP2DisplayFlg stays True and NDisplayFlg
            ' becomes False, so the external executable path is taken. With NonDisplay.xml
            ' present, no display starts at all.
            If SP2DisplayFlg Then
                '表示中ダイアログの起動
                If NDisplayFlg Then
                    '通常起動用
                    SP2DispObj = New clsThreadDisplay
                    SP2DispObj.DisplayStartProc()
                Else
                    '新表示処理コマンドライン実行用
                    Try
                        ' The marker file is created before the process starts so the executable
                        ' can find it. Finally deletes it, which is how this display is closed.
                        createRunFile(info.DIR_WK & RunCrs)   '引数２で起動されることを示すファイル作成
                        '新表示処理コマンド起動
                        Using DispProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(info.DIR_BIN_NEW & NewDispExe, "2")
                        End Using
                    Catch ex As Exception
                        ' 引数２でのコマンドライン起動ができない場合
                    End Try
                End If
            End If

            'テーブル作成
            If CreateTable() = False Then
                Return False
            End If

            ' AndAlso keeps engineTransStart from being called on a missing engine.
            If Not IsNothing(engine) AndAlso engine.engineTransStart Then

                'データを取得する
                If GetCreditSaleData() = False Then
                    ' A fetch failure returns without calling rollback; only a failure in
                    ' CreateCreditSale rolls back explicitly.
                    ERRCODE = 9000
                    ERRMSG = ERRMSG & vbCrLf & dbCtl.ERR_MSG
                    Return False
                End If

                If CreateCreditSale() = False Then
                    ' Rolled back before the code and message are set, so nothing from a failed
                    ' creation step is committed.
                    engine.engineTransRollBack()
                    ERRCODE = 9001
                    ERRMSG = ERRMSG & vbCrLf & dbCtl.ERR_MSG
                    Return False
                End If
            Else
                ' Caught below and rethrown with the processing-error prefix, like the commit
                ' failure.
                Throw New Exception(dbCtl.ERR_MSG)
            End If

            ' The ERRCODE 1000 check runs only after a successful commit, so partial results are
            ' kept while the caller still gets False.
            If engine.engineTransCommit() = False Then
                Throw New Exception(dbCtl.ERR_MSG)
            Else
                'エラーでも受領データは作成されているため、コミット
                If ERRCODE = "1000" Then
                    Return False
                End If
                ERRCODE = 0
                Return True
            End If

        Catch oExcept As Exception
            ' Every exception from the Try block, including those thrown above, is replaced by a
            ' new one that carries only the original message text.
            Throw New Exception("売掛データ作成処理エラー" & vbCrLf & oExcept.Message)
        Finally
            ' The engine is stopped on every path, including returns and exceptions, but only if
            ' it exists and is still running.
            If Not IsNothing(engine) AndAlso engine.engineStatus Then
                engine.engineStop()
            End If

            '追加 20060908
            '表示中ダイアログを閉じる
            Try
                ' Uses the same flags as startup, so the closing method matches how the display
                ' was opened. Any error while closing is swallowed so it cannot hide the result.
                If SP2DisplayFlg Then
                    If NDisplayFlg Then
                        SP2DispObj.DisplayEndProc()
                    Else
                        System.IO.File.Delete(info.DIR_WK & RunCrs)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Lets pending window messages run so the closed display is cleared before the message
            ' box appears.
            System.Windows.Forms.Application.DoEvents()

            ' Runs in Finally, so skipped trade numbers are reported even when the run fails or
            ' returns False.
            If ErrRecvTradeNoList.Length > 0 Then
                MsgBox("同一取引番号の受領データが存在するため、以下の伝票番号の売掛データが更新されておりません。" & vbCrLf & _
                                    "請求を行う場合にはご注意ください" & vbCrLf & vbCrLf & _
                                                ErrRecvTradeNoList, MsgBoxStyle.Information, "売掛データ作成処理")
            End If

        End Try
    End Function

    ''' <summary>
    ''' Creates an empty marker file, or truncates an existing one. Any failure is ignored, so the
    ''' display executable is still started without it.
    ''' </summary>
    Private Sub createRunFile(ByVal FilePath As String)
        Try
            'ファイル作成用
            'ファイルを完全に作成
            Using oFstrm As IO.FileStream = IO.File.Create(FilePath)
                oFstrm.Close()
            End Using
        Catch ex As Exception
            '例外が発生しても無視（作成しない）
        End Try
    End Sub

    ''' <summary>
    ''' Adds the column schemas to the class-level tables. Adding a column name that already exists
    ''' throws, so a second call on the same instance fails and returns False with ERRCODE 9000.
    ''' </summary>
    Private Function CreateTable() As Boolean
        Try
            'テーブル作成
            If info.CREDITSALE_MODE = 0 Then
                CreateAcceptListTable()
                CreateAcceptDetailsTable()
                CreateReturnListTable()
                CreateReturnDetailsTable()
            End If

            '売掛注文出荷リストデータテーブル・ビューの宣言
            CreateOrderShipListTable()
            '売掛注文出荷明細データテーブル・ビューの宣言
            CreateOrderShipDetailsTable()

            'Ａ：Ｅ－ワイドのみ、Ｍ：新在庫管理のみの場合でもそれぞれ１つのテーブルは作成しておく

            '全件選択・別の時　OV:売上返品SL:売上計上
            'リスト部分
            CreateCreditSaleListTable()
            '明細部分
            CreateCreditSaleDetailsTable()

            CreateTable = True

        Catch ex As Exception
            ' Any exception from the schema builders is turned into this code and message instead
            ' of being thrown to CreateData.
            ERRCODE = 9000
            ERRMSG = "売掛対象データ取得エラー　テーブル作成"
            CreateTable = False
        End Try
    End Function

    'Pure Data Table38
    Private Sub CreateAcceptListTable()
        ' One row per accepted slip. Codes and names are String, dates such as order and delivery
        ' dates are Int32, amounts and quantities are Decimal, and timestamps are DateTime.
        alTbl.Columns.Add("AL_INDEX", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_CHAIN_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_PAYER_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_PAYER_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_BUYER_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_BUYER_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_BUYER_NAME", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_BUYER_KANA", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_TRADE_NUMBER", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_ADD_TRADE_NUMBER", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DIRCT_DELV_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DIRCT_DELV_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DIRCT_DELV_NAME", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DIRCT_DELV_KANA", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_FINL_DELV_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_FINL_DELV_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_FINL_DELV_NAME", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_FINL_DELV_KANA", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SHIPLOC_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SHIPLOC_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SHIPLOC_KANA", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DISP_SPACE_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DISP_SPACE_NAME", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DISP_SPACE_KANA", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_CLAIM_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_CLAIM_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_CLAIM_NAME", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_CLAIM_KANA", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SELLER_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SELLER_GLN", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SELLER_NAME", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SELLER_KANA", Type.GetType("System.String"))
        'Added 2006/09/04
        alTbl.Columns.Add("AL_SELLER_BRANCH", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SHIP_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SHIPFROM_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_RECV_MAKER_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DELV_SHIP_NUMBER", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_ROUTE_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DELV_SERVICE_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_STOCK_TRANS_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_DELV_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_MAJOR_CATEG", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SUB_MAJOR_CATEG", Type.GetType("System.String"))
        ' These dates are Int32, so values stored here must be integers rather than DateTime
        ' values.
        alTbl.Columns.Add("AL_ORDER_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_DIRCT_DELV_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_FINL_DELV_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_CORRECT_DIRCT_DELV_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_CORRECT_FINL_DELV_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_TRANS_OWNERSHIP_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_CAMPAIGN_START_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_CAMPAIGN_END_DATE", Type.GetType("System.Int32"))
        alTbl.Columns.Add("AL_GOODS_CATEG_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_ORDER_CATEG_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_SHIP_NOTIFI_REQ_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_EOS_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_PB_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_TEMPERATURE_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_LIQUOR_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_TRADETYPE_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_PAPERLESS_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_TAXTYPE_CD", Type.GetType("System.String"))
        ' The tax rate is held as String, not as a number.
        alTbl.Columns.Add("AL_TAX_RATE", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_FREE", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_FREE_KANA", Type.GetType("System.String"))
        ' Decimal slip totals for original price, selling price, tax and quantity.
        alTbl.Columns.Add("AL_AMOUNT_ORIGNL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_AMOUNT_SELL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_TAX_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_QUANT_TOTAL", Type.GetType("System.Decimal"))

        alTbl.Columns.Add("AL_ORDERUNIT_QUANT_TOTAL", Type.GetType("System.Decimal")) '発注単位数量合計

        alTbl.Columns.Add("AL_EXTRA_TEXT1", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_EXTRA_TEXT2", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_EXTRA_TEXT3", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_EXTRA_TEXT4", Type.GetType("System.String"))
        alTbl.Columns.Add("AL_EXTRA_TEXT5", Type.GetType("System.String"))

        alTbl.Columns.Add("AL_EXTRA_NUM1", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_EXTRA_NUM2", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_EXTRA_NUM3", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_EXTRA_NUM4", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("AL_EXTRA_NUM5", Type.GetType("System.Decimal"))

        alTbl.Columns.Add("AL_EXTRA_DATE1", Type.GetType("System.DateTime"))
        alTbl.Columns.Add("AL_EXTRA_DATE2", Type.GetType("System.DateTime"))

        ' Receipt, print, credit-sale and add timestamps use DateTime, unlike the Int32 business
        ' dates above.
        alTbl.Columns.Add("AL_RECV_DATE", Type.GetType("System.DateTime"))
        alTbl.Columns.Add("AL_PRINT_REC_DATE", Type.GetType("System.DateTime"))
        alTbl.Columns.Add("AL_PRINT_ACCEPT_LIST_DATE", Type.GetType("System.DateTime"))
        alTbl.Columns.Add("AL_CREDITSALE_DATE", Type.GetType("System.DateTime"))
        alTbl.Columns.Add("AL_ADD_DATE", Type.GetType("System.DateTime"))

        '売掛リスト返品額計算用
        alTbl.Columns.Add("RL_CHAIN_CD", Type.GetType("System.String"))
        ' RL_ return totals and OL_ shipment totals sit in the same row as the AL_ totals, so one
        ' accept row can hold all three sets of figures.
        alTbl.Columns.Add("RL_AMOUNT_ORIGNL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("RL_AMOUNT_SELL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("RL_TAX_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("RL_QUANT_TOTAL", Type.GetType("System.Decimal"))

        '売掛リスト出荷額計算用
        alTbl.Columns.Add("OL_CHAIN_CD", Type.GetType("System.String"))
        alTbl.Columns.Add("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("OL_SHIP_TAX_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("OL_SHIP_QUANT_TOTAL", Type.GetType("System.Decimal"))
        alTbl.Columns.Add("OL_SHIP_UNITQUANT_TOTAL", Type.GetType("System.Decimal"))

    End Sub

    'Pure Data Table39
    Private Sub CreateAcceptDetailsTable()
        ' One row per slip line, keyed by chain code, trade number and line number. It also
        ' carries return (RD_) and shipment (OD_) figures for the same line.
        adTbl.Columns.Add("AD_INDEX", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_CHAIN_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_TRADE_NUMBER", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_LINE_NO", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_PAYER_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_BUYER_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_FINL_DELV_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_CLAIM_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_SELLER_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_TRANS_OWNERSHIP_DATE", Type.GetType("System.Int32"))
        adTbl.Columns.Add("AD_ADD_LINE_NO", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_MINOR_CATEG", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_DETAIL_CATEG", Type.GetType("System.String"))
        ' AD_SCHEDUL_DATE is Int32, but AD_DEADLINE_DATE below is a String column, so values
        ' compared against it are compared as text.
        adTbl.Columns.Add("AD_SCHEDUL_DATE", Type.GetType("System.Int32"))
        adTbl.Columns.Add("AD_DEADLINE_DATE", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_CENTER_DELV_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_MAKER_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_GTIN", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ORDER_ITEM_CD", Type.GetType("System.String"))

        adTbl.Columns.Add("AD_SUPP_ITEM_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ITEM_CD_TYPE", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ITEM_NAME", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ITEM_KANA", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ITEM_SPEC", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ITEM_SPEC_KANA", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_COLOR_CD", Type.GetType("System.String"))

        adTbl.Columns.Add("AD_COLOR_NAME", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_COLOR_KANA", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_SIZE_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_SIZE_NAME", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_SIZE_KANA", Type.GetType("System.String"))

        ' Unit price and line amount are stored in pairs for both original and selling price, as
        ' Decimal.
        adTbl.Columns.Add("AD_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_AMOUNT_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_SELL_PRICE", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_AMOUNT_SELL_PRICE", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_ITEM_TAX", Type.GetType("System.Decimal"))
        ' Order, shipped and accepted quantities each have a matching unit-quantity column, with
        ' the order unit code and package kept as String.
        adTbl.Columns.Add("AD_ORDER_QUANT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_ORDER_UNIT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_ORDER_UNIT_QUANT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_ORDER_UNIT_CD", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_ORDER_UNIT_PACKAGE", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_SHIP_QUANT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_SHIP_UNIT_QUANT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_ACCEPT_QUANT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_ACCEPT_UNIT_QUANT", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_CORRECT_REASON_CD", Type.GetType("System.String"))

        adTbl.Columns.Add("AD_EXTRA_TEXT1", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_EXTRA_TEXT2", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_EXTRA_TEXT3", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_EXTRA_TEXT4", Type.GetType("System.String"))
        adTbl.Columns.Add("AD_EXTRA_TEXT5", Type.GetType("System.String"))

        adTbl.Columns.Add("AD_EXTRA_NUM1", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_EXTRA_NUM2", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_EXTRA_NUM3", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_EXTRA_NUM4", Type.GetType("System.Decimal"))
        adTbl.Columns.Add("AD_EXTRA_NUM5", Type.GetType("System.Decimal"))

        adTbl.Columns.Add("AD_EXTRA_DATE1", Type.GetType("System.DateTime"))
        adTbl.Columns.Add("AD_EXTRA_DATE2", Type.GetType("System.DateTime"))

        adTbl.Columns.Add("AD_ADD_DATE", Type.GetType("System.DateTime"))

        '売掛リスト返品額計算用売掛明細
        adTbl.Columns.Add("RD_CHAIN_CD", Type.GetType("System.String"))
        ' Return figures copied onto the accept line so adView can total them by department
        ' alongside the accepted amounts.
        adTbl.Columns.Add("RD_ORIGNL_PRICE", Type.GetType("System.Decimal"))         '返品:単価
        adTbl.Columns.Add("RD_AMOUNT_ORIGNL_PRICE", Type.GetType("System.Decimal"))  '返品:原単価金額
        adTbl.Columns.Add("RD_SELL_PRICE", Type.GetType("System.Decimal"))           '返品:売単価
        adTbl.Columns.Add("RD_AMOUNT_SELL_PRICE", Type.GetType("System.Decimal"))    '返品:売単価金額
        adTbl.Columns.Add("RD_ITEM_TAX", Type.GetType("System.Decimal"))             '返品:消費税額
        adTbl.Columns.Add("RD_RET_QUANT", Type.GetType("System.Decimal"))            '返品数量

        '売掛リスト出荷額計算用売掛明細
        adTbl.Columns.Add("OD_CHAIN_CD", Type.GetType("System.String"))                    '出荷数0なし
        ' Shipment figures for the same line, kept next to the AD_ and RD_ values in one row.
        adTbl.Columns.Add("OD_SHIP_ORIGNL_PRICE", Type.GetType("System.Decimal"))         '出荷数0なし:単価
        adTbl.Columns.Add("OD_SHIP_AMOUNT_ORIGNL_PRICE", Type.GetType("System.Decimal"))  '出荷数0なし:原単価金額
        adTbl.Columns.Add("OD_SHIP_SELL_PRICE", Type.GetType("System.Decimal"))           '出荷数0なし:売単価
        adTbl.Columns.Add("OD_SHIP_AMOUNT_SELL_PRICE", Type.GetType("System.Decimal"))    '出荷数0なし:売単価金額
        adTbl.Columns.Add("OD_SHIP_ITEM_TAX", Type.GetType("System.Decimal"))             '出荷数0なし:消費税額
        adTbl.Columns.Add("OD_ORDER_QUANT", Type.GetType("System.Decimal"))               '出荷数0なし:発注数量計算用
        adTbl.Columns.Add("OD_ORDER_UNIT", Type.GetType("System.Decimal"))                '出荷数0なし:発注数量計算用
        adTbl.Columns.Add("OD_ORDER_UNIT_QUANT", Type.GetType("System.Decimal"))          '出荷数0なし:発注数量
        adTbl.Columns.Add("OD_ORDER_UNIT_CD", Type.GetType("System.String"))          '出荷数0なし:発注数量

        adTbl.Columns.Add("OD_ORDER_UNIT_PACKAGE", Type.GetType("System.String"))          '出荷数0なし:発注数量
        ' Shipped quantity and shipped unit quantity are the last columns of the detail row, after
        ' the order-unit fields.
        adTbl.Columns.Add("OD_SHIP_QUANT", Type.GetType("System.Decimal"))                '出荷数0なし:出荷数量
        adTbl.Columns.Add("OD_SHIP_UNIT_QUANT", Type.GetType("System.Decimal"))           '出荷数0なし:出荷単位数量

    End Sub

#End Region

End Class

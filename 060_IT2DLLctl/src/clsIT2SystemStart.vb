' Loads the configuration for one selected chain, and then for one user within that chain, into
' the shared info object (clsShareInfo). Other screens read their settings from that object. The
' constructor fixes the folder layout relative to this assembly. getChainList fills the chain-name
' tables. setChainCode reads the chain's sysconf XML into SysconfDs, runs each getter that copies
' one table into info, and builds the database engine control. setUserName then uses that control
' to query the master database for the selected user and to apply that user's shipment and
' test-flag overrides. The menu methods look up button rows in SysconfDs, so they need a
' successful setChainCode first.
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports TelteVik
Imports System.Collections.ArrayList
Imports System.Collections.Hashtable
Imports ZenmeRa
Imports System.Data.SqlClient
Imports WeldeVio


''' <summary>
''' Keeps SysconfDs, DBEctl and the two chain-name hashtables between calls. The order in which
''' callers use the public methods therefore decides what each later method can see.
''' </summary>
Public Class clsIT2SystemStart

#Region "システム定義XML項目"
    'MENU
    Private Const c_MENU_BUTTON As String = "MENU_BUTTON"
    ''' <summary>
    ''' Column names in the MENU_BUTTON table. menuStart and the three menu-button getters pick a
    ''' row by BUTTON_NAME and read one of these columns from it.
    ''' </summary>
    Private Const c_BUTTON_NAME As String = "BUTTON_NAME"
    Private Const c_BUTTON_CLASSID As String = "BUTTON_CLASSID"
    Private Const c_BUTTON_VALUE As String = "BUTTON_VALUE"
    Private Const c_BUTTON_ENABLE As String = "BUTTON_ENABLE"
    Private Const c_BUTTON_VISIBLE As String = "BUTTON_VISIBLE"
    '明細MAX数
    Private Const c_DETAIL_MAX_COUNT As String = "DETAIL_MAX_COUNT"
    'ユーザー定義ファイル項目
    '請求
    'システム情報
    Private Const c_SYSTEM_INFO As String = "SYSTEM_INFO"
    '請求定義
    Private Const c_CLAIM_CONTROL As String = "CLAIM_CONTROL"
    Private Const c_CLAIM_KEY As String = "CLAIM_KEY"
    ''' <summary>
    ''' getClaim_Info compares these keys with the first column of each CLAIM_CONTROL row and takes
    ''' the setting from the second column.
    ''' </summary>
    Private Const c_CLAIM_CUTOFFTYPE As String = "CLAIM_CUTOFFTYPE"
    Private Const c_CLAIM_CUTOFFDAY As String = "CLAIM_CUTOFFDAY"
    Private Const c_CLAIM_TRN_TYPE As String = "CLAIM_TRN_TYPE"    ' ADD 2010/07/23
    '売掛定義
    Private Const c_CLAIM_CREATE_CTRL As String = "CLAIM_CREATE_CTRL"

    '出荷タイプ定義
    Private Const c_SHIPMENT_TYPE As String = "SHIPMENT_TYPE"
    ''' <summary>
    ''' Values of the TYPE column in SHIPMENT_TYPE, and the per-user values in
    ''' GN_SHIPMENT_PACKING.xml. They map to shipment type codes 0, 1 and 2, in the order listed.
    ''' </summary>
    Private Const c_SHIPMENT As String = "SHIPMENT"             '出荷タイプキー
    Private Const c_NON_PACKING As String = "NON_PACKING"
    Private Const c_PACKING As String = "PACKING"
    '出荷作成付番条件定義
    Private Const c_PACKING_CREATE_CONDITION As String = "PACKING_CREATE_CONDITION"
    Private Const c_GN_SHIPMENT_PACKING_XML As String = "GN_SHIPMENT_PACKING"
    ''' <summary>
    ''' Values of PACKING_CREATE_CONDITION, mapped to condition codes as follows: DIRECT 0, FINAL 1,
    ''' DAISHARIN 5, FILEINPUT 6, GENBARYOKU 7 and NONUSE 9.
    ''' </summary>
    Private Const c_DIRECT As String = "DIRECT"     '出荷タイプ=納品タイプ
    Private Const c_FINAL As String = "FINAL"       '出荷タイプ=梱包（輸送単位）
    Private Const c_NONUSE As String = "NONUSE"
    Private Const c_DAISHARIN As String = "DAISHARIN" '出荷タイプ=梱包（代捨理）
    Private Const c_GENBARYOKU As String = "GENBARYOKU" '出荷タイプ=梱包（現場力）
    Private Const c_FILEINPUT As String = "FILEINPUT" '               梱包（FILE INPUT)
    ''' <summary>
    ''' Names of optional single-row sysconf tables. Each one is read from its TYPE column by the
    ''' matching set method.
    ''' </summary>
    Private Const c_CHAIN_MODE As String = "CHAIN_MODE"   'チェーンモード
    Private Const c_JXCLIENT_APP As String = "JXCLIENT_APP" 'JXクライアントシステムの呼び出し方法
    Private Const c_PICK_X_ITEM_CODE As String = "PICK_X_ITEM_CODE" 'ピッキング時ダミーアイテムコード
#End Region


    ''' <summary>
    ''' Holds the chain configuration that setChainCode reads. It is replaced on each chain switch
    ''' that has a non-empty code, and every sysconf getter and menu lookup reads from it.
    ''' </summary>
    Dim SysconfDs As DataSet
    ''' <summary>
    ''' Reused by getUserSHPMENT_info and setTestFlg. Each of them creates a new instance for its
    ''' own file before reading.
    ''' </summary>
    Private gnrl As clsGeneralXml
    ''' <summary>
    ''' Built by setDBEcontrol during setChainCode. setUserName and getUserList take the master
    ''' engine from it, so both depend on a chain having been set.
    ''' </summary>
    Private DBEctl As ZenmeRa.clsDBEngineCtl
    ''' <summary>
    ''' Shared result object that receives every value this class reads. Callers read chain and user
    ''' settings from it.
    ''' </summary>
    Public info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Used only by the three menu-button getters, which log lookup failures instead of showing a
    ''' message box.
    ''' </summary>
    Private log As IT2logger.clsLogger
    ''' <summary>
    ''' Appended to the non-BMS entries returned by getChainList so that callers can tell those
    ''' entries apart in the combined list.
    ''' </summary>
    Private Const c_OLD_SYSTEM_KEY_WORD As String = "[非BMSシステム]"
    Private Const c_NEW_SYSTEM_COMBO_TITLE As String = "◇◇◇"
    Private Const c_OLD_SYSTEM_COMBO_TITLE As String = "◆◆◆"
    ''' <summary>
    ''' Both tables map a chain code to a name or kana name. They are filled only from the BMS query
    ''' in getChainList, and setChainName reads them. One of the list methods must run before
    ''' setChainCode, because Contains on a table that was never created throws.
    ''' </summary>
    Dim ChainNameHash As Hashtable
    Dim ChainKanaHash As Hashtable

#Region "システム定義項目"
    ''' <summary>
    ''' Global system file in the conf folder, read by getOemSystemFlg. It does not depend on the
    ''' selected chain.
    ''' </summary>
    Const SystemXml As String = "IT2System.xml"

    ''' <summary>
    ''' Table names read from their TYPE column by getOemSystemFlg (from IT2System.xml),
    ''' getBMSSystem and getUserCDMode.
    ''' </summary>
    Private Const c_OEM_SYSTEM As String = "OEM_SYSTEM"
    Private Const c_BMS_SYSTEM As String = "BMS_SYSTEM"
    Private Const c_USER_CD_MODE As String = "USER_CD_MODE"

    '新伝票番号採番の方法
    ' - 0:デフォルト
    ' - 1:置き換え設定値
    Private Const c_TRADENO_NEW_OR_BASE As String = "TRADENO_NEW_OR_BASE"
    ''' <summary>
    ''' Read from the TYPE column by getTradeNoNewOrBase. Either one falls back to 0 when its table
    ''' is absent.
    ''' </summary>
    Private Const c_TRADENO_NEW_OR_BASE_RTN As String = "TRADENO_NEW_OR_BASE_RTN"

    'CLAIM_EDI_TYPE 2010/03/22
    Private Const c_CLAIM_EDI_TYPE As String = "CLAIM_EDI_TYPE"
    ''' <summary>
    ''' Keys looked up per user code by setTestFlg. The SHIP and CLAIM keys also fall back to a
    ''' DUMMY entry.
    ''' </summary>
    Private Const c_TEST_FLG As String = "TEST_FLG"
    Private Const c_TEST_FLG_SHIP As String = "TEST_FLG_SHIP"
    Private Const c_TEST_FLG_CLAIM As String = "TEST_FLG_CLAIM"

    'PICKING_USED 20080519
    Private Const c_PICKING_USED As String = "PICKING_USED"
    ''' <summary>
    ''' Read by getPickingUsed. Each one defaults to 0 when its table is missing or unreadable.
    ''' </summary>
    Private Const c_PICKING_USED_REC As String = "PICKING_USED_REC"


    '端数計算定義
    '消費税計算方法
    Private Const c_TaxRate As String = "TaxRate"
    ''' <summary>
    ''' TaxRate is read from its VALUE column, and the rounding-method tables are read from TYPE.
    ''' </summary>
    Private Const c_TaxCalc As String = "CAL_Decimal_Tax"
    Private Const c_TaxSumCalc As String = "CAL_Decimal_TaxSum"

    '消費税計算方法[伝票計]
    Private Const c_TaxCalcIP As String = "CAL_Decimal_Tax_IP"

    '   計算項目定義
    '   取引数量		
    '   原単価、売単価、数量、重量
    Private Const c_CAL_QUANT_TOTAL As String = "CAL_QUANT_TOTAL"
    ''' <summary>
    ''' Rounding-type tables read by getCalPrice from the TYPE column. When a table is missing, the
    ''' corresponding info field is left as it was.
    ''' </summary>
    Private Const c_CAL_ORIGNL_PRICE As String = "CAL_ORIGNL_PRICE"
    Private Const c_CAL_SELL_PRICE As String = "CAL_SELL_PRICE"
    Private Const c_CAL_QUANT As String = "CAL_QUANT"
    Private Const c_CAL_WEIGHT As String = "CAL_WEIGHT"


    ''' <summary>
    ''' Read by getOverOrder. Both fall back to 0 when the table is absent or an error occurs.
    ''' </summary>
    Private Const c_OVER_ORDER As String = "OVER_ORDER"
    Private Const c_OVER_ORDER_NO_MEASURE As String = "OVER_ORDER_NO_MEASURE"

    '端数計算定義[電話]
    Private Const c_TaxRate_TEL As String = "TaxRate_TEL"
    ''' <summary>
    ''' Telephone-order copies of the tax settings, handled exactly like their plain counterparts in
    ''' getTaxInfo.
    ''' </summary>
    Private Const c_TaxCalc_TEL As String = "CAL_Decimal_Tax_TEL"
    Private Const c_TaxSumCalc_TEL As String = "CAL_Decimal_TaxSum_TEL"
    '消費税計算方法[伝票計][電話]
    Private Const c_TaxCalcIP_TEL As String = "CAL_Decimal_Tax_IP_TEL"
    '   計算項目定義[電話分]
    '   取引数量		
    '   原単価、売単価、数量、重量
    Private Const c_CAL_QUANT_TOTAL_TEL As String = "CAL_QUANT_TOTAL_TEL"
    ''' <summary>
    ''' Telephone-order copies of the rounding types, read by the second half of getCalPrice.
    ''' </summary>
    Private Const c_CAL_ORIGNL_PRICE_TEL As String = "CAL_ORIGNL_PRICE_TEL"
    Private Const c_CAL_SELL_PRICE_TEL As String = "CAL_SELL_PRICE_TEL"
    Private Const c_CAL_QUANT_TEL As String = "CAL_QUANT_TEL"
    Private Const c_CAL_WEIGHT_TEL As String = "CAL_WEIGHT_TEL"

    ''' <summary>
    ''' Telephone-order copies of the over-order settings, read and defaulted to 0 by getOverOrder.
    ''' </summary>
    Private Const c_OVER_ORDER_TEL As String = "OVER_ORDER_TEL"
    Private Const c_OVER_ORDER_NO_MEASURE_TEL As String = "OVER_ORDER_NO_MEASURE_TEL"

    '   最大桁数定義
    Private Const c_MAX_AMOUNT_ORIGNL_PRICE_TOTAL As String = "MAX_AMOUNT_ORIGNL_PRICE_TOTAL"
    ''' <summary>
    ''' Upper-limit tables read from their VALUE column by getMaxValue. Each one has a built-in
    ''' default when its table is absent.
    ''' </summary>
    Private Const c_MAX_AMOUNT_SELL_PRICE_TOTAL As String = "MAX_AMOUNT_SELL_PRICE_TOTAL"
    Private Const c_MAX_TAX_TOTAL As String = "MAX_TAX_TOTAL"
    Private Const c_MAX_QUANT_TOTAL As String = "MAX_QUANT_TOTAL"
    Private Const c_MAX_ORDERUNIT_QUANT_TOTAL As String = "MAX_ORDERUNIT_QUANT_TOTAL"
    Private Const c_MAX_UNIT_WEIGHT_TOTAL As String = "MAX_UNIT_WEIGHT_TOTAL"
    Private Const c_MAX_ORIGNL_PRICE As String = "MAX_ORIGNL_PRICE"
    Private Const c_MAX_AMOUNT_ORIGNL_PRICE As String = "MAX_AMOUNT_ORIGNL_PRICE"
    Private Const c_MAX_SELL_PRICE As String = "MAX_SELL_PRICE"
    Private Const c_MAX_AMOUNT_SELL_PRICE As String = "MAX_AMOUNT_SELL_PRICE"
    Private Const c_MAX_ITEM_TAX As String = "MAX_ITEM_TAX"
    Private Const c_MAX_QUANT As String = "MAX_QUANT"
    Private Const c_MAX_UNIT_QUANT As String = "MAX_UNIT_QUANT"
    Private Const c_MAX_WEIGHT As String = "MAX_WEIGHT"

    '出荷送信タイプ定義
    Private Const c_SEND_TYPE As String = "SHIP_SEND_TYPE"
    ''' <summary>
    ''' TYPE values in SHIP_SEND_TYPE. getSendTypeInfo acts only on the SHIPMENT and PACKING rows
    ''' and skips the others.
    ''' </summary>
    Private Const c_SEND_SHIPMENT As String = "SHIPMENT"
    Private Const c_SEND_PACKING As String = "PACKING"
    Private Const c_SEND_PICKING_SHIP As String = "PICKING_SHIP"
    ''' <summary>
    ''' Table whose first column in its first row becomes CHAIN_PACKING_LICENSE.
    ''' </summary>
    Private Const c_PACKING_LICENSE As String = "PACKING_LICENSE"

    ''' <summary>
    ''' Per-user SHIPMENT_SEND values. getUserSHPMENT_info maps SEND to 0 and noSEND to 1.
    ''' </summary>
    Private Const c_Send As String = "SEND"
    Private Const c_noSend As String = "noSEND"

#End Region
#Region "機能制限テーブル項目"
    ''' <summary>
    ''' Global feature table in the conf folder. getUserFunctional loads each row's KEY and
    ''' REFLECTION_FLAG into info.USER_FUNCTIONAL.
    ''' </summary>
    Private Const FunctionalXML As String = "quateRenFunctional.xml"
    Private Const c_KEY As String = "KEY"
    Private Const c_REFLECTION_FLAG As String = "REFLECTION_FLAG"
#End Region


    ''' <summary>
    ''' Creates the shared objects and then fixes the directory layout. Any failure is rethrown, so
    ''' an instance never exists without its paths set.
    ''' </summary>
    Sub New()
        Try
            info = New IT2ShareInfo.clsShareInfo
            log = New IT2logger.clsLogger
            '初期処理ルーチン（パス設定の一括化）
            setDir()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    '_______________________________________________________________________________
    '　機能：各種初期値セット　（PATH設定）
    '
    '　引数：（INP）  
    '　　　　（OUT）  strErr     :エラーMSG
    '　　　　（IN OUT）
    '　戻値：TRUE:成功
    '　　　　FALSE:失敗
    '
    '  備考  ：ここの処理は弁慶に合わせて処理している！！
    '                                由来：MODULE1:CONFMAKE()
    '_______________________________________________________________________________
    Public Sub setDir()
        ' Every folder is derived from getMyPath. Called from here, getMyPath gives the folder of
        ' this class's own assembly, and the other folders are its siblings. For example,
        ' D:\sys\pg gives DIR_ROOT D:\sys\ and DIR_XML D:\sys\conf\.
        Try
            '各種ディレクトリのセット
            info.DIR_ROOT = Path.GetFullPath(Path.Combine(getMyPath(), "..\"))
            info.DIR_PG = getMyPath()
            info.DIR_BIN_NEW = getMyPath()
            ' DIR_PG and DIR_BIN_NEW both point to the program folder itself, while DIR_BIN_ORG
            ' points to a sibling bin folder.
            info.DIR_BIN_ORG = Path.GetFullPath(Path.Combine(getMyPath(), "..\bin\"))

            ' The trailing separator on DIR_XML matters, because setDBEcontrol and getOemSystemFlg
            ' join file names onto it with & instead of Path.Combine.
            info.DIR_XML = Path.GetFullPath(Path.Combine(getMyPath(), "..\conf\"))
            info.DIR_WK = Path.GetFullPath(Path.Combine(getMyPath(), "..\wk\"))
            info.DIR_MDB = Path.GetFullPath(Path.Combine(getMyPath(), "..\mdb\"))
            info.DIR_RPT = Path.GetFullPath(Path.Combine(getMyPath(), "..\rpt\"))
            info.DIR_XSD = Path.GetFullPath(Path.Combine(getMyPath(), "..\xsd\"))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    '_______________________________________________________________________________
    '　機能：各種初期値セット　（PATH設定）
    '
    '　引数：（INP）     strChainCode          :チェーンコード
    '　　　　（OUT）  
    '　　　　（IN OUT）
    '　戻値：0:成功
    '        0以外：失敗
    '
    '　備考：　機能　　　    ：DB,XML,XSD
    '             　弁慶由来　：MODULE1:Public Function setChain_DIR_Infomation
    '_______________________________________________________________________________

    Public Function setChainCode(ByVal strChainCode As String) As Integer

        ' Switches the whole info object to a new chain. It sets the chain folders, loads the
        ' sysconf file and runs every getter in a fixed order. It then builds the DB control, sets
        ' the chain name and loads the feature table. It returns 0 on success and 255 after any
        ' exception that reaches this method.
        Try
            info.CHAIN_CODE = strChainCode 'チェーンコードセットPATH
            ' Chain-specific folders are subfolders named after the chain code under conf, xsd and
            ' rpt. The sysconf file and the SQL definitions are looked up in the conf subfolder.
            info.DIR_CHAIN_XML = Path.Combine(info.DIR_XML, strChainCode)
            info.DIR_CHAIN_XSD = Path.Combine(info.DIR_XSD, strChainCode)
            info.DIR_CHAIN_RPT = Path.Combine(info.DIR_RPT, strChainCode)

            ' An empty code clears the chain name and drops the DB control and history object. It
            ' then returns success without reading any sysconf file.
            If info.CHAIN_CODE = "" Then
                setChainName("")
                info.DBECTL = Nothing
                info.HISTORY_OBJECT = Nothing
                Return 0
            End If

            ' Only this one chain code can choose between two sysconf variants. The full variant
            ' is used when a mode.config marker file exists in its conf subfolder, and every other
            ' chain uses sysconf.xml.
            If info.CHAIN_CODE = "9945000000001" Then
                '特定チェーンの場合

                If File.Exists(Path.Combine(info.DIR_CHAIN_XML, "mode.config")) Then
                    'FULLパターン
                    info.SYSCONF_FILE = "sysconf_FULL.xml"
                Else
                    'EDI軽量パターン
                    info.SYSCONF_FILE = "sysconf.xml"
                End If
            Else
                ' 移行検証用
                info.SYSCONF_FILE = "sysconf.xml"
            End If

            'sysconfファイルを読み込む
            SysconfDs = Nothing
            ' A fresh DataSet keeps tables from the previous chain's file from being merged in.
            ' ReadXml throws when the file is missing, and that is reported through the catch
            ' below as 255.
            SysconfDs = New DataSet
            SysconfDs.ReadXml(Path.Combine(info.DIR_CHAIN_XML, info.SYSCONF_FILE))

            'sysconf取得項目------
            info.DETAIL_MAX_COUNT = getDetailMaxCount()
            getClaim_Info()
            getCreditSales_Info()
            getShipTypeInfo()
            getCalPrice()
            setPickXItemCode()
            setChainMode()
            setJXClientApp()
            getTaxInfo()
            getOemSystemFlg()
            getBMSSystem()
            getOverOrder()
            getMaxValue()
            getUserCDMode()
            getTradeNoNewOrBase()
            getClaimEDIType()
            getPickingUsed()
            getSendTypeInfo()
            getSendUsed()
            getSBDH()
            getCalInvoice()
            getPackingLicense()
            '各種DBコントロールのセット
            setDBEcontrol()
            ' DBECTL is published even when setEngine reported failure, because setDBEcontrol only
            ' shows a message in that case.
            info.DBECTL = DBEctl
            '会社コードをクラス内に設定する
            setChainName(strChainCode)

            ' The feature table is global and is reloaded on every chain switch. A missing file
            ' leaves an empty table.
            getUserFunctional()
            Return 0
        Catch ex As Exception
            ' Fields already copied into info before the failure stay as they are, so a failed
            ' switch can leave a mix of old and new chain settings.
            MsgBox("チェーンシステム情報取得に失敗しました。" & info.SYSCONF_FILE & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
            Return 255
        End Try

    End Function


    '_______________________________________________________________________________
    '　機能：利用会社コードセット
    '
    '　引数：（INP）     strUserCode          :チェーンコード
    '　　　　（OUT）  
    '　　　　（IN OUT）
    '　戻値：0:成功
    '        0以外：失敗
    '
    '　備考：　機能　　　    ：DB,XML,XSD
    '             　弁慶由来　：自己処理の為無し
    '_______________________________________________________________________________
    Public Function setUserName(ByVal strUserCode As String) As Integer
        ' Filled by reference by getDataDataSet. It is only read after that call has reported
        ' success.
        Dim SelDS As DataSet
        Dim arrRDS As New ArrayList       'SELECT文
        Dim hashsql As New Hashtable   '作成されたSQL文をとりあえず入れておく用
        Dim xmlSQL As New clsSqlXml      'XML操作クラス

        ' Selects the user within the current chain and copies the user's name, claim code and
        ' SBDH identifiers into info. It then applies the shipment and test-flag overrides. It
        ' returns 0 on success, including an empty code, and 255 when the engine, the query or the
        ' lookup fails.
        Try
            '入力値のセットはまず行う
            setUserCode(strUserCode)

            ' An empty code clears the user without touching the database, which lets a caller
            ' deselect the user.
            If strUserCode = "" Then
                setUserName("", "")
                Return 0
            End If


            Dim dbengineMaster As clsBaseEngine  'DBエンジンオブジェクト
            ' Depends on DBEctl from a successful setChainCode, because the engine is looked up by
            ' the name stored in info.
            dbengineMaster = DBEctl.getEngine(info.USER_MASTER_DB_ENGINE_NAME)

            'クライアントサーバー切り替えのため、エンジンをスタートさせる
            If dbengineMaster.engineStart(True) = False Then
                MsgBox("MASTERエンジンスタートに失敗しました" + vbCrLf + dbengineMaster.ERR_MSG, MsgBoxStyle.Exclamation, "quateRen/AE")
                Return 255
            End If
            ' The engine maps the logical SELLER_MASTER columns to real column names. The query
            ' then filters on chain code and user code, and the second table is passed empty.
            Dim inhshData As New WeldeVio.IT2EXHashTable
            Dim inhshDummy As New WeldeVio.IT2EXHashTable
  
            inhshData.Add(dbengineMaster.getChainCodeDBColumn("SELLER_MASTER"), info.CHAIN_CODE)
            inhshData.Add(dbengineMaster.getUserCodeDBColumn("SELLER_MASTER"), info.USER_CODE)

            '会社名の取得

            If dbengineMaster.getDataDataSet(SelDS, "SEL_USER_NAME", inhshData, inhshDummy) = False Then
                ' A failed query also resets the user code, so later checks on USER_CODE (such as
                ' menuStart) treat the user as unselected.
                MsgBox("利用会社名取得に失敗しました。" & vbCrLf & dbengineMaster.ERR_MSG, MsgBoxStyle.Exclamation)
                setUserCode("")
                setUserName("", "")
                Return 255
            End If

            ' A code that matches no row is treated like a failed query: the user is cleared and
            ' 255 is returned.
            If SelDS.Tables(0).Rows.Count = 0 Then
                setUserCode("")
                setUserName("", "")
                Return 255
            End If

            'メンバーへ会社情報をセット
            setUserName(SelDS.Tables(0).Rows(0).Item("SM_CLAIM_NAME"), SelDS.Tables(0).Rows(0).Item("SM_CLAIM_NAME_KANA"))
            ' Only the first returned row is used, even if the query returned several.
            setClaimCode(SelDS.Tables(0).Rows(0).Item("SM_CLAIM_CD"), SelDS.Tables(0).Rows(0).Item("SM_CLAIM_GLN"))


            ' For BMS system type 7, the user SBDH ID is derived from master columns according to
            ' CHAIN_MODE. Chain-level SBDH values from getSBDH are left alone in this case.
            If info.CHAIN_BMS_SYSTEM = 7 Then

                Select Case info.CHAIN_MODE

                    Case 17001
                        If SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID") Is System.DBNull.Value = True Then
                            info.USER_SBDH_ID = String.Empty
                        Else
                            info.USER_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID")
                        End If

                    Case 18001
                        ' This mode joins two columns. For example, SM_TRANS_ID "A1" and
                        ' SM_EXTRA_TEXT1 "B2" give "A1B2", and if either column is null the result
                        ' is empty.
                        If SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID") Is System.DBNull.Value = True _
                                Or SelDS.Tables(0).Rows(0).Item("SM_EXTRA_TEXT1") Is System.DBNull.Value = True Then
                            info.USER_SBDH_ID = String.Empty
                        Else
                            info.USER_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID") & SelDS.Tables(0).Rows(0).Item("SM_EXTRA_TEXT1")
                        End If

                    Case 20001
                        If SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID") Is System.DBNull.Value = True Then
                            info.USER_SBDH_ID = String.Empty
                        Else
                            info.USER_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID")
                        End If

                    Case 23001
                        If SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID") Is System.DBNull.Value = True Then
                            info.USER_SBDH_ID = String.Empty
                        Else
                            info.USER_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID")
                        End If

                    Case 25001
                        If SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID") Is System.DBNull.Value = True Then
                            info.USER_SBDH_ID = String.Empty
                        Else
                            info.USER_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_TRANS_ID")
                        End If

                    ' Any other chain mode falls back to the user code itself as the SBDH ID.
                    Case Else
                        info.USER_SBDH_ID = info.USER_CODE

                End Select

            Else
                'それ以外のシステムはセールスマスタの情報を取得する。
                If IsDBNull(SelDS.Tables(0).Rows(0).Item("SM_CHAIN_SBDH_ID")) <> True Then
                    info.CHAIN_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_CHAIN_SBDH_ID")
                End If

                If IsDBNull(SelDS.Tables(0).Rows(0).Item("SM_CHAIN_SBDH_ID_PUBLISHER")) <> True Then
                    info.CHAIN_SBDH_ID_PUBLISHER = SelDS.Tables(0).Rows(0).Item("SM_CHAIN_SBDH_ID_PUBLISHER")
                End If

                If IsDBNull(SelDS.Tables(0).Rows(0).Item("SM_USER_SBDH_ID")) <> True Then
                    info.USER_SBDH_ID = SelDS.Tables(0).Rows(0).Item("SM_USER_SBDH_ID")
                End If

                If IsDBNull(SelDS.Tables(0).Rows(0).Item("SM_USER_SBDH_ID_PUBLISHER")) <> True Then
                    info.USER_SBDH_ID_PUBLISHER = SelDS.Tables(0).Rows(0).Item("SM_USER_SBDH_ID_PUBLISHER")
                End If

            End If

            ' These run last because they read USER_CODE and the chain defaults (shipment type,
            ' condition and send flag) that are already in info.
            getUserSHPMENT_info()
            setTestFlg()

            Return 0
        Catch ex As Exception
            ' An unexpected exception is shown and reported as 255. User fields set before the
            ' exception keep their new values.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)

            Return 255
        End Try

    End Function

#Region "sysconfメソッド"
    ''' <summary>
    ''' Reads the first row of SYSTEM_INFO with implicit conversion. Any failure, such as a missing
    ''' table or row, returns the value already in info, so the previous setting survives.
    ''' </summary>
    Private Function getDetailMaxCount() As Integer
        Try
            Return SysconfDs.Tables(c_SYSTEM_INFO).Rows(0).Item(c_DETAIL_MAX_COUNT)
        Catch ex As Exception
            Return info.DETAIL_MAX_COUNT
        End Try
    End Function
    ''' <summary>
    ''' Scans CLAIM_CONTROL as key/value rows rather than reading fixed columns, so the rows may
    ''' appear in any order.
    ''' </summary>
    Private Sub getClaim_Info()
        Dim i As Integer
        Dim strKeyDay As String

        Try

            ' Without the table, the claim fields keep whatever values they already had.
            If IsNothing(SysconfDs.Tables(c_CLAIM_CONTROL)) = True Then Exit Sub
            With SysconfDs.Tables(c_CLAIM_CONTROL).Rows
                For i = 0 To .Count - 1
                    If .Item(i).Item(0) = c_CLAIM_CUTOFFTYPE Then info.CLAIM_CUTOFFTYPE = .Item(i).Item(1)
                    If .Item(i).Item(0) = c_CLAIM_CUTOFFDAY Then
                        strKeyDay = .Item(i).Item(1)
                        ' The cutoff day is a comma list split into strings. For example,
                        ' "10,20,31" gives three entries, "10", "20" and "31".
                        info.CLAIM_CUTOFFDAY = strKeyDay.Split(","c)
                    End If
                    ' CLAIM_TRN_METHOD is set only when the type is 1. It becomes 1 when the third
                    ' column is "ALL" and 0 otherwise, so any other type leaves the method
                    ' unchanged.
                    If .Item(i).Item(0) = c_CLAIM_TRN_TYPE Then
                        info.CLAIM_TRN_TYPE = .Item(i).Item(1)

                        If CInt(.Item(i).Item(1)) = 1 Then
                            If .Item(i).Item(2) = "ALL" Then
                                info.CLAIM_TRN_METHOD = 1
                            Else
                                info.CLAIM_TRN_METHOD = 0
                            End If
                        End If

                    End If
                Next i
            End With
        Catch ex As Exception
            ' Shows the error and rethrows it, which makes setChainCode report failure.
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "請求システム定義情報取得")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads four settings by column position from the first row. A reordered XML therefore shifts
    ''' every value.
    ''' </summary>
    Private Sub getCreditSales_Info()
        Try
            If IsNothing(SysconfDs.Tables(c_CLAIM_CREATE_CTRL)) = True Then Exit Sub
            info.CREDITSALE_FLG = SysconfDs.Tables(c_CLAIM_CREATE_CTRL).Rows(0).Item(0)
            info.CREDITSALE_MODE = SysconfDs.Tables(c_CLAIM_CREATE_CTRL).Rows(0).Item(1)
            info.CREDITSALE_KEY1 = SysconfDs.Tables(c_CLAIM_CREATE_CTRL).Rows(0).Item(2)
            info.CREDITSALE_KEY2 = SysconfDs.Tables(c_CLAIM_CREATE_CTRL).Rows(0).Item(3)
        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "売掛定義情報取得")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each table is optional. A missing table leaves the matching info field untouched, while a
    ''' present table with no rows throws and aborts the chain switch.
    ''' </summary>
    Private Sub getCalPrice()
        Try
            If Not IsNothing(SysconfDs.Tables(c_CAL_ORIGNL_PRICE)) Then
                info.CHAIN_CAL_ORIGNL_PRICE = SysconfDs.Tables(c_CAL_ORIGNL_PRICE).Rows(0).Item("TYPE")
            End If

            If Not IsNothing(SysconfDs.Tables(c_CAL_SELL_PRICE)) Then
                info.CHAIN_CAL_SELL_PRICE = SysconfDs.Tables(c_CAL_SELL_PRICE).Rows(0).Item("TYPE")
            End If
            If Not IsNothing(SysconfDs.Tables(c_CAL_QUANT)) Then
                info.CHAIN_CAL_QUANT = SysconfDs.Tables(c_CAL_QUANT).Rows(0).Item("TYPE")
            End If
            If Not IsNothing(SysconfDs.Tables(c_CAL_WEIGHT)) Then
                info.CHAIN_CAL_WEIGHT = SysconfDs.Tables(c_CAL_WEIGHT).Rows(0).Item("TYPE")
            End If

            If Not IsNothing(SysconfDs.Tables(c_CAL_QUANT_TOTAL)) Then
                info.CHAIN_CAL_QUANT_TOTAL = SysconfDs.Tables(c_CAL_QUANT_TOTAL).Rows(0).Item("TYPE")
            End If

            '電話[TEL]
            If Not IsNothing(SysconfDs.Tables(c_CAL_ORIGNL_PRICE_TEL)) Then
                info.CHAIN_CAL_ORIGNL_PRICE_TEL = SysconfDs.Tables(c_CAL_ORIGNL_PRICE_TEL).Rows(0).Item("TYPE")
            End If

            If Not IsNothing(SysconfDs.Tables(c_CAL_SELL_PRICE_TEL)) Then
                info.CHAIN_CAL_SELL_PRICE_TEL = SysconfDs.Tables(c_CAL_SELL_PRICE_TEL).Rows(0).Item("TYPE")
            End If
            If Not IsNothing(SysconfDs.Tables(c_CAL_QUANT_TEL)) Then
                info.CHAIN_CAL_QUANT_TEL = SysconfDs.Tables(c_CAL_QUANT_TEL).Rows(0).Item("TYPE")
            End If
            If Not IsNothing(SysconfDs.Tables(c_CAL_WEIGHT_TEL)) Then
                info.CHAIN_CAL_WEIGHT_TEL = SysconfDs.Tables(c_CAL_WEIGHT_TEL).Rows(0).Item("TYPE")
            End If

            If Not IsNothing(SysconfDs.Tables(c_CAL_QUANT_TOTAL_TEL)) Then
                info.CHAIN_CAL_QUANT_TOTAL_TEL = SysconfDs.Tables(c_CAL_QUANT_TOTAL_TEL).Rows(0).Item("TYPE")
            End If
            '電話[TEL](END)

        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "端数計算方法情報定義")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as getCalPrice, except that the tax rate comes from a VALUE column instead of
    ''' TYPE.
    ''' </summary>
    Private Sub getTaxInfo()
        Try
            '消費税計算方法（商品毎金額計）
            If Not IsNothing(SysconfDs.Tables(c_TaxCalc)) Then
                info.CHAIN_DECIMAL_TAX_CALC = SysconfDs.Tables(c_TaxCalc).Rows(0).Item("TYPE")
            End If
            '消費税計算方法(行毎金額計)
            If Not IsNothing(SysconfDs.Tables(c_TaxSumCalc)) Then
                info.CHAIN_DECIMAL_TAXSUM_CALC = SysconfDs.Tables(c_TaxSumCalc).Rows(0).Item("TYPE")
            End If

            '消費税率
            If Not IsNothing(SysconfDs.Tables(c_TaxRate)) Then
                info.CHAIN_TAX_RATE = SysconfDs.Tables(c_TaxRate).Rows(0).Item("VALUE")
            End If

            '消費税計算方法（伝票毎金額計）
            If Not IsNothing(SysconfDs.Tables(c_TaxCalcIP)) Then
                info.CHAIN_DECIMAL_TAX_CALC_IP = SysconfDs.Tables(c_TaxCalcIP).Rows(0).Item("TYPE")
            End If


            '電話[TEL]
            '消費税計算方法（商品毎金額計）
            If Not IsNothing(SysconfDs.Tables(c_TaxCalc_TEL)) Then
                info.CHAIN_DECIMAL_TAX_CALC_TEL = SysconfDs.Tables(c_TaxCalc_TEL).Rows(0).Item("TYPE")
            End If
            '消費税計算方法(行毎金額計)
            If Not IsNothing(SysconfDs.Tables(c_TaxSumCalc_TEL)) Then
                info.CHAIN_DECIMAL_TAXSUM_CALC_TEL = SysconfDs.Tables(c_TaxSumCalc_TEL).Rows(0).Item("TYPE")
            End If

            '消費税率
            If Not IsNothing(SysconfDs.Tables(c_TaxRate_TEL)) Then
                info.CHAIN_TAX_RATE_TEL = SysconfDs.Tables(c_TaxRate_TEL).Rows(0).Item("VALUE")
            End If

            '消費税計算方法（伝票毎金額計）
            If Not IsNothing(SysconfDs.Tables(c_TaxCalcIP_TEL)) Then
                info.CHAIN_DECIMAL_TAX_CALC_IP_TEL = SysconfDs.Tables(c_TaxCalcIP_TEL).Rows(0).Item("TYPE")
            End If

            '電話[TEL](END)
        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "税金計算方法情報定義")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The three flags record which shipment types appear at all, so that incomplete definitions
    ''' can be reported at the end.
    ''' </summary>
    Private Sub getShipTypeInfo()
        Dim shipType As Boolean = False
        Dim nonPacking As Boolean = False
        Dim packing As Boolean = False

        Try
            ' A missing definition only warns and returns normally, so the chain switch continues
            ' with the shipment fields unchanged.
            If IsNothing(SysconfDs.Tables(c_SHIPMENT_TYPE)) = True Then
                MsgBox("出荷タイプ定義がされていません" & vbCrLf & "sysconf.xmlに出荷タイプを定義して下さ～い", MsgBoxStyle.Exclamation, "出荷タイプ情報定義")
                Exit Sub
            End If
            If IsNothing(SysconfDs.Tables(c_PACKING_CREATE_CONDITION)) = True Then
                MsgBox("出荷梱包作成条件定義がされていません" & vbCrLf & "sysconf.xmlに出荷梱包作成条件を定義して下さ～い", MsgBoxStyle.Exclamation, "出荷梱包作成条件定義")
                Exit Sub
            End If
            With SysconfDs.Tables(c_SHIPMENT_TYPE)
                ' Select with no filter returns every row. Calling Select("") again on each pass
                ' yields the same rows, indexed by i.
                For i As Integer = 0 To .Select.Length - 1
                    Select Case .Select("")(i).Item("TYPE")
                        Case c_SHIPMENT
                            shipType = True
                            ' The code is inverted: USED true gives 0 and USED false gives 1. A
                            ' row with DEFAULT true sets the chain default to that type's code,
                            ' and when several rows are marked default the last one wins.
                            If .Select("")(i).Item("USED") Then
                                info.CHAIN_SHIPTYPE_SHIPMENT = 0
                            Else
                                info.CHAIN_SHIPTYPE_SHIPMENT = 1
                            End If
                            If .Select("")(i).Item("DEFAULT") Then
                                info.CHAIN_SHIPTYPE_DEFAULT = 0
                            End If
                        Case c_NON_PACKING
                            nonPacking = True
                            If .Select("")(i).Item("USED") Then
                                info.CHAIN_SHIPTYPE_NONPACKING = 0
                            Else
                                info.CHAIN_SHIPTYPE_NONPACKING = 1
                            End If
                            If .Select("")(i).Item("DEFAULT") Then
                                info.CHAIN_SHIPTYPE_DEFAULT = 1
                            End If
                        Case c_PACKING
                            packing = True
                            If .Select("")(i).Item("USED") Then
                                info.CHAIN_SHIPTYPE_PACKING = 0
                            Else
                                info.CHAIN_SHIPTYPE_PACKING = 1
                            End If
                            If .Select("")(i).Item("DEFAULT") Then
                                info.CHAIN_SHIPTYPE_DEFAULT = 2
                            End If
                    End Select
                Next
            End With
            With SysconfDs.Tables(c_PACKING_CREATE_CONDITION)

                ' Only the first column of the first row is used. An unknown value falls into Case
                ' Else and becomes 9, the same as NONUSE.
                Select Case .Rows(0).Item(0)
                    Case c_DIRECT
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 0
                    Case c_FINAL
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 1
                    Case c_DAISHARIN
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 5 '代捨理利用
                    Case c_FILEINPUT
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 6 'FILE INPUT利用
                    Case c_GENBARYOKU
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 7 '現場力利用
                    Case c_NONUSE
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 9
                    Case Else
                        info.CHAIN_SHIP_CONDITION_DEFAULT = 9
                End Select
            End With

            ' When all three types are disabled, the default becomes 9 whatever DEFAULT flags were
            ' set.
            If (info.CHAIN_SHIPTYPE_SHIPMENT = 1 And info.CHAIN_SHIPTYPE_NONPACKING = 1 And info.CHAIN_SHIPTYPE_PACKING = 1) Then info.CHAIN_SHIPTYPE_DEFAULT = 9

            ' Missing types are only reported. Codes from earlier chains stay in info for any type
            ' that was not listed.
            If shipType = False Or nonPacking = False Or packing = False Then
                MsgBox("出荷タイプ定義記載不備[全ての出荷タイプの記載が必要です]", MsgBoxStyle.Exclamation, "出荷タイプ情報定義")
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "出荷タイプ情報定義")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Starts from the chain defaults and applies the user's overrides from
    ''' GN_SHIPMENT_PACKING.xml, which is keyed by user code.
    ''' </summary>
    Private Sub getUserSHPMENT_info()
        Dim w_key As String

        Try

            gnrl = Nothing
            gnrl = New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_SHIPMENT_PACKING.xml"))

            ' The defaults are assigned only inside this branch. On failure, the previous user's
            ' values stay in info.
            If gnrl.initWriteXml() = True Then
                info.USER_SHIPTYPE = info.CHAIN_SHIPTYPE_DEFAULT
                info.USER_SHIP_CONDITION = info.CHAIN_SHIP_CONDITION_DEFAULT

                ' The chain send setting runs from 0 to 3, and the user value keeps only the low
                ' choice: 2 becomes 0 and 3 becomes 1. Any other value leaves USER_SHIPSEND_USED
                ' as it was.
                Select Case info.CHAIN_SHIPSEND_USED
                    Case 0, 1
                        info.USER_SHIPSEND_USED = info.CHAIN_SHIPSEND_USED
                    Case 2, 3
                        info.USER_SHIPSEND_USED = info.CHAIN_SHIPSEND_USED - 2
                End Select

                ' An empty result means the user has no entry, so the chain default stays. An
                ' unrecognised value is ignored in the same way.
                w_key = gnrl.getValue(info.USER_CODE, c_SHIPMENT_TYPE)

                If w_key <> String.Empty Then
                    Select Case w_key
                        Case c_SHIPMENT
                            info.USER_SHIPTYPE = 0
                        Case c_NON_PACKING
                            info.USER_SHIPTYPE = 1
                        Case c_PACKING
                            info.USER_SHIPTYPE = 2
                    End Select
                End If

                w_key = gnrl.getValue(info.USER_CODE, c_PACKING_CREATE_CONDITION)

                If w_key <> String.Empty Then
                    Select Case w_key
                        Case c_DIRECT '指定なし
                            info.USER_SHIP_CONDITION = 0 '納品モード
                        Case c_FINAL '最終出荷単位　
                            info.USER_SHIP_CONDITION = 1 '梱包 (輸送単位)
                        Case c_DAISHARIN
                            info.USER_SHIP_CONDITION = 5 '輸送単位(代捨理利用)
                        Case c_FILEINPUT
                            info.USER_SHIP_CONDITION = 6 '梱包(FILE INPUT利用)
                        Case c_GENBARYOKU
                            info.USER_SHIP_CONDITION = 7
                        Case c_NONUSE
                            info.USER_SHIP_CONDITION = 9
                    End Select

                End If

                ' The key here is the literal "SHIPMENT_SEND" rather than a constant. SEND selects
                ' 0 and noSEND selects 1.
                w_key = gnrl.getValue(info.USER_CODE, "SHIPMENT_SEND")

                If w_key <> String.Empty Then
                    Select Case w_key
                        Case c_Send
                            info.USER_SHIPSEND_USED = 0
                        Case c_noSend
                            info.USER_SHIPSEND_USED = 1
                    End Select

                End If

            Else
                ' The failure only warns, and the exception path rethrows to setUserName's catch.
                MsgBox("利用会社出荷タイプ取得エラー" & vbCrLf & gnrl.ERR_MSG, MsgBoxStyle.Exclamation, "利用会社出荷タイプ定義")
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' The history object must already hold a clsRegistHistory, because the cast and the call run
    ''' on every user change, including clearing.
    ''' </summary>
    Private Sub setUserCode(ByVal strUserCode As String)
        Try
            info.USER_CODE = strUserCode
            CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory).setUserInfo(info.USER_CODE, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Passes info.USER_CODE to the history object, so setUserCode has to run first for the history
    ''' to record the correct pair.
    ''' </summary>
    Private Sub setUserName(ByVal strName As String, ByVal strNameKana As String)
        info.USER_NAME = strName
        info.USER_NAME_KANA = strNameKana
        CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory).setUserInfo(info.USER_CODE, strName)
    End Sub

    Private Sub setClaimCode(ByVal strCode As String, ByVal strGLN As String)
        info.USER_CLAIM_CD = strCode
        info.USER_CLAIM_GLN = strGLN
    End Sub

    ''' <summary>
    ''' Looks up the display names from the tables that getChainList built. A code missing from
    ''' them, such as a non-BMS chain, gets empty names.
    ''' </summary>
    Private Sub setChainName(ByVal strCode As String)

        Try
            'まずは会社名コンボからチェーン名を取得
            If ChainNameHash.Contains(strCode) Then
                info.CHAIN_NAME = ChainNameHash(strCode)
            Else
                info.CHAIN_NAME = ""
            End If
            '会社名コンボからチェーン名カナを取得
            If ChainKanaHash.Contains(strCode) Then
                info.CHAIN_NAME_KANA = ChainKanaHash(strCode)
            Else
                info.CHAIN_NAME_KANA = ""
            End If

            CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory).setChainInfo(info.CHAIN_CODE, info.CHAIN_NAME)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Optional table. When it is absent, PICK_X_ITEM_CODE keeps its previous value.
    ''' </summary>
    Private Sub setPickXItemCode()

        Try

            If Not IsNothing(SysconfDs.Tables(c_PICK_X_ITEM_CODE)) Then
                info.PICK_X_ITEM_CODE = SysconfDs.Tables(c_PICK_X_ITEM_CODE).Rows(0).Item("TYPE")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' CHAIN_MODE is left unchanged when the table is absent. setUserName's SBDH selection depends
    ''' on it.
    ''' </summary>
    Private Sub setChainMode()

        Try

            If Not IsNothing(SysconfDs.Tables(c_CHAIN_MODE)) Then
                info.CHAIN_MODE = SysconfDs.Tables(c_CHAIN_MODE).Rows(0).Item("TYPE")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most of the set methods, an absent table resets the value to 0, so nothing carries
    ''' over from the previous chain.
    ''' </summary>
    Private Sub setJXClientApp()

        Try

            If Not IsNothing(SysconfDs.Tables(c_JXCLIENT_APP)) Then
                info.JXCLIENT_APP = SysconfDs.Tables(c_JXCLIENT_APP).Rows(0).Item("TYPE")
            Else
                info.JXCLIENT_APP = 0
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Test flags default to 1. Per-user entries in the chain's test flag file can turn each flag
    ''' to 0.
    ''' </summary>
    Private Sub setTestFlg()

        Try
            Dim strValue As String
            Dim strFilePath As String = Path.Combine(info.DIR_CHAIN_XML, info.c_GN_TEST_FLG_FILE)

            ' Without the file, all three flags are 1.
            If File.Exists(strFilePath) = False Then
                info.TEST_FLG = 1
                info.TEST_FLG_SHIP = 1
                info.TEST_FLG_CLAIM = 1
                Exit Sub
            End If

            ' The flags are reset before reading so that values from the previous user do not
            ' survive a partial file.
            info.TEST_FLG = 1
            info.TEST_FLG_SHIP = 1
            info.TEST_FLG_CLAIM = 1

            gnrl = Nothing
            gnrl = New WeldeVio.clsGeneralXml(strFilePath)

            If gnrl.initReadXml() = True Then
                ' TEST_FLG uses only the user's own entry. A numeric 1 keeps it at 1, any other
                ' number gives 0, and a non-numeric value leaves it at 1.
                strValue = gnrl.getValue(info.USER_CODE, c_TEST_FLG)
                If IsNumeric(strValue) Then
                    If CInt(strValue) = 1 Then
                        info.TEST_FLG = 1
                    Else
                        info.TEST_FLG = 0
                    End If
                End If

                strValue = String.Empty
                strValue = gnrl.getValue(info.USER_CODE, c_TEST_FLG_SHIP)
                If IsNumeric(strValue) Then
                    If CInt(strValue) = 1 Then
                        info.TEST_FLG_SHIP = 1
                    Else
                        info.TEST_FLG_SHIP = 0
                    End If
                Else
                    ' The ship flag falls back to the DUMMY entry when the user's value is not
                    ' numeric. For example, if the user has no entry and DUMMY holds "0",
                    ' TEST_FLG_SHIP becomes 0.
                    strValue = gnrl.getValue("DUMMY", c_TEST_FLG_SHIP)
                    If IsNumeric(strValue) Then
                        If CInt(strValue) = 1 Then
                            info.TEST_FLG_SHIP = 1
                        Else
                            info.TEST_FLG_SHIP = 0
                        End If
                    End If
                End If

                strValue = String.Empty
                strValue = gnrl.getValue(info.USER_CODE, c_TEST_FLG_CLAIM)
                If IsNumeric(strValue) Then
                    If CInt(strValue) = 1 Then
                        info.TEST_FLG_CLAIM = 1
                    Else
                        info.TEST_FLG_CLAIM = 0
                    End If
                Else
                    ' The claim flag uses the same DUMMY fallback as the ship flag.
                    strValue = gnrl.getValue("DUMMY", c_TEST_FLG_CLAIM)
                    If IsNumeric(strValue) Then
                        If CInt(strValue) = 1 Then
                            info.TEST_FLG_CLAIM = 1
                        Else
                            info.TEST_FLG_CLAIM = 0
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the reader on every path, including after an exception has been rethrown.
            gnrl = Nothing
        End Try
    End Sub

#End Region


#Region "メニュー起動"
    ''' <summary>
    ''' Launches the DLL configured for a named menu button. A user must be selected first, and the
    ''' button's class ID from sysconf is passed to clsDLLcontrol.
    ''' </summary>
    Public Sub menuStart(ByVal strMenuButtonName As String)
        Try

            If info.USER_CODE = String.Empty Then
                MsgBox("利用会社が選択されていません", MsgBoxStyle.Information, "確認")
                Exit Sub
            End If
            Dim menu As DataRow
            ' Select returns an empty array for an unknown button name, so indexing it throws. The
            ' catch then shows a message and rethrows.
            menu = SysconfDs.Tables(c_MENU_BUTTON).Select("BUTTON_NAME='" & strMenuButtonName & "'")(0)
            Dim dll As New clsDLLcontrol(info)
            dll.MainMenuStartDll(menu(c_BUTTON_CLASSID))
        Catch ex As Exception
            MsgBox("メニューボタン起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
            Throw ex
        End Try
    End Sub

    '支所から直接メニューを起動する必要が発生した場合に、番号を直に使って起動
    Public Sub extraMenuStart(ByVal menuNo As Integer)
        ' Skips the user check and the sysconf lookup, and passes the menu number straight to
        ' clsDLLcontrol.
        Try
            Dim dll As New clsDLLcontrol(info)
            dll.MainMenuStartDll(menuNo)
        Catch ex As Exception
            MsgBox("メニューボタン起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
            Throw ex
        End Try
    End Sub

#End Region

#Region "チェーン一覧・利用会社一覧取得"

    ''' <summary>
    ''' Builds the chain combo list from two queries against the local mdb. BMS chains come first
    ''' and also fill the name tables, then non-BMS chains follow with a marker suffix. The two
    ''' header strings are list entries themselves.
    ''' </summary>
    Public Function getChainList() As Object()
        Dim cdbManage As New TelteVik.clsdbctl
        Try


            Dim Ds As New DataSet
            Dim arrChainList As New ArrayList
            ChainNameHash = New Hashtable
            ChainKanaHash = New Hashtable
            Dim sql As String
            ' BST_FIL_NUM2 = 2 selects the BMS chains. GROUP BY removes duplicate rows with the
            ' same code, name and kana.
            sql = "SELECT BST_SYA_CD,BST_BST_NM,BST_KANA_NM " & _
                   "FROM ITMBST WHERE BST_DATA_KBN='0' AND BST_FIL_NUM2 =2 GROUP BY BST_SYA_CD,BST_BST_NM,BST_KANA_NM " 'IT2.1.1 BMS_組織章対応 BST_FIL_NUM2を２に変更

            cdbManage = New TelteVik.clsdbctl(Path.Combine(info.DIR_MDB, "quateRen.mdb")) 'mdb/quateRen.mdb
            cdbManage.DBOpen()                                  'クエリーのオープン

            If cdbManage.OpenDataSet(Ds, "ITMBST", sql) = False Then
                Throw New Exception(cdbManage.ERR_MSG)
            End If

            ' Each entry is "code:name". For example, code 123 with name ABC gives "123:ABC".
            arrChainList.Add("  ◇◇◇       BMS対応システム   　     ◇◇◇")
            Dim dar As DataRow
            For Each dar In Ds.Tables(0).Select()
                arrChainList.Add(dar("BST_SYA_CD") & ":" & dar("BST_BST_NM"))
                ' Hashtable.Add throws on a repeated key. A code listed with two different names
                ' or kana therefore fails the whole call.
                ChainNameHash.Add(dar("BST_SYA_CD"), dar("BST_BST_NM"))
                ChainKanaHash.Add(dar("BST_SYA_CD"), dar("BST_KANA_NM"))
            Next
            Ds = Nothing

            ' The non-BMS chains are not added to the name tables, so setChainName gives them
            ' empty names.
            arrChainList.Add("  ◆◆◆  非BMS対応システム（初期登録） ◆◆◆")
            sql = "SELECT BST_SYA_CD,BST_BST_NM " & _
                   "FROM ITMBST WHERE BST_DATA_KBN='0' AND BST_FIL_NUM2 <> 2 GROUP BY BST_SYA_CD,BST_BST_NM "

            ' The connection is closed and a new one is opened before the second query.
            cdbManage.DBClose()
            cdbManage = New TelteVik.clsdbctl(Path.Combine(info.DIR_MDB, "quateRen.mdb")) 'mdb/quateRen.mdb
            cdbManage.DBOpen()

            If cdbManage.OpenDataSet(Ds, "ITMBST", sql) = False Then
                Throw New Exception(cdbManage.ERR_MSG)
            End If
            For Each dar In Ds.Tables(0).Select()
                ' The marker suffix comes after two spaces, so callers must strip it and split at
                ' ':' to recover the code.
                arrChainList.Add(dar("BST_SYA_CD") & ":" & dar("BST_BST_NM") & "  " & c_OLD_SYSTEM_KEY_WORD)
            Next
            Return arrChainList.ToArray

        Catch ex As Exception
            Throw ex
        Finally
            ' The close in Finally ignores its own errors, so they cannot replace the result or
            ' the original exception.
            Try
                cdbManage.DBClose()
            Catch ex As Exception

            End Try
            

        End Try
    End Function

    ''' <summary>
    ''' Builds the user combo list for the current chain through the master engine. It returns
    ''' Nothing when the engine or the SQL row cannot be prepared, so callers must check for that.
    ''' </summary>
    Public Function getUserList() As Object()
        Dim sqldr As DataRow
        Dim UserListComboData As New ArrayList
        Dim xmlSQL As New clsSqlXml
        Dim dbengineMaster As clsBaseEngine
        Dim outhshData As New Hashtable   'TABLE作成時の変換情報
        Try
            dbengineMaster = DBEctl.getEngine(info.USER_MASTER_DB_ENGINE_NAME)
            'クライアントサーバー切り替えのため、エンジンをスタートさせる
            If dbengineMaster.engineStart(True) = False Then
                MsgBox("MASTERエンジンスタートに失敗しました" & vbCrLf & dbengineMaster.ERR_MSG, MsgBoxStyle.Exclamation, "quateRen")
                Return Nothing
            End If


            'SQLのデータ行を作成
            If dbengineMaster.makeDataRowCombo(sqldr, info.USER_MASTER_USER_LIST_SQL_ID) = False Then
                MsgBox("SQL_DATAROW作成に失敗失敗しました。" & vbCrLf & dbengineMaster.ERR_MSG, MsgBoxStyle.Exclamation)
                Return Nothing
            End If
            Dim strTableName As String
            Dim inhshData As New WeldeVio.IT2EXHashTable
            Dim inhshDummy As New WeldeVio.IT2EXHashTable
            ' The table name comes from the SQL definition, so the engine can map it to the right
            ' chain code column.
            strTableName = xmlSQL.getTableName(sqldr)
            'SQL文の作成に必要な文字列を取得する
            inhshData.Add(dbengineMaster.getChainCodeDBColumn(strTableName), info.CHAIN_CODE)
            ' A failure here only warns. The method still returns whatever was added to the list,
            ' which may be empty.
            If dbengineMaster.makeComboObject(sqldr, inhshData, inhshDummy, UserListComboData, 1, ":") = False Then
                MsgBox("利用会社の一覧作成に失敗しました。" & vbCrLf & dbengineMaster.ERR_MSG, MsgBoxStyle.Exclamation)
            End If

            Return UserListComboData.ToArray
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical)
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Returns only the BMS chain codes. It also replaces the name tables with empty ones, so after
    ''' this call setChainName finds no names.
    ''' </summary>
    Public Function getBMSChainList() As ArrayList
        Dim cdbManage As New TelteVik.clsdbctl
        Try

            Dim Ds As New DataSet
            Dim arrChainList As New ArrayList
            ChainNameHash = New Hashtable
            ChainKanaHash = New Hashtable
            Dim sql As String
            sql = "SELECT BST_SYA_CD,BST_BST_NM,BST_KANA_NM " & _
                   "FROM ITMBST WHERE BST_DATA_KBN='0' AND BST_FIL_NUM2 =2 GROUP BY BST_SYA_CD,BST_BST_NM,BST_KANA_NM " 'IT2.1.1 BMS_組織章対応 BST_FIL_NUM2を２に変更

            cdbManage = New TelteVik.clsdbctl(Path.Combine(info.DIR_MDB, "quateRen.mdb")) 'mdb/quateRen.mdb
            cdbManage.DBOpen()                                  'クエリーのオープン

            If cdbManage.OpenDataSet(Ds, "ITMBST", sql) = False Then
                Throw New Exception(cdbManage.ERR_MSG)
            End If

            Dim dar As DataRow
            For Each dar In Ds.Tables(0).Select()
                arrChainList.Add(dar("BST_SYA_CD"))
            Next
            Ds = Nothing

            Return arrChainList

        Catch ex As Exception
            Throw ex
        Finally
            Try
                cdbManage.DBClose()
            Catch ex As Exception

            End Try
        End Try
    End Function
#End Region
 
    ''' <summary>
    ''' Late-bound. obj must expose name, text, enabled and visible members. A button without a
    ''' matching config row ends up with empty text and is disabled and hidden.
    ''' </summary>
    Public Sub getMenuButtonObj(ByRef obj As Object)
        obj.text = getMenuButtonText(obj.name)
        obj.enabled = getmenubuttonEnable(obj.name)
        obj.visible = getmenubuttonVisble(obj.name)
    End Sub
    ''' <summary>
    ''' Returns an empty string and logs the error when no row matches the button name or SysconfDs
    ''' is not loaded.
    ''' </summary>
    Private Function getMenuButtonText(ByVal strButtonName As String) As String
        Try
            Return SysconfDs.Tables(c_MENU_BUTTON).Select("BUTTON_NAME='" & strButtonName & "'")(0)(c_BUTTON_VALUE)
        Catch ex As Exception
            log.ERR("IT2DLLctl[clsIT2SystemStart] :ボタン" & strButtonName & "のtext設定失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Falls back to False on any lookup or conversion error, which leaves the button disabled.
    ''' </summary>
    Private Function getmenubuttonEnable(ByVal strbuttonNAme As String) As Boolean
        Try
            Return SysconfDs.Tables(c_MENU_BUTTON).Select("BUTTON_NAME='" & strbuttonNAme & "'")(0)(c_BUTTON_ENABLE)
        Catch ex As Exception
            log.ERR("IT2DLLctl[clsIT2SystemStart] :ボタン" & strbuttonNAme & "のEnabled設定失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Falls back to False on error, so a button that is not in the configuration becomes
    ''' invisible.
    ''' </summary>
    Private Function getmenubuttonVisble(ByVal strbuttonNAme As String) As Boolean
        Try
            Return SysconfDs.Tables(c_MENU_BUTTON).Select("BUTTON_NAME='" & strbuttonNAme & "'")(0)(c_BUTTON_VISIBLE)
        Catch ex As Exception
            log.ERR("IT2DLLctl[clsIT2SystemStart] :ボタン" & strbuttonNAme & "のvisible設定失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try
    End Function


#Region "システム定義XML関連"


    ''__________________________________________
    ''　機能：システム定義XMLを読み込む
    ''
    ''  パラメータ説明
    ''  　引数:なし
    ''　戻り値：なし
    ''  機能説明: なし
    ''       
    ''  備考  
    ''__________________________________________
    Private Sub getOemSystemFlg()
        ' Reads the global system file on every chain switch. Any failure, including a missing
        ' file or table, sets the flag to 0.
        Try
            Dim ds As New DataSet
            ' Joins the names with & and relies on the trailing separator that setDir put on
            ' DIR_XML.
            ds.ReadXml(info.DIR_XML & SystemXml)
            info.SYSTEM_OEM_FLG = ds.Tables(c_OEM_SYSTEM).Rows(0).Item("TYPE")
        Catch ex As Exception
            info.SYSTEM_OEM_FLG = 0
        End Try
    End Sub

    ''' <summary>
    ''' An absent table gives 0, while a present but unreadable one (for example, with no rows)
    ''' gives 5. setUserName branches on this value.
    ''' </summary>
    Private Sub getBMSSystem()
        Try
            If Not IsNothing(SysconfDs.Tables(c_BMS_SYSTEM)) Then
                info.CHAIN_BMS_SYSTEM = SysconfDs.Tables(c_BMS_SYSTEM).Rows(0).Item("TYPE")
            Else
                info.CHAIN_BMS_SYSTEM = 0
            End If
        Catch ex As Exception
            info.CHAIN_BMS_SYSTEM = 5
        End Try
    End Sub

    ''' <summary>
    ''' Every limit is optional and has its own default. For example, MAX_QUANT becomes 999999.9
    ''' when its table is missing.
    ''' </summary>
    Private Sub getMaxValue()

        Try
            '   最大桁数定義
            '   取引行数
            '   取引数量		
            '   原単価、売単価、数量、重量
            If Not IsNothing(SysconfDs.Tables(c_MAX_AMOUNT_ORIGNL_PRICE_TOTAL)) Then
                info.MAX_AMOUNT_ORIGNL_PRICE_TOTAL = SysconfDs.Tables(c_MAX_AMOUNT_ORIGNL_PRICE_TOTAL).Rows(0).Item("VALUE")
            Else
                info.MAX_AMOUNT_ORIGNL_PRICE_TOTAL = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_AMOUNT_SELL_PRICE_TOTAL)) Then
                info.MAX_AMOUNT_SELL_PRICE_TOTAL = SysconfDs.Tables(c_MAX_AMOUNT_SELL_PRICE_TOTAL).Rows(0).Item("VALUE")
            Else
                info.MAX_AMOUNT_SELL_PRICE_TOTAL = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_TAX_TOTAL)) Then
                info.MAX_TAX_TOTAL = SysconfDs.Tables(c_MAX_TAX_TOTAL).Rows(0).Item("VALUE")
            Else
                info.MAX_TAX_TOTAL = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_QUANT_TOTAL)) Then
                info.MAX_QUANT_TOTAL = SysconfDs.Tables(c_MAX_QUANT_TOTAL).Rows(0).Item("VALUE")
            Else
                info.MAX_QUANT_TOTAL = 999999
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_ORDERUNIT_QUANT_TOTAL)) Then
                info.MAX_ORDERUNIT_QUANT_TOTAL = SysconfDs.Tables(c_MAX_ORDERUNIT_QUANT_TOTAL).Rows(0).Item("VALUE")
            Else
                info.MAX_ORDERUNIT_QUANT_TOTAL = 999999
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_UNIT_WEIGHT_TOTAL)) Then
                info.MAX_UNIT_WEIGHT_TOTAL = SysconfDs.Tables(c_MAX_UNIT_WEIGHT_TOTAL).Rows(0).Item("VALUE")
            Else
                info.MAX_UNIT_WEIGHT_TOTAL = 9999999999.999D
            End If


            If Not IsNothing(SysconfDs.Tables(c_MAX_ORIGNL_PRICE)) Then
                info.MAX_ORIGNL_PRICE = SysconfDs.Tables(c_MAX_ORIGNL_PRICE).Rows(0).Item("VALUE")
            Else
                info.MAX_ORIGNL_PRICE = 99999999.99D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_AMOUNT_ORIGNL_PRICE)) Then
                info.MAX_AMOUNT_ORIGNL_PRICE = SysconfDs.Tables(c_MAX_AMOUNT_ORIGNL_PRICE).Rows(0).Item("VALUE")
            Else
                info.MAX_AMOUNT_ORIGNL_PRICE = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_SELL_PRICE)) Then
                info.MAX_SELL_PRICE = SysconfDs.Tables(c_MAX_SELL_PRICE).Rows(0).Item("VALUE")
            Else
                info.MAX_SELL_PRICE = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_AMOUNT_SELL_PRICE)) Then
                info.MAX_AMOUNT_SELL_PRICE = SysconfDs.Tables(c_MAX_AMOUNT_SELL_PRICE).Rows(0).Item("VALUE")
            Else
                info.MAX_AMOUNT_SELL_PRICE = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_ITEM_TAX)) Then
                info.MAX_ITEM_TAX = SysconfDs.Tables(c_MAX_ITEM_TAX).Rows(0).Item("VALUE")
            Else
                info.MAX_ITEM_TAX = 9999999999D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_QUANT)) Then
                info.MAX_QUANT = SysconfDs.Tables(c_MAX_QUANT).Rows(0).Item("VALUE")
            Else
                info.MAX_QUANT = 999999.9D
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_UNIT_QUANT)) Then
                info.MAX_UNIT_QUANT = SysconfDs.Tables(c_MAX_UNIT_QUANT).Rows(0).Item("VALUE")
            Else
                info.MAX_UNIT_QUANT = 999999
            End If

            If Not IsNothing(SysconfDs.Tables(c_MAX_WEIGHT)) Then
                info.MAX_WEIGHT = SysconfDs.Tables(c_MAX_WEIGHT).Rows(0).Item("VALUE")
            Else
                info.MAX_WEIGHT = 9999999.999D
            End If
        Catch ex As Exception
            ' Any error resets every limit to its default, including limits already read
            ' successfully from the file.
            info.MAX_AMOUNT_ORIGNL_PRICE_TOTAL = 9999999999D
            info.MAX_AMOUNT_SELL_PRICE_TOTAL = 9999999999D
            info.MAX_TAX_TOTAL = 9999999999D
            info.MAX_QUANT_TOTAL = 999999
            info.MAX_ORDERUNIT_QUANT_TOTAL = 999999
            info.MAX_UNIT_WEIGHT_TOTAL = 9999999999.999D
            info.MAX_ORIGNL_PRICE = 99999999.99D
            info.MAX_AMOUNT_ORIGNL_PRICE = 9999999999D
            info.MAX_SELL_PRICE = 9999999999D
            info.MAX_AMOUNT_SELL_PRICE = 9999999999D
            info.MAX_ITEM_TAX = 9999999999D
            info.MAX_QUANT = 999999.9D
            info.MAX_UNIT_QUANT = 999999
            info.MAX_WEIGHT = 9999999.999D
        End Try


    End Sub

    ''' <summary>
    ''' Same optional-table pattern, with every value defaulting to 0. An error resets all four
    ''' values.
    ''' </summary>
    Private Sub getOverOrder()
        Try
            If Not IsNothing(SysconfDs.Tables(c_OVER_ORDER)) Then
                info.CHAIN_OVER_ORDER = SysconfDs.Tables(c_OVER_ORDER).Rows(0).Item("TYPE")
            Else
                info.CHAIN_OVER_ORDER = 0
            End If

            If Not IsNothing(SysconfDs.Tables(c_OVER_ORDER_NO_MEASURE)) Then
                info.CHAIN_OVER_ORDER_NO_MEASURE = SysconfDs.Tables(c_OVER_ORDER_NO_MEASURE).Rows(0).Item("TYPE")
            Else
                info.CHAIN_OVER_ORDER_NO_MEASURE = 0
            End If

            '電話[TEL]
            If Not IsNothing(SysconfDs.Tables(c_OVER_ORDER_TEL)) Then
                info.CHAIN_OVER_ORDER_TEL = SysconfDs.Tables(c_OVER_ORDER_TEL).Rows(0).Item("TYPE")
            Else
                info.CHAIN_OVER_ORDER_TEL = 0
            End If

            If Not IsNothing(SysconfDs.Tables(c_OVER_ORDER_NO_MEASURE_TEL)) Then
                info.CHAIN_OVER_ORDER_NO_MEASURE_TEL = SysconfDs.Tables(c_OVER_ORDER_NO_MEASURE_TEL).Rows(0).Item("TYPE")
            Else
                info.CHAIN_OVER_ORDER_NO_MEASURE_TEL = 0
            End If
            '電話[TEL](END)
        Catch ex As Exception
            info.CHAIN_OVER_ORDER = 0
            info.CHAIN_OVER_ORDER_NO_MEASURE = 0
            info.CHAIN_OVER_ORDER_TEL = 0
            info.CHAIN_OVER_ORDER_NO_MEASURE_TEL = 0
        End Try
    End Sub

    ''' <summary>
    ''' Absent or unreadable tables give 0.
    ''' </summary>
    Private Sub getUserCDMode()
        Try
            If Not IsNothing(SysconfDs.Tables(c_USER_CD_MODE)) Then
                info.CHAIN_USER_CD_MODE = SysconfDs.Tables(c_USER_CD_MODE).Rows(0).Item("TYPE")
            Else
                info.CHAIN_USER_CD_MODE = 0
            End If
        Catch ex As Exception
            info.CHAIN_USER_CD_MODE = 0
        End Try
    End Sub

    ''' <summary>
    ''' Both numbering settings default to 0, and any error resets both of them.
    ''' </summary>
    Private Sub getTradeNoNewOrBase()
        Try
            If Not IsNothing(SysconfDs.Tables(c_TRADENO_NEW_OR_BASE)) Then
                info.CHAIN_TRADENO_NEW_OR_BASE = SysconfDs.Tables(c_TRADENO_NEW_OR_BASE).Rows(0).Item("TYPE")
            Else
                info.CHAIN_TRADENO_NEW_OR_BASE = 0
            End If
            If Not IsNothing(SysconfDs.Tables(c_TRADENO_NEW_OR_BASE_RTN)) Then
                info.CHAIN_TRADENO_NEW_OR_BASE_RTN = SysconfDs.Tables(c_TRADENO_NEW_OR_BASE_RTN).Rows(0).Item("TYPE")
            Else
                info.CHAIN_TRADENO_NEW_OR_BASE_RTN = 0
            End If
        Catch ex As Exception
            info.CHAIN_TRADENO_NEW_OR_BASE = 0
            info.CHAIN_TRADENO_NEW_OR_BASE_RTN = 0
        End Try
    End Sub

    ''' <summary>
    ''' Absent or unreadable tables give 0.
    ''' </summary>
    Private Sub getClaimEDIType()
        Try
            If Not IsNothing(SysconfDs.Tables(c_CLAIM_EDI_TYPE)) Then
                info.CHAIN_CLAIM_EDI_TYPE = SysconfDs.Tables(c_CLAIM_EDI_TYPE).Rows(0).Item("TYPE")
            Else
                info.CHAIN_CLAIM_EDI_TYPE = 0
            End If
        Catch ex As Exception
            info.CHAIN_CLAIM_EDI_TYPE = 0
        End Try
    End Sub

    ''' <summary>
    ''' Both picking settings default to 0, and any error resets both of them.
    ''' </summary>
    Private Sub getPickingUsed()
        Try
            'PICKING_USED
            If Not IsNothing(SysconfDs.Tables(c_PICKING_USED)) Then
                info.CHAIN_PICKING_USED = SysconfDs.Tables(c_PICKING_USED).Rows(0).Item("TYPE")
            Else
                info.CHAIN_PICKING_USED = 0
            End If

            If Not IsNothing(SysconfDs.Tables(c_PICKING_USED_REC)) Then
                info.CHAIN_PICKING_USED_REC = SysconfDs.Tables(c_PICKING_USED_REC).Rows(0).Item("TYPE")
            Else
                info.CHAIN_PICKING_USED_REC = 0
            End If

        Catch ex As Exception
            info.CHAIN_PICKING_USED = 0
            info.CHAIN_PICKING_USED_REC = 0
        End Try
    End Sub

    ''' <summary>
    ''' Reads the USED column, whose value of 0 to 3 getUserSHPMENT_info later folds into the user's
    ''' send setting. Absent or unreadable tables give 0.
    ''' </summary>
    Private Sub getSendUsed()
        Try
            'SHIP_SEND_USED
            If Not IsNothing(SysconfDs.Tables("SHIP_SEND_USED")) Then
                info.CHAIN_SHIPSEND_USED = SysconfDs.Tables("SHIP_SEND_USED").Rows(0).Item("USED")
            Else
                info.CHAIN_SHIPSEND_USED = 0
            End If

        Catch ex As Exception
            info.CHAIN_SHIPSEND_USED = 0
        End Try
    End Sub

    ''' <summary>
    ''' An absent table sets both send types to 0. Otherwise only SHIPMENT and PACKING rows are
    ''' copied, and other rows are ignored.
    ''' </summary>
    Private Sub getSendTypeInfo()

        Try
            If IsNothing(SysconfDs.Tables(c_SEND_TYPE)) = True Then
                info.CHAIN_SEND_TYPE_SHIPMENT = 0
                info.CHAIN_SEND_TYPE_PACKING = 0
                Exit Sub
            End If

            With SysconfDs.Tables(c_SEND_TYPE)
                For i As Integer = 0 To .Select.Length - 1

                    Select Case .Select("")(i).Item("TYPE")
                        Case c_SEND_SHIPMENT
                            info.CHAIN_SEND_TYPE_SHIPMENT = .Select("")(i).Item("USED")
                        Case c_SEND_PACKING
                            info.CHAIN_SEND_TYPE_PACKING = .Select("")(i).Item("USED")
                    End Select
                Next
            End With

        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "出荷送信タイプ情報定義")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Takes four SBDH settings from the first row of SBDH_DEFINE. Without the table, the
    ''' publishers become "CODE", the ID becomes the chain code and the type version becomes "1P".
    ''' setUserName may later override these per user.
    ''' </summary>
    Private Sub getSBDH()
        Try

            If Not IsNothing(SysconfDs.Tables("SBDH_DEFINE")) Then
                info.CHAIN_SBDH_ID_PUBLISHER = SysconfDs.Tables("SBDH_DEFINE").Rows(0).Item("SBDH_ID_PUBLISHER")
            Else
                info.CHAIN_SBDH_ID_PUBLISHER = "CODE"
            End If

            If Not IsNothing(SysconfDs.Tables("SBDH_DEFINE")) Then
                info.CHAIN_SBDH_ID = SysconfDs.Tables("SBDH_DEFINE").Rows(0).Item("SBDH_ID")
            Else
                info.CHAIN_SBDH_ID = info.CHAIN_CODE
            End If

            If Not IsNothing(SysconfDs.Tables("SBDH_DEFINE")) Then
                info.USER_SBDH_ID_PUBLISHER = SysconfDs.Tables("SBDH_DEFINE").Rows(0).Item("USER_SBDH_ID_PUBLISHER")
            Else
                info.USER_SBDH_ID_PUBLISHER = "CODE"
            End If

            If Not IsNothing(SysconfDs.Tables("SBDH_DEFINE")) Then
                info.CHAIN_SBDH_TYPE_VERSION = SysconfDs.Tables("SBDH_DEFINE").Rows(0).Item("TYPE_VERSION")
            Else
                info.CHAIN_SBDH_TYPE_VERSION = "1P"
            End If

        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & ex.StackTrace.ToString, MsgBoxStyle.Critical, "SBDH定義")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Missing tables get the defaults shown. Errors are swallowed, so values assigned before the
    ''' error stay and the remaining ones keep their old values.
    ''' </summary>
    Private Sub getCalInvoice()
        Try
            '請求計算関連
            If Not IsNothing(SysconfDs.Tables("EXECAL_INVOICE_TAX")) Then
                info.CHAIN_EXECAL_INVOICE_TAX = CType(SysconfDs.Tables("EXECAL_INVOICE_TAX").Rows(0).Item("VALUE"), Integer)
            Else
                info.CHAIN_EXECAL_INVOICE_TAX = 0
            End If
            If Not IsNothing(SysconfDs.Tables("DBCOLUMN_CLAIM_PRICE")) Then
                info.DBCOLUMN_CLAIM_PRICE = CType(SysconfDs.Tables("DBCOLUMN_CLAIM_PRICE").Rows(0).Item("VALUE"), String)
            Else
                info.DBCOLUMN_CLAIM_PRICE = "IS_CLAIM_PRICE"
            End If
            If Not IsNothing(SysconfDs.Tables("DBCOLUMN_TOTAL_TAX")) Then
                info.DBCOLUMN_TOTAL_TAX = CType(SysconfDs.Tables("DBCOLUMN_TOTAL_TAX").Rows(0).Item("VALUE"), String)
            Else
                info.DBCOLUMN_TOTAL_TAX = "IS_TOTAL_TAX"
            End If
            If Not IsNothing(SysconfDs.Tables("DBCOLUMN_TAXTYPE_CD")) Then
                info.DBCOLUMN_TAXTYPE_CD = CType(SysconfDs.Tables("DBCOLUMN_TAXTYPE_CD").Rows(0).Item("VALUE"), String)
            Else
                info.DBCOLUMN_TAXTYPE_CD = "IS_TAXTYPE_CD"
            End If
            If Not IsNothing(SysconfDs.Tables("DBCOLUMN_TAX_RATE")) Then
                info.DBCOLUMN_TAX_RATE = CType(SysconfDs.Tables("DBCOLUMN_TAX_RATE").Rows(0).Item("VALUE"), String)
            Else
                info.DBCOLUMN_TAX_RATE = "IS_TAX_RATE"
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub getPackingLicense()
        Try
            ' Uses Tables.Contains instead of checking for Nothing. An absent table or any read
            ' error gives False.
            If SysconfDs.Tables.Contains(c_PACKING_LICENSE) = True Then
                info.CHAIN_PACKING_LICENSE = SysconfDs.Tables(c_PACKING_LICENSE).Rows(0).Item(0)
            Else
                info.CHAIN_PACKING_LICENSE = False
            End If
        Catch ex As Exception
            info.CHAIN_PACKING_LICENSE = False
        End Try

    End Sub

#End Region
    ''' <summary>
    ''' GetCallingAssembly gives the assembly of the code that called this function. From setDir,
    ''' that is this class's own assembly.
    ''' </summary>
    Public Function getMyPath() As String
        getMyPath = Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
    End Function

    ''' <summary>
    ''' Builds the engine control from the same sysconf file that SysconfDs was read from, with SQL
    ''' definitions taken from the chain's conf subfolder.
    ''' </summary>
    Private Sub setDBEcontrol()
        Try
            ' Joins the path with & and "\", relying on DIR_XML's trailing separator. The result
            ' is the same path that setChainCode read.
            DBEctl = New clsDBEngineCtl(info.DIR_XML & info.CHAIN_CODE & "\" & info.SYSCONF_FILE)
            DBEctl.setMDBPath(info.DIR_MDB)
            DBEctl.setSQLPath(Path.Combine(info.DIR_XML, info.CHAIN_CODE))
            '   ｄｂｅコントロールの初期処理
            If DBEctl.setEngine() = False Then
                MsgBox("ＤＢＥコントロール作成に失敗しました。" & info.SYSCONF_FILE & "を確認してください。", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "機能制限項目"

    ''' <summary>
    ''' Rebuilds the feature table on each call. A missing file leaves it empty, and the empty catch
    ''' keeps any rows added before an error.
    ''' </summary>
    Private Sub getUserFunctional()

        Dim FunctionalDS As DataSet
        Dim drw As DataRow
        Try
            Dim strFilePath As String = Path.Combine(info.DIR_XML, FunctionalXML)
            FunctionalDS = New DataSet
            info.USER_FUNCTIONAL = New Hashtable

            If File.Exists(strFilePath) = False Then
                Exit Sub
            End If

            FunctionalDS.ReadXml(Path.Combine(info.DIR_XML, FunctionalXML))

            ' Only the first table in the file is read. A repeated KEY makes Add throw, which
            ' stops loading at that row.
            For Each drw In FunctionalDS.Tables(0).Rows
                info.USER_FUNCTIONAL.Add(drw(c_KEY), drw(c_REFLECTION_FLAG))
            Next

            FunctionalDS.Dispose()
            FunctionalDS = Nothing

        Catch

        End Try
    End Sub

#End Region

End Class

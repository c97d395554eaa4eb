' Reads an input file into memory as rows of fields and checks those rows before they are stored,
' for three input kinds: online CSV, batch CSV and batch fixed-length. The constructor copies
' chain, user, folder, engine and history settings from the shared info object. InputFile2MemCsv
' validates the file and then always runs the same sequence: initInputDefineInfo picks the
' definition XML, starts the DB engines and loads the column lists; initData builds empty DataSets
' shaped like the target tables and resets counters; a converter then fills MemCsv. Allowed-value
' lists are built by setItemLimitData through setGroupDBDataset and getLimitKey into
' ItemLimitHash, which checkItemLimit reads. checkMemCsvInputData then runs required, limit and
' attribute checks on each row, collecting bad row indexes and messages.
Imports System.IO
Imports IT2ShareInfo
Imports WeldeVio
Imports ZenmeRa
Imports IT2History

Partial Public Class clsV7InputProc
#Region " メンバー定数宣言 "
    '''' <summary>コード→名称変換時【コードなし】値定数</summary>
    Private Const c_NO_VALUE As String = "NO_VALUE"

    '''' <summary>エラー時ダミー文字列定数</summary>
    Private Const c_DUMMY_ERR As String = "DUMMY_ERR"

#End Region

#Region " メンバー変数宣言 "

    '''' <summary>共有情報クラス</summary>
    Private info As clsShareInfo
    '''' <summary>ログ出力クラス</summary>
    Private log As IT2logger.clsLogger
    '''' <summary>DBエンジンコントロールクラス</summary>
    Private DBEctl As clsDBEngineCtl
    '''' <summary>入力定義XMLクラス</summary>
    Private ixml As clsInputXml
    '''' <summary>更新履歴クラス</summary>
    Private HistoryObj As clsRegistHistory
    '''' <summary>自動採番用クラス</summary>
    Private ClsAutoNum As clsV7AutoNumber

    '''' <summary>入力ファイルパス</summary>
    Private strInputFile As String
    '''' <summary>入力データタイプ</summary>
    Private intInputType As Integer
    '''' <summary>入力データタイプID</summary>
    Public strDataID As String

    '''' <summary>業務データ格納フォルダー</summary>
    Private strXmlDir As String
    '''' <summary>チェーンコード</summary>
    Private strChainCode As String
    '''' <summary>ユーザーコード</summary>
    Private strUserCode As String
    '''' <summary>XML情報_デフォルト</summary>
    Private XmlDefaultFile As String
    '''' <summary>XML情報_ユーザー</summary>
    Private XmlUserFile As String
    '''' <summary>XML情報_ユーザーマスタ履歴</summary>
    Private XmlUserFixedFile As String
    '''' <summary>親DBエンジンオブジェクト</summary>
    Private ParentDBE As clsBaseEngine
    '''' <summary>子DBエンジンオブジェクト</summary>
    Private ChildDBE As clsBaseEngine
    '''' <summary>親DBエンジン名称定義</summary>
    Private strParentDBEName As String
    '''' <summary>子DBエンジン名称定義</summary>
    Private strChildDBEName As String
    '''' <summary>リレーション使用フラグ</summary>
    Private RelationUsedFlg As Boolean = False
    ''' <summary>
    ''' Parent key column from the definition XML, filled by initInputDefineInfo except for the MTI,
    ''' MTD and MIU data IDs, where it keeps its current value (empty on a new instance).
    ''' </summary>
    Private keyIndexCol As String = String.Empty
    '''' <summary>親テーブルのシーケンスに使用されるItemCD</summary>
    Private strParentSEQ As String
    '''' <summary>子テーブルのシーケンスに使用されるItemCD</summary>
    Private strChildSEQ As String
    '''' <summary>必須入力項目ArrayList</summary>
    Private MustCheckAryLst As ArrayList
    '''' <summary>入力制限項目ArrayList</summary>
    Private LimitCheckAryLst As ArrayList
    '''' <summary>リレーション情報ArrayList</summary>
    Private RelationAryLst As ArrayList
    '''' <summary>子情報Hashtable</summary>
    Private RelationChildHash As Hashtable
    '''' <summary>制限項目DataSet化格納HashTable</summary>
    Private ItemLimitDBDsHash As Hashtable
    '''' <summary>制限項目格納HashTable</summary>
    Private ItemLimitHash As Hashtable

    '''' <summary>シーケンス番号設定時、使用変数</summary>
    Private lngSeqNo As String

    '''' <summary>項目定義ArrayList</summary>
    Private ItemInfoDrAry() As DataRow

    '''' <summary>項目コピー定義DataRowArray</summary>
    Private DBColumnCopyDrAry() As DataRow

    '''' <summary>項目コピー定義DataRowArray（子テーブル）</summary>
    Private DBColumnCopyChildDrAry() As DataRow

    '''' <summary>項目定義ArrayList（親テーブル格納時間）</summary>
    Private ParentDateColAry As ArrayList
    '''' <summary>項目定義ArrayList（子テーブル格納時間）</summary>
    Private ChildDateColAry As ArrayList

    '''' <summary>項目定義ArrayList（親テーブル更新時間）</summary>
    Private ParentUpDateColAry As ArrayList
    '''' <summary>項目定義ArrayList（子テーブル更新時間）</summary>
    Private ChildUpDateColAry As ArrayList

    '''' <summary>親DBテーブル列情報</summary>
    Private parentDBInfo() As DataRow
    '''' <summary>子DBテーブル列情報</summary>
    Private ChildDBInfo() As DataRow

    '''' <summary>CSV入力をメモリ格納</summary>
    Private MemCsv As ArrayList
    '''' <summary>エラー発生の連番</summary>
    Private MemCsvErrNoList As ArrayList

    ''' <summary>挿入に失敗した一意キーを格納するためのリスト(20110118)</summary>
    Private ErrSeqNoLst As ArrayList

    Private inputDataCount As Integer


#End Region

#Region " パブリック変数定義 "

    '''' <summary>親DataSet</summary>
    Public ParentDs As DataSet
    '''' <summary>親エラーDataSet</summary>
    Public ParentErrDs As DataSet
    '''' <summary>子DataSet</summary>
    Public ChildDs As DataSet
    '''' <summary>子エラーDataSet</summary>
    Public ChildErrDs As DataSet

    '''' <summary>エラー項目格納</summary>
    Public ErrAryLst As ArrayList

    '''' <summary>挿入データ件数</summary>
    Public InsertParentCount As Integer
    '''' <summary>子挿入データ件数</summary>
    Public InsertChildCount As Integer
    '''' <summary>CSV挿入件数</summary>
    Public InsertCSVCount As Integer

#End Region


#Region " プライベート変数定義 "
    ''' <summary>挿入データキー</summary>
    Private DataParentKey As String
    ''' <summary>挿入データキーフラグ</summary>
    Private ParentInsertFlg As Boolean = True

    Private BeforeIndexNo As String

    Public Level As Integer
    Public UpdateParentCount As Integer
    Public UpdateChildCount As Integer
    Public ErrParentCount As Integer
    Public ErrChildCount As Integer
    Public dateInsert As Date


    ''' <summary>親DataSet</summary>
    Private ParentDBDs As DataSet
    ''' <summary>子DataSet</summary>
    Private ChildDBDs As DataSet

#End Region


#Region " プライベート変数定義(子) "
    Private Serial_No As Integer
    Private save_index As String
    '----子ID
    Dim Serial_Child_No As Integer = 0
    Private save_Parent_index As String

#End Region

    ''' <summary>自動採番を使うか否か</summary>
    Private autoNumUse As Boolean = False
    ''' <summary>カンマ条件にする列を定めた列</summary>
    Private searchParentColAry As ArrayList = New ArrayList
    Private searchChildColAry As ArrayList = New ArrayList
    ''' <summary>新規で採番するインデックス番号</summary>
    Private NEW_INDEX As Decimal = 100000000000000000000D
    ''' <summary>DBから採番するインデックス</summary>
    Private NEW_INDEX_DB As Decimal = 0
    ''' <summary>インデックス採番時に失敗時はTrue</summary>
    Public IndexErrFlag As Boolean = False
    ''' <summary>エラーファイルが出力された場合はTrue</summary>
    Public ErrFileFlag As Boolean = False
#Region " メンバー定数宣言 "
    ''' <summary>
    ''' Decimal holds these 21-digit values, which are beyond the range of Long; NEW_INDEX above is
    ''' the smallest 21-digit number and this is the largest.
    ''' </summary>
    Private MAX_INDEX As Decimal = 999999999999999999999D
#End Region
    ''' <summary>手数料更新用_インデックスキー保存用リスト</summary>
    Public GalrovikDelIndexListAry As New ArrayList

#Region "券売機用"
    ''' <summary>エラーメッセージ返却時エラーフラグ</summary>
    Public GalrovikMsgFlag As Integer = 0
    ''' <summary>券売機用_配布票確定情報返却用情報</summary>
    Public GalrovikMsgAry As New ArrayList
    Public GalrovikErrMsgAry As New ArrayList
#End Region

#Region " プライベート変数定義(生協BMS対応) 2014/09/25 "

    ''' <summary>生協BMSのエリア移動対応</summary>
    Private CydevikBMSDelDataIndexAry As New ArrayList

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' V7Input処理オブジェクト
    ''' </summary>
    ''' <param name="paraInfo"></param>
    ''' <remarks>PMCContollerから呼び出されます</remarks>
    Public Sub New(ByVal paraInfo As clsShareInfo)
        ' 共有情報クラス
        info = paraInfo
        ' ログ出力クラス
        log = New IT2logger.clsLogger
        'DBエンジンコントロールクラス
        DBEctl = info.DBECTL
        'チェーンコード
        strChainCode = info.CHAIN_CODE
        'ユーザーコード
        strUserCode = info.USER_CODE
        'XMLフォルダー格納場所
        strXmlDir = info.DIR_CHAIN_XML
        '更新履歴クラス
        HistoryObj = info.HISTORY_OBJECT
        ' Captured once when the object is built, so the value stays the same for every later call
        ' on this instance.
        dateInsert = DateAndTime.Now
    End Sub

#End Region

#Region " インプットファイルの初期化処理 "

    ''' <summary>
    ''' CSV，Flatファイルの場合，メモリ変数にに置き換える
    ''' </summary>
    ''' <param name="paraFilePath">ファイルパス</param>
    ''' <param name="paraDataID">Data識別ID</param>
    ''' <param name="paraInputType">InputType</param>
    ''' <remarks></remarks>
    Public Sub InputFile2MemCsv(ByVal paraFilePath As String, ByVal paraDataID As String, ByVal paraInputType As Integer)

        ' Any failure below, including the two file checks, reaches the Catch, which records the
        ' error count before rethrowing.
        Try
            log.DEBUG("----------  ファイル入力メモリ化処理開始  ------------------")
            strInputFile = paraFilePath
            intInputType = paraInputType
            strDataID = paraDataID

            ' Missing and empty files are rejected before any definition is loaded or any engine
            ' is started.
            If Not File.Exists(strInputFile) Then
                ' 指定されたファイルは存在しません
                Throw New IT2InOutException("指定されたファイルは存在しません" & vbCrLf & _
                                            strInputFile)
            End If

            Dim inputFileInfo As FileInfo
            inputFileInfo = New FileInfo(strInputFile)
            If inputFileInfo.Length = 0 Then
                ' 指定されたファイルは０バイトファイルです
                Throw New IT2InOutException("指定されたファイルは０バイトファイルです" & vbCrLf & _
                                            strInputFile)
            End If

            ' Each input type pairs a process type with a definition file: 0 is online with the
            ' default XML (0,0), 1 is batch CSV with the user XML (1,1), 2 is batch fixed-length
            ' with the user-fixed XML (1,2). initInputDefineInfo must run before initData, because
            ' initData uses ixml and ParentDBE, which it sets.
            Select Case intInputType
                Case 0
                    '定義ロード
                    initInputDefineInfo(0, 0)
                    ' データセット初期化
                    initData()
                    'オンライン（CSV）ファイルの場合，メモリを変えてあげる
                    OnlineFlatCsv2MemCSV()
                Case 1
                    '定義ロード
                    initInputDefineInfo(1, 1)
                    ' データセット初期化
                    initData()
                    'バッチ（CSV）ファイルの場合，メモリを変えてあげる
                    InputFlat2MemCsv(0)
                Case 2
                    '定義ロード
                    initInputDefineInfo(1, 2)
                    ' データセット初期化
                    initData()
                    'バッチ（固定長）ファイルの場合，メモリを変えてあげる
                    Fixed2MemCsv()
                ' Any other type value stops processing here, before definitions or engines are
                ' touched.
                Case Else
                    Throw New Exception("システムエラー：入力データタイプの指定がおかしいので処理ができません")
            End Select

            log.DEBUG("----------  ファイル入力メモリ化処理終了  ------------------")
        Catch ex As Exception
            '' エラー件数にエラー（XXX件）を設定
            Call SetCount(CStr(9))
            log.DEBUG("[Exception!!][InputFile2MemCsv]" + ex.Message)
            log.DEBUG("[Exception!!][InputFile2MemCsv]" + ex.StackTrace)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 入力処理初期化処理
    ''' </summary>
    ''' <param name="ProcType">処理タイプ[0: オンライン,1: バッチ]</param>
    ''' <param name="FileType">読込XMLタイプ[0: default.xml,1: user.xml, 2: userFixed.xml]</param>
    ''' <remarks></remarks>
    Public Sub initInputDefineInfo(ByVal ProcType As Integer, ByVal FileType As Integer)
        ' Reads the in/out definition that maps the data ID and process type to its default, user
        ' and user-fixed XML file names.
        Dim mtc As clsInOutXml
        Dim dr As DataRow = Nothing
        Try
            log.DEBUG("[IN_INIT]+----------- START ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")

            'モジュールタイプXML作成クラス生成

            mtc = New clsInOutXml

            'XML入出力処理情報を初期化
            mtc.initReadXml(strXmlDir)

            'パラメータのXML入出力処理情報を取得
            mtc.getInOutDefineDr(dr, strDataID, ProcType, 1)

            'XMLファイル情報取得
            XmlDefaultFile = mtc.getDataDefFile(dr)
            ' The user and user-fixed names may be empty; only non-empty names are turned into
            ' full paths below, while the default name is always combined with strXmlDir.
            XmlUserFile = mtc.getDataUsrFile(dr)
            XmlUserFixedFile = mtc.getDataUsrFixFile(dr)

            ''XMLファイルフルパス作成
            XmlDefaultFile = Path.Combine(strXmlDir, XmlDefaultFile)
            If XmlUserFile <> String.Empty Then XmlUserFile = Path.Combine(strXmlDir, XmlUserFile)
            If XmlUserFixedFile <> String.Empty Then XmlUserFixedFile = Path.Combine(strXmlDir, XmlUserFixedFile)

            ''処理タイプ：「バッチ」の場合、ユーザーXMLファイル・ユーザーXMLマスタ履歴ファイルが存在しない場合はdefaultXMLをコピー
            If ProcType > 0 Then
                If Not XmlUserFile = String.Empty Then
                    If Not File.Exists(XmlUserFile) Then
                        File.Copy(XmlDefaultFile, XmlUserFile)
                    End If
                End If

                If Not XmlUserFixedFile = String.Empty Then
                    If Not File.Exists(XmlUserFixedFile) Then
                        File.Copy(XmlDefaultFile, XmlUserFixedFile)
                    End If
                End If
            End If

            '読込XMLタイプで読込XML設定
            Select Case FileType
                Case 1
                    ixml = New clsInputXml(XmlUserFile)
                Case 2
                    ixml = New clsInputXml(XmlUserFixedFile)
                Case Else
                    ixml = New clsInputXml(XmlDefaultFile)
            End Select

            '設定XMLファイルの読み込み
            If Not ixml.initInputXml() Then
                ' The message names the default XML path even when the user or user-fixed file was
                ' the one being read.
                Throw New Exception("入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If


            '子テーブル存在しないならば，一段構成として認識する．
            If ixml.getChildTable = String.Empty Then
                '子テーブル使用フラグをFalseにする
                RelationUsedFlg = False
                log.DEBUG("[IN_INIT]--- Relation Table なし")
            Else
                '子テーブル使用フラグをtrueにする
                RelationUsedFlg = True
                log.DEBUG("[IN_INIT]--- Relation Table あり")
            End If

            '親エンジン取得
            strParentDBEName = ixml.getParentDBEngine
            If strParentDBEName = String.Empty Then
                Throw New Exception("入力定義情報が正しくないため、処理が行えません[ParentDBEngine]")
            End If

            log.DEBUG("[IN_INIT]--- 親エンジンを起動します =" & strParentDBEName)
            '親DBエンジンオブジェクト取得
            ParentDBE = DBEctl.getEngine(strParentDBEName)

            ' The parent engine is started only when it is not already running, and a start
            ' failure is raised with the engine's own message.
            If ParentDBE.engineStatus = False Then
                If ParentDBE.engineStart(True) = False Then
                    Throw New Exception(ParentDBE.ERR_MSG)
                End If
                log.DEBUG("[IN_INIT]--- " & strParentDBEName & "エンジンを起動しました")
            Else
                log.DEBUG("[IN_INIT]--- " & strParentDBEName & "エンジンは既に起動しています")
            End If

            If RelationUsedFlg Then

                '子エンジン取得
                strChildDBEName = ixml.getChildDBEngine
                log.DEBUG("[IN_INIT]--- 子エンジンを起動します =" & strChildDBEName)

                '子テーブルのシーケンス列取得
                strChildSEQ = ixml.getChildSEQcol


                ChildDBE = DBEctl.getEngine(strChildDBEName)

                ' When child and parent share an engine name, the start is skipped because the
                ' parent engine was handled above.
                If strChildDBEName = strParentDBEName Then
                    log.DEBUG("[IN_INIT]--- 親エンジンと子エンジンが同じのため、起動はおこないません")
                Else
                    If ChildDBE.engineStatus = False Then
                        If ChildDBE.engineStart(True) = False Then
                            Throw New Exception(ChildDBE.ERR_MSG)
                        End If
                        log.DEBUG("[IN_INIT]--- " & strChildDBEName & "エンジンを起動しました")
                    Else
                        log.DEBUG("[IN_INIT]--- " & strChildDBEName & "エンジンは既に起動しています")
                    End If
                End If
            Else
                log.DEBUG("[IN_INIT]--- childDBEは使用しません")
            End If

            '必須項目取得
            log.DEBUG("[IN_INIT]--- 必須項目情報取得")
            ' May be Nothing when no required columns are defined; MustItemCheck treats Nothing as
            ' nothing to check.
            MustCheckAryLst = ixml.getMustCsvNo()
            If IsNothing(MustCheckAryLst) Then
                log.DEBUG("[IN_INIT]--- ┗必須項目は定義されていません")
            End If

            '入力制限項目取得
            log.DEBUG("[IN_INIT]--- 入力制限項目情報取得")
            LimitCheckAryLst = ixml.getLimitCsvNo()
            If IsNothing(LimitCheckAryLst) Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")
            End If

            '制限項目DataSet化
            log.DEBUG("[IN_INIT]--- 入力制限情報取得")
            ' A False result only means no limit list was built; processing continues, and
            ' checkItemLimit accepts every value while ItemLimitHash is Nothing.
            If setItemLimitData() = False Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")
            End If

            ' For MTI, MTD and MIU the parent key is not copied into keyIndexCol.
            If strDataID <> "MTI" AndAlso strDataID <> "MTD" AndAlso strDataID <> "MIU" Then
                keyIndexCol = ixml.getParentKey()
            End If

            'リレーション情報取得
            If RelationUsedFlg Then
                log.DEBUG("[IN_INIT]--- リレーション情報を取得")
                ' getRelation fills RelationAryLst and RelationChildHash through its arguments;
                ' when it returns False the run continues without relation info.
                If ixml.getRelation(RelationAryLst, RelationChildHash) = False Then
                    log.DEBUG("[IN_INIT]--- リレーション情報なし")
                End If
                'xmlから親テーブルのシーケンスを使うcolを取得
                strParentSEQ = ixml.getParentSEQCol()
                strChildSEQ = ixml.getChildSEQcol()
            Else
                ' Single-level data has no sequence columns, so the shared sequence value is
                ' cleared.
                lngSeqNo = String.Empty
            End If

            '項目属性情報コレクションクリア
            If ixml.getColumnDataRowArray(ItemInfoDrAry, 99) = False Then
                Throw New Exception("ITEMの設定情報の取得に失敗しました")
            End If


            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（親）")
            ' Each date and update list is created fresh before it is filled, so a repeated
            ' initialisation does not add to the lists from an earlier call.
            ParentDateColAry = New ArrayList
            If ixml.getParentTableAddDate(ParentDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗格納日付項目は定義されていません（親）")
            End If
            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（子）")
            ChildDateColAry = New ArrayList
            If ixml.getChildTableAddDate(ChildDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗格納日付項目は定義されていません（子）")
            End If
            log.DEBUG("[IN_INIT]--- 更新日付項目一覧の取得（親）")
            ParentUpDateColAry = New ArrayList
            If ixml.getParentTableUpDate(ParentUpDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗更新日付項目は定義されていません（親）")
            End If
            log.DEBUG("[IN_INIT]--- 更新日付項目一覧の取得（子）")
            ChildUpDateColAry = New ArrayList
            If ixml.getChildTableUpDate(ChildUpDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗更新日付項目は定義されていません（子）")
            End If

            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（親）")
            ' The second argument picks the copy list: 0 for the parent table and 1 for the child
            ' table.
            If ixml.getDBColumnCopyList(DBColumnCopyDrAry, 0) = False Then
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（親）")
            End If
            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（子）")
            If ixml.getDBColumnCopyList(DBColumnCopyChildDrAry, 1) = False Then
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（子）")
            End If
            log.DEBUG("[IN_INIT]+----------- E N D ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")
        Catch ex1 As IT2InOutSystemException

            '' システムエラーを共通部に返却する
            log.DEBUG("[Exception!!][IN_INIT]" & ex1.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex1.StackTrace)
            Throw New Exception("システムエラー" & vbCrLf & ex1.Message & vbCrLf & vbCrLf & ex1.InnerException.Message & vbCrLf & ex1.InnerException.StackTrace)

        Catch ex As Exception
            log.DEBUG("[Exception!!][IN_INIT]" & ex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex.StackTrace)

            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' データセット初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub initData()
        Dim strFunctionName As String = "[initData]"

        Try
            log.DEBUG("[IN_INIT_DB]+----------- START ＼(o￣∇￣o)/  -----------+")

            ' getNullDataset fills ParentDs with the parent table's structure and key; the rows
            ' that pass checking are placed in these DataSets later.
            ParentDs = New DataSet

            If ParentDBE.getNullDataset(ParentDs, ixml.getParentTable(), ixml.getParentKey) = False Then
                Throw New Exception("DBエンジンエラー:" & ParentDBE.ERR_MSG)
            End If

            ParentErrDs = New DataSet
            ' Clone copies only the schema, so the error DataSet has the same columns as ParentDs
            ' but starts with no rows.
            ParentErrDs = ParentDs.Clone()

            '2009/04/07 シーケンス最終番号設定メソッドを実行
            setSequenceNo()

            ' parentDBInfo receives one DataRow for each column of the parent table.
            Call ParentDBE.getDBctl.GetMDBTableInfo(ixml.getParentTable(), parentDBInfo)

            ' Child DataSets and column info are prepared only for two-level data, so ChildDs and
            ' ChildErrDs stay Nothing for single-level input.
            If RelationUsedFlg Then
                '子データセット
                ChildDs = New DataSet
                If ChildDBE.getNullDataset(ChildDs, ixml.getChildTable(), ixml.getChildKey) = False Then
                    Throw New Exception("DBエンジンエラー:" & ChildDBE.ERR_MSG)
                End If

                ChildErrDs = New DataSet
                ChildErrDs = ChildDs.Clone()

                '子テーブル情報取得
                Call ChildDBE.getDBctl.GetMDBTableInfo(ixml.getChildTable(), ChildDBInfo)
            End If

            ' 挿入失敗の一意キーを格納しておくためのリスト初期化(20110118) Add
            ErrSeqNoLst = New ArrayList
            ErrAryLst = New ArrayList
            InsertParentCount = 0
            InsertChildCount = 0
            InsertCSVCount = 0

            ' Runs after the counters are zeroed, so it starts from InsertCSVCount = 0.
            Call SetInsertCSVCount()

            log.DEBUG("[IN_INIT_DB]+----------- E N D ＼(o￣∇￣o)/  -----------+")

        Catch ex As Exception
            log.DEBUG(strFunctionName & ex.Message)
            log.DEBUG(strFunctionName & ex.StackTrace)

            Throw New Exception("想定外エラー：" & strFunctionName & ":" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' 制限項目テーブルのDataset取得処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setItemLimitData() As Boolean

        ' Order matters: getLimitKey reads ItemLimitDBDsHash, which setGroupDBDataset fills.
        ' setGroupDBDataset in its shown paths returns True or throws, so a False here comes from
        ' getLimitKey finding no limit list.
        Try

            'DB内容取得処理
            If setGroupDBDataset() = False Then
                Return False

            End If
            '制限項目のリスト化処理
            If getLimitKey() = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' DB内容取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setGroupDBDataset() As Boolean
        Try

            ' Each DB group names an engine, a SQL definition and optional chain and user filters;
            ' the result of each group's query is stored by group name in ItemLimitDBDsHash.
            Dim ItemLimitDBsEngineCtl As clsBaseEngine                  'DBエンジンコントロール
            Dim DBGroupDrAry() As DataRow = Nothing                     'DBグループDataRowArray
            Dim limitDBrow As DataRow = Nothing                         '制限項目DB定義情報
            Dim LimitWherehashTable As New IT2EXHashTable               'カレントSQL用WHERE句
            Dim LimitParamhashTable As New IT2EXHashTable               '可変SQL用WHERE句
            Dim ItemLimitSqlStr As String                               '制限項目SQL
            Dim ItemLimitDBsDs As New DataSet
            Dim startFLG As Boolean = True
            ' A new table is made on every call; when no groups are defined it stays empty and the
            ' method still returns True.
            ItemLimitDBDsHash = New Hashtable

            'DBグループ取得
            If ixml.getLimitDBGroupAry(DBGroupDrAry) = False Then
                Return True
            End If
            'DBグループ分回す
            For intGroupCnt As Integer = 0 To DBGroupDrAry.Length - 1

                ' データベースエンジン取得
                ItemLimitDBsEngineCtl = DBEctl.getEngine(ixml.getLimitDBEngine(DBGroupDrAry(intGroupCnt)))
                If IsNothing(ItemLimitDBsEngineCtl) Then
                    ' DBエンジンが存在しない
                    Throw (New IT2InOutException(ixml.getLimitDBEngine(DBGroupDrAry(intGroupCnt)) & "のDBエンジンがDBエンジンコントロールに設定されていません"))
                End If
                '該当DBエンジンを起動
                If ItemLimitDBsEngineCtl.engineStatus = False Then
                    If ItemLimitDBsEngineCtl.engineStart(True) = False Then
                        Throw New IT2InOutException(ItemLimitDBsEngineCtl.ERR_MSG)
                    End If
                    startFLG = True
                    log.DEBUG(strParentDBEName & "エンジンを起動しました")
                Else
                    startFLG = False
                    log.DEBUG(strParentDBEName & "エンジンは既に起動しています")
                End If

                '2. SQL定義ファイルよりDataRow取得処理

                'DataRow取得 SQLIDからDataRowの取得

                limitDBrow = Nothing
                ' The group's SQL ID is turned into a definition DataRow; the table name and the
                ' SELECT text are both built from it.
                If ItemLimitDBsEngineCtl.makeDataRowSelect(limitDBrow, ixml.getLimitDBSQL(DBGroupDrAry(intGroupCnt))) = False Then
                    If startFLG = True Then
                        If Not ItemLimitDBsEngineCtl.engineStop = True Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(ItemLimitDBsEngineCtl.ERR_MSG)
                End If

                If IsNothing(limitDBrow) Then
                    ' 上記メソッドは失敗をすると必ず例外がスローされる設定になっているため、
                    ' この分岐に入ってくることは無い
                    Throw New IT2InOutException(ItemLimitDBsEngineCtl.ERR_MSG)
                End If

                '2. SQL定義ファイルよりDataRow取得処理

                ' SQLクラスインスタンス
                Dim SqlXmlObj As New clsSqlXml
                ' SQLクラスインスタンス
                Dim strSqlEdit As New clsSQLEdit
                Dim strTableName As String
                LimitParamhashTable = New IT2EXHashTable
                LimitWherehashTable = New IT2EXHashTable


                ' テーブル名をxmlから取得
                strTableName = SqlXmlObj.getTableName(limitDBrow)

                '制限項目取得SQL作成
                If ixml.getLimitChainWhere(DBGroupDrAry(intGroupCnt)) Then
                    LimitWherehashTable.Add(ItemLimitDBsEngineCtl.getChainCodeDBColumn(strTableName), strChainCode)
                End If
                If ixml.getLimitUserWhere(DBGroupDrAry(intGroupCnt)) Then
                    LimitWherehashTable.Add(ItemLimitDBsEngineCtl.getUserCodeDBColumn(strTableName), strUserCode)
                End If
                ' The filtered overload is used only when at least one filter was added; otherwise
                ' the plain SELECT with no conditions is built.
                If ixml.getLimitChainWhere(DBGroupDrAry(intGroupCnt)) Or ixml.getLimitUserWhere(DBGroupDrAry(intGroupCnt)) Then

                    ItemLimitSqlStr = strSqlEdit.makeSQLSelect(limitDBrow, LimitWherehashTable, LimitParamhashTable)
                Else
                    ItemLimitSqlStr = strSqlEdit.makeSQLSelect(limitDBrow)
                End If
                limitDBrow = Nothing

                If ItemLimitSqlStr = String.Empty Then
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL作成失敗")
                    If startFLG = True Then
                        If Not ItemLimitDBsEngineCtl.engineStop = True Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(ItemLimitDBsEngineCtl.ERR_MSG)
                Else
                    If ItemLimitDBsEngineCtl.getDataDataSet(ItemLimitDBsDs, strTableName, ItemLimitSqlStr) = False Then
                        If startFLG = True Then
                            If Not ItemLimitDBsEngineCtl.engineStop = True Then
                                log.ERR("DBエンジンストップに失敗しました")
                            End If
                        End If
                        log.DEBUG("[IN_SET_DB_GROUP]--- SQL実行失敗")
                        Throw New IT2InOutException(ItemLimitDBsEngineCtl.ERR_MSG)
                    End If
                End If
                ' Hashtable.Add throws if two groups share a name, so group names must be unique.
                ItemLimitDBDsHash.Add(ixml.getLimitGroupName(DBGroupDrAry(intGroupCnt)), ItemLimitDBsDs)
                ' Dropping the local reference keeps the DataSet just stored from being used again
                ' as the target for the next group.
                ItemLimitDBsDs = Nothing
                If startFLG = True Then
                    If Not ItemLimitDBsEngineCtl.engineStop = True Then
                        log.ERR("DBエンジンストップに失敗しました")
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 制限項目リスト化処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getLimitKey() As Boolean
        ' Builds ItemLimitHash, mapping each limit key to an ArrayList of allowed values. Type 0
        ' gives one fixed value, type 1 the string form of every value in a column of a DB group's
        ' first table, type 2 the entries of a code list XML.
        Try
            Dim limitDrAry() As DataRow = Nothing                       '制限項目DataRowArray
            Dim limitKey As String = String.Empty                       '制限キー
            Dim limitType As Integer = 0                                '制限タイプ(0: 固定,1: DBグループ[使用中],2: XML定義(マスタ)[未使用])
            Dim limitArry As New ArrayList                              '制限値格納ArrayList
            Dim limitGroup As String = String.Empty                     '制限DBグループ名
            Dim limitColumnName As String = String.Empty                '制限DBグループのCOLUMN
            Dim limitDsRow() As DataRow = Nothing                       '制限項目DB内容選択DataSet
            Dim limitXmlFile As String = String.Empty                   '制限項目XMLFILE
            Dim limitXmlKey As String = String.Empty                    '制限項目XMLキー
            Dim xml As clsCodeListXml = Nothing                         'コードリスト(マスタ)XMLファイル読み込み

            '制限項目一覧を取得
            If ixml.getLimitList(limitDrAry) = False Then
                ' With no limit list ItemLimitHash is left as before (Nothing on first use), which
                ' makes checkItemLimit accept all values.
                Return False
            End If

            ItemLimitHash = New Hashtable

            For intListCnt As Integer = 0 To limitDrAry.Length - 1

                '初期化
                limitArry = New ArrayList
                limitKey = ixml.getLimitKey(limitDrAry(intListCnt))
                limitType = ixml.getLimitType(limitDrAry(intListCnt))
                '制限項目キーの重複存在チェック
                If ItemLimitHash.Contains(limitKey) Then
                    Throw (New IT2InOutException("ItemLimitのキーが重複して設定されています"))
                End If

                Select Case limitType
                    Case 0  '固定
                        limitArry.Add(ixml.getLimitFixedValue(limitDrAry(intListCnt)))
                    Case 1  'DBグループ
                        limitGroup = ixml.getLimitDBGroup(limitDrAry(intListCnt))
                        limitColumnName = ixml.getLimitDBColumn(limitDrAry(intListCnt))
                        ' A type 1 limit must name a group that setGroupDBDataset loaded; naming
                        ' any other group stops initialisation.
                        If ItemLimitDBDsHash.Contains(limitGroup) Then
                            ' Select("") returns every row of the group's first table. Each cell
                            ' is stored in its string form, so it compares with the input value.
                            limitDsRow = CType(ItemLimitDBDsHash(limitGroup), DataSet).Tables(0).Select("")
                            For intLimitDsCnt As Integer = 0 To limitDsRow.Length - 1
                                limitArry.Add(limitDsRow(intLimitDsCnt).Item(limitColumnName).ToString())
                            Next
                        Else
                            'DB定義なしエラー
                            Throw (New IT2InOutException("ItemLimitに使用していないDBグループ名が使用されています"))
                        End If
                    Case 2  'Xmlマスタ
                        limitXmlFile = ixml.getLimitXmlFile(limitDrAry(intListCnt))
                        limitXmlKey = ixml.getLimitXmlKey(limitDrAry(intListCnt))
                        ' The code list file name is taken relative to the chain XML folder.
                        xml = New clsCodeListXml(Path.Combine(strXmlDir, limitXmlFile))
                        If Not xml.initCodeList Then
                            Throw (New IT2InOutException(xml.ERR_MSG))
                        End If
                        limitArry.AddRange(CType(xml.getCodeList(limitXmlKey, False), Object()))
                        xml = Nothing
                End Select
                ItemLimitHash.Add(limitKey, limitArry)
            Next
            ' The group query results are needed only to build the lists, so the table of DataSets
            ' is released once every key is filled.
            ItemLimitDBDsHash = Nothing
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 制限項目チェック処理
    ''' </summary>
    ''' <param name="strLimitKey"></param>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkItemLimit(ByVal strLimitKey As String, ByVal strValue As String) As Boolean
        Try
            ' When no limit table was built every value passes; when a table exists, a key that is
            ' not in it is treated as a definition error and throws.
            If Not IsNothing(ItemLimitHash) Then
                If ItemLimitHash.Contains(strLimitKey) = False Then
                    Throw (New IT2InOutException("設定されていない入力制限キーが指定されました"))
                Else
                    Dim limitArrayList As New ArrayList
                    limitArrayList = CType(ItemLimitHash(strLimitKey), ArrayList)
                    '汎用品物流をカバーしたため、制限チェックへのコードMD移送は除外
                    If info.CHAIN_MODE = 16001 AndAlso strDataID = "SHO" Then
                        ' For chain mode 16001 with data ID SHO, only the first six characters are
                        ' compared against the allowed list, so "123456AB" passes when "123456" is
                        ' allowed. A value shorter than six characters is rejected.
                        If Len(strValue) < 6 Then Return False
                        Return limitArrayList.Contains(strValue.Substring(0, 6))
                    Else
                        ' ArrayList.Contains compares strings with Equals, so the match is exact
                        ' and case-sensitive: "abc" does not match an allowed "ABC".
                        Return limitArrayList.Contains(strValue)
                    End If
                End If
            Else
                '設定している定義自体がないため、制限キーなしと判断　常にTrue
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 2.5 CSVファイルからメモリにセット後の入力チェック処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function checkMemCsvInputData() As Boolean

        Try
            Dim MemCsvLine() As String                  '行インスタンス(共通部OEM対応可)
            log.DEBUG("----------  入力データチェック処理開始  ------------------")

            'エラーメモリ行初期化
            MemCsvErrNoList = New ArrayList()

            ' Input that produced no rows yields one message and False without setting the error
            ' count.
            If IsNothing(MemCsv) Then
                ' エラー件数にエラー（XXX件）を設定
                ErrAryLst.Add("入力されたファイルが正しくありません")
                Return False
            End If

            ' Messages use 1-based row numbers (intMemCnt + 1), while MemCsvErrNoList stores
            ' 0-based indexes; a bad third row is reported as row 3 and stored as 2.
            For intMemCnt As Integer = 0 To MemCsv.Count - 1
                MemCsvLine = CType(MemCsv(intMemCnt), String())

                '************************
                '2.必須項目チェック(CoreIO/MTD対応)
                '************************
                If Not MustItemCheck(ixml, _
                                      MustCheckAryLst, _
                                      MemCsvLine, _
                                      intMemCnt + 1, ErrAryLst, intInputType) Then
                    'エラー件数をカウント 1を設定
                    MemCsvErrNoList.Add(intMemCnt)
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェックでエラー")
                    'エラー処理を記載
                    Continue For

                Else
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェック終了")
                End If

                '************************
                ' 3.入力制限チェック(CoreIO/MTD対応)
                '************************
                If Not LimitItemCheck(ixml, _
                                           LimitCheckAryLst, _
                                           ItemLimitHash, _
                                           MemCsvLine, _
                                           intMemCnt + 1, ErrAryLst, intInputType) Then

                    'エラーの場合フラグを立てる必要がある
                    '「制限定義と入力値に相違があります」
                    'エラーファイル作成
                    MemCsvErrNoList.Add(intMemCnt)
                    log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェックでエラー")
                    'エラー処理を記載
                Else
                    log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェック終了")

                    ' 6.属性チェック
                    If Not AttributeCheck(ixml, _
                                           ItemInfoDrAry, _
                                           MemCsvLine, _
                                           intMemCnt + 1, ErrAryLst, intInputType) Then
                        '一項目でもエラーが合った際はその行は登録しない
                        'エラーカウントをカウント 1を設定
                        MemCsvErrNoList.Add(intMemCnt)
                        log.DEBUG("[IN_CSV_2_DB]--- 属性チェックでエラー")
                        'エラー処理を記載
                    Else
                        log.DEBUG("[IN_CSV_2_DB]--- 属性チェック終了")
                    End If
                End If
            Next

            ' One bad row is enough to set the error count to 9 and fail the whole file, even
            ' though good rows were still checked.
            If MemCsvErrNoList.Count > 0 Then
                '' エラー件数にエラー（XXX件）を設定
                Call SetCount(CStr(9))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New Exception("checkMemCsvInputData:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' 【検証用保留】入力データのエラーチェックを行う
    ''' </summary>
    ''' <param name="paraCSVAry"></param>
    ''' <param name="paraDataCount"></param>
    ''' <returns></returns>
    ''' <remarks>必須項目チェックならば，パラメータは必須項目の列を指定し，エラーメッセージもそのために作る必要がある</remarks>
    Private Function InputDataCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean
        ' Same required-field test as MustItemCheck but using the instance's own fields and a
        ' short message in the form "5行目:<item name>は必須項目です".
        Dim InputCheck As Boolean = True

        Try
            '必須項目数分回す
            For i As Integer = 0 To Me.MustCheckAryLst.Count - 1

                ' Required entries are 1-based column numbers; entry 3 refers to paraCSVAry(2).
                If paraCSVAry(CType(Me.MustCheckAryLst.Item(i), Integer) - 1) = String.Empty Then
                    paraCSVAry(CType(Me.MustCheckAryLst.Item(i), Integer) - 1) = c_NO_VALUE
                    InputCheck = False

                    Dim dr As DataRow = Nothing
                    ixml.getColumnDataRow(dr, CType(Me.MustCheckAryLst.Item(i), Integer))
                    'ここにエラー件数に入れる処理と、エラーメッセージ格納処理を記載
                    Me.ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(dr) & "は必須項目です")
                End If
            Next
            Return InputCheck
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' 必須項目チェック処理
    ''' </summary>
    ''' <param name="inXml">xmlオブジェクト</param>
    ''' <param name="MustAryLst">必須項目一覧ArrayList</param>
    ''' <param name="paraCSVAry">入力データ</param>
    ''' <param name="paraDataCount">入力データ行数</param>
    ''' <param name="ErrList">エラーリスト</param>
    ''' <returns></returns>
    ''' <remarks>パラメータは必須項目の列を指定し，エラーメッセージもそのために作る必要がある</remarks>
    Public Function MustItemCheck(ByVal inXml As clsInputXml, _
                                  ByVal MustAryLst As ArrayList, _
                                  ByRef paraCSVAry() As String, _
                                  ByVal paraDataCount As Integer, _
                                  ByRef ErrList As ArrayList, _
                                  ByVal inputType As Integer) As Boolean

        ' Checks every required column instead of stopping at the first blank, so one row can add
        ' several messages to ErrList.
        Dim InputCheck As Boolean = True
        Dim ErrMsg As String = String.Empty

        Try
            '必須項目数分回す
            If IsNothing(MustAryLst) Then Return True
            For i As Integer = 0 To MustAryLst.Count - 1

                If paraCSVAry(CType(MustAryLst.Item(i), Integer) - 1) = String.Empty Then
                    ' The blank field is overwritten with c_NO_VALUE in the caller's array, which
                    ' is passed ByRef, so the row keeps this marker after the check.
                    paraCSVAry(CType(MustAryLst.Item(i), Integer) - 1) = c_NO_VALUE
                    InputCheck = False


                    Dim dr As DataRow = Nothing
                    ' The column's definition row gives the item name used in the message.
                    inXml.getColumnDataRow(dr, CType(MustAryLst.Item(i), Integer))
                    ErrMsg = "必須項目エラー" & vbCrLf

                    ' Type 2 (fixed-length) messages name the input file without a row number;
                    ' type 0 says received data and types 1 and others say input file, both
                    ' followed by the row number. For type 1, row 5 reads "入力データファイル 5行目".
                    Select Case inputType
                        Case 2
                            ' 文字列処理速度改善
                            ErrMsg = ErrMsg & Space(5) & "入力データファイル "
                        Case Else
                            ' 文字列処理速度改善
                            If inputType = 0 Then
                                ErrMsg = ErrMsg & Space(5) & "受信データ "
                            Else
                                ErrMsg = ErrMsg & Space(5) & "入力データファイル "
                            End If
                            ErrMsg = ErrMsg & paraDataCount.ToString & "行目"
                    End Select

                    ErrMsg = ErrMsg & vbCrLf
                    ErrMsg = ErrMsg & Space(5) & "入力項目[" & inXml.getItemName(dr) & "]は必須項目です" & vbCrLf

                    ' Received data (type 0) gets no line asking the user to enter the item, since
                    ' the correction cannot be made at the input screen; all other types end with
                    ' that request.
                    Select Case inputType
                        Case 0
                            '' 受信データにはエラー訂正のメッセージを追加しない
                        Case Else
                            ErrMsg = ErrMsg & Space(5) & "入力項目[" & inXml.getItemName(dr) & "]を入力してください"
                    End Select

                    'ここにエラー件数に入れる処理と、エラーメッセージ格納処理を記載
                    ErrList.Add(ErrMsg)
                End If
            Next
            Return InputCheck
        Catch ex As Exception
            '' 想定外のエラーが発生
            Throw New Exception("必須項目チェック処理にてエラー：共通関数[MustItemCheck]" & vbCrLf & ex.Message)
        End Try
    End Function

#End Region

End Class

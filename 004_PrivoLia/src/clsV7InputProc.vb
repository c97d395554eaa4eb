' Reads an input file into memory as rows of string arrays according to an XML input definition,
' then checks each row for required items, allowed values and attributes. InputFile2MemCsv is the
' entry point: it checks that the file exists and is not empty, then calls initInputDefineInfo,
' initData and one loader chosen by input type. initInputDefineInfo picks the definition XML,
' starts the parent and child DB engines, and loads the check lists and allowed-value table.
' initData builds empty DataSets and resets counters, and must follow initInputDefineInfo because
' it uses ParentDBE and ixml. checkMemCsvInputData then runs on the loaded rows, and its results
' land in ErrAryLst and the row error list, so setup must finish first.
Imports System.IO
Imports WeldeVio
Imports ZenmeRa


Partial Public Class clsV7InputProc
    ''' <summary>
    ''' Shared settings object; supplies the engine controller, chain and user codes, XML directory,
    ''' history object and the chain mode read by checkItemLimit.
    ''' </summary>
    Private info As IT2ShareInfo.clsShareInfo
    Private log As IT2logger.clsLogger

    ''' <summary>
    ''' Engine controller used to look up parent, child and limit-group engines by name.
    ''' </summary>
    Private DBEctl As ZenmeRa.clsDBEngineCtl
    ''' <summary>
    ''' Definition reader created in initInputDefineInfo; every check and dataset setup reads the
    ''' active definition through it.
    ''' </summary>
    Private ixml As clsInputXml
    Private HistoryObj As IT2History.clsRegistHistory
    Private ClsAutoNum As clsV7AutoNumber
    Private strInputFile As String         '−入力ファイルフルパス
    ''' <summary>
    ''' Input type 0, 1 or 2 given to InputFile2MemCsv; it selects the loader and the wording of
    ''' required-item messages.
    ''' </summary>
    Private intInputType As Integer
    ''' <summary>
    ''' Data ID used to find the definition row; also compared with "MTI", "MTD", "MIU" and "SHO" to
    ''' switch behaviour.
    ''' </summary>
    Public strDataID As String
    Private strXmlDir As String
    Private strChainCode As String         '−チェーンコード
    Private strUserCode As String          '−ユーザコード
    ''' <summary>
    ''' Full paths once initInputDefineInfo combines them with strXmlDir; the user files stay empty
    ''' when the definition names none.
    ''' </summary>
    Private XmlDefaultFile As String
    Private XmlUserFile As String
    Private XmlUserFixedFile As String
    Private ParentDBE As ZenmeRa.clsBaseEngine
    Private ChildDBE As ZenmeRa.clsBaseEngine
    Private strParentDBEName As String
    Private strChildDBEName As String
    ''' <summary>
    ''' True when the definition names a child table; it governs whether the child engine, child
    ''' DataSets and relation lists are set up.
    ''' </summary>
    Private RelationUsedFlg As Boolean = False
    Private keyIndexCol As String = String.Empty '自動発番をする場合テーブルのIDXを発番する必要あり
    Private strParentSEQ As String
    Private strChildSEQ As String
    ''' <summary>
    ''' One-based column numbers of required items, or Nothing when none are defined; MustItemCheck
    ''' treats Nothing as nothing to check.
    ''' </summary>
    Private MustCheckAryLst As ArrayList
    ''' <summary>
    ''' Column list for the input-limit check, passed to LimitItemCheck; Nothing when undefined.
    ''' </summary>
    Private LimitCheckAryLst As ArrayList
    Private RelationAryLst As ArrayList
    Private RelationChildHash As Hashtable  '2006.10.12 Child追加 INDEX_NO取得
    ''' <summary>
    ''' Temporary map from limit group name to the DataSet read for it; filled by setGroupDBDataset
    ''' and released by getLimitKey once values are copied.
    ''' </summary>
    Private ItemLimitDBDsHash As Hashtable
    ''' <summary>
    ''' Map from limit key to an ArrayList of allowed values; while Nothing, checkItemLimit accepts
    ''' every value.
    ''' </summary>
    Private ItemLimitHash As Hashtable
    Private lngSeqNo As String
    ''' <summary>
    ''' Item definition rows passed to AttributeCheck for each input row.
    ''' </summary>
    Private ItemInfoDrAry() As DataRow
    Private ParentDateColAry As ArrayList
    Private ChildDateColAry As ArrayList
    Private ParentUpDateColAry As ArrayList
    Private ChildUpDateColAry As ArrayList

    Private DBColumnCopyDrAry() As DataRow
    Private DBColumnCopyChildDrAry() As DataRow
    Private parentDBInfo() As DataRow
    Private ChildDBInfo() As DataRow


    Private MemCsv As ArrayList                 'メモリ上にロードされたCSVの内容が格納される
    Private MemCsvErrNoList As ArrayList        '入力データチェック時にエラーになったデータのメモリ上の番号

    ''' <summary>
    ''' Empty DataSets with the parent and child table layouts, built by initData; the Err sets are
    ''' clones with the same schema and no rows.
    ''' </summary>
    Public ParentDs As DataSet
    Public ParentErrDs As DataSet
    Public ChildDs As DataSet
    Public ChildErrDs As DataSet
    ''' <summary>
    ''' Error messages collected across all checks; created in initData, so initData must run before
    ''' checkMemCsvInputData.
    ''' </summary>
    Public ErrAryLst As ArrayList
    Public InsertParentCount As Integer
    Public InsertChildCount As Integer
    Public InsertCSVCount As Integer
    Private ErrSeqNoLst As ArrayList
    Private inputDataCount As Integer
    ''' <summary>
    ''' Marker written into an empty required cell, so later steps see a value in place of the empty
    ''' string.
    ''' </summary>
    Private Const c_NO_VALUE As String = "NO_VALUE"
    Private Const c_DUMMY_ERR As String = "DUMMY_ERR"
    Private DataParentKey As String

    Private ParentInsertFlg As Boolean = True
    Private BeforeIndexNo As String

    Public Level As Integer

    '更新用 2006.02.20 Add
    Public UpdateParentCount As Integer
    Public UpdateChildCount As Integer
    Public ErrParentCount As Integer
    Public ErrChildCount As Integer
    Public dateInsert As DateTime

    'Product 親子データの格納位置計算用　2006.08.22 Add
    Private ParentDBDs As DataSet
    Private ChildDBDs As DataSet
    Private Serial_No As Integer
    Private save_index As String
    Private Serial_Child_No As Integer = 0
    Private save_Parent_index As String

    'Product Indexの発番 2006.08.24
    Private autoNumUse As Boolean = False
    Private searchParentColAry As New ArrayList
    Private searchChildColAry As New ArrayList
    Private NEW_INDEX As Decimal = 100000000000000000000D
    Private NEW_INDEX_DB As Decimal = 0


    '更新INDEXが1にならない問題を解決
    Public IndexErrFlag As Boolean = False
    Public ErrFileFlag As Boolean = False

    '部品表特別対応 2012.07.05
    Private MAX_INDEX As Decimal = 999999999999999999999D

    '2015.12.04 Upsertに伴い使用していないが説明貼付IN001の抑止データ配列のため残しておく
    Public GalrovikDelIndexListAry As New ArrayList
    Public GalrovikMsgFlag As Integer = 0
    Public GalrovikMsgAry As New ArrayList
    Public GalrovikErrMsgAry As New ArrayList

    Private CydevikBMSDelDataIndexAry As New ArrayList


    ''' <summary>
    ''' Copies the engine controller, codes, XML directory and history object from the shared
    ''' settings; dateInsert is taken once here, so it stays the same for every row this instance
    ''' handles.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo)
        info = paraInfo
        log = New IT2logger.clsLogger
        DBEctl = info.DBECTL
        strChainCode = info.CHAIN_CODE
        strUserCode = info.USER_CODE
        strXmlDir = info.DIR_CHAIN_XML
        HistoryObj = CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory)
        dateInsert = Now()

    End Sub

    Public Sub InputFile2MemCsv(ByVal paraFilePath As String, ByVal paraDataID As String, ByVal paraInputType As Integer)
        Try
            log.DEBUG("----------  ファイル入力メモリ化処理開始  ------------------")
            strInputFile = paraFilePath
            intInputType = paraInputType
            strDataID = paraDataID

            ' Missing or zero-length files are rejected before any definition is read or engine
            ' started.
            If Not File.Exists(strInputFile) Then
                Throw New IT2InOutException("指定されたファイルは存在しません" & vbCrLf & strInputFile)
            End If
            Dim FI As New FileInfo(strInputFile)
            If FI.Length = 0 Then
                Throw New IT2InOutException("指定されたファイルは０バイトファイルです" & vbCrLf & strInputFile)
            End If

            ' Type 0 reads the definition for ProcType 0 with the default XML; type 1 uses
            ' ProcType 1 with the user XML; type 2 uses ProcType 1 with the fixed-layout user XML.
            ' initData must come after initInputDefineInfo, because it needs ParentDBE and ixml.
            Select Case intInputType
                Case 0
                    Call initInputDefineInfo(0, 0)
                    Call initData()
                    OnlineFlatCsv2MemCSV()

                Case 1
                    Call initInputDefineInfo(1, 1)
                    Call initData()
                    InputFlat2MemCsv(0)

                Case 2
                    Call initInputDefineInfo(1, 2)
                    Call initData()
                    Fixed2MemCsv()
                Case Else
                    ' Any other type value is treated as a system error, which the handler below
                    ' also counts.
                    Throw New System.Exception("システムエラー：入力データタイプの指定がおかしいので処理ができません")
            End Select

            log.DEBUG("----------  ファイル入力メモリ化処理終了  ------------------")

        Catch ex As Exception
            ' Every failure on this path calls SetCount with "9", the same value
            ' checkMemCsvInputData passes when rows fail, and is then rethrown to the caller.
            SetCount(CStr(9))
            log.DEBUG("[Exception!!][InputFile2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][InputFile2MemCsv]" & ex.StackTrace)
            Throw ex
        End Try

    End Sub

#Region " initInputDefineInfo() "
    '------------------------------------------------------------------------------
    '   機能    :  入力定義情報のセッティング
    '   備考    :   
    '
    '   機能説明:   入力定義情報をクラス内プロパティとして持つ
    '               
    '------------------------------------------------------------------------------
    Public Sub initInputDefineInfo(ByVal ProcType As Integer, ByVal FileType As Integer)
        Try
            log.DEBUG("[IN_INIT]+----------- START ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")

            ' Looks up the in/out definition row for strDataID, so strDataID must already be set,
            ' as InputFile2MemCsv does.
            Dim inoutXml As New clsInOutXml
            Dim IsRow As DataRow = Nothing
            inoutXml.initReadXml(strXmlDir)
            inoutXml.getInOutDefineDr(IsRow, strDataID, ProcType, 1)
            XmlDefaultFile = inoutXml.getDataDefFile(IsRow)
            XmlUserFile = inoutXml.getDataUsrFile(IsRow)
            XmlUserFixedFile = inoutXml.getDataUsrFixFile(IsRow)

            ' Definition file names are relative to strXmlDir; the user names are only combined
            ' when present, so an empty name stays empty.
            XmlDefaultFile = Path.Combine(strXmlDir, XmlDefaultFile)
            If XmlUserFile <> String.Empty Then XmlUserFile = Path.Combine(strXmlDir, XmlUserFile)
            If XmlUserFixedFile <> String.Empty Then XmlUserFixedFile = Path.Combine(strXmlDir, XmlUserFixedFile)

            ' For file input, a missing user or fixed-layout definition is created as a copy of
            ' the default; an existing one is never overwritten, so user edits survive.
            If ProcType > 0 Then        'ProcType0はテンプレート作成、１はファイル入力
                If XmlUserFile <> String.Empty Then
                    If File.Exists(XmlUserFile) = False Then
                        File.Copy(XmlDefaultFile, XmlUserFile)
                    End If
                End If
                If XmlUserFixedFile <> String.Empty Then
                    If File.Exists(XmlUserFixedFile) = False Then
                        File.Copy(XmlDefaultFile, XmlUserFixedFile)
                    End If
                End If
            End If
            ' FileType 1 loads the user definition, 2 the fixed-layout one, and any other value
            ' the default.
            Select Case FileType
                Case 1
                    ixml = New clsInputXml(XmlUserFile)
                Case 2
                    ixml = New clsInputXml(XmlUserFixedFile)
                Case Else
                    ixml = New clsInputXml(XmlDefaultFile)
            End Select

            If ixml.initInputXml() = False Then
                Throw New System.Exception("入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If

            '旧）Relationの設定有無にてRsetテーブル処理有無を判断
            '新）Child.Tableの設定有無にてRsetテーブル処理有無を判断 2006.02.28
            If ixml.getChildTable = String.Empty Then
                RelationUsedFlg = False
                log.DEBUG("[IN_INIT]--- Relation Table なし")
            Else
                RelationUsedFlg = True
                log.DEBUG("[IN_INIT]--- Relation Table あり")
            End If

            strParentDBEName = ixml.getParentDBEngine()

            If strParentDBEName = String.Empty Then
                Throw New System.Exception("入力定義情報が正しくないため、処理が行えません[ParentDBEngine]")
            End If
            log.DEBUG("[IN_INIT]--- 親エンジンを起動します =" & strParentDBEName)

            ' The parent engine is started only if it is not already running; it is left running
            ' when this method ends.
            ParentDBE = DBEctl.getEngine(strParentDBEName)
            If ParentDBE.engineStatus = False Then
                If ParentDBE.engineStart(True) = False Then
                    Throw New System.Exception(ParentDBE.ERR_MSG)
                End If
                log.DEBUG("[IN_INIT]--- " & strParentDBEName & "エンジンを起動しました")

            Else
                log.DEBUG("[IN_INIT]--- " & strParentDBEName & "エンジンは既に起動しています")
            End If


            If RelationUsedFlg Then
                strChildDBEName = ixml.getChildDBEngine()
                log.DEBUG("[IN_INIT]--- 子エンジンを起動します =" & strChildDBEName)
                strChildSEQ = ixml.getChildSEQcol

                ChildDBE = DBEctl.getEngine(strChildDBEName)
                ' When child and parent share one engine, the child reference is still fetched but
                ' not started again, since the parent start already covered it.
                If strChildDBEName = strParentDBEName Then
                    log.DEBUG("[IN_INIT]--- 親エンジンと子エンジンが同じのため、起動はおこないません")
                Else
                    If ChildDBE.engineStatus = False Then
                        If ChildDBE.engineStart(True) = False Then
                            Throw New System.Exception(ChildDBE.ERR_MSG)
                        End If
                        log.DEBUG("[IN_INIT]--- " & strChildDBEName & "エンジンを起動しました")
                    Else
                        log.DEBUG("[IN_INIT]--- " & strChildDBEName & "エンジンは既に起動しています")
                    End If
                End If
            Else
                log.DEBUG("[IN_INIT]--- childDBEは使用しません")
            End If

            log.DEBUG("[IN_INIT]--- 必須項目情報取得")
            MustCheckAryLst = ixml.getMustCsvNo
            If IsNothing(MustCheckAryLst) Then
                log.DEBUG("[IN_INIT]--- ┗必須項目は定義されていません")
            End If

            log.DEBUG("[IN_INIT]--- 入力制限項目情報取得")
            LimitCheckAryLst = ixml.getLimitCsvNo
            If IsNothing(LimitCheckAryLst) Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")

            End If

            log.DEBUG("[IN_INIT]--- 入力制限情報取得")
            ' A False result only means no limit list is defined; it is logged and processing
            ' continues.
            If setItemLimitData() = False Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")
            End If
            ' For "MTI", "MTD" and "MIU", keyIndexCol keeps its earlier value, empty on a new
            ' instance, instead of the parent key.
            If strDataID <> "MTI" AndAlso strDataID <> "MTD" AndAlso strDataID <> "MIU" Then
                keyIndexCol = ixml.getParentKey()
            End If
            If RelationUsedFlg Then
                log.DEBUG("[IN_INIT]--- リレーション情報を取得")
                ' Relation list and child index hash are filled by reference; a False result is
                ' only logged.
                If ixml.getRelation(RelationAryLst, RelationChildHash) = False Then
                    log.DEBUG("[IN_INIT]--- リレーション情報なし")
                End If
                '2006.10.12 Child追加 INDEX_NO取得
                strParentSEQ = ixml.getParentSEQCol
                strChildSEQ = ixml.getChildSEQcol
            Else
                lngSeqNo = String.Empty
            End If


            ' Unlike the optional lists around it, failing to read the item settings stops
            ' processing.
            If ixml.getColumnDataRowArray(ItemInfoDrAry, 99) = False Then
                Throw New System.Exception("ITEMの設定情報の取得に失敗しました")
            End If


            '格納日付項目を得る。
            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（親）")
            ' Date column lists are rebuilt on each call, so a second call does not keep columns
            ' from an earlier definition.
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
            ' Column copy lists are read with 0 for the parent table and 1 for the child table;
            ' both are optional.
            If ixml.getDBColumnCopyList(DBColumnCopyDrAry, 0) = False Then
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（親）")
            End If

            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（子）")
            If ixml.getDBColumnCopyList(DBColumnCopyChildDrAry, 1) = False Then
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（子）")
            End If

            log.DEBUG("[IN_INIT]+----------- E N D ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")

        Catch ex As IT2InOutSystemException
            log.DEBUG("[Exception!!][IN_INIT]" & ex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex.StackTrace)
            Throw New Exception("システムエラー" & vbCrLf & ex.Message & vbCrLf & vbCrLf & ex.InnerException.Message & vbCrLf & ex.InnerException.StackTrace)

        Catch ex As Exception
            log.DEBUG("[Exception!!][IN_INIT]" & ex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex.StackTrace)
            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
#End Region

#Region " initData() "
    '------------------------------------------------------------------------------
    '   機能    :  入力処理対象のDataRowを初期化
    '   備考    :   
    '   機能説明:   
    '               
    '------------------------------------------------------------------------------
    Public Sub initData()
        Try
            log.DEBUG("[IN_INIT_DB]+----------- START ＼(o￣∇￣o)/  -----------+")
            ' Builds an empty DataSet with the parent table's layout, keyed by the parent key, so
            ' rows can be added without reading data.
            ParentDs = New DataSet
            If ParentDBE.getNullDataset(ParentDs, ixml.getParentTable, ixml.getParentKey) = False Then
                Throw New System.Exception("DBエンジンエラー:" & ParentDBE.ERR_MSG)
            End If
            ParentErrDs = New DataSet
            ' The DataSet just created is replaced by a schema-only clone of ParentDs for rejected
            ' rows.
            ParentErrDs = ParentDs.Clone

            'DBテーブル情報を返すメソッドに変更 2009.08.18
            Dim idbctl As TelteVik.clsdbctl = ParentDBE.getDBctl
            ' Fills parentDBInfo with the parent table's column information through the engine's
            ' DB control.
            idbctl.GetMDBTableInfo(ixml.getParentTable, parentDBInfo)


            ' Child DataSets and column information are built only when a child table is defined;
            ' otherwise ChildDs and ChildErrDs keep their earlier values.
            If RelationUsedFlg = True Then
                ChildDs = New DataSet
                If ChildDBE.getNullDataset(ChildDs, ixml.getChildTable, ixml.getChildKey) = False Then
                    Throw New System.Exception("DBエンジンエラー:" & ChildDBE.ERR_MSG)
                End If

                ChildErrDs = New DataSet
                ChildErrDs = ChildDs.Clone

                idbctl = ChildDBE.getDBctl  '2014/02/12
                idbctl.GetMDBTableInfo(ixml.getChildTable, ChildDBInfo)      '2014/02/12

            End If

            ' Error lists and counters are reset before SetInsertCSVCount runs, so it sees a zero
            ' CSV count.
            ErrSeqNoLst = New ArrayList
            ErrAryLst = New ArrayList

            InsertParentCount = 0
            InsertChildCount = 0
            InsertCSVCount = 0
            SetInsertCSVCount()
            log.DEBUG("[IN_INIT_DB]+----------- E N D ＼(o￣∇￣o)/  -----------+")
        Catch ex As Exception
            log.DEBUG("[Exception!!][initInputProc]" & ex.Message)
            log.DEBUG("[Exception!!][initInputProc]" & ex.StackTrace)
            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' データセット展開
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setItemLimitData() As Boolean
        ' Group DataSets are loaded first because DB-based limits in getLimitKey read their values
        ' from them. setGroupDBDataset returns True or throws, so False here only comes from
        ' getLimitKey when no limit list exists.
        Try
            If setGroupDBDataset() = False Then
                Return False
            End If

            If getLimitKey() = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ITEMLimitグループでのDB使用時のデータセットを展開
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setGroupDBDataset() As Boolean
        Try
            Dim limitDBe As clsBaseEngine

            Dim rsetDr() As DataRow = Nothing
            Dim tdrSqlCtlDr As DataRow = Nothing
            Dim ChainWhere As New IT2EXHashTable()
            Dim UserWhere As New IT2EXHashTable()
            Dim sqlstr As String
            Dim limitDs As New DataSet
            Dim bStarted As Boolean = True
            ' Rebuilt on every call; with no limit DB groups it stays empty and True is returned.
            ItemLimitDBDsHash = New Hashtable

            If ixml.getLimitDBGroupAry(rsetDr) = False Then
                Return True
            End If

            Dim strLimitDBTableName As String
            For lcount As Integer = 0 To rsetDr.Length - 1
                'エンジン起動対応 2006.02.28
                limitDBe = DBEctl.getEngine(ixml.getLimitDBEngine(rsetDr(lcount)))
                If IsNothing(limitDBe) = True Then
                    Throw New IT2InOutException(ixml.getLimitDBEngine(rsetDr(lcount)) & "のDBエンジンがDBエンジンコントロールに設定されていません")
                End If
                ' bStarted records whether this loop started the engine, so only engines started
                ' here are stopped afterwards and each failure path stops them before throwing.
                If limitDBe.engineStatus = False Then
                    '起動されてなければエンジンを起動する
                    If limitDBe.engineStart(True) = False Then
                        Throw New IT2InOutException(limitDBe.ERR_MSG)
                    End If
                    bStarted = True
                    log.DEBUG(strParentDBEName & "エンジンを起動しました")
                Else
                    bStarted = False
                    log.DEBUG(strParentDBEName & "エンジンは既に起動しています")
                End If

                tdrSqlCtlDr = Nothing
                ' Fetches the SQL control row for the group's SQL ID; both a False result and a
                ' missing row count as failure.
                If limitDBe.makeDataRowSelect(tdrSqlCtlDr, ixml.getLimitDBSQLID(rsetDr(lcount))) = False Then
                    If bStarted = True Then
                        If limitDBe.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(limitDBe.ERR_MSG)
                End If
                If IsNothing(tdrSqlCtlDr) = True Then
                    If bStarted = True Then
                        If limitDBe.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(limitDBe.ERR_MSG)
                End If

                Dim sqlXml As New clsSqlXml
                Dim sqlEdit As New clsSQLEdit
                ' The table name from the SQL definition is used to look up that table's
                ' chain-code and user-code columns.
                strLimitDBTableName = sqlXml.getTableName(tdrSqlCtlDr)
                ChainWhere = New IT2EXHashTable()
                UserWhere = New IT2EXHashTable()
                ' Chain and user filters are added only when the group asks for them; with
                ' neither, a plain select is built.
                If ixml.getLimitChainWhere(rsetDr(lcount)) Then
                    ChainWhere.Add(limitDBe.getChainCodeDBColumn(strLimitDBTableName), strChainCode)
                End If
                If ixml.getLimitUserWhere(rsetDr(lcount)) Then
                    UserWhere.Add(limitDBe.getUserCodeDBColumn(strLimitDBTableName), strUserCode)

                End If

                If ixml.getLimitChainWhere(rsetDr(lcount)) Or ixml.getLimitUserWhere(rsetDr(lcount)) Then
                    sqlstr = sqlEdit.makeSQLSelect(tdrSqlCtlDr, ChainWhere, UserWhere, "")
                Else
                    sqlstr = sqlEdit.makeSQLSelect(tdrSqlCtlDr, "")
                End If

                tdrSqlCtlDr = Nothing
                ' An empty SQL string is treated as a build failure.
                If sqlstr = String.Empty Then
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL作成失敗")
                    If bStarted = True Then
                        If limitDBe.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(limitDBe.ERR_MSG)
                End If
                If limitDBe.getDataDataSet(limitDs, strLimitDBTableName, sqlstr) = False Then
                    If bStarted = True Then
                        If limitDBe.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL実行失敗")
                    Throw New IT2InOutException(limitDBe.ERR_MSG)
                End If
                ' The result is stored under the group name; a repeated group name makes
                ' Hashtable.Add throw.
                ItemLimitDBDsHash.Add(ixml.getLimitGroupName(rsetDr(lcount)), limitDs)
                ' The reference is cleared after storing, so the stored DataSet is not handed in
                ' again for the next group.
                limitDs = Nothing
                If bStarted = True Then
                    If limitDBe.engineStop = False Then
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
    ''' Limitした許可キーリスト取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getLimitKey() As Boolean
        Try
            Dim limitAry() As DataRow = Nothing
            Dim LimitKey As String = String.Empty
            Dim LimitType As Integer = 0
            Dim LimitValueAry As New ArrayList
            Dim LimitGroupName As String = String.Empty
            Dim LimitColumn As String = String.Empty
            Dim limitDs As DataSet
            Dim limitDr() As DataRow = Nothing
            Dim XmlFile As String = String.Empty
            Dim XmlKey As String = String.Empty

            ' Without a limit list, False is returned and ItemLimitHash is left unchanged, Nothing
            ' on a new instance, so every value passes checkItemLimit.
            If ixml.getLimitList(limitAry) = False Then
                Return False
            Else

                ItemLimitHash = New Hashtable
                Dim oCodeListXml As clsCodeListXml
                For lcount As Integer = 0 To limitAry.Length - 1
                    ' A fresh list per key is needed because the list object itself is stored in
                    ' the hash; clearing a shared list would empty earlier entries.
                    LimitValueAry = New ArrayList       'ArrayListをクリアする
                    LimitKey = ixml.getLimitKey(limitAry(lcount))
                    LimitType = ixml.getLimitType(limitAry(lcount))
                    ' Each limit key may appear only once in the definition.
                    If ItemLimitHash.Contains(LimitKey) Then
                        Throw New IT2InOutException("ItemLimitのキーが重複して設定されています")
                    Else
                        ' Type 0 allows one fixed value, type 1 the values of one column from a
                        ' group DataSet, and type 2 a code list from an XML file in strXmlDir. Any
                        ' other type stores an empty list, so every value for that key fails.
                        Select Case LimitType
                            Case 0
                                LimitValueAry.Add(ixml.getLimitFixedValue(limitAry(lcount)))
                            Case 1
                                LimitGroupName = ixml.getLimitDBGroup(limitAry(lcount))
                                LimitColumn = ixml.getLimitDBColumn(limitAry(lcount))
                                If ItemLimitDBDsHash.Contains(LimitGroupName) Then
                                    limitDs = DirectCast(ItemLimitDBDsHash(LimitGroupName), DataSet)
                                    ' Select with an empty filter returns all rows of the group's
                                    ' first table.
                                    limitDr = limitDs.Tables(0).Select("")
                                    For tblc As Integer = 0 To limitDr.Length - 1
                                        ' Values are added as text, as checkItemLimit looks up a
                                        ' String with ArrayList.Contains, which relies on Equals.
                                        LimitValueAry.Add(limitDr(tblc)(LimitColumn).ToString)
                                    Next
                                Else
                                    ' A limit that names a group not loaded by setGroupDBDataset
                                    ' is a definition error.
                                    Throw New IT2InOutException("ItemLimitに使用していないDBグループ名が使用されています")
                                End If

                            Case 2
                                XmlFile = ixml.getLimitXmlFile(limitAry(lcount))
                                XmlKey = ixml.getLimitXmlKey(limitAry(lcount))
                                oCodeListXml = New clsCodeListXml(System.IO.Path.Combine(strXmlDir, XmlFile))
                                If oCodeListXml.initCodeList = False Then
                                    Throw New IT2InOutException(oCodeListXml.ERR_MSG)
                                End If
                                LimitValueAry.AddRange(CType(oCodeListXml.getCodeList(XmlKey, False), Object()))
                                oCodeListXml = Nothing

                        End Select
                        ItemLimitHash.Add(LimitKey, LimitValueAry)

                    End If
                Next
                ' Group DataSets are no longer needed once their values are copied into
                ' ItemLimitHash.
                ItemLimitDBDsHash = Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function


    ''' <summary>
    ''' ITEM入力制限チェック
    ''' </summary>
    ''' <param name="strLimitKey"></param>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkItemLimit(ByVal strLimitKey As String, ByVal strValue As String) As Boolean
        Try
            ' With no limit table loaded, every value is accepted.
            If IsNothing(ItemLimitHash) = False Then
                ' A key missing from the loaded limits is a definition error and raises an
                ' exception, not a failed check.
                If ItemLimitHash.Contains(strLimitKey) = False Then
                    Throw New IT2InOutException("設定されていない入力制限キーが指定されました")
                End If
                Dim limitAryLst As New ArrayList
                limitAryLst = DirectCast(ItemLimitHash(strLimitKey), ArrayList)
                If (info.CHAIN_MODE = 16001) AndAlso (strDataID = "SHO") Then
                    ' For chain mode 16001 with data ID SHO, only the first six characters are
                    ' compared with the allowed list. A value shorter than six characters is
                    ' rejected.
                    If Len(strValue) < 6 Then Return False
                    ' For example, "ABC1234567" is compared as "ABC123".
                    Return limitAryLst.Contains(strValue.Substring(0, 6)) 'チェーンコード+IDなら6桁にて入力制限チェック
                Else
                    ' Matching uses String.Equals, so it is exact and case-sensitive; "01" does
                    ' not match "1".
                    Return limitAryLst.Contains(strValue)
                    '1レコードでもいいので、制限リストの中に存在したらフラグはTRUE
                End If

            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function checkMemCsvInputData() As Boolean
        Try
            Dim inputValueAry() As String
            log.DEBUG("----------  入力データチェック処理開始  ------------------")
            ' The failed-row list is rebuilt on every run, so it holds zero-based indices from
            ' this run only.
            MemCsvErrNoList = New ArrayList

            ' With nothing loaded, one message is added and the check fails; ErrAryLst must
            ' already exist from initData.
            If IsNothing(MemCsv) = True Then
                ErrAryLst.Add("入力されたファイルが正しくありません")
                Return False
            End If

            For lcount As Integer = 0 To MemCsv.Count - 1
                inputValueAry = DirectCast(MemCsv(lcount), String())
                ' Arrays are reference types, so any NO_VALUE marker MustItemCheck writes lands in
                ' the row stored in MemCsv.
                If MustItemCheck(ixml, MustCheckAryLst, inputValueAry, lcount + 1, ErrAryLst, intInputType) = False Then
                    MemCsvErrNoList.Add(lcount)
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェックでエラー")
                Else
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェック終了")

                    If LimitItemCheck(ixml, LimitCheckAryLst, ItemLimitHash, inputValueAry, lcount + 1, ErrAryLst, intInputType) = False Then
                        MemCsvErrNoList.Add(lcount)
                        log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェックでエラー")
                    Else
                        log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェック終了")

                        If AttributeCheck(ixml, ItemInfoDrAry, inputValueAry, lcount + 1, ErrAryLst, intInputType) = False Then
                            MemCsvErrNoList.Add(lcount)
                            log.DEBUG("[IN_CSV_2_DB]--- 属性チェックでエラー")
                        Else
                            log.DEBUG("[IN_CSV_2_DB]--- 属性チェック終了")
                        End If
                    End If
                End If
            Next

            ' Any failed row makes the whole check fail and calls SetCount with "9", as a load
            ' failure does.
            If MemCsvErrNoList.Count > 0 Then
                SetCount(CStr(9))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New Exception("checkMemCsvInputData:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function


    ''' <summary>
    ''' 1行分の必須チェック
    ''' </summary>
    ''' <param name="paraCSVAry"></param>
    ''' <param name="paraDataCount"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InputDataCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean
        ' Same rule as MustItemCheck, but it reads the class fields, writes a shorter message and
        ' expects MustCheckAryLst to be set.
        Dim blnRtn As Boolean = True
        Try
            For lcount As Integer = 0 To MustCheckAryLst.Count - 1
                ' Column numbers are one-based; required column 3 is read from index 2.
                If paraCSVAry(CInt(MustCheckAryLst(lcount)) - 1) = String.Empty Then
                    paraCSVAry(CInt(MustCheckAryLst(lcount)) - 1) = c_NO_VALUE
                    blnRtn = False
                    Dim ixmlDr As DataRow = Nothing
                    ixml.getColumnDataRow(ixmlDr, CInt(MustCheckAryLst(lcount)))
                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ixmlDr) & "は必須項目です")
                End If
            Next
            Return blnRtn

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region " MustItemCheck() "
    '------------------------------------------------------------------------------
    '   機能    :  必須項目でCsv入力データ項目のチェック
    '   備考    :   
    '
    '   機能説明:   
    '               
    '------------------------------------------------------------------------------
    Public Function MustItemCheck(ByVal inXml As clsInputXml, ByVal MustAryLst As ArrayList, ByRef paraCSVAry() As String, ByVal paraDataCount As Integer, ByRef ErrList As ArrayList _
                                  , ByVal inputType As Integer) As Boolean
        Dim blnRtn As Boolean = True
        Dim ErrMsg As String = String.Empty
        Try

            ' Nothing means no required items are defined, so every row passes.
            If IsNothing(MustAryLst) Then Return True
            For lcount As Integer = 0 To MustAryLst.Count - 1
                ' Each required number n reads index n - 1, so the row must have at least as many
                ' cells as the highest required number; a shorter row raises an exception, which
                ' is rethrown below.
                If paraCSVAry(CInt(MustAryLst(lcount)) - 1) = String.Empty Then
                    ' The loop does not stop at the first gap: each empty required cell is marked
                    ' and reported, and the result stays False.
                    paraCSVAry(CInt(MustAryLst(lcount)) - 1) = c_NO_VALUE
                    blnRtn = False
                    Dim ixmlDr As DataRow = Nothing
                    inXml.getColumnDataRow(ixmlDr, CInt(MustAryLst(lcount)))
                    ErrMsg = "必須項目エラー" & vbCrLf
                    ' Type 2, fixed layout, gives no line number; type 0 says received data and
                    ' type 1 says input file, both with the line number.
                    Select Case inputType
                        Case 2
                            ErrMsg = ErrMsg & Space(5) & "入力データファイル "

                        Case Else
                            If inputType = 0 Then
                                ErrMsg = ErrMsg & Space(5) & "受信データ "
                            Else
                                ErrMsg = ErrMsg & Space(5) & "入力データファイル "
                            End If
                            ErrMsg = ErrMsg & paraDataCount.ToString & "行目"
                    End Select
                    ErrMsg = ErrMsg & vbCrLf
                    ErrMsg = ErrMsg & Space(5) & "入力項目[" & inXml.getItemName(ixmlDr) & "]は必須項目です" & vbCrLf
                    ' The request to enter the item is added only for file input, not for received
                    ' data (type 0).
                    If inputType <> 0 Then
                        ErrMsg = ErrMsg & Space(5) & "入力項目[" & inXml.getItemName(ixmlDr) & "]を入力してください"
                    End If
                    ErrList.Add(ErrMsg)
                End If
            Next
            Return blnRtn
        Catch ex As Exception
            ' Rethrown with the function name and the original message; the original stack trace
            ' is not kept.
            Throw New Exception("必須項目チェック処理にてエラー：共通関数[MustItemCheck]" & vbCrLf & ex.Message)
        End Try
    End Function
#End Region

End Class

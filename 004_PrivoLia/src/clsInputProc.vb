' Loads one input file (CSV, flat, or fixed-length converted to CSV) into memory, validates each
' row against an XML input definition, maps rows into parent and optional child DataSets and
' writes them to the database with duplicate and update handling. A caller runs InputFile2MemCsv
' (or setDataID, initInputDefineInfo, initData and setMemCSV), then checkMemCsvInputData,
' setMemCsv2DataSet, InsertDB, and finally InsertDBcommit or InsertDBRollBack. The steps share
' state through fields: ixml holds the definition, MemCsv the parsed rows, ParentDs and ChildDs
' the rows to store, and ErrAryLst the user-facing messages. The counters and Level record the
' outcome, and SetCount keeps them consistent.
Imports System.IO
Imports IT2logger
Imports ZenmeRa
Imports IT2logger.clsLogger
Imports ZenmeRa.clsDBEngineCtl
Imports PrivoLia.clsInputXml
Imports ZenmeRa.clsBaseEngine

'''----------------------------------------------------------------------------------------
''' <summary>
''' 入力処理の制御
''' </summary>
''' <remarks></remarks>
''' <history>
''' 
''' </history>
'''----------------------------------------------------------------------------------------
Public Class clsInputProc
#Region "[クラス内定数,変数定義]"

#Region "[private]"
    'ログオブジェクト
    Private log As clsLogger
    'DBエンジンコントロールオブジェクト
    Private DBEctl As clsDBEngineCtl
    'XML系クラス
    Private ixml As clsInputXml
    'DBエンジン格納用の親オブジェクト
    Private ParentDBE As clsBaseEngine
    'DBエンジン格納用の子オブジェクト
    Private ChildDBE As clsBaseEngine
    'エラーリスト表示クラス
    Private ErrListDisp As frmErrDisp

    '親DBエンジン名
    Private strParentDBEName As String
    '子DBエンジン名
    Private strChildDBEName As String

    '必須項目csv位置一覧
    Private MustCheckAryLst As ArrayList
    '入力制限項目csv位置一覧
    Private LimitCheckAryLst As ArrayList
    'リレーション用の情報を格納
    Private RelationAryLst As ArrayList
    'リレーション用のHTを格納
    Private RelationChildHash As Hashtable
    'データ格納判別用キー項目
    Private DataParentKey As String
    'データ格納可能フラグ
    Private ParentInsertFlg As Boolean = True
    '全項目定義情報
    Private ItemInfoDrAry() As DataRow
    'リレーションしているか？
    Private RelationUsedFlg As Boolean = False
    'ItemLimit用のDBデータセットを格納したHT（KEY：任意の文字列　値：DataSet）
    Private ItemLimitDBDsHash As Hashtable
    'ItemLimitに定義する情報を格納するHT（KEY：任意の文字列　値：ArrayList 値は配列でもっている）
    Private ItemLimitHash As Hashtable

    'チェーンコード
    Private strChainCode As String
    'ユーザーコード
    Private strUserCode As String

    '値なし定数（必須）
    Private Const c_NO_VALUE As String = "NO_VALUE"
    'エラーリスト登録用のダミーエラーテキスト
    Private Const c_DUMMY_ERR As String = "DUMMY_ERR"

    'リレーション用のシーケンス番号(親）
    Private strParentSEQ As String
    'リレーション用のシーケンス番号(子）
    Private strChildSEQ As String
    '格納時の日付項目一覧（親）
    Private ParentDateColAry As ArrayList
    '格納時の日付項目一覧（子）
    Private ChildDateColAry As ArrayList
    '格納データシーケンス番号
    Private lngSeqNo As Decimal
    'エラーのシーケンス番号を格納するリスト
    Private ErrSeqNoLst As ArrayList
    'DB項目コピー情報
    Private DBColumnCopyDrAry() As DataRow
    'DB項目コピー情報（子用）
    Private DBColumnCopyChildDrAry() As DataRow
    '入力ファイルパス
    Private strInputFile As String
    '入力ファイルタイプ
    Private intInputType As Integer
    'DATA_ID
    Private strDataID As String
    'Xmlフォルダ
    Private strXmlDir As String
    '読み込み対象ＸML（ディフォルト）
    Private XmlDefaultFile As String
    '読み込み対象ＸML（ユーザー）
    Private XmlUserFile As String
    '読み込み対象ＸML（固定）
    Private XmlUserFixedFile As String
    'CSVを格納するリストオブジェクト
    Private MemCsv As ArrayList
    'チェックでエラーになったCSVのシーケンスを格納するリスト
    Private MemCsvErrNoList As ArrayList

    '入力データ件数
    Private inputDataCount As Long
    'プロセス開始・終了履歴オブジェクト
    Private HistoryObj As IT2History.clsRegistHistory
    '格納対象テーブル情報
    Private parentDBInfo() As DataRow
    '格納対象テーブル情報
    Private ChildDBInfo() As DataRow
    'SQL定数
    Const TEXT_SIZE As String = "CHARACTER_MAXIMUM_LENGTH"
    'インデックス最大値（初期値）
    Private NEW_INDEX As Decimal = 1000000000000000D
    ''' <summary>
    ''' setMemCsv2DataSet sets this to the parent table's highest sequence plus one. InsertDB
    ''' rereads the maximum and aborts with 9 if it has reached this value. NEW_INDEX above is the
    ''' 16-digit floor that getMaxIndex returns when the table holds no sequence of at least 16
    ''' digits.
    ''' </summary>
    Private NEW_INDEX_DB As Decimal = 0

#End Region

#Region "[public]"
    'エラーのシーケンス番号時にTrue
    Public IndexErrFlag As Boolean = False
    'ロールバックをしないフラグ
    Public NoRollBackFlag As Boolean = False
    'エラーを格納するリスト
    Public ErrAryLst As ArrayList
    '手頃なデータセットを取得（親）
    Public ParentDs As DataSet
    '手頃なエラーデータセットを取得（親）
    Public ParentErrDs As DataSet
    '手頃なデータセットを取得（子)
    Public ChildDs As DataSet
    '手頃なエラーデータセットを取得（子）
    Public ChildErrDs As DataSet
    '格納成功件数（デフォルトテーブル）
    Public InsertParentCount As Int32
    '格納成功件数（子テーブル）
    Public InsertChildCount As Int32
    '更新成功件数（デフォルトテーブル）
    Public UpdateParentCount As Int32
    '更新成功件数（子テーブル）
    Public UpdateChildCount As Int32
    'CSV件数
    Public InsertCSVCount As Int32
    'エラー件数（デフォルトテーブル）
    Public ErrParentCount As Int32
    'エラー件数（子テーブル）
    Public ErrChildCount As Int32
    'レベル（完了？エラー？強制終了？成功？…）
    'テーブルの親子のどれかがエラーが検出されると勝手に代入される
    ' 9 ・・・エラー
    'なし・・・ 0
    '子の一部エラー ・・・1
    '子の全部エラー ・・・3
    '親の全部エラーのときのエラーレベル ・・・ 4
    Public Level As Integer
    '処理開始時刻
    Public dateInsert As DateTime

#End Region

#End Region

#Region "[プロパティ]"

    Public ReadOnly Property TABLE_RELATION_USED() As Boolean
        Get
            ' True once initInputDefineInfo finds a child table in the definition; every
            ' parent/child branch in this class keys off this flag.
            TABLE_RELATION_USED = RelationUsedFlg
        End Get
    End Property

    Public ReadOnly Property TABLE_PROC_TYPE() As Integer
        Get
            ' Reads through ixml, so this property and TABLE_COMMIT_TYPE only work after
            ' initInputDefineInfo has created it. The value also selects the duplicate branch in
            ' InsertDB: 0 treats an existing row as a duplicate, 1 requires an existing row, and 2
            ' updates a row that is found and inserts one that is not.
            Return ixml.getProcType
        End Get
    End Property
    Public ReadOnly Property TABLE_COMMIT_TYPE() As Integer
        Get
            ' SetCount uses this value: with 0 a partial success (Commit) is escalated to Error,
            ' and any other value keeps it as Commit.
            Return ixml.getCommitType
        End Get
    End Property
#End Region

#Region "[クラス処理]"
#Region "[Public]"

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraDBE">DBエンジンコントロールを渡す</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, paraChainCode As String, paraUserCode As String, paraXmlDir As String)
        ' Used by the online path, where the input file is given later to InputFile2MemCsv. The
        ' engine control is kept, and every engine this class starts is obtained from it.
        DBEctl = paraDBE
        log = New clsLogger
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        ' strXmlDir is the base folder for every definition, code-list and user XML path combined
        ' in this class.
        strXmlDir = paraXmlDir
        'オンラインの場合はデータの登録システム日付開始時刻を使用するが、
        'バッチの場合は先にインスタンス化されるので開始時刻は処理時刻より後になってしまう。
        'バッチはファイル指定のコンストラクタが対象なので、こちらは適当な時間が入る
        dateInsert = Now
    End Sub

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' コンストラクタ（バッチ用）
    ''' </summary>
    ''' <param name="paraDBE">DBエンジンコントロールを渡す</param>
    ''' <param name="paraInputFile">入力ファイルパス</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, paraChainCode As String, paraUserCode As String, paraXmlDir As String, paraInputFile As String)
        ' Batch constructor: the same setup as the online one, but it also records the input path,
        ' which initData needs because SetInsertCSVCount reads strInputFile.
        DBEctl = paraDBE
        log = New clsLogger
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        'バッチの場合は先にインスタンス化されるので、日付開始時刻をセットする
        dateInsert = Now
        ' The dateInsert taken just above is the single timestamp written to every registration
        ' and update date column during the run, so all rows of one file share it.
        strInputFile = paraInputFile
    End Sub
    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力定義情報を取得する
    ''' </summary>
    ''' <history>
    ''' </history>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------------------------
    Public Sub initInputDefineInfo(ProcType As Integer, FileType As Integer)
        ' strDataID must already be set (by InputFile2MemCsv or setDataID) because it selects the
        ' define row below. ProcType 0 uses the default XML as it is, while ProcType above 0 first
        ' makes sure the per-user copies exist. FileType picks the definition used: 1 the user
        ' XML, 2 the fixed-length user XML, anything else the default.
        Try
            log.DEBUG("[IN_INIT]+----------- START ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")
            'XMLファイルIOクラスの生成
            Dim oInfoXml As New clsInOutXml
            oInfoXml.initReadXml(strXmlDir)
            Dim InfoDr As DataRow
            ' The last argument 1 is passed as given; InfoDr receives the define row from which
            ' the three XML file names are read.
            oInfoXml.getInOutDefineDr(InfoDr, strDataID, ProcType, 1)
            XmlDefaultFile = oInfoXml.getDataDefFile(InfoDr)
            XmlUserFile = oInfoXml.getDataUsrFile(InfoDr)
            XmlUserFixedFile = oInfoXml.getDataUsrFixFile(InfoDr)

            ' The default file name is always combined with the XML folder. A user or fixed file
            ' name is only combined when present, so an empty name stays empty and the copy steps
            ' below skip it.
            XmlDefaultFile = System.IO.Path.Combine(strXmlDir, XmlDefaultFile)
            If XmlUserFile <> String.Empty Then XmlUserFile = System.IO.Path.Combine(strXmlDir, XmlUserFile)
            If XmlUserFixedFile <> String.Empty Then XmlUserFixedFile = System.IO.Path.Combine(strXmlDir, XmlUserFixedFile)
            '必要に応じてデフォルトXMLをコピーする
            If ProcType > 0 Then
                If XmlUserFile <> String.Empty Then
                    '存在していない場合はデフォルトXML
                    If Not File.Exists(XmlUserFile) Then
                        ' The copy happens only when the file does not exist, so an existing user
                        ' file is never overwritten and keeps its own settings.
                        File.Copy(XmlDefaultFile, XmlUserFile)
                    End If
                End If
                If XmlUserFixedFile <> String.Empty Then
                    '存在していない場合はデフォルトXML
                    If Not File.Exists(XmlUserFixedFile) Then
                        File.Copy(XmlDefaultFile, XmlUserFixedFile)
                    End If
                End If
            End If
            ' The file read here decides every later lookup through ixml, including the CSV column
            ' count, the mandatory and limit lists and the item mappings.
            Select Case FileType
                Case 1
                    ixml = New clsInputXml(XmlUserFile)
                Case 2
                    ixml = New clsInputXml(XmlUserFixedFile)
                Case Else
                    ixml = New clsInputXml(XmlDefaultFile)
            End Select

            ' A False from initInputXml means there is no usable definition, which ends
            ' initialization; the message shows the default file path.
            If Not ixml.initInputXml Then
                Throw New Exception("入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If

            ' An empty child table name is the only thing that switches off parent/child
            ' processing. When a name is set, the child engine, relation columns and child
            ' sequence column are all read below.
            If ixml.getChildTable = String.Empty Then
                RelationUsedFlg = False
                log.DEBUG("[IN_INIT]--- Relation Table なし")
            Else
                RelationUsedFlg = True
                log.DEBUG("[IN_INIT]--- Relation Table あり")
            End If

            strParentDBEName = ixml.getParentDBEngine
            If strParentDBEName = String.Empty Then
                Throw New Exception("入力定義情報が正しくないため、処理が行えません[ParentDBEngine]")
            End If
            log.DEBUG("[IN_INIT]--- 親エンジンを起動します =" & strParentDBEName)

            ' engineStart(True) is called only when the engine is not yet running, so an engine
            ' that is already running is reused as it is and not restarted.
            ParentDBE = DBEctl.getEngine(strParentDBEName)
            If ParentDBE.engineStatus = False Then
                If Not ParentDBE.engineStart(True) Then
                    Throw New Exception(ParentDBE.ERR_MSG)
                End If
                log.DEBUG("[IN_INIT]--- " & strParentDBEName & "エンジンを起動しました")
            Else
                log.DEBUG("[IN_INIT]--- " & strParentDBEName & "エンジンは既に起動しています")
            End If

            If RelationUsedFlg = True Then
                strChildDBEName = ixml.getChildDBEngine
                log.DEBUG("[IN_INIT]--- 子エンジンを起動します =" & strChildDBEName)

                strChildSEQ = ixml.getChildSEQcol

                ChildDBE = DBEctl.getEngine(strChildDBEName)
                ' When the child uses the same engine name as the parent, the start above already
                ' covers it, so only a differently named child engine is started here.
                If strChildDBEName = strParentDBEName Then
                    log.DEBUG("[IN_INIT]--- 親エンジンと子エンジンが同じのため、起動はおこないません")
                Else
                    If ChildDBE.engineStatus = False Then
                        If Not ChildDBE.engineStart(True) Then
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

            log.DEBUG("[IN_INIT]--- 必須項目情報取得")
            ' Returns the 1-based CSV positions of mandatory items. Nothing means there are no
            ' mandatory items, and InputDataCheck then passes every row.
            MustCheckAryLst = ixml.getMustCsvNo
            If IsNothing(MustCheckAryLst) Then
                log.DEBUG("[IN_INIT]--- ┗必須項目は定義されていません")
            End If

            log.DEBUG("[IN_INIT]--- 入力制限項目情報取得")
            ' Returns the 1-based CSV positions whose values must appear in an ItemLimit list;
            ' Nothing makes InputLimitCheck pass every row.
            LimitCheckAryLst = ixml.getLimitCsvNo
            If IsNothing(LimitCheckAryLst) Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")
            End If

            log.DEBUG("[IN_INIT]--- 入力制限情報取得")
            ' Builds ItemLimitHash from DB groups, fixed values and code-list XML. A False result
            ' leaves the hash as it was (Nothing on first use), and checkItemLimit then accepts
            ' every value.
            If setItemLimitData() = False Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")
            End If

            If RelationUsedFlg = True Then
                log.DEBUG("[IN_INIT]--- リレーション情報を取得")
                ' RelationAryLst gets the parent columns that identify a parent, and
                ' RelationChildHash maps each of them to its child column. Both are used to group
                ' CSV rows and to copy the key into the child rows.
                If ixml.getRelation(RelationAryLst, RelationChildHash) = False Then
                    log.DEBUG("[IN_INIT]--- リレーション情報なし")
                End If

                ' strChildSEQ is read again here as well as above. The parent and child sequence
                ' columns carry the shared number that links each child row to its parent.
                strParentSEQ = ixml.getParentSEQCol()
                strChildSEQ = ixml.getChildSEQcol()
            Else
                ' Without a relation no sequence number is issued, so lngSeqNo stays 0 for the
                ' whole run.
                lngSeqNo = 0
            End If

            '項目定義情報(99はダミー）
            If Not ixml.getColumnDataRowArray(ItemInfoDrAry, 99) Then
                ' ItemInfoDrAry is required because every mapping and attribute check walks it, so
                ' initialization stops here if it cannot be read.
                Throw New Exception("ITEMの設定情報の取得に失敗しました")
            End If

            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（親）")
            ' The lists are created before the lookup so that setMemCsv2DataSet can loop over them
            ' even when no date columns are defined.
            ParentDateColAry = New ArrayList
            If ixml.getParentTableAddDate(ParentDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗格納日付項目は定義されていません（親）")
            End If
            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（子）")
            ChildDateColAry = New ArrayList
            If ixml.getChildTableAddDate(ChildDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗格納日付項目は定義されていません（子）")
            End If

            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（親）")
            ' 0 selects the parent copy list and 1 the child list. Each entry names a source and a
            ' target column, and setMemCsv2DataSet copies source to target after mapping; it skips
            ' an array left as Nothing.
            If Not ixml.getDBColumnCopyList(DBColumnCopyDrAry, 0) Then
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（親）")
            End If

            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（子）")
            If Not ixml.getDBColumnCopyList(DBColumnCopyChildDrAry, 1) Then
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（子）")
            End If


            log.DEBUG("[IN_INIT]+----------- E N D ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")
            'システムで事前に分かるエラーはシステムエラーとしてあげる
        Catch ex As IT2InOutSystemException
            log.DEBUG("[Exception!!][IN_INIT]" & ex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex.StackTrace)
            ' IT2InOutSystemException carries the underlying cause in InnerException, whose
            ' message and stack are appended here. Every other exception is wrapped as unexpected,
            ' so callers always receive a plain Exception from this method.
            Throw New Exception("システムエラー" & vbCrLf & ex.Message & vbCrLf & vbCrLf & ex.InnerException.Message & vbCrLf & ex.InnerException.StackTrace)
        Catch ex As Exception
            log.DEBUG("[Exception!!][IN_INIT]" & ex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex.StackTrace)
            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' データ取り込み用のObjectをインスタンスする
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Sub initData()
        ' Needs initInputDefineInfo to have run first (for ixml, ParentDBE and the relation flag)
        ' and strInputFile to be set. Creates empty DataSets shaped like the target tables, resets
        ' the error lists and insert counters for a new run, and counts the input lines.
        Try
            log.DEBUG("[IN_INIT_DB]+----------- START ＼(o￣∇￣o)/  -----------+")

            ParentDs = New DataSet()
            ' getNullDataset is given the table and its key, so ParentDs has the target schema but
            ' no rows; rows added later must satisfy that schema.
            If Not ParentDBE.getNullDataset(ParentDs, ixml.getParentTable, ixml.getParentKey) Then
                Throw New Exception("DBエンジンエラー:" & ParentDBE.ERR_MSG)
            End If
            'エラーは作成しておいて呼びだされるときまでほっとく
            ParentErrDs = New DataSet()
            ' Clone copies the schema without rows, giving an error table with identical columns
            ' into which setErrDataSet moves rejected rows. It replaces the empty DataSet created
            ' on the line above.
            ParentErrDs = ParentDs.Clone

            Dim pDb As TelteVik.clsdbctl
            pDb = ParentDBE.getDBctl
            ' parentDBInfo receives the table information read from the database; ChildDBInfo is
            ' filled the same way for the child table.
            pDb.GetMDBTableInfo(ixml.getParentTable, parentDBInfo)

            If RelationUsedFlg = True Then
                ChildDs = New DataSet()
                If Not ChildDBE.getNullDataset(ChildDs, ixml.getChildTable, ixml.getChildKey) Then
                    Throw New Exception("DBエンジンエラー:" & ChildDBE.ERR_MSG)
                End If
                'エラーは作成しておいて呼びだされるときまでほっとく
                ChildErrDs = New DataSet()
                ChildErrDs = ChildDs.Clone

                Dim cDb As TelteVik.clsdbctl
                cDb = ChildDBE.getDBctl
                cDb.GetMDBTableInfo(ixml.getChildTable, ChildDBInfo)
            End If

            ErrSeqNoLst = New ArrayList
            ErrAryLst = New ArrayList
            InsertParentCount = 0
            InsertChildCount = 0
            ' InsertCSVCount must be zero before SetInsertCSVCount runs, because that method only
            ' adds to it.
            InsertCSVCount = 0

            '入力数の取得
            SetInsertCSVCount()

            log.DEBUG("[IN_INIT_DB]+----------- E N D ＼(o￣∇￣o)/  -----------+")
        Catch ex As Exception
            log.DEBUG("[Exception!!][initInputProc]" & ex.Message)
            log.DEBUG("[Exception!!][initInputProc]" & ex.StackTrace)
            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力テキストの数を調べる
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Function SetInsertCSVCount() As Int32

        Dim sr As StreamReader

        Try
            ' Reads the file as Shift_JIS and adds one to InsertCSVCount for each line that is not
            ' blank after trimming. SetCount uses this total as the error count when a run fails.
            ' Example: three data lines and one blank line give 3.
            sr = New StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' Do...Loop While reads a line before testing Peek, so the last line is counted even
            ' without a trailing newline.
            Do
                Dim sReadLine As String = ""
                sReadLine = sr.ReadLine()
                If Trim(sReadLine) = String.Empty Then
                Else
                    InsertCSVCount += 1
                End If
            Loop While sr.Peek() >= 0
        Catch ex As Exception
            Throw ex
        Finally
            sr.Close()
        End Try

    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力ファイル（CSV,固定長，フラット）をメモリ化する
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Sub InputFile2MemCsv(ByVal paraFilePath As String, paraDataID As String, paraInputType As Integer)
        ' Entry point for a file. It records the path, data ID and type, checks the file, then
        ' runs initInputDefineInfo, initData and the reader that matches the type. Type 0 is
        ' online CSV read with the default XML (ProcType 0). Type 1 is a flat CSV read with the
        ' user XML. Type 2 is a fixed-length file converted to CSV and read with the fixed-length
        ' user XML.
        Try
            log.DEBUG("----------  ファイル入力メモリ化処理開始  ------------------")
            strInputFile = paraFilePath
            intInputType = paraInputType
            ' strDataID must be set before initInputDefineInfo below, which uses it to find the
            ' define row.
            strDataID = paraDataID

            'ファイルが存在するか
            If Not File.Exists(strInputFile) Then
                Throw New IT2InOutException("指定されたファイルは存在しません" & vbCrLf & strInputFile)
            End If
            'ファイルが0バイトじゃないか
            Dim f As New FileInfo(strInputFile)
            ' A zero-byte file is rejected here rather than in the readers, whose Do loop would
            ' otherwise read one empty line before testing Peek.
            If f.Length = 0 Then
                Throw New IT2InOutException("指定されたファイルは０バイトファイルです" & vbCrLf & strInputFile)
            End If

            Select Case intInputType
                Case 0
                    initInputDefineInfo(0, 0)
                    initData()
                    '情報をもとに、XML定義をもとにMemCSV型に
                    OnlineFlatCsv2MemCSV()

                Case 1
                    initInputDefineInfo(1, 1)
                    initData()
                    InputFlat2MemCsv(0)

                Case 2
                    initInputDefineInfo(1, 2)
                    initData()
                    Fixed2MemCsv()

                Case Else
                    Throw New Exception("システムエラー：入力データタイプの指定がおかしいので処理ができません")
            End Select
            log.DEBUG("----------  ファイル入力メモリ化処理終了  ------------------")
        Catch ex As Exception
            'このエラーは複数はないだろう
            SetCount(PrivoLia.clsInputConstants.Level.Error)
            ' Any failure, including the file-existence and empty-file checks above, sets Level to
            ' Error through SetCount before the exception is passed on.
            log.DEBUG("[Exception!!][InputFile2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][InputFile2MemCsv]" & ex.StackTrace)
            Throw ex
        End Try
    End Sub
    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 固定長ファイルをMemCsvに変換する
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Sub Fixed2MemCsv()
        Dim strFileName As String
        Try
            'CSVに変換
            Dim clscsv As New clsFixConv(strInputFile, XmlUserFixedFile, strChainCode, strXmlDir)
            ' clsFixConv writes a CSV copy of the fixed-length file using the fixed user XML. Its
            ' output path then replaces strInputFile so that InputFlat2MemCsv reads the converted
            ' file.
            If clscsv.Fix2Csv = False Then
                Throw New IT2InOutException(clscsv.ERR_MSG)
            End If
            strFileName = clscsv.strOutputFile
            strInputFile = clscsv.strOutputFile
            clscsv = Nothing

            ' The argument 1 makes InputFlat2MemCsv reload the definition from XmlUserFixedFile
            ' rather than XmlUserFile.
            InputFlat2MemCsv(1)
        Catch ex As IT2InOutException
            Throw ex
        Catch ex As Exception
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.StackTrace)
            Throw New Exception("OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                ' The converted CSV is temporary and is deleted whether reading succeeds or fails,
                ' and a failed delete is ignored. strInputFile still holds its path afterwards.
                File.Delete(strFileName)
            Catch ex As Exception

            End Try
        End Try
    End Sub

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' オンライン入力されたフラットをcsvに変換してメモリに載せる
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Sub OnlineFlatCsv2MemCSV()
        ' Parses every non-blank Shift_JIS line into a string array with CSV2StrAry and appends it
        ' to MemCsv. The first malformed line stops the read with an exception that names its
        ' data-line number.
        Dim sr As StreamReader
        Try
            Dim sReadLine As String    '1行の文字列
            Dim oCsv As New clsCommonFunc
            MemCsv = New ArrayList 'データ格納用


            sr = New StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Do
                sReadLine = ""
                ' A new array is declared for every line, so each MemCsv entry refers to a
                ' separate String() and earlier rows are not overwritten.
                Dim strAryCSV(0) As String
                sReadLine = sr.ReadLine()

                If Trim(sReadLine) = String.Empty Then
                    '空ならすっとばし
                Else
                    'データカウントのインクリメント（実データ行のとき）
                    inputDataCount += 1

                    'CSVを分割してwork1に格納
                    If Not oCsv.CSV2StrAry(sReadLine, strAryCSV, strChainCode, strXmlDir) Then
                        Throw New Exception(inputDataCount.ToString & "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If

                    'CSVのデータ項目数チェック
                    If strAryCSV.Length < ixml.getCsvInfoLength Then
                        ' The field count must equal getCsvInfoLength exactly. Example: with 5
                        ' defined columns, a line that splits into 4 fails here, and one that
                        ' splits into 6 fails in the next check.
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が足りません。" _
                                                        & "データ項目数=" & ixml.getCsvInfoLength.ToString & "個" _
                                                        & "　入力ファイルデータ項目数=" & strAryCSV.Length.ToString & "個")
                    End If

                    If strAryCSV.Length > ixml.getCsvInfoLength Then
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が多すぎます。" _
                                                        & "データ項目数=" & ixml.getCsvInfoLength.ToString & "個" _
                                                        & "　入力ファイルデータ項目数=" & strAryCSV.Length.ToString & "個")
                    End If
                    '入力データの取り込み
                    MemCsv.Add(strAryCSV)
                End If
            Loop While sr.Peek() >= 0
            sr.Close()
        Catch ex As IT2InOutSystemException
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)
            ' Only IT2InOutException passes through unchanged. The system variant is rewrapped
            ' with its inner cause, and anything else is reported as unexpected.
            Throw New Exception("システムエラー" & vbCrLf & ex.Message & vbCrLf & vbCrLf & ex.InnerException.Message & vbCrLf & ex.InnerException.StackTrace)
        Catch ex As IT2InOutException
            Throw ex
        Catch ex As Exception
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)
            Throw New Exception("想定外エラー：OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                ' Closing again in Finally covers the exception paths; errors from a second Close,
                ' or from a reader that was never opened, are swallowed.
                sr.Close()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力されたフラットをcsvに変換してメモリに載せる
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Sub InputFlat2MemCsv(Optional ByVal DataInFileType As Integer = 0)
        ' Uses the same line parsing as OnlineFlatCsv2MemCSV. It first reloads ixml from the user
        ' XML (or from the fixed user XML when DataInFileType is 1), so the column count and later
        ' mappings come from that file.
        Dim sr As StreamReader
        Try
            Dim sReadLine As String    '1行の文字列
            Dim oCsv As New clsCommonFunc

            'ユーザ定義XMLが存在していない場合はデフォルトXMLをコピーする
            If Not File.Exists(XmlUserFile) Then
                ' The user definition is created from the default when it does not exist, as
                ' initInputDefineInfo does for ProcType above 0.
                File.Copy(XmlDefaultFile, XmlUserFile)
            End If

            'この場で定義情報を登録（XMLのコピー定義が反映されていない場合のため）
            '再登録
            Dim ixmlUsr As New clsInputXml(XmlUserFile)
            If DataInFileType = 1 Then
                ixmlUsr = Nothing
                ixmlUsr = New clsInputXml(XmlUserFixedFile)
            End If

            If ixmlUsr.initInputXml Then
                ' Only ixml is replaced; lists built in initInputDefineInfo, such as
                ' MustCheckAryLst, LimitCheckAryLst and ItemInfoDrAry, keep what was read then.
                ixml = ixmlUsr
            Else
                Throw New Exception("ユーザ定義の入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If

            MemCsv = New ArrayList 'データ格納用


            sr = New StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Do
                sReadLine = ""
                Dim strAryCSV(0) As String
                sReadLine = sr.ReadLine()
                If Trim(sReadLine) = String.Empty Then
                    '空ならすっとばし
                Else
                    'データカウントのインクリメント（実データ行のとき）
                    inputDataCount += 1

                    'CSVを分割してwork1に格納
                    If Not oCsv.CSV2StrAry(sReadLine, strAryCSV, strChainCode, strXmlDir) Then
                        Throw New Exception(inputDataCount.ToString & "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If

                    'CSVのデータ項目数チェック
                    If strAryCSV.Length < ixml.getCsvInfoLength Then
                        ' As in the online reader, a line must have exactly getCsvInfoLength
                        ' fields, now taken from the reloaded definition.
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が足りません。" _
                                                        & "データ項目数=" & ixml.getCsvInfoLength.ToString & "個" _
                                                        & "　入力ファイルデータ項目数=" & strAryCSV.Length.ToString & "個")
                    End If

                    If strAryCSV.Length > ixml.getCsvInfoLength Then
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が多すぎます。" _
                                                        & "データ項目数=" & ixml.getCsvInfoLength.ToString & "個" _
                                                        & "　入力ファイルデータ項目数=" & strAryCSV.Length.ToString & "個")
                    End If

                    '最後に必要なデータを取り込む（ヒットしなければ無視）
                    MemCsv.Add(strAryCSV)
                End If
            Loop While sr.Peek() >= 0
            sr.Close()

        Catch ex As IT2InOutSystemException
            ' Exception wrapping mirrors OnlineFlatCsv2MemCSV, without the debug logging.
            Throw New Exception("システムエラー" & vbCrLf & ex.Message & vbCrLf & vbCrLf & ex.InnerException.Message & vbCrLf & ex.InnerException.StackTrace)
        Catch ex As IT2InOutException
            Throw ex
        Catch ex As Exception
            Throw New Exception("想定外エラー：InputFlat2MemCsv:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                sr.Close()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' MemCSVをすべてチェックして、エラーの場合はどこで答える
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Function checkMemCsvInputData() As Boolean
        ' Runs the mandatory, limit and attribute checks on every row in that order. A row stops
        ' at its first failing stage, so it adds only that stage's messages, and later rows are
        ' still checked after a failure. The 0-based positions of failing rows go to
        ' MemCsvErrNoList, and any failure sets Level to Error. Requires the ErrAryLst created by
        ' initData.
        Try
            log.DEBUG("----------  入力データチェック処理開始  ------------------")
            MemCsvErrNoList = New ArrayList '初期化

            If IsNothing(MemCsv) Then
                ' MemCsv is Nothing when neither a reader nor setMemCSV has run; this is reported
                ' as a bad input file rather than thrown.
                ErrAryLst.Add("入力されたファイルが正しくありません")
                Return False
            End If

            Dim strAryVal() As String
            For intDataCount As Integer = 0 To MemCsv.Count - 1 '行ループ
                strAryVal = CType(MemCsv.Item(intDataCount), String())
                '必須項目のCSVが入力されているか
                If InputDataCheck(strAryVal, intDataCount + 1) = False Then
                    ' intDataCount is 0-based here, while the checks receive intDataCount + 1, the
                    ' 1-based row number used in messages.
                    MemCsvErrNoList.Add(intDataCount)
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェックでエラー")
                Else
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェック終了")
                    '入力制限項目のチェック
                    If InputLimitCheck(strAryVal, intDataCount + 1) = False Then
                        MemCsvErrNoList.Add(intDataCount)
                        log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェックでエラー")
                    Else
                        log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェック終了")
                        '属性チェック
                        If InputAttributeCheck(strAryVal, intDataCount + 1) = False Then
                            MemCsvErrNoList.Add(intDataCount)
                            log.DEBUG("[IN_CSV_2_DB]--- 属性チェックでエラー")
                        Else
                            log.DEBUG("[IN_CSV_2_DB]--- 属性チェック終了")
                        End If
                    End If
                End If
            Next
            If MemCsvErrNoList.Count > 0 Then
                SetCount(PrivoLia.clsInputConstants.Level.Error)
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw New Exception("checkMemCsvInputData:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    '-------------------------------------------------------------------------------------
    ' 関数名    ：setErrDataSet()
    ' 機能      ：エラー対象の場合、エラーテーブルに移す
    ' 返り値    ：True/False
    ' 機能説明  ：
    ' 備考      ：OK
    '-------------------------------------------------------------------------------------
    Private Function setErrDataSet() As Boolean
        Try
            Dim drAry() As DataRow
            Dim drWork As DataRow
            Dim drWork2 As DataRow

            ' Walks ErrSeqNoLst from the end, moving each listed row from the working DataSets to
            ' the error DataSets and lowering the insert counters. With a relation, an entry is a
            ' sequence value matched against the SEQ columns; without one, it is a 1-based row
            ' position.
            For i As Integer = ErrSeqNoLst.Count - 1 To 0 Step -1
                'ここのエラーリストもseqのため、あとから追加されたデータから処理を行う
                '親テーブルのデータを子テーブルより先に処理する
                If RelationUsedFlg Then
                    '親テーブルからエラー対象行を削除する
                    drAry = ParentDs.Tables(0).Select(strParentSEQ & "='" & ErrSeqNoLst.Item(i) & "' ")
                    ' The Select filter compares the sequence column with the listed value as a
                    ' quoted string; no match leaves the tables unchanged.
                    If IsNothing(drAry) Then
                    ElseIf drAry.Length = 0 Then
                    Else
                        For j As Integer = drAry.Length - 1 To 0 Step -1
                            drWork = drAry(j)

                            'エラーテーブルに入野でチェックが入ります
                            'エラーテーブルに入れるときはDataSetに紐付けないでインポートしないと死にます
                            drWork2 = ParentErrDs.Tables(0).NewRow
                            ' A DataRow belongs to one table and cannot be added to another, so a
                            ' new row of the error table receives a copy of the values before the
                            ' original is removed.
                            drWork2.ItemArray = drWork.ItemArray
                            ParentErrDs.Tables(0).Rows.Add(drWork2)
                            'データセットから行を削除
                            ParentDs.Tables(0).Rows.Remove(drWork)
                            InsertParentCount -= 1
                        Next
                    End If


                    ' Child rows that carry the same sequence value are moved too, so a rejected
                    ' parent takes its children with it.
                    If RelationUsedFlg Then
                        '子のエラーレコードを処理
                        drAry = Nothing
                        '子テーブルのエラー対象行を削除する
                        drAry = ChildDs.Tables(0).Select(strChildSEQ & "='" & ErrSeqNoLst.Item(i) & "' ")

                        If IsNothing(drAry) Then
                        ElseIf drAry.Length = 0 Then
                        Else
                            For j As Integer = drAry.Length - 1 To 0 Step -1
                                drWork = drAry(j)

                                'エラーテーブルに入野でチェックが入ります
                                'エラーテーブルに入れるときはDataSetに紐付けないでインポートしないと死にます
                                drWork2 = ChildErrDs.Tables(0).NewRow
                                drWork2.ItemArray = drWork.ItemArray
                                ChildErrDs.Tables(0).Rows.Add(drWork2)
                                'データセットから行を削除
                                ChildDs.Tables(0).Rows.Remove(drWork)
                                InsertChildCount -= 1
                            Next
                        End If
                    End If
                Else
                    '子なし
                    '親データである前提でWhere句とuniqueKeyを作成

                    drWork = ParentDs.Tables(0).Rows(ErrSeqNoLst.Item(i) - 1)

                    'エラーテーブルに入野でチェックが入ります
                    'エラーテーブルに入れるときはDataSetに紐付けないでインポートしないと死にます
                    drWork2 = ParentErrDs.Tables(0).NewRow
                    ' Processing positions from the end matters here, because removing a row
                    ' shifts later rows up. Example, for an ascending list with positions 2 and 5:
                    ' removing row 5 first leaves row 2 in place. Removing row 2 first would move
                    ' the old row 5 to position 4.
                    drWork2.ItemArray = drWork.ItemArray
                    ParentErrDs.Tables(0).Rows.Add(drWork2)
                    'データセットから行を削除
                    ParentDs.Tables(0).Rows.Remove(drWork)
                    InsertParentCount -= 1
                End If
            Next

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' MemCSVをDataSetに取り込む
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Function setMemCsv2DataSet() As Boolean
        ' Converts each MemCsv row into a parent row and, with a relation, a child row, then adds
        ' them to ParentDs and ChildDs. Consecutive CSV rows with the same relation key share one
        ' parent row and one sequence number, and each adds its own child. IndexErrFlag is cleared
        ' on entry and set only when the sequence outgrows 20 digits.
        IndexErrFlag = False
        Try
            log.DEBUG("[IN_CSV_2_DB_RECORD]+----------- START (*^o^*)  -----------+")

            'DBに登録されている最大INDEXを取得
            Dim NewMaxIndex As Decimal = 0
            If RelationUsedFlg Then
                ' Sequences continue from the parent table's current maximum, or from NEW_INDEX
                ' when the table has no 16-digit value. Example: a stored maximum of
                ' 1000000000000005 makes NEW_INDEX_DB 1000000000000006, and the first new parent
                ' also gets 1000000000000006.
                NewMaxIndex = getMaxIndex()
                '重複チェック用に使う、最大インデックスを作成
                NEW_INDEX_DB = NewMaxIndex + 1
            End If

            Dim strAryVal() As String
            MemCsvErrNoList = New ArrayList '初期化

            For intDataCount As Integer = 0 To MemCsv.Count - 1 '行ループ
                strAryVal = CType(MemCsv.Item(intDataCount), String())

                'データセットに行を追加
                Dim drOutParent As DataRow = ParentDs.Tables(0).NewRow
                Dim drOutChild As DataRow
                If RelationUsedFlg Then
                    ' drOutChild is only created with a relation, and every later use of it is
                    ' guarded by RelationUsedFlg.
                    drOutChild = ChildDs.Tables(0).NewRow
                End If

                'マッピング用定義情報を参照しデータセットへデータを設定する
                For i As Integer = 0 To ItemInfoDrAry.Length - 1 '項目ループ

                    ' Each item definition is read here. Input type 1 means a fixed value from the
                    ' definition; otherwise the value comes from the 1-based CSV column CSVno.
                    ' InputDBRelation 0 targets the parent row and 1 targets the child row.
                    Dim inputType As Integer = ixml.getInputType(ItemInfoDrAry(i))
                    Dim CSVno As Integer = ixml.getCSVno(ItemInfoDrAry(i))
                    Dim InputDBColumn As String = ixml.getInputDBColumn(ItemInfoDrAry(i))
                    Dim InputDBRelation As Integer = ixml.getInputDBRelation(ItemInfoDrAry(i))
                    Dim ItemMust As Integer = ixml.getItemMust(ItemInfoDrAry(i))
                    Dim UserUsed As Integer = ixml.getUserUsed(ItemInfoDrAry(i))

                    'UserUsedによってマッピング利用可否を判定する
                    If UserUsed = 0 Then
                        'マッピングを利用しない設定になっているときは次の行にスキップ
                        Continue For
                    End If

                    ' Fixed values are assigned directly rather than through setDataItem, so the
                    ' empty-to-DBNull conversion does not apply to them.
                    If inputType = 1 Then
                        Select Case InputDBRelation
                            Case 0
                                drOutParent.Item(InputDBColumn) = ixml.getFixedValue(ItemInfoDrAry(i))
                            Case 1
                                If RelationUsedFlg Then
                                    drOutChild.Item(InputDBColumn) = ixml.getFixedValue(ItemInfoDrAry(i))
                                End If
                        End Select
                    Else
                        Select Case InputDBRelation
                            Case 0
                                ' CSVno - 1 converts the definition's 1-based column to the array
                                ' index. Example: CSVno 3 reads strAryVal(2).
                                setDataItem(drOutParent, InputDBColumn, strAryVal(CSVno - 1))
                            Case 1
                                If RelationUsedFlg Then
                                    setDataItem(drOutChild, InputDBColumn, strAryVal(CSVno - 1))
                                End If
                        End Select
                    End If
                Next
                log.DEBUG("[IN_CSV_2_DB_RECORD]--- マッピング格納終了")

                'DB項目コピー対応
                If Not IsNothing(DBColumnCopyDrAry) Then
                    For j As Integer = 0 To DBColumnCopyDrAry.Length - 1
                        ' Copies run after all mappings, so a target column receives the source
                        ' column's final mapped value, DBNull included.
                        drOutParent(ixml.getDBColumnCopyTo(DBColumnCopyDrAry(j))) = drOutParent(ixml.getDBColumnCopyFrom(DBColumnCopyDrAry(j)))
                    Next
                End If
                If Not IsNothing(DBColumnCopyChildDrAry) Then
                    If RelationUsedFlg Then
                        For j As Integer = 0 To DBColumnCopyChildDrAry.Length - 1
                            drOutChild(ixml.getDBColumnCopyTo(DBColumnCopyChildDrAry(j))) = drOutChild(ixml.getDBColumnCopyFrom(DBColumnCopyChildDrAry(j)))
                        Next
                    End If
                End If
                log.DEBUG("[IN_CSV_2_DB_RECORD]--- コピー処理終了")


                Dim strWorkDataParentKey As String
                If RelationUsedFlg Then
                    '親子関係がある場合
                    strWorkDataParentKey = ""
                    'WorkデータからKey項目を取得
                    For relIndex As Integer = 0 To RelationAryLst.Count - 1
                        ' Relation key parts are joined with a null character so that different
                        ' splits do not collide. Example: parts "AB" and "C" give AB\0C, while "A"
                        ' and "BC" give A\0BC; plain concatenation would make both ABC.
                        strWorkDataParentKey = strWorkDataParentKey & If(relIndex > 0, vbNullChar, String.Empty) & chkDBnull(drOutParent.Item(RelationAryLst(relIndex)))
                    Next

                    log.DEBUG("親テーブルのリレーション情報取得を終了")
                Else
                    '親子関係がない場合
                    '親が重複して登録される心配はないのでセットしておく
                    DataParentKey = "dummy"
                End If

                ' DataParentKey holds the previous row's key, so a new parent row is added only
                ' when the key changes from the row before, and identical keys on non-adjacent
                ' rows produce separate parents. Without a relation, strWorkDataParentKey stays
                ' empty while DataParentKey has just been set to "dummy". The comparison therefore
                ' differs on every row, and each CSV row becomes its own parent.
                If strWorkDataParentKey <> DataParentKey Then
                    'テーブル親が変わった場合だけデータを詰める（または最初の一回）
                    Try
                        DataParentKey = strWorkDataParentKey

                        If RelationUsedFlg Then
                            'シーケンス番号の発行（連番を付与）
                            NewMaxIndex = NewMaxIndex + 1

                            '20文字超えていないか？
                            If NewMaxIndex.ToString.Length > 20 Then
                                ' The sequence is limited to 20 digits. Reaching the limit aborts
                                ' the whole conversion with Level Error and IndexErrFlag set, so
                                ' the caller can tell overflow from other failures.
                                ErrAryLst.Add("インデックスが最大値（20桁）を超えました")
                                'エラーとしてデータをあげる
                                SetCount(PrivoLia.clsInputConstants.Level.Error)
                                'オーバーフロー時のため
                                IndexErrFlag = True
                                Return False
                            End If
                            ' lngSeqNo keeps the current parent's number for the child rows of
                            ' this row and of following rows with the same key.
                            lngSeqNo = NewMaxIndex

                            'シーケンス列を設定
                            drOutParent.Item(strParentSEQ) = lngSeqNo
                        End If


                        '親に対して格納時設定が必要な情報を取得
                        For i As Integer = 0 To ParentDateColAry.Count - 1
                            ' Registration-date columns all get dateInsert, the time taken when
                            ' this object was constructed.
                            drOutParent.Item(ParentDateColAry(i)) = dateInsert
                        Next

                        ' Rows.Add enforces the schema and key that came from getNullDataset. A
                        ' failure here is caught below, which undoes the count and aborts the
                        ' whole conversion with a message naming the 1-based row.
                        ParentDs.Tables(0).Rows.Add(drOutParent)
                        ' ParentInsertFlg carries over to following rows with the same key, so
                        ' their children are added only while this flag is True.
                        ParentInsertFlg = True

                        InsertParentCount += 1

                        'MemCsvErrNoListにエラーデータが存在しているので
                        '更新に失敗したもののインデックスもあげておく
                        If MemCsvErrNoList.Contains(intDataCount) = True Then
                            ErrSeqNoLst.Add(lngSeqNo)
                        End If

                    Catch
                        InsertParentCount -= 1
                        ParentInsertFlg = False
                        ErrAryLst.Add((intDataCount + 1).ToString & "番目のデータにて格納エラーがありました:データが重複しているか、またはデータが不正です。")
                        Return False
                    End Try

                End If

                If RelationUsedFlg Then
                    If ParentInsertFlg Then
                        '子情報の取得
                        '親データがInsert済のもの
                        For strwork As Integer = 0 To RelationAryLst.Count - 1
                            ' RelationChildHash maps each parent relation column to its child
                            ' column, so the child carries the parent's key values; chkDBnull
                            ' turns DBNull into an empty string.
                            drOutChild.Item(RelationChildHash(RelationAryLst(strwork))) = chkDBnull(drOutParent.Item(RelationAryLst(strwork)))
                        Next

                        For i As Integer = 0 To ChildDateColAry.Count - 1
                            drOutChild.Item(ChildDateColAry(i)) = dateInsert
                        Next

                        '親CSVと紐付けのためIndex項目をコピー
                        drOutChild.Item(strChildSEQ) = lngSeqNo

                        ' The child gets the same sequence as its parent, which InsertDB uses to
                        ' find and delete the children of each parent.
                        ChildDs.Tables(0).Rows.Add(drOutChild)
                        InsertChildCount += 1

                        'MemCsvErrNoListにエラーデータが存在しているので
                        '更新に失敗したもののインデックスもあげておく
                        If MemCsvErrNoList.Contains(intDataCount) = True Then
                            ErrSeqNoLst.Add(lngSeqNo)
                        End If
                    End If
                End If
            Next

            'DataSet作成時にエラーが発生している場合は、エラー対象をエラーテーブルに移し変え
            setErrDataSet()

            ' setErrDataSet has run just above, so by this point rows whose sequence is in
            ' ErrSeqNoLst have been moved to ParentErrDs and ChildErrDs.
            log.DEBUG("[IN_CSV_2_DB_RECORD]+----------- E N D (*^o^*)  -----------+")
            Return True
        Catch ex As Exception
            'このエラーは複数はないだろう
            SetCount(PrivoLia.clsInputConstants.Level.Error)
            ' The message box is shown before the exception is rethrown, so an interactive user
            ' sees the error even if the caller handles it.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw New Exception("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' DataSetを最終的にDBに格納する
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Function InsertDB() As Int32
        ' The return codes are set below: 0 means all rows were stored, 1 some stored with
        ' duplicates, 2 only duplicates, 3 errors with some success, 4 errors with nothing stored,
        ' and 9 a sequence collision. InsertError, InsertDuplicate and InsertSuccess accumulate
        ' over every parent and child and decide the code after the loop.
        Dim InsertError As Boolean = False '最後の最後でエラーかどうか
        Dim InsertSuccess As Boolean = False
        Dim InsertDuplicate As Boolean = False
        Dim ChildInsertFlag As Boolean '子データを格納するかどうか
        Dim DupCheckDs As DataSet
        Dim DupCheckChildDs As DataSet
        Dim DupCheckAry() As DataRow
        Dim DupCheckChildAry() As DataRow
        Dim DupCheckSQL As String
        Dim DupCheckChildSQL As String
        Dim sqlParentWhere As String
        Dim sqlChildWhere As String
        Dim DupColumnAry As ArrayList
        Dim DupChildColumnAry As ArrayList
        Dim UpDateColAry As ArrayList
        Dim updateSqlhash As WeldeVio.IT2EXHashTable
        Dim SQLEdit As ZenmeRa.clsSQLEdit
        Dim sqlSQL As String
        Dim UpdateFlag As Boolean = False
        Dim InsertFlag As Boolean = False

        'リレーション格納成功エラーとするリスト
        Dim AryIndex As ArrayList
        Dim sqlstr As String
        Dim reSult As Integer
        Dim ChildataFlag As Boolean = False
        Dim thisIndex As String


        Try
            updateSqlhash = New WeldeVio.IT2EXHashTable
            SQLEdit = New ZenmeRa.clsSQLEdit
            AryIndex = New ArrayList

            ' NoRollBackFlag becomes True only at the early sequence check below, which exits
            ' before any transaction is started. The later collision exit leaves it False because
            ' a transaction is open by then.
            NoRollBackFlag = False

            If ixml.getParentSearchCondition(DupColumnAry) Then
                ' getWhere turns the parent search conditions into a WHERE clause, so DupCheckDs
                ' holds only the existing parent rows that can match. It is loaded once and then
                ' searched in memory for each row.
                sqlParentWhere = getWhere(DupColumnAry)
            End If
            '重複チェック用SQL（親）
            DupCheckSQL = "SELECT * FROM " & ixml.getParentTable() & sqlParentWhere
            '親テーブルのマスタをまずは取得
            If Not ParentDBE.getDataDataSet(DupCheckDs, ixml.getParentTable, DupCheckSQL) Then
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            If RelationUsedFlg Then
                ' DupColumnAry is emptied before the child conditions are read. Inside the loop it
                ' is refilled from getSearchDBColumn for parents and from getChildSearchDBColumn
                ' for children.
                DupColumnAry.Clear()
                sqlChildWhere = String.Empty
                If ixml.getChildSearchCondition(DupChildColumnAry) Then
                    sqlChildWhere = getWhere(DupChildColumnAry)
                End If
                '重複チェック用SQL（子）
                DupCheckChildSQL = "SELECT * FROM " & ixml.getChildTable() & sqlChildWhere
                '子テーブルマスタの取得
                If Not ChildDBE.getDataDataSet(DupCheckChildDs, ixml.getChildTable, DupCheckChildSQL) Then
                    '子テーブルは参照のためのデータセットなので取れないのは構わない
                End If
            End If
            If RelationUsedFlg Then
                'リレーション有のときはユニークキーをここで取得する
                Dim wSEQ As Decimal = 0
                ' getMaxIndexForDB rereads the stored maximum without the 16-digit floor. If it
                ' has reached NEW_INDEX_DB, numbers assigned in setMemCsv2DataSet may already
                ' exist. Example: with NEW_INDEX_DB at 1000000000000006 and a stored maximum now
                ' at 1000000000000006, the function returns 9 before any write.
                wSEQ = getMaxIndexForDB()

                If wSEQ >= NEW_INDEX_DB Then
                    InsertDB = 9
                    ErrAryLst.Add("インデックス重複エラー")
                    SetCount(PrivoLia.clsInputConstants.Level.Error)
                    NoRollBackFlag = True
                    Exit Function
                End If
            End If

            log.DEBUG("トランザクションを開始します")

            ' The transaction is opened only after the existing-data and sequence checks, so those
            ' early exits leave nothing to roll back.
            If Not ParentDBE.engineTransStart Then
                Throw New Exception("InsertDB:親トランザクション開始失敗" & ParentDBE.ERR_MSG)
            End If
            log.DEBUG("親テーブルトランザクションを開始しました")

            If RelationUsedFlg Then
                '子と親のデータベースが異なっていたらトランザクションを開始
                If ParentDBE.strDBPath <> ChildDBE.strDBPath Then
                    ' A separate child transaction is started only when the child database path
                    ' differs. With the same path, commit and rollback also act on the parent
                    ' engine alone.
                    If Not ChildDBE.engineTransStart Then
                        Throw New Exception("InsertDB:子トランザクション開始失敗" & ChildDBE.ERR_MSG)
                    End If
                End If
                log.DEBUG("子テーブルトランザクションを開始しました")
            End If
            Dim strSqlDate As String
            strSqlDate = Format(Now(), "yyMMdd")

            Dim ParentDr() As DataRow
            Dim ChildDr() As DataRow
            ' Select() without a filter takes the current parent rows into an array in table
            ' order.
            ParentDr = ParentDs.Tables(0).Select()

            ' In the AutoSum map, each key is a parent column and its value is the child column
            ' whose numeric values are totalled into it.
            Dim SumCol As Hashtable = ixml.getAutoSumCol()

            For ParentCount As Integer = 0 To ParentDr.Length - 1
                ' reSult is cleared for every parent because child processing below runs only
                ' while it is 0 after the delete steps.
                reSult = 0
                'chainコード登録
                ParentDr(ParentCount).Item(ParentDBE.getChainCodeDBColumn(ixml.getParentTable())) = strChainCode


                '重複キーからSQLの"Where"部を生成
                If ixml.getSearchDBColumn(DupColumnAry) Then
                    For Each strwork As String In DupColumnAry
                        ' The parent's search-column values form the key that identifies an
                        ' existing row. makeSQLWhere builds the condition from them, and the hash
                        ' is then cleared for its next use.
                        updateSqlhash.Add(strwork, ParentDr(ParentCount).Item(strwork))
                    Next
                    sqlSQL = SQLEdit.makeSQLWhere(updateSqlhash, "")
                    updateSqlhash.Clear()
                Else
                    Throw New Exception("InsertDB:親データ検索キーが定義されていません" & ParentDBE.ERR_MSG)
                End If

                '取得したデータセットから生成したＳＱＬで該当データを検索する
                DupCheckAry = DupCheckDs.Tables(0).Select(sqlSQL.ToUpper.Replace("WHERE", String.Empty))


                ' The WHERE text is upper-cased and its keyword stripped so the same condition
                ' works as a DataTable.Select filter on DupCheckDs. With no match, ProcType 1
                ' reports a nonexistent row and the other types insert. With a match, ProcType 0
                ' counts a duplicate, while 1 and 2 update the existing row.
                If DupCheckAry.Length = 0 Then
                    '取得したデータが０件＝該当データなし
                    If ixml.getProcType = 1 Then
                        '更新処理
                        ErrAryLst.Add((ParentCount + 1).ToString & "行目のデータは既存データがありません")
                        InsertParentCount -= 1
                        ErrParentCount += 1
                        InsertError = True
                        InsertFlag = False
                    Else
                        '該当データがない追加、更新の場合、登録を行う
                        InsertFlag = True
                        UpdateFlag = False
                    End If
                Else

                    'エラー件数をカウント
                    Select Case ixml.getProcType

                        Case 0
                            ErrAryLst.Add((ParentCount + 1).ToString & "行目のデータは既に存在しています")
                            InsertParentCount -= 1
                            ErrParentCount += 1
                            InsertFlag = False
                            InsertDuplicate = True
                            '親がデータが重複している場合は更新される子の数があやしくなります
                        Case 1, 2
                            InsertFlag = True
                            '重複データを削除
                            reSult = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable() & " " & sqlSQL)
                            ' For an update, the stored row is deleted inside the transaction and
                            ' rewritten afterwards from DupCheckAry(0). A nonzero result here is
                            ' recorded as a failure and stops this parent's insert.
                            If reSult > 0 Then
                                ErrAryLst.Add("親" & (ParentCount + 1).ToString & "行目のデータ更新に失敗しました")
                                InsertParentCount -= 1
                                ErrParentCount += 1
                                InsertFlag = False
                            End If
                            If RelationUsedFlg Then
                                '全件に紐付く子データは削除する
                                DupCheckChildSQL = ixml.getChildSEQcol() & " = '" & DupCheckAry(0).Item(ixml.getParentSEQCol()) & "'"
                                sqlstr = "DELETE FROM " & ixml.getChildTable() & " WHERE " & DupCheckChildSQL
                                ' Children are found through the existing parent's sequence value,
                                ' so every stored child of that parent is deleted before the new
                                ' children are written.
                                reSult = ChildDBE.executeSQL(sqlstr)
                                If reSult > 0 Then
                                    ErrAryLst.Add("親" & (ParentCount + 1).ToString & "行目に紐付く子データの更新に失敗しました")
                                    InsertParentCount -= 1
                                    ErrParentCount += 1
                                    InsertFlag = False
                                End If
                            End If

                            '更新用flagをもとに 既存データに上書き
                            For Each InfoDr As DataRow In ItemInfoDrAry
                                ' Only used items with the update flag that map to the parent
                                ' (relation 0) are copied onto the existing row. Search-key
                                ' columns are skipped so the row keeps its identifying values.
                                If ixml.getUserUsed(InfoDr) = 1 Then
                                    If ixml.getUpDateFlg(InfoDr) Then
                                        '更新許可項目のとき（trueは更新、falseは更新しない）
                                        If ixml.getInputDBRelation(InfoDr) = 0 Then
                                            Dim inscolumn As String = ixml.getInputDBColumn(InfoDr)
                                            'キー項目は無視
                                            If Not DupColumnAry.Contains(inscolumn) Then
                                                DupCheckAry(0).Item(inscolumn) = ParentDr(ParentCount).Item(inscolumn)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            '格納時にシステム項目を更新する場合（登録日ではなく更新日）
                            If ixml.getParentTableUpDate(UpDateColAry) Then
                                For Each strUpdate As String In UpDateColAry
                                    ' Update-date columns get dateInsert; registration dates on
                                    ' the existing row stay as stored.
                                    DupCheckAry(0).Item(strUpdate) = dateInsert
                                Next
                            End If
                            ' UpdateFlag stays set for this parent, so both its children and the
                            ' parent itself are written from the existing rows rather than
                            ' inserted as new.
                            UpdateFlag = True
                    End Select


                End If

                If InsertFlag = True Then
                    If RelationUsedFlg Then
                        ' Children are processed only if the deletes above returned 0. Otherwise
                        ' the parent still reaches the write below, but its children are skipped
                        ' without a message.
                        If reSult = 0 Then
                            '全件に紐付く子データを探してくるのはいいけど
                            DupCheckChildSQL = ixml.getChildSEQcol() & " = '" & ParentDr(ParentCount).Item(ixml.getParentSEQCol()) & "'"

                            ' Child rows are selected from ChildDs by the new parent's sequence;
                            ' finding none is recorded as an error for this row.
                            ChildDr = ChildDs.Tables(0).Select(DupCheckChildSQL)
                            If ChildDr.Length = 0 Then
                                ErrAryLst.Add((ParentCount + 1).ToString & "行目のデータ子テーブルが存在しません")
                                InsertError = True
                            End If

                            '更新時は書き込む既存行に合計する
                            Dim SumDr As DataRow = ParentDr(ParentCount)
                            ' Totals go to the row that will be written: the existing row on
                            ' update, the new parent row otherwise.
                            If UpdateFlag Then SumDr = DupCheckAry(0)

                            'リレーション用シーケンスが振られている場合は最終Sequenceを取得
                            For ChildCount As Integer = 0 To ChildDr.Length - 1

                                '各項目のオートカウントテーブルに対するカウントを親テーブルに上書き
                                If SumCol IsNot Nothing Then
                                    'Updateフラグ=Trueのものがオートカウント対象
                                    Dim ae As DictionaryEntry
                                    For Each ae In SumCol
                                        ' The first child assigns the total and later children add
                                        ' to it. Example: children with 3 and 4 give the parent 7.
                                        ' A non-numeric child value is skipped, so if the first
                                        ' child is skipped, the second adds to whatever the parent
                                        ' column already held.
                                        If Not IsNumeric(ChildDr(ChildCount).Item(CType(ae.Value, String))) Then
                                            '非数をいれられたら0としかみれぬ
                                        Else
                                            If ChildCount = 0 Then
                                                SumDr.Item(CType(ae.Key, String)) = _
                                                    CType(ChildDr(ChildCount).Item(CType(ae.Value, String)), Decimal)
                                            Else
                                                SumDr.Item(CType(ae.Key, String)) = _
                                                    CType(SumDr.Item(CType(ae.Key, String)), Decimal) + _
                                                    CType(ChildDr(ChildCount).Item(CType(ae.Value, String)), Decimal)
                                            End If
                                        End If
                                    Next

                                End If

                                'chainコード登録
                                ChildDr(ChildCount).Item(ChildDBE.getChainCodeDBColumn(ixml.getChildTable())) = strChainCode

                                '更新の場合、親データが起動していたら更新処理を行う
                                If DupCheckAry.Length > 0 Then
                                    'リレーション情報をもとにデータを取得する
                                    If ixml.getChildSearchDBColumn(DupColumnAry) Then
                                        ' DupColumnAry now holds the child search columns.
                                        ' Together with the existing parent's sequence, they
                                        ' identify the stored child to delete before rewriting.
                                        For Each strwork As String In DupColumnAry
                                            updateSqlhash.Add(strwork, ChildDr(ChildCount).Item(strwork))
                                        Next

                                        sqlSQL = SQLEdit.makeSQLWhere(updateSqlhash, "")
                                        updateSqlhash.Clear()
                                    Else
                                        Throw New Exception("InsertDB:子データ検索キーが定義されていません" & ParentDBE.ERR_MSG)
                                    End If
                                    '子の検索ＳＱＬ発行のためのリレーションSQL生成
                                    '親IDに紐付く子データはすべて削除する
                                    DupCheckChildSQL = ixml.getChildSEQcol() & " = '" & DupCheckAry(0).Item(ixml.getParentSEQCol()) & "'"
                                    '削除ＳＱＬ発行
                                    sqlstr = "DELETE FROM " & ixml.getChildTable() & " " & sqlSQL & " AND " & DupCheckChildSQL
                                    ' The delete runs within the child transaction. Afterwards the
                                    ' in-memory DupCheckChildDs is searched with the same
                                    ' condition to decide between update and insert.
                                    reSult = ChildDBE.executeSQL(sqlstr)
                                    If reSult > 0 Then
                                        ErrAryLst.Add("子" & (ParentCount + 1).ToString & "行目に紐付く子データの更新に失敗しました")
                                        InsertChildCount -= 1
                                        ErrChildCount += 1
                                        ChildInsertFlag = False
                                    End If
                                    '削除成功でも失敗でも
                                    'データを取得して、更新可能項目が記述されていたらデータを更新する
                                    DupCheckChildAry = DupCheckChildDs.Tables(0).Select(sqlSQL.ToUpper.Replace("WHERE", String.Empty) & " AND " & DupCheckChildSQL)
                                End If

                                If UpdateFlag Then
                                    ' With no stored child, the new child takes the existing
                                    ' parent's sequence so it links to the row being updated. With
                                    ' a stored child, its updatable child columns are overwritten
                                    ' and it is written back instead.
                                    If DupCheckChildAry.Length = 0 Then
                                        'DBにデータがなかったら単純追加
                                        ChildDr(ChildCount).Item(ixml.getChildSEQcol) = DupCheckAry(0). _
                                                Item(ixml.getParentSEQCol)
                                        ChildInsertFlag = True
                                        ChildataFlag = False
                                    Else
                                        '複数データがある場合
                                        If ixml.getProcType = 0 Then
                                            ErrAryLst.Add("親" & (ParentCount + 1).ToString & "行目・子" & (ChildCount + 1).ToString & "行目のデータは重複しています")
                                            InsertChildCount -= 1
                                            ErrChildCount += 1
                                            ChildInsertFlag = False
                                            InsertDuplicate = True
                                        Else
                                            '更新の場合データベースのデータに上書きのため
                                            '更新許可項目をパラメータから上書きする
                                            For Each InfoDr As DataRow In ItemInfoDrAry
                                                If ixml.getUserUsed(InfoDr) = 1 Then
                                                    If ixml.getUpDateFlg(InfoDr) Then
                                                        '更新許可項目（子テーブル(リレーション）向け）
                                                        If ixml.getInputDBRelation(InfoDr) = 1 Then
                                                            Dim inscolumn As String = ixml.getInputDBColumn(InfoDr)
                                                            'キー項目は無視
                                                            If Not DupColumnAry.Contains(inscolumn) Then
                                                                ' Only child-side items (relation 1) with the update
                                                                ' flag are copied, and search-key columns are
                                                                ' excluded.
                                                                DupCheckChildAry(0).Item(inscolumn) = ChildDr(ChildCount).Item(inscolumn)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            '更新の場合格納日付を上書き
                                            If ixml.getChildTableUpDate(UpDateColAry) Then
                                                For Each strUpdate As String In UpDateColAry
                                                    DupCheckChildAry(0).Item(strUpdate) = dateInsert
                                                Next
                                            End If
                                            ChildInsertFlag = True
                                            ChildataFlag = True
                                        End If
                                    End If
                                Else
                                    '追加の場合シーケンスを設定して追加する
                                    ChildInsertFlag = True
                                End If
                                If ChildInsertFlag = True Then
                                    '登録関数発行（UpdateFLagで関数を分ける）
                                    If UpdateFlag Then
                                        '更新時
                                        If ChildataFlag Then
                                            '登録データがある場合（IdxCheck=True）
                                            reSult = ChildDBE.executeDataRow(DupCheckChildAry(0))
                                        Else
                                            ' A newly written child is imported into
                                            ' DupCheckChildDs so that a later CSV row with the
                                            ' same key finds it as existing.
                                            reSult = ChildDBE.executeDataRow(ChildDr(ChildCount))
                                            '新規データの時のみ更新データをデータセットへ入れる
                                            DupCheckChildDs.Tables(0).ImportRow(ChildDr(ChildCount))
                                        End If
                                    Else
                                        '通常追加時
                                        reSult = ChildDBE.executeDataRow(ChildDr(ChildCount))
                                        '新規データの時のみ更新データをデータセットへ入れる
                                        DupCheckChildDs.Tables(0).ImportRow(ChildDr(ChildCount))
                                    End If
                                    '登録の結果
                                    If reSult = 0 Then
                                        ' On update, a successful write moves the count from
                                        ' inserted to updated. A single successful child sets
                                        ' InsertSuccess, which later decides between codes 3 and
                                        ' 4, or 1 and 2.
                                        If ixml.getProcType = 1 Or ixml.getProcType = 2 Then
                                            If UpdateFlag Then
                                                InsertChildCount -= 1
                                                UpdateChildCount += 1
                                            End If
                                        End If
                                        log.DEBUG(ChildCount.ToString & "行目：親:DB格納成功")
                                        '子データの場合は1行でも登録できればOKとする
                                        InsertSuccess = True
                                    ElseIf reSult = 1 Then
                                        'DB登録でDupcheckが２件以上の場合
                                        InsertChildCount -= 1
                                        ' An executeDataRow result of 1 is treated as a duplicate
                                        ' and counted as an error without setting InsertError. Any
                                        ' other nonzero result sets InsertError and appends the
                                        ' engine message.
                                        ErrChildCount += 1
                                        ErrAryLst.Add("親" & (ParentCount + 1).ToString & "行目・子" & (ChildCount + 1).ToString & "行目のデータは重複しています")
                                        InsertDuplicate = True
                                    Else
                                        InsertError = True
                                        InsertChildCount -= 1
                                        ErrChildCount += 1
                                        ErrAryLst.Add("親" & (ParentCount + 1).ToString & "行目の子" & (ChildCount + 1).ToString & "行目のデータの格納に失敗しました")
                                        ErrAryLst.Add(ChildDBE.ERR_MSG)
                                    End If
                                End If
                            Next
                        Else
                            '親テーブルの格納に失敗している場合--弱弱弱エラーメッセージも表示しない
                            log.DEBUG("親テーブルがエラーのため、該当の子テーブルは格納しません")
                        End If
                    End If
                    '処理済以外の時Updateフラグが真の場合UpdateFlagのデータを格納時パラメータとする
                    If UpdateFlag Then
                        ' On update, the merged existing row, which already holds the new values
                        ' and totals, is written; otherwise the new parent row is written.
                        reSult = ParentDBE.executeDataRow(DupCheckAry(0))
                    Else
                        If RelationUsedFlg Then
                            thisIndex = ParentDr(ParentCount).Item(strParentSEQ).ToString

                            ' AryIndex collects the sequences written so far in this call, and a
                            ' repeat means two parents share a number. The error list is then
                            ' replaced by one message and the function returns 9 with the
                            ' transaction still open, leaving rollback to the caller.
                            If AryIndex.Contains(thisIndex) Then
                                'シーケンスがもしかぶっている場合そいつをエラーにする
                                '同じDBで登録している場合シーケンスとプライマリーキーがかぶったらおしまい（あとはあげるだけでおｋ）
                                'オートインクリメントの追加方式の場合はそれどころではないけれど
                                InsertDB = 9
                                ErrAryLst.Clear()
                                ErrAryLst.Add("インデックス重複エラー")
                                SetCount(PrivoLia.clsInputConstants.Level.Error)
                                Exit Function
                            End If

                            AryIndex.Add(thisIndex)
                        End If
                        ' The new parent is imported into DupCheckDs so that later rows with the
                        ' same search key are treated as duplicates (ProcType 0) or as updates.
                        reSult = ParentDBE.executeDataRow(ParentDr(ParentCount))
                        '新規データの時のみ更新データをデータセットへ入れる
                        DupCheckDs.Tables(0).ImportRow(ParentDr(ParentCount))
                    End If

                    '登録の結果
                    If reSult = 0 Then
                        '更新の場合更新件数アップ
                        If ixml.getProcType = 1 Or ixml.getProcType = 2 Then
                            If UpdateFlag Then
                                InsertParentCount -= 1
                                UpdateParentCount += 1
                            End If
                        End If
                        log.DEBUG(ParentCount.ToString & "行目：親:DB格納成功")
                        InsertSuccess = True
                    ElseIf reSult = 1 Then
                        'DB登録でDupcheckが２件以上の場合
                        ErrAryLst.Add((ParentCount + 1).ToString & "行目のデータは重複しています")
                        InsertParentCount -= 1
                        ErrParentCount += 1
                        'エラーにはしない
                        InsertDuplicate = True
                    Else
                        InsertError = True
                        'データを登録しちゃいないから
                        ErrAryLst.Add((ParentCount + 1).ToString & "行目のデータの格納に失敗しました")
                        InsertParentCount -= 1
                        ErrParentCount += 1
                        ErrAryLst.Add(ParentDBE.ERR_MSG)
                    End If
                    '格納できなかった新しい親の子は、先に格納した分を削除する（親のない子を残さない。更新の失敗はロールバックされる）
                    If reSult <> 0 AndAlso RelationUsedFlg AndAlso Not UpdateFlag Then
                        ' When a new parent fails after its children were written, those children
                        ' are deleted inside the child transaction with a parameterized OleDb
                        ' command. The counters move by the number of rows deleted.
                        Dim cmd As OleDbCommand = ChildDBE.getDBctl().p_oleCon.CreateCommand()
                        cmd.Transaction = ChildDBE.getDBctl().p_oleTrn
                        cmd.CommandText = "DELETE FROM " & ixml.getChildTable & " WHERE " & ixml.getChildSEQcol & " = ?"
                        cmd.Parameters.AddWithValue(ixml.getChildSEQcol, ParentDr(ParentCount).Item(ixml.getParentSEQCol))
                        Dim delCount As Integer = cmd.ExecuteNonQuery()
                        InsertChildCount -= delCount
                        ErrChildCount += delCount
                    End If
                Else
                    If RelationUsedFlg Then
                        '既存データがSuccess=Falseの場合データセットは作られないのでChildのチェックもなし
                        '全件に紐付く子データはまあ
                        DupCheckChildSQL = ixml.getChildSEQcol() & " = '" & ParentDr(ParentCount).Item(ixml.getParentSEQCol()) & "'"
                        ' A parent that is not inserted takes all its ChildDs rows with it: their
                        ' count moves from inserted to error.
                        InsertChildCount -= ChildDs.Tables(0).Select(DupCheckChildSQL).Length
                        ErrChildCount += ChildDs.Tables(0).Select(DupCheckChildSQL).Length
                    End If
                End If
            Next
            '新規追加件数が０件（ち要は追加される対象がない場合）は成功としない

            If InsertError Then
                '一部に子テーブルにエラーがある場合
                If InsertSuccess Then
                    ' SetCount turns a Commit level into Error when the commit type is 0. A
                    ' partial result can therefore end at the error level while the return code
                    ' stays 3 or 1.
                    InsertDB = 3 '子テーブルのみエラー
                    SetCount(PrivoLia.clsInputConstants.Level.Commit)
                Else
                    InsertDB = 4 '全部エラー
                    SetCount(PrivoLia.clsInputConstants.Level.Error)
                End If
            Else
                If InsertDuplicate Then
                    If InsertSuccess Then
                        'すべてに重複があり、なおかつ一部の登録には成功
                        InsertDB = 1
                        SetCount(PrivoLia.clsInputConstants.Level.Commit)
                    Else
                        '全件重複
                        InsertDB = 2
                        SetCount(PrivoLia.clsInputConstants.Level.Error)
                    End If
                Else
                    '全体的に成功
                    InsertDB = 0
                    SetCount(PrivoLia.clsInputConstants.Level.Success)
                End If
            End If
        Catch ex As Exception
            SetCount(PrivoLia.clsInputConstants.Level.Error)
            ' Any exception sets Level to Error and is rethrown; the caller decides whether to
            ' call InsertDBRollBack.
            Throw ex
        End Try
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' SQLデータを作る
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function getWhere(conditionAry As ArrayList) As String
        ' Joins the non-empty conditions into one clause: the first gets WHERE and the rest get
        ' AND. Example: A=1, an empty entry and B=2 give " WHERE A=1 AND B=2". An empty list gives
        ' an empty string, which selects the whole table.
        Try
            Dim SQLWork As String
            SQLWork = String.Empty
            For Each w As String In conditionAry
                If w = String.Empty Then
                Else
                    If SQLWork = String.Empty Then
                        SQLWork = SQLWork & " WHERE " & w
                    Else
                        SQLWork = SQLWork & " AND " & w
                    End If
                End If
            Next w
            Return SQLWork
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    '------------------------------------------------------------------------------------
    ''' <summary>
    ''' 親子関係がある場合のリレーション３用の文字列を作る(レコード毎）
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------------------------
    Private Function getRelationString(ByRef ParentDr As DataRow) As String
        ' Builds childColumn='parentValue' pairs joined with AND from the relation map. sqlWork
        ' starts as Nothing, which VB compares equal to an empty string, so no AND precedes the
        ' first pair. Example: relation columns mapped to child columns C1 and C2, with values 5
        ' and X, give C1='5' AND C2='X'.
        Dim sqlWork As String
        Try
            '親子関係がある場合の親子関係対象項目取得
            For relIndex As Integer = 0 To RelationAryLst.Count - 1
                'Hash
                If sqlWork <> String.Empty Then
                    sqlWork = sqlWork & " AND "
                End If
                sqlWork = sqlWork & RelationChildHash.Item(RelationAryLst(relIndex)) & "='" & ParentDr.Item(RelationAryLst(relIndex)) & "'"
            Next

            Return sqlWork
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' InsertDBコミット処理
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Function InsertDBcommit() As Boolean
        ' Commits the parent transaction, then the child's only when it runs on a different
        ' database path, matching how InsertDB started them.
        Try
            log.DEBUG("[IN_DBcommit]--- コミット処理開始")
            If Not ParentDBE.engineTransCommit Then
                Throw New Exception("InsertDBcommit:親コミット処理" & ParentDBE.ERR_MSG)
            End If
            log.DEBUG("[IN_DBcommit]--- 親テーブルコミット完了")

            If RelationUsedFlg Then
                ' The same path means the child had no transaction of its own, so committing it
                ' again is skipped.
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBcommit]--- 子が親と同じエンジンのため、コミットは行わない")
                Else
                    If Not ChildDBE.engineTransCommit Then
                        Throw New Exception("InsertDBcommit:子コミット処理" & ChildDBE.ERR_MSG)
                    End If
                    log.DEBUG("[IN_DBcommit]--- 子テーブルコミット完了")
                End If
            End If
            log.DEBUG("[IN_DBcommit]--- コミット処理終了")
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' InsertDBロールバック処理
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Public Function InsertDBRollBack() As Boolean
        ' Rollback mirrors InsertDBcommit. It is not needed after InsertDB exits with
        ' NoRollBackFlag set, because no transaction was opened then.
        Try
            log.DEBUG("[IN_DBRollBack]--- ロールバック処理開始")
            If Not ParentDBE.engineTransRollBack Then
                Throw New Exception("InsertDBRollBack:親ロールバック処理" & ParentDBE.ERR_MSG)
            End If
            log.DEBUG("[IN_DBRollBack]--- 親テーブルロールバック完了")

            If RelationUsedFlg Then
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBRollBack]--- 子が親と同じエンジンのため、ロールバックは行わない")
                Else
                    If Not ChildDBE.engineTransRollBack Then
                        Throw New Exception("InsertDBRollBack:子ロールバック処理" & ChildDBE.ERR_MSG)
                    End If
                    log.DEBUG("[IN_DBRollBack]--- 子テーブルロールバック完了")
                End If
            End If
            log.DEBUG("[IN_DBRollBack]--- ロールバック処理終了")
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "[Private]"
    '-------------------------------------------------------------------------------
    '機能：必須項目にトグルがあればエラーとする
    '入力：CSV値配列、
    '出力：True/False
    '備考：
    '-------------------------------------------------------------------------------
    Private Function InputDataCheck(ByRef paraCSVAry() As String, paraDataCount As Integer) As Boolean
        ' Checks every mandatory position, so one row can add several messages. An empty value is
        ' replaced with c_NO_VALUE in the array passed in. That array is the one stored in MemCsv,
        ' so the marker stays in the row afterwards.
        InputDataCheck = True

        Dim ErrDr As DataRow

        Try
            '必須項目の確認
            If IsNothing(MustCheckAryLst) Then Return True
            For i As Integer = 0 To MustCheckAryLst.Count - 1
                ' Positions are 1-based. Example: mandatory position 2 checks paraCSVAry(1). Only
                ' an exact empty string fails, so a single space passes.
                If paraCSVAry(CType(MustCheckAryLst.Item(i), Integer) - 1) = String.Empty Then
                    paraCSVAry(CType(MustCheckAryLst.Item(i), Integer) - 1) = c_NO_VALUE
                    InputDataCheck = False
                    ' The definition row for the position supplies the item name used in the
                    ' message.
                    ixml.getColumnDataRow(ErrDr, CType(MustCheckAryLst.Item(i), Integer))
                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ErrDr) & "は必須項目です")
                End If
            Next
            Return InputDataCheck

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名    ：InputLimitCheck()
    ' 機能      ：入力制限チェック (-_ゞ  定義に対して入力されているものがない場合にエラーとする"
    ' 返り値    ：True/False
    ' 機能説明  ：入力制限はプログラマブルです！
    ' 備考      ：
    '-------------------------------------------------------------------------------
    Private Function InputLimitCheck(ByRef paraCSVAry() As String, paraDataCount As Integer) As Boolean
        Dim InputNo As Integer
        Dim InputItem As String
        Dim LimitKey As String
        Dim ItemLimiDr As DataRow
        Try
            'csvの統制が保たれていることを信用する
            If IsNothing(LimitCheckAryLst) Then Return True
            ' Unlike the mandatory check, the first value not found in its allowed list ends the
            ' check for this row with one message.
            For i As Integer = 0 To LimitCheckAryLst.Count - 1
                InputNo = CType(LimitCheckAryLst.Item(i), Integer) - 1
                InputItem = paraCSVAry(InputNo)

                ' The item's definition is looked up by its CSV position. If none is found, the
                ' limit list and the item definitions disagree, and the run stops with an
                ' exception.
                If Not ixml.getColumnDataRow(ItemLimiDr, LimitCheckAryLst.Item(i)) Then
                    Throw New Exception("入力制限処理にて該当の定義が見つかりませんでした")
                End If

                ''タイプ=0を扱うためイレギュラー!!
                LimitKey = ixml.getItemLimitKey(ItemLimiDr)

                ' The item's limit key selects its allowed list in ItemLimitHash, and the match is
                ' an exact string comparison.
                If Not checkItemLimit(LimitKey, InputItem) Then
                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemLimiDr) & "の入力値が一致していません")
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    '''----------------------------------------------------------------------
    ''' <summary>
    ''' 属性変換処理
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''----------------------------------------------------------------------
    Private Function InputAttributeCheck(ByRef paraCSVAry() As String, paraDataCount As Integer) As Boolean
        Try
            ' Checks the value of each used, non-fixed item by its attribute: 1 numeric, 2 date, 9
            ' eight-digit date, and any other value a text-length check. Empty values pass the
            ' numeric and date checks, and the first failure ends the row with one message.
            For i As Integer = 0 To ItemInfoDrAry.Length - 1 '項目ループ
                Dim Attr As Integer
                Dim MaxLen As Integer
                Dim inputType As Integer '入力タイプ
                Dim CSVno As Integer
                Dim UserUsed As Integer

                inputType = ixml.getInputType(ItemInfoDrAry(i))
                UserUsed = ixml.getUserUsed(ItemInfoDrAry(i))
                CSVno = ixml.getCSVno(ItemInfoDrAry(i))

                '固定値のときはスキップ
                If inputType = 1 Then
                    Continue For
                End If

                'UserUsedによって属性チェックを行う/行わないを判定する
                If UserUsed = 0 Then
                    '属性チェックを行わない設定になっているときは次の行にスキップ
                    Continue For
                End If

                Attr = ixml.getItemAttribute(ItemInfoDrAry(i))
                MaxLen = ixml.getItemMaxLength(ItemInfoDrAry(i))
                Dim strInputValue As String

                strInputValue = paraCSVAry(CSVno - 1)
                ' A Nothing entry is only logged, so it passes every attribute check.
                If IsNothing(strInputValue) Then
                    log.DEBUG(CSVno.ToString & ":NULL")
                Else
                    Select Case Attr
                        Case 1 '数値のとき ΩOK!
                            If strInputValue = String.Empty Then
                            Else
                                If Not IsNumeric(strInputValue) Then
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "に数値以外の値が入力されました")
                                    Return False
                                End If

                                '入力された数値が全角であった場合、IsNumericでエラーが起こらないのでここにもエラー処理が必要
                                For move1 As Integer = 0 To strInputValue.Length - 1
                                    ' A character that takes more than one byte in Shift-JIS is
                                    ' full-width, so this rejects full-width digits that IsNumeric
                                    ' lets through.
                                    If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(strInputValue.Substring(move1, 1)) > 1 Then
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "に全角文字が入力されました")
                                        Return False
                                    End If
                                Next

                                '最大長チェック
                                strInputValue = Format(CType(strInputValue, Decimal), "##############0.#####").Replace(".", "")

                                ' The length counted is the digits after formatting: leading zeros
                                ' and the decimal point are removed, at most five decimals are
                                ' kept, and a minus sign counts. Example: 0012.50 becomes 12.5 and
                                ' then 125, length 3; -7 stays -7, length 2.
                                If strInputValue.Length > MaxLen Then
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "が最大入力桁数を超えています。最大" & MaxLen & "桁です。")
                                    Return False
                                End If
                            End If
                        Case 2 '日付のとき ΩOK!
                            Try
                                If strInputValue = String.Empty Then Exit Try
                                ' Any string that VB can convert to Date passes, so the accepted
                                ' formats follow the current culture.
                                Dim dtTemp As Date = CType(strInputValue, Date)
                            Catch ex As Exception
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力日付が正しくありません")
                                Return False
                            End Try
                        Case 9 '日付のとき(YYYYMMDD形式) ΩOK！
                            If strInputValue = String.Empty Then
                            Else
                                If Not IsNumeric(strInputValue) Then
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力日付が正しくありません")
                                    Return False
                                Else
                                    ' A value that is numerically zero skips the date checks and
                                    ' passes; any other value must be exactly 8 characters.
                                    If CType(strInputValue, Double) <> 0 Then
                                        Try
                                            If strInputValue.Length = 8 Then
                                                ' Eight characters ABCDEFGH are rearranged as
                                                ' ABCD/EF/GH and then converted to Date, so the
                                                ' conversion rejects an impossible month or day.
                                                strInputValue = strInputValue.Substring(0, 4) & "/" & _
                                                                strInputValue.Substring(4, 2) & "/" & _
                                                                strInputValue.Substring(6, 2)
                                            Else
                                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力形式が[YYYYMMDD]形式ではありません")
                                                Return False
                                            End If
                                            Dim dtTemp As Date
                                            '入力された数値が全角であった場合、IsNumericでエラーが起こらないのでここにもエラー処理が必要
                                            For move1 As Integer = 0 To strInputValue.Length - 1
                                                If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(strInputValue.Substring(move1, 1)) > 1 Then
                                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "に全角文字が入力されました")
                                                    Return False
                                                End If
                                            Next

                                            dtTemp = CType(strInputValue, Date)

                                        Catch ex As Exception
                                            ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力日付が正しくありません")
                                            Return False
                                        End Try

                                    End If
                                End If
                            End If
                        Case Else
                            '最大長チェック
                            If strInputValue.Length > MaxLen Then
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "が最大文字数を超えています。最大" & MaxLen & "文字です。")
                                Return False
                            End If
                    End Select
                End If
            Next


        Catch ex As Exception
            Throw New Exception(paraDataCount.ToString & "行目で想定外エラー" & vbCrLf & ex.Message & ex.StackTrace)
        End Try
        Return True

    End Function


    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' オブジェクトのDBNULLチェック
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function chkDBnull(ByVal obj As Object) As String
        ' Nothing, DBNull and values that cannot convert to String all become an empty string, so
        ' relation keys built from this function do not throw on absent values.
        Try
            If IsNothing(obj) Then
                Return ""
            End If
            If IsDBNull(obj) Then
                Return ""
            Else
                Return CType(obj, String)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力制限に使用するグループDBデータセットを作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function setGroupDBDataset() As Boolean
        ' For every DB group in the definition, loads the rows selected by its SQL ID into a
        ' DataSet. The DataSet is stored in ItemLimitDBDsHash under the group name, for
        ' getLimitKey to read column values from. Returns False when no groups are defined.
        Dim DBEng As clsBaseEngine
        Try
            Dim DBAry() As DataRow
            Dim conditionHash As New WeldeVio.IT2EXHashTable
            Dim OrderHash As New WeldeVio.IT2EXHashTable
            Dim SQL As String
            Dim tmpDs As DataSet
            Dim TF As Boolean

            tmpDs = New DataSet

            TF = True
            ' The hash is recreated before the group lookup, so a False return still leaves an
            ' empty hash. A type 1 limit then fails in getLimitKey with the unknown-group message.
            ItemLimitDBDsHash = New Hashtable

            If Not ixml.getLimitDBGroupAry(DBAry) Then
                Return False
            End If
            Dim TableName As String

            '定義群をループ
            For DBcnt As Integer = 0 To DBAry.Length - 1
                'DBエンジン起動
                DBEng = DBEctl.getEngine(ixml.getLimitDBEngine(DBAry(DBcnt)))
                If IsNothing(DBEng) Then
                    Throw New IT2InOutException(ixml.getLimitDBEngine(DBAry(DBcnt)) & "のDBエンジンがDBエンジンコントロールに設定されていません")
                End If
                ' TF records whether this method started the engine. Only engines started here are
                ' stopped again, whether on error or after the group is loaded.
                If DBEng.engineStatus = False Then
                    If Not DBEng.engineStart(True) Then
                        Throw New IT2InOutException(DBEng.ERR_MSG)
                    End If
                    TF = True
                    log.DEBUG(strParentDBEName & "エンジンを起動しました")
                Else
                    TF = False
                    log.DEBUG(strParentDBEName & "エンジンは既に起動しています")
                End If

                'SQLを作成してデータセットを作る

                Dim dataDr As DataRow = Nothing

                '作成したＳＱＬからテーブル定義（DataRowを作成）
                If Not DBEng.makeDataRowSelect(dataDr, ixml.getLimitDBSQLID(DBAry(DBcnt))) OrElse IsNothing(dataDr) Then
                    If TF Then
                        If Not DBEng.engineStop Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(DBEng.ERR_MSG)
                End If
                'ＳＱＬからテーブル名を取得
                Dim sqlxml As New ZenmeRa.clsSqlXml
                Dim sqlEdit As New ZenmeRa.clsSQLEdit
                TableName = sqlxml.getTableName(dataDr)
                'データセットを作成するためのSQLをつくる
                conditionHash.Clear()
                ' The select is narrowed to this instance's chain and user codes only when the
                ' group asks for it; otherwise the whole table is read.
                If ixml.getLimitChainWhere(DBAry(DBcnt)) Then
                    conditionHash.Add(DBEng.getChainCodeDBColumn(TableName), strChainCode)
                End If
                If ixml.getLimitUserWhere(DBAry(DBcnt)) Then
                    conditionHash.Add(DBEng.getUserCodeDBColumn(TableName), strUserCode)
                End If
                If ixml.getLimitChainWhere(DBAry(DBcnt)) Or ixml.getLimitUserWhere(DBAry(DBcnt)) Then
                    SQL = sqlEdit.makeSQLSelect(dataDr, conditionHash, OrderHash, "")
                Else
                    SQL = sqlEdit.makeSQLSelect(dataDr, "")
                End If

                dataDr = Nothing

                If SQL = String.Empty Then
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL作成失敗")
                    If TF Then
                        If Not DBEng.engineStop Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(DBEng.ERR_MSG)
                End If

                If Not DBEng.getDataDataSet(tmpDs, TableName, SQL) Then
                    If TF Then
                        If Not DBEng.engineStop Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL実行失敗")
                    Throw New IT2InOutException(DBEng.ERR_MSG)
                End If

                ' Hashtable.Add throws on a repeated key, so each group name may appear only once.
                ItemLimitDBDsHash.Add(ixml.getLimitGroupName(DBAry(DBcnt)), tmpDs)
                ' Clearing tmpDs keeps the next group from filling the DataSet that is now stored
                ' in the hash.
                tmpDs = Nothing

                If TF Then
                    If Not DBEng.engineStop Then
                        log.ERR("DBエンジンストップに失敗しました")
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            'DBエンジンはストップさせないほうがいい
            'でも、ロールバックするならストップさせるべき）
            Throw ex
        End Try
    End Function


    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力制限定義から制限リストを作成する
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function getLimitKey() As Boolean
        ' Builds ItemLimitHash, with one ArrayList of allowed strings per limit key. Type 0 holds
        ' the single fixed value, type 1 every value of a column in a loaded DB group, and type 2
        ' the codes from a code-list XML. Other types store an empty list, and a repeated key
        ' throws.
        Try
            Dim LimitDr() As DataRow
            Dim LimitAryLst As New ArrayList

            If Not ixml.getLimitList(LimitDr) Then
                Return False
            End If

            'トータルの制限定義情報用Hash生成
            ItemLimitHash = New Hashtable

            '制限名用変数
            Dim LimitKey As String
            '制限タイプ
            Dim LimitType As Integer

            Dim GroupKey As String
            Dim ColKey As String
            Dim DBds As DataSet
            Dim FndDr() As DataRow

            Dim XmlFile As String
            Dim codeKey As String
            Dim clsxml As WeldeVio.clsCodeListXml

            For LimitCount As Integer = 0 To LimitDr.Length - 1
                LimitAryLst = New ArrayList

                LimitKey = ixml.getLimitKey(LimitDr(LimitCount))
                LimitType = ixml.getLimitType(LimitDr(LimitCount))

                If ItemLimitHash.Contains(LimitKey) Then
                    Throw New IT2InOutException("ItemLimitのキーが重複して設定されています")
                End If

                Select Case LimitType
                    Case 0
                        'タイプ０はLimitAryLstの要素は１個状態（１個めに定義をいれる）
                        LimitAryLst.Add(ixml.getLimitFixedValue(LimitDr(LimitCount)))
                    Case 1
                        GroupKey = ixml.getLimitDBGroup(LimitDr(LimitCount))
                        ColKey = ixml.getLimitDBColumn(LimitDr(LimitCount))

                        If ItemLimitDBDsHash.Contains(GroupKey) Then
                            '次のグループでキーを検索
                            DBds = CType(ItemLimitDBDsHash(GroupKey), DataSet)
                            ' All rows of the group DataSet are taken. Values are converted with
                            ' ToString, so a DBNull becomes an empty string in the list.
                            FndDr = DBds.Tables(0).Select()

                            'キーにカラム名を設定
                            For i As Integer = 0 To FndDr.Length - 1
                                'タイプ１はLimitLstにデータをボコボコ入れてく
                                'Limitkeyがかぶっているとインデキササー教死体が出る。
                                LimitAryLst.Add(FndDr(i).Item(ColKey).ToString)
                            Next
                        Else
                            Throw New IT2InOutException("ItemLimitに使用していないDBグループ名が使用されています")
                        End If
                    Case 2
                        'XML
                        XmlFile = ixml.getLimitXmlFile(LimitDr(LimitCount))
                        codeKey = ixml.getLimitXmlKey(LimitDr(LimitCount))
                        ' The code-list file is resolved in the XML folder, and getCodeList's
                        ' result for the key is appended as the allowed values.
                        clsxml = New WeldeVio.clsCodeListXml(Path.Combine(strXmlDir, XmlFile))
                        If Not clsxml.initCodeList Then
                            Throw New IT2InOutException(clsxml.ERR_MSG)
                        End If
                        LimitAryLst.AddRange(clsxml.getCodeList(codeKey, False))

                        clsxml = Nothing

                    Case Else
                        '無視
                        '配列が空、＝制限なし
                        '0件であることが制限なしを意味する
                End Select
                'トータルのHashに登録
                '0件の場合でもからのオブジェクトを格納することに意味があります
                ItemLimitHash.Add(LimitKey, LimitAryLst)
            Next

            ' The group DataSets are released once their values are copied into lists; only
            ' ItemLimitHash is kept for checking.
            ItemLimitDBDsHash = Nothing

        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力制限用のハッシュテーブルを作成
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function setItemLimitData() As Boolean

        ' The group DataSets must exist before getLimitKey runs, because type 1 limits read their
        ' values from them. A False from getLimitKey is passed on as no limits.
        Try
            'グループDBデータセットの作成
            If Not setGroupDBDataset() Then
                log.DEBUG("[IN_SET_ITEM_LIMIT]--- DBグループは定義されていません")
            End If

            'リミットの作成
            If Not getLimitKey() Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力制限に値が設定されているかどうか
    ''' </summary>
    ''' <param name="strLimitKey">制限名称KEY</param>
    ''' <param name="strValue">設定されているか検索する値</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function checkItemLimit(ByVal strLimitKey As String, ByVal strValue As String) As Boolean
        ' With no ItemLimitHash, every value is accepted. With one, the key must exist or an
        ' exception stops the run, and the result is whether the list contains the value exactly.
        Try
            '制限定義が設定されていない場合はTrueを返す。
            If Not IsNothing(ItemLimitHash) Then
                If Not ItemLimitHash.Contains(strLimitKey) Then
                    Throw New IT2InOutException("設定されていない入力制限キーが指定されました")
                End If

                Dim tempItemLimit As New ArrayList
                tempItemLimit = CType(ItemLimitHash(strLimitKey), ArrayList)

                checkItemLimit = tempItemLimit.Contains(strValue)
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Holds the last value returned by getIndexNo, kept between calls so the same value is not
    ''' returned twice in a row.
    ''' </summary>
    Private BeforeIndexNo As String
    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 最終時刻をマイクロ秒で返し、インデックス番号を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function getIndexNo() As String
        Try
            getIndexNo = String.Empty

            Dim tmpIndexNo As String

            ' The value is the time to the millisecond as 15 characters (yyMMddHHmmssfff). If it
            ' equals the previous value, the method waits 100 ms and tries again, up to 11 tries;
            ' after the last try the repeated value is returned as it is.
            For i As Integer = 0 To 10
                '現在の時刻をmsまで取得
                tmpIndexNo = Format(Now, "yyMMddHHmmssfff")

                If BeforeIndexNo = tmpIndexNo Then
                    Threading.Thread.Sleep(100)
                Else
                    BeforeIndexNo = tmpIndexNo
                    Exit For
                End If
            Next

            Return tmpIndexNo
        Catch ex As Exception
            ' Any exception yields a fixed 15-character fallback instead of an error.
            Return "000000000000000"
        End Try

    End Function


    '-------------------------------------------------------------------------------
    ' 関数名    ：ViewErrList()
    ' 機能      ：エラーの表示
    ' 返り値    ：なし
    ' 機能説明  ：ダイアログを表示し、ユーザはエラー内容を確認する
    ' 備考      ：
    '-------------------------------------------------------------------------------
    Public Sub ViewErrList()

        ' Shows all collected messages in a modal dialog and disposes the form when the user
        ' closes it.
        ErrListDisp = New frmErrDisp(ErrAryLst)
        ErrListDisp.ShowDialog()
        ErrListDisp.Dispose()

    End Sub

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 最大の順列を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function getMaxIndex() As Decimal

        ' Returns the parent table's highest sequence when it has at least 16 digits, and
        ' NEW_INDEX otherwise. Example: a maximum of 123 gives 1000000000000000, so the first new
        ' parent becomes 1000000000000001.
        Dim ds As New DataSet
        Try

            Const SELECT_MAX_INDEX As String = "SELECT MAX(Right({0} + {1}, 20)) AS INDEX_MAX FROM {2}"
            ' The sequence column, the constant and the table name are substituted into the query.
            ' The database evaluates the Right(...) expression and returns its maximum as
            ' INDEX_MAX.
            Dim sql As String = String.Format(SELECT_MAX_INDEX, strParentSEQ, "100000000000000000000", ixml.getParentTable)
            Dim wSEQ As String = String.Empty
            If Not ParentDBE.getDataDataSet(ds, ixml.getParentTable, sql) Then
                Throw New Exception("getMaxIndex:インデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                Return NEW_INDEX
            Else
                wSEQ = GetStringItem(ds.Tables(0).Rows(0)("INDEX_MAX"))
                ' An empty or DBNull maximum, as for an empty table, also falls back to NEW_INDEX.
                If wSEQ = String.Empty Then Return NEW_INDEX
                If GetDecItem(wSEQ).ToString().Length >= 16 Then
                    Return GetDecItem(wSEQ)
                Else
                    Return NEW_INDEX
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(ds) Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Function

    '''------------------------------------------------------------------------------------
    ''' <summary>
    ''' 現在登録されているインデックス番号の最大値を取得する（入力された日付範囲で）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '''------------------------------------------------------------------------------------
    Private Function getMaxIndexForDB() As Decimal
        ' Runs the same query as getMaxIndex but returns the raw maximum with no 16-digit floor,
        ' or 0 when there are no rows or the value does not parse. InsertDB compares the result
        ' with NEW_INDEX_DB.
        Dim ds As New DataSet
        Try
            Const SELECT_MAX_INDEX As String = "SELECT MAX(Right({0} + {1}, 20)) AS INDEX_MAX FROM {2}"
            Dim sql As String = String.Format(SELECT_MAX_INDEX, strParentSEQ, "100000000000000000000", ixml.getParentTable)
            Dim wSEQ As String = String.Empty
            If Not ParentDBE.getDataDataSet(ds, ixml.getParentTable, sql) Then
                Throw New Exception("getMaxIndexForDB:既存データインデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                Return 0
            Else
                Return GetDecItem(ds.Tables(0).Rows(0)("INDEX_MAX"))
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(ds) Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名    ：GetStringItem()
    ' 機能      ：object -> string 変換処理（NULL/DBNULL指定の場合空文字）
    ' 返り値    ：String
    ' 機能説明  ：
    ' 備考      ：
    '-------------------------------------------------------------------------------
    Private Function GetStringItem(ByVal obj As Object) As String

        Try

            ' Only DBNull is mapped explicitly. For Nothing, ToString throws, and the Catch also
            ' turns that into an empty string.
            If IsDBNull(obj) Then
                Return String.Empty
            End If
            Return obj.ToString()

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    '-------------------------------------------------------------------------------
    ' 関数名    ：GetDecItem()
    ' 機能      ：object -> Decimal 変換処理（ERR zero）
    ' 返り値    ：Decimal
    ' 機能説明  ：
    ' 備考      ：
    '-------------------------------------------------------------------------------
    Private Function GetDecItem(ByVal obj As Object) As Decimal

        Try
            Dim ret As Decimal = 0
            ' Non-numeric text, DBNull and conversion failures all give 0.
            If IsDBNull(obj) Then
                Return 0
            ElseIf Decimal.TryParse(obj, ret) = True Then
                Return ret
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    Private Sub setDataItem(ByRef paraDr As DataRow, ByVal InsColName As String, ByVal objValue As Object)
        ' Empty strings become DBNull for every column type, so an empty CSV field stores a
        ' database NULL rather than an empty string or zero. Other values are assigned as given,
        ' and the DataRow converts them to the column type, throwing for text that does not fit.
        Try
            'DB null解決
            If IsDBNull(objValue) Then
                paraDr.Item(InsColName) = System.DBNull.Value
            Else
                Dim DbDataType As String
                DbDataType = paraDr.Table.Columns(InsColName).DataType.ToString.ToUpper()
                Select Case DbDataType
                    Case "INTEGER", "INT32", "INT16", "DECIMAL", "DOUBLE", "INT64", "SHORT", "LONG"
                        '【データが空のとき】
                        If objValue = String.Empty Then
                            paraDr.Item(InsColName) = System.DBNull.Value
                        Else
                            paraDr.Item(InsColName) = objValue
                        End If
                    Case Else
                        '【データが空のとき】
                        If objValue = String.Empty Then
                            paraDr.Item(InsColName) = System.DBNull.Value
                        Else
                            paraDr.Item(InsColName) = objValue
                        End If
                End Select
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 関数名    ：setMemCSV()
    ' 機能      ：MemCSVにArrayListを格納
    ' 返り値    ：なし
    ' 機能説明  ：
    ' 備考      ：
    '-------------------------------------------------------------------------------
    Public Sub setMemCSV(csvAry As ArrayList)
        Try
            ' Lets a caller supply rows directly instead of reading a file. Each element must be a
            ' String() because the check and mapping loops cast to it, and the list is used as
            ' given, not copied.
            MemCsv = csvAry
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 関数名    ：setDataID()
    ' 機能      ：DataID設定
    ' 返り値    ：なし
    ' 機能説明  ：
    ' 備考      ：
    '-------------------------------------------------------------------------------
    Public Sub setDataID(DataID As String)
        ' Needed before initInputDefineInfo when the file readers, which set the ID themselves,
        ' are not used.
        strDataID = DataID
    End Sub

#End Region

    Private Sub SetCount(ByVal i As String)

        ' Success simply sets Level. Commit becomes Error when the commit type is 0 and otherwise
        ' stays Commit. Error zeroes the insert and update counts and reports every row as failed:
        ' parent errors equal the rows in ParentDs (or InsertCSVCount when there are none), and
        ' child errors equal InsertCSVCount.
        Select Case i
            Case PrivoLia.clsInputConstants.Level.Success
                Level = PrivoLia.clsInputConstants.Level.Success

                'ACC項目無 :1件単位
                'ACC項目有 :テーブル単位（親1レコード件数＝1件）
            Case PrivoLia.clsInputConstants.Level.Commit
                ' The recursive Error call also applies the child mirroring below, which then runs
                ' again here with the same result.
                If ixml.getCommitType = 0 Then
                    '1子エラーはすべてエラーとする
                    SetCount(PrivoLia.clsInputConstants.Level.Error)
                Else
                    Level = PrivoLia.clsInputConstants.Level.Commit
                End If
                '強制終了または処理開始前エラー(?)
            Case PrivoLia.clsInputConstants.Level.Error
                InsertParentCount = 0
                InsertChildCount = 0
                UpdateParentCount = 0
                UpdateChildCount = 0

                ' If ParentDs is Nothing, as after a failure before initData, the count falls back
                ' to the input line count.
                ErrParentCount = If(IsNothing(ParentDs), 0, ParentDs.Tables(0).Rows.Count)
                If ErrParentCount = 0 Then
                    ErrParentCount = InsertCSVCount
                End If
                ErrChildCount = InsertCSVCount
                Level = PrivoLia.clsInputConstants.Level.Error
        End Select

        ' Without a relation, the child counters copy the parent ones, so callers can report
        ' either set.
        If RelationUsedFlg Then

        Else
            InsertChildCount = InsertParentCount
            UpdateChildCount = UpdateParentCount
            ErrChildCount = ErrParentCount
        End If
    End Sub
#End Region
End Class

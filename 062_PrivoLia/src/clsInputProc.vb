' Imports a delimited, literal or fixed-length file under an XML input definition, checks each
' record, maps records onto parent and optional child DataRows, and writes them to the database in
' transactions. InputFile2MemCsv loads the definition, starts the database engines, creates empty
' datasets and reads the file into MemCsv; checkMemCsvInputData, setMemCsv2DataSet and InsertDB
' all depend on that state. With a child table, consecutive records that share a relation key
' become one parent with a generated sequence number and one child per record. InsertDB leaves its
' transactions open for InsertDBcommit or InsertDBRollBack, and SetCount turns outcomes into the
' public counters and Level.
Imports ZenmeRa
Imports IT2ShareInfo
Imports System.Text

Public Class clsInputProc

    Private log As IT2logger.clsLogger
    ''' <summary>
    ''' Engine controller supplied by the caller; the parent, child and limit-group engines are all
    ''' looked up in it by name.
    ''' </summary>
    Private DBEctl As clsDBEngineCtl

    '入力定義情報取得用のクラスオブジェクト
    Private ixml As clsInputXml

    ''' <summary>
    ''' Engines for the parent and child tables. ChildDBE is set only when the definition names a
    ''' child table, and it is the same engine as ParentDBE when both engine names match, in which
    ''' case it is not started a second time.
    ''' </summary>
    Private ParentDBE As clsBaseEngine
    Private ChildDBE As clsBaseEngine

    Private ErrListDisp As frmErrDisp

    Private strParentDBEName As String
    Private strChildDBEName As String

    ''' <summary>
    ''' Hold the 1-based CSV column numbers of required and input-limited items from the definition.
    ''' Either list stays Nothing when none is defined, and the matching check then passes every
    ''' record.
    ''' </summary>
    Private MustCheckAryLst As ArrayList
    Private LimitCheckAryLst As ArrayList

    ''' <summary>
    ''' RelationAryLst lists the parent columns that form the relation key; RelationChildHash maps
    ''' each of those columns to the child column that receives its value.
    ''' </summary>
    Private RelationAryLst As ArrayList
    Private RelationChildHash As Hashtable

    ''' <summary>
    ''' DataParentKey is the relation key of the parent most recently built in setMemCsv2DataSet; a
    ''' record whose key differs starts a new parent. ParentInsertFlg tells whether that parent
    ''' reached ParentDs, and child rows are added only while it is True.
    ''' </summary>
    Private DataParentKey As String
    Private ParentInsertFlg As Boolean = True

    ''' <summary>
    ''' Item definition rows loaded once during initialization; the mapping, attribute check and
    ''' update-merge loops all walk this array.
    ''' </summary>
    Private ItemInfoDrAry() As DataRow
    Private RelationUsedFlg As Boolean = False

    ''' <summary>
    ''' ItemLimitDBDsHash caches one DataSet per limit DB group, keyed by group name, only until
    ''' getLimitKey copies their values out; ItemLimitHash maps each limit key to the ArrayList of
    ''' allowed strings.
    ''' </summary>
    Private ItemLimitDBDsHash As Hashtable
    Private ItemLimitHash As Hashtable

    ''' <summary>
    ''' strChainCode is written into the chain-code column of every parent and child row before
    ''' storing and, like strUserCode, can filter the limit-group queries.
    ''' </summary>
    Private strChainCode As String
    Private strUserCode As String

    '-------------------------------------------------------
    '定数
    '-------------------------------------------------------
    Private Const c_NO_VALUE As String = "NO_VALUE"
    Private Const c_DUMMY_ERR As String = "DUMMY_ERR"

#Region " メンバー変数 "

    ''' <summary>
    ''' Names of the sequence columns that link parent and child rows; for the records of one parent
    ''' both receive the same generated number.
    ''' </summary>
    Private strParentSEQ As String
    Private strChildSEQ As String
    ''' <summary>
    ''' Date columns stamped with dateInsert when new parent and child rows are built.
    ''' </summary>
    Private ParentDateColAry As ArrayList
    Private ChildDateColAry As ArrayList
    ''' <summary>
    ''' Sequence number of the current parent, copied into each following child's sequence column
    ''' until the relation key changes.
    ''' </summary>
    Private lngSeqNo As Decimal
    ''' <summary>
    ''' Values whose rows setErrDataSet moves into the error datasets; that method shows how each
    ''' value is matched to rows.
    ''' </summary>
    Private ErrSeqNoLst As ArrayList

    ''' <summary>
    ''' Column-copy definitions for the parent and child rows, applied to each row after mapping;
    ''' either stays Nothing when none is defined.
    ''' </summary>
    Private DBColumnCopyDrAry() As DataRow
    Private DBColumnCopyChildDrAry() As DataRow

    ''' <summary>
    ''' Starts as the file chosen by the caller and is replaced by the converted CSV path during
    ''' fixed-length import.
    ''' </summary>
    Private strInputFile As String
    Private intInputType As Integer
    Private strDataID As String
    Private strXmlDir As String

    ''' <summary>
    ''' Full paths of the default, user and user fixed-length definition files resolved from the
    ''' in/out definition; the user paths stay empty when no such file is configured.
    ''' </summary>
    Private XmlDefaultFile As String
    Private XmlUserFile As String
    Private XmlUserFixedFile As String

    ''' <summary>
    ''' Each entry is the String() of one non-blank input line, in file order, whose length matches
    ''' the definition's column count.
    ''' </summary>
    Private MemCsv As ArrayList                      'CSV配列
    ''' <summary>
    ''' Zero-based MemCsv indexes of records that failed a check; rebuilt by checkMemCsvInputData
    ''' and reset at the start of setMemCsv2DataSet.
    ''' </summary>
    Private MemCsvErrNoList As ArrayList             'エラー行の配列
    ''' <summary>
    ''' Running count of non-blank lines read, used as the record number in column-count messages;
    ''' nothing in the readers resets it between reads by the same instance.
    ''' </summary>
    Private inputDataCount As Long
    Private HistoryObj As IT2History.clsRegistHistory

    Private parentDBInfo() As DataRow
    Private ChildDBInfo() As DataRow

    Private Const TEXT_SIZE As String = "CHARACTER_MAXIMUM_LENGTH"

    'インデックスの初期値
    Private NEW_INDEX As Decimal = 1000000000000000D
    ''' <summary>
    ''' First sequence number issued by the current setMemCsv2DataSet run; InsertDB refuses to write
    ''' when the table's stored maximum has reached it.
    ''' </summary>
    Private NEW_INDEX_DB As Decimal = 0

#End Region

#Region " パブリック変数 "

    ''' <summary>
    ''' Set when a generated sequence number grows beyond 20 characters in setMemCsv2DataSet.
    ''' </summary>
    Public IndexErrFlag As Boolean = False
    ''' <summary>
    ''' Set when InsertDB stops on the index check, which happens before any transaction is started.
    ''' </summary>
    Public NoRollBackFlag As Boolean = False

    ''' <summary>
    ''' Messages gathered by all checks and by the database phase, shown by ViewErrList; it is
    ''' created in initData, so no check may run before that.
    ''' </summary>
    Public ErrAryLst As ArrayList

    ''' <summary>
    ''' Rows built from the input. Rows moved out by setErrDataSet go into the error datasets, which
    ''' are schema clones of the working ones.
    ''' </summary>
    Public ParentDs As DataSet
    Public ParentErrDs As DataSet
    Public ChildDs As DataSet
    Public ChildErrDs As DataSet

    ''' <summary>
    ''' Insert counters start as the number of rows added to the datasets and are decremented as
    ''' rows fail or turn into updates; SetCount zeroes or mirrors them.
    ''' </summary>
    Public InsertParentCount As Integer
    Public InsertChildCount As Integer
    Public UpdateParentCount As Integer
    Public UpdateChildCount As Integer
    Public InsertCSVCount As Integer
    Public ErrParentCount As Integer
    Public ErrChildCount As Integer

    ''' <summary>
    ''' Outcome level set by SetCount: 0 for success, 1 for partial success when the commit type
    ''' allows it, 9 for failure.
    ''' </summary>
    Public Level As Integer
    ''' <summary>
    ''' Taken once in the constructor, so every add-date and update-date column written by this
    ''' instance carries the same timestamp.
    ''' </summary>
    Public dateInsert As Date

#End Region

#Region " プロパティ（メンバー変数） "
    ''' <summary>
    ''' True when the loaded definition names a child table; meaningful only after
    ''' initInputDefineInfo.
    ''' </summary>
    Public ReadOnly Property TABLE_RELATION_USED() As Boolean
        Get
            Return RelationUsedFlg
        End Get
    End Property

    ''' <summary>
    ''' Both properties read through ixml, so they raise a null reference until initInputDefineInfo
    ''' has built the definition.
    ''' </summary>
    Public ReadOnly Property TABLE_PROC_TYPE() As Integer
        Get
            Return ixml.getProcType
        End Get
    End Property

    Public ReadOnly Property TABLE_COMMIT_TYPE() As Integer
        Get
            Return ixml.getCommitType
        End Get
    End Property
#End Region
#Region "　インスタンス生成メソッド "

    ''' <summary>
    ''' Creates the processor without an input file; InputFile2MemCsv supplies the file later,
    ''' before initData reads it.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraXmlDir As String)
        MyBase.New()
        Me.DBEctl = paraDBE
        log = New IT2logger.clsLogger
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        dateInsert = Now
    End Sub

    ''' <summary>
    ''' Same as the other constructor but also records the input file, which SetInsertCSVCount reads
    ''' if initData is called without InputFile2MemCsv.
    ''' </summary>
    Public Sub New(ByRef paraDBE As clsDBEngineCtl, ByVal paraChainCode As String, ByVal paraUserCode As String, ByVal paraXmlDir As String, ByVal paraInputFile As String)
        MyBase.New()
        Me.DBEctl = paraDBE
        log = New IT2logger.clsLogger
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        dateInsert = Now
        strInputFile = paraInputFile
    End Sub

#End Region

#Region " 初期化処理関連 "

    ''' <summary>
    ''' 入力処理前の初期化処理
    ''' </summary>
    ''' <param name="ProcType"></param>
    ''' <remarks></remarks>
    Public Sub initInputDefineInfo(ByVal ProcType As Integer, ByVal FileType As Integer)

        ' ProcType selects the in/out definition row for strDataID and, when above zero, causes
        ' missing user definition files to be created as copies of the default. FileType picks the
        ' file loaded into ixml: 1 the user file, 2 the user fixed-length file, anything else the
        ' default. strDataID must be set first, by InputFile2MemCsv or setDataID.
        Dim XmlReader As clsInOutXml
        Dim DefineDr As DataRow

        Try
            log.DEBUG("[IN_INIT]+----------- START ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")

            XmlReader = New clsInOutXml
            XmlReader.initReadXml(strXmlDir)
            ' Fetches the definition row for this data ID and process type; the file names it
            ' holds are relative to strXmlDir and are combined with it below.
            XmlReader.getInOutDefineDr(DefineDr, strDataID, ProcType, 1)

            XmlDefaultFile = XmlReader.getDataDefFile(DefineDr)
            XmlUserFile = XmlReader.getDataUsrFile(DefineDr)
            XmlUserFixedFile = XmlReader.getDataUsrFixFile(DefineDr)

            XmlDefaultFile = System.IO.Path.Combine(strXmlDir, XmlDefaultFile)
            ' An empty user or fixed-length file name stays empty instead of becoming the
            ' directory path, and the copy step below relies on that to skip it.
            If XmlUserFile <> String.Empty Then XmlUserFile = System.IO.Path.Combine(strXmlDir, XmlUserFile)
            If XmlUserFixedFile <> String.Empty Then XmlUserFixedFile = System.IO.Path.Combine(strXmlDir, XmlUserFixedFile)

            ' Copies only when the target file is missing, so an existing user definition is left
            ' untouched.
            If ProcType > 0 Then
                '初回時にユーザファイルが存在しなければ作成
                If XmlUserFile <> String.Empty Then  ' <- ###312
                    If IO.File.Exists(XmlUserFile) = False Then
                        System.IO.File.Copy(XmlDefaultFile, XmlUserFile)
                    End If
                End If                               ' <- ###312
                If XmlUserFixedFile <> String.Empty Then   ' <- ###312
                    If IO.File.Exists(XmlUserFixedFile) = False Then
                        System.IO.File.Copy(XmlDefaultFile, XmlUserFixedFile)
                    End If
                End If                                   ' <- ###312
            End If

            Select Case FileType
                Case 1
                    '入力定義XMLオブジェクト化
                    ixml = New clsInputXml(XmlUserFile)
                Case 2
                    '入力定義XMLオブジェクト化
                    ixml = New clsInputXml(XmlUserFixedFile)
                Case Else
                    '入力定義XMLオブジェクト化
                    ixml = New clsInputXml(XmlDefaultFile)
            End Select

            ' If initInputXml returns False the import stops; the message names the default file
            ' whichever file was loaded.
            If ixml.initInputXml = False Then
                Throw New Exception("入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If

            '子テーブル未定義性チェック
            If ixml.getChildTable = String.Empty Then
                RelationUsedFlg = False
                log.DEBUG("[IN_INIT]--- Relation Table なし")
            Else
                RelationUsedFlg = True
                log.DEBUG("[IN_INIT]--- Relation Table あり")
            End If

            'DBエンジンについては、XMLを信用して処理をする。
            '親DBエンジンに対して処理
            strParentDBEName = ixml.getParentDBEngine

            ' An empty parent engine name is fatal, whereas an empty child table only turns the
            ' relation off.
            If strParentDBEName = String.Empty Then
                Throw New Exception("入力定義情報が正しくないため、処理が行えません[ParentDBEngine]")
            End If

            log.DEBUG("[IN_INIT]--- 親エンジンを起動します =" & strParentDBEName)
            ' An engine that is already running is reused as it is; a failed engineStart(True)
            ' aborts with the engine's own message.
            ParentDBE = DBEctl.getEngine(strParentDBEName)
            If ParentDBE.engineStatus = False Then
                If ParentDBE.engineStart(True) = False Then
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
                ' When the child engine name equals the parent's, ChildDBE refers to the running
                ' parent engine and is not started separately.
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
            ' A False result here only means no limit list is defined; definition errors such as a
            ' duplicate limit key or an unknown group throw instead.
            If setItemLimitData() = False Then
                log.DEBUG("[IN_INIT]--- ┗入力制限項目は定義されていません")
            End If

            'Relation情報によりコピーを行う
            If RelationUsedFlg = True Then
                log.DEBUG("[IN_INIT]--- リレーション情報を取得")
                ' RelationAryLst and RelationChildHash are filled by reference here;
                ' setMemCsv2DataSet reads them whenever the relation is in use.
                If ixml.getRelation(RelationAryLst, RelationChildHash) = False Then
                    log.DEBUG("[IN_INIT]--- リレーション情報なし")
                End If

                strParentSEQ = ixml.getParentSEQCol()
                strChildSEQ = ixml.getChildSEQcol()
            Else
                ' Without a relation no sequence numbers are generated and lngSeqNo stays 0.
                lngSeqNo = 0
            End If

            ' Failing to load the item definitions is fatal, because mapping and attribute checks
            ' iterate ItemInfoDrAry.
            If ixml.getColumnDataRowArray(ItemInfoDrAry, 99) = False Then
                Throw New Exception("ITEMの設定情報の取得に失敗しました")
            End If

            '(親)
            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（親）")
            ParentDateColAry = New ArrayList
            If ixml.getParentTableAddDate(ParentDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗格納日付項目は定義されていません（親）")
            End If

            '(子)
            log.DEBUG("[IN_INIT]--- 格納日付項目一覧の取得（子）")
            ChildDateColAry = New ArrayList
            If ixml.getChildTableAddDate(ChildDateColAry) = False Then
                log.DEBUG("[IN_INIT]--- ┗格納日付項目は定義されていません（子）")
            End If

            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（親）")
            If ixml.getDBColumnCopyList(DBColumnCopyDrAry, 0) = False Then      '(親)
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（親）")
            End If

            log.DEBUG("[IN_INIT]--- DB項目コピー情報取得（子）")
            If ixml.getDBColumnCopyList(DBColumnCopyChildDrAry, 1) = False Then '(子)
                log.DEBUG("[IN_INIT]--- ┗DB項目コピー項目は定義されていません（子）")
            End If
            log.DEBUG("[IN_INIT]+----------- E N D ♪└|∵|┐♪└|∵|┘♪┌|∵|┘♪  -----------+")
        Catch iex As IT2InOutSystemException
            log.DEBUG("[Exception!!][IN_INIT]" & iex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & iex.StackTrace)
            ' The system exception is reported together with its inner exception's message and
            ' stack trace; any other exception is wrapped with its own trace below.
            Throw New Exception("システムエラー" & vbCrLf & iex.Message & vbCrLf & vbCrLf & iex.InnerException.Message & vbCrLf & iex.InnerException.StackTrace)
        Catch ex As Exception
            log.DEBUG("[Exception!!][IN_INIT]" & ex.Message)
            log.DEBUG("[Exception!!][IN_INIT]" & ex.StackTrace)
            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty in-memory tables the import fills and resets the error list and insert
    ''' counters. It needs ParentDBE, ChildDBE and ixml from initInputDefineInfo, and strInputFile
    ''' for the line count.
    ''' </summary>
    Public Sub initData()

        Try
            log.DEBUG("[IN_INIT_DB]+----------- START ＼(o￣∇￣o)/  -----------+")

            ParentDs = New DataSet
            ' Creates a dataset with the parent table's columns and the definition's parent key,
            ' ready to take rows built in setMemCsv2DataSet.
            If ParentDBE.getNullDataset(ParentDs, _
                                ixml.getParentTable, _
                                ixml.getParentKey) = False Then
                Throw New Exception("DBエンジンエラー:" & ParentDBE.ERR_MSG)
            End If

            ParentErrDs = New DataSet
            ' Clone copies only the schema, so the error tables start empty and accept ItemArray
            ' copies of rows removed from the working tables.
            ParentErrDs = ParentDs.Clone

            'データ型取得
            ParentDBE.getDBctl.GetMDBTableInfo(ixml.getParentTable, parentDBInfo)

            If RelationUsedFlg = True Then

                ChildDs = New DataSet
                If ChildDBE.getNullDataset(ChildDs, _
                            ixml.getChildTable, _
                            ixml.getChildKey) = False Then
                    Throw New Exception("DBエンジンエラー:" & ChildDBE.ERR_MSG)
                End If
                ChildErrDs = New DataSet
                ChildErrDs = ChildDs.Clone

                'データ型取得
                ChildDBE.getDBctl.GetMDBTableInfo(ixml.getChildTable, ChildDBInfo)

            End If

            'インデックス生成
            ErrSeqNoLst = New ArrayList()

            ErrAryLst = New ArrayList()
            InsertParentCount = 0
            InsertChildCount = 0
            InsertCSVCount = 0

            ' Adds the number of non-blank lines of the input file to InsertCSVCount, which was
            ' just zeroed; SetCount(9) reports that number as the error total.
            SetInsertCSVCount()

            log.DEBUG("[IN_INIT_DB]+----------- E N D ＼(o￣∇￣o)/  -----------+")
        Catch ex As Exception
            log.DEBUG("[Exception!!][initInputProc]" & ex.Message)
            log.DEBUG("[Exception!!][initInputProc]" & ex.StackTrace)
            Throw New Exception("想定外エラー：[initInputProc]:" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the input file as Shift_JIS and adds one to InsertCSVCount for each line that is not
    ''' blank after Trim; lines "", "a,b", "   " and "c" add 2. The reader is closed in Finally.
    ''' </summary>
    Public Function SetInsertCSVCount() As Integer

        Dim sr As System.IO.StreamReader

        Try
            sr = New System.IO.StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' Do ... Loop While reads one line before testing Peek, so an empty file yields a
            ' single Nothing, which Trim turns into an empty string that is not counted.
            Do
                If Trim(sr.ReadLine) <> String.Empty Then
                    InsertCSVCount += 1
                End If
            Loop While sr.Peek() >= 0

        Catch ex As Exception
            Throw ex
        Finally
            sr.Close()
        End Try

    End Function

#End Region

#Region " ファイル入力メモリ化処理関連 "

    ''' <summary>
    ''' Entry point for an import: records the file, data ID and input type, rejects a missing or
    ''' zero-byte file, then runs initialization and the reader for the type. Type 0 uses the
    ''' default definition, type 1 the user definition, and type 2 the user fixed-length definition
    ''' after conversion to CSV.
    ''' </summary>
    Public Sub InputFile2MemCsv(ByVal paraFilePath As String, ByVal paraDataID As String, ByVal paraInputType As Integer)

        Try
            log.DEBUG("----------  ファイル入力メモリ化処理開始  ------------------")

            '画面から受け渡し
            strInputFile = paraFilePath
            intInputType = paraInputType
            strDataID = paraDataID

            ' These checks run before any initialization, so a bad path fails without starting an
            ' engine.
            If IO.File.Exists(strInputFile) = False Then
                Throw New IT2InOutException("指定されたファイルは存在しません" & vbCrLf & strInputFile)
            End If

            Dim fl As New System.IO.FileInfo(strInputFile)
            If fl.Length = 0 Then
                Throw New IT2InOutException("指定されたファイルは０バイトファイルです" & vbCrLf & strInputFile)
            End If

            Select Case intInputType
                Case 0          '0:csv
                    initInputDefineInfo(0, 0)
                    initData()
                    OnlineFlatCsv2MemCSV()
                Case 1          '1:リテラル
                    initInputDefineInfo(1, 1)
                    initData()
                    InputFlat2MemCsv(0)
                Case 2          '2:固定長
                    ' initData counts the lines of the original fixed-length file here, before
                    ' Fixed2MemCsv switches strInputFile to the converted CSV.
                    initInputDefineInfo(1, 2)
                    initData()
                    Fixed2MemCsv()
                Case Else
                    Throw New Exception("システムエラー：入力データタイプの指定がおかしいので処理ができません")
            End Select

            log.DEBUG("----------  ファイル入力メモリ化処理終了  ------------------")

        Catch ex As Exception

            ' SetCount(9) zeroes the counters and reports every line as an error; it handles
            ' ParentDs being Nothing when the failure came before initData.
            SetCount(CStr(9))
            log.DEBUG("[Exception!!][InputFile2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][InputFile2MemCsv]" & ex.StackTrace)

            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Converts the fixed-length input to a temporary CSV with clsFixConv under the user
    ''' fixed-length definition, points strInputFile at that CSV, and reads it through
    ''' InputFlat2MemCsv(1). Finally deletes the temporary file whether reading succeeded or not,
    ''' ignoring any error from the delete.
    ''' </summary>
    Private Sub Fixed2MemCsv()

        Dim TempFile As String

        Try
            Dim fconv As New clsFixConv(strInputFile, _
                                        XmlUserFixedFile, _
                                        strChainCode, _
                                        strXmlDir)
            If fconv.Fix2Csv() = False Then
                Throw New IT2InOutException(fconv.ERR_MSG)
            End If

            TempFile = fconv.strOutputFile
            ' strInputFile keeps the converted path after this method returns, although Finally
            ' deletes that file.
            strInputFile = fconv.strOutputFile

            fconv = Nothing

            'CSVタイプの入力メモリ登録処理へ
            InputFlat2MemCsv(1)

        Catch iex As IT2InOutException
            Throw iex
        Catch ex As Exception
            '想定外エラー処理
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.Message)
            log.DEBUG("[Exception!!][Fixed2MemCsv]" & ex.StackTrace)

            Throw New Exception("OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                ' When conversion fails TempFile is still Nothing; the Delete then throws and is
                ' swallowed by the empty Catch.
                System.IO.File.Delete(TempFile)
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' オンラインの固定長処理および正常なCSVファイル入力をメモリー化する仕切り
    ''' </summary>
    Private Sub OnlineFlatCsv2MemCSV()

        ' Reads the CSV with the definition already loaded in ixml, splitting each non-blank line
        ' with CSV2StrAry so commas inside double quotes stay in one field, and requires every
        ' record to have exactly the definition's column count.
        Dim sr As System.IO.StreamReader

        Try
            Dim CSVRecord As String
            Dim strCSVary() As String
            Dim common As New clsCommonFunc

            ' MemCsv is replaced, so records from any earlier read are discarded.
            MemCsv = New ArrayList

            sr = New System.IO.StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            Do

                CSVRecord = ""
                ' Each line starts from a new one-element array instead of the previous line's
                ' fields, since MemCsv keeps a reference to every array added to it.
                ReDim strCSVary(0)      '###319

                '１レコード（CSVの１行データをString配列にする）
                CSVRecord = sr.ReadLine()

                ' Trim of Nothing gives an empty string, so a Nothing from ReadLine is skipped
                ' like a blank line; blank lines also do not advance inputDataCount, so record
                ' numbers count non-blank lines only.
                If Trim(CSVRecord) = String.Empty Then
                    '空行の場合、インポートを行わない
                Else
                    'レコードをカウント
                    inputDataCount += 1

                    'CSVにてダブルコーテーション範囲のカンマは、1配列として格納する。

                    If common.CSV2StrAry(CSVRecord, strCSVary, strChainCode, strXmlDir) = False Then
                        '想定外エラー
                        Throw New Exception(inputDataCount.ToString & _
                                            "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If

                    '配列数が少なければエラー
                    If strCSVary.Length < ixml.getCsvInfoLength Then
                        '配列数が違う場合
                        Throw New IT2InOutException(inputDataCount.ToString & _
                                            "行目のデータは項目数が足りません。データ項目数=" & _
                                            ixml.getCsvInfoLength() & _
                                            "個　入力ファイルデータ項目数=" & strCSVary.Length & "個")
                    ElseIf strCSVary.Length > ixml.getCsvInfoLength Then
                        '多かったら
                        Throw New IT2InOutException(inputDataCount.ToString & _
                                            "行目のデータは項目数が多すぎます。データ項目数=" & _
                                            ixml.getCsvInfoLength() & _
                                            "個　入力ファイルデータ項目数=" & strCSVary.Length & "個")
                    End If

                    ' Only records whose field count equals getCsvInfoLength reach this point;
                    ' with a 10-column definition, 9 fields raise the too-few message and 11 the
                    ' too-many message, each naming the record and both counts, and the whole read
                    ' stops.
                    MemCsv.Add(strCSVary)
                End If
            Loop While sr.Peek() >= 0

            sr.Close()

        Catch iex As IT2InOutSystemException
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & iex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & iex.StackTrace)
            Throw New Exception("システムエラー" & vbCrLf & iex.Message & vbCrLf & vbCrLf & iex.InnerException.Message & vbCrLf & iex.InnerException.StackTrace)
        Catch iex As IT2InOutException
            ' IT2InOutException passes through unwrapped, so its user-facing message reaches the
            ' caller as it is.
            Throw iex
        Catch ex As Exception
            '想定外エラー処理
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)

            Throw New Exception("想定外エラー：OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                sr.Close()
            Catch ex As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' リテラルファイルをメモリー化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InputFlat2MemCsv(Optional ByVal DataInFileType As Integer = 0)

        ' Reloads ixml from the user definition, or for DataInFileType 1 from the user
        ' fixed-length definition, and then reads the file the same way OnlineFlatCsv2MemCSV does.
        ' The reload replaces the definition from initInputDefineInfo only after initInputXml
        ' succeeds; otherwise ixml keeps its value and the read stops.
        Dim sr As System.IO.StreamReader

        Try
            Dim CSVRecord As String
            Dim strCSVary() As String

            Dim common As New clsCommonFunc

            '#### Rni1H1-025 Start
            '入力用DefineXMLのバックアップコピーがないならば、バックアップコピーする
            If System.IO.File.Exists(XmlUserFile) = False Then
                ' Creates the user definition from the default when it is missing, so the load
                ' below always has a file to open.
                System.IO.File.Copy(XmlDefaultFile, XmlUserFile)
            End If

            '入力定義XMLオブジェクト化
            Dim preIXml As clsInputXml
            preIXml = New clsInputXml(XmlUserFile)

            '#### Rni1H1-027 Start
            If DataInFileType = 1 Then        '固定長
                ' For fixed-length data the user definition object is dropped and the fixed-length
                ' one is loaded instead; its column count must match the CSV produced by the
                ' conversion.
                preIXml = Nothing

                preIXml = New clsInputXml(XmlUserFixedFile)
            End If
            '#### Rni1H1-027 End

            If preIXml.initInputXml = True Then
                ' The column-count check below and all later stages use this newly loaded
                ' definition.
                ixml = preIXml
            Else
                Throw New Exception("ユーザ定義の入力定義情報がありませんでした" & vbCrLf & XmlDefaultFile)
            End If

            '入力ファイルをメモリーに格納
            MemCsv = New ArrayList

            '読み込みファイル指定
            sr = New System.IO.StreamReader(strInputFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            Do

                CSVRecord = ""
                ' As in OnlineFlatCsv2MemCSV, every line gets a new array so MemCsv entries are
                ' not shared.
                ReDim strCSVary(0)      '###319

                '１レコード（CSVの１行データをString配列にする）
                CSVRecord = sr.ReadLine()

                If Trim(CSVRecord) = String.Empty Then
                    '空行の場合、インポートを行わない
                Else
                    'レコードをカウント
                    inputDataCount += 1

                    'CSVにてダブルコーテーション範囲のカンマは、1配列として格納する。

                    If common.CSV2StrAry(CSVRecord, strCSVary, strChainCode, strXmlDir) = False Then
                        '想定外エラー
                        Throw New Exception(inputDataCount.ToString & _
                                            "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If

                    '配列数が少なければエラー
                    If strCSVary.Length < ixml.getCsvInfoLength Then
                        '配列数が違う場合
                        Throw New IT2InOutException(inputDataCount.ToString & _
                                            "行目のデータは項目数が足りません。データ項目数=" & _
                                            ixml.getCsvInfoLength() & _
                                            "個　入力ファイルデータ項目数=" & strCSVary.Length & "個")
                    ElseIf strCSVary.Length > ixml.getCsvInfoLength Then
                        '多かったら
                        Throw New IT2InOutException(inputDataCount.ToString & _
                                            "行目のデータは項目数が多すぎます。データ項目数=" & _
                                            ixml.getCsvInfoLength() & _
                                            "個　入力ファイルデータ項目数=" & strCSVary.Length & "個")
                    End If

                    ' Field counts must match exactly, as in OnlineFlatCsv2MemCSV; the first
                    ' mismatching record stops the whole read.
                    MemCsv.Add(strCSVary)
                End If
            Loop While sr.Peek() >= 0

            sr.Close()

        Catch iex As IT2InOutSystemException
            ' Unlike OnlineFlatCsv2MemCSV, exceptions here are wrapped without being logged first.
            Throw New Exception("システムエラー" & vbCrLf & iex.Message & vbCrLf & vbCrLf & iex.InnerException.Message & vbCrLf & iex.InnerException.StackTrace)
        Catch iex As IT2InOutException
            Throw iex
        Catch ex As Exception
            '想定外エラー処理
            Throw New Exception("想定外エラー：InputFlat2MemCsv:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                sr.Close()
            Catch ex As Exception

            End Try
        End Try
    End Sub

#End Region

#Region " 入力データチェック関連 "

    ''' <summary>
    ''' Runs the required, limit and attribute checks on each MemCsv record in that order; a record
    ''' that fails one check skips the later ones, so its messages come from the first failing
    ''' check. Record numbers in messages are 1-based positions among non-blank lines. Any failure
    ''' calls SetCount(9) and returns False; True means every record passed.
    ''' </summary>
    Public Function checkMemCsvInputData() As Boolean

        Dim i As Integer, csvAry() As String

        Try
            log.DEBUG("----------  入力データチェック処理開始  ------------------")

            MemCsvErrNoList = New ArrayList

            ' ErrAryLst must already exist at this point, which initData ensures.
            If IsNothing(MemCsv) Then
                ErrAryLst.Add("入力されたファイルが正しくありません")
                Return False
            End If

            For i = 0 To MemCsv.Count - 1

                ' The array is the one held in MemCsv, so values rewritten by InputDataCheck stay
                ' in MemCsv for the mapping stage.
                csvAry = DirectCast(MemCsv(i), String())

                If InputDataCheck(csvAry, i + 1) = False Then               '必須項目チェック 
                    MemCsvErrNoList.Add(i)                                  'エラー行をエラーリストに追加
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェックでエラー")
                Else
                    log.DEBUG("[IN_CSV_2_DB]--- 必須項目チェック終了")

                    If InputLimitCheck(csvAry, i + 1) = False Then          '入力制限チェック
                        MemCsvErrNoList.Add(i)                              'エラー行をエラーリストに追加
                        log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェックでエラー")
                    Else
                        log.DEBUG("[IN_CSV_2_DB]--- 入力制限チェック終了")

                        If InputAttributeCheck(csvAry, i + 1) = False Then  '属性チェック
                            MemCsvErrNoList.Add(i)                          'エラー行をエラーリストに追加
                            log.DEBUG("[IN_CSV_2_DB]--- 属性チェックでエラー")
                        Else
                            log.DEBUG("[IN_CSV_2_DB]--- 属性チェック終了")
                        End If
                    End If
                End If
            Next

            ' Failing records are collected first; then the import as a whole is judged failed,
            ' zeroing the counters through SetCount(9).
            If MemCsvErrNoList.Count > 0 Then

                SetCount(CStr(9))
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New Exception("checkMemCsvInputData:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Moves the rows linked to each entry of ErrSeqNoLst from the working datasets into the error
    ''' datasets, copying values through ItemArray and decrementing the insert counters. With a
    ''' relation, parent and child rows are matched by the text of their sequence columns; without
    ''' one, an entry is read as a 1-based row position in ParentDs.
    ''' </summary>
    Private Function setErrDataSet() As Boolean

        Try
            Dim ParentDr As DataRow
            Dim ErrNewPRow As DataRow
            Dim ChildDrAry() As DataRow

            'エラー項目が見つかった場合、エラー値が入力されているRowから優先で
            For idx As Integer = ErrSeqNoLst.Count - 1 To 0 Step -1

                ' The outer loop runs from the end of ErrSeqNoLst, so with entries added in
                ' ascending order a later row is removed before an earlier one and pending
                ' positions do not shift. With a relation, a sequence number listed twice finds no
                ' rows on its second visit.
                If RelationUsedFlg = True Then
                    '親データセットからシーケンス一致
                    ChildDrAry = ParentDs.Tables(0).Select(strParentSEQ & "='" & ErrSeqNoLst(idx) & "' ")

                    If Not IsNothing(ChildDrAry) Then
                        If ChildDrAry.Length <> 0 Then
                            '紐づくデータがある場合、親をエラーテーブルに追加、削除
                            For i As Integer = ChildDrAry.Length - 1 To 0 Step -1
                                ' Select returns an array, so removing rows from the table while
                                ' walking it backward leaves the array intact.
                                ParentDr = ChildDrAry(i)

                                ErrNewPRow = ParentErrDs.Tables(0).NewRow
                                ' ItemArray copies values only, so the new error row is
                                ' independent of the row removed next.
                                ErrNewPRow.ItemArray = ParentDr.ItemArray

                                ParentErrDs.Tables(0).Rows.Add(ErrNewPRow)
                                ParentDs.Tables(0).Rows.Remove(ParentDr)

                                InsertParentCount -= 1
                            Next
                        End If
                    End If

                    If RelationUsedFlg = True Then
                        '子側
                        ChildDrAry = Nothing
                        'エラー値存在する部分
                        ChildDrAry = ChildDs.Tables(0).Select(strChildSEQ & "='" & ErrSeqNoLst(idx) & "' ")
                        If Not IsNothing(ChildDrAry) Then
                            If ChildDrAry.Length <> 0 Then
                                '紐づくデータがある場合、子をエラーテーブルに追加、削除
                                For i As Integer = ChildDrAry.Length - 1 To 0 Step -1
                                    ParentDr = ChildDrAry(i)
                                    ErrNewPRow = ChildErrDs.Tables(0).NewRow
                                    ErrNewPRow.ItemArray = ParentDr.ItemArray

                                    ChildErrDs.Tables(0).Rows.Add(ErrNewPRow)
                                    ChildDs.Tables(0).Rows.Remove(ParentDr)
                                    InsertChildCount -= 1
                                Next
                            End If
                        End If
                    End If
                Else
                    ' Without a relation the entry minus one is the row index: entry 3 moves the
                    ' third row of ParentDs.
                    ParentDr = ParentDs.Tables(0).Rows((ErrSeqNoLst(idx) - 1))
                    ErrNewPRow = ParentErrDs.Tables(0).NewRow
                    ErrNewPRow.ItemArray = ParentDr.ItemArray

                    ParentErrDs.Tables(0).Rows.Add(ErrNewPRow)
                    ParentDs.Tables(0).Rows.Remove(ParentDr)
                    InsertParentCount -= 1
                End If

            Next

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns each MemCsv record into a new parent row and, with a relation, a child row: columns
    ''' are filled from the item definitions, column copies are applied, date columns stamped, and
    ''' children linked to the current parent through the relation columns and sequence number.
    ''' Returns False on sequence overflow or a failed parent add, with the message in ErrAryLst,
    ''' and True after setErrDataSet. Needs initData's datasets and a filled MemCsv.
    ''' </summary>
    Public Function setMemCsv2DataSet() As Boolean

        Dim ParentDr As DataRow
        Dim ChildDr As DataRow
        Dim TmpParentKey As String

        Dim iType As Integer
        Dim iCsvNo As Integer
        Dim iColName As String
        Dim iRelationType As Integer
        Dim MaxIndex As Decimal = 0

        ' Cleared on each call so the caller sees only this run's overflow.
        IndexErrFlag = False

        Try

            log.DEBUG("[IN_CSV_2_DB_RECORD]+----------- START (*^o^*)  -----------+")

            ' Sequence numbers continue from the stored maximum: if getMaxIndex returns
            ' 1000000000000041, NEW_INDEX_DB becomes 1000000000000042 and so does the first new
            ' parent's sequence number.
            If RelationUsedFlg = True Then

                '前処理として、現在発番済みの最大値を設定さている必要あり。
                MaxIndex = getMaxIndex()

                'シーケンスカウンタ
                NEW_INDEX_DB = MaxIndex + 1

            End If

            MemCsvErrNoList = New ArrayList

            Dim csvAry() As String
            Dim dbctr As Integer

            '-------------------------------------------------
            '入力CSVの行数分回す
            For i As Integer = 0 To MemCsv.Count - 1
                'CSVの内容（行）
                csvAry = DirectCast(MemCsv(i), String())

                'データーからRowを生成
                ParentDr = ParentDs.Tables(0).NewRow
                ' ChildDr exists only with a relation, and each child-side assignment below is
                ' guarded by RelationUsedFlg.
                If RelationUsedFlg = True Then
                    ChildDr = ChildDs.Tables(0).NewRow
                End If

                '---------------------------------------------------
                '項目数分回す
                For k As Integer = 0 To ItemInfoDrAry.Length - 1 'その行のすべての入力項目ごと
                    ' For each item, input type 1 takes the definition's fixed value and any other
                    ' type takes CSV field iCsvNo (1-based); relation type 0 writes the parent row
                    ' and 1 the child row, and items whose user-used flag is 0 are skipped.
                    iType = ixml.getInputType(ItemInfoDrAry(k)) '固定値か項目値か
                    iCsvNo = ixml.getCSVno(ItemInfoDrAry(k)) 'CSV列番号
                    iColName = ixml.getInputDBColumn(ItemInfoDrAry(k))  '項目名
                    iRelationType = ixml.getInputDBRelation(ItemInfoDrAry(k)) 'リレーションタイプ
                    ixml.getItemMust(ItemInfoDrAry(k)) '必須項目情報

                    If ixml.getUserUsed(ItemInfoDrAry(k)) <> 0 Then 'ユーザ使用フラグが使用可の場合

                        If iType = 1 Then '固定値の場合

                            Select Case iRelationType
                                Case 0      '親
                                    ParentDr.Item(iColName) = ixml.getFixedValue(ItemInfoDrAry(k))
                                Case 1      '子
                                    If RelationUsedFlg = True Then
                                        ChildDr.Item(iColName) = ixml.getFixedValue(ItemInfoDrAry(k))
                                    End If

                            End Select
                        Else

                            Select Case iRelationType
                                Case 0      '親
                                    ' setDataItem stores an empty field as DBNull; a required
                                    ' field that was empty has already been replaced by
                                    ' InputDataCheck when that check ran on this array.
                                    setDataItem(ParentDr, iColName, csvAry(iCsvNo - 1))
                                Case 1      '子
                                    If RelationUsedFlg = True Then
                                        setDataItem(ChildDr, iColName, csvAry(iCsvNo - 1))
                                    End If

                            End Select
                        End If

                    End If

                Next

                log.DEBUG("[IN_CSV_2_DB_RECORD]--- マッピング格納終了")

                'DB項目コピーをする場合
                If Not IsNothing(DBColumnCopyDrAry) Then
                    ' Copies run after mapping, so a source can be any column filled above, fixed
                    ' values included; each copy sets the target column of the same row to the
                    ' source column's value.
                    For idx As Integer = 0 To DBColumnCopyDrAry.Length - 1
                        'コピーへの格納
                        ParentDr.Item(ixml.getDBColumnCopyTo(DBColumnCopyDrAry(idx))) _
                             = ParentDr.Item(ixml.getDBColumnCopyFrom(DBColumnCopyDrAry(idx)))
                    Next
                End If
                'コピーへの格納
                If Not IsNothing(DBColumnCopyChildDrAry) Then
                    If RelationUsedFlg = True Then
                        For idx As Integer = 0 To DBColumnCopyChildDrAry.Length - 1
                            ChildDr.Item(ixml.getDBColumnCopyTo(DBColumnCopyChildDrAry(idx))) _
                                 = ChildDr.Item(ixml.getDBColumnCopyFrom(DBColumnCopyChildDrAry(idx)))
                        Next
                    End If
                End If
                log.DEBUG("[IN_CSV_2_DB_RECORD]--- コピー処理終了")

                ' Only a change of key from the previous record starts a new parent: keys A, A, B,
                ' A give three parents, the first with two children. Records with equal keys that
                ' are not adjacent therefore get different sequence numbers.
                If RelationUsedFlg = True Then

                    'リレーションキーが前の行と違う場合、親を追加する。
                    TmpParentKey = ""
                    ' リレーションキー値を代入する
                    For idx As Integer = 0 To RelationAryLst.Count - 1

                        ' The relation key is the relation column values with a null character
                        ' between them, so ("1","23") and ("12","3") differ. Nothing and DBNull
                        ' count as empty text.
                        TmpParentKey = TmpParentKey & If(idx > 0, vbNullChar, String.Empty) & chkDBnull(ParentDr.Item(RelationAryLst(idx)))
                    Next
                    log.DEBUG("親テーブルのリレーション情報取得を終了")
                Else
                    ' Without a relation TmpParentKey stays Nothing, which compares as an empty
                    ' string and so differs from this marker on every record; each record becomes
                    ' its own parent.
                    DataParentKey = "dummy"
                End If

                If TmpParentKey <> DataParentKey Then

                    Try
                        '次のキー比較に備え退避
                        DataParentKey = TmpParentKey

                        If RelationUsedFlg = True Then
                            MaxIndex += 1
                            ' The limit is on the length of the Decimal's text; passing 20
                            ' characters sets IndexErrFlag, reports failure through SetCount(9)
                            ' and stops building.
                            If MaxIndex.ToString.Length > 20 Then
                                ErrAryLst.Add("インデックスが最大値（20桁）を超えました")
                                SetCount(CStr(9))
                                IndexErrFlag = True
                                Return False
                            End If

                            lngSeqNo = MaxIndex

                            ParentDr(strParentSEQ) = lngSeqNo
                        End If

                        'ADDカラム格納（親）
                        For dbctr = 0 To ParentDateColAry.Count - 1
                            ' New parents receive the import timestamp in every configured
                            ' add-date column.
                            ParentDr.Item(ParentDateColAry(dbctr)) = dateInsert
                        Next

                        'データセットに入力
                        ParentDs.Tables(0).Rows.Add(ParentDr)
                        ParentInsertFlg = True

                        'カウンタ
                        InsertParentCount += 1

                        ' A record listed in MemCsvErrNoList passes its parent's sequence number
                        ' to ErrSeqNoLst so setErrDataSet can move the parent and its children.
                        If MemCsvErrNoList.Contains(i) = True Then
                            ErrSeqNoLst.Add(lngSeqNo)
                        End If

                    Catch ex As Exception
                        '同一レコードを一意で判別できないときエラー
                        InsertParentCount -= 1
                        ' A failed Rows.Add ends the whole mapping with False; the number in the
                        ' message is the record's 1-based position in MemCsv.
                        ParentInsertFlg = False
                        ErrAryLst.Add((i + 1).ToString & _
                            "番目のデータにて格納エラーがありました:データが重複しているか、またはデータが不正です。")
                        Return False
                    End Try

                End If

                ' Children attach to the parent whose number is held in lngSeqNo, which persists
                ' across records with the same key; relation values come from this record's parent
                ' row, which carries the same key values, through RelationChildHash.
                If RelationUsedFlg = True AndAlso _
                   ParentInsertFlg = True Then

                    For idx As Integer = 0 To RelationAryLst.Count - 1

                        'リレーションカラム格納（子）
                        ChildDr.Item(RelationChildHash(RelationAryLst(idx))) = _
                            chkDBnull(ParentDr.Item(RelationAryLst(idx)))
                    Next

                    'ADDカラム格納（子）
                    For dbctr = 0 To ChildDateColAry.Count - 1
                        ChildDr.Item(ChildDateColAry(dbctr)) = dateInsert
                    Next

                    'SEQカラム格納（子）
                    ChildDr(strChildSEQ) = lngSeqNo
                    'データセットに入力
                    ChildDs.Tables(0).Rows.Add(ChildDr)

                    InsertChildCount += 1

                    If MemCsvErrNoList.Contains(i) = True Then
                        'エラーシーケンスを保持（あとでエラーリスト用データセットへデータを移す）
                        ErrSeqNoLst.Add(lngSeqNo)
                    End If
                End If
            Next

            ' Rows of flagged sequence numbers leave the working datasets here, before InsertDB
            ' reads them.
            setErrDataSet()
            log.DEBUG("[IN_CSV_2_DB_RECORD]+----------- E N D (*^o^*)  -----------+")

            Return True

        Catch ex As Exception
            SetCount(CStr(9))
            ' The message box is shown before rethrowing, so this path needs an interactive
            ' session.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

            Throw New Exception("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

#End Region

#Region " DB更新処理関連 "

    ''' <summary>
    ''' Writes ParentDs and ChildDs to the database inside transactions and returns 0 all stored, 1
    ''' some stored with duplicates, 2 only duplicates, 3 some stored with errors, 4 errors with
    ''' nothing stored, or 9 for a sequence conflict. Existing rows are read once into ParentDbCheck
    ''' and ChildDbCheck, and each row written as new is imported into them, so later records in the
    ''' run see it as stored. Commit or rollback is left to the caller.
    ''' </summary>
    Public Function InsertDB() As Integer

        Try
            Dim SQLSelectStr As String
            Dim ChildrenSQLSelectStr As String
            Dim SQLWhere As String
            Dim RelationWhere As String
            Dim hasSuccess As Boolean = False
            Dim hasDuplicate As Boolean = False
            Dim hasErr As Boolean = False
            Dim ret As Integer
            Dim ChildRet As Integer

            Dim ParentDbCheck As DataSet
            Dim ChildDbCheck As DataSet

            Dim ParentDRs() As DataRow
            Dim ChildDRs() As DataRow

            Dim sqlType As String

            Dim ParentKey As WeldeVio.IT2EXHashTable = New WeldeVio.IT2EXHashTable
            Dim SQLedt As New clsSQLEdit
            Dim hasCommon As Boolean
            Dim hasCommonChild As Boolean
            Dim hasUpdate As Boolean
            Dim hasUpdateChild As Boolean
            Dim WhereValueAry As ArrayList
            Dim arySearchColumnName As ArrayList
            Dim alUpdateData As ArrayList
            Dim ColmnName As String
            Dim strComaprison As String
            Dim alComaprisonedIndex As New ArrayList
            Dim ObjCount As Integer

            '-------------------------------------------------------
            '取得したデータから格納処理をする
            '-------------------------------------------------------
            '親のみのケースでは、バッチモードでエラーが発生した場合でも、正常データについては
            'コミットとしている。
            'リレーションがあるケースでは、親子データであるため、同一IDでのデータの存在確認が
            'どのタイミングで可能かが、はかりきれない。
            '--------------------+-----------+------------+-------------------------+-----------
            'エラー発生ケース        親子            親のみ        子利用時          親のみ
            '                                               新規時           子有り
            '--------------------+-----------+------------+-----------------------+-------------
            'コミットorロールバック   親、子       親、子       全部ロールバック      全部ロールバック
            '--------------------+-----------+------------+-----------------------+-------------

            NoRollBackFlag = False

            ' Search conditions limit the snapshot of stored rows; without them the whole parent
            ' table is loaded.
            If ixml.getParentSearchCondition(WhereValueAry) = True Then
                '検索条件があればそれを使用し取得
                SQLWhere = getWhere(WhereValueAry)
            End If

            'UPDATEモードの場合の既存データをDB直より取得
            SQLSelectStr = "SELECT * FROM " & ixml.getParentTable & SQLWhere

            If ParentDBE.getDataDataSet(ParentDbCheck, _
                                      ixml.getParentTable, _
                                      SQLSelectStr) = False Then
                'エラー：データセットが空で生成されている場合
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            ' The child snapshot is loaded the same way, with the child table's own search
            ' conditions.
            If RelationUsedFlg = True Then
                'UPDATEモードの場合の既存データをDB直より取得
                WhereValueAry.Clear()
                SQLWhere = String.Empty
                If ixml.getChildSearchCondition(WhereValueAry) = True Then
                    '検索条件があればそれを使用し取得
                    SQLWhere = getWhere(WhereValueAry)
                End If
                ChildrenSQLSelectStr = "SELECT * FROM " & ixml.getChildTable & SQLWhere

                If ChildDBE.getDataDataSet(ChildDbCheck, _
                                          ixml.getChildTable, _
                                          ChildrenSQLSelectStr) = False Then
                    Throw New Exception("InsertDB:子テーブル既存データ取得に失敗しました" & ChildDBE.ERR_MSG)
                End If
            End If

            '新規発番されたインデックスが既存データと重複した場合
            If RelationUsedFlg = True Then

                ' If the stored maximum has reached the first number this run issued, for example
                ' because rows were stored after setMemCsv2DataSet read the maximum, the run stops
                ' with 9.
                If getMaxIndexForDB() >= NEW_INDEX_DB Then
                    ret = 9

                    ErrAryLst.Add("インデックス重複エラー")
                    SetCount(CStr(9))
                    NoRollBackFlag = True
                    Return ret

                End If

            End If

            log.DEBUG("トランザクションを開始します")

            ' Transactions start only after the checks above, so returns before this point leave
            ' no transaction to end.
            If ParentDBE.engineTransStart() = False Then
                Throw New Exception("InsertDB:親トランザクション開始失敗" & ParentDBE.ERR_MSG)
            End If
            log.DEBUG("親テーブルトランザクションを開始しました")

            If RelationUsedFlg = True Then
                ' The child transaction is skipped when both engines use the same database path,
                ' as are the child commit and rollback.
                If ParentDBE.strDBPath <> ChildDBE.strDBPath Then
                    If ChildDBE.engineTransStart() = False Then
                        Throw New Exception("InsertDB:子トランザクション開始失敗" & ChildDBE.ERR_MSG)
                    End If
                End If
                log.DEBUG("子テーブルトランザクションを開始しました")
            End If

            Dim strDate As String = Format(Now, "yyMMdd")

            '-------------------------------------------------
            ' 入力CSVの行数分回す
            Dim ParentRows() As DataRow = ParentDs.Tables(0).Select()
            Dim ChildRows() As DataRow
            Dim AutoSumColHash As Hashtable = ixml.getAutoSumCol
            ' Each parent row becomes an insert, an update or an error by looking up its
            ' search-key columns in the snapshot. The chain-code column is set first, so it takes
            ' part when it is a search column, and ObjCount is reset so the previous row's delete
            ' result cannot hold back this row's children.
            For Idx As Integer = 0 To ParentRows.Length - 1
                ObjCount = 0
                '入力処理番号（恒常コード）を追加
                ParentRows(Idx).Item(ParentDBE.getChainCodeDBColumn(ixml.getParentTable)) = strChainCode

                '検索キーでのデータ検索
                If ixml.getSearchDBColumn(arySearchColumnName) = True Then
                    ' Search columns are mandatory; ParentKey is cleared after building the filter
                    ' so the next row's filter holds no stale pairs.
                    For Each strColName As String In arySearchColumnName
                        ParentKey.Add(strColName, ParentRows(Idx).Item(strColName))
                    Next

                    'データ検索用SQL生成
                    SQLWhere = SQLedt.makeSQLWhere(ParentKey, "")
                    ParentKey.Clear()
                Else
                    'データ検索のキーが取得できない場合
                    Throw New Exception("InsertDB:親データ検索キーが定義されていません" & ParentDBE.ERR_MSG)
                End If

                '親データを使用してDB上の既存データをDataRowsで取得
                ParentDRs = ParentDbCheck.Tables(0).Select(SQLWhere.ToUpper.Replace("WHERE", String.Empty))

                ' The WHERE text from makeSQLWhere is reused as a DataTable filter by upper-casing
                ' it and removing the keyword, so the same key test runs on the snapshot without a
                ' query. When nothing is found, ProcType 1 treats the row as an error and any
                ' other type inserts it.
                If ParentDRs.Length = 0 Then
                    '既存データがない場合、UPDATEならエラー
                    If ixml.getProcType = 1 Then
                        ErrAryLst.Add((Idx + 1).ToString & "行目のデータは既存データがありません")
                        InsertParentCount -= 1
                        ErrParentCount += 1

                        hasErr = True

                        '処理対象外
                        hasUpdate = False
                    Else
                        '既存データがない場合、新規に格納する
                        hasUpdate = True
                        hasCommon = False
                    End If

                Else

                    ' ProcType 0 reports a stored row as a duplicate; 1 and 2 update it by
                    ' deleting the stored row now and later passing the merged row ParentDRs(0) to
                    ' executeDataRow.
                    Select Case ixml.getProcType
                        Case 0
                            ErrAryLst.Add((Idx + 1).ToString & "行目のデータは既に存在しています")
                            InsertParentCount -= 1
                            ErrParentCount += 1

                            '既存データがある場合
                            hasUpdate = False

                            hasDuplicate = True

                        Case 1, 2
                            hasUpdate = True
                            'delete条件をつくる
                            ObjCount = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable & " " & SQLWhere)
                            ' A non-zero result from executeSQL counts as a failed update for this
                            ' row.
                            If ObjCount > 0 Then
                                ErrAryLst.Add("親" & (Idx + 1).ToString & "行目のデータ更新に失敗しました")
                                InsertParentCount -= 1
                                ErrParentCount += 1
                                hasUpdate = False
                            End If

                            If RelationUsedFlg = True Then
                                ' Stored children are found through the stored parent's own
                                ' sequence number, not the one generated for the input row; a
                                ' quote in that value is doubled, so a'b becomes a''b in the SQL
                                ' literal.
                                RelationWhere = ixml.getChildSEQcol & " = '" & _
                                                chkDBnull(ParentDRs(0).Item(ixml.getParentSEQCol)).Replace("'", "''") & "'"

                                'クエリに注意
                                sqlType = "DELETE FROM " & ixml.getChildTable & " WHERE " & RelationWhere

                                'delete文実行
                                ObjCount = ChildDBE.executeSQL(sqlType)
                                If ObjCount > 0 Then
                                    ErrAryLst.Add("親" & (Idx + 1).ToString & "行目に紐付く子データの更新に失敗しました")
                                    InsertParentCount -= 1
                                    ErrParentCount += 1
                                    hasUpdate = False
                                End If
                            End If
                            '##########################親データ
                            'UPDATEモードでの格納が行われる
                            'CSV以外の項目の結合、上書き
                            For Each itemRow As DataRow In ItemInfoDrAry
                                ' Only parent items that are used and flagged for update overwrite
                                ' the stored row; search-key columns keep their stored values, as
                                ' do columns with no such item.
                                If ixml.getUserUsed(itemRow) = 1 Then

                                    If ixml.getUpDateFlg(itemRow) = True Then

                                        If ixml.getInputDBRelation(itemRow) = 0 Then

                                            ColmnName = ixml.getInputDBColumn(itemRow)
                                            If arySearchColumnName.Contains(ColmnName) Then
                                                'キーカラムは何もしない
                                            Else

                                                'キーでないカラムは上書きする。
                                                ParentDRs(0).Item(ColmnName) = ParentRows(Idx).Item(ColmnName)
                                            End If

                                        End If
                                    End If
                                End If
                            Next

                            ' Update-date columns of the stored row receive the import timestamp.
                            If ixml.getParentTableUpDate(alUpdateData) = True Then
                                'ADDカラム格納（親）
                                For Each strColName As String In alUpdateData
                                    ParentDRs(0).Item(strColName) = dateInsert
                                Next
                            End If

                            'UPDATEモード
                            hasCommon = True
                    End Select

                End If

                ' hasCommon chooses which parent row is written below: the merged stored row when
                ' True, the new input row otherwise.
                If hasUpdate = True Then
                    If RelationUsedFlg = True Then
                        ' ObjCount holds this row's delete results; children are written only while it is 0.
                        If ObjCount = 0 Then

                            ' This row's children are taken from ChildDs by the generated sequence
                            ' number, which setMemCsv2DataSet wrote into both tables.
                            RelationWhere = ixml.getChildSEQcol & " = '" & _
                                            ParentRows(Idx).Item(ixml.getParentSEQCol) & "'"

                            '子に該当するTableの絞込みDataSet取得
                            ChildRows = ChildDs.Tables(0).Select(RelationWhere)

                            'そのキーをもとに子に該当データがないならエラー
                            If ChildRows.Length = 0 Then
                                ' A parent without children is flagged as an error, yet it is
                                ' still written below.
                                ErrAryLst.Add((Idx + 1).ToString() & "行目のデータ子テーブルが存在しません")
                                hasErr = True
                            End If

                            ' SumDr receives the auto-sum totals: the stored row in update mode,
                            ' the input row otherwise.
                            Dim SumDr As DataRow = ParentRows(Idx)
                            If hasCommon = True Then SumDr = ParentDRs(0)

                            For idxD As Integer = 0 To ChildRows.Length - 1

                                '###Rni1H1-058↓↓
                                If Not (AutoSumColHash Is Nothing) Then
                                    ' AutoSumColHash maps a parent column (key) to a child column
                                    ' (value). The first child sets the parent column and each
                                    ' later child adds to it, so child values 100 and 250 give
                                    ' 350. A child whose value is DBNull or not numeric is
                                    ' skipped; if that is the first child, later children add onto
                                    ' the parent column's existing value.
                                    For Each DicWk As DictionaryEntry In AutoSumColHash
                                        'オートサムコラムの検査(値が入っているか)
                                        If ChildRows(idxD).Item(DicWk.Value) IsNot DBNull.Value Then

                                            ' 格納されている値が数値かチェック
                                            If IsNumeric(ChildRows(idxD).Item(DicWk.Value)) = True Then

                                                If idxD = 0 Then

                                                    SumDr.Item(DicWk.Key) = CDec(ChildRows(idxD).Item(DicWk.Value))
                                                Else

                                                    SumDr.Item(DicWk.Key) = CDec(SumDr.Item(DicWk.Key)) + CDec(ChildRows(idxD).Item(DicWk.Value))
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                                '###Rni1H1-058↑↑

                                ChildRows(idxD).Item(ChildDBE.getChainCodeDBColumn(ixml.getChildTable)) = strChainCode

                                '検索キーでのデータ検索
                                If ParentDRs.Length > 0 Then
                                    ' For a stored parent, the child's search columns plus the
                                    ' stored parent's sequence number pick out stored children;
                                    ' those are deleted first and then looked up in the snapshot
                                    ' for merging.
                                    If ixml.getChildSearchDBColumn(arySearchColumnName) = True Then

                                        For Each strColName As String In arySearchColumnName
                                            ParentKey.Add(strColName, ChildRows(idxD).Item(strColName))
                                        Next

                                        'データ検索用SQL生成
                                        SQLWhere = SQLedt.makeSQLWhere(ParentKey, "")
                                        ParentKey.Clear()
                                    Else
                                        'データ検索のキーが取得できない場合
                                        Throw New Exception("InsertDB:子データ検索キーが定義されていません" & ParentDBE.ERR_MSG)
                                    End If

                                    RelationWhere = ixml.getChildSEQcol & " = '" & _
                                                    chkDBnull(ParentDRs(0).Item(ixml.getParentSEQCol)).Replace("'", "''") & "'"
                                    'クエリに注意
                                    sqlType = "DELETE FROM " & ixml.getChildTable & " " & SQLWhere & " AND " & RelationWhere

                                    'delete文実行
                                    ObjCount = ChildDBE.executeSQL(sqlType)
                                    If ObjCount > 0 Then
                                        ErrAryLst.Add("子" & (Idx + 1).ToString & "行目に紐付く子データの更新に失敗しました")
                                        InsertChildCount -= 1
                                        ErrChildCount += 1
                                        hasUpdateChild = False
                                    End If

                                    ChildDRs = ChildDbCheck.Tables(0).Select(SQLWhere.ToUpper.Replace("WHERE", String.Empty) & " AND " & RelationWhere)
                                End If

                                ' Under an updated parent, a child not yet stored is inserted with
                                ' the stored parent's sequence number; a stored child is a
                                ' duplicate in ProcType 0 and otherwise merged like the parent.
                                If hasCommon = True Then

                                    '既存データが重複している可能性があるので、件数チェック
                                    If ChildDRs.Length = 0 Then
                                        'データがない場合
                                        'Insert処理可
                                        ChildRows(idxD).Item(ixml.getChildSEQcol) = ParentDRs(0).Item(ixml.getParentSEQCol)
                                        '更新可を設定
                                        hasUpdateChild = True

                                        'UPDATEモードではない
                                        hasCommonChild = False

                                    Else
                                        If ixml.getProcType = 0 Then
                                            '件数がある場合
                                            ErrAryLst.Add("親" & (Idx + 1).ToString & "行目・" & "子" & (idxD + 1).ToString & "行目のデータは重複しています")
                                            InsertChildCount -= 1
                                            ErrChildCount += 1
                                            '更新不可を設定
                                            hasUpdateChild = False
                                            hasDuplicate = True
                                        Else

                                            '##########################子データ
                                            'UPDATEモードでの格納が行われる
                                            'CSV以外の項目の結合、上書き
                                            For Each itemRow As DataRow In ItemInfoDrAry
                                                ' Only child items (relation type 1) that are used
                                                ' and flagged for update overwrite the stored child,
                                                ' again leaving search-key columns alone.
                                                If ixml.getUserUsed(itemRow) = 1 Then

                                                    If ixml.getUpDateFlg(itemRow) = True Then

                                                        If ixml.getInputDBRelation(itemRow) = 1 Then

                                                            ColmnName = ixml.getInputDBColumn(itemRow)
                                                            'キーカラムの処理とキー以外の処理を切り分ける
                                                            If arySearchColumnName.Contains(ColmnName) Then
                                                                'キーカラムは何もしない
                                                            Else

                                                                'キーでないカラムは上書きする。
                                                                ChildDRs(0).Item(ColmnName) = ChildRows(idxD).Item(ColmnName)
                                                            End If
                                                        End If

                                                    End If
                                                End If
                                            Next

                                            If ixml.getChildTableUpDate(alUpdateData) = True Then
                                                'ADDカラム格納（子）
                                                For Each strColName As String In alUpdateData
                                                    ChildDRs(0).Item(strColName) = dateInsert
                                                Next

                                            End If

                                            '更新可を設定
                                            hasUpdateChild = True
                                            'UPDATEモード
                                            hasCommonChild = True
                                        End If
                                    End If
                                Else
                                    ' Under a newly inserted parent every child is written without
                                    ' looking for stored children.
                                    hasUpdateChild = True
                                End If

                                '----------------------------------
                                'insert文実行
                                If hasUpdateChild = True Then
                                    ' Children written as new rows are imported into the child
                                    ' snapshot, so a later record with the same keys is found as
                                    ' stored.
                                    If hasCommon = True Then
                                        If hasCommonChild = True Then
                                            ChildRet = ChildDBE.executeDataRow(ChildDRs(0))

                                        Else
                                            ChildRet = ChildDBE.executeDataRow(ChildRows(idxD))
                                            ChildDbCheck.Tables(0).ImportRow(ChildRows(idxD))

                                        End If

                                    Else
                                        ChildRet = ChildDBE.executeDataRow(ChildRows(idxD))
                                        ChildDbCheck.Tables(0).ImportRow(ChildRows(idxD))

                                    End If

                                    'Compare the return value
                                    If ChildRet = 0 Then

                                        'UPDATEの場合、更新件数としてカウント
                                        If ixml.getProcType = 1 Or ixml.getProcType = 2 Then

                                            ' After a successful write of a merged child in modes
                                            ' 1 and 2, one count moves from inserts to updates;
                                            ' result 1 means a duplicate and any other non-zero
                                            ' value a failure with the engine message.
                                            If hasCommon = True Then
                                                InsertChildCount -= 1
                                                UpdateChildCount += 1
                                            End If

                                        End If

                                        log.DEBUG(idxD.ToString & "行目：親:DB格納成功")

                                        hasSuccess = True
                                    ElseIf ChildRet = 1 Then
                                        InsertChildCount -= 1
                                        ErrChildCount += 1
                                        ErrAryLst.Add("親" & (Idx + 1).ToString & "行目・" & "子" & (idxD + 1).ToString & "行目のデータは重複しています")
                                        hasDuplicate = True
                                    Else
                                        hasErr = True

                                        InsertChildCount -= 1
                                        ErrChildCount += 1
                                        ErrAryLst.Add("親" & (Idx + 1).ToString & "行目の子" & (idxD + 1).ToString & "行目のデータの格納に失敗しました")
                                        ErrAryLst.Add(ChildDBE.ERR_MSG)

                                    End If
                                End If
                            Next
                        Else
                            log.DEBUG("親テーブルがエラーのため、該当の子テーブルは格納しません")

                        End If
                    End If

                    ' Children are written before their parent, so a new parent that then fails is
                    ' cleaned up by the child delete further down.
                    If hasCommon = True Then
                        ObjCount = ParentDBE.executeDataRow(ParentDRs(0))
                    Else
                        If RelationUsedFlg = True Then
                            ' Each generated sequence number may be written once per run; a repeat
                            ' clears earlier messages, leaves only the index error, and returns 9
                            ' while the transactions are still open.
                            strComaprison = ParentRows(Idx).Item(strParentSEQ).ToString
                            'CSV内でキー値が重複が発生しないようにチェック
                            If alComaprisonedIndex.Contains(strComaprison) Then
                                ret = 9

                                'エラー情報をクリア
                                ErrAryLst.Clear()

                                ErrAryLst.Add("インデックス重複エラー")
                                SetCount(CStr(9))
                                Return ret
                            End If

                            'キー値を保持
                            alComaprisonedIndex.Add(strComaprison)
                        End If

                        ObjCount = ParentDBE.executeDataRow(ParentRows(Idx))
                        ' The written row joins the snapshot, so later records with the same
                        ' search key are treated as stored: a duplicate in ProcType 0 and an
                        ' update otherwise.
                        ParentDbCheck.Tables(0).ImportRow(ParentRows(Idx))
                    End If

                    'Compare the return value
                    If ObjCount = 0 Then
                        ' Parent results follow the child codes: 0 stored, counted as an update in
                        ' modes 1 and 2 when a stored row was merged; 1 duplicate; anything else a
                        ' failure with the engine message.
                        If ixml.getProcType = 1 Or ixml.getProcType = 2 Then

                            If hasCommon Then
                                InsertParentCount -= 1
                                UpdateParentCount += 1
                            End If
                        End If
                        log.DEBUG(Idx.ToString & "行目：親:DB格納成功")
                        hasSuccess = True
                    ElseIf ObjCount = 1 Then
                        ErrAryLst.Add((Idx + 1).ToString & "行目のデータは重複しています")
                        InsertParentCount -= 1
                        ErrParentCount += 1
                        hasDuplicate = True
                    Else
                        hasErr = True

                        ErrAryLst.Add((Idx + 1).ToString & "行目のデータの格納に失敗しました")

                        InsertParentCount -= 1
                        ErrParentCount += 1

                        ErrAryLst.Add(ParentDBE.ERR_MSG)
                    End If

                    '格納できなかった新しい親の子は、先に格納した分を削除する（親のない子を残さない。更新の失敗はロールバックされる）
                    If ObjCount <> 0 AndAlso RelationUsedFlg = True AndAlso hasCommon = False Then
                        ' The cleanup runs on the child engine's connection and open transaction
                        ' with a positional parameter, so it commits or rolls back with the child
                        ' rows; each deleted child moves from the insert count to the error count.
                        Dim cmd As OleDbCommand = ChildDBE.getDBctl().p_oleCon.CreateCommand()
                        cmd.Transaction = ChildDBE.getDBctl().p_oleTrn
                        cmd.CommandText = "DELETE FROM " & ixml.getChildTable & " WHERE " & ixml.getChildSEQcol & " = ?"
                        cmd.Parameters.AddWithValue(ixml.getChildSEQcol, ParentRows(Idx).Item(ixml.getParentSEQCol))
                        Dim delCount As Integer = cmd.ExecuteNonQuery()
                        InsertChildCount -= delCount
                        ErrChildCount += delCount
                    End If
                Else
                    ' Children of a parent that is not written are counted as errors and never
                    ' written.
                    If RelationUsedFlg = True Then
                        RelationWhere = ixml.getChildSEQcol & " = '" & _
                                        ParentRows(Idx).Item(ixml.getParentSEQCol) & "'"

                        '格納しない親に紐付く子はエラーとしてカウント
                        InsertChildCount -= ChildDs.Tables(0).Select(RelationWhere).Length
                        ErrChildCount += ChildDs.Tables(0).Select(RelationWhere).Length

                    End If
                End If
            Next

            ' hasErr is tested before hasDuplicate, so a run with both yields 3 or 4; SetCount(1)
            ' turns into failure when the commit type is 0.
            If hasErr = True Then
                '正常に格納されたデータがあるか否か。
                If hasSuccess = True Then
                    ret = 3
                    SetCount(CStr(1))
                Else
                    ret = 4
                    SetCount(CStr(9))
                End If

            ElseIf hasDuplicate = True Then
                '正常に格納されたデータがあるか否か。
                If hasSuccess = True Then
                    ret = 1
                    SetCount(CStr(1))
                Else
                    ret = 2
                    SetCount(CStr(9))
                End If
            Else
                ret = 0
                SetCount(CStr(0))
            End If

            InsertDB = ret

        Catch ex As Exception
            SetCount(CStr(9))
            Throw ex
        End Try
    End Function

    '########################################################################################################

    '条件文字列を返す
    Private Function getWhere(ByVal conditionAry As ArrayList) As String
        ' Joins the non-empty conditions with AND after a leading WHERE: ("A=1", "", "B=2") gives
        ' " WHERE A=1 AND B=2", and a list holding only empty strings gives an empty string.
        Try
            Dim res As String = String.Empty

            For Each xx As String In conditionAry
                If xx = String.Empty Then Continue For

                If res = String.Empty Then
                    res &= " WHERE " & xx
                Else
                    res &= " AND " & xx
                End If
            Next

            Return res

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '########################################################################################################
    'リレーション条件を取得する
    Private Function getRelationString(ByRef ParentDr As DataRow) As String
        ' Builds a filter pairing each child relation column with the parent row's value in
        ' quotes, such as C1='1' AND C2='23'; result starts as Nothing, which compares equal to an
        ' empty string, so no leading AND appears.
        Dim result As String

        Try
            For idx As Integer = 0 To RelationAryLst.Count - 1
                If result <> String.Empty Then
                    result &= " AND "
                End If

                result &= RelationChildHash(RelationAryLst(idx)) & "='" & ParentDr.Item(RelationAryLst(idx)) & "'"
            Next

            Return result

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '########################################################################################################

    Public Function InsertDBcommit() As Boolean


        ' The parent commits first; if the child commit then fails, the exception is raised after
        ' the parent changes are already committed.
        Try
            log.DEBUG("[IN_DBcommit]--- コミット処理開始")

            If ParentDBE.engineTransCommit = False Then
                Throw New Exception("InsertDBcommit:親コミット処理" & ParentDBE.ERR_MSG)
            End If
            log.DEBUG("[IN_DBcommit]--- 親テーブルコミット完了")

            ' When the child shares the parent's database, the parent commit also covers the child
            ' rows.
            If RelationUsedFlg = True Then
                'DBパスが違う場合、コミット処理を行う
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBcommit]--- 子が親と同じエンジンのため、コミットは行わない")
                Else
                    If ChildDBE.engineTransCommit = False Then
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

    Public Function InsertDBRollBack() As Boolean
        '++++++++++++++++++++++++++++++++++++>
        'ひとつでも失敗したらロールバック
        '------------------------------------>

        Try
            log.DEBUG("[IN_DBRollBack]--- ロールバック処理開始")

            ' Rollback follows the same order as InsertDBcommit: parent first, then the child only
            ' when it uses a different database path.
            If ParentDBE.engineTransRollBack = False Then
                Throw New Exception("InsertDBRollBack:親ロールバック処理" & ParentDBE.ERR_MSG)
            End If
            log.DEBUG("[IN_DBRollBack]--- 親テーブルロールバック完了")

            If RelationUsedFlg = True Then
                'DBパスが違う場合、ロールバック処理を行う
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBRollBack]--- 子が親と同じエンジンのため、ロールバックは行わない")
                Else
                    If ChildDBE.engineTransRollBack = False Then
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

#Region " 入力データの基本チェック関連（必須、入力制限、属性） "

    ''' <summary>
    ''' 必須項目が設定されているがデータがない場合
    ''' </summary>
    ''' <param name="paraCSVAry">入力されたCSVレコード</param>
    ''' <param name="paraDataCount">何行目か？</param>
    ''' <returns>必須チェックはOKかNGか</returns>
    ''' <remarks></remarks>
    Private Function InputDataCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean

        ' Every required field is checked, so one record can add several messages. The test is for
        ' an exactly empty string, so a field of spaces passes here, and an empty field is
        ' overwritten in the record itself.
        Dim IsCheckOk As Boolean = True
        Dim i As Integer
        Dim tmpItem As DataRow
        Try
            If IsNothing(MustCheckAryLst) Then Return True
            For i = 0 To MustCheckAryLst.Count - 1

                If paraCSVAry(CInt(MustCheckAryLst.Item(i)) - 1) = String.Empty Then
                    '必須項目なのに空の場合、ダミーエラー値をセットしエラー行の記録を行う
                    paraCSVAry(CInt(MustCheckAryLst.Item(i)) - 1) = c_NO_VALUE
                    IsCheckOk = False
                    ixml.getColumnDataRow(tmpItem, CInt(MustCheckAryLst.Item(i)))
                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(tmpItem) & "は必須項目です")
                End If
            Next

            Return IsCheckOk

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 入力制限チェック
    ''' XMLに設定されている制限値を取得し、入力されている値と一致しているか（チェック）
    ''' </summary>
    ''' <param name="paraCSVAry">入力されたCSVレコード</param>
    ''' <param name="paraDataCount">何行目か？</param>
    ''' <returns>入力制限チェックはOKかNGか</returns>
    ''' <remarks></remarks>
    Private Function InputLimitCheck(ByRef paraCSVAry() As String, _
                                     ByVal paraDataCount As Integer) As Boolean

        ' Unlike the required check, the first field outside its allowed list ends the check with
        ' one message. The item definition is looked up by CSV number, and a missing definition or
        ' an unknown limit key throws instead of failing the record.
        Dim CsvData As String
        Dim LimitKey As String
        Dim itemDr As DataRow

        Try

            If IsNothing(LimitCheckAryLst) Then Return True
            For i As Integer = 0 To LimitCheckAryLst.Count - 1
                'CSV記載のデータ取得
                CsvData = paraCSVAry(CInt(LimitCheckAryLst.Item(i)) - 1)

                If Not ixml.getColumnDataRow(itemDr, LimitCheckAryLst.Item(i)) Then
                    Throw New Exception("入力制限処理にて該当の定義が見つかりませんでした")
                End If

                '入力制限キーを取得
                LimitKey = ixml.getItemLimitKey(itemDr)

                '入力制限判断処理
                If checkItemLimit(LimitKey, CsvData) = False Then
                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(itemDr) & "の入力値が一致していません")
                    Return False
                End If

            Next

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 入力データ属性チェック
    ''' </summary>
    ''' <param name="paraCSVAry">入力されたCSVレコード</param>
    ''' <param name="paraDataCount">何行目か？</param>
    ''' <returns>入力属性チェックはOKかNGか</returns>
    ''' <remarks></remarks>
    Private Function InputAttributeCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean

        ' Checks each used, non-fixed item's field by attribute: 1 numeric, 2 date, 9 an
        ' eight-digit YYYYMMDD date, anything else a length limit. The first failure ends the
        ' record with one message; a Nothing field is only logged, and an empty field passes every
        ' attribute.
        Try

            Dim iUserUsed As Integer
            Dim iCSVno As Integer
            Dim iAttribute As Integer
            Dim iMaxLength As Integer
            Dim strTmp As String

            '項目でのデータタイプの指定が可能である。
            'Integerなら数値チェックかけて初めてTrueとして他処理に流す。
            'その他については基本すべてOK
            '日付に関してはDateコマンドを通す。

            For i As Integer = 0 To ItemInfoDrAry.Length - 1
                Dim iInputType As Integer = ixml.getInputType(ItemInfoDrAry(i))

                iUserUsed = ixml.getUserUsed(ItemInfoDrAry(i))

                iCSVno = ixml.getCSVno(ItemInfoDrAry(i))

                If iInputType = 1 Then
                    Continue For '属性チェックは固定値の場合チェックしない
                End If

                If iUserUsed <> 0 Then

                    iAttribute = ixml.getItemAttribute(ItemInfoDrAry(i))
                    iMaxLength = ixml.getItemMaxLength(ItemInfoDrAry(i))
                    'CSV記載のデータ取得
                    strTmp = paraCSVAry(iCSVno - 1)

                    If IsNothing(strTmp) Then
                        log.DEBUG(iCSVno.ToString & ":NULL")
                    Else
                        Select Case iAttribute
                            Case 1      '数値
                                If strTmp <> String.Empty Then
                                    If IsNumeric(strTmp) = False Then
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "に数値以外の値が入力されました")
                                        Return False
                                    End If

                                    '全角入力が行われるケースがある為チェックをいれる
                                    For idx As Integer = 0 To strTmp.Length - 1
                                        ' Each character must encode to a single Shift-JIS byte,
                                        ' so any double-byte character fails even after IsNumeric
                                        ' accepted the text.
                                        If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(strTmp.Substring(idx, 1)) > 1 Then
                                            ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "に全角文字が入力されました")
                                            Return False
                                        End If
                                    Next

                                    ' Digits are counted after formatting with at most five
                                    ' decimals and removing the point: 123.456789 becomes
                                    ' 123.45679 and counts 8, 007 counts 1, and a minus sign
                                    ' counts as one character.
                                    strTmp = Format(CDec(strTmp), "##############0.#####").Replace(".", "")

                                    If strTmp.Length > iMaxLength Then
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "が最大入力桁数を超えています。最大" & iMaxLength & "桁です。")
                                        Return False
                                    End If
                                Else
                                    '空の場合クリア
                                End If

                            Case 2      '日付
                                ' As with types 1 and 9, an empty value is not checked.
                                Try
                                    If strTmp = String.Empty Then Exit Try
                                    Dim DummyDate As Date
                                    DummyDate = CDate(strTmp)
                                Catch ex As Exception
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力日付が正しくありません")
                                    Return False
                                End Try

                            Case 9      '日付（YYYYMMDD）

                                If strTmp <> String.Empty Then
                                    If IsNumeric(strTmp) = False Then
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力日付が正しくありません")
                                        Return False
                                    End If
                                    '数字であれば許容 YYYYMMDD形式を認める
                                    If CDbl(strTmp) <> 0 Then
                                        ' A numeric zero such as 0 or 00000000 is accepted without
                                        ' a date check; any other number must have 8 characters
                                        ' and is rewritten as YYYY/MM/DD for CDate, so a month
                                        ' part of 13 fails there.
                                        Try
                                            '8は数字しか来ない
                                            If strTmp.Length = 8 Then
                                                strTmp = strTmp.Substring(0, 4) & "/" & strTmp.Substring(4, 2) & "/" & strTmp.Substring(6, 2)
                                            Else
                                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力形式が[YYYYMMDD]形式ではありません")
                                                Return False
                                            End If
                                            For idx As Integer = 0 To strTmp.Length - 1
                                                If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(strTmp.Substring(idx, 1)) > 1 Then
                                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "に全角文字が入力されました")
                                                    Return False
                                                End If
                                            Next

                                            Dim DummyDate As Date = CDate(strTmp)

                                        Catch ex As Exception
                                            ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "の入力日付が正しくありません")
                                            Return False
                                        End Try
                                    End If

                                Else
                                    '空の場合クリア
                                End If

                            ' Lengths here count characters, not bytes: five full-width characters
                            ' have length 5.
                            Case Else
                                '長さ制限を行う
                                If strTmp.Length > iMaxLength Then
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(i)) & "が最大文字数を超えています。最大" & iMaxLength & "文字です。")
                                    Return False
                                End If

                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
            ' Unexpected exceptions are wrapped with the record number so the failing record can
            ' be found.
            Throw New Exception(paraDataCount.ToString & "行目で想定外エラー" & vbCrLf & ex.Message & ex.StackTrace)
        End Try

        Return True
    End Function

#End Region

#Region "========================== START DB Null Array Check  =========================="

    '-------------------------------------------------
    '　引き渡された値がNothing|DBNullならば、ブランクを返す
    '-------------------------------------------------
    Private Function chkDBnull(ByVal obj As Object) As String

        ' Nothing and DBNull become empty strings, as does a value CStr cannot convert, so
        ' relation keys and SQL literals built from the result get text in every case.
        Try

            If IsNothing(obj) = True Then Return ""
            If IsDBNull(obj) = True Then Return ""

            Return CStr(obj)

        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region

#Region "========================== START Inputマスタチェック用グループテーブルデータセット取得  =========================="

    ''' <summary>
    ''' Loads one DataSet per limit DB group into ItemLimitDBDsHash for getLimitKey. For each group
    ''' it resolves the engine by name, starts it if needed, builds a SELECT from the group's SQL
    ''' definition, filtered by chain and user code when the group asks, and stops the engine again
    ''' only if this method started it. Returns False with an empty hash when no group is defined.
    ''' </summary>
    Private Function setGroupDBDataset() As Boolean
        Try
            Dim SingleDBE As clsBaseEngine
            Dim ChkColSearchMulti() As DataRow
            Dim checkSQLID As DataRow

            Dim SQLSelectSTR As String
            Dim SQLSelectWhere As WeldeVio.IT2EXHashTable = New WeldeVio.IT2EXHashTable
            Dim SQLSelectCol As WeldeVio.IT2EXHashTable = New WeldeVio.IT2EXHashTable
            Dim DsDB As New DataSet
            Dim EngineNewSTART As Boolean = True

            '-------------------------------------------------------
            ItemLimitDBDsHash = New Hashtable

            If ixml.getLimitDBGroupAry(ChkColSearchMulti) = False Then
                Return False
            End If

            For chkIdx As Integer = 0 To ChkColSearchMulti.Length - 1
                SingleDBE = DBEctl.getEngine(ixml.getLimitDBEngine(ChkColSearchMulti(chkIdx)))
                If IsNothing(SingleDBE) = True Then
                    Throw New IT2InOutException(ixml.getLimitDBEngine(ChkColSearchMulti(chkIdx)) & _
                                                "のDBエンジンがDBエンジンコントロールに設定されていません")
                End If

                If SingleDBE.engineStatus = False Then

                    If SingleDBE.engineStart(True) = False Then
                        Throw New IT2InOutException(SingleDBE.ERR_MSG)
                    End If
                    EngineNewSTART = True
                    log.DEBUG(strParentDBEName & "エンジンを起動しました")
                Else
                    EngineNewSTART = False
                    log.DEBUG(strParentDBEName & "エンジンは既に起動しています")

                End If

                checkSQLID = Nothing
                '指定したグループファイルに該当するデータを参照するSQL取得
                If SingleDBE.makeDataRowSelect(checkSQLID, _
                                               ixml.getLimitDBSQLID(ChkColSearchMulti(chkIdx))) = False Then
                    ' Each failure path stops an engine this method started before throwing,
                    ' leaving engines that were already running as they were.
                    If EngineNewSTART Then
                        If SingleDBE.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(SingleDBE.ERR_MSG)
                End If

                If IsNothing(checkSQLID) Then
                    '内部エラー　SQLサーチ定義がない場合
                    If EngineNewSTART Then
                        If SingleDBE.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(SingleDBE.ERR_MSG)
                End If

                'SQL本部生成
                Dim SXML As New clsSqlXml
                Dim SqlTmp As New clsSQLEdit
                Dim groupTableName As String
                groupTableName = SXML.getTableName(checkSQLID)
                SQLSelectWhere.Clear()
                ' The chain and user code columns are named by the engine for the group's table;
                ' when neither filter applies, the plain SELECT from the definition is used.
                If ixml.getLimitChainWhere(ChkColSearchMulti(chkIdx)) = True Then
                    SQLSelectWhere.Add(SingleDBE.getChainCodeDBColumn(groupTableName), strChainCode)
                End If
                If ixml.getLimitUserWhere(ChkColSearchMulti(chkIdx)) = True Then
                    SQLSelectWhere.Add(SingleDBE.getUserCodeDBColumn(groupTableName), strUserCode)
                End If

                If ixml.getLimitChainWhere(ChkColSearchMulti(chkIdx)) = True _
                    Or ixml.getLimitUserWhere(ChkColSearchMulti(chkIdx)) = True Then
                    SQLSelectSTR = SqlTmp.makeSQLSelect(checkSQLID, SQLSelectWhere, SQLSelectCol, "")
                Else
                    SQLSelectSTR = SqlTmp.makeSQLSelect(checkSQLID, "")
                End If

                '次処理のDataRow値設定処理へ
                checkSQLID = Nothing
                If SQLSelectSTR = String.Empty Then
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL作成失敗")

                    If EngineNewSTART Then
                        If SingleDBE.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    Throw New IT2InOutException(SingleDBE.ERR_MSG)
                End If

                If SingleDBE.getDataDataSet(DsDB, groupTableName, SQLSelectSTR) = False Then
                    If EngineNewSTART Then
                        If SingleDBE.engineStop = False Then
                            log.ERR("DBエンジンストップに失敗しました")
                        End If
                    End If
                    log.DEBUG("[IN_SET_DB_GROUP]--- SQL実行失敗")
                    Throw New IT2InOutException(SingleDBE.ERR_MSG)
                End If

                ' Hashtable.Add throws if two groups share a name.
                ItemLimitDBDsHash.Add(ixml.getLimitGroupName(ChkColSearchMulti(chkIdx)), DsDB)

                '今後使用しないので消す
                DsDB = Nothing

                '処理終了時にエンジンを停止
                If EngineNewSTART Then
                    If SingleDBE.engineStop = False Then
                        log.ERR("DBエンジンストップに失敗しました")
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "========================== START Inputマスタチェック用キーセット  =========================="

    ''' <summary>
    ''' Builds ItemLimitHash, mapping each limit key to its allowed strings: limit type 0
    ''' contributes the fixed value, 1 every value of a column in a cached group DataSet, 2 the
    ''' entries of a code-list file under a key name. A repeated limit key or an unknown group
    ''' throws, and ItemLimitDBDsHash is released afterwards. Returns False, leaving ItemLimitHash
    ''' unchanged, when no limit list is defined.
    ''' </summary>
    Private Function getLimitKey() As Boolean

        Dim strLimitKey As String   'キー
        Dim iLimitType As Integer   '種類
        Dim strLimitTmp As String
        Dim strLimitCode As String

        Dim DrChkCol() As DataRow

        Try
            Dim valueArray As ArrayList = New ArrayList

            If ixml.getLimitList(DrChkCol) = False Then
                Return False
            End If

            ItemLimitHash = New Hashtable

            For idx As Integer = 0 To DrChkCol.Length - 1
                valueArray = New ArrayList

                strLimitKey = ixml.getLimitKey(DrChkCol(idx))

                '入力制限の種類を取得
                iLimitType = ixml.getLimitType(DrChkCol(idx))

                If ItemLimitHash.Contains(strLimitKey) Then
                    Throw New IT2InOutException("ItemLimitのキーが重複して設定されています")
                End If

                Select Case iLimitType
                    Case 0   '固定値の場合
                        valueArray.Add(ixml.getLimitFixedValue(DrChkCol(idx)))
                    Case 1   'DB項目抽出の場合
                        '入力制限に使用するDB項目をキャッシュしたDSHASH KEY群を取得
                        strLimitCode = ixml.getLimitDBGroup(DrChkCol(idx))
                        strLimitTmp = ixml.getLimitDBColumn(DrChkCol(idx))

                        ' ItemLimitDBDsHash exists even when no DB group was defined, so a type 1
                        ' limit then throws the unknown-group error rather than a null reference.
                        If ItemLimitDBDsHash.Contains(strLimitCode) Then
                            With DirectCast(ItemLimitDBDsHash.Item(strLimitCode), DataSet)
                                Dim limitDr() As DataRow

                                limitDr = .Tables(0).Select("")
                                For rcd As Integer = 0 To limitDr.Length - 1
                                    ' Values are stored through ToString, so a numeric 5 in the
                                    ' group table matches the CSV text 5, and a DBNull contributes
                                    ' an empty string.
                                    valueArray.Add(limitDr(rcd).Item(strLimitTmp).ToString)
                                Next
                            End With

                        Else
                            Throw New IT2InOutException("ItemLimitに使用していないDBグループ名が使用されています")

                        End If

                    Case 2 'コードリスト
                        Dim llXml As WeldeVio.clsCodeListXml
                        Dim listFile As String
                        Dim keyName As String


                        listFile = ixml.getLimitXmlFile(DrChkCol(idx))
                        keyName = ixml.getLimitXmlKey(DrChkCol(idx))
                        ' The code-list file name is relative to strXmlDir, like the definition
                        ' files.
                        llXml = New WeldeVio.clsCodeListXml(System.IO.Path.Combine(strXmlDir, listFile))
                        If llXml.initCodeList() = False Then
                            Throw New IT2InOutException(llXml.ERR_MSG)
                        End If
                        valueArray.AddRange(llXml.getCodeList(keyName, False))
                        llXml = Nothing

                End Select

                ItemLimitHash.Add(strLimitKey, valueArray)

            Next

            ItemLimitDBDsHash = Nothing

        Catch ex As Exception
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' When no DB group is defined, fixed-value and code-list limits are still loaded by getLimitKey.
    ''' </summary>
    Private Function setItemLimitData() As Boolean
        Try

            'SELECT文のデータを持つHASHの生成
            If setGroupDBDataset() = False Then log.DEBUG("[IN_SET_ITEM_LIMIT]--- DBグループは定義されていません")

            'LimitTable
            If getLimitKey() = False Then Return False

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' With no ItemLimitHash every value passes; otherwise the key must exist or the check throws,
    ''' and the value must appear in the key's list.
    ''' </summary>
    Private Function checkItemLimit(ByVal strLimitKey As String, _
                                         ByVal strValue As String) As Boolean

        Dim vAry As ArrayList
        Try
            If IsNothing(ItemLimitHash) = False Then

                If ItemLimitHash.Contains(strLimitKey) = False Then
                    Throw New IT2InOutException("設定されていない入力制限キーが指定されました")
                End If

                vAry = New ArrayList

                vAry = DirectCast(ItemLimitHash(strLimitKey), ArrayList)

                ' ArrayList.Contains uses Equals, so the CSV text matches only an equal string.
                If vAry.Contains(strValue) = False Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region " インデックス番号生成処理 "

    '### <- Rni1H1-059

    '入力時のSEQ生成
    Private BeforeIndexNo As String
    ''' <summary>
    ''' Returns the current time as yyMMddHHmmssfff text, 15 characters. If it equals the previous
    ''' value kept in BeforeIndexNo, it sleeps 100 ms and tries again, up to 11 attempts, after
    ''' which the last value is returned even if unchanged; any exception yields fifteen zeros.
    ''' </summary>
    Private Function getIndexNo() As String

        Try
            Dim dtToday As String

            For idx As Integer = 0 To 10

                dtToday = Format(Now, "yyMMddHHmmssfff")

                If BeforeIndexNo = dtToday Then
                    'スリープ
                    System.Threading.Thread.Sleep(100)
                Else
                    'now比較時間が違う場合
                    BeforeIndexNo = dtToday
                    Exit For
                End If
            Next

            Return dtToday

        Catch ex As Exception
            'エラー発生の場合、とにかく確実に返しておく。
            Return "000000000000000"
        End Try

    End Function

    '### Rni1H1-059 ->

#End Region

#Region " エラーリストディスプレイ "

    '-------------------------------------------------------
    'エラーが発生した場合は、エラーリストを表示
    '-------------------------------------------------------
    Public Sub ViewErrList()
        ' Shows ErrAryLst in a modal dialog and disposes the form after it closes; ErrAryLst is
        ' created in initData.
        ErrListDisp = New frmErrDisp(ErrAryLst)
        ErrListDisp.ShowDialog()
        ErrListDisp.Dispose()
    End Sub

#End Region

#Region " 最大インデックス ゲット "

    ''' <summary>
    ''' Finds the largest stored parent sequence number for setMemCsv2DataSet to continue from.
    ''' Returns NEW_INDEX when the query gives no row, when INDEX_MAX is null or empty, or when the
    ''' parsed value has fewer than 16 digits, so numbering starts above 1000000000000000.
    ''' </summary>
    Private Function getMaxIndex() As Decimal
        Dim ds As New DataSet

        Try

            '親データセットに設定されているキー情報をもとに
            '子データセットを連番指定する

            Dim SQLstr As String
            ' The query takes MAX over the rightmost 20 characters of the sequence column plus
            ' 100000000000000000000; the code then reads INDEX_MAX as text and parses it to
            ' Decimal, which drops any leading zeros.
            SQLstr = "SELECT MAX(Right(" & strParentSEQ & " + 100000000000000000000, 20)) AS INDEX_MAX FROM " & ixml.getParentTable
            Dim MaxStr As String = String.Empty
            'Index最大値取得用データセット生成

            If ParentDBE.getDataDataSet(ds, _
                            ixml.getParentTable, _
                            SQLstr) = False Then
                Throw New Exception("getMaxIndex:インデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            If ds.Tables(0).Rows.Count = 0 Then
                'ヒットしない、初期値となる
                Return NEW_INDEX
            End If
            'STRING型が違う場合取得処理を挟む
            MaxStr = GetStringItem(ds.Tables(0).Rows(0).Item("INDEX_MAX"))

            If MaxStr = String.Empty Then
                Return NEW_INDEX
            End If

            Dim wk As String = GetDecItem(MaxStr).ToString
            ' A maximum of 1000000000000041 has 16 digits and is returned; 999 has 3 and gives
            ' NEW_INDEX instead.
            If wk.Length >= 16 Then
                Return GetDecItem(MaxStr)
            Else
                Return NEW_INDEX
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

    '現在DB格納されているIndexの最大値を返す
    Private Function getMaxIndexForDB() As Decimal

        ' Runs the same query as getMaxIndex but returns the raw parsed maximum, or 0 for no row
        ' or an unparsable value, with no NEW_INDEX floor; InsertDB compares it with NEW_INDEX_DB.
        Dim ds As New DataSet
        Dim MaxStr As String

        Try

            Dim SQLstr As String
            SQLstr = "SELECT MAX(Right(" & strParentSEQ & " + 100000000000000000000, 20)) AS INDEX_MAX FROM " & ixml.getParentTable
            MaxStr = String.Empty
            'Index最大値取得用データセット生成

            If ParentDBE.getDataDataSet(ds, _
                            ixml.getParentTable, _
                            SQLstr) = False Then
                Throw New Exception("getMaxIndexForDB:既存データインデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            If ds.Tables(0).Rows.Count = 0 Then
                Return 0
            End If

            Return GetDecItem(ds.Tables(0).Rows(0).Item("INDEX_MAX"))

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(ds) Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' DBNull and any conversion failure become an empty string, which getMaxIndex treats as no
    ''' stored maximum.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        'DBテーブルの値を文字列で返す
        Try
            If IsDBNull(obj) = True Then Return String.Empty

            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' DBNull and text that Decimal.TryParse rejects both give 0, so callers cannot tell an empty
    ''' table from a zero maximum.
    ''' </summary>
    Private Function GetDecItem(ByVal obj As Object) As Decimal
        Try
            'DBテーブルの値を数値で返す
            Dim res As Decimal = 0
            If IsDBNull(obj) = True Then Return 0

            If Decimal.TryParse(obj, res) = True Then
                Return res
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' DBNull stays DBNull, and an empty string becomes DBNull whatever the column type, so blank
    ''' numeric fields do not fail conversion. Other text is assigned as given and the DataRow
    ''' converts it, throwing for text the column type cannot hold, such as abc in an Int32 column.
    ''' </summary>
    Private Sub setDataItem(ByRef paraDr As DataRow, ByVal InsColName As String, ByVal objValue As Object)

        Try

            If IsDBNull(objValue) Then
                paraDr.Item(InsColName) = DBNull.Value
                Exit Sub
            End If

            Select Case paraDr.Table.Columns(InsColName).DataType.ToString.ToUpper
                Case "INTEGER", _
                     "INT32", _
                     "INT16", _
                     "DECIMAL", _
                     "DOUBLE", _
                     "INT64", _
                     "SHORT", _
                     "LONG"
                    If objValue = String.Empty Then
                        paraDr.Item(InsColName) = DBNull.Value
                    Else
                        paraDr.Item(InsColName) = objValue
                    End If
                Case Else
                    If objValue = String.Empty Then
                        paraDr.Item(InsColName) = DBNull.Value
                    Else
                        paraDr.Item(InsColName) = objValue
                    End If
            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region " メモリCSVアクセッサ "
    ''' <summary>
    ''' Replaces MemCsv with the caller's list itself, so records can be supplied without reading a
    ''' file; each entry must be a String(), because the checks and mapping cast with DirectCast.
    ''' </summary>
    Public Sub setMemCSV(ByVal csvAry As ArrayList)
        Try
            MemCsv = csvAry

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' strDataID selects the definition row in initInputDefineInfo, so it must be set before that
    ''' method when InputFile2MemCsv is not used.
    ''' </summary>
    Public Sub setDataID(ByVal DataID As String)
        strDataID = DataID
    End Sub

    ''' <summary>
    ''' Applies an outcome: 0 sets Level 0; 1 sets Level 1 unless the commit type is 0, which falls
    ''' through to 9; 9 zeroes the insert and update counts, sets the error counts and Level 9.
    ''' Without a relation, child counts then mirror parent counts.
    ''' </summary>
    Private Sub SetCount(ByVal i As String)
        Select Case i
            Case CStr(0)
                Level = 0
            Case CStr(1)
                ' This branch reads ixml, so it needs the definition loaded.
                If ixml.getCommitType = 0 Then
                    SetCount(CStr(9))
                Else
                    Level = 1
                End If
            Case CStr(9)
                InsertParentCount = 0
                InsertChildCount = 0
                UpdateParentCount = 0
                UpdateChildCount = 0
                ' With 5 rows in ParentDs and 12 non-blank lines, ErrParentCount becomes 5 and
                ' ErrChildCount 12; with no rows, both become 12.
                ErrParentCount = If(IsNothing(ParentDs), 0, ParentDs.Tables(0).Rows.Count)
                If ErrParentCount = 0 Then
                    ErrParentCount = InsertCSVCount
                End If
                ErrChildCount = InsertCSVCount
                Level = 9
        End Select

        ' Runs for every case, including after the recursive call made for commit type 0.
        If RelationUsedFlg = False Then
            InsertChildCount = InsertParentCount
            UpdateChildCount = UpdateParentCount
            ErrChildCount = ErrParentCount
        End If
    End Sub

#End Region
End Class

' Drives one screen from its XML definition. initScreen parses the definition, starts the database
' engines it names and sets the OEM image paths, and every later call reads the parsed definition
' through scXml. Queries start from condition hashes built from text boxes, combos or a definition
' WHERE string, with chain and user codes added as the definition asks. They run through an engine
' and land in DataSetHash, keyed by data ID, group name or grid name. From that cache, and from
' rows that callers supply, the bind methods fill combos, single controls, numbered control groups
' and MultiRow grids. Group combos, group control collections and required grid cells live in
' per-instance tables, which their set methods must fill before the matching get, bind or check
' call.
Imports System.IO
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Windows.Forms

Imports ZenmeRa
Imports WeldeVio
Imports GarleDex.IT2EXECMultiRow

Imports GrapeCity.Win.MultiRow

''' <summary>
''' Screen controller for one screen definition. It holds the parsed definition, the engines it
''' uses, and result sets cached in DataSetHash under the upper-cased data ID, group name or
''' grid name. These three share one table, so equal names replace each other. initScreen must
''' run first, because scXml, XmlDir, PropertySet and FuncValueCheck are created only there.
''' </summary>
Public Class clsScreenCtl

    ''' <summary>
    ''' Set True only by the two constructors that take a clsDBEngineCtl. initScreen clears it when
    ''' the definition names no engine, and engines are started only while it is True. With the
    ''' parameterless constructor it stays False, so initScreen starts nothing and leaves
    ''' localEngineTable unset. Methods that look up an engine in that table therefore need one of
    ''' the other constructors.
    ''' </summary>
    Dim DBE_USED_FLG As Boolean = False
    ''' <summary>
    ''' Chain code from the three-argument constructor. It is inserted as a query condition whenever
    ''' a combo, single, group or grid definition enables chain filtering, and it stays Nothing with
    ''' the other constructors.
    ''' </summary>
    Dim ChainCode As String
    Dim UserCode As String
    ''' <summary>
    ''' Parsed screen definition, created in initScreen. Every lookup of combo, bind, group, grid,
    ''' code list and extra settings goes through it, so the other public methods cannot do their
    ''' work before initScreen has run.
    ''' </summary>
    Dim scXml As clsScreenXml
    ''' <summary>
    ''' Engine controller received at construction. initScreen asks it for each engine named by the
    ''' definition, and setDBWhereHashChainCode and setDBWhereHashUserCode ask it directly for the
    ''' engine named HISTORY.
    ''' </summary>
    Dim dbectl As clsDBEngineCtl

    ''' <summary>
    ''' Engine names read from the definition by initScreen. Its count alone decides whether any
    ''' engine is started.
    ''' </summary>
    Dim DBEngineList As ArrayList

    ''' <summary>
    ''' Names of the engines that initScreen started itself, as opposed to ones already running.
    ''' </summary>
    Dim localStartEngineName As ArrayList
    ''' <summary>
    ''' Maps an engine name to its clsBaseEngine for each name in DBEngineList, whether initScreen
    ''' started that engine or found it already running. Combo, single, group and grid queries
    ''' resolve the engine name from their own definition through this table. An engine missing from
    ''' the definition's engine list therefore cannot serve them, even if dbectl knows it.
    ''' </summary>
    Dim localEngineTable As Hashtable

    ''' <summary>
    ''' Title read from the definition during initScreen. getMyTitle returns it unchanged, and it is
    ''' Nothing until initScreen runs.
    ''' </summary>
    Dim myTitle As String

    ''' <summary>
    ''' Directory of the definition file. Code list files named in the definition and the wk image
    ''' folder are resolved against it, so moving a definition also moves where those files are
    ''' looked for.
    ''' </summary>
    Dim XmlDir As String

    ''' <summary>
    ''' Helper that applies one named property value to a control. setSimpleObjectProperty feeds it
    ''' each pair from the definition whose name and value are both non-empty.
    ''' </summary>
    Dim PropertySet As ClsObjectSetProperty
    ''' <summary>
    ''' Helper behind checkInputMustBe and initInputMustBe. Both methods simply forward each control
    ''' to it.
    ''' </summary>
    Dim FuncValueCheck As ClsFuncValueCheck

    ''' <summary>
    ''' Upper-cased group name to a Collection of the combos registered for it.
    ''' </summary>
    Dim GroupComboHash As Hashtable

    ''' <summary>
    ''' Maps a code list ID to its loaded clsCodeListXml. initCodeList fills it, and getCodeListData
    ''' calls initCodeList on first use, so each code list file is read once per instance rather
    ''' than on every lookup.
    ''' </summary>
    Dim CodeListClassHash As Hashtable
    Dim CodeListHash As Hashtable

    ''' <summary>
    ''' Shared result cache for data IDs, groups and grids. setSingleDBData, setGroupDBData,
    ''' setGridDBData and setGroupDBDataSet create it when it is Nothing. The getters and counters
    ''' test it without creating it, so one of those methods must have run before them.
    ''' </summary>
    Dim DataSetHash As Hashtable

    ''' <summary>
    ''' Empty second condition hash for queries, replaced by a new one on every call that uses
    ''' it.
    ''' </summary>
    Dim DmyWHash As IT2EXHashTable

    ''' <summary>
    ''' Maps an upper-cased group name to the Collection of numbered controls built by
    ''' setGroupCollection. Inside each Collection a control is keyed by its own Name, and
    ''' setGroupObjectDataBind and getGroupObject find controls by that key.
    ''' </summary>
    Dim GroupCollectHash As Hashtable
    ''' <summary>
    ''' Distinct Tag values of every control registered by setGroupCollection, across all groups of
    ''' this instance. setGroupObjectDataBind joins each tag with a line number to form control
    ''' names, so tags that belong to other groups are tried there and then skipped.
    ''' </summary>
    Dim GroupCollectNameAry As ArrayList

    Dim ConditionListHash As Hashtable

    ''' <summary>
    ''' Full paths of the OEM panel images and the icon. initScreen sets them from the wk folder
    ''' near the definition, and initOEM can point them at another folder. The setOEMProperty
    ''' methods load files straight from these paths.
    ''' </summary>
    Dim ctlPanelPic As String
    Dim frmPanelPic As String
    Dim iconPic As String
    Dim ctlPanelPicS As String
    Dim ctlPanelSub As String

    ''' <summary>
    ''' File names appended to the chosen wk folder to form the five OEM paths above.
    ''' </summary>
    Const cPanelPic As String = "XyBBack.gif"
    Const fPanelPic As String = "XgBack.gif"
    Const iPic As String = "ico2_garnemex.ico"
    Const cPanelPicS As String = "XySBack.gif"
    Const cPanelSub As String = "XsubBack.gif"

    ''' <summary>
    ''' Validator created for the grid passed to the latest setMultiRow call. setMultiRowColProperty
    ''' passes it each cell's validation properties, so it must exist before that private method
    ''' runs.
    ''' </summary>
    Dim setValidate As SetValidator
    ''' <summary>
    ''' Grid name to an ArrayList of required cell names, rebuilt by each setMultiRow.
    ''' </summary>
    Dim HashMustBeColumn As New IT2EXHashTable

    '画面コントロールシステムコンストラクタ
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Keeps the engine controller and marks engines as used. ChainCode and UserCode stay Nothing,
    ''' so any chain or user condition that the definition enables is inserted with a Nothing value.
    ''' </summary>
    Public Sub New(ByRef paraDbeCtl As clsDBEngineCtl)
        dbectl = paraDbeCtl
        DBE_USED_FLG = True
    End Sub

    ''' <summary>
    ''' Same as the controller-only constructor, and it also sets the chain and user codes that
    ''' queries insert as conditions when their definition enables them.
    ''' </summary>
    Public Sub New(ByRef paraDbeCtl As clsDBEngineCtl, ByVal strChainCode As String, ByVal strUserCode As String)
        dbectl = paraDbeCtl
        DBE_USED_FLG = True
        ChainCode = strChainCode
        UserCode = strUserCode
    End Sub

    ''' <summary>
    ''' Returns the title captured by initScreen, or Nothing before initScreen has run.
    ''' </summary>
    Public Function getMyTitle() As String
        Return myTitle
    End Function

    'XML定義ファイルのクラス化
    Public Sub initScreen(ByVal strScreenCtlXml As String)
        ' Unlike most methods here, this one does not wrap errors. Both handlers rethrow the
        ' caught exception as it is, so a ScreenException about engines keeps its own message for
        ' the caller.
        Try
            '画面定義ファイルのクラス生成
            scXml = New clsScreenXml(strScreenCtlXml)
            XmlDir = Path.GetDirectoryName(strScreenCtlXml)
            ' The helpers and XmlDir are assigned before readXML runs, so they exist even when
            ' reading the definition throws. Calling initScreen again replaces the definition, the
            ' engine lists and the OEM paths.
            PropertySet = New ClsObjectSetProperty
            FuncValueCheck = New ClsFuncValueCheck

            '画面定義ファイルの読み込み
            scXml.readXML()

            DBEngineList = New ArrayList
            localStartEngineName = New ArrayList

            'DBエンジンが設定されていればリストアップ
            DBEngineList = scXml.getUsedDBEngine()
            myTitle = scXml.getTitle()

            ' With no engines in the definition, engine start is skipped even when a
            ' controller was passed in.
            If DBEngineList.Count = 0 Then
                DBE_USED_FLG = False
            End If

            'データベースを使用すればエンジンの開始
            If DBE_USED_FLG Then
                ' A definition that names engines needs an instance built with a
                ' clsDBEngineCtl; the parameterless constructor fails here.
                If IsNothing(dbectl) Then
                    Throw New ScreenException("画面制御システムエラー[DBエンジンが作成されていません]")
                End If

                ' The table is recreated on each initScreen. Engines registered by an earlier call
                ' are no longer reachable through this instance, although engines it started keep
                ' running.
                localEngineTable = New Hashtable

                ' Only engines not already running are started. Their names go to
                ' localStartEngineName. An engine name listed twice makes Hashtable.Add throw.
                For i As Integer = 0 To DBEngineList.Count - 1
                    ' Each name is resolved on dbectl. A stopped engine is started with
                    ' engineStart(True), and a False result aborts initScreen with that engine's
                    ' ERR_MSG. Engines already added by earlier iterations stay in the table.
                    Dim tmpEngine As clsBaseEngine = dbectl.getEngine(DBEngineList(i))
                    If tmpEngine.engineStatus() = False Then
                        If tmpEngine.engineStart(True) = False Then
                            Throw New ScreenException("画面制御システムエラー[" & tmpEngine.ERR_MSG & "]")
                        End If
                        localEngineTable.Add(DBEngineList(i), tmpEngine)
                        localStartEngineName.Add(DBEngineList(i))
                    Else
                        localEngineTable.Add(DBEngineList(i), tmpEngine)
                    End If
                Next
            End If

            'OEMプロパティ
            Dim dirWK As String = Path.Combine(XmlDir, "..\..\wk\")
            ' The wk folder is two levels above the definition directory. A definition directory
            ' def\screen gives def\screen\..\..\wk\, which resolves to the wk folder beside def.
            ' Path.Combine keeps the dots, and the trailing separator lets the image names be
            ' appended directly.
            ctlPanelPic = dirWK & cPanelPic
            frmPanelPic = dirWK & fPanelPic
            iconPic = dirWK & iPic
            ctlPanelPicS = dirWK & cPanelPicS
            ctlPanelSub = dirWK & cPanelSub

        Catch ex As ScreenException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'SQLWhere用のコンボボックスグループをセット
    Public Sub setComboSQLWhereGroup(ByVal strGroupName As String, ByRef cbo As IT2EXCcmbBox)
        ' Registers a combo under the upper-cased group name for getComboSQLWhere and
        ' setComboBoxItemFromDataRowGroup, which visit the group in registration order. Names that
        ' differ only in case share one group. Registering the same combo twice makes it appear
        ' twice in that order, because the Collection is added to without a key.
        Dim comboList As Collection
        Try
            'グループコンボボックスの一覧がインスタンス化されていなければインスタンス化
            If IsNothing(GroupComboHash) Then
                GroupComboHash = New Hashtable
            End If

            'このグループ名称が無ければセットを作成
            If GroupComboHash.Contains(strGroupName.ToUpper) = False Then
                ' The first combo of a new group creates that group's Collection and stores it in
                ' the table.
                comboList = New Collection
                comboList.Add(cbo)
                GroupComboHash.Add(strGroupName.ToUpper, comboList)
            Else
                comboList = GroupComboHash(strGroupName.ToUpper)
                If IsNothing(comboList) Then
                    comboList = New Collection
                End If
                comboList.Add(cbo)
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[条件グループコンボセット][" & ex.Message & "]")
        End Try
    End Sub

    '優先順位[１．使用SQLWhereへ指定する]　[２．条件作成．]
    '条件作成グループを元にSQLWhereテーブルを作成
    Public Function getComboSQLWhere(ByVal strGroupName As String) As IT2EXHashTable
        'SQLwhere形式のハッシュテーブルを作成する
        Dim comboList As Collection
        ' Turns a registered combo group into a column-to-value condition hash. Each non-blank
        ' combo contributes one entry. The column name and type come from that combo's own
        ' definition row, found by control name, and the value is its getSplitStringBf result
        ' converted by type.
        Dim listBox As IT2EXHashTable

        Dim DBColumnName As String
        Dim DBColumnType As Integer
        Dim tmpValue As Object
        Dim tmpDr As DataRow

        Try
            listBox = New IT2EXHashTable
            ' The group must have been registered with setComboSQLWhereGroup, or the loop
            ' fails and the call throws a ScreenException.
            comboList = GroupComboHash(strGroupName.ToUpper)
            ' Combos are read in the order setComboSQLWhereGroup registered them, so the hash
            ' entries follow that order.
            For Each nowitems In comboList
                ' Blank combos add no condition.
                If CType(nowitems, IT2EXCcmbBox).Text.Trim = "" Then
                    Continue For
                End If
                ' The combo's definition row, found by its control name, supplies the bound
                ' database column name and type read on the next two lines.
                scXml.getComboListDataRow(tmpDr, nowitems.name)
                DBColumnName = scXml.getComboBindDBColumnName(tmpDr)
                DBColumnType = scXml.getComboBindDBColumnType(tmpDr)
                tmpValue = CType(nowitems, IT2EXCcmbBox).getSplitStringBf

                ' Type codes here are 0 String, 1 Decimal, 2 Long. A value that fails to
                ' convert is kept as the raw split text.
                Try
                    ' For example, with type 1 the text "012" becomes 12D. With type 1 and "ABC",
                    ' CDec throws, the empty handler swallows it, and "ABC" is added as text. A
                    ' type code outside 0 to 2 also keeps the raw value.
                    Select Case DBColumnType
                        Case 0 : tmpValue = CStr(tmpValue)
                        Case 1 : tmpValue = CDec(tmpValue)
                        Case 2 : tmpValue = CLng(tmpValue)
                    End Select

                Catch ex As Exception

                End Try

                listBox.Add(DBColumnName, tmpValue)
            Next
            Return listBox
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[条件作成グループコンボ][" & ex.Message & "]")
        End Try
    End Function

    'コンボボックスのアイテムセット
    Public Sub setComboBoxItem(ByRef obj As Object, ByRef Whash As IT2EXHashTable)
        Try
            setComboBoxItem("", obj, Whash)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[コンボボックス作成][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Fills obj's items from its combo definition row, found by control name and, when given, by
    ''' strComboObjKey. obj is late-bound and needs Name and Items; the SQL branch also casts it to
    ''' IT2EXCcmbBox to read TextMode. The distinct mode read below matters only to the SQL branch,
    ''' where a value of 1 removes items whose key part repeats.
    ''' </summary>
    Public Sub setComboBoxItem(ByVal strComboObjKey As String, ByRef obj As Object, ByRef Whash As IT2EXHashTable)
        Dim tmpDr As DataRow
        Dim splitNum As Integer
        Dim splitString As String
        Dim NullAdd As Integer
        Dim DistinctMode As Integer
        Dim ItemMakeType As Integer
        Dim SQLID As String
        Dim DBENAME As String
        Dim arylist As ArrayList
        Dim dbEngine As clsBaseEngine
        Dim tmpDrSQLW As DataRow
        Dim DMC_XMLNAME As String
        Dim DMC_XMLKEY As String

        Try
            ' A fresh empty hash becomes the second condition hash for makeComboObject, so no
            ' state from an earlier query reaches it.
            DmyWHash = New IT2EXHashTable
            ' With no key the definition is found by control name only.
            If strComboObjKey = String.Empty Then
                'コンボボックス情報取得
                scXml.getComboListDataRow(tmpDr, obj.name)
            Else
                scXml.getComboListDataRow(tmpDr, obj.name, strComboObjKey)
            End If

            '区分時分割数
            splitNum = scXml.getComboListSplit(tmpDr)
            '区分時分割文字
            splitString = scXml.getComboListSplitChar(tmpDr)
            'NULL追加区分
            NullAdd = scXml.getComboNullAdd(tmpDr)
            '重複除去モード
            DistinctMode = CInt(scXml.getComboDistinctMode(tmpDr))
            '自動設定モード取得
            ItemMakeType = scXml.getComboItemMakeType(tmpDr)

            ' ItemMakeType 1 fills from SQL through an engine and 2 from a code list XML file;
            ' any other value adds one blank item. Items are appended, not cleared.
            Select Case ItemMakeType
                Case 1
                    'SQL実行
                    '必要なＩＤを取得する
                    SQLID = scXml.getComboDBSqlID(tmpDr)
                    ' DBENAME must be one of the engines that initScreen placed in
                    ' localEngineTable, that is, an engine listed in the definition's engine list.
                    DBENAME = scXml.getComboDBEName(tmpDr)

                    '必須チェック
                    If SQLID = String.Empty Or DBENAME = String.Empty Then
                        Throw New ScreenException("画面制御システムエラー[コンボボックス作成][SQL_ID、またはDBE名が指定されていません]")
                    End If

                    'DBEngineの存在チェック
                    If localEngineTable.ContainsKey(DBENAME) = False Then
                        Throw New ScreenException("画面制御システムエラー[コンボボックス作成][指定したDBEはDBエンジンコントローラに設定されていません]")
                    End If

                    ' makeDataRowCombo is then given tmpDrSQLW to receive the SQL definition row
                    ' for SQLID. A False result stops here with the engine's ERR_MSG.
                    dbEngine = localEngineTable.Item(DBENAME)
                    'コンボボックス作成ＳＱＬの取得
                    If dbEngine.makeDataRowCombo(tmpDrSQLW, SQLID) = False Then
                        Throw New ScreenException("画面制御システムエラー[コンボボックス作成][" & dbEngine.ERR_MSG & "]")
                    End If
                    Dim tmpSql As New clsSQLEdit
                    Dim dbxml As New clsSqlXml
                    ' The engine needs the table name of that SQL definition to name its chain and
                    ' user code columns below.
                    Dim comboTableName As String = dbxml.getTableName(tmpDrSQLW)

                    'SQL実行
                    If IsNothing(Whash) Then
                        ' Whash is ByRef. A hash created here, with the chain and user
                        ' conditions inserted, is handed back to the caller.
                        Whash = New IT2EXHashTable
                    End If
                    If scXml.getDBWhereChainUsed(tmpDr) Then
                        ' Both codes are inserted with 0 as the third argument, and their values
                        ' come from the constructor.
                        Whash.Insert(dbEngine.getChainCodeDBColumn(comboTableName), ChainCode, 0)
                    End If
                    If scXml.getDBWhereUserUsed(tmpDr) Then
                        Whash.Insert(dbEngine.getUserCodeDBColumn(comboTableName), UserCode, 0)
                    End If

                    ' This list is handed to makeComboObject together with the SQL row, both
                    ' condition hashes, and the split count and character from the definition. A
                    ' False result stops with the engine's ERR_MSG.
                    arylist = New ArrayList
                    ' NullAdd is read as 0 all-blank add, 1 no add, 2 remove blanks.
                    If NullAdd = 0 Then
                        ' The blank is seeded as item 0 before the query runs. The NullAdd 0
                        ' cleanup below looks for a second blank at index 1, so a list that comes
                        ' back as "", "", "01:A" ends as "", "01:A".
                        arylist.Add("")
                    End If
                    'SQL実行
                    If dbEngine.makeComboObject(tmpDrSQLW, Whash, DmyWHash, arylist, splitNum, splitString) = False Then
                        Throw New ScreenException("画面制御システムエラー[コンボボックス作成][" & dbEngine.ERR_MSG & "]")
                    End If

                    '検索結果が空の場合
                    If IsNothing(arylist) Then
                        arylist.Add("")
                    End If

                    '追加処理区分(0:全空行追加1:追加しない2:全空行追加しない)
                    Select Case NullAdd
                        Case 0
                            '空行が取得された場合
                            If arylist.Count > 1 AndAlso arylist(1) = String.Empty Then
                                arylist.RemoveAt(1)
                            End If
                        Case 1
                        Case 2
                            '空白を全部とる
                            arylist.Remove("")
                    End Select

                    '重複除去モード判定
                    If IsNothing(arylist) OrElse arylist.Count = 0 Then
                    ElseIf DistinctMode = 1 Then
                        ' An empty list skips this branch entirely. Otherwise the items are copied
                        ' aside and the list is cleared, so it can be rebuilt in its original
                        ' order.
                        Dim tmparyList As New ArrayList
                        Dim blDpList As New ArrayList

                        ' Only the first item for each key part is put back. With split character
                        ' ":", the keys of "01:A" and "01:B" are both "01".
                        tmparyList.AddRange(arylist.ToArray)
                        arylist.Clear()


                        For i As Integer = 0 To tmparyList.Count - 1
                            ' Duplicates are judged on the text before the first character of
                            ' splitString. "01:A", "01:B", "02:C" becomes "01:A", "02:C".
                            Dim blListString As String = tmparyList(i).ToString.Split(CType(splitString, Char))(0)
                            If Not blDpList.Contains(blListString) Then
                                blDpList.Add(blListString)
                                arylist.Add(tmparyList(i))
                            End If
                        Next
                    End If

                    ' Under TextMode 2, items exactly equal to "0" are dropped. Indices are
                    ' gathered first and removed from the highest down, so earlier removals do not
                    ' shift later ones. For "", "0", "1", "0" the indices are 1 and 3; removing 3
                    ' and then 1 leaves "", "1".
                    If CType(obj, IT2EXCcmbBox).TextMode = 2 Then
                        Dim delList As New ArrayList

                        For i As Integer = 0 To arylist.Count - 1
                            If arylist(i) = "0" Then
                                delList.Add(i)
                            End If
                        Next

                        For i As Integer = delList.Count - 1 To 0 Step -1
                            arylist.RemoveAt(CType(delList(i), Integer))
                        Next

                        obj.items.AddRange(arylist.ToArray)
                    Else
                        obj.items.AddRange(arylist.ToArray)
                    End If
                Case 2
                    ' The code list branch takes the file name and list key from the definition,
                    ' and both are required. The file is opened and read on every call here, not
                    ' taken from CodeListClassHash.
                    DMC_XMLNAME = scXml.getComboXmlFileName(tmpDr)
                    DMC_XMLKEY = scXml.getComboXmlKey(tmpDr)

                    '必須チェック
                    If DMC_XMLNAME = String.Empty Or DMC_XMLKEY = String.Empty Then
                        Throw New ScreenException("画面制御システムエラー[コンボボックス作成][XMLFILE名、またはXMLキー名が指定されていません]")
                    End If

                    ' The code list file name is relative to the directory of the screen
                    ' definition file.
                    Dim XmlClass As New clsCodeListXml(Path.Combine(XmlDir, DMC_XMLNAME))

                    '分割情報指定未作業（区分分割
                    If XmlClass.initCodeList() = False Then

                        Throw New ScreenException("画面制御システムエラー[コンボボックス作成][" & XmlClass.ERR_MSG & "]")
                    End If

                    '配列化
                    Dim outAry As Object()

                    ' splitNum 1, 2 and 3 select the 2-, 3- and 4-item code list forms; any
                    ' other value selects the plain list. NullAdd 0 selects the True variant
                    ' of each.
                    Select Case splitNum
                        Case 1
                            If NullAdd = 0 Then
                                outAry = CType(XmlClass.getCodeList_2item(DMC_XMLKEY, splitString, True), Object())
                            Else
                                outAry = CType(XmlClass.getCodeList_2item(DMC_XMLKEY, splitString, False), Object())
                            End If
                        Case 2
                            If NullAdd = 0 Then
                                outAry = CType(XmlClass.getCodeList_3item(DMC_XMLKEY, splitString, True), Object())
                            Else
                                outAry = CType(XmlClass.getCodeList_3item(DMC_XMLKEY, splitString, False), Object())
                            End If
                        Case 3
                            If NullAdd = 0 Then
                                outAry = CType(XmlClass.getCodeList_4item(DMC_XMLKEY, splitString, True), Object())
                            Else
                                outAry = CType(XmlClass.getCodeList_4item(DMC_XMLKEY, splitString, False), Object())
                            End If
                        Case Else
                            If NullAdd = 0 Then
                                outAry = CType(XmlClass.getCodeList(DMC_XMLKEY, True), Object())
                            Else
                                outAry = CType(XmlClass.getCodeList(DMC_XMLKEY, False), Object())
                            End If
                    End Select
                    '結果がナッシングなら
                    If IsNothing(outAry) Then
                        ' AddRange rejects Nothing, so an empty result becomes a single blank
                        ' item.
                        ReDim outAry(0)
                        outAry(0) = ""
                    End If

                    'コンボボックスへのセット
                    obj.items.AddRange(outAry)
                Case Else
                    ' Any other make type appends one blank item, whatever NullAdd says.
                    obj.items.add("")
            End Select
        Catch ex As Exception
            ' ScreenExceptions raised inside the Try are caught here as well and wrapped again, so
            ' their message ends up nested inside a second combo-build prefix.
            Throw New ScreenException("画面制御システムエラー[コンボボックス作成][" & ex.Message & "]")
        End Try
    End Sub

    'データＲｏｗを使用してコンボボックスにアイテムセット
    Public Sub setComboBoxItemFromDataRow(ByVal DrAry() As DataRow, ByRef obj As IT2EXCcmbBox, Optional ByVal RepetitionFlg As Boolean = False)
        ' Rebuilds obj's items from DrAry. Each row with a non-null source value gives one item:
        ' the value of the column named by obj's combo definition, optionally followed by the
        ' split string and a second column. Blanks are handled by NullAdd after all rows are read.
        Try
            Dim outAry As ArrayList
            Dim outString As String
            Dim outColumnName As String
            Dim tmpDr As System.Data.DataRow
            Dim tmpCompoName As String

            Dim nonNullResult As New ArrayList
            Dim splitString As String
            Dim nullVisible As Boolean = False

            Dim DistinctMode As Integer

            outAry = New ArrayList

            ' The list is rebuilt from DrAry on each call.
            obj.Items.Clear()
            ' The definition is looked up again for every row with the same control name. The
            ' tmpDr left after the loop comes from the last row, and the NullAdd checks below read
            ' it.
            For Each tmpRow As System.Data.DataRow In DrAry
                '検索結果取得
                tmpCompoName = obj.Name

                'コンボボックス情報取得
                scXml.getComboListDataRow(tmpDr, tmpCompoName)

                'コンボボックスにデータがある場合
                If Not IsDBNull(tmpRow.Item(scXml.getComboItemMakeFromDrColumn(tmpDr))) Then
                    ' Only non-null values reach this line. A DBNull source value adds no item and
                    ' does not count as a blank for nullVisible.
                    outString = CType(tmpRow.Item(scXml.getComboItemMakeFromDrColumn(tmpDr)), String)
                    outColumnName = scXml.getComboItemMakeFromDrColumnSplit(tmpDr)
                    splitString = scXml.getComboListSplitChar(tmpDr)

                    DistinctMode = CInt(scXml.getComboDistinctMode(tmpDr))

                    If outColumnName <> String.Empty Then
                        If DistinctMode = 1 Then
                            ' Distinct mode here applies only when a suffix column is defined, and
                            ' it keys on the raw code. With split string ":", rows "01"/"Tablet"
                            ' and "01"/"Powder" give only "01:Tablet". Without a suffix column,
                            ' repeats are governed by RepetitionFlg alone.
                            If nonNullResult.Contains(outString) Then
                                Continue For
                            End If
                            nonNullResult.Add(outString)
                        End If

                        ' The item is the code, the split string, then the extra column, for
                        ' example "01" & ":" & "Tablet" gives "01:Tablet". Distinct mode is
                        ' applied to the code before the suffix is added.
                        outString &= splitString & tmpRow.Item(outColumnName)
                    End If

                    ' With TextMode 2, a value that is numerically zero is dropped rather than
                    ' listed.
                    If obj.TextMode = 2 AndAlso IsNumeric(outString) _
                        AndAlso CDbl(outString) = 0 Then

                    Else
                        ' nullVisible records that the data itself produced a blank item. That
                        ' fact selects which NullAdd rule applies after the loop.
                        If outString = String.Empty Then
                            nullVisible = True
                        End If

                        ' Without RepetitionFlg, exactly equal items are added once.
                        If RepetitionFlg Then
                            outAry.Add(outString)
                        Else
                            If Not outAry.Contains(outString) Then
                                outAry.Add(outString)
                            End If
                        End If
                    End If
                End If
            Next

            ' A blank seen in the data is removed under NullAdd 2. When no blank was seen,
            ' NullAdd 0 puts one at the top.
            If nullVisible = True Then
                '追加処理区分(0:全空行追加1:追加しない2:全空行追加しない)
                If scXml.getComboNullAdd(tmpDr) = 2 Then
                    outAry.Remove("")
                End If
            Else
                If scXml.getComboNullAdd(tmpDr) = 0 Then
                    outAry.Insert(0, "")
                End If
            End If

            ' The built list goes into the combo that was emptied at the start, so the combo shows
            ' exactly these items in row order.
            obj.Items.AddRange(outAry.ToArray.Clone)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[DataRowコンボボックス作成][" & ex.Message & "]")
        End Try
    End Sub

    '共通のコンボボックス生成
    Public Sub setComboBoxItemFromDataRowGroup(ByVal strGroupName As String, ByVal DrAry() As DataRow)
        ' Fills every combo registered for strGroupName from one DrAry. The first pass clears each
        ' combo. The second pass walks rows in the outer loop and combos in the inner loop, so
        ' each combo receives its items in row order, and the Contains checks keep each text to at
        ' most one copy per combo.
        Dim comboList As Collection
        Dim tmpDr As System.Data.DataRow
        Dim tmpCompoName As String
        Dim resultString As String
        Dim resultColumnName As String
        Dim nullAdded As Integer
        Dim splitString As String

        Dim DistinctMode As Integer
        Dim DistinctHash As IT2EXHashTable

        Try
            nullAdded = 0
            ' One DistinctHash serves every combo in the call. Its keys join the control name and
            ' the code, which keeps each combo's duplicate tracking separate.
            DistinctHash = New IT2EXHashTable

            comboList = GroupComboHash(strGroupName.ToUpper)
            For Each nowitems In comboList

                ' The first pass clears every combo in the group and adds the leading blank
                ' for NullAdd 0 before any data row is read.
                CType(nowitems, IT2EXCcmbBox).Items.Clear()

                'コンボボックス情報取得
                tmpCompoName = CType(nowitems, IT2EXCcmbBox).Name
                ' The definition is read per combo. A combo without one gets no leading blank here
                ' and is skipped again in the row pass below.
                scXml.getComboListDataRow(tmpDr, tmpCompoName)

                'あらかじめ空行を追加するかどうか調べる
                If Not IsNothing(tmpDr) Then
                    nullAdded = scXml.getComboNullAdd(tmpDr)
                    If nullAdded = 0 Then
                        CType(nowitems, IT2EXCcmbBox).Items.Add("")
                    End If
                End If
            Next

            For Each tmpRow As System.Data.DataRow In DrAry
                For Each nowitems In comboList
                    '検索結果取得
                    tmpCompoName = CType(nowitems, IT2EXCcmbBox).Name
                    ' The definition row is fetched again for every row and combo pair, using the
                    ' same control name as in the first pass.
                    scXml.getComboListDataRow(tmpDr, tmpCompoName)

                    ' A combo without a definition keeps what the first pass gave it. A DBNull
                    ' source value adds at most one blank, and only under NullAdd 1; under any
                    ' other mode the row adds nothing to that combo.
                    If IsNothing(tmpDr) = False Then
                        'コンボボックスにデータがある場合

                        If IsDBNull(tmpRow.Item(scXml.getComboItemMakeFromDrColumn(tmpDr))) = True Then
                            '0件対応
                            If scXml.getComboNullAdd(tmpDr) = 1 AndAlso Not CType(nowitems, IT2EXCcmbBox).Items.Contains("") Then
                                CType(nowitems, IT2EXCcmbBox).Items.Add("")
                            End If
                        Else
                            '用法・用量はコラム指定対応
                            resultString = CType(tmpRow.Item(scXml.getComboItemMakeFromDrColumn(tmpDr)), String)

                            ' The source column, the suffix column and the split string all come
                            ' from each combo's own definition, so combos of one group may show
                            ' different columns of the same rows.
                            resultColumnName = scXml.getComboItemMakeFromDrColumnSplit(tmpDr)
                            splitString = scXml.getComboListSplitChar(tmpDr)

                            DistinctMode = CInt(scXml.getComboDistinctMode(tmpDr))

                            If resultColumnName <> String.Empty Then
                                If DistinctMode = 1 Then
                                    ' The distinct key is the control name followed by the
                                    ' code, for example "cboA" & "01", so each combo removes
                                    ' its own duplicates.
                                    If DistinctHash.ContainsKey(tmpCompoName & resultString) Then
                                        Continue For
                                    End If
                                    ' Only the key is tested later; the suffix value stored with
                                    ' it is never read again.
                                    DistinctHash.Add(tmpCompoName & resultString, tmpRow.Item(resultColumnName).ToString)
                                End If
                                resultString &= splitString & tmpRow.Item(resultColumnName)
                            End If

                            ' Text already in the combo is skipped whatever DistinctMode says.
                            ' Under TextMode 2, "0" or "0.00" then turns into a blank, which is
                            ' added at most once.
                            If Not CType(nowitems, IT2EXCcmbBox).Items.Contains(resultString) Then
                                ' Under TextMode 2 a numeric zero becomes blank. The blank is
                                ' then added unless NullAdd is 2 or a blank is already
                                ' present.
                                If nowitems.TextMode = 2 AndAlso IsNumeric(resultString) AndAlso CDbl(resultString) = 0 Then
                                    resultString = ""
                                End If

                                If resultString = String.Empty Then
                                    If scXml.getComboNullAdd(tmpDr) <> 2 AndAlso Not CType(nowitems, IT2EXCcmbBox).Items.Contains(resultString) Then
                                        CType(nowitems, IT2EXCcmbBox).Items.Add(resultString)
                                    End If
                                Else
                                    CType(nowitems, IT2EXCcmbBox).Items.Add(resultString)
                                End If
                            End If
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[DataRowコンボボックス作成][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one value into Obj from a bind definition row. The bind type decides where the value
    ''' comes from, and the display type decides how it is shown. Obj is late-bound and must have
    ''' the Text or Checked member that the display type uses. DBNull values reach the display step
    ''' as empty strings.
    ''' </summary>
    Private Sub setDataBind(ByRef Obj As Object, ByRef BindInfoDr As DataRow, ByRef BindData As DataRow)
        Dim tmpData As Object
        Try
            Dim bindType As Integer
            bindType = scXml.getBindType(BindInfoDr)

            'データセットが必要な場合
            '（１）用法・用量の場合[分割文字で２項目にする
            '（２）コンボボックスの場合[マスター]リスト名称
            Select Case bindType
                ' Bind type 0 clears the text, 1 takes the default value from the definition,
                ' and 2 reads the bound column of BindData.
                Case 0
                    Obj.text = ""
                Case 1
                    tmpData = scXml.getBindDafaultValue(BindInfoDr)
                Case 2
                    ' The column name comes from the bind definition. A name that is not in
                    ' BindData's table throws and is reported as a DataBind error.
                    tmpData = BindData(scXml.getBindDBColumnName(BindInfoDr))
            End Select

            If IsDBNull(tmpData) Then
                tmpData = ""
            End If

            'ゼロ補完モードか？
            Dim tmpComboObj As New IT2EXCcmbBox
            ' These two new controls exist only so that their type names can be compared with
            ' Obj's type below.
            Dim tmpTextObj As New IT2EXCtextBox
            Dim objType As String = Obj.GetType.ToString
            ' Types are compared by full type name, so only these exact control types get the
            ' TextMode 2 zero-to-blank rule.
            If objType = tmpComboObj.GetType.ToString Then
                ' The late-bound comparison treats numeric text as a number, so "0", "000" and
                ' "0.0" all count as zero and become blank.
                If CType(Obj, IT2EXCcmbBox).TextMode = 2 AndAlso _
                   Not IsDBNull(tmpData) AndAlso _
                   IsNumeric(tmpData) AndAlso _
                   tmpData = 0 Then
                    tmpData = ""
                End If
            ElseIf objType = tmpTextObj.GetType.ToString Then
                If CType(Obj, IT2EXCtextBox).TextMode = 2 AndAlso _
                  Not IsDBNull(tmpData) AndAlso _
                  IsNumeric(tmpData) AndAlso _
                  tmpData = 0 Then
                    tmpData = ""
                End If
            End If

            '表示タイプでの分類
            Select Case scXml.getSingleDisplayType(BindInfoDr)
                Case 0
                    Obj.text = tmpData
                Case 1
                    '単品表示
                    Dim codeListField As String

                    codeListField = scXml.getBindCodeListID(BindInfoDr)

                    ' Display type 1 shows the code list entry for the value rather than the
                    ' value itself.
                    Obj.text = getCodeListData(codeListField, tmpData, scXml.getBindCodeListType(BindInfoDr), True)
                Case 2
                    'コンボボックスの表示
                    Dim tmpCboTest As New IT2EXCcmbBox
                    Dim findFlg As Boolean = False
                    ' This branch compares the short type name, while the zero rule above compares
                    ' full type names.
                    If Obj.GetType.Name = tmpCboTest.GetType.Name Then

                        For i As Integer = 0 To CType(Obj, IT2EXCcmbBox).Items.Count - 1
                            ' An item is selected when its text before the first character of
                            ' SplitChr equals the value. With no such item the value is
                            ' written to Text, as for a text box.
                            If CType(Obj, IT2EXCcmbBox).Items(i).ToString.Split(CType(CType(Obj, IT2EXCcmbBox).SplitChr, Char))(0) = tmpData Then
                                CType(Obj, IT2EXCcmbBox).SelectedIndex = i
                                findFlg = True
                                Exit For
                            End If
                        Next
                        If findFlg = False Then
                            '一致するコンボアイテムがなければテキストボックスへの値設定時と同様
                            CType(Obj, IT2EXCcmbBox).Text = CStr(tmpData)
                        End If
                    Else
                        Obj.text = tmpData
                    End If
                Case 3
                    ' Display type 3 checks the box only for the text "TRUE" in any case. Type
                    ' 8 checks it for any non-empty value.
                    If CStr(tmpData).ToUpper = "TRUE" Then
                        ' CBool("TRUE") and CBool("FALSE") give True and False. The box ends
                        ' checked only for the text true in any case, such as "True" or "TRUE".
                        Obj.checked = CBool("TRUE")
                    Else
                        Obj.checked = CBool("FALSE")
                    End If

                Case 8
                    If IsNothing(tmpData) Then
                        Obj.checked = False
                    ElseIf IsDBNull(tmpData) Then
                        Obj.checked = False
                    Else
                        If tmpData.ToString <> String.Empty Then
                            ' "0" and "FALSE" are non-empty, so under display type 8 they check
                            ' the box, unlike under display type 3.
                            Obj.checked = True
                        Else
                            Obj.checked = False
                        End If

                    End If
                Case Else
                    Obj.text = tmpData
            End Select

        Catch ex As Exception
            ' The message box appears before the exception moves on. Callers that also show a box,
            ' such as setSingleObjectDataBind, therefore make the user see two.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw New ScreenException("画面制御システムエラー[DataBind][" & ex.Message & "]")
        End Try
    End Sub

    '汎用オブジェクトに関するメソッド
    'オブジェクトの名前からオブジェクト選択によるプロパティセット
    Public Sub setSimpleObjectProperty(ByRef Obj As Object)
        Try
            ' Looks up the definition properties by the control's own Name.
            setSimpleObjectProperty(Obj.name.ToString, Obj)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[プロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'オブジェクトの名称指定によるプロパティセット
    Public Sub setSimpleObjectProperty(ByVal strObjName As String, ByRef Obj As Object)
        Dim drAry() As DataRow
        Dim tmpName, tmpValue As String
        Try
            ' The property rows defined for strObjName are applied one after another in the order
            ' scXml returns them.
            scXml.getObjectPropertyDataRowArray(drAry, strObjName)
            If IsNothing(drAry) Then
                Exit Sub
            End If

            For i As Integer = 0 To drAry.Length - 1
                tmpName = scXml.getPropertyName(drAry(i))
                tmpValue = scXml.getPropertyValue(drAry(i))
                ' A property is applied only when both its name and its value are non-empty. A
                ' control with no definition is left as it is.
                If tmpName <> String.Empty And tmpValue <> String.Empty Then
                    PropertySet.setproperty(Obj, tmpName, tmpValue)
                End If
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[プロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'オブジェクトの名称指定によるプロパティセット
    Public Sub setSimpleObjectProperty(ByVal strObjName As String, ByVal strObjKey As String, ByRef Obj As Object)
        ' Same as the name-only form, except that the lookup also receives strObjKey.
        Dim drAry() As DataRow
        Dim tmpName, tmpValue As String
        Try
            scXml.getObjectPropertyDataRowArray(drAry, strObjName, strObjKey)
            If IsNothing(drAry) Then
                Exit Sub
            End If

            For i As Integer = 0 To drAry.Length - 1
                tmpName = scXml.getPropertyName(drAry(i))
                tmpValue = scXml.getPropertyValue(drAry(i))
                If tmpName <> String.Empty And tmpValue <> String.Empty Then
                    PropertySet.setproperty(Obj, tmpName, tmpValue)
                End If
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[プロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'Collectionに対する一括の設定
    Public Sub setSimpleObjectProperty(ByRef collect As Collection)
        ' Each item is looked up by its own name. The first failure stops the loop, so later items
        ' keep their old properties.
        Try
            For Each nowitems In collect
                setSimpleObjectProperty(nowitems)
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[プロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Only direct children of the collection are visited; controls inside nested containers keep
    ''' their properties.
    ''' </summary>
    Public Sub setSimpleObjectProperty(ByRef ctlCollect As System.Windows.Forms.Control.ControlCollection)
        Try
            For Each nowitems In ctlCollect
                setSimpleObjectProperty(nowitems)
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[プロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    '単体データに関するメソッド
    '単体データの取得戻り値はデータの件数
    Public Function setSingleDBData(ByVal strDataID As String) As Integer
        Try
            DmyWHash = New IT2EXHashTable

            ' DmyWHash is passed in as the condition hash, but the called overload assigns a new
            ' DmyWHash before building the SQL. The two end up as different objects, and the chain
            ' and user conditions go into the one passed here.
            Return setSingleDBData(strDataID, DmyWHash)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータ取得][" & ex.Message & vbCrLf & ex.StackTrace & "]")
        End Try
    End Function

    '単体データの取得戻り値はデータの件数
    Public Function setSingleDBData(ByVal strDataID As String, ByVal WhereHash As IT2EXHashTable) As Integer
        ' Runs the query defined for strDataID. The SQL ID and engine name come from the data ID's
        ' definition, the engine supplies the SQL row, chain and user conditions are added as the
        ' definition asks, and the result is cached under the upper-cased ID. Callers then read it
        ' through the getSingle methods or bind it with setSingleObjectDataBind.
        Dim tmpDataSet As DataSet
        Dim SqlString As String
        Dim SQLID As String
        Dim dbeName As String
        Dim tmpTableName As String
        Dim dbEngine As clsBaseEngine
        Dim tmpDR As DataRow

        Try
            tmpDataSet = New DataSet

            '画面DB共通オブジェクト生成
            Dim sqlEdit As New clsSQLEdit
            Dim sqlXml As clsSqlXml

            DmyWHash = New IT2EXHashTable

            'データテーブルHash作成
            If IsNothing(DataSetHash) Then
                DataSetHash = New Hashtable
            End If

            'SQLIDとエンジン名の取得
            SQLID = scXml.getSingleDBSQLID(strDataID.ToUpper)
            dbeName = scXml.getSingleDBEngineName(strDataID.ToUpper)

            If SQLID = String.Empty Or dbeName = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[単体DBデータ取得][SQLID定義エラー]")
            End If

            If localEngineTable.ContainsKey(dbeName) = False Then
                Throw New ScreenException("画面制御システムエラー[単体DBデータ取得][DBエンジン定義エラー]")
            Else
                dbEngine = localEngineTable(dbeName)
            End If

            If dbEngine.makeDataRowSelect(tmpDR, SQLID) = False Then
                Throw New ScreenException("画面制御システムエラー[単体DBデータ取得][" & dbEngine.ERR_MSG & "]")
            End If

            'Drより対象テーブル名を取得
            sqlXml = New clsSqlXml
            tmpTableName = sqlXml.getTableName(tmpDR)

            'Whereを作成
            If IsNothing(WhereHash) Then
                WhereHash = New IT2EXHashTable
            End If

            ' WhereHash is passed ByVal, but it is an object, so the conditions inserted here are
            ' also added to the caller's hash.
            If scXml.getSingleDBWhereChainUsed(strDataID) = True Then
                WhereHash.Insert(dbEngine.getChainCodeDBColumn(tmpTableName.ToUpper), ChainCode, 0)
            End If
            If scXml.getSingleDBWhereUserUsed(strDataID) = True Then
                WhereHash.Insert(dbEngine.getUserCodeDBColumn(tmpTableName.ToUpper), UserCode, 1)
            End If
            ' makeSQLSelect receives the definition row, the condition hash, the always-empty
            ' DmyWHash and an empty string; an empty result is treated as failure. getDataDataSet
            ' then fills tmpDataSet under the definition's table name, and only Tables(0) is read
            ' afterwards.
            SqlString = sqlEdit.makeSQLSelect(tmpDR, WhereHash, DmyWHash, "")

            'SQL上がっていなかった場合例外発生
            If SqlString = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[SQL作成失敗][" & dbEngine.ERR_MSG & "]")
            End If

            'データセット取得
            If dbEngine.getDataDataSet(tmpDataSet, tmpTableName, SqlString) = False Then
                Throw New ScreenException("画面制御システムエラー[SQL実行失敗][" & dbEngine.ERR_MSG & "]")
            End If

            'データセットがすでに存在していたら削除して書き直す
            If DataSetHash.Contains(strDataID.ToUpper) Then
                DataSetHash.Remove(strDataID.ToUpper)
            End If
            DataSetHash.Add(strDataID.ToUpper, tmpDataSet)

            ' Returns the number of rows read. The result set replaces any earlier one under
            ' the same upper-cased ID.
            Return tmpDataSet.Tables(0).Rows.Count
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータ取得][" & ex.Message & "]")
        End Try
    End Function

    '単体データの取得SetDBDataを実行する前に必要件数を調べる
    Public Function getSingleDBDataCount(ByVal strDataID As String) As Integer
        Try
            ' The count is read from a copy of the cached set, so counting never changes the
            ' cache.
            If DataSetHash.Contains(strDataID.ToUpper) Then
                Return CType(DataSetHash(strDataID.ToUpper), DataSet).Copy.Tables(0).Rows.Count
            Else
                ' -1 means the ID has not been loaded, as distinct from a loaded result with 0
                ' rows.
                Return -1
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータ件数][" & ex.Message & "]")
        End Try
    End Function

    '単体データのレコードを取得DataSet件数が１件でも可だがデータ行は指定しないと1行目になる
    Public Sub getSingleDBDataRow(ByRef paraDr As DataRow, ByVal strDataID As String, Optional ByVal dataRowNo As Integer = 0)
        Try
            If DataSetHash.Contains(strDataID.ToUpper) Then
                Dim tmpDS As DataSet
                ' Rows come from a copy, so changes to the returned row do not reach the
                ' cached result set.
                tmpDS = CType(DataSetHash(strDataID.ToUpper), DataSet).Copy
                paraDr = tmpDS.Tables(0).Rows(dataRowNo)
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    'WHash参照で行を選ぶ
    Public Sub getSingleDBDataRow(ByRef paraDr As DataRow, ByVal strDataID As String, ByRef WHash As IT2EXHashTable, Optional ByVal dataRowNo As Integer = 0)
        ' Selects from a copy of the cached set, using a filter built from WHash. It returns the
        ' dataRowNo-th match, or Nothing when nothing matches or the ID was never loaded.
        Try
            Dim strTmpSQLWhere As String
            Dim drTmp() As DataRow

            ' If makeSQLWhere returns a clause such as "WHERE CODE = '01'", the next line cuts it
            ' to " CODE = '01'", which DataTable.Select accepts as a filter expression.
            strTmpSQLWhere = (New clsSQLEdit).makeSQLWhere(WHash, "")
            ' makeSQLWhere's keyword is removed so the text can be used as a DataTable.Select
            ' filter.
            If strTmpSQLWhere.IndexOf("WHERE") >= 0 Then strTmpSQLWhere = strTmpSQLWhere.Replace("WHERE", "")
            If DataSetHash.Contains(strDataID.ToUpper) Then
                drTmp = CType(DataSetHash(strDataID.ToUpper), DataSet).Copy.Tables(0).Select(strTmpSQLWhere)
                If IsNothing(drTmp) OrElse drTmp.Length <= 0 Then
                    paraDr = Nothing
                Else
                    ' dataRowNo counts among the filtered rows only.
                    paraDr = drTmp(dataRowNo)
                End If
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    '単体データのレコード全てを取得
    Public Sub getSingleDBDataRowAry(ByRef paraDr() As DataRow, ByVal strDataID As String)
        ' Returns every row of a copy of the cached set in table order, or Nothing when the ID was
        ' never loaded.
        Dim tmpDS As DataSet
        Try
            If DataSetHash.Contains(strDataID.ToUpper) Then
                tmpDS = CType(DataSetHash(strDataID.ToUpper), DataSet).Copy
                paraDr = tmpDS.Tables(0).Select()
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Same filtering as the single-row variant, but it returns all matches. No match gives a
    ''' zero-length array from DataTable.Select, not Nothing.
    ''' </summary>
    Public Sub getSingleDBDataRowAry(ByRef paraDr() As DataRow, ByVal strDataID As String, ByRef WHash As IT2EXHashTable)
        Dim tmpDS As DataSet
        Dim strTmpSQLWhere As String
        Dim drTmp() As DataRow

        Try
            strTmpSQLWhere = (New clsSQLEdit).makeSQLWhere(WHash, "")
            If strTmpSQLWhere.IndexOf("WHERE") >= 0 Then strTmpSQLWhere = strTmpSQLWhere.Replace("WHERE", "")

            If DataSetHash.Contains(strDataID.ToUpper) Then
                tmpDS = CType(DataSetHash(strDataID.ToUpper), DataSet).Copy
                drTmp = tmpDS.Tables(0).Select(strTmpSQLWhere)
                If IsNothing(drTmp) Then
                    paraDr = Nothing
                End If
                paraDr = drTmp
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    '単品データの取得
    Public Sub getSingleDBDataSet(ByRef paraDs As DataSet, ByVal strDataID As String)
        ' Returns a full copy of the cached set, so the caller's changes never reach the cache.
        Try
            If DataSetHash.Contains(strDataID.ToUpper) Then
                paraDs = CType(DataSetHash(strDataID.ToUpper), DataSet).Copy
            Else
                paraDs = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータセット取得][" & ex.Message & "]")
        End Try
    End Sub

    'オブジェクトに単品データをバインド
    Public Sub setSingleObjectDataBind(ByVal strObjName As String, ByRef obj As Object, Optional ByVal DataRowNo As Integer = 0)
        ' Binds one control from the cached result of the data ID named in its bind definition. A
        ' control with no bind definition is left untouched. A definition whose data ID was never
        ' loaded raises an error.
        Dim tmpBindDr As DataRow
        Dim tmpDataSet As DataSet
        Dim tmpDataIDDr As DataRow

        Try

            '単体オブジェクトへのデータ設定用定義を取得
            scXml.getSingleDataBiadDataRow(tmpBindDr, strObjName)

            'バインド用DataRowがなければ処理中止
            If IsNothing(tmpBindDr) Then
                Exit Sub
            End If

            ' The data ID is read from the bind definition and upper-cased, matching the key under
            ' which setSingleDBData stores results.
            If DataSetHash.Contains(scXml.getSingleDataID(tmpBindDr).ToUpper) = False Then
                Throw New ScreenException("画面制御システムエラー[単体オブジェクトデータバインド][該当のデータIDDataSetなし]")
            End If
            tmpDataSet = CType(DataSetHash(scXml.getSingleDataID(tmpBindDr).ToUpper), DataSet)
            ' The cached DataSet is used directly, so the data ID must have been loaded first.
            ' DataRowNo past the last row throws.
            tmpDataIDDr = tmpDataSet.Tables(0).Rows(DataRowNo)

            If IsNothing(tmpDataIDDr) Then
                Throw New ScreenException("画面制御システムエラー[単体オブジェクトデータバインド][該当のデータIDDataRowNoなし]")
            End If

            setDataBind(obj, tmpBindDr, tmpDataIDDr)
        Catch ex As Exception
            ' setDataBind shows its own message box before throwing, so a failure there is
            ' followed by a second box from this handler.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw New ScreenException("画面制御システムエラー[単体オブジェクトデータバインド][" & ex.Message & "]")
        End Try
    End Sub

    'オブジェクトに単品データをバインド
    Public Sub setSingleObjectDataBind(ByVal strObjName As String, ByRef obj As Object, ByRef Dr As DataRow)
        ' Binds from a row that the caller supplies, for example one returned by
        ' getSingleDBDataRow, instead of reading the cache. The bind definition is still required,
        ' and a control without one is skipped.
        Dim tmpBindDr As DataRow
        Dim tmpDataIDDr As DataRow

        Try
            '単体オブジェクトへのデータ設定用定義を取得
            scXml.getSingleDataBiadDataRow(tmpBindDr, strObjName)

            'バインド用DataRowがなければ処理中止
            If IsNothing(tmpBindDr) Then
                Exit Sub
            End If

            ' The caller's row is bound directly, without reading the cache.
            tmpDataIDDr = Dr

            If IsNothing(tmpDataIDDr) Then
                Throw New ScreenException("画面制御システムエラー[単体オブジェクトデータバインド][該当のデータIDDataRowNoなし]")
            End If

            setDataBind(obj, tmpBindDr, tmpDataIDDr)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw New ScreenException("画面制御システムエラー[単体オブジェクトデータバインド][" & ex.Message & "]")
        End Try
    End Sub

    'Collectionに対しての一括Bind
    Public Sub setSingleObjectDataBind(ByRef collect As Collection, Optional ByVal DataRowNo As Integer = 0)
        ' Each item is bound under its own Name, all from the same DataRowNo. The first failure
        ' stops the loop.
        Try
            For Each nowitems In collect
                setSingleObjectDataBind(nowitems.name, nowitems, DataRowNo)
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体オブジェクトデータバインド][" & ex.Message & "]")
        End Try
    End Sub

    '単体オブジェクトへのデータバインドにより変更されたデータの対比用SQL更新文字列が返す関数
    Public Sub setSingleUpdateSet(ByRef Dr As DataRow, ByRef GrpBox As GroupBox, ByRef SetHash As IT2EXHashTable)
        ' Builds SetHash as a map from column name to value for each visible bound IT2EXCcmbBox
        ' and each visible, editable IT2EXCtextBox that sits directly inside GrpBox. The values
        ' are taken from Dr, not from the controls, so the hash holds the row's stored values for
        ' exactly those controls' columns.
        Dim tmpColumnname As String
        Try
            Dim tmpCboObj As New IT2EXCcmbBox
            Dim tmpTxtObj As New IT2EXCtextBox

            'Hash更新セット用Hashがインスタンス化されていなければインスタンス化する
            If IsNothing(SetHash) Then
                SetHash = New IT2EXHashTable
            End If

            ' Only visible combos, and visible text boxes that are not read-only, contribute.
            ' Every other control is ignored.
            For Each obj In GrpBox.Controls
                Dim objType As String = obj.GetType.ToString
                If objType = tmpCboObj.GetType.ToString Then
                    If CType(obj, IT2EXCcmbBox).Visible = False Then
                        Continue For
                    End If
                ElseIf objType = tmpTxtObj.GetType.ToString Then
                    If CType(obj, IT2EXCtextBox).Visible = False OrElse CType(obj, IT2EXCtextBox).ReadOnly = True Then
                        Continue For
                    End If
                Else
                    Continue For
                End If

                'データバインド定義がされていれば
                tmpColumnname = getSingleBindDBColumnName(obj.name)
                If IsNothing(tmpColumnname) Then
                    Continue For
                End If

                ' Dr must contain every such bound column, or the lookup throws and is reported as
                ' an UpdateSet error.
                SetHash.Add(tmpColumnname, Dr(tmpColumnname))
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体オブジェクトUpdateSet作成][" & ex.Message & "]")
        End Try
    End Sub

    'コードリスト関連　コードリストは速度向上のため一気に読み込みクラスとして保持メソッドはクラスの内部へ移動
    Public Sub initCodeList()
        Try
            ' Loads every code list named in the definition into CodeListClassHash, keyed by code
            ' list ID, with each file resolved against XmlDir.
            Dim arylist As New ArrayList
            Dim XmlClass As WeldeVio.clsCodeListXml

            ' The table is replaced before loading. If a file fails, the table is left partly
            ' filled and not Nothing, so getCodeListData does not retry the load and reports the
            ' IDs that are still missing as not initialised.
            CodeListClassHash = New Hashtable

            arylist = scXml.getCodeListArray

            '各コードの内容を読み込む
            For i As Integer = 0 To arylist.Count - 1
                XmlClass = New clsCodeListXml(Path.Combine(XmlDir, scXml.getCodeListFileName(arylist(i))))
                If XmlClass.initCodeList() = False Then
                    Throw New ScreenException("画面制御システムエラー[コードリスト初期化処理][" & XmlClass.ERR_MSG & "]")
                End If
                ' An ID listed twice in the definition makes Hashtable.Add throw.
                CodeListClassHash.Add(arylist(i), XmlClass)
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[コードリスト初期化処理][" & ex.Message & "]")
        End Try

    End Sub

    'コードリストより情報を取得
    Public Function getCodeListData(ByVal strCodeListID As String, ByVal strCode As String, ByVal intType As Integer, Optional ByVal blnRtnType As Boolean = True) As String
        ' Translates strCode through a code list. The lists are loaded once per instance on first
        ' use, and the key name stored for this list in the definition is passed along with the
        ' code, the type and a colon separator.
        Try
            '初期化処理
            If IsNothing(CodeListClassHash) Then
                initCodeList()
            End If

            ' The ID must be a code list named in the screen definition.
            If Not (CodeListClassHash.Contains(strCodeListID)) Then
                Throw New ScreenException("画面制御システムエラー[コードリスト値取得][CodeListが初期化されていません]")
            End If

            Dim strFindCode As String
            Dim XmlClass As WeldeVio.clsCodeListXml = CType(CodeListClassHash(strCodeListID), WeldeVio.clsCodeListXml)

            strFindCode = scXml.getCodeListKey(strCodeListID)
            ' blnRtnType True uses getFindCodeToNoCode, False uses getFindCode, both with ":"
            ' as separator.
            If blnRtnType Then
                strFindCode = XmlClass.getFindCodeToNoCode(strFindCode, strCode, intType, ":")
            Else
                strFindCode = XmlClass.getFindCode(strFindCode, strCode, intType, ":")
            End If

            Return strFindCode
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[コードリスト値取得][" & ex.Message & "]")
        End Try
    End Function

    '必須チェック機能（すべてのタイプ）
    'チェックしたデータに必須入力がない場合はフォーカスをセットする
    'エラーのコントロール名を配列で戻す
    Public Function checkInputMustBe(ByRef ctlCollect As System.Windows.Forms.Control.ControlCollection) As ArrayList
        ' Runs the required check on each direct child and returns the non-empty results in
        ' control order.
        Dim checkReturn As String
        Dim listToEditMustBe As ArrayList

        Try
            listToEditMustBe = New ArrayList
            ' Only direct children are checked; controls inside nested containers are not
            ' visited. An empty list means every check passed.
            For Each nowitems In ctlCollect
                checkReturn = checkInputMustBe(nowitems)
                If Not checkReturn = String.Empty Then
                    listToEditMustBe.Add(checkReturn)
                End If
            Next
            Return listToEditMustBe
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[必須チェック][" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns MustBeCheck's result unchanged. The collection form treats any non-empty string as a
    ''' failed control.
    ''' </summary>
    Public Function checkInputMustBe(ByRef ctl As Object) As String
        Try
            Return FuncValueCheck.MustBeCheck(ctl)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[必須チェック][" & ex.Message & "]")
        End Try
    End Function

    '必須入力チェックを行うオブジェクトに初期値を設定
    Public Sub initInputMustBe(ByRef ctlCollect As System.Windows.Forms.Control.ControlCollection)
        ' Forwards each direct child to FuncValueCheck.InitObject; nested containers are not
        ' visited.
        Try
            For Each nowitems In ctlCollect
                initInputMustBe(nowitems)
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[オブジェクト必須チェック初期化][" & ex.Message & "]")
        End Try
    End Sub

    Public Sub initInputMustBe(ByRef ctl As Object)
        Try
            FuncValueCheck.InitObject(ctl)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[オブジェクト必須チェック初期化][" & ex.Message & "]")
        End Try
    End Sub

    '拡張情報を取得する
    Public Function getExtraValue(ByVal strExtraName As String) As String
        Try
            ' Passes the extra name to the definition, and a lookup failure comes back as a
            ' ScreenException.
            Return scXml.getExtraValue(strExtraName)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張情報取得][" & ex.Message & "]")
        End Try
    End Function

    '1.12.13 ERR_MSG一部エラーでも戻らないことがあるため

    '拡張情報を取得する
    Public Function getExtraValueNonErr(ByVal strExtraName As String) As String
        Try
            Return scXml.getExtraValue(strExtraName)
        Catch ex As Exception
            ' Same lookup as getExtraValue, but any error returns an empty string instead of
            ' throwing.
            Return String.Empty
        End Try
    End Function

    '複数レコードデータの取得はSetDBDataを実行する前に件数を調べること
    '呼び出し方例獲得レコードデータセットが1件のときは通常のクラスを呼び出す
    '１レコード目のバインドデータを表示
    'データグリットにセット複数データの場合
    Public Sub setGroupObjectDataBind(ByVal strGroupName As String, ByRef DrAry() As DataRow, Optional ByVal DataRowNo As Integer = 0)

        Dim tmpCtlName As String
        Dim tmpDr As DataRow
        Dim tmpBindDr As DataRow
        Dim tmpObject As Object
        Dim tmpCollection As Collection
        Dim tmpCtlRowNo As Long
        Dim maxLine As Integer
        Dim DataNo As Integer

        ' The group must already be registered by setGroupCollection. Without that, the Collection
        ' taken below is Nothing and its first Contains call throws.
        Try
            tmpCollection = New Collection

            tmpCtlRowNo = DataRowNo

            'グループの定義を取得
            scXml.getGroupSettingDr(tmpDr, strGroupName.ToUpper)

            'コレクションの取得
            tmpCollection = CType(GroupCollectHash(strGroupName.ToUpper), Collection)

            ' maxLine is the number of detail lines per page from the group definition. Line
            ' numbers start at 1, matching the numeric suffixes of the control names.
            maxLine = scXml.getGroupMaxDetails(tmpDr)
            '１行おきのラインへのセット
            For DataNo = 1 To maxLine
                tmpCtlRowNo = DataRowNo + DataNo
                '各アイテムテキストボックスごとにデータセット
                For Each tmpCtlName In GroupCollectNameAry
                    ' GroupCollectNameAry holds tags from every registered group, so a tag whose
                    ' numbered control is not in this group is skipped here.
                    If Not tmpCollection.Contains(tmpCtlName & DataNo.ToString) Then
                        Continue For
                    End If
                    ' The control comes from the group collection by its full numbered name, but
                    ' its bind definition is looked up by tag alone. Every numbered copy of a
                    ' control therefore shares one definition.
                    tmpObject = tmpCollection(tmpCtlName & DataNo.ToString)

                    'バインド定義XMLよりの取得データは追加されたキーを探しながら
                    scXml.getGroupObjectDr(tmpBindDr, tmpCtlName)

                    'データバインド定義がされていれば
                    If IsNothing(tmpBindDr) = False Then
                        '1.13.07 表示探索時に空の行があるとエラーになっる事の対応
                        If DrAry.Length <= (tmpCtlRowNo - 1) Then Exit For
                        ' Once a line's row is past the end of DrAry, the tag loop for that line
                        ' is left. Later lines are past the end too and exit the same way, so
                        ' their controls keep whatever they showed before.
                        setDataBind(tmpObject, tmpBindDr, DrAry(tmpCtlRowNo - 1))
                    End If
                Next

            Next
        Catch ex As Exception
            ' Only the stack trace is shown to the user before the error is wrapped.
            MsgBox(ex.StackTrace)
            Throw New ScreenException("画面制御システムエラー[グループオブジェクトデータバインド][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Binds from the result cached under the group name by setGroupDBData or setGroupDBDataSet,
    ''' passing all of its rows in table order to the array form.
    ''' </summary>
    Public Sub setGroupObjectDataBind(ByVal strGroupName As String, Optional ByVal DataRowNo As Integer = 0)
        Dim tmpBindDr As DataRow
        Dim tmpDataSet As DataSet

        Try
            'グループの定義を取得
            scXml.getGroupSettingDr(tmpBindDr, strGroupName.ToUpper)

            If DataSetHash.Contains(strGroupName.ToUpper) = False Then
                Throw New ScreenException("画面制御システムエラー[グループオブジェクトデータバインド][該当のデータIDDataSetなし]")
            End If
            tmpDataSet = CType(DataSetHash(strGroupName.ToUpper), DataSet)
            If IsNothing(tmpDataSet) Then
                Throw New ScreenException("画面制御システムエラー[グループオブジェクトデータバインド][該当のグループDataSetなし]")
            End If
            'コレクションの取得
            setGroupObjectDataBind(strGroupName.ToUpper, tmpDataSet.Tables(0).Select(), DataRowNo)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループオブジェクトデータバインド][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Applies tag-keyed properties to each direct child. The inner handler swallows any
    ''' per-control error, whether it comes from the lookup or from applying a property, so one bad
    ''' control does not stop the others.
    ''' </summary>
    Public Sub setGroupObjectProperty(ByRef CtlCollect As System.Windows.Forms.Control.ControlCollection)
        Dim strObjName As String
        Try
            For Each nowitems In CtlCollect
                Try
                    ' Group properties are looked up by Tag, so numbered copies of one control
                    ' share one definition. Controls without a Tag are skipped.
                    strObjName = nowitems.tag.toString
                    If strObjName <> String.Empty Then
                        setSimpleObjectProperty(strObjName, nowitems)
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループコントロールセット][" & ex.Message & "]")
        End Try
    End Sub


    'コントロールグループをCollctionへセット
    '検索によって呼び元の画面からコントロールを取り出す
    'グループオブジェクト制御ではHashへの追加を行わない
    Public Sub setGroupCollection(ByVal strGroupName As String, ByRef CtlCollect As System.Windows.Forms.Control.ControlCollection)
        ' Registers the controls of CtlCollect whose Name contains their Tag as the numbered
        ' controls of strGroupName, keyed by Name, and adds each new tag to GroupCollectNameAry.
        ' For example, "txtQty3" with tag "txtQty" joins, while "lblTitle" with tag "txtQty" does
        ' not.
        Dim grpCollection As Collection
        Dim strObjName As String
        Dim strCtlName As String

        Try
            grpCollection = New Collection

            If IsNothing(GroupCollectHash) Then
                GroupCollectHash = New Hashtable
            End If

            If IsNothing(GroupCollectNameAry) Then
                GroupCollectNameAry = New ArrayList
            End If

            '呼び元画面コレクション
            For Each nowitems In CtlCollect
                ' Visible is read at registration time and reflects the control's effective
                ' visibility, which WinForms reports as False while a parent is hidden. A line
                ' that is hidden at this moment is left out of the group, so
                ' setGroupObjectVisibleFlase cannot show it later and setGroupObjectDataBind never
                ' binds it.
                Try
                    '表示されていないオブジェクトには対応しない
                    If nowitems.visible = False Then
                        Continue For
                    End If
                    strObjName = nowitems.tag.toString
                    strCtlName = nowitems.name
                    If strObjName = String.Empty Then
                        Continue For
                    End If

                    ' A control joins the group only when its name contains its Tag.
                    ' Per-control errors, such as a missing Tag or a duplicate name, skip that
                    ' control.
                    If Not strCtlName.IndexOf(strObjName) >= 0 Then
                        Continue For
                    End If

                    ' The Collection key is the control Name. A second control with the same Name
                    ' makes Add throw, and the inner handler skips that control.
                    grpCollection.Add(nowitems, strCtlName)
                    If Not GroupCollectNameAry.Contains(strObjName) Then
                        GroupCollectNameAry.Add(strObjName)
                    End If
                Catch ex As Exception

                End Try
            Next

            ' Hashtable.Add throws when the group is already registered, so each group name
            ' can be set only once per instance.
            GroupCollectHash.Add(strGroupName.ToUpper, grpCollection)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループコントロールセット][" & ex.Message & "]")
        End Try
    End Sub

    'Collectionを取得
    Public Function getGroupCollection(ByVal strGroupName As String) As Collection
        ' Returns Nothing both before any group has been registered and for an unknown group name.
        Try
            If IsNothing(GroupCollectHash) Then
                Return Nothing
            End If

            If GroupCollectHash.Contains(strGroupName.ToUpper) = False Then
                Return Nothing
            End If

            Return CType(GroupCollectHash(strGroupName.ToUpper), Collection)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループコントロール取得][" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Builds the key by appending the line number to the control tag, so ("GRP", "txtQty", 3)
    ''' looks up "txtQty3" in group GRP.
    ''' </summary>
    Public Function getGroupObject(ByVal strGroupName As String, _
                               ByVal ObjKeyName As String, _
                               ByVal intRowNo As Integer) As Object

        Try
            Return getGroupObject(strGroupName, ObjKeyName & intRowNo.ToString)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループオブジェクト取得][" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' An unregistered group gives Nothing from getGroupCollection, and a missing key makes
    ''' Collection.Item throw. Both cases are reported as a ScreenException.
    ''' </summary>
    Public Function getGroupObject(ByVal strGroupName As String, _
                                ByVal objName As String) As Object
        Dim grpCollection As Collection

        Try
            grpCollection = New Collection
            Return (getGroupCollection(strGroupName).Item(objName))
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループオブジェクト取得][" & ex.Message & "]")
        End Try
    End Function

    'JAN区分、商品区分のvisibleFalse処理
    Public Sub setGroupObjectVisibleFlase(ByVal strGroupName As String, ByVal FalseRowNo As Integer)
        ' Shows the lines up to FalseRowNo of a registered group and hides the rest, but only when
        ' the group definition enables detail visibility; otherwise nothing changes.
        ' GroupCollectHash must already exist when this runs.
        Dim grpCollection As Collection
        Dim strObjTag As String
        Dim tmpDr As DataRow
        Dim NoString As String

        Try
            grpCollection = New Collection

            '検索オプションタイトル変更設定を取得
            scXml.getGroupSettingDr(tmpDr, strGroupName.ToUpper)
            '使用するときFalseにするコントロール存在以外は取得不可のため


            If scXml.getGroupDetailVisible(tmpDr) = False Then
                Exit Sub
            End If


            If GroupCollectHash.Contains(strGroupName.ToUpper) Then
                grpCollection = CType(GroupCollectHash(strGroupName.ToUpper), Collection)
                If IsNothing(grpCollection) Then
                    Exit Sub
                End If

                For Each nowitems In grpCollection
                    Try
                        strObjTag = nowitems.tag.ToString
                        ' The line number is the name with the tag removed, for example
                        ' "txtQty12" with tag "txtQty" gives 12. Lines above FalseRowNo are
                        ' hidden and the rest are shown. A non-numeric remainder leaves the
                        ' control untouched.
                        NoString = nowitems.name.Replace(strObjTag, "")
                        If IsNumeric(NoString) Then
                            ' With FalseRowNo 3, "txtQty1" to "txtQty3" become visible and
                            ' "txtQty4" and later lines are hidden. FalseRowNo 0 hides every
                            ' numbered line.
                            If FalseRowNo < CType(NoString, Integer) Then
                                '日ごろの行数をこえていればＦａｌｓｅ
                                nowitems.visible = False
                            Else
                                nowitems.visible = True
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループコントロールVisibleFalse][" & ex.Message & "]")
        End Try
    End Sub

    '単体データの取得
    Public Function setGroupDBData(ByVal strGroupName As String) As Object
        Try
            DmyWHash = New IT2EXHashTable
            Return setGroupDBData(strGroupName, DmyWHash)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータ取得][" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Follows the same query flow as setSingleDBData, but the SQL ID, the engine name and the
    ''' chain and user flags all come from the group's setting row. The result is cached under the
    ''' upper-cased group name for setGroupObjectDataBind and the getGroup methods.
    ''' </summary>
    Public Function setGroupDBData(ByVal strGroupName As String, ByVal WhereHash As IT2EXHashTable) As Integer
        Dim tmpDataSet As New DataSet
        Dim SqlString As String
        Dim SQLID As String
        Dim dbeName As String
        Dim tmpTableName As String
        Dim dbEngine As clsBaseEngine
        Dim tmpDr As DataRow
        Dim tmpDr_2 As DataRow

        Try
            '画面DB共通オブジェクト生成
            Dim sqlEdit As New clsSQLEdit
            Dim sqlXml As clsSqlXml

            DmyWHash = New IT2EXHashTable

            'データテーブルHash作成
            If IsNothing(DataSetHash) Then
                DataSetHash = New Hashtable
            End If

            'SQLIDとエンジン名の取得
            scXml.getGroupSettingDr(tmpDr, strGroupName.ToUpper)
            SQLID = scXml.getGroupDataSQLID(tmpDr)
            dbeName = scXml.getGroupDataDBEngine(tmpDr)

            If SQLID = String.Empty Or dbeName = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[グループDBデータ取得][SQLID定義エラー]")
            End If

            If localEngineTable.ContainsKey(dbeName) = False Then
                Throw New ScreenException("画面制御システムエラー[グループデータ取得][DBエンジン定義エラー]")
            Else
                dbEngine = localEngineTable(dbeName)
            End If

            If dbEngine.makeDataRowSelect(tmpDr_2, SQLID) = False Then
                Throw New ScreenException("画面制御システムエラー[グループDBデータ取得エンジン内エラー][" & dbEngine.ERR_MSG & "]")
            End If

            'Drより対象テーブル名を取得
            sqlXml = New clsSqlXml
            tmpTableName = sqlXml.getTableName(tmpDr_2)

            'Whereを作成
            If IsNothing(WhereHash) Then
                WhereHash = New IT2EXHashTable
            End If

            ' The chain code goes in with 0 and the user code with 1 as the third argument, the
            ' same pattern the single and grid queries use.
            If scXml.getDBWhereChainUsed(tmpDr) = True Then
                WhereHash.Insert(dbEngine.getChainCodeDBColumn(tmpTableName.ToUpper), ChainCode, 0)
            End If
            If scXml.getDBWhereUserUsed(tmpDr) = True Then
                WhereHash.Insert(dbEngine.getUserCodeDBColumn(tmpTableName.ToUpper), UserCode, 1)
            End If

            'WHEREとSQL作成は一応グループで分ける
            SqlString = sqlEdit.makeSQLSelect(tmpDr_2, WhereHash, DmyWHash, "")

            'SQL上がっていなかった場合例外発生
            If SqlString = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[SQL作成失敗][" & dbEngine.ERR_MSG & "]")
            End If

            'データセット取得
            If dbEngine.getDataDataSet(tmpDataSet, tmpTableName, SqlString) = False Then
                Throw New ScreenException("画面制御システムエラー[SQL実行失敗][" & dbEngine.ERR_MSG & "]")

            End If

            'データセットがすでに存在していたら削除して書き直す
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                DataSetHash(strGroupName.ToUpper) = Nothing
                DataSetHash.Remove(strGroupName.ToUpper)
            End If
            DataSetHash.Add(strGroupName.ToUpper, tmpDataSet)

            Return tmpDataSet.Tables(0).Rows.Count
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータ取得][" & ex.Message & "]" & vbCrLf & ex.StackTrace)
        Finally
            ' Only the local reference is cleared; the DataSet already added to DataSetHash stays
            ' cached.
            tmpDataSet = Nothing
        End Try
    End Function

    'グループデータの取得SetDBDataを実行する前に必要件数を調べる
    Public Function getGroupDBDataCount(ByVal strGroupName As String) As Integer
        ' Returns -1 for a group that was never loaded, so it can be told apart from a loaded
        ' result with no rows.
        Try
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                Return CType(DataSetHash(strGroupName.ToUpper), DataSet).Copy.Tables(0).Rows.Count
            Else
                Return -1
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータ件数][" & ex.Message & "]")
        End Try
    End Function

    'グループデータを直接にいれる
    Public Sub setGroupDBDataSet(ByRef paraDs As DataSet, ByVal strGroupName As String)
        ' Lets a caller supply a group's data without a query, for example before calling
        ' setGroupObjectDataBind. A Nothing paraDs makes Copy throw, and the failure is reported
        ' as a ScreenException.
        Try
            If IsNothing(DataSetHash) Then
                DataSetHash = New Hashtable
            End If
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                DataSetHash.Remove(strGroupName.ToUpper)
            End If
            ' A copy is stored, so later changes to paraDs are not seen here.
            DataSetHash.Add(strGroupName.ToUpper, paraDs.Copy)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータセット][" & ex.Message & "]")
        End Try
    End Sub
    'グループデータの取得
    Public Sub getGroupDBDataSet(ByRef paraDs As DataSet, ByVal strGroupName As String)
        Try
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                ' The caller receives a copy, so its changes do not reach the cache.
                paraDs = CType(DataSetHash(strGroupName.ToUpper), DataSet).Copy
            Else
                paraDs = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータセット取得][" & ex.Message & "]")
        End Try
    End Sub

    'グループデータのレコードを取得
    Public Sub getGroupDBDataRow(ByRef paraDr As DataRow, ByVal strGroupName As String, Optional ByVal dataRowNo As Integer = 0)

        Try
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                Dim tmpDS As DataSet
                tmpDS = CType(DataSetHash(strGroupName.ToUpper), DataSet).Copy
                ' dataRowNo counts from 0 over all rows of the copy, and a number past the end
                ' throws.
                paraDr = tmpDS.Tables(0).Rows(dataRowNo)
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    'グループデータのレコードを取得
    Public Sub getGroupDBDataRowArray(ByRef paraDr() As DataRow, ByVal strGroupName As String)
        Dim tmpDS As DataSet

        Try
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                tmpDS = CType(DataSetHash(strGroupName.ToUpper), DataSet).Copy
                ' Select with no filter returns every row in table order.
                paraDr = tmpDS.Tables(0).Select()
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータレコード取得][" & ex.Message & "]")
        Finally
            ' Clearing the local does not affect the array already handed back, which keeps its
            ' rows.
            tmpDS = Nothing
        End Try
    End Sub

    'グループデータのレコードを取得ソートあり
    Public Sub getGroupDBDataRowArray(ByRef paraDr() As DataRow, ByVal strGroupName As String, ByVal strSorted As String)
        Dim tmpDS As DataSet

        Try
            If DataSetHash.Contains(strGroupName.ToUpper) Then
                tmpDS = CType(DataSetHash(strGroupName.ToUpper), DataSet).Copy
                ' strSorted is a DataTable.Select sort expression over all rows, such as "CODE
                ' ASC".
                paraDr = tmpDS.Tables(0).Select("", strSorted)
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータレコード取得][" & ex.Message & "]")
        Finally
            tmpDS = Nothing
        End Try
    End Sub

    'グループデータのレコードを取得Where区分
    Public Sub getGroupDBDataRowArray(ByRef paraDr() As DataRow, ByVal strGroupName As String, ByVal WHash As IT2EXHashTable)
        Try
            Dim strTmpSQLWhere As String

            strTmpSQLWhere = (New clsSQLEdit).makeSQLWhere(WHash, "")
            ' Here the keyword is removed together with its trailing space, as "WHERE ". The
            ' single and grid variants remove "WHERE" alone.
            If strTmpSQLWhere.IndexOf("WHERE") >= 0 Then strTmpSQLWhere = strTmpSQLWhere.Replace("WHERE ", "")

            Dim tmpDS As DataSet
            If DataSetHash.Contains(strGroupName.ToUpper) Then

                tmpDS = CType(DataSetHash(strGroupName.ToUpper), DataSet).Copy
                paraDr = tmpDS.Tables(0).Select(strTmpSQLWhere)
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループDBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    'グリット関連

    '=====================================================================================================================================
    '汎用オブジェクトに関するメソッド
    'オブジェクトの名前からオブジェクト選択によるプロパティセット
    Public Sub setGroupBoxAllObjectProperty(ByRef grpBox As GroupBox, Optional ByVal GroupItemExists As Boolean = True)
        ' Applies definition properties to a group box and its direct children, and can then
        ' register the children as a group named after the box. The order is the box by its own
        ' name, then the children by Tag, then the children by Name, and finally registration.
        Dim tmpGroupName As String
        ' The group name is the box's Name upper-cased, so later group calls must use that name.
        ' Because a group name can be registered only once, a second call for the same box with
        ' GroupItemExists True throws at registration.
        Try
            '空白セット
            tmpGroupName = grpBox.Name.ToUpper
            ' The box itself receives the properties defined under its own Name before any child
            ' is touched.
            setSimpleObjectProperty(grpBox)

            If GroupItemExists Then
                setGroupObjectProperty(grpBox.Controls)
            End If


            '汎用オブジェクトのプロパティセットを行う
            For Each nowitems In grpBox.Controls
                ' Name-keyed properties are applied after the tag-keyed ones, so the same
                ' property set by both ends with the name-keyed value.
                setSimpleObjectProperty(nowitems)
            Next


            ' Registration runs after all properties are applied because setGroupCollection
            ' skips controls that are not Visible at that moment.
            If GroupItemExists Then
                '２回グループコレクションをセットしていたので共通部分に移動
                setGroupCollection(tmpGroupName, grpBox.Controls)
            End If


        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループボックス内コントロールセット][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the visible IT2EXCtextBox and IT2EXCcmbBox children of grpBox to the collection, keyed
    ''' by Name, and creates the collection when it is Nothing. Calling it twice with the same
    ''' collection makes the keyed Add throw on the first repeated name.
    ''' </summary>
    Public Sub setCollectionInGroupBox(ByRef collection As Collection, ByRef grpBox As GroupBox)
        Dim txtList As New IT2EXCtextBox
        Dim cboList As New IT2EXCcmbBox
        Try


            'コレクションがインスタンス化されていなければインスタンス化
            If IsNothing(collection) Then
                collection = New Collection
            End If

            For Each obj In grpBox.Controls
                Dim tmpObjClass As String = obj.GetType.ToString
                If tmpObjClass = txtList.GetType.ToString OrElse tmpObjClass = cboList.GetType.ToString Then
                    If obj.visible = True Then
                        collection.Add(obj, obj.name)
                    End If
                End If
            Next

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[グループボックス内コレクション化][" & ex.Message & "]")
        End Try
    End Sub


    'DBWhereを作成拡張テキストボックス　From To　の精製
    Public Sub setDBWhereHashWithTextBoxFromTo(ByRef TextObjFrom As IT2EXCtextBox, ByRef TextObjTo As IT2EXCtextBox, ByRef DBWhereHash As IT2EXHashTable)
        ' Each box is looked up by its own name in the single bind definition. An unbound box adds
        ' nothing.
        Try
            ' A blank From or To adds nothing, so filling only one side gives a one-sided
            ' range.
            setDBWhereHashWithTextBox(TextObjFrom, DBWhereHash, ">=")
            setDBWhereHashWithTextBox(TextObjTo, DBWhereHash, "<=")
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスFromToDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '同一バインド定義画面先処理
    Public Sub setDBWhereHashWithTextBoxFromTo(ByRef TextObjFrom As IT2EXCtextBox, ByVal ObjKeyNameFrom As String, ByRef TextObjTo As IT2EXCtextBox, ByVal ObjKeyNameTo As String, ByRef DBWhereHash As IT2EXHashTable)
        ' The keyed form passes a separate definition key for each box to the lookup, then adds
        ' the same ">=" and "<=" conditions.
        Try
            setDBWhereHashWithTextBox(TextObjFrom, ObjKeyNameFrom, DBWhereHash, ">=")
            setDBWhereHashWithTextBox(TextObjTo, ObjKeyNameTo, DBWhereHash, "<=")
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスFromToDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    'DBWhereを作成拡張テキストボックス
    Public Sub setDBWhereHashWithTextBox(ByRef TextObj As IT2EXCtextBox, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' Takes the column name and type from the single bind definition under the box's name.
        ' Express, such as ">=" from the From-To variants, is passed through unchanged, and an
        ' unbound box adds nothing.
        Dim DBColumnName As String
        Dim DBColumnType As Integer

        Try
            '単品画面データバインド定義よりDBColumn名称を取得
            DBColumnName = scXml.getSingleDBColumnName(TextObj.Name)
            DBColumnType = scXml.getSingleDBColumnType(TextObj.Name)

            If DBColumnName = String.Empty Then Exit Sub

            setDBWhereHash(DBColumnName, DBColumnType, TextObj.Text, DBWhereHash, Express)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    'DBWhere DBNULLによるセット
    Public Sub setDBWhereHashWithTextBoxForUpdate(ByRef TextObj As IT2EXCtextBox, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' The DBNull path below adds straight to DBWhereHash, so the hash must already exist. Only
        ' the non-blank path through setDBWhereHash creates it when it is Nothing.
        Dim DBColumnName As String
        Dim DBColumnType As Integer

        Try
            '単品画面データバインド定義よりDBColumn名称を取得
            DBColumnName = scXml.getSingleDBColumnName(TextObj.Name)
            DBColumnType = scXml.getSingleDBColumnType(TextObj.Name)

            If DBColumnName = String.Empty Then Exit Sub

            ' For updates a blank box writes DBNull, so the column is set to NULL. The search
            ' variant leaves the column out instead.
            If IsNothing(TextObj.Text) Then
                DBWhereHash.Add(DBColumnName, DBNull.Value)
                Exit Sub
            End If

            If Trim(TextObj.Text) = String.Empty Then
                DBWhereHash.Add(DBColumnName, DBNull.Value)
                Exit Sub
            End If

            ' Non-blank text is converted by column type exactly as in the search variant.
            setDBWhereHash(DBColumnName, DBColumnType, TextObj.Text, DBWhereHash, Express)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '同一の拡張テキストボックスが存在した場合の対応
    Public Sub setDBWhereHashWithTextBox(ByRef TextObj As IT2EXCtextBox, ByVal objKeyName As String, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' The bind row is looked up by the box name and objKeyName, and both the column and the
        ' type come from that row. No row means no condition.
        Dim DBColumnName As String
        Dim DBColumnType As Integer
        Dim tmpDR As DataRow

        Try
            'objKeyNameの指定があればそれから
            '単品画面データバインド定義よりDBColumn名称を取得
            scXml.getSingleDataBiadDataRow(tmpDR, TextObj.Name, objKeyName)
            If IsNothing(tmpDR) Then
                Exit Sub
            End If

            DBColumnName = scXml.getSingleDBColumnName(tmpDR)
            DBColumnType = scXml.getSingleDBColumnType(tmpDR)

            setDBWhereHash(DBColumnName, DBColumnType, TextObj.Text, DBWhereHash, Express)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    'DBWhereを作成拡張コンボボックス　From To　の精製
    Public Sub setDBWhereHashWithComboBoxFromTo(ByRef ComboObjFrom As IT2EXCcmbBox, ByRef ComboObjTo As IT2EXCcmbBox, ByRef DBWhereHash As IT2EXHashTable)
        ' Each combo is looked up by its own name in the combo definitions, not in the single bind
        ' definitions used for text boxes.
        Try
            setDBWhereHashWithComboBox(ComboObjFrom, DBWhereHash, ">=")
            setDBWhereHashWithComboBox(ComboObjTo, DBWhereHash, "<=")
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスFromToDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '　DBWhereを作成拡張コンボボックス　From To　の精製
    Public Sub setDBWhereHashWithComboBoxFromTo(ByRef ComboObjFrom As IT2EXCcmbBox, ByVal ObjKeyNameFrom As String, ByRef ComboObjTo As IT2EXCcmbBox, ByVal ObjKeyNameTo As String, ByRef DBWhereHash As IT2EXHashTable)
        Try
            setDBWhereHashWithComboBox(ComboObjFrom, ObjKeyNameFrom, DBWhereHash, ">=")
            setDBWhereHashWithComboBox(ComboObjTo, ObjKeyNameTo, DBWhereHash, "<=")
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスFromToDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '　DBWhereを作成拡張コンボボックス
    Public Sub setDBWhereHashWithComboBox(ByRef CboObj As IT2EXCcmbBox, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' The column name and type come from the combo definition. A combo without a definition
        ' adds nothing.
        Dim DBColumnName As String
        Dim DBColumnType As Integer
        Dim tmpDR As DataRow

        Try
            'コンボ情報取得
            scXml.getComboListDataRow(tmpDR, CboObj.Name)
            If IsNothing(tmpDR) Then Exit Sub

            '単品画面データバインド定義よりDBColumn名称を取得
            DBColumnName = scXml.getComboBindDBColumnName(tmpDR)
            DBColumnType = CInt(scXml.getComboBindDBColumnType(tmpDR))

            ' Type 3 uses the whole displayed text. Other types use only the part before the
            ' combo's split character.
            If DBColumnType = 3 Then
                setDBWhereHash(DBColumnName, DBColumnType, CboObj.Text, DBWhereHash, Express)
            Else
                setDBWhereHash(DBColumnName, DBColumnType, CboObj.getSplitStringBf, DBWhereHash, Express)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '　DBWhereを作成拡張コンボボックス
    Public Sub setDBWhereHashWithComboBoxForUpdate(ByRef CboObj As IT2EXCcmbBox, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' As in the text box update variant, blank input adds DBNull straight to DBWhereHash, so
        ' the hash must already exist on that path.
        Dim DBColumnName As String
        Dim DBColumnType As Integer
        Dim tmpDR As DataRow

        Try
            'コンボ情報取得
            scXml.getComboListDataRow(tmpDR, CboObj.Name)
            If IsNothing(tmpDR) Then Exit Sub

            '単品画面データバインド定義よりDBColumn名称を取得
            DBColumnName = scXml.getComboBindDBColumnName(tmpDR)
            DBColumnType = CInt(scXml.getComboBindDBColumnType(tmpDR))

            If DBColumnType = 3 Then
                If IsNothing(CboObj.Text) Then
                    DBWhereHash.Add(DBColumnName, DBNull.Value)
                    Exit Sub
                End If
                If Trim(CboObj.Text) = String.Empty Then
                    DBWhereHash.Add(DBColumnName, DBNull.Value)
                    Exit Sub
                End If
                setDBWhereHash(DBColumnName, DBColumnType, CboObj.Text, DBWhereHash, Express)
            Else
                ' The same blank-to-DBNull rule as the text box update variant, applied to the
                ' code part of the combo.
                If IsNothing(CboObj.getSplitStringBf) Then
                    DBWhereHash.Add(DBColumnName, DBNull.Value)
                    Exit Sub
                End If
                If Trim(CboObj.getSplitStringBf) = String.Empty Then
                    DBWhereHash.Add(DBColumnName, DBNull.Value)
                    Exit Sub
                End If
                setDBWhereHash(DBColumnName, DBColumnType, CboObj.getSplitStringBf, DBWhereHash, Express)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '　DBWhereを作成拡張コンボボックス
    '1.12.02
    Public Sub setDBWhereHashWithComboBox(ByRef CboObj As IT2EXCcmbBox, ByVal oboKeyName As String, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' The keyed form finds the combo definition by both the control name and oboKeyName; the
        ' rest matches the name-only form.
        Dim DBColumnName As String
        Dim DBColumnType As Integer
        Dim tmpDR As DataRow

        Try
            'コンボ情報取得
            scXml.getComboListDataRow(tmpDR, CboObj.Name, oboKeyName)
            If IsNothing(tmpDR) Then Exit Sub

            '単品画面データバインド定義よりDBColumn名称を取得
            DBColumnName = scXml.getComboBindDBColumnName(tmpDR)
            DBColumnType = CInt(scXml.getComboBindDBColumnType(tmpDR))

            If DBColumnType = 3 Then
                setDBWhereHash(DBColumnName, DBColumnType, CboObj.Text, DBWhereHash, Express)
            Else
                setDBWhereHash(DBColumnName, DBColumnType, CboObj.getSplitStringBf, DBWhereHash, Express)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[拡張テキストボックスDBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    'DBWHashを作成共有メソッド
    Public Sub setDBWhereHash(ByVal strDBColName As String, ByVal intDBColType As Integer, ByVal strValue As String, ByRef DBWhereHash As IT2EXHashTable, Optional ByVal Express As String = "")
        ' Converts strValue by type code and adds it with Express and a False third argument. For
        ' example, type 2 with "12.50" goes through convStr2Object as "Decimal", while type 9
        ' keeps "12.50" as text. The hash is created only when there is a value to add, so blank
        ' input leaves a Nothing hash as Nothing.
        Dim tmpValue As Object

        Try
            Dim tmpStrEd As New ClsFuncStringEdit
            ' Blank or whitespace input adds no condition. Type codes here are 0 text, 1
            ' integer, 2 Decimal, 3 DateTime; any other code is kept as text.
            If strValue.Trim <> String.Empty Then
                Select Case intDBColType

                    Case 0
                        tmpValue = strValue
                    Case 1
                        tmpValue = tmpStrEd.convStr2Object(strValue, "integer")
                    Case 2
                        tmpValue = tmpStrEd.convStr2Object(strValue, "Decimal")
                    Case 3
                        tmpValue = tmpStrEd.convStr2Object(strValue, "DateTime")
                    Case Else
                        tmpValue = strValue
                End Select

                'Hash更新セット用Hashがインスタンス化されていなければインスタンス化する
                If IsNothing(DBWhereHash) Then
                    DBWhereHash = New IT2EXHashTable
                End If

                If Express = String.Empty Then
                    DBWhereHash.Add(strDBColName, tmpValue, False, "")
                Else
                    DBWhereHash.Add(strDBColName, tmpValue, False, Express)
                End If
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[DBWhere作成処理][" & ex.Message & "]")
        End Try
    End Sub

    '増分処理チェーンコードセット
    Public Sub setDBWhereHashChainCode(ByVal strTableName As String, ByRef WHash As IT2EXHashTable)
        ' WHash must already exist, because unlike setDBWhereHash this method does not create it.
        ' The code is inserted with 0 as the third argument.
        Dim cgEg As clsBaseEngine
        Try
            ' The column name always comes from the engine named "HISTORY", whatever engines
            ' the screen uses. dbectl must have been given to the constructor.
            cgEg = dbectl.getEngine("HISTORY")
            WHash.Insert(cgEg.getChainCodeDBColumn(strTableName), ChainCode, 0)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[DBWhere作成処理(チェーンコード)][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the chain code form, but it inserts the user code under the engine's user code
    ''' column for strTableName.
    ''' </summary>
    Public Sub setDBWhereHashUserCode(ByVal strTableName As String, ByRef WHash As IT2EXHashTable)
        Dim cgEg As clsBaseEngine
        Try
            cgEg = dbectl.getEngine("HISTORY")
            WHash.Insert(cgEg.getUserCodeDBColumn(strTableName), UserCode, 0)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[DBWhere作成処理(チェーンコード)][" & ex.Message & "]")
        End Try
    End Sub

    '単品用のカラム名を戻り値にします

    Public Function getSingleBindDBColumnName(ByVal strObjName As String) As String
        ' Returns Nothing when the object has no single bind definition, which callers use to tell
        ' an unbound object from a bound one.
        Dim tmpBindDr As DataRow
        Try
            scXml.getSingleDataBiadDataRow(tmpBindDr, strObjName)
            If IsNothing(tmpBindDr) Then
                Return Nothing
            Else
                Return scXml.getSingleDBColumnName(tmpBindDr)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[BindDBColumnName][" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Group counterpart, looked up by control tag in the group bind definitions. It returns
    ''' Nothing when there is none.
    ''' </summary>
    Public Function getGroupBindDBColumnName(ByVal strObjName As String) As String
        Dim tmpBindDr As DataRow
        Try
            scXml.getGroupObjectDr(tmpBindDr, strObjName)
            If IsNothing(tmpBindDr) Then
                Return Nothing
            Else
                Return scXml.getGroupDBColumnName(tmpBindDr)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[BindDBColumnName][" & ex.Message & "]")
        End Try
    End Function

    'カラム型を戻す　単体用　オブジェクト名より
    Public Function getSingleBindDBColumnType(ByVal strObjName As String) As Integer
        ' Also returns 0 when no bind definition exists, the same value as a text column, so
        ' setSingleBindDBWhere tests the column name first.
        Dim tmpBindDr As DataRow
        Try
            scXml.getSingleDataBiadDataRow(tmpBindDr, strObjName)

            If IsNothing(tmpBindDr) Then
                Return 0
            Else

                Return scXml.getSingleDBColumnType(tmpBindDr)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[BindDBColumnName][" & ex.Message & "]")
        End Try
    End Function

    'カラム型を戻す　グループ用　オブジェクト名より
    Public Function getGroupBindDBColumnType(ByVal strObjName As String) As Integer
        Dim tmpBindDr As DataRow
        Try
            scXml.getGroupObjectDr(tmpBindDr, strObjName)

            If IsNothing(tmpBindDr) Then
                Return 0
            Else

                Return scXml.getGroupDBColumnType(tmpBindDr)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[BindDBColumnName][" & ex.Message & "]")
        End Try
    End Function

    'Bind定義よりSQLWhere対応ＤＢカラム
    Public Sub setSingleBindDBWhere(ByVal strObjName As String, ByVal value As Object, ByRef DBWhereHash As IT2EXHashTable)
        ' The value goes through CStr and setDBWhereHash, so an empty value adds no condition. The
        ' type read here picks the conversion.
        Dim strDBColumnName As String
        Dim intDBColumnType As Integer
        Try
            strDBColumnName = getSingleBindDBColumnName(strObjName)
            intDBColumnType = getSingleBindDBColumnType(strObjName)

            ' An object with no binding definition adds no condition.
            If IsNothing(strDBColumnName) Then
                Exit Sub
            End If

            setDBWhereHash(strDBColumnName, intDBColumnType, CStr(value), DBWhereHash)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[BindDBColumnName][" & ex.Message & "]")
        End Try
    End Sub

    'データ取得用メインのエンジン名取得
    Public Function getMainDBEngineName_S(ByVal strDataID As String) As String
        ' Any failure in the lookup gives an empty string instead of an exception.
        Try
            Return scXml.getSingleDBEngineName(strDataID.ToUpper)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'データ取得用メインのエンジン名取得
    Public Function getMainDBEngineName_G(ByVal strGroupName As String) As String
        ' Reads the engine from the group setting row, and any failure gives an empty string.
        Dim tmpDr As DataRow
        Try
            'グループの定義を取得
            scXml.getGroupSettingDr(tmpDr, strGroupName.ToUpper)


            Return scXml.getGroupDataDBEngine(tmpDr)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'OEMプロパティセット
    'サブパネルへの取り込み
    Public Sub initOEM(ByVal strDirWK As String)
        ' Replaces all five OEM paths at once. Images already loaded onto forms keep their old
        ' files.
        Try
            ' strDirWK is joined by plain concatenation, so it must end with a separator;
            ' "D:\wk" would give "D:\wkXgBack.gif".
            ctlPanelPic = strDirWK & cPanelPic
            frmPanelPic = strDirWK & fPanelPic
            iconPic = strDirWK & iPic
            ctlPanelPicS = strDirWK & cPanelPicS
            ctlPanelSub = strDirWK & cPanelSub
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the icon path as last set by initScreen or initOEM, without checking that the file
    ''' exists.
    ''' </summary>
    Public Function getIconPath() As String
        Try
            Return iconPic
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Function

    '1本線　アイコンのみのための処置
    Public Sub setOEMProperty(ByRef icon As System.Drawing.Icon)
        ' icon is ByRef and receives a new Icon read from iconPic.
        Try
            icon = New System.Drawing.Icon(iconPic)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    '1本線　アイコン、フォーム背景　パターン空白　操作パネル無しのための処置
    Public Sub setOEMProperty(ByRef icon As System.Drawing.Icon, _
                              ByRef GPanel As System.Drawing.Image)
        Try
            ' Image.FromFile keeps the file open until the image is disposed. A missing file
            ' throws and is reported as a ScreenException.
            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    '1本線　アイコン、フォーム背景、コントロールパネル背景　パターン空白　操作パネル　１の時のための
    Public Sub setOEMProperty(ByRef icon As System.Drawing.Icon, _
                              ByRef GPanel As System.Drawing.Image, _
                              ByRef Panel1 As System.Windows.Forms.Panel)
        ' The three files are loaded one after another, so a failure partway leaves earlier steps
        ' done; Panel1 may already show its new image when GPanel fails.
        Try
            Panel1.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPic)
            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub
    'アイコン、フォーム背景、コントロール操作パネル背景
    Public Sub setOEMProperty(ByRef icon As System.Drawing.Icon, _
                              ByRef GPanel As System.Drawing.Image, _
                              ByRef Panel1 As System.Windows.Forms.Panel, _
                              ByRef Panel2 As System.Windows.Forms.Panel)
        ' Both panels load ctlPanelPic separately, so each gets its own Image object from the same
        ' file.
        Try
            Panel1.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPic)
            Panel2.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPic)

            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'アイコン、フォーム背景、コントロール操作パネル背景　開発４月版　改造用　ルーチン作成ノーテーブル方式に対応のため作り直し
    Public Sub setOEMPropertyS(ByRef icon As System.Drawing.Icon, _
                               ByRef GPanel As System.Drawing.Image, _
                               ByRef Panel1 As System.Windows.Forms.Panel)
        ' The S variants use ctlPanelPicS for the panels instead of ctlPanelPic; the form
        ' background and icon are loaded as in the plain variants.
        Try
            Panel1.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPicS)
            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'アイコン、フォーム背景、コントロール操作パネル背景　開発４月版　改造用　複数の時のための
    Public Sub setOEMPropertyS(ByRef icon As System.Drawing.Icon, _
                               ByRef GPanel As System.Drawing.Image, _
                               ByRef Panel1 As System.Windows.Forms.Panel, _
                               ByRef Panel2 As System.Windows.Forms.Panel)
        ' Two-panel S variant: each panel gets its own Image loaded from ctlPanelPicS.
        Try
            Panel1.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPicS)
            Panel2.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPicS)

            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    '1本線　アイコン、フォーム背景、コントロール操作パネル背景　3D修正版
    Public Sub setOEMPropertyS(ByRef icon As System.Drawing.Icon, _
                               ByRef GPanel As System.Drawing.Image, _
                               ByRef Panel1 As System.Windows.Forms.Panel, _
                               ByRef Panel2 As System.Windows.Forms.Panel, _
                               ByRef Panel3 As System.Windows.Forms.Panel)
        ' Three-panel S variant, loading ctlPanelPicS once for each panel.
        Try
            Panel1.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPicS)
            Panel2.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPicS)
            Panel3.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelPicS)

            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'アイコン、フォーム背景、コントロール操作パネル背景
    Public Sub setOEMPropertySub(ByRef icon As System.Drawing.Icon, _
                              ByRef GPanel As System.Drawing.Image, _
                              ByRef Panel1 As System.Windows.Forms.Panel)
        ' Uses ctlPanelSub for the panel background; the form background and icon are loaded as in
        ' the other variants.
        Try
            Panel1.BackgroundImage = System.Drawing.Image.FromFile(ctlPanelSub)
            GPanel = System.Drawing.Image.FromFile(frmPanelPic)
            icon = New System.Drawing.Icon(iconPic)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[ＯＥＭプロパティセット][" & ex.Message & "]")
        End Try
    End Sub

    'Common指定セット
    Public Sub setDispCommonWhere(ByRef Whash As IT2EXHashTable, Optional ByVal strKey As String = "")
        ' Converts the definition's common WHERE string, either the default one or the one under
        ' strKey, into entries of Whash. Whash is created when it is Nothing before the empty
        ' check, so the caller always gets a hash back, even when no condition is defined.
        Dim strWhere As String

        Try
            If strKey = String.Empty Then
                strWhere = scXml.getDispCommonWhere()
            Else
                strWhere = scXml.getDispCommonWhere(strKey)
            End If

            'Hash更新セット用Hashがインスタンス化されていなければインスタンス化する
            If IsNothing(Whash) Then
                Whash = New IT2EXHashTable
            End If

            If strWhere = String.Empty Then
                Exit Sub
            End If

            sqlWhere2DBWhereHash(strWhere, Whash)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setDispCommonWhere][" & ex.Message & "]")
        End Try
    End Sub

    'Common指定セットソート
    Public Function setDispCommonSort(Optional ByVal strKey As String = "") As String
        ' Only returns the sort string from the definition; nothing is stored on the instance.
        Try
            If strKey = String.Empty Then
                Return scXml.getDispCommonSort()
            Else
                Return scXml.getDispCommonSort(strKey)
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setDispCommonSort][" & ex.Message & "]")
        End Try
    End Function

    'SQLWhere文字列をWhereHashに変換する
    Private Function sqlWhere2DBWhereHash(ByVal strSQLWhere As String, ByRef Whash As IT2EXHashTable) As Boolean
        ' Converts a definition WHERE string into condition entries in Whash and returns True. A
        ' malformed term aborts the conversion with a ScreenException, and the terms processed
        ' before it stay in Whash.
        Try
            If IsNothing(Whash) Then
                Whash = New IT2EXHashTable
            End If

            If strSQLWhere = String.Empty Then
                Return True
            End If

            Dim ary1() As String


            Dim strWhere() As String
            ' Terms are split on " AND " without regard to case. "KBN = '01' and QTY = 5 AND
            ' DEL_FLG IS NULL" gives KBN → "01", QTY → 5D and DEL_FLG → DBNull.
            strWhere = Split(strSQLWhere, " AND ", -1, CompareMethod.Text)

            For Each tmpWhere As String In strWhere
                ' " IS " is tested first. The column name is the first space-separated token,
                ' which needs at least 3 tokens, or 4 with NOT.
                If tmpWhere.ToUpper.IndexOf(" IS ") >= 0 Then
                    If tmpWhere.ToUpper.IndexOf(" NOT ") >= 0 Then
                        ' Splitting on single spaces gives four tokens for "DEL_FLG IS NOT NULL"
                        ' and three for "DEL_FLG IS NULL". The NOT form passes "NOT" as the third
                        ' Add argument.
                        ary1 = tmpWhere.Split(CType(" ", Char))
                        If ary1.Length >= 4 Then
                            Whash.Add(ary1(0).Trim, DBNull.Value, "NOT")
                        Else
                            '定義誤り
                            Throw New ScreenException("SQLWhere変換エラー：WHRER定義誤り" & vbCrLf & tmpWhere)
                        End If
                    Else
                        ary1 = tmpWhere.Split(CType(" ", Char))
                        If ary1.Length >= 3 Then
                            Whash.Add(ary1(0).Trim, DBNull.Value)
                        Else
                            '定義誤り
                            Throw New ScreenException("SQLWhere変換エラー：WHRER定義誤り" & vbCrLf & tmpWhere)
                        End If
                    End If
                Else
                    ' A quoted value is stored as text with every quote removed. An unquoted
                    ' value must convert to Decimal, or the conversion throws and the whole
                    ' call fails.
                    ary1 = tmpWhere.Split(CType("=", Char))
                    ' The column is the text before the first "=", trimmed. A single quote
                    ' anywhere in the term selects the text branch.
                    If ary1.Length >= 2 Then
                        If tmpWhere.ToUpper.IndexOf("'") >= 0 Then
                            If ary1.Length >= 2 Then
                                Dim tmpString As String = ary1(1).Trim.Replace("'", "")
                                Whash.Add(ary1(0).Trim, tmpString)
                            Else
                                '定義誤り
                                Throw New ScreenException("SQLWhere変換エラー：WHRER定義誤り" & vbCrLf & tmpWhere)

                            End If

                        Else
                            If ary1.Length >= 2 Then
                                Whash.Add(ary1(0).Trim, CType(ary1(1).Trim, Decimal))
                            Else
                                '定義誤り
                                Throw New ScreenException("SQLWhere変換エラー：WHRER定義誤り" & vbCrLf & tmpWhere)
                            End If
                        End If
                    Else
                        ' A term with none of " IS ", "=" or "<" adds nothing to the hash.
                        ary1 = tmpWhere.Split(CType("<", Char))
                        ' Terms containing "=" never reach this branch. A term with "<" and no "="
                        ' is stored with "<>" as the third Add argument.
                        If ary1.Length >= 2 Then
                            If tmpWhere.ToUpper.IndexOf("'") >= 0 Then
                                If ary1.Length >= 2 Then
                                    Dim tmpString As String = ary1(1).Trim.Replace("'", "")
                                    Whash.Add(ary1(0).Trim, tmpString, "<>")
                                Else
                                    '定義誤り
                                    Throw New ScreenException("SQLWhere変換エラー：WHRER定義誤り" & vbCrLf & tmpWhere)

                                End If

                            Else
                                If ary1.Length >= 2 Then
                                    Whash.Add(ary1(0).Trim, CType(ary1(1).Trim, Decimal), "<>")
                                Else
                                    '定義誤り
                                    Throw New ScreenException("SQLWhere変換エラー：WHRER定義誤り" & vbCrLf & tmpWhere)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            ' Every error, including the definition errors thrown above, is wrapped once more with
            ' the conversion prefix.
            Throw New ScreenException("SQLWhere変換エラー：" & ex.Message & "]")
        End Try
    End Function


    '通常使用Grid用メソッド
    '単体データの取得
    Public Function setGridDBData(ByVal strGridName As String) As Integer
        ' Same hand-off as the single data form: the caller's empty hash receives the chain and
        ' user conditions, and the callee builds its own empty DmyWHash.
        Try
            DmyWHash = New IT2EXHashTable
            Return setGridDBData(strGridName, DmyWHash)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[単体DBデータ取得][" & ex.Message & vbCrLf & ex.StackTrace & "]")
        End Try
    End Function

    '単体データの取得
    Public Function setGridDBData(ByVal strGridName As String, ByVal WhereHash As IT2EXHashTable) As Integer
        ' Runs the grid's defined query the same way setSingleDBData does. The SQL ID and engine
        ' come from the grid definition, and the result is cached under the upper-cased grid name
        ' for the getGrid methods.
        Dim tmpDataSet As DataSet
        Dim SqlString As String
        Dim SQLID As String
        Dim dbeName As String
        Dim tmpTableName As String
        Dim dbEngine As clsBaseEngine
        Dim tmpDR As DataRow

        Try
            tmpDataSet = New DataSet

            '画面DB共通オブジェクト生成
            Dim sqlEdit As New clsSQLEdit
            Dim sqlXml As clsSqlXml

            DmyWHash = New IT2EXHashTable

            'データテーブルHash作成
            If IsNothing(DataSetHash) Then
                DataSetHash = New Hashtable
            End If

            'SQLIDとエンジン名の取得
            SQLID = scXml.getGridDBSQLID(strGridName.ToUpper)
            dbeName = scXml.getGridDBEngineName(strGridName.ToUpper)

            If SQLID = String.Empty Or dbeName = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[GridDBデータ取得][SQLID定義エラー]")
            End If

            If localEngineTable.ContainsKey(dbeName) = False Then
                Throw New ScreenException("画面制御システムエラー[GridDBデータ取得][DBエンジン定義エラー]")
            Else
                dbEngine = localEngineTable(dbeName)
            End If

            If dbEngine.makeDataRowSelect(tmpDR, SQLID) = False Then
                Throw New ScreenException("画面制御システムエラー[GridDBデータ取得][" & dbEngine.ERR_MSG & "]")
            End If

            'Drより対象テーブル名を取得
            sqlXml = New clsSqlXml
            tmpTableName = sqlXml.getTableName(tmpDR)

            'Whereを作成
            If IsNothing(WhereHash) Then
                WhereHash = New IT2EXHashTable
            End If

            If scXml.getGridDBWhereChainUsed(strGridName) Then
                WhereHash.Insert(dbEngine.getChainCodeDBColumn(tmpTableName.ToUpper), ChainCode, 0)
            End If
            If scXml.getGridDBWhereUserUsed(strGridName) Then
                WhereHash.Insert(dbEngine.getUserCodeDBColumn(tmpTableName.ToUpper), UserCode, 1)
            End If
            SqlString = sqlEdit.makeSQLSelect(tmpDR, WhereHash, DmyWHash, "")

            'SQL上がっていなかった場合例外発生
            If SqlString = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[SQL作成失敗][" & dbEngine.ERR_MSG & "]")
            End If

            'データセット取得
            If dbEngine.getDataDataSet(tmpDataSet, tmpTableName, SqlString) = False Then
                Throw New ScreenException("画面制御システムエラー[SQL実行失敗][" & dbEngine.ERR_MSG & "]")
            End If

            'データセットがすでに存在していたら削除して書き直す
            If DataSetHash.Contains(strGridName.ToUpper) Then
                DataSetHash.Remove(strGridName.ToUpper)
            End If
            DataSetHash.Add(strGridName.ToUpper, tmpDataSet)

            ' Returns the number of rows read; the cached result replaces any earlier one under
            ' that name.
            Return tmpDataSet.Tables(0).Rows.Count
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータ取得][" & ex.Message & "]")
        End Try
    End Function

    'グリッドの表示件数を取得
    Public Function getGridDBDataCount(ByVal strGridName As String) As Integer
        ' Returns -1 for a grid that was never loaded, so it can be told apart from an empty
        ' result.
        Try
            If DataSetHash.Contains(strGridName.ToUpper) Then
                Return CType(DataSetHash(strGridName.ToUpper), DataSet).Copy.Tables(0).Rows.Count
            Else
                Return -1
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBDBデータ件数][" & ex.Message & "]")
        End Try
    End Function

    'グリッドデータレコードの取得
    Public Sub getGridDBDataRowAry(ByRef paraDr() As DataRow, ByVal strGridName As String, ByVal CopyFlg As Boolean)
        ' An empty condition hash means no filter, and the sort falls back to the ORDER part of
        ' the grid's SQL definition.
        Try
            getGridDBDataRowAry(paraDr, strGridName, New IT2EXHashTable, CopyFlg)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub
    'WHERE区分
    Public Sub getGridDBDataRowAry(ByRef paraDr() As DataRow, ByVal strGridName As String, _
                                   ByRef WHash As IT2EXHashTable, ByVal CopyFlg As Boolean, _
                                   Optional ByRef strSort As String = "")
        ' Filters and sorts the cached grid rows. The filter comes from WHash, and the sort comes
        ' from strSort or from the grid's SQL definition when strSort is empty.
        Dim strTmpSQLWhere As String
        Dim drTmp() As DataRow
        Dim dsTmp As DataSet
        Dim strSQLID As String
        Dim dbeName As String
        Dim tmpClsSql As clsSQLEdit
        Dim dbEngine As clsBaseEngine
        Dim tmpDr As DataRow

        Try
            tmpClsSql = New clsSQLEdit
            strTmpSQLWhere = tmpClsSql.makeSQLWhere(WHash, "")
            If strTmpSQLWhere.IndexOf("WHERE") >= 0 Then strTmpSQLWhere = strTmpSQLWhere.Replace("WHERE", "")

            strSQLID = scXml.getGridDBSQLID(strGridName.ToUpper)
            dbeName = scXml.getGridDBEngineName(strGridName.ToUpper)
            tmpDr = Nothing

            ' The engine and SQL row are fetched here only to read the ORDER part; the rows
            ' themselves come from the cache.
            dbEngine = CType(localEngineTable(dbeName), clsBaseEngine)

            If dbEngine.makeDataRowSelect(tmpDr, strSQLID) = False Then
                Throw New ScreenException("画面制御システムエラー[GridDBデータ取得][" & dbEngine.ERR_MSG & "]")
            End If

            ' strSort is ByRef. When it is empty it is filled with the ORDER part of the
            ' grid's SQL definition, and the caller receives that value.
            If strSort = String.Empty Then
                strSort = tmpClsSql.getOrderPart(tmpDr)
            End If

            If DataSetHash.Contains(strGridName.ToUpper) Then

                ' With CopyFlg False the rows belong to the cached table, and edits to them
                ' change the cache.
                If CopyFlg Then
                    dsTmp = CType(DataSetHash(strGridName.ToUpper), DataSet).Copy
                Else
                    dsTmp = CType(DataSetHash(strGridName.ToUpper), DataSet)
                End If
                ' Select applies the filter and the sort together, for example " CODE = '01'" with
                ' "CODE ASC".
                drTmp = dsTmp.Tables(0).Select(strTmpSQLWhere, strSort)
                If IsNothing(drTmp) Then
                    paraDr = Nothing
                End If
                paraDr = drTmp
            Else
                paraDr = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータレコード取得][" & ex.Message & "]")
        End Try
    End Sub

    'データセットの取得
    Public Sub getGridDBDataSet(ByRef paraDs As DataSet, ByVal strGridName As String, ByVal CopyFlg As Boolean)
        ' With CopyFlg False the caller gets the cached object itself, so its changes alter the
        ' cache.
        Try
            If DataSetHash.Contains(strGridName.ToUpper) Then
                If CopyFlg Then
                    paraDs = CType(DataSetHash(strGridName.ToUpper), DataSet).Copy
                Else
                    paraDs = CType(DataSetHash(strGridName.ToUpper), DataSet)
                End If
            Else
                paraDs = Nothing
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータセット取得][" & ex.Message & "]")
        End Try
    End Sub

    'データセットの再セット
    Public Sub setGridDBDataSet(ByRef paraDs As DataSet, ByVal strGridName As String)
        ' DataSetHash must already exist here; unlike setGroupDBDataSet, this method does not
        ' create it. A copy is stored, so later changes to paraDs are not seen.
        Try
            If DataSetHash.Contains(strGridName.ToUpper) Then
                DataSetHash.Remove(strGridName.ToUpper)
            End If
            DataSetHash.Add(strGridName.ToUpper, paraDs.Copy)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータセット再セット][" & ex.Message & "]")
        End Try
    End Sub

    'ColNoの列情報よりDB項目を取得
    Public Function getDBColInfoFromColNo(ByVal strGridName As String, ByVal colNo As Integer, ByVal type As Integer, ByVal viewID As String) As String
        ' Passes straight to the definition and returns what it gives for that column number, type
        ' and view.
        Try
            Return scXml.getGridDBInfoFromColNo(strGridName, colNo, type, viewID)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータカラム名取得][" & ex.Message & "]")
        End Try
    End Function

    'MaxPage取得
    Public Function getGridMaxPage(ByVal strGridName As String) As Integer
        ' Returns the grid's maximum page setting from the definition.
        Try
            Return scXml.getGridDBMaxPage(strGridName)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータカラム名取得][" & ex.Message & "]")
        End Try
    End Function

    'InputTypeUse取得
    Public Function getGridInputUse(ByVal strGridName As String, ByVal inputType As Integer, ByRef startViewID As Integer) As Boolean
        ' Forwards the grid name and input type; startViewID is handed on by reference.
        Try
            Return scXml.getGridInputUse(strGridName, inputType, startViewID)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[入力方式使用有無設定取得][" & ex.Message & "]")
        End Try
    End Function
    'バインド項目よりカラムNo取得
    Public Function getGridDBColNoFromBindColName(ByVal strGridName As String, ByVal BindColName As String, ByRef strViewID As String) As Integer

        ' Returns the column number bound to BindColName in the grid definition; strViewID is
        ' handed on by reference.
        Try
            Return scXml.getGridDBColNoFromDBColName(strGridName, BindColName, strViewID)
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBデータカラムNo取得][" & ex.Message & "]")
        End Try
    End Function

    'ReadOnlyではないカラムNoの配列を戻す
    '順序通りに戻る例：１，２，３，１３，１４
    Public Function getNotReadOnlyCellColNo(ByVal strGridName As String, ByRef strViewID As String) As ArrayList
        ' Lists the editable column numbers of a grid view. For columns 1 with READONLY FALSE, 2
        ' with READONLY TRUE, 3 with only FONTSIZE, and 4 with no properties, the result is 1 and
        ' 3.
        Try
            Dim rtnAry As New ArrayList
            Dim colAry() As DataRow = Nothing
            Dim propAry() As DataRow = Nothing
            Dim hasProperty As Boolean = False
            ' colAry receives the column definition rows of the view in definition order, which
            ' sets the order of the result.
            scXml.getGridColInfo(strGridName, colAry, strViewID)
            ' A grid with no columns returns Nothing, not an empty list.
            If colAry.Length = 0 Then Return Nothing
            For Each nowitems In colAry
                scXml.getGridColPropertyInfo(nowitems, propAry)

                ' A column with no property rows is never listed. A column with properties is
                ' listed when READONLY is FALSE or when it has no READONLY entry. READONLY
                ' TRUE excludes it. Order follows the definition and duplicates are skipped.
                If propAry.Length > 0 Then
                    hasProperty = False
                    For Each itm In propAry
                        If scXml.getGridColPropertyName(itm).ToUpper = "READONLY" Then
                            If scXml.getGridColPropertyValue(itm).ToUpper = "FALSE" AndAlso Not rtnAry.Contains(CInt(scXml.getGridColNo(nowitems))) Then
                                rtnAry.Add(CInt(scXml.getGridColNo(nowitems)))
                            End If
                            hasProperty = True
                            Exit For
                        End If
                    Next

                    If Not hasProperty AndAlso Not rtnAry.Contains(CInt(scXml.getGridColNo(nowitems))) Then
                        rtnAry.Add(CInt(scXml.getGridColNo(nowitems)))
                    End If
                End If
            Next
            Return rtnAry
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getReadOnlyCellColNo情報取得：" & ex.Message & "]")
        End Try
    End Function

    'グリッドのレコードセット
    Public Sub setGirdDataBind(ByVal strGridName As String, ByRef dtbl As DataTable, ByRef drAry() As DataRow, Optional ByVal strViewID As String = "")
        ' Fills dtbl with one new row per source row. Grid column numbers index dtbl's columns by
        ' position, and position 0 is reserved: the unique key written after the column loop
        ' overwrites anything placed there.
        Dim dr() As DataRow
        Dim drNew As DataRow
        Try
            ' Existing rows are cleared first, so the table holds only drAry afterwards.
            dtbl.Rows.Clear()
            scXml.getGridColInfo(strGridName, dr, strViewID)


            '配列内部分
            For Each tmpDr As DataRow In drAry
                drNew = dtbl.NewRow

                For Each tmpSetDr As DataRow In dr
                    Dim tmpColNo As Integer = CInt(scXml.getGridColNo(tmpSetDr))

                    ' Grid bind codes: 0 skip, 1 database column (shown through the code list
                    ' when the display type is not 0, with DBNull left unset), 2 fixed
                    ' default, 7 "True" or "False" by whether the column is DBNull.
                    Select Case scXml.getGridBindType(tmpSetDr)
                        Case 0
                            Continue For
                        Case 1
                            ' Display type 0 copies the raw value, DBNull included. Any other
                            ' display type translates a non-null value through its code list.
                            If scXml.getGridDisplayType(tmpSetDr) = 0 Then
                                drNew(tmpColNo) = tmpDr(scXml.getGridDBColumnName(tmpSetDr))
                            Else
                                If IsDBNull(tmpDr(scXml.getGridDBColumnName(tmpSetDr))) Then
                                    Continue For
                                End If
                                ' Type 11 and the default True return form are passed to
                                ' getCodeListData.
                                drNew(tmpColNo) = getCodeListData(scXml.getGridCodeListID(tmpSetDr), CStr(tmpDr(scXml.getGridDBColumnName(tmpSetDr))), 11)
                            End If
                        Case 2
                            drNew(tmpColNo) = scXml.getGridDafaultValue(tmpSetDr)
                        ' A column of type 7 holds the text "True" or "False", not a Boolean,
                        ' depending on whether the source value is DBNull.
                        Case 7
                            If IsDBNull(tmpDr(scXml.getGridDBColumnName(tmpSetDr))) Then
                                drNew(tmpColNo) = "False"
                            Else
                                drNew(tmpColNo) = "True"
                            End If
                        Case Else

                    End Select
                Next
                ' Column 0 of each grid row always holds the grid's unique key value.
                drNew.Item(0) = tmpDr(scXml.getGridDBColUniqKey(strGridName))
                dtbl.Rows.Add(drNew)
            Next

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[データバインド][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a grid template from the definition. It clones DefTemplate, records each column's
    ''' type, prunes the template cells that do not match, then sets headers, data types, bindings
    ''' and properties per column. The finished clone is assigned to DGM last.
    ''' </summary>
    Public Sub setMultiRow(ByRef DGM As IT2EXECMultiRow.GcMultiRow, ByVal DefTemplate As Template, ByRef bindDBtable As DataTable, ByVal strGridName As String, Optional ByVal strViewID As String = "")
        Dim dr() As DataRow
        Dim colNo As Integer
        Dim newTmp As Template
        Dim celName As String

        Try
            'バインドする値を保持するハッシュテーブル
            Dim cellHash As New Hashtable

            '各カラム定義を行う
            scXml.getGridColInfo(strGridName, dr, strViewID)
            ' Work on a clone so DefTemplate stays unchanged and can be used again. The grid
            ' receives the finished clone only at the end.
            newTmp = DefTemplate.Clone

            'テンプレートから存在するセルを削除
            cellHash.Clear()
            For Each tmpDR As DataRow In dr
                ' cellHash maps a column number to its defined type. A column number listed twice
                ' makes Hashtable.Add throw.
                cellHash.Add(CInt(scXml.getGridColNo(tmpDR)), scXml.getGridColType(tmpDR))
            Next

            ' Pruning runs on the clone before any cell is looked up by name, so only the cell of
            ' the defined kind remains for each defined column.
            deleteTemplateObject(newTmp, cellHash)

            'データグリット属性設定
            DGM.MultiSelect = False
            ' Grid-wide settings are applied directly to DGM. Unregistering F2, F4 and Delete
            ' stops those keys from triggering the grid's default shortcut actions.
            DGM.AllowUserToResize = True
            DGM.ShortcutKeyManager.Unregister(Keys.F2)
            DGM.ShortcutKeyManager.Unregister(Keys.F4)
            DGM.ShortcutKeyManager.Unregister(Keys.Delete)

            ' A new validator is bound to DGM on each call, before the column loop, because
            ' setMultiRowColProperty uses it.
            setValidate = New SetValidator(DGM)

            ' HashMustBeColumn and setValidate are replaced on every call. Required-cell lists
            ' from an earlier setMultiRow call, even for another grid, are dropped here.
            HashMustBeColumn = New IT2EXHashTable

            For Each tmpDr As DataRow In dr

                colNo = CInt(scXml.getGridColNo(tmpDr))
                Dim objType As Integer = 0
                ' An unparsable column type leaves objType at 0, so the column is treated as a
                ' text cell.
                Integer.TryParse(cellHash(colNo), objType)
                Select Case objType
                    Case 0
                        ' Cell names follow "<Kind>_Cell<ColNo>", the same pattern
                        ' deleteTemplateObject parses; type 3 in column 4 gives "Cbo_Cell4".
                        celName = "Txt_Cell" & colNo
                    Case 1
                        celName = "Btn_Cell" & colNo
                    Case 2
                        celName = "Chk_Cell" & colNo
                    Case 3
                        celName = "Cbo_Cell" & colNo
                        ' Display type 1 replaces the clone's combo items with the entries of the
                        ' column's code list.
                        If scXml.getBindDisplayType(tmpDr) = 1 Then

                            CType(newTmp.Row.Cells(celName), ComboBoxCell).Items.Clear()
                            setComboItemForDataGrid(CType(newTmp.Row.Cells(celName), ComboBoxCell), tmpDr)

                        End If
                        ' Combo cells are enabled before their properties are applied, so for them
                        ' the TabStop rule in setMultiRowColProperty depends on ReadOnly alone.
                        newTmp.Row.Cells(celName).Enabled = True
                    Case Else
                        celName = String.Empty
                End Select

                'グリッドを使用している場合はセルタイトル設定が必須
                If scXml.getGridCellTitle(tmpDr) <> String.Empty Then
                    ' The header cell is found by name "HeaderCell" & colNo in the first
                    ' column header section. A title is set only when the definition gives
                    ' one.
                    newTmp.ColumnHeaders(0).Cells("HeaderCell" & colNo).Value = scXml.getGridCellTitle(tmpDr)
                    ' Font格納
                    newTmp.ColumnHeaders(0).Cells("HeaderCell" & colNo).Style.Font = New System.Drawing.Font("ＭＳ ゴシック", scXml.getGridCellTitleFontSize(tmpDr))
                    '選択可否設定
                    newTmp.ColumnHeaders(0).Cells("HeaderCell" & colNo).Selectable = False
                End If

                'データバインド型設定
                Select Case scXml.getGridDBColumnType(tmpDr)
                    ' DataColumn.DataType can only change while the table holds no rows, so
                    ' bindDBtable must be empty when setMultiRow runs.
                    Case 1, 2
                        ' bindDBtable must already have a column named "Column" & colNo for
                        ' each defined column; the cell's DataField uses the same name. Types
                        ' 1 and 2 bind as Double, everything else as String.
                        bindDBtable.Columns("Column" & colNo).DataType = System.Type.GetType("System.Double")
                    Case Else
                        bindDBtable.Columns("Column" & colNo).DataType = System.Type.GetType("System.String")
                End Select


                'テンプレートとのバインド
                If celName <> String.Empty Then

                    'データベースカラムバインド
                    newTmp.Row.Cells(celName).DataField = "Column" & colNo

                    '一般プロパティセット
                    'グリッド汎用プロパティセットユーティリティ
                    setMultiRowColProperty(newTmp.Row.Cells(celName), tmpDr, strGridName)
                End If


            Next
            ' The finished clone becomes the grid's template in one step. An earlier exception
            ' leaves the previous template in place, though the grid settings, the validator and
            ' the required-cell table have already been replaced.
            DGM.Template = newTmp
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[dataRowSetting][" & ex.Message & "]")
        End Try
    End Sub

    '汎用プロパティセット
    Private Sub setMultiRowColProperty(ByRef cel As Cell, ByRef setDr As DataRow, ByVal strGridName As String)
        ' Applies one column's definition properties to its template cell. It collects required
        ' cells and validation settings, gives the cell either a base style or a conditional
        ' style, and records required cell names under strGridName for checkInputMultiRowMustBe.
        Dim propAry() As DataRow
        Dim hasCondition As Boolean = False
        Dim CndAry() As DataRow
        Dim condSetStyle As ConditionalCellStyle
        Dim CndStyle As CellStyle
        Dim condItemStyle As CellStyle
        Try
            hasCondition = False
            condSetStyle = New ConditionalCellStyle
            CndStyle = New CellStyle
            Dim mustbeflg As Boolean = False
            Dim Range As New IT2EXHashTable
            Dim ReqProp As New IT2EXHashTable

            ' Selection colours are set on the base style first, so every conditional style cloned
            ' from it later has the same selection colours.
            CndStyle.SelectionForeColor = Color.Black
            CndStyle.SelectionBackColor = Color.Honeydew

            scXml.getGridColPropertyInfo(setDr, propAry)
            Dim Lst As New ArrayList
            ' Each property row is applied to both the cell and the base style in definition
            ' order. The two helpers ignore property names they do not handle.
            For Each tmpDr As DataRow In propAry
                setMultiRowColPropertySetting(cel, scXml.getGridColPropertyName(tmpDr), scXml.getGridColPropertyValue(tmpDr))

                '基本セットはスタイルプロパティを設定
                setMultiRowColStylePropertySetting(CndStyle, scXml.getGridColPropertyName(tmpDr), scXml.getGridColPropertyValue(tmpDr))
                ' TabStop is recomputed after each property, so it follows the final ReadOnly
                ' and Enabled values.
                If cel.ReadOnly = True OrElse cel.Enabled = False Then
                    cel.TabStop = False
                Else
                    cel.TabStop = True
                End If

                '必須項目
                If scXml.getGridColPropertyName(tmpDr).ToUpper = "MUSTBE" AndAlso _
                    scXml.getGridColPropertyValue(tmpDr).ToUpper = "TRUE" Then
                    ' The cell name is recorded so checkInputMultiRowMustBe can find required
                    ' cells by name under this grid name.
                    CndStyle.BackColor = Color.Pink
                    mustbeflg = True
                    ' MUSTBE counts only when its value is TRUE in any case. The cell name is
                    ' added again if the definition repeats the property.
                    Lst.Add(cel.Name)
                End If

                '拡張事項処理を追加
                setValidate.ContaineValidateProperty(scXml.getGridColPropertyName(tmpDr).ToString.ToUpper, scXml.getGridColPropertyValue(tmpDr).ToString, ReqProp)


            Next

            If Lst.Count <> 0 Then
                ' Names are appended to the list kept under the grid name as passed, not
                ' upper-cased, so several columns build one list. The Remove and Add put the same
                ' list object back.
                If HashMustBeColumn.Contains(strGridName) = True Then
                    Dim AryCol As New ArrayList
                    AryCol = HashMustBeColumn.Item(strGridName)
                    AryCol.AddRange(Lst)
                    HashMustBeColumn.Remove(strGridName)
                    HashMustBeColumn.Add(strGridName, AryCol)
                Else
                    HashMustBeColumn.Add(strGridName, Lst)
                End If
            End If

            '入力制御条件（必須と範囲のみ）
            For i As Integer = 0 To ReqProp.Count - 1
                ' A single validation property on a required cell carries the required flag.
                ' Otherwise MAX_VALUE and MIN_VALUE are gathered for the range, MUSTBE is
                ' skipped, and the required flag goes with the first other validator only.
                If ReqProp.Count = 1 AndAlso mustbeflg <> False Then
                    ' For example, if ReqProp holds MUSTBE, MAX_VALUE 100 and MIN_VALUE 1 for a
                    ' required cell, the count is 3. MUSTBE is skipped and both bounds go into
                    ' Range, which leads to one RANGE call with "100", "1" and the required flag
                    ' still set.
                    setValidate.SetValidate(cel, ReqProp.getKey(i).ToString, ReqProp.getItem(i).ToString, mustbeflg, "0")
                ElseIf ReqProp.Count >= 1 Then
                    Select Case ReqProp.getKey(i).ToString
                        Case "MAX_VALUE", "MIN_VALUE"
                            If Range.Contains(ReqProp.getKey(i)) Then
                                Continue For
                            End If
                            Range.Add(ReqProp.getKey(i).ToString, ReqProp.getItem(i).ToString)
                        Case "MUSTBE"
                            Continue For
                        Case Else
                            setValidate.SetValidate(cel, ReqProp.getKey(i).ToString, ReqProp.getItem(i).ToString, mustbeflg, "0")
                            If mustbeflg <> False Then
                                mustbeflg = False
                            End If
                    End Select
                End If
            Next

            '範囲設定
            If Range.Count <> 0 Then
                ' One bound is applied alone. Both become one "RANGE" call, with the maximum
                ' first and the minimum last.
                If Range.Count = 1 Then
                    setValidate.SetValidate(cel, Range.getKey(0).ToString, Range.getItem(0).ToString, mustbeflg, "0")
                ElseIf Range.Count = 2 Then
                    setValidate.SetValidate(cel, "RANGE", CStr(Range.Item("MAX_VALUE")), mustbeflg, CStr(Range.Item("MIN_VALUE")))
                End If
            End If

            ' CndAry receives the column's conditional style rows, if any.
            scXml.getGridConditionPropertyInfo(setDr, CndAry)
            '条件付スタイルの設定
            If Not IsNothing(CndAry) Then
                For Each cnddr As DataRow In CndAry
                    hasCondition = True
                    ' Each condition style starts as a clone of the finished base style, so it
                    ' keeps the column's alignment, font, format and colours, and only its back
                    ' colour is then set from the condition.
                    condItemStyle = CndStyle.Clone
                    setMultiRowColStylePropertySetting(condItemStyle, "BACKCOLOR", scXml.getGridConditionBackColor(cnddr))
                    condSetStyle.Items.Add(condItemStyle, CType(17, ConditionalCellStyleOperator), scXml.getGridConditionValue(cnddr))
                Next
            End If

            If hasCondition Then
                condSetStyle.Items.Add(CndStyle, CType(9, ConditionalCellStyleOperator), "m(- -)m")
                cel.Style = condSetStyle
            Else
                ' Without conditions the cell takes the base style directly.
                cel.Style = CndStyle
            End If


        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setMultiRowColProperty][" & ex.Message & "]")
        End Try

    End Sub

    'セット内容CellStyle作成ユーティリティ
    Private Sub setMultiRowColPropertySetting(ByRef setCell As Cell, ByVal strPropertyName As String, ByVal strPropertyValue As String)
        ' Applies cell-level properties. Property names are matched in any case, and names not
        ' listed here leave the cell unchanged.
        Try
            Select Case strPropertyName.ToUpper
                ' A READONLY value other than TRUE or FALSE leaves the cell unchanged. The
                ' combo-only properties below are ignored on other cell types.
                Case "READONLY"
                    'デフォルト値TRUEにセットされている
                    Select Case strPropertyValue.ToUpper
                        Case "TRUE"
                            setCell.ReadOnly = True
                        Case "FALSE"
                            setCell.ReadOnly = False
                    End Select
                Case "DROP_STYLE"
                    If TypeOf setCell Is ComboBoxCell Then
                        Select Case strPropertyValue.ToUpper
                            Case "DROPDOWN"
                                CType(setCell, ComboBoxCell).DropDownStyle = MultiRowComboBoxStyle.DropDown
                            Case "DROPDOWNLIST"
                                CType(setCell, ComboBoxCell).DropDownStyle = MultiRowComboBoxStyle.DropDownList
                        End Select
                    End If
                Case "DROPDOWN_WIDTH"
                    If TypeOf setCell Is ComboBoxCell Then
                        ' IsNumeric accepts decimals and CInt rounds them to even, so "12.5" gives
                        ' a width of 12 and "13.5" gives 14.
                        If IsNumeric(strPropertyValue) AndAlso Not strPropertyValue = String.Empty Then
                            CType(setCell, ComboBoxCell).DropDownWidth = CInt(strPropertyValue)
                        End If
                    End If
                Case "AUTO_COMPLETE_MODE"
                    ' Every mode except NONE also sets the source to the combo's list items.
                    If TypeOf setCell Is ComboBoxCell Then
                        Select Case strPropertyValue.ToUpper
                            Case "NONE"
                                CType(setCell, ComboBoxCell).AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
                            Case "APPEND"
                                CType(setCell, ComboBoxCell).AutoCompleteMode = Windows.Forms.AutoCompleteMode.Append
                                CType(setCell, ComboBoxCell).AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                            Case "SUGGEST"
                                CType(setCell, ComboBoxCell).AutoCompleteMode = Windows.Forms.AutoCompleteMode.Suggest
                                CType(setCell, ComboBoxCell).AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                            Case "SUGGESTAPPEND"
                                CType(setCell, ComboBoxCell).AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
                                CType(setCell, ComboBoxCell).AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
                        End Select
                    End If
            End Select

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setMultiRowColPropertySetting][" & ex.Message & "]")
        End Try
    End Sub

    'セットセル生成
    Private Sub setMultiRowColStylePropertySetting(ByRef celstyle As CellStyle, ByVal strPropertyName As String, ByVal strPropertyValue As String)
        ' Applies style-level properties to one CellStyle. Property names are matched in any case,
        ' and unlisted names leave the style unchanged.
        Try
            '内容による分類
            Select Case strPropertyName.ToUpper
                Case "TEXTALIGIN"
                    ' Unknown alignment values fall back to middle-left, and unknown IME
                    ' values to NoControl. The definition must use the property name spelled
                    ' "TEXTALIGIN".
                    Select Case strPropertyValue.ToUpper
                        Case "0", "LEFT"
                            celstyle.TextAlign = MultiRowContentAlignment.MiddleLeft
                        Case "1", "RIGHT"
                            celstyle.TextAlign = MultiRowContentAlignment.MiddleRight
                        Case "2", "CENTER"
                            celstyle.TextAlign = MultiRowContentAlignment.MiddleCenter
                        Case Else
                            celstyle.TextAlign = MultiRowContentAlignment.MiddleLeft
                    End Select
                Case "IMEMODE"
                    Select Case strPropertyValue.ToUpper
                        Case "0", "NOCONTROL"
                            celstyle.ImeMode = ImeMode.NoControl

                        Case "INHERIT"
                            celstyle.ImeMode = ImeMode.Inherit
                        Case "1", "ON"
                            celstyle.ImeMode = ImeMode.On
                        Case "2", "OFF"
                            celstyle.ImeMode = ImeMode.Off
                        Case "3", "DISABLE"
                            celstyle.ImeMode = ImeMode.Disable
                        Case "ALPHA"
                            celstyle.ImeMode = ImeMode.Alpha
                        Case "KATAKANAHALF"
                            celstyle.ImeMode = ImeMode.KatakanaHalf
                        Case Else
                            celstyle.ImeMode = ImeMode.NoControl
                    End Select
                ' Pink marks a required column. Once MUSTBE has set it, a later BACKCOLOR is
                ' ignored, and a BACKCOLOR set earlier is overwritten by MUSTBE. Either way a
                ' required cell ends pink. Conditional back colors cloned from a pink style
                ' are ignored for the same reason.
                Case "BACKCOLOR"
                    '条件作成時は背景色の変更を行えない
                    If celstyle.BackColor <> Color.Pink Then
                        celstyle.BackColor = Color.FromName(strPropertyValue)
                    End If

                Case "FORECOLOR"
                    ' A name that Color.FromName does not know gives a fully transparent
                    ' color.
                    celstyle.ForeColor = Color.FromName(strPropertyValue)
                    celstyle.SelectionForeColor = Color.FromName(strPropertyValue)
                Case "FONTSIZE"
                    If IsNumeric(strPropertyValue) Then
                        ' CInt rounds to even, so a size of "10.5" gives 10 and "11.5" gives 12.
                        celstyle.Font = New System.Drawing.Font("ＭＳ ゴシック", CInt(strPropertyValue))
                    End If
                Case "FORMAT"

                    celstyle.Format = strPropertyValue
                Case Else
                    '未設定
            End Select
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setMultiRowColPropertySetting][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Removes from tpl the cells whose kind differs from the defined type of their column. It
    ''' walks a clone's cells, so removing cells from tpl does not disturb the loop.
    ''' </summary>
    Private Sub deleteTemplateObject(ByRef tpl As Template, ByVal objList As Hashtable)
        Dim tmpStr() As String
        Dim tmp As Template
        Try
            'オブジェクト削除用
            tmp = tpl.Clone
            For Each nowitems As Cell In tmp.Row.Cells
                ' Template cell names are "<Kind>_Cell<ColNo>". "Cbo_Cell4" becomes "Cbo_4"
                ' and splits into "Cbo" and "4". A cell name without "_" makes tmpStr(1)
                ' throw.
                tmpStr = nowitems.Name.Replace("Cell", "").Split(CType("_", Char))
                ' For example, with column 4 defined as type 3, "Txt_Cell4" is removed,
                ' "Cbo_Cell4" is kept, and "Txt_Cell9" is kept because column 9 is not defined. A
                ' defined type outside 0 to 3 removes nothing.
                If objList.Contains(CInt(tmpStr(1))) Then
                    ' For a column in the definition, only the cell whose kind matches the
                    ' defined type survives (0 TXT, 1 BTN, 2 CHK, 3 CBO). Columns not in the
                    ' definition keep all their cells.
                    Select Case CInt(objList.Item(CInt(tmpStr(1))))
                        Case 0
                            If tmpStr(0).ToUpper = "TXT" Then
                                Continue For
                            Else
                                tpl.Row.Cells.Remove(tpl.Row.Cells(nowitems.Name))
                            End If
                        Case 1
                            If tmpStr(0).ToUpper = "BTN" Then
                                Continue For
                            Else
                                tpl.Row.Cells.Remove(tpl.Row.Cells(nowitems.Name))
                            End If
                        Case 2
                            If tmpStr(0).ToUpper = "CHK" Then
                                Continue For
                            Else
                                tpl.Row.Cells.Remove(tpl.Row.Cells(nowitems.Name))
                            End If
                        Case 3
                            If tmpStr(0).ToUpper = "CBO" Then
                                Continue For
                            Else
                                tpl.Row.Cells.Remove(tpl.Row.Cells(nowitems.Name))
                            End If

                    End Select
                End If


            Next


        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[deleteTemplateObject][" & ex.Message & "]")
        End Try
    End Sub

    'MultiRow内のコンボボックスアイテムにセット
    Private Sub setComboItemForDataGrid(ByVal cbo As ComboBoxCell, ByVal dr As DataRow)
        'データグリット用コンボボックススタイル
        Try
            ' Adds code list items to a grid combo cell. The code list ID comes from the column's
            ' bind definition, the file and key come from that code list's definition, and the
            ' 2-item form with True is used. Items are appended, so setMultiRow clears the cell
            ' first.
            Dim combosplit As String

            combosplit = scXml.getComboListSplitChar(dr)

            '使用したコンボボックスからXML名、Key名を取得する

            Dim tmpXML As String
            Dim tmpKey As String
            Dim codeListID As String
            codeListID = scXml.getBindCodeListID(dr)
            tmpXML = scXml.getCodeListFileName(codeListID)
            tmpKey = scXml.getCodeListKey(codeListID)

            'コンボボックスアイテムの入力であればセット
            If tmpXML = String.Empty Or tmpKey = String.Empty Then
                Throw New ScreenException("画面制御システムエラー[コンボボックス作成][XMLFILE名、またはXMLキー名が指定されていません]")
            End If


            ' The file is resolved against XmlDir and read on every call, separately from
            ' CodeListClassHash.
            Dim xmlRead As New WeldeVio.clsCodeListXml(Path.Combine(XmlDir, tmpXML))
            '読み込みが失敗すれば例外発生
            If xmlRead.initCodeList() = False Then
                Throw New ScreenException("画面制御システムエラー[コンボボックス作成][" & xmlRead.ERR_MSG & "]")
            End If
            Dim OutAry As Object()
            OutAry = CType(xmlRead.getCodeList_2item(tmpKey, combosplit, True), Object())
            If IsNothing(OutAry) Then
                ReDim OutAry(0)
                OutAry(0) = ""
            End If

            cbo.Items.AddRange(OutAry)

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setComboItemForDataGrid][" & ex.Message & "]")
        End Try
    End Sub
    'MultiRowの必須による登録の際、必須にチェックしていない場合、lblmustcheckがTrueの条件を満たさない
    '必須項目チェック
    Public Function checkInputMultiRowMustBe(ByVal mr As IT2EXECMultiRow.GcMultiRow, ByVal strGridName As String) As ArrayList
        ' Checks each row of mr for empty required cells, using the cell names recorded for
        ' strGridName by the latest setMultiRow call. With two required cells over three rows
        ' where two cells are empty, the result holds two messages and those two cells turn red.
        Dim rtnAry As ArrayList
        Dim alCol As ArrayList
        Dim chk As String
        Try
            rtnAry = New ArrayList
            alCol = New ArrayList
            chk = "必須項目が未入力です"


            ' The key is the grid name exactly as passed to setMultiRow, so the same spelling and
            ' case must be used here.
            alCol = CType(HashMustBeColumn.Item(strGridName), ArrayList)

            If IsNothing(alCol) Then
                '必須項目がなければ終了
            Else
                For Each mrRow As Row In mr.Rows
                    For i As Integer = 0 To alCol.Count - 1
                        ' The cell is found in each row by the name recorded in
                        ' setMultiRowColProperty, such as "Txt_Cell4".
                        Dim mrc As Cell = mrRow.Cells.Item(alCol.Item(i))

                        ' Read-only and disabled cells are not checked. An empty cell turns
                        ' red and adds one message; a filled one goes back to pink.
                        If mrc.ReadOnly OrElse mrc.Enabled = False Then
                            Continue For
                        End If
                        '行における空白行の時
                        If mrc.EditedFormattedValue Is Nothing OrElse mrc.EditedFormattedValue = String.Empty Then
                            mrc.Style.BackColor = Color.Red
                            rtnAry.Add(chk)
                        Else
                            mrc.Style.BackColor = Color.Pink
                        End If
                    Next
                Next
            End If

            Return rtnAry
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[明細必須チェック][" & ex.Message & "]")
        End Try
    End Function

    'リンクカラムを返す
    Public Function getGridComboLinkColumn(ByVal strGridName As String, ByVal BindColName As String, ByRef strViewID As String) As String
        ' Returns the link column of the first combo setting whose bind column is BindColName in
        ' that view, or an empty string when there is none.
        Try
            Dim comboSet As DataRow() = Nothing
            scXml.getMRComboSetInfoFromBindDBColumn(strGridName, comboSet, BindColName, strViewID)
            ' Only the first matching combo setting is used. None gives an empty string.
            If comboSet.Length = 0 Then
                Return String.Empty
            Else
                Return scXml.getMRComboSetLinkColumn(comboSet(0))
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBリンクカラム名取得][" & ex.Message & "]")
        End Try
    End Function

    'リンク先カラム（コード）を返す
    Public Function getGridComboDBCDColumn(ByVal strGridName As String, ByVal BindColName As String, ByRef strViewID As String) As String
        ' Same lookup as getGridComboLinkColumn, returning the setting's CD output column.
        Try
            Dim comboSet As DataRow() = Nothing
            scXml.getMRComboSetInfoFromBindDBColumn(strGridName, comboSet, BindColName, strViewID)
            If comboSet.Length = 0 Then
                Return String.Empty
            Else
                Return scXml.getMRComboSetDBColumnCD(comboSet(0))
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBカラム名（コード）取得][" & ex.Message & "]")
        End Try
    End Function

    'リンク先カラム（ＧＬＮ）を返す
    Public Function getGridComboDBGLNColumn(ByVal strGridName As String, ByVal BindColName As String, ByRef strViewID As String) As String
        ' Same lookup, returning the setting's GLN output column.
        Try
            Dim comboSet As DataRow() = Nothing
            scXml.getMRComboSetInfoFromBindDBColumn(strGridName, comboSet, BindColName, strViewID)
            If comboSet.Length = 0 Then
                Return String.Empty
            Else
                Return scXml.getMRComboSetDBColumnGLN(comboSet(0))
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBカラム名（ＧＬＮ）取得][" & ex.Message & "]")
        End Try
    End Function

    'リンク先カラム（名称）を返す
    Public Function getGridComboDBNAMEColumn(ByVal strGridName As String, ByVal BindColName As String, ByRef strViewID As String) As String
        ' Same lookup, returning the setting's NAME output column.
        Try
            Dim comboSet As DataRow() = Nothing
            scXml.getMRComboSetInfoFromBindDBColumn(strGridName, comboSet, BindColName, strViewID)
            If comboSet.Length = 0 Then
                Return String.Empty
            Else
                Return scXml.getMRComboSetDBColumnNAME(comboSet(0))
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBカラム名（名称）取得][" & ex.Message & "]")
        End Try
    End Function

    'リンク先カラム（名称カナ）を返す
    Public Function getGridComboDBKANAColumn(ByVal strGridName As String, ByVal BindColName As String, ByRef strViewID As String) As String
        ' Same lookup, returning the setting's KANA output column.
        Try
            Dim comboSet As DataRow() = Nothing
            scXml.getMRComboSetInfoFromBindDBColumn(strGridName, comboSet, BindColName, strViewID)
            If comboSet.Length = 0 Then
                Return String.Empty
            Else
                Return scXml.getMRComboSetDBColumnKANA(comboSet(0))
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[GridDBカラム名（名称カナ）取得][" & ex.Message & "]")
        End Try
    End Function

    'MultiRow用コンボボックス設定
    Public Sub MakeMultiRowCombo(ByVal strGridName As String, ByRef DefTemplate As Template, ByVal chainXMLDir As String, ByVal htList As IT2EXHashTable, Optional ByVal strViewID As String = "")
        ' Sets up every combo column of a grid view from its combo settings. For make type 0 the
        ' items come from a data ID query; otherwise they come from a list file in chainXMLDir.
        ' Each combo cell of DefTemplate, which is changed in place, gets the bind column's
        ' values, and htList receives the built rows keyed by column number.
        Dim comboSet As DataRow()
        Dim MakeType As Integer
        Dim ColumnName As String
        Dim ColumnNo As Integer

        Try
            '設定データを取得
            comboSet = Nothing
            scXml.getMRComboSetInfo(strGridName, comboSet, strViewID)
            If comboSet Is Nothing OrElse comboSet.Length = 0 Then
                Exit Sub
            End If

            For Each tmpComboDR As DataRow In comboSet
                MakeType = scXml.getMRComboSetMakeType(tmpComboDR)
                ColumnName = scXml.getMRComboSetBindColumn(tmpComboDR)
                ' The bind column name is turned into the grid column number that names the combo
                ' cell.
                ColumnNo = scXml.getGridDBColNoFromDBColName(strGridName, ColumnName, strViewID)

                ' Entries with no bind column, or whose column number resolves to 0, are
                ' skipped.
                If ColumnName <> String.Empty AndAlso ColumnNo <> 0 Then
                    'DBから取得
                    If MakeType = 0 Then
                        Dim dataTbl As DataTable
                        dataTbl = CreateDataBindingTable(tmpComboDR)
                        Dim celCbo As ComboBoxCell
                        ' The cell is looked up by name "Cbo_Cell" & ColumnNo on DefTemplate
                        ' itself, so the template must still contain a combo cell for that column.
                        celCbo = CType(DefTemplate.Row.Cells("Cbo_Cell" & ColumnNo), ComboBoxCell)

                        celCbo.Items.Clear()
                        'デフォルト設定では重複は存在しない
                        For Each dtbrow As DataRow In dataTbl.Rows
                            ' Items are the values of the bind column in the built table, so the
                            ' bind column name must be one of the output column names defined for
                            ' the setting, or the lookup throws.
                            celCbo.Items.Add(dtbrow(ColumnName))
                        Next
                        ' The item list is shown sorted regardless of the source order.
                        CType(celCbo, ListCell).Sorted = True

                        '梱包Hashに格納
                        htList.Add(ColumnNo, dataTbl.Select)

                        '解放
                        dataTbl.Dispose()
                        dataTbl = Nothing
                        '単体セットのコンボボックスアイテム指定
                    Else
                        ' A missing list file gives an empty table, so the combo cell ends with no
                        ' items and htList receives an empty array.
                        Dim dataTbl As DataTable = CreateDataBindingTableForXML(tmpComboDR, chainXMLDir)
                        Dim celCbo As ComboBoxCell
                        celCbo = CType(DefTemplate.Row.Cells("Cbo_Cell" & ColumnNo), ComboBoxCell)

                        celCbo.Items.Clear()
                        For Each dtbrow As DataRow In dataTbl.Rows
                            celCbo.Items.Add(dtbrow(ColumnName))
                        Next

                        CType(celCbo, ListCell).Sorted = True

                        '梱包Hashに格納
                        htList.Add(ColumnNo, dataTbl.Select)

                        '解放
                        dataTbl.Dispose()
                        dataTbl = Nothing
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[MultiRow内のコンボボックス設定][" & ex.Message & "]")
        End Try
    End Sub

    'データソースよりコンボボックス設定用データを作成
    Private Function CreateDataBindingTable(ByVal dr As DataRow) As DataTable

        ' Builds a String table whose columns are the defined output names for the CD, GLN, NAME
        ' and KANA columns. Each row copies the matching source columns from the rows of the
        ' setting's source data ID.
        Try
            Dim rtnDataTable As New DataTable

            Dim rowListValue() As DataRow = Nothing

            Dim strListName As String
            Dim scd As String           'ソースコードカラム名
            Dim sgln As String          'ソースＧＬＮカラム名
            Dim snam As String          'ソース名称カラム名
            Dim snamk As String         'ソース名称カナカラム名

            Dim ccd As String           'コンボボックスコードカラム名
            Dim cgln As String          'コンボボックスＧＬＮ名称
            Dim cnam As String          'コンボボックス名称カラム名
            Dim cnamk As String         'コンボボックス名称カナカラム名

            strListName = scXml.getMRComboSetSource(dr)
            scd = scXml.getMRComboSetSourceColumnCD(dr)
            sgln = scXml.getMRComboSetSourceColumnGLN(dr)
            snam = scXml.getMRComboSetSourceColumnNAME(dr)
            snamk = scXml.getMRComboSetSourceColumnKANA(dr)

            ccd = scXml.getMRComboSetDBColumnCD(dr)
            cgln = scXml.getMRComboSetDBColumnGLN(dr)
            cnam = scXml.getMRComboSetDBColumnNAME(dr)
            cnamk = scXml.getMRComboSetDBColumnKANA(dr)

            If ccd <> String.Empty Then
                ' Only columns whose names are defined are created, all as String. Source
                ' values are copied with ToString, so DBNull becomes "".
                rtnDataTable.Columns.Add(ccd, GetType(System.String))
            End If

            If cgln <> String.Empty Then
                rtnDataTable.Columns.Add(cgln, GetType(System.String))
            End If

            If cnam <> String.Empty Then
                rtnDataTable.Columns.Add(cnam, GetType(System.String))
            End If

            If cnamk <> String.Empty Then
                rtnDataTable.Columns.Add(cnamk, GetType(System.String))
            End If

            ' This reloads the source data ID through setSingleDBData. Any result set already
            ' cached in DataSetHash under that ID is replaced.
            setSingleDBData(strListName)
            ' The rows are copies of the result that setSingleDBData just cached; a query failure
            ' there ends this method with its error.
            getSingleDBDataRowAry(rowListValue, strListName)
            Dim tmpDtRow As DataRow

            For i As Integer = 0 To rowListValue.Length - 1
                tmpDtRow = rtnDataTable.NewRow
                If ccd <> String.Empty Then
                    ' Each defined output column needs its matching source column in the rows, or
                    ' the lookup throws.
                    tmpDtRow(ccd) = rowListValue(i).Item(scd).ToString
                End If

                If cgln <> String.Empty Then
                    tmpDtRow(cgln) = rowListValue(i).Item(sgln).ToString
                End If

                If cnam <> String.Empty Then
                    tmpDtRow(cnam) = rowListValue(i).Item(snam).ToString
                End If

                If cnamk <> String.Empty Then
                    tmpDtRow(cnamk) = rowListValue(i).Item(snamk).ToString
                End If

                rtnDataTable.Rows.Add(tmpDtRow)
            Next
            Return rtnDataTable

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    'データソースがXMLファイルをのグリッドのコンボボックス設定用データを作成
    '1.13.07
    Private Function CreateDataBindingTableForXML(ByVal dr As DataRow, ByVal chainXMLDir As String) As DataTable

        ' Builds the same String table as CreateDataBindingTable, but from a list file in
        ' chainXMLDir: codes come from the entries under the CD source name, and the other columns
        ' are looked up by code.
        Try
            Dim rtnDataTable As New DataTable
            Dim chXML As clsGeneralXml

            Dim hashtmp As New IT2EXHashTable

            Dim rowValue() As DataRow = Nothing

            Dim strListName As String
            Dim scd As String           'ソースコードカラム名
            Dim sgln As String          'ソースＧＬＮカラム名
            Dim snam As String          'ソース名称カラム名
            Dim snamk As String         'ソース名称カナカラム名

            Dim ccd As String           'コンボボックスコードカラム名
            Dim cgln As String          'コンボボックスＧＬＮ名称
            Dim cnam As String          'コンボボックス名称カラム名
            Dim cnamk As String         'コンボボックス名称カナカラム名

            strListName = scXml.getMRComboSetSource(dr)
            scd = scXml.getMRComboSetSourceColumnCD(dr)
            sgln = scXml.getMRComboSetSourceColumnGLN(dr)
            snam = scXml.getMRComboSetSourceColumnNAME(dr)
            snamk = scXml.getMRComboSetSourceColumnKANA(dr)

            ccd = scXml.getMRComboSetDBColumnCD(dr)
            cgln = scXml.getMRComboSetDBColumnGLN(dr)
            cnam = scXml.getMRComboSetDBColumnNAME(dr)
            cnamk = scXml.getMRComboSetDBColumnKANA(dr)

            'コンボボックス用にデータテーブルを作成
            If ccd <> String.Empty Then
                rtnDataTable.Columns.Add(ccd, GetType(System.String))
            End If

            If cgln <> String.Empty Then
                rtnDataTable.Columns.Add(cgln, GetType(System.String))
            End If

            If cnam <> String.Empty Then
                rtnDataTable.Columns.Add(cnam, GetType(System.String))
            End If

            If cnamk <> String.Empty Then
                rtnDataTable.Columns.Add(cnamk, GetType(System.String))
            End If

            'ＸＭＬファイルより値を取得する

            If Not System.IO.File.Exists(Path.Combine(chainXMLDir, strListName)) Then
                ' A missing list file gives the empty table with its columns, not an error.
                Return rtnDataTable
            End If
            chXML = New clsGeneralXml(Path.Combine(chainXMLDir, strListName))
            ' A file that exists but fails initWriteXml raises a plain Exception, which the caller
            ' wraps.
            If chXML.initWriteXml = False Then
                Throw New Exception("情報定義ファイルの読み込みに失敗しました")
            End If
            ' rowValue receives the file's rows for the CD source name; no rows gives the empty
            ' table.
            chXML.getDataRowAry(rowValue, scd)

            If rowValue.Length = 0 Then
                Return rtnDataTable
            End If

            Dim tmpDtRow As DataRow

            For Each tmpDtRow In rowValue
                Dim newDt As DataRow = rtnDataTable.NewRow
                ' Each row's "VALUE" is the code. The other output columns are looked up by
                ' that code and are empty when nothing matches.
                Dim tmpCode As String = CStr(tmpDtRow.Item("VALUE"))
                If ccd <> String.Empty Then
                    newDt(ccd) = tmpCode
                End If

                If cgln <> String.Empty Then
                    newDt(cgln) = getGnXmlDataByCode(chXML, sgln, tmpCode)
                End If

                If cnam <> String.Empty Then
                    newDt(cnam) = getGnXmlDataByCode(chXML, snam, tmpCode)
                End If

                If cnamk <> String.Empty Then
                    newDt(cnamk) = getGnXmlDataByCode(chXML, snamk, tmpCode)
                End If

                rtnDataTable.Rows.Add(newDt)
            Next

            Return rtnDataTable


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Finds the rows under colName for the given code and reads the first one's VALUE. No match
    ''' gives an empty string, as does any error.
    ''' </summary>
    Private Function getGnXmlDataByCode(ByVal gnXml As clsGeneralXml, ByVal colName As String, ByVal code As String) As String


        Try
            Dim rtnValue As String = String.Empty
            Dim rowValue() As DataRow = Nothing
            gnXml.getDataRowAry(rowValue, colName, code)
            If rowValue.Length = 0 Then
                Return String.Empty
            Else
                ' Only the first match is used, and any failure returns an empty string.
                Return CStr(rowValue(0).Item("VALUE"))
            End If

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    '単品用の初期値をセット
    Public Sub setObjectInitValue(ByRef obj As Object)
        ' Sets a control's initial value from the definition under its name. Because only the
        ' second character is tested for "+", "X+1" also selects index 1.
        Try
            Dim initValue As String
            initValue = scXml.getInitValue(obj.name)
            If Not initValue = String.Empty Then
                ' "@NOW" in any case becomes today as eight digits, year, month and day. A "+"
                ' as the second character selects the combo index given by the text from the
                ' third character on, so "@+2" selects index 2, and obj must then be a
                ' ComboBox. An empty value clears the text.
                If initValue.ToUpper = "@NOW" Then
                    initValue = Format(Now, "yyyyMMdd")
                ElseIf initValue.Length > 1 AndAlso initValue.Substring(1, 1) = "+" Then
                    CType(obj, ComboBox).SelectedIndex = CInt(initValue.Substring(2))
                    Exit Sub
                End If
            End If
            ' Other values, including the eight-digit date, are written to Text as they are.
            obj.text = initValue
        Catch ex As Exception
            Throw New ScreenException("画面制御システムエラー[setObjectInitValue作成エラー][" & ex.Message & "]")
        End Try
    End Sub

    'プロパティ設定関連

    Public Function getObjectPropertyAry(ByRef drAry() As DataRow, ByVal strObjName As String, ByVal strObjKey As String) As Boolean
        ' drAry receives the property rows for strObjName, narrowed by strObjKey when it is not
        ' empty, and the two getters below read each row's name and value.
        Try
            drAry = Nothing
            ' Results come back through drAry; an empty key looks up by object name only.
            If strObjKey.Equals(String.Empty) Then
                scXml.getObjectPropertyDataRowArray(drAry, strObjName)
            Else
                scXml.getObjectPropertyDataRowArray(drAry, strObjName, strObjKey)
            End If
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the property name stored in a row from getObjectPropertyAry.
    ''' </summary>
    Public Function getObjectPropertyName(ByRef dr As DataRow) As String
        Try
            Return scXml.getPropertyName(dr)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the property value stored in a row from getObjectPropertyAry.
    ''' </summary>
    Public Function getObjectPropertyValue(ByRef dr As DataRow) As String
        Try
            Return scXml.getPropertyValue(dr)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class

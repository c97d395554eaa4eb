' Lets the user edit the fixed-length layout of one input record: items placed in the record are
' listed in TreeView1 in byte order, and excluded items are listed in TreeView2. makeTreeView
' reads the record's details from ixml and orders the used items by start byte, filling gaps with
' generated space nodes. It also keys a detail table (length, start, attribute, decimal digits) by
' node text, in RecordInHash for layout items and in RecordOutHash for excluded ones. Buttons,
' drag-and-drop and the edit boxes change the trees and these tables, and after each move or
' length change SortDetailInfo recomputes the start bytes from the TreeView1 order. Closing
' through ToolBar1 runs setInputXml, which validates the layout and rewrites the record's detail
' rows in ixml; ToolBar2 restores the dataset copied in the constructor and rebuilds the trees.
Imports System
Imports System.Xml
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections
Imports IT2ShareInfo.clsShareInfo
Imports GarleDex.clsScreenCtl
Imports WeldeVio.IT2CommonFunctions
Imports WeldeVio.IT2EXCtextBox
Imports WeldeVio.IT2String
Imports WeldeVio.IT2EXCcmbBox
Imports WeldeVio.IT2EXCdataGrid
Imports ZenmeRa.clsDBEngWrapper
Imports ZenmeRa.clsDBEngWrapperAccess
Imports IT2History.clsHistory

Public Class frmMapSetFixInPackingDetails

    '定数定義()
    Const IMAGE_RED As Integer = 1              '必須項目アイコンイメージ
    ''' <summary>
    ''' The icon index doubles as a rule: btnToR refuses any TreeView1 node showing IMAGE_RED, and
    ''' TreeView2_DragDrop refuses the literal index 1, so red items cannot be dropped from the
    ''' layout while blue items can.
    ''' </summary>
    Const IMAGE_BLUE As Integer = 2             '省略可項目アイコンイメージ
    Const IMAGE_BLACK As Integer = 3            '空白項目アイコンイメージ
    ''' <summary>
    ''' Only the identifier node gets this icon, but the code recognises that node by its text
    ''' containing c_IDENT_NAME, not by the icon.
    ''' </summary>
    Const IMAGE_YELLO As Integer = 5            '識別子項目アイコンイメージ

    '変数定義()
    Private info As IT2ShareInfo.clsShareInfo   '共通情報クラス
    ''' <summary>
    ''' Passed to IOxml.getInOutDefineDr in OnLoad to find the definition row whose data name
    ''' appears in the title and in txtDataName.
    ''' </summary>
    Private DataKey As String                   '対象項目名
    Private ProcType As Integer = 1             'DB処理区分(1:入出力後)
    Private DataType As Integer = 1             'データ種別(1:入力)
    Private InOutType As Integer = 1            '入出力区分(1:固定長)
    ''' <summary>
    ''' Selects which record's info and detail rows are read and rewritten; values of 3 or more also
    ''' switch on the extra must-item lookup in GetOtherMustInfo.
    ''' </summary>
    Private RecordNo As Integer                 'レコードNo
    Private DataTypeName As String              'データ種
    Private scr As GarleDex.clsScreenCtl    '画面制御クラス
    Private Const DISPLAY_ID As String = "DISP_mapSetFixDetailsPacking"              '画面ID
    ''' <summary>
    ''' Replaced in OnLoad by the full window title, and then used as the caption of error message
    ''' boxes.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetFixDetailsPacking"            '画面名
    Private DataKeyAryLst As ArrayList          'Change時比較用DataKeyArrayList
    Dim IOxml As clsInOutXml                    '入出力定義XMLクラス
    Dim IoDr As DataRow                         '入出力定義DR
    ''' <summary>
    ''' The shared input-definition object; this form reads and writes its dataset directly, and
    ''' ToolBar2 replaces its MyDs with a copy of the snapshot.
    ''' </summary>
    Dim ixml As clsInputXml                     '入力XMLクラス
    ''' <summary>
    ''' Snapshot of ixml.MyDs taken in the constructor before any edit; ToolBar2 hands out a fresh
    ''' copy of it on each undo, so the snapshot itself stays intact and undo can be repeated.
    ''' </summary>
    Dim ixmlCopyDs As DataSet                   'xmlコピー用Dataset
    Dim dataName As String                      'データ名
    Dim InputUserFile As String                 'ユーザー定義入力XMLファイル
    Dim InputDefaultFile As String              'デフォルト入力XMLファイル
    Dim tmpDr() As DataRow                      'コピー用DataRow
    ''' <summary>
    ''' Maps item name to csvNo and is rebuilt in makeTreeView; Hashtable.Add throws on a repeated
    ''' item name, which fails the tree build.
    ''' </summary>
    Dim DataNameHash As Hashtable               'データ名（キー）とRecordDetail番号（値）
    Dim ChangeFlg As Boolean = False            '入力フィールドの変更フラグ
    Const c_ColLen As String = "ColLen"         '項目長編集用定義
    Const c_ColStart As String = "ColStart"     '項目開始位置編集用定義
    Const c_Colatrr As String = "ColAttr"       '項目属性編集用定義
    Const c_ColFewLen As String = "ColFewLen"   '項目少数桁編集用定義
    ''' <summary>
    ''' Text of the identifier node; the checks use IndexOf, so any node text containing it is
    ''' treated as the identifier.
    ''' </summary>
    Const c_IDENT_NAME As String = "+識別子"    '識別子部分名称定義
    ''' <summary>
    ''' Maps node text to a Hashtable with keys c_ColLen, c_ColStart, c_Colatrr and c_ColFewLen for
    ''' each node in TreeView1, including spaces and the identifier. SortDetailInfo,
    ''' setDispDetailInfo and setInputXml look up TreeView1 nodes here, so a node without an entry
    ''' makes them throw.
    ''' </summary>
    Dim RecordInHash As Hashtable               'レイアウトRecordDetail編集用
    ''' <summary>
    ''' Same shape as RecordInHash, for items outside the layout; setInputXml reads the entry of
    ''' each non-space TreeView2 node from here when writing the unused rows.
    ''' </summary>
    Dim RecordOutHash As Hashtable              '除外RecordDetail設定編集用
    ''' <summary>
    ''' Set by the ItemDrag handlers to 1 or 2 for the tree a drag started in; the DragDrop handlers
    ''' read it to decide whether detail entries must be created or moved out.
    ''' </summary>
    Dim NodeMoveTree As Integer                 'Node移動キー 1:Tree1 2:Tree2
    ''' <summary>
    ''' Counter for space node names; it is only ever incremented, so names keep counting across
    ''' rebuilds within one form instance, e.g. +空白1 and +空白2, then +空白3 after an undo.
    ''' </summary>
    Dim SpaceNo As Integer                      '空白項目No
    ''' <summary>
    ''' Prefix of generated space node names; space nodes are matched by IndexOf on this text, are
    ''' skipped when writing to ixml and are not moved into TreeView2.
    ''' </summary>
    Const c_SPACE_NAME As String = "+空白"      '空白項目部分名称定義
    ' ----- デフォルト項目読込データセット用定数定義 ----- '
    Dim mustArray As New ArrayList()                    'その他レコードの必須項目名用配列
    ''' <summary>
    ''' Table and column names used by GetOtherMustInfo to select must-item rows from the dataset by
    ''' record number.
    ''' </summary>
    Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"   '必須項目格納テーブル名
    Const c_MUST_COL_NAME As String = "MUST_COL_NAME"       '必須項目カラム名
    Const c_RECORD_NO As String = "RECORD_NO"               'レコードNo

    ''' <summary>
    ''' Only stores its arguments and snapshots ixml.MyDs into ixmlCopyDs; reading the layout waits
    ''' until OnLoad, which first needs the screen settings built from info.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, ByRef paraIOxml As clsInOutXml, ByRef paraIxml As clsInputXml, ByVal paraRecordNo As Integer)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        info = paraInfo
        DataKey = paraDataKey
        ixml = paraIxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        '入力定義XMLファイルが書き換わった時の為のコピー
        ixmlCopyDs = ixml.MyDs.Copy()
    End Sub

    'フォームロード
    Protected Overloads Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Sets up screen control, the title and the labels, then builds both trees; any exception
        ' here shows its message and closes the form.
        Try
            ' ----- 画面の属性値を取得する ----- '
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' Screen attributes come from an XML file named after DISPLAY_ID in the chain XML
            ' directory held by info.
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' With the OEM flag set to 1, the icon, background and toolbar images are swapped for
            ' the OEM set.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            '初期情報のセット
            IOxml.getInOutDefineDr(IoDr, DataKey, DataType, InOutType)
            ' IoDr was filled by the previous call from DataKey with DataType 1 and InOutType 1;
            ' its data name goes into the title here and into txtDataName during the tree build.
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            Me.Text = scr.getMyTitle() & "【" & dataName & "】" & "【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text       'エラー時などのタイトルに利用

            scr.setSimpleObjectProperty(lblL)        'ラベルL
            scr.setSimpleObjectProperty(lblR)        'ラベルR
            scr.setSimpleObjectProperty(btnDown)     '下へボタン
            scr.setSimpleObjectProperty(btnToL)      '追加ボタン
            scr.setSimpleObjectProperty(btnToR)      '削除ボタン
            scr.setSimpleObjectProperty(btnUp)       '上へボタン

            ' makeTreeView shows its own error message and returns False; the form is then
            ' disposed instead of staying open with a partial layout.
            If makeTreeView() = False Then
                Me.Dispose()
            End If
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    'レイアウトツリーの作成
    Private Function makeTreeView() As Boolean
        ' Builds both trees from ixml in three steps. It first collects the identifier and each
        ' used item keyed by start byte, sending unused items to TreeView2. It then sorts the
        ' start bytes and adds the used nodes to TreeView1 in that order, inserting a space node
        ' for each gap before an item. Returns True on success; any exception shows a message and
        ' returns False.
        Try
            Dim csvNoAry As ArrayList = New ArrayList()     'csvNoのリスト
            Dim itemName As String                          '項目名
            Dim usid As Integer                             '使用状況(0:未使用 1:使用)
            Dim itemMust As Integer                         '必須項目フラグ(0:省略可 1:必須)
            Dim node As TreeNode                            'ノード
            Dim columnDr As DataRow                         'DetailDataRow
            Dim recDetailDr As DataRow                      'DataRowR
            Dim recInfoDr As DataRow                        'レコード情報DataRow
            Dim dsCopy As DataSet                           'ixmlのDataSetのコピー
            Dim rootNode As TreeNode                        '識別子項目を含むルートノード
            Dim colStartHash As Hashtable                   '項目開始バイト数(キー：項目開始byte数　値:ノード)
            Dim beginNode As TreeNode                       'Node用一時保存域
            Dim stJikken As ArrayList
            Dim stShousai As ArrayList
            Dim recNoList As ArrayList

            '初期化
            Me.TreeView1.Nodes.Clear()
            ' Both trees are emptied, so the build also serves as the reset after ToolBar2's undo.
            Me.TreeView2.Nodes.Clear()
            node = New TreeNode()
            stJikken = New ArrayList()
            colStartHash = New Hashtable
            rootNode = New TreeNode
            DataNameHash = New Hashtable
            stShousai = New ArrayList()
            recNoList = New ArrayList()

            '対象レコードのレコード情報データ行取得
            ixml.getRecordInfoDr(recInfoDr, RecordNo)
            '対象レコードのレコード情報XMLから[識別子]の取得
            txtIdent.Text = ixml.getRecordInfoIdent(recInfoDr)
            'レイアウトのレコード長取得
            txtRecLen.Text = ixml.getRecordInfoLength(recInfoDr)
            '対象レコードのレコード情報XMLから[データ名]の取得
            txtDataName.Text = dataName
            '対象レコードのレコード情報XMLから[レコード名]の取得
            txtRecordName.Text = ixml.getRecordInfoName(recInfoDr)

            'レイアウトの詳細情報を登録するハッシュテーブル(IN:レイアウトにあるもの,OUT:レイアウトにないもの)
            RecordInHash = New Hashtable
            ' Both detail tables are replaced, so a rebuild discards any unsaved edits held in
            ' them.
            RecordOutHash = New Hashtable
            tmpDr = Nothing
            ChangeFlg = False   '入力フィールドの編集フラグクリア
            '編集用イベントを外す
            RemoveHandler txtLength.TextChanged, AddressOf Me.txtLength_TextChanged
            RemoveHandler txtFewLen.TextChanged, AddressOf Me.txtFewLen_TextChanged
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf Me.cboAttribute_SelectedIndexChanged

            '表示用DataSetの取得
            dsCopy = New DataSet()
            ' The must-item lookup below reads from this copy of ixml's dataset instead of the
            ' live one.
            dsCopy = ixml.MyDs.Copy()

            'その他レコード設定用必須項目格納配列の初期化
            mustArray.Clear()

            'レコードNo3以降のレコード(その他レコード)を選択されている場合
            If Me.RecordNo >= 3 Then
                '必須項目名配列の取得
                Me.mustArray = Me.GetOtherMustInfo(dsCopy)
            End If

            '---------------------------------------------------
            Dim nodetemp As TreeNode = New TreeNode()
            ' The identifier has no detail row of its own; its length and start come from ixml's
            ' getFixBasicIdentByte and getFixBasicIdentStartByte, with attribute and decimal
            ' digits 0.
            nodetemp.Text = c_IDENT_NAME
            nodetemp.ImageIndex = IMAGE_YELLO
            nodetemp.SelectedImageIndex = IMAGE_YELLO
            '識別子項目のdetail情報,XMLは持たない,
            setNewInDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte(), ixml.getFixBasicIdentStartByte(), 0, 0)
            ' colStartHash maps a start byte to its node, and stJikken collects the start bytes
            ' for sorting; a start byte already taken by another item makes Hashtable.Add throw,
            ' which fails the build.
            colStartHash.Add(ixml.getFixBasicIdentStartByte(), nodetemp)
            stJikken.Add(ixml.getFixBasicIdentStartByte)
            '１.ｺｰﾄﾞに必要なCSVNO
            ixml.getRecordDetailSetCsvNoList(recNoList, RecordNo)

            '---------------------------------------------------
            For i As Integer = 0 To recNoList.Count - 1
                ' Each csvNo of the record gives one item; its name, used flag and must flag come
                ' from its column row.
                ixml.getColumnDataRow(columnDr, CInt(recNoList.Item(i)))    'csvNo列
                itemName = ixml.getItemName(columnDr)                       '項目名
                usid = ixml.getUserUsed(columnDr)                           '使用状況(0:未使用 1:使用)
                itemMust = ixml.getItemMust(columnDr)                       '必須項目フラグ(0:省略可 1:必須)
                node = New TreeNode()

                DataNameHash.Add(itemName, recNoList.Item(i))


                ' Red when the column's own must flag is 1; otherwise red only for records 3 and
                ' up whose name is in mustArray, and blue in every other case.
                If itemMust = 1 Then
                    node.ImageIndex = IMAGE_RED
                    node.SelectedImageIndex = IMAGE_RED
                    node.Text = itemName
                Else
                    Dim isAddFlg As Boolean = False
                    If Me.RecordNo >= 3 Then
                        If Me.mustArray.Contains(itemName) = True Then
                            node.ImageIndex = IMAGE_RED
                            node.SelectedImageIndex = IMAGE_RED
                            node.Text = itemName
                            isAddFlg = True
                        End If
                    End If

                    If isAddFlg = False Then
                        node.ImageIndex = IMAGE_BLUE
                        node.SelectedImageIndex = IMAGE_BLUE
                        node.Text = itemName
                    End If

                End If

                ' A used item gets its stored length, start, attribute and decimal digits and
                ' waits in colStartHash; it joins TreeView1 only in the sorted pass below.
                If usid = 1 Then                                 '使用中の項目の場合
                    '項目のDetailDr
                    ixml.getRecordDetailDr(recDetailDr, CInt(recNoList.Item(i)))
                    '表示順にdetail情報を作成
                    setNewInDetailInfo(itemName, ixml.getRecordDetailColumnLength(recDetailDr), ixml.getRecordDetailColumnStart(recDetailDr), ixml.getRecordDetailColumnAttribute(recDetailDr), ixml.getRecordDetailFewLength(recDetailDr))
                    colStartHash.Add(ixml.getRecordDetailColumnStart(recDetailDr), node)
                    stJikken.Add(ixml.getRecordDetailColumnStart(recDetailDr))
                Else                                            '使用されていない項目の場合
                    ' Unused items go straight to TreeView2 with the default out detail (length
                    ' 20, start 9999, attribute 0, digits 0); their stored detail row is not read.
                    Me.TreeView2.Nodes.Add(node)
                    setNewOutDetailInfo(itemName, 20, 9999, 0, 0)
                End If
            Next
            '--------------------------------------------------入力項目を表示
            '開始位置を保存する変数
            Dim startLoc As Integer = 1
            ' startLoc is the first byte after the previous node, and areaHead is the start of the
            ' node being placed. Both begin at 1, so a first item starting after byte 1 also gets
            ' a leading space.
            Dim areaHead As Integer = 1

            ' Ascending start bytes give the TreeView1 order.
            stJikken.Sort()
            For i As Integer = 0 To stJikken.Count - 1
                ' Example: the identifier is at byte 1 with length 2, item A at 5 with length 4,
                ' and item B at 9. Placing the identifier moves startLoc to 3. A's start of 5
                ' differs, so a space of length 5 - 3 = 2 starting at byte 3 goes before A, and
                ' startLoc becomes 9. B starts at 9, so it gets no space, and no space is added
                ' after the last item.
                areaHead = CType(stJikken(i), Integer)
                '開始位置と項目開始byte数が違う場合、空白項目を挿入する
                If areaHead <> startLoc Then
                    '空白項目を挿入する
                    Me.SpaceNo += 1
                    Dim nodeSpace As New TreeNode()
                    nodeSpace.Text = c_SPACE_NAME + SpaceNo.ToString
                    nodeSpace.ImageIndex = IMAGE_BLACK
                    nodeSpace.SelectedImageIndex = IMAGE_BLACK
                    Me.TreeView1.Nodes.Add(nodeSpace)
                    '空白のdetil情報
                    setNewInDetailInfo(nodeSpace.Text, areaHead - startLoc, startLoc, 0, 0)
                End If
                Dim tmpInCol As Hashtable
                ' The detail is found through the node text, which matches because RecordInHash
                ' was keyed by the same item name, or by c_IDENT_NAME, above.
                tmpInCol = CType(RecordInHash.Item(CType(colStartHash.Item(stJikken(i)), TreeNode).Text), Hashtable)
                ' Late-bound addition of the stored length; the next expected start is the byte
                ' just past this node.
                startLoc = areaHead + tmpInCol.Item(c_ColLen)
                beginNode = CType(colStartHash.Item(stJikken(i)), TreeNode)
                'TreeView1に入力項目を追加する
                Me.TreeView1.Nodes.Add(beginNode)
            Next


            '================================
            'TextBoxの変更イベントを再登録
            AddHandler txtLength.TextChanged, AddressOf Me.txtLength_TextChanged
            AddHandler txtFewLen.TextChanged, AddressOf Me.txtFewLen_TextChanged
            AddHandler cboAttribute.SelectedIndexChanged, AddressOf Me.cboAttribute_SelectedIndexChanged
            makeTreeView = True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            makeTreeView = False
        End Try
    End Function

    'Tree1からTree2へ
    Private Sub btnToR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        ' Moves the selected layout item to TreeView2. The identifier is ignored without a
        ' message, red items are refused with one, and a space node leaves the layout without
        ' going to TreeView2. The item's detail moves to RecordOutHash with defaults, and the
        ' remaining starts are recomputed to close the gap.
        Try
            Dim nodeParent As TreeNode
            Dim intLength As Integer
            Dim intAttribute As Integer
            Dim intFewLength As Integer

            '選択中のノードがない場合処理を終了
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            nodeParent = Me.TreeView1.SelectedNode

            Integer.TryParse(txtLength.Text, intLength)                      '項目長の表示
            Integer.TryParse(cboAttribute.SelectedIndex.ToString(), intAttribute)       '項目属性の表示
            Integer.TryParse(txtFewLen.Text, intFewLength)                   '項目少数桁数の表示

            '識別子項目を外した場合
            If nodeParent.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If
            '必須項目は外せなくする
            If nodeParent.ImageIndex = IMAGE_RED Then
                MsgBox(nodeParent.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            'Tree1からTree2に項目を移動
            TreeView1.Nodes.Remove(nodeParent)

            ' Space nodes have no column behind them, so they are discarded instead of being
            ' listed as unused; their detail entry still goes through delDetailInfo.
            If nodeParent.Text.IndexOf(c_SPACE_NAME) < 0 Then
                TreeView2.Nodes.Add(nodeParent)
            End If
            '詳細情報を削除
            delDetailInfo(nodeParent.Text)
            'レイアウト開始位置を再計算
            SortDetailInfo()

            ChangeFlg = True    '入力フィールドの編集フラグセット
        Catch cpex As Exception
            MsgBox(cpex.Message)
        End Try
    End Sub

    'Tree2からTree1へ
    Private Sub btnToL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        ' Moves the selected unused item to the end of TreeView1 with a fresh default detail of
        ' length 20 and recomputes starts. If the layout's lengths sum to 30, for example, the
        ' item starts at 31.
        Try
            Dim nodeParent As TreeNode

            '選択中のノードがない場合処理を終了
            If IsNothing(Me.TreeView2.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            nodeParent = Me.TreeView2.SelectedNode

            'TreeView2からTreeView1へ項目を移動
            TreeView2.Nodes.Remove(nodeParent)
            TreeView1.Nodes.Add(nodeParent)

            '詳細情報を生成･格納
            makeNewDetailInfo(nodeParent.Text)
            'レイアウト開始位置を再計算
            SortDetailInfo()
            If RecordOutHash.Contains(nodeParent.Text) = True Then
                RecordOutHash.Remove(nodeParent.Text)
            End If

            ChangeFlg = True    '入力フィールドの編集フラグセット
        Catch cpex As Exception
            MsgBox(cpex.Message)
        End Try
    End Sub

    'レイアウト上へ移動
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Swaps the selected node with the one above, keeps it selected and recomputes starts.
        ' Lengths A=2 then B=3 give starts 1 and 3; moving B up gives B=1 and A=4.
        Try
            Dim nodeParent As TreeNode
            Dim intMyNo As Integer

            '選択中のノードがない場合処理を終了
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            'ノードが選択されているとき
            nodeParent = Me.TreeView1.SelectedNode
            intMyNo = Me.TreeView1.Nodes.IndexOf(nodeParent)

            '選択中のノードが一番上の場合処理を終了
            If intMyNo = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If

            '選択中の項目を一つ上へ
            TreeView1.Nodes.Remove(nodeParent)
            ' After the removal, inserting at the old index minus one places the node just above
            ' its former upper neighbour.
            TreeView1.Nodes.Insert(intMyNo - 1, nodeParent)
            ' Reselecting the moved node lets AfterSelect refresh the up/down buttons and the edit
            ' boxes for its new position.
            TreeView1.SelectedNode = nodeParent
            'レイアウト開始位置を再計算
            SortDetailInfo()

            ChangeFlg = True    '入力フィールドの編集フラグセット
        Catch cpex As Exception
        End Try
    End Sub

    'レイアウト下へ移動
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Mirror of btnUp_Click: the node moves one place down, and the last node cannot move.
        Try
            Dim nodeParent As TreeNode
            Dim intMyNo As Integer

            '選択中のノードがない場合処理を終了
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            'ノードが選択されているとき
            nodeParent = Me.TreeView1.SelectedNode
            intMyNo = Me.TreeView1.Nodes.IndexOf(nodeParent)

            '選択中のノードが一番下の場合処理を終了
            If intMyNo = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            '選択中の項目を一つ下へ
            TreeView1.Nodes.Remove(nodeParent)
            TreeView1.Nodes.Insert(intMyNo + 1, nodeParent)
            TreeView1.SelectedNode = nodeParent
            'レイアウト開始位置を再計算
            SortDetailInfo()

            ChangeFlg = True    '入力フィールドの編集フラグセット
        Catch cpex As Exception
        End Try
    End Sub

    'Tree1内でのNode移動イベント用
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.ItemDragEventArgs) _
            Handles TreeView1.ItemDrag
        ' Records that the drag began in TreeView1 and starts a move drag carrying the TreeNode
        ' itself, which the DragDrop handlers read back by the TreeNode format name.
        Try
            ' ドラッグされたノードをドラッグ･アンド･ドロップ操作で
            ' 移動できるようにする。
            NodeMoveTree = 1

            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    'Tree2内でのNode移動イベント用
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.ItemDragEventArgs) _
            Handles TreeView2.ItemDrag
        ' Same as TreeView1_ItemDrag, marking TreeView2 as the source.
        Try
            ' ドラッグされたノードをドラッグ･アンド･ドロップ操作で
            ' 移動できるようにする。
            NodeMoveTree = 2

            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' Tree1内でのNode移動
    Private Sub TreeView1_DragDrop(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TreeView1.DragDrop
        ' Drops a node into TreeView1 at the node under the cursor, or at the end if there is
        ' none. A node from TreeView2 gets a new default detail, while a node from TreeView1 is
        ' only reordered; either way the starts are recomputed. Drops without TreeNode data are
        ' ignored.
        Try
            ' データがノードに関連する書式を持っているかどうかを判断する。
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", _
                False) Then

                Dim myNode As TreeNode
                ' ドロップされる場所を取得します。 
                Dim destPoint As Point = _
                      CType(sender, TreeView). _
                      PointToClient(New Point(e.X, e.Y))

                ' ドロップされた場所にノードが存在するかどうかを確認する。 
                Dim destNode As TreeNode = CType(sender, _
                      TreeView).GetNodeAt(destPoint)

                'このForm内のTreeViewからドラッグされてきたノードを取得する
                myNode = CType(e.Data.GetData( _
                        "System.Windows.Forms.TreeNode"), TreeNode)

                Dim index As Integer = 0
                ' The target index is taken before the dragged node is removed. In A,B,C,D,
                ' dropping B onto D gives index 3, and after removal it lands as A,C,D,B; dropping
                ' D onto B gives A,D,B,C.
                index = Me.TreeView1.Nodes.IndexOf(destNode)
                '範囲外の場合最後尾にする
                If index = -1 Then
                    index = TreeView1.Nodes.Count
                End If

                If TreeView2.Nodes.Contains(myNode) = True Then
                    Me.TreeView2.Nodes.Remove(myNode)
                    Me.TreeView1.Nodes.Insert(index, myNode)
                Else
                    Me.TreeView1.Nodes.Remove(myNode)
                    Me.TreeView1.Nodes.Insert(index, myNode)
                End If

                '移動元がTree2の場合
                If NodeMoveTree = 2 Then
                    '詳細情報を生成･格納
                    makeNewDetailInfo(myNode.Text)
                End If
                'レイアウト開始位置の再計算
                SortDetailInfo()

                ChangeFlg = True    '入力フィールドの編集フラグセット
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ' Tree2内でのNode移動
    Private Sub TreeView2_DragDrop(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TreeView2.DragDrop
        ' Drops a node into TreeView2. Red nodes are refused before the source is checked, so a
        ' red item already in TreeView2 cannot be reordered either; the identifier is ignored
        ' without a message, and a space node stays where it is. A non-space node from TreeView1
        ' moves its detail to RecordOutHash, and the remaining starts are recomputed.
        Dim intLength As Integer
        Dim intAttribute As Integer
        Dim intFewLength As Integer
        Try
            ' データがノードに関連する書式を持っているかどうかを判断する。 
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", _
                False) Then

                Dim myNode As TreeNode
                ' ドロップされる場所を取得します。 
                Dim destPoint As Point = _
                      CType(sender, TreeView). _
                      PointToClient(New Point(e.X, e.Y))

                ' ドロップされた場所にノードが存在するかどうかを確認する。 
                Dim destNode As TreeNode = CType(sender, _
                      TreeView).GetNodeAt(destPoint)

                'このForm内のTreeViewからドラッグされてきたノードを取得する
                myNode = CType(e.Data.GetData( _
                        "System.Windows.Forms.TreeNode"), TreeNode)

                '必須項目は外せなくする
                If myNode.ImageIndex = 1 Then
                    MsgBox(myNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                Integer.TryParse(txtLength.Text, intLength)                      '項目長の表示
                Integer.TryParse(cboAttribute.SelectedIndex.ToString(), intAttribute)       '項目属性の表示
                Integer.TryParse(txtFewLen.Text, intFewLength)                   '項目少数桁数の表示

                Dim index As Integer = 0
                index = Me.TreeView2.Nodes.IndexOf(destNode)
                '識別子項目を外した場合
                If myNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Exit Sub
                End If
                '空白項目を外した場合
                If myNode.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                    '空白項目はCSVレイアウトから外れないので移動は無し
                Else
                    '範囲外の場合最後尾にする
                    If index = -1 Then
                        index = TreeView2.Nodes.Count
                    End If

                    If TreeView1.Nodes.Contains(myNode) = True Then
                        Me.TreeView1.Nodes.Remove(myNode)
                        Me.TreeView2.Nodes.Insert(index, myNode)
                    Else
                        Me.TreeView2.Nodes.Remove(myNode)
                        Me.TreeView2.Nodes.Insert(index, myNode)
                    End If
                End If

                '移動元がTree1の場合
                If NodeMoveTree = 1 AndAlso myNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    '詳細情報を削除
                    delDetailInfo(myNode.Text)
                    'レイアウト開始位置の再計算
                    SortDetailInfo()
                End If
                ChangeFlg = True    '入力フィールドの編集フラグセット
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    'DragEnter
    Private Sub TreeView1_DragEnter(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TreeView1.DragEnter
        ' Every drag over either tree is offered as a move; filtering by the TreeNode format
        ' happens in the DragDrop handlers.
        Try
            e.Effect = DragDropEffects.Move

        Catch ex As Exception
        End Try
    End Sub
    Private Sub TreeView2_DragEnter(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
             Handles TreeView2.DragEnter
        Try
            e.Effect = DragDropEffects.Move

        Catch ex As Exception
        End Try
    End Sub

    '開始位置チェンジイベント(Node内)
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Refreshes the up/down buttons for the selected position and shows the node's detail. A
        ' lone node counts as first, so up is off and down is on. For the identifier, the length,
        ' digits and attribute boxes are disabled while its start stays visible.
        Try
            Dim nodeParent As TreeNode
            Dim myNo As Integer

            'ノードが選択されているとき
            nodeParent = Me.TreeView1.SelectedNode
            myNo = Me.TreeView1.Nodes.IndexOf(nodeParent)
            '先頭項目の場合
            If myNo = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf myNo = Me.TreeView1.Nodes.Count - 1 Then     '最終項目の場合
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else                                                '再終・先頭項目でない場合
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If

            '選択項目が識別子の場合は編集不可にする
            If nodeParent.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                txtLength.Enabled = False      '項目長
                txtFewLen.Enabled = False      '項目少数桁数
                cboAttribute.Enabled = False   '項目属性
            Else
                txtLength.Enabled = True      '項目長
                txtFewLen.Enabled = True      '項目少数桁数
                cboAttribute.Enabled = True   '項目属性
            End If

            ' Filling the boxes fires their change handlers when the values differ, and those
            ' handlers write the shown values back into RecordInHash for this node.
            setDispDetailInfo(nodeParent.Text)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    'レイアウト詳細情報を画面に表示
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        ' Copies one node's detail into the boxes; attribute 1 makes the decimal-digit box
        ' editable, and any other attribute makes it read-only. A name missing from RecordInHash
        ' leaves hashLayoutIn as Nothing, and the catch closes the form.
        Try
            Dim hashLayoutIn As Hashtable                     'レイアウト詳細情報用ハッシュテーブル
            Dim intAttribute As Integer                       '項目属性

            'レイアウト詳細情報の取得
            hashLayoutIn = CType(RecordInHash.Item(strDataText), Hashtable)
            '項目開始位置の表示
            txtStart.Text = hashLayoutIn.Item(c_ColStart)
            '項目長の表示
            txtLength.Text = hashLayoutIn.Item(c_ColLen)
            '項目少数桁数の表示
            txtFewLen.Text = hashLayoutIn.Item(c_ColFewLen)
            'レイアウト詳細情報から項目属性を取得
            intAttribute = hashLayoutIn.Item(c_Colatrr)
            If intAttribute = 1 Then        '数値の場合.
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If
            '項目属性の表示
            cboAttribute.SelectedIndex = intAttribute
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '項目属性編集時レイアウト詳細情報セット
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        ' Writes only the attribute of one detail, creating a default detail first if the name has
        ' none. The remove-and-add at the end stores the same table object that was fetched.
        Try
            Dim hashLayoutIn As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル

            '既存の情報を取得よみとりできて入れば、読み込みを反映させる
            If RecordInHash.Contains(strDataText) Then          'レイアウト詳細情報の取得
                hashLayoutIn = CType(RecordInHash.Item(strDataText), Hashtable)
            Else                                                'なければ現状の画面上で編集した値を取得する
                makeNewDetailInfo(strDataText)
                hashLayoutIn = CType(RecordInHash.Item(strDataText), Hashtable)
            End If

            '項目属性情報の格納
            hashLayoutIn.Item(c_Colatrr) = intAtt

            'レイアウト詳細情報の更新
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hashLayoutIn)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '項目少数桁編集時レイアウト詳細情報セット
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        ' Same pattern as setEditDetailInfoAttribute, but for the decimal digits; the length is
        ' untouched, so no start bytes shift.
        Try
            Dim hashLayoutIn As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル

            '既存の情報を取得よみとりできて入れば、読み込みを反映させる
            If RecordInHash.Contains(strDataText) Then          'レイアウト詳細情報の取得
                hashLayoutIn = CType(RecordInHash.Item(strDataText), Hashtable)
            Else                                                'なければ現状の画面上で編集した値を取得する
                makeNewDetailInfo(strDataText)
                hashLayoutIn = CType(RecordInHash.Item(strDataText), Hashtable)
            End If

            '項目少数桁情報の格納
            hashLayoutIn.Item(c_ColFewLen) = intFew

            'レイアウト詳細情報の更新
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hashLayoutIn)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    'レイアウトに存在する項目詳細情報登録
    Private Sub setNewInDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        ' Stores a complete new detail for a layout item, replacing any entry with the same name.
        ' Used during the build for the identifier, the items and the spaces, and by
        ' txtLength_TextChanged.
        Try
            Dim hashLayout As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル
            '項目長情報の格納
            hashLayout.Add(c_ColLen, intLen)
            '項目開始位置情報の格納
            hashLayout.Add(c_ColStart, intStart)
            '項目属性情報の格納
            hashLayout.Add(c_Colatrr, intAtt)
            '項目少数桁編集
            hashLayout.Add(c_ColFewLen, intFew)
            'レイアウト詳細情報の格納
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hashLayout)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    'レイアウトに存在しない項目詳細情報登録
    Private Sub setNewOutDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        ' Counterpart for items outside the layout, writing to RecordOutHash; it is called only
        ' during the build.
        Try
            Dim hashLayout As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル
            '項目長情報の格納
            hashLayout.Add(c_ColLen, intLen)
            '項目開始位置情報の格納
            hashLayout.Add(c_ColStart, intStart)
            '項目属性情報の格納
            hashLayout.Add(c_Colatrr, intAtt)
            '項目少数桁編集
            hashLayout.Add(c_ColFewLen, intFew)
            'レイアウト詳細情報の格納
            If RecordOutHash.Contains(strDataText) Then
                RecordOutHash.Remove(strDataText)
            End If
            RecordOutHash.Add(strDataText, hashLayout)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '新しいレイアウト詳細情報の作成･格納
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        ' Gives a name a default detail in RecordInHash (length 20, attribute 0, digits 0) and
        ' drops any entry it had in either table. Callers that add the node to TreeView1 follow
        ' this with SortDetailInfo, which replaces the start of 9999.
        Try
            Dim hashLayout As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル

            '項目長情報の格納
            hashLayout.Add(c_ColLen, 20)
            '項目開始位置情報の格納
            hashLayout.Add(c_ColStart, 9999)
            '項目属性情報の格納
            hashLayout.Add(c_Colatrr, 0)
            '項目少数桁情報の格納
            hashLayout.Add(c_ColFewLen, 0)
            'レイアウト詳細情報の格納
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            If RecordOutHash.Contains(strDataText) Then
                RecordOutHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hashLayout)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    'レイアウト詳細情報の削除
    Private Sub delDetailInfo(ByVal strDataText As String)

        ' Moves a name from RecordInHash to RecordOutHash with the default detail, so an edited
        ' length is not kept once the item leaves the layout. Names not in RecordInHash are left
        ' alone; a name already in RecordOutHash makes Add throw, and the catch closes the form.
        Try
            If RecordInHash.Contains(strDataText) Then
                'カラムの項目情報を登録ハッシュテーブルから削除
                RecordInHash.Remove(strDataText)
                Dim hashLayoutIn As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル
                '項目長情報の格納
                hashLayoutIn.Add(c_ColLen, 20)
                '項目開始位置情報の格納
                hashLayoutIn.Add(c_ColStart, 9999)
                '項目属性情報の格納
                hashLayoutIn.Add(c_Colatrr, 0)
                '項目少数桁情報の格納
                hashLayoutIn.Add(c_ColFewLen, 0)
                'カラムの項目情報を出力ハッシュテーブルへ追加
                RecordOutHash.Add(strDataText, hashLayoutIn)
            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    'レイアウトにある項目の開始位置を再計算(TreeView1のデータ対象)
    Private Sub SortDetailInfo()
        ' Assigns start bytes in TreeView1 order, each node starting right after the previous one;
        ' lengths 2, 3 and 20 give starts 1, 3 and 6. The identifier is renumbered like any other
        ' node, and setInputXml later checks its position.
        Try
            Dim hashLayoutIn As Hashtable     'レイアウト詳細情報用ハッシュテーブル
            Dim stNewPosition As Integer = 1  '項目開始位置

            'TreeView1のデータからレイアウト情報を作成
            For Each stNode As TreeNode In TreeView1.Nodes

                'レイアウト詳細情報の取得
                hashLayoutIn = CType(RecordInHash.Item(stNode.Text), Hashtable)
                '新しい開始位置を設定
                hashLayoutIn.Item(c_ColStart) = stNewPosition
                '項目開始位置の加算
                stNewPosition = stNewPosition + hashLayoutIn.Item(c_ColLen)
            Next

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '空白追加
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Appends a space node of length 20 to the end of the layout and recomputes starts; its
        ' length can then be edited like any item's.
        Try
            Dim nodeSpace As TreeNode       '追加する空白ノード

            '空白項目を挿入する
            Me.SpaceNo += 1
            nodeSpace = New TreeNode()
            nodeSpace.Text = c_SPACE_NAME + SpaceNo.ToString
            nodeSpace.ImageIndex = IMAGE_BLACK
            nodeSpace.SelectedImageIndex = IMAGE_BLACK
            Me.TreeView1.Nodes.Add(nodeSpace)
            Call makeNewDetailInfo(nodeSpace.Text)
            SortDetailInfo()        'レイアウト開始位置を再計算
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '項目長の編集
    Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any exception from converting the box values goes to the catch, which shows the message
        ' and closes the form.
        Try
            Dim hashLayoutIn As Hashtable = New Hashtable     'レイアウト詳細情報用ハッシュテーブル

            ' The entry is rebuilt from all four boxes, and then all start bytes after it shift.
            ' With no node selected, nothing is done.
            If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
            Call setNewInDetailInfo(Me.TreeView1.SelectedNode.Text, Convert.ToInt32(Me.txtLength.ValueText), Convert.ToInt32(Me.txtStart.ValueText), Me.cboAttribute.SelectedIndex, Convert.ToInt32(Me.txtFewLen.ValueText))
            'レイアウト開始位置を再計算
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '項目少数桁編集時レイアウト詳細情報セット
    Private Sub txtFewLen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores only the decimal digits of the selected node, so the starts are not recomputed.
        Try
            'レイアウト詳細情報の格納
            Call setEditDetailInfoFewLength(Me.TreeView1.SelectedNode.Text, Convert.ToInt32(Me.txtFewLen.ValueText))

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores the combo index as the attribute; an index of 1 or higher opens the decimal-digit
        ' box, and any lower index locks it.
        Try
            '項目属性情報の格納
            Call setEditDetailInfoAttribute(Me.TreeView1.SelectedNode.Text, Me.cboAttribute.SelectedIndex)
            If Me.cboAttribute.SelectedIndex >= 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '入出力定義XMLに値設定
    Private Function setInputXml() As Boolean
        ' Validates the layout, then rewrites this record's detail rows in ixml. Both checks run
        ' before anything is cleared, so a rejected layout leaves ixml unchanged and returns
        ' False. TreeView1 items are written from RecordInHash and marked used, and TreeView2
        ' items from RecordOutHash and marked unused; the identifier and space nodes get no rows.
        ' On an exception the message is shown, the form closes and the function returns its
        ' default False.
        Try
            Dim DataHash As Hashtable                                           'データ取得用ハッシュ
            Dim NewDr As DataRow                'レコードNo　新規Dr
            Dim csvDr As DataRow
            Dim usedDr As DataRow               '使用状況更新用Dr(使用)
            Dim unusedDr As DataRow             '使用状況更新用Dr(未使用)

            '広がりチェック
            Dim curPos As Integer = 1                           '現在のダンプ上のByte位置
            ' mapEndPos ends as the largest start + length over TreeView1, which is one past the
            ' last used byte.
            Dim mapEndPos As Integer = 0                        '現在までのマップの終了位置
            For Each aNode As TreeNode In Me.TreeView1.Nodes
                DataHash = CType(RecordInHash(aNode.Text), Hashtable)
                '固定長識別子のチェック
                If aNode.Text.IndexOf(Me.c_IDENT_NAME) >= 0 Then
                    '既定の開始位置と異なる場合エラーメッセージを出し、登録処理を終了
                    If DataHash.Item(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
                        ' The identifier must sit at ixml's fixed start byte. Since SortDetailInfo
                        ' numbers by order, placing a 4-byte item above an identifier whose fixed
                        ' start is 1 moves it to 5 and fails here.
                        MsgBox("識別子が指定された開始位置にありません" & vbCrLf & _
                            "設定を見直してください", _
                               MsgBoxStyle.Exclamation, Me.Text)
                        setInputXml = False
                        Exit Function
                    End If
                End If
                '使用している範囲の終了位置を取得
                If mapEndPos < DataHash.Item(c_ColStart) + DataHash.Item(c_ColLen) Then
                    mapEndPos = DataHash.Item(c_ColStart) + DataHash.Item(c_ColLen)
                End If
            Next
            '使用している範囲がレコード長を超えていないかチェック
            If mapEndPos - 1 > Me.txtRecLen.ValueText Then
                ' Example: a last item at start 21 with length 10 gives mapEndPos 31 and last byte
                ' 30, which is accepted for record length 30 and rejected for 29.
                MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & _
                        "設定を見直してください", _
                           MsgBoxStyle.Exclamation, Me.Text)
                setInputXml = False
                Exit Function
            End If

            ' ----- レイアウト詳細情報を全てクリア ----- '
            ixml.setRecordDetailClear(Me.RecordNo)

            ' ----- TreeViewを使用状況フラグを更新してコピー ----- '
            For Each aNode As TreeNode In Me.TreeView1.Nodes
                '識別子項目の場合以外
                If aNode.Text.IndexOf(Me.c_IDENT_NAME) >= 0 Then
                Else
                    '空白項目の場合以外
                    If aNode.Text.IndexOf(Me.c_SPACE_NAME) >= 0 Then
                    Else                       '空白項目は書き込まない;
                        ' Each written row gets the record number, the item's csvNo looked up by
                        ' its name, and the four detail values; the item's column row is then
                        ' marked used.
                        DataHash = CType(RecordInHash(aNode.Text), Hashtable)
                        '新規レコードDR作成
                        NewDr = ixml.getRecordDetailNewDr()
                        ' ----- 登録予定のデータをXMLに設定 ----- '
                        ' ----- レコードNo設定 ----- '
                        ixml.setRecordDetailRecordNo(NewDr, Me.RecordNo)
                        ' ----- CSVNo設定 ----- '
                        ixml.getColumnDataRow(csvDr, aNode.Text)
                        ixml.setRecordDetailCsvNo(NewDr, ixml.getCSVno(csvDr))
                        ' ----- 項目長設定 ----- '
                        ixml.setRecordDetailColumnLength(NewDr, DataHash.Item(c_ColLen))
                        ' ----- 属性設定 ----- '
                        ixml.setRecordDetailColumnAttribute(NewDr, DataHash.Item(c_Colatrr))
                        ' ----- 項目開始位置設定----- '
                        ixml.setRecordDetailColumnStart(NewDr, DataHash.Item(c_ColStart))
                        ' ----- 少数項目設定 ----- '
                        ixml.setRecordDetailFewLength(NewDr, DataHash.Item(c_ColFewLen))
                        ixml.SetRecordDetailNewDr(NewDr)
                        ixml.setAcceptChanges()
                        '使用状況更新
                        ixml.getColumnDataRow(usedDr, aNode.Text)
                        ixml.setUserUsed(usedDr, 1)
                    End If
                End If

            Next
            '使用していないフラグをおとして退避

            For Each aNode As TreeNode In TreeView2.Nodes
                If aNode.Text.IndexOf(Me.c_IDENT_NAME) >= 0 Then
                Else
                    If aNode.Text.IndexOf(Me.c_SPACE_NAME) >= 0 Then
                    Else
                        ' Every path that fills RecordOutHash stores the defaults, so unused rows
                        ' are written with length 20, start 9999, attribute 0 and digits 0.
                        DataHash = CType(RecordOutHash(aNode.Text), Hashtable)
                        '新規レコードDR作成
                        NewDr = ixml.getRecordDetailNewDr()
                        ' ----- 登録予定のデータをXMLに設定 ----- '
                        ' ----- レコードNo設定 ----- '
                        ixml.setRecordDetailRecordNo(NewDr, Me.RecordNo)
                        ' ----- CSVNo設定 ----- '
                        ixml.getColumnDataRow(csvDr, aNode.Text)
                        ixml.setRecordDetailCsvNo(NewDr, ixml.getCSVno(csvDr))
                        ' ----- 項目長設定 ----- '
                        ixml.setRecordDetailColumnLength(NewDr, DataHash.Item(c_ColLen))
                        ' ----- 属性設定 ----- '
                        ixml.setRecordDetailColumnAttribute(NewDr, DataHash.Item(c_Colatrr))
                        ' ----- 項目開始位置設定----- '
                        ixml.setRecordDetailColumnStart(NewDr, DataHash.Item(c_ColStart))
                        ' ----- 少数項目設定 ----- '
                        ixml.setRecordDetailFewLength(NewDr, DataHash.Item(c_ColFewLen))
                        ixml.SetRecordDetailNewDr(NewDr)
                        ixml.setAcceptChanges()
                        '使用状況更新
                        ixml.getColumnDataRow(unusedDr, aNode.Text)
                        ixml.setUserUsed(unusedDr, 0)
                    End If
                End If
            Next

            '登録処理成功終了 
            Return True

        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, _
                   MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()

        End Try
    End Function

    '戻る
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' A False from setInputXml exits here; after a validation message the form stays open so
        ' the layout can be corrected.
        If setInputXml() = False Then
            Exit Sub
        End If
        Me.ixml.setAcceptChanges()
        Me.Close()
    End Sub

    '元に戻す
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Asks before undoing; on Yes, ixml's dataset is restored from the constructor
            ' snapshot, returning to the state when the form opened, and both trees are rebuilt.
            If MsgBox("設定を元に戻しますが、よろしいですか？", vbQuestion + vbYesNo, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            Me.ixml.MyDs = Me.ixmlCopyDs.Copy()
            '画面クリア
            makeTreeView()
            Me.Refresh()
        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & vbCrLf & _
                   ex.Message & vbCrLf & _
                   ex.StackTrace, _
                   MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '-- その他レコード選択時の必須項目格納用配列作成 -- '
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
        ' Collects the must-item names for this record from rows whose RECORD_NO equals RecordNo -
        ' 2 as text, so RecordNo 3 looks up '1'. DataTable.Select returns an empty array when
        ' nothing matches, giving an empty list. Any exception returns Nothing, which makes
        ' mustArray.Contains in makeTreeView throw when it is reached.
        Try
            Dim mustInfoArr As ArrayList = New ArrayList()

            ' ----- 必須項目データの取得 ----- '
            Dim findRows() As DataRow = ixmlInfoDs.Tables(Me.c_INPUT_DATA_MUST).Select(Me.c_RECORD_NO & "='" & CStr(Me.RecordNo - 2) & "'")
            'データ未取得時はNothingを返す
            If IsNothing(findRows) = True Then
                Return Nothing
            Else
                For i As Integer = 0 To findRows.Length - 1
                    Call mustInfoArr.Add(CStr(findRows(i).Item(Me.c_MUST_COL_NAME)))
                Next
            End If

            Return mustInfoArr
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class

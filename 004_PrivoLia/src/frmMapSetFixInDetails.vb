' Lets the user lay out the fields of one fixed-length record using two tree views. The top tree
' (TreeView1) holds the record's layout in byte order: the identifier, placed items and filler
' spaces. The bottom tree (TreeView2) holds items that no record uses yet. Each layout node's
' length, start, attribute and decimal digits sit in RecordInHash, keyed by the node's text, and
' SortDetailInfo recomputes every start after each move or edit. Confirming validates the layout
' and rewrites the record's detail rows in ixml. Reverting restores ixml from a snapshot taken in
' the constructor and rebuilds both trees.
Imports WeldeVio
Imports System.IO
Public Class frmMapSetFixInDetails

#Region " コンストラクタ "
    ''' <summary>
    ''' Image list indices used for node icons: red marks mandatory items, blue other items, black
    ''' filler spaces, and the value 5 the identifier node.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5
    ''' <summary>
    ''' ixml and IOxml are shared with the caller, so confirmed changes are made directly in the
    ''' caller's data set; RecordNo selects which record's layout is edited.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, ByRef paraIOxml As clsInOutXml, ByRef paraIxml As clsInputXml, ByVal paraRecordNo As Integer)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        DataKey = paraDataKey
        ixml = paraIxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        ' The copy is taken before the user can change anything, so the revert button can always
        ' return to the state the form opened with.
        ixmlCopyDs = ixml.MyDs.Copy
        'InitializeComponent() 呼び出しの後で初期化処理を追加してください

    End Sub

#End Region
#Region " 宣言部 "
    ' 共通情報クラス
    Private info As IT2ShareInfo.clsShareInfo

    ' 処理キー
    Private DataKey As String

    ' 処理区分
    Private ProcType As Integer = 1 '画面区分（1:ｲﾝﾌﾟｯﾄ,3:ｱｳﾄﾌﾟｯﾄ）

    ' 作業区分
    Private DataType As Integer = 1
    ' 入出力区分
    Private InOutType As Integer = 1

    ' レコード番号
    Private RecordNo As Integer

    ' データ種名
    Private DataTypeName As String

    ' スクリーン制御クラス
    Private scr As GarleDex.clsScreenCtl

    '2003/7/18 追加 ok
    '' *********************************************************
    ''     入力情報XMLクラス変数定義
    '' *********************************************************

    ' 画面名
    Private Const DISPLAY_ID As String = "DISP_mapSetFixDetails"
    ''' <summary>
    ''' Overwritten in OnLoad with the full window title, which later serves as the caption of error
    ''' message boxes.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetFixDetails"


    'データキーアレイ
    Private DataKeyAryLst As ArrayList
    '入出力情報XMLオブジェクト
    Private IOxml As clsInOutXml
    '処理キーのデータ行
    Private IoDr As DataRow
    '入力情報XMLオブジェクト
    Private ixml As clsInputXml
    ''' <summary>
    ''' Kept apart from ixml.MyDs and copied again on each revert, so repeated reverts all start
    ''' from the same original rows.
    ''' </summary>
    Private ixmlCopyDs As DataSet
    'データ名称(出力する項目の呼び名)
    Private dataName As String
    'J1出力項目テーブル名
    Private InputUserFile As String
    'J2出力項目テーブル名
    Private InputDefaultFile As String

    Private tmpDr As DataRow()

    ''' <summary>
    ''' Maps each item name to its CSV number; it is filled in makeTreeView, and Hashtable.Add
    ''' throws on a repeated name, which makes the tree build fail.
    ''' </summary>
    Private DataNameHash As Hashtable
    ''' <summary>
    ''' Set to True by every move in the trees; the shown code never reads it.
    ''' </summary>
    Private ChangeFlg As Boolean = False
    ''
    ''2004/04/26
    Private Const c_ColLen As String = "ColLen"
    ''' <summary>
    ''' Key names for the per-field Hashtable stored in RecordInHash.
    ''' </summary>
    Private Const c_ColStart As String = "ColStart"
    Private Const c_Colatrr As String = "ColAttr"
    Private Const c_ColFewLen As String = "ColFewLen"
    ''' <summary>
    ''' Text of the identifier node; every check uses IndexOf, so any node whose text contains this
    ''' string is treated as the identifier.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Node text → Hashtable of ColLen, ColStart, ColAttr and ColFewLen. Node text is the key, so
    ''' every node in TreeView1 needs a unique text and a matching entry, or SortDetailInfo and
    ''' setInputXml fail.
    ''' </summary>
    Private RecordInHash As Hashtable

    ''' <summary>
    ''' Tree a drag started from, 1 for TreeView1 and 2 for TreeView2; the DragDrop handlers use it
    ''' to decide whether settings must be created or dropped.
    ''' </summary>
    Private NodeMoveTree As Integer ''ノード移動カウント

    ''' <summary>
    ''' Suffix counter that keeps filler names unique; it is only ever incremented, so numbers keep
    ''' rising across reverts as well.
    ''' </summary>
    Private SpaceNo As Integer

    ''' <summary>
    ''' Text prefix of filler nodes; nodes containing it have settings but are never written back to
    ''' ixml.
    ''' </summary>
    Private Const c_SPACE_NAME As String = "+空白"

#End Region

#Region "フォームロード処理"
    ''' <summary>
    ''' The screen-control object must exist before the title and control properties are read. If
    ''' makeTreeView reports failure, the form is disposed without being shown.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try
            ' スクリーン制御クラスのインスタンス
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            ' SCREEN.xmlの読込み
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))


            ''2004/04/20 OEM対応
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            '2003/7/18 追加 ok
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)

            ' IoDr is passed to getInOutDefineDr on the line above and then read here, so that
            ' call must run first.
            dataName = IOxml.getDataName(IoDr)
            '画面上部のデータ作業名（ラベル）
            DataTypeName = "入力"

            ' フォームテキスト
            Me.Text = scr.getMyTitle()
            Me.Text = Me.Text & "【" & dataName & "】【" & DataTypeName & "】"

            ' The message-box caption now carries the item name and the work type, e.g.
            ' "Title【name】【入力】".
            DISPLAY_NAME = Me.Text

            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)
            If Not makeTreeView() Then
                Me.Dispose()
                Exit Sub

            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub
#End Region
#Region "ツリーの生成"
    ''' <summary>
    ''' Rebuilds both trees and RecordInHash from ixml for RecordNo. It returns False after showing
    ''' a message if any step throws, for example on a repeated item name or two items with the same
    ''' start byte.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Try
            ''ユーザー設定
            Dim ukey As ArrayList
            'レコード内容
            Dim recordAry As ArrayList
            'その項目の項目情報列
            Dim itemName As String
            Dim keyItem As Integer
            Dim hissu As Integer
            Dim objNode As TreeNode

            Dim foundDr As DataRow

            Dim addNode As TreeNode
            ' 追加された項目マスタをためるためのあれ
            Dim recordAddDr As DataRow

            ' 新範囲設定されていない項目
            Dim noneItemAry As ArrayList

            ' 新範囲設定されている項目
            Dim layoutsetupAry As ArrayList
            ' LayoutsetupのSaveKeyのハッシュから参照したDR
            Dim lsuFoundDr As DataRow
            Dim resetLsuDr As DataRow
            ' スタート
            Dim startNo As Integer
            Dim startNoOld As Integer

            Dim objNode2 As TreeNode

            Dim columnnoHash As Hashtable

            Dim sp As TreeNode



            ' Both trees and all working hashtables are recreated, so a revert that calls this
            ' again leaves nothing behind from the earlier edit session.
            ukey = New ArrayList
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()
            objNode = New TreeNode

            ''ツリー下部項目などの作成
            recordAry = New ArrayList
            columnnoHash = New Hashtable

            addNode = New TreeNode

            DataNameHash = New Hashtable

            noneItemAry = New ArrayList

            layoutsetupAry = New ArrayList
            ' resetLsuDr is passed in and then read, giving the identifier, record length and
            ' record name shown in the header boxes.
            ixml.getRecordInfoDr(resetLsuDr, RecordNo)
            txtIdent.Text = ixml.getRecordInfoIdent(resetLsuDr)
            txtRecLen.Text = ixml.getRecordInfoLength(resetLsuDr)
            txtDataName.Text = dataName

            txtRecordName.Text = ixml.getRecordInfoName(resetLsuDr)

            ' A fresh RecordInHash discards any settings the user edited before a revert.
            RecordInHash = New Hashtable

            tmpDr = Nothing

            ' 変更フラグ
            ChangeFlg = False

            ' テキストボックスの変更イベント
            RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            ' The editor handlers are detached while the trees are rebuilt and reattached at the
            ' end. Because they are removed first, calling this again on revert still leaves one
            ' subscription per event.
            RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged

            ' コンボボックスの変更イベント
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            ' The identifier node is always part of the layout and is keyed by its fixed start
            ' byte, just like the items.
            sp = New TreeNode

            sp.Text = c_IDENT_NAME

            sp.ImageIndex = IMAGE_YELLO
            sp.SelectedImageIndex = IMAGE_YELLO

            ' The identifier gets attribute 0 and no decimal digits; its length and start come
            ' from the basic fixed-format settings.
            setNewDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte, ixml.getFixBasicIdentStartByte, 0, 0)
            ' columnnoHash maps each start byte to its node, and recordAry collects the start
            ' bytes so the nodes can be added in byte order.
            columnnoHash.Add(ixml.getFixBasicIdentStartByte, sp)
            recordAry.Add(ixml.getFixBasicIdentStartByte)

            ' レコード定義中にある項目の単純リスト生成
            ' メモリ作業域項目マスターの項目番号を格納
            ixml.getRecordDetailSetCsvNoList(layoutsetupAry, RecordNo)

            ' すべての作成定義にある項目の単純リスト生成
            ' メモリ作業域項目マスターの項目番号を格納
            ixml.getRecordDetailSetCsvNoList(noneItemAry)


            ''項目の設定がなされていないツリー（左下）用コレクション作成
            ukey = ixml.getUserSetCsvNo()

            ''ukey:J2項目番号
            For i As Integer = 0 To ukey.Count - 1

                ''項目用DRを取得
                ixml.getColumnDataRow(foundDr, CInt(ukey(i)))

                '項目名称等の取得
                '項目名称
                itemName = ixml.getItemName(foundDr)
                'ユーザー設定範囲
                keyItem = ixml.getUserUsed(foundDr)
                '必須否
                hissu = ixml.getItemMust(foundDr)


                '各項目のツリー格納用
                objNode = New TreeNode

                ' 項目の設定がないツリー（左下）にのみ使用
                ' "項目名とCSVnoのハッシュ化"
                DataNameHash.Add(itemName, ukey(i))


                ' Mandatory items (getItemMust = 1) are shown red and all others blue, whichever
                ' tree they end up in.
                If hissu = 1 Then
                    ''必須項目
                    objNode.ImageIndex = IMAGE_RED
                    objNode.SelectedImageIndex = IMAGE_RED

                    objNode.Text = itemName

                Else
                    '未設定の項目
                    objNode.ImageIndex = IMAGE_BLUE
                    objNode.SelectedImageIndex = IMAGE_BLUE

                    objNode.Text = itemName

                End If

                ' Items already in this record go into the layout with their stored settings.
                ' Items in no record go to TreeView2. Items used only by another record appear in
                ' neither tree.
                If layoutsetupAry.Contains(ukey(i)) Then
                    ' ユーザー設定範囲で使われている範囲

                    ' 追加された項目を検索し、そのフィールドテーブルを取得する
                    If Not ixml.getRecordDetailDr(recordAddDr, CInt(ukey(i))) Then
                    End If


                    ' The node text is the item name, so RecordInHash and the later lookup in
                    ' setInputXml both depend on item names being unique.
                    setNewDetailInfo(itemName, ixml.getRecordDetailColumnLength(recordAddDr), _
                    ixml.getRecordDetailColumnStart(recordAddDr), _
                    ixml.getRecordDetailColumnAttribute(recordAddDr), _
                    ixml.getRecordDetailFewLength(recordAddDr))

                    ' Keyed by start byte: two items with the same start make Hashtable.Add throw,
                    ' and the build fails.
                    columnnoHash.Add(ixml.getRecordDetailColumnStart(recordAddDr), objNode)
                    recordAry.Add(ixml.getRecordDetailColumnStart(recordAddDr))

                Else
                    ' 選択されていない範囲データの作成
                    If noneItemAry.Contains(ukey(i)) Then
                    Else

                        ' Only items that no record uses land in the bottom tree, with no
                        ' RecordInHash entry until they are moved up.
                        TreeView2.Nodes.Add(objNode)

                    End If

                End If
            Next

            'レコードレイアウト用
            Dim endNo As Integer

            ' endNo holds the byte where the next field is expected to begin, starting at byte 1.
            endNo = 1
            startNo = 1

            ' Sorting the start bytes puts the identifier and the items in byte order before they
            ' are added to TreeView1.
            recordAry.Sort()

            For i As Integer = 0 To recordAry.Count - 1
                startNo = CInt(recordAry(i))

                ' Whenever a field does not start where the previous one ended, a filler node
                ' covers the difference. For example, if the identifier is at 1 with length 2,
                ' endNo becomes 3; an item at 5 then gets filler "+空白1" with start 3 and length 5
                ' - 3 = 2.
                If Not startNo = endNo Then
                    SpaceNo += 1

                    sp = New TreeNode
                    sp.Text = c_SPACE_NAME & SpaceNo.ToString

                    sp.ImageIndex = IMAGE_BLACK
                    sp.SelectedImageIndex = IMAGE_BLACK

                    TreeView1.Nodes.Add(sp)
                    setNewDetailInfo(sp.Text, startNo - endNo, endNo, 0, 0)
                End If

                Dim hs As Hashtable

                Dim item As String

                hs = CType(RecordInHash.Item(CType(columnnoHash.Item(recordAry.Item(i)), TreeNode).Text), Hashtable)
                ' The next expected start is this field's start plus its length, read from the
                ' settings stored for its node.
                endNo = startNo + hs.Item(c_ColLen)

                objNode2 = CType(columnnoHash.Item(recordAry.Item(i)), TreeNode)
                TreeView1.Nodes.Add(objNode2)
            Next

            ' テキストボックスの変更イベント
            AddHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            ' Reattached only after the trees are complete, so edits made from now on update
            ' RecordInHash.
            AddHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged

            ' コンボボックスの変更イベント
            AddHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Return True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
#End Region

#Region "右に移動"
    ''' <summary>
    ''' Moves the selected layout node to the unplaced tree. The identifier cannot leave the layout.
    ''' A filler node is simply discarded. Either way its settings are removed and the remaining
    ''' starts are recomputed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim tnode As TreeNode

            tnode = TreeView1.SelectedNode

            ' IndexOf on the text, so any node whose text contains the identifier name stays put.
            If tnode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If

            TreeView1.Nodes.Remove(tnode)

            ' Filler nodes are removed from the layout but added nowhere, so they disappear.
            If tnode.Text.IndexOf(c_SPACE_NAME) >= 0 Then
            Else
                TreeView2.Nodes.Add(tnode)
            End If

            ' Settings go with the node; if the item is moved back it starts over from
            ' makeNewDetailInfo's defaults.
            delDetailInfo(tnode.Text)
            SortDetailInfo()

            ''変更されたフラグをたてる
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#Region "左に移動"
    ''' <summary>
    ''' Appends the selected unplaced item at the end of the layout with default settings (length
    ''' 20), then recomputes the starts so it follows the last field.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click

        Try
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim tnode As TreeNode

            tnode = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(tnode)
            TreeView1.Nodes.Add(tnode)

            makeNewDetailInfo(tnode.Text)
            SortDetailInfo()

            ''変更されたフラグをたてる
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "上に移動"
    ''' <summary>
    ''' Swaps the selected node one place up and recomputes the starts; the first node cannot move.
    ''' Any exception here is ignored without a message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim tnode As TreeNode

            Dim ido As Integer

            tnode = TreeView1.SelectedNode
            ido = TreeView1.Nodes.IndexOf(tnode)
            If ido = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If
            TreeView1.Nodes.Remove(tnode)
            ' ido is the old index, so inserting at ido - 1 after the removal puts it just above
            ' its former upper neighbour.
            TreeView1.Nodes.Insert(ido - 1, tnode)
            TreeView1.SelectedNode = tnode
            SortDetailInfo()

            ''変更されたフラグをたてる
            'confirm作成にて変更データあり
            ChangeFlg = True

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "下に移動"
    ''' <summary>
    ''' Mirror of the up button: moves the node one place down, refuses at the last position, and
    ''' recomputes the starts.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim tnode As TreeNode
            Dim ido As Integer

            tnode = TreeView1.SelectedNode
            ido = TreeView1.Nodes.IndexOf(tnode)

            If ido = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If
            TreeView1.Nodes.Remove(tnode)
            TreeView1.Nodes.Insert(ido + 1, tnode)
            TreeView1.SelectedNode = tnode
            SortDetailInfo()

            ''変更されたフラグをたてる
            'confirm作成にて変更データあり
            ChangeFlg = True

        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Records the source tree before DoDragDrop, because the drop handlers cannot tell from the
    ''' dragged node alone whether it came from the layout.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        'ドラッグを開始する
        '選択されているノードを取得
        Try
            NodeMoveTree = 1

            Me.DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Same as TreeView1_ItemDrag, but marks the bottom tree as the source.
    ''' </summary>
    Private Sub TreeView2_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        'ドラッグを開始する
        '選択されているノードを取得
        Try
            NodeMoveTree = 2

            Me.DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Drop into the layout: inserts the node before the node under the cursor. Only a node coming
    ''' from TreeView2 gets fresh default settings; a node reordered within TreeView1 keeps its own.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop

        'ノードがドロップされたときに発生するイベント
        Try

            'ドラッグされているデータが TreeNode か調べる
            'ここではTreeNodeでない時は、何もしない。
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) = False Then
                Exit Sub

            End If

            'ドロップされた場所にあるノードを取得する
            Dim tv As TreeView = CType(sender, TreeView)
            Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
            Dim targetNode As TreeNode = tv.GetNodeAt(p)

            'ドラッグされたデータを取得
            Dim moveNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            '挿入する位置を決定
            Dim targetIndex As Integer

            targetIndex = 0

            ' The target index is taken before the dragged node is removed, so moving a node down
            ' within TreeView1 lands it one place lower than it would be before the removal.
            targetIndex = TreeView1.Nodes.IndexOf(targetNode)
            'もとのツリー（左上）から追加されたツリーの項目を削除する
            TreeView2.Nodes.Remove(moveNode)

            ' IndexOf gives -1 for a drop on empty space, and that appends at the end. An index of
            ' 0 inserts at the top.
            If targetIndex >= 0 Then
                TreeView1.Nodes.Insert(targetIndex, moveNode)
            Else
                TreeView1.Nodes.Add(moveNode)
            End If

            ' Nodes dragged within TreeView1 already have settings, and creating defaults here
            ' would wipe their length.
            If NodeMoveTree = 2 Then
                '左下のノードを移動した場合
                makeNewDetailInfo(moveNode.Text)
            End If

            SortDetailInfo()
            ''変更されたフラグをたてる
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Drop into the unplaced tree. The identifier is refused, filler nodes vanish, and a node
    ''' coming from TreeView1 loses its settings before the layout is resequenced.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        'ノードがドロップされたときに発生するイベント
        Try

            'ドラッグされているデータが TreeNode か調べる
            'ここではTreeNodeでない時は、何もしない。
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) = False Then
                Exit Sub

            End If

            'ドロップされた場所にあるノードを取得する
            Dim tv As TreeView = CType(sender, TreeView)
            Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
            Dim targetNode As TreeNode = tv.GetNodeAt(p)

            'ドラッグされたデータを取得
            Dim moveNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            '挿入する位置を決定
            Dim targetIndex As Integer

            targetIndex = 0

            targetIndex = TreeView2.Nodes.IndexOf(targetNode)

            ' 識別子を右に下げない
            If moveNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If

            'もとのツリー（左上）から追加されたツリーの項目を削除する
            TreeView1.Nodes.Remove(moveNode)

            ' Filler nodes have no item behind them, so they are not added to the bottom tree.
            If moveNode.Text.IndexOf(c_SPACE_NAME) >= 0 Then
            Else
                If targetIndex >= 0 Then
                    TreeView2.Nodes.Insert(targetIndex, moveNode)
                Else
                    TreeView2.Nodes.Add(moveNode)
                End If
            End If

            ' Only nodes leaving the layout have settings to drop; reordering inside TreeView2
            ' changes nothing in RecordInHash.
            If NodeMoveTree = 1 Then
                delDetailInfo(moveNode.Text)
                SortDetailInfo()
            End If

            ''変更されたフラグをたてる
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Move is allowed for anything dragged over the tree; the DragDrop handlers check whether the
    ''' data is a TreeNode.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        'ドラッグカーソルが移ってきたときに発生するイベント
        'ドラッグするデータのTreeViewのノードによっては、
        '違う効果（Effect)を設定すれば良い
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TreeView2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        'ドラッグカーソルが移ってきたときに発生するイベント
        'ドラッグするデータのTreeViewのノードによっては、
        '違う効果（Effect)を設定すれば良い
        Try
            e.Effect = DragDropEffects.Move

        Catch ex As Exception

        End Try
    End Sub
#Region "ツリーの選択行"
    ''' <summary>
    ''' Enables the up/down buttons for the new position, locks the editors for the identifier, and
    ''' loads the node's settings into the editors.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' 項目の操作ボタンの活性、非活性
        Try
            Dim tn As TreeNode
            Dim ido As Integer

            tn = TreeView1.SelectedNode
            ido = TreeView1.Nodes.IndexOf(tn)
            ' With a single node, index 0 also equals Count - 1, and this branch wins: up is off
            ' and down stays on.
            If ido = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf ido = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If

            ' The identifier's length, decimal digits and attribute come from the basic settings,
            ' so they cannot be edited here.
            If Not tn.Text.IndexOf(c_IDENT_NAME) < 0 Then
                txtLength.Enabled = False
                txtFewLen.Enabled = False
                cboAttribute.Enabled = False
            Else
                txtLength.Enabled = True
                txtFewLen.Enabled = True
                cboAttribute.Enabled = True
            End If

            ' The selected node must have a RecordInHash entry; if not, the exception in
            ' setDispDetailInfo closes the form.
            setDispDetailInfo(tn.Text)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します" & ControlChars.CrLf & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "確定ボタン"
    ''' <summary>
    ''' Confirm: if validation in setInputXml fails, the form stays open with the user's layout
    ''' intact; otherwise the changes are accepted and the form closes.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        If Not setInputXml() Then
            Exit Sub
        End If

        ''2004/04/26
        ixml.setAcceptChanges()

        Me.Close()
    End Sub
#End Region

#Region "ハッシュテーブル処理"
    ' 項目の設定を入れるハッシュテーブル

#Region "ハッシュを返す"
    ''' <summary>
    ''' Copies one node's stored settings into the editors. Attribute 1 unlocks the decimal-digits
    ''' box, and any other value locks it.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Try
            Dim hs As Hashtable
            Dim i As Integer

            hs = CType(RecordInHash.Item(strDataText), Hashtable)

            txtStart.Text = hs.Item(c_ColStart)
            ' This assignment fires txtLength_TextChanged, which rewrites the node's entry from
            ' whatever the editors show at that moment. The attribute and decimal digits may still
            ' be the previous node's; the two assignments below put them back.
            txtLength.Text = hs.Item(c_ColLen)
            txtFewLen.Text = hs.Item(c_ColFewLen)

            i = CType(hs.Item(c_Colatrr), Integer)

            ' The attribute value doubles as the combo box index, so values stored in ixml must
            ' match the combo's item order.
            If i = 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If
            cboAttribute.SelectedIndex = i

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します" & ControlChars.CrLf & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "編集中の項目の情報をハッシュに保持（項目属性）"
    ''' <summary>
    ''' Stores a new attribute for a node and creates default settings first if the node has none.
    ''' Other keys are left unchanged.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Try

            Dim hs As New Hashtable

            If RecordInHash.Contains(strDataText) Then
                hs = CType(RecordInHash.Item(strDataText), Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                hs = CType(RecordInHash.Item(strDataText), Hashtable)
            End If
            hs.Item(c_Colatrr) = intAtt
            ' The Hashtable is the same object already stored, so removing and re-adding it keeps
            ' the node's entry but changes nothing else.
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hs)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "編集中の項目の情報をハッシュに保持（少数桁数）"
    ''' <summary>
    ''' Same pattern as setEditDetailInfoAttribute, but for the decimal digits only.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Try
            Dim hs As New Hashtable

            If RecordInHash.Contains(strDataText) Then
                hs = CType(RecordInHash.Item(strDataText), Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                hs = CType(RecordInHash.Item(strDataText), Hashtable)
            End If
            hs.Item(c_ColFewLen) = intFew

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hs)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "新しい項目をハッシュに保持"
    ''' <summary>
    ''' Replaces a node's settings completely with the four given values; an existing entry under
    ''' the same text is dropped first.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        Try
            Dim hs As New Hashtable
            hs.Add(c_ColLen, intLen)
            hs.Add(c_ColStart, intStart)
            hs.Add(c_Colatrr, intAtt)
            hs.Add(c_ColFewLen, intFew)
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hs)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub
#End Region

#Region "追加された項目を保持（デフォルト処理)"
    ''' <summary>
    ''' Default settings for a newly placed item or filler: length 20 and attribute 0 with no
    ''' decimals.
    ''' </summary>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Try
            Dim hs As New Hashtable

            hs.Add(c_ColLen, 20)
            ' Placeholder start; every caller runs SortDetailInfo next, which replaces it with the
            ' real position.
            hs.Add(c_ColStart, 9999)
            hs.Add(c_Colatrr, 0)
            hs.Add(c_ColFewLen, 0)

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, hs)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "左下に移動している項目（削除されたもの）データを削除"
    ''' <summary>
    ''' Forgets a node's settings when it leaves the layout; a missing key is ignored.
    ''' </summary>
    Private Sub delDetailInfo(ByVal strDataText As String)
        Try
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Lays the fields end to end from byte 1 in tree order. For example, identifier length 2, item
    ''' length 10, filler length 3 get starts 1, 3 and 13. A node without settings throws, and the
    ''' form closes.
    ''' </summary>
    Private Sub SortDetailInfo()
        Dim hs As Hashtable
        Dim nextNo As Integer
        Try
            nextNo = 1

            ' Length is kept as stored and only the start changes, so any gap in the layout must
            ' exist as a filler node.
            For Each tn As TreeNode In TreeView1.Nodes
                hs = CType(RecordInHash.Item(tn.Text), Hashtable)
                hs.Item(c_ColStart) = nextNo
                nextNo = nextNo + hs.Item(c_ColLen)
            Next
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "スペースの追加"
    ''' <summary>
    ''' Appends a new filler node of the default length 20 at the end of the layout and recomputes
    ''' the starts.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            SpaceNo += 1
            Dim sp As TreeNode
            sp = New TreeNode
            sp.Text = c_SPACE_NAME & SpaceNo.ToString

            sp.ImageIndex = IMAGE_BLACK
            sp.SelectedImageIndex = IMAGE_BLACK
            TreeView1.Nodes.Add(sp)
            makeNewDetailInfo(sp.Text)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the selected node's settings from all editors whenever the length text changes,
    ''' then recomputes every start. Text that Convert.ToInt32 rejects lands in the catch block,
    ''' which closes the form.
    ''' </summary>
    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim hs As New Hashtable
            If TreeView1.SelectedNode Is Nothing Then Exit Sub
            setNewDetailInfo(TreeView1.SelectedNode.Text, _
            Convert.ToInt32(txtLength.ValueText), _
            Convert.ToInt32(txtStart.ValueText), _
            cboAttribute.SelectedIndex, _
            Convert.ToInt32(txtFewLen.ValueText))

            ' The start just read from txtStart is overwritten here, since the starts follow from
            ' the lengths in tree order.
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Stores only the decimal digits for the selected node; the lengths and starts are untouched,
    ''' so no resequencing is needed.
    ''' </summary>
    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, _
            Convert.ToInt32(txtFewLen.ValueText))

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the attribute for the selected node, then locks or unlocks the decimal-digits box to
    ''' match.
    ''' </summary>
    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            setEditDetailInfoAttribute(TreeView1.SelectedNode.Text, cboAttribute.SelectedIndex)

            ' Any index of 1 or more unlocks the decimal digits here, while setDispDetailInfo
            ' unlocks them only for index 1.
            If cboAttribute.SelectedIndex >= 1 Then
                txtFewLen.ReadOnly = False

            Else
                txtFewLen.ReadOnly = True
            End If
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the layout, then replaces this record's detail rows in ixml with one row per
    ''' placed item. It returns False and writes nothing if validation fails. If an exception
    ''' occurs, it closes the form and, falling off the end, returns the default False.
    ''' </summary>
    Private Function setInputXml() As Boolean
        Try

            Dim hs As Hashtable
            Dim moveDr As DataRow

            Dim BasicLen As Integer

            BasicLen = 0

            For Each tn As TreeNode In TreeView1.Nodes
                hs = CType(RecordInHash.Item(tn.Text), Hashtable)

                ' The identifier must still sit at its fixed start byte; moving other nodes above
                ' it shifts its start and blocks saving.
                If Not tn.Text.IndexOf(c_IDENT_NAME) < 0 Then

                    If hs.Item(c_ColStart) <> ixml.getFixBasicIdentStartByte Then

                        MsgBox("識別子が指定された開始位置にありません" & ControlChars.CrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If

                ' BasicLen ends as the byte just past the last field. For example, a field at 91
                ' with length 10 gives 101.
                If BasicLen < (hs.Item(c_ColStart) + hs.Item(c_ColLen)) Then
                    BasicLen = hs.Item(c_ColStart) + hs.Item(c_ColLen)
                End If


            Next

            ' BasicLen - 1 is the last byte used. With a record length of 100, the example above
            ' gives 100, which is accepted; 101 would be rejected.
            If BasicLen - 1 > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & ControlChars.CrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            'レコードレイアウトテーブル内の設定を一度クリア
            ixml.setRecordDetailClear(RecordNo)


            ' The old rows were cleared just above, so an exception part-way through this loop
            ' leaves the record with only the items written so far.
            For Each tn As TreeNode In TreeView1.Nodes

                If Not tn.Text.IndexOf(c_IDENT_NAME) < 0 Then

                Else
                    If Not tn.Text.IndexOf(c_SPACE_NAME) < 0 Then
                        ' スペース情報
                    Else

                        hs = CType(RecordInHash.Item(tn.Text), Hashtable)

                        Dim newdr As DataRow

                        ' The identifier and fillers are skipped; only real items get rows, and
                        ' the fillers exist in the file only as the gaps between starts.
                        newdr = ixml.getRecordDetailNewDr()

                        '新しい項目定義DRにレコードNOを設定する
                        ixml.setRecordDetailRecordNo(newdr, RecordNo)

                        '項目情報設定用にDRをツリー名から取得する
                        ixml.getColumnDataRow(moveDr, tn.Text)

                        '新しい項目定義DRに項目因番を設定する
                        ixml.setRecordDetailCsvNo(newdr, _
                                                  ixml.getCSVno(moveDr))

                        '新しい項目定義DRに項目の情報を設定する
                        ixml.setRecordDetailColumnLength(newdr, CStr(hs(c_ColLen)))

                        '新しい項目定義DRに項目の情報を設定する
                        ixml.setRecordDetailColumnAttribute(newdr, CStr(hs(c_Colatrr)))

                        '新しい項目定義DRに項目の情報を設定する
                        ixml.setRecordDetailColumnStart(newdr, CInt(hs(c_ColStart)))

                        ' The length, attribute and decimal digits are stored as strings, while
                        ' the start is stored as an Integer.
                        ixml.setRecordDetailFewLength(newdr, CStr(hs(c_ColFewLen)))

                        '新しい項目定義DRをXMLに格納する
                        ixml.SetRecordDetailNewDr(newdr)

                        ''2004/04/26
                        ixml.setAcceptChanges()
                    End If
                End If

            Next

            Return True
        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try


    End Function

    ''' <summary>
    ''' Revert: after confirmation, restores ixml's data set from the construction-time snapshot and
    ''' rebuilds both trees, losing all edits made since the form opened.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            Dim answer As MsgBoxResult

            answer = MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text)

            If answer = MsgBoxResult.Yes Then

                ' A copy is assigned so later edits do not alter ixmlCopyDs, and the next revert
                ' still has the original.
                ixml.MyDs = ixmlCopyDs.Copy
                ' The result is not checked here; a failed rebuild shows its own message and
                ' leaves the trees as far as they were built.
                makeTreeView()
                Me.Refresh()
                Exit Sub
            End If


        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try


    End Sub
End Class

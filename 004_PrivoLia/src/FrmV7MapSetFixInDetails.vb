' Lets the user lay out the fixed-length fields of one input record, numbered RecordNo, inside the
' ixml input definition. TreeView1 lists the placed nodes in byte order (the identifier, items and
' blank fillers), and TreeView2 lists items that may be placed but are not. RecordInHash maps each
' node's text to a table of length, start, attribute and fraction length. makeTreeView fills both
' trees and RecordInHash from ixml, and SortDetailInfo recomputes every start from the TreeView1
' order after each move, add or length change. The save button checks the layout and rewrites
' ixml's detail rows through setInputXml, and the revert button reloads the DataSet copied in the
' constructor and rebuilds the trees.
Imports System.IO                                               'DirectoryInfo
Imports System.Text                                             'StringBuilder
Imports WeldeVio.CommonLib
Imports WeldeVio.SQL
Imports WeldeVio.CommonConst
Imports WeldeVio.FUNCLIB_DIR
Imports WeldeVio.FUNCLIB_FILE
Imports WeldeVio.FUNCLIB_DB
Imports WeldeVio.FUNCLIB_MENU
Imports WeldeVio.FUNCLIB_STRING
Imports WeldeVio.FUNCLIB_CTL
Imports WeldeVio.FUNCLIB_GUI
Imports GarleDex.clsScreenCtl
Imports System.Windows.Forms.DragEventArgs
Imports System.Windows.Forms.TreeNodeMouseClickEventArgs


Public Class FrmV7MapSetFixInDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Image list indexes for tree nodes: red marks items whose must flag is 1, which cannot be
    ''' moved out of the layout; blue marks other items; black marks blank fillers; yellow marks the
    ''' identifier.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    ''' <summary>
    ''' Shared settings that supply the database control, chain and user codes, the chain XML folder
    ''' and the OEM flag used in OnLoad and makeTreeView.
    ''' </summary>
    Private info As IT2ShareInfo.clsShareInfo

    Private DataKey As String             '入力データキー
    ''' <summary>
    ''' ProcType and InOutType are passed to getInOutDefineDr in OnLoad to pick the input/output
    ''' definition row for DataKey.
    ''' </summary>
    Private ProcType As Integer = 1            '処理区分
                                               '  1:設定画面
                                               '  2:単独表示画面
                                               '  3:条件設定チェック画面
    Private DataType As Integer = 1            'データ区分
                                               '  1:単項目
                                               '  2:リスト
                                               '  3:レコード単位
    Private InOutType As Integer = 1           '入出力区分

    ''' <summary>
    ''' Number of the record whose layout this form edits; it selects the record info and detail
    ''' rows in ixml and is written into every new detail row on save.
    ''' </summary>
    Private RecordNo As Integer
    Private DataTypeName As String

    Private scr As GarleDex.clsScreenCtl
    Private Const DISPLAY_ID As String = "DISP_mapV7SetFixDetails"
    ''' <summary>
    ''' Overwritten in OnLoad with the window title, so later message boxes use that as their
    ''' caption.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetFixDetails"
    Private DataKeyAryLst As ArrayList

    ''' <summary>
    ''' IoDr is filled in OnLoad and later supplies the definition file name read in makeTreeView.
    ''' </summary>
    Private IOxml As clsInOutXml
    Private IoDr As DataRow
    Private ixml As clsInputXml
    ''' <summary>
    ''' Snapshot of ixml.MyDs taken in the constructor; ToolBar2 restores from it, so a revert
    ''' returns to the state the form opened with.
    ''' </summary>
    Private ixmlCopyDs As DataSet
    Private dataName As String
    Private InputUserFile As String
    Private InputDefaultFile As String

    Private tmpDr() As DataRow

    ''' <summary>
    ''' Maps each used item's name to its csv number. It is rebuilt in makeTreeView, and a duplicate
    ''' item name makes Add throw, which makeTreeView reports before returning False.
    ''' </summary>
    Private DataNameHash As System.Collections.Hashtable

    ''' <summary>
    ''' Set True by the move, reorder and drag handlers, and reset to False by makeTreeView.
    ''' </summary>
    Private ChangeFlg As Boolean = False


    '値設定
    Private Const c_ColLen As String = "ColLen"
    ''' <summary>
    ''' Keys of the per-node tables held in RecordInHash; ColStart is 1-based, because
    ''' SortDetailInfo starts counting at 1.
    ''' </summary>
    Private Const c_ColStart As String = "ColStart"
    Private Const c_Colatrr As String = "ColAttr"
    Private Const c_ColFewLen As String = "ColFewLen"

    ''' <summary>
    ''' Node texts for the identifier and for blank fillers. Code tests them with IndexOf &gt;= 0,
    ''' so any node text that contains either string is treated as that kind of node.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"

    'カラム設定
    Private RecordInHash As Hashtable

    ''' <summary>
    ''' 1 when the current drag began in TreeView1, 2 when it began in TreeView2; the DragDrop
    ''' handlers use it to tell a move between trees from a reorder within one tree.
    ''' </summary>
    Private NodeMoveTree As Integer

    ''' <summary>
    ''' Counter for blank node names (+空白1, +空白2, ...). It is only ever incremented, so names stay
    ''' unique across rebuilds and across blanks added by the button, which matters because node
    ''' text is the RecordInHash key.
    ''' </summary>
    Private SpaceNo As Integer
    Private Const c_SPACE_NAME As String = "+空白"

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, _
                   ByVal paraDataKey As String, _
                   ByRef paraIOxml As clsInOutXml, _
                   ByRef paraIxml As clsInputXml, _
                   ByVal paraRecordNo As Integer)
        InitializeComponent()
        info = paraInfo

        DataKey = paraDataKey

        ixml = paraIxml
        IOxml = paraIOxml

        RecordNo = paraRecordNo

        ' DataSet.Copy duplicates both structure and data, so later edits to ixml.MyDs do not
        ' touch this snapshot.
        ixmlCopyDs = ixml.MyDs.Copy

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)


        ' A failure anywhere during setup shows the message with its stack trace and closes the
        ' form.
        Try

            '自身に必要なScreenオブジェクト
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            ' scr must be initialised from the screen XML before the title and control properties
            ' below are set, because each of those calls goes through it.
            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' With OEM flag 1, the OEM icon, background and toolbar image list replace the
            ' defaults.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            ' IoDr is chosen by DataKey together with ProcType and InOutType, and its data name
            ' goes into both the title and the data name box.
            Call IOxml.getInOutDefineDr(IoDr, DataKey, ProcType, InOutType)
            dataName = IOxml.getDataName(IoDr)

            DataTypeName = "入力"
            Me.Text = scr.getMyTitle() & "【" & dataName & "】" & "【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text

            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)
            '１３桁以下SEEDCONと1４桁以上OEMの幅及び高さの誤差に対応するため生成後、設定する

            '画面作成
            If Not makeTreeView() Then Me.Dispose()

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub


#Region "イベント処理関数"
    ''' <summary>
    ''' TreeView再作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function makeTreeView() As Boolean

        ' Rebuilds both trees and RecordInHash from ixml. It runs on load and on revert, and
        ' returns False after showing a message when any step throws.
        Try

            Dim checkList As New ArrayList

            ' Both trees are cleared so that a rebuild after a revert starts empty; SpaceNo is
            ' deliberately left as it is.
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()

            Dim strDataName As String
            Dim intDataUsed As Integer
            Dim intDataMust As Integer

            Dim p1Node As New TreeNode
            Dim dataColumn As DataRow

            '追加する種類のIndexを格納するPool
            Dim tmpAry As New ArrayList

            'Tree登録用Hash
            Dim TreeRegHash As New Hashtable

            Dim tmpNode As New TreeNode

            Dim IncDr As DataRow
            Dim tmpDr2 As DataRow

            DataNameHash = New Hashtable

            Dim recordAryLst As New ArrayList
            Dim layoutAryLst As New ArrayList

            Dim inDr As DataRow
            ixml.getRecordInfoDr(inDr, RecordNo)

            '追加項目の表示
            txtIdent.Text = ixml.getRecordInfoIdent(inDr)
            ' txtRecLen later serves as the upper bound that setInputXml checks the layout's last
            ' byte against.
            txtRecLen.Text = ixml.getRecordInfoLength(inDr)

            txtDataName.Text = dataName
            txtRecordName.Text = ixml.getRecordInfoName(inDr)

            ' Replacing RecordInHash drops the entries of any previous build.
            RecordInHash = New Hashtable

            tmpDr = Nothing
            'ヘッダ情報設定

            ChangeFlg = False

            '出力定義Dr
            Dim strDefFile As String = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            '出力設定(ユーザ設定用)クラス
            Dim outputxml As clsOutputXml

            ' The DEF file named by IoDr is opened here only to learn which csv numbers may be
            ' added to this record; when it cannot be initialised, the form closes.
            outputxml = New clsOutputXml(strDefFile)

            If Not outputxml.initOutputXml = True Then
                MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                       "入力定義ファイル(DEF)が存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            ' tmpRecordTypeList receives those csv numbers; an item found only there goes to
            ' TreeView2 as placeable but unplaced.
            Dim tmpRecordTypeList As New ArrayList
            '追加レコードのcsv_no一覧を取得
            outputxml.getRecordDetailSetCsvNoList(tmpRecordTypeList, RecordNo)

            '値変更を止める
            RemoveHandler txtLength.TextChanged, AddressOf Me.txtLength_TextChanged
            ' The edit handlers are detached for the rebuild and attached again at its end. They
            ' have no Handles clause, so this function is the only place they get attached.
            RemoveHandler txtFewLen.TextChanged, AddressOf Me.txtFewLen_TextChanged
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf Me.cboAttribute_SelectedIndexChanged

            '識別子の追加
            p1Node = New TreeNode
            ' The identifier node is registered first, with the identifier byte length and start
            ' from ixml, attribute 0 and fraction 0.
            p1Node.Text = c_IDENT_NAME
            p1Node.ImageIndex = IMAGE_YELLO
            p1Node.SelectedImageIndex = IMAGE_YELLO
            setNewDetailInfo(c_IDENT_NAME, _
                             ixml.getFixBasicIdentByte, _
                             ixml.getFixBasicIdentStartByte, _
                             0, 0)
            ' TreeRegHash and tmpAry are both keyed by start byte so the nodes can be put in start
            ' order below; two fields with the same start make Add throw.
            TreeRegHash.Add(ixml.getFixBasicIdentStartByte, p1Node)
            tmpAry.Add(ixml.getFixBasicIdentStartByte)

            ' recordAryLst holds the csv numbers of this record's details, and layoutAryLst holds
            ' the numbers returned when no record number is given.
            ixml.getRecordDetailSetCsvNoList(recordAryLst, RecordNo)
            ixml.getRecordDetailSetCsvNoList(layoutAryLst)

            '利用データから、
            checkList = ixml.getUserSetCsvNo
            ' Each item the user marked as used is placed according to the list that contains it:
            ' this record's details go into TreeView1 at their stored start, items only in the
            ' list fetched without a record number get no node, and items only in the DEF list go
            ' into TreeView2.
            For iRow As Integer = 0 To checkList.Count - 1

                ixml.getColumnDataRow(dataColumn, checkList(iRow))
                strDataName = ixml.getItemName(dataColumn)
                intDataUsed = ixml.getUserUsed(dataColumn)
                intDataMust = ixml.getItemMust(dataColumn)


                p1Node = New TreeNode

                DataNameHash.Add(strDataName, checkList(iRow))

                ' Must flag 1 gives a red node, which the move handlers refuse to take out of
                ' TreeView1.
                If intDataMust = 1 Then
                    p1Node.ImageIndex = IMAGE_RED
                    p1Node.SelectedImageIndex = IMAGE_RED
                    p1Node.Text = strDataName
                Else
                    p1Node.ImageIndex = IMAGE_BLUE
                    p1Node.SelectedImageIndex = IMAGE_BLUE
                    p1Node.Text = strDataName
                End If

                If recordAryLst.Contains(checkList(iRow)) Then
                    'レコードリストに存在するときはリストにい追加
                    Call ixml.getRecordDetailDr(tmpDr2, checkList(iRow))

                    ' The stored length, start, attribute and fraction length are copied into
                    ' RecordInHash under the item name, which is also the node text.
                    setNewDetailInfo(strDataName, _
                                        ixml.getRecordDetailColumnLength(tmpDr2), _
                                         ixml.getRecordDetailColumnStart(tmpDr2), _
                                         ixml.getRecordDetailColumnAttribute(tmpDr2), _
                                         ixml.getRecordDetailFewLength(tmpDr2))
                    TreeRegHash.Add(ixml.getRecordDetailColumnStart(tmpDr2), p1Node)
                    tmpAry.Add(ixml.getRecordDetailColumnStart(tmpDr2))

                Else

                    If layoutAryLst.Contains(checkList(iRow)) Then
                        'レコードリストにはないが、レイアウトリストにはあるとき
                        '排他なので、レイアウトリストしか見ない
                        '２つのリストの内容はほとんど等しい

                    Else
                        If tmpRecordTypeList.Contains(checkList(iRow)) Then
                            'レイアウトリストにも載っていない時、追加された行であれば
                            'メニューのレイアウトの追加で追加された場合はやはり排他追加
                            TreeView2.Nodes.Add(p1Node)
                        Else
                            '設定しない場合（終わり）はインプットXMLにすら載っていない。ここには全く関係ない
                        End If
                    End If

                End If

            Next

            '次に、テキストの開始順にソートしておき
            '空白をつないでTreeViewにnodeを埋める

            Dim oldStart As Integer = 1
            Dim nowStart As Integer = 1
            Dim addLen As Integer
            Dim colLen As Integer
            Dim hTmp As Hashtable

            '開始位置の昇順にソート
            tmpAry.Sort()
            ' Starts are walked in ascending order while oldStart tracks the first byte after the
            ' last placed field, and any gap becomes a blank node of the gap's length. Example: an
            ' identifier at 1 with length 2 leaves oldStart at 3; a field starting at 5 then adds
            ' a blank of length 2 at 3, and after that field's length of 3, oldStart becomes 8.
            For i As Integer = 0 To tmpAry.Count - 1

                nowStart = tmpAry.Item(i)
                '空白かどうか？
                If nowStart <> oldStart Then
                    '空白の場合
                    addLen = nowStart - oldStart
                    SpaceNo += 1
                    Dim spaceNode As New TreeNode
                    spaceNode.Text = c_SPACE_NAME & SpaceNo.ToString
                    spaceNode.ImageIndex = IMAGE_BLACK
                    spaceNode.SelectedImageIndex = IMAGE_BLACK

                    TreeView1.Nodes.Add(spaceNode)
                    setNewDetailInfo(spaceNode.Text, addLen, oldStart, 0, 0)

                End If

                ' The field's length is read back from RecordInHash through its node's text, so
                ' every node in TreeRegHash needs the entry that was made above.
                hTmp = CType(RecordInHash.Item(CType(TreeRegHash.Item(tmpAry.Item(i)), TreeNode).Text), Hashtable)
                colLen = hTmp.Item(c_ColLen)

                oldStart = nowStart + colLen

                ' No blank is added after the last field, so the layout can end before the record
                ' length.
                Dim tree1Add As TreeNode = CType(TreeRegHash.Item(tmpAry.Item(i)), TreeNode)
                TreeView1.Nodes.Add(tree1Add)

            Next

            '値変更の再開
            AddHandler txtLength.TextChanged, AddressOf Me.txtLength_TextChanged
            AddHandler txtFewLen.TextChanged, AddressOf Me.txtFewLen_TextChanged
            AddHandler cboAttribute.SelectedIndexChanged, AddressOf Me.cboAttribute_SelectedIndexChanged

            makeTreeView = True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            makeTreeView = False
        End Try

    End Function

    ''' <summary>
    ''' Moves the selected TreeView1 node out of the layout. The identifier stays in place, a red
    ''' node is refused, a blank is discarded, and any other item goes to TreeView2. The remaining
    ''' fields are then repacked, so every later field moves up by the removed length; for example,
    ''' removing a length-5 field at 3 moves a field at 8 to 3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try


            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Dim t As TreeNode = TreeView1.SelectedNode

            If t.Text.IndexOf(c_IDENT_NAME) >= 0 Then
            Else
                If t.ImageIndex = IMAGE_RED Then
                    MsgBox(t.Text & "は必須項目のためレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                TreeView1.Nodes.Remove(t)
                If t.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                    '空白長にはTreeView2は関与しない
                Else
                    TreeView2.Nodes.Add(t)
                End If
                ' Deleting the entry here means a later move back gets a fresh default entry from
                ' makeNewDetailInfo instead of the old length.
                delDetailInfo(t.Text)

                SortDetailInfo()

                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the selected TreeView2 item to the end of TreeView1 with a default entry of length
    ''' 20. The repack then gives it the start right after the last field, for example 31 when the
    ''' layout so far ends at byte 30.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try


            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Dim t As TreeNode = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(t)
            TreeView1.Nodes.Add(t)
            makeNewDetailInfo(t.Text)
            SortDetailInfo()

            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected TreeView1 node with the one above it and repacks, so starts follow the
    ''' new order. Example: A (length 2, start 1) and B (length 5, start 3) become B at 1 and A at
    ''' 6. Any exception here is ignored.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try


            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Dim t As TreeNode = TreeView1.SelectedNode

            Dim nIndex As Integer = TreeView1.Nodes.IndexOf(t)

            If nIndex = 0 Then
                MsgBox("これより上へ設定できません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            TreeView1.Nodes.Remove(t)

            TreeView1.Nodes.Insert(nIndex - 1, t)

            ' Reselecting the moved node keeps it as the target of the up/down buttons and the
            ' edit boxes.
            TreeView1.SelectedNode = t

            SortDetailInfo()

            ChangeFlg = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the up button: it swaps the node with the one below and repacks, and the last node
    ''' cannot move down.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try


            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            Dim t As TreeNode = TreeView1.SelectedNode

            Dim nIndex As Integer = TreeView1.Nodes.IndexOf(t)

            If nIndex = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            TreeView1.Nodes.Remove(t)

            TreeView1.Nodes.Insert(nIndex + 1, t)

            TreeView1.SelectedNode = t

            SortDetailInfo()

            ChangeFlg = True

        Catch ex As Exception

        End Try
    End Sub

#End Region




#Region "ドラッグ・アンド・ドロップ制御"

    ''' <summary>
    ''' The source tree is recorded before DoDragDrop, which blocks until the drop completes, so the
    ''' DragDrop handlers read the value for this drag.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try


            NodeMoveTree = 1
            DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub TreeView2_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try


            NodeMoveTree = 2
            DoDragDrop(e.Item, DragDropEffects.Move)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'ドラッグ・アンド・ドロップ処理
    Private Sub TreeView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        ' A drop on TreeView1 inserts the node at the index of the node under the pointer, or
        ' appends it. Only a node coming from TreeView2 gets a new default entry; a node reordered
        ' within TreeView1 keeps its entry. Every drop ends with a repack.
        Try


            Dim target As TreeNode
            Dim dropToNode As TreeNode
            Dim dropToNodeIndex As Integer = 0
            ' Only TreeNode data is handled here; DragEnter accepts any data, so anything else is
            ' dropped without effect.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                'マウスポインタのあるTreeNodeを捜し、取得する
                Dim sendTree As TreeView = CType(sender, TreeView)
                ' The event's screen coordinates are converted to the tree's client coordinates
                ' before the hit test.
                dropToNode = sendTree.GetNodeAt(sendTree.PointToClient(New Point(e.X, e.Y)))

                target = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' IndexOf gives -1 when no node is under the pointer. An index of 0 or more
                ' inserts, so only a drop on empty space appends to the end.
                dropToNodeIndex = TreeView1.Nodes.IndexOf(dropToNode)

                'ドロップしたノードを元のTreeViewから削除する
                'ドラッグ元とドロップ先が同じTreeViewの場合でも
                '正しく動作する
                TreeView2.Nodes.Remove(target)

                'ドロップしたノードを目的のTreeViewに追加する
                'Clone()していないので、同一オブジェクトが複数の
                '場所に存在することはなく、オブジェクトは１つ

                If dropToNodeIndex >= 0 Then
                    TreeView1.Nodes.Insert(dropToNodeIndex, target)
                Else
                    TreeView1.Nodes.Add(target)
                End If

                If NodeMoveTree = 2 Then
                    Call makeNewDetailInfo(target.Text)
                End If

                SortDetailInfo()
                ChangeFlg = True

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Sub

    'ドラッグ・アンド・ドロップ処理
    Private Sub TreeView2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        ' A drop on TreeView2 takes a node out of the layout with the same rules as the
        ' right-arrow button: the identifier is ignored, red nodes coming from TreeView1 are
        ' refused, and blanks are discarded instead of being listed.
        Try


            Dim target As TreeNode
            Dim dropToNode As TreeNode
            Dim dropToNodeIndex As Integer = 0
            ' 目的となるTreeView
            Dim dropToTree As TreeView
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                'マウスポインタのあるTreeNodeを捜し、取得する
                dropToTree = CType(sender, TreeView)
                dropToNode = dropToTree.GetNodeAt(dropToTree.PointToClient(New Point(e.X, e.Y)))

                target = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' IndexOf gives -1 when the drop lands on empty space, and that case appends the
                ' node below.
                dropToNodeIndex = TreeView2.Nodes.IndexOf(dropToNode)


                '識別子は絶対に識別子枠に移動しない
                'ドロップしたノードを元のTreeViewから削除する
                'ドラッグ元とドロップ先が同じTreeViewの場合でも
                '正しく動作する
                If target.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    '識別子にこの処理は行えない
                    Exit Sub
                End If

                If NodeMoveTree = 1 AndAlso target.ImageIndex = IMAGE_RED Then
                    MsgBox(target.Text & "は必須項目のためレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                TreeView1.Nodes.Remove(target)

                If target.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                    '空白長はTreeView2では伸ばせない
                Else
                    'ドロップしたノードを目的のTreeViewに追加する
                    'Clone()していないので、同一オブジェクトが複数の
                    '場所に存在することはなく、オブジェクトは１つ
                    If dropToNodeIndex >= 0 Then
                        TreeView2.Nodes.Insert(dropToNodeIndex, target)
                    Else
                        TreeView2.Nodes.Add(target)
                    End If
                End If

                If NodeMoveTree = 1 Then
                    '2008 12 06 TreeView1にデータがあるときのみ
                    '設定を削除する
                    '2つのツリー間の移動の場合のみ発生
                    Call delDetailInfo(target.Text)
                    SortDetailInfo()
                End If

                ChangeFlg = True

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try

    End Sub

    'ドラッグ中のマウスポインタがTreeView1の上に来た時
    Private Sub TreeView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        ' Any drag over either tree shows the move cursor; the format check happens later in
        ' DragDrop.
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    'ドラッグ中のマウスポインタがTreeView2の上に来た時
    Private Sub TreeView2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "合意シートデータ設定"

    '2011 07 15 AfterSelectに移行
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim tRead As TreeNode = TreeView1.SelectedNode

            Dim ch As Integer = TreeView1.Nodes.IndexOf(tRead)

            ' The up button is off for the first node and the down button is off for the last.
            ' With a single node the first test wins, so up is off and down is on.
            If ch = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf ch = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If

            ' The identifier's length, fraction and attribute cannot be edited, so its entry stays
            ' as loaded. Only its start can change through repacking, and setInputXml rejects the
            ' layout unless that start equals the configured identifier start.
            If tRead.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                '識別子にはなにもできない
                txtLength.Enabled = False
                txtFewLen.Enabled = False
                cboAttribute.Enabled = False
            Else
                txtLength.Enabled = True
                txtFewLen.Enabled = True
                cboAttribute.Enabled = True
            End If

            setDispDetailInfo(tRead.Text)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します" & _
                   ControlChars.CrLf & _
                    ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Save: when setInputXml returns True, its changes are accepted and the form closes; otherwise
    ''' the form is not closed here.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If Not setInputXml() Then Exit Sub

        ixml.setAcceptChanges()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Shows the entry for the given node text in the edit boxes. An attribute of 1 is the only
    ''' value that unlocks the fraction length box here, and the attribute value is used directly as
    ''' the combo index.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Try
            Dim h As Hashtable
            h = CType(RecordInHash.Item(strDataText), Hashtable)

            txtStart.Text = h.Item(c_ColStart)
            txtLength.Text = h.Item(c_ColLen)
            txtFewLen.Text = h.Item(c_ColFewLen)

            Dim att As Integer = CType(h.Item(c_Colatrr), Integer)

            If att = 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If

            cboAttribute.SelectedIndex = att


        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します" & _
                    ControlChars.CrLf & _
                     ControlChars.CrLf & _
                    ex.Message & ControlChars.CrLf & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Changes only the attribute of a node's entry, creating a default entry first when none
    ''' exists. h is the same table that is stored in RecordInHash, so removing and re-adding it
    ''' leaves exactly one entry under the key.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Try
            Dim h As New Hashtable

            If RecordInHash.Contains(strDataText) Then
                h = CType(RecordInHash.Item(strDataText), Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                h = CType(RecordInHash.Item(strDataText), Hashtable)
            End If

            h(c_Colatrr) = intAtt

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, h)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as setEditDetailInfoAttribute, applied to the fraction length. No repack
    ''' follows, because starts depend only on lengths.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Try
            Dim h As New Hashtable

            If RecordInHash.Contains(strDataText) Then
                h = CType(RecordInHash.Item(strDataText), Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                h = CType(RecordInHash.Item(strDataText), Hashtable)
            End If

            h(c_ColFewLen) = intFew

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, h)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Replaces the node's whole entry with the given values; it is used for loaded fields, the
    ''' identifier, gap blanks and length edits.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        Try

            Dim h As New Hashtable
            h.Add(c_ColLen, intLen)
            h.Add(c_ColStart, intStart)
            h.Add(c_Colatrr, intAtt)
            h.Add(c_ColFewLen, intFew)

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, h)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Creates the default entry for a node newly placed in TreeView1 or added as a blank: length
    ''' 20, attribute 0, fraction 0 and start 9999. The callers that place a node repack right after
    ''' this, and the repack replaces that start.
    ''' </summary>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Try

            Dim h As New Hashtable
            h.Add(c_ColLen, 20)
            h.Add(c_ColStart, 9999)
            h.Add(c_Colatrr, 0)
            h.Add(c_ColFewLen, 0)

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, h)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' A missing key is ignored, so deleting the entry of a node that never had one does nothing.
    ''' </summary>
    Private Sub delDetailInfo(ByVal strDataText As String)
        Try

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every start from the TreeView1 order: the first node starts at 1, and each later
    ''' node starts at the previous start plus the previous length. Example: an identifier of length
    ''' 2, an item of length 5 and a blank of length 3 get starts 1, 3 and 8. Stored starts are
    ''' ignored, so tree order alone decides the layout, and a node without an entry makes this
    ''' throw, which closes the form.
    ''' </summary>
    Private Sub SortDetailInfo()
        Try

            Dim nowStart As Integer = 1

            Dim h As Hashtable

            For Each t As TreeNode In TreeView1.Nodes

                h = CType(RecordInHash.Item(t.Text), Hashtable)
                h.Item(c_ColStart) = nowStart
                nowStart += h.Item(c_ColLen)

            Next


        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adds a blank filler at the end of the layout with the default length 20. Its length can then
    ''' be edited like any field's; blanks only shift later starts and are not saved as rows.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            SpaceNo += 1
            Dim spaceNode As New TreeNode
            spaceNode.Text = c_SPACE_NAME & SpaceNo.ToString
            spaceNode.ImageIndex = IMAGE_BLACK
            spaceNode.SelectedImageIndex = IMAGE_BLACK

            TreeView1.Nodes.Add(spaceNode)
            makeNewDetailInfo(spaceNode.Text)

            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)

            Me.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Rewrites the selected node's whole entry from the controls and then repacks, so a new length
    ''' shifts every later field's start. With no node selected, nothing is done.
    ''' </summary>
    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim h As New Hashtable

            '値変更があったときは必ずRecordInHashをいじる
            If TreeView1.SelectedNode Is Nothing Then Exit Sub

            ' Non-numeric text in any of the three boxes makes the conversion throw, which shows a
            ' message and closes the form. The start box value is written too, but the repack
            ' replaces it.
            setNewDetailInfo(TreeView1.SelectedNode.Text, _
                             CType(txtLength.ValueText, Integer), _
                             CType(txtStart.ValueText, Integer), _
                             cboAttribute.SelectedIndex, _
                             CType(txtFewLen.ValueText, Integer))

            SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()

        End Try
    End Sub

    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Updates only the fraction length of the selected node's entry.
            setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, _
                             CType(txtFewLen.ValueText, Integer))

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()

        End Try
    End Sub

    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            setEditDetailInfoAttribute(TreeView1.SelectedNode.Text, cboAttribute.SelectedIndex)

            ' Index 0 locks the fraction box, and any higher index unlocks it.
            If cboAttribute.SelectedIndex < 1 Then
                txtFewLen.ReadOnly = True
            Else
                txtFewLen.ReadOnly = False

            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Checks the TreeView1 layout and rewrites this record's detail rows in ixml only when it
    ''' passes; it returns False after a message when a check fails.
    ''' </summary>
    Private Function setInputXml() As Boolean
        Try

            Dim tmpDr As DataRow

            Dim colDic As Hashtable
            Dim laDr As DataRow

            Dim buf As Integer = 1
            ' After the first loop, seedbase holds the largest start plus length, which is the
            ' first byte after the layout.
            Dim seedbase As Integer = 0

            Dim strDataName As String

            Dim h As Hashtable

            For Each t As TreeNode In TreeView1.Nodes
                h = CType(RecordInHash.Item(t.Text), Hashtable)

                If t.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    '識別子の開始位置を確認する
                    If h.Item(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" & ControlChars.CrLf & _
                               "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If

                If seedbase < h.Item(c_ColStart) + h.Item(c_ColLen) Then
                    seedbase = h.Item(c_ColStart) + h.Item(c_ColLen)
                End If

            Next


            ' seedbase - 1 is the last byte used. Example: a field at 11 with length 20 gives
            ' seedbase 31 and a last byte of 30, which a record length of 25 rejects and a record
            ' length of 30 accepts.
            If CType(seedbase - 1, Decimal) > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & ControlChars.CrLf & _
                       "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Both checks run before this clear, so a rejected layout leaves ixml's detail rows as
            ' they were.
            ixml.setRecordDetailClear(RecordNo)

            ' Rows are written in TreeView1 order. Identifier and blank nodes produce no row, and
            ' blanks survive only as gaps between the stored starts of the fields around them.
            For Each t As TreeNode In TreeView1.Nodes

                If t.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    '識別子は一回目の設定から必ずあるので、何もしない
                Else

                    '2011 05 11
                    If t.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                        '空白の場合なにもしない
                        Continue For
                    End If

                    Dim new1Dr As DataRow

                    h = CType(RecordInHash.Item(t.Text), Hashtable)

                    new1Dr = ixml.getRecordDetailNewDr

                    ixml.setRecordDetailRecordNo(new1Dr, RecordNo)

                    ' The item row is found by the node text, which is the item name, and its csv
                    ' number links the new detail row to that item.
                    ixml.getColumnDataRow(tmpDr, t.Text)
                    ixml.setRecordDetailCsvNo(new1Dr, ixml.getCSVno(tmpDr))

                    ixml.setRecordDetailColumnLength(new1Dr, h.Item(c_ColLen))
                    ixml.setRecordDetailColumnAttribute(new1Dr, h.Item(c_Colatrr))
                    ' The start stored here is the repacked one from RecordInHash, not the value
                    ' loaded from ixml.
                    ixml.setRecordDetailColumnStart(new1Dr, h.Item(c_ColStart))
                    ixml.setRecordDetailFewLength(new1Dr, h.Item(c_ColFewLen))

                    ixml.SetRecordDetailNewDr(new1Dr)
                    ixml.setAcceptChanges()

                End If

            Next

            Return True

        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try


    End Function

    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.Question + _
                                                               MsgBoxStyle.YesNo, _
                                                               Me.Text) = MsgBoxResult.Yes Then

                ' The snapshot is copied again instead of being assigned, so a second revert still
                ' starts from the state the form opened with.
                ixml.MyDs = ixmlCopyDs.Copy

                ' The rebuild reloads both trees and RecordInHash from the restored DataSet,
                ' discarding the edits made on this form.
                makeTreeView()

                Me.Refresh()
            End If

        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' キー操作設定（KeyDown関数代替関数）
    ''' </summary>
    ''' <param name="msg">メッセージ</param>
    ''' <param name="keyData">キー情報</param>
    ''' <returns>処理結果が設定されます</returns>
    ''' <remarks>キーイベントをここで制御します</remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' KeyPreview is turned off while a key is handled and turned back on in Finally. F4, F5,
        ' F6 and F10 are swallowed by returning True, F12 closes the form, and all other keys go
        ' to the base handling.
        Try
            '初期値を設定
            Me.KeyPreview = False
            Select Case keyData
                Case Keys.F4
                    '行削除
                    Return True
                Case Keys.F5
                    '行挿入
                    Return True
                Case Keys.F6
                    '行追加
                    Return True
                Case Keys.F10
                    'Excel移行
                    Return True
                Case Keys.F12
                    Me.Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function
End Class

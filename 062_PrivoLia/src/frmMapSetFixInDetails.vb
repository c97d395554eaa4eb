''' <summary>
''' Lets the user lay out the fixed-length columns of one input record in two trees. TreeView1
''' holds, in byte order, the identifier, the columns placed in this record and blank fillers;
''' TreeView2 holds the remaining columns from ixml.getUserSetCsvNo that are not laid out yet. Each
''' TreeView1 node's text keys an entry in RecordInHash with its length, start, attribute and
''' few-length, and every move, reorder or length edit updates that entry and then calls
''' SortDetailInfo, which recomputes all start bytes from the node order. OK validates the layout
''' and rewrites the record's details in ixml, while revert restores ixml from the constructor's
''' snapshot and rebuilds both trees through makeTreeView.
''' </summary>
Public Class frmMapSetFixInDetails
    Inherits System.Windows.Forms.Form

    '画像インデックス
    Private Const IMAGE_RED As Integer = 1
    ''' <summary>
    ''' Indexes into the trees' image list: red marks mandatory columns, blue optional columns,
    ''' black blank fillers and yellow the identifier node.
    ''' </summary>
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    ''' <summary>
    ''' Shared settings from the caller, used here for the screen control's DB, chain and user
    ''' codes, the XML directory and the OEM flag.
    ''' </summary>
    Dim info As IT2ShareInfo.clsShareInfo

    ''' <summary>
    ''' Passed with DataType and InOutType to IOxml.getInOutDefineDr to find the definition row
    ''' whose name goes into the title.
    ''' </summary>
    Dim DataKey As String

    Dim ProcType As Integer = 1     '1:変更 2:削除 3:追加
    Dim DataType As Integer = 1     '0:マスタ 1:入力 2:出力
    Dim InOutType As Integer = 1    '0:IN/OUT 1:IMPORT/EXPORT

    ''' <summary>
    ''' Selects which record's info is shown and whose details setInputXml clears and writes again.
    ''' </summary>
    Dim RecordNo As Integer

    Dim DataTypeName As String

    Const DISPLAY_ID As String = "DISP_mapSetFixDetails"

    Dim scr As GarleDex.clsScreenCtl

    Dim DISPLAY_NAME As String = "mapSetFixDetails"

    Dim DataKeyAryLst As ArrayList

    Dim IOxml As clsInOutXml
    Dim IoDr As DataRow

    'ixml
    Dim ixml As clsInputXml
    ''' <summary>
    ''' Snapshot of ixml.MyDs taken in the constructor before any edit, so ToolBar2 can restore the
    ''' state as it was when the form opened.
    ''' </summary>
    Dim ixmlCopyDs As DataSet

    Dim dataName As String
    Dim InputUserFile As String
    Dim InputDefaultFile As String
    '参照先レコード詳細情報
    Dim tmpDr() As DataRow
    ''' <summary>
    ''' Maps each item name, which is also the node text, to its column number; filled by
    ''' makeTreeView and read by setInputXml to find the column row for a node.
    ''' </summary>
    Dim DataNameHash As Hashtable

    ''' <summary>
    ''' Set to True by each move or reorder and reset to False each time makeTreeView rebuilds the
    ''' trees.
    ''' </summary>
    Dim ChangeFlg As Boolean = False
    'Treeviewのキー
    Const c_ColLen As String = "ColLen"
    Const c_ColStart As String = "ColStart"
    Const c_Colatrr As String = "ColAttr"
    Const c_ColFewLen As String = "ColFewLen"

    ''' <summary>
    ''' Node text of the identifier; checks use IndexOf, so any node whose text contains it counts
    ''' as the identifier and cannot be moved out of TreeView1.
    ''' </summary>
    Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Node text to detail Hashtable; because the key is the text, every node in TreeView1 needs a
    ''' distinct text and an entry here, or SortDetailInfo and setInputXml fail.
    ''' </summary>
    Dim RecordInHash As Hashtable

    ''' <summary>
    ''' Source tree of the drag in progress, 1 or 2, set on ItemDrag and read by the DragDrop
    ''' handlers to decide whether a detail entry is created or deleted.
    ''' </summary>
    Dim NodeMoveTree As Integer

    ''' <summary>
    ''' Only ever incremented, even across rebuilds, so each blank filler gets a new name and
    ''' therefore its own RecordInHash key.
    ''' </summary>
    Dim SpaceNo As Integer

    ''' <summary>
    ''' Prefix of blank filler node texts; blanks are discarded rather than moved to TreeView2, and
    ''' setInputXml writes no detail row for them.
    ''' </summary>
    Const c_SPACE_NAME As String = "+空白"

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, _
                   ByVal paraDataKey As String, _
                   ByRef paraIOxml As clsInOutXml, _
                   ByRef paraIxml As clsInputXml, _
                   ByVal paraRecordNo As Integer)

        MyBase.New()

        '製作者のコードをいかす。(InitializeComponent()呼出は必ず実行すること)
        InitializeComponent()
        info = paraInfo
        DataKey = paraDataKey
        ixml = paraIxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        ' The snapshot must be taken here, before OnLoad and any edits touch ixml.MyDs, so that a
        ' revert can return to the opening state.
        ixmlCopyDs = ixml.MyDs.Copy
        '初期化処理を記載します。
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '親のロード処理を行う。(処理の都合上ここに記載します)
        Try

            ' The screen control is built before anything else in OnLoad because the title, OEM
            ' look and control properties below all come from it.
            scr = New GarleDex.clsScreenCtl(info.DBECTL _
            , info.CHAIN_CODE, info.USER_CODE)
            'XMLを読み込み、画面を初期化する。
            '起動時パラメータは selectTbl以外不要
            Call scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, "DISP_mapSetFixDetails.xml"))


            'OEMモード対応処理
            If info.SYSTEM_OEM_FLG = 1 Then
                Call scr.setOEMProperty(Icon, Me.BackgroundImage, Panel1)
                '書きで使用するイメージリスト
                Me.ToolBar1.ImageList = Me.oemImageList
                ToolBarButton1.ImageIndex = 0
            End If
            'タイトル設定
            Call IOxml.getInOutDefineDr(IoDr, DataKey, DataType, InOutType)
            ' Reads the definition row with DataType = 1 and InOutType = 1 as set in the field
            ' initialisers, and shows its data name in the title and in txtDataName.
            dataName = IOxml.getDataName(IoDr)

            DataTypeName = "入力"

            Text = scr.getMyTitle() + "【" + dataName + "】【" + DataTypeName + "】"
            ' From here on the window title is also the caption of the error boxes that use
            ' DISPLAY_NAME.
            DISPLAY_NAME = Text

            'フォームロード外観設定
            'ラベルのデータ処理
            Call scr.setSimpleObjectProperty(lblL)
            Call scr.setSimpleObjectProperty(lblR)
            'ボタンのデータ処理
            Call scr.setSimpleObjectProperty(btnDown)
            Call scr.setSimpleObjectProperty(btnToL)
            Call scr.setSimpleObjectProperty(btnToR)
            Call scr.setSimpleObjectProperty(btnUp)
            '列情報ロード
            If makeTreeView() = False Then
                ' makeTreeView has already shown its own message when it returns False, so the
                ' form is only disposed here.
                Dispose()
            End If
        Catch ex As System.Exception
            MsgBox("画面起動に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '概要・・・コンストラクト時にある領域よりTree部分を生成する。
    '戻り値・・・成功:TRUE 失敗:FALSE
    Private Function makeTreeView() As Boolean
        ' Rebuilds both trees and RecordInHash from ixml, so it serves both the first load and a
        ' revert. Returns False when any step throws, for example when two columns share an item
        ' name (DataNameHash.Add) or two placed columns share a start byte (UsedStartList.Add).
        Try

            Dim strDataText As String
            Dim DataDr As DataRow
            Dim childNode As TreeNode
            Dim ctlNode4TreeView1 As TreeNode
            Dim UsedDataList As ArrayList
            Dim UsedStartList As Hashtable
            Dim UsedStart As Integer

            Dim StartList As ArrayList
            Dim SetCsvnoList As ArrayList
            Dim RecordSetCsvnoList As ArrayList
            Dim DetailDr As DataRow
            Dim RecordDr As DataRow

            UsedDataList = New ArrayList
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()

            childNode = New TreeNode
            StartList = New ArrayList
            UsedStartList = New Hashtable

            ctlNode4TreeView1 = New TreeNode


            DataNameHash = New Hashtable

            SetCsvnoList = New ArrayList
            RecordSetCsvnoList = New ArrayList

            ' Record-level info for RecordNo fills the read-only header boxes; txtRecLen is later
            ' the limit checked by setInputXml.
            Call ixml.getRecordInfoDr(RecordDr, RecordNo)
            txtIdent.Text = ixml.getRecordInfoIdent(RecordDr)
            txtRecLen.Text = ixml.getRecordInfoLength(RecordDr)
            txtDataName.Text = dataName
            txtRecordName.Text = ixml.getRecordInfoName(RecordDr)


            RecordInHash = New Hashtable()
            tmpDr = Nothing

            ChangeFlg = False
            ' The three change handlers are detached while the trees are rebuilt and attached
            ' again at the end. Removing them first also keeps a second call from the revert
            ' button from wiring each handler twice.
            RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            ctlNode4TreeView1 = New TreeNode
            ctlNode4TreeView1.Text = c_IDENT_NAME
            ctlNode4TreeView1.ImageIndex = IMAGE_YELLO
            ctlNode4TreeView1.SelectedImageIndex = IMAGE_YELLO

            ' The identifier always gets a detail entry and a place in the start list, with its
            ' fixed length and start byte from ixml, attribute 0 and few-length 0.
            Call setNewDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte(), ixml.getFixBasicIdentStartByte(), 0, 0)
            UsedStartList.Add(ixml.getFixBasicIdentStartByte(), ctlNode4TreeView1)
            StartList.Add(ixml.getFixBasicIdentStartByte())

            ' RecordSetCsvnoList gets the column numbers laid out in this record; the call without
            ' a record number fills SetCsvnoList from the wider detail list.
            Call ixml.getRecordDetailSetCsvNoList(RecordSetCsvnoList, RecordNo)

            Call ixml.getRecordDetailSetCsvNoList(SetCsvnoList)

            UsedDataList = ixml.getUserSetCsvNo()

            For i As Integer = 0 To UsedDataList.Count - 1

                Call ixml.getColumnDataRow(DataDr, UsedDataList(i))
                strDataText = ixml.getItemName(DataDr)
                Dim chkFlg As Integer = ixml.getUserUsed(DataDr)
                Dim intMust As Integer = ixml.getItemMust(DataDr)
                '新規Nodeを作成
                childNode = New TreeNode

                DataNameHash.Add(strDataText, UsedDataList(i))


                ' getItemMust returning 1 marks a mandatory column in red; any other value gives
                ' blue.
                If intMust = 1 Then
                    childNode.ImageIndex = IMAGE_RED
                    childNode.SelectedImageIndex = IMAGE_RED
                    childNode.Text = strDataText
                Else '使っているが任意
                    childNode.ImageIndex = IMAGE_BLUE
                    childNode.SelectedImageIndex = IMAGE_BLUE
                    childNode.Text = strDataText
                End If
                '新規Nodeを右側に
                If RecordSetCsvnoList.Contains(UsedDataList(i)) Then
                    Call ixml.getRecordDetailDr(DetailDr, UsedDataList(i))

                    setNewDetailInfo(strDataText, _
                           ixml.getRecordDetailColumnLength(DetailDr), _
                           ixml.getRecordDetailColumnStart(DetailDr), _
                           ixml.getRecordDetailColumnAttribute(DetailDr), _
                           ixml.getRecordDetailFewLength(DetailDr))

                    UsedStartList.Add(ixml.getRecordDetailColumnStart(DetailDr), childNode)
                    StartList.Add(ixml.getRecordDetailColumnStart(DetailDr))
                ElseIf SetCsvnoList.Contains(UsedDataList(i)) = False Then
                    TreeView2.Nodes.Add(childNode)

                End If

            Next

            Dim lastend As Integer = 1
            Dim intStart As Integer = 1

            'Hashtable UsedStartList を開始位置でソートする
            StartList.Sort()
            For i As Integer = 0 To StartList.Count - 1
                intStart = StartList(i)
                '開始位置が計算している位置と異なっていたら空白を処理
                If intStart <> lastend Then
                    SpaceNo += 1
                    Dim ctlNode4TreeView11 As TreeNode
                    ctlNode4TreeView11 = New TreeNode
                    ctlNode4TreeView11.Text = c_SPACE_NAME + SpaceNo.ToString
                    ctlNode4TreeView11.ImageIndex = IMAGE_BLACK
                    ctlNode4TreeView11.SelectedImageIndex = IMAGE_BLACK
                    TreeView1.Nodes.Add(ctlNode4TreeView11)

                    setNewDetailInfo(ctlNode4TreeView11.Text, intStart - lastend, lastend, 0, 0)
                End If

                '開始位置が計算している位置に開始位置に合致していたら登録
                Dim hashTmp As Hashtable
                ' Looks up the node for this start, then its detail by node text, to take the
                ' length that moves lastend on.
                hashTmp = RecordInHash.Item(CType(UsedStartList.Item(StartList(i)), TreeNode).Text)
                lastend = intStart + hashTmp.Item(c_ColLen)
                TreeView1.Nodes.Add(UsedStartList.Item(StartList(i)))
            Next

            ' Handlers are attached only now, so filling the trees above does not fire them.
            AddHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            AddHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            AddHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            'すべてFalseを返す。
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Moves the selected node from TreeView1 to TreeView2. The identifier is refused without a
    ''' message, blanks are dropped instead of moved, the node's detail is deleted, and the
    ''' remaining starts close up through SortDetailInfo.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click

        Dim nodeTreeView2 As TreeNode

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            nodeTreeView2 = Me.TreeView1.SelectedNode

            If nodeTreeView2.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If

            TreeView1.Nodes.Remove(nodeTreeView2)
            If nodeTreeView2.Text.IndexOf(c_SPACE_NAME) < 0 Then
                TreeView2.Nodes.Add(nodeTreeView2)
            End If
            delDetailInfo(nodeTreeView2.Text)
            SortDetailInfo()
            ChangeFlg = True

        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Moves the selected TreeView2 node to the end of TreeView1 with a default detail from
    ''' makeNewDetailInfo; SortDetailInfo then gives it the start just past the previous last node.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Dim nodeTreeView1 As TreeNode = Nothing

        Try
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If


            nodeTreeView1 = Me.TreeView2.SelectedNode
            TreeView2.Nodes.Remove(nodeTreeView1)
            TreeView1.Nodes.Add(nodeTreeView1)

            Call makeNewDetailInfo(nodeTreeView1.Text)
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the selected node with the one above it and recomputes the starts; the first node
    ''' cannot move up. Errors are swallowed without a message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim nodeTreeView1 As TreeNode
        Dim intUsedDataNodeIndex As Integer

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            nodeTreeView1 = Me.TreeView1.SelectedNode
            intUsedDataNodeIndex = TreeView1.Nodes.IndexOf(nodeTreeView1)

            If intUsedDataNodeIndex = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If

            TreeView1.Nodes.Remove(nodeTreeView1)
            TreeView1.Nodes.Insert(intUsedDataNodeIndex - 1, nodeTreeView1)

            ' The node is selected again after being removed and inserted, so the detail boxes and
            ' up/down buttons follow it.
            TreeView1.SelectedNode = nodeTreeView1
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the up button: swaps with the node below, refuses the last node, and swallows
    ''' errors silently.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim nodeTreeView1 As TreeNode
        Dim intUsedDataNodeIndex As Integer


        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            nodeTreeView1 = Me.TreeView1.SelectedNode
            intUsedDataNodeIndex = TreeView1.Nodes.IndexOf(nodeTreeView1)

            If intUsedDataNodeIndex = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            TreeView1.Nodes.Remove(nodeTreeView1)
            TreeView1.Nodes.Insert(intUsedDataNodeIndex + 1, nodeTreeView1)
            TreeView1.SelectedNode = nodeTreeView1
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            NodeMoveTree = 1
            ' Both trees start a Move drag of the node itself; the DragDrop handlers read it back
            ' as a TreeNode.
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            NodeMoveTree = 2
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Drops a node into TreeView1 before the node under the pointer. A node coming from TreeView2
    ''' gets a default detail entry; a node already in TreeView1 keeps its entry and only its start
    ''' changes through SortDetailInfo.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim movingNode As TreeNode
        Dim targetPoint As Point
        Dim targetNode As TreeNode
        Dim targetnodeindex As Integer

        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                targetPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                targetNode = CType(sender, TreeView).GetNodeAt(targetPoint)
                movingNode = e.Data.GetData("System.Windows.Forms.TreeNode")

                targetnodeindex = 0

                ' IndexOf gives -1 when the drop is not on a node, and the node is appended at the end.
                targetnodeindex = TreeView1.Nodes.IndexOf(targetNode)
                TreeView2.Nodes.Remove(movingNode)
                If targetnodeindex >= 0 Then
                    TreeView1.Nodes.Insert(targetnodeindex, movingNode)
                Else
                    TreeView1.Nodes.Add(movingNode)
                End If
                If NodeMoveTree = 2 Then
                    Call makeNewDetailInfo(movingNode.Text)
                End If
                SortDetailInfo()
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly)
        End Try

    End Sub
    ''' <summary>
    ''' Drops a node into TreeView2. The identifier is refused, blanks are discarded, and the detail
    ''' is deleted and starts recomputed only when the drag came from TreeView1.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Dim movingNode As TreeNode
        Dim targetPoint As Point
        Dim targetNode As TreeNode
        Dim targetnodeindex As Integer

        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                targetPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                targetNode = CType(sender, TreeView).GetNodeAt(targetPoint)
                movingNode = e.Data.GetData("System.Windows.Forms.TreeNode")

                targetnodeindex = 0
                targetnodeindex = TreeView2.Nodes.IndexOf(targetNode)

                If movingNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Exit Sub
                End If
                TreeView1.Nodes.Remove(movingNode)
                If movingNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    If targetnodeindex >= 0 Then
                        TreeView2.Nodes.Insert(targetnodeindex, movingNode)
                    Else
                        TreeView2.Nodes.Add(movingNode)
                    End If

                End If
                If NodeMoveTree = 1 Then
                    Call delDetailInfo(movingNode.Text)
                    SortDetailInfo()
                End If
                ChangeFlg = True

            End If
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' Move is accepted for any drag entering either tree; the DragDrop handlers check that
            ' the data is a TreeNode.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub
    '   'Tree内のアイテムが選択された時に発生
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, _
     ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Enables up and down from the node's position, locks length, few-length and attribute
        ' editing for the identifier, then loads the node's detail into the boxes.
        Dim nodeTreeView2 As TreeNode
        Dim intUsedDataNodeIndex As Integer

        Try
            nodeTreeView2 = Me.TreeView1.SelectedNode
            intUsedDataNodeIndex = TreeView1.Nodes.IndexOf(nodeTreeView2)

            ' With a single node the index is both 0 and the last, and the first branch wins, so
            ' up is off and down stays on.
            If intUsedDataNodeIndex = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf intUsedDataNodeIndex = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If
            If nodeTreeView2.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                txtLength.Enabled = False
                txtFewLen.Enabled = False
                cboAttribute.Enabled = False

            Else
                txtLength.Enabled = True
                txtFewLen.Enabled = True
                cboAttribute.Enabled = True
            End If


            Call setDispDetailInfo(nodeTreeView2.Text)

        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します" + vbCrLf + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try

    End Sub

    '   '「OK」ボタンクリック時の処理。
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' The dataset is committed and the form closed only when setInputXml accepts the layout;
        ' on rejection the form stays open for correction.
        If setInputXml() = True Then
            ixml.setAcceptChanges()
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows a node's stored detail. Setting these boxes fires the change handlers attached in
    ''' makeTreeView, which write the box values back into RecordInHash. The attribute is set last,
    ''' so the entry ends up with the node's own attribute even though txtLength's handler briefly
    ''' stores the previous one.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Dim RecordData As Hashtable

        Try
            Dim attr As Integer
            RecordData = RecordInHash.Item(strDataText)

            Me.txtStart.Text = RecordData.Item(c_ColStart)
            Me.txtLength.Text = RecordData.Item(c_ColLen)
            Me.txtFewLen.Text = RecordData.Item(c_ColFewLen)

            attr = RecordData.Item(c_Colatrr)
            ' Few-length can be edited only for attribute 1 here; all other attributes make it
            ' read-only.
            If attr = 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If
            cboAttribute.SelectedIndex = attr
        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します" + vbCrLf + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Changes only the attribute of a node's detail and keeps its other three values; a node
    ''' without an entry first gets the defaults from makeNewDetailInfo.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Dim RecordData As New Hashtable
        Try

            If RecordInHash.Contains(strDataText) Then
                RecordData = RecordInHash.Item(strDataText)
            Else
                Call makeNewDetailInfo(strDataText)
                RecordData = RecordInHash.Item(strDataText)
            End If

            ' RecordData is the same Hashtable held in RecordInHash, so this assignment already
            ' changes the stored entry, and the same object is then stored again under the key.
            RecordData.Item(c_Colatrr) = intAtt
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, RecordData)


        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as setEditDetailInfoAttribute, but for the few-length value only.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Dim RecordData As New Hashtable

        Try

            If RecordInHash.Contains(strDataText) Then
                RecordData = RecordInHash.Item(strDataText)
            Else
                Call makeNewDetailInfo(strDataText)
                RecordData = RecordInHash.Item(strDataText)
            End If

            RecordData.Item(c_ColFewLen) = intFew
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, RecordData)


        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Replaces a node's whole detail with the four given values, whether or not an entry existed
    ''' before.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)

        Dim RecordData As Hashtable

        Try
            RecordData = New Hashtable

            RecordData.Add(c_ColLen, intLen)
            RecordData.Add(c_ColStart, intStart)
            RecordData.Add(c_Colatrr, intAtt)
            RecordData.Add(c_ColFewLen, intFew)

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

            RecordInHash.Add(strDataText, RecordData)

        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Creates the default detail for a node added by the user: length 20, attribute 0, few-length
    ''' 0. The start value is a placeholder; callers that add the node to TreeView1 then run
    ''' SortDetailInfo, which replaces it.
    ''' </summary>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)

        Dim RecordData As Hashtable

        Try
            RecordData = New Hashtable

            RecordData.Add(c_ColLen, 20)
            RecordData.Add(c_ColStart, 9999)
            RecordData.Add(c_Colatrr, 0)
            RecordData.Add(c_ColFewLen, 0)

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

            RecordInHash.Add(strDataText, RecordData)

        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Deleting a key that is not present does nothing.
    ''' </summary>
    Private Sub delDetailInfo(ByVal strDataText As String)
        Try

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Gives each TreeView1 node, in display order, a start of 1 plus the lengths of all nodes
    ''' above it. Example: identifier length 2, column A length 5 and a blank of length 3 get starts
    ''' 1, 3 and 8. Gaps and overlaps cannot survive this step; the layout is always contiguous from
    ''' byte 1.
    ''' </summary>
    Private Sub SortDetailInfo()
        Dim RecordData As Hashtable
        Dim currPotision As Integer

        Dim nodeEnumerator As IEnumerator

        Try

            currPotision = 1

            nodeEnumerator = TreeView1.Nodes.GetEnumerator()

            While nodeEnumerator.MoveNext()

                ' Every node in TreeView1 must have an entry; a missing one makes RecordData
                ' Nothing, and the resulting exception shows the message and closes the form.
                RecordData = RecordInHash.Item(CType(nodeEnumerator.Current, TreeNode).Text)
                RecordData.Item(c_ColStart) = currPotision
                currPotision += RecordData.Item(c_ColLen)

            End While

        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Appends a new blank filler with the default length 20 at the end of TreeView1 and recomputes
    ''' the starts.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim nodeTreeView1 As TreeNode

        Try

            SpaceNo += 1
            nodeTreeView1 = New TreeNode

            nodeTreeView1.Text = c_SPACE_NAME + SpaceNo.ToString
            nodeTreeView1.ImageIndex = IMAGE_BLACK
            nodeTreeView1.SelectedImageIndex = IMAGE_BLACK

            TreeView1.Nodes.Add(nodeTreeView1)
            Call makeNewDetailInfo(nodeTreeView1.Text)
            SortDetailInfo()
        Catch ex As System.Exception
            MsgBox("画面の処理に失敗しました" + vbCrLf + "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the selected node's detail from the four boxes and recomputes the starts, so a
    ''' length change shifts every node below it. Example: changing a length from 5 to 8 moves each
    ''' later start on by 3.
    ''' </summary>
    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RecordData As Hashtable
        Try

            RecordData = New Hashtable

            If IsNothing(TreeView1.SelectedNode) Then Exit Sub
            Call setNewDetailInfo(TreeView1.SelectedNode.Text, txtLength.ValueText, txtStart.ValueText, cboAttribute.SelectedIndex, txtFewLen.ValueText)

            SortDetailInfo()

        Catch ex As System.Exception
            MsgBox("画面起動に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Only the few-length of the selected node changes, so no start needs recomputing.
            Call setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, txtFewLen.ValueText)

        Catch ex As System.Exception
            MsgBox("画面起動に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Stores the combo index as the attribute; index 1 and above make few-length editable.
            Call setEditDetailInfoAttribute(TreeView1.SelectedNode.Text, cboAttribute.SelectedIndex)

            If cboAttribute.SelectedIndex >= 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If

        Catch ex As System.Exception
            MsgBox("画面起動に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes TreeView1 back into the record details of RecordNo. Returns False when the identifier
    ''' is not at its fixed start byte, or when the last byte used lies beyond the record length.
    ''' </summary>
    Private Function setInputXml() As Boolean
        Dim RecordData As Hashtable
        Dim ColumnDataDr, RecordDetailNewDr As DataRow

        Try

            ' intEnd becomes one past the last byte used by any node. Example: with a record
            ' length of 100, a last node starting at 95 with length 6 gives intEnd 101 and last
            ' byte 100, which passes; length 7 gives last byte 101 and is rejected.
            Dim intEnd As Integer = 0
            For Each nodeTreeView2 As TreeNode In TreeView1.Nodes

                RecordData = RecordInHash.Item(CType(nodeTreeView2, TreeNode).Text)
                If CType(nodeTreeView2, TreeNode).Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    ' The identifier can be moved down by the reorder buttons, which shifts its
                    ' computed start; this check rejects any layout where that happened.
                    If RecordData.Item(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" + vbCrLf + "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        setInputXml = False
                        Exit Function
                    End If
                End If

                If intEnd < RecordData.Item(c_ColStart) + RecordData.Item(c_ColLen) Then
                    intEnd = RecordData.Item(c_ColStart) + RecordData.Item(c_ColLen)
                End If
            Next

            If intEnd - 1 > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" + vbCrLf + "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                setInputXml = False
                Exit Function
            End If

            ' The existing details of this record are cleared once the checks pass.
            ixml.setRecordDetailClear(RecordNo)

            For Each nodeTreeView2 As TreeNode In TreeView1.Nodes

                ' Only real columns become detail rows; the identifier and blank fillers shape the
                ' starts but are not stored as details.
                If (CType(nodeTreeView2, TreeNode).Text.IndexOf(c_IDENT_NAME) < 0 AndAlso _
                    CType(nodeTreeView2, TreeNode).Text.IndexOf(c_SPACE_NAME) < 0) Then

                    RecordData = RecordInHash.Item(CType(nodeTreeView2, TreeNode).Text)

                    RecordDetailNewDr = ixml.getRecordDetailNewDr()
                    Call ixml.setRecordDetailRecordNo(RecordDetailNewDr, RecordNo)

                    ' The column row is looked up by the column number stored in DataNameHash for
                    ' the node's text, which is the item name used as the node label.
                    Call ixml.getColumnDataRow(ColumnDataDr, DataNameHash.Item(CType(nodeTreeView2, TreeNode).Text))
                    Call ixml.setRecordDetailCsvNo(RecordDetailNewDr, ixml.getCSVno(ColumnDataDr))
                    Call ixml.setRecordDetailColumnLength(RecordDetailNewDr, RecordData.Item(c_ColLen))
                    Call ixml.setRecordDetailColumnAttribute(RecordDetailNewDr, RecordData.Item(c_Colatrr))
                    Call ixml.setRecordDetailColumnStart(RecordDetailNewDr, RecordData.Item(c_ColStart))
                    Call ixml.setRecordDetailFewLength(RecordDetailNewDr, RecordData.Item(c_ColFewLen))

                    Call ixml.SetRecordDetailNewDr(RecordDetailNewDr)
                    Call ixml.setAcceptChanges()
                End If
            Next
            Return True
        Catch ex As System.Exception
            ' The function then returns its default value of False, so the OK handler does not
            ' commit the dataset a second time.
            MsgBox("値の設定保持に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Function

    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Nothing is restored unless the user answers Yes.
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            ' A fresh copy is assigned, so the snapshot itself stays unchanged and a later revert
            ' returns to the same opening state.
            ixml.MyDs = ixmlCopyDs.Copy
            ' makeTreeView clears both trees and RecordInHash and rebuilds them from the restored
            ' dataset; its return value is ignored here.
            Call makeTreeView()
            Me.Refresh()

        Catch ex As System.Exception
            MsgBox("元に戻す処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

End Class

' Edits the fixed-length layout of one input record. The left tree lists the identifier, the
' placed items and the filler spaces in byte order, and the right tree lists items that can still
' be added. Each left-side node's text keys an entry in RecordInHash that holds length, start,
' attribute and decimal-digit count, and SortDetailInfo recomputes every start from the left
' tree's order after changes. makeTreeView builds both trees and that table from the input XML and
' the DEF file, the move, drag and edit handlers change them, and setInputXml checks the layout
' and rewrites the record's detail rows. Undo restores the DataSet snapshot taken in the
' constructor and rebuilds.
Imports GarleDex
Imports WeldeVio
Public Class FrmV7MapSetFixInDetails
    ''' <summary>
    ''' Image-list indices for tree nodes. The move handlers test the literal ImageIndex 1 (the same
    ''' value as IMAGE_RED) to recognise a required item, which must stay in the layout.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    Private info As IT2ShareInfo.clsShareInfo
    Private DataKey As String
    Private ProcType As Integer = 1
    ''' <summary>
    ''' DataType and InOutType stay at 1 and are passed as such to getInOutDefineDr in OnLoad to
    ''' pick the definition row.
    ''' </summary>
    Private DataType As Integer = 1
    Private InOutType As Integer = 1
    ''' <summary>
    ''' Number of the record being edited. It selects the record-info row, the detail rows read and
    ''' cleared in the input XML, and the DEF file's item list.
    ''' </summary>
    Private RecordNo As Integer
    Private DataTypeName As String
    Private scr As clsScreenCtl
    '画面ID
    Private Const DISPLAY_ID As String = "DISP_mapV7SetFixDetails"
    '画面名
    Private DISPLAY_NAME As String = "mapSetFixDetails"
    Private DataKeyAryLst As ArrayList
    Private IOxml As clsInOutXml
    Private IoDr As DataRow
    Private ixml As clsInputXml
    ''' <summary>
    ''' Copy of the input DataSet taken in the constructor before any edit; the undo toolbar
    ''' restores from it.
    ''' </summary>
    Private ixmlCopyDs As DataSet
    Private dataName As String
    Private InputUserFile As String
    Private InputDefaultFile As String
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Item name to CSV number, refilled on each rebuild; Hashtable.Add throws on a repeated item
    ''' name, which makeTreeView reports as a display failure.
    ''' </summary>
    Private DataNameHash As Hashtable
    ''' <summary>
    ''' Reset to False on each rebuild and set to True by the move, drag and reorder handlers.
    ''' </summary>
    Private ChangeFlg As Boolean = False
    Private Const c_ColLen As String = "ColLen"
    Private Const c_ColStart As String = "ColStart"
    Private Const c_Colatrr As String = "ColAttr"
    Private Const c_ColFewLen As String = "ColFewLen"
    ''' <summary>
    ''' Any node text containing this marker (found with IndexOf) counts as the record identifier:
    ''' it cannot leave the layout, its fields are locked, and it is never written as a detail row.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Keyed by node text, each value a Hashtable with the ColLen, ColStart, ColAttr and ColFewLen
    ''' keys. Node texts must therefore be unique, and every left-tree node needs an entry or
    ''' SortDetailInfo throws.
    ''' </summary>
    Private RecordInHash As Hashtable
    ''' <summary>
    ''' 1 when a drag started in TreeView1, 2 when it started in TreeView2; the drop handlers use it
    ''' to decide whether to create or delete a detail entry.
    ''' </summary>
    Private NodeMoveTree As Integer
    ''' <summary>
    ''' Suffix counter for filler-space names. No code in this class resets it, undo included, so
    ''' each new space gets a fresh name and its RecordInHash key stays distinct.
    ''' </summary>
    Private SpaceNo As Integer
    ''' <summary>
    ''' Any node text containing this marker counts as a filler space: it occupies bytes in the
    ''' layout but is not written to the XML, and taking it out of the layout discards it instead of
    ''' moving it right.
    ''' </summary>
    Private Const c_SPACE_NAME As String = "+空白"

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, ByRef paraIOxml As clsInOutXml, ByRef paraIxml As clsInputXml, ByVal paraRecordNo As Integer)
        MyBase.New()
        'この呼び出しはデザイナーで必要です。
        InitializeComponent()
        info = paraInfo
        DataKey = paraDataKey
        ixml = paraIxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo

        ' Taken before any edit so that undo can return to the state the form opened with.
        ixmlCopyDs = ixml.MyDs.Copy()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            If info.SYSTEM_OEM_FLG = 1 Then
                'OEM対応
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)

                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If
            ' Reads the definition row for DataKey; IoDr then supplies the data name and the DEF
            ' file name that makeTreeView uses.
            IOxml.getInOutDefineDr(IoDr, DataKey, DataType, InOutType)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            ' The title combines the screen title, the data name and the fixed input label, and is
            ' also kept in DISPLAY_NAME for later message boxes.
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text
            scr.setSimpleObjectProperty(Me.lblL)
            scr.setSimpleObjectProperty(Me.lblR)
            scr.setSimpleObjectProperty(Me.btnDown)
            scr.setSimpleObjectProperty(Me.btnToL)
            scr.setSimpleObjectProperty(Me.btnToR)
            scr.setSimpleObjectProperty(Me.btnUp)
            ' makeTreeView has already shown its own message on failure, so here the form is only
            ' disposed.
            If makeTreeView() = False Then
                '失敗
                Me.Dispose()
            End If
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both trees and RecordInHash from scratch for RecordNo. The identifier and every
    ''' item already placed in this record are collected by start byte, sorted and added to the left
    ''' tree, with filler spaces for gaps. Items that the DEF file lists for this record but that
    ''' are unused go to the right tree. Returns False when the DEF file cannot be initialised or
    ''' any step throws; it runs on load and again after undo.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Try
            Dim OutXml As clsOutputXml
            Dim RecDr, ColDr, LastDr As DataRow
            Dim ColumNo, strItemName As String
            Dim ForItem, Item As TreeNode
            Dim CsvNoAryLst As ArrayList
            Dim RecordHash As Hashtable
            Dim mustKey, NoSetKey, UseSetKey As ArrayList

            CsvNoAryLst = New ArrayList
            Me.TreeView1.Nodes.Clear()
            Me.TreeView2.Nodes.Clear()
            Item = New TreeNode
            mustKey = New ArrayList
            RecordHash = New Hashtable
            ForItem = New TreeNode
            DataNameHash = New Hashtable
            NoSetKey = New ArrayList
            UseSetKey = New ArrayList

            ' LastDr is the record-info row. Its identifier, length and name fill the header
            ' fields, and txtRecLen later bounds the layout in setInputXml.
            ixml.getRecordInfoDr(LastDr, RecordNo)
            Me.txtIdent.Text = ixml.getRecordInfoIdent(LastDr)
            Me.txtRecLen.Text = ixml.getRecordInfoLength(LastDr)
            Me.txtDataName.Text = dataName
            Me.txtRecordName.Text = ixml.getRecordInfoName(LastDr)
            ' RecordInHash must start empty before the setNewDetailInfo calls below fill it again.
            Me.RecordInHash = New Hashtable
            tmpDr = Nothing
            ChangeFlg = False

            Dim DefFile As String = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            OutXml = New clsOutputXml(DefFile)
            If OutXml.initOutputXml = False Then
                MsgBox("画面起動に失敗しました" & vbNewLine & "入力定義ファイル(DEF)が存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            Dim SetList As New ArrayList
            ' SetList receives the CSV numbers the DEF file lists for this record; only those may
            ' appear in the right tree.
            OutXml.getRecordDetailSetCsvNoList(SetList, RecordNo)
            ' The edit handlers are wired only through AddHandler. Detaching them here and
            ' attaching them again at the end keeps exactly one subscription each, even when
            ' makeTreeView runs again after undo.
            RemoveHandler Me.txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler Me.txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            '識別子の表示
            Dim IdentTreeView As New TreeNode
            IdentTreeView.Text = c_IDENT_NAME
            IdentTreeView.ImageIndex = IMAGE_YELLO
            IdentTreeView.SelectedImageIndex = IMAGE_YELLO
            ' The identifier takes its length and start from the basic fixed settings, with
            ' attribute 0 and no decimals, and is then positioned like any placed item.
            setNewDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte, ixml.getFixBasicIdentStartByte, 0, 0)
            ' RecordHash maps a start byte to its node, and mustKey gathers the start bytes for
            ' sorting. Two entries with the same start make Hashtable.Add throw, which ends the
            ' rebuild with an error.
            RecordHash.Add(ixml.getFixBasicIdentStartByte, IdentTreeView)
            mustKey.Add(ixml.getFixBasicIdentStartByte)

            'レイアウトに設定済みの項目を抽出
            ixml.getRecordDetailSetCsvNoList(UseSetKey, RecordNo)

            '使用しない項目を抽出
            ixml.getRecordDetailSetCsvNoList(NoSetKey)

            ' For each user-set column, a required item (getItemMust = 1) gets image 1 and any
            ' other item gets image 2. The item is then either placed with its stored details or
            ' offered on the right.
            CsvNoAryLst = ixml.getUserSetCsvNo()
            For i As Integer = 0 To CsvNoAryLst.Count - 1
                ixml.getColumnDataRow(ColDr, CsvNoAryLst(i))
                strItemName = ixml.getItemName(ColDr)
                Dim UseFlg As Integer
                Dim MustFlg As Integer
                UseFlg = ixml.getUserUsed(ColDr)
                MustFlg = ixml.getItemMust(ColDr)

                Item = New TreeNode
                '項目名/データ名の関係をHashにとっておく。レイアウト保存時に使う
                DataNameHash.Add(strItemName, CsvNoAryLst(i))
                If MustFlg = 1 Then
                    Item.ImageIndex = 1
                    Item.SelectedImageIndex = 1
                    Item.Text = strItemName
                Else
                    Item.ImageIndex = 2
                    Item.SelectedImageIndex = 2
                    Item.Text = strItemName
                End If
                '使用されていた項目をレイアウト順にHashに落とし込む
                If UseSetKey.Contains(CsvNoAryLst(i)) Then
                    ' Items already in this record's layout take their length, start, attribute
                    ' and decimals from the stored detail row.
                    ixml.getRecordDetailDr(RecDr, CsvNoAryLst.Item(i))
                    setNewDetailInfo(strItemName, ixml.getRecordDetailColumnLength(RecDr), ixml.getRecordDetailColumnStart(RecDr), ixml.getRecordDetailColumnAttribute(RecDr), ixml.getRecordDetailFewLength(RecDr))
                    '編集用にHashに追加
                    RecordHash.Add(ixml.getRecordDetailColumnStart(RecDr), Item)
                    mustKey.Add(ixml.getRecordDetailColumnStart(RecDr))
                ElseIf NoSetKey.Contains(CsvNoAryLst(i)) = False Then
                    '未使用項目-右側
                    If SetList.Contains(CsvNoAryLst(i)) = True Then
                        TreeView2.Nodes.Add(Item)
                    End If
                End If
            Next

            '設定したレイアウト抽出
            Dim startPos, EndPos As Integer
            ' startPos is the byte where the next item would begin if positions ran contiguously
            ' from 1.
            startPos = 1
            EndPos = 1
            ' Sorting by start byte gives the display order, and any gap before a start becomes a
            ' filler space. Example: an identifier at 1 with length 2 and an item at 5 leave
            ' startPos at 3, so a space of length 2 starting at 3 is inserted before the item.
            mustKey.Sort()

            Dim nowItem As Hashtable
            For i As Integer = 0 To mustKey.Count - 1
                EndPos = CInt(mustKey.Item(i))
                If EndPos <> startPos Then
                    '隙間埋める
                    Dim spaceItem As TreeNode
                    SpaceNo += 1
                    spaceItem = New TreeNode
                    spaceItem.Text = c_SPACE_NAME & SpaceNo.ToString
                    spaceItem.ImageIndex = IMAGE_BLACK
                    spaceItem.SelectedImageIndex = IMAGE_BLACK
                    Me.TreeView1.Nodes.Add(spaceItem)
                    setNewDetailInfo(spaceItem.Text, EndPos - startPos, startPos, 0, 0)
                End If
                ' The node text is the RecordInHash key, so the node's stored length moves
                ' startPos to the end of this item.
                ColumNo = CType(RecordHash(mustKey.Item(i)), TreeNode).Text
                nowItem = RecordInHash(ColumNo)
                startPos = EndPos + nowItem(c_ColLen)
                ForItem = RecordHash(mustKey.Item(i))
                Me.TreeView1.Nodes.Add(ForItem)
            Next i

            AddHandler Me.txtLength.TextChanged, AddressOf txtLength_TextChanged
            AddHandler Me.txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            AddHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged
            makeTreeView = True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            makeTreeView = False
        End Try
    End Function

    ''' <summary>
    ''' Takes the selected node out of the layout. The identifier is ignored without a message and
    ''' required items are refused. Deleting the entry and resorting shifts every later start back
    ''' by the removed length.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim SelectItem As TreeNode
            SelectItem = Me.TreeView1.SelectedNode
            '選択された項目が識別子であったら、キャンセル
            If SelectItem.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If
            '必須項目かどうかをチェック
            If SelectItem.ImageIndex = 1 Then
                MsgBox(SelectItem.Text & "は必須項目のためレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
            Else

                Me.TreeView1.Nodes.Remove(SelectItem)

                '除外したのが空白項目ならば右に追加しない
                If SelectItem.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    Me.TreeView2.Nodes.Add(SelectItem)
                End If

                delDetailInfo(SelectItem.Text)
                SortDetailInfo()
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the selected right-side item to the end of the layout with a default entry (length
    ''' 20, attribute 0). SortDetailInfo then gives it the start right after the previous last node.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            If IsNothing(Me.TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim SelectItem As TreeNode
            SelectItem = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(SelectItem)
            Me.TreeView1.Nodes.Add(SelectItem)
            makeNewDetailInfo(SelectItem.Text)
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected layout node with the one above it and recomputes the starts. Example: an
    ''' identifier (start 1, length 2), A (length 5) and B (length 3) start at 1, 3 and 8; moving B
    ''' up gives B 3 and A 6. Errors are swallowed without a message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim SelectItem As TreeNode
            Dim ItemIndex As Integer
            SelectItem = Me.TreeView1.SelectedNode
            ItemIndex = Me.TreeView1.Nodes.IndexOf(SelectItem)
            If ItemIndex = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(SelectItem)
            Me.TreeView1.Nodes.Insert(ItemIndex - 1, SelectItem)
            ' Reselecting keeps the moved node highlighted, so repeated clicks keep moving the
            ' same node.
            Me.TreeView1.SelectedNode = SelectItem
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the up button; the last node cannot go lower, and resorting recomputes all starts.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim SelectItem As TreeNode
            Dim ItemIndex As Integer
            SelectItem = Me.TreeView1.SelectedNode

            ItemIndex = Me.TreeView1.Nodes.IndexOf(SelectItem)
            If ItemIndex = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(SelectItem)
            Me.TreeView1.Nodes.Insert(ItemIndex + 1, SelectItem)
            Me.TreeView1.SelectedNode = SelectItem
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            ' Remembers the source tree so that the drop handler knows whether the node leaves the
            ' layout or enters it.
            Me.NodeMoveTree = 1
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            Me.NodeMoveTree = 2
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Drop onto the layout tree: a drop on a node inserts at that node's position, and any other
    ''' drop appends.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim DragNode, DropNode As TreeNode
                Dim pt As Point
                Dim ItemIndex As Integer
                ItemIndex = 0

                pt = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                DropNode = CType(sender, TreeView).GetNodeAt(pt)

                DragNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' IndexOf gives -1 when the drop is not on a node. A drop on a node inserts there;
                ' any other drop appends to the end.
                ItemIndex = Me.TreeView1.Nodes.IndexOf(DropNode)
                Me.TreeView2.Nodes.Remove(DragNode)
                If ItemIndex >= 0 Then
                    Me.TreeView1.Nodes.Insert(ItemIndex, DragNode)
                Else
                    Me.TreeView1.Nodes.Add(DragNode)
                End If

                '移動元が木　以外なら詳細情報を追加　追加されたときの戻りもこれでよい
                If NodeMoveTree = 2 Then
                    makeNewDetailInfo(DragNode.Text)
                End If
                SortDetailInfo()
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Drop onto the right tree. For nodes dragged from the layout it applies the same rules as
    ''' btnToR: the identifier stays, required items are refused and filler spaces are discarded.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim DragNode, DropNode As TreeNode
                Dim pt As Point
                Dim ItemIndex As Integer
                ItemIndex = 0

                pt = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                DropNode = CType(sender, TreeView).GetNodeAt(pt)

                DragNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' -1 when the drop point is not on a node, in which case the node is appended
                ' instead of inserted.
                ItemIndex = Me.TreeView2.Nodes.IndexOf(DropNode)

                '識別子の場合は移さない
                If DragNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Exit Sub
                End If
                '必須項目かどうかをチェック
                If NodeMoveTree = 1 AndAlso DragNode.ImageIndex = 1 Then
                    MsgBox(DragNode.Text & "は必須項目のためレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                Me.TreeView1.Nodes.Remove(DragNode)
                If DragNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    If ItemIndex >= 0 Then
                        Me.TreeView2.Nodes.Insert(ItemIndex, DragNode)
                    Else
                        Me.TreeView2.Nodes.Add(DragNode)
                    End If
                End If

                '移動元が表　以外なら詳細情報を削除　削除されたときの戻りもこれでよい
                If NodeMoveTree = 1 Then
                    '空白なら除外ではなく削除
                    delDetailInfo(DragNode.Text)
                    SortDetailInfo()
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' Any drag is accepted as a move; the drop handlers then check that the payload is a
            ' TreeNode.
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

    ''' <summary>
    ''' Enables up and down according to the node's position, locks the edit fields when the
    ''' identifier is selected, and loads the node's details into the fields.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim SelectItem As TreeNode
            Dim SelectIndex As Integer
            SelectItem = Me.TreeView1.SelectedNode
            SelectIndex = Me.TreeView1.Nodes.IndexOf(SelectItem)

            If SelectIndex = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf SelectIndex = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If
            If SelectItem.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Me.txtLength.Enabled = False
                Me.txtFewLen.Enabled = False
                Me.cboAttribute.Enabled = False
            Else
                Me.txtLength.Enabled = True
                Me.txtFewLen.Enabled = True
                Me.cboAttribute.Enabled = True
            End If
            setDispDetailInfo(SelectItem.Text)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します" & vbNewLine & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Save: changes are accepted and the form closes only when setInputXml accepts the layout;
    ''' otherwise the form stays open for correction.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If setInputXml() Then
            ixml.setAcceptChanges()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Copies a node's entry into the edit fields. A key missing from RecordInHash leaves
    ''' DetailHash as Nothing, and the resulting exception closes the form.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Try
            Dim DetailHash As Hashtable
            DetailHash = RecordInHash(strDataText)
            ' Each assignment can fire the edit handlers attached in makeTreeView, and txtLength's
            ' handler rebuilds the whole entry from all four fields. DetailHash still refers to
            ' the entry read above, so the later assignments restore the original decimals and
            ' attribute.
            Me.txtStart.Text = DetailHash.Item(c_ColStart)
            Me.txtLength.Text = DetailHash.Item(c_ColLen)
            Me.txtFewLen.Text = DetailHash.Item(c_ColFewLen)
            Dim att As Integer
            att = DetailHash.Item(c_Colatrr)
            ' Here only attribute 1 unlocks the decimal field, while cboAttribute's handler
            ' unlocks it for any attribute of 1 or more.
            If att = 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If
            Me.cboAttribute.SelectedIndex = att
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します" & vbNewLine & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the attribute in a node's entry, creating a default entry first if none exists. The
    ''' final remove-and-add stores the same Hashtable again under its key.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Try
            Dim DetailHash As New Hashtable
            If Me.RecordInHash.Contains(strDataText) Then
                DetailHash = Me.RecordInHash(strDataText)
            Else
                makeNewDetailInfo(strDataText)
                DetailHash = Me.RecordInHash(strDataText)
            End If

            DetailHash.Item(c_Colatrr) = intAtt

            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, DetailHash)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as setEditDetailInfoAttribute, for the decimal-digit count; starts are not
    ''' recomputed because only lengths move them.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Try
            Dim DetailHash As New Hashtable
            If Me.RecordInHash.Contains(strDataText) Then
                DetailHash = Me.RecordInHash(strDataText)
            Else
                makeNewDetailInfo(strDataText)
                DetailHash = Me.RecordInHash(strDataText)
            End If

            DetailHash.Item(c_ColFewLen) = intFew

            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, DetailHash)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a node's entry with all four values. An existing key is overwritten instead of
    ''' making Hashtable.Add throw.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        Try
            Dim DetailHash As New Hashtable
            DetailHash.Add(c_ColLen, intLen)
            DetailHash.Add(c_ColStart, intStart)
            DetailHash.Add(c_Colatrr, intAtt)
            DetailHash.Add(c_ColFewLen, intFew)
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, DetailHash)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Default entry: length 20, start 9999, attribute 0 and no decimals. The move and add-space
    ''' handlers run SortDetailInfo right after this, which replaces the 9999 start.
    ''' </summary>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Try
            Dim DetailHash As New Hashtable
            DetailHash.Add(c_ColLen, 20)
            DetailHash.Add(c_ColStart, 9999)
            DetailHash.Add(c_Colatrr, 0)
            DetailHash.Add(c_ColFewLen, 0)
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, DetailHash)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Removing a key that is not present does nothing.
    ''' </summary>
    Private Sub delDetailInfo(ByVal strDataText As String)
        Try
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the left tree in display order and gives each node a start of 1 plus the sum of the
    ''' earlier lengths. The identifier is included, so its start depends on what precedes it, and
    ''' setInputXml checks that start later. A node without an entry throws, and the catch closes
    ''' the form.
    ''' </summary>
    Private Sub SortDetailInfo()
        Try
            Dim DetailHash As Hashtable
            Dim StartCount As Integer
            StartCount = 1
            For Each ClickItem As TreeNode In Me.TreeView1.Nodes
                DetailHash = RecordInHash(ClickItem.Text)
                DetailHash.Item(c_ColStart) = StartCount
                StartCount += DetailHash.Item(c_ColLen)
            Next
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '空白追加ボタン
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim SpaceItem As TreeNode
            SpaceNo += 1
            SpaceItem = New TreeNode
            SpaceItem.Text = c_SPACE_NAME & SpaceNo.ToString
            SpaceItem.ImageIndex = IMAGE_BLACK
            SpaceItem.SelectedImageIndex = IMAGE_BLACK
            Me.TreeView1.Nodes.Add(SpaceItem)
            makeNewDetailInfo(SpaceItem.Text)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '項目長可変
    Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim DetailHash As New Hashtable
            If IsNothing(Me.TreeView1.SelectedNode) Then Exit Sub
            setNewDetailInfo(Me.TreeView1.SelectedNode.Text, Me.txtLength.ValueText, Me.txtStart.ValueText, Me.cboAttribute.SelectedIndex, Me.txtFewLen.ValueText)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '少数桁数可変
    Private Sub txtFewLen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            setEditDetailInfoFewLength(Me.TreeView1.SelectedNode.Text, Me.txtFewLen.ValueText)
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '項目属性可変
    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim intAtt As Integer
            setEditDetailInfoAttribute(Me.TreeView1.SelectedNode.Text, Me.cboAttribute.SelectedIndex)

            intAtt = Me.cboAttribute.SelectedIndex
            If intAtt >= 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '入力内容チェックを行う
    '入力したレイアウトをXMLに設定する
    Private Function setInputXml() As Boolean
        Try
            Dim DetailHash As Hashtable
            Dim RecDr, ColDr, LastRecDr As System.Data.DataRow

            Dim RecordEnd As Integer
            RecordEnd = 0

            'まずチェック
            For Each RecLayCheck As TreeNode In Me.TreeView1.Nodes
                DetailHash = Me.RecordInHash(RecLayCheck.Text)
                If RecLayCheck.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    If DetailHash.Item(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" & vbNewLine & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If
                If RecordEnd < (DetailHash.Item(c_ColStart) + DetailHash.Item(c_ColLen)) Then
                    RecordEnd = (DetailHash.Item(c_ColStart) + DetailHash.Item(c_ColLen))
                End If
            Next
            If RecordEnd - 1 > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & vbNewLine & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Existing rows are cleared only after both checks pass, so a refused layout leaves
            ' the stored rows untouched.
            ixml.setRecordDetailClear(RecordNo)

            For Each RecDefine As TreeNode In Me.TreeView1.Nodes
                '識別子や空白ならばXMLに落とさず次に
                If RecDefine.Text.IndexOf(c_IDENT_NAME) < 0 AndAlso RecDefine.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    DetailHash = Me.RecordInHash(RecDefine.Text)
                    LastRecDr = ixml.getRecordDetailNewDr
                    ixml.setRecordDetailRecordNo(LastRecDr, RecordNo)
                    ' The node text (the item name) is used to look up the column row that
                    ' supplies the CSV number.
                    ixml.getColumnDataRow(ColDr, RecDefine.Text)
                    ixml.setRecordDetailCsvNo(LastRecDr, ixml.getCSVno(ColDr))
                    ixml.setRecordDetailColumnLength(LastRecDr, DetailHash.Item(c_ColLen))
                    ixml.setRecordDetailColumnAttribute(LastRecDr, DetailHash.Item(c_Colatrr))
                    ixml.setRecordDetailColumnStart(LastRecDr, DetailHash.Item(c_ColStart))
                    ixml.setRecordDetailFewLength(LastRecDr, DetailHash.Item(c_ColFewLen))
                    ixml.SetRecordDetailNewDr(LastRecDr)
                    ixml.setAcceptChanges()
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Function

    '元に戻すボタン
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try

            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            'もとに戻す
            ixml.MyDs = ixmlCopyDs.Copy()
            makeTreeView()
            Me.Refresh()

        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Swallows F4, F5, F6 and F10 by returning True, closes the form on F12, and passes any other
    ''' key on. KeyPreview is turned off while the key is handled and restored in Finally.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            Me.KeyPreview = False
            Select Case keyData
                Case Keys.F4
                    Return True
                Case Keys.F5
                    Return True
                Case Keys.F6
                    Return True
                Case Keys.F10
                    Return True
                Case Keys.F12
                    Me.Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function

End Class

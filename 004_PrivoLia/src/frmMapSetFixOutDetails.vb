''' <summary>
''' A form for editing the field layout of one fixed-length output record. TreeView1 holds the
''' adopted items in output order, and TreeView2 holds the items that are not adopted. RecordInHash
''' maps each node's text to a table of length, start, attribute and fractional length. Every move
''' or edit in TreeView1 ends in SortDetailInfo, which packs the starts back to back from byte 1.
''' makeTreeView builds both trees from oxml and fills gaps with space nodes. ToolBar1 validates the
''' layout and writes it into oxml through setInputXml, while ToolBar2 restores the DataSet snapshot
''' taken in the constructor and rebuilds.
''' </summary>
Public Class frmMapSetFixOutDetails
    Inherits System.Windows.Forms.Form

#Region "宣言"
    ''' <summary>
    ''' ImageList indices for node icons: blue marks data items, black marks space fillers and
    ''' yellow marks the identifier node.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5
    Private info As IT2ShareInfo.clsShareInfo

    ''' <summary>
    ''' Passed to getInOutDefineDr, and the value "PTB" also raises the start and record-length
    ''' limits and selects which CSV numbers are offered.
    ''' </summary>
    Private DataKey As String
    '処理区分
    '1:採用 2:変更
    Private ProcType As Integer = 1 '2:変更
    ''' <summary>
    ''' DataType and InOutType stay at 1 and 2 here and are only passed to getInOutDefineDr.
    ''' </summary>
    Private DataType As Integer = 1 '1:CSV 2:データサイズ
    Private InOutType As Integer = 2    '入出力区分　１：入力　２：出力
    ''' <summary>
    ''' Selects which record's detail rows makeTreeView reads and setInputXml replaces.
    ''' </summary>
    Private RecordNo As Integer
    Private DataTypeName As String
    Private scr As GarleDex.clsScreenCtl
    Private Const DISPLAY_ID As String = "DISP_mapSetFixDetails"
    ''' <summary>
    ''' Replaced by the full window title in OnLoad and then used as the caption of later messages.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetFixDetails"
    Private DataKeyAryLst As ArrayList
    Private IOxml As clsInOutXml
    'アウトプットXML用
    Private IoDr As DataRow
    ''' <summary>
    ''' Held by reference from the caller, so setInputXml and the undo in ToolBar2 change the
    ''' caller's object.
    ''' </summary>
    Private oxml As clsOutputXml
    ''' <summary>
    ''' Copy of oxml.MyDS taken at construction and left unchanged, so ToolBar2 always returns to
    ''' the state before this form opened.
    ''' </summary>
    Private oxmlCopyDs As DataSet
    Private dataName As String
    Private InputUserFile As String
    Private InputDefaultFile As String
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Maps item name to CSV number. Add throws on a repeated name, which makes makeTreeView fail.
    ''' </summary>
    Private DataNameHash As Hashtable
    Private ChangeFlg As Boolean = False
    ''' <summary>
    ''' Keys of the per-item tables stored in RecordInHash.
    ''' </summary>
    Private Const c_ColLen As String = "ColLen"
    Private Const c_ColStart As String = "ColStart"
    Private Const c_Colatrr As String = "ColAttr"
    Private Const c_ColFewLen As String = "ColFewLen"
    ''' <summary>
    ''' Node text of the identifier. Nodes are recognised with IndexOf, so any text containing this
    ''' string counts as the identifier.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Keyed by node text, so item names and space names must be unique for each node to keep its
    ''' own entry.
    ''' </summary>
    Private RecordInHash As Hashtable
    ''' <summary>
    ''' Source tree of the current drag (1 or 2), set in ItemDrag and read by the DragDrop handlers.
    ''' </summary>
    Private NodeMoveTree As Integer
    ''' <summary>
    ''' Counter that makes space names unique. makeTreeView does not reset it, so numbering
    ''' continues after an undo.
    ''' </summary>
    Private SpaceNo As Integer
    Private Const c_SPACE_NAME As String = "+空白"

#End Region
    Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, ByRef paraIOxml As clsInOutXml, ByRef paraOxml As clsOutputXml, ByVal paraRecordNo As Integer)
        MyBase.New()
        '①コントロールへのイベント割付
        '②コントロールの初期化
        InitializeComponent()
        info = paraInfo
        DataKey = paraDataKey
        oxml = paraOxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        ' The snapshot is taken before any edit, which is what makes the ToolBar2 undo possible.
        oxmlCopyDs = oxml.MyDS.Copy
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' Screen settings are read from a file named after DISPLAY_ID in the chain's XML
            ' folder.
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If
            ' Looks up the output definition row for DataKey, then its name, which appears in the
            ' title and in txtDataName.
            IOxml.getInOutDefineDr(IoDr, DataKey, DataType, InOutType)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "出力"

            Me.Text = scr.getMyTitle & "【" & dataName & "】" & "【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text
            '見やすくする
            scr.setSimpleObjectProperty(Me.lblL)
            scr.setSimpleObjectProperty(Me.lblR)
            scr.setSimpleObjectProperty(Me.btnDown)
            scr.setSimpleObjectProperty(Me.btnToL)
            scr.setSimpleObjectProperty(Me.btnToR)
            scr.setSimpleObjectProperty(Me.btnUp)
            ' "PTB" layouts allow starts and record lengths up to 9999.
            If DataKey = "PTB" Then
                Me.txtRecLen.MaxValue = 9999
                Me.txtStart.MaxValue = 9999
            End If
            ' If the trees cannot be built, the form is disposed instead of being shown half
            ' filled.
            If Not makeTreeView() Then
                Me.Dispose()
            End If
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds both trees and RecordInHash from oxml and returns False after showing the error.
    ''' The identifier and each item in this record's layout are collected by start byte, sorted,
    ''' and added to TreeView1 with space nodes covering the gaps.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Try
            Dim Alst As New ArrayList
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()
            Dim DName As String
            Dim flag As Integer
            Dim subflag As Integer
            Dim NewNode As New TreeNode
            Dim dr As DataRow
            Dim AlstKey As New ArrayList
            Dim cHash As New Hashtable
            Dim startNo As Integer
            Dim sortList As New ArrayList
            Dim objSel As New TreeNode
            DataNameHash = New Hashtable
            Dim genDr As DataRow
            Dim foundDr As DataRow
            Dim subKey As Integer
            Dim sNo As Integer
            Dim subAlstKey As New ArrayList


            ' Header values of record RecordNo fill the identifier, record length and record name
            ' fields.
            oxml.getRecordInfoDr(genDr, RecordNo)
            txtIdent.Text = oxml.getRecordInfoIdent(genDr)
            txtRecLen.Text = CStr(oxml.getRecordInfoLength(genDr))
            txtDataName.Text = dataName
            txtRecordName.Text = oxml.getRecordInfoName(genDr)
            ' The maps and the change flag are reset, so this method can also serve as a full
            ' reload after an undo.
            RecordInHash = New Hashtable
            tmpDr = Nothing
            ChangeFlg = False
            ' The edit handlers are detached while the lists are rebuilt and attached again at the
            ' end. Removing them first also keeps repeated calls from stacking duplicate
            ' subscriptions.
            RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged
            objSel = New TreeNode
            objSel.Text = c_IDENT_NAME
            objSel.ImageIndex = IMAGE_YELLO
            objSel.SelectedImageIndex = IMAGE_YELLO
            ' The identifier gets its byte length and start from oxml's basic settings, with
            ' attribute 0 and fractional length 0.
            setNewDetailInfo(c_IDENT_NAME, oxml.getFixBasicIdentByte, oxml.getFixBasicIdentStartByte, 0, 0)
            ' cHash maps start byte to node. Two items with the same start make Add throw, so the
            ' build fails.
            cHash.Add(oxml.getFixBasicIdentStartByte, objSel)
            sortList.Add(oxml.getFixBasicIdentStartByte)
            Dim intu As Integer
            '選択されている項目のCSV番号を取得（規定）
            oxml.getRecordDetailSetCsvNoList(AlstKey, RecordNo)
            '選択されている項目のCSV番号を取得（規定）
            oxml.getRecordDetailSetCsvNoList(subAlstKey)
            '使っていたかどうかにかかわらず、とにかく全部もらってくる
            If DataKey = "PTB" Then
                ' "PTB" offers only the CSV numbers returned by getUserUsedCsvNoAndNoSet, while
                ' other keys offer every CSV number.
                Alst = oxml.getUserUsedCsvNoAndNoSet
            Else
                Alst = oxml.getUserAllCsvNo
            End If

            ' Each item takes one of three paths: in this record's layout it is placed by its
            ' start, in subAlstKey only it is shown in neither tree, and otherwise it goes to
            ' TreeView2.
            For intu = 0 To Alst.Count - 1
                'DataRow取得（初め）
                oxml.getColumnDataRow(dr, CInt(Alst(intu)))
                'データ名取得
                DName = oxml.getItemName(dr)
                '存在フラグ取得（規定、使ってない、使っていない）
                flag = oxml.getUserUsed(dr)
                '規定、使ってない、使っていないすべてを項目リストに入れる
                NewNode = New TreeNode
                DataNameHash.Add(DName, Alst(intu))
                NewNode.ImageIndex = IMAGE_BLUE
                NewNode.SelectedImageIndex = IMAGE_BLUE
                'Node作成（ノード名はデータ名）
                NewNode.Text = DName
                If AlstKey.Contains(Alst(intu)) Then
                    'レイアウト定義に設定はある場合は
                    'Rowの作成
                    If oxml.getRecordDetailDr(foundDr, CInt(Alst(intu))) = False Then
                    End If
                    '長さ、少数桁、文字属性を設定
                    setNewDetailInfo(DName, oxml.getRecordDetailColumnLength(foundDr), oxml.getRecordDetailColumnStart(foundDr), oxml.getRecordDetailColumnAttribute(foundDr), oxml.getRecordDetailFewLength(foundDr))
                    'Key=設定開始開場
                    'Keeyに入れるものは位置とNode

                    cHash.Add(oxml.getRecordDetailColumnStart(foundDr), NewNode)
                    ' Start bytes are collected so the layout can be rebuilt in byte order
                    ' whatever order the CSV numbers come in.
                    sortList.Add(oxml.getRecordDetailColumnStart(foundDr))

                ElseIf subAlstKey.Contains(Alst(intu)) Then

                Else
                    'レイアウト定義に設定はない場合は
                    '非採用項目に追加
                    TreeView2.Nodes.Add(NewNode)

                End If
            Next
            ' startNo is the next byte expected. A sorted start beyond it becomes a space node
            ' covering the gap. For example, identifier at 1 with length 2 followed by an item at
            ' 5 gives a space of length 2 at start 3.
            startNo = 1
            subKey = 1
            Dim objDt As Hashtable
            Dim objNodeTree2 As TreeNode
            sortList.Sort()
            Dim strKey As String
            For intKey As Integer = 0 To sortList.Count - 1
                subKey = CType(sortList(intKey), Integer)
                If subKey <> startNo Then
                    Dim objNewSpace As TreeNode
                    Me.SpaceNo += 1
                    objNewSpace = New TreeNode
                    objNewSpace.Text = c_SPACE_NAME + Me.SpaceNo.ToString
                    objNewSpace.ImageIndex = IMAGE_BLACK
                    objNewSpace.SelectedImageIndex = IMAGE_BLACK
                    TreeView1.Nodes.Add(objNewSpace)
                    setNewDetailInfo(objNewSpace.Text, subKey - startNo, startNo, 0, 0)
                End If
                ' The length of the item just placed moves startNo past its last byte.
                objDt = CType(RecordInHash.Item(CType(cHash.Item(sortList(intKey)), TreeNode).Text), Hashtable)
                startNo = CInt(subKey + objDt.Item(c_ColLen))
                objNodeTree2 = CType(cHash.Item(sortList(intKey)), TreeNode)
                TreeView1.Nodes.Add(objNodeTree2)
            Next
            AddHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            AddHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            AddHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged
            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the selected layout item to the unadopted list. The identifier cannot be moved, and
    ''' space nodes are discarded rather than kept in TreeView2.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim selNode As TreeNode
            selNode = TreeView1.SelectedNode
            If selNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If
            TreeView1.Nodes.Remove(selNode)
            If selNode.Text.IndexOf(c_SPACE_NAME) >= 0 Then
            Else
                TreeView2.Nodes.Add(selNode)
            End If
            ' The item's entry is dropped and the rest are repacked, so the following items move
            ' up by its length.
            Me.delDetailInfo(selNode.Text)
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected unadopted item to the end of the layout.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim selNode As TreeNode
            selNode = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(selNode)
            TreeView1.Nodes.Add(selNode)
            ' The new entry starts with the defaults from makeNewDetailInfo (length 20), and
            ' SortDetailInfo then gives it the start after the last item.
            makeNewDetailInfo(selNode.Text)

            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected item one place up. Reordering changes only starts, which SortDetailInfo
    ''' recomputes. Errors here are ignored without a message.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim selNode As TreeNode
            selNode = TreeView1.SelectedNode
            Dim idx As Integer
            idx = TreeView1.Nodes.IndexOf(selNode)
            If idx = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If
            TreeView1.Nodes.Remove(selNode)
            TreeView1.Nodes.Insert(idx - 1, selNode)
            TreeView1.SelectedNode = selNode
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected item one place down, the mirror of the btnUp handler.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim selNode As TreeNode
            selNode = TreeView1.SelectedNode
            Dim idx As Integer
            idx = TreeView1.Nodes.IndexOf(selNode)
            If idx = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If
            TreeView1.Nodes.Remove(selNode)
            TreeView1.Nodes.Insert(idx + 1, selNode)
            TreeView1.SelectedNode = selNode
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the source tree before the drag begins, because the drop handlers behave differently
    ''' for reordering and for moving between trees.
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

    ''' <summary>
    ''' A drop on the layout list inserts the node before the node under the pointer.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim trvSender As TreeView
                Dim selnode As TreeNode
                Dim currentNode As TreeNode
                Dim popPt As New Point
                trvSender = CType(sender, TreeView)
                ' Drag coordinates are screen based and must be converted before GetNodeAt.
                popPt = trvSender.PointToClient(New Point(e.X, e.Y))
                currentNode = trvSender.GetNodeAt(popPt)
                selnode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim targetIndex As Integer
                targetIndex = 0
                targetIndex = TreeView1.Nodes.IndexOf(currentNode)
                TreeView2.Nodes.Remove(selnode)
                ' A drop on empty space (IndexOf gives -1) appends at the end.
                If targetIndex >= 0 Then
                    TreeView1.Nodes.Insert(targetIndex, selnode)
                Else
                    TreeView1.Nodes.Add(selnode)
                End If
                ' Only a node coming from TreeView2 gets a new default entry. A node reordered
                ' within TreeView1 keeps its existing entry.
                If NodeMoveTree = 2 Then
                    makeNewDetailInfo(selnode.Text)
                End If
                SortDetailInfo()
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' A drop on the unadopted list. The identifier is refused before anything is removed, and
    ''' space nodes are discarded instead of being inserted.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim trvSender As TreeView
                Dim selnode As TreeNode
                Dim currentNode As TreeNode
                Dim popPt As New Point
                trvSender = CType(sender, TreeView)
                popPt = trvSender.PointToClient(New Point(e.X, e.Y))
                currentNode = trvSender.GetNodeAt(popPt)
                selnode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim targetIndex As Integer
                targetIndex = 0
                targetIndex = TreeView2.Nodes.IndexOf(currentNode)
                If selnode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Exit Sub
                End If
                TreeView1.Nodes.Remove(selnode)
                If selnode.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                Else
                    If targetIndex >= 0 Then
                        TreeView2.Nodes.Insert(targetIndex, selnode)
                    Else
                        TreeView2.Nodes.Add(selnode)
                    End If
                End If
                ' The entry is removed only when the node left TreeView1. Reordering within
                ' TreeView2 leaves RecordInHash unchanged.
                If NodeMoveTree = 1 Then
                    delDetailInfo(selnode.Text)
                    SortDetailInfo()
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' Every drag is accepted as a move here. The DragDrop handlers check that the data is a
    ''' TreeNode.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TreeView2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Updates the buttons and detail fields for the selected layout item.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim selNode As TreeNode
            selNode = TreeView1.SelectedNode
            Dim idx As Integer
            idx = TreeView1.Nodes.IndexOf(selNode)
            ' The first position is tested first, so with a single node Up is disabled and Down
            ' stays enabled. btnDown_Click then reports that the node cannot move.
            If idx = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf idx = TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If
            ' The identifier's length, fractional length and attribute are locked, since its start
            ' and size come from the basic settings.
            If selNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Me.txtLength.Enabled = False
                Me.txtFewLen.Enabled = False
                Me.cboAttribute.Enabled = False
            Else
                Me.txtLength.Enabled = True
                Me.txtFewLen.Enabled = True
                Me.cboAttribute.Enabled = True
            End If
            setDispDetailInfo(selNode.Text)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saving commits and closes only when setInputXml succeeds, otherwise the form stays open for
    ''' correction.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If setInputXml() = False Then Exit Sub

        oxml.setAcceptChanges()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows one entry's values in the detail fields. A missing entry throws and closes the form.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Dim objDt As Hashtable
        Try
            objDt = CType(RecordInHash.Item(strDataText), Hashtable)
            Me.txtStart.Text = CStr(objDt.Item(c_ColStart))
            Me.txtLength.Text = CStr(objDt.Item(c_ColLen))
            Me.txtFewLen.Text = CStr(objDt.Item(c_ColFewLen))
            Dim objAtt As Integer
            objAtt = CType(objDt.Item(c_Colatrr), Integer)
            ' Here only attribute 1 unlocks the fractional length, while
            ' cboAttribute_SelectedIndexChanged unlocks it for every index of 1 or more.
            If objAtt = 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If
            ' The stored attribute is used directly as the combo index, so attribute codes must
            ' match the order of the combo items.
            Me.cboAttribute.SelectedIndex = objAtt

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Changes only the attribute of an entry, first creating a default entry if none exists. The
    ''' remove-and-add stores the same table object again.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Dim objDt As Hashtable
        Try
            objDt = New Hashtable
            If RecordInHash.Contains(strDataText) Then
                objDt = CType(RecordInHash.Item(strDataText), Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                objDt = CType(RecordInHash.Item(strDataText), Hashtable)
            End If
            objDt.Item(c_Colatrr) = intAtt
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, objDt)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as setEditDetailInfoAttribute, applied to the fractional length.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Dim objDt As Hashtable
        Try
            objDt = New Hashtable
            If RecordInHash.Contains(strDataText) Then
                objDt = CType(RecordInHash.Item(strDataText), Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                objDt = CType(RecordInHash.Item(strDataText), Hashtable)
            End If
            objDt.Item(c_ColFewLen) = intFew
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, objDt)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole entry for a node with the given values. For nodes in TreeView1 the start
    ''' is overwritten by the next SortDetailInfo.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        Dim objDt As Hashtable
        Try
            objDt = New Hashtable
            objDt.Add(c_ColLen, intLen)
            objDt.Add(c_ColStart, intStart)
            objDt.Add(c_Colatrr, intAtt)
            objDt.Add(c_ColFewLen, intFew)
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, objDt)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Dim objDt As Hashtable
        Try
            objDt = New Hashtable
            ' Default entry: length 20, attribute 0, fractional length 0. Start 9999 is only a
            ' placeholder until SortDetailInfo assigns the real start.
            objDt.Add(c_ColLen, 20)
            objDt.Add(c_ColStart, 9999)
            objDt.Add(c_Colatrr, 0)
            objDt.Add(c_ColFewLen, 0)
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, objDt)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A missing key is ignored.
    ''' </summary>
    Private Sub delDetailInfo(ByVal strDataText As String)
        Try
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Assigns starts in TreeView1 order, each one just after the previous item. For example,
    ''' identifier length 2, item length 20 and space length 3 get starts 1, 3 and 23. Every node in
    ''' TreeView1 needs an entry, otherwise the lookup fails and the form closes.
    ''' </summary>
    Private Sub SortDetailInfo()
        Dim objNodeTree2 As TreeNode
        Dim objDt As Hashtable
        Dim startNo As Integer
        Try
            startNo = 1
            For Each objNodeTree2 In TreeView1.Nodes
                objDt = CType(RecordInHash.Item(objNodeTree2.Text), Hashtable)
                objDt.Item(c_ColStart) = startNo
                startNo = CInt(startNo + objDt.Item(c_ColLen))
            Next
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Adds a new space node with the default length 20 at the end of the layout, then repacks.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.SpaceNo += 1
            Dim objNewSpace As TreeNode
            objNewSpace = New TreeNode
            objNewSpace.Text = c_SPACE_NAME + Me.SpaceNo.ToString
            objNewSpace.ImageIndex = IMAGE_BLACK
            objNewSpace.SelectedImageIndex = IMAGE_BLACK
            TreeView1.Nodes.Add(objNewSpace)
            makeNewDetailInfo(objNewSpace.Text)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objDt As New Hashtable
            ' Rebuilds the whole entry from the four controls, then repacks, so the lengths of all
            ' following entries shift their starts. Does nothing when no node is selected in TreeView1.
            If Me.TreeView1.SelectedNode Is Nothing Then Exit Sub
            ' A value that CInt cannot convert throws, and the handler closes the form.
            setNewDetailInfo(Me.TreeView1.SelectedNode.Text, CInt(Me.txtLength.ValueText), CInt(Me.txtStart.ValueText), Me.cboAttribute.SelectedIndex, CInt(Me.txtFewLen.ValueText))
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' There is no selected-node check here, so with nothing selected the exception path
            ' runs and the form closes.
            setEditDetailInfoFewLength(Me.TreeView1.SelectedNode.Text, CInt(Me.txtFewLen.ValueText))
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            setEditDetailInfoAttribute(Me.TreeView1.SelectedNode.Text, Me.cboAttribute.SelectedIndex)
            ' Index 0 locks the fractional length field, and any higher index unlocks it.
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

    ''' <summary>
    ''' Validates the layout in one pass, then replaces this record's detail rows in oxml in a
    ''' second pass. An exception closes the form, and the function returns its default False.
    ''' </summary>
    Private Function setInputXml() As Boolean
        Dim OutputerInfo As Hashtable
        Dim OutputDr As DataRow
        Dim recorddr As DataRow
        Try
            Dim itemCount As Integer = 1
            Dim MaxLen As Integer = 0
            Dim nodeTree As TreeNode
            For Each nodeTree In TreeView1.Nodes
                OutputerInfo = CType(RecordInHash.Item(nodeTree.Text), Hashtable)
                If nodeTree.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    ' After repacking, the identifier must still sit at the configured start. For
                    ' example, with a configured start of 1, moving a 20-byte item above it gives
                    ' it start 21, and the save is rejected.
                    If OutputerInfo.Item(c_ColStart) <> oxml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If
                ' MaxLen ends one past the last byte used.
                If MaxLen < OutputerInfo.Item(c_ColStart) + OutputerInfo.Item(c_ColLen) Then
                    MaxLen = CInt(OutputerInfo.Item(c_ColStart) + OutputerInfo.Item(c_ColLen))
                End If
            Next
            ' For example, a record length of 100 with the last item at start 81 and length 20
            ' gives MaxLen 101, and 100 is not over 100, so it is accepted.
            If MaxLen - 1 > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            ' All existing detail rows of this record are removed before the rows from the current
            ' layout are added.
            oxml.setRecordDetailClear(RecordNo)
            For Each nodeTree In TreeView1.Nodes
                If nodeTree.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Continue For
                End If
                ' Spaces are not saved as rows. They survive only as gaps between starts, which
                ' makeTreeView turns back into space nodes.
                If nodeTree.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                    Continue For
                End If
                OutputerInfo = CType(RecordInHash.Item(nodeTree.Text), Hashtable)
                OutputDr = oxml.getRecordDetailNewDr
                oxml.setRecordDetailRecordNo(OutputDr, RecordNo)
                ' The column row is found by item name here, because the node text is the item
                ' name.
                oxml.getColumnDataRow(recorddr, nodeTree.Text)
                oxml.setRecordDetailCsvNo(OutputDr, oxml.getCSVno(recorddr))
                oxml.setRecordDetailColumnLength(OutputDr, CStr(OutputerInfo.Item(c_ColLen)))
                oxml.setRecordDetailColumnAttribute(OutputDr, CStr(OutputerInfo.Item(c_Colatrr)))
                oxml.setRecordDetailColumnStart(OutputDr, CInt(OutputerInfo.Item(c_ColStart)))
                oxml.setRecordDetailFewLength(OutputDr, CStr(OutputerInfo.Item(c_ColFewLen)))
                oxml.SetRecordDetailNewDr(OutputDr)
                oxml.setAcceptChanges()
            Next
            Return True
        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation, then puts a fresh copy of the construction snapshot back into oxml,
    ''' so the snapshot itself stays unchanged for later undos.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
            oxml.MyDS = oxmlCopyDs.Copy
            ' The trees are rebuilt from the restored data, and this also resets RecordInHash and
            ' ChangeFlg.
            makeTreeView()
            Me.Refresh()
        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub
End Class

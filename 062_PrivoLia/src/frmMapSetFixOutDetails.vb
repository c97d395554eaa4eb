' Edits the fixed-length output layout of one record: TreeView1 holds the placed fields in byte
' order, and TreeView2 holds items that can still be placed. makeTreeView reads the record from
' oxml into both trees and into RecordInHash, which maps each node's text to its length, start,
' attribute and few-length values. Moves, additions, removals and length edits update RecordInHash
' and then call SortDetailInfo, which reassigns starts from the current tree order. The first
' toolbar validates the layout and writes it back through setInputXml; the second restores the
' DataSet copied in the constructor and rebuilds. Node text is the shared key, and identifier and
' spacer nodes are recognised by the name constants contained in it.
Imports System.IO
Imports GarleDex.clsScreenCtl
Imports IT2ShareInfo
Imports WeldeVio
Imports ZenmeRa
Imports IT2logger
Imports IT2History

Public Class frmMapSetFixOutDetails

    ''' <summary>
    ''' Image list indexes given to nodes: blue for items, black for spacer nodes, yellow for the
    ''' identifier node.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    Private info As IT2ShareInfo.clsShareInfo
    Private DataKey As String
    Private ProcType As Integer = 1
    Private DataType As Integer = 1
    Private InOutType As Integer = 2
    Private RecordNo As Integer
    Private DataTypeName As String
    Private scr As GarleDex.clsScreenCtl

    ' 自身のフォーム名称
    Private Const DISPLAY_ID As String = "DISP_mapSetFixDetails"
    ''' <summary>
    ''' Replaced in OnLoad by the full window title and then used as the caption of later messages.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetFixDetails"

    ' 画面側の変数定義
    Private DataKeyAryLst As System.Collections.ArrayList

    Private IOxml As clsInOutXml
    Private IoDr As System.Data.DataRow
    Private oxml As clsOutputXml
    ''' <summary>
    ''' Snapshot of oxml's DataSet taken when the form is built. The undo toolbar copies it back, so
    ''' undo returns to the state at opening, not to the last save.
    ''' </summary>
    Private oxmlCopyDs As System.Data.DataSet

    Private dataName As String
    Private InputUserFile As String
    Private InputDefaultFile As String
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Maps item name to CSV number and is filled by makeTreeView. A repeated name makes
    ''' Hashtable.Add throw, which ends the rebuild with a message and a False result.
    ''' </summary>
    Private DataNameHash As System.Collections.Hashtable

    ''' <summary>
    ''' Set True by the move buttons and both drag-drops, and reset each time makeTreeView rebuilds
    ''' the trees.
    ''' </summary>
    Private ChangeFlg As Boolean = False

    ''' <summary>
    ''' Keys of the per-item Hashtable stored in RecordInHash; setNewDetailInfo and
    ''' makeNewDetailInfo create all four together.
    ''' </summary>
    Private Const c_ColLen As String = "ColLen"
    Private Const c_ColStart As String = "ColStart"
    Private Const c_Colatrr As String = "ColAttr"
    Private Const c_ColFewLen As String = "ColFewLen"
    ''' <summary>
    ''' Text of the identifier node. Checks use IndexOf, so any node text containing it is treated
    ''' as the identifier.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Maps node text to its per-item Hashtable. Each node in TreeView1 needs an entry, because
    ''' SortDetailInfo and setInputXml read one for every node and fail on a missing key.
    ''' </summary>
    Private RecordInHash As System.Collections.Hashtable

    ''' <summary>
    ''' Tree a drag started from, 1 or 2. ItemDrag sets it, and the DragDrop handlers read it to
    ''' decide whether an entry is created or deleted.
    ''' </summary>
    Private NodeMoveTree As Integer
    ''' <summary>
    ''' Numbering for spacer names. It is only ever incremented, including across rebuilds, so each
    ''' spacer added during the form's life gets a distinct name and its own RecordInHash key.
    ''' </summary>
    Private SpaceNo As Integer
    Private Const c_SPACE_NAME As String = "+空白"


    ''' <summary>
    ''' Only stores the shared objects; the screen settings and trees are filled later in OnLoad.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, _
                    ByRef paraIOxml As clsInOutXml, ByRef paraOxml As clsOutputXml, _
                    ByVal paraRecordNo As Integer)

        MyBase.New()
        '------------------------------------------------------------------------------------------
        ' 下記のInitializeComponent メソッド呼び出しは、Windows フォーム デザイナで
        ' 必要なため、変更しないでください。
        '------------------------------------------------------------------------------------------
        Me.InitializeComponent()

        ' 変数初期化
        info = paraInfo
        DataKey = paraDataKey
        oxml = paraOxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        ' DataSet.Copy duplicates schema and data, so later edits to oxml do not reach this
        ' snapshot.
        oxmlCopyDs = oxml.MyDS.Copy()
    End Sub

    ''' <summary>
    ''' Sets up screen control from the chain XML and applies the OEM look when flagged. It then
    ''' reads the data name, builds the title and finally fills the trees; the event handlers rely
    ''' on this having run.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            If (info.SYSTEM_OEM_FLG = 1) Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            ' Looks up the in/out definition row for DataKey with the fixed arguments 1 and 2;
            ' dataName is read from that row.
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 2)
            ' パラメータからデータ名とデータ種を取得
            dataName = IOxml.getDataName(IoDr)

            DataTypeName = "出力"

            Me.Text = scr.getMyTitle() & "【" & dataName & "】" & "【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text

            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)

            ' For PTB the record length and start fields accept up to 9999, and makeTreeView also
            ' uses a separate candidate item list.
            If DataKey = "PTB" Then
                txtRecLen.MaxValue = 9999
                txtStart.MaxValue = 9999
            End If

            ' makeTreeView has already shown its own message when it returns False, so the form is
            ' only disposed here.
            If Not makeTreeView() Then
                MyBase.Dispose()
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both trees and RecordInHash from oxml. The identifier and each item placed in this
    ''' record are registered by start byte. Items in neither list go to TreeView2, while items in
    ''' the list filled without a record number but not in this record's list appear in neither
    ''' tree. Starts are then sorted, and any gap before a start is filled with a spacer node.
    ''' Returns False after showing a message if any step throws.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Try
            Dim arrCsvNo As New System.Collections.ArrayList
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()
            Dim name As String
            Dim tvnWork As New TreeNode
            Dim dr As DataRow
            Dim arrStart As New System.Collections.ArrayList
            Dim hsh As New System.Collections.Hashtable
            Dim tvnItem As New TreeNode
            DataNameHash = New System.Collections.Hashtable()
            Dim arrSetUsed As New System.Collections.ArrayList
            Dim arrNoUsed As New System.Collections.ArrayList
            Dim lenDR As DataRow
            Dim recDR As DataRow
            Dim nstart1 As Integer
            Dim nstart As Integer
            Dim tvnNode As TreeNode
            Dim tmpHash As System.Collections.Hashtable

            oxml.getRecordInfoDr(recDR, CStr(RecordNo))

            txtIdent.Text = oxml.getRecordInfoIdent(recDR)
            txtRecLen.Text = oxml.getRecordInfoLength(recDR)
            'Dataname
            txtDataName.Text = dataName
            'Recordname
            txtRecordName.Text = oxml.getRecordInfoName(recDR)

            RecordInHash = New System.Collections.Hashtable()
            tmpDr = Nothing
            ChangeFlg = False

            ' These three handlers are attached only by AddHandler, not by Handles, and
            ' makeTreeView also runs again after undo. Removing them first means each rebuild
            ' leaves each handler attached once; removing a handler that is not attached does
            ' nothing.
            RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Dim NewNode1 As New TreeNode
            NewNode1.Text = c_IDENT_NAME
            NewNode1.ImageIndex = IMAGE_YELLO
            NewNode1.SelectedImageIndex = IMAGE_YELLO
            ' The identifier gets its fixed length and start from oxml, with attribute and
            ' few-length 0.
            setNewDetailInfo(c_IDENT_NAME, oxml.getFixBasicIdentByte(), oxml.getFixBasicIdentStartByte(), 0, 0)
            ' hsh maps a start byte to its node, and arrStart collects the starts for sorting. Two
            ' entries with the same start make hsh.Add throw and the rebuild fail.
            hsh.Add(oxml.getFixBasicIdentStartByte(), NewNode1)
            arrStart.Add(oxml.getFixBasicIdentStartByte())

            ' arrNoUsed receives the CSV numbers placed in this record; arrSetUsed below is filled
            ' by the same call without a record number.
            oxml.getRecordDetailSetCsvNoList(arrNoUsed, RecordNo)

            oxml.getRecordDetailSetCsvNoList(arrSetUsed)

            ' For PTB the candidates come from getUserUsedCsvNoAndNoSet, otherwise from
            ' getUserAllCsvNo.
            If (DataKey = "PTB") Then
                arrCsvNo = oxml.getUserUsedCsvNoAndNoSet()
            Else
                arrCsvNo = oxml.getUserAllCsvNo()
            End If

            For i As Integer = 0 To arrCsvNo.Count - 1

                ' レコード詳細のCSV行番号をもとに詳細項目定義を取得
                oxml.getColumnDataRow(dr, CInt(arrCsvNo(i)))

                ' 項目名の取得
                name = oxml.getItemName(dr)

                ' ユーザーが使用するかしないか
                oxml.getUserUsed(dr)

                tvnWork = New TreeNode
                DataNameHash.Add(name, arrCsvNo(i))

                tvnWork.ImageIndex = IMAGE_BLUE
                tvnWork.SelectedImageIndex = IMAGE_BLUE
                tvnWork.Text = name

                ' An item of this record is registered with its stored length, start, attribute
                ' and few-length; it reaches TreeView1 only through the start loop below.
                If arrNoUsed.Contains(arrCsvNo(i)) Then
                    oxml.getRecordDetailDr(lenDR, CInt(arrCsvNo(i)))
                    setNewDetailInfo(name, oxml.getRecordDetailColumnLength(lenDR), oxml.getRecordDetailColumnStart(lenDR), oxml.getRecordDetailColumnAttribute(lenDR), oxml.getRecordDetailFewLength(lenDR))
                    hsh.Add(oxml.getRecordDetailColumnStart(lenDR), tvnWork)
                    arrStart.Add(oxml.getRecordDetailColumnStart(lenDR))
                ElseIf Not (arrSetUsed.Contains(arrCsvNo(i))) Then
                    TreeView2.Nodes.Add(tvnWork)
                End If
            Next

            ' nstart1 is the first byte not yet covered, starting at 1. Example: identifier start
            ' 1 length 2 and item A start 5 length 3 sort to [1, 5]. At 1 nothing is added and
            ' nstart1 becomes 3. At 5 the gap gives a spacer of length 2 at start 3, then A is
            ' added and nstart1 becomes 8.
            nstart1 = 1
            nstart = 1
            arrStart.Sort()

            For i As Integer = 0 To arrStart.Count - 1
                nstart = CInt(arrStart(i))

                If nstart <> nstart1 Then
                    SpaceNo += 1
                    Dim NewNode As New TreeNode
                    NewNode.Text = c_SPACE_NAME & SpaceNo.ToString
                    NewNode.ImageIndex = IMAGE_BLACK
                    NewNode.SelectedImageIndex = IMAGE_BLACK
                    TreeView1.Nodes.Add(NewNode)
                    setNewDetailInfo(NewNode.Text, nstart - nstart1, nstart1, 0, 0)
                End If

                ' The length comes from the RecordInHash entry of the node registered at this
                ' start.
                tmpHash = CType(RecordInHash(CType(hsh(arrStart(i)), TreeNode).Text), System.Collections.Hashtable)
                nstart1 = CInt(nstart + tmpHash(c_ColLen))
                tvnNode = CType(hsh(arrStart(i)), TreeNode)
                TreeView1.Nodes.Add(tvnNode)

            Next

            ' Reattached once per rebuild to match the removal above.
            AddHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            AddHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            AddHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            makeTreeView = True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            makeTreeView = False
        End Try
    End Function

    ''' <summary>
    ''' Removes the selected item from the layout. The identifier stays, and a spacer is dropped
    ''' entirely instead of moving to TreeView2. The entry is deleted and the following items move
    ''' forward; for example, removing a 3-byte item at start 3 moves the next item from 6 to 3.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            Else
                Dim tmpNode As TreeNode = TreeView1.SelectedNode

                ' 識別子の場合は処理を行わない
                If tmpNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Exit Sub
                End If

                TreeView1.Nodes.Remove(tmpNode)
                If tmpNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    TreeView2.Nodes.Add(tmpNode)
                End If

                delDetailInfo(tmpNode.Text)
                SortDetailInfo()
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the selected item to the end of the layout with a fresh default entry. It therefore
    ''' gets length 20 whatever it had before, and SortDetailInfo gives it the start after the last
    ''' node.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            Else
                Dim tmpNode As TreeNode = TreeView2.SelectedNode
                TreeView2.Nodes.Remove(tmpNode)
                TreeView1.Nodes.Add(tmpNode)
                makeNewDetailInfo(tmpNode.Text)
                SortDetailInfo()
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected node with the one above and recomputes starts. The node is reselected
    ''' after the remove and insert so it stays current for the next click.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            Else
                Dim tmpNode As TreeNode = TreeView1.SelectedNode
                Dim n As Integer = TreeView1.Nodes.IndexOf(tmpNode)

                If n = 0 Then
                    MsgBox("これより上へ設定できません")
                Else
                    TreeView1.Nodes.Remove(tmpNode)
                    TreeView1.Nodes.Insert(n - 1, tmpNode)
                    TreeView1.SelectedNode = tmpNode
                    SortDetailInfo()
                    ChangeFlg = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the up move, one place down; the last node cannot move further.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            Else
                Dim tmpNode As TreeNode = TreeView1.SelectedNode
                Dim n As Integer = TreeView1.Nodes.IndexOf(tmpNode)

                If n = TreeView1.Nodes.Count - 1 Then
                    MsgBox("これより下へ設定できません")
                Else
                    TreeView1.Nodes.Remove(tmpNode)
                    TreeView1.Nodes.Insert(n + 1, tmpNode)
                    TreeView1.SelectedNode = tmpNode
                    SortDetailInfo()
                    ChangeFlg = True
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Records the source tree before starting the drag; DoDragDrop does not return until the drop
    ''' ends.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            NodeMoveTree = 1
            DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            NodeMoveTree = 2
            DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the dragged node in TreeView1 at the node under the cursor. Only a drag from TreeView2
    ''' creates a default entry of length 20. A reorder inside TreeView1 keeps the existing entry,
    ''' and SortDetailInfo then recomputes starts from the new order.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                ' The drop coordinates are in screen space and are converted to the tree's client
                ' space before hit-testing.
                Dim p As Point = (CType(sender, TreeView)).PointToClient(New Point(e.X, e.Y))

                Dim DropNode As TreeNode = (CType(sender, TreeView)).GetNodeAt(p)

                Dim MoveNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                Dim intDropIndex As Integer = 0
                ' IndexOf returns -1 for a drop on empty space, which appends at the end.
                intDropIndex = TreeView1.Nodes.IndexOf(DropNode)

                TreeView2.Nodes.Remove(MoveNode)
                If intDropIndex >= 0 Then
                    TreeView1.Nodes.Insert(intDropIndex, MoveNode)
                Else
                    TreeView1.Nodes.Add(MoveNode)
                End If

                If NodeMoveTree = 2 Then
                    makeNewDetailInfo(MoveNode.Text)
                End If
                SortDetailInfo()
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a node to TreeView2. The identifier is refused, and a spacer is removed without
    ''' being added. The entry is deleted and starts recomputed only for a drag that began in
    ''' TreeView1.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                Dim p As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                Dim DropNode As TreeNode = CType(sender, TreeView).GetNodeAt(p)
                Dim MoveNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim intDropIndex As Integer = 0
                intDropIndex = TreeView2.Nodes.IndexOf(DropNode)

                ' 識別子の場合は処理を行わない
                If MoveNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    Exit Sub
                End If

                TreeView1.Nodes.Remove(MoveNode)

                If MoveNode.Text.IndexOf(c_SPACE_NAME) < 0 Then

                    If intDropIndex >= 0 Then
                        TreeView2.Nodes.Insert(intDropIndex, MoveNode)
                    Else
                        TreeView2.Nodes.Add(MoveNode)
                    End If
                End If

                If NodeMoveTree = 1 Then
                    delDetailInfo(MoveNode.Text)
                    SortDetailInfo()
                End If
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Any drag over either tree is offered as a move; the DragDrop handlers check for a TreeNode
    ''' before acting.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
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
    ''' Enables Up and Down by position; with a single node the first branch applies, so Up is off
    ''' and Down is on. The identifier's fields are locked before its values are shown.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim tmpNode As TreeNode = TreeView1.SelectedNode
            Dim n As Integer = TreeView1.Nodes.IndexOf(tmpNode)

            If n = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf n = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If

            If tmpNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                txtLength.Enabled = False
                txtFewLen.Enabled = False
                cboAttribute.Enabled = False
            Else
                txtLength.Enabled = True
                txtFewLen.Enabled = True
                cboAttribute.Enabled = True
            End If
            ' Showing the values assigns the edit fields, which raises the attached change
            ' handlers and writes the displayed values back into RecordInHash.
            setDispDetailInfo(tmpNode.Text)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The form closes only when setInputXml accepts the layout; on a failed check it stays open
    ''' with the edits intact.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If setInputXml() Then
            oxml.setAcceptChanges()
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Loads the entry of the given node into the edit fields; here only attribute 1 unlocks
    ''' few-length editing.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Dim tmpHash As System.Collections.Hashtable

        Try
            tmpHash = CType(RecordInHash(strDataText), System.Collections.Hashtable)

            txtStart.Text = CType(tmpHash(c_ColStart), String)
            txtLength.Text = CType(tmpHash(c_ColLen), String)
            txtFewLen.Text = CType(tmpHash(c_ColFewLen), String)

            Dim intAttribute As Integer
            intAttribute = CType(tmpHash(c_Colatrr), Integer)
            If intAttribute = 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If

            ' The combo index is the stored attribute code itself, so the combo's item order must
            ' match the codes.
            cboAttribute.SelectedIndex = intAttribute

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the attribute of an entry, creating a default entry first if none exists. The
    ''' Remove and Add re-store the same Hashtable object under its key.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Try
            Dim tmpHash As New System.Collections.Hashtable
            If RecordInHash.Contains(strDataText) Then
                tmpHash = CType(RecordInHash(strDataText), System.Collections.Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                tmpHash = CType(RecordInHash(strDataText), System.Collections.Hashtable)
            End If

            tmpHash(c_Colatrr) = intAtt

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

            RecordInHash.Add(strDataText, tmpHash)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the attribute setter, for the few-length value.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Try
            Dim tmpHash As New System.Collections.Hashtable
            If RecordInHash.Contains(strDataText) Then
                tmpHash = CType(RecordInHash(strDataText), System.Collections.Hashtable)
            Else
                makeNewDetailInfo(strDataText)
                tmpHash = CType(RecordInHash(strDataText), System.Collections.Hashtable)
            End If

            tmpHash(c_ColFewLen) = intFew

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

            RecordInHash.Add(strDataText, tmpHash)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Replaces the whole entry for the node text with the four given values, discarding any
    ''' earlier entry for that text.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        Try
            Dim tmpHash As New System.Collections.Hashtable
            tmpHash.Add(c_ColLen, intLen)
            tmpHash.Add(c_ColStart, intStart)
            tmpHash.Add(c_Colatrr, intAtt)
            tmpHash.Add(c_ColFewLen, intFew)
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, tmpHash)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Default entry for a newly placed item or spacer: length 20, attribute 0, few-length 0, and
    ''' start 9999 as a placeholder that the next SortDetailInfo overwrites.
    ''' </summary>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Try
            Dim tmpHash As New System.Collections.Hashtable
            tmpHash.Add(c_ColLen, 20)
            tmpHash.Add(c_ColStart, 9999)
            tmpHash.Add(c_Colatrr, 0)
            tmpHash.Add(c_ColFewLen, 0)
            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, tmpHash)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A missing key is skipped, so calling this for a node without an entry changes nothing.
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
    ''' Reassigns starts in tree order from byte 1, each node beginning where the previous one ends.
    ''' Example: identifier length 2, item A length 3 and a spacer length 20 get starts 1, 3 and 6.
    ''' Lengths are never changed here, only starts.
    ''' </summary>
    Private Sub SortDetailInfo()
        Try
            Dim tmpHash As System.Collections.Hashtable
            Dim NewLength As Integer = 1
            For Each Node As TreeNode In TreeView1.Nodes
                tmpHash = CType(RecordInHash(Node.Text), System.Collections.Hashtable)
                tmpHash(c_ColStart) = NewLength
                ' The addition works through late binding on the boxed Integer read from the
                ' Hashtable.
                NewLength += tmpHash(c_ColLen)
            Next

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a spacer of default length 20 at the end of TreeView1; its length can then be edited
    ''' like an item's.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            SpaceNo += 1
            Dim tmpNode As New TreeNode
            tmpNode.Text = c_SPACE_NAME & SpaceNo.ToString
            tmpNode.ImageIndex = IMAGE_BLACK
            tmpNode.SelectedImageIndex = IMAGE_BLACK
            TreeView1.Nodes.Add(tmpNode)
            makeNewDetailInfo(tmpNode.Text)
            SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the selected node's entry from all four edit fields and recomputes starts, so the
    ''' start typed in txtStart is overwritten by the tree order. A value that Convert.ToInt32
    ''' cannot convert throws, which shows the message and closes the form.
    ''' </summary>
    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim tmpHash As New System.Collections.Hashtable
            If IsNothing(TreeView1.SelectedNode) Then Exit Sub
            setNewDetailInfo(TreeView1.SelectedNode.Text, Convert.ToInt32(txtLength.ValueText), Convert.ToInt32(txtStart.ValueText), cboAttribute.SelectedIndex, Convert.ToInt32(txtFewLen.ValueText))
            SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, _
            DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the few-length of the selected node; starts do not depend on it, so no resort
    ''' follows.
    ''' </summary>
    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, Convert.ToInt32(txtFewLen.ValueText))

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, _
            DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The selected index is stored as the attribute code, and any index of 1 or more unlocks
    ''' few-length editing.
    ''' </summary>
    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            setEditDetailInfoAttribute(TreeView1.SelectedNode.Text, cboAttribute.SelectedIndex)

            If cboAttribute.SelectedIndex >= 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, _
            DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the layout and writes it into oxml in two passes over TreeView1. Returns True only
    ''' when both checks pass and the write finishes.
    ''' </summary>
    Private Function setInputXml() As Boolean
        Try
            Dim tmpHash As System.Collections.Hashtable
            Dim MaxLength As Integer = 0

            For Each Node As TreeNode In TreeView1.Nodes

                tmpHash = CType(RecordInHash(Node.Text), System.Collections.Hashtable)

                ' The identifier must still sit at its fixed start byte; moving another node above
                ' it shifts its start and fails this check.
                If (Node.Text.IndexOf(c_IDENT_NAME) >= 0) Then
                    If tmpHash(c_ColStart) <> oxml.getFixBasicIdentStartByte() Then
                        MsgBox("識別子が指定された開始位置にありません" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If

                ' MaxLength is one past the last byte used. Example: with record length 10, a last
                ' item at start 7 length 4 gives 11, and 10 is not over 10, so it passes. Start 8
                ' length 4 gives 12 and fails.
                If (MaxLength < tmpHash(c_ColStart) + tmpHash(c_ColLen)) Then
                    MaxLength = tmpHash(c_ColStart) + tmpHash(c_ColLen)
                End If
            Next

            If MaxLength - 1 > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' The record's stored details are cleared only after validation passes. If a check
            ' fails, they stay as they were in oxml.
            oxml.setRecordDetailClear(RecordNo)

            For Each Node As TreeNode In TreeView1.Nodes
                ' Only real items are written; the bytes of the identifier and spacers are implied
                ' by the gaps between the stored starts.
                If Node.Text.IndexOf(c_IDENT_NAME) < 0 AndAlso Node.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    tmpHash = CType(RecordInHash(Node.Text), System.Collections.Hashtable)

                    Dim RecDR As DataRow = oxml.getRecordDetailNewDr()
                    oxml.setRecordDetailRecordNo(RecDR, RecordNo)

                    Dim ColDR As DataRow
                    ' The column row is looked up by the node text, which is the item name.
                    oxml.getColumnDataRow(ColDR, Node.Text)

                    oxml.setRecordDetailCsvNo(RecDR, oxml.getCSVno(ColDR))
                    oxml.setRecordDetailColumnLength(RecDR, CType(tmpHash(c_ColLen), String))
                    oxml.setRecordDetailColumnAttribute(RecDR, CType(tmpHash(c_Colatrr), String))
                    oxml.setRecordDetailColumnStart(RecDR, CType(tmpHash(c_ColStart), Integer))
                    oxml.setRecordDetailFewLength(RecDR, CType(tmpHash(c_ColFewLen), String))
                    ' Each new row is added and committed to oxml before the next node is handled.
                    oxml.SetRecordDetailNewDr(RecDR)
                    oxml.setAcceptChanges()
                End If
            Next

            Return True

        Catch ex As Exception
            ' After the message and Close, the function returns the default False, so ToolBar1
            ' skips its own commit.
            MsgBox("値の設定保持に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try

    End Function

    ''' <summary>
    ''' After confirmation, restores oxml to the constructor snapshot and rebuilds the trees. Copy
    ''' is called again so the snapshot stays untouched for a later undo.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Return
            End If

            oxml.MyDS = oxmlCopyDs.Copy()
            makeTreeView()

            Me.Refresh()

        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub
End Class

' Edits the fixed-width layout of one output record. The left tree holds the fields placed in the
' record, in position order. The right tree holds fields that can still be added. Each left node
' gets a layout entry in RecordInHash, keyed by its text, with length, start, attribute and
' decimal places. makeTreeView builds both trees and the entries from the definition data. Every
' move, reorder or length edit then calls SortDetailInfo to recompute starts from the left tree's
' order, the ToolBar1 save writes the entries back as record detail rows, and ToolBar2 rebuilds
' everything from a DataSet snapshot taken in the constructor.
Imports ZenmeRa
Imports TelteVik
Imports IT2ShareInfo
Imports GarleDex
Imports System.Data
Imports System.Data.SqlClient
Imports IT2Logger
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports WeldeVio.clsCom
Imports IT2History.clsrireki

Public Class FrmV7MapSetFixOutDetails
    Inherits System.Windows.Forms.Form

    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    Private info As clsShareInfo
    Private DataKey As String
    Private ProcType As Integer = 1
    ''' <summary>
    ''' DataType and InOutType are passed with DataKey to getInOutDefineDr to select this screen's
    ''' output definition row.
    ''' </summary>
    Private DataType As Integer = 1
    Private InOutType As Integer = 2
    Private RecordNo As Integer
    Private DataTypeName As String

    Private scr As clsScreenCtl

    Private Const DISPLAY_ID As String = "DISP_mapV7SetFixDetails"
    ''' <summary>
    ''' Replaced in OnLoad by the full window title, so later error boxes show the data name and the
    ''' word for output.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetFixDetails"

    Private DataKeyAryLst As ArrayList

    '--入出力設定XML
    Private IOxml As clsInOutXml
    Private IoDr As DataRow

    '--出力定義XML
    Private oxml As clsOutputXml
    Private oxmlCopyDs As DataSet

    Private dataName As String

    Private InputUserFile As String
    Private InputDefaultFile As String

    Private tmpDr() As DataRow

    ''' <summary>
    ''' Maps each field name to its CSV number. It is filled with Hashtable.Add, so a repeated field
    ''' name throws and makeTreeView reports failure.
    ''' </summary>
    Private DataNameHash As Hashtable
    ''' <summary>
    ''' Cleared when the trees are rebuilt and set by the move, reorder and drag handlers.
    ''' </summary>
    Private ChangeFlg As Boolean = False


    '> ↓----ここを参考にしてレイアウトを作成
    Private Const c_ColLen As String = "ColLen"
    ''' <summary>
    ''' These three constants and c_ColLen are the four keys of every layout Hashtable held in
    ''' RecordInHash. Starts count from 1, as SortDetailInfo assigns them.
    ''' </summary>
    Private Const c_ColStart As String = "ColStart"
    Private Const c_Colatrr As String = "ColAttr"
    Private Const c_ColFewLen As String = "ColFewLen"

    ''' <summary>
    ''' Any node whose text contains this string is handled as the identifier. It cannot be moved to
    ''' the right tree, its length and attribute boxes are disabled, and its start is checked on
    ''' save.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Node text to layout Hashtable. SortDetailInfo and setInputXml look up every left node here
    ''' without checking, so each node placed in the left tree must have an entry.
    ''' </summary>
    Private RecordInHash As Hashtable

    '> ノードが入力か出力をMOVEのどちらかを判別する
    Private NodeMoveTree As Integer

    ''' <summary>
    ''' Suffix counter for space node names. It is never reset, so each new space node gets a name
    ''' not used before in this form's life, and RecordInHash keys stay distinct even across a
    ''' revert rebuild.
    ''' </summary>
    Private SpaceNo As Integer

    ''' <summary>
    ''' Space nodes fill gaps in the layout. They take up positions when starts are computed but are
    ''' never saved as detail rows, and moving one to the right tree discards it.
    ''' </summary>
    Private Const c_SPACE_NAME As String = "+空白"
    '> ↑-------------------

    Public Sub New(ByVal paraInfo As clsShareInfo, _
                    ByVal paraDataKey As String, _
                    ByRef paraIOxml As clsInOutXml, _
                    ByRef paraOxml As clsOutputXml, _
                     ByVal paraRecordNo As Integer)
        ' Keeps the shared definition objects, so saved edits go straight into paraOxml's data.
        ' paraRecordNo names the record whose layout is edited.
        MyBase.new()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.info = paraInfo
        Me.DataKey = paraDataKey
        Me.oxml = paraOxml
        Me.IOxml = paraIOxml
        Me.RecordNo = paraRecordNo

        ' Snapshot taken before any edit. ToolBar2 restores oxml from a copy of it, so the
        ' snapshot itself stays intact for later reverts.
        Me.oxmlCopyDs = oxml.MyDS.Copy()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Try
            ' Screen settings come from the chain's XML for DISPLAY_ID.
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            '> 20070705 落とし込み 追加 -- START
            If info.SYSTEM_OEM_FLG = 1 Then
                ' With the OEM flag set, the icon, background and toolbar images are switched to
                ' the OEM set.
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If
            '> 20070705 落とし込み 追加 -- End 

            Me.IOxml.getInOutDefineDr(Me.IoDr, DataKey, Me.DataType, Me.InOutType)
            ' IoDr, filled by the preceding getInOutDefineDr call, supplies the data name for the
            ' title and the definition file that makeTreeView reads.
            Me.dataName = Me.IOxml.getDataName(Me.IoDr)
            Me.DataTypeName = "出力"

            '''''''画面タイトル設定''''''
            Me.Text = scr.getMyTitle() & "【" & dataName & "】【" & Me.DataTypeName & "】"
            '---エラーメッセージ用に画面名を保持しておく
            Me.DISPLAY_NAME = Me.Text

            scr.setSimpleObjectProperty(Me.lblL)
            scr.setSimpleObjectProperty(Me.lblR)
            scr.setSimpleObjectProperty(Me.btnDown)
            scr.setSimpleObjectProperty(Me.btnToL)
            scr.setSimpleObjectProperty(Me.btnToR)
            scr.setSimpleObjectProperty(Me.btnUp)

            ' For the PTB key the record length and start boxes accept values up to 9999.
            If Me.DataKey = "PTB" Then
                '> 2007/12/03 修正 - ここからーー
                Me.txtRecLen.MaxValue = 9999
                Me.txtStart.MaxValue = 9999
                '> 2007/12/03 修正 - ここまでーー
            End If 

            ' makeTreeView has already shown its own message when it returns False, for example
            ' for a missing definition file, so the form is only disposed here.
            If Me.makeTreeView() = False Then
                Me.Dispose()
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both trees and RecordInHash from the current definition data, at load and after a
    ''' revert. Returns False after showing a message on any failure, including a repeated field
    ''' name or two placed fields with the same start.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Try
            Dim colNoAryLst As New ArrayList()

            Dim colName As String
            Dim userUsed As Integer
            Dim tmpColumnDr As DataRow

            '> ボタンの表示をまずクリア
            Me.TreeView1.Nodes.Clear()
            Me.TreeView2.Nodes.Clear()

            Dim tmpNode As New TreeNode()

            Dim StartAryLst As ArrayList = New ArrayList()
            ' StartHst maps each placed start to its node and StartAryLst holds the same starts
            ' for sorting. Two fields sharing a start make StartHst.Add throw.
            Dim StartHst As Hashtable = New Hashtable()
            Dim IdentNode As New TreeNode()

            '> 20070912 項目名の重複がありえないため、HASHに変更 -- START
            Me.DataNameHash = New Hashtable()

            Dim CsvNoAryLst As ArrayList = New ArrayList()
            Dim RecInCsvNoAryLst As ArrayList = New ArrayList()
            Dim tmpRecordDr As DataRow
            Dim tmpRecDr As DataRow

            '> レコード情報を取得
            Me.oxml.getRecordInfoDr(tmpRecDr, CStr(Me.RecordNo))

            ' The record info row fetched just above fills the header boxes.
            Me.txtIdent.Text = Me.oxml.getRecordInfoIdent(tmpRecDr)

            Me.txtRecLen.Text = CStr(Me.oxml.getRecordInfoLength(tmpRecDr))
            Me.txtDataName.Text = Me.dataname
            Me.txtRecordName.Text = Me.oxml.getRecordInfoName(tmpRecDr)


            ' A fresh table, so entries from an earlier build and any unsaved edits are dropped.
            Me.RecordInHash = New Hashtable()

            '--tmpDrの初期化
            Me.tmpDr = Nothing

            Me.ChangeFlg = False
            ' The definition file named by the IO row is read separately from oxml. Its list of
            ' CSV numbers for this record decides which unplaced fields appear in the right tree.
            Dim XMLPath As String = IO.Path.Combine(Me.info.DIR_CHAIN_XML, Me.IOxml.getDataDefFile(Me.IoDR))
            Dim chkxml As New clsOutputXml(XMLPath)
            If chkxml.initOutputXml() = False Then
                MsgBox("画面起動に失敗しました" & vbNewLine & "入力定義ファイル(DEF)が存在しませんでした", MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
                Return False
            End If
            Dim tmpRecordInCsvNoAryLst As New ArrayList()
            chkxml.getRecordDetailSetCsvNoList(tmpRecordInCsvNoAryLst, Me.RecordNo)


            ' The three change handlers are attached only in this method. Detaching them first
            ' leaves exactly one subscription each when the method runs again on revert.
            RemoveHandler Me.txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler Me.txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Dim IdentCsvNodeNo As New TreeNode()
            IdentCsvNodeNo.Text = c_IDENT_NAME
            IdentCsvNodeNo.ImageIndex = 5
            IdentCsvNodeNo.SelectedImageIndex = 5
            ' The identifier is always placed, with length and start from the basic fixed settings
            ' and with attribute and decimal places 0.
            Me.setNewDetailInfo(c_IDENT_NAME, Me.oxml.getFixBasicIdentByte(), Me.oxml.getFixBasicIdentStartByte(), 0, 0)
            StartHst.Add(Me.oxml.getFixBasicIdentStartByte(), IdentCsvNodeNo)
            StartAryLst.Add(Me.oxml.getFixBasicIdentStartByte())

            ' RecInCsvNoAryLst holds the fields laid out in this record. CsvNoAryLst comes from
            ' the overload without a record number.
            Me.oxml.getRecordDetailSetCsvNoList(RecInCsvNoAryLst, Me.RecordNo)
            Me.oxml.getRecordDetailSetCsvNoList(CsvNoAryLst)

            Dim tmpUserUsedCsvNoAryLst As ArrayList
            ' PTB draws candidate fields from getUserUsedCsvNoAndNoSet, while other keys use
            ' getUserAllCsvNo.
            If Me.DataKey = "PTB" Then
                tmpUserUsedCsvNoAryLst = oxml.getUserUsedCsvNoAndNoSet()
            Else
                tmpUserUsedCsvNoAryLst = oxml.getUserAllCsvNo()
            End If


            For i As Integer = 0 To tmpUserUsedCsvNoAryLst.Count - 1
                oxml.getColumnDataRow(tmpColumnDr, CInt(tmpUserUsedCsvNoAryLst.Item(i)))
                colName = oxml.getItemName(tmpColumnDr)
                userUsed = oxml.getUserUsed(tmpColumnDr)

                Dim tmpNode1 As New TreeNode()


                '> 項目名での重複がありえないので、項目名をキーにHash化する
                Me.DataNameHash.Add(colName, tmpUserUsedCsvNoAryLst.Item(i))

                tmpNode1.ImageIndex = 2
                tmpNode1.SelectedImageIndex = 2
                tmpNode1.Text = colName


                ' A field laid out in this record is placed at its stored start. Otherwise, if it
                ' is in CsvNoAryLst, it appears in neither tree. Failing that, if the definition
                ' file lists it for this record, it goes to the right tree. Any other field is not
                ' shown.
                If RecInCsvNoAryLst.Contains(tmpUserUsedCsvNoAryLst.Item(i)) = True Then
                    If oxml.getRecordDetailDr(tmpRecordDr, CInt(tmpUserUsedCsvNoAryLst.Item(i))) = False Then

                    End If
                    ' The layout entry is copied from the detail row. The node joins the left tree
                    ' later, in start order.
                    Me.setNewDetailInfo(colName, Me.oxml.getRecordDetailColumnLength(tmpRecordDr), Me.oxml.getRecordDetailColumnStart(tmpRecordDr), Me.oxml.getRecordDetailColumnAttribute(tmpRecordDr), Me.oxml.getRecordDetailFewLength(tmpRecordDr))

                    StartHst.Add(Me.oxml.getRecordDetailColumnStart(tmpRecordDr), tmpNode1)
                    StartAryLst.Add(Me.oxml.getRecordDetailColumnStart(tmpRecordDr))

                ElseIf CsvNoAryLst.Contains(tmpUserUsedCsvNoAryLst.Item(i)) = True Then
                ElseIf tmpRecordInCsvNoAryLst.Contains(tmpUserUsedCsvNoAryLst.Item(i)) = True Then
                    Me.TreeView2.Nodes.Add(tmpNode1)


                End If

            Next

            ' Prev is the first position after the previous placed field. Starting it at 1 means
            ' that a first field starting past 1 gets a space node before it.
            Dim tmpStartCounterPrev As Integer = 1
            Dim tmpStartCounterNow As Integer = 1

            StartAryLst.Sort()
            For j As Integer = 0 To StartAryLst.Count - 1

                tmpStartCounterNow = CInt(StartAryLst.Item(j))

                ' When a start differs from Prev, a space node covers the difference. For example,
                ' an identifier at 1 with length 2 gives Prev 3, so a field starting at 6 gets a
                ' space of length 3 at start 3, and Prev then becomes 6 plus that field's length.
                If tmpStartCounterNow <> tmpStartCounterPrev Then
                    Me.SpaceNo += 1
                    Dim tmpNode2 As New TreeNode()
                    tmpNode2.Text = c_SPACE_NAME & Me.SpaceNo.ToString
                    tmpNode2.ImageIndex = 3
                    tmpNode2.SelectedImageIndex = 3
                    Me.TreeView1.Nodes.Add(tmpNode2)
                    Me.setNewDetailInfo(tmpNode2.Text, tmpStartCounterNow - tmpStartCounterPrev, tmpStartCounterPrev, 0, 0)
                End If

                ' The placed node's entry is found by its text and its length advances Prev. CInt
                ' converts whatever type the length was stored as.
                Dim tmpConfig As Hashtable = CType(Me.RecordInHash.Item(CType(StartHst.Item(StartAryLst.Item(j)), TreeNode).Text), Hashtable)

                tmpStartCounterPrev = CInt(tmpStartCounterNow + tmpConfig.Item(c_ColLen))


                Dim Node1 As TreeNode = CType(StartHst.Item(StartAryLst.Item(j)), TreeNode)

                ' Nodes are appended in ascending start order, so the left tree's order matches
                ' position order.
                Me.TreeView1.Nodes.Add(Node1)
            Next

            AddHandler Me.txtLength.TextChanged, AddressOf txtLength_TextChanged
            AddHandler Me.txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            AddHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Return True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves the selected left node out of the layout.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try

            '> 削除をするノードがあるかをチェック
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim Node1 As TreeNode = Me.TreeView1.SelectedNode

            '> 識別子だった場合は削除できない
            If Node1.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Exit Sub
            End If

            ' Once it leaves the left tree, an ordinary field goes to the right tree, while a
            ' space node is simply dropped.
            Me.TreeView1.Nodes.Remove(Node1)

            '> 20070913
            '-- 空白キーワードの場合は、上に戻すのみ（Treeviewから削除しないように）
            If Node1.Text.IndexOf(c_SPACE_NAME) >= 0 Then
            Else 
                Me.TreeView2.Nodes.Add(Node1)
            End If 
            '> 20070913 End

            Me.delDetailInfo(Node1.Text)
            ' With the entry removed, re-sorting closes the gap, so every later field's start
            ' moves down by the removed length.
            Me.SortDetailInfo()
            Me.ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub 

    ''' <summary>
    ''' Appends the selected right node to the end of the left tree with a default layout of length
    ''' 20. The re-sort then gives it the start just after the previous last node.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            '> 削除をするノードがあるかをチェック
            If IsNothing(Me.TreeView2.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim Node2 As TreeNode = Me.TreeView2.SelectedNode

            Me.TreeView2.Nodes.Remove(Node2)
            Me.TreeView1.Nodes.Add(Node2)
            Me.makeNewDetailInfo(Node2.Text)
            Me.SortDetailInfo()
            Me.ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try

            '> 削除をするノードがあるかをチェック
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim Node1 As TreeNode = Me.TreeView1.SelectedNode

            Dim Index1 As Integer = Me.TreeView1.Nodes.IndexOf(Node1)


            ' The first node cannot move up. Otherwise the node swaps with the one above it and
            ' the starts of both are recomputed.
            If Index1 = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If


            Me.TreeView1.Nodes.Remove(Node1)
            Me.TreeView1.Nodes.Insert(Index1 - 1, Node1)
            Me.TreeView1.SelectedNode = Node1

            Me.SortDetailInfo()

            '> 入字インジケータの状態を保管
            Me.ChangeFlg = True

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try

            '> 削除をするノードがあるかをチェック
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim Node1 As TreeNode = Me.TreeView1.SelectedNode

            Dim Index1 As Integer = Me.TreeView1.Nodes.IndexOf(Node1)

            '> 下の階層がないときの処理
            If Index1 = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(Node1)
            Me.TreeView1.Nodes.Insert(Index1 + 1, Node1)
            Me.TreeView1.SelectedNode = Node1

            Me.SortDetailInfo()

            '> 入字インジケータの状態を保管
            Me.ChangeFlg = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records that the drag began in the left tree, so a drop knows the node already has a layout
    ''' entry.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            '> OrderTreeのDragDropを上げたOrdColumnListが取得
            Me.NodeMoveTree = 1
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Records that the drag began in the right tree, so a drop on the left must create a layout
    ''' entry.
    ''' </summary>
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            '> OrderTreeのDragDropを上げる
            Me.NodeMoveTree = 2
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub 

    ''' <summary>
    ''' Drops onto the left tree, inserting before the node under the cursor. GetNodeAt needs client
    ''' coordinates, while e.X and e.Y are screen coordinates.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try

            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                Dim pt As Point
                pt = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

                Dim nd As TreeNode
                Dim TargetNode1 As TreeNode
                nd = CType(sender, TreeView).GetNodeAt(pt)
                TargetNode1 = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                Dim idx As Integer = 0
                idx = Me.TreeView1.Nodes.IndexOf(nd)
                ' TreeNodeCollection.Remove detaches the node from whichever tree owns it, so this
                ' also serves a drag inside the left tree, which then just reorders the node.
                Me.TreeView2.Nodes.Remove(TargetNode1)
                ' An index of 0 or more inserts before the target node. Dropping onto empty space
                ' (index -1) appends at the end.
                If idx >= 0 Then '　：前へ(0～)
                    Me.TreeView1.Nodes.Insert(idx, TargetNode1)
                Else '　：後ろへ（-1)
                    Me.TreeView1.Nodes.Add(TargetNode1)
                End If
                '> 入るインデントでなかった場合、Detail情報をHashへ移る
                If Me.NodeMoveTree = 2 Then 
                    ' Only a node from the right tree needs a new default entry. A node dragged
                    ' within the left tree keeps its entry and the re-sort only moves starts.
                    Me.makeNewDetailInfo(TargetNode1.Text)
                End If
                Me.SortDetailInfo()
                Me.ChangeFlg = True

            End If

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)

        End Try
    End Sub

    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try

            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                Dim pt As Point
                pt = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

                Dim nd As TreeNode
                Dim TargetNode2 As TreeNode
                nd = CType(sender, TreeView).GetNodeAt(pt)
                TargetNode2 = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                Dim idx As Integer = 0 
                idx = Me.TreeView2.Nodes.IndexOf(nd)
                '> 識別子だった場合は削除できない
                If TargetNode2.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    ' The identifier is refused before it is detached, so it stays in the left
                    ' tree.
                    Exit Sub
                End If
                ' Detaches the node from its owner tree. A space node is then not re-added
                ' anywhere, so dropping one here deletes it.
                Me.TreeView1.Nodes.Remove(TargetNode2)

                '> 20070913 空白の処理は　-- Start
                '>  Treeviewから消さないので、下の階層へは下げない
                If TargetNode2.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                Else
                    If idx >= 0 Then '　：前へ(0～)
                        Me.TreeView2.Nodes.Insert(idx, TargetNode2)
                    Else '　：後ろへ（-1)
                        Me.TreeView2.Nodes.Add(TargetNode2)
                    End If
                End If
                '> 20070913 空白の処理は　-- End 

                '> 入るインデントであった場合、Detail情報をHASHに入れる
                If Me.NodeMoveTree = 1 Then
                    ' Only a node from the left tree had an entry. Dropping the entry and
                    ' re-sorting closes its gap, while a reorder within the right tree changes no
                    ' layout.
                    Me.delDetailInfo(TargetNode2.Text)
                    Me.SortDetailInfo()
                End If

                Me.ChangeFlg = True

            End If

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)

        End Try
    End Sub

    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' Accepting Move on enter is what lets DragDrop fire on this tree.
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

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try

            Dim Node1 As TreeNode
            Node1 = Me.TreeView1.SelectedNode
            Dim NodeIndex As Integer
            NodeIndex = Me.TreeView1.Nodes.IndexOf(Node1)
            ' Up and down are enabled by the node's position in the left tree.
            If NodeIndex = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf NodeIndex = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If 

            ' The identifier's length comes from the basic settings, so its length, decimal places
            ' and attribute are not editable here.
            If Node1.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Me.txtLength.Enabled = False
                Me.txtFewLen.Enabled = False
                Me.cboAttribute.Enabled = False
            Else
                Me.txtLength.Enabled = True
                Me.txtFewLen.Enabled = True
                Me.cboAttribute.Enabled = True
            End If

            Me.setDispDetailInfo(Node1.Text)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                   "画面処理を終了します" & vbNewLine & vbNewLine & _
                   ex.Message & vbNewLine & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Clicking any ToolBar1 button runs the save. If validation fails the form stays open; on
    ''' success the changes are accepted and the form closes.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If Me.setInputXml = False Then
            Exit Sub
        End If
        Me.oxml.setAcceptChanges()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows a node's layout entry in the edit boxes.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Try

            Dim tmpdetailInfo As Hashtable
            tmpdetailInfo = CType(Me.RecordInHash.Item(strDataText), Hashtable)

            ' txtStart is filled first. Assigning txtLength.Text can raise txtLength_TextChanged,
            ' which rebuilds the selected node's entry from the boxes, txtStart included.
            Me.txtStart.Text = tmpdetailInfo.Item(c_ColStart)
            Me.txtLength.Text = tmpdetailInfo.Item(c_ColLen)
            Me.txtFewLen.Text = tmpdetailInfo.Item(c_ColFewLen)
            Dim intAtt As Integer = CInt(tmpdetailInfo.Item(c_Colatrr))


            '> 20071012-start-HJN03 Bug番号24-------
            If intAtt = 1 Then
                '> 少数項目を活性(入力)状態にする
                Me.txtFewLen.ReadOnly = False
            Else
                '> 少数項目を非活性(入力不可)状態にする
                Me.txtFewLen.ReadOnly = True
            End If
            '> 20071012-end---------------------------

            Me.cboAttribute.SelectedIndex = intAtt
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します" & vbNewLine & vbNewLine & _
                    ex.Message & vbNewLine & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Try
            Dim config As Hashtable = New Hashtable()
            ' A missing entry is created with defaults before the attribute is set.
            If Me.RecordInHash.Contains(strDataText) = True Then
                config = CType(Me.RecordInHash.Item(strDataText), Hashtable)
            Else
                '> ないときは、新規で追加する
                Me.makeNewDetailInfo(strDataText)
                config = CType(Me.RecordInHash.Item(strDataText), Hashtable)
            End If

            config.Item(c_Colatrr) = intAtt


            ' config is the instance stored in RecordInHash, so the change is already in place.
            ' Removing and re-adding stores the same object again, and starts need no re-sort
            ' because no length changed.
            If Me.RecordInHash.Contains(strDataText) = True Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, config)


        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub 

    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Try
            Dim config As Hashtable = New Hashtable()
            ' Same pattern as the attribute setter, for the decimal places key only.
            If Me.RecordInHash.Contains(strDataText) = True Then
                config = CType(Me.RecordInHash.Item(strDataText), Hashtable)
            Else
                '> ないときは、新規で追加する
                Me.makeNewDetailInfo(strDataText)
                config = CType(Me.RecordInHash.Item(strDataText), Hashtable)
            End If

            config.Item(c_ColFewLen) = intFew


            If Me.RecordInHash.Contains(strDataText) = True Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, config)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a node's whole entry. It is used for fields loaded from the definition, for
    ''' generated spaces and for length edits.
    ''' </summary>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
        Try
            Dim newDetailInfo As New Hashtable()
            newDetailInfo.Add(c_ColLen, intLen)
            newDetailInfo.Add(c_ColStart, intStart)
            newDetailInfo.Add(c_Colatrr, intAtt)
            newDetailInfo.Add(c_ColFewLen, intFew)

            If Me.RecordInHash.Contains(strDataText) = True Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, newDetailInfo)


        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '> デフォルトのレイアウト情報を作成
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Try
            Dim newDetailInfo As New Hashtable()
            ' Length 20 is the default for a newly placed field. Start 9999 is a placeholder that
            ' SortDetailInfo overwrites, so callers run it right afterwards.
            newDetailInfo.Add(c_ColLen, 20)
            newDetailInfo.Add(c_ColStart, 9999)
            newDetailInfo.Add(c_Colatrr, 0)
            newDetailInfo.Add(c_ColFewLen, 0)

            If Me.RecordInHash.Contains(strDataText) = True Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, newDetailInfo)

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '> デフォルトのレイアウト情報を削除
    Private Sub delDetailInfo(ByVal strDataText As String)
        ' A name without an entry is ignored.
        Try
            If Me.RecordInHash.Contains(strDataText) = True Then
                Me.RecordInHash.Remove(strDataText)
            End If

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Gives each left node a start equal to 1 plus the lengths of all nodes above it. For example,
    ''' an identifier of length 2, a field of length 10 and a space of 3 get starts 1, 3 and 13. A
    ''' left node without an entry throws, which shows the message and closes the form.
    ''' </summary>
    Private Sub SortDetailInfo()
        Try
            '> 項目開始位置の設定
            Dim tmpStart As Integer = 1

            '> TreeView1の順序から開始位置を取得し、HASHに設定する
            Dim node As TreeNode
            For Each node In Me.TreeView1.Nodes
                Dim config As Hashtable
                config = CType(Me.RecordInHash.Item(node.Text), Hashtable)

                config.Item(c_ColStart) = tmpStart
                tmpStart = CInt(tmpStart + config.Item(c_ColLen))


            Next
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub 

    '> 20070930 - 開始
    '--空白システムキーワードの追加ボタン押下
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The counter advances first, so the new space name differs from all earlier ones. The
            ' node goes to the end of the left tree with the default length 20.
            Me.SpaceNo += 1

            Dim nd As New TreeNode()

            nd.Text = c_SPACE_NAME & Me.SpaceNo.ToString()
            nd.ImageIndex = 3
            nd.SelectedImageIndex = 3
            Me.TreeView1.Nodes.Add(nd)

            Me.makeNewDetailInfo(nd.Text)
            Me.SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbNewLine & _
                    "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub


    '> SetDetailInfoLength
    Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim newDetailInfo As New Hashtable()
            ' Without a selected node there is no entry to update.
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                Exit Sub
            End If
            ' A length edit rewrites the whole entry from the four boxes and re-sorts, so every
            ' later node's start shifts by the change in length.
            Me.setNewDetailInfo(Me.TreeView1.SelectedNode.Text, _
                                CInt(Me.txtLength.ValueText), CInt(Me.txtStart.ValueText), _
                                Me.cboAttribute.SelectedIndex, CInt(Me.txtFewLen.ValueText))
            Me.SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    '> SetDetailInfoFewLength
    Private Sub txtFewLen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Decimal places do not affect positions, so no re-sort follows.
            Me.setEditDetailInfoFewLength(Me.TreeView1.SelectedNode.Text, _
                                CInt(Me.txtFewLen.ValueText))


        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try

    End Sub

    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The attribute index is stored as shown by the combo box, and positions are not
            ' re-sorted.
            Me.setEditDetailInfoAttribute(Me.TreeView1.SelectedNode.Text, CInt(Me.cboAttribute.SelectedIndex))


            '> 20071012-start-HJN03 Bug番号24-------
            If Me.cboAttribute.SelectedIndex >= 1 Then
                '> 少数項目を活性(入力)状態にする
                Me.txtFewLen.ReadOnly = False
            Else
                '> 少数項目を非活性(入力不可)状態にする
                Me.txtFewLen.ReadOnly = True
            End If
            '> 20071012-end---------------------------


        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the left tree's layout, then replaces this record's detail rows in oxml with one
    ''' row per placed field. Returns False on a failed check.
    ''' </summary>
    Private Function setInputXml() As Boolean
        Try
            Dim bufh As Hashtable
            Dim tmpRecordDetailDr As DataRow
            Dim tmpColumnDr As DataRow

            Dim lengthCnt As Integer = 1
            ' Ends as the largest start plus length among left nodes, which is the first position
            ' past the layout.
            Dim recLen As Integer = 0

            '> コントロールチェック 項目の数と定義の項目を比較してコントロールチェック
            For Each node As TreeNode In Me.TreeView1.Nodes
                bufh = CType(Me.RecordInHash.Item(node.Text), Hashtable)

                '> 識別子か除外定義か否かチェック (BDだったら開始・長さが1？)
                If node.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    '> 識別子の開始位置
                    If bufh.Item(c_ColStart) <> oxml.getFixBasicIdentStartByte() Then
                        ' Because starts come from tree order, the identifier passes only when the
                        ' nodes above it add up to its configured start minus 1. With a configured
                        ' start of 1, for example, it must be first in the tree.
                        MsgBox("識別子が指定された開始位置にありません" & vbNewLine & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If

                End If

                If recLen < bufh.Item(c_ColStart) + bufh.Item(c_ColLen) Then
                    recLen = bufh.Item(c_ColStart) + bufh.Item(c_ColLen)
                End If

            Next

            ' recLen - 1 is the last position used. For example, a last node at 13 with length 3
            ' gives recLen 16, so 15 positions are used: a record length of 15 passes and 14
            ' fails.
            If recLen - 1 > Me.txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & vbNewLine & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Existing rows are cleared only after both checks pass, so a failed check leaves the
            ' definition as it was.
            Me.oxml.setRecordDetailClear(Me.RecordNo)

            For Each node As TreeNode In Me.TreeView1.Nodes
                '識別子は対象外
                If node.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                Else
                    '空白は設定しない
                    If node.Text.IndexOf(c_SPACE_NAME) >= 0 Then
                        Continue For
                    End If
                    ' Only real fields become rows. The field row is looked up by the node's text,
                    ' which is the field name, to obtain its CSV number.
                    bufh = CType(Me.RecordInHash.Item(node.Text), Hashtable)

                    tmpRecordDetailDr = Me.oxml.getRecordDetailNewDr()
                    Me.oxml.setRecordDetailRecordNo(tmpRecordDetailDr, Me.RecordNo)
                    Me.oxml.getColumnDataRow(tmpColumnDr, node.Text)
                    Me.oxml.setRecordDetailCsvNo(tmpRecordDetailDr, Me.oxml.getCSVno(tmpColumnDr))

                    Me.oxml.setRecordDetailColumnLength(tmpRecordDetailDr, CStr(bufh.Item(c_ColLen)))
                    Me.oxml.setRecordDetailColumnAttribute(tmpRecordDetailDr, CStr(bufh.Item(c_Colatrr)))
                    Me.oxml.setRecordDetailColumnStart(tmpRecordDetailDr, CInt(bufh.Item(c_ColStart)))
                    Me.oxml.setRecordDetailFewLength(tmpRecordDetailDr, CStr(bufh.Item(c_ColFewLen)))

                    ' The new row is added and accepted before the next node is handled.
                    Me.oxml.SetRecordDetailNewDr(tmpRecordDetailDr)
                    Me.oxml.setAcceptChanges()

                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)

            Me.Close()
            ' Nothing converts to False for this Boolean result, so the toolbar handler does not
            ' accept changes.
            Return Nothing
        End Try
    End Function
    '----------------------------------------------
    '> ツールバーのボタンクリック
    '>  Close/ もとに戻すボタン
    '----------------------------------------------
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Reverting needs a Yes answer; any other answer leaves the current layout in place.
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            '> 戻す時の処理
            Me.oxml.MyDS = Me.oxmlCopyDs.Copy()
            ' oxml's DataSet has just been restored from a copy of the snapshot. makeTreeView
            ' rebuilds both trees and RecordInHash from it, dropping all unsaved edits.
            Me.makeTreeView()

            Me.Refresh()
        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub 

    '----------------------------------------------
    '   各キー押下動作の設定
    '----------------------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is off while a key is dispatched and is restored in Finally, even when a
            ' case returns early.
            Me.KeyPreview = False
            Select Case keyData
                '> 無効にするキーはここ
                Case Keys.F4, Keys.F5, Keys.F6, Keys.F10
                    ' Returning True marks F4, F5, F6 and F10 as handled, so they do nothing on
                    ' this screen.
                    Return True

                Case Keys.F12
                    ' F12 closes the form. Layout edits held only in RecordInHash are not written
                    ' to oxml.
                    Me.Close()
                    Return True


                Case Else
                    '> 上記以外のキーダウン処理呼び出し
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function 

End Class

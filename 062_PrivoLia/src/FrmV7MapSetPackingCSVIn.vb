' Lets the user edit a CSV input layout: which item columns are read and in what order. OnLoad
' loads the screen and input/output definitions. makeTreeView then builds TreeView1 (used items,
' in CSV order) and TreeView2 (unused items) from the user XML, first creating that file from the
' default file when it is absent. Buttons, double clicks and drag and drop move nodes between the
' trees or reorder them, while chkUseRecord1 to 3 hide or restore each node whose name starts with
' a record keyword held in hKeyword; tnc1 to tnc3 keep those nodes while hidden. SaveInfo
' renumbers the items from the trees and the hidden lists, rebuilds the record detail rows and
' writes the user file, and ChangeFlg tracks unsaved edits for OnClosing.
Option Explicit On
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports IT2ShareInfo
Imports GarleDex
Imports ZenmeRa
Imports IT2Logger
Imports IT2HISTORY
Imports WeldeVio.clsCommon

''' <summary>
''' All handlers share the fields below. makeTreeView must have run (from OnLoad) before any handler
''' or SaveInfo, since they rely on ixml, the file paths and the group lists it fills, and on IoDr
''' set in OnLoad.
''' </summary>
Public Class FrmV7MapSetPackingCSVIn
    Inherits System.Windows.Forms.Form

#Region " 宣言 "

    '*********************************************************************
    '  定数
    '*********************************************************************

    Private Const IMAGE_RED As Integer = 1
    ''' <summary>
    ''' Node images used in this form: index 1 (the IMAGE_RED value) marks a required item that the
    ''' handlers refuse to move out of TreeView1, and index 2 (the IMAGE_BLUE value) marks an
    ''' optional one.
    ''' </summary>
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3

    '*********************************************************************
    '  変数
    '*********************************************************************
    Private info As clsShareInfo
    Private DataKey As String
    Private DataTypeName As String
    Private scr As clsScreenCtl
    ''' <summary>
    ''' Base name of the screen definition XML, resolved under info.DIR_CHAIN_XML in OnLoad.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_mapV7SetCSVPacking"  '表示定義ID定数
    ''' <summary>
    ''' Starts as a short caption and is replaced by the full window title in OnLoad, so message
    ''' boxes raised later in OnLoad carry the data name.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetCSV"
    Private DataKeyAryLst As ArrayList
    Private IOxml As clsInOutXml
    Private IoDr As DataRow
    Private ixml As clsInputXml
    Private dataName As String
    ''' <summary>
    ''' Editable per-user copy of the layout; it is created from InputDefaultFile when missing and
    ''' overwritten by it on reset.
    ''' </summary>
    Private InputUserFile As String
    Private InputDefaultFile As String
    ''' <summary>
    ''' Maps item name to its CSV column number and is rebuilt on each makeTreeView, where a
    ''' repeated item name makes Add throw and the build fail.
    ''' </summary>
    Private DataNameHash As Hashtable   'ノードセットのマップ
    ''' <summary>
    ''' Set by every node move and check-box change and cleared after load, cancel and save;
    ''' OnClosing offers to save while it is True.
    ''' </summary>
    Private ChangeFlg As Boolean = False
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Record number (Integer key 1, 2 or 3) to the RECORD_KEY prefix read from CSV_RECORD_USED; an
    ''' item belongs to a record group when its name starts with that prefix.
    ''' </summary>
    Private hKeyword As New Hashtable

    ''' --- 固定文字列
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST" 'XML
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME" 'XML
    ''' <summary>
    ''' Table and column names in the user XML DataSet: each CSV_RECORD_USED row pairs a REC_NO with
    ''' its USED flag and RECORD_KEY prefix.
    ''' </summary>
    Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"
    Private Const c_REC_NO As String = "REC_NO"
    Private Const c_USED As String = "USED"
    Private Const c_RECORD_KEY As String = "RECORD_KEY"
    ''' --- メッセージ等
    Private Const SELECT_ERR_MSG As String = "出荷梱包内容項目・ＩＴＦ情報項目は両方非表示にはできません" ' 二択以上の場合
    Private Const SELECT_TITLE As String = "利用項目選択"   '利用項目選択時のタイトル

    '使用レコード項目用テンポラリリスト
    Private tnc1 As New ArrayList
    ''' <summary>
    ''' tnc1 to tnc3 hold the nodes of record groups 1 to 3 as built by makeTreeView. They keep the
    ''' nodes while a group is hidden, so InsertNodes can restore them and SaveInfo can still number
    ''' them.
    ''' </summary>
    Private tnc2 As New ArrayList
    Private tnc3 As New ArrayList

#End Region

    ''' <summary>
    ''' info supplies connections, directories and flags, and paraDataKey selects the input/output
    ''' definition row; OnLoad reads both.
    ''' </summary>
    Public Sub New(ByVal paraInfo As clsShareInfo, ByVal paraDataKey As String)

        MyBase.New()

        ''この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.info = paraInfo
        Me.DataKey = paraDataKey

    End Sub

#Region " Form Loadイベント "

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Try
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' With the OEM flag, the toolbar switches to oemImageList, so button 0 takes its image
            ' from there.
            If info.SYSTEM_OEM_FLG = 1 Then
                'OEMの場合左上のアイコンを変更
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            '定義読込
            IOxml = New clsInOutXml
            ' Without the input/output definitions no data key can be resolved, so the form closes
            ' at once.
            If IOxml.initReadXml(info.DIR_CHAIN_XML) = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しません", _
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            'データ種、データ名の取得
            IOxml.getInOutDefineDr(IoDr, Me.DataKey, 1, 1)
            Me.dataName = IOxml.getDataName(IoDr)
            'データ種類取得
            Me.DataTypeName = "入力"
            'タイトル設定
            Me.Text = scr.getMyTitle & _
                     "【" & Me.dataName & "】【" & Me.DataTypeName & "】"
            ' Keeps the full title for messages raised later in OnLoad.
            DISPLAY_NAME = Me.Text


            '各項目にタグを設定
            scr.setSimpleObjectProperty(lblTiTle)
            scr.setSimpleObjectProperty(lblexp)
            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)

            'レイアウト要素を挿入
            scr.setSimpleObjectProperty(Me.btnDown)
            scr.setSimpleObjectProperty(Me.btnToL)
            scr.setSimpleObjectProperty(Me.btnToR)
            scr.setSimpleObjectProperty(Me.btnUp)

            info.setProcHistory(Me.Text, "画面表示", 0)

            '計数一覧の設定
            If Not makeTreeView() Then
                ' makeTreeView has already shown its own error, so the form is disposed instead of
                ' shown.
                Me.Dispose()
            End If

            ' Clears any flag set by check-box events raised while makeTreeView loaded the record
            ' settings.
            ChangeFlg = False
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, DISPLAY_NAME)
            Me.Close()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds both trees from the user XML and returns False after reporting any failure. The
    ''' record keywords and check boxes are loaded before the loop, because GetKeywordCollection and
    ''' IsTreeNodeAdd sort each node by them. Example: with box 2 unchecked, an item whose name
    ''' starts with keyword 2 goes into tnc2 but into neither tree.
    ''' </summary>
    Private Function makeTreeView() As Boolean

        Dim Msg As String = String.Empty

        Try
            '生成済みデータクリア
            Dim csvNoAryLst As New ArrayList
            TreeView1.Nodes.Clear()     '使用する項目
            TreeView2.Nodes.Clear()     '使用しない項目

            Dim tNode As New TreeNode
            DataNameHash = New Hashtable
            tmpDr = Nothing     'ドラッグ編集用テンポラリＤＲ
            ChangeFlg = False   '初期化時に変更フラグをクリア
            ' The group lists are rebuilt from scratch, so nodes from an earlier build are not
            ' restored or saved along with the new ones.
            tnc1.Clear()
            tnc2.Clear()
            tnc3.Clear()
            'ユーザ定義ファイル存在チェック
            InputDefaultFile = IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUserFile = IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            ' On first use the user file is created as a copy of the default file; if the default
            ' is missing, File.Copy throws and the catch reports the failure.
            If IO.File.Exists(InputUserFile) = False Then
                IO.File.Copy(InputDefaultFile, InputUserFile)
            End If
            ixml = New clsInputXml(InputUserFile)
            If ixml.initInputXml() = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, _
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            Dim tmpDs As New DataSet
            ' The helper tables are read from a copy of ixml.MyDs.
            tmpDs = ixml.MyDs.Copy()
            Dim ary As New ArrayList
            ' Items named in INPUT_DATA_MUST are shown as required even when their own must flag
            ' is 0. A failed read yields Nothing, which is replaced by an empty list.
            ary = GetOtherMustInfo(tmpDs)
            If ary Is Nothing Then ary = New ArrayList

            Me.hKeyword.Clear()
            ' Setting the check boxes inside GetUseRecordInfo raises checkBox_CheckedChanged
            ' whenever a value changes. Both trees are empty at this point, so its node moves find
            ' nothing, but it may set ChangeFlg, which OnLoad and the cancel button clear
            ' afterwards.
            GetUseRecordInfo(tmpDs, Me.hKeyword)

            Dim itemName As String
            Dim used As Integer
            Dim must As Integer

#Region " 利用項目/利用しない項目 "

            Dim dr As DataRow

            csvNoAryLst.Clear()
            ' Nodes are appended in the order getUserSetCsvNo returns the column numbers, so that
            ' order becomes TreeView1's starting CSV order.
            csvNoAryLst = ixml.getUserSetCsvNo()

            ' 利用可能項目ＤＲ取得
            For Ctr As Integer = 0 To csvNoAryLst.Count - 1
                ixml.getColumnDataRow(dr, CInt(csvNoAryLst(Ctr)))
                itemName = ixml.getItemName(dr)
                used = ixml.getUserUsed(dr)
                must = ixml.getItemMust(dr)

                ' 初期化
                tNode = New TreeNode

                ' ハッシュに項目名とCSVレイアウトの列番号をセット
                DataNameHash.Add(itemName, csvNoAryLst(Ctr))

                ' A node is red (image 1) when its own must flag is 1 or its name is in the
                ' INPUT_DATA_MUST list; otherwise it is blue (image 2).
                If must = 1 Then
                    ' 必須入力の場合

                    tNode.ImageIndex = 1
                    tNode.SelectedImageIndex = 1
                    tNode.Text = itemName
                Else
                    ' 必須入力以外の場合

                    If ary.Contains(itemName) Then
                        ' 必須設定されている場合はノードを赤くする

                        tNode.ImageIndex = 1
                        tNode.SelectedImageIndex = 1
                        tNode.Text = itemName

                    Else
                        tNode.ImageIndex = 2
                        tNode.SelectedImageIndex = 2
                        tNode.Text = itemName

                    End If
                End If

                ' A used value of 0 sends the node to TreeView2, and any other value sends it to
                ' TreeView1. GetKeywordCollection runs first in both branches, so a node that
                ' IsTreeNodeAdd filters out is still kept in its group list.
                If used = 0 Then

                    ' 使用しない項目をセット
                    GetKeywordCollection(tNode)
                    If IsTreeNodeAdd(tNode) Then
                        TreeView2.Nodes.Add(tNode)
                    End If
                Else
                    ' 使用する項目をセット
                    GetKeywordCollection(tNode)
                    If IsTreeNodeAdd(tNode) Then
                        TreeView1.Nodes.Add(tNode)
                    End If
                End If
            Next

#End Region

            Return True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & Msg & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Return False
        End Try

    End Function

    'レイアウト変更イベント（項目の選択）
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        ' With no selected node, SelectedNode is Nothing and the catch shows the resulting
        ' exception. Required (image 1) nodes stay put; others move to the end of TreeView2.
        Try
            If TreeView1.SelectedNode.ImageIndex = 1 Then '必須項目選択時はOUT不可
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", _
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Else
                Dim node As TreeNode = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(node)
                TreeView2.Nodes.Add(node)
                ChangeFlg = True
            End If
        Catch ex As system.exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'レイアウト変更イベント（項目のボタン選択）
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick

        ' Any node may return to TreeView1. It is appended at the end, so it becomes the last CSV
        ' column until moved.
        Try
            Dim node As TreeNode = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(node)
            TreeView1.Nodes.Add(node)
            ChangeFlg = True
        Catch ex As system.exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '<USE>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToR.Click

        ' Same rule as the double click on TreeView1, with an explicit check for a missing
        ' selection.
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
            Else
                If TreeView1.SelectedNode.ImageIndex = 1 Then '必須項目選択時はOUT不可
                    MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", _
                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
                Else
                    Dim node As TreeNode = TreeView1.SelectedNode
                    TreeView1.Nodes.Remove(node)
                    TreeView2.Nodes.Add(node)
                    ChangeFlg = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '<BACK>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToL.Click

        ' Appends the selected unused node to the end of TreeView1; this direction needs no
        ' required check.
        Try
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
            Else
                Dim node As TreeNode = TreeView2.SelectedNode
                TreeView2.Nodes.Remove(node)
                TreeView1.Nodes.Add(node)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '<UP>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click

        ' Moves the selected used node one place up by removing it and reinserting it at index
        ' minus 1, then reselects it so repeated clicks keep moving the same node. Example: the
        ' node at 3 goes to 2, and at 0 the move is refused. Errors are swallowed without a
        ' message.
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
            Else
                Dim nod As TreeNode = TreeView1.SelectedNode
                Dim nodIndx As Integer = TreeView1.Nodes.IndexOf(nod)
                If nodIndx = 0 Then
                    MsgBox("これより上へ設定できません")
                    Exit Sub
                End If
                TreeView1.Nodes.Remove(nod)
                TreeView1.Nodes.Insert(nodIndx - 1, nod)
                TreeView1.SelectedNode = nod
                ChangeFlg = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    '<DOWN>
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click

        ' Mirror of the Up button: the node at 2 of 5 goes to 3, and at the last index the move is
        ' refused.
        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
            Else
                Dim nod As TreeNode = TreeView1.SelectedNode
                Dim nodIndx As Integer = TreeView1.Nodes.IndexOf(nod)
                If nodIndx = TreeView1.Nodes.Count - 1 Then
                    MsgBox("これより下へ設定できません")
                    Exit Sub
                End If
                TreeView1.Nodes.Remove(nod)
                TreeView1.Nodes.Insert(nodIndx + 1, nod)
                TreeView1.SelectedNode = nod
                ChangeFlg = True
            End If
        Catch ex As Exception
        End Try

    End Sub

    'ドラッグ&ドロップ
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        ' Starts a move drag that carries the TreeNode itself; the drop handlers read it back
        ' under the TreeNode type-name format.
        Try
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            ' Only a dragged TreeNode is accepted; other data is ignored.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim targetPoint As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(targetPoint)
                Dim draggedNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim dropPosition As Integer = 0

                ' This is the index of the node under the pointer. Dropping on empty space gives
                ' -1, which becomes an append at the end.
                dropPosition = TreeView1.Nodes.IndexOf(targetNode)

                If dropPosition = -1 Then
                    dropPosition = TreeView1.Nodes.Count
                End If

                ' A node from TreeView2 is inserted at the drop index. Within TreeView1 the index
                ' was taken before the removal, so dragging down from 0 onto the node at 2 inserts
                ' at 2 of the shortened list, after that node, while dragging up lands before the
                ' target.
                If TreeView2.Nodes.Contains(draggedNode) Then
                    TreeView2.Nodes.Remove(draggedNode)
                    TreeView1.Nodes.Insert(dropPosition, draggedNode)
                Else
                    TreeView1.Nodes.Remove(draggedNode)
                    TreeView1.Nodes.Insert(dropPosition, draggedNode)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim targetPoint As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(targetPoint)
                Dim draggedNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' Required nodes are refused here, which blocks both drags out of TreeView1 and
                ' reordering a required node that already sits in TreeView2.
                If draggedNode.ImageIndex = 1 Then
                    MsgBox(draggedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", _
                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
                Else
                    Dim dropPosition As Integer = 0

                    dropPosition = TreeView2.Nodes.IndexOf(targetNode)

                    If dropPosition = -1 Then
                        dropPosition = TreeView2.Nodes.Count
                    End If

                    ' Same move-or-reorder logic as the TreeView1 drop, applied to TreeView2.
                    If TreeView1.Nodes.Contains(draggedNode) Then
                        TreeView1.Nodes.Remove(draggedNode)
                        TreeView2.Nodes.Insert(dropPosition, draggedNode)
                    Else
                        TreeView2.Nodes.Remove(draggedNode)
                        TreeView2.Nodes.Insert(dropPosition, draggedNode)
                    End If
                    ChangeFlg = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Any drag entering either tree is offered as a move; the type check happens at the drop.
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
    ''' Enables Up and Down from the selected index: the first node disables Up and the last
    ''' disables Down. With a single node, index 0 matches first, so Down stays enabled and the Down
    ''' handler's own bound check refuses the move.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim node As TreeNode = TreeView1.SelectedNode
            Dim nodeIndx As Integer = TreeView1.Nodes.IndexOf(node)

            If nodeIndx = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf nodeIndx = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region " ツールバーボタン押下 "

    ''' <summary>
    ''' Closing goes through OnClosing, which offers to save unsaved changes.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' ユーザー定義を閉じる
            Me.Close()

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub '<-- ToolBar1_ButtonClick
    Private Sub ToolBar3_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        ' Overwriting the user file with the default discards the saved layout before makeTreeView
        ' reads it back, so the trees show the default layout; a failed rebuild closes the form.
        Try
            ' ユーザー定義を初期化する
            If MsgBox("設定情報を導入時の状態に戻します。" & vbCrLf & _
                      "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                ' ユーザー定義を初期状態で生成する
                System.IO.File.Copy(InputDefaultFile, InputUserFile, True)
                ' 画面を都度表示する
                If Not makeTreeView() Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Me.Close()
        End Try
    End Sub '<-- ToolBar3_ButtonClick
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' The button's Tag selects the action: CLR rebuilds the trees from the last saved user
            ' file, discarding unsaved moves, and REC saves. Other tags do nothing. Tag is an
            ' Object, so the comparisons are late bound.
            Dim fncname As Object = e.Button.Tag
            '取消
            If fncname = "CLR" Then
                If MsgBox("変更内容は無効となりますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                    If Not makeTreeView() Then
                        Me.Close()
                    Else
                        ' Reset after a successful rebuild, so check-box events raised during it
                        ' do not count as edits.
                        ChangeFlg = False
                    End If
                End If
                '保存
            ElseIf fncname = "REC" Then
                'データ更新
                If MsgBox("変更内容を保存しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then

                    '保存処理
                    SaveInfo()
                    ' Only reached when SaveInfo did not throw. After a failed save the flag stays
                    ' set, and the catch closes the form, whose OnClosing then asks again.
                    ChangeFlg = False

                End If
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            Me.Close()
        End Try
    End Sub '<-- ToolBar2_ButtonClick

#End Region

#Region " 保存処理 "

    Private Sub SaveInfo()
        ' Writes the edited layout back. Each item gets a new CSV number in one running sequence:
        ' TreeView1 in display order, then TreeView2, then the nodes of each unchecked record
        ' group. Example: 3 used, 2 unused and a hidden group 1 with 2 nodes give 1-3 used, then
        ' 4-5 and 6-7 unused. Each item's record detail row is copied from the old table under its
        ' old CSV number and re-added under the new one.
        Try
            Dim dr As DataRow
            Dim csvNo As Integer = 1
            Me.Cursor = Cursors.WaitCursor

            Dim useItemCSVNo As Integer = 0
            Dim useRecCSVNo As Integer = 0

            Dim drDou As DataRow = Nothing
            Dim newDr As DataRow = Nothing

            Dim tempRecDetDt As DataTable
            ' The detail table is fetched before RecordDetailsClear; the loops below look up each
            ' item's old detail row in it by the old CSV number.
            tempRecDetDt = ixml.getRecordDetailsTable()
            ixml.RecordDetailsClear()

#Region " 利用する項目"

            For Each node As TreeNode In TreeView1.Nodes
                ' 行レコード取得
                ixml.getColumnDataRow(dr, node.Text)

                ' 現在(変更前）のCSVレイアウトを取得
                useItemCSVNo = ixml.getCSVno(dr)
                ' useRecCSVNo and node.Index + 1 are equal in this loop, because csvNo starts at 1
                ' and grows once per TreeView1 node.
                useRecCSVNo = csvNo

                ' 利用する項目に変更
                ixml.setUserUsed(dr, 1)

                ' 出力順を設定
                ixml.setCsvNo(dr, node.Index + 1)

                ' CSVレイアウト同義設定
                ixml.getRecordDetailDrForTempTable(drDou, tempRecDetDt, useItemCSVNo)
                ' The fresh detail row takes every field value of the old one, and only its CSV
                ' number is changed to the running count.
                newDr = Nothing
                newDr = ixml.getRecordDetailNewDr()
                newDr.ItemArray = drDou.ItemArray
                ixml.setRecordDetailCsvNo(newDr, useRecCSVNo)
                ixml.SetRecordDetailNewDr(newDr)

                ' 行レコード番号をインクリメント
                csvNo += 1
            Next

#End Region

#Region " 利用しない項目 "

            ' Unused items continue the sequence after the last used one and get USED 0.
            For Each node As TreeNode In TreeView2.Nodes
                ' 行レコード取得
                ixml.getColumnDataRow(dr, node.Text)

                ' 現在(変更前）のCSVレイアウトを取得
                useItemCSVNo = ixml.getCSVno(dr)
                useRecCSVNo = csvNo

                ' 利用しない項目に変更
                ixml.setUserUsed(dr, 0)

                ' 出力順を設定
                ixml.setCsvNo(dr, csvNo)

                ' CSVレイアウト同義設定
                ixml.getRecordDetailDrForTempTable(drDou, tempRecDetDt, useItemCSVNo)

                newDr = Nothing
                newDr = ixml.getRecordDetailNewDr()
                newDr.ItemArray = drDou.ItemArray
                ixml.setRecordDetailCsvNo(newDr, useRecCSVNo)
                ixml.SetRecordDetailNewDr(newDr)

                ' 行レコード番号をインクリメント
                csvNo += 1
            Next

            ' Nodes of an unchecked group are in neither tree, so they are written from tnc1 as
            ' unused items; a checked group is written only through the tree loops above.
            If Not chkUseRecord1.Checked Then

                For Each node As TreeNode In tnc1
                    ' 行レコード取得
                    ixml.getColumnDataRow(dr, node.Text)

                    ' 現在(変更前）のCSVレイアウトを取得
                    useItemCSVNo = ixml.getCSVno(dr)
                    useRecCSVNo = csvNo

                    ' 利用しない項目に変更
                    ixml.setUserUsed(dr, 0)

                    ' 出力順を設定
                    ixml.setCsvNo(dr, csvNo)

                    ' CSVレイアウト同義設定
                    ixml.getRecordDetailDrForTempTable(drDou, tempRecDetDt, useItemCSVNo)

                    newDr = Nothing
                    newDr = ixml.getRecordDetailNewDr()
                    newDr.ItemArray = drDou.ItemArray
                    ixml.setRecordDetailCsvNo(newDr, useRecCSVNo)
                    ixml.SetRecordDetailNewDr(newDr)

                    ' 行レコード番号をインクリメント
                    csvNo += 1
                Next
            End If

            ' Same handling for the hidden nodes of record group 2.
            If Not chkUseRecord2.Checked Then

                For Each node As TreeNode In tnc2
                    ' 行レコード取得
                    ixml.getColumnDataRow(dr, node.Text)

                    ' 現在(変更前）のCSVレイアウトを取得
                    useItemCSVNo = ixml.getCSVno(dr)
                    useRecCSVNo = csvNo

                    ' 利用しない項目に変更
                    ixml.setUserUsed(dr, 0)

                    ' 出力順を設定
                    ixml.setCsvNo(dr, csvNo)

                    ' CSVレイアウト同義設定
                    ixml.getRecordDetailDrForTempTable(drDou, tempRecDetDt, useItemCSVNo)

                    newDr = Nothing
                    newDr = ixml.getRecordDetailNewDr()
                    newDr.ItemArray = drDou.ItemArray
                    ixml.setRecordDetailCsvNo(newDr, useRecCSVNo)
                    ixml.SetRecordDetailNewDr(newDr)

                    ' 行レコード番号をインクリメント
                    csvNo += 1
                Next

            End If

            ' Same handling for the hidden nodes of record group 3.
            If Not chkUseRecord3.Checked Then

                For Each node As TreeNode In tnc3
                    ' 行レコード取得
                    ixml.getColumnDataRow(dr, node.Text)

                    ' 現在(変更前）のCSVレイアウトを取得
                    useItemCSVNo = ixml.getCSVno(dr)
                    useRecCSVNo = csvNo

                    ' 利用しない項目に変更
                    ixml.setUserUsed(dr, 0)

                    ' 出力順を設定
                    ixml.setCsvNo(dr, csvNo)

                    ' CSVレイアウト同義設定
                    ixml.getRecordDetailDrForTempTable(drDou, tempRecDetDt, useItemCSVNo)

                    newDr = Nothing
                    newDr = ixml.getRecordDetailNewDr()
                    newDr.ItemArray = drDou.ItemArray
                    ixml.setRecordDetailCsvNo(newDr, useRecCSVNo)
                    ixml.SetRecordDetailNewDr(newDr)

                    ' 行レコード番号をインクリメント
                    csvNo += 1
                Next

            End If

#End Region

            ' ixml is saved before the record-use flags are applied; those flags go only into a
            ' copy of its DataSet.
            ixml.SetXmlSave()

            Dim tmpDs As New DataSet
            tmpDs = ixml.MyDs.Copy()
            ' The copy gets the USED flags of CSV_RECORD_USED from the three check boxes and is
            ' then written over InputUserFile, without schema, as the last step.
            SetUseRecordInfo(tmpDs)

            tmpDs.WriteXml(InputUserFile, System.Data.XmlWriteMode.IgnoreSchema)

            Me.Cursor = Cursors.Default

            MsgBox("設定が完了いたしました", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            ' The error goes to the caller's catch. The save button's handler reports it and
            ' closes the form, while OnClosing reports it and cancels the close; in both cases
            ' ChangeFlg stays set.
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Runs for every close path, including F12, the toolbar close button and the error closes.
        Try
            ' If the answer is No, the form closes. A failed save cancels the close.
            If ChangeFlg = True Then
                If MsgBox("設定が変更されています" & vbCrLf & "設定を保存しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                    'データ更新
                    SaveInfo()
                End If
            End If

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            e.Cancel = True
        End Try
    End Sub

    Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet, ByRef keyHash As Hashtable) As Boolean

        ' Reads each CSV_RECORD_USED row. REC_NO 1 to 3 sets the matching check box from USED (0
        ' unchecks, any other number checks), and every row adds REC_NO and RECORD_KEY to keyHash.
        ' A repeated REC_NO makes Add throw and returns False. A missing table also returns False
        ' and leaves hKeyword empty, so no node is filtered.
        Try
            Dim useRecCd As Integer = 0
            Dim recNo As Integer = 0
            Dim recKey As String = String.Empty

            'XMLファイルから利用項目情報取得
            Dim dr() As DataRow = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select()

            If IsNothing(dr) Then
                Return False
            End If

            For i As Integer = 0 To dr.Length - 1 Step 1
                ' A non-numeric USED or REC_NO parses as 0: USED 0 unchecks, and REC_NO 0 matches
                ' no check box but is still added as key 0.
                Integer.TryParse(CType(dr(i)(c_USED), String), useRecCd)
                Integer.TryParse(CType(dr(i)(c_REC_NO), String), recNo)

                Select Case recNo
                    Case 1
                        If useRecCd = 0 Then
                            Me.chkUseRecord1.Checked = False
                        Else
                            Me.chkUseRecord1.Checked = True

                        End If
                    Case 2
                        If useRecCd = 0 Then
                            Me.chkUseRecord2.Checked = False
                        Else
                            Me.chkUseRecord2.Checked = True
                        End If
                    Case 3
                        If useRecCd = 0 Then
                            Me.chkUseRecord3.Checked = False
                        Else
                            Me.chkUseRecord3.Checked = True
                        End If
                End Select

                recKey = CType(dr(i)(c_RECORD_KEY), String)
                keyHash.Add(recNo, recKey)
            Next

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <remarks>取得した必須項目リストはtree1に設定してはいけない</remarks>
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList

        ' Collects MUST_COL_NAME from every INPUT_DATA_MUST row. Any exception, such as a missing
        ' table, yields Nothing, which makeTreeView turns into an empty list.
        Try
            Dim ary As New ArrayList

            'XMLファイルから必須項目情報取得
            Dim dr() As DataRow = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select()

            If IsNothing(dr) Then
                Return Nothing
            End If

            For i As Integer = 0 To dr.Length - 1 Step 1
                ary.Add(CType(dr(i)(c_MUST_COL_NAME), String))
            Next

            Return ary
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Private Function SetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean

        ' Turns the three check boxes into 1 or 0 and writes them into the USED column of the rows
        ' with REC_NO 1, 2 and 3. Each number needs a row: a missing one makes the indexing throw
        ' and the function return False, after the earlier rows were already set.
        Try
            Dim useRecCd(2) As Integer
            Dim recKey As String = String.Empty

            If Me.chkUseRecord1.Checked Then
                useRecCd(0) = 1
            Else
                useRecCd(0) = 0
            End If

            If Me.chkUseRecord2.Checked Then
                useRecCd(1) = 1
            Else
                useRecCd(1) = 0
            End If

            If Me.chkUseRecord3.Checked Then
                useRecCd(2) = 1
            Else
                useRecCd(2) = 0
            End If

            '利用項目情報を設定
            For i As Integer = 1 To 3 Step 1
                ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select("REC_NO='" & i & "'")(0).Item(c_USED) = useRecCd(i - 1)
                ixmlInfoDs.AcceptChanges()
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region


#Region " チェックボックス"


    Private Sub checkBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRecord1.CheckedChanged, chkUseRecord2.CheckedChanged, chkUseRecord3.CheckedChanged

        ' Shared by the three record check boxes, each of which holds its record number as text in
        ' Tag. Unchecking hides the group's nodes through RemoveNodes, and checking appends them
        ' to TreeView1 through InsertNodes.
        Try
            Dim c As CheckBox = DirectCast(sender, CheckBox)
            Dim flg As Boolean = c.Checked
            Dim recNo As Integer = 0
            Integer.TryParse(CType(c.Tag, String), recNo)

            'チェックが外れた場合
            If flg = False Then
                ' Groups 1 and 2 cannot both be unchecked: the box is checked again, which raises
                ' this handler once more with Checked True, and the outer call exits before
                ' touching any nodes.
                Select Case recNo
                    Case 1
                        If Me.chkUseRecord2.Checked = False Then
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, SELECT_TITLE)
                            Me.chkUseRecord1.Checked = True
                            Exit Sub
                        End If
                    Case 2
                        If Me.chkUseRecord1.Checked = False Then
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, SELECT_TITLE)
                            Me.chkUseRecord2.Checked = True
                            Exit Sub
                        End If
                End Select

                RemoveNodes(recNo)
            Else
                '表示時に項目がなければ処理しない
                If Me.TreeView1.Nodes.Count = 0 Then

                Else
                    ' Skipped while TreeView1 is empty, as it is while makeTreeView loads the
                    ' check boxes; there the build loop places the nodes itself.
                    InsertNodes(CInt(recNo))
                End If

            End If

            ' Any completed change, including a re-check, counts as an edit.
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Function IsTreeNodeAdd(ByVal node As TreeNode) As Boolean

        ' Returns False when the node's text starts with the keyword of a record group whose box
        ' is unchecked, otherwise True. Keys are looked up as 1 up to the hash's count. Like
        ' treats the keyword as a pattern, so characters such as ?, # or [ in it act as wildcards.
        Try
            Dim nodeName As String = node.Text
            Dim recNo As Integer

            For recNo = 1 To Me.hKeyword.Count Step 1
                If nodeName Like Me.hKeyword(recNo) & "*" Then
                    Select Case recNo
                        Case 1
                            If Me.chkUseRecord1.Checked Then

                            Else
                                Return False
                            End If
                        Case 2
                            If Me.chkUseRecord2.Checked Then

                            Else
                                Return False
                            End If
                        Case 3
                            If Me.chkUseRecord3.Checked Then

                            Else
                                Return False
                            End If
                    End Select

                End If
            Next recNo

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function RemoveNodes(ByVal recNo As Integer) As Boolean

        ' Drops every node whose text starts with the group's keyword from both trees. The nodes
        ' to keep are gathered first and the collection is rebuilt with AddRange, because removing
        ' from a TreeNodeCollection inside its own For Each would break the enumeration; kept
        ' nodes keep their relative order, and removed ones stay in tnc1 to tnc3.
        Try
            Dim key As String = CType(Me.hKeyword(recNo), String)
            Dim al As New ArrayList

            For Each node As TreeNode In TreeView1.Nodes
                If node.Text Like key & "*" Then

                Else
                    al.Add(node)
                End If
            Next

            Dim ary() As TreeNode
            ary = CType(al.ToArray(GetType(TreeNode)), TreeNode())

            TreeView1.Nodes.Clear()
            TreeView1.Nodes.AddRange(ary)

            al.Clear()

            For Each node As TreeNode In TreeView2.Nodes
                If node.Text Like key & "*" Then

                Else
                    al.Add(node)
                End If
            Next

            Dim ary2() As TreeNode
            ary2 = CType(al.ToArray(GetType(TreeNode)), TreeNode())

            TreeView2.Nodes.Clear()
            TreeView2.Nodes.AddRange(ary2)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function InsertNodes(ByVal recNo As Integer) As Boolean

        ' Appends every node of the group's list to the end of TreeView1, so restored items become
        ' used columns after the existing ones, whichever tree they were in before. A record
        ' number outside 1 to 3 leaves al as Nothing, and the loop's exception makes the function
        ' return False.
        Try
            Dim al As ArrayList

            Select Case recNo
                Case 1
                    al = tnc1
                Case 2
                    al = tnc2
                Case 3
                    al = tnc3
            End Select

            For Each node As TreeNode In al
                TreeView1.Nodes.Add(node)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    Private Function GetKeywordCollection(ByVal node As TreeNode) As Boolean
        ' Adds the node to the list of each record group whose keyword its text starts with, so a
        ' name matching two keywords lands in both lists. Called only from makeTreeView, after
        ' tnc1 to tnc3 were cleared.
        Try
            For i As Integer = 1 To Me.hKeyword.Count Step 1
                If node.Text Like Me.hKeyword(i) & "*" Then

                    Select Case i
                        Case 1
                            Me.tnc1.Add(node)
                        Case 2
                            Me.tnc2.Add(node)
                        Case 3
                            Me.tnc3.Add(node)

                    End Select

                End If

            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region



    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F4, F5, F6 and F10 are consumed and do nothing, F12 closes the form through OnClosing,
        ' and other keys go to the base handling. KeyPreview is off during the call and is set
        ' back on in Finally on every path.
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
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf _
                   & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

            ' Returning Nothing from a Boolean function gives False, so after an error the key
            ' counts as unhandled.
            Return Nothing
        Finally
            Me.KeyPreview = True
        End Try
    End Function

End Class

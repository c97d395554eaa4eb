' Lets the user choose which items of an input data definition go into the CSV layout and in what
' order. Required items are marked with the red image index and cannot be moved out of TreeView1.
' TreeView1 lists items used in the CSV and TreeView2 lists unused ones, and buttons,
' double-clicks and drag and drop move nodes between them. makeTreeView builds both trees from the
' user XML file, creating it from the default file when missing, and three checkboxes hide or show
' the items of each CSV record group by the prefix keywords read from CSV_RECORD_USED. SaveInfo
' writes used flags and CSV numbers back through ixml, then rewrites the user file with the
' checkbox states, and ChangeFlg records edits so closing can offer to save.
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.Win32
Imports IT2ShareInfo
Public Class frmMapSetPackingCSVIn
    Inherits System.Windows.Forms.Form

    '定数
    Const IMAGE_RED As Integer = 1
    Const IMAGE_BLUE As Integer = 2
    Const IMAGE_BLACK As Integer = 3


    '共有クラス
    Private info As clsShareInfo
    Private DataKey As String
    Private DataTypeName As String
    Private scr As GarleDex.clsScreenCtl
    Private Const DISPLAY_ID As String = "DISP_mapSetCSVPacking"
    ''' <summary>
    ''' Starts as a fixed caption and is replaced by the full window title in OnLoad, so later
    ''' message boxes carry the data name.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetCSV"
    Private DataKeyAryLst As System.Collections.ArrayList
    Private IOxml As clsInOutXml
    Private IoDr As DataRow
    Private ixml As clsInputXml
    Private dataName As String
    Private InputUserFile As String
    Private InputDefaultFile As String
    Private DataNameHash As Hashtable
    ''' <summary>
    ''' Set by every node move and checkbox change, cleared after loading, clearing and saving;
    ''' OnClosing asks to save only when it is True.
    ''' </summary>
    Private ChangeFlg As Boolean = False
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Maps each REC_NO (Integer) of CSV_RECORD_USED to its RECORD_KEY text; that text is used as a
    ''' name prefix to find the items of that record group.
    ''' </summary>
    Private hKeyword As New Hashtable
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"
    Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"
    Private Const c_REC_NO As String = "REC_NO"
    Private Const c_USED As String = "USED"
    Private Const c_RECORD_KEY As String = "RECORD_KEY"
    Private Const SELECT_ERR_MSG As String = "出荷梱包内容項目・ＩＴＦ情報項目は両方非表示にはできません"
    Private Const SELECT_TITLE As String = "利用項目選択"

    ''' <summary>
    ''' Nodes whose text starts with the keyword of record 1, 2 or 3, collected in makeTreeView
    ''' whether or not they are shown, so hidden groups can be re-added and still saved.
    ''' </summary>
    Private tnc1 As New ArrayList
    Private tnc2 As New ArrayList
    Private tnc3 As New ArrayList

    Public Sub New(ByVal paraInfo As clsShareInfo, _
                ByVal paraDataKey As String)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        info = paraInfo
        DataKey = paraDataKey
    End Sub


    ''' <summary>
    ''' Sets up the screen definition, reads the input/output definition row for DataKey, sets the
    ''' title, logs the display and then builds the trees; any failure shows a message and closes
    ''' the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '共通
        Dim subject As String
        Dim status As String

        Try
            '画面定義XML
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Icon, Me.BackgroundImage, Me.Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            '入出力定義XML
            IOxml = New clsInOutXml()
            ' Without the input/output definition no data row can be found, so the form closes
            ' before anything else is read.
            If IOxml.initReadXml(info.DIR_CHAIN_XML) = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

            '入出力定義からデータを取得
            Call IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)

            'データ名称の取得
            'dataNameは、出力ファイル名と関係があるので、画面上にデータ名を表示する際は、<rename>に変更する
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            'タイトル＆サブタイトル
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            ' The title combines the screen title, the data name and the type label, e.g. title,
            ' 【name】 and 【入力】.
            DISPLAY_NAME = Me.Text

            ''ラベルの色付け
            scr.setSimpleObjectProperty(lblTiTle)
            scr.setSimpleObjectProperty(lblexp)
            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)
            'End scrの設定-----------------------------------

            '処理履歴
            subject = Me.Text
            status = "画面表示"
            info.setProcHistory(subject, status, 0)
            '以下画面の設定------------------

            '入力情報XMLの読込み
            If Not makeTreeView() Then
                Me.Dispose()
                Return
            End If
            ' Reset here because setting the checkboxes while loading raises
            ' checkBox_CheckedChanged, which sets ChangeFlg to True.
            ChangeFlg = False
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()

        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds both trees from the user XML file and returns False after showing a message on any
    ''' failure. The order matters: trees and keyword lists are cleared, the checkbox states and
    ''' keywords are read, and only then each item in user CSV order is colored, collected into its
    ''' keyword list and added to a tree if its group is shown.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Dim msg As String = String.Empty

        Try


            Dim arrUseCsvNo As ArrayList
            arrUseCsvNo = New ArrayList

            ' Clearing first also means the checkbox handler, raised below by GetUseRecordInfo,
            ' sees empty trees.
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()

            'treeview用ノードクラス
            Dim nd As New TreeNode

            'フィールド名ハッシュテーブル作成（ノード名称（フィールド名）がハッシュキーとなる）
            Dim itemName As String
            DataNameHash = New Hashtable

            '入力情報XMLの読込み
            Dim dr As DataRow
            tmpDr = Nothing
            ChangeFlg = False

            'デフォルトファイル
            InputDefaultFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            'ユーザファイル
            InputUserFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))
            ' The first time the screen opens for this data, the user file is created as a copy of
            ' the default file.
            If System.IO.File.Exists(InputUserFile) = False Then
                System.IO.File.Copy(InputDefaultFile, InputUserFile)
            End If

            ixml = New clsInputXml(InputUserFile)
            If ixml.initInputXml() = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & _
                 InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If


            Dim tmpds As New DataSet
            ' A copy of the loaded DataSet is used only to read the INPUT_DATA_MUST and
            ' CSV_RECORD_USED tables.
            tmpds = ixml.MyDs.Copy
            Dim extKeysInfo As ArrayList = New ArrayList
            ' Names listed in INPUT_DATA_MUST are shown as required even when the item's own must
            ' flag is 0. If that table is missing, no extra names are required.
            extKeysInfo = GetOtherMustInfo(tmpds)
            If extKeysInfo Is Nothing Then extKeysInfo = New ArrayList

            ' The keyword table and the three group lists are emptied so that a reload (clear or
            ' reset) does not keep nodes from an earlier build.
            hKeyword.Clear()
            tnc1.Clear()
            tnc2.Clear()
            tnc3.Clear()
            GetUseRecordInfo(tmpds, hKeyword)

            arrUseCsvNo.Clear()

            ' Item numbers come back in the user's CSV order, so nodes are added to each tree in
            ' that order.
            arrUseCsvNo = ixml.getUserSetCsvNo

            For i As Integer = 0 To arrUseCsvNo.Count - 1
                ixml.getColumnDataRow(dr, CInt(arrUseCsvNo.Item(i)))

                itemName = ixml.getItemName(dr)

                Dim userUsed As Integer = ixml.getUserUsed(dr)
                Dim itemMust As Integer = ixml.getItemMust(dr)

                'ノードのインスタンス作成
                nd = New TreeNode
                'フィールド名ハッシュテーブル作成（ノード名称（フィールド名）がハッシュキーとなる）
                DataNameHash.Add(itemName, arrUseCsvNo.Item(i))

                ' An item is red when its own must flag is 1 or its name is listed in
                ' INPUT_DATA_MUST; otherwise it is blue and may be moved freely.
                If itemMust = 1 Then
                    '必須項目はアイコンを変えてレイアウトに登録
                    nd.ImageIndex = IMAGE_RED
                    nd.SelectedImageIndex = IMAGE_RED
                    nd.Text = itemName


                ElseIf extKeysInfo.Contains(itemName) Then
                    '固定項目により必須のもの
                    nd.ImageIndex = IMAGE_RED
                    nd.SelectedImageIndex = IMAGE_RED
                    nd.Text = itemName

                Else
                    nd.ImageIndex = IMAGE_BLUE
                    nd.SelectedImageIndex = IMAGE_BLUE
                    nd.Text = itemName

                End If

                ' A used flag of 0 puts the item in TreeView2 and any other value in TreeView1.
                ' GetKeywordCollection runs before IsTreeNodeAdd so that a node of a hidden group
                ' is still kept in its group list.
                If (userUsed = 0) Then
                    GetKeywordCollection(nd)
                    If IsTreeNodeAdd(nd) Then
                        TreeView2.Nodes.Add(nd)
                    End If
                Else
                    GetKeywordCollection(nd)
                    If IsTreeNodeAdd(nd) Then
                        TreeView1.Nodes.Add(nd)
                    End If
                End If

            Next

            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & msg & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False

        End Try


    End Function



    ''' <summary>
    ''' Moves the selected node to the end of TreeView2 unless it is required; the red check keeps
    ''' required items in the layout.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        Try
            'アイテムチェック
            If TreeView1.SelectedNode.ImageIndex = IMAGE_RED Then
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            Else
                Dim nd As TreeNode
                nd = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(TreeView1.SelectedNode)
                TreeView2.Nodes.Add(nd)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try

    End Sub


    ''' <summary>
    ''' Moves the selected node from TreeView2 to the end of TreeView1; no check is needed since any
    ''' item may be used.
    ''' </summary>
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick

        'ノードチェック
        Try
            Dim nd As TreeNode
            nd = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(TreeView2.SelectedNode)
            TreeView1.Nodes.Add(nd)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try


    End Sub

    ''' <summary>
    ''' Button version of the TreeView1 double-click, with a message when nothing is selected.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click

        Try
            'nullチェック
            If IsNothing(TreeView1.SelectedNode()) Then
                Call MsgBox("項目が選択されていません")
                Exit Sub
            End If

            'アイテムチェック
            If TreeView1.SelectedNode.ImageIndex = IMAGE_RED Then
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            Else
                Dim nd As TreeNode
                nd = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(TreeView1.SelectedNode)
                TreeView2.Nodes.Add(nd)
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Button version of the TreeView2 double-click, with a message when nothing is selected.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click

        Try
            'nullチェック
            If IsNothing(TreeView2.SelectedNode()) Then
                Call MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim nd As TreeNode
            nd = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(TreeView2.SelectedNode)
            TreeView1.Nodes.Add(nd)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected TreeView1 node one place up. Example: the node at index 2 is removed and
    ''' inserted again at index 1, and reselecting it keeps the button state from AfterSelect right.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click


        'nullチェック
        If IsNothing(TreeView1.SelectedNode()) Then
            Call MsgBox("項目が選択されていません")
            Exit Sub
        End If

        'ノードチェック
        Try
            Dim nd As TreeNode

            'このノードのインデックスを取得
            'ノードを選択
            nd = TreeView1.SelectedNode
            'インデックスを探す
            Dim i As Integer
            i = TreeView1.Nodes.IndexOf(nd)

            'iが0だった場合は最上位なのでそれより上は選択できない
            If i = 0 Then
                MsgBox("これより上へ設定できません", MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If

            'ノード移動
            TreeView1.Nodes.Remove(nd)
            TreeView1.Nodes.Insert(i - 1, nd)
            TreeView1.SelectedNode = nd
            ChangeFlg = True
        Catch ex As Exception
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected TreeView1 node one place down. Example: with 4 nodes, the node at index 1
    ''' goes to index 2; the node at index 3 is the last one and cannot move.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        'nullチェック
        If IsNothing(TreeView1.SelectedNode()) Then
            Call MsgBox("項目が選択されていません")
            Exit Sub
        End If


        'ノードチェック
        Try
            Dim nd As TreeNode

            'このノードのインデックスを取得
            'ノードを選択
            nd = TreeView1.SelectedNode
            'インデックスを探す
            Dim i As Integer
            i = TreeView1.Nodes.IndexOf(nd)

            'iが一番下なのでそれより下には移動できない
            If i = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません", MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If

            'ノード移動
            TreeView1.Nodes.Remove(nd)
            TreeView1.Nodes.Insert(i + 1, nd)
            TreeView1.SelectedNode = nd
            ChangeFlg = True
        Catch ex As Exception
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Starts a move drag carrying the TreeNode itself, which the DragDrop handlers read back by
    ''' its type name.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag

        Try
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try

    End Sub

    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag

        Try
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Drops a node into TreeView1, either from TreeView2 or from another place in TreeView1.
    ''' Required nodes need no check here, since keeping them in TreeView1 is allowed.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop

        Dim p As Point
        Dim nd As TreeNode
        Dim dragdropNd As TreeNode

        Try
            'TreeNodeデータ以外の場合、コントロールの動きを認めない
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                'ドロップ位置のTreeNodeを取得する
                p = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                nd = CType(sender, TreeView).GetNodeAt(p)

                'ドラッグされているデータ（TreeNode）を取得
                dragdropNd = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' The target index is taken before the dragged node is removed. Example: with A,
                ' B, C, dropping A onto C gives index 2; after A is removed, B, C remain and A is
                ' inserted at 2, ending as B, C, A.
                Dim insertPoint As Integer = 0
                insertPoint = TreeView1.Nodes.IndexOf(nd)
                ' Dropping on empty space below the nodes gives -1, which becomes the end of the
                ' list.
                If insertPoint = -1 Then
                    insertPoint = TreeView1.Nodes.Count
                End If

                'ドラッグされているデータを、ドラッグ元から消し、ドロップ位置に挿入する
                If TreeView2.Nodes.Contains(dragdropNd) = True Then
                    TreeView2.Nodes.Remove(dragdropNd)
                    TreeView1.Nodes.Insert(insertPoint, dragdropNd)
                Else
                    TreeView1.Nodes.Remove(dragdropNd)
                    TreeView1.Nodes.Insert(insertPoint, dragdropNd)
                End If
                ChangeFlg = True

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
            Exit Sub

        End Try

    End Sub


    ''' <summary>
    ''' Drops a node into TreeView2 from TreeView1 or reorders TreeView2, refusing required nodes
    ''' with the same message as the buttons.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop

        Dim p As Point
        Dim nd As TreeNode
        Dim dragdropNd As TreeNode

        Try
            'TreeNodeデータ以外の場合、コントロールの動きを認めない
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                'ドロップ位置のTreeNodeを取得する
                p = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                nd = CType(sender, TreeView).GetNodeAt(p)

                'ドラッグされているデータ（TreeNode）を取得
                dragdropNd = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                '必須項目はTreeView2へ追加できないようにする
                If dragdropNd.ImageIndex = IMAGE_RED Then
                    MsgBox(dragdropNd.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                Else
                    ' Index rules are the same as in TreeView1_DragDrop: the node under the drop
                    ' point, or the end when the drop is on empty space.
                    Dim insertPoint As Integer = 0
                    insertPoint = TreeView2.Nodes.IndexOf(nd)
                    If insertPoint = -1 Then
                        insertPoint = TreeView2.Nodes.Count
                    End If
                    'ドラッグされているデータを、ドラッグ元から消し、ドロップ位置に挿入する
                    If TreeView1.Nodes.Contains(dragdropNd) = True Then
                        TreeView1.Nodes.Remove(dragdropNd)
                        TreeView2.Nodes.Insert(insertPoint, dragdropNd)
                    Else
                        TreeView2.Nodes.Remove(dragdropNd)
                        TreeView2.Nodes.Insert(insertPoint, dragdropNd)
                    End If
                    ChangeFlg = True

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Both trees accept every drag as a move; the DragDrop handlers check the data type and the
    ''' required flag.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter

        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
            Exit Sub

        End Try

    End Sub

    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter

        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Enables Up and Down according to where the selected node sits in TreeView1.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        Try
            Dim nd As TreeNode
            nd = TreeView1.SelectedNode

            'このノードのインデックスを取得
            'ノードを選択
            nd = TreeView1.SelectedNode
            'インデックスを探す
            Dim i As Integer
            i = TreeView1.Nodes.IndexOf(nd)

            '上へボタン、下へボタンのEnableを制御
            'iが0だった場合は最上位なので↑は表示しない、最下位の場合は↓を表示しない
            If i = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            Else
                If i = TreeView1.Nodes.Count - 1 Then
                    btnUp.Enabled = True
                    btnDown.Enabled = False
                Else
                    btnUp.Enabled = True
                    btnDown.Enabled = True
                End If
            End If

        Catch ex As Exception
            Exit Sub

        End Try

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Try
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Resets the settings: after confirmation the default file overwrites the user file and the
    ''' trees are rebuilt from it.
    ''' </summary>
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick

        Dim msg As String

        Try

            msg = "設定情報を導入時の状態に戻します。" & vbCrLf
            msg &= "設定情報を元に戻すことは出来なくなりますが、よろしいですか？"
            If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                'デフォルトファイルをコピーしてユーザーファイルを作成
                System.IO.File.Copy(InputDefaultFile, InputUserFile, True)

                '入力情報XMLの読込み
                If Not makeTreeView() Then
                    Me.Close()
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Handles the clear and save buttons by their Tag; any other Tag does nothing.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        Try
            'ボタン判定
            Dim ToolBtnTag As Object
            ToolBtnTag = e.Button.Tag

            ' CLR discards unsaved changes by rebuilding the trees from the user file as last
            ' saved.
            If ToolBtnTag = "CLR" Then
                If MsgBox("変更内容は無効となりますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) _
                        = MsgBoxResult.Yes Then
                    '入力情報XMLの読込み
                    If Not makeTreeView() Then
                        Me.Close()
                        Exit Sub
                    End If
                    ChangeFlg = False
                End If

            ElseIf ToolBtnTag = "REC" Then
                If MsgBox("変更内容を保存しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) _
                       = MsgBoxResult.Yes Then


                    ' An exception from SaveInfo is caught below, shown, and the form is closed.
                    SaveInfo()

                    ChangeFlg = False

                End If
            End If

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Writes the layout back: each item gets a used flag and a CSV number, the definition is
    ''' saved, and the user file is rewritten with the checkbox states. Exceptions go to the caller.
    ''' </summary>
    Private Sub SaveInfo()

        Dim dr As DataRow
        Dim setNo As Integer

        Try

            ' setNo is the next CSV number to assign and always starts one past the TreeView1
            ' count when TreeView2 is reached.
            setNo = 1

            Me.Cursor = Cursors.WaitCursor

            ' TreeView1 items get used flag 1 and numbers 1 to N in tree order. Example: three
            ' nodes get 1, 2 and 3, and setNo ends at 4.
            For Each nd As TreeNode In TreeView1.Nodes

                ixml.getColumnDataRow(dr, nd.Text)
                ixml.setUserUsed(dr, 1)
                ixml.setCsvNo(dr, nd.Index + 1)
                setNo += 1

            Next

            ' TreeView2 items get used flag 0 and the numbers after TreeView1. Example: after
            ' three used items, two unused ones get 4 and 5.
            For Each nd As TreeNode In TreeView2.Nodes

                ixml.getColumnDataRow(dr, nd.Text)
                ixml.setUserUsed(dr, 0)
                ixml.setCsvNo(dr, setNo)
                setNo += 1

            Next

            '出荷梱包内容項目が非表示の場合、収容数-出荷梱包進捗適用範囲をTreeView2の末尾に移動
            If chkUseRecord1.Checked = False Then
                For Each nd As TreeNode In tnc1

                    ixml.getColumnDataRow(dr, nd.Text)
                    ixml.setUserUsed(dr, 0)
                    ixml.setCsvNo(dr, setNo)
                    setNo += 1

                Next
            End If

            If chkUseRecord2.Checked = False Then
                For Each nd As TreeNode In tnc2

                    ixml.getColumnDataRow(dr, nd.Text)
                    ixml.setUserUsed(dr, 0)
                    ixml.setCsvNo(dr, setNo)
                    setNo += 1

                Next
            End If


            If chkUseRecord3.Checked = False Then
                For Each nd As TreeNode In tnc3

                    ixml.getColumnDataRow(dr, nd.Text)
                    ixml.setUserUsed(dr, 0)
                    ixml.setCsvNo(dr, setNo)
                    setNo += 1

                Next
            End If

            ' The column changes are saved first; the copy below is taken afterwards so that it
            ' already holds them.
            ixml.SetXmlSave()

            Dim tmpds As New DataSet
            tmpds = ixml.MyDs.Copy
            SetUseRecordInfo(tmpds)

            ' Rewrites the user file again from the copy, which now also holds the USED value of
            ' each record group, without writing the schema.
            tmpds.WriteXml(InputUserFile, System.Data.XmlWriteMode.IgnoreSchema)

            Cursor = Cursors.Default
            Call MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            ' Rethrown so that the caller shows the error; OnClosing then cancels the close.
            Throw ex
        End Try

    End Sub


    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try


            ' ChangeFlg is False right after loading, clearing or saving, so an unchanged screen
            ' closes without asking.
            If ChangeFlg Then

                ' Only Yes and No are offered. An exception from SaveInfo is shown here and
                ' cancels the close.
                Select Case (MsgBox("設定が変更されています" & vbCrLf & "設定を保存しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text))
                    Case MsgBoxResult.Yes
                        SaveInfo()
                    Case MsgBoxResult.No
                End Select

            End If

        Catch ex As Exception

            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Reads CSV_RECORD_USED: each row sets the checkbox of its REC_NO from USED (0 is off, any
    ''' other number is on) and stores its RECORD_KEY under that number in keyHash. Returns False if
    ''' the table is missing, a value cannot be read or a REC_NO repeats.
    ''' </summary>
    Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet, _
                                       ByRef keyHash As Hashtable) As Boolean
        Try

            Dim usedInfo As Integer = 0
            Dim recKeyNo As Integer = 0
            Dim recKeyInfo As String = String.Empty

            '入力データの場合、CSV_RECORD_USEDテーブルに入力データでCSVを分けるかどうかの情報がある。


            Dim ar() As DataRow = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select()

            If IsNothing(ar) Then
                Return False
            End If

            For i As Integer = 0 To ar.Length - 1

                ' A value that does not parse leaves 0, so an empty USED counts as off.
                Integer.TryParse(ar(i)(c_USED), usedInfo)
                Integer.TryParse(ar(i)(c_REC_NO), recKeyNo)

                ' Only REC_NO 1 to 3 have checkboxes; other numbers still get a keyword entry.
                Select Case recKeyNo
                    Case 1
                        If usedInfo = 0 Then
                            chkUseRecord1.Checked = False
                        Else
                            chkUseRecord1.Checked = True
                        End If

                    Case 2
                        If usedInfo = 0 Then
                            chkUseRecord2.Checked = False
                        Else
                            chkUseRecord2.Checked = True
                        End If

                    Case 3
                        If usedInfo = 0 Then
                            chkUseRecord3.Checked = False
                        Else
                            chkUseRecord3.Checked = True
                        End If

                End Select

                recKeyInfo = ar(i)(c_RECORD_KEY)

                ' Keys are Integers because IsTreeNodeAdd, RemoveNodes and GetKeywordCollection
                ' look them up by record number 1 up to the table count.
                keyHash.Add(recKeyNo, recKeyInfo)

            Next
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 出荷情報管理に必須ではないが、CSVの分割に利用するため右側のノードに移動できない情報を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>表示条件的に必須項目を取得する</remarks>
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
        Dim retAl As ArrayList
        Try
            retAl = New ArrayList
            Dim ar() As DataRow = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select()


            If IsNothing(ar) Then
                Return Nothing
            End If

            For i As Integer = 0 To ar.Length - 1

                retAl.Add(CStr(ar(i)(c_MUST_COL_NAME)))

            Next

            Return retAl

        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Copies the three checkbox states into the USED column of the rows with REC_NO 1, 2 and 3;
    ''' returns False if any of these rows cannot be found.
    ''' </summary>
    Private Function SetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean

        Try

            Dim usedInfo(2) As Integer
            Dim recKeyInfo As String = String.Empty

            If chkUseRecord1.Checked Then
                usedInfo(0) = 1
            Else
                usedInfo(0) = 0
            End If

            If chkUseRecord2.Checked Then
                usedInfo(1) = 1
            Else
                usedInfo(1) = 0
            End If

            If chkUseRecord3.Checked Then
                usedInfo(2) = 1
            Else
                usedInfo(2) = 0
            End If


            ' Each Select matches REC_NO as text, e.g. REC_NO='2', and takes the first row found;
            ' usedInfo(i - 1) holds the state of checkbox i.
            For i As Integer = 1 To 3

                ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select("REC_NO='" & CStr(i) & "'")(0)(c_USED) = usedInfo(i - 1)
                ixmlInfoDs.AcceptChanges()
            Next

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Hides or shows a record group when its checkbox changes; the checkbox Tag holds the record
    ''' number. Record 1 and record 2 may not both be off, while record 3 can be turned off alone.
    ''' </summary>
    Private Sub checkBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseRecord1.CheckedChanged, chkUseRecord2.CheckedChanged, chkUseRecord3.CheckedChanged

        Try
            Dim cb As CheckBox = DirectCast(sender, CheckBox)
            Dim chkSts As Boolean = cb.Checked
            Dim i As Integer = 0
            Integer.TryParse(cb.Tag, i)

            If chkSts = False Then

                '第一レコードと第二レコードの両方を非表示に設定することはできない
                Select Case i
                    Case 1
                        If chkUseRecord2.Checked = False Then
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                            ' The box is turned back on and the method returns before any nodes
                            ' are removed.
                            chkUseRecord1.Checked = True
                            Return
                        End If
                    Case 2
                        If chkUseRecord1.Checked = False Then
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                            chkUseRecord2.Checked = True
                            Return
                        End If
                End Select


                '非表示設定対象レコードの項目をTreeViewから削除する
                RemoveNodes(i)

            Else

                ' While makeTreeView sets the boxes the trees are empty, so this keeps InsertNodes
                ' from adding group nodes during loading.
                If TreeView1.Nodes.Count <> 0 Then
                    InsertNodes(i)
                End If

            End If
            ChangeFlg = True

        Catch ex As Exception

            MsgBox(ex.Message)
            Return
        End Try

    End Sub


    ''' <summary>
    ''' Returns False when the node's name starts with the keyword of any record whose checkbox is
    ''' off, so makeTreeView skips it; names matching no keyword are always added.
    ''' </summary>
    Private Function IsTreeNodeAdd(ByVal node As TreeNode) As Boolean
        Try
            Dim nodeName As String = node.Text

            For i As Integer = 1 To hKeyword.Count

                ' Like with a trailing * is a prefix match; e.g. keyword ABC matches ABC_QTY and
                ' ABC itself.
                If nodeName Like (CStr(hKeyword(i)) & "*") Then
                    Select Case i
                        Case 1
                            If chkUseRecord1.Checked = False Then
                                Return False
                            End If
                        Case 2
                            If chkUseRecord2.Checked = False Then
                                Return False
                            End If
                        Case 3
                            If chkUseRecord3.Checked = False Then
                                Return False
                            End If
                    End Select
                End If

            Next

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Rebuilds each tree from the nodes whose text does not start with the keyword of recNo,
    ''' keeping their order.
    ''' </summary>
    Private Function RemoveNodes(ByVal recNo As Integer) As Boolean
        Try
            Dim ptnStr As String = CStr(hKeyword(recNo))
            Dim tmpAl As New ArrayList
            For Each nd As TreeNode In TreeView1.Nodes
                If nd.Text Like ptnStr & "*" Then
                Else
                    tmpAl.Add(nd)
                End If
            Next
            ' The trees are cleared and refilled from the kept list instead of removing nodes
            ' while iterating over the same collection.
            Dim nodes() As TreeNode = tmpAl.ToArray(GetType(TreeNode))
            TreeView1.Nodes.Clear()
            TreeView1.Nodes.AddRange(nodes)

            tmpAl.Clear()
            For Each nd As TreeNode In TreeView2.Nodes
                If nd.Text Like ptnStr & "*" Then
                Else
                    tmpAl.Add(nd)
                End If
            Next
            Dim nodesAr() As TreeNode = tmpAl.ToArray(GetType(TreeNode))
            TreeView2.Nodes.Clear()
            TreeView2.Nodes.AddRange(nodesAr)

            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Appends every node of the group list to the end of TreeView1, so a shown group always comes
    ''' back as used, whatever side it was on before.
    ''' </summary>
    Private Function InsertNodes(ByVal recNo As Integer) As Boolean

        Try

            Dim tmpAl As ArrayList
            ' A recNo outside 1 to 3 leaves tmpAl Nothing; the loop then throws and False is
            ' returned.
            Select Case recNo
                Case 1
                    tmpAl = tnc1
                Case 2
                    tmpAl = tnc2
                Case 3
                    tmpAl = tnc3
            End Select

            For Each nd As TreeNode In tmpAl

                TreeView1.Nodes.Add(nd)

            Next

            Return True

        Catch ex As Exception


            Return False

        End Try

    End Function


    ''' <summary>
    ''' Adds the node to the list of every record group whose keyword starts its name; a node
    ''' matching no keyword goes in no list.
    ''' </summary>
    Private Function GetKeywordCollection(ByVal node As TreeNode) As Boolean
        Try


            For i As Integer = 1 To hKeyword.Count

                If node.Text Like (CStr(hKeyword(i)) & "*") Then

                    Select Case i
                        Case 1
                            tnc1.Add(node)


                        Case 2
                            tnc2.Add(node)


                        Case 3
                            tnc3.Add(node)

                    End Select

                End If
            Next

            Return True

        Catch ex As Exception

            Return False

        End Try
    End Function
End Class

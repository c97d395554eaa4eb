' A Windows Forms screen for setting up a CSV import layout: the user picks which items are used
' and in what order. The left tree (TreeView1) holds used items in column order and the right tree
' (TreeView2) holds unused ones. OnLoad reads the input/output definition XML and picks the row
' for DataKey, then makeTreeView loads the user copy of the definition file through clsInputXml
' and builds the nodes. Three record checkboxes hide or show groups of items whose names start
' with a keyword read from the CSV_RECORD_USED table. SaveInfo renumbers every item and writes the
' layout and the checkbox states back to the user file. ChangeFlg tracks unsaved edits, and
' closing prompts when it is set.
Option Strict Off
Option Explicit On

Imports IT2ShareInfo.clsShareInfo
Imports GarleDex.clsScreenCtl
Imports WeldeVio.clsSysUtilityLib
Imports System.IO
Imports PrivoLia.clsInOutXml
Imports System.Xml
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class FrmV7MapSetPackingCSVIn

    '定数
    Const IMAGE_RED As Integer = 1
    Const IMAGE_BLUE As Integer = 2
    Const IMAGE_BLACK As Integer = 3

    '引数
    Private info As clsShareInfo            '当システムの情報
    ''' <summary>
    ''' Passed to getInOutDefineDr in OnLoad to select the definition row that the data name and
    ''' both file names come from.
    ''' </summary>
    Private DataKey As String               'データマスタのキー
    Private DataTypeName As String          'データタイプの名称
    Private scr As clsScreenCtl             '画面制御クラス

    Private Const DISPLAY_ID As String = "DISP_mapV7SetCSVPacking"        '画面ID
    ''' <summary>
    ''' Not a constant: OnLoad replaces it with the finished window title, so message boxes raised
    ''' after that point carry the title.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetCSV"                        '画面名

    Private DataKeyAryLst As ArrayList      'データマスタのキー
    Private IOxml As clsInOutXml            '入出力ファイル操作クラス
    Private IoDr As DataRow                 '入出力定義操作行
    Private ixml As clsInputXml             '取込ファイル操作クラス
    Private dataName As String              'データ名
    Private InputUserFile As String         '取込ファイル（ユーザー定義）
    Private InputDefaultFile As String      '取込ファイル（システム定義）
    ''' <summary>
    ''' Maps item name to CSV number; Hashtable.Add throws on a duplicate name, which makes
    ''' makeTreeView fail, so item names must be unique (SaveInfo also looks rows up by node text).
    ''' </summary>
    Private DataNameHash As Hashtable       '項目名を利用してシステム定義CSVレイアウトの番号参照用ハッシュテーブル
    ''' <summary>
    ''' Set True by every move, reorder and checkbox change; cleared after load, after Clear and
    ''' after a save, and OnClosing offers to save when it is True.
    ''' </summary>
    Private ChangeFlg As Boolean = False    '変更フラグ

    ''' <summary>
    ''' Only reset to Nothing at the start of each makeTreeView rebuild.
    ''' </summary>
    Private tmpDr() As DataRow

    ''' <summary>
    ''' Keys are record numbers from REC_NO (Integer) and values are the RECORD_KEY name prefixes;
    ''' IsTreeNodeAdd and GetKeywordCollection look up keys 1 to Count, so records are expected to
    ''' be numbered from 1 without gaps.
    ''' </summary>
    Private hKeyword As New Hashtable       '入出力テーブルから読み込んだ利用項目名のキーを格納するハッシュテーブル

    ''' <summary>
    ''' Table and column names read from and written to the DataSet of the user definition file.
    ''' </summary>
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"
    Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"
    Private Const c_REC_NO As String = "REC_NO"
    Private Const c_USED As String = "USED"
    Private Const c_RECORD_KEY As String = "RECORD_KEY"

    ''' <summary>
    ''' Shown when unchecking record 1 or record 2 would leave both of them unchecked; record 3 has
    ''' no such rule.
    ''' </summary>
    Private Const SELECT_ERR_MSG As String = "出荷梱包内容項目・ＩＴＦ情報項目は両方非表示にはできません"
    Private Const SELECT_TITLE As String = "利用項目選択"

    ''' <summary>
    ''' tnc1, tnc2 and tnc3 hold every node whose name starts with the keyword of record 1, 2 or 3,
    ''' whether or not it is shown; InsertNodes restores nodes from them, and SaveInfo writes them
    ''' as unused when their box is off.
    ''' </summary>
    Private tnc1 As New ArrayList
    Private tnc2 As New ArrayList
    Private tnc3 As New ArrayList

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraInfo">共通情報</param>
    ''' <param name="paraDataKey">データマスタのキー</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal paraInfo As clsShareInfo, ByVal paraDataKey As String)
        ' Only stores the shared info and the data key; all file loading waits until OnLoad.
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        DataKey = paraDataKey
    End Sub

#Region "フォームロード処理"

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The order matters: the screen control object supplies the title and control settings,
        ' IOxml must be read before the definition row can be looked up, and makeTreeView needs
        ' IoDr and IOxml.
        Try
            '
            '初期処理
            '
            '画面制御クラスのインスタンス生成
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            'XMLファイルを読込む
            scr.initScreen(Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'オーナー設定の取得と適用
            If info.SYSTEM_OEM_FLG = OEM_FLG_ON Then
                ' Only for OEM systems: the owner's icon, background and toolbar images replace
                ' the defaults.
                scr.setOEMPropertyS(Icon, Me.BackgroundImage, Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = OEM_IMG_CLOSE
            End If

            'クラス作成
            IOxml = New clsInOutXml
            '入出力定義ファイルの読み込み(xml)
            If IOxml.initReadXml(info.DIR_CHAIN_XML) = False Then
                ' Without the definition file there is no IoDr to build from, so the form closes
                ' before any tree work.
                MsgBox("画面起動に失敗しました" & vbCrLf _
                       & "入出力定義ファイルが存在しません", MsgBoxStyle.Critical, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            ' Looks up the definition row for DataKey; dataName below and the two file names in
            ' makeTreeView are read from IoDr.
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            ' The title becomes the screen title followed by 【data name】【入力】.
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"

            DISPLAY_NAME = Me.Text

            '画面をコントロール
            Call scr.setSimpleObjectProperty(lblTiTle)      '設定方法
            Call scr.setSimpleObjectProperty(lblexp)        '解説1
            Call scr.setSimpleObjectProperty(lblL)          'レイアウトパネル
            Call scr.setSimpleObjectProperty(lblR)          '設定しない項目

            Call scr.setSimpleObjectProperty(btnDown)
            Call scr.setSimpleObjectProperty(btnToL)
            Call scr.setSimpleObjectProperty(btnToR)
            Call scr.setSimpleObjectProperty(btnUp)

            'ユーザー履歴に残す（画面表示）
            info.setProcHistory(Me.Text, PROC_DISP)

            'レイアウト制御パネルの作成
            If Not makeTreeView() Then
                ' makeTreeView has already shown its own message on failure, so the form is only
                ' disposed here.
                MyBase.Dispose()
            End If

            ' makeTreeView sets the checkboxes from the file, and their change handler raises
            ' ChangeFlg, so the flag is cleared again once the screen is built; otherwise a
            ' freshly opened screen would ask to save.
            ChangeFlg = False
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf _
                    & ex.Message & vbCrLf _
                    & ex.StackTrace, MsgBoxStyle.Critical, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub


    ''' <summary>
    ''' TreeView作成
    ''' 注）未作成のCSVレイアウト（１－１）を表示する
    ''' 最初のおおもとの処理
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Dim msgDataName As String = String.Empty
        Dim dr As DataRow
        Dim tmpDataName As String
        Dim tmpMust As Integer
        Dim tmpUserUsed As Integer
        Dim aryInfo As ArrayList
        Dim TreeNode As TreeNode


        ' Also serves Reset and Clear: the trees, hashtables and group lists are all rebuilt from
        ' the user file each time it runs.
        Try
            '情報格納用配列
            aryInfo = New ArrayList
            ' Both trees are emptied first so a rebuild never leaves old nodes beside the new
            ' ones.
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()

            'ノード作成
            TreeNode = New TreeNode

            '項目名とCSV番号の格納
            DataNameHash = New Hashtable

            tmpDr = Nothing
            ChangeFlg = False

            '定義ファイルのパス
            InputDefaultFile = Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUserFile = Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            'ユーザーファイルがない場合はシステムのものをコピー
            If IO.File.Exists(InputUserFile) = False Then
                IO.File.Copy(InputDefaultFile, InputUserFile)
            End If

            ixml = New clsInputXml(InputUserFile)

            ' A new clsInputXml is made on every rebuild, so Reset and Clear read what is on disk
            ' now rather than earlier in-memory edits.
            If ixml.initInputXml() = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf _
                        & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Critical, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            'データセットにデータコピー
            Dim dsTmp As New DataSet
            ' The must-item list and the record settings are read from a copy of the loaded
            ' DataSet.
            dsTmp = ixml.MyDs.Copy

            Dim aryInfo2 As New ArrayList
            'データセットの中身を検証する
            aryInfo2 = GetOtherMustInfo(dsTmp)
            If aryInfo2 Is Nothing Then aryInfo2 = New ArrayList
            ' hKeyword must be emptied before GetUseRecordInfo adds to it, because Hashtable.Add
            ' throws on a record number already present.
            hKeyword.Clear()
            tnc1.Clear()
            tnc2.Clear()
            tnc3.Clear()
            ' This runs before the nodes are built, so the checkbox states read from the file are
            ' in place when IsTreeNodeAdd tests each node; setting the boxes also fires
            ' checkBox_CheckedChanged while the trees are still empty.
            GetUseRecordInfo(dsTmp, hKeyword)


            aryInfo.Clear()
            ' getUserSetCsvNo supplies the CSV numbers in the order the nodes are added, which
            ' sets the initial order of both trees.
            aryInfo = ixml.getUserSetCsvNo()

            'Treeビュー作成
            For index As Integer = 0 To aryInfo.Count - 1
                ixml.getColumnDataRow(dr, CInt(aryInfo(index)))
                tmpDataName = ixml.getItemName(dr)
                tmpUserUsed = ixml.getUserUsed(dr)
                tmpMust = ixml.getItemMust(dr)

                TreeNode = New TreeNode
                DataNameHash.Add(tmpDataName, aryInfo(index))

                'データ作成
                If tmpMust = 1 Then
                    TreeNode.ImageIndex = 1
                    TreeNode.SelectedImageIndex = 1
                    TreeNode.Text = tmpDataName
                Else
                    'その他必須項目と一致するものがあれば必須項目扱い 090911
                    If aryInfo2.Contains(tmpDataName) Then
                        TreeNode.ImageIndex = 1
                        TreeNode.SelectedImageIndex = 1
                        TreeNode.Text = tmpDataName
                    Else
                        TreeNode.ImageIndex = 2
                        TreeNode.SelectedImageIndex = 2
                        TreeNode.Text = tmpDataName
                    End If
                End If

                ' A user-used flag of 0 puts the node in the right tree, any other value in the
                ' left; every node is registered in its keyword groups before the visibility test,
                ' so a node hidden by an unchecked record can still be restored or saved later.
                ' For example, with record 3 keyed "K" and its box off, an item "K1" goes into
                ' tnc3 but into neither tree.
                If tmpUserUsed = 0 Then
                    GetKeywordCollection(TreeNode)
                    If IsTreeNodeAdd(TreeNode) = True Then
                        TreeView2.Nodes.Add(TreeNode)
                    End If
                Else
                    GetKeywordCollection(TreeNode)
                    If IsTreeNodeAdd(TreeNode) = True Then
                        TreeView1.Nodes.Add(TreeNode)
                    End If

                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf _
                   & msgDataName & vbCrLf _
                   & ex.Message & vbCrLf _
                   & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' TreeView1のダブルクリック処理
    ''' 右のTreeViewに該当項目を移動
    ''' 必須項目には×
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, _
                          ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try

            ' With no node selected, SelectedNode is Nothing and the exception is reported by the
            ' catch below.
            If TreeView1.SelectedNode.ImageIndex = 1 Then
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
            Else
                Dim Node As TreeNode
                Node = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(Node)
                ' A double-clicked node always goes to the end of the other tree.
                TreeView2.Nodes.Add(Node)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' TreeView2のダブルクリック処理
    ''' 左のTreeViewに該当項目を移動
    ''' </summary>
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, _
                          ByVal e As System.EventArgs) Handles TreeView2.DoubleClick
        Try
            Dim Node As TreeNode
            ' No must-item check is needed in this direction, since adding an item to the layout
            ' is always allowed.
            Node = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(Node)
            TreeView1.Nodes.Add(Node)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    '''　右へ、ボタンクリックイベント
    '''　左から右へ移動する
    '''　必須項目は移行できない
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnToR.Click
        Try

            '選択項目なしの場合
            If IsNothing(TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            'ツリービューの1（左）を取得
            If TreeView1.SelectedNode.ImageIndex = 1 Then
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
            Else
                Dim Node As TreeNode
                Node = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(Node)
                TreeView2.Nodes.Add(Node)
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''　左へ、ボタンクリックイベント
    '''　右から左へ移動する
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnToL.Click
        Try

            '選択項目なしの場合はエラー表示
            If IsNothing(TreeView2.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim Node As TreeNode
            ' The item goes to the end of the left tree, which makes it the last CSV column until
            ' it is reordered.
            Node = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(Node)
            TreeView1.Nodes.Add(Node)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' UPボタン作成
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim treeNode As TreeNode
        Dim n As Integer

        Try
            '選択項目なしの場合
            If IsNothing(TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            treeNode = TreeView1.SelectedNode
            ' Only the root collection is searched, since all nodes are top level; for example, an
            ' item at index 3 is reinserted at index 2.
            n = TreeView1.Nodes.IndexOf(treeNode)

            If n = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If

            TreeView1.Nodes.Remove(treeNode)
            TreeView1.Nodes.Insert(n - 1, treeNode)
            ' Reselecting the node fires AfterSelect, which updates the enabled state of the up
            ' and down buttons for the new position.
            TreeView1.SelectedNode = treeNode
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' DOWNボタン作成
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim treeNode As TreeNode
        Dim n As Integer


        Try
            '選択項目なしの場合
            If IsNothing(TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            treeNode = TreeView1.SelectedNode
            n = TreeView1.Nodes.IndexOf(treeNode)

            ' For example, in a tree of 5 nodes, index 4 is the last and cannot move down.
            If n = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            TreeView1.Nodes.Remove(treeNode)
            TreeView1.Nodes.Insert(n + 1, treeNode)
            TreeView1.SelectedNode = treeNode
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' TreeView1のドラッグイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            'ドラッグを開始する
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' TreeView2のドラッグイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView2_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            'ドラッグを開始する
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' TreeView1のドロップイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try

            'ドロップされたデータがTreeNodeか調べる
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                'ドロップされた位置にあるTreeNodeを取得する
                Dim MovingNode As TreeNode
                Dim InsertPosition As Integer

                ' The drop point arrives in screen coordinates and must be converted to client
                ' coordinates before GetNodeAt can find the target node.
                Dim pos As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))


                Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(pos)
                'ドラッグされたデータ(TreeNode)を取得する
                MovingNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)


                '挿入するノードの位置を取得する
                InsertPosition = 0
                InsertPosition = TreeView1.Nodes.IndexOf(targetNode)
                ' Dropping on empty space gives no target node and an index of -1, so the node is
                ' appended at the end.
                If InsertPosition = -1 Then InsertPosition = TreeView1.Nodes.Count


                'ノードを移動する
                If TreeView2.Nodes.Contains(MovingNode) Then
                    TreeView2.Nodes.Remove(MovingNode)
                    TreeView1.Nodes.Insert(InsertPosition, MovingNode)
                Else
                    TreeView1.Nodes.Remove(MovingNode)
                    TreeView1.Nodes.Insert(InsertPosition, MovingNode)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' TreeView2のドロップイベント
    ''' 必須項目は右へ移動不可
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            'ドロップされたデータがTreeNodeか調べる
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                'ドロップされた位置にあるTreeNodeを取得する
                Dim MovingNode As TreeNode
                Dim InsertPosition As Integer

                Dim pos As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(pos)

                'ドラッグされたデータ(TreeNode)を取得する
                MovingNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                '必須項目判定
                If MovingNode.ImageIndex = 1 Then
                    MsgBox(MovingNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Else


                    '挿入するノードの位置を取得する
                    InsertPosition = 0
                    ' The same index rules as the left-tree drop apply here: -1 means append, and
                    ' a downward move within the tree lands after the target.
                    InsertPosition = TreeView2.Nodes.IndexOf(targetNode)
                    If InsertPosition = -1 Then InsertPosition = TreeView2.Nodes.Count

                    'ノードを移動する
                    If TreeView1.Nodes.Contains(MovingNode) Then
                        TreeView1.Nodes.Remove(MovingNode)
                        TreeView2.Nodes.Insert(InsertPosition, MovingNode)
                    Else
                        TreeView2.Nodes.Remove(MovingNode)
                        TreeView2.Nodes.Insert(InsertPosition, MovingNode)
                    End If
                    ChangeFlg = True
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' TreeView1ドラッグ時（マウス移動）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' Every drag over either tree is accepted as a move; filtering happens only in the
            ' DragDrop handlers.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' TreeView2ドラッグ時（マウス移動）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' TreeView1の選択イベント
    ''' ・ボタン制御（最上位・最下位時の上へ下へボタン）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try

            Dim treeNode As TreeNode
            Dim n As Integer

            treeNode = TreeView1.SelectedNode
            n = TreeView1.Nodes.IndexOf(treeNode)

            ' The first test wins, so a single-node tree enables Down even though that node is
            ' also the last; btnDown_Click then reports that it cannot move further.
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

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ツールバーイベント
    ''' 閉じるボタンのみ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Closing goes through OnClosing, which offers to save unsaved changes.
        Try
            '画面を閉じる
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf _
                                         & ex.Message & vbCrLf _
                                         & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' ツールバー作成
    ''' 初期化ボタンのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Try

            Dim ans As MsgBoxResult
            ans = MsgBox("設定情報を導入時の状態に戻します。" & vbCrLf & "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)

            If ans = MsgBoxResult.Yes Then
                ' The True argument allows the user file to be overwritten with the system
                ' default, and the tree is then rebuilt from the restored file; a failed rebuild
                ' closes the form.
                IO.File.Copy(InputDefaultFile, InputUserFile, True)
                '現在取込方法選択している状態で再作成

                If Not makeTreeView() Then Me.Close()

            End If

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf _
                         & ex.Message & vbCrLf _
                         & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' ツールバー作成
    ''' 保存・取消ボタンのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            'ボタン横のタグを判定
            Select Case e.Button.Tag
                Case "CLR"
                    Dim ans As Microsoft.VisualBasic.MsgBoxResult
                    ans = MsgBox("変更内容は無効となりますが、よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)
                    If ans = MsgBoxResult.Yes Then
                        If Not makeTreeView() Then Me.Close() Else ChangeFlg = False
                    End If
                Case "REC"
                    Dim ans As Microsoft.VisualBasic.MsgBoxResult
                    ans = MsgBox("変更内容を保存しますが、よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)
                    If ans = MsgBoxResult.Yes Then
                        'TreeView上のデータを入力定義XMLに転記
                        SaveInfo()
                        ' SaveInfo rethrows its errors, so a failed save skips this reset and ends
                        ' in the catch below, which closes the form.
                        ChangeFlg = False
                    End If
            End Select
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf _
                                         & ex.Message & vbCrLf _
                                         & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' TreeView上のデータをDB（temp）と入力定義XMLに転記する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveInfo()
        Dim Hdr As System.Data.DataRow
        Dim csvno As Integer
        Dim udpno As Integer
        Dim user As Integer
        Dim usercsvno As Integer
        Dim sendRow As DataRow
        Dim newDr As DataRow
        Dim newDt As DataTable
        Dim TreeNode As TreeNode
        Dim dsTemp As DataSet

        Try
            ' csvno counts across all passes below, so every item gets a distinct number in order:
            ' left tree, right tree, then hidden groups. With 3 used items, 2 unused and one
            ' hidden item of record 1, these become 1–3, 4–5 and 6.
            csvno = 1
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            udpno = 0
            user = 0
            sendRow = Nothing
            newDr = Nothing

            ' The record-details table is taken before the details are cleared; each item's detail
            ' row is then found in it by the item's old CSV number and added again under its new
            ' number.
            newDt = ixml.getRecordDetailsTable
            ixml.RecordDetailsClear()

            For Each TreeNode In TreeView1.Nodes
                ' Rows are found by node text, which relies on the unique item names enforced when
                ' the tree was built.
                ixml.getColumnDataRow(Hdr, TreeNode.Text)
                ' The old CSV number is read before setCsvNo overwrites it, because it is the key
                ' used to find this item's detail row in newDt.
                udpno = ixml.getCSVno(Hdr)
                usercsvno = csvno

                'データを転記する

                ixml.setUserUsed(Hdr, 1)
                ' Within this loop, TreeNode.Index + 1 always equals csvno, because the left nodes
                ' are visited in order from index 0.
                ixml.setCsvNo(Hdr, TreeNode.Index + 1)

                '----戻りの情報で入力用define格納 ----
                ixml.getRecordDetailDrForTempTable(sendRow, newDt, udpno)
                newDr = Nothing
                newDr = ixml.getRecordDetailNewDr()
                ' The new detail row copies every value of the found row, and only its CSV number
                ' is then replaced.
                newDr.ItemArray = sendRow.ItemArray
                ixml.setRecordDetailCsvNo(newDr, usercsvno)
                ixml.SetRecordDetailNewDr(newDr)
                csvno = csvno + 1
            Next

            ' Unused items are numbered after all used ones and are marked user-used 0.
            For Each TreeNode In TreeView2.Nodes
                ixml.getColumnDataRow(Hdr, TreeNode.Text)
                udpno = ixml.getCSVno(Hdr)
                usercsvno = csvno

                'データを転記する
                ixml.setUserUsed(Hdr, 0)
                ixml.setCsvNo(Hdr, csvno)

                '----戻りの情報で入力用define格納 ----
                ixml.getRecordDetailDrForTempTable(sendRow, newDt, udpno)
                newDr = Nothing
                newDr = ixml.getRecordDetailNewDr()
                newDr.ItemArray = sendRow.ItemArray
                ixml.setRecordDetailCsvNo(newDr, usercsvno)
                ixml.SetRecordDetailNewDr(newDr)
                csvno = csvno + 1
            Next

            ' Only unchecked groups are written here; their nodes were taken out of both trees by
            ' RemoveNodes or left out by the filtered build, so without these passes those items
            ' would get no row.
            If chkUseRecord1.Checked = False Then
                For Each TreeNode In tnc1
                    ixml.getColumnDataRow(Hdr, TreeNode.Text)
                    udpno = ixml.getCSVno(Hdr)
                    usercsvno = csvno

                    'データを転記する
                    ixml.setUserUsed(Hdr, 0)
                    ixml.setCsvNo(Hdr, csvno)

                    '----戻りの情報で入力用define格納 ----
                    ixml.getRecordDetailDrForTempTable(sendRow, newDt, udpno)
                    newDr = Nothing
                    newDr = ixml.getRecordDetailNewDr()
                    newDr.ItemArray = sendRow.ItemArray
                    ixml.setRecordDetailCsvNo(newDr, usercsvno)
                    ixml.SetRecordDetailNewDr(newDr)
                    csvno = csvno + 1
                Next
            End If
            If chkUseRecord2.Checked = False Then
                For Each TreeNode In tnc2
                    ixml.getColumnDataRow(Hdr, TreeNode.Text)
                    udpno = ixml.getCSVno(Hdr)
                    usercsvno = csvno

                    'データを転記する
                    ixml.setUserUsed(Hdr, 0)
                    ixml.setCsvNo(Hdr, csvno)

                    '----戻りの情報で入力用define格納 ----
                    ixml.getRecordDetailDrForTempTable(sendRow, newDt, udpno)
                    newDr = Nothing
                    newDr = ixml.getRecordDetailNewDr()
                    newDr.ItemArray = sendRow.ItemArray
                    ixml.setRecordDetailCsvNo(newDr, usercsvno)
                    ixml.SetRecordDetailNewDr(newDr)
                    csvno = csvno + 1
                Next
            End If
            If chkUseRecord3.Checked = False Then
                For Each TreeNode In tnc3
                    ixml.getColumnDataRow(Hdr, TreeNode.Text)
                    udpno = ixml.getCSVno(Hdr)
                    usercsvno = csvno

                    'データを転記する
                    ixml.setUserUsed(Hdr, 0)
                    ixml.setCsvNo(Hdr, csvno)

                    '----戻りの情報で入力用define格納 ----
                    ixml.getRecordDetailDrForTempTable(sendRow, newDt, udpno)
                    newDr = Nothing
                    newDr = ixml.getRecordDetailNewDr()
                    newDr.ItemArray = sendRow.ItemArray
                    ixml.setRecordDetailCsvNo(newDr, usercsvno)

                    ixml.SetRecordDetailNewDr(newDr)

                    csvno = csvno + 1
                Next
            End If

            ' After the layout is saved through ixml, InputUserFile is rewritten from a copy of
            ' ixml.MyDs with the current checkbox states applied, so the file holds both the new
            ' layout and the record-use flags.
            ixml.SetXmlSave()

            'レコード利用状態をXMLに記録
            dsTemp = New DataSet

            dsTemp = ixml.MyDs.Copy

            SetUseRecordInfo(dsTemp)

            dsTemp.WriteXml(InputUserFile, XmlWriteMode.IgnoreSchema)

            ' The cursor is only restored on success; on an error the exception is thrown on to
            ' the caller, which shows the message.
            Me.Cursor = Windows.Forms.Cursors.Default
            MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' フォームクロージングイベント（フォーム終了時処理）
    ''' 何かしら変更している場合には保存確認を促す
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' Both the toolbar close button and F12 arrive here through Close, and ChangeFlg is the
        ' only thing tested.
        Try
            ' If the answer is No, the changes are discarded and the form closes. A failed save
            ' cancels the close.
            If ChangeFlg = True Then
                If (MsgBox("設定が変更されています" & vbCrLf & "設定を保存しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text)) = MsgBoxResult.Yes Then
                    'TreeView上のデータを入力定義XMLに転記
                    SaveInfo()
                End If
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf _
                                         & ex.Message & vbCrLf _
                                         & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try
    End Sub
#End Region

#Region "追加チェックボックスによる項目制御の追加"


    ''' <summary>
    ''' レコード利用状態を取得する
    ''' </summary>
    ''' <param name="ixmlInfoDs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet, ByRef keyHash As Hashtable) As Boolean
        Try
            Dim usedValue As Integer = 0
            Dim recno As Integer = 0
            Dim recKey As String = String.Empty
            ' A missing table makes the Tables lookup return Nothing, and the call on it throws,
            ' which the catch turns into False.
            Dim dr() As DataRow = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select()
            If IsNothing(dr) Then
                Return False
            End If

            For i As Integer = 0 To dr.Length - 1
                ' TryParse leaves 0 when a value is not a number, so a non-numeric USED means
                ' unchecked; any non-zero number, such as 2, means checked.
                Integer.TryParse(dr(i).Item(c_USED), usedValue)
                Integer.TryParse(dr(i).Item(c_REC_NO), recno)
                ' Setting Checked here fires checkBox_CheckedChanged for each box whose state
                ' changes.
                Select Case recno
                    Case 1
                        If usedValue = 0 Then
                            chkUseRecord1.Checked = False
                        Else
                            chkUseRecord1.Checked = True
                        End If
                    Case 2
                        If usedValue = 0 Then
                            chkUseRecord2.Checked = False
                        Else
                            chkUseRecord2.Checked = True
                        End If
                    Case 3
                        If usedValue = 0 Then
                            chkUseRecord3.Checked = False
                        Else
                            chkUseRecord3.Checked = True
                        End If
                End Select
                recKey = dr(i).Item(c_RECORD_KEY)
                ' A repeated record number makes Add throw, and the function then returns False
                ' with the remaining rows unread.
                keyHash.Add(recno, recKey)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' その他の必須項目を取得する
    ''' </summary>
    ''' <param name="ixmlInfoDs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
        Try
            Dim aryList As New ArrayList
            ' A missing table, or a DBNull name that CStr cannot convert, ends in the catch and
            ' returns Nothing, so no partial list is ever returned.
            Dim dr() As DataRow = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select()
            If IsNothing(dr) Then
                Return Nothing
            End If

            For i As Integer = 0 To dr.Length - 1
                aryList.Add(CStr(dr(i).Item(c_MUST_COL_NAME)))
            Next
            Return aryList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' レコード利用状態をデータセットに設定する
    ''' </summary>
    ''' <param name="ixmlInfoDs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean
        Try
            ' The array has three elements, indexes 0 to 2, one for each record checkbox.
            Dim usedValue(2) As Integer
            Dim recno As Integer = 0
            Dim recKey As String = String.Empty
            If chkUseRecord1.Checked = True Then
                usedValue(0) = 1
            Else
                usedValue(0) = 0
            End If
            If chkUseRecord2.Checked = True Then
                usedValue(1) = 1
            Else
                usedValue(1) = 0
            End If
            If chkUseRecord3.Checked = True Then
                usedValue(2) = 1
            Else
                usedValue(2) = 0
            End If

            Dim dr() As DataRow
            Dim row As DataRow
            For i As Integer = 1 To 3
                ' For example, i = 2 selects the row whose REC_NO is 2 and stores usedValue(1); if
                ' a record row is missing, dr(0) throws and the function returns False without
                ' setting the later records.
                dr = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select("REC_NO='" & i & "'")
                row = dr(0)
                row.Item(c_USED) = usedValue(i - 1)
                ' AcceptChanges commits each edit; the caller then writes the current values with
                ' WriteXml.
                ixmlInfoDs.AcceptChanges()
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' チェックボックスチェックイベント
    ''' レコード利用状態によって対象項目を表示/非表示にする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub checkBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRecord1.CheckedChanged, chkUseRecord2.CheckedChanged, chkUseRecord3.CheckedChanged
        Try
            Dim chkBox As CheckBox = CType(sender, CheckBox)
            Dim isChecked As Boolean = chkBox.Checked
            Dim recNo As Integer = 0
            ' The checkbox Tag carries its record number; a Tag that is not a number gives 0,
            ' which matches no case below, so RemoveNodes and InsertNodes look up record 0.
            Integer.TryParse(chkBox.Tag, recNo)

            'Recordの利用状態がUnCheckedの時：該当レコードの項目を消す
            'Recordの利用状態がCheckedの時：消されていたレコードを戻す

            If Not isChecked Then
                Select Case recNo
                    Case 1
                        If Not chkUseRecord2.Checked Then
                            'エラーメッセージを表示
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                            chkUseRecord1.Checked = True
                            Exit Sub
                        End If
                    Case 2
                        If Not chkUseRecord1.Checked Then
                            'エラーメッセージを表示
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                            chkUseRecord2.Checked = True
                            Exit Sub
                        End If
                End Select
                ' RemoveNodes hides the group's nodes in both trees; they stay in the tnc list, so
                ' rechecking the box or saving still reaches them.
                RemoveNodes(recNo)

            Else
                ' When the left tree is empty, as it is while makeTreeView sets the boxes from the
                ' file, nothing is restored.
                If TreeView1.Nodes.Count = 0 Then
                    'nop
                Else
                    ' Restored nodes are all appended to the end of the left tree as used items,
                    ' whichever tree they were in before being hidden.
                    InsertNodes(recNo)
                End If
            End If
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' ツリービューノードに追加するかどうか判定する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsTreeNodeAdd(ByVal node As TreeNode) As Boolean
        Try
            Dim nodeName As String = node.Text
            ' Like with a trailing * is a prefix test, and wildcard characters inside a keyword
            ' keep their Like meaning. A number missing from hKeyword gives Nothing, and Nothing &
            ' "*" is "*", which every name matches. For example, with hKeyword(2) = "K" and record
            ' 2 unchecked, the node "K-code" returns False.
            Dim count As Integer = hKeyword.Count
            For i As Integer = 1 To count
                If nodeName Like hKeyword(i) & "*" Then
                    ' Only records 1 to 3 have checkboxes; a match on a higher record number never
                    ' hides a node.
                    Select Case i
                        Case 1
                            If chkUseRecord1.Checked Then
                                'Nop
                            Else
                                Return False
                            End If

                        Case 2
                            If chkUseRecord2.Checked Then
                                'Nop
                            Else
                                Return False
                            End If
                        Case 3
                            If chkUseRecord3.Checked Then
                                'Nop
                            Else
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
    '''  Recordに相当するノードを削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RemoveNodes(ByVal recNo As Integer) As Boolean
        Dim myKeyword As String
        Dim al As ArrayList
        Dim nodes As TreeNode()
        Dim nodes2 As TreeNode()
        Try
            ' Matching nodes are removed whatever their image index, so hidden must items also
            ' leave the left tree.
            myKeyword = hKeyword(recNo)
            al = New ArrayList
            For Each nd As TreeNode In TreeView1.Nodes
                If nd.Text Like myKeyword & "*" Then
                    'nop
                Else
                    al.Add(nd)
                End If
            Next

            ' The kept nodes are copied to an array and the collection is rebuilt from it with
            ' Clear and AddRange, because the collection cannot be changed inside the For Each
            ' over it; the kept nodes keep their order.
            nodes = CType(al.ToArray(GetType(TreeNode)), TreeNode())

            TreeView1.Nodes.Clear()
            TreeView1.Nodes.AddRange(nodes)

            '-----------------------------
            al.Clear()
            For Each nd As TreeNode In TreeView2.Nodes
                If nd.Text Like myKeyword & "*" Then
                    'nop
                Else
                    al.Add(nd)
                End If
            Next

            nodes2 = CType(al.ToArray(GetType(TreeNode)), TreeNode())

            TreeView2.Nodes.Clear()
            TreeView2.Nodes.AddRange(nodes2)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''  Recordに相当するノードを挿入
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertNodes(ByVal recNo As Integer) As Boolean
        Dim tn As ArrayList
        Try
            ' Any record number other than 1 to 3 leaves tn as Nothing, the For Each then throws,
            ' and the function returns False.
            Select Case recNo
                Case 1
                    tn = tnc1
                Case 2
                    tn = tnc2
                Case 3
                    tn = tnc3
            End Select

            For Each nd As TreeNode In tn
                TreeView1.Nodes.Add(nd)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' コレクションに追加する
    ''' </summary>
    ''' <param name="node"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKeywordCollection(ByVal node As TreeNode) As Boolean
        Try
            ' A node whose name starts with several keywords is added to each matching list.
            Dim count As Integer = hKeyword.Count
            For i As Integer = 1 To count
                If node.Text Like hKeyword(i) & "*" Then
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

#End Region

    ''' <summary>
    ''' プロシージャキー処理
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        Try
            ' KeyPreview is turned off while the key is handled and turned back on in the Finally
            ' block, whatever path is taken.
            KeyPreview = False

            Select Case (keyData)

                ' Returning True marks F4, F5, F6 and F10 as handled, so these keys do nothing on
                ' this screen.
                Case Keys.F4                ' 明細削除
                    Return True

                Case Keys.F5                ' 次ページ
                    Return True

                Case Keys.F6               ' 前ページ
                    Return True

                Case Keys.F10               ' 登録ボタンクリック
                    Return True

                Case Keys.F12               ' 閉じる
                    ' F12 closes the form, which goes through OnClosing and its save prompt.
                    Me.Close()
                    Return True

                Case Else
                    ' All other keys get the normal processing of the base form.
                    Return MyBase.ProcessCmdKey(msg, keyData)

            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf _
                                            & ex.Message & vbCrLf _
                                            & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            KeyPreview = True
        End Try
    End Function


End Class

' Lets the user choose which input columns appear in a CSV layout, and in what order, by moving
' items between two tree views. TreeView1 holds the used columns in output order and TreeView2
' holds the unused ones. OnLoad reads the in/out definition and then calls makeTreeView. That
' method builds both trees from a per-user copy of the input definition XML, creating the copy
' from the default file when it is missing. One relation group of columns is shown or hidden as a
' group by chkUseRecord1. Every move handler and the checkbox set ChangeFlg, and SaveInfo writes
' the tree order, the used flags and the checkbox state back to the user file.
Option Explicit On

Imports System.ComponentModel
Imports IT2ShareInfo.clsShareInfo
Imports GarleDex.clsScreenCtl
Imports PrivoLia.clsInputXml
Imports PrivoLia.clsInOutXml

Public Class FrmV7MapSetShipV2CSVIn
    Inherits System.Windows.Forms.Form

#Region "フィールド"

    '共通クラス
    Private info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Key of the row chosen in the list. OnLoad passes it to getInOutDefineDr to find this
    ''' screen's in/out definition.
    ''' </summary>
    Private DataKey As String = String.Empty
    ''' <summary>
    ''' Screen helper built in OnLoad. It supplies the title text and applies the standard
    ''' appearance to the labels and buttons.
    ''' </summary>
    Private scr As GarleDex.clsScreenCtl

    '画面ID
    Private Const DISPLAY_ID As String = "DISP_mapV7SetCSVShipV2"
    ''' <summary>
    ''' Starts as a fixed caption. OnLoad then replaces it with the full window title, so later
    ''' message boxes use that title.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetCSV"

    'インプットXMLクラス
    Private IOxml As clsInOutXml
    ''' <summary>
    ''' Reader for the per-user input definition. makeTreeView creates it, and SaveInfo later edits
    ''' its rows and saves through it.
    ''' </summary>
    Private ixml As clsInputXml
    ''' <summary>
    ''' In/out definition row for DataKey. It is filled once in OnLoad, and makeTreeView uses it to
    ''' find the default and user file names.
    ''' </summary>
    Private IoDr As DataRow = Nothing

    'CSVファイル定義
    Private InputUserFile As String = String.Empty
    ''' <summary>
    ''' Full path of the default definition. It is copied to InputUserFile when that file is
    ''' missing, and the reset button copies it over InputUserFile.
    ''' </summary>
    Private InputDefaultFile As String = String.Empty                    'CSV 定義

    'iconイメージリストタイプ
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    ''' <summary>
    ''' Set True by each move, reorder and checkbox handler, so OnClosing asks whether to save.
    ''' Loading and a successful save set it back to False.
    ''' </summary>
    Private ChangeFlg As Boolean = False '変更されたかのフラグ
    'C#マップからのけいか
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"                        'XMLに対応
    ''' <summary>
    ''' DataSet table and column names. The INPUT_DATA_MUST rows list extra column names that must
    ''' be treated as required, beyond the per-item must flag.
    ''' </summary>
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"                            'XML列に対応
    Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"                        'XMLに対応
    Private Const c_REC_NO As String = "REC_NO"                                           'XML列に対応
    Private Const c_USED As String = "USED"                                               'XML列に対応
    ''' <summary>
    ''' Column in the CSV_RECORD_USED row. GetUseRecordInfo copies it into recRelation, which
    ''' selects the relation group that the checkbox shows or hides.
    ''' </summary>
    Private Const c_RECORD_KEY As String = "RECORD_KEY"
    Private Const SELECT_TITLE As String = "利用項目選択"

    'レコードの利用を設定
    Private recRelation As Integer = 0      '伝票か明細か
    Private recRecordNo As Integer = 0      'レコードNo
    ''' <summary>
    ''' Every node whose relation equals recRelation, whichever tree it was placed in. InsertNodes
    ''' re-adds these same node objects when the checkbox is turned back on.
    ''' </summary>
    Private nodeCollection As New ArrayList() '非表示項目の一旦格納
    ''' <summary>
    ''' Texts of the nodes in nodeCollection. RemoveNodes matches on these names, not on node
    ''' references, to drop the group from both trees.
    ''' </summary>
    Private nodeNameList As New ArrayList()

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' The shared info and the data key are only stored here. All screen setup waits for OnLoad,
    ''' when the designer controls exist.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)

        'この呼び出しはデザイナーで必要です。
        InitializeComponent()

        info = paraInfo
        DataKey = paraDataKey
    End Sub
#End Region

#Region "画面起動時"
    ''' <summary>
    ''' The order matters here: the in/out definition must be read before makeTreeView can find the
    ''' XML file names. The checkbox handler is attached only after the trees are built.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            Dim strPoleStr As String = String.Empty                        '定義情報
            Dim strPoleType As String = String.Empty                       '定義情報

            'screenクラスの設定
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' Reads the screen layout definition from the chain's XML directory, named after
            ' DISPLAY_ID.
            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            'OEM情報設定
            If info.SYSTEM_OEM_FLG = 1 Then
                ' When the OEM flag is 1, the icon, background and panel come from the OEM
                ' settings and the toolbar switches to the OEM image list.
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            'クラスのインスタンス
            IOxml = New clsInOutXml()

            '設定ファイル読込
            If IOxml.initReadXml(info.DIR_CHAIN_XML) = False Then
                ' Without the in/out definition file no file names can be resolved, so the form
                ' shows a message and closes before any tree is built.
                Call MsgBox("画面起動に失敗しました" & vbCrLf & _
                                                     "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

            '一覧からダブルクリックされたデータの定義情報を取得する
            Call IOxml.getInOutDefineDr(IoDr, Me.DataKey, 1, 1)

            ''ポール種別取得
            strPoleType = IOxml.getDataName(IoDr)

            'ポール種類（inout種別）
            strPoleStr = "入力"

            'タイトルに定義名設定
            Me.Text = scr.getMyTitle() & "【" & strPoleType & "】【" & strPoleStr & "】"
            'タイトル設定
            Me.DISPLAY_NAME = Me.Text


            'スクリーンクラスのプロパティ設定
            scr.setSimpleObjectProperty(Me.lblTiTle)
            Me.scr.setSimpleObjectProperty(Me.lblexp)
            Me.scr.setSimpleObjectProperty(Me.lblL)
            Me.scr.setSimpleObjectProperty(Me.lblR)
            Me.scr.setSimpleObjectProperty(Me.btnDown)
            Me.scr.setSimpleObjectProperty(Me.btnToL)
            Me.scr.setSimpleObjectProperty(Me.btnToR)
            Me.scr.setSimpleObjectProperty(Me.btnUp)
            

            '履歴情報取得
            Me.info.setProcHistory(Me.Text, "画面表示", 0)

            ' A failure inside makeTreeView has already shown its own message, so the form is
            ' disposed here without another one.
            If makeTreeView() = False Then
                Me.Dispose()
                Exit Sub
            End If

            'チェックボックスイベントを定義
            AddHandler chkUseRecord1.CheckedChanged, AddressOf Me.checkBox_CheckedChanged

        Catch ex As Exception
            Call MsgBox("画面起動に失敗しました" & vbCrLf & _
                        ex.Message & vbCrLf & _
                        ex.StackTrace, _
                        MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "makeTree2"
    ''' <summary>
    ''' TreeView作成
    ''' </summary>
    ''' <returns>TRUE：成功　FALSE：失敗</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function makeTreeView() As Boolean
        ' Column numbers marked for CSV use, in the order getUserSetCsvNo returns them. Nodes are
        ' added in this order, so the initial tree order follows it.
        Dim CsvUseArray As ArrayList = New ArrayList()  '利用しているCsvNoを礼儀正しく格納する
        Dim strItemName As String
        Dim lngColNoLeft As Integer
        Dim lngItemMust As Integer
        Dim tmpNodes As New TreeNode()
        Dim xmlCsvNo As DataRow = Nothing
        Dim intRelation As Integer

        ' Rebuilds everything from the user file. It is used for the first display, for the
        ' cancel-changes button and after the reset to the default file.
        Try
            ' The hidden group is collected again on each rebuild. Without this reset, a reload
            ' would add the same columns to nodeCollection twice.
            nodeCollection = New ArrayList()
            nodeNameList = New ArrayList()
            ChangeFlg = False

            TreeView1.Nodes.Clear()                                 'treeをクリア
            TreeView2.Nodes.Clear()

            'XMLから情報取得
            '@dxv 仮想マシン定義ファイル
            InputDefaultFile = IO.Path.Combine(Me.info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            '@dxu 仮想マシンユーザ月定義ファイル
            InputUserFile = IO.Path.Combine(Me.info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            'ユーザー定義ファイルがない場合
            If IO.File.Exists(InputUserFile) = False Then
                ' The first open for a user seeds the user file from the default. Later edits then
                ' change only the user copy.
                IO.File.Copy(InputDefaultFile, InputUserFile)
            End If

            ' The user file is parsed here. A parse failure shows the file path and closes the
            ' form.
            ixml = New clsInputXml(InputUserFile)
            If ixml.initInputXml() = False Then
                Call MsgBox("画面起動に失敗しました" & vbCrLf & _
                            "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            Dim ixmlInfoDs As New DataSet()
            ' The must list and the record-use settings are read from a copy of the loaded
            ' DataSet, not from ixml.MyDs itself.
            ixmlInfoDs = ixml.MyDs.Copy

            'Category:その他システムが必須とする項目指定
            Dim mustColmn As ArrayList = New ArrayList()
            '@dxv その他システムが必須とする項目指定（必須の時にはImageＩｎｄｅｘを１にする）

            mustColmn = GetOtherMustInfo(ixmlInfoDs)

            'Category:レコード使っているかどうかの判定
            GetUseRecordInfo(ixmlInfoDs)
            ' On a rebuild the checkbox handler is already attached. Setting Checked inside
            ' GetUseRecordInfo can then fire it and set ChangeFlg, so the flag is cleared again
            ' here.
            ChangeFlg = False


            'CSV利用カラムの取得
            CsvUseArray = ixml.getUserSetCsvNo()

            'XMLから取得した列でツリー作成
            For ciCopy As Integer = 0 To CsvUseArray.Count - 1
                'カラム順でデータ取得
                ixml.getColumnDataRow(xmlCsvNo, CType(CsvUseArray(ciCopy), Integer))
                '項目名称
                strItemName = ixml.getItemName(xmlCsvNo)
                '列位置
                lngColNoLeft = ixml.getUserUsed(xmlCsvNo)
                '必須か否か
                lngItemMust = ixml.getItemMust(xmlCsvNo)
                ' The relation value is compared with recRelation in IsTreeNodeAdd to decide
                ' whether this column belongs to the group that can be hidden.
                intRelation = ixml.getInputDBRelation(xmlCsvNo)

                'ツリーノード設定
                tmpNodes = New TreeNode()
                ' A column is red (image 1) when its own must flag is 1 or its name appears in the
                ' INPUT_DATA_MUST list, and blue (image 2) otherwise. Image 1 is also what the
                ' move handlers test to keep a column from leaving TreeView1.
                If lngItemMust = 1 Then
                    'カレントノードに設定
                    tmpNodes.ImageIndex = 1     '赤
                    tmpNodes.SelectedImageIndex = 1
                    tmpNodes.Text = strItemName
                Else
                    If mustColmn.Contains(strItemName) = True Then
                        tmpNodes.ImageIndex = 1         '赤
                        tmpNodes.SelectedImageIndex = 1
                        tmpNodes.Text = strItemName
                    Else
                        tmpNodes.ImageIndex = 2     '青
                        tmpNodes.SelectedImageIndex = 2
                        tmpNodes.Text = strItemName
                    End If
                End If
                '利用が０なら右ツリーへ、それ以外なら左ツリーへ

                If lngColNoLeft = 0 Then
                    ' A used value of 0 places the column in the unused tree. For example, with
                    ' recRelation 2, an item of relation 2 while the checkbox is off goes to
                    ' neither tree and is kept only in nodeCollection.
                    If IsTreeNodeAdd(intRelation, tmpNodes) = True Then
                        TreeView2.Nodes.Add(tmpNodes)
                    End If
                Else
                    If IsTreeNodeAdd(intRelation, tmpNodes) = True Then
                        TreeView1.Nodes.Add(tmpNodes)
                    End If
                End If

            Next

            Return True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
            Return False
        End Try
    End Function
#End Region

#Region "TreeView1_DoubleClick"
    ''' <summary>
    ''' Moves the selected used column to the unused tree. Red columns are refused with a message
    ''' and stay where they are.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        Try
            Dim node As TreeNode

            If Me.TreeView1.SelectedNode.ImageIndex = 1 Then
                Call MsgBox(Me.TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Text)
            Else
                node = Me.TreeView1.SelectedNode
                '除去して逆側に移動
                Me.TreeView1.Nodes.Remove(node)
                Me.TreeView2.Nodes.Add(node)
                ChangeFlg = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "TreeView2_DoubleClick"
    ''' <summary>
    ''' Moves the selected unused column back to the end of the used list. There is no required-item
    ''' check in this direction.
    ''' </summary>
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles TreeView2.DoubleClick

        Try
            Dim node As TreeNode

            node = Me.TreeView2.SelectedNode
            '除去して逆側に移動
            Me.TreeView2.Nodes.Remove(node)
            Me.TreeView1.Nodes.Add(node)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "btnToR_Click"
    ''' <summary>
    ''' Does the same as double-clicking in TreeView1, but first checks that a node is selected.
    ''' </summary>
    Private Sub btnToR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try
            Dim node As TreeNode
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            If Me.TreeView1.SelectedNode.ImageIndex = 1 Then
                Call MsgBox(Me.TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Text)
            Else
                node = Me.TreeView1.SelectedNode
                '除去して逆側に移動
                Me.TreeView1.Nodes.Remove(node)
                Me.TreeView2.Nodes.Add(node)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "btnToL_Click"
    ''' <summary>
    ''' Does the same as double-clicking in TreeView2, but first checks that a node is selected, and
    ''' appends the node at the end of TreeView1.
    ''' </summary>
    Private Sub btnToL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            Dim node As TreeNode
            If IsNothing(Me.TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            node = Me.TreeView2.SelectedNode
            '除去して逆側に移動
            Me.TreeView2.Nodes.Remove(node)
            Me.TreeView1.Nodes.Add(node)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "btnUp_Click"
    ''' <summary>
    ''' Moves the selected node up one place. For example, the node at index 2 is removed, leaving
    ''' the others in place, and reinserted at index 1. Reselecting it keeps the focus on the moved
    ''' item.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            Dim node As TreeNode
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            node = Me.TreeView1.SelectedNode
            Dim index As Integer = Me.TreeView1.Nodes.IndexOf(node)
            If index = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(node)
            Me.TreeView1.Nodes.Insert(index - 1, node)
            Me.TreeView1.SelectedNode = node
            ChangeFlg = True
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "btnDown_Click"
    ''' <summary>
    ''' Removing the node first shortens the list by one, so inserting at index + 1 places it one
    ''' position lower. For example, with four nodes, the node at index 1 ends at index 2. The last
    ''' node cannot move down.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            Dim node As TreeNode
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            node = Me.TreeView1.SelectedNode
            Dim index As Integer = Me.TreeView1.Nodes.IndexOf(node)
            If index = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(node)
            Me.TreeView1.Nodes.Insert(index + 1, node)
            Me.TreeView1.SelectedNode = node
            ChangeFlg = True
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "TreeView1_DragItemDrag"
    ''' <summary>
    ''' Drag starts in either tree carry the TreeNode itself as the data, which the DragDrop
    ''' handlers read back by type name.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag

        Try
            ' ドラッグを開始する
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "TreeView2_DragItemDrag"
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag

        Try
            ' ドラッグを開始する
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "TreeView1_DragDrop"
    Private Sub TreeView1_DragDrop(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles TreeView1.DragDrop
        Try


            ' Only TreeNode data is handled. Any other dropped data is ignored.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim clientPoint As Point            ' クライアント座標の
                Dim targetNode As TreeNode          ' ドロップ先ノード
                Dim dragNode As TreeNode            ' ドラッグノード
                Dim index As Integer                ' 挿入位置のインデックス

                '【クライアント座標とノードの取得】
                ' マウス座標をクライアント座標に変換する
                clientPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                ' クライアント座標にあるノードを取得する
                targetNode = CType(sender, TreeView).GetNodeAt(clientPoint)
                ' ドラッグ中のノードを取得
                dragNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                '【ノードの挿入位置へ移動】

                ' ドロップ先ノードのインデックス
                index = 0
                ' A drop on blank space (-1) appends at the end. Any other target inserts the
                ' node before that target.
                index = Me.TreeView1.Nodes.IndexOf(targetNode)
                ' The dragged node is taken out of the unused tree before it is inserted into
                ' TreeView1.
                Me.TreeView2.Nodes.Remove(dragNode)                     ' 元の場所からも除去

                ' 無事にレベルが取得できたのであれば，それを保持する
                If index >= 0 Then
                    Me.TreeView1.Nodes.Insert(index, dragNode)
                Else
                    Me.TreeView1.Nodes.Add(dragNode)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
#End Region

#Region "TreeView2_DragDrop"
    ''' <summary>
    ''' Dropping onto the unused tree applies the same required-item rule as the buttons. A red node
    ''' is refused, and nothing is moved or flagged as changed.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles TreeView2.DragDrop
        Try


            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim clientPoint As Point            ' クライアント座標の
                Dim targetNode As TreeNode          ' ドロップ先ノード
                Dim dragNode As TreeNode            ' ドラッグノード
                Dim index As Integer                ' 挿入位置のインデックス

                '【クライアント座標とノードの取得】
                ' マウス座標をクライアント座標に変換する
                clientPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                ' クライアント座標にあるノードを取得する
                targetNode = CType(sender, TreeView).GetNodeAt(clientPoint)
                ' ドラッグ中のノードを取得
                dragNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                '【ノードの挿入位置へ移動】

                If dragNode.ImageIndex = 1 Then
                    Call MsgBox(dragNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Text)

                Else
                    ' ドロップ先ノードのインデックス
                    index = 0
                    ' A drop on blank space (-1) appends at the end.
                    index = Me.TreeView2.Nodes.IndexOf(targetNode)
                    Me.TreeView1.Nodes.Remove(dragNode)                     ' 元の場所からも除去

                    ' 無事にレベルが取得できたのであれば，それを保持する
                    If index >= 0 Then
                        Me.TreeView2.Nodes.Insert(index, dragNode)
                    Else
                        Me.TreeView2.Nodes.Add(dragNode)
                    End If
                    ChangeFlg = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)

        End Try
    End Sub
#End Region

#Region "TreeView1_DragEnter"
    ''' <summary>
    ''' Allowing Move on entry lets the cursor show a drop is possible, so DragDrop can then fire
    ''' for this tree.
    ''' </summary>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' ドラッグ＆ドロップするのは MOVE のみ
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "TreeView2_DragEnter"
    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            ' ドラッグ＆ドロップするのは MOVE のみ
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "TreeView1_AfterSelect"
    ''' <summary>
    ''' Enables or disables the up and down buttons from the selected node's position. With a single
    ''' node, its index 0 matches the first branch, so Down stays enabled and btnDown_Click refuses
    ''' the move with a message.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim node As TreeNode
            node = Me.TreeView1.SelectedNode
            Dim index As Integer = Me.TreeView1.Nodes.IndexOf(node)
            If index = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf index = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "画面イベント"
    '----------------------------------------------
    '画面イベント処理
    '----------------------------------------------
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' ToolBar1 only closes the form. Any unsaved-change prompt comes from OnClosing.
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' The button Tag picks the action. CLR rebuilds the trees from the user file, which
            ' drops unsaved moves, and REC saves.
            Select Case e.Button.Tag
                Case "CLR"
                    If MsgBox("変更内容は無効となりますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
                        If makeTreeView() = False Then
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                Case "REC"
                    If MsgBox("変更内容を保存しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
                        ' ChangeFlg is cleared only after SaveInfo returns. A save that throws
                        ' goes to the Catch below, which shows the error and closes the form.
                        SaveInfo()
                        ChangeFlg = False
                    End If
            End Select
        Catch ex As Exception
            Call MsgBox("予期せぬエラーが発生しました" & vbCrLf & _
                        ex.Message & vbCrLf & _
                        ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Try
            If MsgBox("設定情報を導入時の状態に戻します。" & vbCrLf & _
                      "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
                ' Overwrites the user file with the default definition. The trees are then rebuilt
                ' from it, so the layout returns to its initial state.
                System.IO.File.Copy(Me.InputDefaultFile, Me.InputUserFile, True)

                If makeTreeView() = False Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Call MsgBox("画面表示に失敗しました" & vbCrLf & _
                        ex.Message & vbCrLf & _
                        ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Columns are located by their node text. TreeView1 nodes get used = 1 and CSV numbers 1..n in
    ''' tree order. TreeView2 nodes, and then the hidden group when the checkbox is off, get used =
    ''' 0 and the numbers that follow. Errors are rethrown to the caller.
    ''' </summary>
    Private Sub SaveInfo()
        Dim xmlCsvNo As DataRow = Nothing
        Dim intSeq As Integer = 1           'シーケンス番号を設定

        Try
            xmlCsvNo = Nothing

            'マウスビジー
            Me.Cursor = Cursors.WaitCursor

            'TreeViewを順次舐め、出力順を一番上から設定
            For Each _Node As TreeNode In Me.TreeView1.Nodes

                'カラム順でデータ取得
                ixml.getColumnDataRow(xmlCsvNo, _Node.Text)
                'CSV利用に設定
                ixml.setUserUsed(xmlCsvNo, 1)
                'CSV順序に更新
                Call ixml.setCsvNo(xmlCsvNo, _Node.Index + 1)

                ' intSeq ends one past the count of used nodes. For example, with three used
                ' columns numbered 1 to 3, intSeq is 4, so the first unused column gets 4.
                intSeq += 1         '表示位置は一個加算
            Next

            For Each _Node As TreeNode In Me.TreeView2.Nodes

                'カラム順でデータ取得
                ixml.getColumnDataRow(xmlCsvNo, _Node.Text)

                'CSV利用に設定
                ixml.setUserUsed(xmlCsvNo, 0)
                'CSV順序に更新
                Call ixml.setCsvNo(xmlCsvNo, intSeq)

                intSeq += 1         '表示位置は一個加算
            Next
            ' When the group is hidden, its columns appear in neither tree. They are therefore
            ' written here as unused and numbered after the TreeView2 columns.
            If chkUseRecord1.Checked = False Then
                For Each node As TreeNode In nodeCollection

                    ixml.getColumnDataRow(xmlCsvNo, node.Text)
                    ixml.setUserUsed(xmlCsvNo, 0)
                    Call ixml.setCsvNo(xmlCsvNo, intSeq)

                    intSeq += 1         '表示位置は一個加算
                Next
            End If

            ' The DataSet copy is taken after the column edits above, so the file written below
            ' contains them together with the updated USED flag of CSV_RECORD_USED. It replaces
            ' InputUserFile.
            ixml.SetXmlSave()
            'UserFile上書き保存処理
            Dim ixmlInfoDs As New DataSet()
            ixmlInfoDs = ixml.MyDs.Copy
            Call SetUseRecordInfo(ixmlInfoDs)
            ixmlInfoDs.WriteXml(InputUserFile, XmlWriteMode.IgnoreSchema)

            Me.Cursor = Cursors.Default
            MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Text)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Action_Closingアクション
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        ' If nothing has changed, the form closes without a prompt.
        Try
            ' Answering No closes without saving. A failed save cancels the close.
            If ChangeFlg = True Then
                If MsgBox("設定が変更されています" & vbCrLf & _
                          "設定を保存しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
                    SaveInfo()
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & _
                    ex.Message & vbCrLf & _
                    ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try
    End Sub
#End Region

#Region "GetUseRecordInfo"
    ''' <summary>
    ''' 出荷荷姿の利用判定を取得
    ''' </summary>
    ''' <param name="ixmlInfoDs">指定DataSet</param>
    ''' <returns>True:成功　False:失敗</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean
        ' Reads the first CSV_RECORD_USED row. Its USED value sets the checkbox, and its
        ' RECORD_KEY and REC_NO values are stored. An empty table makes appDR(0) throw, and the
        ' Catch turns that into False.
        Try
            Dim iUsed As Integer = 0
            Dim iRecNo As Integer = 0
            Dim iRelation As Integer = 0
            Dim appDR() As DataRow = Nothing

            'CSV_RECORD_USEDのデータを取得
            appDR = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select()
            '利用しているデータがない場合
            If IsNothing(appDR) Then
                Return False
            End If

            'DBからデータ取得
            Integer.TryParse(CStr(appDR(0).Item(c_USED)), iUsed)
            Integer.TryParse(CStr(appDR(0).Item(c_REC_NO)), iRecNo)
            Integer.TryParse(CStr(appDR(0).Item(c_RECORD_KEY)), iRelation)

            'チェックボックスの設定
            If iUsed = 0 Then
                chkUseRecord1.Checked = False
            Else
                chkUseRecord1.Checked = True
            End If

            '各項目に格納
            recRelation = iRelation
            recRecordNo = iRecNo

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''判定する必要がある項目
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
        ' Collects the MUST_COL_NAME value of each INPUT_DATA_MUST row. makeTreeView compares
        ' these names with item names to mark extra columns as required. Any exception returns
        ' Nothing.
        Try
            '''戻り値用
            Dim strInfo As New ArrayList
            '''ソート済みデータテーブル
            Dim appDR() As DataRow = Nothing

            'その他の必須要対応達

            'INPUT_DATA_MUSTのデータを取得
            appDR = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select()

            '利用しているデータがない場合
            If IsNothing(appDR) Then
                Return Nothing
            End If

            'DBからデータ取得
            Dim otherMustCount As Integer = appDR.Length - 1
            For oLoop As Integer = 0 To otherMustCount
                strInfo.Add(CStr(appDR(oLoop).Item(c_MUST_COL_NAME)))
            Next

            Return strInfo

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region "SetUseRecordInfo"
    ''' <summary>
    ''' 出荷荷姿の利用を設定
    ''' </summary>
    ''' <param name="ixmlInfoDs">指定DataSet</param>
    ''' <returns>True:成功　False:失敗</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean
        ' Writes the checkbox state as 1 or 0 into USED of the first CSV_RECORD_USED row of the
        ' DataSet it is given. SaveInfo passes a copy, so ixml.MyDs itself is not changed here.
        Try
            Dim iUsed As Integer = 0
            Dim appDR() As DataRow = Nothing

            'チェックボックスの設定
            If chkUseRecord1.Checked = True Then
                iUsed = 1
            Else
                iUsed = 0
            End If

            'CSV_RECORD_USEDのデータを取得
            appDR = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select(String.Empty)
            'DBに書き込み
            appDR(0).Item(c_USED) = iUsed
            ' AcceptChanges marks the edit as committed in the DataSet before it is written to the
            ' file.
            ixmlInfoDs.AcceptChanges()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "CheckChanged"
    ''' <summary>
    ''' Turning the box on re-adds the stored group to TreeView1, but only when TreeView1 already
    ''' has nodes. Turning it off removes the group by name from both trees. Either way the change
    ''' counts as an edit.
    ''' </summary>
    Private Sub checkBox_CheckedChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)
        Try
            ' チェックが入っていればtrue、
            ' チェックが入っていなければfalseが、Checkedに代入されます
            Dim cb As CheckBox = DirectCast(sender, CheckBox)
            Dim blnChecked As Boolean = cb.Checked
            If blnChecked = True Then
                'ツリーノードが０件の時は追加しない
                If Me.TreeView1.Nodes.Count <> 0 Then
                    '出荷荷姿情報利用あり
                    InsertNodes()
                End If
            Else
                RemoveNodes()
                '出荷荷姿情報利用なし
            End If

            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region


#Region "IsTreeNodeAdd"
    ''' <summary>
    ''' IsTreeNodeAdd
    ''' </summary>
    ''' <param name="intRelation">伝票か明細かの区分</param>
    ''' <param name="tmpNodes">追加するTreeNode</param>
    ''' <returns>True：成功　False：失敗</returns>
    ''' <remarks>
    ''' TreeNodeオブジェクトを追加できるかチェック
    ''' </remarks>
    Private Function IsTreeNodeAdd(ByVal intRelation As Integer, ByVal tmpNodes As TreeNode) As Boolean
        ' Columns of the recRelation group are always recorded for later show or hide. They are
        ' only blocked from a tree when the checkbox is off. Columns of any other relation are
        ' always added.
        Try
            If intRelation = recRelation Then
                'アドできない場合の格納先
                nodeCollection.Add(tmpNodes)
                'リストに格納
                nodeNameList.Add(tmpNodes.Text)
                If chkUseRecord1.Checked = False Then
                    '含まないモード
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "ノード削除"
    ''' <summary>
    ''' ノード削除
    ''' </summary>
    ''' <returns>True：成功　False：失敗</returns>
    ''' <remarks>
    ''' 伝票か明細かの区分をチェックし、しない場合はノードから削除する
    ''' 編集後、表示されているツリーノードの数が表示件数
    ''' </remarks>
    Private Function RemoveNodes() As Boolean
        ' Rebuilds each tree without the nodes named in nodeNameList. The removed node objects
        ' stay in nodeCollection, so InsertNodes can restore them later.
        Try
            Dim appList As ArrayList
            Dim tmp1() As TreeNode
            Dim tmp2() As TreeNode
            Dim appNode As TreeNode
            Dim appNode2 As TreeNode

            'アドできない場合の格納先
            appList = New ArrayList()

            For Each appNode In Me.TreeView1.Nodes
                If nodeNameList.Contains(appNode.Text) = False Then
                    'お目当てのもののみ格納
                    appList.Add(appNode)
                End If
            Next

            tmp1 = CType(appList.ToArray(GetType(TreeNode)), TreeNode())
            ' 一旦すべてのnodeを削除する
            Me.TreeView1.Nodes.Clear()
            '絞り込んだノードを追加する
            Me.TreeView1.Nodes.AddRange(tmp1)

            appList.Clear()
            For Each appNode2 In Me.TreeView2.Nodes
                If nodeNameList.Contains(appNode2.Text) = False Then
                    appList.Add(appNode2)
                End If
            Next

            tmp2 = CType(appList.ToArray(GetType(TreeNode)), TreeNode())
            ' 一旦すべてのnodeを削除する
            Me.TreeView2.Nodes.Clear()
            '絞り込んだノードを追加する
            Me.TreeView2.Nodes.AddRange(tmp2)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "ノード追加"
    ''' <summary>
    ''' ノード追加
    ''' </summary>
    ''' <returns>True：成功　False：失敗</returns>
    ''' <remarks>
    ''' 編集後、表示されているツリーノードの数が表示件数
    ''' </remarks>
    Private Function InsertNodes() As Boolean
        ' Every stored group node is appended to the end of TreeView1, including ones that were in
        ' TreeView2 when the group was removed.
        Try
            '格納されているノードで削除されたものを追加
            For Each appNode As TreeNode In nodeCollection
                Me.TreeView1.Nodes.Add(appNode)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "キーイベント"
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is off while keys are processed here. The Finally block turns it back on
            ' on every path, including a return or an error.
            Me.KeyPreview = False

            Select Case keyData
                ' F4, F5, F6 and F10 are consumed with no action, so they do nothing on this
                ' screen. F12 closes the form, which goes through OnClosing. All other keys go to
                ' the default handling.
                Case Keys.F4                                                                    '検索
                    Return True
                Case Keys.F5                                                                    '追加登録
                    Return True
                Case Keys.F6                                                                    'CSV自動設定
                    Return True
                Case Keys.F10                                                                   'BOX取消
                    Return True
                Case Keys.F12                                                                   '閉じる
                    Me.Close()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            Call MsgBox("画面処理に失敗しました" & vbCrLf & _
                        ex.Message & vbCrLf & _
                        ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try

    End Function
#End Region
 
End Class

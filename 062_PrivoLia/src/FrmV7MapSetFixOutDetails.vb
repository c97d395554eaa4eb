' Edits the fixed-length output layout of one record in an output definition. On load, TreeView1
' gets the record's placed columns in start order, with blank nodes filling any gaps, and
' TreeView2 gets the columns that can still be placed. Each TreeView1 node has a settings table in
' RecordInHash, keyed by node text, holding length, start, attribute and decimal digits. Every
' move, add or edit ends in SortDetailInfo, which recomputes start positions from TreeView1 order.
' Saving checks the identifier and the total length, then rewrites the record's detail rows; undo
' restores the DataSet snapshot taken in the constructor and rebuilds both trees.
#Region "Imports"
Imports System.IO.Path
Imports WeldeVio.CommonLib

#End Region


''' <summary>
'''画面名：FrmV7MapSetFixOutDetails.vb
'''機能：定型帳票のレイアウト定義
'''作成：2008.05.16
'''</summary>
''' <remarks></remarks>
Public Class FrmV7MapSetFixOutDetails
    Inherits System.Windows.Forms.Form

#Region "変数定義"

    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    '共通処理用クラスの宣言
    '   共通変数クラス
    '   共通する情報を保持するクラス
    Dim info As IT2ShareInfo.clsShareInfo

    '処理に利用する値
    '   DataKey：対象の基幹システム
    '   ProcType 処理区分
    '  　処理区分について
    '　 本画面は登録モードのため　更新時は　1 で宣言
    '   DataType データ区分        入力⇔出力の判断に利用
    '   InOutType　択一で表現     入力＋出力を集約した場合に利用
    Dim DataKey As String
    Dim ProcType As Integer = 1
    Dim DataType As Integer = 1
    Dim InOutType As Integer = 2
    ''' <summary>
    ''' Number of the record being edited; every oxml record and detail call in this form is scoped
    ''' by it.
    ''' </summary>
    Dim RecordNo As Integer
    ''' <summary>
    ''' Set to the fixed output label in OnLoad and shown in the window title.
    ''' </summary>
    Dim DataTypeName As String

    'ScreenCtlの宣言　画面制御クラス】
    Dim scr As GarleDex.clsScreenCtl

    'ヘルプ＋テストログ・エラーログ用画面ID
    '　　DISPLAY_HELP    ： ヘルプ表示用
    '　　DISPLAY_ID      ： 画面ID
    '  DISPLAY_NAME      : 画面の表示名
    Const DISPLAY_ID As String = "DISP_mapV7SetFixDetails"
    ''' <summary>
    ''' Replaced by the full window title in OnLoad, so later message box captions show the title
    ''' rather than this initial value.
    ''' </summary>
    Dim DISPLAY_NAME As String = "mapSetFixDetails"

    '画面間引数渡し用
    Private DataKeyAryLst As System.Collections.ArrayList
    ''' <summary>
    ''' In/out definition object; through IoDr it supplies the data name and the file name of the
    ''' definition loaded in makeTreeView.
    ''' </summary>
    Private IOxml As WeldeVio.CommonLib.clsInOutXml
    ''' <summary>
    ''' Filled by getInOutDefineDr in OnLoad and read again by makeTreeView, so OnLoad must run
    ''' before the trees are built.
    ''' </summary>
    Private IoDr As DataRow


    ''XMLClassのインスタンス作成
    Private oxml As WeldeVio.CommonLib.clsOutputXml
    ''' <summary>
    ''' Snapshot of oxml.MyDS taken in the constructor, before any edit; undo copies it back.
    ''' </summary>
    Private oxmlCopyDs As DataSet

    '変数宣言

    'データ種名称
    Private dataName As String

    Dim InputUserFile As String
    Dim InputDefaultFile As String

    '検索実行用のDr
    Dim tmpDr() As DataRow


    ''' <summary>
    ''' Maps each candidate item name to its CSV number; rebuilt on every makeTreeView call. A
    ''' duplicate item name makes Add throw, which makeTreeView reports before returning False.
    ''' </summary>
    Dim DataNameHash As System.Collections.Hashtable

    ''' <summary>
    ''' Set True after each layout change and reset to False whenever the trees are rebuilt.
    ''' </summary>
    Dim ChangeFlg As Boolean = False

    'Hashtable内部定数
    Const c_ColLen As String = "ColLen"
    ''' <summary>
    ''' Keys of the per-node settings table stored in RecordInHash. setNewDetailInfo and
    ''' makeNewDetailInfo always create all four together.
    ''' </summary>
    Const c_ColStart As String = "ColStart"
    Const c_Colatrr As String = "ColAttr"
    Const c_ColFewLen As String = "ColFewLen"
    ''' <summary>
    ''' Text of the identifier node. Nodes are tested with IndexOf, so any node whose text contains
    ''' this string is treated as the identifier: it cannot be moved out, its fields are disabled,
    ''' and it is not written as a detail row.
    ''' </summary>
    Const c_IDENT_NAME As String = "+識別子"

    '項目の選択されている内容を保持
    'ハッシュテーブルの中にテーブルを作成し、参照
    '1)項目名
    'パフォーマンスの観点から、work的にレコードごとに保持する

    'Tree操作用
    Private RecordInHash As System.Collections.Hashtable
    'Treeノード制御用　1 : Tree1からの移動　：　2 : Tree2からの移動
    Dim NodeMoveTree As Integer
    ''' <summary>レコード名：空白</summary>
    ''' <remarks></remarks>
    Private SpaceNo As Integer
    ''' <summary>
    ''' Prefix of blank-node texts; SpaceNo is appended to it. SpaceNo is never reset, not even by
    ''' makeTreeView, so each new blank gets a number not used before and its RecordInHash key stays
    ''' unique.
    ''' </summary>
    Const c_SPACE_NAME As String = "+空白"

#End Region

#Region "コンポーネント デザイナで生成されたコード "

    ''' <summary>
    ''' Keeps the shared info and the caller's definition objects, so edits made through oxml act on
    ''' the object the caller passed in.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, _
                   ByRef paraIOxml As clsInOutXml, ByRef paraOxml As clsOutputXml, _
                   ByVal paraRecordNo As Integer)

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        info = paraInfo
        DataKey = paraDataKey
        oxml = paraOxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        ' The snapshot is a copy, so later edits to oxml.MyDS do not change it and undo can return
        ' to the state at open.
        oxmlCopyDs = oxml.MyDS.Copy


    End Sub

#End Region


#Region "画面起動時の処理"

    ''' <summary>
    ''' 画面表示時に行う処理をすべて行う
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Any exception raised during screen setup or tree building is reported, and the form
        ' closes.
        Try
            '画面制御クラス初期設定及び初期表示処理
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' Screen properties come from a layout XML in the chain XML directory; the file name
            ' is fixed here rather than taken from DISPLAY_ID.
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, "DISP_mapV7SetFixDetails.xml"))
            ' With the OEM flag set, the icon, background and toolbar images are swapped for the
            ' OEM set.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If
            '画面表示項目のセット

            'データ種名称
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 2)
            dataName = IOxml.getDataName(IoDr)
            ' This screen only handles output layouts, so the direction label is fixed.
            DataTypeName = "出力"

            'タイトル表示部
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"


            ' From here on, DISPLAY_NAME holds the full title, including data name and direction.
            DISPLAY_NAME = Me.Text

            'ラベル
            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)

            'ボタン系（保守）
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)


            'ＰＴＢの場合以下のメソッドの値変更
            If DataKey = "PTB" Then
                ' For PTB, record length and start position may go up to 9999.
                Me.txtRecLen.MaxValue = 9999
                Me.txtStart.MaxValue = 9999

            End If


            '項目の存在開始アドレス
            If Me.makeTreeView() = False Then
                ' makeTreeView returns False after it has already shown its own message, so the
                ' form is simply disposed here.
                Me.Dispose()
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf _
                    & ex.Message & vbCrLf _
                    & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try

    End Sub


    ''' <summary>
    ''' ツリービューの作成
    ''' </summary>
    ''' <returns>True:正常終了/False:異常終了</returns>
    ''' <remarks></remarks>
    Private Function makeTreeView() As Boolean

        ' Builds both trees and RecordInHash from the definitions. Columns used by this record go
        ' into TreeView1, ordered by start position, with blank nodes covering any gaps. Unused
        ' columns listed for the record in the DEF file go into TreeView2. Because the method
        ' resets all working state, undo can call it again.
        Try
            'Variant の宣言
            '形式名称
            Dim strName As String
            '形式に設定されているCSV項目番号（全体）
            Dim NewStrNo As System.Collections.ArrayList
            '項目毎のデータRow
            Dim oxmlColumnDataRow As DataRow
            Dim MyNode As TreeNode
            'Treeview１の方に入っているレコード情報
            Dim objListNo As System.Collections.ArrayList
            Dim tmpMyhas As System.Collections.Hashtable
            Dim MobjMynode As TreeNode
            Dim objNode As TreeNode
            Dim dwRowDetail As DataRow
            Dim detailHash As System.Collections.Hashtable

            NewStrNo = New System.Collections.ArrayList
            ' Both trees and all working tables are cleared first, so a rebuild after undo starts
            ' from nothing.
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()
            MyNode = New TreeNode
            objListNo = New ArrayList
            tmpMyhas = New System.Collections.Hashtable
            objNode = New TreeNode
            DataNameHash = New System.Collections.Hashtable

            Dim ArrWork As New ArrayList
            Dim UsedCsvNo As New ArrayList

            '定義体の識別子が変わる可能性があるので、再度取得
            Dim RecordLineDr As DataRow

            ' The record row is read again each time, because the identifier and length may have
            ' changed since the last build.
            oxml.getRecordInfoDr(RecordLineDr, RecordNo)
            Me.txtIdent.Text = oxml.getRecordInfoIdent(RecordLineDr)

            Me.txtRecLen.Text = oxml.getRecordInfoLength(RecordLineDr)

            Me.txtDataName.Text = Me.dataName

            Me.txtRecordName.Text = oxml.getRecordInfoName(RecordLineDr)

            '各項目の詳細定義を入れるテーブル
            '　レコードが変わるたびにクリアすること

            Me.RecordInHash = New System.Collections.Hashtable
            ' RecordInHash and tmpDr are reset together, because settings belong to one build of
            ' the trees only.
            Me.tmpDr = Nothing

            Me.ChangeFlg = False

            '登録用画面から呼ばれたとき　一時的に使う処理

            Dim tmpxmlfile As String
            ' The DEF file path is the chain XML directory plus the file name stored in IoDr. It
            ' is loaded into a separate clsOutputXml, so it is only read here and never edited.
            tmpxmlfile = System.IO.Path.Combine(info.DIR_CHAIN_XML, Me.IOxml.getDataDefFile(Me.IoDr))
            Dim MyInOutXML As New WeldeVio.CommonLib.clsOutputXml(tmpxmlfile)
            ' A missing DEF file closes the form; the False return also makes OnLoad dispose it.
            If Not MyInOutXML.initOutputXml() Then
                MsgBox("画面起動に失敗しました" & vbCrLf _
                        & "入力定義ファイル(DEF)が存在しませんでした", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If



            '未対応画面においては　項目ごとの「定型項目で使用可能」にかかわらず、使用不能にするフラグを持たず
            'オペレーターによる選択にゆだねる。オペレーターは手引きを確認し、使用不能項目を設定することはできない


            Dim shitei As New ArrayList
            ' shitei holds the CSV numbers that the DEF file allows for this record; only these
            ' can appear in TreeView2.
            MyInOutXML.getRecordDetailSetCsvNoList(shitei, RecordNo)

            '識別子設定処理
            RemoveHandler Me.txtLength.TextChanged, AddressOf Me.txtLength_TextChanged
            RemoveHandler Me.txtFewLen.TextChanged, AddressOf Me.txtFewLen_TextChanged
            RemoveHandler Me.cboAttribute.SelectedIndexChanged, AddressOf Me.cboAttribute_SelectedIndexChanged

            ' The identifier node always exists. Its settings come from the fixed identifier
            ' length and start, with attribute and decimals set to 0.
            Dim wwScr As New System.Windows.Forms.TreeNode
            wwScr.Text = Me.c_IDENT_NAME
            wwScr.ImageIndex = 5
            wwScr.SelectedImageIndex = 5
            Me.setNewDetailInfo(Me.c_IDENT_NAME, oxml.getFixBasicIdentByte, oxml.getFixBasicIdentStartByte, 0, 0)
            '項目名で登録
            tmpMyhas.Add(oxml.getFixBasicIdentStartByte, wwScr)

            ' objListNo collects every start position, so the nodes can be placed in address order
            ' below.
            objListNo.Add(oxml.getFixBasicIdentStartByte)

            '設定済みのカラムを調査

            oxml.getRecordDetailSetCsvNoList(UsedCsvNo, RecordNo)

            '設定部分にあるCSVカラム

            oxml.getRecordDetailSetCsvNoList(ArrWork)

            'レイアウトの開始アドレス

            If Me.DataKey = "PTB" Then
                '台帳は、使用できるCSV項目と番号割り振り情報を持つレコードを設定候補として利用する
                NewStrNo = oxml.getUserUsedCsvNoAndNoSet()
            Else
                ' For PTB the candidates are restricted by getUserUsedCsvNoAndNoSet; every other
                ' key offers all user CSV numbers.
                NewStrNo = oxml.getUserAllCsvNo()
            End If
            ' Each candidate falls into one of three cases. It may be placed in this record, and
            ' is then registered by its saved start. It may be placed elsewhere, in ArrWork but
            ' not in UsedCsvNo, and then appears in neither tree. Or it is unplaced, and then goes
            ' to TreeView2 only if shitei lists it.
            For intLoop As Integer = 0 To NewStrNo.Count - 1
                Call oxml.getColumnDataRow(oxmlColumnDataRow, CType(NewStrNo(intLoop), Integer))
                strName = oxml.getItemName(oxmlColumnDataRow)
                '特殊文字は一律使用不能として無効化する
                oxml.getUserUsed(oxmlColumnDataRow)

                MyNode = New TreeNode
                Me.DataNameHash.Add(strName, NewStrNo(intLoop))

                MyNode.ImageIndex = 2
                MyNode.SelectedImageIndex = 2
                MyNode.Text = strName
                ' Placed columns take length, start, attribute and decimals from their saved
                ' detail row, so an existing layout reopens exactly as saved.
                If UsedCsvNo.Contains(NewStrNo(intLoop)) Then
                    oxml.getRecordDetailDr(dwRowDetail, CType(NewStrNo(intLoop), Integer))
                    Me.setNewDetailInfo(strName, oxml.getRecordDetailColumnLength(dwRowDetail), oxml.getRecordDetailColumnStart(dwRowDetail), oxml.getRecordDetailColumnAttribute(dwRowDetail), oxml.getRecordDetailFewLength(dwRowDetail))
                    tmpMyhas.Add(oxml.getRecordDetailColumnStart(dwRowDetail), MyNode)
                    objListNo.Add(oxml.getRecordDetailColumnStart(dwRowDetail))

                ElseIf Not ArrWork.Contains(NewStrNo(intLoop)) Then
                    '項目未設定
                    If shitei.Contains(NewStrNo(intLoop)) Then
                        Me.TreeView2.Nodes.Add(MyNode)
                    End If
                End If

            Next


            'ループ変数
            Dim intW As Integer
            '1で初期化：次の項目の開始アドレスが前の項目の開始アドレスの終了後であるかチェック
            Dim KeyStart As Integer = 1
            Dim KeyStartTemp As Integer = 1

            '値の整理
            objListNo.Sort()
            ' KeyStart is the address where the next item should begin. When the next registered
            ' start differs from it, a blank node of length start minus KeyStart is inserted
            ' first. Example: identifier at 1 with length 2 gives KeyStart 3; a column starting at
            ' 6 then gets a blank of length 3 at start 3 before it.
            For intW = 0 To objListNo.Count - 1
                KeyStartTemp = CType(objListNo(intW), Integer)
                If KeyStartTemp <> KeyStart Then
                    '値の整理　したあと空白が出来た場合
                    SpaceNo += 1
                    Dim spaceNode As New System.Windows.Forms.TreeNode
                    spaceNode.Text = Me.c_SPACE_NAME & Me.SpaceNo.ToString
                    spaceNode.ImageIndex = 3
                    spaceNode.SelectedImageIndex = 3
                    Me.TreeView1.Nodes.Add(spaceNode)
                    Me.setNewDetailInfo(spaceNode.Text, KeyStartTemp - KeyStart, KeyStart, 0, 0)


                End If
                detailHash = CType(Me.RecordInHash(CType(tmpMyhas(objListNo(intW)), TreeNode).Text), System.Collections.Hashtable)
                ' The end of this item plus one becomes the expected start of the next. Example:
                ' start 6 with length 4 sets KeyStart to 10.
                KeyStart = KeyStartTemp + CType(detailHash.Item(c_ColLen), Integer)
                MobjMynode = CType(tmpMyhas(objListNo(intW)), TreeNode)
                Me.TreeView1.Nodes.Add(MobjMynode)

            Next

            AddHandler Me.txtLength.TextChanged, AddressOf Me.txtLength_TextChanged
            AddHandler Me.txtFewLen.TextChanged, AddressOf Me.txtFewLen_TextChanged
            AddHandler Me.cboAttribute.SelectedIndexChanged, AddressOf Me.cboAttribute_SelectedIndexChanged
            makeTreeView = True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf _
                    & ex.Message & vbCrLf _
                    & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

            makeTreeView = False
        End Try

    End Function
#End Region

#Region "各種ボタン押下時処理"

    ''' <summary>
    ''' Aware項目　除外→選択項目
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click

        ' Moves the selected TreeView1 node to TreeView2. Its settings table is deleted, and the
        ' remaining nodes close up through SortDetailInfo.
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim myNode As TreeNode
            myNode = TreeView1.SelectedNode
            ' The identifier cannot leave the layout; the click is ignored without a message.
            If myNode.Text.IndexOf(Me.c_IDENT_NAME) >= 0 Then
                '識別子は削除できない
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(myNode)

            ' Blank nodes are only dropped, never returned, so they vanish from both trees.
            If myNode.Text.IndexOf(Me.c_SPACE_NAME) < 0 Then
                '空白項目の場合は戻さない
                Me.TreeView2.Nodes.Add(myNode)
            End If
            ' The settings table is deleted, so if the column is added again it starts from the
            ' defaults in makeNewDetailInfo and not from its old values.
            Me.delDetailInfo(myNode.Text)
            Me.SortDetailInfo()
            Me.ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Aware項目　選択項目→除外
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click

        ' Moves the selected TreeView2 node to the end of TreeView1 and gives it default settings.
        ' SortDetailInfo then replaces the placeholder start with the real address after the last
        ' item.
        Try
            If IsNothing(Me.TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim myNode As TreeNode
            myNode = TreeView2.SelectedNode

            Me.TreeView2.Nodes.Remove(myNode)
            Me.TreeView1.Nodes.Add(myNode)
            '位置の入れ替え

            Me.makeNewDetailInfo(myNode.Text)
            Me.SortDetailInfo()
            Me.ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' View1内移動アップ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Swaps the selected node with the one above it, keeps it selected and recomputes all
        ' starts. The top node cannot move up. Exceptions here are silently ignored.
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim myNode As TreeNode
            myNode = TreeView1.SelectedNode
            Dim index As Integer
            index = TreeView1.Nodes.IndexOf(myNode)
            If index = 0 Then
                MsgBox("これより上へ設定できません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(myNode)
            Me.TreeView1.Nodes.Insert(index - 1, myNode)
            Me.TreeView1.SelectedNode = myNode
            Me.SortDetailInfo()
            Me.ChangeFlg = True
        Catch ex As Exception
            '例外は表示しない
        End Try
    End Sub

    ''' <summary>
    ''' VIEW１内移動ダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Mirror of btnUp: swaps the selected node with the one below it; the last node cannot
        ' move down.
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim myNode As TreeNode
            myNode = TreeView1.SelectedNode
            Dim index As Integer
            index = TreeView1.Nodes.IndexOf(myNode)
            If index = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(myNode)
            Me.TreeView1.Nodes.Insert(index + 1, myNode)
            Me.TreeView1.SelectedNode = myNode
            Me.SortDetailInfo()
            Me.ChangeFlg = True
        Catch ex As Exception
            '例外は表示しない
        End Try
    End Sub

    ''' <summary>
    ''' Treeview1上にてドラッグされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        ' NodeMoveTree records the source tree, so the drop handler knows whether a settings table
        ' has to be created or deleted.
        Try
            Me.NodeMoveTree = 1
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Treeview2上にてドラッグされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag

        Try

            Me.NodeMoveTree = 2
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' TreeView１へのドロップ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        ' Accepts a TreeNode dropped on TreeView1, in front of the node under the cursor or at the
        ' end. Only a node coming from TreeView2 (NodeMoveTree = 2) gets a new default table; a
        ' node moved within TreeView1 keeps its settings and only its position, and so its start,
        ' changes.
        Try
            Dim nodeDropPos As Point

            Dim target As TreeNode
            Dim dragNode As TreeNode
            Dim Index As Integer = 0

            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                'Get the point where the node was dropped
                nodeDropPos = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                target = CType(sender, TreeView).GetNodeAt(nodeDropPos)
                dragNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' IndexOf returns -1 when no node is under the cursor. -1 appends at the end; any
                ' other index inserts in front of the target node.
                Index = TreeView1.Nodes.IndexOf(target)

                '項目を移動
                Me.TreeView2.Nodes.Remove(dragNode)
                If Index >= 0 Then
                    '結合した先に項目がある場合
                    Me.TreeView1.Nodes.Insert(Index, dragNode)

                Else
                    '項目を結ぶ先がない場合
                    Me.TreeView1.Nodes.Add(dragNode)

                End If
                If Me.NodeMoveTree = 2 Then
                    Me.makeNewDetailInfo(dragNode.Text)
                End If
                Me.SortDetailInfo()
                Me.ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Treeview2へのドプロ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        ' Accepts a TreeNode dropped on TreeView2. The identifier is refused, and blank nodes are
        ' discarded instead of listed. The settings table is removed only when the node came from
        ' TreeView1; a reorder inside TreeView2 leaves RecordInHash untouched.
        Try
            Dim nodeDropPos As Point

            Dim target As TreeNode
            Dim dragNode As TreeNode
            Dim Index As Integer = 0

            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                'Get the point where the node was dropped
                nodeDropPos = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                target = CType(sender, TreeView).GetNodeAt(nodeDropPos)
                dragNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                Index = TreeView2.Nodes.IndexOf(target)
                If dragNode.Text.IndexOf(Me.c_IDENT_NAME) >= 0 Then
                    '識別子は移動できない
                    Exit Sub
                End If

                '項目を移動
                Me.TreeView1.Nodes.Remove(dragNode)
                If dragNode.Text.IndexOf(Me.c_SPACE_NAME) < 0 Then
                    '空白項目は設定に戻さない

                    If Index >= 0 Then
                        '結合した先に項目がある場合
                        Me.TreeView2.Nodes.Insert(Index, dragNode)

                    Else
                        '項目を結ぶ先がない場合
                        Me.TreeView2.Nodes.Add(dragNode)

                    End If
                End If
                If Me.NodeMoveTree = 1 Then
                    '項目の変更
                    Me.delDetailInfo(dragNode.Text)
                    Me.SortDetailInfo()
                End If
                Me.ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try


    End Sub

    ''' <summary>
    ''' Treeview1へのドラッグ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try

            ' Setting the Move effect lets the drop be accepted, so the DragDrop handler can run;
            ' any drag is allowed here, and filtering happens on drop.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Treeview2へのドラッグ処理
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
    ''' Treeview1項目選択時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Enables the up and down buttons by position and locks the edit fields for the
        ' identifier, then shows the node's settings. With a single node, index 0 matches first,
        ' so only down stays enabled.
        Try
            Dim myNode As TreeNode
            myNode = TreeView1.SelectedNode
            Dim intIndex As Integer
            intIndex = TreeView1.Nodes.IndexOf(myNode)
            If intIndex = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf intIndex = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If
            If myNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                '識別子の場合は変更を行わせない
                Me.txtLength.Enabled = False
                Me.txtFewLen.Enabled = False
                Me.cboAttribute.Enabled = False
            Else
                Me.txtLength.Enabled = True
                Me.txtFewLen.Enabled = True
                Me.cboAttribute.Enabled = True
            End If
            Me.setDispDetailInfo(myNode.Text)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します" & vbCrLf & vbCrLf _
                    & ex.Message & vbCrLf _
                    & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

#End Region

#Region "値保持処理"
    ''' <summary>
    ''' 入力値を保持し、閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Any toolbar button saves. The form closes only when validation and writing succeed;
        ' otherwise it stays open for correction.
        If Me.setInputXml Then
            Me.oxml.setAcceptChanges()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Validates TreeView1 and then rewrites this record's detail rows. The first pass checks that
    ''' the identifier sits at its fixed start and finds the highest end address. Only after both
    ''' checks pass are the old rows cleared and new ones written. Returns True on success; a failed
    ''' check returns False, and an exception shows a message and closes the form.
    ''' </summary>
    Private Function setInputXml() As Boolean

        Try
            'レイアウトの最後アドレス調査用
            Dim ColStart As Integer = 0

            Dim WorkHash As System.Collections.Hashtable
            For Each myNode As TreeNode In Me.TreeView1.Nodes
                WorkHash = CType(Me.RecordInHash.Item(myNode.Text), System.Collections.Hashtable)

                If myNode.Text.IndexOf(Me.c_IDENT_NAME) >= 0 Then
                    If WorkHash.Item(Me.c_ColStart) <> Me.oxml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If
                ' ColStart tracks the largest start plus length, i.e. one past the last byte.
                ' Example: a last item at start 11 with length 5 gives 16, a layout ending at byte
                ' 15.
                If ColStart < WorkHash.Item(c_ColStart) + WorkHash.Item(c_ColLen) Then
                    ColStart = WorkHash.Item(c_ColStart) + WorkHash.Item(c_ColLen)
                End If
            Next

            '設定されているレイアウトにおいて　レコード定義を２つ設定必要になる

            If ColStart - 1 > Me.txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Existing detail rows for this record are cleared once the checks pass, so the rows
            ' written below replace the whole layout.
            Me.oxml.setRecordDetailClear(RecordNo)

            Dim DrNode As DataRow
            Dim MyNodeDr As DataRow

            ' Only real columns become detail rows. The identifier is defined elsewhere, and
            ' blanks are stored only as gaps between starts, which makeTreeView turns back into
            ' blank nodes on the next open.
            For Each myNode As TreeNode In Me.TreeView1.Nodes
                If myNode.Text.IndexOf(Me.c_IDENT_NAME) < 0 Then
                    If myNode.Text.IndexOf(Me.c_SPACE_NAME) < 0 Then
                        '識別子以外の場合
                        WorkHash = CType(Me.RecordInHash.Item(myNode.Text), System.Collections.Hashtable)
                        DrNode = Me.oxml.getRecordDetailNewDr
                        Me.oxml.setRecordDetailRecordNo(DrNode, RecordNo)
                        ' The node text is the item name, so the CSV number is looked up through
                        ' the column row with that name.
                        Me.oxml.getColumnDataRow(MyNodeDr, myNode.Text)
                        Me.oxml.setRecordDetailCsvNo(DrNode, Me.oxml.getCSVno(MyNodeDr))
                        Me.oxml.setRecordDetailColumnLength(DrNode, WorkHash.Item(c_ColLen))
                        Me.oxml.setRecordDetailColumnAttribute(DrNode, WorkHash.Item(c_Colatrr))
                        Me.oxml.setRecordDetailColumnStart(DrNode, WorkHash.Item(c_ColStart))
                        Me.oxml.setRecordDetailFewLength(DrNode, WorkHash.Item(c_ColFewLen))

                        Me.oxml.SetRecordDetailNewDr(DrNode)

                        Me.oxml.setAcceptChanges()
                    End If
                End If
            Next
            setInputXml = True
        Catch ex As Exception
            MsgBox("値の設定保持に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try

    End Function


#End Region

#Region "入力済み項目表示処理"
    ''' <summary>
    ''' ClickNode = Treeview1の選択項目が変わったときの処理
    ''' View1のノードが選択された際の処理
    ''' </summary>
    ''' <param name="strDataText"></param>
    ''' <remarks></remarks>
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        ' Copies the node's settings into the edit fields. These assignments can fire the attached
        ' change handlers, which write the shown values back into the same table. Because start,
        ' length, decimals and attribute are all reassigned in turn, the table ends up with its
        ' own values.
        Try

            '初期化処理と設定部分の内容を分ける
            '設定部分を新たに設定する
            Dim htWork As System.Collections.Hashtable

            '現在選択されている部分を拾うための処理
            htWork = CType(Me.RecordInHash.Item(strDataText), System.Collections.Hashtable)

            Me.txtStart.Text = htWork.Item(Me.c_ColStart)
            Me.txtLength.Text = htWork.Item(Me.c_ColLen)
            Me.txtFewLen.Text = htWork.Item(Me.c_ColFewLen)

            Dim ChangeLen As Integer
            ChangeLen = htWork.Item(Me.c_Colatrr)
            ' Decimal digits are editable here only for attribute 1, while the combo handler
            ' allows them for any attribute from 1 up.
            If ChangeLen = 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If
            Me.cboAttribute.SelectedIndex = ChangeLen
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します" & vbCrLf & vbCrLf _
                    & ex.Message & vbCrLf _
                    & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' 形式名に変わりがならとき初期項目などについて
    ''' </summary>
    ''' <param name="strDataText"></param>
    ''' <param name="intAtt"></param>
    ''' <remarks></remarks>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        ' Sets the attribute of one entry, creating a default entry first if the name has none.
        ' The same table is removed and added back, so the net effect is an in-place update.
        Try
            Dim hash As New System.Collections.Hashtable

            If Me.RecordInHash.Contains(strDataText) Then
                hash = CType(Me.RecordInHash.Item(strDataText), System.Collections.Hashtable)
            Else
                Me.makeNewDetailInfo(strDataText)
                hash = CType(Me.RecordInHash.Item(strDataText), System.Collections.Hashtable)
            End If

            hash.Item(Me.c_Colatrr) = intAtt
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, hash)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' 少数桁数が変わった時、該当個所を設定する処理
    ''' </summary>
    ''' <param name="strDataText"></param>
    ''' <param name="intFew"></param>
    ''' <remarks></remarks>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        ' Same pattern as setEditDetailInfoAttribute, but for decimal digits.
        Try
            Dim hash As New System.Collections.Hashtable

            If Me.RecordInHash.Contains(strDataText) Then
                hash = CType(Me.RecordInHash.Item(strDataText), System.Collections.Hashtable)
            Else
                Me.makeNewDetailInfo(strDataText)
                hash = CType(Me.RecordInHash.Item(strDataText), System.Collections.Hashtable)
            End If

            hash.Item(Me.c_ColFewLen) = intFew
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, hash)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Hasntabele自体を新しく作る時に使う処理
    ''' </summary>
    ''' <param name="strDataText"></param>
    ''' <param name="intLen"></param>
    ''' <param name="intStart"></param>
    ''' <param name="intAtt"></param>
    ''' <param name="intFew"></param>
    ''' <remarks></remarks>
    Private Sub setNewDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, _
                                 ByVal intStart As Integer, ByVal intAtt As Integer, _
                                 ByVal intFew As Integer)
        ' Builds a complete new settings table and replaces any existing entry under the same
        ' name, so no old values survive.
        Try
            Dim hash As New System.Collections.Hashtable
            hash.Add(Me.c_ColLen, intLen)
            hash.Add(Me.c_ColStart, intStart)
            hash.Add(Me.c_Colatrr, intAtt)
            hash.Add(Me.c_ColFewLen, intFew)
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, hash)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try


    End Sub
    ''' <summary>
    ''' 項目を書き換えた場合の処理
    ''' </summary>
    ''' <param name="strDataText"></param>
    ''' <remarks></remarks>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        ' Default settings for a newly placed node: length 20, attribute 0, decimals 0. Start 9999
        ' is only held until SortDetailInfo assigns the real address.
        Try
            Dim hash As New System.Collections.Hashtable
            hash.Add(Me.c_ColLen, 20)
            hash.Add(Me.c_ColStart, 9999)
            hash.Add(Me.c_Colatrr, 0)
            hash.Add(Me.c_ColFewLen, 0)
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, hash)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' 項目を外した場合の処理
    ''' </summary>
    ''' <param name="strDataText"></param>
    ''' <remarks></remarks>
    Private Sub delDetailInfo(ByVal strDataText As String)
        ' Removing a name that has no entry does nothing.
        Try
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' 表そのものの並び替え処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SortDetailInfo()
        ' Recomputes every start from TreeView1 order: the first node starts at 1, and each later
        ' one starts at the previous start plus the previous length. Example: identifier with
        ' length 2 at 1, a column with length 20 at 3, the next at 23. Every TreeView1 node must
        ' have an entry; a missing one throws, and the form closes.
        Try
            Dim hash As System.Collections.Hashtable

            Dim intStart As Integer
            intStart = 1
            For Each myNode As TreeNode In Me.TreeView1.Nodes
                hash = CType(Me.RecordInHash.Item(myNode.Text), System.Collections.Hashtable)
                hash.Item(Me.c_ColStart) = intStart
                intStart += hash.Item(Me.c_ColLen)
            Next
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "画面項目の入力イベント"
    ''' <summary>
    ''' Appends a new blank node with the default length of 20 to the end of TreeView1 and
    ''' recomputes the starts, so the blank pushes nothing before it.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Me.SpaceNo += 1
            Dim wwScr As New System.Windows.Forms.TreeNode
            wwScr.Text = Me.c_SPACE_NAME & Me.SpaceNo.ToString
            wwScr.ImageIndex = 3
            wwScr.SelectedImageIndex = 3
            Me.TreeView1.Nodes.Add(wwScr)
            Me.makeNewDetailInfo(wwScr.Text)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf _
                    & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 数値が変わった時、必要個所に再設定処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim htWork As New System.Collections.Hashtable

            ' This needs a selected node in TreeView1; with none, the change is ignored. A length
            ' change rewrites the entry and shifts the starts of all following nodes.
            If IsNothing(Me.TreeView1.SelectedNode) Then
                Exit Sub
            End If
            ' All four values are taken from the fields. The start is recomputed by SortDetailInfo
            ' anyway, and the attribute comes from the combo's current index.
            Me.setNewDetailInfo(Me.TreeView1.SelectedNode.Text, _
                                CInt(Me.txtLength.ValueText), _
                                CInt(Me.txtStart.ValueText), _
                                Me.cboAttribute.SelectedIndex, _
                                CInt(Me.txtFewLen.ValueText))
            Me.SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 少数桁数の入力イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Updates only the decimal digits, without recomputing starts. With no node selected,
            ' the call throws and the form closes after the message.
            Me.setEditDetailInfoFewLength(Me.TreeView1.SelectedNode.Text, CInt(Me.txtFewLen.ValueText))

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' コンポーネント属性入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The attribute is stored first. Any index from 1 up then unlocks decimal-digit entry;
            ' index 0 locks it.
            Me.setEditDetailInfoAttribute(Me.TreeView1.SelectedNode.Text, Me.cboAttribute.SelectedIndex)

            If Me.cboAttribute.SelectedIndex >= 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "画面項目の保持・退避・元に戻す処理"

    ''' <summary>
    ''' 元に戻す処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Undo asks first; anything but Yes leaves the layout as it is.
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            ' A fresh copy of the snapshot is assigned, so the snapshot stays intact and undo can
            ' be repeated.
            oxml.MyDS = Me.oxmlCopyDs.Copy

            ' The trees and all settings tables are rebuilt from the restored data; the return
            ' value is not checked.
            Me.makeTreeView()
            Me.Refresh()
        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & vbCrLf _
                & ex.Message & vbCrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub


#End Region

#Region "キー動作を制御"

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is off while a key is handled and is always turned back on in Finally.
            KeyPreview = False
            ' F4, F5, F6 and F10 are consumed and do nothing; F12 closes the form. Every other key
            ' goes to the default handling. After an exception the function returns False.
            Select Case keyData
                Case Keys.F4 'メニューバー
                    Return True
                Case Keys.F5 '更新
                    Return True
                Case Keys.F6 '前項目へ
                    Return True
                Case Keys.F10 'ツールバー
                    Return True
                Case Keys.F12 '閉じる
                    Call Me.Close()
                    Return True
                Case Else
            End Select

            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

        Finally
            KeyPreview = True
        End Try

    End Function

#End Region

End Class

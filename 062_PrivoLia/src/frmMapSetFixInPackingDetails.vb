''' <summary>
''' Edits the fixed-length byte layout of one record in the input XML. TreeView1 lists the items
''' placed in the record, in byte order, together with the identifier node and blank filler nodes.
''' TreeView2 lists the items left out. Each item's length, start, attribute and decimal digits are
''' kept in RecordInHash (left tree) or RecordOutHash (right tree), keyed by the node text, and
''' SortDetailInfo recomputes every start byte from the left tree's order after each move or length
''' edit. The constructor snapshots ixml.MyDs so ToolBar2 can revert; OnLoad builds the screen and
''' calls makeTreeView to fill both trees; ToolBar1 validates the layout and writes it back through
''' setInputXml.
''' </summary>
Public Class frmMapSetFixInPackingDetails
    Inherits System.Windows.Forms.Form

    'アイコン用定数
#Region "アイコン用定数"
    ''' <summary>
    ''' Image indexes for tree nodes. IMAGE_RED also works as a flag: the move handlers refuse to
    ''' take a red node out of the layout.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1    '必須項目
    Private Const IMAGE_BLUE As Integer = 2   'その他項目(出力項目)
    Private Const IMAGE_BLACK As Integer = 3  '空白
    ''' <summary>
    ''' Image index for the identifier node, the only node that uses it.
    ''' </summary>
    Private Const IMAGE_YELLO As Integer = 5    '識別子
#End Region

#Region " 変数、定数の宣言 "

    Private info As IT2ShareInfo.clsShareInfo
    Private DataKey As String               'データキーコード
    Private ProcType As Integer = 1         '処理区分
    Private DataType As Integer = 1         'データ種区分
    Private InOutType As Integer = 1        '設定方法区分(1:パッキリストから、2:アウトプットefから)
    Private RecordNo As Integer             'レコードNo
    Private DataTypeName As String          'データ種名

    Private scr As GarleDex.clsScreenCtl
    Private Const DISPLAY_ID As String = "DISP_mapSetFixDetailsPacking"
    Private DISPLAY_NAME As String = "mapSetFixDetailsPacking"

    Private DataKeyAryLst As ArrayList      'Treeのキーデータしまいこむ「あれ」

#Region "クラス宣言"
    Private IOxml As clsInOutXml            '設定XMLクラス
    Private IoDr As DataRow
    Private ixml As clsInputXml             'xmレイアウトクラス
    ''' <summary>
    ''' Snapshot of ixml.MyDs taken in the constructor; ToolBar2 restores from it.
    ''' </summary>
    Private ixmlCopyDs As DataSet
#End Region

#Region "データ"
    Private dataName As String              'データ名称
    Private InputUserFile As String         'ユーザー設定ファイル
    Private InputDefaultFile As String      'OEM配布のセットアップファイル
    Private tmpDr() As DataRow
#End Region


    ''' <summary>
    ''' Maps item name to its CSV number. It is rebuilt by each makeTreeView, and a repeated item
    ''' name makes Hashtable.Add throw there.
    ''' </summary>
    Private DataNameHash As Hashtable       '項目名とColNoのHash
    ''' <summary>
    ''' Set to True by every layout change and reset to False whenever the trees are rebuilt.
    ''' </summary>
    Private ChangeFlg As Boolean = False    '変更があったか？

    Private Const c_ColLen As String = "ColLen"          '項目長
    Private Const c_ColStart As String = "ColStart"      '項目開始バイト数

    Private Const c_Colatrr As String = "ColAttr"        '項目属性
    Private Const c_ColFewLen As String = "ColFewLen"    '少数桁数

    ''' <summary>
    ''' Text of the identifier node. The checks use IndexOf, so any node text that contains this
    ''' string is treated as the identifier.
    ''' </summary>
    Private Const c_IDENT_NAME As String = "+識別子"
    ''' <summary>
    ''' Node text to an inner Hashtable keyed by c_ColLen, c_ColStart, c_Colatrr and c_ColFewLen,
    ''' for items in TreeView1. Every TreeView1 node needs an entry here, or SortDetailInfo and
    ''' setInputXml fail on a Nothing lookup.
    ''' </summary>
    Private RecordInHash As Hashtable       'レコード明細Hash入力項目
    ''' <summary>
    ''' Same shape as RecordInHash, but for items in TreeView2. makeNewDetailInfo and delDetailInfo
    ''' move an entry between the two tables, so an item sits in only one of them.
    ''' </summary>
    Private RecordOutHash As Hashtable      'レコード明細Hash出力項目

    ''' <summary>
    ''' Set by the ItemDrag handlers and read by the DragDrop handlers to tell where a dropped node
    ''' came from.
    ''' </summary>
    Private NodeMoveTree As Integer         '0:無選択　1:LtoR 2:RtoL
    ''' <summary>
    ''' Counter appended to blank node names. makeTreeView does not reset it, so numbering continues
    ''' after a revert.
    ''' </summary>
    Private SpaceNo As Integer              '空白No初期値None
    Private Const c_SPACE_NAME As String = "+空白"

    ''' <summary>
    ''' Names of primary-key columns. They are filled only for records numbered 3 and up and get the
    ''' red image like mandatory items.
    ''' </summary>
    Private mustArray As New ArrayList '主キーチェック用


#Region "マップ設定XML定数"
    ''' <summary>
    ''' Table and column names used by GetOtherMustInfo's row filter.
    ''' </summary>
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"
    Private Const c_RECORD_NO As String = "RECORD_NO"
#End Region

#End Region

#Region "コンストラクタ"
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, _
                    ByRef paraIOxml As clsInOutXml, ByRef paraIxml As clsInputXml, ByVal paraRecordNo As Integer)

        ' paraIxml is stored by reference, so edits made on this form go straight into the
        ' caller's ixml until ToolBar2 reverts them.
        MyBase.New()

        InitializeComponent()

        info = paraInfo                         'インフォクラス
        DataKey = paraDataKey                   'データキーコード
        ixml = paraIxml                         '入力XMLクラス
        IOxml = paraIOxml                       'Pack_情報IOxmlクラス
        RecordNo = paraRecordNo

        '入力XMLを行毎にコピー、次のページに飛んだ時にデータを復元する用
        Me.ixmlCopyDs = ixml.MyDs.Copy()

    End Sub
#End Region

#Region " 画面Loadイベント "

    ''' <summary>
    ''' Builds the screen controls from the screen XML definition, sets the title, then fills the
    ''' trees. dataName must be read before makeTreeView, which shows it in txtDataName.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try

            '画面制御クラスのインスタンス
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            '画面XML定義体から画面のコントロールを生成する
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'OEMの使用でプロパティを変更する。
            If info.SYSTEM_OEM_FLG = 1 Then
                ' OEM builds swap the icon, background and toolbar image list.
                scr.setOEMProperty(Icon, BackgroundImage, Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            '---------------------------------------------------------
            '共通データの取得
            '---------------------------------------------------------
            Call IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            ' The define row is fetched with the fixed arguments 1 and 1, so the title always says
            ' "入力" (input).
            dataName = IOxml.getDataName(IoDr)      'データ名称
            DataTypeName = "入力"

            '画面タイトル再設定
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            ' DISPLAY_NAME becomes the caption of later message boxes.
            DISPLAY_NAME = Me.Text

            'Labelオブジェクト
            scr.setSimpleObjectProperty(lblL)   '固定長レイアウト
            scr.setSimpleObjectProperty(lblR)   '設定しない項目

            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)

            'ツリービューから変換前項目、変換後項目を作成する
            If makeTreeView() = False Then
                ' makeTreeView has already shown its own message when it returns False; the form
                ' is then disposed instead of shown half-filled.
                Me.Dispose()
            End If

        Catch ex As Exception

            ' Any load failure shows the message and stack trace, then closes the form.
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)

            'オリジナルな処理を追加
            Me.Close()

        End Try
    End Sub
#End Region

#Region " 表示メソッド初期設定 "

    ''' <summary>
    ''' Rebuilds both trees and both hashes from ixml for RecordNo. Used items are placed in
    ''' TreeView1, ordered by their stored start byte, with blank nodes inserted for uncovered
    ''' bytes. Unused items go to TreeView2 with length 20 and start 9999. Returns False after
    ''' showing a message on any exception.
    ''' </summary>
    Private Function makeTreeView() As Boolean

        Try

            Dim tmpStr As String
            Dim NewNode As TreeNode
            Dim columnDr As DataRow
            Dim DrArray As New ArrayList
            Dim ndKey As ArrayList
            Dim htKey As Hashtable
            Dim newRoot As TreeNode
            Dim recordDetailDr As Hashtable
            Dim recordInfoDr, recordDetailDrInner As DataRow

            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()

            NewNode = New TreeNode
            ndKey = New ArrayList
            htKey = New Hashtable
            newRoot = New TreeNode
            ' Reset with each rebuild, so a revert does not trip duplicate-key errors on the Add
            ' below.
            DataNameHash = New Hashtable

            Dim AddNewList As New ArrayList
            Dim ColCsvList As New ArrayList

            'レコードの情報取得
            ixml.getRecordInfoDr(recordInfoDr, RecordNo)
            ' Header text boxes show the record's identifier, record length, data name and record
            ' name. txtRecLen is later the upper bound checked in setInputXml.
            txtIdent.Text = ixml.getRecordInfoIdent(recordInfoDr)
            txtRecLen.Text = ixml.getRecordInfoLength(recordInfoDr)
            txtDataName.Text = dataName
            txtRecordName.Text = ixml.getRecordInfoName(recordInfoDr)

            RecordInHash = New Hashtable    '入力項目
            RecordOutHash = New Hashtable   '出力項目
            ' Clearing the hashes and the flag makes a rebuild after a revert start from nothing.
            tmpDr = Nothing                 'XMLから取った該当レコード明細行を一旦退避
            ChangeFlg = False               '変更フラグOFF

            ' TEXT変更TriggerクリアReset
            RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Dim MustFlg As Boolean
            Dim LocalDs As New DataSet
            ' The primary-key lookup works on a copy of the DataSet.
            LocalDs = ixml.MyDs.Copy
            mustArray.Clear()
            ' Primary keys come from record RecordNo - 2; for RecordNo 4, rows with RECORD_NO '2'
            ' are read.
            If RecordNo >= 3 Then
                mustArray = GetOtherMustInfo(LocalDs)
            End If


            'レコードの明細から「＋識別子」情報を取得
            Dim rootNode As New TreeNode
            ' The identifier is always the first tree entry. It is built here from the fixed
            ' identifier settings, not from the detail rows.
            rootNode.Text = c_IDENT_NAME
            rootNode.ImageIndex = IMAGE_YELLO
            rootNode.SelectedImageIndex = IMAGE_YELLO

            'レコード明細Hash作成用
            setNewInDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte, ixml.getFixBasicIdentStartByte, 0, 0)
            ' htKey maps a start byte to its node, and ndKey collects the start bytes for sorting.
            ' Two items with the same start byte make htKey.Add throw, and makeTreeView returns
            ' False.
            htKey.Add(ixml.getFixBasicIdentStartByte, rootNode)
            ndKey.Add(ixml.getFixBasicIdentStartByte)

            'レコード明細の情報リストを取得(表示順のため番号)
            ixml.getRecordDetailSetCsvNoList(ColCsvList, RecordNo)
            ' Items are visited in CSV-number order. The final left-tree order comes from the
            ' start-byte sort further down.
            For i = 0 To ColCsvList.Count - 1
                'CSV No順のレイアウト列の項目名
                ixml.getColumnDataRow(columnDr, ColCsvList(i))
                tmpStr = ixml.getItemName(columnDr)         '明細項目名
                Dim userUsed As Integer = ixml.getUserUsed(columnDr)    '利用選択
                Dim mustKey As Integer = ixml.getItemMust(columnDr)     '必須項目か
                NewNode = New TreeNode
                ' Recorded for every item, used or not.
                DataNameHash.Add(tmpStr, ColCsvList(i))

                ' A mandatory item is red, a primary key of an earlier record is red, and anything
                ' else is blue.
                If mustKey = 1 Then
                    NewNode.ImageIndex = IMAGE_RED
                    NewNode.SelectedImageIndex = IMAGE_RED
                    NewNode.Text = tmpStr

                Else
                    MustFlg = False
                    If RecordNo >= 3 Then
                        If mustArray.Contains(tmpStr) Then        '主キー
                            NewNode.ImageIndex = IMAGE_RED
                            NewNode.SelectedImageIndex = IMAGE_RED
                            NewNode.Text = tmpStr
                            MustFlg = True
                        End If
                    End If
                    If MustFlg = False Then
                        NewNode.ImageIndex = IMAGE_BLUE
                        NewNode.SelectedImageIndex = IMAGE_BLUE
                        NewNode.Text = tmpStr
                    End If

                End If

                ' A user-used item takes its stored length, start, attribute and decimals and
                ' waits for the sort. An unused item goes straight to the right tree with
                ' placeholder length 20 and start 9999.
                If userUsed = 1 Then
                    'レコード明細の情報CSV項目ファイルから取得（変換前）
                    ixml.getRecordDetailDr(recordDetailDrInner, ColCsvList(i))
                    setNewInDetailInfo(tmpStr, ixml.getRecordDetailColumnLength(recordDetailDrInner), _
                    ixml.getRecordDetailColumnStart(recordDetailDrInner), _
                    ixml.getRecordDetailColumnAttribute(recordDetailDrInner), _
                    ixml.getRecordDetailFewLength(recordDetailDrInner))
                    htKey.Add(ixml.getRecordDetailColumnStart(recordDetailDrInner), NewNode)
                    ndKey.Add(ixml.getRecordDetailColumnStart(recordDetailDrInner))
                Else
                    '利用なし　後半パレットに追加
                    TreeView2.Nodes.Add(NewNode)
                    ' These placeholder values are what setInputXml later writes for items left in
                    ' TreeView2.
                    setNewOutDetailInfo(tmpStr, 20, 9999, 0, 0)

                End If
            Next

            'レコード明細情報の情報開始位置準にTreeNodeをListに追加（表示用）
            Dim Count As Integer = 1
            ' Count holds the next byte the layout expects; MaxLen holds the start of the current
            ' item.
            Dim MaxLen As Integer = 1
            ' Sorting the start bytes gives the display order of the left tree.
            ndKey.Sort()    'キーを開始位置順にSort
            For i = 0 To ndKey.Count - 1
                MaxLen = ndKey(i)
                ' A gap between the expected byte and the item's start becomes a blank node.
                ' Example: identifier at start 1 with length 2 gives Count 3; if the next item
                ' starts at 5, blank "+空白1" gets start 3 and length 2, then Count becomes 5 plus
                ' that item's length.
                If Count <> MaxLen Then

                    SpaceNo += 1
                    'パレットに項目追加(空白)
                    Dim newNewNode As New TreeNode
                    newNewNode.Text = c_SPACE_NAME & SpaceNo.ToString
                    newNewNode.ImageIndex = IMAGE_BLACK
                    newNewNode.SelectedImageIndex = IMAGE_BLACK
                    TreeView1.Nodes.Add(newNewNode)
                    setNewInDetailInfo(newNewNode.Text, MaxLen - Count, Count, 0, 0)    '変換前Hash
                End If
                ' Every node in htKey was entered into RecordInHash under its text, so this lookup
                ' finds its length.
                recordDetailDr = RecordInHash(CType(htKey(ndKey(i)), TreeNode).Text)
                Count = MaxLen + recordDetailDr(c_ColLen)
                newRoot = htKey(ndKey(i))
                'パレット1に項目追加(ソートして追加）
                TreeView1.Nodes.Add(newRoot)
            Next

            'TEXT変更TriggerReSet
            AddHandler txtLength.TextChanged, New EventHandler(AddressOf txtLength_TextChanged)
            AddHandler txtFewLen.TextChanged, New EventHandler(AddressOf txtFewLen_TextChanged)
            AddHandler cboAttribute.SelectedIndexChanged, New EventHandler(AddressOf cboAttribute_SelectedIndexChanged)

            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                         MsgBoxStyle.Exclamation, Me.Text)
            ' OnLoad disposes the form when this is False.
            Return False

        End Try

    End Function

#End Region

#Region "表示項目-ドラッグドロップ動作"

    ''' <summary>
    ''' Moves the selected left-tree item out of the layout. The identifier and red items are
    ''' refused. The remaining items then close the gap, because SortDetailInfo recomputes all start
    ''' bytes.
    ''' </summary>
    Private Sub btnToR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click

        '選択ノード抽出
        Dim tr As TreeNode

        Try

            If IsNothing(TreeView1.SelectedNode) Then

                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub


            Else
                tr = TreeView1.SelectedNode
                Dim ColLen As Integer
                Dim ColAtr As Integer
                Dim ColFew As Integer

                Integer.TryParse(txtLength.Text, ColLen)
                Integer.TryParse(CStr(cboAttribute.SelectedIndex), ColAtr)
                Integer.TryParse(txtFewLen.Text, ColFew)

                '識別子項目の場合移動処理しない
                If (tr.Text.IndexOf(c_IDENT_NAME) >= 0) Then Exit Sub

                If tr.ImageIndex = IMAGE_RED Then
                    'もし必須項目だったなら
                    MsgBox(tr.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                'レコード明細Hashリストからドロップされた項目を削除
                TreeView1.Nodes.Remove(tr)

                ' A blank node is dropped rather than listed on the right. delDetailInfo below
                ' still moves its hash entry to RecordOutHash.
                If tr.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    'レコード明細Hashリストにドロップされた項目を追加（出力項目）
                    TreeView2.Nodes.Add(tr)
                End If

                'レコード明細情報をキーに取得
                'レコード明細項目存在チェック
                delDetailInfo(tr.Text)
                'レコード明細情報Hashから項目削除（入力情報）
                SortDetailInfo()
                ChangeFlg = True                            '変更フラグON
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub


    ''' <summary>
    ''' Moves the selected right-tree item to the end of the layout. makeNewDetailInfo must run
    ''' before SortDetailInfo, because the sort looks up every left node in RecordInHash.
    ''' </summary>
    Private Sub btnToL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click

        '選択ノード抽出
        Dim tr As TreeNode

        Try

            If IsNothing(TreeView2.SelectedNode) Then

                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub


            Else
                tr = TreeView2.SelectedNode
                '変換後列のリストから選択項目を削除
                TreeView2.Nodes.Remove(tr)

                '変換前列にコピー
                TreeView1.Nodes.Add(tr)

                'IXMLへの設定
                'レコード明細情報をキーに取得

                'レコード明細Hashリストにドロップされた項目を追加（入力項目）
                makeNewDetailInfo(tr.Text)

                'レコード明細情報Hashから項目削除（出力情報）
                SortDetailInfo()

                If RecordOutHash.Contains(tr.Text) Then
                    RecordOutHash.Remove(tr.Text)
                End If

                ChangeFlg = True                            '変更フラグON
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)

        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected layout node one place up and shifts start bytes to match. Exceptions are
    ''' swallowed silently.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        '選択ノード抽出
        Dim tr As TreeNode

        Try

            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub

            End If

            tr = TreeView1.SelectedNode             '選択されているノードを取得
            Dim intIndex As Integer                 'ノードのインデックスを取得
            intIndex = TreeView1.Nodes.IndexOf(tr)
            ' Index 0 is the top, so there is nothing above it.
            If intIndex = 0 Then
                MsgBox("これより上へ設定できません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            TreeView1.Nodes.Remove(tr)                          'ノードを削除
            TreeView1.Nodes.Insert(intIndex - 1, tr)            'ノードの位置を設定
            ' Reselecting raises AfterSelect, which refreshes the up/down buttons and the detail
            ' fields.
            TreeView1.SelectedNode = tr
            SortDetailInfo()


            ChangeFlg = True                                    '変更フラグON

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click: one place down, refused at the last node.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        '選択ノード抽出
        Dim tr As TreeNode

        Try

            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません", MsgBoxStyle.OkOnly)
                Exit Sub

            End If


            tr = TreeView1.SelectedNode
            Dim intIndex As Integer
            intIndex = TreeView1.Nodes.IndexOf(tr)
            If intIndex = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            TreeView1.Nodes.Remove(tr)
            TreeView1.Nodes.Insert(intIndex + 1, tr)
            TreeView1.SelectedNode = tr
            SortDetailInfo()

            ChangeFlg = True                            '変更フラグON

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' NodeMoveTree records which tree the drag started in; the TreeNode itself is the drag data.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            NodeMoveTree = 1
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            NodeMoveTree = 2
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the dropped node before the node under the cursor. When the cursor is over no node
    ''' of TreeView1, the node goes at the end. Nodes are taken from either tree.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop

        Try

            If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Exit Sub
            End If


            Dim clPoint As Point
            Dim addr As TreeNode
            Dim dragDropNode As TreeNode
            ' Drop coordinates are in screen space and must be converted before GetNodeAt.
            clPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            addr = CType(sender, TreeView).GetNodeAt(clPoint)
            dragDropNode = e.Data.GetData("System.Windows.Forms.TreeNode")

            Dim BeforeIndex As Integer = 0      'レイアウト上に明細項目があった場合使用
            BeforeIndex = TreeView1.Nodes.IndexOf(addr)

            If BeforeIndex = -1 Then
                BeforeIndex = TreeView1.Nodes.Count
            End If

            If TreeView2.Nodes.Contains(dragDropNode) Then              '他から移動
                TreeView2.Nodes.Remove(dragDropNode)
                TreeView1.Nodes.Insert(BeforeIndex, dragDropNode)
            Else                                                        '同列の中
                TreeView1.Nodes.Remove(dragDropNode)
                TreeView1.Nodes.Insert(BeforeIndex, dragDropNode)
            End If

            'レコード明細Hashリストにドロップされた項目を追加（入力項目）
            If NodeMoveTree = 2 Then
                makeNewDetailInfo(dragDropNode.Text)
            End If

            SortDetailInfo()
            ChangeFlg = True                            '変更フラグON

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Takes a node out of the layout by dropping it on TreeView2. Red nodes are refused even when
    ''' they are only being reordered within TreeView2, and the identifier is never accepted.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop

        Try

            '移動ノードチェック
            If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Exit Sub
            End If


            Dim clPoint As Point
            Dim addr As TreeNode
            Dim dragDropNode As TreeNode
            clPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            addr = CType(sender, TreeView).GetNodeAt(clPoint)
            dragDropNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            If dragDropNode.ImageIndex = IMAGE_RED Then
                'もし必須項目だったなら

                MsgBox(dragDropNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)

                Exit Sub

            End If

            Dim ColLen As Integer
            Dim ColAtr As Integer
            Dim ColFew As Integer

            Integer.TryParse(txtLength.Text, ColLen)
            Integer.TryParse(CStr(cboAttribute.SelectedIndex), ColAtr)
            Integer.TryParse(txtFewLen.Text, ColFew)

            Dim BeforeIndex As Integer = 0      'レコード上に明細項目があった場合使用
            BeforeIndex = TreeView2.Nodes.IndexOf(addr)


            ' The identifier check comes after the red check, so the identifier is silently
            ' ignored rather than reported.
            If dragDropNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then Exit Sub

            ' A real item is inserted before the node under the cursor, or appended. A blank is
            ' removed from the layout without being listed.
            If dragDropNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                If BeforeIndex = -1 Then
                    BeforeIndex = TreeView2.Nodes.Count

                End If
                If TreeView1.Nodes.Contains(dragDropNode) Then              '他から移動
                    TreeView1.Nodes.Remove(dragDropNode)
                    TreeView2.Nodes.Insert(BeforeIndex, dragDropNode)
                Else                                                        '同列の中
                    TreeView2.Nodes.Remove(dragDropNode)
                    TreeView2.Nodes.Insert(BeforeIndex, dragDropNode)
                End If
            Else
                TreeView1.Nodes.Remove(dragDropNode)
            End If
            ' Hash entries move only when the node came from TreeView1; a reorder inside TreeView2
            ' changes nothing in the hashes.
            If NodeMoveTree = 1 Then
                'レコード明細Hashリストからドロップされた項目を削除
                '無い項目も含め全てのCSV項目情報（ファイル）で位置の変更を行う。
                delDetailInfo(dragDropNode.Text)
                SortDetailInfo()
            End If
            ChangeFlg = True                            '変更フラグON

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Every drag is accepted as a move here. The TreeNode data check happens in the DragDrop
    ''' handlers.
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
    ''' Enables the up/down buttons by position and loads the node's values into the edit fields.
    ''' With a single node, the first branch wins: up is disabled and down is enabled.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        Try

            Dim tr As TreeNode
            tr = TreeView1.SelectedNode
            Dim intIndex As Integer
            intIndex = TreeView1.Nodes.IndexOf(tr)
            If intIndex = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf intIndex = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If

            ' The identifier's length and attribute come from the fixed settings, so its fields
            ' are locked.
            If tr.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                txtLength.Enabled = False
                txtFewLen.Enabled = False
                cboAttribute.Enabled = False
            Else
                txtLength.Enabled = True
                txtFewLen.Enabled = True
                cboAttribute.Enabled = True
            End If

            ' The assignments inside raise the attached change handlers, which write the displayed
            ' values back into RecordInHash and re-sort. txtStart is filled first, so the start
            ' written back is the node's own.
            setDispDetailInfo(tr.Text)

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, Me.Text)

            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Fills txtStart, txtLength, txtFewLen and cboAttribute from the node's RecordInHash entry. A
    ''' missing entry throws and closes the form.
    ''' </summary>
    Private Sub setDispDetailInfo(ByVal strDataText As String)

        Try

            'レコード明細Hash使用
            Dim htKey As Hashtable
            htKey = RecordInHash(strDataText)
            txtStart.Text = htKey(c_ColStart)
            txtLength.Text = htKey(c_ColLen)
            txtFewLen.Text = htKey(c_ColFewLen)
            Dim reout As Integer = htKey(c_Colatrr)
            ' Decimal digits are editable only for attribute 1.
            If reout = 1 Then
                txtFewLen.ReadOnly = False
            Else
                txtFewLen.ReadOnly = True
            End If

            ' The stored attribute is used directly as the combo index, so it must be a valid
            ' index.
            cboAttribute.SelectedIndex = reout

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, Me.Text)

            Me.Close()


        End Try


    End Sub

    ''' <summary>
    ''' Sets the attribute of an item, first creating a default entry (length 20, start 9999) if
    ''' none exists. The remove-then-add stores the same Hashtable object again.
    ''' </summary>
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)

        Try

            'レコード明細Hash使用
            Dim htKey As New Hashtable

            If RecordInHash.Contains(strDataText) Then
                htKey = RecordInHash(strDataText)
            Else
                makeNewDetailInfo(strDataText)
                htKey = RecordInHash(strDataText)
            End If
            htKey(c_Colatrr) = intAtt

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, htKey)

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as setEditDetailInfoAttribute, but for the decimal-digit count.
    ''' </summary>
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)


        Try

            'レコード明細Hash使用
            Dim htKey As New Hashtable

            If RecordInHash.Contains(strDataText) Then
                htKey = RecordInHash(strDataText)
            Else
                makeNewDetailInfo(strDataText)
                htKey = RecordInHash(strDataText)
            End If
            htKey(c_ColFewLen) = intFew


            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, htKey)

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Replaces the item's RecordInHash entry with a new one built from the four values, so earlier
    ''' values are discarded.
    ''' </summary>
    Private Sub setNewInDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, _
    ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)


        Try
            Dim htKey As New Hashtable
            htKey.Add(c_ColLen, intLen)
            htKey.Add(c_ColStart, intStart)
            htKey.Add(c_Colatrr, intAtt)
            htKey.Add(c_ColFewLen, intFew)


            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If
            RecordInHash.Add(strDataText, htKey)

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try


    End Sub

    ''' <summary>
    ''' Same as setNewInDetailInfo, but writes to RecordOutHash.
    ''' </summary>
    Private Sub setNewOutDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, _
    ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)


        Try
            Dim htKey As New Hashtable
            htKey.Add(c_ColLen, intLen)
            htKey.Add(c_ColStart, intStart)
            htKey.Add(c_Colatrr, intAtt)
            htKey.Add(c_ColFewLen, intFew)

            If RecordOutHash.Contains(strDataText) Then
                RecordOutHash.Remove(strDataText)
            End If
            RecordOutHash.Add(strDataText, htKey)

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try


    End Sub

    ''' <summary>
    ''' Gives an item entering the layout default values: length 20, attribute 0, decimals 0, and
    ''' start 9999 until SortDetailInfo sets the real start. It is also dropped from RecordOutHash,
    ''' keeping the two tables disjoint.
    ''' </summary>
    Private Sub makeNewDetailInfo(ByVal strDataText As String)


        Try
            Dim htKey As New Hashtable

            htKey.Add(c_ColLen, 20)
            htKey.Add(c_ColStart, 9999)
            htKey.Add(c_Colatrr, 0)
            htKey.Add(c_ColFewLen, 0)

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
            End If

            If RecordOutHash.Contains(strDataText) Then
                RecordOutHash.Remove(strDataText)
            End If

            RecordInHash.Add(strDataText, htKey)

        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try


    End Sub

    ''' <summary>
    ''' Moves an item's entry from RecordInHash to RecordOutHash with default values; nothing
    ''' happens if it is not in RecordInHash. If RecordOutHash already holds that name, Add throws
    ''' and the form closes.
    ''' </summary>
    Private Sub delDetailInfo(ByVal strDataText As String)

        Try

            If RecordInHash.Contains(strDataText) Then
                RecordInHash.Remove(strDataText)
                '選択後列Hashへ追加
                Dim htKey As New Hashtable
                htKey.Add(c_ColLen, 20)
                htKey.Add(c_ColStart, 9999)
                htKey.Add(c_Colatrr, 0)
                htKey.Add(c_ColFewLen, 0)
                RecordOutHash.Add(strDataText, htKey)
            End If
        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()


        End Try


    End Sub

    ''' <summary>
    ''' Walks TreeView1 from top to bottom and assigns each entry a start byte equal to the running
    ''' total of the lengths before it. Example: identifier length 2, item A length 10, item B
    ''' length 5 get starts 1, 3 and 13. A node with no entry makes this throw and close the form.
    ''' </summary>
    Private Sub SortDetailInfo()
        Dim htKey As Hashtable
        Dim RecPoint As Integer

        Try
            'レコード明細Hash使用
            RecPoint = 1
            Dim tr As TreeNode
            For Each tr In TreeView1.Nodes
                htKey = RecordInHash(tr.Text)
                htKey(c_ColStart) = RecPoint
                RecPoint = RecPoint + htKey(c_ColLen)
            Next
        Catch ex As Exception

            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Appends a new blank node of default length 20 at the end of the layout. Blanks are never
    ''' written as detail rows, only as gaps in the start bytes.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            SpaceNo += 1
            Dim newNewNode As New TreeNode
            newNewNode.Text = c_SPACE_NAME & SpaceNo.ToString
            newNewNode.ImageIndex = IMAGE_BLACK
            newNewNode.SelectedImageIndex = IMAGE_BLACK

            TreeView1.Nodes.Add(newNewNode)
            makeNewDetailInfo(newNewNode.Text)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Rewrites the selected item's entry from all four edit controls, then re-sorts so later items
    ''' shift. Example: growing an item at start 3 from length 10 to 12 moves the next item from 13
    ''' to 15.
    ''' </summary>
    Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim Ht As New Hashtable
            If IsNothing(TreeView1.SelectedNode) Then Exit Sub
            ' The start passed in here is overwritten by the SortDetailInfo call that follows.
            setNewInDetailInfo(TreeView1.SelectedNode.Text, txtLength.ValueText, txtStart.ValueText, cboAttribute.SelectedIndex, txtFewLen.ValueText)

            '標準長の再設定
            SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close() 'オリジナルな処理を追加
        End Try


    End Sub


    ''' <summary>
    ''' Stores the edited decimal count for the selected layout item; start bytes are unaffected.
    ''' </summary>
    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, txtFewLen.ValueText)
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close() 'オリジナルな処理を追加
        End Try

    End Sub

    ''' <summary>
    ''' Stores the attribute as the combo index and unlocks decimal digits for any index of 1 or
    ''' more.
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
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close() 'オリジナルな処理を追加
        End Try

    End Sub

    ''' <summary>
    ''' Validates the layout, then rebuilds the record's detail rows in ixml. Returns False if the
    ''' identifier is not at its configured start byte or the last byte exceeds the record length.
    ''' The catch block has no Return, so the function yields False there too.
    ''' </summary>
    Private Function setInputXml() As Boolean

        Try
            Dim recordDr As DataRow
            Dim columnDr As DataRow
            Dim htKey As Hashtable

            Dim lenVal As Integer = 0
            For Each tr As TreeNode In TreeView1.Nodes
                htKey = RecordInHash(tr.Text)

                If tr.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                    If htKey(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
                        Return False
                    End If
                End If
                ' lenVal ends as the largest start + length, one past the last byte used.
                If lenVal < htKey(c_ColStart) + htKey(c_ColLen) Then
                    lenVal = htKey(c_ColStart) + htKey(c_ColLen)
                End If
            Next

            ' Example: last item at start 13 with length 5 gives lenVal 18 and last byte 17, which
            ' is rejected when txtRecLen is 16.
            If lenVal - 1 > txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & "設定を見直してください" _
                       , MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            '指定されたレコードの明細リストを削除
            ixml.setRecordDetailClear(RecordNo)


            For Each tr As TreeNode In TreeView1.Nodes

                ' The identifier and blanks get no detail row. Blanks are recreated from
                ' start-byte gaps by makeTreeView on the next load.
                If tr.Text.IndexOf(c_IDENT_NAME) < 0 AndAlso tr.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    htKey = RecordInHash(tr.Text)

                    '新規行作成
                    recordDr = ixml.getRecordDetailNewDr

                    'DataRow設定
                    ixml.setRecordDetailRecordNo(recordDr, RecordNo)
                    ixml.getColumnDataRow(columnDr, tr.Text)

                    ixml.setRecordDetailCsvNo(recordDr, ixml.getCSVno(columnDr))
                    ixml.setRecordDetailColumnLength(recordDr, htKey(c_ColLen))
                    ixml.setRecordDetailColumnAttribute(recordDr, htKey(c_Colatrr))
                    ixml.setRecordDetailColumnStart(recordDr, htKey(c_ColStart))
                    ixml.setRecordDetailFewLength(recordDr, htKey(c_ColFewLen))

                    ixml.SetRecordDetailNewDr(recordDr)

                    ixml.setAcceptChanges()

                    'あれ、その他項目を利用としておかないと勝手にレコード設定されてしまう
                    ixml.getColumnDataRow(columnDr, tr.Text)
                    ' Marking the column as used keeps it in the layout on the next load; the
                    ' right-tree loop below marks its columns 0.
                    ixml.setUserUsed(columnDr, 1)
                End If
            Next


            ' Items left out are also written as rows, with the placeholder values from their
            ' RecordOutHash entries.
            For Each tr As TreeNode In TreeView2.Nodes
                If tr.Text.IndexOf(c_IDENT_NAME) < 0 AndAlso tr.Text.IndexOf(c_SPACE_NAME) < 0 Then
                    htKey = RecordOutHash(tr.Text)
                    '新規行作成
                    recordDr = ixml.getRecordDetailNewDr

                    'DataRow設定
                    ixml.setRecordDetailRecordNo(recordDr, RecordNo)
                    ixml.getColumnDataRow(columnDr, tr.Text)

                    ixml.setRecordDetailCsvNo(recordDr, ixml.getCSVno(columnDr))
                    ixml.setRecordDetailColumnLength(recordDr, htKey(c_ColLen))
                    ixml.setRecordDetailColumnAttribute(recordDr, htKey(c_Colatrr))
                    ixml.setRecordDetailColumnStart(recordDr, htKey(c_ColStart))
                    ixml.setRecordDetailFewLength(recordDr, htKey(c_ColFewLen))

                    ixml.SetRecordDetailNewDr(recordDr)

                    ixml.setAcceptChanges()

                    'あれ_その他項目を利用としておかないと勝手にレコード設定されてしまう
                    ixml.getColumnDataRow(columnDr, tr.Text)
                    ixml.setUserUsed(columnDr, 0)
                End If
            Next


            Return True

        Catch ex As Exception

            MsgBox("値の設定保持に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation _
            , DISPLAY_NAME)
            Me.Close() 'オリジナルな処理を追加
        End Try


    End Function


    ''' <summary>
    ''' The form closes only when the layout passes validation and is saved; otherwise it stays open
    ''' for correction.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        '閉じるボタン

        '入力XMLに行追加（レイアウト明細）
        If setInputXml() = True Then
            ixml.setAcceptChanges()
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' After confirmation, restores ixml.MyDs from the constructor's snapshot and rebuilds both
    ''' trees. Copying the snapshot, rather than assigning it, leaves it intact for later reverts.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        Try

            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo _
            , Me.Text) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            ixml.MyDs = ixmlCopyDs.Copy()

            '___________ 画面レイアウトセット ______________
            Call makeTreeView()
            Refresh()

        Catch ex As Exception

            MsgBox("元に戻す処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation _
            , DISPLAY_NAME)
            Me.Close() 'オリジナルな処理を追加
        End Try

    End Sub

    ''' <summary>
    '''主キーチェック用でファイルから取得（配列返します）
    ''' </summary>
    ''' <param name="ixmlInfoDs">入力XML情報DataSet</param>
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList

        Try

            Dim strArray As New ArrayList
            Dim drArray As DataRow()

            ' The RECORD_NO filter uses a quoted string of RecordNo - 2.
            drArray = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select("RECORD_NO='" & (RecordNo - 2) & "'")

            If IsNothing(drArray) Then Return Nothing

            For i As Integer = 0 To drArray.Length - 1

                ' Each matching row adds one primary-key column name; makeTreeView tests item
                ' names against this list.
                strArray.Add(CStr(drArray(i).Item(c_MUST_COL_NAME)))

            Next

            Return strArray

        Catch ex As Exception

            ' Any failure gives Nothing instead of a list.
            Return Nothing

        End Try

    End Function

End Class

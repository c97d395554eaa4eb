''' <summary>
''' Lets the user choose which input items of one record of a fixed-length layout are included, and
''' in what byte order, then writes that choice back through clsInputXml. The constructor keeps the
''' shared objects and a snapshot of ixml.MyDs. OnLoad sets up the screen and calls makeTreeView,
''' which splits the record's items into TreeView1 (the layout, ordered by start byte, with filler
''' nodes for gaps) and TreeView2 (the excluded items). RecordInHash and RecordOutHash, both keyed
''' by node text, hold length, start, attribute and fraction digits for each node, and every move,
''' reorder or length edit calls SortDetailInfo to give TreeView1 nodes consecutive start bytes from
''' 1. The first toolbar validates and saves through setInputXml, and the second restores the
''' snapshot and rebuilds both trees.
''' </summary>
Public Class FrmV7MapSetFixInPackingDetails
    Inherits System.Windows.Forms.Form
    '=========+=========+=========+=========+=========+=========+=========+=========+
    '機能：  FrmV7MapSetFixInPackingDetails　クラス
    '
    '機能：  固定長EUC作成マッピング設定（入力データ　梱包定義)を制御する
    ''
    '備考：  何かある場合に記載する。備考なければ「なし」
    '
    '履歴：  yyyy/mm/dd  社名　名前
    '        内容(変更内容、理由)
    '=========+=========+=========+=========+=========+=========+=========+=========+
    Private Const IMAGE_RED As Integer = 1
    ''' <summary>
    ''' These are image indexes for tree nodes. The code treats IMAGE_RED as the mark of an item
    ''' that may not leave the layout, uses IMAGE_BLUE for optional items, IMAGE_BLACK for filler
    ''' nodes and IMAGE_YELLO for the identifier node.
    ''' </summary>
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private Const IMAGE_YELLO As Integer = 5

    ''共有情報クラス
    Private info As IT2ShareInfo.clsShareInfo
    ''データ関連キー
    Private DataKey As String
    ''処理タイプ　処理の種類
    '' 　 入力→出力　マッピングは１固定（ほかになし)
    Private ProcType As Integer = 1
    ''データタイプ
    '' 　マスタ　　ー＞　１
    '' 　トラン　　ー＞　２
    '' 　ユーザ　　ー＞　３
    '' 　モード　　ー＞　４
    '' 　フラグ　　ー＞　５
    Private DataType As Integer = 1
    ''入力　出力の種類 開局　＝　２
    Private InOutType As Integer = 1
    ''レコードNo
    Private RecordNo As Integer
    ''データタイプ文字列
    Private DataTypeName As String

    ''画面制御Class
    Private scr As GarleDex.clsScreenCtl
    ''表示項目変更用ＩＤ
    Private Const DISPLAY_ID As String = "DISP_mapV7SetFixDetailsPacking"
    ''表示項目変更用キー
    '' 　開局　＝　X
    '' 　初期設定　＝YCHG
    '' 　通信・モニタ　＝　YP2P
    Private DISPLAY_NAME As String = "mapSetFixDetailsPacking"

    Private DataKeyAryLst As System.Collections.ArrayList
    ''IOXML操作用クラス
    Private IOxml As clsInOutXml
    ''Inout.xmlの操作情報
    Private IoDr As DataRow
    ''input.xml座掃除用クラス
    Private ixml As clsInputXml
    ''inputxml初期状態
    Private ixmlCopyDs As DataSet

    ''データ名
    Private dataName As String
    ''UserOriginalファイル名
    Private InputUserFile As String
    ''デフォルトファイル名
    Private InputDefaultFile As String

    Private tmpDr() As System.Data.DataRow
    ''' <summary>
    ''' Maps each item name to its entry from getRecordDetailSetCsvNoList. It is rebuilt on every
    ''' makeTreeView call, and Hashtable.Add throws if a name repeats.
    ''' </summary>
    Private DataNameHash As System.Collections.Hashtable

    ''' <summary>
    ''' Set to True after each move, reorder or drop, and cleared whenever makeTreeView rebuilds the
    ''' trees.
    ''' </summary>
    Private ChangeFlg As Boolean = False


#Region "デフォルトのレコード設定値"

    ''デフォルトCOL長
    Private Const c_ColLen = "ColLen"
    ''デフォルト開始
    Private Const c_ColStart = "ColStart"
    ''デフォルト属性
    Private Const c_Colatrr = "ColAttr"
    ''デフォルト少数桁数
    Private Const c_ColFewLen = "ColFewLen"
    ''デフォルト識別子
    Private Const c_IDENT_NAME As String = "+識別子"

#End Region

    ''レイアウト決定CSV用　設定値保持HashTable
    Private RecordInHash As System.Collections.Hashtable
    ''除外項目用　設定値保持HashTable
    Private RecordOutHash As System.Collections.Hashtable
    ''直接移動かそれ以外
    Private NodeMoveTree As Integer
    ''空白項目枝名
    Private SpaceNo As Integer
    ''空白項目枝名
    Private Const c_SPACE_NAME As String = "+空白"

    ''' <summary>
    ''' Holds the item names read by GetOtherMustInfo. It is only filled when RecordNo is 3 or more,
    ''' and makeTreeView then paints those names with IMAGE_RED.
    ''' </summary>
    Private mustArray As New System.Collections.ArrayList
    ''''入力データ定義 必須フィールド定義XML許容フィールド
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
    ''''入力データ定義 必須フィールド定義XML項目名
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"
    ''''入力データ定義 必須フィールド定義XMLレコード番号
    Private Const c_RECORD_NO As String = "RECORD_NO"

    '
    '=========+=========+=========+=========+=========+=========+=========+=========+
    '機能：  FrmV7MapSetFixInPackingDetailsクラス
    '
    '機能：　 固定長EUC作成マッピング設定（入力データ　梱包定義)
    '
    '備考：  何かある場合に記載する。備考なければ「なし」
    '
    '引数：  in paraInfo     :共通情報クラス
    '   　　 in paraDataKey  :データキー
    '  　　  ref paraInoutxml   :inout.xmlの操作クラス
    '  　　  ref paraIxml   :ixml.xmlの操作クラス
    '      in paraRecordNo 着目するレコード番号
    '
    '返値：  無し
    '=========+=========+=========+=========+=========+=========+=========+=========+
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, _
                   ByVal paraDataKey As String, _
                   ByRef paraIOxml As clsInOutXml, _
                   ByRef paraIxml As clsInputXml, _
                   ByVal paraRecordNo As Integer)
        MyBase.New()

        ''この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        DataKey = paraDataKey
        ixml = paraIxml
        IOxml = paraIOxml
        RecordNo = paraRecordNo
        ' The snapshot is taken here, before any edit on this form, so the revert toolbar always
        ' returns to the state the form opened with, however many saves or edits came in between.
        ixmlCopyDs = ixml.MyDs.Copy

    End Sub

#Region "データグリッドビューイベント "

    ''-----------------------------------------------------------------------------
    ''機能          :フォームロード要因処理イベント
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''　　　　　　　　
    ''-----------------------------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Screen setup must come before makeTreeView because the title built here becomes the
        ' caption of later message boxes. A False result from makeTreeView disposes the form
        ' instead of showing it.
        Try

            ''初期設定
            ''画面制御クラスをインスタンス化
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ''画面初期設定（引数:画面ID）
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            ''Oem対応
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            ''データ名称の取得
            IOxml.getInOutDefineDr(IoDr, DataKey, DataType, InOutType)
            ' IoDr was filled by getInOutDefineDr just above, using the fixed DataType and
            ' InOutType values of 1. The data name shown in the title and in txtDataName comes
            ' from that row.
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"


            ''フォームタイトル
            Me.Text = scr.getMyTitle() & "【" & dataName & "】【" & DataTypeName & "】"
            ' DISPLAY_NAME is overwritten with the full title, so the handlers that caption their
            ' errors with DISPLAY_NAME show the same text as the window.
            Me.DISPLAY_NAME = Me.Text

            scr.setSimpleObjectProperty(Me.lblL)
            scr.setSimpleObjectProperty(Me.lblR)
            scr.setSimpleObjectProperty(Me.btnDown)
            scr.setSimpleObjectProperty(Me.btnToL)
            scr.setSimpleObjectProperty(Me.btnToR)
            scr.setSimpleObjectProperty(Me.btnUp)

            ''TReeViewへの設定処理
            If Me.makeTreeView = False Then
                ''設定 可視情報　表示されない
                Dispose()
                ' makeTreeView has already shown its own message, so the form is disposed without
                ' a second one.
                Return
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   DISPLAY_NAME)
            ' Any exception during setup shows the message with its stack trace and closes the
            ' form.
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :TreeViewへの設定処理
    ''
    ''戻り値        : True:成功、False:失敗
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Function makeTreeView() As Boolean
        Try
            Dim strDataText As String
            Dim tmpTreeNode As TreeNode
            Dim col As System.Data.DataRow
            Dim DetailDr As System.Data.DataRow
            Dim ItemArray As ArrayList
            Dim nodePosition As System.Collections.Hashtable

            Dim nodeStart As Integer
            Dim nodeEnd As Integer

            Dim recordInfoDr As System.Data.DataRow


            ' Rebuilds everything from ixml.MyDs. This is why the revert toolbar can call it again
            ' after swapping in the snapshot: both trees, both hashtables and DataNameHash start
            ' empty.
            Me.TreeView1.Nodes.Clear()
            Me.TreeView2.Nodes.Clear()
            tmpTreeNode = New TreeNode
            ItemArray = New ArrayList
            nodePosition = New System.Collections.Hashtable

            DataNameHash = New System.Collections.Hashtable

            recordInfoDr = Nothing


            ' recordInfoDr is filled by reference for RecordNo, and the identifier, record length
            ' and record name text boxes are read from it.
            ixml.getRecordInfoDr(recordInfoDr, RecordNo)
            txtIdent.Text = ixml.getRecordInfoIdent(recordInfoDr)
            txtRecLen.Text = ixml.getRecordInfoLength(recordInfoDr)

            txtDataName.Text = dataName
            txtRecordName.Text = ixml.getRecordInfoName(recordInfoDr)

            ' Fresh tables drop every edit held in memory. Entries are recreated below from the
            ' XML values for used items and from the defaults for unused ones.
            Me.RecordInHash = New System.Collections.Hashtable
            Me.RecordOutHash = New System.Collections.Hashtable


            Me.tmpDr = Nothing
            Me.ChangeFlg = False

            ' The three edit handlers have no Handles clause, so this method is the only place
            ' they are attached. They are detached while the tables are rebuilt and attached again
            ' only when the build reaches its end without an exception.
            RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

            Dim MustRemoveFlg As Boolean

            Dim recordDetailSetList As New ArrayList
            Dim tmpIxmlInfoDs As New DataSet
            ' The copy is read only to collect the names from INPUT_DATA_MUST that also count as
            ' required for records 3 and above.
            tmpIxmlInfoDs = ixml.MyDs.Copy
            mustArray.Clear()
            If RecordNo >= 3 Then
                mustArray = GetOtherMustInfo(tmpIxmlInfoDs)
            End If

            ''----------
            Dim tmpNode As TreeNode = New TreeNode

            ' The identifier node always enters the layout first in the key table. Its length and
            ' start come from the basic identifier settings, and attribute and fraction digits are
            ' 0. It goes through the same start-sorted placement as the items.
            tmpNode.Text = c_IDENT_NAME
            tmpNode.ImageIndex = IMAGE_YELLO
            tmpNode.SelectedImageIndex = IMAGE_YELLO
            Me.setNewInDetailInfo(c_IDENT_NAME, _
                                  ixml.getFixBasicIdentByte, _
                                  ixml.getFixBasicIdentStartByte, _
                                  0, 0)
            ' nodePosition is keyed by start byte, so two nodes with the same start make Add
            ' throw. The Catch then reports the failure and the form is disposed.
            nodePosition.Add(ixml.getFixBasicIdentStartByte, tmpNode)
            ItemArray.Add(ixml.getFixBasicIdentStartByte)


            '''---------------<<選択されたレコードの収録項目を取得する>>---------------
            ixml.getRecordDetailSetCsvNoList(recordDetailSetList, RecordNo)
            ''Treeへのデータ設定
            For i As Integer = 0 To recordDetailSetList.Count - 1
                ' col is filled by reference with the column row of this detail-set entry. The
                ' item name, the user-used flag and the required flag are read from that row.
                ixml.getColumnDataRow(col, recordDetailSetList(i))
                strDataText = ixml.getItemName(col)

                Dim userUsed As Integer = ixml.getUserUsed(col)
                Dim MustFlg As Integer = ixml.getItemMust(col)

                ' Colouring rule: getItemMust = 1 gives IMAGE_RED. Otherwise, for records 3 and
                ' above, a name found in mustArray also gives IMAGE_RED, and every other item gets
                ' IMAGE_BLUE.
                tmpTreeNode = New TreeNode

                ''データ名とNoの情報を設定
                ''・・・→変更等した時にNoをキーとした情報に全てしないとならなくなる
                Me.DataNameHash.Add(strDataText, recordDetailSetList(i))

                '''---------------<<必須項目の場合>>---------------
                ''必須項目の場合
                If MustFlg = 1 Then
                    tmpTreeNode.ImageIndex = IMAGE_RED
                    tmpTreeNode.SelectedImageIndex = IMAGE_RED
                    tmpTreeNode.Text = strDataText
                Else
                    MustRemoveFlg = False

                    ''必須項目枝（必須）とされている場合
                    ''必須項目許容が出てきた場合
                    If RecordNo >= 3 Then
                        ' Only reached for items not already required by their own flag.
                        ' MustRemoveFlg keeps the blue branch below from overwriting the red image
                        ' set here.
                        If mustArray.Contains(strDataText) = True Then

                            tmpTreeNode.ImageIndex = IMAGE_RED
                            tmpTreeNode.SelectedImageIndex = IMAGE_RED
                            tmpTreeNode.Text = strDataText
                            MustRemoveFlg = True
                        End If
                    End If
                    If MustRemoveFlg = False Then
                        tmpTreeNode.ImageIndex = IMAGE_BLUE
                        tmpTreeNode.SelectedImageIndex = IMAGE_BLUE
                        tmpTreeNode.Text = strDataText
                    End If
                End If

                ''ユーザー利用項目の場合
                If userUsed = 1 Then
                    ''項目の詳細情報を設定する
                    ixml.getRecordDetailDr(DetailDr, recordDetailSetList(i))
                    ' Used items keep their stored length, start, attribute and fraction digits.
                    ' They are not added to TreeView1 yet: the gap loop below adds them in start
                    ' order.
                    Me.setNewInDetailInfo(strDataText, ixml.getRecordDetailColumnLength(DetailDr), ixml.getRecordDetailColumnStart(DetailDr), ixml.getRecordDetailColumnAttribute(DetailDr), ixml.getRecordDetailFewLength(DetailDr))

                    ' The start byte is the key, and it is also pushed onto ItemArray so it can be
                    ' sorted later.
                    nodePosition.Add(ixml.getRecordDetailColumnStart(DetailDr), tmpTreeNode)
                    ItemArray.Add(ixml.getRecordDetailColumnStart(DetailDr))
                Else
                    ''ユーザー未利用項目の場合
                    Me.TreeView2.Nodes.Add(tmpTreeNode)
                    ' Unused items go straight into TreeView2 with the same defaults
                    ' makeNewDetailInfo uses: length 20, start 9999, attribute 0, fraction 0.
                    Me.setNewOutDetailInfo(strDataText, 20, 9999, 0, 0)
                End If

            Next


            '＊＊＊＊＊＊＊＊＊
            nodeStart = 1
            nodeEnd = 1
            ' Walks the sorted starts and inserts a filler node wherever the next start is past
            ' the end of the previous node. Example: identifier at 1 with length 4, an item at 5
            ' with length 10, and an item at 20. After 1, nodeStart is 5, with no gap. After 5,
            ' nodeStart is 15. At 20 the gap is 5, so a filler of length 5 starting at 15 is added
            ' before the third node.
            ItemArray.Sort()
            For i As Integer = 0 To ItemArray.Count - 1
                nodeEnd = CInt(ItemArray(i))
                ' nodeStart holds the first byte after the previous node and begins at 1. A node
                ' that starts exactly there needs no filler.
                If nodeEnd <> nodeStart Then
                    Me.SpaceNo += 1
                    Dim spaceTreeNode = New TreeNode
                    ' SpaceNo is a form field that is never reset, so filler names keep counting
                    ' up across rebuilds. Node names therefore stay unique as keys in
                    ' RecordInHash.
                    spaceTreeNode.Text = c_SPACE_NAME & SpaceNo.ToString
                    spaceTreeNode.ImageIndex = IMAGE_BLACK
                    spaceTreeNode.SelectedImageIndex = IMAGE_BLACK

                    Me.TreeView1.Nodes.Add(spaceTreeNode)
                    ' The filler's entry is given its gap length and start, with attribute and
                    ' fraction 0.
                    Me.setNewInDetailInfo(spaceTreeNode.Text, nodeEnd - nodeStart, nodeStart, 0, 0)
                End If


                Dim tmphash As System.Collections.Hashtable = CType(Me.RecordInHash(CType(nodePosition(ItemArray(i)), TreeNode).Text), System.Collections.Hashtable)
                ' Advances to the first byte after this node, using the length stored in
                ' RecordInHash for the node's text.
                nodeStart = CInt(nodeEnd + tmphash(Me.c_ColLen))

                Dim tnode As TreeNode = CType(nodePosition(ItemArray(i)), TreeNode)

                ' The node is added after any filler, so TreeView1 ends up in byte order.
                Me.TreeView1.Nodes.Add(tnode)


            Next

            AddHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
            AddHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
            AddHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged
            ' This path is only reached when nothing threw, which is the only case in which the
            ' edit handlers are attached again.
            makeTreeView = True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.Text)
            ' After a failure the handlers stay detached and the trees may be partly filled.
            ' OnLoad disposes the form on this result.
            makeTreeView = False
        End Try
    End Function


#Region "       項目枝移動（追加）"
    ''-----------------------------------------------------------------------------
    ''機能          :selectNodeで取得する枝を正規の枝として設定する
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub btnToR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Dim strStart As Integer
        Dim strAttr As Integer
        Dim strFewLen As Integer
        Try
            Dim tmpTreenode As TreeNode
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return
            End If

            ' Order of steps: remove the node from TreeView1, move it to TreeView2 unless it is a
            ' filler (a filler is simply discarded), move its entry from RecordInHash to
            ' RecordOutHash, then renumber the remaining layout.
            tmpTreenode = Me.TreeView1.SelectedNode

            ''設定値の読取り（画面の値は変えない）
            Integer.TryParse(Me.txtLength.Text, strStart)
            Integer.TryParse(Me.cboAttribute.SelectedIndex, strAttr)
            Integer.TryParse(Me.txtFewLen.Text, strFewLen)

            ''必須項目の場合に削除できないようにする
            If tmpTreenode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                ' The identifier cannot leave the layout, and this returns without any message.
                Return
            End If

            ' Red nodes are refused with a message. This covers both required items and names
            ' taken from mustArray.
            If tmpTreenode.ImageIndex = IMAGE_RED Then
                MsgBox(tmpTreenode.Text & _
                       "は必須項目のためCSVレイアウトから外すことはできません", _
                       MsgBoxStyle.Exclamation, _
                       Me.Text)
                Return
            End If

            ''TREEVIEW1から取得した枝を削除
            Me.TreeView1.Nodes.Remove(tmpTreenode)
            ''選択された枝を設定しない項目に設定
            If tmpTreenode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                ''空白項目の場合は移動しない
                Me.TreeView2.Nodes.Add(tmpTreenode)
            End If
            ''InputDetailXmlからも該当枝を削除
            delDetailInfo(tmpTreenode.Text)
            ''InputDetailXmlの並び換え
            SortDetailInfo()
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''-----------------------------------------------------------------------------
    ''機能          :selectNodeで取得する枝が正規の枝として設定されている場合それを解除する
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub btnToL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            Dim tmpTreenode As TreeNode

            If IsNothing(Me.TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return
            End If

            tmpTreenode = Me.TreeView2.SelectedNode

            ' The node moves to the end of TreeView1. makeNewDetailInfo replaces any stored values
            ' with the defaults (length 20) and removes the RecordOutHash entry, and
            ' SortDetailInfo then gives it the start after the last node.
            Me.TreeView2.Nodes.Remove(tmpTreenode)
            Me.TreeView1.Nodes.Add(tmpTreenode)
            ''不要な値設定
            Me.makeNewDetailInfo(tmpTreenode.Text)
            Me.SortDetailInfo()
            ''削除する際の値が入っていたらそれを削除する
            If Me.RecordOutHash.Contains(tmpTreenode.Text) Then
                Me.RecordOutHash.Remove(tmpTreenode.Text)
            End If
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "       移動処理"
    ''-----------------------------------------------------------------------------
    ''機能          :順番の上移動
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try

            Dim targetNode As TreeNode
            Dim targetNodeIndex As Integer

            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return

            End If

            targetNode = Me.TreeView1.SelectedNode
            ' IndexOf only searches top-level nodes, which is all these trees hold.
            targetNodeIndex = Me.TreeView1.Nodes.IndexOf(targetNode)
            If targetNodeIndex = 0 Then
                MsgBox("これより上へ設定できません")
                Return
            End If

            Me.TreeView1.Nodes.Remove(targetNode)
            ' Moving one place up swaps the node with its upper neighbour. SortDetailInfo then
            ' recomputes every start. Example: lengths 4, 10, 3 at starts 1, 5, 15; moving the
            ' third node up gives starts 1, 5, 8.
            Me.TreeView1.Nodes.Insert(targetNodeIndex - 1, targetNode)
            Me.TreeView1.SelectedNode = targetNode
            ' Exceptions in this handler are swallowed without a message.
            SortDetailInfo()
            Me.ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :順番の下移動
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try

            Dim targetNode As TreeNode
            Dim targetNodeIndex As Integer

            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return

            End If

            targetNode = Me.TreeView1.SelectedNode
            targetNodeIndex = Me.TreeView1.Nodes.IndexOf(targetNode)
            ' The last node cannot move down. For the others, remove-then-insert at index+1 swaps
            ' the node with its lower neighbour.
            If targetNodeIndex = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Return
            End If

            Me.TreeView1.Nodes.Remove(targetNode)
            Me.TreeView1.Nodes.Insert(targetNodeIndex + 1, targetNode)

            Me.TreeView1.SelectedNode = targetNode
            ' Renumbering is needed because starts depend only on TreeView1 order and the stored
            ' lengths.
            SortDetailInfo()
            Me.ChangeFlg = True

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "       ＴＲＥＥＶＩＥＷドラッグイベント"
    ''-----------------------------------------------------------------------------
    ''機能          :左側ＴＲＥＥＶＩＥＷ用ドラッグ開始要因処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :取得したアイテムサイズではない枝が選択された時にその枝の上位枝を再選択する
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            ''枝移動型（ドロップー＞ドロップ）
            Me.NodeMoveTree = 1
            ' NodeMoveTree records which tree the drag came from. The drop handlers read it to
            ' decide whether the node's table entry has to be created or moved.
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :右側ＴＲＥＥＶＩＥＷ用ドラッグ開始要因処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :取得したアイテムサイズではない枝が選択された時にその枝の上位枝を再選択する
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            ''枝移動型（ドロップー＞ドロップ）
            Me.NodeMoveTree = 2
            ' The value 2 tells TreeView1_DragDrop to create a fresh default entry, because the
            ' node is entering the layout from the excluded list.
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :左側ＴＲＥＥＶＩＥＷドラッグドロップ要因処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :取得したアイテムサイズではない枝が選択された時にその枝の上位枝を再選択する
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop

        Try
            ' Only a TreeNode payload is handled, and anything else is ignored.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                ''ドロップ対象座標
                Dim p As Point = DirectCast(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                ''ドラッグ対象座標
                Dim targetNode As TreeNode = DirectCast(sender, TreeView).GetNodeAt(p)
                ''移動枝
                Dim target As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                ''移動先ノード位置
                Dim targetIndex As Integer = 0
                ' The target index is taken before the dragged node is removed. Dropping over
                ' empty space gives -1, which appends. Within TreeView1, dragging index 0 onto the
                ' node at index 3 inserts at 3 after the removal, which places it after that node.
                targetIndex = Me.TreeView1.Nodes.IndexOf(targetNode)

                If targetIndex = -1 Then
                    targetIndex = Me.TreeView1.Nodes.Count
                End If


                ' The node is removed from whichever tree holds it and inserted into TreeView1, so
                ' a drag within TreeView1 acts as a reorder.
                If Me.TreeView2.Nodes.Contains(target) Then
                    Me.TreeView2.Nodes.Remove(target)
                    Me.TreeView1.Nodes.Insert(targetIndex, target)
                Else
                    Me.TreeView1.Nodes.Remove(target)
                    Me.TreeView1.Nodes.Insert(targetIndex, target)
                End If


                ' Only a node coming from TreeView2 gets new default values. A reordered node
                ' keeps its length and attribute.
                If Me.NodeMoveTree = 2 Then
                    Me.makeNewDetailInfo(target.Text)
                End If

                ' Starts are recomputed after every drop into the layout, including plain
                ' reorders.
                SortDetailInfo()
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :右側ＴＲＥＥＶＩＥＷドラッグドロップ要因処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :取得したアイテムサイズではない枝が選択された時にその枝の上位枝を再選択する
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView2_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Dim strStart As Integer
        Dim strAttr As Integer
        Dim strFewLen As Integer
        Try
            Dim targetNode As TreeNode
            Dim target As TreeNode
            Dim targetIndex As Integer
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                ''ドロップ位置の取得
                Dim p As Point = DirectCast(sender, TreeView).PointToClient(New Point(e.X, e.Y))

                ' GetNodeAt returns Nothing when the drop lands below the last node. IndexOf then
                ' gives -1 and the node is appended.
                targetNode = DirectCast(sender, TreeView).GetNodeAt(p)

                ''ドロップ枝（Tree1→Tree2）の取得
                target = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ''必須項目の場合に削除できないようにする
                If target.ImageIndex = IMAGE_RED Then
                    MsgBox(target.Text & _
                           "は必須項目のためCSVレイアウトから外すことはできません", _
                           MsgBoxStyle.Exclamation, _
                           Me.Text)
                    Return
                End If

                ''設定値の読取り（画面の値は変えない）
                Integer.TryParse(Me.txtLength.Text, strStart)
                Integer.TryParse(Me.cboAttribute.SelectedIndex, strAttr)
                Integer.TryParse(Me.txtFewLen.Text, strFewLen)

                targetIndex = 0
                ' Red nodes were already refused above. The identifier is refused next, silently,
                ' as in btnToR_Click.
                targetIndex = Me.TreeView2.Nodes.IndexOf(targetNode)

                ''空白は別	
                If target.Text.IndexOf(c_IDENT_NAME) >= 0 Then

                    Return
                End If


                ' A filler never enters TreeView2: it is only taken out of TreeView1 and so
                ' disappears.
                If target.Text.IndexOf(c_SPACE_NAME) < 0 Then

                    If targetIndex = -1 Then
                        targetIndex = Me.TreeView2.Nodes.Count
                    End If

                    If Me.TreeView1.Nodes.Contains(target) Then
                        Me.TreeView1.Nodes.Remove(target)
                        Me.TreeView2.Nodes.Insert(targetIndex, target)
                    Else
                        Me.TreeView2.Nodes.Remove(target)
                        Me.TreeView2.Nodes.Insert(targetIndex, target)
                    End If

                Else
                    ' Only the TreeView1 node is removed here. Its RecordInHash entry is handled
                    ' by the NodeMoveTree check below.
                    Me.TreeView1.Nodes.Remove(target)
                End If

                ' Only a drag that started in TreeView1 moves the entry to RecordOutHash and
                ' renumbers the layout. A reorder inside TreeView2 changes no values.
                If Me.NodeMoveTree = 1 Then
                    Me.delDetailInfo(target.Text)
                    SortDetailInfo()
                End If

                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :左側ＴＲＥＥＶＩＥＷドラッグ動作中処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      : ＴＲＥＥＶＩＥＷからＴＲＥＥＶＩＥＷへ移動を許可する。
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' Every drag is accepted as Move on entry. The payload type is checked only in the
            ' DragDrop handlers.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :右側ＴＲＥＥＶＩＥＷドラッグ動作中処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      : ＴＲＥＥＶＩＥＷからＴＲＥＥＶＩＥＷへ移動を許可する。
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView2_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            ' Same as for TreeView1, so nodes can be dragged in both directions.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :TreeView1における枝が選択された時の処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''-----------------------------------------------------------------------------
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim tmpTreenode As TreeNode
            Dim targetIndex As Integer

            tmpTreenode = Me.TreeView1.SelectedNode
            ' When there is a single node, the first branch wins, so Down stays enabled and
            ' btnDown_Click refuses the move with its own message.
            targetIndex = Me.TreeView1.Nodes.IndexOf(tmpTreenode)

            ''先頭
            If targetIndex = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
                ''末尾
            ElseIf targetIndex = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If

            ''識別子の場合、設定値の操作は行えない
            If tmpTreenode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
                ' The identifier's length, fraction digits and attribute are locked so that its
                ' bytes keep the basic identifier settings. The values of the selected node are
                ' then shown through setDispDetailInfo.
                Me.txtLength.Enabled = False
                Me.txtFewLen.Enabled = False
                Me.cboAttribute.Enabled = False
            Else
                Me.txtLength.Enabled = True
                Me.txtFewLen.Enabled = True
                Me.cboAttribute.Enabled = True
            End If

            ''上記以外の通常の処理
            Me.setDispDetailInfo(tmpTreenode.Text)

        Catch ex As Exception
            ' A node with no entry in RecordInHash fails in setDispDetailInfo, which closes the
            ' form itself.
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します" & ControlChars.CrLf & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
#End Region


#End Region


#Region "内部専用処理"

    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目に関する設定を表示する
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub setDispDetailInfo(ByVal strDataText As String)
        Try
            Dim DispInfo As System.Collections.Hashtable
            ' Only RecordInHash is read, so this is meant for TreeView1 nodes only. A missing key
            ' gives Nothing and the next line throws into the Catch.
            DispInfo = CType(Me.RecordInHash(strDataText), System.Collections.Hashtable)

            ' The order matters: each assignment can fire its change handler. The length handler
            ' copies the still-unchanged fraction and attribute controls into the entry, and the
            ' fraction and attribute assignments that follow overwrite those values with this
            ' node's own.
            Me.txtStart.Text = CType(DispInfo(Me.c_ColStart), String)
            Me.txtLength.Text = CType(DispInfo(Me.c_ColLen), String)
            Me.txtFewLen.Text = CType(DispInfo(Me.c_ColFewLen), String)

            Dim att As Integer
            ' Here only attribute 1 unlocks the fraction digits. The combo handler unlocks them
            ' for any index of 1 or more.
            att = CInt(DispInfo(Me.c_Colatrr))

            If att = 1 Then

                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If
            ' The attribute is stored as the combo's SelectedIndex, so the stored value and the
            ' list position must stay in step.
            Me.cboAttribute.SelectedIndex = att

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します" & ControlChars.CrLf & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目に関する設定を変更する(属性)
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :設定されていない場合は既定値をセットする
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
        Try
            Dim setInfo As New System.Collections.Hashtable
            ' An item with no entry yet first gets the defaults from makeNewDetailInfo, which also
            ' removes any RecordOutHash entry for the same name.
            If Me.RecordInHash.Contains(strDataText) Then
                setInfo = CType(RecordInHash(strDataText), System.Collections.Hashtable)
            Else
                Me.makeNewDetailInfo(strDataText)
                setInfo = CType(Me.RecordInHash(strDataText), System.Collections.Hashtable)
            End If

            ' The stored table is changed in place, and removing and re-adding it keeps the same
            ' object under the same key.
            setInfo(c_Colatrr) = intAtt

            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, setInfo)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目に関する設定を変更する(少数桁数)
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :設定されていない場合は既定値をセットする
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
        Try

            Dim setInfo As New System.Collections.Hashtable

            ' Same lookup-or-create rule as for the attribute, so the fraction edit always lands
            ' on a RecordInHash entry.
            If Me.RecordInHash.Contains(strDataText) Then
                setInfo = CType(Me.RecordInHash(strDataText), System.Collections.Hashtable)
            Else
                Me.makeNewDetailInfo(strDataText)
                setInfo = CType(Me.RecordInHash(strDataText), System.Collections.Hashtable)
            End If

            ' Only the fraction digits change. Length and start are kept, so no renumbering is
            ' needed.
            setInfo(c_ColFewLen) = intFew

            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, setInfo)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目の情報を作成する（新規作成）
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub setNewInDetailInfo(ByVal strDataText As String, _
                                   ByVal intLen As Integer, _
                                   ByVal intStart As Integer, _
                                   ByVal intAtt As Integer, _
                                   ByVal intFew As Integer)
        Try
            Dim setInfo As New System.Collections.Hashtable
            ' Builds a complete four-value entry and replaces any existing one under the same
            ' name. The identifier, filler nodes and the length handler all rely on this
            ' overwrite.
            setInfo.Add(Me.c_ColLen, intLen)
            setInfo.Add(Me.c_ColStart, intStart)
            setInfo.Add(Me.c_Colatrr, intAtt)
            setInfo.Add(Me.c_ColFewLen, intFew)


            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, setInfo)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定されない項目の情報を作成する（新規作成）
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub setNewOutDetailInfo(ByVal strDataText As String, _
                                   ByVal intLen As Integer, _
                                   ByVal intStart As Integer, _
                                   ByVal intAtt As Integer, _
                                   ByVal intFew As Integer)
        Try
            Dim setInfo As New System.Collections.Hashtable
            ' This is the RecordOutHash counterpart. setInputXml later writes these values for
            ' TreeView2 items.
            setInfo.Add(Me.c_ColLen, intLen)
            setInfo.Add(Me.c_ColStart, intStart)
            setInfo.Add(Me.c_Colatrr, intAtt)
            setInfo.Add(Me.c_ColFewLen, intFew)


            If Me.RecordOutHash.Contains(strDataText) Then
                Me.RecordOutHash.Remove(strDataText)
            End If
            Me.RecordOutHash.Add(strDataText, setInfo)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目の情報を作成する（既に設定されている場合削除する）
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub makeNewDetailInfo(ByVal strDataText As String)
        Try
            Dim setInfo As New System.Collections.Hashtable
            ' These are the defaults for an item entering the layout: length 20, attribute 0,
            ' fraction 0. Start 9999 stays until SortDetailInfo assigns the real position.
            setInfo.Add(Me.c_ColLen, 20)
            setInfo.Add(Me.c_ColStart, 9999)
            setInfo.Add(Me.c_Colatrr, 0)
            setInfo.Add(Me.c_ColFewLen, 0)

            ' The name is removed from both tables so that it exists only in RecordInHash
            ' afterwards. delDetailInfo relies on this, because its Add throws if the name is
            ' still in RecordOutHash.
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)
            End If
            If Me.RecordOutHash.Contains(strDataText) Then
                Me.RecordOutHash.Remove(strDataText)
            End If
            Me.RecordInHash.Add(strDataText, setInfo)
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目の情報を作成する（既に設定されていれば削除）
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub delDetailInfo(ByVal strDataText As String)
        Try
            ' Names missing from RecordInHash are ignored. A present one is replaced in
            ' RecordOutHash by a default entry, so the item's length and attribute are not carried
            ' over to the excluded side.
            If Me.RecordInHash.Contains(strDataText) Then
                Me.RecordInHash.Remove(strDataText)

                Dim setInfo As New System.Collections.Hashtable
                setInfo.Add(Me.c_ColLen, 20)
                setInfo.Add(Me.c_ColStart, 9999)
                setInfo.Add(Me.c_Colatrr, 0)
                setInfo.Add(Me.c_ColFewLen, 0)
                Me.RecordOutHash.Add(strDataText, setInfo)
            End If
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub

    ''-----------------------------------------------------------------------------
    ''機能          :CSVレイアウトに設定する項目の位置情報を再設定する
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub SortDetailInfo()
        Try

            Dim tmpHashTable As System.Collections.Hashtable
            Dim nowStart As Integer
            ' Starts are numbered from byte 1 in TreeView1 order, each start being the previous
            ' start plus the previous length. Example: lengths 4, 10, 3 give starts 1, 5, 15.
            nowStart = 1
            For Each tmplNode As TreeNode In Me.TreeView1.Nodes
                ' Every TreeView1 node, fillers and the identifier included, must have a
                ' RecordInHash entry. A missing one throws and closes the form.
                tmpHashTable = CType(Me.RecordInHash(tmplNode.Text), System.Collections.Hashtable)
                tmpHashTable(c_ColStart) = nowStart
                nowStart = CInt(nowStart + tmpHashTable(c_ColLen))
            Next

        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub

#End Region

#Region "ボタンイベント"
    ''-----------------------------------------------------------------------------
    ''機能          :空白枝追加処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' A new filler is appended at the end of the layout with the default length of 20, and
            ' its start is then computed from the nodes before it.
            Me.SpaceNo += 1
            Dim spaceTreeNode As TreeNode = New TreeNode
            spaceTreeNode.Text = c_SPACE_NAME & SpaceNo.ToString
            spaceTreeNode.ImageIndex = IMAGE_BLACK
            spaceTreeNode.SelectedImageIndex = IMAGE_BLACK

            Me.TreeView1.Nodes.Add(spaceTreeNode)
            Me.makeNewDetailInfo(spaceTreeNode.Text)
            SortDetailInfo()
        Catch ex As Exception
            MsgBox("画面の処理に失敗しました" & ControlChars.CrLf & _
                   "画面処理を終了します", MsgBoxStyle.Exclamation, _
                   Me.Text)
            Me.Close()
        End Try
    End Sub

#End Region


#Region "アイテムイベント"

    ''-----------------------------------------------------------------------------
    ''機能          :長さ変更イベント
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub txtLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' With no node selected there is nothing to update.
            If IsNothing(Me.TreeView1.SelectedNode) Then Exit Sub
            ' The entry is rebuilt from all four controls, not just the length. A text that CInt
            ' cannot convert throws, which ends in the Catch and closes the form.
            setNewInDetailInfo(Me.TreeView1.SelectedNode.Text, CInt(Me.txtLength.ValueText), CInt(Me.txtStart.ValueText), Me.cboAttribute.SelectedIndex, CInt(Me.txtFewLen.ValueText))
            ' A length change moves every later node, so all starts are recomputed.
            SortDetailInfo()

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''-----------------------------------------------------------------------------
    ''機能          :少数桁数長さ変更イベント
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub txtFewLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' There is no check for a selected node here, so an edit with none selected throws and
            ' closes the form through the Catch.
            Me.setEditDetailInfoFewLength(Me.TreeView1.SelectedNode.Text, CInt(Me.txtFewLen.ValueText))
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub


    ''-----------------------------------------------------------------------------
    ''機能          :cboAttribute属性が変更された時の処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ''InputDetailXmlの属性を編集する
            Me.setEditDetailInfoAttribute(Me.TreeView1.SelectedNode.Text, CInt(Me.cboAttribute.SelectedIndex))

            ' An attribute index of 1 or more unlocks the fraction digits, and index 0 locks them.
            If cboAttribute.SelectedIndex >= 1 Then
                Me.txtFewLen.ReadOnly = False
            Else
                Me.txtFewLen.ReadOnly = True
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

#End Region

#Region "入力・出力によってXMLファイル(input.xml)に書き込み"

    ''-----------------------------------------------------------------------------
    ''機能          :入力値のXMLへの反映
    ''
    ''戻り値        : True:成功、False:失敗
    ''
    ''機能説明      : 設定各項目の値をinputxmlに反映する
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Function setInputXml() As Boolean
        Try
            ' wkDataStartInt starts at 0 and ends as the highest last byte over all TreeView1
            ' nodes.
            Dim wkDataStartInt As Integer


            Dim tmphashtable As System.Collections.Hashtable
            Dim tmpDr As System.Data.DataRow
            Dim detailDr As System.Data.DataRow

            ''開始位置、長さのチェック
            ''左から右にかけて　切れ目無く続いているかチェック
            For Each tmpTreeNode As TreeNode In Me.TreeView1.Nodes

                ' The identifier must still sit at its configured start after any reordering.
                ' Example: with a configured start of 1, a filler of length 3 placed before it
                ' gives the identifier start 4, and the save is refused.
                tmphashtable = CType(Me.RecordInHash(tmpTreeNode.Text), System.Collections.Hashtable)

                ''話題が識別子の場合で、ColStartが存在すれば実行する　識別子の場合は必ず一番最初にする

                If tmpTreeNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then



                    ''識別子が設定された開始位置にない場合に履歴に追加しない　
                    If tmphashtable(Me.c_ColStart) <> ixml.getFixBasicIdentStartByte Then
                        MsgBox("識別子が指定された開始位置にありません" & ControlChars.CrLf & _
                               "設定を見直してください", MsgBoxStyle.Exclamation, _
                               Me.Text)
                        Return False
                    End If


                End If

                ' Tracks the furthest last byte, start plus length minus one, of any node, fillers
                ' included, to compare against the record length.
                If wkDataStartInt < (tmphashtable(Me.c_ColStart) + tmphashtable(Me.c_ColLen) - 1) Then
                    wkDataStartInt = tmphashtable(Me.c_ColStart) + tmphashtable(Me.c_ColLen) - 1
                End If

            Next

            ' The record length text is compared with the highest last byte. Example: nodes at 1
            ' with length 4 and at 5 with length 10 end at byte 14, so a record length of 12
            ' refuses the save.
            If wkDataStartInt > Me.txtRecLen.ValueText Then
                MsgBox("設定したレイアウトはレコード長を超えています" & ControlChars.CrLf & _
                       "設定を見直してください", MsgBoxStyle.Exclamation, _
                       Me.Text)
                Return False
            End If

            ' All detail rows of this record are cleared before both trees are written back, so
            ' the XML reflects only what the trees now hold.
            ixml.setRecordDetailClear(Me.RecordNo)

            For Each tmpTreeNode As TreeNode In Me.TreeView1.Nodes

                ''読込項目

                ''識別子は更新しない
                If tmpTreeNode.Text.IndexOf(c_IDENT_NAME) < 0 Then
                    ' The identifier and fillers produce no detail rows. Only real items are
                    ' written.
                    If tmpTreeNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                        tmphashtable = CType(Me.RecordInHash(tmpTreeNode.Text), System.Collections.Hashtable)

                        ' A new detail row is filled with the record number, the item's CSV number
                        ' (looked up by the node text) and the layout values from RecordInHash,
                        ' then added.
                        tmpDr = ixml.getRecordDetailNewDr
                        ixml.setRecordDetailRecordNo(tmpDr, Me.RecordNo)
                        ixml.getColumnDataRow(detailDr, tmpTreeNode.Text)
                        ixml.setRecordDetailCsvNo(tmpDr, ixml.getCSVno(detailDr))
                        ixml.setRecordDetailColumnLength(tmpDr, tmphashtable(Me.c_ColLen))
                        ixml.setRecordDetailColumnAttribute(tmpDr, tmphashtable(Me.c_Colatrr))
                        ixml.setRecordDetailColumnStart(tmpDr, tmphashtable(Me.c_ColStart))
                        ixml.setRecordDetailFewLength(tmpDr, tmphashtable(Me.c_ColFewLen))

                        ixml.SetRecordDetailNewDr(tmpDr)
                        ixml.setAcceptChanges()


                        ixml.getColumnDataRow(detailDr, tmpTreeNode.Text)
                        ' Items in the layout are flagged user-used 1, and makeTreeView reads that
                        ' flag to place them in TreeView1 next time.
                        ixml.setUserUsed(detailDr, 1)
                    End If
                End If

            Next
            ''除外項目
            For Each tmpTreeNode As TreeNode In Me.TreeView2.Nodes

                ''識別子、及び、空白以外のみ

                If tmpTreeNode.Text.IndexOf(c_IDENT_NAME) < 0 Then
                    If tmpTreeNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
                        ' Excluded items are written from RecordOutHash, which for these nodes
                        ' always holds length 20 and start 9999 with attribute and fraction 0.
                        tmphashtable = CType(Me.RecordOutHash(tmpTreeNode.Text), System.Collections.Hashtable)

                        tmpDr = ixml.getRecordDetailNewDr
                        ixml.setRecordDetailRecordNo(tmpDr, Me.RecordNo)
                        ixml.getColumnDataRow(detailDr, tmpTreeNode.Text)
                        ixml.setRecordDetailCsvNo(tmpDr, ixml.getCSVno(detailDr))
                        ixml.setRecordDetailColumnLength(tmpDr, tmphashtable(Me.c_ColLen))
                        ixml.setRecordDetailColumnAttribute(tmpDr, tmphashtable(Me.c_Colatrr))
                        ixml.setRecordDetailColumnStart(tmpDr, tmphashtable(Me.c_ColStart))
                        ixml.setRecordDetailFewLength(tmpDr, tmphashtable(Me.c_ColFewLen))

                        ixml.SetRecordDetailNewDr(tmpDr)
                        ixml.setAcceptChanges()


                        ixml.getColumnDataRow(detailDr, tmpTreeNode.Text)
                        ' User-used 0 sends the item to TreeView2 on the next build.
                        ixml.setUserUsed(detailDr, 0)

                    End If
                End If

            Next


            ' True lets the toolbar handler accept the changes and close. An exception instead
            ' shows a message and closes the form without returning True.
            Return True
        Catch ex As Exception

            MsgBox("値の設定保持に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()
        End Try
    End Function


#End Region

#Region "ツールバー処理"
    ''-----------------------------------------------------------------------------
    ''機能          :メニューバー処理
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :値の編集後の場合終了後保存する
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Every button of this toolbar saves. The form closes only when setInputXml succeeds;
        ' after a validation message it stays open for correction.
        If setInputXml() = True Then
            ixml.setAcceptChanges()
            Me.Close()
        End If
    End Sub
    ''-----------------------------------------------------------------------------
    ''機能          :メニューバー処理　元に戻すボタン
    ''
    ''戻り値        : なし
    ''
    ''機能説明      :画面情報及び表示を元に戻す
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' Nothing is changed unless the user answers Yes.
            If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Text) <> MsgBoxResult.Yes Then
                Return
            End If

            ' A copy of the snapshot is assigned, so the snapshot itself survives for later
            ' reverts.
            ixml.MyDs = Me.ixmlCopyDs.Copy
            ' Rebuilding from the restored data discards both hashtables and resets ChangeFlg.
            Me.makeTreeView()
            Me.Refresh()
        Catch ex As Exception
            MsgBox("元に戻す処理に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Exclamation, _
                   Me.DISPLAY_NAME)
            Me.Close()

        End Try
    End Sub
#End Region

#Region "必須項目情報取得"
    ''-----------------------------------------------------------------------------
    ''機能          :他レコードの必須項目許容情報を取得する
    ''
    ''戻り値        : 必須項目名の一覧、失敗時はNothing
    ''
    ''機能説明      :
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
        Try
            Dim result As New ArrayList

            Dim RowsDr() As System.Data.DataRow
            ' Selects the INPUT_DATA_MUST rows whose RECORD_NO equals RecordNo minus 2, compared
            ' as a string literal. Example: RecordNo 3 selects RECORD_NO '1'.
            RowsDr = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select(c_RECORD_NO & "='" & CStr(Me.RecordNo - 2) & "'")
            If IsNothing(RowsDr) Then
                Return Nothing
            End If

            For i As Integer = 0 To RowsDr.Length - 1
                ' The result holds the MUST_COL_NAME value of each selected row. No matching rows
                ' gives an empty list.
                result.Add(CStr(RowsDr(i)(c_MUST_COL_NAME)))
            Next
            Return result
        Catch ex As Exception
            ' Any exception, such as a missing table or column, returns Nothing instead of a list.
            Return Nothing
        End Try
    End Function

#End Region

#Region "キー処理"

    ''-----------------------------------------------------------------------------
    ''機能          :キー入力が行われた場合の処理
    ''
    ''戻り値        : 無し
    ''
    ''機能説明      :ESCAPEキー（＝F12）キーで閉じる処理、F4,F5,F6,F10が押された場合冬キーを無効にする。
    ''
    ''備考          :
    ''
    ''-----------------------------------------------------------------------------
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is switched off while the key is handled and switched on again in the
            ' Finally, so after the first key it is True whatever it was before.
            KeyPreview = False

            Select Case keyData

                ' F4, F5, F6 and F10 are consumed here, so neither the form nor its controls act
                ' on them.
                Case Keys.F4
                    Return True

                Case Keys.F5
                    Return True
                Case Keys.F6
                    Return True
                Case Keys.F10
                    Return True
                ' F12 closes the form without saving. Only the first toolbar writes back.
                Case Keys.F12
                    Me.Close()
                    Return True
                Case Else
                    ' All other keys keep their normal handling.
                    ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, _
                   Me.Text)
        Finally
            KeyPreview = True
        End Try

    End Function

#End Region

End Class

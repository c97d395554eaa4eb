' Lets the user arrange the fixed-length layout of one input record: TreeView1 holds the columns
' placed in the record in byte order, and TreeView2 holds the columns left out. makeTreeView
' builds both lists from ixml and keeps each node's length, start, attribute and few-length values
' in RecordInHash (left list) and RecordOutHash (right list), keyed by node text. Moves, reorders
' and length edits update those tables, and SortDetailInfo recomputes every left-side start from
' the list order. Saving through setInputXml checks the layout and rewrites this record's detail
' rows in ixml. The revert button restores the dataset copied in the constructor and rebuilds
' everything.
Imports IT2ShareInfo
Imports GarleDex
Imports ZenmeRa
Imports WeldeVio

''' <summary>
''' Node text is the only key into RecordInHash, RecordOutHash and ixml's column lookup, so two
''' nodes with the same text would share one entry.
''' </summary>
Public Class frmV7MapSetFixInShipV2Details
  Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

  ''' <summary>
  ''' Stores the caller's objects and record number, then snapshots ixml.MyDs; the snapshot is taken
  ''' only here, so a revert returns to the state when the form was created, not to the last save.
  ''' </summary>
  Public Sub New(ByVal paraInfo As clsShareInfo, ByVal paraDataKey As String, ByRef paraIOxml As clsInOutXml, ByRef paraIxml As clsInputXml, ByVal paraRecordNo As Integer)
    MyBase.New()

    'この呼び出しは、Windows フォーム デザイナで必要です。
    InitializeComponent()
    info = paraInfo
    DataKey = paraDataKey
    ixml = paraIxml
    IOxml = paraIOxml
    RecordNo = paraRecordNo
    '保存用にレイアウト定義をコピーしておく
    ixmlCopyDs = ixml.MyDs.Copy()
  End Sub

#End Region

#Region "変数定義"

  Private info As clsShareInfo
  Private DataKey As String = String.Empty
  Private RecordNo As Integer = 0
  Private scr As clsScreenCtl
  Private Const DISPLAY_ID As String = "DISP_mapV7SetFixDetailsShipV2"
  Private DISPLAY_NAME As String = "mapSetFixDetails"
  Private IOxml As clsInOutXml
  ''' <summary>
  ''' Filled from the in/out definition for DataKey in OnLoad and used only to read the data name
  ''' shown in the title and text box.
  ''' </summary>
  Private IoDr As DataRow = Nothing
  Private ixml As clsInputXml
  ''' <summary>
  ''' Only ever copied from, never edited, so ToolBar2 can restore it any number of times.
  ''' </summary>
  Private ixmlCopyDs As DataSet

  Private dataName As String
  Private InputUserFile As String = String.Empty
  Private InputDefaultFile As String = String.Empty

  ''' <summary>
  ''' Set by the move, reorder and drag handlers and cleared at the start of makeTreeView.
  ''' </summary>
  Private ChangeFlg As Boolean = False
  ''' <summary>
  ''' Image list indexes doubling as node state: red marks a mandatory column that may not leave the
  ''' layout, blue an optional one; fillers use 3 and the identifier 5 as literal indexes.
  ''' </summary>
  Private Const IMAGE_RED As Integer = 1
  Private Const IMAGE_BLUE As Integer = 2
  Private Const IMAGE_BLACK As Integer = 3
  Private Const IMAGE_YELLO As Integer = 5

  ''' <summary>
  ''' Keys of the per-node hashtable read by makeTreeView, the edit handlers, SortDetailInfo and
  ''' setInputXml: length, start byte, attribute index and few length.
  ''' </summary>
  Private Const c_ColLen As String = "ColLen"
  Private Const c_ColStart As String = "ColStart"
  Private Const c_Colatrr As String = "ColAttr"
  Private Const c_ColFewLen As String = "ColFewLen"

  ''' <summary>
  ''' Table and column read by GetOtherMustInfo to collect extra mandatory column names.
  ''' </summary>
  Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
  Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"

  ''' <summary>
  ''' c_CSV_RECORD_USED and c_REC_NO name the table and column that GetUseRecordInfo reads into
  ''' recRecordNo.
  ''' </summary>
  Private Const c_RECORD_NO As String = "RECORD_NO"
  Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"
  Private Const c_REC_NO As String = "REC_NO"
  Private Const c_USED As String = "USED"
  Private Const c_RECORD_KEY As String = "RECORD_KEY"

  ''' <summary>
  ''' RecordInHash holds one entry per left node, identifier and fillers included; RecordOutHash
  ''' holds the out-of-layout columns. makeNewDetailInfo and delDetailInfo move keys between the
  ''' two.
  ''' </summary>
  Private RecordInHash As Hashtable
  Private RecordOutHash As Hashtable
  ''' <summary>
  ''' Records which list a drag started from, 1 for TreeView1 and 2 for TreeView2; the DragDrop
  ''' handlers read it to decide whether the tables must change.
  ''' </summary>
  Private NodeMoveTree As Integer
  ''' <summary>
  ''' Filler name counter; it is never reset, so fillers made after a rebuild or revert get fresh
  ''' numbers and cannot reuse an older key.
  ''' </summary>
  Private SpaceNo As Integer

  Private Const c_IDENT_NAME As String = "+識別子"
  Private Const c_SPACE_NAME As String = "+空白"
  ''' <summary>
  ''' Extra mandatory column names, consulted by makeTreeView only when RecordNo equals recRecordNo.
  ''' </summary>
  Private mustArray As New ArrayList
  Private recRecordNo As Integer = 0

#End Region

#Region "画面処理"

  '------------------------------------------------------------
  ' 機能  : 初期処理
  ' 返り値:  なし
  ' 機能説明: 
  ' 備考  : 
  ' 　　　　：初期処理とフォームの表示指定 
  '------------------------------------------------------------
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)

    Try
      Dim structureName As String = String.Empty

      '初期処理
      scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
      scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
      If info.SYSTEM_OEM_FLG = 1 Then
        scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
        Me.ToolBar1.ImageList = Me.oemImageList
        Me.ToolBarButton1.ImageIndex = 0
      End If
      ' データ名称の取得
      IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
      dataName = IOxml.getDataName(IoDr)

      '構造名称の取得
      structureName = "入力"
      ' The title combines the screen title, the data name and the structure name; DISPLAY_NAME is
      ' then reused as the caption of later message boxes.
      Me.Text = scr.getMyTitle() & "【" & dataName & "】【" & structureName & "】"
      DISPLAY_NAME = Me.Text
      scr.setSimpleObjectProperty(CType(Me.lblL, Object))
      scr.setSimpleObjectProperty(CType(Me.lblR, Object))
      scr.setSimpleObjectProperty(CType(Me.btnDown, Object))
      scr.setSimpleObjectProperty(CType(Me.btnToL, Object))
      scr.setSimpleObjectProperty(CType(Me.btnToR, Object))
      scr.setSimpleObjectProperty(CType(Me.btnUp, Object))

      '明細表示
      If makeTreeView() Then
      Else
        ' makeTreeView has already shown its own error, so the form is just disposed here.
        Me.Dispose()
      End If
    Catch ex As Exception
      MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      Me.Close()
    End Try

  End Sub

#End Region
#Region "ツリービュー処理"
  Private Function makeTreeView() As Boolean
    Try
      Dim ColJName As String = String.Empty
      Dim UserUsed As Integer = 0
      Dim ItemMust As Integer = 0
      Dim nodeCurrent As New TreeNode
      Dim drGet As DataRow = Nothing
      Dim sortArray As New ArrayList
      Dim columnAddInfo As New Hashtable
      Dim colArray As New ArrayList
      Dim DrColumnCur As DataRow = Nothing
      Dim DrRecord As DataRow = Nothing
      Dim IsMustFlg As Boolean = False
      Dim preStartNo As Integer = 1
      Dim CurStartNo As Integer = 1
      Dim nodeInfoCurrent As TreeNode
      Dim nodeDetailHash As New Hashtable
      RecordInHash = New Hashtable
      RecordOutHash = New Hashtable
      ChangeFlg = False
      ' Both tables and both lists start empty, so a rebuild after a revert keeps nothing from
      ' earlier edits.
      Me.TreeView1.Nodes.Clear()
      Me.TreeView2.Nodes.Clear()

      'レイアウト詳細を追加
      ixml.getRecordInfoDr(DrRecord, CStr(RecordNo))
      txtIdent.Text = ixml.getRecordInfoIdent(DrRecord)
      txtRecLen.Text = CStr(ixml.getRecordInfoLength(DrRecord))
      Me.txtDataName.Text = dataName
      Me.txtRecordName.Text = ixml.getRecordInfoName(DrRecord)

      '各数値の表示をする場合にのみ処理をする
      RemoveHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
      RemoveHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
      RemoveHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

      'レイアウトに使用するレコードかを判定
      Dim recordInfoDs As DataSet = New DataSet
      ' Only this copy is read by the two helpers, which select rows from it and do not change
      ' ixml.
      recordInfoDs = ixml.MyDs.Copy
      GetUseRecordInfo(recordInfoDs)

      '初期私表示時指定項目配列クリア
      mustArray.Clear()
      ' Extra mandatory names are loaded only for record 3 and above; the column loop additionally
      ' requires RecordNo to equal recRecordNo before using them.
      If RecordNo >= 3 Then
        mustArray = GetOtherMustInfo(recordInfoDs)
      End If

      '識別子の追加
      Dim nodeInfoIdent As New TreeNode
      nodeInfoIdent.Text = c_IDENT_NAME
      nodeInfoIdent.ImageIndex = 5
      nodeInfoIdent.SelectedImageIndex = 5
      ' The identifier always starts in the left list with ixml's fixed identifier length and
      ' start, attribute 0 and few length 0.
      setNewInDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte(), ixml.getFixBasicIdentStartByte(), 0, 0)
      ' columnAddInfo maps a start byte to its node, so sortArray can later be turned back into
      ' nodes; two columns with the same start make Add raise, and the build fails.
      columnAddInfo.Add(ixml.getFixBasicIdentStartByte, nodeInfoIdent)
      sortArray.Add(ixml.getFixBasicIdentStartByte)

      'レイアウト詳細用xmlをもとに初期表示を行う。
      ixml.getRecordDetailSetCsvNoList(colArray, RecordNo)
      For i As Integer = 0 To colArray.Count - 1
        '項目情報の作成
        ixml.getColumnDataRow(drGet, CInt(colArray(i)))
        ColJName = ixml.getItemName(drGet)
        UserUsed = ixml.getUserUsed(drGet)
        ItemMust = ixml.getItemMust(drGet)
        nodeCurrent = New TreeNode
        ' A column flagged mandatory in ixml is red whatever the extra list says; otherwise it is
        ' red only when listed in mustArray, else blue.
        If ItemMust = 1 Then
          '既に必須として設定されていればすべて必須扱い
          nodeCurrent.ImageIndex = IMAGE_RED
          nodeCurrent.SelectedImageIndex = IMAGE_RED
          nodeCurrent.Text = ColJName
        Else
          IsMustFlg = False
          If RecordNo = recRecordNo Then
            If mustArray.Contains(ColJName) Then
              nodeCurrent.ImageIndex = IMAGE_RED
              nodeCurrent.SelectedImageIndex = IMAGE_RED
              nodeCurrent.Text = ColJName
              IsMustFlg = True
            End If
          End If

          If Not IsMustFlg Then
            nodeCurrent.ImageIndex = IMAGE_BLUE
            nodeCurrent.SelectedImageIndex = IMAGE_BLUE
            nodeCurrent.Text = ColJName
          End If
        End If

        ' A used column takes its length, start, attribute and few length from its detail row. An
        ' unused one goes to the right list with the default length 20 and start 9999.
        If UserUsed = 1 Then
          '使用していれば左側に
          '行け番号から詳細情報を検索して表示データを位置を決定する
          If Not ixml.getRecordDetailDr(DrColumnCur, CInt(colArray(i))) Then
          End If
          '項目情報を詳細datasetへ追加
          setNewInDetailInfo(ColJName, ixml.getRecordDetailColumnLength(DrColumnCur), ixml.getRecordDetailColumnStart(DrColumnCur), ixml.getRecordDetailColumnAttribute(DrColumnCur), ixml.getRecordDetailFewLength(DrColumnCur))
          columnAddInfo.Add(ixml.getRecordDetailColumnStart(DrColumnCur), nodeCurrent)
          sortArray.Add(ixml.getRecordDetailColumnStart(DrColumnCur))
        Else
          '使用していない項目は右側へ
          '未表示項目は固定の値をdetailInHashに設定する
          Me.TreeView2.Nodes.Add(nodeCurrent)
          setNewOutDetailInfo(ColJName, 20, 9999, 0, 0)
        End If
      Next

      ' Starts are visited in ascending order, with preStartNo the first byte after the previous
      ' node. Example: identifier at 1 with length 2 gives preStartNo 3; a column at 6 then gets a
      ' filler of length 3 starting at 3, placed before it.
      sortArray.Sort()
      For j As Integer = 0 To sortArray.Count - 1
        '識別子分を補正する
        CurStartNo = CInt(sortArray(j))
        If CurStartNo <> preStartNo Then
          '位置を開始位置から増やしていく
          SpaceNo += 1
          Dim tn As New TreeNode
          tn.Text = c_SPACE_NAME & SpaceNo.ToString
          tn.ImageIndex = 3
          tn.SelectedImageIndex = 3
          Me.TreeView1.Nodes.Add(tn)
          '項目情報を詳細datasetへ追加
          setNewInDetailInfo(tn.Text, CurStartNo - preStartNo, preStartNo, 0, 0)
        End If

        ' The node's length decides where the next node is expected to begin.
        nodeDetailHash = CType(RecordInHash.Item(CType(columnAddInfo.Item(sortArray(j)), TreeNode).Text), Hashtable)
        'プレの長さ
        preStartNo = CInt(CurStartNo + nodeDetailHash.Item(c_ColLen))
        nodeInfoCurrent = CType(columnAddInfo.Item(sortArray(j)), TreeNode)
        '項目順に追加
        Me.TreeView1.Nodes.Add(nodeInfoCurrent)
      Next
      '各数値の表示をする場合にのみ処理をする
      AddHandler txtLength.TextChanged, AddressOf txtLength_TextChanged
      AddHandler txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged
      AddHandler cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

      Return True
    Catch ex As Exception
      MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
      ' OnLoad disposes the form on False; the revert button ignores the result.
      Return False
    End Try

  End Function

#End Region

#Region "ThreeNode関連処理"
  ''' <summary>
  ''' Moves the selected left node out of the layout. The identifier is refused silently and red
  ''' nodes with a message; a filler is discarded rather than moved to the right list.
  ''' </summary>
  Private Sub btnToR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
    '外す
    Dim nodeCurrent As TreeNode
    Try
      If IsNothing(TreeView1.SelectedNode) Then
        MsgBox("項目が選択されていません")
        Return
      End If
      nodeCurrent = TreeView1.SelectedNode
      '識別子は除く
      If nodeCurrent.Text.IndexOf(c_IDENT_NAME) >= 0 Then
        Return
      End If
      '必須項目は外すことができない
      If nodeCurrent.ImageIndex = IMAGE_RED Then
        MsgBox(nodeCurrent.Text & "は必須項目のためレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
        Return
      End If
      'まずは左のリストから削除
      Me.TreeView1.Nodes.Remove(nodeCurrent)
      '空白入ならレイアウトに追加しない
      If nodeCurrent.Text.IndexOf(c_SPACE_NAME) >= 0 Then
      Else
        Me.TreeView2.Nodes.Add(nodeCurrent)
      End If
      '詳細情報を削除し並びを整える
      delDetailInfo(nodeCurrent.Text)
      ' delDetailInfo has already removed the node's entry, so the recalculation closes the gap it
      ' left.
      SortDetailInfo()
      ChangeFlg = True
    Catch exp As Exception
      MsgBox(exp.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Moves the selected right node to the end of the left list with default length 20;
  ''' SortDetailInfo then replaces the placeholder start 9999 with its real position.
  ''' </summary>
  Private Sub btnToL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
    Dim nodeCurrent As TreeNode
    Try

      If IsNothing(TreeView2.SelectedNode) Then
        MsgBox("項目が選択されていません")
        Return
      End If
      nodeCurrent = TreeView2.SelectedNode

      'レイアウトから追加
      TreeView2.Nodes.Remove(nodeCurrent)
      TreeView1.Nodes.Add(nodeCurrent)
      '限定桁指定を行わない
      makeNewDetailInfo(nodeCurrent.Text)
      '詳細情報を削除し並びを整える
      SortDetailInfo()
      ' makeNewDetailInfo already drops the key from RecordOutHash, so this check finds nothing in
      ' the normal path.
      If RecordOutHash.Contains(nodeCurrent.Text) Then
        RecordOutHash.Remove(nodeCurrent.Text)
      End If
      ChangeFlg = True
    Catch exp As Exception
      MsgBox(exp.Message)
    End Try
  End Sub
  ''' <summary>
  ''' Swaps the selected left node with the one above and recomputes starts. Errors here are
  ''' swallowed without a message, as in btnDown_Click.
  ''' </summary>
  Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
    Dim nodeCurrent As TreeNode
    Dim intindex As Integer

    Try
      If IsNothing(TreeView1.SelectedNode) Then
        MsgBox("項目が選択されていません")
        Return
      End If

      nodeCurrent = TreeView1.SelectedNode
      intindex = TreeView1.Nodes.IndexOf(TreeView1.SelectedNode)  '選択項目のインデックス番号を取得

      ' Moving the identifier this way is not blocked; setInputXml rejects the save if its start
      ' no longer matches the fixed identifier start.
      If (intindex = 0) Then
        MsgBox("これより上へ設定できません")
        Return
      Else
        TreeView1.Nodes.Remove(TreeView1.SelectedNode)    '選択項目を削除 
        TreeView1.Nodes.Insert(intindex - 1, nodeCurrent)   '選択項目を1つ上に挿入
        TreeView1.SelectedNode = nodeCurrent    '選択項目を設定
        '詳細情報を削除し並びを整える
        SortDetailInfo()
      End If
      ChangeFlg = True
    Catch exp As Exception
    End Try
  End Sub

  Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
    Dim nodeCurrent As TreeNode
    Dim intindex As Integer

    Try
      If IsNothing(TreeView1.SelectedNode) Then
        MsgBox("項目が選択されていません")
        Return
      End If
      nodeCurrent = TreeView1.SelectedNode
      intindex = TreeView1.Nodes.IndexOf(TreeView1.SelectedNode)  '選択項目のインデックス番号を取得
      ' The last node cannot move down; any other node trades places with its successor, and every
      ' start is recomputed.
      If (intindex = TreeView1.Nodes.Count - 1) Then
        MsgBox("これより下へ設定できません")
        Return
      Else
        TreeView1.Nodes.Remove(TreeView1.SelectedNode)            '選択項目を削除 
        TreeView1.Nodes.Insert(intindex + 1, nodeCurrent)  '選択項目を1つ下に挿入
        TreeView1.SelectedNode = nodeCurrent                '選択項目を設定
        '詳細情報を削除し並びを整える
        SortDetailInfo()
      End If
      ChangeFlg = True
    Catch exp As Exception
    End Try
  End Sub

  Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
    Try
      NodeMoveTree = 1
      ' Only the node itself is carried; which list it came from travels in NodeMoveTree.
      DoDragDrop(e.Item, DragDropEffects.Move)

    Catch exp As Exception
      MsgBox(exp.Message)
    End Try
  End Sub

  Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
    Try
      NodeMoveTree = 2
      DoDragDrop(e.Item, DragDropEffects.Move)

    Catch exp As Exception
      MsgBox(exp.Message)
    End Try
  End Sub

  Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
    Try

      If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
        Dim ptPoint As Point
        Dim nodeCurrent As TreeNode
        Dim nodeTarget As TreeNode
        Dim nodeIndex As Integer = 0

        ptPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        nodeTarget = CType(sender, TreeView).GetNodeAt(ptPoint)
        nodeCurrent = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        ' The index is taken in TreeView1, so a drop on empty space gives -1.
        nodeIndex = TreeView1.Nodes.IndexOf(nodeTarget)

        '左側なら左側のリストから削除しリストへ追加
        TreeView2.Nodes.Remove(nodeCurrent)
        ' A target index of -1, when dropped on empty space, appends to the end. Any other
        ' target inserts the node before it.
        If nodeIndex >= 0 Then
          TreeView1.Nodes.Insert(nodeIndex, nodeCurrent)
        Else
          TreeView1.Nodes.Add(nodeCurrent)
        End If
        ' Only a node coming from the right list needs a new default entry; a node reordered
        ' within the left list keeps its entry, and only its start is recomputed.
        If NodeMoveTree = 2 Then
          makeNewDetailInfo(nodeCurrent.Text)
        End If
        '詳細情報を挿入し並びを整える
        SortDetailInfo()
        ChangeFlg = True
      End If
    Catch exp As Exception
      MsgBox(exp.Message & exp.StackTrace)
    End Try
  End Sub

  Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
    Try

      If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
        Dim ptPoint As Point
        Dim nodeCurrent As TreeNode
        Dim nodeTarget As TreeNode
        Dim nodeIndex As Integer = 0

        ptPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        nodeTarget = CType(sender, TreeView).GetNodeAt(ptPoint)
        nodeCurrent = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        ' The mandatory check comes before the identifier check, so a red node gets a message
        ' while the identifier is refused silently.
        If nodeCurrent.ImageIndex = IMAGE_RED Then
          MsgBox(nodeCurrent.Text & "は必須項目のためレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
          Return
        End If
        nodeIndex = TreeView2.Nodes.IndexOf(nodeTarget)


        '識別子は除く
        If nodeCurrent.Text.IndexOf(c_IDENT_NAME) >= 0 Then
          Return
        End If

        '左側なら左側のリストから削除しリストへ追加
        TreeView1.Nodes.Remove(nodeCurrent)
        ' A filler dropped here is removed from the layout and not added to the right list.
        If nodeCurrent.Text.IndexOf(c_SPACE_NAME) >= 0 Then

        Else
          If nodeIndex >= 0 Then
            TreeView2.Nodes.Insert(nodeIndex, nodeCurrent)
          Else
            TreeView2.Nodes.Add(nodeCurrent)
          End If
        End If
        '詳細情報を挿入し並びを整える
        If NodeMoveTree = 1 Then
          delDetailInfo(nodeCurrent.Text)
          SortDetailInfo()
        End If
        ChangeFlg = True
      End If
    Catch exp As Exception
      MsgBox(exp.Message & exp.StackTrace)
    End Try
  End Sub

  Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
    Try
      e.Effect = DragDropEffects.Move
    Catch exp As Exception
    End Try
  End Sub

  Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
    Try
      e.Effect = DragDropEffects.Move
    Catch exp As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Updates the up and down buttons for the node's position, locks the editors for the identifier,
  ''' and loads the node's values into the editors.
  ''' </summary>
  Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
    Try
      Dim nowNode As TreeNode
      Dim intindex As Integer

      nowNode = TreeView1.SelectedNode
      intindex = TreeView1.Nodes.IndexOf(TreeView1.SelectedNode)  '選択項目のインデックス番号を取得
      '安全策として、開始位置が1以下にならないことを保証しておく
      If intindex = 0 Then
        Me.btnUp.Enabled = False
        Me.btnDown.Enabled = True
      ElseIf intindex = TreeView1.Nodes.Count - 1 Then
        Me.btnUp.Enabled = True
        Me.btnDown.Enabled = False
      Else
        Me.btnUp.Enabled = True
        Me.btnDown.Enabled = True
      End If
      If nowNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
        '識別子は開始桁数、桁数、属性は振れなくする
        txtLength.Enabled = False
        txtFewLen.Enabled = False
        cboAttribute.Enabled = False
      Else
        '識別子以外は編集可能
        '詳細画面に値を転送
        txtLength.Enabled = True
        txtFewLen.Enabled = True
        cboAttribute.Enabled = True
      End If
      ' Loading the values fires the attached change handlers, which write those same values back
      ' into the node's entry.
      setDispDetailInfo(nowNode.Text)
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & exp.Message & vbCrLf & exp.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub
#End Region
#Region "ToolBarイベント"
  ''' <summary>
  ''' Closes only when setInputXml succeeds; on a failed check the form stays open with the edits
  ''' intact.
  ''' </summary>
  Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
    ' 一旦値をv4xmlへ転送する
    If setInputXml() = False Then
      Exit Sub
    End If
    ixml.setAcceptChanges()
    Me.Close()
  End Sub
  Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
    Try
      If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
        ' ixml.MyDs becomes a fresh copy of the saved state. makeTreeView then rebuilds both lists
        ' and both tables from it.
        ixml.MyDs = ixmlCopyDs.Copy()
        makeTreeView()
        Me.Refresh()
      End If

    Catch ex As Exception
      MsgBox("元に戻す処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.DISPLAY_NAME)
      Me.Close()
    End Try

  End Sub
#End Region
#Region "詳細項目の操作"

  ''' <summary>
  ''' Setting txtLength fires txtLength_TextChanged, which rebuilds this node's entry from whatever
  ''' the other editors hold at that moment. The few-length and attribute assignments that follow
  ''' fire their own handlers and write those two fields again, so this order must be kept.
  ''' </summary>
  Private Sub setDispDetailInfo(ByVal strDataText As String)
    Try
      Dim DrDetail As New Hashtable
      Dim intAtt As Integer = 0
      DrDetail = CType(RecordInHash(strDataText), Hashtable)
      txtStart.Text = CStr(DrDetail(c_ColStart))
      txtLength.Text = CStr(DrDetail(c_ColLen))
      txtFewLen.Text = CStr(DrDetail(c_ColFewLen))
      intAtt = CInt(DrDetail(c_Colatrr))
      ' Only attribute 1 unlocks the few-length box here, while cboAttribute_SelectedIndexChanged
      ' unlocks it for any index of 1 or more.
      If intAtt = 1 Then
        txtFewLen.ReadOnly = False
      Else
        txtFewLen.ReadOnly = True
      End If
      cboAttribute.SelectedIndex = intAtt

    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & exp.Message & vbCrLf & exp.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub
  ''' <summary>
  ''' The hashtable fetched is the stored object, so the assignment already updates it; the remove
  ''' and add put that same object back under the key. A missing key first gets a default entry.
  ''' </summary>
  Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)
    Try
      Dim drDetail As New Hashtable
      If RecordInHash.Contains(strDataText) Then
        drDetail = CType(RecordInHash(strDataText), Hashtable)
      Else
        '対応する値が無い場合は追加してDRを持ってくる
        makeNewDetailInfo(strDataText)
        drDetail = CType(RecordInHash(strDataText), Hashtable)
      End If
      drDetail(c_Colatrr) = intAtt
      '再追加することでリストの該当データを書き換える
      If RecordInHash.Contains(strDataText) Then
        RecordInHash.Remove(strDataText)
      End If
      RecordInHash.Add(strDataText, drDetail)
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub
  ''' <summary>
  ''' Same pattern as setEditDetailInfoAttribute but for the few length; no start recalculation
  ''' follows, because few length does not change byte positions.
  ''' </summary>
  Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)
    Try
      Dim drDetail As New Hashtable

      If RecordInHash.Contains(strDataText) Then
        drDetail = CType(RecordInHash(strDataText), Hashtable)
      Else
        '対応する値が無い場合は追加してDRを持ってくる
        makeNewDetailInfo(strDataText)
        drDetail = CType(RecordInHash(strDataText), Hashtable)
      End If
      drDetail(c_ColFewLen) = intFew
      '再追加することでリストの該当データを書き換える
      If RecordInHash.Contains(strDataText) Then
        RecordInHash.Remove(strDataText)
      End If
      RecordInHash.Add(strDataText, drDetail)
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub
  ''' <summary>
  ''' Replaces any existing left-side entry for the key with a fresh one holding the four given
  ''' values.
  ''' </summary>
  Private Sub setNewInDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
    Try
      Dim drDetail As New Hashtable

      drDetail.Add(c_ColLen, intLen)
      drDetail.Add(c_ColStart, intStart)
      drDetail.Add(c_Colatrr, intAtt)
      drDetail.Add(c_ColFewLen, intFew)
      If RecordInHash.Contains(strDataText) Then
        RecordInHash.Remove(strDataText)
      End If
      RecordInHash.Add(strDataText, drDetail)
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Right-side counterpart of setNewInDetailInfo; makeTreeView calls it for each unused column.
  ''' </summary>
  Private Sub setNewOutDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)
    Try
      Dim drDetail As New Hashtable

      drDetail.Add(c_ColLen, intLen)
      drDetail.Add(c_ColStart, intStart)
      drDetail.Add(c_Colatrr, intAtt)
      drDetail.Add(c_ColFewLen, intFew)
      If RecordOutHash.Contains(strDataText) Then
        RecordOutHash.Remove(strDataText)
      End If
      RecordOutHash.Add(strDataText, drDetail)
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub
  ''' <summary>
  ''' Gives a node entering the layout default values and removes any right-side entry, so a key is
  ''' never in both tables. The start is a placeholder that SortDetailInfo overwrites.
  ''' </summary>
  Private Sub makeNewDetailInfo(ByVal strDataText As String)
    Try
      Dim drDetail As New Hashtable
      drDetail.Add(c_ColLen, 20)      'デフォルト値をいれる
      drDetail.Add(c_ColStart, 9999)  '開始位置9999は必ず末尾になる
      drDetail.Add(c_Colatrr, 0)
      drDetail.Add(c_ColFewLen, 0)
      If RecordInHash.Contains(strDataText) Then
        RecordInHash.Remove(strDataText)
      End If
      If RecordOutHash.Contains(strDataText) Then
        RecordOutHash.Remove(strDataText)
      End If
      RecordInHash.Add(strDataText, drDetail)
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Only a key present on the left is moved; the right-side entry always gets the defaults 20 and
  ''' 9999, not the values the node had in the layout.
  ''' </summary>
  Private Sub delDetailInfo(ByVal strDataText As String)
    Try
      Dim drDetail As New Hashtable
      '渡されたキーの情報を外側へ転送
      If RecordInHash.Contains(strDataText) Then
        RecordInHash.Remove(strDataText)
        drDetail.Add(c_ColLen, 20)      'デフォルト値をいれる
        drDetail.Add(c_ColStart, 9999)  '開始位置9999は必ず末尾になる
        drDetail.Add(c_Colatrr, 0)
        drDetail.Add(c_ColFewLen, 0)
        '戻す時は外す
        RecordOutHash.Add(strDataText, drDetail)
      End If
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Assigns starts as a running total in list order. Example: identifier length 2 gets start 1, a
  ''' column of length 4 gets start 3, and the next node gets start 7. Any left node without an
  ''' entry raises, and the form closes.
  ''' </summary>
  Private Sub SortDetailInfo()
    Try

      Dim RecordSort As New Hashtable
      Dim intStart As Integer = 1
      For Each node As TreeNode In TreeView1.Nodes
        RecordSort = CType(RecordInHash(node.Text), Hashtable)
        RecordSort(c_ColStart) = intStart
        intStart = CInt(intStart + RecordSort(c_ColLen))
      Next
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Adds a filler of default length 20 at the end of the left list; unlike the move handlers, it
  ''' does not set ChangeFlg.
  ''' </summary>
  Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Try
      Dim tn As New TreeNode

      SpaceNo += 1
      tn.Text = c_SPACE_NAME & SpaceNo.ToString
      tn.ImageIndex = 3
      tn.SelectedImageIndex = 3
      Me.TreeView1.Nodes.Add(tn)
      '項目情報を詳細datasetへ追加
      makeNewDetailInfo(tn.Text)
      SortDetailInfo()
    Catch exp As Exception
      MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
      Me.Close()
    End Try
  End Sub

  Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Rebuilds the entry from all four controls. With no node selected nothing is done.
    Try
      ' Length changes shift every following start through SortDetailInfo; changing a length from
      ' 4 to 6 moves the next node from start 5 to start 7.
      If TreeView1.SelectedNode Is Nothing Then Exit Sub
      '長さけ変更あればレイアウト更新
      setNewInDetailInfo(TreeView1.SelectedNode.Text, CInt(txtLength.ValueText), CInt(txtStart.ValueText), cboAttribute.SelectedIndex, CInt(txtFewLen.ValueText))
      SortDetailInfo()
    Catch ex As Exception
      MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      Me.Close()
    End Try
  End Sub
  Private Sub txtFewLen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      '少数項目は判断なし
      setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, CInt(txtFewLen.ValueText))
    Catch ex As Exception
      MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      Me.Close()
    End Try

  End Sub

  Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      ' Any index of 1 or more unlocks the few-length box; index 0 locks it.
      setEditDetailInfoAttribute(TreeView1.SelectedNode.Text, cboAttribute.SelectedIndex)
      If cboAttribute.SelectedIndex >= 1 Then
        txtFewLen.ReadOnly = False
      Else
        txtFewLen.ReadOnly = True
      End If
    Catch ex As Exception
      MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      Me.Close()
    End Try

  End Sub

  ''' <summary>
  ''' Checks the layout, then rewrites all detail rows for RecordNo. Returns False on a failed
  ''' check, and also after an error has closed the form.
  ''' </summary>
  Private Function setInputXml() As Boolean
    Try

      Dim nodeInfo As New Hashtable
      Dim dr As DataRow = Nothing
      Dim drGet As DataRow = Nothing
      Dim intPreLen As Integer = 0

      Dim colRd As DataRow = Nothing

      '最初にすべての項目が全長に収まっているか確認する
      For Each startNode As TreeNode In TreeView1.Nodes
        nodeInfo = CType(RecordInHash(startNode.Text), Hashtable)
        If startNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
          ' The identifier can be moved by the up and down buttons or by dragging, so its
          ' recomputed start is checked against the fixed start here.
          If nodeInfo(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
            MsgBox("識別子が指定された開始位置にありません" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
            Return False
          End If
        End If
        ' Tracks the largest last byte (start plus length minus one) over the left list.
        If intPreLen < nodeInfo(c_ColStart) + nodeInfo(c_ColLen) - 1 Then
          intPreLen = CInt(nodeInfo(c_ColStart) + nodeInfo(c_ColLen) - 1)
        End If
      Next
      If intPreLen > txtRecLen.ValueText Then
        MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
        Return False
      End If

      '詳細全削除
      ixml.setRecordDetailClear(RecordNo)

      ' The identifier and fillers get no detail rows; each remaining left node is written with
      ' its current values and marked used.
      For Each node As TreeNode In TreeView1.Nodes
        '識別子は登録しない
        If node.Text.IndexOf(c_IDENT_NAME) >= 0 Then
          Continue For
        End If
        If node.Text.IndexOf(c_SPACE_NAME) >= 0 Then
          Continue For
        End If

        'レイアウト情報を取得
        nodeInfo = CType(RecordInHash(node.Text), Hashtable)
        dr = ixml.getRecordDetailNewDr
        ixml.setRecordDetailRecordNo(dr, RecordNo)
        ixml.getColumnDataRow(colRd, node.Text)
        ixml.setRecordDetailCsvNo(dr, ixml.getCSVno(colRd))
        ixml.setRecordDetailColumnLength(dr, CStr(nodeInfo(c_ColLen)))
        ixml.setRecordDetailColumnAttribute(dr, CStr(nodeInfo(c_Colatrr)))
        ixml.setRecordDetailColumnStart(dr, CInt(nodeInfo(c_ColStart)))
        ixml.setRecordDetailFewLength(dr, CStr(nodeInfo(c_ColFewLen)))
        ixml.SetRecordDetailNewDr(dr)
        'レイアウト使用としてマークをつける
        ixml.setAcceptChanges()
        ixml.getColumnDataRow(drGet, node.Text)
        ixml.setUserUsed(drGet, 1)
      Next

      'レイアウトを外した場所を未使用としてマークつける
      For Each node As TreeNode In TreeView2.Nodes
        '識別子は登録しない
        If node.Text.IndexOf(c_IDENT_NAME) >= 0 Then
          Continue For
        End If
        If node.Text.IndexOf(c_SPACE_NAME) >= 0 Then
          Continue For
        End If

        'レイアウト情報を取得
        nodeInfo = CType(RecordOutHash(node.Text), Hashtable)
        dr = ixml.getRecordDetailNewDr
        ixml.setRecordDetailRecordNo(dr, RecordNo)
        ixml.getColumnDataRow(colRd, node.Text)
        ixml.setRecordDetailCsvNo(dr, ixml.getCSVno(colRd))
        ixml.setRecordDetailColumnLength(dr, CStr(nodeInfo(c_ColLen)))
        ixml.setRecordDetailColumnAttribute(dr, CStr(nodeInfo(c_Colatrr)))
        ixml.setRecordDetailColumnStart(dr, CInt(nodeInfo(c_ColStart)))
        ixml.setRecordDetailFewLength(dr, CStr(nodeInfo(c_ColFewLen)))
        ixml.SetRecordDetailNewDr(dr)
        ixml.setAcceptChanges()
        ixml.getColumnDataRow(drGet, node.Text)
        ixml.setUserUsed(drGet, 0)
      Next

      Return True
    Catch ex As Exception
      MsgBox("値の設定保持に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
      Me.Close()
      Exit Function
    End Try
  End Function

  ''' <summary>
  ''' Returns the MUST_COL_NAME value of every row in the must table, or Nothing when reading fails,
  ''' for example when the table is absent and the name lookup yields Nothing.
  ''' </summary>
  Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
    Dim mustAy As New ArrayList

    Try

      Dim drsGet() As DataRow = Nothing
      drsGet = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select
      If IsNothing(drsGet) Then
        Return Nothing
      End If
      For i As Integer = 0 To drsGet.Length - 1
        mustAy.Add(CStr(drsGet(i).Item(c_MUST_COL_NAME)))
      Next

      Return mustAy

    Catch ex As Exception
      Return Nothing
    End Try
  End Function
  ''' <summary>
  ''' Reads only the first row's record number into recRecordNo. An empty table raises on index 0,
  ''' which is caught and returns False, leaving recRecordNo as it was.
  ''' </summary>
  Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean
    Try

      Dim recNo As Integer = 0
      Dim drsGet() As DataRow = Nothing
      drsGet = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select
      If IsNothing(drsGet) Then
        Return False
      End If
      Integer.TryParse(CStr(drsGet(0).Item(c_REC_NO)), recNo)
      recRecordNo = recNo
      Return True

    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' F4, F5, F6 and F10 are consumed with no action, F12 closes the form, and every other key goes
  ''' to the base handling. KeyPreview is off only while this runs.
  ''' </summary>
  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
    Try
      '２重イベント防止のため、ファンクションキーイベントを無効化する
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
          '閉じる処理
          Me.Close()
          Return True

        Case Else
          Return MyBase.ProcessCmdKey(msg, keyData)
      End Select
    Catch ex As Exception
      MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
    Finally
      'イベントを詰まらせないために必ずキープレビューを指定に戻す
      Me.KeyPreview = True
    End Try

  End Function

End Class

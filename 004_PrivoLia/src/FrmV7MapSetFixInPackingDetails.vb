' Lets the user lay out the columns of one fixed-length input record. TreeView1 holds the items
' placed in the record, in byte order, and TreeView2 holds the items left out. Each node's text is
' the key into RecordInHash (left tree) or RecordOutHash (right tree), whose Hashtables carry
' length, start, attribute and ColFewLen values, and SortDetailInfo rewrites every start in
' left-tree order after each move. makeTreeView builds both trees and hashes from the shared
' clsInputXml at load and on revert, and setInputXml writes the layout back only when the close
' button is pressed.
Imports System.IO

Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa.clsDBEng
Imports GarleDex.clsScreenCtl
Imports TelteVik.clsDbCtl
Imports Microsoft.Win32
Imports WeldeVio.ExtendedTextBox

Partial Public Class FrmV7MapSetFixInPackingDetails

	'**************************************************
	'*　データ設定画面で使用する定数宣言
	'*　実行プロファイルの「フォルダー」－「アイコン」と
	'*　してOutlook関連の画像を登録している
	'**************************************************
	Const IMAGE_RED As Integer = 1
	''' <summary>
	''' Blue marks items that are not required. The value 2 is also reused in NodeMoveTree to mean
	''' the drag started in TreeView2.
	''' </summary>
	Const IMAGE_BLUE As Integer = 2
	Const IMAGE_BLACK As Integer = 3
	''' <summary>
	''' Yellow marks the identifier node, which is built separately from the CSV item loop.
	''' </summary>
	Const IMAGE_YELLO As Integer = 5

	'====================================================================
	' 定数宣言
	'====================================================================
	Dim info As IT2ShareInfo.clsShareInfo

	''' <summary>
	''' Key passed to IOxml.getInOutDefineDr in OnLoad to find the data definition row shown in the
	''' title.
	''' </summary>
	Dim DataKey As String				'File連番
	Dim ProcType As Integer = 1		'処理区分：１固定
	Dim DataType As Integer = 1		'データ区分：１固定
	Dim InOutType As Integer = 1	'入力出力区分：１固定

	''' <summary>
	''' Record number used for every ixml lookup and write on this screen. Values of 3 or more also
	''' turn on the extra required-item check against RECORD_NO = RecordNo - 2.
	''' </summary>
	Dim RecordNo As Integer		'レコード項番

	'データ種
	Dim DataTypeName As String

	'画面
	Dim scr As GarleDex.clsScreenCtl
	''' <summary>
	''' Base name of the screen definition XML, which is read from the chain XML folder in OnLoad.
	''' </summary>
	Private Const DISPLAY_ID As String = "DISP_mapV7SetFixDetailsPacking"
	''' <summary>
	''' Used as the message box caption. OnLoad replaces it with the full window title.
	''' </summary>
	Private DISPLAY_NAME As String = "mapSetFixDetailsPacking"

	'キー項目列
	Dim DataKeyAryLst As ArrayList

	'入出力指定情報XML
	Dim IOxml As clsInOutXml
	''' <summary>
	''' Filled by reference by IOxml.getInOutDefineDr. It is then used only to read the data name.
	''' </summary>
	Dim IoDr As DataRow

	'入力フォーマット情報XML
	Dim ixml As clsInputXml
	''' <summary>
	''' Snapshot of ixml.MyDs taken before any edit. ToolBar2 restores from it, because every edit
	''' goes straight into the caller's ixml object.
	''' </summary>
	Dim ixmlCopyDs As DataSet

	Dim dataName As String
	Dim InputUserFile As String
	Dim InputDefaultFile As String

	Dim tmpDr() As DataRow
	''' <summary>
	''' Maps item name to CSV number. It is rebuilt on each makeTreeView, and Hashtable.Add throws
	''' if two items share a name, which makes the build fail.
	''' </summary>
	Dim DataNameHash As Hashtable
	Dim ChangeFlg As Boolean = False

	''' <summary>
	''' Keys of the per-item Hashtables held in RecordInHash and RecordOutHash.
	''' </summary>
	Const c_ColLen As String = "ColLen"
	Const c_ColStart As String = "ColStart"
	Const c_Colatrr As String = "ColAttr"
	Const c_ColFewLen As String = "ColFewLen"
	''' <summary>
	''' Node text of the identifier. Every guard finds it with IndexOf, so any node whose text
	''' contains this string is treated as the identifier.
	''' </summary>
	Const c_IDENT_NAME As String = "+識別子"		'識別子項目名

	''' <summary>
	''' Node text to item info for every node in TreeView1, including the identifier and spacer
	''' nodes. SortDetailInfo and setInputXml expect an entry for each left-tree node.
	''' </summary>
	Dim RecordInHash As Hashtable		'DBに登録してあるNodeリストを格納
	Dim RecordOutHash As Hashtable		'DBに登録していないNodeリストを格納

	''' <summary>
	''' Set by the ItemDrag handlers before DoDragDrop and read by the DragDrop handlers to tell
	''' which tree the node came from.
	''' </summary>
	Dim NodeMoveTree As Integer		'Drag＆Dropされたのはどっちのツリー？
	''' <summary>
	''' Never reset, so spacer names stay unique for the life of the form, even across reverts.
	''' </summary>
	Dim SpaceNo As Integer		'空白名作成用
	Const c_SPACE_NAME As String = "+空白"		'空白項目名

	''' <summary>
	''' Names of items that are required for this record through the INPUT_DATA_MUST table. Filled
	''' only when RecordNo is 3 or more.
	''' </summary>
	Dim mustArray As New ArrayList()
	Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
	Const c_MUST_COL_NAME As String = "MUST_COL_NAME"
	Const c_RECORD_NO As String = "RECORD_NO"

	''' <summary>
	''' Keeps references to the caller's share info, in/out XML and input XML. Edits made on this
	''' screen change paraIxml's data directly.
	''' </summary>
	Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String, ByRef paraIOxml As clsInOutXml, ByRef paraIxml As clsInputXml, ByVal paraRecordNo As Integer)
		MyBase.New()

		'===============
		'| 初期処理開始 |
		'===============
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'InitializeComponent() 呼び出しの後で初期化処理を追加します。
		info = paraInfo

		DataKey = paraDataKey

		ixml = paraIxml
		IOxml = paraIOxml
		RecordNo = paraRecordNo

		' Taken before OnLoad can change anything, so a revert returns to the state the caller
		' passed in.
		ixmlCopyDs = ixml.MyDs.Copy()

		'=============
		'| 初期処理終 |
		'=============
	End Sub

	''' <summary>
	''' Sets up screen styling and the title, then builds the trees. A failed build disposes the
	''' form before it is shown.
	''' </summary>
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		Try

			scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
			scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
			If info.SYSTEM_OEM_FLG = 1 Then
				scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.Panel1)
				ToolBar1.ImageList = Me.oemImageList
				ToolBarButton1.ImageIndex = 0
			End If

			'対象データ種名取得と画面タイトル設定
			IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
			' IoDr was just filled by getInOutDefineDr using DataKey and the fixed values 1 and 1.
			dataName = IOxml.getDataName(IoDr)
			DataTypeName = "入力"
			'[2010/04/07]CSV編集結果（フリー項目）画面からレイアウト指定を追加する
			Me.Text = scr.getMyTitle() & "【" & dataName & "】【" & DataTypeName & "】"
			' From here on, error captions show the full title including data name and direction.
			DISPLAY_NAME = Me.Text

			scr.setSimpleObjectProperty(Me.lblL)
			scr.setSimpleObjectProperty(Me.lblR)

			scr.setSimpleObjectProperty(Me.btnDown)
			scr.setSimpleObjectProperty(Me.btnToL)
			scr.setSimpleObjectProperty(Me.btnToR)
			scr.setSimpleObjectProperty(Me.btnUp)

			' makeTreeView has already shown its own error message, so this only tears the form
			' down.
			If makeTreeView() = False Then
				Me.Dispose()
				Exit Sub
			End If

		Catch ex As Exception
			MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Rebuilds both trees and both hashes from ixml. The identifier node and used items
	''' (getUserUsed = 1) are keyed by stored start byte, sorted, and placed in TreeView1 with
	''' spacer nodes filling any gaps. Unused items go to TreeView2 with default info. It returns
	''' False after showing a message if anything throws.
	''' </summary>
	Private Function makeTreeView() As Boolean
		Try

			Dim alKey As ArrayList
			Dim strDataName As String
			Dim len As Integer
			Dim NeedFlag As Integer
			Dim ColumnDr As DataRow
			Dim DataLen As Integer
			Dim alnodeWithStart As ArrayList
			Dim hashNode As Hashtable
			Dim area As TreeNode
			Dim keyStart As TreeNode
			Dim RecordDetailDr As DataRow
			Dim RecordInfo As Hashtable
			Dim alRecordNo As ArrayList
			Dim alCSVno As ArrayList
			Dim DefineDr As DataRow
			Dim ident_area As Integer
			Dim NextStart As Integer
			Dim i As Integer
			Dim ident_area_node As TreeNode
			Dim node_key As TreeNode
			Dim ixmlInfoDs As DataSet
			Dim btmpDr As DataRow
			Dim cTreeNodes As TreeNodeCollection

			Dim FewLen, Att As Integer

			alKey = New ArrayList()
			TreeView1.Nodes.Clear()
			TreeView2.Nodes.Clear()

			area = New TreeNode()
			alnodeWithStart = New ArrayList()
			hashNode = New Hashtable()
			keyStart = New TreeNode()
			DataNameHash = New Hashtable()
			alRecordNo = New ArrayList()
			alCSVno = New ArrayList()
			'==============================
			'| 識別子関連の列項番など取得 |
			'==============================
			ixml.getRecordInfoDr(DefineDr, CStr(RecordNo))
			txtIdent.Text = ixml.getRecordInfoIdent(DefineDr)
			txtRecLen.Text = ixml.getRecordInfoLength(DefineDr)
			txtDataName.Text = dataName
			txtRecordName.Text = ixml.getRecordInfoName(DefineDr)

			RecordInHash = New Hashtable()
			RecordOutHash = New Hashtable()

			tmpDr = Nothing
			ChangeFlg = False

			' The change handlers are attached only by this method, so removing them first keeps
			' control updates from writing into RecordInHash while it is being rebuilt.
			' RemoveHandler is a no-op on the first call.
			RemoveHandler Me.txtLength.TextChanged, AddressOf txtLength_TextChanged
			RemoveHandler Me.txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged

			RemoveHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

			Dim cTmpDs As New DataSet

			' Works on a copy so the required-item lookup reads the data as it stands before this
			' build.
			cTmpDs = ixml.MyDs.Copy()


			'***************************************
			'* 必須データチェック
			'* 入力ファイルの組み立て指定のうち、
			'* 入出力指定の必須にはなってないが、フリー項目となっている
			'* 場合の必須データ指定があった場合
			'* mustArrayの作成
			'***************************************
			mustArray.Clear()
			' For example, RecordNo 4 reads the INPUT_DATA_MUST rows with RECORD_NO '2'.
			If RecordNo >= 3 Then
				mustArray = GetOtherMustInfo(cTmpDs)
			End If

			'=====================================
			'| 識別子に関する情報をここに持ってくる |
			'=====================================
			area = New TreeNode()
			' The identifier is always placed at the configured identifier start with its
			' configured byte length, attribute 0 and ColFewLen 0.
			area.Text = c_IDENT_NAME
			area.ImageIndex = IMAGE_YELLO
			area.SelectedImageIndex = IMAGE_YELLO

			' The start byte is the hashNode key, so the Add below throws if any item's stored
			' start equals the identifier's start.
			setNewInDetailInfo(c_IDENT_NAME, ixml.getFixBasicIdentByte(), ixml.getFixBasicIdentStartByte(), 0, 0)
			hashNode.Add(ixml.getFixBasicIdentStartByte(), area)
			alnodeWithStart.Add(ixml.getFixBasicIdentStartByte())

			'レコード項番からレコード区分取得
			ixml.getRecordDetailSetCsvNoList(alCSVno, RecordNo)

			' Walks the CSV numbers that getRecordDetailSetCsvNoList lists for this record.
			For i = 0 To (alCSVno.Count - 1)

				Call ixml.getColumnDataRow(btmpDr, CInt(alCSVno(i)))
				strDataName = ixml.getItemName(btmpDr)
				NeedFlag = ixml.getUserUsed(btmpDr)
				' FewLen is reused here to hold the item's must flag, not a length.
				FewLen = ixml.getItemMust(btmpDr)

				area = New TreeNode()

				DataNameHash.Add(strDataName, alCSVno(i))

				' ImageIndex 1 acts as the required flag. btnToR_Click and TreeView2_DragDrop read
				' it to refuse removing the node from the layout.
				If FewLen = 1 Then
					'CSVレイアウトから外されていた場合は使用状況が0になるので
					'必須項目でも問題ないレイアウト作成画面に表示する
					area.ImageIndex = IMAGE_RED
					area.SelectedImageIndex = IMAGE_RED
					area.Text = strDataName
				Else
					'===========================================================================
					'必須にはなっていないがフリー項目についているかチェック
					'===========================================================================
					Dim bMustFlg As Boolean = False
					' An item can also be required through mustArray when RecordNo is 3 or more.
					' Otherwise it is drawn blue.
					If RecordNo >= 3 Then
						If mustArray.Contains(strDataName) Then
							area.ImageIndex = IMAGE_RED
							area.SelectedImageIndex = IMAGE_RED
							area.Text = strDataName
							bMustFlg = True
						End If
					End If
					If bMustFlg = False Then
						area.ImageIndex = IMAGE_BLUE
						area.SelectedImageIndex = IMAGE_BLUE
						area.Text = strDataName
					End If
				End If

				'==========================
				'| データ項を配置する処理 |
				'==========================
				If (NeedFlag = 1) Then

					'=====================
					'| 既登録データ取得 |
					'=====================
					If ixml.getRecordDetailDr(RecordDetailDr, CInt(alCSVno(i))) = False Then
					End If
					'=========================
					'| 画面で保持する形に変換 |
					'=========================
					setNewInDetailInfo(strDataName, ixml.getRecordDetailColumnLength(RecordDetailDr), ixml.getRecordDetailColumnStart(RecordDetailDr), ixml.getRecordDetailColumnAttribute(RecordDetailDr), ixml.getRecordDetailFewLength(RecordDetailDr))

					' Keyed by stored start byte. Two used items with the same start make
					' Hashtable.Add throw, and the whole build is reported as failed.
					hashNode.Add(ixml.getRecordDetailColumnStart(RecordDetailDr), area)
					alnodeWithStart.Add(ixml.getRecordDetailColumnStart(RecordDetailDr))
				Else
					' Unused items go straight to the right tree with length 20, start 9999,
					' attribute 0 and ColFewLen 0.
					TreeView2.Nodes.Add(area)
					setNewOutDetailInfo(strDataName, 20, 9999, 0, 0)
				End If

			Next


			'ソート
			ident_area = 1		'スタート位置は必ず２番目からのため
			' ident_area tracks the byte where the next item is expected to start.
			NextStart = 1		'スタート位置は必ず２番目からのため
			alnodeWithStart.Sort()
			' Example: the identifier starts at 1 with length 2, so ident_area becomes 3. If the
			' next item starts at 5, spacer "+空白1" is created with length 2 at start 3, and after
			' the item of length 4 ident_area becomes 9.
			For i = 0 To (alnodeWithStart.Count - 1)
				'次のデータの開始位置の取得
				NextStart = CInt(alnodeWithStart(i))
				'空白が入っていればスペース項目を作る
				If (NextStart <> ident_area) Then
					' Spacer nodes use image 3 and get info in RecordInHash like any item. They
					' are never saved by setInputXml.
					SpaceNo += 1
					ident_area_node = New TreeNode
					ident_area_node.Text = c_SPACE_NAME & SpaceNo.ToString
					ident_area_node.ImageIndex = 3
					ident_area_node.SelectedImageIndex = 3
					TreeView1.Nodes.Add(ident_area_node)
					setNewInDetailInfo(ident_area_node.Text, NextStart - ident_area, ident_area, 0, 0)
				End If
				'次のデータを描画するための下処理
				RecordInfo = CType(RecordInHash.Item(CType(hashNode.Item(alnodeWithStart(i)), System.Windows.Forms.TreeNode).Text), System.Collections.Hashtable)
				' The expected next start is this item's start plus its length, taken from the
				' info registered above.
				ident_area = NextStart + RecordInfo.Item(c_ColLen)
				node_key = CType(hashNode.Item(alnodeWithStart(i)), System.Windows.Forms.TreeNode)
				'次のデータを描画
				TreeView1.Nodes.Add(node_key)
			Next

			' Attached only at the end of a successful build, so later edits in the boxes write
			' into RecordInHash.
			AddHandler Me.txtLength.TextChanged, AddressOf txtLength_TextChanged
			AddHandler Me.txtFewLen.TextChanged, AddressOf txtFewLen_TextChanged

			AddHandler Me.cboAttribute.SelectedIndexChanged, AddressOf cboAttribute_SelectedIndexChanged

			Return True

		Catch ex As Exception
			MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Return False
		End Try

	End Function

	''' <summary>
	''' Moves the selected left-tree node out of the layout. The identifier and required nodes are
	''' refused, and spacer nodes are discarded rather than moved.
	''' </summary>
	Private Sub btnToR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click

		Try

			If IsNothing(TreeView1.SelectedNode) = True Then
				MsgBox("項目が選択されていません")
				Exit Sub
			End If
			Dim strLength As Integer
			Dim strAtt As Integer
			Dim strFewLen As Integer

			Dim targetNode As TreeNode = TreeView1.SelectedNode

			Int32.TryParse(txtLength.Text, strLength)
			Int32.TryParse(cboAttribute.SelectedIndex, strAtt)
			Int32.TryParse(txtFewLen.Text, strFewLen)

			' The identifier is refused silently, with no message.
			If targetNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
				Exit Sub		'識別子はTreeから外せないようにする
			End If

			' 1 is IMAGE_RED, the required marker set in makeTreeView.
			If targetNode.ImageIndex = 1 Then
				MsgBox(targetNode.Text + "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
				Exit Sub		'必須項目はTreeから外せないようにする
			End If

			TreeView1.Nodes.Remove(targetNode)
			' Spacers exist only inside the layout, so they are dropped instead of being added to
			' TreeView2.
			If targetNode.Text.IndexOf(c_SPACE_NAME) < 0 Then
				TreeView2.Nodes.Add(targetNode)
			End If
			' Moves the info to RecordOutHash with defaults, then recomputes starts so the bytes
			' after the removed item shift down.
			delDetailInfo(targetNode.Text)
			SortDetailInfo()

			ChangeFlg = True		'データ変更フラグを設定

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try

	End Sub

	''' <summary>
	''' Moves the selected right-tree node to the end of the layout. It gets default info (length
	''' 20), and its real start is then computed from its position.
	''' </summary>
	Private Sub btnToL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click

		Try

			If IsNothing(TreeView2.SelectedNode) = True Then
				MsgBox("項目が選択されていません")
				Exit Sub
			End If

			Dim targetNode As TreeNode = TreeView2.SelectedNode

			TreeView2.Nodes.Remove(targetNode)
			TreeView1.Nodes.Add(targetNode)

			' Creates the in-hash entry with start 9999. SortDetailInfo replaces that start right
			' after. For example, after an identifier of length 2 and an item of length 10, the
			' new node starts at 13.
			makeNewDetailInfo(targetNode.Text)

			SortDetailInfo()
			If RecordOutHash.Contains(targetNode.Text) Then
				RecordOutHash.Remove(targetNode.Text)
			End If


			ChangeFlg = True		'データ変更フラグを設定

		Catch ex As Exception
			MsgBox(ex.Message)
		End Try

	End Sub

	''' <summary>
	''' Swaps the selected node with the one above it and recomputes starts. Any exception is
	''' swallowed without a message.
	''' </summary>
	Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
		Try

			If IsNothing(TreeView1.SelectedNode) = True Then
				MsgBox("項目が選択されていません")
				Exit Sub
			End If

			Dim targetNode As TreeNode = TreeView1.SelectedNode
			Dim selIndex As Integer = TreeView1.Nodes.IndexOf(targetNode)

			'一番上の場合処理終了
			If (selIndex = 0) Then
				MsgBox("これより上へ設定できません")
				Exit Sub
			End If

			' Remove then Insert at selIndex - 1 puts the node one place higher. Reselecting it
			' keeps the button state and edit boxes on the moved node.
			TreeView1.Nodes.Remove(targetNode)
			TreeView1.Nodes.Insert(selIndex - 1, targetNode)
			TreeView1.SelectedNode = targetNode

			SortDetailInfo()
			ChangeFlg = True		'データ変更フラグを設定

		Catch ex As Exception

		End Try

	End Sub

	''' <summary>
	''' Mirror of btnUp_Click for moving one place down. Any exception is swallowed without a
	''' message.
	''' </summary>
	Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

		Try

			If IsNothing(TreeView1.SelectedNode) = True Then
				MsgBox("項目が選択されていません")
				Exit Sub
			End If

			Dim targetNode As TreeNode = TreeView1.SelectedNode
			Dim selIndex As Integer = TreeView1.Nodes.IndexOf(targetNode)

			'一番下の場合処理終了
			If (selIndex = (TreeView1.Nodes.Count - 1)) Then
				MsgBox("これより下へ設定できません")
				Exit Sub
			End If

			' Insert at selIndex + 1 works after Remove because the list shrank by one. For
			' example, index 1 of [A,B,C] moves B to give [A,C,B].
			TreeView1.Nodes.Remove(targetNode)
			TreeView1.Nodes.Insert(selIndex + 1, targetNode)
			TreeView1.SelectedNode = targetNode

			SortDetailInfo()
			ChangeFlg = True		'データ変更フラグを設定

		Catch ex As Exception

		End Try

	End Sub

	'Drag&Dropイベント
	Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
		Try
			' IMAGE_RED (1) is reused only as a marker meaning the drag started in TreeView1.
			' DoDragDrop returns after the drop handler has run.
			NodeMoveTree = IMAGE_RED		'移動元をツリー１に指定
			Me.DoDragDrop(e.Item, DragDropEffects.Move)
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
		Try
			' IMAGE_BLUE (2) marks a drag that started in TreeView2.
			NodeMoveTree = IMAGE_BLUE		'移動元をツリー２に指定
			Me.DoDragDrop(e.Item, DragDropEffects.Move)
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Accepts a dragged node into the layout at the node under the cursor, or at the end when
	''' dropped on empty space. Moving into the layout is never refused.
	''' </summary>
	Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
		Try
			If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

				Dim moveNode As TreeNode
				'Drop位置を取得
				Dim dropLocation As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

				'Dropされた位置にあるNodeを取得する。
				Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(dropLocation)
				moveNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

				Dim idx As Integer = 0

				'挿入される位置を取得
				idx = TreeView1.Nodes.IndexOf(targetNode)

				' IndexOf returns -1 when the drop point has no node, so the node is appended.
				If idx = -1 Then
					'最後へ移動
					idx = TreeView1.Nodes.Count
				End If

				' The index is taken before removal, so a node dragged downward lands after the
				' target. For example, dropping A on C in [A,B,C] gives idx 2, then [B,C], then
				' [B,C,A]. Dropping C on A gives [C,A,B].
				If TreeView2.Nodes.Contains(moveNode) Then
					TreeView2.Nodes.Remove(moveNode)
					TreeView1.Nodes.Insert(idx, moveNode)
				Else
					' Nodeの移動です。
					TreeView1.Nodes.Remove(moveNode)
					TreeView1.Nodes.Insert(idx, moveNode)
				End If

				' Only a node coming from TreeView2 needs new info. A reordered left-tree node
				' keeps its length and attribute, and only its start changes.
				If NodeMoveTree = IMAGE_BLUE Then
					' 出力ならば情報を入力フォーマットに移す
					makeNewDetailInfo(moveNode.Text)
				End If

				SortDetailInfo()
				ChangeFlg = True		'データ変更フラグを設定

			End If

		Catch ex As Exception
			MsgBox(ex.Message & ex.StackTrace)
		End Try
	End Sub

	''' <summary>
	''' Accepts a node into the right tree. Required, identifier and spacer nodes are refused before
	''' anything changes. Info moves to RecordOutHash only when the drag started in TreeView1.
	''' </summary>
	Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
		Dim moveNode As TreeNode
		Dim dropLocation As Point
		Dim targetNode As TreeNode
		Dim strLength As Integer
		Dim strAtt As Integer
		Dim strFewLen As Integer
		Try
			If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

				'Drop位置を取得
				dropLocation = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

				'Dropされた位置にあるNodeを取得する。
				targetNode = CType(sender, TreeView).GetNodeAt(dropLocation)
				' The required check comes first and shows a message. The identifier and spacer
				' checks below exit silently.
				moveNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

				'必須項目は出力に外せないようにする
				If moveNode.ImageIndex = 1 Then
					MsgBox(moveNode.Text + "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
					Exit Sub
				End If

				Int32.TryParse(txtLength.Text, strLength)
				Int32.TryParse(cboAttribute.SelectedIndex, strAtt)
				Int32.TryParse(txtFewLen.Text, strFewLen)

				Dim idx As Integer = 0

				'挿入される位置を取得
				idx = TreeView2.Nodes.IndexOf(targetNode)
				'識別子は出力に外せないようにする
				If moveNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
					Exit Sub
				End If

				' Spacers belong only to the layout and have no place among unused items.
				If moveNode.Text.IndexOf(c_SPACE_NAME) >= 0 Then
					'スペース項目は出力へ移せないようにする
					Exit Sub
				End If

				If idx = -1 Then
					'最後へ移動
					idx = TreeView2.Nodes.Count
				End If

				' Same index rule as TreeView1_DragDrop: a node dragged downward within TreeView2
				' lands after the target.
				If TreeView1.Nodes.Contains(moveNode) Then
					' Nodeの移動です。
					TreeView1.Nodes.Remove(moveNode)
					TreeView2.Nodes.Insert(idx, moveNode)
				Else
					TreeView2.Nodes.Remove(moveNode)
					TreeView2.Nodes.Insert(idx, moveNode)
				End If
				' Only a move out of the layout changes the starts of the remaining left-tree
				' nodes.
				If NodeMoveTree = IMAGE_RED Then
					delDetailInfo(moveNode.Text)
					SortDetailInfo()
				End If

				ChangeFlg = True		'データ変更フラグを設定

			End If

		Catch ex As Exception
			MsgBox(ex.Message & ex.StackTrace)
		End Try
	End Sub

	''' <summary>
	''' Always offers Move. Whether the drop is valid is decided in the DragDrop handlers.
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
	''' Sets the Up/Down buttons from the node's position, locks editing for the identifier, and
	''' loads the node's values into the boxes.
	''' </summary>
	Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

		Try

			' With a single node, index 0 matches the first branch, so Down stays enabled.
			' btnDown_Click then refuses with its own message.
			Dim selNode As TreeNode = TreeView1.SelectedNode
			Dim selIndex As Integer = TreeView1.Nodes.IndexOf(selNode)
			'選択位置が一番上の場合上へボタンを押せないようにする
			If selIndex = 0 Then
				btnUp.Enabled = False
				btnDown.Enabled = True
			ElseIf selIndex = TreeView1.Nodes.Count - 1 Then
				btnUp.Enabled = True
				btnDown.Enabled = False
			Else
				btnUp.Enabled = True
				btnDown.Enabled = True
			End If
			'選択位置が識別子の場合操作はできないようにする
			If selNode.Text.IndexOf(c_IDENT_NAME) >= 0 Then
				txtLength.Enabled = False
				txtFewLen.Enabled = False
				cboAttribute.Enabled = False
			Else
				txtLength.Enabled = True
				txtFewLen.Enabled = True
				cboAttribute.Enabled = True
			End If
			' Loading the boxes fires the attached change handlers, which write the values back
			' into RecordInHash for the newly selected node.
			setDispDetailInfo(selNode.Text)
		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try

	End Sub

	''' <summary>
	''' Shows the stored info for a node. A name missing from RecordInHash makes TmpInfo Nothing,
	''' and the error closes the form.
	''' </summary>
	Private Sub setDispDetailInfo(ByVal strDataText As String)
		Try
			Dim TmpInfo As Hashtable
			TmpInfo = CType(RecordInHash.Item(strDataText), System.Collections.Hashtable)
			Dim i As Integer
			' Start is set before length because txtLength_TextChanged reads txtStart. The fewlen
			' and attribute controls still show the previous node when that handler runs, and the
			' next assignments then write the correct values.
			txtStart.Text = TmpInfo.Item(c_ColStart)
			txtLength.Text = TmpInfo.Item(c_ColLen)
			txtFewLen.Text = TmpInfo.Item(c_ColFewLen)
			i = CInt(TmpInfo.Item(c_Colatrr))
			' The fewlen box is editable only for attribute 1 here.
			If i = 1 Then
				txtFewLen.ReadOnly = False
			Else
				txtFewLen.ReadOnly = True
			End If
			cboAttribute.SelectedIndex = i
		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します" & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Stores a new attribute for a node, creating default info first if the node has none.
	''' </summary>
	Private Sub setEditDetailInfoAttribute(ByVal strDataText As String, ByVal intAtt As Integer)

		Try
			Dim TmpInfo As New Hashtable
			If RecordInHash.Contains(strDataText) Then
				TmpInfo = CType(RecordInHash.Item(strDataText), System.Collections.Hashtable)
			Else
				makeNewDetailInfo(strDataText)
				TmpInfo = CType(RecordInHash.Item(strDataText), System.Collections.Hashtable)
			End If

			' TmpInfo is the same Hashtable object held in RecordInHash, so this change is already
			' visible. The remove-and-add below stores the same reference again.
			TmpInfo.Item(c_Colatrr) = intAtt
			If RecordInHash.Contains(strDataText) Then
				RecordInHash.Remove(strDataText)
			End If

			RecordInHash.Add(strDataText, TmpInfo)

		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	Private Sub setEditDetailInfoFewLength(ByVal strDataText As String, ByVal intFew As Integer)

		Try
			Dim TmpInfo As New Hashtable
			If RecordInHash.Contains(strDataText) Then
				TmpInfo = CType(RecordInHash.Item(strDataText), System.Collections.Hashtable)
			Else
				makeNewDetailInfo(strDataText)
				TmpInfo = CType(RecordInHash.Item(strDataText), System.Collections.Hashtable)
			End If

			TmpInfo.Item(c_ColFewLen) = intFew
			If RecordInHash.Contains(strDataText) Then
				RecordInHash.Remove(strDataText)
			End If

			RecordInHash.Add(strDataText, TmpInfo)

		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Replaces a node's in-layout info with the four values given. Removing first avoids the
	''' duplicate-key exception from Hashtable.Add.
	''' </summary>
	Private Sub setNewInDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)

		Try
			Dim TmpInfo As New Hashtable
			TmpInfo.Add(c_ColLen, intLen)
			TmpInfo.Add(c_ColStart, intStart)
			TmpInfo.Add(c_Colatrr, intAtt)
			TmpInfo.Add(c_ColFewLen, intFew)

			' Callers may pass start 0 or the start shown on screen. SortDetailInfo is what makes
			' starts consistent with tree order.
			If RecordInHash.Contains(strDataText) Then
				RecordInHash.Remove(strDataText)
			End If

			RecordInHash.Add(strDataText, TmpInfo)

		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Right-tree counterpart of setNewInDetailInfo. The only caller passes the defaults 20, 9999,
	''' 0, 0.
	''' </summary>
	Private Sub setNewOutDetailInfo(ByVal strDataText As String, ByVal intLen As Integer, ByVal intStart As Integer, ByVal intAtt As Integer, ByVal intFew As Integer)

		Try
			Dim TmpInfo As New Hashtable
			TmpInfo.Add(c_ColLen, intLen)
			TmpInfo.Add(c_ColStart, intStart)
			TmpInfo.Add(c_Colatrr, intAtt)
			TmpInfo.Add(c_ColFewLen, intFew)

			If RecordOutHash.Contains(strDataText) Then
				RecordOutHash.Remove(strDataText)
			End If

			RecordOutHash.Add(strDataText, TmpInfo)

		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Gives a node default in-layout info and removes any out-of-layout info, so a name is in at
	''' most one hash after this call.
	''' </summary>
	Private Sub makeNewDetailInfo(ByVal strDataText As String)
		Try
			Dim TmpInfo As New Hashtable
			' Length 20 is the default size of a newly placed item. Start 9999 stays until
			' SortDetailInfo replaces it.
			TmpInfo.Add(c_ColLen, 20)
			TmpInfo.Add(c_ColStart, 9999)
			TmpInfo.Add(c_Colatrr, 0)
			TmpInfo.Add(c_ColFewLen, 0)

			If RecordInHash.Contains(strDataText) Then
				RecordInHash.Remove(strDataText)
			End If

			If RecordOutHash.Contains(strDataText) Then
				RecordOutHash.Remove(strDataText)
			End If

			RecordInHash.Add(strDataText, TmpInfo)

		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try

	End Sub

	''' <summary>
	''' Moves a node's info from RecordInHash to RecordOutHash, resetting it to the defaults. It
	''' does nothing when the name is not in RecordInHash.
	''' </summary>
	Private Sub delDetailInfo(ByVal strDataText As String)

		Try
			' RecordOutHash.Add throws if the name is already there, and that error closes the
			' form.
			If RecordInHash.Contains(strDataText) Then
				RecordInHash.Remove(strDataText)

				Dim TmpInfo As New Hashtable
				TmpInfo.Add(c_ColLen, 20)
				TmpInfo.Add(c_ColStart, 9999)
				TmpInfo.Add(c_Colatrr, 0)
				TmpInfo.Add(c_ColFewLen, 0)
				RecordOutHash.Add(strDataText, TmpInfo)

			End If

		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Reassigns starts in left-tree display order so items follow each other with no gaps. Starts
	''' begin at 1 and each start is the previous start plus the previous length.
	''' </summary>
	Private Sub SortDetailInfo()

		Try
			Dim TmpInfo As Hashtable
			Dim ident_area As Integer

			ident_area = 1		'スタート位置は必ず２番目からのため

			' Example: lengths 2, 10 and 3 give starts 1, 3 and 13. A left-tree node with no
			' RecordInHash entry throws here and closes the form.
			For Each objTN As TreeNode In Me.TreeView1.Nodes
				TmpInfo = CType(RecordInHash.Item(objTN.Text), System.Collections.Hashtable)
				TmpInfo.Item(c_ColStart) = ident_area
				ident_area += TmpInfo.Item(c_ColLen)
			Next
		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Appends a spacer node to the layout with default length 20. Its start follows every existing
	''' item, for example 16 when the items so far end at byte 15.
	''' </summary>
	Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Try
			SpaceNo += 1
			Dim spaceItemNode As New TreeNode
			spaceItemNode.Text = c_SPACE_NAME & SpaceNo.ToString
			spaceItemNode.ImageIndex = 3
			spaceItemNode.SelectedImageIndex = 3

			TreeView1.Nodes.Add(spaceItemNode)
			makeNewDetailInfo(spaceItemNode.Text)
			SortDetailInfo()
		Catch ex As Exception
			MsgBox("画面の処理に失敗しました" & vbCrLf & "画面処理を終了します", MsgBoxStyle.Exclamation, Me.Text)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Rebuilds all four values of the selected node from the controls, then recomputes starts,
	''' because a length change shifts every later item.
	''' </summary>
	Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim TmpInfo As New Hashtable
			If TreeView1.SelectedNode Is Nothing Then Exit Sub

			' The start from txtStart is stored here, but SortDetailInfo then overwrites it from
			' tree order.
			setNewInDetailInfo(TreeView1.SelectedNode.Text, Convert.ToInt32(txtLength.ValueText), Convert.ToInt32(txtStart.ValueText), cboAttribute.SelectedIndex, Convert.ToInt32(txtFewLen.ValueText))
			SortDetailInfo()
		Catch ex As Exception
			MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Updates only ColFewLen. Starts do not depend on it, so no recompute is needed.
	''' </summary>
	Private Sub txtFewLen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			setEditDetailInfoFewLength(TreeView1.SelectedNode.Text, Convert.ToInt32(txtFewLen.ValueText))
		Catch ex As Exception
			MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Stores the combo index as the attribute. The fewlen box is editable for any index of 1 or
	''' more.
	''' </summary>
	Private Sub cboAttribute_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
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
	''' Validates the layout, then rewrites every detail row of this record from the two trees. It
	''' returns False after a message when validation fails, and closes the form when an exception
	''' occurs.
	''' </summary>
	Private Function setInputXml() As Boolean
		Try
			Dim TmpInfo As Hashtable
			Dim ColumnDr, NewRecordDetailDr As DataRow

			Dim DataCount As Integer = 1
			Dim DataLen As Integer = 0

			' First pass validates only and writes nothing, so a rejected layout leaves ixml
			' unchanged.
			For Each objTN As TreeNode In Me.TreeView1.Nodes
				TmpInfo = CType(RecordInHash.Item(objTN.Text), System.Collections.Hashtable)

				If objTN.Text.IndexOf(c_IDENT_NAME) >= 0 Then
					' Starts come from tree order, so the identifier must sit where its configured
					' start falls. With a configured start of 1, it must be the first node.
					If TmpInfo.Item(c_ColStart) <> ixml.getFixBasicIdentStartByte Then
						MsgBox("識別子が指定された開始位置にありません" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
						Return False
					End If
				End If
				' DataLen ends as the largest start + length, the first byte past the layout.
				If DataLen < TmpInfo.Item(c_ColStart) + TmpInfo.Item(c_ColLen) Then
					DataLen = TmpInfo.Item(c_ColStart) + TmpInfo.Item(c_ColLen)
				End If
			Next
			' Starts begin at 1, so DataLen - 1 is the number of bytes used. For example, a last
			' item at start 41 with length 10 gives 50, which is rejected when the record length
			' is 49.
			If DataLen - 1 > txtRecLen.ValueText Then
				MsgBox("設定したレイアウトはレコード長を超えています" & vbCrLf & "設定を見直してください", MsgBoxStyle.Exclamation, Me.Text)
				Return False
			End If

			' Existing detail rows for this record are removed so the rows added below match the
			' trees exactly.
			ixml.setRecordDetailClear(RecordNo)

			' Identifier and spacer nodes are skipped, so only real items are saved. Their
			' positions still shaped the starts of the others.
			For Each objTN As TreeNode In Me.TreeView1.Nodes

				'=====================================
				'| 識別子情報はみれないようにしている |
				'=====================================
				If objTN.Text.IndexOf(c_IDENT_NAME) >= 0 Then
					Continue For
				End If
				If objTN.Text.IndexOf(c_SPACE_NAME) >= 0 Then
					Continue For
				End If
				TmpInfo = CType(RecordInHash.Item(objTN.Text), System.Collections.Hashtable)

				' Each row is built from the node's RecordInHash info, and the column row is found
				' by node text, which is the item name.
				NewRecordDetailDr = ixml.getRecordDetailNewDr()
				Call ixml.setRecordDetailRecordNo(NewRecordDetailDr, RecordNo)
				Call ixml.getColumnDataRow(ColumnDr, objTN.Text)
				Call ixml.setRecordDetailCsvNo(NewRecordDetailDr, ixml.getCSVno(ColumnDr))
				Call ixml.setRecordDetailColumnLength(NewRecordDetailDr, CStr(TmpInfo.Item(c_ColLen)))
				Call ixml.setRecordDetailColumnAttribute(NewRecordDetailDr, CStr(TmpInfo.Item(c_Colatrr)))
				Call ixml.setRecordDetailColumnStart(NewRecordDetailDr, CInt(TmpInfo.Item(c_ColStart)))
				Call ixml.setRecordDetailFewLength(NewRecordDetailDr, CStr(TmpInfo.Item(c_ColFewLen)))

				Call ixml.SetRecordDetailNewDr(NewRecordDetailDr)
				Call ixml.setAcceptChanges()

				Call ixml.getColumnDataRow(ColumnDr, objTN.Text)
				' Used = 1 makes the next makeTreeView place this item in the left tree.
				Call ixml.setUserUsed(ColumnDr, 1)

			Next

			' Right-tree items are saved too, with used = 0, so the next build puts them back in
			' TreeView2.
			For Each objTN As TreeNode In Me.TreeView2.Nodes

				'=====================================
				'| 識別子情報はみれないようにしている |
				'=====================================
				If objTN.Text.IndexOf(c_IDENT_NAME) >= 0 Then
					Continue For
				End If
				If objTN.Text.IndexOf(c_SPACE_NAME) >= 0 Then
					Continue For
				End If

				' Every RecordOutHash entry carries the defaults written by setNewOutDetailInfo or
				' delDetailInfo: length 20, start 9999, attribute 0, ColFewLen 0.
				TmpInfo = CType(RecordOutHash.Item(objTN.Text), System.Collections.Hashtable)

				NewRecordDetailDr = ixml.getRecordDetailNewDr()
				Call ixml.setRecordDetailRecordNo(NewRecordDetailDr, RecordNo)
				Call ixml.getColumnDataRow(ColumnDr, objTN.Text)
				Call ixml.setRecordDetailCsvNo(NewRecordDetailDr, ixml.getCSVno(ColumnDr))
				Call ixml.setRecordDetailColumnLength(NewRecordDetailDr, CStr(TmpInfo.Item(c_ColLen)))
				Call ixml.setRecordDetailColumnAttribute(NewRecordDetailDr, CStr(TmpInfo.Item(c_Colatrr)))
				Call ixml.setRecordDetailColumnStart(NewRecordDetailDr, CInt(TmpInfo.Item(c_ColStart)))
				Call ixml.setRecordDetailFewLength(NewRecordDetailDr, CStr(TmpInfo.Item(c_ColFewLen)))

				Call ixml.SetRecordDetailNewDr(NewRecordDetailDr)
				Call ixml.setAcceptChanges()

				Call ixml.getColumnDataRow(ColumnDr, objTN.Text)
				Call ixml.setUserUsed(ColumnDr, 0)

			Next

			Return True
		Catch ex As Exception
			MsgBox("値の設定保持に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
			' After closing, the function falls through and returns the default False.
			Me.Close()
		End Try
	End Function

	'閉じるボタン押下処理
	Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
		' The form closes only when setInputXml succeeded. A rejected layout keeps the screen open
		' for correction.
		If setInputXml() = True Then

			Call ixml.setAcceptChanges()
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' After a Yes answer, restores ixml's data from the constructor snapshot and rebuilds both
	''' trees. Restoring from a copy keeps the snapshot intact for later reverts.
	''' </summary>
	Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
		Try
			' Return to initial screen data.
			If MsgBox("設定を元に戻しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
				Exit Sub
			End If
			' 入力フォーマット情報XMLから編集前のデータソースを用意
			ixml.MyDs = ixmlCopyDs.Copy()
			' 再描画
			makeTreeView()
			' Spacer numbering keeps counting, because makeTreeView does not reset SpaceNo.
			Me.Refresh()

		Catch ex As Exception
			MsgBox("元に戻す処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Returns the MUST_COL_NAME values of the INPUT_DATA_MUST rows for RECORD_NO = RecordNo - 2,
	''' or Nothing if anything throws, for example when the table is absent.
	''' </summary>
	Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
		Try
			Dim tmpArray As New ArrayList()
			' RecordNo 3 builds the filter RECORD_NO='1'. DataTable.Select returns an empty array
			' when no row matches.
			Dim dRow() As DataRow = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select("RECORD_NO='" & CStr(Me.RecordNo - 2) & "'")
			If IsNothing(dRow) Then
				Return Nothing
			End If
			For i As Integer = 0 To dRow.Length - 1
				tmpArray.Add(CStr(dRow(i).Item(c_MUST_COL_NAME)))
			Next
			Return tmpArray

		Catch ex As Exception
			Return Nothing

		End Try
	End Function

	''' <summary>
	''' F4, F5, F6 and F10 are consumed with no action, F12 closes the form, and every other key
	''' goes to the base handling.
	''' </summary>
	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		Try
			' KeyPreview is switched off while the key is handled, and the Finally block turns it
			' back on even when an exception occurs.
			Me.KeyPreview = False
			Dim iRet As Boolean
			Select Case keyData

				' Returning True marks the key as handled, so the form and its controls never see
				' it.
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
					iRet = MyBase.ProcessCmdKey(msg, keyData)
					Return iRet
			End Select

		Catch ex As Exception
			MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)

		Finally
			' KeyPreviewをTrueに戻す
			Me.KeyPreview = True

		End Try

	End Function

End Class

' Lets the user edit which columns of one CSV input layout are used and in what order, and saves
' that choice to a per-user XML definition file. OnLoad must run first: it builds the screen
' helper and reads the in/out definition row IoDr, and makeTreeView then uses IoDr to find the
' default and user files and fills the two trees. TreeView1 holds used columns in CSV order and
' TreeView2 holds unused ones; buttons, double-clicks and drag-and-drop move nodes between them,
' and nodes with ImageIndex 1 (required items) cannot enter TreeView2. Three checkboxes show or
' hide groups of columns whose names start with a per-record keyword. Every edit sets ChangeFlg,
' which SaveInfo clears, and closing with ChangeFlg set asks whether to save.
Option Explicit On 

Imports System.Xml
Imports System.IO
Imports ZenmeRa.clsDBengine
Imports IT2History.clsHistory
Imports IT2ShareInfo.clsShareInfo
Imports GarleDex.clsScreenCtl
Imports IT2Logger.clsMessage
Imports WeldeVio.clsCommonLib

Public Class frmMapSetPackingCSVIn

    ''' <summary>
    ''' Only stores the shared info object and the data key; OnLoad reads both, so nothing here
    ''' touches the screen or files.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()
        InitializeComponent()
        info = paraInfo
        DataKey = paraDataKey
    End Sub

#Region " 定数等 "

    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3

#End Region

#Region " 共通クラスインスタンス並びに共通プロパティー"

    '共通情報クラス
    Private info As IT2ShareInfo.clsShareInfo

    'データキー
    Private DataKey As String

    'データタイプ名
    Private DataTypeName As String

    '画面制御クラス
    Private scr As GarleDex.clsScreenCtl

#End Region

#Region " 画面固有インスタンス"

    Private Const DISPLAY_ID As String = "DISP_mapSetCSVPacking"
    Private DISPLAY_NAME As String = "mapSetCSV"
    Private DataKeyAryLst As ArrayList

    ''' <summary>
    ''' Reader for the in/out definition files; OnLoad must initialise it before makeTreeView asks
    ''' it for file names.
    ''' </summary>
    Private IOxml As clsInOutXml
    ''' <summary>
    ''' Definition row for DataKey as input data, filled by reference in OnLoad; makeTreeView
    ''' derives both XML file names from it.
    ''' </summary>
    Private IoDr As DataRow
    ''' <summary>
    ''' Reader over the user definition file; it is replaced on each makeTreeView, and SaveInfo
    ''' writes through the instance the last rebuild created.
    ''' </summary>
    Private ixml As clsInputXml

#End Region

#Region " フォームレベル変数 "

    '入力ファイル名
    Private dataName As String
    ''' <summary>
    ''' Per-user layout file, created from InputDefaultFile when it does not exist; the reset
    ''' toolbar overwrites it with the default again.
    ''' </summary>
    Private InputUserFile As String
    Private InputDefaultFile As String
    ''' <summary>
    ''' Maps each item name to its CSV number; rebuilt on every makeTreeView, so a duplicate item
    ''' name makes Add throw and the rebuild fail.
    ''' </summary>
    Private DataNameHash As System.Collections.Hashtable

    ''' <summary>
    ''' True while the trees hold edits that are not saved; OnClosing uses it to decide whether to
    ''' offer saving.
    ''' </summary>
    Private ChangeFlg As Boolean = False

    Private tmpDr() As DataRow

#End Region

#Region " LOAD 時処理 "

    ''' <summary>
    ''' Sets up the screen, reads the input definition for DataKey, builds the title and trees, and
    ''' closes the form on any failure.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
#Region " 共通クラスのインスタンスと、共通プロパティーの初期値を設定する "
            ' The screen helper must exist before the OEM branch and the label and button property
            ' calls below, which all go through it.
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, "DISP_mapSetCSVPacking" & ".xml"))
            ' OEM installations swap the icon, background and toolbar image list, and the first
            ' toolbar button is pointed at image 0 of that list.
            If info.SYSTEM_OEM_FLG = 1 Then

                scr.setOEMPropertyS(Icon, BackgroundImage, Panel1)

                ToolBar1.ImageList = oemImageList

                ToolBarButton1.ImageIndex = 0
            End If
#End Region
#Region "入力XMLクラスのインスタンスと、初期値を設定する "

            IOxml = New clsInOutXml
            ' Without the in/out definition file there is no IoDr to work from, so the form closes
            ' at once.
            If Not IOxml.initReadXml(info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

#End Region

            ' Fills IoDr with the input-direction definition for DataKey; the data name, title and
            ' both XML file paths all come from this row.
            Call IOxml.getInOutDefineDr(IoDr, DataKey, IOxml.InOut.IN_INT, 1)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = IOxml.getInOutName(CInt(IOxml.InOut.IN_INT))

            ' The title combines the screen title with the data name and direction name, and
            ' DISPLAY_NAME takes that text for later message boxes.
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text

#Region " 【v1.1】አ移行 "
            scr.setSimpleObjectProperty(lblTiTle) 'Label
            scr.setSimpleObjectProperty(lblexp) 'Label
            scr.setSimpleObjectProperty(lblL) 'Label
            scr.setSimpleObjectProperty(lblR) 'Label
            scr.setSimpleObjectProperty(btnDown) 'ボタン
            scr.setSimpleObjectProperty(btnToL) 'ボタン
            scr.setSimpleObjectProperty(btnToR) 'ボタン
            scr.setSimpleObjectProperty(btnUp) 'ボタン
#End Region

            ' Records that this screen was opened in the process history.
            info.setProcHistory(Me.Text, sMSG002, 0)
            '=============================
            '変数・クラスの初期化
            '=============================
            If Me.makeTreeView() = False Then
                ' makeTreeView has already shown its own message when it returns False, so the
                ' form is only disposed here.
                Me.Dispose()
                Exit Sub
            End If
            ' Setting the record checkboxes inside makeTreeView can raise checkbox_CheckedChanged,
            ' which sets ChangeFlg, so it is cleared again once loading is done.
            ChangeFlg = False

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both trees from the user definition file, creating that file from the default first
    ''' if needed. It runs at load, on clear and on reset, so all per-build state (DataNameHash,
    ''' keyword table, group lists) is emptied before being refilled. Returns False after showing a
    ''' message on any failure.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Dim sp_num As String = String.Empty
        Try
            'TreeViewの初期化
            Dim csvNumAryLst As ArrayList = New ArrayList
            Dim dataName As String
            Dim itmUsed As Integer
            Dim itmMust As Integer
            Dim tn As TreeNode
            Dim dr As DataRow = Nothing


            ' Both trees are cleared before the checkboxes are set from the file, so the
            ' CheckedChanged handler finds no nodes to remove or add while loading.
            Me.TreeView1.Nodes.Clear()
            Me.TreeView2.Nodes.Clear()
            tn = New TreeNode
            DataNameHash = New Hashtable
            tmpDr = Nothing
            ChangeFlg = False

            ' Both paths sit in the chain XML directory, and the file names come from the IoDr
            ' definition row.
            InputDefaultFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUserFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            ' Copying on first use keeps the default file unchanged, so the reset toolbar can
            ' restore it later.
            If System.IO.File.Exists(InputUserFile) = False Then
                System.IO.File.Copy(InputDefaultFile, InputUserFile)
            End If

            ixml = New clsInputXml(InputUserFile)
            If ixml.initInputXml = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, _
                MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            ' A copy of the loaded DataSet is read here, so reading the must list and record flags
            ' does not touch ixml.MyDs.
            Dim dataset1 As DataSet = New DataSet()
            dataset1 = ixml.MyDs.Copy

            Dim ohterInfo As ArrayList = New ArrayList
            ' Items named in INPUT_DATA_MUST are treated as required below even when their own
            ' must flag is not 1.
            ohterInfo = Me.GetOtherMustInfo(dataset1)
            ' The keyword table and the three group lists are cleared because makeTreeView runs
            ' again on clear and reset; Hashtable.Add would throw on a repeated record number.
            hKeyword.Clear()
            tnc1.Clear()
            tnc2.Clear()
            tnc3.Clear()
            ' Fills hKeyword (record number to name prefix) and sets the three checkboxes; both
            ' must be ready before GetKeywordCollection and IsTreeNodeAdd run in the loop.
            Me.GetUseRecordInfo(dataset1, hKeyword)

            csvNumAryLst.Clear()
            ' The CSV numbers come back in the order the nodes are added, so this list fixes the
            ' starting order of each tree.
            csvNumAryLst = ixml.getUserSetCsvNo()


            ' For each column: look up its row, mark it required (ImageIndex 1) or optional (2),
            ' file it into its record group, and add it to TreeView1 if used or TreeView2 if not,
            ' unless its group checkbox is off.
            For i As Integer = 0 To csvNumAryLst.Count - 1
                ixml.getColumnDataRow(dr, CInt(csvNumAryLst(i)))
                dataName = ixml.getItemName(dr)
                itmUsed = ixml.getUserUsed(dr)
                itmMust = ixml.getItemMust(dr)

                tn = New TreeNode
                DataNameHash.Add(dataName, csvNumAryLst(i))

                ' ImageIndex 1 is the marker the move handlers check to refuse moving a node into
                ' the unused list.
                If itmMust = 1 Then
                    'ノード自体に(1:必須)フラグが立っていれば
                    tn.ImageIndex = 1
                    tn.SelectedImageIndex = 1
                    tn.Text = dataName
                Else
                    '出荷コードとかの他の必須タグか調べる
                    If ohterInfo.Contains(dataName) = True Then
                        tn.ImageIndex = 1
                        tn.SelectedImageIndex = 1
                        tn.Text = dataName
                    Else
                        tn.ImageIndex = 2
                        tn.SelectedImageIndex = 2
                        tn.Text = dataName
                    End If
                End If

                ' A used flag of 0 puts the node in TreeView2. GetKeywordCollection runs before
                ' the visibility check, so a node hidden by an unchecked group is still kept in
                ' its group list for later InsertNodes and SaveInfo.
                If itmUsed = 0 Then
                    GetKeywordCollection(tn)
                    If IsTreeNodeAdd(tn) = True Then
                        Me.TreeView2.Nodes.Add(tn)
                    End If
                Else
                    GetKeywordCollection(tn)
                    If IsTreeNodeAdd(tn) = True Then
                        Me.TreeView1.Nodes.Add(tn)
                    End If

                End If
            Next
            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & sp_num & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function

#End Region

#Region " ボタンイベント(使用する）"

    ''' <summary>
    ''' Double-clicking a used item moves it to the end of the unused list, except for required
    ''' items.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        Try

            If Me.TreeView1.SelectedNode.ImageIndex = 1 Then
                MsgBox(Me.TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim tmpNode As TreeNode
            tmpNode = Me.TreeView1.SelectedNode
            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView2.Nodes.Add(tmpNode)
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an unused item appends it to the end of the used list; required items never
    ''' need blocking in this direction.
    ''' </summary>
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick
        Try
            Dim tmpNode As TreeNode
            tmpNode = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Add(tmpNode)
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same move as TreeView1_DoubleClick, with a check that something is selected first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            If Me.TreeView1.SelectedNode.ImageIndex = 1 Then
                MsgBox(Me.TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim tmpNode As TreeNode = Me.TreeView1.SelectedNode
            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView2.Nodes.Add(tmpNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected unused item to the end of the used list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            If IsNothing(Me.TreeView2.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim tmpNode As TreeNode = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Add(tmpNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected used item one place up. Example: A, B, C with C selected (index 2):
    ''' removing gives A, B, and inserting at 1 gives A, C, B. Reselecting keeps the same node
    ''' selected for repeated clicks.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim tmpNode As TreeNode = Me.TreeView1.SelectedNode
            Dim i As Integer = Me.TreeView1.Nodes.IndexOf(tmpNode)
            If i = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Insert(i - 1, tmpNode)
            Me.TreeView1.SelectedNode = tmpNode
            ChangeFlg = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected used item one place down. Example: A, B, C with A selected (index 0):
    ''' removing gives B, C, and inserting at 1 gives B, A, C, because the removal shifts later
    ''' nodes up by one.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) = True Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If

            Dim tmpNode As TreeNode = Me.TreeView1.SelectedNode
            Dim i As Integer = Me.TreeView1.Nodes.IndexOf(tmpNode)
            If i = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If

            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Insert(i + 1, tmpNode)
            Me.TreeView1.SelectedNode = tmpNode
            ChangeFlg = True

        Catch ex As Exception
        End Try
    End Sub


#End Region


#Region " D&Dイベント(使用サレル）"
    ''' <summary>
    ''' The dragged TreeNode itself is the drag data; the drop handlers read it back by the TreeNode
    ''' type name.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            Me.DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Drops a node into the used list at the node under the cursor, or at the end over empty
    ''' space. Nodes from either tree are accepted, so this handler also reorders within TreeView1.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim p As Point
                Dim tn2 As TreeNode
                Dim tn As TreeNode
                ' Screen coordinates from the event must be turned into client coordinates before
                ' GetNodeAt can find the target node.
                p = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                tn2 = CType(sender, TreeView).GetNodeAt(p)

                tn = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' The target index is taken before any removal. Example within one tree: A, B, C,
                ' dragging A onto C gives ind 2, removing A leaves B, C, and inserting at 2 gives
                ' B, C, A.
                Dim ind As Integer = 0
                ind = Me.TreeView1.Nodes.IndexOf(tn2)
                If ind = -1 Then
                    ind = Me.TreeView1.Nodes.Count
                End If
                ' Remove must come before Insert, because a node cannot sit in two collections at
                ' once.
                If Me.TreeView2.Nodes.Contains(tn) Then
                    Me.TreeView2.Nodes.Remove(tn)
                    Me.TreeView1.Nodes.Insert(ind, tn)
                Else
                    Me.TreeView1.Nodes.Remove(tn)
                    Me.TreeView1.Nodes.Insert(ind, tn)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Drops a node into the unused list at the cursor position, the mirror of TreeView1_DragDrop,
    ''' but required nodes are refused.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim p As Point
                Dim tn2 As TreeNode
                Dim tn As TreeNode

                p = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                tn2 = CType(sender, TreeView).GetNodeAt(p)

                tn = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                ' This is the drag-and-drop path for the required-item rule that the buttons and
                ' double-click enforce for TreeView1.
                If tn.ImageIndex = 1 Then
                    MsgBox(tn.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If

                Dim ind As Integer = 0
                ind = Me.TreeView2.Nodes.IndexOf(tn2)
                If ind = -1 Then
                    ind = Me.TreeView2.Nodes.Count
                End If

                If Me.TreeView1.Nodes.Contains(tn) Then
                    Me.TreeView1.Nodes.Remove(tn)
                    Me.TreeView2.Nodes.Insert(ind, tn)
                Else
                    Me.TreeView2.Nodes.Remove(tn)
                    Me.TreeView2.Nodes.Insert(ind, tn)
                End If
                ChangeFlg = True

            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Any drag over either tree is offered as a move; the DragDrop handlers ignore data that is
    ''' not a TreeNode.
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
    ''' Enables the up and down buttons by the selected node's position. With a single node, index 0
    ''' takes the first branch, so down stays enabled and btnDown_Click reports that it cannot move
    ''' lower.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim tmpNode As TreeNode = Me.TreeView1.SelectedNode
            Dim i As Integer = Me.TreeView1.Nodes.IndexOf(tmpNode)
            If i = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
                Exit Sub
            ElseIf i = Me.TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
                Exit Sub
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " ＯＫボタン処理 "

    ''' <summary>
    ''' Only closes the form; any save prompt comes from OnClosing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Try
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

#End Region


#Region " ツールバーイベント "

    ''' <summary>
    ''' Resets the layout to the installed default by overwriting the user file and rebuilding the
    ''' trees from it; this cannot be undone.
    ''' </summary>
    Private Sub ToolBar3_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick

        Try
            If MsgBox("設定情報を導入時の状態に戻します。" & vbCrLf & _
                "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", _
                MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) _
                <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            ' Overwrite is True because the user file already exists once makeTreeView has run.
            System.IO.File.Copy(InputDefaultFile, InputUserFile, True)

            If Me.makeTreeView() = False Then
                Me.Close()
            End If

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Dispatches on the button Tag: CLR rebuilds the trees from the saved user file and drops
    ''' unsaved edits, REC saves. An exception, including one rethrown by SaveInfo, shows a message
    ''' and closes the form.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            Select Case e.Button.Tag
                Case "CLR"

                    If MsgBox("変更内容は無効となりますが、よろしいですか？", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) _
                    = MsgBoxResult.Yes Then
                        If Me.makeTreeView() = False Then
                            Me.Close()
                        Else
                            ChangeFlg = False
                        End If
                    End If

                Case "REC"
                    '登録処理開始
                    If MsgBox("変更内容を保存しますが、よろしいですか？", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) _
                    = MsgBoxResult.Yes Then
                        Me.SaveInfo()
                        ChangeFlg = False
                    End If


            End Select
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Writes the tree state back to the definition. Used nodes get used = 1 and CSV numbers 1..n
    ''' in tree order, unused nodes continue the numbering, and nodes of unchecked groups follow
    ''' with used = 0. Example: 3 used and 2 unused give 1..3, then 4 and 5, then 6 onwards for
    ''' hidden groups. Exceptions are rethrown to the caller.
    ''' </summary>
    Private Sub SaveInfo()
        Dim dr As DataRow
        Try
            ' i is counted through the first loop so it ends at used count + 1 and carries on as
            ' the next number for the later loops.
            Dim i As Integer = 1
            Me.Cursor = Cursors.WaitCursor
            Dim node As TreeNode
            For Each node In Me.TreeView1.Nodes
                ' Rows are found by item name here, unlike makeTreeView, which finds them by CSV
                ' number.
                ixml.getColumnDataRow(dr, node.Text)
                ixml.setUserUsed(dr, 1)
                ixml.setCsvNo(dr, node.Index + 1)
                i = i + 1
            Next

            For Each node In Me.TreeView2.Nodes
                ixml.getColumnDataRow(dr, node.Text)
                ixml.setUserUsed(dr, 0)
                ixml.setCsvNo(dr, i)
                i = i + 1
            Next

            '利用しないレコードを最後に記録

            If chkUseRecord1.Checked = False Then
                ' Nodes of an unchecked group are in neither tree, so they are only saved through
                ' their group list; without this they would keep their old flags and numbers.
                Dim uTNC As TreeNode
                For Each uTNC In tnc1
                    ixml.getColumnDataRow(dr, uTNC.Text)
                    ixml.setUserUsed(dr, 0)
                    ixml.setCsvNo(dr, i)
                    i = i + 1
                Next
            End If

            If chkUseRecord2.Checked = False Then
                Dim uTNC As TreeNode
                For Each uTNC In tnc2
                    ixml.getColumnDataRow(dr, uTNC.Text)
                    ixml.setUserUsed(dr, 0)
                    ixml.setCsvNo(dr, i)
                    i = i + 1
                Next
            End If

            If chkUseRecord3.Checked = False Then
                Dim uTNC As TreeNode
                For Each uTNC In tnc3
                    ixml.getColumnDataRow(dr, uTNC.Text)
                    ixml.setUserUsed(dr, 0)
                    ixml.setCsvNo(dr, i)
                    i = i + 1
                Next
            End If

            ' The column flags are saved through ixml, then a copy of its DataSet gets the record
            ' checkbox flags and is written to the same user file, so the record flags end up in
            ' the file but not in ixml.MyDs.
            ixml.SetXmlSave()

            Dim dataset1 As DataSet = New DataSet()

            dataset1 = ixml.MyDs.Copy
            SetUseRecordInfo(dataset1)

            dataset1.WriteXml(InputUserFile, XmlWriteMode.IgnoreSchema)
            Me.Cursor = Cursors.Default
            MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save unsaved edits before the form closes.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try

            ' The user can only choose whether to save. A failed save is reported here and
            ' cancels the close.
            If ChangeFlg = True Then
                Dim msgresult As MsgBoxResult
                msgresult = MsgBox("設定が変更されています" & vbCrLf & "設定を保存しますか？", _
                MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text)
                If msgresult = MsgBoxResult.Yes Then
                    Call SaveInfo()
                End If

            End If

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
            MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Reads CSV_RECORD_USED: for record numbers 1 to 3 it sets the matching checkbox from USED (0
    ''' unchecked, anything else checked), and for every row it stores the record key in keyHash
    ''' under its number. Integer.TryParse leaves 0 when a value does not parse. A repeated record
    ''' number makes Add throw, which returns False and skips the remaining rows.
    ''' </summary>
    Private Function GetUseRecordInfo(ByVal ixmlInfoDs As DataSet, ByRef keyHash As Hashtable) As Boolean
        Try
            Dim usedFlg As Integer = 0
            Dim recordNo As Integer = 0
            Dim recordKey As String = String.Empty
            Dim recUsedDr() As DataRow

            recUsedDr = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select()

            If IsNothing(recUsedDr) Then
                '利用しないレコードが1つも無ければ
                Return False
            End If

            For i As Integer = 0 To recUsedDr.Length - 1
                Integer.TryParse(CStr(recUsedDr(i).Item(c_USED)), usedFlg)
                Integer.TryParse(CStr(recUsedDr(i).Item(c_REC_NO)), recordNo)
                Select Case recordNo
                    Case 1
                        If usedFlg = 0 Then
                            chkUseRecord1.Checked = False
                        Else
                            chkUseRecord1.Checked = True
                        End If
                    Case 2
                        If usedFlg = 0 Then
                            chkUseRecord2.Checked = False
                        Else
                            chkUseRecord2.Checked = True
                        End If
                    Case 3
                        If usedFlg = 0 Then
                            chkUseRecord3.Checked = False
                        Else
                            chkUseRecord3.Checked = True
                        End If

                End Select
                recordKey = CStr(recUsedDr(i).Item(c_RECORD_KEY))
                keyHash.Add(recordNo, recordKey)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns the names listed in INPUT_DATA_MUST, which makeTreeView treats as required in
    ''' addition to each item's own must flag; returns Nothing on an exception.
    ''' </summary>
    Private Function GetOtherMustInfo(ByVal ixmlInfoDs As DataSet) As ArrayList
        Try
            Dim mustOtherItemNameAry As ArrayList = New ArrayList
            Dim mustRows() As DataRow = ixmlInfoDs.Tables(c_INPUT_DATA_MUST).Select()
            If IsNothing(mustRows) Then
                Return Nothing
            End If

            For i As Integer = 0 To mustRows.Length - 1
                mustOtherItemNameAry.Add(CStr(mustRows(i).Item(c_MUST_COL_NAME)))
            Next

            Return mustOtherItemNameAry
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region " 利用しないレコード関連"
    Private Const c_INPUT_DATA_MUST As String = "INPUT_DATA_MUST"
    Private Const c_MUST_COL_NAME As String = "MUST_COL_NAME"

    ''' <summary>
    ''' CSV_RECORD_USED rows hold, per record number, a used flag and a keyword; item names starting
    ''' with that keyword belong to the record's group.
    ''' </summary>
    Private Const c_CSV_RECORD_USED As String = "CSV_RECORD_USED"
    Private Const c_REC_NO As String = "REC_NO"
    Private Const c_USED As String = "USED"
    Private Const c_RECORD_KEY As String = "RECORD_KEY"

    Private Const SELECT_ERR_MSG As String = "出荷梱包内容項目・ＩＴＦ情報項目は両方非表示にはできません"
    Private Const SELECT_TITLE As String = "利用項目選択"

    ''' <summary>
    ''' Record number (Integer key) to name prefix, filled by GetUseRecordInfo; IsTreeNodeAdd and
    ''' GetKeywordCollection look it up with keys 1 to Count.
    ''' </summary>
    Private hKeyword As Hashtable = New Hashtable

    ''' <summary>
    ''' Copies the three checkbox states into USED on the CSV_RECORD_USED rows whose REC_NO is 1, 2
    ''' and 3; the row lookup compares REC_NO as text. Called by SaveInfo on a copy of the DataSet
    ''' just before that copy is written.
    ''' </summary>
    Private Function SetUseRecordInfo(ByVal ixmlInfoDs As DataSet) As Boolean
        Try
            ' Index 0 to 2 holds the flag for records 1 to 3.
            Dim usedFlg() As Integer = New Integer(2) {}
            Dim recordNo As Integer = 0
            Dim recordKey As String = String.Empty
            Dim recUsedDr() As DataRow
            Dim tmpRow As DataRow

            If Me.chkUseRecord1.Checked = True Then
                usedFlg(0) = 1
            Else
                usedFlg(0) = 0
            End If

            If Me.chkUseRecord2.Checked = True Then
                usedFlg(1) = 1
            Else
                usedFlg(1) = 0
            End If

            If Me.chkUseRecord3.Checked = True Then
                usedFlg(2) = 1
            Else
                usedFlg(2) = 0
            End If

            For i As Integer = 1 To 3
                recUsedDr = ixmlInfoDs.Tables(c_CSV_RECORD_USED).Select("REC_NO='" & CStr(i) & "'")

                tmpRow = recUsedDr(0)
                tmpRow.Item(c_USED) = usedFlg(i - 1)

                ixmlInfoDs.AcceptChanges()

            Next

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shared handler for the three record checkboxes, which the Tag value (1 to 3) tells apart.
    ''' Unchecking removes the group's nodes from both trees and checking appends them to the used
    ''' list. Records 1 and 2 cannot both be unchecked: the attempt is refused and the box is ticked
    ''' again, which raises this handler once more through the checked branch.
    ''' </summary>
    Private Sub checkBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseRecord2.CheckedChanged, chkUseRecord3.CheckedChanged, chkUseRecord1.CheckedChanged
        Try
            Dim seletChk As CheckBox = CType(sender, CheckBox)
            Dim selfChecked As Boolean = seletChk.Checked
            Dim clickTag As Integer = 0
            Integer.TryParse(CStr(seletChk.Tag), clickTag)

            If selfChecked = False Then
                '出荷梱包内容項目・ＩＴＦ情報項目は両方非表示にはできません
                Select Case clickTag
                    Case 1
                        If chkUseRecord2.Checked = False Then
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                            chkUseRecord1.Checked = True
                            Exit Sub
                        End If
                    Case 2
                        If chkUseRecord1.Checked = False Then
                            MsgBox(SELECT_ERR_MSG, MsgBoxStyle.Exclamation, SELECT_TITLE)
                            chkUseRecord2.Checked = True
                            Exit Sub
                        End If
                End Select

                RemoveNodes(clickTag)
            Else
                ' With an empty used list, as during makeTreeView, nothing is added and ChangeFlg
                ' is not set.
                If Me.TreeView1.Nodes.Count = 0 Then
                    Exit Sub
                End If
                ' InsertNodes appends the whole group to the end of TreeView1, wherever those
                ' nodes were before they were hidden.
                InsertNodes(clickTag)
            End If
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns False when the node's name starts with the keyword of a record whose checkbox is
    ''' unchecked. Example: with keyword K1 for record 1 unchecked, a node named K1Qty is not added.
    ''' Keys above 3 can match but no box governs them, so such nodes are added.
    ''' </summary>
    Private Function IsTreeNodeAdd(ByVal node As TreeNode) As Boolean
        Try

            Dim nodeName As String = node.Text

            ' Keys are read as 1 to Count, so this expects the record numbers to run from 1
            ' without gaps.
            For i As Integer = 1 To hKeyword.Count
                If nodeName Like hKeyword(i) & "*" Then
                    Select Case i
                        Case 1
                            If Me.chkUseRecord1.Checked = False Then
                                Return False
                            End If
                        Case 2
                            If Me.chkUseRecord2.Checked = False Then
                                Return False
                            End If

                        Case 3
                            If Me.chkUseRecord3.Checked = False Then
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

    '選択されている利用レコード以外をTreeNodeから削除する
    Private Function RemoveNodes(ByVal recNo As Integer) As Boolean
        ' Keeps only nodes whose names do not start with the record's keyword, in their original
        ' order; the kept nodes are gathered first and the trees refilled, because a collection
        ' cannot be changed while For Each walks it.
        Try
            Dim keyWords As String = CStr(hKeyword(recNo))
            Dim tmpNodes As ArrayList = New ArrayList
            Dim selectedNodes() As TreeNode
            For Each tnd As TreeNode In Me.TreeView1.Nodes
                If Not (tnd.Text Like keyWords & "*") Then
                    tmpNodes.Add(tnd)
                End If
            Next

            selectedNodes = CType(tmpNodes.ToArray(GetType(TreeNode)), TreeNode())

            Me.TreeView1.Nodes.Clear()
            Me.TreeView1.Nodes.AddRange(selectedNodes)
            tmpNodes.Clear()

            For Each tnd As TreeNode In Me.TreeView2.Nodes
                If Not (tnd.Text Like keyWords & "*") Then
                    tmpNodes.Add(tnd)
                End If
            Next

            selectedNodes = CType(tmpNodes.ToArray(GetType(TreeNode)), TreeNode())
            Me.TreeView2.Nodes.Clear()
            Me.TreeView2.Nodes.AddRange(selectedNodes)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'DB登録の際にキー値でノードを追加する
    Private Function InsertNodes(ByVal recNo As Integer) As Boolean
        ' Appends every node of the chosen group list to the used tree; any number other than 1 to
        ' 3 leaves the list Nothing and ends in the Catch with False.
        Try
            Dim selectedNodesAry As ArrayList

            Select Case recNo
                Case 1
                    selectedNodesAry = tnc1
                Case 2
                    selectedNodesAry = tnc2
                Case 3
                    selectedNodesAry = tnc3
            End Select

            For Each tnd As TreeNode In selectedNodesAry
                Me.TreeView1.Nodes.Add(tnd)
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Group lists for records 1 to 3, filled while makeTreeView builds the nodes; they hold every
    ''' node of a group, hidden or shown, for InsertNodes and SaveInfo.
    ''' </summary>
    Private tnc1 As ArrayList = New ArrayList
    Private tnc2 As ArrayList = New ArrayList
    Private tnc3 As ArrayList = New ArrayList
    ''' <summary>
    ''' Adds the node to the list of each record whose keyword its name starts with, so a name that
    ''' matches two keywords lands in both lists.
    ''' </summary>
    Private Function GetKeywordCollection(ByVal node As TreeNode) As Boolean
        Try
            For i As Integer = 1 To hKeyword.Count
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

End Class

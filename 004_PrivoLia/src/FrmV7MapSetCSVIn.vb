' Lets the user choose which columns of a CSV import layout are used, and in what order. On load,
' the in/out definition row picked by DataKey gives the default and user import definition files.
' If the user file is missing, it is copied from the default. Two tree views are filled from it:
' TreeView1 holds the columns in the layout in CSV order, and TreeView2 holds the unused ones.
' Buttons, double-clicks and drag-and-drop move nodes within or between the lists, and each move
' sets ChangeFlg. SaveInfo writes usage and order back through clsInputXml, and closing with
' unsaved changes offers to save first.
Imports System
Imports System.Collections
Imports System.Linq
Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa.clsDBengine
Imports IT2logger.clsLogger
Imports GarleDex.clsScreenCtl
Imports System.Data.SqlClient
Imports TelteVik.clsDBclass

''' <summary>
''' Nodes are identified by their text: makeTreeView builds them from item names, and SaveInfo looks
''' each column up again by that text. Image index 1 on a node marks a mandatory column, and every
''' path that would move a node out of TreeView1 checks it.
''' </summary>
Public Class FrmV7MapSetCSVIn
    Inherits System.Windows.Forms.Form

    '==========================================
    ' メンバー変数
    '==========================================
    Const IMAGE_RED As Integer = 1
    Const IMAGE_BLUE As Integer = 2
    Const IMAGE_BLACK As Integer = 3

    ''' <summary>
    ''' Shared context passed in by the caller; it supplies the database control, chain and user
    ''' codes, the XML directory, the OEM flag and the history logger used below.
    ''' </summary>
    Dim info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Key passed to IOxml.getInOutDefineDr in OnLoad to pick the definition row for this screen.
    ''' </summary>
    Dim DataKey As String
    Dim DataTypeName As String              '入出力データ(入力、出力)名（表示用）
    Dim scr As GarleDex.clsScreenCtl

    Const DISPLAY_ID As String = "DISP_mapV7SetCSV"
    Private DISPLAY_NAME As String = "mapSetCSV"

    Dim DataKeyAryLst As ArrayList
    Dim IOxml As clsInOutXml                '入力定義ファイル操作クラス
    Dim IoDr As DataRow                     '入力・出力定義データロウ
    Dim ixml As clsInputXml                 'インポートファイル定義操作クラス
    Dim dataName As String
    Dim InputUserFile As String             'インポートファイル定義ユーザパス
    Dim InputDefaultFile As String          'インポートファイル定義デフォルトパス
    Dim tmpDr() As DataRow                  'ユーザ設定時　ユーザ設定ファイル保存用DataRow
    ''' <summary>
    ''' Maps each item name to its CSV number. Rebuilt on every makeTreeView call, so a duplicate
    ''' name makes Hashtable.Add throw during the build.
    ''' </summary>
    Dim DataNameHash As Hashtable
    ''' <summary>
    ''' Set True by every successful move between or within the lists. Cleared by makeTreeView and
    ''' after a save. OnClosing reads it to decide whether to offer a save.
    ''' </summary>
    Dim ChangeFlg As Boolean = False        '情報が変更されたか？


    '==========================================
    ' コンストラクタ（入出力設定画面から）
    '     CSV入力のレイアウト設定
    ' < 引数 > paraInfo : clsShareInfo
    '==========================================
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        ' Only stores its arguments. All file reading and screen setup is deferred to OnLoad, so
        ' both values must be valid by the time the form is shown.
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ''''''''''''''''''''''''''''''''

        info = paraInfo
        DataKey = paraDataKey

    End Sub

#Region " 起動時処理 "
    '==========================================
    ' 起動時処理
    '==========================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Order matters here: scr must exist before the title and control properties are set.
        ' IOxml and IoDr must be ready before makeTreeView, which reads the definition file names
        ' from IoDr.
        Try
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)

            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'OEM対応
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Icon, Me.BackgroundImage, Panel1)
                ToolBar1.ImageList = oemImageList
                ToolBarButton1.ImageIndex = 0
            End If

            '入出力設定定義ファイル操作
            IOxml = New clsInOutXml
            ' Without the in/out definition file nothing else can be located, so the form closes
            ' and the rest of loading is skipped.
            If IOxml.initReadXml(info.DIR_CHAIN_XML) = False Then
                MsgBox(vbCrLf & "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If

            '入出力定義DataRow　データ設定
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            ' From here on, message boxes that use DISPLAY_NAME show the full title, including the
            ' data name and the input label.
            DISPLAY_NAME = Me.Text

            '画面レイアウト設定
            scr.setSimpleObjectProperty(lblTiTle)
            scr.setSimpleObjectProperty(lblexp)
            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)

            info.setProcHistory(Me.Text, "画面表示", 0)

            'ツリービュー初期化
            If makeTreeView() = False Then
                Me.Dispose()
            End If

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds both lists from the user import definition file and returns False on any failure.
    ''' It is called on load, by the clear button and after a reset. Because it clears the trees and
    ''' ChangeFlg, any call discards unsaved edits.
    ''' </summary>
    Private Function makeTreeView() As Boolean
        Dim CsvDtList As ArrayList
        Dim tmpStr As String
        Dim tmpMust As Integer          '0:任意 1:必須
        Dim tmpYou As Integer           '0:利用無し 1:利用あり
        Dim TreeNod As TreeNode

        Dim itemDr As DataRow

        Try
            CsvDtList = New ArrayList
            ' Resetting both trees, the name map and ChangeFlg lets this method serve as a full
            ' reload, not only as first-time setup.
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()
            TreeNod = New TreeNode
            DataNameHash = New Hashtable
            tmpDr = Nothing
            ChangeFlg = False

            InputDefaultFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUserFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            'ユーザCSV入力定義ファイルがない場合はデフォルトから作成
            If System.IO.File.Exists(InputUserFile) = False Then
                System.IO.File.Copy(InputDefaultFile, InputUserFile)
            End If
            '入力定義ファイル操作クラス呼び出し
            ixml = New clsInputXml(InputUserFile)
            'エクスポート定義ファイル　ユーザ　存在チェック
            If ixml.initInputXml() = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            'ユーザ指定CSV順序で読み込んだXMLの中身を取得
            CsvDtList = ixml.getUserSetCsvNo

            'CSV入力レイアウトのノード作成
            For i As Integer = 0 To CsvDtList.Count - 1
                '項目情報取得
                ixml.getColumnDataRow(itemDr, CInt(CsvDtList.Item(i)))
                '項目名称取得
                tmpStr = ixml.getItemName(itemDr)
                '利用状態取得
                tmpYou = ixml.getUserUsed(itemDr)
                '必須項目状態取得
                tmpMust = ixml.getItemMust(itemDr)

                TreeNod = New TreeNode()

                ' A repeated item name throws here, and the Catch below turns that into an error
                ' message and a False result.
                DataNameHash.Add(tmpStr, CsvDtList.Item(i))
                'ノード設定
                If tmpMust = 1 Then
                    TreeNod.ImageIndex = 1
                    TreeNod.SelectedImageIndex = 1
                    TreeNod.Text = tmpStr
                    TreeView1.Nodes.Add(TreeNod)
                Else
                    If tmpYou = 0 Then
                        TreeNod.ImageIndex = 2
                        TreeNod.SelectedImageIndex = 2
                        TreeNod.Text = tmpStr
                        TreeView2.Nodes.Add(TreeNod)
                    Else
                        TreeNod.ImageIndex = 2
                        TreeNod.SelectedImageIndex = 2
                        TreeNod.Text = tmpStr
                        TreeView1.Nodes.Add(TreeNod)
                    End If
                End If

            Next
            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function
#End Region

#Region "CSV入力レイアウト　操作群"
    ''' <summary>
    ''' Moves the selected node out of the layout unless it carries the mandatory image. With no
    ''' node selected, the resulting exception ends up in the message box.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Dim ExceptionNode As TreeNode

        Try
            If TreeView1.SelectedNode.ImageIndex = 1 Then
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
            Else
                ExceptionNode = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(ExceptionNode)
                TreeView2.Nodes.Add(ExceptionNode)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' No mandatory check is needed here, because a node with image 1 never reaches TreeView2:
    ''' makeTreeView puts it in TreeView1, and every move into TreeView2 rejects it.
    ''' </summary>
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick
        Dim ExceptionNode As TreeNode

        Try
            ExceptionNode = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(ExceptionNode)
            TreeView1.Nodes.Add(ExceptionNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same move as the TreeView1 double-click, but reached from the button, so an empty selection
    ''' is reported first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Dim ExceptionNode As TreeNode

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            If TreeView1.SelectedNode.ImageIndex = 1 Then
                MsgBox(TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
            Else
                ExceptionNode = TreeView1.SelectedNode
                TreeView1.Nodes.Remove(ExceptionNode)
                TreeView2.Nodes.Add(ExceptionNode)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the selected unused column at the end of the layout, after all columns already in
    ''' TreeView1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Dim ExceptionNode As TreeNode

        Try
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            ExceptionNode = TreeView2.SelectedNode
            TreeView2.Nodes.Remove(ExceptionNode)
            TreeView1.Nodes.Add(ExceptionNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up by removing it and reinserting it one index lower. For
    ''' example, a node at index 3 is reinserted at index 2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim ExceptionNode As TreeNode
        Dim ToNum As Integer

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            ExceptionNode = TreeView1.SelectedNode
            ToNum = TreeView1.Nodes.IndexOf(ExceptionNode)
            If ToNum = 0 Then
                MsgBox("これより上へ設定できません")
            Else
                TreeView1.Nodes.Remove(ExceptionNode)
                TreeView1.Nodes.Insert(ToNum - 1, ExceptionNode)
                ' Reselecting the moved node keeps it highlighted, so repeated presses keep moving
                ' the same column.
                TreeView1.SelectedNode = ExceptionNode
                ChangeFlg = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Inserting at ToNum + 1 after the removal puts the node one place down. For example, in five
    ''' nodes, the one at index 2 is removed, leaving four, and reinserted at index 3.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Dim ExceptionNode As TreeNode
        Dim ToNum As Integer

        Try
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            ExceptionNode = TreeView1.SelectedNode
            ToNum = TreeView1.Nodes.IndexOf(ExceptionNode)
            ' The last node cannot move down. The button may still be enabled when the list has
            ' one node, because AfterSelect tests index 0 first.
            If ToNum = (TreeView1.Nodes.Count - 1) Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If
            TreeView1.Nodes.Remove(ExceptionNode)
            TreeView1.Nodes.Insert(ToNum + 1, ExceptionNode)
            TreeView1.SelectedNode = ExceptionNode
            ChangeFlg = True
        Catch ex As Exception
        End Try
    End Sub

    'treeのアイテムドラッグ
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        ' Starts a move drag that carries the TreeNode itself. The drop handlers check for that
        ' data format before using it.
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

    '入力レイアウトドロップした時
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Dim ptClient As Point
        Dim ptTarget As TreeNode
        Dim myTreeNode As TreeNode
        Dim tmpAfterNodeIndex As Integer

        Try
            If (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) = True) Then
                ptClient = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                ptTarget = CType(sender, TreeView).GetNodeAt(ptClient)
                myTreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                tmpAfterNodeIndex = 0
                'ドラッグ先の位置指定
                tmpAfterNodeIndex = TreeView1.Nodes.IndexOf(ptTarget)
                TreeView2.Nodes.Remove(myTreeNode)
                ' IndexOf gives -1 when there is no node under the drop point. An index of 0
                ' or more inserts before the target node; a drop on empty space appends at
                ' the end.
                If tmpAfterNodeIndex >= 0 Then
                    TreeView1.Nodes.Insert(tmpAfterNodeIndex, myTreeNode)
                Else
                    TreeView1.Nodes.Add(myTreeNode)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Drop handler for TreeView2, the unused list. A mandatory node is refused here, which keeps
    ''' mandatory columns in the layout.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Dim ptClient As Point
        Dim ptTarget As TreeNode
        Dim myTreeNode As TreeNode
        Dim tmpAfterNodeIndex As Integer

        Try
            If (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) = True) Then
                ptClient = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                ptTarget = CType(sender, TreeView).GetNodeAt(ptClient)
                myTreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                If myTreeNode.ImageIndex = 1 Then
                    MsgBox(myTreeNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", MsgBoxStyle.Exclamation, Me.Text)
                Else
                    tmpAfterNodeIndex = 0
                    'ドラッグ先の位置指定
                    tmpAfterNodeIndex = TreeView2.Nodes.IndexOf(ptTarget)
                    TreeView1.Nodes.Remove(myTreeNode)
                    ' A drop on empty space appends at the end.
                    If tmpAfterNodeIndex >= 0 Then
                        TreeView2.Nodes.Insert(tmpAfterNodeIndex, myTreeNode)
                    Else
                        TreeView2.Nodes.Add(myTreeNode)
                    End If
                    ChangeFlg = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    '移動だけどコピー
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' Always allows a move on entering, whatever is dragged. Unrelated data is filtered
            ' out later by the format check in the DragDrop handlers.
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub

    '移動だけどコピー
    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter
        Try
            e.Effect = DragDropEffects.Move
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enables the up and down buttons from the selected node's position. For example, in a list of
    ''' four nodes, index 0 disables up only, index 3 disables down only, and indexes 1 and 2 enable
    ''' both.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim ExceptionNode As TreeNode
        Dim ToNum As Integer

        Try
            ExceptionNode = TreeView1.SelectedNode
            ToNum = TreeView1.Nodes.IndexOf(ExceptionNode)
            If ToNum = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf ToNum = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    'ToolBarのボタンを押すとイベント発生
#End Region

    ''' <summary>
    ''' Closes the form. Any unsaved change is then handled by OnClosing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        '一覧へ戻る
        Try
            Me.Close()

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the user definition file with the default and rebuilds. makeTreeView creates a
    ''' new clsInputXml on the copied file, so the lists show the default layout. ChangeFlg is
    ''' cleared, so closing afterwards does not prompt.
    ''' </summary>
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        '入力定義ファイルを初期化
        Try
            If MsgBox("設定情報を導入時の状態に戻します。" & vbCrLf & "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                System.IO.File.Copy(InputDefaultFile, InputUserFile, True)
                If makeTreeView() = False Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on the button's Tag. "CLR" rebuilds from the user file, returning to the last
    ''' saved state. "REC" saves and clears ChangeFlg.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            Select Case e.Button.Tag
                Case "CLR"
                    'クリアボタンが押されたら（取消）
                    If MsgBox("変更内容は無効となりますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        If makeTreeView() = False Then
                            Me.Close()
                        End If
                    End If
                Case "REC"
                    '保存ボタンが押されたら（保存）
                    If MsgBox("変更内容を保存しますが、よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                        SaveInfo()
                        ChangeFlg = False
                    End If
            End Select
        Catch ex As Exception
            ' A save that throws ends up here and the form closes. Since ChangeFlg is still True
            ' then, OnClosing asks again whether to save.
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes every column's usage flag and CSV number back to the user definition file. Columns in
    ''' TreeView1 are numbered first, then columns in TreeView2. Exceptions go to the caller, which
    ''' shows the message.
    ''' </summary>
    Private Sub SaveInfo()
        '設定を保存する
        Dim myDr As DataRow
        Dim tmpNum As Integer

        Try
            ' tmpNum counts the TreeView1 nodes so that TreeView2 numbering continues after them.
            ' For example, three layout columns get 1, 2 and 3, tmpNum reaches 4, and two unused
            ' columns get 4 and 5.
            tmpNum = 1
            Me.Cursor = Cursors.WaitCursor

            'レイアウトに設定を保存
            For Each myNode As TreeNode In TreeView1.Nodes
                ixml.getColumnDataRow(myDr, myNode.Text)
                ixml.setUserUsed(myDr, 1)
                ixml.setCsvNo(myDr, myNode.Index + 1)
                tmpNum = tmpNum + 1
            Next

            For Each myNode As TreeNode In TreeView2.Nodes
                ixml.getColumnDataRow(myDr, myNode.Text)
                ixml.setUserUsed(myDr, 0)
                ixml.setCsvNo(myDr, tmpNum)
                tmpNum = tmpNum + 1
            Next

            ' Changes made through ixml are only written to the user file by this call.
            ixml.SetXmlSave()

            Me.Cursor = Cursors.Default

            MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save before closing, but only when ChangeFlg is set.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            '閉じるときに保存されていないデータが無いかどうか判定
            If ChangeFlg = True Then
                ' Answering No closes without saving. A failed save cancels the close.
                If MsgBox("設定が変更されています" & vbCrLf & "設定を保存しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    SaveInfo()
                End If
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try
    End Sub

#Region " ファンクションキー押下処理 "

    ''' <summary>
    ''' Intercepts function keys. F4, F5, F6 and F10 are consumed without action, F12 closes the
    ''' form, and every other key goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is switched off while a key is handled here, and the Finally block always
            ' turns it back on, including after an early Return.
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
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try

    End Function

#End Region

End Class

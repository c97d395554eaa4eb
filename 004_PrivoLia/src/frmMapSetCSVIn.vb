' Lets the user choose which items make up a CSV input layout, and in what order, using two tree
' lists. TreeView1 holds the items in the layout in column order, and TreeView2 holds the items
' left out. OnLoad reads the input/output definition for DataKey, then makeTreeView loads the user
' item XML (copied from the default file on first use) and places each item in a list by its
' required and used flags. Buttons, double-clicks and drag-and-drop move nodes and set ChangeFlg.
' SaveInfo writes the used flags and CSV numbers back to the XML, and closing with ChangeFlg set
' offers to save first.
Imports IT2ShareInfo
Imports GarleDex
Imports System.ComponentModel

Public Class frmMapSetCSVIn
    Inherits System.Windows.Forms.Form
#Region "宣言"
    ''' <summary>
    ''' Node image indexes: makeTreeView gives required items index 1, and each handler that takes
    ''' nodes out of TreeView1 refuses any node whose ImageIndex equals IMAGE_RED.
    ''' </summary>
    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    Private info As clsShareInfo
    Private DataKey As String 'データ選択画面からもらう識別キー
    Private DataTypeName As String
    Private scr As clsScreenCtl
    ''' <summary>
    ''' Names the screen definition file DISP_mapSetCSV.xml under DIR_CHAIN_XML, which OnLoad passes
    ''' to initScreen.
    ''' </summary>
    Private Const DISPLAY_ID As String = "DISP_mapSetCSV"
    ''' <summary>
    ''' Caption for message boxes; OnLoad replaces it with the full window title once that is built.
    ''' </summary>
    Private DISPLAY_NAME As String = "mapSetCSV"
    Private DataKeyAryLst As ArrayList
    Private IOxml As clsInOutXml
    ''' <summary>
    ''' Definition row for DataKey, passed to getInOutDefineDr in OnLoad; makeTreeView reads the
    ''' default and user file names from it.
    ''' </summary>
    Private IoDr As DataRow
    Private ixml As clsInputXml
    Private dataName As String
    ''' <summary>
    ''' Set by makeTreeView: the user file is the one loaded and saved, and the default file is
    ''' copied over it on first use and on reset.
    ''' </summary>
    Private InputUserFile As String
    Private InputDefaultFile As String
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Maps item name to the CSV number read from the file; rebuilt on every makeTreeView call.
    ''' </summary>
    Private DataNameHash As Hashtable
    ''' <summary>
    ''' True after any move since the last load, reload or save; OnClosing checks it.
    ''' </summary>
    Private ChangeFlg As Boolean = False
#End Region
    ''' <summary>
    ''' Only stores the shared info and key; the files are not read until OnLoad.
    ''' </summary>
    Public Sub New(ByVal paraInfo As clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        info = paraInfo
        DataKey = paraDataKey
    End Sub

#Region "初期処理関連"
    ''' <summary>
    ''' 画面表示初期処理
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Try
            '初期設定
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' The screen control must be initialised from the XML before the OEM settings and
            ' setSimpleObjectProperty calls below.
            scr.initScreen(System.IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            'OEM対応
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If
            IOxml = New clsInOutXml()
            ' Without the input/output definitions there is no data row to work from, so the form
            ' closes at once.
            If IOxml.initReadXml((info.DIR_CHAIN_XML)) = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & _
                "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 1)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "入力"
            ' For example, a screen title T and data name D give "T【D】【入力】".
            Me.Text = scr.getMyTitle() & "【" & dataName & "】【" & DataTypeName & "】"
            DISPLAY_NAME = Me.Text
            '表示内容
            scr.setSimpleObjectProperty(lblTiTle)
            scr.setSimpleObjectProperty(lblexp)
            scr.setSimpleObjectProperty(lblL)
            scr.setSimpleObjectProperty(lblR)
            scr.setSimpleObjectProperty(btnDown)
            scr.setSimpleObjectProperty(btnToL)
            scr.setSimpleObjectProperty(btnToR)
            scr.setSimpleObjectProperty(btnUp)
            info.setProcHistory(Me.Text, "画面表示", 0)
            ' makeTreeView has already shown its own message when it returns False.
            If makeTreeView() = False Then
                Me.Dispose()
            End If
        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                  MsgBoxStyle.Exclamation, DISPLAY_NAME)
            Me.Close()
        End Try
    End Sub
#End Region
    'ツリー作成
    Private Function makeTreeView() As Boolean
        Dim aryLst As ArrayList
        Dim myNode As TreeNode
        Dim pointDr As DataRow
        Dim csvDataName As String
        Dim userUsed As Integer
        Dim userMust As Integer
        Try
            aryLst = New ArrayList
            ' Clearing both trees and resetting DataNameHash, tmpDr and ChangeFlg lets the same
            ' method serve first load, the 取消 reload and the 初期化 reset.
            Me.TreeView1.Nodes.Clear()
            Me.TreeView2.Nodes.Clear()
            myNode = New TreeNode()
            DataNameHash = New Hashtable
            tmpDr = Nothing
            ChangeFlg = False
            InputDefaultFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUserFile = System.IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))
            ' The user file is created from the default only when missing, so existing user
            ' settings are kept; Copy without overwrite is reached only in that case.
            If System.IO.File.Exists(InputUserFile) = False Then
                System.IO.File.Copy(InputDefaultFile, InputUserFile)
            End If
            ixml = New clsInputXml(InputUserFile)
            If ixml.initInputXml = False Then
                MsgBox("画面起動に失敗しました" & vbCrLf & _
                "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If
            ' Nodes are added in the order of this list, so the initial TreeView1 order follows
            ' it.
            aryLst = ixml.getUserSetCsvNo
            For i As Integer = 0 To aryLst.Count - 1
                Call ixml.getColumnDataRow(pointDr, CInt(aryLst(i)))
                csvDataName = ixml.getItemName(pointDr)
                userUsed = ixml.getUserUsed(pointDr)
                userMust = ixml.getItemMust(pointDr)
                myNode = New TreeNode()
                ' A duplicate item name makes Hashtable.Add throw; the catch below reports it and
                ' returns False.
                DataNameHash.Add(csvDataName, aryLst(i))
                ' A required item always goes to TreeView1 in red. Otherwise a used item (userUsed
                ' not 0) goes to TreeView1 and an unused one to TreeView2, both blue; e.g. must=0,
                ' used=1 gives a blue node in TreeView1.
                If userMust = 1 Then
                    myNode.ImageIndex = 1 ' 赤
                    myNode.SelectedImageIndex = 1
                    myNode.Text = csvDataName
                    Me.TreeView1.Nodes.Add(myNode)
                Else
                    If userUsed = 0 Then
                        myNode.ImageIndex = 2 ' 青
                        myNode.SelectedImageIndex = 2
                        myNode.Text = csvDataName
                        Me.TreeView2.Nodes.Add(myNode)
                    Else
                        myNode.ImageIndex = 2 ' 青
                        myNode.SelectedImageIndex = 2
                        myNode.Text = csvDataName
                        Me.TreeView1.Nodes.Add(myNode)
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try
    End Function
    ' TreeView1 ダブルクリック 除外
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Dim myNode As TreeNode
        Try
            If Me.TreeView1.SelectedNode.ImageIndex = IMAGE_RED Then
                MsgBox(Me.TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", _
                  MsgBoxStyle.Exclamation, Me.Text)
            Else
                myNode = Me.TreeView1.SelectedNode
                ' Removing before adding moves the same node object, so its text and image index
                ' travel with it; it is appended at the end of TreeView2.
                Me.TreeView1.Nodes.Remove(myNode)
                Me.TreeView2.Nodes.Add(myNode)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' TreeView2 ダブルクリック 追加
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick
        Dim myNode As TreeNode
        Try
            myNode = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(myNode)
            ' Any node in TreeView2 can be added; it goes to the end of the layout, i.e. the last
            ' CSV column.
            Me.TreeView1.Nodes.Add(myNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' 「除外」ボタン クリック
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Dim myNode As TreeNode
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            ' Same rule as the double-click: required items cannot leave the layout.
            If Me.TreeView1.SelectedNode.ImageIndex = IMAGE_RED Then
                MsgBox(Me.TreeView1.SelectedNode.Text & "は必須項目のためCSVレイアウトから外すことはできません", _
                  MsgBoxStyle.Exclamation, Me.Text)
            Else
            myNode = Me.TreeView1.SelectedNode
                Me.TreeView1.Nodes.Remove(myNode)
                Me.TreeView2.Nodes.Add(myNode)
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' 「追加」ボタン クリック
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Dim myNode As TreeNode
        Try
            If IsNothing(Me.TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            myNode = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(myNode)
            Me.TreeView1.Nodes.Add(myNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' 「上へ」ボタン クリック
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Dim myNode As TreeNode
        Dim topNodeIndex As Integer
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            myNode = Me.TreeView1.SelectedNode
            ' Position among TreeView1's top-level nodes, which is the CSV column order SaveInfo
            ' writes.
            topNodeIndex = Me.TreeView1.Nodes.IndexOf(myNode)
            If topNodeIndex = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(myNode)
            ' Reinserting at one less moves the node up one place; e.g. a node at index 2 is
            ' removed and inserted at 1, swapping with its former neighbour.
            Me.TreeView1.Nodes.Insert(topNodeIndex - 1, myNode)
            ' Reselecting keeps the node highlighted and fires AfterSelect, which updates the
            ' up/down buttons.
            Me.TreeView1.SelectedNode = myNode
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub
    ' 「下へ」ボタン クリック
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDown.Click
        Dim myNode As TreeNode
        Dim topNodeIndex As Integer
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            myNode = Me.TreeView1.SelectedNode
            topNodeIndex = Me.TreeView1.Nodes.IndexOf(myNode)
            ' The last index is Count - 1; a node already there cannot move down.
            If topNodeIndex = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(myNode)
            ' For example, a node at index 1 of 4 is removed and reinserted at 2.
            Me.TreeView1.Nodes.Insert(topNodeIndex + 1, myNode)
            Me.TreeView1.SelectedNode = myNode
            ChangeFlg = True
        Catch ex As Exception

        End Try
    End Sub
    ' TreeView1 ドラッグ
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Try
            ' The node itself is the drag data; the DragDrop handlers read it back by the TreeNode
            ' type name.
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' TreeView2 ドラッグ
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag
        Try
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' TreeView1 ドロップ
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim pt As Point
                Dim dragitem As TreeNode
                Dim targetitem As TreeNode
                ' Drop coordinates are in screen space, so they are converted to the tree's client
                ' space before looking up the node under the pointer.
                pt = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                targetitem = CType(sender, TreeView).GetNodeAt(pt)
                dragitem = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim insertIndex As Integer = 0
                ' When the drop lands on empty space, GetNodeAt gives Nothing and IndexOf returns
                ' -1, so the node is appended instead of inserted.
                insertIndex = Me.TreeView1.Nodes.IndexOf(targetitem)
                Me.TreeView2.Nodes.Remove(dragitem)
                If insertIndex >= 0 Then
                    Me.TreeView1.Nodes.Insert(insertIndex, dragitem)
                Else
                    Me.TreeView1.Nodes.Add(dragitem)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    ' TreeView2 ドロップ
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim pt As Point
                Dim dragitem As TreeNode
                Dim targetitem As TreeNode
                pt = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                targetitem = CType(sender, TreeView).GetNodeAt(pt)
                dragitem = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                ' The required-item check is only needed here, since dropping onto TreeView1 only
                ' ever adds to the layout.
                If dragitem.ImageIndex = IMAGE_RED Then
                    MsgBox(dragitem.Text & "は必須項目のためCSVレイアウトから外すことはできません", _
                      MsgBoxStyle.Exclamation, Me.Text)
                Else
                Dim insertIndex As Integer = 0
                ' The node is inserted before the node it was dropped on, or appended when dropped
                ' below the last node.
                insertIndex = Me.TreeView2.Nodes.IndexOf(targetitem)
                Me.TreeView1.Nodes.Remove(dragitem)
                    If insertIndex >= 0 Then
                        Me.TreeView2.Nodes.Insert(insertIndex, dragitem)
                    Else
                        Me.TreeView2.Nodes.Add(dragitem)
                    End If
                    ChangeFlg = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    ' TreeView1 カーソル
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        Try
            ' ItemDrag offers only Move, so setting Move on entry is what lets the drop happen.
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
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim myNode As TreeNode
            Dim topNodeIndex As Integer
            myNode = Me.TreeView1.SelectedNode
            topNodeIndex = Me.TreeView1.Nodes.IndexOf(myNode)
            ' Index 0 is tested first, so with a single node Up is disabled and Down stays
            ' enabled; btnDown_Click then refuses with its own message.
            If topNodeIndex = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf topNodeIndex = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ' 「閉じる」ボタン クリック
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            ' Close runs OnClosing, which may offer to save unsaved moves.
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                  MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    ' 「初期化」ボタン クリック
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Try
            If MsgBox("設定情報を導入時の状態に戻します。" & vbCrLf & _
                      "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                ' Overwrites the user file with the default, so saved settings are lost before the
                ' trees are rebuilt; makeTreeView also clears ChangeFlg.
                System.IO.File.Copy(InputDefaultFile, InputUserFile, True)
                If makeTreeView() = False Then
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                  MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
    ' 「保存・取消」ボタン クリック
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            ' The button Tag chooses the action: CLR discards and REC saves.
            Select Case e.Button.Tag
                Case "CLR"
                    If MsgBox("変更内容は無効となりますが、よろしいですか？", _
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        ' Rebuilds from the user file as last saved, so only unsaved moves are
                        ' discarded.
                        If makeTreeView() = False Then
                            Me.Close()
                        End If
                    End If
                Case "REC"
                    If MsgBox("変更内容を保存しますが、よろしいですか？", _
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        ' If SaveInfo throws, ChangeFlg stays True, the catch below closes the
                        ' form, and OnClosing then asks to save again.
                        Call SaveInfo()
                        ChangeFlg = False
                    End If
            End Select
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub
    Private Sub SaveInfo()
        Dim pointDr1 As DataRow
        Dim insertNo As Integer
        Try
            ' insertNo runs across both loops, so items left out are numbered after all items in
            ' the layout.
            insertNo = 1
            Me.Cursor = Cursors.WaitCursor
            For Each chilNode As TreeNode In Me.TreeView1.Nodes
                ' Rows are looked up here by item name (node text), while makeTreeView looked them
                ' up by CSV number.
                Call ixml.getColumnDataRow(pointDr1, chilNode.Text)
                Call ixml.setUserUsed(pointDr1, 1)
                ' In this loop Index + 1 equals insertNo; e.g. three layout nodes get 1, 2 and 3,
                ' insertNo ends at 4, and TreeView2 nodes continue from 4.
                Call ixml.setCsvNo(pointDr1, chilNode.Index + 1)
                insertNo += 1
            Next
            For Each chilNode As TreeNode In Me.TreeView2.Nodes
                Call ixml.getColumnDataRow(pointDr1, chilNode.Text)
                Call ixml.setUserUsed(pointDr1, 0)
                Call ixml.setCsvNo(pointDr1, insertNo)
                insertNo += 1
            Next
            ' Nothing is written to the user file until this call; the loops above only change the
            ' loaded rows.
            Call ixml.SetXmlSave()
            Me.Cursor = Cursors.Default
            MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            ' Errors go to the caller, which shows the message and closes the form or cancels the
            ' close.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Closing by any route offers to save unsaved moves. A failed save cancels the close.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Saving or reloading clears ChangeFlg, so closing right after either asks nothing.
            If ChangeFlg = True Then
                If MsgBox("設定が変更されています" & vbCrLf & _
                          "設定を保存しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    SaveInfo()
                End If
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try
    End Sub
End Class

' Lets the user pick which items of an output definition go into the CSV and in what order, then
' writes that choice back to a per-user XML file. OnLoad finds the output definition for the key
' given to the constructor. makeTreeView then fills two lists from the user file: TreeView1 holds
' items marked in use and TreeView2 holds the rest. Double-clicks, the arrow buttons and drag and
' drop move nodes between the lists or reorder TreeView1, and each of these sets ChangeFlg.
' SaveInfo writes the in-use flags and sequence numbers back through oxml, and closing the form
' offers to save while ChangeFlg is still set.
Imports System.Data.SqlTypes
Imports System.IO
Imports WeldeVio.clsCommon
Imports WeldeVio.clsCommonConst
Imports WeldeVio.clsCommonXml
Imports ZenmeRa.clsDBEngine
Imports TelteVik.clsDBCtl
Imports GarleDex.clsScreenCtl
Imports IT2ShareInfo.clsShareInfo
Imports IT2Logger.clsLogger
Imports PrivoLia.clsOutStorXml
Imports PrivoLia.clsFrmEdiCondition
Imports PrivoLia.clsOutputXml
Imports GarleDex.clsScreenCtl.enumScrButtonType

''' <summary>
''' TreeView1 is the CSV layout, where a node's position becomes its column order on save; TreeView2
''' is the pool of items left out of the CSV.
''' </summary>
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Public Class frmMapSetCSVOut
    Inherits System.Windows.Forms.Form

    '画像定数
    Const IMAGE_RED = 1
    ''' <summary>
    ''' Image list indexes for tree nodes; makeTreeView gives nodes in both lists the same blue
    ''' image.
    ''' </summary>
    Const IMAGE_BLUE = 2
    Const IMAGE_BLACK = 3

    'プライベート変数
    Private info As IT2ShareInfo.clsShareInfo
    ''' <summary>
    ''' Key of the output definition to edit. OnLoad uses it to look up the definition row, and the
    ''' value "PTB" switches makeTreeView to a different item query.
    ''' </summary>
    Private DataKey As String
    Private DataTypeName As String
    Private scr As GarleDex.clsScreenCtl

    'public変数
    Const DISPLAY_ID As String = "DISP_mapSetCSV"    '画面ID　イベントログに使用する
    ''' <summary>
    ''' Not a constant because OnLoad overwrites it with the full window title, so later load-time
    ''' message boxes show the data name.
    ''' </summary>
    Dim DISPLAY_NAME As String = "mapSetCSV"         '画面名　イベントログに使用する

    'IT2DBXML用変数
    Private DataKeyAryLst As ArrayList
    ''' <summary>
    ''' Reader for the input/output definition file; IoDr holds the row it returns for DataKey, and
    ''' the default and user file names come from that row.
    ''' </summary>
    Private IOxml As clsInOutXml
    Private IoDr As System.Data.DataRow
    ''' <summary>
    ''' Wrapper over the per-user XML file. It is created again on every makeTreeView, so a reload
    ''' drops edits that were made in memory but not saved.
    ''' </summary>
    Private oxml As clsOutputXml

    '制御変数
    Private dataName As String
    ''' <summary>
    ''' Full paths of the editable user copy and the shipped default; the default is copied over the
    ''' user file on first use and on reset.
    ''' </summary>
    Private InputUserFile As String
    Private InputDefaultFile As String
    Dim tmpDr() As DataRow
    Dim DataNameHash As Hashtable
    ''' <summary>
    ''' Set by every move or reorder and cleared on reload or a successful save; OnClosing checks it
    ''' to decide whether to offer saving.
    ''' </summary>
    Dim ChangeFlg As Boolean = False

    ''' <summary>
    ''' Only stores the shared info and key. All file reading waits until OnLoad, so a bad key shows
    ''' up only when the form is shown.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo, ByVal paraDataKey As String)
        MyBase.New()

        '≪必須≫
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '≪必須≫
        'InitializeComponent() 呼び出しの後で初期化処理を追加します。
        'シェア情報格納
        info = paraInfo
        'キー情報設定
        DataKey = paraDataKey
    End Sub

    '画面読込時の設定
    '****ON*********************************************************************************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Any exception during setup shows the message with its stack trace and closes the form.
        Try
            '画面の基本設定
            scr = New GarleDex.clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' Screen layout settings come from an XML file named after DISPLAY_ID in the chain XML
            ' directory.
            scr.initScreen(Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'OEM対応 ICON、背景画像の切り替え
            If info.SYSTEM_OEM_FLG = 1 Then     'OEM対応　Y:=1,N:=0
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If

            'キーからlin_map_set＿csvをreadする（更新準備）
            IOxml = New clsInOutXml
            ' Without the input/output definition file nothing can be resolved, so the form closes
            ' before any list is built.
            If Not (IOxml.initReadXml(info.DIR_CHAIN_XML)) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            ' Fills IoDr by reference with the definition row for DataKey; dataName and both file
            ' names are read from that row.
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 2)
            dataName = IOxml.getDataName(IoDr)
            DataTypeName = "出力"

            '**********************************************************************
            '**********ユニークなタイトル*****************************************************
            '      デバッグのためにタイトルにデータ名をつける
            '**********************************************************************
            Me.Text = scr.getMyTitle & "【" & dataName & "】【" & DataTypeName & "】"
            ' From here on the title doubles as the name shown in message boxes, for example
            ' "<screen title>【dataName】【出力】".
            DISPLAY_NAME = Me.Text

            '各コントロールに特性に応じたプロパティを設定
            scr.setSimpleObjectProperty(lblTiTle)   'モード表示部
            scr.setSimpleObjectProperty(lblexp)   '説明表示ラベル
            scr.setSimpleObjectProperty(lblL)   '説明表示ラベル
            scr.setSimpleObjectProperty(lblR)   '説明表示ラベル
            scr.setSimpleObjectProperty(btnDown)  'ボタン 
            scr.setSimpleObjectProperty(btnToL)  'ボタン 
            scr.setSimpleObjectProperty(btnToR)  'ボタン 
            scr.setSimpleObjectProperty(btnUp)  'ボタン 

            ' Records that the screen was shown, using the built title as its name.
            Call info.setProcHistory(Me.Text, "画面表示", 0)

            'ツリーコントロールを作成
            If Not makeTreeView() Then
                ' A failed list build has already shown its own message; the form is then disposed
                ' rather than shown half-filled.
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
    ''' Rebuilds both lists from the user XML file and returns False after showing a message on any
    ''' failure. OnLoad, the CLR button and the reset button all call it, and it clears ChangeFlg
    ''' because the lists again match the file.
    ''' </summary>
    Private Function makeTreeView() As Boolean

        Dim resAryLst As ArrayList
        Dim ItemName As String
        Dim UserUsed As Integer
        Dim Nd As System.Windows.Forms.TreeNode
        Dim Dr1 As DataRow

        Try
            resAryLst = New ArrayList
            Me.TreeView1.Nodes.Clear()
            Me.TreeView2.Nodes.Clear()
            Nd = New TreeNode
            DataNameHash = New Hashtable

            tmpDr = Nothing
            ChangeFlg = False

            InputDefaultFile = Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            InputUserFile = Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            ' Creates the user file from the default on first use, so later edits never touch the
            ' default file.
            If Not File.Exists(InputUserFile) Then
                File.Copy(InputDefaultFile, InputUserFile)
            End If
            oxml = New clsOutputXml(InputUserFile)
            If Not (oxml.initOutputXml) Then
                MsgBox("画面起動に失敗しました" & vbCrLf & "ユーザ定義ファイルが存在しませんでした" & InputUserFile, MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            ' For "PTB" the item numbers come from a separate oxml query; every other key lists
            ' all CSV numbers in the user file.
            If DataKey = "PTB" Then
                resAryLst = oxml.getUserAllCsvNoUserNoSetPlus()
            Else
                resAryLst = oxml.getUserAllCsvNo()
            End If

            ' Each entry is an item number. Its row gives the display name and the in-use flag,
            ' and nodes are added in list order, which makes the file's order the initial column
            ' order.
            For i As Integer = 0 To (resAryLst.Count - 1)
                oxml.getColumnDataRow(Dr1, CInt(resAryLst(i)))
                ItemName = oxml.getItemName(Dr1)
                UserUsed = oxml.getUserUsed(Dr1)
                Nd = New TreeNode
                ' Hashtable.Add throws on a repeated item name; the catch then shows an error and
                ' the method returns False.
                DataNameHash.Add(ItemName, resAryLst(i))
                ' A flag of 0 puts the item in the unused pool and any other value puts it in the
                ' layout, so a flag of 2 also counts as in use.
                If UserUsed = 0 Then
                    Nd.ImageIndex = IMAGE_BLUE
                    Nd.SelectedImageIndex = IMAGE_BLUE
                    Nd.Text = ItemName
                    Me.TreeView2.Nodes.Add(Nd)
                Else
                    Nd.ImageIndex = IMAGE_BLUE
                    Nd.SelectedImageIndex = IMAGE_BLUE
                    Nd.Text = ItemName
                    Me.TreeView1.Nodes.Add(Nd)
                End If
            Next
            makeTreeView = True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            makeTreeView = False
        End Try

    End Function

    ''' <summary>
    ''' Double-clicking a layout item moves it to the end of the unused pool.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView1.SelectedNode
            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView2.Nodes.Add(tmpNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an unused item appends it as the last CSV column.
    ''' </summary>
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick
        Try
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Add(tmpNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected layout item to the end of the unused pool; with no selection it only
    ''' shows a message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToR.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView1.SelectedNode
            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView2.Nodes.Add(tmpNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected unused item to the end of the layout, so it becomes the last column.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToL.Click
        Try
            If IsNothing(Me.TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView2.SelectedNode
            Me.TreeView2.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Add(tmpNode)
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected layout item up one place: an item at index 3 is removed and put back at
    ''' index 2. The first item cannot move, and any error here is silently ignored.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView1.SelectedNode
            Dim tmpInt As Integer
            tmpInt = Me.TreeView1.Nodes.IndexOf(tmpNode)
            If tmpInt = 0 Then
                MsgBox("これより上へ設定できません")
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Insert(tmpInt - 1, tmpNode)
            ' Reselecting the node keeps it highlighted for repeated clicks and runs AfterSelect,
            ' which updates the button states.
            Me.TreeView1.SelectedNode = tmpNode
            ChangeFlg = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected layout item down one place; the last item cannot move. With a single item
    ''' its index 0 is also the last index, so the click only shows the message.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If IsNothing(Me.TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Exit Sub
            End If
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView1.SelectedNode
            Dim tmpInt As Integer
            tmpInt = Me.TreeView1.Nodes.IndexOf(tmpNode)
            If tmpInt = Me.TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Exit Sub
            End If
            Me.TreeView1.Nodes.Remove(tmpNode)
            Me.TreeView1.Nodes.Insert(tmpInt + 1, tmpNode)
            Me.TreeView1.SelectedNode = tmpNode
            ChangeFlg = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts a move-drag carrying the TreeNode itself; the drop handlers read it back by its type
    ''' name.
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
    ''' Drop onto the layout: the node is taken out of the unused pool and placed where it was
    ''' dropped.
    ''' </summary>
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim tv1 As TreeView = CType(sender, TreeView)
                Dim nd As TreeNode
                Dim pt As System.Drawing.Point = tv1.PointToClient( _
                    New System.Drawing.Point(e.X, e.Y))
                Dim tmpnd As TreeNode = tv1.GetNodeAt(pt)
                nd = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), _
                    TreeNode)
                Dim n1 As Integer = 0
                ' IndexOf returns -1 when no node is under the drop point. That case appends to
                ' the end; any other target inserts the node before the target.
                n1 = TreeView1.Nodes.IndexOf(tmpnd)
                ' The node must leave the other tree before it is inserted here.
                Me.TreeView2.Nodes.Remove(nd)
                If n1 >= 0 Then
                    Me.TreeView1.Nodes.Insert(n1, nd)
                Else
                    Me.TreeView1.Nodes.Add(nd)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Drop onto the unused pool, mirroring the layout drop handler.
    ''' </summary>
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim tv1 As TreeView = CType(sender, TreeView)
                Dim nd As TreeNode
                Dim pt As System.Drawing.Point = tv1.PointToClient( _
                    New System.Drawing.Point(e.X, e.Y))
                Dim tmpnd As TreeNode = tv1.GetNodeAt(pt)
                nd = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), _
                    TreeNode)
                Dim n1 As Integer = 0
                n1 = TreeView2.Nodes.IndexOf(tmpnd)
                ' Same rule as the layout list. A drop on empty space appends, and the node is
                ' removed from the layout list first.
                Me.TreeView1.Nodes.Remove(nd)
                If n1 >= 0 Then
                    Me.TreeView2.Nodes.Insert(n1, nd)
                Else
                    Me.TreeView2.Nodes.Add(nd)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Always reports a move so either tree accepts any drag; the drop handlers check that the data
    ''' is a TreeNode.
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
    ''' Enables up/down to match the selected position. The first test wins, so a one-item list
    ''' disables only Up, for index 0 = Count - 1.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            Dim tmpNode As System.Windows.Forms.TreeNode
            tmpNode = Me.TreeView1.SelectedNode
            Dim tmpInt As Integer
            tmpInt = Me.TreeView1.Nodes.IndexOf(tmpNode)
            If tmpInt = 0 Then
                Me.btnUp.Enabled = False
                Me.btnDown.Enabled = True
            ElseIf tmpInt = Me.TreeView1.Nodes.Count - 1 Then
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = False
            Else
                Me.btnUp.Enabled = True
                Me.btnDown.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Closing runs OnClosing, which offers to save unsaved changes.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf _
                   & ex.Message & vbCrLf _
                   & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Reset: after a Yes, overwrites the user file with the default and rebuilds both lists. The
    ''' edits saved so far are lost, and any other answer does nothing.
    ''' </summary>
    Private Sub ToolBar3_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick
        Try
            If MsgBox( _
                "設定情報を導入時の状態に戻します。" & vbCrLf & _
                "設定情報を元に戻すことは出来なくなりますが、よろしいですか？" _
                , MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
            Else
                File.Copy(InputDefaultFile, InputUserFile, True)
                If Not makeTreeView() Then
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & vbCrLf _
            & ex.Message & vbCrLf _
            & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Buttons are told apart by Tag. CLR reloads from the user file and drops unsaved changes; REC
    ''' saves.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try

            Select Case e.Button.Tag
                Case "CLR"

                    If MsgBox("変更内容は無効となりますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        If Not makeTreeView() Then
                            Me.Close()
                        End If
                    End If

                Case "REC"
                    If MsgBox("変更内容を保存しますが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        ' A failed save (an empty layout) leaves ChangeFlg set so the close prompt
                        ' still appears.
                        If Not SaveInfo() Then Exit Sub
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
    ''' Writes both lists back into the user XML file and returns False only when the layout is
    ''' empty. Any other exception goes back to the caller, whose handler shows it and closes the
    ''' form or cancels the close.
    ''' </summary>
    Private Function SaveInfo() As Boolean
        Dim sTreeNode As TreeNode
        Dim i As Integer
        Dim Dr1 As DataRow

        Try
            i = 1

            Me.Cursor = Cursors.WaitCursor
            Dim root = False

            ' Only checks whether the layout has at least one node.
            For Each sTreeNode In Me.TreeView1.Nodes
                root = True
                Exit For
            Next

            If root = False Then   'CSVレイアウトが空の場合は保存しない
                Me.Cursor = Cursors.Default
                MsgBox("CSVレイアウトが１個も設定されていません。" & vbCrLf & _
                "１個以上設定する必要があります", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If


            ' Layout items get flag 1 and a sequence number of their position plus one. Rows are
            ' found by the node text, which is the item name.
            For Each group As System.Windows.Forms.TreeNode In _
                             Me.TreeView1.Nodes
                oxml.getColumnDataRow(Dr1, group.Text)
                oxml.setUserUsed(Dr1, 1)
                oxml.setCsvNo(Dr1, group.Index + 1)
                ' After the layout loop, i is one more than the layout count: with 3 layout items
                ' i is 4, so unused items are numbered 4, 5 and so on.
                i += 1
            Next
            For Each group As System.Windows.Forms.TreeNode In _
                             Me.TreeView2.Nodes
                oxml.getColumnDataRow(Dr1, group.Text)
                oxml.setUserUsed(Dr1, 0)
                oxml.setCsvNo(Dr1, i)
                i += 1
            Next
            ' Saving happens only after every row has been updated, so an exception in the loops
            ' leaves the file unchanged.
            oxml.SetXmlSave
            Me.Cursor = Cursors.Default

            MsgBox("設定が完了いたしました" _
                            , MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, Me.Text)
            Return True
        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' When changes are unsaved, asks whether to save. A failed or throwing save cancels the close;
    ''' answering No closes without saving.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If ChangeFlg Then
                If MsgBox("設定が変更されています" & vbCrLf & "設定を保存しますか？" _
            , MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                    If Not SaveInfo() Then
                        e.Cancel = True
                        Exit Sub
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & vbCrLf _
                   & ex.Message & vbCrLf _
                   & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        End Try
    End Sub


End Class

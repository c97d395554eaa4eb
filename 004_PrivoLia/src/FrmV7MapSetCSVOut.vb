' Lets the user choose which items go into a CSV output and in what order, using two tree views:
' TreeView1 holds the items in use, in output order, and TreeView2 holds the unused ones. OnLoad
' reads the input/output definition, builds the window title and calls makeTreeView. makeTreeView
' first creates the per-user definition XML from the default file when the user file is missing,
' then fills both trees from it. Double-clicks, the arrow buttons and drag and drop move nodes
' between or within the trees, and each move sets ChangeFlg. SaveInfo writes each item's used flag
' and CSV number back to the user XML, and closing with unsaved moves offers that save first.
Imports ZenmeRa.clsDBctl
Imports IT2ShareInfo
Imports IT2ShareInfo.clsShareInfo
Imports GarleDex
Imports GarleDex.clsScreenCtl
Imports IT2logger
Imports IT2logger.clsLogger
Imports WeldeVio
Imports System.io
Imports System.Data.SqlClient
Imports IT2History
Imports System.Xml

Public Class FrmV7MapSetCSVOut

    Private Const IMAGE_RED As Integer = 1
    Private Const IMAGE_BLUE As Integer = 2
    Private Const IMAGE_BLACK As Integer = 3
    ''' <summary>
    ''' Shared session object from the caller; supplies the DB control, chain and user codes, the
    ''' chain XML folder and the OEM flag used in OnLoad, plus the history call.
    ''' </summary>
    Private info As clsShareInfo
    ''' <summary>
    ''' Key passed to the constructor; selects the input/output definition row in OnLoad, and the
    ''' value "PTB" makes makeTreeView use a different item list call.
    ''' </summary>
    Private DataKey As String
    Private DataTypeName As String
    ''' <summary>
    ''' Screen control created at the start of OnLoad; it must exist before getMyTitle and
    ''' setSimpleObjectProperty are called.
    ''' </summary>
    Private scr As clsScreenCtl
    '画面ID
    Private Const DISPLAY_ID As String = "DISP_mapV7SetCSV"
    '画面名
    Private DISPLAY_NAME As String = "mapSetCSV"
    Private DataKeyAryLst As ArrayList

    '======================================================
    Private IOxml As clsInOutXml
    ''' <summary>
    ''' Definition row that OnLoad passes to getInOutDefineDr and then reads for the data name and
    ''' the default and user file names.
    ''' </summary>
    Private IoDr As DataRow
    '======================================================
    Private oxml As clsOutputXml
    Private dataName As String
    ''' <summary>
    ''' Full paths set in makeTreeView; the reset button reuses them to overwrite the user file with
    ''' the default.
    ''' </summary>
    Private InputUserFile As String
    Private InputDefaultFile As String
    Private tmpDr() As DataRow
    ''' <summary>
    ''' Item name to list entry map, rebuilt on every makeTreeView; Hashtable.Add throws on a
    ''' repeated name.
    ''' </summary>
    Private DataNameHash As Hashtable
    ''' <summary>
    ''' True after any node move; makeTreeView and a confirmed save clear it, and OnClosing checks
    ''' it to decide whether to offer a save.
    ''' </summary>
    Private ChangeFlg As Boolean = False

    ''' <summary>
    ''' Only stores the session and key; all file and screen reading waits for OnLoad, where a
    ''' failure can show a message and close the form.
    ''' </summary>
    Public Sub New(ByVal paraInfo As clsShareInfo, ByVal paraDataKey As String)

        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()


        info = paraInfo
        DataKey = paraDataKey

    End Sub

    '=========================================================
    '処　理：画面ロード処理
    '=========================================================
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        clsLogger.NET_INFO(DISPLAY_NAME & ":【OnLoad】START")

        Try
            '=========================================================
            '画面初期化
            '=========================================================
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' The screen layout file is named after DISPLAY_ID and read from the chain XML folder.
            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            ' With OEM flag 1 the icon, background and panel come from the OEM settings, and the
            ' close button uses the first image of oemImageList.
            If info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMPropertyS(Me.Icon, Me.BackgroundImage, Me.Panel1)
                Me.ToolBar1.ImageList = Me.oemImageList
                Me.ToolBarButton1.ImageIndex = 0
            End If    ' add an if block for OEM shipment 2007/04/03


            '=========================================================
            '入出力定義ファイル(IOInputDef.xml)読込
            '=========================================================
            IOxml = New clsInOutXml
            ' The definition must load before getInOutDefineDr can run; on failure Exit Sub also
            ' skips the END log line.
            If Not IOxml.initReadXml(info.DIR_CHAIN_XML) Then
                MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                    "入出力定義ファイルが存在しません", MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Exit Sub
            End If
            '=========================================================

            '=========================================================
            '入出力定義テーブル取得(データ区分、入出力区分、機能区分より)
            '=========================================================
            '対象データのデータキーから入出力定義を取得
            '今回対象はデータ区分・・・データキー
            '            入出力区分・・・１・・・入力
            '            機能区分・・・２・・・入出力定義検索
            IOxml.getInOutDefineDr(IoDr, DataKey, 1, 2)
            'データ名称（見出し表示のため）
            dataName = IOxml.getDataName(IoDr)
            ' Fixed output label; it appears in the title after the data name.
            DataTypeName = "出力"

            'タイトルにデータ名と入出力区分を表示
            Me.Text = scr.getMyTitle() & "【" & dataName & "】" & "【" & DataTypeName & "】"
            ' From here on, message boxes and log lines use the full title as their caption.
            DISPLAY_NAME = Me.Text

            ' Screen-definition properties are applied to the labels and buttons after the title
            ' is set.
            Call scr.setSimpleObjectProperty(Me.lblTiTle)   'タイトル
            Call scr.setSimpleObjectProperty(Me.lblexp)
            Call scr.setSimpleObjectProperty(Me.lblL)
            Call scr.setSimpleObjectProperty(Me.lblR)
            Call scr.setSimpleObjectProperty(Me.btnDown)
            Call scr.setSimpleObjectProperty(Me.btnToL)
            Call scr.setSimpleObjectProperty(Me.btnToR)
            Call scr.setSimpleObjectProperty(Me.btnUp)

            ' Records the screen display in the history before the trees are built.
            info.setProcHistory(Me.Text, "画面表示", 0)
            ' makeTreeView has already shown its own message when it returns False, so the form is
            ' just disposed here.
            If Not makeTreeView() Then
                Me.Dispose()
            End If
            '=========================================================

        Catch ex As Exception
            MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                ex.Message & ControlChars.CrLf & _
                ex.StackTrace, MsgBoxStyle.Exclamation, DISPLAY_NAME)
            ' Error log entry written after the failure message is shown.
            clsLogger.NET_ERROR(DISPLAY_NAME & ":【OnLoad】START")
            Me.Close()
        End Try
        ' Reached after a normal load and after the Catch, but not after the early Exit Sub.
        clsLogger.NET_INFO(DISPLAY_NAME & ":【OnLoad】END")
    End Sub

    '======================================================================
    '処理：TREEVIEW生成
    '返り：成功：TRUE
    '======================================================================
    Private Function makeTreeView() As Boolean
        ' Rebuilds both trees from the user definition file and returns False after showing a
        ' message on any failure. The initial load, the cancel button and the reset button all
        ' call it.
        Dim datakeylist As ArrayList
        Dim coldr As DataRow
        Dim columnName As String
        Dim userUsed As Integer
        Dim node1 As TreeNode

        Try


            ' Both trees are cleared first, so repeated calls replace the nodes rather than
            ' appending to them.
            datakeylist = New ArrayList
            TreeView1.Nodes.Clear()
            TreeView2.Nodes.Clear()

            node1 = New TreeNode
            'DATAKEYと見出し項目の配列
            DataNameHash = New Hashtable

            '変更用DataRow
            tmpDr = Nothing
            ' The trees now mirror the file again, so there is nothing unsaved.
            Me.ChangeFlg = False

            'デフォルト入力定義ファイル名より、ユーザ定義XMLファイル名を取得
            InputDefaultFile = IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataDefFile(IoDr))
            'ユーザ定義ファイルを取得取得
            InputUserFile = IO.Path.Combine(info.DIR_CHAIN_XML, IOxml.getDataUsrFile(IoDr))

            '=========================================================
            'ユーザ定義入力定義XMLが存在しない場合はデフォルトファイルよりコピー生成
            '=========================================================
            If Not IO.File.Exists(InputUserFile) Then
                '存在しない場合はデフォルトより生成
                IO.File.Copy(InputDefaultFile, InputUserFile)
            End If
            'クラスインスタンス生成(出力)
            oxml = New clsOutputXml(InputUserFile)

            ' The user file is copied from the default only when it is missing, so earlier saves
            ' persist. If initOutputXml fails, the form closes and the method returns False.
            If Not oxml.initOutputXml() Then
                MsgBox("画面起動に失敗しました" & ControlChars.CrLf & _
                    "ユーザ定義ファイルが存在しませんでした" & InputUserFile, _
                    MsgBoxStyle.Exclamation, DISPLAY_NAME)
                Me.Close()
                Return False
            End If

            ' "PTB" uses getUserAllCsvNoUserNoSetPlus and every other key uses getUserAllCsvNo;
            ' the order of the returned list becomes the node order in each tree.
            If DataKey = "PTB" Then
                datakeylist = oxml.getUserAllCsvNoUserNoSetPlus()
            Else
                datakeylist = oxml.getUserAllCsvNo()
            End If

            ' Each entry, converted with CInt, selects a column row. For example, with entries
            ' {3,1,2} the items are handled in that order, so a used item from entry 3 ends up
            ' above one from entry 1 in TreeView1.
            For i As Integer = 0 To datakeylist.Count - 1

                '項目データキー取得
                oxml.getColumnDataRow(coldr, CInt(datakeylist.Item(i)))

                '項目名取得
                columnName = oxml.getItemName(coldr)
                '項目使用・未使用
                userUsed = oxml.getUserUsed(coldr)

                node1 = New TreeNode
                ' A repeated item name makes Add throw, which lands in the Catch and returns
                ' False. The node text is also the only link back to the column when SaveInfo
                ' runs.
                DataNameHash.Add(columnName, datakeylist.Item(i))
                ' A used flag of 0 sends the item to the unused tree and any other value sends it
                ' to the used tree; both get image index 2.
                If userUsed = 0 Then

                    node1.ImageIndex = 2
                    node1.SelectedImageIndex = 2
                    node1.Text = columnName
                    TreeView2.Nodes.Add(node1)
                Else
                    node1.ImageIndex = 2
                    node1.SelectedImageIndex = 2
                    node1.Text = columnName
                    TreeView1.Nodes.Add(node1)
                End If
            Next

            Return True

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & ControlChars.CrLf & _
               ex.Message & ControlChars.CrLf & _
               ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    '======================================================================
    '処理：使用 ダブルクリック除外処理
    '======================================================================
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick

        ' Double-clicking a used item moves it to the end of the unused tree.
        Try
            Dim tmptreenode As TreeNode
            tmptreenode = TreeView1.SelectedNode

            '__________________________________________________
            'ノード追加
            TreeView1.Nodes.Remove(tmptreenode)
            ' The node is removed from TreeView1 before it is added, because a TreeNode can belong
            ' to only one tree at a time.
            TreeView2.Nodes.Add(tmptreenode)
            ' '__________________________________________________
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
    End Sub
    '======================================================================
    '処理：未使用 ダブルクリック追加処理
    '======================================================================
    Private Sub TreeView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView2.DoubleClick

        ' Double-clicking an unused item appends it to the used tree, so it becomes the last CSV
        ' column.
        Try
            Dim tmptreenode As TreeNode
            tmptreenode = TreeView2.SelectedNode

            '__________________________________________________
            'ノード追加
            TreeView2.Nodes.Remove(tmptreenode)
            TreeView1.Nodes.Add(tmptreenode)
            ' '__________________________________________________
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
    End Sub
    '======================================================================
    '処理：未使用 使用ボタン処理
    '======================================================================
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToR.Click

        ' btnToR takes the selected used item out of TreeView1 and appends it to TreeView2; with
        ' nothing selected, the handler shows a message and stops.
        Try
            '選択されていない
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return
            End If
            Dim tmptreenode As TreeNode
            tmptreenode = TreeView1.SelectedNode

            '__________________________________________________
            'ノード追加
            TreeView1.Nodes.Remove(tmptreenode)
            TreeView2.Nodes.Add(tmptreenode)
            ' '__________________________________________________
            ChangeFlg = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
    End Sub
    '======================================================================
    '処理：使用 未使用ボタン処理
    '======================================================================
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToL.Click
        ' btnToL appends the selected unused item to the end of TreeView1.
        Try
            '選択されていない
            If IsNothing(TreeView2.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return
            End If
            Dim tmptreenode As TreeNode
            tmptreenode = TreeView2.SelectedNode

            '__________________________________________________
            'ノード追加
            TreeView2.Nodes.Remove(tmptreenode)
            TreeView1.Nodes.Add(tmptreenode)
            ' '__________________________________________________
            ChangeFlg = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try

    End Sub
    '======================================================================
    '処理：上へボタン処理
    '======================================================================
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Moves the selected used item one place up. For example, a node at index 2 is removed and
        ' reinserted at 1, then reselected so repeated clicks keep moving it. Index 0 is refused
        ' with a message.
        Try
            '選択されていない
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return
            End If
            Dim tmptreenode As TreeNode
            Dim indx As Integer
            tmptreenode = TreeView1.SelectedNode
            indx = TreeView1.Nodes.IndexOf(tmptreenode)
            If indx = 0 Then
                MsgBox("これより上へ設定できません")
                Return
            End If
            TreeView1.Nodes.Remove(tmptreenode)
            ' ''__________________________________________________

            TreeView1.Nodes.Insert(indx - 1, tmptreenode)
            TreeView1.SelectedNode = tmptreenode
            ChangeFlg = True

        Catch ex As Exception
        End Try
    End Sub
    '======================================================================
    '処理：下へボタン処理
    '======================================================================
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Moves the selected used item one place down. For example, with 4 nodes, index 3 is
        ' refused. Index 1 is removed, leaving 3 nodes, and reinserted at 2, which places it after
        ' the node that was at index 2.
        Try
            '選択されていない
            If IsNothing(TreeView1.SelectedNode) Then
                MsgBox("項目が選択されていません")
                Return
            End If
            Dim tmptreenode As TreeNode
            Dim indx As Integer
            tmptreenode = TreeView1.SelectedNode
            indx = TreeView1.Nodes.IndexOf(tmptreenode)
            If indx = TreeView1.Nodes.Count - 1 Then
                MsgBox("これより下へ設定できません")
                Return
            End If
            TreeView1.Nodes.Remove(tmptreenode)
            ' ''__________________________________________________

            TreeView1.Nodes.Insert(indx + 1, tmptreenode)
            TreeView1.SelectedNode = tmptreenode
            ChangeFlg = True

        Catch ex As Exception
        End Try
    End Sub
    '==============================================================================
    '処理：TreeView1 ドラッグ中処理
    '返り：なし
    '==============================================================================
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        ' Starts a Move drag carrying the node itself; the drop handlers look for data in the
        ' TreeNode format.
        Try
            '__________________________________________________
            'ノードのドラッグ開始時処理
            DoDragDrop(e.Item, DragDropEffects.Move)

        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
    End Sub
    '==============================================================================
    '処理：TreeView2 ドラッグ中処理
    '返り：なし
    '==============================================================================
    Private Sub TreeView2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView2.ItemDrag

        ' Same drag start for the unused tree.
        Try
            '__________________________________________________
            'ノードのドラッグ開始時処理
            DoDragDrop(e.Item, DragDropEffects.Move)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
    End Sub


    '==============================================================================
    '処理：TreeView1 ドロップ処理
    '返り：なし
    '==============================================================================
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop

        Dim tmppos As Point
        Dim destinationNode As TreeNode
        Dim sourcenode As TreeNode
        Try
            '__________________________________________________
            'ノード追加・削除
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                ' The drop point arrives in screen coordinates and must be converted to client
                ' coordinates before GetNodeAt; dropping on empty space gives Nothing.
                tmppos = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                '_____________________________________________________
                'ドロップ先のノードを取得
                destinationNode = CType(sender, TreeView).GetNodeAt(tmppos)
                '_____________________________________________
                'ドラッグノードの取得
                sourcenode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim index As Integer = 0
                ' IndexOf returns -1 for Nothing, so the node is appended. Otherwise it is
                ' inserted before the target; for example, a drop on the node at index 1 puts the
                ' source at 1 and shifts the target to 2.
                index = TreeView1.Nodes.IndexOf(destinationNode)
                ' The source is taken out of the unused tree before it is placed in TreeView1. Any
                ' exception is reported with its stack trace.
                TreeView2.Nodes.Remove(sourcenode)
                If index >= 0 Then
                    TreeView1.Nodes.Insert(index, sourcenode)
                Else
                    TreeView1.Nodes.Add(sourcenode)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub

    '==============================================================================
    '処理：TreeView2 ドロップ処理
    '返り：なし
    '==============================================================================
    Private Sub TreeView2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragDrop
        Dim tmppos As Point
        Dim destinationNode As TreeNode
        Dim sourcenode As TreeNode
        Try

            '__________________________________________________
            'ノード追加・削除
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                tmppos = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                destinationNode = CType(sender, TreeView).GetNodeAt(tmppos)
                sourcenode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                Dim index As Integer = 0
                ' Same placement rule as the TreeView1 drop, with the source taken out of
                ' TreeView1 and placed in TreeView2.
                index = TreeView2.Nodes.IndexOf(destinationNode)

                TreeView1.Nodes.Remove(sourcenode)
                If index >= 0 Then
                    TreeView2.Nodes.Insert(index, sourcenode)
                Else
                    TreeView2.Nodes.Add(sourcenode)
                End If
                ChangeFlg = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace)
        End Try
    End Sub
    '==============================================================================
    '処理：TreeView1 DragEnter処理
    '返り：なし
    '==============================================================================
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter

        Try
            ' Any dragged data is accepted as a Move on enter; the TreeNode format is checked only
            ' at drop time.
            e.Effect = DragDropEffects.Move

        Catch ex As Exception

        End Try
    End Sub
    '==============================================================================
    '処理：TreeView2 DragEnter処理
    '返り：なし
    '==============================================================================
    Private Sub TreeView2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView2.DragEnter

        Try
            ' Same Move acceptance for the unused tree.
            e.Effect = DragDropEffects.Move

        Catch ex As Exception

        End Try
    End Sub

    '======================================================================
    '処理：ノード選択時処理
    '返り：なし
    '======================================================================
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Enables Up and Down from the selected position. With a single node, indx is 0, so Up is
        ' disabled and Down stays enabled; pressing Down then shows the message, because 0 also
        ' equals Count-1.
        Try
            Dim tmptreenode As TreeNode
            tmptreenode = TreeView1.SelectedNode
            Dim indx As Integer = TreeView1.Nodes.IndexOf(tmptreenode)

            If indx = 0 Then
                btnUp.Enabled = False
                btnDown.Enabled = True
            ElseIf indx = TreeView1.Nodes.Count - 1 Then
                btnUp.Enabled = True
                btnDown.Enabled = False
            Else
                btnUp.Enabled = True
                btnDown.Enabled = True
            End If
        Catch ex As Exception
            Return
        End Try

    End Sub
    '======================================================================
    '処理：終了ボタン処理
    '返り：なし
    '======================================================================
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Try
            ' Closing goes through OnClosing, which offers to save when ChangeFlg is set.
            Me.Close()
        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & _
                   ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    '======================================================================
    '処理：初期化ボタン処理
    '返り：なし
    '======================================================================
    Private Sub ToolBar3_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar3.ButtonClick

        '2007/05/02 メッセージ処理追加
        Try

            '処理確認ダイアログを表示し対応によって処理を行う
            If MsgBox("設定情報を導入時の状態に戻します。" & ControlChars.CrLf _
                   & "設定情報を元に戻すことは出来なくなりますが、よろしいですか？", _
                   MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                'デフォルトデータを上書きコピーする
                'デフォルトファイル〜ユーザー定義ファイルへ

                IO.File.Copy(InputDefaultFile, InputUserFile, True)

                ' The default file has just overwritten the user file, so the rebuild shows the
                ' defaults and clears ChangeFlg; no separate save is needed.
                If Not makeTreeView() Then
                    Me.Close()
                End If

            Else
                Return
            End If

        Catch ex As Exception
            MsgBox("画面表示に失敗しました" & ControlChars.CrLf & _
               ex.Message & ControlChars.CrLf & _
               ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    '======================================================================
    '処　理：なし
    '引　数：なし
    '返　値：なし
    '処理説明：[取消][保存][ ]ツールバー処理
    '=====================================================================
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        Try

            ' Tags are compared with "CLR" and "REC"; any other tag does nothing.
            Select Case e.Button.Tag
                '取消処理（元のデータを再表示させる）
                Case UCase("CLR")

                    '処理確認ダイアログを表示し対応によって処理を行う
                    If MsgBox("変更内容は無効となりますが、よろしいですか？", _
                                MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then

                        ' Cancel reloads from the user file, discarding tree moves made since the
                        ' last save.
                        If Not makeTreeView() Then
                            Me.Close()
                        End If

                        '確定処理
                    Else
                        Return
                    End If

                Case UCase("REC")
                    '処理確認ダイアログを表示し対応によって処理を行う
                    If MsgBox("変更内容を保存しますが、よろしいですか？", _
                                 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then

                        ' If SaveInfo returns False, ChangeFlg stays set, so closing will prompt
                        ' again.
                        If Not SaveInfo() Then

                            Return
                        End If
                        Me.ChangeFlg = False
                    Else
                        Return
                    End If

            End Select

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                  ex.Message & ControlChars.CrLf & _
                  ex.StackTrace, _
                  MsgBoxStyle.Exclamation, Me.Text)
            ' Exceptions rethrown by SaveInfo arrive here; the form then closes, and OnClosing may
            ' still ask to save if ChangeFlg is set.
            Me.Close()
        End Try

    End Sub
    '=======================================================================
    '処理：XML保存処理
    '返り：成功：TRUE
    '=======================================================================
    Private Function SaveInfo() As Boolean
        ' Writes the tree layout to the user XML. Example: 3 used nodes and 2 unused nodes give
        ' CSV numbers 1, 2, 3 with used flag 1, then 4 and 5 with used flag 0.
        Try
            Dim tmpcoldr As DataRow
            Dim tmpcsvNo As Integer = 1
            'カーソルをビジー状態にする
            Me.Cursor = Cursors.WaitCursor
            oxml.userAllDelete()
            Dim FirstFlg As Boolean = False
            ' The loop only tests whether TreeView1 has at least one node.
            For Each node As TreeNode In TreeView1.Nodes
                FirstFlg = True
                Exit For
            Next
            ' Returning False leaves the layout unsaved and lets OnClosing cancel the close.
            If FirstFlg = False Then
                Me.Cursor = Cursors.Default
                MsgBox("CSVレイアウトが１個も設定されていません。" & ControlChars.CrLf & "１個以上設定する必要があります", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If

            ' Used nodes are numbered by position as node.Index+1, while tmpcsvNo counts alongside
            ' so that it ends at the used count plus one. Each column row is looked up by node
            ' text.
            For Each node As TreeNode In TreeView1.Nodes
                oxml.getColumnDataRow(tmpcoldr, CStr(node.Text))
                oxml.setUserUsed(tmpcoldr, 1)
                oxml.setCsvNo(tmpcoldr, (node.Index + 1))
                tmpcsvNo = tmpcsvNo + 1
            Next
            ' Unused items continue the numbering after the used ones, in their tree order.
            For Each node As TreeNode In TreeView2.Nodes
                oxml.getColumnDataRow(tmpcoldr, CStr(node.Text))
                oxml.setUserUsed(tmpcoldr, 0)
                oxml.setCsvNo(tmpcoldr, tmpcsvNo)
                tmpcsvNo = tmpcsvNo + 1
            Next
            ' The file is written only after every row has been updated.
            oxml.SetXmlSave()
            Me.Cursor = Cursors.Default
            MsgBox("設定が完了いたしました", MsgBoxStyle.Information, Me.Text)
            Return True
        Catch ex As Exception
            ' The exception is passed up to the caller's Catch, which shows the message.
            Throw ex
        End Try
    End Function

    ''''''''''''''''''
    ''    閉じる前処理
    ''''''''''''''''''
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Prompts only when ChangeFlg is set. Yes saves, and if SaveInfo returns False (no used
        ' items) the close is cancelled so the user can fix the layout. No closes without saving,
        ' and exceptions are shown while the close continues.
        Try
            '処理確認ダイアログを表示し対応によって処理を行う
            If Me.ChangeFlg = True Then
                If MsgBox("設定が変更されています" & ControlChars.CrLf & "設定を保存しますか？", _
                             MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then

                    If Not SaveInfo() Then

                        e.Cancel = True
                        Return
                    End If
                End If


            End If

        Catch ex As Exception
            MsgBox("予期せぬエラーが発生しました" & ControlChars.CrLf & _
                 ex.Message & ControlChars.CrLf & _
                 ex.StackTrace, _
                 MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' KeyPreview is turned off while a key is handled and restored in Finally. F4, F5, F6 and F10
    ''' are swallowed by returning True, F12 closes the form, and other keys go to the base class.
    ''' After an exception the function returns its default False.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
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
                    Close()
                    Return True

                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & ControlChars.CrLf & _
                  ex.Message & ControlChars.CrLf & _
                  ex.StackTrace, _
                  MsgBoxStyle.Critical, Me.Text)

        Finally
            Me.KeyPreview = True
        End Try
    End Function

End Class

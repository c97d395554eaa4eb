' Reads a batch job status XML file from a CONF folder beside the assembly's folder, sorts its
' rows newest first by schedule date and time, and shows up to ten rows at a time in fixed sets of
' named controls on Panel1. OnLoad fills ctlList with those controls, attaches the detail-button
' handler, loads the file and then calls read_xml and setScrollBar; DispUpdate repeats the load
' after a registration dialog, a refresh or a detail dialog. read_xml keeps the sorted rows in
' drSort, and btnDetail_Click indexes drSort from the clicked button's row number plus
' ScrollBar.Value, so both must describe the same page. A failed or empty load disables Panel1
' rather than closing the form.
Imports Microsoft.VisualBasic.ControlChars

Imports System.IO
Imports System.Reflection

Imports WeldeVio.ComFunction
Imports WeldeVio.CtlComFunction
Imports WeldeVio.StrFunction
Imports WeldeVio.FileFunction
Imports WeldeVio.DateFunction
Imports WeldeVio.CheckFunction
Imports TelteVik
Imports GarleDex.MPComFunction

Partial Public Class Frmschsc
    Inherits System.Windows.Forms.Form

#Region "フォームの自動生成コード"

    ''' <summary>
    ''' フォームオブジェクトをロードするときに発生します。
    ''' </summary>
    ''' <param name="e">イベント引数。</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try
            '表示文字列の設定処理
            setDisp()

            ' Controls are keyed by their Name so read_xml and kakusu can fetch a slot by building
            ' a name such as "txtStatus3"; Collection.Add throws on a duplicate key, so every
            ' child of Panel1 needs a distinct name.
            ctlList = New Collection
            For Each TextChildren As Object In Panel1.Controls
                ctlList.Add(TextChildren, TextChildren.name)
            Next

            '画面イベントハンドラ設定
            setHandleOn()

            'バッチ処理実行状況一覧ファイル読み込み処理
            If Me.initReadXml() = False Then
                '読み込み失敗
                Me.Panel1.Enabled = False
            Else
                ' ReadXml can succeed yet produce no table, for example on a file with only a root
                ' element; that case is treated like a missing file.
                If Me.psDs.Tables.Count > 0 Then

                    'カラム追加
                    If Not psDs.Tables(0).Columns.Contains("JOB_FILE_TYPE") Then
                        ' The column is added only when the file lacks it, since adding an
                        ' existing column name would throw.
                        psDs.Tables(0).Columns.Add("JOB_FILE_TYPE")
                    End If

                    '画面への表示
                    '先頭から１０項目
                    Me.read_xml(0)
                    ' スクロールバー設定
                    Me.setScrollBar()
                Else
                    '読み込み失敗
                    Me.Panel1.Enabled = False
                End If
            End If

            ' OEM用の表示設定
            setOEMDisp()

        Catch ex As Exception

            ' Any failure while building the screen is reported with its stack trace and the form
            ' is disposed instead of being shown half filled.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()

            Exit Sub
        End Try
    End Sub

#End Region

#Region "画面イベントの処理"


    ''' <summary>
    ''' バッチ処理実行状況の画面表示
    ''' </summary>
    ''' <param name="TopDataRowNo">表示開始データ行番号</param>
    ''' <remarks></remarks>
    Private Sub read_xml(ByVal TopDataRowNo As Integer)
        Try

            'データビューを作成
            Dim objDataView As DataView

            'DefaultViewプロパティを取得することで、規定のデータビューを得る


            objDataView = psDs.Tables(0).DefaultView


            ' Setting Sort on the default view only supplies the sort string; the rows themselves
            ' are taken from Table.Select below.
            With objDataView
                'Sortプロパティに種類フィールドに降順を表す「DESC」を指定
                .Sort = "SCHEDULE_DATE DESC,JOB_TIME_H DESC,JOB_TIME_M DESC"
            End With

            '規定のデータビュー内のレコードをソートする。
            drSort = objDataView.Table.Select("", objDataView.Sort)

            '一行目から順にdrSortに応じて設定
            Dim ctlNam As Object
            Dim ctl As Object
            Dim CountRow As Integer
            ' Slot CountRow shows drSort(TopDataRowNo + CountRow); with TopDataRowNo = 10 and
            ' CountRow = 3 the slot shows row 13 and its number column reads 14.
            For CountRow = 0 To 9

                'データ件数を超えた場合は終了
                If drSort.Length <= (TopDataRowNo + CountRow) Then
                    ' Leaving here keeps CountRow at the first unfilled slot, which kakusu uses to
                    ' hide the rest.
                    Exit For
                End If

                'ＮＯ
                ctlNam = "txtNo" & CountRow + 1
                ctl = ctlList(ctlNam)
                ' The integer is assigned through late binding and ends up as its text form in the
                ' control.
                ctl.text = (TopDataRowNo + CountRow) + 1
                ctl.Visible = True

                '詳細
                ctlNam = "btnDetail" & CountRow + 1
                ctl = ctlList(ctlNam)
                ctl.text = c_lblDetail
                ctl.Visible = True

                '状態
                ctlNam = "txtStatus" & CountRow + 1
                ctl = ctlList(ctlNam)
                ' Each known JOB_STATUS code gets a fixed label and background color; an unknown
                ' code blanks the text but keeps whatever color the slot had from an earlier
                ' display.
                Select Case drSort(CountRow + TopDataRowNo).Item("JOB_STATUS")
                    Case 0
                        ctl.text = c_SEIJYO
                        ctl.BackColor = Color.Aquamarine
                    Case 1
                        ctl.text = c_IJYO
                        ctl.BackColor = Color.Salmon
                    Case 2
                        ctl.text = c_END
                        ctl.BackColor = Color.GreenYellow
                    Case 10
                        ctl.text = c_JIKKOUMATI
                        ctl.BackColor = Color.Pink
                    Case 11
                        ctl.Text = c_KIDOUMATI
                        ctl.BackColor = Color.Beige
                    Case 12
                        ctl.Text = c_CANCEL
                        ctl.BackColor = Color.Orange
                    Case 20
                        ctl.text = c_JIKKOUCHU
                        ctl.BackColor = Color.LimeGreen
                    Case 90
                        ctl.text = c_HAITA
                        ctl.BackColor = Color.Gold
                    Case 99
                        ctl.text = c_MUKOU
                        ctl.BackColor = Color.LightSteelBlue
                    Case Else
                        ctl.text = ""
                End Select

                ctl.Visible = True

                '連鎖コード
                ctlNam = "txtChain" & CountRow + 1
                ctl = ctlList(ctlNam)
                ctl.text = drSort(CountRow + TopDataRowNo).Item("CHAIN_CODE") & ":" & drSort(CountRow + TopDataRowNo).Item("CHAIN_NAME")
                ctl.Visible = True

                'ユーザコード
                ctlNam = "txtUser" & CountRow + 1
                ctl = ctlList(ctlNam)
                ctl.text = drSort(CountRow + TopDataRowNo).Item("USER_CODE") & ":" & drSort(CountRow + TopDataRowNo).Item("USER_NAME")
                ctl.Visible = True

                '実行予約日時
                ctlNam = "txtTime" & CountRow + 1
                ctl = ctlList(ctlNam)
                ' SCHEDULE_DATE must have at least four characters: "1224" shows as "12/24"
                ' followed by hour and minute, e.g. "12/24 9:05"; a shorter value makes Substring
                ' throw and the whole display fails.
                ctl.text = drSort(CountRow + TopDataRowNo).Item("SCHEDULE_DATE").ToString.Substring(0, 2) & "/" _
                        & drSort(CountRow + TopDataRowNo).Item("SCHEDULE_DATE").ToString.Substring(2, 2) & " " _
                        & drSort(CountRow + TopDataRowNo).Item("JOB_TIME_H") & ":" _
                        & drSort(CountRow + TopDataRowNo).Item("JOB_TIME_M")
                ctl.Visible = True


                'タスク
                ctlNam = "txtTask" & CountRow + 1
                ctl = ctlList(ctlNam)
                ctl.text = drSort(CountRow + TopDataRowNo).Item("JOB_ID") & ":" & drSort(CountRow + TopDataRowNo).Item("JOB_NAME")
                ctl.Visible = True

                'レポート出力
                ctlNam = "txtRptOut" & CountRow + 1
                ctl = ctlList(ctlNam)
                ' A null JOB_PRINT blanks the cell text; otherwise only the exact value
                ' "TRUE" shows the print option.
                If DBNull.Value IsNot drSort(CountRow + TopDataRowNo).Item("JOB_PRINT") Then
                    If drSort(CountRow + TopDataRowNo).Item("JOB_PRINT") = "TRUE" Then
                        ctl.text = "印刷する"
                    Else
                        ctl.text = "印刷しない"
                    End If
                Else
                    ctl.text = ""
                End If
                ctl.Visible = True

            Next
            '余分な行を非表示にする
            Call kakusu(CountRow)
        Catch ex As Exception
            ' The error is passed up so the calling handler (OnLoad or a toolbar or detail click)
            ' shows its own message.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 未使用行を非表示
    ''' </summary>
    ''' <param name="CountRow">表示した行数</param>
    ''' <remarks></remarks>
    Private Sub kakusu(ByVal CountRow As Integer)
        Try
            Dim ctl As Object
            Dim ctlNam As Object

            ' Slots are numbered from 1 while CountRow counts from 0: after three rows CountRow is
            ' 3 and slots 4 to 10 are hidden; after a full page the For loop leaves CountRow at 10
            ' and nothing is hidden.
            For i As Integer = CountRow + 1 To 10
                '行の非表示処理

                'ＮＯ
                ctlNam = "txtNo" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                '詳細
                ctlNam = "btnDetail" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                'ステイタス
                ctlNam = "txtStatus" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                '連鎖コード
                ctlNam = "txtChain" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                'ユーザコード
                ctlNam = "txtUser" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                '実行予約日時
                ctlNam = "txtTime" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                'タスク
                ctlNam = "txtTask" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False

                'レポート出力
                ctlNam = "txtRptOut" & CStr(i)
                ctl = ctlList(ctlNam)
                ctl.visible = False


            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' バッチ処理実行状況 xmlの読み込み（初期処理）
    ''' </summary>
    ''' <returns>True：成功，False:失敗</returns>
    ''' <remarks></remarks>
    Private Function initReadXml() As Boolean
        Try

            Dim strProjectPath As String

            Dim sch_file As String

            ' The wk and CONF folders are resolved as siblings of the assembly's folder;
            ' Path.Combine keeps the ".." segment as written.
            strProjectPath = Me.getMyPath() ' xxx\bin\

            '一時ファイルのフォルダパスを取得
            Me.strWK_Path = Path.Combine(strProjectPath, "..\wk\")

            'コンフィグファイルのフォルダパスを取得
            Me.strXML_Path = Path.Combine(strProjectPath, "..\CONF")

            sch_file = Path.Combine(Me.strXML_Path, SCHXmlFile)

            'データが無い場合スキップ
            If System.IO.File.Exists(sch_file) = False Then
                ' On a missing file psDs and drSort keep their previous contents; callers disable
                ' Panel1 instead.
                Return False
            End If

            'バッチ処理実行状況一覧ファイル
            Me.psDs = New DataSet
            ' A new DataSet each time keeps rows from an earlier read from being merged with the
            ' new ones.
            Me.psDs.ReadXml(sch_file)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 自アセンブリのフォルダパスを取得する関数
    ''' </summary>
    ''' <returns>endされていないフォルダパス</returns>
    ''' <remarks></remarks>
    Private Function getMyPath() As String
        ' GetCallingAssembly is the assembly containing this form, and GetParent gives its folder
        ' without a trailing separator.
        Return Directory.GetParent(Assembly.GetCallingAssembly().Location).FullName
    End Function

    ''' <summary>
    ''' 終了ボタン押下処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Me.Close()

    End Sub

    ''' <summary>
    ''' クローズ処理
    ''' </summary>
    ''' <param name="e">イベント引数。</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Disposing here frees the form's controls once it has closed, whether by the exit button
        ' or the window frame.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' 表示文字列の設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDisp()
        Me.Text = c_title
        Label1.Text = c_label1
        lblNo.Text = c_lblNo
        lblDetail.Text = c_lblDetail
        lblStatus.Text = c_lblStatus
        lblChain.Text = c_lblChain
        lblUser.Text = c_lblUser
        lblTime.Text = c_lblTime
        lblTask.Text = c_lblTask
        lblRptOut.Text = c_lblRptOut

        '行の表示クリア
        For Each childCtl As Object In Me.Panel1.Controls
            ' IndexOf matches the prefix anywhere in the name, so "txtNo" covers txtNo1 to txtNo10
            ' and every slot starts empty before data is loaded.
            If childCtl.name.ToString.IndexOf("txtNo") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("btnDetail") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("txtStatus") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("txtChain") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("txtUser") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("txtTime") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("txtTask") >= 0 Then
                childCtl.text = String.Empty
            End If

            If childCtl.name.ToString.IndexOf("txtRptOut") >= 0 Then
                childCtl.text = String.Empty
            End If
        Next

    End Sub

    ''' <summary>
    ''' ツールバー押下処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Disabling the toolbar blocks repeated clicks while a dialog or reload runs; Finally
        ' re-enables it even when the reload fails.
        ToolBar1.Enabled = False

        Try
        ' Buttons are identified by position: index 0 opens registration, index 1 only reloads,
        ' and any other index does nothing.
        Select Case ToolBar1.Buttons.IndexOf(e.Button)

            Case 0
                ' 登録 押下

                Dim Frmreg As New FrmRegistration
                Call Frmreg.ShowDialog()
                Call Frmreg.Dispose()

                EditCtlFlg = False

                ' Reloading after the dialog shows newly registered entries, and always returns
                ' the view to the first page.
                Call DispUpdate()

            Case 1
                ' 更新

                '画面更新処理
                Call DispUpdate()

        End Select

        Catch ex As Exception
            MsgBox("画面の更新に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        Finally
            ToolBar1.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' 画面更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DispUpdate()

        'バッチ処理実行状況一覧ファイル読み込み処理
        If Me.initReadXml() = False Then
            '読み込み失敗
            Me.Panel1.Enabled = False

            '行の表示クリア
            For Each childCtl As Object In Panel1.Controls
                ' Besides clearing texts, the status color is reset so colors set by read_xml do
                ' not remain on a disabled, empty panel; the controls' visibility is left
                ' unchanged.
                If childCtl.name.ToString.IndexOf("txtNo") >= 0 Then
                    childCtl.text = String.Empty
                End If

                If childCtl.name.ToString.IndexOf("btnDetail") >= 0 Then
                    childCtl.text = String.Empty
                End If

                If childCtl.name.ToString.IndexOf("txtStatus") >= 0 Then
                    childCtl.text = String.Empty
                    childCtl.BackColor = Color.Empty
                End If

                If childCtl.name.ToString.IndexOf("txtChain") >= 0 Then
                    childCtl.text = String.Empty
                End If

                If childCtl.name.ToString.IndexOf("txtUser") >= 0 Then
                    childCtl.text = String.Empty
                End If

                If childCtl.name.ToString.IndexOf("txtTime") >= 0 Then
                    childCtl.text = String.Empty
                End If

                If childCtl.name.ToString.IndexOf("txtTask") >= 0 Then
                    childCtl.text = String.Empty
                End If

                If childCtl.name.ToString.IndexOf("txtRptOut") >= 0 Then
                    childCtl.text = String.Empty
                End If
            Next

        Else
            If Me.psDs.Tables.Count > 0 Then
                ' Re-enables the panel in case an earlier failed load disabled it.
                Me.Panel1.Enabled = True
                Me.read_xml(0)
                ' スクロールバー設定
                Me.setScrollBar()
            Else
                '読み込み失敗
                Me.Panel1.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' 詳細表示処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Public Sub btnDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' DetailCtlFlg blocks a second detail dialog while one is open, and a blank button
            ' text means the slot holds no row, so the click is ignored.
            If DetailCtlFlg = False Then
                If Not (sender.text.trim = Nothing) Then

                    DetailCtlFlg = True

                    Dim ctlSource As Button = CType(sender, Button)
                    ' The slot number is the button name with its Tag removed: Name "btnDetail3"
                    ' with Tag "btnDetail" gives "3"; this local hides the ctlList field inside
                    ' this block.
                    Dim ctlList As String = ctlSource.Name.Replace(ctlSource.Tag, "")

                    ' The string slot number is converted by late binding; with slot "3" and
                    ' ScrollBar.Value 1 the index is (3 - 1) + 1 - 1 = 2, so ScrollBar.Value is
                    ' taken as the top row's 1-based position.
                    Dim FrmDeta As New FrmDetails(drSort((ctlList - 1) + ScrollBar.Value - 1))
                    FrmDeta.ShowDialog()

                    FrmDeta.Dispose()

                    ' The flag is cleared before the refresh so a later click can open a new
                    ' dialog, and the reload reflects changes made in the detail dialog.
                    DetailCtlFlg = False

                    Dim RowNo As Integer = ScrollBar.Value - 1

                    '更新処理
                    Call DispUpdate()

                End If
            End If


        Catch ex As Exception

            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' 　詳細ボタンにイベントハンドルを設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setHandleOn() As Boolean
        Try
            For Each TextChildren As Object In Panel1.Controls
                ' 詳細ボタンに対して処理を行う
                If TextChildren.name.ToString.IndexOf("btnDetail") >= 0 Then
                    ' The handler is attached in code because btnDetail_Click has no Handles
                    ' clause; OnLoad calls this once, and a second call would make each click run
                    ' the handler twice.
                    AddHandler CType(TextChildren, Button).Click, AddressOf btnDetail_Click
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

#End Region

End Class

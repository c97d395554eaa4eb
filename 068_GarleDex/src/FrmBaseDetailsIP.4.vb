' Shows a read-only, paged detail list for key values already held in keyPayerCd, keyShiplocCd,
' keyStart and keyEnd. MakeInitDisplay creates the screen controller scr from an XML layout and
' applies group properties. It then calls SetDisplayShow, which copies the keys into text boxes,
' fills the search and detail combos once, loads every detail row into detailDataRowAry and shows
' page one with column totals. Paging works in pages of 15 rows, tracked in txtPageNow and
' txtPageMax. Picking a search combo entry jumps to the page holding the first matching row.
' Closing goes through DataNextEditCheck, which asks before discarding edits when blnDataChange is
' set.
Option Explicit On
Imports System.ComponentModel
Imports WeldeVio

Partial Public Class FrmBaseDetailsIP
    Inherits Form

    ''' <summary>
    ''' The body never calls MyBase.OnLoad, so the Form Load event is not raised through this
    ''' override, and screen setup happens only when MakeInitDisplay is called.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' 初期表示処理
    ''' </summary>
    Public Overridable Sub MakeInitDisplay()
        ' scr must exist and have its layout loaded before any other scr call below. Any failure
        ' shows the message with stack trace and disposes the form.
        Try
            '画面制御クラス初期化
            scr = New clsScreenCtl(info.DBECTL, info.CHAIN_CODE, info.USER_CODE)
            ' The layout file is DISPLAY_ID plus ".xml" inside DIR_CHAIN_XML; for example, "FA01"
            ' gives FA01.xml in that folder.
            scr.initScreen(IO.Path.Combine(info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'OEMタイトル読み込み
            If info.SYSTEM_OEM_FLG = 1 Then
                ' The OEM flag swaps the icon, background and toolbar images; the exit button then
                ' takes image 0 of oemImageList.
                scr.setOEMProperty(Icon, BackgroundImage, ctlPanel)
                ToolBar1.ImageList = oemImageList
                tbbExit.ImageIndex = 0
            End If


            'タイトル設定
            Text = scr.getMyTitle

            'グループ内　オブジェクトPROPERTY一括設定
            'SELLERＧＲＯＵＰ
            Call scr.setGroupBoxAllObjectProperty(grpSellerInfo, False)
            'SEARCH GROUP
            Call scr.setGroupBoxAllObjectProperty(grpSearch, False)
            '明細
            Call scr.setGroupBoxAllObjectProperty(grpDetail, True)

            '検索キーPROPERTY一括設定
            SetKeyControlsEnabled(False)

            ' SetDisplayShow loads the rows and pages them itself; the setPaging call after it
            ' recomputes from the same detailDataRowAry and puts the view back on page 1.
            SetDisplayShow()

            'ページング機能の初期設定
            setPaging()

            '画面開始をログに残す
            info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception

            'エラーメッセージ表示
            MsgBox("画面の作成に失敗しました" & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.Message & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

            '画面を閉じる
            Me.Dispose()

        End Try
    End Sub

#Region "コンボボックスWhereグループを読込み"

    ''' <summary>
    ''' Registers where-groups for the trade number and date combos only. SetComboSearchGroup also
    ''' covers cmbStatus.
    ''' </summary>
    Public Overridable Sub SetComboWhereGroup()
        Try
            'Combo用fa6002 WhereGroup
            Call scr.setComboSQLWhereGroup(Me.grpSearch.Name, cmbTradeNum)
            Call scr.setComboSQLWhereGroup(Me.grpSearch.Name, cmbOwnerShipDate)

        Catch ex As Exception
            ' Only the message is kept, so the stack trace a caller shows begins at this rethrow;
            ' the same pattern repeats in the methods below.
            Throw New Exception(ex.Message)
        End Try
    End Sub
#End Region

#Region "キーコントロールENABLED設定"

    ''' <summary>
    ''' Keys come from the key fields, and MakeInitDisplay passes False so the user cannot edit
    ''' them.
    ''' </summary>
    Public Overridable Sub SetKeyControlsEnabled(ByVal EnabledFlg As Boolean)

        Try

            txtPayerCd.Enabled = EnabledFlg
            txtShipLoc.Enabled = EnabledFlg
            txtStart.Enabled = EnabledFlg
            txtEnd.Enabled = EnabledFlg

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

#Region "サーチコンボVISIBLE設定"

    ''' <summary>
    ''' Despite the parameter name, this sets Enabled. SetDetailShow turns the combos off when one
    ''' page holds all rows.
    ''' </summary>
    Public Overridable Sub SetSearchControlsEnabled(ByVal visibleFlg As Boolean)

        Try

            cmbOwnerShipDate.Enabled = visibleFlg
            cmbTradeNum.Enabled = visibleFlg
            cmbStatus.Enabled = visibleFlg

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub

#End Region


#Region "サーチコントロールハンドラの追加、削除"

    ''' <summary>
    ''' Only cmbTradeNum and cmbOwnerShipDate get SearchComboChanged; cmbStatus has no handler.
    ''' AddHandler does not check for duplicates, so True and False calls must be paired, or each
    ''' selection runs the handler more than once.
    ''' </summary>
    Public Overridable Sub SetSearchComboHandle(ByVal setMode As Boolean)

        Try

            If setMode Then
                '設定する

                'ｺﾝﾎﾞ
                AddHandler cmbTradeNum.SelectedIndexChanged, AddressOf SearchComboChanged

                '日付
                AddHandler cmbOwnerShipDate.SelectedIndexChanged, AddressOf SearchComboChanged


            Else
                '外す

                'ｺﾝﾎﾞ
                RemoveHandler cmbTradeNum.SelectedIndexChanged, AddressOf SearchComboChanged

                '日付
                RemoveHandler cmbOwnerShipDate.SelectedIndexChanged, AddressOf SearchComboChanged

            End If

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub

#End Region

#Region "初期表示処理"

    ''' <summary>
    ''' Selecting index 0 needs at least one item in each visible combo. If handlers are attached,
    ''' each change also runs SearchComboChanged before the detail reload below.
    ''' </summary>
    Public Overridable Sub InitDisplay()

        Try
            '検索コンボは先頭の値を設定
            If cmbOwnerShipDate.Visible = True Then
                cmbOwnerShipDate.SelectedIndex = 0
            End If
            If cmbTradeNum.Visible = True Then
                cmbTradeNum.SelectedIndex = 0
            End If
            If cmbStatus.Visible = True Then
                cmbStatus.SelectedIndex = 0
            End If

            '明細の取得
            GetDetailData()

            'ページング機能
            setPaging()

            ' Rebinds from row 0, then rebuilds the total box list before summing, because
            ' SetTotalShow iterates that list.
            SetDetailShow(0)
            SetTotalGroup()
            SetTotalShow()


        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub

#End Region


#Region "コンボボックスWhereグループを読込み"

    ''' <summary>
    ''' Same as SetComboWhereGroup, plus cmbStatus.
    ''' </summary>
    Public Overridable Sub SetComboSearchGroup()
        Try
            'Combo用fa6002 WhereGroup
            Call scr.setComboSQLWhereGroup(Me.grpSearch.Name, cmbTradeNum)
            Call scr.setComboSQLWhereGroup(Me.grpSearch.Name, cmbOwnerShipDate)
            Call scr.setComboSQLWhereGroup(Me.grpSearch.Name, cmbStatus)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
#End Region

#Region "サーチコンボデータセット作成・コントロール追加"

    Public Overridable Sub MakeSearchCombo()

        Try

            ' The where hash is built from the same key text boxes as GetDetailData, so combo
            ' choices come from the same data set as the detail rows.
            Dim WHash As New WeldeVio.IT2EXHashTable

            'キーコントロールをハッシュにセット
            'cmbPayerCd : cmbOwnershipDate
            Call scr.setDBWhereHashWithTextBox(txtPayerCd, WHash, "")

            'cmbShipLoc : cmbTradeNum
            Call scr.setDBWhereHashWithTextBox(txtShipLoc, WHash, "")

            'dtpStart : dtpEnd
            Call scr.setDBWhereHashWithTextBoxFromTo(txtStart, txtEnd, WHash)

            '検索コンボにデータをセット
            Call scr.setGroupDBData(Me.grpSearch.Name, WHash)

            ' The rows are kept in the ComboMakeDataDrAry field, and the next call turns them into
            ' combo items for grpSearch.
            Call scr.getGroupDBDataRowArray(ComboMakeDataDrAry, Me.grpSearch.Name)

            Call scr.setComboBoxItemFromDataRowGroup(Me.grpSearch.Name, ComboMakeDataDrAry)

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub

#End Region

#Region "サーチコンボデータのソート"
    Public Overridable Sub SortSearchCombo()

        Try

            ' Index 0 is taken out so it is not sorted, then an empty string goes back at the top.
            ' Whatever was at index 0 is replaced, and SearchComboChanged treats that empty first
            ' entry as a reset.
            CType(cmbOwnerShipDate.Items, IList).RemoveAt(0)
            CType(cmbOwnerShipDate, WeldeVio.IT2EXCcmbBox).MySorted(1)
            CType(cmbOwnerShipDate.Items, IList).Insert(0, String.Empty)

            CType(cmbTradeNum, WeldeVio.IT2EXCcmbBox).MySorted(0)
            CType(cmbStatus, WeldeVio.IT2EXCcmbBox).MySorted(0)

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub
#End Region

#Region "明細画面のコンボデータ設定"

    ''' <summary>
    ''' Scans only direct children of grpDetail; any control whose name contains "cmbCol" anywhere
    ''' is filled. The name is read late-bound.
    ''' </summary>
    Public Overridable Sub MakeDetailCombo()

        Try

            For Each obj As Object In Me.grpDetail.Controls
                If obj.name.ToString.IndexOf("cmbCol") >= 0 Then
                    Call scr.setComboBoxItem(obj, Nothing)
                End If
            Next

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub
#End Region

#Region "サーチコンボに読込データセットを設定"

    ''' <summary>
    ''' The empty cmbTradeNum list acts as a run-once guard, so later calls leave the combos alone.
    ''' Handlers are detached around the fill and sort so the item changes do not fire
    ''' SearchComboChanged.
    ''' </summary>
    Public Overridable Sub SetComboMakeDataRowAry()

        Try

            'サーチコンボハンドラ解除
            If Me.cmbTradeNum.Items.Count = 0 Then
                Call SetSearchComboHandle(False)

                Call SetComboSearchGroup()

                'サーチコンボデータ設定
                Call MakeSearchCombo()

                Call SortSearchCombo()

                Call MakeDetailCombo()

                'サーチコンボハンドラ設定
                Call SetSearchComboHandle(True)

            End If
        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub
#End Region

#Region "サーチコンボ変更時処理"

    ''' <summary>
    ''' Focus moves to grpSearch first, as the existing comment says, before the lookup runs.
    ''' </summary>
    Public Overridable Sub SearchComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'フォーカスを移し、その後アクティブコントロールを強制的に変更する
        Me.grpSearch.Focus()

        Dim searchValue As Object

        ' GetSearchData only counts matches for the current combo choices. detailDataRowAry still
        ' holds every row and is what the loop searches. A zero count leaves the current page
        ' unchanged.
        Try

            'データを一旦取り直す
            Dim rowCount As Integer = GetSearchData()

            If rowCount = 0 Then
                'エラーメッセージ表示
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            Dim selectKeyValue As Object

            For i As Integer = 0 To detailDataRowAry.Length - 1

                ' The date combo matches the column bound to txtColB, and the trade number combo
                ' matches the column bound to txtColC.
                Select Case CType(sender, WeldeVio.IT2EXCcmbBox).Name
                    Case Me.cmbOwnerShipDate.Name
                        searchValue = detailDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColB"))

                    Case Me.cmbTradeNum.Name
                        searchValue = detailDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColC"))

                End Select

                'まず選択したコンボの値を取得
                selectKeyValue = CType(sender, WeldeVio.IT2EXCcmbBox).SelectedItem

                ' An empty selection resets to page 1; the call after the loop then shows row 0.
                If selectKeyValue = String.Empty Then
                    'リセット時のページング
                    setPaging()
                    Exit For
                End If

                If selectKeyValue = searchValue Then

                    ' Rows 0 to 14 are page 1, so only a first match beyond them changes the page.
                    If i > 14 Then

                        Dim mathFunc As New ClsFuncMathematics
                        Dim iplus As Integer = i + 1
                        ' Example: a match at i = 31 gives 32 / 15 = 2.13, rounded up to page 3.
                        txtPageNow.ValueText = mathFunc.RoundUp(iplus / 15, 0)

                        If txtPageNow.ValueText >= txtPageMax.ValueText Then
                            Me.picNext.Visible = False
                            Me.picBefore.Visible = True

                        Else
                            Me.picNext.Visible = True
                            Me.picBefore.Visible = True
                        End If

                        ' After Exit For, the call below the loop rebinds from the start of the
                        ' page. For page 3 that is row 30, not the matching row.
                        SetDetailShow(i)

                        Exit For

                    Else
                        'リセット時のページング
                        setPaging()
                        Exit For

                    End If

                End If

            Next

            ' The start row is (page − 1) × 15. This also runs when nothing matched, redisplaying
            ' the current page.
            SetDetailShow(Convert.ToInt32((txtPageNow.ValueText - 1) * 15))


        Catch ex As Exception

            ' Errors here are not rethrown. The form closes through OnClosing, so the discard
            ' prompt can still appear.
            MsgBox("画面の作成に失敗しました" & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.Message & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

            '画面を閉じる
            Me.Close()

        End Try

    End Sub

#End Region

#Region "明細データ取得"

    ''' <summary>
    ''' The hash is kept in detailWHash. detailDataRowAry receives every detail row, and paging,
    ''' totals and combo matching all read that array.
    ''' </summary>
    Public Overridable Sub GetDetailData()

        Try
            'DBへハッシュデータをセット
            Dim WHash As New WeldeVio.IT2EXHashTable

            'キーコントロールをハッシュにセット
            'cmbPayerCd : cmbOwnershipDate
            Call scr.setDBWhereHashWithTextBox(txtPayerCd, WHash, "")

            'cmbShipLoc : cmbTradeNum
            Call scr.setDBWhereHashWithTextBox(txtShipLoc, WHash, "")

            'dtpStart : dtpEnd
            Call scr.setDBWhereHashWithTextBoxFromTo(txtStart, txtEnd, WHash)

            '明細用IT2EXCtextBox群にデータをセット
            Call scr.setGroupDBData(Me.grpDetail.Name, WHash)

            detailWHash = WHash

            Call scr.getGroupDBDataRowArray(detailDataRowAry, Me.grpDetail.Name, detailWHash)

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub

#End Region

#Region "サーチデータ取得"

    ''' <summary>
    ''' The where values come from keyPayerCd and keyShiplocCd rather than the text boxes, plus each
    ''' combo with a selection. Index 0, the empty entry, still counts as a selection. Only the
    ''' count is returned; detailDataRowAry is not touched.
    ''' </summary>
    Public Function GetSearchData() As Integer

        Try
            'DBへハッシュデータをセット
            Dim WHash As New WeldeVio.IT2EXHashTable

            '検索文字列をセット（コントロールオブジェクトの値をソース文字列として引数に渡す）
            Call scr.setSingleBindDBWhere(Me.txtPayerCd.Name, keyPayerCd, WHash)
            Call scr.setSingleBindDBWhere(Me.txtShipLoc.Name, keyShiplocCd, WHash)

            'コンボ選択時は以下の項目を設定
            If cmbOwnerShipDate.SelectedIndex <> -1 Then
                Call scr.setSingleBindDBWhere(Me.cmbOwnerShipDate.Name, cmbOwnerShipDate.SelectedItem, WHash)
            End If
            If cmbTradeNum.SelectedIndex <> -1 Then
                Call scr.setSingleBindDBWhere(Me.cmbTradeNum.Name, cmbTradeNum.SelectedItem, WHash)
            End If

            '明細用IT2EXCtextBox群にデータをセット
            Dim dtRowAry() As DataRow

            Call scr.getGroupDBDataRowArray(dtRowAry, Me.grpDetail.Name, WHash)

            Return dtRowAry.Length

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

#End Region


#Region "画面解説情報の設定"
    ''' <summary>
    ''' お知らせ・参考
    ''' </summary>
    Public Overridable Sub SetDisplayShow()

        ' When CLAIM_CUTOFFTYPE is "0", only the start field is hidden; the end field stays
        ' visible.
        Try

            If info.CLAIM_CUTOFFTYPE = "0" Then
                lblStart.Visible = False
                txtStart.Visible = False
            End If

            ' The keys must be in the text boxes before the combo fill and detail load, because
            ' both build their where hash from these controls.
            txtPayerCd.Text = keyPayerCd
            txtShipLoc.Text = keyShiplocCd
            txtStart.Text = keyStart
            txtEnd.Text = keyEnd

            '全てのコンボデータを設定
            SetComboMakeDataRowAry()

            GetDetailData()

            'ページング機能
            setPaging()

            SetDetailShow(0)
            SetTotalGroup()
            SetTotalShow()

            grpDetail.Enabled = True

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try
    End Sub
#End Region

#Region "明細データの設定"

    ''' <summary>
    ''' Binds rows from dataRowNo into the grpDetail slots, and detailRowNo records that start.
    ''' </summary>
    Public Overridable Sub SetDetailShow(ByVal dataRowNo As Integer)

        Try

            scr.setGroupObjectDataBind(Me.grpDetail.Name, Me.detailDataRowAry, dataRowNo)

            detailRowNo = dataRowNo

            If detailDataRowAry.Length > 15 Then
                ' With more than one page, the slots left visible are the total minus the rows on
                ' earlier pages: for 40 rows on page 3, 40 − 30 = 10.
                scr.setGroupObjectVisibleFlase(Me.grpDetail.Name, CInt(scr.getGroupDBDataCount(Me.grpDetail.Name) - ((txtPageNow.ValueText - 1) * 15)))
            Else
                scr.setGroupObjectVisibleFlase(Me.grpDetail.Name, detailDataRowAry.Length)
            End If

            ' Search combos are useful only when rows span more than one 15-row page.
            If scr.getGroupDBDataCount(Me.grpDetail.Name) <= 15 Then
                '明細検索を不可にする
                SetSearchControlsEnabled(False)
            Else
                SetSearchControlsEnabled(True)
            End If

            ' Or evaluates both sides, and either an empty group count or an empty array shows the
            ' message.
            If scr.getGroupDBDataCount(Me.grpDetail.Name) <= 0 Or detailDataRowAry.Length <= 0 Then
                MsgBox("該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If


        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try

    End Sub
#End Region

#Region "合計値欄設定"

    ''' <summary>
    ''' The list is rebuilt on every call. txtTotal2 is included only if it is visible at that
    ''' moment, so visibility must be set first.
    ''' </summary>
    Public Overridable Sub SetTotalGroup()

        Try

            totalObjCollection = New Collection

            '使用するオブジェクトを設定
            totalObjCollection.Add(Me.txtTotal1)

            '表示する場合
            If txtTotal2.Visible = True Then
                totalObjCollection.Add(Me.txtTotal2)
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub

#End Region

#Region "合計値表示"

    ''' <summary>
    ''' Each total box sums its bound column over all of detailDataRowAry, not just the shown page;
    ''' for example, 100, 250 and 50 give "400". With no rows, the boxes keep their old text. A
    ''' DBNull in the column makes the addition throw.
    ''' </summary>
    Public Overridable Sub SetTotalShow()

        Try

            Dim fldName As String
            Dim Total As Long

            If detailDataRowAry.Length > 0 Then

                For Each obj As WeldeVio.IT2EXCtextBox In totalObjCollection

                    fldName = scr.getSingleBindDBColumnName(obj.Name)

                    For Each objRow As DataRow In detailDataRowAry
                        Total += objRow(fldName)
                    Next

                    obj.Text = CStr(Total)

                    ' Resetting the running sum keeps each box from including earlier boxes'
                    ' totals.
                    Total = 0

                Next

            End If

        Catch ex As Exception

            Throw New Exception(ex.Message)

        End Try


    End Sub

#End Region


    ''' <summary>
    ''' e.Button is never checked, so any ToolBar1 button leads here. The flag is cleared after
    ''' confirmation so OnClosing does not ask again.
    ''' </summary>
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        If DataNextEditCheck() = True Then
            blnDataChange = False
            Me.Close()
        End If

    End Sub

#Region "画面がクローズする時の処理"
    ''' <summary>
    ''' MyBase.OnClosing is not called, so the Closing event is not raised.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

        '次の処理へいってよいか？
        If DataNextEditCheck() = False Then
            e.Cancel = True
            Exit Sub
        End If

        ' closingFunc and the end log run only when the close was not cancelled above.
        closingFunc()

        '画面終了をログに残す
        info.setProcHistory(Me.Text, "画面終了", 0)

    End Sub

    ''' <summary>
    ''' MyBase.OnClosed is not called, so the Closed event is not raised; the form is disposed right
    ''' away.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' An empty hook for derived forms. It runs after the discard check and before the end log
    ''' entry.
    ''' </summary>
    Public Overridable Sub closingFunc()
    End Sub

#End Region

#Region "次の処理へいってよいか判定"
    ''' <summary>
    ''' Returns True when there are no pending edits or the user answers Yes. If an exception is
    ''' caught, the function falls through and returns the Boolean default, False, which blocks
    ''' closing.
    ''' </summary>
    Public Overridable Function DataNextEditCheck() As Boolean

        Try
            If blnDataChange = True Then
                If MsgBox("編集中です。編集中の情報を破棄してもよろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                    '終了
                    Return True
                Else
                    '終了しない
                    Return False
                End If
            Else
                Return True
            End If

        Catch ex As Exception

        End Try
    End Function
#End Region

#Region "ページング機能"
    ''' <summary>
    ''' More than 15 rows gives RoundUp(n / 15) pages; for example, 31 rows gives 2.07, rounded up
    ''' to 3. The view starts on page 1 with only Next shown. Errors are shown here and not
    ''' rethrown.
    ''' </summary>
    Public Overridable Sub setPaging()

        Try

            If detailDataRowAry.Length > 15 Then

                Dim mathFunc As New ClsFuncMathematics
                'ページング機能
                txtPageMax.ValueText = mathFunc.RoundUp(detailDataRowAry.Length / 15, 0)
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                Me.picBefore.Visible = False
                Me.picNext.Visible = True

            Else
                ' With one page or less, txtPageMax keeps its previous value while hidden.
                txtPageNow.ValueText = 1
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                Me.picBefore.Visible = False
                Me.picNext.Visible = False
            End If


        Catch ex As Exception

            MsgBox("画面の作成に失敗しました(ページング機能)" & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.Message & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

    ''' <summary>
    ''' Hides paging and sets both counters to 1, whatever the row count.
    ''' </summary>
    Public Overridable Sub setPagingOff()

        Try
            'ページング機能
            txtPageNow.ValueText = 1
            txtPageMax.ValueText = 1
            txtPageMax.Visible = False
            txtPageNow.Visible = False
            lblPaging.Visible = False
            Me.picBefore.Visible = False
            Me.picNext.Visible = False


        Catch ex As Exception

            MsgBox("画面の作成に失敗しました(ページング機能)" & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.Message & Microsoft.VisualBasic.ControlChars.CrLf _
                & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

    ''' <summary>
    ''' Errors from PageBefore are shown here rather than passed on.
    ''' </summary>
    Public Overridable Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click

        Try

            PageBefore()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & Microsoft.VisualBasic.ControlChars.CrLf _
               & ex.Message & Microsoft.VisualBasic.ControlChars.CrLf _
               & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    Public Overridable Sub PageBefore()

        Try

            ' There is no lower bound check here. picBefore is hidden on page 1, so it cannot be
            ' clicked there.
            txtPageNow.ValueText -= 1

            If txtPageNow.ValueText <= 1 Then
                '１ページ目
                Me.picBefore.Visible = False
                Me.picNext.Visible = True

            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If


            ' Page 2 starts at row (2 − 1) × 15 = 15.
            SetDetailShow(Convert.ToInt32((txtPageNow.ValueText - 1) * 15))

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Errors from PageNext are shown here rather than passed on.
    ''' </summary>
    Public Overridable Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try

            PageNext()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & Microsoft.VisualBasic.ControlChars.CrLf _
               & ex.Message & Microsoft.VisualBasic.ControlChars.CrLf _
               & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Public Overridable Sub PageNext()

        Try

            txtPageNow.ValueText += 1

            ' Example: with 3 pages, moving from page 2 to 3 hides Next and shows rows from 30.
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                Me.picNext.Visible = False
                Me.picBefore.Visible = True

            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If


            SetDetailShow(Convert.ToInt32((txtPageNow.ValueText - 1) * 15))

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

End Class

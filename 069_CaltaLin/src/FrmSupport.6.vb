' Keeps tax rate and switch-date rows for two chains in two XML-backed datasets, and also shows
' environment information and starts two helper tools. Adding a row runs from btnAddTaxInfo_Click
' through the input checks in txt_TextChanged and txt_Leave to btnTaxSave_Click. btnTaxSave_Click
' looks for duplicates with DupliCheck and then calls TaxInfoSave. Deleting starts from a grid
' button and goes through TaxInfoDelete, and both save and delete rewrite the chain's whole XML
' file before calling showTaxList to rebuild the grid. chk_CheckedChanged is attached only through
' AddHandler, so code that sets the two check boxes detaches it first and attaches it again
' afterwards. setBasicInfo fills the info labels from the registry, a settings XML file and a
' database file.
Imports System.Xml
Imports Microsoft.Win32
Imports System.Data.sqlClient
Imports System.Data.OleDb
Imports IT2Compress

Partial Public Class FrmSupport
    Inherits System.Windows.Forms.Form

#Region "変数"

    ''' <summary>
    ''' strBGText holds the last text that passed the character check and is shared by both edit
    ''' boxes. It is restored when a bad character is typed and cleared when a box is left empty or holding a
    ''' valid value.
    ''' </summary>
    Dim strBGText As String

#End Region

#Region "消費税情報設定タブ"
    '== 20190604 MOD 消費税変更対応 START  ===================================================
    Private Sub dgTaxSetList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTaxSetList.CellContentClick
        ' Handles clicks on any cell, but only the button column triggers a delete, and only after
        ' the user confirms it.
        Try

            Dim dgv As System.Windows.Forms.DataGridView = CType(sender, System.Windows.Forms.DataGridView)

            ' Header clicks have RowIndex -1 and are ignored.
            If (e.RowIndex >= 0) Then

                ' Removing before the AddHandler below keeps chk_CheckedChanged from being
                ' attached twice when it is already attached on entry.
                RemoveHandler chk10000.CheckedChanged, AddressOf chk_CheckedChanged
                RemoveHandler chk10001.CheckedChanged, AddressOf chk_CheckedChanged

                'ボタン列がクリックされた場合
                If (TypeOf dgv(e.ColumnIndex, e.RowIndex) Is DataGridViewButtonCell) Then

                    ' Columns 0, 1 and 2 of the row hold the chain name, tax rate and switch date;
                    ' the same three values go to TaxInfoDelete, which matches rows on them.
                    If MsgBox("以下の消費税情報を削除します。よろしいですか？" & Chr(13) & Chr(10) & _
                              "チェーン：" & dgv(0, e.RowIndex).Value & Chr(13) & Chr(10) & _
                              "消費税率：" & dgv(1, e.RowIndex).Value & Chr(13) & Chr(10) & _
                              "切替検収日：" & dgv(2, e.RowIndex).Value, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "削除確認") = vbYes Then

                        '削除処理
                        If Not TaxInfoDelete(dgv(0, e.RowIndex).Value,
                                             dgv(1, e.RowIndex).Value,
                                             dgv(2, e.RowIndex).Value) Then
                            ' TaxInfoDelete returns False when no row matches the rate and date;
                            ' errors it rethrows are reported by the Catch below instead.
                            MsgBox("削除処理に失敗しました。" & Chr(13) & Chr(10), MsgBoxStyle.Exclamation, "削除処理エラー")
                            Exit Sub
                        End If
                    End If

                End If

                AddHandler chk10000.CheckedChanged, AddressOf chk_CheckedChanged
                AddHandler chk10001.CheckedChanged, AddressOf chk_CheckedChanged

            End If

        Catch ex As Exception
            ' Any error, including one rethrown by TaxInfoDelete, is shown with its message and
            ' stack trace.
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "一覧内ボタン押下処理")
            Exit Sub

        End Try
    End Sub
    '== 20190604 MOD 消費税変更対応 End    ===================================================

    Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Keeps at least one chain selected: when a change leaves both boxes unchecked, the
            ' box just cleared is set back to True. That assignment raises CheckedChanged again,
            ' but with one box checked the condition is false and the nested call does nothing.
            If chk10000.Checked = False AndAlso chk10001.Checked = False Then
                MsgBox("どちらかのチェーンを必ず指定してください", MsgBoxStyle.Information, "チェック処理")
                CType(sender, CheckBox).Checked = True
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "チェックボックスチェック処理")
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Rejects, as it is typed, any character other than 0-9, plus '.' in txtChangeDate only. The
    ''' last accepted text lives in the shared strBGText, and a rejected edit restores it.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTaxRate.TextChanged, txtChangeDate.TextChanged
        Dim strBGTemp As String = String.Empty
        Dim intSelectionStart As Integer = 0

        Try
            '変わる前の内容を取っておく

            Dim textObject As TextBox
            Dim strBuffer As String

            textObject = CType(sender, TextBox)
            strBuffer = textObject.Text

            '値がない場合は終了
            If strBuffer.Trim() = String.Empty Then
                ' Blank or all-space text is neither checked nor stored, so strBGText keeps its
                ' previous value.
                Exit Sub
            End If

            ' The caret position after the edit is recorded so it can be moved back by as many
            ' characters as the restore removes.
            intSelectionStart = textObject.SelectionStart

            '一文字ずつ、半角数値かどうか評価
            Dim strWork As String

            For intI As Integer = 0 To strBuffer.Length - 1
                strWork = strBuffer.Substring(intI, 1)
                ' Each character is compared as a one-character string against "0" and "9";
                ' anything outside that range fails unless it is a '.' in the rate box.
                If (strWork < "0" OrElse strWork > "9") Then
                    If strWork = "." Then
                        If textObject.Name = "txtChangeDate" Then
                            MsgBox("許可されていない文字が入力されました" & Chr(13) & Chr(10) & _
                                       "この項目は半角数値のみ入力できます", MsgBoxStyle.Exclamation, "入力チェック")
                            GoTo PUT_OLD_VALUE
                        End If
                    Else
                        MsgBox("許可されていない文字が入力されました" & Chr(13) & Chr(10) & _
                                     "この項目は半角数値のみ入力できます", MsgBoxStyle.Exclamation, "入力チェック")
                        GoTo PUT_OLD_VALUE
                    End If
                End If
            Next intI

            '全ての条件をクリアしていたら、バッファに格納
            strBGText = strBuffer
            Exit Sub

            '警告が出たとき、変わる前の値にする
PUT_OLD_VALUE:
            ' Setting Text raises TextChanged again with the old text, which passes the loop and
            ' is stored back into strBGText. Example: strBGText "8", the user types "x" after it,
            ' so strBuffer is "8x" with the caret at 2; the text returns to "8" and the caret goes
            ' to 2 - (2 - 1) = 1, the end of the text.
            textObject.Text = strBGText   '変わる前のテキストを戻す
            If intSelectionStart >= 0 Then
                textObject.SelectionStart = (intSelectionStart - (strBuffer.Length - strBGText.Length))
            Else
                textObject.SelectionStart = 0
            End If


        Catch ex As Exception
            ' An exception leaves the text as it is and shows no message.
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs whole-value checks when either box loses focus. On failure, focus returns to the box
    ''' and strBGText is kept. When the box is empty or valid, strBGText is cleared, so a bad
    ''' character typed next in the other box cannot restore this box's text there.
    ''' </summary>
    Private Sub txt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtTaxRate.Leave, txtChangeDate.Leave

        Dim strBGTemp As String = String.Empty

        Try

            Dim textObject As TextBox = CType(sender, TextBox)
            Dim strBuffer As String = textObject.Text

            If strBuffer.Trim = String.Empty Then strBGText = String.Empty : Exit Sub
            If textObject.Name = "txtChangeDate" Then
                If strBuffer = String.Empty Then
                    Exit Sub
                End If
                ' CheckDateChange returns empty for input that is not eight characters, such as
                ' "2019101", or that IsDate rejects.
                If CheckDateChange(strBuffer) = String.Empty Then
                    MsgBox("日付の入力形式が正しくありません。" & vbCrLf _
                         & "日付フォーマットは、「YYYYMMDD」で入力して下さい。", MsgBoxStyle.Exclamation, "日付フォーマットチェック")
                    txtChangeDate.Focus()
                    Exit Sub
                End If
            Else
                ' Text that cannot be parsed becomes 0 through GetDecimalItem and fails here too.
                ' A value passes only when strictly between 0 and 100: "8" and "99.9" pass, "0"
                ' and "100" fail.
                If GetDecimalItem(strBuffer) <= 0 OrElse GetDecimalItem(strBuffer) >= 100 Then
                    MsgBox("消費税率は0.1～99.9の間の数値で設定してください。", MsgBoxStyle.Exclamation, "消費税率チェック")
                    txtTaxRate.Focus()
                    Exit Sub
                End If
            End If


            strBGText = String.Empty
            Exit Sub

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Accepts only an eight-character yyyyMMdd string. It returns that string unchanged when
    ''' IsDate accepts the month/day/year text built from it, and an empty string for every other
    ''' input.
    ''' </summary>
    Public Function CheckDateChange(ByVal strDate As String) As String

        Dim strChangeDate As String = Format(Date.Now, "yyyy")
        Dim strChangeYear As String
        Dim strChangeMonth As String
        Dim strChangeDay As String


        If strChangeDate.Length >= 4 Then
            strChangeDate = Format(Date.Now, "yyyy")
        End If

        Select Case strDate.Length
            Case 0
                CheckDateChange = String.Empty
                Exit Function
            Case 8
                ' Mid is 1-based, so "20191001" gives year "2019", month "10" and day "01".
                strChangeYear = Mid(strDate, 1, 4)
                strChangeMonth = Mid(strDate, 5, 2)
                strChangeDay = Mid(strDate, 7, 2)
            Case Else
                CheckDateChange = String.Empty
                Exit Function
        End Select
        '2012.12.15 MOD START
        If Not IsDate("#" & strChangeMonth & "/" & strChangeDay & "/" & strChangeYear & "#") Then
            CheckDateChange = String.Empty
        Else
            ' For "20191001" the checked text is "#10/01/2019#" and the result is "20191001"
            ' again.
            CheckDateChange = strChangeYear & strChangeMonth & strChangeDay
        End If
        '2012.12.15 MOD END
    End Function

    '==================================================================================================================
    ' 処理名　： 登録ボタン押下処理
    ' 処理内容： 消費税情報登録ファイルの設定ファイルに追記する
    '==================================================================================================================
    Private Sub btnTaxSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTaxSave.Click
        Try

            ' Only emptiness is checked here; format and range are checked in txt_Leave when each
            ' box is left.
            If txtTaxRate.Text = String.Empty Then
                MsgBox("消費税率が入力されていません。" & Chr(13) & Chr(10) & _
                       "値を入力して下さい。", MsgBoxStyle.Exclamation, "入力チェック")
                Exit Sub
            End If

            If txtChangeDate.Text = String.Empty Then
                MsgBox("切替検収日が入力されていません。" & Chr(13) & Chr(10) & _
                       "値を入力して下さい。", MsgBoxStyle.Exclamation, "入力チェック")
                Exit Sub
            End If

            '同一日付の情報を入力していないか確認
            If chk10000.Checked Then
                ' Mode 1 matches on changeDate; chain flag 0 searches the first chain's dataset
                ' and 1 the second. A date already present in any checked chain stops the save
                ' before anything is written.
                If DupliCheck(txtChangeDate.Text, 1, 0) Then
                    MsgBox("soldelioの設定に同切替検収日の情報が存在します。" & Chr(13) & Chr(10) & _
                           "切替検収日が同じ情報は登録できません。", MsgBoxStyle.Exclamation, "入力チェック")
                    Exit Sub
                End If
            End If

            If chk10001.Checked Then
                If DupliCheck(txtChangeDate.Text, 1, 1) Then
                    MsgBox("ホンダ産業の設定に同切替検収日の情報が存在します。" & Chr(13) & Chr(10) & _
                           "切替検収日が同じ情報は登録できません。", MsgBoxStyle.Exclamation, "入力チェック")
                    Exit Sub
                End If
            End If


            '== 20190604 ADD 消費税変更対応 START  ===================================================
            MsgBox("登録する切替検収日[" & txtChangeDate.Text & "]以降の検収日で既に請求データを" & Chr(13) & Chr(10) & _
                   "作成している場合、登録する消費税率は反映されないのでご注意ください。" & Chr(13) & Chr(10) & _
                   "※反映させるには、切替検収日[" & txtChangeDate.Text & "]以降の検収日で作成した" & Chr(13) & Chr(10) & _
                   "請求データを削除し、再作成する必要があります。", MsgBoxStyle.Information, "消費税情報登録に関する警告")
            '== 20190604 ADD 消費税変更対応 End    ===================================================

            If Not TaxInfoSave() Then
                MsgBox("保存処理に失敗しました。" & Chr(13) & Chr(10), MsgBoxStyle.Exclamation, "保存処理エラー")
                Exit Sub
            End If

            ' After a save the edit panel closes, and the grid and add button that
            ' btnAddTaxInfo_Click disabled are enabled again.
            MsgBox("登録が完了しました", MsgBoxStyle.Information, "保存完了")
            grpTaxInfoEdit.Visible = False
            dgTaxSetList.Enabled = True
            btnAddTaxInfo.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "保存ボタン押下処理")
            Exit Sub

        End Try
    End Sub


    Private Sub btnAddTaxInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTaxInfo.Click
        Try

            ' The handler is detached while the boxes are set, because unchecking both here would
            ' otherwise show its message and force a box back on.
            RemoveHandler chk10000.CheckedChanged, AddressOf chk_CheckedChanged
            RemoveHandler chk10001.CheckedChanged, AddressOf chk_CheckedChanged

            '入力項目の初期化
            txtTaxRate.Text = String.Empty
            txtChangeDate.Text = String.Empty

            'チェック状態設定
            If taxSetFile10000 <> String.Empty Then
                ' A chain is offered only when its settings file path is set. Its box starts
                ' checked, so by default a new entry goes to every configured chain.
                chk10000.Checked = True
                chk10000.Enabled = True
            Else
                chk10000.Checked = False
                chk10000.Enabled = False
            End If
            If taxSetFile10001 <> String.Empty Then
                chk10001.Checked = True
                chk10001.Enabled = True
            Else
                chk10001.Checked = False
                chk10001.Enabled = False
            End If

            '編集項目の設定
            txtTaxRate.Enabled = True
            txtChangeDate.Enabled = True

            '編集パネルの表示
            grpTaxInfoEdit.Visible = True
            ' The list and the add button stay disabled until save or cancel, so no row can be
            ' deleted while an entry is being edited.
            dgTaxSetList.Enabled = False
            btnAddTaxInfo.Enabled = False

            AddHandler chk10000.CheckedChanged, AddressOf chk_CheckedChanged
            AddHandler chk10001.CheckedChanged, AddressOf chk_CheckedChanged

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "追加ボタン押下処理")
            Exit Sub

        End Try
    End Sub


    Private Sub btnEditCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCancel.Click
        Try
            '画面項目の初期化、画面の初期化
            txtTaxRate.Text = String.Empty
            ' Clearing the boxes raises TextChanged with empty text, which returns without
            ' touching strBGText.
            txtChangeDate.Text = String.Empty
            grpTaxInfoEdit.Visible = False
            dgTaxSetList.Enabled = True
            btnAddTaxInfo.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "キャンセルボタン押下処理")
            Exit Sub
        End Try
    End Sub

    '==================================================================================================================
    ' 処理名　： 消費税情報新規追加処理
    ' 処理内容： 消費税情報登録ファイルの設定ファイルに追記する
    '==================================================================================================================
    Private Function TaxInfoSave() As Boolean
        ' Each checked chain gets its own row and file write. The first chain's file is written
        ' before the second chain is started, so a failure in the second leaves the first saved.
        Try

            Dim drSave As DataRow = Nothing
            Dim strSearchCond As String = String.Empty

            'soldelio
            If chk10000.Checked Then

                drSave = dsTaxSet10000.Tables(0).NewRow()
                ' listNo is one more than the highest number already in that dataset, from
                ' getManageMaxNo.
                drSave.Item("listNo") = getManageMaxNo(dsTaxSet10000)
                ' The rate is stored as the trimmed text parsed to Decimal, while changeDate keeps
                ' the typed text as it is.
                drSave.Item("taxRate") = GetDecimalItem(txtTaxRate.Text.Trim())
                drSave.Item("changeDate") = txtChangeDate.Text
                drSave.Item("VisibleFlag") = "TRUE"                                                     '2012.09.07

                dsTaxSet10000.Tables(0).Rows.Add(drSave)
                ' The row is committed, and then WriteXml rewrites the whole file with every row
                ' of the dataset.
                dsTaxSet10000.AcceptChanges()

                dsTaxSet10000.WriteXml(taxSetFile10000)

            End If

            'selverex
            If chk10001.Checked Then

                drSave = dsTaxSet10001.Tables(0).NewRow()
                drSave.Item("listNo") = getManageMaxNo(dsTaxSet10001)
                drSave.Item("taxRate") = GetDecimalItem(txtTaxRate.Text.Trim())
                drSave.Item("changeDate") = txtChangeDate.Text
                drSave.Item("VisibleFlag") = "TRUE"                                                     '2012.09.07

                dsTaxSet10001.Tables(0).Rows.Add(drSave)
                dsTaxSet10001.AcceptChanges()


                dsTaxSet10001.WriteXml(taxSetFile10001)

            End If

            '一覧の更新
            Call showTaxList()

            TaxInfoSave = True

        Catch ex As Exception
            ' Errors are rethrown with a prefix, so the calling button handler shows them in its
            ' own message.
            Throw New Exception("消費税率情報保存処理にてエラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Converts a grid, text or registry value to Decimal. DBNull and exceptions give 0; text that
    ''' Decimal.TryParse cannot read gives OverFlowDec, which defaults to 0. obj is converted to
    ''' String for TryParse. Example: "8.5" gives 8.5, "abc" gives 0.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Try
            Dim curItem As Decimal = 0
            If IsDBNull(obj) Then
                Return 0
            ElseIf Decimal.TryParse(obj, curItem) Then
                Return curItem
            Else
                Return OverFlowDec
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function DupliCheck(ByVal value As String, ByVal chkMode As Integer, ByVal chainFlag As Integer) As Boolean

        Try

            Dim taxRate As String = txtTaxRate.Text.Trim()
            Dim strSearchCond As String = String.Empty

            'モードの設定
            '0:消費税率
            '1:切替検収日
            If chkMode = 0 Then
                ' Mode 0 compares the parsed rate as text, so "8.0" becomes the filter taxRate =
                ' '8.0'; mode 1 compares the date string exactly. Any other chkMode leaves the
                ' filter empty, which DataTable.Select treats as matching every row.
                strSearchCond = "taxRate = '" & GetDecimalItem(value) & "'"
            ElseIf chkMode = 1 Then
                strSearchCond = "changeDate = '" & value & "'"
            End If

            '消費税の重複チェック
            '0:soldelio
            '1:selverex
            If chainFlag = 0 AndAlso dsTaxSet10000.Tables(0).Select(strSearchCond).Length > 0 Then
                ' Only the dataset chosen by chainFlag is searched; a chainFlag other than 0 or 1
                ' reports no duplicate.
                Return True
            ElseIf chainFlag = 1 AndAlso dsTaxSet10001.Tables(0).Select(strSearchCond).Length > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New Exception("消費税李重複登録チェック処理にてエラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    '==================================================================================================================
    ' 処理名　： 消費税情報削除処理
    ' 処理内容： 消費税情報を抽出し、該当する行を削除する
    '==================================================================================================================
    Private Function TaxInfoDelete(ByVal chainName As String, ByVal taxRate As String, ByVal changeDate As String) As Boolean
        ' Finds rows in the chain's dataset whose taxRate and changeDate text equal the grid
        ' values. It deletes the first match, rewrites that chain's file and refreshes the list.
        ' When nothing matches, it exits with the default result False.
        Try

            Dim drDelete() As DataRow = Nothing
            Dim strSearchCondition As String = String.Empty

            '検索条件の設定
            strSearchCondition = "taxRate = '" & taxRate & "' AND changeDate = '" & changeDate & "'"

            Select Case chainName
                Case "soldelio"
                    '該当データの抽出
                    drDelete = dsTaxSet10000.Tables(0).Select(strSearchCondition)
                    If drDelete.Length = 0 Then
                        Exit Function
                    End If
                    '行の削除
                    drDelete(0).Delete()
                    ' Delete followed by AcceptChanges removes the row from the table outright
                    ' before the file is rewritten.
                    dsTaxSet10000.AcceptChanges()
                    '書き込み
                    dsTaxSet10000.WriteXml(taxSetFile10000)

                Case "selverex"
                    '該当データの抽出
                    drDelete = dsTaxSet10001.Tables(0).Select(strSearchCondition)
                    If drDelete.Length = 0 Then
                        Exit Function
                    End If
                    '行の削除
                    drDelete(0).Delete()
                    dsTaxSet10001.AcceptChanges()
                    '書き込み
                    dsTaxSet10001.WriteXml(taxSetFile10001)

            End Select

            '一覧の更新
            Call showTaxList()

            TaxInfoDelete = True

        Catch ex As Exception
            Throw New Exception("消費税率情報削除処理にてエラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function

    '==================================================================================================================
    ' 処理名　： 消費税設定ファイル作成処理
    ' 処理内容： 消費税情報を登録するためのファイルを作成する
    '==================================================================================================================
    Private Function CreateTaxSetFile(ByVal filepath As String) As Boolean
        ' Builds a new settings file with dataset TaxData and table TaxSetting, whose four columns
        ' are added without a type and so hold strings. The table is seeded with two rows whose
        ' VisibleFlag is FALSE. A write failure shows the error and returns False.
        Try

            Dim dsTaxSetFile As New DataSet
            Dim dsRow As DataRow = Nothing
            Dim dsTable As New DataTable

            dsTable.TableName = "TaxSetting"
            dsTable.Columns.Add("listNo")
            dsTable.Columns.Add("taxRate")
            dsTable.Columns.Add("changeDate")
            dsTable.Columns.Add("VisibleFlag")

            dsTaxSetFile = New DataSet
            dsTaxSetFile.DataSetName = "TaxData"
            dsTaxSetFile.Tables.Add(dsTable)

            '## 2012.09.07 MOD START
            'Rowのデータ設定
            dsRow = dsTaxSetFile.Tables(0).NewRow()
            dsRow.Item("listNo") = "1"
            dsRow.Item("taxRate") = "5"
            dsRow.Item("changeDate") = "00000000"               '2012.09.05
            dsRow.Item("VisibleFlag") = "FALSE"
            dsTaxSetFile.Tables(0).Rows.Add(dsRow)

            dsRow = dsTaxSetFile.Tables(0).NewRow()
            dsRow.Item("listNo") = "2"
            dsRow.Item("taxRate") = "8"
            dsRow.Item("changeDate") = "20140401"               '2012.09.05
            dsRow.Item("VisibleFlag") = "FALSE"
            dsTaxSetFile.Tables(0).Rows.Add(dsRow)
            '## 2012.09.07 MOD END

            dsTaxSetFile.WriteXml(filepath)

            CreateTaxSetFile = True

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "消費税設定ファイル作成")
            CreateTaxSetFile = False
        End Try
    End Function

    Private Function getManageMaxNo(ByVal ds As DataSet) As String
        ' Returns the next list number as text: the highest listNo, compared through
        ' GetIntegerItem, plus one; an empty table gives "0". Comparing as numbers matters because
        ' as strings "10" sorts before "2". With listNo values that GetIntegerItem reads as 1, 2
        ' and 10, the result is "11".
        Try
            Dim strSortCond As String = String.Empty
            Dim drSearch() As DataRow = Nothing

            '全行を数値として比較し最大のデータを取得する
            drSearch = ds.Tables(0).Select()
            If drSearch.Length = 0 Then
                Return "0"
            Else
                Dim drMax As DataRow = drSearch(0)
                For Each dr As DataRow In drSearch
                    ' Ties keep the earlier row, which makes no difference to the number returned.
                    If GetIntegerItem(dr.Item("listNo")) > GetIntegerItem(drMax.Item("listNo")) Then drMax = dr
                Next
                Return GetStringItem(GetIntegerItem(drMax.Item("listNo")) + 1)
            End If

        Catch ex As Exception
            Throw New Exception("管理番号最大値取得処理にてエラー" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Function
#End Region


    Private Sub btnNeoLogTool_Click(sender As Object, e As EventArgs) Handles btnNeoLogTool.Click
        Try
            ' Starts the tool from the bin2 folder under getMypath() and waits for it to exit, so
            ' this form does not respond until the tool closes. Any start failure shows a fixed
            ' message.
            Dim neoLogTool As String = System.IO.Path.Combine(getMypath(), "bin2\NeoLogAcquisition.exe")

            Using neoLogProcess As Process = Process.Start(neoLogTool, "")
                neoLogProcess.WaitForExit()
            End Using

        Catch ex As Exception
            MsgBox("PRIVANOLiteNeoログ取得ツールの起動に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnDataDeleteTool_Click(sender As Object, e As EventArgs) Handles btnDataDeleteTool.Click
        Try
            ' Same pattern as the log tool: the form blocks until the delete tool exits.
            Dim dataDeleteTool As String = System.IO.Path.Combine(getMypath(), "bin2\DataDeleteTool.exe")

            Using dataDeleteProcess As Process = Process.Start(dataDeleteTool, "")
                dataDeleteProcess.WaitForExit()
            End Using

        Catch ex As Exception
            MsgBox("データ削除ツールの起動に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    Private Sub setBasicInfo()
        Try
            ' The open-folder button is enabled only when the registry gives a non-empty install
            ' directory.
            lblInstallDir.Text = getInfoReg("Dir")
            If Not lblInstallDir.Text.Equals(String.Empty) Then
                btnOpenInstallDir.Enabled = True
            End If

            lblFrameworkVersion.Text = getFrameworkInfo()
            lblNeoVersion.Text = getPRIVANOLiteNeoVerInfo()

            ' If the chain combo cannot be filled the method stops here, leaving lblURL as it was.
            If Not setChainComboForURL() Then
                Exit Sub
            End If
            lblURL.Text = String.Empty

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Exit Sub
        End Try
    End Sub

    Private Sub btnOpenInstallDir_Click(sender As Object, e As EventArgs) Handles btnOpenInstallDir.Click
        Try
            ' The explorer /root, switch opens a window rooted at the path shown in
            ' lblInstallPath.
            Shell("explorer /root," & lblInstallPath.Text, AppWinStyle.NormalFocus)

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "インストールディレクトリを開く")
            Exit Sub
        End Try
    End Sub

    Private Function getFrameworkInfo() As String

        Try
            Dim strGetFromReg As String = String.Empty
            Dim objReg As Microsoft.Win32.RegistryKey
            Dim decFrameworkNum As Decimal = 0
            Dim strFramework As String = String.Empty

            Dim regKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine

            ' A v4\Full key means the version is read from its Release value. Without that key, a
            ' bare v4 key means 4.0 and no key at all means no 4.x install.
            objReg = regKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", False)

            If IsNothing(objReg) Then

                objReg = regKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4", False)

                If IsNothing(objReg) Then

                    strFramework = ".NET Framework 4系インストールなし"

                Else

                    strFramework = ".NET Framework 4.0"
                    objReg.Close()

                End If
            Else
                ' A missing Release value reads as 0 through GetDecimalItem and falls to Case
                ' Else. Values above the largest listed one are reported as beyond 4.7.2, and
                ' unlisted values below it are reported as 4.0.
                decFrameworkNum = GetDecimalItem(objReg.GetValue("Release"))

                Select Case decFrameworkNum

                    Case 378389
                        strFramework = ".NET Framework 4.5"
                    Case 378675, 378758
                        strFramework = ".NET Framework 4.5.1"
                    Case 379893
                        strFramework = ".NET Framework 4.5.2"
                    Case 393295, 393297
                        strFramework = ".NET Framework 4.6"
                    Case 394254, 394271
                        strFramework = ".NET Framework 4.6.1"
                    Case 394802, 394806
                        strFramework = ".NET Framework 4.6.2"
                    Case 460798, 460805
                        strFramework = ".NET Framework 4.7"
                    Case 461308, 461310
                        strFramework = ".NET Framework 4.7.1"
                    Case 461808, 461814
                        strFramework = ".NET Framework 4.7.2"
                    Case Is > 461814
                        strFramework = ".NET Framework 4.7.2 を超過"
                    Case Else
                        strFramework = ".NET Framework 4.0"

                End Select

                objReg.Close()
            End If

            getFrameworkInfo = strFramework
        Catch ex As Exception
            ' Any registry error returns the shared strGetErr text instead of a version.
            getFrameworkInfo = strGetErr
            Exit Function
        End Try
    End Function

    Private Function getPRIVANOLiteNeoVerInfo() As String
        Try

            ' Reads the version string from a settings XML file under strMyPath; a missing file or
            ' any error gives an empty string.
            Dim strSettingPath As String = System.IO.Path.Combine(strMyPath, "PRIVANOLiteNeo\System.settings")
            Dim strGetVersion As String = String.Empty

            If Not System.IO.File.Exists(strSettingPath) Then Return String.Empty

            Dim xDoc As New XmlDocument()
            ' Clearing XmlResolver stops Load from fetching external resources the file refers to.
            xDoc.XmlResolver = Nothing
            xDoc.Load(strSettingPath)

            Dim xmlList As XmlNodeList = xDoc.SelectNodes("//setting[@name='Version']/value")

            ' When several Version settings exist, the last one's InnerXml wins; if there are
            ' none, the result stays empty.
            For i As Integer = 0 To xmlList.Count - 1
                strGetVersion = xmlList.Item(i).InnerXml
            Next

            Return strGetVersion

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    Private Function setChainComboForURL() As Boolean
        Try

            ' The combo is cleared first, so a failed call leaves it empty or partly filled.
            cboChainForURL.Items.Clear()
            '2013.01.29 ADD START
            'quateren.mdbの検索箇所
            If Not System.IO.File.Exists(strMyPath & striTERAN_MDBPath) Then
                '2013.01.29 ADD END
                MsgBox("quateRen.mdbが存在しません", MsgBoxStyle.Exclamation, "再送信設定")
                ' A missing database file ends here with False after the message, before any
                ' connection is opened.
                Return False
            End If

            'quateren.mdbオープン
            Dim cnToTeran As OleDbConnection

            Dim SQLCnStr As String = Nothing                        'DB接続文字列保管用変数
            Dim SQLCm As OleDbCommand                               'コマンド用変数
            Dim SQLDr As OleDbDataReader                            'リーダー変数

            '--- DB接続文字列取得 ----------------------------------------------
            SQLCnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & striTERAN_MDBPath
            ' The file is opened through the Jet OLE DB provider, with the path built from
            ' strMyPath and striTERAN_MDBPath.
            cnToTeran = New OleDbConnection(SQLCnStr)

            'DBオープン
            cnToTeran.Open()

            SQLCm = cnToTeran.CreateCommand()                       'コマンド用変数初期化

            '20140109 ADD START
            SQLCm.CommandText = "SELECT DISTINCT BST_SYA_CD, BST_BST_NM FROM ITMBST " _
                                & "WHERE BST_DATA_KBN = '0' AND BST_FIL_NUM2 = 2 ORDER BY BST_SYA_CD"


            SQLDr = SQLCm.ExecuteReader()

            ' An empty first item lets the combo show no chain. Each following item is "code:name"
            ' from one distinct row, in code order.
            cboChainForURL.Items.Add(String.Empty)

            While SQLDr.Read()
                cboChainForURL.Items.Add(SQLDr("BST_SYA_CD").ToString & ":" & SQLDr("BST_BST_NM").ToString)
            End While

            SQLDr.Close()
            SQLDr = Nothing

            SQLCm.CommandText = Nothing

            'DB及びコマンドの開放
            SQLCm = Nothing
            cnToTeran.Close()
            cnToTeran = Nothing

            '20140109 ADD END

            Return True

        Catch ex As Exception
            MsgBox(ex.Message & Chr(13) & Chr(10) & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            ' Any database error is shown and reported as False, so setBasicInfo stops before
            ' clearing lblURL.
            Return False
        End Try
    End Function


End Class

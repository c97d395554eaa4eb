' Shows, one page at a time, the important update notices whose version is newer than the
' installed one, and the user must tick an agreement box before each page can be passed.
' getUpdateInfo reads the suggestion data set through cInfo.SetXml. It keeps the rows that are
' newer than InstVersion and whose chain is empty or a key of cInfo.HTChain, and copies them into
' UpdateInfoDt. The Load handler then sets ItemIndex and MaxIndex, and setUpdateInfo renders the
' row at ItemIndex. UpdateInfoExist applies the same filter but only reports whether a matching
' row exists. A Cancel result is confirmed in Closing, which can keep the form open.
Imports IT2DBCommonCls.CommonConst

Public Class FrmUpdateInfo
    Inherits System.Windows.Forms.Form

    Private cInfo As clsCommonInfo
    Private InstVersion As String
    ''' <summary>
    ''' Filtered and sorted notices, filled only by getUpdateInfo, so setUpdateInfo can only run
    ''' after that call.
    ''' </summary>
    Private UpdateInfoDt As DataTable
    ''' <summary>
    ''' Zero-based index of the last page, equal to the row count of UpdateInfoDt minus one.
    ''' </summary>
    Private MaxIndex As Integer
    ''' <summary>
    ''' Zero-based index of the page shown; it stays within 0 to MaxIndex because btnEnter_Click
    ''' stops at MaxIndex.
    ''' </summary>
    Private ItemIndex As Integer

    ''' <summary>
    ''' InstallVer is kept as text and later used as the lower bound of the version filter.
    ''' </summary>
    Public Sub New(ByVal commInfo As clsCommonInfo, ByVal InstallVer As String)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        cInfo = commInfo
        InstVersion = InstallVer
        'Windows フォーム デザイナでの作業の場合 InitializeComponent() 呼び出しの後に初期化を作成します

    End Sub

    Private Sub FrmUpdateInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cInfo.WriteLog("重要更新項目画面ロード開始")

            '更新情報取得
            cInfo.WriteLog("重要更新項目情報取得開始")
            ' A False result (no IMP_INFO table, no rows, or no newer version) ends loading before
            ' any index or text is set.
            If getUpdateInfo() = False Then Exit Sub
            cInfo.WriteLog("重要更新項目情報取得終了")

            ItemIndex = 0
            ' For example, three matching rows give MaxIndex 2, and the label then reads pages 1
            ' to 3.
            MaxIndex = UpdateInfoDt.Rows.Count - 1
            cInfo.WriteLog("表示最大ページ=" & (MaxIndex + 1))

            'ボタン使用不可
            btnEnter.Enabled = False

            '更新項目表示
            cInfo.WriteLog("重要更新項目表示処理開始")
            setUpdateInfo()
            cInfo.WriteLog("重要更新項目表示処理終了")

            '読み取り専用に設定
            txtUpdateInfo.ReadOnly = True
            txtUpdateInfo.BackColor = Color.White

            ' Puts the caret at the start so the top of the notice is what shows.
            txtUpdateInfo.SelectionStart = 0

            ' With only one page the counter is hidden.
            If MaxIndex = 0 Then
                lblPage.Visible = False
            Else
                lblPage.Visible = True
                lblPage.Text = "（" & (ItemIndex + 1) & "／" & (MaxIndex + 1) & "）"
            End If

            cInfo.WriteLog("重要更新項目画面ロード終了")

        Catch ex As Exception
            MsgBox(Me.Text & "表示エラー" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
            cInfo.WriteLog(Me.Text & "表示エラー" & vbCrLf & ex.Message, True)
        End Try

    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            cInfo.WriteLog("次へボタン押下")

            ' On the last page, setting DialogResult closes the modal dialog with OK. Otherwise
            ' the next row is shown.
            If ItemIndex.Equals(MaxIndex) Then

                Me.DialogResult = DialogResult.OK

            Else

                ItemIndex += 1
                ' Unchecking raises CheckedChanged, which disables btnEnter again, so every page
                ' needs its own agreement.
                chkAgree.Checked = False
                lblPage.Text = "（" & (ItemIndex + 1) & "／" & (MaxIndex + 1) & "）"

                setUpdateInfo()

            End If

        Catch ex As Exception
            cInfo.WriteLog("[次へ]ボタンエラー" & vbCrLf & ex.Message, True)
            MsgBox("[次へ]ボタンエラー" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            ' Setting DialogResult starts closing, and FrmUpdateInfo_Closing then asks for
            ' confirmation.
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            cInfo.WriteLog("[キャンセル]ボタンエラー" & vbCrLf & ex.Message, True)
            MsgBox("[キャンセル]ボタンエラー" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub FrmUpdateInfo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Only a Cancel result is confirmed. An OK result from the last page closes without a
            ' prompt.
            If Me.DialogResult = DialogResult.Cancel Then
                If MsgBox("バージョンアップツールを終了します。" & vbCrLf & "よろしいですか？", _
                    MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "バージョンアップツール") = MsgBoxResult.Ok Then
                    cInfo.WriteLog("キャンセルボタン押下")
                    Me.DialogResult = DialogResult.Cancel
                Else
                    ' Vetoing the close keeps the dialog open on the current page.
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            cInfo.WriteLog("[" & Me.Text & "]画面終了時エラー" & vbCrLf & ex.Message, True)
            MsgBox("[" & Me.Text & "]画面終了時エラー" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub chkAgree_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAgree.CheckedChanged
        Try
            cInfo.WriteLog("許諾チェックボックスチェック")

            ' The button follows the check box, so Next is usable only while agreement is ticked.
            btnEnter.Enabled = chkAgree.Checked

        Catch ex As Exception
            cInfo.WriteLog("チェックボックス変更イベントにてエラー" & vbCrLf & ex.Message, True)
            MsgBox("チェックボックス変更イベントにてエラー" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the table, its rows or any of the three columns are missing, or when no
    ''' newer row exists. Otherwise it returns True at the first row whose chain is empty or known
    ''' to HTChain.
    ''' </summary>
    Public Function UpdateInfoExist() As Boolean

        Dim dsSuggest As DataSet
        Dim drSuggest As DataRow()
        Dim strChain As String = String.Empty

        Try
            '更新提案XMLファイル取込
            dsSuggest = cInfo.SetXml.getSuggestInfo()
            drSuggest = Nothing

            '提案情報有り？
            If dsSuggest.Tables.Contains("IMP_INFO") = False Then
                Return False
            ElseIf dsSuggest.Tables("IMP_INFO").Rows.Count = 0 Then
                Return False
            ElseIf dsSuggest.Tables("IMP_INFO").Columns.Contains("INFO_VERSION") = False Then
                Return False
            ElseIf dsSuggest.Tables("IMP_INFO").Columns.Contains("INFO_CHAIN") = False Then
                Return False
            ElseIf dsSuggest.Tables("IMP_INFO").Columns.Contains("INFO_TEXT") = False Then
                Return False
            End If

            '現行バージョンの更新情報抽出()
            drSuggest = dsSuggest.Tables("IMP_INFO").Select("INFO_VERSION > '" & Replace(InstVersion, "'", "''") & "'", "INFO_VERSION")

            If drSuggest.Length = 0 Then Return False

            For Each dr As DataRow In drSuggest
                strChain = getUserFuncColInfo(dr, "INFO_CHAIN")
                ' An empty INFO_CHAIN marks a notice shared by all chains, so it always counts.
                If cInfo.HTChain.ContainsKey(strChain) Or strChain = String.Empty Then
                    Return True
                End If
            Next

            drSuggest = Nothing

            Return False

        Catch ex As Exception
            cInfo.WriteLog("重要更新項目情報有無判定エラー" & vbCrLf & ex.Message, True)
            Throw New Exception("重要更新項目情報有無判定エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A missing column gives an empty string instead of an error.
    ''' </summary>
    Private Function getUserFuncColInfo(ByVal dr As DataRow, ByVal colName As String) As String
        Try
            If dr.Table.Columns.Contains(colName) = False Then Return String.Empty

            Return GetStringItem(dr.Item(colName))

        Catch ex As Exception
            cInfo.WriteLog("ユーザ設定機能情報カラム値取得時エラー：getUserFuncColInfo" & vbCrLf & ex.Message, True)
            Throw New Exception("ユーザ設定機能情報カラム値取得時エラー：getUserFuncColInfo" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' DBNull and any failure of ToString both become an empty string.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            If IsDBNull(obj) = True Then
                Return String.Empty
            Else
                Return obj.ToString
            End If

        Catch ex As Exception
            Return String.Empty

        End Try
    End Function

    ''' <summary>
    ''' Unlike UpdateInfoExist, it sorts by version and then by chain, and it returns True even when
    ''' the chain filter imports no rows.
    ''' </summary>
    Public Function getUpdateInfo() As Boolean

        Dim dsSuggest As DataSet
        Dim drSuggest As DataRow()
        Dim strChain As String = String.Empty

        Try
            '更新提案XMLファイル取込
            dsSuggest = cInfo.SetXml.getSuggestInfo()
            drSuggest = Nothing

            '提案情報有り？
            If dsSuggest.Tables.Contains("IMP_INFO") = False Then
                Return False
            ElseIf dsSuggest.Tables("IMP_INFO").Rows.Count = 0 Then
                Return False
            End If

            '現行バージョンの更新情報抽出()
            drSuggest = dsSuggest.Tables("IMP_INFO").Select("INFO_VERSION > '" & Replace(InstVersion, "'", "''") & "'", "INFO_VERSION, INFO_CHAIN")

            If drSuggest.Length = 0 Then Return False

            UpdateInfoDt = New DataTable("IMP_INFO")
            ' Clone copies only the schema, which ImportRow needs so that imported rows keep their
            ' columns. The table created on the previous line is replaced right away.
            UpdateInfoDt = dsSuggest.Tables("IMP_INFO").Clone

            For Each dr As DataRow In drSuggest
                strChain = getUserFuncColInfo(dr, "INFO_CHAIN")
                If cInfo.HTChain.ContainsKey(strChain) Or strChain = String.Empty Then
                    UpdateInfoDt.ImportRow(dr)
                End If
            Next

            drSuggest = Nothing

            Return True

        Catch ex As Exception
            cInfo.WriteLog("重要更新項目情報有無判定エラー" & vbCrLf & ex.Message, True)
            Throw New Exception("重要更新項目情報有無判定エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    Private Sub setUpdateInfo()
        Try
            Dim strChain As String = String.Empty
            Dim strChainName As String = String.Empty
            Dim strUpdVer As String = String.Empty
            Dim strInfotext As String = String.Empty

            Dim drInfo As DataRow
            ' ItemIndex must lie between 0 and the last row index, or Rows raises an error that is
            ' rethrown with the screen message.
            drInfo = UpdateInfoDt.Rows(ItemIndex)
            txtUpdateInfo.Text = String.Empty

            strChain = getUserFuncColInfo(drInfo, "INFO_CHAIN")
            strUpdVer = getUserFuncColInfo(drInfo, "INFO_VERSION")
            strInfotext = RepReturnCode(getUserFuncColInfo(drInfo, "INFO_TEXT"))

            ' An empty chain shows the shared-chain label. Otherwise the display name is the value
            ' stored under that chain key in HTChain.
            If strChain = String.Empty Then
                strChainName = "チェーン共通"
            Else
                strChainName = CStr(cInfo.HTChain(strChain))
            End If
            txtUpdateInfo.Text = "■バージョン：" & strUpdVer & vbCrLf
            txtUpdateInfo.Text &= "■チェーン：" & strChainName & vbCrLf
            txtUpdateInfo.Text &= "■更新内容：" & vbCrLf & strInfotext

        Catch ex As Exception
            cInfo.WriteLog("重要更新項目情報画面設定エラー" & vbCrLf & ex.Message, True)
            Throw New Exception("重要更新項目情報画面設定エラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns every line break form, and also the literal two characters backslash and n, into CRLF
    ''' so the multiline TextBox breaks lines.
    ''' </summary>
    Private Function RepReturnCode(ByVal str As String) As String
        Try
            If str = String.Empty Then Return str

            ' CRLF is replaced first so that it becomes a single marker and not two. For example,
            ' 'a' CR LF 'b' becomes 'a\nb' and finally 'a' CRLF 'b'.
            str = Replace(str, vbCrLf, "\n")
            str = Replace(str, vbLf, "\n")
            str = Replace(str, vbCr, "\n")
            str = Replace(str, "\n", vbCrLf)

            Return str

        Catch ex As Exception
            cInfo.WriteLog("改行コード変換時エラー" & vbCrLf & ex.Message, True)
            Throw New Exception("改行コード変換時エラー" & vbCrLf & ex.Message)
        End Try
    End Function

End Class

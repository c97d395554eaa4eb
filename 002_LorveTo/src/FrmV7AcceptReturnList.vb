' Lists acceptance and return records for the current chain and user within a date range. The user
' can narrow them with five extra condition combos and open a detail dialog for a chosen row. A
' search loads rows into dataDs, normalises the accept type and trade number columns, then
' rebuilds the combos and the grid from ListDataDataRowAry. Combo changes filter the same
' in-memory table instead of querying again, reusing the date range saved by the last search.
' Column and sort names come from the screen definition through scr.getExtraValue with the ex_
' keys, so every lookup depends on those entries existing.
Imports WeldeVio
Imports ZenmeRa
Imports GrapeCity.Win.MultiRow

Public Class FrmV7AcceptReturnList
    Inherits GarleDex.frmBaseListMR

    ' 画面定義XML(EXTRA)のキー名・グリッド名・テーブル名
    Private Const c_MRDataGridName As String = "MrTmpl_List1"
    ''' <summary>
    ''' Condition hash for combo filtering. It is created on the first combo change and cleared
    ''' after each filter and on each new search, so conditions never carry over between runs.
    ''' </summary>
    Private AddWHash As WeldeVio.IT2EXHashTable = Nothing
    ''' <summary>
    ''' These keys are looked up with scr.getExtraValue to get the real column or sort names from
    ''' the screen definition. They are not column names themselves.
    ''' </summary>
    Public Const ex_STR_SORT As String = "STR_SORT"
    Public Const ex_TRANS_OWNERSHIP_DATE As String = "TRANS_OWNERSHIP_DATE"
    Public Const ex_FINL_DELV_CD As String = "FINL_DELV_CD"
    Public Const ex_AL_CORRECT_FINL_DELV_DATE As String = "AL_CORRECT_FINL_DELV_DATE"
    Public Const ex_INDEX As String = "INDEX"
    Public Const ex_TRADE_NUMBER As String = "TRADE_NUMBER"
    Public Const ex_ADD_TRADE_NUMBER As String = "ADD_TRADE_NUMBER"
    Public Const ex_ACCEPT_TYPE As String = "ACCEPT_TYPE"
    Public Const ex_CHAIN_CD As String = "CHAIN_CD"
    Public Const ex_USER_CD As String = "USER_CD"

#Region " フィールド"
    ' データセット
    Private dataDs As New DataSet
    ' SQLEditクラス
    Private SQLEdit As New clsSQLEdit
    'データ
    Private tblAcceptList As DataTable = Nothing
    ''' <summary>
    ''' Date range text from the last explicit search. It is restored on a re-search and before
    ''' combo filtering, so both use the range the data was loaded with even if the text boxes were
    ''' edited since.
    ''' </summary>
    Private strSearchFrom As String = String.Empty
    Private strSearchTo As String = String.Empty
#End Region

#Region " コンストラクタ "

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        DISPLAY_ID = "DISP_FrmV7AcceptReturnList"
        DISPLAY_NAME = "FrmV7AcceptReturnList"
    End Sub
#End Region

#Region " 画面ロード "
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            ' If building the screen throws, the error is shown and the form is disposed instead
            ' of displayed.
            Call MakeInitDisplay()      'コンポーネントの初期化
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                 MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region " 明細画面へ遷移する"

    ''' <summary>
    ''' Finds the row in tblAcceptList whose INDEX column equals the key, then appends that row's
    ''' accept type digit before opening the detail dialog. For example, key 123 with type 1 becomes
    ''' 1231, and any type other than 0 or 1 gives 1232. drata(0) expects the key to match at least
    ''' one row.
    ''' </summary>
    Public Overrides Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        Try
            Dim type As String = scr.getExtraValue(Me.ex_INDEX)
            Dim kubun As String = scr.getExtraValue(Me.ex_ACCEPT_TYPE) '受付区分
            ' The key is quoted as a string literal inside the DataTable.Select filter expression.
            Dim strWhere As String = type & "=" & "'" & strDetailKeyNo & "'"
            Dim drata As DataRow() = Nothing
            drata = tblAcceptList.Select(strWhere)
            Dim strKbun As String = CStr(drata(0).Item(kubun))
            If strKbun.Equals("0") Then
                strDetailKeyNo = strDetailKeyNo & "0"
            ElseIf strKbun.Equals("1") Then
                strDetailKeyNo = strDetailKeyNo & "1"
            Else
                strDetailKeyNo = strDetailKeyNo & "2"
            End If

            '0：受付 
            '1：返品
            'それ以外：消去
            Dim frm As New FrmV7AcceptReturnDetails(Me.Info, strDetailKeyNo)
            ' The dialog is modal, so the list waits until the detail screen closes, and the
            ' dialog is then disposed.
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " ボタンコントロール "

    ''' <summary>
    ''' データ抽出・再表示ボタン クリック
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SearchButtonClick(Optional ByVal reSearch As Boolean = False)
        ' Order matters here. getDBDataSet fills dataDs, and setData normalises its rows before
        ' makeWhereAddCombo builds combo items from them. The combo change handlers are detached
        ' while the combos are cleared and refilled, so WhereAddComboChanged does not run
        ' mid-rebuild.
        Try
            ' A normal search captures the typed range. A re-search puts the saved range back into
            ' the boxes so the same period is reloaded.
            If reSearch = False Then
                strSearchFrom = txtDateFrom.Text
                strSearchTo = txtDateTo.Text
            Else
                txtDateFrom.Text = strSearchFrom
                txtDateTo.Text = strSearchTo
            End If
            '日付はどちらかは入力されている
            If String.IsNullOrEmpty(txtDateFrom.Text) AndAlso String.IsNullOrEmpty(txtDateTo.Text) Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
                Return
            End If
            ' データセット読込(現在の条件)
            getDBDataSet()
            '処理区分の設定
            setData()
            '「追加条件選択コンボ」ハンドル回収
            setWhereAddComboHandle(False)
            '「追加条件」クリア
            cboWhere1.Text = String.Empty
            cboWhere2.Text = String.Empty
            cboWhere3.Text = String.Empty
            cboWhere4.Text = String.Empty
            cboWhere5.Text = String.Empty

            ' Leftover combo conditions are dropped so the new data is shown unfiltered.
            If AddWHash IsNot Nothing Then
                AddWHash.Clear()
            End If
            ' データグリッドデータセット
            makeWhereAddCombo()
            ''コンボボックスを日本語ソートする
            CboSort()
            ' データ表示
            Call setListShow(0)
            '「追加条件選択コンボ」ハンドル設定
            Call setWhereAddComboHandle(True)

            ' Listボタン使用可
            Call setListEnabled(True)

            ' tblAcceptList is replaced only when rows came back, so an empty search leaves the
            ' previous table in place for the detail lookup.
            If dataDs.Tables(0).Rows.Count > 0 Then
                tblAcceptList = dataDs.Tables(0)
            End If

        Catch ex As Exception
            ' Errors are shown rather than rethrown, so a failed search leaves the form open.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                 MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

#Region " SQL制御 "

#Region " データセットを取得する。"
    ''' <summary>
    ''' データセットを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getDBDataSet()

        Try
            ' Conditions are the date range from the text boxes plus the session chain code and
            ' user code, each keyed by its column name from the screen definition. After loading,
            ' ListDataDataRowAry holds every row unfiltered.
            Dim htWhere As New WeldeVio.IT2EXHashTable

            '日付のWhere条件
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, htWhere)

            ' where句設定
            htWhere.Add(scr.getExtraValue(ex_CHAIN_CD), Info.CHAIN_CODE)
            htWhere.Add(scr.getExtraValue(ex_USER_CD), Info.USER_CODE)

            ' データセットパラメータにWhere項目設定
            scr.setGridDBData(c_MRDataGridName, htWhere)

            ' データグリッド用データセット取得
            scr.getGridDBDataSet(dataDs, c_MRDataGridName, True)

            ' データグリッドコントロールのデータセットを設定
            ListDataDataRowAry = dataDs.Tables(0).Select()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#End Region

#Region "処理区分の作成"

    ''' <summary>
    ''' A null accept type is written back as 2 in the row itself, so later lookups see 2. When
    ''' CHAIN_TRADENO_NEW_OR_BASE is 0 and the type is not 0, the added trade number overwrites the
    ''' trade number column unless CHAIN_MODE is JOLY_DEF. For example, a type 1 row in another mode
    ''' shows its added number as its trade number. Any other InfoKbn leaves the rows untouched.
    ''' </summary>
    Private Sub setData()
        Try
            Dim InfoKbn As Integer = Me.Info.CHAIN_TRADENO_NEW_OR_BASE
            Dim seFormName As String = scr.getExtraValue(Me.ex_ACCEPT_TYPE)
            Dim seOldTrdeNo As String = scr.getExtraValue(Me.ex_TRADE_NUMBER)
            Dim seNewTrdeNo As String = scr.getExtraValue(Me.ex_ADD_TRADE_NUMBER)

            Dim kbn As Integer
            For Each row As DataRow In dataDs.Tables(0).Rows
                If IsDBNull(row.Item(seFormName)) Then
                    kbn = 2
                    row.Item(seFormName) = 2
                Else
                    ' The stored value is converted implicitly to Integer for the comparison
                    ' below.
                    kbn = row.Item(seFormName)
                End If
                Select Case InfoKbn
                    Case 0
                        If kbn <> 0 Then
                            Select Case Info.CHAIN_MODE
                                Case CHAIN_TYPE.JOLY_DEF
                                    '新規
                                Case Else
                                    row.Item(seOldTrdeNo) = row.Item(seNewTrdeNo)
                            End Select
                        End If
                    Case Else
                End Select
            Next
            ' An empty filter resets ListDataDataRowAry to all rows in sort order.
            sortData()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " コンボボックスメソッド "

    ''' <summary>
    ''' Each of the five combos gets MySorted(1) when its text mode is JapanName and MySorted(0)
    ''' otherwise, so the order follows what each combo displays.
    ''' </summary>
    Private Sub CboSort()
        Try
            With cboWhere1
                If Me.cboWhere1.TextMode = CcmbTextMode.JapanName Then
                    Me.cboWhere1.MySorted(1)
                Else
                    Me.cboWhere1.MySorted(0)
                End If
            End With
            With cboWhere2
                If Me.cboWhere2.TextMode = CcmbTextMode.JapanName Then
                    Me.cboWhere2.MySorted(1)
                Else
                    Me.cboWhere2.MySorted(0)
                End If
            End With
            With cboWhere3
                If Me.cboWhere3.TextMode = CcmbTextMode.JapanName Then
                    Me.cboWhere3.MySorted(1)
                Else
                    Me.cboWhere3.MySorted(0)
                End If
            End With
            With cboWhere4
                If Me.cboWhere4.TextMode = CcmbTextMode.JapanName Then
                    Me.cboWhere4.MySorted(1)
                Else
                    Me.cboWhere4.MySorted(0)
                End If
            End With
            With cboWhere5
                If Me.cboWhere5.TextMode = CcmbTextMode.JapanName Then
                    Me.cboWhere5.MySorted(1)
                Else
                    Me.cboWhere5.MySorted(0)
                End If
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region " 「抽出条件」コンボボックスのグルーピングセット"
    ''' <summary>
    ''' 「抽出条件」コンボボックスのグルーピングセット
    ''' </summary>
    ''' <remarks></remarks>
    Overrides Sub setComboWhereGroup()
        Try
            ' Only cboWhere2 to cboWhere5 are registered to the GrpWhereAdd group here; cboWhere1
            ' is not.
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, cboWhere2)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, cboWhere3)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, cboWhere4)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, cboWhere5)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "追加Where句コンボボックスを確定する"
    Public Overrides Sub makeWhereAddCombo()
        Try
            ' Items come from ListDataDataRowAry, so this must run after the row array is rebuilt.
            ' If cboWhere1 ends with one item or none, it is cleared and filled through
            ' setComboBoxItem with no rows instead.
            scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, ListDataDataRowAry)

            If cboWhere1.Items.Count <= 1 Then
                cboWhere1.Items.Clear()
                scr.setComboBoxItem(cboWhere1.Name, cboWhere1, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "「追加条件コンボボックス」が変更された時"
    Overrides Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim strAccptType As String = String.Empty
            Dim strOwner As String = String.Empty
            Dim strSalesDate As String = String.Empty
            Dim strTradeNo As String = String.Empty
            Dim strFinDeli As String = String.Empty
            'データセットから選択されたコードのみのデータセットを新しく作成する
            '追加ハッシュテーブルが配置されていない時は生成
            Call Me.GrpWhereAdd.Focus()
            If AddWHash Is Nothing Then
                AddWHash = New WeldeVio.IT2EXHashTable
            End If
            ' i counts only the combos that have text, so conditions get consecutive positions.
            ' For example, with only cboWhere2 and cboWhere5 set, they are inserted at 0 and 1.
            Dim i As Integer = 0
            CodeListValue(cboWhere1, strAccptType)
            If Not String.IsNullOrEmpty(cboWhere1.Text) Then
                AddWHash.Insert(scr.getExtraValue(Me.ex_ACCEPT_TYPE), strAccptType, i)
                i += 1
            End If
            CodeListValue(cboWhere2, strOwner)
            If Not String.IsNullOrEmpty(cboWhere2.Text) Then
                AddWHash.Insert(scr.getExtraValue(Me.ex_TRANS_OWNERSHIP_DATE), strOwner, i)
                i += 1
            End If
            CodeListValue(cboWhere3, strSalesDate)
            If Not String.IsNullOrEmpty(cboWhere3.Text) Then
                AddWHash.Insert(scr.getExtraValue(Me.ex_AL_CORRECT_FINL_DELV_DATE), strSalesDate, i)
                i += 1
            End If
            CodeListValue(cboWhere4, strTradeNo)
            If Not String.IsNullOrEmpty(cboWhere4.Text) Then
                AddWHash.Insert(scr.getExtraValue(Me.ex_TRADE_NUMBER), strTradeNo, i)
                i += 1
            End If
            CodeListValue(cboWhere5, strFinDeli)
            If Not String.IsNullOrEmpty(cboWhere5.Text) Then
                AddWHash.Insert(scr.getExtraValue(Me.ex_FINL_DELV_CD), strFinDeli, i)
            End If

            '日付の条件をセット 
            txtDateFrom.Text = strSearchFrom
            ' The dates are reset to the last searched range and added to the same hash, so every
            ' filter includes that period.
            txtDateTo.Text = strSearchTo
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, AddWHash)

            ListDataDataRowAry = Nothing

            'SQL文作成”ただしSQL文がwhere で始まる場合はwhereを削除する"

            Dim strWhere As String = SQLEdit.makeSQLWhere(AddWHash, "")
            ' The WHERE keyword is removed from the makeSQLWhere output because DataTable.Select
            ' takes only the condition expression.
            If strWhere.IndexOf("WHERE") >= 0 Then
                strWhere = strWhere.Replace("WHERE", String.Empty)
            End If
            'ソート
            sortData(strWhere)
            ' 全データを指定条件でハイライト表示
            Call setListShow(0)
            ' The hash is cleared after use so the next change rebuilds conditions from the
            ' current combo texts.
            AddWHash.Clear()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' データのソート
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sortData(Optional ByVal strWhere As String = "")
        Try
            ' Filters and orders the full dataDs table in memory, with the order taken from the
            ' STR_SORT entry. An empty filter returns every row.
            Dim strSort As String = scr.getExtraValue(Me.ex_STR_SORT)

            ' データグリッドコントロールのデータセットを設定
            ListDataDataRowAry = dataDs.Tables(0).Select(strWhere, strSort)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the code before the first colon, so A01:Tokyo gives A01. Text with no colon, or
    ''' starting with one, is returned whole.
    ''' </summary>
    Private Sub CodeListValue(ByVal sender As WeldeVio.IT2EXCcmbBox, ByRef objValue As String)
        Try
            Dim strValue As String = sender.Text
            Dim intPos As Integer = strValue.IndexOf(":")

            If (intPos > 0) Then
                objValue = strValue.Substring(0, intPos)
            Else
                objValue = strValue
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#End Region

#Region " 画面クローズ"
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Leave events are switched off on all filter controls before the base close runs.
        ' Failures are shown in a message box rather than thrown.
        Try
            '抽出コントロールを初期化する
            Me.txtDateFrom.setLeaveEvent(False)
            Me.txtDateTo.setLeaveEvent(False)
            Me.cboWhere1.setLeaveEvent(False)
            Me.cboWhere2.setLeaveEvent(False)
            Me.cboWhere3.setLeaveEvent(False)
            Me.cboWhere4.setLeaveEvent(False)
            Me.cboWhere5.setLeaveEvent(False)

            MyBase.OnClosing(e)
        Catch ex As Exception
            MsgBox("画面の終了に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                 MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

End Class

' Shows slip rows from drcDenTemp in a fixed set of numbered row controls and lets the user search
' and page through them. LPblnMeisaiDisp reads the search fields into shared G_ fields, checks
' them, and reloads data only when the combined key differs from G_strOLDKEY. After a reload,
' LPblnChangeMode(1) calls LPblnDisplay to fill up to c_INTMAXDETAIL rows starting at intStartRow.
' The scroll bar handler sets P_strScrollFLG, moves intStartRow and redraws. LPsubSetEvent
' detaches that handler around each programmatic change so that setting the scroll bar's Value
' does not start a second redraw. LPsubInitForm clears every row, and G_strOLDKEY is reset there,
' so the next search always reloads.
Option Strict Off
Option Explicit On

Imports System.Data
Imports Microsoft.VisualBasic
Imports ITZP

Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region "FORM内で使用する定数宣言"

#End Region
    '検証メッセージ用

#Region "FORMに渡す変数定義"

#End Region

#Region "FORM内で使用する変数定義"

#End Region

#Region "コントロール定義"

#End Region

#Region "LPblnDisplay メイン表示処理"

    '機能      :伝票テンプデータの表示を行う
    'トレース
    '頭に　'LP'    →この処理内部でのみ使用される
    '　　　'_LP'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '旧名      :LPsubDisplay
    Private Function LPblnDisplay(ByVal blnInit As Boolean) As Object

        Dim drDetail As DataRow

        Try


            ' An empty flag means this call did not come from scrolling, so the view goes back to
            ' the top with one scroll step per record. During a scroll redraw the flag is "1", and
            ' the position the user picked is kept.
            If P_strScrollFLG = "" Then
                ctlVScrollBar.Maximum = drcDenTemp.Count
                ctlVScrollBar.Value = 1
                intStartRow = 1
            End If

            ' The number of filled rows is the smaller of the query count and the number of row
            ' slots. For example, 25 records and 10 slots fill 10 rows, and 4 records fill 4 rows
            ' and leave 6 slots for the hide loop below.
            If G_intSQLCount > c_INTMAXDETAIL Then
                G_intDataCount = c_INTMAXDETAIL
            Else
                G_intDataCount = G_intSQLCount
            End If

            ' Every slot's text and colour is cleared before refilling, so values and the red mark
            ' from an earlier page or search never carry over. Visibility is set separately in the
            ' two loops that follow.
            For i As Integer = 1 To c_INTMAXDETAIL
                CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = ""
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).ForeColor = Color.Black
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Text = ""
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).ForeColor = Color.Black
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = ""

            Next

            'データグリッド内の表示（行数はデータ件数と最大表示行数で少ない方）
            For i As Integer = 1 To G_intDataCount

                'Lock解除ロジック
                CType(clcDetail.Item("btnMeisai" & i.ToString), Button).Visible = True
                CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Visible = True
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Visible = True
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Visible = True

                ' Slot i reads the record at offset intStartRow - 1. For example, with intStartRow
                ' = 4, slot 1 reads index 3 and slot 2 reads index 4.
                drDetail = drcDenTemp.Item((i - 1) + (intStartRow - 1))

                ' Nulls are replaced in the DataRow itself, not only on screen. This lets the
                ' concatenation, Fix and comparisons below work without DBNull checks.
                If IsDBNull(drDetail("SJH_DEN_NO")) Then
                    drDetail("SJH_DEN_NO") = ""
                End If

                If IsDBNull(drDetail("SJH_MSE_NM")) Then
                    drDetail("SJH_MSE_NM") = ""
                End If

                If IsDBNull(drDetail("SJH_MSE_CD")) Then
                    drDetail("SJH_MSE_CD") = ""
                End If

                If IsDBNull(drDetail("SJH_GEN_KEI")) Then
                    drDetail("SJH_GEN_KEI") = 0
                End If

                If IsDBNull(drDetail("SJH_TEI_FLG")) Then
                    drDetail("SJH_TEI_FLG") = ""
                End If

                '検収日
                If IsDBNull(drDetail("SJH_KEN_DT")) Then
                    ' A null date and the string "0" both mean no date and show as blank. Any
                    ' other value is passed through EditDateSrash for display.
                    CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ""
                ElseIf drDetail("SJH_KEN_DT") = "0" Then
                    CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ""
                Else
                    CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(drDetail("SJH_KEN_DT")))
                End If


                '検収額
                If IsDBNull(drDetail("NYH_GEN_KEI")) Then
                    ' When NYH_GEN_KEI is null, only the SJH amount is shown. Fix drops the
                    ' fraction and the format groups thousands, so 1234567.8 displays as
                    ' "1,234,567".
                    CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = ""
                    CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Text = Format(Fix(drDetail("SJH_GEN_KEI")), "###,###,##0")
                Else
                    CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = Format(Fix(drDetail("NYH_GEN_KEI")), "###,###,##0")
                    CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Text = Format(Fix(drDetail("SJH_GEN_KEI")), "###,###,##0")
                End If


                '伝票番号
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Text = drDetail("SJH_DEN_NO")

                ' Both parts were set to "" above if null, so a row with neither value still shows
                ' ":".
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Text = drDetail("SJH_MSE_CD") & ":" & drDetail("SJH_MSE_NM")

                '状況
                If drDetail("SJH_FIL_NUM4") = 3 Then
                    ' Status 3 blanks the first amount label even if it was just filled above, so
                    ' the status decides what shows, not the amount.
                    CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = ""
                    CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = c_STRJOUKYO3
                ElseIf drDetail("SJH_FIL_NUM4") = 1 Then
                    CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = c_STRJOUKYO1
                ElseIf drDetail("SJH_FIL_NUM4") = 2 Then
                    ' For status 2, the second amount turns red when both amounts exist and
                    ' differ. For example, 1000 against 1200 is marked, while a null NYH_GEN_KEI
                    ' is never marked.
                    CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = c_STRJOUKYO2

                    If Not IsDBNull(drDetail("NYH_GEN_KEI")) Then
                        If drDetail("NYH_GEN_KEI") <> drDetail("SJH_GEN_KEI") Then
                            CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).ForeColor = Color.Red
                        End If
                    End If
                End If
                'フリー欄の設定

                Select Case drDetail("SJH_TEI_FLG")

                    ' Only the codes "00", "01" and "02" get a label. Any other code, including
                    ' the "" that replaced a null above, leaves the free column blank.
                    Case "00"
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = "新規"
                    Case "01"
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = "マイナス"
                    Case "02"
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = "プラス"
                    Case Else
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = ""
                End Select


            Next

            ' This hides the slots past the filled rows. When all slots are filled, the start
            ' value is greater than the end value and the loop does not run.
            For i As Integer = G_intDataCount + 1 To c_INTMAXDETAIL
                'Lock解除ロジック
                CType(clcDetail.Item("btnMeisai" & i.ToString), Button).Visible = False
                CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Visible = False
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Visible = False
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Visible = False
            Next


            ' The scroll bar is shown when the record count is equal to or greater than the slot
            ' count. For example, 10 records with 10 slots still shows it.
            If c_INTMAXDETAIL > drcDenTemp.Count Then
                ctlVScrollBar.Visible = False
            Else
                ctlVScrollBar.Visible = True
            End If

            Return True


        Catch ex As System.Exception

            ' Any exception while filling ends with message 91 and False. LPblnChangeMode then
            ' returns 0 without updating intGamenMode.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRMODCONF)
            Return False

        End Try

    End Function
#End Region

#Region "LPblnChangeMode 画面制御（初期化含む）を行う"

    '機能      :引数により渡された画面モードに従い、画面を初期化、コントロールの使用可不可等を行う
    'トレース
    '頭に　'LP'    →この処理内部でのみ使用される
    '　　　'LP'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '引数      :intNextGamenMode→画面モード(0:伝票選択時/1:明細照会)
    '　　　　　intKinoutMode→画面上の機能ボタンを押して呼ばれてきた場合の機能部ボタン番号
    '旧名      :LPsubChangeMode
    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer

        ' Mode 0 unlocks the criteria and locks the detail rows, then resets the form with the
        ' scroll handler detached. Mode 1 unlocks the detail rows but does not lock the criteria
        ' group. Any other value only stores the mode.
        Select Case intNextGamenMode

            Case 0

                grpCriteria.Enabled = True
                grpDetail.Enabled = False

                tbbHome.Enabled = True
                tbbItiran.Enabled = True

                LPsubSetEvent(False)
                LPsubInitForm()
                LPsubSetEvent(True)

                G_strHeadBody = "HEAD"

            Case 1

                grpDetail.Enabled = True

                tbbHome.Enabled = True
                tbbItiran.Enabled = True

                LPsubSetEvent(False)

                ' If the display fails, the function returns 0 here, so G_strHeadBody, blnChange
                ' and intGamenMode keep their previous values.
                If Not LPblnDisplay(True) Then
                    'Display失敗の場合
                    Return 0
                End If

                LPsubSetEvent(True)

                G_strHeadBody = "BODY"
                blnChange = False

        End Select

        intGamenMode = intNextGamenMode

        ' This Integer function returns True as -1. A caller that compares the result with True
        ' converts True to -1 as well, so success matches, while the 0 returned on failure does
        ' not.
        Return True

    End Function
#End Region

#Region "LPsubInitForm 画面の初期化を行う"

    '機能      :画面を初期化する
    'トレース
    '頭に　'LP'    →この処理内部でのみ使用される
    '　　　'LP'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '旧名      :LPsubInitForm
    Private Sub LPsubInitForm()
        ' The row controls are found by name plus slot number. Every name built here must match a
        ' control in clcDetail, or the CType call on the missing item fails.
        Dim objControl As Control
        '明細部の初期化
        For i As Integer = 1 To c_INTMAXDETAIL
            CType(clcDetail.Item("btnMeisai" & i.ToString), Button).Visible = False
            CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Visible = False
            CType(clcDetail.Item("txtDenNO" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Visible = False
            CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Visible = False
            ctlVScrollBar.Visible = False
        Next

        'アクティブデータの初期化
        Dim objText As New ITYP.ClsITY011
        ' GetType Is matches only the exact runtime type, so subclasses of these control types are
        ' skipped. Only direct children of grpDetail are visited, not controls inside nested
        ' containers.
        For Each objControl In grpDetail.Controls
            If objControl.GetType Is objText.GetType Then
                CType(objControl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        Dim objPrice As New ITYP.ClsITY012
        For Each objControl In grpDetail.Controls
            If objControl.GetType Is objPrice.GetType Then
                CType(objControl, ITYP.ClsITY012).ValueText = 0
            End If
        Next

        Dim objCbo As New ComboBox
        For Each objControl In grpDetail.Controls
            If objControl.GetType Is objCbo.GetType Then
                CType(objControl, ComboBox).SelectedIndex = -1
            End If
        Next

        Dim objDTP As New DateTimePicker
        For Each objControl In grpDetail.Controls
            If objControl.GetType Is objDTP.GetType Then
                ' Date pickers go back to today, not to an empty value.
                CType(objControl, DateTimePicker).Value = Date.Today
            End If
        Next

        Dim objPic As New PictureBox
        For Each objControl In grpDetail.Controls
            If objControl.GetType Is objPic.GetType Then
                CType(objControl, PictureBox).Visible = False
            End If
        Next

        ' The scroll bar goes back to a single page of slots, with Value 1 as the top.
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1
        ' A non-empty search key from LPsubGetDispData always contains four tab characters, so it
        ' can never equal this value. The next search after a reset therefore always reloads.
        G_strOLDKEY = "0000000000"
    End Sub
#End Region

#Region "LPsubSetEvent 画面のイベント設定を行う"

    '機能      :画面のイベントをセットする
    'トレース
    '頭に　'LP'    →この処理内部でのみ使用される
    '　　　'LP'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '引数      :blnOn→イベントのセットならTrue,イベントの解除ならFalse
    '旧名      :LPsubSetEvent
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        ' Calls come in pairs, False before and True after, each time code changes the scroll bar.
        ' This keeps LPblnDisplay from running a second time inside its own redraw.
        If blnOn = True Then

            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else

            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If

    End Sub
#End Region

#Region "LPstrEditSQL SQL文に組み込む文字列を加工する"

    '機能      :SQL文に組み込む1フィールドの文字列を加工する
    '          :パラメータの依り文字列値全体を (') で囲んだり、
    'トレース
    '頭に　'LP'    →この処理内部でのみ使用される
    '　　　'LP'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '引数      :objCol-加工する文字列のコレクション
    '          :blnString-文字列項目かどうか
    '          :[blnReplace=False]-値が空の場合に置き換えを行うかどうか
    '戻り値    :加工後の文字列
    '旧名      :LPsubEditSQL
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False) As String

        ' Values map as follows. A null gives "''" when blnReplace and blnString are both set, "0"
        ' when only blnReplace is set, and "NULL" when blnReplace is not set. The text it's
        ' becomes 'it''s', and the number 12 becomes 12 with no quotes.
        Dim strValue As String


        If IsDBNull(objCol) Then

            '値が空ならば
            If blnReplace Then
                If blnString Then
                    LPstrEditSQL = "''"
                Else
                    LPstrEditSQL = "0"
                End If
            Else
                LPstrEditSQL = "NULL"
            End If

        Else

            strValue = CStr(objCol)

            If blnString Then
                LPstrEditSQL = "'" & Replace(strValue, "'", "''") & "'"
            Else
                LPstrEditSQL = CStr(strValue)
            End If

        End If

    End Function
#End Region

#Region "LPstrGetBindTrnValue Viewから引数により指定された制御情報に一致するレコードを取得し返す"

    '機能      :指定された制御情報名に対してBINDしているTRANの項目名を返す
    'トレース
    '頭に　'LP'    →この処理内部でのみ使用される
    '　　　'LP_'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '引数      :strName→検索を行う、制御情報名
    '          :drCurrent→値を取得するデータ行
    '戻り値    :成功:空文字以外の文字列
    '          :失敗:空文字
    '
    '旧名      :LPstrGetBindTrnValue
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String

        'Viewの制御情報テーブルをコピーする
        Dim drBind As DataRow()
        Dim strFiled As String
        ' Control settings are looked up under the "CONTROL" section for this form and strName
        ' with the key "BINDTRN". GetConfInfo returns the matching rows in drBind.
        Dim dtTemp As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        '指定された制御情報名のValue項目(TRANの項目名)を取得する
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtTemp, drBind)

        'データが存在しなかった場合
        If drBind.GetLength(0) = 0 Then
            ' With no matching setting, an empty string is returned. This is the same result as a
            ' null field, so callers cannot tell the two cases apart.
            Return ""
        End If

        'TRAN項目名を取得
        strFiled = drBind(0).Item("VALUE")

        ' The columns are scanned first, so a configured field name that is not in the row's table
        ' gives "" instead of an indexing exception.
        For Each objColumn As DataColumn In drCurrent.Table.Columns

            If objColumn.ColumnName = strFiled Then

                If IsDBNull(drCurrent(strFiled)) Then

                    '値がなければ文字列の空白を返す
                    Return ""
                Else

                    '値を文字列に変換し返す
                    Return CStr(drCurrent(strFiled))

                End If

            End If
        Next
        Return ""

    End Function
#End Region

    ''' <summary>
    ''' The same quick disable and re-enable is applied to all three criteria combos each time their
    ''' selection changes.
    ''' </summary>
    Private Sub cboSimeDT_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSimeDT.SelectedValueChanged
        'フォーカスを戻す
        cboSimeDT.Enabled = False
        cboSimeDT.Enabled = True
    End Sub

    Private Sub cboKaiin_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKaiin.SelectedValueChanged

        'フォーカスを戻す
        cboKaiin.Enabled = False
        cboKaiin.Enabled = True
    End Sub

    Private Sub cboJoukyo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJoukyo.SelectedValueChanged

        'フォーカスを戻す
        cboJoukyo.Enabled = False
        cboJoukyo.Enabled = True
    End Sub

#Region "CheckSimeDT 検収日が正しい（開始日の方が小さい）、または未入力ならTrue FROMの方が大きいならFalseを返す"

    '機能      :検収日（開始）、検収日（終了）を取得し、開始日の方が大きい場合はFalseを返す
    'トレース
    '頭に　'P_'   →派生先から呼び出し可能なメソッド'
    '　　　'LP'    →この処理内部でのみ使用される
    '　　　'LP_'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '引数      :なし
    '戻り値    :True:               開始日 <= 終了日、または未入力
    '          :False:              開始日 > 終了日
    Private Function CheckSimeDT() As Boolean


        'もし検収日（開始）と検収日（終了）の両方に入力がある場合
        If G_strSimeDT <> String.Empty And G_strSimeDT_TO <> String.Empty Then

            'FromがToよりもおおきいならFalseを返す
            Dim datFrom As DateTime = DateTime.Parse(G_strSimeDT)
            ' DateTime.Parse uses the current culture. Text that is not a date throws here, and
            ' nothing in this function catches it.
            Dim datTo As DateTime = DateTime.Parse(G_strSimeDT_TO)

            ' Equal start and end dates pass. Only a start later than the end fails.
            If datFrom > datTo Then

                Return False

            End If

        End If

        '上記以外はTrue
        Return True

    End Function
#End Region

#Region "LPsubGetDispData 検索画面の検索項目を取得する"

    '機能      :検索条件を取得
    'トレース
    '頭に　'P_'   →派生先から呼び出し可能なメソッド'
    '　　　'LP'    →この処理内部でのみ使用される
    '　　　'LP_'   →派生先と共有するため、Protectedにすべきサブルーチン
    '
    '引数      :なし
    '戻り値    :なし
    Private Sub LPsubGetDispData()

        ' Each search criterion is stored trimmed, so text made only of spaces counts as empty.
        G_strKaiin = cboKaiin.Text.Trim
        G_strSimeDT = cboSimeDT.Text.Trim
        G_strJoukyo = cboJoukyo.Text.Trim
        G_strDenpyoNO = txtDenpyoNO.Text.Trim
        G_strSimeDT_TO = cboSimeDT_TO.Text.Trim

        '検索キーの作成
        G_strNEWKEY = G_strSimeDT & G_strKaiin & G_strJoukyo & G_strDenpyoNO & G_strSimeDT_TO
        ' Empty fields keep their place in the key. For example, the member "A" alone gives tab,
        ' "A", then three more tabs, so the same text in different fields gives different keys.
        ' With every field empty, the key stays "", which the caller treats as no criteria.
        If G_strNEWKEY <> "" Then
            G_strNEWKEY = G_strSimeDT & vbTab & G_strKaiin & vbTab & G_strJoukyo & vbTab & G_strDenpyoNO & vbTab & G_strSimeDT_TO
        End If

    End Sub
#End Region

#Region "LPblnMeisaiDisp 伝票選択時の明細を表示させる為のメソッド群を呼んでくる"

    '機能      :伝票選択時の明細を表示させる為のメソッド群を呼んでくる
    'トレース
    '頭に　LP　→この処理でのみ使用されるメソッド
    '
    '引数      :なし
    '戻り値    :成功               　TRUE
    '          :失敗               　FALSE

    Private Function LPblnMeisaiDisp() As Boolean

        '画面の検索項目をメンバに格納
        LPsubGetDispData()

        'もし検索条件が一つも選択されていない場合
        If G_strNEWKEY = "" Then

            ' The checks run in this order: no criteria at all, then start date after end date,
            ' then an unchanged key. Both message cases fall through to the mode 0 reset at the
            ' end.
            MsgBox("検索項目を最低一つ選択してください", MsgBoxStyle.Information, "仕入実績照会")

        ElseIf CheckSimeDT() = False Then

            'エラーメッセージを表示する
            MsgBox("検収日は、開始日 <= 終了日で指定してください", MsgBoxStyle.Information, "仕入実績照会")

        ElseIf G_strNEWKEY <> G_strOLDKEY Then
            '旧キーと新キーを比較しキーが違う場合、明細表示を行う

            'DB①の処理メソッドを呼ぶ
            If LPblnReadDB2() = True Then

                'DB②の処理メソッドを呼ぶ
                If MK_DS_Display2() = True Then

                    ' The three load stages run in order. A False from any of them skips the rest
                    ' and ends in the reset below.
                    If MK_SAI_Display() = True Then

                        ' The old key is updated only after all loads succeed. If the mode change
                        ' then fails, the reset below clears G_strOLDKEY again.
                        G_strOLDKEY = G_strNEWKEY                                                             ''新キーを旧キーにコピー

                        If LPblnChangeMode(1) = True Then                               ''明細照会モードへ


                            LPblnMeisaiDisp = True
                            Return True

                        End If

                    End If

                End If
            End If


        Else
            '旧キーと新キーが同一ならTrueを返す
            LPblnMeisaiDisp = True
            ' An unchanged key keeps the rows already shown and does not query again.
            Return True

        End If


        ' Every failure path, including the two validation messages, switches to mode 0. This
        ' clears the detail rows and resets G_strOLDKEY.
        LPblnChangeMode(0)  ''伝票選択モードへ

        LPblnMeisaiDisp = False
        Return False

    End Function
#End Region

#Region "コントロールを押した時イベント"

#Region "ツールバーボタン押下処理"

    '機能      :ツールバーのボタンをクリックされたときに行う処理　
    '引数      :sender→操作されたツールバー
    '          :e→イベント引数
    '戻り値    :なし
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Both toolbars share this handler, and the sender's control name tells them apart.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"

                '終了処理(×で閉じる)
                Me.Close()

            Case "ctlToolBar"

                ' Button index 0 clears the form and the criteria, then sets the status combo to
                ' c_STRJOUKYO2. Index 1 runs the search, and other indexes do nothing.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0

                        '各画面の開始処理を実行する。
                        '画面クリア
                        LPsubSetEvent(False)

                        LPsubInitForm()

                        LPsubSetEvent(True)
                        LpsubComboBoxShori()                     'コンボボックスの処理

                        txtDenpyoNO.Text = "" 'お膳立て変数をオールクリア。
                        cboJoukyo.Text = c_STRJOUKYO2

                    Case 1
                        '明細表示処理のメソッドを呼んでくる
                        If LPblnMeisaiDisp() = False Then

                            ' A failed search returns here, before the Me.Enabled = True line at
                            ' the end of the handler.
                            Exit Sub

                        End If

                    Case Else


                End Select

        End Select

        Me.Enabled = True

    End Sub
#End Region

#Region "明細コントロール押下処理"

    '機能      :明細コントロールのKey_Pressに対するイベント
    '頭に　'txt'   →テキストボックス、テキストエリアなど
    '　　　'cbo'   →コンボボックス
    '　　　'cmd'   →ボタン
    '　　　'grd'   →データグリッドビュー
    '　　　'dtp'   →デートタイムピッカー　など
    '引数      :sender→操作されたオブジェクト
    '          :e→イベント引数
    '戻り値    :なし
    Private Sub cboDenpyoNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim intValue As Integer

        intValue = Asc(e.KeyChar)

    End Sub
#End Region

#End Region

#Region "ctlVScrollBar_ValueChanged スクロールバーの値が変更された時の処理"

    '機能      :値が変更された時に呼ばれる
    'トレース
    '引数      :sender→操作されたオブジェクト
    '          :e→イベント引数
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        ' The flag "1" tells LPblnDisplay to keep the current scroll position. It is cleared at
        ' the end of this handler.
        P_strScrollFLG = "1"

        ' Start rows begin at 1, so a Value of 0 is treated as 1. For example, a Value of 5 shows
        ' records from index 4 onward.
        If ctlVScrollBar.Value = 0 Then
            intStartRow = 1
        Else
            intStartRow = ctlVScrollBar.Value
        End If

        ' The handler detaches itself while redrawing, so any scroll bar change made during the
        ' redraw does not call it again.
        LPsubSetEvent(False)

        LPblnDisplay(False)

        LPsubSetEvent(True)

        P_strScrollFLG = ""

    End Sub
#End Region

End Class

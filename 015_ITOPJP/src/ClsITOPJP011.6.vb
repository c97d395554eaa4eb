' Validates the six detail rows and the delivery date of this form, clears and restores error
' highlighting, applies configured rounding, switches between list and new-entry modes, fills the
' selection combo boxes from ITTKSH, and resets the form. LPblnCheckDetail first clears every
' row's errors, then runs LPblnCheckInput and LPblnCheckRound on each row that has a product code.
' It collects failing labels into two sorted lists and shows one grouped message per kind. The
' rounding, round-check and date-check modes come from LPstrGetFuncInfo, and a 0 result falls back
' to the caller's default. The combo fillers must run in order: LPsubSetcboDen reads
' cboNouhin.Text, and LPsubSetcboMse reads both cboNouhin.Text and cboDen.Text.
Option Explicit On

Imports ITYP
Imports ITOPJP.ITOPJP098

Partial Public Class ClsITOPJP011
    Inherits System.Windows.Forms.Form

#Region " その他のSub・Function "

#Region "チェック"

#Region "必須チェック"

    ' 機能      : 全コントロールの必須入力（明細行のみ）
    ' 返り値    : 正常 = True 、 異常 = False
    ' 機能説明  : 必須入力チェックを行う。
    ' 備考      : 
    Private Function LPblnCheckDetail() As Boolean

        Dim intPos As Integer               ' ｺﾝﾄﾛｰﾙの位置
        Dim blnOK As Boolean = True         ' 返り値
        Dim strMsg As String                ' エラー項目
        Dim strVal As String                ' エラー用変数
        Dim ctlBase As System.Windows.Forms.Control
        ' エラー格納
        Dim slstError As New System.Collections.SortedList      ' 必須
        Dim slstOk As New System.Collections.SortedList         ' 端数処理OK
        ' One slot per display row, holding that row's failing labels joined with leading commas.
        Dim strArry(6) As String

        ' Clears every row first, so marks from an earlier check do not stay on rows that now pass
        ' or are now empty.
        For intPos = 1 To 6
            '画面をクリアする
            LPsubReleaseDetailError(intPos)
        Next

        ' 明細【商品コード】
        For intPos = 1 To 6

            ' 商品コードが未入力ならブラッシュする
            If CType(clcDetail.Item("txtShoCD" & intPos.ToString()), ClsITY011).Text.TrimEnd = String.Empty Then
                ' A row without a product code gets none of the checks below, so its values never
                ' block saving.
                LPsubReleaseDetailError(intPos)
            Else
                ' Passing True treats the quantity as a number, so LPblnCheckInput reports it
                ' missing when its value is 0.
                ctlBase = CType(clcDetail.Item("numSuryo" & intPos.ToString), System.Windows.Forms.Control)
                '（納品数量）'【必須】
                If Not LPblnCheckInput(ctlBase, True) Then
                    slstError.Add("numSuryo" & intPos.ToString(), lblSuryo.Text)
                    blnOK = False
                End If

                '（原単価）'【必須】
                ctlBase = CType(clcDetail.Item("numGentan" & intPos.ToString), System.Windows.Forms.Control)
                ' With blnDefault False, an empty Tag makes unit price optional, while quantity
                ' above is required when its Tag is empty; a non-empty Tag decides both through
                ' CBool.
                If Not LPblnCheckInput(ctlBase, True, False) Then
                    slstError.Add("numGentan" & intPos.ToString(), lblGentan.Text)
                    blnOK = False
                End If

                '（数量）'【端数】
                If Not LPblnCheckRound("numSuryo", CType(clcDetail.Item("numSuryo" & intPos.ToString), ClsITY012), 1) Then
                    slstOk.Add("numSuryo" & intPos.ToString(), lblSuryo.Text)
                    blnOK = False
                End If

                '（単位）'【端数】
                If Not LPblnCheckRound("numTanisu", CType(clcDetail.Item("numTanisu" & intPos.ToString), ClsITY012), 1) Then
                    slstOk.Add("numTanisu" & intPos.ToString(), lblTanisu.Text)
                    blnOK = False
                End If

                '（原単価）'【端数】
                If Not LPblnCheckRound("numGentan", CType(clcDetail.Item("numGentan" & intPos.ToString), ClsITY012), 1) Then
                    slstOk.Add("numGentan" & intPos.ToString(), lblGentan.Text)
                    blnOK = False
                End If

                '（原金額）'【端数】
                If Not LPblnCheckRound("numGenkin", CType(clcDetail.Item("numGenkin" & intPos.ToString), ClsITY012), 1) Then
                    slstOk.Add("numGenkin" & intPos.ToString(), lblGenkin.Text)
                    blnOK = False
                End If
            End If

        Next

        ' Every row is checked before any message appears, so all failing controls are marked
        ' together and the user gets at most two dialogs.
        If blnOK Then
            Return True
        Else
            ' エラーコントロールがセットされていた場合には
            ' エラーメッセージの出力
            ' (負荷軽減のためにコレクションを作成し、一括でメッセージ出力を行う)
            ' 項目が複数の場合には連結を行う
            strVal = String.Empty
            ' ReDim leaves all seven slots as Nothing, which VB string comparison treats as equal
            ' to String.Empty, so rows with no error are skipped below.
            ReDim strArry(6)
            For Each strMsg In slstError.Keys
                ' LPintGetDisplayIndex is used as a 1-based row number, hence the -1. For example,
                ' if unit price and quantity both fail on row 2, slot 1 becomes "," &
                ' lblGentan.Text & "," & lblSuryo.Text.
                strArry(LPintGetDisplayIndex(strMsg) - 1) &= "," & slstError(strMsg)
            Next
            For i As Integer = 0 To strArry.GetUpperBound(0)
                If strArry(i) <> String.Empty Then
                    ' Substring(1) drops the leading comma, and StrConv with Wide turns the row
                    ' number into full-width digits, so row 3 prints as "３", each on its own line.
                    strVal &= vbCrLf & StrConv((i + 1).ToString, VbStrConv.Wide) & "行目目:" & strArry(i).Substring(1)
                End If
            Next

            ' Shown only when some required field failed; a failure that is only about fractions
            ' leaves strVal empty and skips this dialog.
            If strVal <> String.Empty Then
                strVal = "以下の項目で必須入力エラーが発生しました" & strVal
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strVal, Me.Text)
            End If

            ' Reset so the fraction message is built separately; when both kinds fail, the two
            ' dialogs appear one after the other.
            strVal = String.Empty
            ReDim strArry(6)
            For Each strMsg In slstOk.Keys
                strArry(LPintGetDisplayIndex(strMsg) - 1) &= "," & slstOk(strMsg)
            Next
            For i As Integer = 0 To strArry.GetUpperBound(0)
                If strArry(i) <> String.Empty Then
                    strVal &= vbCrLf & StrConv((i + 1).ToString, VbStrConv.Wide) & "行目目:" & strArry(i).Substring(1)
                End If
            Next

            If strVal <> String.Empty Then
                strVal = "以下の項目で端数エラーが発生しました" & strVal
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strVal, Me.Text)
            End If

            Return False
        End If

    End Function

#End Region

#Region "エラーブラッシュ"

    ' 機能      : 全コントロールのエラーのブラッシュを行う。
    ' 返り値    : 
    ' 機能説明  : 
    ' 備考      : 
    Private Sub LPsubReleaseAllError()

        ' Clears the header first and then all six detail rows; LPsubChangeMode calls this before
        ' every mode switch.
        Dim intIndex As Integer

        '-----------------------
        ' 1.ヘッダーエラー解除
        '-----------------------
        LPsubReleaseHeaderError()

        '-----------------------
        ' 2.明細エラー解除
        '-----------------------
        For intIndex = 1 To 6
            LPsubReleaseDetailError(intIndex)
        Next
    End Sub

    ' 機能      : ヘッダーコントロールのエラーのブラッシュを行う。
    ' 返り値    : 
    ' 機能説明  : 
    ' 備考      : 
    Private Sub LPsubReleaseHeaderError()
        Dim strArrayTag(0) As String

        ' Tag is saved before ReleaseCtlError and written back after it, so the date picker keeps
        ' its Tag whatever the release call does to it.
        strArrayTag(0) = CType(dtpNouhinbi.Tag, String)

        ' エラーブラッシュ
        ' 日付
        ITZ99Z.p_ITZ09C.ReleaseCtlError(dtpNouhinbi)

        ' エラー時の値にセットする
        ' 日付
        dtpNouhinbi.Tag = strArrayTag(0)
    End Sub

    ' 機能      : 数量コントロールのエラーのブラッシュを行う。
    ' 返り値    : 
    ' 機能説明  : 
    ' 備考      : 
    Private Sub LPsubReleaseDetailError(ByVal intIndex As Integer)
        ' エラー時の値を保持する
        Dim strArrayTag(6) As String
        ' Saves the Tag of the seven controls in the row. LPblnCheckInput reads Tag as the
        ' required flag, so putting these values back after the release calls keeps each field's
        ' required setting unchanged.
        strArrayTag(0) = clcDetail.Item("numSuryo" & intIndex.ToString).Tag
        strArrayTag(1) = clcDetail.Item("numTanisu" & intIndex.ToString).Tag
        strArrayTag(2) = clcDetail.Item("numGentan" & intIndex.ToString).Tag
        strArrayTag(3) = clcDetail.Item("numBaitan" & intIndex.ToString).Tag
        strArrayTag(4) = clcDetail.Item("numGenkin" & intIndex.ToString).Tag
        strArrayTag(5) = clcDetail.Item("numBaikin" & intIndex.ToString).Tag
        strArrayTag(6) = clcDetail.Item("cboReason" & intIndex.ToString).Tag

        ' エラーブラッシュ
        ' 納品数量
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numSuryo" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numTanisu" & intIndex.ToString))
        ' 原単価
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGentan" & intIndex.ToString))
        ' 売単価
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaitan" & intIndex.ToString))
        ' 原金額
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGenkin" & intIndex.ToString))
        ' 売金額
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaikin" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("cboReason" & intIndex.ToString))

        ' エラー時の値にセットする
        ' 納品数量
        clcDetail.Item("numSuryo" & intIndex.ToString).Tag = strArrayTag(0)
        clcDetail.Item("numTanisu" & intIndex.ToString).Tag = strArrayTag(1)
        ' 原単価
        clcDetail.Item("numGentan" & intIndex.ToString).Tag = strArrayTag(2)
        ' 売単価
        clcDetail.Item("numBaitan" & intIndex.ToString).Tag = strArrayTag(3)
        ' 原金額
        clcDetail.Item("numGenkin" & intIndex.ToString).Tag = strArrayTag(4)
        ' 売金額
        clcDetail.Item("numBaikin" & intIndex.ToString).Tag = strArrayTag(5)
        clcDetail.Item("cboReason" & intIndex.ToString).Tag = strArrayTag(6)

    End Sub

#End Region

#Region "端数計算"

    ' 機能      : 端数処理を行う。
    ' 返り値    : 反映後の数
    ' 機能説明  : 行う端数処理によって処理される
    ' 備考     :
    Private Function LPdecOpeRound(ByVal strName As String _
                                      , ByVal decPara As Decimal _
                                      , ByVal intDec As Integer _
                                      , ByVal intDefault As Integer) As Decimal

        Dim intRound As Integer = 1

        ' Val reads only a leading number and returns 0 for empty or non-numeric text, so a
        ' missing "ROUNDOPERATION" setting falls back to intDefault. CInt then rounds any
        ' fraction, so "2.6" becomes 3.
        intRound = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION")))

        If intRound = 0 Then
            intRound = intDefault
        End If

        ' Mode 1 rounds down, 2 rounds half, and 3 rounds up, each to intDec places through
        ' ITOPJP098. Mode 10 ignores intDec and drops the fraction toward zero, so Fix(2.7) is 2
        ' and Fix(-2.7) is -2.
        Select Case intRound
            Case 1  ' 切捨て
                Return ITOPJP098.RoundDown(decPara, intDec)
            Case 2  ' 四捨五入
                Return ITOPJP098.Round(decPara, intDec)
            Case 3  ' 切上げ
                Return ITOPJP098.RoundUp(decPara, intDec)
            Case 10  ' 小数部切捨て
                Return Fix(decPara)
        End Select

        ' Any other mode value, including an unmatched intDefault, rounds down.
        Return ITOPJP098.RoundDown(decPara, intDec)
    End Function

    ' 機能      : 端数処理を行う。
    ' 返り値    : 正常 = True 、 異常 = False
    ' 機能説明  : 端数チェックを行い、チェックに合格しないものに関してはエラーを表示する。
    ' 備考     :
    Private Function LPblnCheckRound(ByVal strName As String _
                                , ByRef num As ClsITY012 _
                                , ByVal intDefault As Integer) As Boolean
        Dim intRoundCheck As Integer = 1

        ' Same lookup-and-fallback rule as LPdecOpeRound, read from the "ROUNDCHECK" setting for
        ' this name.
        intRoundCheck = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDCHECK")))
        If intRoundCheck = 0 Then
            intRoundCheck = intDefault
        End If

        Select Case intRoundCheck

            ' Mode 2 rejects a value that ITOPJP098.IsExistDecimal reports as having a fraction.
            ' It marks the control itself; the caller only records the label.
            Case 2
                If ITOPJP098.IsExistDecimal(num.ValueText) Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                End If
            ' Mode 1 and any other value accept the number as it is.
            Case 1
        End Select

        Return True

    End Function

#End Region

#Region "日付チェック"

    ' 機能      : 日付のチェック場合には具体的な日付の以前であればエラーとする。
    ' 返り値    : 
    ' 機能説明  : チェックに合格しないものに関してはエラーを表示する。
    ' 備考     :
    Private Function LPblnCheckDate(ByVal strName As String _
                                , ByRef dtp As System.Windows.Forms.DateTimePicker _
                                , ByVal intDefault As Integer) As Boolean
        Dim intCheckDate As Integer = 1

        ' The mode is read from the "DATECHECK" setting, with 0 or non-numeric text falling back
        ' to intDefault.
        intCheckDate = CInt(Val(LPstrGetFuncInfo(strName, "DATECHECK")))
        If intCheckDate = 0 Then
            intCheckDate = intDefault
        End If

        Select Case intCheckDate
            Case 2
                ' Both dates are formatted as same-length, zero-padded digit strings, so text
                ' order matches date order. Mode 2 requires the picked date to be on or after
                ' strNowYMD.
                If Format(CDate(dtp.Text), "yyyyMMdd") >= Format(CDate(strNowYMD), "yyyyMMdd") Then
                Else
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
            Case 3
                ' Mode 3 compares only year and month, so any day in the current month or later
                ' passes.
                If Format(CDate(dtp.Text), "yyyyMM") >= Format(CDate(strNowYMD), "yyyyMM") Then
                Else
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
            ' Mode 1 and any other value skip the date check.
            Case 1
        End Select

        Return True
    End Function

#End Region

#Region "入力チェック"

    ' 機能      : 必須チェックを行う
    ' 返り値    : 
    ' 機能説明  : コントロールによって処理が異なる
    '             タグの初期値は必須入力チェックを行うもの
    ' 備考     :
    Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control _
                                    , ByVal blnNumber As Boolean, Optional ByVal blnDefault As Boolean = True) As Boolean

        ' 必須キー
        If ctl.Tag = String.Empty Then
            ' 初期値
            If blnDefault Then
                ' 必須入力チェックを行う
            Else
                ' An empty Tag, which VB also treats as equal to a Nothing Tag, leaves the choice
                ' to blnDefault; False makes the field optional.
                Return True     '問題なし
            End If
        Else
            ' A non-empty Tag must be Boolean text such as "True" or "False", because CBool
            ' decides whether the check runs.
            If CBool(ctl.Tag) Then
                ' 必須入力チェックを行う
            Else
                Return True     '問題なし
            End If
        End If

        If blnNumber Then   ' 数値コントロール
            ' For numeric controls, zero counts as no input, so an entered 0 fails a required
            ' check.
            If CType(ctl, ClsITY012).ValueText = 0 Then     '値がない場合
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        Else
            ' TrimEnd makes a text holding only spaces count as empty.
            If ctl.Text.TrimEnd = String.Empty Then     '値がない場合
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        End If

        Return True
    End Function

#End Region


#End Region

#Region "変更"

    ' 機能      : 変更後の状態にする。
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考      : 
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer)

        ' エラーのブラッシュ
        LPsubReleaseAllError()

        ' 変更
        Select Case intNextGamenMode
            ' List mode enables only the slip selection group and the list button. It then clears
            ' the form with LPsubSetEvent turned off around LPsubInitForm, and refills the
            ' delivery date choices afterwards.
            Case 0  ' 一覧
                ' グループ制御
                grpDen.Enabled = True                       ' 伝票
                grpHeader.Enabled = False                   ' ヘッダー
                grpDetail.Enabled = False                   ' 明細

                ' ボタン
                tbbHome.Enabled = False
                tbbItiran.Enabled = True
                tbbCommit.Enabled = False

                ' イベント制御
                Call LPsubSetEvent(False)

                ' 初期化
                Call LPsubInitForm()

                ' イベント制御
                Call LPsubSetEvent(True)

                ' 納品日付のセット
                LPsubSetcboNouhin()

                ' フォーカスセット
                dtpNouhinbi.Focus()

                ' 変更フラグをクリアする
                blnChange = False

            ' New-entry mode reverses the enabled groups and buttons but does not clear the form,
            ' so values loaded earlier stay.
            Case 1  ' 新規
                ' グループ制御
                grpDen.Enabled = False                      ' 伝票
                grpHeader.Enabled = True                    ' ヘッダー
                grpDetail.Enabled = True                    ' 明細

                ' ボタン
                tbbHome.Enabled = True
                tbbItiran.Enabled = False
                tbbCommit.Enabled = True

                ' フォーカスセット
                numSuryo1.Focus()

                ' 変更フラグをクリアする
                blnChange = False
        End Select

        ' Stored for every value, even one that matches neither case; such a value only gets the
        ' error release above.
        intGamenMode = intNextGamenMode

    End Sub

#End Region

#Region "DB問合せ"

    ' 機能      : cboNouhinにセット
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考     : 
    Private Sub LPsubSetcboNouhin()

        ' Mid cuts KSH_FIL_NUM2 into 4, 2 and 2 characters joined with "/", so a yyyyMMdd value is
        ' listed as yyyy/MM/dd. Single quotes in the chain and vendor codes are doubled so they
        ' stay inside the literals.
        Dim strSQL As String = "SELECT DISTINCT Mid([KSH_FIL_NUM2],1,4) & '/' & Mid([KSH_FIL_NUM2],5,2) & '/' & Mid([KSH_FIL_NUM2],7,2)" & vbNewLine
        strSQL &= "FROM  ITTKSH" & vbNewLine
        strSQL &= "WHERE  KSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_DEL_F = 0" & vbNewLine

        strSQL &= "AND    KSH_FIL_NUM1 <> " & 2 & vbNewLine    '納品(完了)

        Dim strArray() As Object
        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, True)
        ' A non-zero length converts to True, so the combo is replaced only when GetCboString
        ' returned entries; otherwise the old items stay.
        If strArray.GetLength(0) Then
            cboNouhin.Items.Clear()
            cboNouhin.Items.AddRange(CType(strArray.Clone, Object()))
            cboNouhin.Items.RemoveAt(0)   '納品未指示の削除
            ' When no date remains, nothing is selected; otherwise the first date is selected.
            If cboNouhin.Items.Count = 0 Then
            Else
                cboNouhin.SelectedIndex = 0
            End If

        End If
    End Sub

    ' 機能      : cboDenにセット
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考     : 
    Private Sub LPsubSetcboDen()

        Dim strSQL As String = ""

        strSQL = "SELECT DISTINCT KSH_DEN_NO" & vbNewLine
        strSQL &= "FROM  ITTKSH" & vbNewLine
        strSQL &= "WHERE  KSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_DEL_F = 0" & vbNewLine

        Dim strArray() As Object
        ' Rebuilds the eight-digit yyyyMMdd number from the selected yyyy/MM/dd text.
        ' cboNouhin.Text must therefore contain two slashes, which LPsubSetcboNouhin's format
        ' guarantees.
        Dim strNoh() As String = Me.cboNouhin.Text.Split("/"c)
        strSQL &= "AND    KSH_FIL_NUM2 = " & Val(strNoh(0) & strNoh(1) & strNoh(2)) & vbNewLine
        strSQL &= "AND    KSH_FIL_NUM1 <> " & 2 & vbNewLine    '納品(完了)
        ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, True)
        ' Unlike the date combo, no entry is removed and nothing is selected here.
        If strArray.GetLength(0) Then
            cboDen.Items.Clear()
            cboDen.Items.AddRange(CType(strArray.Clone, Object()))
        End If
    End Sub

    ' 機能      : cboMseにセット
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考     : 
    Private Sub LPsubSetcboMse()

        Dim strSQL As String = ""

        ' The first column joins three codes as "SEI：HSI-MSE", with the store name as a second
        ' column. Column index 1 is passed to GetCboString for this query.
        strSQL = "SELECT DISTINCT (KSH_SEI_CD & '：' & KSH_HSI_CD & '-' & KSH_MSE_CD) ,KSH_MSE_NM" & vbNewLine
        strSQL &= "FROM  ITTKSH" & vbNewLine
        strSQL &= "WHERE  KSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_DEN_NO = '" & Replace(Me.cboDen.Text, "'", "''") & "'" & vbNewLine
        strSQL &= "AND    KSH_DEL_F = 0" & vbNewLine

        Dim strArray() As Object
        Dim strNoh() As String = Me.cboNouhin.Text.Split("/"c)
        strSQL &= "AND    KSH_FIL_NUM2 = " & Val(strNoh(0) & strNoh(1) & strNoh(2)) & vbNewLine
        strSQL &= "AND    KSH_FIL_NUM1 <> " & 2 & vbNewLine    '納品(完了)
        ITZ99Z.p_ITZ09G.GetCboString(strArray, 1, strSQL, True)
        If strArray.GetLength(0) Then
            cboMse.Items.Clear()
            cboMse.Items.AddRange(CType(strArray.Clone, Object()))
            ' With exactly two entries, index 1 is selected automatically, so a single choice
            ' after index 0 needs no user pick.
            If strArray.GetLength(0) = 2 Then
                cboMse.SelectedIndex = 1
            End If
        End If
    End Sub


#Region "空行数する"

    ' 機能      : 空行数する
    ' 返り値    : 行数
    ' 機能説明  :
    ' 備考      :
    Private Function LPintAvailableRowCount() As Integer
        Dim drc As DataRow
        Dim intPOS As Integer
        Dim strTemp As String
        ' The count builds up in the function's implicit return value, which starts at 0, so an
        ' empty drcDNMTemp returns 0. A row counts when LPstrEditSQL turns its JAN code into
        ' anything other than the quoted empty literal "''".
        For intPOS = 0 To drcDNMTemp.Count - 1
            drc = drcDNMTemp(intPOS)
            strTemp = LPstrEditSQL(drc.Item("DNM_JAN_CD"), True, True, "")
            If strTemp <> "''" Then
                LPintAvailableRowCount += 1
            End If
        Next

    End Function

#End Region

#End Region

#Region "初期化"

    ' 機能      : フォームの初期化
    ' 返り値    : なし
    ' 機能説明  : 
    ' 備考     :
    Private Sub LPsubInitForm()
        Dim ctlBase As System.Windows.Forms.Control
        Dim cls As System.Windows.Forms.Control
        Dim intIndex As Integer

        '問合せコントロール解放
        cboDen.Text = ""
        '伝票コントロール解放
        cboMse.Items.Clear()
        ' Clearing cboMse's items and text forces the store to be chosen again after a new slip is
        ' selected.
        cboMse.Text = ""
        'ｻﾑﾈｲﾙコントロール
        ctlPictureBox.Visible = False

        '明細コントロール / 解放
        For intIndex = 2 To 6
            ' 詳細コントロールの可視設定
            ' コード(1行目と同じ)
            CType(clcDetail("txtShoCD" & intIndex.ToString), ClsITY011).Visible = _
                CType(clcDetail("txtShoCD1"), ClsITY011).Visible
            ' フリー(1行目と同じ)
            CType(clcDetail("txtFreeA" & intIndex.ToString), ClsITY011).Visible = _
                CType(clcDetail("txtFreeA1"), ClsITY011).Visible
            CType(clcDetail("txtFreeB" & intIndex.ToString), ClsITY011).Visible = _
                CType(clcDetail("txtFreeB1"), ClsITY011).Visible
            CType(clcDetail("txtFreeC" & intIndex.ToString), ClsITY011).Visible = _
                CType(clcDetail("txtFreeC1"), ClsITY011).Visible
            ' 数値
            CType(clcDetail("numIrisu" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numIrisu1"), ClsITY012).Visible
            ' 単位
            CType(clcDetail("txtTani" & intIndex.ToString), ClsITY011).Visible = _
                CType(clcDetail("txtTani1"), ClsITY011).Visible
            ' 行数
            CType(clcDetail("txtLine" & intIndex.ToString), ClsITY011).Visible = _
                CType(clcDetail("txtLine1"), ClsITY011).Visible

            ' 単位数
            CType(clcDetail("numTanisu" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numTanisu1"), ClsITY012).Visible
            ' 数量
            CType(clcDetail("numSuryo" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numSuryo1"), ClsITY012).Visible
            ' 前回残数(納品前数量)
            CType(clcDetail("numSuryoBF" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numSuryoBF1"), ClsITY012).Visible
            ' フリー数
            CType(clcDetail("numFreeD" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numFreeD1"), ClsITY012).Visible
            CType(clcDetail("numFreeE" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numFreeE1"), ClsITY012).Visible
            ' 原単価
            CType(clcDetail("numGentan" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numGentan1"), ClsITY012).Visible
            ' 売単価
            CType(clcDetail("numBaitan" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numBaitan1"), ClsITY012).Visible
            ' 原金額
            CType(clcDetail("numGenkin" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numGenkin1"), ClsITY012).Visible
            ' 売金額
            CType(clcDetail("numBaikin" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numBaikin1"), ClsITY012).Visible
            ' 事由
            CType(clcDetail("cboReason" & intIndex.ToString), System.Windows.Forms.ComboBox).Visible = _
                CType(clcDetail("cboReason1"), System.Windows.Forms.ComboBox).Visible
            ' フリー数字
            CType(clcDetail("numFreeF" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numFreeF1"), ClsITY012).Visible
            CType(clcDetail("numFreeG" & intIndex.ToString), ClsITY012).Visible = _
                CType(clcDetail("numFreeG1"), ClsITY012).Visible

        Next

        '------------------
        ' ヘッダーコントロール
        '------------------
        ' テキストのクリア（ヘッダー）
        ctlBase = New ClsITY011
        ' ctlBase is created only for GetType. The match is on the exact type, so a subclass of
        ' ClsITY011 is not cleared. Only direct children of the group boxes are visited.
        For Each cls In grpHeader.Controls
            If cls.GetType Is ctlBase.GetType Then
                CType(cls, ClsITY011).Text = String.Empty
            End If
        Next
        ' テキストのクリア（明細）
        For Each cls In grpDetail.Controls
            If cls.GetType Is ctlBase.GetType Then
                CType(cls, ClsITY011).Text = String.Empty
            End If
        Next

        ' クリア（ヘッダー）
        ctlBase = New ClsITY012
        ' Numeric boxes are reset through ValueText to zero rather than through Text.
        For Each cls In grpHeader.Controls
            If cls.GetType Is ctlBase.GetType Then
                CType(cls, ClsITY012).ValueText = Decimal.Zero
            End If
        Next
        ' クリア（明細）
        For Each cls In grpDetail.Controls
            If cls.GetType Is ctlBase.GetType Then
                CType(cls, ClsITY012).ValueText = Decimal.Zero
            End If
        Next

        ' 選択解除（明細）
        ctlBase = New System.Windows.Forms.ComboBox
        ' Setting SelectedIndex to -1 leaves every combo in both groups with no selection.
        For Each cls In grpHeader.Controls
            If cls.GetType Is ctlBase.GetType Then
                CType(cls, ComboBox).SelectedIndex = -1
            End If
        Next
        For Each cls In grpDetail.Controls
            If cls.GetType Is ctlBase.GetType Then
                CType(cls, ComboBox).SelectedIndex = -1
            End If
        Next

        '------------------
        ' スクロールバー
        '------------------
        ' バーの設定(スライダーの幅を大きめに指定したいため)
        ctlVScrollBar.Maximum = 6       ' 上限
        ' スライダーの幅(表示行数)
        ctlVScrollBar.LargeChange = 6
        ' 初期位置
        ctlVScrollBar.Value = 1

        '-----------------------
        ' チェーン固有属性による
        '-----------------------
        Select Case ITZ99Z.p_intChainMod
            ' Chain mode 7 makes quantity editable and enables the reason combo on all six rows;
            ' other modes leave these settings as they were.
            Case 7
                For intIndex = 1 To 6
                    ' 数量
                    CType(clcDetail("numSuryo" & intIndex.ToString), ClsITY012).ReadOnly = False
                    ' 調整set
                    CType(clcDetail("cboReason" & intIndex.ToString), System.Windows.Forms.ComboBox).Enabled = True
                Next

        End Select

    End Sub

#End Region

#End Region
End Class

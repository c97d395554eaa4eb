' Resets and hides the seven detail rows, clears error marks, attaches or detaches event handlers,
' and reads per-control settings from the module configuration table. Detail controls are reached
' in two ways: by base name plus row number 1 to 7 through clcDetail, or by exact runtime type
' while walking grpDetail.Controls. Every configuration lookup calls GetConfInfo with the form's
' Name and a control or function name. It takes the VALUE of the first matching row, or an empty
' string when no row matches. The rounding helpers and the checks build on these lookups, and
' LPblnCheckInput reads each control's Tag as the earlier error state, which LPsubReleaseAllError
' keeps intact.
Option Strict Off
Option Explicit On

Imports ITBP.ComFunc
Imports ITZP.ClsITZ99Z
Imports ITYP

Partial Public Class ClsITA024
    Inherits System.Windows.Forms.Form

    '******************************************************************************
    '処　理　名：初期化関数（入力関連）
    '説　　　明：入力関連を初期化する
    '引　　　数：なし
    '戻 り 値  ：なし
    '備　　　考：なし
    '******************************************************************************
    Private Sub LPsubInitForm()
        Dim ctlTarget As System.Windows.Forms.Control   '検査用コントロール
        Dim ctlType As System.Windows.Forms.Control     '型判定用コントロール

        Dim i As Integer
        '詳細部を非表示
        For i = 1 To 7
            ' Each name built here from a base name plus the row number must exist in clcDetail
            ' with the type it is cast to, or this line fails.
            CType(clcDetail("btnSeizoubi" & i.ToString), System.Windows.Forms.Button).Visible = False
            CType(clcDetail("lblJanCD" & i.ToString), System.Windows.Forms.Label).Visible = False
            CType(clcDetail("txtSeizoubi" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtShoCD" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtNaibuCD" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtShoNM" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtKSeikyoCD" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtKSeikyoNM" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtNounyuCD" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtNounyuNM" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("numTanisuBF" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("txtMise" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtKaiinjigyo" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("numSuryoBF" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("numIrisu" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("txtTani" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("numGentan" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("numGenkinBF" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("numGenkinAF" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("numTanisu" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("numSuryoAF" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("numGentan" & i.ToString), ClsITY012).Visible = False
            CType(clcDetail("cboReason" & i.ToString), System.Windows.Forms.ComboBox).Visible = False
            CType(clcDetail("txtFreeA" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtNou" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtFreeC" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtFreeD" & i.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtFreeE" & i.ToString), ClsITY011).Visible = False
        Next i
        ' The scroll bar stays hidden until rows are shown; its range is set at the end of this
        ' method.
        ctlVScrollBar.Visible = False
        '詳細部のコントロールの初期化
        ctlType = New ClsITY011
        For Each ctlTarget In grpDetail.Controls
            If ctlTarget.GetType Is ctlType.GetType Then
                CType(ctlTarget, ClsITY011).Text = String.Empty
            End If
        Next ctlTarget
        ctlType = New ClsITY012
        For Each ctlTarget In grpDetail.Controls
            If ctlTarget.GetType Is ctlType.GetType Then
                ' Numeric detail fields are reset to zero rather than emptied, and LPblnCheckInput
                ' treats zero as not entered.
                CType(ctlTarget, ClsITY012).ValueText = 0
            End If
        Next ctlTarget
        ctlType = New System.Windows.Forms.ComboBox
        For Each ctlTarget In grpDetail.Controls
            If ctlTarget.GetType Is ctlType.GetType Then
                CType(ctlTarget, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next ctlTarget
        ctlType = New System.Windows.Forms.DateTimePicker
        For Each ctlTarget In grpDetail.Controls
            If ctlTarget.GetType Is ctlType.GetType Then
                ' Date pickers are set to today because a DateTimePicker cannot hold an empty
                ' value.
                CType(ctlTarget, System.Windows.Forms.DateTimePicker).Value = Date.Today
            End If
        Next ctlTarget
        ctlType = New System.Windows.Forms.PictureBox
        For Each ctlTarget In grpDetail.Controls
            If ctlTarget.GetType Is ctlType.GetType Then
                CType(ctlTarget, System.Windows.Forms.PictureBox).Visible = False
            End If
        Next ctlTarget

        ' With LargeChange equal to Maximum, the highest Value a user can reach by scrolling is
        ' Maximum − LargeChange + 1 = 7 − 7 + 1 = 1, so the bar starts with no room to scroll.
        ctlVScrollBar.Maximum = 7
        ctlVScrollBar.LargeChange = 7
        ctlVScrollBar.Value = 1
    End Sub

    '************************************************************************************************
    '　機能：エラー情報解除
    '　引数：なし
    ' 戻値：なし
    ' 備考：
    '************************************************************************************************
    Private Sub LPsubReleaseAllError()
        Dim ii As Integer
        ' Three slots, indexes 0 to 2, one for each control handled per row.
        Dim strTag(2) As String

        For ii = 1 To 7
            ' The Tags are copied before ReleaseCtlError and written back after it, so the earlier
            ' error state that LPblnCheckInput reads from Tag survives whatever that call does to
            ' Tag.
            strTag(0) = CStr(clcDetail("numSuryoAF" & ii.ToString).Tag)
            strTag(1) = CStr(clcDetail("cboReason" & ii.ToString).Tag)
            strTag(2) = CStr(clcDetail("txtSeizoubi" & ii.ToString).Tag)

            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numSuryoAF" & ii.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("cboReason" & ii.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtSeizoubi" & ii.ToString))

            clcDetail("numSuryoAF" & ii.ToString).Tag = strTag(0)
            clcDetail("cboReason" & ii.ToString).Tag = strTag(1)
            clcDetail("txtSeizoubi" & ii.ToString).Tag = strTag(2)
        Next ii

    End Sub

    '************************************************************************************************
    '　機能：イベントの追加、削除
    '　引数：blnOn（IN) - 追加の場合、True。削除の場合、False。
    ' 戻値：なし
    ' 備考：
    '************************************************************************************************
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        '明細エクセル座標
        Dim i As Integer
        '検査用コントロール
        Dim ctlTarget As System.Windows.Forms.Control
        '型判定用コントロール
        Dim ctlType As System.Windows.Forms.Control

        ' AddHandler does not skip duplicates, so calling with True twice without a False in
        ' between attaches every handler twice, and each event then runs it twice; calls with True
        ' and False must alternate.
        If blnOn Then
            'イベント追加
            '検索情報エリア
            AddHandler cboJanCDJ.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            AddHandler cboShoCDJ.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            AddHandler cboKJigyou.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            AddHandler cboSyukabiJ.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            AddHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            AddHandler cboNounyu.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            '計算部+-
            For i = 1 To 7
                ' The numSuryoAF controls get numCalc_TextChanged here; if they are also ClsITY012
                ' members of grpDetail, the loop below adds numDetail_TextChanged too, and both
                ' then run on each text change.
                AddHandler CType(clcDetail("numSuryoAF" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i
            '詳細部すべて
            ctlType = New ClsITY012
            ' Matching is by exact type, as in LPsubInitForm, so both branches cover the same set
            ' of controls.
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    AddHandler ctlTarget.TextChanged, AddressOf numDetail_TextChanged
                    AddHandler ctlTarget.Leave, AddressOf numDetail_Leave
                End If
            Next ctlTarget
            ctlType = New ClsITY011
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    AddHandler ctlTarget.Leave, AddressOf txtDetail_Leave
                    AddHandler ctlTarget.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next ctlTarget
            ctlType = New System.Windows.Forms.ComboBox
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    AddHandler CType(ctlTarget, System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next ctlTarget
            ctlType = New System.Windows.Forms.Button
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    AddHandler ctlTarget.Click, AddressOf btnDetail_Click
                End If
            Next ctlTarget
            'スクロールバー
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else
            'イベント削除
            '検索情報エリア
            RemoveHandler cboJanCDJ.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            RemoveHandler cboShoCDJ.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            RemoveHandler cboKJigyou.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            RemoveHandler cboSyukabiJ.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            RemoveHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            RemoveHandler cboNounyu.SelectedIndexChanged, AddressOf cboCriteria_SelectedIndexChanged
            '計算部+-
            For i = 1 To 7
                RemoveHandler CType(clcDetail("numSuryoAF" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i
            '計算部単体
            For i = 1 To 7
                ' Removing a handler that is not attached leaves the event unchanged, so this loop
                ' has no effect on numGentan controls without numCalc_TextChanged.
                RemoveHandler CType(clcDetail("numGentan" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i
            '詳細部すべて
            ctlType = New ClsITY012
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    RemoveHandler ctlTarget.TextChanged, AddressOf numDetail_TextChanged
                    RemoveHandler ctlTarget.Leave, AddressOf numDetail_Leave
                End If
            Next ctlTarget
            ctlType = New ClsITY011
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    RemoveHandler ctlTarget.Leave, AddressOf txtDetail_Leave
                    RemoveHandler ctlTarget.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next ctlTarget
            ctlType = New System.Windows.Forms.ComboBox
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    RemoveHandler CType(ctlTarget, System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next ctlTarget
            ctlType = New System.Windows.Forms.Button
            For Each ctlTarget In grpDetail.Controls
                If ctlTarget.GetType Is ctlType.GetType Then
                    RemoveHandler ctlTarget.Click, AddressOf btnDetail_Click
                End If
            Next ctlTarget
            'スクロールバー
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If

    End Sub

    '******************************************************************************
    '処　理　名：複数データモードデータバインド関数
    '説　　　明：DBから取得した列名を指定し、バインドデータソースの値を取得する
    '引　　　数：strName    - [I]1つのコントロールに関連するコンフィグ設定行を
    '　　　　　　　　　　　　 一意にする文字列
    '　　　　　　drCurrent   - [I]該当する明細行
    '戻 り 値  ：string値
    '備　　　考：なし
    '******************************************************************************
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String
        Dim strValue As String  'コンフィグ設定値
        Dim drFunction() As DataRow
        Dim dtFunction As DataTable
        Dim dcColumn As DataColumn

        ' GetConfInfo gets the form Name, strName and the BINDTRN option and fills drFunction with
        ' matching rows; only the first row's VALUE is used, as a column name of drCurrent's
        ' table.
        dtFunction = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        'コンフィグ。設定内容を取得する
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtFunction, drFunction)
        '情報がない場合の処理
        If drFunction.GetLength(0) = 0 Then
            ' With no BINDTRN setting for strName, there is no bound column, so empty is returned.
            Return String.Empty
        End If

        strValue = CStr(drFunction(0)("VALUE"))

        ' The configured name is searched among the table's columns first, so a name missing from
        ' the table returns empty instead of the error that drCurrent(strValue) raises for an
        ' unknown column.
        For Each dcColumn In drCurrent.Table.Columns
            If dcColumn.ColumnName = strValue Then
                'DBの値が無効の場合、空白値を返す
                If IsDBNull(drCurrent(strValue)) Then
                    Return String.Empty
                End If
                ' These two columns hold codes that are turned into names through LPstrGetName
                ' with table ITTDSM and key SAMPLEKBN or TUIKAKBN; any other column is returned in
                ' its string form.
                If strValue = "DSM_SHI_KBN" Then
                    Return LPstrGetName("ITTDSM", "SAMPLEKBN", drCurrent(strValue), False)
                ElseIf strValue = "DSM_THA_KBN" Then
                    Return LPstrGetName("ITTDSM", "TUIKAKBN", drCurrent(strValue), False)
                Else
                    Return CStr(drCurrent(strValue))
                End If
            End If
        Next 'dcColumn

        ' Reached only when no column of drCurrent's table has the configured name.
        Return String.Empty

    End Function

    '******************************************************************************
    '処　理　名：機能情報取得関数
    '説　　　明：機能の情報を取得する
    '引　　　数：strName（IN）- コントロール名か機能名
    '　　　　　　strOptionName（IN）- 機能の設定オプション
    '戻 り 値  ：機能情報
    '備　　　考：なし
    '******************************************************************************
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String
        Dim drFunctions() As DataRow
        Dim dtFunctions As DataTable

        ' Same lookup as LPstrGetBindTrnValue but for any option name; the first row wins when
        ' several match, and a missing setting gives an empty string, which Val in the callers
        ' reads as 0.
        dtFunctions = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, dtFunctions, drFunctions)
        If drFunctions.GetLength(0) = 0 Then
            Return String.Empty
        Else
            Return CStr(drFunctions(0)("VALUE"))
        End If

    End Function 'LPstrGetFuncInfo

    '******************************************************************************
    '処　理　名：帳票用演算丸め判断関数
    '説　　　明：帳票用の演算丸め処理を行う
    '引　　　数：strName（IN）- コントロール名か機能名
    '　　　　　　decPara（IN）- 丸め処理前の値
    '　　　　　　intdec（IN）- 小数点以下の桁数
    '　　　　　　intDefault（IN）- デフォルトの処理（1=切り捨て、2=四捨五入、3=切り上げ）
    '戻 り 値  ：Decimal値
    '備　　　考：なし
    '******************************************************************************
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal
        Dim RoundType As Integer = 1
        Dim MinusFlg As Boolean = False
        Dim retDecimal As Decimal

        ' Zero also sets MinusFlg; the result is still 0 because 0 * -1 = 0.
        If decPara > 0 Then
            MinusFlg = False
        Else
            MinusFlg = True
        End If

        ' Val turns an empty or non-numeric ROUNDOPERATION setting into 0, which selects
        ' intDefault below; for example, no setting and intDefault 2 give RoundType 2.
        RoundType = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION")))

        If RoundType = 0 Then
            RoundType = intDefault
        End If

        ' The magnitude is rounded and the sign is put back afterwards, so -1.25 is rounded as
        ' 1.25 and then negated, and each mode acts the same on either side of zero.
        Select Case RoundType
            Case 1
                retDecimal = ITA099.RoundDown(Math.Abs(decPara), intDec)    '切り捨て
            Case 2
                retDecimal = ITA099.Round(Math.Abs(decPara), intDec)  '四捨五入
            Case 3
                retDecimal = ITA099.RoundUp(Math.Abs(decPara), intDec)  '切り上げ
            Case Else
                ' Any code other than 1 to 3 gets the same call as code 1.
                retDecimal = ITA099.RoundDown(Math.Abs(decPara), intDec)    '切り捨て
        End Select
        If MinusFlg = True Then
            retDecimal = retDecimal * -1
        End If

        Return retDecimal

    End Function 'LPdecOpeRound

    '******************************************************************************
    '処　理　名：相殺項目演算丸め判断関数
    '説　　　明：相殺項目の演算丸め処理
    '引　　　数：strSsgKbn（IN）- 丸め区分（0=切り捨て、1=四捨五入、2=切り上げ）
    '　　　　　　decPara（IN）- 丸め処理前の値
    '　　　　　　intdec（IN）- 小数点以下の桁数
    '戻 り 値  ：Decimal値
    '備　　　考：なし
    '******************************************************************************
    Private Function LPdecSsgRound(ByVal strSsgKbn As String, ByVal decPara As Decimal, ByVal intDec As Integer) As Decimal
        Dim RoundType As Integer = 0
        Dim retDecimal As Decimal

        ' Codes here are 0 to 2, one less than the 1 to 3 of LPdecOpeRound; an empty or
        ' non-numeric strSsgKbn becomes 0 through Val.
        RoundType = CInt(Val(strSsgKbn))

        ' Unlike LPdecOpeRound, decPara keeps its sign here, so for negative values the direction
        ' depends on how the ITA099 functions handle negatives.
        Select Case RoundType
            Case 0
                retDecimal = ITA099.RoundDown(decPara, intDec)
            Case 1
                retDecimal = ITA099.Round(decPara, intDec)
            Case 2
                retDecimal = ITA099.RoundUp(decPara, intDec)
            Case Else
                retDecimal = ITA099.RoundDown(decPara, intDec)
        End Select

        Return retDecimal

    End Function 'LPdecSsgRound

    '******************************************************************************
    '処　理　名：丸め判断関数
    '説　　　明：小数点以下を含むかのチェックを行う
    '引　　　数：strName（IN）- コントロール名か機能名
    '　　　　　　num（IN）- 検査対象のコントロール
    '　　　　　　intDefault（IN）- デフォルトの処理
    '戻 り 値  ：True - 不丸
    '　　　　　　False - 丸め
    '備　　　考：なし
    '******************************************************************************
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ClsITY012, ByVal intDefault As Integer) As Boolean
        Dim intType As Integer = 1

        ' A missing, zero or non-numeric ROUNDCHECK setting falls back to intDefault.
        intType = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDCHECK")))

        If intType = 0 Then
            intType = intDefault
        End If

        Select Case intType
            Case 1
                LPblnCheckRound = True
            Case 2
                ' Only mode 2 can reject a value: when ITA099.IsExistDecimal reports a fractional
                ' part, the control is marked with SetCtlError and False is returned; every other
                ' mode accepts any value.
                If ITA099.IsExistDecimal(num.ValueText) Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    LPblnCheckRound = False
                Else
                    LPblnCheckRound = True
                End If
            Case Else
                LPblnCheckRound = True
        End Select

    End Function 'LPblnCheckRound

    '******************************************************************************
    '処　理　名：生産日チェック関数
    '説　　　明：商品有効期間にない場合にワーニング用のフラグを立てる
    '引　　　数：txtSDate（IN）- 後ろのコントロール(製造日)
    '　　　　　　txtUDate（IN）- 前のコントロール(商品有効期間(開始))
    '戻 り 値  ：True - 問題なし
    '　　　　　　False - 異常あり
    '備　　　考：なし
    '******************************************************************************
    Private Function LPblnCheckSeiDate(ByVal txtSDate As System.Windows.Forms.TextBox, ByRef txtUDate As System.Windows.Forms.TextBox) As Boolean

        ' Both checks compare the text as strings, which orders correctly only when the text and
        ' strNowYMD share one fixed-width digit layout; a production date after strNowYMD fails.
        If txtSDate.Text > strNowYMD Then
            LPblnCheckSeiDate = False
            Exit Function
        ElseIf Val(txtUDate.Text) <> 0 And txtSDate.Text < txtUDate.Text Then
            LPblnCheckSeiDate = False
            Exit Function
        End If

        LPblnCheckSeiDate = True

    End Function

    '******************************************************************************
    '処　理　名：入力チェック関数（DB対応型）
    '説　　　明：AfterLeaveでのエラー判断を前項目のログを元に決定する。
    '引　　　数：ctl - [I]検査するコントロール
    '　　　　　　Number - [I]検査項目が数字かを示す
    '　　　　　　Default - [I]前項目にErrorがなかった場合の返し値
    '戻 り 値  ：読み込みの正誤
    '　　　　　　True - エラーがない
    '　　　　　　False - エラーがある
    '備　　　考：なし
    '******************************************************************************
    Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean
        '前項目がない
        If ctl.Tag = String.Empty Then
            ' Tag holds the earlier error state as text, and a Nothing Tag also compares equal to
            ' empty here; with no earlier state, blnDefault True runs the check and False passes
            ' without checking.
            If blnDefault Then
                GoTo CheckInputMain
            Else
                LPblnCheckInput = True
                Exit Function
            End If
            '前項目がOK
        ElseIf CBool(ctl.Tag) = False Then
            ' A Tag that reads as False means the earlier check passed, so it passes again; a True
            ' Tag falls through to the check, and a Tag that CBool cannot convert raises
            ' InvalidCastException.
            LPblnCheckInput = True
            Exit Function
        End If
' The check itself: a zero ValueText, or a text that is empty after trailing spaces are trimmed,
' counts as not entered and fails; for example "  " fails and " A" passes.
CheckInputMain:
        If blnNumber Then
            ' blnNumber True requires ctl to be a ClsITY012, or this cast fails.
            If CType(ctl, ClsITY012).ValueText = 0 Then
                LPblnCheckInput = False
                Exit Function
            End If
        Else
            If ctl.Text.TrimEnd = String.Empty Then
                LPblnCheckInput = False
                Exit Function
            End If
        End If

        LPblnCheckInput = True

    End Function

End Class

' Housekeeping and validation helpers for the six-row detail area of a delivery-slip form. A reset
' routine clears every detail row, and a release routine removes error marking without losing each
' control's Tag. An event routine attaches or detaches one set of handlers, and its On and Off
' calls have to be paired. Each per-control setting is read from the module configuration table
' through LPstrGetFuncInfo, with a caller-supplied default when the setting is missing. The check
' functions flag a failing control through SetCtlError and return False. LPblnCheckInput reads the
' Tag string that the release routine preserves.
Option Explicit On

'-----------------------------------------------------------------------
' 納品書(ITA021)
'-----------------------------------------------------------------------
Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------
    ' [ 定数定義 ]
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    ' [ プロパティ定義 ]
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    ' [ サブルーチン機能 ] コントロールを非表示にする(明細)
    '-----------------------------------------------------------------------
    Private Sub LPsubInitForm()

        Dim ctlControl As System.Windows.Forms.Control
        Dim ctl As System.Windows.Forms.Control
        Dim i As Integer

        ' Rows 2 to 6 copy the visibility of their row 1 counterpart, so every row shows the same
        ' columns as row 1, and row 1's visibility must already be set. Each control is fetched
        ' from clcDetail by base name plus row number, for example "numGentan" & 3 gives
        ' "numGentan3". DirectCast throws if the stored control is not the named type.
        For i = 2 To 6

            DirectCast(clcDetail("txtMiseCD" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtMiseCD1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtMiseNM" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtMiseNM1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtDenNo" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtDenNo1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtDenGyo" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtDenGyo1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtShoCD" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtShoCD1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtShoNM" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtShoNM1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeA" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeA1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeB" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeB1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeC" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeC1"), ITYP.ClsITY011).Visible
            DirectCast(clcDetail("txtFreeD" & i.ToString), ITYP.ClsITY011).Visible = DirectCast(clcDetail("txtFreeD1"), ITYP.ClsITY011).Visible

            DirectCast(clcDetail("numIrisu" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numIrisu1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numTanisu" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numTanisu1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numSuryoBF" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numSuryoBF1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numSuryoAF" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numSuryoAF1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numGentan" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numGentan1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numBaitan" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numBaitan1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("dtpNouhinbi" & i.ToString), System.Windows.Forms.DateTimePicker).Visible = DirectCast(clcDetail("dtpNouhinbi1"), System.Windows.Forms.DateTimePicker).Visible
            DirectCast(clcDetail("cboReason" & i.ToString), System.Windows.Forms.ComboBox).Visible = DirectCast(clcDetail("cboReason1"), System.Windows.Forms.ComboBox).Visible
            DirectCast(clcDetail("numGenkin" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numGenkin1"), ITYP.ClsITY012).Visible
            DirectCast(clcDetail("numBaikin" & i.ToString), ITYP.ClsITY012).Visible = DirectCast(clcDetail("numBaikin1"), ITYP.ClsITY012).Visible

        Next

        ' テキスト初期化
        ctl = New ITYP.ClsITY011
        ' The ClsITY011 instance is created only to get its runtime type. The Is comparison
        ' matches that exact type, so a control of a derived type is not cleared.
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctl.GetType Then
                DirectCast(ctlControl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        ' ctl keeps the ClsITY012 type for this loop and for the grpAssist loop below, so numeric
        ' controls in both group boxes are reset to 0.
        ctl = New ITYP.ClsITY012
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctl.GetType Then
                DirectCast(ctlControl, ITYP.ClsITY012).ValueText = CDec(0)
            End If
        Next

        For Each ctlControl In Me.grpAssist.Controls
            If ctlControl.GetType Is ctl.GetType Then
                DirectCast(ctlControl, ITYP.ClsITY012).ValueText = CDec(0)
            End If
        Next

        '' コンボボックスクリア
        ctl = New System.Windows.Forms.ComboBox
        ' An index of -1 leaves every detail combo box with no item selected, rather than showing
        ' its first entry.
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctl.GetType Then
                DirectCast(ctlControl, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next

        '' 日付現在日付設定
        ctl = New System.Windows.Forms.DateTimePicker
        ' Each detail date picker is set through its Text property to the date string in
        ' strNowYMD. LPblnCheckDate compares against that same value.
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctl.GetType Then
                DirectCast(ctlControl, System.Windows.Forms.DateTimePicker).Text = strNowYMD
            End If
        Next

        '' 添付ファイルイメージを非表示にする
        ctl = New System.Windows.Forms.PictureBox
        ' Every picture box in the detail group is hidden, whichever row it belongs to.
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctl.GetType Then
                DirectCast(ctlControl, System.Windows.Forms.PictureBox).Visible = False
            End If
        Next

        ' スクロールバー初期化
        Me.ctlVScrollBar.Maximum = 6
        ' The highest value a user can reach on a scroll bar is Maximum - LargeChange + 1, here 6
        ' - 6 + 1 = 1. With Value set to 1, the bar starts at its upper end.
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Value = 1

    End Sub
    '-----------------------------------------------------------------------
    ' [ サブルーチン機能 ] すべてのエラーをニューにする
    ' （[注意] thisはtag項目を使用している）
    '-----------------------------------------------------------------------
    Private Sub LPsubReleaseAllError()
        ' 現在のエラー状態を保存した上ですべてニューにする（サブルーチン：LPsubReleaseAllError）
        Dim int01 As Integer
        ' 一時的な出し場所
        Dim aryStr(7) As String
        ' For each row, eight input fields are handled in three steps: their Tags are captured,
        ' their error marking is released, and the Tags are written back. The restore must stay
        ' after ReleaseCtlError so that whatever that call does to Tag cannot discard the state
        ' LPblnCheckInput reads. The other detail fields (numIrisu, numSuryoBF and the text boxes)
        ' are not touched here.
        For int01 = 1 To 6
            aryStr(0) = CStr(clcDetail.Item("numSuryoAF" & int01.ToString).Tag)
            aryStr(1) = CStr(clcDetail.Item("numTanisu" & int01.ToString).Tag)
            aryStr(2) = CStr(clcDetail.Item("numGentan" & int01.ToString).Tag)
            aryStr(3) = CStr(clcDetail.Item("numBaitan" & int01.ToString).Tag)
            aryStr(4) = CStr(clcDetail.Item("numGenkin" & int01.ToString).Tag)
            aryStr(5) = CStr(clcDetail.Item("numBaikin" & int01.ToString).Tag)
            aryStr(6) = CStr(clcDetail.Item("cboReason" & int01.ToString).Tag)
            aryStr(7) = CStr(clcDetail.Item("dtpNouhinbi" & int01.ToString).Tag)
            ' Error release is done one control at a time, in the same order as the captures above
            ' and the restores below. Each aryStr index is tied to one field name in all three
            ' blocks.
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numSuryoAF" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numTanisu" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGentan" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaitan" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGenkin" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaikin" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("cboReason" & int01.ToString))
            ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("dtpNouhinbi" & int01.ToString))
            clcDetail.Item("numSuryoAF" & int01.ToString).Tag = aryStr(0)
            clcDetail.Item("numTanisu" & int01.ToString).Tag = aryStr(1)
            clcDetail.Item("numGentan" & int01.ToString).Tag = aryStr(2)
            clcDetail.Item("numBaitan" & int01.ToString).Tag = aryStr(3)
            clcDetail.Item("numGenkin" & int01.ToString).Tag = aryStr(4)
            clcDetail.Item("numBaikin" & int01.ToString).Tag = aryStr(5)
            clcDetail.Item("cboReason" & int01.ToString).Tag = aryStr(6)
            clcDetail.Item("dtpNouhinbi" & int01.ToString).Tag = aryStr(7)
        Next

    End Sub
    '-----------------------------------------------------------------------
    ' [ サブルーチン機能 ] イベントのセットをする
    '-----------------------------------------------------------------------
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        Dim ctl As System.Windows.Forms.Control
        Dim ctlControl As System.Windows.Forms.Control
        Dim int01 As Integer

        ' True attaches the handlers and False detaches the same set. AddHandler does not skip an
        ' existing subscription, so calling with True twice makes each handler run twice per
        ' event, and the calls have to alternate.
        If blnOn = True Then
            AddHandler Me.cboShohin.SelectedIndexChanged, AddressOf cboShohin_SelectedIndexChanged
            AddHandler Me.cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            ' In every row, changes to numSuryoAF, numGentan and numBaitan raise
            ' numCalc_TextChanged.
            For int01 = 1 To 6
                AddHandler DirectCast(clcDetail.Item("numSuryoAF" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For int01 = 1 To 6
                AddHandler DirectCast(clcDetail.Item("numGentan" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For int01 = 1 To 6
                AddHandler DirectCast(clcDetail.Item("numBaitan" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            ' numIrisu also raises numCalc_TextChanged, but only when p_intChainMod is 8. The
            ' detach branch repeats this test, so p_intChainMod must hold the same value on both
            ' calls. Otherwise the numIrisu handlers stay attached, or the detach does nothing
            ' (RemoveHandler on a missing subscription is a no-op).
            Select Case ITZ99Z.p_intChainMod
                Case 8
                    For int01 = 1 To 6
                        AddHandler DirectCast(clcDetail.Item("numIrisu" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next
            End Select

            ' 数値型チェック
            ctl = New ITYP.ClsITY012
            ' Every exact-type ClsITY012 control in grpDetail gets numDetail_TextChanged. That
            ' includes the fields wired to numCalc_TextChanged above, so those controls carry two
            ' TextChanged handlers.
            For Each ctlControl In Me.grpDetail.Controls
                If ctlControl.GetType Is ctl.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            ' 日付型チェック
            ctl = New System.Windows.Forms.DateTimePicker
            ' TextChanged on each detail date picker is routed to dtpDetail_TextChanged.
            For Each ctlControl In Me.grpDetail.Controls
                If ctlControl.GetType Is ctl.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf dtpDetail_TextChanged
                End If
            Next

            ' コンボチェック（先頭選択）
            ctl = New System.Windows.Forms.ComboBox
            ' SelectedIndexChanged on each detail combo box is routed to
            ' cboDetail_SelectedIndexChanged. The reset to -1 in LPsubInitForm also raises this
            ' event if it runs while the handler is attached.
            For Each ctlControl In Me.grpDetail.Controls
                If ctlControl.GetType Is ctl.GetType Then
                    AddHandler DirectCast(ctlControl, System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            ' スクロールバーのValueChangedイベント追加
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else
            ' This block mirrors the attach branch one for one. A handler added above and left out
            ' here would keep firing after a detach.
            RemoveHandler Me.cboShohin.SelectedIndexChanged, AddressOf cboShohin_SelectedIndexChanged
            RemoveHandler Me.cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            For int01 = 1 To 6
                RemoveHandler DirectCast(clcDetail.Item("numSuryoAF" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For int01 = 1 To 6
                RemoveHandler DirectCast(clcDetail.Item("numGentan" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            For int01 = 1 To 6
                RemoveHandler DirectCast(clcDetail.Item("numBaitan" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next
            Select Case ITZ99Z.p_intChainMod
                Case 8
                    For int01 = 1 To 6
                        RemoveHandler DirectCast(clcDetail.Item("numIrisu" & int01.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next
            End Select

            ' 数値型チェック
            ctl = New ITYP.ClsITY012
            For Each ctlControl In Me.grpDetail.Controls
                If ctlControl.GetType Is ctl.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            ' 日付型チェック
            ctl = New System.Windows.Forms.DateTimePicker
            For Each ctlControl In Me.grpDetail.Controls
                If ctlControl.GetType Is ctl.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf dtpDetail_TextChanged
                End If
            Next

            ' コンボチェック（先頭選択）
            ctl = New System.Windows.Forms.ComboBox
            For Each ctlControl In Me.grpDetail.Controls
                If ctlControl.GetType Is ctl.GetType Then
                    RemoveHandler DirectCast(ctlControl, System.Windows.Forms.ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            ' スクロールバーのValueChangedイベント削除
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        End If

    End Sub
    '-----------------------------------------------------------------------
    ' [ 共通関数 ] 指定コントロールにバインドされた項目を返す
    ' (引数1) コントロール名
    ' (引数2) 現在表示用行DataRow
    ' (返値)  エラーの場合はString.Empty
    '-----------------------------------------------------------------------
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As System.Data.DataRow) As String

        ' Looks up the control's BINDTRN setting (category "CONTROL", this form's name, the
        ' control name) and takes the column name from the first matching row's VALUE. It returns
        ' that column of drCurrent as a string. An empty result can mean four things: no setting,
        ' no such column in drCurrent's table, a DBNull value, or a stored value that really is
        ' empty.
        Dim drValue() As System.Data.DataRow        ' 情報格納DataRow
        Dim dcTemp As System.Data.DataColumn    ' カラム名検索用
        Dim strColumn As String                 ' 取り出されるカラム名

        ' 取り出されるカラム名
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN" _
                                   , ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), drValue)
        ' データチェック
        If drValue.GetLength(0) = 0 Then
            ' GetConfInfo is relied on to assign drValue, because GetLength is called on it
            ' directly. Zero rows means this control has no BINDTRN entry.
            Return String.Empty
        End If
        ' カラム名を取得
        strColumn = CStr(drValue(0).Item("VALUE"))
        ' カラムから値を取得
        For Each dcTemp In drCurrent.Table.Columns
            ' The column's presence is checked by scanning drCurrent's table columns, so a
            ' configured name that does not exist returns empty instead of throwing from the
            ' indexer.
            If dcTemp.ColumnName = strColumn Then
                If CBool(IsDBNull(drCurrent(strColumn))) = True Then
                    Return String.Empty
                Else
                    Return CStr(drCurrent(strColumn))
                End If
            End If
        Next
        ' カラムがない
        Return String.Empty

    End Function
    '-----------------------------------------------------------------------
    ' [ 共通関数 ] 指定モジュール関数の情報を取得する
    ' (引数1) 対象コントロール名
    ' (引数2) オプション項目
    ' (返値)  strValue 換算値
    '-----------------------------------------------------------------------
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String

        ' Same lookup as LPstrGetBindTrnValue, but for any option name, and it returns the raw
        ' VALUE of the first matching row. It returns empty when no row exists. Callers pass the
        ' result through Val, so a missing entry becomes 0, which they treat as "use the default".
        Dim drValue() As System.Data.DataRow        ' 情報格納DataRow

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName _
                                   , ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), drValue)
        ' データチェック
        If drValue.GetLength(0) = 0 Then
            Return String.Empty
        End If

        Return CStr(drValue(0).Item("VALUE"))

    End Function
    '-----------------------------------------------------------------------
    ' [ 共通関数 ] 小数点数を調整する
    ' (引数1) 対象数値
    ' (引数2) 小数点以下の桁数
    ' (返値)  調整後の数値
    '-----------------------------------------------------------------------
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, _
                                    ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal

        Dim intround As Integer = 1

        ' Val stops at the first character that is not numeric: "2x" gives 2, and "" or "abc" give
        ' 0. Zero, whether from a missing or a non-numeric setting, falls back to intDefault.
        intround = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION")))
        If intround = 0 Then
            intround = intDefault
        End If

        ' Codes 1, 2 and 3 round down, to nearest and up at intDec places through ITA099. Any
        ' other code, including an out-of-range intDefault, rounds down.
        Select Case intround

            Case 1      ' Roundown
                Return ITA099.RoundDown(decPara, intDec)

            Case 2      ' Round
                Return ITA099.Round(decPara, intDec)

            Case 3      ' RoundUp
                Return ITA099.RoundUp(decPara, intDec)

            Case 10     ' 小数点廃棄
                ' Fix truncates toward zero and ignores intDec: Fix(2.7) gives 2 and Fix(-2.7)
                ' gives -2.
                Return Fix(decPara)

            Case Else
                Return ITA099.RoundDown(decPara, intDec)

        End Select

    End Function
    '-----------------------------------------------------------------------
    ' [ 共通関数 ] 小数チェック
    ' (引数1) コントロール名
    ' (引数2) オブジェクト名
    ' (返値)  True:調整後　False:エラー時
    '-----------------------------------------------------------------------
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, ByVal intDefault As Integer) As Boolean

        Dim intcheck As Integer = 1   ' 1:チェックしない、2:エラーとする

        ' A missing or non-numeric ROUNDCHECK setting gives 0 and falls back to intDefault. Only
        ' the result 2 turns on the fractional-part check.
        intcheck = CInt(Val(LPstrGetFuncInfo(strName, "ROUNDCHECK")))
        If intcheck = 0 Then
            intcheck = intDefault
        End If

        Select Case intcheck
            Case 2
                ' When ValueText has a fractional part, the control is flagged through SetCtlError
                ' and False is returned. Whole values, and every code other than 2, return True
                ' without touching the control.
                If ITA099.IsExistDecimal(num.ValueText) = True Then
                    ' 小数部が設定されている場合のエラー
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return True
        End Select

    End Function
    '-----------------------------------------------------------------------
    ' [ 共通関数 ] 年月日チェック
    ' (引数1) コントロール名
    ' (引数2) オブジェクト名
    ' (返値)  True:調整後　False:エラー時
    '-----------------------------------------------------------------------
    Private Function LPblnCheckDate(ByVal strName As String, ByRef dtp As System.Windows.Forms.DateTimePicker, ByVal intDefault As Integer) As Boolean

        Dim intcheck As Integer   ' 1:チェックしない、2:過去の日付もエラー、3:過去月もエラー

        ' DATECHECK follows the same 0-to-default rule. Codes 2 and 3 compare the picker's date
        ' with strNowYMD, and any other code accepts the date.
        intcheck = CInt(Val(LPstrGetFuncInfo(strName, "DATECHECK")))
        If intcheck = 0 Then
            intcheck = intDefault
        End If

        Select Case intcheck
            Case 2
                ' Both dates are formatted as fixed-width digit strings, so the string comparison
                ' is also a date comparison. Under code 2, a picker one day earlier than strNowYMD
                ' is flagged. CDate parses with the current culture and throws if either text is
                ' not a date.
                If Format(CDate(dtp.Text), "yyyyMMdd") < Format(CDate(strNowYMD), "yyyyMMdd") Then
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
            Case 3
                ' Only year and month are compared, so under code 3 an earlier day in the current
                ' month passes, while any day in an earlier month is flagged.
                If Format(CDate(dtp.Text), "yyyyMM") < Format(CDate(strNowYMD), "yyyyMM") Then
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
        End Select

        ' Reached when the date passes, or when the code is neither 2 nor 3.
        Return True

    End Function
    '-----------------------------------------------------------------------
    ' [ 共通関数 ] 画面入力エラーチェック
    ' (引数1) 対象オブジェクト
    ' (引数2) True:数値
    ' (引数3) Tag項目がStringEmptyの初期値
    ' (返値)  True:正常  False:エラー
    '-----------------------------------------------------------------------
    Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean

        ' Tag項目がない場合
        If ctl.Tag = String.Empty Then
            ' 対象項目に初期値必須な場合はエラー
            If blnDefault = True Then
                ' With an empty Tag, blnDefault decides whether the field is required. True jumps
                ' to the empty-value test, and False accepts the field unchecked.
                GoTo IsNullParameter
            Else
                Return True
            End If
            ' Tag項目がエラーの場合は処理を続行する
        ElseIf CBool(ctl.Tag) = False Then
            ' A Tag that converts to False skips the check entirely. CBool throws on a Tag string
            ' that is not a Boolean literal.
            Return True
        End If

' Reached by the jump above, or by falling through when the Tag converts to True.
IsNullParameter:
        ' null入力エラーの場合
        If blnNumber = True Then
            ' For numeric fields, a value of 0 counts as not entered. blnNumber True requires ctl
            ' to be a ClsITY012, or DirectCast throws.
            If DirectCast(ctl, ITYP.ClsITY012).ValueText = CDec(0) Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        Else
            ' TrimEnd treats a text made only of spaces as empty, so such input is flagged. Text
            ' with leading spaces before real content passes.
            If ctl.Text.TrimEnd = String.Empty Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        End If

        ' The field passed the required-value test, and no error marking is applied.
        Return True

    End Function

End Class

' Backs the data-entry form with helpers for detail-row error reset, configurable rounding,
' rounding and required-input checks, screen-mode switching, counting usable temporary rows, and
' clearing the screen. The rounding helpers read a per-name setting through LPstrGetFuncInfo and
' fall back to a caller-supplied default when the setting yields 0. LPblnCheckInput decides from
' each control's Tag whether a value is required, and LPsubReleaseDetailError preserves those Tags
' while it clears error marks. LPsubChangeMode clears all errors before it applies a mode, and
' mode 0 runs LPsubInitForm with event handling switched off.
Imports ITOP.ClsITO002
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09T
Imports ITZP.ClsITZ09S
Imports ITZP.ClsITZ99Z

Imports ITYP.ClsITY011
Imports ITYP.ClsITY012

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

#Region "Member-Variables(Of original ClsITA062)"

#End Region

    ''' <summary>
    ''' Clears the error marks on all 22 input controls of one detail row, found in clcDetail by
    ''' field prefix plus intIndex (for example "numSuryo" &amp; 3 gives "numSuryo3").
    ''' </summary>
    Private Sub LPsubReleaseDetailError(ByVal intIndex As Integer)
        Dim Tag() As String

        'エラーの場合、エラーを無くす
        ReDim Tag(30)
        ' Each Tag is saved first because LPblnCheckInput reads Tag as its required-input flag,
        ' and those flags must still hold after the error marks are released.
        Tag(0) = clcDetail("numFreeA" & intIndex.ToString).Tag
        Tag(1) = clcDetail("txtFreeB" & intIndex.ToString).Tag
        Tag(2) = clcDetail("txtFreeC" & intIndex.ToString).Tag
        Tag(3) = clcDetail("cboNShoCD" & intIndex.ToString).Tag
        Tag(4) = clcDetail("txtShoCD" & intIndex.ToString).Tag
        Tag(5) = clcDetail("txtJanCD" & intIndex.ToString).Tag
        Tag(6) = clcDetail("txtShoNM" & intIndex.ToString).Tag
        Tag(7) = clcDetail("txtIro" & intIndex.ToString).Tag
        Tag(8) = clcDetail("txtSiz" & intIndex.ToString).Tag
        Tag(9) = clcDetail("numTani" & intIndex.ToString).Tag
        Tag(10) = clcDetail("numIrisu" & intIndex.ToString).Tag
        Tag(11) = clcDetail("numBandor" & intIndex.ToString).Tag
        Tag(12) = clcDetail("numTanisu" & intIndex.ToString).Tag
        Tag(13) = clcDetail("numSuryo" & intIndex.ToString).Tag
        Tag(14) = clcDetail("numGentan" & intIndex.ToString).Tag
        Tag(15) = clcDetail("numGenkin" & intIndex.ToString).Tag
        Tag(16) = clcDetail("numBaitan" & intIndex.ToString).Tag
        Tag(17) = clcDetail("numBaikin" & intIndex.ToString).Tag
        Tag(18) = clcDetail("numNGentan" & intIndex.ToString).Tag
        Tag(19) = clcDetail("numNGenkin" & intIndex.ToString).Tag
        Tag(20) = clcDetail("txtSeizoubi" & intIndex.ToString).Tag
        Tag(21) = clcDetail("txtShomibi" & intIndex.ToString).Tag

        ' Every row control needs its own call here, so a field added to the row must also be
        ' added to the capture and restore blocks.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numFreeA" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeB" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeC" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("cboNShoCD" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtShoCD" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtJanCD" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtShoNM" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtIro" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtSiz" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numTani" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numIrisu" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numBandor" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numTanisu" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numSuryo" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numGentan" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numGenkin" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numBaitan" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numBaikin" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numNGentan" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numNGenkin" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtSeizoubi" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtShomibi" & intIndex.ToString))

        ' Writes the saved Tags back in the same index order they were captured, so each control
        ' gets its own value again.
        clcDetail("numFreeA" & intIndex.ToString).Tag = Tag(0)
        clcDetail("txtFreeB" & intIndex.ToString).Tag = Tag(1)
        clcDetail("txtFreeC" & intIndex.ToString).Tag = Tag(2)
        clcDetail("cboNShoCD" & intIndex.ToString).Tag = Tag(3)
        clcDetail("txtShoCD" & intIndex.ToString).Tag = Tag(4)
        clcDetail("txtJanCD" & intIndex.ToString).Tag = Tag(5)
        clcDetail("txtShoNM" & intIndex.ToString).Tag = Tag(6)
        clcDetail("txtIro" & intIndex.ToString).Tag = Tag(7)
        clcDetail("txtSiz" & intIndex.ToString).Tag = Tag(8)
        clcDetail("numTani" & intIndex.ToString).Tag = Tag(9)
        clcDetail("numIrisu" & intIndex.ToString).Tag = Tag(10)
        clcDetail("numBandor" & intIndex.ToString).Tag = Tag(11)
        clcDetail("numTanisu" & intIndex.ToString).Tag = Tag(12)
        clcDetail("numSuryo" & intIndex.ToString).Tag = Tag(13)
        clcDetail("numGentan" & intIndex.ToString).Tag = Tag(14)
        clcDetail("numGenkin" & intIndex.ToString).Tag = Tag(15)
        clcDetail("numBaitan" & intIndex.ToString).Tag = Tag(16)
        clcDetail("numBaikin" & intIndex.ToString).Tag = Tag(17)
        clcDetail("numNGentan" & intIndex.ToString).Tag = Tag(18)
        clcDetail("numNGenkin" & intIndex.ToString).Tag = Tag(19)
        clcDetail("txtSeizoubi" & intIndex.ToString).Tag = Tag(20)
        clcDetail("txtShomibi" & intIndex.ToString).Tag = Tag(21)
    End Sub

    ''' <summary>
    ''' Rounds decPara to intDec places using the method set under strName's "ROUNDOPERATION"
    ''' setting, or intDefault when the setting yields 0.
    ''' </summary>
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, _
                        ByVal intDec As Integer, _
                        ByVal intDefault As Integer) As Decimal

        Dim intOpe As Integer = 1

        ' Val returns 0 for an empty or non-numeric setting and reads only the leading digits of a
        ' mixed one, so "3x" still selects 3.
        intOpe = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))

        ' If intDefault is also 0, or is outside 1–3, the Case Else branch rounds down.
        If intOpe = 0 Then
            '取得失敗の場合、デフォルト
            intOpe = intDefault
        End If

        ' Setting 1 rounds down, 2 rounds half-up, and 3 rounds up. For example, a setting of "2"
        ' sends decPara to ITA099.Round.
        Select Case intOpe
            Case 1
                '切り捨て
                Return ITA099.RoundDown(decPara, intDec)
            Case 2
                '四捨五入の場合
                Return ITA099.Round(decPara, intDec)
            Case 3
                '切り上げの場合
                Return ITA099.RoundUp(decPara, intDec)
            Case Else
                '切り捨て
                Return ITA099.RoundDown(decPara, intDec)
        End Select

    End Function

    ''' <summary>
    ''' Works like the overload above, but blnFugo chooses between two mappings of the same setting,
    ''' so one stored value can round differently depending on the caller.
    ''' </summary>
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, _
                        ByVal intDec As Integer, _
                        ByVal intDefault As Integer, _
                        ByVal blnFugo As Boolean) As Decimal
        Dim intOpe As Integer = 1

        intOpe = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))

        If intOpe = 0 Then
            '取得失敗の場合、デフォルト
            intOpe = intDefault
        End If

        If blnFugo = True Then
            '金額の場合
            Select Case intOpe
                Case 1
                    '切り捨て
                    Return ITA099.RoundDown(decPara, intDec)
                Case 2
                    '四捨五入の場合
                    Return ITA099.Round(decPara, intDec)
                Case 3
                    '切り上げの場合
                    Return ITA099.RoundUp(decPara, intDec)
                Case Else
                    '切り捨て
                    Return ITA099.RoundDown(decPara, intDec)
            End Select
        Else
            '金額以外の場合
            Select Case intOpe
                ' With blnFugo False, settings 1 and 3 are swapped: 1 rounds up and 3 rounds down.
                ' A setting of 1 therefore rounds down when blnFugo is True and up when it is
                ' False, while 2 rounds half-up in both cases.
                Case 1
                    '切り上げの場合
                    Return ITA099.RoundUp(decPara, intDec)
                Case 2
                    '四捨五入の場合
                    Return ITA099.Round(decPara, intDec)
                Case 3
                    '切り捨て
                    Return ITA099.RoundDown(decPara, intDec)
                Case Else
                    '切り捨て
                    Return ITA099.RoundDown(decPara, intDec)
            End Select
        End If

    End Function

    ''' <summary>
    ''' Returns False only when strName's "ROUNDCHECK" setting, or intDefault when the setting
    ''' yields 0, is 2 and num holds a fractional value. In that case num is also marked as an
    ''' error.
    ''' </summary>
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, _
                            ByVal intDefault As Integer) As Boolean
        Dim intOpe As Integer = 1

        intOpe = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))

        If intOpe = 0 Then
            '取得失敗の場合、デフォルト
            intOpe = intDefault
        End If

        ' Settings 1, 3 and any other value all accept the value unchecked, so only 2 makes a
        ' difference.
        Select Case intOpe
            Case 1
                Return True
            Case 2
                ' For example, with setting 2 a value of 1.5 is flagged and rejected, while 2
                ' passes.
                If ITA099.IsExistDecimal(num.ValueText) = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                Else
                    Return True
                End If
            Case 3
                Return True
            Case Else
                Return True
        End Select

    End Function

    '===============================================================================
    '概　要：入力チェックを行う                                  
    '機能＆戻り値：Boolean型 
    '              True チェックＯＫ
    '              False エラー
    '引　数：ByRef ctl As Control          コントロール 
    '　　　：ByVal blnNumber As Boolean    数字かどうか 
    '　　　：ByVal blnDefault As Boolean   デフォルトも見るかどうか
    'レ　号：ＮＥＷ
    '===============================================================================
    Private Function LPblnCheckInput(ByRef ctl As Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean
        'デフォルトも見る場合
        If ctl.Tag = String.Empty Then
            ' An empty Tag means the field is checked only when blnDefault is True. Otherwise the
            ' method returns True at once and the field is treated as optional.
            If blnDefault = True Then
                '何もしない
            Else
                Return True
            End If
        Else
            ' A non-empty Tag must be convertible by CBool. When it converts to False, the field
            ' is optional and passes without a check.
            If CBool(ctl.Tag) = False Then
                Return True
            Else
                '何もしない
            End If
        End If

        If blnNumber = True Then      '数字の場合
            ' For numeric fields, 0 counts as empty, so a required field that holds zero fails the
            ' check. This path requires ctl to be an ITYP.ClsITY012.
            If CType(ctl, ITYP.ClsITY012).ValueText = 0 Then '空の場合
                'エラーとする
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        Else '文字の場合
            ' Trailing spaces are trimmed before the test, so a text field holding only spaces
            ' counts as empty.
            If ctl.Text.TrimEnd() = String.Empty Then       '空の場合
                'エラーとする
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        End If

        Return True
    End Function

    '===============================================================================
    '機　能：画面モード設定処理
    '
    '返り値：なし
    '
    '引　数：ByVal intNextGamen : [IN]次の画面モード
    '        [IN]の場合：新規以外
    '           0：新規モード
    '           1：通常モード
    '           2：照会モード
    '        
    '
    '機能説明：
    '
    '備　考：なし
    '
    '
    '履　歴：１．０９００３３レ号　Ｎｅｗ
    '===============================================================================
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0)
        'エラークリア
        LPsubReleaseAllError()

        '次の画面モードを分け、設定処理をする
        Select Case intNextGamenMode
            ' Mode 0 unlocks only the slip group, enables new, update and delete, and disables
            ' commit, slip issue and record navigation. It then clears the screen with event
            ' handling off, rebuilds the slip combo and puts focus on it.
            Case 0     '0:登録処理

                '画面内のコントロールの状態を変更
                '伝票グループ
                grpDen.Enabled = True
                '項目グループ
                grpHeader.Enabled = False
                '明細グループ
                grpDetail.Enabled = False

                'ツールバーのコマンドボタンを変更

                '追加
                tbbNew.Enabled = True

                '変更
                tbbUpdate.Enabled = True

                '削除
                tbbDelete.Enabled = True

                '確定
                tbbCommit.Enabled = False

                '伝票発行
                tbbDenhakkou.Enabled = False

                '前のレコード
                tbbBack.Enabled = False

                '次のレコード
                tbbForward.Enabled = False

                'イベントをハンドルしない
                LPsubSetEvent(False)

                '初期表示設定
                LPsubInitForm()

                'イベントをハンドルする
                LPsubSetEvent(True)


                '伝票番号コンボボックスを作成
                LPsubSetcboDen()

                ' blnChange is reset below after the rebuild, so the changes made while setting up
                ' the screen are not counted as unsaved edits.
                cboDen.Focus()

                '文書及び明細データの更新状況を初期化
                blnChange = False

            ' Mode 1 locks new, update and delete and enables commit. A mode value other than 0 or
            ' 1 changes no controls, but is still stored in intGamenMode after the errors are
            ' cleared.
            Case 1
                Select Case intKinoutMode
                    ' Function modes 0 and 1 unlock the header and detail groups. Only mode 1
                    ' enables back and forward, so under mode 0 those buttons keep whatever state
                    ' they had before.
                    Case 0, 1      '登録・変更前処理
                        '画面内のコントロールの状態を変更
                        '伝票グループ
                        grpDen.Enabled = False
                        '項目グループ
                        grpHeader.Enabled = True
                        '明細グループ
                        grpDetail.Enabled = True

                        '前のレコード
                        If intKinoutMode = 1 Then
                            tbbBack.Enabled = True

                            '次のレコード
                            tbbForward.Enabled = True
                        End If
                    ' Function mode 2 locks every group but still allows record navigation.
                    Case 2  '照会処理
                        '画面内のコントロールの状態を変更
                        '伝票グループ
                        grpDen.Enabled = False
                        '項目グループ
                        grpHeader.Enabled = False
                        '明細グループ
                        grpDetail.Enabled = False


                        '前のレコード
                        tbbBack.Enabled = True

                        '次のレコード
                        tbbForward.Enabled = True
                End Select

                'ツールバーのコマンドボタンを変更

                '追加
                tbbNew.Enabled = False

                '変更
                tbbUpdate.Enabled = False

                '削除
                tbbDelete.Enabled = False

                '確定
                tbbCommit.Enabled = True

                '伝票発行
                If intKinouMode = 1 Or intKinouMode = 0 Then
                    ' This test reads intKinouMode, not the intKinoutMode parameter, so slip issue
                    ' follows that member's value at the time of the call.
                    tbbDenhakkou.Enabled = True
                Else
                    tbbDenhakkou.Enabled = False
                End If


                '文書及び明細データの更新状況を初期化
                blnChange = False
        End Select

        '画面モードを設定
        intGamenMode = intNextGamenMode

    End Sub

    '±===============================================================================
    '±　概　要：商品マスタ一時ファイルから実レコード数を取得する
    '±　機能＆戻り値：実レコード数
    '±　引　数：なし
    '±　レ　号：新規
    '-==============================================================================
    Private Function LPintAvailableRowCount() As Integer

        ' Counts the rows in drcDSMTemp that have at least one code column with a value, and
        ' returns 0 for an empty collection. The count builds up in the function's implicit return
        ' variable, which starts at 0.
        Dim drRow As DataRow
        Dim i As Integer
        Dim strCd As String

        'レコード数分ループする
        For i = 0 To drcDSMTemp.Count - 1
            'レコード取得
            drRow = drcDSMTemp.Item(i)
            'ｺｰﾄﾞのどれかに値が入っていたらよし
            '値があるか確かめる
            strCd = LPstrEditSQL(drRow.Item("DSM_JAN_CD"), True, True, "")
            ' A row counts when any of the JAN, product or DSM_HSH_CD code, after LPstrEditSQL,
            ' differs from the two-quote string ''. Because VB's Or does not short-circuit, all
            ' three columns are edited for every row.
            If (strCd <> "''") _
                Or (LPstrEditSQL(drRow.Item("DSM_SHO_CD"), True, True, "") <> "''") _
                    Or (LPstrEditSQL(drRow.Item("DSM_HSH_CD"), True, True, "") <> "''") Then
                'レコード存在
                LPintAvailableRowCount += 1
            End If
        Next

        ' For example, three rows where only the second has a product code return 1.
        Return LPintAvailableRowCount
    End Function

    '===============================================================================
    '概　要：画面の初期表示を設定する
    '===============================================================================
    Private Sub LPsubInitForm()
        ' Blanks the slip combo, hides the picture box, then resets the header and detail controls
        ' by type. Only controls placed directly in each group's Controls collection are reached.
        cboDen.Text = ""
        ctlPictureBox.Visible = False

        Dim ctl As Control
        Dim ctlType As Control = New ITYP.ClsITY011

        'テキスト項目をクリア
        For Each ctl In grpHeader.Controls
            ' The type test is an exact match, so a control of a type derived from ClsITY011 is
            ' not cleared.
            If ctl.GetType Is ctlType.GetType Then
                CType(ctl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        For Each ctl In grpDetail.Controls
            If ctl.GetType Is ctlType.GetType Then
                CType(ctl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        '数値項目をクリア
        ctlType = New ITYP.ClsITY012

        For Each ctl In grpHeader.Controls
            If ctl.GetType Is ctlType.GetType Then
                CType(ctl, ITYP.ClsITY012).ValueText = 0
            End If
        Next

        For Each ctl In grpDetail.Controls
            If ctl.GetType Is ctlType.GetType Then
                ' Unit controls start at 4 instead of 0. A name must start with "numTani" and have
                ' an LenB length of 8, as with numTani1. numTanisu1 also starts with numTani but
                ' is longer, so it is set to 0.
                If ITZ99Z.p_ITZ09A.LeftB(CType(ctl, ITYP.ClsITY012).Name, 7) = "numTani" And ITZ99Z.p_ITZ09A.LenB(CType(ctl, ITYP.ClsITY012).Name) = 8 Then
                    CType(ctl, ITYP.ClsITY012).ValueText = 4
                Else
                    CType(ctl, ITYP.ClsITY012).ValueText = 0
                End If
            End If
        Next

        'コンボボックスをクリア
        ctlType = New ComboBox

        For Each ctl In grpHeader.Controls
            If ctl.GetType Is ctlType.GetType Then
                ' Setting SelectedIndex to -1 drops the selection, and setting Text to "" also
                ' clears any text the user typed that matched no item.
                CType(ctl, ComboBox).SelectedIndex = -1
                CType(ctl, ComboBox).Text = ""
            End If
        Next

        For Each ctl In grpDetail.Controls
            If ctl.GetType Is ctlType.GetType Then
                CType(ctl, ComboBox).SelectedIndex = -1
                CType(ctl, ComboBox).Text = ""
            End If
        Next

        'スクロールバーを初期化
        ctlVScrollBar.Maximum = 6
        ' In WinForms the highest value a user can scroll to is Maximum − LargeChange + 1, which
        ' here is 6 − 6 + 1 = 1. After this reset, the bar therefore stays at 1 until Maximum is
        ' raised.
        ctlVScrollBar.LargeChange = 6
        ctlVScrollBar.Value = 1
    End Sub

End Class

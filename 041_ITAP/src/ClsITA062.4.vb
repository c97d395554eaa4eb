' Attaches and detaches the change handlers of the header and detail controls, asks for
' confirmation before closing when edits are pending, logs the close, and validates the header
' before it is accepted. LPsubSetEvent(True) and LPsubSetEvent(False) cover the same set of events
' and handlers, so calls must alternate. A second True without a False in between makes every
' handler fire twice. OnClosing reads the blnChange flag kept elsewhere in the class, and OnClosed
' runs only when closing was not cancelled. LPblnCheckHeader clears earlier error marks, checks
' each header field, and reports the failures in grouped message boxes.
Option Strict Off
Option Explicit On

Imports ITYP

Partial Public Class ClsITA062
	Inherits System.Windows.Forms.Form

    'ITZP.Clsを定義


    '明細項目ｸﾗｽ


    'アプリケーションの状態管理(Modified/Added/Deleted)"

#Region " Windows フォーム デザイナで生成されたコード "


    '*****************************************************
    '処理概要      : イベント通知
    '
    '引数          : blnOn - True:通知を受ける/False:通知を解除
    '
    '戻り値        : None
    '
    '機能説明      : TextChanged
    '               SelectedIndexChanged処理メソッドの通知/解除
    '
    '備考          : 
    '*****************************************************
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        ' ctlObj walks only the direct children of grpHeader and grpDetail, so controls nested
        ' inside further containers get none of the group-wide handlers below.
        Dim ctlObj As Control
        ' ctlType holds an instance used only for its runtime type; the GetType() Is test matches
        ' that exact type, so a control of a derived class is skipped.
        Dim ctlType As Control

        ' True attaches and False detaches over the same handlers, so each True must be balanced
        ' by one False; otherwise handlers stack up and run once for every extra attach.
        If blnOn = True Then

            'イベント通知
            For i As Integer = 1 To 6

                ' The six detail rows are reached by name through clcDetail, e.g. i = 3 gives the
                ' key "cboNShoCD3"; a missing key or a control of another type makes this line
                ' throw.
                AddHandler CType(clcDetail("cboNShoCD" & i.ToString), System.Windows.Forms.ComboBox).SelectedIndexChanged, _
                     AddressOf cboShoCD_SelectedIndexChanged
            Next

            ' All seven numeric columns share numCalc_TextChanged, so that handler receives every
            ' such edit, and only its sender tells the column and row apart.
            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numSuryo" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numGentan" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numBaitan" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numIrisu" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numTanisu" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numNGentan" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                AddHandler DirectCast(clcDetail("numBandor" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            'TEXTCHANGEDイベントの追加(txtボックス)
            ctlType = New ClsITY011
            ' Header ClsITY011 boxes get both a TextChanged and a Leave handler in one pass.
            For Each ctlObj In grpHeader.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    AddHandler ctlObj.TextChanged, _
                                        AddressOf txtHeader_TextChanged

                    AddHandler ctlObj.Leave, _
                                        AddressOf txtHeader_Leave
                End If

            Next

            ' Detail ClsITY011 boxes get TextChanged here and Leave in a separate loop further
            ' down; the detach branch removes both.
            For Each ctlObj In grpDetail.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    AddHandler ctlObj.TextChanged, _
                                        AddressOf txtDetail_TextChanged
                End If

            Next

            ' If the numSuryo to numBandor controls are also direct children of grpDetail, they
            ' get numDetail_TextChanged in addition to numCalc_TextChanged, and both run on each
            ' edit, numCalc_TextChanged first because it was attached earlier.
            ctlType = New ClsITY012
            For Each ctlObj In grpDetail.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    AddHandler ctlObj.TextChanged, _
                                        AddressOf numDetail_TextChanged
                End If

            Next

            '商品名フォーカスアウト
            ctlType = New ClsITY011
            For Each ctlObj In grpDetail.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    AddHandler ctlObj.Leave, _
                                        AddressOf txtDetail_Leave
                End If

            Next

            'SELECTEDINDEXCHANGEDイベントの追加(cboボックス)
            ctlType = New System.Windows.Forms.ComboBox
            ' Only controls whose type is exactly ComboBox match here.
            For Each ctlObj In grpHeader.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    AddHandler CType(ctlObj, System.Windows.Forms.ComboBox).SelectedIndexChanged, _
                                         AddressOf cboHeader_SelectedIndexChanged
                End If
            Next

            '納入先コードテキスト変更
            AddHandler cboNounyuCD.TextChanged, _
                AddressOf cboHeader_SelectedIndexChanged

            '請求先コード変更
            AddHandler cboKSeikyoCD.SelectedIndexChanged, _
                AddressOf cboKSeikyo_SelectedIndexChanged

            '表示行番号の変更
            AddHandler ctlVScrollBar.ValueChanged, _
                        AddressOf ctlVScrollBar_ValueChanged

        Else

            ' RemoveHandler takes effect only when it names the same methods that were attached;
            ' removing a handler that is not attached does nothing, so a False call without an
            ' earlier True is harmless.
            For i As Integer = 1 To 6

                RemoveHandler CType(clcDetail("cboNShoCD" & i.ToString), System.Windows.Forms.ComboBox).SelectedIndexChanged, _
                     AddressOf cboShoCD_SelectedIndexChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numSuryo" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numGentan" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numBaitan" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numIrisu" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numTanisu" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numBandor" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            For i As Integer = 1 To 6

                RemoveHandler DirectCast(clcDetail("numNGentan" & i.ToString), ClsITY012).TextChanged, _
                     AddressOf numCalc_TextChanged
            Next

            'TEXTCHANGEDイベントの解除(txtボックス)
            ctlType = New ClsITY011
            For Each ctlObj In grpHeader.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    RemoveHandler ctlObj.TextChanged, _
                                       AddressOf txtHeader_TextChanged
                    RemoveHandler ctlObj.Leave, _
                                        AddressOf txtHeader_Leave

                End If

            Next

            ' Reuses the ClsITY011 type set just before the header loop.
            For Each ctlObj In grpDetail.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    RemoveHandler ctlObj.TextChanged, _
                                       AddressOf txtDetail_TextChanged

                End If

            Next

            ctlType = New ClsITY012
            For Each ctlObj In grpDetail.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    RemoveHandler ctlObj.TextChanged, _
                                       AddressOf numDetail_TextChanged

                End If

            Next

            'SELECTEDINDEXCHANGEDイベントの解除(cboボックス)
            ctlType = New System.Windows.Forms.ComboBox
            For Each ctlObj In grpHeader.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    RemoveHandler CType(ctlObj, System.Windows.Forms.ComboBox).SelectedIndexChanged, _
                                         AddressOf cboHeader_SelectedIndexChanged
                End If
            Next

            '商品名フォーカスアウト
            ctlType = New ClsITY011
            ' Detaches the Leave handler that the attach branch added in its own later loop.
            For Each ctlObj In grpDetail.Controls

                If ctlObj.GetType() Is ctlType.GetType() Then

                    RemoveHandler ctlObj.Leave, _
                                        AddressOf txtDetail_Leave
                End If

            Next

            '納入先コードテキスト変更
            RemoveHandler cboNounyuCD.TextChanged, _
                AddressOf cboHeader_SelectedIndexChanged

            '請求先コード変更
            RemoveHandler cboKSeikyoCD.SelectedIndexChanged, _
                AddressOf cboKSeikyo_SelectedIndexChanged

            '表示行番号の変更
            RemoveHandler ctlVScrollBar.ValueChanged, _
                        AddressOf ctlVScrollBar_ValueChanged

        End If

    End Sub

#End Region


    '*****************************************************
    '処理概要      : 終了時
    '
    '引数          : None
    '
    '戻り値        : None
    '
    '機能説明      : 子画面を閉じて戻った時にコンフィグを書き換える
    '
    '備考          : 終了、入力制限区分をコンフィグに書き込み
    '    
    '*****************************************************
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        'イベントの発生
        MyBase.OnClosing(e)

        '値の更新がある場合、メッセージを表示する
        If blnChange = True Then

            ' The base OnClosing runs first, so subscribers of the Closing event see it before
            ' this prompt. When blnChange is set, Cancel keeps the form open and OK lets closing
            ' go on. The caption is the form text up to the first '(': "Abc(Xyz)" gives "Abc", and
            ' text without '(' is used whole.
            If MsgBox( _
                        "内容が変更されています。", _
                        MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, _
                        Text.Split("("c)(0) _
                     ) = MsgBoxResult.Cancel Then

                '閉じない
                e.Cancel = True

            End If

        End If

    End Sub

    '*****************************************************
    '処理概要      : 終了
    '
    '引数          : None
    '
    '戻り値        : None
    '
    '機能説明      : 子画面を閉じて戻った時にコンフィグを書き換える
    '
    '備考          : 終了、入力制限区分をコンフィグに書き込み
    '    
    '*****************************************************
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'イベントの発生
        MyBase.OnClosed(e)

        'コンフィグデータを削除
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRFUNCCONF)

        ' Runs after this function's config data has been dropped. It logs a history entry with
        ' code 2, the form name followed by 終了, and the chain and vendor codes and names held in
        ' ITZ99Z.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2 _
                                         , ITZ99Z.p_strChainCD _
                                         , ITZ99Z.p_strChainNM _
                                         , ITZ99Z.p_strVenderCD _
                                         , ITZ99Z.p_strVenderNM _
                                         , ITZ99Z.p_ITZ09C.GetFormName(Me) _
                                         , ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    '*****************************************************
    '処理概要      : 入力チェック
    '
    '引数          : 入力モード
    '
    '戻り値        : 
    '
    '機能説明      : 入力チェックを行う
    '
    '備考          : 
    '*****************************************************
    Private Function LPblnCheckHeader(ByVal intKinoutMode As Integer) As Boolean

        ' Starts True and is cleared by any failing check; checking goes on after a failure, so
        ' every failing field is collected in one pass.
        Dim blnRtn As Boolean   '戻り値
        ' Despite its name, this tracks only whether txtRenNo is numeric.
        Dim blnNouhinbi As Boolean
        Dim strMsg As String
        ' Collects required-input failures keyed by control name, with the label text as the
        ' value. SortedList orders by key, so the message lists labels in alphabetical order of
        ' control name, not screen order. Each key is added at most once here, which matters
        ' because SortedList.Add throws on a duplicate key.
        Dim sltKey As New SortedList    '項目名一覧１
        ' Collects the two date fields when they are out of order.
        Dim sltKey2 As New SortedList  '項目名一覧２
        Dim strKeyName As String        '項目名

        blnNouhinbi = True
        blnRtn = True

        'チェック処理

        'エラーコントロール解除
        Call LPsubReleaseHeaderError()

        ' IsNumeric is False for an empty box too, so a blank txtRenNo fails here.
        If IsNumeric(txtRenNo.Text) = False Then
            blnNouhinbi = False
            blnRtn = False
        End If

        '必須チェック
        If Not LPblnCheckInput(cboKSeikyoCD, False, True) Then
            ' The stored label caption is the field name the user later sees in the message.
            sltKey.Add("cboKSeikyoCD", lblKSeikyoCD.Text)
            blnRtn = False
        End If

        ' cboNounyuCD, txtFree1 to txtFree4 and txtＴukaCd pass False as the third argument where
        ' the others pass True, yet a failure is still listed under the required-input message.
        If Not LPblnCheckInput(cboNounyuCD, False, False) Then
            sltKey.Add("cboNounyuCD", lblNounyuCD.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(txtNounyuKANA, False, True) Then
            sltKey.Add("txtNounyuKANA", lblNounyuKANA.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(cboTriCD, False, True) Then
            sltKey.Add("cboTriCD", lblTriCD.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(cboNDenKbn, False, True) Then
            sltKey.Add("cboNDenKbn", lblNDenKbn.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(cboBstKbn, False, True) Then
            sltKey.Add("cboBstKbn", lblBstKbn.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(txtFree1, False, False) Then
            sltKey.Add("txtFree1", lblFree1.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(txtFree2, False, False) Then
            sltKey.Add("txtFree2", lblFree2.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(txtＴukaCd, False, False) Then
            sltKey.Add("txtＴukaCd", lblＴukaCd.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(txtFree3, False, False) Then
            sltKey.Add("txtFree3", lblFree3.Text)
            blnRtn = False
        End If

        If Not LPblnCheckInput(txtFree4, False, False) Then
            sltKey.Add("txtFree4", lblFree4.Text)
            blnRtn = False
        End If

        ' Each date box is overwritten with the CheckDateChange result before its check, so the
        ' converted text stays on screen even when validation fails.
        txtNouhinbi.Text = ITZ99Z.p_ITZ09B.CheckDateChange(txtNouhinbi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
        If Not LPblnCheckInput(txtNouhinbi, False, True) Then
            sltKey.Add("txtNouhinbi", lblNouhinbi.Text)
            blnRtn = False
        End If

        txtHattyubi.Text = ITZ99Z.p_ITZ09B.CheckDateChange(txtHattyubi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
        If Not LPblnCheckInput(txtHattyubi, False, True) Then
            sltKey.Add("txtHattyubi", lblHattyubi.Text)
            blnRtn = False
        End If

        txtSyukabi.Text = ITZ99Z.p_ITZ09B.CheckDateChange(txtSyukabi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
        If Not LPblnCheckInput(txtSyukabi, False, True) Then
            sltKey.Add("txtSyukabi", lblSyukabi.Text)
            blnRtn = False
        End If

        ' Compared only when both dates are filled. The texts are compared as strings, so the
        ' order is chronological only when both share the same fixed-width, year-first form. A
        ' shipping date after the delivery date marks txtSyukabi and records both labels.
        If Trim(txtSyukabi.Text) <> String.Empty And Trim(txtNouhinbi.Text) <> String.Empty Then
            If txtSyukabi.Text > txtNouhinbi.Text Then
                sltKey2.Add("txtSyukabi", lblSyukabi.Text)
                sltKey2.Add("txtNouhinbi", lblNouhinbi.Text)
                ITZ99Z.p_ITZ09C.SetCtlError(txtSyukabi)
                blnRtn = False
            End If
        End If


        strMsg = String.Empty

        '運用マスタに同じ伝票番号があるかどうか
        If LPblnIsExistDenNo(cboDen.Text, cboKSeikyoCD.Text.Split(":"c)(0), txtRenNo.Text) = False Then
            ' A False result means the combination already exists: slip number, the code part of
            ' cboKSeikyoCD before the first ':' (e.g. "12:Name" gives "12"), and txtRenNo. This
            ' check runs even after other failures and returns at once, so its message is shown
            ' instead of the required-input and date messages.
            strMsg = "入力した伝票番号、連合会No、会員生協コードの" & vbCrLf & _
                     "組合せは既に存在します。"
            ITZ99Z.p_ITZ09C.SetCtlError(txtRenNo)
            ITZ99Z.p_ITZ09C.SetCtlError(cboKSeikyoCD)
            cboKSeikyoCD.Focus()
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            Return False
        End If

        '入力チェックＯＫの場合は値を返す
        If blnRtn = True Then
            ' Reached only when no check failed and the combination is new.
            Return True
        End If

        strMsg = String.Empty
        ' From here each group of failures gets its own message box, in this order: slip number,
        ' required fields, dates.
        If blnNouhinbi = False Then
            strMsg = "連合会伝票番号が正しくありません。"
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
        End If


        '必須チェック結果
        strMsg = String.Empty
        For Each strKeyName In sltKey.Values

            ' Each label gets a leading comma, and Substring(1) later cuts the first one: labels A
            ' and B build ",A,B" and show "A,B".
            strMsg = strMsg & "," & strKeyName

        Next

        If strMsg <> String.Empty Then
            'エラーメッセージ表示
            strMsg = "以下の項目で必須入力エラーが発生しました。" & vbCrLf & strMsg.Substring(1)
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)

        End If

        '日付チェック結果
        strMsg = String.Empty
        ' Holds either nothing or both date labels, in key order: txtNouhinbi before txtSyukabi.
        For Each strKeyName In sltKey2.Values

            strMsg = strMsg & "," & strKeyName

        Next

        If strMsg <> String.Empty Then
            'エラーメッセージ表示
            strMsg = "以下の項目で日付エラーが発生しました。" & vbCrLf & strMsg.Substring(1)
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
        End If

        ' Reached only after at least one check failed; the matching messages have already been
        ' shown.
        Return False

    End Function

End Class

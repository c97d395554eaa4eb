' Validates, totals and saves edits made in a six-row detail area of slip data, and handles the
' form's toolbar, scroll bar and detail-control events. Each detail control's name ends in its
' display row 1–6. LPintGetDisplayIndex pulls that digit out, and LPintGetDataIndex adds the
' scroll position intStartRow to find the matching DataRow in drcDenTemp. drcDenTemp is the edited
' copy and runs parallel, index by index, to drcDen. Detail event handlers write control values
' into drcDenTemp and set blnChange. The confirm button runs LPblnCheck and then LPblnUpdateDB,
' which passes each row pair to the SQL builders and runs the queued statements in one
' transaction.
Option Explicit On

Imports ITYP

Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

#Region "クラス内定数定義"

#Region " 範囲チェック用構造体 "

#End Region

#End Region

#Region "共通変数宣言"

#End Region

#Region "クラス内変数宣言"
#End Region

#Region " コントロール宣言 "
#End Region

#Region "クラス内関数宣言"

    '****************************************************************
    'チェック処理メイン
    '****************************************************************
    Private Function LPblnCheck() As Boolean
        ' Starts True and is cleared by any failed check. The three lists only collect names for
        ' the messages, so this flag alone decides the return value.
        Dim blnOK As Boolean = True                 '正常性チェック用フラグ
        Dim i As Integer

        'エラーメッセージ管理
        Dim sllError As New SortedList              '必須エラー
        Dim sllCheck As New SortedList              '正常性エラー
        Dim sllDate As New SortedList              '日付

        'メッセージ表示用名称
        Dim strMsg As String
        Dim strName As String
        ' Seven slots, indexes 0 to 6. Slot n-1 gathers the failing labels of display row n.
        Dim strList(6) As String

        'エラーコントロールリセット
        LPsubReleaseAllError()

        '***項目チェック***
        For i = 1 To 6

            '伝票番号未入力の場合次の行へ
            If DirectCast(clcDetail("txtDenNo" & i.ToString), ClsITY011).Text.TrimEnd() = String.Empty Then
                ' The loop ends at the first row with a blank slip number, so rows after it are
                ' not checked at all.
                Exit For
            End If

            '***必須チェック***
            '出荷残
            If LPblnCheckInput(DirectCast(clcDetail("numSuryoAF" & i.ToString), Control), True, True) = False Then
                ' Keys are the control name plus the row digit, one per row and check, so Add
                ' never meets a duplicate key within one call. The value is the label text that
                ' the message shows.
                sllError.Add("numSuryoAF" & i.ToString, lblSuryoAF.Text)
                blnOK = False
            End If

            '原単価
            If LPblnCheckInput(DirectCast(clcDetail("numGentan" & i.ToString), Control), True, False) = False Then
                sllError.Add("numGentan" & i.ToString, lblGentan.Text)
                blnOK = False
            End If

            '売単価
            If LPblnCheckInput(DirectCast(clcDetail("numBaitan" & i.ToString), Control), True, False) = False Then
                sllError.Add("numBaitan" & i.ToString, lblBaitan.Text)
                blnOK = False
            End If

            '返品理由
            If LPblnCheckInput(DirectCast(clcDetail("cboReason" & i.ToString), Control), True, False) = False Then
                sllError.Add("cboReason" & i.ToString, lblReason.Text)
                blnOK = False
            End If

            '***正常チェック***
            '出荷残
            If LPblnCheckRound("numSuryoAF", DirectCast(clcDetail("numSuryoAF" & i.ToString), ClsITY012), 1) = False Then
                ' Rounding failures go to their own list and are reported in a separate message
                ' after the required-input message.
                sllCheck.Add("numSuryoAF" & i.ToString, lblSuryoAF.Text)
                blnOK = False
            End If

            '原単価
            If LPblnCheckRound("numGentan", DirectCast(clcDetail("numGentan" & i.ToString), ClsITY012), 1) = False Then
                sllCheck.Add("numGentan" & i.ToString, lblGentan.Text)
                blnOK = False
            End If

            '売単価
            If LPblnCheckRound("numBaitan", DirectCast(clcDetail("numBaitan" & i.ToString), ClsITY012), 1) = False Then
                sllCheck.Add("numBaitan" & i.ToString, lblBaitan.Text)
                blnOK = False
            End If

            '原金額
            If LPblnCheckRound("numGenkin", DirectCast(clcDetail("numGenkin" & i.ToString), ClsITY012), 1) = False Then
                ' The amount columns have no label control here, so fixed names are used in the
                ' message.
                sllCheck.Add("numGenkin" & i.ToString, "原価金額")
                blnOK = False
            End If

            '売金額
            If LPblnCheckRound("numBaikin", DirectCast(clcDetail("numBaikin" & i.ToString), ClsITY012), 1) = False Then
                sllCheck.Add("numBaikin" & i.ToString, "売価金額")
                blnOK = False
            End If

            '単位数
            If LPblnCheckRound("numTanisu", DirectCast(clcDetail("numTanisu" & i.ToString), ClsITY012), 1) = False Then
                sllCheck.Add("numTanisu" & i.ToString, lblTanisu.Text)
                blnOK = False
            End If

            '納品日
            If LPblnCheckDate("dtpNouhinbi", DirectCast(clcDetail("dtpNouhinbi" & i.ToString), DateTimePicker), 1) = False Then
                ' Date failures form a third list and a third message.
                sllDate.Add("dtpNouhinbi" & i.ToString, lblNouhinbi.Text)
                blnOK = False
            End If

        Next i

        '正常な場合Trueを返す
        If blnOK = True Then Return True

        '***必須エラーが発生した場合***
        strMsg = String.Empty
        ' ReDim without Preserve empties every slot before each message is built.
        ReDim strList(6)
        '表示順にエラー名をソート
        For Each strName In sllError.Keys
            ' Keys come back in SortedList order, not screen order. Within one row the labels
            ' therefore follow the sorted control names. For example, failures on cboReason2 and
            ' numGentan2 both land in slot 1 as ",reason label,unit price label", reason first.
            strList(LPintGetDisplayIndex(strName) - 1) &= "," & sllError(strName)
        Next

        For i = 0 To strList.GetUpperBound(0)
            If strList(i) <> String.Empty Then
                ' Substring(1) drops the leading comma. The row number is converted to full-width
                ' digits, so slot 1 prints as ２.
                strMsg &= vbCrLf & StrConv((i + 1).ToString, VbStrConv.Wide) & "行目目:" & strList(i).Substring(1)
            End If
        Next i

        ' A category with no entries shows no box, so between one and three boxes can appear in
        ' turn.
        If strMsg <> String.Empty Then
            strMsg = "以下の項目で必須入力エラーが発生しました。" & strMsg
            '必須エラーメッセージ表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
        End If

        '***正常エラーが発生した場合***
        strMsg = String.Empty
        ReDim strList(6)
        '表示順にエラー名をソート
        For Each strName In sllCheck.Keys
            strList(LPintGetDisplayIndex(strName) - 1) &= "," & sllCheck(strName)
        Next

        For i = 0 To strList.GetUpperBound(0)
            If strList(i) <> String.Empty Then
                strMsg &= vbCrLf & StrConv((i + 1).ToString, VbStrConv.Wide) & "行目目:" & strList(i).Substring(1)
            End If
        Next i

        If strMsg <> String.Empty Then
            strMsg = "以下の項目で端数エラーが発生しました。" & strMsg
            '端数エラーメッセージ表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
        End If

        '***日付エラーが発生した場合***
        strMsg = String.Empty
        ReDim strList(6)
        '表示順にエラー名をソート
        For Each strName In sllDate.Keys
            strList(LPintGetDisplayIndex(strName) - 1) &= "," & sllDate(strName)
        Next

        For i = 0 To strList.GetUpperBound(0)
            If strList(i) <> String.Empty Then
                strMsg &= vbCrLf & StrConv((i + 1).ToString, VbStrConv.Wide) & "行目目:" & strList(i).Substring(1)
            End If
        Next i

        If strMsg <> String.Empty Then
            strMsg = "以下の項目で端数エラーが発生しました。" & strMsg
            '日付エラーメッセージ表示
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
        End If

        ' Reached only after at least one check failed and its message was shown.
        Return False


    End Function

    '****************************************************************
    '数量データから合計データを表示 2002.07.12
    '****************************************************************
    Private Sub LPsubSum()
        Dim drcTemp As DataRow
        Dim decSum As Decimal
        Dim decGenka As Decimal
        Dim decBaika As Decimal

        ' Sums over every row in drcDenTemp, not just the six on screen. A row whose DNM_SU is
        ' DBNull is skipped entirely, including its amounts. For quantities 2, null and 3 the
        ' quantity total is 5.
        For Each drcTemp In drcDenTemp
            If Not IsDBNull(drcTemp("DNM_SU")) Then
                decSum += drcTemp("DNM_SU")
                decGenka += drcTemp("DNM_GEN_GAK")
                decBaika += drcTemp("DNM_BAI_GAK")
            End If
        Next

        ' The three totals are written straight to the summary controls and are not kept in any
        ' field.
        Me.numSuryoSumAF.ValueText = decSum
        Me.numGenkinSumAF.ValueText = decGenka
        Me.numBaikinSumAF.ValueText = decBaika
    End Sub

    '****************************************************************
    'DB更新処理（トランザクション制御あり）
    '****************************************************************
    Private Function LPblnUpdateDB() As Boolean
        Dim strSQL As String                        'SQL文格納用
        Dim cllSQL As New Collection                'SQL文コレクション
        Dim i As Integer                            '行インデックス
        Dim drDen As DataRow                        '変更前伝票データ行
        Dim drDT As DataRow                         '変更後伝票データ行
        Dim blnUpDNM As Boolean
        Dim blnUpDNH As Boolean

        ' Becomes True when at least one row that produced a change already has a DNH_SHK_DT
        ' value.
        Dim blnDNHShkFlg As Boolean = False         '出荷確定済フラグ

        '現在日付取得
        If Format(Date.Now, "yyyy").Length < 4 Then
            ' Only when the formatted year is shorter than four characters is the timestamp built
            ' through the ITZ09B helpers, from a yyMMdd string and the configuration table.
            ' Otherwise it is formatted directly as yyyy/MM/dd HH:mm:ss. strNow is a class field
            ' and is set here before the SQL builders run.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' drcDenTemp and drcDen are read by the same index, so item i of each must describe the
        ' same slip line, and drcDen needs at least as many items.
        For i = 0 To drcDenTemp.Count - 1
            drDT = drcDenTemp.Item(i)
            drDen = drcDen.Item(i)

            '伝票明細更新文の作成
            strSQL = LPstrSQLDNMUpd(blnUpDNM, drDen, drDT)
            '変更がある場合はコレクションに追加
            If blnUpDNM = True Then
                ' When the detail statement has changes, the header statement is queued right
                ' after it, whatever blnUpDNH ends up as.
                cllSQL.Add(strSQL)
                '伝票ヘッダ更新文の作成
                strSQL = LPstrSQLDNHUpd(blnUpDNH, drcDen.Item(i), drDT)
                cllSQL.Add(strSQL)
            Else

                ' With no detail change, the header statement is queued only when the flag passed
                ' in comes back True.
                strSQL = LPstrSQLDNHUpd(blnUpDNM, drcDen.Item(i), drDT)
                '変更がある場合はコレクションに追加
                If blnUpDNM = True Then
                    cllSQL.Add(strSQL)
                End If

            End If

            ' Only rows whose flag is True at this point are checked for DNH_SHK_DT. Any such row
            ' triggers the OK/Cancel prompt below.
            If blnUpDNM = True Then
                '出荷確定済の場合フラグを立てる
                If IsDBNull(drDT("DNH_SHK_DT")) = False Then
                    blnDNHShkFlg = True
                End If
            End If
        Next

        ' No statement was queued for any row, so the method returns False without opening a
        ' transaction.
        If cllSQL.Count = 0 Then
            '変更されていない場合はメッセージを表示し処理を抜ける
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
            Return False
        End If

        ' Cancel returns before the transaction starts and leaves the database untouched.
        If blnDNHShkFlg = True Then
            '出荷確定済の明細に変更がある場合
            If MsgBox("出荷確定済の伝票データが変更されています。" & ControlChars.CrLf & _
            "更新すると出荷確定は解除されます。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split(CType("(", Char))(0)) = MsgBoxResult.Cancel Then
                Return False
            End If

        End If

        'トランザクション開始
        ITZ99Z.p_ITZ09D.BeginTrans()

        ' Collection is 1-based. Statements run in the order they were queued, with each detail
        ' statement before its header statement.
        For i = 1 To cllSQL.Count

            'SQL文更新時エラーの場合トランザクションをロールバック
            strSQL = cllSQL.Item(i)
            ' The first failing statement rolls back everything executed so far, and the method
            ' stops there. Commit happens only after every statement has succeeded.
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
        Next

        'トランザクションコミット
        ITZ99Z.p_ITZ09D.CommitTrans()

        ' True lets the toolbar handler switch the screen mode.
        Return True
    End Function

    '****************************************************************
    'SQL文に適した形式に編集（'NULL'とNullは処理できない）
    '****************************************************************
    Private Function LPstrEditSQL(ByRef objCol As Object, _
                                  ByVal blnString As Boolean, _
                                  Optional ByVal blnReplace As Boolean = False) As String
        Dim strCol As String

        ' DBNull becomes NULL. With blnReplace it becomes the empty text literal '' for text, or 0
        ' for numbers.
        If IsDBNull(objCol) = True Then
            If blnReplace = True Then
                If blnString = True Then
                    Return "''"
                Else
                    Return "0"
                End If
            Else
                Return "NULL"
            End If
        End If

        ' Non-null values are converted with CType to String. Text is quoted with its embedded
        ' quotes doubled, so it's becomes 'it''s'. Numbers come back unquoted, exactly as
        ' converted.
        strCol = CType(objCol, String)
        If blnString = True Then
            Return "'" & Replace(strCol, "'", "''") & "'"
        Else
            Return strCol
        End If
    End Function

    '****************************************************************
    'テーブル項目が変更されていればSQL文の一部を返す
    '****************************************************************
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                     ByVal strColName As String, _
                                     ByRef drOrigin As DataRow, _
                                     ByRef drUpdated As DataRow, _
                                     ByVal blnString As Boolean, _
                                     Optional ByVal blnReplace As Boolean = False, _
                                     Optional ByVal blnComma As Boolean = True) As String
        Dim strSQL As String

        ' A column counts as changed when exactly one side is DBNull, or when both are non-null
        ' and differ under late-bound =. Two nulls or equal values return an empty string and
        ' leave blnUpdated as it was.
        If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
            'Null同士の場合スルーする
            Return String.Empty
        ElseIf IsDBNull(drOrigin(strColName)) = False And _
        IsDBNull(drUpdated(strColName)) = False Then
            If drOrigin(strColName) = drUpdated(strColName) Then
                '値が変わっていない場合スルーする
                Return String.Empty
            End If
        End If

        'SQL文の一部を作成
        strSQL = ControlChars.CrLf
        If blnComma = True Then
            strSQL &= ","
        End If
        strSQL &= strColName & " = "
        strSQL &= LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)

        ' The flag is only ever set True here and never cleared, so a flag shared across several
        ' calls records whether any column changed.
        blnUpdated = True
        Return strSQL
    End Function

    '****************************************************************
    '名称から項目番号を返す
    '****************************************************************
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        Dim strBuff As String
        Dim i As Integer

        ' Every digit character in the name is concatenated, wherever it sits. numGentan3 gives 3,
        ' and a1b2 would give 12.
        For i = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(i)) Then
                strBuff &= CStr(strName.Chars(i))
            End If
        Next

        '文字列→数値を変換し、返す
        Return CType(Val(strBuff), Integer)

    End Function

    '****************************************************************
    '名称からデータインデックスを返す
    '****************************************************************
    Private Function LPintGetDataIndex(ByVal strName As String) As Integer

        ' Maps display row 1–6, shifted by the scroll position, to a 0-based index into
        ' drcDenTemp. With intStartRow 3, numGentan2 maps to 2 - 1 + 2 = 3.
        Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)

    End Function

#End Region

#Region "イベント処理"

    '================================================================
    'コントロールイベント
    '================================================================

    '========================================
    '【ツールバー】イベント
    '========================================
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        '各クラスファンクションにジャンプ
        Select Case DirectCast(sender, Control).Name
            ' The separate exit toolbar closes the form.
            Case "ctlToolBar_Exit"
                Me.Close()

            Case "ctlToolBar"
                'ツールボタンクリック時処理
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' With unsaved edits (blnChange), the user must press OK before
                    ' LPsubChangeMode(0, 0) runs. Cancel keeps the current edits on screen.
                    Case 0
                        '更新
                        If blnChange = True Then
                            'メッセージ表示（「OK」クリック時処理）
                            If MsgBox("内容が変更されています。", _
                            MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split(CType("(", Char))(0)) = MsgBoxResult.Cancel Then
                                Exit Sub
                            End If
                        End If
                        Call LPsubChangeMode(0, 0)

                    ' Rereads the data, and switches mode only if the read succeeded.
                    Case 1
                        '再表示
                        If LPblnReadDB() = True Then
                            Call LPsubChangeMode(1, 0)
                        End If

                    ' Switches mode only after every check on the visible rows passes and the
                    ' update commits. Otherwise the screen stays as it is.
                    Case 2
                        '確定
                        If LPblnCheck() = True Then
                            If LPblnUpdateDB() = True Then
                                LPsubChangeMode(0, 0)
                            End If
                        End If

                End Select

        End Select

    End Sub

    '========================================
    '【店】OnSlectedIndexChangedイベント
    '========================================
    Private Sub cboNouhin_SelectedIndexChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs)
        ' A change in cboNouhin rebuilds the dependent list through LPsubSetcboMise.
        Call LPsubSetcboMise()

    End Sub

    '========================================
    '【商品コード】OnSelectedIndexChangedイベント
    '========================================
    Private Sub cboShohin_SelectedIndexChanged(ByVal sender As Object, _
                                               ByVal e As System.EventArgs)
        ' A change in cboShohin rebuilds cboNouhin's list through LPsubSetcboNouhin.
        Call LPsubSetcboNouhin()

    End Sub

    '========================================
    '【ディテール】OnTextChanged(金額の計算用)
    '========================================
    Private Sub numCalc_TextChanged(ByVal sender As Object, _
                                    ByVal e As System.EventArgs)
        Dim numTemp As ClsITY012
        Dim strRow As String
        Dim intIrisu As Double
        Dim intSuryo As Double
        Dim intGentan As Double
        Dim intBaitan As Double
        Dim intGenkin As Double
        Dim intBaikin As Double
        Dim intTanisu As Double

        numTemp = DirectCast(sender, ClsITY012)
        ' The row digit in the sender's name selects the sibling controls of the same display row.
        strRow = LPintGetDisplayIndex(numTemp.Name).ToString

        intIrisu = CType(DirectCast(clcDetail("numIrisu" & strRow), ClsITY012).ValueText, Double)
        intSuryo = CType(DirectCast(clcDetail("numSuryoAF" & strRow), ClsITY012).ValueText, Double)
        intGentan = CType(DirectCast(clcDetail("numGentan" & strRow), ClsITY012).ValueText, Double)
        intBaitan = CType(DirectCast(clcDetail("numBaitan" & strRow), ClsITY012).ValueText, Double)

        Select Case ITZ99Z.p_intChainMod
            Case 8
                ' When p_intChainMod is 8, the current numTanisu value is read first, because
                ' below it decides whether the value is recalculated.
                intTanisu = CType(DirectCast(clcDetail("numTanisu" & strRow), ClsITY012).ValueText, Double)
        End Select

        '金額計算
        intGenkin = intGentan * intSuryo
        intBaikin = intBaitan * intSuryo

        ' A zero numIrisu forces numTanisu to 0 instead of dividing. Otherwise the value is
        ' quantity divided by numIrisu, so 12 / 6 = 2. When p_intChainMod is 8, a numTanisu that
        ' is already 0 stays 0.
        If intIrisu = 0 Then
            intTanisu = 0
        Else
            Select Case ITZ99Z.p_intChainMod
                Case 8
                    If intTanisu <> 0 Then
                        intTanisu = intSuryo / intIrisu
                    End If
                Case Else
                    intTanisu = intSuryo / intIrisu
            End Select

        End If

        ''----- 2002.09.03  金額計算  ----------------------------------------
        intGenkin = LPdecOpeRound("numGenkin", CType(intGenkin, Decimal), numGenkin1.DecimalPlace, 1)
        intBaikin = LPdecOpeRound("numBaikin", CType(intBaikin, Decimal), numBaikin1.DecimalPlace, 1)
        intTanisu = LPdecOpeRound("numTanisu", CType(intTanisu, Decimal), numTanisu1.DecimalPlace, 1)

        Select Case ITZ99Z.p_intChainMod
            Case 8
                DirectCast(clcDetail("numGenkin" & strRow), ClsITY012).ValueText = CType(intGenkin, Decimal)
                DirectCast(clcDetail("numBaikin" & strRow), ClsITY012).ValueText = CType(intBaikin, Decimal)
        End Select
        ''--------------------------------------------------------------------------

        DirectCast(clcDetail("numGenkin" & strRow), ClsITY012).ValueText = CType(intGenkin, Decimal)
        DirectCast(clcDetail("numBaikin" & strRow), ClsITY012).ValueText = CType(intBaikin, Decimal)
        DirectCast(clcDetail("numTanisu" & strRow), ClsITY012).ValueText = CType(intTanisu, Decimal)

    End Sub

    '========================================
    '【ディテール】OnTextChangedイベント
    '========================================
    Private Sub numDetail_TextChanged(ByVal sender As Object, _
                                      ByVal e As System.EventArgs)
        Dim numTemp As ClsITY012                     '番号用
        Dim intRow As Integer                           '行インデックス
        Dim strRow As String                            '行インデックス（文字列型）
        Dim intCol As Integer
        Dim drTemp As DataRow

        numTemp = DirectCast(sender, ClsITY012)
        ' Read-only controls never write back into the data.
        If numTemp.ReadOnly = True Then
            Exit Sub
        End If

        '行番号設定
        intCol = LPintGetDisplayIndex(numTemp.Name)
        strRow = intCol.ToString

        '編集対象の伝票編号
        intRow = LPintGetDataIndex(numTemp.Name)

        '読込時点のデータより行数が少ない場合
        If intRow > drcDenTemp.Count - 1 Then
            Exit Sub
        End If

        drTemp = drcDenTemp.Item(intRow)


        ' The Case ranges compare strings, so a name matches when it sorts between the ...1 and
        ' ...6 names. For single digits this is exactly rows 1 to 6.
        Select Case numTemp.Name
            Case "numSuryoAF" & 1 To "numSuryoAF" & 6
                ' blnChange is set only when the new value differs from the stored one under
                ' late-bound comparison. The DataRow is overwritten either way.
                If drTemp.Item("DNM_SU") <> numTemp.ValueText Then
                    blnChange = True
                End If
                ' A quantity edit also copies the row's numTanisu, numGenkin and numBaikin values
                ' into the DataRow, and then refreshes the totals.
                drTemp.Item("DNM_SU") = numTemp.ValueText
                drTemp.Item("DNM_HTN_SU") = DirectCast(clcDetail("numTanisu" & strRow), ClsITY012).ValueText
                drTemp.Item("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & strRow), ClsITY012).ValueText
                drTemp.Item("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & strRow), ClsITY012).ValueText

                LPsubSum()

            Case "numGentan" & 1 To "numGentan" & 6
                If drTemp.Item("DNM_GEN_TAN") <> numTemp.ValueText Then
                    blnChange = True
                End If

                drTemp.Item("DNM_GEN_TAN") = numTemp.ValueText
                drTemp.Item("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & strRow), ClsITY012).ValueText
                LPsubSum()

            Case "numBaitan" & 1 To "numBaitan" & 6
                If drTemp.Item("DNM_BAI_TAN") <> numTemp.ValueText Then
                    blnChange = True
                End If

                drTemp.Item("DNM_BAI_TAN") = numTemp.ValueText
                drTemp.Item("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & strRow), ClsITY012).ValueText
                LPsubSum()

            ' numIrisu and numTanisu edits reach the DataRow only when p_intChainMod is 8.
            ' Otherwise this handler ignores them.
            Case "numIrisu" & 1 To "numIrisu" & 6
                Select Case ITZ99Z.p_intChainMod
                    Case 8
                        If drTemp.Item("DNM_IRISU") <> numTemp.ValueText Then
                            blnChange = True
                        End If

                        drTemp.Item("DNM_IRISU") = numTemp.ValueText
                End Select

            Case "numTanisu" & 1 To "numTanisu" & 6
                Select Case ITZ99Z.p_intChainMod
                    Case 8
                        If drTemp.Item("DNM_HTN_SU") <> numTemp.ValueText Then
                            blnChange = True
                        End If

                        drTemp.Item("DNM_HTN_SU") = numTemp.ValueText
                End Select

        End Select

    End Sub

    '========================================
    '【ディテール】OnTextChangedイベント
    '========================================
    Private Sub dtpDetail_TextChanged(ByVal sender As Object, _
                                      ByVal e As System.EventArgs)
        Dim dtpTemp As System.Windows.Forms.DateTimePicker
        Dim intRow As Integer                           '行インデックス
        Dim strRow As String                            '行インデックス（文字列型）
        Dim drTemp As DataRow
        Dim strDen As String
        Dim intCol As Integer
        Dim drLoop As DataRow

        dtpTemp = DirectCast(sender, System.Windows.Forms.DateTimePicker)
        ' Disabled pickers are ignored.
        If dtpTemp.Enabled = False Then
            Exit Sub
        End If

        strRow = LPintGetDisplayIndex(dtpTemp.Name).ToString
        intRow = LPintGetDataIndex(dtpTemp.Name)

        '読込時点のデータより行数が少ない場合
        If intRow > drcDenTemp.Count - 1 Then
            Exit Sub
        End If

        drTemp = drcDenTemp.Item(intRow)

        '出荷日に関してはDNMにも展開
        Select Case dtpTemp.Name
            Case "dtpNouhinbi" & 1 To "dtpNouhinbi" & 6
                ' The date is stored as yyyyMMdd in this row and in every edited row with the
                ' same slip number.
                drTemp.Item("DNH_TNH_DT") = Format(dtpTemp.Value, "yyyyMMdd")
                strDen = CType(drTemp("DNM_DEN_NO"), String)
                For Each drLoop In drcDenTemp
                    If drLoop("DNM_DEN_NO") = strDen Then
                        drLoop("DNH_TNH_DT") = Format(dtpTemp.Value, "yyyyMMdd")
                    End If
                Next
                'ヘッダー部にも反映
                For intCol = 1 To 6
                    If DirectCast(clcDetail("txtDenNo" & intCol.ToString()), ClsITY011).Text = strDen Then

                        DirectCast(clcDetail("dtpNouhinbi" & intCol.ToString()), DateTimePicker).Value = dtpTemp.Value
                    End If
                Next

        End Select


        ' Any enabled, in-range date edit marks the form changed, even when the date is the same.
        ' numDetail_TextChanged, by contrast, compares before setting the flag.
        blnChange = True


    End Sub

    '========================================
    '【ディテール】OnSelectedIndexChangedイベント（返品理由）
    '========================================
    Private Sub cboDetail_SelectedIndexChanged(ByVal sender As Object, _
                                              ByVal e As System.EventArgs)
        Dim cboTemp As ComboBox
        Dim intRow As Integer                           '行インデックス
        Dim strRow As String                            '行インデックス（文字列型）
        Dim drTemp As DataRow

        cboTemp = DirectCast(sender, ComboBox)
        If cboTemp.Enabled = False Then Exit Sub

        strRow = LPintGetDisplayIndex(cboTemp.Name).ToString
        intRow = LPintGetDataIndex(cboTemp.Name)

        '読込時点のデータより行数が少ない場合
        If intRow > drcDenTemp.Count - 1 Then Exit Sub

        drTemp = drcDenTemp.Item(intRow)

        Select Case cboTemp.Name
            Case "cboReason" & 1 To "cboReason" & 6
                '返品理由
                drTemp.Item("DNM_KPN_RYU") = cboTemp.Text.Split(CType(":", Char))(0)

        End Select

        blnChange = True

    End Sub

#Region "スクロールバー関連イベント"

    '========================================
    'スクロールバーValueChangedイベント
    '========================================
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) _
    Handles ctlVScrollBar.ValueChanged

        ' The rows on screen must pass LPblnCheck before the view moves. On failure, the bar is
        ' put back to intStartRow between LPsubSetEvent(False) and LPsubSetEvent(True), and the
        ' view stays on the rows with errors.
        If LPblnCheck() = False Then
            LPsubSetEvent(False)
            ctlVScrollBar.Value = intStartRow
            LPsubSetEvent(True)
            Exit Sub
        End If

        ' The new start row is stored before redrawing. The detail handlers use it through
        ' LPintGetDataIndex to reach the right DataRow.
        intStartRow = ctlVScrollBar.Value

        LPsubSetEvent(False)
        LPsubDisplay(False)
        LPsubSetEvent(True)

    End Sub

#End Region

#End Region

#Region " 共通関数 "

    '****************************************************************
    '区分・キー１・キー２を指定し、名称を文字列で返す
    '****************************************************************
    Private Function LPstrGetName(ByVal strKubun As String, _
                                  ByVal strKey1 As String, _
                                  ByVal strKey2 As String) As String
        Dim drName() As DataRow         '取得行格納用

        ' An empty key2 returns an empty string without any lookup.
        If strKey2 = String.Empty Then
            Return String.Empty
        End If

        '該当行取得
        If ITZ99Z.p_ITZ09E.GetConfInfo(strKubun, strKey1, strKey2, _
        ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drName) = False Then Return String.Empty

        ' A failed lookup, no matching row, or a DBNull VALUE all give an empty string. Only the
        ' first matching row is used.
        If drName.GetLength(0) = 0 Then
            Return String.Empty
        Else
            If IsDBNull(drName(0)("VALUE")) = True Then
                Return String.Empty
            Else
                ' Example: key2 03 with VALUE X returns 03:X.
                Return strKey2 & ":" & CType(drName(0)("VALUE"), String)
            End If
        End If
    End Function

#End Region

End Class

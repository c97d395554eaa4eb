' This part of the form handles closing and the validation of its header and detail rows. On
' close, the base handler runs first, then the form's configuration data is dropped and a closing
' entry goes to the operation history. Both check functions follow the same pattern. Each clears
' old error marks, then runs every field check without stopping at the first failure. It files
' each failed field's label text into a SortedList keyed by control name, then shows at most two
' message boxes, one per error category. Error release saves each header control's Tag before
' ReleaseCtlError and restores it afterwards.
Option Explicit On

Imports ITZP
Imports ITYP

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

    'ITZ99Z用オブジェクト

    '// コレクション

    ''' <summary>
    '''   画面クローズ処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        ' The base OnClosed runs before the cleanup below, so Closed event handlers still see the
        ' configuration data and the history entry has not yet been written.
        MyBase.OnClosed(e)

        '終了処理
        Me.ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRFUNCCONF)
        ' The history text is the form name returned by GetFormName with "終了" (end) appended,
        ' alongside the chain and vendor codes and names held on ITZ99Z.
        Me.ITZ99Z.p_ITZ09F.WriteOPHistory(2, Me.ITZ99Z.p_strChainCD, Me.ITZ99Z.p_strChainNM, Me.ITZ99Z.p_strVenderCD, Me.ITZ99Z.p_strVenderNM, Me.ITZ99Z.p_ITZ09C.GetFormName(Me), Me.ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
    ''' <summary>
    '''   ヘッダー部の項目にエラーが無いか検証する。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckHeader(ByVal intKinoutMode As Integer) As Boolean

        ' Starts True and only ever flips to False. Every check below still runs after a failure,
        ' so one call gathers every bad header field into a single report.
        Dim blnRet As Boolean = True
        Dim strMessages(11) As String
        ' Holds required-input failures, keyed by control name with the visible label text as
        ' value. Each key is added at most once per call, so SortedList.Add never meets a
        ' duplicate. Messages list labels in key order, not screen order.
        Dim scReqData As New System.Collections.SortedList
        ' Holds date failures separately, so they get their own message box after the
        ' required-input one.
        Dim scInputData As New System.Collections.SortedList
        '// エラー色をクリア
        LPsubReleaseHeaderError()

        '// 伝票書式(供給者A)
        If LPblnCheckInput(cboMise, False, True) = False Then
            ' The third argument to LPblnCheckInput is True for cboMise, the two codes, the two
            ' names and txtFree1, and False for the other header fields.
            scReqData.Add("cboMise", Me.lblSEIKYO.Text)
            blnRet = False
        End If
        '// 供給者コード
        If LPblnCheckInput(num_SEI_CD, False, True) = False Then
            scReqData.Add("num_SEI_CD", Me.lblSEI_CD.Text)
            blnRet = False
        End If
        '// 店番号
        If LPblnCheckInput(num_MSE_CD, False, True) = False Then
            scReqData.Add("num_MSE_CD", Me.lblMSE_CD.Text)
            blnRet = False
        End If
        '// 法人得意先名
        If LPblnCheckInput(txt_SEI_NM, False, True) = False Then
            scReqData.Add("txt_SEI_NM", Me.lblSEI_NM.Text)
            blnRet = False
        End If
        '// 部門得意先名
        If LPblnCheckInput(txt_MSE_NM, False, True) = False Then
            scReqData.Add("txt_MSE_NM", Me.lblMSE_NM.Text)
            blnRet = False
        End If
        '// 請求取引先CD
        If LPblnCheckInput(txt_SEI_TRI_CD, False, False) = False Then
            ' Same check as above but with False as the third argument, like txt_GLN_CD and
            ' txtFree2–4.
            scReqData.Add("txt_SEI_TRI_CD", Me.lblSEI_TRI_CD.Text)
            blnRet = False
        End If
        '// GLN CD
        If LPblnCheckInput(txt_GLN_CD, False, False) = False Then
            scReqData.Add("txt_GLN_CD", Me.lblGLN_CD.Text)
            blnRet = False
        End If
        '// 自由項目1
        If LPblnCheckInput(txtFree1, False, True) = False Then
            scReqData.Add("txtFree1", Me.lblFree1.Text)
            blnRet = False
        End If
        '// 自由項目2
        If LPblnCheckInput(txtFree2, False, False) = False Then
            scReqData.Add("txtFree2", Me.lblFree2.Text)
            blnRet = False
        End If
        '// 自由項目3
        If LPblnCheckInput(txtFree3, False, False) = False Then
            scReqData.Add("txtFree3", Me.lblFree3.Text)
            blnRet = False
        End If
        '// 自由項目4
        If LPblnCheckInput(txtFree4, False, False) = False Then
            scReqData.Add("txtFree4", Me.lblFree4.Text)
            blnRet = False
        End If
        '//納品日
        If LPblnCheckDate(Me.dtpNouhinbi.Name, Me.dtpNouhinbi, 1) = False Then
            ' Both date pickers go through LPblnCheckDate with their own control name and the
            ' value 1.
            scInputData.Add("dtpNouhinbi", Me.lblNouhinbi.Text)
            blnRet = False
        End If
        '//発注日
        If LPblnCheckDate(Me.dtpHattyubi.Name, Me.dtpHattyubi, 1) = False Then
            scInputData.Add("dtpHattyubi", Me.lblHattyubi.Text)
            blnRet = False
        End If

        '// エラーパターン判定
        If blnRet = True Then

            blnRet = True

        Else
            '// パターン１（必須入力エラー）
            Dim strMsg As String = String.Empty

            '項目名
            For Each strParam As String In scReqData.Values
                ' Builds a comma-led list, e.g. labels A and B give ",A,B", which Substring(1)
                ' trims to "A,B".
                strMsg = strMsg & "," & strParam
            Next
            ' Empty when only date checks failed, so no required-input box appears in that case.
            If strMsg <> String.Empty Then
                strMsg = "以下の項目で必須入力エラーが発生しました。" & Chr(13) & Chr(10) & strMsg.Substring(1)
                ' The message puts the header line and the label list on separate lines (CR+LF).
                ' The date box below may follow as a second, separate dialog.
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If

            '// パターン２（型チェックエラー）
            strMsg = String.Empty

            For Each strParam As String In scInputData.Values
                strMsg = strMsg & "," & strParam
            Next
            If strMsg <> String.Empty Then
                strMsg = "以下の項目で日付エラーが発生しました。" & Chr(13) & Chr(10) & strMsg.Substring(1)
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If

            ' Any failure returns False even though the messages were already shown, so callers
            ' need only test the result.
            blnRet = False

        End If

        Return blnRet

    End Function


    ''' <summary>
    '''   明細部の項目にエラーが無いか検証する。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckDetail(ByVal intKinoutMode As Integer) As Boolean

        ' Same accumulate-then-report pattern as the header check, but repeated for every detail
        ' row.
        Dim blnRet As Boolean = True
        Dim blnRetNum(12) As Boolean    '// 端数
        Dim intIndex As Integer
        Dim scReqData As New System.Collections.SortedList
        ' Collects LPblnCheckRound failures, reported later under the fraction-error (端数) heading.
        Dim scInRangeData As New System.Collections.SortedList
        Dim strMsg As String
        Dim strIndex As String
        ' Has c_INTMAXDETAIL + 1 slots (0 to c_INTMAXDETAIL). Row n uses slot n − 1, so the top
        ' slot stays empty.
        Dim strMessages(c_INTMAXDETAIL) As String

        '// エラー色をクリア
        For intIndex = 1 To c_INTMAXDETAIL
            ' Clears marks on every row up front, so rows that now pass or are now blank lose
            ' their old error colour.
            LPsubReleaseDetailError(intIndex)
        Next

        '// 明細部チェック
        For intIndex = 1 To c_INTMAXDETAIL

            '// 商品コードが入力されていれば明細行として判定
            If CType(clcDetail("cboShoCD" & intIndex.ToString), ComboBox).Text.TrimEnd = String.Empty Then
                ' A row whose product-code combo is blank after TrimEnd counts as unused. It is
                ' cleared and skipped, so values typed into its other fields are never checked or
                ' reported.
                LPsubReleaseDetailError(intIndex)
            Else
                If LPblnCheckInput(CType(clcDetail("txtFreeA" & intIndex.ToString), Control), False, False) = False Then
                    scReqData.Add("txtFreeA" & intIndex.ToString, Me.lblFreeA.Text)
                    blnRet = False
                End If
                If LPblnCheckInput(CType(clcDetail("txtFreeB" & intIndex.ToString), Control), False, False) = False Then
                    scReqData.Add("txtFreeB" & intIndex.ToString, Me.lblFreeB.Text)
                    blnRet = False
                End If
                If LPblnCheckInput(CType(clcDetail("txtFreeC" & intIndex.ToString), Control), False, False) = False Then
                    scReqData.Add("txtFreeC" & intIndex.ToString, Me.lblFreeC.Text)
                    blnRet = False
                End If
                If LPblnCheckInput(CType(clcDetail("numFreeF" & intIndex.ToString), Control), True, False) = False Then
                    ' The key uses the "txtFreeF" prefix though the control is numFreeF. The key
                    ' only decides the reported row and the sort order. The same key in
                    ' scInRangeData cannot collide because it is a different list.
                    scReqData.Add("txtFreeF" & intIndex.ToString, Me.lblFreeF.Text)
                    blnRet = False
                End If
                If LPblnCheckInput(CType(clcDetail("numFreeG" & intIndex.ToString), Control), True, False) = False Then
                    scReqData.Add("txtFreeG" & intIndex.ToString, Me.lblFreeG.Text)
                    blnRet = False
                End If
                '// 数量入力チェック
                If LPblnCheckInput(CType(clcDetail("numSuryo" & intIndex.ToString), Control), False, True) = False Then
                    scReqData.Add("numSuryo" & intIndex.ToString, Me.lblSuryo.Text)
                    blnRet = False
                End If

                '// 原単価入力チェック
                If LPblnCheckInput(CType(clcDetail("numGentan" & intIndex.ToString), Control), False, False) = False Then
                    scReqData.Add("numGentan" & intIndex.ToString, Me.lblGentan.Text)
                    blnRet = False
                End If
                '// 売単価入力チェック
                If LPblnCheckInput(CType(clcDetail("numBaitan" & intIndex.ToString), Control), False, False) = False Then
                    scReqData.Add("numBaitan" & intIndex.ToString, Me.lblBaitan.Text)
                    blnRet = False
                End If

                '// ＯＰ単価入力チェック
                If LPblnCheckInput(CType(clcDetail("num_OPTanK" & intIndex.ToString), Control), False, False) = False Then
                    scReqData.Add("num_OPTanK" & intIndex.ToString, Me.lblOPTanK.Text)
                    blnRet = False
                End If

                '// エラーパターン①②
                ''//_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/_/
                If LPblnCheckRound("numFreeF", CType(clcDetail("numFreeF" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("txtFreeF" & intIndex.ToString, Me.lblFreeF.Text)
                    blnRet = False
                End If
                If LPblnCheckRound("numFreeG", CType(clcDetail("numFreeG" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("txtFreeG" & intIndex.ToString, Me.lblFreeG.Text)
                    blnRet = False
                End If
                '// 数量
                If LPblnCheckRound("numSuryo", CType(clcDetail("numSuryo" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("numSuryo" & intIndex.ToString, Me.lblSuryo.Text)
                    blnRet = False
                End If
                '// 単位数
                If LPblnCheckRound("numTanisu", CType(clcDetail("numTanisu" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("numTanisu" & intIndex.ToString, Me.lblTanisu.Text)
                    blnRet = False
                End If
                '// 原単価
                If LPblnCheckRound("numGentan", CType(clcDetail("numGentan" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("numGentan" & intIndex.ToString, Me.lblGentan.Text)
                    blnRet = False
                End If
                '// 売単価
                If LPblnCheckRound("numBaitan", CType(clcDetail("numBaitan" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("numBaitan" & intIndex.ToString, Me.lblBaitan.Text)
                    blnRet = False
                End If
                '// 原金額
                If LPblnCheckRound("numGenkin", CType(clcDetail("numGenkin" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("numGenkin" & intIndex.ToString, Me.lblGenkin.Text)
                    blnRet = False
                End If
                '// 売金額
                If LPblnCheckRound("numBaikin", CType(clcDetail("numBaikin" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("numBaikin" & intIndex.ToString, Me.lblBaikin.Text)
                    blnRet = False
                End If
                '// ＯＰ金額
                If LPblnCheckRound("num_OPKin", CType(clcDetail("num_OPKin" & intIndex.ToString), ClsITY012), 1) = False Then
                    scInRangeData.Add("num_OPKin" & intIndex.ToString, Me.lblOPKin.Text)
                    blnRet = False
                End If
            End If

        Next

        '// エラーパターン判定
        If blnRet = True Then

            blnRet = True
        Else
            '// パターン１（必須入力エラー）
            strMsg = String.Empty
            ' A fresh array leaves every slot as Nothing. In VB, Nothing & ",x" yields ",x" and
            ' Nothing <> String.Empty is False, so untouched rows drop out below.
            strMessages = New String(c_INTMAXDETAIL) {}
            ' Keys are visited in sorted order and grouped by the row from LPintGetDisplayIndex.
            ' The row number printed later (intIndex + 1) is exactly that returned value.
            For Each strIndex In scReqData.Keys
                '// エラーが発生している項目の行番号にエラーメッセージを付加する。
                strMessages(Me.LPintGetDisplayIndex(strIndex) - 1) &= "," & scReqData.Item(strIndex)
            Next

            '// エラーメッセージが存在している行番号を取得する。
            For intIndex = 0 To strMessages.GetUpperBound(0)

                '//エラーのある行が存在すれば処理実行
                If strMessages(intIndex) <> String.Empty Then
                    ' Each failing row gets its own line: the row number in full-width digits (row
                    ' 3 becomes "３"), "行目目:", then its labels with the leading comma removed. The
                    ' leading vbCrLf puts the first row on the line after the heading.
                    strMsg = strMsg & vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目目:" & strMessages(intIndex).Substring(1)
                End If
            Next

            If strMsg <> String.Empty Then
                ' The heading is prefixed here because strMsg already starts with a line break.
                ' Rows without errors add nothing.
                strMsg = "以下の項目で必須入力エラーが発生しました。" & strMsg
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If

            '// パターン２（範囲チェックエラー）
            '// 処理を行う前に配列を初期化する。
            strMsg = String.Empty
            ' Reallocated again so required-input labels from the first pass do not leak into the
            ' fraction-error message.
            strMessages = New String(c_INTMAXDETAIL) {}
            For Each strIndex In scInRangeData.Keys
                '// エラーが発生している項目の行番号にエラーメッセージを付加する。
                strMessages(Me.LPintGetDisplayIndex(strIndex) - 1) &= "," & scInRangeData.Item(strIndex)
            Next

            '// エラーメッセージが存在している行番号を取得する。
            For intIndex = 0 To strMessages.GetUpperBound(0)

                '//エラーのある行が存在すれば処理実行
                If strMessages(intIndex) <> String.Empty Then
                    strMsg = strMsg & vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目目:" & strMessages(intIndex).Substring(1)
                End If
            Next

            If strMsg <> String.Empty Then
                ' Shown after the required-input box if both kinds of error occurred, giving up to
                ' two dialogs per call.
                strMsg = "以下の項目で端数エラーが発生しました。" & strMsg
                Me.ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If
            ' The result is False whenever any row failed, even if a message came from just one
            ' category.
            blnRet = False

        End If

        Return blnRet

    End Function

    ''' <summary>
    '''   全ての件数項目のエラー色を解除する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPsubReleaseAllError()

        '// ヘッダー部
        Call LPsubReleaseHeaderError()
        '// 明細部
        Dim intIndex As Integer
        ' Uses the same 1-based row range as the detail check, so every row the check can mark
        ' gets cleared.
        For intIndex = 1 To c_INTMAXDETAIL
            LPsubReleaseDetailError(intIndex)
        Next

    End Sub

    ''' <summary>
    '''   ヘッダー部の項目のエラー色を解除する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPsubReleaseHeaderError()

        '//　現在のタグ情報を保持
        Dim strTagNow(15) As String
        ' Only slots 0–12 are used, one for each of the 13 header controls below.
        strTagNow(0) = CStr(Me.cboMise.Tag)
        strTagNow(1) = CStr(Me.txt_SEI_NM.Tag)
        strTagNow(2) = CStr(Me.num_MSE_CD.Tag)
        strTagNow(3) = CStr(Me.txt_MSE_NM.Tag)
        strTagNow(4) = CStr(Me.num_SEI_CD.Tag)
        strTagNow(5) = CStr(Me.dtpNouhinbi.Tag)
        strTagNow(6) = CStr(Me.dtpHattyubi.Tag)
        strTagNow(7) = CStr(Me.txt_GLN_CD.Tag)
        strTagNow(8) = CStr(Me.txt_SEI_TRI_CD.Tag)
        strTagNow(9) = CStr(Me.txtFree1.Tag)
        strTagNow(10) = CStr(Me.txtFree2.Tag)
        strTagNow(11) = CStr(Me.txtFree3.Tag)
        strTagNow(12) = CStr(Me.txtFree4.Tag)

        '// エラー情報をクリアする。
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.cboMise)
        ' Error marks are cleared on each header control that the header check can flag, including
        ' both date pickers.
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SEI_NM)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.num_MSE_CD)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_MSE_NM)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.num_SEI_CD)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.dtpNouhinbi)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.dtpHattyubi)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_GLN_CD)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txt_SEI_TRI_CD)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtFree1)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtFree2)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtFree3)
        Me.ITZ99Z.p_ITZ09C.ReleaseCtlError(Me.txtFree4)

        '//　退避していたタグ情報を復元
        Me.cboMise.Tag = strTagNow(0)
        ' Writing back the saved values keeps each Tag as it was before the release calls,
        ' whatever ReleaseCtlError does to Tag.
        Me.txt_SEI_NM.Tag = strTagNow(1)
        Me.num_MSE_CD.Tag = strTagNow(2)
        Me.txt_MSE_NM.Tag = strTagNow(3)
        Me.num_SEI_CD.Tag = strTagNow(4)
        Me.dtpNouhinbi.Tag = strTagNow(5)
        Me.dtpHattyubi.Tag = strTagNow(6)
        Me.txt_GLN_CD.Tag = strTagNow(7)
        Me.txt_SEI_TRI_CD.Tag = strTagNow(8)
        Me.txtFree1.Tag = strTagNow(9)
        Me.txtFree2.Tag = strTagNow(10)
        Me.txtFree3.Tag = strTagNow(11)
        Me.txtFree4.Tag = strTagNow(12)

    End Sub

End Class

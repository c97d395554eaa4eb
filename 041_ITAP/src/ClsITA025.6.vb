' Handles event wiring, closing and input checks for a form that edits one shipment header and up
' to six detail rows. LPsubSetEvent attaches or detaches the full handler set, so calls with True
' and False must be paired. LPblnCheckHeader validates the ship and delivery dates and writes the
' normalized values into the first work row. It also sets the shared blnChange flag when a date
' differs from the stored row. OnClosing reads that flag to ask before the form closes.
' LPblnCheckDetail checks each visible detail row, gathers errors per category keyed by control
' name, and reports them row by row in separate message boxes.
Option Explicit On

Imports ITYP
Imports ITZP

Partial Public Class ClsITA025
    Inherits System.Windows.Forms.Form

#Region " 共通変数宣言 "

#End Region

#Region " 画面層変数宣言 "

#End Region

#Region " データ層変数宣言 "

#End Region

#Region " コントロール宣言 "

#End Region

#Region " イベント処理定義 "

#Region " 画面イベント "

    '------------------------------------------------------------------------------
    '　機能：イベント設定・解除実行処理
    '　引数：(IN)blnOn  - True:イベント設定
    '　　　　　　　　　　 False:イベント解除
    '　戻値：なし
    '------------------------------------------------------------------------------
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        ' Attaches (True) or detaches (False) the same handlers. The two branches must stay mirror
        ' images, because RemoveHandler removes only a delegate matching one that was added.
        ' Calling with True twice without a False in between subscribes each handler twice, so it
        ' fires twice per event.
        Dim ctlControll As Control
        Dim ctlCheck As Control         '型比較用コントロール
        Dim intCnt As Integer

        If blnOn Then

            'デン処理事業所CD入力チェック
            AddHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
            AddHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
            'ヘッダー制御処理
            AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            AddHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboKSeikyo_SelectedIndexChanged
            AddHandler cboStatus.SelectedIndexChanged, AddressOf cboStatus_SelectedIndexChanged
            AddHandler cboRenDen.KeyPress, AddressOf cboRenDen_KeyPress
            AddHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged
            AddHandler cboKJigyou.KeyPress, AddressOf cboKJigyou_KeyPress
            AddHandler cboKJigyou.SelectedIndexChanged, AddressOf cboKJigyou_SelectedIndexChanged
            AddHandler cboNounyu.SelectedIndexChanged, AddressOf cboNounyu_SelectedIndexChanged
            AddHandler cboSyukabi.SelectedIndexChanged, AddressOf cboSyukabi_SelectedIndexChanged

            ' Controls are matched by exact runtime type (GetType Is), so a control whose class
            ' only derives from ClsITY011 is skipped. The New instance exists only to supply the
            ' type to compare against.
            ctlCheck = New ClsITY011
            For Each ctlControll In grpHeader.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    AddHandler ctlControll.TextChanged, AddressOf txtHeader_TextChanged
                    AddHandler ctlControll.Leave, AddressOf txtHeader_Leave
                End If
            Next

            ' cboUnsoten is wired on its own to the shared header combo handler rather than to a
            ' handler of its own.
            AddHandler cboUnsoten.SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged

            '明細行処理
            For intCnt = 1 To 6
                ' Quantity boxes 1 to 6 are fetched by name from clcDetail and each gets
                ' numCalc_TextChanged. If they are also ClsITY012 children of grpDetail, the loop
                ' below adds numDetail_TextChanged too, and both run on a text change. The CType
                ' throws if a named entry is missing or is not a ClsITY012.
                AddHandler CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next intCnt

            ctlCheck = New ClsITY012
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    AddHandler ctlControll.TextChanged, AddressOf numDetail_TextChanged
                    AddHandler ctlControll.Leave, AddressOf numDetail_Leave
                End If
            Next

            ' Every plain ComboBox in grpDetail shares one SelectedIndexChanged handler, and every
            ' Button below shares one Click handler, so the sender is what identifies the control.
            ctlCheck = New ComboBox
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    AddHandler CType(ctlControll, ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            ctlCheck = New Button
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    AddHandler ctlControll.Click, AddressOf btnDetail_Click
                End If
            Next

            ' Detail text boxes of type ClsITY011 get both Leave and TextChanged handlers.
            ctlCheck = New ClsITY011
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    AddHandler ctlControll.Leave, AddressOf txtDetail_Leave
                    AddHandler ctlControll.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next

            '明細行多行対応
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else

            'デン処理事業所CD入力チェック
            RemoveHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
            ' This detach branch walks the same groups with the same type tests as the attach
            ' branch. Any control or handler added above needs a matching RemoveHandler here.
            RemoveHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged
            'ヘッダー制御処理
            RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            RemoveHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboKSeikyo_SelectedIndexChanged
            RemoveHandler cboStatus.SelectedIndexChanged, AddressOf cboStatus_SelectedIndexChanged
            RemoveHandler cboRenDen.KeyPress, AddressOf cboRenDen_KeyPress
            RemoveHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged
            RemoveHandler cboKJigyou.KeyPress, AddressOf cboKJigyou_KeyPress
            RemoveHandler cboKJigyou.SelectedIndexChanged, AddressOf cboKJigyou_SelectedIndexChanged
            RemoveHandler cboNounyu.SelectedIndexChanged, AddressOf cboNounyu_SelectedIndexChanged
            RemoveHandler cboSyukabi.SelectedIndexChanged, AddressOf cboSyukabi_SelectedIndexChanged

            ctlCheck = New ClsITY011
            For Each ctlControll In grpHeader.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    RemoveHandler ctlControll.TextChanged, AddressOf txtHeader_TextChanged
                    RemoveHandler ctlControll.Leave, AddressOf txtHeader_Leave
                End If
            Next

            RemoveHandler cboUnsoten.SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged

            '明細行処理
            For intCnt = 1 To 6
                RemoveHandler CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next intCnt

            ctlCheck = New ClsITY012
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    RemoveHandler ctlControll.TextChanged, AddressOf numDetail_TextChanged
                    RemoveHandler ctlControll.Leave, AddressOf numDetail_Leave
                End If
            Next

            ctlCheck = New ComboBox
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    RemoveHandler CType(ctlControll, ComboBox).SelectedIndexChanged, AddressOf cboDetail_SelectedIndexChanged
                End If
            Next

            ctlCheck = New Button
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    RemoveHandler ctlControll.Click, AddressOf btnDetail_Click
                End If
            Next

            ctlCheck = New ClsITY011
            For Each ctlControll In grpDetail.Controls
                If ctlControll.GetType Is ctlCheck.GetType Then
                    RemoveHandler ctlControll.Leave, AddressOf txtDetail_Leave
                    RemoveHandler ctlControll.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next

            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        End If


    End Sub

#End Region

#Region " フォームイベント "

    '------------------------------------------------------------------------------
    '　機能：終了時処理
    '　引数：なし
    '　戻値：なし
    '------------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Base OnClosing runs first, so Closing event subscribers see e before the prompt below
        ' may set Cancel.
        MyBase.OnClosing(e)

        '終了時変更チェック(最後に発注した以降で変更した場合)
        If blnChange Then
            ' The dialog title is the form caption up to its first "(", e.g. "Orders(edit)" gives
            ' "Orders". Choosing Cancel keeps the form open, while OK lets it close and the edits
            ' are not kept.
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Me.Text.Split("(")(0)) = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' After the form has closed, configuration data for "ITAP"/"ITA02" is dropped. An END
        ' entry is then written to the operation history with the current chain and vendor codes
        ' and names, its text being the form name followed by "終了".
        MyBase.OnClosed(e)

        'メニューに戻る時構成情報を削除する
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", "ITA02", c_STRMODCONF)

        '操作履歴を出力する
        ITZ99Z.p_ITZ09F.WriteOPHistory(FormMode.END, _
                                       ITZ99Z.p_strChainCD, _
                                       ITZ99Z.p_strChainNM, _
                                       ITZ99Z.p_strVenderCD, _
                                       ITZ99Z.p_strVenderNM, _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                       ITZ99Z.p_ITZ09C.GetFormName(Me) + "終了")

    End Sub

#End Region

#End Region

#Region " 入力値チェック処理 "

    '------------------------------------------------------------------------------
    '　機能：ヘッダー項目の入力チェック実行処理
    '　引数：なし
    '　戻値：True=入力値OK　False=入力値エラー
    '------------------------------------------------------------------------------
    Private Function LPblnCheckHeader() As Boolean

        ' Checks, in order, the ship date, the delivery date, and that the ship date is not after
        ' the delivery date. It returns False at the first invalid date without going further.
        ' Each valid date is written back to its text box in normalized form and stored in the
        ' work row, even if a later check fails.
        Dim blnOK As Boolean = True
        Dim sltErrCtl As New SortedList 'エラーコントロールコレクション
        Dim strBuff As String           'エラーラベル文字列バッファ
        Dim strLabelText As String      'エラーラベル文字列バッファ
        Dim drcBuff, drcDSBuff As DataRow
        Dim strCheckedDate As String    '⑳日付チェック終了値
        Dim strDateBuff As String       '⑳日付設定値

        ' Only the first row of each table is used, so both tables must hold at least one row or
        ' the indexing throws.
        drcBuff = drcDSHTemp(0)         '発注配送ワークデータ
        drcDSBuff = drcDSH(0)           '発注配送データ

        'エラーの初期化
        Call LPsubReleaseHeaderError()

        'エラーコントロールコレクションに登録し、エラーを画面に反映
        '日付チェック処理
        strCheckedDate = ITZ99Z.p_ITZ09B.CheckDateChange(txtSyukabi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
        ' CheckDateChange returns an empty string for an unusable date and otherwise the
        ' normalized text. It checks against the first table of the shared configuration data set.
        If strCheckedDate = String.Empty Then
            ITZ99Z.p_ITZ09C.SetCtlError(Me.txtSyukabi)
            ITZ99Z.p_ITZ09C.ShowMsgBox(92, "出荷日の入力が正しくありません", Me.Text)
            Return False
        Else
            txtSyukabi.Text = strCheckedDate
            ' Val reads the leading numeric part of the normalized text. The work row therefore
            ' gets the date as a number string, and the change test compares numbers rather than
            ' text.
            strDateBuff = CStr(Val(txtSyukabi.Text))
            ' Any difference from the stored row sets blnChange; nothing in this method sets it
            ' back to False.
            If drcDSBuff("DSH_SHU_DT") <> Val(txtSyukabi.Text) Then '変更チェック
                blnChange = True
            End If
            drcBuff("DSH_SHU_DT") = strDateBuff

            '日付チェック処理
            strCheckedDate = ITZ99Z.p_ITZ09B.CheckDateChange(txtNouhinbi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            ' Reached only when the ship date was valid. An invalid delivery date shows a message
            ' and returns False, but the ship date has already been written back and stored.
            If strCheckedDate = String.Empty Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "納品日の入力が正しくありません", Me.Text)
                Return False
            Else
                txtNouhinbi.Text = strCheckedDate
                strDateBuff = CStr(Val(txtNouhinbi.Text))
                If drcDSBuff("DSH_TNH_DT") <> Val(txtNouhinbi.Text) Then '変更チェック
                    blnChange = True
                End If
                drcBuff("DSH_TNH_DT") = strDateBuff

                '出荷日と納品日の大小関係をチェックする
                If Trim(txtSyukabi.Text) <> String.Empty Then
                    ' The comparison is on strings, so it matches date order when both normalized
                    ' values share the same fixed-width, largest-unit-first layout.
                    If txtSyukabi.Text > txtNouhinbi.Text Then
                        ' Both labels go into the message, but only txtSyukabi is marked as the
                        ' error control. SortedList keeps its keys sorted, so "txtNouhinbi" comes
                        ' before "txtSyukabi" and the delivery date label is listed first.
                        sltErrCtl.Add("txtSyukabi", lblSyukabi.Text)
                        sltErrCtl.Add("txtNouhinbi", lblNouhinbi.Text)
                        '出荷日にエラーを設定
                        ITZ99Z.p_ITZ09C.SetCtlError(Me.txtSyukabi)
                        blnOK = False
                    End If
                End If

                ' Each label gets a leading comma and Substring(1) drops the first one, e.g.
                ' labels A and B build ",A,B", which becomes "A,B".
                If Not blnOK Then
                    strBuff = String.Empty
                    For Each strLabelText In sltErrCtl.Values
                        strBuff = strBuff & "," & strLabelText
                    Next
                    If strBuff <> String.Empty Then
                        strBuff = "以下の項目で日付エラーが発生しました。" & vbNewLine & strBuff.Substring(1)
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, strBuff, Me.Text) '日付関連エラーがあればエラーメッセージを出力
                        txtSyukabi.Focus()
                    End If
                    Return blnOK
                Else
                    Return blnOK
                End If
            End If
        End If

    End Function

    '------------------------------------------------------------------------------
    '　機能：明細行項目の入力チェック実行処理
    '　引数：なし
    '　戻値：True=入力値OK　False=入力値エラー
    '------------------------------------------------------------------------------
    Private Function LPblnCheckDetail() As Boolean
        ' Validates each visible detail row of the six and puts focus on the first failing
        ' control, going row by row and then field by field. It then reports each error category
        ' in its own message box. Returns True when none of the checks that clear blnOK failed.
        Dim blnOK As Boolean = True     '結果返却フラグ
        Dim intCnt As Integer           '汎用カウンタ
        Dim sltReqErr, sltRondErr, sltTandanErr, sltTanTanErr, sltDateErr As New SortedList 'エラーコントロールコレクション
        Dim sltSeizouErr As New SortedList
        Dim colSeizouErr As New Collection
        Dim sltUkeireErr As New SortedList
        Dim colUkeireErr As New Collection
        Dim strCheckedDate As String    '⑳日付チェック終了値
        Dim strBuff As String           'エラーラベル文字列バッファ
        Dim strCurrentError As String   'エラーコントロールキー
        Dim strErrStock(6) As String    'エラーバッファ
        Dim blnForcus As Boolean        'フォーカスセットフラグ
        Dim txtSeizouErr As ClsITY011   '製造日入力エラー先頭コントロール
        Dim txtUkeireErr As ClsITY011   '製造日チェックエラー先頭コントロール

        ' blnForcus ensures that only the first failing control in check order gets focus; later
        ' failures are only recorded.
        blnForcus = False

        'エラーの初期化
        For intCnt = 1 To 6
            ' Error marks are cleared on all six rows before checking, so marks from an earlier
            ' run do not stay on rows that now pass. A row counts as visible by its txtShoCD box;
            ' hidden rows skip every check and are just cleared again.
            Call LPsubReleaseDetailError(intCnt)
        Next

        '明細行数分エラーチェック
        For intCnt = 1 To 6

            '---↓非表示の行については処理を行わない↓---
            If CType(clcDetail("txtShoCD" & intCnt.ToString), ClsITY011).Visible Then
                '■必須入力チェック
                '数量
                If Not LPblnCheckInput(clcDetail("numSuryo" & intCnt.ToString), True, True) Then
                    If Not blnForcus Then
                        CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).Focus()
                        blnForcus = True
                    End If
                    ' Each key joins a field name and a row number, so each SortedList gets any
                    ' key at most once per run and Add never meets a duplicate. The value is the
                    ' column label shown in the message.
                    sltReqErr.Add("numSuryo" & intCnt.ToString, lblSuryo.Text)
                    blnOK = False
                End If
                '数量ＤＳＳ
                If Not LPblnCheckDSS(clcDetail("numSuryo" & intCnt.ToString)) Then
                    If Not blnForcus Then
                        CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).Focus()
                        blnForcus = True
                    End If
                    sltRondErr.Add("numSuryo" & intCnt.ToString, lblSuryo.Text)
                    blnOK = False
                End If
                '事由
                If Not LPblnCheckInput(clcDetail("cboReason" & intCnt.ToString), False, False) Then
                    If Not blnForcus Then
                        CType(clcDetail("cboReason" & intCnt.ToString), ComboBox).Focus()
                        blnForcus = True
                    End If
                    sltReqErr.Add("cboReason" & intCnt.ToString, lblReason.Text)
                    blnOK = False
                End If

                '■端数エラーチェック
                '導入区分によって数量を変更
                If CDbl(CType(clcDetail("txtHTKKbn" & intCnt.ToString), ClsITY011).Text) <> 1 Then
                    '数量
                    If Not LPblnCheckRound("numSuryo", clcDetail("numSuryo" & intCnt.ToString), 2) Then
                        ' This quantity fraction check uses mode 2 and runs only when the row's
                        ' txtHTKKbn value is not 1. CDbl throws if that box is empty or not
                        ' numeric. Its errors go to sltTanTanErr, which is reported in the second
                        ' message.
                        If Not blnForcus Then
                            CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).Focus()
                            blnForcus = True
                        End If
                        sltTanTanErr.Add("numSuryo" & intCnt.ToString, lblSuryo.Text)
                        blnOK = False
                    End If
                End If
                'タニ数
                If Not LPblnCheckRound("numTanisu", clcDetail("numTanisu" & intCnt.ToString), 1) Then
                    ' Unit count, unit cost and cost amount use mode 1 and feed sltTandanErr,
                    ' which is reported in the third message.
                    If Not blnForcus Then
                        CType(clcDetail("numTanisu" & intCnt.ToString), ClsITY012).Focus()
                        blnForcus = True
                    End If
                    sltTandanErr.Add("numTanisu" & intCnt.ToString, lblTanisu.Text)
                    blnOK = False
                End If
                '原単価
                If Not LPblnCheckRound("numGentan", clcDetail("numGentan" & intCnt.ToString), 1) Then
                    If Not blnForcus Then
                        CType(clcDetail("numGentan" & intCnt.ToString), ClsITY012).Focus()
                        blnForcus = True
                    End If
                    sltTandanErr.Add("numGentan" & intCnt.ToString, lblGentan.Text)
                    blnOK = False
                End If
                '原金額
                If Not LPblnCheckRound("numGenkin", clcDetail("numGenkin" & intCnt.ToString), 1) Then
                    If Not blnForcus Then
                        CType(clcDetail("numGenkin" & intCnt.ToString), ClsITY012).Focus()
                        blnForcus = True
                    End If
                    sltTandanErr.Add("numGenkin" & intCnt.ToString, lblGenkin.Text)
                    blnOK = False
                End If

                '■製造日詳細入力関連チェック
                If Not CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011).ReadOnly Then

                    '必須入力チェック
                    If Not LPblnCheckInput(clcDetail("txtSeizoubi" & intCnt.ToString), False, True) Then
                        ' These checks run only when the row's txtSeizoubi box is editable. A
                        ' missing value records the first such box, and records the box and its
                        ' label in sltSeizouErr and colSeizouErr.
                        If txtSeizouErr Is Nothing Then
                            txtSeizouErr = CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011)
                        End If
                        sltSeizouErr.Add("txtSeizoubi" & intCnt.ToString, lblSeizoubi1.Text)

                        colSeizouErr.Add(CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011), , , )
                    Else
                        '日付チェック
                        strCheckedDate = ITZ99Z.p_ITZ09B.CheckDateChange(CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011).Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        ' An empty result counts as a date error only when the box holds text, so
                        ' a blank box falls through to the else branch.
                        If strCheckedDate = String.Empty And CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011).Text <> strCheckedDate Then
                            If Not blnForcus Then
                                CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011).Focus()
                                blnForcus = True
                            End If
                            ITZ99Z.p_ITZ09C.SetCtlError(CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011))
                            sltDateErr.Add("txtSeizoubi" & intCnt.ToString, lblSeizoubi1.Text)
                            blnOK = False
                        Else
                            ' The normalized date is written back before LPblnCheckSeiDate
                            ' compares it with the row's txtUkeire box. Failures are gathered in
                            ' sltUkeireErr and colUkeireErr, and the first failing box is kept.
                            CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011).Text = strCheckedDate
                            '製造日チェック
                            If Not LPblnCheckSeiDate(clcDetail("txtSeizoubi" & intCnt.ToString), clcDetail("txtUkeire" & intCnt.ToString)) Then
                                If txtUkeireErr Is Nothing Then
                                    txtUkeireErr = CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011)
                                End If
                                sltUkeireErr.Add("txtSeizoubi" & intCnt.ToString, lblSeizoubi1.Text)

                                colUkeireErr.Add(CType(clcDetail("txtSeizoubi" & intCnt.ToString), ClsITY011), , , )
                            End If
                        End If
                    End If

                End If
            Else
                'エラーの初期化
                LPsubReleaseDetailError(intCnt)
            End If
        Next

        'エラーデータの作成
        If Not blnOK Then

            '■必須項目エラーがあった場合の表示処理
            strBuff = String.Empty   'パック用変数の初期化
            '行単位表示用バッファの初期化
            strErrStock = New String(6) {}
            ' New String(6) {} gives seven slots, indexes 0 to 6, and is reset for each category.
            ' Each key's display index minus one picks the slot, and labels for the same row are
            ' joined with commas. Because keys are sorted, a row 2 with both errors holds ",reason
            ' label,quantity label", since "cboReason2" sorts before "numSuryo2".
            For Each strCurrentError In sltReqErr.Keys
                strErrStock(LPintGetDisplayIndex(strCurrentError) - 1) &= "," & sltReqErr(strCurrentError)
            Next

            '項目名の設定
            For intCnt = 0 To strErrStock.GetUpperBound(0)
                If strErrStock(intCnt) <> String.Empty Then
                    ' Each non-empty slot becomes a new line with the row number in full-width
                    ' digits plus "行目:". For example, slot 1 gives "２行目:" followed by the labels
                    ' without their leading comma.
                    strBuff &= vbNewLine & StrConv((intCnt + 1).ToString, VbStrConv.Wide) _
                               & "行目:" & strErrStock(intCnt).Substring(1)
                End If
            Next
            If strBuff <> String.Empty Then
                strBuff = "以下の項目で必須入力エラーが発生しました。" & strBuff
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strBuff, Me.Text) '必須関連エラーがあればエラーメッセージを出力
            End If

            '■不定貫エラーがあった場合の表示処理
            strBuff = String.Empty
            '行単位表示用バッファの初期化
            strErrStock = New String(6) {}
            ' Same row grouping, here for the quantity fraction errors in sltTanTanErr.
            For Each strCurrentError In sltTanTanErr.Keys
                strErrStock(LPintGetDisplayIndex(strCurrentError) - 1) &= "," & sltTanTanErr(strCurrentError)
            Next

            '項目名の設定
            For intCnt = 0 To strErrStock.GetUpperBound(0)
                If strErrStock(intCnt) <> String.Empty Then
                    strBuff &= vbNewLine & StrConv((intCnt + 1).ToString, VbStrConv.Wide) _
                               & "行目:" & strErrStock(intCnt).Substring(1)
                End If
            Next
            If strBuff <> String.Empty Then
                strBuff = "以下の項目で不定貫エラーが発生しました。" & strBuff
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strBuff, Me.Text) '不定貫関連エラーがあればエラーメッセージを出力
            End If

            '■端数エラーがあった場合の表示処理
            strBuff = String.Empty
            '行単位表示用バッファの初期化
            strErrStock = New String(6) {}
            ' Same grouping for sltTandanErr, filled by the unit count, unit cost and amount
            ' checks.
            For Each strCurrentError In sltTandanErr.Keys
                strErrStock(LPintGetDisplayIndex(strCurrentError) - 1) &= "," & sltTandanErr(strCurrentError)
            Next

            '項目名の設定
            For intCnt = 0 To strErrStock.GetUpperBound(0)
                If strErrStock(intCnt) <> String.Empty Then
                    strBuff &= vbNewLine & StrConv((intCnt + 1).ToString, VbStrConv.Wide) _
                               & "行目:" & strErrStock(intCnt).Substring(1)
                End If
            Next
            If strBuff <> String.Empty Then
                strBuff = "以下の項目で端数エラーが発生しました。" & strBuff
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strBuff, Me.Text) '端数関連エラーがあればエラーメッセージを出力
            End If

            '■日付関連エラーがあった場合の表示処理
            strBuff = String.Empty
            ' Date errors from unreadable manufacture dates. Unlike the other categories, the
            ' heading is followed by a new line and the buffer's first character is dropped.
            strErrStock = New String(6) {}
            For Each strCurrentError In sltDateErr.Keys
                strErrStock(LPintGetDisplayIndex(strCurrentError) - 1) &= "," & sltDateErr(strCurrentError)
            Next
            For intCnt = 0 To strErrStock.GetUpperBound(0)
                If strErrStock(intCnt) <> String.Empty Then
                    strBuff &= vbNewLine & StrConv((intCnt + 1).ToString, VbStrConv.Wide) _
                               & "行目:" & strErrStock(intCnt).Substring(1)
                End If
            Next
            If strBuff <> String.Empty Then
                strBuff = "以下の項目で日付エラーが発生しました。" & vbNewLine & strBuff.Substring(1)
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strBuff, Me.Text) '日付関連エラーがあればエラーメッセージを出力
            End If

            '■製造日詳細入力関連エラー
            strBuff = String.Empty
            '行単位表示用バッファの初期化
            strErrStock = New String(6) {}
            ' Although its heading names manufacture-date input, this message lists sltRondErr,
            ' which the quantity LPblnCheckDSS check fills.
            For Each strCurrentError In sltRondErr.Keys
                strErrStock(LPintGetDisplayIndex(strCurrentError) - 1) &= "," & sltRondErr(strCurrentError)
            Next

            '項目名の設定
            For intCnt = 0 To strErrStock.GetUpperBound(0)
                If strErrStock(intCnt) <> String.Empty Then
                    strBuff &= vbNewLine & StrConv((intCnt + 1).ToString, VbStrConv.Wide) _
                               & "行目:" & strErrStock(intCnt).Substring(1)
                End If
            Next
            If strBuff <> String.Empty Then
                strBuff = "以下の項目で製造日詳細入力関連エラーが発生しました。" & strBuff
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strBuff, Me.Text) '製造日詳細入力関連エラーがあればエラーメッセージを出力
            End If

            ' Up to five message boxes may appear, in the order above, before False is returned;
            ' each shows only if its category has entries.
            Return False
        Else
            Return True
        End If

    End Function

#End Region

End Class

' Drives a form that creates, updates or deletes ASN data for one chain, vendor, delivery date,
' department and class key, chosen through the cascading combos cboNOU_DT, cboMSE and cboBUMON.
' Clicking a processing radio button reloads the date list, from ITTDNH for new work or from
' ITTNHH for update and delete. Each date or department choice then refills the next combo from
' the same table. The execute button stamps strNow, checks for an existing unsent ASN with
' NHH_KeyCheck, hands off to the insert, update or delete routine and resets the form. The scroll
' and radio handlers detach and reattach their events through LPsubSetEvent around each redisplay,
' so a redisplay does not re-enter them.
Option Strict Off
Option Explicit On

Imports ITYP

Partial Public Class ClsITOPIP011 : Inherits System.Windows.Forms.Form
#Region "追加メソッド"
    ''' <summary>
    ''' 納品ヘッダのステータス更新日時を更新する
    ''' </summary>
    ''' <param name="DelMod">削除モードフラグ（１の場合、ステータス更新日時をクリアする）</param>
    ''' <returns>Boolean（True:更新成功、False:更新失敗）</returns>
    ''' <remarks></remarks>
    Private Function strSQLUpdStatus(Optional ByVal DelMod As Integer = 0) As Boolean
        ' The update runs in its own transaction on ITZ99Z.p_ITZ09D. A False from Execute rolls it
        ' back and returns False; otherwise it is committed and the method returns True.
        Try
            ITZ99Z.p_ITZ09D.BeginTrans()

            Dim strSQLWork As String = " UPDATE ITTDNH SET "

            ' Clearing wins when either the delete radio button is on or the caller passes DelMod
            ' = 1. Otherwise strNow is written, which the execute button sets before any database
            ' routine runs.
            If rboDelete.Checked = True Or DelMod = 1 Then
                strSQLWork &= "DNH_SHK_DT = NULL" 'ステータス更新日
            Else
                strSQLWork &= "DNH_SHK_DT = '" & strNow & "'" 'ステータス更新日
            End If

            strSQLWork &= " WHERE "
            ' The same chain, vendor, date, department and class filters appear in NHH_KeyCheck
            ' and the combo queries, so the update targets the key picked in the three combos.
            strSQLWork = strSQLWork & " DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"               '社コード：チェーンマスタ．チェーン
            strSQLWork = strSQLWork & " AND DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"          '取引先コード：ベンダマスタ．ベンダ
            ' The date combo holds text such as 2001/06/29. Splitting on / gives 2001, 06 and 29,
            ' which LPstrDateNum joins into 20010629, written unquoted so it compares as a number.
            Dim stWork() As String = cboNOU_DT.Text.Split(New Char() {CChar("/")})                      '納品日：コンボボックス「伝票日付」の分解文字列
            strSQLWork = strSQLWork & " AND DNH_TNH_DT = " & LPstrDateNum(stWork) & vbCrLf '納品日
            ' Doubling single quotes keeps department and class text inside its SQL literal; the
            ' chain and vendor codes above are inserted as they stand.
            strSQLWork = strSQLWork & " AND DNH_MSE_CD = '" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf       '部門
            strSQLWork = strSQLWork & " AND DNH_BUN_CD = '" & Replace(Trim(cboBUMON.Text), "'", "''") & "'" & vbCrLf     '分類
            ' Rows whose DNH_SHS_DT is already set are left unchanged by this update.
            strSQLWork += " AND DNH_SHS_DT IS NULL " & vbCrLf                                  '2001/06/29 add
            '実行
            If Not ITZ99Z.p_ITZ09D.Execute(strSQLWork) Then
                ITZ99Z.p_ITZ09D.RollbackTrans()

                Return False
            End If

            ITZ99Z.p_ITZ09D.CommitTrans()

        Catch ex As Exception

            ex.Message.ToString()
            ' Any exception, including one from LPstrDateNum on malformed date text, ends in this
            ' message and a False result.
            ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_LimitErr, "ステータス更新エラー", Me.Text)
            Return False

        End Try

        Return True
    End Function

    ''' <summary>
    ''' Looks for ITTNHH rows on the selected key whose ASNK date is set and whose ASNS date is
    ''' still empty, and returns True only when there are none. In new mode the execute button reads
    ''' False as an existing created ASN that must be deleted first.
    ''' </summary>
    Private Function NHH_KeyCheck() As Boolean

        Dim strSql As String
        Dim intCnt As Integer = 0

        strSql = " SELECT NHH_KEY_DATE FROM ITTNHH"

        strSql = strSql & " WHERE "
        strSql = strSql & " NHH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"                    '社コード：チェーンマスタ．チェーン
        strSql = strSql & " AND NHH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"               '取引先コード：ベンダマスタ．ベンダ
        Dim stWork() As String = cboNOU_DT.Text.Split(New Char() {CChar("/")})               '納品日：コンボボックス「伝票日付」の分解文字列
        strSql = strSql & " AND NHH_NOU_DT = " & LPstrDateNum(stWork) & vbCrLf '納品日
        strSql = strSql & " AND NHH_MSE_CD = '" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf  '部門
        strSql = strSql & " AND NHH_BUN_CD = '" & Replace(Trim(cboBUMON.Text), "'", "''") & "'" & vbCrLf  '分類
        strSql = strSql & " AND NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSql = strSql & " AND NHH_ASNS_DT IS NULL " & vbCrLf

        With ITZ99Z.p_ITZ09D
            ' Each row read increments the count and overwrites strKEY_DT, so after two rows
            ' strKEY_DT holds the second row's NHH_KEY_DATE. When OpenReader fails, the count
            ' stays 0 and the method reports no existing data.
            If .OpenReader(.p_oleRdr, strSql) Then
                While .p_oleRdr.Read

                    intCnt += 1

                    strKEY_DT = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, 0)
                End While
            End If
            .p_oleRdr.Close()
        End With

        If intCnt <> 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' 分解した納品日を数値文字列に変換する
    ''' </summary>
    Private Function LPstrDateNum(ByVal stWork() As String) As String
        ' NumberStyles.None accepts digits only, so a part with a sign, space or letter, or text
        ' with fewer than three parts, throws instead of producing a number. Going through Long
        ' drops leading zeros and gives invariant digits, e.g. 2001, 06, 29 becomes 20010629.
        Return Long.Parse(stWork(0) & stWork(1) & stWork(2), _
                          Globalization.NumberStyles.None, _
                          Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Formの初期化を行う
    ''' </summary>
    Private Sub LPsubInitForm()

        Dim objItem As Control
        Dim objWork As Control

        '項目クリア
        For d_Idx As Integer = 1 To c_INTMAXDETAIL
            ' Every name listed here must exist in clcDetail for each row from 1 to c_INTMAXDETAIL
            ' and be of the cast type, otherwise the cast fails.
            CType(clcDetail("txtDenNO" & d_Idx.ToString), ClsITY011).Visible = False          '伝票No
            CType(clcDetail("txtGyoNo" & d_Idx.ToString), ClsITY011).Visible = False          '行No
            CType(clcDetail("txtJANCD" & d_Idx.ToString), ClsITY011).Visible = False          'JANCD
            CType(clcDetail("numHatTani" & d_Idx.ToString), ClsITY012).Visible = False         '発注単位
            CType(clcDetail("numHtnSU" & d_Idx.ToString), ClsITY012).Visible = False           '発注数
            CType(clcDetail("numSU" & d_Idx.ToString), ClsITY012).Visible = False              '数量
            CType(clcDetail("numSyk_SU" & d_Idx.ToString), ClsITY012).Visible = False          '出荷数
            CType(clcDetail("numGenTan" & d_Idx.ToString), ClsITY012).Visible = False          '原単価
            CType(clcDetail("numBaiTan" & d_Idx.ToString), ClsITY012).Visible = False          '売単価
            CType(clcDetail("numKpnSu" & d_Idx.ToString), ClsITY012).Visible = False           '確定数（厚木数）
            CType(clcDetail("txtKpnRiyu" & d_Idx.ToString), ClsITY011).Visible = False         '数量確定理由コード

            ctlVScrollBar.Visible = False
        Next

        ' Each sweep compares exact runtime types against a throwaway instance. Only controls of
        ' exactly ClsITY011, ClsITY012, ComboBox or DateTimePicker that sit directly in grpDetail
        ' are reset; controls in nested containers are not reached.
        objWork = New ClsITY011()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, ClsITY011).Text = String.Empty
            End If
        Next

        objWork = New ClsITY012()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, ClsITY012).ValueText = 0
            End If
        Next

        objWork = New ComboBox()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, ComboBox).SelectedIndex = -1
            End If
        Next

        objWork = New DateTimePicker()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                ' Date pickers inside grpDetail return to today's date at midnight, while the
                ' shipping-date picker below takes the current time through Now.
                CType(objItem, DateTimePicker).Value = Date.Today
            End If
        Next

        rboMEI_ALL.Checked = True

        'ScrollBarの設定
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ' If the value was not already 1, this raises ValueChanged, and ctlVScrollBar_ValueChanged
        ' runs while its handler is attached.
        ctlVScrollBar.Value = 1
        '納品時間抽出
        txtNOU_TIME.Text = "0"

        '出荷日以降初期値挿入
        dtpSyukkabi.Value = Now
        numCase_SU.ValueText = 0
        txtSyukkaTime.Text = "0"
        numHako_SU.ValueText = 0
        numTATE.ValueText = 0
        numYOKO.ValueText = 0
        numHIGH.ValueText = 0
        numCase_JR.ValueText = 0

        ' Setting Checked in code raises CheckedChanged but not Click, so rboSyori_Checked does
        ' not run; the call below loads the new-mode date list directly.
        rboNew.Checked = True

        LPblnNoucboDate(0)

    End Sub

    ''' <summary>
    ''' 初期化処理(手書分）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPsubInitSJList()


        ' Resets a second detail layout with print checkbox, slip class, inspection date, amount,
        ' tax and billing-class columns. Unlike LPsubInitForm, it also hides every PictureBox in
        ' grpDetail and leaves the header fields, radio buttons and date combo untouched.
        Dim objItem As Control
        Dim objWork As Control

        For i_Idx As Integer = 1 To c_INTMAXDETAIL

            CType(clcDetail("ChkPrint" & i_Idx.ToString), CheckBox).Visible = False     '確定チェック
            CType(clcDetail("txtDenNO" & i_Idx.ToString), ClsITY011).Visible = False          '伝票No
            CType(clcDetail("txtDenKbn" & i_Idx.ToString), ClsITY011).Visible = False          '伝票区分
            CType(clcDetail("txtKenDT" & i_Idx.ToString), ClsITY011).Visible = False           '検収日
            CType(clcDetail("txtKin" & i_Idx.ToString), ClsITY012).Visible = False             '金額
            CType(clcDetail("txtTax" & i_Idx.ToString), ClsITY012).Visible = False             '消費税
            CType(clcDetail("cboSeiKbn" & i_Idx.ToString), ComboBox).Visible = False      '請求区分

            ctlVScrollBar.Visible = False
        Next

        objWork = New ClsITY011()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, ClsITY011).Text = String.Empty
            End If
        Next

        objWork = New ClsITY012()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, ClsITY012).ValueText = 0
            End If
        Next

        objWork = New ComboBox()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, ComboBox).SelectedIndex = -1
            End If
        Next

        objWork = New DateTimePicker()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, DateTimePicker).Value = Date.Today
            End If
        Next

        objWork = New PictureBox()
        For Each objItem In grpDetail.Controls
            If objItem.GetType Is objWork.GetType Then
                CType(objItem, PictureBox).Visible = False
            End If
        Next

        'ScrollBarの設定
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1

    End Sub

    ''' <summary>
    ''' 処理方法、対象データのRadioButtonのクリックイベントの追加
    ''' および発生を防ぐためのメソッド
    ''' </summary>
    ''' <param name="blnOn">FalseでRadioButtonのクリックイベントを
    ''' 削除、TrueでRadioButtonのクリックイベントを追加</param>
    ''' <remarks>処理方法・対象データのRadioButtonを表示制御する場合に
    ''' 呼び出す事により、本来の表示制御以外のイベントが起こらないように
    ''' する為のメソッド
    ''' </remarks>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        ' Calls must come in False-then-True pairs. Each True adds one more subscription, so a
        ' True without a matching False makes an event run its handler twice. RemoveHandler on a
        ' handler that is not attached does nothing.
        Dim objItem As Control
        Dim objWork As Control

        If blnOn = False Then

            '処理方法
            For Each objItem In clcSyori
                ' Every member of clcSyori is cast to RadioButton without a type check, so that
                ' collection must hold radio buttons only.
                RemoveHandler CType(objItem, RadioButton).Click, AddressOf rboSyori_Checked
            Next

            '対象データ
            objWork = New RadioButton()
            ' clcDetail mixes control types, so only items whose type is exactly RadioButton are
            ' detached here and reattached below.
            For Each objItem In clcDetail
                If objItem.GetType() Is objWork.GetType() Then
                    RemoveHandler CType(objItem, RadioButton).Click, AddressOf rboTarGetData_Checked
                End If
            Next
            '処理終了

            'ScrollBarのValueChangedイベントの解除
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
            '処理終了

        Else

            '処理方法
            For Each objItem In clcSyori
                AddHandler CType(objItem, RadioButton).Click, AddressOf rboSyori_Checked
            Next

            '対象データ
            Try
                objWork = New RadioButton()
                For Each objItem In clcDetail
                    If objItem.GetType() Is objWork.GetType() Then
                        AddHandler CType(objItem, RadioButton).Click, AddressOf rboTarGetData_Checked
                    End If
                Next

            Catch exc As Exception

                ' A failure while attaching the detail handlers is shown as raw exception text,
                ' and the scroll bar handler is still re-added after it.
                MsgBox(exc.ToString)

            End Try
            '処理終了

            'ScrollBarのValueChangedイベントの発生
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
            '処理終了

        End If
    End Sub
#End Region

#Region "Eventプロシージャ"
    ''********************************************
    ''*  処理名　：ToolBarClick時のイベントプロシージャ              *
    ''*  機能　　：選択ボタンを集約して判断する                  *
    ''*  注意　　：     　　　　                               *
    ''*  備考　　：                                           *
    ''********************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                      Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ' Both toolbars share this handler and are told apart by control name. On the main toolbar
        ' the button's position picks the action, so reordering buttons changes behaviour;
        ' positions other than 0, 1 and 3 do nothing here.
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"      '終了ボタン選択時
                Me.Close()

            Case "ctlToolBar"           'ペイントタブ時
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    Case 0  '取消ボタン ==================================================================

                        'データが変更されている場合、メッセージを表示する
                        If blnChange = True Then

                            ' Only blnChange decides whether to ask. Answering No keeps the
                            ' current entries and skips the reset.
                            If MsgBox("データ編集中です。データは反映されませんがよろしいですか？", _
                                       MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No _
                                Then
                                Exit Sub
                            End If

                        End If

                        LPsubInitForm()
                        LPblnChangeMode(0, 0)

                    Case 1  '検索ボタン ==================================================================
                        ' The change flag is cleared before validation, so a search that fails
                        ' LPblnSelectCheck still discards the edited state.
                        blnChange = False

                        If LPblnSelectCheck() = False Then
                            Exit Sub
                        End If

                        ' A successful read is displayed and a failed read resets the form;
                        ' LPblnChangeMode(1, 0) runs in both cases.
                        If LPReadDB() Then
                            LPblnDisplay(False)
                        Else
                            LPsubInitForm()
                        End If

                        LPblnChangeMode(1, 0)

                    Case 3  '実行ボタン ==================================================================
                        'ステータス更新日に使われる現在時刻を取得
                        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
                        Else
                            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
                        End If


                        ' An empty drcDNHMWork stops the run here, before any mode branch and
                        ' before the form reset.
                        If (drcDNHMWork.Count = 0) Then
                            ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_DBNoDataErr, "該当データは存在しません。", Me.Text)
                            Exit Sub
                        End If

                        ' In new mode, an existing unsent ASN for the key (NHH_KeyCheck False)
                        ' turns the run into a deletion offer. After deleting, the user must press
                        ' execute again, because this pass inserts nothing.
                        If rboNew.Checked AndAlso NHH_KeyCheck() = False Then   '新規の場合に発注ヘッダデータでチェック

                            If MsgBox("ASNデータ対象のキーに対して、[ASN作成済]のデータが既に存在します。" & ControlChars.CrLf & _
                                             "新規作成を行うには、既存データを削除する必要があります。" & ControlChars.CrLf & _
                                             ControlChars.CrLf & _
                                             "削除を行いますか", _
                                        MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Me.Text) = MsgBoxResult.No Then

                                Exit Sub
                            End If

                            ' The Boolean result only picks which message is shown; the form is
                            ' reset afterwards either way.
                            If (LPDelDB_ForRptData()) Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_CompDel, "該当ASNデータを削除しました。" & ControlChars.CrLf & _
                                      "再度該当のキーのASNデータ作成を行って下さい。", Me.Text)
                            Else
                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_LimitErr, "ASNデータ削除に失敗しました。", Me.Text)
                            End If

                        ElseIf rboNew.Checked Then    '新規の場合

                            If MsgBox("この内容でASNデータを作成します。よろしいですか", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Me.Text) = MsgBoxResult.No Then

                                Exit Sub
                            End If

                            ' A failed insert reports through its False result only, and the form
                            ' is still cleared below, so the entered selection has to be made
                            ' again.
                            If Not LPblnInsertDB() Then

                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_LimitErr, "ASNデータ作成に失敗しました。", Me.Text)

                            Else

                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_CompDel, "該当ASNデータを作成しました。", Me.Text)

                            End If

                        ElseIf rboUpdate.Checked Then    '修正

                            If MsgBox("この内容でASNデータを修正します。よろしいですか", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Me.Text) = MsgBoxResult.No Then

                                Exit Sub
                            End If

                            If Not LPblnUpdateDB() Then

                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_LimitErr, "ASNデータ更新に失敗しました。", Me.Text)

                            Else

                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_CompDel, "該当ASNデータを更新しました。", Me.Text)

                            End If

                        Else    '削除

                            ' With neither new nor update checked, the run takes the delete path.
                            If MsgBox("該当のASNデータを削除します。よろしいですか", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, Me.Text) = MsgBoxResult.No Then

                                Exit Sub
                            End If

                            If Not LPblnDeleteDB() Then

                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_LimitErr, "ASNデータ削除に失敗しました。", Me.Text)

                            Else

                                ITZ99Z.p_ITZ09C.ShowMsgBox(MSGCD.ST_CompDel, "該当ASNデータを削除しました。", Me.Text)

                            End If

                        End If

                        'Display初期化
                        LPsubInitForm()
                        ' After a run that reaches this point, the form is cleared and set back to
                        ' mode 0, 0, and LPsubInitForm reloads the new-mode date list.
                        LPblnChangeMode(0, 0)
                End Select
        End Select

        ' Paths that leave through Exit Sub above return before this line.
        Me.Enabled = True

    End Sub

    ''********************************************
    ''*  処理名　：処理方法のRadioButtonクリック時のイベントプロシージャ              *
    ''*  機能　　：     　　                               *
    ''*  注意　　：データ入力不可                               *
    ''*  備考　　：                                           *
    ''********************************************
    Private Sub rboSyori_Checked(ByVal sender As Object, ByVal e As System.EventArgs)

        ' intSyoriMode records 0 for new, 1 for update and 2 for delete. Update and delete both
        ' take dates from ITTNHH rows with an ASNK date and no ASNS date, while new takes them
        ' from ITTDNH rows with no SHK, TEL or SHS date.
        If rboNew.Checked Then

            intSyoriMode = 0
            LPblnNoucboDate(0)

        ElseIf rboUpdate.Checked Then

            intSyoriMode = 1
            LPblnNoucboDate(1)

        Else

            intSyoriMode = 2
            LPblnNoucboDate(1)

        End If

    End Sub


    ''********************************************
    ''*  処理名　：対象データのRadioButtonクリック時のイベントプロシージャ              *
    ''*  機能　　：     　　                               *
    ''*  注意　　：データ入力不可                               *
    ''*  備考　　：                                           *
    ''********************************************
    Private Sub rboTarGetData_Checked(ByVal sender As Object, ByVal e As System.EventArgs)

        '全てのRadioButtonのClickイベントを解除
        LPsubSetEvent(False)

        ' Handlers are detached around the redisplay, so a radio click or scroll value change
        ' raised during it does not re-enter these handlers.
        LPblnDisplay(False)   '2001/08/15 add

        '全てのRadioButtonのClickイベントを設定
        LPsubSetEvent(True)

    End Sub

#Region " 納品日 cboNouDT_SelectedChanged "
    ''********************************************
    ''*  処理名　：納品日SelectedIndexChangedプロシージャ              *
    ''*  機能　　：選択時納品日をデータチェック　　                                
    ''*  注意　　：                                   *
    ''*  備考　　：                                           *
    ''********************************************
    Private Sub cboNouDT_SelectChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cboNOU_DT.SelectedIndexChanged
        ' This also runs when LPblnNoucboDate selects the first date, so choosing a processing
        ' mode fills the department list at once; only new mode reads ITTDNH.
        If rboNew.Checked Then
            Call SetCboMse(0)
        Else
            Call SetCboMse(1)
        End If
    End Sub
#End Region

#Region " 部門 cboMSE_SelectedChanged "
    ''********************************************
    ''*  処理名　：部門SelectedIndexChangedプロシージャ              *
    ''*  機能　　：選択時部門をデータチェック　　                                
    ''*  注意　　：                                   *
    ''*  備考　　：                                           *
    ''********************************************
    Private Sub cboMSE_SelectChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cboMSE.SelectedIndexChanged
        ' A department change refills the class list, filtered by both the chosen date and the
        ' chosen department.
        If Me.rboNew.Checked Then
            Call SetCboBumon(0)
        Else
            Call SetCboBumon(1)
        End If
    End Sub
#End Region

#Region "VScrollBarのValueChangedイベントプロシージャ"
    ''********************************************
    ''*  処理名　：VScrollBarのValueChangedイベントプロシージャ              *
    ''*  機能　　：Valueの変化により、clcDetailの複数の行を上下にスクロールする
    ''*  注意　　：                                   *
    ''*  備考　　：                                           *
    ''********************************************
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles ctlVScrollBar.ValueChanged


        ' P_strScrollFLG is "1" only while this redisplay runs and is emptied afterwards. The
        ' handlers are detached meanwhile, so a value change made during the redisplay does not
        ' call this method again.
        P_strScrollFLG = "1"
        ' A value of 0 is treated as row 1, so intStartRow is never below 1; a value of 5 starts
        ' the display at row 5.
        If ctlVScrollBar.Value = 0 Then  '2001/09/20 add
            intStartRow = 1              '2001/09/20 add
        Else                             '2001/09/20 add
            intStartRow = ctlVScrollBar.Value
        End If

        'すべてのRadioButtonのClickイベントを解除
        LPsubSetEvent(False)

        '伝票情報、発注情報をClassに表示
        LPblnDisplay(True)

        'すべてのRadioButtonのClickイベントを設定
        LPsubSetEvent(True)

        P_strScrollFLG = ""

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Clearing all three combos first means the date, department and class lists never keep
    ''' entries from the previous mode.
    ''' </summary>
    Private Sub LPblnNoucboDate(ByVal Mode As Integer)
        Dim strSel As String
        Dim strDate() As Object

        '初期化
        cboNOU_DT.Items.Clear()
        cboMSE.Items.Clear()
        cboBUMON.Items.Clear()

        Select Case Mode
            Case 0 '新規の場合

                ' strSel starts as Nothing, which & treats as empty, so the first &= begins the
                ' query. The date is reformatted in SQL from its digit form, e.g. 20010629 to
                ' 2001/06/29, which LPstrDateNum turns back into digits.
                strSel &= " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
                strSel &= " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
                strSel &= " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
                strSel &= " FROM ITTDNH " & vbCrLf
                strSel &= " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSel &= "  AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
                strSel &= "  AND ITTDNH.DNH_TNH_DT <> 0 "
                strSel &= "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
                strSel &= "  AND ITTDNH.DNH_TEL_DT IS NULL " & vbCrLf
                strSel &= "  AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
                strSel &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
                strSel &= "  AND ITTDNH.DNH_DEL_F = 0"

                strDate = Nothing
                ITZ99Z.p_ITZ09G.GetCboString(strDate, 0, strSel, True)
                ' An empty result returns with all three combos left empty and nothing selected.
                If strDate.GetLength(0) = 0 Then Exit Sub

            Case 1 '編集の場合
                strSel &= " SELECT DISTINCT Mid(ITTNHH.NHH_NOU_DT,1,4) & '/' &" & vbCrLf
                strSel &= " Mid(ITTNHH.NHH_NOU_DT,5,2) & '/' &" & vbCrLf
                strSel &= " Mid(ITTNHH.NHH_NOU_DT,7,2) as NOU_DT " & vbCrLf
                strSel &= " FROM ITTNHH " & vbCrLf
                strSel &= " WHERE ITTNHH.NHH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSel &= "  AND ITTNHH.NHH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
                strSel &= "  AND ITTNHH.NHH_NOU_DT IS NOT NULL " & vbCrLf
                strSel &= "  AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
                strSel &= "  AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
                strSel &= "  AND ITTNHH.NHH_DEL_F = 0"

                strDate = Nothing
                ITZ99Z.p_ITZ09G.GetCboString(strDate, 0, strSel, True)
                If strDate.GetLength(0) = 0 Then Exit Sub

        End Select

        cboNOU_DT.Items.AddRange(strDate.Clone)
        ' The first array element is dropped after copying, so only the later ones become choices.
        ' SetCboMse and SetCboBumon keep every element.
        cboNOU_DT.Items.RemoveAt(0)
        If cboNOU_DT.Items.Count = 0 Then
            cboNOU_DT.Text = ""
        Else
            ' Moving SelectedIndex from -1 to 0 raises SelectedIndexChanged, which fills cboMSE
            ' through SetCboMse before the texts below are blanked.
            cboNOU_DT.SelectedIndex = 0
        End If

        '部門、分類
        cboBUMON.Text = ""
        cboMSE.Text = ""

    End Sub

    ''' <summary>
    ''' Mode 0 lists departments from received ITTDNH rows (DNH_RCV_DT set) with SHK, TEL and SHS
    ''' dates empty. Mode 1 falls through the Select to the ITTNHH query after it, and any other
    ''' mode leaves both lists empty.
    ''' </summary>
    Private Sub SetCboMse(ByVal Mode As Integer)

        Dim strSel As String
        Dim strDate() As Object
        Dim stWork() As String

        '初期化
        cboMSE.Items.Clear()
        ' The class list is cleared too, since it depends on the department chosen here.
        cboBUMON.Items.Clear()

        Select Case Mode

            Case 0 '新規
                strSel = "SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" & vbCrLf
                strSel &= " FROM  ITTDNH" & vbCrLf
                strSel &= " WHERE  DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSel &= " AND    DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
                strSel &= " AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
                strSel &= " AND    DNH_TEL_DT IS NULL " & vbCrLf
                strSel &= " AND    DNH_SHK_DT IS NULL " & vbCrLf
                strSel &= " AND    DNH_SHS_DT IS NULL " & vbCrLf
                strSel &= " AND    DNH_DEL_F = 0" & vbCrLf

                ' cboNOU_DT must hold year/month/day text here; an empty date combo makes
                ' LPstrDateNum throw.
                stWork = cboNOU_DT.Text.Split(New Char() {CChar("/")})                      '納品日：コンボボックス「伝票日付」の分解文字列
                strSel &= " AND    DNH_TNH_DT = " & LPstrDateNum(stWork) & vbCrLf  '納品日

                strDate = Nothing
                ITZ99Z.p_ITZ09G.GetCboString(strDate, 0, strSel, True)
                If strDate.GetLength(0) = 0 Then Exit Sub

                cboMSE.Items.AddRange(strDate.Clone)
                Exit Sub
            Case 1 '修正

            Case Else : Exit Sub

        End Select

        '修正用
        strSel = " SELECT DISTINCT ITTNHH.NHH_MSE_CD " & vbCrLf
        strSel &= " FROM  ITTNHH " & vbCrLf
        strSel &= " WHERE ITTNHH.NHH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSel &= " AND   ITTNHH.NHH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSel &= " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSel &= " AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
        strSel &= " AND ITTNHH.NHH_DEL_F   = 0 " & vbCrLf

        stWork = cboNOU_DT.Text.Split(New Char() {CChar("/")})                      '納品日：コンボボックス「伝票日付」の分解文字列
        strSel &= " AND ITTNHH.NHH_NOU_DT = " & LPstrDateNum(stWork) & vbCrLf

        With ITZ99Z.p_ITZ09D
            ' The update path reads codes row by row with the reader instead of GetCboString, so
            ' no element is dropped. If OpenReader fails, the list stays empty.
            If .OpenReader(.p_oleRdr, strSel) Then
                While .p_oleRdr.Read
                    Dim strWork As String = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, 0)
                    cboMSE.Items.Add(strWork)
                End While
            End If
            .p_oleRdr.Close()
        End With

    End Sub

    ''' <summary>
    ''' Fills the class list for the chosen date and department with the same mode split as
    ''' SetCboMse: mode 0 from ITTDNH through GetCboString, mode 1 from ITTNHH through the reader.
    ''' </summary>
    Private Sub SetCboBumon(ByVal Mode As Integer)

        Dim strSel As String
        Dim strDate() As Object
        Dim stWork() As String

        '初期化
        cboBUMON.Items.Clear()

        Select Case Mode

            Case 0 '新規
                strSel = "SELECT DISTINCT DNH_BUN_CD" & vbCrLf
                strSel &= " FROM  ITTDNH" & vbCrLf
                strSel &= " WHERE  DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
                strSel &= " AND    DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
                strSel &= " AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
                strSel &= " AND    DNH_TEL_DT IS NULL " & vbCrLf
                strSel &= " AND    DNH_SHK_DT IS NULL " & vbCrLf
                strSel &= " AND    DNH_SHS_DT IS NULL " & vbCrLf
                strSel &= " AND    DNH_DEL_F = 0" & vbCrLf

                ' The department text is trimmed and has quotes doubled, so it must equal the
                ' stored DNH_MSE_CD for any class to be found.
                strSel &= " AND    DNH_MSE_CD = '" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
                stWork = cboNOU_DT.Text.Split(New Char() {CChar("/")})                      '納品日：コンボボックス「伝票日付」の分解文字列
                strSel &= " AND    DNH_TNH_DT = " & LPstrDateNum(stWork) & vbCrLf  '納品日

                strDate = Nothing
                ITZ99Z.p_ITZ09G.GetCboString(strDate, 0, strSel, True)
                If strDate.GetLength(0) = 0 Then Exit Sub

                cboBUMON.Items.AddRange(strDate.Clone)
                Exit Sub
            Case 1 '修正

            Case Else : Exit Sub

        End Select

        '修正用
        strSel = " SELECT DISTINCT ITTNHH.NHH_BUN_CD " & vbCrLf
        strSel &= " FROM  ITTNHH " & vbCrLf
        strSel &= " WHERE ITTNHH.NHH_SYA_CD  = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSel &= " AND   ITTNHH.NHH_TRI_CD  = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSel &= " AND ITTNHH.NHH_ASNK_DT IS NOT NULL " & vbCrLf
        strSel &= " AND ITTNHH.NHH_ASNS_DT IS NULL " & vbCrLf
        strSel &= " AND ITTNHH.NHH_DEL_F   = 0 " & vbCrLf

        ' Classes for update and delete come only from ITTNHH rows matching the chosen department
        ' and date, with an ASNK date and no ASNS date.
        strSel &= " AND ITTNHH.NHH_MSE_CD = '" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
        stWork = cboNOU_DT.Text.Split(New Char() {CChar("/")})                      '納品日：コンボボックス「伝票日付」の分解文字列
        strSel &= " AND ITTNHH.NHH_NOU_DT = " & LPstrDateNum(stWork) & vbCrLf

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSel) Then
                While .p_oleRdr.Read
                    Dim strWork As String = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, 0)
                    cboBUMON.Items.Add(strWork)
                End While
            End If
            .p_oleRdr.Close()
        End With

    End Sub

End Class

' Builds and edits the billing data for one store and one period, taken from the receiving slips,
' then writes it through ClsITOPF023 or previews it as a report. Several members share state:
' drcWork holds the slips added with btnNewSei and removed with btnDel, drcSJWork holds the
' billing rows shown in the detail grid, and intStartRow is the scroll offset that maps a grid row
' to a drcSJWork index. The header fields strMSECD, strKikanS and strKikanE are passed to the
' delete step. Each bulk redraw of the grid sits between LPsubSetEvent(False) and
' LPsubSetEvent(True), so filling the rows does not write values back into drcSJWork.
Imports System.Data
Imports ITZP.ClsITZ98E
Imports ITOP.ClsITO99Z

Partial Public Class ClsITOPF021
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '　機能：請求データ作成　入力機
    '　　　　請求書オンラインに送信するデータの作成を行う。（仕入ファイルにある請求対象データを読み込む。）
    '
    '　備考：
    '
    '　作成：98/07/22
    '　更新：'99/02/13
    '　　　：
    '************************************************************************************************

    '**'変数宣言

    '**'各クラスで必要な変数

    '仕入ヘッダファイル取得情報

    '************************************************************************************************
    '　機能：画面保持データ初期化処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub LPsubInitForm()

        '請求情報を初期化する
        Dim intCount As Integer
        ' Puts the whole screen back to its empty state: the detail rows, the header selections,
        ' the totals and the shared criteria fields. After this runs, the create and delete steps
        ' start from blank values.
        Dim objControl As Control
        Dim objType As Control
        '
        '選択チェックボックス
        For intCount = 1 To c_INTMAXDETAIL
            ' Row controls are looked up by name prefix plus row number (for example "txtKin3")
            ' from 1 to c_INTMAXDETAIL, so each prefix must exist for every row number or CType
            ' fails on a missing item.
            CType(clcDetail.Item("ChkPrint" & intCount.ToString), CheckBox).Visible = False
            '明細消す
            CType(clcDetail.Item("txtDenNO" & intCount.ToString), ITYP.ClsITY011).Visible = False               '仕入伝票番号
            CType(clcDetail.Item("txtDenKbn" & intCount.ToString), ITYP.ClsITY011).Visible = False              '仕入伝票区分
            CType(clcDetail.Item("txtKenDT" & intCount.ToString), ITYP.ClsITY011).Visible = False              '検収日
            CType(clcDetail.Item("txtKin" & intCount.ToString), ITYP.ClsITY012).Visible = False                '金額
            CType(clcDetail.Item("txtTax" & intCount.ToString), ITYP.ClsITY012).Visible = False                '税金額
            CType(clcDetail.Item("cboSeiKbn" & intCount.ToString), ComboBox).Visible = False                 '請求区分
            ctlVScrollBar.Visible = False                                      'スクロールバー
            '
        Next

        '画面上の情報消す
        objType = New ITYP.ClsITY011
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            ' The match is on the exact runtime type, so a control derived from ClsITY011 is not
            ' cleared here. The object created above serves only to supply that type for the
            ' comparison.
            If objControl.GetType Is objType.GetType Then
                CType(objControl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next
        objType = New ITYP.ClsITY012
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                ' Numeric ClsITY012 fields are reset through ValueText rather than Text. Check
                ' boxes are hidden in the loop above but are not unchecked anywhere in this
                ' method.
                CType(objControl, ITYP.ClsITY012).ValueText = 0
            End If
        Next
        objType = New System.Windows.Forms.ComboBox
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, ComboBox).SelectedIndex = -1
            End If
        Next
        objType = New System.Windows.Forms.DateTimePicker
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, DateTimePicker).Value = Date.Today
            End If
        Next
        objType = New System.Windows.Forms.PictureBox
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, PictureBox).Visible = False
            End If
        Next

        ' With Maximum and LargeChange both equal to c_INTMAXDETAIL, a WinForms scroll bar lets
        ' the user reach only Maximum − LargeChange + 1, which is 1 here, until another routine
        ' changes these values.
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ' If this actually changes the value, ValueChanged fires and ctlVScrollBar_ValueChanged
        ' redraws the rows through its Handles clause.
        ctlVScrollBar.Value = 1

        cboMse.Text = ""
        cboDenList.Items.Clear()
        cboDenList.Text = ""
        DenCount.ValueText = 0
        TTLKin.ValueText = 0
        TTLTax.ValueText = 0

        cboKenDTFrom.Items.Clear()
        cboKenDTFrom.Text = ""
        cboKenDTTo.Items.Clear()
        cboKenDTTo.Text = ""
        cboSDenNo.Items.Clear()
        cboSDenNo.Text = ""

        ' These shared criteria feed btnNewSei_Click and the delete step of the create button, so
        ' they must be cleared together with the visible combos.
        strKikanE = ""
        strKikanS = ""
        strMSECD = ""

        lngTTLDenCnt = 0
        dblTTLKin = 0
        dblTTLTax = 0

    End Sub

    '************************************************************************************************
    '　機能：請求内容表示部初期化処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub LPsubInitSJList()

        '請求情報を初期化する
        Dim intCount As Integer
        ' Does the same row and control reset as LPsubInitForm, but keeps the header selections,
        ' the shared criteria and the totals. btnSearch_Click uses it when no billing rows are
        ' found, so the user's search conditions stay on screen.
        Dim objControl As Control
        Dim objType As Control
        '
        '選択チェックボックス
        For intCount = 1 To c_INTMAXDETAIL
            CType(clcDetail.Item("ChkPrint" & intCount.ToString), CheckBox).Visible = False
            '明細消す
            CType(clcDetail.Item("txtDenNO" & intCount.ToString), ITYP.ClsITY011).Visible = False               '仕入伝票番号
            CType(clcDetail.Item("txtDenKbn" & intCount.ToString), ITYP.ClsITY011).Visible = False              '仕入伝票区分
            CType(clcDetail.Item("txtKenDT" & intCount.ToString), ITYP.ClsITY011).Visible = False              '検収日
            CType(clcDetail.Item("txtKin" & intCount.ToString), ITYP.ClsITY012).Visible = False                '金額
            CType(clcDetail.Item("txtTax" & intCount.ToString), ITYP.ClsITY012).Visible = False                '税金額
            CType(clcDetail.Item("cboSeiKbn" & intCount.ToString), ComboBox).Visible = False                 '請求区分
            ctlVScrollBar.Visible = False                                      'スクロールバー
            '
        Next

        '画面上の情報消す
        objType = New ITYP.ClsITY011
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next
        objType = New ITYP.ClsITY012
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, ITYP.ClsITY012).ValueText = 0
            End If
        Next
        objType = New System.Windows.Forms.ComboBox
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, ComboBox).SelectedIndex = -1
            End If
        Next
        objType = New System.Windows.Forms.DateTimePicker
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, DateTimePicker).Value = Date.Today
            End If
        Next
        objType = New System.Windows.Forms.PictureBox
        For Each objControl In grpDetail.Controls                               '未入力項目を初期化
            If objControl.GetType Is objType.GetType Then
                CType(objControl, PictureBox).Visible = False
            End If
        Next

        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1

    End Sub
    '************************************************************************************************
    '　機能：スクロールバー以外でイベントを取り込んでいるコントロールのイベントをセット
    '　　　：(明細部分)
    '　備考：
    '　作成：
    '　更新：98/11/29
    '************************************************************************************************
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        ' Attaches or detaches the per-row handlers and the scroll handler. AddHandler does not
        ' check for an existing subscription, so each True call must follow a False call, or each
        ' event would run its handler more than once.
        Dim i As Integer
        If blnOn Then
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
            For i = 1 To c_INTMAXDETAIL
                ' Every row's check box shares one handler, which works out its row from the
                ' sender's name. The combo and amount handlers below work the same way.
                AddHandler CType(clcDetail.Item("ChkPrint" & i.ToString), CheckBox).CheckedChanged, AddressOf ChkPrint1_CheckedChanged

            Next
            For i = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail.Item("cboSeiKbn" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboC_CheckedChanged
            Next
            For i = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail.Item("txtKin" & i.ToString), ITYP.ClsITY012).TextChanged, AddressOf txtC_CheckedChanged
            Next

        Else
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail.Item("ChkPrint" & i.ToString), CheckBox).CheckedChanged, AddressOf ChkPrint1_CheckedChanged
            Next
            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail.Item("cboSeiKbn" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboC_CheckedChanged
            Next
            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail.Item("txtKin" & i.ToString), ITYP.ClsITY012).TextChanged, AddressOf txtC_CheckedChanged
            Next
        End If
    End Sub

    '---------------------------------------------------------------------------------------------
    '　機能：期間から計上月を検索する
    '　説明：
    '　作成：
    '　備考：
    '　更新：
    '
    '---------------------------------------------------------------------------------------------
    Private Sub DTPsime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPsime.ValueChanged
        ' Derives the billing period from the closing date picked in DTPsime. The period ends on
        ' the 20th of the closing month and starts on the 20th of the month before.
        Dim lngRecordCnt As Integer
        Dim strYear As Integer
        Dim strMonth As Integer

        ' strSIMEDT holds the last text handled. An unchanged value returns early, and strSIMEDT
        ' is also used later as the closing date of new rows in btnNewSei_Click.
        If DTPsime.Text = strSIMEDT Then
            Exit Sub
        Else
            strSIMEDT = DTPsime.Text

        End If

        If DTPsime.Text = "" Then
            Exit Sub
        End If
        'DateTimePickerより計上日を取得する
        strYear = DTPsime.Text.Split("/")(0) '年
        strMonth = DTPsime.Text.Split("/")(1) '月
        lngRecordCnt = DTPsime.Text.Split("/")(2) '日

        ' For a closing date in month 1, the end becomes the 20th of month 1 and the start the
        ' 20th of month 12 of the previous year, because DateAdd rolls the year back.
        DTPKikanE.Value = CDate(CStr(strYear) & "/" & CStr(strMonth) & "/20")
        DTPKikanS.Value = DateAdd(DateInterval.Month, -1, CDate(CStr(strYear) & "/" & CStr(strMonth) & "/20"))

    End Sub
    '************************************************************************************************
    '　機能：ツールバークリック処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick, ctlToolBar2.ButtonClick

        Dim stwndPrev As Control
        Dim strFILENM As String
        Dim strSCHEMA As String
        Dim strSQL As String
        Dim intBtnIndex As Integer

        Dim objWork As String

        objWork = "" '20150415 生成で画面にフォーカスがいかないよう初期値をセット

        ' One handler serves three toolbars, so the sender's control Name chooses the branch.
        ' Every button on ctlToolBar_Exit closes the form.
        stwndPrev = sender
        Select Case stwndPrev.Name

            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                ' Only button indices 0, 2 and 4 of ctlToolBar do anything. Any other index falls
                ' through without action.
                intBtnIndex = ctlToolBar.Buttons.IndexOf(e.Button)

                Select Case intBtnIndex
                    Case 0  '新規作成
                        If blnChange Then   '編集中かどうか
                            If MsgBox("データ編集中です。編集中データを破棄してもよろしいですか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "請求データ作成") = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If
                        Try
                            ' Any exception while clearing, such as from a work object that is
                            ' Nothing, is swallowed so the mode change below still runs.
                            dsSJWork.Clear()
                            dtSJWork.Clear()
                            drcSJWork.Clear()
                        Catch
                        End Try
                        '新規作成モードへ
                        LPblnChangeMode(0, 0)
                    Case 2  '入力確定
                        '正常処理
                        blnChange = False
                        ' blnChange is reset before the check, so a failed start check also clears
                        ' the unsaved-edit flag. A positive result from LP_StartCheck stops the
                        ' confirm step.
                        If LP_StartCheck() > 0 Then
                            Exit Sub
                        Else

                        End If
                        Call MakeCboSKen()
                        Call LPblnSetSKHDataSet()
                        '読込（更新・削除）モードへ
                        LPblnChangeMode(1, 0)
                    Case 4  '作成確定
                        Dim objSJWork As ClsITOPF023
                        Dim bolSonzai As Boolean = False

                        ' With no slips added, the button deletes instead, but only when
                        ' intStartKensu is nonzero. Otherwise it reports that there is nothing to
                        ' create.
                        If drcWork.Count = 0 Then
                            If intStartKensu Then
                                If MsgBox("該当店舗・期間の請求データを削除します。よろしいですか？", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then
                                    MsgBox("作成処理はキャンセルされました", MsgBoxStyle.Information, Me.Text)
                                    Exit Sub
                                Else
                                    bolSonzai = True
                                End If
                            Else
                                MsgBox("作成するデータが追加されていません。", MsgBoxStyle.Exclamation, Me.Text)
                                Exit Sub
                            End If
                        Else
                            If MsgBox("伝票件数=" & drcWork.Count & "件" & vbCrLf & _
                            "請求データを作成いたします。よろしいですか？", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then
                                MsgBox("作成処理はキャンセルされました", MsgBoxStyle.Information, Me.Text)
                                Exit Sub
                            End If
                        End If
                        'データをセットする
                        objSJWork = New ClsITOPF023(ITZ99Z, ITO99Z)
                        If bolSonzai Then ' データが存在する場合、対象を削除する
                            ' The delete covers the store and period held in the shared fields,
                            ' not the values currently shown in the pickers.
                            If Not objSJWork.DeleteDB(strMSECD, strKikanS, strKikanE) Then
                                MsgBox("削除処理に失敗しました。(データセット作成失敗)", MsgBoxStyle.Exclamation, Me.Text)
                                Exit Sub
                            Else
                                MsgBox("対象店舗・期間の請求データの削除が完了しました。", MsgBoxStyle.Information, Me.Text)
                            End If
                        Else
                            ' Each failure exits before the form is cleared, so drcWork keeps its
                            ' slips and the user can retry.
                            If Not objSJWork.SetDRC2DR(drcWork) Then
                                MsgBox("作成処理に失敗しました。(データセット作成失敗)", MsgBoxStyle.Exclamation, Me.Text)
                                Exit Sub
                            End If
                            If Not objSJWork.InsertWork2DB(bolSonzai) Then
                                MsgBox("作成処理に失敗しました。(データ格納失敗)", MsgBoxStyle.Exclamation, Me.Text)
                                Exit Sub
                            Else
                                MsgBox("請求データ作成が完了しました。", MsgBoxStyle.Information, Me.Text)
                            End If
                        End If

                        'フォームデータの初期化
                        Try
                            ' Only after a successful write or delete are the work sets and the
                            ' screen cleared and the form returned to its initial mode.
                            dsSJWork.Clear()
                            dtSJWork.Clear()
                            drcSJWork.Clear()
                        Catch
                        End Try
                        '請求データ一覧初期化
                        Call LPsubInitForm()
                        '待機モードへ
                        LPblnChangeMode(0, 0)
                End Select

            Case "ctlToolBar2"  'プレビュー
                Dim strFLDNM As String
                Dim strWHERE As String

                ' Report definition name, used below to look up the report's schema file in the
                ' system configuration.
                strFLDNM = "RPTOPF001" '適時

                strWHERE = ""

                If Trim(cboMse.Text) <> String.Empty Then
                    '
                    If cboMse.Text.IndexOf(":") > 0 Then
                        ' Both branches take the text before the first ":". Text without ":"
                        ' yields the whole string. This also overwrites the shared strMSECD that
                        ' the delete step later uses.
                        strMSECD = cboMse.Text.Split(":")(0)
                    Else
                        strMSECD = cboMse.Text.Split(":")(0)
                    End If
                    ' Single quotes are doubled so a store code cannot end the SQL string literal
                    ' early.
                    strWHERE = strWHERE & " AND ITTSKH.SKH_MSE_CD ='" & Replace(strMSECD, "'", "''") & "' "
                End If
                Dim strKikanSSQL As String
                Dim strKikanESQL As String
                ' Period dates are taken from the pickers with "/" removed (for example 2015/07/20
                ' becomes 20150720) and placed into the SQL unquoted, as numbers.
                strKikanSSQL = DTPKikanS.Text.Replace("/", "")
                strKikanESQL = DTPKikanE.Text.Replace("/", "")
                strWHERE = strWHERE & " AND ITTSKH.SKH_KIKAN_ST = " & strKikanSSQL & " AND ITTSKH.SKH_KIKAN_ED = " & strKikanESQL

                strSQL = "select * "
                strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSHT ON ("
                strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSHT.SHT_SYA_CD) "
                strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSHT.SHT_TRI_CD) "
                strSQL = strSQL & " AND (ITTSKH.SKH_KIKAN_ST = ITTSHT.SHT_KIKAN_ST) "
                strSQL = strSQL & " AND (ITTSKH.SKH_KIKAN_ED = ITTSHT.SHT_KIKAN_ED) "
                strSQL = strSQL & " AND (ITTSKH.SKH_ADD_DT = ITTSHT.SHT_ADD_DT) "
                strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 "
                ' Rows are limited to the current vendor and chain codes from ITZ99Z and to rows
                ' whose SKH_DEL_F is 0. The left join keeps header rows that have no matching
                ' ITTSHT row.
                strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf

                strSQL = strSQL & strWHERE

                strSQL = strSQL & " order by ITTSKH.SKH_TRI_CD , ITTSKH.SKH_ADD_DT ,ITTSKH.SKH_KIKAN_ST,ITTSKH.SKH_KIKAN_ED, ITTSKH.SKH_SIME_DT , ITTSKH.SKH_MSE_CD ,ITTSKH.SKH_KEN_DT,ITTSKH.SKH_DEN_NO " & vbCrLf


                Dim ITOPF042 As New ClsITOPF042(ITZ99Z, ITO99Z)
                ITOPF042.KAKUNIN_flg = True

                Dim drcCONFINFO() As DataRow
                '帳票定義のレポートファイル、スキーマ名を所得
                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strFLDNM, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drcCONFINFO) Then

                    If Not IsDBNull(drcCONFINFO(0)("VALUE")) Then
                        strFILENM = drcCONFINFO(0)("VALUE")
                        strSCHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFILENM)
                    End If
                End If

                ' A False result is reported as "no data". The form stays enabled on this path.
                If ITOPF042.LPblnCreateDS(strSQL, strSCHEMA) = False Then
                    MsgBox("該当データがありません", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If
                ' The form is disabled while the preview runs and is enabled again after the
                ' viewer object is disposed.
                Me.Enabled = False
                Dim objOPF041 As New ClsITOPF041(ITZ99Z, ITO99Z)
                objOPF041.dsTemp = ITOPF042.dstemp
                objOPF041.PreviewReport()

                objOPF041.Dispose()
                Me.Enabled = True

            Case Else       '他
        End Select

        ' Re-enables the form on every path that reaches the end of the handler; the early Exit
        ' Sub returns skip this line.
        Me.Enabled = True

    End Sub

    '************************************************************************************************
    '　機能：発注検収データ追加ボタンクリック処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub btnNewSei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewSei.Click

        Dim drW As DataRow
        Dim objSKID As ClsITOPF022

        Dim strDenList() As String
        Dim i As Integer

        ' Creates a detached row, fills the header fields from the shared criteria, and lets the
        ' ClsITOPF022 dialog complete it. The row joins drcWork only if the dialog set a slip
        ' number.
        drW = dtWork.NewRow

        '追加したい伝票を選択
        drW.Item("SKH_TRI_CD") = ITZ99Z.p_strVenderCD
        drW.Item("SKH_SYA_CD") = ITZ99Z.p_strChainCD
        drW.Item("SKH_MSE_CD") = strMSECD
        '
        drW.Item("SKH_MSE_NM") = strMSENM
        drW.Item("SKH_SIME_DT") = strSIMEDT.Replace("/", "")
        drW.Item("SKH_KIKAN_ST") = strKikanS
        drW.Item("SKH_KIKAN_ED") = strKikanE
        drW.Item("SKH_SYA_NM") = strSyaNm
        '
        ReDim strDenList(1)
        For i = 0 To cboDenList.Items.Count - 1
            ' The array always ends one slot past the last slip number. With three slips, indices
            ' 0 to 2 hold the numbers and index 3 stays Nothing; with none, both slots are
            ' Nothing.
            ReDim Preserve strDenList(i + 1)
            strDenList(i) = cboDenList.Items(i)
        Next
        objSKID = New ClsITOPF022(ITZ99Z, ITO99Z, Me.dsTaxInfo) '税日付改正 20150817
        objSKID.setMyDenList(strDenList)
        objSKID.setMyDataRow(drW)
        objSKID.ShowDialog()
        ' The dialog returns the row it was given, possibly changed. A row whose SKH_DEN_NO is
        ' still DBNull, as after a cancel, is simply dropped, because NewRow never adds it to
        ' dtWork.
        drW = objSKID.getMyDataRow
        objSKID.Dispose()
        '
        If Not IsDBNull(drW.Item("SKH_DEN_NO")) Then
            '新規行に追加
            drcWork.Add(drW)
            ' Rebuilds the slip number list from drcWork and marks the screen as edited, so the
            ' new-create button asks before discarding.
            Call MakeSKDenNo()
            blnChange = True
        End If
    End Sub

    '************************************************************************************************
    '　機能：行チェックボックスチェック内容変更処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub ChkPrint1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        '
        '請求拒否処理
        '請求ファイルのフラグを"1"（請求拒否）に更新する
        '

        Dim chkControl As CheckBox
        ' Maps a visible row to its drcSJWork index as intStartRow + row − 2; for example, row 1
        ' with intStartRow 1 gives index 0, and row 3 with intStartRow 5 gives index 6. Checked
        ' writes 0 and unchecked writes 1 to SJH_FIL_NUM4.
        Dim intRowNo As Integer

        If IsNothing(drcSJWork) Then Exit Sub

        chkControl = sender
        intRowNo = chkControl.Name.Replace("ChkPrint", "")

        If chkControl.Checked Then
            '拒否扱い
            drcSJWork(intStartRow + intRowNo - 2)("SJH_FIL_NUM4") = 0
        Else
            '解除
            drcSJWork(intStartRow + intRowNo - 2)("SJH_FIL_NUM4") = 1
        End If
        '
    End Sub
    Private Sub cboC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '発注検収データに変更を反映

        Dim cboS As ComboBox
        ' Writes the code before ":" of the selected billing type into SJH_FIL_CHR6 of the mapped
        ' row. Empty text leaves the row unchanged.
        Dim intRowNo As Integer

        If IsNothing(drcSJWork) Then Exit Sub
        If drcSJWork.Count = 0 Then Exit Sub

        cboS = sender
        intRowNo = cboS.Name.Replace("cboSeiKbn", "")

        If Trim(cboS.Text) <> String.Empty Then
            drcSJWork(intStartRow + intRowNo - 2)("SJH_FIL_CHR6") = cboS.Text.Split(":")(0)
        End If
    End Sub
    Private Sub txtC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '発注検収データに変更を反映

        Dim txtZ As ITYP.ClsITY012
        ' Writes the edited amount into SJH_GEN_KEI and shows a recomputed tax. Only the amount is
        ' stored in the row by this handler.
        Dim intRowNo As Integer

        If IsNothing(drcSJWork) Then Exit Sub
        If drcSJWork.Count = 0 Then Exit Sub

        txtZ = sender
        intRowNo = txtZ.Name.Replace("txtKin", "")

        If Trim(txtZ.Text) <> String.Empty Then
            drcSJWork(intStartRow + intRowNo - 2)("SJH_GEN_KEI") = txtZ.ValueText
            ' The tax is truncated toward zero by Fix. For example, 1234 at a rate of 0.08 gives
            ' 98.72, shown as 98. The rate depends on the row's SJH_KEN_DT.
            CType(clcDetail.Item("txtTax" & intRowNo.ToString), ITYP.ClsITY012).ValueText = Fix(txtZ.ValueText * getTaxRate(drcSJWork(intStartRow + intRowNo - 2)("SJH_KEN_DT")))
        Else
            drcSJWork(intStartRow + intRowNo - 2)("SJH_GEN_KEI") = 0
            CType(clcDetail.Item("txtTax" & intRowNo.ToString), ITYP.ClsITY012).ValueText = 0
        End If
    End Sub


    '************************************************************************************************
    '　機能：請求内容照会ボタンクリック処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                            Handles btnSearch.Click

        '請求データを読込、請求内容一覧に表示する

        If LPblnReadDB() Then
            '正常処理
            'データバインド
            Call LPsubSetEvent(False)
            ' The handlers are detached while LPblnDisplay fills the rows, so setting each
            ' control's value does not write back into drcSJWork.
            Call LPblnDisplay(False)
            Call LPsubSetEvent(True)

        Else
            '対象のレコードがみつからない
            Call LPsubInitSJList()
        End If
    End Sub

    '************************************************************************************************
    '　機能：仕入伝票削除ボタンクリック処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnDel.Click
        Dim strDenNO As String
        Dim i As Integer

        ' Removes only the first drcWork entry whose slip number matches the selected text. If
        ' nothing matches, the list is still rebuilt.
        strDenNO = Trim(cboDenList.Text)
        If strDenNO = String.Empty Then
            MsgBox("削除対象の仕入伝票番号が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        For i = 0 To drcWork.Count - 1
            If CType(drcWork(i)("SKH_DEN_NO"), String) = strDenNO Then
                ' Exit For is needed because RemoveAt shifts the later entries while the loop's
                ' upper bound was fixed at the start.
                drcWork.RemoveAt(i)
                Exit For
            End If
        Next
        Call MakeSKDenNo()
    End Sub

    '************************************************************************************************
    '　機能：スクロールバー処理
    '　備考：
    '　作成：
    '　更新：
    '************************************************************************************************
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        ' P_strScrollFLG is "1" only while this redraw runs, so other code can tell a scroll
        ' redraw from other redraws.
        P_strScrollFLG = "1"
        If ctlVScrollBar.Value = 0 Then
            intStartRow = 1
        Else
            intStartRow = ctlVScrollBar.Value
        End If
        '新スクロール外し
        intStartRow = ctlVScrollBar.Value
        Call LPsubSetEvent(False)
        Call LPblnDisplay(True)
        Call LPsubSetEvent(True)
        P_strScrollFLG = ""


    End Sub

End Class

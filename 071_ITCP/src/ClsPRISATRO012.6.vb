' Drives the detail area of a Windows form that lists slip records in a fixed block of screen
' rows, each row made of a checkbox and a set of labels. LP_SetControl and the name lookups
' through clcDetail tie row numbers to controls, and LPblnDisplay fills those rows from drcDenTemp
' starting at intTopRow, folding consecutive records that share a slip key into one row. The
' toolbar handler checks or clears rows and saves their state through LP_SaveToArray. It also
' reloads the list through LPblnMeisaiDisp, and it confirms or cancels checked slips once
' LPblnKakuteiCHK passes. Form-level state such as G_intDispCount, G_strFLGMODE and the old and
' new key strings carries results between these calls, and LPsubInitForm resets it to an empty
' screen.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports ITZ99Z
Imports ITZCMND

Partial Public Class ClsPRISATRO012
    Inherits System.Windows.Forms.Form

    '/////////////////////////////////////////////////////////////////////////////////////
    '    機能概略：明細部に配列中の情報を表示する関数
    '    引数説明：なし
    '    戻り値　：なし
    '    機能詳細：なし
    '/////////////////////////////////////////////////////////////////////////////////////
    Private Sub LP_SetControl()

        ' ReDim makes indices 0 through c_MAX_DISP_LN; slot 0 stays unset and rows are addressed
        ' from 1, matching the numeric suffix of each control name, and slots 1 to 8 are filled
        ' below.
        ReDim clcControl(c_MAX_DISP_LN)

        ' Each slot bundles a row's checkbox and twelve other controls, so code can reach row n
        ' through clcControl(n) instead of by control name; Button_Click sets ctl_UPD this way.
        clcControl(1).ctl_UPD = chkUPD1
        clcControl(1).ctl_SHU_DT = lblShukaDT1
        clcControl(1).ctl_NOU_DT = lblNouhinDT1
        clcControl(1).ctl_DEN_NO = lblDenNO1
        clcControl(1).ctl_REN_NO = lblRenDenNO1
        clcControl(1).ctl_SEI_NM = lblKaiinSeiNM1
        clcControl(1).ctl_NOU_NM = lblNounyusakiNM1
        clcControl(1).ctl_SEI_CD = lblHachuSeiCD1
        clcControl(1).ctl_NOU_CD = lblNounyusakiCD1
        clcControl(1).ctl_HAT_CD = lblHacJigCD1
        clcControl(1).ctl_KJI_CD = lblKaiinJigCD1
        clcControl(1).ctl_JOUKYO = lblJoukyo1
        clcControl(1).ctl_WAM_FLG = lblWarningFLG1

        clcControl(2).ctl_UPD = chkUPD2
        clcControl(2).ctl_SHU_DT = lblShukaDT2
        clcControl(2).ctl_NOU_DT = lblNouhinDT2
        clcControl(2).ctl_DEN_NO = lblDenNO2
        clcControl(2).ctl_REN_NO = lblRenDenNO2
        clcControl(2).ctl_SEI_NM = lblKaiinSeiNM2
        clcControl(2).ctl_NOU_NM = lblNounyusakiNM2
        clcControl(2).ctl_SEI_CD = lblHachuSeiCD2
        clcControl(2).ctl_NOU_CD = lblNounyusakiCD2
        clcControl(2).ctl_HAT_CD = lblHacJigCD2
        clcControl(2).ctl_KJI_CD = lblKaiinJigCD2
        clcControl(2).ctl_JOUKYO = lblJoukyo2
        clcControl(2).ctl_WAM_FLG = lblWarningFLG2

        clcControl(3).ctl_UPD = chkUPD3
        clcControl(3).ctl_SHU_DT = lblShukaDT3
        clcControl(3).ctl_NOU_DT = lblNouhinDT3
        clcControl(3).ctl_DEN_NO = lblDenNO3
        clcControl(3).ctl_REN_NO = lblRenDenNO3
        clcControl(3).ctl_SEI_NM = lblKaiinSeiNM3
        clcControl(3).ctl_NOU_NM = lblNounyusakiNM3
        clcControl(3).ctl_SEI_CD = lblHachuSeiCD3
        clcControl(3).ctl_NOU_CD = lblNounyusakiCD3
        clcControl(3).ctl_HAT_CD = lblHacJigCD3
        clcControl(3).ctl_KJI_CD = lblKaiinJigCD3
        clcControl(3).ctl_JOUKYO = lblJoukyo3
        clcControl(3).ctl_WAM_FLG = lblWarningFLG3

        clcControl(4).ctl_UPD = chkUPD4
        clcControl(4).ctl_SHU_DT = lblShukaDT4
        clcControl(4).ctl_NOU_DT = lblNouhinDT4
        clcControl(4).ctl_DEN_NO = lblDenNO4
        clcControl(4).ctl_REN_NO = lblRenDenNO4
        clcControl(4).ctl_SEI_NM = lblKaiinSeiNM4
        clcControl(4).ctl_NOU_NM = lblNounyusakiNM4
        clcControl(4).ctl_SEI_CD = lblHachuSeiCD4
        clcControl(4).ctl_NOU_CD = lblNounyusakiCD4
        clcControl(4).ctl_HAT_CD = lblHacJigCD4
        clcControl(4).ctl_KJI_CD = lblKaiinJigCD4
        clcControl(4).ctl_JOUKYO = lblJoukyo4
        clcControl(4).ctl_WAM_FLG = lblWarningFLG4

        clcControl(5).ctl_UPD = chkUPD5
        clcControl(5).ctl_SHU_DT = lblShukaDT5
        clcControl(5).ctl_NOU_DT = lblNouhinDT5
        clcControl(5).ctl_DEN_NO = lblDenNO5
        clcControl(5).ctl_REN_NO = lblRenDenNO5
        clcControl(5).ctl_SEI_NM = lblKaiinSeiNM5
        clcControl(5).ctl_NOU_NM = lblNounyusakiNM5
        clcControl(5).ctl_SEI_CD = lblHachuSeiCD5
        clcControl(5).ctl_NOU_CD = lblNounyusakiCD5
        clcControl(5).ctl_HAT_CD = lblHacJigCD5
        clcControl(5).ctl_KJI_CD = lblKaiinJigCD5
        clcControl(5).ctl_JOUKYO = lblJoukyo5
        clcControl(5).ctl_WAM_FLG = lblWarningFLG5

        clcControl(6).ctl_UPD = chkUPD6
        clcControl(6).ctl_SHU_DT = lblShukaDT6
        clcControl(6).ctl_NOU_DT = lblNouhinDT6
        clcControl(6).ctl_DEN_NO = lblDenNO6
        clcControl(6).ctl_REN_NO = lblRenDenNO6
        clcControl(6).ctl_SEI_NM = lblKaiinSeiNM6
        clcControl(6).ctl_NOU_NM = lblNounyusakiNM6
        clcControl(6).ctl_SEI_CD = lblHachuSeiCD6
        clcControl(6).ctl_NOU_CD = lblNounyusakiCD6
        clcControl(6).ctl_HAT_CD = lblHacJigCD6
        clcControl(6).ctl_KJI_CD = lblKaiinJigCD6
        clcControl(6).ctl_JOUKYO = lblJoukyo6
        clcControl(6).ctl_WAM_FLG = lblWarningFLG6

        clcControl(7).ctl_UPD = chkUPD7
        clcControl(7).ctl_SHU_DT = lblShukaDT7
        clcControl(7).ctl_NOU_DT = lblNouhinDT7
        clcControl(7).ctl_DEN_NO = lblDenNO7
        clcControl(7).ctl_REN_NO = lblRenDenNO7
        clcControl(7).ctl_SEI_NM = lblKaiinSeiNM7
        clcControl(7).ctl_NOU_NM = lblNounyusakiNM7
        clcControl(7).ctl_SEI_CD = lblHachuSeiCD7
        clcControl(7).ctl_NOU_CD = lblNounyusakiCD7
        clcControl(7).ctl_HAT_CD = lblHacJigCD7
        clcControl(7).ctl_KJI_CD = lblKaiinJigCD7
        clcControl(7).ctl_JOUKYO = lblJoukyo7
        clcControl(7).ctl_WAM_FLG = lblWarningFLG7

        clcControl(8).ctl_UPD = chkUPD8
        clcControl(8).ctl_SHU_DT = lblShukaDT8
        clcControl(8).ctl_NOU_DT = lblNouhinDT8
        clcControl(8).ctl_DEN_NO = lblDenNO8
        clcControl(8).ctl_REN_NO = lblRenDenNO8
        clcControl(8).ctl_SEI_NM = lblKaiinSeiNM8
        clcControl(8).ctl_NOU_NM = lblNounyusakiNM8
        clcControl(8).ctl_SEI_CD = lblHachuSeiCD8
        clcControl(8).ctl_NOU_CD = lblNounyusakiCD8
        clcControl(8).ctl_HAT_CD = lblHacJigCD8
        clcControl(8).ctl_KJI_CD = lblKaiinJigCD8
        clcControl(8).ctl_JOUKYO = lblJoukyo8
        clcControl(8).ctl_WAM_FLG = lblWarningFLG8
    End Sub

    '********************************************************************************
    '*  処理概要：取得データの画面表示
    '*  引数説明：blnInit (I)  ture=画面クリア後表示 false=画面クリアせず追加
    '*  戻り値　：true/false
    '*  備考　　：
    '********************************************************************************
    Private Function LPblnDisplay(ByVal blnInit As Boolean)

        '表示可能行数設定
        If G_intDispCount > c_MAX_DISP_LN Then
            ' Caps the rows to fill at the row capacity; for example 20 records against 8 rows
            ' gives 8, while 5 records gives 5.
            G_intDataCount = c_MAX_DISP_LN
        Else
            G_intDataCount = G_intDispCount
        End If

        ' Only a fresh display rescales the scrollbar and returns to the first record; a call with
        ' False keeps intTopRow, so the same method can redraw from a scrolled position.
        If blnInit = True Then
            '初期表示時,スクロールバー表示最大設定
            ctlScrollBar.Maximum = G_intDispCount
            ctlScrollBar.Value = 1
            intTopRow = 1           '画面表示始め行＝1
        End If

        Dim dsSyu As System.Data.DataRow
        Dim intCnt1 As Integer
        Dim intCnt2 As Integer
        Dim intCnt3 As Integer

        Dim strTmpKey As String
        Dim strCheckKey As String = ""

        ' intCnt2 counts screen rows filled and intCnt3 counts records read; they drift apart
        ' whenever a record repeats the previous key, because such a record is read but takes no
        ' row.
        intCnt2 = 1
        Do While intCnt2 <= G_intDataCount

            intCnt3 += 1    'データ取り出し行
            ' drcDenTemp is zero-based, so with intTopRow = 3 the first pass (intCnt3 = 1) reads
            ' element 2, the third record.
            dsSyu = drcDenTemp(intCnt3 - 1 + (intTopRow - 1))

            ' The eight columns joined form the slip key; only each record and the one before it
            ' are compared, so records with the same key collapse into one row only when they are
            ' adjacent in drcDenTemp.
            strTmpKey = dsSyu("DSH_SYA_CD") & dsSyu("DSH_BST_CD") & dsSyu("DSH_MSE_CD") & dsSyu("DSH_SEI_CD") & _
                        dsSyu("DSH_TRI_CD") & dsSyu("DSH_NOU_DT") & dsSyu("DSH_DEN_NO") & dsSyu("DSH_REN_NO")

            ' A repeated key adds no row; a nonempty warning flag overwrites the label of the row
            ' just filled (intCnt2 - 1), so a row ends up with the last nonempty flag among its
            ' records. clcLine is indexed by the records-read count, not by the drcDenTemp
            ' position.
            If strTmpKey = strCheckKey Then
                If clcLine(intCnt3).wk_WarningFLG <> String.Empty Then
                    CType(clcDetail("lblWarningFLG" & (intCnt2 - 1).ToString), Label).Text = clcLine(intCnt3).wk_WarningFLG
                End If
            Else
                ' A new key claims the next screen row and makes its checkbox and labels visible
                ' before they are filled.
                CType(clcDetail("ChkUPD" & intCnt2.ToString), CheckBox).Visible = True
                CType(clcDetail("lblShukaDT" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblNouhinDT" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblDenNO" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblRenDenNO" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblKaiinSeiNM" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblNounyusakiNM" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblHachuSeiCD" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblNounyusakiCD" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblHacJigCD" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblKaiinJigCD" & intCnt2.ToString), Label).Visible = True
                CType(clcDetail("lblJoukyo" & intCnt2.ToString), Label).Visible = True

                ' DBNull values are replaced in the DataRow itself, so the record in drcDenTemp
                ' keeps 0 or "" after display and later readers see those defaults instead of
                ' DBNull.
                If IsDBNull(dsSyu("DSH_SHU_DT")) Then
                    dsSyu("DSH_SHU_DT") = 0
                End If
                If IsDBNull(dsSyu("DSH_SEI_NM")) Then
                    dsSyu("DSH_SEI_NM") = ""
                End If
                If IsDBNull(dsSyu("DSH_NOS_NM")) Then
                    dsSyu("DSH_NOS_NM") = ""
                End If
                If IsDBNull(dsSyu("DSH_MSE_NM")) Then
                    dsSyu("DSH_MSE_NM") = ""
                End If
                If IsDBNull(dsSyu("DSH_NOS_CD")) Then
                    dsSyu("DSH_NOS_CD") = ""
                End If
                If IsDBNull(dsSyu("DSH_HSI_CD")) Then
                    dsSyu("DSH_HSI_CD") = ""
                End If
                If IsDBNull(dsSyu("DSM_HDK_KBN")) Then
                    dsSyu("DSM_HDK_KBN") = ""
                End If
                If IsDBNull(dsSyu("DSM_SEI_DT")) Then
                    dsSyu("DSM_SEI_DT") = 0
                End If
                If IsDBNull(dsSyu("DSM_SU")) Then
                    dsSyu("DSM_SU") = 0
                End If

                'チェックＯＦＦ
                CType(clcDetail("chkUPD" & intCnt2.ToString), CheckBox).Checked = False

                ' Format pads the number to eight digits, so 123 shows as 00000123, and a missing
                ' ship date, defaulted to 0 above, shows as 00000000.
                CType(clcDetail("lblShukaDT" & intCnt2.ToString), Label).Text = Format(dsSyu("DSH_SHU_DT"), "00000000")
                CType(clcDetail("lblNouhinDT" & intCnt2.ToString), Label).Text = Format(dsSyu("DSH_TNH_DT"), "00000000")
                CType(clcDetail("lblDenNO" & intCnt2.ToString), Label).Text = dsSyu("DSH_DEN_NO")
                CType(clcDetail("lblRenDenNO" & intCnt2.ToString), Label).Text = dsSyu("DSH_REN_NO")
                CType(clcDetail("lblKaiinSeiNM" & intCnt2.ToString), Label).Text = dsSyu("DSH_SEI_NM")
                ' An empty destination name falls back to DSH_MSE_NM; because of the DBNull
                ' default above, a missing name takes this branch too.
                If dsSyu("DSH_NOS_NM") = String.Empty Then
                    CType(clcDetail("lblNounyusakiNM" & intCnt2.ToString), Label).Text = dsSyu("DSH_MSE_NM")
                Else
                    CType(clcDetail("lblNounyusakiNM" & intCnt2.ToString), Label).Text = dsSyu("DSH_NOS_NM")
                End If
                CType(clcDetail("lblHachuSeiCD" & intCnt2.ToString), Label).Text = dsSyu("DSH_HSI_CD")
                ' Codes follow the same fallback to DSH_MSE_CD, so lblNounyusakiCD and lblHacJigCD
                ' can show the same code.
                If dsSyu("DSH_NOS_CD") = String.Empty Then
                    CType(clcDetail("lblNounyusakiCD" & intCnt2.ToString), Label).Text = dsSyu("DSH_MSE_CD")
                Else
                    CType(clcDetail("lblNounyusakiCD" & intCnt2.ToString), Label).Text = dsSyu("DSH_NOS_CD")
                End If
                CType(clcDetail("lblHacJigCD" & intCnt2.ToString), Label).Text = dsSyu("DSH_MSE_CD")
                CType(clcDetail("lblKaiinJigCD" & intCnt2.ToString), Label).Text = dsSyu("DSH_SEI_CD")
                ' The status depends only on whether DSH_SHK_DT is DBNull; that column gets no
                ' default above, so this test still sees the raw value.
                If IsDBNull(dsSyu("DSH_SHK_DT")) Then
                    '出荷未確定
                    CType(clcDetail("lblJoukyo" & intCnt2.ToString), Label).Text = c_strMikakutei
                Else
                    '出荷確定済
                    CType(clcDetail("lblJoukyo" & intCnt2.ToString), Label).Text = c_strKakutei
                End If
                ' The first record of a slip sets the warning label outright, replacing any text
                ' left from an earlier display.
                CType(clcDetail("lblWarningFLG" & intCnt2.ToString), Label).Text = clcLine(intCnt3).wk_WarningFLG

                ' The row counter advances only here, so the loop ends after G_intDataCount
                ' distinct keys, reading as many records as that takes.
                intCnt2 = intCnt2 + 1
            End If

            ' The key is remembered for every record, repeated or not, so a run of three equal
            ' keys yields a single row.
            strCheckKey = strTmpKey
        Loop

        ' Rows from the first unused one to the end are hidden; when no rows were filled, intCnt2
        ' is still 1 and every row is hidden.
        For intCnt1 = intCnt2 To c_MAX_DISP_LN
            CType(clcDetail("ChkUPD" & intCnt1.ToString), CheckBox).Visible = False
            CType(clcDetail("lblShukaDT" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblNouhinDT" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblDenNO" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblRenDenNO" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblKaiinSeiNM" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblNounyusakiNM" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblHachuSeiCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblNounyusakiCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblHacJigCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblKaiinJigCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblJoukyo" & intCnt1.ToString), Label).Visible = False
        Next

        ' The scrollbar shows once the records reach the row capacity, so exactly c_MAX_DISP_LN
        ' records still shows it.
        If c_MAX_DISP_LN > G_intDispCount Then
            ctlScrollBar.Visible = False
        Else
            ctlScrollBar.Visible = True
        End If

        ' No path returns False; with no As clause the result is an Object, which Option Strict
        ' Off allows.
        Return True
    End Function

    '******************************************************************
    '処理概要:スクロールバー移動時処理の設定
    '入　　力:
    '       　blnOn       : True=有効　False=無効
    '出　　力:なし
    '戻 り 値:なし
    '機能詳細:スクロールバー移動事イベントの発生を制御します
    '備　　考:なし
    '******************************************************************
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        ' Each AddHandler attaches another copy of the handler, so calls with True and False must
        ' alternate or a single scroll runs ctlScrollBar_ValueChanged more than once;
        ' RemoveHandler with nothing attached does nothing.
        If blnOn = True Then
            AddHandler ctlScrollBar.ValueChanged, AddressOf ctlScrollBar_ValueChanged
        Else
            RemoveHandler ctlScrollBar.ValueChanged, AddressOf ctlScrollBar_ValueChanged
        End If
    End Sub

    '*********************************************************************************
    '   機能概略：初期画面表示関数
    '   引数説明：なし
    '   戻り値　：なし
    '   機能詳細：１：画面表示内容初期化
    '   備考　　：
    '*********************************************************************************
    Private Sub LPsubInitForm()
        Dim intCnt1 As Integer

        'コンボボックスに初期値設定
        '出荷日(表示順)
        cboShukaDT.SelectedIndex = 0
        '伝票No(表示順)
        cboDenNO.SelectedIndex = 0
        '状況
        cboJoukyo.SelectedIndex = 0
        '会員時限
        cboKaiinJigCD.SelectedIndex = 0
        '会員請求
        cboKaiinSeikyo.SelectedIndex = 0
        '納品日
        cboNouhinDT.SelectedIndex = 0
        '納入先
        cboNounyusaki.SelectedIndex = 0
        '連番伝票
        cboRenDenNO.SelectedIndex = 0

        ' Every detail row starts hidden; LPblnDisplay makes rows visible again as records fill
        ' them.
        For intCnt1 = 1 To c_MAX_DISP_LN

            CType(clcDetail("ChkUPD" & intCnt1.ToString), CheckBox).Visible = False
            CType(clcDetail("lblShukaDT" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblNouhinDT" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblDenNO" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblRenDenNO" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblKaiinSeiNM" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblNounyusakiNM" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblHachuSeiCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblNounyusakiCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblHacJigCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblKaiinJigCD" & intCnt1.ToString), Label).Visible = False
            CType(clcDetail("lblJoukyo" & intCnt1.ToString), Label).Visible = False
        Next
        'スクロールバー表示設定
        ctlScrollBar.Visible = False
        ' Value 1 matches the intTopRow start of 1 used by LPblnDisplay; Maximum is replaced from
        ' G_intDispCount on the next initial display.
        ctlScrollBar.Maximum = 8
        ctlScrollBar.LargeChange = 8
        ctlScrollBar.Value = 1

        'キー項目の前回値初期化
        G_strOLDKEY = "0000000000"

    End Sub

    ''' <summary>
    ''' MyBase.OnClosing is not called, so subscribers to the form's Closing event are not notified
    ''' through this override and closing is not cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        'ユーザーコントロールで使用している処理の為、処理は残しておきます
    End Sub

    ''' <summary>
    ''' MyBase.OnClosed is not called, so Closed event subscribers are not notified; both steps
    ''' below run on every close, including one started from the exit button.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        '使用したテンポラリーファイルの削除
        ITZ99Z.p_ITZ09E.DropConfData(c_STRITIP, "PRISATRO01", "PRISATRO012")

        '操作履歴データの作成（終了時）
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
        ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub

    '*********************************************************************************
    '*               ToolBerボタンクリックイベント処理                                *
    '*********************************************************************************
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer.ButtonClick, ctlToolBer_Exit.ButtonClick, ctlToolBer2.ButtonClick
        Dim intCnt1 As Integer
        Dim intWRITE_CNT As Integer

        ' intWRITE_CNT is the number of screen rows the check-all and clear-all buttons touch, the
        ' smaller of the record count and the row capacity; for example 3 records touch rows 1 to
        ' 3.
        If G_intDispCount < c_MAX_DISP_LN Then
            intWRITE_CNT = G_intDispCount
        Else
            intWRITE_CNT = c_MAX_DISP_LN
        End If

        'イベントが発生したオブジェクト
        Select Case (CType(sender, Control)).Name
            ' The exit button closes the form regardless of G_strFLGMODE, and OnClosed then runs
            ' its cleanup.
            Case "ctlToolBer_Exit"
                Me.Close()
                Exit Sub
            Case "ctlToolBer"
            Case "ctlToolBer2"
            ' Senders other than the three toolbars are ignored; the two empty cases let those
            ' toolbars fall through to the index handling below.
            Case Else
                Exit Sub
        End Select

        If CType(sender, Control).Name = "ctlToolBer" Then

            ' Each confirm or cancel ends by setting c_MODE_NON, so further updates wait until
            ' LPblnMeisaiDisp calls LPblnChangeMode(1, 0), which it does only when the new key
            ' differs from G_strOLDKEY.
            If G_strFLGMODE = c_MODE_NON Then
                Exit Sub
            End If

            'イベントが発生したボタン（Index）
            Select Case ctlToolBer.Buttons.IndexOf(e.Button)
                ' Index 0 confirms: LPblnKakuteiCHK may stop it with no message, otherwise
                ' LP_UpdateProc runs with c_strOK and message 7 or 93 reports the outcome.
                Case 0  '確定
                    If LPblnKakuteiCHK(c_strOK) = False Then
                        Exit Sub
                    End If
                    ' The mode is reset afterwards whether the update succeeded or failed.
                    If LP_UpdateProc(c_strOK) = False Then
                        'エラーメッセージ表示及びログ出力
                        ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "出荷を確定しました", Me.Text)
                    End If
                    'モード変更
                    LPblnChangeMode(c_MODE_NON, 0)

                ' Index 1 mirrors index 0 with c_strCANCEL, using the same check, update call and
                ' message numbers.
                Case 1  '取消
                    If LPblnKakuteiCHK(c_strCANCEL) = False Then
                        Exit Sub
                    End If
                    If LP_UpdateProc(c_strCANCEL) = False Then
                        'エラーメッセージ表示及びログ出力
                        ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Me.Text)
                    Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "出荷を解除しました", Me.Text)
                    End If
                    'モード変更
                    LPblnChangeMode(c_MODE_NON, 0)
            End Select
        ElseIf CType(sender, Control).Name = "ctlToolBer2" Then

            'イベントが発生したボタン（Index）
            Select Case ctlToolBer2.Buttons.IndexOf(e.Button)

                ' Only screen rows 1 to intWRITE_CNT are checked; records scrolled out of view are
                ' not changed by this loop.
                Case 0  'チェックＯＮ
                    For intCnt1 = 1 To intWRITE_CNT
                        clcControl(intCnt1).ctl_UPD.Checked = True
                    Next

                    'チェック状況の情報を保存
                    LP_SaveToArray(7)

                ' Same as index 0, with Checked cleared instead.
                Case 1  'チェックＯＦＦ
                    For intCnt1 = 1 To intWRITE_CNT
                        clcControl(intCnt1).ctl_UPD.Checked = False
                    Next

                    'チェック状況の情報を保存
                    LP_SaveToArray(7)

                ' Display runs only if LP_DataCheckProc passes, and the result of LPblnMeisaiDisp
                ' is not used here.
                Case 4  '表示実行

                    If LP_DataCheckProc() = False Then
                        Exit Sub
                    End If

                    '明細表示
                    LPblnMeisaiDisp()

                ' Indexes 2 and 3 trigger no action; cases are matched by index value, not by
                ' their order in the list.
                Case 2  '前頁
                Case 3  '次頁
            End Select
        End If
    End Sub

    '*********************************************************************************
    '   機能概略：確定取消前のチェックを行う
    '   引数説明：strSHORI  処理区分（確定／取消）
    '   戻り値　：True  チェック結果OK
    '             False チェック結果NG（確定取消処理中止）
    '   機能詳細：確定取消前のチェックを行う
    '*********************************************************************************
    Private Function LPblnKakuteiCHK(ByVal strSHORI As String) As Boolean
        Dim strCHK1 As String = ""
        Dim strCHK2 As String = ""
        Dim intCnt1 As Integer

        ' A status filter already set to the target state ends the check with False and no
        ' message: confirming while cboJoukyo shows c_strKakutei, or cancelling while it shows
        ' c_strMikakutei.
        Select Case strSHORI
            Case c_strOK
                '確定
                If cboJoukyo.Text.Trim = c_strKakutei Then
                    '出荷確定済みの場合は無視
                    GoTo PROC_EXIT
                End If
            Case c_strCANCEL
                'キャンセル
                If cboJoukyo.Text.Trim = c_strMikakutei Then
                    GoTo PROC_EXIT
                End If
        End Select

        For intCnt1 = 1 To G_intDispCount
            'チェックがONのものがあるか
            If clcWKLine(intCnt1).wk_Chk = True Then
                strCHK1 = "ON"
            End If
            '対象の過不足チェック（警告FLG=1）
            If (strSHORI = c_strOK) AndAlso clcWKLine(intCnt1).wk_WarningFLG = "1" Then
                strCHK2 = "ON"
            End If
        Next

        ' With at least one checked line the result is True even when the warning was shown, so
        ' the warning informs but does not stop the update.
        If strCHK1 = "ON" Then
            If strCHK2 = "ON" Then
                '出荷日または製造日が未入力のデータがある場合
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "出荷日または製造日が未入力のデータがあります", Me.Text)
            End If
            '対象が存在する場合
            Return True
        End If

' Reached through the status filters above or when no line is checked; either way the caller skips
' the update without any message from here.
PROC_EXIT:

        Return False
    End Function

    '******************************************************************
    '処理概要　:明細表示処理
    '引数説明　:なし
    '戻り値　　:True  = データあり
    '　　　　　:False = データなし
    '機能詳細　:
    '備考　　　:
    '******************************************************************
    Private Function LPblnMeisaiDisp() As Boolean

        'スクロール場所保管
        LPsubGetDispData()

        'キー項目が前回と同じ場合は一覧設定処理をスキップ
        If G_strNEWKEY = G_strOLDKEY Then
            '一覧設定処理スキップ
            Return True
        End If

        '一覧設定処理
        If LPblnReadDB() = True Then
            'キー項目保管
            G_strOLDKEY = G_strNEWKEY

            'モード変更
            If LPblnChangeMode(1, 0) = True Then
                ' Success needs both a read and a mode change; when G_strNEWKEY equals G_strOLDKEY
                ' the method has already returned True without reading or changing mode.
                ' G_strOLDKEY is stored before the mode change, so if LPblnChangeMode fails, the
                ' same key is later skipped as unchanged.
                Return True
            End If
        End If

        'モード変更
        LPblnChangeMode(c_MODE_NON, 0)

        ' A failed read leaves G_strOLDKEY unchanged, so asking for the same key again retries the
        ' read; every failure path ends in c_MODE_NON.
        Return False
    End Function


End Class

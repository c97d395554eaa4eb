' Runs a billing entry screen: on load it registers the detail-row controls by name, applies
' stored layout settings and fills the store and billing-category choices. Store choices come from
' two tables. The store code in strMSECD then drives the inspection-date and slip-number choices,
' the ITTSJH query and the ITTSKH totals. LPblnReadDB fills drcSJWork, and LPblnDisplay pages it
' into c_INTMAXDETAIL numbered detail rows starting at intStartRow. LPblnSetSKHDataSet fills
' drcWork, and MakeSKDenNo turns it into slip count, amount and tax totals. LPblnChangeMode
' switches the enabled state between header selection (mode 0) and billing entry (mode 1), and
' resets blnChange, which OnClosing checks before letting the form close.
Option Strict Off
Option Explicit On


Imports ITZ99Z              'ｼｽﾃﾑ定数
Imports ITYP                'コントロール配列
Imports System.Drawing.Printing

Partial Public Class ClsITOPF021
    Inherits System.Windows.Forms.Form


    'フォームロード
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        'ベースクラスの処理を呼び出し
        MyBase.OnLoad(e)

        'レイアウトを戻す
        Dim ctlCondition As Control         'コントロール
        ' Detail rows are numbered from 1 to c_INTMAXDETAIL, and that number is appended to a
        ' control-name prefix to find the control.
        Dim intControlCnt As Integer

        ' Each control in grpDetail is stored in clcDetail under its own Name. Every later lookup
        ' such as clcDetail.Item("txtKin" & n) depends on this step, so it must run before the
        ' combo loop below and before any display.
        For Each ctlCondition In grpDetail.Controls        'コントロールコレクションの添え字は０から
            clcDetail.Add(ctlCondition, ctlCondition.Name)
        Next

        '2005.09.30
        START_LINE = ITZ99Z.p_ITZ09E.GetServerCnt     'ｻｰﾊﾞｰカウントを取得

        ' GetConfFile is asked for the "ITOPF02" settings. Only when it returns True are the form
        ' and the listed controls given properties from table "ITOPF02" in p_dsModConf. Otherwise
        ' they keep their designed properties.
        With ITZ99Z.p_ITZ09E

            '設定ファイルチェック
            If .GetConfFile(c_SYSID, "ITOPF02", "ITOPF02") Then

                'データセットに設定値を取得できた場合
                'フォームのプロパティ設定
                .SetFrmProp(Me.Name, Me, .p_dsModConf.Tables("ITOPF02"))
                ' SetCtlProp is called once per group box, label and button named here, each with
                ' the same settings table.
                .SetCtlProp(Me.Name, GRPCriteria, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables("ITOPF02"))

                .SetCtlProp(Me.Name, GrpHeadSelect, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, GrpSeiData, .p_dsModConf.Tables("ITOPF02"))

                .SetCtlProp(Me.Name, lblMse, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblSime, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblKikanS, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lbnKikanE, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblDenList, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblDenCount, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblKinTTL, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblTaxTTL, .p_dsModConf.Tables("ITOPF02"))

                .SetCtlProp(Me.Name, btnDel, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, btnAddSei, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, btnNewSei, .p_dsModConf.Tables("ITOPF02"))

                .SetCtlProp(Me.Name, lblSKenDT, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblSDenNo, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, btnSearch, .p_dsModConf.Tables("ITOPF02"))

                .SetCtlProp(Me.Name, lblMeisai, .p_dsModConf.Tables("ITOPF02"))

                .SetCtlProp(Me.Name, lblDenNO, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblDenKbn, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblKenDT, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblKingaku, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblSeiTax, .p_dsModConf.Tables("ITOPF02"))
                .SetCtlProp(Me.Name, lblSeiKbn, .p_dsModConf.Tables("ITOPF02"))

            End If


        End With

        ' Every detail row's category combo gets the same four choices in this order. The
        ' two-digit prefix equals the item index ("00" is index 0, "03" is index 3), which
        ' LPblnDisplay relies on when it sets SelectedIndex from SJH_FIL_CHR6.
        For intControlCnt = 1 To c_INTMAXDETAIL

            '2005.10.01 追加
            CType(clcDetail.Item("cboSeiKbn" & intControlCnt.ToString), System.Windows.Forms.ComboBox).Items.Add("00:通常請求")
            CType(clcDetail.Item("cboSeiKbn" & intControlCnt.ToString), System.Windows.Forms.ComboBox).Items.Add("01:再請求")
            CType(clcDetail.Item("cboSeiKbn" & intControlCnt.ToString), System.Windows.Forms.ComboBox).Items.Add("02:前月請求")
            CType(clcDetail.Item("cboSeiKbn" & intControlCnt.ToString), System.Windows.Forms.ComboBox).Items.Add("03:前月再請求")
            '2005.10.01

        Next

        '画面モードの設定
        LPblnChangeMode(0)

        'コントロールの初期設定処理
        Call LpsubComboBoxShori()

        ' This step must follow LpsubComboBoxShori, because MakeCboMse clears the items. The
        ' list-only style limits input to listed stores, and the blank inserted at index 0 becomes
        ' the "no store" choice.
        Me.cboMse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMse.Items.Insert(0, String.Empty)

        '同時OP発生による　2000.02.06 仮処置
        '2016.06.29
        Dim strsyanm_sql As String
        ' objdclr is only a local name for the shared p_ITZ09D object, so the reader it opens is
        ' the same p_oleRdr that MakeCboMse uses.
        Dim objdclr As ITZP.ClsITZ09D

        ' This reads the kana name for the current chain and vendor codes. Each single quote in a
        ' code is doubled so it stays inside the SQL literal; for example, O'K becomes 'O''K'.
        strsyanm_sql = " SELECT BST_KANA_NM FROM ITMBST " & vbNewLine
        strsyanm_sql = strsyanm_sql & " WHERE BST_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbNewLine
        strsyanm_sql = strsyanm_sql & " AND BST_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "' " & vbNewLine

        objdclr = ITZ99Z.p_ITZ09D

        If objdclr.OpenReader(objdclr.p_oleRdr, strsyanm_sql) = True Then

            ' If several rows match, strSyaNm ends with the last one. If none match, strSyaNm
            ' keeps whatever value it already had.
            Do While objdclr.p_oleRdr.Read() = True

                strSyaNm = objdclr.GetString(objdclr.p_oleRdr, 0)

            Loop

        End If

        'リーダクローズ
        objdclr.p_oleRdr.Close()

        ' Only the local reference is cleared; ITZ99Z.p_ITZ09D itself is untouched.
        objdclr = Nothing

        '' 消費税率のセットファイルのチェック
        If CheckTaxSetFile() = False Then
            ' When the tax-rate setting check fails, the form is closed at once, so the refresh
            ' and the "開始" history entry below are skipped.
            Me.Close()
            Exit Sub
        End If

        '画面の再表示
        Me.Refresh()

        'ＯＰ履歴出力
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                          ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                          ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")

    End Sub

    'フォームクローズ処理
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        'ベースクラスの処理を呼び出し
        MyBase.OnClosing(e)

        'データ編集中か
        Dim result As MsgBoxResult

        ' blnChange is set back to False by LPblnChangeMode(0). While it is True, answering No
        ' sets e.Cancel and keeps the form open, and Yes lets it close with the edits discarded.
        ' The dialog title is the form text before the first "(", so "ABC(01)" gives "ABC".
        If blnChange = True Then

            result = MsgBox("データ編集中です。編集中データを破棄してもよろしいですか？", _
                            MsgBoxStyle.Information + MsgBoxStyle.YesNo, Text.Split("(")(0))

            If result = MsgBoxResult.No Then

                'クローズ処理をキャンセル
                e.Cancel = True

            End If

        End If

    End Sub

    'フォームクローズ処理（Disposeされる前）
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

        'ベースクラスの処理を呼び出し
        MyBase.OnClosed(e)

        'プロパティの解放
        ITZ99Z.p_ITZ09E.DropConfData(c_SYSID, "ITOPF02", "ITOPF02")

        ' This entry is written after the settings loaded in OnLoad have been dropped. It pairs
        ' with the "開始" entry, using the same code 2 and the form name with "終了" appended.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me), _
                                    ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")


    End Sub


    ''' <summary>
    ''' This fills the store combo, then sets the DTPsime picker to the current date and time.
    ''' </summary>
    Private Sub LpsubComboBoxShori()

        Call MakeCboMse()                          '店舗名

        '同時OP発生による　2000.02.06 仮処置
        Me.DTPsime.Value = Now

    End Sub


    ''' <summary>
    ''' The combo is rebuilt from scratch on each call: stores from slip headers first, then stores
    ''' from the store master.
    ''' </summary>
    Private Sub MakeCboMse()

        'コンボボックスクリア
        Me.cboMse.Items.Clear()

        Dim strCboSQL As String = ""           'SQL文
        Dim strCboDisp As String                'データフィールドをコンボボックスへ転送する配列

        'SQL文作成
        strCboSQL = ""
        ' Distinct store code and name pairs come from undeleted ITTSJH rows for the current chain
        ' and vendor. Each is shown as "code:name", in the order the reader returns them, because
        ' this query has no ORDER BY.
        strCboSQL = "  SELECT DISTINCT   " & vbNewLine
        strCboSQL = strCboSQL & " ITTSJH.SJH_MSE_CD, " & vbNewLine
        strCboSQL = strCboSQL & " ITTSJH.SJH_MSE_NM " & vbNewLine
        strCboSQL = strCboSQL & " FROM  ITTSJH      " & vbNewLine
        strCboSQL = strCboSQL & " WHERE ITTSJH.SJH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        '2005.03.03
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        '2005.03.03
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_DEL_F   = 0 " & vbNewLine

        '-----------------------------------------------------------------------------------------------------------------------
        '2004.12.23
        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, strCboSQL) = True Then

                Do While .p_oleRdr.Read = True

                    '2005.03.03
                    strCboDisp = .GetString(.p_oleRdr, 0) & ":" & .GetString(.p_oleRdr, 1)

                    Call Me.cboMse.Items.Add(strCboDisp)

                Loop

            End If

            ' The reader is closed whether or not OpenReader succeeded.
            .p_oleRdr.Close()

        End With

        '追加2016.06.03
        strCboSQL = " SELECT DISTINCT MSE_MSE_CD,MSE_MSE_KANA "
        ' This second query lists master stores with MSE_DATA_KBN '1' in code order. Each entry
        ' gets the suffix ":(店舗マスタ)", so a store found in both tables appears twice, once with
        ' that suffix.
        strCboSQL = strCboSQL & " FROM  ITMMSE "
        strCboSQL = strCboSQL & " WHERE MSE_DATA_KBN = '1'"
        strCboSQL = strCboSQL & "  AND MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        strCboSQL = strCboSQL & "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        strCboSQL = strCboSQL & "  AND MSE_DEL_F = 0"
        strCboSQL = strCboSQL & "  ORDER BY MSE_MSE_CD"

        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, strCboSQL) = True Then

                Do While .p_oleRdr.Read = True

                    strCboDisp = .GetString(.p_oleRdr, 0) & ":" & .GetString(.p_oleRdr, 1) & ":(店舗マスタ)"

                    Call Me.cboMse.Items.Add(strCboDisp)

                Loop

            End If

            ' This close mirrors the earlier one, so no reader is left open when the method
            ' returns.
            .p_oleRdr.Close()

        End With
        '---------------------------------------------------------------------------------------------------------------

    End Sub


    ''' <summary>
    ''' This fills the inspection-date From/To combos and the slip-number combo for the store in
    ''' strMSECD. It also decides which date entries start out selected.
    ''' </summary>
    Private Sub MakeCboSKen()

        Dim strCboSQL As String = ""           'SQL文
        Dim strCboDataFld() As Object           'データフィールドを格納する配列

        'コンボボックスクリア
        Me.cboKenDTFrom.Items.Clear()
        Me.cboKenDTTo.Items.Clear()
        Me.cboSDenNo.Items.Clear()

        'SQL文作成
        strCboSQL = ""
        strCboSQL = "  SELECT DISTINCT   " & vbNewLine
        '2016.06.03
        strCboSQL = strCboSQL & " mid(cstr(ITTSJH.SJH_KEN_DT),1,4) &'/' & mid(cstr(ITTSJH.SJH_KEN_DT),5,2) &  '/'  & mid(cstr(ITTSJH.SJH_KEN_DT),7,2) " & vbNewLine
        strCboSQL = strCboSQL & " FROM  ITTSJH      " & vbNewLine
        strCboSQL = strCboSQL & " WHERE ITTSJH.SJH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_MSE_CD  = '" & Replace(strMSECD, "'", "''") & "'" & vbNewLine
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_DEL_F   = 0 " & vbNewLine
        '2016.06.03
        strCboSQL = strCboSQL & " ORDER BY  mid(cstr(ITTSJH.SJH_KEN_DT),1,4) &'/' & mid(cstr(ITTSJH.SJH_KEN_DT),5,2) &  '/'  & mid(cstr(ITTSJH.SJH_KEN_DT),7,2) DESC"

        '-----------------------------------------------------------------------------------------------------------------------
        '2004.12.23
        ITZ99Z.p_ITZ09G.GetCboString(strCboDataFld, 0, strCboSQL, False)
        '-----------------------------------------------------------------------------------------------------------------------

        'コンボボックスで選択された項目をフィールドへ
        Me.cboKenDTFrom.Items.Add("")
        ' The From list is laid out as index 0 blank, index 1 the period-start picker text tagged
        ' ":(期間・自)", then the dates. LPblnReadDB removes "/" and keeps only the text before ":",
        ' so the tag never reaches the SQL.
        Me.cboKenDTFrom.Items.Add(DTPKikanS.Text & ":(期間・自)")
        '2004.12.21
        If Not IsNothing(strCboDataFld(0)) Then
            Me.cboKenDTFrom.Items.AddRange(CType(strCboDataFld.Clone, Object()))
        End If

        Me.cboKenDTTo.Items.Add("")

        ' The To list is laid out as blank, then the period-end entry at index 1, then three
        ' keywords, then the dates.
        Me.cboKenDTTo.Items.Add(DTPKikanE.Text & ":(期間・至)")

        '追加　対応No 20030716-3 始まり　2003.07.21
        Me.cboKenDTTo.Items.Add(c_STRNOMI)               '2004.12.17
        ' In LPblnReadDB these keywords replace an end date: c_STRNOMI matches the From date
        ' exactly, c_STRIKOU matches on or after it, and c_STRIZEN matches on or before it.
        Me.cboKenDTTo.Items.Add(c_STRIKOU)               '2004.12.17
        Me.cboKenDTTo.Items.Add(c_STRIZEN)               '2004.12.17
        '追加　対応No 20030716-3 終わり　2003.07.21

        '2004.12.21
        If Not IsNothing(strCboDataFld(0)) Then
            Me.cboKenDTTo.Items.AddRange(CType(strCboDataFld.Clone, Object()))
        End If

        'SQL文作成
        strCboSQL = ""
        strCboSQL = "  SELECT DISTINCT   " & vbNewLine
        strCboSQL = strCboSQL & " ITTSJH.SJH_DEN_NO " & vbNewLine
        strCboSQL = strCboSQL & " FROM  ITTSJH      " & vbNewLine
        strCboSQL = strCboSQL & " WHERE ITTSJH.SJH_SYA_CD  = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_TRI_CD  = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_MSE_CD  = '" & Replace(strMSECD, "'", "''") & "'" & vbNewLine
        strCboSQL = strCboSQL & " AND   ITTSJH.SJH_DEL_F   = 0 " & vbNewLine
        strCboSQL = strCboSQL & " ORDER BY ITTSJH.SJH_DEN_NO "

        '-----------------------------------------------------------------------------------------------------------------------
        '2004.12.23

        ITZ99Z.p_ITZ09G.GetCboString(strCboDataFld, 0, strCboSQL, True)

        ' When the store has at least one slip number, the numbers are listed and both date combos
        ' are preset to index 1, the period entries. With no slips, both date combos are left with
        ' nothing selected.
        If strCboDataFld.GetLength(0) <> 0 Then
            Call Me.cboSDenNo.Items.AddRange(CType(strCboDataFld.Clone, Object()))

            Me.cboKenDTFrom.SelectedIndex = 1
            Me.cboKenDTTo.SelectedIndex = 1
        End If

    End Sub


    ''' <summary>
    ''' This recomputes the slip count, amount total and tax total from drcWork and lists each row's
    ''' slip number in cboDenList.
    ''' </summary>
    Private Sub MakeSKDenNo()

        Dim drcSkhDR As DataRow
        Dim lngLp As Long

        '-----------------------------------------------------------------------------------------
        '2004.12.22
        Me.cboDenList.Items.Clear()

        ' With no rows, the list stays empty, the three displays show 0, and the totals fields are
        ' not touched.
        If drcWork.Count = 0 Then
            Me.DenCount.ValueText = 0
            Me.TTLKin.ValueText = 0
            Me.TTLTax.ValueText = 0
            Exit Sub
        End If
        '--------------------------------------------------------------------------------------------

        '***********2004.02.11 伝票枚数を計算してない対処 始まり　******************
        lngTTLDenCnt = 0
        dblTTLKin = 0
        dblTTLTax = 0

        '2004.12.21
        For lngLp = 0 To drcWork.Count - 1

            ' Each row counts as one slip. For example, rows with amounts 1000 and 500 and taxes
            ' 100 and 50 give a count of 2, an amount of 1500 and a tax of 150.
            drcSkhDR = drcWork.Item(lngLp)
            lngTTLDenCnt = lngTTLDenCnt + 1
            dblTTLKin = dblTTLKin + CDbl(drcSkhDR("SKH_SK_GAK"))
            dblTTLTax = dblTTLTax + CDbl(drcSkhDR("SKH_SHO_GAK"))

            '2004.12.22
            Me.cboDenList.Items.Add(CStr(drcSkhDR("SKH_DEN_NO")))

        Next

        '***********2004.02.11 伝票枚数を計算してない対処 終わり　******************

        Me.DenCount.ValueText = lngTTLDenCnt
        Me.TTLKin.ValueText = dblTTLKin
        Me.TTLTax.ValueText = dblTTLTax

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' This loads ITTSKH rows for the chain, vendor and store whose period start and end equal
    ''' strKikanS and strKikanE. The rows go into "SKH_WORK", which is copied into dtWork, and
    ''' drcWork points at the copy's rows. The totals are then refreshed. Every path returns True.
    ''' </summary>
    Private Function LPblnSetSKHDataSet() As Boolean

        Dim strSkhSQL As String

        'ワークデータセットのクリア
        Try
            ' Any exception from clearing is swallowed, for example when a work object does not
            ' exist yet on the first call.
            drcWork.Clear()
            dtWork.Clear()
            dsWork.Clear()

        Catch ex As System.Exception

        End Try

        strSkhSQL = " SELECT * FROM ITTSKH " & vbNewLine
        strSkhSQL = strSkhSQL & "WHERE  SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbNewLine
        '2016.05.17 Start 社コードを正しく入れる
        strSkhSQL = strSkhSQL & "AND    SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        '2016.05.17 End
        strSkhSQL = strSkhSQL & "AND    SKH_MSE_CD = '" & Replace(strMSECD, "'", "''") & "'" & vbNewLine
        ' The period values are put into the SQL without quotes and compared as numbers, so
        ' strKikanS and strKikanE must hold digits only.
        strSkhSQL = strSkhSQL & "AND    SKH_KIKAN_ST = " & strKikanS & vbNewLine
        strSkhSQL = strSkhSQL & "AND    SKH_KIKAN_ED = " & strKikanE & vbNewLine
        strSkhSQL = strSkhSQL & "AND    SKH_DEL_F = 0 " & vbNewLine
        strSkhSQL = strSkhSQL & " ORDER BY SKH_DEN_NO " & vbNewLine

        '-----------------------------------------------------------------------------------------------------------------------
        '2004.12.21

        ITZ99Z.p_ITZ09D.OpenDataSet(dsWork, "SKH_WORK", strSkhSQL)

        '----------------------------------------------------------------------------------------------------
        '2004.12.22
        dtWork = dsWork.Tables.Item("SKH_WORK").Copy

        ' drcWork belongs to the copied table, so changes to its rows do not touch dsWork.
        drcWork = dtWork.Rows


        ' intStartKensu keeps the number of rows as first loaded.
        intStartKensu = drcWork.Count '2004.04.15

        Call MakeSKDenNo()

        Return True                 'データのセット成功

    End Function

    ''' <summary>
    ''' This builds the slip-header query from the store, the From/To date combos and the
    ''' slip-number combo, and loads the result into drcSJWork. It returns False when a date keyword
    ''' is used without a From date or when nothing matches.
    ''' </summary>
    Private Function LPblnReadDB() As Boolean

        Dim strSql As String

        '-----------------------------------------------------------------------------------------------------------------------
        '2004.12.22

        'ワークデータセットのクリア
        Try

            dsSJWork.Clear()
            dtSJWork.Clear()
            drcSJWork.Clear()

        Catch ex As System.Exception

        End Try

        '-----------------------------------------------------------------------------------------------------------------------
        '2004.12.20

        'SQL文の組み立て
        '****************1999.11.16 仮処置 始まり********************
        strSql = " SELECT *,'00' AS SJH_FIL_CHR6            " & vbCrLf
        ' The query adds the constant '00' as SJH_FIL_CHR6 to every row, so LPblnDisplay always
        ' starts each category combo at index 0.
        strSql = strSql & " FROM ITTSJH     " & vbCrLf
        strSql = strSql & " WHERE SJH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' " & vbCrLf
        strSql = strSql & " AND   SJH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " AND   SJH_MSE_CD = '" & Replace(strMSECD, "'", "''") & "'" & vbCrLf
        strSql = strSql & " AND   SJH_DEL_F = 0 " & vbCrLf
        '****************1999.11.16 仮処置  終わり********************

        If Trim(cboKenDTFrom.Text) <> String.Empty Then
            If Trim(cboKenDTTo.Text) <> String.Empty Then
                '追加　対応No 20030716-3 始まり　2003.07.21
                Select Case cboKenDTTo.Text
                    Case c_STRNOMI            '2004.12.17
                        strSql = strSql & "AND SJH_KEN_DT = " & Val(Me.cboKenDTFrom.Text.Replace("/", "").Split(":")(0)) & vbCrLf
                    Case c_STRIZEN            '2004.12.17
                        strSql = strSql & "AND SJH_KEN_DT <= " & Val(Me.cboKenDTFrom.Text.Replace("/", "").Split(":")(0)) & vbCrLf
                    Case c_STRIKOU            '2004.12.17
                        strSql = strSql & "AND SJH_KEN_DT >= " & Val(Me.cboKenDTFrom.Text.Replace("/", "").Split(":")(0)) & vbCrLf
                    Case Else
                        strSql = strSql & "AND SJH_KEN_DT >= " & Val(Me.cboKenDTFrom.Text.Replace("/", "").Split(":")(0)) & vbCrLf
                        strSql = strSql & "AND SJH_KEN_DT <= " & Val(Me.cboKenDTTo.Text.Replace("/", "").Split(":")(0)) & vbCrLf
                End Select
            Else
                strSql = strSql & "AND SJH_KEN_DT = " & Val(Me.cboKenDTFrom.Text.Replace("/", "").Split(":")(0)) & vbCrLf
            End If
        Else
            If Trim(cboKenDTTo.Text) <> String.Empty Then
                Select Case Me.cboKenDTTo.Text
                    Case c_STRNOMI, c_STRIZEN, c_STRIKOU
                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(0, "検収日の選択があいまいです", Me.Text)
                        Return False
                    Case Else
                        strSql = strSql & "AND SJH_KEN_DT = " & Val(Me.cboKenDTTo.Text.Replace("/", "").Split(":")(0)) & vbCrLf
                        '追加　対応No 20030716-3 終わり　2003.07.21
                End Select
            End If
        End If
        ' The slip number is matched as a quoted string, with single quotes doubled.
        If Trim(cboSDenNo.Text) <> String.Empty Then
            strSql = strSql & "AND SJH_DEN_NO = " & "'" & Replace(Me.cboSDenNo.Text, "'", "''") & "' " & vbCrLf
        End If
        ' Rows are ordered by inspection date, then slip number, which is the order the paging in
        ' LPblnDisplay follows.
        strSql = strSql & " ORDER BY SJH_KEN_DT,SJH_DEN_NO ASC" & vbCrLf


        '----------------------------------------------------------------------------------------------------
        '2004.12.23

        ITZ99Z.p_ITZ09D.OpenDataSet(dsSJWork, "SJH_WORK", strSql)
        '-------------------------------------------------------------------------------------------------
        '2004.12.22

        dtSJWork = dsSJWork.Tables.Item("SJH_WORK").Copy


        drcSJWork = dtSJWork.Rows


        ' An empty result shows message 10 and returns False, so the caller is expected to skip
        ' displaying.
        If drcSJWork.Count = 0 Then

            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Return False

        Else

            Return True

        End If

    End Function


    ''' <summary>
    ''' Detail row n shows drcSJWork item (intStartRow - 1) + (n - 1); for example, with intStartRow
    ''' 3, row 1 shows item 2. Passing False resets paging to the first row, and passing True keeps
    ''' the current intStartRow.
    ''' </summary>
    Private Function LPblnDisplay(ByVal blnInit As Boolean)
        Dim intLp As Integer
        Dim drcSjhDR As DataRow             'SJHレコード判定

        Try

            '----------------------------------------------------------------------------------------------------
            '2004.12.22
            Me.ctlVScrollBar.Maximum = drcSJWork.Count

            ' The scroll bar Maximum is set to the row count before its Value is reset, so a Value
            ' of 1 is always within range.
            If blnInit = False Then

                Me.ctlVScrollBar.Value = 1
                intStartRow = 1

            End If
            '----------------------------------------------------------------------------------------------------

            '2004.12.29
            If drcSJWork.Count > c_INTMAXDETAIL Then
                ' G_intDataCount is the number of rows filled, which is the smaller of the row
                ' count and c_INTMAXDETAIL. For example, 3 rows fill detail rows 1 to 3.
                G_intDataCount = c_INTMAXDETAIL
            Else
                G_intDataCount = drcSJWork.Count
            End If
            '2004.12.29

            For intLp = 1 To c_INTMAXDETAIL

                ' Every row is reset first, so values from a previous, longer result never remain
                ' in rows that are not refilled.
                CType(clcDetail.Item("ChkPrint" & intLp.ToString), System.Windows.Forms.CheckBox).Checked = True
                CType(clcDetail.Item("txtDenNO" & intLp.ToString), ClsITY011).Text = ""
                CType(clcDetail.Item("txtDenKbn" & intLp.ToString), ClsITY011).Text = ""
                CType(clcDetail.Item("txtKenDT" & intLp.ToString), ClsITY011).Text = ""
                CType(clcDetail.Item("txtKin" & intLp.ToString), ClsITY012).ValueText = 0
                CType(clcDetail.Item("txtTax" & intLp.ToString), ClsITY012).ValueText = 0
                CType(clcDetail.Item("cboSeiKbn" & intLp.ToString), System.Windows.Forms.ComboBox).Text = ""

            Next

            '2004.12.22
            For intLp = 1 To G_intDataCount

                CType(clcDetail.Item("ChkPrint" & intLp.ToString), System.Windows.Forms.CheckBox).Visible = True                        '2003.09.02
                CType(clcDetail.Item("txtDenNO" & intLp.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtDenKbn" & intLp.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtKenDT" & intLp.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtKin" & intLp.ToString), ITYP.ClsITY012).Visible = True
                CType(clcDetail.Item("txtTax" & intLp.ToString), ITYP.ClsITY012).Visible = True
                CType(clcDetail.Item("cboSeiKbn" & intLp.ToString), System.Windows.Forms.ComboBox).Visible = True                        'コンボボックスのTabIndexは固定なので２００２．１．１４

                drcSjhDR = drcSJWork.Item(intLp - 1 + (intStartRow - 1))

                'DBNULLかどうか？ (日付処理)
                If IsDBNull(drcSjhDR("SJH_KEN_DT")) Then
                    ' DBNull values are replaced in the DataRow itself, so later reads of the same
                    ' copied row see 0 or "" instead of DBNull.
                    drcSjhDR("SJH_KEN_DT") = 0
                End If
                'DBNULLかどうか？ (DB伝票ＮＯ)
                If IsDBNull(drcSjhDR("SJH_DEN_NO")) Then
                    drcSjhDR("SJH_DEN_NO") = ""
                End If
                'DBNULLかどうか？ (伝票区分)
                If IsDBNull(drcSjhDR("SJH_DEN_KBN")) Then
                    drcSjhDR("SJH_DEN_KBN") = ""
                End If
                'DBNULLかどうか？ (合計金額)
                If IsDBNull(drcSjhDR("SJH_GEN_KEI")) Then
                    drcSjhDR("SJH_GEN_KEI") = 0
                End If
                CType(clcDetail.Item("txtDenNO" & intLp.ToString), ITYP.ClsITY011).Text = drcSjhDR("SJH_DEN_NO")
                CType(clcDetail.Item("txtDenKbn" & intLp.ToString), ITYP.ClsITY011).Text = drcSjhDR("SJH_DEN_KBN")
                CType(clcDetail.Item("txtKenDT" & intLp.ToString), ITYP.ClsITY011).Text = drcSjhDR("SJH_KEN_DT")
                CType(clcDetail.Item("txtKin" & intLp.ToString), ClsITY012).ValueText = CDbl(drcSjhDR("SJH_GEN_KEI"))
                '2004.06.03 Start
                '消費税に小数点のデータが入っている場合を考慮

                CType(clcDetail.Item("txtTax" & intLp.ToString), ITYP.ClsITY012).ValueText = Fix(CDbl(drcSjhDR("SJH_GEN_KEI")) * CDec(getTaxRate(drcSjhDR("SJH_KEN_DT"))))          '再度「小数点部分切り捨て」

                '2004.06.03 End

                CType(clcDetail.Item("cboSeiKbn" & intLp.ToString), System.Windows.Forms.ComboBox).SelectedText = drcSjhDR("SJH_FIL_CHR6") '請求区分
                ' Under Option Strict Off, the text "00" converts to index 0, which selects
                ' "00:通常請求".
                CType(clcDetail.Item("cboSeiKbn" & intLp.ToString), System.Windows.Forms.ComboBox).SelectedIndex = drcSjhDR("SJH_FIL_CHR6") '請求区分
                '----------------------------------------------------------------------------------------------------------------------------

                Select Case drcSjhDR("SJH_FIL_NUM4")                        'チェック
                    Case 0
                        CType(clcDetail.Item("ChkPrint" & intLp.ToString), System.Windows.Forms.CheckBox).Checked = True
                    Case 1
                        CType(clcDetail.Item("ChkPrint" & intLp.ToString), System.Windows.Forms.CheckBox).Checked = False
                    Case Else
                        CType(clcDetail.Item("ChkPrint" & intLp.ToString), System.Windows.Forms.CheckBox).Checked = True
                End Select
            Next

            '****************2004.01.13 データがない時のボタンを隠す設定が間違っている S
            '未入力枠を隠す　ADD 2002.06.12
            For intLp = G_intDataCount + 1 To c_INTMAXDETAIL
                CType(clcDetail.Item("ChkPrint" & intLp.ToString), System.Windows.Forms.CheckBox).Visible = False                        '2003.09.02
                CType(clcDetail.Item("txtDenNO" & intLp.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtDenKbn" & intLp.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtKenDT" & intLp.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtKin" & intLp.ToString), ITYP.ClsITY012).Visible = False
                CType(clcDetail.Item("txtTax" & intLp.ToString), ITYP.ClsITY012).Visible = False
                CType(clcDetail.Item("cboSeiKbn" & intLp.ToString), System.Windows.Forms.ComboBox).Visible = False                      'コンボボックスのTabIndexは固定なので２００２．１．１４
            Next
            '****************2004.01.13 修正 E

            If c_INTMAXDETAIL > drcSJWork.Count Then
                Me.ctlVScrollBar.Visible = False
            Else
                Me.ctlVScrollBar.Visible = True
            End If

            Return True

        Catch myException As Exception
            ' On any exception, the raw exception text is shown first, then message 91, and the
            ' method returns False.
            MsgBox(myException.ToString)
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, "ITOPF02")
            Return False

        End Try
    End Function

    '機能：画面モード変更
    '引数：intNextGamenMode      次に遷移する画面モード
    '      [intKinoutMode]       入力機能モード
    '                               1：追加
    '                               0, 省略：修正

    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer

        ' In mode 0, only header selection, Start and Preview are enabled. The form is reset by
        ' LPsubInitForm between LPsubSetEvent(False) and LPsubSetEvent(True), and blnChange is
        ' cleared after that.
        Select Case intNextGamenMode

            '----------------------------------------------------
            '以下の処理ロジックは１レコード表示モードのもの
            '----------------------------------------------------
            Case 0            '登録データ

                '使用可/不可処理
                GrpHeadSelect.Enabled = True
                GrpSeiData.Enabled = False
                grpCriteria.Enabled = False
                grpDetail.Enabled = False
                btnAddSei.Enabled = False
                btnNewSei.Enabled = False
                tbbCommit.Enabled = False 'ANC.パブリックメモリの使用可否処理
                tbbStart.Enabled = True
                tbbclear.Enabled = False
                tbbPreview.Enabled = True

                'プロパティのクリア
                Call LPsubSetEvent(False)

                Call LPsubInitForm()

                'プロパティの設定
                Call LPsubSetEvent(True)

                'データ変更フラグクリア
                blnChange = False

                ' G_strHeadBody is set only in mode 0; mode 1 leaves it unchanged.
                G_strHeadBody = "HEAD"

            ' Mode 1 reverses the mode 0 settings: header selection, Start and Preview are
            ' disabled, and the entry groups, the add/new buttons, Commit and Clear are enabled.
            Case 1      '請求データ

                '使用可/不可処理
                GrpHeadSelect.Enabled = False
                GrpSeiData.Enabled = True
                grpCriteria.Enabled = True
                grpDetail.Enabled = True
                btnAddSei.Enabled = True
                btnNewSei.Enabled = True
                tbbCommit.Enabled = True 'ANC.パブリックメモリの使用可否処理
                tbbStart.Enabled = False
                tbbclear.Enabled = True
                tbbPreview.Enabled = False

        End Select

        '画面モードの保持
        intGamenMode = intNextGamenMode

        ' intGamenMode takes any value passed, including numbers other than 0 and 1, which change
        ' no enabled state. The return value is -1 in every case.
        Return (-1)

    End Function

End Class

' Loads one slip chosen from myList into header, detail and sub-detail tables, shows it on screen,
' and builds the SQL text that writes changes back. LPblnReadDB must succeed first: it fills
' dsDenpyo through LPsubFillSlip and sets the dtDSx / dtDSxTemp pairs and their drcDSx row
' collections, which LPsubDisplay then reads from the work copies. LPsubDisplay(True) fills the
' header, resets scrolling to the first detail row and recalculates totals through LPsubSum; calls
' with False only redraw the detail slots from intStartRow. The four SQL builders only assemble
' and return strings, reading keys from the DataRows passed in and timestamps from strNow.
Option Strict Off
Option Explicit On

Imports ITYP

' ClsITA025 のメンバー: 伝票の読込 (LPblnReadDB)・表示 (LPsubDisplay) と、
' 更新の SQL (LPstrSQLDSSDel / DSSIns / DSHUpd / DSMUpd)。SQL の三つは同じ ITTDSH / DSM / DSS を直す
' ClsITA024 のものと同じ形 (DSSDel だけは、この画面では一伝票分をその伝票の見出し行で消す)。
Partial Public Class ClsITA025

    ''' <summary>伝票一覧 (myList) の intDataPos_T 番目の伝票を ITTDSH / ITTDSM / ITTDSS から読む。</summary>
    Private Function LPblnReadDB(ByVal strDenNo As String) As Boolean
        Dim strKey() As String
        ' Returns False without touching dsDenpyo when intDataPos_T is outside 1..myList.Count;
        ' positions are 1-based, so position 3 reads myList index 2.
        If intDataPos_T < 1 OrElse intDataPos_T > myList.Count Then Return False
        ' The list value is a colon-joined key; parts 0 to 3 feed the DEN_NO, REN_NO, SEI_CD and
        ' NOU_DT conditions in that order, so the value needs at least four parts.
        strKey = CStr(myList.GetByIndex(intDataPos_T - 1)).Split(":"c)
        ' A list position that no longer matches the requested slip number returns False before
        ' any query runs.
        If strKey(0) <> strDenNo Then Return False

        ' OleDb binds ? markers by position, so this array order (chain code for SYA_CD, vendor
        ' code for TRI_CD, then the four key parts) must match the marker order shared by all
        ' three SELECTs.
        Dim prm() As Object = {ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD, strKey(0), strKey(1), strKey(2), strKey(3)}
        ' A fresh DataSet on each read, because Fill into an existing named table would add this
        ' slip's rows to the previous slip's.
        dsDenpyo = New DataSet
        ' Only live header rows (DEL_F = 0) are read; details are limited to HYM_KBN '0' and
        ' sorted by GYO_NO so display slots follow line order, and sub-detail rows sort by line,
        ' then SEI_GYO.
        LPsubFillSlip("ITTDSH", "SELECT * FROM ITTDSH WHERE DSH_SYA_CD = ? AND DSH_TRI_CD = ? AND DSH_DEN_NO = ? AND DSH_REN_NO = ? AND DSH_SEI_CD = ? AND DSH_NOU_DT = ? AND DSH_DEL_F = 0", prm)
        LPsubFillSlip("ITTDSM", "SELECT * FROM ITTDSM WHERE DSM_SYA_CD = ? AND DSM_TRI_CD = ? AND DSM_DEN_NO = ? AND DSM_REN_NO = ? AND DSM_SEI_CD = ? AND DSM_NOU_DT = ? AND DSM_HYM_KBN = '0' ORDER BY DSM_GYO_NO", prm)
        LPsubFillSlip("ITTDSS", "SELECT * FROM ITTDSS WHERE DSS_SYA_CD = ? AND DSS_TRI_CD = ? AND DSS_DEN_NO = ? AND DSS_REN_NO = ? AND DSS_SEI_CD = ? AND DSS_NOU_DT = ? ORDER BY DSS_GYO_NO, DSS_SEI_GYO", prm)
        ' With no live header the slip cannot be shown: message 10 is raised and the dtDSx copies
        ' below keep whatever the previous read left in them.
        If dsDenpyo.Tables("ITTDSH").Rows.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            Return False
        End If

        ' 元 (dtDSx) と作業用 (dtDSxTemp) は別の写し: 更新で両者を比べる
        dtDSH = dsDenpyo.Tables("ITTDSH").Copy : dtDSHTemp = dsDenpyo.Tables("ITTDSH").Copy
        dtDSM = dsDenpyo.Tables("ITTDSM").Copy : dtDSMTemp = dsDenpyo.Tables("ITTDSM").Copy
        dtDSS = dsDenpyo.Tables("ITTDSS").Copy : dtDSSTemp = dsDenpyo.Tables("ITTDSS").Copy
        ' The drcDSx collections are the row collections of the copied tables, so edits made
        ' through drcDSxTemp change dtDSxTemp directly.
        drcDSH = dtDSH.Rows : drcDSHTemp = dtDSHTemp.Rows
        drcDSM = dtDSM.Rows : drcDSMTemp = dtDSMTemp.Rows
        drcDSS = dtDSS.Rows : drcDSSTemp = dtDSSTemp.Rows
        Return True
    End Function

    Private Sub LPsubFillSlip(ByVal strTable As String, ByVal strSQL As String, ByVal prm() As Object)
        ' The adapter uses the shared connection from ITZ99Z.p_ITZ09D; Fill opens it and closes it
        ' again when it starts out closed.
        Dim adp As New OleDb.OleDbDataAdapter(strSQL, ITZ99Z.p_ITZ09D.p_oleCon)
        For Each objValue As Object In prm
            ' OleDb ignores the parameter name, so every parameter can be called "?"; only the
            ' order of the Add calls matters.
            DirectCast(adp.SelectCommand, OleDbCommand).Parameters.AddWithValue("?", objValue)
        Next
        ' Creates the table under strTable on the first fill, so later code can index
        ' dsDenpyo.Tables by that name.
        adp.Fill(dsDenpyo, strTable)
    End Sub

    ''' <summary>読んだ伝票を画面に出す。blnInit なら見出しと合計も、そうでなければ明細 (スクロール位置 intStartRow から) だけ。</summary>
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)
        Dim drHeader As DataRow
        Dim drRow As DataRow
        Dim intCnt As Integer
        Dim intViewRow As Integer

        If blnInit Then
            ' Header fields come from the work copy, so a redraw shows values edited there rather
            ' than the ones originally read.
            drHeader = drcDSHTemp(0)
            ' Appending an empty string turns DBNull into text, so null columns show as blank
            ' instead of raising.
            txtRenDen.Text = drHeader("DSH_REN_NO") & ""
            txtKaiinjigyo.Text = drHeader("DSH_SEI_CD") & ""
            txtSNouhinbi.Text = drHeader("DSH_NOU_DT") & ""
            txtKSeikyoCD.Text = drHeader("DSH_HSI_CD") & ""
            txtKSeikyoNM.Text = drHeader("DSH_SEI_NM") & ""
            ' A blank or null delivery code falls back to DSH_SEI_CD, and a blank delivery name on
            ' the next line falls back to DSH_MSE_NM.
            txtNounyuCD.Text = IIf(drHeader("DSH_NOS_CD") & "" = "", drHeader("DSH_SEI_CD") & "", drHeader("DSH_NOS_CD") & "")
            txtNounyuNM.Text = IIf(drHeader("DSH_NOS_NM") & "" = "", drHeader("DSH_MSE_NM") & "", drHeader("DSH_NOS_NM") & "")
            txtMise.Text = drHeader("DSH_MSE_CD") & ""
            ' Dates go through LPstrDate, so a null or 0 date leaves the box empty.
            txtHattyubi.Text = LPstrDate(drHeader("DSH_HAT_DT"))
            txtNouhinbi.Text = LPstrDate(drHeader("DSH_TNH_DT"))
            txtSyukabi.Text = LPstrDate(drHeader("DSH_SHU_DT"))
            txtOkurijyo.Text = drHeader("DSH_OKR_NO") & ""
            txtBMessage.Text = drHeader("DSH_BUT_MSG") & ""
            txtRenrakusaki.Text = drHeader("DSH_USO_REN") & ""
            ' FindString matches the first item that starts with the code; no match gives -1,
            ' which clears the selection.
            cboUnsoten.SelectedIndex = cboUnsoten.FindString(drHeader("DSH_USO_CD") & "")
            ' StatusList entry 0 is shown while DSH_SHK_DT is null and entry 1 once it is set;
            ' with fewer than two entries the status box keeps its old text.
            If StatusList.Count > 1 Then txtStatus.Text = StatusList.GetByIndex(IIf(IsDBNull(drHeader("DSH_SHK_DT")), 0, 1)) & ""
            txtFree1.Text = LPstrGetBindTrnValue("txtFree1", drHeader)
            ' Shown under the same condition as status entry 1: DSH_SHK_DT is set.
            ctlPictureBox.Visible = Not IsDBNull(drHeader("DSH_SHK_DT"))

            ' Maximum is the detail count and Value starts at 1, matching intStartRow 1, so the
            ' scroll position and the first shown row use the same 1-based number.
            ctlVScrollBar.Maximum = drcDSMTemp.Count
            ctlVScrollBar.Value = 1
            intStartRow = 1
            LPsubSum()
        End If

        ' The scrollbar appears only when rows outnumber the slots; this line and everything below
        ' run on every call, both initial and after scrolling.
        ctlVScrollBar.Visible = drcDSMTemp.Count > c_INTMAXDETAIL
        ' Counts the rows left from intStartRow, capped at the slot count. With 14 rows, 6 slots
        ' and intStartRow 11, 14 - 10 = 4 rows are shown; with no rows the result is 0 and every
        ' slot is hidden.
        intViewRow = Math.Min(c_INTMAXDETAIL, drcDSMTemp.Count - (intStartRow - 1))

        For Each ctl As Control In grpDetail.Controls
            ' Controls whose name gives an index outside 1..c_INTMAXDETAIL keep their visibility;
            ' slots past intViewRow are hidden so values left from a fuller page do not show.
            Dim intIdx As Integer = LPintGetDisplayIndex(ctl.Name)
            If intIdx >= 1 AndAlso intIdx <= c_INTMAXDETAIL Then ctl.Visible = intIdx <= intViewRow
        Next

        For intCnt = 1 To intViewRow
            ' Slot intCnt reads row index intStartRow + intCnt - 2; at intStartRow 11, slot 1
            ' reads index 10, the eleventh detail.
            drRow = drcDSMTemp(intCnt - 1 + (intStartRow - 1))
            ' Slot controls are looked up in clcDetail by base name plus slot number, so renaming
            ' a designer control breaks this lookup.
            CType(clcDetail("txtLine" & intCnt), ClsITY011).Text = drRow("DSM_GYO_NO") & ""
            CType(clcDetail("lblJanCD" & intCnt), Label).Text = drRow("DSM_JAN_CD") & ""
            CType(clcDetail("txtShoCD" & intCnt), ClsITY011).Text = drRow("DSM_SHO_CD") & ""
            CType(clcDetail("txtNaibuCD" & intCnt), ClsITY011).Text = drRow("DSM_HSH_CD") & ""
            CType(clcDetail("txtShoNM" & intCnt), ClsITY011).Text = drRow("DSM_SHO_KANA") & ""
            CType(clcDetail("txtTani" & intCnt), ClsITY011).Text = LPstrTANIName(drRow("DSM_HTN_KBN") & "")
            CType(clcDetail("txtHTKKbn" & intCnt), ClsITY011).Text = drRow("DSM_HTK_KBN") & ""
            ' Val turns the blank text from a null column into 0, so numeric slots show 0 rather
            ' than failing.
            CType(clcDetail("numIrisu" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_IRISU") & "")
            CType(clcDetail("numTanisuBF" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_TEI_TAN") & "")
            CType(clcDetail("numTanisu" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_HTN_SU") & "")
            CType(clcDetail("numSuryoBF" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_TEI_SU") & "")
            CType(clcDetail("numSuryo" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_SU") & "")
            CType(clcDetail("numGentan" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_GEN_TAN") & "")
            CType(clcDetail("numGenkinBF" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_TEI_GNK") & "")
            CType(clcDetail("numGenkin" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_GEN_GAK") & "")
            CType(clcDetail("numBandor" & intCnt), ClsITY012).ValueText = Val(drRow("DSM_BAN_SU") & "")
            CType(clcDetail("txtSeizoubi" & intCnt), ClsITY011).Text = LPstrDate(drRow("DSM_SEI_DT"))
            CType(clcDetail("txtUkeire" & intCnt), ClsITY011).Text = LPstrDate(drRow("DSM_USE_DT"))
            ' Free columns go through LPstrGetBindTrnValue with the control's base name, the same
            ' way txtFree1 is filled for the header.
            CType(clcDetail("numFreeA" & intCnt), ClsITY011).Text = LPstrGetBindTrnValue("numFreeA", drRow)
            CType(clcDetail("numFreeB" & intCnt), ClsITY011).Text = LPstrGetBindTrnValue("numFreeB", drRow)
            With CType(clcDetail("cboReason" & intCnt), ComboBox)
                ' Same prefix match as cboUnsoten: an unknown reason code leaves the combo with no
                ' selection.
                .SelectedIndex = .FindString(drRow("DSM_KPN_RYU") & "")
            End With
            ' 製造日の入力は製造日管理 (DSM_HDK_KBN <> "0") の行だけ (ClsITA024 と同じ)
            CType(clcDetail("btnSeizoubi" & intCnt), Button).Enabled = (drRow("DSM_HDK_KBN") & "" <> "0")
        Next
    End Sub

    Private Function LPstrDate(ByVal objValue As Object) As String
        ' Null, blank, zero and text that does not start with a number all return an empty string,
        ' because Val gives 0 for each of them.
        If IsDBNull(objValue) OrElse Val(objValue & "") = 0 Then Return String.Empty
        ' Pads to eight digits, so 7 becomes "00000007"; Format rounds a fractional value, so
        ' 123.6 gives "00000124".
        Return Format(Val(objValue & ""), "00000000")
    End Function

    ''' <summary>見出し行 drH の伝票の ITTDSS を消す SQL。</summary>
    Private Function LPstrSQLDSSDel(ByRef drH As DataRow) As String
        ' The WHERE clause names eight keys, including BST_CD and MSE_CD, which the read query did
        ' not use, so the header row passed in must hold all eight.
        Return "DELETE FROM ITTDSS" & vbNewLine &
               "WHERE DSS_SYA_CD = " & LPstrEditSQL(drH("DSH_SYA_CD"), True, True) & vbNewLine &
               "AND   DSS_TRI_CD = " & LPstrEditSQL(drH("DSH_TRI_CD"), True, True) & vbNewLine &
               "AND   DSS_BST_CD = " & LPstrEditSQL(drH("DSH_BST_CD"), True, True) & vbNewLine &
               "AND   DSS_SEI_CD = " & LPstrEditSQL(drH("DSH_SEI_CD"), True, True) & vbNewLine &
               "AND   DSS_MSE_CD = " & LPstrEditSQL(drH("DSH_MSE_CD"), True, True) & vbNewLine &
               "AND   DSS_NOU_DT = " & LPstrEditSQL(drH("DSH_NOU_DT"), False) & vbNewLine &
               "AND   DSS_DEN_NO = " & LPstrEditSQL(drH("DSH_DEN_NO"), True, True) & vbNewLine &
               "AND   DSS_REN_NO = " & LPstrEditSQL(drH("DSH_REN_NO"), False)
    End Function

    '　≪ＳＱＬ文作成系≫
    '----------------------------------------------------------------------------------------
    '・（ＩＴＴＤＳＳ）追加ＳＱＬ文字列取得
    'UPGRADE_NOTE: blnUpdatedをblnUpdated_Renamedにアップグレードしました。 その他のコードでの変更可能性を解決するためのクリックはこちら: ' 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm "'"
    Private Function LPstrSQLDSSIns(ByRef blnUpdated_Renamed As Boolean, ByRef drUpdated As DataRow) As String

        ' Returned through blnUpdated_Renamed and never changed, so callers always receive True.
        Dim blnUpd As Boolean = True    '更新区分（判断値） True:再登録 False:更新
        Dim strINSSQL As String         '追加作業

        'ＳＱＬ文作成
        strINSSQL = "INSERT INTO ITTDSS(" _
                  & vbNewLine & " DSS_SYA_CD" _
                  & vbNewLine & ",DSS_BST_CD" _
                  & vbNewLine & ",DSS_MSE_CD" _
                  & vbNewLine & ",DSS_SEI_CD" _
                  & vbNewLine & ",DSS_TRI_CD" _
                  & vbNewLine & ",DSS_NOU_DT" _
                  & vbNewLine & ",DSS_DEN_NO" _
                  & vbNewLine & ",DSS_REN_NO" _
                  & vbNewLine & ",DSS_GYO_NO" _
                  & vbNewLine & ",DSS_SEI_GYO" _
                  & vbNewLine & ",DSS_SEI_DT" _
                  & vbNewLine & ",DSS_SHO_DT" _
                  & vbNewLine & ",DSS_STN_SU" _
                  & vbNewLine & ",DSS_SU" _
                  & vbNewLine & ",DSS_FIL_CHR1" _
                  & vbNewLine & ",DSS_FIL_CHR2" _
                  & vbNewLine & ",DSS_FIL_CHR3" _
                  & vbNewLine & ",DSS_FIL_CHR4" _
                  & vbNewLine & ",DSS_FIL_CHR5" _
                  & vbNewLine & ",DSS_FIL_NUM1" _
                  & vbNewLine & ",DSS_FIL_NUM2" _
                  & vbNewLine & ",DSS_FIL_NUM3" _
                  & vbNewLine & ",DSS_FIL_NUM4" _
                  & vbNewLine & ",DSS_FIL_NUM5" _
                  & vbNewLine & ",DSS_ADD_KBN" _
                  & vbNewLine & ",DSS_ADD_DT" _
                  & vbNewLine & ",DSS_UPD_KBN" _
                  & vbNewLine & ",DSS_UPD_DT" _
                  & vbNewLine & ",DSS_DEL_F" _
                  & vbNewLine & ") VALUES (" _
                  & vbNewLine & " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"

        ' A blank or null BST_CD is replaced by the chain code inside drUpdated before it is
        ' written; DataRow is a reference type, so the caller's table keeps the new value.
        If Trim(drUpdated("DSS_BST_CD") & String.Empty) = String.Empty Then
            drUpdated("DSS_BST_CD") = ITZ99Z.p_strChainCD
        End If
        ' Each value is appended in the order of the 29-column list above, after SYA_CD, which was
        ' taken from the chain code; adding or moving one value shifts every later column.
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_BST_CD"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_MSE_CD"), True, False)
        ' TRI_CD is not read from the row. The vendor code is quoted with its single quotes
        ' doubled, so O'K becomes 'O''K'.
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_SEI_CD"), True, False) _
                  & vbNewLine & ", '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_NOU_DT"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_DEN_NO"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_REN_NO"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_GYO_NO"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_SEI_GYO"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_SEI_DT"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_SHO_DT"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_STN_SU"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_SU"), False, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_CHR1"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_CHR2"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_CHR3"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_CHR4"), True, False)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_CHR5"), True, False)
        ' The five FIL_NUM values pass True as the third LPstrEditSQL argument, where the text and
        ' key columns pass False.
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_NUM1"), False, True)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_NUM2"), False, True)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_NUM3"), False, True)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_NUM4"), False, True)
        strINSSQL = strINSSQL _
                  & vbNewLine & ", " & LPstrEditSQL(drUpdated("DSS_FIL_NUM5"), False, True)
        ' A new row always gets ADD_KBN 1, UPD_KBN 1 and DEL_F 0, and ADD_DT and UPD_DT both get
        ' strNow.
        strINSSQL = strINSSQL _
                  & vbNewLine & ", 1" _
                  & vbNewLine & ",'" & strNow & "'" _
                  & vbNewLine & ", 1" _
                  & vbNewLine & ",'" & strNow & "'" _
                  & vbNewLine & ", 0" _
                  & vbNewLine & ") "

        '( 戻り値 )
        '   追加結果
        blnUpdated_Renamed = blnUpd

        Return strINSSQL

    End Function

    '//---------------------------------------------------------------------
    '// 機能      : 受入ヘッダーファイル（ＩＴＴＤＳＨ）更新SQL文字列取得
    '// 返り値    : SQL文字列
    '// 機能説明  : 受入ヘッダーファイル（ＩＴＴＤＳＨ）を更新する基本的なＳQＬ文を作成し、返す
    '// 備考      : 
    '//---------------------------------------------------------------------
    'UPGRADE_NOTE: blnUpdatedをblnUpdated_Renamedにアップグレードしました。 その他のコードでの変更可能性を解決するためのクリックはこちら: ' 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm "'"
    Private Function LPstrSQLDSHUpd(ByRef blnUpdated_Renamed As Boolean, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String

        Dim blnUpd As Boolean = False   '更新可能判断(true=更新する）
        Dim strNSEQL As String          '更新作業

        '更新項目
        '   (固定項目）
        '   日付
        '   更新区分
        '   更新日時
        strNSEQL = "UPDATE ITTDSH SET"
        ' JTS_DT here and UPD_DT below both get strNow, quoted as text.
        strNSEQL = strNSEQL & vbNewLine & " DSH_JTS_DT  = '" & strNow & "'"
        ' These seven date columns are set to NULL on every header update, whatever changed, and
        ' UPD_KBN becomes 2.
        strNSEQL = strNSEQL & vbNewLine & ",DSH_DHK_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_SPN_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_MPN_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_BJH_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_NMH_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_SHK_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_SHS_DT  = NULL"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_UPD_KBN = 2"
        strNSEQL = strNSEQL & vbNewLine & ",DSH_UPD_DT  = '" & strNow & "'"

        '作成ＳＱＬ文（ＷＨＥＲＥ文）
        strNSEQL = strNSEQL _
                 & vbNewLine & "WHERE DSH_SYA_CD  = " & LPstrEditSQL(drOrigin("DSM_SYA_CD"), True, False)
        ' The WHERE keys, from SYA_CD just above down to REN_NO, are read from drOrigin's DSM_
        ' columns. drOrigin must therefore be a detail row or carry the same column names; a
        ' header row throws on the missing column.
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_BST_CD  = " & LPstrEditSQL(drOrigin("DSM_BST_CD"), True, False)
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_SEI_CD  = " & LPstrEditSQL(drOrigin("DSM_SEI_CD"), True, False)
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_MSE_CD  = " & LPstrEditSQL(drOrigin("DSM_MSE_CD"), True, False)
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_TRI_CD  = " & LPstrEditSQL(drOrigin("DSM_TRI_CD"), True, False)
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_NOU_DT  = " & LPstrEditSQL(drOrigin("DSM_NOU_DT"), False, False)
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_DEN_NO  = " & LPstrEditSQL(drOrigin("DSM_DEN_NO"), True, False)
        strNSEQL = strNSEQL _
                 & vbNewLine & "AND   DSH_REN_NO  = " & LPstrEditSQL(drOrigin("DSM_REN_NO"), True, False)

        '( 戻り値 )
        '   SQL文字列
        '   更新結果
        '       True:更新対象項目あり False:更新対象項目なし
        LPstrSQLDSHUpd = strNSEQL
        blnUpdated_Renamed = blnUpd

    End Function

    '//---------------------------------------------------------------------
    '// 機能      : 受入明細ファイル（ＩＴＴＤＳＭ）更新SQL文字列取得
    '// 返り値    : SQL文字列（更新後値）
    '// 機能説明  : 受入明細ファイル（ＩＴＴＤＳＭ）を更新する基本的なＳQＬ文を作成し、返す
    '//           : 更新項目の内容は既に編集されていること
    '// 備考      : 
    '//---------------------------------------------------------------------
    'UPGRADE_NOTE: blnUpdatedをblnUpdated_Renamedにアップグレードしました。 その他のコードでの変更可能性を解決するためのクリックはこちら: ' 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm "'"
    Private Function LPstrSQLDSMUpd(ByRef blnUpdated_Renamed As Boolean, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String

        Dim blnUpd As Boolean = False   '更新可能判断(true=更新する）
        Dim strNSMQL As String          '更新作業

        '更新項目
        '   (固定項目）
        '       日付
        '       更新区分
        '       更新日時
        '   明細項目
        strNSMQL = "UPDATE ITTDSM SET "
        ' These three fixed columns are written on every call. The ten LPstrEditUpdSQL calls below
        ' each receive both rows and blnUpd, which starts False; whatever it holds after them is
        ' returned through blnUpdated_Renamed.
        strNSMQL = strNSMQL & vbNewLine & " DSM_JTS_DT  = '" & strNow & "'"
        strNSMQL = strNSMQL & vbNewLine & ",DSM_UPD_KBN = 2"
        strNSMQL = strNSMQL & vbNewLine & ",DSM_UPD_DT  = '" & strNow & "'"
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_HTN_SU", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_SU", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_GEN_TAN", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_BAI_TAN", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_GEN_GAK", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_BAI_GAK", drOrigin, drUpdated, False, False, True)
        ' KPN_RYU is the only column here passed with True as the fifth argument.
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_KPN_RYU", drOrigin, drUpdated, True, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_SEI_DT", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_SHO_DT", drOrigin, drUpdated, False, False, True)
        strNSMQL = strNSMQL & LPstrEditUpdSQL(blnUpd, "DSM_SEI_GYO", drOrigin, drUpdated, False, False, True)

        'ＳＱＬ文（ＷＨＥＲＥ文）
        strNSMQL = strNSMQL _
                 & vbNewLine & "WHERE DSM_SYA_CD  = " & LPstrEditSQL(drOrigin("DSM_SYA_CD"), True, False)
        ' The WHERE clause, from SYA_CD above down to GYO_NO, uses drOrigin's keys, so it targets
        ' the line as it was read even when drUpdated holds changed values.
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_BST_CD  = " & LPstrEditSQL(drOrigin("DSM_BST_CD"), True, False)
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_MSE_CD  = " & LPstrEditSQL(drOrigin("DSM_MSE_CD"), True, False)
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_TRI_CD  = " & LPstrEditSQL(drOrigin("DSM_TRI_CD"), True, False)
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_NOU_DT  = " & LPstrEditSQL(drOrigin("DSM_NOU_DT"), False, False)
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_DEN_NO  = " & LPstrEditSQL(drOrigin("DSM_DEN_NO"), True, False)
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_REN_NO  = " & LPstrEditSQL(drOrigin("DSM_REN_NO"), True, False)
        strNSMQL = strNSMQL _
                 & vbNewLine & "AND   DSM_GYO_NO  = " & LPstrEditSQL(drOrigin("DSM_GYO_NO"), False, False)

        '( 戻り値 )
        '   SQL文字列
        '   更新結果
        '       True:更新対象項目あり False:更新対象項目なし
        LPstrSQLDSMUpd = strNSMQL
        blnUpdated_Renamed = blnUpd

    End Function

End Class

' Lists delivery-header rows from table ITTDNH in a scrolling grid and narrows them through a
' chain of filter combo boxes. Rows are held in clcLine and copied into the fixed set of row
' controls in clcControl by LP_SetDataFrm; intTopRow, intDispRow and intMaxRow decide which slice
' is visible. LPblnSetcboDate fills the maker list, and each later combo's handler clears the
' combos below it and queries ITTDNH under the shared strSQL_allWhere clause. LP_UpdateProc writes
' every checked row back in one transaction, either stamping or clearing DNH_SHK_DT.
' checkNoShipFixData uses the same DNH_SHK_DT IS NULL test to warn about pending dates, and it
' keeps a "do not ask again" choice in a small XML file.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Imports ITOPDP.ClsComFunc
Imports ITZP.ClsComFunc
Imports ITYP.ClsComFunc

Partial Public Class ClsITOPD011
    Inherits System.Windows.Forms.Form


#Region "Structure"

    '-- コントロール収録用構造体
    Structure strControl
        ''' <summary>
        ''' Controls for one display row. LP_SetDataFrm fills clcControl(n) in order, with n = 1 for
        ''' the top visible row.
        ''' </summary>
        Public ctl_KAKUTEI As CheckBox
        Public ctl_NOU_DT As Control
        Public ctl_DEN_NO As Control
        Public ctl_SYA_CD As Control
        Public ctl_MSE_CD As Control
        Public ctl_MSE_NM As Control
        Public ctl_SU As Control
        Public ctl_GEN_GAK As Control
    End Structure

    '-- 作業用変数用構造体 
    Structure strLine
        ''' <summary>
        ''' Working copy of one data row in clcLine. LP_SetDataFrm displays the delivery date from
        ''' wk_KOUMOKU1 and the slip number from wk_KOUMOKU2, but LP_UpdateProc matches rows on
        ''' wk_NOU_DT and wk_DEN_NO, so both pairs must be kept consistent.
        ''' </summary>
        Public wk_KAKUTEI As Boolean      'チェックフラグ 
        Public wk_KOUMOKU1 As String      '項目１ 
        Public wk_KOUMOKU2 As String      '項目２ 
        Public wk_KOUMOKU3 As String      '項目３ 
        Public wk_KOUMOKU4 As String      '項目４
        Public wk_KOUMOKU5 As String      '項目５
        Public wk_MSE_CD As String        '見積コード
        Public wk_MSE_NM As String        '見積名
        Public wk_NOU_DT As String        '納品納品日
        Public wk_DEN_NO As String        '伝票No
        Public wk_BUN_CD As String        '分析コード
        Public wk_TMP1 As String          'その他項目
        Public wk_TMP2 As String          'その他項目
        Public wk_TMP3 As String          'その他項目
        Public wk_TMP4 As String          'その他項目
        Public wk_TMP5 As String          'その他項目
    End Structure

#End Region

#Region " フィールド宣言 "

    '-------------------------------------------------
    ' スクロールバーで使う変数群
    '-------------------------------------------------

    '-------------------------------------------------
    ' ユーティリティーで使う構造体
    '-------------------------------------------------
    '-------------------------------------------------
    ' グリッド用の変数群
    '-------------------------------------------------

    'コントロール収録用配列 

    '構造体用配列 

#End Region

#Region "ユーティリティー処理"
    ''' <summary>
    ''' Copies data row intTopRow into clcControl(1), the next row into clcControl(2), and so on for
    ''' intDispRow rows. It stops at intMaxRow, and any controls below that keep whatever they
    ''' showed before. Example: intTopRow 11, intDispRow 10 and intMaxRow 15 fill controls 1–5 from
    ''' rows 11–15.
    ''' </summary>
    Private Sub LP_SetDataFrm()
        Dim intLine As Integer
        Dim intControl As Integer
        Dim lngLoopCnt As Long
        intControl = 0
        For lngLoopCnt = intTopRow To intTopRow + intDispRow - 1
            If lngLoopCnt > intMaxRow Then
                Exit Sub
            End If
            intControl = intControl + 1
            With clcControl(intControl)

                .ctl_KAKUTEI.Checked = clcLine(lngLoopCnt).wk_KAKUTEI     '選択チェックフラグ
                .ctl_NOU_DT.Text = clcLine(lngLoopCnt).wk_KOUMOKU1        '納品日
                .ctl_DEN_NO.Text = clcLine(lngLoopCnt).wk_KOUMOKU2        '伝票No
                .ctl_SYA_CD.Text = clcLine(lngLoopCnt).wk_KOUMOKU3        '社コード
                .ctl_MSE_CD.Text = clcLine(lngLoopCnt).wk_TMP1            '見積コード
                .ctl_MSE_NM.Text = clcLine(lngLoopCnt).wk_TMP2            '見積名
                .ctl_SU.Text = clcLine(lngLoopCnt).wk_KOUMOKU4            '数量
                .ctl_GEN_GAK.Text = clcLine(lngLoopCnt).wk_KOUMOKU5       '原価金額

            End With
        Next
    End Sub

    ''' <summary>
    ''' Returns True only after the commit. Any parse or execute failure rolls back every row
    ''' updated so far in this call and leaves through Exit Function, so the result stays at the
    ''' Boolean default, False.
    ''' </summary>
    Private Function LP_UpdateProc() As Boolean

        Dim blnRtn As Boolean = False

        '---------------------------------------------------
        '-- 更新日時を退避しておく
        '---------------------------------------------------
        If Strings.Format(System.DateTime.Now, "yyyy").Length < 4 Then
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
        Else
            strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        '-----------------------------------------------------------------
        '同時更新排他制御処理 開始
        ITZ99Z.p_ITZ09D.BeginTrans()
        '同時更新排他制御処理 終了
        Dim strSQLCHK As String = ""
        Dim i As Long
        Dim strShk As String
        Dim strShk_FIL_NUM2 As String
        Dim intShk_FIL_NUM3 As Double


        ' Walks every row of clcLine from index 1, including rows that are scrolled off screen;
        ' only rows with wk_KAKUTEI set are updated.
        For i = 1 To UBound(clcLine, 1)

            '選択されているレコードのみ
            If Not clcLine(i).wk_KAKUTEI Then
                Continue For
            End If

            strSQLCHK = "UPDATE ITTDNH SET "
            ' This clearing branch sets the four columns back to NULL, so the row matches the
            ' DNH_SHK_DT IS NULL test in getNoShipFixData again. DNH_FIL_NUM5 is left as it was.
            If optKakutei.Checked Then
                strSQLCHK += "DNH_SHK_DT = NULL"
                strSQLCHK += ",DNH_SHH_DT = NULL"
                strSQLCHK += ",DNH_FIL_NUM2 = NULL "
                strSQLCHK += ",DNH_FIL_NUM3 = NULL "
            Else

                ' The code is the text before the first ':' in cboUnso (for example, '3:abc' gives
                ' '3'). An empty combo falls back to 0.
                If cboUnso.Text <> String.Empty Then
                    strShk = cboUnso.Text.Split(CChar(":"))(0)
                Else
                    strShk = "0"
                End If

                Dim strShkNum As String = ""
                Dim strGenGak As String = ""
                strShk_FIL_NUM2 = ""
                ' All three values are checked before this row's SQL is built. An empty or
                ' non-numeric txtSouHako therefore aborts the whole batch. wk_KOUMOKU5 has its
                ' commas stripped first.
                If Not LP_ToSqlNumber(txtSouHako.ValueText, strShk_FIL_NUM2) _
                    OrElse Not LP_ToSqlNumber(strShk, strShkNum) _
                    OrElse Not LP_ToSqlNumber(clcLine(i).wk_KOUMOKU5.Replace(",", ""), strGenGak) Then

                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    Exit Function
                End If

                ' strNow is written as quoted text, while the three numbers go in unquoted. Only
                ' the invariant digits-and-point form returned by LP_ToSqlNumber reaches the
                ' statement.
                strSQLCHK += "DNH_SHK_DT = '" & strNow & "'"
                strSQLCHK += ",DNH_FIL_NUM2 = " & strShk_FIL_NUM2
                strSQLCHK += ",DNH_FIL_NUM3 = " & strShkNum
                strSQLCHK += ",DNH_FIL_NUM5 = " & strGenGak

            End If

            strSQLCHK += " WHERE "

            ' Rows are matched on company, vendor, slip number and planned delivery date. The slip
            ' number has its quotes doubled. wk_NOU_DT is appended bare, so it must hold a plain
            ' number, like the yyyyMMdd integers compared with DNH_TNH_DT elsewhere in this file;
            ' otherwise Execute fails and the batch rolls back.
            strSQLCHK += "DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQLCHK += " AND DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            strSQLCHK += " AND DNH_DEN_NO = '" & Replace(clcLine(i).wk_DEN_NO, "'", "''") & "'"
            strSQLCHK += " AND DNH_TNH_DT = " & clcLine(i).wk_NOU_DT

            If Not ITZ99Z.p_ITZ09D.Execute(strSQLCHK) Then

                ITZ99Z.p_ITZ09D.RollbackTrans()
                Exit Function
            End If
        Next

        '-- コミット
        ITZ99Z.p_ITZ09D.CommitTrans()
        blnRtn = True

        Return blnRtn

        '-----------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Parses under the invariant culture with NumberStyles.Number, which accepts a sign,
    ''' surrounding spaces, one '.' and ',' group separators, and writes the value back in invariant
    ''' form. Example: '1,234.50' becomes '1234.50', because Decimal keeps the scale. Empty or
    ''' non-numeric text returns False and leaves strNumber unchanged.
    ''' </summary>
    Private Function LP_ToSqlNumber(ByVal strValue As String, ByRef strNumber As String) As Boolean
        Dim decValue As Decimal
        If Not Decimal.TryParse(strValue, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, decValue) Then
            Return False
        End If
        strNumber = decValue.ToString(Globalization.CultureInfo.InvariantCulture)
        Return True
    End Function

    ''' <summary>
    ''' Fills cboMakerCD with the distinct non-empty DNH_FIL_CHR2 values. The list starts with a
    ''' blank item at index 0, which the handlers read as no choice, and '指定なし' at index 1, which
    ''' they turn into a filter on the empty string. If the query yields nothing, the combo is left
    ''' untouched; a single empty value yields only the two fixed items.
    ''' </summary>
    Private Sub LPblnSetcboDate()
        Dim strSQL As String
        Dim strBufDNH_FIL_CHR2() As Object 'メーカーコード
        '-----------------------------------------------------------------

        'メーカーコード
        strSQL = ""
        strSQL += " SELECT DISTINCT ITTDNH.DNH_FIL_CHR2" + vbCrLf
        strSQL += " FROM ITTDNH " + vbCrLf

        strSQL += strSQL_allWhere
        strSQL += " AND ITTDNH.DNH_FIL_CHR2 <> ''"

        Call ITZ99Z.p_ITZ09G.GetCboString(strBufDNH_FIL_CHR2, 0, strSQL, False)

        If strBufDNH_FIL_CHR2.GetLength(0) = 0 Then
            Exit Sub
        End If
        If strBufDNH_FIL_CHR2.GetLength(0) = 1 Then
            If strBufDNH_FIL_CHR2.GetValue(0) = "" Then
                With cboMakerCD
                    .Items.Clear()
                    .Items.Add("")
                    .Items.Add("指定なし")
                End With
                Exit Sub
            End If
        End If
        With cboMakerCD
            .Items.Clear()
            .Items.Add("")
            .Items.Add("指定なし")
            .Items.AddRange(CType(strBufDNH_FIL_CHR2.Clone, Object()))
        End With

    End Sub

#End Region

#Region "イベント処理"
    ''' <summary>
    ''' LP_SaveToArray runs while intTopRow still points at the old window. The top row moves only
    ''' while a full page still fits. With intDispRow 10 and intMaxRow 25, Value 15 shows rows
    ''' 16–25, while Value 16 would need row 26, so the display stays put.
    ''' </summary>
    Private Sub ctlScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlScrollBar.ValueChanged
        LP_SaveToArray(0)
        If ctlScrollBar.Value + intDispRow <= intMaxRow Then
            intTopRow = ctlScrollBar.Value + 1
            LP_SetDataFrm()
        End If
    End Sub

    ''' <summary>
    ''' All dependent combos are cleared first, so no stale date, quote, time or place survives a
    ''' maker change. Index 0 sets blnNouDtSelFlg to False and stops here; any other index sets it
    ''' to True and filters on the maker.
    ''' </summary>
    Private Sub cboMakerCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMakerCD.SelectedIndexChanged
        Dim strSQL As String
        Dim strBufDNH_TNH_DT() As Object '納品予定日
        '-----------------------------------------------------------------

        Dim strDNH_FIL_CHR2 As String 'メーカーコード

        cboNohinDate.Items.Clear()
        cboMse.Items.Clear()
        cboNioro.Items.Clear()
        CboNouTM.Items.Clear()
        cboSyuDt.Items.Clear()

        If cboMakerCD.SelectedIndex > 0 Then
            If cboMakerCD.Text = "指定なし" Then
                strDNH_FIL_CHR2 = String.Empty
            Else
                strDNH_FIL_CHR2 = cboMakerCD.Text
            End If
            blnNouDtSelFlg = True
        Else
            blnNouDtSelFlg = False
            Exit Sub
        End If

        '納品日
        strSQL = ""
        ' DNH_TNH_DT is cut into yyyy/MM/dd with Mid and & inside the query;
        ' cboNohinDate_SelectedIndexChanged later parses this text back with CDate.
        strSQL += " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" + vbCrLf
        strSQL += " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" + vbCrLf
        strSQL += " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " + vbCrLf
        strSQL += " FROM ITTDNH " + vbCrLf
        strSQL += strSQL_allWhere + vbCrLf

        If cboMakerCD.SelectedIndex > 0 Then
            strSQL += " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(strDNH_FIL_CHR2, "'", "''") & "'" & vbCrLf
        End If

        'SQL実行、データセット
        Call ITZ99Z.p_ITZ09G.GetCboString(strBufDNH_TNH_DT, 0, strSQL, True)

        If strBufDNH_TNH_DT.GetLength(0) = 0 Then
            Exit Sub
        End If

        With cboNohinDate
            .Items.Clear()
            .Items.AddRange(CType(strBufDNH_TNH_DT.Clone, Object()))
        End With
    End Sub

    ''' <summary>
    ''' Needs both a maker and a date at index above 0; otherwise it returns after clearing the
    ''' quote, time, shipping-date and place combos. The chosen yyyy/MM/dd text goes through CDate
    ''' back to an eight-digit yyyyMMdd string. Option Strict Off lets that string convert to
    ''' Integer, so it can be compared with DNH_TNH_DT unquoted.
    ''' </summary>
    Private Sub cboNohinDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNohinDate.SelectedIndexChanged

        Dim strSQL As String
        Dim strBufDNH_MSE_CD() As Object 'DNH_MSE_CD '見積コード、DNH_MSE_NM '見積名
        Dim intDNH_TNH_DT As Integer  '納品予定

        Dim strDNH_FIL_CHR2 As String 'メーカーコード

        cboMse.Items.Clear()
        cboNioro.Items.Clear()
        CboNouTM.Items.Clear()
        cboSyuDt.Items.Clear()

        If cboMakerCD.SelectedIndex > 0 Then
            If cboMakerCD.Text = "指定なし" Then
                strDNH_FIL_CHR2 = String.Empty
            Else
                strDNH_FIL_CHR2 = cboMakerCD.Text
            End If
        Else
            Exit Sub
        End If

        If cboNohinDate.SelectedIndex > 0 Then
            intDNH_TNH_DT = CDate(cboNohinDate.Text).ToString("yyyyMMdd")
            blnNouDtSelFlg = True
        Else
            blnNouDtSelFlg = False
            Exit Sub
        End If

        '見積Ｃｄ、名称
        strSQL = ""
        strSQL += " SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" + vbCrLf
        strSQL += " FROM ITTDNH " + vbCrLf

        strSQL += strSQL_allWhere + vbCrLf

        If cboNohinDate.SelectedIndex > 0 Then
            strSQL += " AND ITTDNH.DNH_TNH_DT = " & intDNH_TNH_DT & vbCrLf
        End If

        If cboMakerCD.SelectedIndex > 0 Then
            strSQL += " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(strDNH_FIL_CHR2, "'", "''") & "'" & vbCrLf
        End If


        'SQL実行、データセット
        Call ITZ99Z.p_ITZ09G.GetCboString(strBufDNH_MSE_CD, 1, strSQL, True)

        If strBufDNH_MSE_CD.GetLength(0) = 0 Then
            Exit Sub
        End If

        With cboMse
            .Items.Clear()
            .Items.AddRange(CType(strBufDNH_MSE_CD.Clone, Object()))
        End With

    End Sub

    ''' <summary>
    ''' Needs a maker and a quote chosen, then fills the time, shipping-date and place combos from
    ''' three queries with the same filters. The date filter is added only when a date is selected.
    ''' Any of these combos that ends up with exactly two items gets index 1 selected automatically.
    ''' </summary>
    Private Sub cboMse_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMse.SelectedIndexChanged

        Dim strSQL As String
        Dim strBufDNH_FIL_NUM1() As Object '納品時間
        Dim strBufDNH_FIL_NUM4() As Object '出荷日
        Dim strBufDNH_FIL_CHR4() As Object '荷降場所
        Dim intDNH_TNH_DT As Integer
        Dim strMSE() As String            '見積コード・名称
        Dim strDNH_FIL_CHR2 As String 'メーカーコード

        cboNioro.Items.Clear()
        CboNouTM.Items.Clear()
        cboSyuDt.Items.Clear()

        If cboMakerCD.SelectedIndex > 0 Then
            If cboMakerCD.Text = "指定なし" Then
                strDNH_FIL_CHR2 = String.Empty
            Else
                strDNH_FIL_CHR2 = cboMakerCD.Text
            End If
        Else
            Exit Sub
        End If

        If cboNohinDate.SelectedIndex > 0 Then
            intDNH_TNH_DT = CDate(cboNohinDate.Text).ToString("yyyyMMdd")
        End If

        If cboMse.SelectedIndex > 0 Then
            ' Only the part before the first ':' is used as DNH_MSE_CD; text without a ':' is used
            ' whole.
            strMSE = cboMse.Text.Split(CChar(":"))
        Else
            Exit Sub
        End If

        '納品時間
        strSQL = ""
        ' FORMAT with '00:00' pads the number to four digits around a colon, so 930 becomes 09:30.
        ' Sorting on the same text keeps the times in clock order.
        strSQL += " SELECT  DISTINCT FORMAT(ITTDNH.DNH_FIL_NUM1,'00:00') as NOU_TM" + vbCrLf
        strSQL += " FROM ITTDNH " + vbCrLf
        strSQL += strSQL_allWhere
        strSQL += " AND ITTDNH.DNH_FIL_NUM1 IS NOT NULL " + vbCrLf
        If cboMakerCD.SelectedIndex > 0 Then
            strSQL += " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(strDNH_FIL_CHR2, "'", "''") & "'" & vbCrLf
        End If
        If cboNohinDate.SelectedIndex > 0 Then
            strSQL += "AND ITTDNH.DNH_TNH_DT = " & intDNH_TNH_DT & vbCrLf
        End If
        strSQL += " AND ITTDNH.DNH_MSE_CD='" & Replace(strMSE(0), "'", "''") & "' " & vbCrLf
        strSQL += " ORDER BY  FORMAT(ITTDNH.DNH_FIL_NUM1,'00:00') "
        'SQL実行、データセット
        Call ITZ99Z.p_ITZ09G.GetCboString(strBufDNH_FIL_NUM1, 0, strSQL, True)

        If strBufDNH_FIL_NUM1.GetLength(0) > 0 Then

            ' A zero time formats as '00:00', which sorts ahead of every other time. If present,
            ' it therefore sits at index 1, where it is replaced by c_strNohinDtDef.
            If strBufDNH_FIL_NUM1.Length > 1 AndAlso CStr(strBufDNH_FIL_NUM1(1)) = "00:00" Then
                strBufDNH_FIL_NUM1(1) = c_strNohinDtDef
            End If

            With CboNouTM
                .Items.Clear()
                .Items.AddRange(CType(strBufDNH_FIL_NUM1.Clone, Object()))

                If .Items.Count = 2 Then

                    .SelectedIndex = 1

                End If
            End With
        End If

        '出荷日
        strSQL = ""
        ' Each '#' prints a digit only where the number has one, so 12345678 becomes 1234/56/78
        ' and zero becomes '//'. Because '/' sorts before any digit, that '//' lands at index 1.
        strSQL += " SELECT  DISTINCT FORMAT(ITTDNH.DNH_FIL_NUM4,'####/##/##') as SYU_DT " + vbCrLf
        strSQL += " FROM ITTDNH " + vbCrLf
        strSQL += strSQL_allWhere
        strSQL += " AND ITTDNH.DNH_FIL_NUM4 IS NOT NULL " + vbCrLf
        If cboMakerCD.SelectedIndex > 0 Then
            strSQL += " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(strDNH_FIL_CHR2, "'", "''") & "'" & vbCrLf
        End If
        If cboNohinDate.SelectedIndex > 0 Then
            strSQL += "AND ITTDNH.DNH_TNH_DT = " & intDNH_TNH_DT & vbCrLf
        End If
        strSQL += " AND ITTDNH.DNH_MSE_CD='" & Replace(strMSE(0), "'", "''") & "' " & vbCrLf
        strSQL += " ORDER BY  FORMAT(ITTDNH.DNH_FIL_NUM4,'####/##/##') "
        'SQL実行、データセット
        Call ITZ99Z.p_ITZ09G.GetCboString(strBufDNH_FIL_NUM4, 0, strSQL, True)

        If strBufDNH_FIL_NUM4.GetLength(0) > 0 Then

            If strBufDNH_FIL_NUM4.Length > 1 AndAlso CStr(strBufDNH_FIL_NUM4(1)) = "//" Then
                strBufDNH_FIL_NUM4(1) = c_strNohinDtDef
            End If

            With cboSyuDt
                .Items.Clear()
                .Items.AddRange(CType(strBufDNH_FIL_NUM4.Clone, Object()))

                If .Items.Count = 2 Then

                    .SelectedIndex = 1

                End If
            End With
        End If

        '荷降
        strSQL = ""
        strSQL += " SELECT  DISTINCT ITTDNH.DNH_FIL_CHR4 " + vbCrLf
        strSQL += " FROM ITTDNH " + vbCrLf
        strSQL += strSQL_allWhere

        If cboMakerCD.SelectedIndex > 0 Then
            strSQL += " AND ITTDNH.DNH_FIL_CHR2 = '" & Replace(strDNH_FIL_CHR2, "'", "''") & "'" & vbCrLf
        End If

        If cboNohinDate.SelectedIndex > 0 Then
            strSQL += "AND ITTDNH.DNH_TNH_DT = " & intDNH_TNH_DT & vbCrLf
        End If
        strSQL += " AND ITTDNH.DNH_MSE_CD='" & Replace(strMSE(0), "'", "''") & "' " & vbCrLf
        strSQL += " ORDER BY   ITTDNH.DNH_FIL_CHR4 "
        'SQL実行、データセット
        Call ITZ99Z.p_ITZ09G.GetCboString(strBufDNH_FIL_CHR4, 0, strSQL, True)

        ' An empty result leaves cboNioro empty, since it was already cleared at the top of the
        ' handler.
        If strBufDNH_FIL_CHR4.GetLength(0) = 0 Then
            Exit Sub
        End If

        ' Blank place names sort first, so a blank or space-only value at index 1 is shown as
        ' c_strNohinDtDef instead.
        If strBufDNH_FIL_CHR4.Length > 1 AndAlso CStr(strBufDNH_FIL_CHR4(1)).Trim = "" Then
            strBufDNH_FIL_CHR4(1) = c_strNohinDtDef
        End If

        With cboNioro
            .Items.Clear()
            .Items.AddRange(CType(strBufDNH_FIL_CHR4.Clone, Object()))

            If .Items.Count = 2 Then

                .SelectedIndex = 1

            End If
        End With
    End Sub

#End Region

#Region " 入荷予定データ未作成情報 "
    ''' <summary>
    ''' 入荷予定データ未作成情報が存在するかチェックする
    ''' </summary>
    ''' <returns>True:情報が存在する False:情報が存在しない・チェックしない</returns>
    ''' <remarks>チェックをしない場合もTrueを返す</remarks>
    Private Function checkNoShipFixData() As Boolean

        ' Returns True when the screen may close and False only when the user answers No. It skips
        ' the dialog and returns True when the saved setting suppresses it, when no pending dates
        ' are found, or when anything throws. Cancel followed by Yes writes ShowDialog FALSE, so
        ' later calls stop at the getGNFile check.
        Try
            Dim ret_Check As Integer = 0
            Dim ret_Dialog As DialogResult = DialogResult.No
            Dim ret_Dialog_Cancel As DialogResult = DialogResult.No

            ' The setting file sits under the XML path in a folder named after the chain code, so
            ' each chain code keeps its own choice.
            Dim gnFilePath As String = System.IO.Path.Combine(System.IO.Path.Combine(CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09E.p_strXMLPath, CType(ITO99Z, ITZP.ClsITZ99Z).p_strChainCD), GN_MSG_SET_FILE)
            Dim strMsg As String = String.Empty

            ret_Check = getGNFile(gnFilePath)
            ' Only 2 (a file whose ShowDialog is not TRUE) skips the check; 0 and 1 both go on to
            ' the dialog.
            If ret_Check = 2 Then
                Return True
            End If

            '入荷予定未作成の取得
            If getNoShipFixData(strMsg) = False Then
                Return True
            End If

            strMsg = "以下のデータは入荷予定データ未作成です。" & vbNewLine & strMsg & vbNewLine & vbNewLine

            strMsg += "入荷予定データ作成画面を閉じますか？" & vbNewLine
            strMsg += "※「キャンセル」を選択すると今後は当確認メッセージは表示されません。" & vbNewLine & vbNewLine

            ' MsgBox returns a MsgBoxResult; comparing it with DialogResult works because both
            ' enums use the same numbers for Yes, No and Cancel.
            ret_Dialog = MsgBox(strMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, "入荷予定データ作成確認")

            'MSG 終了
            If ret_Dialog = DialogResult.Yes Then
                Return True
            ElseIf ret_Dialog = DialogResult.No Then
                Return False
            ElseIf ret_Dialog = DialogResult.Cancel Then
                ret_Dialog_Cancel = MsgBox("今後は確認メッセージは表示されませんが、よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "入荷予定データ作成確認")
                ' Answering No to this follow-up leaves the file unchanged, but this call still
                ' returns True.
                If ret_Dialog_Cancel = DialogResult.Yes Then
                    CreateGNFile(gnFilePath, False)
                End If
                Return True
            End If

        Catch ex As Exception
            Return True
        End Try

    End Function

    ''' <summary>
    ''' 入荷予定データ未作成情報を取得する
    ''' </summary>
    ''' <returns>True:情報が存在する False:情報が存在しない</returns>
    Private Function getNoShipFixData(ByRef strMsg As String) As Boolean

        ' Counts pending slips per planned delivery date for the current company and vendor: not
        ' deleted, a non-zero date, and DNH_SHS_DT, DNH_SHK_DT and DNH_TEL_DT all NULL. Slips
        ' stamped by LP_UpdateProc drop out of the count, and its clearing branch brings them
        ' back. Returns False when the reader cannot be opened or no group is found.
        Try
            Dim sqlCommand As String = String.Empty
            Dim strDate As String = String.Empty
            Dim intCnt As Integer = 0

            '入荷予定データ作成
            sqlCommand = "SELECT DNH_TNH_DT, COUNT(*) AS CNT FROM ITTDNH"
            sqlCommand += " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf           '社コード
            sqlCommand += " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf           '取引先コード(発注先)
            sqlCommand += " AND ITTDNH.DNH_TNH_DT <> 0 "           '納品予定日
            sqlCommand += " AND ITTDNH.DNH_TNH_DT IS NOT NULL " + vbCrLf           '納品予定日
            sqlCommand += " AND ITTDNH.DNH_SHS_DT IS NULL " + vbCrLf
            sqlCommand += " AND ITTDNH.DNH_SHK_DT IS NULL " + vbCrLf
            sqlCommand += " AND ITTDNH.DNH_TEL_DT IS NULL " + vbCrLf
            sqlCommand += " AND ITTDNH.DNH_DEL_F = 0 "           '削除されていない
            sqlCommand += " GROUP BY DNH_TNH_DT "
            sqlCommand += " ORDER BY DNH_TNH_DT DESC "

            With ITZ99Z.p_ITZ09D
                If Not .OpenReader(.p_oleRdr, sqlCommand) Then
                    Return False
                End If

                Do While .p_oleRdr.Read()

                    ' Dates arrive newest first. Five are listed, and the notice is appended only
                    ' when a sixth group exists, so exactly five dates produce no notice.
                    If intCnt = 5 Then
                        strMsg &= "※最新の５日分のみを表示しています。"
                        Exit Do
                    End If

                    strDate = .GetString(.p_oleRdr, "DNH_TNH_DT")

                    strMsg &= "納品予定日：" & Mid(strDate, 1, 4) & "/" & Mid(strDate, 5, 2) & "/" & Mid(strDate, 7, 2)
                    strMsg &= "    未作成伝票数：" & .GetString(.p_oleRdr, "CNT") & vbNewLine
                    intCnt += 1
                Loop

                'クローズ処理
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            End With

            If intCnt = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' GNファイル作成処理
    ''' </summary>
    ''' <param name="setFilePath">設定ファイルパス</param>
    ''' <param name="showDialogFlag">メッセージダイアログ表示フラグ</param>
    ''' <returns></returns>
    ''' <remarks>GNファイル作成処理</remarks>
    Private Function CreateGNFile(ByVal setFilePath As String, ByVal showDialogFlag As Boolean) As Boolean

        ' Writes a one-row XML setting: DataSet MsgSetting, table MsgSet, column ShowDialog
        ' holding 'TRUE' or 'FALSE' from the flag. WriteXml replaces any existing file, and
        ' getGNFile reads the same layout back. Errors are passed up to the caller.
        Try

            Dim ds As New DataSet
            Dim dr As DataRow = Nothing
            Dim dt As New DataTable

            'テーブル名設定
            dt.TableName = "MsgSet"
            'カラム名設定
            dt.Columns.Add("ShowDialog")

            'データセットの作成
            ds = New DataSet
            ds.DataSetName = "MsgSetting"
            ds.Tables.Add(dt)

            'レコード追加
            dr = ds.Tables(0).NewRow()
            dr.Item("ShowDialog") = showDialogFlag.ToString().ToUpper()
            ds.Tables(0).Rows.Add(dr)
            'XMLの出力
            ds.WriteXml(setFilePath)

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' GNファイル読込処理
    ''' </summary>
    ''' <param name="setFilePath">設定ファイルパス</param>
    ''' <returns></returns>
    ''' <remarks>GNファイル読込処理</remarks>
    Private Function getGNFile(ByVal setFilePath As String) As Integer

        ' Returns 0 when the file is missing or holds no rows (deleting an empty file first), 1
        ' when ShowDialog is TRUE in any letter case, and 2 for any other value. Read errors are
        ' rethrown, and checkNoShipFixData turns them into True without showing the dialog.
        Try
            Dim ds As New DataSet
            Dim showDialog As String = String.Empty
            Dim intRet As Integer = 0

            'ファイル未作成の場合0を返す
            If System.IO.File.Exists(setFilePath) = False Then
                Return 0
            End If

            'ファイル読込
            ds.ReadXml(setFilePath)

            '空の場合削除のうえ、0を返す
            If ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                System.IO.File.Delete(setFilePath)
                Return 0
            End If

            showDialog = ds.Tables(0).Rows(0)("ShowDialog")

            If showDialog.ToUpper = "TRUE" Then
                Return 1
            End If

            Return 2

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class

' Turns header rows and their detail rows into flat rows of a send dataset, with one output row
' per detail line. LP_blnDataSet takes the header rows of dt that have a non-empty DSH_SYA_CD,
' sorted by a mode-dependent key list, and finds each header's details in dtt with a DataTable
' filter expression. It then appends rows to ds.Tables(0). Work variables carried across
' iterations remember the previous row's keys, so group and slip fields are written only on the
' first line of a group or slip and are blank on the lines after it, while two counters number the
' groups and slips. These breaks compare each row with the one before, so they rely on dt being
' sorted by the keys they compare. The function shows a message and returns False when no row was
' added or an exception occurs.
Partial Public Class ClsITA014

#Region "データセット作成"
    ''' <summary>
    ''' 機能  ：送信データセットを作成する
    ''' </summary>
    ''' <param name="ds">   (OUT)データセット</param>
    ''' <param name="dt">   (IN)伝送データ</param>
    ''' <param name="dtt">  (IN)コメントデータ</param>
    ''' <returns>TRUE:正常  FALSE:異常</returns>
    Public Function LP_blnDataSet(ByRef ds As DataSet, ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean

        '******************************************************************************
        '機能  :送信データセット作成
        '******************************************************************************

        Dim intINSCnt As Integer = 0        'データセット行数確認用

        ' strSQL holds a filter expression passed to dtt.Select, not a query sent to a database.
        Dim strSQL As String
        ' Holds the filtered and sorted header rows. The loop below indexes them with intCnt and
        ' may write DSH_HSI_CD back into them.
        Dim da() As DataRow

        'データセット用
        Dim inqrow As DataRow

        ' Holds the last seen DSH_TRI_CD, not a DSH_SYA_CD value. Together with strWK_NOU_DT it
        ' decides when all group state below is reset.
        Dim strSYA_CD As String = ""     '取引先コード
        Dim strWK_NOU_DT As String = ""  '受信日付
        ' The intWK_* and strWK_* values hold the keys of the current group, so each row can be
        ' compared with the row before it. They start at 0 or empty and return to those values
        ' whenever the reset check at the top of the detail loop fires.
        Dim intWK_NOU_DT As Integer = 0  '納品日
        Dim intWK_HAT_DT As Integer = 0  '発注日
        Dim strWK_HSI_CD As String = ""  '品単位コード
        Dim strWK_MSE_CD As String = ""  '見積コード
        Dim strWK_NOS_CD As String = ""  '納品書コード
        ' These two are kept across rows only in normal mode, where they take part in the group
        ' break.
        Dim WK_SEI_NM As String = ""     '請求先名
        Dim WK_MSE_NM As String = ""     '見積名
        ' Group counter written to RA033_GRP1_KBN. It is incremented at each group break and set
        ' back to 0 when DSH_TRI_CD changes, so groups are numbered 1, 2, ... within each partner
        ' code.
        Dim intMEI_SU As Integer = 0     '件数
        ' Slip counter written to RA033_GRP2_KBN. It is set to 0 at each group break and
        ' incremented when DSH_DEN_NO or DSH_REN_NO changes inside the group, so a group's first
        ' slip is 0 and the next ones are 1, 2, ...
        Dim intPAG_SU As Integer = 0     '請求明細枚数
        Dim strWK_REN_NO As String = ""  '連番
        Dim strWK_DEN_NO As String = ""  '伝票番号

        ' Filter for dt.Select: header rows whose DSH_SYA_CD is empty produce no output.
        Const cDSH_SYA = "DSH_SYA_CD <> ''"                                     'フィルター
        ' Sort order for dt.Select. It lists the keys the break checks compare, because a break is
        ' detected only when a key differs from the previous row's. Mode 10 leaves out DSH_SEI_NM
        ' and DSH_MSE_NM because its break check does not read them.
        Dim cDSH_SRT As String = ""                                             'ソート


        'DB項目サブセット選択
        If ITZ99Z.p_intChainMod = 10 Then
            '合算
            cDSH_SRT = "DSH_TRI_CD,DSH_NOU_DT,DSH_HAT_DT,DSH_HSI_CD," & _
                        "DSH_MSE_CD,DSH_NOS_CD,DSH_DEN_NO,DSH_REN_NO"
        Else
            '通常
            cDSH_SRT = "DSH_TRI_CD,DSH_NOU_DT,DSH_HAT_DT,DSH_HSI_CD," & _
                       "DSH_MSE_CD,DSH_NOS_CD,DSH_SEI_NM,DSH_MSE_NM,DSH_DEN_NO,DSH_REN_NO"
        End If

        ' Runs before the Try, so an error in the filter or sort expression is not caught here and
        ' reaches the caller. An empty result skips both loops and ends at the no-data message.
        da = dt.Select(cDSH_SYA, cDSH_SRT)
        Try
            For intCnt As Integer = 0 To da.GetUpperBound(0)

                '明細取得
                strSQL = "      DSM_SYA_CD = " & LPstrEditSQL(da(intCnt).Item("DSH_SYA_CD"), True, False, "")
                ' Each header key is turned into a literal by LPstrEditSQL and ANDed into one
                ' expression over the eight key columns of the detail table. DSH_NOU_DT is the
                ' only key passed with False as the second argument.
                strSQL += " AND DSM_BST_CD = " & LPstrEditSQL(da(intCnt).Item("DSH_BST_CD"), True, False, "")
                strSQL += " AND DSM_MSE_CD = " & LPstrEditSQL(da(intCnt).Item("DSH_MSE_CD"), True, False, "")
                strSQL += " AND DSM_SEI_CD = " & LPstrEditSQL(da(intCnt).Item("DSH_SEI_CD"), True, False, "")
                strSQL += " AND DSM_TRI_CD = " & LPstrEditSQL(da(intCnt).Item("DSH_TRI_CD"), True, False, "")
                strSQL += " AND DSM_NOU_DT = " & LPstrEditSQL(da(intCnt).Item("DSH_NOU_DT"), False, False, "")
                strSQL += " AND DSM_DEN_NO = " & LPstrEditSQL(da(intCnt).Item("DSH_DEN_NO"), True, False, "")
                strSQL += " AND DSM_REN_NO = " & LPstrEditSQL(da(intCnt).Item("DSH_REN_NO"), True, False, "")

                ' The details of this header, in DSM_GYO_NO order. When none match, the inner loop
                ' runs zero times and the header adds no output row.
                Dim idr2() As DataRow = dtt.Select(strSQL, "DSM_GYO_NO")

                '取得レコード数分データセット
                For inti As Integer = 0 To idr2.GetUpperBound(0)
                    ' One new output row per detail line. The header values copied next are
                    ' repeated on every line, unlike the group and slip fields further down.
                    inqrow = ds.Tables(0).NewRow
                    ' strReceive is not assigned in this method. The same value goes into every
                    ' row and is also what the reset check stores as the remembered date.
                    inqrow("RA033_RCV_DT") = strReceive                     '受信日付
                    inqrow("RA033_TRI_CD") = da(intCnt).Item("DSH_TRI_CD")  '取引先コード
                    inqrow("RA033_TRI_NM") = ITZ99Z.p_strVenderNM                  '取引先名
                    inqrow("RA033_SYA_CD") = da(intCnt).Item("DSH_SYA_CD")  '車種コード
                    inqrow("RA033_SYA_NM") = da(intCnt).Item("DSH_SYA_NM")  '車名

                    ' Reset check: it fires on the first row and whenever DSH_TRI_CD differs from
                    ' the previous row. It compares strReceive rather than a row value, and
                    ' nothing in this method assigns strReceive, so after the first row only a
                    ' partner code change can trigger it.
                    If (strSYA_CD <> da(intCnt).Item("DSH_TRI_CD") Or _
                        strWK_NOU_DT <> strReceive) Then

                        strSYA_CD = da(intCnt).Item("DSH_TRI_CD")
                        strWK_NOU_DT = strReceive

                        intWK_NOU_DT = 0
                        intWK_HAT_DT = 0
                        strWK_HSI_CD = ""
                        strWK_MSE_CD = ""
                        strWK_NOS_CD = ""
                        strWK_REN_NO = ""
                        strWK_DEN_NO = ""

                        intMEI_SU = 0
                        intPAG_SU = 0

                        ' In mode 10 the two names are left as they are; that mode's break check
                        ' never reads them.
                        If ITZ99Z.p_intChainMod <> 10 Then
                            '通常モードの時は初期化
                            WK_SEI_NM = ""
                            WK_MSE_NM = ""
                        End If
                    End If


                    ' Writes back into the source row of dt, so the caller's table also holds
                    ' String.Empty afterwards. This lets the comparisons and assignments below
                    ' treat the value as text rather than DBNull.
                    If IsDBNull(da(intCnt).Item("DSH_HSI_CD")) Then
                        da(intCnt).Item("DSH_HSI_CD") = String.Empty
                    End If

                    '金属一括
                    If ITZ99Z.p_intChainMod = 10 Then

                        ' Mode 10 group break: a new group starts when the delivery date, order
                        ' date, DSH_HSI_CD, DSH_MSE_CD or DSH_NOS_CD differs from the previous
                        ' row's. A null date is treated as 0 both here and when it is stored.
                        If intWK_NOU_DT <> IIf(IsDBNull(da(intCnt).Item("DSH_NOU_DT")), 0, da(intCnt).Item("DSH_NOU_DT")) _
                            Or intWK_HAT_DT <> IIf(IsDBNull(da(intCnt).Item("DSH_HAT_DT")), 0, da(intCnt).Item("DSH_HAT_DT")) _
                            Or strWK_HSI_CD <> da(intCnt).Item("DSH_HSI_CD") _
                            Or strWK_MSE_CD <> da(intCnt).Item("DSH_MSE_CD") _
                            Or strWK_NOS_CD <> da(intCnt).Item("DSH_NOS_CD") Then

                            ' DEN_NO and REN_NO are remembered here as well, so the group's first
                            ' slip counts as already seen and keeps slip counter 0.
                            intWK_NOU_DT = IIf(IsDBNull(da(intCnt).Item("DSH_NOU_DT")), 0, da(intCnt).Item("DSH_NOU_DT"))            '納品日
                            intWK_HAT_DT = IIf(IsDBNull(da(intCnt).Item("DSH_HAT_DT")), 0, da(intCnt).Item("DSH_HAT_DT"))            '発注日
                            strWK_HSI_CD = da(intCnt).Item("DSH_HSI_CD")            '品単位コード
                            strWK_MSE_CD = da(intCnt).Item("DSH_MSE_CD")            '見積コード
                            strWK_NOS_CD = da(intCnt).Item("DSH_NOS_CD")            '納品書コード
                            strWK_REN_NO = da(intCnt).Item("DSH_REN_NO")            '連番
                            strWK_DEN_NO = da(intCnt).Item("DSH_DEN_NO")            '伝票番号

                            ' Example: one header with two detail lines (A1, A2), then a second
                            ' header in the same group with another DSH_DEN_NO (B1), gives
                            ' GRP1/GRP2 of 1/0, 1/0 and 1/1. A2 also gets blank group and slip
                            ' fields and 0 for both counts.
                            intMEI_SU = intMEI_SU + 1                               '作業用明細数
                            intPAG_SU = 0

                            If IsDBNull(da(intCnt).Item("DSH_NOU_DT")) Then
                                inqrow("RA033_NOU_DT") = String.Empty
                            Else
                                ' The date is padded to eight digits before it goes to
                                ' EditDateSrash, so 1234567 becomes "01234567". A null date
                                ' becomes an empty string instead.
                                inqrow("RA033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(da(intCnt).Item("DSH_NOU_DT"), "00000000"))
                            End If

                            If IsDBNull(da(intCnt).Item("DSH_HAT_DT")) Then
                                inqrow("RA033_HAT_DT") = String.Empty
                            Else
                                inqrow("RA033_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(da(intCnt).Item("DSH_HAT_DT"), "00000000"))
                            End If
                            inqrow("RA033_HSI_CD") = da(intCnt).Item("DSH_HSI_CD")  '品単位
                            inqrow("RA033_MSE_CD") = da(intCnt).Item("DSH_MSE_CD")  '見積コード
                            inqrow("RA033_SEI_NM") = da(intCnt).Item("DSH_SEI_NM")  '請求先名
                            inqrow("RA033_MSE_NM") = da(intCnt).Item("DSH_MSE_NM")  '見積名
                            inqrow("RA033_NOS_CD") = da(intCnt).Item("DSH_NOS_CD")  '納品書コード
                            inqrow("RA033_NOS_NM") = da(intCnt).Item("DSH_NOS_NM")  '納品書名
                            inqrow("RA033_DEN_NO") = da(intCnt).Item("DSH_DEN_NO")  '伝票番号
                            inqrow("RA033_REN_NO") = da(intCnt).Item("DSH_REN_NO")  '連番
                            inqrow("RA033_DNH_KBN") = da(intCnt).Item("DSH_DNH_KBN") '伝発行区分
                            inqrow("RA033_NMH_KBN") = da(intCnt).Item("DSH_NMH_KBN") '納品書発行区分
                            inqrow("RA033_BJH_KBN") = da(intCnt).Item("DSH_BJH_KBN") '請求書発行区分
                            ' ZYU_MAI is 1 on a line that carries slip fields, and 0 on the
                            ' following lines of the same slip.
                            inqrow("RA033_ZYU_MAI") = 1                             '頁数
                            inqrow("RA033_KIK_CD") = da(intCnt).Item("DSH_KIK_CD")  '機器コード


                            ' RA033_KAU_MAI is 1 only when the header DSH_DEL_F and this detail's
                            ' DSM_DEL_F are each 0 or 777; any other value on either side gives 0.
                            ' For example, header 0 with detail 777 gives 1, while header 5 with
                            ' detail 0 gives 0.
                            If Not ((da(intCnt).Item("DSH_DEL_F") = 0 _
                                Or da(intCnt).Item("DSH_DEL_F") = 777) _
                                And (idr2(inti).Item("DSM_DEL_F") = 0 _
                                Or idr2(inti).Item("DSM_DEL_F") = 777)) Then

                                inqrow("RA033_KAU_MAI") = 0

                            Else
                                inqrow("RA033_KAU_MAI") = 1
                            End If


                        Else

                            ' Same group as the previous row: group-level fields are blanked, so
                            ' only the group's first line shows them.
                            inqrow("RA033_NOU_DT") = ""                             '納品日
                            inqrow("RA033_HAT_DT") = ""                             '発注日
                            inqrow("RA033_HSI_CD") = ""                             '品単位
                            inqrow("RA033_MSE_CD") = ""                             '見積コード
                            inqrow("RA033_SEI_NM") = ""                             '請求先名
                            inqrow("RA033_MSE_NM") = ""                             '見積名
                            inqrow("RA033_NOS_CD") = ""                             '納品書コード
                            inqrow("RA033_NOS_NM") = ""                             '納品書名

                            ' Slip break within the group: a different DSH_REN_NO or DSH_DEN_NO
                            ' starts a new slip. That slip gets its slip fields and the next slip
                            ' counter value.
                            If strWK_REN_NO <> da(intCnt).Item("DSH_REN_NO") Or _
                               strWK_DEN_NO <> da(intCnt).Item("DSH_DEN_NO") Then

                                strWK_REN_NO = da(intCnt).Item("DSH_REN_NO")        '連番
                                strWK_DEN_NO = da(intCnt).Item("DSH_DEN_NO")        '伝票番号

                                intPAG_SU = intPAG_SU + 1               '頁数
                                inqrow("RA033_DEN_NO") = da(intCnt).Item("DSH_DEN_NO")  '伝票番号
                                inqrow("RA033_REN_NO") = da(intCnt).Item("DSH_REN_NO")  '連番
                                inqrow("RA033_DNH_KBN") = da(intCnt).Item("DSH_DNH_KBN") '伝発行区分
                                inqrow("RA033_NMH_KBN") = da(intCnt).Item("DSH_NMH_KBN") '納品書発行区分
                                inqrow("RA033_BJH_KBN") = da(intCnt).Item("DSH_BJH_KBN") '請求書発行区分
                                inqrow("RA033_ZYU_MAI") = 1                     '頁数
                                inqrow("RA033_KIK_CD") = da(intCnt).Item("DSH_KIK_CD")  '機器コード

                                '枚数
                                If Not ((da(intCnt).Item("DSH_DEL_F") = 0 _
                                   Or da(intCnt).Item("DSH_DEL_F") = 777) And _
                                   (idr2(inti).Item("DSM_DEL_F") = 0 _
                                    Or idr2(inti).Item("DSM_DEL_F") = 777)) Then

                                    inqrow("RA033_KAU_MAI") = 0

                                Else
                                    inqrow("RA033_KAU_MAI") = 1
                                End If

                            Else

                                ' Continuation line of the same slip: slip fields are blank and
                                ' both counts are 0, so ZYU_MAI and KAU_MAI are nonzero only on a
                                ' slip's first line.
                                inqrow("RA033_DEN_NO") = ""             '伝票番号
                                inqrow("RA033_REN_NO") = ""             '連番
                                inqrow("RA033_DNH_KBN") = ""            '伝発行区分
                                inqrow("RA033_NMH_KBN") = ""            '納品書発行区分
                                inqrow("RA033_BJH_KBN") = ""            '請求書発行区分
                                inqrow("RA033_ZYU_MAI") = 0             '頁数
                                inqrow("RA033_KAU_MAI") = 0             '枚数
                                inqrow("RA033_KIK_CD") = ""             '機器コード

                            End If
                        End If

                    Else

                        ' Normal-mode group break. It uses the same keys as mode 10 plus
                        ' DSH_SEI_NM and DSH_MSE_NM, so a change in either name also starts a new
                        ' group and increments the group counter.
                        If intWK_NOU_DT <> IIf(IsDBNull(da(intCnt).Item("DSH_NOU_DT")), 0, da(intCnt).Item("DSH_NOU_DT")) _
                            Or intWK_HAT_DT <> IIf(IsDBNull(da(intCnt).Item("DSH_HAT_DT")), 0, da(intCnt).Item("DSH_HAT_DT")) _
                            Or strWK_HSI_CD <> da(intCnt).Item("DSH_HSI_CD") _
                            Or strWK_MSE_CD <> da(intCnt).Item("DSH_MSE_CD") _
                            Or WK_SEI_NM <> da(intCnt).Item("DSH_SEI_NM") _
                            Or WK_MSE_NM <> da(intCnt).Item("DSH_MSE_NM") _
                            Or strWK_NOS_CD <> da(intCnt).Item("DSH_NOS_CD") Then

                            ' Unlike in mode 10, the two names are remembered here so the next row
                            ' can compare them.
                            intWK_NOU_DT = IIf(IsDBNull(da(intCnt).Item("DSH_NOU_DT")), 0, da(intCnt).Item("DSH_NOU_DT"))           '納品日
                            intWK_HAT_DT = IIf(IsDBNull(da(intCnt).Item("DSH_HAT_DT")), 0, da(intCnt).Item("DSH_HAT_DT"))           '発注日
                            strWK_HSI_CD = da(intCnt).Item("DSH_HSI_CD")           '品単位コード
                            strWK_MSE_CD = da(intCnt).Item("DSH_MSE_CD")           '見積コード
                            WK_SEI_NM = da(intCnt).Item("DSH_SEI_NM")
                            WK_MSE_NM = da(intCnt).Item("DSH_MSE_NM")
                            strWK_NOS_CD = da(intCnt).Item("DSH_NOS_CD")           '納品書コード
                            strWK_REN_NO = da(intCnt).Item("DSH_REN_NO")           '連番
                            strWK_DEN_NO = da(intCnt).Item("DSH_DEN_NO")           '伝票番号

                            intMEI_SU = intMEI_SU + 1                              '作業用明細数
                            intPAG_SU = 0

                            If IsDBNull(da(intCnt).Item("DSH_NOU_DT")) Then
                                inqrow("RA033_NOU_DT") = String.Empty
                            Else
                                inqrow("RA033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(da(intCnt).Item("DSH_NOU_DT"), "00000000"))
                            End If

                            If IsDBNull(da(intCnt).Item("DSH_HAT_DT")) Then
                                inqrow("RA033_HAT_DT") = String.Empty
                            Else
                                inqrow("RA033_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(da(intCnt).Item("DSH_HAT_DT"), "00000000"))
                            End If

                            inqrow("RA033_HSI_CD") = da(intCnt).Item("DSH_HSI_CD")  '品単位
                            inqrow("RA033_MSE_CD") = da(intCnt).Item("DSH_MSE_CD")  '見積コード
                            inqrow("RA033_SEI_NM") = da(intCnt).Item("DSH_SEI_NM")  '請求先名
                            inqrow("RA033_MSE_NM") = da(intCnt).Item("DSH_MSE_NM")  '見積名
                            inqrow("RA033_NOS_CD") = da(intCnt).Item("DSH_NOS_CD")  '納品書コード
                            inqrow("RA033_NOS_NM") = da(intCnt).Item("DSH_NOS_NM")  '納品書名
                            inqrow("RA033_DEN_NO") = da(intCnt).Item("DSH_DEN_NO")  '伝票番号
                            inqrow("RA033_REN_NO") = da(intCnt).Item("DSH_REN_NO")  '連番
                            inqrow("RA033_DNH_KBN") = da(intCnt).Item("DSH_DNH_KBN") '伝発行区分
                            inqrow("RA033_NMH_KBN") = da(intCnt).Item("DSH_NMH_KBN") '納品書発行区分
                            inqrow("RA033_BJH_KBN") = da(intCnt).Item("DSH_BJH_KBN") '請求書発行区分
                            inqrow("RA033_ZYU_MAI") = 1                             '頁数
                            inqrow("RA033_KIK_CD") = da(intCnt).Item("DSH_KIK_CD")   '機器コード

                            ' From here to the end of the mode test, the fields written, the sheet
                            ' rule and the slip-break rule are the same as in the mode 10 branch;
                            ' only the group-break condition differs.
                            If Not ((da(intCnt).Item("DSH_DEL_F") = 0 _
                                Or da(intCnt).Item("DSH_DEL_F") = 777) And _
                               (idr2(inti).Item("DSM_DEL_F") = 0 _
                                Or idr2(inti).Item("DSM_DEL_F") = 777)) Then


                                inqrow("RA033_KAU_MAI") = 0
                            Else
                                inqrow("RA033_KAU_MAI") = 1
                            End If

                        Else

                            inqrow("RA033_NOU_DT") = ""                             '納品日
                            inqrow("RA033_HAT_DT") = ""                             '発注日
                            inqrow("RA033_HSI_CD") = ""                             '品単位
                            inqrow("RA033_MSE_CD") = ""                             '見積コード
                            inqrow("RA033_SEI_NM") = ""                             '請求先名
                            inqrow("RA033_MSE_NM") = ""                             '見積名
                            inqrow("RA033_NOS_CD") = ""                             '納品書コード
                            inqrow("RA033_NOS_NM") = ""                             '納品書名


                            ' Slip break as in mode 10: each new DEN_NO/REN_NO pair after the
                            ' group's first slip raises the slip counter by one.
                            If strWK_REN_NO <> da(intCnt).Item("DSH_REN_NO") Or _
                                strWK_DEN_NO <> da(intCnt).Item("DSH_DEN_NO") Then

                                strWK_REN_NO = da(intCnt).Item("DSH_REN_NO")        '連番
                                strWK_DEN_NO = da(intCnt).Item("DSH_DEN_NO")        '伝票番号

                                intPAG_SU = intPAG_SU + 1               '頁数
                                inqrow("RA033_DEN_NO") = da(intCnt).Item("DSH_DEN_NO")  '伝票番号
                                inqrow("RA033_REN_NO") = da(intCnt).Item("DSH_REN_NO")  '連番
                                inqrow("RA033_DNH_KBN") = da(intCnt).Item("DSH_DNH_KBN") '伝発行区分
                                inqrow("RA033_NMH_KBN") = da(intCnt).Item("DSH_NMH_KBN") '納品書発行区分
                                inqrow("RA033_BJH_KBN") = da(intCnt).Item("DSH_BJH_KBN") '請求書発行区分
                                inqrow("RA033_ZYU_MAI") = 1                     '頁数
                                inqrow("RA033_KIK_CD") = da(intCnt).Item("DSH_KIK_CD")  '機器コード

                                If Not ((da(intCnt).Item("DSH_DEL_F") = 0 _
                                    Or da(intCnt).Item("DSH_DEL_F") = 777) And _
                                    (idr2(inti).Item("DSM_DEL_F") = 0 _
                                     Or idr2(inti).Item("DSM_DEL_F") = 777)) Then


                                    inqrow("RA033_KAU_MAI") = 0
                                Else
                                    inqrow("RA033_KAU_MAI") = 1
                                End If
                            Else
                                inqrow("RA033_DEN_NO") = ""             '伝票番号
                                inqrow("RA033_REN_NO") = ""             '連番
                                inqrow("RA033_DNH_KBN") = ""            '伝発行区分
                                inqrow("RA033_NMH_KBN") = ""            '納品書発行区分
                                inqrow("RA033_BJH_KBN") = ""            '請求書発行区分
                                inqrow("RA033_ZYU_MAI") = 0             '頁数
                                inqrow("RA033_KAU_MAI") = 0             '枚数
                                inqrow("RA033_KIK_CD") = ""             '機器コード
                            End If
                        End If
                    End If

                    ' Detail-level fields are copied to every output row, whichever break branch
                    ' ran above.
                    inqrow("RA033_GYO_NO") = idr2(inti).Item("DSM_GYO_NO")   '行№
                    inqrow("RA033_JAN_CD") = idr2(inti).Item("DSM_JAN_CD")   '商品コード
                    inqrow("RA033_HSH_CD") = idr2(inti).Item("DSM_HSH_CD")   '得意先品番
                    inqrow("RA033_SHO_CD") = idr2(inti).Item("DSM_SHO_CD")   '品番
                    inqrow("RA033_SHO_KANA") = idr2(inti).Item("DSM_SHO_KANA") '品名1
                    inqrow("RA033_IRISU") = idr2(inti).Item("DSM_IRISU")    '入数
                    inqrow("RA033_HTN_KBN") = idr2(inti).Item("DSM_HTN_KBN") '販売区分
                    inqrow("RA033_HTN_SU") = idr2(inti).Item("DSM_HTN_SU")  '販売数
                    inqrow("RA033_SU") = idr2(inti).Item("DSM_SU")          '数量
                    inqrow("RA033_GEN_TAN") = idr2(inti).Item("DSM_GEN_TAN") '原単価
                    inqrow("RA033_GEN_GAK") = idr2(inti).Item("DSM_GEN_GAK") '原価額
                    inqrow("RA033_HTK_KBN") = idr2(inti).Item("DSM_HTK_KBN") '春2小物区分
                    ' Set to "1" on every row; this method does not single out a last line.
                    inqrow("RA033_THY_KYU_KBN") = "1"                       '注文検収最終行フラグ
                    ' The three YOBI fields and RA033_SHU_KBN are likewise constants on every row.
                    inqrow("RA033_YOBI1") = ""                              '予備1
                    inqrow("RA033_YOBI2") = ""                              '予備2
                    inqrow("RA033_YOBI3") = ""                              '予備3
                    inqrow("RA033_SHU_KBN") = 0                             '修正

                    '種別区分をセット
                    If (da(intCnt).Item("DSH_DEL_F") <> 0 _
                        Or idr2(inti).Item("DSM_DEL_F") <> 0) Then
                        ' RA033_ERR_KBN takes the header DSH_DEL_F when it is nonzero, otherwise
                        ' the detail DSM_DEL_F, otherwise 0. Header 0 with detail 777 gives 777,
                        ' and header 777 with detail 5 also gives 777. Unlike the sheet rule, 777
                        ' is not treated the same as 0 here.
                        If da(intCnt).Item("DSH_DEL_F") <> 0 Then
                            inqrow("RA033_ERR_KBN") = da(intCnt).Item("DSH_DEL_F")
                        Else
                            inqrow("RA033_ERR_KBN") = idr2(inti).Item("DSM_DEL_F")
                        End If
                    Else
                        inqrow("RA033_ERR_KBN") = 0
                    End If

                    ' Both counters are read after the break checks, so every line of a group
                    ' shares one GRP1 value and every line of a slip shares one GRP2 value.
                    inqrow("RA033_GRP1_KBN") = intMEI_SU                    'グループ1
                    inqrow("RA033_GRP2_KBN") = intPAG_SU                    'グループ2

                    '初度登録区分、対象車等情報区分を出荷マスタからセット
                    inqrow("RA033_SHI_KBN") = idr2(inti).Item("DSM_SHI_KBN")
                    inqrow("RA033_THA_KBN") = idr2(inti).Item("DSM_THA_KBN")

                    ' Rows go into the caller's dataset as they are built. If an exception occurs
                    ' later, the rows already added stay in ds.Tables(0) even though False is
                    ' returned.
                    ds.Tables(0).Rows.Add(inqrow)
                    '-----------------------------
                    '行数
                    intINSCnt = intINSCnt + 1
                    '-----------------------------
                Next inti
            Next intCnt

            'データセットに値が無い時エラー
            If intINSCnt = 0 Then
                ' Reached when no detail row matched any selected header, or no header had a
                ' non-empty DSH_SYA_CD.
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA014")
                Return False
            End If

        Catch ex As Exception
            ' The full exception text is shown, then logged under the name LPblnCreateDS rather
            ' than this method's own name, before False is returned.
            MsgBox(ex.ToString)
            Call ITZ99Z.WriteLog(New String() {"ClsITA014", "LPblnCreateDS", ex.Message})
            Return False
        End Try

        ' True means at least one row was added to ds.Tables(0).
        Return True

    End Function


#End Region

End Class

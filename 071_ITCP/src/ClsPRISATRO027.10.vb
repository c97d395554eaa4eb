' Validates received slip headers and their detail lines in the dataset before registration,
' writing a numeric error code into each row's delete flag and returning False when any row fails.
' LPblnCheck makes three passes over the header table. The first checks required fields, dates and
' allowed transaction codes, and copies header key fields onto each header's details. The second
' finds duplicate keys within the received data and against ITTSSH, and requires a matching ITTDSH
' row. The third applies minus-sign flags, renumbers the header-detail link number and passes rows
' with no error code to LPblnOKds.
Imports ITZP

Partial Public Class ClsPRISATRO027

#Region " 登録処理時のチェック（チェックの前にデータはすべてそろっていると考える）"

    ''' <summary>
    ''' 登録処理時のチェック
    ''' </summary>
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        ' Starts True and only ever turns False, so one failing header or detail line anywhere
        ' makes the whole check return False while every row is still examined and flagged.
        Dim Wrn As Boolean = True

        Dim dr      As DataRow
        Dim drs     As DataRow()
        Dim drsDtl  As DataRow()
        Dim i       As Integer
        Dim sql     As String
        Dim sqlKbn  As String
        Dim strDate As String
        Dim blnOK   As Boolean
        Dim countH  As Long = 1

        Dim MaxRow As Integer
        With ITZ99Z.p_ITZ09E
            ' If the OPTION/MAXROWS entry is not found, MaxRow stays 0; Val tolerates a
            ' non-numeric VALUE by yielding 0.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drsDtl) Then
                MaxRow = CInt(Val(drsDtl(0)("VALUE")))
            End If
        End With

        Dim FixTri() As Object
        Dim intTri As Integer = 0

        'SQL文
        sql = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
        sql &= "FROM  ITMTRI" & vbCrLf
        ' Lists the transaction codes registered for the current chain code and not deleted. A
        ' single quote in the chain code is doubled so it stays inside the SQL string literal.
        sql &= "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        sql &= "AND   TRI_DEL_F = 0" & vbCrLf
        ReDim FixTri(0) '初期化
        With ITZ99Z.p_ITZ09D

            If .OpenReader(.p_oleRdr, sql) Then
                Do While .p_oleRdr.Read
                    intTri = intTri + 1
                    '取込可能な取引区分コードをすべて取得する。
                    ReDim Preserve FixTri(intTri)
                    ' Element 0 is left empty and codes fill slots 1..intTri, which is why the
                    ' membership loop below starts at 1; with no codes found UBound is 0 and the
                    ' loop body never runs.
                    FixTri(intTri) = .GetString(.p_oleRdr, 0)
                Loop
            End If
            .p_oleRdr.Close()
        End With

        Dim count As Long

        'チェック
        For Each dr In ds.Tables(c_STRITTSSH).Rows

            count = count + 1     'OK ｶｳﾝﾄ

            ' Each header starts clean; every failing check below overwrites the flag, so the code
            ' that remains is the last check that failed, not the first.
            dr("SSH_DEL_F") = 0
            '--- ビジネスロジック----
            sql = "SSM_FIL_NUM5 = " & dr("SSH_FIL_NUM5")
            countH = countH + 1
            ' Details belong to a header through the shared FIL_NUM5 value and are taken in
            ' line-number order; the same selection is repeated in the second pass.
            drs = ds.Tables(c_STRITTSSM).Select(sql, "SSM_GYO_NO")

            If Trim(dr("SSH_TRI_CD") & String.Empty) <> String.Empty Then

                ' Presumed not importable until found in the chain's code list. For example,
                ' TRI_CD "12" with list {"10","12"} resets the flag to 0, while "99" keeps 905.
                dr("SSH_DEL_F") = 905
                For i = 1 To UBound(FixTri, 1)
                    If dr("SSH_TRI_CD") = FixTri(i) Then '取り込み可能データであるか確認する
                        dr("SSH_DEL_F") = 0
                        Exit For
                    End If
                Next
                If dr("SSH_DEL_F") = 905 Then
                    '取り込み不可能なデータ(行単位でエラー)
                    Wrn = False
                End If

            End If

            ' A header with no detail lines at all is an error.
            If drs.GetLength(0) = 0 Then
                dr("SSH_DEL_F") = 999 'エラー
                Wrn = False
            End If

            ' A supplied company code must equal the current chain code; a blank one is filled
            ' from the chain code just below, so 902 can only arise when the chain code itself is
            ' blank.
            If Trim(dr("SSH_SYA_CD") & String.Empty) <> String.Empty Then
                If dr("SSH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    dr("SSH_DEL_F") = 901 '所属コード不一致
                    Wrn = False
                End If
            End If

            If Trim(dr("SSH_SYA_CD") & String.Empty) = String.Empty Then

                dr("SSH_SYA_CD") = ITZ99Z.p_strChainCD

            End If

            If Trim(dr("SSH_SYA_CD") & String.Empty) = String.Empty Then
                dr("SSH_DEL_F") = 902 '所属コード未入力
                Wrn = False
            End If

            If Trim(dr("SSH_BST_CD") & String.Empty) = String.Empty Then
                dr("SSH_DEL_F") = 903  '部署コード未入力
                Wrn = False
            End If

            If Trim(dr("SSH_TRI_CD") & String.Empty) = String.Empty Then
                dr("SSH_DEL_F") = 904  '取引区分コード未入力
                Wrn = False
            End If

            If Trim(dr("SSH_SEI_CD") & String.Empty) = String.Empty Then
                dr("SSH_DEL_F") = 906  '請求先コード未入力
                Wrn = False
            End If

            '納品日
            If IsDBNull(dr("SSH_NOU_DT")) Then
                dr("SSH_DEL_F") = 907
                Wrn = False
            Else
                ' The date value is formatted to at least six digits (e.g. 50107 becomes "050107")
                ' and passed through EditDateSrash; the row fails when IsDate rejects the result.
                strDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("SSH_NOU_DT"), "000000"))
                If IsDate(strDate) = False Then
                    dr("SSH_DEL_F") = 908
                    Wrn = False
                End If
            End If

            '伝票No
            If Trim(dr("SSH_DEN_NO") & String.Empty) = String.Empty Then
                dr("SSH_DEL_F") = 909
                Wrn = False
            End If


            '売上日
            If IsDBNull(dr("SSH_DAT_DT")) Then
                ' A missing sales date is filled with today's date as an eight-digit yyyyMMdd
                ' string and is not date-checked.
                strDate = Format(Date.Today, "yyyyMMdd")
                dr("SSH_DAT_DT") = strDate
            Else
                strDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("SSH_DAT_DT"), "000000"))
                If IsDate(strDate) = False Then
                    dr("SSH_DEL_F") = 910
                    Wrn = False
                End If
            End If

            '発注日
            If IsDBNull(dr("SSH_HAT_DT")) Then
                ' Same defaulting rule as the sales date: a missing order date becomes today as
                ' yyyyMMdd, and only a supplied value is validated.
                strDate = Format(Date.Today, "yyyyMMdd")
                dr("SSH_HAT_DT") = strDate
            Else
                strDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("SSH_HAT_DT"), "000000"))
                If IsDate(strDate) = False Then
                    dr("SSH_DEL_F") = 911
                    Wrn = False
                End If
            End If

            '明細のチェック
            For i = 0 To drs.GetUpperBound(0)
                ' Detail flags are reset here and may be set again by the duplicate check in the
                ' second pass.
                drs(i)("SSM_DEL_F") = 0

                If Trim(drs(i)("SSM_GYO_NO") & String.Empty) = String.Empty Then
                    drs(i)("SSM_DEL_F") = 912  '行No未入力エラー
                    Wrn = False
                End If

                '商品コード
                If Trim(drs(i)("SSM_SHO_CD") & String.Empty) = String.Empty Then
                    drs(i)("SSM_DEL_F") = 913  '商品コード未入力
                    Wrn = False
                End If

                ' Copies the header's key fields onto every detail. The second pass's detail
                ' duplicate check and the third pass's detail selection filter on these copied
                ' columns, so this pass must run first.
                drs(i)("SSM_SYA_CD") = dr("SSH_SYA_CD")
                drs(i)("SSM_BST_CD") = dr("SSH_BST_CD")
                drs(i)("SSM_MSE_CD") = dr("SSH_MSE_CD")
                drs(i)("SSM_TRI_CD") = dr("SSH_TRI_CD")
                drs(i)("SSM_SEI_CD") = dr("SSH_SEI_CD")
                drs(i)("SSM_NOU_DT") = dr("SSH_NOU_DT")
                drs(i)("SSM_DEN_NO") = dr("SSH_DEN_NO")
                drs(i)("SSM_REN_NO") = dr("SSH_REN_NO")
                ' Pads the line number to two digits by keeping the rightmost two characters: "3"
                ' becomes "03", while "123" becomes "23".
                drs(i)("SSM_GYO_NO") = Right("00" & drs(i)("SSM_GYO_NO"), 2)

            Next

        Next

        ' Second pass: duplicate checks and existence checks against the database, run after the
        ' first pass has filled company codes and defaulted dates.
        countH = 1

        For Each dr In ds.Tables(c_STRITTSSH).Rows

            sql = "SSM_FIL_NUM5 = " & dr("SSH_FIL_NUM5")
            countH = countH + 1
            ' Reselects this header's details with the same FIL_NUM5 filter as the first pass.
            drs = ds.Tables(c_STRITTSSM).Select(sql, "SSM_GYO_NO")

            '受信データのキーが重複している場合エラー
            sql = "      SSH_SYA_CD = " & LPstrEditSQL(dr("SSH_SYA_CD"), True, False, "")
            sql &= " AND SSH_BST_CD = " & LPstrEditSQL(dr("SSH_BST_CD"), True, False, "")
            sql &= " AND SSH_MSE_CD = " & LPstrEditSQL(dr("SSH_MSE_CD"), True, False, "")
            sql &= " AND SSH_TRI_CD = " & LPstrEditSQL(dr("SSH_TRI_CD"), True, False, "")
            sql &= " AND SSH_SEI_CD = " & LPstrEditSQL(dr("SSH_SEI_CD"), True, False, "")
            sql &= " AND SSH_NOU_DT = " & LPstrEditSQL(dr("SSH_NOU_DT"), False, False, "")
            sql &= " AND SSH_DEN_NO = " & LPstrEditSQL(dr("SSH_DEN_NO"), True, False, "")
            ' The key clause is kept without the data-type condition so it can be reused below: as
            ' a DataTable.Select filter and, with a SELECT prefix, as a database WHERE clause.
            sqlKbn = " AND SSH_DAT_KBN = " & LPstrEditSQL(dr("SSH_DAT_KBN"), True, False, "")

            Select Case dr("SSH_DAT_KBN")

                Case c_STR2ND, c_STR3ND
                    '処理なし
                Case Else
                    ' The count includes the row itself, so more than one match means another
                    ' received header has the same key and data type. Rows of types c_STR2ND and
                    ' c_STR3ND skip this in-file duplicate check.
                    If ds.Tables(c_STRITTSSH).Select(sql & sqlKbn).GetLength(0) > 1 Then
                        dr("SSH_DEL_F") = 914   'データ重複(受信ファイル)
                        Wrn = False
                    End If

            End Select

            Select Case dr("SSH_DAT_KBN")

                Case c_STR2ND '"売掛(問屋別KEY←→→IUB－－－→UB　又はNDを見に)

                    ' Counts ITTSSH rows with the same key that already carry SSH_SHS_DT. When
                    ' there are none, this type is accepted only if the received data also holds a
                    ' header with the same key and data type '51'; otherwise it gets 915.
                    sql = "SELECT COUNT(*)" & " FROM ITTSSH WHERE" & sql
                    sql = sql & " AND SSH_SHS_DT IS NOT NULL"

                    Dim numb1 As Long
                    With ITZ99Z.p_ITZ09D
                        .OpenReader(.p_oleRdr, sql)
                        .p_oleRdr.Read()
                        ' COUNT(*) returns a single row, so one Read is enough to fetch the
                        ' number.
                        numb1 = .p_oleRdr(0)
                        .p_oleRdr.Close()
                    End With

                    If numb1 = 0 Then

                        sql = "      SSH_SYA_CD = " & LPstrEditSQL(dr("SSH_SYA_CD"), True, False, "")
                        sql &= " AND SSH_BST_CD = " & LPstrEditSQL(dr("SSH_BST_CD"), True, False, "")
                        sql &= " AND SSH_MSE_CD = " & LPstrEditSQL(dr("SSH_MSE_CD"), True, False, "")
                        sql &= " AND SSH_TRI_CD = " & LPstrEditSQL(dr("SSH_TRI_CD"), True, False, "")
                        sql &= " AND SSH_SEI_CD = " & LPstrEditSQL(dr("SSH_SEI_CD"), True, False, "")
                        sql &= " AND SSH_NOU_DT = " & LPstrEditSQL(dr("SSH_NOU_DT"), False, False, "")
                        sql &= " AND SSH_DEN_NO = " & LPstrEditSQL(dr("SSH_DEN_NO"), True, False, "")

                        sql &= " AND SSH_DAT_KBN = '51'"
                        If ds.Tables(c_STRITTSSH).Select(sql).GetLength(0) = 0 Then

                            dr("SSH_DEL_F") = 915
                            Wrn = False
                        End If

                    End If

                Case c_STR3ND '"売掛(問屋別KEY←→→IUD－－－→UD　又はNDを見に)

                    ' Same rule as the c_STR2ND case, except that the companion header in the
                    ' received data must have data type '61'.
                    sql = "SELECT COUNT(*)" _
                        & " FROM ITTSSH" _
                        & " WHERE" & sql
                    sql = sql & " AND SSH_SHS_DT IS NOT NULL"

                    Dim numb2 As Long
                    With ITZ99Z.p_ITZ09D
                        .OpenReader(.p_oleRdr, sql)
                        .p_oleRdr.Read()
                        numb2 = .p_oleRdr(0)
                        .p_oleRdr.Close()
                    End With

                    If numb2 = 0 Then

                        sql = "      SSH_SYA_CD = " & LPstrEditSQL(dr("SSH_SYA_CD"), True, False, "")
                        sql &= " AND SSH_BST_CD = " & LPstrEditSQL(dr("SSH_BST_CD"), True, False, "")
                        sql &= " AND SSH_MSE_CD = " & LPstrEditSQL(dr("SSH_MSE_CD"), True, False, "")
                        sql &= " AND SSH_TRI_CD = " & LPstrEditSQL(dr("SSH_TRI_CD"), True, False, "")
                        sql &= " AND SSH_SEI_CD = " & LPstrEditSQL(dr("SSH_SEI_CD"), True, False, "")
                        sql &= " AND SSH_NOU_DT = " & LPstrEditSQL(dr("SSH_NOU_DT"), False, False, "")
                        sql &= " AND SSH_DEN_NO = " & LPstrEditSQL(dr("SSH_DEN_NO"), True, False, "")

                        sql &= " AND SSH_DAT_KBN = '61'"

                        If ds.Tables(c_STRITTSSH).Select(sql).GetLength(0) = 0 Then
                            dr("SSH_DEL_F") = 915
                            Wrn = False
                        End If

                    End If

                Case Else '通常

                    sql = "SELECT COUNT(*)" _
                        & " FROM ITTSSH" _
                        & " WHERE" & sql
                    sql = sql & " AND SSH_SHS_DT IS NOT NULL"

                    Dim numb3 As Long
                    With ITZ99Z.p_ITZ09D
                        .OpenReader(.p_oleRdr, sql)
                        .p_oleRdr.Read()
                        numb3 = .p_oleRdr(0)
                        .p_oleRdr.Close()
                    End With

                    ' For every other data type, any ITTSSH row with the same key and a set
                    ' SSH_SHS_DT means the slip was already processed, so the header gets 916.
                    If numb3 > 0 Then 'データ重複(処理済みレコード)
                        dr("SSH_DEL_F") = 916
                        Wrn = False
                    End If

            End Select

            ' Every header must have a matching ITTDSH row on the full key including REN_NO; when
            ' the count is 0 the header gets 915, overwriting any earlier code.
            sql = "SELECT "
            sql &= " COUNT(*) " & vbCrLf
            sql &= " FROM  ITTDSH " & vbCrLf
            sql &= " WHERE DSH_SYA_CD = " & LPstrEditSQL(dr("SSH_SYA_CD"), True, False, "") & vbCrLf
            sql &= " AND   DSH_BST_CD = " & LPstrEditSQL(dr("SSH_BST_CD"), True, False, "") & vbCrLf
            sql &= " AND   DSH_MSE_CD = " & LPstrEditSQL(dr("SSH_MSE_CD"), True, False, "") & vbCrLf
            sql &= " AND   DSH_SEI_CD = " & LPstrEditSQL(dr("SSH_SEI_CD"), True, False, "") & vbCrLf
            sql &= " AND   DSH_TRI_CD = " & LPstrEditSQL(dr("SSH_TRI_CD"), True, False, "") & vbCrLf
            sql &= " AND   DSH_NOU_DT = " & LPstrEditSQL(dr("SSH_NOU_DT"), False, False, "") & vbCrLf
            sql &= " AND   DSH_DEN_NO = " & LPstrEditSQL(dr("SSH_DEN_NO"), True, False, "") & vbCrLf
            sql &= " AND   DSH_REN_NO = " & LPstrEditSQL(dr("SSH_REN_NO"), True, False, "") & vbCrLf

            Dim numb As Long
            With ITZ99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, sql)
                .p_oleRdr.Read()
                numb = .p_oleRdr(0)
                .p_oleRdr.Close()
            End With

            If numb = 0 Then
                dr("SSH_DEL_F") = 915
                Wrn = False
            End If

            For i = 0 To drs.GetUpperBound(0)

                sql = "      SSM_SYA_CD  = " & LPstrEditSQL(drs(i)("SSM_SYA_CD"), True, False, "")
                sql &= " AND SSM_BST_CD  = " & LPstrEditSQL(drs(i)("SSM_BST_CD"), True, False, "")
                sql &= " AND SSM_MSE_CD  = " & LPstrEditSQL(drs(i)("SSM_MSE_CD"), True, False, "")
                sql &= " AND SSM_TRI_CD  = " & LPstrEditSQL(drs(i)("SSM_TRI_CD"), True, False, "")
                sql &= " AND SSM_SEI_CD  = " & LPstrEditSQL(drs(i)("SSM_SEI_CD"), True, False, "")
                sql &= " AND SSM_NOU_DT  = " & LPstrEditSQL(drs(i)("SSM_NOU_DT"), False, False, "")
                sql &= " AND SSM_DEN_NO  = " & LPstrEditSQL(drs(i)("SSM_DEN_NO"), True, False, "")
                sql &= " AND SSM_GYO_NO  = " & LPstrEditSQL(drs(i)("SSM_GYO_NO"), False, False, "")
                sql &= " AND SSM_REN_NO  = " & LPstrEditSQL(drs(i)("SSM_REN_NO"), True, False, "")
                sql &= " AND SSM_SEI_GYO = " & LPstrEditSQL(drs(i)("SSM_SEI_GYO"), True, False, "")
                sql &= " AND SSM_FIL_NUM5 = " & LPstrEditSQL(drs(i)("SSM_FIL_NUM5"), False, False, "")

                If ds.Tables(c_STRITTSSM).Select(sql).GetLength(0) > 1 Then 'データ重複(受信ファイル)
                    drs(i)("SSM_DEL_F") = 914
                    Wrn = False
                End If

            Next

        Next

        ' Third pass: new link numbers run 1, 2, 3… in header table order.
        Dim count2 As Long = 1

        For Each dr In ds.Tables(c_STRITTSSH).Rows
            blnOK = True

            ' A header that failed any check cannot be passed on; a detail error below has the
            ' same effect.
            If dr("SSH_DEL_F") <> 0 Then
                blnOK = False
            End If

            ' Keeps the delivery-destination values as received in spare columns before the
            ' defaults below may overwrite them.
            dr("SSH_FIL_CHR2") = dr("SSH_NOS_CD") '納品先コード
            dr("SSH_FIL_CHR3") = dr("SSH_NOS_NM") '納品先名

            ' When no delivery-destination code is given, the billing code is used, and a blank
            ' delivery name takes the value of SSH_MSE_NM.
            If Trim(dr("SSH_NOS_CD") & String.Empty) = "" Then '納品先コードがなかったら、請求先コードを設定
                dr("SSH_NOS_CD") = dr("SSH_SEI_CD") '請求先==>納品先
            End If
            If Trim(dr("SSH_NOS_NM") & String.Empty) = "" Then '納品先名がなかったら、請求先名を設定
                dr("SSH_NOS_NM") = dr("SSH_MSE_NM") '請求先名===>納品先名
            End If

            sql = "      SSM_SYA_CD = " & LPstrEditSQL(dr("SSH_SYA_CD"), True, False, "")
            sql &= " AND SSM_BST_CD = " & LPstrEditSQL(dr("SSH_BST_CD"), True, False, "")
            sql &= " AND SSM_MSE_CD = " & LPstrEditSQL(dr("SSH_MSE_CD"), True, False, "")
            sql &= " AND SSM_TRI_CD = " & LPstrEditSQL(dr("SSH_TRI_CD"), True, False, "")
            sql &= " AND SSM_SEI_CD = " & LPstrEditSQL(dr("SSH_SEI_CD"), True, False, "")
            sql &= " AND SSM_NOU_DT = " & LPstrEditSQL(dr("SSH_NOU_DT"), False, False, "")
            sql &= " AND SSM_DEN_NO = " & LPstrEditSQL(dr("SSH_DEN_NO"), True, False, "")
            sql &= " AND SSM_REN_NO = " & LPstrEditSQL(dr("SSH_REN_NO"), True, False, "")
            sql &= " AND SSM_FIL_NUM5 = " & LPstrEditSQL(dr("SSH_FIL_NUM5"), False, False, "")

            ' Details are selected here with the FIL_NUM5 value the header still has; the header
            ' is renumbered only after this selection.
            drs = ds.Tables(c_STRITTSSM).Select(sql, "SSM_GYO_NO")

            For i = 0 To drs.GetLength(0) - 1

                If drs(i)("SSM_DEL_F") <> 0 Then
                    blnOK = False
                End If

                '数量プラマイ区分の設定
                If drs(i)("SSM_SU_FU") = "-" Then
                    ' A "-" quantity sign flag negates each non-null quantity field, e.g. SSM_SU 5
                    ' becomes -5. Any other flag value is cleared to an empty string, and the
                    ' values stay as received.
                    If Not IsDBNull(drs(i)("SSM_SU")) Then drs(i)("SSM_SU") = CDbl(drs(i)("SSM_SU")) * -1
                    If Not IsDBNull(drs(i)("SSM_HTN_SU")) Then drs(i)("SSM_HTN_SU") = CDbl(drs(i)("SSM_HTN_SU")) * -1
                    If Not IsDBNull(drs(i)("SSM_TEI_SU")) Then drs(i)("SSM_TEI_SU") = CDbl(drs(i)("SSM_TEI_SU")) * -1
                    If Not IsDBNull(drs(i)("SSM_TEI_TAN")) Then drs(i)("SSM_TEI_TAN") = CDbl(drs(i)("SSM_TEI_TAN")) * -1

                Else
                    drs(i)("SSM_SU_FU") = String.Empty
                End If

                '金額プラマイ区分の設定
                If drs(i)("SSM_KIN_FU") = "-" Then

                    ' A "-" amount sign flag negates each non-null cost, price and amount field in
                    ' the same way; any other value is cleared.
                    If Not IsDBNull(drs(i)("SSM_TEI_GNK")) Then drs(i)("SSM_TEI_GNK") = CDbl(drs(i)("SSM_TEI_GNK")) * -1
                    If Not IsDBNull(drs(i)("SSM_TEI_BIK")) Then drs(i)("SSM_TEI_BIK") = CDbl(drs(i)("SSM_TEI_BIK")) * -1
                    If Not IsDBNull(drs(i)("SSM_SEI_GAK")) Then drs(i)("SSM_SEI_GAK") = CDbl(drs(i)("SSM_SEI_GAK")) * -1
                    If Not IsDBNull(drs(i)("SSM_GEN_GAK")) Then drs(i)("SSM_GEN_GAK") = CDbl(drs(i)("SSM_GEN_GAK")) * -1
                    If Not IsDBNull(drs(i)("SSM_BAI_GAK")) Then drs(i)("SSM_BAI_GAK") = CDbl(drs(i)("SSM_BAI_GAK")) * -1

                Else
                    drs(i)("SSM_KIN_FU") = String.Empty
                End If

            Next


            If blnOK = True Then

                ' Header and details get the same new link number, so they stay paired after the
                ' renumbering. Only rows with no error code are passed to LPblnOKds, after the
                ' sign handling above.
                dr("SSH_FIL_NUM5") = count2

                For i = 0 To drs.GetUpperBound(0)
                    drs(i)("SSM_FIL_NUM5") = count2
                Next i

                LPblnOKds(ds, dr, drs)

            Else
                ' Rows with errors are renumbered in the same sequence so that the numbering stays
                ' continuous, but they are not passed on.
                dr("SSH_FIL_NUM5") = count2
                For i = 0 To drs.GetUpperBound(0)
                    drs(i)("SSM_FIL_NUM5") = count2
                Next i

            End If

            count2 = count2 + 1

        Next

        ' False if any header or detail line received a non-zero error code in any pass.
        Return Wrn

    End Function

#End Region

End Class

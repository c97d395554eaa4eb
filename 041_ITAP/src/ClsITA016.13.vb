' Checks return slips held in a DataSet, where each header row in ITTHPH owns the detail rows in
' ITTHPM that share its SYA_CD, MSE_CD, TRI_CD, HEN_DT and DEN_NO values. One method makes three
' passes over the headers. The first checks and normalizes each header, then copies its key fields
' onto its details. The second looks for duplicate keys inside the DataSet and for slips already
' stored in the ITTHPH database table. The third hands each header whose own flag and detail flags
' are all still 0 to LPblnOKds_Henpin. A failing row gets 999 in HPH_DEL_F or HPM_DEL_F, and any
' failure makes the function return False, although clean slips are still passed on.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99Z
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09F
Imports ITZP.ClsITZ09B

Partial Public Class ClsITA016

	'************************************************************************************************
    '*　処理名　： チェック（返品伝票）
    '*　関数名　： Private Function LPblnCheck_Henpin(ByRef ds As DataSet) As Boolean
	'*　機能　　： チェック（返品伝票）
    '*　戻り値　： 論理値 true:OK false:ERR
	'*　引数　　： ds (Ref)I/O : データセット
    '*　備考　　：
    '************************************************************************************************
    Private Function LPblnCheck_Henpin(ByRef ds As System.Data.DataSet) As Boolean

        Dim strErrCDym As String
        Dim drhphr As System.Data.DataRow
        Dim drhpmrs() As System.Data.DataRow
        Dim rows As Integer
        Dim rows1 As Integer
        Dim lngcnt As Long
        Dim strSQLym As String
        Dim blnOK As Boolean
        ' The result starts True and is only ever set to False, so one failing row makes the whole
        ' call return False without stopping the other rows from being checked and processed.
        LPblnCheck_Henpin = True

        '(NO 915361) MODIFY START 2018/03/08 v1.01
        Dim drSubConf() As DataRow
        Dim drSysConf() As DataRow
        Dim intMaxRows As Integer
        Dim strUnique As String
        Dim blnWsHenkan As Boolean
        ' MAXROWS caps the number of details per slip, UNIQUE gives the item-key column suffix
        ' used as HPM_ plus the value and SHO_ plus the value, and WSHENKAN chooses how the return
        ' date is converted; WSHENKAN defaults to False when it is not configured.
        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drSubConf) = True Then
                ' Val returns 0 for a value that is not numeric.
                intMaxRows = Val(drSubConf(0).Item("VALUE"))
            End If
            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), drSysConf) = True Then
                strUnique = drSysConf(0).Item("VALUE")
            End If
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), drSysConf) = True Then
                blnWsHenkan = drSysConf(0).Item("VALUE")
            Else
                blnWsHenkan = False
            End If
        End With
        '(NO 915361) MODIFY  END  2018/03/08 v1.01

        '(NO 916265) ADD START 2018/03/27 v1.03
        Dim dataOSYA() As Object
        Dim rowData As Integer

        '行数を取得する。
        strSQLym = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbNewLine
        strSQLym = strSQLym & "FROM  ITMTRI" & vbNewLine
        strSQLym = strSQLym & "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQLym = strSQLym & "AND   TRI_DEL_F = 0" & vbNewLine

        ' Slot 0 is a placeholder so real codes sit at indexes 1 to rowData; with no rows UBound
        ' is 0, the match loop never runs and every header that carries a supplier code fails.
        ReDim dataOSYA(0)
        dataOSYA(0) = New Object
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQLym) = True Then
                Do Until (.p_oleRdr.Read = False)
                    rowData = rowData + 1
                    ReDim Preserve dataOSYA(rowData)
                    dataOSYA(rowData) = New Object
                    dataOSYA(rowData) = .GetString(.p_oleRdr, 0)
                Loop
            End If
            .p_oleRdr.Close()
        End With
        '(NO 916265) ADD  END  2018/03/27 v1.03

        '****************
        'TABLE40 返品伝票ヘッダー（入力チェック）
        '****************
        'TABLE50 返品伝票明細 （入力チェック）
        For Each drhphr In ds.Tables("ITTHPH").Rows
            ' The flag is cleared first so each run judges the row afresh.
            drhphr.Item("HPH_DEL_F") = 0

            ' Selects this header's details by its five key fields as they stand before the
            ' normalization below; capturing the array now keeps the link after the date is
            ' rewritten or codes are defaulted.
            strSQLym = "      HPM_SYA_CD = " & LPstrEditSQL(drhphr.Item("HPH_SYA_CD"), True, False, "")          '車家方向コード(NULLチェック)
            strSQLym = strSQLym & " AND HPM_MSE_CD = " & LPstrEditSQL(drhphr.Item("HPH_MSE_CD"), True, False, "")      '店コード(NULLチェック)
            strSQLym = strSQLym & " AND HPM_TRI_CD = " & LPstrEditSQL(drhphr.Item("HPH_TRI_CD"), True, False, "")       '取引先コード(NULLチェック)
            strSQLym = strSQLym & " AND HPM_HEN_DT = " & LPstrEditSQL(drhphr.Item("HPH_HEN_DT"), False, False, "")                    '返品日付(NULL可)
            strSQLym = strSQLym & " AND HPM_DEN_NO = " & LPstrEditSQL(drhphr.Item("HPH_DEN_NO"), True, False, "")        '返品伝票番号(NULLチェック)
            drhpmrs = ds.Tables("ITTHPM").Select(strSQLym, "HPM_GYO_NO")


            '*************************
            'ヘッダー
            '*************************
            '取引先コード
            If Trim(drhphr.Item("HPH_TRI_CD") & String.Empty) <> String.Empty Then
                ' Assume failure until the code is found in the ITMTRI list; an empty supplier
                ' code skips this check and is later filled with p_strVenderCD without being
                ' checked.
                drhphr.Item("HPH_DEL_F") = 999
                For rows = 1 To UBound(dataOSYA, 1) Step 1
                    If drhphr.Item("HPH_TRI_CD") = dataOSYA(rows) Then
                        drhphr.Item("HPH_DEL_F") = 0
                        Exit For
                    End If
                Next

                If drhphr.Item("HPH_DEL_F") = 999 Then
                    LPblnCheck_Henpin = False
                End If
            End If

            '返品伝票番号
            If drhpmrs.GetLength(0) = 0 Then
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            End If
            '(NO 915361) MODIFY START 2018/03/08 v1.01
            If drhpmrs.GetLength(0) > intMaxRows Then
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            End If
            '(NO 915361) MODIFY  END  2018/03/08 v1.01

            '車家方向コード
            If Trim(drhphr.Item("HPH_SYA_CD") & String.Empty) <> String.Empty Then
                If drhphr.Item("HPH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    drhphr.Item("HPH_DEL_F") = 999
                    LPblnCheck_Henpin = False
                End If
            End If

            '店コード
            If Trim(drhphr.Item("HPH_MSE_CD") & String.Empty) = String.Empty Then         '店コード
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            End If

            '返品伝票番号
            If Trim(drhphr.Item("HPH_DEN_NO") & String.Empty) = String.Empty Then         '返品伝票番号
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            End If

            '返品日付
            If IsDBNull(drhphr.Item("HPH_HEN_DT")) Then
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            Else
                strErrCDym = ITZ99Z.p_ITZ09B.EditDateSrash(Format(drhphr.Item("HPH_HEN_DT"), "000000"))
                If IsDate(strErrCDym) = False Then
                    drhphr.Item("HPH_DEL_F") = 999
                    LPblnCheck_Henpin = False
                Else
                    '(NO.916274) MODIFY START 2018/04/11 v1.05
                    If blnWsHenkan Then
                        strErrCDym = ITZ99Z.p_ITZ09B.GetSeireki(drhphr.Item("HPH_HEN_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        drhphr.Item("HPH_HEN_DT") = strErrCDym
                    Else
                        strErrCDym = Format(CDate(strErrCDym), "yyyyMMdd")
                        drhphr.Item("HPH_HEN_DT") = strErrCDym
                    End If
                    '(NO.916274) MODIFY  END  2018/04/11 v1.05
                End If
            End If

            ' These defaults are applied after the checks, so a filled-in chain or vendor code is
            ' never checked against the chain code or the ITMTRI list.
            If Trim(drhphr.Item("HPH_SYA_CD") & String.Empty) = String.Empty Then         '車家方向コード
                drhphr.Item("HPH_SYA_CD") = ITZ99Z.p_strChainCD
            End If
            If Trim(drhphr.Item("HPH_TRI_CD") & String.Empty) = String.Empty Then         '取引先コード
                drhphr.Item("HPH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If

            '******************
            ' 商品マスタ 取得 商品名セット
            '******************
            '*****************
            '作成
            '*****************


            For rows1 = 0 To drhpmrs.GetUpperBound(0)
                ' Each detail needs a line number, a JAN code and a value in the UNIQUE item-key
                ' column.
                drhpmrs(rows1).Item("HPM_DEL_F") = 0

                If Trim(drhpmrs(rows1).Item("HPM_GYO_NO") & String.Empty) = String.Empty Then
                    drhpmrs(rows1).Item("HPM_DEL_F") = 999
                    LPblnCheck_Henpin = False
                End If

                If Trim(drhpmrs(rows1).Item("HPM_JAN_CD") & String.Empty) = String.Empty Then
                    drhpmrs(rows1).Item("HPM_DEL_F") = 999
                    LPblnCheck_Henpin = False
                End If
                If Trim(drhpmrs(rows1).Item("HPM_" & strUnique) & String.Empty) = String.Empty Then
                    drhpmrs(rows1).Item("HPM_DEL_F") = 999
                    LPblnCheck_Henpin = False
                End If
                '****************
                'パラメータエディット
                '****************
                drhpmrs(rows1).Item("HPM_SYA_CD") = drhphr.Item("HPH_SYA_CD")            '車家方向コード
                drhpmrs(rows1).Item("HPM_MSE_CD") = drhphr.Item("HPH_MSE_CD")            '店コード
                drhpmrs(rows1).Item("HPM_TRI_CD") = drhphr.Item("HPH_TRI_CD")            '取引先コード
                drhpmrs(rows1).Item("HPM_HEN_DT") = drhphr.Item("HPH_HEN_DT")            '返品日付
                drhpmrs(rows1).Item("HPM_DEN_NO") = drhphr.Item("HPH_DEN_NO")            '返品伝票番号
                ' Pads with zeros and keeps the last two characters: "5" gives "05" and "123"
                ' gives "23", so "5" and "05" collide in the duplicate check.
                drhpmrs(rows1).Item("HPM_GYO_NO") = Right("00" & drhpmrs(rows1).Item("HPM_GYO_NO"), 2)
                ' A missing product name is looked up in ITMSHO by company, supplier and the
                ' UNIQUE item key, with single quotes doubled.
                If Trim(drhpmrs(rows1).Item("HPM_SHO_NM") & String.Empty) = String.Empty Then
                    drhpmrs(rows1).Item("HPM_SHO_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", "SHO_SYA_CD='" & Replace(drhphr.Item("HPH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                                             "SHO_TRI_CD='" & Replace(drhphr.Item("HPH_TRI_CD") & String.Empty, "'", "''") & "'", _
                                                              "SHO_" & strUnique & "='" & Replace(drhpmrs(rows1).Item("HPM_" & strUnique) & String.Empty, "'", "''") & "'")
                End If
            Next
        Next
        '****************
        'TABLE40返品伝票ヘッダー（重複チェック）
        '****************
        'TABLE50 返品伝票明細 （重複チェック）
        For Each drhphr In ds.Tables("ITTHPH").Rows

            ' Details for this pass are chosen only by ADD_KBN, so every detail sharing that value
            ' is checked under each header that has it.
            strSQLym = "HPM_ADD_KBN = '" & drhphr.Item("HPH_ADD_KBN") & "'"
            drhpmrs = ds.Tables("ITTHPM").Select(strSQLym, "HPM_GYO_NO")

            '*************************
            'ヘッダー
            '*************************
            '行数
            strSQLym = "      HPH_SYA_CD = " & LPstrEditSQL(drhphr.Item("HPH_SYA_CD"), True, False, "")          '車家方向コード(NULLチェック)
            strSQLym = strSQLym & " AND HPH_MSE_CD = " & LPstrEditSQL(drhphr.Item("HPH_MSE_CD"), True, False, "")      '店コード(NULLチェック)
            strSQLym = strSQLym & " AND HPH_TRI_CD = " & LPstrEditSQL(drhphr.Item("HPH_TRI_CD"), True, False, "")       '取引先コード(NULLチェック)
            strSQLym = strSQLym & " AND HPH_HEN_DT = " & LPstrEditSQL(drhphr.Item("HPH_HEN_DT"), False, False, "")                    '返品日付(NULL可)
            strSQLym = strSQLym & " AND HPH_DEN_NO = " & LPstrEditSQL(drhphr.Item("HPH_DEN_NO"), True, False, "")        '返品伝票番号(NULLチェック)

            If ds.Tables("ITTHPH").Select(strSQLym).GetLength(0) > 1 Then
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            End If

            ' Database duplicate check: the store code is cut to its last 3 characters and the
            ' slip number to its last 7, e.g. "00001234567" is looked up as "1234567"; the leading
            ' spaces keep "WHERE" apart from the first condition.
            strSQLym = "      HPH_SYA_CD = " & LPstrEditSQL(drhphr.Item("HPH_SYA_CD"), True, False, "")          '車家方向コード(NULLチェック)
            strSQLym = strSQLym & " AND HPH_MSE_CD = " & LPstrEditSQL(Right(drhphr.Item("HPH_MSE_CD"), 3), True, False, "")      '店コード(NULLチェック)
            strSQLym = strSQLym & " AND HPH_TRI_CD = " & LPstrEditSQL(drhphr.Item("HPH_TRI_CD"), True, False, "")       '取引先コード(NULLチェック)
            strSQLym = strSQLym & " AND HPH_HEN_DT = " & LPstrEditSQL(drhphr.Item("HPH_HEN_DT"), False, False, "")                    '返品日付(NULL可)
            strSQLym = strSQLym & " AND HPH_DEN_NO = " & LPstrEditSQL(Right(drhphr.Item("HPH_DEN_NO"), 7), True, False, "")        '返品伝票番号(NULLチェック)
            strSQLym = "SELECT COUNT(*) FROM ITTHPH WHERE" & strSQLym

            ' This query runs through ITO99Z.p_ITZ09D, not the ITZ99Z connection used for the
            ' supplier list.
            With ITO99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, strSQLym)
                ' COUNT(*) with no GROUP BY always returns exactly one row, so the single Read is
                ' enough.
                .p_oleRdr.Read()
                lngcnt = CLng(.p_oleRdr.Item(0))
                .p_oleRdr.Close()
            End With

            If lngcnt > 0 Then
                drhphr.Item("HPH_DEL_F") = 999
                LPblnCheck_Henpin = False
            End If

            For rows1 = 0 To drhpmrs.GetUpperBound(0)
                ' The same self-match rule applies to each detail, with the two-digit line number
                ' from the first pass added to the key.
                strSQLym = "      HPM_SYA_CD = " & LPstrEditSQL(drhpmrs(rows1).Item("HPM_SYA_CD"), True, False, "")          '車家方向コード(NULLチェック)
                strSQLym = strSQLym & " AND HPM_MSE_CD = " & LPstrEditSQL(drhpmrs(rows1).Item("HPM_MSE_CD"), True, False, "")      '店コード(NULLチェック)
                strSQLym = strSQLym & " AND HPM_TRI_CD = " & LPstrEditSQL(drhpmrs(rows1).Item("HPM_TRI_CD"), True, False, "")       '取引先コード(NULLチェック)
                strSQLym = strSQLym & " AND HPM_HEN_DT = " & LPstrEditSQL(drhpmrs(rows1).Item("HPM_HEN_DT"), False, False, "")                    '返品日(NULL可)
                strSQLym = strSQLym & " AND HPM_DEN_NO = " & LPstrEditSQL(drhpmrs(rows1).Item("HPM_DEN_NO"), True, False, "")        '返品伝票番号(NULLチェック)
                strSQLym = strSQLym & " AND HPM_GYO_NO = " & LPstrEditSQL(drhpmrs(rows1).Item("HPM_GYO_NO"), True, False, "")       '行番号(NULLチェック)

                If ds.Tables("ITTHPM").Select(strSQLym).GetLength(0) > 1 Then
                    drhpmrs(rows1).Item("HPM_DEL_F") = 999
                    LPblnCheck_Henpin = False
                End If
            Next
        Next
        '****************
        'TABLE40 返品伝票ヘッダー（入力チェック）
        '****************
        'TABLE50 返品伝票明細 （入力チェック）
        For Each drhphr In ds.Tables("ITTHPH").Rows
            '*****************
            '入力項目チェック
            '*****************
            blnOK = True
            ' A slip is passed on only if its header flag and every matching detail flag are still
            ' 0.
            If drhphr.Item("HPH_DEL_F") <> 0 Then
                blnOK = False
            End If

            ' Details are selected again using the normalized header values, which match because
            ' the first pass copied them onto the details.
            strSQLym = "      HPM_SYA_CD = " & LPstrEditSQL(drhphr.Item("HPH_SYA_CD"), True, False, "")          '車家方向コード(NULLチェック)
            strSQLym = strSQLym & " AND HPM_MSE_CD = " & LPstrEditSQL(drhphr.Item("HPH_MSE_CD"), True, False, "")      '店コード(NULLチェック)
            strSQLym = strSQLym & " AND HPM_TRI_CD = " & LPstrEditSQL(drhphr.Item("HPH_TRI_CD"), True, False, "")       '取引先コード(NULLチェック)
            strSQLym = strSQLym & " AND HPM_HEN_DT = " & LPstrEditSQL(drhphr.Item("HPH_HEN_DT"), False, False, "")                    '返品日付(NULL可)
            strSQLym = strSQLym & " AND HPM_DEN_NO = " & LPstrEditSQL(drhphr.Item("HPH_DEN_NO"), True, False, "")        '返品伝票番号(NULLチェック)
            drhpmrs = ds.Tables("ITTHPM").Select(strSQLym, "HPM_GYO_NO")

            For rows1 = 0 To drhpmrs.GetLength(0) - 1
                If drhpmrs(rows1).Item("HPM_DEL_F") <> 0 Then
                    blnOK = False
                End If
            Next

            If blnOK Then
                ' LPblnOKds_Henpin receives the header and its sorted details; slips that failed
                ' any check are skipped here.
                Call LPblnOKds_Henpin(ds, drhphr, drhpmrs)
            End If

        Next
        ' Returns the value built up above: True only if no check failed for any row.
        Exit Function

	End Function

End Class

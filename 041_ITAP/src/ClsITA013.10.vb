' Validates imported slip headers (ITTDNH) and their detail lines (ITTDNM) in the passed DataSet,
' normalises their keys, dates and names, and marks each failing row by setting its DEL_F column
' to 999. The first pass checks each header against the trading-partner codes read from ITMTRI and
' against config values, fills blank codes and names from master tables, and copies the final
' header key into every matching detail row. The second pass flags keys that repeat inside the
' DataSet or already exist in ITTDNH in the database. The third pass sends each header whose own
' row and detail rows all kept DEL_F 0 to LPblnOKds. The returned flag is True only when no check
' in the first two passes failed.
Option Strict Off
Option Explicit On
Imports ITZ99
Partial Public Class ClsITA013

    '******************************************************************************
    '　機能：全項目をチェックするメソッド
    '　引数：Ｉ／Ｏ 名　称　　　： ＤｓITA013 ＝ 
    '　　　：            説　明　：
    '　戻値：True  : 項目入力OK
    '　　　：False : 項目入力OK以外
    '******************************************************************************
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        ' Despite its name, this variable holds intermediate date strings during the date checks.
        Dim strErrMsg As String
        Dim dr As DataRow
        Dim drDnm() As DataRow
        Dim intRec As Integer
        Dim lngCnt As Long
        Dim strSQL As String
        ' Starts True and is only ever set to False, so one failing row makes the whole result
        ' False.
        Dim blnOK As Boolean = True
        ' Reset per header in the third pass; stays True only when the header and all its detail
        ' rows are unflagged.
        Dim blnDpOK As Boolean
        Dim objRows() As DataRow
        ' Keeps its default of 0 if the OPTION/MAXROWS entry is not found.
        Dim ConfMaxRows As Integer
        ' Name of the product key column, without its table prefix; it is joined to "DNM_" and
        ' "SHO_" to build column names.
        Dim ConfUnique As String
        Dim blnConvert As Boolean
        ' Index 0 is a filler slot, so the loaded partner codes sit at indexes 1 to UBound and the
        ' match loop starts at 1.
        Dim datTrCd() As Object


        '------------------------------------------------
        '　設定ファイル（保守用）より情報取得
        '------------------------------------------------
        With ITZ99Z.p_ITZ09E

            ' Each GetConfInfo call fills objRows with the matching config rows, and only the
            ' first row's VALUE is used.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), objRows) = True Then
                '明細表示件数
                ConfMaxRows = Val(objRows(0)("VALUE"))
            End If

            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), objRows) = True Then
                'キーコード
                ConfUnique = objRows(0)("VALUE")
            End If

            ' When the WSHENKAN entry is missing, dates are rewritten as yyyyMMdd instead of going
            ' through GetSeireki.
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), objRows) = True Then
                blnConvert = CBool(objRows(0)("VALUE"))
            Else
                blnConvert = False
            End If

        End With

        ' Loads the active partner codes (TRI_DEL_F = 0) for the current chain code; single quotes
        ' in the code are doubled so they stay inside the literal.
        strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbNewLine
        strSQL &= "FROM  ITMTRI" & vbNewLine
        strSQL &= "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD & String.Empty, "'", "''") & "'" & vbNewLine
        strSQL &= "AND   TRI_DEL_F = 0" & vbNewLine

        ReDim datTrCd(0)
        datTrCd(0) = New Object

        With ITZ99Z.p_ITZ09D
            ' Each row read grows the array by one, so after n rows UBound(datTrCd) = n.
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read = True
                    intRec += 1
                    ReDim Preserve datTrCd(intRec)
                    datTrCd(intRec) = New Object

                    datTrCd(intRec) = .GetString(.p_oleRdr, 0)
                Loop
            End If
            .p_oleRdr.Close()
        End With

        '入力チェック
        For Each dr In ds.Tables("ITTDNH").Rows

            ' Clears any earlier flag so this run's checks alone decide the header's state.
            dr("DNH_DEL_F") = 0

            ' DataTable.Select filter on the header's composite key. Each value is formatted by
            ' LPstrEditSQL, and the delivery date is passed without the second argument.
            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(dr("DNH_SYA_CD"), True)
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(dr("DNH_BST_CD"), True)
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(dr("DNH_GRP_CD"), True)
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(dr("DNH_MSE_CD"), True)
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(dr("DNH_TRI_CD"), True)
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(dr("DNH_NOU_DT"))
            strSQL = strSQL & " AND DNM_DEN_NO = " & LPstrEditSQL(dr("DNH_DEN_NO"), True)

            ' Details are selected with the header key as it stands before normalisation below.
            ' That is why the key fields are later copied back into each detail row.
            drDnm = ds.Tables("ITTDNM").Select(strSQL, "DNM_GYO_NO")

            '取引先
            If Trim(Dr("DNH_TRI_CD") & String.Empty) <> String.Empty Then
                ' This check must run first: a match writes 0 back, which would erase any flag set
                ' earlier. A non-blank partner code not in datTrCd ends with 999.
                Dr("DNH_DEL_F") = 999
                For intRec = 1 To UBound(datTrCd)
                    If Dr("DNH_TRI_CD") = datTrCd(intRec) Then
                        Dr("DNH_DEL_F") = 0
                        Exit For
                    End If
                Next
                If Dr("DNH_DEL_F") = 999 Then blnOK = False
            End If

            ' A header with no matching detail rows is rejected.
            If drDnm.GetLength(0) = 0 Then
                dr("DNH_DEL_F") = 999
                blnOK = False
            End If

            ' A header with more detail rows than ConfMaxRows is rejected.
            If drDnm.GetLength(0) > ConfMaxRows Then
                dr("DNH_DEL_F") = 999
                blnOK = False
            End If

            '社コード
            If Trim(dr("DNH_SYA_CD") & String.Empty) <> String.Empty Then
                ' A company code that is given must equal the logged-in chain code; a blank one
                ' passes here and is filled in further down.
                If dr("DNH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    dr("DNH_DEL_F") = 999
                    blnOK = False
                End If
            End If

            'メーカー
            If Trim(dr("DNH_MSE_CD") & String.Empty) = String.Empty Then
                dr("DNH_DEL_F") = 999
                blnOK = False
            End If

            '伝票番号
            If Trim(dr("DNH_DEN_NO") & String.Empty) = String.Empty Then
                dr("DNH_DEL_F") = 999
                blnOK = False
            End If

            '納品日チェック（日付型なので""?NULL)
            If IsDBNull(dr("DNH_NOU_DT")) = True Then
                dr("DNH_DEL_F") = 999
                blnOK = False
            Else

                ' The stored date is formatted with a six-digit mask and passed through
                ' EditDateSrash, and IsDate then decides whether it is a valid date.
                strErrMsg = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("DNH_NOU_DT"), "000000"))

                If IsDate(strErrMsg) = False Then
                    dr("DNH_DEL_F") = 999
                    blnOK = False
                Else
                    '西暦変換
                    If blnConvert = True Then

                        'システム日付を西暦に変換
                        strErrMsg = ITZ99Z.p_ITZ09B.GetSeireki(dr("DNH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                        ' The valid date is overwritten with GetSeireki's result, computed from
                        ' the original value and the p_dsiTeranConf table.
                        dr("DNH_NOU_DT") = strErrMsg
                    Else
                        ' Otherwise the checked date is stored as an eight-character yyyyMMdd
                        ' string.
                        strErrMsg = Format(CDate(strErrMsg), "yyyyMMdd")
                        dr("DNH_NOU_DT") = strErrMsg
                    End If
                End If

            End If

            '発生（NULL変換）
            If IsDBNull(dr("DNH_HAT_DT")) = True Then

                ' A missing issue date is not an error; it defaults to today's date in yyyyMMdd
                ' form.
                strErrMsg = Format(Date.Today, "yyyyMMdd")
                dr("DNH_HAT_DT") = strErrMsg

            Else

                ' Same checking and conversion path as the delivery date above.
                strErrMsg = ITZ99Z.p_ITZ09B.EditDateSrash(Format(dr("DNH_HAT_DT"), "000000"))

                If IsDate(strErrMsg) = False Then
                    dr("DNH_DEL_F") = 999
                    blnOK = False
                Else

                    '西暦変換
                    If blnConvert = True Then

                        strErrMsg = ITZ99Z.p_ITZ09B.GetSeireki(dr("DNH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        dr("DNH_HAT_DT") = strErrMsg
                    Else

                        strErrMsg = Format(CDate(strErrMsg), "yyyyMMdd")
                        dr("DNH_HAT_DT") = strErrMsg
                    End If
                End If

            End If

            '社コードNULL
            If Trim(dr("DNH_SYA_CD") & String.Empty) = String.Empty Then
                ' Defaults are filled only after the validity checks, and company and partner come
                ' first because the later name lookups filter on them.
                dr("DNH_SYA_CD") = ITZ99Z.p_strChainCD
            End If

            '取引先NULL
            If Trim(dr("DNH_TRI_CD") & String.Empty) = String.Empty Then
                dr("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If

            '部課コード=社コードnull
            If Trim(dr("DNH_BST_CD") & String.Empty) = String.Empty Then
                ' A blank BST code takes the company code, and a blank GRP code takes the MSE
                ' code.
                dr("DNH_BST_CD") = dr("DNH_SYA_CD")
            End If

            'グループコード=メーカーコードnull
            If Trim(dr("DNH_GRP_CD") & String.Empty) = String.Empty Then
                dr("DNH_GRP_CD") = dr("DNH_MSE_CD")
            End If

            '社名=null時マスタから取得
            If Trim(dr("DNH_SYA_NM") & String.Empty) = String.Empty Then
                ' Looks up ITMBST.BST_BST_NM with the listed conditions; each value has its single
                ' quotes doubled before being embedded.
                dr("DNH_SYA_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                             "ITMBST", _
                                             "BST_BST_NM", _
                                             {"BST_DATA_KBN='0'", _
                                              "BST_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                              "BST_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
            End If

            '部課名=null時マスタから取得
            If Trim(dr("DNH_BST_NM") & String.Empty) = String.Empty Then
                ' Same table and column as the company name, but with DATA_KBN '1' and the BST
                ' code as an extra condition.
                dr("DNH_BST_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                             "ITMBST", _
                                             "BST_BST_NM", _
                                             {"BST_DATA_KBN='1'", _
                                              "BST_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                              "BST_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'", _
                                              "BST_BST_CD='" & Replace(dr("DNH_BST_CD") & String.Empty, "'", "''") & "'"})
            End If

            'グループ名=null時マスタから取得
            If Trim(dr("DNH_GRP_NM") & String.Empty) = String.Empty Then
                ' GRP and MSE names both come from ITMMSE.MSE_MSE_NM and differ by DATA_KBN and
                ' the extra MSE code condition.
                dr("DNH_GRP_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                             "ITMMSE", _
                                             "MSE_MSE_NM", _
                                             {"MSE_DATA_KBN='0'", _
                                             "MSE_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                             "MSE_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'", _
                                             "MSE_GRP_CD='" & Replace(dr("DNH_GRP_CD") & String.Empty, "'", "''") & "'"})
            End If
            'メーカー名=null時マスタから取得
            If Trim(dr("DNH_MSE_NM") & String.Empty) = String.Empty Then
                dr("DNH_MSE_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                             "ITMMSE", _
                                             "MSE_MSE_NM", _
                                             {"MSE_DATA_KBN='1'", _
                                              "MSE_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                              "MSE_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'", _
                                              "MSE_GRP_CD='" & Replace(dr("DNH_GRP_CD") & String.Empty, "'", "''") & "'", _
                                              "MSE_MSE_CD='" & Replace(dr("DNH_MSE_CD") & String.Empty, "'", "''") & "'"})
            End If
            '取引先(名称1)＝nullまたは""の場合は、マスタ参照
            If Trim(dr("DNH_TRI_NM1") & String.Empty) = String.Empty And _
               Trim(dr("DNH_TRI_NM2") & String.Empty) = String.Empty And _
               Trim(dr("DNH_TRI_NM3") & String.Empty) = String.Empty Then

                ' Only when all three partner name fields are blank are all three reloaded from
                ' ITMTRI, so partly filled names are kept as entered.
                dr("DNH_TRI_NM1") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                              "ITMTRI", _
                                              "TRI_TRI_NM1", _
                                              {"TRI_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                               "TRI_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
                dr("DNH_TRI_NM2") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                              "ITMTRI", _
                                              "TRI_TRI_NM2", _
                                              {"TRI_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                               "TRI_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
                dr("DNH_TRI_NM3") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                              "ITMTRI", _
                                              "TRI_TRI_NM3", _
                                              {"TRI_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                               "TRI_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'"})
            End If

            ' Each detail row starts unflagged and then gets the detail-level checks.
            For intRec = 0 To drDnm.GetUpperBound(0)

                drDnm(intRec)("DNM_DEL_F") = 0

                '行コード
                If Trim(drDnm(intRec)("DNM_GYO_NO") & String.Empty) = String.Empty Then
                    drDnm(intRec)("DNM_DEL_F") = 999
                    blnOK = False
                End If

                '変換方法が自動チェック(WSK_HENKAN_KBN=9)
                If ITZ99Z.p_intChainMod <> 6 Then

                    'JANCD、標準コード、伝票行番号
                    If Trim(drDnm(intRec)("DNM_JAN_CD") & String.Empty) = String.Empty And _
                       Trim(drDnm(intRec)("DNM_SHO_CD") & String.Empty) = String.Empty And _
                       Trim(drDnm(intRec)("DNM_HSH_CD") & String.Empty) = String.Empty Then

                        ' A line needs at least one of the JAN, SHO or HSH codes.
                        drDnm(intRec)("DNM_DEL_F") = 999
                        blnOK = False
                    End If

                    '商品コード(外)
                    If Trim(drDnm(intRec)("DNM_" & ConfUnique) & String.Empty) = String.Empty Then
                        ' The column named by the ITMSHO/UNIQUE setting must also be non-blank.
                        drDnm(intRec)("DNM_DEL_F") = 999
                        blnOK = False
                    End If

                End If

                'キーコード＝ヘッダー
                drDnm(intRec)("DNM_SYA_CD") = dr("DNH_SYA_CD")
                ' Copying the normalised header key makes the third pass's Select, built from the
                ' updated header, find these same rows.
                drDnm(intRec)("DNM_BST_CD") = dr("DNH_BST_CD")
                drDnm(intRec)("DNM_GRP_CD") = dr("DNH_GRP_CD")
                drDnm(intRec)("DNM_MSE_CD") = dr("DNH_MSE_CD")
                drDnm(intRec)("DNM_TRI_CD") = dr("DNH_TRI_CD")
                drDnm(intRec)("DNM_NOU_DT") = dr("DNH_NOU_DT")
                drDnm(intRec)("DNM_DEN_NO") = dr("DNH_DEN_NO")
                ' The line number is padded or cut to two characters: "5" becomes "05" and "123"
                ' becomes "23".
                drDnm(intRec)("DNM_GYO_NO") = Right("00" & drDnm(intRec)("DNM_GYO_NO"), 2)

                '商品名＝null時マスタから取得
                If Trim(drDnm(intRec)("DNM_SHO_NM") & String.Empty) = String.Empty Then

                    ' The product name is looked up in ITMSHO by company, partner and the
                    ' configured key column.
                    drDnm(intRec)("DNM_SHO_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, _
                                              "ITMSHO", _
                                               "SHO_SHO_NM", _
                                               {"SHO_SYA_CD='" & Replace(dr("DNH_SYA_CD") & String.Empty, "'", "''") & "'", _
                                                "SHO_TRI_CD='" & Replace(dr("DNH_TRI_CD") & String.Empty, "'", "''") & "'", _
                                                "SHO_" & ConfUnique & "='" & Replace(drDnm(intRec)("DNM_" & ConfUnique) & String.Empty, "'", "''") & "'"})
                End If

            Next

        Next


        'ヘッダ　存在チェック
        For Each dr In ds.Tables("ITTDNH").Rows

            ' In this pass the details are chosen by matching ADD_KBN with the header, not by the
            ' header key.
            strSQL = "DNM_ADD_KBN = '" & dr("DNH_ADD_KBN") & "'"

            drDnm = ds.Tables("ITTDNM").Select(strSQL, "DNM_GYO_NO")

            ' The leading spaces matter: the same string is later placed after "WHERE" to build
            ' the database query.
            strSQL = "      DNH_SYA_CD = " & LPstrEditSQL(Dr("DNH_SYA_CD"), True)
            strSQL = strSQL & " AND DNH_BST_CD = " & LPstrEditSQL(Dr("DNH_BST_CD"), True)
            strSQL = strSQL & " AND DNH_GRP_CD = " & LPstrEditSQL(Dr("DNH_GRP_CD"), True)
            strSQL = strSQL & " AND DNH_MSE_CD = " & LPstrEditSQL(Dr("DNH_MSE_CD"), True)
            strSQL = strSQL & " AND DNH_TRI_CD = " & LPstrEditSQL(Dr("DNH_TRI_CD"), True)
            strSQL = strSQL & " AND DNH_NOU_DT = " & LPstrEditSQL(Dr("DNH_NOU_DT"))
            strSQL = strSQL & " AND DNH_DEN_NO = " & LPstrEditSQL(Dr("DNH_DEN_NO"), True)

            'ds内の該当レコード件数
            If ds.Tables("ITTDNH").Select(strSQL).GetLength(0) > 1 Then
                Dr("DNH_DEL_F") = 999
                blnOK = False
            End If

            'DB内　該当レコード件数
            strSQL = "SELECT COUNT(*) FROM ITTDNH WHERE" & strSQL
            With ITZ99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, strSQL)
                .p_oleRdr.Read()
                ' The single column of the count result is read into lngCnt.
                lngCnt = .p_oleRdr(0)
                .p_oleRdr.Close()
            End With

            '存在不可
            If lngCnt > 0 Then
                dr("DNH_DEL_F") = 999
                blnOK = False
            End If

            'ヘッダー該当データ存在時明細チェック
            For intRec = 0 To drDnm.GetUpperBound(0)

                ' The detail key includes the line number, so two lines of one slip that share a
                ' number after padding are flagged.
                strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(drDnm(intRec)("DNM_SYA_CD"), True)
                strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(drDnm(intRec)("DNM_BST_CD"), True)
                strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(drDnm(intRec)("DNM_GRP_CD"), True)
                strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(drDnm(intRec)("DNM_MSE_CD"), True)
                strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(drDnm(intRec)("DNM_TRI_CD"), True)
                strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(drDnm(intRec)("DNM_NOU_DT"))
                strSQL = strSQL & " AND DNM_DEN_NO = " & LPstrEditSQL(drDnm(intRec)("DNM_DEN_NO"), True)
                strSQL = strSQL & " AND DNM_GYO_NO = " & LPstrEditSQL(drDnm(intRec)("DNM_GYO_NO"), True)

                'ds内の該当レコード件数
                If ds.Tables("ITTDNM").Select(strSQL).GetLength(0) > 1 Then
                    drDnm(intRec)("DNM_DEL_F") = 999
                    blnOK = False
                End If

            Next

        Next

        ' Runs after every flag from the first two passes is final, so the decision below sees the
        ' complete result.
        For Each dr In ds.tables("ITTDNH").rows

            blnDpOK = True

            '配分不要(削除区分<>0)は処理不要
            If dr("DNH_DEL_F") <> 0 Then
                ' A flagged header is not passed on, but its details are still selected and looped
                ' below.
                blnDpOK = False
            End If

            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(dr("DNH_SYA_CD"), True)
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(dr("DNH_BST_CD"), True)
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(dr("DNH_GRP_CD"), True)
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(dr("DNH_MSE_CD"), True)
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(dr("DNH_TRI_CD"), True)
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(dr("DNH_NOU_DT"))
            strSQL = strSQL & " AND DNM_DEN_NO = " & LPstrEditSQL(dr("DNH_DEN_NO"), True)

            ' Uses the normalised header key, which now matches the keys copied into the detail
            ' rows in the first pass.
            drDnm = ds.Tables("ITTDNM").Select(strSQL, "DNM_GYO_NO")

            For intRec = 0 To drDnm.GetLength(0) - 1

                '明細に1件でも削除区分<>0ならば不可とする
                If drDnm(intRec)("DNM_DEL_F") <> 0 Then
                    ' A single flagged detail row keeps the whole slip from being passed on.
                    blnDpOK = False
                End If

            Next

            '配分可能
            If blnDpOK = True Then

                '配分コメント移動、ヘッダー深度チェック
                LPblnOKds(ds, dr, drDnm)

            End If


        Next

        ' This result covers only the checks in the first two passes; the call to LPblnOKds does
        ' not change it.
        Return blnOK

    End Function

End Class

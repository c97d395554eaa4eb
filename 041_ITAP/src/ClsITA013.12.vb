' Checks header rows in ITTDNH and their detail rows in ITTDNM, writing 0 or an error code into
' each row's DEL_F column, and returns False if any row gets a code. It first reads three settings
' (a row limit, a column suffix and a date-return flag) and loads the valid TRI codes for the
' current chain code. It then makes three passes over the headers: field checks with default
' filling and name lookups, duplicate-key checks against the dataset and the ITTDNH table, and
' finally a hand-off of each header whose rows are all clear to LPblnOKds. Within a row, a later
' failing check overwrites an earlier code, so the row keeps the code of the last check it failed.
Option Strict Off
Option Explicit On

Imports ITBP.ClsITB02H
Imports ITYP.ClsITY00H
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F

Imports System.Data.OleDb


Partial Public Class ClsITA013

    '------------------------------------------------------------------------------------------------------------------
    'ﾒｿｯﾄﾞ      : Private Function LPblnCheck_CydevikCS(ByRef ds As DataSet) As Boolean
    '機能(説明) : ﾃﾞｰﾀ項目ﾁｪｯｸ処理(ｸﾗｲｱﾝﾄｻｰﾊﾞｰ間)
    '           :
    '引数       : ByRef ds As DataSet           (I/O) : dataset
    '------------------------------------------------------------------------------------------------------------------
    Private Function LPblnCheck_CydevikCS(ByRef ds As System.Data.DataSet) As Boolean

        Dim LPdrwCheck As DataRow
        Dim LPdrws As DataRow()

        Dim LPintCnt As Integer
        Dim LPlngCnt As Long
        Dim LPblnOK As Boolean
        Dim LPstrSQL As String

        Dim LPstrDate As String

        ' Starts True and is only ever set to False; the passes keep going after a failure, so
        ' every row is still marked.
        LPblnCheck_CydevikCS = True

        'ﾊﾟﾗﾒｰﾀから取得！
        Dim LPdrw() As DataRow      '戻り値(コンフィグ情報)
        ' Stays 0 if the MAXROWS setting is not found, and then any header with at least one
        ' detail row fails the row-limit check with 900.
        Dim LPintNum As Integer     '件数(上限)
        ' Suffix used to build a detail column name ("DNM_" & value) and an ITMSHO column name
        ' ("SHO_" & value).
        Dim LPstrUniCd As String    '在庫照会ｺｰﾄﾞ(商コード,明細コード,単位コード...)
        ' Chooses how valid dates are rewritten: True routes them through GetSeireki with the
        ' p_dsiTeranConf table, False reformats them to yyyyMMdd.
        Dim LPblnFuton As Boolean
        ' Valid TRI codes are stored from index 1 upward; index 0 stays unused, so UBound equals
        ' the number of codes loaded.
        Dim LPobjTriCd() As Object  '取引先ｺｰﾄﾞ一覧

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), LPdrw) = True Then
                LPintNum = Val(LPdrw(0).Item("VALUE"))
            End If

            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), LPdrw) = True Then
                LPstrUniCd = LPdrw(0).Item("VALUE")
            End If

            '戻り形式（和暦、西暦）
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), LPdrw) = True Then
                LPblnFuton = LPdrw(0).Item("VALUE")
            Else
                LPblnFuton = False
            End If
        End With

        'ＤＢから取得しよう！
        LPstrSQL = "SELECT DISTINCT TRI_TRI_CD," & "TRI_TRI_NM" & vbNewLine
        LPstrSQL &= "FROM  ITMTRI" & vbNewLine
        ' Single quotes in the chain code are doubled so that the value stays one SQL string
        ' literal.
        LPstrSQL &= "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD & String.Empty, "'", "''") & "'" & vbNewLine
        LPstrSQL &= "AND   TRI_DEL_F = 0" & vbNewLine
        ' With no rows read, the array keeps only index 0, the check loop below never runs, and
        ' every non-blank TRI code fails with 999.
        ReDim LPobjTriCd(0)

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, LPstrSQL) = True Then

                Do While .p_oleRdr.Read

                    LPintCnt = LPintCnt + 1

                    ReDim Preserve LPobjTriCd(LPintCnt)
                    LPobjTriCd(LPintCnt) = .GetString(.p_oleRdr, 0)
                Loop

            End If

            ' The reader is closed after the loop whether or not OpenReader succeeded.
            .p_oleRdr.Close()
        End With

        '③入力項目チェック
        For Each LPdrwCheck In ds.Tables("ITTDNH").Rows

            ' Clears any earlier mark so that a header rechecked in a later call starts from a
            ' clean state.
            LPdrwCheck.Item("DNH_DEL_F") = 0   'ｸﾘｱ

            LPstrSQL = "      DNM_SYA_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_SYA_CD"), True, False, "")
            LPstrSQL &= " AND DNM_BST_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_BST_CD"), True, False, "")
            LPstrSQL &= " AND DNM_GRP_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_GRP_CD"), True, False, "")
            LPstrSQL &= " AND DNM_MSE_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_MSE_CD"), True, False, "")
            LPstrSQL &= " AND DNM_TRI_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_TRI_CD"), True, False, "")
            LPstrSQL &= " AND DNM_NOU_DT = " & LPstrEditSQL(LPdrwCheck.Item("DNH_NOU_DT"), False, False, "")
            LPstrSQL &= " AND DNM_DEN_NO = " & LPstrEditSQL(LPdrwCheck.Item("DNH_DEN_NO"), True, False, "")
            ' Picks the header's detail rows by the seven-part key before any defaults are filled
            ' in, ordered by line number.
            LPdrws = ds.Tables("ITTDNM").Select(LPstrSQL, "DNM_GYO_NO")

            'ｽﾃｯﾌﾟ20：取引先ｺｰﾄﾞﾁｪｯｸ
            If Trim(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty) <> String.Empty Then
                ' Marked 999 first and reset to 0 on a match. Because this is the first check
                ' after the clear, resetting to 0 cannot erase another check's code.
                LPdrwCheck.Item("DNH_DEL_F") = 999
                For LPintCnt = 1 To UBound(LPobjTriCd, 1)
                    If LPdrwCheck.Item("DNH_TRI_CD") = LPobjTriCd(LPintCnt) Then
                        LPdrwCheck.Item("DNH_DEL_F") = 0
                        Exit For
                    End If
                Next
                If LPdrwCheck.Item("DNH_DEL_F") = 999 Then
                    LPblnCheck_CydevikCS = False
                End If
            End If

            ' A header with no matching detail rows gets 900.
            If LPdrws.GetLength(0) = 0 Then
                LPdrwCheck.Item("DNH_DEL_F") = 900  '明細なし
                LPblnCheck_CydevikCS = False
            End If

            ' More detail rows than the MAXROWS setting also gives 900, the same code as having
            ' none.
            If LPdrws.GetLength(0) > LPintNum Then
                LPdrwCheck.Item("DNH_DEL_F") = 900
                LPblnCheck_CydevikCS = False
            End If

            ' A blank SYA code is allowed here; it is filled with the chain code further down,
            ' after all the checks.
            If Trim(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty) <> String.Empty Then
                If LPdrwCheck.Item("DNH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    LPdrwCheck.Item("DNH_DEL_F") = 910
                    LPblnCheck_CydevikCS = False
                End If
            End If

            If Trim(LPdrwCheck.Item("DNH_MSE_CD") & String.Empty) = String.Empty Then
                LPdrwCheck.Item("DNH_DEL_F") = 920
                LPblnCheck_CydevikCS = False
            End If

            If Trim(LPdrwCheck.Item("DNH_DEN_NO") & String.Empty) = String.Empty Then
                LPdrwCheck.Item("DNH_DEL_F") = 930
                LPblnCheck_CydevikCS = False
            End If

            'ｽﾃｯﾌﾟ40：納品日未入力、無効
            If IsDBNull(LPdrwCheck.Item("DNH_NOU_DT")) = True Then
                LPdrwCheck.Item("DNH_DEL_F") = 940
                LPblnCheck_CydevikCS = False
            Else
                ' The value is formatted as at least six digits and then tested with IsDate. Only
                ' a value that passes is rewritten, so the stored date changes format only when it
                ' is valid.
                LPstrDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(LPdrwCheck.Item("DNH_NOU_DT"), "000000"))
                If IsDate(LPstrDate) = False Then
                    LPdrwCheck.Item("DNH_DEL_F") = 940
                    LPblnCheck_CydevikCS = False
                Else
                    If LPblnFuton = True Then '西暦？
                        LPstrDate = ITZ99Z.p_ITZ09B.GetSeireki(LPdrwCheck.Item("DNH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        ' The converted date is written back, so the detail rows copied later and
                        ' the key filters in the later passes use the new form.
                        LPdrwCheck.Item("DNH_NOU_DT") = LPstrDate
                    Else
                        LPstrDate = Format(CDate(LPstrDate), "yyyyMMdd")
                        LPdrwCheck.Item("DNH_NOU_DT") = LPstrDate
                    End If
                End If
            End If

            'ｽﾃｯﾌﾟ50：発注日が無効の場合は、ｼｽﾃﾑ日付をｾｯﾄする。
            If IsDBNull(LPdrwCheck.Item("DNH_HAT_DT")) = True Then              '発注日＝nullのとき
                '発注日にシステム日付をセットします。

                LPstrDate = Format(CDate(Date.Today), "yyyyMMdd")
                ' A missing order date is not an error: it is set to today's date, so a header run
                ' on 20 March gets a yyyyMMdd string such as ending in 0320.
                LPdrwCheck.Item("DNH_HAT_DT") = LPstrDate
            Else
                '日付チェック＆和暦？
                LPstrDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(LPdrwCheck.Item("DNH_HAT_DT"), "000000"))
                If IsDate(LPstrDate) = False Then
                    ' An order date that is present but invalid gets 950. An invalid delivery
                    ' date, by contrast, gets 940.
                    LPdrwCheck.Item("DNH_DEL_F") = 950  '無効
                    LPblnCheck_CydevikCS = False
                Else
                    If LPblnFuton = True Then
                        LPstrDate = ITZ99Z.p_ITZ09B.GetSeireki(LPdrwCheck.Item("DNH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        LPdrwCheck.Item("DNH_HAT_DT") = LPstrDate
                    Else
                        LPstrDate = Format(CDate(LPstrDate), "yyyyMMdd")
                        LPdrwCheck.Item("DNH_HAT_DT") = LPstrDate
                    End If
                End If
            End If

            '86:20020613.出荷先企業コード、取引先コードデフォルト値、ＷＨコードデフォルト値
            If Trim(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty) = String.Empty Then
                ' Defaults are filled only after the checks, so a blank SYA, TRI, BST or GRP code
                ' never causes an error above.
                LPdrwCheck.Item("DNH_SYA_CD") = ITZ99Z.p_strChainCD
            End If
            If Trim(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty) = String.Empty Then
                LPdrwCheck.Item("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If
            If Trim(LPdrwCheck.Item("DNH_BST_CD") & String.Empty) = String.Empty Then
                ' SYA is filled two lines earlier, so a BST code left blank takes the final SYA
                ' value, including the chain-code default.
                LPdrwCheck.Item("DNH_BST_CD") = LPdrwCheck.Item("DNH_SYA_CD")
            End If
            If Trim(LPdrwCheck.Item("DNH_GRP_CD") & String.Empty) = String.Empty Then
                ' A blank GRP code is taken from the MSE code. The MSE code is never blank at this
                ' point unless the row already has code 920.
                LPdrwCheck.Item("DNH_GRP_CD") = LPdrwCheck.Item("DNH_MSE_CD")
            End If

            If Trim(LPdrwCheck.Item("DNH_SYA_NM") & String.Empty) = String.Empty Then
                ' Names are looked up only when blank. DATA_KBN '0' selects by SYA and TRI; the
                ' BST name lookup below uses DATA_KBN '1' and adds the BST code.
                LPdrwCheck.Item("DNH_SYA_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", "BST_DATA_KBN='0'", "BST_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "BST_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'")
            End If
            If Trim(LPdrwCheck.Item("DNH_BST_NM") & String.Empty) = String.Empty Then
                LPdrwCheck.Item("DNH_BST_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", "BST_DATA_KBN='1'", "BST_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "BST_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "BST_BST_CD='" & Replace(LPdrwCheck.Item("DNH_BST_CD") & String.Empty, "'", "''") & "'")
            End If

            If Trim(LPdrwCheck.Item("DNH_GRP_NM") & String.Empty) = String.Empty Then
                ' Same pattern on ITMMSE: DATA_KBN '0' for the GRP name, and '1' with the MSE code
                ' added for the MSE name.
                LPdrwCheck.Item("DNH_GRP_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", "MSE_DATA_KBN='0'", "MSE_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "MSE_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "MSE_GRP_CD='" & Replace(LPdrwCheck.Item("DNH_GRP_CD") & String.Empty, "'", "''") & "'")
            End If

            If Trim(LPdrwCheck.Item("DNH_MSE_NM") & String.Empty) = String.Empty Then
                LPdrwCheck.Item("DNH_MSE_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", "MSE_DATA_KBN='1'", "MSE_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "MSE_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "MSE_GRP_CD='" & Replace(LPdrwCheck.Item("DNH_GRP_CD") & String.Empty, "'", "''") & "'", "MSE_MSE_CD='" & Replace(LPdrwCheck.Item("DNH_MSE_CD") & String.Empty, "'", "''") & "'")
            End If

            ' The three TRI names are looked up together, and only when all three are blank, so a
            ' partly filled set is kept as it is.
            If Trim(LPdrwCheck.Item("DNH_TRI_NM1") & String.Empty) = String.Empty And Trim(LPdrwCheck.Item("DNH_TRI_NM2") & String.Empty) = String.Empty And Trim(LPdrwCheck.Item("DNH_TRI_NM3") & String.Empty) = String.Empty Then
                LPdrwCheck.Item("DNH_TRI_NM1") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM1", "TRI_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "TRI_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'")
                LPdrwCheck.Item("DNH_TRI_NM2") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM2", "TRI_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "TRI_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'")
                LPdrwCheck.Item("DNH_TRI_NM3") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM3", "TRI_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "TRI_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'")
            End If

            '明細
            For LPintCnt = 0 To LPdrws.GetUpperBound(0)
                ' Each detail row is cleared before its checks, like the header.
                LPdrws(LPintCnt).Item("DNM_DEL_F") = 0

                'ｽﾃｯﾌﾟ120：行No未入力エラー
                If Trim(LPdrws(LPintCnt).Item("DNM_GYO_NO") & String.Empty) = String.Empty Then
                    LPdrws(LPintCnt).Item("DNM_DEL_F") = 960
                    LPblnCheck_CydevikCS = False
                End If

                'ｽﾃｯﾌﾟ130：表示商品ｺｰﾄﾞ（商品識別コード）内部商品コード
                If Trim(LPdrws(LPintCnt).Item("DNM_HSH_CD") & String.Empty) = String.Empty Then
                    ' A blank HSH code and a blank unique-code column both give 970, so the code
                    ' cannot tell which field was empty.
                    LPdrws(LPintCnt).Item("DNM_DEL_F") = 970
                    LPblnCheck_CydevikCS = False
                End If

                'ｽﾃｯﾌﾟ140：商品識別コード未入力エラー
                If Trim(LPdrws(LPintCnt).Item("DNM_" & LPstrUniCd) & String.Empty) = String.Empty Then
                    LPdrws(LPintCnt).Item("DNM_DEL_F") = 970
                    LPblnCheck_CydevikCS = False
                End If

                'ｽﾃｯﾌﾟ190：登録
                LPdrws(LPintCnt).Item("DNM_SYA_CD") = LPdrwCheck.Item("DNH_SYA_CD")
                LPdrws(LPintCnt).Item("DNM_BST_CD") = LPdrwCheck.Item("DNH_BST_CD")
                LPdrws(LPintCnt).Item("DNM_GRP_CD") = LPdrwCheck.Item("DNH_GRP_CD")
                LPdrws(LPintCnt).Item("DNM_MSE_CD") = LPdrwCheck.Item("DNH_MSE_CD")
                LPdrws(LPintCnt).Item("DNM_TRI_CD") = LPdrwCheck.Item("DNH_TRI_CD")
                LPdrws(LPintCnt).Item("DNM_NOU_DT") = LPdrwCheck.Item("DNH_NOU_DT")
                LPdrws(LPintCnt).Item("DNM_DEN_NO") = LPdrwCheck.Item("DNH_DEN_NO")
                ' Pads the line number to two characters: "3" becomes "03", "12" stays "12", and
                ' "123" becomes "23".
                LPdrws(LPintCnt).Item("DNM_GYO_NO") = Right("00" & LPdrws(LPintCnt).Item("DNM_GYO_NO"), 2)

                If Trim(LPdrws(LPintCnt).Item("DNM_SHO_NM") & String.Empty) = String.Empty Then
                    ' Looks up the product name by SYA, TRI and the unique-code column, and only
                    ' when the detail has no name.
                    LPdrws(LPintCnt).Item("DNM_SHO_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", "SHO_SYA_CD='" & Replace(LPdrwCheck.Item("DNH_SYA_CD") & String.Empty, "'", "''") & "'", "SHO_TRI_CD='" & Replace(LPdrwCheck.Item("DNH_TRI_CD") & String.Empty, "'", "''") & "'", "SHO_" & LPstrUniCd & "='" & Replace(LPdrws(LPintCnt).Item("DNM_" & LPstrUniCd) & String.Empty, "'", "''") & "'")
                End If

            Next LPintCnt
        Next LPdrwCheck

        'ｽﾃｯﾌﾟ60：ＤＢに同一キーが存在する場合
        For Each LPdrwCheck In ds.Tables("ITTDNH").Rows

            ' In this pass the detail rows are chosen by the ADD_KBN value rather than by the
            ' seven-part key used in the other passes.
            LPstrSQL = "DNM_ADD_KBN = '" & LPdrwCheck.Item("DNH_ADD_KBN") & "'"
            LPdrws = ds.Tables("ITTDNM").Select(LPstrSQL, "DNM_GYO_NO")

            'ｽﾃｯﾌﾟ61：検索
            LPstrSQL = "      DNH_SYA_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_SYA_CD"), True, False, "")
            LPstrSQL &= " AND DNH_BST_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_BST_CD"), True, False, "")
            LPstrSQL &= " AND DNH_GRP_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_GRP_CD"), True, False, "")
            LPstrSQL &= " AND DNH_MSE_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_MSE_CD"), True, False, "")
            LPstrSQL &= " AND DNH_TRI_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_TRI_CD"), True, False, "")
            LPstrSQL &= " AND DNH_NOU_DT = " & LPstrEditSQL(LPdrwCheck.Item("DNH_NOU_DT"), False, False, "")
            LPstrSQL &= " AND DNH_DEN_NO = " & LPstrEditSQL(LPdrwCheck.Item("DNH_DEN_NO"), True, False, "")

            ' The header always matches its own key, so a count above 1 means another header in
            ' the dataset has the same key; both are marked 990.
            If ds.Tables("ITTDNH").Select(LPstrSQL).GetLength(0) > 1 Then
                LPdrwCheck.Item("DNH_DEL_F") = 990
                LPblnCheck_CydevikCS = False
            End If

            ' The filter string begins with spaces, so appending it straight after WHERE still
            ' gives valid SQL.
            LPstrSQL = "SELECT COUNT(*) FROM ITTDNH WHERE" & LPstrSQL

            With ITZ99Z.p_ITZ09D
                ' The result of OpenReader is not checked here; the first column of the first row
                ' is taken as the count.
                .OpenReader(.p_oleRdr, LPstrSQL)
                .p_oleRdr.Read()
                LPlngCnt = .p_oleRdr.Item(0)
                .p_oleRdr.Close()
            End With

            ' Any existing ITTDNH row with the same key marks the header 990, even if the row
            ' passed every earlier check.
            If LPlngCnt > 0 Then
                LPdrwCheck.Item("DNH_DEL_F") = 990
                LPblnCheck_CydevikCS = False
            End If

            'DNM：複合キー
            For LPintCnt = 0 To LPdrws.GetUpperBound(0)

                LPstrSQL = "      DNM_SYA_CD = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_SYA_CD"), True, False, "")
                LPstrSQL &= " AND DNM_BST_CD = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_BST_CD"), True, False, "")
                LPstrSQL &= " AND DNM_GRP_CD = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_GRP_CD"), True, False, "")
                LPstrSQL &= " AND DNM_MSE_CD = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_MSE_CD"), True, False, "")
                LPstrSQL &= " AND DNM_TRI_CD = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_TRI_CD"), True, False, "")
                LPstrSQL &= " AND DNM_NOU_DT = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_NOU_DT"), False, False, "")
                LPstrSQL &= " AND DNM_DEN_NO = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_DEN_NO"), True, False, "")
                LPstrSQL &= " AND DNM_GYO_NO = " & LPstrEditSQL(LPdrws(LPintCnt).Item("DNM_GYO_NO"), True, False, "")

                ' Adds the line number to the key; as with the headers, a count above 1 means a
                ' duplicate besides the row itself.
                If ds.Tables("ITTDNM").Select(LPstrSQL).GetLength(0) > 1 Then
                    LPdrws(LPintCnt).Item("DNM_DEL_F") = 990
                    LPblnCheck_CydevikCS = False
                End If
            Next

        Next LPdrwCheck

        'ｽﾃｯﾌﾟ70：ＯＫキーセット
        For Each LPdrwCheck In ds.Tables("ITTDNH").Rows
            ' A header counts as OK only if its own DEL_F is 0 and every detail row under its
            ' final key is 0 as well.
            LPblnOK = True
            If LPdrwCheck.Item("DNH_DEL_F") <> 0 Then
                LPblnOK = False
            End If

            LPstrSQL = "      DNM_SYA_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_SYA_CD"), True, False, "")
            LPstrSQL &= " AND DNM_BST_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_BST_CD"), True, False, "")
            LPstrSQL &= " AND DNM_GRP_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_GRP_CD"), True, False, "")
            LPstrSQL &= " AND DNM_MSE_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_MSE_CD"), True, False, "")
            LPstrSQL &= " AND DNM_TRI_CD = " & LPstrEditSQL(LPdrwCheck.Item("DNH_TRI_CD"), True, False, "")
            LPstrSQL &= " AND DNM_NOU_DT = " & LPstrEditSQL(LPdrwCheck.Item("DNH_NOU_DT"), False, False, "")
            LPstrSQL &= " AND DNM_DEN_NO = " & LPstrEditSQL(LPdrwCheck.Item("DNH_DEN_NO"), True, False, "")
            ' Uses the key values written in the first pass, so the detail rows found here are the
            ' same ones that were updated there.
            LPdrws = ds.Tables("ITTDNM").Select(LPstrSQL, "DNM_GYO_NO")

            For LPintCnt = 0 To LPdrws.GetLength(0) - 1
                If LPdrws(LPintCnt).Item("DNM_DEL_F") <> 0 Then
                    LPblnOK = False
                End If
            Next

            If LPblnOK = True Then
                ' Only fully clean headers are passed on, together with their detail rows in
                ' line-number order. The return value of LPblnOKds is not used.
                LPblnOKds(ds, LPdrwCheck, LPdrws)
            End If

        Next LPdrwCheck

    End Function

End Class

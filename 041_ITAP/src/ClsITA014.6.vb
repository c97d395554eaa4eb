' Checks and normalises slips held in a DataSet, with header rows in table ITTDSH and detail rows
' in ITTDSM linked by the eight key columns SYA_CD, BST_CD, MSE_CD, SEI_CD, TRI_CD, NOU_DT, DEN_NO
' and REN_NO. LPblnCheck makes three passes over the headers. The first pass checks required
' fields and the ITMTRI codes, converts the two dates, fills default codes, and copies the header
' key into each detail row. The second pass looks for duplicate keys within the DataSet and in the
' ITTDSH database table. The third pass fills the NOS fields, records the first error code in
' p_intErrFlg, marks rows with 777, and passes each slip with no errors to LPblnOKds. The passes
' must run in this order, because the filters in the second and third passes only match detail
' rows whose keys were rewritten in the first pass.
Imports ITBP
Imports ITYP
Imports ITZP

Partial Public Class ClsITA014

#Region " LPblnCheck(ﾃﾞｰﾀﾁｪｯｸ)関数 "

    '********************************************************************
    '*  [機能]  入力データのチェックを行なう                            *
    '*  [引数]  ds : データセット                                       *
    '*  [戻値]  BOOLEAN True:正常 False:異常                            *
    '********************************************************************
    Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        'ﾛｶｰﾙ変数
        Dim strMSG As String
        Dim drDSH As DataRow
        Dim drDSM() As DataRow
        Dim drHYM() As DataRow
        Dim intRow As Integer
        Dim lngCNT As Long
        Dim strWhere As String
        Dim blnOK As Boolean = True
        Dim intMaxRows As Integer
        Dim strUnique As String
        Dim aryITNCD() As Object
        Dim blnOKds As Boolean
        Dim drDSC() As DataRow
        Dim blnWsHenkan As Boolean

        ' These counters are reset on every call. Each header adds one to intDenSu, and a header
        ' with no detail row where DSM_HYM_KBN is '0' also adds one to intHuDenSu.
        intDenSu = 0
        intHuDenSu = 0

        ' Set to 0 here so that the third pass can store the first non-zero DEL_F code it meets in
        ' this call.
        p_intErrFlg = 0

        '2005.11.28 COMBO機能追加 START
        '-------------------------------------------------------------------
        '　動作環境を読み込む
        '-------------------------------------------------------------------
        With ITZ99Z.p_ITZ09E
            '入力格納最大値（明細）
            If .GetConfInfo("OPTION", "MAXROWS", CType(.p_dsSubConf.Tables(0), DataTable), drDSC) Then
                ' Val turns the stored VALUE into a number, so a non-numeric value gives 0. If the
                ' setting is missing, intMaxRows keeps its default of 0.
                intMaxRows = CType(Val(drDSC(0).Item("VALUE")), Integer)
            End If
            '商品コード一意
            If .GetConfInfo("ITMSHO", "UNIQUE", CType(.p_dsSysConf.Tables(0), DataTable), drDSC) Then
                strUnique = CType(drDSC(0).Item("VALUE"), String)

            End If
            'ワールドへ入力時和暦変換するかどうか
            If .GetConfInfo("WSHENKAN", CType(.p_dsSysConf.Tables(0), DataTable), drDSC) Then
                ' This flag selects how NOU_DT and HAT_DT are rewritten further down: through
                ' GetSeireki when True, or through CDate and the "yyyyMMdd" format when False or
                ' when the setting is absent.
                blnWsHenkan = CType(drDSC(0).Item("VALUE"), Boolean)

            Else
                blnWsHenkan = False
            End If
        End With
        '----------------------------------------------------------------
        '　メーカー取引先マスター読込
        '----------------------------------------------------------------
        strMSG = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
        strMSG = strMSG & "FROM  ITMTRI" & vbCrLf
        strMSG = strMSG & "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strMSG = strMSG & "AND   TRI_DEL_F = 0" & vbCrLf

        ' Slot 0 is a placeholder, so the codes sit at indexes 1 to intRow. The lookup loop
        ' further down starts at 1 for this reason. If the reader does not open, only slot 0
        ' exists, and every non-blank DSH_TRI_CD is then rejected with 902.
        ReDim aryITNCD(0)
        aryITNCD(0) = New Object

        With ITZ99Z.p_ITZ09D
            If .OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strMSG) Then
                While .p_oleRdr.Read
                    intRow += 1
                    ' intRow starts at 0, so the first code read goes to index 1. The array grows
                    ' by one for each row.
                    ReDim Preserve aryITNCD(intRow)
                    '新しい配列の初期化
                    aryITNCD(intRow) = New Object
                    aryITNCD(intRow) = .GetString(.p_oleRdr, 0)

                End While
            End If
            ' The reader is closed whether or not OpenReader succeeded, so the shared p_oleRdr can
            ' be reused by the queries in the second pass.
            .p_oleRdr.Close()
        End With

        '----------------------------------------------------------------
        '　伝票の件数分繰り返す。
        '----------------------------------------------------------------
        For Each drDSH In ds.Tables("ITTDSH").Rows

            ' Each header starts this pass with no error. Every failed check below overwrites
            ' DSH_DEL_F, so the last failing check wins. For example, a blank SEI_CD (903)
            ' followed by a blank DEN_NO (904) leaves 904.
            drDSH("DSH_DEL_F") = 0
            '----------------------------------------------------------------
            'キー発注数量項目入力枠より上の項目がすべて未入力の場合
            '               →エラー
            '                入力枠がありかつ未入力の場合（最後の入力の場合は上の順番
            '                                            を求めるために次の枠の検証を行う）
            '               →エラー
            '　入力行数分繰り返す。
            '----------------------------------------------------------------
            strWhere = "      DSM_SYA_CD = " & LPstrEditSQL(drDSH.Item("DSH_SYA_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_BST_CD = " & LPstrEditSQL(drDSH.Item("DSH_BST_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_MSE_CD = " & LPstrEditSQL(drDSH.Item("DSH_MSE_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_SEI_CD = " & LPstrEditSQL(drDSH.Item("DSH_SEI_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_TRI_CD = " & LPstrEditSQL(drDSH.Item("DSH_TRI_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_NOU_DT = " & LPstrEditSQL(drDSH.Item("DSH_NOU_DT"), False, False, "")
            strWhere = strWhere & " AND DSM_DEN_NO = " & LPstrEditSQL(drDSH.Item("DSH_DEN_NO"), True, False, "")
            strWhere = strWhere & " AND DSM_REN_NO = " & LPstrEditSQL(drDSH.Item("DSH_REN_NO"), True, False, "")
            ' The detail rows come back sorted by DSM_GYO_NO. The same array is used for the 999
            ' check and for the key copy at the end of this pass.
            drDSM = ds.Tables("ITTDSM").Select(strWhere, "DSM_GYO_NO")

            '----------------------------------------------------------------
            'メーカー取引先マスタにない取引先コード
            '               →エラー
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_TRI_CD") & String.Empty) <> String.Empty Then

                ' The header is marked 902 before the search and reset to 0 only when an exact
                ' match is found in aryITNCD. A blank TRI_CD skips this check and is given
                ' p_strVenderCD further down.
                drDSH("DSH_DEL_F") = 902

                ' intRow is reused here as a loop index, after the reader loop has finished with
                ' it.
                For intRow = 1 To UBound(aryITNCD)
                    If drDSH.Item("DSH_TRI_CD") = aryITNCD(intRow) Then
                        drDSH("DSH_DEL_F") = 0
                        Exit For
                    End If

                Next
                If drDSH("DSH_DEL_F") = 902 Then
                    blnOK = False
                End If

            End If
            '----------------------------------------------------------------
            'キー発注数量項目入力枠より上の項目がすべて未入力の場合
            '               →エラー
            '----------------------------------------------------------------
            If drDSM.GetLength(0) = 0 Then
                ' A header with no matching detail rows gets 999. Any later failing check in this
                ' pass can still overwrite it.
                drDSH("DSH_DEL_F") = 999
                blnOK = False
            End If
            '----------------------------------------------------------------
            'メーカー項目にて、発注数量項目に一件でも入力がある場合
            '               →エラーにはせず、発注件数を増加させる
            '----------------------------------------------------------------
            strWhere = strWhere & " AND DSM_HYM_KBN = '0'"

            drHYM = ds.Tables("ITTDSM").Select(strWhere, "DSM_GYO_NO")

            intDenSu = intDenSu + 1
            'ADD START 2006.02.06
            If drHYM.GetLength(0) = 0 Then
                intHuDenSu = intHuDenSu + 1
            End If
            'ADD END 2006.02.06

            '----------------------------------------------------------------
            'マスタ違反コード
            '               →エラー
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_SYA_CD") & String.Empty) <> String.Empty Then
                ' SYA_CD is compared with p_strChainCD only when it is non-blank. A blank value is
                ' filled with p_strChainCD further down.
                If drDSH.Item("DSH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    drDSH("DSH_DEL_F") = 901
                    blnOK = False
                End If
            End If
            '----------------------------------------------------------------
            'メーカー項目未セット
            '               →エラー
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_SEI_CD") & String.Empty) = String.Empty Then
                drDSH("DSH_DEL_F") = 903
                blnOK = False
            End If
            '----------------------------------------------------------------
            '伝票番号未セット
            '               →エラー
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_DEN_NO") & String.Empty) = String.Empty Then
                drDSH("DSH_DEL_F") = 904
                blnOK = False
            End If
            '----------------------------------------------------------------
            '連番未セット
            '               →エラー
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_REN_NO") & String.Empty) = String.Empty Then
                drDSH("DSH_DEL_F") = 905
                blnOK = False
            End If
            '----------------------------------------------------------------
            '納品日未セット
            '               →エラー
            '----------------------------------------------------------------
            If IsDBNull(drDSH.Item("DSH_NOU_DT")) Then
                '納品日に対する処理
                drDSH("DSH_DEL_F") = 906
                blnOK = False
            Else
                ' The date is padded to six digits with Format "000000", passed through
                ' EditDateSrash, and must then pass IsDate. Otherwise the header gets 907.
                strMSG = ITZ99Z.p_ITZ09B.EditDateSrash(Format(drDSH.Item("DSH_NOU_DT"), "000000"))
                If Not IsDate(strMSG) Then
                    '納品日に対する処理
                    drDSH("DSH_DEL_F") = 907
                    blnOK = False
                Else

                    '2005.11.28 COMBO機能追加 START
                    If blnWsHenkan Then
                        '伝票の西暦変換対応　2005.11.05
                        strMSG = ITZ99Z.p_ITZ09B.GetSeireki(CType(drDSH("DSH_NOU_DT"), String), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                        ' In this branch the column receives the GetSeireki result in place of the
                        ' original value.
                        drDSH("DSH_NOU_DT") = strMSG
                        '2005.11.28 COMBO機能追加 END
                    Else
                        ' CDate parses the checked string, and Format rewrites it as an
                        ' eight-digit yyyyMMdd value. This rewritten form is what gets copied into
                        ' the detail rows and used in the later key filters.
                        strMSG = Format(CDate(strMSG), "yyyyMMdd")
                        drDSH("DSH_NOU_DT") = strMSG
                    End If
                End If
            End If
            '----------------------------------------------------------------
            '発注日
            '               →エラー
            '----------------------------------------------------------------
            If IsDBNull(drDSH.Item("DSH_HAT_DT")) Then
                ' A missing order date is filled with today's date as yyyyMMdd. This default is
                ' not validated or converted.
                strMSG = Format(Date.Today, "yyyyMMdd")
                drDSH("DSH_HAT_DT") = strMSG
            Else
                ' The same six-digit and IsDate check as for NOU_DT is used here, and a failure
                ' sets 908.
                strMSG = ITZ99Z.p_ITZ09B.EditDateSrash(Format(drDSH.Item("DSH_HAT_DT"), "000000"))
                If Not IsDate(strMSG) Then
                    '発注日に対する処理
                    drDSH("DSH_DEL_F") = 908
                    blnOK = False
                Else

                    '2005.11.28 COMBO機能追加 START
                    If blnWsHenkan Then
                        '伝票の西暦変換対応　2005.11.05
                        strMSG = ITZ99Z.p_ITZ09B.GetSeireki(CType(drDSH("DSH_HAT_DT"), String), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                        drDSH("DSH_HAT_DT") = strMSG
                        '2005.11.28 COMBO機能追加 END

                    Else
                        strMSG = Format(CDate(strMSG), "yyyyMMdd")
                        drDSH("DSH_HAT_DT") = strMSG
                    End If
                End If
            End If


            '----------------------------------------------------------------
            '企業コード
            '   →セットされていなかったら自企業コードをセット
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_SYA_CD") & String.Empty) = String.Empty Then
                ' The SYA_CD default is applied only after the master check above, so a filled-in
                ' value is never flagged as 901.
                drDSH.Item("DSH_SYA_CD") = ITZ99Z.p_strChainCD
            End If


            '----------------------------------------------------------------
            '取引先コード
            '   →セットされていなかったら自社取引先コードをセット
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_TRI_CD") & String.Empty) = String.Empty Then
                ' This default comes after the ITMTRI lookup, so p_strVenderCD itself is never
                ' checked against aryITNCD.
                drDSH.Item("DSH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If

            '----------------------------------------------------------------
            '物流センターコード
            '               →エラー
            '----------------------------------------------------------------

            If Trim(drDSH.Item("DSH_BST_CD") & String.Empty) = String.Empty Then
                drDSH("DSH_DEL_F") = 909
                blnOK = False
            End If
            '----------------------------------------------------------------
            '企業略称名
            '   →データに無い場合は名称マスタより取得
            '----------------------------------------------------------------
            If Trim(drDSH.Item("DSH_SYA_NM") & String.Empty) = String.Empty Then

                ' The name is looked up with GetTblVal on ITMBST, using the header's SYA_CD and
                ' TRI_CD. This is why it runs after both codes have been defaulted.
                drDSH.Item("DSH_SYA_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", _
                    "BST_DATA_KBN='0'", "BST_SYA_CD=" & LPstrEditSQL(drDSH.Item("DSH_SYA_CD"), True, False, ""), "BST_TRI_CD=" & LPstrEditSQL(drDSH.Item("DSH_TRI_CD"), True, False, ""))

            End If

            '----------------------------------------------------------------
            '行番号
            '------------------------------------------------
            'DSMテーブルの行数分繰り返す。
            '----------------------------------------------------------------
            For intRow = 0 To drDSM.GetUpperBound(0)
                ' Each detail row belonging to this header is reset to 0 before its own checks. If
                ' both checks fail, 911 overwrites 910.
                drDSM(intRow)("DSM_DEL_F") = 0
                If Trim(drDSM(intRow).Item("DSM_GYO_NO") & String.Empty) = String.Empty Then
                    drDSM(intRow)("DSM_DEL_F") = 910
                    blnOK = False
                End If
                '----------------------------------------------------------------
                'マスタ違反コード
                '               →エラー
                '----------------------------------------------------------------
                If Trim(drDSM(intRow).Item("DSM_SHO_CD") & String.Empty) = String.Empty Then
                    drDSM(intRow)("DSM_DEL_F") = 911
                    blnOK = False
                End If
                '----------------------------------------------------------------
                '伝票の値で強制的に書き換える。
                '----------------------------------------------------------------
                drDSM(intRow).Item("DSM_SYA_CD") = drDSH.Item("DSH_SYA_CD")
                drDSM(intRow).Item("DSM_BST_CD") = drDSH.Item("DSH_BST_CD")
                drDSM(intRow).Item("DSM_MSE_CD") = drDSH.Item("DSH_MSE_CD")
                drDSM(intRow).Item("DSM_SEI_CD") = drDSH.Item("DSH_SEI_CD")
                drDSM(intRow).Item("DSM_TRI_CD") = drDSH.Item("DSH_TRI_CD")
                drDSM(intRow).Item("DSM_NOU_DT") = drDSH.Item("DSH_NOU_DT")
                drDSM(intRow).Item("DSM_DEN_NO") = drDSH.Item("DSH_DEN_NO")
                drDSM(intRow).Item("DSM_REN_NO") = drDSH.Item("DSH_REN_NO")

                '行番号調整　**************************************************
                drDSM(intRow).Item("DSM_GYO_NO") = Right("00" & drDSM(intRow).Item("DSM_GYO_NO"), 2)
                '*****************************************************************

            Next

        Next
        '----------------------------------------------------------------
        '　伝票の件数分繰り返す。
        '----------------------------------------------------------------
        For Each drDSH In ds.Tables("ITTDSH").Rows
            '----------------------------------------------------------------
            '重複エラーレコード
            '               →エラー
            '----------------------------------------------------------------
            strWhere = "DSM_ADD_KBN = " & LPstrEditSQL(drDSH.Item("DSH_ADD_KBN"), True, False, "")

            ' The detail rows for the duplicate check are those whose DSM_ADD_KBN equals the
            ' header's DSH_ADD_KBN, not those matching the header key.
            drDSM = ds.Tables("ITTDSM").Select(strWhere, "DSM_GYO_NO")

            ' The leading spaces let this filter be appended directly after "WHERE" in the
            ' database query further down. NOU_DT is passed to LPstrEditSQL with False as its
            ' second argument, as in the other filters.
            strWhere = "      DSH_SYA_CD = " & LPstrEditSQL(drDSH.Item("DSH_SYA_CD"), True, False, "")
            strWhere = strWhere & " AND DSH_BST_CD = " & LPstrEditSQL(drDSH.Item("DSH_BST_CD"), True, False, "")
            strWhere = strWhere & " AND DSH_MSE_CD = " & LPstrEditSQL(drDSH.Item("DSH_MSE_CD"), True, False, "")
            strWhere = strWhere & " AND DSH_SEI_CD = " & LPstrEditSQL(drDSH.Item("DSH_SEI_CD"), True, False, "")
            strWhere = strWhere & " AND DSH_TRI_CD = " & LPstrEditSQL(drDSH.Item("DSH_TRI_CD"), True, False, "")
            strWhere = strWhere & " AND DSH_NOU_DT = " & LPstrEditSQL(drDSH.Item("DSH_NOU_DT"), False, False, "")
            strWhere = strWhere & " AND DSH_DEN_NO = " & LPstrEditSQL(drDSH.Item("DSH_DEN_NO"), True, False, "")
            strWhere = strWhere & " AND DSH_REN_NO = " & LPstrEditSQL(drDSH.Item("DSH_REN_NO"), True, False, "")
            '----------------------------------------------------------------
            'キー重複しているレコード
            '               →エラー
            '----------------------------------------------------------------
            If ds.Tables("ITTDSH").Select(strWhere).GetLength(0) > 1 Then
                drDSH("DSH_DEL_F") = 913
                blnOK = False
            End If
            '----------------------------------------------------------------
            'エラーになっていない（削除フラグ=0）伝票に付与済の伝票番号を発行して
            'いない
            '    →エラー
            '----------------------------------------------------------------
            strMSG = "SELECT COUNT(*) FROM ITTDSH WHERE" & strWhere
            With ITZ99Z.p_ITZ09D
                ' The return value of OpenReader is not checked here. The code reads the first row
                ' of the COUNT(*) result directly.
                .OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strMSG)
                ITZ99Z.p_ITZ09D.p_oleRdr.Read()
                lngCNT = CType(ITZ99Z.p_ITZ09D.p_oleRdr(0), Long)
                ITZ99Z.p_ITZ09D.p_oleRdr.Close()
                If lngCNT > 0 Then
                    drDSH("DSH_DEL_F") = 912
                    blnOK = False
                End If
            End With
            '----------------------------------------------------------------
            '読み込んだすべての発注データに対して
            '                               伝票に付与済の伝票番号を発行していない
            '                                       →エラー
            '----------------------------------------------------------------
            For intRow = 0 To drDSM.GetUpperBound(0)
                strWhere = "      DSM_SYA_CD = " & LPstrEditSQL(drDSM(intRow).Item("DSM_SYA_CD"), True, False, "")
                strWhere = strWhere & " AND DSM_BST_CD = " & LPstrEditSQL(drDSM(intRow).Item("DSM_BST_CD"), True, False, "")
                strWhere = strWhere & " AND DSM_MSE_CD = " & LPstrEditSQL(drDSM(intRow).Item("DSM_MSE_CD"), True, False, "")
                strWhere = strWhere & " AND DSM_SEI_CD = " & LPstrEditSQL(drDSM(intRow).Item("DSM_SEI_CD"), True, False, "")
                strWhere = strWhere & " AND DSM_TRI_CD = " & LPstrEditSQL(drDSM(intRow).Item("DSM_TRI_CD"), True, False, "")
                strWhere = strWhere & " AND DSM_NOU_DT = " & LPstrEditSQL(drDSM(intRow).Item("DSM_NOU_DT"), False, False, "")
                strWhere = strWhere & " AND DSM_DEN_NO = " & LPstrEditSQL(drDSM(intRow).Item("DSM_DEN_NO"), True, False, "")
                strWhere = strWhere & " AND DSM_REN_NO = " & LPstrEditSQL(drDSM(intRow).Item("DSM_REN_NO"), True, False, "")
                strWhere = strWhere & " AND DSM_GYO_NO = " & LPstrEditSQL(drDSM(intRow).Item("DSM_GYO_NO"), True, False, "")
                '----------------------------------------------------------------
                'キー重複しているレコード
                '               →エラー
                '----------------------------------------------------------------
                If ds.Tables("ITTDSM").Select(strWhere).GetLength(0) > 1 Then
                    drDSM(intRow)("DSM_DEL_F") = 913
                    blnOK = False
                End If
            Next
        Next
        '***************************************************************
        '発注商品がなくなった伝票はエラー解除で削除フラグのみ立てる。
        '***************************************************************
        For Each drDSH In ds.Tables("ITTDSH").Rows
            blnOKds = True

            ' The original NOS code and name are saved into FIL_CHR1 and FIL_CHR2 before the blank
            ' defaults below replace them.
            drDSH.Item("DSH_FIL_CHR1") = drDSH.Item("DSH_NOS_CD") & ""
            drDSH.Item("DSH_FIL_CHR2") = drDSH.Item("DSH_NOS_NM") & ""
            '納品元コードが入ってない時は発注者コード
            If (drDSH.Item("DSH_NOS_CD") & "") = "" Then
                drDSH.Item("DSH_NOS_CD") = drDSH.Item("DSH_SEI_CD") & ""
            End If
            '納品元名が入ってない時は発注者名
            If (drDSH.Item("DSH_NOS_NM") & "") = "" Then
                drDSH.Item("DSH_NOS_NM") = drDSH.Item("DSH_MSE_NM") & ""
            End If

            ' Header errors are checked first, so p_intErrFlg holds the header's code when the
            ' first faulty slip has both a header error and detail errors.
            If drDSH.Item("DSH_DEL_F") <> 0 Then
                blnOKds = False
                '2005.10.11 エラーフラグ保持処理追加 START
                If p_intErrFlg = 0 Then
                    p_intErrFlg = drDSH.Item("DSH_DEL_F")
                End If
                '2005.10.11 エラーフラグ保持処理追加 END
            End If
            ' This filter matches the detail rows through the key values that were copied into
            ' them in the first pass.
            strWhere = "      DSM_SYA_CD = " & LPstrEditSQL(drDSH.Item("DSH_SYA_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_BST_CD = " & LPstrEditSQL(drDSH.Item("DSH_BST_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_MSE_CD = " & LPstrEditSQL(drDSH.Item("DSH_MSE_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_SEI_CD = " & LPstrEditSQL(drDSH.Item("DSH_SEI_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_TRI_CD = " & LPstrEditSQL(drDSH.Item("DSH_TRI_CD"), True, False, "")
            strWhere = strWhere & " AND DSM_NOU_DT = " & LPstrEditSQL(drDSH.Item("DSH_NOU_DT"), False, False, "")
            strWhere = strWhere & " AND DSM_DEN_NO = " & LPstrEditSQL(drDSH.Item("DSH_DEN_NO"), True, False, "")
            strWhere = strWhere & " AND DSM_REN_NO = " & LPstrEditSQL(drDSH.Item("DSH_REN_NO"), True, False, "")
            drDSM = ds.Tables("ITTDSM").Select(strWhere, "DSM_GYO_NO")

            strWhere = strWhere & " AND DSM_HYM_KBN = '0'"
            drHYM = ds.Tables("ITTDSM").Select(strWhere, "DSM_GYO_NO")

            ' Detail rows are visited in DSM_GYO_NO order. p_intErrFlg takes only the first
            ' non-zero DSM_DEL_F, across all headers in DataSet order.
            For intRow = 0 To drDSM.GetLength(0) - 1

                If drDSM(intRow).Item("DSM_DEL_F") <> 0 Then
                    blnOKds = False
                    '2005.10.11 エラーフラグ保持処理追加 START
                    If p_intErrFlg = 0 Then
                        p_intErrFlg = drDSM(intRow).Item("DSM_DEL_F")
                    End If
                    '2005.10.11 エラーフラグ保持処理追加 END
                End If

                ' A detail row with DSM_HYM_KBN 1 and no error is marked 777. The mark is set
                ' after this row's error check in the same iteration, so it does not clear
                ' blnOKds.
                If CBool(drDSM(intRow)("DSM_HYM_KBN") = 1 And drDSM(intRow)("DSM_DEL_F") = 0) Then
                    drDSM(intRow)("DSM_DEL_F") = 777

                End If
            Next

            ' A slip with no detail row where DSM_HYM_KBN is '0', and with no error on the header
            ' or its details, gets header code 777. 777 never changes blnOK.
            If drHYM.GetLength(0) = 0 Then
                If blnOKds Then
                    drDSH.Item("DSH_DEL_F") = 777
                End If

            End If


            ' Only slips with no non-zero code on the header and its details before this pass's
            ' 777 marking reach LPblnOKds. The header and its detail rows are passed in.
            If blnOKds Then

                LPblnOKds(ds, drDSH, drDSM)

            End If
        Next

        ' The result is False if any check in the first two passes failed, even when other slips
        ' were accepted.
        Return blnOK

    End Function

#End Region

End Class

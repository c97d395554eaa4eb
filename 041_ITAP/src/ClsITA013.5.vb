' Writes the confirmed order slips held in the DataSet to the database: each header row of table
' OKDNH is inserted, then its matching detail rows from OKDNM, and a master-registration statement
' is run for a detail whenever one is produced. LPblnInsertDB keeps the slip numbers already on
' the rows. LPblnInsertDB_Joyful instead assigns new numbers from a wrapping counter, recalculates
' cost and sales amounts from the product master, and stores the last number used in ITMSAI. Both
' read the AUTOREGIST INSERT/UPDATE and ITMSHO UNIQUE settings first. Both return False at the
' first failed Execute and do not themselves undo statements already run.
Partial Public Class ClsITA013

    '検索結果情報（DataSet名）


    '*******************************************************************************
    '!     機能    : 確定処理の実行
    '!     返り    : TRUE  = 正常  , FALSE = ERROR
    '********************************************************************************
    Private Function LPblnInsertDB(ByRef ds As DataSet) As Boolean

        Dim dsConf As ITZP.ClsITZ09E
        Dim dsConfInfo() As DataRow
        Dim dr As DataRow
        Dim drOKDNM() As DataRow
        Dim i As Integer
        Dim strSQL As String

        '現在Web機能関連処理（一時的に解除）
        Dim l_strConfKey2 As String
        ' These flags stay False, and l_strConfKey2 stays Nothing, when GetConfInfo does not find
        ' the setting, because the assignments below run only on a True result.
        Dim l_blnRegist As Boolean = False
        Dim l_blnUpdate As Boolean = False


        '設定情報読込
        dsConf = ITZ99Z.p_ITZ09E
        ' Only the first matching row's VALUE is used, and it is converted implicitly to Boolean
        ' here and to String for ITMSHO UNIQUE.
        If dsConf.GetConfInfo("AUTOREGIST", "INSERT", dsConf.p_dsSysConf.Tables(0), dsConfInfo) = True Then
            l_blnRegist = dsConfInfo(0)("VALUE")
        End If
        If dsConf.GetConfInfo("AUTOREGIST", "UPDATE", dsConf.p_dsSysConf.Tables(0), dsConfInfo) = True Then
            l_blnUpdate = dsConfInfo(0)("VALUE")
        End If
        If dsConf.GetConfInfo("ITMSHO", "UNIQUE", dsConf.p_dsSysConf.Tables(0), dsConfInfo) = True Then
            l_strConfKey2 = dsConfInfo(0)("VALUE")
        End If

        '伝票ヘッダー明細を取得
        For Each dr In ds.Tables("OKDNH").Rows

            ' Builds a DataTable.Select filter pairing each header key column with its DNM_
            ' counterpart, so only this slip's details are matched; the delivery date is the only
            ' value passed with False as the second argument of LPstrEditSQL.
            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(dr("DNH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(dr("DNH_BST_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(dr("DNH_GRP_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(dr("DNH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(dr("DNH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(dr("DNH_NOU_DT"), False, False, "")
            strSQL = strSQL & " AND DNM_DEN_NO = " & LPstrEditSQL(dr("DNH_DEN_NO"), True, False, "")

            ' Details come back ordered by DNM_GYO_NO, so they are inserted in line order; a slip
            ' with no details yields an empty array whose upper bound is -1, so the detail loop
            ' does not run and only the header is written.
            drOKDNM = ds.Tables("OKDNM").Select(strSQL, "DNM_GYO_NO")


            'INSERT INTO DCNTRY
            strSQL = LPstrSQLDNHIns(dr)
            ' The header goes in before its details, and a failure stops the whole run, leaving
            ' earlier slips' statements as already executed.
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                Return False
            End If

            For i = 0 To drOKDNM.GetUpperBound(0)
                '明細部情報

                'INSERT INTO DCNTRY
                strSQL = LPstrSQLDNMIns(dr, drOKDNM(i))
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If

                'オンライン日次処理新規追加処理
                'INSERT MTMSHO,TENKOMI
                Select Case ITA099.p_intDISP_Num
                    ' Screen 1 always uses LPstrSQLAutoMst_V2; every other screen uses
                    ' LPstrSQLAutoMst. In both cases "ERROR" aborts the save and an empty string
                    ' means there is nothing to register.
                    Case 1

                        strSQL = LPstrSQLAutoMst_V2(dr, drOKDNM(i), l_blnRegist, l_blnUpdate, l_strConfKey2)
                        If strSQL = "ERROR" Then
                            Return False
                        End If
                        If strSQL = String.Empty Then
                            '登録無し
                        Else
                            'マスタへのInsertの実行
                            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                                Return False
                            End If
                        End If

                    Case Else
                        ' With chain mode 6, a detail whose DNM_SHO_CD is null or blank skips
                        ' master registration entirely; all other details take the same call as
                        ' the non-6 branch.
                        If ITZ99Z.p_intChainMod = 6 Then
                            If IsDBNull(drOKDNM(i)("DNM_SHO_CD")) = True OrElse _
                               Trim(drOKDNM(i)("DNM_SHO_CD")) = String.Empty Then


                            Else
                                strSQL = LPstrSQLAutoMst(dr, drOKDNM(i), l_blnRegist, l_blnUpdate, l_strConfKey2)
                                If strSQL = "ERROR" Then
                                    Return False
                                End If
                                If strSQL = String.Empty Then
                                    '登録無し
                                Else
                                    'マスタへのInsertの実行
                                    If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                                        Return False
                                    End If
                                End If
                            End If

                        Else

                            strSQL = LPstrSQLAutoMst(dr, drOKDNM(i), l_blnRegist, l_blnUpdate, l_strConfKey2)
                            If strSQL = "ERROR" Then
                                Return False
                            End If
                            If strSQL = String.Empty Then
                                '登録無し
                            Else
                                'マスタへのInsertの実行
                                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                                    Return False
                                End If
                            End If
                        End If
                End Select
            Next

        Next

        Return True


    End Function

#Region "Joyful"

    '*******************************************************************************
    '!     機能    : 確定処理の実行
    '!     返り    : TRUE  = 正常  , FALSE = ERROR
    '********************************************************************************
    Private Function LPblnInsertDB_Joyful(ByRef ds As DataSet) As Boolean

        Dim dsConf As ITZP.ClsITZ09E
        Dim dsConfInfo() As DataRow
        Dim dr As DataRow
        Dim drOKDNM() As DataRow
        Dim i As Integer
        Dim strSQL As String
        Dim strDenNo As String

        '現在Web機能関連処理（一時的に解除）
        Dim l_strConfKey2 As String
        Dim l_blnRegist As Boolean = False
        Dim l_blnUpdate As Boolean = False

        ' Set when any detail ends up with a zero cost unit price. It only triggers one warning
        ' after all slips are written and does not stop the save.
        Dim l_blnGenZero As Boolean = False  '原単価0円の商品あり


        '設定読込み---***

        '設定情報読込
        dsConf = ITZ99Z.p_ITZ09E
        If dsConf.GetConfInfo("AUTOREGIST", "INSERT", dsConf.p_dsSysConf.Tables(0), dsConfInfo) = True Then
            l_blnRegist = dsConfInfo(0)("VALUE")
        End If
        If dsConf.GetConfInfo("AUTOREGIST", "UPDATE", dsConf.p_dsSysConf.Tables(0), dsConfInfo) = True Then
            l_blnUpdate = dsConfInfo(0)("VALUE")
        End If
        If dsConf.GetConfInfo("ITMSHO", "UNIQUE", dsConf.p_dsSysConf.Tables(0), dsConfInfo) = True Then
            l_strConfKey2 = dsConfInfo(0)("VALUE")
        End If


        '***

        Dim l_lngDenNo As Long  '現在伝票№

        ' The counter is incremented before each header is numbered, so the first slip gets
        ' p_lngDenNo + 1.
        l_lngDenNo = p_lngDenNo


        '伝票ヘッダー明細を取得
        For Each dr In ds.Tables("OKDNH").Rows

            '伝票№UP
            l_lngDenNo = l_lngDenNo + 1

            'マックスになったら初期値
            If l_lngDenNo > p_lngDenMAX Then
                ' Wraps to the minimum once the maximum is passed. For example, with MAX 9999 and
                ' MIN 1, a counter at 9999 becomes 10000 and is reset to 1.
                l_lngDenNo = p_lngDenMIN
            End If

            ' Also lifts a counter that starts below the range. For example, a saved number of 0
            ' with MIN 1 gives 1 for the first slip.
            If l_lngDenNo < p_lngDenMIN Then
                l_lngDenNo = p_lngDenMIN
            End If

            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(dr("DNH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(dr("DNH_BST_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(dr("DNH_GRP_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(dr("DNH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(dr("DNH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(dr("DNH_NOU_DT"), False, False, "")
            strSQL = strSQL & " AND DNM_FIL_CHR1 = " & LPstrEditSQL(dr("DNH_FIL_CHR1"), True, False, "")
            ' The slip number does not exist on the rows yet, so details are matched by
            ' DNM_FIL_CHR1 instead and ordered by DNM_FIL_CHR2, which is later copied into
            ' DNM_GYO_NO as the line number.
            drOKDNM = ds.Tables("OKDNM").Select(strSQL, "DNM_FIL_CHR2")


            ' The number is written back into the header row, along with the name from
            ' TRI_Get_MST, so the DataSet carries the assigned slip number and the header insert
            ' uses the same value.
            strDenNo = Format(l_lngDenNo, p_strDenFmt)

            dr("DNH_DEN_NO") = strDenNo
            dr("DNH_TRI_NM1") = TRI_Get_MST(dr("DNH_TRI_CD"), 1)

            'INSERT INTO DCNTRY
            strSQL = LPstrSQLDNHIns_Joyful(dr, strDenNo)
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                Return False
            End If



            For i = 0 To drOKDNM.GetUpperBound(0)
                '明細部情報

                'Joyful変更
                drOKDNM(i)("DNM_GYO_NO") = drOKDNM(i)("DNM_FIL_CHR2")

                'INSERT INTO MTMSHO,TENKOMI
                strSQL = LPstrSQLAutoMst_Joyful(dr, drOKDNM(i), l_blnRegist, False, l_strConfKey2)
                ' Master registration here is always called with False for the update flag,
                ' whatever the AUTOREGIST UPDATE setting says.
                If strSQL = "ERROR" Then
                    Return False
                End If

                If strSQL = String.Empty Then
                    '登録無し
                Else
                    'マスタへのInsertの実行
                    If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                        Return False
                    End If
                End If

                '単価・数量チェックを致しましょう---***

                '商品マスタから単価を求める。＆その数量で見る。
                Call Slct_SHOmst_JoyFul(dr("DNH_TRI_CD"), drOKDNM(i)("DNM_JAN_CD"), drOKDNM(i)("DNM_SU"), l_strConfKey2)

                ' These are the class-level dbl_Gentan and dbl_GenKin as they stand after the
                ' Slct_SHOmst_JoyFul call for this detail's JAN code and quantity.
                If dbl_Gentan = 0 Then
                    l_blnGenZero = True
                End If

                drOKDNM(i)("DNM_GEN_TAN") = dbl_Gentan
                ' The cost amount is taken from dbl_GenKin and not recomputed here. The sales
                ' amount is unit price times quantity, e.g. 120 × 3 = 360, and both go through
                ' LPdecOpeRound with 0 and 10.
                drOKDNM(i)("DNM_GEN_GAK") = LPdecOpeRound(CDec(dbl_GenKin), 0, 10)

                '売単価、売上も
                drOKDNM(i)("DNM_BAI_GAK") = LPdecOpeRound(CDec(drOKDNM(i)("DNM_BAI_TAN") * drOKDNM(i)("DNM_SU")), 0, 10)

                'INSERT INTO DCNTRY
                strSQL = LPstrSQLDNMIns_Joyful(dr, drOKDNM(i), strDenNo)

                ' The detail is inserted only after its cost and sales columns were overwritten,
                ' so the stored row carries the recalculated values.
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If

            Next

        Next

        ' The message box appears once, after every slip is written, and before the slip counter
        ' is saved.
        If l_blnGenZero Then
            MsgBox("原単価、原価金額が0円で登録された商品が存在します。" & vbCrLf & _
                   "対象商品が商品マスタに登録されていない、" & vbCrLf & _
                   "または対象商品が商品マスタに原単価が0円で登録されています。" & vbCrLf & _
                   "商品別オンライン受注訂正画面、または伝票別オンライン受注訂正画面で原単価を必ず入力してください。", _
                   MsgBoxStyle.Exclamation, "原単価・原価金額0円チェック")
        End If

        '伝票Noを更新する
        Dim strSQL2 As String

        ' Saves the last number assigned, after any wrap, for this chain and vendor, with single
        ' quotes doubled. If OKDNH has no rows, the original p_lngDenNo is written back unchanged.
        strSQL2 = "UPDATE ITMSAI SET" & vbNewLine
        strSQL2 = strSQL2 & "SAI_DEN_NO = " & l_lngDenNo & vbNewLine
        strSQL2 = strSQL2 & "WHERE SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL2 = strSQL2 & "AND   SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        If Not ITZ99Z.p_ITZ09D.Execute(strSQL2) Then
            Return False
        End If


        Return True


    End Function

#End Region

End Class

' Builds the data set for the RPTITA042 picking report, grouped by delivery date. It finds the
' report's XML schema through the system configuration table and loads it into a new DataSet. It
' then queries ITTDSH header rows joined to their ITTDSM lines for the current chain code, vendor
' code and the class's strReceive value, and turns each result row, in query order, into one
' report row. Header columns are printed only when their break keys change, and product columns
' only when the JAN code also changes, so repeated values come out blank. Two running counters
' give each row a delivery-date group number and a sub-group number.
Partial Public Class ClsITA014

    ''' <summary> 
    ''' 帳票出力用DSの作成(納品日並び替え) 
    ''' </summary> 
    ''' <param name="ds">出力対象DS</param> 
    ''' <returns>判定結果</returns> 
    ''' <remarks></remarks> 
    Public Function CreateDSPicking_M _
        (ByRef ds As DataSet) _
        As Boolean

        ' Report ID used as the key into the system configuration table to find this report's
        ' schema file.
        Dim LC_strREPORT_ID As String = "RPTITA042"   '帳票ID

        Dim intCnt As Integer           'レコード件数用
        ' Sub-group number within the current delivery date; it restarts at 1 on each date change
        ' and is written to RA043_GRP1_KBN.
        Dim intHIKAZU As Integer        '頁件数用
        ' Delivery-date group number; it starts at 0 and rises by 1 on each date break, so the
        ' first group gets 1 in RA043_GRP2_KBN.
        Dim intSHUKAZU As Integer       '集菓数用
        ' Last printed DSH_NOS_CD, or DSH_SEI_CD when DSH_NOS_CD was blank; with strJAN2_CD,
        ' strFROM, strConMsg and strConNskMsg it forms the break key that decides whether header
        ' columns are printed or blanked.
        Dim strCHK_SEI_CD As String = ""     '正メーカーコード
        Dim strJAN2_CD As String = ""        'JAN2コード
        ' Holds the previous row's DSH_NOU_DT; starting at 0 makes the first row read normally
        ' open a new delivery-date group.
        Dim dblCHK_NOU_DT As Double     '納品日
        Dim strFROM As String = ""           'FROM区
        Dim intSHU_KBN As Integer       '集菓区分

        '------------------------------------------------------------------------------------------------
        Dim strJanCd As String = ""

        Dim strConMsg As String = ""         '伝票毎の表示メッセージ情報
        Dim strConNskMsg As String = ""      '伝票毎の入荷時表示メッセージ情報

        ' The current row's DSH_NOS_CD, falling back to DSH_SEI_CD when blank, in the same form as
        ' strCHK_SEI_CD.
        Dim strCurNosCd As String       'フラグセット用
        ' Previous DSH_NOS_CD and DSH_HSI_CD values used only for the RA043_GRP1_KBN counter;
        ' unlike strCHK_SEI_CD they keep the raw DSH_NOS_CD with no fallback.
        Dim strChkSeq1 As String = ""        'SEQ(発注先が空白の場合は正メーカーコード)
        Dim strChkSeq2 As String = ""        'SEQ(発注先が空白の場合は正メーカーコード)
        '------------------------------------------------------------------------------------------------

        Dim strSQL As String
        Dim strTmp As String            'システム設定情報(検索結果)

        Dim strSCHEMA_PATH As String    'スキーマパス

        Dim drsSYSCONF() As DataRow     'システム設定情報(SUBE-検索用)
        Dim strVALUE As String = ""     '納品日取得用

        Dim dr As DataRow               '１データレコード

        ' Column name read for the delivery-date break test inside the loop.
        strVALUE = "DSH_NOU_DT"

        '-----<DataSet 生成>-----------------------------------------------------------------
        '出力DataTableの生成 
        ds = Nothing
        ' Because ds is ByRef, the caller's reference is replaced here before anything can fail,
        ' so even a False return leaves the caller holding this new DataSet instead of the one
        ' passed in.
        ds = New DataSet()

        '-----<開始処理>-----------------------------------------------------------------
        strSCHEMA_PATH = String.Empty
        '処理区分設定マスタから、参照マスタを特定する 
        If ITZ99Z.p_ITZ09E.GetConfInfo( _
                                        "REPORT", LC_strREPORT_ID, "SCHEMA", _
                                        ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                        drsSYSCONF _
                                        ) Then '検索成功の場合 
            'データセットの取得 
            If Not IsDBNull(drsSYSCONF(0).Item("VALUE")) Then
                ' A True result from GetConfInfo is taken to mean at least one row matched; only
                ' the first row is used.
                strTmp = CStr(drsSYSCONF(0).Item("VALUE"))
                ' The configured VALUE is joined onto the common schema folder to give the full
                ' schema path.
                strSCHEMA_PATH = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strTmp)
            End If
        End If
        ' Empty when the lookup failed or VALUE was null; without the schema there is no table
        ' layout for the rows, so the method stops with message 4.
        If strSCHEMA_PATH = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA014") '文字列『スキーマパス不正』 
            CreateDSPicking_M = False
            Exit Function
        End If

        '------------------------------------------------------------------------------------------------
        'DataSet ReadXml Schema
        '------------------------------------------------------------------------------------------------
        ds.ReadXmlSchema(strSCHEMA_PATH)

        strSQL = String.Empty

        'SELECT設定
        strSQL = strSQL & "SELECT "
        strSQL = strSQL & " FORMAT(ITTDSH.DSH_RCV_DT,'yyyyMMdd hh:mm'), " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_NOU_DT, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_SHU_DT, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_TRI_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_SYA_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_SYA_NM, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_GYO_NO, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_JAN_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_SHO_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_HSH_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_KJN_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_SHO_KANA, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_HSI_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_SEI_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_MSE_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_SEI_NM, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_MSE_NM, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_MSG, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_NSK_MSG, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_NOS_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_NOS_NM, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_TNH_DT, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_IRISU, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_HTN_KBN, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_SSZ_DT, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_HTN_SU, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_SU, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_HTK_KBN, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_DEN_NO, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_REN_NO, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSH.DSH_KIK_CD, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_SHI_KBN, " & ControlChars.CrLf
        strSQL = strSQL & " ITTDSM.DSM_THA_KBN " & ControlChars.CrLf
        strSQL = strSQL & " FROM ITTDSH " & ControlChars.CrLf
        ' All eight key columns must match; because the WHERE clause also tests
        ' ITTDSM.DSM_HYM_KBN, a header with no matching line is not returned.
        strSQL = strSQL & " LEFT JOIN ITTDSM " & ControlChars.CrLf
        strSQL = strSQL & " ON  (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & ControlChars.CrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & ControlChars.CrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & ControlChars.CrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & ControlChars.CrLf                'Update
        strSQL = strSQL & " AND (ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & ControlChars.CrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & ControlChars.CrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & ControlChars.CrLf
        strSQL = strSQL & " AND (ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & ControlChars.CrLf

        '条件設定
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & ControlChars.CrLf
        ' Each value is embedded as a quoted literal with single quotes doubled, so AB'C becomes
        ' 'AB''C' in the SQL text.
        strSQL = strSQL & " AND ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ControlChars.CrLf
        ' Both the stored receive timestamp and strReceive are formatted to the same pattern and
        ' compared as text, so they match to the second; a strReceive that CDATE cannot parse
        ' makes the query fail and the Catch returns False.
        strSQL = strSQL & " AND Format(ITTDSH.DSH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & " Format(CDATE('" & Replace(strReceive, "'", "''") & "'),'yyyy/MM/dd hh:mm:ss')" & ControlChars.CrLf

        ' Only undeleted headers and lines whose DSM_HYM_KBN is '0' are listed.
        strSQL = strSQL & " AND ITTDSH.DSH_DEL_F = 0 " & ControlChars.CrLf
        strSQL = strSQL & "AND   ITTDSM.DSM_HYM_KBN = '0'" & ControlChars.CrLf

        'ソート設定
        strSQL = strSQL & " ORDER BY " & ControlChars.CrLf
        ' Rows are ordered by DSH_TNH_DT first, not DSH_NOU_DT, and the date break compares each
        ' row only with the one before it, so a DSH_NOU_DT value split into separate runs gets a
        ' new group number for each run. The HSI, NOS, MSE and JAN keys that follow keep equal
        ' break keys adjacent, which the blanking of repeated values depends on.
        strSQL = strSQL & " ITTDSH.DSH_TNH_DT " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSH.DSH_HSI_CD " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSH.DSH_NOS_CD " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSH.DSH_MSE_CD " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSM.DSM_JAN_CD " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSH.DSH_DEN_NO " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSH.DSH_REN_NO " & ControlChars.CrLf
        strSQL = strSQL & " ,ITTDSM.DSM_GYO_NO " & ControlChars.CrLf

        With ITZ99Z.p_ITZ09D
            Try
                ' OpenReader fills .p_oleRdr and returns False when there are no rows; the loop
                ' reads every row of the result.
                If .OpenReader(.p_oleRdr, strSQL) Then '該当データなしの場合False
                    Do While .p_oleRdr.Read

                        ' The row comes from the schema-defined table, so every RA043_ column
                        ' assigned below must exist in that schema.
                        dr = ds.Tables(0).NewRow

                        ' The reader's text value is compared with a Double through Visual Basic's
                        ' implicit conversion; any change from the previous row's delivery date
                        ' starts a new group.
                        If dblCHK_NOU_DT <> .GetString(.p_oleRdr, strVALUE) Then
                            dblCHK_NOU_DT = .GetString(.p_oleRdr, strVALUE)
                            intSHUKAZU = intSHUKAZU + 1
                            ' strChkSeq1 and strChkSeq2 take this row's values too, so the
                            ' sub-group test below does not advance here and the first row of each
                            ' date gets RA043_GRP1_KBN = 1.
                            intHIKAZU = 1
                            strChkSeq1 = .GetString(.p_oleRdr, "DSH_NOS_CD")
                            strChkSeq2 = .GetString(.p_oleRdr, "DSH_HSI_CD")
                            ' Clearing the break keys forces header columns to print on the first
                            ' row of every delivery date, even when they equal the last row of the
                            ' previous date.
                            strCHK_SEI_CD = ""
                            strJAN2_CD = ""
                            strFROM = ""

                            '------------------------------------------------------------------------------------------------
                            strConMsg = ""
                            strConNskMsg = ""
                            '------------------------------------------------------------------------------------------------
                        End If


                        '---<改ページの為に納品日をセット>------------------------------------------------------------------------------------------------
                        dr("RA043_RCV_DT") = ""

                        '---<改ページの為に納品日をセット>------------------------------------------------------------------------------------------------

                        If IsDBNull(.p_oleRdr("DSH_NOU_DT")) Then
                            ' A null date prints as an empty string instead of going through the
                            ' date editor.
                            dr("RA043_NOU_DT") = String.Empty
                        Else
                            ' The numeric date is zero-padded to eight digits before
                            ' EditDateSrash, so 1234567 becomes "01234567"; DSH_TNH_DT, DSH_SHU_DT
                            ' and DSM_SSZ_DT follow the same pattern.
                            dr("RA043_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("DSH_NOU_DT"), "00000000"))
                        End If
                        If IsDBNull(.p_oleRdr("DSH_TNH_DT")) Then
                            dr("RA043_TNH_DT") = String.Empty
                        Else
                            dr("RA043_TNH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("DSH_TNH_DT"), "00000000"))
                        End If
                        If IsDBNull(.p_oleRdr("DSH_SHU_DT")) Then
                            dr("RA043_SHU_DT") = String.Empty
                        Else
                            dr("RA043_SHU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("DSH_SHU_DT"), "00000000"))
                        End If

                        ' Vendor code and name come from the global values also used in the WHERE
                        ' clause, not from the reader.
                        dr("RA043_TRI_CD") = ITZ99Z.p_strVenderCD
                        dr("RA043_TRI_NM") = ITZ99Z.p_strVenderNM
                        dr("RA043_SYA_CD") = .GetString(.p_oleRdr, "DSH_SYA_CD")
                        dr("RA043_SYA_NM") = .GetString(.p_oleRdr, "DSH_SYA_NM")

                        If .GetString(.p_oleRdr, "DSH_NOS_CD") = "" Then                'Update
                            strCurNosCd = .GetString(.p_oleRdr, "DSH_SEI_CD")         'Update
                        Else                                                             'Update
                            strCurNosCd = .GetString(.p_oleRdr, "DSH_NOS_CD")         'Update
                        End If                                                         'Update


                        '------------------------------------------------------------------------------------------------

                        If strCHK_SEI_CD <> strCurNosCd Or strJAN2_CD <> .GetString(.p_oleRdr, "DSH_HSI_CD") Or strFROM <> .GetString(.p_oleRdr, "DSH_MSE_CD") Or strConMsg <> .GetString(.p_oleRdr, "DSH_MSG") Or strConNskMsg <> .GetString(.p_oleRdr, "DSH_NSK_MSG") Then

                            ' A change in any of the five break keys prints the header and product
                            ' columns for this row and records them as the new last-printed
                            ' values.
                            If .GetString(.p_oleRdr, "DSH_NOS_CD") = "" Then                'Update
                                strCHK_SEI_CD = .GetString(.p_oleRdr, "DSH_SEI_CD")         'Update
                            Else                                                             'Update
                                strCHK_SEI_CD = .GetString(.p_oleRdr, "DSH_NOS_CD")         'Update
                            End If                                                         'Update

                            strJAN2_CD = .GetString(.p_oleRdr, "DSH_HSI_CD")        'Update
                            strFROM = .GetString(.p_oleRdr, "DSH_MSE_CD")
                            strConMsg = .GetString(.p_oleRdr, "DSH_MSG")
                            strConNskMsg = .GetString(.p_oleRdr, "DSH_NSK_MSG")


                            If .GetString(.p_oleRdr, "DSH_NOS_CD") = "" Then                'INS 'Update
                                dr("RA043_NOS_CD") = .GetString(.p_oleRdr, "DSH_SEI_CD")    'INS 'Update
                            Else                                                            'INS 'Update
                                dr("RA043_NOS_CD") = .GetString(.p_oleRdr, "DSH_NOS_CD")    'INS 'Update
                            End If                                                          'INS 'Update

                            dr("RA043_NOS_NM") = .GetString(.p_oleRdr, "DSH_NOS_NM")

                            dr("RA043_HSI_CD") = .GetString(.p_oleRdr, "DSH_HSI_CD")
                            dr("RA043_SEI_NM") = .GetString(.p_oleRdr, "DSH_SEI_NM")

                            dr("RA043_MSE_CD") = .GetString(.p_oleRdr, "DSH_MSE_CD")
                            dr("RA043_MSE_NM") = .GetString(.p_oleRdr, "DSH_MSE_NM")


                            '20071209
                            dr("RA043_MSG") = .GetString(.p_oleRdr, "DSH_MSG")
                            dr("RA043_NSK_MSG") = .GetString(.p_oleRdr, "DSH_NSK_MSG")

                            ' Recording the JAN code here lets later rows with the same header
                            ' keys print product columns only when their JAN code differs.
                            strJanCd = .GetString(.p_oleRdr, "DSM_JAN_CD")

                            dr("RA043_JAN_CD") = .GetString(.p_oleRdr, "DSM_JAN_CD")
                            dr("RA043_HSH_CD") = .GetString(.p_oleRdr, "DSM_SHO_CD")
                            '2017/03/10 ST.No.008 UPD START
                            dr("RA043_KJN_CD") = .GetString(.p_oleRdr, "DSM_KJN_CD")
                            '2017/03/10 ST.No.008 UPD END
                            dr("RA043_SHO_KANA") = .GetString(.p_oleRdr, "DSM_SHO_KANA")

                        Else
                            '------------------------------------------------------------------------------------------------
                            dr("RA043_NOS_CD") = ""
                            dr("RA043_NOS_NM") = ""

                            dr("RA043_HSI_CD") = ""
                            dr("RA043_SEI_NM") = ""

                            dr("RA043_MSE_CD") = ""
                            dr("RA043_MSE_NM") = ""

                            dr("RA043_MSG") = ""
                            dr("RA043_NSK_MSG") = ""
                            '------------------------------------------------------------------------------------------------

                            If strJanCd <> .GetString(.p_oleRdr, "DSM_JAN_CD") Then
                                ' Within one header run, product columns print only on the first
                                ' row of each JAN code; a later row with the same JAN, even on
                                ' another DSH_DEN_NO, shows them blank.
                                strJanCd = .GetString(.p_oleRdr, "DSM_JAN_CD")

                                dr("RA043_JAN_CD") = .GetString(.p_oleRdr, "DSM_JAN_CD")
                                dr("RA043_HSH_CD") = .GetString(.p_oleRdr, "DSM_SHO_CD")
                                '2017/03/10 ST.No.008 UPD START
                                dr("RA043_KJN_CD") = .GetString(.p_oleRdr, "DSM_KJN_CD")
                                '2017/03/10 ST.No.008 UPD END
                                dr("RA043_SHO_KANA") = .GetString(.p_oleRdr, "DSM_SHO_KANA")

                            Else
                                ' Only the product columns are blanked; the quantity, slip and
                                ' group columns below are filled on every row.
                                dr("RA043_JAN_CD") = ""
                                dr("RA043_HSH_CD") = ""
                                dr("RA043_KJN_CD") = ""
                                dr("RA043_SHO_KANA") = ""
                            End If
                        End If
                        ' The group-1 counter compares the raw DSH_NOS_CD without the DSH_SEI_CD
                        ' fallback, and it advances when that or DSH_HSI_CD changes from the
                        ' previous row. intHIKAZU, strChkSeq1 and strChkSeq2 are reset at each
                        ' delivery-date change.
                        If strChkSeq1 <> .GetString(.p_oleRdr, "DSH_NOS_CD") Or strChkSeq2 <> .GetString(.p_oleRdr, "DSH_HSI_CD") Then

                            ' With one date, rows with (N1,H1), (N1,H1), (N2,H1) get sub-group
                            ' numbers 1, 1 and 2.
                            strChkSeq1 = .GetString(.p_oleRdr, "DSH_NOS_CD")
                            strChkSeq2 = .GetString(.p_oleRdr, "DSH_HSI_CD")
                            intHIKAZU = intHIKAZU + 1
                        End If

                        dr("RA043_IRISU") = .GetInt(.p_oleRdr, "DSM_IRISU")
                        dr("RA043_HTN_KBN") = .GetString(.p_oleRdr, "DSM_HTN_KBN")
                        If IsDBNull(.p_oleRdr("DSM_SSZ_DT")) Then
                            dr("RA043_SSZ_DT") = String.Empty
                        Else
                            dr("RA043_SSZ_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(.p_oleRdr("DSM_SSZ_DT"), "00000000"))
                        End If
                        dr("RA043_HTN_SU") = .GetInt(.p_oleRdr, "DSM_HTN_SU")
                        dr("RA043_SU") = .GetDouble(.p_oleRdr, "DSM_SU")
                        dr("RA043_HTK_KBN") = .GetString(.p_oleRdr, "DSM_HTK_KBN")

                        dr("RA043_DEN_NO") = .GetString(.p_oleRdr, "DSH_DEN_NO")
                        dr("RA043_GYO_NO") = .GetString(.p_oleRdr, "DSM_GYO_NO")
                        dr("RA043_REN_NO") = .GetString(.p_oleRdr, "DSH_REN_NO")

                        dr("RA043_YOBI1") = ""
                        dr("RA043_YOBI2") = ""
                        dr("RA043_YOBI3") = ""

                        dr("RA043_SHU_KBN") = intSHU_KBN

                        ' For example, the second sub-group inside the third delivery-date run
                        ' gives RA043_GRP1_KBN = 2 and RA043_GRP2_KBN = 3.
                        dr("RA043_GRP1_KBN") = intHIKAZU
                        dr("RA043_GRP2_KBN") = intSHUKAZU

                        dr("RA043_KIK_CD") = .GetString(.p_oleRdr, "DSH_KIK_CD")

                        dr("RA043_SHI_KBN") = .GetString(.p_oleRdr, "DSM_SHI_KBN")
                        dr("RA043_THA_KBN") = .GetString(.p_oleRdr, "DSM_THA_KBN")

                        ' intCnt counts rows added and is the only test for an empty result after
                        ' the loop.
                        intCnt += 1

                        ds.Tables(0).Rows.Add(dr)

                    Loop
                    ' The reader is held on ITZ99Z.p_ITZ09D rather than locally, so it is closed
                    ' and set to Nothing before moving on.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                    ' When no rows were added, message 10 is shown and False returned, leaving ds
                    ' with its empty schema table.
                    If intCnt = 0 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA014")
                        CreateDSPicking_M = False
                        Exit Function
                    End If
                Else
                    ' On this branch no message is shown and execution reaches the True return
                    ' with the table empty.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If

            Catch ex As Exception
                ' The Nothing check lets this cleanup run whatever state the reader was left in
                ' when the exception was raised.
                If .p_oleRdr IsNot Nothing Then
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                End If
                ' The full exception text is shown to the user, and the message is written to the
                ' event log under CLSITA014 and LPblnCreateDS.
                MsgBox(ex.ToString)

                'イベントログ出力 
                Call ITZ99Z.WriteLog(New String() _
                               {"CLSITA014", "LPblnCreateDS", ex.Message}) '例外メッセージ 

                ' Any exception while querying, reading or filling rows ends with False; rows
                ' already added remain in ds.
                CreateDSPicking_M = False
                Exit Function
            End Try
        End With

        ' Reached when rows were added, or when OpenReader reported no data.
        CreateDSPicking_M = True


    End Function

End Class

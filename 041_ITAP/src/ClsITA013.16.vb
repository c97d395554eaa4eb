' Builds the dataset behind the picking-list report RPTITA042 from the header table OKDNH and the
' detail table OKDNM held in dsTemp, and adds two helpers that turn database values into numbers
' or trimmed text. Each builder first looks up the report's XML schema file in the system
' configuration. It loads that schema into a fresh DataSet, passed back by reference, and then
' fills the DataSet's first table. The PLANT_SHO variant packs up to three distinct JAN codes,
' with summed quantities, into each output row grouped by customer and delivery date: once for
' headers with a blank data class and once for the rest. The Joyful variant writes one row per
' detail line, with header and detail fields side by side, and both builders return True only when
' at least one row was added.
Option Explicit On
Option Strict Off

Imports ITBP
Imports ITZP
Imports ITYP
Imports ITOP
Imports ITEP

Partial Public Class ClsITA013

#Region "ITZ99Z... System Common Items"

#End Region

    ''' <summary>
    ''' Returns False, the default, when the schema entry is missing or no row was produced; ds has
    ''' already been replaced with a new DataSet in those cases.
    ''' </summary>
    Public Function CreateDSPicking_PLANT_SHO(ByRef ds As DataSet) As Boolean

        ''****************************************************
        'PURPOSE: ピッキングリスト用のデータセットを作成する
        'IN:      なし
        'OUT:     DataSet
        'REUTRN:  True/False
        ''****************************************************

        Const PROGRAM_ID As String = "RPTITA042"

        Dim strSP_ID As String
        Dim strXmlSchema As String
        Dim rowD13 As DataRow
        Dim rowD12() As DataRow
        Dim rowNew As DataRow
        ' aryD13_OK first receives the configuration rows, then is reused to hold the header rows
        ' of each pass.
        Dim aryD13_OK As DataRow()
        Dim i As Integer
        Dim strSQL As String

        ' Counts JAN slots written in the current pass; any value above zero means rowNew holds a
        ' row that has not yet been added to the table.
        Dim intFLG As Integer = 0

        Dim strtri_nou_dt As String = String.Empty
        ' Key of the previous header row, built as customer code followed by delivery date; a
        ' change of key starts a new group and a new detail lookup.
        Dim strtri_cd_wrk As String = String.Empty
        Dim strMD12_Bar_Code As String = String.Empty   '2012/03/05 バーコード机上
        ' JAN of the previous detail line within the group, so that consecutive lines with an
        ' equal JAN are merged into one slot.
        Dim strJAN_CD_wrk As String = String.Empty        '#1914　2009/10/20

        '*** #1316　2009/09/01
        Dim DNM_W_CNT As Integer = 3
        '***

        Dim intCNT As Integer = 0
        ' Running quantity of the current slot; it is reset on each new JAN and added to for each
        ' further line with the same JAN.
        Dim idblSuryo As Double = 0

        'ダミーフラグ
        Dim iFlg1 As Integer = 0
        ' iFlg1 and iFlg2 record whether the first and second pass added a row; if both stay zero,
        ' there is nothing to print.
        Dim iFlg2 As Integer = 0

        'ﾃﾞｰﾀｾｯﾄｸﾘｱ
        ds = Nothing
        ' The caller's reference is replaced before any check, so even the failure paths hand back
        ' an empty DataSet.
        ds = New DataSet

        strXmlSchema = String.Empty

        '帳票処理制御ファイルよりXMLスキーマファイルのフルパス名を取得 
        If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", PROGRAM_ID, "SCHEMA", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryD13_OK) Then
            ' Only the first configuration row's VALUE is used, and a DBNull there leaves the
            ' schema path empty, which ends the function below.
            If Not IsDBNull(aryD13_OK(0).Item("VALUE")) Then
                strSP_ID = aryD13_OK(0).Item("VALUE")
                strXmlSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSP_ID)
            End If
        End If
        'データなしの場合
        If strXmlSchema = String.Empty Then
            ' Message 4 is shown and the function ends returning False when no schema path was
            ' found.
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Exit Function
        End If

        'XMLスキーマファイルをデータセットに取り込む
        ds.ReadXmlSchema(strXmlSchema)

        ' #2324　2012/06/26　四国対応
        'データセットのテーブル（出荷予定）を元にテーブルを作成
        aryD13_OK = dsTemp.Tables("OKDNH").Select("DNH_DAT_KBN = ''", _
                                                     "DNH_TRI_CD,DNH_DAT_KBN,DNH_NOU_DT")
        ' The headers here all have a blank data class and are ordered so that rows sharing a
        ' customer and delivery date sit next to each other; the group check below relies on that
        ' order.
        For i = 0 To aryD13_OK.Length - 1

            'ＰＫ切り替えセット
            rowD13 = aryD13_OK(i)
            'ＢＲ切り替えセット

            Dim strtri_cd_bef As String = strtri_cd_wrk
            strtri_cd_wrk = rowD13.Item("DNH_TRI_CD") & rowD13.Item("DNH_NOU_DT")
            ' Only the first header of each run triggers the detail lookup; later headers with the
            ' same key are skipped, so the filter uses the first header's company and branch
            ' codes.
            If strtri_cd_bef <> strtri_cd_wrk Then
                '伝票データの取得
                strMD12_Bar_Code = String.Empty
                strJAN_CD_wrk = String.Empty
                ' Resetting the count to zero makes the group's first JAN reach 1, which forces a
                ' fresh output row, so two groups never share a row.
                intCNT = 0

                ' Filters the detail table by company, branch, customer and delivery date, with
                ' each value formatted by LPstrEditSQL; the date is passed with False as the
                ' second argument, where the codes are passed with True.
                strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(rowD13!DNH_SYA_CD, True, False, "")
                strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(rowD13!DNH_BST_CD, True, False, "")
                strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(rowD13!DNH_TRI_CD, True, False, "")
                strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(rowD13!DNH_NOU_DT, False, False, "")
                '***************************************************************************

                rowD12 = dsTemp.Tables("OKDNM").Select(strSQL, "DNM_NOU_DT,DNM_JAN_CD")

                ' Details are sorted by JAN within the single delivery date, so equal JANs are
                ' adjacent; each line is kept only if a blank-class header has the same customer,
                ' date, store code and slip number.
                For j As Integer = 0 To rowD12.GetUpperBound(0)
                    '2012/06/21
                    Dim strExistM12_WK As String = " DNH_TRI_CD = '" & rowD13.Item("DNH_TRI_CD") & "' AND DNH_NOU_DT = " & rowD13.Item("DNH_NOU_DT") & _
                                                    " AND DNH_MSE_CD = '" & rowD12(j).Item("DNM_MSE_CD") & "' AND DNH_DEN_NO = '" & rowD12(j).Item("DNM_DEN_NO") & "' AND DNH_DAT_KBN = '' "

                    '検索結果の受け渡し
                    If dsTemp.Tables("OKDNH").Select(strExistM12_WK).Length <> 0 Then

                        '厳密にはJANが切り替わらないとカウントアップは無い(新規も追加もない為)
                        Dim strJAN_CD_bef As String = strJAN_CD_wrk
                        strJAN_CD_wrk = rowD12(j).Item("DNM_JAN_CD")
                        If strJAN_CD_bef <> strJAN_CD_wrk Then
                            intCNT = intCNT + 1

                            ' DNM_W_CNT is 3, so a row starts at the group's first JAN and
                            ' whenever the count reaches 4, and resetting to 1 keeps slots between
                            ' 1 and 3. For example, JANs A, B, C, D and E give row one with A, B
                            ' and C in slots 1 to 3, and row two with D in slot 1 and E in slot 2.
                            If intCNT = 1 Or intCNT Mod DNM_W_CNT = 1 Then
                                'カウントに対しておきかえる
                                If intFLG > 0 Then  '2010/02/26
                                    ' A finished row is added only when its successor starts;
                                    ' intFLG above zero shows that a previous row exists, because
                                    ' the pass's very first row has none.
                                    ds.Tables(0).Rows.Add(rowNew)
                                End If
                                rowNew = ds.Tables(0).NewRow()
                                intCNT = 1
                            End If

                            ' Counts one more slot for this pass; the pending-row checks above and
                            ' after the loop depend on it.
                            intFLG += 1

                            ' Customer, date and data class are rewritten for every slot from the
                            ' same group header, so they stay the same across a row.
                            If IsDBNull(rowD13.Item("DNH_NOU_DT")) = True Then
                                rowNew.Item("RA042_NOU_DT") = String.Empty
                            Else
                                rowNew.Item("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(rowD13.Item("DNH_NOU_DT"))
                            End If
                            rowNew.Item("RA042_TRI_CD") = rowD13.Item("DNH_TRI_CD")          '取引先コード
                            ' Blank marks rows from the first pass; the second pass writes "X"
                            ' here.
                            rowNew.Item("RA042_DAT_KBN") = ""


                            ' The quantity restarts for a new JAN; for example, lines for JAN A
                            ' with quantities 2 and 3 leave 5 in that slot's HD_NUM column.
                            idblSuryo = 0
                            idblSuryo = idblSuryo + rowD12(j).Item("DNM_SU")

                            ' The slot number picks the columns, so a count of 2 writes
                            ' RA042_HD_CHR2, RA042_MEI_CHR2 and RA042_HD_NUM2; the schema needs
                            ' columns 1 to 3 of each.
                            rowNew("RA042_HD_CHR" & intCNT) = rowD12(j).Item("DNM_JAN_CD")                   'JANCD
                            rowNew("RA042_MEI_CHR" & intCNT) = rowD12(j).Item("DNM_SHO_NM")                    '正式名称
                            rowNew("RA042_HD_NUM" & intCNT) = idblSuryo                               '数量

                        Else

                            '同一スキップ

                            idblSuryo = idblSuryo + rowD12(j).Item("DNM_SU")
                            ' A repeated JAN only adds its quantity and overwrites the slot's
                            ' total in rowNew; it does not take a new slot.
                            rowNew("RA042_HD_NUM" & intCNT) = idblSuryo                               '数量

                        End If

                    End If

                Next

            End If

        Next
        ' The pass's last row is never added inside the loop, so it is added here.
        If intFLG > 0 Then
            iFlg1 = 1
            ds.Tables(0).Rows.Add(rowNew)
        End If

        ' Clears the pending-row count and group key so that the second pass starts fresh; intCNT
        ' and the JAN key are reset at its first group change.
        intFLG = 0
        strtri_cd_wrk = String.Empty

        ' #2324　2012/06/26　四国対応
        'データセットのテーブル（出荷予定）を元にテーブルを作成
        aryD13_OK = dsTemp.Tables("OKDNH").Select("DNH_DAT_KBN <> ''", _
                                                     "DNH_TRI_CD,DNH_NOU_DT")
        ' The second pass takes headers with a non-blank data class and uses the same grouping and
        ' three-slot packing as the first pass.
        For i = 0 To aryD13_OK.Length - 1

            'ＰＫ切り替えセット
            rowD13 = aryD13_OK(i)
            'ＢＲ切り替えセット

            Dim strtri_cd_bef As String = strtri_cd_wrk
            strtri_cd_wrk = rowD13.Item("DNH_TRI_CD") & rowD13.Item("DNH_NOU_DT")
            If strtri_cd_bef <> strtri_cd_wrk Then
                '伝票データの取得
                strMD12_Bar_Code = String.Empty
                strJAN_CD_wrk = String.Empty
                intCNT = 0

                strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(rowD13!DNH_SYA_CD, True, False, "")
                strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(rowD13!DNH_BST_CD, True, False, "")
                strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(rowD13!DNH_TRI_CD, True, False, "")
                strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(rowD13!DNH_NOU_DT, False, False, "")
                '***************************************************************************

                rowD12 = dsTemp.Tables("OKDNM").Select(strSQL, "DNM_NOU_DT,DNM_JAN_CD")

                ' The existence check here requires a non-blank data class, so detail lines count
                ' only when they belong to a header of this pass.
                For j As Integer = 0 To rowD12.GetUpperBound(0)
                    '2012/06/21
                    Dim strExistM12_WK As String = " DNH_TRI_CD = '" & rowD13.Item("DNH_TRI_CD") & "' AND DNH_NOU_DT = " & rowD13.Item("DNH_NOU_DT") & _
                                                    " AND DNH_MSE_CD = '" & rowD12(j).Item("DNM_MSE_CD") & "' AND DNH_DEN_NO = '" & rowD12(j).Item("DNM_DEN_NO") & "' AND DNH_DAT_KBN <> '' "

                    '検索結果の受け渡し
                    If dsTemp.Tables("OKDNH").Select(strExistM12_WK).Length <> 0 Then

                        '厳密にはJANが切り替わらないとカウントアップは無い(新規も追加もない為)
                        Dim strJAN_CD_bef As String = strJAN_CD_wrk
                        strJAN_CD_wrk = rowD12(j).Item("DNM_JAN_CD")
                        If strJAN_CD_bef <> strJAN_CD_wrk Then
                            intCNT = intCNT + 1

                            If intCNT = 1 Or intCNT Mod DNM_W_CNT = 1 Then
                                'カウントに対しておきかえる
                                If intFLG > 0 Then  '2010/02/26
                                    ds.Tables(0).Rows.Add(rowNew)
                                End If
                                rowNew = ds.Tables(0).NewRow()
                                intCNT = 1
                            End If

                            intFLG += 1

                            If IsDBNull(rowD13.Item("DNH_NOU_DT")) = True Then
                                rowNew.Item("RA042_NOU_DT") = String.Empty
                            Else
                                rowNew.Item("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(rowD13.Item("DNH_NOU_DT"))
                            End If
                            rowNew.Item("RA042_TRI_CD") = rowD13.Item("DNH_TRI_CD")          '取引先コード
                            ' "X" marks rows built from headers with a non-blank data class.
                            rowNew.Item("RA042_DAT_KBN") = "X"


                            idblSuryo = 0
                            idblSuryo = idblSuryo + rowD12(j).Item("DNM_SU")

                            rowNew("RA042_HD_CHR" & intCNT) = rowD12(j).Item("DNM_JAN_CD")                   'JANCD
                            rowNew("RA042_MEI_CHR" & intCNT) = rowD12(j).Item("DNM_SHO_NM")                    '正式名称
                            rowNew("RA042_HD_NUM" & intCNT) = idblSuryo                               '数量

                        Else

                            '同一スキップ

                            idblSuryo = idblSuryo + rowD12(j).Item("DNM_SU")
                            rowNew("RA042_HD_NUM" & intCNT) = idblSuryo                               '数量

                        End If

                    End If

                Next

            End If

        Next
        If intFLG > 0 Then
            iFlg2 = 1
            ds.Tables(0).Rows.Add(rowNew)
        End If

        ' Message 10 is shown and False returned only when neither pass added a row.
        If iFlg1 = 0 And iFlg2 = 0 Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            Exit Function
        End If

        Return True

    End Function

    ' #2324　2012/06/26　四国対応
    Public Function CreateDSPicking_Joyful(ByRef ds As DataSet) As Boolean

        ''****************************************************
        'PURPOSE: ピッキングリスト用のデータセットを作成する
        'IN:      なし
        'OUT:     DataSet
        'REUTRN:  True/False
        ''****************************************************

        Const PROGRAM_ID As String = "RPTITA042"

        Dim strSP_ID As String
        Dim strXmlSchema As String
        Dim rowD13 As DataRow
        Dim rowD12() As DataRow
        Dim rowNew As DataRow
        Dim aryD13_OK As DataRow()
        Dim strSQL As String
        Dim intFLG As Integer = 0

        'ﾃﾞｰﾀｾｯﾄｸﾘｱ
        ds = Nothing
        ds = New DataSet

        strXmlSchema = String.Empty

        '帳票処理制御ファイルよりXMLスキーマファイルのフルパス名を取得 
        If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", PROGRAM_ID, "SCHEMA", Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), aryD13_OK) Then
            If Not IsDBNull(aryD13_OK(0).Item("VALUE")) Then
                strSP_ID = aryD13_OK(0).Item("VALUE")
                strXmlSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSP_ID)
            End If
        End If
        'データなしの場合
        If strXmlSchema = String.Empty Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Exit Function
        End If

        'XMLスキーマファイルをデータセットに取り込む
        ds.ReadXmlSchema(strXmlSchema)

        'データセットのテーブル（出荷予定）を元にテーブルを作成
        For Each rowD13 In dsTemp.Tables("OKDNH").Rows

            '伝票データの取得
            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(rowD13!DNH_SYA_CD, True, False, "")
            ' Matches company, branch, group, store, customer, delivery date and the first filler
            ' text, so each header picks up only its own lines; every OKDNH header is processed,
            ' whatever its data class.
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(rowD13!DNH_BST_CD, True, False, "")
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(rowD13!DNH_GRP_CD, True, False, "")
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(rowD13!DNH_MSE_CD, True, False, "")
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(rowD13!DNH_TRI_CD, True, False, "")
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(rowD13!DNH_NOU_DT, False, False, "")
            strSQL = strSQL & " AND DNM_FIL_CHR1 = " & LPstrEditSQL(rowD13!DNH_FIL_CHR1, True, False, "")
            '***************************************************************************
            rowD12 = dsTemp.Tables("OKDNM").Select(strSQL, "DNM_FIL_CHR2")

            ' Details are ordered by DNM_FIL_CHR2, and each line becomes its own output row that
            ' repeats the header fields.
            For j As Integer = 0 To rowD12.GetUpperBound(0)
                'データセットへの設定
                rowNew = ds.Tables(0).NewRow()
                ' strReceive is copied unchanged into every row.
                rowNew.Item("RA042_RCV_DT") = strReceive
                rowNew.Item("RA042_TRI_CD") = rowD13.Item("DNH_TRI_CD")
                rowNew.Item("RA042_TRI_NM") = rowD13.Item("DNH_TRI_NM1")
                rowNew.Item("RA042_SYA_CD") = rowD13.Item("DNH_SYA_CD")
                rowNew.Item("RA042_SYA_NM") = rowD13.Item("DNH_SYA_NM")
                If IsDBNull(rowD13.Item("DNH_NOU_DT")) = True Then
                    rowNew.Item("RA042_NOU_DT") = String.Empty
                Else
                    rowNew.Item("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(rowD13.Item("DNH_NOU_DT"))
                End If
                If IsDBNull(rowD13.Item("DNH_HAT_DT")) = True Then
                    rowNew.Item("RA042_HAT_DT") = String.Empty
                Else
                    rowNew.Item("RA042_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(rowD13.Item("DNH_HAT_DT"))
                End If
                rowNew.Item("RA042_MSE_CD") = rowD13.Item("DNH_MSE_CD")
                rowNew.Item("RA042_MSE_NM") = rowD13.Item("DNH_MSE_NM")
                rowNew.Item("RA042_DEN_KBN") = rowD13.Item("DNH_DEN_KBN")
                rowNew.Item("RA042_BUN_CD") = rowD13.Item("DNH_BUN_CD")
                rowNew.Item("RA042_DEN_NO") = rowD13.Item("DNH_DEN_NO")
                rowNew.Item("RA042_URI_KBN") = rowD13.Item("DNH_URI_KBN")
                '項目チェンジ　20090807
                rowNew.Item("RA042_HD_CHR1") = rowD13.Item("DNH_FIL_CHR1")
                rowNew.Item("RA042_HD_CHR2") = rowD13.Item("DNH_FIL_CHR2")
                rowNew.Item("RA042_HD_CHR3") = rowD13.Item("DNH_FIL_CHR3")
                rowNew.Item("RA042_HD_CHR4") = rowD13.Item("DNH_FIL_CHR4")
                rowNew.Item("RA042_HD_CHR5") = rowD13.Item("DNH_FIL_CHR5")
                '項目チェンジ　20090807
                rowNew.Item("RA042_HD_NUM1") = rowD13.Item("DNH_FIL_NUM1")
                rowNew.Item("RA042_HD_NUM2") = rowD13.Item("DNH_FIL_NUM2")
                rowNew.Item("RA042_HD_NUM3") = rowD13.Item("DNH_FIL_NUM3")
                rowNew.Item("RA042_HD_NUM4") = rowD13.Item("DNH_FIL_NUM4")
                rowNew.Item("RA042_HD_NUM5") = rowD13.Item("DNH_FIL_NUM5")
                ' The remark is copied only for chain code "10001"; otherwise RA042_BIKO keeps the
                ' new row's default value.
                If ITZ99Z.p_strChainCD = "10001" Then  '二次元バーコードはカスタマイズ
                    rowNew.Item("RA042_BIKO") = rowD13.Item("DNH_BIKO")
                End If
                rowNew.Item("RA042_JAN_CD") = rowD12(j).Item("DNM_JAN_CD")
                rowNew.Item("RA042_SHO_CD") = rowD12(j).Item("DNM_SHO_CD")
                rowNew.Item("RA042_SHO_NM") = rowD12(j).Item("DNM_SHO_NM")
                rowNew.Item("RA042_SHO_KKK") = rowD12(j).Item("DNM_SHO_KKK")
                ' RA042_SHO_HIN is always written as empty text instead of being copied from the
                ' detail.
                rowNew.Item("RA042_SHO_HIN") = String.Empty
                rowNew.Item("RA042_SHO_IRO") = rowD12(j).Item("DNM_SHO_IRO")
                rowNew.Item("RA042_SHO_SIZ") = rowD12(j).Item("DNM_SHO_SIZ")
                rowNew.Item("RA042_DBL_IRISU") = rowD12(j).Item("DNM_IRISU")
                rowNew.Item("RA042_TANI") = rowD12(j).Item("DNM_TANI")
                rowNew.Item("RA042_SU") = rowD12(j).Item("DNM_SU")
                rowNew.Item("RA042_GEN_TAN") = rowD12(j).Item("DNM_GEN_TAN")
                rowNew.Item("RA042_GEN_GAK") = rowD12(j).Item("DNM_GEN_GAK")
                rowNew.Item("RA042_BAI_TAN") = rowD12(j).Item("DNM_BAI_TAN")
                rowNew.Item("RA042_BAI_GAK") = rowD12(j).Item("DNM_BAI_GAK")
                rowNew.Item("RA042_HTN_SU") = rowD12(j).Item("DNM_HTN_SU")
                rowNew.Item("RA042_HSH_CD") = rowD12(j).Item("DNM_HSH_CD")
                '明細項目追加　20090807
                rowNew.Item("RA042_MEI_CHR1") = rowD12(j).Item("DNM_FIL_CHR1")
                rowNew.Item("RA042_MEI_CHR2") = rowD12(j).Item("DNM_FIL_CHR2")
                rowNew.Item("RA042_MEI_CHR3") = rowD12(j).Item("DNM_FIL_CHR3")
                rowNew.Item("RA042_MEI_CHR4") = rowD12(j).Item("DNM_FIL_CHR4")
                rowNew.Item("RA042_MEI_CHR5") = rowD12(j).Item("DNM_FIL_CHR5")
                rowNew.Item("RA042_MEI_NUM1") = rowD12(j).Item("DNM_FIL_NUM1")
                rowNew.Item("RA042_MEI_NUM2") = rowD12(j).Item("DNM_FIL_NUM2")
                rowNew.Item("RA042_MEI_NUM3") = rowD12(j).Item("DNM_FIL_NUM3")
                rowNew.Item("RA042_MEI_NUM4") = rowD12(j).Item("DNM_FIL_NUM4")
                rowNew.Item("RA042_MEI_NUM5") = rowD12(j).Item("DNM_FIL_NUM5")

                ' Counts added rows; zero after the loops means no header had matching details,
                ' which leads to message 10 and False.
                intFLG += 1

                ds.Tables(0).Rows.Add(rowNew)
            Next j
        Next

        If intFLG = 0 Then
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            Exit Function
        End If

        Return True

    End Function

    ''' <summary>
    ''' A DBNull value gives 0; anything else goes through Val, which reads the leading number of
    ''' its text, so "12.5kg" gives 12.5 and "abc" gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double

        '作り方は以下のとおりです。

        '１．DB2から取り出した値がNULLでない場合

        'Valを使用し Value = Val(objTarget)

        'をかけ数値化します。そして戻り値として送ります。

        '２． NULLだった場合、

        'Return 0

        'として値を返します。

        ' 実際のコードは以下のとおりとなります。

        If IsDBNull(objTarget) = True Then
            Return 0
        End If

        Return Val(objTarget)
    End Function

    ''' <summary>
    ''' A DBNull value gives empty text; anything else has trailing spaces removed by RTrim, so "AB
    ''' " gives "AB", while leading spaces are kept.
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String

        If IsDBNull(objTarget) = True Then
            Return String.Empty
        End If

        Return RTrim(objTarget)

    End Function

End Class

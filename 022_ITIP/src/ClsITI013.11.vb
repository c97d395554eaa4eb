' Builds the output dataset by joining acceptance header rows from dt with their detail lines from
' dtt, writing one row per detail line into the class-level dtTemp, whose layout comes from the
' XML schema at strSchemaPath. Headers are walked in a fixed sort order, and a header is written
' out only when it is deleted itself or has a deleted detail line. While walking, the method keeps
' the previous row's key values so it can blank repeated header fields and number groups through
' two counters stored on every row. The caller must set strSchemaPath and p_STRUpdateTime before
' calling and reads dtTemp afterwards.
Option Strict Off
Option Explicit On
Imports ITZP
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class ClsITI013

    ''*********************************************************************************
    '　機能：ワークＤＳ作成
    '　引数：
    '       dt  : 検収データテーブル
    '       dtt : 検収明細データテーブル
    '　戻値：True - 成功、False - 失敗
    '
    '　機能： データセットの作成と、出力用加工を行う
    ''*********************************************************************************
    Public Function LPblnCreateDS(ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean

        Dim l_NI As Integer = 0
        Dim l_STRLastRcvDate As String = ""
        Dim l_INTLastOrderDate As Integer = 0
        Dim l_INTLastShipDate As Integer = 0
        ' GRP1 counts header groups across the whole run; GRP2 counts slips within the current
        ' group and restarts at 0 on each group break.
        Dim l_INTGRP1_CNT As Integer = 0
        Dim l_INTGRP2_CNT As Integer = 0
        Dim l_STRLastHacID As String = ""        ' 発注者ID:検収データ
        Dim l_STRLastUnsCd As String = ""        ' 運送会社コード:検収データ
        Dim l_STRLastSyuCd As String = ""        ' 出荷者区分:検収データ
        Dim l_STRLastSyuNm As String = ""        ' 出荷者名:検収データ
        Dim l_STRLastHacNm As String = ""        ' 発注者名:検収データ
        Dim l_STRLastUnsNm As String = ""        ' 運送会社名:検収データ
        Dim l_STRLastDenNo As String = ""        ' 伝票番号:検収データ
        Dim l_STRLastRenNo As String = ""        ' 連番:検収データ
        Dim l_STRUnsCd As String = ""

        ''''''''''''''''''''''''''''''''''''''''
        'レコードＩＤ別読込み処理
        ''''''''''''''''''''''''''''''''''''''''
        '検収データファイル初期化処理
        l_STRLastRcvDate = ""       '最終作成日時
        l_INTLastOrderDate = 0      '最終売上日
        l_INTLastShipDate = 0       '最終出荷日
        l_INTGRP1_CNT = 0           '発注者ごとのカウント
        l_INTGRP2_CNT = 0           '納品先ごとのカウント
        l_STRLastHacID = ""         '最終発注者ID
        l_STRLastUnsCd = ""         '最終運送コード
        l_STRLastSyuCd = ""         '最終出荷者コード
        l_STRLastSyuNm = ""         '最終出荷者名
        l_STRLastHacNm = ""         '最終発注者名
        l_STRLastUnsNm = ""         '最終運送会社名
        l_STRLastDenNo = ""
        l_STRLastRenNo = ""
        l_STRUnsCd = ""

        Dim drSeikyuMeisai() As DataRow
        Dim DRswk() As DataRow
        Dim ChkSql As String
        Dim g_i As Integer

        ' Headers with an empty branch code are excluded. The sort order fixes the group key order
        ' that the break logic depends on, because a group counts as new only when it differs from
        ' the row just before it; equal groups that were not adjacent would be counted twice.
        ChkSql = "KSH_SYA_CD <> ''"
        drSeikyuMeisai = dt.Select(ChkSql, "KSH_SIM_DT,KSH_JUR_DT,KSH_HSI_CD,KSH_MSE_CD,KSH_NNS_CD,KSH_DEN_NO,KSH_REN_NO")

        ' dtTemp is replaced on every call, so rows from an earlier call are dropped. Schema
        ' loading sits outside the Try, so a missing or bad schema file raises to the caller
        ' instead of returning False.
        dtTemp = Nothing
        dtTemp = New DataSet
        dtTemp.ReadXmlSchema(strSchemaPath)

        Try

            ' GetUpperBound is -1 for an empty selection, so when there are no headers the loop is
            ' skipped and the method returns True with an empty table.
            For g_i = 0 To drSeikyuMeisai.GetUpperBound(0)
                ' Detail rows are matched to the header on seven key columns. LPstrEditSQL formats
                ' each value for the filter, and its second argument is False only for the date
                ' column.
                ChkSql = "      KSM_SYA_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_SYA_CD"), True, False, "")
                ChkSql &= " AND KSM_BST_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_BST_CD"), True, False, "")
                ChkSql &= " AND KSM_MSE_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_MSE_CD"), True, False, "")
                ChkSql &= " AND KSM_TRI_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_TRI_CD"), True, False, "")
                ChkSql &= " AND KSM_NOU_DT = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_NOU_DT"), False, False, "")
                ChkSql &= " AND KSM_DEN_NO = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_DEN_NO"), True, False, "")
                ChkSql &= " AND KSM_REN_NO = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_REN_NO"), True, False, "")
                ' This first lookup only checks for detail lines whose delete flag is nonzero.
                ChkSql &= " AND KSM_DEL_F <> 0"
                DRswk = dtt.Select(ChkSql, "KSM_GYO_NO")

                ' A header is skipped only when it has no flagged detail lines and its own
                ' KSH_DEL_F is 0. For example, a header with flag 0 where one of its three lines
                ' is flagged is kept, and all three lines are then written.
                If Not (DRswk.GetUpperBound(0) < 0 And drSeikyuMeisai(g_i).Item("KSH_DEL_F") = 0) Then

                    ' Same key filter without the delete condition, so every detail line of a kept
                    ' header is output, flagged or not, in KSM_GYO_NO order.
                    ChkSql = "      KSM_SYA_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_SYA_CD"), True, False, "")
                    ChkSql &= " AND KSM_BST_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_BST_CD"), True, False, "")
                    ChkSql &= " AND KSM_MSE_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_MSE_CD"), True, False, "")
                    ChkSql &= " AND KSM_TRI_CD = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_TRI_CD"), True, False, "")
                    ChkSql &= " AND KSM_NOU_DT = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_NOU_DT"), False, False, "")
                    ChkSql &= " AND KSM_DEN_NO = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_DEN_NO"), True, False, "")
                    ChkSql &= " AND KSM_REN_NO = " & LPstrEditSQL(drSeikyuMeisai(g_i).Item("KSH_REN_NO"), True, False, "")

                    DRswk = dtt.Select(ChkSql, "KSM_GYO_NO")

                    '一致する行を出力する
                    For j As Integer = 0 To DRswk.GetUpperBound(0)

                        ' tempDR is a class-level row variable; a fresh row is built for each
                        ' detail line and added at the end of the iteration.
                        tempDR = dtTemp.Tables(0).NewRow()

                        ' Every row gets the creation timestamp from p_STRUpdateTime and the
                        ' header's data class, trading-partner and branch columns, even when the
                        ' group fields below are blanked.
                        tempDR.Item("RI012_RCV_DT") = p_STRUpdateTime                       '        [作成年月日]
                        tempDR.Item("RI012_DAT_KBN") = drSeikyuMeisai(g_i).Item("KSH_DAT_KBN")     '        [データ区分]
                        tempDR.Item("RI012_TRI_CD") = drSeikyuMeisai(g_i).Item("KSH_TRI_CD")     '        [取引先コード]
                        tempDR.Item("RI012_TRI_NM") = drSeikyuMeisai(g_i).Item("KSH_JKN_NM")     '        [自社名]
                        tempDR.Item("RI012_SYA_CD") = drSeikyuMeisai(g_i).Item("KSH_SYA_CD")     '        [支社コード]
                        tempDR.Item("RI012_SYA_NM") = drSeikyuMeisai(g_i).Item("KSH_SYA_NM")     '        [支社名称]

                        '作成日時が前行と異なれば
                        If l_STRLastRcvDate <> p_STRUpdateTime Then
                            ' Nothing in this loop assigns p_STRUpdateTime, so this reset runs on
                            ' the first written row only. If p_STRUpdateTime is empty, it does not
                            ' run at all, and the initial values already match.
                            l_STRLastRcvDate = p_STRUpdateTime
                            l_INTLastShipDate = 0
                            l_INTLastOrderDate = 0
                            l_STRLastHacID = ""                 '　発注者ID
                            l_STRLastUnsCd = ""                 '　運送コード
                            l_STRUnsCd = ""
                            l_STRLastSyuCd = ""                 '　出荷者区分
                            l_STRLastSyuNm = ""                 '　出荷者名
                            l_STRLastHacNm = ""                 '　発注者名
                            l_STRLastUnsNm = ""                 '　運送会社名
                            l_STRLastDenNo = ""
                            l_STRLastRenNo = ""
                            l_INTGRP1_CNT = 0
                            l_INTGRP2_CNT = 0
                        End If

                        ' The destination code falls back to KSH_SEI_CD when KSH_NNS_CD is empty.
                        ' This derived code is both part of the break key and the value written to
                        ' RI012_NOU_CD.
                        If drSeikyuMeisai(g_i).Item("KSH_NNS_CD") = "" Then
                            l_STRUnsCd = drSeikyuMeisai(g_i).Item("KSH_SEI_CD")
                        Else
                            l_STRUnsCd = drSeikyuMeisai(g_i).Item("KSH_NNS_CD")
                        End If


                        ' A group break occurs when any of eight values differs from the last
                        ' group: the two dates, KSH_HSI_CD, KSH_MSE_CD, the derived destination
                        ' code and the three name columns. The first row breaks unless all of
                        ' these equal the initial zero and empty values.
                        If l_INTLastShipDate <> drSeikyuMeisai(g_i).Item("KSH_JUR_DT") Or l_INTLastOrderDate <> (drSeikyuMeisai(g_i).Item("KSH_SIM_DT")) Or l_STRLastHacID <> drSeikyuMeisai(g_i).Item("KSH_HSI_CD") Or l_STRLastSyuCd <> drSeikyuMeisai(g_i).Item("KSH_MSE_CD") Or l_STRLastUnsCd <> l_STRUnsCd Or l_STRLastSyuNm <> drSeikyuMeisai(g_i).Item("KSH_SEI_NM") Or l_STRLastHacNm <> drSeikyuMeisai(g_i).Item("KSH_MSE_NM") Or l_STRLastUnsNm <> drSeikyuMeisai(g_i).Item("KSH_NOS_NM") Then

                            l_INTLastShipDate = drSeikyuMeisai(g_i).Item("KSH_JUR_DT")
                            l_INTLastOrderDate = drSeikyuMeisai(g_i).Item("KSH_SIM_DT")
                            l_STRLastHacID = drSeikyuMeisai(g_i).Item("KSH_HSI_CD")
                            l_STRLastSyuCd = drSeikyuMeisai(g_i).Item("KSH_MSE_CD")
                            l_STRLastUnsCd = l_STRUnsCd
                            l_STRLastSyuNm = drSeikyuMeisai(g_i).Item("KSH_SEI_NM")
                            l_STRLastHacNm = drSeikyuMeisai(g_i).Item("KSH_MSE_NM")
                            l_STRLastUnsNm = drSeikyuMeisai(g_i).Item("KSH_NOS_NM")
                            l_STRLastDenNo = drSeikyuMeisai(g_i).Item("KSH_DEN_NO")
                            l_STRLastRenNo = drSeikyuMeisai(g_i).Item("KSH_REN_NO")
                            ' On a break, GRP1 rises by one and GRP2 returns to 0. The slip number
                            ' and sequence are remembered so the slip check in the Else branch
                            ' compares against this slip.
                            l_INTGRP1_CNT = l_INTGRP1_CNT + 1
                            l_INTGRP2_CNT = 0                           'ブレイク時初期化
                            ' KSH_JUR_DT is zero-padded to eight digits before EditDateSrash,
                            ' while KSH_SIM_DT is passed as stored.
                            tempDR.Item("RI012_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(Format(drSeikyuMeisai(g_i).Item("KSH_JUR_DT"), "00000000"))     '        [納品日付]
                            tempDR.Item("RI012_SIM_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drSeikyuMeisai(g_i).Item("KSH_SIM_DT"))
                            tempDR.Item("RI012_HSI_CD") = drSeikyuMeisai(g_i).Item("KSH_HSI_CD")                                  '        [発注者ID]
                            tempDR.Item("RI012_MSE_CD") = drSeikyuMeisai(g_i).Item("KSH_MSE_CD")
                            tempDR.Item("RI012_SEI_NM") = drSeikyuMeisai(g_i).Item("KSH_SEI_NM")
                            tempDR.Item("RI012_MSE_NM") = drSeikyuMeisai(g_i).Item("KSH_MSE_NM")
                            tempDR.Item("RI012_NOU_CD") = l_STRUnsCd                                                              '        [納品先コード]
                            tempDR.Item("RI012_NOU_NM") = drSeikyuMeisai(g_i).Item("KSH_NOS_NM")                                  '        [納品先名]
                            tempDR.Item("RI012_DEN_NO") = drSeikyuMeisai(g_i).Item("KSH_DEN_NO")
                            tempDR.Item("RI012_REN_NO") = drSeikyuMeisai(g_i).Item("KSH_REN_NO")
                            tempDR.Item("RI012_TEI_KBN") = drSeikyuMeisai(g_i).Item("KSH_TEI_KBN")
                        Else
                            ' Within a group, the group-level fields are blanked so only the first
                            ' row of a group shows them.
                            tempDR.Item("RI012_NOU_DT") = ""                                       '        [納品日付]
                            tempDR.Item("RI012_SIM_DT") = ""
                            tempDR.Item("RI012_HSI_CD") = ""                                       '        [発注者ID]
                            tempDR.Item("RI012_MSE_CD") = ""
                            tempDR.Item("RI012_SEI_NM") = ""
                            tempDR.Item("RI012_MSE_NM") = ""
                            tempDR.Item("RI012_NOU_CD") = ""                                       '        [納品先コード]
                            tempDR.Item("RI012_NOU_NM") = ""                                       '        [納品先名]
                            ' A slip change inside a group raises GRP2 and writes the slip fields;
                            ' further lines of the same slip get them blank. For example, a group
                            ' with slip A (two lines) then slip B (one line) gives GRP2 values 0,
                            ' 0, 1, with slip fields on rows 1 and 3 only.
                            If l_STRLastDenNo <> drSeikyuMeisai(g_i).Item("KSH_DEN_NO") Or l_STRLastRenNo <> drSeikyuMeisai(g_i).Item("KSH_REN_NO") Then
                                l_STRLastDenNo = drSeikyuMeisai(g_i).Item("KSH_DEN_NO")
                                l_STRLastRenNo = drSeikyuMeisai(g_i).Item("KSH_REN_NO")
                                l_INTGRP2_CNT = l_INTGRP2_CNT + 1
                                tempDR.Item("RI012_DEN_NO") = drSeikyuMeisai(g_i).Item("KSH_DEN_NO")
                                tempDR.Item("RI012_REN_NO") = drSeikyuMeisai(g_i).Item("KSH_REN_NO")
                                tempDR.Item("RI012_TEI_KBN") = drSeikyuMeisai(g_i).Item("KSH_TEI_KBN")
                            Else
                                tempDR.Item("RI012_DEN_NO") = ""
                                tempDR.Item("RI012_REN_NO") = ""
                                tempDR.Item("RI012_TEI_KBN") = ""
                            End If
                        End If

                        ' Line-level columns come from the detail row, except RI012_ROT_KBN, which
                        ' comes from the header.
                        tempDR.Item("RI012_GYO_NO") = DRswk(j).Item("KSM_GYO_NO")      '        [行番号]
                        tempDR.Item("RI012_JAN_CD") = DRswk(j).Item("KSM_JAN_CD")      '        [JANコード]
                        tempDR.Item("RI012_SHO_CD") = DRswk(j).Item("KSM_SHO_CD")      '        [商品コード]
                        tempDR.Item("RI012_SHO_NM") = DRswk(j).Item("KSM_SHO_KANA")    '        [商品名]
                        tempDR.Item("RI012_ROT_KBN") = drSeikyuMeisai(g_i).Item("KSH_ROT_KBN")      '        [ロット区分]
                        tempDR.Item("RI012_IRISU") = DRswk(j).Item("KSM_IRISU")       '        [入数]
                        tempDR.Item("RI012_HTN_KBN") = DRswk(j).Item("KSM_HTN_KBN")   '        [発注区分]
                        tempDR.Item("RI012_JTN_SU") = DRswk(j).Item("KSM_JTN_SU")     '        [受注数量]
                        tempDR.Item("RI012_SU") = DRswk(j).Item("KSM_SU")             '        [出荷数量]
                        ' RI012_HUT_KBN is set to the constant 9 on every row.
                        tempDR.Item("RI012_HUT_KBN") = "9"    '        [欠品区分]
                        ' The shipping date is padded to eight digits but not slash-formatted,
                        ' unlike RI012_NOU_DT.
                        tempDR.Item("RI012_SIH_DT") = Format(DRswk(j).Item("KSM_SIH_DT"), "00000000")          '        [出荷日付]
                        tempDR.Item("RI012_NOK_NM") = DRswk(j).Item("KSM_NOK_NM")
                        tempDR.Item("RI012_NSK_GEN") = DRswk(j).Item("KSM_NSK_GEN")
                        tempDR.Item("RI012_NSK_GAK") = DRswk(j).Item("KSM_NSK_GAK")
                        ' A nonzero header delete flag overrides the line's own flag in
                        ' RI012_YOBI1, so every line of a deleted header carries the header's
                        ' flag.
                        If drSeikyuMeisai(g_i).Item("KSH_DEL_F") <> 0 Then
                            tempDR.Item("RI012_YOBI1") = drSeikyuMeisai(g_i).Item("KSH_DEL_F")
                        Else
                            tempDR.Item("RI012_YOBI1") = DRswk(j).Item("KSM_DEL_F")
                        End If
                        tempDR.Item("RI012_YOBI2") = String.Empty
                        tempDR.Item("RI012_YOBI3") = String.Empty

                        ' Both counters are stored on each row, so rows of one group share GRP1,
                        ' and rows of one slip within that group share GRP2.
                        tempDR.Item("RI012_GRP1_FLG") = l_INTGRP1_CNT
                        tempDR.Item("RI012_GRP2_FLG") = l_INTGRP2_CNT

                        '連番のカウントアップ
                        l_NI = l_NI + 1

                        ' Rows are appended in header sort order, then in KSM_GYO_NO order within
                        ' a header, and dtTemp.Tables(0) keeps that order.
                        dtTemp.Tables(0).Rows.Add(tempDR)

                    Next
                End If

            Next

            Return True

        Catch ex As Exception
            ' On any failure inside the loop, the error is shown in a message box and logged. Rows
            ' added before the failure remain in dtTemp while False is returned.
            MsgBox(ex.ToString)
            ITZ99Z.WriteLog("ClsITA014", "LPblnCreateDS", ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Groups a record ID, four string attributes and an integer record length into one value; no
    ''' code in this method reads or writes it.
    ''' </summary>
    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure
End Class

' Builds rows for the first table of a caller-supplied DataSet from order, receipt and return
' source tables, one method per kind of data. The order and return methods join each header row to
' its detail rows by building a DataTable.Select filter from the header's key columns, and write
' one output row per matching detail. The receipt method writes one row per header. Every row gets
' the class member strReceive and an error flag taken from the delete flags. Each method returns
' True only when it added at least one row. Option Strict Off is what lets Right take Object
' values and lets the flags be compared with 0 without casts.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA016

    '受注データDataSet
    Public Function LP_blnDataSet(ByRef ds As DataSet, ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean
        Dim DRw As DataRow
        Dim DRs() As DataRow
        Dim intConter As Integer
        Dim strSQL As String
        Dim i As Integer
        Dim DRn As DataRow

        ' Counts output rows across all headers, not headers, so a header with no matching detail
        ' rows adds nothing and does not count toward the True result.
        intConter = 0
        For Each DRw In dt.Rows
            ' Each line adds one key column to a filter expression that DataTable.Select evaluates
            ' against the detail table; the delivery date is the only key passed with False as the
            ' second argument of LPstrEditSQL.
            strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(DRw.Item("DNH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_BST_CD = " & LPstrEditSQL(DRw.Item("DNH_BST_CD"), True, False, "")   '//12/06/03
            strSQL = strSQL & " AND DNM_GRP_CD = " & LPstrEditSQL(DRw.Item("DNH_GRP_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_MSE_CD = " & LPstrEditSQL(DRw.Item("DNH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_TRI_CD = " & LPstrEditSQL(DRw.Item("DNH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND DNM_NOU_DT = " & LPstrEditSQL(DRw.Item("DNH_NOU_DT"), False, False, "")
            strSQL = strSQL & " AND DNM_DEN_NO = " & LPstrEditSQL(DRw.Item("DNH_DEN_NO"), True, False, "")

            ' The sort argument orders the matches by line number ascending, so each header's
            ' output rows come out in line order; with no match the array is empty,
            ' GetUpperBound(0) is -1 and the inner loop does not run.
            DRs = dtt.Select(strSQL, "DNM_GYO_NO")

            For i = 0 To DRs.GetUpperBound(0)
                ' テーブルにデータセット
                DRn = ds.Tables(0).NewRow
                ' strReceive is not changed here, so every row added in one call carries the same
                ' value.
                DRn.Item("RA032_RCV_DT") = strReceive
                DRn.Item("RA032_TRI_CD") = DRw.Item("DNH_TRI_CD")

                ' The three name parts are joined with single spaces and not trimmed, so parts
                ' "A", "B" and "" give "A B " with a trailing space.
                DRn.Item("RA032_TRI_NM") = DRw.Item("DNH_TRI_NM1") & " " & DRw.Item("DNH_TRI_NM2") & " " & DRw.Item("DNH_TRI_NM3")
                DRn.Item("RA032_SYA_CD") = DRw.Item("DNH_SYA_CD")
                DRn.Item("RA032_SYA_NM") = DRw.Item("DNH_SYA_NM")
                DRn.Item("RA032_DEN_JH") = String.Empty
                ' A null date becomes an empty string; otherwise the edited date is joined to
                ' String.Empty so the column receives a String.
                If IsDBNull(DRw.Item("DNH_NOU_DT")) = True Then
                    DRn.Item("RA032_NOU_DT") = String.Empty
                Else
                    DRn.Item("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(DRw.Item("DNH_NOU_DT")) & String.Empty
                End If
                If IsDBNull(DRw.Item("DNH_HAT_DT")) = True Then
                    DRn.Item("RA032_HAT_DT") = String.Empty
                Else
                    DRn.Item("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(DRw.Item("DNH_HAT_DT")) & String.Empty
                End If
                ' In chain mode 3 only the rightmost three characters of the store code are kept,
                ' so "001234" becomes "234"; a shorter value is kept whole.
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        DRn.Item("RA032_MSE_CD") = Right(DRw.Item("DNH_MSE_CD"), 3)
                    Case Else
                        DRn.Item("RA032_MSE_CD") = DRw.Item("DNH_MSE_CD")
                End Select
                DRn.Item("RA032_BIN") = String.Empty
                DRn.Item("RA032_MSE_NM") = DRw.Item("DNH_MSE_NM")
                DRn.Item("RA032_DEN_KBN") = DRw.Item("DNH_DEN_KBN")
                DRn.Item("RA032_BUN_CD") = String.Empty

                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        ' In chain mode 3 the slip number keeps its last seven characters, so
                        ' "0001234567" becomes "1234567".
                        DRn.Item("RA032_DEN_NO") = Right(DRw.Item("DNH_DEN_NO"), 7)
                    Case Else
                        DRn.Item("RA032_DEN_NO") = DRw.Item("DNH_DEN_NO")
                End Select

                DRn.Item("RA032_GYO_NO") = DRs(i).Item("DNM_GYO_NO")
                DRn.Item("RA032_JAN_CD") = DRs(i).Item("DNM_JAN_CD")
                DRn.Item("RA032_SHO_CD") = DRs(i).Item("DNM_SHO_CD")
                DRn.Item("RA032_SHO_NM") = DRs(i).Item("DNM_SHO_NM")
                DRn.Item("RA032_SHO_KKK") = DRs(i).Item("DNM_SHO_KKK")
                DRn.Item("RA032_SHO_IRO") = DRs(i).Item("DNM_SHO_IRO")
                DRn.Item("RA032_SHO_SIZ") = DRs(i).Item("DNM_SHO_SIZ")
                DRn.Item("RA032_IRISU") = DRs(i).Item("DNM_IRISU")
                DRn.Item("RA032_TANI") = DRs(i).Item("DNM_TANI")
                DRn.Item("RA032_SU") = DRs(i).Item("DNM_SU")
                DRn.Item("RA032_GEN_TAN") = DRs(i).Item("DNM_GEN_TAN")
                DRn.Item("RA032_GEN_GAK") = DRs(i).Item("DNM_GEN_GAK")
                ' The SHU_KBN column is always set to 0 for new rows.
                DRn.Item("RA032_SHU_KBN") = 0

                ' Mode 2 copies extra detail and header filler values into the spare columns, and
                ' mode 3 fills TA_KBN and HTN_SU and blanks the spare columns; in every mode other
                ' than 3, TA_KBN and HTN_SU are not assigned and keep the new row's default.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        DRn.Item("RA032_HSH_CD") = DRs(i).Item("DNM_HSH_CD")       'ADD 12/02/04
                        DRn.Item("RA032_SHO_HIN") = DRs(i).Item("DNM_FIL_NUM1")
                        DRn.Item("RA032_YOBI1") = DRw.Item("DNH_GRP_CD")
                        DRn.Item("RA032_YOBI2") = DRw.Item("DNH_FIL_CHR1")
                        DRn.Item("RA032_YOBI3") = DRs(i).Item("DNM_TEI_HTN")       'ADD 12/02/04
                    Case 3
                        DRn.Item("RA032_TA_KBN") = DRw.Item("DNH_FIL_CHR4")
                        DRn.Item("RA032_HTN_SU") = DRs(i).Item("DNM_HTN_SU")
                        DRn.Item("RA032_HSH_CD") = String.Empty
                        DRn.Item("RA032_SHO_HIN") = String.Empty
                        DRn.Item("RA032_YOBI1") = String.Empty
                        DRn.Item("RA032_YOBI2") = String.Empty
                        DRn.Item("RA032_YOBI3") = String.Empty
                    Case Else
                        DRn.Item("RA032_HSH_CD") = String.Empty
                        DRn.Item("RA032_SHO_HIN") = String.Empty
                        DRn.Item("RA032_YOBI1") = String.Empty
                        DRn.Item("RA032_YOBI2") = String.Empty
                        DRn.Item("RA032_YOBI3") = String.Empty
                End Select

                ' The row is flagged 1 when either the header or the detail delete flag is
                ' nonzero, so header 0 with detail 1 gives 1; Or does not short-circuit, so both
                ' flags are always read.
                If DRw.Item("DNH_DEL_F") <> 0 Or DRs(i).Item("DNM_DEL_F") <> 0 Then
                    DRn.Item("RA032_ERR_KBN") = 1
                Else
                    DRn.Item("RA032_ERR_KBN") = 0
                End If

                intConter = intConter + 1
                ds.Tables(0).Rows.Add(DRn)
            Next
        Next

        ' True means at least one detail row was written across all headers.
        If intConter = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    '受領データDataSet  
    Public Function LP_blnDataSet_Jyuryo(ByRef ds As DataSet, ByRef dt As DataTable) As Boolean
        Dim DRw As DataRow
        Dim intConter As Integer
        Dim DRn As DataRow

        ' With no detail table, each header row gives exactly one output row, so this returns
        ' False only when dt has no rows.
        intConter = 0
        For Each DRw In dt.Rows
            ' テーブルにデータセット
            DRn = ds.Tables(0).NewRow
            DRn.Item("RA033_RCV_DT") = strReceive
            DRn.Item("RA033_TRI_CD") = DRw.Item("JRH_TRI_CD")
            DRn.Item("RA033_TRI_NM") = DRw.Item("JRH_TRI_NM")
            DRn.Item("RA033_SYA_CD") = DRw.Item("JRH_SYA_CD")
            ' Unlike the order method, a null date is stored as the number 0 rather than an empty
            ' string.
            If IsDBNull(DRw.Item("JRH_NOU_DT")) = True Then
                DRn.Item("RA033_NOU_DT") = 0
            Else
                DRn.Item("RA033_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(DRw.Item("JRH_NOU_DT")) & String.Empty
            End If
            If IsDBNull(DRw.Item("JRH_PAY_DT")) = True Then
                DRn.Item("RA033_PAY_DT") = 0
            Else
                DRn.Item("RA033_PAY_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(DRw.Item("JRH_PAY_DT")) & String.Empty
            End If
            ' These trims apply in every chain mode: store code to three characters, class code to
            ' two and slip number to seven, so "12345" becomes "345" for the store code.
            DRn.Item("RA033_MSE_CD") = Right(DRw.Item("JRH_MSE_CD"), 3)
            DRn.Item("RA033_MSE_NM") = DRw.Item("JRH_MSE_NM")
            DRn.Item("RA033_DEN_KBN") = DRw.Item("JRH_DEN_KBN")
            DRn.Item("RA033_DEN_SYU") = DRw.Item("JRH_DEN_SYU")
            DRn.Item("RA033_BUN_CD") = Right(DRw.Item("JRH_BUN_CD"), 2)
            DRn.Item("RA033_DEN_NO") = Right(DRw.Item("JRH_DEN_NO"), 7)
            DRn.Item("RA033_GEN_KEI") = DRw.Item("JRH_GEN_KEI")
            DRn.Item("RA033_SHU_KBN") = 0

            ' Only the header delete flag is checked, since there is no detail row.
            If DRw.Item("JRH_DEL_F") <> 0 Then
                DRn.Item("RA033_ERR_KBN") = 1
            Else
                DRn.Item("RA033_ERR_KBN") = 0
            End If
            intConter = intConter + 1
            ds.Tables(0).Rows.Add(DRn)
        Next

        ' Returns True for any non-empty dt.
        If intConter = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

    '返品データDataSet
    Public Function LP_blnDataSet_Henpin(ByRef ds As DataSet, ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean
        Dim DRw As DataRow
        Dim DRs() As DataRow
        Dim intConter As Integer
        Dim strSQL As String
        Dim i As Integer
        Dim DRn As DataRow

        ' Counts detail rows written, as in the order method.
        intConter = 0
        For Each DRw In dt.Rows
            ' The join uses five keys, with the return date in place of the delivery date and no
            ' branch or group code.
            strSQL = "      HPM_SYA_CD = " & LPstrEditSQL(DRw.Item("HPH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND HPM_MSE_CD = " & LPstrEditSQL(DRw.Item("HPH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND HPM_TRI_CD = " & LPstrEditSQL(DRw.Item("HPH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND HPM_HEN_DT = " & LPstrEditSQL(DRw.Item("HPH_HEN_DT"), False, False, "")
            strSQL = strSQL & " AND HPM_DEN_NO = " & LPstrEditSQL(DRw.Item("HPH_DEN_NO"), True, False, "")
            ' Detail matches are sorted by line number ascending; an empty result writes nothing
            ' for this header.
            DRs = dtt.Select(strSQL, "HPM_GYO_NO")
            For i = 0 To DRs.GetUpperBound(0)
                ' テーブルにデータセット
                DRn = ds.Tables(0).NewRow
                DRn.Item("RA034_RCV_DT") = strReceive
                DRn.Item("RA034_TRI_CD") = DRw.Item("HPH_TRI_CD")
                DRn.Item("RA034_TRI_NM") = DRw.Item("HPH_TRI_NM")
                DRn.Item("RA034_SYA_CD") = DRw.Item("HPH_SYA_CD")
                ' Null return and closing dates are stored as 0, the same convention as the
                ' receipt method.
                If IsDBNull(DRw.Item("HPH_HEN_DT")) = True Then
                    DRn.Item("RA034_HEN_DT") = 0
                Else
                    DRn.Item("RA034_HEN_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(DRw.Item("HPH_HEN_DT")) & String.Empty
                End If
                If IsDBNull(DRw.Item("HPH_SIME_DT")) = True Then
                    DRn.Item("RA034_SIME_DT") = 0
                Else
                    DRn.Item("RA034_SIME_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(DRw.Item("HPH_SIME_DT")) & String.Empty
                End If
                ' The store, class and slip codes are trimmed to three, two and seven characters
                ' regardless of chain mode.
                DRn.Item("RA034_MSE_CD") = Right(DRw.Item("HPH_MSE_CD"), 3)
                DRn.Item("RA034_MSE_NM") = DRw.Item("HPH_MSE_NM")
                DRn.Item("RA034_DEN_KBN") = DRw.Item("HPH_DEN_KBN")
                DRn.Item("RA034_BUN_CD") = Right(DRw.Item("HPH_BUN_CD"), 2)
                DRn.Item("RA034_DEN_NO") = Right(DRw.Item("HPH_DEN_NO"), 7)
                ' Null reason code and name become empty strings instead of being copied as
                ' DBNull.
                If IsDBNull(DRw.Item("HPH_RIYU_CD")) = True Then
                    DRn.Item("RA034_RIYU_CD") = String.Empty
                Else
                    DRn.Item("RA034_RIYU_CD") = DRw.Item("HPH_RIYU_CD")
                End If
                If IsDBNull(DRw.Item("HPH_RIYU_NM")) = True Then
                    DRn.Item("RA034_RIYU_NM") = String.Empty
                Else
                    DRn.Item("RA034_RIYU_NM") = DRw.Item("HPH_RIYU_NM")
                End If
                DRn.Item("RA034_GYO_NO") = DRs(i).Item("HPM_GYO_NO")
                DRn.Item("RA034_JAN_CD") = DRs(i).Item("HPM_JAN_CD")
                DRn.Item("RA034_SHO_NM") = DRs(i).Item("HPM_SHO_NM")
                DRn.Item("RA034_SHO_KKK") = DRs(i).Item("HPM_SHO_KKK")
                DRn.Item("RA034_HEN_JYURYO") = DRs(i).Item("HPM_RTN_JURYO")
                DRn.Item("RA034_HEN_SU") = DRs(i).Item("HPM_RTN_SU")
                DRn.Item("RA034_GEN_TAN") = DRs(i).Item("HPM_GEN_TAN")
                DRn.Item("RA034_BAI_TAN") = DRs(i).Item("HPM_BAI_TAN")
                DRn.Item("RA034_BAI_GAK") = DRs(i).Item("HPM_BAI_GAK")
                DRn.Item("RA034_TRI_HIN") = DRs(i).Item("HPM_TRI_HIN")
                DRn.Item("RA034_SIGN") = DRs(i).Item("HPM_SIGN")
                ' Only the amount in GEN_GAK takes the sign, so 1500 with sign "-" is stored as
                ' -1500; BAI_GAK and the quantities are copied unsigned, and any other sign value
                ' leaves the amount as it is.
                If DRs(i).Item("HPM_SIGN") = "-" Then
                    DRn.Item("RA034_GEN_GAK") = 0 - DRs(i).Item("HPM_GEN_GAK")
                Else
                    DRn.Item("RA034_GEN_GAK") = DRs(i).Item("HPM_GEN_GAK")
                End If
                DRn.Item("RA034_SHU_KBN") = 0

                ' The row is flagged 1 when either the header or the detail delete flag is
                ' nonzero; both flags are always read.
                If DRw.Item("HPH_DEL_F") <> 0 Or DRs(i).Item("HPM_DEL_F") <> 0 Then
                    DRn.Item("RA034_ERR_KBN") = 1
                Else
                    DRn.Item("RA034_ERR_KBN") = 0
                End If
                intConter = intConter + 1
                ds.Tables(0).Rows.Add(DRn)
            Next
        Next

        ' Returns True when at least one detail row was written.
        If intConter = 0 Then
            Return False
        Else
            Return True
        End If

    End Function

End Class

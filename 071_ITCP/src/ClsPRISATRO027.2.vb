' Stages header rows and their detail rows in in-memory tables, then writes them to the database
' one header at a time. LPblnSetWork takes a flat input row, reuses or appends the matching SSH
' header, always appends an SSM detail row keyed from that header, and stamps both with the same
' lngD and lngF values. LPblnUpdateDB_01 later walks every SSH header in the data set and reads
' its DSH_SSG_KBN from ITTDSH for rounding. It then regroups the details that share the header's
' key and SSH_FIL_NUM5, runs the statements built by the LPstrSQL helpers through ITZ99Z.p_ITZ09D,
' and updates the header last. Option Strict Off lets the Object comparisons and IIf arithmetic
' below bind late.
Option Strict Off
Option Explicit On
Imports ITZP
Partial Public Class ClsPRISATRO027

    ''' <summary>
    ''' Always returns True. drInput must have a column for every column name of dtSSH and dtSSM,
    ''' because each copy loop reads drInput by the target table's column names.
    ''' </summary>
    Private Function LPblnSetWork( _
                            ByRef drInput As System.Data.DataRow, _
                            ByRef dtSSH As System.Data.DataTable, _
                            ByRef dtSSM As System.Data.DataTable, _
                            ByVal lngD As Long, _
                            ByVal lngF As Long) As Boolean

        Dim strKey As String
        Dim drSSH() As System.Data.DataRow
        Dim drSet, drSetS As System.Data.DataRow
        Dim dcColD As System.Data.DataColumn

        ' Builds a DataTable.Select filter on nine header key fields. SSH_NOU_DT is the only key
        ' passed with False as the second LPstrEditSQL argument, and the only key defaulted to a
        ' number below.
        strKey = "      SSH_SYA_CD = " & LPstrEditSQL(drInput.Item("SSH_SYA_CD"), True, False, "")
        strKey = strKey _
            & " AND SSH_BST_CD = " & LPstrEditSQL(drInput.Item("SSH_BST_CD"), True, False, "")
        strKey = strKey _
            & " AND SSH_MSE_CD = " & LPstrEditSQL(drInput.Item("SSH_MSE_CD"), True, False, "")
        strKey = strKey _
            & " AND SSH_TRI_CD = " & LPstrEditSQL(drInput.Item("SSH_TRI_CD"), True, False, "")
        strKey = strKey _
            & " AND SSH_SEI_CD = " & LPstrEditSQL(drInput.Item("SSH_SEI_CD"), True, False, "")
        strKey = strKey _
            & " AND SSH_NOU_DT = " & LPstrEditSQL(drInput.Item("SSH_NOU_DT"), False, False, "")
        strKey = strKey _
            & " AND SSH_DEN_NO = " & LPstrEditSQL(drInput.Item("SSH_DEN_NO"), True, False, "")
        strKey = strKey _
            & " AND SSH_REN_NO = " & LPstrEditSQL(drInput.Item("SSH_REN_NO"), True, False, "")
        strKey = strKey _
            & " AND SSH_DAT_KBN = " & LPstrEditSQL(drInput.Item("SSH_DAT_KBN"), True, False, "")

        '    Search SSH
        drSSH = dtSSH.Select(strKey)
        ' When mHantei is 1, a new header row is appended whatever the search found. Otherwise the
        ' first match is reused, so that path relies on the filter matching at least one row.
        If mHantei = 1 Then
            drSet = dtSSH.NewRow
            dtSSH.Rows.Add(drSet)

            '   Set Old Data For Update
            For Each dcColD In dtSSH.Columns
                ' Only non-null input values are copied, so columns the input leaves null keep the
                ' new row's defaults.
                If Not IsDBNull(drInput.Item(dcColD.ColumnName)) Then
                    drSet.Item(dcColD.ColumnName) = drInput.Item(dcColD.ColumnName)
                End If
            Next
        Else
            drSet = drSSH(0)
        End If

        'Support Row and Ref Row
        If IsDBNull(drSet.Item("SSH_SYA_CD")) Then drSet.Item("SSH_SYA_CD") = String.Empty
        If IsDBNull(drSet.Item("SSH_BST_CD")) Then drSet.Item("SSH_BST_CD") = String.Empty
        If IsDBNull(drSet.Item("SSH_MSE_CD")) Then drSet.Item("SSH_MSE_CD") = String.Empty
        If IsDBNull(drSet.Item("SSH_TRI_CD")) Then drSet.Item("SSH_TRI_CD") = String.Empty
        If IsDBNull(drSet.Item("SSH_SEI_CD")) Then drSet.Item("SSH_SEI_CD") = String.Empty
        If IsDBNull(drSet.Item("SSH_NOU_DT")) Then drSet.Item("SSH_NOU_DT") = 0
        If IsDBNull(drSet.Item("SSH_DEN_NO")) Then drSet.Item("SSH_DEN_NO") = String.Empty
        If IsDBNull(drSet.Item("SSH_REN_NO")) Then drSet.Item("SSH_REN_NO") = String.Empty
        ' LPblnUpdateDB_01 later selects this header's details by matching SSM_FIL_NUM5 to this
        ' SSH_FIL_NUM5 value.
        drSet.Item("SSH_FIL_NUM5") = lngD
        drSet.Item("SSH_UPD_KBN") = lngF

        'Set new Row
        drSetS = dtSSM.NewRow
        ' A detail row is appended on every call, even when the header was reused, so a header
        ' gathers one detail per input row.
        dtSSM.Rows.Add(drSetS)

        '   Set Old Data For Update
        For Each dcColD In dtSSM.Columns
            If Not IsDBNull(drInput.Item(dcColD.ColumnName)) Then
                drSetS.Item(dcColD.ColumnName) = drInput.Item(dcColD.ColumnName)
            End If
        Next

        'Set Row Key
        drSetS.Item("SSM_SYA_CD") = drSet.Item("SSH_SYA_CD")
        ' Keys are taken from the header rather than the input, so the defaults filled above reach
        ' the detail as well and the later per-header Select can match it.
        drSetS.Item("SSM_BST_CD") = drSet.Item("SSH_BST_CD")
        drSetS.Item("SSM_MSE_CD") = drSet.Item("SSH_MSE_CD")
        drSetS.Item("SSM_TRI_CD") = drSet.Item("SSH_TRI_CD")
        drSetS.Item("SSM_SEI_CD") = drSet.Item("SSH_SEI_CD")
        drSetS.Item("SSM_NOU_DT") = drSet.Item("SSH_NOU_DT")
        drSetS.Item("SSM_DEN_NO") = drSet.Item("SSH_DEN_NO")
        drSetS.Item("SSM_REN_NO") = drSet.Item("SSH_REN_NO")

        'Set Relation and Control 
        drSetS.Item("SSM_FIL_NUM5") = lngD
        drSetS.Item("SSM_UPD_KBN") = lngF

        Return True
    End Function

    ''' <summary>
    ''' Returns False as soon as a header has no DSH_SSG_KBN or any statement fails, and the
    ''' remaining headers are left unprocessed. Statements already executed are not undone in this
    ''' method.
    ''' </summary>
    Public Function LPblnUpdateDB_01(ByRef dsTemp As System.Data.DataSet) As Boolean
        Dim drSSH As System.Data.DataRow

        For Each drSSH In dsTemp.Tables(c_STROKSSH).Rows
            Dim drSSM() As System.Data.DataRow
            Dim intI, intJ As Integer
            ' The initializer runs again on each pass, so the query restarts from SELECT even
            ' though strSQL is reused below as a row filter and for statements.
            Dim strSQL As String = "SELECT "
            Dim strSort, strSSGKbn As String
            Dim dblSu, dblHtnSu, dblGenGak, dblBaiGak As Double
            Dim intSeiDt, intShoDt, intSeiGyo As Integer

            strSQL &= "    DSH_SSG_KBN "
            strSQL &= "FROM "
            strSQL &= "    ITTDSH "
            strSQL &= "WHERE "
            strSQL = strSQL & "    DSH_SYA_CD = " & LPstrEditSQL(drSSH.Item("SSH_SYA_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_BST_CD = " & LPstrEditSQL(drSSH.Item("SSH_BST_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_MSE_CD = " & LPstrEditSQL(drSSH.Item("SSH_MSE_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_SEI_CD = " & LPstrEditSQL(drSSH.Item("SSH_SEI_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_TRI_CD = " & LPstrEditSQL(drSSH.Item("SSH_TRI_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_NOU_DT = " & LPstrEditSQL(drSSH.Item("SSH_NOU_DT"), False, False, "")
            strSQL = strSQL & "AND DSH_DEN_NO = " & LPstrEditSQL(drSSH.Item("SSH_DEN_NO"), True, False, "")
            strSQL = strSQL & "AND DSH_REN_NO = " & LPstrEditSQL(drSSH.Item("SSH_REN_NO"), True, False, "")

            With ITZ99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, strSQL)
                Try
                    ' Only the first result row is read. A missing row and a null value both leave
                    ' strSSGKbn as Nothing.
                    If .p_oleRdr.Read() AndAlso Not IsDBNull(.p_oleRdr(0)) Then
                        strSSGKbn = CStr(.p_oleRdr(0))
                    Else
                        strSSGKbn = Nothing
                    End If
                Finally
                    ' The Finally closes the shared p_oleRdr even when Read throws.
                    .p_oleRdr.Close()
                End Try
            End With

            If strSSGKbn Is Nothing Then
                Return False
            End If

            ' strSQL now becomes a Select filter on the detail table: the header's key plus
            ' SSM_FIL_NUM5, which ties the details to the lngD stamped by LPblnSetWork.
            strSQL = "      SSM_SYA_CD = " & LPstrEditSQL(drSSH.Item("SSH_SYA_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_BST_CD = " & LPstrEditSQL(drSSH.Item("SSH_BST_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_MSE_CD = " & LPstrEditSQL(drSSH.Item("SSH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_SEI_CD = " & LPstrEditSQL(drSSH.Item("SSH_SEI_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_TRI_CD = " & LPstrEditSQL(drSSH.Item("SSH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_NOU_DT = " & LPstrEditSQL(drSSH.Item("SSH_NOU_DT"), False, False, "")
            strSQL = strSQL & " AND SSM_DEN_NO = " & LPstrEditSQL(drSSH.Item("SSH_DEN_NO"), True, False, "")
            strSQL = strSQL & " AND SSM_REN_NO = " & LPstrEditSQL(drSSH.Item("SSH_REN_NO"), True, False, "")
            strSQL = strSQL & " AND SSM_FIL_NUM5 = " & LPstrEditSQL(drSSH.Item("SSH_FIL_NUM5"), False, False, "")
            ' Within one SSM_GYO_NO, SSM_SEI_GYO descends, so a group's rows arrive as, for
            ' example, 3, 2, 1, and the row with 1 comes last and closes the group.
            strSort = "SSM_FIL_NUM5, SSM_DEN_NO, SSM_GYO_NO, SSM_SEI_GYO DESC"
            drSSM = dsTemp.Tables(c_STROKSSM).Select(strSQL, strSort)

            ' intI is also moved forward inside the body when a group is consumed, so the bound is
            ' checked against the moved index.
            For intI = 0 To drSSM.GetUpperBound(0)
                dblSu = 0
                dblHtnSu = 0
                dblGenGak = 0
                dblBaiGak = 0
                intSeiDt = 0
                intShoDt = 0
                intSeiGyo = 0

                ' SSM_SEI_GYO 1 at the loop position means a single-row line. Its amounts are
                ' recomputed from unit prices unless SSH_ROT_KBN is 3, and its SSM_SEI_GYO is
                ' reset to 0.
                If CInt(drSSM(intI).Item("SSM_SEI_GYO")) = 1 Then
                    dblSu = CDbl(IIf(IsDBNull(drSSM(intI).Item("SSM_SU")), 0, drSSM(intI).Item("SSM_SU")))
                    dblHtnSu = CDbl(IIf(IsDBNull(drSSM(intI).Item("SSM_HTN_SU")), 0, drSSM(intI).Item("SSM_HTN_SU")))
                    If drSSH.Item("SSH_ROT_KBN") = 3 Then
                        dblGenGak = CDbl(drSSM(intI).Item("SSM_GEN_GAK"))
                    Else
                        dblGenGak = CDbl(IIf(IsDBNull(drSSM(intI).Item("SSM_SU")), 0, drSSM(intI).Item("SSM_SU")) _
                                  * IIf(IsDBNull(drSSM(intI).Item("SSM_GEN_TAN")), 0, drSSM(intI).Item("SSM_GEN_TAN")))
                    End If
                    If drSSH.Item("SSH_ROT_KBN") = 3 Then
                        dblBaiGak = CDbl(drSSM(intI).Item("SSM_BAI_GAK"))
                    Else
                        ' SSM_BAN_SU of 0 is treated as 1. For example, SU 2, BAI_TAN 300 and
                        ' BAN_SU 0 give 600.
                        dblBaiGak = CDbl(IIf(IsDBNull(drSSM(intI).Item("SSM_SU")), 0, drSSM(intI).Item("SSM_SU")) _
                                  * IIf(IsDBNull(drSSM(intI).Item("SSM_BAI_TAN")), 0, drSSM(intI).Item("SSM_BAI_TAN")) _
                                  / IIf(drSSM(intI).Item("SSM_BAN_SU") = 0, 1, drSSM(intI).Item("SSM_BAN_SU")))
                    End If
                    intSeiDt = CInt(IIf(IsDBNull(drSSM(intI).Item("SSM_SEI_DT")), 0, drSSM(intI).Item("SSM_SEI_DT")))
                    intShoDt = CInt(IIf(IsDBNull(drSSM(intI).Item("SSM_SHO_DT")), 0, drSSM(intI).Item("SSM_SHO_DT")))
                    intSeiGyo = 0
                Else
                    ' A group starts here: one delete built from its first row comes before an
                    ' insert for each of its rows.
                    strSQL = LPstrSQLDSSDel_01(drSSM(intI))
                    If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                        Return False
                    End If

                    ' Sums from the first row through the row with SSM_SEI_GYO 1. Amounts here are
                    ' always SU times unit price, whatever SSH_ROT_KBN holds. For example, SU 2 ×
                    ' GEN_TAN 100 plus SU 3 × GEN_TAN 50 gives 350.
                    For intJ = intI To drSSM.GetUpperBound(0)
                        dblSu = dblSu + IIf(IsDBNull(drSSM(intJ).Item("SSM_SU")), 0, drSSM(intJ).Item("SSM_SU"))
                        dblHtnSu = dblHtnSu + IIf(IsDBNull(drSSM(intJ).Item("SSM_HTN_SU")), 0, drSSM(intJ).Item("SSM_HTN_SU"))
                        dblGenGak = dblGenGak + IIf(IsDBNull(drSSM(intJ).Item("SSM_SU")), 0, drSSM(intJ).Item("SSM_SU")) _
                                  * IIf(IsDBNull(drSSM(intJ).Item("SSM_GEN_TAN")), 0, drSSM(intJ).Item("SSM_GEN_TAN"))
                        dblBaiGak = dblBaiGak + IIf(IsDBNull(drSSM(intJ).Item("SSM_SU")), 0, drSSM(intJ).Item("SSM_SU")) _
                                  * IIf(IsDBNull(drSSM(intJ).Item("SSM_BAI_TAN")), 0, drSSM(intJ).Item("SSM_BAI_TAN")) _
                                  / IIf(drSSM(intJ).Item("SSM_BAN_SU") = 0, 1, drSSM(intJ).Item("SSM_BAN_SU"))

                        ' Keeps the earliest non-null date, treating 0 as unset. If every row is
                        ' null, the result stays 0.
                        If Not IsDBNull(drSSM(intJ).Item("SSM_SEI_DT")) AndAlso (intSeiDt = 0 Or intSeiDt > drSSM(intJ).Item("SSM_SEI_DT")) Then
                            intSeiDt = CInt(drSSM(intJ).Item("SSM_SEI_DT"))
                        End If
                        If Not IsDBNull(drSSM(intJ).Item("SSM_SHO_DT")) AndAlso (intShoDt = 0 Or intShoDt > drSSM(intJ).Item("SSM_SHO_DT")) Then
                            intShoDt = CInt(drSSM(intJ).Item("SSM_SHO_DT"))
                        End If

                        strSQL = LPstrSQLDSSIns_01(drSSM(intJ))
                        If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                            Return False
                        End If

                        ' The total records the largest SSM_SEI_GYO seen, for example 3 for rows
                        ' 3, 2, 1. The loop stops on the row holding 1, including that row.
                        If CInt(drSSM(intJ).Item("SSM_SEI_GYO")) > intSeiGyo Then
                            intSeiGyo = CInt(drSSM(intJ).Item("SSM_SEI_GYO"))
                        End If
                        If CInt(drSSM(intJ).Item("SSM_SEI_GYO")) = 1 Then
                            Exit For
                        End If
                    Next
                    ' Moves to the closing row, or the last row when the group has none, so the
                    ' totals land on it and the Next continues after the group.
                    intI = Math.Min(intJ, drSSM.GetUpperBound(0))
                End If

                ' Totals overwrite the row at intI, which is either the single row itself or the
                ' group's closing row. The group's earlier rows keep their own values.
                drSSM(intI).Item("SSM_SU") = dblSu
                drSSM(intI).Item("SSM_HTN_SU") = dblHtnSu
                ' The cost amount is always rounded with the fixed argument "1". The selling
                ' amount is rounded with the header's DSH_SSG_KBN.
                drSSM(intI).Item("SSM_GEN_GAK") = GetRoundValue("1", dblGenGak)
                drSSM(intI).Item("SSM_BAI_GAK") = GetRoundValue(strSSGKbn, dblBaiGak)
                drSSM(intI).Item("SSM_SEI_DT") = intSeiDt
                drSSM(intI).Item("SSM_SHO_DT") = intShoDt
                drSSM(intI).Item("SSM_SEI_GYO") = intSeiGyo

                ' Each row at intI gets an update statement, issued after any delete and inserts
                ' for its group.
                strSQL = LPstrSQLDSMUpd_01(drSSM(intI))
                If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                    Return False
                End If
            Next

            ' The header is updated only after all of its details succeeded.
            strSQL = LPstrSQLDSHUpd_01(drSSH)
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                Return False
            End If
        Next

        Return True
    End Function

End Class

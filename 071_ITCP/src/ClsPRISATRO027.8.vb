' Rewrites the stock-issue details for each updated header row, using the in-memory tables in
' dsTemp as the source. For each row of c_STROKSSH_UPD it reads DSH_SSG_KBN from ITTDSH, which
' sets how the sales amount is rounded, and then selects the matching rows of c_STROKSSM_UPD.
' Those rows form groups of lines that end at a row whose SSM_SEI_GYO is 1. For each group the
' ITTSSS rows are deleted and inserted again, and the totals go onto the closing row, which is
' written back with LPstrSQLSSMUpd_03. Each header is then written back with LPstrSQLSSHUpd_03.
' Any failed lookup or statement returns False at once, and the remaining rows are skipped.
Imports ITBP.ClsITB03Z
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ99Z
Imports ITYP.ClsITY020

Partial Public Class ClsPRISATRO027

    'Constクラス宣言

    '****************************************
    '*　@since       2009.11.12
    '*　@version     1.00
    '*
    '*　@return      TRUE: 正常　@FALSE:異常終了
    '****************************************
    '更新処理（出庫処理済の修正）　リトリガーブル
    Public Function LPblnUpdateDB_03(ByRef dsTemp As DataSet) As Boolean
        Dim drOrigin As DataRow
        Dim cnt_iSSS, i_iSSS As Integer
        Dim strSSSKey As String
        Dim drSSS() As DataRow
        'sss用
        Dim dblSUM_SU As Double
        ' Running totals for the current group. Every detail row handled adds to them, and they
        ' are reset before each new group starts.
        Dim dblSUM_HTN_SU As Double
        Dim dblSUM_KIN_GEN As Double
        Dim dblSUM_KIN_BAI As Double
        ' Despite the name, this ends up holding the smallest non-zero SSM_SEI_DT in the group,
        ' because 0 stands for "not set yet". intMaxSyoDT does the same for SSM_SHO_DT.
        Dim intMaxSeiDT As Integer
        Dim intMaxSyoDT As Integer
        ' Highest SSM_SEI_GYO seen in the group. It is written to the closing row, and it stays 0
        ' for a single-row line.
        Dim shtSSSMaxLine As Integer

        ' Each header row is handled completely, details first and then the header update, before
        ' the next header is read.
        For Each drOrigin In dsTemp.Tables(c_STROKSSH_UPD).Rows
            '新バージョン対応 Start
            Dim strSQL As String
            Dim strDenKbn As String
            ' The header's full key is used to look up the row's kind in ITTDSH. That value later
            ' decides how SSM_BAI_GAK is rounded.
            strSQL = "SELECT "
            strSQL = strSQL & "    DSH_SSG_KBN "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & "    ITTDSH "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & "    DSH_SYA_CD = " & LPstrEditSQL(drOrigin("SSH_SYA_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_BST_CD = " & LPstrEditSQL(drOrigin("SSH_BST_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_MSE_CD = " & LPstrEditSQL(drOrigin("SSH_MSE_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_SEI_CD = " & LPstrEditSQL(drOrigin("SSH_SEI_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_TRI_CD = " & LPstrEditSQL(drOrigin("SSH_TRI_CD"), True, False, "")
            strSQL = strSQL & "AND DSH_NOU_DT = " & LPstrEditSQL(drOrigin("SSH_NOU_DT"), False, False, "")
            strSQL = strSQL & "AND DSH_DEN_NO = " & LPstrEditSQL(drOrigin("SSH_DEN_NO"), True, False, "")
            strSQL = strSQL & "AND DSH_REN_NO = " & LPstrEditSQL(drOrigin("SSH_REN_NO"), True, False, "")
            With ITZ99Z.p_ITZ09D
                .OpenReader(.p_oleRdr, strSQL)
                ' Only the first returned row is read. Both "no row" and a NULL value leave
                ' strDenKbn as Nothing.
                If .p_oleRdr.Read() AndAlso Not IsDBNull(.p_oleRdr.Item(0)) Then
                    strDenKbn = .p_oleRdr.Item(0)
                Else
                    strDenKbn = Nothing
                End If
                ' The reader is closed here, so the same p_ITZ09D object is free for the Execute
                ' calls below and for the next OpenReader.
                .p_oleRdr.Close()
            End With
            ' A header with no kind found stops the whole update with False. Statements already
            ' run for earlier headers have been executed by then.
            If strDenKbn Is Nothing Then
                Return False
            End If
            '新バージョン対応 End

            strSQL = "      SSM_SYA_CD = " & LPstrEditSQL(drOrigin("SSH_SYA_CD"), True, False, "")
            ' This string is a DataTable.Select filter over dsTemp and is not sent to the
            ' database. Besides the header key it also matches SSH_FIL_NUM5.
            strSQL = strSQL & " AND SSM_BST_CD = " & LPstrEditSQL(drOrigin("SSH_BST_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_MSE_CD = " & LPstrEditSQL(drOrigin("SSH_MSE_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_SEI_CD = " & LPstrEditSQL(drOrigin("SSH_SEI_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_TRI_CD = " & LPstrEditSQL(drOrigin("SSH_TRI_CD"), True, False, "")
            strSQL = strSQL & " AND SSM_NOU_DT = " & LPstrEditSQL(drOrigin("SSH_NOU_DT"), False, False, "")
            strSQL = strSQL & " AND SSM_DEN_NO = " & LPstrEditSQL(drOrigin("SSH_DEN_NO"), True, False, "")
            strSQL = strSQL & " AND SSM_REN_NO = " & LPstrEditSQL(drOrigin("SSH_REN_NO"), True, False, "")
            strSQL = strSQL & " AND SSM_FIL_NUM5 = " & LPstrEditSQL(drOrigin("SSH_FIL_NUM5"), False, False, "")
            ' Within one SSM_GYO_NO, the descending SSM_SEI_GYO order puts the rows of a group as,
            ' for example, 3, 2, 1. The inner loops therefore meet the closing row, the one with
            ' 1, last.
            strSSSKey = "SSM_FIL_NUM5, SSM_DEN_NO, SSM_GYO_NO, SSM_SEI_GYO DESC"
            ' When no detail rows match, Select returns an empty array. GetUpperBound then gives
            ' -1, the loop below is skipped, and only the header is updated.
            drSSS = dsTemp.Tables(c_STROKSSM_UPD).Select(strSQL, strSSSKey)

            '一旦OrderDetailを消す
            For cnt_iSSS = 0 To drSSS.GetUpperBound(0)
                ' The totals are reset at the start of each group, so sums never carry over from
                ' one group to the next.
                dblSUM_SU = 0
                dblSUM_HTN_SU = 0
                dblSUM_KIN_GEN = 0
                dblSUM_KIN_BAI = 0
                intMaxSeiDT = 0
                intMaxSyoDT = 0
                shtSSSMaxLine = 0

                '正があるパターン
                If drSSS(cnt_iSSS)("SSM_SEI_DT") = 99999999 Then

                    ' The ITTSSS rows for this line number are deleted before the group's rows are
                    ' inserted again. Without this, running the update again would leave duplicate
                    ' rows.
                    strSQL = LPstrSQLSSSDel_03(drSSS(cnt_iSSS))
                    If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                        Return False
                    End If
                    ' Sums the group from its first row up to and including the row with
                    ' SSM_SEI_GYO = 1. If no such row exists, it runs to the end of the array.
                    For i_iSSS = cnt_iSSS To drSSS.GetUpperBound(0)
                        '集計処理
                        dblSUM_SU = dblSUM_SU + IIf(IsDBNull(drSSS(i_iSSS)("SSM_SU")), 0, drSSS(i_iSSS)("SSM_SU"))
                        dblSUM_HTN_SU = dblSUM_HTN_SU + IIf(IsDBNull(drSSS(i_iSSS)("SSM_HTN_SU")), 0, drSSS(i_iSSS)("SSM_HTN_SU"))
                        dblSUM_KIN_GEN = dblSUM_KIN_GEN + _
                                       (IIf(IsDBNull(drSSS(i_iSSS)("SSM_SU")), 0, drSSS(i_iSSS)("SSM_SU")) * _
                                        IIf(IsDBNull(drSSS(i_iSSS)("SSM_GEN_TAN")), 0, drSSS(i_iSSS)("SSM_GEN_TAN")))
                        ' The unit price is divided by SSM_BAN_SU, and 0 counts as 1. For example,
                        ' SU 10 with BAI_TAN 300 adds 3000 when BAN_SU is 0, and 750 when BAN_SU
                        ' is 4.
                        dblSUM_KIN_BAI = dblSUM_KIN_BAI + _
                                       (IIf(IsDBNull(drSSS(i_iSSS)("SSM_SU")), 0, drSSS(i_iSSS)("SSM_SU")) * _
                                        IIf(IsDBNull(drSSS(i_iSSS)("SSM_BAI_TAN")), 0, drSSS(i_iSSS)("SSM_BAI_TAN")) / _
                                        IIf(drSSS(i_iSSS)("SSM_BAN_SU") = 0, 1, drSSS(i_iSSS)("SSM_BAN_SU")))
                        If Not IsDBNull(drSSS(i_iSSS)("SSM_SEI_DT")) Then
                            ' Keeps the smallest value that is not 0. A first row carrying
                            ' 99999999 is replaced by any later row with a smaller date, and rows
                            ' with NULL are ignored.
                            If intMaxSeiDT = 0 Or intMaxSeiDT > drSSS(i_iSSS)("SSM_SEI_DT") Then
                                intMaxSeiDT = drSSS(i_iSSS)("SSM_SEI_DT")
                            End If
                        End If
                        If Not IsDBNull(drSSS(i_iSSS)("SSM_SHO_DT")) Then
                            If intMaxSyoDT = 0 Or intMaxSyoDT > drSSS(i_iSSS)("SSM_SHO_DT") Then
                                intMaxSyoDT = drSSS(i_iSSS)("SSM_SHO_DT")
                            End If
                        End If

                        ' Every row of the group is inserted into ITTSSS again, including the
                        ' closing row, using its values before the totals overwrite them.
                        strSQL = LPstrSQLSSSIns_03(drSSS(i_iSSS))
                        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                            Return False
                        End If
                        ' CInt is needed because the column value is an Object. The largest
                        ' SSM_SEI_GYO in the group becomes the closing row's new SSM_SEI_GYO.
                        If CInt(drSSS(i_iSSS)("SSM_SEI_GYO")) > shtSSSMaxLine Then
                            shtSSSMaxLine = CInt(drSSS(i_iSSS)("SSM_SEI_GYO"))
                        End If
                        '//終わりフラグがあればループを終了
                        If CInt(drSSS(i_iSSS)("SSM_SEI_GYO")) = 1 Then
                            Exit For
                        End If
                    Next i_iSSS
                    ' This jumps the outer index to the row where the inner loop stopped, or to the
                    ' last row when the group has no closing row. That row receives the group totals,
                    ' and the outer Next then moves past the whole group.
                    cnt_iSSS = Math.Min(i_iSSS, drSSS.GetUpperBound(0))
                    '正がないパターン
                Else
                    ' Reached when SSM_SEI_DT is not 99999999. A row with SSM_SEI_GYO 1 or 0 is a
                    ' line on its own: its totals come from the row alone, and ITTSSS is not
                    ' touched.
                    If CInt(drSSS(cnt_iSSS)("SSM_SEI_GYO")) = 1 Or CInt(drSSS(cnt_iSSS)("SSM_SEI_GYO")) = 0 Then
                        dblSUM_SU = IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_SU")), 0, drSSS(cnt_iSSS)("SSM_SU"))
                        dblSUM_HTN_SU = IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_HTN_SU")), 0, drSSS(cnt_iSSS)("SSM_HTN_SU"))
                        ' With SSH_ROT_KBN = 3, the stored amounts SSM_GEN_GAK and SSM_BAI_GAK are
                        ' kept as they are. In every other case they are worked out again from
                        ' quantity times unit price.
                        If drOrigin("SSH_ROT_KBN") = 3 Then
                            dblSUM_KIN_GEN = drSSS(cnt_iSSS)("SSM_GEN_GAK")
                        Else
                            dblSUM_KIN_GEN = (IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_SU")), 0, drSSS(cnt_iSSS)("SSM_SU")) * _
                                                IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_GEN_TAN")), 0, drSSS(cnt_iSSS)("SSM_GEN_TAN")))
                        End If
                        If drOrigin("SSH_ROT_KBN") = 3 Then
                            dblSUM_KIN_BAI = drSSS(cnt_iSSS)("SSM_BAI_GAK")
                        Else
                            dblSUM_KIN_BAI = (IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_SU")), 0, drSSS(cnt_iSSS)("SSM_SU")) * _
                                               IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_BAI_TAN")), 0, drSSS(cnt_iSSS)("SSM_BAI_TAN")) / _
                                               IIf(drSSS(cnt_iSSS)("SSM_BAN_SU") = 0, 1, drSSS(cnt_iSSS)("SSM_BAN_SU")))
                        End If
                        ' Here NULL dates become 0 directly, unlike the grouped path, which skips
                        ' NULL dates.
                        intMaxSeiDT = IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_SEI_DT")), 0, drSSS(cnt_iSSS)("SSM_SEI_DT"))
                        intMaxSyoDT = IIf(IsDBNull(drSSS(cnt_iSSS)("SSM_SHO_DT")), 0, drSSS(cnt_iSSS)("SSM_SHO_DT"))
                        shtSSSMaxLine = 0

                    Else
                        '一旦OrderDeatilを消す
                        strSQL = LPstrSQLSSSDel_03(drSSS(cnt_iSSS))
                        ' A row with SSM_SEI_GYO above 1 starts a group. It is handled exactly as
                        ' in the 99999999 branch: delete, re-insert, sum and jump.
                        If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                            Return False
                        End If
                        ' The same summing loop as above. It stops at the row with SSM_SEI_GYO = 1
                        ' or at the last row.
                        For i_iSSS = cnt_iSSS To drSSS.GetUpperBound(0)
                            '集計処理
                            dblSUM_SU = dblSUM_SU + IIf(IsDBNull(drSSS(i_iSSS)("SSM_SU")), 0, drSSS(i_iSSS)("SSM_SU"))
                            dblSUM_HTN_SU = dblSUM_HTN_SU + IIf(IsDBNull(drSSS(i_iSSS)("SSM_HTN_SU")), 0, drSSS(i_iSSS)("SSM_HTN_SU"))
                            dblSUM_KIN_GEN = dblSUM_KIN_GEN + _
                                           (IIf(IsDBNull(drSSS(i_iSSS)("SSM_SU")), 0, drSSS(i_iSSS)("SSM_SU")) * _
                                            IIf(IsDBNull(drSSS(i_iSSS)("SSM_GEN_TAN")), 0, drSSS(i_iSSS)("SSM_GEN_TAN")))
                            dblSUM_KIN_BAI = dblSUM_KIN_BAI + _
                                           (IIf(IsDBNull(drSSS(i_iSSS)("SSM_SU")), 0, drSSS(i_iSSS)("SSM_SU")) * _
                                            IIf(IsDBNull(drSSS(i_iSSS)("SSM_BAI_TAN")), 0, drSSS(i_iSSS)("SSM_BAI_TAN")) / _
                                            IIf(drSSS(i_iSSS)("SSM_BAN_SU") = 0, 1, drSSS(i_iSSS)("SSM_BAN_SU")))
                            If Not IsDBNull(drSSS(i_iSSS)("SSM_SEI_DT")) Then
                                If intMaxSeiDT = 0 Or intMaxSeiDT > drSSS(i_iSSS)("SSM_SEI_DT") Then
                                    intMaxSeiDT = drSSS(i_iSSS)("SSM_SEI_DT")
                                End If
                            End If
                            If Not IsDBNull(drSSS(i_iSSS)("SSM_SHO_DT")) Then
                                If intMaxSyoDT = 0 Or intMaxSyoDT > drSSS(i_iSSS)("SSM_SHO_DT") Then
                                    intMaxSyoDT = drSSS(i_iSSS)("SSM_SHO_DT")
                                End If
                            End If

                            strSQL = LPstrSQLSSSIns_03(drSSS(i_iSSS))
                            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                                Return False
                            End If
                            If CInt(drSSS(i_iSSS)("SSM_SEI_GYO")) > shtSSSMaxLine Then
                                shtSSSMaxLine = CInt(drSSS(i_iSSS)("SSM_SEI_GYO"))
                            End If
                            '//終わりフラグがあればループを終了
                            If CInt(drSSS(i_iSSS)("SSM_SEI_GYO")) = 1 Then
                                Exit For
                            End If
                        Next i_iSSS
                        ' As in the first branch, this moves the outer index to the group's
                        ' closing row, so the totals land on that row.
                        cnt_iSSS = Math.Min(i_iSSS, drSSS.GetUpperBound(0))
                    End If
                End If
                ' The totals overwrite the DataRow at cnt_iSSS in dsTemp itself. That row is the
                ' closing row of a group, or the single row itself.
                drSSS(cnt_iSSS)("SSM_SU") = dblSUM_SU
                drSSS(cnt_iSSS)("SSM_HTN_SU") = dblSUM_HTN_SU
                ' The cost amount is always rounded with kind "1". The sales amount is rounded
                ' with the kind read from ITTDSH for this header.
                drSSS(cnt_iSSS)("SSM_GEN_GAK") = GetRoundValue("1", dblSUM_KIN_GEN)
                drSSS(cnt_iSSS)("SSM_BAI_GAK") = GetRoundValue(strDenKbn, dblSUM_KIN_BAI)
                drSSS(cnt_iSSS)("SSM_SEI_DT") = intMaxSeiDT
                drSSS(cnt_iSSS)("SSM_SHO_DT") = intMaxSyoDT
                ' A grouped closing row takes the group's highest line count. For example, a group
                ' of 3, 2, 1 stores 3, and a single-row line stores 0.
                drSSS(cnt_iSSS)("SSM_SEI_GYO") = shtSSSMaxLine
                ' Only the closing or single row is written back to SSM. The other rows of a group
                ' exist afterwards only as their ITTSSS copies.
                strSQL = LPstrSQLSSMUpd_03(drSSS(cnt_iSSS))
                If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                    Return False
                End If
            Next cnt_iSSS
            'for parent record update
            strSQL = LPstrSQLSSHUpd_03(drOrigin)
            ' The header is updated only after all of its detail groups have been written without
            ' error.
            If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
                Return False
            End If
        Next

        '終わりにtrueを返す
        Return True

    End Function

    '新バージョン対応 Start
    Private Function LPstrSQLSSSDel_03(ByRef drOrigin As DataRow) As String

        Dim strReturn As String
        Const CR As String = vbCrLf

        '削除処理
        strReturn = "DELETE * FROM ITTSSS " & CR
        ' Builds the DELETE for ITTSSS from a detail row's SSM_ columns, with each condition on
        ' its own line joined by vbCrLf. The second argument of LPstrEditSQL is False for the date
        ' and line-number columns and True for the code columns, the same pattern as the ITTDSH
        ' lookup.
        strReturn = strReturn & "WHERE SSS_SYA_CD = " & LPstrEditSQL(drOrigin("SSM_SYA_CD"), True, False, "")
        strReturn = strReturn & CR & "AND   SSS_BST_CD = " & LPstrEditSQL(drOrigin("SSM_BST_CD"), True, False, "")
        strReturn = strReturn & CR & "AND   SSS_MSE_CD = " & LPstrEditSQL(drOrigin("SSM_MSE_CD"), True, False, "")
        strReturn = strReturn & CR & "AND   SSS_SEI_CD = " & LPstrEditSQL(drOrigin("SSM_SEI_CD"), True, False, "")
        strReturn = strReturn & CR & "AND   SSS_TRI_CD = " & LPstrEditSQL(drOrigin("SSM_TRI_CD"), True, False, "")
        strReturn = strReturn & CR & "AND   SSS_NOU_DT = " & LPstrEditSQL(drOrigin("SSM_NOU_DT"), False, False, "")
        strReturn = strReturn & CR & "AND   SSS_DEN_NO = " & LPstrEditSQL(drOrigin("SSM_DEN_NO"), True, False, "")
        strReturn = strReturn & CR & "AND   SSS_REN_NO = " & LPstrEditSQL(drOrigin("SSM_REN_NO"), True, False, "")
        ' SSS_GYO_NO limits the delete to one line number of the slip, so the other lines of the
        ' same slip keep their ITTSSS rows.
        strReturn = strReturn & CR & "AND   SSS_GYO_NO = " & LPstrEditSQL(drOrigin("SSM_GYO_NO"), False, False, "")

        Return strReturn

    End Function
    '新バージョン対応 End
End Class

' Builds the report data set for RPTITA042 from the OKDNH header rows and OKDNM detail rows
' already held in dsTemp. It loads the report schema from the configured path, then makes two
' passes over the headers: first those whose DNH_DAT_KBN is empty, then those where it is not.
' Within each pass, headers are grouped by trading code, delivery date and store, and their
' details are folded per JAN code. Each report row holds up to three item slots. The function
' returns False after showing a message when the schema path is missing or when neither pass
' produces a row.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09Z
Imports ITZP.ClsITZ19Z


Partial Public Class ClsITA013


    '============================================================================================================
#Region "納品書プリント処理"
    '******************************************************************************
    '*   機能） 納品書プリント
    '*
    '******************************************************************************
    Public Function CreateDSPicking_PLANT(ByRef ds As DataSet) As Boolean
        Dim dtAccessRows() As DataRow
        Dim row As DataRow
        Dim rows() As DataRow
        Dim drnewrow As DataRow = Nothing
        Dim dtHeaderAccessRows() As DataRow = Nothing
        Dim strSQL As String
        Dim intCounter As Integer = 0
        Dim strQCode As String
        Dim strBurCode As String = String.Empty
        Dim strBefBurCode As String = String.Empty
        Dim strJanCd As String = String.Empty
        Dim strBefJanCd As String = String.Empty
        ' Number of item slots per report row; the RA042_HD_CHR, RA042_MEI_CHR and RA042_HD_NUM
        ' columns are addressed by suffixes 1 up to this value.
        Dim intCntRec As Integer = 3
        Dim intCntItem As Integer = 0
        ' Running quantity of the current JAN slot, summed from DNM_SU over consecutive details
        ' with the same JAN code.
        Dim decHdNum As Double = 0
        Dim strTotal As String
        Dim intCount As Integer = 0
        ' Set to 1 when a pass adds at least one row: K for the pass over empty DAT_KBN, M for the
        ' pass over non-empty DAT_KBN. Both zero means there is nothing to print.
        Dim intHaveDataK As Integer = 0
        Dim intHaveDataM As Integer = 0


        'Dataset Object Create
        CreateDSPicking_PLANT = False

        '帳票出力データセットの初期化
        ds = Nothing
        ' The caller's reference is replaced by a new DataSet, so on any False return the caller
        ' still receives this new, possibly empty, set.
        ds = New DataSet()


        'データセットスキーマー(xsd)の絶対Paｔｈ取得()
        Dim strSchemaPath As String = String.Empty
        Dim strSwapText As String
        Dim rowsConf() As DataRow
        Dim strReportName As String = "RPTITA042"

        'INIファイルよりスキーマーパスを取得
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportName, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rowsConf) Then
            ' Only the first matching configuration row is read; a DBNull value leaves the path
            ' empty, which is then handled below as a missing setting.
            If Not IsDBNull(rowsConf(0)("VALUE")) Then
                strSwapText = rowsConf(0)("VALUE")
                strSchemaPath = ITZ99Z.Combine(Me.ITZ99Z.p_strSchemaPath, strSwapText)
            End If
        End If

        'INIファイルから取得できなければ、Non catch
        If strSchemaPath = String.Empty Then
            ' The return value is already False at this point, so leaving here reports failure to
            ' the caller without loading a schema.
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Exit Function

        End If

        'スキーマデータセット定義
        ds.ReadXmlSchema(strSchemaPath)

        'SELECT OKDNH
        dtAccessRows = dsTemp.Tables("OKDNH").Select("DNH_DAT_KBN = ''", "DNH_TRI_CD,DNH_DAT_KBN,DNH_NOU_DT,DNH_MSE_CD,DNH_DEN_NO")
        ' The sort keeps every header with the same trading code, delivery date and store
        ' adjacent, and the change check below relies on that.
        For Each row In dtAccessRows

            strBefBurCode = strBurCode
            strBurCode = row("DNH_TRI_CD") & row("DNH_NOU_DT") & row("DNH_MSE_CD")
            ' Details are fetched only on the first header of each group. Later headers of the
            ' same group, such as other slip numbers, are skipped because the detail query below
            ' does not filter by slip number and already covers them. Resetting intCntItem to 0
            ' makes the group's first item open a new report row.
            If strBefBurCode <> strBurCode Then
                strQCode = String.Empty
                strJanCd = String.Empty
                intCntItem = 0

                ' Detail rows are matched on company, branch, group, store, trading code and
                ' delivery date, each value formatted by LPstrEditSQL. They are sorted by JAN code
                ' so repeats of one JAN arrive together.
                strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(row("DNH_SYA_CD"), True, False, "") & _
                         " AND DNM_BST_CD = " & LPstrEditSQL(row("DNH_BST_CD"), True, False, "") & _
                         " AND DNM_GRP_CD = " & LPstrEditSQL(row("DNH_GRP_CD"), True, False, "") & _
                         " AND DNM_MSE_CD = " & LPstrEditSQL(row("DNH_MSE_CD"), True, False, "") & _
                         " AND DNM_TRI_CD = " & LPstrEditSQL(row("DNH_TRI_CD"), True, False, "") & _
                         " AND DNM_NOU_DT = " & LPstrEditSQL(row("DNH_NOU_DT"), False, False, "")

                rows = dsTemp.Tables("OKDNM").Select(strSQL, "DNM_NOU_DT,DNM_MSE_CD,DNM_JAN_CD")
                For intCounter = 0 To rows.GetUpperBound(0)

                    strTotal = " DNH_TRI_CD = '" & row("DNH_TRI_CD") & "'" & _
                           " AND DNH_NOU_DT = " & row("DNH_NOU_DT") & _
                           " AND DNH_MSE_CD = '" & row("DNH_MSE_CD") & "'" & _
                           " AND DNH_DEN_NO = '" & rows(intCounter)("DNM_DEN_NO") & "'" & _
                           " AND DNH_DAT_KBN = ''"


                    ' A detail is used only if its slip number belongs to a header of this pass.
                    ' Details whose slip header has a non-empty DNH_DAT_KBN are skipped here and
                    ' picked up by the second pass.
                    dtHeaderAccessRows = dsTemp.Tables("OKDNH").Select(strTotal)
                    If dtHeaderAccessRows.Length = 0 Then
                        Continue For
                    End If

                    'ヘッダー情報を取得

                    strBefJanCd = strJanCd
                    strJanCd = rows(intCounter)("DNM_JAN_CD")

                    ' A new JAN code takes a new slot; the same JAN on the next detail only adds
                    ' to the current slot's quantity.
                    If strBefJanCd <> strJanCd Then

                        intCntItem = intCntItem + 1

                        ' Opens a new row for the first slot and whenever a fourth item arrives;
                        ' resetting intCntItem to 1 keeps it within intCntRec. Example with JANs
                        ' A, A, B, C, D: A fills slot 1 with both quantities, B takes slot 2 and C
                        ' slot 3. D then gives 4 Mod 3 = 1, so the full row is added and D starts
                        ' slot 1 of a new row.
                        If intCntItem = 1 Or (intCntItem Mod intCntRec) = 1 Then
                            ' The row under construction is added only when it is replaced, so no
                            ' empty row is added before the first item; intCount counts the items
                            ' seen in this pass.
                            If intCount > 0 Then
                                ds.Tables(0).Rows.Add(drnewrow)
                            End If

                            drnewrow = ds.Tables(0).NewRow()
                            intCntItem = 1

                        End If

                        intCount = intCount + 1

                        ' Header columns are rewritten on every new item with the same group
                        ' values, so each row carries them whichever slot opened it.
                        If IsDBNull(row("DNH_NOU_DT")) Then
                            drnewrow("RA042_NOU_DT") = String.Empty
                        Else
                            drnewrow("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(row("DNH_NOU_DT"))
                        End If

                        drnewrow("RA042_TRI_CD") = row("DNH_TRI_CD")
                        drnewrow("RA042_MSE_CD") = row("DNH_MSE_CD")
                        drnewrow("RA042_MSE_NM") = row("DNH_MSE_NM")
                        drnewrow("RA042_DAT_KBN") = ""

                        decHdNum = 0
                        decHdNum = decHdNum + rows(intCounter)("DNM_SU")

                        drnewrow("RA042_HD_CHR" & intCntItem) = rows(intCounter)("DNM_JAN_CD")
                        drnewrow("RA042_MEI_CHR" & intCntItem) = rows(intCounter)("DNM_SHO_NM")
                        drnewrow("RA042_HD_NUM" & intCntItem) = decHdNum
                    Else

                        decHdNum = decHdNum + rows(intCounter)("DNM_SU")
                        drnewrow("RA042_HD_NUM" & intCntItem) = decHdNum

                    End If

                Next
            End If

        Next

        ' Adds the last row still under construction, because rows are otherwise added only when
        ' the next one is started.
        If intCount > 0 Then
            intHaveDataK = 1
            ds.Tables(0).Rows.Add(drnewrow)
        End If
        ' Resetting the counter and group key lets the second pass start its own first row and
        ' first group without adding the first pass's last row again.
        intCount = 0
        strBurCode = String.Empty

        'SELECT OKDNH
        dtAccessRows = dsTemp.Tables("OKDNH").Select("DNH_DAT_KBN <> ''", "DNH_TRI_CD,DNH_NOU_DT,DNH_MSE_CD,DNH_DAT_KBN,DNH_DEN_NO")
        ' Same procedure as the first pass, for headers with a non-empty DNH_DAT_KBN. This sort
        ' puts DNH_DAT_KBN after store, so headers of one group still stay adjacent.
        For Each row In dtAccessRows

            strBefBurCode = strBurCode
            strBurCode = row("DNH_TRI_CD") & row("DNH_NOU_DT") & row("DNH_MSE_CD")
            If strBefBurCode <> strBurCode Then
                strQCode = String.Empty
                strJanCd = String.Empty
                intCntItem = 0

                strSQL = "      DNM_SYA_CD = " & LPstrEditSQL(row("DNH_SYA_CD"), True, False, "") & _
                         " AND DNM_BST_CD = " & LPstrEditSQL(row("DNH_BST_CD"), True, False, "") & _
                         " AND DNM_GRP_CD = " & LPstrEditSQL(row("DNH_GRP_CD"), True, False, "") & _
                         " AND DNM_MSE_CD = " & LPstrEditSQL(row("DNH_MSE_CD"), True, False, "") & _
                         " AND DNM_TRI_CD = " & LPstrEditSQL(row("DNH_TRI_CD"), True, False, "") & _
                         " AND DNM_NOU_DT = " & LPstrEditSQL(row("DNH_NOU_DT"), False, False, "")

                rows = dsTemp.Tables("OKDNM").Select(strSQL, "DNM_NOU_DT,DNM_MSE_CD,DNM_JAN_CD")
                For intCounter = 0 To rows.GetUpperBound(0)

                    strTotal = " DNH_TRI_CD = '" & row("DNH_TRI_CD") & "'" & _
                           " AND DNH_NOU_DT = " & row("DNH_NOU_DT") & _
                           " AND DNH_MSE_CD = '" & row("DNH_MSE_CD") & "'" & _
                           " AND DNH_DEN_NO = '" & rows(intCounter)("DNM_DEN_NO") & "'" & _
                           " AND DNH_DAT_KBN <> ''"


                    ' As in the first pass, but only slips whose header has a non-empty
                    ' DNH_DAT_KBN count.
                    dtHeaderAccessRows = dsTemp.Tables("OKDNH").Select(strTotal)
                    If dtHeaderAccessRows.Length = 0 Then
                        Continue For
                    End If

                    'ヘッダー情報を取得

                    strBefJanCd = strJanCd
                    strJanCd = rows(intCounter)("DNM_JAN_CD")

                    If strBefJanCd <> strJanCd Then

                        intCntItem = intCntItem + 1

                        If intCntItem = 1 Or (intCntItem Mod intCntRec) = 1 Then
                            If intCount > 0 Then
                                ds.Tables(0).Rows.Add(drnewrow)
                            End If

                            drnewrow = ds.Tables(0).NewRow()
                            intCntItem = 1

                        End If

                        intCount = intCount + 1

                        If IsDBNull(row("DNH_NOU_DT")) Then
                            drnewrow("RA042_NOU_DT") = String.Empty
                        Else
                            drnewrow("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(row("DNH_NOU_DT"))
                        End If

                        drnewrow("RA042_TRI_CD") = row("DNH_TRI_CD")
                        drnewrow("RA042_MSE_CD") = row("DNH_MSE_CD")
                        drnewrow("RA042_MSE_NM") = row("DNH_MSE_NM")
                        ' Rows from this pass carry "X" here, while first-pass rows carry an empty
                        ' string.
                        drnewrow("RA042_DAT_KBN") = "X"

                        decHdNum = 0
                        decHdNum = decHdNum + rows(intCounter)("DNM_SU")

                        drnewrow("RA042_HD_CHR" & intCntItem) = rows(intCounter)("DNM_JAN_CD")
                        drnewrow("RA042_MEI_CHR" & intCntItem) = rows(intCounter)("DNM_SHO_NM")
                        drnewrow("RA042_HD_NUM" & intCntItem) = decHdNum
                    Else

                        decHdNum = decHdNum + rows(intCounter)("DNM_SU")
                        drnewrow("RA042_HD_NUM" & intCntItem) = decHdNum

                    End If

                Next
            End If

        Next

        If intCount > 0 Then
            intHaveDataM = 1
            ds.Tables(0).Rows.Add(drnewrow)
        End If

        ' The return value stays False when neither pass added a row, after message 10 is shown.
        If intHaveDataK = 0 And intHaveDataM = 0 Then
            'メッセージ出力
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            Exit Function
        End If

        CreateDSPicking_PLANT = True


    End Function

#End Region


End Class

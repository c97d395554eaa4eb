' Builds the print data set for a slip report from the slip rows held in dsTemp. Configuration
' options pick the report layout (RPTITA05A, B or C) and, from that, an XML schema file, which is
' loaded into ds. Each OKDNH row and its matching OKDNM rows are merged into one staging row in a
' clone of that schema. The staging rows are then sorted and cut into groups of at most three rows
' that share a key. Each group is written into ds three times, tagged RPT_KBN "1", "2" and "3".
' The result is True once rows are written; otherwise a message is shown and the result is False.
Option Strict Off
Option Explicit On

Imports ITZP


Partial Public Class ClsITA013


    ''' <HASH>24AC44FBE77AFD5F4884113149B904CA</HASH>
    ''' 
    ''' <summary>
    ''' 伝票印刷用のデータセットを作成します
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 2017/5/8　コード整理
    ''' </history>
    ''' 
    Public Function CreateDSDenpyo_PRANT(ByRef ds As DataSet) As Boolean

        '定数設定
        Const RPTNAME_3 As String = "RPTITA05A"
        Const RPTNAME_4 As String = "RPTITA05B"
        Const RPTNAME_DIA As String = "RPTITA05C"

        '変数設定
        Dim strRptName As String                        'レポート名称
        ' Full path of the schema file. It stays empty when the configuration has no entry for the
        ' chosen report, which leads to message 4.
        Dim strDNSCHEMA As String = String.Empty            '伝票帳票スキーマファイル名
        ' Lines of the current slip, ordered by DNM_GYO_NO.
        Dim drDNOKM() As DataRow
        ' Reused twice: first for configuration lookup results, later for the sorted staging rows
        ' that the group loop walks.
        Dim drDEN_MOX() As DataRow
        Dim drNEW As DataRow
        Dim drNEW1 As DataRow
        Dim drNEW2 As DataRow
        Dim drNEW3 As DataRow
        ' Group key of the previous staging row, built from MSE_CD, BUN_CD and DEN_KBN joined with
        ' no separator.
        Dim strBUNCD_PRE As String
        Dim strBUNCD_CUR As String
        Dim strWHERE As String
        Dim strCYCLE As String
        ' Total number of OKDNM lines copied across all slips. Zero means there is nothing to
        ' print.
        Dim intmin As Integer = 0
        Dim intcnt As Integer
        ' Number of rows in the pending group, counting the current row. It starts at the Integer
        ' default of 0.
        Dim intcnt1 As Integer
        ' Stays 0 when the MAXROWS option is not found.
        Dim intMAXROW As Integer
        Dim blnWSHENKAN As Boolean
        ' Staging data set. It has the same layout as ds, but its rows are never returned to the
        ' caller.
        Dim dsRptPrt As DataSet

        ' Size limit for a group. A group is flushed when the counter reaches 4, so a flushed
        ' group holds at most 3 rows.
        Dim iMaxGyo As Integer = 4

        ' ds is ByRef, so the caller's variable is replaced by a fresh DataSet. On any False
        ' return the caller gets a data set that holds at most the loaded schema and no rows.
        ds = Nothing
        ds = New DataSet


        dsRptPrt = Nothing
        dsRptPrt = New DataSet

        With ITZ99Z.p_ITZ09E
            'オプションの内容を変数に移し変える
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drDEN_MOX) = True Then
                ' Val turns text that is not numeric into 0, so a bad value acts like a missing
                ' option.
                intMAXROW = CInt(Val(drDEN_MOX(0)("VALUE")))
            End If
            ' This flag decides whether NOU_DT, HAT_DT and TNH_DT are passed through GetWareki or
            ' copied as plain text.
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), drDEN_MOX) = True Then
                blnWSHENKAN = CBool(drDEN_MOX(0)("VALUE"))
            Else
                'システム条件がない場合はシステム条件和暦変換なしで処理
                blnWSHENKAN = False
            End If
        End With

        ' MAXROWS picks the layout. For example, 4 gives RPTITA05A and 8 gives RPTITA05B. For 0 or
        ' for 10 and above, no name is assigned here.
        Select Case intMAXROW
            Case 1 To 6
                strRptName = RPTNAME_3
            Case 7 To 9
                strRptName = RPTNAME_4
            Case Is >= 10
        End Select
        ' Chain mode 7 replaces whatever MAXROWS chose with RPTITA05C.
        Select Case ITZ99Z.p_intChainMod
            Case 7
                strRptName = RPTNAME_DIA
        End Select

        '帳票スキーマ名を取得
        strDNSCHEMA = String.Empty
        ' The lookup is keyed by the report name chosen above, so the schema file depends on both
        ' MAXROWS and the chain mode.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strRptName, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drDEN_MOX) = True Then

            'DNSCHEMAに相対パスでファイル名が入ってくる
            If Not IsDBNull(drDEN_MOX(0)("VALUE")) Then
                ' The configured value is a relative path. It is joined to p_strSchemaPath.
                strCYCLE = CStr(drDEN_MOX(0)("VALUE"))
                strDNSCHEMA = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strCYCLE)
            End If
        End If

        ' Without a schema path, message 4 is shown and the function returns its default value of
        ' False. No schema is read.
        If strDNSCHEMA = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
        Else
            '帳票ファイルをDSに読み込む()
            ds.ReadXmlSchema(strDNSCHEMA)

            ' Clone copies only the structure. The ItemArray copies into ds later rely on the
            ' staging rows having exactly this column order.
            dsRptPrt = ds.Clone

            '★エラーが出る場合は、定数を設定してください

            For Each drDNOKH_Row As DataRow In (dsTemp.Tables("OKDNH").Rows)

                'データモジュール行からWHERE句を作成
                strWHERE = "      DNM_SYA_CD = " & LPstrEditSQL(drDNOKH_Row("DNH_SYA_CD"), True, False, "")
                ' The filter matches OKDNM rows on seven key columns of the current header row.
                ' The delivery date is passed to LPstrEditSQL with False as its second argument,
                ' unlike the other keys.
                strWHERE = strWHERE & " AND DNM_BST_CD = " & LPstrEditSQL(drDNOKH_Row("DNH_BST_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNM_GRP_CD = " & LPstrEditSQL(drDNOKH_Row("DNH_GRP_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNM_MSE_CD = " & LPstrEditSQL(drDNOKH_Row("DNH_MSE_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNM_TRI_CD = " & LPstrEditSQL(drDNOKH_Row("DNH_TRI_CD"), True, False, "")
                strWHERE = strWHERE & " AND DNM_NOU_DT = " & LPstrEditSQL(drDNOKH_Row("DNH_NOU_DT"), False, False, "")
                strWHERE = strWHERE & " AND DNM_DEN_NO = " & LPstrEditSQL(drDNOKH_Row("DNH_DEN_NO"), True, False, "")

                'データの存在するデータモジュールからデータのみのデータモジュールを作成
                drDNOKM = dsTemp.Tables("OKDNM").Select(strWHERE, "DNM_GYO_NO")

                '帳票ファイルにデータの追加
                drNEW1 = dsRptPrt.Tables(0).NewRow
                ' Both sums start at 0 so the additions below have a numeric base. A header with
                ' no matching lines is still added with only these two columns set.
                drNEW1("RA05C_SUM_GENGAK") = 0
                drNEW1("RA05C_SUM_BAIGAK") = 0

                ' For a slip with no lines, GetUpperBound returns -1 and the body is skipped.
                For intcnt = 0 To drDNOKM.GetUpperBound(0)

                    '印刷区分１の追加（明細１行情報）

                    drNEW1("RA05C_SYA_CD") = drDNOKH_Row("DNH_SYA_CD")
                    ' Header columns are rewritten with the same values on every line pass. They
                    ' are filled only when the slip has at least one line.
                    drNEW1("RA05C_BST_CD") = drDNOKH_Row("DNH_BST_CD")
                    drNEW1("RA05C_GRP_CD") = drDNOKH_Row("DNH_GRP_CD")
                    drNEW1("RA05C_MSE_CD") = drDNOKH_Row("DNH_MSE_CD")
                    drNEW1("RA05C_TRI_CD") = drDNOKH_Row("DNH_TRI_CD")

                    ' A null delivery date becomes an empty string. Otherwise it becomes the
                    ' Japanese-era text or the plain string, depending on WSHENKAN.
                    If IsDBNull(drDNOKH_Row("DNH_NOU_DT")) = True Then
                        drNEW1("RA05C_NOU_DT") = String.Empty
                    Else
                        If blnWSHENKAN = True Then
                            '画面設定が和暦の場合
                            drNEW1("RA05C_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drDNOKH_Row("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            drNEW1("RA05C_NOU_DT") = CStr(drDNOKH_Row("DNH_NOU_DT"))
                        End If
                    End If

                    drNEW1("RA05C_DEN_NO") = drDNOKH_Row("DNH_DEN_NO")
                    drNEW1("RA05C_DEN_EDA") = drDNOKH_Row("DNH_DEN_EDA")
                    drNEW1("RA05C_DAT_KBN") = drDNOKH_Row("DNH_DAT_KBN")

                    drNEW1("RA05C_SYA_NM") = drDNOKH_Row("DNH_SYA_NM")

                    drNEW1("RA05C_BST_NM") = drDNOKH_Row("DNH_BST_NM")

                    drNEW1("RA05C_GRP_NM") = drDNOKH_Row("DNH_GRP_NM")

                    drNEW1("RA05C_MSE_NM") = drDNOKH_Row("DNH_MSE_NM")

                    drNEW1("RA05C_BUN_CD") = drDNOKH_Row("DNH_BUN_CD")

                    drNEW1("RA05C_DEN_KBN") = drDNOKH_Row("DNH_DEN_KBN")

                    drNEW1("RA05C_TRI_NM1") = drDNOKH_Row("DNH_TRI_NM1")
                    drNEW1("RA05C_TRI_NM2") = drDNOKH_Row("DNH_TRI_NM2")
                    drNEW1("RA05C_TRI_NM3") = drDNOKH_Row("DNH_TRI_NM3")

                    ' HAT_DT follows the same null and era rule as NOU_DT.
                    If IsDBNull(drDNOKH_Row("DNH_HAT_DT")) Then
                        drNEW1("RA05C_HAT_DT") = String.Empty
                    Else
                        If blnWSHENKAN = True Then
                            '画面設定が和暦の場合
                            drNEW1("RA05C_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drDNOKH_Row("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            drNEW1("RA05C_HAT_DT") = CStr(drDNOKH_Row("DNH_HAT_DT"))
                        End If
                    End If

                    drNEW1("RA05C_BIN") = drDNOKH_Row("DNH_BIN")

                    drNEW1("RA05C_URI_KBN") = drDNOKH_Row("DNH_URI_KBN")


                    drNEW1("RA05C_BIKO") = drDNOKH_Row("DNH_BIKO")

                    drNEW1("RA05C_FIL_CHR1") = drDNOKH_Row("DNH_FIL_CHR1")
                    drNEW1("RA05C_FIL_CHR2") = drDNOKH_Row("DNH_FIL_CHR2")
                    drNEW1("RA05C_FIL_CHR3") = drDNOKH_Row("DNH_FIL_CHR3")
                    drNEW1("RA05C_FIL_CHR4") = drDNOKH_Row("DNH_FIL_CHR4")
                    drNEW1("RA05C_FIL_CHR5") = drDNOKH_Row("DNH_FIL_CHR5")

                    drNEW1("RA05C_FIL_NUM1") = drDNOKH_Row("DNH_FIL_NUM1")
                    drNEW1("RA05C_FIL_NUM2") = drDNOKH_Row("DNH_FIL_NUM2")
                    drNEW1("RA05C_FIL_NUM3") = drDNOKH_Row("DNH_FIL_NUM3")
                    drNEW1("RA05C_FIL_NUM4") = drDNOKH_Row("DNH_FIL_NUM4")
                    '保険コード
                    Select Case ITZ99Z.p_intChainMod
                        ' Chain mode 6 forces FIL_NUM5 to "0" instead of copying the header value.
                        Case 6
                            drNEW1("RA05C_FIL_NUM5") = "0"
                        Case Else
                            drNEW1("RA05C_FIL_NUM5") = drDNOKH_Row("DNH_FIL_NUM5")
                    End Select


                    ' TNH_DT is also taken from DNH_NOU_DT with the same rule, so it holds the
                    ' same text as NOU_DT.
                    If IsDBNull(drDNOKH_Row("DNH_NOU_DT")) = True Then
                        drNEW1("RA05C_TNH_DT") = String.Empty
                    Else
                        If blnWSHENKAN = True Then
                            '画面設定が和暦の場合
                            drNEW1("RA05C_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drDNOKH_Row("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            drNEW1("RA05C_TNH_DT") = CStr(drDNOKH_Row("DNH_NOU_DT"))
                        End If
                    End If

                    'Allow-DBNullがされていないように見える
                    If IsDBNull(drDNOKH_Row("DNH_JTS_DT")) = True Then
                        ' JTS_DT is never converted to era form, whatever WSHENKAN says.
                        drNEW1("RA05C_JTS_DT") = String.Empty
                    Else
                        drNEW1("RA05C_JTS_DT") = CStr(drDNOKH_Row("DNH_JTS_DT"))
                    End If


                    ' Rewritten on each pass, so it ends up holding the last line's number. The
                    ' later sort uses this value as its last key.
                    drNEW1("RA05C_GYO_NO") = drDNOKM(intcnt)("DNM_GYO_NO")


                    ' Numbered columns get one slot per line: line index 0 fills JAN_CD1 and index
                    ' 1 fills JAN_CD2. The schema must define as many numbered columns as a slip
                    ' has lines. Otherwise the DataRow indexer throws for an unknown column.
                    drNEW1("RA05C_JAN_CD" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_JAN_CD")
                    ' Columns without a number are overwritten on each pass, so they keep the last
                    ' line's values.
                    drNEW1("RA05C_SHO_CD") = drDNOKM(intcnt)("DNM_SHO_CD")
                    drNEW1("RA05C_HSH_CD") = drDNOKM(intcnt)("DNM_HSH_CD")
                    drNEW1("RA05C_SHO_NM" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_SHO_NM")
                    drNEW1("RA05C_SHO_KKK") = drDNOKM(intcnt)("DNM_SHO_KKK")
                    drNEW1("RA05C_SHO_IRO") = drDNOKM(intcnt)("DNM_SHO_IRO")
                    drNEW1("RA05C_SHO_SIZ") = drDNOKM(intcnt)("DNM_SHO_SIZ")

                    drNEW1("RA05C_IRISU" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_IRISU")
                    drNEW1("RA05C_HTN_SU") = drDNOKM(intcnt)("DNM_HTN_SU")
                    drNEW1("RA05C_TANI") = drDNOKM(intcnt)("DNM_TANI")
                    drNEW1("RA05C_SU" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_SU")
                    drNEW1("RA05C_GEN_TAN" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_GEN_TAN")
                    drNEW1("RA05C_BAI_TAN" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_BAI_TAN")
                    drNEW1("RA05C_GEN_GAK" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_GEN_GAK")
                    drNEW1("RA05C_BAI_GAK" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_BAI_GAK")

                    ' The TEI columns repeat the same line values. Only TEI_SU is numbered per
                    ' line; the others keep the last line's values.
                    drNEW1("RA05C_TEI_HTN") = drDNOKM(intcnt)("DNM_HTN_SU")
                    drNEW1("RA05C_TEI_SU" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_SU")
                    drNEW1("RA05C_TEI_GEN") = drDNOKM(intcnt)("DNM_GEN_TAN")
                    drNEW1("RA05C_TEI_BAI") = drDNOKM(intcnt)("DNM_BAI_TAN")
                    drNEW1("RA05C_TEI_GNK") = drDNOKM(intcnt)("DNM_GEN_GAK")
                    drNEW1("RA05C_TEI_BIK") = drDNOKM(intcnt)("DNM_BAI_GAK")

                    ' Line-level filler values go to columns 6 to 10, so they do not overwrite the
                    ' header fillers in columns 1 to 5.
                    drNEW1("RA05C_FIL_CHR6") = drDNOKM(intcnt)("DNM_FIL_CHR1")
                    drNEW1("RA05C_FIL_CHR7") = drDNOKM(intcnt)("DNM_FIL_CHR2")
                    drNEW1("RA05C_FIL_CHR8") = drDNOKM(intcnt)("DNM_FIL_CHR3")
                    drNEW1("RA05C_FIL_CHR9") = drDNOKM(intcnt)("DNM_FIL_CHR4")
                    drNEW1("RA05C_FIL_CHR10") = drDNOKM(intcnt)("DNM_FIL_CHR5")

                    drNEW1("RA05C_FIL_NUM6") = drDNOKM(intcnt)("DNM_FIL_NUM1")
                    drNEW1("RA05C_FIL_NUM7") = drDNOKM(intcnt)("DNM_FIL_NUM2")
                    drNEW1("RA05C_FIL_NUM8") = drDNOKM(intcnt)("DNM_FIL_NUM3")
                    drNEW1("RA05C_FIL_NUM9") = drDNOKM(intcnt)("DNM_FIL_NUM4")
                    drNEW1("RA05C_FIL_NUM10") = drDNOKM(intcnt)("DNM_FIL_NUM5")

                    drNEW1("RA05C_KPN_RYU" & CStr(intcnt + 1)) = drDNOKM(intcnt)("DNM_KPN_RYU")

                    ' Null amounts are skipped. For example, lines with GEN_GAK 100, null and 250
                    ' give RA05C_SUM_GENGAK 350.
                    If IsDBNull(drDNOKM(intcnt)("DNM_GEN_GAK")) = False Then
                        drNEW1("RA05C_SUM_GENGAK") = drNEW1("RA05C_SUM_GENGAK") + drDNOKM(intcnt)("DNM_GEN_GAK")
                    End If

                    If IsDBNull(drDNOKM(intcnt)("DNM_BAI_GAK")) = False Then
                        drNEW1("RA05C_SUM_BAIGAK") = drNEW1("RA05C_SUM_BAIGAK") + drDNOKM(intcnt)("DNM_BAI_GAK")
                    End If
                    ' Counts lines, not slips, so a slip with three lines adds 3.
                    intmin = intmin + 1
                Next
                ' Exactly one staging row is added per OKDNH row, whether or not it had lines.
                dsRptPrt.Tables(0).Rows.Add(drNEW1)
            Next

            ' Message 10 is shown and the result is False. ds holds the schema but no rows.
            If intmin = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
                CreateDSDenpyo_PRANT = False
            Else

                '帳票ファイルをソートして、ブレーク処理をする
                drDEN_MOX = dsRptPrt.Tables(0).Select("", "RA05C_TRI_CD,RA05C_MSE_CD,RA05C_BUN_CD,RA05C_DEN_KBN,RA05C_DEN_NO,RA05C_GYO_NO")

                If drDEN_MOX.Length = 0 Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
                    CreateDSDenpyo_PRANT = False
                Else
                    ' Break loop. It cuts the sorted rows into groups that share the MSE_CD,
                    ' BUN_CD and DEN_KBN key and hold at most three rows. Each group is flushed
                    ' only when the next row arrives, so the row being read always belongs to the
                    ' next group.
                    For intcnt = 0 To drDEN_MOX.Length - 1
                        drNEW1 = drDEN_MOX(intcnt)
                        intcnt1 = intcnt1 + 1
                        ' On the first row the previous key equals the current key, so no key
                        ' change is detected.
                        If intcnt = 0 Then
                            strBUNCD_PRE = drNEW1("RA05C_MSE_CD") & drNEW1("RA05C_BUN_CD") & drNEW1("RA05C_DEN_KBN")
                        Else
                            strBUNCD_PRE = strBUNCD_CUR
                        End If
                        ' TRI_CD is part of the sort but not part of this key.
                        strBUNCD_CUR = drNEW1("RA05C_MSE_CD") & drNEW1("RA05C_BUN_CD") & drNEW1("RA05C_DEN_KBN")
                        ' Example with keys K1, K1, K1, K1, K2. At the fourth row the counter
                        ' reaches 4, so the first three rows are flushed. At the fifth row the key
                        ' changes, so the fourth row is flushed alone. The tail then emits the
                        ' fifth row.
                        If strBUNCD_PRE <> strBUNCD_CUR Or (iMaxGyo - intcnt1) = 0 Then
                            ' The current row is excluded, so this is the size of the finished
                            ' group. It is always 1, 2 or 3, because a key change needs at least a
                            ' second row and the counter flushes at 4.
                            Select Case intcnt1 - 1
                                Case 1
                                    ' A single-row group is written three times, tagged "1", "2"
                                    ' and "3".
                                    drNEW2 = drDEN_MOX(intcnt - 1)
                                    ' The ItemArray copy keeps column positions intact because ds
                                    ' and dsRptPrt share the cloned layout.
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "1"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "2"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "3"
                                    ds.Tables(0).Rows.Add(drNEW)
                                Case 2
                                    ' drNEW1 is reused here as scratch. The next pass reloads it
                                    ' from drDEN_MOX before reading it.
                                    drNEW1 = drDEN_MOX(intcnt - 2)
                                    drNEW2 = drDEN_MOX(intcnt - 1)

                                    ' Output order is by tag first, then by row: A1, B1, A2, B2,
                                    ' A3, B3.
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW1.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "1"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "1"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW1.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "2"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "2"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW1.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "3"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "3"
                                    ds.Tables(0).Rows.Add(drNEW)
                                Case 3
                                    ' Three rows A, B and C are written as A, B, C tagged "1",
                                    ' then "2", then "3".
                                    drNEW3 = drDEN_MOX(intcnt - 3)
                                    drNEW1 = drDEN_MOX(intcnt - 2)
                                    drNEW2 = drDEN_MOX(intcnt - 1)

                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW3.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "1"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW1.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "1"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "1"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW3.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "2"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW1.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "2"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "2"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW3.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "3"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW1.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "3"
                                    ds.Tables(0).Rows.Add(drNEW)
                                    drNEW = ds.Tables(0).NewRow
                                    drNEW.ItemArray = drNEW2.ItemArray
                                    drNEW("RA05C_RPT_KBN") = "3"
                                    ds.Tables(0).Rows.Add(drNEW)
                            End Select

                            ' The current row opens the new group, so the counter restarts at 1.
                            intcnt1 = 1
                        End If


                    Next
                    ' After the loop the counter holds the size of the last group, always 1 to 3,
                    ' because the array has at least one row. That group is the last rows of the
                    ' array. Every sorted row is flushed exactly once, so ds receives three times
                    ' as many rows as dsRptPrt.
                    Select Case intcnt1
                        Case 1
                            drNEW2 = drDEN_MOX(drDEN_MOX.Length - 1)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "1"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "2"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "3"
                            ds.Tables(0).Rows.Add(drNEW)
                        Case 2
                            ' The last two sorted rows form the final group and are written in the
                            ' same tag-first order as in the loop.
                            drNEW1 = drDEN_MOX(drDEN_MOX.Length - 2)
                            drNEW2 = drDEN_MOX(drDEN_MOX.Length - 1)

                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW1.ItemArray
                            drNEW("RA05C_RPT_KBN") = "1"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "1"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW1.ItemArray
                            drNEW("RA05C_RPT_KBN") = "2"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "2"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW1.ItemArray
                            drNEW("RA05C_RPT_KBN") = "3"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "3"
                            ds.Tables(0).Rows.Add(drNEW)
                        Case 3
                            ' The last three sorted rows form the final group.
                            drNEW3 = drDEN_MOX(drDEN_MOX.Length - 3)
                            drNEW1 = drDEN_MOX(drDEN_MOX.Length - 2)
                            drNEW2 = drDEN_MOX(drDEN_MOX.Length - 1)

                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW3.ItemArray
                            drNEW("RA05C_RPT_KBN") = "1"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW1.ItemArray
                            drNEW("RA05C_RPT_KBN") = "1"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "1"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW3.ItemArray
                            drNEW("RA05C_RPT_KBN") = "2"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW1.ItemArray
                            drNEW("RA05C_RPT_KBN") = "2"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "2"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW3.ItemArray
                            drNEW("RA05C_RPT_KBN") = "3"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW1.ItemArray
                            drNEW("RA05C_RPT_KBN") = "3"
                            ds.Tables(0).Rows.Add(drNEW)
                            drNEW = ds.Tables(0).NewRow
                            drNEW.ItemArray = drNEW2.ItemArray
                            drNEW("RA05C_RPT_KBN") = "3"
                            ds.Tables(0).Rows.Add(drNEW)
                    End Select
                    ' True is set only after the final group has been written into ds.
                    CreateDSDenpyo_PRANT = True
                End If


            End If


        End If

    End Function

End Class

' Builds the DataSet behind the slip report by loading a report schema and filling its first table
' with one row per detail line. The schema is chosen from the configured maximum detail-row count,
' and a configuration switch decides whether delivery and order dates are converted to Japanese
' era form. Each header row in dsTemp's OKDSH table is matched to its OKDSM detail rows, and
' header and detail fields are copied together into each report row. In changed-slip or debug
' mode, the filled DataSet then goes through ClsITA098.RepairDS_NSK. The function returns True
' only when at least one row was added and that step, when run, succeeded.
Option Strict Off
Option Explicit On
Imports ITZP
Imports ITOP

Partial Public Class ClsITA014

    ''' <summary>
    ''' ds is replaced with a new DataSet before anything else, so the caller's reference changes
    ''' even when the function returns False; check the result before using ds.
    ''' </summary>
    Public Function CreateDSDenpyo(ByRef ds As DataSet) As Boolean

        Dim Schema_Parent As String = "RPTITA05A"
        Dim Schema_Children As String = "RPTITA05B"
        Dim Schema_Active As String
        Dim rowITA05B As DataRow
        Dim rowITA05A As DataRow
        Dim myrows() As DataRow
        Dim myrowsM() As DataRow
        Dim strRp05B As String
        Dim strSchemaFile As String
        Dim drRowCnt As Integer = 0
        Dim waste As Boolean
        Dim MaxMst05B As Integer
        Dim i As Integer

        CreateDSDenpyo = False

        ds = Nothing
        ds = New DataSet

        '初期処理
        '明細行Ｍａｘ件数取得
        With ITZ99Z.p_ITZ09E
            ' If the MAXROWS lookup fails, MaxMst05B stays 0. Val turns a stored "8" into 8.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), myrows) Then
                MaxMst05B = Val(myrows(0)("VALUE")) ' USERコンフ＆システムのMAX行数をASSY行数とする
            End If

            '和暦変換有無取得
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), myrows) Then
                ' With Option Strict Off, the config VALUE is converted to Boolean at run time.
                waste = myrows(0)("VALUE")
            Else
                waste = False ' 和暦変換しない
            End If

        End With

        ' The row limit chooses the layout: 1–6 gives RPTITA05A and 7–9 gives RPTITA05B, so
        ' MAXROWS 8 selects RPTITA05B. Values of 10 or more, and 0 or less, assign no name.
        Select Case MaxMst05B
            Case 1 To 6
                Schema_Active = Schema_Parent
            Case 7 To 9
                Schema_Active = Schema_Children
            Case Is >= 10
        End Select

        '帳票定義情報取得
        strSchemaFile = String.Empty
        '種Ｆ　帳票スキーマパス　-> アプリの下
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", Schema_Active, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), myrows) Then
            ' A DBNull VALUE leaves strSchemaFile empty, and the check below then treats the
            ' schema as not found.
            If Not IsDBNull(myrows(0)("VALUE")) Then
                strRp05B = myrows(0)("VALUE")
                strSchemaFile = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strRp05B)
            End If
        End If
        ' Shows message 4 and returns False; ds is still the empty DataSet created above.
        If strSchemaFile = String.Empty Then
            '帳票スキーマが取得できませんでした。
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, , "CLSITA014")
            Exit Function
        End If
        'スキーマーイン
        ds.ReadXmlSchema(strSchemaFile)


        'OKDSHから行数カウント
        For Each rowITA05A In dsTemp.Tables("OKDSH").Rows
            ' Builds a DataTable.Select filter that matches detail rows to this header on eight
            ' key columns. Each value goes through LPstrEditSQL, and the delivery date is passed
            ' with a different second flag from the others.
            strRp05B = "      DSM_SYA_CD = " & LPstrEditSQL(rowITA05A.Item("DSH_SYA_CD"), True, False, "")
            strRp05B = strRp05B & " AND DSM_BST_CD = " & LPstrEditSQL(rowITA05A.Item("DSH_BST_CD"), True, False, "")
            strRp05B = strRp05B & " AND DSM_MSE_CD = " & LPstrEditSQL(rowITA05A.Item("DSH_MSE_CD"), True, False, "")
            strRp05B = strRp05B & " AND DSM_SEI_CD = " & LPstrEditSQL(rowITA05A.Item("DSH_SEI_CD"), True, False, "")
            strRp05B = strRp05B & " AND DSM_TRI_CD = " & LPstrEditSQL(rowITA05A.Item("DSH_TRI_CD"), True, False, "")
            strRp05B = strRp05B & " AND DSM_NOU_DT = " & LPstrEditSQL(rowITA05A.Item("DSH_NOU_DT"), False, False, "")
            strRp05B = strRp05B & " AND DSM_DEN_NO = " & LPstrEditSQL(rowITA05A.Item("DSH_DEN_NO"), True, False, "")
            strRp05B = strRp05B & " AND DSM_REN_NO = " & LPstrEditSQL(rowITA05A.Item("DSH_REN_NO"), True, False, "")
            'OKDSMから該当データGET
            myrowsM = dsTemp.Tables("OKDSM").Select(strRp05B, "DSM_GYO_NO")

            ' Only headers whose DSH_DNH_KBN is "0" produce rows. A header with no matching
            ' details adds nothing, because GetUpperBound of an empty array is -1 and the loop
            ' body never runs.
            If rowITA05A.Item("DSH_DNH_KBN") = "0" Then
                For i = 0 To myrowsM.GetUpperBound(0)

                    ' Each detail line gets its own row in ds.Tables(0), the first table the
                    ' schema defines, with the header fields repeated on every row.
                    rowITA05B = ds.Tables(0).NewRow
                    '取引先コードに自社のコード
                    rowITA05B("RA05B_TRI_CD") = ITZ99Z.p_strVenderCD
                    ' The vendor name comes from ITZ99Z, paired with the vendor code set above.
                    rowITA05B("RA05B_TRI_NM") = ITZ99Z.p_strVenderNM
                    rowITA05B("RA05B_SYA_CD") = rowITA05A.Item("DSH_SYA_CD")
                    rowITA05B("RA05B_SYA_NM") = rowITA05A.Item("DSH_SYA_NM")

                    '納品日
                    If IsDBNull(rowITA05A("DSH_NOU_DT")) Then
                        ' A null date is stored as an empty string rather than DBNull.
                        rowITA05B("RA05B_NOU_DT") = String.Empty
                    Else
                        If waste = True Then '和暦変換する場合
                            ' GetWareki receives the eight-digit string and the p_dsiTeranConf
                            ' table, and its result is stored unchanged.
                            rowITA05B("RA05B_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki( _
                                Format(rowITA05A("DSH_NOU_DT"), "00000000"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            ' Format pads a numeric value to eight digits, so 1234567 becomes
                            ' "01234567".
                            rowITA05B("RA05B_NOU_DT") = Format(rowITA05A("DSH_NOU_DT"), "00000000")
                        End If
                    End If

                    '発注日
                    If IsDBNull(rowITA05A("DSH_HAT_DT")) Then
                        rowITA05B("RA05B_HAT_DT") = String.Empty
                    Else
                        If waste = True Then '和暦変換する場合
                            rowITA05B("RA05B_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki( _
                                Format(rowITA05A("DSH_HAT_DT"), "00000000"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        Else
                            rowITA05B("RA05B_HAT_DT") = Format(rowITA05A("DSH_HAT_DT"), "00000000")
                        End If
                    End If

                    rowITA05B("RA05B_SEI_CD") = rowITA05A.Item("DSH_SEI_CD")
                    rowITA05B("RA05B_HSI_CD") = rowITA05A.Item("DSH_HSI_CD")
                    rowITA05B("RA05B_MSE_CD") = rowITA05A.Item("DSH_MSE_CD")
                    rowITA05B("RA05B_SEI_KANA") = rowITA05A.Item("DSH_SEI_KANA")
                    rowITA05B("RA05B_MSE_KANA") = rowITA05A.Item("DSH_MSE_KANA")
                    rowITA05B("RA05B_BUN_CD") = rowITA05A.Item("DSH_BUN_CD")
                    rowITA05B("RA05B_DEN_KBN") = rowITA05A.Item("DSH_DEN_KBN")
                    rowITA05B("RA05B_NOS_CD") = rowITA05A.Item("DSH_NOS_CD")
                    rowITA05B("RA05B_NOS_NM") = rowITA05A.Item("DSH_NOS_NM")
                    rowITA05B("RA05B_DEN_NO") = rowITA05A.Item("DSH_DEN_NO")
                    rowITA05B("RA05B_REN_NO") = rowITA05A.Item("DSH_REN_NO")
                    rowITA05B("RA05B_NTS_CD") = rowITA05A.Item("DSH_NTS_CD")
                    rowITA05B("RA05B_BST_CD") = rowITA05A.Item("DSH_BST_CD")
                    rowITA05B("RA05B_JUN_KANA") = rowITA05A.Item("DSH_JUN_KANA")
                    ' Detail columns come from the i-th matching OKDSM row, taken in DSM_GYO_NO
                    ' order.
                    rowITA05B("RA05B_GYO_NO") = myrowsM(i).Item("DSM_GYO_NO")
                    rowITA05B("RA05B_JAN_CD") = myrowsM(i).Item("DSM_JAN_CD")
                    rowITA05B("RA05B_HSH_CD") = myrowsM(i).Item("DSM_HSH_CD")
                    rowITA05B("RA05B_SHO_CD") = myrowsM(i).Item("DSM_SHO_CD")
                    rowITA05B("RA05B_SHO_KANA") = myrowsM(i).Item("DSM_SHO_KANA")
                    rowITA05B("RA05B_IRO_KANA") = myrowsM(i).Item("DSM_IRO_KANA")
                    rowITA05B("RA05B_IRISU") = myrowsM(i).Item("DSM_IRISU")
                    rowITA05B("RA05B_SIZ_KANA") = myrowsM(i).Item("DSM_SIZ_KANA")
                    rowITA05B("RA05B_HTN_SU") = myrowsM(i).Item("DSM_HTN_SU")
                    rowITA05B("RA05B_EDI_TAN") = myrowsM(i).Item("DSM_EDI_TAN")
                    rowITA05B("RA05B_BAN_SU") = myrowsM(i).Item("DSM_BAN_SU")
                    rowITA05B("RA05B_HTN_KBN") = myrowsM(i).Item("DSM_HTN_KBN")
                    rowITA05B("RA05B_SU") = myrowsM(i).Item("DSM_SU")
                    rowITA05B("RA05B_EDI_SU") = myrowsM(i).Item("DSM_EDI_SU")
                    rowITA05B("RA05B_SEI_GEN") = myrowsM(i).Item("DSM_SEI_GEN")
                    rowITA05B("RA05B_GEN_TAN") = myrowsM(i).Item("DSM_GEN_TAN")
                    rowITA05B("RA05B_EDI_GNK") = myrowsM(i).Item("DSM_EDI_GNK")
                    rowITA05B("RA05B_SEI_GNK") = myrowsM(i).Item("DSM_SEI_GNK")
                    rowITA05B("RA05B_GEN_GAK") = myrowsM(i).Item("DSM_GEN_GAK")
                    rowITA05B("RA05B_BAI_TAN") = myrowsM(i).Item("DSM_BAI_TAN")
                    rowITA05B("RA05B_BAI_GAK") = myrowsM(i).Item("DSM_BAI_GAK")
                    rowITA05B("RA05B_EDI_BIK") = myrowsM(i).Item("DSM_EDI_BIK")

                    rowITA05B("RA05B_NDN_KBN") = rowITA05A.Item("DSH_NDN_KBN")
                    rowITA05B("RA05B_NSK_MSG") = rowITA05A.Item("DSH_NSK_MSG")
                    rowITA05B("RA05B_TNS_JUS") = rowITA05A.Item("DSH_TNS_JUS")
                    rowITA05B("RA05B_NBA_CD") = rowITA05A.Item("DSH_NBA_CD")
                    ' RA05B_TNH_DT always gets the plain eight-digit delivery date, whatever waste
                    ' is, unlike RA05B_NOU_DT.
                    rowITA05B("RA05B_TNH_DT") = Format(rowITA05A("DSH_NOU_DT"), "00000000")
                    rowITA05B("RA05B_TA_KBN") = rowITA05A.Item("DSH_TA_KBN")
                    rowITA05B("RA05B_MSG") = rowITA05A.Item("DSH_MSG")
                    rowITA05B("RA05B_KTO_CD") = rowITA05A.Item("DSH_KTO_CD")
                    rowITA05B("RA05B_SYA_KANA") = rowITA05A.Item("DSH_SYA_KANA")
                    rowITA05B("RA05B_SSG_KBN") = rowITA05A.Item("DSH_SSG_KBN")
                    rowITA05B("RA05B_DAT_DT") = Format(rowITA05A("DSH_DAT_DT"), "00000000")
                    ' RA05B_TEI_KBN is fixed at "0". RA05B_YOBI1 carries DSH_ROT_KBN, and the
                    ' other two spare fields stay empty.
                    rowITA05B("RA05B_TEI_KBN") = "0"
                    rowITA05B("RA05B_YOBI1") = rowITA05A.Item("DSH_ROT_KBN")
                    rowITA05B("RA05B_YOBI2") = ""
                    rowITA05B("RA05B_YOBI3") = ""
                    ' drRowCnt totals the rows added across all headers. It feeds the empty check
                    ' and the debug message below.
                    drRowCnt += 1
                    ds.Tables(0).Rows.Add(rowITA05B)

                Next
            End If
        Next

        ' If no rows were added, the function returns False, leaving the schema loaded but the
        ' table empty.
        If drRowCnt = 0 Then
            Exit Function
        End If

        ' In debug mode, a message box shows the total detail-row count before the repair step.
        If ITZ99Z.DenSet_Val("Mode") = ITZ99Z.Debag_Flg Then
            MsgBox("ClsITA014-1" & vbCrLf & "明細行総数は" & drRowCnt.ToString & "行")
        End If

        ' The repair step runs only in changed-slip or debug mode. Other modes go straight to
        ' returning True.
        If ITZ99Z.DenSet_Val("Mode") = ITZ99Z.Changed_DenSet_Flg Or _
           ITZ99Z.DenSet_Val("Mode") = ITZ99Z.Debag_Flg Then
            Try
                ' Assigns the ITA098 field a new ClsITA098 built with the same ITZ99Z.
                ITA098 = New ITAP.ClsITA098(ITZ99Z)

                ' A False result returns False with no message shown here.
                If ITA098.RepairDS_NSK(ds) = False Then '成功？
                    Exit Function
                End If

            Catch ex As Exception
                ' Any exception from construction or repair is shown in full, and the function
                ' returns False.
                MsgBox(ex.ToString)
                CreateDSDenpyo = False
                Exit Function
            End Try
        End If

        ' Reached only after rows were added and any required repair succeeded.
        CreateDSDenpyo = True
    End Function


End Class

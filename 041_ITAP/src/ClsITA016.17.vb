' Builds the DataSet used to print slips. It reads a row-limit setting and a date-conversion
' setting from the shared configuration object, then picks one of two report schemas by that row
' limit and loads it into a fresh DataSet. It then walks each row of the dsTemp table OKDNH,
' selects its matching OKDNM rows by seven key columns, and writes one flattened row per match
' into the schema's first table. Header values are repeated on every detail row, and dates are
' optionally converted with GetWareki. The function returns True only when the schema was found
' and at least one row was written; otherwise it shows a message and returns False.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP
Imports ITEP
Imports ITOP
Imports ITBP
Imports System.Data.SqlClient
Partial Public Class ClsITA016

    ''*****************************************************************************
    ''*　機能：帳票用データセット作成
    ''*　引数：なし
    ''*　戻値：True:正常終了 False:異常終了
    ''*****************************************************************************
    Public Function CreateDSDenpyo(ByRef ds As DataSet) As Boolean

        Dim strXMLPath As String
        'スキーマXML名称（特定伝票）
        Const XML_NAME_SML As String = "RPTITA05B"
        Const XML_NAME_INS As String = "RPTITA05A"
        'スキーマファイル名
        Dim strSchemaName As String
        'スキーマパス格納用（相対パスからフルパスに変換してセット)
        Dim strSchemaPath As String
        'OPTION-MAXROWS(1.システム設定情報取得用)
        Dim intExcelMaxRows As Integer
        Dim dtrRirekiVal As DataRow                  '過去伝票用DataRow保持用
        ' Holds the OKDNM rows matched to the current header; it is refilled on each pass of the
        ' outer loop.
        Dim seqbTokuyo() As DataRow                  '特定伝票用DataRow保持用
        Dim intSetRow As Integer
        Dim dtrNewRow As DataRow
        Dim strSQL_join As String
        Dim blnWareki As Boolean
        ' Counts rows added across all headers, and decides the final result.
        Dim cnt As Integer = 0

        Dim dr() As System.Data.DataRow

        ' Set first so that every early exit, including the missing-schema branch, reports
        ' failure.
        CreateDSDenpyo = False

        'データセットの初期化
        ds = Nothing
        ' The caller's DataSet is replaced, not cleared, so on a False return the caller holds
        ' this new set, either empty or holding only the schema.
        ds = New DataSet

        With ITZ99Z.p_ITZ09E

            'OPTION-MAXROWSの取得
            '------------------------------
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), dr) = True Then
                ' Val reads only the leading digits, so text such as "8 rows" gives 8 and
                ' non-numeric text gives 0; if the setting is absent the value stays 0.
                intExcelMaxRows = Val(dr(0).Item("VALUE"))
            End If

            'WSHENKANの取得
            '------------------------------
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), dr) = True Then
                ' When this setting is absent, dates are copied as stored rather than converted.
                blnWareki = CBool(dr(0).Item("VALUE"))
            Else
                blnWareki = False
            End If

        End With

        'select case で使用する変数
        Dim REPORTName As String

        ' The row limit chooses the schema: 1 to 6 rows select RPTITA05A and 7 to 9 select
        ' RPTITA05B, so a MAXROWS of 8 uses RPTITA05B.
        Select Case intExcelMaxRows
            Case 1 To 6
                REPORTName = XML_NAME_INS
            Case 7 To 9
                REPORTName = XML_NAME_SML
            Case Is >= 10
        End Select

        strSchemaPath = String.Empty
        ' The schema file name comes from the REPORT section, keyed by the chosen report name, and
        ' is joined to the shared schema folder.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", REPORTName, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), dr) = True Then

            ' A DBNull entry is treated the same as a missing one and leaves the path empty.
            If IsDBNull(dr(0).Item("VALUE")) = False Then
                strSchemaName = CStr(dr(0).Item("VALUE"))

                'スキーマパスを取得
                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchemaName)

            End If
        End If

        'スキーマファイルが取得できない場合→エラーを返す
        If strSchemaPath = String.Empty Then
            ' Message 4 reports the missing schema; the function returns False from the assignment
            ' made at its start.
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "ClsITA016")
            Exit Function
        End If

        '帳票データのデータセット作成
        'スキーマXMLの読み込み
        ds.ReadXmlSchema(strSchemaPath)

        '対象伝票の順に処理(OKDNH単位に)
        For Each dtrRirekiVal In dsTemp.Tables("OKDNH").Rows

            '過去伝票データからの検索
            strSQL_join = "      DNM_SYA_CD = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_SYA_CD"), True, False, "")
            ' The filter ties a detail row to its header on seven key columns; the delivery date
            ' is passed to LPstrEditSQL with False as its second argument, while the other keys
            ' pass True.
            strSQL_join = strSQL_join & " AND DNM_BST_CD = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_BST_CD"), True, False, "")
            strSQL_join = strSQL_join & " AND DNM_GRP_CD = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_GRP_CD"), True, False, "")
            strSQL_join = strSQL_join & " AND DNM_MSE_CD = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_MSE_CD"), True, False, "")
            strSQL_join = strSQL_join & " AND DNM_TRI_CD = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_TRI_CD"), True, False, "")
            strSQL_join = strSQL_join & " AND DNM_NOU_DT = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_NOU_DT"), False, False, "")
            strSQL_join = strSQL_join & " AND DNM_DEN_NO = " & LPstrEditSQL(dtrRirekiVal.Item("DNH_DEN_NO"), True, False, "")

            ' Select returns the matching rows sorted ascending by line number, so report lines
            ' follow detail order; with no match it returns an empty array, GetUpperBound(0) is
            ' -1, and the inner loop adds nothing for that header.
            seqbTokuyo = dsTemp.Tables("OKDNM").Select(strSQL_join, "DNM_GYO_NO")

            For intSetRow = 0 To seqbTokuyo.GetUpperBound(0)

                '追加行の設定
                dtrNewRow = ds.Tables(0).NewRow()

                ' Header columns are copied onto every detail row, so a header with three matching
                ' detail rows yields three report rows that carry the same header values.
                dtrNewRow.Item("RA05A_SYA_CD") = dtrRirekiVal("DNH_SYA_CD")
                dtrNewRow.Item("RA05A_BST_CD") = dtrRirekiVal("DNH_BST_CD")
                dtrNewRow.Item("RA05A_GRP_CD") = dtrRirekiVal("DNH_GRP_CD")
                dtrNewRow.Item("RA05A_MSE_CD") = dtrRirekiVal("DNH_MSE_CD")
                dtrNewRow.Item("RA05A_TRI_CD") = dtrRirekiVal("DNH_TRI_CD")

                '納品日付
                If IsDBNull(dtrRirekiVal("DNH_NOU_DT")) Then
                    ' A null date becomes an empty string; otherwise the stored text is either
                    ' converted by GetWareki using the shared configuration table or copied
                    ' unchanged.
                    dtrNewRow.Item("RA05A_NOU_DT") = String.Empty
                Else
                    If blnWareki = True Then
                        dtrNewRow.Item("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(dtrRirekiVal("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        dtrNewRow.Item("RA05A_NOU_DT") = CStr(dtrRirekiVal("DNH_NOU_DT"))
                    End If
                End If

                dtrNewRow.Item("RA05A_DEN_NO") = dtrRirekiVal("DNH_DEN_NO")
                dtrNewRow.Item("RA05A_DEN_EDA") = dtrRirekiVal("DNH_DEN_EDA")
                dtrNewRow.Item("RA05A_DAT_KBN") = dtrRirekiVal("DNH_DAT_KBN")
                dtrNewRow.Item("RA05A_SYA_NM") = dtrRirekiVal("DNH_SYA_NM")
                dtrNewRow.Item("RA05A_BST_NM") = dtrRirekiVal("DNH_BST_NM")
                dtrNewRow.Item("RA05A_GRP_NM") = dtrRirekiVal("DNH_GRP_NM")
                dtrNewRow.Item("RA05A_MSE_NM") = dtrRirekiVal("DNH_MSE_NM")
                dtrNewRow.Item("RA05A_BUN_CD") = dtrRirekiVal("DNH_BUN_CD")
                dtrNewRow.Item("RA05A_DEN_KBN") = dtrRirekiVal("DNH_DEN_KBN")
                dtrNewRow.Item("RA05A_TRI_NM1") = dtrRirekiVal("DNH_TRI_NM1")
                ' In chain mode 2 the second and third customer names come from the class-level
                ' TRI_strData array instead of the header row, so that array needs at least two
                ' entries before this runs.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        dtrNewRow.Item("RA05A_TRI_NM2") = TRI_strData(0)
                        dtrNewRow.Item("RA05A_TRI_NM3") = TRI_strData(1)
                    Case Else
                        dtrNewRow.Item("RA05A_TRI_NM2") = dtrRirekiVal("DNH_TRI_NM2")
                        dtrNewRow.Item("RA05A_TRI_NM3") = dtrRirekiVal("DNH_TRI_NM3")
                End Select

                '変換
                If IsDBNull(dtrRirekiVal("DNH_HAT_DT")) Then
                    dtrNewRow.Item("RA05A_HAT_DT") = String.Empty
                Else
                    If blnWareki = True Then
                        dtrNewRow.Item("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(dtrRirekiVal("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        dtrNewRow.Item("RA05A_HAT_DT") = CStr(dtrRirekiVal("DNH_HAT_DT"))
                    End If
                End If

                dtrNewRow.Item("RA05A_BIN") = dtrRirekiVal("DNH_BIN")
                dtrNewRow.Item("RA05A_URI_KBN") = dtrRirekiVal("DNH_URI_KBN")
                dtrNewRow.Item("RA05A_BIKO") = dtrRirekiVal("DNH_BIKO")
                dtrNewRow.Item("RA05A_FIL_CHR1") = dtrRirekiVal("DNH_FIL_CHR1")
                dtrNewRow.Item("RA05A_FIL_CHR2") = dtrRirekiVal("DNH_FIL_CHR2")
                dtrNewRow.Item("RA05A_FIL_CHR3") = dtrRirekiVal("DNH_FIL_CHR3")
                dtrNewRow.Item("RA05A_FIL_CHR4") = dtrRirekiVal("DNH_FIL_CHR4")
                dtrNewRow.Item("RA05A_FIL_CHR5") = dtrRirekiVal("DNH_FIL_CHR5")
                dtrNewRow.Item("RA05A_FIL_NUM1") = dtrRirekiVal("DNH_FIL_NUM1")
                dtrNewRow.Item("RA05A_FIL_NUM2") = dtrRirekiVal("DNH_FIL_NUM2")
                dtrNewRow.Item("RA05A_FIL_NUM3") = dtrRirekiVal("DNH_FIL_NUM3")
                dtrNewRow.Item("RA05A_FIL_NUM4") = dtrRirekiVal("DNH_FIL_NUM4")
                dtrNewRow.Item("RA05A_FIL_NUM5") = dtrRirekiVal("DNH_FIL_NUM5")

                '納品日付
                If IsDBNull(dtrRirekiVal("DNH_NOU_DT")) Then
                    ' RA05A_TNH_DT is filled from the same delivery date as RA05A_NOU_DT, with the
                    ' same null handling and conversion.
                    dtrNewRow.Item("RA05A_TNH_DT") = String.Empty
                Else
                    If blnWareki = True Then
                        dtrNewRow.Item("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(dtrRirekiVal("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        dtrNewRow.Item("RA05A_TNH_DT") = CStr(dtrRirekiVal("DNH_NOU_DT"))
                    End If
                End If

                '返品日付
                If IsDBNull(dtrRirekiVal("DNH_JTS_DT")) Then
                    ' This date is never passed through GetWareki, whatever the WSHENKAN setting.
                    dtrNewRow.Item("RA05A_JTS_DT") = String.Empty
                Else
                    dtrNewRow.Item("RA05A_JTS_DT") = CStr(dtrRirekiVal("DNH_JTS_DT"))
                End If

                ' From here on, values come from the current detail row rather than the header.
                dtrNewRow.Item("RA05A_GYO_NO") = seqbTokuyo(intSetRow).Item("DNM_GYO_NO")
                dtrNewRow.Item("RA05A_JAN_CD") = seqbTokuyo(intSetRow).Item("DNM_JAN_CD")
                dtrNewRow.Item("RA05A_SHO_CD") = seqbTokuyo(intSetRow).Item("DNM_SHO_CD")
                dtrNewRow.Item("RA05A_HSH_CD") = seqbTokuyo(intSetRow).Item("DNM_HSH_CD")
                dtrNewRow.Item("RA05A_SHO_NM") = seqbTokuyo(intSetRow).Item("DNM_SHO_NM")
                dtrNewRow.Item("RA05A_SHO_KKK") = seqbTokuyo(intSetRow).Item("DNM_SHO_KKK")
                dtrNewRow.Item("RA05A_SHO_IRO") = seqbTokuyo(intSetRow).Item("DNM_SHO_IRO")
                dtrNewRow.Item("RA05A_SHO_SIZ") = seqbTokuyo(intSetRow).Item("DNM_SHO_SIZ")
                dtrNewRow.Item("RA05A_IRISU") = seqbTokuyo(intSetRow).Item("DNM_IRISU")
                dtrNewRow.Item("RA05A_HTN_SU") = seqbTokuyo(intSetRow).Item("DNM_HTN_SU")
                dtrNewRow.Item("RA05A_TANI") = seqbTokuyo(intSetRow).Item("DNM_TANI")
                dtrNewRow.Item("RA05A_SU") = seqbTokuyo(intSetRow).Item("DNM_SU")
                dtrNewRow.Item("RA05A_GEN_TAN") = seqbTokuyo(intSetRow).Item("DNM_GEN_TAN")
                dtrNewRow.Item("RA05A_BAI_TAN") = seqbTokuyo(intSetRow).Item("DNM_BAI_TAN")
                dtrNewRow.Item("RA05A_GEN_GAK") = seqbTokuyo(intSetRow).Item("DNM_GEN_GAK")
                dtrNewRow.Item("RA05A_BAI_GAK") = seqbTokuyo(intSetRow).Item("DNM_BAI_GAK")

                ' Chain mode 2 takes TEI_HTN from its own detail column; every other mode reuses
                ' DNM_HTN_SU.
                Select Case ITZ99Z.p_intChainMod
                    Case 2
                        dtrNewRow.Item("RA05A_TEI_HTN") = seqbTokuyo(intSetRow).Item("DNM_TEI_HTN")
                    Case Else
                        dtrNewRow.Item("RA05A_TEI_HTN") = seqbTokuyo(intSetRow).Item("DNM_HTN_SU")
                End Select

                ' The remaining TEI columns repeat the quantity, unit price and amount values
                ' already written above.
                dtrNewRow.Item("RA05A_TEI_SU") = seqbTokuyo(intSetRow).Item("DNM_SU")
                dtrNewRow.Item("RA05A_TEI_GEN") = seqbTokuyo(intSetRow).Item("DNM_GEN_TAN")
                dtrNewRow.Item("RA05A_TEI_BAI") = seqbTokuyo(intSetRow).Item("DNM_BAI_TAN")
                dtrNewRow.Item("RA05A_TEI_GNK") = seqbTokuyo(intSetRow).Item("DNM_GEN_GAK")
                dtrNewRow.Item("RA05A_TEI_BIK") = seqbTokuyo(intSetRow).Item("DNM_BAI_GAK")

                ' Report FIL_CHR1 to 5 and FIL_NUM1 to 5 already hold the header fillers, so the
                ' detail fillers go into slots 6 to 10.
                dtrNewRow.Item("RA05A_FIL_CHR6") = seqbTokuyo(intSetRow).Item("DNM_FIL_CHR1")
                dtrNewRow.Item("RA05A_FIL_CHR7") = seqbTokuyo(intSetRow).Item("DNM_FIL_CHR2")
                dtrNewRow.Item("RA05A_FIL_CHR8") = seqbTokuyo(intSetRow).Item("DNM_FIL_CHR3")
                dtrNewRow.Item("RA05A_FIL_CHR9") = seqbTokuyo(intSetRow).Item("DNM_FIL_CHR4")
                dtrNewRow.Item("RA05A_FIL_CHR10") = seqbTokuyo(intSetRow).Item("DNM_FIL_CHR5")
                dtrNewRow.Item("RA05A_FIL_NUM6") = seqbTokuyo(intSetRow).Item("DNM_FIL_NUM1")
                dtrNewRow.Item("RA05A_FIL_NUM7") = seqbTokuyo(intSetRow).Item("DNM_FIL_NUM2")
                dtrNewRow.Item("RA05A_FIL_NUM8") = seqbTokuyo(intSetRow).Item("DNM_FIL_NUM3")
                dtrNewRow.Item("RA05A_FIL_NUM9") = seqbTokuyo(intSetRow).Item("DNM_FIL_NUM4")
                dtrNewRow.Item("RA05A_FIL_NUM10") = seqbTokuyo(intSetRow).Item("DNM_FIL_NUM5")
                dtrNewRow.Item("RA05A_KPN_RYU") = seqbTokuyo(intSetRow).Item("DNM_KPN_RYU")

                'セット行数
                cnt = cnt + 1

                ' Rows go into the schema's first table, and each one is counted just before it is
                ' added.
                ds.Tables(0).Rows.Add(dtrNewRow)


            Next intSetRow

        Next 'forEach

        ' A count of zero means either the header table was empty or no header had a matching
        ' detail row; message 10 is then shown, and the DataSet keeps its schema with no data.
        If cnt = 0 Then

            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "ClsITA016")
            Return False

        End If


        ' This line is reached only after the schema has loaded and at least one row has been
        ' added.
        CreateDSDenpyo = True

    End Function


End Class

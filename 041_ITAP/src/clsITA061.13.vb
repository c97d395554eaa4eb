' Builds the print dataset for a delivery slip report and computes a weighted check digit. The
' report function reads the MAXROWS option, the WSHENKAN flag and the chain mode
' (ITZ99Z.p_intChainMod) to choose a report schema. It loads that schema's XML into a new DataSet.
' When intKinouMode is 0 it queries the header (ITTDNH), its detail lines (ITTDNM) and, for chain
' mode 2, the supplier master (ITMTRI) into the form-level tables dtDNH, dtDNM and dtTRI; in any
' other mode it uses whatever those tables already hold. It flattens one header and all its lines
' into a single row, then returns that row as three copies tagged 1, 2 and 3.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ05
Imports ITZP.ClsITZ07
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09G
Imports ITZP.ClsITZ09H
Imports ITZP.ClsITZ09I
Imports ITZP.ClsITZ09J
Imports ITZP.ClsITZ09Z
Imports ITZP.ClsITZ99Z

Imports ITYP.ClsITY70D
Imports ITYP.ClsITY70M

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

#Region "サミット専用"
    Public Function LPblnCreateDSDenpyo_SELTAREN(ByRef ds As DataSet) As Boolean

        Const THIS_PROC_NAME As String = "LPblnCreateDSDenpyo_SELTAREN"

        Const LP_TITL_RPT_SELTAREN_A As String = "RPTITA05A"
        Const LP_TITL_RPT_SELTAREN_B As String = "RPTITA05B"
        Const LP_TITL_RPT_SELTAREN_C As String = "RPTITA05C"
        Dim strTitl_RPT As String

        Dim strSQL As String
        Dim Drow As DataRow
        Dim Drow1 As DataRow
        Dim Drow_Notice As DataRow

        Dim drows As DataRow()
        Dim intCnt As Integer = 0
        Dim i As Integer
        Dim intMode As Integer

        Dim strReportPath As String
        Dim strReportName As String

        Dim blnWsHenkan As Boolean

        ' ds is ByRef, so the caller always receives a fresh DataSet, even when the function later
        ' returns False.
        ds = Nothing
        ds = New DataSet

        Dim drowConf As DataRow() '帳票種類取得用DB接続文字列設定情報

        With ITZ99Z.p_ITZ09E
            If .GetConfInfo( _
              "OPTION", "MAXROWS", _
              .p_dsSubConf.Tables(0), _
              drowConf) = True Then
                ' Val turns a missing or non-numeric setting into 0, and intMode also stays 0 when
                ' the MAXROWS entry is absent.
                intMode = Val(drowConf(0)("VALUE"))
            End If

            If .GetConfInfo( _
              "WSHENKAN", _
              .p_dsSysConf.Tables(0), _
              drowConf) = True Then
                ' The stored value is converted implicitly to Boolean, which Option Strict Off
                ' allows.
                blnWsHenkan = drowConf(0)("VALUE")
            Else
                blnWsHenkan = False
            End If
        End With

        ' Worked cases: MAXROWS 8 gives RPTITA05B; MAXROWS 12 with chain mode 3 gives RPTITA05D;
        ' MAXROWS 12 with chain mode 5 gives RPTITA05C. When intMode is 0 or below, no case
        ' matches.
        Select Case intMode
            Case 1 To 6
                strTitl_RPT = LP_TITL_RPT_SELTAREN_A

            Case 7 To 9
                strTitl_RPT = LP_TITL_RPT_SELTAREN_B

            Case Is >= 10
                Select Case ITZ99Z.p_intChainMod
                    '新書式（納品書2枚）
                    Case 3, 6, 7, 9, 10
                        strTitl_RPT = "RPTITA05D"
                    Case Else
                        strTitl_RPT = LP_TITL_RPT_SELTAREN_C '書式の回転対応
                End Select
        End Select


        ' This runs after the MAXROWS choice, so chain mode 7 always ends on RPTITA05C, even
        ' though the case above would give it RPTITA05D.
        Select Case ITZ99Z.p_intChainMod
            Case 7
                strTitl_RPT = LP_TITL_RPT_SELTAREN_C '書式の回転対応
        End Select
        
        'エンドユーザ用書式設定情報を取得
        Call ITZ99Z.p_ITZ09E.GetConfFile("ITAP")

        strReportPath = String.Empty

        ' The schema file path is the schema folder joined with the file name configured for the
        ' chosen title; a missing entry or a DB null value leaves the path empty.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strTitl_RPT, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drowConf) = True Then
            If IsDBNull(drowConf(0)("VALUE")) = False Then
                strReportName = drowConf(0)("VALUE")
                strReportPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strReportName)
            End If
        End If

        If strReportPath = String.Empty Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(EITZ09CMBtype.MSG_SCHEMA_NONE, _
                                            , _
                                            "CLSITA013")
            Return False

        End If

        ' The schema defines ds.Tables(0) and its RA05C_ columns; every later write goes to table
        ' 0.
        ds.ReadXmlSchema(strReportPath)

        ' For any other intKinouMode, no query runs and dtDNH, dtDNM and dtTRI must already be
        ' filled.
        If intKinouMode = 0 Then  '通常請求登録時

            'SQL文設定
            strSQL = "SELECT * " & ControlChars.CrLf
            strSQL = strSQL & "FROM ITTDNH" & ControlChars.CrLf
            ' Single quotes are doubled so that text values stay inside the SQL string literals.
            strSQL = strSQL & "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(cboDen.Text, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNH_TEL_DT IS NOT NULL" & ControlChars.CrLf
            strSQL = strSQL & "ORDER BY DNH_NOU_DT" & ControlChars.CrLf

            ' The old table is removed before OpenDataSet refills it under the same name. The Copy
            ' keeps dtDNH independent of later refills of dsDenpyo.
            dsDenpyo.Tables.Remove("ITTDNH")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", strSQL)
            dtDNH = dsDenpyo.Tables("ITTDNH").Copy

            ' With no header, the function returns False and ds holds only the schema.
            If dtDNH.Rows.Count = 0 Then
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(EITZ09CMBtype.MSG_DENPYO_NONE, _
                                                , _
                                                "CLSITA061")
                Return False
            End If

            ' The rows are ordered by DNH_NOU_DT, so the earliest delivery date supplies the keys
            ' for the detail query.
            Drow = dtDNH.Rows(0)

            'SQL文設定
            strSQL = "SELECT * " & ControlChars.CrLf
            strSQL = strSQL & "FROM ITTDNM" & ControlChars.CrLf
            ' Detail lines must match every key column of the chosen header. NOU_DT and DEN_EDA
            ' are written unquoted, as numbers.
            strSQL = strSQL & "WHERE DNM_SYA_CD = '" & Replace(Drow("DNH_SYA_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_BST_CD = '" & Replace(Drow("DNH_BST_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_GRP_CD = '" & Replace(Drow("DNH_GRP_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_MSE_CD = '" & Replace(Drow("DNH_MSE_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_TRI_CD = '" & Replace(Drow("DNH_TRI_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_NOU_DT = " & Drow("DNH_NOU_DT") & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_DEN_NO = '" & Replace(Drow("DNH_DEN_NO").ToString, "'", "''") & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   DNM_DEN_EDA = " & Drow("DNH_DEN_EDA") & ControlChars.CrLf
            strSQL = strSQL & "ORDER BY DNM_GYO_NO" & ControlChars.CrLf

            dsDenpyo.Tables.Remove("ITTDNM")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", strSQL)
            dtDNM = dsDenpyo.Tables("ITTDNM").Copy

            Select Case ITZ99Z.p_intChainMod
                Case 2
                    Drow = dtDNH.Rows(0)

                    'SQL文設定
                    strSQL = "SELECT * " & ControlChars.CrLf
                    strSQL = strSQL & "FROM ITMTRI" & ControlChars.CrLf
                    strSQL = strSQL & "WHERE TRI_SYA_CD = '" & Replace(Drow("DNH_SYA_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
                    strSQL = strSQL & "AND   TRI_TRI_CD = '" & Replace(Drow("DNH_TRI_CD").ToString, "'", "''") & "'" & ControlChars.CrLf
                    ' Only supplier rows with TRI_DEL_F = 0 are loaded.
                    strSQL = strSQL & "AND   TRI_DEL_F = 0" & ControlChars.CrLf

                    dsDenpyo.Tables.Remove("ITMTRI")
                    ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITMTRI", strSQL)
                    dtTRI = dsDenpyo.Tables("ITMTRI").Copy
            End Select

        End If

        Drow = dtDNH.Rows(0)
        drows = dtDNM.Select()

        Select Case ITZ99Z.p_intChainMod
            Case 2
                Drow1 = dtTRI.Rows(0)
        End Select

        ' All detail lines go into this one output row, and it is added to the table only after
        ' the loop.
        Drow_Notice = ds.Tables(0).NewRow()

        ' Both totals start at 0 so that the additions inside the loop have a number to add to.
        Drow_Notice("RA05C_SUM_GENGAK") = 0
        Drow_Notice("RA05C_SUM_BAIGAK") = 0

        ' When there are no lines, GetUpperBound(0) is -1 and the loop body never runs.
        For i = 0 To drows.GetUpperBound(0)

            ' Header fields are rewritten with the same values on every pass.
            Drow_Notice("RA05C_SYA_CD") = Drow("DNH_SYA_CD")
            Drow_Notice("RA05C_BST_CD") = Drow("DNH_BST_CD")
            Drow_Notice("RA05C_GRP_CD") = Drow("DNH_GRP_CD")
            Drow_Notice("RA05C_MSE_CD") = Drow("DNH_MSE_CD")
            Drow_Notice("RA05C_TRI_CD") = Drow("DNH_TRI_CD")

            ' Date fields follow one pattern: a null date becomes an empty string; otherwise
            ' WSHENKAN chooses between GetWareki, with the calendar settings table, and a plain
            ' CStr.
            If IsDBNull(Drow("DNH_NOU_DT")) = True Then
                Drow_Notice("RA05C_NOU_DT") = String.Empty

            Else

                If blnWsHenkan = True Then
                    Drow_Notice("RA05C_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(Drow("DNH_NOU_DT"), _
                                                                              ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    Drow_Notice("RA05C_NOU_DT") = CStr(Drow("DNH_NOU_DT"))
                End If

            End If

            Drow_Notice("RA05C_DEN_NO") = Drow("DNH_DEN_NO")
            Drow_Notice("RA05C_DEN_EDA") = Drow("DNH_DEN_EDA")
            Drow_Notice("RA05C_DAT_KBN") = Drow("DNH_DAT_KBN")
            Drow_Notice("RA05C_SYA_NM") = Drow("DNH_SYA_NM")
            Drow_Notice("RA05C_BST_NM") = Drow("DNH_BST_NM")
            Drow_Notice("RA05C_GRP_NM") = Drow("DNH_GRP_NM")
            Drow_Notice("RA05C_MSE_NM") = Drow("DNH_MSE_NM")
            Drow_Notice("RA05C_BUN_CD") = Drow("DNH_BUN_CD")
            Drow_Notice("RA05C_DEN_KBN") = Drow("DNH_DEN_KBN")
            Drow_Notice("RA05C_TRI_NM1") = Drow("DNH_TRI_NM1")

            Select Case ITZ99Z.p_intChainMod
                Case 2
                    Drow_Notice("RA05C_TRI_NM2") = Drow1("TRI_TRI_KANA")
                    Drow_Notice("RA05C_TRI_NM3") = Drow1("TRI_TEL")
                Case Else
                    Drow_Notice("RA05C_TRI_NM2") = Drow("DNH_TRI_NM2")
                    Drow_Notice("RA05C_TRI_NM3") = Drow("DNH_TRI_NM3")
            End Select

            If IsDBNull(Drow("DNH_HAT_DT")) = True Then
                Drow_Notice("RA05C_HAT_DT") = String.Empty

            Else

                If blnWsHenkan = True Then
                    Drow_Notice("RA05C_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(Drow("DNH_HAT_DT"), _
                                                                              ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    Drow_Notice("RA05C_HAT_DT") = CStr(Drow("DNH_HAT_DT"))
                End If

            End If

            Drow_Notice("RA05C_BIN") = Drow("DNH_BIN")
            Drow_Notice("RA05C_URI_KBN") = Drow("DNH_URI_KBN")
            Drow_Notice("RA05C_BIKO") = Drow("DNH_BIKO")
            Drow_Notice("RA05C_FIL_CHR1") = Drow("DNH_FIL_CHR1")
            Drow_Notice("RA05C_FIL_CHR2") = Drow("DNH_FIL_CHR2")
            Drow_Notice("RA05C_FIL_CHR3") = Drow("DNH_FIL_CHR3")
            Drow_Notice("RA05C_FIL_CHR4") = Drow("DNH_FIL_CHR4")
            Drow_Notice("RA05C_FIL_CHR5") = Drow("DNH_FIL_CHR5")

            Select Case ITZ99Z.p_intChainMod
                Case 2
                    '棚卸コードの代わりに備考（1・2）お取引先印字
                    Drow_Notice("RA05C_FIL_NUM1") = ""
                Case Else
                    Drow_Notice("RA05C_FIL_NUM1") = Drow("DNH_FIL_NUM1")
            End Select

            Drow_Notice("RA05C_FIL_NUM2") = Drow("DNH_FIL_NUM2")
            Drow_Notice("RA05C_FIL_NUM3") = Drow("DNH_FIL_NUM3")
            Drow_Notice("RA05C_FIL_NUM4") = Drow("DNH_FIL_NUM4")
            Drow_Notice("RA05C_FIL_NUM5") = Drow("DNH_FIL_NUM5")

            If IsDBNull(Drow("DNH_TNH_DT")) = True Then
                Drow_Notice("RA05C_TNH_DT") = String.Empty

            Else

                If blnWsHenkan = True Then
                    Drow_Notice("RA05C_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(Drow("DNH_TNH_DT"), _
                                                                              ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    Drow_Notice("RA05C_TNH_DT") = CStr(Drow("DNH_TNH_DT"))
                End If

            End If

            ' Unlike the other dates, JTS_DT is never passed through GetWareki.
            If IsDBNull(Drow("DNH_JTS_DT")) = True Then
                Drow_Notice("RA05C_JTS_DT") = String.Empty

            Else
                Drow_Notice("RA05C_JTS_DT") = CStr(Drow("DNH_JTS_DT"))

            End If

            ' Columns without a numeric suffix keep only the last line's values once the loop
            ' ends.
            Drow_Notice("RA05C_GYO_NO") = drows(i)("DNM_GYO_NO")
            ' Suffixed columns take one slot per line, numbered from 1: line index 0 writes
            ' RA05C_JAN_CD1, and index 2 writes RA05C_SU3 and RA05C_GEN_GAK3.
            Drow_Notice("RA05C_JAN_CD" & (i + 1).ToString) = drows(i)("DNM_JAN_CD")
            Drow_Notice("RA05C_SHO_CD") = drows(i)("DNM_SHO_CD")
            Drow_Notice("RA05C_HSH_CD") = drows(i)("DNM_HSH_CD")

            Drow_Notice("RA05C_SHO_NM" & (i + 1).ToString) = drows(i)("DNM_SHO_NM")

            '規格のセット
            Drow_Notice("RA05C_SHO_KKK") = drows(i)("DNM_SHO_KKK")

            '色のセット
            Drow_Notice("RA05C_SHO_IRO") = drows(i)("DNM_SHO_IRO")

            'サイズのセット 
            Drow_Notice("RA05C_SHO_SIZ") = drows(i)("DNM_SHO_SIZ")

            Drow_Notice("RA05C_IRISU" & (i + 1).ToString) = drows(i)("DNM_IRISU")
            Drow_Notice("RA05C_HTN_SU") = drows(i)("DNM_HTN_SU")
            Drow_Notice("RA05C_TANI") = drows(i)("DNM_TANI")
            Drow_Notice("RA05C_SU" & (i + 1).ToString) = drows(i)("DNM_SU")
            Drow_Notice("RA05C_GEN_TAN" & (i + 1).ToString) = drows(i)("DNM_GEN_TAN")
            Drow_Notice("RA05C_BAI_TAN" & (i + 1).ToString) = drows(i)("DNM_BAI_TAN")
            Drow_Notice("RA05C_GEN_GAK" & (i + 1).ToString) = drows(i)("DNM_GEN_GAK")
            Drow_Notice("RA05C_BAI_GAK" & (i + 1).ToString) = drows(i)("DNM_BAI_GAK")
            Drow_Notice("RA05C_TEI_SU" & (i + 1).ToString) = drows(i)("DNM_TEI_SU")
            Drow_Notice("RA05C_TEI_HTN") = drows(i)("DNM_TEI_HTN")
            Drow_Notice("RA05C_TEI_GEN") = drows(i)("DNM_TEI_GEN")
            Drow_Notice("RA05C_TEI_BAI") = drows(i)("DNM_TEI_BAI")
            Drow_Notice("RA05C_TEI_GNK") = drows(i)("DNM_TEI_GNK")
            Drow_Notice("RA05C_TEI_BIK") = drows(i)("DNM_TEI_BIK")
            Drow_Notice("RA05C_FIL_CHR6") = drows(i)("DNM_FIL_CHR1")
            Drow_Notice("RA05C_FIL_CHR7") = drows(i)("DNM_FIL_CHR2")
            Drow_Notice("RA05C_FIL_CHR8") = drows(i)("DNM_FIL_CHR3")
            Drow_Notice("RA05C_FIL_CHR9") = drows(i)("DNM_FIL_CHR4")
            Drow_Notice("RA05C_FIL_CHR10") = drows(i)("DNM_FIL_CHR5")
            Drow_Notice("RA05C_FIL_NUM6") = drows(i)("DNM_FIL_NUM1")
            Drow_Notice("RA05C_FIL_NUM7") = drows(i)("DNM_FIL_NUM2")
            Drow_Notice("RA05C_FIL_NUM8") = drows(i)("DNM_FIL_NUM3")
            Drow_Notice("RA05C_FIL_NUM9") = drows(i)("DNM_FIL_NUM4")
            Drow_Notice("RA05C_FIL_NUM10") = drows(i)("DNM_FIL_NUM5")
            Drow_Notice("RA05C_KPN_RYU" & (i + 1).ToString) = drows(i)("DNM_KPN_RYU")

            ' Null amounts are skipped. For example, GEN_GAK values 100, null and 250 give
            ' RA05C_SUM_GENGAK 350.
            If IsDBNull(drows(i)("DNM_GEN_GAK")) = False Then
                Drow_Notice("RA05C_SUM_GENGAK") = Drow_Notice("RA05C_SUM_GENGAK") + drows(i)("DNM_GEN_GAK")
            End If

            If IsDBNull(drows(i)("DNM_BAI_GAK")) = False Then
                Drow_Notice("RA05C_SUM_BAIGAK") = Drow_Notice("RA05C_SUM_BAIGAK") + drows(i)("DNM_BAI_GAK")
            End If

            ' intCnt counts the detail lines that were copied.
            intCnt = intCnt + 1

        Next i

        ' The row is added before the count check, so a False return still leaves that row in ds.
        ds.Tables(0).Rows.Add(Drow_Notice)

        ' When there are no detail lines, the user sees the same no-slip message as for a missing
        ' header.
        If intCnt = 0 Then

            Call ITZ99Z.p_ITZ09C.ShowMsgBox(EITZ09CMBtype.MSG_DENPYO_NONE, _
                                            , _
                                            "CLSITA061")
            Return False

        End If

        ' Three full copies of the built row are added with RA05C_RPT_KBN 1, 2 and 3. RemoveAt(0)
        ' then deletes the untagged original, so ds ends with exactly three rows, one for each
        ' copy kind.
        Drow = ds.Tables(0).Rows(0)
        Drow1 = ds.Tables(0).NewRow()
        Drow1.ItemArray = Drow.ItemArray
        Drow1("RA05C_RPT_KBN") = "1"
        ds.Tables(0).Rows.Add(Drow1)

        Drow1 = ds.Tables(0).NewRow()
        Drow1.ItemArray = Drow.ItemArray
        Drow1("RA05C_RPT_KBN") = "2"
        ds.Tables(0).Rows.Add(Drow1)

        Drow1 = ds.Tables(0).NewRow()
        Drow1.ItemArray = Drow.ItemArray
        Drow1("RA05C_RPT_KBN") = "3"
        ds.Tables(0).Rows.Add(Drow1)

        ds.Tables(0).Rows.RemoveAt(0)

        Return True

    End Function

    ''' <summary>
    ''' Returns a check digit for a string of digits, using weights 2 and 1 that alternate from the
    ''' rightmost character. An empty string skips the loop and returns 0. The Integer result is
    ''' converted implicitly to the String return type.
    ''' </summary>
    Private Function LPstrGetCheckDigit_samit(ByVal val As String) As String

        Dim K As Integer
        Dim strK As String
        Dim B As Integer
        Dim i As Integer

        B = 2
        K = 0

        ' B starts at 2, so the rightmost digit is weighted 2, the next one 1, and so on leftward.
        For i = val.Length To 1 Step -1
            ' The digit character is converted to a number and multiplied, and the product is
            ' stored as text so that its length shows whether it has one or two digits.
            strK = val.Substring(i - 1, 1) * B

            ' A two-digit product adds its digits together: 7 × 2 = 14 contributes 1 + 4 = 5.
            If strK.Length > 1 Then
                K = K + (CInt(Mid(strK, 1, 1)) + CInt(Mid(strK, 2, 1)))
            Else
                K = K + CInt(strK)
            End If

            Select Case B
                Case 2
                    B = 1
                Case 1
                    B = 2
            End Select

        Next

        ' Worked cases: for "123", 3×2 + 2×1 + 1×2 = 10, which gives 0; for "124", 8 + 2 + 2 = 12,
        ' which gives 10 - 2 = 8.
        If K Mod 10 = 0 Then
            Return 0
        Else
            Return 10 - K Mod 10
        End If

    End Function

#End Region

End Class

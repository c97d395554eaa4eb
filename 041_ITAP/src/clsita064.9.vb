' Builds and prints the delivery slip for the slip number chosen on the form, plus a few lookups
' and helpers around it. LPsubPrint gets a dataset from LPblnCreateDSDenpyo, passes it to
' ClsITA051 to print, and calls print_denUpdate only when printing succeeds. LPblnCreateDSDenpyo
' picks an XML schema from the MAXROWS setting. It then either reloads the header, detail and, in
' chain mode 2, ITMTRI rows into dsDenpyo, or reuses the dtDNH, dtDNM and dtTRI tables the form
' already holds. Finally it flattens them into one report row per detail line.
Imports System.Data.OleDb
Imports System.Text
Imports ITBP
Imports ITYP

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

#Region "メンバー定数"
#End Region

#Region "メンバー変数"

#End Region

    ''' <summary>
    ''' BSTの名称とカナ名称を取得する
    ''' </summary>
    Private Sub LPsubReadBST()
        ' Both keys come from ITZ99Z, and each single quote in them is doubled so the value stays
        ' inside its SQL string literal.
        Dim strSQL As String = "SELECT BST_BST_NM,BST_KANA_NM" & vbCrLf
        strSQL &= "FROM   ITMBST" & vbCrLf
        strSQL = strSQL & "WHERE  BST_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strSQL = strSQL & "AND    BST_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

        With ITZ99Z.p_ITZ09D
            .OpenReader(.p_oleRdr, strSQL)
            ' When no row matches, strBST_NM and strBST_KANA are left untouched and keep whatever
            ' they held before.
            If Not .p_oleRdr.Read() Then
                .p_oleRdr.Close()
                Exit Sub
            End If
            strBST_NM = .GetString(.p_oleRdr, "BST_BST_NM")
            strBST_KANA = .GetString(.p_oleRdr, "BST_KANA_NM")
            .p_oleRdr.Close()
        End With
    End Sub

    ''' <summary>
    ''' 帳票設定
    ''' </summary>
    Private Sub LPsubCallITE011()

        Dim ITE099 As New ITEP.ClsITE099
        Dim objITE011 As ITEP.ClsITE011

        Dim strBufSHO_CD() As String

        ITZ99Z.p_ITZ09E.DropConfData("ITAP", CLSITA064.c_STRFUNCCONF)
        ITZ99Z.p_ITZ09E.GetConfFile("ITEP")

        objITE011 = New ITEP.ClsITE011(ITZ99Z, ITE099)
        objITE011.ShowDialog()
        objITE011.Close()
        objITE011.Dispose()
        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
        ITZ99Z.p_ITZ09E.GetConfFile("ITAP", CLSITA064.c_STRFUNCCONF)

        ' When intGamenMode is 0 the product-code combos are left alone; otherwise they are
        ' rebuilt and their earlier choices restored.
        If intGamenMode <> 0 Then
            ReDim strBufSHO_CD(c_INTMAXDETAIL - 1)

            For i As Integer = 1 To c_INTMAXDETAIL
                ' Only the code part of each entry is kept. For example, "123:Name" becomes "123",
                ' so it can be found again after the lists are refilled.
                strBufSHO_CD(i - 1) = CType(clcDetail("cboShoCD" & i.ToString), ComboBox).Text.Trim
                If strBufSHO_CD(i - 1) <> String.Empty Then
                    strBufSHO_CD(i - 1) = strBufSHO_CD(i - 1).Split(CChar(":"))(0)
                End If
            Next i

            ' When intBunruiCheck is 2 the lists are refilled for the DNH_BUN_CD of the first row
            ' in drcDNHTemp; otherwise an empty string is passed.
            If intBunruiCheck = 2 Then
                LPblnSetcboShoCD(CStr(drcDNHTemp(0)("DNH_BUN_CD")))
            Else
                LPblnSetcboShoCD("")
            End If

            For i As Integer = 1 To c_INTMAXDETAIL
                ' FindString matches by prefix. A code that is no longer in the list gives -1,
                ' which leaves that combo with nothing selected.
                CType(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndex = CType(clcDetail("cboShoCD" & i.ToString), ComboBox).FindString(strBufSHO_CD(i - 1))
            Next i
        End If
    End Sub

    ''' <summary>
    ''' 納品書印刷 & 伝票印刷日、印刷回数の更新
    ''' </summary>
    Private Sub LPsubPrint()
        Dim dsWk As DataSet

        ' If no dataset could be built, the method returns before the toolbar is disabled.
        If Not LPblnCreateDSDenpyo(dsWk) Then
            Exit Sub
        End If

        ctlToolBar.Enabled = False
        Dim rptMeisai As ClsITA051 = Nothing
        Try
            rptMeisai = New ClsITA051(ITZ99Z, ITA099)

            'レポート印刷
            rptMeisai.dsTemp = dsWk
            ' When PrintReport returns False, print_denUpdate is skipped. The Finally block still
            ' runs on this Exit Sub, so the report is disposed and the toolbar re-enabled.
            If Not rptMeisai.PrintReport() Then
                Exit Sub
            End If
            print_denUpdate()
        Catch ex As Exception
            ' Errors are logged and shown to the user, but not rethrown, so the caller cannot tell that printing failed.
            ITZ99Z.WriteLog(Me.Text, "LPsubPrint", ex.Message)
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, ex.Message, Me.Text)
        Finally
            If rptMeisai IsNot Nothing Then rptMeisai.Dispose()
            ctlToolBar.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when ds holds at least one report row. ds is always replaced by a new
    ''' DataSet, even when the method returns False.
    ''' </summary>
    Public Function LPblnCreateDSDenpyo(ByRef ds As DataSet) As Boolean
        Const STRPATH_REPORTNAME_A4 As String = "RPTITA05A"
        Const STRPATH_REPORTNAME_B4 As String = "RPTITA05B"
        Dim Di As String
        Dim strXMLSCHEMA As String

        Dim strReportNm As String
        Dim rows() As DataRow
        Dim rowIndex, GEN_DT As Integer
        Dim rowDNHTempINPUT As DataRow
        Dim rowDNH As DataRow

        Dim rowDNM() As DataRow
        Dim drNew As DataRow

        Dim sql As String
        Dim intRowMax As Integer
        Dim bln_wsHenkan As Boolean       'web版の和暦変換

        Dim rowTRI As DataRow

        Const strMAXROWSCONF As String = "OPTION"


        LPblnCreateDSDenpyo = False

        Di = String.Empty
        ds = Nothing
        ds = New DataSet

        rowIndex = 0

        With ITZ99Z.p_ITZ09E
            '最大行数
            If .GetConfInfo(strMAXROWSCONF, "MAXROWS", .p_dsSubConf.Tables(0), rows) = True Then
                ' Val reads the leading number of the setting, so "8" gives 8. When the MAXROWS
                ' entry is absent GEN_DT stays 0.
                GEN_DT = CInt(Val(rows(0)("VALUE")))
            End If

            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), rows) = True Then
                bln_wsHenkan = CType(rows(0)("VALUE"), Boolean)
            Else
                bln_wsHenkan = False
            End If

        End With


        '行数に応じた帳票選定
        Select Case GEN_DT
            ' GEN_DT of 1 to 6 selects RPTITA05A and 7 to 9 selects RPTITA05B. Any other value
            ' leaves strReportNm unset before the schema lookup. For example, MAXROWS "8" gives
            ' RPTITA05B.
            Case 1 To 6
                strReportNm = STRPATH_REPORTNAME_A4
            Case 7 To 9
                strReportNm = STRPATH_REPORTNAME_B4
            Case Is >= 10
        End Select

        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
        Di = String.Empty
        ' The schema file name is read from this report's REPORT entry and combined with
        ' p_strSchemaPath. A missing entry or a DBNull value leaves Di empty.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportNm, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), rows) = True Then
            If Not IsDBNull(rows(0)("VALUE")) Then
                strXMLSCHEMA = CStr(rows(0)("VALUE"))
                Di = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strXMLSCHEMA)
            End If
        End If

        If Di = String.Empty Then
            'スキーマファイルが存在していません
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            LPblnCreateDSDenpyo = False
            Exit Function
        End If


        ' The schema sets the columns of ds.Tables(0), whose RA05A_ names are filled below.
        ds.ReadXmlSchema(Di)

        '機能モードが"有り"の場合は新たにデータベースからバックアップを取得する
        '20110120　修正
        If (intKinouMode = 0) Then
            sql = "SELECT * " & vbCrLf
            sql = sql & "FROM ITTDNH" & vbCrLf
            sql = sql & "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            sql = sql & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            sql = sql & "AND   DNH_DEN_NO = '" & Replace(Me.cboDen.Text, "'", "''") & "'" & vbCrLf
            sql = sql & "AND   DNH_TEL_DT IS NOT NULL" & vbCrLf
            ' Several header rows can match the slip number. Sorting by DNH_NOU_DT makes row 0,
            ' the one used below, the earliest delivery date.
            sql = sql & "ORDER BY DNH_NOU_DT" & vbCrLf

            ' The old table is removed before OpenDataSet fills a new one under the same name.
            ' Copy then keeps dtDNH apart from later reloads of dsDenpyo.
            dsDenpyo.Tables.Remove("ITTDNH")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", sql)
            dtDNH = dsDenpyo.Tables("ITTDNH").Copy


            ' With no header row there is nothing to print, so message 10 is shown.
            If dtDNH.Rows.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA064")
                Exit Function
            End If
            rowDNHTempINPUT = dtDNH.Rows(0)

            sql = "SELECT * " & vbCrLf
            sql = sql & "FROM ITTDNM" & vbCrLf
            ' The detail rows are keyed by all the header key columns of that first header row and
            ' ordered by DNM_GYO_NO. Those rows set the order of the lines on the report.
            sql = sql & "WHERE DNM_SYA_CD = '" & rowDNHTempINPUT("DNH_SYA_CD") & "'" & vbCrLf
            sql = sql & "AND   DNM_BST_CD = '" & rowDNHTempINPUT("DNH_BST_CD") & "'" & vbCrLf
            sql = sql & "AND   DNM_GRP_CD = '" & rowDNHTempINPUT("DNH_GRP_CD") & "'" & vbCrLf
            sql = sql & "AND   DNM_MSE_CD = '" & rowDNHTempINPUT("DNH_MSE_CD") & "'" & vbCrLf
            sql = sql & "AND   DNM_TRI_CD = '" & rowDNHTempINPUT("DNH_TRI_CD") & "'" & vbCrLf
            sql = sql & "AND   DNM_NOU_DT = " & rowDNHTempINPUT("DNH_NOU_DT") & vbCrLf
            sql = sql & "AND   DNM_DEN_NO = '" & rowDNHTempINPUT("DNH_DEN_NO") & "'" & vbCrLf
            sql = sql & "AND   DNM_DEN_EDA = " & rowDNHTempINPUT("DNH_DEN_EDA") & vbCrLf
            sql = sql & "ORDER BY DNM_GYO_NO" & vbCrLf

            dsDenpyo.Tables.Remove("ITTDNM")
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", sql)
            dtDNM = dsDenpyo.Tables("ITTDNM").Copy


            'SQL文生成
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    rowDNHTempINPUT = dtDNH.Rows(0)

                    sql = "SELECT * " & vbCrLf
                    sql = sql & "FROM ITMTRI" & vbCrLf
                    sql = sql & "WHERE TRI_SYA_CD = '" & rowDNHTempINPUT("DNH_SYA_CD") & "'" & vbCrLf
                    sql = sql & "AND   TRI_TRI_CD = '" & rowDNHTempINPUT("DNH_TRI_CD") & "'" & vbCrLf
                    sql = sql & "AND   TRI_DEL_F = 0" & vbCrLf


                    ' Only chain mode 2 needs the supplier master, and only rows with TRI_DEL_F =
                    ' 0. Its first row later supplies the kana name and the telephone number.
                    dsDenpyo.Tables.Remove("ITMTRI")
                    ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITMTRI", sql)
                    dtTRI = dsDenpyo.Tables("ITMTRI").Copy

            End Select
        End If

        ' Header fields are read from the first header row only and are repeated on every report
        ' row.
        rowDNH = dtDNH.Rows(0)
        rowDNM = dtDNM.Select()

        'データ詰め込み
        Select Case ITZ99Z.p_intChainMod
            Case 2
                rowTRI = dtTRI.Rows(0)
        End Select

        ' One report row is added for each detail row. rowIndex moves in step with intRowMax, so
        ' rowDNM(rowIndex) is the current detail row.
        For intRowMax = 0 To rowDNM.GetUpperBound(0)
            drNew = CType(ds.Tables(0).NewRow, DataRow)

            drNew("RA05A_SYA_CD") = rowDNH("DNH_SYA_CD")
            drNew("RA05A_BST_CD") = rowDNH("DNH_BST_CD")
            drNew("RA05A_GRP_CD") = rowDNH("DNH_GRP_CD")
            drNew("RA05A_MSE_CD") = rowDNH("DNH_MSE_CD")
            drNew("RA05A_TRI_CD") = rowDNH("DNH_TRI_CD")
            ' A null date becomes an empty string. Otherwise the date is converted to the Japanese
            ' era form when WSHENKAN is set, or copied as text when it is not. The same rule holds
            ' for DNH_HAT_DT and DNH_TNH_DT below.
            If IsDBNull(rowDNH("DNH_NOU_DT")) = True Then
                drNew("RA05A_NOU_DT") = String.Empty
            Else
                If bln_wsHenkan = True Then
                    drNew("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(rowDNH("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    drNew("RA05A_NOU_DT") = CStr(rowDNH("DNH_NOU_DT"))
                End If
            End If

            drNew("RA05A_DEN_NO") = rowDNH("DNH_DEN_NO")
            drNew("RA05A_DEN_EDA") = rowDNH("DNH_DEN_EDA")
            drNew("RA05A_DAT_KBN") = rowDNH("DNH_DAT_KBN")

            drNew("RA05A_SYA_NM") = rowDNH("DNH_SYA_NM")
            drNew("RA05A_BST_NM") = rowDNH("DNH_BST_NM")
            drNew("RA05A_GRP_NM") = rowDNH("DNH_GRP_NM")
            drNew("RA05A_MSE_NM") = rowDNH("DNH_MSE_NM")
            drNew("RA05A_BUN_CD") = rowDNH("DNH_BUN_CD")
            drNew("RA05A_DEN_KBN") = rowDNH("DNH_DEN_KBN")
            drNew("RA05A_TRI_NM1") = rowDNH("DNH_TRI_NM1")
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    ' In chain mode 2 the second and third supplier name fields take the ITMTRI
                    ' kana name and telephone number instead of the header's own values.
                    drNew("RA05A_TRI_NM2") = rowTRI("TRI_TRI_KANA")
                    drNew("RA05A_TRI_NM3") = rowTRI("TRI_TEL")
                Case Else
                    drNew("RA05A_TRI_NM2") = rowDNH("DNH_TRI_NM2")
                    drNew("RA05A_TRI_NM3") = rowDNH("DNH_TRI_NM3")
            End Select
            If IsDBNull(rowDNH("DNH_HAT_DT")) = True Then
                drNew("RA05A_HAT_DT") = String.Empty
            Else
                If bln_wsHenkan = True Then
                    drNew("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(rowDNH("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    drNew("RA05A_HAT_DT") = CStr(rowDNH("DNH_HAT_DT"))
                End If
            End If
            drNew("RA05A_BIN") = rowDNH("DNH_BIN")
            drNew("RA05A_URI_KBN") = rowDNH("DNH_URI_KBN")
            drNew("RA05A_BIKO") = rowDNH("DNH_BIKO")
            drNew("RA05A_FIL_CHR1") = rowDNH("DNH_FIL_CHR1")
            drNew("RA05A_FIL_CHR2") = rowDNH("DNH_FIL_CHR2")
            drNew("RA05A_FIL_CHR3") = rowDNH("DNH_FIL_CHR3")
            drNew("RA05A_FIL_CHR4") = rowDNH("DNH_FIL_CHR4")
            drNew("RA05A_FIL_CHR5") = rowDNH("DNH_FIL_CHR5")
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    ' In chain mode 2, RA05A_FIL_NUM1 is left blank rather than taking the header
                    ' value.
                    drNew("RA05A_FIL_NUM1") = ""
                Case Else
                    drNew("RA05A_FIL_NUM1") = rowDNH("DNH_FIL_NUM1")
            End Select
            drNew("RA05A_FIL_NUM2") = rowDNH("DNH_FIL_NUM2")
            drNew("RA05A_FIL_NUM3") = rowDNH("DNH_FIL_NUM3")
            drNew("RA05A_FIL_NUM4") = rowDNH("DNH_FIL_NUM4")
            drNew("RA05A_FIL_NUM5") = rowDNH("DNH_FIL_NUM5")

            If IsDBNull(rowDNH("DNH_TNH_DT")) = True Then
                '店納品予定日ブランク
                drNew("RA05A_TNH_DT") = String.Empty
            Else
                If bln_wsHenkan = True Then
                    drNew("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(rowDNH("DNH_TNH_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                Else
                    drNew("RA05A_TNH_DT") = CStr(rowDNH("DNH_TNH_DT"))
                End If
            End If
            If IsDBNull(rowDNH("DNH_JTS_DT")) = True Then
                'JTS伝送日ブランク
                drNew("RA05A_JTS_DT") = String.Empty
            Else
                ' Unlike the other dates, DNH_JTS_DT is never converted to the era form.
                drNew("RA05A_JTS_DT") = CStr(rowDNH("DNH_JTS_DT"))
            End If
            '明細詰め込み
            drNew("RA05A_GYO_NO") = rowDNM(rowIndex)("DNM_GYO_NO")
            drNew("RA05A_JAN_CD") = rowDNM(rowIndex)("DNM_JAN_CD")
            drNew("RA05A_SHO_CD") = rowDNM(rowIndex)("DNM_SHO_CD")
            drNew("RA05A_HSH_CD") = rowDNM(rowIndex)("DNM_HSH_CD")
            drNew("RA05A_SHO_NM") = rowDNM(rowIndex)("DNM_SHO_NM")
            drNew("RA05A_SHO_KKK") = rowDNM(rowIndex)("DNM_SHO_KKK")
            drNew("RA05A_SHO_IRO") = rowDNM(rowIndex)("DNM_SHO_IRO")
            drNew("RA05A_SHO_SIZ") = rowDNM(rowIndex)("DNM_SHO_SIZ")
            drNew("RA05A_IRISU") = rowDNM(rowIndex)("DNM_IRISU")
            ' RA05A_DBL_IRISU takes the same DNM_IRISU value as RA05A_IRISU.
            drNew("RA05A_DBL_IRISU") = rowDNM(rowIndex)("DNM_IRISU")
            drNew("RA05A_HTN_SU") = rowDNM(rowIndex)("DNM_HTN_SU")
            drNew("RA05A_TANI") = rowDNM(rowIndex)("DNM_TANI")
            drNew("RA05A_SU") = rowDNM(rowIndex)("DNM_SU")
            drNew("RA05A_GEN_TAN") = rowDNM(rowIndex)("DNM_GEN_TAN")
            drNew("RA05A_BAI_TAN") = rowDNM(rowIndex)("DNM_BAI_TAN")
            drNew("RA05A_GEN_GAK") = rowDNM(rowIndex)("DNM_GEN_GAK")
            drNew("RA05A_BAI_GAK") = rowDNM(rowIndex)("DNM_BAI_GAK")

            drNew("RA05A_TEI_SU") = rowDNM(rowIndex)("DNM_TEI_SU")
            drNew("RA05A_TEI_HTN") = rowDNM(rowIndex)("DNM_TEI_HTN")
            drNew("RA05A_TEI_GEN") = rowDNM(rowIndex)("DNM_TEI_GEN")
            drNew("RA05A_TEI_BAI") = rowDNM(rowIndex)("DNM_TEI_BAI")
            drNew("RA05A_TEI_GNK") = rowDNM(rowIndex)("DNM_TEI_GNK")
            drNew("RA05A_TEI_BIK") = rowDNM(rowIndex)("DNM_TEI_BIK")

            ' The detail FIL_CHR1-5 and FIL_NUM1-5 fields go to report fields 6-10. This keeps
            ' them apart from the header's fields 1-5.
            drNew("RA05A_FIL_CHR6") = rowDNM(rowIndex)("DNM_FIL_CHR1")
            drNew("RA05A_FIL_CHR7") = rowDNM(rowIndex)("DNM_FIL_CHR2")
            drNew("RA05A_FIL_CHR8") = rowDNM(rowIndex)("DNM_FIL_CHR3")
            drNew("RA05A_FIL_CHR9") = rowDNM(rowIndex)("DNM_FIL_CHR4")
            drNew("RA05A_FIL_CHR10") = rowDNM(rowIndex)("DNM_FIL_CHR5")
            drNew("RA05A_FIL_NUM6") = rowDNM(rowIndex)("DNM_FIL_NUM1")
            drNew("RA05A_FIL_NUM7") = rowDNM(rowIndex)("DNM_FIL_NUM2")
            drNew("RA05A_FIL_NUM8") = rowDNM(rowIndex)("DNM_FIL_NUM3")
            drNew("RA05A_FIL_NUM9") = rowDNM(rowIndex)("DNM_FIL_NUM4")
            drNew("RA05A_FIL_NUM10") = rowDNM(rowIndex)("DNM_FIL_NUM5")


            drNew("RA05A_KPN_RYU") = rowDNM(rowIndex)("DNM_KPN_RYU")

            rowIndex = rowIndex + 1
            ds.Tables(0).Rows.Add(drNew)

        Next

        ' Zero detail rows leave rowIndex at 0, so message 10 is shown and False is returned, the
        ' same as when no header is found.
        If rowIndex = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA064")
            LPblnCreateDSDenpyo = False
            Exit Function
        Else
            LPblnCreateDSDenpyo = True
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' SAMITチェックデジット計算
    ''' </summary>
    ''' <returns>CheckDigit</returns>
    ''' <remarks>CheckDigitの計算をおこないます</remarks>
    Private Function LPstrGetCheckDigit_peldenix(ByVal val As String) As String
        Dim intMulti As Integer
        Dim strBuf As String
        Dim intSum As Integer
        Dim intDigit As Integer

        Dim i As Integer

        ' Going from the rightmost digit leftward, weights of 2 and 1 alternate, starting with 2.
        ' A two-digit product counts as the sum of its digits. The check digit is (10 - sum mod
        ' 10) mod 10. For example, "12" gives 2*2=4 plus 1*1=1, a sum of 5, so the result is "5".
        intMulti = 2
        intSum = 0
        For i = val.Length To 1 Step -1
            ' The character is multiplied by relying on VB's implicit conversion from string to
            ' number, so a character that is not a digit raises a conversion error.
            strBuf = CType(val.Substring(i - 1, 1) * intMulti, String)

            If strBuf.Length > 1 Then
                ' Weights of 2 and 1 give a product of at most 18. For example, 7*2=14 adds 1+4=5.
                intSum = intSum + (CInt(Mid(strBuf, 1, 1)) + CInt(Mid(strBuf, 2, 1)))
            Else
                intSum = intSum + CInt(strBuf)
            End If

            Select Case intMulti
                Case 1
                    intMulti = 2
                Case 2
                    intMulti = 1
            End Select
        Next
        intDigit = CInt(intSum Mod 10)
        ' A sum that is a multiple of 10 gives "0" rather than "10". An empty val also gives "0".
        If intDigit = 0 Then
            LPstrGetCheckDigit_peldenix = CType(0, String)
        Else
            LPstrGetCheckDigit_peldenix = CType(10 - (intSum Mod 10), String)
        End If
    End Function

#Region "メンバー関数"
    ''' <summary>
    ''' 名前に含まれる数字から表示上の行番号を取得する
    ''' </summary>
    ''' <param name="strName">コントロール名</param>
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        Dim strNum As String = ""
        ' Every digit in the name is joined in order, wherever it sits. "cboShoCD12" gives 12, but
        ' a name like "a1b3" gives 13.
        For i As Integer = 0 To strName.Length - 1
            If IsNumeric(strName.Chars(i)) Then
                strNum &= CStr(strName.Chars(i))
            End If
        Next

        ' With no digits, Val("") gives 0.
        Return CInt(Val(strNum))

    End Function

    Private Function LPintGetDataIndex(ByVal strName As String) As Integer
        ' Turns the one-based number in the control name into a data row index using intStartRow.
        ' For example, "cboShoCD3" with intStartRow 5 gives 3 - 1 + 4 = 6.
        Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)

    End Function
#End Region
End Class

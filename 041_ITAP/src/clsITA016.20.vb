' Builds the report dataset for a horizontal picking list and provides the lookups it relies on.
' CreateDSPicking_Yoko loads the report schema named in the system configuration and reads detail
' rows into a work table. It then packs consecutive rows that share one item key into wide report
' rows, putting one source row in each numbered slot. Each time the key changes, it calls
' LPdblSUM_SU to total that item's quantity across matching slip lines. ITZ99Z.p_intChainMod
' selects the key columns, the slots per row, and the total query's filters and grouping, so both
' methods must agree on it. TRI_strData reads one vendor field, and checkCenterCorrespond looks
' for the file named by strCheckCenter beside the application's bin folder.
Imports System.Text
Imports ITZP

Partial Public Class ClsITA016

#Region "  変数  "

#End Region

#Region "  DS生成  "
    ' 2006/09/21 指定伝票でのピッキングリスト生成
    Public Function CreateDSPicking_Yoko(ByRef ds As DataSet) As Boolean
        Dim strXMLPath As String
        Dim rptentity As String = "RPTITA044"
        Dim strSchemaPath As String
        Dim intSeq As Integer = 0
        ' Number of slot columns per report row. It is overwritten on every pass before use: 4 in
        ' mode 2 and 16 otherwise.
        Dim intSetCount As Integer = 16
        Dim dsOriginal As New DataSet
        Dim intCount As Integer
        Dim intDataCount As Integer
        Dim row As DataRow
        Dim rowSrc() As DataRow
        Dim ref_Row() As DataRow

        Dim strWork As String = String.Empty
        Dim strSaveItem As String = String.Empty

        Dim strColMSE_CD As String
        Dim strColMSE_NM As String
        Dim strColDNM_SU As String
        Dim strColDEN_NO As String
        Dim strColTEI_HTN As String

        ' ds is replaced before any early exit, so the caller always gets a new dataset back, even
        ' on a False return.
        ds = Nothing
        ds = New DataSet
        strSchemaPath = String.Empty
        ' Looks up the schema file for report RPTITA044. A missing entry or a DBNull value leaves
        ' strSchemaPath empty, and the check below then shows message 4 and exits, returning the
        ' Boolean default False.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", rptentity, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), ref_Row) = True Then
            If IsDBNull(ref_Row(0).Item("VALUE")) = False Then
                strXMLPath = ref_Row(0).Item("VALUE")
                strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strXMLPath)
            End If
        End If

        If strSchemaPath = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "ClsITA016")
            Exit Function
        End If

        ' The schema defines ds.Tables(0). It must contain the RA044_ slot columns up to the
        ' largest intSetCount, because the loop writes to them by number.
        ds.ReadXmlSchema(strSchemaPath)

        '1. データ取得
        ITZ99Z.p_ITZ09D.OpenDataSet(dsOriginal, "DENPYO", LPstrMakeSQL_YOKO)
        ' Rows are processed in the order the query returns them. Grouping depends on equal keys
        ' arriving consecutively: a key that reappears after a different key starts another report
        ' row.
        Dim dtbOriginal As DataTable = dsOriginal.Tables("DENPYO").Copy()

        With ITZ99Z.p_ITZ09D
            Try
                rowSrc = dtbOriginal.Select()
                For intDataCount = 0 To rowSrc.GetUpperBound(0)
                    intCount += 1
                    ' The previous row's key is saved before strWork is rebuilt, so a change can
                    ' be detected. If the first row's key is empty, a row still starts (1 Mod
                    ' intSetCount = 1), but it takes the blank-product branch.
                    strSaveItem = strWork '2006/10/18 1点ごとの改頁に使用
                    ' Item key per mode: mode 2 joins GRP_CD, NOU_DT, SHO_NM and HSH_CD. Mode 3
                    ' uses NOU_DT, JAN_CD, SHO_KKK and SHO_NM, and other modes use SHO_CD in place
                    ' of JAN_CD. The parts are joined without separators.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            strWork = GetString(rowSrc(intDataCount).Item("GRP_CD")) & _
                                      GetString(rowSrc(intDataCount).Item("NOU_DT")) & _
                                      GetString(rowSrc(intDataCount).Item("SHO_NM")) & _
                                      GetString(rowSrc(intDataCount).Item("HSH_CD"))
                        Case 3
                            strWork = GetString(rowSrc(intDataCount).Item("NOU_DT")) & _
                                      GetString(rowSrc(intDataCount).Item("JAN_CD")) & _
                                      GetString(rowSrc(intDataCount).Item("SHO_KKK")) & _
                                      GetString(rowSrc(intDataCount).Item("SHO_NM"))
                        Case Else
                            strWork = GetString(rowSrc(intDataCount).Item("NOU_DT")) & _
                                      GetString(rowSrc(intDataCount).Item("SHO_CD")) & _
                                      GetString(rowSrc(intDataCount).Item("SHO_KKK")) & _
                                      GetString(rowSrc(intDataCount).Item("SHO_NM"))
                    End Select

                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            intSetCount = 4
                        Case Else
                            intSetCount = 16
                    End Select
                    ' A new report row starts on a key change or on slot overflow. For example, in
                    ' the default mode 16 rows with the same key fill slots 1 to 16. The 17th
                    ' gives 17 Mod 16 = 1 and starts a continuation row. In mode 2 the 5th row
                    ' gives 5 Mod 4 = 1.
                    If intCount Mod intSetCount = 1 Or strWork <> strSaveItem Then
                        '1-2. 改ページ判定
                        '同一伝票内でページ数が16を超える場合。

                        'データセット格納
                        If intSeq > 0 Then
                            ' A row is added only when the next one starts, or after the loop.
                            ' intSeq > 0 means a row is already pending.
                            ds.Tables(0).Rows.Add(row)
                        End If
                        intSeq = intSeq + 1
                        ' Resetting to 1 places the current source row in slot 1 and restarts the
                        ' Mod count for the new report row.
                        intCount = 1
                        row = ds.Tables(0).NewRow
                        row("RA044_SYA_CD") = GetString(rowSrc(intDataCount).Item("SYA_CD"))
                        row("RA044_TRI_CD") = GetString(rowSrc(intDataCount).Item("TRI_CD"))
                        row("RA044_TRI_NM") = GetString(rowSrc(intDataCount).Item("TRI_NM"))

                        ' A NOU_DT of 0 prints as blank, and other values are formatted by
                        ' EditDateSrash. The comparison requires NOU_DT to be numeric rather than
                        ' DBNull.
                        If rowSrc(intDataCount).Item("NOU_DT") = 0 Then
                            row("RA044_NOU_DT") = String.Empty
                        Else
                            row("RA044_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(rowSrc(intDataCount).Item("NOU_DT"))
                        End If
                        ' In mode 2, YOBI1 gets GRP_CD on every new row, including continuation
                        ' rows. The blank branch below leaves YOBI1 untouched in mode 2.
                        Select Case ITZ99Z.p_intChainMod
                            Case 2
                                row("RA044_YOBI1") = GetString(rowSrc(intDataCount).Item("GRP_CD"))
                        End Select
                        '2006/10/18 供給品コードが変わったときのみ再計算
                        If strWork <> strSaveItem Then
                            ' The total is computed only on a key's first report row, so
                            ' continuation rows get no RA044_SUM_SU. The arguments follow the
                            ' per-mode key columns: LPdblSUM_SU receives HSH_CD and GRP_CD in mode
                            ' 2 and JAN_CD in mode 3, whatever its parameter names say.
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                    row("RA044_SUM_SU") = LPdblSUM_SU(rowSrc(intDataCount).Item("NOU_DT"), GetString(rowSrc(intDataCount).Item("HSH_CD")), GetString(rowSrc(intDataCount).Item("GRP_CD")), GetString(rowSrc(intDataCount).Item("SHO_NM")))
                                Case 3
                                    row("RA044_SUM_SU") = LPdblSUM_SU(rowSrc(intDataCount).Item("NOU_DT"), GetString(rowSrc(intDataCount).Item("JAN_CD")), GetString(rowSrc(intDataCount).Item("SHO_KKK")), GetString(rowSrc(intDataCount).Item("SHO_NM")))
                                Case Else
                                    row("RA044_SUM_SU") = LPdblSUM_SU(rowSrc(intDataCount).Item("NOU_DT"), GetString(rowSrc(intDataCount).Item("SHO_CD")), GetString(rowSrc(intDataCount).Item("SHO_KKK")), GetString(rowSrc(intDataCount).Item("SHO_NM")))
                            End Select

                            row("RA044_JAN_CD") = GetString(rowSrc(intDataCount).Item("JAN_CD"))
                            row("RA044_SHO_CD") = GetString(rowSrc(intDataCount).Item("SHO_CD"))
                            row("RA044_SHO_NM") = GetString(rowSrc(intDataCount).Item("SHO_NM"))
                            row("RA044_SHO_KKK") = GetString(rowSrc(intDataCount).Item("SHO_KKK"))
                            row("RA044_SHO_SIZ") = GetString(rowSrc(intDataCount).Item("SHO_SIZ"))
                            row("RA044_SHO_IRO") = GetString(rowSrc(intDataCount).Item("SHO_IRO"))
                            row("RA044_GEN_TAN") = GetDouble(rowSrc(intDataCount).Item("GEN_TAN"))
                            row("RA044_GEN_GAK") = GetDouble(rowSrc(intDataCount).Item("GEN_GAK"))
                            row("RA044_BAI_TAN") = GetDouble(rowSrc(intDataCount).Item("BAI_TAN"))
                            row("RA044_BAI_GAK") = GetDouble(rowSrc(intDataCount).Item("BAI_GAK"))

                            row("RA044_YOBI3") = GetString(rowSrc(intDataCount).Item("FIL_CHR3"))
                            ' Mode 2 stores IRISU as a number in YOBI2 and sets HSH_CD. Other
                            ' modes copy FIL_CHR1 and FIL_CHR2 into YOBI1 and YOBI2 and leave
                            ' HSH_CD unset.
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                    row("RA044_YOBI2") = GetDouble(rowSrc(intDataCount).Item("IRISU"))
                                    row("RA044_HSH_CD") = GetString(rowSrc(intDataCount).Item("HSH_CD"))
                                Case Else
                                    row("RA044_YOBI1") = GetString(rowSrc(intDataCount).Item("FIL_CHR1"))
                                    row("RA044_YOBI2") = GetString(rowSrc(intDataCount).Item("FIL_CHR2"))
                            End Select
                        Else
                            ' On a continuation row of an overflowing key, product text is blanked
                            ' and amounts are set to 0, so the item details print only on its
                            ' first row.
                            row("RA044_JAN_CD") = String.Empty
                            row("RA044_SHO_CD") = String.Empty
                            row("RA044_HSH_CD") = String.Empty
                            row("RA044_SHO_NM") = String.Empty
                            row("RA044_SHO_KKK") = String.Empty
                            row("RA044_SHO_SIZ") = String.Empty
                            row("RA044_SHO_IRO") = String.Empty
                            Select Case ITZ99Z.p_intChainMod
                                Case 2
                                Case Else
                                    row("RA044_YOBI1") = String.Empty
                            End Select
                            row("RA044_YOBI2") = String.Empty
                            row("RA044_YOBI3") = String.Empty
                            row("RA044_GEN_TAN") = 0
                            row("RA044_GEN_GAK") = 0
                            row("RA044_BAI_TAN") = 0
                            row("RA044_BAI_GAK") = 0
                        End If
                    End If
                    ' Slot columns are numbered by intCount. For example, the third source row in
                    ' a report row fills RA044_MSE_CD3, RA044_MSE_NM3 and RA044_SU3.
                    strColMSE_CD = "RA044_MSE_CD" & intCount
                    strColMSE_NM = "RA044_MSE_NM" & intCount
                    strColDNM_SU = "RA044_SU" & intCount
                    row(strColMSE_CD) = GetString(rowSrc(intDataCount).Item("MSE_CD"))
                    row(strColMSE_NM) = GetString(rowSrc(intDataCount).Item("MSE_NM"))
                    row(strColDNM_SU) = GetDouble(rowSrc(intDataCount).Item("DNM_SU"))

                    ' Mode 2 also fills a per-slot slip number column and a TEI_HTN column.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            strColDEN_NO = "RA044_DEN_NO" & intCount
                            strColTEI_HTN = "RA044_TEI_HTN" & intCount

                            row(strColDEN_NO) = GetString(rowSrc(intDataCount).Item("DEN_NO"))
                            row(strColTEI_HTN) = GetDouble(rowSrc(intDataCount).Item("TEI_HTN"))
                    End Select


                Next
                dtbOriginal = Nothing

                'データセット格納
                If intSeq = 0 Then
                    ' With no source rows, no report row was ever started. Message 10 is shown and
                    ' the function returns False, leaving ds with empty schema tables.
                    ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "ClsITA016")
                    Exit Function
                Else
                    ' Adds the last pending row, which the loop never adds itself.
                    ds.Tables(0).Rows.Add(row)
                End If

            Catch oExcept As Exception
                ' Any error while building shows the exception text and logs the class, method and
                ' message, then returns False. Rows added before the error stay in ds.
                MsgBox(oExcept.ToString)

                ITZ99Z.WriteLog(New String() {"ClsITA016", _
                                        "CreateDSPicking_Yoko", _
                                        oExcept.Message})
                Return False
            End Try
            Return True
        End With


    End Function
#End Region

#Region "  数量取得処理  "
    ''' <summary>
    ''' Totals DNM_SU for one date and item over slip lines whose header matches the chain, the
    ''' receive time in strReceive and DEL_F = 0. The result is 0 when the reader does not open.
    ''' </summary>
    Private Function LPdblSUM_SU(ByVal strNou As String, _
                                 ByVal strSHO_CD As String, _
                                 ByVal strSHO_KKK As String, _
                                 ByVal strSHO_NM As String) As Double
        Dim dblResult As Double

        Dim strSQL As String

        strSQL = "select "
        strSQL += " SUM(ITTDNM.DNM_SU) AS DNM_SU " & vbCrLf
        strSQL += " FROM ITTDNH LEFT JOIN ITTDNM " & vbCrLf
        strSQL += " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
        strSQL += " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
        strSQL += " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
        strSQL += " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
        strSQL += " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
        strSQL += " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
        strSQL += " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf

        ' The chain code always filters headers, but the vendor code applies only outside mode 2,
        ' so mode 2 totals span every vendor of the chain.
        strSQL += " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        Select Case ITZ99Z.p_intChainMod
            Case 2
            Case Else
                strSQL += " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        End Select

        ' strNou is the converted NOU_DT and is compared unquoted with DNH_TNH_DT. A NOU_DT of 0
        ' arrives as "0", not as empty, so it matches TNH_DT = 0 rather than IS NULL.
        If strNou = String.Empty Then
            strSQL += " AND ITTDNH.DNH_TNH_DT IS NULL" & vbCrLf
        Else
            strSQL += " AND ITTDNH.DNH_TNH_DT = " & strNou & vbCrLf
        End If
        ' An empty argument becomes an IS NULL test rather than = ''. Single quotes in text values
        ' are doubled so each literal stays intact.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                If strSHO_CD = String.Empty Then
                    strSQL += " AND ITTDNM.DNM_HSH_CD IS NULL" & vbCrLf
                Else
                    strSQL += " AND ITTDNM.DNM_HSH_CD = '" & Replace(strSHO_CD, "'", "''") & "'" & vbCrLf
                End If
            Case 3
                If strSHO_CD = String.Empty Then
                    strSQL += " AND ITTDNM.DNM_JAN_CD IS NULL" & vbCrLf
                Else
                    strSQL += " AND ITTDNM.DNM_JAN_CD = '" & Replace(strSHO_CD, "'", "''") & "'" & vbCrLf
                End If
            Case Else
                If strSHO_CD = String.Empty Then
                    strSQL += " AND ITTDNM.DNM_SHO_CD IS NULL" & vbCrLf
                Else
                    strSQL += " AND ITTDNM.DNM_SHO_CD = '" & Replace(strSHO_CD, "'", "''") & "'" & vbCrLf
                End If
        End Select

        Select Case ITZ99Z.p_intChainMod
            Case 2
                If strSHO_KKK = String.Empty Then
                    strSQL += " AND ITTDNH.DNH_GRP_CD IS NULL" & vbCrLf
                Else
                    strSQL += " AND ITTDNH.DNH_GRP_CD = '" & Replace(strSHO_KKK, "'", "''") & "'" & vbCrLf
                End If
            Case Else
                If strSHO_KKK = String.Empty Then
                    strSQL += " AND ITTDNM.DNM_SHO_KKK IS NULL" & vbCrLf
                Else
                    strSQL += " AND ITTDNM.DNM_SHO_KKK = '" & Replace(strSHO_KKK, "'", "''") & "'" & vbCrLf
                End If
        End Select

        If strSHO_NM = String.Empty Then
            strSQL += " AND ITTDNM.DNM_SHO_NM IS NULL" & vbCrLf
        Else
            strSQL += " AND ITTDNM.DNM_SHO_NM = '" & Replace(strSHO_NM, "'", "''") & "'" & vbCrLf
        End If

        ' Receive times are compared as text, with both DNH_RCV_DT and strReceive formatted by the
        ' same pattern, so they must match down to the second.
        strSQL += " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL += "Format(CDATE('" & strReceive & "'),'yyyy/MM/dd hh:mm:ss')" & vbCrLf

        strSQL += " AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf
        ' Grouping follows the mode: mode 3 groups by JAN_CD, others by SHO_CD, and mode 2 also
        ' adds GRP_CD and HSH_CD.
        Select Case ITZ99Z.p_intChainMod
            Case 3
                strSQL += " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_JAN_CD " & vbCrLf
            Case Else
                strSQL += " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD " & vbCrLf
        End Select
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL += " ,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbCrLf
        End Select


        ' Only the first result row is read.
        If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
            ITZ99Z.p_ITZ09D.p_oleRdr.Read()
            dblResult = ITZ99Z.p_ITZ09D.GetDouble(ITZ99Z.p_ITZ09D.p_oleRdr, "DNM_SU")
        End If
        ITZ99Z.p_ITZ09D.p_oleRdr.Close()

        Return dblResult

    End Function
#End Region

#Region "  納品センターに使用  "

    ''' <summary>
    ''' Returns TRI_TRI_KANA when i is 0 and TRI_TEL when i is 1, from active vendor records for the
    ''' current chain and vendor. Any other i, or no matching row, returns Nothing. Every matching
    ''' row is read, so with several rows the last row's value wins.
    ''' </summary>
    Private Function TRI_strData(ByVal i As Integer) As String

        '-------------------------------------------------------------------------------
        '   機　　能： 取引先テーブルの１件目を読み込む
        '-------------------------------------------------------------------------------
        Dim strName As String

        Dim strSQL As String

        strSQL = "SELECT * " & vbCrLf
        strSQL += "FROM ITMTRI" & vbCrLf
        strSQL += "WHERE TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
        strSQL += "AND TRI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
        strSQL += "AND TRI_DEL_F = 0" & vbCrLf

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                Do While .p_oleRdr.Read
                    Select Case i
                        Case 0
                            strName = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                        Case 1
                            strName = .GetString(.p_oleRdr, "TRI_TEL")
                    End Select
                Loop
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else
                '### ADD EXCEPTION オブジェクト参照がオブジェクトをインスタンスには設定されていません　対応
                Try
                    '### ADD 2007/11/05
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                End Try
            End If
        End With

        Return strName
    End Function

#End Region

#Region "  構造体  "
    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure
#End Region

#Region "  納品センター名匡体コード追加個別対応  "
    '------------------------------------------------------------------------------------------------------------
    '   機　　能： checkCenterCorrespond()
    '       説　明：    納品センター識別コードを追加するファイルの存在を確認する
    '------------------------------------------------------------------------------------------------------------
    Private Function checkCenterCorrespond() As Boolean

        Dim strAppPath As String
        Dim strWork As String = ""
        Try
            ' Takes the folder that holds the calling assembly's file.
            strAppPath = System.IO.Directory.GetParent(System.Reflection.Assembly.GetCallingAssembly.Location).FullName
            ' strWork is a String holding the 0-based position of the last "bin", or -1 if absent.
            ' It is converted back to a number for the test and for Mid.
            strWork = strAppPath.LastIndexOf("bin")
            If strWork > 0 Then
                ' Mid is 1-based, so a length of strWork - 1 also drops the separator before
                ' "bin". For "C:\App\bin" the index is 7 and the result is "C:\App".
                strWork = Mid(strAppPath, 1, strWork - 1)
                ' No separator is added here, so the file is found inside that folder only if
                ' strCheckCenter begins with one.
                If System.IO.File.Exists(strWork & strCheckCenter) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any error, such as a bad path, shows the message and stack trace and reports False.
            MsgBox(ex.Message() & vbCrLf & ex.StackTrace(), MsgBoxStyle.Exclamation, "納品センターコード追加個別対応")
            Return False

        End Try
    End Function

#End Region

End Class

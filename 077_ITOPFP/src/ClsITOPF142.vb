''' <summary>
''' Builds a query over the ITTSHH header table left-joined to its ITTSHT totals, then runs a query
''' and copies each result row into the first table of a DataSet whose layout comes from an XML
''' schema file. LPblnCreateDS takes SQL text, such as the string LPstrMakeSQL returns, plus a
''' schema path, and leaves the rows in dstemp. ITZ99Z supplies the company and vendor codes and the
''' reader used for the ITMTRI name lookup. ITO99Z supplies the reader for the main query. TLaddFlg
''' decides whether the ITTSHT total columns are copied into each row.
''' </summary>
Public Class ClsITOPF142

#Region "クラスの定義"

    'DB操作クラス定義
    Dim ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Only the two-argument constructor sets this; LPblnCreateDS reads its main query through
    ''' ITO99Z.p_ITZ09D, so it needs an instance built that way.
    ''' </summary>
    Dim ITO99Z As ITOP.ClsITO99Z

    ''' <summary>
    ''' Replaced by a new DataSet on each LPblnCreateDS call, so rows from an earlier call are
    ''' dropped; its first table gets one row per record read.
    ''' </summary>
    Public dstemp As DataSet

    ''' <summary>
    ''' After LPblnCreateDS it still points at the last row that was added.
    ''' </summary>
    Public tempDR As DataRow

    ''' <summary>
    ''' When True, LPblnCreateDS copies the nine ITTSHT total columns into each row; when False
    ''' those columns keep the default the schema gives them.
    ''' </summary>
    Public TLaddFlg As Boolean = True        '取引台帳への出力フラグ

#End Region

#Region "デフォルトコンストラクタ"
    Public Sub New()
        ' ITO99Z is left as Nothing here, so this instance can build SQL but cannot run
        ' LPblnCreateDS.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
    End Sub
    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     コンストラクタ</summary>
    ''' <param name="paraITZ99Z">
    '''     運用日付はコンストラクタで渡されなければならない</param>
    '''-------------------------------------------------------------------------------
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

    End Sub
#End Region

#Region "ＳＱＬ文生成処理"
    ''' <summary>
    ''' strPara1 filters SHH_MSE_CD, strPara2 to strPara4 filter SHH_SIME_DT, SHH_KIKAN_ST and
    ''' SHH_KIKAN_ED, and strPara5 filters SHH_ADD_DT; an empty string skips that filter. Text
    ''' values have single quotes doubled, and numeric ones pass through LPstrToNumber.
    ''' </summary>
    Public Function LPstrMakeSQL _
                        (ByVal strPara1 As String, _
                         ByVal strPara2 As String, _
                         ByVal strPara3 As String, _
                         ByVal strPara4 As String, _
                         Optional ByVal strPara5 As String = "") As String
        Dim strSQL As String
        ' When strPara5 is given, the vendor filter is dropped, so rows of any SHH_TRI_CD in the
        ' company can match that timestamp.
        Dim TlJudge As Boolean = True
        If strPara5 <> String.Empty Then
            TlJudge = False
        End If
        strSQL = "select * "
        ' The left join keeps header rows with no ITTSHT match; a total row joins only when all
        ' five key columns agree.
        strSQL = strSQL & "FROM ITTSHH LEFT JOIN ITTSHT ON ("
        strSQL = strSQL & " ITTSHH.SHH_SYA_CD = ITTSHT.SHT_SYA_CD) "
        strSQL = strSQL & " AND (ITTSHH.SHH_TRI_CD = ITTSHT.SHT_TRI_CD) "
        strSQL = strSQL & " AND (ITTSHH.SHH_KIKAN_ST = ITTSHT.SHT_KIKAN_ST) "
        strSQL = strSQL & " AND (ITTSHH.SHH_KIKAN_ED = ITTSHT.SHT_KIKAN_ED) "
        strSQL = strSQL & " AND (ITTSHH.SHH_ADD_DT = ITTSHT.SHT_ADD_DT) "
        strSQL = strSQL & " WHERE ITTSHH.SHH_DEL_F = 0 "
        strSQL = strSQL & " AND ITTSHH.SHH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf

        If TlJudge = True Then
            strSQL = strSQL & " AND ITTSHH.SHH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & _
                                                           "'" & vbCrLf
        End If

        If strPara1 <> String.Empty Then
            strSQL = strSQL & " AND ITTSHH.SHH_MSE_CD = '" & Replace(strPara1, "'", "''") & _
                                                           "'" & vbCrLf
        End If

        If strPara2 <> String.Empty Then
            ' For example, "20030731" is appended unquoted as 20030731; text that is not an
            ' integer throws before any SQL is returned.
            strSQL = strSQL & " AND ITTSHH.SHH_SIME_DT = " & LPstrToNumber(strPara2) & vbCrLf
        End If

        If strPara3 <> String.Empty Then
            strSQL = strSQL & " AND ITTSHH.SHH_KIKAN_ST = " & LPstrToNumber(strPara3) & vbCrLf
        End If

        If strPara4 <> String.Empty Then
            strSQL = strSQL & " AND ITTSHH.SHH_KIKAN_ED = " & LPstrToNumber(strPara4) & vbCrLf
        End If

        '単価変更対応
        If strPara5 <> String.Empty Then
            ' Both sides are compared as text from FORMAT, with the strPara5 text first turned
            ' into a date by CDATE.
            strSQL = strSQL & " AND FORMAT(ITTSHH.SHH_ADD_DT,'yyyy/MM/dd HH:MM:SS') = "
            strSQL = strSQL & "FORMAT(CDATE('" & Replace(strPara5, "'", "''") & "') , 'yyyy/MM/dd hh:mm:ss') " & vbCrLf
        End If

        ' Rows come out grouped by vendor, then registration time and period, so each vendor's
        ' slips stay together.
        strSQL = strSQL & " order by ITTSHH.SHH_TRI_CD , " & _
                          "ITTSHH.SHH_ADD_DT ," & _
                          "ITTSHH.SHH_KIKAN_ST,ITTSHH.SHH_KIKAN_ED, " & _
                          "ITTSHH.SHH_SIME_DT , " & _
                          "ITTSHH.SHH_MSE_CD ,ITTSHH.SHH_KEN_DT,ITTSHH.SHH_DEN_NO " & vbCrLf
        Return strSQL
    End Function

    ''' <summary>
    ''' NumberStyles.Integer allows only surrounding whitespace and a leading sign, so " 0042"
    ''' becomes "42". Letters or decimal points raise FormatException, and values beyond Long raise
    ''' OverflowException, so no quote can reach the SQL.
    ''' </summary>
    Private Function LPstrToNumber(ByVal strValue As String) As String
        Return Long.Parse(strValue, System.Globalization.NumberStyles.Integer, _
                          System.Globalization.CultureInfo.InvariantCulture) _
                   .ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region
    Private dsTempTL As DataSet

    ''' <summary>
    ''' Returns True when at least one row was added to dstemp; returns False when none were added
    ''' or the reader could not be opened.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String, ByVal strSchemaPath As String) As Boolean
        Dim lngcnt As Integer = 0
        dstemp = Nothing
        dstemp = New DataSet
        Dim TrimSQL As String
        ' Parallel name and code arrays. Each kept ITMTRI row resizes them to count plus one
        ' slots, so three kept rows give four slots, with indexes 0 to 2 filled and the last one
        ' Nothing.
        Dim Trimkana(1) As String
        Dim Trimcode(1) As String
        Dim intTRIcount As Integer = 0

        TrimSQL = " SELECT * FROM ITMTRI WHERE TRI_SYA_CD ='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' "

        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, TrimSQL) = True Then
                While .p_oleRdr.Read
                    ' Vendors whose kana is null are skipped, so they never get a name in the
                    ' report.
                    If IsDBNull(.p_oleRdr("TRI_TRI_KANA")) = False Then
                        intTRIcount = intTRIcount + 1
                        ReDim Preserve Trimkana(intTRIcount)
                        ReDim Preserve Trimcode(intTRIcount)
                        Trimkana(intTRIcount - 1) = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                        Trimcode(intTRIcount - 1) = .GetString(.p_oleRdr, "TRI_TRI_CD")

                    End If

                End While
                .p_oleRdr.Close()
            End If
        End With

        'Diskから
        dstemp.ReadXmlSchema(strSchemaPath)

        ' The main query runs on ITO99Z's reader, not on the one used for the vendor lookup above.
        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) = True Then
                While .p_oleRdr.Read
                    '印字用データセットの取得
                    '--------------------------------------------------------
                    '   (2)データセットへの格納
                    '--------------------------------------------------------
                    tempDR = dstemp.Tables(0).NewRow
                    tempDR.Item("F101_ERR") = ""
                    ' Only the date part of the registration timestamp is kept.
                    tempDR.Item("F101_RCV_DT") = _
                        Format(.GetDate(.p_oleRdr, "SHH_ADD_DT"), "yyyy/MM/dd")
                    tempDR.Item("F101_TRI_CD") = .GetString(.p_oleRdr, "SHH_TRI_CD")
                    If Trimkana.Length > 0 Then
                        ' If no ITMTRI row was kept, Trimkana(0) is Nothing, which VB string
                        ' comparison treats as equal to String.Empty, so the name becomes "".
                        If Trimkana(0) <> String.Empty Then
                            Dim intCount As Integer = Trimkana.Length
                            ' intTRIcount is reused as the loop variable; the first matching code
                            ' wins, and if none matches, F101_TRI_NM is not set.
                            For intTRIcount = 0 To intCount - 1
                                If Trimcode(intTRIcount) = .GetString(.p_oleRdr, "SHH_TRI_CD") Then
                                    tempDR.Item("F101_TRI_NM") = Trimkana(intTRIcount)
                                    Exit For
                                End If
                            Next
                        Else
                            tempDR.Item("F101_TRI_NM") = ""
                        End If
                    Else
                        tempDR.Item("F101_TRI_NM") = ""
                    End If

                    ' The pattern puts slashes into an eight-digit number, so 20030731 becomes
                    ' 2003/07/31.
                    tempDR.Item("F101_SIME_DT") = _
                        Format(.GetLng(.p_oleRdr, "SHH_SIME_DT"), "####/##/##")
                    tempDR.Item("F101_KIKAN") = _
                        Format(.GetLng(.p_oleRdr, "SHH_KIKAN_ST"), "####/##/##") & _
                         " ～ " & _
                         Format(.GetLng(.p_oleRdr, "SHH_KIKAN_ED"), "####/##/##")
                    tempDR.Item("F101_MSE_CD") = .GetString(.p_oleRdr, "SHH_MSE_CD")
                    tempDR.Item("F101_SYA_NM") = .GetString(.p_oleRdr, "SHH_SYA_NM")
                    tempDR.Item("F101_MSE_NM") = .GetString(.p_oleRdr, "SHH_MSE_NM")
                    tempDR.Item("F101_KEN_DT") = _
                        Format(.GetLng(.p_oleRdr, "SHH_KEN_DT"), "####/##/##")
                    tempDR.Item("F101_DEN_KBN") = .GetString(.p_oleRdr, "SHH_DEN_KBN")
                    tempDR.Item("F101_DEN_NO") = .GetString(.p_oleRdr, "SHH_DEN_NO")
                    tempDR.Item("F101_URI_KBN") = .GetString(.p_oleRdr, "SHH_URI_KBN")
                    tempDR.Item("F101_BUMON_CD") = .GetString(.p_oleRdr, "SHH_BUMON_CD")
                    tempDR.Item("F101_KOUMOKU_CD") = .GetString(.p_oleRdr, "SHH_KOU_CD")

                    tempDR.Item("F101_HAT_DT") = _
                        Format(.GetLng(.p_oleRdr, "SHH_HAT_DT"), "####/##/##")
                    tempDR.Item("F101_SEI_KIN") = .GetDouble(.p_oleRdr, "SHH_SK_GAK")
                    tempDR.Item("F101_SEI_TAX") = .GetDouble(.p_oleRdr, "SHH_SHO_GAK")

                    tempDR.Item("F101_SEI_KBN") = .GetString(.p_oleRdr, "SHH_SK_KBN")
                    tempDR.Item("F101_SHR_KIN") = .GetDouble(.p_oleRdr, "SHH_SHR_GAK")

                    tempDR.Item("F101_SHR_CD") = .GetString(.p_oleRdr, "SHH_SHR_HO")
                    tempDR.Item("F101_SHR_KBN") = .GetString(.p_oleRdr, "SHH_SHR_KBN")

                    '取引先台帳が還元されていない場合の処理　2003.07.30
                    If TLaddFlg = True Then
                        ' These columns come from the left-joined ITTSHT side, which has no match
                        ' when no total row exists for the header.
                        tempDR.Item("F101_TTL_DEN_CNT") = .GetDouble(.p_oleRdr, "SHT_DEN_SU")
                        tempDR.Item("F101_TTL_SHR_CNT") = .GetDouble(.p_oleRdr, "SHT_SHR_DEN")
                        tempDR.Item("F101_TTL_TEI_CNT") = .GetDouble(.p_oleRdr, "SHT_SHR_TEI")
                        tempDR.Item("F101_TTL_MI_CNT") = .GetDouble(.p_oleRdr, "SHT_MI_DEN")
                        tempDR.Item("F101_TTL_SEI_KIN") = .GetDouble(.p_oleRdr, "SHT_SK_KEI")
                        tempDR.Item("F101_TTL_SEI_TAX") = .GetDouble(.p_oleRdr, "SHT_SHO_KEI")
                        tempDR.Item("F101_TTL_SHR_KIN") = .GetDouble(.p_oleRdr, "SHT_SHR_KEI")
                        tempDR.Item("F101_TTL_SHR_TAX") = .GetDouble(.p_oleRdr, "SHT_SHSHO_KEI")
                        tempDR.Item("F101_TTL_SHR_TTL") = .GetDouble(.p_oleRdr, "SHT_ZEI_KEI")
                    End If
                    '-----------------------------

                    lngcnt = lngcnt + 1
                    dstemp.Tables(0).Rows.Add(tempDR)
                End While
                .p_oleRdr.Close()
                .p_oleRdr = Nothing
                '-----処理対象件数のチェック---------------------
                '   処理対象件数＝0件の場合は処理を終了
                '------------------------------------------------
                If lngcnt = 0 Then
                    LPblnCreateDS = False
                    Exit Function
                End If
                LPblnCreateDS = True
            Else
                ' The reader could not be opened. It is closed with any error ignored, and the
                ' function ends without setting its value, so it returns False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch
                End Try
            End If
        End With

    End Function


End Class

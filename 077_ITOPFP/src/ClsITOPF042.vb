' Loads rows from ITTSKH, optionally matched to ITTSHT totals, into a DataSet laid out by an XML
' schema. LPstrMakeSQL builds the filtered, ordered query from the chain and vendor codes held by
' ITZ99Z plus the caller's filters, and passes numeric filters through LPstrNumericCond.
' LPblnCreateDS then reads supplier kana names from ITMTRI through ITZ99Z's reader, runs the query
' through ITO99Z's reader, and fills dstemp's first table. Set TLaddFlg and KAKUNIN_flg before
' calling LPblnCreateDS, because they decide which columns each row gets.
Imports ITBP.ComFunction

Public Class ClsITOPF042
    ''' <summary>
    ''' Supplies the chain and vendor codes used in both queries and the reader for the ITMTRI
    ''' lookup.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
    ''' <summary>
    ''' Supplies the reader that runs the main query in LPblnCreateDS.
    ''' </summary>
    Private ITO99Z As ITOP.ClsITO99Z
    ''' <summary>
    ''' Replaced by a new DataSet on every LPblnCreateDS call, so earlier results are dropped.
    ''' </summary>
    Public dstemp As DataSet
    Public tempDR As DataRow
    ''' <summary>
    ''' When True, each row also gets the nine SHT_ total columns; when False, those columns are
    ''' left unset.
    ''' </summary>
    Public TLaddFlg As Boolean = True
    Public KAKUNIN_flg As Boolean = False

    Private dsTempTL As DataSet

    ''' <summary>
    ''' ITO99Z stays Nothing here, so LPblnCreateDS needs an instance built with the two-argument
    ''' constructor.
    ''' </summary>
    Public Sub New()

        Dim tempBlnFlg As Boolean

        ITZ99Z = New ITZP.ClsITZ99Z(tempBlnFlg)


    End Sub

    ''' <summary>
    ''' Keeps the caller's instances, so the codes and readers used later are whatever they hold at
    ''' call time.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)


        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z

    End Sub

    ''' <summary>
    ''' Returns True only when at least one row was added. It returns False for an empty result or
    ''' when the main reader does not open.
    ''' </summary>
    Public Function LPblnCreateDS(ByVal strSQL As String, strSchemaPath As String) As Boolean
        Dim tempInt As Integer = 0
        dstemp = Nothing

        dstemp = New DataSet
        ' The schema file defines the tables, and Tables(0) must hold every F101_ column written
        ' below.
        dstemp.ReadXmlSchema(strSchemaPath)

        ' Quotes are doubled so the chain code stays inside its SQL literal.
        Dim strTriSQL As String = " SELECT * FROM ITMTRI WHERE TRI_SYA_CD ='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' "
        Dim strTrii As String
        ' Maps supplier code to kana name. The & "" on the key turns a Nothing code into an
        ' empty-string key.
        Dim dicTrii As New System.Collections.Generic.Dictionary(Of String, String)
        With ITZ99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strTriSQL) Then
                '読込
                Do While .p_oleRdr.Read()
                    ' For each supplier, only the last non-null kana read is kept. A line whose
                    ' supplier has no match gets Nothing.
                    If Not IsDBNull(.p_oleRdr("TRI_TRI_KANA")) Then
                        'データがある場合
                        strTrii = .GetString(.p_oleRdr, "TRI_TRI_KANA")
                        dicTrii(.GetString(.p_oleRdr, "TRI_TRI_CD") & "") = strTrii

                    End If
                Loop

                .p_oleRdr.Close()
            End If


        End With

        ' Expects strSQL to come from LPstrMakeSQL, since the SKH_ and SHT_ column names below
        ' must be in its result.
        With ITO99Z.p_ITZ09D
            If .OpenReader(.p_oleRdr, strSQL) Then
                '読込
                Do While .p_oleRdr.Read()

                    'データがある場合
                    tempDR = dstemp.Tables(0).NewRow()

                    ' When KAKUNIN_flg is set, every row is marked with error code "987";
                    ' otherwise the error column is empty.
                    If KAKUNIN_flg = True Then
                        tempDR("F101_ERR") = "987"
                    Else
                        tempDR("F101_ERR") = ""
                    End If
                    tempDR("F101_RCV_DT") = Format(.GetDate(.p_oleRdr, "SKH_ADD_DT"), "yyyy/MM/dd")
                    tempDR("F101_TRI_CD") = .GetString(.p_oleRdr, "SKH_TRI_CD")
                    dicTrii.TryGetValue(tempDR("F101_TRI_CD").ToString(), strTrii)
                    tempDR("F101_TRI_NM") = strTrii
                    ' Formatting a Long with "####/##/##" inserts slashes by digit position, e.g.
                    ' 12345678 becomes "1234/56/78".
                    tempDR("F101_SIME_DT") = Format(.GetLng(.p_oleRdr, "SKH_SIME_DT"), "####/##/##")
                    tempDR("F101_KIKAN") = Format(.GetLng(.p_oleRdr, "SKH_KIKAN_ST"), "####/##/##") & " ～ " & Format(.GetLng(.p_oleRdr, "SKH_KIKAN_ED"), "####/##/##")
                    tempDR("F101_MSE_CD") = .GetString(.p_oleRdr, "SKH_MSE_CD")
                    tempDR("F101_SYA_NM") = .GetString(.p_oleRdr, "SKH_SYA_NM")
                    tempDR("F101_MSE_NM") = .GetString(.p_oleRdr, "SKH_MSE_NM")
                    tempDR("F101_KEN_DT") = Format(.GetLng(.p_oleRdr, "SKH_KEN_DT"), "####/##/##")
                    tempDR("F101_DEN_KBN") = .GetString(.p_oleRdr, "SKH_DEN_KBN")
                    tempDR("F101_DEN_NO") = .GetString(.p_oleRdr, "SKH_DEN_NO")
                    tempDR("F101_URI_KBN") = .GetString(.p_oleRdr, "SKH_URI_KBN")
                    tempDR("F101_BUMON_CD") = .GetString(.p_oleRdr, "SKH_BUMON_CD")
                    tempDR("F101_KOUMOKU_CD") = .GetString(.p_oleRdr, "SKH_KOU_CD")
                    tempDR("F101_HAT_DT") = Format(.GetLng(.p_oleRdr, "SKH_HAT_DT"), "####/##/##")
                    tempDR("F101_SEI_KIN") = .GetDouble(.p_oleRdr, "SKH_SK_GAK")
                    tempDR("F101_SEI_TAX") = .GetDouble(.p_oleRdr, "SKH_SHO_GAK")
                    tempDR("F101_SEI_KBN") = .GetString(.p_oleRdr, "SKH_SK_KBN")
                    tempDR("F101_SHR_KIN") = .GetDouble(.p_oleRdr, "SKH_SHR_GAK")
                    tempDR("F101_SHR_CD") = .GetString(.p_oleRdr, "SKH_SHR_HO")
                    tempDR("F101_SHR_KBN") = .GetString(.p_oleRdr, "SKH_SHR_KBN")

                    If TLaddFlg = True Then
                        tempDR("F101_TTL_DEN_CNT") = .GetDouble(.p_oleRdr, "SHT_DEN_SU")
                        tempDR("F101_TTL_SHR_CNT") = .GetDouble(.p_oleRdr, "SHT_SHR_DEN")
                        tempDR("F101_TTL_TEI_CNT") = .GetDouble(.p_oleRdr, "SHT_SHR_TEI")
                        tempDR("F101_TTL_MI_CNT") = .GetDouble(.p_oleRdr, "SHT_MI_DEN")
                        tempDR("F101_TTL_SEI_KIN") = .GetDouble(.p_oleRdr, "SHT_SK_KEI")
                        tempDR("F101_TTL_SEI_TAX") = .GetDouble(.p_oleRdr, "SHT_SHO_KEI")
                        tempDR("F101_TTL_SHR_KIN") = .GetDouble(.p_oleRdr, "SHT_SHR_KEI")
                        tempDR("F101_TTL_SHR_TAX") = .GetDouble(.p_oleRdr, "SHT_SHSHO_KEI")
                        tempDR("F101_TTL_SHR_TTL") = .GetDouble(.p_oleRdr, "SHT_ZEI_KEI")
                    End If

                    ' Counts the added rows so the return value can tell an empty result from a
                    ' filled one.
                    tempInt += 1

                    dstemp.Tables(0).Rows.Add(tempDR)

                Loop
                .p_oleRdr.Close()
                .p_oleRdr = Nothing


                If tempInt = 0 Then
                    Return False
                Else
                    Return True
                End If


            Else
                ' The reader never opened here, so any error from closing it is ignored and the
                ' method falls through to return False.
                Try
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing
                Catch ex As Exception
                End Try
            End If

        End With

        'エラー発生時の処理
        LPblnCreateDS = False

    End Function

    '   機能：         SQL文作成
    '   返り値：       作成したSQL文(String)
    '   機能：         ＳＱＬを作成するメソッド
    Public Function LPstrMakeSQL(ByVal strPara1 As String, ByVal strPara2 As String, ByVal strPara3 As String, ByVal strPara4 As String, Optional ByVal strPara5 As String = "") As String
        Dim strSQL As String
        Dim ChkKbn As Boolean = True
        ' Any non-empty strPara5 drops the vendor filter, so every supplier of the chain is
        ' included.
        If strPara5 <> String.Empty Then
            ChkKbn = False
        End If

        strSQL = "select * "

        ' The LEFT JOIN keeps ITTSKH rows that have no matching ITTSHT totals row; the match needs
        ' all five keys to be equal.
        strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSHT ON ("
        strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSHT.SHT_SYA_CD) "

        strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSHT.SHT_TRI_CD) "
        strSQL = strSQL & " AND (ITTSKH.SKH_KIKAN_ST = ITTSHT.SHT_KIKAN_ST) "
        strSQL = strSQL & " AND (ITTSKH.SKH_KIKAN_ED = ITTSHT.SHT_KIKAN_ED) "
        strSQL = strSQL & " AND (ITTSKH.SKH_ADD_DT = ITTSHT.SHT_ADD_DT) "
        strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 "
        ' Only rows that are not deleted and have an SKH_SKS_DT value are selected.
        strSQL = strSQL & "  AND ITTSKH.SKH_SKS_DT IS NOT NULL " & vbNewLine

        If ChkKbn = True Then '取引先が「全て」以外の時追加
            strSQL += " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        End If

        strSQL += " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine


        If strPara1 <> String.Empty Then
            ' strPara1 is a text filter, so its quotes are doubled like the chain code.
            strSQL += " AND ITTSKH.SKH_MSE_CD = '" & Replace(strPara1, "'", "''") & "'" & vbNewLine
        End If

        If strPara2 <> String.Empty Then
            ' Numeric filters go through LPstrNumericCond so that only a parsed number reaches the
            ' SQL.
            strSQL += LPstrNumericCond(" AND ITTSKH.SKH_SIME_DT" & "=", strPara2)
        End If

        If strPara3 <> String.Empty Then
            strSQL += LPstrNumericCond(" AND ITTSKH.SKH_KIKAN_ST" & " =", strPara3)
        End If

        If strPara4 <> String.Empty Then
            strSQL += LPstrNumericCond(" AND ITTSKH.SKH_KIKAN_ED" & " =", strPara4)
        End If
        ' Sorting by supplier first keeps each supplier's lines together in the filled table.
        strSQL = strSQL & " order by ITTSKH.SKH_TRI_CD , ITTSKH.SKH_ADD_DT ,ITTSKH.SKH_KIKAN_ST,ITTSKH.SKH_KIKAN_ED, ITTSKH.SKH_SIME_DT , ITTSKH.SKH_MSE_CD ,ITTSKH.SKH_KEN_DT,ITTSKH.SKH_DEN_NO " & vbNewLine

        Return strSQL

    End Function

    ''' <summary>
    ''' Parses strValue as a whole number and appends it in invariant form, e.g. "0123" gives
    ''' "=123". If parsing fails, it drops strCond and returns " AND 1 = 0", so the query selects
    ''' nothing and LPblnCreateDS returns False.
    ''' </summary>
    Private Function LPstrNumericCond(ByVal strCond As String, ByVal strValue As String) As String
        Dim lngValue As Long
        If Long.TryParse(strValue, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, lngValue) Then
            Return strCond & lngValue.ToString(System.Globalization.CultureInfo.InvariantCulture) & vbNewLine
        End If
        Return " AND 1 = 0" & vbNewLine
    End Function

End Class

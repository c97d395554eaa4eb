' Builds report datasets for two printed lists from the temporary datasets dsTemp_sh and dsTemp.
' Each builder replaces the caller's DataSet with a new one. It then looks up the report's schema
' file name in the system configuration table under REPORT, the report id and SCHEMA, joins that
' name to the common schema path and loads the schema before adding any rows. The payment builder
' passes the three tables of dsTemp_sh to LP_blnDataSet_Shiharai and records in int_dsCHK_SHR
' whether that data was present. The picking builder matches each OKDNH header row to its OKDNM
' detail rows and adds one report row per detail line, with some columns depending on the chain
' mode. GetDouble and GetString turn database nulls into 0 or an empty string.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Text
Partial Public Class ClsITA016

    '============================================================================
    '   機能      :出荷摘要キー確認表用データセット作成処理
    '   返り      :True   : 正常終了
    '             :False  : 異常終了
    '   機能説明  :出荷摘要キー確認表用データセットを作成する
    '   備考      :
    '   更新      :2010/07/16 工事No.KUK0025
    '============================================================================
    Public Function CreateDSProof_Shiharai(ByRef ds As DataSet) As Boolean
        ' The report id is the configuration key used to find this report's schema file name.
        Const C_RPT_ID As String = "RPTITA035"

        Dim strSYMPath As String
        strSYMPath = String.Empty

        ' Because ds is ByRef, the caller's reference is replaced by a new empty DataSet before
        ' any check, so even a False return leaves the caller holding this new dataset.
        ds = Nothing
        ds = New DataSet

        '-----------------------------------------------------------------------
        '   スキーマパス情報の取得
        '-----------------------------------------------------------------------
        Dim drconf() As DataRow
        ' GetConfInfo fills drconf with the matching configuration rows, and only the first row's
        ' VALUE is used; if the lookup fails or VALUE is null, strSYMPath stays empty and the
        ' warning below is shown.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", C_RPT_ID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drconf) Then
            'iTUNES情報設定ファイルのタグ名(SCHEMA)に該当するデータのVALUEを
            '取得する
            Dim strSQL As String
            If IsDBNull(drconf(0)("VALUE")) = False Then
                strSQL = drconf(0)("VALUE")
                'スキーマパスに該当するファイルを取得する
                strSYMPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSQL)
            End If
        End If

        'スキーマパス情報の取得チェック
        If strSYMPath = String.Empty Then
            ' Without a schema path, no schema or data is loaded and the caller gets False.
            ITZ99Z.p_ITZ09C.ShowMsgBox(MsgCode.ITZ004W, Nothing, "ClsITA016")
            Return False
        End If

        ' The schema defines the tables and columns that the rows added later must fit.
        ds.ReadXmlSchema(strSYMPath)

        'データセットにデータをセット
        If Not dsTemp_sh Is Nothing Then
            ' A value of 0 marks that payment data existed and was handed on; the Else branch sets
            ' 1 and still returns True with a schema-only dataset.
            int_dsCHK_SHR = 0
            ' If the fill fails, False is returned and ds may already hold part of the data.
            If Not LP_blnDataSet_Shiharai(ds, dsTemp_sh.Tables("ITTSHH"), dsTemp_sh.Tables("ITTSHM"), dsTemp_sh.Tables("ITTSHT")) Then
                Return False
            End If
        Else
            int_dsCHK_SHR = 1
        End If

        '正常終了

        Return True
    End Function

    '============================================================================
    '   機能      :ピッキングリスト用データセット作成処理
    '   返り      :True   : 正常終了
    '             :False  : 異常終了
    '   機能説明  :ピッキングリスト用データセットを作成する
    '   備考      :
    '   更新      :2010/07/16 工事No.KUK0025
    '============================================================================
    Public Function CreateDSPicking(ByRef ds As DataSet) As Boolean
        ' Picking list report id, used as the configuration key for its schema.
        Const C_RPT_ID As String = "RPTITA042"

        Dim strSYMPath As String
        strSYMPath = String.Empty

        ds = Nothing
        ds = New DataSet

        '-----------------------------------------------------------------------
        '   スキーマパス情報の取得
        '-----------------------------------------------------------------------
        Dim drconf() As DataRow
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", C_RPT_ID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drconf) Then
            'iTUNES情報設定ファイルのタグ名(SCHEMA)に該当するデータのVALUEを
            '取得する
            Dim strSchema As String

            If IsDBNull(drconf(0)("VALUE")) = False Then
                strSchema = drconf(0)("VALUE")
                'スキーマパスに該当するファイルを取得する
                strSYMPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strSchema)
            End If
        End If

        'スキーマパス情報の取得チェック
        If strSYMPath = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(MsgCode.ITZ004W, Nothing, "ClsITA016")
            Return False
        End If

        ds.ReadXmlSchema(strSYMPath)

        Dim drowDsOKDNH As DataRow
        Dim drowsDSCriteria() As DataRow

        Dim drowDsDest As DataRow

        Dim strWHR As String

        Dim intCount As Integer

        Dim strPackage As String
        Dim strGroup As String

        Dim strSQL As String

        'データセットにデータをセット
        If dsTemp Is Nothing Then
            ' With no dsTemp there is nothing to list, so False is returned after the schema has
            ' already been loaded.
            Return False
        End If

        ' Counts detail rows added across all headers; the final result depends on it.
        intCount = 0

        For Each drowDsOKDNH In dsTemp.Tables("OKDNH").Rows

            ' Reset for every header so that store values found for an earlier header do not carry
            ' over when this header's lookup finds no row.
            strPackage = String.Empty
            strGroup = String.Empty

            '出荷伝票明細抽出の抽出条件作成
            strWHR = "      DNM_SYA_CD = " & LPstrEditSQL(drowDsOKDNH("DNH_SYA_CD"), True, False, "")
            ' The filter matches detail rows on the same key columns as the header; only the
            ' delivery date is passed to LPstrEditSQL with False as its second argument, where the
            ' other columns pass True.
            strWHR = strWHR & " AND DNM_BST_CD = " & LPstrEditSQL(drowDsOKDNH("DNH_BST_CD"), True, False, "")
            strWHR = strWHR & " AND DNM_GRP_CD = " & LPstrEditSQL(drowDsOKDNH("DNH_GRP_CD"), True, False, "")
            strWHR = strWHR & " AND DNM_MSE_CD = " & LPstrEditSQL(drowDsOKDNH("DNH_MSE_CD"), True, False, "")
            strWHR = strWHR & " AND DNM_TRI_CD = " & LPstrEditSQL(drowDsOKDNH("DNH_TRI_CD"), True, False, "")
            strWHR = strWHR & " AND DNM_NOU_DT = " & LPstrEditSQL(drowDsOKDNH("DNH_NOU_DT"), False, False, "")
            strWHR = strWHR & " AND DNM_DEN_NO = " & LPstrEditSQL(drowDsOKDNH("DNH_DEN_NO"), True, False, "")

            ' Select returns the matching detail rows sorted by DNM_GYO_NO, so report lines keep
            ' detail-line order; a header with no details yields an empty array.
            drowsDSCriteria = dsTemp.Tables("OKDNM").Select(strWHR, "DNM_GYO_NO")

            ' Only in TALTETEC mode is ITMMSE queried for the store's two filler fields, using the
            ' last three characters of DNH_MSE_CD (for example "0001234" gives "234") and doubling
            ' any quotes in each value.
            Select Case (ITZ99Z.p_intChainMod)
                Case PARAM_CHAIN_MOD.TALTETEC

                    strSQL = "SELECT MSE_FIL_CHR1,MSE_FIL_CHR2" & vbCrLf
                    strSQL = strSQL & "FROM  ITMMSE" & vbCrLf
                    strSQL = strSQL & "WHERE MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
                    strSQL = strSQL & "AND   MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
                    strSQL = strSQL & "AND   MSE_MSE_CD = '" & Replace(Microsoft.VisualBasic.Right(drowDsOKDNH("DNH_MSE_CD"), 3), "'", "''") & "'" & vbCrLf
                    strSQL = strSQL & "AND   MSE_DEL_F = 0" & vbCrLf     '200703

                    With ITZ99Z.p_ITZ09D
                        If .OpenReader(.p_oleRdr, strSQL) Then
                            ' If several store rows match, the last one read wins; if none match,
                            ' both values stay empty.
                            While .p_oleRdr.Read = True
                                strPackage = .GetString(.p_oleRdr, "MSE_FIL_CHR1")
                                strGroup = .GetString(.p_oleRdr, "MSE_FIL_CHR2")
                            End While
                        End If

                        ' The shared reader is closed after each header so it can be reopened for
                        ' the next one.
                        .p_oleRdr.Close()
                    End With
            End Select

            ' For an empty array, GetUpperBound(0) is -1, so the loop adds nothing for this
            ' header.
            For intRecordCount As Integer = 0 To drowsDSCriteria.GetUpperBound(0)
                '着データレコード作成
                drowDsDest = ds.Tables(0).NewRow
                ' The same receive date value is written on every row.
                drowDsDest("RA042_RCV_DT") = strReceive                                             '受信日
                drowDsDest("RA042_TRI_CD") = drowDsOKDNH("DNH_TRI_CD")                              '取引先コード
                drowDsDest("RA042_TRI_NM") = drowDsOKDNH("DNH_TRI_NM1") & " " _
                                             & drowDsOKDNH("DNH_TRI_NM2") & " " _
                                             & drowDsOKDNH("DNH_TRI_NM3")                           '取引先名
                drowDsDest("RA042_SYA_CD") = drowDsOKDNH("DNH_SYA_CD")                              '車輛コード
                drowDsDest("RA042_SYA_NM") = drowDsOKDNH("DNH_SYA_NM")                              '車輛名
                ' A null delivery date is stored as 0; otherwise EditDateSrash formats it.
                If IsDBNull(drowDsOKDNH("DNH_NOU_DT")) = True Then
                    drowDsDest("RA042_NOU_DT") = 0                                                  '納品日
                Else
                    drowDsDest("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drowDsOKDNH("DNH_NOU_DT"))                                                  '納品日
                End If
                drowDsDest("RA042_HAT_DT") = drowDsOKDNH("DNH_HAT_DT")                              '発注日

                Select Case ITZ99Z.p_intChainMod
                    Case PARAM_CHAIN_MOD.TALTETEC
                        ' Uses the same three-character store code as the ITMMSE lookup above.
                        drowDsDest("RA042_MSE_CD") = Microsoft.VisualBasic.Right(drowDsOKDNH("DNH_MSE_CD"), 3)
                    Case Else
                        drowDsDest("RA042_MSE_CD") = drowDsOKDNH("DNH_MSE_CD")                      '店コード
                End Select

                drowDsDest("RA042_MSE_NM") = drowDsOKDNH("DNH_MSE_NM")                              '店名
                drowDsDest("RA042_DEN_KBN") = drowDsOKDNH("DNH_DEN_KBN")                            '伝票区分
                drowDsDest("RA042_BUN_CD") = drowDsOKDNH("DNH_BUN_CD")                              '部門コード
                drowDsDest("RA042_DEN_NO") = drowDsOKDNH("DNH_DEN_NO")                              '伝票№

                Select Case ITZ99Z.p_intChainMod
                    Case PARAM_CHAIN_MOD.TALTETEC
                        ' Overwrites the slip number set just above with its last seven
                        ' characters, for example "000123456789" becomes "3456789".
                        drowDsDest("RA042_DEN_NO") = Microsoft.VisualBasic.Right(drowDsOKDNH("DNH_DEN_NO"), 7)

                        ' RA042_URI_KBN is set only in TALTETEC mode: "@" when
                        ' checkCenterCorrespond is True and the sales class is null or empty, the
                        ' stored value when one is present, and "#" when the check is False.
                        If checkCenterCorrespond() = True Then
                            ' OrElse keeps the comparison with String.Empty from running on a
                            ' DBNull value.
                            If drowDsOKDNH("DNH_URI_KBN") Is DBNull.Value OrElse drowDsOKDNH("DNH_URI_KBN") = String.Empty Then
                                drowDsDest("RA042_URI_KBN") = "@"
                            Else
                                drowDsDest("RA042_URI_KBN") = drowDsOKDNH("DNH_URI_KBN")
                            End If
                        Else
                            drowDsDest("RA042_URI_KBN") = "#"
                        End If
                    Case Else
                        drowDsDest("RA042_DEN_NO") = drowDsOKDNH("DNH_DEN_NO")                      '伝票№
                End Select

                drowDsDest("RA042_JAN_CD") = drowsDSCriteria(intRecordCount)("DNM_JAN_CD")          'JANコード
                drowDsDest("RA042_SHO_CD") = drowsDSCriteria(intRecordCount)("DNM_SHO_CD")          '商品コード
                drowDsDest("RA042_SHO_NM") = drowsDSCriteria(intRecordCount)("DNM_SHO_NM")          '商品名
                drowDsDest("RA042_SHO_KKK") = drowsDSCriteria(intRecordCount)("DNM_SHO_KKK")        '商品規格
                ' The item number column is always left blank.
                drowDsDest("RA042_SHO_HIN") = String.Empty                                          '商品品番
                drowDsDest("RA042_SHO_IRO") = drowsDSCriteria(intRecordCount)("DNM_SHO_IRO")        '商品色
                drowDsDest("RA042_SHO_SIZ") = drowsDSCriteria(intRecordCount)("DNM_SHO_SIZ")        '商品サイズ
                drowDsDest("RA042_IRISU") = drowsDSCriteria(intRecordCount)("DNM_IRISU")            '入数
                drowDsDest("RA042_TANI") = drowsDSCriteria(intRecordCount)("DNM_TANI")              '単位
                drowDsDest("RA042_SU") = drowsDSCriteria(intRecordCount)("DNM_SU")                  '数量
                drowDsDest("RA042_GEN_TAN") = drowsDSCriteria(intRecordCount)("DNM_GEN_TAN")        '原単価
                drowDsDest("RA042_GEN_GAK") = drowsDSCriteria(intRecordCount)("DNM_GEN_GAK")        '原価額
                drowDsDest("RA042_BAI_TAN") = drowsDSCriteria(intRecordCount)("DNM_BAI_TAN")        '売単価
                drowDsDest("RA042_BAI_GAK") = drowsDSCriteria(intRecordCount)("DNM_BAI_GAK")        '売上額
                drowDsDest("RA042_YOBI2") = drowsDSCriteria(intRecordCount)("DNM_FIL_CHR2")         '予備2
                drowDsDest("RA042_YOBI3") = drowsDSCriteria(intRecordCount)("DNM_FIL_CHR3")         '予備3

                Select Case ITZ99Z.p_intChainMod
                    ' In ZALVOZO mode, the delivery code comes from the detail row and YOBI1 takes
                    ' the header's group code instead of the detail filler. The lost quantity
                    ' comes from DNM_TEI_HTN and RA042_TEI_SU gets DNM_SU. Other modes leave
                    ' TEI_SU unset and the delivery code blank.
                    Case PARAM_CHAIN_MOD.ZALVOZO
                        drowDsDest("RA042_HSH_CD") = drowsDSCriteria(intRecordCount)("DNM_HSH_CD")  '配送コード
                        drowDsDest("RA042_YOBI1") = drowDsOKDNH("DNH_GRP_CD")        '予備1
                        drowDsDest("RA042_HTN_SU") = drowsDSCriteria(intRecordCount)("DNM_TEI_HTN") '逸失
                        drowDsDest("RA042_TEI_SU") = drowsDSCriteria(intRecordCount)("DNM_SU")      '定数
                    Case Else
                        drowDsDest("RA042_HSH_CD") = String.Empty                                   '配送コード
                        drowDsDest("RA042_YOBI1") = drowsDSCriteria(intRecordCount)("DNM_FIL_CHR1") '予備1
                        drowDsDest("RA042_HTN_SU") = drowsDSCriteria(intRecordCount)("DNM_HTN_SU")  '逸失
                End Select

                Select Case ITZ99Z.p_intChainMod
                    ' Places the two ITMMSE filler values found for this header: FIL_CHR1 into the
                    ' group name and FIL_CHR2 into the group code.
                    Case PARAM_CHAIN_MOD.TALTETEC
                        drowDsDest("RA042_GRP_NM") = strPackage
                        drowDsDest("RA042_GRP_CD") = strGroup

                End Select

                intCount = intCount + 1

                ds.Tables(0).Rows.Add(drowDsDest)
            Next intRecordCount
        Next drowDsOKDNH

        ' Returns False when no detail rows were added, even if header rows existed; ds still
        ' holds the loaded schema.
        If intCount = 0 Then
            Return False
        End If

        '正常終了
        Return True
    End Function

    ''' <summary>
    ''' Val reads the leading numeric part of the value's text, so "12.5kg" gives 12.5 and "abc"
    ''' gives 0, while DBNull also gives 0.
    ''' </summary>
    Public Function GetDouble(ByVal objTarget As Object) As Double
        If IsDBNull(objTarget) Then
            Return 0
        Else
            Return Val(objTarget)
        End If
    End Function

    ''' <summary>
    ''' Returns an empty string for DBNull; otherwise trailing spaces are removed, so "ABC  "
    ''' becomes "ABC".
    ''' </summary>
    Public Function GetString(ByVal objTarget As Object) As String
        If IsDBNull(objTarget) Then
            Return String.Empty
        Else
            Return RTrim(CStr(objTarget))
        End If
    End Function

End Class

' Turns the header rows of dsTemp table OKDNH and their detail rows in table OKDNM into a flat
' report DataSet whose layout comes from the XML schema configured for report RPTITA042. Both
' methods follow the same path: look up the schema file name in the system configuration, load it
' into a fresh DataSet passed back ByRef, then for each header select its matching details and add
' one output row per detail line, merging header and detail columns. CreateDSPicking varies
' several columns by ITZ99Z.p_intChainMod, while CreateDSPicking_V2 sorts headers and details and
' fills a fixed, wider set of columns. Each shows a message and returns False when the schema is
' not configured or no rows were produced, and returns True otherwise. dsTemp (with both tables)
' and strReceive must be filled before either method is called.
Partial Public Class ClsITA013

#Region "変数定義"

#End Region


#Region "帳票データ作成"

    '***************************************************************
    '* 機能：ITAHOST帳票データを作成する
    '*
    '* 戻値：True  - 成功
    '*       False - 失敗
    '*
    '* 機能説明：ピッキングリスト一覧表出力データを作成する。
    '*
    '***************************************************************
    Public Function CreateDSPicking(ByRef ds As DataSet) As Boolean
        ' The report ID selects the configuration entry whose SCHEMA value names the schema file;
        ' CreateDSPicking_V2 uses the same ID, so both methods fill the same output layout.
        Dim P_REPO_ID As String = "RPTITA042"
        Dim strSchema As String
        Dim strWork As String
        Dim drFrom As DataRow
        Dim drTo As DataRow
        Dim drMeisai() As DataRow
        Dim drHist() As DataRow = Nothing
        Dim strID As String
        Dim intLp As Integer
        Dim intCnt As Integer = 0

        ' The caller's reference is replaced before any check, so even on the early exits below
        ' the caller gets a new DataSet rather than its old one; when the schema is not found it
        ' holds no tables at all.
        ds = Nothing
        ds = New DataSet
        strSchema = String.Empty
        'スキーマーファイルの取得
        If ITZ99Z.p_ITZ09E.GetConfInfo( _
                    "REPORT", _
                    P_REPO_ID, _
                    "SCHEMA", _
                    ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                    drHist) = True Then
            ' Only the first returned configuration row is read; a DBNull VALUE leaves strSchema
            ' empty and is handled the same as a missing entry.
            If IsDBNull(drHist(0).Item("VALUE")) = False Then
                strWork = CStr(drHist(0).Item("VALUE"))
                '実行環境に合わせてパス作成
                strSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strWork)
            End If
        End If

        ' An unresolved schema path shows message 4 and exits; the function result was never
        ' assigned, so it returns the Boolean default False.
        If strSchema = String.Empty Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Exit Function
        End If

        'スキーマの読込み
        ds.ReadXmlSchema(strSchema)

        '検索
        For Each drFrom In dsTemp.Tables("OKDNH").Rows
            'キー作成
            strID = "      DNM_SYA_CD = "
            ' Each header key column is rendered by LPstrEditSQL and joined with AND into a
            ' DataTable.Select filter on the matching DNM_ columns; the delivery date is passed
            ' with False as the second argument where every other key uses True.
            strID &= LPstrEditSQL(drFrom.Item("DNH_SYA_CD"), True, False, "")
            strID &= " AND DNM_BST_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_BST_CD"), True, False, "")
            strID &= " AND DNM_GRP_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_GRP_CD"), True, False, "")
            strID &= " AND DNM_MSE_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_MSE_CD"), True, False, "")
            strID &= " AND DNM_TRI_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_TRI_CD"), True, False, "")
            strID &= " AND DNM_NOU_DT = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_NOU_DT"), False, False, "")
            strID &= " AND DNM_DEN_NO = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_DEN_NO"), True, False, "")

            '明細取得
            drMeisai = dsTemp.Tables("OKDNM").Select(strID, "DNM_GYO_NO")


            ' GetUpperBound(0) is -1 for an empty match, so a header with no detail rows adds
            ' nothing to the output and raises no error.
            For intLp = 0 To drMeisai.GetUpperBound(0)
                drTo = ds.Tables(0).NewRow

                ' strReceive is not set in this method; every row of one run gets the same value.
                drTo.Item("RA042_RCV_DT") = strReceive                                    'システム日付

                drTo.Item("RA042_TRI_CD") = drFrom.Item("DNH_TRI_CD")                     '取引先コード

                'チェーン 2013/01/21 Edit Start
                '2013/04/19 Edit Start
                Select Case ITZ99Z.p_intChainMod
                    ' Chain mode 6 takes only the first name part; every other mode joins the
                    ' three parts with single spaces, so "A", "B", "C" give "A B C", and an empty
                    ' middle part gives "A  C" with two spaces.
                    Case 6
                        drTo.Item("RA042_TRI_NM") = drFrom.Item("DNH_TRI_NM1")                    '取引先名称１
                    Case Else
                        drTo.Item("RA042_TRI_NM") = drFrom.Item("DNH_TRI_NM1") & " " & _
                                                    drFrom.Item("DNH_TRI_NM2") & " " & _
                                                    drFrom.Item("DNH_TRI_NM3")                  '取引先名称
                End Select
                '2013/04/19 Edit End

                drTo.Item("RA042_SYA_CD") = drFrom.Item("DNH_SYA_CD")            '社コード

                '2012/09/04 SYA_NMｾｯﾄ追加
                drTo.Item("RA042_SYA_NM") = drFrom.Item("DNH_SYA_NM")            '社名

                'チェーン 2013/01/21 Edit Start
                If IsDBNull(drFrom.Item("DNH_NOU_DT")) = True Then
                    ' The DBNull test must come before the CStr call, which would throw on DBNull;
                    ' a null delivery date becomes an empty string instead.
                    drTo.Item("RA042_NOU_DT") = String.Empty                                  '納品日付
                Else
                    drTo.Item("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(drFrom.Item("DNH_NOU_DT")))
                End If
                ' The order date is copied as stored, with no null test or EditDateSrash call, so
                ' DBNull passes straight through.
                drTo.Item("RA042_HAT_DT") = drFrom.Item("DNH_HAT_DT")                     '発注日付


                'chain 2013/01/21 Edit Start
                '2013/02/06 Edit Start
                '2013/02/20 Edit Start
                '2013/05/07 Edit Start
                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        ' Chain mode 3 keeps the last three characters of the store code, e.g.
                        ' "00123" becomes "123"; a shorter code is kept whole, and CStr throws
                        ' here if the store code is DBNull.
                        drTo.Item("RA042_MSE_CD") = Right(CStr(drFrom.Item("DNH_MSE_CD")), 3)
                    Case Else
                        drTo.Item("RA042_MSE_CD") = drFrom.Item("DNH_MSE_CD")                   '店コード
                End Select
                '2013/05/07 Edit End
                '2013/02/20 Edit End
                '2013/02/06 Edit End

                drTo.Item("RA042_MSE_NM") = drFrom.Item("DNH_MSE_NM")                     '店名称
                drTo.Item("RA042_DEN_KBN") = drFrom.Item("DNH_DEN_KBN")                   '伝票区分
                drTo.Item("RA042_BUN_CD") = drFrom.Item("DNH_BUN_CD")                     '部門コード
                '2013/03/25 Edit Start
                drTo.Item("RA042_DEN_NO") = drFrom.Item("DNH_DEN_NO")                     '伝票番号

                Select Case ITZ99Z.p_intChainMod
                    Case 3
                        ' Chain mode 3 keeps the last seven characters of the slip number, e.g.
                        ' "123456789" becomes "3456789"; other modes copy the value unchanged.
                        drTo.Item("RA042_DEN_NO") = Right(CStr(drFrom.Item("DNH_DEN_NO")), 7)
                    Case Else
                        drTo.Item("RA042_DEN_NO") = drFrom.Item("DNH_DEN_NO")                   '伝票番号
                End Select
                '2013/03/25 Edit End

                'HOST固有
                drTo.Item("RA042_JAN_CD") = drMeisai(intLp).Item("DNM_JAN_CD")           'JANコード
                drTo.Item("RA042_SHO_CD") = drMeisai(intLp).Item("DNM_SHO_CD")           '商品コード
                drTo.Item("RA042_SHO_NM") = drMeisai(intLp).Item("DNM_SHO_NM")           '商品名
                drTo.Item("RA042_SHO_KKK") = drMeisai(intLp).Item("DNM_SHO_KKK")         '商品規格
                ' SHO_HIN is always blank in this layout.
                drTo.Item("RA042_SHO_HIN") = String.Empty                                'サイズ2
                drTo.Item("RA042_SHO_IRO") = drMeisai(intLp).Item("DNM_SHO_IRO")         '色   2012/08/19 色を追加
                drTo.Item("RA042_SHO_SIZ") = drMeisai(intLp).Item("DNM_SHO_SIZ")         'サイズ
                drTo.Item("RA042_IRISU") = drMeisai(intLp).Item("DNM_IRISU")             '入数
                drTo.Item("RA042_TANI") = drMeisai(intLp).Item("DNM_TANI")               '単位
                drTo.Item("RA042_SU") = drMeisai(intLp).Item("DNM_SU")                   '数
                drTo.Item("RA042_GEN_TAN") = drMeisai(intLp).Item("DNM_GEN_TAN")         '原単価
                drTo.Item("RA042_GEN_GAK") = drMeisai(intLp).Item("DNM_GEN_GAK")         '原価金額
                drTo.Item("RA042_BAI_TAN") = drMeisai(intLp).Item("DNM_BAI_TAN")         '売単価
                drTo.Item("RA042_BAI_GAK") = drMeisai(intLp).Item("DNM_BAI_GAK")         '売価金額
                ' YOBI2 and YOBI3 taken from the detail here are overwritten by header values in
                ' chain mode 6, because the mode-specific block below runs after these
                ' assignments.
                drTo.Item("RA042_YOBI2") = drMeisai(intLp).Item("DNM_FIL_CHR2")          '予備2
                drTo.Item("RA042_YOBI3") = drMeisai(intLp).Item("DNM_FIL_CHR3")          '予備3



                'チェーン 2013/01/21 Edit Start
                Select Case ITZ99Z.p_intChainMod
                    ' Mode 2 fills the package code, puts DNH_GRP_CD in YOBI1, and takes HTN_SU
                    ' from DNM_TEI_HTN while TEI_SU repeats DNM_SU.
                    Case 2
                        drTo.Item("RA042_HSH_CD") = drMeisai(intLp).Item("DNM_HSH_CD")   '包装コード
                        drTo.Item("RA042_YOBI1") = drFrom.Item("DNH_GRP_CD")             '予備1
                        drTo.Item("RA042_HTN_SU") = drMeisai(intLp).Item("DNM_TEI_HTN")  '定貫数
                        drTo.Item("RA042_TEI_SU") = drMeisai(intLp).Item("DNM_SU")       '定貫数
                    Case 6
                        drTo.Item("RA042_YOBI1") = drFrom.Item("DNH_MSE_CD")             '予備1
                        strWork = drFrom.Item("DNH_MSE_CD")
                        drTo.Item("RA042_YOBI2") = drFrom.Item("DNH_TRI_NM3")            '予備2
                        drTo.Item("RA042_YOBI3") = drFrom.Item("DNH_GRP_NM")             '予備3
                        drTo.Item("RA042_HTN_SU") = drMeisai(intLp).Item("DNM_HTN_SU")   '発注数
                    ' Mode 7 sets BIN, URI_KBN (from DNH_FIL_CHR1) and DAT_KBN but assigns none of
                    ' HSH_CD, YOBI1 or HTN_SU, so those keep whatever NewRow gave them from the
                    ' schema.
                    Case 7
                        drTo.Item("RA042_BIN") = drFrom.Item("DNH_BIN")                  '便
                        drTo.Item("RA042_URI_KBN") = drFrom.Item("DNH_FIL_CHR1")             '売区
                        drTo.Item("RA042_DAT_KBN") = drFrom.Item("DNH_DAT_KBN")          'データ区分
                    ' Mode 9 fills YOBI1 from the header column DNH_FIL_NUM5 rather than from a
                    ' detail column.
                    Case 9
                        drTo.Item("RA042_HSH_CD") = drMeisai(intLp).Item("DNM_HSH_CD")   '包装コード
                        drTo.Item("RA042_YOBI1") = drFrom.Item("DNH_FIL_NUM5")           '予備1
                        drTo.Item("RA042_HTN_SU") = drMeisai(intLp).Item("DNM_HTN_SU")   '発注数
                    ' All other modes, mode 3 included, blank the package code and take YOBI1 and
                    ' HTN_SU from the detail row.
                    Case Else
                        drTo.Item("RA042_HSH_CD") = String.Empty                         '包装コード
                        drTo.Item("RA042_YOBI1") = drMeisai(intLp).Item("DNM_FIL_CHR1")  '予備1
                        drTo.Item("RA042_HTN_SU") = drMeisai(intLp).Item("DNM_HTN_SU")   '発注数
                End Select

                ' intCnt always equals the number of rows added and is the only test of whether
                ' anything was produced.
                intCnt = intCnt + 1                                                      '2012/08/21
                ds.Tables(0).Rows.Add(drTo)
            Next
        Next
        ' Zero output rows, whether OKDNH was empty or no header had matching details, shows
        ' message 10 and returns False; ds still holds the schema's empty table.
        If intCnt = 0 Then                                                                    '2012/08/21
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            Exit Function
        End If
        ' True is returned only after at least one row was added.
        CreateDSPicking = True
    End Function

    '***************************************************************
    '* 機能：ITAHOST帳票データを作成する
    '*
    '* 戻値：True  - 成功
    '*       False - 失敗
    '*
    '* 機能説明：ピッキングリスト一覧表出力データを作成する。
    '*
    '***************************************************************
    Public Function CreateDSPicking_V2(ByRef ds As DataSet) As Boolean
        ' Same report ID, schema lookup and early exits as CreateDSPicking; only the row order and
        ' the column mapping differ.
        Dim P_REPO_ID As String = "RPTITA042"
        Dim strSchema As String
        Dim strWork As String
        Dim drFrom As DataRow
        Dim drTo As DataRow
        Dim drMeisai() As DataRow
        Dim drHist() As DataRow = Nothing
        Dim strID As String
        Dim intLp As Integer
        Dim intCnt As Integer = 0

        ds = Nothing
        ds = New DataSet
        strSchema = String.Empty
        'スキーマーファイルの取得
        If ITZ99Z.p_ITZ09E.GetConfInfo( _
                    "REPORT", _
                    P_REPO_ID, _
                    "SCHEMA", _
                    ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                    drHist) = True Then
            If IsDBNull(drHist(0).Item("VALUE")) = False Then
                strWork = CStr(drHist(0).Item("VALUE"))
                '実行環境に合わせてパス作成
                strSchema = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strWork)
            End If
        End If

        If strSchema = String.Empty Then
            '2012/12/14  ERR_NOTCONFに変更
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            Exit Function
        End If

        'スキーマの読込み
        ds.ReadXmlSchema(strSchema)

        '検索
        For Each drFrom In dsTemp.Tables("OKDNH").Select("", "DNH_DAT_KBN,DNH_MSE_CD,DNH_DEN_NO")          '2012/10/03 データ区分,店コード,伝票番号順に並べて変換
            'キー作成
            strID = "      DNM_SYA_CD = "
            ' Headers come from Select with an empty filter, which returns every OKDNH row, sorted
            ' by DNH_DAT_KBN, DNH_MSE_CD and DNH_DEN_NO, so output rows are grouped in that order;
            ' the detail key is built exactly as in CreateDSPicking.
            strID &= LPstrEditSQL(drFrom.Item("DNH_SYA_CD"), True, False, "")
            strID &= " AND DNM_BST_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_BST_CD"), True, False, "")
            strID &= " AND DNM_GRP_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_GRP_CD"), True, False, "")
            strID &= " AND DNM_MSE_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_MSE_CD"), True, False, "")
            strID &= " AND DNM_TRI_CD = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_TRI_CD"), True, False, "")
            strID &= " AND DNM_NOU_DT = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_NOU_DT"), False, False, "")
            strID &= " AND DNM_DEN_NO = "
            strID &= LPstrEditSQL(drFrom.Item("DNH_DEN_NO"), True, False, "")

            '明細取得
            drMeisai = dsTemp.Tables("OKDNM").Select(strID, "DNM_JAN_CD,DNM_GYO_NO")            '2012.09.17 ORDER BY追加

            ' Details are sorted by DNM_JAN_CD and then DNM_GYO_NO, so lines of one slip come out
            ' grouped by JAN code rather than in line order; GYO_NO is copied into the row so the
            ' original line number stays visible.
            For intLp = 0 To drMeisai.GetUpperBound(0)
                drTo = ds.Tables(0).NewRow

                '2013/01/30 Edit Start
                drTo.Item("RA042_RCV_DT") = strReceive                                    'システム日付

                drTo.Item("RA042_TRI_CD") = drFrom.Item("DNH_TRI_CD")                     '取引先コード
                ' No chain-mode branching here: TRI_NM gets only the first name part, and the
                ' third part goes to its own TRI_NM2 column.
                drTo.Item("RA042_TRI_NM") = drFrom.Item("DNH_TRI_NM1")                    '取引先名称１
                drTo.Item("RA042_TRI_NM2") = drFrom.Item("DNH_TRI_NM3")                   '取引先名称３

                drTo.Item("RA042_SYA_CD") = drFrom.Item("DNH_SYA_CD")            '社コード

                ' The company name comes from ITZ99Z.p_strChainNM, the same for every row, not
                ' from the header's DNH_SYA_NM.
                drTo.Item("RA042_SYA_NM") = ITZ99Z.p_strChainNM                  '社名

                'chain 2013/01/21 Edit Start
                If IsDBNull(drFrom.Item("DNH_NOU_DT")) = True Then
                    drTo.Item("RA042_NOU_DT") = String.Empty                                  '納品日付
                Else
                    ' As in CreateDSPicking, DBNull is tested before CStr, so a null delivery date
                    ' becomes an empty string.
                    drTo.Item("RA042_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(drFrom.Item("DNH_NOU_DT")))
                End If
                drTo.Item("RA042_HAT_DT") = drFrom.Item("DNH_HAT_DT")                     '発注日付

                '2013/02/06 Edit Start
                drTo.Item("RA042_MSE_CD") = drFrom.Item("DNH_MSE_CD")                   '店コード
                '2013/02/06 Edit End

                drTo.Item("RA042_MSE_NM") = drFrom.Item("DNH_MSE_NM")                     '店名称
                drTo.Item("RA042_DEN_KBN") = drFrom.Item("DNH_DEN_KBN")                   '伝票区分
                drTo.Item("RA042_BUN_CD") = drFrom.Item("DNH_BUN_CD")                     '部門コード
                drTo.Item("RA042_DEN_NO") = drFrom.Item("DNH_DEN_NO")                     '伝票番号

                'HOST固有
                drTo.Item("RA042_URI_KBN") = drFrom.Item("DNH_URI_KBN")                   'URI_KBN
                ' HAT_KBN is taken from the header column DNH_FIL_NUM1.
                drTo.Item("RA042_HAT_KBN") = drFrom.Item("DNH_FIL_NUM1")                  'HAT_KBN
                drTo.Item("RA042_BIN") = drFrom.Item("DNH_BIN")                           '便
                drTo.Item("RA042_DAT_KBN") = drFrom.Item("DNH_DAT_KBN")                   'データ区分
                drTo.Item("RA042_GYO_NO") = drMeisai(intLp).Item("DNM_GYO_NO")           '行No

                drTo.Item("RA042_JAN_CD") = drMeisai(intLp).Item("DNM_JAN_CD")           'JANコード
                drTo.Item("RA042_SHO_CD") = drMeisai(intLp).Item("DNM_SHO_CD")           '商品コード
                drTo.Item("RA042_HSH_CD") = drMeisai(intLp).Item("DNM_HSH_CD")           '包装コード
                drTo.Item("RA042_SHO_NM") = drMeisai(intLp).Item("DNM_SHO_NM")           '商品名
                drTo.Item("RA042_SHO_KKK") = drMeisai(intLp).Item("DNM_SHO_KKK")         '商品規格
                drTo.Item("RA042_SHO_HIN") = String.Empty                                'サイズ2
                drTo.Item("RA042_SHO_IRO") = drMeisai(intLp).Item("DNM_SHO_IRO")         '色   2012/08/19 色を追加
                drTo.Item("RA042_SHO_SIZ") = drMeisai(intLp).Item("DNM_SHO_SIZ")         'サイズ
                drTo.Item("RA042_IRISU") = drMeisai(intLp).Item("DNM_IRISU")             '入数
                drTo.Item("RA042_HTN_SU") = drMeisai(intLp).Item("DNM_HTN_SU")           '発注数
                drTo.Item("RA042_TANI") = drMeisai(intLp).Item("DNM_TANI")               '単位
                drTo.Item("RA042_SU") = drMeisai(intLp).Item("DNM_SU")                   '数
                drTo.Item("RA042_GEN_TAN") = drMeisai(intLp).Item("DNM_GEN_TAN")         '原単価
                drTo.Item("RA042_GEN_GAK") = drMeisai(intLp).Item("DNM_GEN_GAK")         '原価金額
                drTo.Item("RA042_BAI_TAN") = drMeisai(intLp).Item("DNM_BAI_TAN")         '売単価
                drTo.Item("RA042_BAI_GAK") = drMeisai(intLp).Item("DNM_BAI_GAK")         '売価金額
                ' DNM_FIL_CHR1 feeds both YOBI1 and SHO_KIKAKU, so the two columns always hold the
                ' same value.
                drTo.Item("RA042_YOBI1") = drMeisai(intLp).Item("DNM_FIL_CHR1")          '予備1
                drTo.Item("RA042_YOBI2") = drMeisai(intLp).Item("DNM_FIL_CHR2")          '予備2
                drTo.Item("RA042_YOBI3") = drMeisai(intLp).Item("DNM_FIL_CHR3")          '予備3
                drTo.Item("RA042_SHO_KIKAKU") = drMeisai(intLp).Item("DNM_FIL_CHR1")     '記号 2012.09.10 規格に入れる

                intCnt = intCnt + 1                                                      '2012/08/21
                ds.Tables(0).Rows.Add(drTo)
            Next
        Next
        ' Same zero-row rule as CreateDSPicking: message 10, result False, and the empty table
        ' left in ds.
        If intCnt = 0 Then                                                                    '2012/08/21
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            Exit Function
        End If
        CreateDSPicking_V2 = True
    End Function

#End Region

End Class

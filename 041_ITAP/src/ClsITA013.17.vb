' Builds the dataset used to print delivery slips from the delivery header and detail work tables
' held in dsTemp. It reads the MAXROWS and WSHENKAN settings first, and uses MAXROWS to choose a
' report ID. It then loads that report's XML schema into a new dataset. For each header row in
' OKDNH, it selects the matching OKDNM detail rows in line-number order and adds one flat row per
' detail to ds.Tables(0), repeating the header columns on every row. It returns False with a
' message box when no schema file is configured or when no rows were produced.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA013

    '---------------------------------------------------------------------------------------
    '　機能：データセット作成処理[伝票データ]([PT_OKDNM]（納品明細ワーク))
    '　引数：ds=作成データセット
    '　戻値：True==>データセット作成　False==>データセット作成失敗
    '---------------------------------------------------------------------------------------
    Public Function CreateDSDenpyo(ByRef ds As DataSet) As Boolean

        ' Report IDs chosen by the MAXROWS setting further down: 1–6 rows selects the "A" layout
        ' and 7–9 rows selects the "B" layout.
        Const PRC_strRptIDA05 As String = "RPTITA05A"   '***四捨五入/***
        Const PRC_strRptIDA05_2 As String = "RPTITA05B" '***小数第二位まで/***
        Dim PRC_strRptID As String

        Dim strXMLStyle As String

        Dim drOKDNX() As DataRow
        Dim drOKDNT, drDNH As DataRow
        Dim drTgt() As DataRow

        Dim strWhere As String

        Dim intRec As Integer = 0

        ' The caller's reference is replaced by a fresh DataSet before any check runs. On either
        ' failure path the caller therefore still receives this new dataset, not its old one.
        ds = Nothing
        ds = New DataSet

        Dim intMaxrows As Integer
        Dim blnDSP_WSHENKAN As Boolean  '和暦フラグ
        With ITZ99Z.p_ITZ09E
            '該当行取得
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drOKDNX) Then
                ' Val reads the leading number of the setting, so a value of "8" gives 8 and later
                ' selects RPTITA05B.
                intMaxrows = Val(drOKDNX(0).Item("VALUE"))
            End If

            '和暦フラグを取得
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), drOKDNX) Then
                ' When this setting converts to True, the delivery, order and sales dates are
                ' passed through GetWareki. When the setting is absent, dates are copied as
                ' stored.
                blnDSP_WSHENKAN = CBool(drOKDNX(0).Item("VALUE"))            '0=和暦変換する設定
            Else
                blnDSP_WSHENKAN = False                                 '0=和暦変換する設定
            End If
        End With

        ' Only the values 1 to 9 assign a report ID in this Select. Any value outside that range
        ' leaves PRC_strRptID unassigned when it is used for the schema lookup.
        Select Case intMaxrows
            Case 1 To 6
                PRC_strRptID = PRC_strRptIDA05
            Case 7 To 9
                PRC_strRptID = PRC_strRptIDA05_2
            Case Is >= 10
                '複数レイアウト
        End Select

        'リストスキーマの読込
        strXMLStyle = String.Empty
        ' Looks up the schema file name under REPORT / report ID / SCHEMA and joins it to the
        ' schema folder. A DBNull value leaves strXMLStyle empty, so the check below rejects it.
        If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", PRC_strRptID, "SCHEMA", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), drOKDNX) Then
            If Not IsDBNull(drOKDNX(0).Item("VALUE")) Then
                Dim XMLStyle As String = CStr(drOKDNX(0).Item("VALUE"))
                strXMLStyle = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, XMLStyle)
            End If
        End If

        'XMLスタイルのチェック
        If strXMLStyle = String.Empty Then
            '帳票スタイルファイルが設定されていません。<ｼｽﾃﾑ設定[REPORT/ｽﾀｲﾙﾌｧｲﾙ設定/***]にて設定を行ってください>
            ITZ99Z.p_ITZ09C.ShowMsgBox(4, Nothing, "CLSITA013")
            ' Exit Function here returns the Boolean default, False, and ds is left as an empty
            ' dataset with no schema.
            Exit Function
        End If

        '各テーブルを該当データに再スキーマ化
        ds.ReadXmlSchema(strXMLStyle)                               '各テーブルを再スキーマ化

        '納品ヘッダワークレコード数分ループ
        For Each drDNH In dsTemp.Tables("OKDNH").Rows

            'WHERE文のコンテキスト取得＆エスケープシーケンスの置換
            strWhere = "      DNM_SYA_CD = " + LPstrEditSQL(drDNH("DNH_SYA_CD"), True, False, "")
            ' The filter matches a detail row to its header on all seven key columns. The delivery
            ' date is passed to LPstrEditSQL with False as its second argument, unlike the other
            ' key columns.
            strWhere = strWhere + " AND DNM_BST_CD = " + LPstrEditSQL(drDNH("DNH_BST_CD"), True, False, "")
            strWhere = strWhere + " AND DNM_GRP_CD = " + LPstrEditSQL(drDNH("DNH_GRP_CD"), True, False, "")
            strWhere = strWhere + " AND DNM_MSE_CD = " + LPstrEditSQL(drDNH("DNH_MSE_CD"), True, False, "")
            strWhere = strWhere + " AND DNM_TRI_CD = " + LPstrEditSQL(drDNH("DNH_TRI_CD"), True, False, "")
            strWhere = strWhere + " AND DNM_NOU_DT = " + LPstrEditSQL(drDNH("DNH_NOU_DT"), False, False, "")
            strWhere = strWhere + " AND DNM_DEN_NO = " + LPstrEditSQL(drDNH("DNH_DEN_NO"), True, False, "")
            ' The rows are sorted by DNM_GYO_NO so they are added in slip line order. A header
            ' with no matching details contributes no rows.
            drTgt = dsTemp.Tables("OKDNM").Select(strWhere, "DNM_GYO_NO")

            '納品明細ワークレコード数分ループ：印刷部制御の為
            Dim R As Integer
            ' For an empty selection, GetUpperBound(0) is -1, so the loop body is skipped.
            For R = 0 To drTgt.GetUpperBound(0)

                'OKDNTに取込
                drOKDNT = ds.Tables(0).NewRow
                ' Header columns are copied into every detail row, so one slip with three lines
                ' produces three rows that each carry the same header values.
                drOKDNT("RA05A_SYA_CD") = drDNH("DNH_SYA_CD")           '社店コード
                drOKDNT("RA05A_BST_CD") = drDNH("DNH_BST_CD")
                drOKDNT("RA05A_GRP_CD") = drDNH("DNH_GRP_CD")
                drOKDNT("RA05A_MSE_CD") = drDNH("DNH_MSE_CD")
                drOKDNT("RA05A_TRI_CD") = drDNH("DNH_TRI_CD")           '仕入先コード
                ' A null delivery date becomes an empty string rather than DBNull, in both the
                ' converted and unconverted cases.
                If IsDBNull(drDNH("DNH_NOU_DT")) Then
                    drOKDNT("RA05A_NOU_DT") = String.Empty              '納品日付
                Else
                    If blnDSP_WSHENKAN Then
                        '和暦変換する場合
                        drOKDNT("RA05A_NOU_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drDNH("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        '和暦変換しない場合
                        drOKDNT("RA05A_NOU_DT") = CStr(drDNH("DNH_NOU_DT"))
                    End If
                End If
                drOKDNT("RA05A_DEN_NO") = drDNH("DNH_DEN_NO")           '伝票番号
                drOKDNT("RA05A_DEN_EDA") = drDNH("DNH_DEN_EDA")         '伝票枝番
                drOKDNT("RA05A_DAT_KBN") = drDNH("DNH_DAT_KBN")         'データ区分
                drOKDNT("RA05A_SYA_NM") = drDNH("DNH_SYA_NM")           '社店名
                drOKDNT("RA05A_BST_NM") = drDNH("DNH_BST_NM")
                drOKDNT("RA05A_GRP_NM") = drDNH("DNH_GRP_NM")
                drOKDNT("RA05A_MSE_NM") = drDNH("DNH_MSE_NM")
                drOKDNT("RA05A_BUN_CD") = drDNH("DNH_BUN_CD")           '分類コード
                drOKDNT("RA05A_DEN_KBN") = drDNH("DNH_DEN_KBN")         '伝票区分
                drOKDNT("RA05A_TRI_NM1") = drDNH("DNH_TRI_NM1")         '取引先（漢字）１
                Select Case ITZ99Z.p_intChainMod
                    Case 2                                          'チェーン変換用
                        drOKDNT("RA05A_TRI_NM2") = TRI_strData(0)
                        drOKDNT("RA05A_TRI_NM3") = TRI_strData(1)
                    Case Else
                        drOKDNT("RA05A_TRI_NM2") = drDNH("DNH_TRI_NM2")     '取引先（漢字）２
                        drOKDNT("RA05A_TRI_NM3") = drDNH("DNH_TRI_NM3")     '取引先（漢字）３
                End Select
                If IsDBNull(drDNH("DNH_HAT_DT")) Then
                    drOKDNT("RA05A_HAT_DT") = String.Empty          '発注年月日
                Else
                    If blnDSP_WSHENKAN Then
                        '和暦変換する場合
                        drOKDNT("RA05A_HAT_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drDNH("DNH_HAT_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        '和暦変換しない場合
                        drOKDNT("RA05A_HAT_DT") = CStr(drDNH("DNH_HAT_DT"))
                    End If
                End If
                drOKDNT("RA05A_BIN") = drDNH("DNH_BIN")                 '便
                drOKDNT("RA05A_URI_KBN") = drDNH("DNH_URI_KBN")         '売上区分
                drOKDNT("RA05A_BIKO") = drDNH("DNH_BIKO")               '備考
                drOKDNT("RA05A_FIL_CHR1") = drDNH("DNH_FIL_CHR1")       'フィールド１
                drOKDNT("RA05A_FIL_CHR2") = drDNH("DNH_FIL_CHR2")       'フィールド２
                drOKDNT("RA05A_FIL_CHR3") = drDNH("DNH_FIL_CHR3")       'フィールド３
                drOKDNT("RA05A_FIL_CHR4") = drDNH("DNH_FIL_CHR4")       'フィールド４
                drOKDNT("RA05A_FIL_CHR5") = drDNH("DNH_FIL_CHR5")       'フィールド５
                drOKDNT("RA05A_FIL_NUM1") = drDNH("DNH_FIL_NUM1")       'フィールド１
                drOKDNT("RA05A_FIL_NUM2") = drDNH("DNH_FIL_NUM2")       'フィールド２
                drOKDNT("RA05A_FIL_NUM3") = drDNH("DNH_FIL_NUM3")       'フィールド３
                drOKDNT("RA05A_FIL_NUM4") = drDNH("DNH_FIL_NUM4")       'フィールド４
                ' Chain mode 6 forces the fifth numeric filler field to "0" whatever the header
                ' holds.
                Select Case ITZ99Z.p_intChainMod
                    Case 6                                          'チェーン変換用
                        drOKDNT("RA05A_FIL_NUM5") = "0"
                    Case Else
                        drOKDNT("RA05A_FIL_NUM5") = drDNH("DNH_FIL_NUM5")   'フィールド５
                End Select
                ' The sales date column is filled from DNH_NOU_DT, the same source as
                ' RA05A_NOU_DT, with the same null and era handling.
                If IsDBNull(drDNH("DNH_NOU_DT")) Then
                    drOKDNT("RA05A_TNH_DT") = String.Empty          '売上年月日
                Else
                    If blnDSP_WSHENKAN Then
                        '和暦変換する場合
                        drOKDNT("RA05A_TNH_DT") = ITZ99Z.p_ITZ09B.GetWareki(CStr(drDNH("DNH_NOU_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    Else
                        '和暦変換しない場合
                        drOKDNT("RA05A_TNH_DT") = CStr(drDNH("DNH_NOU_DT"))
                    End If
                End If
                ' The actual sales date is never era-converted, even when blnDSP_WSHENKAN is True.
                If IsDBNull(drDNH("DNH_JTS_DT")) Then
                    drOKDNT("RA05A_JTS_DT") = String.Empty          '実売上年月日
                Else
                    drOKDNT("RA05A_JTS_DT") = CStr(drDNH("DNH_JTS_DT"))
                End If
                drOKDNT("RA05A_GYO_NO") = drTgt(R)("DNM_GYO_NO")           '行Ｎｏ
                drOKDNT("RA05A_JAN_CD") = drTgt(R)("DNM_JAN_CD")           'ＪＡＮコード
                drOKDNT("RA05A_SHO_CD") = drTgt(R)("DNM_SHO_CD")           '商品コード
                drOKDNT("RA05A_HSH_CD") = drTgt(R)("DNM_HSH_CD")           '包装コード
                drOKDNT("RA05A_SHO_NM") = drTgt(R)("DNM_SHO_NM")           '商品名
                drOKDNT("RA05A_SHO_KKK") = drTgt(R)("DNM_SHO_KKK")         '商品企画
                drOKDNT("RA05A_SHO_IRO") = drTgt(R)("DNM_SHO_IRO")         '商品色
                drOKDNT("RA05A_SHO_SIZ") = drTgt(R)("DNM_SHO_SIZ")         '商品サイズ
                drOKDNT("RA05A_IRISU") = drTgt(R)("DNM_IRISU")             '入数
                drOKDNT("RA05A_HTN_SU") = drTgt(R)("DNM_HTN_SU")           '発注数
                drOKDNT("RA05A_TANI") = drTgt(R)("DNM_TANI")               '単位
                drOKDNT("RA05A_SU") = drTgt(R)("DNM_SU")                   '数量
                drOKDNT("RA05A_GEN_TAN") = drTgt(R)("DNM_GEN_TAN")         '原価単価
                drOKDNT("RA05A_BAI_TAN") = drTgt(R)("DNM_BAI_TAN")         '売価単価
                drOKDNT("RA05A_GEN_GAK") = drTgt(R)("DNM_GEN_GAK")         '原価額
                drOKDNT("RA05A_BAI_GAK") = drTgt(R)("DNM_BAI_GAK")         '売価額
                ' Only chain mode 2 reads a separate corrected order quantity. Other modes copy
                ' the original order quantity into the corrected column.
                Select Case ITZ99Z.p_intChainMod
                    Case 2                                          'チェーン変換用
                        drOKDNT("RA05A_TEI_HTN") = drTgt(R)("DNM_TEI_HTN") '訂正発注数
                    Case Else
                        drOKDNT("RA05A_TEI_HTN") = drTgt(R)("DNM_HTN_SU")  '訂正発注数
                End Select
                ' The remaining corrected columns are filled with the uncorrected detail values,
                ' so each corrected amount equals its original.
                drOKDNT("RA05A_TEI_SU") = drTgt(R)("DNM_SU")               '訂正数量
                drOKDNT("RA05A_TEI_GEN") = drTgt(R)("DNM_GEN_TAN")         '訂正原単価
                drOKDNT("RA05A_TEI_BAI") = drTgt(R)("DNM_BAI_TAN")         '訂正売単価
                drOKDNT("RA05A_TEI_GNK") = drTgt(R)("DNM_GEN_GAK")         '訂正原価額
                drOKDNT("RA05A_TEI_BIK") = drTgt(R)("DNM_BAI_GAK")         '訂正売価額
                ' The detail filler fields 1–5 land in output fields 6–10, because header fillers
                ' already occupy output fields 1–5.
                drOKDNT("RA05A_FIL_CHR6") = drTgt(R)("DNM_FIL_CHR1")       'フィールド１
                drOKDNT("RA05A_FIL_CHR7") = drTgt(R)("DNM_FIL_CHR2")       'フィールド２
                drOKDNT("RA05A_FIL_CHR8") = drTgt(R)("DNM_FIL_CHR3")       'フィールド３
                drOKDNT("RA05A_FIL_CHR9") = drTgt(R)("DNM_FIL_CHR4")       'フィールド４
                drOKDNT("RA05A_FIL_CHR10") = drTgt(R)("DNM_FIL_CHR5")      'フィールド５
                drOKDNT("RA05A_FIL_NUM6") = drTgt(R)("DNM_FIL_NUM1")       'フィールド１
                drOKDNT("RA05A_FIL_NUM7") = drTgt(R)("DNM_FIL_NUM2")       'フィールド２
                drOKDNT("RA05A_FIL_NUM8") = drTgt(R)("DNM_FIL_NUM3")       'フィールド３
                drOKDNT("RA05A_FIL_NUM9") = drTgt(R)("DNM_FIL_NUM4")       'フィールド４
                drOKDNT("RA05A_FIL_NUM10") = drTgt(R)("DNM_FIL_NUM5")      'フィールド５
                drOKDNT("RA05A_KPN_RYU") = drTgt(R)("DNM_KPN_RYU")

                ' intRec counts only rows actually built from detail records, which makes it the
                ' sole basis for the empty-result check below.
                intRec = intRec + 1

                ' Rows are added in header order, and within each header in line-number order;
                ' this order is the order the report receives them.
                ds.Tables(0).Rows.Add(drOKDNT)                                      'データ行ADD

            Next R
        Next

        ' With no rows built, the user is shown message 10 and False is returned. ds still holds
        ' the loaded schema with an empty table.
        If intRec = 0 Then
            '印刷対象データが存在しません。
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            Return False
        End If

        ' True means at least one detail row was added to ds.Tables(0).
        Return True

    End Function

End Class

' Builds the print dataset for one delivery slip and its detail lines, which the caller then hands
' to a report. The MAXROWS option selects a report ID, and the SCHEMA setting for that ID supplies
' the XSD that shapes ds.Tables(0). The header and detail rows come from the form's dtDNH and
' dtDNM tables. When p_intChainMod is 6, both tables are first refilled by querying ITTDNH and
' ITTDNM again, keyed on the first header row. Every detail row then becomes one output row that
' also repeats all header fields. The function returns False after a message box when the schema
' cannot be found or no rows were produced.
Partial Public Class ClsITA022
    Inherits System.Windows.Forms.Form

#Region " 変数宣言 "

    'データセット
#End Region

#Region " 帳票データセット作成処理 "

    '	機能　　：	帳票データセット作成処理
    '
    '	引数　　：	（OUT）帳票データセット
    '
    '	戻り値　：	True  : 作成成功
    '		　　：	False : 作成失敗
    '
    '	機能　　：	条件に該当するデータを取得し、帳票データセットを作成する
    '
    Public Function LPblnCreateDSDenpyo(ByRef ds As DataSet) As Boolean

        ' Candidate report IDs; which one is used depends on the configured number of detail lines
        ' per slip.
        Dim strRptID As String = "RPTITA05A"
        Dim strRptID2 As String = "RPTITA05B"
        ' Report ID chosen by the Select Case below and used as the key for the schema lookup.
        Dim strRptID3 As String
        Dim datRowsDNH As DataRow
        Dim datRowsDNM As DataRow
        Dim drsDNM() As DataRow

        ' Reused as the result array for each configuration lookup; only element 0 is read each
        ' time.
        Dim drsSubConf() As DataRow
        Dim objSubConf As ITZP.ClsITZ09E
        Dim intMaxRows As Integer
        Dim blnWSHENKAN As Boolean

        Dim intCount As Integer

        ' Counts the rows added to ds.Tables(0); the final empty check relies on it.
        Dim intCnt As Integer = 0

        ' データセットのクリア
        ds = Nothing

        ' データセットのメモリ確保
        ds = New DataSet

        'Sub読込し、最大繰返し数を求める
        objSubConf = Me.ITZ99Z.p_ITZ09E
        ' Val turns a non-numeric VALUE into 0, and intMaxRows also stays 0 when the option is
        ' absent.
        If objSubConf.GetConfInfo("OPTION", "MAXROWS", objSubConf.p_dsSubConf.Tables(0), drsSubConf) = True Then
            intMaxRows = CInt(Val(drsSubConf(0).Item("VALUE")))
        End If
        'システム設定読込し、和暦変換対象の位置を求める
        If objSubConf.GetConfInfo("WSHENKAN", objSubConf.p_dsSysConf.Tables(0), drsSubConf) = True Then
            ' The configured VALUE is implicitly converted to Boolean; when true, the three date
            ' columns below go through GetWareki instead of CStr.
            blnWSHENKAN = drsSubConf(0).Item("VALUE")
        Else
            blnWSHENKAN = False
        End If
        ' Only the local reference is dropped; the configuration object itself stays reachable
        ' through ITZ99Z.
        objSubConf = Nothing

        '最大繰り返し数が一致する帳票IDを求める
        Select Case intMaxRows
            ' For example, MAXROWS 6 selects RPTITA05A, and MAXROWS 8 falls into the next case and
            ' selects RPTITA05B.
            Case 1 To 6     '6明細の場合
                strRptID3 = strRptID
            Case 7 To 9     '9明細の場合
                strRptID3 = strRptID2
            Case Is >= 10   '10明細の場合
        End Select
        ' Called with "ITAP" before the REPORT lookup, which reads p_dsSysConf.
        ITZ99Z.p_ITZ09E.GetConfFile("ITAP")

        Dim strReportSchema As String = String.Empty
        Dim strFileName As String
        ' Looks up REPORT / report ID / SCHEMA to find the schema file name for the chosen layout.
        If Me.ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", _
                                          strRptID3, _
                                          "SCHEMA", _
                                          Me.ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                          drsSubConf) Then

            ' A null VALUE leaves strReportSchema empty, and the check below treats that the same
            ' as a failed lookup.
            If IsDBNull(drsSubConf(0).Item("VALUE")) = False Then
                strFileName = drsSubConf(0).Item("VALUE")
                ' The bare file name from configuration is joined to the common schema folder.
                strReportSchema = Me.ITZ99Z.Combine(Me.ITZ99Z.p_strSchemaPath, strFileName)
            End If
        End If
        ' At this point ds is a new, empty DataSet, so returning here gives the caller no tables.
        If strReportSchema = String.Empty Then

            ' スキーマが取得できない場合
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(4, , "CLSITA013")
            Return False
        End If
        ' The schema defines ds.Tables(0) and its RA05A_* columns, which every assignment in the
        ' loop depends on.
        ds.ReadXmlSchema(strReportSchema)

#Region " 帳票に表示するデータを取得 "

#Region "伝票データ取得（エラーチェック済みの物のみ）"

        ' In this mode the header and detail data are fetched again from the database rather than
        ' used as already loaded.
        If Me.ITZ99Z.p_intChainMod = 6 Then
            ' The current first header row supplies the slip number, store code and delivery date
            ' used as the query keys.
            datRowsDNH = dtDNH.Rows(0)

            Dim strSQLDNH2 As String

            strSQLDNH2 = "SELECT * " & vbCrLf
            strSQLDNH2 = strSQLDNH2 + "FROM ITTDNH" & vbCrLf
            ' Single quotes are doubled so that text values stay inside the SQL literal; for
            ' example, AB'C becomes 'AB''C'.
            strSQLDNH2 = strSQLDNH2 + "WHERE DNH_SYA_CD = '" & Replace(Me.ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQLDNH2 = strSQLDNH2 + "AND   DNH_TRI_CD = '" & Replace(Me.ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSQLDNH2 = strSQLDNH2 + "AND   DNH_DEN_NO = '" & Replace(Convert.ToString(datRowsDNH.Item("DNH_DEN_NO")), "'", "''") & "'" & vbCrLf
            strSQLDNH2 = strSQLDNH2 + "AND   DNH_MSE_CD = '" & Replace(Convert.ToString(datRowsDNH.Item("DNH_MSE_CD")), "'", "''") & "'" & vbCrLf
            ' The delivery date is concatenated without quotes, so the column value is used as it
            ' stands in the SQL text.
            strSQLDNH2 = strSQLDNH2 + "AND   DNH_NOU_DT = " & datRowsDNH.Item("DNH_NOU_DT") & "" & vbCrLf
            strSQLDNH2 = strSQLDNH2 & "ORDER BY DNH_NOU_DT" & vbCrLf

            '２回目以降のSQLを発行し、対象データを検索する
            Me.ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH2", strSQLDNH2)
            Me.dtDNH = Nothing
            ' The header table is replaced with a copy of the re-queried result, so the later
            ' Rows(0) read refers to the refreshed header.
            Me.dtDNH = dsDenpyo.Tables("ITTDNH2").Copy

            ' The variable is reused to hold the refreshed header row; the detail keys below are
            ' read from its DNH_* columns.
            datRowsDNM = dtDNH.Rows(0)

            Dim strSQLDNM2 As String

            strSQLDNM2 = "SELECT * " & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "FROM ITTDNM" & vbCrLf
            ' The detail rows are matched on the full header key: company, department, group,
            ' store, vendor, date, slip number and branch number.
            strSQLDNM2 = strSQLDNM2 & "WHERE DNM_SYA_CD = '" & Replace(Convert.ToString(datRowsDNM.Item("DNH_SYA_CD")), "'", "''") & "'" & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_BST_CD = '" & Replace(Convert.ToString(datRowsDNM.Item("DNH_BST_CD")), "'", "''") & "'" & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_GRP_CD = '" & Replace(Convert.ToString(datRowsDNM.Item("DNH_GRP_CD")), "'", "''") & "'" & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_MSE_CD = '" & Replace(Convert.ToString(datRowsDNM.Item("DNH_MSE_CD")), "'", "''") & "'" & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_TRI_CD = '" & Replace(Convert.ToString(datRowsDNM.Item("DNH_TRI_CD")), "'", "''") & "'" & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_NOU_DT = " & datRowsDNM.Item("DNH_NOU_DT") & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_DEN_NO = '" & Replace(Convert.ToString(datRowsDNM.Item("DNH_DEN_NO")), "'", "''") & "'" & vbCrLf
            strSQLDNM2 = strSQLDNM2 & "AND   DNM_DEN_EDA = " & datRowsDNM.Item("DNH_DEN_EDA") & vbCrLf
            ' Ordering by line number fixes the order in which detail rows reach the report.
            strSQLDNM2 = strSQLDNM2 & "ORDER BY DNM_GYO_NO" & vbCrLf


            '２回目以降のSQLを発行し、対象データを検索する
            dsDenpyo.Tables.Remove("ITTDNM")
            ' The earlier ITTDNM table was removed from dsDenpyo just before this call, so that
            ' call requires dsDenpyo to already contain ITTDNM; the new result is loaded under
            ' ITTDNM2.
            Me.ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM2", strSQLDNM2)
            ' A copy is stored, so dtDNM no longer belongs to dsDenpyo.
            Me.dtDNM = dsDenpyo.Tables("ITTDNM2").Copy

        End If

        ' Only the first header row is printed; all of its fields are repeated on every output
        ' row.
        datRowsDNH = dtDNH.Rows(0)
        ' Select without a filter returns all detail rows as an array. An empty table gives an
        ' empty array, so the loop does not run.
        drsDNM = dtDNM.Select

        ''取引先マスターから職責など取得
        Dim drTRI As DataRow = Nothing
        ' drTRI stays Nothing unless the mode is 2 and dtTRI has at least one row.
        If Me.ITZ99Z.p_intChainMod = 2 Then
            If dtTRI.Rows.Count > 0 Then drTRI = dtTRI.Rows(0)
        End If

#End Region

        ' One output row is produced per detail row. GetUpperBound is -1 for an empty array, and
        ' intCnt then stays 0.
        For intCount = 0 To drsDNM.GetUpperBound(0)

            '１レコード追加
            datRowsDNM = ds.Tables(0).NewRow

            datRowsDNM.Item("RA05A_SYA_CD") = datRowsDNH.Item("DNH_SYA_CD")       '社コード
            datRowsDNM.Item("RA05A_BST_CD") = datRowsDNH.Item("DNH_BST_CD")       '部門コード
            datRowsDNM.Item("RA05A_GRP_CD") = datRowsDNH.Item("DNH_GRP_CD")       '班コード
            datRowsDNM.Item("RA05A_MSE_CD") = datRowsDNH.Item("DNH_MSE_CD")       '店コード
            datRowsDNM.Item("RA05A_TRI_CD") = datRowsDNH.Item("DNH_TRI_CD")       '取引先コード
            ' A null date becomes an empty string; otherwise it is converted with GetWareki or
            ' with CStr, depending on blnWSHENKAN.
            If IsDBNull(datRowsDNH.Item("DNH_NOU_DT")) Then
                datRowsDNM.Item("RA05A_NOU_DT") = String.Empty
            ElseIf blnWSHENKAN = True Then
                datRowsDNM.Item("RA05A_NOU_DT") = Me.ITZ99Z.p_ITZ09B.GetWareki(datRowsDNH.Item("DNH_NOU_DT"), Me.ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                datRowsDNM.Item("RA05A_NOU_DT") = CStr(datRowsDNH.Item("DNH_NOU_DT"))   '納品日
            End If
            datRowsDNM.Item("RA05A_DEN_NO") = datRowsDNH.Item("DNH_DEN_NO")        '納品伝票番号
            datRowsDNM.Item("RA05A_DEN_EDA") = datRowsDNH.Item("DNH_DEN_EDA")      '納品伝票枝番
            datRowsDNM.Item("RA05A_DAT_KBN") = datRowsDNH.Item("DNH_DAT_KBN")      '訂正区分
            datRowsDNM.Item("RA05A_SYA_NM") = datRowsDNH.Item("DNH_SYA_NM")       '社名
            datRowsDNM.Item("RA05A_BST_NM") = datRowsDNH.Item("DNH_BST_NM")       '部門名
            datRowsDNM.Item("RA05A_GRP_NM") = datRowsDNH.Item("DNH_GRP_NM")       '班名
            datRowsDNM.Item("RA05A_MSE_NM") = datRowsDNH.Item("DNH_MSE_NM")       '店名
            datRowsDNM.Item("RA05A_BUN_CD") = datRowsDNH.Item("DNH_BUN_CD")       '分類コード
            datRowsDNM.Item("RA05A_DEN_KBN") = datRowsDNH.Item("DNH_DEN_KBN")      '伝票区分
            datRowsDNM.Item("RA05A_TRI_NM1") = datRowsDNH.Item("DNH_TRI_NM1")      '取引先名１
            ' In mode 2, the second and third vendor-name columns carry the vendor master's
            ' TRI_TRI_KANA and TRI_TEL, or empty strings when no master row was found.
            If Me.ITZ99Z.p_intChainMod = 2 Then
                datRowsDNM.Item("RA05A_TRI_NM2") = If(drTRI Is Nothing, String.Empty, drTRI.Item("TRI_TRI_KANA"))     '職責
                datRowsDNM.Item("RA05A_TRI_NM3") = If(drTRI Is Nothing, String.Empty, drTRI.Item("TRI_TEL"))          '電話番号
            Else
                datRowsDNM.Item("RA05A_TRI_NM2") = datRowsDNH.Item("DNH_TRI_NM2")   '取引先名２
                datRowsDNM.Item("RA05A_TRI_NM3") = datRowsDNH.Item("DNH_TRI_NM3")   '取引先名３
            End If
            If IsDBNull(datRowsDNH.Item("DNH_HAT_DT")) Then
                datRowsDNM.Item("RA05A_HAT_DT") = String.Empty
            ElseIf blnWSHENKAN = True Then
                datRowsDNM.Item("RA05A_HAT_DT") = Me.ITZ99Z.p_ITZ09B.GetWareki(datRowsDNH.Item("DNH_HAT_DT"), Me.ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                datRowsDNM.Item("RA05A_HAT_DT") = CStr(datRowsDNH.Item("DNH_HAT_DT"))       '発行年月日
            End If
            datRowsDNM.Item("RA05A_BIN") = datRowsDNH.Item("DNH_BIN")                  '便
            datRowsDNM.Item("RA05A_URI_KBN") = datRowsDNH.Item("DNH_URI_KBN")      '売上区分
            datRowsDNM.Item("RA05A_BIKO") = datRowsDNH.Item("DNH_BIKO")             '備考
            datRowsDNM.Item("RA05A_FIL_CHR1") = datRowsDNH.Item("DNH_FIL_CHR1")      '文字項目１
            datRowsDNM.Item("RA05A_FIL_CHR2") = datRowsDNH.Item("DNH_FIL_CHR2")      '文字項目２
            datRowsDNM.Item("RA05A_FIL_CHR3") = datRowsDNH.Item("DNH_FIL_CHR3")      '文字項目３
            datRowsDNM.Item("RA05A_FIL_CHR4") = datRowsDNH.Item("DNH_FIL_CHR4")      '文字項目４
            datRowsDNM.Item("RA05A_FIL_CHR5") = datRowsDNH.Item("DNH_FIL_CHR5")      '文字項目５
            datRowsDNM.Item("RA05A_FIL_NUM1") = datRowsDNH.Item("DNH_FIL_NUM1")      '数値項目１
            datRowsDNM.Item("RA05A_FIL_NUM2") = datRowsDNH.Item("DNH_FIL_NUM2")      '数値項目２
            datRowsDNM.Item("RA05A_FIL_NUM3") = datRowsDNH.Item("DNH_FIL_NUM3")      '数値項目３
            datRowsDNM.Item("RA05A_FIL_NUM4") = datRowsDNH.Item("DNH_FIL_NUM4")      '数値項目４
            datRowsDNM.Item("RA05A_FIL_NUM5") = datRowsDNH.Item("DNH_FIL_NUM5")      '数値項目５
            If IsDBNull(datRowsDNH.Item("DNH_TNH_DT")) Then
                datRowsDNM.Item("RA05A_TNH_DT") = String.Empty
            ElseIf blnWSHENKAN = True Then
                datRowsDNM.Item("RA05A_TNH_DT") = Me.ITZ99Z.p_ITZ09B.GetWareki(datRowsDNH.Item("DNH_TNH_DT"), Me.ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
            Else
                datRowsDNM.Item("RA05A_TNH_DT") = CStr(datRowsDNH.Item("DNH_TNH_DT"))      '登録年月日
            End If
            ' The reception date-time is never passed through GetWareki, even when blnWSHENKAN is
            ' true.
            If IsDBNull(datRowsDNH.Item("DNH_JTS_DT")) Then
                datRowsDNM.Item("RA05A_JTS_DT") = String.Empty
            Else
                datRowsDNM.Item("RA05A_JTS_DT") = CStr(datRowsDNH.Item("DNH_JTS_DT"))   '受信日時
            End If

            ' From here on, the values come from the current detail row rather than from the
            ' header.
            datRowsDNM.Item("RA05A_GYO_NO") = drsDNM(intCount).Item("DNM_GYO_NO")      '行№
            datRowsDNM.Item("RA05A_JAN_CD") = drsDNM(intCount).Item("DNM_JAN_CD")      'ＪＡＮコード
            datRowsDNM.Item("RA05A_SHO_CD") = drsDNM(intCount).Item("DNM_SHO_CD")      '商品コード
            datRowsDNM.Item("RA05A_HSH_CD") = drsDNM(intCount).Item("DNM_HSH_CD")      '品種コード
            datRowsDNM.Item("RA05A_SHO_NM") = drsDNM(intCount).Item("DNM_SHO_NM")      '商品名称
            datRowsDNM.Item("RA05A_SHO_KKK") = drsDNM(intCount).Item("DNM_SHO_KKK")      '商品規格
            datRowsDNM.Item("RA05A_SHO_IRO") = drsDNM(intCount).Item("DNM_SHO_IRO")      '商品色
            datRowsDNM.Item("RA05A_SHO_SIZ") = drsDNM(intCount).Item("DNM_SHO_SIZ")      '商品サイズ
            datRowsDNM.Item("RA05A_IRISU") = drsDNM(intCount).Item("DNM_IRISU")         '入数
            datRowsDNM.Item("RA05A_HTN_SU") = drsDNM(intCount).Item("DNM_HTN_SU")      '発注数
            datRowsDNM.Item("RA05A_TANI") = drsDNM(intCount).Item("DNM_TANI")         '単位
            datRowsDNM.Item("RA05A_SU") = drsDNM(intCount).Item("DNM_SU")            '数量
            datRowsDNM.Item("RA05A_GEN_TAN") = drsDNM(intCount).Item("DNM_GEN_TAN")      '原単価
            datRowsDNM.Item("RA05A_BAI_TAN") = drsDNM(intCount).Item("DNM_BAI_TAN")      '売単価
            datRowsDNM.Item("RA05A_GEN_GAK") = drsDNM(intCount).Item("DNM_GEN_GAK")      '原金額
            datRowsDNM.Item("RA05A_BAI_GAK") = drsDNM(intCount).Item("DNM_BAI_GAK")      '売金額
            datRowsDNM.Item("RA05A_TEI_SU") = drsDNM(intCount).Item("DNM_TEI_SU")      '訂正数量
            datRowsDNM.Item("RA05A_TEI_HTN") = drsDNM(intCount).Item("DNM_TEI_HTN")      '訂正発注数
            datRowsDNM.Item("RA05A_TEI_GEN") = drsDNM(intCount).Item("DNM_TEI_GEN")      '訂正原単価
            datRowsDNM.Item("RA05A_TEI_BAI") = drsDNM(intCount).Item("DNM_TEI_BAI")      '訂正売単価
            datRowsDNM.Item("RA05A_TEI_GNK") = drsDNM(intCount).Item("DNM_TEI_GNK")      '訂正原金額
            datRowsDNM.Item("RA05A_TEI_BIK") = drsDNM(intCount).Item("DNM_TEI_BIK")      '訂正売金額
            ' The detail filler fields 1–5 go to columns 6–10, so they do not overwrite the header
            ' fillers already stored in columns 1–5.
            datRowsDNM.Item("RA05A_FIL_CHR6") = drsDNM(intCount).Item("DNM_FIL_CHR1")      '文字項目１
            datRowsDNM.Item("RA05A_FIL_CHR7") = drsDNM(intCount).Item("DNM_FIL_CHR2")      '文字項目２
            datRowsDNM.Item("RA05A_FIL_CHR8") = drsDNM(intCount).Item("DNM_FIL_CHR3")      '文字項目３
            datRowsDNM.Item("RA05A_FIL_CHR9") = drsDNM(intCount).Item("DNM_FIL_CHR4")      '文字項目４
            datRowsDNM.Item("RA05A_FIL_CHR10") = drsDNM(intCount).Item("DNM_FIL_CHR5")      '文字項目５
            datRowsDNM.Item("RA05A_FIL_NUM6") = drsDNM(intCount).Item("DNM_FIL_NUM1")      '数値項目１
            datRowsDNM.Item("RA05A_FIL_NUM7") = drsDNM(intCount).Item("DNM_FIL_NUM2")      '数値項目２
            datRowsDNM.Item("RA05A_FIL_NUM8") = drsDNM(intCount).Item("DNM_FIL_NUM3")      '数値項目３
            datRowsDNM.Item("RA05A_FIL_NUM9") = drsDNM(intCount).Item("DNM_FIL_NUM4")      '数値項目４
            datRowsDNM.Item("RA05A_FIL_NUM10") = drsDNM(intCount).Item("DNM_FIL_NUM5")       '数値項目５
            datRowsDNM.Item("RA05A_KPN_RYU") = drsDNM(intCount).Item("DNM_KPN_RYU")       '価格制（円/時） 2014/11/05 追加

            ''''''''''''''''''''
            'データセットに追加
            intCnt = intCnt + 1
            ' The row is added only after every column has been set; intCnt ends equal to the
            ' number of detail rows.
            ds.Tables(0).Rows.Add(datRowsDNM)

        Next

#End Region

        '出力時件数チェック
        If intCnt = 0 Then
            '対象データが無い場合
            Me.ITZ99Z.p_ITZ09C.ShowMsgBox(10, , "CLSITA061")
            ' With no rows added, a message is shown and False is returned; ds still holds the
            ' schema's empty tables.
            Return False
        Else
            ' True means ds.Tables(0) has at least one row and is ready for the report chosen
            ' above.
            Return True
        End If
    End Function
#End Region
End Class

' Turns the in-memory CSV lines in MemCsv into new rows of the parent DataSet table, and also of
' the child table when RelationUsedFlg is set, using the mapping entries read through ixml. For
' each line it fills the rows from fixed values or CSV fields. It then applies chain-mode-specific
' splitting and validation of fixed-width kana fields, runs the configured column copies and
' groups consecutive lines that share a relation key under one parent row. Counters, ErrAryLst,
' DataParentKey, lngSeqNo and the index values are class-level state that this function reads and
' updates. MemCsv, ItemInfoDrAry, the DataSets and the relation settings must therefore be
' prepared before it is called. After the loop it orders the error entries, may return early,
' loads existing database data or empty schemas, and checks the sort index against the database.
Imports System.Text

Partial Public Class clsV7InputProc


    'テーブルDataSet

    '２次店追加

    '2013.03.07 自動化改修　datasetdefault

    '2013.03.07 自動化改修　オートナンバー対応

    Public Function setMemCsv2DataSet() As Boolean

        ' Working rows for the current CSV line; each pass of the outer loop creates fresh ones,
        ' and only rows that reach Rows.Add become part of the tables.
        Dim strNewRow, strNewChildRow As DataRow
        ' Values read from the current ItemInfoDrAry mapping entry; they are overwritten for every
        ' entry, so strDbColmun always names the column mapped in this pass.
        Dim intItemInputType, intCsvNo, intItemMust, intDBRelation, intUserUsed As Integer
        Dim strDbColmun As String = Nothing
        Dim i As Integer

        ' Filled from ixml only when intInputType is 0, then passed to DataExistCheckForOnline
        ' after the loop.
        Dim OnlineSearchCondition As ArrayList

        strNewRow = Nothing
        strNewChildRow = Nothing
        strNewRow = Nothing
        strNewChildRow = Nothing

        OnlineSearchCondition = New ArrayList

        ' Running counter for the sort index column; it is incremented once per parent row
        ' actually added, and its digit count is checked against 21 before use.
        Dim lngMAXNO As Decimal = 0

        '重複チェック時、取りこぼさないため2013.03.13
        Dim autoNumOnList As Boolean = False


        Try
            log.DEBUG("[IN_CSV_2_DB_RECORD]+----------- START (*^o^*)  -----------+")

            ' getDefultIndex fills NEW_INDEX and MAX_INDEX before the current maximum is read;
            ' MAX_INDEX later caps the numbers handed out.
            If Not keyIndexCol = String.Empty Then
                'ソート処理を行う場合インデックスの初期化
                getDefultIndex(NEW_INDEX, MAX_INDEX)
            End If

            If Not keyIndexCol = String.Empty Then

                ' NEW_INDEX_DB keeps the first number this run will assign, for the database
                ' comparison at the end; for example, a maximum of 120 gives NEW_INDEX_DB 121, and
                ' the parent rows get 121, 122 and so on.
                lngMAXNO = getMaxIndex()

                NEW_INDEX_DB = lngMAXNO + 1

            End If

            ' Both error flags are reset per call, so a failed earlier call does not leave them
            ' set.
            IndexErrFlag = False
            ErrFileFlag = False

            ' Started empty on every call; the loop checks the line index L1 against it to decide
            ' whether the new sequence number also goes into ErrSeqNoLst.
            MemCsvErrNoList = New ArrayList()
            ' Taken from the mapping settings, but forced to False after the loop unless some
            ' added parent row marked the auto number as used.
            autoNumUse = ixml.getAutoNumberUse()

            ' Each MemCsv element is the string array of one CSV line; L1 is its 0-based position,
            ' which error messages report as L1 + 1.
            For L1 As Integer = 0 To MemCsv.Count - 1

                Dim CsvWk As String() = MemCsv(L1)

                ' NewRow creates a detached row with the table's schema; the Catch below relies on
                ' RowState to tell whether Rows.Add already attached it.
                strNewRow = ParentDs.Tables(0).NewRow()
                ' The child row exists only when relations are used; otherwise strNewChildRow
                ' stays Nothing, which is why every child write below is guarded by
                ' RelationUsedFlg.
                If RelationUsedFlg Then
                    strNewChildRow = ChildDs.Tables(0).NewRow()
                End If

                ' Mapping entries are handled in array order, and the special handling further
                ' down looks only at the column just assigned, so each derived value is computed
                ' when its source column is mapped.
                For i = 0 To ItemInfoDrAry.Length - 1

                    'マッピング情報１レコード分読み込み
                    intItemInputType = ixml.getInputType(ItemInfoDrAry(i))
                    ' The CSV number is 1-based: CSV number 3 reads CsvWk(2). A line with fewer
                    ' fields than the number throws, and the outer Catch wraps and rethrows the
                    ' error.
                    intCsvNo = ixml.getCSVno(ItemInfoDrAry(i))
                    strDbColmun = ixml.getInputDBColumn(ItemInfoDrAry(i))
                    intDBRelation = ixml.getInputDBRelation(ItemInfoDrAry(i))
                    intItemMust = ixml.getItemMust(ItemInfoDrAry(i))
                    ' A user-used value of 0 skips the entry entirely, including all the kana
                    ' splitting and validation keyed on its column.
                    intUserUsed = ixml.getUserUsed(ItemInfoDrAry(i))
                    '使用していない場合、次のマッピング情報へ
                    If intUserUsed = 0 Then
                        Continue For
                    End If

                    ' Input type 1 writes the mapping's fixed value and ignores the CSV line.
                    ' Relation 0 targets the parent row and relation 1 the child row; any other
                    ' relation value writes nothing.
                    If intItemInputType = 1 Then
                        Select Case intDBRelation
                            Case 0
                                '親テーブル更新の場合
                                strNewRow(strDbColmun) = ixml.getFixedValue(ItemInfoDrAry(i))
                            Case 1
                                If RelationUsedFlg Then '2011.04.15 異常値対応
                                    '子テーブルの場合
                                    strNewChildRow(strDbColmun) = ixml.getFixedValue(ItemInfoDrAry(i))
                                End If
                        End Select
                    Else
                        ' Every input type other than 1 takes the field from the CSV line and
                        ' hands it to setDataItem for the parent or child row, chosen by the same
                        ' relation rule.
                        Select Case intDBRelation
                            Case 0
                                '親テーブル更新の場合
                                setDataItem(strNewRow, strDbColmun, CsvWk(intCsvNo - 1))
                            Case 1
                                If RelationUsedFlg Then '2011.04.15 異常値対応
                                    '子テーブルの場合
                                    setDataItem(strNewChildRow, strDbColmun, CsvWk(intCsvNo - 1))

                                End If
                        End Select
                    End If

                    'マッピング情報の編集時、カナの加工情報
                    'オーダー情報【規格カナ】は１０桁（供給単価）＋１桁（四捨五入区分）を結合して設定し
                    '【規格カナ】を加工してオーダー詳細情報の（拡張数値１・２）へ設定する
                    '四捨五入区分：「0:切捨て、1:四捨五入、2:切上げ」
                    'オーダー情報【自由使用欄半角カナ】の１～７桁目には、「発注移管区分」を設定し、
                    'オーダー情報「発注移管区分」へコピーする。
                    '--------------------------------------------
                    '【規格カナ】⇒（拡張数値１・２）（オーダー詳細）
                    '【自由使用欄半角カナ】１～７（発注移管区分）⇒発注移管区分（オーダー情報）
                    '-------------------------------------------

                    'DBサーバー指定がある場合しか加工しない
                    If info.CHAIN_MODE = 22001 Then

                        'KK-A-0142509 2015.04.23 ADD BEGIN
                        'カナ加工処理をオーダーデータのみに動作するように変更
                        If strDataID = "ORD" Then
                            '【規格カナ】の加工
                            'オーダー詳細．【規格カナ】：N（200）
                            'オーダー詳細テーブルの【規格カナ】は下記の仕様にて加工して取得する
                            'オーダー詳細テーブルの【規格カナ】
                            '１～１０桁：供給単価
                            '１１桁：四捨五入区分
                            'オーダー詳細テーブルの拡張数値
                            '拡張数値１：供給単価と四捨五入区分
                            '拡張数値２：供給単価と四捨五入区分
                            If strDbColmun = "OD_ITEM_SPEC_KANA" Then
                                ' In chain mode 22001 for ORD data, characters 1 to 10 of
                                ' OD_ITEM_SPEC_KANA go to OD_EXTRA_TEXT1 and character 11 goes to
                                ' OD_EXTRA_TEXT2. For "0000012345" followed by "1", TEXT1 gets
                                ' "0000012345" and TEXT2 gets "1". Mid returns an empty string
                                ' past the end, so a 10-character value leaves TEXT2 untouched.
                                If Not IsDBNull(strNewChildRow("OD_ITEM_SPEC_KANA")) Then
                                    '入力値の文字列をObject⇒Stringへ
                                    Dim strKIKAKUKANA As String = GetStringItem(strNewChildRow("OD_ITEM_SPEC_KANA"))


                                    '上記の規格カナの加工
                                    ''１～１０桁：供給単価
                                    Dim strKYOKYUUTANKA As String = GetStringItem(Mid(strKIKAKUKANA, 1, 10).Trim)
                                    '１１桁：四捨五入区分
                                    Dim strSHISYAGONYUUKUBUN As String = GetStringItem(Mid(strKIKAKUKANA, 11, 1).Trim)
                                    ''【規格カナ】⇒（拡張数値１・２）（オーダー詳細）
                                    ''拡張数値１：供給単価と四捨五入区分
                                    ''拡張数値２：供給単価と四捨五入区分
                                    If Not strKYOKYUUTANKA.Equals(String.Empty) Then
                                        ' Each piece is written only when it is non-blank after
                                        ' trimming, so a blank portion leaves the target column as
                                        ' NewRow created it.
                                        setDataItem(strNewChildRow, "OD_EXTRA_TEXT1", strKYOKYUUTANKA)
                                    End If
                                    If Not strSHISYAGONYUUKUBUN.Equals(String.Empty) Then
                                        setDataItem(strNewChildRow, "OD_EXTRA_TEXT2", strSHISYAGONYUUKUBUN)
                                    End If

                                End If
                            End If
                        End If
                        'KK-A-0142509 2015.04.23 ADD END

                        '請求情報【自由使用欄半角カナ】の４０～４７桁に請求セレクト（ピンク）を設定し
                        '請求セレクト（ピンク）を加工して請求情報の「四捨五入区分」へ設定する。

                        '【自由使用欄半角カナ】⇒四捨五入区分（請求情報）
                        '４０～４７桁：請求セレクト（ピンク）※別紙２
                        If strDataID = "RCC" Then

                            ' For RCC data, characters 40 to 47 of AL_FREE_KANA are trimmed and
                            ' copied to AL_EXTRA_TEXT1; a value shorter than 40 characters yields
                            ' an empty piece and nothing is written.
                            If strDbColmun = "AL_FREE_KANA" Then
                                If Not IsDBNull(strNewRow("AL_FREE_KANA")) Then

                                    Dim strFREEKANA As String = GetStringItem(strNewRow("AL_FREE_KANA"))

                                    Dim strSEIKYUSEREKUTOP As String = GetStringItem(Mid(strFREEKANA, 40, 8).Trim)
                                    If Not strSEIKYUSEREKUTOP.Equals(String.Empty) Then
                                        setDataItem(strNewRow, "AL_EXTRA_TEXT1", strSEIKYUSEREKUTOP)
                                    End If

                                End If
                            End If

                        End If

                        '2012.05.10 ADD BEGIN
                        'GVLT対応
                        'オーダー自由使用欄半角カナ分割対応
                        'オーダー情報【自由使用欄半角カナ】の１～７桁目には、「移管区分」を設定し、
                        'オーダー情報「移管区分」へコピーする。
                        '--ADD 2012/08/15
                        'GVLT対応
                        '【自由使用欄半角カナ】の1～7桁目には、「請求化フラグ」を設定し、請求元ヘッダー「請求化フラグ」へコピーする。
                        '--------------------------------------------
                        '【自由使用欄半角カナ】の１～７桁目：発注移管区分（オーダー情報）
                        '１～８桁：CSV No 1【自由使用欄半角カナ】の１桁目～８桁目：「オーダー変換区分」（必須）
                        '9～36桁：CSV No 1【自由使用欄半角カナ】の9桁目～36桁目：「発注移管区分」（ファイルから設定）
                        '-------------------------------------------

                        'All New
                        If strDataID = "ORD" AndAlso intInputType <> 0 Then

                            ' For ORD data with a non-zero input type, OL_FREE_KANA is cut into
                            ' fixed-width pieces at characters 1–29, 30–39, 40–47, 48–51 and
                            ' 53–57.
                            If strDbColmun = "OL_FREE_KANA" Then

                                Dim strFREEKANA As String = GetStringItem(strNewRow("OL_FREE_KANA"))

                                If Not strFREEKANA.Equals(String.Empty) Then

                                    '商品名等
                                    Dim strNAME_SPACE As String = GetStringItem(Mid(strFREEKANA, 1, 29).Trim)
                                    ' Unlike the TEXT splits above, all five pieces are written
                                    ' even when they trim to empty, so every target column is
                                    ' always set whenever OL_FREE_KANA is non-empty.
                                    Dim strCommon_Version_ID As String = GetStringItem(Mid(strFREEKANA, 30, 10).Trim)
                                    Dim strMessage_Version_ID As String = GetStringItem(Mid(strFREEKANA, 40, 8).Trim)
                                    Dim strPayerName As String = GetStringItem(Mid(strFREEKANA, 48, 4).Trim)
                                    Dim strPayerKana As String = GetStringItem(Mid(strFREEKANA, 53, 5).Trim)

                                    '商品名等
                                    setDataItem(strNewRow, "OL_NAME_SPACE", strNAME_SPACE)
                                    'バージョン番号
                                    setDataItem(strNewRow, "OL_COMMON_VERSION_ID", strCommon_Version_ID)
                                    'オーナー指定番号
                                    setDataItem(strNewRow, "OL_MESSAGE_VERSION_ID", strMessage_Version_ID)
                                    '発注者コード
                                    setDataItem(strNewRow, "OL_PAYER_NAME", strPayerName)
                                    '発注者名(カナ)
                                    setDataItem(strNewRow, "OL_PAYER_KANA", strPayerKana)

                                End If

                            End If
                            '2012.05.10 ADD END

                            '2011.09.22 IT2より、独自対応のためOrg Start
                            '--------------------------------------------
                            '【用途】を加工してオーダー詳細情報の（発注バラ数）へ設定する
                            ''【用途】⇒（発注バラ数）（オーダー詳細）
                            ''【用途】（オーダー詳細）の「発注バラ数」
                            ''発注バラ数：【用途】１５～１２桁
                            '-------------------------------------------
                            '***オーダー情報***
                            '【用途】１２～１５桁：ピース換算数！！！

                            'オーダー情報．【用途】：N（19）
                            ''１２～１５桁：ピース換算数！！！
                            ''１６～１９桁：会員指定入数
                            'オーダー情報テーブルの【用途】は下記の仕様にて加工して取得する。
                            'オーダー詳細テーブルの【用途】
                            ''発注バラ数：１２～１５桁
                            'オーダー詳細テーブルの拡張数値
                            ''拡張数値１：発注バラ数（オーダー詳細）
                            ''拡張数値２：１５～１２桁（オーダー情報）
                            If strDbColmun = "OD_USE" Then
                                '1~12：使用禁止
                                '12～15：追加情報１として使用可能
                                '16～19：追加情報２として使用可能
                                Dim strYOUTO As String = GetStringItem(strNewChildRow("OD_USE"))

                                ' OD_USE must be entirely single-byte. Characters 12–15 and 16–19
                                ' must each be blank or numeric. Any failure adds one message,
                                ' calls SetCount(9) and returns False, which abandons the whole
                                ' file, not just this line.
                                Dim isULBoverFlag As Boolean = False
                                Dim ErrMessage As String = String.Empty
                                If Not strYOUTO.Equals(String.Empty) Then
                                    '用途範囲内に全角が混入している場合エラー
                                    For iCount As Integer = 0 To strYOUTO.Length - 1
                                        ' A character taking more than one byte in Shift-JIS is
                                        ' full-width; ASCII and half-width katakana take one byte.
                                        ' The loop does not stop at the first hit, but the result
                                        ' is the same.
                                        If Encoding.GetEncoding("Shift-JIS").GetByteCount(strYOUTO.Substring(iCount, 1)) > 1 Then
                                            isULBoverFlag = True
                                        End If
                                    Next

                                    If isULBoverFlag = True Then
                                        ErrMessage = "入力項目「用途」に全角値が設定されています。" & Chr(13) & Chr(10)
                                        ErrMessage &= "「用途」は全て半角数値（最大19桁）で設定してください。" & Chr(13) & Chr(10)
                                        ErrMessage &= "エラー値：「" & strYOUTO & "」"
                                        ErrAryLst.Add(ErrMessage)
                                        SetCount(9)
                                        Return False
                                    End If

                                    '12～15桁目が設定されている場合
                                    If Not Mid(strYOUTO, 12, 4).Trim.Equals(String.Empty) Then
                                        'Mid(strYOUTO, 12, 4)の値がNumericの場合以外エラー
                                        If Not IsNumeric(Mid(strYOUTO, 12, 4).Trim) Then
                                            ' ErrMessage is still empty here, because the
                                            ' full-width case has already returned, so the message
                                            ' starts fresh despite the concatenation.
                                            ErrMessage = ErrMessage & "入力項目「用途」の12～15桁に数値以外の文字列が設定されています。" & Chr(13) & Chr(10)
                                            ErrMessage = ErrMessage & "入力項目「用途」の12～15桁には[ピース換算数]（半角数値）を設定してください。" & Chr(13) & Chr(10)
                                            ErrMessage = ErrMessage & "エラー値：「" & strYOUTO & "」"
                                            ErrAryLst.Add(ErrMessage)
                                            SetCount(9)
                                            Return False
                                        End If
                                    End If

                                    '16～19桁目が設定されている場合
                                    If Not Mid(strYOUTO, 16, 4).Trim.Equals(String.Empty) Then
                                        '会員指定入数が数値でない場合エラー
                                        If Not IsNumeric(Mid(strYOUTO, 16, 4).Trim) Then
                                            ErrMessage = ErrMessage & "入力項目「用途」の16～19桁に数値以外の文字列が設定されています。" & Chr(13) & Chr(10)
                                            ErrMessage = ErrMessage & "入力項目「用途」の16～19桁には[会員指定入数]（半角数値）を設定してください。" & Chr(13) & Chr(10)
                                            ErrMessage = ErrMessage & "エラー値：「" & strYOUTO & "」"
                                            ErrAryLst.Add(ErrMessage)
                                            SetCount(9)
                                            Return False
                                        End If
                                    End If

                                    '【用途】⇒（発注バラ数）（オーダー詳細）
                                    '【用途】（オーダー詳細）の「発注バラ数」
                                    '"0-11"の12文字を残し、”12-15""16-19"を入

                                    '16～19桁をオーダー詳細のOD_EXTRA_NUM1へセット
                                    '12～15桁をオーダー詳細のOD_EXTRA_NUM2へセット
                                    strNewChildRow("OD_EXTRA_NUM1") = GetDecItem(Mid(strYOUTO, 16, 4).Trim)
                                    ' The order is crossed: characters 16–19 fill OD_EXTRA_NUM1
                                    ' and characters 12–15 fill OD_EXTRA_NUM2. For eleven zeros
                                    ' followed by "0012" and "0006", NUM1 comes from "0006" and
                                    ' NUM2 from "0012".
                                    strNewChildRow("OD_EXTRA_NUM2") = GetDecItem(Mid(strYOUTO, 12, 4).Trim)

                                End If

                            End If
                            '2011.09.22 IT2より、独自対応のためOrg End


                            If strDbColmun = "OD_ITEM_SPEC_KANA" Then
                                '【規格カナ】の項目が設定された場合、
                                '１～１０桁をオーダー詳細のOD_EXTRA_NUM1へセット
                                'if 数値でない then エラー

                                '１１桁をオーダー詳細のOD_EXTRA_NUM2へセット
                                'if 数値でない then エラー
                                '0 or 1 or 2でない場合エラー

                                '入力項目「規格カナ」【規格カナ】（１１桁）の１～１０桁には［供給単価］（半角数値）を設定してください。
                                '入力項目「規格カナ」【規格カナ】（１１桁）の１１桁目には[四捨五入区分]（半角数値）を設定してください。
                                '※ 0（切り捨て）、1（四捨五入）、2（切り上げ）から選択し設定してください

                                Dim strKIKAKUKANA As String = GetStringItem(strNewChildRow("OD_ITEM_SPEC_KANA"))

                                ' OD_ITEM_SPEC_KANA is validated here after the TEXT split above
                                ' for the same column has already run, so OD_EXTRA_TEXT1 and
                                ' OD_EXTRA_TEXT2 may be set on a row that then fails.
                                Dim isULBoverFlag As Boolean = False
                                Dim ErrMessage As String = String.Empty
                                Dim strITEM_KYOKYU_KAKAKU As String
                                Dim strSHISYAGONYUUKUBUN As String

                                ' Characters 1–10 are the supply price and character 11 is the
                                ' rounding code. Anything after character 11 is not read by either
                                ' piece, but it still takes part in the full-width check.
                                strITEM_KYOKYU_KAKAKU = Mid(strKIKAKUKANA, 1, 10).Trim
                                strSHISYAGONYUUKUBUN = Mid(strKIKAKUKANA, 11, 1).Trim


                                ' An empty value skips every check below, so a blank
                                ' OD_ITEM_SPEC_KANA is accepted while a partly filled one must
                                ' pass all of them.
                                If Not strKIKAKUKANA.Equals(String.Empty) Then
                                    For iCount As Integer = 0 To strKIKAKUKANA.Length - 1
                                        If Encoding.GetEncoding("Shift-JIS").GetByteCount(strKIKAKUKANA.Substring(iCount, 1)) > 1 Then
                                            isULBoverFlag = True
                                        End If
                                    Next

                                    '入力項目「規格カナ」【規格カナ】（１１桁）に全角値が設定されている場合
                                    '「20050530205305 0-11桁：客先毎異なります」に全角は用いないため
                                    If isULBoverFlag = True Then

                                        ErrMessage = "入力項目「規格カナ」に全角値が設定されています。" & Chr(13) & Chr(10)
                                        ErrMessage &= "「規格カナ」は全て半角数値（11桁）で設定してください。" & Chr(13) & Chr(10)
                                        ErrMessage &= "エラー値：「" & strKIKAKUKANA & "」"

                                        ErrAryLst.Add(ErrMessage)
                                        SetCount(9)
                                        Return False

                                    End If

                                    '入力項目【規格カナ】（１１桁）は
                                    '【供給単価】10桁＋【四捨五入区分】1桁で構成されている。

                                    '１～１０桁が設定されている場合
                                    If Not strITEM_KYOKYU_KAKAKU.Equals(String.Empty) Then
                                        '規格カナの1～10桁が数値でない場合
                                        If IsNumeric(strITEM_KYOKYU_KAKAKU) = False Then
                                            ' IsNumeric also accepts forms such as "123.5", so
                                            ' this check does not require digits only.
                                            ErrMessage = "入力項目「規格カナ」の1～10桁に数値以外の文字列が設定されています。" & Chr(13) & Chr(10)
                                            ErrMessage &= "入力項目「規格カナ」の1～10桁には[供給単価]（半角数値）を設定してください。" & Chr(13) & Chr(10)
                                            ErrMessage &= "エラー値：「" & strKIKAKUKANA & "」"
                                            ErrAryLst.Add(ErrMessage)
                                            SetCount(9)
                                            Return False
                                        End If

                                    Else
                                        ' A blank price is an error even when character 11 holds a
                                        ' valid rounding code.
                                        ErrMessage = "入力項目「規格カナ」の1～10桁が設定されていません。" & Chr(13) & Chr(10)
                                        ErrMessage &= "入力項目「規格カナ」の1～10桁には[供給単価]（半角数値）を設定してください。" & Chr(13) & Chr(10)
                                        ErrMessage &= "エラー値：「" & strKIKAKUKANA & "」"
                                        ErrAryLst.Add(ErrMessage)
                                        SetCount(9)
                                        Return False

                                    End If



                                    '1１桁目が設定されている場合
                                    If Not strSHISYAGONYUUKUBUN.Equals(String.Empty) Then

                                        '規格カナの11桁目が数値でない場合
                                        If IsNumeric(strSHISYAGONYUUKUBUN) = False Then
                                            ErrMessage = "入力項目「規格カナ」の11桁目に数値以外の文字列が設定されています。" & Chr(13) & Chr(10)
                                            ErrMessage &= "入力項目「規格カナ」の11桁目には[四捨五入区分]（半角数値）を設定してください。" & Chr(13) & Chr(10)
                                            ErrMessage &= "※ 0（切捨て）、1（四捨五入）、2（切上げ）から選択し設定してください" & Chr(13) & Chr(10)
                                            ErrMessage &= "エラー値：「" & strKIKAKUKANA & "」"
                                            ErrAryLst.Add(ErrMessage)
                                            SetCount(9)
                                            Return False

                                        End If

                                        '四捨五入区分が「０：切捨て」「１：四捨五入」「２：切り上げ」
                                        '以外の場合
                                        If Not (strSHISYAGONYUUKUBUN = "0") AndAlso
                                           Not (strSHISYAGONYUUKUBUN = "1") AndAlso
                                           Not (strSHISYAGONYUUKUBUN = "2") Then

                                            ' For "00000012343", the price "0000001234" passes,
                                            ' and the code "3" is numeric but not 0, 1 or 2, so
                                            ' this message is produced.
                                            ErrMessage = "入力項目「規格カナ」の11桁目に規定外の[四捨五入区分]値が設定されています。" & Chr(13) & Chr(10)
                                            ErrMessage &= "[四捨五入区分]には、0（切捨て）、1（四捨五入）、2（切上げ）から選択し設定してください。" & Chr(13) & Chr(10)
                                            ErrMessage &= "エラー値：「" & strKIKAKUKANA & "」"
                                            ErrAryLst.Add(ErrMessage)
                                            SetCount(9)
                                            Return False
                                        End If

                                        '2012.09.18(FLEX対応 ＤＢエラー) Bゲート加工対応 BEGIN
                                    Else
                                        ' A value of exactly 10 characters has an empty character
                                        ' 11 and ends here.
                                        ErrMessage = "入力項目「規格カナ」の11桁目が設定されていません。" & Chr(13) & Chr(10)
                                        ErrMessage &= "入力項目「規格カナ」の11桁目には[四捨五入区分]（半角数値）を設定してください。" & Chr(13) & Chr(10)
                                        ErrMessage &= "※ 0（切捨て）、1（四捨五入）、2（切上げ）から選択し設定してください" & Chr(13) & Chr(10)
                                        ErrMessage &= "エラー値：「" & strKIKAKUKANA & "」"
                                        ErrAryLst.Add(ErrMessage)
                                        SetCount(9)
                                        Return False
                                        '2012.09.18(FLEX対応 ＤＢエラー) Bゲート加工対応 END

                                    End If
                                End If
                            End If

                        End If

                    End If

                    ' In chain mode 27001 for ORD data, characters 1–7 of OL_FREE_KANA are copied
                    ' to OL_EXTRA_TEXT1. The check runs only while OL_FREE_KANA is the column
                    ' being mapped, so a file that does not map that column is never checked.
                    If info.CHAIN_MODE = 27001 Then   '20190711 レコF変更
                        If strDataID = "ORD" Then
                            'オーダー情報「自由使用欄半角カナ」１～７桁目：移管区分（オーダー情報）
                            If strDbColmun = "OL_FREE_KANA" Then
                                If Not IsDBNull(strNewRow("OL_FREE_KANA")) Then
                                    Dim strFREEKANA As String = GetStringItem(strNewRow("OL_FREE_KANA"))
                                    Dim strISOLATE_KBN As String = GetStringItem(Mid(strFREEKANA, 1, 7).Trim)
                                    ' The code is required only for a non-zero input type; with
                                    ' input type 0 a blank code is allowed and simply not copied.
                                    ' A DBNull OL_FREE_KANA skips the requirement altogether.
                                    If intInputType <> 0 AndAlso strISOLATE_KBN.Equals(String.Empty) Then
                                        Dim strErrMessage As String = String.Empty
                                        strErrMessage = "入力項目「自由使用欄半角カナ」の1～7桁目の[発注移管区分]が設定されていません。" & Chr(13) & Chr(10)
                                        strErrMessage &= "入力項目「自由使用欄半角カナ」の1～7桁目の[発注移管区分]を設定してください。" & Chr(13) & Chr(10)
                                        ErrAryLst.Add(strErrMessage)
                                        SetCount(9)
                                        Return False
                                    End If
                                    If Not strISOLATE_KBN.Equals(String.Empty) Then
                                        setDataItem(strNewRow, "OL_EXTRA_TEXT1", strISOLATE_KBN)
                                    End If
                                End If
                            End If
                        End If

                    End If

                Next
                ' All mapping entries for this line are done; what follows works on the filled
                ' rows.
                log.DEBUG("[IN_CSV_2_DB_RECORD]--- マッピング格納終了")

                If info.CHAIN_MODE = 22001 Then

                    If strDataID = "ORD" Then
                        If intInputType <> 0 Then
                            '各商品名の設定「Orderカテゴリ名1,Orderカテゴリ名2,受返略名」
                            Dim strOL_CATEG_NAME1 As String = GetStringItem(strNewRow("OL_CATEG_NAME1"))
                            Dim strOL_CATEG_NAME2 As String = GetStringItem(strNewRow("OL_CATEG_NAME2"))
                            Dim strOL_REC_ABBR_NAME As String = GetStringItem(strNewRow("OL_REC_ABBR_NAME"))
                            ' The condition holds when any of the three names is non-empty. For
                            ' "A", "" and "C", OL_EXTRA_VERSION_ID becomes "AC"; when all three
                            ' are empty the column is left as it was.
                            If Not (strOL_CATEG_NAME1.Equals(String.Empty) AndAlso strOL_CATEG_NAME2.Equals(String.Empty)) _
                               OrElse Not (strOL_REC_ABBR_NAME.Equals(String.Empty)) Then
                                setDataItem(strNewRow, "OL_EXTRA_VERSION_ID", strOL_CATEG_NAME1 & strOL_CATEG_NAME2 & strOL_REC_ABBR_NAME)
                            End If
                        End If
                    End If

                End If


                'カラムコピーのファイル範囲設定
                If Not IsNothing(DBColumnCopyDrAry) Then
                    For i = 0 To DBColumnCopyDrAry.Length - 1
                        ' Copies run in array order within the same row, so a later entry can read
                        ' a column written by an earlier one. They run after the splitting, so
                        ' derived columns can be copied too.
                        strNewRow((ixml.getDBColumnCopyTo(DBColumnCopyDrAry(i)))) = strNewRow(ixml.getDBColumnCopyFrom(DBColumnCopyDrAry(i)))
                    Next
                End If

                '2011.04.15 異常値対応
                'カラムコピーのファイル範囲設定
                If Not IsNothing(DBColumnCopyChildDrAry) Then
                    ' The child copies run only with relations on, because strNewChildRow is
                    ' Nothing otherwise.
                    If RelationUsedFlg Then
                        For i = 0 To DBColumnCopyChildDrAry.Length - 1
                            strNewChildRow((ixml.getDBColumnCopyTo(DBColumnCopyChildDrAry(i)))) = strNewChildRow(ixml.getDBColumnCopyFrom(DBColumnCopyChildDrAry(i)))
                        Next
                    End If
                End If

                log.DEBUG("[IN_CSV_2_DB_RECORD]--- コピー処理終了")

                ' Without relations the key stays String.Empty while DataParentKey becomes
                ' "dummy". The comparison below therefore always differs, and every CSV line gets
                ' its own parent row.
                Dim wCsvParentkey As String = String.Empty
                ' The key joins the values of all relation columns in RelationAryLst order, with a
                ' null character between them, so ("1","23") and ("12","3") differ. It is
                ' built after the column copies, so copied values count toward it.
                If RelationUsedFlg Then

                    wCsvParentkey = ""
                    For LCnt As Integer = 0 To RelationAryLst.Count - 1

                        wCsvParentkey = wCsvParentkey & If(LCnt > 0, vbNullChar, String.Empty) & chkDBnull((strNewRow.Item(RelationAryLst(LCnt))))

                    Next
                    log.DEBUG("親テーブルのリレーション情報取得を終了")

                Else


                    '親SEQKEY変数初期化
                    DataParentKey = "dummy"
                End If


                '----------------------------
                '  7）親テーブル処理開始
                '----------------------------
                '----------------------------
                '  7-1）リレーション無し
                '----------------------------

                If wCsvParentkey <> DataParentKey Then
                    ' A parent row is created only when this line's key differs from the previous
                    ' line's. Consecutive lines with the same key add only child rows under the
                    ' first one; equal keys that are not adjacent produce separate parent rows.
                    Try

                        'wCsvParentkeyを_DataParentkeyに代入
                        DataParentKey = wCsvParentkey


                        '2013.11.05 IT2より、【受注権のみ】の重複ロジック塗り替え Org Start
                        '▼▼Org20131021 Start 【重複ロジック塗り替え】
                        If _
                        info.CHAIN_MODE = 22001 AndAlso _
                        (strDataID = "REC" OrElse strDataID = "RCC") Then


                            ' When DataOverlapCheck returns False, the row is not added, but
                            ' InsertParentCount still goes up, so skipped lines are counted. Exit
                            ' Try leaves the block without reaching the Catch.
                            If Not DataOverlapCheck(strNewRow) Then

                                ParentInsertFlg = False
                                InsertParentCount += 1
                                Exit Try

                            End If

                        End If
                        'APPD-0010994 2016.01.18 ADD START
                        If _
                       info.CHAIN_MODE = 25001 AndAlso strDataID = "REC" Then


                            ' Same skip-and-count pattern for chain mode 25001 REC data, using
                            ' DataOverlapCheckTalneZa.
                            If Not DataOverlapCheckTalneZa(strNewRow) Then

                                ParentInsertFlg = False
                                InsertParentCount += 1
                                Exit Try

                            End If

                        End If
                        'APPD-0010994 2016.01.18 ADD END

                        '▲▲Org Start
                        '2013.11.05 IT2より、【受注権のみ】の重複ロジック塗り替え Org End


                        'ソート処理を行う場合
                        If Not keyIndexCol = String.Empty Then
                            '採番のインクリメント
                            lngMAXNO = lngMAXNO + 1

                            ' The counter moves only for rows that will be added. For example,
                            ' twenty-one 9s plus 1 gives 22 digits and aborts. A value within 21
                            ' digits must also not exceed MAX_INDEX.
                            If lngMAXNO.ToString.Length > 21 Then

                                ErrAryLst.Add("インデックスが最大値（21桁）を超えました")
                                SetCount(9)
                                IndexErrFlag = True
                                Return False

                            End If

                            '2013.03.05 自動化改修 行ナンバー最大桁数エラー追加
                            If lngMAXNO > MAX_INDEX Then

                                ErrAryLst.Add("インデックスが最大値を超えました")
                                SetCount(9)
                                IndexErrFlag = True
                                Return False

                            End If

                            ' lngSeqNo keeps its value across lines, so child rows of grouped
                            ' lines reuse their parent's number. When keyIndexCol is empty it is
                            ' not assigned here at all.
                            lngSeqNo = lngMAXNO
                            strNewRow(keyIndexCol) = lngSeqNo


                        End If

                        '2011.04.15 ファイルに載っている日付に修正
                        For i = 0 To ParentDateColAry.Count - 1
                            ' Creation and update date columns both receive the same dateInsert
                            ' value.
                            strNewRow.Item(ParentDateColAry(i)) = dateInsert
                        Next

                        For i = 0 To ParentUpDateColAry.Count - 1
                            strNewRow.Item(ParentUpDateColAry(i)) = dateInsert
                        Next

                        'データテーブルに行追加
                        ParentDs.Tables(0).Rows.Add(strNewRow)
                        ' ParentInsertFlg stays True for the following lines with the same key,
                        ' because this block is skipped for them, which lets their child rows be
                        ' added.
                        ParentInsertFlg = True
                        InsertParentCount += 1
                        ' Lines listed in MemCsvErrNoList have their assigned sequence number
                        ' recorded in ErrSeqNoLst.
                        If MemCsvErrNoList.Contains(L1) Then

                            ErrSeqNoLst.Add(lngSeqNo)

                        End If


                        '2018/11/01 【Bゲート対応】
                        '処理区分より上でオートナンバーを使用フラグを有効にする

                        '親テーブルのオートナンバーを使用するElseオプションを設定している場合
                        If info.CHAIN_MODE = 14003 AndAlso intInputType = 0 AndAlso _
                           strDataID = "ORD" AndAlso autoNumUse AndAlso Not autoNumOnList Then

                            'XMLファイルから親テーブルのオートナンバーキーを取得する
                            Dim stAutoNum As String
                            ' This runs only until the first added parent row whose auto-number
                            ' column, as returned by chkDBnull, equals "0".
                            stAutoNum = ixml.getAutoNumberParentColumn()

                            Dim lstrKEY As String
                            lstrKEY = chkDBnull(strNewRow.Item(stAutoNum))

                            If lstrKEY = "0" Then
                                autoNumOnList = True 'オートナンバー使用
                            End If

                        End If
                        '2018/11/01 【Bゲート対応】-------------------END


                    Catch memE As Exception
                        ' The row is attached only after Rows.Add, so a non-Detached state means
                        ' the failure came after it was counted, and the decrement undoes that
                        ' count.
                        If strNewRow.RowState <> DataRowState.Detached Then
                            InsertParentCount -= 1
                        End If
                        ParentInsertFlg = False
                        ErrAryLst.Add((L1 + 1).ToString & "番目のデータにて格納エラーがありました:データが重複しているか、またはデータが不正です。")
                        Return False
                    End Try
                End If
                '----------------------------
                '  7-3）リレーション有り、親テーブル作成成功
                '----------------------------

                If RelationUsedFlg Then
                    If ParentInsertFlg = True Then
                        For i = 0 To RelationAryLst.Count - 1
                            ' Relation values are copied from this line's own parent row. Because
                            ' grouped lines share the key, it carries the same values as the
                            ' parent that was actually added.
                            strNewChildRow.Item(RelationChildHash(RelationAryLst(i))) = chkDBnull((strNewRow.Item(RelationAryLst(i))))
                        Next


                        '2011.04.15 異常値対応
                        For i = 0 To ChildDateColAry.Count - 1
                            strNewChildRow.Item(ChildDateColAry(i)) = dateInsert
                        Next
                        For i = 0 To ChildUpDateColAry.Count - 1
                            strNewChildRow.Item(ChildUpDateColAry(i)) = dateInsert
                        Next

                        '行追加
                        strNewChildRow(strChildSEQ) = lngSeqNo
                        ' strChildSEQ receives the parent's sequence number, which links every
                        ' child row of a group to the same index value.
                        ChildDs.Tables(0).Rows.Add(strNewChildRow)
                        InsertChildCount += 1

                        If MemCsvErrNoList.Contains(L1) Then

                            ErrSeqNoLst.Add(lngSeqNo)

                        End If

                    Else
                        '2013.11.05 IT2より、【受注権のみ】の重複ロジック塗り替え Org Star
                        '▼▼Org20131021 Start 【重複ロジック塗り替え】
                        If _
                         info.CHAIN_MODE = 22001 AndAlso _
                        (strDataID = "REC" OrElse strDataID = "RCC") Then

                            ' Lines skipped as duplicates add no child row but are still counted
                            ' as child inserts, mirroring the parent counter.
                            InsertChildCount += 1
                        End If
                        If _
                         info.CHAIN_MODE = 25001 AndAlso _
                        strDataID = "REC" Then

                            ' Same counting for chain mode 25001 REC data.
                            InsertChildCount += 1
                        End If
                        '▲▲Org Star
                        '2013.11.05 IT2より、【受注権のみ】の重複ロジック塗り替え Org End
                    End If

                End If

            Next L1

            '-------------------------------------
            'エラー配列の、シートNoを順番にする
            '-------------------------------------
            setErrDataSet()


            '2011.10.25
            ' 基幹連携用のファイルかつ、設定されている取込基準値を全てクリアした
            ' 【ＯＳ源泉】データがなかった場合、エラーファイルの作成を行わない
            '2011.11.29
            If info.CHAIN_MODE = 22001 AndAlso (strDataID = "REC" OrElse strDataID = "RCC") Then
                ' When every line was skipped as a duplicate, the parent table is empty and the
                ' function returns True before loading existing data and running the index check.
                If ParentDs.Tables(0).Rows.Count = 0 Then
                    Return True
                End If
            End If

            'APPD-0010974 2015.12.15 Start
            ' ノルマ連携用のファイルかつ、設定されている取込基準値を全てクリアした
            ' 【取引移行】【各種種別】データがなかった場合、エラーファイルの作成を行わない
            If info.CHAIN_MODE = 25001 AndAlso strDataID = "REC" Then
                ' Same early return for chain mode 25001 REC data.
                If ParentDs.Tables(0).Rows.Count = 0 Then
                    Return True
                End If
            End If
            'APPD-0010974 END

            If Not autoNumOnList Then
                'オートナンバー不使用
                autoNumUse = False
            End If


            '2013.03.07 自動化改修 データセットデフォルト問題対応
            '既存情報のロード

            '------------------------------
            'オンライン注文情報
            ixml.getSearchDBColumn(searchParentColAry)
            ' Both search column lists are filled here because their parent count decides, below,
            ' between loading existing data and fetching empty schemas.
            ixml.getChildSearchDBColumn(searchChildColAry)

            ' The received-file check applies only to input type 0, and only when the mapping
            ' defines search conditions.
            If intInputType = 0 Then
                ixml.getOnlineSearchCondition(OnlineSearchCondition)

                If OnlineSearchCondition IsNot Nothing AndAlso OnlineSearchCondition.Count > 0 Then

                    If DataExistCheckForOnline(OnlineSearchCondition) Then
                        ' On a repeat file, every built row counts as an error, all insert and
                        ' update counters go to zero, Level becomes 9, and False is returned.
                        ErrParentCount = ParentDs.Tables(0).Rows.Count
                        If RelationUsedFlg Then
                            ErrChildCount = ChildDs.Tables(0).Rows.Count
                        End If
                        InsertParentCount = 0
                        InsertChildCount = 0
                        UpdateParentCount = 0
                        UpdateChildCount = 0
                        Level = 9
                        ErrAryLst.Add("既に受信されたファイルです")
                        Return False
                    End If

                End If

            End If

            '2013.03.08 オートナンバー対応
            If Not autoNumUse AndAlso searchParentColAry.Count <= 0 AndAlso _
               Not (strDataID = "REC" AndAlso info.CHAIN_MODE = 14003) Then
                'オートナンバー不使用かつ検索対照が存在していない場合

                '既存情報なしの場合
                If Not ParentDBE.getNullDataset(ParentDBDs, ixml.getParentTable(), ixml.getParentKey()) Then
                    ' Without auto numbering and search columns (except for REC data in chain mode
                    ' 14003), only empty schemas are fetched. An engine failure throws, and the
                    ' outer Catch wraps it.
                    Throw New Exception("DBエンジンエラー:" & ParentDBE.ERR_MSG)
                End If
                If RelationUsedFlg Then
                    If Not ChildDBE.getNullDataset(ChildDBDs, ixml.getChildTable(), ixml.getChildKey()) Then
                        Throw New Exception("DBエンジンエラー:" & ChildDBE.ERR_MSG)
                    End If
                End If

            Else

                ' Every other case loads existing database rows through getDBExistingData.
                Call getDBExistingData()

            End If

            If Not keyIndexCol = String.Empty Then

                Dim lngNowMAXNO As Decimal = 0
                ' The numbers assigned this run start at NEW_INDEX_DB. For NEW_INDEX_DB 121, a
                ' database maximum of 121 or more means the numbers may collide, so both error
                ' flags are set and False is returned.
                lngNowMAXNO = getMaxIndexForDB()

                If lngNowMAXNO >= NEW_INDEX_DB Then

                    ErrAryLst.Add("インデックス重複エラー")
                    SetCount(9)
                    IndexErrFlag = True
                    ErrFileFlag = True
                    Return False

                End If

            End If

            log.DEBUG("[IN_CSV_2_DB_RECORD]+----------- E N D (*^o^*)  -----------+")
            ' True is reached only after every row was built, the early exits were passed and the
            ' index check succeeded.
            Return True

        Catch ex As Exception

            ' Any unexpected error calls SetCount(9) and shows a message box, then is rethrown as
            ' a new Exception whose text holds the message and stack trace; the original is not
            ' attached as an inner exception.
            SetCount(9)
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw New Exception("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function

End Class

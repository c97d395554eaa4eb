' Converts the in-memory CSV records in MemCsv into new rows of the parent dataset and, when a
' parent/child relation is in use, of the child dataset, driven by per-item mapping settings read
' through ixml. Each record is mapped item by item (a fixed value or a CSV column, sent to the
' parent or the child row). Chain-mode-specific rules then split packed text columns into extra
' columns and validate them, and the configured column copies run. Consecutive records with the
' same relation key share one parent row, which gets an auto-number when keyIndexCol is set; its
' child rows receive that sequence number and the parent's key values. After the loop the method
' checks for an already-received online file, prepares the existing-database dataset, and
' re-checks the auto-number base before returning True.
Imports System                          'System
Imports System.Data                     'DataSet, DataTable, DataRow
Imports System.Windows.Forms            'DialogResult
Imports System.Text                     'StringBuilder
Imports System.Collections              'ArrayList
Imports System.Linq                     'System.Array
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography

Imports Microsoft.VisualBasic           'vbYes
Imports Microsoft.VisualBasic.FileIO

Imports ZenmeRa.clsDBEngine                         'DB生成、操作
Imports ZenmeRa.clsExpDBEngine                      'ＤＢエクスポート関連
Imports WeldeVio.clsCommon                          '雑多な便利メソッド
Imports WeldeVio.clsFileCommon                      'ファイル関連の便利関数
Imports WeldeVio.clsDateUtil                        '日付に関する便利関数
Imports WeldeVio.clsFileEncodeConverter             '入力ファイルのエンコード変換
Imports GarleDex.frmCompleteMSG                     '完了フォーム
Imports GarleDex.clsScreenControl                   '画面制御用
Imports TelteVik.clsServerDBCtl                         'サーバーＤＢコントロール
Imports TelteVik.clsUpDownDbSyncCtl                     'ダウンロード関連
Imports IT2ShareInfo.ShareInfo                          '共有情報
Imports IT2ShareInfo.LayoutInfo.ColInfo                 'レイアウトファイルの項目情報
Imports IT2ShareInfo.LayoutInfo.analyzeSliptoSql        'SQL解析用クラス
Imports IT2ShareInfo.LayoutInfo.clsAnalyzeSliptoSqlSub
Imports IT2ShareInfo.LayoutInfo                         'レイアウトファイルのモジュール郡

Partial Public Class clsV7InputProc


    ''' <summary>
    ''' 入力したデータを変換し、データセットにデータを格納する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setMemCsv2DataSet() As Boolean

        ' The parent row is created once per CSV record but added to ParentDs only when the
        ' relation key changes. A row that is never added is simply dropped on the next iteration.
        Dim ParentDataRow As DataRow = Nothing
        Dim ChildDataRow As DataRow = Nothing
        Dim strSearchCondition As ArrayList = New ArrayList
        ' Running auto-number counter. It starts at the database maximum and is incremented once
        ' per parent row actually stored, so it always holds the last number handed out.
        Dim autoMaxIndex As Decimal
        ' Becomes True only when an online order import in chain mode 14003 stores a parent whose
        ' auto-number column is "0". It decides whether autoNumUse stays on after the loop.
        Dim autoNumberErrFlg As Boolean = False
        Try
            log.DEBUG("[IN_CSV_2_DB_RECORD]" & "+----------- START (*^o^*)  -----------+")

            '自動採番の有無チェック
            If keyIndexCol <> String.Empty Then
                'インデックスの初回読込
                getDefultIndex(NEW_INDEX, MAX_INDEX)
            End If

            '自動採番の場合
            If keyIndexCol <> String.Empty Then
                'DBの既存データの最終更新インデックスを取得。
                autoMaxIndex = getMaxIndex()
                ' Remembers the first number this import will hand out. Example: a database
                ' maximum of 100 gives NEW_INDEX_DB = 101, and the final check compares the
                ' database against this value.
                NEW_INDEX_DB = autoMaxIndex + 1
            End If

            '自動採番エラーフラグ初期化
            IndexErrFlag = False
            '読込ファイル単位のエラーフラグの初期化
            ErrFileFlag = False
            'CSV容量に合わせてオブジェクトの大きさを初期化
            MemCsvErrNoList = New ArrayList


            '自動採番の有無チェック
            autoNumUse = ixml.getAutoNumberUse
            'データセットへの入力
            For mcsv As Integer = 0 To MemCsv.Count - 1
                ' Each MemCsv item is one CSV record already split into a string array. Item CSV
                ' numbers are 1-based, which is why the reads below use CSVno - 1.
                Dim MemCsvRecord() As String = CType(MemCsv.Item(mcsv), String())

                '新しく追加される行の作成
                ParentDataRow = ParentDs.Tables(0).NewRow
                ' ChildDataRow stays Nothing when no relation is used. That is why every child
                ' write below is guarded by RelationUsedFlg.
                If RelationUsedFlg Then ChildDataRow = ChildDs.Tables(0).NewRow

                ' One pass per mapping item. Later items can read columns that earlier items
                ' already wrote into the same row, so the order of ItemInfoDrAry matters for the
                ' special split rules.
                For DR As Integer = 0 To ItemInfoDrAry.Length - 1
                    ' InputType 1 means a fixed value from the settings; any other value means the
                    ' item is read from the CSV record.
                    Dim InputType As Integer = ixml.getInputType(ItemInfoDrAry(DR))
                    Dim CSVno As Integer = ixml.getCSVno(ItemInfoDrAry(DR))
                    Dim DBColumn As String = ixml.getInputDBColumn(ItemInfoDrAry(DR))
                    ' DBRelation 0 targets the parent row and 1 the child row. Any other value
                    ' matches no Case, and nothing is stored for that item.
                    Dim DBRelation As Integer = ixml.getInputDBRelation(ItemInfoDrAry(DR))
                    Dim ItemMust As Integer = ixml.getItemMust(ItemInfoDrAry(DR))

                    '使用する
                    If ixml.getUserUsed(ItemInfoDrAry(DR)) Then
                        '定数
                        If InputType = 1 Then
                            Select Case DBRelation  '定数を格納する場合の親子区別
                                Case 0   '親に格納
                                    ' Fixed values are assigned directly, without passing through
                                    ' setDataItem.
                                    ParentDataRow(DBColumn) = ixml.getFixedValue(ItemInfoDrAry(DR))
                                Case 1   '子供に格納
                                    If RelationUsedFlg Then
                                        ChildDataRow(DBColumn) = ixml.getFixedValue(ItemInfoDrAry(DR))
                                    End If
                            End Select
                        Else
                            Select Case DBRelation '格納するテーブル
                                Case 0   '親に格納
                                    ' A CSVno larger than the record's field count raises an index
                                    ' error. That error is caught only by the outer handler, which
                                    ' aborts the whole import.
                                    setDataItem(ParentDataRow, DBColumn, MemCsvRecord(CSVno - 1))
                                Case 1   '子供に格納
                                    If RelationUsedFlg Then
                                        setDataItem(ChildDataRow, DBColumn, MemCsvRecord(CSVno - 1))
                                    End If
                            End Select
                        End If
                        '------------------------------------------------------------
                        '★規格カナ項目への特殊な値設定処理（送り状発行連動・注文データ取込専用）
                        '------------------------------------------------------------
                        If info.CHAIN_MODE = 22001 AndAlso strDataID = gDataID_ORD AndAlso DBColumn = "OD_ITEM_SPEC_KANA" Then
                            ' The split runs only after the CSV value has been stored in the child
                            ' row, so it works on the value as setDataItem left it.
                            If Not IsDBNull(ChildDataRow(DBColumn)) Then

                                Dim strOD_ITEM_SPEC_KANA_CSV As String = GetStringItem(ChildDataRow(DBColumn))    '規格カナ_スプール
                                ' Mid is 1-based and tolerant of short strings. For "0000012345" +
                                ' "1", part 1 is "0000012345" and part 2 is "1"; for a
                                ' 10-character value, part 2 comes back empty.
                                Dim strOD_EXTRA_TEXT1_CSV As String = GetStringItem(Mid(strOD_ITEM_SPEC_KANA_CSV, 1, 10).Trim)   '規格カナ前半
                                Dim strOD_EXTRA_TEXT2_CSV As String = GetStringItem(Mid(strOD_ITEM_SPEC_KANA_CSV, 11, 1).Trim)   '規格カナ後半

                                ' Only non-empty parts are written, so a blank part leaves
                                ' whatever OD_EXTRA_TEXT1/2 already held in this row.
                                If Not strOD_EXTRA_TEXT1_CSV.Equals(String.Empty) Then
                                    setDataItem(ChildDataRow, "OD_EXTRA_TEXT1", strOD_EXTRA_TEXT1_CSV)

                                End If

                                If Not strOD_EXTRA_TEXT2_CSV.Equals(String.Empty) Then
                                    setDataItem(ChildDataRow, "OD_EXTRA_TEXT2", strOD_EXTRA_TEXT2_CSV)

                                End If

                            End If
                        End If

                        '------------------------------------------------------------
                        '★規格カナ項目への特殊な値設定処理（配分データ取込専用）
                        '------------------------------------------------------------
                        If info.CHAIN_MODE = 22001 AndAlso strDataID = gDataID_RCC AndAlso DBColumn = "AL_FREE_KANA" Then
                            If Not IsDBNull(ParentDataRow(DBColumn)) Then

                                Dim strAL_FREE_KANA_CSV As String = GetStringItem(ParentDataRow(DBColumn))    '規格カナ_スプール
                                ' Takes characters 40 to 47 of the free kana value. A value
                                ' shorter than 40 characters yields an empty string and no write.
                                Dim strAL_EXTRA_TEXT1_CSV As String = GetStringItem(Mid(strAL_FREE_KANA_CSV, 40, 8).Trim)   '倉庫名

                                If Not strAL_EXTRA_TEXT1_CSV.Equals(String.Empty) Then
                                    setDataItem(ParentDataRow, "AL_EXTRA_TEXT1", strAL_EXTRA_TEXT1_CSV)
                                End If
                            End If
                        End If
                        '------------------------------------------------------------
                        '★規格カナ項目への特殊な値設定処理（受発注データ取込専用）
                        '------------------------------------------------------------
                        If info.CHAIN_MODE = 22001 AndAlso strDataID = gDataID_ORD AndAlso intInputType <> 0 Then

                            '受発注(OL_FREE_KANA)→OL_NAME_SPACE(29バイトX),OL_COMMON_VERSION_ID(10バイトX),OL_MESSAGE_VERSION_ID(8バイトX),
                            'OL_PAYER_NAME(4バイトX),OL_PAYER_KANA(5バイトX)への逆変換
                            If DBColumn = "OL_FREE_KANA" Then
                                ' Splits the free kana value by fixed positions: 1-29 go to
                                ' OL_NAME_SPACE, 30-39 to OL_COMMON_VERSION_ID, 40-47 to
                                ' OL_MESSAGE_VERSION_ID, 48-51 to OL_PAYER_NAME and 53-57 to
                                ' OL_PAYER_KANA.
                                Dim strOL_FREE_KANA_CSV As String = GetStringItem(ParentDataRow(DBColumn))    '自由使用欄半角カナ"
                                If Not strOL_FREE_KANA_CSV.Equals(String.Empty) Then
                                    setDataItem(ParentDataRow, "OL_NAME_SPACE", GetStringItem(Mid(strOL_FREE_KANA_CSV, 1, 29).Trim))
                                    setDataItem(ParentDataRow, "OL_COMMON_VERSION_ID", GetStringItem(Mid(strOL_FREE_KANA_CSV, 30, 10).Trim))
                                    setDataItem(ParentDataRow, "OL_MESSAGE_VERSION_ID", GetStringItem(Mid(strOL_FREE_KANA_CSV, 40, 8).Trim))
                                    setDataItem(ParentDataRow, "OL_PAYER_NAME", GetStringItem(Mid(strOL_FREE_KANA_CSV, 48, 4).Trim))
                                    setDataItem(ParentDataRow, "OL_PAYER_KANA", GetStringItem(Mid(strOL_FREE_KANA_CSV, 53, 5).Trim))
                                End If

                            End If

                            '受発注(OD_USE)の中に格納される項目を分解して逆マッピング★20081013（規格カナ項目の分割マッピングの反対処理）
                            If DBColumn = "OD_USE" Then

                                ' Read back from the child row after mapping, so the check sees
                                ' the stored value rather than the raw CSV field.
                                Dim strOD_USE_CSV As String = GetStringItem(ChildDataRow(DBColumn))    '用途"
                                Dim boolOD_USEHankakuErr As Boolean = False
                                Dim strOD_USEErrMsg As String = String.Empty
                                If Not strOD_USE_CSV.Equals(String.Empty) Then

                                    '入力項目「用途」に含まれる文字列が半角英数字・半角記号かチェック

                                    For index = 0 To strOD_USE_CSV.Length - 1
                                        '入力値に全角値が含まれる場合
                                        If Encoding.GetEncoding("Shift-JIS").GetByteCount(strOD_USE_CSV.Substring(index, 1)) > 1 Then
                                            ' In Shift-JIS a full-width character takes two bytes,
                                            ' so any character counting more than one byte marks
                                            ' the value. The loop keeps going after a hit, but the
                                            ' result is the same.
                                            boolOD_USEHankakuErr = True
                                        End If
                                    Next

                                    ' Any validation failure here stops the whole import at once:
                                    ' the message goes to ErrAryLst, the level is raised with
                                    ' SetCount(gERR9), and the method returns False without
                                    ' touching the datasets further.
                                    If boolOD_USEHankakuErr Then
                                        strOD_USEErrMsg &= "入力項目「用途」に全角値が設定されています。" & vbCrLf
                                        strOD_USEErrMsg &= "「用途」は全て半角数値（最大19桁）で設定してください。" & vbCrLf
                                        strOD_USEErrMsg &= "エラー値：「" & strOD_USE_CSV & "」"

                                        ErrAryLst.Add(strOD_USEErrMsg)
                                        Call SetCount(gERR9) 'error=9

                                        Return False
                                    End If

                                    ''''''''''''''''''上記の半角チェック処理を施した(2014/07/15)

                                    '入力項目「用途」の_12～_15桁(4文字)は半角数値
                                    If Not Mid(strOD_USE_CSV, 12, 4).Trim.Equals(String.Empty) Then
                                        ' Blank positions 12-15 are allowed and skip this check;
                                        ' only a non-blank, non-numeric value is rejected.
                                        If Not IsNumeric(Mid(strOD_USE_CSV, 12, 4).Trim) Then
                                            strOD_USEErrMsg &= "入力項目「用途」の12～15桁に数値以外の文字列が設定されています。" & vbCrLf
                                            strOD_USEErrMsg &= "入力項目「用途」の12～15桁には[ピース換算数]（半角数値）を設定してください。" & vbCrLf
                                            strOD_USEErrMsg &= "エラー値：「" & strOD_USE_CSV & "」"

                                            ErrAryLst.Add(strOD_USEErrMsg)
                                            Call SetCount(gERR9) 'error=9

                                            Return False
                                        End If
                                    End If
                                    '入力項目「用途」の_16～_19桁(4文字)は半角数値
                                    If Not Mid(strOD_USE_CSV, 16, 4).Trim.Equals(String.Empty) Then
                                        ' The same rule applied to positions 16-19.
                                        If Not IsNumeric(Mid(strOD_USE_CSV, 16, 4).Trim) Then
                                            strOD_USEErrMsg &= "入力項目「用途」の16～19桁に数値以外の文字列が設定されています。" & vbCrLf
                                            strOD_USEErrMsg &= "入力項目「用途」の16～19桁には[会員指定入数]（半角数値）を設定してください。" & vbCrLf
                                            strOD_USEErrMsg &= "エラー値：「" & strOD_USE_CSV & "」"

                                            ErrAryLst.Add(strOD_USEErrMsg)
                                            Call SetCount(gERR9) 'error=9

                                            Return False
                                        End If
                                    End If

                                    ' Positions 16-19 feed OD_EXTRA_NUM1 and positions 12-15 feed
                                    ' OD_EXTRA_NUM2, in that crossed order. Example: in
                                    ' "ABCDEFGHIJK00120024", "0024" goes to NUM1 and "0012" goes
                                    ' to NUM2.
                                    ChildDataRow("OD_EXTRA_NUM1") = GetDecItem(Mid(strOD_USE_CSV, 16, 4).Trim)
                                    ChildDataRow("OD_EXTRA_NUM2") = GetDecItem(Mid(strOD_USE_CSV, 12, 4).Trim)
                                End If
                            End If

                            '受発注(OD_ITEM_SPEC_KANA)の中に格納される項目を分解して逆マッピング★20081013（規格カナ項目の分割マッピングの反対処理）
                            If DBColumn = "OD_ITEM_SPEC_KANA" Then

                                Dim strOD_ITEM_SPEC_KANA_CSV As String = GetStringItem(ChildDataRow(DBColumn))    '規格カナ_スプール
                                Dim boolOD_ITEM_SPEC_KANAHankakuErr As Boolean = False
                                Dim strOD_ITEM_SPEC_KANAErrMsg As String = String.Empty
                                ' Both parts are cut before the emptiness test. For an empty value
                                ' they are empty too, and the whole validation block is skipped.
                                Dim strOD_GENDAN_CSV As String = Mid(strOD_ITEM_SPEC_KANA_CSV, 1, 10).Trim   '現単価（供給単価に変換）
                                Dim strOD_SHISYA_KUBUN_CSV As String = Mid(strOD_ITEM_SPEC_KANA_CSV, 11, 1).Trim   '四捨五入区分

                                ' An empty spec kana passes without error; only a non-empty value
                                ' must carry a price in positions 1-10 and a rounding code in
                                ' position 11.
                                If Not strOD_ITEM_SPEC_KANA_CSV.Equals(String.Empty) Then

                                    '入力項目「規格カナ」に含まれる文字列が半角英数字・半角記号かチェック

                                    For index = 0 To strOD_ITEM_SPEC_KANA_CSV.Length - 1
                                        '入力値に全角値が含まれる場合
                                        If Encoding.GetEncoding("Shift-JIS").GetByteCount(strOD_ITEM_SPEC_KANA_CSV.Substring(index, 1)) > 1 Then
                                            boolOD_ITEM_SPEC_KANAHankakuErr = True
                                        End If
                                    Next

                                    If boolOD_ITEM_SPEC_KANAHankakuErr Then
                                        strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」に全角値が設定されています。" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "「規格カナ」は全て半角数値（11桁）で設定してください。" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "エラー値：「" & strOD_ITEM_SPEC_KANA_CSV & "」"

                                        ErrAryLst.Add(strOD_ITEM_SPEC_KANAErrMsg)
                                        Call SetCount(gERR9) 'error=9

                                        Return False
                                    End If
                                    ''''''''''''''''''上記の半角チェック処理を施した(2014/07/15)


                                    '供給単価の入力チェック
                                    If strOD_GENDAN_CSV.Equals(String.Empty) Then
                                        ' Reached when positions 1-10 are blank after trimming,
                                        ' even though later positions hold characters.
                                        strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の1～10桁が設定されていません。" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の1～10桁には[供給単価]（半角数値）を設定してください。" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "エラー値：「" & strOD_ITEM_SPEC_KANA_CSV & "」"

                                        ErrAryLst.Add(strOD_ITEM_SPEC_KANAErrMsg)
                                        Call SetCount(gERR9) 'error=9

                                        Return False
                                    Else
                                        '半角数値チェック
                                        If Not IsNumeric(strOD_GENDAN_CSV) Then
                                            ' IsNumeric accepts more than plain digits, so this
                                            ' test confirms only that the price can be read as a
                                            ' number.
                                            strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の1～10桁に数値以外の文字列が設定されています。" & vbCrLf
                                            strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の1～10桁には[供給単価]（半角数値）を設定してください。" & vbCrLf
                                            strOD_ITEM_SPEC_KANAErrMsg &= "エラー値：「" & strOD_ITEM_SPEC_KANA_CSV & "」"

                                            ErrAryLst.Add(strOD_ITEM_SPEC_KANAErrMsg)
                                            Call SetCount(gERR9) 'error=9

                                            Return False
                                        End If
                                    End If

                                    '四捨五入区分の入力チェック
                                    If strOD_SHISYA_KUBUN_CSV.Equals(String.Empty) Then
                                        strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の11桁目が設定されていません。" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の11桁目には[四捨五入区分]（半角数値）を設定してください。" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "※ 0（切捨て）、1（四捨五入）、2（切上げ）から選択し設定してください" & vbCrLf
                                        strOD_ITEM_SPEC_KANAErrMsg &= "エラー値：「" & strOD_ITEM_SPEC_KANA_CSV & "」"

                                        ErrAryLst.Add(strOD_ITEM_SPEC_KANAErrMsg)
                                        Call SetCount(gERR9) 'error=9

                                        Return False
                                    Else
                                        '半角数値チェック
                                        If Not IsNumeric(strOD_SHISYA_KUBUN_CSV) Then
                                            ' A non-numeric rounding code, such as a letter, is
                                            ' rejected here before the allowed-values test.
                                            strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の11桁目に数値以外の文字列が設定されています。" & vbCrLf
                                            strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の11桁目には[四捨五入区分]（半角数値）を設定してください。" & vbCrLf
                                            strOD_ITEM_SPEC_KANAErrMsg &= "※ 0（切捨て）、1（四捨五入）、2（切上げ）から選択し設定してください" & vbCrLf
                                            strOD_ITEM_SPEC_KANAErrMsg &= "エラー値：「" & strOD_ITEM_SPEC_KANA_CSV & "」"

                                            ErrAryLst.Add(strOD_ITEM_SPEC_KANAErrMsg)
                                            Call SetCount(gERR9) 'error=9

                                            Return False
                                        Else
                                            '定義値のいずれでもない場合
                                            If strOD_SHISYA_KUBUN_CSV <> "0" AndAlso strOD_SHISYA_KUBUN_CSV <> "1" AndAlso strOD_SHISYA_KUBUN_CSV <> "2" Then
                                                ' Reached for numeric codes other than "0", "1" or
                                                ' "2". For example, "5" passes IsNumeric but still
                                                ' fails here.
                                                strOD_ITEM_SPEC_KANAErrMsg &= "入力項目「規格カナ」の11桁目に規定外の[四捨五入区分]値が設定されています。" & vbCrLf
                                                strOD_ITEM_SPEC_KANAErrMsg &= "[四捨五入区分]には、0（切捨て）、1（四捨五入）、2（切上げ）から選択し設定してください。" & vbCrLf
                                                strOD_ITEM_SPEC_KANAErrMsg &= "エラー値：「" & strOD_ITEM_SPEC_KANA_CSV & "」"

                                                ErrAryLst.Add(strOD_ITEM_SPEC_KANAErrMsg)
                                                Call SetCount(gERR9) 'error=9

                                                Return False
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                        End If


                        '★20081001追加
                        '------------------------------------------------------------
                        '★発注連動項目への特殊な値設定処理（受発注データ取込専用）
                        '------------------------------------------------------------
                        If info.CHAIN_MODE = 27001 AndAlso strDataID = gDataID_ORD Then
                            '受発注(OL_FREE_KANA)の中に格納される項目を分解して逆マッピング処理

                            If DBColumn = "OL_FREE_KANA" AndAlso Not IsDBNull(ParentDataRow(DBColumn)) Then
                                ' Checked for DBNull above, so a missing free kana value skips
                                ' both the required check and the copy.
                                Dim strOL_FREE_KANA_CSV As String = GetStringItem(ParentDataRow(DBColumn))    '規格カナ_スプール
                                Dim strOL_EXTRA_TEXT1_CSV As String = GetStringItem(Mid(strOL_FREE_KANA_CSV, 1, 7).Trim)   '発注移管区分

                                ' The transfer category in positions 1-7 is required only when
                                ' intInputType is not 0. Input with type 0 may leave it blank, and
                                ' then nothing is written.
                                If intInputType <> 0 Then
                                    '入力項目「自由使用欄半角カナ」の1～7桁目[発注移管区分]が設定されていない場合
                                    If strOL_EXTRA_TEXT1_CSV.Equals(String.Empty) Then
                                        Dim strErrMsg As String = String.Empty
                                        strErrMsg = "入力項目「自由使用欄半角カナ」の1～7桁目の[発注移管区分]が設定されていません。" & vbCrLf
                                        strErrMsg &= "入力項目「自由使用欄半角カナ」の1～7桁目の[発注移管区分]を設定してください。" & vbCrLf
                                        ErrAryLst.Add(strErrMsg)
                                        Call SetCount(gERR9) 'error=9
                                        Return False
                                    End If
                                End If
                                If Not strOL_EXTRA_TEXT1_CSV.Equals(String.Empty) Then
                                    setDataItem(ParentDataRow, "OL_EXTRA_TEXT1", strOL_EXTRA_TEXT1_CSV)
                                End If
                            End If
                        End If
                        '------------------------------------------------------------
                        '★発注連動項目への特殊な値設定処理（出荷データ取込専用）
                        '------------------------------------------------------------
                        If info.CHAIN_MODE = 29001 Then
                            ' For orders the packed value comes from OL_FREE_KANA; for shipments
                            ' it comes from OL_EXTRA_TEXT2 itself.
                            If strDataID = gDataID_ORD OrElse strDataID = gDataID_SHI Then
                                Dim strSearchColumn As String = String.Empty
                                Dim strWkNm As String = strDataID
                                Select Case strWkNm
                                    Case gDataID_ORD
                                        strSearchColumn = "OL_FREE_KANA"
                                    Case gDataID_SHI
                                        strSearchColumn = "OL_EXTRA_TEXT2"
                                End Select

                                If DBColumn = strSearchColumn Then
                                    If Not IsDBNull(ParentDataRow(strSearchColumn)) Then
                                        Dim strValueA As String = GetStringItem(ParentDataRow(strSearchColumn))    '規格カナ_スプール
                                        ' Takes characters 5 to 15. Example: "ABCD12345678901XYZ"
                                        ' gives "12345678901" for OL_EXTRA_TEXT1.
                                        Dim strValueB As String = GetStringItem(Mid(strValueA, 5, 11).Trim)   '発注連動項目

                                        If Not strValueB.Equals(String.Empty) Then
                                            setDataItem(ParentDataRow, "OL_EXTRA_TEXT1", strValueB)
                                        End If
                                        '退避
                                        setDataItem(ParentDataRow, "OL_EXTRA_TEXT2", strValueA)

                                    End If
                                End If
                            End If
                        End If
                        '------------------------------------------------------------
                        '★発注連動項目への特殊な値設定処理
                        '    メモリ上のデータでの処理(トリム)
                        '------------------------------------------------------------
                        '★20081004追加
                        If info.CHAIN_MODE = 30001 AndAlso strDataID = gDataID_ORD Then
                            ' Declared but not used in this block.
                            Dim strSearchColumn As String = String.Empty

                            If DBColumn = "OD_ITEM_NAME" Then
                                Dim strBuff As String = String.Empty
                                Dim strCol1 As String = String.Empty
                                Dim strCol2 As String = String.Empty

                                strBuff = GetStringItem(ChildDataRow("OD_ITEM_NAME"))
                                If strBuff.Equals(String.Empty) Then
                                    ' Continue For jumps to the next mapping item, so an empty
                                    ' item name leaves OD_EXTRA_TEXT1/2 untouched for this record.
                                    Continue For
                                End If

                                ' Item name positions 1-10 go to OD_EXTRA_TEXT1 and positions
                                ' 12-24 to OD_EXTRA_TEXT2; character 11 is not copied.
                                strCol1 = GetStringItem(Mid(strBuff, 1, 10).Trim)
                                strCol2 = GetStringItem(Mid(strBuff, 12, 13).Trim)
                                setDataItem(ChildDataRow, "OD_EXTRA_TEXT1", strCol1)
                                setDataItem(ChildDataRow, "OD_EXTRA_TEXT2", strCol2)
                            End If
                            If DBColumn = "OD_ITEM_KANA" Then
                                Dim strBuff As String = String.Empty
                                Dim strCol3 As String = String.Empty
                                Dim strCol4 As String = String.Empty

                                strBuff = GetStringItem(ChildDataRow("OD_ITEM_KANA"))
                                If strBuff.Equals(String.Empty) Then
                                    Continue For
                                End If
                                ' Item kana position 1 goes to OD_EXTRA_TEXT3 and positions 3-14
                                ' to OD_EXTRA_TEXT4; character 2 is not copied.
                                strCol3 = GetStringItem(Mid(strBuff, 1, 1).Trim)
                                strCol4 = GetStringItem(Mid(strBuff, 3, 12).Trim)
                                setDataItem(ChildDataRow, "OD_EXTRA_TEXT3", strCol3)
                                setDataItem(ChildDataRow, "OD_EXTRA_TEXT4", strCol4)
                            End If
                        End If


                    End If
                Next

                ' From here on, the code works on the fully mapped rows for this record.
                log.DEBUG("[IN_CSV_2_DB_RECORD]" & "--- マッピング格納終了")
                '-----------------------------------------------------
                '■「OL_EXTRA_VERSION_ID」への特殊な値格納(分析コード)
                '-----------------------------------------------------
                '対象DataID：受発注
                '分類名称１・分類名称２・分類名称省略を連結して格納する。

                If info.CHAIN_MODE = 22001 Then
                    If strDataID = gDataID_ORD Then
                        If intInputType <> 0 Then
                            ' Runs after all items are mapped, so the three category columns hold
                            ' their final values.
                            Dim strOL_CATEG_NAME1 As String = GetStringItem(ParentDataRow("OL_CATEG_NAME1"))    '分類名称１
                            Dim strOL_CATEG_NAME2 As String = GetStringItem(ParentDataRow("OL_CATEG_NAME2"))    '分類名称２
                            Dim strOL_REC_ABBR_NAME As String = GetStringItem(ParentDataRow("OL_REC_ABBR_NAME"))    '分類名称省略
                            If Not strOL_CATEG_NAME1.Equals(String.Empty) _
                            OrElse Not strOL_CATEG_NAME2.Equals(String.Empty) _
                            OrElse Not strOL_REC_ABBR_NAME.Equals(String.Empty) Then
                                ' Written only when at least one part is non-empty. Example: "AB",
                                ' "" and "C" give "ABC".
                                setDataItem(ParentDataRow, "OL_EXTRA_VERSION_ID", strOL_CATEG_NAME1 & strOL_CATEG_NAME2 & strOL_REC_ABBR_NAME)
                            End If
                        End If
                    End If
                End If

                ' Copies run after mapping and the special splits, within the same row and in
                ' array order. A later entry can therefore copy a column that an earlier entry
                ' just filled.
                If Not IsNothing(DBColumnCopyDrAry) Then
                    For C As Integer = 0 To DBColumnCopyDrAry.Length - 1
                        ParentDataRow(ixml.getDBColumnCopyTo(DBColumnCopyDrAry(C))) _
                         = ParentDataRow(ixml.getDBColumnCopyFrom(DBColumnCopyDrAry(C)))
                    Next
                End If

                ' Child copies need both the settings and an existing child row.
                If Not IsNothing(DBColumnCopyChildDrAry) Then
                    If RelationUsedFlg Then
                        For C As Integer = 0 To DBColumnCopyChildDrAry.Length - 1
                            ChildDataRow(ixml.getDBColumnCopyTo(DBColumnCopyChildDrAry(C))) _
                             = ChildDataRow(ixml.getDBColumnCopyFrom(DBColumnCopyChildDrAry(C)))
                        Next
                    End If
                End If

                log.DEBUG("[IN_CSV_2_DB_RECORD]" & "--- コピー処理終了")

                ' The key is rebuilt from the parent row's relation columns for every record, so
                ' consecutive records with equal key values are treated as one parent with several
                ' children.
                Dim ParentKey As String = String.Empty

                If RelationUsedFlg Then
                    '親テーブルのリレーションに使用している項目を変数に格納しキー項目を作成
                    ParentKey = ""
                    For r As Integer = 0 To RelationAryLst.Count - 1
                        ' Key values are joined with a null character between them, so
                        ' ("1","23") and ("12","3") give different keys.
                        ParentKey = ParentKey & If(r > 0, vbNullChar, String.Empty) & chkDBnull(ParentDataRow.Item(RelationAryLst(r)))
                    Next
                    ' Without a relation, ParentKey stays "" while DataParentKey is forced to
                    ' "dummy". The comparison below therefore always differs, and every record
                    ' becomes its own parent row.
                    log.DEBUG("親テーブルのリレーション情報取得を終了")

                Else
                    'リレーションなしの場合は毎行親データとして格納する
                    DataParentKey = "dummy"
                End If

                ' With a relation, a record whose key equals the previous record's key skips this
                ' block. ParentInsertFlg and lngSeqNo then keep the values set by that earlier
                ' parent.
                If ParentKey <> DataParentKey Then
                    '親情報のキー(ユニークキー条件が変わっていたら)
                    Try
                        'ParentKey作成時にチェックの基準
                        DataParentKey = ParentKey

                        '---------------------------------------------------------------------------
                        '重複チェック(ログへの通知のみ行う)
                        If info.CHAIN_MODE = 22001 _
                        AndAlso (strDataID = gDataID_REC _
                        OrElse strDataID = gDataID_RCC) Then
                            'データ内の重複をチェックし、重複していたら
                            If Not DataOverlapCheck(ParentDataRow) Then
                                'フラグを落とし、親データの格納処理を抜ける
                                ParentInsertFlg = False
                                ' A duplicate is still counted as a processed parent and
                                ' ParentInsertFlg is cleared. Its children are then not stored but
                                ' are counted in the Else branch further down.
                                InsertParentCount += 1
                                Exit Try
                            End If
                        End If
                        ' Same skip rule for chain mode 25001 receipts, using its own duplicate
                        ' check.
                        If info.CHAIN_MODE = 25001 _
                        AndAlso strDataID = gDataID_REC Then
                            'データ内の重複をチェックし、重複していたら
                            If Not DataOverlapCheckTalneZa(ParentDataRow) Then
                                'フラグを落とし、親データの格納処理を抜ける
                                ParentInsertFlg = False
                                InsertParentCount += 1
                                Exit Try
                            End If
                        End If

                        ' When keyIndexCol is empty, lngSeqNo is not reassigned here and keeps its
                        ' previous value for the child SEQ column.
                        If keyIndexCol = String.Empty Then
                            '自動採番なし
                        Else
                            '自動採番あり
                            '自動採番の項目を作成
                            autoMaxIndex = autoMaxIndex + 1
                            'Decimal型の最大長チェック
                            If autoMaxIndex.ToString.Length > 21 Then
                                ' Reached when the next number's decimal text is longer than 21
                                ' characters. The import stops and IndexErrFlag tells the caller
                                ' the failure came from numbering.
                                ErrAryLst.Add("インデックスが最大値（21桁）を超えました")
                                Call SetCount(gERR9)
                                IndexErrFlag = True
                                Return False
                            End If
                            '最終カウントが、Mod最大カウントを超えすぎないように
                            If autoMaxIndex > MAX_INDEX Then
                                ' MAX_INDEX comes from getDefultIndex at the start. Example: with
                                ' MAX_INDEX 999 and a database maximum of 998, the second new
                                ' parent (1000) stops the import.
                                ErrAryLst.Add("インデックスが最大値を超えました")
                                Call SetCount(gERR9)
                                IndexErrFlag = True
                                Return False
                            End If
                            ' The same text value is later written to the child row's SEQ column,
                            ' which links children to this parent.
                            lngSeqNo = CStr(autoMaxIndex)
                            ParentDataRow(keyIndexCol) = lngSeqNo
                        End If

                        'データ作成日付と最終更新日付項目をで更新日付で更新
                        For ParentDAte As Integer = 0 To ParentDateColAry.Count - 1
                            ' Creation and update date columns both get the same dateInsert value,
                            ' so a new row starts with equal timestamps.
                            ParentDataRow.Item(ParentDateColAry(ParentDAte)) = dateInsert
                        Next
                        For ParentUpDAte As Integer = 0 To ParentUpDateColAry.Count - 1
                            ParentDataRow.Item(ParentUpDateColAry(ParentUpDAte)) = dateInsert
                        Next
                        ' Adding the row can throw, for example on a constraint in ParentDs. The
                        ' Catch below then reports the record by its 1-based position.
                        ParentDs.Tables(0).Rows.Add(ParentDataRow)
                        ParentInsertFlg = True
                        InsertParentCount += 1
                        ' MemCsvErrNoList is reset to an empty list at the start of this method,
                        ' so only indexes added to it during this call can match.
                        If MemCsvErrNoList.Contains(mcsv) Then
                            'エラーが起き再チェックに成功した行の、追加されたシーケンスを保持
                            'データセットのインデックスとMemCsvErrNoList のキー、シーケンス番号をネストキーとして扱える
                            ErrSeqNoLst.Add(lngSeqNo)
                        End If

                        '自動採番用最終更新データ更新フラグを確認
                        If info.CHAIN_MODE = 14003 _
                        AndAlso intInputType = 0 _
                        AndAlso strDataID = gDataID_ORD _
                        AndAlso autoNumUse = True _
                        AndAlso autoNumberErrFlg = False Then
                            'データベースの自動採番用項目
                            Dim autoNumberColumn As String = ixml.getAutoNumberParentColumn
                            '自動採番用項目を確認する
                            If chkDBnull(ParentDataRow(autoNumberColumn)) = "0" Then
                                'データベースよりも取込の方が大きな自動採番値なら処理続行
                                autoNumberErrFlg = True
                            End If
                        End If

                    Catch ex As Exception
                        '予期せぬ事態にシーケンスを-1する
                        If ParentDataRow.RowState <> DataRowState.Detached Then InsertParentCount -= 1
                        ' The count is lowered only when the row had already been added (not
                        ' Detached), which undoes the increment that follows Rows.Add. Example: 11
                        ' records, failure on index 10 gives the message for record 11.
                        ParentInsertFlg = False
                        ErrAryLst.Add((mcsv + 1).ToString & "番目のデータにて格納エラーがありました:データが重複しているか、またはデータが不正です。")
                        Return False
                    End Try
                End If

                ' Children are stored only when the current parent was stored. A parent skipped as
                ' a duplicate also drops every following child with the same key.
                If RelationUsedFlg Then
                    '子供のデータを格納(親情報が格納されていないと格納されない)
                    If ParentInsertFlg Then

                        For r As Integer = 0 To RelationAryLst.Count - 1
                            ' RelationChildHash maps each parent relation column to its child
                            ' column, so the child inherits the parent's key values (nulls passed
                            ' through chkDBnull).
                            ChildDataRow.Item(RelationChildHash(RelationAryLst(r))) = chkDBnull(ParentDataRow.Item(RelationAryLst(r)))
                        Next

                        '更新日付を入力
                        For ChildDAte As Integer = 0 To ChildDateColAry.Count - 1
                            ChildDataRow.Item(ChildDateColAry(ChildDAte)) = dateInsert
                        Next
                        For ChildUpDAte As Integer = 0 To ChildUpDateColAry.Count - 1
                            ChildDataRow.Item(ChildUpDateColAry(ChildUpDAte)) = dateInsert
                        Next

                        '親テーブルとSEQはリンクしている
                        ChildDataRow.Item(strChildSEQ) = lngSeqNo

                        ' Added only after the relation keys, dates and SEQ are filled.
                        ChildDs.Tables(0).Rows.Add(ChildDataRow)
                        InsertChildCount += 1
                        If MemCsvErrNoList.Contains(mcsv) Then
                            'エラーが起き再チェックに成功した行の、追加されたシーケンスを保持
                            'データセットのインデックスとMemCsvErrNoList のキー、シーケンス番号をネストキーとして扱える
                            ErrSeqNoLst.Add(lngSeqNo)
                        End If
                    Else
                        '20071016 追加・修正
                        If info.CHAIN_MODE = 22001 _
                        AndAlso (strDataID = gDataID_REC _
                        OrElse strDataID = gDataID_RCC) Then
                            ' Keeps the child count in step with the records read, even when the
                            ' parent was skipped as a duplicate.
                            InsertChildCount += 1
                        End If
                        '20080417 追加
                        If info.CHAIN_MODE = 25001 _
                        AndAlso strDataID = gDataID_REC Then
                            InsertChildCount += 1
                        End If

                    End If
                End If
            Next
            '入力データセットへの入力の終わり

            ''DBエンジンのエラーを取得する
            Call setErrDataSet()

            '20071113 追加
            If info.CHAIN_MODE = 22001 _
            AndAlso (strDataID = gDataID_REC _
            OrElse strDataID = gDataID_RCC) Then
                ' When every record was skipped as a duplicate, the method ends successfully here
                ' and skips the existence checks and the dataset preparation.
                If ParentDs.Tables(0).Rows.Count = 0 Then
                    '格納対象がなければ正常終了
                    Return True
                End If
            End If
            '20080417 追加
            If info.CHAIN_MODE = 25001 _
            AndAlso strDataID = gDataID_REC Then
                If ParentDs.Tables(0).Rows.Count = 0 Then
                    Return True
                End If
            End If

            '自動採番処理が未発動なら自動採番自体を利用しない(コード削除20080509)
            If autoNumberErrFlg = False Then
                'オフラインで取込されたデータと極力フラグを合わせる
                autoNumUse = False
            End If

            'DBExistDBより検索キーの項目取得
            ixml.getSearchDBColumn(searchParentColAry)
            ' The parent and child search columns are loaded here, before they are needed for the
            ' empty-versus-existing dataset choice below.
            ixml.getChildSearchDBColumn(searchChildColAry)

            'DBより存在チェックを行うための検索キーの取得
            If intInputType = 0 Then
                'オンラインの場合以上の検索条件のみ取得
                ixml.getOnlineSearchCondition(strSearchCondition)
                If Not strSearchCondition Is Nothing AndAlso strSearchCondition.Count > 0 Then
                    ' The existence check runs only for input type 0 and only when search
                    ' conditions are configured. A hit rejects the whole file as already received.
                    If DataExistCheckForOnline(strSearchCondition) Then
                        ' All prepared rows are moved to the error counts and every insert and
                        ' update count is zeroed, so nothing from this file counts as imported.
                        ErrParentCount = ParentDs.Tables(0).Rows.Count
                        If RelationUsedFlg Then ErrChildCount = ChildDs.Tables(0).Rows.Count
                        InsertParentCount = 0
                        InsertChildCount = 0
                        UpdateParentCount = 0
                        UpdateChildCount = 0
                        ' Level is set directly here instead of through SetCount.
                        Level = gERR9 '9
                        ErrAryLst.Add("既に受信されたファイルです")
                        Return False
                    End If
                End If
            End If

            'クラス変数にあたるDBExistDB（オフラインでの取込み時には既存DBからのデータ取得）
            If Not autoNumUse _
            AndAlso searchParentColAry.Count <= 0 _
            AndAlso Not (strDataID = gDataID_REC _
            AndAlso info.CHAIN_MODE = 14003) Then
                'NULLデータセットを返す
                If ParentDBE.getNullDataset(ParentDBDs, ixml.getParentTable, ixml.getParentKey) = False Then
                    ' Engine failures are turned into exceptions, which the outer Catch reports
                    ' and rethrows.
                    Throw New Exception("DBエンジンエラー:" & ParentDBE.ERR_MSG)
                End If
                If RelationUsedFlg Then
                    If ChildDBE.getNullDataset(ChildDBDs, ixml.getChildTable, ixml.getChildKey) = False Then
                        Throw New Exception("DBエンジンエラー:" & ChildDBE.ERR_MSG)
                    End If
                End If
            Else
                '既存データベースを読込
                getDBExistingData()
            End If

            '自動採番の基準値を再確認(旧マスタ自動採番コード削除20080509)
            'オフライン時の自動採番待避版

            If keyIndexCol <> String.Empty Then
                ' Example: NEW_INDEX_DB 101 and getMaxIndexForDB now returning 101 or more means
                ' the numbers handed out from 101 upward could clash with stored data, so the
                ' import fails and both error flags are set.
                If getMaxIndexForDB() >= NEW_INDEX_DB Then
                    ErrAryLst.Add("インデックス重複エラー")
                    Call SetCount(gERR9)
                    IndexErrFlag = True
                    ErrFileFlag = True
                    Return False
                End If
            End If

            log.DEBUG("[IN_CSV_2_DB_RECORD]" & "+----------- E N D (*^o^*)  -----------+")
            ' True means the datasets are ready; nothing has been written to the database by this
            ' method itself.
            Return True
        Catch ex As Exception
            ' Unexpected errors are counted, shown to the user with their stack trace, and then
            ' rethrown wrapped. Callers therefore get both a dialog and an exception, never a
            ' False result.
            SetCount(gERR9)
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw New Exception("予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function


End Class

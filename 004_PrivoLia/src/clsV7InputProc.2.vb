' Checks CSV rows item by item against the item definitions in a clsInputXml, and reads a
' Shift-JIS input file into memory as split rows. InputLimitCheck and InputAttributeCheck work
' from class state (ixml, LimitCheckAryLst, ItemInfoDrAry, ErrAryLst) and write short one-line
' messages. LimitItemCheck and AttributeCheck take the same inputs as parameters and build
' multi-line messages whose wording depends on inputType. Every check stops at the first failing
' item, adds one message and returns False, and wraps or rethrows unexpected exceptions.
' OnlineFlatCsv2MemCSV fills MemCsv with one field array per non-blank line, and SetInsertCSVCount
' adds the non-blank line count to InsertCSVCount.
Imports PrivoLia.clsInputXml
Imports GarleDex
Imports TelteVik
Imports ZenmeRa
Imports IT2History
Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio.ClsCommonConst
Imports System
Imports System.IO
Imports System.Data
Imports System.Text

Partial Public Class clsV7InputProc

    'CSV分割メンバー変数

    '--------------------------------------------------------------------------
    '機能：　入力制限チェック
    '引数：　paraCSVAry() --> 入力制限チェックを行うデータ
    '　　　　paraDataCount --> データの行目(エラー時に行目を報告するため)
    '戻値：　True --> チェックOK　‥入力制限対象の値が入力されている
    '　　　　False --> チェックNG   ‥いずれかの対象の入力制限対象値がなかった場合
    '備考：　引数ValueCheckに渡されたリスト中の項目すべてをチェックする
    '　　　　引数に渡された配列はリストに格納されたCSV位置への値が格納されている必要がある
    '　　　　排他オブジェクトへ渡すインデックスNoは+1しておかないとズレる
    '--------------------------------------------------------------------------
    Private Function InputLimitCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean

        ' LimitCheckAryLst holds 1-based CSV positions. Each position both selects the value in
        ' the row and serves as the key for finding that item's definition row in ixml.
        Try
            Dim tmpVal As String
            Dim tmpValueKey As String
            Dim drItemInfo As DataRow = Nothing

            For cnt As Integer = 0 To LimitCheckAryLst.Count - 1
                ' The position is 1-based, so 1 is subtracted to get the array index. For example,
                ' entry 3 reads paraCSVAry(2). A position past the end of the array raises an
                ' exception, which is rethrown.
                tmpVal = paraCSVAry(CInt(LimitCheckAryLst(cnt)) - 1)

                ' getColumnDataRow fills drItemInfo by reference. A False result means the
                ' position has no definition, which is raised as an exception rather than reported
                ' as a validation failure.
                If Not ixml.getColumnDataRow(drItemInfo, LimitCheckAryLst(cnt)) Then
                    Throw New Exception("入力制限処理にて該当の定義が見つかりませんでした")
                End If

                ' The limit key chosen by the item's definition decides which list of permitted
                ' values the value is checked against.
                tmpValueKey = ixml.getItemLimitKey(drItemInfo)
                '-- 入力制限チェック --'
                If checkItemLimit(tmpValueKey, tmpVal) = False Then
                    ' Only the first failing item in the row is reported, with the row number and
                    ' item name added to the shared ErrAryLst.
                    ErrAryLst.Add(paraDataCount.ToString() & "行目:" & ixml.getItemName(drItemInfo) & "の入力値が一致していません")
                    Return False
                End If
            Next

            ' The method also returns True when LimitCheckAryLst is empty, because the loop then
            ' checks nothing.
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '2019/01/15-------------------------
    '入力制限チェック画面表示対応
    '--------------------------------------------------------------------------
    '機能：　入力制限チェック
    '引数：　paraCSVAry() --> 入力制限チェックを行うデータ
    '　　　　paraDataCount --> データの行目(エラー時に行目を報告するため)
    '戻値：　True --> チェックOK　‥入力制限対象の値が入力されている
    '　　　　False --> チェックNG   ‥いずれかの対象の入力制限対象値がなかった場合
    '備考：　引数ValueCheckに渡されたリスト中の項目すべてをチェックする
    '　　　　引数に渡された配列はリストに格納されたCSV位置への値が格納されている必要がある
    '　　　　排他オブジェクトへ渡すインデックスNoは+1しておかないとズレる
    '--------------------------------------------------------------------------
    Public Function LimitItemCheck(ByVal inXml As clsInputXml, ByVal LimitAryLst As ArrayList, ByVal htItemLimit As Hashtable, ByRef paraCSVAry() As String, ByVal paraDataCount As Integer, ByRef ErrList As ArrayList, ByVal inputType As Integer) As Boolean

        ' Uses the same walk as InputLimitCheck, but the definitions, positions, permitted-value
        ' table and error list all come from the parameters, so no class state is needed except
        ' what checkLimit reads.
        Try
            Dim tmpVal As String
            Dim tmpValueKey As String
            Dim drItemInfo As DataRow = Nothing
            Dim errValue As String = String.Empty

            For cnt As Integer = 0 To LimitAryLst.Count - 1
                ' As above, the list holds 1-based CSV positions. For example, entry 1 reads
                ' paraCSVAry(0).
                tmpVal = paraCSVAry(CInt(LimitAryLst(cnt)) - 1)

                If Not inXml.getColumnDataRow(drItemInfo, LimitAryLst(cnt)) Then
                    Throw New Exception("入力制限処理にて該当の定義が見つかりませんでした")
                End If

                tmpValueKey = inXml.getItemLimitKey(drItemInfo)
                '-- 入力制限チェック --'
                If checkLimit(tmpValueKey, tmpVal, htItemLimit) = False Then
                    ' The message is built as lines: a header, a source line, a detail line, and a
                    ' hint for non-zero inputType. With inputType 0 and row 5, the source line
                    ' reads "受信データ 5行目". With inputType 2 it names the input data file and gives
                    ' no row number. Any other value names the input data file and adds the row
                    ' number.
                    errValue = "入力制限エラー" & vbCrLf
                    Select Case inputType
                        Case 2
                            ' FTP取込時のエラーメッセージ
                            errValue &= Space(5) & "入力データファイル "
                        Case Else
                            If inputType = 0 Then
                                errValue &= Space(5) & "受信データ "
                            Else
                                errValue &= Space(5) & "入力データファイル "
                            End If
                            errValue &= paraDataCount.ToString() & "行目"
                    End Select
                    errValue &= vbCrLf
                    ' The rejected value is quoted exactly as read from the row. For a
                    ' 6-character-prefix match in checkLimit, the quoted value is therefore the
                    ' full string.
                    errValue &= Space(5) & "入力項目[" & inXml.getItemName(drItemInfo) & "]の入力値[" & tmpVal & "]は登録されていません" & vbCrLf
                    If inputType <> 0 Then
                        '電文経由でない場合のメッセージを表示する
                        errValue &= Space(5) & "登録されている値を入力するか、[" & tmpVal & "]を登録してください"
                    End If
                    ' Exactly one entry is added per failing row, and the method returns at once,
                    ' so later items in the row are not checked.
                    ErrList.Add(errValue)
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            ' Any exception, including the missing-definition one above, is rethrown as a plain
            ' Exception. The new exception carries the function name and the original message but
            ' not the original exception type.
            Throw New Exception("入力制限チェック処理にてエラー：共通関数[LimitItemCheck]" & vbCrLf & ex.Message)
        End Try


    End Function

    '--------------------------------------------------------------------------
    '機能：　入力制限チェック値チェック
    '引数：　string strLimitKey --> 入力制限対象キー
    '        string strValue --> 検証値
    '        htLimit --> 入力制限リスト(HashTable)
    '戻値：　True --> 有効な値　False --> 無効な値
    '備考：  引数htLimitに登録された値に、引数で渡された値が
    '        含まれていることを保証する
    '--------------------------------------------------------------------------
    Private Function checkLimit(ByVal strLimitKey As String, ByVal strValue As String, ByVal htItemLimit As Hashtable) As Boolean

        ' htItemLimit maps a limit key to an ArrayList of permitted strings. When the table is
        ' Nothing the check is switched off and every value passes.
        Try
            If IsNothing(htItemLimit) = False Then
                ' An unknown key in a non-null table throws IT2InOutException instead of returning
                ' False. LimitItemCheck then rewraps it as a plain Exception.
                If htItemLimit.Contains(strLimitKey) = False Then
                    Throw New IT2InOutException("設定されていない入力制限キーが指定されました")
                End If

                Dim AryLst As New ArrayList

                ' The stored list is used directly. Contains compares strings exactly and is
                ' case-sensitive, so surrounding spaces make a value fail.
                AryLst = CType(htItemLimit(strLimitKey), ArrayList)

                ' Only when CHAIN_MODE is 16001 and strDataID is "SHO" are just the first 6
                ' characters compared. For example, "12345678" is looked up as "123456". A value
                ' shorter than 6 characters is compared whole, because Strings.Left returns the
                ' whole string.
                If info.CHAIN_MODE = 16001 AndAlso strDataID = "SHO" Then
                    Return AryLst.Contains(Strings.Left(strValue, 6))
                Else
                    Return AryLst.Contains(strValue)
                End If
            Else
                Return True
            End If

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    '--------------------------------------------------------------------------
    '機能：　属性チェック（文字項目・日付項目・数量項目）
    '引数：　strCSVAry() --> チェック対象値
    '戻値：　True --> チェックOK　 False --> 要素数がONLY_NUMのレコード情報数より多い
    '備考：　XMLで定義された値より"大きい"データの場合エラー
    '　　　　数値レコードの場合、ピリオドを除き長さをチェック
    '           項目．＝"""" や "0" は NULLとしての処理
    '         　チェック属性に日付となっている場合、YYYYMMDDかどうかをチェックし入力件数をインクリメント
    '--------------------------------------------------------------------------
    Private Function InputAttributeCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean

        ' Walks the class field ItemInfoDrAry in order, reading each item's input type, usage flag
        ' and 1-based CSV position from ixml before deciding whether to check the item.
        Try
            Dim CsvNo As Integer
            Dim InputType As Integer
            Dim ItemAttribute As Integer
            Dim paraMaxStr As Integer
            Dim ObjectStr As String
            Dim cs As New WeldeVio.ClsFuncStringEdit
            Dim UserUsed As Integer

            For ItemCnt As Integer = 0 To ItemInfoDrAry.Length - 1

                InputType = ixml.getInputType(ItemInfoDrAry(ItemCnt))
                UserUsed = ixml.getUserUsed(ItemInfoDrAry(ItemCnt))
                CsvNo = ixml.getCSVno(ItemInfoDrAry(ItemCnt))

                '-- システム設定の場合はスキップ --'
                '-- 未使用の場合もスキップ --'
                If InputType = 1 Then
                    ' Items with input type 1 are skipped, as are items whose UserUsed is 0. Their
                    ' values are never looked at, so they cannot fail.
                    GoTo TOP_NEXT_RECORD
                End If

                If UserUsed = 0 Then
                    GoTo TOP_NEXT_RECORD
                End If

                '-- 処理対象の場合 --'
                ItemAttribute = ixml.getItemAttribute(ItemInfoDrAry(ItemCnt))
                paraMaxStr = ixml.getItemMaxLength(ItemInfoDrAry(ItemCnt))
                ' CsvNo is 1-based. For example, CsvNo 4 reads paraCSVAry(3).
                ObjectStr = paraCSVAry(CsvNo - 1)

                ' A Nothing value is only logged and counts as passing, whatever the item's
                ' attribute.
                If IsNothing(ObjectStr) Then
                    log.DEBUG(CsvNo.ToString() & ":NULL")                       '-- 何もしないが欄は必ず作成 --'
                Else
                    Select Case ItemAttribute
                        ' For numeric items, a blank value passes. Otherwise the value must
                        ' satisfy IsNumeric, must contain only single-byte characters, and must
                        ' not have more digits than the item's maximum length.
                        Case 1                              '-- 数値の場合 --'
                            If ObjectStr = String.Empty Then                    '-- 値がブランクの場合は次へ --'
                                GoTo TOP_NEXT_RECORD
                            End If

                            If IsNumeric(ObjectStr) = False Then
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "に数値以外の値が入力されました")
                                Return False
                            Else
                                '2014.07.01 全角数値以外のチェック追加
                                For j As Integer = 0 To ObjectStr.Length - 1
                                    ' Each character is encoded on its own. Any character that
                                    ' needs more than one Shift-JIS byte fails, even when
                                    ' IsNumeric accepted the whole string.
                                    If Encoding.GetEncoding("Shift-JIS").GetByteCount(ObjectStr.Substring(j, 1)) > 1 Then
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "に全角文字が入力されました")
                                        Return False
                                    End If
                                Next
                                ' The digit count is taken from a normalised form with up to 5
                                ' decimals and the point removed. For example, "0012.340" becomes
                                ' "12.34" and then "1234", 4 digits, so leading and trailing zeros
                                ' do not count. "-12.34" becomes "-1234", 5 characters, so a minus
                                ' sign does count. Decimals beyond 5 are rounded first.
                                ObjectStr = Format(CDec(ObjectStr), "##############0.#####").Replace(".", "")
                                If ObjectStr.Length > paraMaxStr Then
                                    '-- 桁数が超える場合は警告メッセージを出して終了 --'   
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "が最大入力桁数を超えています。最大" & CStr(paraMaxStr) & "桁です。")
                                    Return False
                                End If
                            End If
                        Case 2                                '-- 日付('YYYY/MM/DD'の場合) --'
                            ' Attribute 2 only has to be parseable by CDate, which follows the
                            ' current culture; the parsed date is discarded. As with attributes 1
                            ' and 9, a blank value is skipped.
                            Try
                                If ObjectStr = String.Empty Then Exit Try
                                Dim tmpDate As Date = CDate(ObjectStr)      '-- いったん日付に変換 --'

                            Catch ex As System.Exception
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "の入力日付が正しくありません")
                                Return False
                            End Try
                        ' For attribute 9, a blank or zero value passes. Any other value must be
                        ' numeric, exactly 8 characters long, single-byte only, and must parse as
                        ' a date once slashes are inserted after the 4th and 6th characters.
                        Case 9                              '-- 日付(数値YYYYMMDDの場合)で取得する場合 --'
                            If ObjectStr = String.Empty Then                    '-- 値がブランクの場合は次へ --'
                                GoTo TOP_NEXT_RECORD
                            End If

                            If IsNumeric(ObjectStr) = False Then
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "の入力日付が正しくありません")
                                Return False
                            End If

                            ' Any numeric value equal to zero passes, so "0", "00000000" and "0.0"
                            ' are all accepted.
                            If CDbl(ObjectStr) = 0 Then                         '-- "0" の場合は次へ --'
                                GoTo TOP_NEXT_RECORD
                            End If

                            Try
                                ' The length check counts characters of the original string. For
                                ' example, "12345678" becomes "1234/56/78", which then fails CDate
                                ' and gives the date error.
                                If ObjectStr.Length = 8 Then
                                    ObjectStr = ObjectStr.Substring(0, 4) & "/" & ObjectStr.Substring(4, 2) _
                                                     & "/" & ObjectStr.Substring(6, 2)
                                Else
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "の入力形式が[YYYYMMDD]形式ではありません")
                                    Return False
                                End If

                                '2014.07.01 全角数値以外のチェック追加
                                For j As Integer = 0 To ObjectStr.Length - 1
                                    If Encoding.GetEncoding("Shift-JIS").GetByteCount(ObjectStr.Substring(j, 1)) > 1 Then
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "に全角文字が入力されました")
                                        Return False
                                    End If
                                Next

                                ' The parsed value is thrown away. The parse only proves that the
                                ' date exists, and any failure falls into the Catch below.
                                Dim tmpDate As Date = CDate(ObjectStr)      '-- いったん日付に変換 --'
                            Catch ex As System.Exception
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "の入力日付が正しくありません")
                                Return False
                            End Try
                        ' For other attributes, the value's length in characters, not bytes, is
                        ' compared with the maximum. For example, a maximum of 10 allows ten
                        ' full-width characters.
                        Case Else
                            If ObjectStr.Length > paraMaxStr Then
                                '-- 文字数が超える場合は警告メッセージを出して終了 --'   
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(ItemCnt)) & "が最大文字数を超えています。最大" & CStr(paraMaxStr) & "文字です。")
                                Return False
                            End If
                    End Select
                End If

' Every GoTo in the loop lands here, which ends all checks for the current item and moves on to
' the next one.
TOP_NEXT_RECORD:
            Next

        Catch ex As Exception
            ' Unexpected exceptions are wrapped with the row number, the original message and the
            ' stack trace text.
            Throw New Exception(paraDataCount.ToString & "行目で想定外エラー" & vbCrLf & ex.Message & ex.StackTrace)
        End Try

        ' True is returned only when every item was skipped or passed.
        Return True

    End Function

    '2019/01/15 画面上の入力規則エラー表示対応　メッセージ編集
    '--------------------------------------------------------------------------
    '機能：　属性チェック（文字項目・日付項目・数量項目）
    '引数：　strCSVAry() --> チェック対象値
    '戻値：　True --> チェックOK　 False --> 要素数がONLY_NUMのレコード情報数より多い
    '備考：　XMLで定義された値より"大きい"データの場合エラー
    '　　　　数値レコードの場合、ピリオドを除き長さをチェック
    '           項目．＝"""" や "0" は NULLとしての処理
    '         　チェック属性に日付となっている場合、YYYYMMDDかどうかをチェックし入力件数をインクリメント
    '--------------------------------------------------------------------------
    Public Function AttributeCheck(ByVal inXml As clsInputXml, ByVal ItemInfoDrAry() As DataRow, _
                                   ByRef paraCSVAry() As String, ByVal paraDataCount As Integer, ByRef ErrList As ArrayList, _
                                   ByVal inputType As Integer) As Boolean

        ' Applies the same rules as InputAttributeCheck, using parameters instead of class state.
        ' For text items it also checks character width according to the item's textType.
        Try
            Dim CsvNo As Integer
            Dim itemInputType As Integer
            Dim ItemAttribute As Integer
            Dim paraMaxStr As Integer
            Dim ObjectStr As String
            Dim cs As New WeldeVio.ClsFuncStringEdit
            Dim UserUsed As Integer

            Dim textType As String = String.Empty
            Dim valueType As String = String.Empty
            Dim errValue As String = String.Empty

            ' The header and source line are built once before the loop. Because the method
            ' returns at the first failure, only one item's detail lines are ever appended to
            ' them. The inputType wording matches LimitItemCheck.
            errValue = "入力値属性エラー" & vbCrLf
            Select Case inputType
                Case 2
                    ' FTP取込時のエラーメッセージ
                    errValue &= Space(5) & "入力データファイル "
                Case Else
                    If inputType = 0 Then
                        errValue &= Space(5) & "受信データ "
                    Else
                        errValue &= Space(5) & "入力データファイル "
                    End If
                    errValue &= paraDataCount.ToString() & "行目"
            End Select
            errValue &= vbCrLf

            For ItemCnt As Integer = 0 To ItemInfoDrAry.Length - 1

                itemInputType = inXml.getInputType(ItemInfoDrAry(ItemCnt))
                UserUsed = inXml.getUserUsed(ItemInfoDrAry(ItemCnt))
                CsvNo = inXml.getCSVno(ItemInfoDrAry(ItemCnt))

                '-- システム設定の場合はスキップ --'
                '-- 未使用の場合もスキップ --'
                If itemInputType = 1 Then
                    GoTo TOP_NEXT_RECORD
                End If

                If UserUsed = 0 Then
                    GoTo TOP_NEXT_RECORD
                End If

                '-- 処理対象の場合 --'
                ItemAttribute = inXml.getItemAttribute(ItemInfoDrAry(ItemCnt))
                paraMaxStr = inXml.getItemMaxLength(ItemInfoDrAry(ItemCnt))
                ObjectStr = paraCSVAry(CsvNo - 1)
                ' A textType of "0" means the item must be full-width and "1" means it must be
                ' half-width, as the messages below show. Any other value, including empty, skips
                ' the width check.
                textType = inXml.getTextType(ItemInfoDrAry(ItemCnt))

                If IsNothing(ObjectStr) Then
                    log.DEBUG(CsvNo.ToString() & ":NULL")                       '-- 何もしないが欄は必ず作成 --'
                Else
                    Select Case ItemAttribute
                        Case 1                              '-- 数値の場合 --'
                            If ObjectStr = String.Empty Then                    '-- 値がブランクの場合は次へ --'
                                GoTo TOP_NEXT_RECORD
                            End If
                            If IsNumeric(ObjectStr) = False Then
                                errValue &= Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]に数値以外の値が入力されています" & vbCrLf
                                ' The quoted input is the raw value from the row, not the
                                ' normalised ObjectStr used for the digit count.
                                errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                If inputType <> 0 Then
                                    '電文経由でない場合のメッセージを表示する
                                    errValue &= Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は半角数値のみで入力してください"
                                End If
                                ErrList.Add(errValue)
                                Return False
                            Else
                                '全角数値以外のチェック
                                For j As Integer = 0 To ObjectStr.Length - 1
                                    If Encoding.GetEncoding("Shift-JIS").GetByteCount(ObjectStr.Substring(j, 1)) > 1 Then
                                        errValue &= Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]に全角の値が入力されています" & vbCrLf
                                        errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                        If inputType <> 0 Then
                                            '電文経由でない場合のメッセージを表示する
                                            errValue &= Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は半角数値のみで入力してください"
                                        End If
                                        ErrList.Add(errValue)
                                        Return False
                                    End If
                                Next
                                ObjectStr = Format(CDec(ObjectStr), "##############0.#####").Replace(".", "")
                                If ObjectStr.Length > paraMaxStr Then
                                    '-- 桁数が超える場合は警告メッセージを出して終了 --'   
                                    errValue &= Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]が最大入力桁数を超えています。最大" & CStr(paraMaxStr) & "桁です。" & vbCrLf
                                    errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                    If inputType <> 0 Then
                                        '電文経由でない場合のメッセージを表示する
                                        errValue &= Space(5) & CStr(paraMaxStr) & "桁以内の半角数値を入力してください"
                                    End If
                                    ErrList.Add(errValue)
                                    Return False
                                End If
                            End If
                        Case 2                                '-- 日付('YYYY/MM/DD'の場合) --'
                            ' Attribute 2 only has to be parseable by CDate, which follows the
                            ' current culture. A blank value is skipped.
                            Try
                                If ObjectStr = String.Empty Then Exit Try
                                Dim tmpDate As Date = CDate(ObjectStr)      '-- いったん日付に変換 --'

                            Catch ex As System.Exception
                                ' Unlike the other cases, this failure adds a single-line message
                                ' without the header built above.
                                ErrList.Add(paraDataCount.ToString() & "行目:" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "の入力日付が正しくありません")
                                Return False
                            End Try
                        Case 9                              '-- 日付(数値YYYYMMDDの場合)で取得する場合 --'
                            If ObjectStr = String.Empty Then                    '-- 値がブランクの場合は次へ --'
                                GoTo TOP_NEXT_RECORD
                            End If

                            If IsNumeric(ObjectStr) = False Then
                                errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]の入力形式が[YYYYMMDD]形式ではありません" & vbCrLf
                                errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                If inputType <> 0 Then
                                    '電文経由でない場合のメッセージを表示する
                                    errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は[YYYYMMDD]（半角数値）形式で入力してください"
                                End If
                                ErrList.Add(errValue)
                                Return False
                            End If

                            ' As in InputAttributeCheck, every numeric value equal to zero passes
                            ' without a format check.
                            If CDbl(ObjectStr) = 0 Then                         '-- "0" の場合は次へ --'
                                GoTo TOP_NEXT_RECORD
                            End If

                            Try
                                If ObjectStr.Length = 8 Then
                                    ObjectStr = ObjectStr.Substring(0, 4) & "/" & ObjectStr.Substring(4, 2) _
                                                     & "/" & ObjectStr.Substring(6, 2)
                                Else
                                    errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]の入力形式が[YYYYMMDD]形式ではありません" & vbCrLf
                                    errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                    If inputType <> 0 Then
                                        '電文経由でない場合のメッセージを表示する
                                        errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は[YYYYMMDD]（半角数値）形式で入力してください"
                                    End If
                                    ErrList.Add(errValue)
                                    Return False
                                End If

                                '全角数値以外のチェック
                                For j As Integer = 0 To ObjectStr.Length - 1
                                    If Encoding.GetEncoding("Shift-JIS").GetByteCount(ObjectStr.Substring(j, 1)) > 1 Then
                                        errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]に全角の値が入力されています" & vbCrLf
                                        errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                        If inputType <> 0 Then
                                            '電文経由でない場合のメッセージを表示する
                                            errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は半角数値のみで入力してください"
                                        End If
                                        ErrList.Add(errValue)
                                        Return False
                                    End If
                                Next

                                Dim tmpDate As Date = CDate(ObjectStr)      '-- いったん日付に変換 --'
                            Catch ex As System.Exception
                                errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]の入力形式が[YYYYMMDD]形式ではありません" & vbCrLf
                                errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                If inputType <> 0 Then
                                    '電文経由でない場合のメッセージを表示する
                                    errValue &= Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は[YYYYMMDD]（半角数値）形式で入力してください"
                                End If
                                ErrList.Add(errValue)
                                Return False
                            End Try
                        Case Else
                            ' valueType is used only in the hint text of the length error.
                            If textType = "0" Then
                                valueType = "全角の"
                            ElseIf textType = "1" Then
                                valueType = "半角の"
                            End If
                            ' The length check runs before the width check, so an over-long value
                            ' reports only the length error.
                            If ObjectStr.Length > paraMaxStr Then
                                '-- 文字数が超える場合は警告メッセージを出して終了 --'   
                                errValue &= Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]が最大入力文字数を超えています。最大" & CStr(paraMaxStr) & "文字です。" & vbCrLf
                                errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                If inputType <> 0 Then
                                    '電文経由でない場合のメッセージを表示する
                                    errValue &= Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は" & CStr(paraMaxStr) & "文字以内の" & valueType & "値を入力してください"
                                End If
                                ErrList.Add(errValue)
                                Return False
                            End If

                            '2022/09/14 車載確定入力精査間応 文字項目取込元が漢字の場合、CSVファイル作成時に文字ができないチェック
                            Dim chkLength As Integer = 0
                            Dim chkByteCount As Integer = 0
                            If textType <> String.Empty Then
                                If textType = "0" Then
                                    '全角項目の場合は半角文字が混在している場合エラー
                                    chkLength = Len(ObjectStr) * 2          '文字項目の文字数×２
                                    chkByteCount = Encoding.GetEncoding("Shift-JIS").GetByteCount(ObjectStr)  '文字項目のバイト数
                                    If chkLength <> chkByteCount Then
                                        errValue &= Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]に半角文字（または半角スペース）が入力されています" & vbCrLf
                                        errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                        If inputType <> 0 Then
                                            '電文経由でない場合のメッセージを表示する
                                            errValue &= Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は全角文字のみを入力してください"
                                        End If
                                        ErrList.Add(errValue)
                                        Return False
                                    End If
                                ElseIf textType = "1" Then
                                    '半角項目の場合は全角文字が混在している場合エラー
                                    chkLength = Len(ObjectStr)          '文字項目の文字数
                                    chkByteCount = Encoding.GetEncoding("Shift-JIS").GetByteCount(ObjectStr)  '文字項目のバイト数
                                    If chkLength <> chkByteCount Then
                                        errValue &= Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]に全角文字（または全角スペース）が入力されています" & vbCrLf
                                        errValue &= Space(5) & "入力値：[" & paraCSVAry(CsvNo - 1) & "]" & vbCrLf
                                        If inputType <> 0 Then
                                            '電文経由でない場合のメッセージを表示する
                                            errValue &= Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(ItemCnt)) & "]は半角文字のみを入力してください"
                                        End If
                                        ErrList.Add(errValue)
                                        Return False
                                    End If
                                End If
                            End If
                    End Select
                End If

' All skips and passes for an item continue from here to the next item.
TOP_NEXT_RECORD:
            Next

        Catch ex As Exception
            ' Unexpected exceptions are wrapped with the row number, message and stack trace, and
            ' are not added to ErrList.
            Throw New Exception(paraDataCount.ToString & "行目で想定外エラー" & vbCrLf & ex.Message & ex.StackTrace)
        End Try

        ' True is returned only after every item was skipped or passed.
        Return True

    End Function


    ''' <summary>
    ''' Reads strInputFile as Shift-JIS and adds one to the field InsertCSVCount for each non-blank
    ''' line, then returns the field. The field is not reset here, so repeated calls add to the
    ''' earlier total.
    ''' </summary>
    Public Function SetInsertCSVCount() As Integer

        Dim sr As StreamReader = Nothing
        Try
            sr = New StreamReader(strInputFile, Encoding.GetEncoding("Shift_JIS"))
            Do
                Dim str As String = ""
                ' At end of file ReadLine returns Nothing, and Trim turns that into an empty
                ' string. An empty file therefore adds nothing, and lines holding only spaces are
                ' skipped too.
                str = sr.ReadLine()
                If Trim(str) = String.Empty Then
                    GoTo TOP_NEXT_RECORD
                End If

                InsertCSVCount += 1

TOP_NEXT_RECORD:
                ' Peek is checked after every line, including blank ones. A negative value means
                ' no characters are left, which ends the loop.
                If sr.Peek() < 0 Then
                    Exit Do
                End If

            Loop

        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed on every path, including when an exception is rethrown.
            If sr IsNot Nothing Then sr.Close()
        End Try

        Return InsertCSVCount

    End Function


    ''' <summary>
    ''' Replaces MemCsv with a new list holding one field array per non-blank line of strInputFile,
    ''' read as Shift-JIS. inputDataCount goes up once for each stored line and is not reset here.
    ''' </summary>
    Private Sub OnlineFlatCsv2MemCSV()

        Dim sr As StreamReader = Nothing

        Try
            Dim cm As New clsCommonFunc

            MemCsv = New ArrayList

            sr = New StreamReader(strInputFile, Encoding.GetEncoding("Shift_JIS"))

            Do
                Dim str As String = ""
                Dim strTmp() As String = New String(0) {}    '-- フィールド() --'

                str = sr.ReadLine()
                If Trim(str) = String.Empty Then
                    GoTo TOP_NEXT_RECORD
                End If

                ' Splitting depends on strChainCode and strXmlDir. A False result stops the whole
                ' load. The row number in the message is inputDataCount, which counts only lines
                ' already stored, so blank lines are left out of it.
                If cm.CSV2StrAry(str, strTmp, strChainCode, strXmlDir) = False Then
                    Throw New Exception(inputDataCount.ToString & "行目処理にて、想定外エラーが発生しました。" & "[CSV分割エラー]")
                End If

                '2013.10.26 項目数チェック追加 --------------------->>>>>
                If strTmp.Length < ixml.getCsvInfoLength() Then
                    ' The field count must equal the definition's getCsvInfoLength exactly. For
                    ' example, with a definition of 20 fields, a line with 19 fails as too few and
                    ' a line with 21 fails as too many. Either way the load stops and nothing is
                    ' returned for the rows already read.
                    Throw New IT2InOutException(inputDataCount.ToString() & "行目のデータは項目数が足りません。データ項目数=" & ixml.getCsvInfoLength() & "個　入力ファイルデータ項目数=" & strTmp.Length & "個")
                ElseIf strTmp.Length > ixml.getCsvInfoLength() Then
                    Throw New IT2InOutException(inputDataCount.ToString() & "行目のデータは項目数が多すぎます。データ項目数=" & ixml.getCsvInfoLength() & "個　入力ファイルデータ項目数=" & strTmp.Length & "個")
                End If
                '<<<<<---------------------------------------------------

                MemCsv.Add(strTmp)
                ' The count goes up only after the row is stored, so it always equals the number
                ' of rows in MemCsv plus whatever value it started with.
                inputDataCount += 1

TOP_NEXT_RECORD:
                If sr.Peek() < 0 Then
                    Exit Do
                End If

            Loop

        Catch ex As IT2InOutSystemException '2016/11/07--------------------------------------->
            ' System exceptions are logged, then rethrown as a plain Exception whose message adds
            ' the inner exception's message and stack trace.
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)

            Throw New Exception("システムエラー" & vbCrLf & ex.Message & vbCrLf & vbCrLf & ex.InnerException.Message & vbCrLf & ex.InnerException.StackTrace)

        Catch ex As IT2InOutException '2016/11/07--------------------------------------------->
            ' IT2InOutException, including the field-count errors above, passes to the caller
            ' unchanged so that its message stays as written.
            Throw ex

        Catch ex As Exception
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)

            ' Any other exception is logged and wrapped with the method name, the original message
            ' and the stack trace.
            Throw New Exception("想定外エラー：OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            ' The reader is closed on every path, so the file is released even when loading stops
            ' partway through.
            If sr IsNot Nothing Then sr.Close()
        End Try

    End Sub

End Class

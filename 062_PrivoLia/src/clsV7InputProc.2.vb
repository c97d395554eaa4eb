' Checks rows of CSV input against item definitions held in an XML definition object, and loads an
' input file into memory as split rows. There are two kinds of check, each in two forms:
' allowed-value checks and attribute checks on numbers, dates, and text width and length. The
' private forms read the class fields ixml, ItemInfoDrAry and LimitCheckAryLst and add short
' messages to ErrAryLst. The public forms take the definitions and an error list as parameters and
' build multi-line messages whose wording depends on the input type. Each check stops at the first
' failing item of a row and returns False, while definition problems and unexpected faults are
' thrown. The loader fills MemCsv with one String array per non-blank line, and a separate counter
' adds the non-blank lines to InsertCSVCount.
Imports System.IO
Imports System.Text
Imports WeldeVio.AppComIF
Imports IT2ShareInfo
Imports IT2logger
Imports WeldeVio
Imports TelteVik


Partial Public Class clsV7InputProc

    '入力制限配置のデータに対し、入力制限値改良するチェック処理
    Private Function InputLimitCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean
        ' Checks one row against the items listed in LimitCheckAryLst, using the class fields ixml
        ' and ErrAryLst rather than parameters. It stops at the first item that fails
        ' checkItemLimit, records one short message with the row number paraDataCount, and returns
        ' False. It returns True when every listed item passes or the list is empty.
        Try
            Dim strValue As String  '入力制限値

            Dim dataRow As DataRow = Nothing    '入力FMT定義情報１行
            Dim strLimitKey As String   '入力制限キー

            For idx As Integer = 0 To LimitCheckAryLst.Count - 1
                ' Entries of LimitCheckAryLst are 1-based CSV column numbers, so entry 3 reads
                ' paraCSVAry(2). The value is read before the definition lookup, so a column
                ' number beyond the row throws before the missing-definition check runs.
                strValue = paraCSVAry(CType(LimitCheckAryLst(idx), Integer) - 1)

                ' A listed column with no item definition is treated as a configuration error, so
                ' it throws instead of adding to ErrAryLst.
                If Not ixml.getColumnDataRow(dataRow, LimitCheckAryLst(idx)) Then
                    Throw New Exception("入力制限処理にて該当の定義が見つかりませんでした")
                End If

                strLimitKey = ixml.getItemLimitKey(dataRow)
                If Not checkItemLimit(strLimitKey, strValue) Then
                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(dataRow) & "の入力値が一致していません")
                    Return False
                End If
            Next idx
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 入力制限配置のデータに対し、入力制限値改良するチェック処理
    ''' </summary>
    ''' <param name="inXml">入力XML情報</param>
    ''' <param name="LimitAryLst">入力制限配置リスト</param>
    ''' <param name="htItemLimit">入力制限用ハッシュテーブル</param>
    ''' <param name="paraCSVAry">入力データ</param>
    ''' <param name="paraDataCount">入力データカウント</param>
    ''' <param name="inputType">入力種別</param>
    ''' <returns>True=Normal,False=Error</returns>
    Public Function LimitItemCheck(ByVal inXml As clsInputXml, ByVal LimitAryLst As ArrayList, ByVal htItemLimit As Hashtable, _
                                   ByRef paraCSVAry() As String, ByVal paraDataCount As Integer, ByRef ErrList As ArrayList, _
                                   ByVal inputType As Integer) As Boolean
        Dim dataRow As DataRow = Nothing    '項目定義情報１行
        Dim strLimitKey As String   '入力制限キー
        Dim strValue As String      '入力される項目値
        Dim strMsg As String = String.Empty

        Try
            ' Walks the items in the same way as InputLimitCheck, but the XML definitions, column
            ' list, allowed-value table and error list all come from the caller. Only the first
            ' failing item is reported.
            For idx As Integer = 0 To LimitAryLst.Count - 1
                'CSV定義チェック
                strValue = paraCSVAry(CType(LimitAryLst(idx), Integer) - 1)
                If Not inXml.getColumnDataRow(dataRow, LimitAryLst(idx)) Then
                    Throw New Exception("入力制限処理にて該当の定義が見つかりませんでした")
                End If
                strLimitKey = inXml.getItemLimitKey(dataRow)
                '入力制限キーを取得

                '入力制限チェック
                If Not checkLimit(strLimitKey, strValue, htItemLimit) Then
                    '入力制限チェックでエラーの場合
                    strMsg = "入力制限エラー" & ControlChars.CrLf
                    ' The message header depends on inputType. Type 2 names the input data file
                    ' with no row number, type 0 names received data, and any other value names
                    ' the input data file. For 0 and the other values the row number is appended,
                    ' so type 0 at row 5 gives "受信データ 5行目".
                    Select Case inputType
                        Case 2  'バッチ
                            strMsg = strMsg & Space(5) & "入力データファイル "
                        Case Else
                            If inputType = 0 Then
                                strMsg = strMsg & Space(5) & "受信データ "
                            Else   'インライン
                                strMsg = strMsg & Space(5) & "入力データファイル "
                            End If
                            strMsg = strMsg & paraDataCount.ToString & "行目"
                    End Select
                    strMsg = strMsg & ControlChars.CrLf
                    strMsg = strMsg & Space(5) & "入力項目[" & inXml.getItemName(dataRow) & "]の入力値[" & strValue & "]は登録されていません" & ControlChars.CrLf
                    ' The advice line, asking the user to enter a registered value or register
                    ' this one, is added for every input type except 0.
                    If inputType <> 0 Then
                        strMsg = strMsg & Space(5) & "登録されている値を入力するか、[" & strValue & "]を登録してください"
                    End If
                    ErrList.Add(strMsg)
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            ' Every exception reaches the caller as a plain Exception carrying this function name
            ' and the original message. That includes the IT2InOutException that checkLimit throws
            ' for an unknown key.
            Throw New Exception("入力制限チェック処理にてエラー：共通関数[LimitItemCheck]" & ControlChars.CrLf & ex.Message)
        End Try

    End Function

    Private Function checkLimit(ByVal strLimitKey As String, ByVal strValue As String, ByVal htItemLimit As Hashtable) As Boolean
        Try
            ' With no table at all, every value passes. With a table, the key must be present, so
            ' a definition naming an unregistered key throws rather than failing the value.
            If Not IsNothing(htItemLimit) Then
                If Not htItemLimit.Contains(strLimitKey) Then
                    Throw New IT2InOutException("設定されていない入力制限キーが指定されました")
                End If

                Dim alTemp As New ArrayList
                ' Each table entry is a list of allowed values. ArrayList.Contains compares with
                ' Equals, so a string matches only exactly: case-sensitive, and a space-padded
                ' value does not match its trimmed form.
                alTemp = CType(htItemLimit(strLimitKey), ArrayList)

                ' Under chain mode 16001 and data ID "SHO", only the first 6 characters are
                ' looked up in the allowed list. A shorter value is looked up as it is.
                If info.CHAIN_MODE = 16001 AndAlso strDataID = "SHO" Then
                    ' info.CHAIN_MODE and strDataID are class state. For example, "ABCDEFGH" is
                    ' looked up as "ABCDEF".
                    Return alTemp.Contains(Strings.Left(strValue, 6))
                End If

                Return alTemp.Contains(strValue)
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '入力属性チェック 
    Private Function InputAttributeCheck(ByRef paraCSVAry() As String, ByVal paraDataCount As Integer) As Boolean
        Dim inputAttribute As Integer   '入力属性
        Dim csvNo As Integer        'CSV番号
        Dim inputData As String     '入力データ
        Dim intLength As Integer    '入力長さ
        Dim inputType As Integer    '入力種別
        Dim userUsed As Integer     '利用者使用可否

        Try
            Dim sEdit As New WeldeVio.ClsFuncStringEdit

            '項目数分、チェック処理を実施する
            For idx As Integer = 0 To ItemInfoDrAry.Length - 1
                inputType = ixml.getInputType(ItemInfoDrAry(idx))
                userUsed = ixml.getUserUsed(ItemInfoDrAry(idx))
                csvNo = ixml.getCSVno(ItemInfoDrAry(idx))

                ' An item with input type 1 is skipped, and the rest of the row is still
                ' checked, as in AttributeCheck.
                If inputType = 1 Then
                    Continue For
                End If

                ' Items whose user-used flag is 0 are not checked.
                If userUsed = 0 Then
                    Continue For
                End If

                inputAttribute = ixml.getItemAttribute(ItemInfoDrAry(idx))
                intLength = ixml.getItemMaxLength(ItemInfoDrAry(idx))

                '該当の入力データを取得
                inputData = paraCSVAry(csvNo - 1)

                ' A column holding Nothing, as opposed to an empty string, is only logged and
                ' skipped.
                If IsNothing(inputData) Then
                    log.DEBUG(csvNo.ToString & ":NULL")
                    Continue For
                End If

                Select Case inputAttribute
                    Case 1  '数値
                        If inputData <> String.Empty Then
                            ' After IsNumeric passes, each character is encoded on its own in
                            ' Shift-JIS, and any character taking more than one byte is rejected
                            ' as full-width.
                            If Not IsNumeric(inputData) Then
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "に数値以外の値が入力されました")
                                Return False
                            Else
                                Dim byteAry() As Byte
                                For i As Integer = 0 To inputData.Length - 1
                                    byteAry = Encoding.GetEncoding("Shift-JIS").GetBytes(inputData.Substring(i, 1))
                                    If byteAry.Length > 1 Then          '全角文字じゃないか
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "に全角文字が入力されました")
                                        Return False
                                    End If
                                Next

                                ' Digits are counted after the value is rounded to at most five
                                ' decimals and the leading zeros and decimal point are dropped.
                                ' For example, "007.50" becomes "7.5" then "75" (2 digits), and
                                ' "1.1234567" becomes "1.12346" then "112346" (6). A minus sign
                                ' stays in the string and counts toward the length.
                                inputData = Format(CType(inputData, Decimal), "##############0.#####").Replace(".", "")
                                If intLength < inputData.Length Then
                                    ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "が最大入力桁数を超えています。最大" & intLength & "桁です。")
                                    Return False
                                End If
                            End If
                        End If
                    ' As in the numeric and YYYYMMDD cases, an empty value is not checked.
                    Case 2  '日付（YYYY/MM/DD）
                        Try
                            ' Only whether CDate can convert the text under the current culture is
                            ' tested; the converted value is discarded.
                            If inputData = String.Empty Then Exit Try
                            Dim dtCheck As Date = CDate(inputData)
                        Catch ex As Exception
                            ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "の入力日付が正しくありません")
                            Return False
                        End Try
                    Case 9   '日付（YYYYMMDD）
                        If inputData <> String.Empty Then
                            If Not IsNumeric(inputData) Then
                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "の入力日付が正しくありません")
                                Return False
                            Else
                                ' A numeric value equal to zero, such as "0" or "00000000", is
                                ' treated as no date and passes without the length or date checks.
                                If CDbl(inputData) <> 0 Then
                                    Try
                                        ' Exactly eight characters are reshaped to YYYY/MM/DD for
                                        ' CDate; any other length fails as not being in YYYYMMDD
                                        ' form. For example, "12345678" becomes "1234/56/78",
                                        ' which CDate rejects, so the Catch reports an invalid
                                        ' date.
                                        If inputData.Length = 8 Then
                                            inputData = inputData.Substring(0, 4) + "/" + inputData.Substring(4, 2) + "/" + inputData.Substring(6, 2)
                                        Else
                                            ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "の入力形式が[YYYYMMDD]形式ではありません")
                                            Return False
                                        End If

                                        Dim byteAry() As Byte
                                        For i As Integer = 0 To inputData.Length - 1
                                            ' This full-width check runs on the reshaped string.
                                            ' The inserted slashes are single-byte, so only the
                                            ' original characters can fail it.
                                            byteAry = Encoding.GetEncoding("Shift-JIS").GetBytes(inputData.Substring(i, 1))
                                            If byteAry.Length > 1 Then          '全角文字じゃないか
                                                ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "に全角文字が入力されました")
                                                Return False
                                            End If
                                        Next

                                        '日付変換
                                        Dim dtCheck As Date = CDate(inputData)
                                    Catch ex As Exception
                                        ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "の入力日付が正しくありません")
                                        Return False
                                    End Try
                                End If
                            End If
                        End If
                    Case Else
                        ' Other attributes get only a length check, counted in characters
                        ' (String.Length) rather than bytes.
                        If intLength < inputData.Length Then
                            ErrAryLst.Add(paraDataCount.ToString & "行目:" & ixml.getItemName(ItemInfoDrAry(idx)) & "が最大文字数を超えています。最大" & intLength & "文字です。")
                            Return False
                        End If
                End Select
            Next
        Catch ex As Exception
            ' Any unexpected failure, such as a CSV number beyond the row or a Decimal overflow,
            ' is rethrown with the row number, message and stack trace.
            Throw New Exception(paraDataCount.ToString & "行目で想定外エラー" & ControlChars.CrLf & ex.Message & ex.StackTrace)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 入力されたデータの属性チェック処理
    ''' </summary>
    ''' <param name="inXml">入力項目定義XML</param>
    ''' <param name="ItemInfoDrAry">入力項目定義配列</param>
    ''' <param name="paraCSVAry">入力データ配列</param>
    ''' <param name="paraDataCount">入力データレコード件数</param>
    ''' <param name="inputType">入力種別</param>
    Public Function AttributeCheck(ByVal inXml As clsInputXml, ByVal ItemInfoDrAry() As DataRow, _
                                   ByRef paraCSVAry() As String, ByVal paraDataCount As Integer, ByRef ErrList As ArrayList, _
                                   ByVal inputType As Integer) As Boolean
        Dim inputAttribute As Integer   '入力属性
        Dim csvNo As Integer        'CSV番号
        Dim inputData As String     '入力データ
        Dim intLength As Integer    '入力長さ
        Dim userUsed As Integer     '利用者使用可否
        Dim itemInputType As Integer    '項目の入力種別
        Dim textType As String      '文字種別
        Dim chkString As String = String.Empty      '全角/半角
        Dim errMsg As String = String.Empty      'エラーメッセージ
        Dim wkMsg As String = String.Empty      'エラーメッセージ

        Try
            Dim sEdit As New WeldeVio.ClsFuncStringEdit

            ' The header is built once per row before the loop. A failing item appends its detail
            ' lines indented by five spaces, and the method returns at the first failure, so one
            ' message describes one item.
            errMsg = "入力値属性エラー" & ControlChars.CrLf
            ' Follows the same input-type rule as LimitItemCheck: type 2 gets no row number in the
            ' header.
            Select Case inputType
                Case 2  'バッチ
                    errMsg = errMsg & Space(5) & "入力データファイル "
                Case Else
                    If inputType = 0 Then
                        errMsg = errMsg & Space(5) & "受信データ "
                    Else 'インライン
                        errMsg = errMsg & Space(5) & "入力データファイル "
                    End If
                    errMsg = errMsg & paraDataCount.ToString & "行目"
            End Select

            errMsg = errMsg & ControlChars.CrLf
            '項目数分、チェック処理をする
            For idx As Integer = 0 To ItemInfoDrAry.Length - 1
                itemInputType = inXml.getInputType(ItemInfoDrAry(idx))
                userUsed = inXml.getUserUsed(ItemInfoDrAry(idx))
                csvNo = inXml.getCSVno(ItemInfoDrAry(idx))
                If itemInputType = 1 Then
                    Continue For
                End If
                If userUsed = 0 Then
                    Continue For
                End If
                inputAttribute = inXml.getItemAttribute(ItemInfoDrAry(idx))
                intLength = inXml.getItemMaxLength(ItemInfoDrAry(idx))
                '該当の入力データを取得
                inputData = paraCSVAry(csvNo - 1)
                ' A text type of "0" or "1" selects the full-width or half-width byte check in the
                ' text branch. Any other value, empty included, leaves only the length check.
                textType = inXml.getTextType(ItemInfoDrAry(idx))

                If IsNothing(inputData) Then
                    log.DEBUG(csvNo.ToString & ":NULL")
                    Continue For
                End If

                Select Case inputAttribute
                    Case 1  '数値
                        If inputData <> String.Empty Then
                            If Not IsNumeric(inputData) Then
                                errMsg = errMsg & Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]に数値以外の値が入力されています" & ControlChars.CrLf
                                errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                ' Throughout this method, advice lines are left out when the input
                                ' type is 0.
                                If inputType <> 0 Then
                                    errMsg = errMsg & Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は半角数値のみで入力してください"
                                End If
                                ErrList.Add(errMsg)
                                Return False
                            Else
                                Dim byteAry() As Byte
                                For i As Integer = 0 To inputData.Length - 1
                                    byteAry = Encoding.GetEncoding("Shift-JIS").GetBytes(inputData.Substring(i, 1))
                                    If byteAry.Length > 1 Then          '全角文字じゃないか
                                        errMsg = errMsg & Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]に全角の値が入力されています" & ControlChars.CrLf
                                        errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                        If inputType <> 0 Then
                                            errMsg = errMsg & Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は半角数値のみで入力してください"
                                        End If
                                        ErrList.Add(errMsg)
                                        Return False
                                    End If
                                Next

                                ' Digits are counted as in InputAttributeCheck, so "007.50" counts
                                ' as 2 digits and passes a maximum of 2.
                                inputData = Format(CType(inputData, Decimal), "##############0.#####").Replace(".", "")
                                If intLength < inputData.Length Then
                                    errMsg = errMsg & Space(5) & "数値項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]が最大入力桁数を超えています。最大" & intLength & "桁です。" & ControlChars.CrLf
                                    errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                    If inputType <> 0 Then
                                        errMsg = errMsg & Space(5) & intLength & "桁以内の半角数値を入力してください"
                                    End If
                                    ErrList.Add(errMsg)
                                    Return False
                                End If
                            End If
                        End If
                    Case 2  '日付（YYYY/MM/DD）
                        Try
                            If inputData = String.Empty Then Exit Try
                            Dim dtCheck As Date = CDate(inputData)
                        Catch ex As Exception
                            ' The date format of this case is left to CDate; an empty value is
                            ' not checked.
                            ErrList.Add(paraDataCount.ToString & "行目:" & inXml.getItemName(ItemInfoDrAry(idx)) & "の入力日付が正しくありません")
                            Return False
                        End Try
                    Case 9   '日付（YYYYMMDD）
                        If inputData <> String.Empty Then
                            If Not IsNumeric(inputData) Then
                                errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]の入力形式が[YYYYMMDD]形式ではありません" & ControlChars.CrLf
                                errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                If inputType <> 0 Then
                                    errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は[YYYYMMDD]（半角数値）形式で入力してください"
                                End If
                                ErrList.Add(errMsg)
                                Return False
                            Else
                                ' A numeric zero such as "00000000" means no date and skips every
                                ' further date check.
                                If CDbl(inputData) <> 0 Then

                                    Try
                                        If inputData.Length = 8 Then
                                            ' Only eight-character values are reshaped to
                                            ' YYYY/MM/DD; any other length is reported as not
                                            ' being in YYYYMMDD form.
                                            inputData = inputData.Substring(0, 4) + "/" + inputData.Substring(4, 2) + "/" + inputData.Substring(6, 2)
                                        Else
                                            errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]の入力形式が[YYYYMMDD]形式ではありません" & ControlChars.CrLf
                                            errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                            If inputType <> 0 Then
                                                errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は[YYYYMMDD]（半角数値）形式で入力してください"
                                            End If
                                            ErrList.Add(errMsg)
                                            Return False
                                        End If

                                        Dim byteAry() As Byte
                                        For i As Integer = 0 To inputData.Length - 1
                                            byteAry = Encoding.GetEncoding("Shift-JIS").GetBytes(inputData.Substring(i, 1))
                                            If byteAry.Length > 1 Then          '全角文字じゃないか
                                                errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]に全角の値が入力されています" & ControlChars.CrLf
                                                errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                                If inputType <> 0 Then
                                                    errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は半角数値のみで入力してください"
                                                End If
                                                ErrList.Add(errMsg)
                                                Return False
                                            End If
                                        Next

                                        '日付変換
                                        Dim dtCheck As Date = CDate(inputData)
                                    Catch ex As Exception
                                        ' A CDate failure on the reshaped value, such as
                                        ' "1234/56/78", is reported as not being in YYYYMMDD form
                                        ' rather than as an invalid date.
                                        errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]の入力形式が[YYYYMMDD]形式ではありません" & ControlChars.CrLf
                                        errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                        If inputType <> 0 Then
                                            errMsg = errMsg & Space(5) & "日付項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は[YYYYMMDD]（半角数値）形式で入力してください"
                                        End If
                                        ErrList.Add(errMsg)
                                        Return False
                                    End Try
                                End If
                            End If
                        End If
                    Case Else
                        ' chkString only supplies the wording of the advice line in the length
                        ' message.
                        If textType = "0" Then
                            chkString = "全角の"
                        ElseIf textType = "1" Then
                            chkString = "半角の"
                        End If
                        ' Length is compared in characters before any width check, so a value that
                        ' is both too long and the wrong width is reported only as too long.
                        If intLength < inputData.Length Then
                            errMsg = errMsg & Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]が最大入力文字数を超えています。最大" & intLength & "文字です。" & ControlChars.CrLf
                            errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                            If inputType <> 0 Then
                                errMsg = errMsg & Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は" & intLength & "文字以内の" & chkString & "値を入力してください"
                            End If
                            ErrList.Add(errMsg)
                            Return False
                        Else
                            Dim byteAry() As Byte
                            Dim dataCheck As Integer = 0
                            'textTypeが設定されていない時=文字項目として定義されていない
                            If textType = String.Empty Then
                                Exit Select
                            End If

                            ' The width checks compare the Shift-JIS byte count with the character
                            ' count. Full-width needs two bytes per character, so "ＡＢ" (4 bytes, 2
                            ' characters) passes and "ＡB" (3 bytes) fails. Half-width needs one
                            ' byte per character, so half-width katakana passes as half-width.
                            If textType = "0" Then
                                '全角項目なのに半角文字が来てないか（バイト数で確認）
                                dataCheck = Len(inputData) * 2
                                byteAry = Encoding.GetEncoding("Shift-JIS").GetBytes(inputData)
                                If dataCheck <> byteAry.Length Then
                                    errMsg = errMsg & Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]に半角文字（または半角スペース）が入力されています" & ControlChars.CrLf
                                    errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                    If inputType <> 0 Then
                                        errMsg = errMsg & Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は全角文字のみを入力してください"
                                    End If
                                    ErrList.Add(errMsg)
                                    Return False
                                End If
                            ElseIf textType = "1" Then
                                '半角項目なのに全角文字が来ていないか（バイト数で確認）
                                dataCheck = Len(inputData)
                                byteAry = Encoding.GetEncoding("Shift-JIS").GetBytes(inputData)
                                If dataCheck <> byteAry.Length Then
                                    errMsg = errMsg & Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]に全角文字（または全角スペース）が入力されています" & ControlChars.CrLf
                                    errMsg = errMsg & Space(5) & "入力値：[" & paraCSVAry(csvNo - 1) & "]" & ControlChars.CrLf
                                    If inputType <> 0 Then
                                        errMsg = errMsg & Space(5) & "文字項目[" & inXml.getItemName(ItemInfoDrAry(idx)) & "]は半角文字のみを入力してください"
                                    End If
                                    ErrList.Add(errMsg)
                                    Return False
                                End If
                            End If
                        End If
                End Select
            Next
        Catch ex As Exception
            ' Any unexpected failure is rethrown with the row number, message and stack trace, as
            ' in InputAttributeCheck.
            Throw New Exception(paraDataCount.ToString & "行目で想定外エラー" & ControlChars.CrLf & ex.Message & ex.StackTrace)
        End Try

        Return True
    End Function

    Public Function SetInsertCSVCount() As Integer

        Dim sr As StreamReader = Nothing
        Try
            ' Counts the lines of strInputFile that are not blank after trimming, adding them to
            ' the field InsertCSVCount without resetting it first.
            sr = New StreamReader(strInputFile, Encoding.GetEncoding("Shift_JIS"))

            ' The Do...Loop Until form reads one line before testing Peek, so an empty file still
            ' makes one ReadLine call. That call returns Nothing, and Trim(Nothing) gives an empty
            ' string, so nothing is counted.
            Do
                If Trim(sr.ReadLine) <> String.Empty Then
                    InsertCSVCount += 1
                End If
            Loop Until sr.Peek < 0
        Catch ex As Exception
            Throw ex
        Finally
            ' Closing in Finally releases the file even when a read throws.
            If Not sr Is Nothing Then
                sr.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' バッチは、入力データ→MEM転送処理
    ''' </summary>
    Private Sub OnlineFlatCsv2MemCSV()
        Dim sr As StreamReader = Nothing
        Try
            Dim oneLine As String
            Dim wkAry() As String
            Dim uCom As New clsCommonFunc

            ' MemCsv is replaced on every call, so rows from an earlier call are dropped.
            ' inputDataCount is not reset here, so row numbers in messages continue from its value
            ' on entry.
            MemCsv = New ArrayList
            sr = New StreamReader(strInputFile, Encoding.GetEncoding("Shift_JIS"))
            Do
                oneLine = ""
                ' A fresh array for each line keeps every row already added to MemCsv a separate
                ' object from the one the next split fills.
                ReDim wkAry(0)

                oneLine = sr.ReadLine

                If Trim(oneLine) <> String.Empty Then
                    ' CSV2StrAry also receives strChainCode and strXmlDir. A False result is
                    ' treated as an unexpected split failure, not as a data error.
                    If Not uCom.CSV2StrAry(oneLine, wkAry, strChainCode, strXmlDir) Then
                        Throw New Exception(inputDataCount.ToString & "行目処理にて、想定外エラーが発生しました。[CSV分割エラー]")
                    End If

                    ' The split row must have exactly getCsvInfoLength items; too few or too many
                    ' is a data error reported with both counts.
                    If wkAry.Length < ixml.getCsvInfoLength Then
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が足りません。データ項目数=" & ixml.getCsvInfoLength & "個　入力ファイルデータ項目数=" & wkAry.Length & "個")
                    ElseIf wkAry.Length > ixml.getCsvInfoLength Then
                        Throw New IT2InOutException(inputDataCount.ToString & "行目のデータは項目数が多すぎます。データ項目数=" & ixml.getCsvInfoLength & "個　入力ファイルデータ項目数=" & wkAry.Length & "個")
                    End If

                    ' Each stored element is a String() row. inputDataCount advances only here, so
                    ' blank lines are skipped without moving the row number.
                    MemCsv.Add(wkAry)
                    inputDataCount += 1
                End If
            Loop Until sr.Peek < 0

        Catch ex As IT2InOutSystemException
            ' A system exception is logged and rethrown as a plain Exception that also carries its
            ' inner exception's message and stack trace.
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)
            Throw New Exception("システムエラー" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ControlChars.CrLf & ex.InnerException.Message & ControlChars.CrLf & ex.InnerException.StackTrace)

        Catch ex As IT2InOutException
            ' Data errors such as the item-count mismatch are rethrown as they are, so callers can
            ' still tell them apart by type. This clause must stay above the general Exception
            ' clause, because the first matching Catch wins.
            Throw ex
        Catch ex As Exception
            ' Any other failure, including a split failure, is logged and wrapped as unexpected.
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.Message)
            log.DEBUG("[Exception!!][OnlineFlatCsv2MemCSV]" & ex.StackTrace)
            Throw New Exception("想定外エラー：OnlineFlatCsv2MemCSV:" & ex.Message & ControlChars.CrLf & ex.StackTrace)
        Finally
            ' Closing in Finally releases the file on success and on every error path above.
            If Not sr Is Nothing Then
                sr.Close()
            End If
        End Try
    End Sub

End Class

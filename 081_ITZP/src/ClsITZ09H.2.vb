' Builds one fixed-length text record from a DataRow by placing each configured column at its own
' start position, taking the columns in aryCol index order. For each structCol entry, ConvData
' pads the growing record up to the column's intPos and inserts strIDENT when the layout first
' passes intIDTPOS. It then formats the value according to the column's .NET data type, its
' strType code and its strFormat code. An exception in one column is caught for that column alone,
' and a fallback from strStatic or the current date or time fills the same slot. The finished
' record is padded to intRecLen and returned through otStr.
Partial Public Class ClsITZ09H

#Region "定数宣言"

#End Region

    ''' <summary>
    ''' Returns True with the record in otStr. Returns False when inRow is Nothing, or when a
    ''' numeric column holds non-numeric text and its default is not "0". NowStr is computed once
    ''' per call, so every fallback based on the current date uses the same day. LTIME and STIME
    ''' read the clock again each time.
    ''' </summary>
    Public Function ConvData(ByVal inRow As DataRow, ByRef otStr As String) As Boolean

        Dim intLen As Integer
        Dim temp8 As String
        Dim i As Integer
        Dim NowStr As String
        Dim parchar As String
        Dim tmpStr As String
        Dim tmp As Double
        Dim strLen As String
        Dim strDEC As String
        Dim strUK As String
        Dim dtmTmp As DateTime
        Dim intPos As Integer
        Dim objCol As structCol
        Dim objTable As DataTable

        NowStr = Now.ToString()
        ' When the year formats to fewer than four digits, the yyMMdd date is converted with
        ' ITZ09B.GetSeireki, using the first table of ITZ09E.p_dsiTeranConf, and then passed to
        ' EditDateSrash with the time appended. This way NowStr stays a string that CDate can
        ' parse later.
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            '昭和の場合(DBは和暦)・・・DBアクセスしなければならない
            NowStr = ITZ09B.EditDateSrash(ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            NowStr = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        ' tmpStr accumulates the record and must start empty, because both the ID check and the
        ' padding measure its current length.
        tmpStr = String.Empty
        'データローの存在チェック
        If IsNothing(inRow) Then
            ' Returns before otStr is cleared, so for a missing row the caller's otStr is left
            ' unchanged and a message box is shown.
            MsgBox("パラメータエラー")
            Return False
        End If

        ' The row's own table is used to look up each bound column's data type, and that type
        ' selects the formatting branch below.
        objTable = inRow.Table

        '全テーブル情報初期化
        otStr = String.Empty

        ' The counter is 1-based and GetByIndex is 0-based, so i - 1 walks every entry exactly
        ' once. Each column pads to its own intPos before its text is appended.
        For i = 1 To aryCol.Count

            Dim objTemp As Object
            objTemp = aryCol.GetByIndex(i - 1)
            objCol = CType(objTemp, structCol)

            ' The Try covers one column only. An exception skips the rest of that column's branch
            ' but keeps the padding already added, so the Catch fallback lands at the same start
            ' position.
            Try

                ' intLen is the slot width and intPos is the 1-based start, since the record is
                ' padded to intPos - 1 before the value is appended.
                intLen = objCol.intLen
                intPos = objCol.intPos

                ''ＩＤチェック
                If intPos > intIDTPOS And (ITZ09A.LenB(tmpStr) + 1) <= intIDTPOS Then
                    ' Runs when this column starts after intIDTPOS but the record has not reached
                    ' it yet. Example: intIDTPOS 11, intIDTLEN 4, record length 6 and next intPos
                    ' 20 pad the record to 10, place the ID at 11 to 14, then pad to 19. Once the
                    ' length reaches intIDTPOS the test fails, so later columns skip it. If no
                    ' column starts after intIDTPOS, no ID is written.
                    tmpStr = ITZ09A.RPadB(tmpStr, (intIDTPOS - 1))
                    '呼ばれる毎にＩＤを追加するように
                    tmpStr = tmpStr & ITZ09A.RPadB(strIDENT, intIDTLEN)
                End If

                '開始位置までの連結
                tmpStr = ITZ09A.RPadB(tmpStr, (intPos - 1))

                ' Dispatches on the column's .NET type name: String, DateTime and Double have
                ' their own branches, and other types such as Integer or Decimal take Case Else. A
                ' bound name missing from the table makes Columns return Nothing, which throws and
                ' leads to the Catch fallback.
                Select Case objTable.Columns(objCol.strBindCol).DataType.ToString()

                    ' A null X column with a configured default takes the default. CStr throws on
                    ' any other DBNull value, so such a null never reaches the checks below. It
                    ' jumps to the Catch block, where strStatic or the current date supplies the
                    ' value.
                    Case "System.String"

                        '文字列 設定
                        If IsDBNull(inRow(objCol.strBindCol)) And objCol.strType = "X" And Not IsNothing(objCol.strDefault) Then
                            ' An empty-string default is not Nothing, so it is used too and
                            ' produces a blank, padded slot.
                            temp8 = objCol.strDefault
                        Else
                            temp8 = CStr(inRow(objCol.strBindCol))
                        End If

                        '長さフォーマット設定
                        Select Case objCol.strType

                            ' X text passes through unchanged here, and its width is fixed by the
                            ' shared pad-and-cut step after this Select.
                            Case "X" 'DATA設定ファイル入力値を変換
                                If IsDBNull(temp8) Then '入力値がNothingであれば
                                    If Not IsDBNull(objCol.strDefault) Then  'Default値がNothingでなければ
                                        '*ＤＢ入力処理担当デフォルト設定処理
                                        temp8 = objCol.strDefault
                                    End If
                                End If

                            ' Kanji text is padded with full-width spaces to 100 characters and
                            ' then cut to intLen, so short values are filled with full-width
                            ' rather than ASCII spaces. Both branches do the same.
                            Case "N" '------------------- 漢字 -------------------
                                If (IsDBNull(Trim(temp8))) Then
                                    'データがない場合
                                    temp8 = temp8.PadRight(100, CType("　", Char))
                                    temp8 = ITZ09A.LeftB(temp8, objCol.intLen)

                                Else
                                    'データがある場合
                                    temp8 = temp8.PadRight(100, CType("　", Char))
                                    '長さチェック MCK00053
                                    temp8 = ITZ09A.LeftB(temp8, objCol.intLen)

                                End If

                            ' Blank or whitespace-only text becomes intLen zeros, at most 20
                            ' because that is the literal's length. Other text is zero-filled on
                            ' the left, so "42" with intLen 5 gives "00042". Longer text is cut by
                            ' the shared step, which keeps its left part.
                            Case "9" '------------------- 符号無数値 -------------------
                                If (IsDBNull(Trim(temp8))) Then
                                    'データがない場合はデフォルトをセットする
                                    temp8 = Left("00000000000000000000", objCol.intLen)
                                Else
                                    If Trim(temp8) = String.Empty Then
                                        'データがない場合はデフォルトをセットする
                                        temp8 = Left("00000000000000000000", objCol.intLen)
                                    Else
                                        temp8 = temp8.PadLeft(objCol.intLen, CType("0", Char))
                                    End If
                                End If

                            ' The digits are padded to intLen - 1 and "+" is put in front without
                            ' looking at the text, so "42" with intLen 5 gives "+0042". Blank text
                            ' gives "+" followed by zeros.
                            Case "S9" '------------------- 先頭符号付数値 -------------------
                                If (IsDBNull(Trim(temp8))) Then
                                    'データがない場合はデフォルトをセットする 
                                    temp8 = Left("+0000000000000000000", objCol.intLen)
                                Else
                                    If Trim(temp8) = String.Empty Then
                                        'データがない場合はデフォルトをセットする
                                        temp8 = Left("+0000000000000000000", objCol.intLen)
                                    Else
                                        'データがある場合  ---
                                        '符号の取得
                                        temp8 = temp8.PadLeft(objCol.intLen - 1, CType("0", Char))
                                        temp8 = "+" & temp8
                                    End If
                                End If

                            ' Works like S9 with the "+" at the end, so "42" with intLen 5 gives
                            ' "0042+". Blank text takes the last intLen characters of the literal,
                            ' which are zeros ending in "+".
                            Case "9S" '------------------- 後続符号付数値 -------------------
                                If (IsDBNull(Trim(temp8))) Then
                                    'データがない場合はデフォルトをセットする  
                                    temp8 = Right("0000000000000000000+", objCol.intLen)
                                Else
                                    If Trim(temp8) = String.Empty Then
                                        'データがない場合はデフォルトをセットする
                                        temp8 = Right("0000000000000000000+", objCol.intLen)
                                    Else
                                        'データがある場合  ---
                                        '符号の取得
                                        temp8 = temp8.PadLeft(objCol.intLen - 1, CType("0", Char))
                                        temp8 = temp8 & "+"
                                    End If
                                End If

                            ' Unlike S9, the digits are padded to the full intLen and then handed
                            ' with a "+" to ConvS9toS9E. Blank text gets the S9 default without
                            ' conversion.
                            Case "S9E" '------------------- 符号付数値スタックド・セパレート -------------------
                                If (IsDBNull(Trim(temp8))) Then
                                    'データがない場合はデフォルトをセットする
                                    temp8 = Left("+0000000000000000000", objCol.intLen)
                                Else
                                    If Trim(temp8) = String.Empty Then
                                        'データがない場合はデフォルトをセットする
                                        temp8 = Left("+0000000000000000000", objCol.intLen)
                                    Else
                                        'データがある場合
                                        temp8 = temp8.PadLeft(objCol.intLen, CType("0", Char))
                                        temp8 = ConvS9toS9E("+", temp8)
                                    End If
                                End If

                        End Select
                        ' Each String-typed value is padded on the right and then cut, so the slot
                        ' is exactly intLen wide as measured by the ITZ09A helpers.
                        tmpStr = tmpStr & ITZ09A.LeftB(ITZ09A.RPadB(temp8, intLen), intLen)

                    ' A null value takes the current date or time in the column's strFormat, and a
                    ' value present is formatted from the row. WYMD converts a yyyyMMdd date
                    ' through ITZ09B.GetWareki with the first configuration table.
                    Case "System.DateTime"

                        '日付時間型 設定

                        If IsDBNull(inRow(objCol.strBindCol)) Then

                            Select Case objCol.strFormat

                                Case "LYMD" '------------------- 日付関連（カレント）　長形式YYYYMMDD -------------------
                                    temp8 = Format(CDate(NowStr), "yyyyMMdd")

                                Case "SYMD" '------------------- 日付関連（カレント）　短形式YYMMDD -------------------
                                    temp8 = Format(CDate(NowStr), "yyMMdd")

                                Case "LTIME" '------------------- 時刻関連（カレント)　長形式HHMMSS -------------------
                                    temp8 = Format(Now, "HHmmss")

                                Case "STIME" '------------------- 時刻関連（カレント)　短形式HHMM -------------------
                                    temp8 = Format(Now, "HHmm")

                                Case "WYMD" '------------------- 日付関連（カレント）　和暦YYMMDD -------------------
                                    temp8 = ITZ09B.GetWareki(Format(CDate(NowStr), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))

                                Case Else
                                    '------------------- その他 -------------------
                                    '日付時間文字列を取得する
                                    temp8 = Format(CDate(NowStr), "yyyyMMdd")
                            End Select

                        Else
                            ' Format receives the DateTime boxed in the row, so the patterns apply
                            ' to the stored value. Any strFormat not listed gives yyyyMMdd.
                            Select Case objCol.strFormat

                                Case "LYMD" '------------------- 日付関連（カレント）　長形式YYYYMMDD -------------------
                                    temp8 = Format(inRow(objCol.strBindCol), "yyyyMMdd")

                                Case "SYMD" '------------------- 日付関連（カレント）　短形式YYMMDD -------------------
                                    temp8 = Format(inRow(objCol.strBindCol), "yyMMdd")

                                Case "LTIME" '------------------- 時刻関連（カレント)　長形式HHMMSS -------------------
                                    temp8 = Format(inRow(objCol.strBindCol), "HHmmss")

                                Case "STIME" '------------------- 時刻関連（カレント)　短形式HHMM -------------------
                                    temp8 = Format(inRow(objCol.strBindCol), "HHmm")

                                Case "WYMD" '------------------- 日付関連（カレント）　和暦YYMMDD -------------------
                                    temp8 = ITZ09B.GetWareki(Format(inRow(objCol.strBindCol), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))

                                Case Else
                                    '------------------- その他 -------------------
                                    '日付時間文字列を取得する
                                    temp8 = Format(inRow(objCol.strBindCol), "yyyyMMdd")

                            End Select
                        End If

                        '長さフォーマット設定
                        If objCol.strType = "X" Or objCol.strType = "N" Then
                            ' X and N slots are padded on the right to intLen.
                            temp8 = ITZ09A.RPadB(temp8, intLen)
                        Else
                            ' Other types are filled from the left: 14 zeros are prefixed and the
                            ' rightmost intLen characters are kept. For example, an 8-digit date
                            ' in a 10-wide column of type 9 becomes two zeros followed by the 8
                            ' digits.
                            temp8 = "00000000000000" & temp8
                            temp8 = ITZ09A.RightB(temp8, intLen)
                        End If

                        tmpStr = tmpStr & temp8

                    Case "System.Double"

                        'Double型 設定

                        '文字列 設定
                        temp8 = CStr(inRow(objCol.strBindCol))
                        ' CStr throws on DBNull, which sends a null Double to the Catch.
                        ' Non-numeric text is accepted only when the default trims to "0". Any
                        ' other default ends the whole call with False, and otStr stays empty
                        ' because it was cleared before the loop.
                        If IsNumeric(temp8) Then
                            tmp = CDbl(temp8)
                        Else
                            Select Case Trim(objCol.strDefault)  'デフォルト値
                                Case "0"
                                    tmp = 0
                                Case Else
                                    Return False
                            End Select
                        End If

                        ' strLen becomes a Format pattern of zeros for the integer digits: intLen
                        ' minus intDecimal, and one fewer for the sign position of S9 and 9S.
                        ' Other types keep all 14 zeros. A negative length makes Left throw, which
                        ' leads to the Catch fallback.
                        strLen = "00000000000000"

                        '長さのフォーマットをセット
                        Select Case objCol.strType
                            Case "9"
                                strLen = Left(strLen, (objCol.intLen - objCol.intDecimal))
                            Case "S9"
                                strLen = Left(strLen, (objCol.intLen - objCol.intDecimal - 1))
                            Case "9S"
                                strLen = Left(strLen, (objCol.intLen - objCol.intDecimal - 1))
                            Case "S9E"
                                strLen = Left(strLen, (objCol.intLen - objCol.intDecimal))
                        End Select


                        '小数点以下の設定を取得
                        If objCol.intDecimal <> 0 Then
                            strDEC = "00000000000000"
                            strDEC = Left(strDEC, objCol.intDecimal)
                            strDEC = "." & strDEC
                        Else
                            strDEC = ""
                        End If

                        '記号を取らないとき
                        Select Case objCol.strFormat
                            Case "X", "N"
                                'OK
                            Case Else
                                'NG
                                strLen = strLen & strDEC 'A-文字タイプの場合は個別に設定する形で。
                                temp8 = Format(Math.Abs(tmp), strLen)
                        End Select

                        '符号位置を設定
                        Select Case objCol.strType
                            ' Example: S9, intLen 7, intDecimal 2, value -12.5. The pattern
                            ' "0000.00" gives "0012.50", the sign gives "-0012.50", and removing
                            ' the point leaves "-001250", exactly 7 characters.
                            Case "S9"
                                If tmp < 0 Then
                                    temp8 = "-" & temp8
                                Else
                                    temp8 = "+" & temp8
                                End If
                            Case "9S"
                                If tmp < 0 Then
                                    temp8 = temp8 & "-"
                                Else
                                    temp8 = temp8 & "+"
                                End If
                        End Select

                        '数値の場合は小数点を消しておく。
                        temp8 = temp8.Replace(".", Nothing)

                        '全体の長さ分を切り取る。
                        temp8 = Right(temp8, objCol.intLen)

                        '符号位置を設定
                        Select Case objCol.strType
                            ' Right has already kept only the last intLen characters, so any
                            ' leading digits beyond the slot are gone. S9E gets its sign only
                            ' after that cut, so ConvS9toS9E receives exactly intLen digits.
                            Case "S9E"
                                If tmp < 0 Then
                                    temp8 = ConvS9toS9E("-", temp8)
                                Else
                                    temp8 = ConvS9toS9E("+", temp8)
                                End If
                        End Select
                        ' Double results skip the shared pad-and-cut step, so their width comes
                        ' from the Right cut above.
                        tmpStr = tmpStr & temp8
                    ' Other column types follow the Double parse rules but use no decimal places.
                    ' A null still throws in CStr and goes to the Catch.
                    Case Else
                        '文字列 設定
                        temp8 = CStr(inRow(objCol.strBindCol))
                        If IsNumeric(temp8) Then
                            tmp = CDbl(temp8)
                        Else
                            Select Case Trim(objCol.strDefault)  'デフォルト値
                                Case "0"
                                    tmp = 0
                                Case Else
                                    Return False
                            End Select
                        End If


                        ' strLen sets the number of zero digits by strType, and strUK holds intLen
                        ' - 1 spaces, at most 10, for use only with X.
                        strLen = "00000000000000"
                        strUK = Space(10)
                        '長さのフォーマットをセット
                        Select Case objCol.strType
                            Case "9"
                                strLen = Left(strLen, (objCol.intLen))
                            Case "S9"
                                strLen = Left(strLen, (objCol.intLen - 1))
                            Case "9S"
                                strLen = Left(strLen, (objCol.intLen - 1))
                            Case "S9E"
                                strLen = Left(strLen, (objCol.intLen))
                            Case "X"
                                strUK = Left(strUK, (objCol.intLen - 1))
                        End Select

                        ' Non-X types format the absolute value with whole digits, so the pattern
                        ' rounds away any fraction. N keeps the full 14-digit pattern.
                        If objCol.strType <> "X" Then
                            '記号を取らないとき
                            temp8 = Format(Math.Abs(tmp), strLen)
                        Else
                            ' An X value of exactly "0" becomes intLen - 1 spaces, so a zero shows
                            ' as blank. Other X text is appended as it is.
                            If temp8 = "0" Then temp8 = strUK
                        End If

                        ' strFormat here takes part of the formatted number as a date or time.
                        ' LYMD keeps the first 8 characters, SYMD skips 2 and keeps 6 (yyyyMMdd
                        ' becomes yyMMdd), LTIME and STIME keep the first 6 and 4, and WYMD
                        ' converts the first 8 through GetWareki.
                        Select Case objCol.strFormat
                            Case "LYMD" '日付関連（カレント）　長形式YYYYMMDD
                                temp8 = ITZ09A.LeftB(temp8, 8)
                            Case "SYMD" '日付関連（カレント）　短形式YYMMDD
                                temp8 = ITZ09A.MidB(temp8, 3, 6)
                            Case "LTIME" '時刻関連（カレント)　長形式HHMMSS
                                temp8 = ITZ09A.LeftB(temp8, 6)
                            Case "STIME" '時刻関連（カレント)　短形式HHMM
                                temp8 = ITZ09A.LeftB(temp8, 4)
                            Case "WYMD" '日付関連（カレント）　和暦YYMMDD
                                temp8 = ITZ09B.GetWareki(ITZ09A.LeftB(temp8, 8), ITZ09E.p_dsiTeranConf.Tables(0))
                        End Select

                        ' The sign is added after the digits are fixed, so S9 and 9S come out
                        ' intLen wide only when the value fits in intLen - 1 digits. This branch
                        ' has no final cut.
                        Select Case objCol.strType
                            Case "S9"
                                '符号位置を設定
                                If tmp < 0 Then
                                    temp8 = "-" & temp8
                                Else
                                    temp8 = "+" & temp8
                                End If
                            Case "9S"
                                If tmp < 0 Then
                                    temp8 = temp8 & "-"
                                Else
                                    temp8 = temp8 & "+"
                                End If

                            Case "S9E"
                                '符号位置を設定
                                If tmp < 0 Then
                                    temp8 = ConvS9toS9E("-", temp8)
                                Else
                                    temp8 = ConvS9toS9E("+", temp8)
                                End If
                        End Select

                        tmpStr = tmpStr & temp8

                End Select


            Catch ex As Exception
                '例外が発生した時の処理
                '例外であるExceptionオブジェクトはexに代入される
                temp8 = ""
                ' parchar defaults to "+" for signed fallbacks that have no static value.
                parchar = "+"

                ' With no strFormat, strStatic supplies the value according to strType. In VB,
                ' Nothing compares equal to "", so a missing strStatic leaves temp8 empty and the
                ' slot is filled only with spaces or zeros. S9E and unlisted types also stay empty
                ' here.
                Select Case objCol.strFormat

                    Case String.Empty '------------------- なし -------------------

                        Select Case objCol.strType
                            Case "X" 'データ設定ファイル引数値(デフォルト値)
                                If objCol.strStatic <> String.Empty Then temp8 = objCol.strStatic
                                temp8 = temp8.PadRight(100)
                                temp8 = ITZ09A.LeftB(temp8, objCol.intLen)
                            Case "N" '------------------- 漢字 -------------------
                                If objCol.strStatic <> String.Empty Then temp8 = objCol.strStatic
                                temp8 = temp8.PadRight(100, CType("　", Char))
                                temp8 = ITZ09A.LeftB(temp8, objCol.intLen)

                            ' Numbers are zero-filled on the left and the rightmost intLen
                            ' characters are kept, so "42" with intLen 5 gives "00042".
                            Case "9" '------------------- 数値 -------------------
                                If objCol.strStatic <> String.Empty Then temp8 = objCol.strStatic
                                temp8 = temp8.PadLeft(100, CType("0", Char))
                                temp8 = ITZ09A.RightB(temp8, objCol.intLen)

                            Case "S9" '------------------- 先頭符号付数値 -------------------
                                ' The first character of strStatic becomes the sign, placed in
                                ' front of intLen - 1 right-aligned, zero-filled characters.
                                If objCol.strStatic <> String.Empty Then
                                    temp8 = ITZ09A.MidB(objCol.strStatic, 2, 0)
                                    parchar = ITZ09A.LeftB(objCol.strStatic, 1)
                                End If
                                temp8 = temp8.PadLeft(100, CType("0", Char))
                                temp8 = parchar + ITZ09A.RightB(temp8, objCol.intLen - 1)

                            Case "9S" '------------------- 後続符号付数値 -------------------
                                ' The last character of strStatic is taken as the sign and the
                                ' characters before it as the digits, so "12-" with intLen 5 gives
                                ' "0012-".
                                If objCol.strStatic <> String.Empty Then
                                    temp8 = ITZ09A.MidB(objCol.strStatic, 1, ITZ09A.LenB(objCol.strStatic) - 1)
                                    parchar = ITZ09A.RightB(objCol.strStatic, 1)
                                End If
                                temp8 = temp8.PadLeft(100, CType("0", Char)) + parchar
                                temp8 = ITZ09A.RightB(temp8, objCol.intLen)

                        End Select

                    ' Date and time formats ignore strStatic and use the current moment, as a null
                    ' DateTime column does. A format not listed here leaves temp8 empty before the
                    ' width step.
                    Case "LYMD" '------------------- 日付関連（カレント）　長形式YYYYMMDD -------------------
                        temp8 = Format(CDate(NowStr), "yyyyMMdd")

                    Case "SYMD" '------------------- 日付関連（カレント）　短形式YYMMDD -------------------
                        temp8 = Format(CDate(NowStr), "yyMMdd")

                    Case "LTIME" '------------------- 時刻関連（カレント)　長形式HHMMSS -------------------
                        temp8 = Format(Now, "HHmmss")

                    Case "STIME" '------------------- 時刻関連（カレント)　短形式HHMM -------------------
                        temp8 = Format(Now, "HHmm")

                    Case "WYMD" '------------------- 日付関連（カレント）　和暦YYMMDD -------------------
                        temp8 = ITZ09B.GetWareki(Format(CDate(NowStr), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))

                    Case Else
                        '------------------- その他 -------------------
                End Select

                ' Sets the fallback width: X and N are padded on the right, and all other types
                ' get 14 zeros in front with the rightmost intLen characters kept, so an empty
                ' fallback turns into zeros.
                Select Case objCol.strType
                    Case "X", "N" 'X,Nの場合は数値をつめる
                        temp8 = ITZ09A.RPadB(temp8, intLen)
                    Case Else
                        temp8 = "00000000000000" & temp8
                        temp8 = ITZ09A.RightB(temp8, intLen)
                End Select
                tmpStr = tmpStr & temp8


            End Try

        Next


        '全体長さ設定
        tmpStr = ITZ09A.RPadB(tmpStr, intRecLen)
        ' otStr is set only here, after every column has either produced a value or fallen back,
        ' with the record padded to intRecLen.
        otStr = tmpStr


        Return True

    End Function

End Class

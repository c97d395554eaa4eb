' Provides shared text helpers for fixed-length and CSV data exchange, with byte-based string
' operations that count length in Shift_JIS bytes rather than characters. LenB, LeftB, MidB and
' RightB underpin RPadB, ByteInsert and the fixed-record readers. FixedFile2StringAry splits a
' Shift_JIS file into records. setFixed2DrColumn or setFixed2String then slice each record into
' typed fields by byte offset. On the CSV side, CSV2StrAry splits a line while respecting
' double-quoted items, and StrAry2CSV, Col2CsvCol and CsvCol build output columns and rows.
Imports WeldeVio.ClsFuncDataSet
Imports System.IO

Public Class clsCommonFunc
    Private Const DBLQUOT As String = """"
    Private Const SGLQUOT As String = "'"
    Private Const COMMA As String = ","
    '＜v0.02_change_start＞
    ''' <summary>
    ''' "NoCamma.xml"
    ''' </summary>
    Private Const c_NOCOMMA = "NoCamma.xml"
    '＜v0.02_change_end＞
    ''' <summary>
    ''' 値をダブルクウォーテーションで囲う
    ''' </summary>
    ''' <remarks>基本的にはCSVデータの列をComma区切りにサニタイズするためのもの</remarks>
    Public Function Col2CsvCol(ByVal strValue As String) As String
        ' The value goes between the quotes unaltered, so any double quote already inside it is
        ' not doubled.
        Return DBLQUOT & strValue & DBLQUOT
    End Function
    ''' <summary>
    ''' 配列をCSV行に変換するメソッド
    ''' </summary>
    ''' <remarks>第2列以降の要素をComma区切りで連結する。値が無い場合は空文字を返す</remarks>
    Public Function StrAry2CSV(ByRef rtnStr As String()) As String
        ' Starts as Nothing; VB string concatenation treats Nothing as empty, so the first append
        ' works.
        Dim strCsvRec As String
        Dim blnComma As Boolean = False
        Try
            '２列目からカンマ区切りの値が存在するかチェック
            For i As Integer = 1 To rtnStr.Length - 1
                If rtnStr(i) <> String.Empty Then blnComma = True
                strCsvRec = strCsvRec & rtnStr(i) & COMMA
            Next
            ' Rows whose columns from index 1 onward are all empty produce an empty string rather
            ' than a run of commas.
            If blnComma = False Then Return String.Empty
            '末尾のカンマを削除
            strCsvRec = strCsvRec.Substring(0, strCsvRec.Length - 1)
            Return strCsvRec
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' CSV行を配列に分割するメソッド
    ''' </summary>
    ''' <remarks>strline内にコンマのエスケープ(ダブルクォート"で項目を囲む)をチェックし、囲まれた項目内のコンマは削除または保持して1項目とする</remarks>
    Friend Function CSV2StrAry(ByVal strLine As String, ByRef rtnStr As String(), ByVal strChainCode As String, ByVal strPath As String) As Boolean
        Dim list As New ArrayList
        Dim strTemp As String
        Dim strItem As String
        Dim lngItemCnt As Integer = 0
        Dim blnNextColumn As Boolean = False
        Dim blnTextClose As Boolean = False

        Dim objAry As New ArrayList
        ' Leaves a single Nothing element, which is what the caller keeps when False is returned
        ' for an unclosed quote.
        ReDim rtnStr(0)

        ' The quote-aware path runs only when a quote touches a comma after the first character;
        ' otherwise a plain split is used. For example, a,"x,y",b splits into a | "x | y" | b. The
        ' quoted pieces are rejoined as x,y, or as xy when commas are dropped, giving three items.
        If strLine.IndexOf("""" & ",") > 0 Or strLine.IndexOf("," & """") > 0 Then
            ' コンマをカウントし、要素とする。
            list.AddRange(strLine.Split(COMMA))
            If list.Count = 0 Then Return False
            For i As Integer = 0 To list.Count - 1
                strTemp = CType(list.Item(i), String)

                ' blnTextClose is True while a quoted item has opened but not yet closed; each
                ' piece is appended to strItem until one ends with a quote.
                If blnTextClose Then
                    If Right(strTemp, 1) = """" Then
                        ' ダブルクウォーテーションが閉じる。
                        ' カンマを削除、ダブルクウォーテーションも削除
                        '＜v0.02_change_start＞
                        If File.Exists(Path.Combine(strPath, "..\" & c_NOCOMMA)) Or strChainCode = "5586000000001" Or strChainCode = "5586000000002" Then
                            strItem = strItem & Mid(strTemp, 1, strTemp.Length - 1)
                        Else
                            strItem = strItem & COMMA & Mid(strTemp, 1, strTemp.Length - 1)
                        End If
                        '＜v0.02_change_end＞

                        blnTextClose = False
                        ' The item is added only once its closing quote is found, so an open item
                        ' spans several Split pieces.
                        objAry.Add(strItem)
                    Else
                        ' ダブルクウォーテーションが閉じない。
                        ' カンマを続かせる。
                        '＜v0.02_change_start＞
                        If File.Exists(Path.Combine(strPath, "..\" & c_NOCOMMA)) Or strChainCode = "5586000000001" Or strChainCode = "5586000000002" Then
                            strItem = strItem & strTemp
                        Else
                            strItem = strItem & COMMA & strTemp
                        End If
                        '＜v0.02_change_end＞

                    End If
                Else
                    ' ダブルクウォーテーションが閉じている
                    If Left(strTemp, 1) = """" Then
                        ' ダブルクウォーテーションから始まる
                        strItem = Mid(strTemp, 2)
                        ' A piece such as "abc" opens and closes at once; its outer quotes are
                        ' stripped, and "" becomes an empty item.
                        If Right(strItem, 1) = """" Then
                            ' ダブルクウォーテーションからアイテムが始まり、同時に閉じる。
                            If strItem.Length = 1 Then
                                strItem = ""
                            Else
                                strItem = Left(strItem, strItem.Length - 1)
                            End If
                            objAry.Add(strItem)
                        Else
                            ' ダブルクウォーテーションから始まるが閉じない。
                            blnTextClose = True
                        End If
                    Else
                        ' ダブルクウォーテーションから始まらない。
                        objAry.Add(strTemp)
                    End If
                End If

            Next
            ' A quote still open after the last piece makes the whole line fail, and rtnStr keeps
            ' its one-element state.
            If blnTextClose Then Return False
            ' Converts the collected items to a String array; the result may have fewer elements
            ' than the Split pieces.
            rtnStr = objAry.ToArray(GetType(String))
        Else
            rtnStr = strLine.Split(COMMA)
        End If
        Return True
    End Function

#Region "バイト処理"
    ''' <summary>
    ''' 文字列のバイト数を返す
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <returns>文字列のバイト数</returns>
    Public Function LenB(ByVal strTarget As String) As Integer
        Try
            ' Nothing counts as zero bytes; in Shift_JIS a full-width character counts as 2 bytes,
            ' so "aあ" gives 3.
            If IsNothing(strTarget) = True Then Return 0
            LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strTarget)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' 文字列の左から指定のバイト数の部分文字列を返す
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <param name="intLen">取得する部分文字列のバイト数</param>
    ''' <returns>左から指定のバイト数の部分文字列</returns>
    Public Function LeftB(ByVal strTarget As String, ByVal intLen As Integer) As String
        Try
            If IsNothing(strTarget) = True Then Return ""
            If strTarget = String.Empty Then Return strTarget

            Dim arrByte() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)
            ' A length past the end is clamped to the full byte count. For example, "abc" with 5
            ' returns "abc".
            If UBound(arrByte) < intLen Then intLen = UBound(arrByte) + 1

            LeftB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(arrByte, 0, intLen)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' 文字列の開始位置から指定のバイト数の部分文字列を返す
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <param name="intStart">部分文字列開始位置</param>
    ''' <param name="intLen">取得する部分文字列のバイト数</param>
    ''' <returns>開始位置から指定のバイト数の部分文字列</returns>
    Public Function MidB(ByVal strTarget As String, ByVal intStart As Integer, Optional ByVal intLen As Integer = 0) As String
        Try
            If IsNothing(strTarget) Then Return ""
            If strTarget = String.Empty Then Return String.Empty

            'インデックスを0ベースにする
            intStart -= 1

            Dim arrByte() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)
            ' intStart is now 0-based. For example, "abcdef" with start 3 and length 2 reads bytes
            ' 2–3 and returns "cd". A start beyond the last byte returns an empty string.
            If intStart > UBound(arrByte) Then Return String.Empty
            ' A length of 0, the default, means everything from the start to the end of the
            ' string.
            If intLen = 0 Then intLen = UBound(arrByte) - intStart + 1
            ' A length that runs past the end is shortened to the remaining bytes.
            If UBound(arrByte) < intStart + intLen - 1 Then intLen = UBound(arrByte) - intStart + 1

            MidB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(arrByte, intStart, intLen)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' 文字列の右から指定のバイト数の部分文字列を返す
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <param name="intLen">取得する部分文字列のバイト数</param>
    ''' <returns>右から指定のバイト数の部分文字列</returns>
    Public Function RightB(ByVal strTarget As String, ByVal intLen As Integer) As String
        Try
            If IsNothing(strTarget) = True Then Return ""
            If strTarget = String.Empty Then Return strTarget

            Dim arrByte() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)
            ' Too large a length is clamped, so the whole string is returned.
            If UBound(arrByte) < intLen Then intLen = UBound(arrByte) + 1

            ' The offset is the byte count minus the length. For example, "abcde" with 2 starts at
            ' byte 3 and returns "de".
            RightB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(arrByte, UBound(arrByte) + 1 - intLen, intLen)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' バイト数がintLen数になるまで右側にスペースを埋めた文字列を返す
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <param name="intLen">合計のバイト数</param>
    ''' <returns>バイト数がintLen数になるまで右側にスペースを埋めた文字列</returns>
    Public Function RPadB(ByVal strTarget As String, ByVal intLen As Integer) As String
        Try
            Dim intByteLen As Integer
            If IsNothing(strTarget) = True Then strTarget = ""
            intByteLen = LenB(strTarget)
            ' Over-long input is first cut to intLen bytes, so the result is padded or truncated
            ' to exactly fit the field.
            If intByteLen > intLen Then strTarget = LeftB(strTarget, intLen)
            intByteLen = LenB(strTarget)
            intByteLen = intLen - intByteLen
            ' Pads with spaces by byte count. For example, "ab" with 5 gives "ab" plus three
            ' spaces.
            RPadB = strTarget & Space(intByteLen)
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' 文字を挿入
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <param name="strInsertString">挿入文字列</param>
    ''' <param name="intInsertStart">開始位置</param>
    Public Function ByteInsert(ByVal strTarget As String, ByVal strInsertString As String, ByVal intInsertStart As Integer) As String
        Try
            ' An empty insert string returns the target unchanged.
            If strInsertString = String.Empty Then Return strTarget

            Dim strFirst As String = LeftB(strTarget, intInsertStart)
            ' The tail is shortened by the inserted length, so the insert overwrites bytes and the
            ' total byte length is kept. For example, "abcdef", "XY" at 2 gives "ab", "XY" and
            ' "ef", producing "abXYef".
            Dim strSecond As String = RightB(strTarget, Math.Max(0, LenB(strTarget) - intInsertStart - LenB(strInsertString)))

            Return strFirst & strInsertString & strSecond
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

    ''' <summary>
    ''' フィールドの型に応じクォーテーションで囲ったCSV列または数値のままのCSV列を返す
    ''' </summary>
    ''' <param name="Dr">データロウオブジェクト</param>
    ''' <param name="strDBColName">データベーステーブルカラム名</param>
    ''' <returns>クォーテーションで囲っれた文字列</returns>
    ''' <remarks>省略された場合 空文字を囲う</remarks>
    Public Function CsvCol(ByRef Dr As DataRow, ByVal strDBColName As String) As String
        Try

            Dim objFDs As New ClsFuncDataSet

            ' The column type comes from ClsFuncDataSet; string columns are quoted, numeric
            ' columns are left bare, and any other type is returned bare as text.
            Select Case objFDs.getColType(Dr, strDBColName)

                Case FieldType.GM_COLTYPE_STRING '文字列型 0
                    Dim strData As String '設定データ
                    If (IsNothing(Dr(strDBColName)) = True) Or (IsDBNull(Dr(strDBColName)) = True) Then

                        strData = ""

                    Else

                        strData = CType(Dr(strDBColName), String)

                    End If

                    Return "" & DBLQUOT & strData & DBLQUOT & ""

                Case FieldType.GM_COLTYPE_NUM '数値型 1
                    Dim strData As String '設定データ
                    If (IsNothing(Dr(strDBColName)) = True) Or (IsDBNull(Dr(strDBColName)) = True) Then

                        ' A missing numeric value becomes "0", so the CSV column is never empty
                        ' for numbers.
                        strData = "0"

                    Else

                        strData = CType(Dr(strDBColName), String)

                    End If

                    Return strData


                Case Else
                    Dim strData As String '設定データ
                    If (IsNothing(Dr(strDBColName)) = True) Or (IsDBNull(Dr(strDBColName)) = True) Then
                        ' Other types fall back to an unquoted empty string when null.
                        strData = ""
                    Else
                        strData = CType(Dr(strDBColName), String)
                    End If


                    Return strData
            End Select

        Catch ex As Exception

            Throw (ex)

        End Try
    End Function

    ''' <summary>
    ''' 基本レコード長を指定しテキストファイルをStringAryに収める
    ''' </summary>
    ''' <param name="strFileName">ファイル名</param>
    ''' <param name="RecLength">基本となるレコード長</param>
    ''' <param name="Crlf">行区切文字</param>
    ''' <param name="FixDataAry">出力する文字列配列</param>
    ''' <param name="ErrAryLst">エラーが発生した場合の処理</param>
    Public Function FixedFile2StringAry(ByVal strFileName As String, _
                                        ByVal RecLength As Long, _
                                        ByVal Crlf As String, _
                                        ByRef FixDataAry() As String, _
                                        ByRef ErrAryLst As ArrayList _
                                        ) As Long
        Dim objStrmRd As StreamReader = Nothing
        Try
            objStrmRd = New StreamReader(strFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
            Dim tgtStr As String = objStrmRd.ReadToEnd()
            objStrmRd.Close()
            ' A new error list replaces whatever the caller passed, so messages are reported per
            ' call.
            ErrAryLst = New ArrayList
            If tgtStr.Length = 0 Then
                ErrAryLst.Add("入力されたファイルは０バイトファイルです")
                ' An empty file returns 0, and the message explains why.
                Return 0
            End If
            Select Case Crlf.ToUpper
                Case "CRLF", "CR", "LF"
                    If Crlf.ToUpper = "CRLF" Then
                        ' Line endings are normalised to a single CR. Each record then occupies
                        ' RecLength bytes plus one separator byte.
                        tgtStr = tgtStr.Replace(vbCrLf, vbCr)
                    ElseIf Crlf.ToUpper = "LF" Then
                        tgtStr = tgtStr.Replace(vbLf, vbCr)
                    End If
                    ' For example, with RecLength 10, two CRLF-terminated records become 22 bytes,
                    ' and 22 Mod 11 is 0. Any remainder makes the call return -1.
                    If LenB(tgtStr) Mod (RecLength + 1) > 0 Then
                        ErrAryLst.Add("入力されたファイルのバイト数は基本レコード長と一致しません")
                        Return -1
                    End If
                    ' When the file ends with a separator, Split yields a trailing empty element,
                    ' and it is counted in the returned length.
                    FixDataAry = tgtStr.Split(vbCr)
                ' Any other Crlf value means the file has no separators and records are packed
                ' back to back.
                Case Else
                    If LenB(tgtStr) Mod RecLength > 0 Then
                        ErrAryLst.Add("入力されたファイルのバイト数は基本レコード長と一致しません")
                        Return -1
                    End If

                    Dim LineCnt As Integer
                    ' Each pass slices one RecLength-byte record with MidB, whose start is
                    ' 1-based. For example, 30 bytes with RecLength 10 produce three records.
                    Do While (LineCnt * RecLength) < LenB(tgtStr)
                        ReDim Preserve FixDataAry(LineCnt)
                        FixDataAry(LineCnt) = MidB(tgtStr, (LineCnt * RecLength) + 1, RecLength)
                        LineCnt += 1
                    Loop
            End Select
            tgtStr = Nothing
            Return FixDataAry.Length
        Catch ex As Exception
            ' Any failure is wrapped in a new exception carrying the original message and stack
            ' trace.
            Throw New Exception("想定外エラー：OnlineFlatCsv2MemCSV:" & ex.Message & vbCrLf & ex.StackTrace)
        Finally
            Try
                ' Closing again in Finally covers failures that happen before the first Close.
                ' Errors here, including the one thrown when the reader was never created, are
                ' swallowed.
                objStrmRd.Close()
            Catch ex As Exception

            End Try
        End Try
    End Function
    ''' <summary>
    ''' 基本レコード長から文字列を抽出しデータテーブルの行に収める
    ''' </summary>
    ''' <param name="strFeild">対象文字列</param>
    ''' <param name="startByte">開始位置</param>
    ''' <param name="byteLength">読み込み対象の長さ</param>
    ''' <param name="DataType">データ型</param>
    ''' <param name="FewLength">小数点の長さ</param>
    ''' <param name="strDBColNm">項目名</param>
    ''' <param name="Dr">DataRow</param>
    Public Function setFixed2DrColumn(ByVal strFeild As String, ByVal startByte As Integer, ByVal byteLength As Integer, _
                                      ByVal DataType As Integer, ByVal FewLength As Integer, ByVal strDBColNm As String, _
                                      ByRef Dr As DataRow) As String
        Try
            Dim strDataChk As Object
            ' startByte is 0-based, so 1 is added for MidB.
            strDataChk = MidB(strFeild, startByte + 1, byteLength)
            Select Case DataType
                Case 0 '文字列
                    strDataChk = strDataChk.Trim
                Case 1 '数値

                    If Not IsNumeric(strDataChk.Trim) Then
                        Dim strNm As String = startByte & "バイトから" & byteLength.ToString & "バイトは数値項目です。無効な値がセットされています。"
                    Else
                        ' The slice is split into an integer part and FewLength decimal digits.
                        ' For example, "0012345" with byteLength 7 and FewLength 2 gives "00123"
                        ' and "45", which become 123.45.
                        Dim strWk1 As String = LeftB(strDataChk, byteLength - FewLength)
                        Dim strWk2 As String = RightB(strDataChk, FewLength)
                        strDataChk = strWk1 & "." & strWk2
                        strDataChk = CType(strDataChk, Decimal)
                    End If
                Case 3 '全角
                    strDataChk = strDataChk.trim
                    ' Type 3 converts the trimmed text to full-width characters.
                    strDataChk = StrConv(strDataChk, VbStrConv.Wide)
                Case Else
                    strDataChk = strDataChk.Trim
            End Select
            ' The converted value is written into the named column of the row, which the caller
            ' owns.
            Dr.Item(strDBColNm) = strDataChk
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' 基本レコード長から文字列を抽出し戻り値として返す
    ''' </summary>
    ''' <param name="strFeild">対象文字列</param>
    ''' <param name="startByte">開始位置</param>
    ''' <param name="byteLength">読み込み対象の長さ</param>
    ''' <param name="DataType">データ型</param>
    ''' <param name="FewLength">小数点の長さ</param>
    Public Function setFixed2String(ByVal strFeild As String, ByVal startByte As Integer, ByVal byteLength As Integer, _
                                    ByVal DataType As Integer, ByVal FewLength As Integer) As String
        Try
            Dim strDataChk As Object
            ' Uses the same slicing and type rules as setFixed2DrColumn, but returns the value
            ' instead of writing it to a row.
            strDataChk = MidB(strFeild, startByte + 1, byteLength)
            Select Case DataType
                Case 0 '文字列
                    strDataChk = strDataChk.Trim
                Case 1 '数値
                    If Not IsNumeric(strDataChk.Trim) Then
                        Dim strNm As String = startByte & "バイトから" & byteLength.ToString & "バイトは数値項目です。無効な値がセットされています。"
                    Else
                        Dim strWk1 As String = LeftB(strDataChk, byteLength - FewLength)
                        Dim strWk2 As String = RightB(strDataChk, FewLength)
                        strDataChk = strWk1 & "." & strWk2
                        strDataChk = CType(strDataChk, Decimal)
                    End If
                Case 3 '全角
                    strDataChk = strDataChk.trim
                    strDataChk = StrConv(strDataChk, VbStrConv.Wide)
                Case Else
                    strDataChk = strDataChk.Trim
            End Select
            ' The result is converted back to String on return, so a Decimal such as 123.45 comes
            ' back as its text form.
            Return strDataChk
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class

' Helpers for Shift_JIS text files: byte-counted substring and padding, joining and splitting CSV
' lines, and reading fixed-length records. FixedFile2StringAry reads a file into one string per
' record. setFixed2DrColumn and setFixed2String then cut fields out of a record by byte offset
' through MidB and convert them by a type code. CsvCol, Col2CsvCol and StrAry2CSV build output
' fields and lines, and CSV2StrAry splits an input line. Every byte helper re-encodes with
' Shift_JIS, so offsets and lengths count Shift_JIS bytes, not characters. The class holds no
' state beyond its constants.
Imports System.IO
Imports System.Text

Public Class clsCommonFunc
    Private Const DBLQUOT As String = """"
    Private Const SGLQUOT As String = "'"
    Private Const COMMA As String = ","

    ''' <summary>
    ''' Marker file name. CSV2StrAry looks for it one folder above strPath; if it exists, the pieces
    ''' of a quoted field are rejoined without the commas that split them.
    ''' </summary>
    Private Const c_NOCOMMA As String = "NoCamma.xml"

#Region "可変長出力フォーマット"

#Region "CSVにセットする１項目を編集する・・・Col2CsvCol"
    ''' <summary>
    ''' CSVにセットする１項目を編集する
    ''' </summary>
    ''' <param name="strValue">セットする値</param>
    ''' <returns>編集後の文字列</returns>
    ''' <remarks></remarks>
    Public Function Col2CsvCol(ByVal strValue As String) As String
        ' The value is wrapped as given; any double quotes inside it are left as they are.
        Return DBLQUOT & strValue & DBLQUOT
    End Function
#End Region

    ''' <summary>
    ''' Joins elements from index 1 onward with commas; element 0 is never written. For example,
    ''' {"x","a","","b"} gives "a,,b".
    ''' </summary>
    Public Function StrAry2CSV(ByRef rtnStr() As String) As String
        Dim wkLine As String
        Try
            Dim blnHasData As Boolean = False
            ' An array of length 1 makes no passes here, so the result is "".
            For i As Integer = 1 To rtnStr.Length - 1
                If rtnStr(i) <> String.Empty Then
                    blnHasData = True
                End If

                wkLine = wkLine & rtnStr(i) & COMMA

            Next

            ' If every element from index 1 on is empty, the result is "" rather than a line of
            ' bare commas such as ",,".
            If blnHasData = False Then Return ""

            ' Drops the comma left after the last element.
            wkLine = wkLine.Substring(0, wkLine.Length - 1)

            Return wkLine

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' CSVファイルの１行を配列に格納する
    ''' </summary>
    ''' <param name="strLine">対象のcsvの１行</param>
    ''' <param name="rtnStr">返却する１行の文字列配列</param>
    ''' <param name="strChainCode">コード</param>
    ''' <param name="strPath">パス情報</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function CSV2StrAry(ByVal strLine As String, _
                               ByRef rtnStr() As String, _
                               ByVal strChainCode As String, _
                               ByVal strPath As String) As Boolean
        Dim sep As String
        Dim cat As String
        Dim sepCheckFlg As Boolean
        Dim oneLine As New System.Collections.ArrayList
        Dim wkAry As New System.Collections.ArrayList

        sepCheckFlg = False
        ' rtnStr is replaced with a new array, so the caller's array never keeps old contents.
        ReDim rtnStr(0)
        ' The quote-aware path is taken only when a quote sits next to a comma at a position
        ' greater than 0. A line such as "a" (quote, a, quote) with no comma goes to the plain
        ' split below and keeps its quotes.
        If ((strLine.IndexOf("""" & ",") > 0) Or (strLine.IndexOf("," & """") > 0)) Then
            ' Splits on every comma, including commas inside quotes. The loop below glues the
            ' pieces of a quoted field back together; sepCheckFlg is true while a quoted field is
            ' still open.
            oneLine.AddRange(strLine.Split(","))
            If oneLine.Count = 0 Then
                Return False
            End If
            For i As Integer = 0 To oneLine.Count - 1
                cat = CStr(oneLine(i))
                If sepCheckFlg = True Then
                    If Right(cat, 1) = """" Then
                        ' The two chain codes, like the marker file, rejoin pieces with no comma.
                        ' Example: the line "a,b",c (with quotes around a,b) gives {"a,b","c"}
                        ' normally, but {"ab","c"} in this mode.
                        If (File.Exists(Path.Combine(strPath, "..\" & c_NOCOMMA)) = True) Or (strChainCode = "5586000000001") Or (strChainCode = "5586000000002") Then
                            sep = sep & Mid(cat, 1, (cat.Length - 1))
                        Else
                            sep = sep & "," & Mid(cat, 1, (cat.Length - 1))
                        End If
                        sepCheckFlg = False
                        wkAry.Add(sep)
                    Else
                        If (File.Exists(Path.Combine(strPath, "..\" & c_NOCOMMA)) = True) Or (strChainCode = "5586000000001") Or (strChainCode = "5586000000002") Then
                            sep = sep & cat
                        Else
                            sep = sep & "," & cat
                        End If
                    End If
                Else
                    ' A piece that starts with a quote opens a field. If it also ends with a
                    ' quote, it is complete and both quotes are stripped. Two quotes alone leave
                    ' one quote after Mid, and that becomes "".
                    If Left(cat, 1) = """" Then
                        sep = Mid(cat, 2)
                        If Right(sep, 1) = """" Then
                            If sep.Length = 1 Then
                                sep = ""
                            Else
                                sep = Left(sep, (sep.Length - 1))
                            End If
                            wkAry.Add(sep)
                        Else
                            sepCheckFlg = True
                        End If
                    Else
                        wkAry.Add(cat)
                    End If
                End If
            Next
            ' A quote that is never closed by the end of the line makes the whole line fail.
            If sepCheckFlg = True Then
                Return False
            End If
            ' Converts the collected fields into a String array, using the String type of sep.
            rtnStr = CType(wkAry.ToArray(sep.GetType), String())
        Else
            ' Unquoted line: a plain comma split, with no trimming.
            rtnStr = strLine.Split(",")
        End If

        Return True
    End Function

#End Region

#Region "文字列操作"

    ''' <summary>
    ''' バイト数算出
    ''' </summary>
    ''' <param name="strTarget">判定対象</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LenB(ByVal strTarget As String) As Integer
        Try
            If IsNothing(strTarget) = True Then
                Return 0
            End If

            ' Nothing counts as 0 bytes. In Shift_JIS, ASCII is 1 byte and kana and kanji are 2,
            ' so "aあ" gives 3.
            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strTarget)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バイト▲から」指定文字列を抽出
    ''' </summary>
    ''' <param name="strTarget">対象とする文字列</param>
    ''' <param name="intLen">長さ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LeftB(ByVal strTarget As String, _
                          ByVal intLen As Integer) As String
        Try
            If IsNothing(strTarget) = True Then
                Return ""
            End If

            If strTarget = String.Empty Then
                Return strTarget
            End If

            Dim values As Byte() = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

            ' Clamps intLen to the byte count. For example, "aあい" has 5 bytes, and LeftB with 3
            ' gives "aあ".
            If UBound(values) < intLen Then
                intLen = UBound(values) + 1
            End If

            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetString(values, 0, intLen)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バイト「から」指定文字列を抽出
    ''' </summary>
    ''' <param name="strTarget">対象とする文字列</param>
    ''' <param name="intStart">開始位置</param>
    ''' <param name="intLen">長さ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MidB(ByVal strTarget As String, _
                         ByVal intStart As Integer, _
                         Optional ByVal intLen As Integer = 0) As String
        Try
            If IsNothing(strTarget) = True Then
                Return ""
            End If

            If strTarget = String.Empty Then
                Return String.Empty
            End If

            ' intStart is 1-based, like Mid; it becomes a 0-based byte offset here.
            intStart = intStart - 1

            Dim values As Byte() = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

            If intStart > UBound(values) Then
                Return String.Empty
            End If

            ' A length of 0, which is also the default, means "to the end".
            If intLen = 0 Then
                intLen = UBound(values) - intStart + 1
            End If

            ' Clamps a length that runs past the end. For example, "abcdef" with start 5 and
            ' length 10 gives "ef".
            If UBound(values) < intStart + intLen - 1 Then
                intLen = UBound(values) - intStart + 1
            End If

            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetString(values, intStart, intLen)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バイト「から」指定文字列を抽出
    ''' </summary>
    ''' <param name="strTarget">対象とする文字列</param>
    ''' <param name="intLen">長さ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RightB(ByVal strTarget As String, _
                           ByVal intLen As Integer) As String
        Try
            If IsNothing(strTarget) = True Then
                Return ""
            End If

            If strTarget = String.Empty Then
                Return strTarget
            End If

            Dim values As Byte() = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

            If UBound(values) < intLen Then
                intLen = UBound(values) + 1
            End If

            ' Takes the last intLen bytes. "abcdef" with 2 starts at offset 6 - 2 = 4 and gives
            ' "ef".
            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetString(values, UBound(values) + 1 - intLen, intLen)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バイト「から」を右詰めで指定したバイト分抽出
    ''' </summary>
    ''' <param name="strTarget">文字列</param>
    ''' <param name="intLen">長さ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RPadB(ByVal strTarget As String, _
                          ByVal intLen As Integer) As String
        Try

            Dim IntBefLen As Integer
            Dim intTargetLen As Integer
            Dim strSpace As String

            If IsNothing(strTarget) = True Then
                strTarget = ""
            End If

            intTargetLen = LenB(strTarget)

            ' Text longer than intLen bytes is cut on the left side first, so the result never has
            ' fewer than intLen bytes.
            If intTargetLen > intLen Then
                strTarget = LeftB(strTarget, intLen)
            End If

            ' The length is measured again after the cut because the decoded cut text may
            ' re-encode to a different byte count. The space count must come from that measure to
            ' reach exactly intLen bytes; for example, "あい" padded to 6 gets 2 spaces.
            intTargetLen = LenB(strTarget)
            IntBefLen = intLen - intTargetLen

            strSpace = Space(IntBefLen)

            Return strTarget & strSpace
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 指定したバイト位置に指定した文字列を挿入する
    ''' </summary>
    ''' <param name="strTarget">対象文字列</param>
    ''' <param name="strInsertString">挿入する文字列</param>
    ''' <param name="intInsertStart">挿入する位置</param>
    ''' <returns></returns>
    ''' <remarks>バイト単位で指定</remarks>
    Public Function ByteInsert(ByVal strTarget As String, _
                               ByVal strInsertString As String, _
                               ByVal intInsertStart As Integer) As String
        Try

            Dim bforward As String
            Dim strBackward As String

            ' An empty insert returns strTarget unchanged.
            If strInsertString = String.Empty Then
                Return strTarget
            End If

            bforward = LeftB(strTarget, intInsertStart)
            ' The tail skips as many bytes as the inserted text has, so the insert overwrites
            ' rather than shifts. "ABCDEFGH" with "xy" at 3 gives "ABCxyFGH". If the insert runs
            ' past the end, Math.Max makes the tail empty: "ABC" with "xyz" at 2 gives "ABxyz".
            strBackward = RightB(strTarget, Math.Max(0, LenB(strTarget) - intInsertStart - LenB(strInsertString)))

            Return bforward & strInsertString & strBackward
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    ''' <summary>
    ''' 指定されたDataRowから値を取得しCSV用に整形する
    ''' </summary>
    ''' <param name="Dr">対象DataRow</param>
    ''' <param name="strDBColName">項目名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CsvCol(ByRef Dr As DataRow, _
                           ByVal strDBColName As String) As String
        Try
            Dim strRtc As String

            Dim intColType As Integer
            ' The column-type code chooses the format. String columns are quoted, integer columns
            ' are bare with null read as "0", and all other columns are bare with null read as "".
            intColType = (New WeldeVio.ClsFuncDataSet).getColType(Dr, strDBColName)

            Select Case intColType
                Case WeldeVio.ClsCst.TYP_STRING
                    If IsNothing(Dr.Item(strDBColName)) = True _
                       OrElse IsDBNull(Dr.Item(strDBColName)) = True Then
                        strRtc = ""
                    Else
                        strRtc = CStr(Dr.Item(strDBColName))
                    End If
                    ' A null string column still comes out as a pair of quotes, so the field stays
                    ' present in the line.
                    Return DBLQUOT & strRtc & DBLQUOT

                Case WeldeVio.ClsCst.TYP_INTEGER
                    If IsNothing(Dr.Item(strDBColName)) = True _
                       OrElse IsDBNull(Dr.Item(strDBColName)) = True Then
                        strRtc = "0"
                    Else
                        strRtc = CStr(Dr.Item(strDBColName))
                    End If
                    Return strRtc

                Case Else
                    If IsNothing(Dr.Item(strDBColName)) = True _
                       OrElse IsDBNull(Dr.Item(strDBColName)) = True Then
                        strRtc = ""
                    Else
                        strRtc = CStr(Dr.Item(strDBColName))
                    End If
                    Return strRtc

            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 固定長ファイルを文字列配列に格納する
    ''' </summary>
    ''' <param name="strFileName">File名</param>
    ''' <param name="RecLength">レコード長</param>
    ''' <param name="Crlf">改行種別</param>
    ''' <param name="FixDataAry">（戻値）読込データ</param>
    ''' <param name="ErrAryLst">エラー情報リスト</param>
    ''' <returns>0以上：no error / -1：エラー</returns>
    ''' <remarks></remarks>
    Public Function FixedFile2StringAry(ByVal strFileName As String, _
                                        ByVal RecLength As Long, _
                                        ByVal Crlf As String, _
                                        ByRef FixDataAry() As String, _
                                        ByRef ErrAryLst As ArrayList) As Long
        Dim pR As System.IO.StreamReader
        Try
            Dim i As Integer

            '固定長ファイルを一括読み込み
            pR = New System.IO.StreamReader(strFileName, _
                                            System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' Reads the whole file at once as Shift_JIS and closes the reader before any parsing.
            Dim FixDataLine As String = pR.ReadToEnd()
            pR.Close()

            'エラーリストオブジェクトを生成（ヌルだとエラーになる為）
            ErrAryLst = New ArrayList()

            '0バイトファイルならば、正常終了
            If FixDataLine.Length = 0 Then
                ErrAryLst.Add("入力されたファイルは０バイトファイルです")
                ' An empty file counts as success and returns 0, with a note added to ErrAryLst.
                ' FixDataAry is left as the caller passed it.
                Return 0
            End If

            ' CRLF, CR and LF all mean each record is followed by a line break. Any other value
            ' means the records are packed with no separator.
            Select Case Crlf.ToUpper()
                Case "CRLF", "CR", "LF"
                    ' CRLF, CR, LF の場合
                    If Crlf.ToUpper() = "CRLF" Then
                        ' Each break is normalised to one CR, so every record takes RecLength + 1
                        ' bytes.
                        FixDataLine = FixDataLine.Replace(ChrW(13) & ChrW(10), ChrW(13))
                    ElseIf Crlf.ToUpper() = "LF" Then
                        FixDataLine = FixDataLine.Replace(ChrW(10), ChrW(13))
                    End If
                    ' The total must be a whole multiple of RecLength + 1, so the last record must
                    ' also end with a break. For example, RecLength 10 with 3 records gives 33
                    ' bytes, and 33 Mod 11 is 0.
                    If LenB(FixDataLine) Mod (RecLength + 1) > 0 Then
                        'レコード長の整数倍
                        ErrAryLst.Add("入力されたファイルのバイト数は基本レコード長と一致しません")
                        Return -1
                    End If
                    ' The split is on CR. A closing break leaves one empty last element, so the
                    ' 33-byte example gives 4 elements.
                    FixDataAry = FixDataLine.Split(vbCr)

                Case Else
                    ' Packed records must fill the file exactly. 30 bytes with RecLength 10
                    ' passes; 31 returns -1.
                    If LenB(FixDataLine) Mod RecLength > 0 Then
                        'レコード長の整数倍
                        ErrAryLst.Add("入力されたファイルのバイト数は基本レコード長と一致しません")
                        Return -1
                    End If
                    ' Each pass cuts the next RecLength bytes; MidB is 1-based, hence the + 1. The
                    ' array grows by one per record.
                    While (i * RecLength) < LenB(FixDataLine)
                        'Strバッファ確保
                        ReDim Preserve FixDataAry(i)
                        '1レコード分配列に格納
                        FixDataAry(i) = MidB(FixDataLine, _
                                             i * RecLength + 1, _
                                             RecLength)
                        i += 1
                    End While
            End Select

            FixDataLine = Nothing
            ' Returns the element count, including any empty element left after a closing break.
            Return FixDataAry.Length

        Catch ex As Exception
            ' Any failure is rethrown as a new exception with the original message and stack trace
            ' in its text.
            Throw New Exception("想定外エラー：OnlineFlatCsv2MemCSV:" & _
                                ex.Message & vbCrLf & _
                                ex.StackTrace)
        Finally
            ' The second Close is wrapped so that an error there, such as a reader that was never
            ' created, is discarded and cannot hide the first exception.
            Try
                pR.Close()
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' 固定長ファイルのデータを該当データRowへセットする
    ''' </summary>
    ''' <param name="strFeild">対象とするデータ文字列</param>
    ''' <param name="startByte">開始位置（バイト）</param>
    ''' <param name="byteLength">長さ</param>
    ''' <param name="DataType">データタイプ</param>
    ''' <param name="FewLength">小数点以下の桁数</param>
    ''' <param name="strDBColNm">DB項目名</param>
    ''' <param name="Dr">対象データRow</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setFixed2DrColumn(ByVal strFeild As String, _
                                      ByVal startByte As Integer, _
                                      ByVal byteLength As Integer, _
                                      ByVal DataType As Integer, _
                                      ByVal FewLength As Integer, _
                                      ByVal strDBColNm As String, _
                                      ByRef Dr As DataRow) As String
        Try
            ' startByte is 0-based, while MidB is 1-based. wkStr is an Object, so Trim and the
            ' other calls on it are resolved at run time.
            Dim wkStr As Object = Me.MidB(strFeild, (startByte + 1), byteLength)

            Select Case DataType
                Case 0 '文字型
                    wkStr = wkStr.Trim
                Case 1 '数字型
                    ' A field that is not numeric leaves the Select early. The raw, untrimmed text
                    ' is then stored in Dr.
                    If IsNumeric(wkStr.Trim) = False Then
                        Dim tstStr As String = startByte & "バイトから" & _
                                         byteLength.ToString & _
                                         "バイトは数値項目です。" & _
                                         "無効な値がセットされています。"
                        Exit Select
                    End If
                    ' The untrimmed field is split into an integer part and FewLength decimal
                    ' digits. For example, "0012345" with byteLength 7 and FewLength 2 gives
                    ' "00123" & "." & "45", which is 123.45.
                    Dim intPart As String = Me.LeftB(wkStr, byteLength - FewLength)
                    Dim BunPart As String = Me.RightB(wkStr, FewLength)
                    wkStr = intPart & "." & BunPart
                    wkStr = CDec(wkStr)
                Case 3
                    wkStr = wkStr.trim
                    ' Type 3 trims the field, then converts half-width characters to full-width.
                    wkStr = StrConv(wkStr, VbStrConv.Wide, 0)
                Case Else
                    wkStr = wkStr.Trim
            End Select
            ' The value is written into Dr under strDBColNm; this is this method's only output.
            Dr.Item(strDBColNm) = wkStr


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function setFixed2String(ByVal strFeild As String, _
                                      ByVal startByte As Integer, _
                                      ByVal byteLength As Integer, _
                                      ByVal DataType As Integer, _
                                      ByVal FewLength As Integer) As String
        Try
            ' Uses the same cutting and conversion rules as setFixed2DrColumn, but returns the
            ' value instead of writing it to a DataRow.
            Dim wkStr As Object = Me.MidB(strFeild, (startByte + 1), byteLength)

            Select Case DataType
                Case 0 '文字型
                    wkStr = wkStr.Trim
                Case 1 '数字型
                    If IsNumeric(wkStr.Trim) = False Then
                        Dim tstStr As String = startByte & "バイトから" & _
                                         byteLength.ToString & _
                                         "バイトは数値項目です。" & _
                                         "無効な値がセットされています。"
                        Exit Select
                    End If
                    Dim intPart As String = Me.LeftB(wkStr, byteLength - FewLength)
                    Dim BunPart As String = Me.RightB(wkStr, FewLength)
                    wkStr = intPart & "." & BunPart
                    wkStr = CDec(wkStr)
                Case 3
                    wkStr = wkStr.trim
                    wkStr = StrConv(wkStr, VbStrConv.Wide, 0)
                Case Else
                    wkStr = wkStr.Trim
            End Select
            ' The Object is converted to the String return type. For type 1, the Decimal 123.45
            ' comes back as text.
            Return wkStr

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class

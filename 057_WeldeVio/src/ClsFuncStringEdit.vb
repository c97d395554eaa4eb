''' <summary>
''' Edits strings for fixed-width and CSV output: it splits text on a delimiter, converts text to a
''' typed value by type name, measures and cuts strings by their Shift_JIS byte count, and builds
''' padded fixed-length fields. The byte helpers build on each other: RPadB uses LenB and LeftB,
''' getFixString layers RPadB and LeftB over its type-code branches, and ByteInsert joins LeftB and
''' RightB pieces. MidB counts its start from 1, while LeftB and RightB take a byte length. CsvCol
''' reads a DataRow through ClsFuncDataSet.getColType and puts quotes around text columns only.
''' </summary>
Public Class ClsFuncStringEdit
    ''' <summary>
    ''' CsvCol uses this to wrap text fields and, doubled, to escape quotes inside them.
    ''' </summary>
    Private Const DBLQUOT As String = """"
    Private Const SGLQUOT As String = "'"
    Private Const COMMA As String = ","

    ''' <summary>
    ''' 区切り文字を基準に第1要素を取得する
    ''' </summary>
    Function getSplitCharBf(ByVal value As String, Optional ByVal SplitChar As String = ":") As String
        Try
            ' Only the first character of SplitChar is used. "a:b:c" gives "a", and a value
            ' without the delimiter comes back whole.
            Return value.Split(CType(SplitChar, Char))(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 区切り文字を基準に第2要素を取得する
    ''' </summary>
    Function getSplitCharAf(ByVal value As String, Optional ByVal SplitChar As String = ":") As String
        Try
            ' Returns the piece between the first and second delimiter, not everything after the
            ' first one: "a:b:c" gives "b", and text with no delimiter gives "".
            If value.Split(CType(SplitChar, Char)).Length > 1 Then
                Return value.Split(CType(SplitChar, Char))(1)
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 文字列を指定された型のオブジェクトに変換する
    ''' </summary>
    Function convStr2Object(ByVal strValue As String, ByVal strType As String) As Object
        Try
            Dim Value As Object

            ' 指定された型に応じて変換する
            Select Case strType.ToUpper
                Case "STRING"
                    Value = strValue
                Case "INTEGER", "INT32", "INT64", "INT16", "LONG"
                    ' 数値に変換できればする
                    If IsNumeric(strValue) = True Then
                        ' INT64 and LONG convert with CLng, the other types with CInt.
                        ' Fractions round to even, so "2.5" gives 2.
                        If strType.ToUpper = "INT64" OrElse strType.ToUpper = "LONG" Then
                            Value = CLng(strValue)
                        Else
                            Value = CInt(strValue)
                        End If
                    Else
                        Value = 0
                    End If
                Case "DECIMAL", "DOUBLE"
                    ' DOUBLE is converted with CDec too, so both names yield a Decimal;
                    ' non-numeric text yields an Integer 0.
                    If IsNumeric(strValue) Then
                        Value = CDec(strValue)
                    Else
                        Value = 0
                    End If
                Case "DATE", "DATETIME"
                    ' Empty text yields the String "" instead of a date, and text that CDate
                    ' cannot parse throws.
                    If Not strValue = String.Empty Then
                        Value = CDate(strValue)
                    Else
                        Value = ""
                    End If
            End Select
            Return Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "バイト処理"

    Public Function LenB(ByVal strTarget As String) As Integer
        Try
            If IsNothing((strTarget)) Then
                Return 0
            End If
            ' Counts Shift_JIS bytes, where ASCII takes one byte and full-width Japanese
            ' characters take two, so "Aあ" gives 3.
            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strTarget)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function LeftB(ByVal strTarget As String, ByVal intLen As Integer) As String
        Try
            Dim strLeftB As String                                         'return値
            Dim byteString() As Byte
            If IsNothing(strTarget) Then
                strLeftB = ""
            Else
                If strTarget = String.Empty Then
                    strLeftB = strTarget
                Else
                    ' Bytes are decoded as Shift_JIS again. A cut through a 2-byte character leaves a
                    ' lone lead byte.
                    byteString = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)
                    ' A length beyond the byte count is clamped to the whole string, so
                    ' LeftB("abc", 10) gives "abc". A negative length makes GetString throw.
                    If UBound(byteString) < intLen Then
                        intLen = UBound(byteString) + 1
                    End If
                    strLeftB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(byteString, 0, intLen)
                End If
            End If
            Return strLeftB
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function MidB(ByVal strTarget As String, ByVal intStart As Integer, Optional ByVal intLen As Integer = 0) As String
        Try
            Dim strMidB As String                                         'return値
            Dim byteString() As Byte

            If IsNothing(strTarget) Then
                strMidB = ""
            Else
                If strTarget = String.Empty Then
                    strMidB = String.Empty
                Else
                    ' Turns the 1-based start into a 0-based byte index; a start of 0 or less then
                    ' makes GetString throw.
                    intStart = intStart - 1
                    byteString = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

                    If intStart > UBound(byteString) Then
                        strMidB = String.Empty
                    Else
                        ' A length of 0, the default, means the rest of the string from the start.
                        If intLen = 0 Then
                            intLen = UBound(byteString) - intStart + 1
                        End If

                        ' A span that runs past the end is cut to stop at the last byte:
                        ' MidB("abcdef", 5, 10) gives index 4 and length 2, so "ef".
                        If UBound(byteString) < intStart + intLen - 1 Then
                            intLen = UBound(byteString) - intStart + 1
                        End If

                        strMidB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(byteString, intStart, intLen)
                    End If
                End If
            End If
            Return strMidB
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function RightB(ByVal strTarget As String, ByVal intLen As Integer) As String
        Try
            Dim strRightB As String                                         'return値
            Dim byteString() As Byte

            If IsNothing(strTarget) Then
                strRightB = ""
            Else
                If strTarget = String.Empty Then
                    strRightB = strTarget
                Else
                    byteString = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)
                    If UBound(byteString) < intLen Then
                        intLen = UBound(byteString) + 1
                    End If
                    ' The slice starts intLen bytes before the end: RightB("abcdef", 2) starts at
                    ' 6 - 2 = 4 and gives "ef".
                    strRightB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(byteString, UBound(byteString) + 1 - intLen, intLen)
                End If
            End If
            Return strRightB
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function RPadB(ByVal strTarget As String, ByVal intLen As Integer) As String
        Try
            If IsNothing(strTarget) Then
                strTarget = ""
            End If
            'バイト数取得
            Dim intBLen As Integer
            intBLen = LenB(strTarget)
            ' Over-long text is first cut to intLen bytes, and then the byte shortfall is filled
            ' with half-width spaces, so RPadB("あ", 3) gives "あ" plus one space.
            If intBLen > intLen Then
                ''最適バイト数取得
                strTarget = LeftB(strTarget, intLen)
            End If
            intBLen = LenB(strTarget)
            intBLen = intLen - intBLen
            Return strTarget + Space(intBLen) '空白
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ' 文字列から固定長文字列を取得する
    Public Function getFixString(ByVal strFld As String, ByVal intType As String, ByVal intLength As Integer, Optional ByVal intFewlength As Integer = 0) As String
        Try
            Dim strChar As String
            Dim strWork1 As String
            Dim strWork2 As String

            ' intType is a String matched against ClsCst.TYP_STRING, ClsCst.TYP_INTEGER and the
            ' text of 5, 9 and 10. A code that matches none leaves strChar unset, so Nothing is
            ' returned.
            Select Case intType
                Case ClsCst.TYP_STRING '文字列       ※文字
                    strChar = RPadB(strFld, intLength)
                    strChar = LeftB(strChar, intLength)
                Case ClsCst.TYP_INTEGER  '数値ゾーン    ※数字
                    ' Splits at the point, zero-fills the fraction to intFewlength digits and the
                    ' integer part to intLength, joins the two without the point and keeps the
                    ' rightmost intLength characters: "12.3" with 5 and 2 gives "0001230" and then
                    ' "01230".
                    If strFld.IndexOf(".") < 0 Then
                        strWork1 = strFld
                        strWork2 = ""
                    Else
                        strWork1 = strFld.Substring(0, strFld.IndexOf("."))
                        strWork2 = strFld.Substring(strFld.IndexOf(".") + 1)
                    End If
                    strWork2 = strWork2.PadRight(intFewlength, "0"c)
                    strWork2 = LeftB(strWork2, intFewlength)
                    strWork1 = strWork1.PadLeft(intLength, "0"c)
                    strChar = Right(strWork1 + strWork2, intLength)
                Case CStr(5)  '数値パック    ※数字
                    If strFld.IndexOf(".") < 0 Then
                        strWork1 = strFld
                        strWork2 = ""
                    Else
                        strWork1 = strFld.Substring(0, strFld.IndexOf("."))
                        strWork2 = strFld.Substring(strFld.IndexOf(".") + 1)
                    End If
                    strWork2 = strWork2.PadRight(intFewlength, "0"c)
                    strWork2 = LeftB(strWork2, intFewlength)
                    strWork1 = strWork1.PadLeft(intLength, "0"c)
                    ' Keeps the point in the joined text: "12.3" with 6 and 2 gives "000012.30"
                    ' and then "012.30".
                    strChar = Right(strWork1 + "." + strWork2, intLength)
                Case CStr(9)  '文字列デフォルト  ※全角
                    ' Pads with full-width spaces to intLength*2 characters and then cuts to
                    ' intLength*2 bytes: "ab" with 2 becomes "ab" plus two full-width spaces (6
                    ' bytes) and is cut to 4 bytes, leaving one full-width space.
                    strChar = strFld.PadRight(intLength * 2, "　"c)
                    strChar = LeftB(strChar, intLength * 2)
                Case CStr(10)  '日付デフォルト  ※数字
                    ' StrConv with vbNarrow turns full-width characters into half-width ones
                    ' before the space padding and the byte cut.
                    strChar = StrConv(strFld, vbNarrow, 0)
                    strChar = strChar.PadRight(intLength, " "c)
                    strChar = LeftB(strChar, intLength)
                Case Else
            End Select
            Return strChar
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ByteInsert(ByVal strTarget As String, ByVal strInsertString As String, ByVal intInsertStart As Integer) As String
        Try
            Dim strLeft, strRight, strResult As String                                         'return値

            If strInsertString = String.Empty Then
                Return strTarget
            End If

            strLeft = LeftB(strTarget, intInsertStart)
            ' The right piece is shortened by the inserted text's byte length, so the new text
            ' overwrites that many bytes instead of lengthening the string: ("ABCDEF", "xy", 2)
            ' gives "AB" + "xy" + "EF". If start plus insert run past the end, the count is
            ' negative and RightB throws.
            strRight = RightB(strTarget, LenB(strTarget) - intInsertStart - LenB(strInsertString))

            strResult = strLeft + strInsertString + strRight
            Return strResult
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region " CSV関連処理"
    ''' <summary>
    ''' 指定されたＤＢ項目をカンマ区切りで取得する
    ''' </summary>
    Public Function CsvCol(ByRef Dr As DataRow, ByVal strDBColName As String) As String
        Try
            Dim cnvstring As String
            ' An instance is created on each call only to reach getColType.
            Dim biz As New ClsFuncDataSet
            ' The type code picks the format: text is quoted with inner quotes doubled, so a"b
            ' becomes "a""b"; numbers are written bare, with DBNull as "0"; other types are
            ' written bare, with DBNull as "".
            Select Case biz.getColType(Dr, strDBColName)
                Case ClsCst.TYP_STRING
                    If IsNothing(Dr(strDBColName)) Or IsDBNull(Dr(strDBColName)) Then
                        cnvstring = ""
                    Else
                        cnvstring = Dr(strDBColName)
                    End If
                    Return DBLQUOT + cnvstring.Replace(DBLQUOT, DBLQUOT + DBLQUOT) + DBLQUOT
                Case ClsCst.TYP_INTEGER
                    If IsNothing(Dr(strDBColName)) Or IsDBNull(Dr(strDBColName)) Then
                        cnvstring = "0"
                    Else
                        ' The numeric value becomes text through VB's implicit conversion from
                        ' Object.
                        cnvstring = Dr(strDBColName)
                    End If
                    Return cnvstring
                Case Else
                    If IsNothing(Dr(strDBColName)) Or IsDBNull(Dr(strDBColName)) Then
                        cnvstring = ""
                    Else
                        cnvstring = Dr(strDBColName)
                    End If
                    Return cnvstring
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
End Class

' Builds one fixed-width text record from a data row of header and line columns, following the
' column layout held in aryCol. ConvData walks the layout in index order. It pads the growing
' record to each column's start position, inserts the identifier strIDENT once at intIDTPOS, and
' appends each field formatted by its type code, format code and decimal count. Fields bound to
' KINKADOU take totals passed in by the caller instead of row values, and strStatic chooses which
' total. A field that throws is rebuilt from its static value or the current time, and the
' finished record is padded to intRecLen, while the order flag DNH_ADD_KBN, read once per row,
' switches many fields to zeros, blanks or other columns when it equals 1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ITZP.ITZ09A
Imports System.Data.SqlClient

Partial Public Class ClsITZ09H

    ''' <summary>
    ''' Returns True with the record in otStr. Returns False when the row is Nothing, or when a
    ''' numeric field holds non-numeric text and its default is not "0". GCNT is the total count.
    ''' The HB_ values are the order case, loose, cost and sale figures, used only when the order
    ''' flag is not 1. The HA_ values are the receipt figures and are used whatever the flag.
    ''' </summary>
    Public Function ConvData(ByVal inRow As DataRow, ByRef otStr As String, ByVal GCNT As Integer, _
                             ByVal HB_CASE As Integer, ByVal HB_BARA As Double, ByVal HB_GENK As Long, ByVal HB_BAIK As Long, _
                             ByVal HA_CASE As Integer, ByVal HA_BARA As Double, ByVal HA_GENK As Long, ByVal HA_BAIK As Long) As Boolean

        Dim pObj As Object                 ' オブジェクト
        Dim p As structCol = Nothing       ' ストラクチャ
        Dim intLen As Integer              ' LEN
        Dim intPos As Integer              ' POS
        Dim i As Integer
        Dim iLen As Integer
        Dim iStr As String
        Dim strDecVal As String            ' 小数部フォーマット
        Dim sStr As String                 ' バインド値格納先
        Dim dblVal As Double
        Dim strIntVal As String
        Dim strSttntVal As String
        Dim dtVal As Date
        Dim HachuKbn As Integer
        Dim UtkKbn As Integer
        Dim TeiSu As Integer

        Dim strTime As String = VB.Now.ToString

        ' A four-character "yyyy" means the current culture prints a Western year. A shorter year
        ' is treated as an era calendar, so the date is converted through ITZ09B using the first
        ' table of the ITZ09E configuration set. strTime is the timestamp used for null date
        ' fields and in the Catch branch.
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            ' 和暦の場合
            strTime = ITZ09B.EditDateSrash(ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))) & " " & Format(DateTime.Now, "HH:mm:ss")
        Else
            ' 西暦の場合
            strTime = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If
        ' sStr accumulates the record, and its current length decides where padding, the
        ' identifier and each field land.
        sStr = String.Empty

        If IsNothing(inRow) = True Then
            'パラエラー
            MsgBox("パラメータエラー")
            ' On this path otStr is left as the caller passed it; it is cleared only after this
            ' check.
            Return False
        End If

        ' The owning table is needed to look up each bound column's data type, which selects the
        ' formatting branch below.
        Dim wDt As DataTable = inRow.Table   ' データテーブル

        ' 初期化
        otStr = String.Empty                ' データ行初期化

        '発注区分をセット
        If IsDBNull(inRow.Item("DNH_ADD_KBN")) = True Then
            ' A null flag counts as 0, so only an explicit 1 triggers the zero and blank
            ' substitutions further down.
            HachuKbn = 0
        Else
            HachuKbn = CInt(inRow.Item("DNH_ADD_KBN"))
        End If

        ' 設定ファイルのオブジェクト数分ループ
        For i = 1 To aryCol.Count                                       ' カラムインデックス数

            ' Fields are emitted in the collection's index order, starting from index 0; intPos
            ' only decides how much padding comes before each field.
            pObj = aryCol.GetByIndex(i - 1)
            p = CType(pObj, structCol)
            Try

                intLen = p.intLen   '文字の長さ
                intPos = p.intPos   '開始文字位置

                '開始位置と現在の文字列長を比較
                If intPos > intIDTPOS And ITZ09A.LenB(sStr) + 1 <= intIDTPOS Then
                    'データレコード識別
                    sStr = ITZ09A.RPadB(sStr, intIDTPOS - 1)
                    'データレコード識別
                    sStr = sStr & ITZ09A.RPadB(strIDENT, intIDTLEN)
                End If

                ' Each field starts at its 1-based intPos, so with intPos 10 and a 6-character
                ' record, three spaces are added to reach length 9 first.
                sStr = ITZ09A.RPadB(sStr, intPos - 1) ' 文字列長をスペースでパディング

                '金額合計以外
                If p.strBindCol = "KINKADOU" Then
                    Select Case p.strStatic
                        Case Is = 0                     ' 合計件数
                            strIntVal = GCNT
                        Case Is = 1                     ' 発注ケース数
                            ' With the order flag at 1, the order quantities and amounts (cases 1
                            ' to 4) are written as zero. Receipt values (cases 5 to 8) ignore the
                            ' flag.
                            If HachuKbn = 1 Then
                                strIntVal = 0
                            Else
                                strIntVal = HB_CASE
                            End If
                        Case Is = 2                     ' 発注バラ数
                            If HachuKbn = 1 Then
                                strIntVal = 0
                                dblVal = 0
                            Else
                                strIntVal = HB_BARA
                                dblVal = HB_BARA
                            End If
                            'フォーマットをセット
                            iStr = "00000000000000"
                            ' The mask's integer part has intLen minus intDecimal zeros, one fewer
                            ' for signed types to leave room for the sign. Example: intLen 6,
                            ' intDecimal 1, type 9 gives the mask 00000.0. The value 12.5 formats
                            ' to 00012.5, and removing the period gives 000125.
                            Select Case p.strType
                                Case Is = "9"                  ' 符号無数値
                                    iStr = Left(iStr, p.intLen - p.intDecimal)
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    iStr = Left(iStr, p.intLen - p.intDecimal - 1)
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    iStr = Left(iStr, p.intLen - p.intDecimal - 1)
                            End Select

                            'ピリオドが必要な場合追加
                            If p.intDecimal <> 0 Then
                                '0編集用フォーマット生成
                                strDecVal = "00000000000000"
                                strDecVal = Left(strDecVal, p.intDecimal)
                                strDecVal = "." & strDecVal
                            Else
                                strDecVal = ""
                            End If

                            ' セット
                            Select Case p.strFormat
                                ' For X and N formats the mask is skipped and the plain text
                                ' assigned above is kept.
                                Case Is = "X", Is = "N"        ' 英数字項目(X)、英数字項目(半角)(N)
                                Case Else
                                    iStr = iStr & strDecVal
                                    strIntVal = Format(Math.Abs(dblVal), iStr)
                            End Select

                            '符号付数値はここで符号追加
                            Select Case p.strType
                                ' The sign is taken from dblVal because the mask was applied to
                                ' the absolute value. Example S9, intLen 6, intDecimal 1, value
                                ' -12.5: the mask 0000.0 gives 0012.5, then -0012.5, then -00125
                                ' once the period is removed.
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    If dblVal < 0 Then
                                        strIntVal = "-" & strIntVal
                                    Else
                                        strIntVal = "+" & strIntVal
                                    End If
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    If dblVal < 0 Then
                                        strIntVal = strIntVal & "-"
                                    Else
                                        strIntVal = strIntVal & "+"
                                    End If
                            End Select

                            'ピリオドを取り除く
                            strIntVal = strIntVal.Replace(".", Nothing)
                            ' Keeping the rightmost intLen characters means a value with more
                            ' digits than the field loses its leading digits, and for S9 its sign
                            ' as well.
                            strIntVal = Right(strIntVal, p.intLen)

                        Case Is = 3                     ' 発注原価ケース
                            If HachuKbn = 1 Then
                                strIntVal = 0
                            Else
                                strIntVal = HB_GENK
                            End If
                        Case Is = 4                     ' 発注売価ケース
                            If HachuKbn = 1 Then
                                strIntVal = 0
                            Else
                                strIntVal = HB_BAIK
                            End If
                        Case Is = 5                     ' 受領ケース数
                            strIntVal = HA_CASE
                        ' The receipt loose count goes through the same mask, sign and period
                        ' steps as case 2, but has no order-flag override.
                        Case Is = 6                     ' 受領バラ数
                            strIntVal = HA_BARA
                            dblVal = HA_BARA
                            'フォーマットをセット
                            iStr = "00000000000000"
                            Select Case p.strType
                                Case Is = "9"                  ' 符号無数値
                                    iStr = Left(iStr, p.intLen - p.intDecimal)
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    iStr = Left(iStr, p.intLen - p.intDecimal - 1)
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    iStr = Left(iStr, p.intLen - p.intDecimal - 1)
                            End Select

                            'ピリオドが必要な場合追加
                            If p.intDecimal <> 0 Then
                                '0編集用フォーマット生成
                                strDecVal = "00000000000000"
                                strDecVal = Left(strDecVal, p.intDecimal)
                                strDecVal = "." & strDecVal
                            Else
                                strDecVal = ""
                            End If

                            ' セット
                            Select Case p.strFormat
                                Case Is = "X", Is = "N"        ' 英数字項目(X)、英数字項目(半角)(N)
                                Case Else
                                    iStr = iStr & strDecVal
                                    strIntVal = Format(Math.Abs(dblVal), iStr)
                            End Select

                            '符号付数値はここで符号追加
                            Select Case p.strType
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    If dblVal < 0 Then
                                        strIntVal = "-" & strIntVal
                                    Else
                                        strIntVal = "+" & strIntVal
                                    End If
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    If dblVal < 0 Then
                                        strIntVal = strIntVal & "-"
                                    Else
                                        strIntVal = strIntVal & "+"
                                    End If
                            End Select

                            'ピリオドを取り除く
                            strIntVal = strIntVal.Replace(".", Nothing)
                            strIntVal = Right(strIntVal, p.intLen)

                        Case Is = 7                     ' 受領原価ケース
                            strIntVal = HA_GENK
                        Case Is = 8                     ' 受領売価ケース
                            strIntVal = HA_BAIK
                        Case Is = 9                     ' 単位区分
                            ' The unit flag is 0 when DNM_SU equals DNM_TEI_SU and 2 when they
                            ' differ, and always 0 with the order flag at 1. CInt on a null in
                            ' either column throws, which sends the field to the Catch branch.
                            If HachuKbn <> 1 Then
                                UtkKbn = CInt(inRow.Item("DNM_SU"))
                                TeiSu = CInt(inRow.Item("DNM_TEI_SU"))
                                If UtkKbn = TeiSu Then
                                    strIntVal = "0"
                                Else
                                    strIntVal = "2"
                                End If
                            Else
                                strIntVal = "0"
                            End If
                        Case Is = 10                     ' 伝票区分
                            ' The slip type defaults to 1. With the flag at 1 it copies the
                            ' trimmed DNH_FIL_CHR3. Otherwise it is 3 only when the trimmed
                            ' DNM_FIL_CHR4 equals one fixed text.
                            If IsDBNull(inRow.Item("DNH_ADD_KBN")) = True Then
                                strIntVal = "1"
                            Else
                                If inRow.Item("DNH_ADD_KBN") = 1 Then
                                    If IsDBNull(inRow.Item("DNH_FIL_CHR3")) = True Then
                                        strIntVal = "1"
                                    Else
                                        strIntVal = Trim(CStr(inRow.Item("DNH_FIL_CHR3")))
                                    End If
                                Else
                                    If IsDBNull(inRow.Item("DNM_FIL_CHR4")) = True Then
                                        strIntVal = "1"
                                    Else
                                        If Trim(CStr(inRow.Item("DNM_FIL_CHR4"))) = "ﾄｸﾊﾞｲ" Then
                                            strIntVal = "3"
                                        Else
                                            strIntVal = "1"
                                        End If
                                    End If
                                End If
                            End If
                        Case Is = 11                     ' 入り数
                            ' The per-case count is zero for flag 1 or a null DNM_IRISU; otherwise
                            ' the column's text is used as it is.
                            If HachuKbn = 1 Then
                                strIntVal = "0"
                            Else
                                If IsDBNull(inRow.Item("DNM_IRISU")) = True Then
                                    strIntVal = "0"
                                Else
                                    strIntVal = CStr(inRow.Item("DNM_IRISU"))
                                End If
                            End If
                        Case Is = 12                     ' 単位
                            ' The unit field appends itself to sStr here and is left out of the
                            ' zero-fill below. Each blank case adds exactly three spaces whatever
                            ' intLen is, while a real value is padded or cut to intLen.
                            If HachuKbn = 1 Then
                                strIntVal = "   "
                                sStr = sStr & strIntVal
                            Else
                                If IsDBNull(inRow.Item("DNM_TANI")) = True Then
                                    strIntVal = "   "
                                    sStr = sStr & strIntVal
                                Else
                                    strIntVal = CStr(inRow.Item("DNM_TANI"))
                                    sStr = sStr & ITZ09A.LeftB(ITZ09A.RPadB(strIntVal, intLen), intLen)
                                End If
                            End If
                    End Select

                    ' 単位以外は0埋めしてセット
                    If p.strStatic <> 12 Then
                        ' This zero-fill covers every selector except 12. A blank value becomes
                        ' intLen zeros, up to the 20 available. PadLeft never shortens, so a value
                        ' longer than intLen is appended at full length.
                        If IsDBNull(Trim(strIntVal)) = True Then
                            strIntVal = Left("00000000000000000000", p.intLen)
                        Else
                            If Trim(strIntVal) = String.Empty Then
                                strIntVal = Left("00000000000000000000", p.intLen)
                            Else
                                strIntVal = strIntVal.PadLeft(p.intLen, "0"c)
                            End If
                        End If
                        sStr = sStr & strIntVal
                    End If

                Else
                    ' For ordinary columns the DataTable column type picks the branch: text, date,
                    ' Double, or any other type, which is treated as a number.
                    Select Case wDt.Columns(p.strBindCol).DataType.ToString
                        Case Is = "System.String"
                            ' A null X column with a configured default takes the default. CStr on
                            ' any other DBNull value throws here too, so such a null string column
                            ' is written by the Catch branch, not by the default handling below.
                            If IsDBNull(inRow.Item(p.strBindCol)) And p.strType = "X" And Not IsNothing(p.strDefault) Then
                                strIntVal = p.strDefault
                            Else
                                strIntVal = CStr(inRow.Item(p.strBindCol))
                            End If
                            ' Column-specific rewrites act on the text already read, before the
                            ' type-specific filling.
                            Select Case p.strBindCol
                                Case Is = "DNM_TANI"
                                    ' With the order flag at 1 and strStatic ZZZ the unit is
                                    ' blanked. Otherwise codes 01 to 41 map to three-character
                                    ' labels, and a code outside the list passes through
                                    ' unchanged.
                                    If HachuKbn = 1 And p.strStatic = "ZZZ" Then
                                        strIntVal = "   "
                                    Else
                                        Select Case strIntVal
                                            Case Is = "01"
                                                strIntVal = "ﾊﾞﾗ"
                                            Case Is = "02"
                                                strIntVal = "ｹｰｽ"
                                            Case Is = "03"
                                                strIntVal = "BAL"
                                            Case Is = "04"
                                                strIntVal = "DOZ"
                                            Case Is = "05"
                                                strIntVal = "ﾃﾞｶ"
                                            Case Is = "06"
                                                strIntVal = "ﾏｲ "
                                            Case Is = "07"
                                                strIntVal = "ｸﾐ "
                                            Case Is = "08"
                                                strIntVal = "ﾌｸﾛ"
                                            Case Is = "09"
                                                strIntVal = "G  "
                                            Case Is = "10"
                                                strIntVal = "KG "
                                            Case Is = "11"
                                                strIntVal = "ﾎﾝ "
                                            Case Is = "12"
                                                strIntVal = "ﾁｬｸ"
                                            Case Is = "13"
                                                strIntVal = "CTN"
                                            Case Is = "14"
                                                strIntVal = "ｿｸ "
                                            Case Is = "15"
                                                strIntVal = "CM "
                                            Case Is = "16"
                                                strIntVal = "M  "
                                            Case Is = "17"
                                                strIntVal = "ﾀﾊﾞ"
                                            Case Is = "18"
                                                strIntVal = "ｻﾂ "
                                            Case Is = "19"
                                                strIntVal = "ﾀﾞｲ"
                                            Case Is = "20"
                                                strIntVal = "ｷｬｸ"
                                            Case Is = "21"
                                                strIntVal = "ﾁｮｳ"
                                            Case Is = "22"
                                                strIntVal = "ﾀﾝ "
                                            Case Is = "23"
                                                strIntVal = "ｶﾝ "
                                            Case Is = "24"
                                                strIntVal = "ｵﾝｽ"
                                            Case Is = "25"
                                                strIntVal = "PND"
                                            Case Is = "26"
                                                strIntVal = "ﾋｷ "
                                            Case Is = "27"
                                                strIntVal = "ﾊﾝﾏ"
                                            Case Is = "28"
                                                strIntVal = "L  "
                                            Case Is = "29"
                                                strIntVal = "ML "
                                            Case Is = "30"
                                                strIntVal = "PAK"
                                            Case Is = "31"
                                                strIntVal = "HG "
                                            Case Is = "32"
                                                strIntVal = "ｾｯﾄ"
                                            Case Is = "33"
                                                strIntVal = "ｺ  "
                                            Case Is = "34"
                                                strIntVal = "ｺｽｳ"
                                            Case Is = "35"
                                                strIntVal = "ｼｮｸ"
                                            Case Is = "36"
                                                strIntVal = "ﾀﾏ "
                                            Case Is = "37"
                                                strIntVal = "ﾂﾌﾞ"
                                            Case Is = "38"
                                                strIntVal = "ﾆﾝ "
                                            Case Is = "39"
                                                strIntVal = "ﾊｺ "
                                            Case Is = "40"
                                                strIntVal = "ｺｰﾘ"
                                            Case Is = "41"
                                                strIntVal = "GRS"
                                        End Select
                                    End If
                                Case Is = "DNM_SHO_NM"
                                    ' Only the field named 商品名２ is rewritten. With flag 1 it takes
                                    ' the product name from character 26 on, and Mid gives an
                                    ' empty string when the name is 25 characters or shorter.
                                    ' Otherwise it takes the first 25 characters of DNM_FIL_CHR2.
                                    If p.strName = "商品名２" Then
                                        If HachuKbn = 1 Then
                                            strIntVal = Mid(inRow.Item(p.strBindCol), 26)
                                        Else
                                            strIntVal = Left(inRow.Item("DNM_FIL_CHR2"), 25)
                                        End If
                                    End If
                                Case Is = "DNH_ADD_KBN"
                                    ' The flag is recoded for output: 1 is written as 2, and 2, 0
                                    ' or any other value as 1.
                                    Select Case HachuKbn
                                        Case Is = 1
                                            strIntVal = "2"
                                        Case Is = 2
                                            strIntVal = "1"
                                        Case Else
                                            strIntVal = "1"
                                    End Select

                            End Select

                            Select Case p.strType
                                Case Is = "X"                  '英数字項目
                                    'NULLの場合は0をセットする
                                    If IsDBNull(strIntVal) = True Then
                                        If IsDBNull(p.strDefault) = False Then
                                            strIntVal = p.strDefault
                                        End If
                                    End If
                                Case Is = "N"                  ' 英数字項目(半角)
                                    ' A blank N value is filled with full-width spaces to 100
                                    ' characters and then cut to intLen with LeftB. A non-blank
                                    ' value is left for the final fit.
                                    If IsDBNull(Trim(strIntVal)) = True Then
                                        strIntVal = strIntVal.PadRight(100, "　"c)
                                        strIntVal = ITZ09A.LeftB(strIntVal, p.intLen)
                                    Else
                                        If Trim(strIntVal) = String.Empty Then
                                            strIntVal = strIntVal.PadRight(100, "　"c)
                                            strIntVal = ITZ09A.LeftB(strIntVal, p.intLen)
                                        End If
                                    End If
                                ' A blank value gives intLen zeros. Otherwise zeros are added on
                                ' the left up to intLen, so 42 in a 5-wide field becomes 00042.
                                Case Is = "9"                  ' 符号無数値
                                    If IsDBNull(Trim(strIntVal)) = True Then
                                        strIntVal = Left("00000000000000000000", p.intLen)
                                    Else
                                        If Trim(strIntVal) = String.Empty Then
                                            strIntVal = Left("00000000000000000000", p.intLen)
                                        Else
                                            strIntVal = strIntVal.PadLeft(p.intLen, "0"c)
                                        End If
                                    End If
                                ' The text is taken as unsigned. It is zero-padded to intLen - 1
                                ' and prefixed with +, so 42 in a 5-wide field becomes +0042. A
                                ' blank value becomes + followed by zeros, intLen characters in
                                ' all.
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    If IsDBNull(Trim(strIntVal)) = True Then
                                        strIntVal = Left("+0000000000000000000", p.intLen)
                                    Else
                                        If Trim(strIntVal) = String.Empty Then
                                            strIntVal = Left("+0000000000000000000", p.intLen)
                                        Else
                                            strIntVal = strIntVal.PadLeft(p.intLen - 1, "0"c)
                                            strIntVal = "+" & strIntVal
                                        End If
                                    End If
                                ' This mirrors S9 with the sign at the end: 42 in a 5-wide field
                                ' becomes 0042+. A blank value keeps the last intLen characters of
                                ' the zero string, which end in +.
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    If IsDBNull(Trim(strIntVal)) = True Then
                                        strIntVal = Right("0000000000000000000+", p.intLen)
                                    Else
                                        If Trim(strIntVal) = String.Empty Then
                                            strIntVal = Right("0000000000000000000+", p.intLen)
                                        Else
                                            strIntVal = strIntVal.PadLeft(p.intLen - 1, "0"c)
                                            strIntVal = strIntVal & "+"
                                        End If
                                    End If
                            End Select

                            ' RPadB followed by LeftB fits the text to intLen before it is
                            ' appended, padding short values and cutting long ones.
                            sStr = sStr & ITZ09A.LeftB(ITZ09A.RPadB(strIntVal, intLen), intLen)

                        ' A null date takes the current time. Date formats use strTime, which
                        ' already reflects the calendar check, while LTIME and STIME read the
                        ' clock directly. An unknown format code falls back to yyyyMMdd.
                        Case Is = "System.DateTime"                  ' 日付型
                            If IsDBNull(inRow.Item(p.strBindCol)) = True Then
                                Select Case p.strFormat
                                    Case Is = "LYMD"               ' 西暦年月日
                                        strIntVal = Format(CDate(strTime), "yyyyMMdd")
                                    Case Is = "SYMD"               ' 和暦年月日
                                        strIntVal = Format(CDate(strTime), "yyMMdd")
                                    Case Is = "LTIME"
                                        strIntVal = Format(DateTime.Now, "HHmmss")   ' 時分秒
                                    Case Is = "STIME"
                                        strIntVal = Format(DateTime.Now, "HHmm")         ' 時分
                                    Case Else
                                        strIntVal = Format(CDate(strTime), "yyyyMMdd")
                                End Select
                            Else
                                Select Case p.strFormat
                                    Case Is = "LYMD"               ' 西暦年月日
                                        strIntVal = Format(inRow.Item(p.strBindCol), "yyyyMMdd")
                                    Case Is = "SYMD"               ' 和暦年月日
                                        strIntVal = Format(inRow.Item(p.strBindCol), "yyMMdd")
                                    Case Is = "LTIME"
                                        strIntVal = Format(inRow.Item(p.strBindCol), "HHmmss")        ' 時分秒
                                    Case Is = "STIME"
                                        strIntVal = Format(inRow.Item(p.strBindCol), "HHmm")          ' 時分
                                    Case Else
                                        strIntVal = Format(inRow.Item(p.strBindCol), "yyyyMMdd")      ' 上記以外
                                End Select
                            End If
                            ' Text-typed date fields are padded on the right. Numeric-typed ones
                            ' get leading zeros and keep their rightmost intLen characters, so a
                            ' yyyyMMdd value in a 6-wide numeric field keeps only its last six
                            ' digits.
                            Select Case p.strType
                                Case "X", "N"                  ' 英数字
                                    strIntVal = ITZ09A.RPadB(strIntVal, intLen)
                                Case Else
                                    strIntVal = "00000000000000" & strIntVal
                                    strIntVal = ITZ09A.RightB(strIntVal, intLen)
                            End Select
                            sStr = sStr & strIntVal
                        Case Is = "System.Double"
                            ' CStr on a null value throws, so a null Double column is written by
                            ' the Catch branch.
                            strIntVal = CStr(inRow.Item(p.strBindCol))
                            ' With the order flag at 1, two filler number columns carry DNH_ADD_DT
                            ' as yyMMdd and as HHmm, and the listed TEI columns are forced to
                            ' zero.
                            If HachuKbn = 1 Then
                                If p.strBindCol = "DNH_FIL_NUM1" Then
                                    strIntVal = Format(inRow.Item("DNH_ADD_DT"), "yyMMdd")
                                End If
                                If p.strBindCol = "DNH_FIL_NUM2" Then
                                    strIntVal = Format(inRow.Item("DNH_ADD_DT"), "HHmm")
                                End If
                                If p.strBindCol = "DNM_TEI_GEN" Then
                                    strIntVal = 0
                                End If
                                If p.strBindCol = "DNM_TEI_BAI" Then
                                    strIntVal = 0
                                End If
                                If p.strBindCol = "DNM_TEI_HTN" Then
                                    strIntVal = 0
                                End If
                                If p.strBindCol = "DNM_TEI_SU" Then
                                    strIntVal = 0
                                End If
                                If p.strBindCol = "DNM_TEI_GNK" Then
                                    strIntVal = 0
                                End If
                                If p.strBindCol = "DNM_TEI_BIK" Then
                                    strIntVal = 0
                                End If
                            Else
                                ' When the flag is not 1, DNH_FIL_NUM2 is cut to its first intLen
                                ' characters before formatting.
                                If p.strBindCol = "DNH_FIL_NUM2" Then
                                    strIntVal = Left(strIntVal, p.intLen)
                                End If
                            End If

                            ' Non-numeric text is accepted only when the field's trimmed default
                            ' is "0". Any other default makes ConvData return False at once,
                            ' leaving otStr empty and discarding the partly built record.
                            If IsNumeric(strIntVal) = True Then
                                dblVal = CDbl(strIntVal)
                            Else
                                'デフォルト値が0なら0をセット
                                Select Case Trim(p.strDefault)
                                    Case Is = "0"
                                        dblVal = 0
                                    Case Else
                                        Return False
                                End Select
                            End If

                            ' デフォルトを0としてフォーマットをセット
                            iStr = "00000000000000"
                            ' This uses the same mask rule as the KINKADOU totals. Example: type
                            ' 9S, intLen 5, intDecimal 0, value -7 gives the mask 0000, the text
                            ' 0007, and then 0007-.
                            Select Case p.strType
                                Case Is = "9"                  ' 符号無数値
                                    iStr = Left(iStr, p.intLen - p.intDecimal)
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    iStr = Left(iStr, p.intLen - p.intDecimal - 1)
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    iStr = Left(iStr, p.intLen - p.intDecimal - 1)
                            End Select

                            'ピリオドが必要な場合追加
                            If p.intDecimal <> 0 Then
                                '0編集用フォーマット生成
                                strDecVal = "00000000000000"
                                strDecVal = Left(strDecVal, p.intDecimal)
                                strDecVal = "." & strDecVal
                            Else
                                strDecVal = ""
                            End If

                            ' セット
                            Select Case p.strFormat
                                Case Is = "X", Is = "N"        ' 英数字項目(X)、英数字項目(半角)(N)
                                Case Else
                                    iStr = iStr & strDecVal
                                    strIntVal = Format(Math.Abs(dblVal), iStr)
                            End Select

                            '符号付数値はここで符号追加
                            Select Case p.strType
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    If dblVal < 0 Then
                                        strIntVal = "-" & strIntVal
                                    Else
                                        strIntVal = "+" & strIntVal
                                    End If
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    If dblVal < 0 Then
                                        strIntVal = strIntVal & "-"
                                    Else
                                        strIntVal = strIntVal & "+"
                                    End If
                            End Select


                            'ピリオドを取り除く
                            strIntVal = strIntVal.Replace(".", Nothing)

                            ' Any period from the mask was removed just above, so only digits and
                            ' the sign count toward the kept intLen characters.
                            strIntVal = Right(strIntVal, p.intLen)

                            sStr = sStr & strIntVal
                        Case Else
                            strIntVal = CStr(inRow.Item(p.strBindCol))
                            ' With the order flag at 1, these two date columns are written as
                            ' eight zeros instead of row values.
                            If p.strBindCol = "DNH_HAT_DT" And HachuKbn = 1 Then
                                strIntVal = "00000000"
                            End If
                            If p.strBindCol = "DNH_NOU_DT" And HachuKbn = 1 Then
                                strIntVal = "00000000"
                            End If
                            ' Non-numeric text follows the same "0"-default rule as the Double
                            ' branch.
                            If IsNumeric(strIntVal) = True Then
                                dblVal = CDbl(strIntVal)
                            Else
                                'デフォルト値が0なら0をセット
                                Select Case Trim(p.strDefault)
                                    Case Is = "0"
                                        dblVal = 0
                                    Case Else
                                        Return False
                                End Select
                            End If

                            ' デフォルトを0としてフォーマットをセット
                            iStr = "00000000000000"
                            ' Here the mask has no decimal part: intLen zeros, or one fewer for
                            ' signed types, and intDecimal is ignored.
                            Select Case p.strType
                                Case Is = "9"                  ' 符号無数値
                                    iStr = Left(iStr, p.intLen)
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    iStr = Left(iStr, p.intLen - 1)
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    iStr = Left(iStr, p.intLen - 1)
                            End Select

                            ' セット
                            Select Case p.strFormat
                                Case Is = "X", Is = "N"        ' 英数字項目(X)、英数字項目(半角)(N)
                                Case Else
                                    strIntVal = Format(Math.Abs(dblVal), iStr)
                            End Select

                            ' Date and time format codes then trim the masked digits to the width
                            ' of a date or time. The sign step still runs afterwards, so a signed
                            ' date field also gets + or -.
                            Select Case p.strFormat
                                Case Is = "LYMD"               ' 西暦年月日
                                    strIntVal = ITZ09A.LeftB(strIntVal, 8)
                                Case Is = "SYMD"               ' 和暦年月日
                                    strIntVal = ITZ09A.MidB(strIntVal, 3, 6)
                                Case Is = "LTIME"
                                    strIntVal = ITZ09A.LeftB(strIntVal, 6)   ' 時分秒
                                Case Is = "STIME"
                                    strIntVal = ITZ09A.LeftB(strIntVal, 4)     ' 時分
                            End Select

                            '符号付数値はここで符号追加
                            Select Case p.strType
                                Case Is = "S9"                 ' 符号付数値（項目前）
                                    If dblVal < 0 Then
                                        strIntVal = "-" & strIntVal
                                    Else
                                        strIntVal = "+" & strIntVal
                                    End If
                                Case Is = "9S"                 ' 符号付数値（項目後）
                                    If dblVal < 0 Then
                                        strIntVal = strIntVal & "-"
                                    Else
                                        strIntVal = strIntVal & "+"
                                    End If
                            End Select

                            ' This branch appends without a final width fit, so the field's width
                            ' comes from the mask and the trimming above.
                            sStr = sStr & strIntVal
                    End Select
                End If

            Catch ex As Exception
                'エラーの場合は文字列長をスペースでパディング
                strIntVal = String.Empty
                ' Any exception in the field lands here, for example a null read through CStr or
                ' CInt, a missing column or a failed cast. The field is then rebuilt from the
                ' layout alone so the record keeps its shape, and the sign defaults to +.
                strSttntVal = "+"

                ' With no format code, strStatic is used according to the type. Date and time
                ' codes use strTime. Any other format leaves the value empty, and the fit below
                ' turns that into spaces or zeros.
                Select Case p.strFormat
                    Case String.Empty
                        Select Case p.strType
                            Case Is = "X"                   ' 英数字項目
                                If p.strStatic <> String.Empty Then
                                    strIntVal = p.strStatic
                                End If
                                ' X takes strStatic, or nothing, padded with ordinary spaces to
                                ' 100 characters and then cut to intLen with LeftB.
                                strIntVal = strIntVal.PadRight(100)
                                strIntVal = ITZ09A.LeftB(strIntVal, p.intLen)
                            Case Is = "N"                   ' 英数字項目(半角)
                                If p.strStatic <> String.Empty Then
                                    strIntVal = p.strStatic
                                End If
                                ' N works like X but fills with full-width spaces.
                                strIntVal = strIntVal.PadRight(100, "　"c)
                                strIntVal = ITZ09A.LeftB(strIntVal, p.intLen)
                            Case Is = "9"                   ' 符号無数値
                                If p.strStatic <> String.Empty Then
                                    strIntVal = p.strStatic
                                End If
                                ' Zeros are added on the left, and RightB keeps the last intLen
                                ' characters.
                                strIntVal = strIntVal.PadLeft(100, "0"c)
                                strIntVal = ITZ09A.RightB(strIntVal, p.intLen)
                            Case Is = "S9"                  ' 符号付数値（項目前）
                                If p.strStatic <> String.Empty Then
                                    ' For S9 the first character of strStatic becomes the sign.
                                    ' The digits are zero-filled, and the last intLen - 1 of them
                                    ' follow that sign.
                                    strIntVal = ITZ09A.MidB(p.strStatic, 2, 0)
                                    strSttntVal = ITZ09A.LeftB(p.strStatic, 1)
                                End If
                                strIntVal = strIntVal.PadLeft(100, "0"c)
                                strIntVal = strSttntVal & ITZ09A.RightB(strIntVal, p.intLen - 1)
                            Case Is = "9S"                  ' 符号付数値（項目後）
                                If p.strStatic <> String.Empty Then
                                    ' For 9S the last character of strStatic becomes the sign, and
                                    ' the part before it becomes the digits, zero-filled on the
                                    ' left.
                                    strIntVal = ITZ09A.MidB(p.strStatic, 1, ITZ09A.LenB(p.strStatic) - 1)
                                    strSttntVal = ITZ09A.RightB(p.strStatic, 1)
                                End If
                                strIntVal = strIntVal.PadLeft(100, "0"c) & strSttntVal
                                strIntVal = ITZ09A.RightB(strIntVal, p.intLen)
                        End Select
                    Case Is = "LYMD"               ' 西暦年月日
                        strIntVal = Format(CDate(strTime), "yyyyMMdd")
                    Case Is = "SYMD"               ' 和暦年月日
                        strIntVal = Format(CDate(strTime), "yyMMdd")
                    Case Is = "LTIME"
                        strIntVal = Format(CDate(strTime), "HHmmss")        ' 時分秒
                    Case Is = "STIME"
                        strIntVal = Format(CDate(strTime), "HHmm")          ' 時分
                    Case Else
                End Select

                ' This is the same final fit as in the date branch. Text types are padded to
                ' intLen, and numeric types get leading zeros and are cut from the right, so an
                ' empty numeric field comes out as zeros.
                Select Case p.strType
                    Case "X", "N"                  ' 英数字
                        strIntVal = ITZ09A.RPadB(strIntVal, intLen)
                    Case Else
                        strIntVal = "00000000000000" & strIntVal
                        strIntVal = ITZ09A.RightB(strIntVal, intLen)
                End Select

                sStr = sStr & strIntVal

            End Try
        Next

        ' The record is padded to intRecLen, so columns past the last written field appear as
        ' spaces.
        sStr = ITZ09A.RPadB(sStr, intRecLen)   ' レコード長までスペースで埋める
        ' otStr receives the record only here, after every field has been written.
        otStr = sStr
        Return True
    End Function

End Class

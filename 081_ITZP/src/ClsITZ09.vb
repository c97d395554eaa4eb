' Two classes of stateless helper functions. ClsITZ09A works on strings: it joins folder paths,
' writes null into SQL text for empty values, joins code parts with hyphens, escapes single
' quotes, and cuts or pads text by its Shift_JIS byte length rather than by characters. RPadB is
' built on LenB and LeftB. ClsITZ09B works on dates held as digit strings: EditDateSrash turns
' YYYYMMDD or YYMMDD into slashed text, which the weekday, add and range functions then parse. The
' era conversions look up offsets in a caller-supplied DataTable filtered on Kubun, Key1 and Key2,
' and CheckDateChange falls back on GetSeireki.
Imports System.Text
Imports System.Math

'=====================================================================*
'   　　　　　戻り値用クラス　[文字列]
'=====================================================================*
Public Class ClsITZ09A

#Region "文字列操作＆編集系"
    '***********************************
    '***　フォルダパス取得
    '***  引数1:In 対象MDBファイル
    '***  引数2:In ファイルがあればつける
    '
    '***********************************
    Public Function GetPath(ByVal strPath As String, Optional ByVal strFile As String = "") As String

        GetPath = strPath

        ' A backslash is added only if one is missing, so "C:\a" and "C:\a\" both give "C:\a\"
        ' plus strFile; an empty strPath gives "\" plus strFile.
        If Right(GetPath, 1) <> "\" Then
            GetPath = GetPath & "\"
        End If

        GetPath = GetPath & strFile
    End Function

    '***********************************************************
    '***　SQL文中の空白をnullに置き換える
    '***  引数1:In 対象となるSQL文
    '***  引数2:In 文字列空白の置き換え
    '***  引数3:In 数値空白の置き換え
    '
    '***********************************************************
    Public Function ChgSQLNull(ByVal strSQL As String, Optional ByVal blnStr As Boolean = False, Optional ByVal blnNum As Boolean = True) As String

        Dim lngNo As Long
        Dim strWork As String

        If blnStr Then  '文字列の元に追加するか？
            ' Only an empty literal '' becomes null: a pair with an even number of quotes before
            ' it (so outside any literal) and no quote on either side. A doubled quote inside a
            ' literal, as in 'O''Brien' or '''', stays as it is.
            lngNo = InStr(strSQL, "''")
            While (lngNo <> 0)
                strWork = Left(strSQL, lngNo - 1)
                ' Example: for "values ('',1)" the text before the pair is "values (", which holds
                ' zero quotes (an even count), ends in "(", and the pair is followed by ",", so
                ' the result is "values (null,1)".
                If (Len(strWork) - Len(Replace(strWork, "'", ""))) Mod 2 = 0 And Right(strWork, 1) <> "'" And Mid(strSQL, lngNo + 2, 1) <> "'" Then
                    strSQL = strWork & "null" & Mid(strSQL, lngNo + 2)
                End If
                ' The search resumes one position past the previous hit; after a replacement that
                ' position lies inside the inserted "null", so the new text is never rescanned as
                ' quotes.
                lngNo = InStr(CInt(lngNo) + 1, strSQL, "''")
            End While
        End If

        If blnNum Then  '数値の元に追加するか？
            ' Each ",," becomes ",null,", and the loop repeats until none is left; for example
            ' "1,,,2" becomes "1,null,,2" and then "1,null,null,2".
            While (InStr(strSQL, ",,") <> 0)
                lngNo = InStr(strSQL, ",,")
                strWork = Left(strSQL, lngNo - 1) & ",null," & Mid(strSQL, lngNo + 2)
                strSQL = strWork
            End While
        End If

        ChgSQLNull = strSQL

    End Function

    '*************************************************
    '***　科目のハイフン編集を行う
    '***  引数1:In 科目１
    '***  引数2:In 科目２
    '***  引数3:In 科目３
    '***  引数4:In 科目４
    '
    '*************************************************
    Public Function EditHyphen(ByVal strPrmKMK1 As String, ByVal strPrmKMK2 As String, _
                    Optional ByVal strPrmKMK3 As String = "", _
                    Optional ByVal strPrmKMK4 As String = "") _
                    As String

        Dim strKMK As String

        EditHyphen = String.Empty

        strKMK = strPrmKMK1 & strPrmKMK2 & strPrmKMK3 & strPrmKMK4
        ' The function returns empty only when all four parts joined together are empty; parts
        ' made only of spaces count as present here but are dropped by the RTrim tests below.
        If strKMK <> "" Then
        Else
            Exit Function
        End If

        '条件指定けいを編集する
        EditHyphen = strPrmKMK1

        ' Part 1 is always kept, and each later part is appended with a hyphen only if it is
        ' non-blank; for example ("01","","03") gives "01-03".
        If RTrim(strPrmKMK2) <> "" Then
            EditHyphen = EditHyphen & "-" & strPrmKMK2
        End If

        If RTrim(strPrmKMK3) <> "" Then
            EditHyphen = EditHyphen & "-" & strPrmKMK3
        End If

        If RTrim(strPrmKMK4) <> "" Then
            EditHyphen = EditHyphen & "-" & strPrmKMK4
        End If

    End Function

    '*****************************************
    '***　バイト数の取得　
    '***  　引数：対象文字列
    '*****************************************
    Public Function LenB(ByVal strTarget As String) As Integer

        ' The count is in Shift_JIS bytes, so ASCII letters count 1 and full-width Japanese
        ' characters count 2; "Aあ" gives 3.
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strTarget)

    End Function

    '*****************************************
    '***　バイト数指定文字列抽出  先頭 
    '***  　引数：対象文字列,バイト数
    '*****************************************
    Public Function LeftB(ByVal strTarget As String, ByVal intLen As Integer) As String

        If strTarget = String.Empty Then Return strTarget

        Dim bytData() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

        ' An intLen larger than the byte count is clamped to the whole string, so LeftB("ABC", 10)
        ' returns "ABC".
        If bytData.GetUpperBound(0) < intLen Then intLen = bytData.GetUpperBound(0) + 1

        ' A cut through a two-byte character leaves its first byte to be decoded alone.
        LeftB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytData, 0, intLen)

    End Function
    '*****************************************
    '***　バイト数指定文字列抽出  任意位置
    '***  　引数：対象文字列,バイト数
    '*****************************************
    Public Function MidB(ByVal strTarget As String, ByVal intStart As Integer, Optional ByVal intLen As Integer = 0) As String

        If strTarget = String.Empty Then Return String.Empty

        ' intStart is 1-based, as with Mid, and becomes a 0-based byte offset here; a start past
        ' the last byte returns empty.
        intStart -= 1

        Dim bytData() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

        If intStart > bytData.GetUpperBound(0) Then Return String.Empty

        ' An intLen of 0 (the default) means up to the end, and a longer range is clamped below.
        ' Example: "ABCDE" with start 2 and length 10 gives offset 1, length 4, and the result
        ' "BCDE".
        If intLen = 0 Then intLen = bytData.GetUpperBound(0) - intStart + 1

        If bytData.GetUpperBound(0) < (intStart + intLen - 1) Then intLen = bytData.GetUpperBound(0) - intStart + 1

        MidB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytData, intStart, intLen)

    End Function
    '*****************************************
    '***　バイト数指定文字列抽出　後ろから
    '***  　引数：対象文字列,バイト数
    '*****************************************
    Public Function RightB(ByVal strTarget As String, ByVal intLen As Integer) As String

        If strTarget = String.Empty Then Return strTarget

        Dim bytData() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strTarget)

        If bytData.GetUpperBound(0) < intLen Then intLen = bytData.GetUpperBound(0) + 1

        ' The start offset is the byte count minus intLen; for "ABCDE" and 2 that is 5-2=3, giving
        ' "DE".
        RightB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(bytData, bytData.GetUpperBound(0) + 1 - intLen, intLen)

    End Function

    '*****************************************
    '***　バイト数指定スペース付与（後ろスペース）
    '***  　引数：対象文字列,バイト数
    '*****************************************
    Public Function RPadB(ByVal strTarget As String, ByVal intLen As Integer) As String

        Dim intStrLen As Integer

        intStrLen = LenB(strTarget)
        ' Text longer than intLen is cut first through LeftB and then padded with half-width
        ' spaces to exactly intLen bytes; "あ" padded to 4 becomes "あ" followed by two spaces.
        If intStrLen > intLen Then strTarget = LeftB(strTarget, intLen)

        intStrLen = LenB(strTarget)
        intStrLen = intLen - intStrLen

        RPadB = strTarget & Space(intStrLen)

    End Function

    '************************************************************
    '***　ＳＮＧＬＱ文字列の加工　文字列中の"'"を"''"へ置き換える
    '***　引数：対象文字列
    '*************************************************************
    Public Function ReSNGL(ByVal strTarget As String) As String

        ' Doubling every quote lets the text sit inside a '...' SQL literal, so "O'Brien" becomes
        ' "O''Brien".
        ReSNGL = Replace(strTarget, "'", "''")

    End Function

#End Region
End Class

'=====================================================================*
'   　　　　　戻り値用クラス　[日付系]
'=====================================================================*
Public Class ClsITZ09B

#Region "機能一覧"
    '1.
    '機能　：　日付編集(YYYY/MM/DD)
    '引数　：　IN...........strDate:"YYYYMMDD"
    '2.
    '機能　：　月末日の取得
    '引数　：　IN...........strDate"YYYYMM" or "YYYYMMDD"
    '3.
    '機能　：　曜日取得
    '引数　：　IN...........strDate"YYYYMMDD"
    '4.
    '機能　：　日付加算(YYYYMMDD)
    '引数　：　IN...........strDate:"YYYYMMDD"
    '5.
    '機能　：　期間の取得（年・月・日）
    '引数　：　IN...........strFrom:"YYYYMMDD"
    '　　　　　IN...........strTo:"YYYYMMDD"
    '6.
    '機能　：　和暦の取得
    '引数　：　IN...........strDate:"YYYYMMDD"
    '　　　　　IN...........戻り日付の為のPara

    '7.
    '機能　：　西暦の取得
    '引数　：　IN...........strDate:"YYMMDD"
    '　　　　　IN...........戻り日付の為のPara

    '8.
    '機能　：　日付の西暦変換
    '引数　：　IN...........strDate:"YYYYMMDD" or "YYMMDD"
    '　　　　　IN...........年号変換マスタコンテナ


#End Region

#Region "日付操作＆編集系"

    '************************************
    '***　日付編集( YYYY/MM/DD）
    '***  引数：YYYYMMDD
    '***  戻り：YYYY/MM/DD
    '************************************
    Public Function EditDateSrash(ByVal strDate As String) As String

        ' Slashes are stripped first, so slashed and plain input both work; the digits are only
        ' reformatted and never checked as a real date, which is why the callers also test IsDate.
        Dim strWork As String = strDate.Replace("/", "")

        If Not IsNumeric(strWork) Then Return String.Empty

        Select Case strWork.Length
            ' Inserting at the later position first keeps the earlier index valid: "/" at 6 and
            ' then at 4 turns YYYYMMDD into YYYY/MM/DD.
            Case 8
                'YYYY/MM/DD
                strWork = strWork.Insert(6, "/")
                strWork = strWork.Insert(4, "/")
            Case 6
                'YY/MM/DD
                strWork = strWork.Insert(4, "/")
                strWork = strWork.Insert(2, "/")
            ' Any other digit count after stripping, such as 7, yields empty.
            Case Else
                Return String.Empty
        End Select

        EditDateSrash = strWork

    End Function

    '************************************************
    '***　末日日付を取得
    '***　引数　：戻り値を計算したい日付YYYYMM or YYYYMMDD
    '***　戻り　：その月の末日
    '************************************************
    Public Function GetLastDay(ByVal strDate As String) As Integer

        Dim strWork As String = strDate.Replace("/", "")

        If Not IsNumeric(strWork) Then Return 0
        ' The year is read from the first four digits and the month from the next two, so YYYYMM
        ' and YYYYMMDD both work; a month outside 1 to 12 makes DaysInMonth throw.
        If strWork.Length < 6 Then Return 0

        Dim intYYYY As Integer = Val(strWork.Substring(0, 4))
        Dim intMM As Integer = Val(strWork.Substring(4, 2))
        Dim inyDD As Integer = DateTime.DaysInMonth(intYYYY, intMM)

        Return inyDD

    End Function

    '************************************************
    '***　曜日の取得（和名）
    '***　引数　：ＹＹＹＹＭＭＤＤ
    '***　戻り　：和名  or  空白
    '************************************************
    Public Function GetWeekday(ByVal strDate As String) As String

        Dim strWork As String = EditDateSrash(strDate)
        If strWork = String.Empty Then Return String.Empty
        If IsDate(strWork) = False Then Return String.Empty

        Dim dtWork As Date = strWork

        ' The weekday is returned as a one-character Japanese name.
        Select Case dtWork.DayOfWeek
            Case DayOfWeek.Sunday
                GetWeekday = "日"
            Case DayOfWeek.Monday
                GetWeekday = "月"
            Case DayOfWeek.Tuesday
                GetWeekday = "火"
            Case DayOfWeek.Wednesday
                GetWeekday = "水"
            Case DayOfWeek.Thursday
                GetWeekday = "木"
            Case DayOfWeek.Friday
                GetWeekday = "金"
            Case DayOfWeek.Saturday
                GetWeekday = "土"
        End Select

    End Function

    '************************************************
    '***　指定日付に加算する（YYYYMMDD)
    '***　引数　：ＹＹＹＹＭＭＤＤ　加算対象,期間加算対象,期間
    '***　戻り　：加算後の日付
    '************************************************
    Public Function GetDateAdd(ByVal strDate As String, ByVal intShitei As Integer, _
                                                        ByVal intKikan As Integer) As String

        Dim strWork As String = EditDateSrash(strDate)
        If strWork = String.Empty Then Return String.Empty
        If IsDate(strWork) = False Then Return String.Empty

        Dim dtWork As Date = strWork

        ' intShitei picks the unit: 1 for years, 2 for months, 3 for days; any other value leaves
        ' the result as Nothing. AddMonths clamps to the month end, so adding one month to a 31st
        ' lands on the last day of a 30-day month.
        Select Case intShitei
            Case 1  '年
                GetDateAdd = Format(dtWork.AddYears(intKikan), "yyyyMMdd")
            Case 2  '月
                GetDateAdd = Format(dtWork.AddMonths(intKikan), "yyyyMMdd")
            Case 3  '日
                GetDateAdd = Format(dtWork.AddDays(intKikan), "yyyyMMdd")
        End Select

    End Function

    '************************************************
    '***　指定された期間の日付を返す（年・月・日）
    '***  引数1～5:期間の設定（From,To,年数格納,月数格納,日数格納）
    '***  戻り値  :True: 正常終了
    '************************************************
    Public Function ClcDateRangeYMD(ByVal strFrom As String, ByVal strTo As String, _
                              ByRef intRtnY As Integer, ByRef intRtnM As Integer, ByRef intRtnD As Integer) _
                              As Boolean

        Dim dtFrom As Date
        Dim dtTo As Date
        Dim lngYY1 As Long, lngYY2 As Long
        Dim lngMM1 As Long, lngMM2 As Long
        Dim lngDD1 As Long, lngDD2 As Long

        intRtnY = 0
        intRtnM = 0
        intRtnD = 0

        strFrom = EditDateSrash(strFrom)
        If strFrom = String.Empty Then Return False
        strTo = EditDateSrash(strTo)
        If strTo = String.Empty Then Return False

        If IsDate(strFrom) = False Then Return False
        If IsDate(strTo) = False Then Return False
        ' The slashed strings are compared as text, which orders two eight-digit YYYY/MM/DD values
        ' correctly.
        If strFrom > strTo Then Return False

        dtFrom = strFrom
        dtTo = strTo

        lngYY1 = dtFrom.Year
        lngMM1 = dtFrom.Month
        lngDD1 = dtFrom.Day
        lngYY2 = dtTo.Year
        lngMM2 = dtTo.Month
        lngDD2 = dtTo.Day
        ' Years and months start as raw differences; a negative month difference is corrected
        ' further down by borrowing 12 months from the years.
        intRtnY = lngYY2 - lngYY1
        intRtnM = lngMM2 - lngMM1
        If lngDD1 = lngDD2 Then
            intRtnD = 0
        Else
            If lngDD1 > lngDD2 Then
                ' When the start day is later than the end day and both days are month-ends, the
                ' span counts as whole months, so the 31st of a 31-day month to the 30th of a
                ' 30-day month gives 0 days.
                If lngDD1 = GetLastDay(lngYY1 & Format(lngMM1, "00")) _
                  And lngDD2 = GetLastDay(lngYY2 & Format(lngMM2, "00")) Then
                    intRtnD = 0
                Else
                    ' Otherwise one month is borrowed, and the days are those left in the start
                    ' month plus the end day. Example: day 25 of a 31-day month to day 10 two
                    ' months later gives months 2-1=1 and days 31-25+10=16.
                    intRtnM = intRtnM - 1
                    intRtnD = GetLastDay(lngYY1 & Format(lngMM1, "00")) - lngDD1 + lngDD2
                End If
            Else
                intRtnD = lngDD2 - lngDD1
            End If
        End If

        ' Example: from month 11 to month 2 of the next year gives Y=1 and M=-9, which becomes Y=0
        ' and M=3.
        If intRtnM < 0 Then
            intRtnM = intRtnM + 12
            intRtnY = intRtnY - 1
        End If

        ClcDateRangeYMD = True

    End Function

    '************************************************
    '***　日付の和暦変換
    '***　引数1:日付:YYYYMMDD
    '***　引数2:和暦変換マスタコンテナ
    '***　戻り 　:和暦変換後の日付の文字列["EEYYMMDD"]
    '************************************************
    Public Function GetWareki(ByVal strDate As String, ByVal dtPara As DataTable) _
                           As String

        Dim strCriteria As String                   'クライテリア

        ' This selects WHENKAN rows whose Key1-to-Key2 range holds the year taken from the first
        ' four characters; only the first match is used, and with no match the input comes back
        ' unchanged.
        strCriteria = "Kubun = 'WHENKAN' and "
        strCriteria = strCriteria & "Key1 <= " & Left(strDate, 4) & " and "
        strCriteria = strCriteria & "Key2 >= '" & Left(strDate, 4) & "'"

        Dim rowPara() As DataRow = dtPara.Select(strCriteria)
        If rowPara.Length = 0 Then Return strDate

        Dim intRtnWareki As Long                    '和暦計算値

        ' The whole YYYYMMDD value as a number, minus the row's VALUE, gives the era date, kept as
        ' its last six digits with zero padding.
        intRtnWareki = CLng(strDate) - CLng(rowPara(0)("VALUE"))
        GetWareki = Right("000000" & intRtnWareki, 6)

    End Function

    '************************************************
    '***　日付の西暦変換
    '***　引数1:日付:YYMMDD
    '***　引数2:年号変換マスタコンテナ
    '***　戻り 　:西暦変換後の文字列["YYYY"]
    '************************************************
    Public Function GetSeireki(ByVal strDate As String, ByVal dtPara As DataTable) _
                           As String

        Dim strCriteria As String                   'クライテリア

        ' The lookup matches the one above but uses SHENKAN rows keyed on the first two
        ' characters; the row's VALUE plus the whole input as a number is returned without
        ' padding.
        strCriteria = "Kubun = 'SHENKAN' and "
        strCriteria = strCriteria & "Key1 <= " & Left(strDate, 2) & " and "
        strCriteria = strCriteria & "Key2 >= '" & Left(strDate, 2) & "'"

        Dim rowPara() As DataRow = dtPara.Select(strCriteria)
        If rowPara.Length = 0 Then Return strDate

        Dim lngRtnSeiki As Long                     '西暦計算値

        lngRtnSeiki = CLng(rowPara(0)("VALUE")) + CLng(strDate)
        GetSeireki = CStr(lngRtnSeiki)

    End Function

    '********************************************************
    '***　2000年問題を考慮した日付変換(YYMMDD→YYYYMMDD)
    '***  引数1:文字列["YYMMDD"]
    '***  引数2:年号変換マスタコンテナ
    '***  戻り値　:変換後の日付文字列["YYYYMMDD"]
    '********************************************************
    Public Function CheckDateChange(ByVal strDate As String, ByVal dtPara As DataTable) _
                                 As String

        Dim strYY As String
        Dim strYYYY As String
        Dim strMM As String
        Dim strDD As String
        Dim strWork As String

        ' The current year comes from Format when it has four digits and from GetSeireki
        ' otherwise; its first two digits give the century for six-digit input, and all four give
        ' the year for four-digit input.
        If Format(Now.Date, "yyyy").Length < 4 Then '2002/03/07
            strYY = GetSeireki(Format(Now.Date, "yyyyMMdd"), dtPara)
            strYY = Mid(strYY, 1, 4)
        Else
            strYY = Format(Now.Date, "yyyy")
        End If

        strWork = Mid(strYY, 3, 2)
        strMM = Format(Now.Date, "MM")
        strDD = Format(Now.Date, "dd")

        ' The input length picks the layout: 8 is YYYYMMDD, 6 is YYMMDD, 4 is MMDD, and 0 or any
        ' other length gives empty.
        Select Case strDate.Length
            Case 0
                Return String.Empty
            Case 8
                strYYYY = Mid(strDate, 1, 4)
                strWork = Mid(strDate, 3, 2)
                strMM = Mid(strDate, 5, 2)
                strDD = Mid(strDate, 7, 2)
            Case 6
                ' A YY from 90 to 99 is read as 19YY; any other YY takes the current century, so
                ' "05" becomes 2005 while the current year is in the 2000s.
                If Mid(strDate, 1, 2) >= "90" And Mid(strDate, 1, 2) <= "99" Then
                    strYYYY = "19" & Mid(strDate, 1, 2)
                Else
                    strYYYY = Mid(strYY, 1, 2) & Mid(strDate, 1, 2)
                End If
                strWork = Mid(strDate, 1, 2)
                strMM = Mid(strDate, 3, 2)
                strDD = Mid(strDate, 5, 2)
            Case 4
                '2000/04/01-edit-start--------------------------
                If Mid(strDate, 1, 2) = "01" And strMM = "12" Then
                    Dim strYCalc As String
                    strYCalc = Val(strYY) + 1
                    strYYYY = strYCalc
                Else
                    strYYYY = strYY
                End If
                '--------------------------2000/04/01-edit-start
                strWork = Mid(strYY, 3, 2)
                strMM = Mid(strDate, 1, 2)
                strDD = Mid(strDate, 3, 2)
            Case Else
                Return String.Empty
        End Select

        '妥当性チェック　妥当であれば西暦返信
        strWork = "#" & strMM & "/" & strDD & "/" & strYYYY & "#"

        ' IsDate checks the #MM/DD/YYYY# form, so impossible values such as month 13 or a 30th of
        ' February return empty; a valid date is returned as YYYYMMDD.
        If IsDate(strWork) = False Then
            Return String.Empty
        Else
            strWork = strYYYY & strMM & strDD
            Return strWork
        End If

    End Function

#End Region
End Class

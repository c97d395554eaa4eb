' Builds one comma-separated text line from a DataRow, writing one field for each column-layout
' entry in aryCol, taken in aryCol's index order. ConvDataCSV picks each field's format first by
' the DataTable column's .NET type, then by the entry's strType code (X, N, 9, S9, 9S, S9E) and
' its strFormat code (LYMD, SYMD, LTIME, STIME, WYMD). Any exception while a field is built is
' caught for that field alone. The field is then written from a fallback: the current date or
' time, a zero in the entry's sign layout, or strStatic. At the position intIDTPOS, the quoted
' strIDENT is written ahead of that entry's field. The date helpers ITZ09B.GetWareki and
' ITZ09B.GetSeireki are always given the first table of ITZ09E.p_dsiTeranConf.
Option Strict Off
Option Explicit On 

Imports ITYP.ClsITY00A
Imports ITYP.ClsITY00C
Imports ITYP.ClsITY00D

'*---------------------------------------------------------------------------------*
'*  クラス      :Form
'*  処理名     :カンマ編集
'*  関連tbl     :なし
'*  機能概要    :
'*
'*  備考        :
'*  作成        :2003/09/10
'*---------------------------------------------------------------------------------*
Partial Public Class ClsITZ09H


    '------------------------------------------------------------------------------------
    '   メンバー変数定義
    '------------------------------------------------------------------------------------



    '****************************************************
    '   CSV形式への変換
    '----------------------------------------------------
    '   <PARAM>
    '       ByVal   inRow As DataRow        : データロウ
    '       ByVal   otStr As String         : 変換後の文字列
    '   <RETURN>
    '
    '----------------------------------------------------
    Public Function ConvDataCSV(ByVal inRow As DataRow, ByRef otStr As String) As Boolean

        Dim intPos As Integer       '   位置
        Dim ii As Integer
        Dim wkStr As String                '   認証ファイル出力データ
        ' Numeric value of the current field; its sign only decides the sign character, and the
        ' text written is built from its absolute value.
        Dim wkVal As Double
        Dim wkFmt As String
        ' Text of the current field before the comma and any quotes are added.
        Dim wkWriteValue As String          '   書込む値
        ' Timestamp fixed once per call; every null-date and date-fallback branch reads it back
        ' through CDate, while the LTIME and STIME branches call Now again.
        Dim wkDatetime As String            '   現在日付（YYYY/MM/DD HH:MM:SS）
        ' Layout entry for the current field: intPos, strBindCol (the key into inRow and its
        ' table), strType, strFormat, strDefault and strStatic drive every branch below.
        Dim uCol As structCol
        Dim dtbl As DataTable

        wkDatetime = Now.ToString

        '   現在日付作成（西暦)
        If Format(DateTime.Now, "yyyy").Length < 4 Then
            ' When the current culture formats the year with fewer than four digits, the date is
            ' rebuilt from yyMMdd through ITZ09B.GetSeireki and ITZ09B.EditDateSrash; the result
            ' must still parse with CDate, because the date branches convert it back.
            wkDatetime = ITZ09B.EditDateSrash(ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))) & " " _
                         & Format(DateTime.Now, "HH:mm:ss")
        Else
            wkDatetime = Format(DateTime.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        wkStr = String.Empty

        '   データ項目での編集
        '--- Add 2011/05/09 -----
        Dim DQ As String        '"編集用
        ' Chr(34) is the double quote put around X and N fields and around every String-typed
        ' column.
        DQ = Chr(34)

        Dim KMA As String       ',編集用
        KMA = ","
        '------------------------
        If IsNothing(inRow) Then
            ' A missing row is reported in a message box and returns False before otStr is
            ' assigned, so the caller's otStr keeps what it held.
            MsgBox("パラメータエラー")
            Return False
        End If

        '   テーブル定義体の設定
        dtbl = inRow.Table

        ' From here on, an early False return leaves otStr empty, because the built line is only
        ' copied into it at the end.
        otStr = String.Empty
        wkStr = String.Empty

        ' 汎用化2014/07/03

        For ii = 1 To aryCol.Count

            ' Entries are read by zero-based index, so fields follow aryCol's index order, not
            ' intPos; an empty aryCol gives True with an empty line.
            uCol = CType(aryCol.GetByIndex(ii - 1), structCol)

            ' Each entry has its own Try, so a failing field is replaced in the Catch block and
            ' the loop carries on with the next entry.
            Try
                ' intPos is set before anything that can throw, so the Catch block can still tell
                ' whether this entry is at the identifier position.
                intPos = uCol.intPos
                '   識別ID位置なのか
                If intPos = intIDTPOS Then
                    ' The identifier is an extra quoted field written before this entry's own
                    ' value, so each entry matching intIDTPOS adds one field to the line.
                    wkWriteValue = strIDENT
                    ' Separator rule used throughout: a comma is added only when wkStr already
                    ' holds text, so the first written field has none.
                    If wkStr <> String.Empty Then
                        wkStr = wkStr & KMA
                    End If
                    wkStr = wkStr & DQ & wkWriteValue & DQ
                End If

                ' DataColumnCollection.Item returns Nothing for an unknown name, so an entry whose
                ' strBindCol is not in the table throws here; its whole field then comes from the
                ' Catch block.
                Select Case dtbl.Columns.Item(uCol.strBindCol).DataType.ToString

                    Case "System.String"        '   文字列型
                        ' A null X column with a configured default takes the default. Any other
                        ' DBNull cannot be converted to String, so such a null raises here. The
                        ' Catch block then writes it from strStatic or the current date or time,
                        ' not from the defaults below.
                        If IsDBNull(inRow.Item(uCol.strBindCol)) And uCol.strType = "X" And Not IsNothing(uCol.strDefault) Then
                            wkWriteValue = uCol.strDefault
                        Else
                            wkWriteValue = inRow.Item(uCol.strBindCol)
                        End If

                        Select Case uCol.strType

                            Case "X"        '   文字列型の場合
                                If IsDBNull(Trim(wkWriteValue)) Then
                                    If Not IsDBNull(uCol.strDefault) Then
                                        wkWriteValue = uCol.strDefault
                                    Else
                                        wkWriteValue = ""
                                    End If
                                End If

                            Case "N"        '   漢字列の場合
                                If IsDBNull(Trim(wkWriteValue)) Then
                                    If Not IsDBNull(uCol.strDefault) Then
                                        wkWriteValue = uCol.strDefault
                                    Else
                                        wkWriteValue = ""
                                    End If
                                End If

                            Case "9"    '   数字列の場合
                                If IsDBNull(Trim(wkWriteValue)) Then
                                    If Not IsNumeric(uCol.strDefault) Then
                                        wkWriteValue = uCol.strDefault
                                    Else
                                        wkWriteValue = "0"
                                    End If
                                End If

                            Case "S9"   '   数字で符号あり（前符号）
                                If IsDBNull(Trim(wkWriteValue)) Then
                                    If Not IsNumeric(uCol.strDefault) Then
                                        wkWriteValue = uCol.strDefault
                                    Else
                                        wkWriteValue = "0"
                                    End If
                                End If

                            Case "9S"   '   数字で符号あり（後符号）
                                If IsDBNull(Trim(wkWriteValue)) Then
                                    If Not IsNumeric(uCol.strDefault) Then
                                        wkWriteValue = uCol.strDefault
                                    Else
                                        wkWriteValue = "0"
                                    End If
                                End If

                            Case "S9E"
                                If IsDBNull(Trim(wkWriteValue)) Then
                                    If Not IsNumeric(uCol.strDefault) Then
                                        wkWriteValue = uCol.strDefault
                                    Else
                                        wkWriteValue = "0"
                                    End If
                                End If
                        End Select
                        If wkStr <> String.Empty Then
                            wkStr = wkStr & KMA
                        End If
                        ' String-typed columns are always quoted, whatever strType says, and the
                        ' value is written as read, with no padding or sign.
                        wkStr = wkStr & DQ & wkWriteValue & DQ

                    Case "System.DateTime"      '   Date時刻型

                        ' Date columns split on strType: X and N get slashes or colons and quotes,
                        ' and every other type gets bare digits, plus a "+" for the signed types.
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            '   日付型の場合
                            If IsDBNull(inRow.Item(uCol.strBindCol)) Then
                                '------------------------------------
                                '   日付、時刻項目
                                '------------------------------------
                                Select Case uCol.strFormat
                                    Case "LYMD"     ' 年月日（４桁）
                                        ' A null date is filled from the current date or time
                                        ' rather than left empty; an unknown format code gives an
                                        ' empty quoted field.
                                        wkWriteValue = Format(CDate(wkDatetime), "yyyy/MM/dd")
                                    Case "SYMD"     ' 年月日（２桁）
                                        wkWriteValue = Format(CDate(wkDatetime), "yy/MM/dd")
                                    Case "LTIME"    ' 時分秒（６桁）
                                        wkWriteValue = Format(Now, "HH:mm:ss")
                                    Case "STIME"    ' 時分（４桁）
                                        wkWriteValue = Format(Now, "HH:mm")
                                    Case "WYMD"     ' 和暦年月日（６桁）
                                        wkWriteValue = ITZ09B.GetWareki(Format(CDate(wkDatetime), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                    Case Else
                                        wkWriteValue = ""
                                End Select
                            Else
                                '------------------------------------
                                '   日付、時刻項目
                                '------------------------------------
                                Select Case uCol.strFormat
                                    Case "LYMD"     ' 年月日（４桁）
                                        ' A present value goes through VB Format with the same
                                        ' patterns; a format code not listed falls back to
                                        ' yyyy/MM/dd.
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "yyyy/MM/dd")
                                    Case "SYMD"     ' 年月日（２桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "yy/MM/dd")
                                    Case "LTIME"    ' 時分秒（６桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "HH:mm:ss")
                                    Case "STIME"    ' 時分（４桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "HH:mm")
                                    Case "WYMD"     ' 和暦年月日（６桁）
                                        wkWriteValue = ITZ09B.GetWareki(Format(inRow.Item(uCol.strBindCol), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                    Case Else
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "yyyy/MM/dd")
                                End Select
                            End If
                        Else
                            ' Non-X/N types fill null dates from the current date or time too, but
                            ' without separators: LYMD gives eight digits yyyyMMdd, LTIME six
                            ' digits HHmmss.
                            If IsDBNull(inRow.Item(uCol.strBindCol)) Then
                                '------------------------------------
                                '   日付、時刻項目
                                '------------------------------------
                                Select Case uCol.strFormat
                                    Case "LYMD"     ' 年月日（４桁）
                                        wkWriteValue = Format(CDate(wkDatetime), "yyyyMMdd")
                                    Case "SYMD"     ' 年月日（２桁）
                                        wkWriteValue = Format(CDate(wkDatetime), "yyMMdd")
                                    Case "LTIME"    ' 時分秒（６桁）
                                        wkWriteValue = Format(Now, "HHmmss")
                                    Case "STIME"    ' 時分（４桁）
                                        wkWriteValue = Format(Now, "HHmm")
                                    Case "WYMD"     ' 和暦年月日（６桁）
                                        wkWriteValue = ITZ09B.GetWareki(Format(CDate(wkDatetime), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                    Case Else
                                        ' Here an unknown format code with a null date writes a
                                        ' bare 0, unlike the empty quoted field of the X and N
                                        ' branch.
                                        wkWriteValue = "0"
                                End Select
                            Else
                                '------------------------------------
                                '   日付、時刻項目
                                '------------------------------------
                                Select Case uCol.strFormat
                                    Case "LYMD"     ' 年月日（４桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "yyyyMMdd")
                                    Case "SYMD"     ' 年月日（２桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "yyMMdd")
                                    Case "LTIME"    ' 時分秒（６桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "HHmmss")
                                    Case "STIME"    ' 時分（４桁）
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "HHmm")
                                    Case "WYMD"     ' 和暦年月日（６桁）
                                        wkWriteValue = ITZ09B.GetWareki(Format(inRow.Item(uCol.strBindCol), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                    Case Else
                                        wkWriteValue = Format(inRow.Item(uCol.strBindCol), "yyyyMMdd")
                                End Select
                            End If

                            ' A date is never negative, so the signed types only ever gain a "+":
                            ' in front for S9 and S9E, at the end for 9S (SYMD with 9S gives
                            ' yyMMdd+).
                            Select Case uCol.strType
                                Case "S9"   '   数字で符号あり（前符号）
                                    wkWriteValue = "+" & wkWriteValue
                                Case "9S"   '   数字で符号あり（後符号）
                                    wkWriteValue = wkWriteValue & "+"
                                Case "S9E"
                                    wkWriteValue = "+" & wkWriteValue
                            End Select
                        End If

                        If wkStr <> String.Empty Then
                            wkStr = wkStr & KMA
                        End If
                        ' Quoting uses the same X/N test, so digit-only date fields stay unquoted.
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            '   日付型の場合
                            wkStr = wkStr & DQ & wkWriteValue & DQ
                        Else
                            wkStr = wkStr & wkWriteValue
                        End If

                    Case "System.Double"        '   数字型
                        '   数値の場合
                        '   編集
                        wkWriteValue = inRow.Item(uCol.strBindCol)
                        ' A DBNull has already failed on the assignment to String above and gone
                        ' to the Catch block; here non-numeric text is accepted only when
                        ' strDefault trims to "0".
                        If IsNumeric(wkWriteValue) Then
                            wkVal = CDbl(wkWriteValue)
                        Else
                            Select Case Trim(uCol.strDefault)
                                Case "0"
                                    wkVal = 0
                                Case Else
                                    ' Any other default aborts the whole row with False; the
                                    ' fields built so far are dropped and otStr stays empty.
                                    Return False
                            End Select
                        End If
                        ' The magnitude gets at least one integer digit, up to ten decimals and no
                        ' group separators, and the decimal point is dropped when no decimals
                        ' remain: -1234.5 becomes 1234.5, and 7 stays 7.
                        wkFmt = "###################0.##########"
                        wkWriteValue = Format(Math.Abs(wkVal), wkFmt)

                        ' Only S9, 9S and S9E write a sign: with -1234.5, S9 and S9E give -1234.5
                        ' and 9S gives 1234.5-, while 9, X and N write 1234.5 with the sign lost.
                        Select Case uCol.strType        '    符号編集
                            Case "S9"   '   数字で符号あり（前符号）
                                If wkVal < 0 Then
                                    wkWriteValue = "-" & wkWriteValue
                                Else
                                    wkWriteValue = "+" & wkWriteValue
                                End If
                            Case "9S"   '   数字で符号あり（後符号）
                                If wkVal < 0 Then
                                    wkWriteValue = wkWriteValue & "-"
                                Else
                                    wkWriteValue = wkWriteValue & "+"
                                End If
                            Case "S9E"
                                If wkVal < 0 Then
                                    wkWriteValue = "-" & wkWriteValue
                                Else
                                    wkWriteValue = "+" & wkWriteValue
                                End If
                        End Select

                        If wkStr <> String.Empty Then
                            wkStr = wkStr & KMA
                        End If
                        ' X and N numbers are quoted, giving "1234.5"; the 9 and signed types are
                        ' written bare.
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            wkStr = wkStr & DQ & wkWriteValue & DQ
                        Else
                            wkStr = wkStr & wkWriteValue
                        End If

                    ' Every other column type takes the same route as Double, but the magnitude is
                    ' formatted without decimal places.
                    Case Else       '   それ以外
                        ' A DBNull fails on this assignment as well and is written by the Catch
                        ' fallback.
                        wkWriteValue = inRow.Item(uCol.strBindCol)
                        '   数値の場合
                        '   編集
                        If IsNumeric(wkWriteValue) Then
                            wkVal = CDbl(wkWriteValue)
                        Else
                            Select Case Trim(uCol.strDefault)
                                Case "0"
                                    wkVal = 0
                                Case Else
                                    Return False
                            End Select
                        End If
                        wkFmt = "###################0"
                        Select Case uCol.strType
                            Case "X"
                                ' For X the text is kept as read rather than reformatted, except
                                ' that a value of exactly "0" becomes an empty field.
                                If wkWriteValue = "0" Then
                                    wkWriteValue = ""
                                End If
                            Case Else
                                ' Other types write the magnitude only: -42 becomes 42 here and
                                ' regains its sign in the sign step below.
                                wkWriteValue = Format(Math.Abs(wkVal), wkFmt)
                        End Select


                        '   フォーマットタイプごとでの処理
                        Select Case uCol.strFormat
                            ' Format codes pass the digit string through ITZ09A.LeftB or
                            ' ITZ09A.MidB with the widths shown, and WYMD hands the LeftB result
                            ' to ITZ09B.GetSeireki; for X this acts on the raw text kept above.
                            Case "LYMD"
                                wkWriteValue = ITZ09A.LeftB(wkWriteValue, 8)
                            Case "SYMD"
                                wkWriteValue = ITZ09A.MidB(wkWriteValue, 3, 6)
                            Case "LTIME"
                                wkWriteValue = ITZ09A.LeftB(wkWriteValue, 6)
                            Case "STIME"
                                wkWriteValue = ITZ09A.LeftB(wkWriteValue, 4)
                            Case "WYMD"
                                wkWriteValue = ITZ09B.GetSeireki(ITZ09A.LeftB(wkWriteValue, 8), _
                                            ITZ09E.p_dsiTeranConf.Tables(0))
                        End Select
                        ' Same sign rule as for Double, applied after the format step, so the sign
                        ' character is not part of the widths above.
                        Select Case uCol.strType        '    符号編集
                            Case "S9"   '   数字で符号あり（前符号）
                                If wkVal < 0 Then
                                    wkWriteValue = "-" & wkWriteValue
                                Else
                                    wkWriteValue = "+" & wkWriteValue
                                End If
                            Case "9S"   '   数字で符号あり（後符号）
                                If wkVal < 0 Then
                                    wkWriteValue = wkWriteValue & "-"
                                Else
                                    wkWriteValue = wkWriteValue & "+"
                                End If
                            Case "S9E"
                                If wkVal < 0 Then
                                    wkWriteValue = "-" & wkWriteValue
                                Else
                                    wkWriteValue = "+" & wkWriteValue
                                End If
                        End Select

                        If wkStr <> String.Empty Then
                            wkStr = wkStr & KMA
                        End If
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            wkStr = wkStr & DQ & wkWriteValue & DQ
                        Else
                            wkStr = wkStr & wkWriteValue
                        End If

                End Select

            Catch ex As Exception
                ' A failed field starts empty; its fallback is picked by strFormat, and by strType
                ' only when strFormat is a non-empty code not listed; an empty strFormat, or
                ' Nothing, which VB compares equal to "", leaves it empty.
                wkWriteValue = ""
                Select Case uCol.strFormat
                    Case String.Empty
                    Case "LYMD"             ' 年月日（４桁）
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            ' Date and time codes stamp the current date or time, with separators
                            ' for X and N and digits only otherwise, matching the null-date output
                            ' of the Try path.
                            wkWriteValue = Format(CDate(wkDatetime), "yyyy/MM/dd")
                        Else
                            wkWriteValue = Format(CDate(wkDatetime), "yyyyMMdd")
                        End If
                    Case "SYMD"             ' 年月日（２桁）
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            wkWriteValue = Format(CDate(wkDatetime), "yy/MM/dd")
                        Else
                            wkWriteValue = Format(CDate(wkDatetime), "yyMMdd")
                        End If
                    Case "LTIME"     ' 時分秒（６桁）
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            wkWriteValue = Format(Now, "HH:mm:ss")
                        Else
                            wkWriteValue = Format(Now, "HHmmss")
                        End If
                    Case "STIME"     ' 時分（４桁）
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            wkWriteValue = Format(Now, "HH:mm")
                        Else
                            wkWriteValue = Format(Now, "HHmm")
                        End If
                    Case "WYMD"     ' 和暦年月日（６桁）
                        ' WYMD takes GetWareki's result and passes it through Format again with a
                        ' yy/MM/dd or yyMMdd pattern.
                        If uCol.strType = "X" Or uCol.strType = "N" Then
                            wkWriteValue = Format( _
                                        ITZ09B.GetWareki(Format(CDate(wkDatetime), "yyyyMMdd"), _
                                        ITZ09E.p_dsiTeranConf.Tables(0)), _
                                        "yy/MM/dd")
                        Else
                            wkWriteValue = Format( _
                                        ITZ09B.GetWareki(Format(CDate(wkDatetime), "yyyyMMdd"), _
                                        ITZ09E.p_dsiTeranConf.Tables(0)), _
                                        "yyMMdd")
                        End If
                    ' Numeric types get a zero in their sign layout ("0", "+0", "0+", "+0") unless
                    ' strStatic holds text; X and N get strStatic or stay empty, and any other
                    ' type stays empty.
                    Case Else 'デフォルトの場合
                        Select Case uCol.strType
                            Case "9"
                                wkWriteValue = "0"
                                ' strStatic is written as is, with no sign added, so it replaces
                                ' the zero outright.
                                If uCol.strStatic <> String.Empty Then
                                    wkWriteValue = uCol.strStatic
                                End If
                            Case "S9"
                                wkWriteValue = "+0"
                                If uCol.strStatic <> String.Empty Then
                                    wkWriteValue = uCol.strStatic
                                End If
                            Case "9S"
                                wkWriteValue = "0+"
                                If uCol.strStatic <> String.Empty Then
                                    wkWriteValue = uCol.strStatic
                                End If
                            Case "S9E"
                                wkWriteValue = "+0"
                                If uCol.strStatic <> String.Empty Then
                                    wkWriteValue = uCol.strStatic
                                End If
                            Case "X", "N"
                                If uCol.strStatic <> String.Empty Then
                                    wkWriteValue = uCol.strStatic
                                End If
                        End Select
                End Select
                '   識別ID位置なのか
                If intPos <> intIDTPOS Then
                    ' At the identifier position only strIDENT, already written in the Try block,
                    ' remains; the fallback for that entry is not written.
                    If wkStr <> String.Empty Then
                        wkStr = wkStr & KMA
                    End If
                    ' Here quoting depends on strType alone, so a failed String column with a
                    ' numeric type is written bare, although the Try path would have quoted it.
                    If uCol.strType = "X" Or uCol.strType = "N" Then
                        wkStr = wkStr & DQ & wkWriteValue & DQ
                    Else
                        wkStr = wkStr & wkWriteValue
                    End If
                End If
            End Try
        Next
        ' otStr gets the finished line without a trailing line break.
        otStr = wkStr
        ' True means every entry was processed; fields that failed were replaced by fallbacks
        ' without any report.
        Return True
    End Function


End Class
'▲2017/07/14 フィールド追加対応 TSV->CSV

' 汎用化2014/07/23

' Converts one DataRow into a fixed-length text record by walking the column definitions in aryCol
' in index order and appending each column's formatted value to motStr. The bound DataTable
' column's .NET type picks the path: string values are padded by field type (X, N, 9, S9, 9S),
' dates are formatted by strFormat, and numbers go through zero masks, signs and an implied
' decimal point. Any exception while converting a column sends that column to the Catch block,
' which emits a fixed value from strStatic or the current date or time instead, so the loop still
' moves on to the next column. The finished record is blank-padded to intRecLen, while a null row
' or a non-numeric number without a "0" default returns False. aryCol and intRecLen must be set up
' before the call.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class ClsITZ09H

#Region "電文作成処理"

    '-------------------------------------------------------------------------------
    '　機能：データセット行データ→電文データ変換関数
    '　引数：Byval  inRow        :データセットの１行分(DataRow)
    '　　　：ByRef  otStr　      :変換データランゲージ(String)
    '　　  ：Byval  blnVDF       :True=通常取引ファイル、False=訂正ファイル
    '　戻値：True=正常、False=異常
    '-------------------------------------------------------------------------------
    Public Function ConvData( _
        ByVal inRow As DataRow, ByRef otStr As String, ByVal blnVDF As Boolean) As Boolean


        Dim intLen As Integer                   '項目長
        ' strDateTime is a snapshot of the current date and time in a form CDate can read back;
        ' the LYMD, SYMD and WYMD defaults below use it, while LTIME and STIME read Now again.
        Dim strDateTime As String = Now.ToString()
        Dim motStr As String
        ' When the four-digit year pattern gives fewer than four characters under the current
        ' culture, the date is rebuilt through ITZ09B.GetSeireki from the two-digit-year text and
        ' the configuration table, then slash-edited by ITZ09B.EditDateSrash; otherwise the plain
        ' yyyy/MM/dd HH:mm:ss text is used.
        If Format(Date.Now, "yyyy").Length < 4 Then
            strDateTime = ITZ09B.EditDateSrash(ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))) + " " + Format(Date.Now, "HH:mm:ss")
        Else
            strDateTime = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If

        Dim intPos As Integer                   '項目開始位置
        Dim i As Integer                        'ループカウンタ
        Dim strData As String                   '項目内容
        Dim dit2 As Double
        Dim strint As String
        Dim strdec As String
        Dim strSign As String                   '符号
        ' motStr collects the record and is copied to otStr only at the end, so any Return False
        ' after otStr is reset leaves otStr empty.
        motStr = String.Empty

        Dim p_intPos As Integer                 'CSV変換用項目開始位置


        ' colCur is assigned outside the Try, so the Catch block can still read the definition of
        ' the column that failed.
        Dim colCur As structCol                 '項目定義構造体変数
        ' dtb1 supplies each bound column's .NET type, which chooses the conversion path below.
        Dim dtb1 As DataTable                   '定形フォーマットテーブルインスタンス


        'データセット行がブランクの場合、エラーとする。
        If IsNothing(inRow) Then
            ' Returns before otStr is reset, so in this case the caller's otStr keeps its previous
            ' value.
            MsgBox("パラメータエラー")
            Return False
        End If
        '定形フォーマットテーブル取得
        dtb1 = inRow.Table

        '帳票データ(一行分)→電文データ変換
        otStr = String.Empty

        'aryColは構造体を配列にしたデータ
        For i = 1 To aryCol.Count

            '定形フォーマットテーブルをフィールドに設定する。
            colCur = DirectCast(aryCol.GetByIndex(i - 1), structCol)
            ' Any exception while converting this column, such as a bound column name missing from
            ' the table or a DBNull in a numeric column, is handled in the Catch block, which
            ' appends a fallback value instead.
            Try
                '項目長を変数にセット
                intLen = colCur.intLen
                'CSV変換用に項目位置をセット
                p_intPos = colCur.intPos
                'データセットの項目タイプをチェック
                '文字型
                Select Case dtb1.Columns(colCur.strBindCol).DataType.ToString()
                    Case "System.String"
                        ' A null X column with a configured default takes the default. Assigning
                        ' any other DBNull value to the String variable throws, so such a null
                        ' goes to the Catch block and is filled there from the fixed value or the
                        ' current date and time.
                        If IsDBNull(inRow.Item(colCur.strBindCol)) And colCur.strType = "X" And Not IsNothing(colCur.strDefault) Then
                            strData = colCur.strDefault
                        Else
                            strData = inRow.Item(colCur.strBindCol)
                        End If
                        '定形フォーマットの内容をチェック
                        Select Case colCur.strType
                            '文字タイトルチェック
                            Case "X"
                                If IsDBNull(strData) Then
                                    If Not IsDBNull(colCur.strDefault) Then
                                        strData = colCur.strDefault
                                    End If
                                End If
                            Case "N"
                                If IsDBNull(Trim(strData)) Then
                                    strData = strData.PadRight(100, ChrW(&H3000))
                                    strData = ITZ09A.LeftB(strData, colCur.intLen)
                                Else
                                    ' A blank N value is filled with ideographic spaces (U+3000)
                                    ' to 100 characters and then cut to intLen by ITZ09A.LeftB.
                                    If Trim(strData) = String.Empty Then
                                        strData = strData.PadRight(100, ChrW(&H3000))
                                        strData = ITZ09A.LeftB(strData, colCur.intLen)
                                    End If
                                End If
                            ' Numeric text is zero-filled on the left, so "42" with intLen 5
                            ' becomes "00042"; a blank value takes intLen zeros from the literal.
                            ' PadLeft never shortens, so overlong text is cut only when the field
                            ' is appended.
                            Case "9"
                                If IsDBNull(Trim(strData)) Then
                                    strData = Left("00000000000000000000", colCur.intLen)
                                Else
                                    If Trim(strData) = String.Empty Then
                                        strData = Left("00000000000000000000", colCur.intLen)
                                    Else
                                        strData = strData.PadLeft(colCur.intLen, "0"c)
                                    End If
                                End If
                            ' Sign-first field: the digits fill intLen-1 positions and "+" goes in
                            ' front, so "123" with intLen 6 becomes "+00123"; a blank value
                            ' becomes "+" followed by zeros.
                            Case "S9"
                                If IsDBNull(Trim(strData)) Then
                                    strData = Left("+0000000000000000000", colCur.intLen)
                                Else
                                    If Trim(strData) = String.Empty Then
                                        strData = Left("+0000000000000000000", colCur.intLen)
                                    Else
                                        strData = strData.PadLeft(colCur.intLen - 1, "0"c)
                                        strData = "+" & strData
                                    End If
                                End If
                            ' Sign-last field: the same zero fill with "+" appended, so "12" with
                            ' intLen 4 becomes "012+"; a blank value takes the rightmost intLen
                            ' characters of the literal, such as "000+".
                            Case "9S"
                                If IsDBNull(Trim(strData)) Then
                                    strData = Right("0000000000000000000+", colCur.intLen)
                                Else
                                    If Trim(strData) = String.Empty Then
                                        strData = Right("0000000000000000000+", colCur.intLen)
                                    Else
                                        strData = strData.PadLeft(colCur.intLen - 1, "0"c)
                                        strData = strData & "+"
                                    End If
                                End If
                        End Select
                        '右側をブランク詰め、項目長以降はカット
                        motStr = motStr & ITZ09A.LeftB(ITZ09A.RPadB(strData, intLen), intLen)
                    Case "System.DateTime"              '日付型

                        ' A null date takes the current date or time in the layout named by
                        ' strFormat; an unknown strFormat falls back to yyyyMMdd, as for a
                        ' non-null value below.
                        If IsDBNull(inRow.Item(colCur.strBindCol)) Then
                            Select Case colCur.strFormat
                                Case "LYMD"
                                    strData = Format(CDate(strDateTime), "yyyyMMdd")
                                Case "SYMD"
                                    strData = Format(CDate(strDateTime), "yyMMdd")
                                Case "LTIME"
                                    strData = Format(Now, "HHmmss")
                                Case "STIME"
                                    strData = Format(Now, "HHmm")
                                Case "WYMD"
                                    ' WYMD passes the eight-digit date to ITZ09B.GetWareki
                                    ' together with the configuration table.
                                    strData = ITZ09B.GetWareki(Format(CDate(strDateTime), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                Case Else
                                    strData = Format(CDate(strDateTime), "yyyyMMdd")
                            End Select
                        Else
                            Select Case colCur.strFormat
                                Case "LYMD"
                                    strData = Format(inRow.Item(colCur.strBindCol), "yyyyMMdd")
                                Case "SYMD"
                                    strData = Format(inRow.Item(colCur.strBindCol), "yyMMdd")
                                Case "LTIME"
                                    strData = Format(inRow.Item(colCur.strBindCol), "HHmmss")
                                Case "STIME"
                                    strData = Format(inRow.Item(colCur.strBindCol), "HHmm")
                                Case "WYMD"
                                    strData = ITZ09B.GetWareki(Format(inRow.Item(colCur.strBindCol), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                                Case Else
                                    strData = Format(inRow.Item(colCur.strBindCol), "yyyyMMdd")
                            End Select
                        End If
                        '文字または半角数字なら左寄せ、0が先
                        If colCur.strType = "X" Or colCur.strType = "N" Then
                            strData = ITZ09A.RPadB(strData, intLen)
                        Else
                            strData = "00000000000000" & strData
                            strData = ITZ09A.RightB(strData, intLen)
                        End If

                        motStr = motStr & strData
                    Case "System.Double"

                        ' A DBNull throws here and is handled by the Catch block; non-numeric text
                        ' becomes 0 only when strDefault is "0", otherwise the whole conversion
                        ' returns False with otStr empty.
                        strData = inRow.Item(colCur.strBindCol)
                        If IsNumeric(strData) Then
                            dit2 = CDbl(strData)
                        Else
                            Select Case Trim(colCur.strDefault)
                                Case "0"
                                    dit2 = 0
                                Case Else
                                    Return False
                            End Select
                        End If
                        ' Builds the integer part of a Format mask: intLen minus the decimal
                        ' places, one fewer for signed types so the sign still fits; any other
                        ' type keeps all 14 zeros.
                        strint = "00000000000000"
                        Select Case colCur.strType
                            Case "9"
                                strint = Left(strint, colCur.intLen - colCur.intDecimal)
                            Case "S9"
                                strint = Left(strint, colCur.intLen - colCur.intDecimal - 1)
                            Case "9S"
                                strint = Left(strint, colCur.intLen - colCur.intDecimal - 1)
                        End Select

                        '少数部分の編集
                        If colCur.intDecimal <> 0 Then
                            strdec = "00000000000000"
                            strdec = Left(strdec, colCur.intDecimal)
                            strdec = "." + strdec
                        Else
                            strdec = ""
                        End If
                        '項目内容の編集
                        Select Case colCur.strFormat
                            Case "X", "N"
                            Case Else
                                strint = strint & strdec
                                strData = Format(System.Math.Abs(dit2), strint)
                        End Select

                        '符号の付加
                        Select Case colCur.strType
                            Case "S9"
                                If dit2 < 0 Then
                                    strData = "-" & strData
                                Else
                                    strData = "+" & strData
                                End If
                            Case "9S"
                                If dit2 < 0 Then
                                    strData = strData & "-"
                                Else
                                    strData = strData & "+"
                                End If
                        End Select

                        ' Dropping the point leaves the decimals implied by position; Right then
                        ' keeps the rightmost intLen characters, so excess high-order characters
                        ' are lost from the left.
                        strData = strData.Replace(".", Nothing)    '編集文字列から.を削除
                        strData = Right(strData, colCur.intLen) '編集結果をスライス
                        motStr = motStr & strData
                    Case Else
                        ' Other column types, such as integers, take the same path without a
                        ' decimal part; DBNull and non-numeric text are handled as for Double.
                        strData = inRow.Item(colCur.strBindCol)

                        If IsNumeric(strData) Then
                            dit2 = CDbl(strData)
                        Else
                            Select Case Trim(colCur.strDefault)
                                Case "0"
                                    dit2 = 0
                                Case Else
                                    Return False
                            End Select
                        End If

                        ' The mask is intLen zeros, or intLen-1 for signed types, so 42 in a type
                        ' 9 field of length 5 formats as "00042"; fractions are rounded away by
                        ' the integer mask.
                        strint = "00000000000000"
                        Select Case colCur.strType
                            Case "9"
                                strint = Left(strint, colCur.intLen)
                            Case "S9"
                                strint = Left(strint, colCur.intLen - 1)
                            Case "9S"
                                strint = Left(strint, colCur.intLen - 1)
                        End Select

                        '項目内容の編集
                        Select Case colCur.strFormat
                            Case "X", "N"
                            Case Else
                                strData = Format(System.Math.Abs(dit2), strint)
                        End Select
                        ' Date-like formats treat the digits as a packed date or time: LYMD keeps
                        ' the first 8 characters, SYMD takes 6 starting at the third, LTIME keeps
                        ' 6, STIME 4, and WYMD converts the first 8 through ITZ09B.GetWareki.
                        Select Case colCur.strFormat
                            Case "LYMD"
                                strData = ITZ09A.LeftB(strData, 8)
                            Case "SYMD"
                                strData = ITZ09A.MidB(strData, 3, 6)
                            Case "LTIME"
                                strData = ITZ09A.LeftB(strData, 6)
                            Case "STIME"
                                strData = ITZ09A.LeftB(strData, 4)
                            Case "WYMD"
                                strData = ITZ09B.GetWareki(ITZ09A.LeftB(strData, 8), ITZ09E.p_dsiTeranConf.Tables(0))
                            Case Else
                        End Select
                        '符号の付加
                        Select Case colCur.strType
                            Case "S9"
                                If dit2 < 0 Then
                                    strData = "-" & strData
                                Else
                                    strData = "+" & strData
                                End If
                            Case "9S"
                                If dit2 < 0 Then
                                    strData = strData & "-"
                                Else
                                    strData = strData & "+"
                                End If
                        End Select
                        ' X and N fields are blank-padded and cut to intLen; other types get
                        ' leading zeros and keep their rightmost intLen characters.
                        If colCur.strType = "X" Or colCur.strType = "N" Then
                            strData = ITZ09A.LeftB(ITZ09A.RPadB(strData, intLen), intLen)
                        Else
                            strData = ITZ09A.RightB("00000000000000" & strData, intLen)
                        End If
                        motStr = motStr & strData
                End Select
            Catch ex As Exception
                ' strData starts empty and the sign defaults to "+", so a column without a fixed
                ' value ends up as blanks or zeros.
                strData = String.Empty
                strSign = "+"

                ' An empty strFormat means a fixed value from strStatic shaped by strType; the
                ' date and time formats emit the current date or time; any other format leaves
                ' strData empty, so only padding is written.
                Select Case colCur.strFormat
                    Case String.Empty
                        '固定値処理
                        Select Case colCur.strType
                            Case "X"    '文字型、左寄せにして項目長分のブランク詰め
                                If colCur.strStatic <> String.Empty Then
                                    strData = colCur.strStatic
                                End If
                                ' Padding to 100 and then cutting with LeftB gives a left-aligned,
                                ' blank-filled field of intLen.
                                strData = strData.PadRight(100)
                                strData = ITZ09A.LeftB(strData, colCur.intLen)
                            Case "N"
                                If colCur.strStatic <> String.Empty Then
                                    strData = colCur.strStatic
                                End If
                                strData = strData.PadRight(100, ChrW(&H3000))
                                strData = ITZ09A.LeftB(strData, colCur.intLen)
                            Case "9"    '半角数字、0詰め
                                If colCur.strStatic <> String.Empty Then
                                    strData = colCur.strStatic
                                End If
                                ' Zero-fills on the left and keeps the rightmost intLen
                                ' characters, so a missing fixed value gives intLen zeros.
                                strData = strData.PadLeft(100, "0"c)
                                strData = ITZ09A.RightB(strData, colCur.intLen)
                            Case "S9"   '符号＋＋＋＋＋＋-
                                If colCur.strStatic <> String.Empty Then
                                    ' A signed fixed value carries its sign as its first character
                                    ' and the part taken by ITZ09A.MidB from the second position
                                    ' is zero-filled into intLen-1 places; with no fixed value and
                                    ' intLen 5 the result is "+0000".
                                    strData = ITZ09A.MidB(colCur.strStatic, 2, 0)
                                    strSign = ITZ09A.LeftB(colCur.strStatic, 1)
                                End If
                                strData = strData.PadLeft(100, "0"c)
                                strData = strSign & ITZ09A.RightB(strData, colCur.intLen - 1)
                            Case "9S"  '＋＋＋＋＋＋-符号
                                If colCur.strStatic <> String.Empty Then
                                    ' Here the sign is the last character of the fixed value; the
                                    ' digits before it are zero-filled, the sign appended and the
                                    ' result cut to intLen, so no fixed value with intLen 4 gives
                                    ' "000+".
                                    strData = ITZ09A.MidB(colCur.strStatic, 1, ITZ09A.LenB(colCur.strStatic) - 1)
                                    strSign = ITZ09A.RightB(colCur.strStatic, 1)
                                End If
                                strData = strData.PadLeft(100, "0"c) & strSign
                                strData = ITZ09A.RightB(strData, colCur.intLen)
                        End Select
                    Case "LYMD"
                        strData = Format(CDate(strDateTime), "yyyyMMdd")
                    Case "SYMD"
                        strData = Format(CDate(strDateTime), "yyMMdd")
                    Case "LTIME"
                        strData = Format(Now, "HHmmss")
                    Case "STIME"
                        strData = Format(Now, "HHmm")
                    Case "WYMD"
                        strData = ITZ09B.GetWareki(Format(CDate(strDateTime), "yyyyMMdd"), ITZ09E.p_dsiTeranConf.Tables(0))
                    Case Else
                End Select

                ' Final alignment for every fallback: X and N are blank-padded on the right,
                ' anything else gets leading zeros and is cut from the right to intLen.
                If colCur.strType = "X" Or colCur.strType = "N" Then
                    strData = ITZ09A.RPadB(strData, intLen)
                Else
                    strData = "00000000000000" & strData
                    strData = ITZ09A.RightB(strData, intLen)
                End If

                motStr = motStr & strData

            End Try
        Next

        ' The joined columns are blank-padded on the right to intRecLen before being handed back
        ' through otStr.
        motStr = ITZ09A.RPadB(motStr, intRecLen)
        otStr = motStr

        Return True
    End Function

#End Region
End Class

' Slices a fixed-position input record into fields and writes each converted field into a DataRow.
' The column definitions in aryCol drive the work: position, length, type code, format, implied
' decimals and bound column name. Each field passes two stages: the slice is cut with MidB and
' optionally trimmed, and numeric type codes are parsed into a shared working Double; then the
' value is stored according to the .NET type of the bound column in the row's table. The settings
' IRISUHENKAN and TRIMHENSHY are read through ITZ99Z.p_ITZ09E.GetConfInfo from the first table of
' p_dsSysConf. Both functions stop at the first failure and return False, leaving fields already
' written in the row; ConvDataForShipping also sends fields whose storage step throws outside the
' inner handlers to fixed SSM_ columns chosen by strStatic.
Option Strict Off
Option Explicit On

Partial Public Class ClsITZ09H

    ''=============================================================================
    ''' <summary>入力データをデータテーブル用に変換する
    ''' </summary>
    ''' <param name="inStr">入力データ文字列</param>
    ''' <param name="otRow">データテーブルの行オブジェクト</param>
    ''' <returns>成否 (True:成功、False:失敗)</returns>
    '''=============================================================================
    Public Function ConvData(ByVal inStr As String, _
                             ByRef otRow As DataRow _
                            ) As Boolean
        Dim fn_strTrimHensyu As String = String.Empty

        Const subLogId As String = "ConvData"
        '------------------------------------------------------------------------------
        '   パラメータチェック
        '------------------------------------------------------------------------------
        If IsNothing(inStr) = True Then
            ' A null input string shows a modal message box and returns False before the row is
            ' touched; the null row check below works the same way and must come before
            ' otRow.Table is read.
            MsgBox("パラメータエラー")
            Return (False)
        End If
        If IsDBNull(inStr) = True Then
            MsgBox("パラメータエラー")
            Return (False)
        End If

        If IsNothing(otRow) = True Then
            MsgBox("パラメータエラー")
            Return (False)
        End If

        ' 行のデータテーブルを取得する
        Dim dtCELL As DataTable = otRow.Table


        '======================================================================================
        '   インプット処理
        '======================================================================================
        '------------------------------------------------------------------------------
        '   Ⅰ.項目配列の設定
        '------------------------------------------------------------------------------
        'SystemMasterから出庫・売上入数変更フラグを取得する
        Dim hasTrimHensyu As Boolean = True
        Dim hasIrisuHenkan As Boolean
        Dim hensyuObj As DataRow()
        ' The setting is looked up once per call. When found, the VALUE of the first matching row
        ' is implicitly converted to Boolean (Option Strict Off); when not found, the DNM_IRISU
        ' zero-to-one substitution further down stays off. hasTrimHensyu starts True, so fields
        ' are trimmed until a FIL_CHR column changes it.
        If ITZ99Z.p_ITZ09E.GetConfInfo("IRISUHENKAN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), hensyuObj) Then
            hasIrisuHenkan = hensyuObj(0).Item("VALUE")
        Else
            hasIrisuHenkan = False
        End If

        '------------------------------------------------------------------------------
        '   対象レコード項目設定
        '------------------------------------------------------------------------------
        Dim i As Integer                    ' 配列Index(EXCEL)
        Dim ErrFlg As Integer               ' エラーフラグ
        Dim numTemp As Double               ' 作業変数(数値)
        Dim YMDTemp As Date                 ' 作業変数(年月日)
        Dim intIdx As Integer               ' 作業Index
        Dim colDef As structCol             ' 列定義
        Dim dataTypeName As String          ' データ項目名
        Dim strIn As String                 ' 転送元データ

        ' 項目数繰り返し
        For i = 1 To aryCol.Count
            Try
                ' GetByIndex is zero-based while the loop counter starts at 1, hence i - 1. Fields
                ' are processed in the collection's index order, which matters because the trim
                ' flag and numTemp carry over from one field to the next.
                colDef = CType(aryCol.GetByIndex(i - 1), structCol)   '項目定義(列の項目属性)

                '------------------------------------------------------------------------------
                '   転送元データ設定
                '------------------------------------------------------------------------------
                dataTypeName = colDef.strType

                ' Compares the seven characters from position 5 of the bound column name with
                ' FIL_CHR, so a name such as ABC_FIL_CHR1 matches. Only then is TRIMHENSHY
                ' re-read, and the value it sets stays in force for every later field of this
                ' call, including non-FIL_CHR ones, so column order decides which fields keep
                ' their spaces.
                If ITZ99Z.p_ITZ09A.MidB(colDef.strBindCol, 5, 7) = "FIL_CHR" Then
                    If ITZ99Z.p_ITZ09E.GetConfInfo("TRIMHENSHY", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), hensyuObj) Then
                        hasTrimHensyu = hensyuObj(0).Item("VALUE")
                    Else
                        hasTrimHensyu = True
                    End If
                End If

                ' The slice is cut from inStr by the definition's position and length. Unless the
                ' flag is False, both the numeric parsing below and String columns see the trimmed
                ' text.
                If Not hasTrimHensyu Then
                    'DB登録時に空白を保持する
                    strIn = ITZ09A.MidB(inStr, colDef.intPos, colDef.intLen)
                Else
                    '入力文字列を設定
                    strIn = Trim(ITZ09A.MidB(inStr, colDef.intPos, colDef.intLen))
                End If

                ' Type codes 9 and S9 rely on implicit string-to-Double conversion, so an empty or
                ' non-numeric slice throws and ends the call with False. Any other code, such as
                ' X, leaves numTemp holding the previous field's value until a storage branch
                ' below recomputes it.
                Select Case dataTypeName
                    Case "9"
                        numTemp = strIn
                    Case "S9"
                        numTemp = strIn
                    ' Trailing-sign format: the last character is always removed, and a minus
                    ' there negates the rest, so 0045- gives -45 and 0045+ gives 45. An empty
                    ' slice makes Left receive -1 and throw.
                    Case "9S"
                        ' 末尾の記号が-ならマイナスをつける
                        If Right(strIn, 1) = "-" Then
                            numTemp = CDbl(Left(strIn, Len(strIn) - 1)) * -1
                        Else
                            numTemp = CDbl(Left(strIn, Len(strIn) - 1))
                        End If
                    ' Conversion for this code is delegated to ConvS9EtoDbl.
                    Case "S9E"
                        numTemp = ConvS9EtoDbl(strIn)
                End Select
            Catch ex As Exception
                ' Any failure while reading the definition, slicing or parsing returns False at
                ' once; fields written earlier stay in otRow.
                ConvData = False
                Exit Function
            End Try

            '------------------------------------------------------------------------------
            '   属性毎・カラム毎での転送の型チェック
            '------------------------------------------------------------------------------
            '※このため、データベースのカラムのデータの型は、クラスのクライアントにのみ持たせる。
            Try
                ' Dispatches on the full type name of the bound column. If the name is absent from
                ' the table, Columns returns Nothing, the property access throws, and the empty
                ' outer Catch silently skips that field. Column types not listed, such as Decimal,
                ' write nothing.
                Select Case dtCELL.Columns(colDef.strBindCol).DataType.ToString
                    Case "System.String"
                        Try
                            If Not hasTrimHensyu Then
                                'DB登録時に空白を保持する
                                otRow.Item(colDef.strBindCol) = strIn
                            Else
                                '入力文字列を設定
                                otRow.Item(colDef.strBindCol) = Trim(strIn)
                            End If
                        Catch ex As Exception
                            ConvData = False
                            Exit Function
                        End Try

                    ' A DateTime column always re-parses the slice with CDbl whatever the type
                    ' code, so the first-stage numTemp is replaced.
                    Case "System.DateTime"

                        Try
                            ' データ別編集
                            numTemp = CDbl(strIn)
                            'フォーマットは適切か？ 桁数が正しいか等？
                            Select Case colDef.strFormat
                                ' Each format places the digits of numTemp into a mask and then
                                ' implicitly converts that text to Date using the current culture.
                                ' LYMD expects eight digits shown as 4/2/2, SYMD six as 2/2/2,
                                ' LTIME six as 2:2:2 and STIME four as 2:2. An empty slice fails
                                ' CDbl above, and text that is not a valid date or time throws;
                                ' both return False.
                                Case "LYMD"
                                    YMDTemp = Format(numTemp, "0000/00/00")
                                Case "SYMD"
                                    YMDTemp = Format(numTemp, "00/00/00")
                                Case "LTIME"
                                    YMDTemp = Format(numTemp, "00:00:00")
                                Case "STIME"
                                    YMDTemp = Format(numTemp, "00:00")
                                Case "WYMD"
                                    ' WYMD first passes the number through ITZ09B.GetSeireki with
                                    ' the first table of ITZ09E.p_dsiTeranConf, then masks the
                                    ' result as six digits like SYMD.
                                    YMDTemp = Format(ITZ09B.GetSeireki(numTemp, ITZ09E.p_dsiTeranConf.Tables(0)), "00/00/00")
                                ' Unknown or empty format codes fall back to the eight-digit LYMD
                                ' mask.
                                Case Else
                                    YMDTemp = Format(numTemp, "0000/00/00")
                            End Select
                            otRow.Item(colDef.strBindCol) = YMDTemp
                        Catch ex As Exception
                            ConvData = False
                            Exit Function
                        End Try

                    ' Int16 and Int32 columns both store CInt(numTemp). Only type X is parsed
                    ' here, with an empty slice counting as 0; other codes reuse the first-stage
                    ' value. CInt rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4. A
                    ' value outside the Int16 range is rejected by the row, and the call returns
                    ' False.
                    Case "System.Int16"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If

                            otRow.Item(colDef.strBindCol) = CInt(numTemp)
                        Catch ex As Exception
                            ConvData = False
                            Exit Function
                        End Try

                    Case "System.Int32"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If

                            otRow.Item(colDef.strBindCol) = CInt(numTemp)
                        Catch ex As Exception
                            ConvData = False
                            Exit Function
                        End Try

                    Case "System.Double"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If
                            ' With no implied decimals the parsed value is stored as is; otherwise
                            ' it is divided by ten to the power intDecimal, so slice 12345 with
                            ' intDecimal 2 stores 123.45.
                            If colDef.intDecimal = 0 Then
                                '入数変更無しの場合消えたから、戻す
                                If colDef.strBindCol = "DNM_IRISU" And hasIrisuHenkan = True Then
                                    If numTemp = 0 Then
                                        numTemp = 1
                                    End If
                                End If
                                otRow.Item(colDef.strBindCol) = numTemp
                            Else
                                otRow.Item(colDef.strBindCol) = numTemp / (10 ^ colDef.intDecimal)
                            End If


                        Catch ex As Exception
                            ConvData = False
                            Exit Function
                        End Try

                    Case "System.Single"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If
                            If colDef.intDecimal = 0 Then
                                otRow.Item(colDef.strBindCol) = CSng(numTemp)
                            Else
                                ' Same scaling as the Double branch but narrowed with CSng, which
                                ' keeps about seven significant digits, so long values lose
                                ' precision. There is no DNM_IRISU substitution here.
                                otRow.Item(colDef.strBindCol) = CSng(numTemp / (10 ^ colDef.intDecimal))
                            End If
                        Catch ex As Exception
                            ConvData = False
                            Exit Function
                        End Try

                End Select

            Catch ex As Exception
            End Try
        Next

        ' Reached only when every field was either stored or skipped by the outer Catch.
        ConvData = True
    End Function


    ''=============================================================================
    ''' <summary>入力データをデータテーブル用に変換する
    ''' </summary>
    ''' <param name="inStr">入力データ文字列</param>
    ''' <param name="otRow">データテーブルの行オブジェクト</param>
    ''' <returns>成否 (True:成功、False:失敗)</returns>
    '''=============================================================================
    Public Function ConvDataForShipping(ByVal inStr As String, _
                             ByRef otRow As DataRow _
                            ) As Boolean
        Dim fn_strTrimHensyu As String = String.Empty       ' スペース削除の有無を表す変数
        Const subLogId As String = "ConvData"
        '
        '------------------------------------------------------------------------------
        '   パラメータチェック
        '------------------------------------------------------------------------------
        If IsNothing(inStr) = True Then
            MsgBox("パラメータエラー")
            Return (False)
        End If
        If IsDBNull(inStr) = True Then
            MsgBox("パラメータエラー")
            Return (False)
        End If

        If IsNothing(otRow) = True Then
            MsgBox("パラメータエラー")
            Return (False)
        End If

        '行のデータテーブルを取得する
        Dim dtCell As DataTable = otRow.Table

        '======================================================================================
        '   インプット処理
        '======================================================================================
        '------------------------------------------------------------------------------
        '   Ⅰ.項目配列の設定
        '------------------------------------------------------------------------------
        'SystemMasterから出庫・売上入数変更フラグを取得する
        Dim hasTrimHensyu As Boolean = True
        Dim hasIrisuHenkan As Boolean
        Dim hensyuObj As DataRow()
        ' Setup and the first stage mirror ConvData, with the same per-call IRISUHENKAN lookup and
        ' the same trim flag carried from field to field.
        If ITZ99Z.p_ITZ09E.GetConfInfo("IRISUHENKAN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), hensyuObj) Then
            hasIrisuHenkan = hensyuObj(0).Item("VALUE")
        Else
            hasIrisuHenkan = False
        End If

        '------------------------------------------------------------------------------
        '   対象レコード項目設定
        '------------------------------------------------------------------------------
        Dim i As Integer                    ' 配列Index(EXCEL)
        Dim ErrFlg As Integer               ' エラーフラグ
        Dim numTemp As Double               ' 作業変数(数値)
        Dim YMDTemp As Date                 ' 作業変数(年月日)
        Dim intIdx As Integer               ' 作業Index
        Dim colDef As structCol             ' 列定義
        Dim dataTypeName As String          ' データ項目名
        Dim strIn As String                 ' 転送元データ

        '項目数だけ繰り返し
        For i = 1 To aryCol.Count
            Try
                colDef = CType(aryCol.GetByIndex(i - 1), structCol)   '項目定義(列の項目属性)
                '------------------------------------------------------------------------------
                '   転送元データ設定
                '------------------------------------------------------------------------------
                dataTypeName = colDef.strType

                If ITZ99Z.p_ITZ09A.MidB(colDef.strBindCol, 5, 7) = "FIL_CHR" Then
                    If ITZ99Z.p_ITZ09E.GetConfInfo("TRIMHENSHY", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), hensyuObj) Then
                        hasTrimHensyu = hensyuObj(0).Item("VALUE")
                    Else
                        hasTrimHensyu = True
                    End If
                End If

                If Not hasTrimHensyu Then
                    'DB登録時に空白を保持する
                    strIn = ITZ09A.MidB(inStr, colDef.intPos, colDef.intLen)
                Else
                    '入力文字列を設定し、空白をカットする
                    strIn = Trim(ITZ09A.MidB(inStr, colDef.intPos, colDef.intLen))
                End If

                ' Unlike ConvData there is no S9E case, so an S9E field is not parsed here and
                ' numTemp keeps the previous field's value for the storage stage.
                Select Case dataTypeName
                    Case "9"
                        ' データ別編集
                        numTemp = strIn
                    Case "S9"
                        ' データ別編集
                        numTemp = strIn
                    Case "9S"
                        ' データ別編集
                        If Right(strIn, 1) = "-" Then
                            '末尾の記号が-なら頭にマイナスをつける
                            numTemp = CDbl(Left(strIn, Len(strIn) - 1)) * -1
                        Else
                            numTemp = CDbl(Left(strIn, Len(strIn) - 1))
                        End If
                End Select
            Catch ex As Exception
                ' As in ConvData, a first-stage failure returns False with earlier fields left in
                ' the row.
                ConvDataForShipping = False
                Exit Function
            End Try

            '------------------------------------------------------------------------------
            '   属性毎・カラム毎での転送の型チェック
            '------------------------------------------------------------------------------
            '※このため、データベースのカラムのデータの型は、クラスのクライアントにのみ持たせる。
            Try
                ' Storage matches ConvData except when an exception escapes the inner handlers,
                ' for example when the bound column is not in the table and Columns returns
                ' Nothing. In that case the Catch below redirects the field instead of skipping
                ' it.
                Select Case dtCell.Columns(colDef.strBindCol).DataType.ToString
                    Case "System.String"
                        Try
                            If Not hasTrimHensyu Then
                                'DB登録時に空白を保持する
                                otRow.Item(colDef.strBindCol) = strIn
                            Else
                                '入力文字列を設定
                                otRow.Item(colDef.strBindCol) = Trim(strIn)
                            End If
                        Catch ex As Exception
                            ConvDataForShipping = False
                            Exit Function
                        End Try

                    Case "System.DateTime"

                        Try
                            ' データ別編集
                            numTemp = CDbl(strIn)
                            'フォーマットは適切か？ 桁数が正しいか等？
                            Select Case colDef.strFormat
                                Case "LYMD"
                                    YMDTemp = Format(numTemp, "0000/00/00")
                                Case "SYMD"
                                    YMDTemp = Format(numTemp, "00/00/00")
                                Case "LTIME"
                                    YMDTemp = Format(numTemp, "00:00:00")
                                Case "STIME"
                                    YMDTemp = Format(numTemp, "00:00")
                                Case "WYMD"
                                    YMDTemp = Format(ITZ09B.GetSeireki(numTemp, ITZ09E.p_dsiTeranConf.Tables(0)), "00/00/00")
                                Case Else
                                    YMDTemp = Format(numTemp, "0000/00/00")
                            End Select
                            otRow.Item(colDef.strBindCol) = YMDTemp
                        Catch ex As Exception

                            ConvDataForShipping = False

                            Exit Function

                        End Try
                    Case "System.Int16"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If
                            otRow.Item(colDef.strBindCol) = CInt(numTemp)
                        Catch ex As Exception

                            ConvDataForShipping = False
                            Exit Function
                        End Try

                    Case "System.Int32"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If
                            otRow.Item(colDef.strBindCol) = CInt(numTemp)
                        Catch ex As Exception
                            ConvDataForShipping = False
                            Exit Function
                        End Try

                    Case "System.Double"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If
                            If colDef.intDecimal = 0 Then
                                '入数変更無しの場合消えたから、戻す
                                If colDef.strBindCol = "DNM_IRISU" And hasIrisuHenkan = True Then
                                    If numTemp = 0 Then
                                        numTemp = 1
                                    End If
                                End If
                                otRow.Item(colDef.strBindCol) = numTemp
                            Else
                                otRow.Item(colDef.strBindCol) = numTemp / (10 ^ colDef.intDecimal)
                            End If

                        Catch ex As Exception
                            ConvDataForShipping = False
                            Exit Function
                        End Try

                    Case "System.Single"
                        Try
                            ' データ別編集
                            If dataTypeName = "X" Then
                                If strIn = String.Empty Then
                                    numTemp = 0
                                Else
                                    numTemp = CDbl(strIn)
                                End If
                            End If
                            If colDef.intDecimal = 0 Then
                                otRow.Item(colDef.strBindCol) = CSng(numTemp)
                            Else
                                otRow.Item(colDef.strBindCol) = CSng(numTemp / (10 ^ colDef.intDecimal))
                            End If
                        Catch ex As Exception
                            ConvDataForShipping = False
                            Exit Function
                        End Try
                End Select

            Catch ex As Exception
                ' The fallback, keyed by type code and strStatic, writes to fixed SSM_ columns
                ' with no implied-decimal scaling. Combinations not listed write nothing, and the
                ' loop continues. If the fixed column itself is missing, the assignment throws and
                ' the call returns False.
                Select Case colDef.strType
                    Case "X"
                        ' For X fields, SFU and KFU store the slice text, trimmed or not according
                        ' to the flag, while SEI and SHM parse it with an empty slice counting as
                        ' 0.
                        Select Case colDef.strStatic
                            Case "SFU"
                                Try
                                    otRow.Item("SSM_SU_FU") = strIn
                                Catch ex4 As Exception
                                    ConvDataForShipping = False
                                    Exit Function
                                End Try
                            Case "KFU"
                                Try
                                    otRow.Item("SSM_KIN_FU") = strIn
                                Catch ex33 As Exception
                                    ConvDataForShipping = False
                                    Exit Function
                                End Try
                            Case "SEI"
                                Try
                                    ' データ別編集
                                    If strIn = String.Empty Then
                                        numTemp = 0
                                    Else
                                        numTemp = CDbl(strIn)
                                    End If
                                    otRow.Item("SSM_SEI_DT") = numTemp
                                Catch ex2 As Exception
                                    ConvDataForShipping = False
                                    Exit Function
                                End Try
                            Case "SHM"
                                Try
                                    ' データ別編集
                                    If strIn = String.Empty Then
                                        numTemp = 0
                                    Else
                                        numTemp = CDbl(strIn)
                                    End If
                                    otRow.Item("SSM_SHO_DT") = numTemp
                                Catch ex3 As Exception
                                    ConvDataForShipping = False
                                    Exit Function
                                End Try
                        End Select

                    Case "9"
                        ' Type 9 fields reach here only after their first-stage conversion
                        ' succeeded. The slice is parsed again and stored: NGK goes into
                        ' SSM_GEN_GAK, GEN into SSM_SEI_GAK and BAI into SSM_BAI_GAK, so slice
                        ' 1500 under GEN stores 1500.
                        Select Case colDef.strStatic
                            Case "NGK"
                                Try
                                    ' データ別編集
                                    If strIn = String.Empty Then
                                        numTemp = 0
                                    Else
                                        numTemp = CDbl(strIn)
                                    End If
                                    otRow.Item("SSM_GEN_GAK") = numTemp
                                Catch ex3 As Exception
                                    ConvDataForShipping = False
                                    Exit Function

                                End Try

                            Case "GEN"
                                Try
                                    ' データ別編集
                                    If strIn = String.Empty Then
                                        numTemp = 0
                                    Else
                                        numTemp = CDbl(strIn)
                                    End If
                                    otRow.Item("SSM_SEI_GAK") = numTemp
                                Catch ex3 As Exception
                                    ConvDataForShipping = False
                                    Exit Function
                                End Try

                            Case "BAI"
                                Try
                                    ' データ別編集
                                    If strIn = String.Empty Then
                                        numTemp = 0
                                    Else
                                        numTemp = CDbl(strIn)
                                    End If
                                    otRow.Item("SSM_BAI_GAK") = numTemp
                                Catch ex3 As Exception
                                    ConvDataForShipping = False
                                    Exit Function
                                End Try
                        End Select
                End Select
            End Try
        Next
        ' True means every field was stored, redirected or skipped without a failure.
        ConvDataForShipping = True
    End Function


End Class

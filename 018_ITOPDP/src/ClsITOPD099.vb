' Provides shared helpers for a screen class. It reads default delivery and receipt dates from
' ITTDNH for the chain and vendor codes held in an ITZ99Z object, and it runs single-value table
' lookups cached by SQL text. It also rounds decimals half up, up or down to a given digit, and
' applies property settings from a DataTable onto header controls and numbered detail controls.
' GetDefNouhinDate and the ITZ99Z members it reads depend on ITZ99Z being set by a constructor.
' The other helpers take their data-access object or DataTable as arguments. Results come back as
' return values or in the public date fields.
Imports ITZP ' #6-2
Imports ITBP.ClsITB999 ' #6-2
Imports ITOP.ClsITOPD03  '#6-2
Imports ITOP.ClsITOPD04'#6-2
Imports ITOP.ClsITOPD05'#6-2
Imports ITOP.ClsITOPD09A'#6-2
Imports ITOP.ClsITOPD09B'#6-2
Imports ITOP.ClsITOPD10'#6-2
Imports ITYP.ClsITY011 '#6-2
Imports ITYP.ClsITY012   '#6-2
Imports ITYP.ClsITY013  ' #6-2

Public Class ClsITOPD099

#Region "Property"

    ''' <summary>
    ''' Source of p_strChainCD, p_strVenderCD and the data-access object p_ITZ09D that
    ''' GetDefNouhinDate reads. The lookups, rounding and property helpers do not use it.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z

    Public          p_intDISP_Num As Integer = 0                   'DISP_Num FROM ITZ114 7-1

    Public          p_blnAllowNoPick As Boolean '3-2
    Public          p_blnAllowNoDen As Boolean '6-2


    ''' <summary>
    ''' Earliest DNH_TNH_DT found by GetDefNouhinDate, or Now when none is found. p_datDefRcvhinDate
    ''' holds the earliest DNH_RCV_DT under the same rule.
    ''' </summary>
    Public p_datDefNouhinDate As Date   '#7-2
    Public p_datDefRcvhinDate As Date   '#7-2

#End Region

#Region "Method"

#Region "Constructor"

    '#6-2
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Builds a new ITZ99Z of its own, passing False, instead of sharing one from a caller.
        ITZ99Z = New ITZP.ClsITZ99Z(False)

        'Initial
        InitIT099()

    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)

        ' Keeps the caller's instance, so GetDefNouhinDate uses the caller's chain and vendor
        ' codes and the caller's p_ITZ09D reader.
        ITZ99Z = paraITZ99Z

        'Initial
        InitIT099()

    End Sub


    ''' <summary>
    ''' Initial Common Method
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitIT099()

    End Sub

#End Region

#Region "PublicMethod"

    '#7-2
    Public Sub GetDefNouhinDate()
        ' Both dates are preset to Now, so any early Exit Sub or empty result leaves Now as the
        ' default.
        p_datDefNouhinDate = Now
        p_datDefRcvhinDate = Now


        Dim SQL As String

        'CAB NO,PACK LINENO
        SQL = " SELECT MIN(ITTDNH.DNH_TNH_DT) as NOU "
        SQL += " FROM ITTDNH "
        ' Doubling single quotes lets the chain and vendor codes sit inside SQL string literals.
        SQL += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        SQL += "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        SQL += "  AND ITTDNH.DNH_SHK_DT IS NULL "
        ' Without the nonzero filter, a 0 stored in DNH_TNH_DT would become the minimum.
        SQL += "  AND ITTDNH.DNH_TNH_DT <> 0 "
        SQL += "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

        'PARA
        If Not ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, SQL) Then
            ' On failure, the receipt-date query below is also skipped, and both fields keep Now.
            Exit Sub
        End If

        'SELECT
        With ITZ99Z.p_ITZ09D

            If .p_oleRdr.Read Then

                Dim strNou As String
                ' MIN returns one row even when nothing matches, so an empty NOU, not a missing
                ' row, is the usual no-data case.
                strNou = .GetString(.p_oleRdr, "NOU")

                If strNou <> "" Then

                    ' Turns an eight-character yyyyMMdd value into yyyy/MM/dd text so CDate can
                    ' parse it. Text that is not a valid date makes CDate throw, and nothing here
                    ' catches it.
                    strNou = Mid(strNou, 1, 4) & "/" & Mid(strNou, 5, 2) & "/" & Mid(strNou, 7, 2)
                    strNou = CDate(strNou)  '7-6

                    p_datDefNouhinDate = CDate(strNou)

                    ' The reader is closed here only when a date was read.
                    .p_oleRdr.Close()
                    .p_oleRdr = Nothing

                End If

            End If

        End With


        ' Same filters as the first query, except that rows with a null DNH_RCV_DT are left out
        ' instead of rows where the date is zero. The value is read as a date rather than as
        ' yyyyMMdd text.
        SQL = " SELECT MIN(ITTDNH.DNH_RCV_DT) as RCV "
        SQL += " FROM ITTDNH "
        SQL += " WHERE ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
        SQL += "  AND ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
        SQL += "  AND ITTDNH.DNH_SHK_DT IS NULL "
        SQL += "  AND ITTDNH.DNH_RCV_DT IS NOT NULL "
        SQL += "  AND ITTDNH.DNH_DEL_F = 0" & vbCrLf

        'PARA
        If Not ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, SQL) Then
            ' On failure, p_datDefNouhinDate keeps whatever the first query set, and
            ' p_datDefRcvhinDate stays Now.
            Exit Sub
        End If

        'SELECT
        With ITZ99Z.p_ITZ09D

            If .p_oleRdr.Read Then

                ' When no row matches, MIN yields null here. The Date.MinValue check below treats
                ' that result as no date.
                p_datDefRcvhinDate = .GetDate(.p_oleRdr, "RCV")

                .p_oleRdr.Close()
                .p_oleRdr = Nothing
            Else

            End If

        End With


        ' Date.MinValue marks that no receipt date was read, so Now is used instead.
        If p_datDefRcvhinDate = Date.MinValue Then
            p_datDefRcvhinDate = Now
        End If

    End Sub


    '
    ' 関数名   : GetTblVal
    ' 処理     : テーブルの値を取得する
    '            同じ SQL文 の場合、先に取得した値を保持する。(値は変わらないとして）
    ' 機能説明 :
    ' 備考     :
    '
    Friend Function GetTblVal(ByRef ITZ09D As ITZP.ClsITZ09D, _
                              ByVal strTable As String, _
                              ByVal strGetCol As String, _
                              ByVal ParamArray strWhere() As String) As String
        ' The Static cache lives as long as this instance and maps full SQL text to the first
        ' column of the first row. A repeated identical query skips the database, because the
        ' value is assumed not to change.
        Static Dicts As New Collections.SortedList
        Dim SQL As String
        Dim i As Integer

        SQL = "SELECT " & strGetCol & vbCrLf
        SQL = SQL & "FROM " & strTable & vbCrLf
        ' Conditions join as WHERE for the first and AND for the rest, and no conditions gives no
        ' WHERE clause. For example, table T, column A and conditions X=1, Y=2 give SELECT A FROM
        ' T WHERE X=1 AND Y=2.
        For i = 0 To strWhere.GetLength(0) - 1
            If i = 0 Then
                SQL = SQL & "WHERE " & strWhere(i) & vbCrLf
            Else
                SQL = SQL & "AND " & strWhere(i) & vbCrLf
            End If
        Next

        With ITZ09D

            ' A cached entry is returned even when it is an empty string from an earlier failed or
            ' empty query.
            If Dicts.ContainsKey(SQL) Then
                Return Dicts(SQL)
            End If

            'PARA
            If Not .OpenReader(.p_oleRdr, SQL) Then
                ' A failed open is cached as an empty string, so the same SQL is not retried by
                ' later calls on this instance.
                Dicts.Add(SQL, String.Empty)
                Return Dicts(SQL)
            End If

            'SELECT
            If Not .p_oleRdr.Read Then
                Dicts.Add(SQL, String.Empty)
                .p_oleRdr.Close()
                Return Dicts(SQL)
            Else
                ' Only column 0 of the first row is kept, and any further rows are ignored.
                Dicts.Add(SQL, .GetString(.p_oleRdr, 0))
                .p_oleRdr.Close()
                Return Dicts(SQL)
            End If

        End With


    End Function
    '
    ' 関数名   : GetTblVal
    ' 処理     : テーブルの値を取得する
    ' 機能説明 :
    ' 備考     :
    '
    Friend Function GetTblVal(ByVal blnSei As Boolean, _
                              ByRef ITZ09D As ITZP.ClsITZ09D, _
                              ByVal strTable As String, _
                              ByVal strGetCol As String, _
                              ByVal ParamArray strWhere() As String) As String
        Static Dicts As New Collections.SortedList
        Dim SQL As String
        Dim i As Integer

        ' Clearing the cache first means every call queries the database. It also keeps the Add
        ' below from colliding with a key left by an earlier call.
        Dicts.Clear()

        SQL = "SELECT " & strGetCol & vbCrLf
        SQL = SQL & "FROM " & strTable & vbCrLf
        For i = 0 To strWhere.GetLength(0) - 1
            If i = 0 Then
                SQL = SQL & "WHERE " & strWhere(i) & vbCrLf
            Else
                SQL = SQL & "AND " & strWhere(i) & vbCrLf
            End If
        Next

        With ITZ09D

            'PARA
            If Not .OpenReader(.p_oleRdr, SQL) Then
                Dicts.Add(SQL, String.Empty)
                Return Dicts(SQL)
            End If

            'SELECT
            If Not .p_oleRdr.Read Then
                Dicts.Add(SQL, String.Empty)
                .p_oleRdr.Close()
                Return Dicts(SQL)
            Else
                Dicts.Add(SQL, .GetString(.p_oleRdr, 0))
                .p_oleRdr.Close()
                Return Dicts(SQL)
            End If

        End With


    End Function


    '
    ' 関数名   : IsExistDecimal()
    ' 処理     : 少数の有無を調べる
    ' 機能説明 : 
    ' 備考     : 
    '
    Friend Function IsExistDecimal(ByVal dblPara As Decimal) As Boolean

        ' Splits the decimal's text on "." and reports True only when the fractional part is
        ' nonzero. For example, 1.50 gives "50" and True, 2.00 gives "00" and False, and 3 has no
        ' fraction and gives False. This relies on "." being the decimal separator produced by
        ' ToString in the current culture.
        If dblPara.ToString.Split(".").GetLength(0) > 1 Then
            If Val(dblPara.ToString.Split(".")(1)) > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    '
    ' 関数名   : Round()
    ' 処理     : 四捨五入 
    ' 機能説明 : 
    ' 備考     : 
    '
    Friend Function Round(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim y As Decimal

        ' K is 10 to the power |s|. A positive s rounds to s decimal places, and zero or a
        ' negative s rounds to a multiple of K. For example, X = 1.25 and s = 1 give Int(13.0) /
        ' 10 = 1.3, while X = 1234 and s = -2 give Int(12.34 + 0.5) * 100 = 1200. Int floors, so a
        ' negative half such as -2.5 with s = 0 becomes -2.
        Dim K As Decimal = Math.Pow(10, Math.Abs(s))
        If s > 0 Then
            y = Int(X * K + 0.5) / K
        Else
            y = Int(X / K + 0.5) * K
        End If
        Round = y

    End Function


    '
    ' 関数名   : RoundUp()
    ' 処理     : 切り上げを行う 
    ' 機能説明 : 
    ' 備考     : 
    '
    Friend Function RoundUp(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim y As Decimal

        Dim K As Decimal = Math.Pow(10, Math.Abs(s))
        If s > 0 Then
            ' Flooring the negated value moves any scaled fraction up one step. Example:
            ' X = 1.001, s = 1 gives -Int(-10.01) = 11, then 1.1.
            y = -Int(-X * K) / K
        Else
            ' Same negation trick for tens, hundreds and so on. For example, X = 1201 and s = -2
            ' give -Int(-12.01) = 13, then 1300.
            y = -Int(-X / K) * K
        End If
        RoundUp = y

    End Function


    '
    ' 関数名   : RoundDown()
    ' 処理     : 切り下げを行う
    ' 機能説明 : 
    ' 備考     : 
    '
    Friend Function RoundDown(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim y As Decimal


        Dim K As Decimal = Math.Pow(10, Math.Abs(s))
        If s > 0 Then
            ' Len and Left work on X's text form. When X already has at most s fractional digits,
            ' it is returned unchanged. For example, 1.23 with s = 3 gives 4 - 2 = 2, which is at
            ' most 3, so 1.23 comes back. Otherwise, 1.239 with s = 2 gives Int(123.9) / 100 =
            ' 1.23.
            If Len(X) - Len(Strings.Left(X, InStr(X, "."))) <= s Then
                Return X
            Else
                ' Int floors, so negative values move away from zero; for example, -1.239 becomes
                ' -1.24.
                y = Int(X * K) / K
            End If
        Else
            ' For example, X = 1299 and s = -2 give Int(12.99) * 100 = 1200.
            y = Int(X / K) * K
        End If
        Return y

    End Function


    '
    ' プロセス名   : SetHeaderProp( テキストBox用 )
    ' パラメータ   : (I)     strClsName   - クラス名
    '              : (I/O)   txtPara   - テキストBox
    '              : (I/O)   dtPara   - データテーブル
    ' 処理の説明   : yコントロールのプロパティ設定
    ' 備考         :
    '                VB.Net
    Friend Sub SetHeaderProp(ByVal strClsName As String, ByRef txtPara As ITYP.ClsITY011, ByRef dtPara As DataTable)

        Dim i As Integer

        'yコントロールのプロパティ取得
        Dim strRet As String = "Key1 = '" & strClsName & "' and "
        strRet &= "Key2 = '" & txtPara.Name & "'"

        'Vをデータテーブルから取得
        Dim drwTextBox() As DataRow = dtPara.Select(strRet)

        'プロパティへの設定
        For i = drwTextBox.GetLowerBound(0) To drwTextBox.GetUpperBound(0)
            ' Format turns Key3 into a string and UCase makes the match case-insensitive, so
            ' "Enabled" and "ENABLED" act the same.
            Select Case UCase(Format(drwTextBox(i).Item("Key3"), ""))
                Case "ENABLED"
                    ' ENABLED is applied as not read-only plus a tab stop, which keeps the box
                    ' itself enabled. Enabled is set only if those assignments throw.
                    Try
                        txtPara.ReadOnly = Not CBool(drwTextBox(i).Item("Value"))
                        txtPara.TabStop = CBool(drwTextBox(i).Item("Value"))
                    Catch
                        txtPara.Enabled = CBool(drwTextBox(i).Item("Value"))
                    End Try
                Case "TEXT"
                    Try
                        ' A DBNull Value clears the text instead of failing the assignment.
                        If IsDBNull(drwTextBox(i).Item("Value")) Then
                            txtPara.Text = ""
                        Else
                            txtPara.Text = drwTextBox(i).Item("Value")
                        End If
                    Catch
                    End Try
                Case "VISIBLE"
                    Try
                        txtPara.Visible = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try
                Case "MUSTINPUT"
                    Try
                        ' The must-input flag is stored in Tag as the text "True" or "False".
                        txtPara.Tag = CBool(drwTextBox(i).Item("Value")).ToString
                    Catch
                    End Try
                Case "HIGHLIGHTTEXT"
                    Try
                        txtPara.HighlightText = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "MAXLENGTH"
                    Try
                        txtPara.MaxLength = CInt(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "HANKAKUONLY"
                    Try
                        txtPara.HankakuOnly = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "ZENKAKUONLY"
                    Try
                        txtPara.ZenkakuOnly = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "ALLOWLOWER"
                    Try
                        txtPara.AllowLower = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "ALLOWUPPER"
                    Try
                        txtPara.AllowUpper = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "ALLOWNUMBER"
                    Try
                        txtPara.AllowNumber = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "CHARACTERCASING"
                    Try
                        ' Only the exact values "UPPER" and "LOWER" change the casing; Value is
                        ' not upper-cased the way Key3 is. Any other value leaves the casing as it
                        ' was.
                        Select Case drwTextBox(i).Item("Value")
                            Case "UPPER"
                                CType(txtPara, TextBox).CharacterCasing = CharacterCasing.Upper
                            Case "LOWER"
                                CType(txtPara, TextBox).CharacterCasing = CharacterCasing.Lower
                        End Select
                    Catch
                    End Try
            End Select
        Next

    End Sub


    '
    ' プロセス名   : SetHeaderProp( 数値テキストBox用 )
    ' パラメータ   : (I)     strClsName   - クラス名
    '              : (I/O)   txtPara   - テキストBox
    '              : (I/O)   dtPara   - データテーブル
    ' 処理の説明   : yコントロールのプロパティ設定
    ' 備考         :
    '                VB.Net
    Friend Sub SetHeaderProp(ByVal strClsName As String, ByRef numPara As ITYP.ClsITY012, ByRef dtPara As DataTable)

        Dim i As Integer

        'yコントロールのプロパティ取得
        Dim strRet As String = "Key1 = '" & strClsName & "' and "
        strRet &= "Key2 = '" & numPara.Name & "'"

        'Vをデータテーブルから取得
        Dim drwTextBox() As DataRow = dtPara.Select(strRet)

        'プロパティへの設定
        For i = drwTextBox.GetLowerBound(0) To drwTextBox.GetUpperBound(0)
            ' Same Key1/Key2 matching as the text-box overload, with numeric properties added.
            ' Each property sits in its own Try, so an unconvertible Value skips only that
            ' property and the remaining rows still apply.
            Select Case UCase(Format(drwTextBox(i).Item("Key3"), ""))
                Case "ENABLED"
                    Try
                        numPara.ReadOnly = Not CBool(drwTextBox(i).Item("Value"))
                        numPara.TabStop = CBool(drwTextBox(i).Item("Value"))
                    Catch
                        numPara.Enabled = CBool(drwTextBox(i).Item("Value"))
                    End Try
                Case "TEXT"
                    Try
                        If IsDBNull(drwTextBox(i).Item("Value")) Then
                            numPara.Text = ""
                        Else
                            numPara.Text = drwTextBox(i).Item("Value")
                        End If
                    Catch
                    End Try
                Case "VISIBLE"
                    Try
                        numPara.Visible = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try
                Case "MUSTINPUT"
                    Try
                        numPara.Tag = CBool(drwTextBox(i).Item("Value")).ToString
                    Catch
                    End Try
                Case "HIGHLIGHTTEXT"
                    Try
                        numPara.HighlightText = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                ' DECIMALPLACE, MAXVALUE, MINVALUE and VALUETEXT are converted with CInt or CDec.
                ' A Value that does not convert leaves that property unchanged.
                Case "DECIMALPLACE"
                    Try
                        numPara.DecimalPlace = CInt(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "FORMATTEXT"
                    Try
                        numPara.FormatText = CStr(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "MAXVALUE"
                    Try
                        numPara.MaxValue = CDec(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "MINVALUE"
                    Try
                        numPara.MinValue = CDec(drwTextBox(i).Item("Value"))
                    Catch
                    End Try

                Case "VALUETEXT"
                    Try
                        numPara.ValueText = CDec(drwTextBox(i).Item("Value"))
                    Catch
                    End Try
            End Select
        Next

    End Sub


    '
    ' プロセス名   : SetHeaderProp( ボタン用 )
    ' パラメータ   : (I)     strClsName   - クラス名
    '              : (I/O)   cmdPara   - ボタン
    ' 　　　　　　 : (I/O)   dtPara   - データテーブル
    ' 処理の説明   : yコントロールのプロパティ設定
    ' 備考         :
    '                VB.Net
    Friend Sub SetHeaderProp(ByVal clsPara As String, ByRef ctlPara As System.Windows.Forms.Control, ByRef dtPara As DataTable)

        Dim i As Integer

        'yコントロールのプロパティ取得
        Dim strRet As String = "Key1 = '" & clsPara & "' and "
        strRet &= "Key2 = '" & ctlPara.Name & "'"

        'cmdをデータテーブルから取得
        Dim drwTextBox() As DataRow = dtPara.Select(strRet)

        'プロパティへの設定
        For i = drwTextBox.GetLowerBound(0) To drwTextBox.GetUpperBound(0)
            ' For a plain Control, ENABLED sets Enabled directly, and only four Key3 names are
            ' handled. Other Key3 values are ignored.
            Select Case UCase(Format(drwTextBox(i).Item("Key3"), ""))
                Case "ENABLED"
                    Try
                        ctlPara.Enabled = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try
                Case "TEXT"
                    Try
                        If IsDBNull(drwTextBox(i).Item("Value")) Then
                            ctlPara.Text = ""
                        Else
                            ctlPara.Text = drwTextBox(i).Item("Value")
                        End If
                    Catch
                    End Try
                Case "VISIBLE"
                    Try
                        ctlPara.Visible = CBool(drwTextBox(i).Item("Value"))
                    Catch
                    End Try
                Case "MUSTINPUT"
                    Try
                        ctlPara.Tag = CBool(drwTextBox(i).Item("Value")).ToString
                    Catch
                    End Try
            End Select
        Next

    End Sub

    '
    ' プロセス名   : SetDetailProp( テキストBox/数値テキストBox/ボタン/コンボボックス）
    ' パラメータ   : (I)     strClsName   - クラス名
    '              : (I/O)   strCtlName   - コントロール名
    ' 　　　　　　 : (I/O)   dtPara      - データテーブル
    '              : (I/O)   clcPara     - コレクション
    '              : (I)     intL       - 下限
    '              : (I)     intU       - 上限
    '              : (I/O)   colCtlName   - セットするコレクション
    ' 処理の説明   : yコントロールのプロパティ設定
    ' 備考         :
    '                VB.Net
    Friend Sub SetDetailProp(ByVal clsPara As String, ByVal ctlPara As String, ByRef dtPara As DataTable, ByRef clcPara As Collection, ByVal intL As Integer, ByVal intU As Integer)

        Dim i As Integer, j As Integer

        'yコントロールのプロパティ取得
        Dim strRet As String = "Key1 = '" & clsPara & "' and "
        strRet &= "Key2 = '" & ctlPara & "'"

        'cmdをデータテーブルから取得
        Dim drwCTL() As DataRow = dtPara.Select(strRet)

        'プロパティへの設定
        For i = drwCTL.GetLowerBound(0) To drwCTL.GetUpperBound(0)
            ' Each property is applied to every numbered control from intL to intU, looked up in
            ' the Collection by the name plus the number. For example, ctlPara "txtQty" with intL
            ' 1 and intU 3 touches txtQty1, txtQty2 and txtQty3. Properties are late-bound, so a
            ' missing key or a control without the property throws and is skipped for that control
            ' only.
            Select Case UCase(Format(drwCTL(i).Item("Key3"), ""))
                Case "ENABLED"
                    For j = intL To intU
                        Try
                            ' Controls without ReadOnly or TabStop throw here and fall back to
                            ' Enabled in the inner Try. Where both assignments fail, that control
                            ' is skipped.
                            clcPara.Item(ctlPara & j.ToString).ReadOnly = Not CBool(drwCTL(i).Item("Value"))
                            clcPara.Item(ctlPara & j.ToString).TabStop = CBool(drwCTL(i).Item("Value"))
                        Catch
                            Try
                                clcPara.Item(ctlPara & j.ToString).Enabled = CBool(drwCTL(i).Item("Value"))
                            Catch
                            End Try
                        End Try
                    Next
                Case "TEXT"
                    For j = intL To intU
                        Try
                            If IsDBNull(drwCTL(i).Item("Value")) Then
                                clcPara.Item(ctlPara & j.ToString).Text = ""
                            Else
                                clcPara.Item(ctlPara & j.ToString).Text = drwCTL(i).Item("Value")
                            End If
                        Catch
                        End Try
                    Next
                Case "VISIBLE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).Visible = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "DROPDOWNSTYLE" 'Comboboxのスタイル設定
                    For j = intL To intU
                        Try
                            ' Value is taken as the integer form of ComboBoxStyle, where 0 is
                            ' Simple, 1 is DropDown and 2 is DropDownList.
                            clcPara.Item(ctlPara & j.ToString).DropDownStyle = CInt(drwCTL(i).Item("VALUE"))
                        Catch
                        End Try
                    Next

                Case "MUSTINPUT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).Tag = CBool(drwCTL(i).Item("Value")).ToString
                        Catch
                        End Try
                    Next
                Case "HIGHLIGHTTEXT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).HighlightText = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "MAXLENGTH"
                    For j = intL To intU
                        Try
                            ' The cast to ClsITY011 means controls of any other type throw here
                            ' and keep their MaxLength.
                            CType(clcPara.Item(ctlPara & j.ToString), ITYP.ClsITY011).MaxLength = CInt(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "HANKAKUONLY"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).HankakuOnly = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "ZENKAKUONLY"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).ZenkakuOnly = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "ALLOWLOWER"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).AllowLower = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "ALLOWUPPER"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).AllowUpper = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "ALLOWNUMBER"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).AllowNumber = CBool(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "CHARACTERCASING"
                    For j = intL To intU
                        Try
                            ' As in the header overload, only the exact values "UPPER" and "LOWER"
                            ' change the casing.
                            Select Case drwCTL(i).Item("Value")
                                Case "UPPER"
                                    clcPara.Item(ctlPara & j.ToString).CharacterCasing = CharacterCasing.Upper
                                Case "LOWER"
                                    clcPara.Item(ctlPara & j.ToString).CharacterCasing = CharacterCasing.Lower
                            End Select
                        Catch
                        End Try
                    Next

                Case "DECIMALPLACE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).DecimalPlace = CInt(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "FORMATTEXT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).FormatText = CStr(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "MAXVALUE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).MaxValue = CDec(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "MINVALUE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).MinValue = CDec(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

                Case "VALUETEXT"
                    For j = intL To intU
                        Try
                            ' VALUETEXT is converted with CDec, so a Value that is not numeric
                            ' leaves that control's value as it was.
                            clcPara.Item(ctlPara & j.ToString).ValueText = CDec(drwCTL(i).Item("Value"))
                        Catch
                        End Try
                    Next

            End Select
        Next

    End Sub

#End Region

#End Region

End Class

' Builds SQL text from DataRow values: an INSERT into ITTSSS and UPDATE statements for ITTSSM and
' ITTSSH. Every row value becomes a SQL literal through LPstrEditSQL, which writes NULL for
' DBNull, quotes strings with doubled single quotes, and leaves text unquoted only when
' LPblnIsNumericLiteral accepts it. Timestamps come from p_STRUpdateTime and the ITTSSS company
' code comes from ITZ99Z.p_strChainCD. LPstrEditUpdSQL builds optional "column = value" fragments,
' skips null, blank or zero values, and reports through its ByRef flag whether it produced
' anything. The ITTSSS insert writes SSM_BST_CD back into the row when it is blank.
Imports System.Data.OleDb
Imports System.Globalization
Imports ITZP
Imports ITYP

Partial Public Class ClsPRISATRO027

    '---------------------------------------------------------------------------
    '   機能：SQL作成
    '   引数：drUpdated - [IN]更新するレコードを格納したDataRow
    '   備考：
    '---------------------------------------------------------------------------
    Private Function LPstrSQLSSSIns_03(ByRef drUpdated As DataRow) As String

        ' The CRLF separators only make the SQL text readable; the database treats them as
        ' whitespace.
        Const C_CRLF As String = ControlChars.CrLf

        Dim strSQL As String

        'INSERT文の生成
        strSQL = "INSERT INTO ITTSSS ("
        ' The 29 columns listed here pair with the VALUES list below by position only, so any
        ' added or removed column must be changed in both lists at the same place.
        strSQL = strSQL & C_CRLF & " SSS_SYA_CD"
        strSQL = strSQL & C_CRLF & ",SSS_BST_CD"
        strSQL = strSQL & C_CRLF & ",SSS_MSE_CD"
        strSQL = strSQL & C_CRLF & ",SSS_SEI_CD"
        strSQL = strSQL & C_CRLF & ",SSS_TRI_CD"
        strSQL = strSQL & C_CRLF & ",SSS_NOU_DT"
        strSQL = strSQL & C_CRLF & ",SSS_DEN_NO"
        strSQL = strSQL & C_CRLF & ",SSS_REN_NO"
        strSQL = strSQL & C_CRLF & ",SSS_GYO_NO"
        strSQL = strSQL & C_CRLF & ",SSS_SEI_GYO"
        strSQL = strSQL & C_CRLF & ",SSS_SEI_DT"
        strSQL = strSQL & C_CRLF & ",SSS_SHO_DT"
        strSQL = strSQL & C_CRLF & ",SSS_STN_SU"
        strSQL = strSQL & C_CRLF & ",SSS_SU"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_CHR1"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_CHR2"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_CHR3"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_CHR4"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_CHR5"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_NUM1"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_NUM2"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_NUM3"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_NUM4"
        strSQL = strSQL & C_CRLF & ",SSS_FIL_NUM5"
        strSQL = strSQL & C_CRLF & ",SSS_ADD_KBN"
        strSQL = strSQL & C_CRLF & ",SSS_ADD_DT"
        strSQL = strSQL & C_CRLF & ",SSS_UPD_KBN"
        strSQL = strSQL & C_CRLF & ",SSS_UPD_DT"
        strSQL = strSQL & C_CRLF & ",SSS_DEL_F"
        strSQL = strSQL & C_CRLF & ") VALUES ("
        ' SSS_SYA_CD is taken from ITZ99Z.p_strChainCD rather than from the row, and is put
        ' between quotes directly without going through LPstrEditSQL.
        strSQL = strSQL & C_CRLF & " '" & ITZ99Z.p_strChainCD & "'"

        'ｺﾝｿｰｼｬﾑｺｰﾄﾞが未設定だったらﾁｪｰﾝｺｰﾄﾞを設定する
        If Trim(drUpdated.Item("SSM_BST_CD") & String.Empty) = String.Empty Then
            ' This writes back into the caller's DataRow, so any later statement built from the
            ' same row sees the chain code. Appending String.Empty before Trim turns DBNull into
            ' an empty string, so both null and blank values are replaced.
            drUpdated.Item("SSM_BST_CD") = ITZ99Z.p_strChainCD
        End If

        ' True quotes the value as a string; a DBNull value still becomes an unquoted NULL.
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_BST_CD"), True)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_MSE_CD"), True)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_SEI_CD"), True)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_TRI_CD"), True)
        ' With False, numeric-looking text goes in unquoted, so 12.5 becomes 12.5, while any text
        ' that fails the numeric check is quoted like a string.
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_NOU_DT"), False)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_DEN_NO"), True)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_REN_NO"), True)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_GYO_NO"), False)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_SEI_GYO"), False)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_SEI_DT"), False)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_SHO_DT"), False)
        ' The row's SSM_HTN_SU fills the SSS_STN_SU column, because values are matched to columns
        ' by position, not by name.
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_HTN_SU"), False)
        strSQL = strSQL & C_CRLF & ", " & LPstrEditSQL(drUpdated.Item("SSM_SU"), False)
        ' The five character filler columns are set to NULL and the five numeric filler columns
        ' below are set to 0.
        strSQL = strSQL & C_CRLF & ", NULL"
        strSQL = strSQL & C_CRLF & ", NULL"
        strSQL = strSQL & C_CRLF & ", NULL"
        strSQL = strSQL & C_CRLF & ", NULL"
        strSQL = strSQL & C_CRLF & ", NULL"
        strSQL = strSQL & C_CRLF & ", 0"
        strSQL = strSQL & C_CRLF & ", 0"
        strSQL = strSQL & C_CRLF & ", 0"
        strSQL = strSQL & C_CRLF & ", 0"
        strSQL = strSQL & C_CRLF & ", 0"
        ' ADD_KBN and UPD_KBN are 1, both dates are the same p_STRUpdateTime text, and DEL_F is 0.
        strSQL = strSQL & C_CRLF & ", 1"
        strSQL = strSQL & C_CRLF & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ", 1"
        strSQL = strSQL & C_CRLF & ",'" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ", 0"
        strSQL = strSQL & C_CRLF & ") "

        Return strSQL

    End Function

    '---------------------------------------------------------------------------
    '   機能：SQL作成
    '   引数：drUpdated - [IN]更新するレコードを格納したDataRow
    '   備考：
    '---------------------------------------------------------------------------
    Private Function LPstrSQLSSMUpd_03(ByRef drUpdated As DataRow) As String

        Const C_CRLF As String = ControlChars.CrLf

        Dim strSQL As String

        'UPDATE文の生成
        strSQL = "UPDATE ITTSSM SET "
        ' SSM_STS_DT and SSM_UPD_DT both receive the same p_STRUpdateTime value.
        strSQL = strSQL & C_CRLF & " SSM_STS_DT  = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ",SSM_UPD_DT  = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ",SSM_HTN_SU  = " & LPstrEditSQL(drUpdated.Item("SSM_HTN_SU"), False)
        strSQL = strSQL & C_CRLF & ",SSM_SU      = " & LPstrEditSQL(drUpdated.Item("SSM_SU"), False)
        strSQL = strSQL & C_CRLF & ",SSM_GEN_TAN = " & LPstrEditSQL(drUpdated.Item("SSM_GEN_TAN"), False)
        strSQL = strSQL & C_CRLF & ",SSM_BAI_TAN = " & LPstrEditSQL(drUpdated.Item("SSM_BAI_TAN"), False)
        strSQL = strSQL & C_CRLF & ",SSM_GEN_GAK = " & LPstrEditSQL(drUpdated.Item("SSM_GEN_GAK"), False)
        strSQL = strSQL & C_CRLF & ",SSM_BAI_GAK = " & LPstrEditSQL(drUpdated.Item("SSM_BAI_GAK"), False)
        strSQL = strSQL & C_CRLF & ",SSM_KPN_RYU = " & LPstrEditSQL(drUpdated.Item("SSM_KPN_RYU"), True)
        strSQL = strSQL & C_CRLF & ",SSM_SEI_DT  = " & LPstrEditSQL(drUpdated.Item("SSM_SEI_DT"), False)
        strSQL = strSQL & C_CRLF & ",SSM_SHO_DT  = " & LPstrEditSQL(drUpdated.Item("SSM_SHO_DT"), False)
        strSQL = strSQL & C_CRLF & ",SSM_SEI_GYO = " & LPstrEditSQL(drUpdated.Item("SSM_SEI_GYO"), False)
        ' The nine key columns come from the row, including SSM_SYA_CD, whereas the ITTSSS insert
        ' uses the chain code. A DBNull key produces "= NULL", which in SQL matches no row.
        strSQL = strSQL & C_CRLF & "WHERE SSM_SYA_CD = " & LPstrEditSQL(drUpdated.Item("SSM_SYA_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_BST_CD = " & LPstrEditSQL(drUpdated.Item("SSM_BST_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_MSE_CD = " & LPstrEditSQL(drUpdated.Item("SSM_MSE_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_SEI_CD = " & LPstrEditSQL(drUpdated.Item("SSM_SEI_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_TRI_CD = " & LPstrEditSQL(drUpdated.Item("SSM_TRI_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_NOU_DT = " & LPstrEditSQL(drUpdated.Item("SSM_NOU_DT"), False)
        strSQL = strSQL & C_CRLF & "AND   SSM_DEN_NO = " & LPstrEditSQL(drUpdated.Item("SSM_DEN_NO"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_REN_NO = " & LPstrEditSQL(drUpdated.Item("SSM_REN_NO"), True)
        strSQL = strSQL & C_CRLF & "AND   SSM_GYO_NO = " & LPstrEditSQL(drUpdated.Item("SSM_GYO_NO"), False)

        Return strSQL

    End Function

    '---------------------------------------------------------------------------
    '   機能：SQL作成
    '   引数：drUpdated - [IN]更新するレコードを格納したDataRow
    '   備考：
    '---------------------------------------------------------------------------
    Private Function LPstrSQLSSHUpd_03(ByRef drUpdated As DataRow) As String

        Const C_CRLF As String = ControlChars.CrLf

        Dim strSQL As String

        'UPDATE文の生成
        strSQL = "UPDATE ITTSSH SET"
        ' All three date columns receive the same p_STRUpdateTime value.
        strSQL = strSQL & C_CRLF & " SSH_STS_DT  = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ",SSH_SHS_DT  = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ",SSH_UPD_DT  = '" & p_STRUpdateTime & "'"
        strSQL = strSQL & C_CRLF & ",SSH_DAT_KBN = " & LPstrEditSQL(drUpdated.Item("SSH_DAT_KBN"), False)
        strSQL = strSQL & C_CRLF & ",SSH_SHU_DT  = " & LPstrEditSQL(drUpdated.Item("SSH_SHU_DT"), False)
        strSQL = strSQL & C_CRLF & ",SSH_OKR_NO  = " & LPstrEditSQL(drUpdated.Item("SSH_OKR_NO"), True)
        strSQL = strSQL & C_CRLF & ",SSH_USO_CD  = " & LPstrEditSQL(drUpdated.Item("SSH_USO_CD"), True)
        strSQL = strSQL & C_CRLF & ",SSH_USO_NM  = " & LPstrEditSQL(drUpdated.Item("SSH_USO_NM"), True)
        strSQL = strSQL & C_CRLF & ",SSH_USO_REN = " & LPstrEditSQL(drUpdated.Item("SSH_USO_REN"), True)
        strSQL = strSQL & C_CRLF & ",SSH_BUT_MSG = " & LPstrEditSQL(drUpdated.Item("SSH_BUT_MSG"), True)
        ' The key here has eight columns; unlike ITTSSM, there is no line-number column.
        strSQL = strSQL & C_CRLF & "WHERE SSH_SYA_CD = " & LPstrEditSQL(drUpdated.Item("SSH_SYA_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSH_BST_CD = " & LPstrEditSQL(drUpdated.Item("SSH_BST_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSH_MSE_CD = " & LPstrEditSQL(drUpdated.Item("SSH_MSE_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSH_SEI_CD = " & LPstrEditSQL(drUpdated.Item("SSH_SEI_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSH_TRI_CD = " & LPstrEditSQL(drUpdated.Item("SSH_TRI_CD"), True)
        strSQL = strSQL & C_CRLF & "AND   SSH_NOU_DT = " & LPstrEditSQL(drUpdated.Item("SSH_NOU_DT"), False)
        strSQL = strSQL & C_CRLF & "AND   SSH_DEN_NO = " & LPstrEditSQL(drUpdated.Item("SSH_DEN_NO"), True)
        strSQL = strSQL & C_CRLF & "AND   SSH_REN_NO = " & LPstrEditSQL(drUpdated.Item("SSH_REN_NO"), True)

        Return strSQL

    End Function

    '---------------------------------------------------------------------------
    '   機能：引数をSQL文に編集した文字列を返す
    '   引数：objCol    - [IN]編集対象の値を格納した変数
    '       ：blnString - [IN]True=文字列を扱う/False=それ以外
    '       ：blnReplace- [OPT]True=DBNullの場合にデフォルト値を出力/ False=NULLを出力
    '       ：txtDefault- [OPT]デフォルト値
    '   備考：
    '       ：引数として使用された場合、引数は参照渡しになります
    '---------------------------------------------------------------------------
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        ' When the value is DBNull and blnReplace is False (the default), the result is the bare
        ' word NULL.
        Dim strRtn As String

        'DBNullの場合
        If (IsDBNull(objCol) = True) Then
            '編集値をデフォルト値で行う指定がある場合
            If (blnReplace = True) Then
                '文字列の場合は単純にデフォルト値で引用符で囲って返す
                If (blnString = True) Then
                    ' txtDefault is placed inside quotes as given; its single quotes are not
                    ' doubled.
                    strRtn = "'" & txtDefault & "'"
                Else
                    ' For a non-string column, an empty default becomes "0"; any other default is
                    ' returned as raw text.
                    If (txtDefault = String.Empty) Then
                        '数字型だった場合
                        strRtn = "0"
                    Else
                        '日付型(日付の場合は0ではなくString.Emptyをセットする)だった場合
                        strRtn = txtDefault
                    End If
                End If
            Else
                'NULLを返す
                strRtn = "NULL"
            End If

        Else
            Dim Wrk As Object
            ' CStr follows the current culture, while the numeric check uses the invariant
            ' culture. Under a culture that uses a decimal comma, 12.5 becomes "12,5", fails the
            ' check and is emitted quoted as '12,5'.
            Wrk = CStr(objCol)

            '文字列の場合はシングルクォートを2個に変換して引用符で囲う
            If (blnString = True) Then
                ' Doubling single quotes keeps the literal intact, so ab'c becomes 'ab''c'.
                Wrk = Replace(CStr(Wrk), "'", "''")
                strRtn = "'" & Wrk & "'"
            ElseIf LPblnIsNumericLiteral(CStr(Wrk)) Then
                ' The text goes out exactly as CStr produced it, so a value such as 1E3 that Float
                ' parsing accepts is written as 1E3.
                strRtn = Wrk
            Else
                '数値として解釈できない場合は文字列として引用符で囲う
                strRtn = "'" & Replace(CStr(Wrk), "'", "''") & "'"
            End If
        End If

        Return strRtn

    End Function

    '---------------------------------------------------------------------------
    '   機能：文字列が数値リテラルとして解釈できるかを返す
    '   引数：strVal - [IN]判定対象の文字列
    '   備考：
    '---------------------------------------------------------------------------
    Private Function LPblnIsNumericLiteral(ByVal strVal As String) As Boolean

        Dim decWrk As Decimal
        ' NumberStyles.Float allows surrounding whitespace, a sign, a decimal point and an
        ' exponent, but not thousands separators, so "1,000" fails and the caller quotes it.
        Return Decimal.TryParse(strVal, NumberStyles.Float, CultureInfo.InvariantCulture, decWrk)

    End Function

    '---------------------------------------------------------------------------
    '   機能：データベース更新用SQL編集
    '   引数：blnUpdated    - [I/O]項目に編集対象があったらTrueが設定されて返る
    '       ：strColName    - [IN]編集対象とする項目名（比較用・SQL文に利用）
    '       ：strColName2   - [IN]編集対象とする項目名（SQL文に利用）
    '       ：dr            - [IN]編集対象の値を格納したレコード
    '       ：blnString     - [IN]True=文字列を扱う/False=それ以外
    '       ：blnComma      - [OPT]True=前置カンマ有/False=カンマ無
    '   備考：
    '---------------------------------------------------------------------------
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                     ByVal strColName As String, _
                                     ByVal strColName2 As String, _
                                     ByRef dr As DataRow, _
                                     ByVal blnString As Boolean, _
                                     Optional ByVal blnComma As Boolean = True) As String

        ' The result is empty for DBNull, for blank strings and for numbers that Val reads as 0.
        ' This means a column can never be set to blank or zero through this function.
        Dim strRtn As String

        'DBNullの場合
        If (IsDBNull(dr.Item(strColName)) = True) Then
            strRtn = String.Empty
            Return strRtn
        End If

        '文字列の場合
        If (blnString = True) Then
            ' DBNull values have already returned above, so Trim here only sees real values.
            If (Trim(dr.Item(strColName)) = String.Empty) Then
                strRtn = String.Empty
                Return strRtn
            End If
        Else
            ' Val reads only the leading numeric part, so "0.00" and "abc" both give 0 and are
            ' skipped, while "12abc" gives 12 and is kept.
            If (Val(dr.Item(strColName)) = 0) Then
                strRtn = String.Empty
                Return strRtn
            End If
        End If

        Const C_CRLF As String = ControlChars.CrLf

        ' Each fragment starts on a new line. The first fragment after SET must be built with
        ' blnComma set to False, or the statement gets a stray leading comma.
        strRtn = C_CRLF
        If (blnComma = True) Then
            strRtn = strRtn & ","
        End If
        strRtn = strRtn & strColName2 & " = "
        ' The value is read from the row under strColName, but the SQL names the column
        ' strColName2.
        strRtn = strRtn & LPstrEditSQL(dr.Item(strColName), blnString)

        '編集対象
        blnUpdated = True

        Return strRtn

    End Function

End Class

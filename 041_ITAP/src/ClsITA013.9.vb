' Builds SQL text for the ITTDNM detail table by string concatenation: an INSERT that merges
' header values from one DataRow, line values from another DataRow and class fields, plus
' single-column SET fragments for updates. Every value passes through LPstrEditSQL, which decides
' quoting and what a DBNull becomes. The one-argument overload chooses quoting from the value's
' runtime type. LPstrEditUpdSQL builds on LPstrEditSQL, skips values that are null, blank or zero,
' and sets its ByRef flag when it emits an assignment.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA013

    ''' <summary>
    ''' 伝票明細INSERT文編集
    ''' </summary>
    Private Function LPstrSQLDNMIns_Joyful(ByRef drH As DataRow, ByRef drUpdated As DataRow, ByVal den As String) As String
        Dim strSQL As String
        Dim strCrLf As String                       'CrLf
        Dim strTable As String                      '更新テーブル
        Dim ColName As String                       '列名
        Dim Values As String                        '値

        strCrLf = vbCrLf


        strTable = "ITTDNM"
        strSQL = "INSERT INTO " & strTable & "("

        '800 伝票ヘッダーINSERT文編集
        '820 項目列挙
        strSQL = strSQL & strCrLf & " DNM_SYA_CD"
        strSQL = strSQL & strCrLf & ",DNM_BST_CD"
        strSQL = strSQL & strCrLf & ",DNM_GRP_CD"
        strSQL = strSQL & strCrLf & ",DNM_MSE_CD"
        strSQL = strSQL & strCrLf & ",DNM_TRI_CD"
        strSQL = strSQL & strCrLf & ",DNM_NOU_DT"
        strSQL = strSQL & strCrLf & ",DNM_DEN_NO"
        strSQL = strSQL & strCrLf & ",DNM_DEN_EDA"
        strSQL = strSQL & strCrLf & ",DNM_GYO_NO"
        strSQL = strSQL & strCrLf & ",DNM_CMH_NO"
        strSQL = strSQL & strCrLf & ",DNM_DAT_KBN"
        strSQL = strSQL & strCrLf & ",DNM_JAN_CD"
        strSQL = strSQL & strCrLf & ",DNM_SHO_CD"
        strSQL = strSQL & strCrLf & ",DNM_HSH_CD"
        strSQL = strSQL & strCrLf & ",DNM_SHO_NM"
        strSQL = strSQL & strCrLf & ",DNM_SHO_KKK"
        strSQL = strSQL & strCrLf & ",DNM_SHO_IRO"
        strSQL = strSQL & strCrLf & ",DNM_SHO_SIZ"
        strSQL = strSQL & strCrLf & ",DNM_IRISU"
        strSQL = strSQL & strCrLf & ",DNM_HTN_SU"
        strSQL = strSQL & strCrLf & ",DNM_TANI"
        strSQL = strSQL & strCrLf & ",DNM_SU"
        strSQL = strSQL & strCrLf & ",DNM_GEN_TAN"
        strSQL = strSQL & strCrLf & ",DNM_BAI_TAN"
        strSQL = strSQL & strCrLf & ",DNM_OPT_TAN"
        strSQL = strSQL & strCrLf & ",DNM_GEN_GAK"
        strSQL = strSQL & strCrLf & ",DNM_BAI_GAK"
        strSQL = strSQL & strCrLf & ",DNM_TEI_SU"
        strSQL = strSQL & strCrLf & ",DNM_TEI_HTN"
        strSQL = strSQL & strCrLf & ",DNM_TEI_GEN"
        strSQL = strSQL & strCrLf & ",DNM_TEI_BAI"
        strSQL = strSQL & strCrLf & ",DNM_TEI_OPT"
        strSQL = strSQL & strCrLf & ",DNM_TEI_GNK"
        strSQL = strSQL & strCrLf & ",DNM_TEI_BIK"
        strSQL = strSQL & strCrLf & ",DNM_KPN_RYU"
        strSQL = strSQL & strCrLf & ",DNM_FIL_CHR1"
        strSQL = strSQL & strCrLf & ",DNM_FIL_CHR2"
        strSQL = strSQL & strCrLf & ",DNM_FIL_CHR3"
        strSQL = strSQL & strCrLf & ",DNM_FIL_CHR4"
        strSQL = strSQL & strCrLf & ",DNM_FIL_CHR5"
        strSQL = strSQL & strCrLf & ",DNM_FIL_NUM1"
        strSQL = strSQL & strCrLf & ",DNM_FIL_NUM2"
        strSQL = strSQL & strCrLf & ",DNM_FIL_NUM3"
        strSQL = strSQL & strCrLf & ",DNM_FIL_NUM4"
        strSQL = strSQL & strCrLf & ",DNM_FIL_NUM5"
        strSQL = strSQL & strCrLf & ",DNM_JTS_DT"
        strSQL = strSQL & strCrLf & ",DNM_ADD_KBN"
        strSQL = strSQL & strCrLf & ",DNM_ADD_DT"
        strSQL = strSQL & strCrLf & ",DNM_UPD_KBN"
        strSQL = strSQL & strCrLf & ",DNM_UPD_DT"
        strSQL = strSQL & strCrLf & ",DNM_DEL_F"
        ' The VALUES list below is positional: its entries must stay in the same order as the 51
        ' columns above, so adding or moving a column means editing both lists at the same spot.
        strSQL = strSQL & strCrLf & ") VALUES ("
        ' The first six values come from the header row drH, whose columns use the DNH_ prefix;
        ' only the delivery date is passed with blnString False, so it is not quoted.
        strSQL = strSQL & strCrLf & "  " & LPstrEditSQL(drH("DNH_SYA_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drH("DNH_BST_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drH("DNH_GRP_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drH("DNH_MSE_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drH("DNH_TRI_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drH("DNH_NOU_DT"), False)

        ' The slip number comes in as den and is quoted here directly, with each single quote
        ' doubled, so O'K becomes 'O''K'; the branch number that follows is fixed at 0.
        strSQL = strSQL & strCrLf & ", '" & Replace(den, "'", "''") & "'"
        strSQL = strSQL & strCrLf & ", 0"

        '840 伝票明細INSERT文編集

        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"), True)
        strSQL = strSQL & strCrLf & ", " & p_intCMHNO.ToString
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_DAT_KBN"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_JAN_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HSH_CD"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_NM"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_KKK"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_IRO"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_SIZ"), True)
        ' Numeric columns pass blnReplace so that a DBNull becomes 0 instead of NULL; the pack
        ' quantity alone has the default 1, so a null DNM_IRISU inserts 1.
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_IRISU"), False, True, "1")
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_TANI"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, True)
        ' The seven DNM_TEI_ columns are filled by repeating the quantity, price and amount values
        ' already written above, in the same order as their columns.
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, True)
        ' The numeric literal 00 goes to DNM_KPN_RYU.
        strSQL = strSQL & strCrLf & ", 00"
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR1"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR3"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR4"), True)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR5"), True)
        ' DNM_FIL_NUM1 and DNM_FIL_NUM2 are set to 0, while FIL_NUM3 to FIL_NUM5 are copied
        ' without blnReplace, so a null in any of them inserts NULL.
        strSQL = strSQL & strCrLf & ", 0"
        strSQL = strSQL & strCrLf & ", 0"
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM3"), False)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM4"), False)
        strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM5"), False)
        ' DNM_JTS_DT is always inserted as NULL.
        strSQL = strSQL & strCrLf & ", NULL"

        ' The add and update columns get the same kind value 2 and the same strReceive text, each
        ' with quotes doubled; the delete flag starts at 0.
        strSQL = strSQL & strCrLf & ", 2"
        strSQL = strSQL & strCrLf & ",'" & Replace(strReceive, "'", "''") & "'"
        strSQL = strSQL & strCrLf & ", 2"
        strSQL = strSQL & strCrLf & ",'" & Replace(strReceive, "'", "''") & "'"
        strSQL = strSQL & strCrLf & ", 0"

        strSQL = strSQL & strCrLf & ") "
        Return strSQL
    End Function

    ''' <summary>
    ''' Turns one column value into SQL literal text. A DBNull yields NULL unless blnReplace is set.
    ''' With blnReplace, a string column yields txtDefault in quotes and a numeric column yields
    ''' txtDefault bare. A non-null value is converted with CStr. For strings, the converted text
    ''' also passes through ITZ99Z.p_ITZ09A.ReSNGL and is wrapped in single quotes; any other value
    ''' is returned as CStr gives it.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String
        ' 主な変更　　：なし
        ' 備考　　　　：なし

        Const strVal = ""
        Const strNull = "NULL"

        If IsDBNull(objCol) = True Then
            If blnReplace = True Then
                If blnString = True Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    ' For example, DBNull with blnString False, blnReplace True and txtDefault "1"
                    ' returns 1; the same call with no default returns 0, and a call without
                    ' blnReplace returns NULL.
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = strNull
            End If
        Else
            Dim Col = CStr(objCol)
            If blnString = True Then
                LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(Col) & "'"
            Else
                LPstrEditSQL = Col
            End If

        End If
    End Function

    ''' <summary>
    ''' A DBNull is not a String, so a null passed here always becomes NULL; a String such as ABC
    ''' comes back quoted, and any other type comes back unquoted.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object) As String
        '引数1つの呼び出し: 文字列の値は引用符で囲み、数値・日付はそのまま
        Return LPstrEditSQL(objCol, TypeOf objCol Is String)
    End Function

    ''' <summary>
    ''' Builds one assignment for an UPDATE SET list: a line break, an optional leading comma, then
    ''' strColName2 = value. The value is read from dr(strColName) and formatted by LPstrEditSQL.
    ''' blnUpdated is only ever set to True and never cleared, so across several calls it shows
    ''' whether any assignment was produced.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
                                     ByVal strColName As String, _
                                     ByVal strColName2 As String, _
                                     ByRef dr As System.Data.DataRow, _
                                     ByVal blnString As Boolean, _
                                     Optional ByVal blnComma As Boolean = True) As String
        'パラメタ　　：なし
        '機能　　　　：更新文の編集
        '備考　　　　：なし

        If IsDBNull(dr(strColName)) Then
            LPstrEditUpdSQL = String.Empty
            Exit Function
        Else
            If blnString = True Then
                ' A string that is empty after trimming is skipped, so a blank value cannot
                ' overwrite a column through this path.
                If Trim(dr(strColName)) = String.Empty Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            Else
                ' A numeric value for which Val gives 0 is skipped too, so zero cannot be written
                ' here; only non-zero numbers produce an assignment.
                If Val(dr(strColName)) = 0 Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            End If
        End If

        Dim strUpd As String = vbCrLf
        ' Pass blnComma False for the first assignment in a SET list so that it has no leading
        ' comma; for example, column X with value 5 and blnComma True gives a line break followed
        ' by ,X = 5.
        If blnComma = True Then
            strUpd = strUpd & ","
        End If
        strUpd = strUpd & strColName2 & " = "
        strUpd = strUpd & LPstrEditSQL(dr(strColName), blnString)
        blnUpdated = True

        LPstrEditUpdSQL = strUpd
    End Function

End Class

' Builds SQL statement text (combo-list SELECT DISTINCT, SELECT, UPDATE, INSERT and DELETE) by
' string concatenation, with every value written inline as a literal and text quotes doubled.
' Clause pieces such as FROM, JOIN, SET, GROUP BY and ORDER BY come from the shared clsSqlXml
' instance, given a definition DataRow; the DataSet overloads first look that row up by SQL ID.
' Extra conditions and values come from IT2EXHashTable key/value entries, rendered by makeSQLWhere
' and makeSQLUpdateSet. WHERE text is threaded in a fixed order: the caller's string, then the
' "before" table, then the row's own conditions, then the "after" table, each step appending to
' the previous result. The makeSelectDs2* functions instead build DML from one row of a DataSet's
' first table, using its column types.
Imports TelteVik
Imports WeldeVio

Public Class clsSQLEdit

    '------------------------------------------
    '項目名	    ：IT-EXPRESS 標準I/F
    '機能		：SQL Ｗｈｅｒｅ文を造る
    '機能詳細	    ：パラメータに従いＳＱＬのWhere文を生成する。
    '------------------------------------------

    '''''''定数定義

    Const c_EXPRESS As String = "EXPRESS" '宣言

    Const c_SELECT As String = "SELECT " 'SELECT文作成用宣言
    Const c_UPDATE As String = "UPDATE " 'UPDATE文作成用宣言
    Const c_INSERT As String = "INSERT " 'INSERT文作成用宣言

    Const c_FROM As String = "FROM" 'FROM文作成用宣言
    Const c_WHERE As String = "WHERE" 'WHERE文作成用宣言
    Const c_AND As String = "AND" 'WHERE文作成用宣言
    Const c_GROUP_BY As String = "GROUP BY" 'GROUPBY文
    Const c_ORDER_BY As String = "ORDER BY" 'ORDERBY文
    Const c_JOIN As String = "JOIN" 'JOIN文

    Const c_SET As String = "SET" 'UPDATE SET文
    Const c_VALUES As String = "VALUES" 'INSERT VALUES文作成用宣言
    Const c_INTO As String = "INTO" 'INSERT文作成用宣言

    Const c_DISTINCT As String = "DISTINCT"

    Const c_SPACE As String = " " '半角スペース

    Const c_SET_LOOP_CNT As Integer = 99
    Const c_WHERE_LOOP_CNT As Integer = 20
    Const c_INSERT_LOOP_CNT As Integer = 99

    ''★高速化対応（20041208　パフォーマンス修正）
    Private sXml As New clsSqlXml()


    ''' <summary>
    ''' Finds the combo definition row for paraSQLID. If there is none, it returns an empty string
    ''' rather than SQL, so callers must check for "".
    ''' </summary>
    Function makeComboSQL(ByRef paraDs As DataSet, ByVal paraSQLID As String, Optional ByVal opt_paraWhwhere As String = "") As String
        Dim wRow As DataRow '検索条件行
        wRow = sXml.makeComboDataRow(paraDs, paraSQLID)
        If IsNothing(wRow) Then Return ""
        Return makeComboSQL(wRow, opt_paraWhwhere)
    End Function

    Function makeComboSQL(ByRef paraDr As DataRow, Optional ByVal opt_paraWhere As String = "") As String
        Try
            ' Both tables are passed as Nothing, and makeSQLWhere returns its seed unchanged for
            ' Nothing, so only opt_paraWhere and the row's conditions reach the WHERE text.
            Dim sWhere As String = makeComboSQL(paraDr, Nothing, Nothing, opt_paraWhere)
            Return sWhere
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Function makeComboSQL(ByRef paraDr As DataRow, ByRef BeforeWhereHash As Hashtable, ByRef afterWhereHash As Hashtable, Optional ByVal opt_paraWhwhere As String = "") As String
        Dim rtn As String '検索結果　戻り値
        Dim sSelect As String 'select文保管場所
        Dim sForm As String 'From文保管場所
        Dim sWhere As String 'Where文保管場所
        Dim sGroupBy As String 'Group By文保管場所

        Try

            sForm = sXml.makeFrom(paraDr) + c_SPACE 'From文作成

            sSelect = sXml.makeComboColumn(paraDr) 'SELCT文作成

            ' The caller's string seeds the WHERE. If it is blank, the first "before" entry starts
            ' the clause with "WHERE "; otherwise entries follow it with "AND ".
            sWhere = makeSQLWhere(BeforeWhereHash, opt_paraWhwhere) 'wHash.getWhere()

            ' The row's own conditions are added by clsSqlXml to the text built so far, before any
            ' "after" entries.
            sWhere = sXml.makeWhere(paraDr, sWhere) 'Where文存在の場合は作成
            sWhere = makeSQLWhere(afterWhereHash, sWhere) 'wHashAFTER.getWhere()

            ' One column list serves as SELECT, GROUP BY and ORDER BY, so each distinct
            ' combination appears once, sorted by those columns. For example, a list "CD,NAME"
            ' ends the statement with "GROUP BY CD,NAME ORDER BY CD,NAME".
            rtn = "SELECT  DISTINCT " & sSelect & c_SPACE & sForm & c_SPACE & sWhere & " GROUP BY " & sSelect & " ORDER BY " & sSelect

            Return rtn
        Catch ex As Exception
            ' The error is shown in a message box before it is rethrown, so the user sees it even
            ' when a caller handles the exception.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
    End Function

    Function makeSQLUpdateSet(ByRef wHash As IT2EXHashTable, Optional ByVal opt_set As String = "") As String
        Try
            Dim StrTmp As Object
            Dim wString As String
            Dim wDataSet As New ClsFuncDataSet

            ' opt_set seeds the result. Text that is not blank, such as a SET clause from a
            ' definition row, is continued with commas; blank or whitespace-only text is replaced
            ' by "SET " at the first entry.
            Dim wRtn As String = opt_set
            Dim i As Integer

            If IsNothing(wHash) Then Return wRtn
            Dim wWhereKey As String

            For i = 0 To wHash.Count - 1
                ' Removing "@" lets parameter-style keys such as "@NAME" serve as column names.
                wWhereKey = wHash.getKey(i).ToString.Replace("@", "")
                StrTmp = wHash.getItem(i)
                If wRtn.Trim = String.Empty Then
                    wRtn = "SET "
                Else
                    wRtn = wRtn & ","
                End If

                ' Both Nothing and DBNull produce "= NULL", so a value can be cleared either way.
                If IsNothing(StrTmp) Then
                    wRtn = wRtn & wWhereKey & "= NULL "
                ElseIf IsDBNull(StrTmp) Then
                    wRtn = wRtn & wWhereKey & "= NULL "

                Else
                    wString = StrTmp.GetType.Name.ToUpper

                    ' Chooses the literal form from the value's runtime type name, in upper case.
                    Select Case wString
                        Case "STRING"
                            ' Text is quoted with embedded single quotes doubled, e.g. O'Hara
                            ' becomes 'O''Hara'.
                            wRtn = wRtn & wWhereKey & "='" & Replace(StrTmp, "'", "''") & "' "
                        Case "DATETIME"
                            ' The DateTime goes in through its default string conversion, so its
                            ' text follows the current culture settings.
                            wRtn &= wWhereKey & "='" & StrTmp & "' "
                        Case "INT16", "INT32", "INT64", "INTEGER", "DOUBLE", "DECIMAL", "LONG", "SHORT", "SINGLE"
                            ' Numbers go in unquoted. For example, entries @NAME="A" and @AGE=30
                            ' with an empty seed give "SET NAME='A' ,AGE= 30 ".
                            wRtn &= wWhereKey & "= " & StrTmp & " "
                        Case DBNull.Value.GetType.Name.ToUpper
                            wRtn = wRtn & wWhereKey & "= NULL "

                        ' Any other type is converted with CStr and quoted like text.
                        Case Else
                            wRtn &= wWhereKey & "='" & Replace(CStr(StrTmp), "'", "''") & "' "

                    End Select

                End If
            Next
            Return wRtn
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Function makeSQLWhere(ByRef wHash As IT2EXHashTable, Optional ByVal opt_where As String = "") As String
        Dim wString As String

        Dim wRtn As String = opt_where

        Try
            If IsNothing(wHash) Then Return wRtn
            Dim wWhereKey As String
            Dim wWhereValue As String
            For i As Integer = 0 To wHash.Count - 1
                ' A Nothing or blank accumulated text starts the clause with "WHERE "; otherwise
                ' "AND " is appended. A caller that passes partial conditions must therefore
                ' already include the WHERE keyword.
                If IsNothing(wRtn) Then
                    wRtn = c_WHERE & c_SPACE
                ElseIf wRtn.Trim = String.Empty Then
                    wRtn = c_WHERE & c_SPACE
                Else
                    wRtn = String.Concat(wRtn, c_AND, c_SPACE)
                End If

                wWhereKey = wHash.getKey(i).ToString.Replace("@", "")

                ' AddInfo carries the comparison operator for the entry, and Nothing or an empty
                ' value falls back to "=". For example, ">=" with 5 gives "QTY>=5 ".
                If IsNothing(wHash.getAddInfo(i)) = True Then
                    wWhereValue = "="
                Else
                    If wHash.getAddInfo(i) <> String.Empty Then
                        wWhereValue = wHash.getAddInfo(i)
                    Else
                        wWhereValue = "="
                    End If
                End If

                ' A Nothing value always gives "is NULL", whatever operator was set.
                If IsNothing(wHash.getItem(i)) Then
                    wRtn = wRtn & wWhereKey & " is NULL "
                Else
                    wString = CStr(wHash.getItem(i).GetType.Name).ToUpper

                    Select Case wString
                        Case "DBNULL"
                            ' For DBNull values, the operator "NOT" is the only one that gives "is
                            ' not NULL"; every other operator gives "is NULL".
                            If wWhereValue = "NOT" Then
                                wRtn = wRtn & wWhereKey & " is not NULL "
                            Else
                                wRtn = wRtn & wWhereKey & " is NULL "
                            End If
                        Case "STRING"
                            ' Text values use the entry's operator and are quoted with single
                            ' quotes doubled.
                            wRtn = wRtn & wWhereKey & wWhereValue & "'" & Replace(CStr(wHash.getItem(i)), "'", "''") & "' "
                        Case "DATETIME"
                            ' Dates are written between # signs in yyyy/MM/dd HH:mm:ss form, not
                            ' through the culture-dependent conversion used in the SET and INSERT
                            ' builders.
                            wRtn = String.Concat(wRtn, wWhereKey, wWhereValue, "#", Format(CDate(wHash.getItem(i)), "yyyy/MM/dd HH:mm:ss"), "# ")
                        Case "INT16", "INT32", "INT64", "INTEGER", "DOUBLE", "DECIMAL", "LONG", "SHORT", "SINGLE"
                            ' For example, with an empty seed, @CD="A1" and @QTY=5 with ">" give
                            ' "WHERE CD='A1' AND QTY>5 ".
                            wRtn &= wWhereKey & wWhereValue & wHash.getItem(i) & " "
                        Case Else

                            wRtn &= wWhereKey & wWhereValue & "'" & Replace(CStr(wHash.getItem(i)), "'", "''") & "' "

                    End Select
                End If

            Next
            Return wRtn
        Catch ex As Exception
            ' Shows the error to the user, then rethrows it.
            MsgBox("(○｀ε´○)ぶーっ　DBEngineばぐ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Throw ex
        End Try
    End Function

    Function makeSQLSelect(ByRef paraDs As DataSet, ByVal paraSQLID As String, Optional ByVal opt_paraWhwhere As String = "") As String

        Dim wRow As DataRow '検索条件行
        Try
            ' Looks up the select definition row by SQL ID and returns "" when none exists.
            wRow = sXml.makeDataRowSelect(paraDs, paraSQLID)
            If IsNothing(wRow) Then Return ""
            Return makeSQLSelect(wRow, opt_paraWhwhere)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function makeSQLSelect(ByRef paraDr As DataRow, Optional ByVal opt_paraWhwhere As String = "") As String
        Dim wRow As DataRow '検索条件行
        Dim tmpHash As New IT2EXHashTable
        Try
            ' The same empty table is passed as both the before and after table; its Count of 0
            ' means makeSQLWhere returns each seed unchanged.
            Return makeSQLSelect(paraDr, tmpHash, tmpHash, opt_paraWhwhere)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '''<summary>
    '''Select文を生成する
    '''</summary>
    '''<param name="paraDr">SqlXMLのDataRow</param>
    '''<param name="BeforeWhereIT2ExHash">
    ''' DataRowで生成されるWhere句の前にWhere句を追加する場合、そのハッシュを指定する 
    '''</param>
    '''<param name="afterWhereIT2ExHash">
    ''' DataRowで生成されるWhere句の後にWhere句を追加する場合、そのハッシュを指定する
    '''</param>
    '''<param name="opt_paraWhwhere">文字列形式での追加</param>


    Function makeSQLSelect(ByRef paraDr As DataRow, ByRef BeforeWhereIT2ExHash As IT2EXHashTable, ByRef afterWhereIT2ExHash As IT2EXHashTable, Optional ByVal opt_paraWhwhere As String = "") As String
        Dim rtn As String '検索結果　戻り値
        Dim sSelect As String 'select文保管場所
        Dim sForm As String 'From文保管場所
        Dim sJoin As String 'Join文保管場所
        Dim sWhere As String 'Where文保管場所
        Dim sGroupBy As String 'Group By文保管場所
        Dim sOrderBy As String 'Order By文保管場所
        Dim tmpHash As New IT2EXHashTable

        Try

            sSelect = sXml.makeSelect(paraDr) & c_SPACE 'select文作成

            sForm = sXml.makeFrom(paraDr) & c_SPACE 'From文作成

            sJoin = sXml.makeJoin(paraDr) & c_SPACE 'Join文作成

            '-------where map----------- 
            sWhere = opt_paraWhwhere & c_SPACE

            ' The seed is the caller's text plus a space. A blank option becomes " ", which
            ' makeSQLWhere treats as blank, so the first entry still writes "WHERE ".
            sWhere = makeSQLWhere(BeforeWhereIT2ExHash, sWhere)
            ' The row's conditions are added, then a space, so the "after" entries attach as "AND
            ' ..." after them.
            sWhere = sXml.makeWhere(paraDr, sWhere) & c_SPACE
            sWhere = makeSQLWhere(afterWhereIT2ExHash, sWhere)

            '------------------------
    
            sGroupBy = sXml.makeGroupBy(paraDr) & c_SPACE
            sOrderBy = sXml.makeOrderBy(paraDr) & c_SPACE

            ' Joins the pieces in SELECT, FROM, JOIN, WHERE, GROUP BY, ORDER BY order. Empty
            ' pieces leave only extra spaces, which SQL ignores.
            rtn = sSelect & c_SPACE & sForm & c_SPACE & sJoin & c_SPACE & sWhere & sGroupBy & sOrderBy

            Return rtn

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function makeSQLUpdate(ByRef paraDs As DataSet, ByVal paraSQLID As String, Optional ByVal opt_paraWhwhere As String = "") As String

        Dim wRow As DataRow '検索条件行
        Try
            ' Looks up the update definition row by SQL ID and returns "" when none exists.
            wRow = sXml.makeDataRowUpdate(paraDs, paraSQLID)
            If IsNothing(wRow) Then Return ""
            Return makeSQLUpdate(wRow, opt_paraWhwhere)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function makeSQLUpdate(ByRef paraDr As DataRow, Optional ByVal opt_paraWhwhere As String = "") As String

        Try
            ' Every makeSQLUpdate overload forwards to the five-argument version below, passing
            ' Nothing for the tables it does not take.
            Return makeSQLUpdate(paraDr, Nothing, Nothing, Nothing, opt_paraWhwhere)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function makeSQLUpdate(ByRef paraDr As DataRow, ByRef UpdateHashTable As IT2EXHashTable, Optional ByVal opt_paraWhwhere As String = "") As String
        Try

            Return makeSQLUpdate(paraDr, UpdateHashTable, Nothing, Nothing, opt_paraWhwhere)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Function makeSQLUpdate(ByRef paraDr As DataRow, ByRef BeforeWhereHash As IT2EXHashTable, ByRef afterWhereHash As IT2EXHashTable, Optional ByVal opt_paraWhwhere As String = "") As String
        Try

            Return makeSQLUpdate(paraDr, Nothing, BeforeWhereHash, afterWhereHash, opt_paraWhwhere)

        Catch ex As Exception
            Throw ex
        End Try


    End Function


    Function makeSQLUpdate(ByRef paraDr As DataRow, ByRef UpdateHashTable As IT2EXHashTable, ByRef BeforeWhereHash As IT2EXHashTable, ByRef afterWhereHash As IT2EXHashTable, Optional ByVal opt_paraWhwhere As String = "") As String

        Dim sUpdate As String '更新文保管場所
        Dim sSet As String 'SET文保管場所
        Dim sWhere As String 'Where文保管場所
        Try

            sWhere = opt_paraWhwhere

            sUpdate = sXml.makeUpdate(paraDr) & c_SPACE 'Update文作成

            sSet = sXml.makeSet(paraDr) & c_SPACE
            ' The row's SET text is the seed, so the table's values continue it with commas. If
            ' the row yields nothing, the seed " " trims to blank and the first value writes "SET
            ' ".
            sSet = makeSQLUpdateSet(UpdateHashTable, sSet) & c_SPACE
            ' Unlike makeSQLSelect, the caller's string seeds the WHERE with no space added.
            sWhere = makeSQLWhere(BeforeWhereHash, sWhere)
            sWhere = sXml.makeWhere(paraDr, sWhere)
            sWhere = makeSQLWhere(afterWhereHash, sWhere)

            ' The SET part ends with the space added above, which separates it from the WHERE
            ' text.
            makeSQLUpdate = sUpdate & sSet & sWhere

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    'Insert SQL 作成プログラム
    Function makeSQLInsert(ByRef paraDr As DataRow, ByRef InsertValueHashTable As IT2EXHashTable) As String

        Dim sInValue As String
        Dim sColumn As String
        Dim sInsert As String
        Try
            ' The INSERT head comes from the definition row; column and value lists are built from
            ' the table entries.
            sInsert = sXml.makeInsert(paraDr) & c_SPACE 'INSERT文作成

            '値の取得
            For i As Integer = 0 To InsertValueHashTable.Count - 1
                ' Nothing values are skipped entirely, so neither their column nor their value is
                ' written.
                If IsNothing(InsertValueHashTable.getItem(i)) = True Then
                    Continue For
                Else

                    ' sColumn and sInValue begin as Nothing, which VB's = treats as equal to
                    ' String.Empty, so the first kept entry opens each list with "(".
                    If sColumn = String.Empty Then
                        sColumn = "("
                    Else
                        sColumn = sColumn & ","
                    End If

                    If sInValue = String.Empty Then
                        sInValue = "("
                    Else
                        sInValue = sInValue & ","
                    End If

                    If IsNothing(InsertValueHashTable.getItem(i)) = True Then
                        sInValue = sInValue & "NULL"
                        ''2009/02/05障害対応_No.118_START
                    ElseIf IsDBNull(InsertValueHashTable.getItem(i)) = True Then
                        sInValue = sInValue & "NULL"
                    Else
                        ''2009/02/05障害対応_No.118_END
                        Select Case CStr(InsertValueHashTable.getItem(i).GetType.Name).ToUpper
                            Case "STRING"
                                ' Text values are quoted with single quotes doubled.
                                sInValue = sInValue & "'" & Replace(InsertValueHashTable.getItem(i), "'", "''") & "' "

                            Case "DATETIME"
                                ' DateTime is quoted through its culture-dependent default string
                                ' form.
                                sInValue &= "'" & InsertValueHashTable.getItem(i) & "' "
                            Case "INT16", "INT32", "INT64", "INTEGER", "DECIMAL", "DOUBLE", "SHORT"
                                ' Numbers go in unquoted, with no trailing space.
                                sInValue = sInValue & InsertValueHashTable.getItem(i)
                            Case "DBNULL"
                                Continue For
                            Case Else
                                '作成できるのは文字列だけ
                                sInValue &= "'" & Replace(CStr(InsertValueHashTable.getItem(i)), "'", "''") & "' "
                        End Select

                    End If

                End If

                'カラム名の取得
                sColumn = sColumn & InsertValueHashTable.getKey(i).ToString.ToUpper.Replace("@", "")

            Next

            ' For example, @CD="A" and @QTY=3 give "(CD,QTY)" and "('A' ,3)"; column keys are
            ' upper-cased with "@" removed.
            sColumn = sColumn & ")"
            sInValue = sInValue & ")"

            makeSQLInsert = sInsert & sColumn & c_SPACE & c_VALUES & sInValue

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    '----------------------------------------------------------------------------
    ' DataSetのRowを取り込むプログラム'
    '----------------------------------------------------------------------------
    Function makeSelectDs2DeleteSQL(ByRef paraDs As DataSet, ByVal strWhere As String) As String

        Dim wTable As DataTable
        Dim wTableString As String


        Try

            ' Only the first table is used, and its TableName is the statement's target.
            wTable = paraDs.Tables(0) 'テーブルの取り出し
            wTableString = wTable.TableName

            ' strWhere is appended verbatim and must include the WHERE keyword. An empty strWhere
            ' gives a DELETE with no condition, which affects every row.
            makeSelectDs2DeleteSQL = "DELETE FROM " & wTableString & " " & strWhere

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    '----------------------------------------------------------------------------
    ' DataSetのRowを取り込むプログラム'
    '----------------------------------------------------------------------------
    Function makeSelectDs2UpdateSQL(ByRef paraDs As DataSet, ByVal strWhere As String, Optional ByVal RowCount As Integer = 0) As String

        Dim wTable As DataTable
        Dim wRow As DataRow()
        Dim wDr As DataRow
        Dim wTableString As String
        Dim i As Integer
        Dim strUpdate As String
        Dim strSet As String


        Try

            wTable = paraDs.Tables(0) 'テーブルの取り出し

            ' Select("") returns every row. RowCount is a zero-based index into them, and an index
            ' past the end throws.
            wRow = paraDs.Tables(0).Select("")
            wDr = wRow(RowCount)

            wTableString = wTable.TableName

            For i = 0 To wTable.Columns.Count - 1

                ' DBNull columns are still written, as "= NULL", so the UPDATE clears them.
                If IsDBNull(wDr.Item(i)) Then
                    strSet = If(strSet = String.Empty, c_SET & c_SPACE, strSet & ",") & wTable.Columns.Item(i).ColumnName & "= NULL "
                    Continue For

                Else

                    If strSet = String.Empty Then
                        strSet = c_SET & c_SPACE
                    Else
                        strSet = strSet & ","
                    End If

                    strSet = strSet & wTable.Columns.Item(i).ColumnName

                    ' The literal form follows the column's declared DataType, not the runtime
                    ' type of the value.
                    Select Case wTable.Columns(i).DataType.Name.ToUpper
                        Case "STRING"
                            strSet = strSet & "='" & Replace(wDr.Item(i), "'", "''") & "' "
                        Case "DATETIME"
                            strSet = strSet & "='" & wDr.Item(i) & "' "
                        Case "INT16", "INT32", "INT64", "INTEGER", "DECIMAL", "DOUBLE", "SHORT"
                            ' Numbers go in unquoted with no trailing space; the next comma
                            ' follows directly.
                            strSet = strSet & "=" & wDr.Item(i)
                        Case Else
                            strSet = strSet & "='" & Replace(CStr(wDr.Item(i)), "'", "''") & "' "
                    End Select

                End If

            Next

            ' strWhere is appended verbatim, as in the DELETE builder.
            Return "UPDATE " & wTableString & " " & strSet & " " & strWhere

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '----------------------------------------------------------------------------
    ' DataSetのRowを取り込むプログラム'
    '----------------------------------------------------------------------------
    Function makeSelectDs2InsertSQL(ByRef paraDs As DataSet, Optional ByVal RowCount As Integer = 0) As String

        Dim wTable As DataTable
        Dim wRow As DataRow()
        Dim wDr As DataRow
        Dim wTableString As String
        Dim i As Integer
        Dim strInsert As String
        Dim strColumn As String
        Dim strValue As String


        Try

            wTable = paraDs.Tables(0) 'テーブルの取り出し

            wRow = paraDs.Tables(0).Select("")
            ' Picks the row at zero-based index RowCount among all rows of the first table.
            wDr = wRow(RowCount)

            wTableString = wTable.TableName


            For i = 0 To wTable.Columns.Count - 1

                ' DBNull columns are left out of both the column list and the value list, so the
                ' statement omits them.
                If IsDBNull(wDr.Item(i)) = True Then
                    Continue For

                Else

                    If strColumn = String.Empty Then
                        strColumn = "("
                    Else
                        strColumn = strColumn & ","
                    End If

                    If strValue = String.Empty Then
                        strValue = "("
                    Else
                        strValue = strValue & ","
                    End If

                    strColumn = strColumn & wTable.Columns.Item(i).ColumnName

                    Select Case wTable.Columns(i).DataType.Name.ToUpper
                        Case "STRING"
                            strValue = strValue & "'" & Replace(wDr.Item(i), "'", "''") & "' "
                        Case "DATETIME"
                            strValue = strValue & "'" & wDr.Item(i) & "' "
                        Case "INT16", "INT32", "INT64", "INTEGER", "DECIMAL", "DOUBLE", "SHORT"
                            strValue = strValue & wDr.Item(i)
                        Case Else
                            strValue = strValue & "'" & Replace(CStr(wDr.Item(i)), "'", "''") & "' "
                    End Select

                End If

            Next

            strColumn = strColumn & ")"
            strValue = strValue & ")"

            ' For example, CD="A" and QTY=3 with NOTE null in table T give "INSERT  INTO T
            ' (CD,QTY) VALUES('A' ,3)".
            Return "INSERT  INTO " & wTableString & " " & strColumn & " VALUES" & strValue

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Function makeSelectDs2DeleteSQL(ByRef paraDs As DataSet, ByRef WhereHash As Hashtable, ByVal strWhere As String) As String

        Dim wTable As DataTable
        Dim wTableString As String


        Try

            wTable = paraDs.Tables(0) 'テーブルの取り出し

            wTableString = wTable.TableName
            ' The table's entries are appended to strWhere, starting with "WHERE " when strWhere
            ' is blank and with "AND " otherwise.
            strWhere = makeSQLWhere(WhereHash, strWhere)

            makeSelectDs2DeleteSQL = "DELETE FROM " & wTableString & " " & strWhere

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '------------------------------------------
    '機能		：orderByをパラメータに戻す
    '機能詳細	    ：DataRowを利用して、paraTypeに対応した、orderBy条件をEXPRESS専用文字列に戻す
    '引数		    ：ByVal paraDr As sqlxml 用 DataRow
    '戻り値	    ：orderBy設定値
    '------------------------------------------
    Function getOrderPart(ByRef paraDr As DataRow) As String
        Dim wTmp As String
        Try
            wTmp = String.Empty
            ' Takes the ORDER BY text produced for the definition row.
            wTmp = sXml.makeOrderBy(paraDr)

            If wTmp <> String.Empty Then
                ' The whole text is upper-cased and every "ORDER BY " is removed, leaving only the
                ' column list; e.g. "ORDER BY cd,name" becomes "CD,NAME".
                wTmp = Replace(wTmp.ToUpper, "ORDER BY ", String.Empty)
            End If

            Return wTmp
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    '-----------------------------------------------------------------------------------------------------------------
    Function getWhereAnalysisSQL(ByVal strSQL As String) As String

        Try

            ' Blank input, and input with no WHERE, both give "".
            If strSQL.Trim() = String.Empty Then
                Return ""
            End If

            ' The SQL is upper-cased first, so the keyword search ignores case and the returned
            ' fragment is upper-case as well.
            strSQL = strSQL.ToUpper

            If strSQL.IndexOf(c_WHERE) < 0 Then
                Return ""
            End If

            ' Keeps everything from the first "WHERE" onward.
            strSQL = strSQL.Substring(strSQL.IndexOf(c_WHERE))

            If strSQL.IndexOf(c_ORDER_BY) < 0 Then
            Else
                ' ORDER BY is cut off first, then GROUP BY. For example, "select * from t where
                ' a=1 group by a order by a" gives "WHERE A=1 ".
                strSQL = strSQL.Substring(0, strSQL.IndexOf(c_ORDER_BY))
            End If

            If strSQL.IndexOf(c_GROUP_BY) < 0 Then
            Else
                strSQL = strSQL.Substring(0, strSQL.IndexOf(c_GROUP_BY))
            End If

            Return strSQL

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Function dataConvDateString(ByVal strColumnName As String, ByVal strValue As String) As String

        Try
            '2009/01/30障害対応_No.5_START
            dataConvDateString = "Format(" & strColumnName & ",'yyyy/MM/dd hh:mm:ss') = Format(CDATE('" & CDate(strValue) & "'),'yyyy/MM/dd hh:mm:ss')"
            '2009/01/30障害対応_No.5_END
        Catch ex As Exception
            ' Any failure, such as strValue not parsing as a date, yields "" instead of an
            ' exception.
            dataConvDateString = ""
        End Try

    End Function

End Class

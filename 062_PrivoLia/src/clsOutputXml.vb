' Loads an XML definition file into a DataSet and gives typed reads and writes over its tables:
' CSV_INFO, OUTPUT_COLUMN, FIX_BASIC_INFO, FIX_RECORD_INFO, RECORD_DETAILS and LOOP_INFO. Callers
' run initOutputXml first. It fills the one shared DataSet from the path given to the constructor,
' and the accessors read or edit only that DataSet. Rows are found with DataTable.Select filters.
' CSV numbers in those filters are three-digit zero-padded strings, while record numbers are
' unpadded. Most failures are rethrown as IT2InOutException. Lookups hand DataRow references back,
' so later setters change those same rows in place. Edits stay in memory until a save method
' accepts them and writes the DataSet back to the same file; some save paths first recompute
' CSV_LENGTH and renumber or prune rows.
Option Strict Off
Option Explicit On 
Public Class clsOutputXml
    ''' <summary>
    ''' The whole definition file in memory. It is Nothing until initOutputXml succeeds or MyDS is
    ''' assigned, so calling any accessor before then fails on a null reference.
    ''' </summary>
    Dim Xmlds As DataSet
    ''' <summary>
    ''' A single path used both by ReadXml in initOutputXml and by every WriteXml in the save
    ''' methods, so saving overwrites the file that was loaded.
    ''' </summary>
    Dim strFilePath As String
    ''' <summary>
    ''' Prefix of most wrapped error messages; the failing exception's Source is appended to it, and
    ''' its Message is passed separately.
    ''' </summary>
    Const ExceptionMessage As String = "入力定義ファイル処理"
#Region "CSVinfoシート項目名定義"
    ''' <summary>
    ''' Table and column names used as keys into Xmlds.Tables and DataRow.Item. They must match the
    ''' element names in the XML file exactly, or lookups throw.
    ''' </summary>
    Const c_CSV_INFO As String = "CSV_INFO"
    Const c_CSV_TITLE As String = "CSV_TITLE"
    Const c_CSV_SPLIT As String = "CSV_SPLIT"
    Const c_CSV_CRLF As String = "CSV_CRLF"
    Const c_CSV_LENGTH As String = "CSV_LENGTH"
#End Region
#Region "ColumnInfoシート項目名定義"
    ''' <summary>
    ''' OUTPUT_COLUMN rows describe output items. The filters below treat OUTPUT_TYPE '0' as the
    ''' item rows, USER_USED '1' as selected and USER_NO_SET as a second flag, and they compare all
    ''' of these as strings.
    ''' </summary>
    Const c_OUTPUT_COLUMN As String = "OUTPUT_COLUMN"
    Const c_OUTPUT_TYPE As String = "OUTPUT_TYPE"
    Const c_CSV_NO As String = "CSV_NO"
    Const c_ITEM_NAME As String = "ITEM_NAME"
    Const c_ITEM_ATTRIBUTE As String = "ITEM_ATTRIBUTE"
    Const c_FIXED_VALUE As String = "FIXED_VALUE"
    Const c_USER_USED As String = "USER_USED"
    Const c_USER_NO_SET As String = "USER_NO_SET"
    Const c_OUTPUT_DB_COLUMN As String = "OUTPUT_DB_COLUMN"
    Const c_ITEM_LENGTH As String = "ITEM_LENGTH"
#End Region
#Region "FIX_BASIC_INFO項目名定義"
    ''' <summary>
    ''' FIX_BASIC_INFO is read only through Rows(0), so the file is expected to hold exactly one
    ''' settings row in that table.
    ''' </summary>
    Const c_FIX_BASIC_INFO As String = "FIX_BASIC_INFO"
    Const c_RECORD_LENGTH As String = "RECORD_LENGTH"
    Const c_FIX_CRLF As String = "FIX_CRLF"
    Const c_IDENT_START_BYTE As String = "IDENT_START_BYTE"
    Const c_IDENT_BYTE_COUNT As String = "IDENT_BYTE_COUNT"
#End Region
#Region "RECORD_INFOシート項目名定義"
    ''' <summary>
    ''' The table name in the file is FIX_RECORD_INFO even though the constant is named
    ''' c_RECORD_INFO; every FIX_RECORD_INFO lookup goes through this value.
    ''' </summary>
    Const c_RECORD_INFO As String = "FIX_RECORD_INFO"
    Const c_RECORD_NAME As String = "RECORD_NAME"
    Const c_RECORD_NO As String = "RECORD_NO"
    Const c_RECORD_USER_USED As String = "RECORD_USER_USED"
    Const c_RECORD_USED_MUST As String = "RECORD_USED_MUST"
    Const c_RECORD_IDENT As String = "RECORD_IDENT"
    Const c_RECORD_DETAILS As String = "RECORD_DETAILS"
#End Region
    'RECORD_DETAILSシート項目名定義
    Const c_COLUMN_LENGTH As String = "COLUMN_LENGTH"
    ''' <summary>
    ''' COLUMN_START is written as a three-digit padded string by setRecordDetailColumnStart, which
    ''' keeps the string sort used by getRecordDetailDrAry in numeric order for values 0 to 999.
    ''' </summary>
    Const c_COLUMN_START As String = "COLUMN_START"
    Const c_COLUMN_ATTRIBUTE As String = "COLUMN_ATTRIBUTE"
    Const c_FEW_LENGTH As String = "FEW_LENGTH"
    'loopinfoシート項目名定義
    Const c_LOOP_INFO As String = "LOOP_INFO"
    ''' <summary>
    ''' LOOP_INFO, like CSV_INFO and FIX_BASIC_INFO, is read and written only through its first row.
    ''' </summary>
    Const c_BARCODE_LOOP As String = "BARCODE_LOOP"
    Const c_PRINT_LOOP As String = "PRINT_LOOP"
    Const c_BMS_DATE_TYPE As String = "BMS_DATE_TYPE"
    ''' <summary>
    ''' Only stores the path; nothing is read until initOutputXml is called.
    ''' </summary>
    Public Sub New(ByVal paraFilePath As String)
        strFilePath = paraFilePath
    End Sub

    ''' <summary>
    ''' Lets a caller supply or take the DataSet directly, bypassing initOutputXml; the save methods
    ''' still write to strFilePath.
    ''' </summary>
    Public Property MyDS() As DataSet
        Get
            Return Xmlds
        End Get
        Set(ByVal Value As DataSet)
            Xmlds = Value
        End Set
    End Property


    ''' <summary>
    ''' テンプレートファイルのデータを取得する
    ''' </summary>
    Public Function initOutputXml() As Boolean
        Try
            ' A missing file is reported by returning False rather than by throwing, and Xmlds
            ' keeps whatever it held before (Nothing on a first call).
            If Not System.IO.File.Exists(strFilePath) Then
                Return False
            End If
            ' A new DataSet is created on each successful call, so DataRow references handed out
            ' earlier no longer belong to Xmlds after a reload.
            Xmlds = New DataSet
            ' ReadXml is called with no schema, so the DataSet infers one from the file. This is
            ' why the methods below compare numbers as quoted strings and convert them with CType.
            Xmlds.ReadXml(strFilePath)
            Return True
        Catch ex As Exception
            ' Read or parse errors, such as malformed XML, surface as IT2InOutException and not as
            ' a False result.
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
#Region "CsvInfo処理"
    ''' <summary>
    ''' Unlike most getters, any failure here (missing table, row, column, or a non-numeric value)
    ''' falls back to 0 instead of throwing.
    ''' </summary>
    Public Function getCsvInfoTitle() As Integer
        Try
            Return CType(Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_TITLE), Integer)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Falls back to the text "CRLF" when CSV_INFO or its CSV_CRLF value cannot be read.
    ''' </summary>
    Public Function getCsvInfoCRLF() As String
        Try
            Return CType(Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_CRLF), String)
        Catch ex As Exception

            Return "CRLF"
        End Try
    End Function
    ''' <summary>
    ''' Falls back to a comma separator when CSV_SPLIT cannot be read.
    ''' </summary>
    Public Function getCsvInfoSplit() As String
        Try
            Return CType(Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_SPLIT), String)
        Catch ex As Exception

            Return ","
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other CSV_INFO getters, this one throws when the value is missing or non-numeric.
    ''' </summary>
    Public Function getCsvInfoLength() As Integer
        Try
            ' The value is turned into a String and then implicitly back into the Integer return
            ' type, a conversion that Option Strict Off allows; for example, "12" becomes 12.
            Return CStr(Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Recomputes CSV_LENGTH as the number of selected item rows. For example, four rows with
    ''' OUTPUT_TYPE '0' and USER_USED '1' give 4.
    ''' </summary>
    Public Sub setCsvInfoLength()
        Try
            ' getUserUsedCsvNo runs a fresh Select, so the count reflects USER_USED values as they
            ' stand at this moment, including edits not yet accepted.
            Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_LENGTH) = getUserUsedCsvNo.Count
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
#End Region
#Region "ColumnInfo処理"
    ''' <summary>
    ''' Looks up one OUTPUT_COLUMN row by CSV number. It returns False and leaves paraDr untouched
    ''' when nothing matches, and passes back only the first row when several share the number.
    ''' </summary>
    Public Function getColumnDataRow(ByRef paraDr As DataRow, ByVal intCSVNo As Integer) As Boolean

        Try
            Dim aryLst As New ArrayList
            Dim DrAry As DataRow()

            ' The number is padded to match how CSV_NO is stored; for example, 7 becomes the
            ' filter CSV_NO='007'.
            DrAry = Xmlds.Tables(c_OUTPUT_COLUMN).Select("CSV_NO='" & Format(intCSVNo, "000") & "'")
            If IsNothing(DrAry) Then
                Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            Else
                If DrAry.Length = 0 Then Return False
                paraDr = DrAry(0)
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Same lookup keyed by ITEM_NAME. The name is placed into the filter text as given and
    ''' compared exactly.
    ''' </summary>
    Public Function getColumnDataRow(ByRef paraDr As DataRow, ByVal strItemName As String) As Boolean
        Try
            Dim aryLst As New ArrayList
            Dim DrAry As DataRow()

            DrAry = Xmlds.Tables(c_OUTPUT_COLUMN).Select("ITEM_NAME='" & strItemName & "'")
            If IsNothing(DrAry) Then
                Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            Else
                If DrAry.Length = 0 Then Return False
                paraDr = DrAry(0)
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Returns every OUTPUT_COLUMN row, whatever its flags, sorted by the CSV_NO string; always
    ''' True unless Select throws.
    ''' </summary>
    Public Function getColumnDataRowArray(ByRef paraDr() As DataRow) As Boolean
        Try
            paraDr = Xmlds.Tables(c_OUTPUT_COLUMN).Select("", c_CSV_NO)
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Gives the CSV numbers of the selected item rows as Integers in ascending order; for example,
    ''' stored "003" and "010" give 3 and 10. An empty list means no row is selected.
    ''' </summary>
    Public Function getUserUsedCsvNo() As ArrayList
        Dim aryLst As New ArrayList
        Try
            Dim DrRec As DataRow()
            ' Sorting on the padded string CSV_NO matches numeric order for numbers up to 999.
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' AND USER_USED = '1'", c_CSV_NO)
            If IsNothing(DrRec) Then Return Nothing
            For intCount As Integer = 0 To DrRec.Length - 1
                aryLst.Add(CType(DrRec(intCount).Item(c_CSV_NO), Integer))
            Next
            Return aryLst
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Narrows getUserUsedCsvNo to rows whose USER_NO_SET is '0'; setCsvInfoUserNoSetLengthFix
    ''' stores its count as CSV_LENGTH.
    ''' </summary>
    Public Function getUserUsedCsvNoAndNoSet() As ArrayList
        Dim aryLst As New ArrayList
        Try
            Dim DrRec As DataRow()
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' AND USER_USED = '1' AND USER_NO_SET='0'", c_CSV_NO)
            If IsNothing(DrRec) Then Return Nothing
            For intCount As Integer = 0 To DrRec.Length - 1
                aryLst.Add(CType(DrRec(intCount).Item(c_CSV_NO), Integer))
            Next
            Return aryLst
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The reverse flag combination: item rows not selected (USER_USED '0') with USER_NO_SET '1'.
    ''' setCsvInfoUserNoSetLengthFix removes the RECORD_DETAILS rows for these numbers.
    ''' </summary>
    Public Function geCsvNoAndNoSet() As ArrayList
        Dim aryLst As New ArrayList
        Try
            Dim DrRec As DataRow()
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' AND  USER_USED = '0' AND USER_NO_SET='1'", c_CSV_NO)
            If IsNothing(DrRec) Then Return Nothing
            For intCount As Integer = 0 To DrRec.Length - 1
                aryLst.Add(CType(DrRec(intCount).Item(c_CSV_NO), Integer))
            Next
            Return aryLst
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Gives every item row's CSV number, whatever its flags, in ascending order.
    ''' </summary>
    Public Function getUserAllCsvNo() As ArrayList
        Dim aryLst As New ArrayList
        Try
            Dim DrRec As DataRow()
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0'", c_CSV_NO)
            If IsNothing(DrRec) Then Return Nothing
            For intCount As Integer = 0 To DrRec.Length - 1
                aryLst.Add(CType(DrRec(intCount).Item(c_CSV_NO), Integer))
            Next
            Return aryLst
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Not a pure getter: it renumbers every item row whose USER_NO_SET is '0' to 001, 002 and so
    ''' on in its current CSV_NO order, then writes the file through setSave.
    ''' </summary>
    Public Function getUserAllCsvNoUserNoSetPlus() As ArrayList
        Dim aryLst As New ArrayList
        Try
            Dim DrRec As DataRow()
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' and USER_NO_SET = '0'", c_CSV_NO)
            If IsNothing(DrRec) Then Return Nothing
            For intCount As Integer = 0 To DrRec.Length - 1
                ' Renumbering follows the sorted order, so gaps close up; for example, stored 002,
                ' 005 and 009 become 001, 002 and 003, and the list returned is 1, 2, 3.
                DrRec(intCount).Item(c_CSV_NO) = Format((intCount + 1), "000")
                aryLst.Add(CType(DrRec(intCount).Item(c_CSV_NO), Integer))
            Next
            ' The write happens here, before the caller can act on the count, so the renumbered
            ' file is saved even if a later step fails.
            setSave()
            Return aryLst
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Renumbers the item rows whose CSV_NO lies inside the inclusive range and whose USER_NO_SET
    ''' matches, so they start at csvNoRangeHead. No sort is given, so rows are numbered in the
    ''' order Select returns them.
    ''' </summary>
    Public Function getLoopCsvNo(ByVal csvNoRangeHead As Integer, ByVal csvNoRangeEnd As Integer, ByVal userNoSet As Integer) As Boolean
        Try
            Dim DrRec As DataRow()
            ' The range test compares padded strings; for example, head 5 and end 9 become CSV_NO
            ' >= '005' and CSV_NO <= '009'.
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' and USER_NO_SET = '" & userNoSet & "' and CSV_NO >= '" & Format(csvNoRangeHead, "000") & "' and CSV_NO <= '" & Format(csvNoRangeEnd, "000") & "'")
            If IsNothing(DrRec) Then Return False
            For intCount As Integer = 0 To DrRec.Length - 1
                ' For example, three matching rows in range 5 to 9 become 005, 006 and 007, and
                ' the remaining numbers are left unused. The changes are neither accepted nor
                ' saved here, and True is returned even when no row matched.
                DrRec(intCount).Item(c_CSV_NO) = Format((csvNoRangeHead + intCount), "000")
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same selection as getLoopCsvNo, but the matching rows are numbered from unUsedCsvNo; for
    ''' example, 20 with two matching rows gives 020 and 021.
    ''' </summary>
    Public Function getLoopCsvNoUnUse(ByVal csvNoRangeHead As Integer, ByVal csvNoRangeEnd As Integer, ByVal userNoSet As Integer, ByVal unUsedCsvNo As Integer) As Boolean
        Try
            Dim DrRec As DataRow()
            DrRec = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' and USER_NO_SET = '" & userNoSet & "' and CSV_NO >= '" & Format(csvNoRangeHead, "000") & "' and CSV_NO <= '" & Format(csvNoRangeEnd, "000") & "'")
            If IsNothing(DrRec) Then Return False
            For intCount As Integer = 0 To DrRec.Length - 1
                DrRec(intCount).Item(c_CSV_NO) = Format((unUsedCsvNo + intCount), "000")
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the flag getters further down, this throws when OUTPUT_TYPE is missing or not
    ''' numeric.
    ''' </summary>
    Public Function getOutputType(ByRef paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_OUTPUT_TYPE), Integer)
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[OUTPUT_TYPE定義]" & ex.Source, ex.Message)
        End Try
    End Function
    Public Function getCSVno(ByRef paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_CSV_NO), Integer)
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[CSV_NO定義]" & ex.Source, ex.Message)
        End Try
    End Function
    Public Function getItemName(ByRef paraDr As DataRow) As String
        Try
            Return CType(paraDr.Item(c_ITEM_NAME), String)
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[ITEM_NAME定義]" & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' The attribute is optional: a missing column, a DBNull or an empty string all give 0. Only
    ''' text that is present but not numeric throws.
    ''' </summary>
    Public Function getItemAttribute(ByRef paraDr As DataRow) As Integer
        Try
            If Not (paraDr.Table.Columns.Contains(c_ITEM_ATTRIBUTE)) Then Return 0
            ' The DBNull test must come before the empty-string comparison, because comparing
            ' DBNull with a string would throw instead of giving 0.
            If IsDBNull(paraDr.Item(c_ITEM_ATTRIBUTE)) Then Return 0
            If paraDr.Item(c_ITEM_ATTRIBUTE) = String.Empty Then Return 0
            Return CType(paraDr.Item(c_ITEM_ATTRIBUTE), Integer)
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[ITEM_ATTRIBUTE定義]" & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same optional-column pattern as getItemAttribute; for example, "" gives 0 and
    ''' "8" gives 8.
    ''' </summary>
    Public Function getItemLength(ByRef paraDr As DataRow) As Integer
        Try
            If paraDr.Table.Columns.Contains(c_ITEM_LENGTH) = False Then Return 0
            If IsDBNull(paraDr.Item(c_ITEM_LENGTH)) Then Return 0
            If paraDr.Item(c_ITEM_LENGTH) = String.Empty Then Return 0
            Return CType(paraDr.Item(c_ITEM_LENGTH), Integer)
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[c_ITEM_LENGTH定義]" & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Gives an empty string when the column is missing, null or blank, so callers can test for ""
    ''' alone.
    ''' </summary>
    Public Function getFixedValue(ByRef paraDr As DataRow) As String
        Try
            If Not (paraDr.Table.Columns.Contains(c_FIXED_VALUE)) Then Return ""
            If IsDBNull(paraDr.Item(c_FIXED_VALUE)) Then Return ""
            If paraDr.Item(c_FIXED_VALUE) = String.Empty Then Return ""
            Return CType(paraDr.Item(c_FIXED_VALUE), String)
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[FIXED_VALUE定義]" & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Any failure, such as a DBNull or a non-numeric value, is treated as 0 rather than reported.
    ''' </summary>
    Public Function getUserUsed(ByRef paraDr As DataRow) As Integer
        Try
            If Not (paraDr.Table.Columns.Contains(c_USER_USED)) Then Return 0
            Return CType(paraDr.Item(c_USER_USED), Integer)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Public Function getUserNoSet(ByRef paraDr As DataRow) As Integer
        Try
            If Not (paraDr.Table.Columns.Contains(c_USER_NO_SET)) Then Return 0
            Return CType(paraDr.Item(c_USER_NO_SET), Integer)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Gives "" when the column is absent or its value cannot be cast, for example a DBNull.
    ''' </summary>
    Public Function getOutputDBColumn(ByRef paraDr As DataRow) As String
        Try
            If Not (paraDr.Table.Columns.Contains(c_OUTPUT_DB_COLUMN)) Then Return ""
            Return CType(paraDr.Item(c_OUTPUT_DB_COLUMN), String)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Writes the flag and immediately accepts all pending changes in the whole DataSet, not only
    ''' this row's change.
    ''' </summary>
    Public Sub setUserUsed(ByRef tmpdr As DataRow, ByVal UsedFlg As Integer)
        Try
            tmpdr.Item(c_USER_USED) = UsedFlg
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[setCsvNo]" & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>出力項目をすべて未使用にする (FrmV7MapSetCSVOut の保存で、使う項目を付け直す前に呼ぶ)</summary>
    Public Sub userAllDelete()
        Try
            For Each dr As DataRow In Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0'")
                dr.Item(c_USER_USED) = 0
            Next
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[userAllDelete]" & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The error text names setCsvNo although this sets USER_NO_SET; the text is shared with the
    ''' neighbouring setters.
    ''' </summary>
    Public Sub setUserNoSet(ByRef tmpdr As DataRow, ByVal UsedFlg As Integer)
        Try
            tmpdr.Item(c_USER_NO_SET) = UsedFlg
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[setCsvNo]" & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the number padded to three digits, the form that every CSV_NO filter and sort in this
    ''' class depends on.
    ''' </summary>
    Public Sub setCsvNo(ByRef tmpdr As DataRow, ByVal CsvNo As Integer)
        Try
            tmpdr.Item(c_CSV_NO) = Format(CsvNo, "000")
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[setCsvNo]" & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Save path that refreshes CSV_LENGTH from the current USER_USED flags before writing.
    ''' </summary>
    Public Sub SetXmlSave()
        Try
            setCsvInfoLength()
            Xmlds.AcceptChanges()
            ' Writing without a schema means the next initOutputXml infers the column types again,
            ' so values keep coming back as strings.
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            ' Rethrows the original exception instead of wrapping it, so callers can receive
            ' IT2InOutException from setCsvInfoLength or IO exceptions from WriteXml.
            Throw ex
        End Try
    End Sub
#End Region
#Region "FIX_BASIC_INFO操作"
    ''' <summary>
    ''' A value that is present but non-numeric, including an empty string, gives 0; a missing table
    ''' or row throws instead.
    ''' </summary>
    Public Function getFixBasicRecordLength() As Integer
        Try
            Dim strTmp As String = CType(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_RECORD_LENGTH), String)
            If Not IsNumeric(strTmp) Then Return 0
            Return CType(strTmp, Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' The FIX_BASIC_INFO setters do not accept changes; the new value is written once a save
    ''' method runs.
    ''' </summary>
    Public Sub setFixBasicRecordLength(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_RECORD_LENGTH) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getFixBasicCrlf() As String
        Try
            Return CType(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_FIX_CRLF), String)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setFixBasicCrlf(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_FIX_CRLF) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getFixBasicIdentStartByte() As Integer
        Try
            Dim strTmp As String = CType(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_START_BYTE), String)
            If Not IsNumeric(strTmp) Then Return 0
            Return CType(strTmp, Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setFixBasicIdentStartByte(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_START_BYTE) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getFixBasicIdentByte() As Integer
        Try
            Dim strTmp As String = CType(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_BYTE_COUNT), String)
            If Not IsNumeric(strTmp) Then Return 0
            Return CType(strTmp, Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' The parameter has no declared type, so it is Object and is stored as passed.
    ''' </summary>
    Public Sub setFixBasicIdentByte(ByVal strValue)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_BYTE_COUNT) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
#End Region
#Region "RECORD_INFO処理"
    '①RECORD_INFOシートは、指定したレコードNoより該当するDataRowを取得する
    '入力パラメタ：指定したレコードNo
    Public Function getRecordInfoDr(ByRef Dr As DataRow, ByVal strRecordNo As String) As Boolean
        Try
            ' Matches RECORD_NO as text, so the caller must pass the same unpadded form that
            ' setRecordInfoNo writes; for example, "3" matches and "003" does not.
            Dim RecordDr As DataRow() = Xmlds.Tables(c_RECORD_INFO).Select("RECORD_NO='" & strRecordNo & "' ")
            If IsNothing(RecordDr) Then Return False
            If RecordDr.Length = 0 Then Return False
            Dr = RecordDr(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    '②RECORD_INFOシートは、該当する全て行をRECORD_NO順にDataRow配列で取得する
    '入力パラメタ：DataRowをセットするDataRow配列
    Public Function getRecordInfoDrAry(ByRef drAry As DataRow()) As Boolean
        Try
            ' The sort is by RECORD_NO as text, so "10" comes before "2". This differs from the
            ' padded CSV numbers.
            drAry = Xmlds.Tables(c_RECORD_INFO).Select("", c_RECORD_NO)
            If IsNothing(drAry) Then Return False
            If drAry.Length = 0 Then Return False
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ' RECORD_NAME項目は、渡されたDataRowから取得する
    Public Function getRecordInfoName(ByVal paraDr As DataRow) As String
        Try
            Return CType(paraDr.Item(c_RECORD_NAME), String)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoName(ByRef paraDr As DataRow, ByVal strValue As String)
        Try
            paraDr.Item(c_RECORD_NAME) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Throws a wrapped error when RECORD_NO is missing or not numeric.
    ''' </summary>
    Public Function getRecordInfoNo(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_RECORD_NO), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' The Integer is stored unpadded; 3 is kept as "3", which is the form the RECORD_NO filters
    ''' here look for.
    ''' </summary>
    Public Sub setRecordInfoNo(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr.Item(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ' RECORD_USER_USED           文字(3)  対象レコード
    Public Function getRecordInfoUserUsed(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_RECORD_USER_USED), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Function setRecordInfoUserUsed(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr.Item(c_RECORD_USER_USED) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ' RECORD_USED_MUST           文字(3)  対象レコード
    Public Function getRecordInfoUsedMust(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_RECORD_USED_MUST), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoUsedMust(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr.Item(c_RECORD_USED_MUST) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ' RECORD_IDENT           文字(3)  対象レコード
    Public Function getRecordInfoIdent(ByVal paraDr As DataRow) As String
        Try
            Return CType(paraDr.Item(c_RECORD_IDENT), String)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoIdent(ByRef paraDr As DataRow, ByVal strValue As String)
        Try
            paraDr.Item(c_RECORD_IDENT) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ' RECORD_LENGTH             文字(3)   レコード長さのチエックフラグ 

    Public Function getRecordInfoLength(ByVal paraDr As DataRow) As Integer
        ' Reads RECORD_LENGTH from the FIX_RECORD_INFO row, a different value from the file-wide
        ' RECORD_LENGTH that getFixBasicRecordLength reads.
        Try
            Return CType(paraDr.Item(c_RECORD_LENGTH), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr.Item(c_RECORD_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes all RECORD_DETAILS rows of one record. The Integer is implicitly converted to the
    ''' unpadded string that getRecordDetailDrAry filters on.
    ''' </summary>
    Public Sub setRecordDetailClear(ByVal strRecordNo As Integer)
        Dim detailxlsds As DataRow()
        Try
            ' The Boolean result is ignored: with no matching rows, Select gives an empty array
            ' and the loop below does nothing.
            getRecordDetailDrAry(detailxlsds, strRecordNo)
            ' Removing rows while iterating is possible because the Select result is a separate
            ' array, not the table's live row collection.
            For Each dr As DataRow In detailxlsds
                Xmlds.Tables(c_RECORD_DETAILS).Rows.Remove(dr)
            Next

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
#End Region
#Region "RECORD_DETAILS処理"
    'RECORD_DETAILSシートは、新しい未登録なDataRowを取得する
    '出力パラメタ：未登録DataRow 
    Public Function getRecordDetailNewDr() As DataRow
        ' The new row has the table's columns but is not yet part of the table; it must be passed
        ' to SetRecordDetailNewDr to be kept.
        Try
            Return Xmlds.Tables(c_RECORD_DETAILS).NewRow
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    'RECORD_DETAILSシートは、DataSetに登録されたない新しDataRowを登録ことにより、DataSetに新しい行を追加する
    '入力パラメタ：登録された新しいDataRow 
    Public Sub SetRecordDetailNewDr(ByRef Dr As DataRow)
        Try
            ' Adding a row that already belongs to the table throws, and the error is rethrown
            ' wrapped.
            Xmlds.Tables(c_RECORD_DETAILS).Rows.Add(Dr)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Gives a record's detail rows in COLUMN_START order, which is numeric order because
    ''' setRecordDetailColumnStart pads the value.
    ''' </summary>
    Public Function getRecordDetailDrAry(ByRef DrAry As DataRow(), ByVal strRecordNo As String) As Boolean
        Try
            DrAry = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & strRecordNo & "' ", c_COLUMN_START)
            If IsNothing(DrAry) Then Return False
            If DrAry.Length = 0 Then Return False
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Function getRecordDetailDr(ByRef Dr As DataRow, ByVal intCsvNo As Integer) As Boolean
        Try
            ' When several detail rows share the CSV number, the one with the lowest COLUMN_START
            ' is passed back.
            Dim DrAry As DataRow() = Xmlds.Tables(c_RECORD_DETAILS).Select("CSV_NO='" & Format(intCsvNo, "000") & "' ", c_COLUMN_START)
            If IsNothing(DrAry) Then Return False
            If DrAry.Length = 0 Then Return False
            Dr = DrAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Collects the CSV_NO of every detail row in ascending order. The list is replaced even when
    ''' False is returned, so the caller gets an empty list rather than Nothing.
    ''' </summary>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As ArrayList) As Boolean
        Try
            AryLst = New ArrayList
            Dim DrAry As DataRow() = Xmlds.Tables(c_RECORD_DETAILS).Select("", c_CSV_NO)
            If IsNothing(DrAry) Then Return False
            If DrAry.Length = 0 Then Return False
            For Each dr As DataRow In DrAry
                ' Rows without a CSV number are skipped here, while the record-specific overload
                ' below converts every row and throws on a blank one.
                If Not IsDBNull(dr(c_CSV_NO)) AndAlso Not dr(c_CSV_NO) = "" Then
                    AryLst.Add(CType(dr.Item(c_CSV_NO), Integer))
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As ArrayList, ByVal intRecordNo As Integer) As Boolean
        Try
            AryLst = New ArrayList
            ' The record number is converted to an unpadded string to match how setRecordInfoNo
            ' and setRecordDetailRecordNo store it.
            Dim DrAry As DataRow() = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & CType(intRecordNo, String) & "' ", c_CSV_NO)
            If IsNothing(DrAry) Then Return False
            If DrAry.Length = 0 Then Return False
            For Each dr As DataRow In DrAry
                AryLst.Add(CType(dr.Item(c_CSV_NO), Integer))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Stores the record number unpadded, the form used by the RECORD_NO filters.
    ''' </summary>
    Public Sub setRecordDetailRecordNo(ByVal paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr.Item(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailCsvNo(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_CSV_NO), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Detail rows keep CSV_NO padded in the same way as OUTPUT_COLUMN rows, so getRecordDetailDr
    ''' and setCsvInfoUserNoSetLengthFix can match them with a padded filter.
    ''' </summary>
    Public Sub setRecordDetailCsvNo(ByVal paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr.Item(c_CSV_NO) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailColumnLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_COLUMN_LENGTH), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordDetailColumnLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr.Item(c_COLUMN_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub


    Public Function getRecordDetailColumnStart(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_COLUMN_START), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Padding COLUMN_START keeps the string sort in getRecordDetailDrAry in numeric order; for
    ''' example, 5 becomes "005", which sorts before "012".
    ''' </summary>
    Public Sub setRecordDetailColumnStart(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr.Item(c_COLUMN_START) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    Public Function getRecordDetailColumnAttribute(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_COLUMN_ATTRIBUTE), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordDetailColumnAttribute(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr.Item(c_COLUMN_ATTRIBUTE) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub


    Public Function getRecordDetailFewLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CType(paraDr.Item(c_FEW_LENGTH), Integer)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordDetailFewLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr.Item(c_FEW_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Marks all pending edits as accepted without writing the file.
    ''' </summary>
    Public Sub setAcceptChanges()
        Try
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes with the WriteXml overload that takes only a path; getUserAllCsvNoUserNoSetPlus calls
    ''' this during its own work.
    ''' </summary>
    Public Sub setSave()
        Try
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
#End Region
#Region "loopinfo処理"
    ''' <summary>
    ''' Reads the first LOOP_INFO row; the string is converted implicitly to Integer, so a value
    ''' such as "3" gives 3.
    ''' </summary>
    Public Function getBarcodeLoopNum() As Integer
        Try
            Return CStr(Xmlds.Tables(c_LOOP_INFO).Rows(0).Item(c_BARCODE_LOOP))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Unlike the FIX_BASIC_INFO setters, this accepts changes at once, though the file is written
    ''' only when a save method runs.
    ''' </summary>
    Public Sub setBarcodeLoopNum(ByVal intValue As Integer)
        Try
            Xmlds.Tables(c_LOOP_INFO).Rows(0).Item(c_BARCODE_LOOP) = intValue
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    Public Function getPrintLoopNum() As Integer
        Try
            Return CStr(Xmlds.Tables(c_LOOP_INFO).Rows(0).Item(c_PRINT_LOOP))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setPrintLoopNum(ByVal intValue As Integer)
        Try
            Xmlds.Tables(c_LOOP_INFO).Rows(0).Item(c_PRINT_LOOP) = intValue
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Picks the OUTPUT_COLUMN rows whose OUTPUT_DB_COLUMN starts with DB_ColKey, sorted by that
    ''' text. The first intRange rows are marked selected and the rest unselected. Throws when
    ''' nothing matches.
    ''' </summary>
    Public Function setLoopChangeDataRow(ByVal DB_ColKey As String, ByVal intRange As Integer) As DataRow()
        Try
            Dim ColumnDr As DataRow() = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_DB_COLUMN like '" & DB_ColKey & "%' ", c_OUTPUT_DB_COLUMN)
            If IsNothing(ColumnDr) Then Throw New IT2InOutException("入力定義ファイル処理DataSet取得失敗")
            If ColumnDr.Length = 0 Then Throw New IT2InOutException("入力定義ファイル処理DataSet取得失敗")

            For intCount As Integer = 0 To ColumnDr.Length - 1
                ' For example, five matching rows with intRange 3: rows 0 to 2 get USER_NO_SET 0
                ' and USER_USED 1, and rows 3 and 4 get USER_NO_SET 1 and USER_USED 0. An intRange
                ' of 0 or less clears all of them.
                If intCount < intRange Then
                    ColumnDr(intCount).Item(c_USER_NO_SET) = 0
                    ColumnDr(intCount).Item(c_USER_USED) = 1
                Else
                    ColumnDr(intCount).Item(c_USER_NO_SET) = 1
                    ColumnDr(intCount).Item(c_USER_USED) = 0
                End If

            Next
            ' The flag edits are left pending; they stay in the shared DataSet, and the returned
            ' rows are those same rows.
            Return ColumnDr
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sets CSV_LENGTH from getUserAllCsvNoUserNoSetPlus, which also renumbers the counted rows and
    ''' writes the file while the count is being taken.
    ''' </summary>
    Public Sub setCsvInfoUserNoSetLength()
        Try
            ' The file written inside the count still holds the old CSV_LENGTH; the new length
            ' reaches the file only through a later save such as SetXmlSaveUserNoSet.
            Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_LENGTH) = getUserAllCsvNoUserNoSetPlus.Count
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets CSV_LENGTH to the number of selected rows with USER_NO_SET '0', then deletes the
    ''' RECORD_DETAILS rows whose CSV numbers belong to unselected rows marked USER_NO_SET '1'.
    ''' </summary>
    Public Sub setCsvInfoUserNoSetLengthFix()
        Try
            Dim AryList As New ArrayList
            Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_LENGTH) = getUserUsedCsvNoAndNoSet.Count

            ' The ArrayList built above is replaced by this result; the removal loop only reads
            ' from it.
            AryList = geCsvNoAndNoSet()

            For intCount As Integer = 0 To AryList.Count - 1
                ' Every RECORD_DETAILS row carrying each such CSV_NO is removed.
                Dim arydr As DataRow() = Xmlds.Tables(c_RECORD_DETAILS).Select("CSV_NO='" & Format(AryList(intCount), "000") & "'")
                If Not IsNothing(arydr) AndAlso arydr.Length > 0 Then
                    ' Removing is done over the Select array, not the live row collection, so
                    ' deleting inside the loop does not disturb the iteration.
                    For Each dr As DataRow In arydr
                        Xmlds.Tables(c_RECORD_DETAILS).Rows.Remove(dr)
                    Next
                End If
            Next
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Save path that renumbers and counts the rows with USER_NO_SET '0', then writes again so that
    ''' the updated CSV_LENGTH is stored.
    ''' </summary>
    Public Sub SetXmlSaveUserNoSet()
        Try
            '自動採番
            setCsvInfoUserNoSetLength()
            ' Together with the write inside setCsvInfoUserNoSetLength, the file is written twice
            ' on this path; the second write is the one that includes CSV_LENGTH.
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Save path that recounts CSV_LENGTH and prunes RECORD_DETAILS through
    ''' setCsvInfoUserNoSetLengthFix, then writes without a schema.
    ''' </summary>
    Public Sub SetXmlSaveUserNoSetFix()
        Try
            setCsvInfoUserNoSetLengthFix()
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Gives False when the OUTPUT_COLUMN table has no BMS_DATE_TYPE column or this row's value is
    ''' DBNull; otherwise the stored text is cast to Boolean.
    ''' </summary>
    Public Function getBMSDateType(ByRef paraDr As DataRow) As Boolean
        Try
            ' The column check is made on the table and not the row because the column is optional
            ' in the file.
            If Xmlds.Tables(c_OUTPUT_COLUMN).Columns.Contains(c_BMS_DATE_TYPE) Then
                If paraDr(c_BMS_DATE_TYPE) Is System.DBNull.Value Then
                    '1行目で、1列目に項目が存在せず、2列目から項目が存在する場合、１行目セレクトで取得できない項目が存在するからnullになってしまう
                    Return False
                End If
                ' A value that cannot be cast to Boolean throws, and the catch below rethrows it
                ' unwrapped.
                Return CType(paraDr(c_BMS_DATE_TYPE), Boolean)
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

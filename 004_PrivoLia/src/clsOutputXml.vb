' Loads an XML definition file into a DataSet and offers typed reads and writes on its tables.
' CSV_INFO, FIX_BASIC_INFO and LOOP_INFO each hold a single row of settings, OUTPUT_COLUMN holds
' one row per output item, and FIX_RECORD_INFO with RECORD_DETAILS describes fixed-length records
' and their columns. initOutputXml must run, or MyDS must be assigned, before any other member,
' because every accessor goes through the shared Xmlds field. CSV_NO and COLUMN_START are written
' as three-digit zero-padded text, so the text comparisons and sorts in the Select filters follow
' numeric order. Edits stay in memory until a save method writes the whole DataSet back to the
' path it was read from, and several helpers renumber CSV_NO values in place.
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlDbType

Public Class clsOutputXml

#Region "定数定義"
    ''' <summary>
    ''' Prefix for wrapped exception messages; each Catch appends the caught exception's Source to
    ''' it, so the first argument reads as this text followed by that Source.
    ''' </summary>
    Private Const ExceptionMessage As String = "入力定義ファイル処理"

    'CSV_INFO
    Const c_CSV_INFO As String = "CSV_INFO"
    ''' <summary>
    ''' Columns of the single CSV_INFO row; only row 0 is ever read or written, so a file with an
    ''' empty CSV_INFO table makes the getters fall back or throw as each one specifies.
    ''' </summary>
    Const c_CSV_TITLE As String = "CSV_TITLE"
    Const c_CSV_SPLIT As String = "CSV_SPLIT"
    Const c_CSV_CRLF As String = "CSV_CRLF"
    Const c_CSV_LENGTH As String = "CSV_LENGTH"

    'OUTPUT_COLUMN
    Const c_OUTPUT_COLUMN As String = "OUTPUT_COLUMN"  'タグ名
    ''' <summary>
    ''' Select filters compare OUTPUT_TYPE, USER_USED and USER_NO_SET with the quoted text '0' or
    ''' '1', and CSV_NO with three-digit text such as '007', so stored values must keep those forms
    ''' to be found.
    ''' </summary>
    Const c_OUTPUT_TYPE As String = "OUTPUT_TYPE"       '出力タイプに使う項目
    Const c_CSV_NO As String = "CSV_NO"                 '出力タイプによる既定CSV_NO
    Const c_ITEM_NAME As String = "ITEM_NAME"           '項目名
    Const c_ITEM_ATTRIBUTE As String = "ITEM_ATTRIBUTE"
    Const c_FIXED_VALUE As String = "FIXED_VALUE"       '固定値
    Const c_USER_USED As String = "USER_USED"           '使用するか？
    Const c_USER_NO_SET As String = "USER_NO_SET"         'NO設定余白
    Const c_OUTPUT_DB_COLUMN As String = "OUTPUT_DB_COLUMN" 'DBの受渡項目名
    Const c_ITEM_LENGTH As String = "ITEM_LENGTH"           '項目長

    '固定長設定
    Const c_FIX_BASIC_INFO As String = "FIX_BASIC_INFO"
    ''' <summary>
    ''' Columns of the single FIX_BASIC_INFO row, which is always addressed as row 0.
    ''' </summary>
    Const c_RECORD_LENGTH As String = "RECORD_LENGTH"
    Const c_FIX_CRLF As String = "FIX_CRLF"
    Const c_IDENT_START_BYTE As String = "IDENT_START_BYTE"
    Const c_IDENT_BYTE_COUNT As String = "IDENT_BYTE_COUNT"
    ''' <summary>
    ''' The table name is FIX_RECORD_INFO even though the constant is named c_RECORD_INFO.
    ''' </summary>
    Const c_RECORD_INFO As String = "FIX_RECORD_INFO"
    Const c_RECORD_NAME As String = "RECORD_NAME"
    Const c_RECORD_NO As String = "RECORD_NO"
    Const c_RECORD_USER_USED As String = "RECORD_USER_USED"
    Const c_RECORD_USED_MUST As String = "RECORD_USED_MUST"
    Const c_RECORD_IDENT As String = "RECORD_IDENT"
    ''' <summary>
    ''' RECORD_DETAILS rows link to a record through RECORD_NO and to an output item through CSV_NO;
    ''' RECORD_LENGTH is a column name used by both FIX_BASIC_INFO and FIX_RECORD_INFO.
    ''' </summary>
    Const c_RECORD_DETAILS As String = "RECORD_DETAILS"
    Const c_COLUMN_LENGTH As String = "COLUMN_LENGTH"
    Const c_COLUMN_START As String = "COLUMN_START"
    Const c_COLUMN_ATTRIBUTE As String = "COLUMN_ATTRIBUTE"
    Const c_FEW_LENGTH As String = "FEW_LENGTH"

    'loop情報
    Const c_LOOP_INFO As String = "LOOP_INFO"
    ''' <summary>
    ''' BARCODE_LOOP and PRINT_LOOP live in row 0 of LOOP_INFO; BMS_DATE_TYPE is an optional
    ''' OUTPUT_COLUMN column whose presence is checked before it is read.
    ''' </summary>
    Const c_BARCODE_LOOP As String = "BARCODE_LOOP"
    Const c_PRINT_LOOP As String = "PRINT_LOOP"
    Const c_BMS_DATE_TYPE As String = "BMS_DATE_TYPE"
#End Region

#Region "内部変数定義"
    ''' <summary>
    ''' The whole loaded definition; it is Nothing until initOutputXml or MyDS assigns it, and the
    ''' other members use it without a check.
    ''' </summary>
    Private Xmlds As DataSet
    ''' <summary>
    ''' Used both for reading and for every WriteXml call, so each save overwrites the file that was
    ''' loaded.
    ''' </summary>
    Private strFilePath As String
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Only stores the path; no file access happens until initOutputXml.
    ''' </summary>
    Public Sub New(ByVal paraFilePath As String)
        strFilePath = paraFilePath
    End Sub
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Hands out the same DataSet instance, so edits made through it and through the methods below
    ''' affect each other and are written by the same save calls.
    ''' </summary>
    Public Property MyDS() As DataSet
        Get
            Return Xmlds
        End Get
        Set(ByVal Value As DataSet)
            Xmlds = Value
        End Set
    End Property
#End Region

#Region "メソッド"
    '''<summary>
    '''xml定義ファイルを読み込む
    '''</summary>
    '''<returns>True=読込成功、False=ファイルなし</returns>
    '''<remarks></remarks>
    Public Function initOutputXml() As Boolean
        Try
            ' A missing file returns False without touching Xmlds, so any earlier DataSet stays in
            ' place; parse or read errors are wrapped and thrown instead.
            If System.IO.File.Exists(strFilePath) = False Then Return False

            ' A new DataSet on each call discards unsaved edits from an earlier load; ReadXml
            ' builds the tables from the file's content.
            Xmlds = New DataSet

            Xmlds.ReadXml(strFilePath)
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    '''<summary>
    '''CSVタイトル行数の取得
    '''</summary>
    '''<returns>CSVタイトル行数</returns>
    '''<remarks></remarks>
    Public Function getCsvInfoTitle() As Integer
        ' Any failure, such as a missing table, row or column or non-numeric text, yields 0 title
        ' lines instead of an exception.
        Try
            Return CInt(Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_TITLE))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Any read failure falls back to the literal text "CRLF".
    ''' </summary>
    Public Function getCsvInfoCRLF() As String
        Try
            Return CStr(Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_CRLF))
        Catch ex As Exception
            Return "CRLF"
        End Try
    End Function

    ''' <summary>
    ''' Any read failure falls back to a comma as the separator.
    ''' </summary>
    Public Function getCsvInfoSplit() As String

        Try
            Return CStr(Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_SPLIT))
        Catch ex As Exception
            Return ","
        End Try
    End Function

    ''' <summary>
    ''' Unlike the title, separator and line-break getters, a missing or non-numeric CSV_LENGTH is
    ''' not defaulted but wrapped and thrown.
    ''' </summary>
    Public Function getCsvInfoLength() As Integer
        Dim rtnValue As String

        Try
            rtnValue = CStr(Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_LENGTH))

            Return CInt(rtnValue)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Stores the count of OUTPUT_TYPE 0 rows with USER_USED 1, e.g. 12 such rows give 12, and
    ''' commits all pending changes; nothing is written to disk here.
    ''' </summary>
    Public Sub setCsvInfoLength()

        Try
            Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_LENGTH) = getUserUsedCsvNo.Count
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    '''<summary>
    '''指定CSV_NOのデータ行を返す
    '''</summary>
    '''<returns></returns>
    '''<remarks>
    '''返却DataRowは複数存在する場合、先頭を返す
    '''</remarks>
    Public Function getColumnDataRow(ByRef paraDr As DataRow, ByVal intCSVNo As Integer) As Boolean
        ' CSV_NO is matched as three-digit text, so 7 searches for '007'. On no match False is
        ' returned and paraDr keeps whatever it held; with several matches the first is returned.
        Try

            Dim rtnItm As New ArrayList
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("CSV_NO='" & Format(intCSVNo, "000") & "'")

            If IsNothing(drAry) Then Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            If drAry.Length = 0 Then Return False

            paraDr = drAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup keyed on an exact ITEM_NAME text match; the name is placed between single quotes
    ''' in the filter expression.
    ''' </summary>
    Public Function getColumnDataRow(ByRef paraDr As DataRow, ByVal strItemName As String) As Boolean
        Try

            Dim rtnItm As New ArrayList
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("ITEM_NAME='" & strItemName & "'")

            If IsNothing(drAry) Then Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            If drAry.Length = 0 Then Return False

            paraDr = drAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns every OUTPUT_COLUMN row sorted by CSV_NO; the result is always True because failures
    ''' are thrown rather than returned.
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
    ''' Returns the CSV numbers of active output items (OUTPUT_TYPE 0, USER_USED 1) as Integers in
    ''' ascending order, e.g. rows '003' and '001' give 1, 3. Its Count is what setCsvInfoLength
    ''' stores.
    ''' </summary>
    Public Function getUserUsedCsvNo() As ArrayList
        Dim rtnValue As New ArrayList

        Try
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' AND USER_USED = '1'", c_CSV_NO)

            If IsNothing(drAry) Then
                Return Nothing
            End If

            For ix As Integer = 0 To drAry.Length - 1

                rtnValue.Add(CInt(drAry(ix).Item(c_CSV_NO)))

            Next

            Return rtnValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Narrows the active set to rows with USER_NO_SET 0; setCsvInfoUserNoSetLengthFix stores this
    ''' list's Count as CSV_LENGTH.
    ''' </summary>
    Public Function getUserUsedCsvNoAndNoSet() As ArrayList
        Dim rtnValue As New ArrayList

        Try
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' AND USER_USED = '1' AND USER_NO_SET='0'", c_CSV_NO)

            If IsNothing(drAry) Then
                Return Nothing
            End If

            For ix As Integer = 0 To drAry.Length - 1

                rtnValue.Add(CInt(drAry(ix).Item(c_CSV_NO)))

            Next

            Return rtnValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Selects the opposite state, USER_USED 0 with USER_NO_SET 1, which setLoopChangeDataRow gives
    ''' to rows beyond its range; setCsvInfoUserNoSetLengthFix deletes their RECORD_DETAILS rows.
    ''' </summary>
    Public Function geCsvNoAndNoSet() As ArrayList
        Dim rtnValue As New ArrayList

        Try
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' AND  USER_USED = '0' AND USER_NO_SET='1'", c_CSV_NO)

            If IsNothing(drAry) Then
                Return Nothing
            End If

            For ix As Integer = 0 To drAry.Length - 1

                rtnValue.Add(CInt(drAry(ix).Item(c_CSV_NO)))

            Next

            Return rtnValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' All OUTPUT_TYPE 0 rows, whatever their USER_USED and USER_NO_SET flags.
    ''' </summary>
    Public Function getUserAllCsvNo() As ArrayList
        Dim rtnValue As New ArrayList

        Try
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0'", c_CSV_NO)

            If IsNothing(drAry) Then
                Return Nothing
            End If

            For ix As Integer = 0 To drAry.Length - 1

                rtnValue.Add(CInt(drAry(ix).Item(c_CSV_NO)))

            Next

            Return rtnValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Renumbers OUTPUT_TYPE 0 rows with USER_NO_SET 0 consecutively from 1 in their current CSV_NO
    ''' order, then saves the file. Example: '002', '005', '009' become '001', '002', '003' and the
    ''' list 1, 2, 3 is returned; rows with USER_NO_SET 1 keep their numbers.
    ''' </summary>
    Public Function getUserAllCsvNoUserNoSetPlus() As ArrayList
        Dim rtnValue As New ArrayList

        Try
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' and USER_NO_SET = '0'", c_CSV_NO)

            If IsNothing(drAry) Then
                Return Nothing
            End If

            For ix As Integer = 0 To drAry.Length - 1
                ' Changing CSV_NO inside the loop does not reorder it, because drAry is the array
                ' Select already returned.
                drAry(ix).Item(c_CSV_NO) = Format(ix + 1, "000")
                rtnValue.Add(CInt(drAry(ix).Item(c_CSV_NO)))
            Next
            ' The file is written here, so callers such as setCsvInfoUserNoSetLength persist the
            ' renumbering before their own save.
            setSave()
            Return rtnValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Renumbers OUTPUT_TYPE 0 rows with the given USER_NO_SET whose CSV_NO lies between head and
    ''' end inclusive, compared as three-digit text, so they run consecutively from head. Example:
    ''' head 10, end 20 with matches '012' and '015' gives '010' and '011'. No sort order is passed
    ''' to Select, and nothing is accepted or saved here.
    ''' </summary>
    Public Function getLoopCsvNo(ByVal csvNoRangeHead As Integer, ByVal csvNoRangeEnd As Integer, ByVal userNoSet As Integer) As Boolean
        Try

            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' and USER_NO_SET = '" & userNoSet & "' and CSV_NO >= '" & Format(csvNoRangeHead, "000") & "' and CSV_NO <= '" & Format(csvNoRangeEnd, "000") & "'")

            If IsNothing(drAry) Then
                Return False
            End If

            For ix As Integer = 0 To drAry.Length - 1
                drAry(ix).Item(c_CSV_NO) = Format(csvNoRangeHead + ix, "000")
            Next

            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same range selection, but matches are renumbered from unUsedCsvNo, e.g. unUsedCsvNo 40 turns
    ''' two matched rows into '040' and '041'.
    ''' </summary>
    Public Function getLoopCsvNoUnUse(ByVal csvNoRangeHead As Integer, ByVal csvNoRangeEnd As Integer, ByVal userNoSet As Integer, ByVal unUsedCsvNo As Integer) As Boolean
        Try

            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_TYPE='0' and USER_NO_SET = '" & userNoSet & "' and CSV_NO >= '" & Format(csvNoRangeHead, "000") & "' and CSV_NO <= '" & Format(csvNoRangeEnd, "000") & "'")

            If IsNothing(drAry) Then
                Return False
            End If

            For ix As Integer = 0 To drAry.Length - 1
                drAry(ix).Item(c_CSV_NO) = Format(unUsedCsvNo + ix, "000")
            Next

            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A missing or non-numeric OUTPUT_TYPE is thrown with the column name in the message.
    ''' </summary>
    Public Function getOutputType(ByRef paraDr As DataRow) As Integer

        Try
            Return CInt(paraDr(c_OUTPUT_TYPE))
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[OUTPUT_TYPE定義]" & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Turns the padded text back into an Integer, e.g. '007' gives 7.
    ''' </summary>
    Public Function getCSVno(ByRef paraDr As DataRow) As Integer

        Try
            Return CInt(paraDr(c_CSV_NO))
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[CSV_NO定義]" & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getItemName(ByRef paraDr As DataRow) As String
        Try
            Return CStr(paraDr(c_ITEM_NAME))

        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[ITEM_NAME定義]" & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A missing column, DBNull or empty text all yield 0, so definition files without
    ''' ITEM_ATTRIBUTE still work; only text that CInt cannot convert is thrown.
    ''' </summary>
    Public Function getItemAttribute(ByRef paraDr As DataRow) As Integer
        Try
            If paraDr.Table.Columns.Contains(c_ITEM_ATTRIBUTE) = False Then Return 0
            If IsDBNull(paraDr(c_ITEM_ATTRIBUTE)) = True Then Return 0
            If paraDr(c_ITEM_ATTRIBUTE) = String.Empty Then Return 0

            Return CInt(paraDr(c_ITEM_ATTRIBUTE))
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[ITEM_ATTRIBUTE定義]" & ex.Source, ex.Message)
        End Try
    End Function

    '''<summary>
    '''ITEM_LENGTHの値を返す
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    Public Function getItemLength(ByRef paraDr As DataRow) As Integer
        ' Same defaulting as getItemAttribute: an absent, DBNull or empty ITEM_LENGTH counts as 0.
        Try
            If paraDr.Table.Columns.Contains(c_ITEM_LENGTH) = False Then Return 0
            If IsDBNull(paraDr(c_ITEM_LENGTH)) = True Then Return 0
            If paraDr(c_ITEM_LENGTH) = String.Empty Then Return 0

            Return CInt(paraDr(c_ITEM_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[c_ITEM_LENGTH定義]" & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' An absent, DBNull or empty FIXED_VALUE all give the empty string.
    ''' </summary>
    Public Function getFixedValue(ByRef paraDr As DataRow) As String
        Try
            If paraDr.Table.Columns.Contains(c_FIXED_VALUE) = False Then Return ""
            If IsDBNull(paraDr(c_FIXED_VALUE)) = True Then Return ""
            If paraDr(c_FIXED_VALUE) = String.Empty Then Return ""

            Return CStr(paraDr(c_FIXED_VALUE))
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[FIXED_VALUE定義]" & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the readers above, every failure, including DBNull or non-numeric text, is swallowed
    ''' and reported as 0.
    ''' </summary>
    Public Function getUserUsed(ByRef paraDr As DataRow) As Integer
        Try
            If paraDr.Table.Columns.Contains(c_USER_USED) = False Then
                Return 0
            End If

            Return CInt(paraDr(c_USER_USED))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    'USER_NO_SETのフラグをとる
    Public Function getUserNoSet(ByRef paraDr As DataRow) As Integer
        ' Same swallowing as getUserUsed: a missing column or an unconvertible value gives 0.
        Try
            If paraDr.Table.Columns.Contains(c_USER_NO_SET) = False Then
                Return 0
            End If

            Return CInt(paraDr(c_USER_NO_SET))
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' A missing column gives the empty string, and so does DBNull, because CStr on DBNull throws
    ''' and the Catch returns "".
    ''' </summary>
    Public Function getOutputDBColumn(ByRef paraDr As DataRow) As String
        Try
            If paraDr.Table.Columns.Contains(c_OUTPUT_DB_COLUMN) = False Then
                Return ""
            End If

            Return CStr(paraDr(c_OUTPUT_DB_COLUMN))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '''<summary>
    '''USER_USED設定処理
    '''</summary>
    '''<param name="UsedFlg">設定するUSER_USEDフラグ</param>
    '''<remarks></remarks>
    Public Sub setUserUsed(ByRef tmpdr As DataRow, ByVal UsedFlg As Integer)
        ' AcceptChanges commits the whole DataSet, not only this row, so pending edits elsewhere
        ' are committed with it.
        Try
            tmpdr(c_USER_USED) = UsedFlg
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[setCsvNo]" & ex.Source, ex.Message)
        End Try
    End Sub

    Public Sub setUserNoSet(ByRef tmpdr As DataRow, ByVal UsedFlg As Integer)
        Try
            ' The Integer is stored into the column; where that column holds text, 1 reads back as
            ' '1' and matches the quoted filters.
            tmpdr(c_USER_NO_SET) = UsedFlg
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[setCsvNo]" & ex.Source, ex.Message)
        End Try
    End Sub

    Public Sub setCsvNo(ByRef tmpdr As DataRow, ByVal CsvNo As Integer)
        Try
            ' Writes the number as three-digit text, e.g. 7 gives '007', the form every CSV_NO
            ' filter searches for.
            tmpdr(c_CSV_NO) = Format(CsvNo, "000")
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException("入力定義ファイル処理[setCsvNo]" & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes CSV_LENGTH from the active rows before committing and writing without schema;
    ''' exceptions are rethrown unwrapped.
    ''' </summary>
    Public Sub SetXmlSave()
        Try
            Me.setCsvInfoLength()
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '固定長処理
    Public Function getFixBasicRecordLength() As Integer
        Try
            ' Non-numeric text gives 0; a missing table or row, or DBNull (CStr fails on it), is
            ' wrapped and thrown.
            Dim strValue As String = CStr(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_RECORD_LENGTH))
            If IsNumeric(strValue) = False Then Return 0
            Return CInt(strValue)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The fixed-length setters change the row without AcceptChanges; setAcceptChanges or a save
    ''' commits them.
    ''' </summary>
    Public Sub setFixBasicRecordLength(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_RECORD_LENGTH) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returned as stored, with no default when the value is absent.
    ''' </summary>
    Public Function getFixBasicCrlf() As String
        Try
            Dim strValue As String = CStr(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_FIX_CRLF))
            Return strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Sub setFixBasicCrlf(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_FIX_CRLF) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric handling as getFixBasicRecordLength: non-numeric text gives 0.
    ''' </summary>
    Public Function getFixBasicIdentStartByte() As Integer
        Try
            Dim strValue As String = CStr(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_IDENT_START_BYTE))
            If IsNumeric(strValue) = False Then Return 0
            Return CInt(strValue)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Sub setFixBasicIdentStartByte(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_IDENT_START_BYTE) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    Public Function getFixBasicIdentByte() As Integer
        Try
            Dim strValue As String = CStr(Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_IDENT_BYTE_COUNT))
            If IsNumeric(strValue) = False Then Return 0
            Return CInt(strValue)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The parameter has no declared type, so any value is accepted and stored as given.
    ''' </summary>
    Public Sub setFixBasicIdentByte(ByVal strValue)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0)(c_IDENT_BYTE_COUNT) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first FIX_RECORD_INFO row whose RECORD_NO equals the given text exactly;
    ''' RECORD_NO is not padded, so '1' and '001' are different keys.
    ''' </summary>
    Public Function getRecordInfoDr(ByRef Dr As DataRow, ByVal strRecordNo As String) As Boolean
        Try
            Dim DrAry() As DataRow = Xmlds.Tables(c_RECORD_INFO).Select("RECORD_NO='" & strRecordNo & "' ")
            If IsNothing(DrAry) Then
                Return False
            Else
                If DrAry.Length = 0 Then Return False
                Dr = DrAry(0)
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' All record rows sorted by RECORD_NO; drAry is assigned even when False is returned for an
    ''' empty table.
    ''' </summary>
    Public Function getRecordInfoDrAry(ByRef drAry() As DataRow) As Boolean
        Try
            drAry = Xmlds.Tables(c_RECORD_INFO).Select("", c_RECORD_NO)
            If IsNothing(drAry) Then
                Return False
            Else
                If drAry.Length = 0 Then Return False
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    Public Function getRecordInfoName(ByVal paraDr As DataRow) As String
        Try
            Return CStr(paraDr(c_RECORD_NAME))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' The record-info setters write straight into the row passed in and leave AcceptChanges to the
    ''' caller.
    ''' </summary>
    Public Sub setRecordInfoName(ByRef paraDr As DataRow, ByVal strValue As String)
        Try
            paraDr(c_RECORD_NAME) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordInfoNo(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_NO))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoNo(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordInfoUserUsed(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_USER_USED))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Function setRecordInfoUserUsed(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_RECORD_USER_USED) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Function getRecordInfoUsedMust(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_USED_MUST))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoUsedMust(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_RECORD_USED_MUST) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordInfoIdent(ByVal paraDr As DataRow) As String
        Try
            Return CStr(paraDr(c_RECORD_IDENT))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoIdent(ByRef paraDr As DataRow, ByVal strValue As String)
        Try
            paraDr(c_RECORD_IDENT) = strValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the per-record RECORD_LENGTH of a FIX_RECORD_INFO row, distinct from the same-named
    ''' column in FIX_BASIC_INFO.
    ''' </summary>
    Public Function getRecordInfoLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordInfoLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_RECORD_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Removes every RECORD_DETAILS row of one record found through getRecordDetailDrAry;
    ''' Rows.Remove detaches them at once, so they are absent from the next save. When none match,
    ''' the empty array leaves the loop with nothing to do.
    ''' </summary>
    Public Sub setRecordDetailClear(ByVal strRecordNo As Integer)
        Try
            Dim DrAry() As DataRow
            ' The Integer becomes plain text, e.g. 3 gives '3', the same form
            ' setRecordDetailRecordNo stores.
            getRecordDetailDrAry(DrAry, CStr(strRecordNo))
            If IsNothing(DrAry) = False Then
                For Each Dr As DataRow In DrAry
                    Xmlds.Tables(c_RECORD_DETAILS).Rows.Remove(Dr)
                Next
            End If
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a detached row with the RECORD_DETAILS columns; it joins the table only when passed
    ''' to SetRecordDetailNewDr.
    ''' </summary>
    Public Function getRecordDetailNewDr() As DataRow
        Try
            Return Xmlds.Tables(c_RECORD_DETAILS).NewRow
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Adding a row that already belongs to this or another table makes Rows.Add throw, and that
    ''' error is wrapped.
    ''' </summary>
    Public Sub SetRecordDetailNewDr(ByRef Dr As DataRow)
        Try
            Xmlds.Tables(c_RECORD_DETAILS).Rows.Add(Dr)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rows of one record ordered by COLUMN_START; setRecordDetailColumnStart pads starts to three
    ''' digits, so text order equals position order, e.g. '009' before '012'.
    ''' </summary>
    Public Function getRecordDetailDrAry(ByRef DrAry() As DataRow, ByVal strRecordNo As String) As Boolean
        Try
            DrAry = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & strRecordNo & "' ", c_COLUMN_START)
            If IsNothing(DrAry) Then
                Return False
            Else
                If DrAry.Length = 0 Then Return False
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' First detail row for a CSV number, the one with the lowest COLUMN_START when several share
    ''' it; CSV_NO is padded as in the OUTPUT_COLUMN lookups.
    ''' </summary>
    Public Function getRecordDetailDr(ByRef Dr As DataRow, ByVal intCsvNo As Integer) As Boolean
        Try
            Dim DrAry() As DataRow = Xmlds.Tables(c_RECORD_DETAILS).Select("CSV_NO='" & Format(intCsvNo, "000") & "' ", c_COLUMN_START)
            If IsNothing(DrAry) Then
                Return False
            Else
                If DrAry.Length = 0 Then Return False
                Dr = DrAry(0)
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Collects the CSV numbers of all detail rows in ascending order, skipping rows whose CSV_NO
    ''' is DBNull or empty; AryLst is replaced with a new list even when False is returned.
    ''' </summary>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As ArrayList) As Boolean
        Try
            AryLst = New ArrayList
            Dim DrAry() As DataRow = Xmlds.Tables(c_RECORD_DETAILS).Select("", c_CSV_NO)
            If IsNothing(DrAry) Then
                Return False
            Else
                If DrAry.Length = 0 Then Return False
            End If
            For Each Dr As DataRow In DrAry
                If IsDBNull(Dr(c_CSV_NO)) = True Then
                    Continue For
                End If
                If Dr(c_CSV_NO) = "" Then
                    Continue For
                End If
                AryLst.Add(CInt(Dr(c_CSV_NO)))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Per-record variant without the blank-value skip, so a DBNull or empty CSV_NO makes CInt fail
    ''' and the wrapped exception is thrown.
    ''' </summary>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As ArrayList, ByVal intRecordNo As Integer) As Boolean
        Try
            AryLst = New ArrayList
            Dim DrAry() As DataRow = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & CStr(intRecordNo) & "' ", c_CSV_NO)
            If IsNothing(DrAry) Then
                Return False
            Else
                If DrAry.Length = 0 Then Return False
            End If
            For Each Dr As DataRow In DrAry
                AryLst.Add(CInt(Dr(c_CSV_NO)))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Stores the record number unpadded, matching the CStr form used by the RECORD_NO filters.
    ''' </summary>
    Public Sub setRecordDetailRecordNo(ByVal paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailCsvNo(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_CSV_NO))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Pads to three digits like setCsvNo, so the detail row matches the CSV_NO filters.
    ''' </summary>
    Public Sub setRecordDetailCsvNo(ByVal paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_CSV_NO) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailColumnLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_COLUMN_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordDetailColumnLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_COLUMN_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailColumnStart(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_COLUMN_START))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Padding keeps the COLUMN_START sort in getRecordDetailDrAry numeric for starts up to 999,
    ''' e.g. 12 is stored as '012'.
    ''' </summary>
    Public Sub setRecordDetailColumnStart(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_COLUMN_START) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailColumnAttribute(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_COLUMN_ATTRIBUTE))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordDetailColumnAttribute(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_COLUMN_ATTRIBUTE) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub
    Public Function getRecordDetailFewLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_FEW_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function
    Public Sub setRecordDetailFewLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_FEW_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits every pending change in the DataSet without writing the file.
    ''' </summary>
    Public Sub setAcceptChanges()
        Try
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits and writes to strFilePath without recomputing CSV_LENGTH first, unlike SetXmlSave;
    ''' getUserAllCsvNoUserNoSetPlus calls it.
    ''' </summary>
    Public Sub setSave()
        Try
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    '''<summary>
    '''バーコード処理ループ回数の取得
    '''</summary>
    '''<returns>バーコード処理ループ回数</returns>
    '''<remarks></remarks>
    Public Function getBarcodeLoopNum() As Integer
        Dim rtnValue As String

        ' A missing or non-numeric BARCODE_LOOP is wrapped and thrown rather than defaulted.
        Try
            rtnValue = CStr(Xmlds.Tables(c_LOOP_INFO).Rows(0)(c_BARCODE_LOOP))

            Return CInt(rtnValue)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    '''<summary>
    ''' バーコードループ回数の書き込み
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    Public Sub setBarcodeLoopNum(ByVal intValue As Integer)
        ' Stores the count in row 0 and commits it; the file changes only on a later save.
        Try
            Xmlds.Tables(c_LOOP_INFO).Rows(0)(c_BARCODE_LOOP) = intValue
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    '''<summary>
    '''印字ループ回数の取得
    '''</summary>
    '''<returns>印字ループ回数</returns>
    '''<remarks></remarks>
    Public Function getPrintLoopNum() As Integer
        Dim rtnValue As String

        Try
            ' Same handling as the barcode count: failures are thrown, not defaulted.
            rtnValue = CStr(Xmlds.Tables(c_LOOP_INFO).Rows(0)(c_PRINT_LOOP))

            Return CInt(rtnValue)
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    '''<summary>
    '''印字ループ回数の書き込み
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    Public Sub setPrintLoopNum(ByVal intValue As Integer)
        Try
            Xmlds.Tables(c_LOOP_INFO).Rows(0)(c_PRINT_LOOP) = intValue
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selects OUTPUT_COLUMN rows whose OUTPUT_DB_COLUMN starts with DB_ColKey, sorted by that
    ''' column. It enables the first intRange rows (USER_NO_SET 0, USER_USED 1) and disables the
    ''' rest (USER_NO_SET 1, USER_USED 0). Example: five matches with intRange 3 enable rows 0 to 2
    ''' and disable rows 3 and 4, while intRange 0 disables all. A prefix with no matches is thrown
    ''' as an error, and changes are not accepted here.
    ''' </summary>
    Public Function setLoopChangeDataRow(ByVal DB_ColKey As String, ByVal intRange As Integer) As DataRow()
        Try

            ' DB_ColKey is a LIKE prefix, and the OUTPUT_DB_COLUMN sort order decides which rows
            ' fall inside the range.
            Dim drAry() As DataRow = Xmlds.Tables(c_OUTPUT_COLUMN).Select("OUTPUT_DB_COLUMN like '" & DB_ColKey & "%' ", c_OUTPUT_DB_COLUMN)

            If IsNothing(drAry) Then Throw New IT2InOutException("入力定義ファイル処理DataSet取得失敗")
            If drAry.Length = 0 Then Throw New IT2InOutException("入力定義ファイル処理DataSet取得失敗")

            For ix As Integer = 0 To drAry.Length - 1
                If ix < intRange Then
                    drAry(ix).Item(c_USER_NO_SET) = 0
                    drAry(ix).Item(c_USER_USED) = 1
                Else
                    drAry(ix).Item(c_USER_NO_SET) = 1
                    drAry(ix).Item(c_USER_USED) = 0
                End If
            Next

            Return drAry

        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Stores the count from getUserAllCsvNoUserNoSetPlus, which also renumbers those rows from 1
    ''' and saves, so CSV_LENGTH equals the highest new number; e.g. four rows give '001' to '004'
    ''' and 4.
    ''' </summary>
    Public Sub setCsvInfoUserNoSetLength()

        Try
            Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_LENGTH) = getUserAllCsvNoUserNoSetPlus.Count
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets CSV_LENGTH to the number of active rows, then deletes the RECORD_DETAILS rows for each
    ''' CSV number whose output row is disabled (USER_USED 0, USER_NO_SET 1). No renumbering or file
    ''' write happens here.
    ''' </summary>
    Public Sub setCsvInfoUserNoSetLengthFix()
        Try
            Dim Drary As DataRow()
            Dim list As New ArrayList

            Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_LENGTH) = getUserUsedCsvNoAndNoSet.Count

            'RECORD_DETAILS削除処理
            list = geCsvNoAndNoSet()

            For ix As Integer = 0 To list.Count - 1
                ' list holds Integers, and Format pads each one, e.g. 8 gives '008', to match the
                ' stored CSV_NO text.
                Drary = Xmlds.Tables(c_RECORD_DETAILS).Select("CSV_NO='" & Format(list(ix), "000") & "'")
                If IsNothing(Drary) = False Then
                    If Drary.Length > 0 Then
                        ' Every detail row for each CSV_NO is removed.
                        For Each Dr As DataRow In Drary
                            Xmlds.Tables(c_RECORD_DETAILS).Rows.Remove(Dr)
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New IT2InOutException(ExceptionMessage & ex.Source, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' setCsvInfoUserNoSetLength already writes once through setSave, so the file is written twice,
    ''' the second time with the updated CSV_LENGTH; exceptions are rethrown unwrapped.
    ''' </summary>
    Public Sub SetXmlSaveUserNoSet()
        Try
            Me.setCsvInfoUserNoSetLength()
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fixed-length counterpart: it updates CSV_LENGTH, removes detail rows of disabled items, then
    ''' commits and writes without schema.
    ''' </summary>
    Public Sub SetXmlSaveUserNoSetFix()
        Try
            Me.setCsvInfoUserNoSetLengthFix()
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The column is checked on OUTPUT_COLUMN rather than on paraDr's own table, so paraDr is
    ''' expected to come from that table. An absent column or DBNull gives False; otherwise the
    ''' value goes through CBool, and text it cannot convert is rethrown unwrapped.
    ''' </summary>
    Public Function getBMSDateType(ByRef paraDr As DataRow) As Boolean
        Try
            If Xmlds.Tables(c_OUTPUT_COLUMN).Columns.Contains(c_BMS_DATE_TYPE) Then
                If paraDr(c_BMS_DATE_TYPE) Is System.DBNull.Value Then
                    Return False
                End If

                Return CBool(paraDr(c_BMS_DATE_TYPE))
            End If

            Return False

        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region


End Class

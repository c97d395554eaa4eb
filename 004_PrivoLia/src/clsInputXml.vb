' Loads an input-definition XML file into a DataSet and exposes typed read and write access to its
' sections: table info, CSV settings, input columns, input limits, DB groups, fixed-length record
' layouts, auto-numbering and user-code columns. The constructor stores a path, initInputXml
' parses that file into the shared Xmlds, and every other method reads or edits that one DataSet.
' Setters change only memory until setSave or SetXmlSave write the whole DataSet back to the same
' path. Optional sections report absence through False, an empty string, 0 or Nothing, while most
' other failures are wrapped in IT2InOutSystemException with a message naming the item.
Option Explicit On

#Region " クラス説明 "
'//#*********************************************************
'//#                                                         
'//# 機能  : XML定義読込みクラス                 
'//# 説明  :                                                
'//#                                                         
'//# 機能一覧                                                
'//# ------------   ----------------------------------------
'//# New()                                                  
'//# ------------   ----------------------------------------
'//#                                                         
'//#*********************************************************
#End Region
''' <summary>
''' One instance is tied to a single file path, which is used both for reading and for writing.
''' Callers get rows from the list methods and hand them back to the per-row getters and setters, so
''' a row must belong to this instance's DataSet for edits to be saved.
''' </summary>
Public Class clsInputXml

#Region " メンバ定数定義 "
    ''' <summary>
    ''' Shared DataSet behind every method. It stays Nothing until initInputXml succeeds or MyDs is
    ''' assigned, and any getter called before then fails on the null reference and reports it as a
    ''' wrapped exception.
    ''' </summary>
    Private Xmlds As System.Data.DataSet
    ''' <summary>
    ''' Used both as the source in initInputXml and as the destination in setSave and SetXmlSave, so
    ''' saving overwrites the file that was read.
    ''' </summary>
    Private strFilePath As String
    ''' <summary>
    ''' These strings are table and column names as ReadXml builds them from the file's elements. A
    ''' lookup of a missing table through Tables(name) yields Nothing, which the methods below
    ''' either test for with Contains or let fail into their Catch block.
    ''' </summary>
    Const c_TABLE_INFO As String = "TABLE_INFO"
    Const c_TABLE_NAME As String = "TABLE_NAME"
    Const c_KEY_COLUMN As String = "KEY_COLUMN"
    Const c_USE_DB_ENGINE As String = "USE_DB_ENGINE"
    Const c_CHILD_TABLE_NAME As String = "CHILD_TABLE_NAME"
    Const c_CHILD_TABLE_KEY As String = "CHILD_TABLE_KEY"
    Const c_CHILD_DB_ENGINE As String = "CHILD_DB_ENGINE"
    Const c_PARENT_SEQNO_COL As String = "PARENT_SEQNO_COL"
    Const c_CHILD_SEQNO_COL As String = "CHILD_SEQNO_COL"
    Const c_CHILD_SEQNO_CHILD_COL As String = "CHILD_SEQNO_CHILD_COL"
    Const c_PARENT_TABLE_ADD_DATE As String = "PARENT_TABLE_ADD_DATE"
    Const c_CHILD_TABLE_ADD_DATE As String = "CHILD_TABLE_ADD_DATE"
    Const c_ADD_DATE_COL As String = "ADD_DATE_COL"
    Const c_PARENT_RELATION As String = "PARENT_RELATION"
    Const c_PARENT_RELATION_COL As String = "PARENT_RELATION_COL"
    Const c_CHILD_RELATION_COL As String = "CHILD_RELATION_COL"
    Const c_CSV_INFO As String = "CSV_INFO"
    Const c_CSV_TITLE As String = "CSV_TITLE"
    Const c_CSV_SPLIT As String = "CSV_SPLIT"
    Const c_CSV_CRLF As String = "CSV_CRLF"
    Const c_CSV_LENGTH As String = "CSV_LENGTH"
    Const c_INPUT_COLUMN As String = "INPUT_COLUMN"
    Const c_INPUT_TYPE As String = "INPUT_TYPE"
    Const c_CSV_NO As String = "CSV_NO"
    Const c_ITEM_NAME As String = "ITEM_NAME"
    Const c_ITEM_ATTRIBUTE As String = "ITEM_ATTRIBUTE"
    Const c_ITEM_MAX_LENGTH As String = "ITEM_MAX_LENGTH"
    Const c_ITEM_MUST As String = "ITEM_MUST"
    Const c_FIXED_VALUE As String = "FIXED_VALUE"
    Const c_ITEM_LIMIT_KEY As String = "ITEM_LIMIT_KEY"
    Const c_USER_USED As String = "USER_USED"
    Const c_USER_NO_SET As String = "USER_NO_SET"
    Const c_INPUT_DB_COLUMN As String = "INPUT_DB_COLUMN"
    Const c_INPUT_DB_RELATION As String = "INPUT_DB_RELATION"
    Const c_UPDATE_FLG As String = "UPDATE_FLG"
    Const c_TEXT_TYPE As String = "TEXT_TYPE"
    Const c_BMS_DATE_TYPE As String = "BMS_DATE_TYPE"
    Const c_LIMIT_LIST As String = "LIMIT_LIST"
    Const c_LIMIT_KEY As String = "LIMIT_KEY"
    Const c_LIMIT_TYPE As String = "LIMIT_TYPE"
    Const c_LIMIT_DB_GROUP As String = "LIMIT_DB_GROUP"
    Const c_LIMIT_DB_COLUMN As String = "LIMIT_DB_COLUMN"
    Const c_LIMIT_XML_FILE As String = "LIMIT_XML_FILE"
    Const c_LIMIT_XML_KEY As String = "LIMIT_XML_KEY"
    Const c_LIMIT_FIXED_VALUE As String = "LIMIT_FIXED_VALUE"
    Const c_DB_GROUP As String = "DB_GROUP"
    Const c_GROUP_NAME As String = "GROUP_NAME"
    Const c_SQL_ID As String = "SQL_ID"
    Const c_DB_ENGINE As String = "DB_ENGINE"
    Const c_CHAIN_WHERE As String = "CHAIN_WHERE"
    Const c_USER_WHERE As String = "USER_WHERE"
    Const c_DB_COLUMN_COPY As String = "DB_COLUMN_COPY"
    Const c_COPY_FROM As String = "COPY_FROM"
    Const c_COPY_TO As String = "COPY_TO"
    Const c_TABLE_TYPE As String = "TABLE_TYPE"
    Const c_PROC_INFO As String = "PROC_INFO"
    Const c_PROC_TYPE As String = "PROC_TYPE"
    Const c_COMMIT_TYPE As String = "COMMIT_TYPE"
    Const c_FIXED_CHANGE As String = "FIXED_CHANGE"
    Const c_DB_SEARCH As String = "DB_SEARCH"
    Const c_CHILD_DB_SEARCH As String = "CHILD_DB_SEARCH"
    Const c_SEARCH_DB_COLUMN As String = "SEARCH_DB_COLUMN"
    Const c_FIX_BASIC_INFO As String = "FIX_BASIC_INFO"
    Const c_RECORD_LENGTH As String = "RECORD_LENGTH"
    Const c_FIX_CRLF As String = "FIX_CRLF"
    Const c_IDENT_START_BYTE As String = "IDENT_START_BYTE"
    Const c_IDENT_BYTE_COUNT As String = "IDENT_BYTE_COUNT"
    ''' <summary>
    ''' The table looked up through this constant is named FIX_RECORD_INFO, not RECORD_INFO.
    ''' </summary>
    Const c_RECORD_INFO As String = "FIX_RECORD_INFO"
    Const c_RECORD_NAME As String = "RECORD_NAME"
    Const c_RECORD_NO As String = "RECORD_NO"
    Const c_RECORD_USER_USED As String = "RECORD_USER_USED"
    Const c_RECORD_USED_MUST As String = "RECORD_USED_MUST"
    Const c_RECORD_IDENT As String = "RECORD_IDENT"
    Const c_RECORD_DETAILS As String = "RECORD_DETAILS"
    Const c_COLUMN_LENGTH As String = "COLUMN_LENGTH"
    Const c_COLUMN_START As String = "COLUMN_START"
    Const c_COLUMN_ATTRIBUTE As String = "COLUMN_ATTRIBUTE"
    Const c_FEW_LENGTH As String = "FEW_LENGTH"
    Const c_PARENT_TABLE_UP_DATE As String = "PARENT_TABLE_UP_DATE"
    Const c_CHILD_TABLE_UP_DATE As String = "CHILD_TABLE_UP_DATE"
    Const c_UP_DATE_COL As String = "UP_DATE_COL"
    Const c_PARENT_SEARCH_CONDITION As String = "PARENT_SEARCH_CONDITION"
    Const c_CHILD_SEARCH_CONDITION As String = "CHILD_SEARCH_CONDITION"
    Const c_SEARCH_CONDITION As String = "SEARCH_CONDITION"
    Const c_EXISTING_RELATION As String = "EXISTING_RELATION"
    Const c_PARENT_EXISTING_RELATION_COL As String = "PARENT_EXISTING_RELATION_COL"
    Const c_CHILD_EXISTING_RELATION_COL As String = "CHILD_EXISTING_RELATION_COL"
    Const c_AUTO_SUM As String = "AUTO_SUM"
    Const c_SUM_DB_COLUMN As String = "SUM_DB_COLUMN"
    Const c_CAL_DB_COLUMN As String = "CAL_DB_COLUMN"
    Const c_AUTO_TRADENUMBER As String = "AUTO_TRADENUMBER"
    Const c_AUTO_TRADENUMBER_SEARCH_COLUMN As String = "AUTO_TRADENUMBER_SEARCH_COLUMN"
    Const c_ONLINE_SEARCH_COLUMN As String = "ONLINE_SEARCH_COLUMN"
    Const c_USED As String = "USED"
    Const c_PARENT_COLUMN_NAME As String = "PARENT_COLUMN_NAME"
    Const c_CHILD_COLUMN_NAME As String = "CHILD_COLUMN_NAME"
    Const c_CHECK_COUNT As String = "CHECK_COUNT"
    Const c_SEARCH_COLUMN As String = "SEARCH_COLUMN"
    Const c_USER_CODE_COLUMN_INFO As String = "USER_CODE_COLUMN_INFO"
    Const c_CODE_COLUMN As String = "CODE_COLUMN"
    Const c_GLN_COLUMN As String = "GLN_COLUMN"

    Const ExceptionMessage As String = "入力定義ファイル処理"
#End Region

#Region " コンストラクタ "
    ''' <summary>
    ''' Only records the path and does no file access, so a wrong path is first noticed when
    ''' initInputXml returns False.
    ''' </summary>
    Public Sub New(ByVal paraFilePath As String)
        MyBase.New()
        Me.strFilePath = paraFilePath
    End Sub
#End Region

#Region "プロパティー"

    '$ClassDescription:プロパティー
    '$PackageID:入力定義ファイル処理 
    '$ClassID:clsInputXmlDef
    '$Prefix:
    '$CustomCss:
    Public Property MyDs() As DataSet
        Get
            ' Returns the live DataSet reference, so edits made through it are seen by every
            ' method here and written out by the save methods.
            Return Xmlds
        End Get
        Set(ByVal Value As DataSet)
            ' Replaces the shared DataSet; whatever is assigned here is what setSave and
            ' SetXmlSave write to strFilePath.
            Xmlds = Value
        End Set
    End Property

#End Region

#Region " Xml初期読込み "
    ''' <summary>
    ''' Returns False without an exception when the file does not exist, and leaves any earlier
    ''' Xmlds in place. Otherwise each call builds a new DataSet, so calling it again drops unsaved
    ''' edits made through the setters.
    ''' </summary>
    Public Function initInputXml() As Boolean

        Try
            '存在チェック
            If Not System.IO.File.Exists(strFilePath) Then
                '2004/10/22 中身が存在しない場合の処理を追加
                Return False
            End If

            '入力定義を読み込む
            Xmlds = New System.Data.DataSet
            ' ReadXml turns repeating elements into tables and their child elements into columns,
            ' or uses an inline schema if the file carries one. A parse error lands in the Catch
            ' below and is rethrown wrapped.
            Xmlds.ReadXml(strFilePath)
        Catch ex As Exception
            '読込み失敗
            Throw New IT2InOutSystemException(ex, "入力定義ファイル初期読込み失敗")


        End Try

        ' Reached only after a successful read, since every failure in the Try is rethrown.
        Return True
    End Function

#End Region

#Region " DB_COLUMN_COPY関連 "

    ''' <summary>
    ''' Returns the DB_COLUMN_COPY rows through DrAry, filtered by TABLE_TYPE. When the section is
    ''' absent, DrAry is set to Nothing and the result is False, so callers must test the result
    ''' before touching the array.
    ''' </summary>
    Public Function getDBColumnCopyList(ByRef DrAry As System.Data.DataRow(), _
                                            Optional ByVal ParentFlg As Integer = 0) As Boolean

        Try
            'DB_COLUMN_COPYが存在しない場合
            If Not Xmlds.Tables.Contains(c_DB_COLUMN_COPY) Then
                DrAry = Nothing
                Return False
            End If

            ' ParentFlg picks the filter: 0 (the default) takes rows whose TABLE_TYPE is not '1',
            ' 1 takes only TABLE_TYPE '1', and any other value, for example 2, takes every row
            ' unfiltered.
            Select Case ParentFlg
                Case 0
                    'DBコピーリストを取得
                    DrAry = Xmlds.Tables(c_DB_COLUMN_COPY).Select("TABLE_TYPE <> '1'")

                Case 1
                    '親情報リストを取得
                    DrAry = Xmlds.Tables(c_DB_COLUMN_COPY).Select("TABLE_TYPE = '1'")
                Case Else
                    DrAry = Xmlds.Tables(c_DB_COLUMN_COPY).Select()
            End Select
            ' The IT2InOutException thrown here is caught by this method's own Catch block and
            ' reaches the caller wrapped in IT2InOutSystemException.
            If IsNothing(DrAry) Then
                Throw New IT2InOutException("入力定義ファイル処理DBコピー情報取得失敗")
            End If

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_COLUMN_COPY")
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Uses ToString on the column value, so an unset value comes back as an empty string rather
    ''' than failing. A row without a COPY_FROM column throws, and the error is wrapped.
    ''' </summary>
    Public Function getDBColumnCopyFrom(ByRef Dr As System.Data.DataRow) As String

        Try
            Return Dr(c_COPY_FROM).ToString()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：COPY_FROM")
        End Try

    End Function

    ''' <summary>
    ''' Same as getDBColumnCopyFrom, but for the COPY_TO column of the same row.
    ''' </summary>
    Public Function getDBColumnCopyTo(ByRef Dr As System.Data.DataRow) As String

        Try
            Return Dr(c_COPY_TO).ToString()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：COPY_TO")
        End Try

    End Function

#End Region

#Region " テーブル情報関連 "

    ''' <summary>
    ''' The TABLE_INFO getters read only the first row. A missing table, an empty table or a missing
    ''' column makes the read fail, and the value is converted implicitly from Object to String.
    ''' </summary>
    Public Function getParentTable() As String
        Try
            getParentTable = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_TABLE_NAME)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_TABLE")
        End Try
    End Function

    Public Function getParentKey() As String
        Try
            getParentKey = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_KEY_COLUMN)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_KEY_COLUMN")
        End Try
    End Function

    Public Function getParentDBEngine() As String
        Try
            getParentDBEngine = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_USE_DB_ENGINE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_DB_ENGINE")
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other TABLE_INFO getters, this one treats a missing CHILD_TABLE_NAME column as
    ''' "no child table" and returns an empty string instead of throwing.
    ''' </summary>
    Public Function getChildTable() As String
        Dim strChildTable As String
        Try
            If Not Xmlds.Tables(c_TABLE_INFO).Columns.Contains(c_CHILD_TABLE_NAME) Then
                Return ""
            End If
            strChildTable = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_CHILD_TABLE_NAME)
            Return strChildTable
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_TABLE")
        End Try
    End Function

    ''' <summary>
    ''' Has no column check, so a definition without CHILD_TABLE_KEY raises a wrapped exception;
    ''' callers can use getChildTable first to see whether a child table is configured.
    ''' </summary>
    Public Function getChildKey() As String
        Try
            getChildKey = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_CHILD_TABLE_KEY)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_KEY_COLUMN")
        End Try
    End Function

    ''' <summary>
    ''' Requires the CHILD_DB_ENGINE column in the first TABLE_INFO row and throws a wrapped
    ''' exception without it.
    ''' </summary>
    Public Function getChildDBEngine() As String
        Try
            getChildDBEngine = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_CHILD_DB_ENGINE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_DB_ENGINE")
        End Try
    End Function

    ''' <summary>
    ''' Returns String.Empty when the PARENT_SEQNO_COL column is absent, so an optional parent
    ''' sequence column does not raise an error.
    ''' </summary>
    Public Function getParentSEQCol() As String
        Try
            Dim strPARENTSEQCol As String = String.Empty
            If Xmlds.Tables(c_TABLE_INFO).Columns.Contains(c_PARENT_SEQNO_COL) Then
                strPARENTSEQCol = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_PARENT_SEQNO_COL)
            End If
            getParentSEQCol = strPARENTSEQCol
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_SEQ_NO_COLMUN")
        End Try
    End Function

    ''' <summary>
    ''' Requires the CHILD_SEQNO_COL column and throws a wrapped exception when it is absent.
    ''' </summary>
    Public Function getChildSEQcol() As String
        Try
            getChildSEQcol = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_CHILD_SEQNO_COL)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_SEQ_NO_COLMUN")
        End Try
    End Function

    ''' <summary>
    ''' Reads CHILD_SEQNO_CHILD_COL from the first TABLE_INFO row, with no fallback when the column
    ''' is missing.
    ''' </summary>
    Public Function getChildSEQChildCol() As String
        Try
            getChildSEQChildCol = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_CHILD_SEQNO_CHILD_COL)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_SEQ_NO_COLMUN")
        End Try
    End Function

#End Region

#Region "追加日付制御関連"
    '/// <summary>
    '/// 親テーブル追加日付更新対象を返す
    '/// </summary>
    '/// <param name="AryList">追加日付更新対象カラム</param>
    '/// <returns>true=追加日付更新制御有り(取得成功)</returns>
    '/// <remarks></remarks>
    Public Function getParentTableAddDate(ByRef AryList As System.Collections.ArrayList) As Boolean

        ' AryList is replaced by a new list before the presence check, so a False result still
        ' hands the caller an empty, non-null list. Entries follow the row order of the section.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            '親テーブル追加日付制御有無
            If Not Xmlds.Tables.Contains(c_PARENT_TABLE_ADD_DATE) Then
                Return False
            End If
            Dim objRow As DataRow
            For Each objRow In Xmlds.Tables(c_PARENT_TABLE_ADD_DATE).Rows
                ' Each row adds its ADD_DATE_COL value as an Object, so an unset entry is added
                ' as-is rather than skipped.
                AryList.Add(objRow(c_ADD_DATE_COL))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_TABLE_ADD_DATE")
        End Try

        Return True
    End Function

    '/// <summary>
    '/// 子テーブル追加日付更新対象を返す
    '/// </summary>
    '/// <param name="AryList">追加日付更新対象カラム</param>
    '/// <returns>true=追加日付更新制御有り(取得成功)</returns>
    '/// <remarks></remarks>
    Public Function getChildTableAddDate(ByRef AryList As System.Collections.ArrayList) As Boolean

        ' Same contract as getParentTableAddDate, applied to CHILD_TABLE_ADD_DATE.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            '子テーブル追加日付制御有無
            If Not Xmlds.Tables.Contains(c_CHILD_TABLE_ADD_DATE) Then
                Return False
            End If
            Dim objRow As DataRow
            For Each objRow In Xmlds.Tables(c_CHILD_TABLE_ADD_DATE).Rows
                AryList.Add(objRow(c_ADD_DATE_COL))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_TABLE_ADD_DATE")
        End Try

        Return True
    End Function
#End Region

#Region " リレーション関連 "

    '/// <summary>
    '/// リレーション関連カラムを返す
    '/// </summary>
    '/// <param name="paraParentRelation">親カラムのArrayList</param>
    '/// <param name="paraChildRelation">親をキーとした子Arraylistを返すハッシュテーブル</param>
    '/// <returns>true=リレーション情報取得成功　リレーション情報なしの場合はfalse</returns>
    '/// <remarks></remarks>
    Public Function getRelation(ByRef paraParentRelation As System.Collections.ArrayList, ByRef paraChildRelation As System.Collections.Hashtable) As Boolean


        ' Fills two parallel outputs from PARENT_RELATION: an ordered list of parent columns, and
        ' a Hashtable that maps each parent column to its child column. Both are recreated first,
        ' so they are empty on a False result.
        Try
            'ArrayList、HashTable初期化
            paraParentRelation = New System.Collections.ArrayList
            paraChildRelation = New System.Collections.Hashtable

            'リレーション情報を取得
            If Not Xmlds.Tables.Contains(c_PARENT_RELATION) Then
                Return False
            End If
            Dim drawTR As System.Data.DataRow() = Xmlds.Tables(c_PARENT_RELATION).Select
            Dim dr As DataRow
            For Each dr In drawTR
                paraParentRelation.Add(dr(c_PARENT_RELATION_COL))
                ' Hashtable.Add rejects a duplicate key. For example, two rows that both name the
                ' same PARENT_RELATION_COL stop the loop with an exception reported as RELATION,
                ' so each parent column may appear only once.
                paraChildRelation.Add(dr(c_PARENT_RELATION_COL), dr(c_CHILD_RELATION_COL))
            Next

        Catch ex As Exception

            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RELATION")

        End Try

        Return True

    End Function


#End Region

#Region " CSV情報関連 "

    ''' <summary>
    ''' The CSV_INFO getters swallow every error and fall back to a default: 0 here, "CRLF" for the
    ''' line end and "," for the separator. A missing section therefore behaves like an untitled
    ''' comma-separated file.
    ''' </summary>
    Public Function getCsvInfoTitle() As Integer

        Try
            getCsvInfoTitle = Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_TITLE)
        Catch ex As Exception
            ' Any failure, including a CSV_TITLE such as "abc" that cannot become an Integer,
            ' yields 0 rather than an exception.
            Return 0
        End Try

    End Function

    Public Function getCsvInfoCRLF() As String

        Try
            ' A missing CSV_INFO table, first row or CSV_CRLF column all yield the text "CRLF".
            getCsvInfoCRLF = Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_CRLF)
        Catch ex As Exception
            Return "CRLF"
        End Try

    End Function

    Public Function getCsvInfoSplit() As String

        Try
            ' A missing CSV_INFO table, first row or CSV_SPLIT column all yield ",".
            getCsvInfoSplit = Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_SPLIT)
        Catch ex As Exception
            Return ","
        End Try

    End Function

    ''' <summary>
    ''' Unlike the other CSV_INFO getters, this one throws a wrapped exception when CSV_LENGTH is
    ''' missing or not numeric.
    ''' </summary>
    Public Function getCsvInfoLength() As Integer
        Dim strLength As String
        Try
            strLength = Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_LENGTH)
            getCsvInfoLength = CInt(strLength)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CSV_LENGTH")
        End Try
    End Function

    ''' <summary>
    ''' Sets CSV_LENGTH to the number of input columns that are user-used with INPUT_TYPE 0. For
    ''' example, three such rows store 3. AcceptChanges then marks the edit as accepted; the file is
    ''' not written here.
    ''' </summary>
    Public Sub setCsvInfoLength()


        Try
            Xmlds.Tables(c_CSV_INFO).Rows(0).Item(c_CSV_LENGTH) = getUserUsedCsvNo.Count
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_CSV_LENGTH")
        End Try

    End Sub

#End Region

#Region " CSV_NO関連 "

    ''' <summary>
    ''' Finds the INPUT_COLUMN row for a CSV number and returns it through paraDr. On False, paraDr
    ''' keeps whatever it held before the call.
    ''' </summary>
    Public Function getColumnDataRow(ByRef paraDr As System.Data.DataRow, _
                                            ByVal intCSVNo As Integer) As Boolean
        Dim listCsvNo As System.Collections.ArrayList
        Dim drawDbColumn As System.Data.DataRow()

        Try
            listCsvNo = New System.Collections.ArrayList
            ' CSV_NO is compared as zero-padded text: 7 becomes '007' and 12 becomes '012', while
            ' 1234 stays '1234'. A stored value like '7' would therefore not match.
            drawDbColumn = Xmlds.Tables(c_INPUT_COLUMN).Select("CSV_NO='" & Format(intCSVNo, "000") & "'")

            'エラーチェック
            If IsNothing(drawDbColumn) Then
                Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            End If

            If drawDbColumn.Length = 0 Then
                Return False
            End If

            ' If several rows share the number, only the first one in table order is returned.
            paraDr = drawDbColumn(0)
            Return True

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CSV_NO")
        End Try


    End Function

    ''' <summary>
    ''' Looks up the INPUT_COLUMN row by ITEM_NAME, with the same result rules as the CSV-number
    ''' overload.
    ''' </summary>
    Public Function getColumnDataRow(ByRef paraDr As System.Data.DataRow, _
                                            ByVal strItemName As String) As Boolean
        Dim listCsvNo As System.Collections.ArrayList
        Dim drawDbColumn As System.Data.DataRow()

        Try
            listCsvNo = New System.Collections.ArrayList
            ' Single quotes are doubled to keep the filter literal intact. For example, the name
            ' O'Neil becomes the filter ITEM_NAME='O''Neil'.
            drawDbColumn = Xmlds.Tables(c_INPUT_COLUMN).Select("ITEM_NAME='" & Replace(strItemName, "'", "''") & "'")

            'エラーチェック
            If IsNothing(drawDbColumn) Then
                Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            End If

            If drawDbColumn.Length = 0 Then
                Return False
            End If

            paraDr = drawDbColumn(0)
            Return True

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_MAPPING_INFO_DATAROW")
        End Try


    End Function

    ''' <summary>
    ''' Returns INPUT_COLUMN rows ordered by CSV_NO. tableType 0 or 1 keeps rows whose
    ''' INPUT_DB_RELATION matches, and the default 99 or any other value keeps all rows.
    ''' </summary>
    Public Function getColumnDataRowArray(ByRef paraDr As System.Data.DataRow(), _
                                            Optional ByVal tableType As Integer = 99) As Boolean

        Try
            Select Case tableType
                Case 0
                    paraDr = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_DB_RELATION='0'", c_CSV_NO)
                Case 1
                    paraDr = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_DB_RELATION='1'", c_CSV_NO)
                Case Else
                    ' The empty filter selects every row. Sorting by CSV_NO is a text sort, which
                    ' agrees with numeric order while numbers are padded to three digits, for
                    ' example '009' before '010'.
                    paraDr = Xmlds.Tables(c_INPUT_COLUMN).Select("", c_CSV_NO)
            End Select
            Return True

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_MAPPING_INFO_DATAROWARRAY")
        End Try


    End Function


    ''' <summary>
    ''' Lists the CSV numbers of mandatory INPUT_TYPE 0 columns, as integers in table order. No sort
    ''' is given, so the order follows the file.
    ''' </summary>
    Public Function getMustCsvNo() As System.Collections.ArrayList
        Dim AryList As New System.Collections.ArrayList
        Dim intLoop As Integer

        Try
            Dim DbColumnDr As System.Data.DataRow() = Xmlds.Tables(c_INPUT_COLUMN).Select("ITEM_MUST= '1' AND INPUT_TYPE='0'")
            If IsNothing(DbColumnDr) Then
                Return Nothing
            End If
            For intLoop = 0 To DbColumnDr.Length - 1
                ' CInt turns the padded text into a plain number, for example '007' into 7.
                AryList.Add(CInt(DbColumnDr(intLoop).Item(c_CSV_NO)))
            Next
            Return AryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_MUST")
        End Try
    End Function

    ''' <summary>
    ''' Lists the CSV numbers of INPUT_TYPE 0 columns that have a non-empty ITEM_LIMIT_KEY, in table
    ''' order.
    ''' </summary>
    Public Function getLimitCsvNo() As System.Collections.ArrayList
        Dim AryList As New System.Collections.ArrayList
        Dim intLoop As Integer

        Try
            Dim DbColumnDr As System.Data.DataRow() = Xmlds.Tables(c_INPUT_COLUMN).Select("ITEM_LIMIT_KEY <> '' AND INPUT_TYPE='0'")
            If IsNothing(DbColumnDr) Then
                Return Nothing
            End If
            For intLoop = 0 To DbColumnDr.Length - 1
                AryList.Add(CInt(DbColumnDr(intLoop).Item(c_CSV_NO)))
            Next
            Return AryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_LIMIT")
        End Try
    End Function

    ''' <summary>
    ''' Lists the CSV numbers of INPUT_TYPE 0 columns flagged USER_USED '1', in CSV_NO order.
    ''' setCsvInfoLength stores the count of this list as CSV_LENGTH.
    ''' </summary>
    Public Function getUserUsedCsvNo() As System.Collections.ArrayList
        Dim AryList As New System.Collections.ArrayList
        Dim intLoop As Integer

        Try
            Dim DbColumnDr As System.Data.DataRow() = Xmlds.Tables(c_INPUT_COLUMN).Select( _
                            "INPUT_TYPE='0' AND USER_USED = '1'", c_CSV_NO)
            If IsNothing(DbColumnDr) Then
                Return Nothing
            End If
            For intLoop = 0 To DbColumnDr.Length - 1
                AryList.Add(CInt(DbColumnDr(intLoop).Item(c_CSV_NO)))
            Next
            Return AryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：USED_CSV_NO")
        End Try
    End Function

    ''' <summary>
    ''' Lists the CSV numbers of INPUT_TYPE 0 columns whose USER_NO_SET is anything other than '1',
    ''' in CSV_NO order.
    ''' </summary>
    Public Function getUserSetCsvNo() As System.Collections.ArrayList
        Dim AryList As New System.Collections.ArrayList
        Dim intLoop As Integer

        Try
            Dim DbColumnDr As System.Data.DataRow() = Xmlds.Tables(c_INPUT_COLUMN).Select( _
                            "INPUT_TYPE='0' AND USER_NO_SET <> '1'", c_CSV_NO)
            If IsNothing(DbColumnDr) Then
                Return Nothing
            End If
            For intLoop = 0 To DbColumnDr.Length - 1
                AryList.Add(CInt(DbColumnDr(intLoop).Item(c_CSV_NO)))
            Next
            Return AryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CAN_USE_CSV_NO")
        End Try
    End Function

    ''' <summary>
    ''' The column value is converted implicitly to Integer, so unset or non-numeric text raises a
    ''' wrapped exception.
    ''' </summary>
    Public Function getInputType(ByRef paraDr As System.Data.DataRow) As Integer
        Try
            getInputType = paraDr.Item(c_INPUT_TYPE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：INPUT_TYPE")
        End Try
    End Function

    ''' <summary>
    ''' Converts the padded CSV_NO text to an integer, for example '012' to 12.
    ''' </summary>
    Public Function getCSVno(ByRef paraDr As System.Data.DataRow) As Integer
        Try
            getCSVno = CInt(paraDr.Item(c_CSV_NO))

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CSV_NO")
        End Try
    End Function

#End Region

#Region " ITEM_NAME関連 "

    ''' <summary>
    ''' Reads ITEM_NAME with an implicit conversion to String, which fails on an unset value and is
    ''' then wrapped.
    ''' </summary>
    Public Function getItemName(ByRef paraDr As System.Data.DataRow) As String
        Try
            getItemName = paraDr.Item(c_ITEM_NAME)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_NAME")
        End Try
    End Function

    ''' <summary>
    ''' Every optional per-row getter in this region falls back the same way: a missing column, an
    ''' unset value or an empty string all give the default, and anything else is converted. Here
    ''' the default is 0, and text such as "x" raises a wrapped exception.
    ''' </summary>
    Public Function getItemAttribute(ByRef paraDr As System.Data.DataRow) As Integer
        Try
            '項目の属性カラムが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_ITEM_ATTRIBUTE) Then
                Return 0
            End If
            '項目の属性が未設定の場合
            If IsDBNull(paraDr(c_ITEM_ATTRIBUTE)) Then
                Return 0
            End If
            If paraDr(c_ITEM_ATTRIBUTE) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr(c_ITEM_ATTRIBUTE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_ATTRIBUTE")
        End Try

    End Function

    ''' <summary>
    ''' Falls back to 2000 when the maximum length is missing, unset or empty. For example, "" gives
    ''' 2000 and "40" gives 40.
    ''' </summary>
    Public Function getItemMaxLength(ByRef paraDr As System.Data.DataRow) As Integer
        Try
            '項目の最大値が存在しない場合
            If Not paraDr.Table.Columns.Contains(c_ITEM_MAX_LENGTH) Then
                Return 2000
            End If
            '項目の最大値が未設定の場合
            If IsDBNull(paraDr(c_ITEM_MAX_LENGTH)) Then
                Return 2000
            End If
            If paraDr(c_ITEM_MAX_LENGTH) = String.Empty Then
                Return 2000
            End If
            Return CInt(paraDr(c_ITEM_MAX_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_ATTRIBUTE")
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 unless ITEM_MUST holds a number. getMustCsvNo, by contrast, selects only rows
    ''' whose text is exactly '1'.
    ''' </summary>
    Public Function getItemMust(ByRef paraDr As System.Data.DataRow) As Integer
        Dim intRtnMust As Integer

        Try
            '項目の必須カラムが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_ITEM_MUST) Then
                Return 0
            End If
            '項目の必須が未設定の場合
            If IsDBNull(paraDr.Item(c_ITEM_MUST)) Then
                Return 0
            End If

            If paraDr(c_ITEM_MUST) = String.Empty Then
                Return 0
            End If
            intRtnMust = CInt(paraDr.Item(c_ITEM_MUST))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_MUST")
        End Try
        Return intRtnMust
    End Function

    ''' <summary>
    ''' Returns the fixed value as text, or an empty string when the column is missing, unset or
    ''' empty.
    ''' </summary>
    Public Function getFixedValue(ByRef paraDr As System.Data.DataRow) As String

        Try
            '項目の固定値カラムが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_FIXED_VALUE) Then
                Return ""
            End If
            '項目の固定値が未設定の場合
            If IsDBNull(paraDr.Item(c_FIXED_VALUE)) Then
                Return ""
            End If

            If paraDr(c_FIXED_VALUE) = String.Empty Then
                Return ""
            End If
            Return paraDr.Item(c_FIXED_VALUE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_VALUE")
        End Try
    End Function

    ''' <summary>
    ''' Returns the limit key as text, or an empty string when none is set. A non-empty value is
    ''' what getLimitCsvNo selects on.
    ''' </summary>
    Public Function getItemLimitKey(ByRef paraDr As System.Data.DataRow) As String
        Try
            '項目の制限キーが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_ITEM_LIMIT_KEY) Then
                Return ""
            End If
            '項目の制限キーが未設定の場合
            If IsDBNull(paraDr.Item(c_ITEM_LIMIT_KEY)) Then
                Return ""
            End If

            If paraDr(c_ITEM_LIMIT_KEY) = String.Empty Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_ITEM_LIMIT_KEY))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_LIMIT_KEY")
        End Try
    End Function

    ''' <summary>
    ''' Reads USER_USED as a number, with 0 as the default. setUserUsed writes the same column.
    ''' </summary>
    Public Function getUserUsed(ByRef paraDr As System.Data.DataRow) As Integer

        Try
            '項目のユーザー使用区分が存在しない場合
            If Not paraDr.Table.Columns.Contains(c_USER_USED) Then
                Return 0
            End If
            '項目のユーザー使用が未設定の場合
            If IsDBNull(paraDr.Item(c_USER_USED)) Then
                Return 0
            End If
            If paraDr(c_USER_USED) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr.Item(c_USER_USED))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_USER_USED")
        End Try
    End Function

    ''' <summary>
    ''' Reads USER_NO_SET as a number, with 0 as the default.
    ''' </summary>
    Public Function getUserNoSet(ByRef paraDr As System.Data.DataRow) As Integer

        Try
            '項目のユーザー使用区分が存在しない場合
            If Not paraDr.Table.Columns.Contains(c_USER_NO_SET) Then
                Return 0
            End If
            '項目のユーザー使用が未設定の場合
            If IsDBNull(paraDr.Item(c_USER_NO_SET)) Then
                Return 0
            End If
            If paraDr(c_USER_NO_SET) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr.Item(c_USER_NO_SET))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_CAN_USE")
        End Try
    End Function

    ''' <summary>
    ''' Returns the mapped database column name, or an empty string when the item has no mapping.
    ''' </summary>
    Public Function getInputDBColumn(ByRef paraDr As System.Data.DataRow) As String

        Try
            'DBカラムが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_INPUT_DB_COLUMN) Then
                Return ""
            End If
            'DBカラムが未設定の場合
            If IsDBNull(paraDr.Item(c_INPUT_DB_COLUMN)) Then
                Return ""
            End If
            If paraDr(c_INPUT_DB_COLUMN) = String.Empty Then
                Return ""
            End If
            Return paraDr.Item(c_INPUT_DB_COLUMN)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：INPUT_DB_COLUMN")
        End Try

    End Function

    ''' <summary>
    ''' Reads INPUT_DB_RELATION as a number, with 0 as the default. The values 0 and 1 are the ones
    ''' getColumnDataRowArray filters on.
    ''' </summary>
    Public Function getInputDBRelation(ByRef paraDr As System.Data.DataRow) As Integer

        Try
            'DBリレーションカラムが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_INPUT_DB_RELATION) Then
                Return 0
            End If
            'DBリレーションが未設定の場合
            If IsDBNull(paraDr.Item(c_INPUT_DB_RELATION)) Then
                Return 0
            End If
            If paraDr(c_INPUT_DB_RELATION) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr.Item(c_INPUT_DB_RELATION))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：INPUT_DB_RELATION")
        End Try

    End Function

    ''' <summary>
    ''' True only when the value reads "TRUE" in any letter case. For example, "true" gives True,
    ''' while "1" or an unset value (whose ToString is empty) gives False.
    ''' </summary>
    Public Function getUpDateFlg(ByRef paraDr As System.Data.DataRow) As Boolean

        Try
            'アップデートフラグが存在しない場合
            If Not paraDr.Table.Columns.Contains(c_UPDATE_FLG) Then
                Return False
            End If
            If paraDr(c_UPDATE_FLG).ToString.ToUpper = "TRUE" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：UPDATE_FLG")
        End Try

    End Function


    ''' <summary>
    ''' Updates the row in memory and accepts the change. This alters what getUserUsedCsvNo and the
    ''' next CSV_LENGTH refresh will count, but nothing reaches the file until a save method runs.
    ''' </summary>
    Public Sub setUserUsed(ByRef tmpdr As System.Data.DataRow, ByVal UsedFlg As Integer)

        Try
            tmpdr.Item(c_USER_USED) = UsedFlg
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_ITEM_USER_USE")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the number padded to three digits, for example 5 as "005", so the text-based CSV_NO
    ''' look-ups and sorts keep matching.
    ''' </summary>
    Public Sub setCsvNo(ByRef tmpdr As System.Data.DataRow, ByVal CsvNo As Integer)

        Try
            tmpdr.Item(c_CSV_NO) = Format(CsvNo, "000")
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_CSV_NO")
        End Try

    End Sub

    ''' <summary>
    ''' Returns TEXT_TYPE as text, or an empty string when the column is missing, unset or empty.
    ''' </summary>
    Public Function getTextType(ByRef paraDr As System.Data.DataRow) As String
        Dim strTextType As String
        Try
            '項目の文字区分が存在しない場合
            If Not paraDr.Table.Columns.Contains(c_TEXT_TYPE) Then
                Return ""
            End If
            '項目の文字区分が未設定の場合
            If IsDBNull(paraDr.Item(c_TEXT_TYPE)) Then
                Return ""
            End If
            If paraDr(c_TEXT_TYPE) = String.Empty Then
                Return ""
            End If
            strTextType = paraDr.Item(c_TEXT_TYPE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：TEXT_TYPE")
        End Try
        Return strTextType
    End Function

    ''' <summary>
    ''' Reverse look-up from a database column to its item name, using the first matching
    ''' INPUT_COLUMN row. It returns an empty string when no row maps to that column.
    ''' </summary>
    Public Function getItemNameFromDBColumn(ByVal strDBCol As String) As String
        Dim Dr As System.Data.DataRow()

        '指定のDBカラムから項目名を取得
        Try
            Dr = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_DB_COLUMN = '" & Replace(strDBCol, "'", "''") & "'")
            If IsNothing(Dr) OrElse Dr.Length = 0 Then
                Return String.Empty
            End If
            ' Goes through getItemName, so an unset name is wrapped twice: once there and once by
            ' this method's Catch.
            Return getItemName(Dr(0))

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：getItemNameFromDBColumn")
        End Try

    End Function

#End Region

#Region " DBグループ関連 "

    ''' <summary>
    ''' Returns all DB_GROUP rows. When the section is absent, the result is False and drAry is left
    ''' untouched rather than set to Nothing.
    ''' </summary>
    Public Function getLimitDBGroupAry(ByRef drAry As System.Data.DataRow()) As Boolean

        Try
            If Not Xmlds.Tables.Contains(c_DB_GROUP) Then
                Return False
            End If
            drAry = Xmlds.Tables(c_DB_GROUP).Select("")
            If IsNothing(drAry) Then
                Throw New IT2InOutException("入力定義ファイル処理DBグループ情報取得失敗")
            End If

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_GOURP")
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The DB group getters take a row from getLimitDBGroupAry and convert the column value
    ''' implicitly, so a missing column or an unset value raises a wrapped exception.
    ''' </summary>
    Public Function getLimitDBSQLID(ByVal paraDr As System.Data.DataRow) As String

        Try
            getLimitDBSQLID = paraDr(c_SQL_ID)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_SQL_ID")
        End Try

    End Function

    Public Function getLimitDBEngine(ByVal paraDr As System.Data.DataRow) As String

        Try
            getLimitDBEngine = paraDr(c_DB_ENGINE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_ENGINE")
        End Try

    End Function

    Public Function getLimitGroupName(ByVal paraDr As System.Data.DataRow) As String

        Try
            getLimitGroupName = paraDr(c_GROUP_NAME)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_GROUP_NAME")
        End Try

    End Function

    ''' <summary>
    ''' CBool accepts "True"/"False" text or numeric text, where any non-zero number counts as True.
    ''' Other text raises a wrapped exception.
    ''' </summary>
    Public Function getLimitChainWhere(ByVal paraDr As System.Data.DataRow) As Boolean

        Try
            getLimitChainWhere = CBool(paraDr(c_CHAIN_WHERE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_CHAIN_USE")
        End Try
    End Function

    ''' <summary>
    ''' Follows the same CBool rules as getLimitChainWhere, applied to the USER_WHERE column.
    ''' </summary>
    Public Function getLimitUserWhere(ByVal paraDr As System.Data.DataRow) As Boolean

        Try
            getLimitUserWhere = CBool(paraDr(c_USER_WHERE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_USER_USE")
        End Try
    End Function

#End Region

#Region " 入力制限関連 "

    ''' <summary>
    ''' Returns all LIMIT_LIST rows, or False with drAry untouched when the section is absent.
    ''' </summary>
    Public Function getLimitList(ByRef drAry As System.Data.DataRow()) As Boolean
        Try
            If Not Xmlds.Tables.Contains(c_LIMIT_LIST) Then
                Return False
            End If
            drAry = Xmlds.Tables(c_LIMIT_LIST).Select("")
            If IsNothing(drAry) Then
                Throw New IT2InOutException("入力定義ファイル処理入力制限情報取得に失敗しました")
            End If
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_LIST")
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Reads LIMIT_KEY as text from a LIMIT_LIST row.
    ''' </summary>
    Public Function getLimitKey(ByVal paraDr As System.Data.DataRow) As String

        Try
            getLimitKey = paraDr(c_LIMIT_KEY)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_KEY")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_TYPE decides which of the following getters return data: 1 enables the DB group and DB
    ''' column, and 2 enables the XML file and XML key.
    ''' </summary>
    Public Function getLimitType(ByVal paraDr As System.Data.DataRow) As Integer

        Try
            getLimitType = paraDr(c_LIMIT_TYPE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_TYPE")
        End Try

    End Function

    ''' <summary>
    ''' Reads LIMIT_DB_GROUP only for type 1. For example, a row of type 2 gives "" even if the
    ''' column holds a value.
    ''' </summary>
    Public Function getLimitDBGroup(ByVal paraDr As System.Data.DataRow) As String
        Try
            If getLimitType(paraDr) = 1 Then
                getLimitDBGroup = paraDr(c_LIMIT_DB_GROUP)
            Else
                getLimitDBGroup = ""
            End If
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_GROUP")
        End Try
    End Function

    Public Function getLimitDBColumn(ByVal paraDr As System.Data.DataRow) As String

        Try
            ' Same gate as getLimitDBGroup: only a row of limit type 1 yields its LIMIT_DB_COLUMN.
            If getLimitType(paraDr) = 1 Then
                getLimitDBColumn = paraDr(c_LIMIT_DB_COLUMN)
            Else
                getLimitDBColumn = ""

            End If
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_COLUMN")
        End Try

    End Function

    ''' <summary>
    ''' Reads LIMIT_XML_FILE only for limit type 2, and returns "" for any other type.
    ''' </summary>
    Public Function getLimitXmlFile(ByVal paraDr As System.Data.DataRow) As String

        Try
            If getLimitType(paraDr) = 2 Then
                getLimitXmlFile = paraDr(c_LIMIT_XML_FILE)
            Else
                getLimitXmlFile = ""

            End If
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_XML_FILE")
        End Try
    End Function

    Public Function getLimitXmlKey(ByVal paraDr As System.Data.DataRow) As String

        Try
            If getLimitType(paraDr) = 2 Then
                getLimitXmlKey = paraDr(c_LIMIT_XML_KEY)
            Else
                getLimitXmlKey = ""

            End If
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_XML_KEY")
        End Try
    End Function

    ''' <summary>
    ''' Unlike the type-gated getters, this reads LIMIT_FIXED_VALUE whatever the limit type is, so
    ''' the column must exist on every row it is called for.
    ''' </summary>
    Public Function getLimitFixedValue(ByVal paraDr As System.Data.DataRow) As String

        Try
            getLimitFixedValue = paraDr(c_LIMIT_FIXED_VALUE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_FIXED_VALUE")
        End Try
    End Function

#End Region

#Region " 処理区分関連 "

    ''' <summary>
    ''' Reads PROC_TYPE from the first PROC_INFO row as an integer.
    ''' </summary>
    Public Function getProcType() As Integer
        Try
            getProcType = CInt(Xmlds.Tables(c_PROC_INFO).Rows(0).Item(c_PROC_TYPE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PROC_TYPE")
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other setters, this writes the whole DataSet to the file at once through setSave,
    ''' including any pending edits made by other setters.
    ''' </summary>
    Public Sub setProcType(ByVal strValue As String)
        Try
            Xmlds.Tables(c_PROC_INFO).Rows(0).Item(c_PROC_TYPE) = strValue
            setSave()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：PROC_TYPE")
        End Try
    End Sub


#End Region

#Region " コミット情報取得 "

    ''' <summary>
    ''' Reads COMMIT_TYPE from the first PROC_INFO row as an integer, and throws a wrapped exception
    ''' when it is missing or not numeric.
    ''' </summary>
    Public Function getCommitType() As Integer
        Try
            getCommitType = CInt(Xmlds.Tables(c_PROC_INFO).Rows(0).Item(c_COMMIT_TYPE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：COMMIT_TYPE")
        End Try
    End Function

#End Region


#Region " 固定値変更設定取得 "

    Public Function getFixedChange() As Boolean
        Try
            ' Uses CBool on the PROC_INFO value, so "True"/"False" or numeric text are accepted.
            getFixedChange = CBool(Xmlds.Tables(c_PROC_INFO).Rows(0).Item(c_FIXED_CHANGE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_CHANGE")
        End Try

    End Function

#End Region

#Region " 重複チェックカラム取得 "
    Public Function getSearchDBColumn(ByRef AryLst As System.Collections.ArrayList) As Boolean
        Try
            ' Collects SEARCH_DB_COLUMN from each DB_SEARCH row in order. The list is recreated
            ' first, so it is empty when the section is absent.
            AryLst = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_DB_SEARCH) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_DB_SEARCH).Rows
                AryLst.Add(objRow.Item(c_SEARCH_DB_COLUMN))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SEARCH_DB_COLUMN")
        End Try

        Return True
    End Function

    Public Function getChildSearchDBColumn(ByRef AryLst As System.Collections.ArrayList) As Boolean
        Try
            ' Same as getSearchDBColumn, but reads the CHILD_DB_SEARCH section, which uses the
            ' same column name.
            AryLst = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_CHILD_DB_SEARCH) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_CHILD_DB_SEARCH).Rows
                AryLst.Add(objRow.Item(c_SEARCH_DB_COLUMN))
            Next


        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SEARCH_DB_COLUMN")
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Refreshes CSV_LENGTH before writing, so the saved count matches the current USER_USED flags.
    ''' IgnoreSchema writes data only, which leaves the next ReadXml to infer the structure again.
    ''' </summary>
    Public Sub SetXmlSave()
        Try
            'CSV_LENGTH設定
            setCsvInfoLength()

            '入力定義を書き込む
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, System.Data.XmlWriteMode.IgnoreSchema)
            Return
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：UPDATE_XML")
        End Try
    End Sub


#End Region

#Region " 更新区分がONのカラムを返す："


    Public Function getParentTableUpDate(ByRef AryList As System.Collections.ArrayList) As Boolean
        ' Collects UP_DATE_COL from each PARENT_TABLE_UP_DATE row. The list is empty on a False
        ' result.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_PARENT_TABLE_UP_DATE) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_PARENT_TABLE_UP_DATE).Rows
                AryList.Add(objRow(c_UP_DATE_COL))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_TABLE_UP_DATE")
        End Try

        Return True
    End Function


    Public Function getChildTableUpDate(ByRef AryList As System.Collections.ArrayList) As Boolean
        ' Same as getParentTableUpDate, applied to CHILD_TABLE_UP_DATE.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_CHILD_TABLE_UP_DATE) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_CHILD_TABLE_UP_DATE).Rows
                AryList.Add(objRow(c_UP_DATE_COL))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_TABLE_UP_DATE")
        End Try

        Return True
    End Function
#End Region

#Region "検索項目制御条件関連"


    Public Function getParentSearchCondition(ByRef AryList As System.Collections.ArrayList) As Boolean


        ' Collects SEARCH_CONDITION from each PARENT_SEARCH_CONDITION row. The list is recreated
        ' first and is empty when the section is absent.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_PARENT_SEARCH_CONDITION) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_PARENT_SEARCH_CONDITION).Rows
                AryList.Add(objRow(c_SEARCH_CONDITION))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_SEARCH_CONDITION")
        End Try

        Return True
    End Function

    Public Function getChildSearchCondition(ByRef AryList As System.Collections.ArrayList) As Boolean


        ' Same as getParentSearchCondition, applied to CHILD_SEARCH_CONDITION.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_CHILD_SEARCH_CONDITION) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_CHILD_SEARCH_CONDITION).Rows
                AryList.Add(objRow(c_SEARCH_CONDITION))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_SEARCH_CONDITION")
        End Try

        Return True
    End Function

#End Region

#Region " 自動集計項目取得 "

    ''' <summary>
    ''' Builds a map from SUM_DB_COLUMN to CAL_DB_COLUMN. The result is Nothing when AUTO_SUM is
    ''' absent, but an empty table when every row is incomplete, so callers must handle both.
    ''' </summary>
    Public Function getAutoSumCol() As System.Collections.Hashtable
        Dim objHash As New System.Collections.Hashtable


        Try

            If Not Xmlds.Tables.Contains(c_AUTO_SUM) Then
                Return Nothing
            End If
            Dim objDRays As System.Data.DataRow() = Xmlds.Tables(c_AUTO_SUM).Select()
            Dim intCount As Integer
            For intCount = 0 To objDRays.Length - 1
                '集計する項目と集計カラムが存在していることを確認
                If Not (objDRays(intCount).Item(c_SUM_DB_COLUMN).ToString.Trim = String.Empty Or objDRays(intCount).Item(c_CAL_DB_COLUMN).ToString.Trim = String.Empty) Then
                    ' A second row with the same SUM_DB_COLUMN makes Hashtable.Add throw, and the
                    ' error is reported as AUTO_SUM.
                    objHash.Add(objDRays(intCount).Item(c_SUM_DB_COLUMN), objDRays(intCount).Item(c_CAL_DB_COLUMN))
                End If

            Next
            Return objHash
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：AUTO_SUM")
        End Try
    End Function

#End Region

#Region " 固定長基本情報取得関連 "

    ''' <summary>
    ''' Returns 0 for non-numeric text such as "12a", and the number for text such as "80". A
    ''' missing table, row or column still throws a wrapped exception.
    ''' </summary>
    Public Function getFixBasicRecordLength() As Integer
        Dim strValue As String

        Try
            strValue = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_RECORD_LENGTH)
            If Not IsNumeric(strValue) Then
                Return 0
            End If

            Return CInt(strValue)

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_REC_LENGTH")
        End Try

    End Function
    ''' <summary>
    ''' The FIX_BASIC_INFO setters store the value in the first row only in memory; the value
    ''' reaches disk through setSave or SetXmlSave.
    ''' </summary>
    Public Sub setFixBasicRecordLength(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_RECORD_LENGTH) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_REC_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' Returns FIX_CRLF as stored, with no default; a missing value raises a wrapped exception.
    ''' </summary>
    Public Function getFixBasicCrlf() As String

        Try
            Dim strCrlf As String

            strCrlf = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_FIX_CRLF)

            Return strCrlf

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_CRLF")
        End Try
    End Function
    Public Sub setFixBasicCrlf(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_FIX_CRLF) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_CRLF")
        End Try
    End Sub
    ''' <summary>
    ''' Same numeric fallback as getFixBasicRecordLength: non-numeric text gives 0.
    ''' </summary>
    Public Function getFixBasicIdentStartByte() As Integer
        Dim strValue As String

        Try
            strValue = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_START_BYTE)
            If Not IsNumeric(strValue) Then
                Return 0
            End If

            Return CInt(strValue)

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_IDENT_START")
        End Try

    End Function
    Public Sub setFixBasicIdentStartByte(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_START_BYTE) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_IDENT_START")
        End Try
    End Sub
    ''' <summary>
    ''' Reads IDENT_BYTE_COUNT, returning 0 when the text is not numeric.
    ''' </summary>
    Public Function getFixBasicIdentByte() As Integer
        Dim strValue As String

        Try
            strValue = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_BYTE_COUNT)
            If Not IsNumeric(strValue) Then
                Return 0
            End If

            Return CInt(strValue)

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_IDENT_BYTE")
        End Try

    End Function
    ''' <summary>
    ''' The parameter has no declared type, so it is an Object and any value is stored as given.
    ''' </summary>
    Public Sub setFixBasicIdentByte(ByVal strValue)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_BYTE_COUNT) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_IDENT_START")
        End Try
    End Sub

#End Region

#Region " 固定長レコード情報取得関連 "

    ''' <summary>
    ''' Finds the FIX_RECORD_INFO row whose RECORD_NO text equals the argument, with quotes escaped.
    ''' It returns False, with Dr untouched, when there is none.
    ''' </summary>
    Public Function getRecordInfoDr(ByRef Dr As System.Data.DataRow, ByVal strRecordNo As String) As Boolean

        Try
            Dim Dr_rec As System.Data.DataRow()
            Dr_rec = Xmlds.Tables(c_RECORD_INFO).Select("RECORD_NO='" & Replace(strRecordNo, "'", "''") & "' ")
            If IsNothing(Dr_rec) Then
                Return False
            End If
            If Dr_rec.Length = 0 Then
                Return False
            End If
            Dr = Dr_rec(0)
            Return True


        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_DATAROW")
        End Try

    End Function

    Public Function getRecordInfoDrAry(ByRef drAry As System.Data.DataRow()) As Boolean

        Try
            ' Rows are ordered by RECORD_NO as the column compares it, and an empty section gives
            ' False.
            drAry = Xmlds.Tables(c_RECORD_INFO).Select("", c_RECORD_NO)
            If IsNothing(drAry) Then
                Return False
            End If
            If drAry.Length = 0 Then
                Return False
            End If
            Return True


        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_DATAROW_ARRAY")
        End Try

    End Function

    ''' <summary>
    ''' The record-info getters and setters work on a row from getRecordInfoDr or
    ''' getRecordInfoDrAry. The setters change memory only.
    ''' </summary>
    Public Function getRecordInfoName(ByVal paraDr As System.Data.DataRow) As String
        Try
            getRecordInfoName = paraDr(c_RECORD_NAME)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_NAME")
        End Try
    End Function

    Public Sub setRecordInfoName(ByRef paraDr As System.Data.DataRow, ByVal strValue As String)
        Try
            paraDr(c_RECORD_NAME) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_INFO_NAME")
        End Try
    End Sub

    Public Function getRecordInfoNo(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            getRecordInfoNo = CInt(paraDr(c_RECORD_NO))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_NO")
        End Try
    End Function

    Public Sub setRecordInfoNo(ByRef paraDr As System.Data.DataRow, ByVal intValue As Integer)
        Try
            ' Stores the number unpadded, for example 3 as 3, unlike the CSV_NO and COLUMN_START
            ' setters.
            paraDr(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_INFO_NO")
        End Try

    End Sub

    Public Function getRecordInfoUserUsed(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            getRecordInfoUserUsed = CInt(paraDr(c_RECORD_USER_USED))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_USER_USED")
        End Try

    End Function

    ''' <summary>
    ''' Declared as a Function but never assigns a result, so callers receive Nothing.
    ''' </summary>
    Public Function setRecordInfoUserUsed(ByRef paraDr As System.Data.DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_RECORD_USER_USED) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_USER_USED")
        End Try

    End Function

    Public Function getRecordInfoUsedMust(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            getRecordInfoUsedMust = CInt(paraDr(c_RECORD_USED_MUST))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_USED_MUST")
        End Try

    End Function

    ''' <summary>
    ''' The parameter is a String despite its name, and it is stored as given.
    ''' </summary>
    Public Sub setRecordInfoUsedMust(ByRef paraDr As System.Data.DataRow, _
                                                    ByVal intValue As String)
        Try
            paraDr(c_RECORD_USED_MUST) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_USED_MUST")
        End Try
    End Sub

    Public Function getRecordInfoIdent(ByVal paraDr As System.Data.DataRow) As String
        Try
            getRecordInfoIdent = paraDr(c_RECORD_IDENT)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_IDENT")
        End Try
    End Function

    Public Sub setRecordInfoIdent(ByRef paraDr As System.Data.DataRow, ByVal strValue As String)
        Try
            paraDr(c_RECORD_IDENT) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_INFO_IDENT")
        End Try
    End Sub

    Public Function getRecordInfoLength(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            getRecordInfoLength = CInt(paraDr(c_RECORD_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_LENGTH")
        End Try
    End Function

    Public Sub setRecordInfoLength(ByRef paraDr As System.Data.DataRow, ByVal intValue As String)
        Try
            paraDr(c_RECORD_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：RECORD_INFO_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' Removes every FIX_RECORD_INFO detail row for one record. The integer is passed as text, for
    ''' example 3 as "3", so it matches RECORD_NO "3" only.
    ''' </summary>
    Public Sub setRecordDetailClear(ByVal strRecordNo As Integer)
        Dim DrAry As System.Data.DataRow()
        Dim Dr As System.Data.DataRow

        Try
            getRecordDetailDrAry(DrAry, strRecordNo)
            ' The loop walks the array returned by Select, not the Rows collection, so removing
            ' rows does not disturb it. With no matches the array is empty and nothing is removed.
            For Each Dr In DrAry
                Xmlds.Tables(c_RECORD_DETAILS).Rows.Remove(Dr)
            Next
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：RECORD_DETAIL_CLEAR")
        End Try


    End Sub

    ''' <summary>
    ''' NewRow gives a detached row with the RECORD_DETAILS columns. It only becomes part of the
    ''' table, and of any save, once passed to SetRecordDetailNewDr.
    ''' </summary>
    Public Function getRecordDetailNewDr() As System.Data.DataRow
        Dim Dr As System.Data.DataRow

        Try
            Dr = Xmlds.Tables(c_RECORD_DETAILS).NewRow()
            Return Dr
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_NEW")
        End Try
    End Function

    Public Sub SetRecordDetailNewDr(ByRef Dr As System.Data.DataRow)
        Try
            ' Adding a row that already belongs to the table throws, and the error is reported as
            ' SET_RECORD_DETAIL_NEW.
            Xmlds.Tables(c_RECORD_DETAILS).Rows.Add(Dr)

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_NEW")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the detail rows of one record ordered by COLUMN_START, which
    ''' setRecordDetailColumnStart pads so that text order equals numeric order.
    ''' </summary>
    Public Function getRecordDetailDrAry(ByRef DrAry As DataRow(), ByVal strRecordNo As String) As Boolean

        Try
            DrAry = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & Replace(strRecordNo, "'", "''") & "' ", c_COLUMN_START)

            If IsNothing(DrAry) Then
                Return False
            End If
            If DrAry.Length = 0 Then
                Return False
            End If
            Return True


        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_DATAROW_ARRAY")
        End Try

    End Function

    ''' <summary>
    ''' Finds the detail row for a padded CSV number. When several match, the one with the lowest
    ''' COLUMN_START is returned.
    ''' </summary>
    Public Function getRecordDetailDr(ByRef Dr As DataRow, ByVal intCsvNo As Integer) As Boolean

        Try
            Dim Dr_rec As System.Data.DataRow()
            'CSV番号をフォーマット
            Dr_rec = Xmlds.Tables(c_RECORD_DETAILS).Select("CSV_NO='" & Format(intCsvNo, "000") & "' ", c_COLUMN_START)

            If IsNothing(Dr_rec) Then
                Return False
            End If
            If Dr_rec.Length = 0 Then
                Return False
            End If

            Dr = Dr_rec(0)
            Return True


        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_DATAROW")
        End Try

    End Function


    ''' <summary>
    ''' Lists the CSV numbers used across all detail rows, in CSV_NO order. It returns False only
    ''' when the table has no rows, and True even if every row was skipped.
    ''' </summary>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As System.Collections.ArrayList) As Boolean
        Dim DrAry As System.Data.DataRow()

        Try
            AryLst = New System.Collections.ArrayList
            DrAry = Xmlds.Tables(c_RECORD_DETAILS).Select("", c_CSV_NO)
            If IsNothing(DrAry) Then
                Return False
            End If
            If DrAry.Length = 0 Then
                Return False
            End If
            For Each Dr As System.Data.DataRow In DrAry
                If IsDBNull(Dr.Item(c_CSV_NO)) Then
                    Continue For
                End If
                'CSV_NOが未設定の場合は除外
                If Dr.Item(c_CSV_NO) = "" Then
                    Continue For
                Else
                    AryLst.Add(CInt(Dr.Item(c_CSV_NO)))
                End If
            Next
            Return True

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_CSVNO_LIST")
        End Try

    End Function

    ''' <summary>
    ''' Lists the CSV numbers of one record. Unlike the other overload, rows with an unset or empty
    ''' CSV_NO are not skipped, so CInt fails and the error is wrapped.
    ''' </summary>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As System.Collections.ArrayList _
                                            , ByVal intRecordNo As Integer) As Boolean
        Dim DrAry As System.Data.DataRow()

        Try
            AryLst = New System.Collections.ArrayList
            DrAry = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & CStr(intRecordNo) & "' ", c_CSV_NO)
            If IsNothing(DrAry) Then
                Return False
            End If
            If DrAry.Length = 0 Then
                Return False
            End If
            For Each Dr As System.Data.DataRow In DrAry
                AryLst.Add(CInt(Dr.Item(c_CSV_NO)))
            Next
            Return True

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_CSVNO_LIST")
        End Try

    End Function

    Public Sub setRecordDetailRecordNo(ByVal paraDr As System.Data.DataRow, ByVal intValue As Integer)
        Try
            ' Stores the record number unpadded, matching the unpadded text that
            ' setRecordDetailClear searches for.
            paraDr(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_CSVNO")
        End Try
    End Sub

    Public Function getRecordDetailCsvNo(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            ' Implicit conversion from the padded text, for example '007' to 7.
            getRecordDetailCsvNo = paraDr(c_CSV_NO)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_CSVNO")
        End Try
    End Function

    Public Sub setRecordDetailCsvNo(ByVal paraDr As System.Data.DataRow, ByVal intValue As Integer)
        Try
            ' Pads to three digits, for example 5 as "005", so that getRecordDetailDr and
            ' getRecordDetailDrForTempTable can find the row.
            paraDr(c_CSV_NO) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_CSVNO")
        End Try
    End Sub

    Public Function getRecordDetailColumnLength(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            ' Converts the stored length implicitly to Integer, so unset or non-numeric text
            ' raises a wrapped exception.
            getRecordDetailColumnLength = paraDr(c_COLUMN_LENGTH)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_COLUMN_LENGTH")
        End Try
    End Function

    Public Sub setRecordDetailColumnLength(ByRef paraDr As System.Data.DataRow, ByVal intValue As String)
        Try
            paraDr(c_COLUMN_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_RECORD_DETAIL_COLUMN_LENGTH")
        End Try
    End Sub

    Public Function getRecordDetailColumnStart(ByVal paraDr As System.Data.DataRow) As Integer
        Try

            getRecordDetailColumnStart = paraDr(c_COLUMN_START)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_COLUMN_START")
        End Try
    End Function

    Public Sub setRecordDetailColumnStart(ByRef paraDr As System.Data.DataRow, ByVal intValue As Integer)
        Try
            ' Padding keeps the COLUMN_START sort numeric: 5 becomes "005" and 12 becomes "012",
            ' so "005" sorts first, whereas unpadded "5" would sort after "12".
            paraDr(c_COLUMN_START) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_COLUMN_START")
        End Try
    End Sub

    Public Function getRecordDetailColumnAttribute(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            ' Converts the stored attribute implicitly to Integer; the matching setter takes the
            ' value as text.
            getRecordDetailColumnAttribute = paraDr(c_COLUMN_ATTRIBUTE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_COLUMN_ATTRIBUTE")
        End Try
    End Function

    Public Sub setRecordDetailColumnAttribute(ByRef paraDr As System.Data.DataRow, ByVal intValue As String)
        Try
            paraDr(c_COLUMN_ATTRIBUTE) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_COLUMN_ATTRIBUTE")
        End Try
    End Sub

    Public Function getRecordDetailFewLength(ByVal paraDr As System.Data.DataRow) As Integer
        Try
            ' Converts the stored value implicitly to Integer; the matching setter stores a String
            ' as given.
            getRecordDetailFewLength = paraDr(c_FEW_LENGTH)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_FEW_LENGTH")
        End Try
    End Function

    Public Sub setRecordDetailFewLength(ByRef paraDr As System.Data.DataRow, ByVal intValue As String)
        Try
            paraDr(c_FEW_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：RECORD_DETAIL_FEW_LENGTH")
        End Try
    End Sub

    Public Sub setAcceptChanges()
        Try
            ' Marks all pending edits as accepted without writing anything to disk.
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：DATASET_ACCEPT_CHANGE")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the DataSet to the same file as it stands. Unlike SetXmlSave, it does not refresh
    ''' CSV_LENGTH first.
    ''' </summary>
    Public Sub setSave()
        Try
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：XML_SAVE")
        End Try
    End Sub

#End Region

#Region " 自動採番機能 "

    ''' <summary>
    ''' Reads USED from the first AUTO_TRADENUMBER row: numeric 1 gives True, any other number gives
    ''' False, and non-numeric text raises a wrapped exception.
    ''' </summary>
    Public Function getAutoNumberUse() As Boolean
        Dim strValue As String = String.Empty
        Try
            If Not Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) Then
                Return False
            End If
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_USED)

            If CInt(strValue) = 1 Then
                Return True

            Else
                Return False
            End If

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機能利用有無")
        End Try
    End Function

    Public Function getAutoNumberParentColumn() As String
        Try
            If Not Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) Then
                ' When the section is absent, the result is the text "False" rather than an empty
                ' string.
                Return CStr(False)
            End If
            Dim strValue As String = String.Empty
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_PARENT_COLUMN_NAME)

            Return strValue

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番項目名")
        End Try
    End Function
    Public Function getAutoNumberChildColumn() As String
        Try
            If Not Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) Then
                ' As in getAutoNumberParentColumn, an absent section yields the text "False".
                Return CStr(False)
            End If
            Dim strValue As String = String.Empty
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_CHILD_COLUMN_NAME)
            Return strValue

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番項目名")
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 when AUTO_TRADENUMBER is absent; otherwise CHECK_COUNT must be numeric or a
    ''' wrapped exception is thrown.
    ''' </summary>
    Public Function getAutoNumberCheckCount() As Integer
        Dim strValue As String = String.Empty
        Try
            If Not Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) Then
                Return 0
            End If
            strValue = String.Empty
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_CHECK_COUNT)

            Return CInt(strValue)

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機重複最大チェック数")
        End Try
    End Function
    Public Function getAutoNumberSearchColumns(ByRef AryList As System.Collections.ArrayList) As Boolean

        ' Collects SEARCH_COLUMN from each AUTO_TRADENUMBER_SEARCH_COLUMN row. The list is empty
        ' when the section is absent.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_AUTO_TRADENUMBER_SEARCH_COLUMN) Then
                Return False
            End If

            Dim objRow As DataRow
            For Each objRow In Xmlds.Tables(c_AUTO_TRADENUMBER_SEARCH_COLUMN).Rows
                AryList.Add(objRow(c_SEARCH_COLUMN))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機重複チェック項目")
        End Try

        Return True
    End Function


#End Region

#Region " 任意帳票用 検索項目取得 "

    Public Function getOnlineSearchCondition(ByRef AryList As System.Collections.ArrayList) As Boolean


        ' Collects SEARCH_COLUMN from ONLINE_SEARCH_COLUMN. Its error message is the same as the
        ' one used by getAutoNumberSearchColumns.
        Try
            'ArrayList初期化
            AryList = New System.Collections.ArrayList

            If Not Xmlds.Tables.Contains(c_ONLINE_SEARCH_COLUMN) Then
                Return False
            End If
            For Each objRow As System.Data.DataRow In Xmlds.Tables(c_ONLINE_SEARCH_COLUMN).Rows
                AryList.Add(objRow(c_SEARCH_COLUMN))
            Next

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機重複チェック項目")
        End Try

        Return True
    End Function


#End Region

#Region " 利用者コード項目"

    ''' <summary>
    ''' Mode 1 reads GLN_COLUMN, and any other mode, for example 0 or 2, reads CODE_COLUMN. An
    ''' absent section gives String.Empty.
    ''' </summary>
    Public Function getUserCodeInputColumn(ByVal userCDMode As Integer) As String
        Dim strValue As String
        Try
            If Not Xmlds.Tables.Contains(c_USER_CODE_COLUMN_INFO) Then
                Return String.Empty
            End If
            strValue = String.Empty
            If userCDMode = 1 Then
                strValue = Xmlds.Tables(c_USER_CODE_COLUMN_INFO).Rows(0).Item(c_GLN_COLUMN)
            Else
                strValue = Xmlds.Tables(c_USER_CODE_COLUMN_INFO).Rows(0).Item(c_CODE_COLUMN)
            End If

            Return strValue

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：利用者コード取得カラム名")
        End Try
    End Function

#End Region


#Region " レコードテーブルクリア "
    ''' <summary>
    ''' Empties RECORD_DETAILS for every record at once, not just one record as setRecordDetailClear
    ''' does. Errors reach the caller unwrapped.
    ''' </summary>
    Public Function RecordDetailsClear() As Boolean
        Try
            Xmlds.Tables(c_RECORD_DETAILS).Rows.Clear()
            Return True

        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
#End Region

#Region " レコードテーブル取得 "
    Public Function getRecordDetailsTable() As DataTable

        Try
            ' Copy duplicates both structure and rows, so the snapshot stays searchable after the
            ' live table is cleared or edited, and changes to it are never saved.
            Return Xmlds.Tables(c_RECORD_DETAILS).Copy()
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
#End Region

#Region " レコードテーブルに発生した列情報を取得"
    ''' <summary>
    ''' Same look-up as getRecordDetailDr, but against a table the caller supplies, such as a
    ''' snapshot from getRecordDetailsTable. Errors pass through unwrapped.
    ''' </summary>
    Public Function getRecordDetailDrForTempTable(ByRef Dr As DataRow, _
                                                    ByVal tmpTable As DataTable, _
                                                    ByVal intCsvNo As Integer) As Boolean

        Try
            Dim Dr_rec() As DataRow
            'CSV番号をフォーマット
            Dr_rec = tmpTable.Select("CSV_NO='" & Format(intCsvNo, "000") & "' ", c_COLUMN_START)

            If IsNothing(Dr_rec) Then
                Return False
            End If
            If Dr_rec.Length = 0 Then
                Return False
            End If

            Dr = Dr_rec(0)
            Return True


        Catch ex As System.Exception
            Throw ex
        End Try

    End Function
#End Region


#Region " 入力制限チェックの固定値を使用している場合 "
    Public Function setRecordUseInfo(ByVal recNo As Integer, ByVal intUse As Integer) As Boolean

        Try
            Dim Dr_rec() As DataRow
            ' The table and column names here are literals, CSV_RECORD_USED and REC_NO, rather
            ' than constants. The record number is matched as unpadded text.
            Dr_rec = Xmlds.Tables("CSV_RECORD_USED").Select("REC_NO ='" & CStr(recNo) & "'")

            If IsNothing(Dr_rec) Then
                Return False
            End If
            If Dr_rec.Length = 0 Then
                Return False
            End If

            ' Stores the flag as text, for example 1 as "1", in the first matching row only, and
            ' neither accepts nor saves the change.
            Dr_rec(0)(c_USED) = CStr(intUse)
            Return True

        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
#End Region


#Region "自動付与項目：BMS_DATE_TYPE"

    ''' <summary>
    ''' Lists the CSV numbers of input columns whose BMS_DATE_TYPE is 'TRUE', in CSV_NO order.
    ''' </summary>
    Public Function getBMSDateTypeCsvNo() As System.Collections.ArrayList
        Try
            Dim AryList As New System.Collections.ArrayList
            Dim Dr As System.Data.DataRow() = Nothing


            If Not Xmlds.Tables.Contains(c_INPUT_COLUMN) Then
                Return Nothing
            End If

            If Xmlds.Tables(c_INPUT_COLUMN).Columns.Contains(c_BMS_DATE_TYPE) Then
                Dr = Xmlds.Tables(c_INPUT_COLUMN).Select("BMS_DATE_TYPE='TRUE'", c_CSV_NO)

                ' An absent table, an absent column or no matching rows all return Nothing rather
                ' than an empty list.
                If Dr.Length = 0 Then
                    Return Nothing
                End If

                For Each tmpDr As System.Data.DataRow In Dr
                    ' Goes through getCSVno, so a non-numeric CSV_NO raises that method's wrapped
                    ' exception, which then passes out of this method unchanged.
                    AryList.Add(getCSVno(tmpDr))
                Next

            Else
                Return Nothing
            End If

            Return AryList

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class

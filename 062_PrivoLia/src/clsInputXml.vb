' Wraps an input-definition XML file, loaded into a DataSet, and gives typed read and write access
' to its tables: TABLE_INFO, CSV_INFO, INPUT_COLUMN, LIMIT_LIST, DB_GROUP, PROC_INFO, the
' fixed-length FIX_* tables and several optional lists. The constructor only stores the path, so
' initInputXml or the MyDs setter must run before any other member, because every accessor reads
' the shared Xmlds field. Getters read either the first row of a single-row table or a DataRow
' that the caller got from one of the array getters here, and most wrap any failure in
' IT2InOutSystemException with a label naming the attribute. Setters change rows in memory, and
' nothing reaches disk until setSave or SetXmlSave writes the whole DataSet back to the same path;
' setProcType is the one setter that calls setSave itself.
Imports IT2logger

Public Class clsInputXml

    '定数.XML使用文字定義
    'TABLE_INFO関連
    Private Const c_TABLE_INFO As String = "TABLE_INFO"
    Private Const c_TABLE_NAME As String = "TABLE_NAME"
    Private Const c_KEY_COLUMN As String = "KEY_COLUMN"
    Private Const c_USE_DB_ENGINE As String = "USE_DB_ENGINE"
    Private Const c_CHILD_TABLE_NAME As String = "CHILD_TABLE_NAME"
    Private Const c_CHILD_TABLE_KEY As String = "CHILD_TABLE_KEY"
    Private Const c_CHILD_DB_ENGINE As String = "CHILD_DB_ENGINE"
    Private Const c_PARENT_SEQNO_COL As String = "PARENT_SEQNO_COL"
    Private Const c_CHILD_SEQNO_COL As String = "CHILD_SEQNO_COL"
    Private Const c_CHILD_SEQNO_CHILD_COL As String = "CHILD_SEQNO_CHILD_COL"
    Private Const c_PARENT_TABLE_ADD_DATE As String = "PARENT_TABLE_ADD_DATE"
    Private Const c_CHILD_TABLE_ADD_DATE As String = "CHILD_TABLE_ADD_DATE"
    Private Const c_ADD_DATE_COL As String = "ADD_DATE_COL"
    Private Const c_PARENT_RELATION As String = "PARENT_RELATION"
    Private Const c_PARENT_RELATION_COL As String = "PARENT_RELATION_COL"
    Private Const c_CHILD_RELATION_COL As String = "CHILD_RELATION_COL"

    '入力定義_CSVINFO定数
    Private Const c_CSV_INFO As String = "CSV_INFO"
    Private Const c_CSV_TITLE As String = "CSV_TITLE"
    Private Const c_CSV_SPLIT As String = "CSV_SPLIT"
    Private Const c_CSV_CRLF As String = "CSV_CRLF"
    Private Const c_CSV_LENGTH As String = "CSV_LENGTH"

    '入力定義_INPUTCOLUMN定数
    Private Const c_INPUT_COLUMN As String = "INPUT_COLUMN"
    Private Const c_INPUT_TYPE As String = "INPUT_TYPE"
    Private Const c_CSV_NO As String = "CSV_NO"
    Private Const c_ITEM_NAME As String = "ITEM_NAME"
    Private Const c_ITEM_ATTRIBUTE As String = "ITEM_ATTRIBUTE"
    Private Const c_ITEM_MAX_LENGTH As String = "ITEM_MAX_LENGTH"
    Private Const c_ITEM_MUST As String = "ITEM_MUST"
    Private Const c_FIXED_VALUE As String = "FIXED_VALUE"
    Private Const c_ITEM_LIMIT_KEY As String = "ITEM_LIMIT_KEY"
    Private Const c_USER_USED As String = "USER_USED"
    Private Const c_USER_NO_SET As String = "USER_NO_SET"
    Private Const c_INPUT_DB_COLUMN As String = "INPUT_DB_COLUMN"
    Private Const c_INPUT_DB_RELATION As String = "INPUT_DB_RELATION"
    Private Const c_UPDATE_FLG As String = "UPDATE_FLG"
    Private Const c_TEXT_TYPE As String = "TEXT_TYPE"
    Private Const c_BMS_DATE_TYPE As String = "BMS_DATE_TYPE"

    '入力定義_LIMITLIST定数
    Private Const c_LIMIT_LIST As String = "LIMIT_LIST"
    Private Const c_LIMIT_KEY As String = "LIMIT_KEY"
    Private Const c_LIMIT_TYPE As String = "LIMIT_TYPE"
    Private Const c_LIMIT_DB_GROUP As String = "LIMIT_DB_GROUP"
    Private Const c_LIMIT_DB_COLUMN As String = "LIMIT_DB_COLUMN"
    Private Const c_LIMIT_XML_FILE As String = "LIMIT_XML_FILE"
    Private Const c_LIMIT_XML_KEY As String = "LIMIT_XML_KEY"
    Private Const c_LIMIT_FIXED_VALUE As String = "LIMIT_FIXED_VALUE"

    '入力定義_DB_GROUP
    Private Const c_DB_GROUP As String = "DB_GROUP"
    Private Const c_GROUP_NAME As String = "GROUP_NAME"
    Private Const c_SQL_ID As String = "SQL_ID"
    Private Const c_DB_ENGINE As String = "DB_ENGINE"
    Private Const c_CHAIN_WHERE As String = "CHAIN_WHERE"
    Private Const c_USER_WHERE As String = "USER_WHERE"

    '入力定義_COLUMN_CPOYの定数
    Private Const c_DB_COLUMN_COPY As String = "DB_COLUMN_COPY"
    Private Const c_COPY_FROM As String = "COPY_FROM"
    Private Const c_COPY_TO As String = "COPY_TO"
    Private Const c_TABLE_TYPE As String = "TABLE_TYPE"

    '入力定義_PROC_INFO
    Private Const c_PROC_INFO As String = "PROC_INFO"
    Private Const c_PROC_TYPE As String = "PROC_TYPE"
    Private Const c_COMMIT_TYPE As String = "COMMIT_TYPE"
    Private Const c_FIXED_CHANGE As String = "FIXED_CHANGE"

    '入力定義、対象検索項目範囲定数
    Private Const c_DB_SEARCH As String = "DB_SEARCH"
    Private Const c_CHILD_DB_SEARCH As String = "CHILD_DB_SEARCH"
    Private Const c_SEARCH_DB_COLUMN As String = "SEARCH_DB_COLUMN"

    '入力定義、固定長関連定数
    Private Const c_FIX_BASIC_INFO As String = "FIX_BASIC_INFO"
    Private Const c_RECORD_LENGTH As String = "RECORD_LENGTH"
    Private Const c_FIX_CRLF As String = "FIX_CRLF"
    Private Const c_IDENT_START_BYTE As String = "IDENT_START_BYTE"
    Private Const c_IDENT_BYTE_COUNT As String = "IDENT_BYTE_COUNT"
    Private Const c_RECORD_INFO As String = "FIX_RECORD_INFO"
    Private Const c_RECORD_NAME As String = "RECORD_NAME"
    Private Const c_RECORD_NO As String = "RECORD_NO"
    Private Const c_RECORD_USER_USED As String = "RECORD_USER_USED"
    Private Const c_RECORD_USED_MUST As String = "RECORD_USED_MUST"
    Private Const c_RECORD_IDENT As String = "RECORD_IDENT"
    Private Const c_RECORD_DETAILS As String = "RECORD_DETAILS"
    Private Const c_COLUMN_LENGTH As String = "COLUMN_LENGTH"
    Private Const c_COLUMN_START As String = "COLUMN_START"
    Private Const c_COLUMN_ATTRIBUTE As String = "COLUMN_ATTRIBUTE"
    Private Const c_FEW_LENGTH As String = "FEW_LENGTH"

    '一覧更新対象関連定数
    Private Const c_PARENT_TABLE_UP_DATE As String = "PARENT_TABLE_UP_DATE"
    Private Const c_CHILD_TABLE_UP_DATE As String = "CHILD_TABLE_UP_DATE"
    Private Const c_UP_DATE_COL As String = "UP_DATE_COL"

    '一覧検索関数
    Private Const c_PARENT_SEARCH_CONDITION As String = "PARENT_SEARCH_CONDITION"
    Private Const c_CHILD_SEARCH_CONDITION As String = "CHILD_SEARCH_CONDITION"
    Private Const c_SEARCH_CONDITION As String = "SEARCH_CONDITION"

    '存在関連チェック
    Private Const c_EXISTING_RELATION As String = "EXISTING_RELATION"
    Private Const c_PARENT_EXISTING_RELATION_COL As String = "PARENT_EXISTING_RELATION_COL"
    Private Const c_CHILD_EXISTING_RELATION_COL As String = "CHILD_EXISTING_RELATION_COL"

    '自動計算項目を更新する場合の追加定数
    Private Const c_AUTO_SUM As String = "AUTO_SUM"
    Private Const c_SUM_DB_COLUMN As String = "SUM_DB_COLUMN"
    Private Const c_CAL_DB_COLUMN As String = "CAL_DB_COLUMN"

    '自動採番機能を追加したことに関する定数
    Private Const c_AUTO_TRADENUMBER As String = "AUTO_TRADENUMBER"
    Private Const c_AUTO_TRADENUMBER_SEARCH_COLUMN As String = "AUTO_TRADENUMBER_SEARCH_COLUMN"
    Private Const c_ONLINE_SEARCH_COLUMN As String = "ONLINE_SEARCH_COLUMN"
    Private Const c_USED As String = "USED"
    Private Const c_PARENT_COLUMN_NAME As String = "PARENT_COLUMN_NAME"
    Private Const c_CHILD_COLUMN_NAME As String = "CHILD_COLUMN_NAME"
    Private Const c_CHECK_COUNT As String = "CHECK_COUNT"
    Private Const c_SEARCH_COLUMN As String = "SEARCH_COLUMN"

    Private Const c_USER_CODE_COLUMN_INFO As String = "USER_CODE_COLUMN_INFO"
    Private Const c_CODE_COLUMN As String = "CODE_COLUMN"
    Private Const c_GLN_COLUMN As String = "GLN_COLUMN"


    Private Const ExceptionMessage As String = "入力定義ファイル処理"


    '定数.変数定義
    ''' <summary>入力XML定義ファイル変数</summary>
    Private Xmlds As DataSet
    ''' <summary>入力定義XMLのファイルパス</summary>
    Private strFilePath As String

    ''' <summary>
    ''' 実行環境の入力定義XMLファイルパスを設定する
    ''' </summary>
    ''' <param name="paraFilePath">実行環境の入力定義ファイルパス</param>
    Public Sub New(ByVal paraFilePath As String)
        ' Only the path is recorded here; the file is neither checked nor read, so Xmlds stays
        ' Nothing until initInputXml succeeds or MyDs is assigned. The same path is later the
        ' write target of setSave and SetXmlSave, so saving always overwrites the file that was
        ' loaded.
        strFilePath = paraFilePath
    End Sub

    ''' <summary>
    ''' 入力制限定義ファイルのDataSetを設定する
    ''' </summary>
    Public Property MyDs() As DataSet
        Get
            ' Returns the live DataSet rather than a copy, so a caller that edits its tables
            ' changes what every accessor here sees and what the next save writes.
            Return Xmlds
        End Get
        Set(ByVal Value As DataSet)
            ' Replacing the DataSet lets definitions be supplied without reading the file; all
            ' later reads and saves use this instance, and saves still go to the path given to the
            ' constructor.
            Xmlds = Value
        End Set
    End Property

    ''' <summary>
    ''' 入力制限定義ファイルのDataSetを作成する
    ''' </summary>
    ''' <returns>False:入力制限定義ファイルが存在しない,True:成功</returns>
    Public Function initInputXml() As Boolean
        Try
            ' A missing file yields False instead of an exception and leaves any earlier DataSet
            ' in place, which is Nothing on first use, so callers must check the result before
            ' using the getters.
            If System.IO.File.Exists(strFilePath) = False Then
                Return False
            End If
            ' A fresh DataSet is built on each successful call, discarding unsaved edits from an
            ' earlier load. ReadXml without a schema infers the tables from the element structure
            ' and makes the inferred columns strings, which is why the filters below compare
            ' quoted text such as CSV_NO='007'.
            Xmlds = New DataSet
            Xmlds.ReadXml(strFilePath)
            Return True
        Catch ex As Exception
            ' Any read failure, such as malformed XML or an unreadable file, reaches the caller as
            ' IT2InOutSystemException with the original exception inside.
            Throw New IT2InOutSystemException(ex, "入力定義ファイル初期読込み失敗")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義DB_COLUMN_COPY関連
    ''' </summary>
    ''' <param name="DrAry">I2.入力定義DB_COLUMN_COPY.CSV要素DataRow配列</param>
    ''' <remarks>親,子テーブル全てのコピー要素を取得する</remarks>
    Public Function getDBColumnCopyList(ByRef DrAry As DataRow(), Optional ByVal ParentFlg As Integer = 0) As Boolean
        Try
            ' DB_COLUMN_COPY is optional; when it is absent the out array is set to Nothing and
            ' False is returned, so callers must test the result before iterating.
            If Xmlds.Tables.Contains(c_DB_COLUMN_COPY) = False Then
                DrAry = Nothing
                Return False
            End If

            'DB_COLUMN_MAPPING関連
            Select Case ParentFlg
                Case 0
                    DrAry = Xmlds.Tables(c_DB_COLUMN_COPY).Select("TABLE_TYPE <> '1'")
                Case 1
                    DrAry = Xmlds.Tables(c_DB_COLUMN_COPY).Select("TABLE_TYPE = '1'")
                Case Else
                    DrAry = Xmlds.Tables(c_DB_COLUMN_COPY).Select()
            End Select

            If IsNothing(DrAry) = True Then
                Throw New IT2InOutException("入力定義ファイル処理DBコピー情報取得失敗")
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_COLUMN_COPY")
        End Try
    End Function

    Public Function getDBColumnCopyFrom(ByRef Dr As DataRow) As String
        Try
            ' Reads COPY_FROM from a row returned by getDBColumnCopyList; ToString turns a DBNull
            ' value into an empty string instead of throwing, while a row without that column
            ' throws and the exception is wrapped.
            Return Dr(c_COPY_FROM).ToString
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：COPY_FROM")
        End Try
    End Function

    Public Function getDBColumnCopyTo(ByRef Dr As DataRow) As String
        Try
            ' Same conversion as getDBColumnCopyFrom, applied to COPY_TO, so a DBNull destination
            ' comes back as an empty string.
            Return Dr(c_COPY_TO).ToString
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：COPY_TO")
        End Try
    End Function


    ''' <summary>
    ''' I2.入力定義TABLE_INFO>PARENT_TABLE
    ''' </summary>
    ''' <returns>I2.入力定義DB_MAPPINGのDB_COLUMN</returns>
    ''' <remarks>親テーブル名を取得する</remarks>
    Public Function getParentTable() As String
        Try
            ' TABLE_INFO is treated as single-row: only Rows(0) is read and any further rows are
            ' ignored. The Object value is converted implicitly to String, so a DBNull attribute,
            ' an absent column, an empty table or a missing TABLE_INFO table throws and is
            ' wrapped.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
            Item(c_TABLE_NAME)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_TABLE")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>CHAIN_KEY
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>CHAIN_KEY</returns>
    Public Function getParentKey() As String
        Try
            ' Same single-row read as getParentTable, here of KEY_COLUMN, with the same failure
            ' rules.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
            Item(c_KEY_COLUMN)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_KEY_COLUMN")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>PARENT_DB_ENGINE
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>PARENT_DB_ENGINE</returns>
    Public Function getParentDBEngine() As String
        Try
            ' Reads USE_DB_ENGINE from the first TABLE_INFO row; there is no default, so a
            ' definition without it fails with a wrapped exception.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
            Item(c_USE_DB_ENGINE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_DB_ENGINE")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>CHILD_TABLE
    ''' </summary>
    Public Function getChildTable() As String
        Try
            ' Unlike the parent getters, a TABLE_INFO without a CHILD_TABLE_NAME column returns an
            ' empty string, so an empty result marks a definition without that attribute; a column
            ' that exists but is DBNull on the first row still throws.
            If Xmlds.Tables(c_TABLE_INFO).Columns.Contains(c_CHILD_TABLE_NAME) = False Then
                Return ""
            End If
            Dim strTable As String = Xmlds.Tables(c_TABLE_INFO).Rows(0). _
                Item(c_CHILD_TABLE_NAME)
            Return strTable
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_TABLE")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>CHILD_KEY
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>CHILD_KEY</returns>
    Public Function getChildKey() As String
        Try
            ' There is no column check here, so a definition without CHILD_TABLE_KEY throws; it
            ' only succeeds where the child attributes are present, which getChildTable returning
            ' a non-empty name does not by itself guarantee.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
           Item(c_CHILD_TABLE_KEY)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_KEY_COLUMN")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>CHILD_DB_ENGINE
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>CHILD_DB_ENGINE</returns>
    Public Function getChildDBEngine() As String
        Try
            ' Reads CHILD_DB_ENGINE with the same lack of a column check as getChildKey.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
           Item(c_CHILD_DB_ENGINE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_DB_ENGINE")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>PARENT_SEQ_NO_COLUMN
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>PARENT_SEQ_NO_COLUMN</returns>
    Public Function getParentSEQCol() As String
        Try
            ' Starts empty so that a definition without the PARENT_SEQNO_COL column yields an
            ' empty string instead of an error.
            Dim strParentSeqCol As String = String.Empty
            '>PARENT_SEQNO_COL ｶﾗﾑがあるかをｾｯﾄする
            If Xmlds.Tables(c_TABLE_INFO).Columns.Contains(c_PARENT_SEQNO_COL) Then
                strParentSeqCol = Xmlds.Tables(c_TABLE_INFO).Rows(0).Item(c_PARENT_SEQNO_COL)
            End If
            Return strParentSeqCol
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_SEQ_NO_COLMUN")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>CHILD_SEQ_NO_COLUMN
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>CHILD_SEQ_NO_COLUMN</returns>
    Public Function getChildSEQcol() As String
        Try
            ' CHILD_SEQNO_COL has no such fallback; an absent column or a DBNull value throws and
            ' is wrapped.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
                    Item(c_CHILD_SEQNO_COL)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_SEQ_NO_COLMUN")
        End Try
    End Function

    ''' <summary>
    ''' I2.入力定義TABLE_INFO>CHILD_SEQ_NO_COLUMN
    ''' </summary>
    ''' <returns>I2.入力定義TABLE_INFO>CHILD_SEQ_NO_COLUMN</returns>
    Public Function getChildSEQChildCol() As String
        Try
            ' Reads CHILD_SEQNO_CHILD_COL, a different attribute from the one getChildSEQcol
            ' reads, and uses the same CHILD_SEQ_NO_COLMUN label in its error, so the label alone
            ' does not tell the two failures apart.
            Return Xmlds.Tables(c_TABLE_INFO).Rows(0). _
                    Item(c_CHILD_SEQNO_CHILD_COL)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_SEQ_NO_COLMUN")
        End Try
    End Function

    ''' <summary>
    ''' TABLE_INFO."PARENT_TABLE_ADD_DATE"要素ADD_DATE_COL属性を配列リストに設定する
    ''' </summary>
    ''' <param name="AryList">結果リスト</param>
    ''' <returns>True:XML存在,False:XMLなし,取得数0</returns>
    Public Function getParentTableAddDate(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            ' The list is replaced before the table check, so the caller always gets a list that
            ' is not Nothing: empty with False when the table is absent, and possibly empty with
            ' True when the table exists but has no rows.
            AryList = New ArrayList
            If Xmlds.Tables.Contains(c_PARENT_TABLE_ADD_DATE) = False Then
                Return False
            End If
            ' Values are added in table row order as raw objects, one per PARENT_TABLE_ADD_DATE
            ' row; a DBNull ADD_DATE_COL is added as DBNull rather than skipped.
            For Each drRow In Xmlds.Tables(c_PARENT_TABLE_ADD_DATE).Rows
                AryList.Add(drRow(c_ADD_DATE_COL))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_TABLE_ADD_DATE")
        End Try
    End Function

    ''' <summary>
    ''' TABLE_INFO."CHILD_TABLE_ADD_DATE"要素ADD_DATE_COL属性を配列リストに設定する
    ''' </summary>
    ''' <param name="AryList">結果リスト</param>
    ''' <returns>True:XML存在,False:XMLなし,取得数0</returns>
    Public Function getChildTableAddDate(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            ' Same contract as getParentTableAddDate for CHILD_TABLE_ADD_DATE: a new list first,
            ' then False when the table is absent.
            AryList = New ArrayList
            If Xmlds.Tables.Contains(c_CHILD_TABLE_ADD_DATE) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_CHILD_TABLE_ADD_DATE).Rows
                AryList.Add(drRow(c_ADD_DATE_COL))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_TABLE_ADD_DATE")
        End Try
    End Function

    ''' <summary>
    ''' TABLE_INFO."RELATION"要素ADD_DATE_COL属性を配列リストに設定する
    ''' </summary>
    ''' <param name="paraParentRelation">外部キー配列</param>
    ''' <param name="paraChildRelation">関連付キーHashTable(Key:RELATION,値:CHILD_RELATION)</param>
    ''' <returns>True:XML存在,False:XMLなし,取得数0</returns>
    Public Function getRelation(ByRef paraParentRelation As ArrayList, ByRef paraChildRelation As Hashtable) As Boolean
        Dim drRow As DataRow
        Try
            Dim drAry As DataRow()
            ' Both outputs are recreated before the check, so they are empty rather than Nothing
            ' when PARENT_RELATION is absent.
            paraParentRelation = New ArrayList
            paraChildRelation = New Hashtable
            If Xmlds.Tables.Contains(c_PARENT_RELATION) = False Then
                Return False
            End If
            drAry = Xmlds.Tables(c_PARENT_RELATION).Select()
            For Each drRow In drAry
                ' Each row feeds both outputs: the list keeps PARENT_RELATION_COL in row order and
                ' the Hashtable maps that same value to CHILD_RELATION_COL, so a row with ORDER_NO
                ' and LINE_ORDER_NO adds ORDER_NO to the list and the pair ORDER_NO to
                ' LINE_ORDER_NO to the table.
                paraParentRelation.Add(drRow(c_PARENT_RELATION_COL))
                ' Hashtable.Add throws on a key already present, so two rows with the same
                ' PARENT_RELATION_COL make the whole call fail with a wrapped exception.
                paraChildRelation.Add(drRow(c_PARENT_RELATION_COL), drRow(c_CHILD_RELATION_COL))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RELATION")
        End Try
    End Function

    ''' <summary>
    ''' CSV_INFO.CSV_TITLE取得
    ''' </summary>
    ''' <returns>1：条件設定ヘッダ付き,0：条件設定ヘッダ無し</returns>
    Public Function getCsvInfoTitle() As Integer
        Dim intNo As Integer
        Try
            ' Every failure, including a missing CSV_INFO table, a missing CSV_TITLE attribute or
            ' a non-numeric value, is swallowed and read as 0, so a definition without the
            ' attribute behaves like one with CSV_TITLE 0.
            intNo = Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_TITLE)
        Catch ex As Exception
            intNo = 0
        End Try
        Return intNo
    End Function

    ''' <summary>
    ''' CSV_INFO.CSV_CRLF取得 
    ''' </summary>
    ''' <returns>CRLF：1行1トランザクション，無し:1行1レコード</returns>
    Public Function getCsvInfoCRLF() As String
        Dim strCrLf As String
        Try
            ' Falls back to the literal "CRLF" on any failure, so an absent attribute means the
            ' same as CSV_CRLF="CRLF".
            strCrLf = Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_CRLF)
        Catch ex As Exception
            strCrLf = "CRLF"
        End Try
        Return strCrLf
    End Function

    ''' <summary>
    ''' CSV_INFO.CSV_SPRIT取得
    ''' </summary>
    ''' <returns>レコードのデータの分割文字列</returns>
    Public Function getCsvInfoSplit() As String
        Dim strSplitChar As String
        Try
            ' Falls back to a comma when CSV_INFO or CSV_SPLIT cannot be read; a value that is
            ' present is used exactly as stored.
            strSplitChar = Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_SPLIT)
        Catch ex As Exception
            strSplitChar = ","
        End Try
        Return strSplitChar
    End Function

    ''' <summary>
    ''' CSV_INFO.CSV_LENGTH取得 
    ''' </summary>
    Public Function getCsvInfoLength() As Integer
        Dim strLength As String
        Try
            ' Unlike the other CSV_INFO getters there is no default: the text is converted
            ' implicitly to Integer on return, and a missing or non-numeric CSV_LENGTH throws and
            ' is wrapped.
            strLength = Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_LENGTH)
            Return strLength
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CSV_LENGTH")
        End Try
    End Function

    ''' <summary>
    ''' CSV_LENGTH書き換え
    ''' </summary>
    Public Sub setCsvInfoLength()
        Try
            ' CSV_LENGTH is recomputed as the number of INPUT_COLUMN rows with INPUT_TYPE '0' and
            ' USER_USED '1'; three such rows store 3. The change is committed with AcceptChanges
            ' but reaches the file only when a save follows.
            Xmlds.Tables(c_CSV_INFO).Rows(0)(c_CSV_LENGTH) = getUserUsedCsvNo.Count
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_CSV_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' INPUT_COLUMN.項目名を指定してDataRowを取得する
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <param name="intCSVNo">CSV_NO項目の値</param>
    ''' <returns>取得DataRow</returns>
    Public Function getColumnDataRow(ByRef paraDr As DataRow, ByVal intCSVNo As Integer) As Boolean
        Dim drRowAry As DataRow()
        Try
            Dim csvNoList As New ArrayList
            ' CSV_NO values are held as three-digit zero-padded text, the form setCsvNo writes, so
            ' the number is padded before matching: 7 becomes '007', and a row stored as '7' would
            ' not be found.
            drRowAry = Xmlds.Tables(c_INPUT_COLUMN).Select("CSV_NO='" & Format(intCSVNo, "000") & "'")
            If IsNothing(drRowAry) Then
                Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            End If
            ' No matching row returns False and leaves paraDr as it was, so a reused variable may
            ' still hold a previous row.
            If drRowAry.Length = 0 Then
                Return False
            End If
            ' When several rows share the number, the first in table order is returned.
            paraDr = drRowAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CSV_NO")
        End Try
    End Function
    ''' <summary>
    ''' INPUT_COLUMN.CSV名を指定してDataRowを取得する
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <param name="strItemName">項目名</param>
    ''' <returns>取得DataRow</returns>
    Public Function getColumnDataRow(ByRef paraDr As DataRow, ByVal strItemName As String) As Boolean
        Dim drRowAry As DataRow()
        Try
            Dim csvNoList As New ArrayList
            ' The item name is placed between single quotes in the filter, so a name containing a
            ' quote makes the expression invalid and the resulting exception is wrapped; as in the
            ' CSV_NO overload, only the first match is returned.
            drRowAry = Xmlds.Tables(c_INPUT_COLUMN).Select("ITEM_NAME='" & strItemName & "'")
            If IsNothing(drRowAry) Then
                Throw New IT2InOutException("入力定義ファイル処理CSV_NO関連取得失敗")
            End If
            If drRowAry.Length = 0 Then
                Return False
            End If
            paraDr = drRowAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_MAPPING_INFO_DATAROW")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.DB_COLUMNが"IF_OUTPUT_DATA.T_RECV".DB_COLUMN属性値と対応する要素のDataRow配列を返す
    ''' </summary>
    ''' <param name="paraDr">DataRow配列</param>
    ''' <param name="tableType">Table属性値域(99:全項目取得 0:親テーブル項目取得 1:子テーブル項目取得)</param>
    ''' <returns>取得DataRow配列/無し 取得DataRowCount=0</returns>
    Public Function getColumnDataRowArray(ByRef paraDr As DataRow(), Optional ByVal tableType As Integer = 99) As Boolean
        Try
            ' tableType selects on INPUT_DB_RELATION: 0 returns rows marked '0', 1 rows marked
            ' '1', and any other value, including the default 99, returns every INPUT_COLUMN row.
            ' All three are sorted by CSV_NO as text, which matches numeric order while every
            ' number is padded to three digits, e.g. '009' before '010'.
            Select Case tableType
                Case 0
                    paraDr = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_DB_RELATION='0'", c_CSV_NO)
                Case 1
                    paraDr = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_DB_RELATION='1'", c_CSV_NO)
                Case Else
                    paraDr = Xmlds.Tables(c_INPUT_COLUMN).Select("", c_CSV_NO)
            End Select
            ' The result is always True; an empty array, not False, signals that nothing matched.
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_MAPPING_INFO_DATAROWARRAY")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.ITEM_MUST="1"のCSV_ENOをArrayListに入れて返す
    ''' </summary>
    ''' <returns>ITEM_MUST="1"のCSV_NO</returns>
    Public Function getMustCsvNo() As ArrayList
        Dim rtnAryList As New ArrayList
        Try
            Dim DrAry As DataRow()
            ' Only rows with INPUT_TYPE '0' and ITEM_MUST '1' count, and no sort is requested, so
            ' numbers come back in table order. Each CSV_NO passes through CInt, so '012' yields
            ' 12 and a non-numeric value throws.
            DrAry = Xmlds.Tables(c_INPUT_COLUMN).Select("ITEM_MUST= '1' AND INPUT_TYPE='0'")
            If IsNothing(DrAry) Then
                Return Nothing
            End If
            For intI As Integer = 0 To DrAry.Length - 1
                rtnAryList.Add(CInt(DrAry(intI)(c_CSV_NO)))
            Next
            Return rtnAryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_MUST")
        End Try
    End Function


    ''' <summary>
    ''' INPUT_COLUMN.ITEM_LIMIT有のCSV_ENOをArrayListに入れて返す
    ''' </summary>
    ''' <returns>ITEM_LIMIT有のCSV_NO</returns>
    Public Function getLimitCsvNo() As ArrayList
        Dim rtnAryList As New ArrayList
        Try
            Dim DrAry As DataRow()
            ' Rows with INPUT_TYPE '0' and an ITEM_LIMIT_KEY that differs from the empty string
            ' are collected in table order, each CSV_NO converted with CInt.
            DrAry = Xmlds.Tables(c_INPUT_COLUMN).Select("ITEM_LIMIT_KEY <> '' AND INPUT_TYPE='0'")
            If IsNothing(DrAry) Then
                Return Nothing
            End If
            For intI As Integer = 0 To DrAry.Length - 1
                rtnAryList.Add(CInt(DrAry(intI)(c_CSV_NO)))
            Next
            Return rtnAryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_LIMIT")
        End Try
    End Function


    ''' <summary>
    ''' INPUT_COLUMN.USER_USED="1" AND INPUT_TYPE = 0 のCSV_NOをArrayListに入れて返す
    ''' </summary>
    ''' <returns>USER_USED="1"のCSV_NO</returns>
    Public Function getUserUsedCsvNo() As ArrayList
        Dim rtnAryList As New ArrayList
        Try
            Dim DrAry As DataRow()
            ' Sorted by CSV_NO, so the numbers ascend; setCsvInfoLength stores this list's Count,
            ' which is why the saved CSV_LENGTH follows the USER_USED flags.
            DrAry = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_TYPE='0' AND USER_USED = '1'", c_CSV_NO)
            If IsNothing(DrAry) Then
                Return Nothing
            End If
            For intI As Integer = 0 To DrAry.Length - 1
                rtnAryList.Add(CInt(DrAry(intI)(c_CSV_NO)))
            Next
            Return rtnAryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：USED_CSV_NO")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.USER_NO_SET <> "1" AND INPUT_TYPE = 0 のCSV_NOをArrayListに入れて返す
    ''' </summary>
    ''' <returns>USER_NO_SET<>"1"のCSV_NO</returns>
    Public Function getUserSetCsvNo() As ArrayList
        Dim rtnAryList As New ArrayList
        Try
            Dim DrAry As DataRow()
            ' Rows with INPUT_TYPE '0' whose USER_NO_SET text is not '1' are returned sorted by
            ' CSV_NO; this test is independent of USER_USED, so a column can appear here and be
            ' absent from getUserUsedCsvNo.
            DrAry = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_TYPE='0' AND USER_NO_SET <> '1'", c_CSV_NO)
            If IsNothing(DrAry) Then
                Return Nothing
            End If
            For intI As Integer = 0 To DrAry.Length - 1
                rtnAryList.Add(CInt(DrAry(intI)(c_CSV_NO)))
            Next
            Return rtnAryList
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CAN_USE_CSV_NO")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.INPUT_TYPEを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>INPUT_TYPE  0:トランザクション，1:終了レコード，3:ファイルコントロール</returns>
    Public Function getInputType(ByRef paraDr As DataRow) As Integer
        Try
            ' INPUT_TYPE goes through CInt with no default, so a DBNull or non-numeric value
            ' throws and is wrapped.
            Return CInt(paraDr(c_INPUT_TYPE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：INPUT_TYPE")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.CSV_NO属性を返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>CSV_NO</returns>
    Public Function getCSVno(ByRef paraDr As DataRow) As Integer
        Try
            ' Converts the padded text back to a number, e.g. '007' gives 7, the inverse of the
            ' formatting done by setCsvNo and the CSV_NO lookups.
            Return CInt(paraDr(c_CSV_NO))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CSV_NO")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMDr.ITEM_NAMEを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>ITEM_NAME</returns>
    Public Function getItemName(ByRef paraDr As DataRow) As String
        Try
            ' CStr of a DBNull throws, so every INPUT_COLUMN row passed here needs an ITEM_NAME.
            Return CStr(paraDr(c_ITEM_NAME))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_NAME")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.ITEM_ATTRIBUTEを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>ITEM_TYPE</returns>
    Public Function getItemAttribute(ByRef paraDr As DataRow) As Integer
        Try
            ' An absent column, a DBNull and an empty string all map to 0, the same three-step
            ' default used by the other optional INPUT_COLUMN getters below; only a present value
            ' that is not numeric throws.
            If paraDr.Table.Columns.Contains(c_ITEM_ATTRIBUTE) = False Then
                Return 0
            End If
            If IsDBNull(paraDr(c_ITEM_ATTRIBUTE)) = True Then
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
    ''' INPUT_COLUMN.ITEM_MAX_LENGTHを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>ITEM_MaxLength</returns>
    Public Function getItemMaxLength(ByRef paraDr As DataRow) As Integer
        Try
            ' The default here is 2000 instead of 0, applied in the same three cases; a stored
            ' '40' returns 40.
            If paraDr.Table.Columns.Contains(c_ITEM_MAX_LENGTH) = False Then
                Return 2000
            End If
            If IsDBNull(paraDr(c_ITEM_MAX_LENGTH)) = True Then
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
    ''' INPUT_COLUMN.ITEM_MUSTを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>ITEM_MUST</returns>
    Public Function getItemMust(ByRef paraDr As DataRow) As Integer
        Try
            ' An absent ITEM_MUST reads as 0. Because CInt is used, a value such as '01' reads as
            ' 1 here, whereas getMustCsvNo matches only the exact text '1'.
            If paraDr.Table.Columns.Contains(c_ITEM_MUST) = False Then
                Return 0
            End If
            If IsDBNull(paraDr(c_ITEM_MUST)) = True Then
                Return 0
            End If
            If paraDr(c_ITEM_MUST) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr(c_ITEM_MUST))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_MUST")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.FIXED_VALUEを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>FIXED_VALUE</returns>
    Public Function getFixedValue(ByRef paraDr As DataRow) As String
        Try
            ' An empty string is the default for an absent, DBNull or empty FIXED_VALUE, so an
            ' unset fixed value and one set to an empty string look the same to callers.
            If paraDr.Table.Columns.Contains(c_FIXED_VALUE) = False Then
                Return ""
            End If
            If IsDBNull(paraDr(c_FIXED_VALUE)) = True Then
                Return ""
            End If
            If paraDr(c_FIXED_VALUE) = String.Empty Then
                Return ""
            End If
            Return CStr(paraDr(c_FIXED_VALUE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_VALUE")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.ITEM_LIMIT_KEYを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>ITEM_LIMIT_KEY</returns>
    Public Function getItemLimitKey(ByRef paraDr As DataRow) As String
        Try
            ' Same empty-string default for ITEM_LIMIT_KEY; the key is returned as stored, with no
            ' check that any LIMIT_LIST row carries it.
            If paraDr.Table.Columns.Contains(c_ITEM_LIMIT_KEY) = False Then
                Return ""
            End If
            If IsDBNull(paraDr(c_ITEM_LIMIT_KEY)) = True Then
                Return ""
            End If
            If paraDr(c_ITEM_LIMIT_KEY) = String.Empty Then
                Return ""
            End If
            Return CStr(paraDr(c_ITEM_LIMIT_KEY))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_LIMIT_KEY")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.USER_USEDを返す
    ''' </summary>
    ''' <history>
    ''' 2009/05/07 カスタマイズにより利用者の取込項目利用項目制御が発生するので定義追加
    ''' </history>
    ''' <remarks>INPUT_COLUMN.USER_USED</remarks>
    Public Function getUserUsed(ByRef paraDr As DataRow) As Integer
        Try
            ' Defaults to 0 in the same three cases; setUserUsed writes this column, so a value
            ' read here reflects in-memory changes made since the load.
            If paraDr.Table.Columns.Contains(c_USER_USED) = False Then
                Return 0
            End If
            If IsDBNull(paraDr(c_USER_USED)) = True Then
                Return 0
            End If
            If paraDr(c_USER_USED) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr(c_USER_USED))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_USER_USED")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.USER_NO_SETを返す
    ''' </summary>
    ''' <history>
    ''' 2009/05/07 カスタマイズにより利用者の取込項目利用項目制御が発生しますので定義追加
    ''' </history>
    ''' <remarks>INPUT_COLUMN.USER_NO_SET</remarks>
    Public Function getUserNoSet(ByRef paraDr As DataRow) As Integer
        Try
            ' Defaults to 0 in the same three cases; getUserSetCsvNo leaves out a row only when
            ' this attribute's text is exactly '1'.
            If paraDr.Table.Columns.Contains(c_USER_NO_SET) = False Then
                Return 0
            End If
            If IsDBNull(paraDr(c_USER_NO_SET)) = True Then
                Return 0
            End If
            If paraDr(c_USER_NO_SET) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr(c_USER_NO_SET))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：ITEM_CAN_USE")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.INPUT_DB_COLUMNを返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    Public Function getInputDBColumn(ByRef paraDr As DataRow) As String
        Try
            ' Empty-string default; getItemNameFromDBColumn performs the reverse lookup from this
            ' value to ITEM_NAME.
            If paraDr.Table.Columns.Contains(c_INPUT_DB_COLUMN) = False Then
                Return ""
            End If
            If IsDBNull(paraDr(c_INPUT_DB_COLUMN)) = True Then
                Return ""
            End If
            If paraDr(c_INPUT_DB_COLUMN) = String.Empty Then
                Return ""
            End If
            Return CStr(paraDr(c_INPUT_DB_COLUMN))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：INPUT_DB_COLUMN")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_COLUMN.INPUT_DB_RELATION属性を返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>INT_DB_RELATION</returns>
    ''' <remarks>INPUT_COLUMN.INPUT_DB_RELATION</remarks>
    Public Function getInputDBRelation(ByRef paraDr As DataRow) As Integer
        Try
            ' A row without the attribute reads as 0 here, although getColumnDataRowArray with
            ' tableType 0 selects only rows that store the text '0'.
            If paraDr.Table.Columns.Contains(c_INPUT_DB_RELATION) = False Then
                Return 0
            End If
            If IsDBNull(paraDr(c_INPUT_DB_RELATION)) = True Then
                Return 0
            End If
            If paraDr(c_INPUT_DB_RELATION) = String.Empty Then
                Return 0
            End If
            Return CInt(paraDr(c_INPUT_DB_RELATION))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：INPUT_DB_RELATION")
        End Try
    End Function

    ''' <summary>
    ''' INPPUT_CODUMN.UPDATE_FLG属性を返す
    ''' </summary>
    ''' <param name="paraDr">INPPUT_CODUMN.DataRow</param>
    ''' <returns>UPDATE_FLG(True/False)</returns>
    Public Function getUpDateFlg(ByRef paraDr As DataRow) As Boolean
        Try
            ' Without the column the flag is False; otherwise only the text TRUE in any letter
            ' case gives True, so 'true' counts while '1' or a DBNull, whose ToString is empty,
            ' gives False.
            If paraDr.Table.Columns.Contains(c_UPDATE_FLG) = False Then
                Return False
            End If
            If paraDr(c_UPDATE_FLG).ToString.ToUpper = "TRUE" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：UPDATE_FLG")
        End Try
    End Function

    ''' <summary>
    ''' 利用者利用フラグを設定する
    ''' </summary>
    ''' <param name="tmpdr">対象項目DataRow</param>
    ''' <param name="UsedFlg">利用フラグ</param>
    ''' <remarks>FILE_CONTROL定義の終了レコードの場合はUSER_USEDを使用しない。</remarks>
    Public Sub setUserUsed(ByRef tmpdr As DataRow, ByVal UsedFlg As Integer)
        Try
            ' The new value replaces USER_USED in memory, and AcceptChanges commits every pending
            ' change in the DataSet, not just this row; the file changes only on a later save,
            ' where SetXmlSave also recomputes CSV_LENGTH from these flags.
            tmpdr(c_USER_USED) = UsedFlg
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_ITEM_USER_USE")
        End Try
    End Sub

    ''' <summary>
    ''' CSVNoを設定する
    ''' </summary>
    ''' <param name="tmpdr">対象項目DataRow</param>
    ''' <param name="CsvNo">CSVNo</param>
    Public Sub setCsvNo(ByRef tmpdr As DataRow, ByVal CsvNo As Integer)
        Try
            ' The number is stored zero-padded to three digits, e.g. 12 as '012', the form the
            ' CSV_NO filters and sorts rely on; values up to 999 keep text order equal to numeric
            ' order.
            tmpdr(c_CSV_NO) = Format(CsvNo, "000")
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_CSV_NO")
        End Try
    End Sub

    ''' <summary>
    ''' TEXT_TYPE属性を返す
    ''' </summary>
    ''' <param name="paraDr">INPUT_COLUMN.DataRow</param>
    ''' <returns>TEXT_TYPE</returns>
    Public Function getTextType(ByRef paraDr As DataRow) As String
        Try
            ' Same empty-string default for TEXT_TYPE in the three cases.
            If paraDr.Table.Columns.Contains(c_TEXT_TYPE) = False Then
                Return ""
            End If
            If IsDBNull(paraDr(c_TEXT_TYPE)) = True Then
                Return ""
            End If
            If paraDr(c_TEXT_TYPE) = String.Empty Then
                Return ""
            End If
            Return CStr(paraDr(c_TEXT_TYPE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：TEXT_TYPE")
        End Try
    End Function

    ''' <summary>
    ''' 指定されたDBカラムの項目名を返す
    ''' </summary>
    ''' <param name="strDBCol">DBカラム名</param>
    ''' <returns>項目名</returns>
    Public Function getItemNameFromDBColumn(ByVal strDBCol As String) As String
        Try
            Dim drAry As DataRow()
            ' The column name is placed in quotes in the filter; an unknown name yields an empty
            ' string, and with several matches the first row's ITEM_NAME is read through
            ' getItemName, so a DBNull name throws.
            drAry = Xmlds.Tables(c_INPUT_COLUMN).Select("INPUT_DB_COLUMN = '" & strDBCol & "'")
            If IsNothing(drAry) OrElse drAry.Length = 0 Then
                Return String.Empty
            End If
            Return getItemName(drAry(0))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：getItemNameFromDBColumn")
        End Try
    End Function

    ''' <summary>
    ''' DB_GOURP配列を返す
    ''' </summary>
    ''' <param name="drAry">DB_GROUPのDatarowArray</param>
    ''' <returns>DB_GROUPのDatarowArray</returns>
    Public Function getLimitDBGroupAry(ByRef drAry As DataRow()) As Boolean
        Try
            ' DB_GROUP is optional; when it is absent False is returned and drAry is left as
            ' passed in, unlike getDBColumnCopyList, which sets its array to Nothing.
            If Not Xmlds.Tables.Contains(c_DB_GROUP) Then
                Return False
            End If
            ' Select with an empty filter returns every row in table order as an array snapshot,
            ' so rows added later do not appear in it.
            drAry = Xmlds.Tables(c_DB_GROUP).Select("")
            If IsNothing(drAry) Then
                Throw New IT2InOutException("入力定義ファイル処理DBグループ情報取得失敗")
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：DB_GOURP")
        End Try
    End Function

    ''' <summary>
    ''' SQL_IDを返す。
    ''' </summary>
    ''' <param name="paraDr">DB_GROUPの1レコードのdatarow</param>
    ''' <returns>SQL_ID</returns>
    Public Function getLimitDBSQLID(ByVal paraDr As DataRow) As String
        Try
            ' The DB_GROUP getters have no default: an absent column throws, and a DBNull fails
            ' the implicit conversion to String; both are wrapped.
            Return paraDr(c_SQL_ID)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_SQL_ID")
        End Try
    End Function

    ''' <summary>
    ''' DB_ENGINEを返す。
    ''' </summary>
    ''' <param name="paraDr">DB_GROUPの1レコードのdatarow</param>
    ''' <returns>DB_ENGINE</returns>
    Public Function getLimitDBEngine(ByVal paraDr As DataRow) As String
        Try
            Return paraDr(c_DB_ENGINE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_ENGINE")
        End Try
    End Function

    ''' <summary>
    ''' GroupNameを返す。
    ''' </summary>
    ''' <param name="paraDr">DB_GROUPの1レコードのdatarow</param>
    ''' <returns>GROUP_NAME</returns>
    Public Function getLimitGroupName(ByVal paraDr As DataRow) As String
        Try
            Return paraDr(c_GROUP_NAME)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_GROUP_NAME")
        End Try
    End Function

    ''' <summary>
    ''' CHAIN_WHERE属性を返す
    ''' </summary>
    ''' <param name="paraDr">DB_GROUPの1レコードのdatarow</param>
    ''' <returns>CHAIN_WHERE属性</returns>
    Public Function getLimitChainWhere(ByVal paraDr As DataRow) As Boolean
        Try
            ' The attribute text is turned into a Boolean by Visual Basic's implicit conversion,
            ' so 'True' and 'False' convert directly; text that cannot convert throws and is
            ' wrapped.
            Return paraDr(c_CHAIN_WHERE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_CHAIN_USE")
        End Try
    End Function

    ''' <summary>
    ''' USER_WHERE属性を返す
    ''' </summary>
    ''' <param name="paraDr">DB_GROUPの1レコードのdatarow</param>
    ''' <returns>USER_WHERE属性</returns>
    Public Function getLimitUserWhere(ByVal paraDr As DataRow) As Boolean
        Try
            Return paraDr(c_USER_WHERE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_USER_USE")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_LIST配列を返す
    ''' </summary>
    ''' <returns>True:XML存在,False:XMLなし,取得数0</returns>
    Public Function getLimitList(ByRef drAry As DataRow()) As Boolean
        Try
            ' LIMIT_LIST follows the same contract as getLimitDBGroupAry: False when absent,
            ' otherwise every row in table order.
            If Not Xmlds.Tables.Contains(c_LIMIT_LIST) Then
                Return False
            End If
            drAry = Xmlds.Tables(c_LIMIT_LIST).Select("")
            If IsNothing(drAry) Then
                Throw New IT2InOutException("入力定義ファイル処理入力制限情報取得に失敗しました")
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_LIST")
        End Try
    End Function


    ''' <summary>
    ''' LIMIT_KEYを返す
    ''' </summary>
    ''' <returns>LIMIT_KEY</returns>
    Public Function getLimitKey(ByVal paraDr As DataRow) As String
        Try
            Return paraDr(c_LIMIT_KEY)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_KEY")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_TYPEを返す。
    ''' </summary>
    ''' <returns>LIMIT_TYPE</returns>
    Public Function getLimitType(ByVal paraDr As DataRow) As Integer
        Try
            ' The LIMIT_TYPE text is converted implicitly to Integer; the getters below call this
            ' first, so a non-numeric type makes them fail as well, with this wrapped exception
            ' wrapped again under their own label.
            Return paraDr(c_LIMIT_TYPE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_TYPE")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_DB_GROUPを返す
    ''' </summary>
    ''' <returns>LIMIT_DB_GROUP</returns>
    Public Function getLimitDBGroup(ByVal paraDr As DataRow) As String
        Try
            ' Only a row of LIMIT_TYPE 1 yields a DB group; for any other type, e.g. 2, the
            ' attribute is not read at all and an empty string comes back, so such rows may lack
            ' the column.
            If getLimitType(paraDr) = 1 Then
                Return paraDr(c_LIMIT_DB_GROUP)
            End If
            Return ""
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_GROUP")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_DB_COLUMN
    ''' </summary>
    ''' <returns>LIMIT_DB_COLUMN</returns>
    Public Function getLimitDBColumn(ByVal paraDr As DataRow) As String
        Try
            ' Uses the same type-1 test as getLimitDBGroup, so for one row the group and the
            ' column are either both read or both empty.
            If getLimitType(paraDr) = 1 Then
                Return paraDr(c_LIMIT_DB_COLUMN)
            End If
            Return ""
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_DB_COLUMN")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_XML_FILE
    ''' </summary>
    ''' <returns>LIMIT_XML_FILE</returns>
    Public Function getLimitXmlFile(ByVal paraDr As DataRow) As String
        Try
            ' Only LIMIT_TYPE 2 reads LIMIT_XML_FILE, and getLimitXmlKey uses the same test for
            ' LIMIT_XML_KEY; rows of type 1 give empty strings here.
            If getLimitType(paraDr) = 2 Then
                Return paraDr(c_LIMIT_XML_FILE)
            End If
            Return ""
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_XML_FILE")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_XML_KEY
    ''' </summary>
    ''' <returns>LIMIT_XML_KEY</returns>
    Public Function getLimitXmlKey(ByVal paraDr As DataRow) As String
        Try
            If getLimitType(paraDr) = 2 Then
                Return paraDr(c_LIMIT_XML_KEY)
            End If
            Return ""
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_XML_KEY")
        End Try
    End Function

    ''' <summary>
    ''' LIMIT_FIXED_VALUE
    ''' </summary>
    ''' <returns>LIMIT_FIXED_VALUE</returns>
    Public Function getLimitFixedValue(ByVal paraDr As DataRow) As String
        Try
            ' No type test is made here: LIMIT_FIXED_VALUE is read for every row, so a row lacking
            ' the column throws whatever its LIMIT_TYPE.
            Return paraDr(c_LIMIT_FIXED_VALUE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：LIMIT_FIXED_VALUE")
        End Try
    End Function

    ''' <summary>INPUT_CONTROL.PROC_TYPEを返す</summary>
    ''' <returns>I2.入力定義PROC_INFO.PROC_TYPE</returns>
    Public Function getProcType() As Integer
        Try
            ' PROC_INFO is read as single-row like TABLE_INFO; the attribute text is converted
            ' implicitly to Integer, with no default.
            Return Xmlds.Tables(c_PROC_INFO).Rows(0). _
           Item(c_PROC_TYPE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PROC_TYPE")
        End Try
    End Function

    ''' <summary>
    ''' INPUT_CONTROL.PROC_TYPEを設定する
    ''' </summary>
    ''' <param name="strValue">設定する値</param>
    Public Sub setProcType(ByVal strValue As String)
        Try
            ' The value is written and setSave then overwrites the definition file at once,
            ' persisting any other unsaved in-memory change too, without the CSV_LENGTH refresh
            ' that SetXmlSave performs.
            Xmlds.Tables(c_PROC_INFO).Rows(0). _
           Item(c_PROC_TYPE) = strValue
            setSave()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：PROC_TYPE")
        End Try
    End Sub

    ''' <summary>
    ''' PROC_INFO.conmmit_typeを返す
    ''' </summary>
    ''' <returns>PROC_INFO.conmmit_type</returns>
    ''' <remarks>1:定義ファイル，0:画面か?</remarks>
    Public Function getCommitType() As Integer
        Try
            ' COMMIT_TYPE from the first PROC_INFO row, converted implicitly to Integer; an absent
            ' attribute or non-numeric text throws.
            Return Xmlds.Tables(c_PROC_INFO).Rows(0). _
            Item(c_COMMIT_TYPE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：COMMIT_TYPE")
        End Try
    End Function

    ''' <summary>
    ''' FIXED_CHANGE属性を返す
    ''' </summary>
    ''' <returns>FIXED_CHANGE属性</returns>
    Public Function getFixedChange() As Boolean
        Try
            ' FIXED_CHANGE is converted to Boolean by the same implicit rules as
            ' getLimitChainWhere.
            Return Xmlds.Tables(c_PROC_INFO).Rows(0). _
            Item(c_FIXED_CHANGE)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_CHANGE")
        End Try
    End Function

    ''' <summary>
    ''' 検索対象のを配列リストに設定する
    ''' </summary>
    ''' <param name="AryLst">結果配列</param>
    ''' <returns>True:XML存在,False:XMLなし,取得数0</returns>
    Public Function getSearchDBColumn(ByRef AryLst As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            ' Optional-list contract: a new list, False without DB_SEARCH, otherwise
            ' SEARCH_DB_COLUMN values in row order.
            AryLst = New ArrayList
            If Xmlds.Tables.Contains(c_DB_SEARCH) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_DB_SEARCH).Rows
                AryLst.Add(drRow(c_SEARCH_DB_COLUMN))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SEARCH_DB_COLUMN")
        End Try
    End Function

    ''' <summary>
    ''' 子SEQ検索対象項目
    ''' </summary>
    ''' <param name="AryLst"> 結果配列</param>
    Public Function getChildSearchDBColumn(ByRef AryLst As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryLst = New ArrayList
            ' CHILD_DB_SEARCH rows use the same SEARCH_DB_COLUMN attribute as DB_SEARCH, and a
            ' failure reports the same label as getSearchDBColumn.
            If Xmlds.Tables.Contains(c_CHILD_DB_SEARCH) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_CHILD_DB_SEARCH).Rows
                AryLst.Add(drRow(c_SEARCH_DB_COLUMN))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SEARCH_DB_COLUMN")
        End Try

    End Function

    ''' <summary>
    ''' 定義ファイル上書き保存
    ''' </summary>
    Public Sub SetXmlSave()
        Try
            ' CSV_LENGTH is refreshed from the USER_USED flags before writing, so the saved count
            ' matches the columns currently marked used. IgnoreSchema writes data only, so the
            ' next ReadXml infers the structure again.
            setCsvInfoLength()
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath, XmlWriteMode.IgnoreSchema)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：UPDATE_XML")
        End Try
    End Sub

    ''' <summary>
    ''' TABLE_INFO."PARENT_TABLE_UP_DATE"要素ADD_UP_COL属性を返す
    ''' </summary>
    Public Function getParentTableUpDate(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryList = New ArrayList
            ' PARENT_TABLE_UP_DATE rows give their UP_DATE_COL values in row order; an absent
            ' table gives an empty list and False.
            If Xmlds.Tables.Contains(c_PARENT_TABLE_UP_DATE) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_PARENT_TABLE_UP_DATE).Rows
                AryList.Add(drRow(c_UP_DATE_COL))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_TABLE_UP_DATE")
        End Try
    End Function

    ''' <summary>
    ''' TABLE_INFO."CHILD_TABLE_UP_DATE"要素ADD_UP_COL属性を返す
    ''' </summary>
    Public Function getChildTableUpDate(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryList = New ArrayList
            If Xmlds.Tables.Contains(c_CHILD_TABLE_UP_DATE) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_CHILD_TABLE_UP_DATE).Rows
                AryList.Add(drRow(c_UP_DATE_COL))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_TABLE_UP_DATE")
        End Try
    End Function


    ''' <summary>
    ''' TABLE_INFO."PARENT_SEARCH_CONDITION"要素SEARCH_CONDITION属性を返す
    ''' </summary>
    Public Function getParentSearchCondition(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryList = New ArrayList
            ' Each PARENT_SEARCH_CONDITION row adds its SEARCH_CONDITION text unchanged and in row
            ' order; an absent table gives an empty list and False.
            If Xmlds.Tables.Contains(c_PARENT_SEARCH_CONDITION) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_PARENT_SEARCH_CONDITION).Rows
                AryList.Add(drRow(c_SEARCH_CONDITION))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：PARENT_SEARCH_CONDITION")
        End Try
    End Function

    ''' <summary>
    ''' TABLE_INFO."CHILD_SEARCH_CONDITION"要素SEARCH_CONDITION属性を返す
    ''' </summary>
    Public Function getChildSearchCondition(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryList = New ArrayList
            If Xmlds.Tables.Contains(c_CHILD_SEARCH_CONDITION) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_CHILD_SEARCH_CONDITION).Rows
                AryList.Add(drRow(c_SEARCH_CONDITION))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：CHILD_SEARCH_CONDITION")
        End Try
    End Function

    ''' <summary>
    ''' AUTO_SUM属性を返す
    ''' </summary>
    ''' <returns>AUTO_SUM属性</returns>
    ''' <remarks>トランザクションの自動計算項目を更新する場合に追加</remarks>
    Public Function getAutoSumCol() As Hashtable
        Dim ht As New Hashtable
        Dim i As Integer
        Try
            ' Returns Nothing, not an empty table, when AUTO_SUM is absent, whereas present rows
            ' that are all blank give an empty Hashtable, so callers must handle both.
            If Xmlds.Tables.Contains(c_AUTO_SUM) = False Then Return Nothing
            Dim DrAry As DataRow() = Xmlds.Tables(c_AUTO_SUM).Select()
            For i = 0 To DrAry.Length - 1
                ' A row counts only when both SUM_DB_COLUMN and CAL_DB_COLUMN are non-blank after
                ' trimming: 'TOTAL' with 'PRICE' adds key TOTAL mapped to PRICE, while a row whose
                ' CAL_DB_COLUMN is spaces is skipped. A DBNull reads as blank through ToString,
                ' and a repeated SUM_DB_COLUMN makes Hashtable.Add throw so the call fails.
                If Not (DrAry(i)(c_SUM_DB_COLUMN).ToString.Trim = String.Empty Or DrAry(i)(c_CAL_DB_COLUMN).ToString.Trim = String.Empty) Then
                    '更新カラムと値を追加する
                    ht.Add(DrAry(i)(c_SUM_DB_COLUMN), DrAry(i)(c_CAL_DB_COLUMN))
                End If
            Next
            Return ht
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：AUTO_SUM")
        End Try
    End Function

    ''' <summary>
    ''' FIXED_BASIC_REC_LENGTHを返す
    ''' </summary>
    ''' <returns>FIXED_BASIC_REC_LENGTH</returns>
    ''' <remarks>固定長定義情報レコード長</remarks>
    Public Function getFixBasicRecordLength() As Integer
        Dim tmp As String
        Try
            ' FIX_BASIC_INFO is single-row; a value that IsNumeric rejects, such as 'abc' or an
            ' empty string, returns 0 instead of throwing, while '120' returns 120.
            tmp = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_RECORD_LENGTH)
            If IsNumeric(tmp) = False Then
                Return 0
            End If
            Return CInt(tmp)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_REC_LENGTH")
        End Try
    End Function

    ''' <summary>
    ''' FIX_BASIC_REC_LENGHTを設定する
    ''' </summary>
    ''' <param name="strValue">FIX_BASIC_REC_LENGTHに設定する値</param>
    Public Sub setFixBasicRecordLength(ByVal strValue As String)
        Try
            ' The text is stored unchecked and only in memory; a later save persists it, and
            ' getFixBasicRecordLength turns a non-numeric value back into 0.
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_RECORD_LENGTH) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_REC_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_BASIC_REC_CRLFを返す
    ''' </summary>
    ''' <returns>FIX_BASIC_REC_CRLF</returns>
    ''' <remarks>固定長定義情報レコードフォーマット</remarks>
    Public Function getFixBasicCrlf() As String
        Try
            ' FIX_CRLF is returned as stored through implicit conversion to String, with no
            ' default when absent.
            Return Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_FIX_CRLF)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_CRLF")
        End Try
    End Function

    ''' <summary>
    ''' FIX_BASIC_REC_CRLFを設定する
    ''' </summary>
    ''' <param name="strValue">FIX_BASIC_REC_CRLFに設定する値</param>
    Public Sub setFixBasicCrlf(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_FIX_CRLF) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_CRLF")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_BASIC_REC_IdentStartByteを返す
    ''' </summary>
    ''' <returns>FIX_BASIC_REC_IdentStartByte</returns>
    ''' <remarks>固定長定義情報レコードフォーマット</remarks>
    Public Function getFixBasicIdentStartByte() As Integer
        Dim tmp As String
        Try
            ' Same numeric-or-0 rule as the record length, applied to IDENT_START_BYTE.
            tmp = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_START_BYTE)
            If IsNumeric(tmp) = False Then
                Return 0
            End If
            Return CInt(tmp)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_IDENT_START")
        End Try
    End Function

    ''' <summary>
    ''' FIX_BASIC_REC_IdentStartByteを設定する
    ''' </summary>
    ''' <param name="strValue">FIX_BASIC_REC_IdentStartByteに設定する値</param>
    Public Sub setFixBasicIdentStartByte(ByVal strValue As String)
        Try
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_START_BYTE) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_IDENT_START")
        End Try
    End Sub


    ''' <summary>
    ''' FIX_BASIC_REC_IdentByteCountを返す
    ''' </summary>
    ''' <returns>FIX_BASIC_REC_IdentByteCount</returns>
    ''' <remarks>固定長定義情報レコードフォーマット</remarks>
    Public Function getFixBasicIdentByte() As Integer
        Dim tmp As String
        Try
            ' Same numeric-or-0 rule, applied to IDENT_BYTE_COUNT.
            tmp = Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_BYTE_COUNT)
            If IsNumeric(tmp) = False Then
                Return 0
            End If
            Return CInt(tmp)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：FIXED_BASIC_IDENT_BYTE")
        End Try
    End Function

    ''' <summary>
    ''' FIX_BASIC_REC_IdentByteCountを設定する
    ''' </summary>
    ''' <param name="strValue">FIX_BASIC_REC_IdentByteCountに設定する値</param>
    Public Sub setFixBasicIdentByte(ByVal strValue)
        Try
            ' strValue is declared without a type, so whatever value is passed is stored into the
            ' row as given.
            Xmlds.Tables(c_FIX_BASIC_INFO).Rows(0).Item(c_IDENT_BYTE_COUNT) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_FIXED_BASIC_IDENT_START")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_INFO
    ''' </summary>
    Public Function getRecordInfoDr(ByRef Dr As DataRow, ByVal strRecordNo As String) As Boolean
        Try
            Dim drAry As DataRow()
            ' RECORD_NO is matched as plain text, so '1' and '01' are different records; no match
            ' returns False with Dr unchanged, and only the first of several matches is returned.
            drAry = Xmlds.Tables(c_RECORD_INFO).Select("RECORD_NO='" & strRecordNo & "' ")
            If IsNothing(drAry) Then
                Return False
            End If
            If drAry.Length = 0 Then
                Return False
            End If
            Dr = drAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_DATAROW")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_INFO
    ''' </summary>
    Public Function getRecordInfoDrAry(ByRef drAry As DataRow()) As Boolean
        Try
            ' All FIX_RECORD_INFO rows are sorted by RECORD_NO as text, and setRecordInfoNo stores
            ' numbers unpadded, so '10' sorts before '2'; an empty table returns False with an
            ' empty array.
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
    ''' FIX_RECORD_INFO."NAME属性を返す
    ''' </summary>
    ''' <returns>FIX_RECORD_INFO."NAME属性</returns>
    Public Function getRecordInfoName(ByVal paraDr As DataRow) As String
        Try
            ' CStr throws on a DBNull RECORD_NAME, and the exception is wrapped.
            Return CStr(paraDr(c_RECORD_NAME))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_NAME")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_INFO_NAME属性を設定する
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <param name="strValue">NAME属性</param>
    Public Sub setRecordInfoName(ByRef paraDr As DataRow, ByVal strValue As String)
        Try
            ' Changes only the in-memory row; it reaches the file when setSave or SetXmlSave runs.
            paraDr(c_RECORD_NAME) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_INFO_NAME")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_INFO_RECORD_NO属性を返す
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <returns>FIX_RECORD_INFO_RECORD_NO属性</returns>
    Public Function getRecordInfoNo(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_NO))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_NO")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_INFO_RECORD_NO属性を設定する
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <param name="intValue">行情報</param>
    Public Sub setRecordInfoNo(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            ' The integer is stored unpadded, e.g. 3 as '3', the form that getRecordInfoDr and the
            ' FIX_RECORD_DETAILS filters look for.
            paraDr(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_INFO_NO")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_INFO_USER_USED属性を返す
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <returns>FIX_RECORD_USER_USED属性</returns>
    Public Function getRecordInfoUserUsed(ByVal paraDr As DataRow) As Integer
        Try
            ' RECORD_USER_USED has no default; CInt throws on a DBNull or non-numeric value.
            Return CInt(paraDr(c_RECORD_USER_USED))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_USER_USED")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_INFO_USER_USED属性を設定する
    ''' </summary>
    ''' <param name="paraDr">取得DataRow</param>
    ''' <param name="intValue">行情報</param>
    Public Function setRecordInfoUserUsed(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            paraDr(c_RECORD_USER_USED) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_USER_USED")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_INFO_USED_MUST属性値を返す
    ''' </summary>
    Public Function getRecordInfoUsedMust(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_USED_MUST))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_USED_MUST")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_USED_MUST属性値を設定する
    ''' </summary>
    ''' <param name="paraDr">->FIX_RECORD_INFO行のDataRow</param>
    ''' <param name="intValue">値</param>
    Public Sub setRecordInfoUsedMust(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            ' The parameter is a String despite its name and is stored as given, with no numeric
            ' check.
            paraDr(c_RECORD_USED_MUST) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_USED_MUST")
        End Try
    End Sub


    ''' <summary>
    ''' FIX_RECORD_INFO_IDENT属性を取得する
    ''' </summary>
    ''' <param name="paraDr">FIX_RECORD_INFO行のDataRow</param>
    ''' <returns>FIX_RECORD_INFO_IDENTにて返す</returns>
    Public Function getRecordInfoIdent(ByVal paraDr As DataRow) As String
        Try
            Return CStr(paraDr(c_RECORD_IDENT))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_IDENT")
        End Try
    End Function

    ''' <summary>
    ''' RECORD_INFO_IDENT属性を設定する
    ''' </summary>
    ''' <param name="paraDr">FIX_RECORD_INFO行のDataRow</param>
    ''' <param name="strValue">設定する値</param>
    Public Sub setRecordInfoIdent(ByRef paraDr As DataRow, ByVal strValue As String)
        Try
            paraDr(c_RECORD_IDENT) = strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_INFO_IDENT")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_INFO_LENGTH属性を取得する
    ''' </summary>
    ''' <param name="paraDr">FIX_RECORD_INFO行のDataRow</param>
    ''' <returns>FIX_RECORD_INFO_LENGTHにて返す</returns>
    Public Function getRecordInfoLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_RECORD_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_INFO_LENGTH")
        End Try
    End Function

    ''' <summary>
    ''' RECORD_INFO_LENGTH属性を設定する
    ''' </summary>
    ''' <param name="paraDr">FIX_RECORD_INFO行のDataRow</param>
    ''' <param name="intValue">設定する値</param>
    Public Sub setRecordInfoLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_RECORD_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：RECORD_INFO_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_DETAILSの指定されたレコードNoを削除する
    ''' </summary>
    ''' <param name="strRecordNo">削除するRECORD_NO</param>
    Public Sub setRecordDetailClear(ByVal strRecordNo As Integer)
        Dim drAry As DataRow()
        Dim dr As DataRow
        Try
            ' Matching rows are fetched first into an array, so removing them from the table while
            ' looping over that array does not disturb the loop; a record number without detail
            ' rows gives an empty array and nothing is removed. The Integer is turned into
            ' unpadded text, e.g. 4 into '4'.
            getRecordDetailDrAry(drAry, strRecordNo)
            For Each dr In drAry
                Xmlds.Tables(c_RECORD_DETAILS).Rows.Remove(dr)
            Next
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：RECORD_DETAIL_CLEAR")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_DETAILSの新規DataRowを作成し返す
    ''' </summary>
    Public Function getRecordDetailNewDr() As DataRow
        Try
            ' NewRow gives a row with the table's columns that is not yet in the table, so it is
            ' invisible to Select and to saving until SetRecordDetailNewDr adds it.
            Return Xmlds.Tables(c_RECORD_DETAILS).NewRow
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_NEW")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_DETAILSの新規DataRowセットする
    ''' </summary>
    Public Sub SetRecordDetailNewDr(ByRef Dr As DataRow)
        Try
            ' Adding the row makes it part of FIX_RECORD_DETAILS; adding the same row twice or a
            ' row from another table throws, and the exception is wrapped.
            Xmlds.Tables(c_RECORD_DETAILS).Rows.Add(Dr)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_NEW")
        End Try
    End Sub

    ''' <summary>
    ''' FIX_RECORD_DETAILS行のDataRow配列を返す
    ''' </summary>
    ''' <param name="DrAry">取得DataRow配列を設定する</param>
    ''' <param name="strRecordNo">取得するレコードNO</param>
    ''' <returns>データItem行のDataRow配列</returns>
    Public Function getRecordDetailDrAry(ByRef DrAry() As DataRow, ByVal strRecordNo As String) As Boolean
        Try
            ' Rows of one record are sorted by COLUMN_START as text; setRecordDetailColumnStart
            ' pads starts to three digits, e.g. 5 as '005', so the order follows the start
            ' position up to 999.
            DrAry = Xmlds.Tables(c_RECORD_DETAILS).Select( _
                    "RECORD_NO='" & strRecordNo & "' ", c_COLUMN_START)
            If IsNothing(DrAry) Then
                Return False
            End If
            ' An empty result returns False, but DrAry still holds the empty array from Select, so
            ' it can be iterated without a Nothing check, as setRecordDetailClear does.
            If DrAry.Length = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_DATAROW_ARRAY")
        End Try
    End Function

    ''' <summary>
    ''' FIX_RECORD_DETAILSのDataRowを返す
    ''' </summary>
    ''' <param name="Dr">取得DataRowを設定する、取得できない場合はNothingを返す</param>
    ''' <param name="intCsvNo">取得するCSVNo</param>
    ''' <returns>True:取得Dataowあり,False:なし</returns>
    Public Function getRecordDetailDr(ByRef Dr As DataRow, ByVal intCsvNo As Integer) As Boolean
        Dim drAry As DataRow()
        Try
            ' CSV_NO is padded as in getColumnDataRow; when several detail rows carry one number,
            ' the row with the lowest COLUMN_START text is returned.
            drAry = Xmlds.Tables(c_RECORD_DETAILS).Select( _
                    "CSV_NO='" & Format(intCsvNo, "000") & "' ", c_COLUMN_START)
            If IsNothing(drAry) Then
                Return False
            End If
            If drAry.Length = 0 Then
                Return False
            End If
            Dr = drAry(0)
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_DATAROW")
        End Try
    End Function

    ''' <summary>
    ''' 項目定義に登録されているCSVNoの一覧を返す
    ''' </summary>
    ''' <param name="AryLst">一覧を足すArrayList</param>
    ''' <returns>True:CSVNo有,False:なし</returns>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As ArrayList) As Boolean
        Dim drAry As DataRow()
        Dim dr As DataRow
        Try
            AryLst = New ArrayList
            ' Every detail row is read in CSV_NO text order, and blank or DBNull CSV_NO values are
            ' skipped before CInt; duplicates are kept, and True is returned even if every row was
            ' skipped and the list is empty.
            drAry = Xmlds.Tables(c_RECORD_DETAILS).Select("", c_CSV_NO)
            If IsNothing(drAry) Then
                Return False
            End If
            If drAry.Length = 0 Then
                Return False
            End If
            For Each dr In drAry
                If Not IsDBNull(dr(c_CSV_NO)) Then
                    If dr(c_CSV_NO) <> "" Then
                        AryLst.Add(CInt(dr(c_CSV_NO)))
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_CSVNO_LIST")
        End Try
    End Function

    ''' <summary>
    ''' 項目定義に登録されている指定したレコードNoのCSVNoの一覧を返す
    ''' </summary>
    ''' <param name="AryLst">一覧を足すArrayList</param>
    ''' <param name="intRecordNo">レコードNo</param>
    Public Function getRecordDetailSetCsvNoList(ByRef AryLst As ArrayList, ByVal intRecordNo As Integer) As Boolean
        Dim drAry As DataRow()
        Dim dr As DataRow
        Try
            AryLst = New ArrayList
            ' This overload converts every CSV_NO without the blank check, so a detail row of the
            ' record with an empty CSV_NO makes CInt throw and the call fails with a wrapped
            ' exception.
            drAry = Xmlds.Tables(c_RECORD_DETAILS).Select("RECORD_NO='" & CStr(intRecordNo) & "' ", c_CSV_NO)
            If IsNothing(drAry) Then
                Return False
            End If
            If drAry.Length = 0 Then
                Return False
            End If
            For Each dr In drAry
                AryLst.Add(CInt(dr(c_CSV_NO)))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_CSVNO_LIST")
        End Try
    End Function

    ''' <summary>
    ''' DataRowにRECORD_NOを設定する
    ''' </summary>
    ''' <param name="paraDr">設定先のDataRow</param>
    ''' <param name="intValue">設定内容</param>
    Public Sub setRecordDetailRecordNo(ByVal paraDr As DataRow, ByVal intValue As Integer)
        Try
            ' Stored unpadded, matching the RECORD_NO text filters used by getRecordDetailDrAry.
            paraDr(c_RECORD_NO) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_CSVNO")
        End Try
    End Sub


    ''' <summary>
    ''' I2.入力定義FIX_RECORD_DETAIL.CSVNOを返す
    ''' </summary>
    ''' <param name="paraDr">I2.入力定義FIX_RECORD_DETAIL.DataRow</param>
    ''' <returns>I2.入力定義FIX_COLUMN.CSV_NO</returns>
    Public Function getRecordDetailCsvNo(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_CSV_NO))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_CSVNO")
        End Try
    End Function

    ''' <summary>
    ''' DataRowにCSVNOを設定する
    ''' </summary>
    ''' <param name="paraDr">設定先のDataRow</param>
    ''' <param name="intValue">設定内容</param>
    Public Sub setRecordDetailCsvNo(ByVal paraDr As DataRow, ByVal intValue As Integer)
        Try
            ' Padded like setCsvNo, e.g. 8 as '008', so getRecordDetailDr can find the row by
            ' number.
            paraDr(c_CSV_NO) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_CSVNO")
        End Try
    End Sub

    ''' <summary>
    ''' I2.入力定義FIX_RECORD_DETAIL.COLUMN_LENGTHを返す
    ''' </summary>
    ''' <param name="paraDr">I2.入力定義FIX_RECORD_DETAIL.DataRow</param>
    ''' <returns>I2.入力定義FIX_COLUMN.COLUMN_LENGTH</returns>
    Public Function getRecordDetailColumnLength(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_COLUMN_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_COLUMN_LENGTH")
        End Try
    End Function

    ''' <summary>
    ''' DataRowにCOLUMN_LENGTHを設定する
    ''' </summary>
    ''' <param name="paraDr">設定先のDataRow</param>
    ''' <param name="intValue">設定内容</param>
    Public Sub setRecordDetailColumnLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            ' COLUMN_LENGTH is stored as given text; getRecordDetailColumnLength converts it with
            ' CInt, so a non-numeric length only fails when read.
            paraDr(c_COLUMN_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：SET_RECORD_DETAIL_COLUMN_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' I2.入力定義FIX_RECORD_DETAIL.COLUMN_STARTを返す
    ''' </summary>
    ''' <param name="paraDr">I2.入力定義FIX_RECORD_DETAIL.DataRow</param>
    ''' <returns>I2.入力定義FIX_COLUMN.COLUMN_START</returns>
    Public Function getRecordDetailColumnStart(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_COLUMN_START))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_COLUMN_START")
        End Try
    End Function

    ''' <summary>
    ''' DataRowにCOLUMN_STARTを設定する
    ''' </summary>
    ''' <param name="paraDr">設定先のDataRow</param>
    ''' <param name="intValue">設定内容</param>
    Public Sub setRecordDetailColumnStart(ByRef paraDr As DataRow, ByVal intValue As Integer)
        Try
            ' Padded to three digits, e.g. 5 as '005', which keeps the text sort on COLUMN_START
            ' in numeric order.
            paraDr(c_COLUMN_START) = Format(intValue, "000")
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_COLUMN_START")
        End Try
    End Sub

    ''' <summary>
    ''' I2.入力定義FIX_RECORD_DETAIL.COLUMN_ATTRIBUTEを返す
    ''' </summary>
    ''' <param name="paraDr">I2.入力定義FIX_RECORD_DETAIL.DataRow</param>
    ''' <returns>I2.入力定義FIX_COLUMN.COLUMN_ATTRIBUTE</returns>
    Public Function getRecordDetailColumnAttribute(ByVal paraDr As DataRow) As Integer
        Try
            Return CInt(paraDr(c_COLUMN_ATTRIBUTE))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_COLUMN_ATTRIBUTE")
        End Try
    End Function

    ''' <summary>
    ''' DataRowにCOLUMN_ATTRIBUTEsを設定する
    ''' </summary>
    ''' <param name="paraDr">設定先のDataRow</param>
    ''' <param name="intValue">設定内容</param>
    Public Sub setRecordDetailColumnAttribute(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_COLUMN_ATTRIBUTE) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：SET_RECORD_DETAIL_COLUMN_ATTRIBUTE")
        End Try
    End Sub

    ''' <summary>
    ''' I2.入力定義FIX_RECORD_DETAIL.FEW_LENGTHを返す
    ''' </summary>
    ''' <param name="paraDr">I2.入力定義FIX_RECORD_DETAIL.DataRow</param>
    ''' <returns>I2.入力定義FIX_COLUMN.FEW_LENGTH</returns>
    Public Function getRecordDetailFewLength(ByVal paraDr As DataRow) As Integer
        Try
            ' FEW_LENGTH goes through CInt with no default; a DBNull or non-numeric value throws.
            Return CInt(paraDr(c_FEW_LENGTH))
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：RECORD_DETAIL_FEW_LENGTH")
        End Try
    End Function

    ''' <summary>
    ''' DataRowにFEW_LENGTHを設定する
    ''' </summary>
    ''' <param name="paraDr">設定先のDataRow</param>
    ''' <param name="intValue">設定内容</param>
    Public Sub setRecordDetailFewLength(ByRef paraDr As DataRow, ByVal intValue As String)
        Try
            paraDr(c_FEW_LENGTH) = intValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：RECORD_DETAIL_FEW_LENGTH")
        End Try
    End Sub

    ''' <summary>
    ''' 行挿入操作などを契機として DataSet の、DataTable の変更を Row に通知します
    ''' </summary>
    ''' <remarks>FIX_RECORD_DETAILSに行を追加した場等にSELECTできない現象の暫定対応</remarks>
    Public Sub setAcceptChanges()
        Try
            ' Commits every pending change in the DataSet, so added or edited rows become
            ' Unchanged; nothing is written to disk.
            Xmlds.AcceptChanges()
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：DATASET_ACCEPT_CHANGE")
        End Try
    End Sub

    ''' <summary>
    ''' 変更した定義ファイルを上書き保存
    ''' </summary>
    Public Sub setSave()
        Try
            ' AcceptChanges commits pending edits before writing; WriteXml with only a path writes
            ' the data without schema, like SetXmlSave, but CSV_LENGTH is not recomputed here.
            Xmlds.AcceptChanges()
            Xmlds.WriteXml(strFilePath)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報設定失敗：XML_SAVE")
        End Try
    End Sub

    ''' <summary>
    ''' 自動採番項目の利用有無を取得してくださいましたか値を返す
    ''' </summary>
    ''' <returns>自動採番項目の利用有無</returns>
    Public Function getAutoNumberUse() As Boolean
        Try
            Dim strValue As String
            ' Without an AUTO_TRADENUMBER table the result is False; otherwise only the first
            ' row's USED is read, where '1' gives True, any other number gives False, and
            ' non-numeric text or a DBNull throws.
            If Not Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) Then
                Return False
            End If
            strValue = String.Empty

            Dim strTmp As String = CStr(Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_USED))
            If CInt(strTmp) = 1 Then Return True Else Return False

        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機能利用有無")
        End Try
    End Function

    ''' <summary>
    ''' 重複チェック項目を返す
    ''' </summary>
    ''' <returns>重複チェックカラム名</returns>
    Public Function getAutoNumberParentColumn() As String
        Try
            Dim strValue As String
            ' An empty string when the table is absent; when present, an absent PARENT_COLUMN_NAME
            ' or a DBNull on the first row throws.
            If Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) = False Then
                Return String.Empty
            End If
            strValue = String.Empty
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_PARENT_COLUMN_NAME)
            Return strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番項目名")
        End Try
    End Function

    ''' <summary>
    ''' 重複チェック対象子テーブル項目
    ''' </summary>
    Public Function getAutoNumberChildColumn() As String
        Try
            Dim strValue As String
            If Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) = False Then
                Return String.Empty
            End If
            strValue = String.Empty
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0).Item(c_CHILD_COLUMN_NAME)
            Return strValue
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番項目名")
        End Try
    End Function

    ''' <summary>
    ''' 重複チェックをする回数を取得する
    ''' </summary>
    ''' <returns>自動採番機で採番をしてよいカウント</returns>
    Public Function getAutoNumberCheckCount() As Integer
        Try
            Dim strValue As String
            ' In this Integer function Return False converts to 0, so an absent AUTO_TRADENUMBER
            ' table gives a count of 0.
            If Xmlds.Tables.Contains(c_AUTO_TRADENUMBER) = False Then
                Return False
            End If
            strValue = String.Empty
            strValue = Xmlds.Tables(c_AUTO_TRADENUMBER).Rows(0). _
            Item(c_CHECK_COUNT)
            ' CHECK_COUNT text through CInt, e.g. '5' gives 5; DBNull or non-numeric text throws.
            Return CInt(strValue)
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機重複最大チェック数")
        End Try
    End Function

    ''' <summary>
    ''' 重複チェック対象項目を取得する
    ''' </summary>
    ''' <param name="AryList">AutoNumberParentColumnChild用項目</param>
    Public Function getAutoNumberSearchColumns(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryList = New ArrayList
            ' Optional list of SEARCH_COLUMN values in row order; an empty list and False when the
            ' table is absent.
            If Xmlds.Tables.Contains(c_AUTO_TRADENUMBER_SEARCH_COLUMN) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_AUTO_TRADENUMBER_SEARCH_COLUMN).Rows
                AryList.Add(drRow(c_SEARCH_COLUMN))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機重複チェック項目")
        End Try
    End Function

    ''' <summary>
    ''' 親テーブルへのキーの関連のない項目を取得する
    ''' </summary>
    Public Function getOnlineSearchCondition(ByRef AryList As ArrayList) As Boolean
        Dim drRow As DataRow
        Try
            AryList = New ArrayList
            ' ONLINE_SEARCH_COLUMN rows use the same SEARCH_COLUMN attribute and the same failure
            ' label as getAutoNumberSearchColumns.
            If Xmlds.Tables.Contains(c_ONLINE_SEARCH_COLUMN) = False Then
                Return False
            End If
            For Each drRow In Xmlds.Tables(c_ONLINE_SEARCH_COLUMN).Rows
                AryList.Add(drRow(c_SEARCH_COLUMN))
            Next
            Return True
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：自動採番機重複チェック項目")
        End Try
    End Function

    ''' <summary>
    ''' 利用者コードの入力関連を取得する
    ''' </summary>
    Public Function getUserCodeInputColumn(ByVal userCDMode As Integer) As String
        Try
            If Xmlds.Tables.Contains(c_USER_CODE_COLUMN_INFO) = False Then
                Return String.Empty
            End If
            Dim rtnStr As String = String.Empty
            ' Mode 1 reads GLN_COLUMN and every other value, including 0, reads CODE_COLUMN, both
            ' from the first USER_CODE_COLUMN_INFO row; an absent table gives an empty string for
            ' either mode.
            If userCDMode = 1 Then
                rtnStr = Xmlds.Tables(c_USER_CODE_COLUMN_INFO).Rows(0).Item(c_GLN_COLUMN)
            Else
                rtnStr = Xmlds.Tables(c_USER_CODE_COLUMN_INFO).Rows(0).Item(c_CODE_COLUMN)
            End If
            Return rtnStr
        Catch ex As Exception
            Throw New IT2InOutSystemException(ex, "入力定義ファイル情報取得失敗：利用者コード取得カラム名")
        End Try
    End Function

    ''' <summary>
    ''' 1ファイル上書き用
    ''' </summary>
    Public Function RecordDetailsClear() As Boolean
        Try
            ' Removes every FIX_RECORD_DETAILS row in memory; unlike most members, failures here
            ' are rethrown as they are instead of being wrapped.
            Xmlds.Tables(c_RECORD_DETAILS).Rows.Clear()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copy duplicates structure and rows into a separate DataTable, so edits to the copy leave
    ''' Xmlds untouched and later edits to Xmlds do not reach it; failures are rethrown unwrapped.
    ''' </summary>
    Public Function getRecordDetailsTable() As DataTable
        Try
            Return Xmlds.Tables(c_RECORD_DETAILS).Copy
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as getRecordDetailDr but against a table the caller supplies, such as the
    ''' snapshot from getRecordDetailsTable, which lets detail rows still be found after
    ''' RecordDetailsClear has emptied the live table.
    ''' </summary>
    Public Function getRecordDetailDrForTempTable(ByRef Dr As DataRow, ByVal tmpTable As DataTable, ByVal intCsvNo As Integer) As Boolean
        Dim drAry As DataRow()
        Try
            drAry = tmpTable.Select( _
                    "CSV_NO='" & Format(intCsvNo, "000") & "' ", c_COLUMN_START)
            If IsNothing(drAry) Then
                Return False
            End If
            If drAry.Length = 0 Then
                Return False
            End If
            Dr = drAry(0)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 利用者のCSVレコードが利用されているかをセットする
    ''' </summary>
    ''' <param name="recNo">対象レコード番号</param>
    ''' <param name="intUse">利用有無</param>
    Public Function setRecordUseInfo(ByVal recNo As Integer, ByVal intUse As Integer) As Boolean
        Try
            Dim dr As DataRow()
            ' The table name is a literal and REC_NO is matched as unpadded text; if
            ' CSV_RECORD_USED is absent the Tables indexer yields Nothing, and the resulting null
            ' reference is rethrown unwrapped.
            dr = Xmlds.Tables("CSV_RECORD_USED").Select("REC_NO ='" & recNo & "'")
            If IsNothing(dr) Then
                Return False
            End If
            If dr.Length = 0 Then
                Return False
            End If
            ' The flag is stored as text, e.g. 1 as '1', only in memory and without AcceptChanges;
            ' the file changes on the next save.
            dr(0)(c_USED) = intUse.ToString
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Collects the CSV numbers of INPUT_COLUMN rows whose BMS_DATE_TYPE is TRUE, sorted by padded
    ''' CSV_NO text.
    ''' </summary>
    Public Function getBMSDateTypeCsvNo() As ArrayList
        Try
            'Nothingの戻り値が帰った場合の場合は該当するタイプの日付の項目が設定されていない
            '（全桁ゼロ埋めCSVNo)
            Dim rtnAry As New ArrayList
            Dim tmpDr As DataRow()
            ' Nothing, not an empty list, stands for no matching column in three cases: no
            ' INPUT_COLUMN table, no BMS_DATE_TYPE column, or no row marked TRUE.
            If Xmlds.Tables.Contains(c_INPUT_COLUMN) = False Then Return Nothing

            If Xmlds.Tables(c_INPUT_COLUMN).Columns.Contains(c_BMS_DATE_TYPE) Then
                tmpDr = Xmlds.Tables(c_INPUT_COLUMN).Select("BMS_DATE_TYPE='TRUE'", c_CSV_NO)
                If tmpDr.Length = 0 Then Return Nothing
                For Each dr As DataRow In tmpDr
                    ' Each number passes through getCSVno, so '004' is added as 4, and a
                    ' non-numeric CSV_NO raises that method's wrapped exception, which the outer
                    ' handler rethrows.
                    rtnAry.Add(getCSVno(dr))
                Next
            Else
                Return Nothing
            End If
            Return rtnAry
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class

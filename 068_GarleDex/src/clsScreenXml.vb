' Loads a screen-control definition XML file into a DataSet and answers lookups against its tables
' for combo lists, object properties, single and group data bindings, code lists, grid columns and
' grid combo settings. Callers construct the object with a path and must call readXML before any
' getter, because every lookup reads the shared dsXml field. A typical path is two steps: a finder
' such as getComboListDataRow, getGroupSettingDr or getGridColInfo selects rows by a name filter,
' then field accessors read single columns from the returned row. Column reads mostly go through
' the shared funcDs helper, via chkColumnExists or setDrData. Most failures are rewrapped as
' ScreenException with a method label, while the row finders return Nothing instead of throwing.
Imports WeldeVio

''' <summary>
''' Holds one loaded definition per instance; readXML replaces the whole DataSet, so rows handed out
''' earlier still belong to the previous one.
''' </summary>
Public Class clsScreenXml

    ''' <summary>
    ''' The parsed definition file, one DataTable per repeated XML element; it stays Nothing until
    ''' readXML succeeds, and any getter called before then fails on it.
    ''' </summary>
    Private dsXml As DataSet
    ''' <summary>
    ''' Path given to the constructor; readXML reads only this file, so changing files means
    ''' creating a new instance.
    ''' </summary>
    Private strXmlPath As String
    ''' <summary>
    ''' Table and column names used in lookups; each must match the element names in the XML
    ''' exactly, because DataSet.ReadXml names tables and columns after the elements.
    ''' </summary>
    Private Const c_DBCONTROL As String = "DBCONTROL"
    Private Const c_USE_ENGINE As String = "USE_ENGINE"
    Private Const c_TITLE As String = "TITLE"
    Private Const c_TITLE_NAME As String = "TITLE_NAME"
    Private Const c_CONTROL As String = "CONTROL"
    Private Const c_OBJ_NAME As String = "OBJ_NAME"
    Private Const c_OBJ_KEY As String = "OBJ_KEY"
    Private Const c_OBJ_PROPERTY As String = "OBJ_PROPERTY"
    Private Const c_PROPERTY_NAME As String = "PROPERTY_NAME"
    Private Const c_PROPERTY_VALUE As String = "PROPERTY_VALUE"
    Private Const c_XML_FILE_NAME As String = "XML_FILE_NAME"
    Private Const c_XML_KEY_NAME As String = "XML_KEY_NAME"

    Private Const c_SINGLE_DATA_BIND As String = "SINGLE_DATA_BIND"
    Private Const c_BIND_TYPE As String = "BIND_TYPE"
    Private Const c_DEFAULT_VALUE As String = "DEFAULT_VALUE"
    Private Const c_DB_COLUMN_NAME As String = "DB_COLUMN_NAME"
    Private Const c_DB_COLUMN_TYPE As String = "DB_COLUMN_TYPE"
    Private Const c_DISP_TYPE_CODE_LIST_ID As String = "DISP_TYPE_CODE_LIST_ID"
    Private Const c_DISP_TYPE_CODE_LIST_TYPE As String = "DISP_TYPE_CODE_LIST_TYPE"
    Private Const c_DISP_TYPE As String = "DISP_TYPE"
    Private Const c_WHERE_CHAIN_USED As String = "WHERE_CHAIN_USED"
    Private Const c_WHERE_USER_USED As String = "WHERE_USER_USED"

    Private Const c_CODE_LIST As String = "CODE_LIST"
    Private Const c_CODE_LIST_ID As String = "CODE_LIST_ID"
    Private Const c_CODE_LIST_FILE As String = "CODE_LIST_FILE"
    Private Const c_CODE_LIST_KEY As String = "CODE_LIST_KEY"

    Private Const c_GROUP_ID As String = "GROUP_ID"
    Private Const c_OBJ_COMBO_LIST As String = "OBJ_COMBO_LIST"
    Private Const c_ITEM_MAKE_TYPE As String = "ITEM_MAKE_TYPE"
    Private Const c_LIST_SPLIT As String = "LIST_SPLIT"
    ''' <summary>
    ''' The text of this constant is what the combo-list split-character column is looked up by, so
    ''' the XML element must carry exactly this name.
    ''' </summary>
    Private Const c_LIST_SPLIT_CHAR As String = "LSIT_SPLIT_CHAR"
    Private Const c_DB_SQL_ID As String = "DB_SQL_ID"
    Private Const c_DB_DBE_NAME As String = "DB_DBE_NAME"
    Private Const c_NULL_ITEM_ADD As String = "NULL_ITEM_ADD"

    Private Const c_BIND_DB_COLUMN_NAME As String = "BIND_DB_COLUMN_NAME"
    Private Const C_BIND_DB_COLUMN_TYPE As String = "BIND_DB_COLUMN_TYPE"

    Private Const c_ITEM_MAKE_FROM_DATAROW_COLUMN As String = "ITEM_MAKE_FROM_DATAROW_COLUMN"
    Private Const c_ITEM_MAKE_FROM_DATAROW_COLUMN_SPLIT As String = "ITEM_MAKE_FROM_DATAROW_COLUMN_SPLIT"
    Private Const c_DISTINCT_MODE As String = "DISTINCT_MODE"


    Private Const c_ITEM_COPY_OBJECT As String = "ITEM_COPY_OBJECT"

    Private Const c_GROUP_SETTING As String = "GROUP_SETTING"
    Private Const c_GROUP_NAME As String = "GROUP_NAME"
    Private Const c_GROUP_DATA_BIND As String = "GROUP_DATA_BIND"
    Private Const c_GROUP_DATA_SQL_ID As String = "GROUP_DATA_SQL_ID"
    Private Const c_GROUP_DATA_DBENGINE As String = "GROUP_DATA_DBENGINE"
    Private Const c_GROUP_MAX_DETAILS As String = "GROUP_MAX_DETAILS"
    Private Const c_GROUP_DETAIL_VISIBLE As String = "GROUP_DETAIL_VISIBLE"

    Private Const c_SINGLE_DB_DATA As String = "SINGLE_DB_DATA"
    Private Const c_DATA_ID As String = "DATA_ID"
    Private Const c_SQL_ID As String = "SQL_ID"
    Private Const c_DB_ENGINE As String = "DB_ENGINE"

    Private Const c_EXTRA As String = "EXTRA"
    Private Const c_EXTRANAME As String = "EXTRANAME"
    Private Const c_EXTRAVALUE As String = "EXTRAVALUE"

    Private Const c_SELECT_RDO As String = "SELECT_RDO"

    Private Const c_DISP_COMMON As String = "DISP_COMMON"
    Private Const c_DISP_COMMON_WHERE As String = "DISP_COMMON_WHERE"
    Private Const c_DISP_COMMON_SORT As String = "DISP_COMMON_SORT"
    Private Const c_DISP_COMMON_KEY As String = "DISP_COMMON_KEY"

    ''' <summary>
    ''' Shared DataRow helper used by most accessors to test for a column (chkColumnExists) or read
    ''' one with a given fallback (setDrData).
    ''' </summary>
    Private funcDs As ClsFuncDataSet

    Private Const c_GRID_SETTING As String = "GRID_SETTING"
    Private Const c_GRID_NAME As String = "GRID_NAME"
    Private Const c_GRID_DATA_SQL_ID As String = "GRID_DATA_SQL_ID"
    Private Const c_GRID_DATA_DBENGINE As String = "GRID_DATA_DBENGINE"
    Private Const c_GRID_DB_COL_UNIQ_KEY As String = "GRID_DB_COL_UNIQ_KEY"
    Private Const c_GRID_MAX_PAGE As String = "GRID_MAX_PAGE"
    Private Const c_INPUT_QUANT As String = "INPUT_QUANT"
    Private Const c_INPUT_UNIT As String = "INPUT_UNIT"
    Private Const c_INPUT_WEIGHT As String = "INPUT_WEIGHT"
    Private Const c_INPUT_QUANT_VIEW_ID As String = "INPUT_QUANT_VIEW_ID"
    Private Const c_INPUT_UNIT_VIEW_ID As String = "INPUT_UNIT_VIEW_ID"
    Private Const c_INPUT_WEIGHT_VIEW_ID As String = "INPUT_WEIGHT_VIEW_ID"

    Private Const c_GRID_DATA_BIND As String = "GRID_DATA_BIND"
    Private Const c_GRID_VIEW_ID As String = "GRID_VIEW_ID"
    Private Const c_CELL_TITLE As String = "CELL_TITLE"
    Private Const c_CELL_TITLE_SIZE As String = "CELL_TITLE_SIZE"
    Private Const c_COL_NO As String = "COL_NO"
    Private Const c_COL_TYPE As String = "COL_TYPE"
    Private Const c_COL_PROPERTY As String = "COL_PROPERTY"
    Private Const c_COL_PROPERTY_NAME As String = "COL_PROPERTY_NAME"
    Private Const c_COL_PROPERTY_VALUE As String = "COL_PROPERTY_VALUE"
    Private Const c_COL_WIDTH As String = "COL_WIDTH"
    Private Const c_SORT As String = "SORT"
    Private Const c_CONDITION_SETTING As String = "CONDITION_SETTING"
    Private Const c_CONDITON_VALUE As String = "CONDITON_VALUE"
    Private Const c_CONDITON_BACKCOLOR As String = "CONDITON_BACKCOLOR"

    Private Const c_GRID_COMBO_SET As String = "GRID_COMBO_SET"
    Private Const c_COMBO_MAKE_TYPE As String = "COMBO_MAKE_TYPE"
    Private Const c_COMBO_MAKE_SOURCE As String = "COMBO_MAKE_SOURCE"
    Private Const c_COMBO_BIND_COLUMN As String = "COMBO_BIND_COLUMN"
    Private Const c_SOURCE_COLUMN_CD As String = "SOURCE_COLUMN_CD"
    Private Const c_SOURCE_COLUMN_GLN As String = "SOURCE_COLUMN_GLN"
    Private Const c_SOURCE_COLUMN_NAME As String = "SOURCE_COLUMN_NAME"
    Private Const c_SOURCE_COLUMN_KANA As String = "SOURCE_COLUMN_KANA"
    Private Const c_DB_COLUMN_CD As String = "DB_COLUMN_CD"
    Private Const c_DB_COLUMN_GLN As String = "DB_COLUMN_GLN"
    Private Const c_DB_COLUMN_KANA As String = "DB_COLUMN_KANA"
    Private Const c_COMBO_LINK_COLUMN As String = "COMBO_LINK_COLUMN"

    Private Const c_DISP_INIT_VALUE As String = "DISP_INIT_VALUE"
    Private Const c_INIT_VALUE As String = "INIT_VALUE"

    ''' <summary>
    ''' Only stores the path and creates the helper; nothing is read from disk until readXML is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal paraXmlPath As String)

        strXmlPath = paraXmlPath
        funcDs = New ClsFuncDataSet
    End Sub

    ''' <summary>
    ''' Must run before any other member. A missing file raises ScreenException with the path; parse
    ''' errors from ReadXml pass through unchanged.
    ''' </summary>
    Public Sub readXML()
        Try
            If Not IO.File.Exists(strXmlPath) Then
                Throw New ScreenException("画面制御定義ファイルエラー[ファイルなし] " & strXmlPath)
            End If
            ' A new DataSet is built on each call, so calling again reloads from disk and discards
            ' rows from the earlier load.
            dsXml = New DataSet()
            dsXml.ReadXml(strXmlPath)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the USE_ENGINE value of every DBCONTROL row in table order. A definition with no
    ''' DBCONTROL table gives an empty list rather than an error.
    ''' </summary>
    Public Function getUsedDBEngine() As ArrayList
        Dim dbeNameArray As New ArrayList
        Try

            If dsXml.Tables.Contains(c_DBCONTROL) = False Then
                Return dbeNameArray
            End If
            ' Select with an empty filter returns all rows; the items added are raw column values,
            ' so a blank element may arrive as DBNull rather than a string.
            Dim drAry() As DataRow = dsXml.Tables(c_DBCONTROL).Select("")
            For i As Integer = 0 To drAry.Length - 1
                dbeNameArray.Add(drAry(i).Item(c_USE_ENGINE))
            Next
            Return dbeNameArray
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBエンジン名取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Only the first TITLE row is used. A missing table or an empty table ends in an exception
    ''' that is rewrapped as ScreenException.
    ''' </summary>
    Public Function getTitle() As String
        Dim strTitle As String
        Try
            strTitle = CStr(dsXml.Tables(c_TITLE).Select("")(0).Item(c_TITLE_NAME))
            Return strTitle
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[タイトル取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Finds the combo-list definition for one object name. When the table is missing or nothing
    ''' matches, paraDr is set to Nothing instead of throwing, so callers must test it before using
    ''' the getCombo accessors.
    ''' </summary>
    Public Sub getComboListDataRow(ByRef paraDr As DataRow, ByVal strObjName As String)

        Try
            Dim drAry() As DataRow = dsXml.Tables(c_OBJ_COMBO_LIST).Select("OBJ_NAME='" & strObjName & "' ")
            ' With several matching rows only the first is used; with none, the index fails and
            ' the Catch turns that into Nothing.
            paraDr = drAry(0)
        Catch ex As Exception
            paraDr = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same as the name-only overload, but it also filters on OBJ_KEY, so one object can carry
    ''' several combo definitions told apart by key.
    ''' </summary>
    Public Sub getComboListDataRow(ByRef paraDr As DataRow, ByVal strObjName As String, ByVal strObjKey As String)

        Try
            Dim drAry() As DataRow = dsXml.Tables(c_OBJ_COMBO_LIST).Select("OBJ_NAME='" & strObjName & "'  AND OBJ_KEY='" & strObjKey & "' ")
            paraDr = drAry(0)
        Catch ex As Exception
            paraDr = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' A row without an ITEM_MAKE_TYPE column yields ItemMakeType.None. A present but non-numeric
    ''' value fails in CInt and becomes a ScreenException.
    ''' </summary>
    Public Function getComboItemMakeType(ByRef paraDr As DataRow) As Integer
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_ITEM_MAKE_TYPE) = False Then
                Return ItemMakeType.None
            End If
            Return CInt(paraDr.Item(c_ITEM_MAKE_TYPE))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ItemMakeType情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' A row without LIST_SPLIT yields ListSPLIT.NO; otherwise the stored value is converted to an
    ''' integer.
    ''' </summary>
    Public Function getComboListSplit(ByRef paraDr As DataRow) As Integer
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_LIST_SPLIT) = False Then
                Return ListSPLIT.NO
            End If
            Return CInt(paraDr.Item(c_LIST_SPLIT))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ListSplit情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' A row without the split-character column yields ":", so a list entry such as "01:Tokyo"
    ''' splits on the colon by default.
    ''' </summary>
    Public Function getComboListSplitChar(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_LIST_SPLIT_CHAR) = False Then
                ' This default applies only when the column is absent; a column that exists but is
                ' empty returns its own text.
                Return ":"
            End If
            Return CStr(paraDr.Item(c_LIST_SPLIT_CHAR))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ListSplitChar情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the row has no DB_SQL_ID column, which callers can test to tell that no SQL
    ''' source is configured.
    ''' </summary>
    Public Function getComboDBSqlID(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_DB_SQL_ID) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_DB_SQL_ID))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBSqlID情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Three cases fall back to NullItemAddto.NO: the column is absent, its value is DBNull, or the
    ''' value is not numeric. For example "1" becomes 1, while "yes" becomes NO.
    ''' </summary>
    Public Function getComboNullAdd(ByRef paraDr As DataRow) As Integer
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_NULL_ITEM_ADD) = False Then
                Return NullItemAddto.NO
            End If
            ' The DBNull check comes first so that IsNumeric and CInt never see a null value.
            If IsDBNull(paraDr.Item(c_NULL_ITEM_ADD)) Then
                Return NullItemAddto.NO
            End If
            If Not IsNumeric(paraDr.Item(c_NULL_ITEM_ADD)) Then
                Return NullItemAddto.NO
            End If
            Return CInt(paraDr.Item(c_NULL_ITEM_ADD))

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[NullAdd情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when DB_DBE_NAME is absent; otherwise the engine name is returned as stored.
    ''' </summary>
    Public Function getComboDBEName(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_DB_DBE_NAME) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_DB_DBE_NAME))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBEName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the row has no XML_FILE_NAME column.
    ''' </summary>
    Public Function getComboXmlFileName(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_XML_FILE_NAME) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_XML_FILE_NAME))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[XmlFileName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the row has no XML_KEY_NAME column.
    ''' </summary>
    Public Function getComboXmlKey(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_XML_KEY_NAME) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_XML_KEY_NAME))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[XmlKey情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the row has no BIND_DB_COLUMN_NAME column.
    ''' </summary>
    Public Function getComboBindDBColumnName(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_BIND_DB_COLUMN_NAME) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_BIND_DB_COLUMN_NAME))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDBColumnName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the row has no BIND_DB_COLUMN_TYPE column; the type is handed back as text,
    ''' not converted.
    ''' </summary>
    Public Function getComboBindDBColumnType(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, C_BIND_DB_COLUMN_TYPE) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(C_BIND_DB_COLUMN_TYPE))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDBColumnType情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the row has no ITEM_COPY_OBJECT column.
    ''' </summary>
    Public Function getComboItemCopyObject(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_ITEM_COPY_OBJECT) = False Then
                Return ""
            End If
            Return CStr(paraDr.Item(c_ITEM_COPY_OBJECT))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ItemCopyObject情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Unlike its neighbours it does not check for the column first, so a row without
    ''' ITEM_MAKE_FROM_DATAROW_COLUMN raises ScreenException.
    ''' </summary>
    Public Function getComboItemMakeFromDrColumn(ByRef paraDr As DataRow) As String
        Try
            Return CStr(paraDr.Item(c_ITEM_MAKE_FROM_DATAROW_COLUMN))
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ItemMakeFromDrColumn情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Any failure, including a missing column, is swallowed and "" is returned, so an absent
    ''' setting and an empty one look the same.
    ''' </summary>
    Public Function getComboItemMakeFromDrColumnSplit(ByRef paraDr As DataRow) As String
        Try
            Return CStr(paraDr.Item(c_ITEM_MAKE_FROM_DATAROW_COLUMN_SPLIT))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The value goes through CInt and back to text, so " 02" comes back as "2". A missing column
    ''' or a non-numeric value returns the numeric text of ComboSetDistinctType.NO, because the
    ''' Catch also returns it.
    ''' </summary>
    Public Function getComboDistinctMode(ByRef paraDr As DataRow) As String
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_DISTINCT_MODE) = False Then
                Return CStr(ComboSetDistinctType.NO)
            Else
                Return CStr(CInt(paraDr.Item(c_DISTINCT_MODE)))
            End If

        Catch ex As Exception
            Return CStr(ComboSetDistinctType.NO)
        End Try
    End Function

    ''' <summary>
    ''' Returns every OBJ_PROPERTY row for the object, each a name/value pair read with
    ''' getPropertyName and getPropertyValue. A missing table sets drAry to Nothing; no match gives
    ''' an empty array.
    ''' </summary>
    Public Sub getObjectPropertyDataRowArray(ByRef drAry() As DataRow, ByVal strObjName As String)

        Try
            drAry = dsXml.Tables(c_OBJ_PROPERTY).Select("OBJ_NAME='" & strObjName & "' ")
        Catch ex As Exception
            drAry = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Filters on both OBJ_NAME and OBJ_KEY; the result is passed back through drAry, and on
    ''' failure drAry is set to Nothing.
    ''' </summary>
    Public Function getObjectPropertyDataRowArray(ByRef drAry() As DataRow, ByVal strObjName As String, ByVal strObjKey As String) As Boolean
        Try
            drAry = dsXml.Tables(c_OBJ_PROPERTY).Select("OBJ_NAME='" & strObjName & "' AND OBJ_KEY='" & strObjKey & "' ")
        Catch ex As Exception
            drAry = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads PROPERTY_NAME from a row returned by getObjectPropertyDataRowArray; a missing column
    ''' or a DBNull value surfaces as ScreenException.
    ''' </summary>
    Public Function getPropertyName(ByRef dr As DataRow) As String
        Dim propertyName As String
        Try
            propertyName = CStr(dr.Item(c_PROPERTY_NAME))
            Return propertyName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ObjectProperty情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Companion to getPropertyName: reads PROPERTY_VALUE as text from the same kind of row.
    ''' </summary>
    Public Function getPropertyValue(ByRef dr As DataRow) As String
        Dim c_PropertyValue As String
        Try
            c_PropertyValue = CStr(dr.Item(c_PROPERTY_VALUE))
            Return c_PropertyValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ObjectProperty情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other finders, it insists on exactly one GROUP_SETTING row for the upper-cased
    ''' group name and throws for none or for duplicates.
    ''' </summary>
    Public Sub getGroupSettingDr(ByRef paraDr As DataRow, ByVal strGroupName As String)
        Try
            ' The name is upper-cased before matching, so callers may pass any casing but the XML
            ' must store GROUP_NAME in upper case.
            Dim drAry() As DataRow = dsXml.Tables(c_GROUP_SETTING).Select("GROUP_NAME='" & strGroupName.ToUpper & "' ")

            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[GroupSetting情報取得：該当なし:" & strGroupName & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[GroupSetting情報取得：該当なし:" & strGroupName & "]")
            End If
            ' Duplicate group definitions are rejected rather than resolved by taking the first
            ' one.
            If drAry.Length > 1 Then
                Throw New ScreenException("画面制御定義ファイルエラー[GroupSetting情報取得：該当複数あり:" & strGroupName & "]")
            End If
            paraDr = drAry(0)
        Catch ex As Exception
            ' The ScreenExceptions thrown above are caught here too and wrapped again, so their
            ' messages carry the GroupSetting prefix twice.
            Throw New ScreenException("画面制御定義ファイルエラー[GroupSetting情報取得：" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Reads GROUP_DATA_SQL_ID from a row found by getGroupSettingDr, with "" passed as setDrData's
    ''' third argument.
    ''' </summary>
    Public Function getGroupDataSQLID(ByRef paraDr As DataRow) As String
        Dim wkID As String

        Try
            wkID = Me.funcDs.setDrData(paraDr, c_GROUP_DATA_SQL_ID, "")
            Return wkID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDataSQLID情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getGroupDataDBEngine(ByRef paraDr As DataRow) As String
        Dim wkEngineName As String

        Try
            wkEngineName = Me.funcDs.setDrData(paraDr, c_GROUP_DATA_DBENGINE, "")
            Return wkEngineName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDataDBEngine情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads GROUP_MAX_DETAILS with 0 as setDrData's third argument; the result is converted to
    ''' Integer on return.
    ''' </summary>
    Public Function getGroupMaxDetails(ByRef paraDr As DataRow) As Integer
        Dim iMax As Integer

        Try
            iMax = Me.funcDs.setDrData(paraDr, c_GROUP_MAX_DETAILS, 0)
            Return iMax
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupMaxDetails情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Only the text "TRUE" in any casing yields True. Anything else, such as "1", "yes" or an
    ''' empty value, yields False, which is the opposite default from the WHERE_* flags below.
    ''' </summary>
    Public Function getGroupDetailVisible(ByRef paraDr As DataRow) As Boolean
        Dim wkBool As String

        Try
            ' False is passed as the third argument and then turned into text, so it compares as
            ' "FALSE" after ToUpper.
            wkBool = CStr(Me.funcDs.setDrData(paraDr, c_GROUP_DETAIL_VISIBLE, False)).ToUpper
            If wkBool = "TRUE" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDetailVisible情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Finds a GROUP_DATA_BIND row by upper-cased OBJ_KEY. A missing table or no match sets paraDr
    ''' to Nothing.
    ''' </summary>
    Public Sub getGroupObjectDr(ByRef paraDr As DataRow, ByVal strObjKeyName As String)
        Try
            Dim drAry() As DataRow = dsXml.Tables(c_GROUP_DATA_BIND).Select("OBJ_KEY='" & strObjKeyName.ToUpper & "' ")
            paraDr = drAry(0)
        Catch ex As Exception
            paraDr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reads the OBJ_KEY column of a group binding row, with "" as setDrData's third argument.
    ''' </summary>
    Public Function getGroupObjectSubName(ByRef paraDr As DataRow) As String
        Dim wkString As String

        Try
            wkString = Me.funcDs.setDrData(paraDr, c_OBJ_KEY, "")
            Return wkString
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupObjectSubName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads BIND_TYPE with 0 as setDrData's third argument; the same column is read by
    ''' getSingleBindType and getBindType.
    ''' </summary>
    Public Function getGroupDataBindType(ByRef paraDr As DataRow) As Integer
        Dim wkInt As Integer

        Try
            wkInt = Me.funcDs.setDrData(paraDr, c_BIND_TYPE, 0)
            Return wkInt
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDataBindType情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads DEFAULT_VALUE as text, with "" as setDrData's third argument.
    ''' </summary>
    Public Function getGroupDafaultValue(ByRef paraDr As DataRow) As String
        Dim wkString As String

        Try
            wkString = Me.funcDs.setDrData(paraDr, c_DEFAULT_VALUE, "")
            Return wkString
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDafaultValue情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads DB_COLUMN_NAME with "" as setDrData's third argument.
    ''' </summary>
    Public Function getGroupDBColumnName(ByRef paraDr As DataRow) As String
        Dim wkString As String

        Try
            wkString = Me.funcDs.setDrData(paraDr, c_DB_COLUMN_NAME, "")
            Return wkString
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDBColumnName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads DB_COLUMN_TYPE as an Integer with 0 as setDrData's third argument;
    ''' getGridDBInfoFromColNo reads the same column as text.
    ''' </summary>
    Public Function getGroupDBColumnType(ByRef paraDr As DataRow) As Integer
        Dim wkInt As Integer

        Try
            wkInt = Me.funcDs.setDrData(paraDr, c_DB_COLUMN_TYPE, 0)
            Return wkInt
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDBColumnType情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads DISP_TYPE with 0 as setDrData's third argument.
    ''' </summary>
    Public Function getGroupDisplayType(ByRef paraDr As DataRow) As Integer
        Dim wkInt As Integer

        Try
            wkInt = Me.funcDs.setDrData(paraDr, c_DISP_TYPE, 0)
            Return wkInt
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDisplayType情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getGroupDispTypeCodeListID(ByRef paraDr As DataRow) As String
        Dim wkID As String

        Try
            ' The value is returned as text, so leading zeros are kept:
            ' "007" comes back as "007".
            wkID = CStr(Me.funcDs.setDrData(paraDr, c_DISP_TYPE_CODE_LIST_ID, ""))
            Return wkID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[GroupDispTypeCodeListID情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Looks up the SINGLE_DATA_BIND row for an upper-cased object name. A missing table or no
    ''' match leaves paraDr as Nothing, and the string-based overloads below build on this.
    ''' </summary>
    Public Sub getSingleDataBiadDataRow(ByRef paraDr As DataRow, ByVal strObjName As String)
        Try
            Dim drAry() As DataRow
            drAry = dsXml.Tables(c_SINGLE_DATA_BIND).Select("OBJ_NAME='" & strObjName.ToUpper & "' ")
            paraDr = drAry(0)
        Catch ex As Exception
            paraDr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only the object name is upper-cased here; objKey is matched as given.
    ''' </summary>
    Public Sub getSingleDataBiadDataRow(ByRef paraDr As DataRow, ByVal strObjName As String, ByVal objKey As String)
        Try
            Dim drAry() As DataRow = dsXml.Tables(c_SINGLE_DATA_BIND).Select("OBJ_NAME='" & strObjName.ToUpper & "' AND OBJ_KEY='" & objKey & "' ")
            paraDr = drAry(0)
        Catch ex As Exception
            paraDr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The getSingle accessors read the same columns as the getBind accessors further down; they
    ''' differ only in the label carried by the ScreenException.
    ''' </summary>
    Public Function getSingleBindType(ByRef paraDr As DataRow) As Integer
        Dim iBindType As Integer
        Try
            iBindType = Me.funcDs.setDrData(paraDr, c_BIND_TYPE, 0)
            Return iBindType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getSingleBindType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getSingleDafaultValue(ByRef paraDr As DataRow) As String
        Dim strDaffaultValue As String
        Try
            strDaffaultValue = Me.funcDs.setDrData(paraDr, c_DEFAULT_VALUE, "")
            Return strDaffaultValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDafaultValue情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Reads DATA_ID, the key that getSingleDBSQLID and getSingleDBEngineName later use to find the
    ''' SINGLE_DB_DATA row.
    ''' </summary>
    Public Function getSingleDataID(ByRef paraDr As DataRow) As String
        Dim strID As String
        Try
            strID = Me.funcDs.setDrData(paraDr, c_DATA_ID, "")
            Return strID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDataID情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getSingleDBColumnName(ByRef paraDr As DataRow) As String
        Dim strColName As String
        Try
            strColName = Me.funcDs.setDrData(paraDr, c_DB_COLUMN_NAME, "")
            Return strColName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDBColumnName情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Convenience overload: it finds the binding row by object name itself, then reads
    ''' DB_COLUMN_NAME from it.
    ''' </summary>
    Public Function getSingleDBColumnName(ByVal strObjName As String) As String
        Dim strColName As String
        Dim dr As DataRow
        Try
            ' If no row matches, dr stays Nothing and is handed on to setDrData as is.
            Me.getSingleDataBiadDataRow(dr, strObjName)
            strColName = Me.funcDs.setDrData(dr, c_DB_COLUMN_NAME, "")
            Return strColName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDBColumnName情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getSingleDBColumnType(ByRef paraDr As DataRow) As Integer
        Dim iType As Integer
        Try
            iType = Me.funcDs.setDrData(paraDr, c_DB_COLUMN_TYPE, 0)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDBColumnType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Same two-step lookup as the string overload of getSingleDBColumnName, but it reads
    ''' DB_COLUMN_TYPE.
    ''' </summary>
    Public Function getSingleDBColumnType(ByVal strObjName As String) As Integer
        Dim iType As Integer
        Dim dr As DataRow
        Try
            Me.getSingleDataBiadDataRow(dr, strObjName)
            iType = Me.funcDs.setDrData(dr, c_DB_COLUMN_TYPE, 0)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDBColumnType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getSingleDisplayType(ByRef paraDr As DataRow) As Integer
        Dim iDispType As Integer

        Try
            iDispType = Me.funcDs.setDrData(paraDr, c_DISP_TYPE, 0)
            Return iDispType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDisplayType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Reads DISP_TYPE_CODE_LIST_ID; the ID can then be resolved to a file and key with
    ''' getCodeListFileName and getCodeListKey.
    ''' </summary>
    Public Function getSingleCodeListID(ByRef paraDr As DataRow) As String
        Dim strID As String

        Try
            strID = Me.funcDs.setDrData(paraDr, c_DISP_TYPE_CODE_LIST_ID, "")
            Return strID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleCodeListID情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' The getBind accessors work on any row that has these column names; the getGrid wrappers
    ''' below delegate to them for grid column rows.
    ''' </summary>
    Public Function getBindType(ByRef paraDr As DataRow) As Integer
        Dim strDaffaultValue As Integer
        Try
            strDaffaultValue = Me.funcDs.setDrData(paraDr, c_BIND_TYPE, 0)
            Return strDaffaultValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getBindDafaultValue(ByRef paraDr As DataRow) As String
        Dim strDaffaultValue As String
        Try
            strDaffaultValue = Me.funcDs.setDrData(paraDr, c_DEFAULT_VALUE, "")
            Return strDaffaultValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDafaultValue情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getBindDataID(ByRef paraDr As DataRow) As String
        Dim strID As String
        Try
            strID = Me.funcDs.setDrData(paraDr, c_DATA_ID, "")
            Return strID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDataID情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getBindDBColumnName(ByRef paraDr As DataRow) As String
        Dim strColname As String
        Try
            strColname = Me.funcDs.setDrData(paraDr, c_DB_COLUMN_NAME, "")
            Return strColname
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDBColumnName情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Finds the row through getSingleDataBiadDataRow, so this name-based form looks only in
    ''' SINGLE_DATA_BIND, not in grid or group bindings.
    ''' </summary>
    Public Function getBindDBColumnName(ByVal strObjName As String) As String
        Dim strColname As String
        Dim dr As DataRow
        Try
            Me.getSingleDataBiadDataRow(dr, strObjName)
            strColname = Me.funcDs.setDrData(dr, c_DB_COLUMN_NAME, "")
            Return strColname
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDBColumnName情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getBindDBColumnType(ByRef paraDr As DataRow) As Integer
        Dim iType As Integer
        Try
            iType = Me.funcDs.setDrData(paraDr, c_DB_COLUMN_TYPE, 0)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDBColumnType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Name-based form of getBindDBColumnType, resolved through the SINGLE_DATA_BIND table like the
    ''' one above.
    ''' </summary>
    Public Function getBindDBColumnType(ByVal strObjName As String) As Integer
        Dim iType As Integer
        Dim dr As DataRow
        Try
            Me.getSingleDataBiadDataRow(dr, strObjName)
            iType = Me.funcDs.setDrData(dr, c_DB_COLUMN_TYPE, 0)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDBColumnType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getBindDisplayType(ByRef paraDr As DataRow) As Integer
        Dim iType As Integer
        Try
            iType = Me.funcDs.setDrData(paraDr, c_DISP_TYPE, 0)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindDisplayType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getBindCodeListID(ByRef paraDr As DataRow) As String
        Dim strID As String
        Try
            strID = Me.funcDs.setDrData(paraDr, c_DISP_TYPE_CODE_LIST_ID, "")
            Return strID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[BindCodeListID情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Reads DISP_TYPE_CODE_LIST_TYPE and passes 11 rather than 0 as setDrData's third argument.
    ''' </summary>
    Public Function getBindCodeListType(ByRef paraDr As DataRow) As Integer
        Dim iType As Integer
        Try
            iType = Me.funcDs.setDrData(paraDr, c_DISP_TYPE_CODE_LIST_TYPE, 11)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getBindCodeListType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Collects the DATA_ID of every SINGLE_DB_DATA row in table order; a definition whose table
    ''' has no rows returns an empty list.
    ''' </summary>
    Public Function getSingleDataIDArray() As ArrayList
        Try
            Dim aryList As New ArrayList
            Dim idAryDr() As DataRow
            idAryDr = dsXml.Tables(c_SINGLE_DB_DATA).Select()
            If IsNothing(idAryDr) Then
                Return aryList
            End If
            If idAryDr.Length = 0 Then
                Return aryList
            End If
            For i As Integer = 0 To idAryDr.Length - 1
                aryList.Add(idAryDr(i).Item(c_DATA_ID))
            Next
            Return aryList
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[CodeListArray情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Resolves a DATA_ID to its SQL_ID. When no row matches it throws instead of returning "", and
    ''' with duplicates only the first row counts.
    ''' </summary>
    Public Function getSingleDBSQLID(ByVal strDataID As String) As String
        Try
            Dim SQLID As String
            Dim drAry() As DataRow = dsXml.Tables(c_SINGLE_DB_DATA).Select("DATA_ID='" & strDataID & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[SingleDBSQLID情報取得：該当定義なし" & strDataID & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[SingleDBSQLID情報取得：該当定義なし" & strDataID & "]")
            End If
            ' CStr on a DBNull value fails, so a blank SQL_ID also ends as ScreenException.
            SQLID = CStr(drAry(0).Item(c_SQL_ID))
            Return SQLID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDBSQLID情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as getSingleDBSQLID but returns the DB_ENGINE column.
    ''' </summary>
    Public Function getSingleDBEngineName(ByVal strDataID As String) As String
        Try
            Dim engineName As String
            Dim drAry() As DataRow = dsXml.Tables(c_SINGLE_DB_DATA).Select("DATA_ID='" & strDataID & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[SingleDBEngineName情報取得：該当定義なし" & strDataID & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[SingleDBEngineName情報取得：該当定義なし" & strDataID & "]")
            End If
            engineName = CStr(drAry(0).Item(c_DB_ENGINE))
            Return engineName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[SingleDBEngineName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Only a WHERE_CHAIN_USED value of "FALSE" in any casing disables the flag; a missing column,
    ''' an empty value or any other text yields True.
    ''' </summary>
    Public Function getSingleDBWhereChainUsed(ByVal strDataID As String) As Boolean
        Try
            Dim drChainUsed As DataRow
            ' Indexing (0) directly means an unknown DATA_ID throws, and the exception is
            ' rewrapped as ScreenException.
            drChainUsed = dsXml.Tables(c_SINGLE_DB_DATA).Select("DATA_ID='" & strDataID & "' ")(0)
            If Me.funcDs.chkColumnExists(drChainUsed, c_WHERE_CHAIN_USED) = False Then
                Return True
            End If
            If drChainUsed.Item(c_WHERE_CHAIN_USED).ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBWhereChainUsed情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Same rule as getSingleDBWhereChainUsed, applied to WHERE_USER_USED: only "FALSE" returns
    ''' False.
    ''' </summary>
    Public Function getSingleDBWhereUserUsed(ByVal strDataID As String) As Boolean
        Try
            Dim drUserUsed As DataRow
            drUserUsed = dsXml.Tables(c_SINGLE_DB_DATA).Select("DATA_ID='" & strDataID & "' ")(0)
            If Me.funcDs.chkColumnExists(drUserUsed, c_WHERE_USER_USED) = False Then
                Return True
            End If
            If drUserUsed.Item(c_WHERE_USER_USED).ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBWhereChainUsed情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Collects the CODE_LIST_ID of every CODE_LIST row; these are the IDs accepted by
    ''' getCodeListFileName and getCodeListKey.
    ''' </summary>
    Public Function getCodeListArray() As ArrayList
        Try
            Dim aryList As New ArrayList
            Dim listAryDr() As DataRow
            listAryDr = dsXml.Tables(c_CODE_LIST).Select()
            If IsNothing(listAryDr) Then
                Return aryList
            End If
            If listAryDr.Length = 0 Then
                Return aryList
            End If
            For i As Integer = 0 To listAryDr.Length - 1
                aryList.Add(listAryDr(i).Item(c_CODE_LIST_ID))
            Next
            Return aryList
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[CodeListArray情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Resolves a code list ID to the XML file that holds the list; an unknown ID throws
    ''' ScreenException.
    ''' </summary>
    Public Function getCodeListFileName(ByVal strCodeListID As String) As String
        Try
            Dim xmlFileName As String
            Dim drAry() As DataRow = dsXml.Tables(c_CODE_LIST).Select("CODE_LIST_ID='" & strCodeListID & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[CodeListFileName情報取得：該当定義なし" & strCodeListID & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[CodeListFileName情報取得：該当定義なし" & strCodeListID & "]")
            End If
            xmlFileName = CStr(drAry(0).Item(c_CODE_LIST_FILE))
            Return xmlFileName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[CodeListFileName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Resolves a code list ID to its CODE_LIST_KEY, using the same first-match rule as
    ''' getCodeListFileName.
    ''' </summary>
    Public Function getCodeListKey(ByVal strCodeListID As String) As String
        Try
            Dim strCodeKey As String
            Dim drAry() As DataRow = dsXml.Tables(c_CODE_LIST).Select("CODE_LIST_ID='" & strCodeListID & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[CodeListKey情報取得：該当定義なし" & strCodeListID & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[CodeListKey情報取得：該当定義なし" & strCodeListID & "]")
            End If
            strCodeKey = CStr(drAry(0).Item(c_CODE_LIST_KEY))
            Return strCodeKey
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[CodeListKey情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Free-form name/value lookup in the EXTRA table; an unknown name throws rather than returning
    ''' "", so optional settings need the caller to catch.
    ''' </summary>
    Public Function getExtraValue(ByVal strExtraName As String) As String
        Try
            Dim strValue As String
            Dim drAry() As DataRow = dsXml.Tables(c_EXTRA).Select("EXTRANAME='" & strExtraName & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[ExtraValue情報取得：該当定義なし" & strExtraName & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[ExtraValue情報取得：該当定義なし" & strExtraName & "]")
            End If
            strValue = CStr(drAry(0).Item(c_EXTRAVALUE))
            Return strValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[ExtraValue情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Row-based form of the WHERE_CHAIN_USED rule: it defaults to True unless the value reads
    ''' "FALSE".
    ''' </summary>
    Public Function getDBWhereChainUsed(ByRef paraDr As DataRow) As Boolean
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_WHERE_CHAIN_USED) = False Then
                Return True
            End If
            If paraDr.Item(c_WHERE_CHAIN_USED).ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBWhereChainUsed情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Row-based form of the WHERE_USER_USED rule, with the same default of True.
    ''' </summary>
    Public Function getDBWhereUserUsed(ByRef paraDr As DataRow) As Boolean
        Try
            If Me.funcDs.chkColumnExists(paraDr, c_WHERE_USER_USED) = False Then
                Return True
            End If
            If paraDr.Item(c_WHERE_USER_USED).ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[DBWhereUserUsed情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Returns DISP_COMMON_WHERE from the first DISP_COMMON row. A missing table or an empty one
    ''' yields "", so the common condition is optional.
    ''' </summary>
    Public Function getDispCommonWhere() As String
        Try
            If (dsXml.Tables.Contains(c_DISP_COMMON)) Then
                Dim drAry() As DataRow = dsXml.Tables(c_DISP_COMMON).Select()
                If (drAry.Length > 0) Then
                    Return drAry(0).Item(c_DISP_COMMON_WHERE)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getDispCommonWhere情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Keyed form: it picks the first DISP_COMMON row whose DISP_COMMON_KEY matches and returns ""
    ''' when none does.
    ''' </summary>
    Public Function getDispCommonWhere(ByVal strKey As String) As String
        Try
            If (dsXml.Tables.Contains(c_DISP_COMMON)) Then
                Dim drAry() As DataRow = dsXml.Tables(c_DISP_COMMON).Select("DISP_COMMON_KEY ='" & strKey & "'")
                If (drAry.Length > 0) Then
                    Return drAry(0).Item(c_DISP_COMMON_WHERE)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getDispCommonWhere情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns DISP_COMMON_SORT from the first DISP_COMMON row, or "" when the table is missing or
    ''' empty.
    ''' </summary>
    Public Function getDispCommonSort() As String
        Try
            If (dsXml.Tables.Contains(c_DISP_COMMON)) Then
                Dim drAry() As DataRow = dsXml.Tables(c_DISP_COMMON).Select()
                If (drAry.Length > 0) Then
                    Return drAry(0).Item(c_DISP_COMMON_SORT)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getDispCommonSort情報取得：" & ex.Message & "]")
        End Try
    End Function
    ''' <summary>
    ''' Keyed form of getDispCommonSort, matching on DISP_COMMON_KEY.
    ''' </summary>
    Public Function getDispCommonSort(ByVal strKey As String) As String
        Try
            If (dsXml.Tables.Contains(c_DISP_COMMON)) Then
                Dim drAry() As DataRow = dsXml.Tables(c_DISP_COMMON).Select("DISP_COMMON_KEY ='" & strKey & "'")
                If (drAry.Length > 0) Then
                    Return drAry(0).Item(c_DISP_COMMON_SORT)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getDispCommonSort情報取得：" & ex.Message & "]")
        End Try
    End Function


    ''' <summary>
    ''' オブジェクト初期値取得
    ''' </summary>
    Public Function getInitValue(ByVal strObjName As String) As String
        Try
            If (dsXml.Tables.Contains(c_DISP_INIT_VALUE)) Then
                ' A missing DISP_INIT_VALUE table or an object with no entry both yield "", so an
                ' initial value is optional per object.
                Dim drAry() As DataRow = dsXml.Tables(c_DISP_INIT_VALUE).Select("OBJ_NAME= '" & strObjName & "'")
                If (drAry.Length > 0) Then
                    Return drAry(0).Item(c_INIT_VALUE)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[オブジェクト初期値取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads GRID_DATA_SQL_ID from the GRID_SETTING row for the grid; an unknown grid name throws
    ''' ScreenException.
    ''' </summary>
    Public Function getGridDBSQLID(ByVal strGridName As String) As String
        Try
            Dim strGridDBSqlID As String
            Dim drAry() As DataRow = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridDBSQLID情報取得：該当定義なし" & strGridName & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridDBSQLID情報取得：該当定義なし" & strGridName & "]")
            End If
            strGridDBSqlID = CStr(drAry(0).Item(c_GRID_DATA_SQL_ID))
            Return strGridDBSqlID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBSQLID情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads GRID_DATA_DBENGINE from the grid's GRID_SETTING row.
    ''' </summary>
    Public Function getGridDBEngineName(ByVal strGridName As String) As String
        Try
            Dim strDBEngineName As String
            Dim drAry() As DataRow = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridDBEngineName情報取得：該当定義なし" & strGridName & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridDBEngineName情報取得：該当定義なし" & strGridName & "]")
            End If
            strDBEngineName = CStr(drAry(0).Item(c_GRID_DATA_DBENGINE))
            Return strDBEngineName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBEngineName情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads GRID_DB_COL_UNIQ_KEY from the grid's GRID_SETTING row.
    ''' </summary>
    Public Function getGridDBColUniqKey(ByVal strGridName As String) As String
        Try
            Dim strUniekey As String
            Dim drAry() As DataRow = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")
            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColUniqKey情報取得：該当定義なし" & strGridName & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColUniqKey情報取得：該当定義なし" & strGridName & "]")
            End If
            strUniekey = CStr(drAry(0).Item(c_GRID_DB_COL_UNIQ_KEY))
            Return strUniekey
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColUniqKey情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Applies the WHERE_CHAIN_USED rule to a grid: True unless the value reads "FALSE"; an unknown
    ''' grid throws.
    ''' </summary>
    Public Function getGridDBWhereChainUsed(ByVal strGridName As String) As Boolean
        Try
            Dim drChainUsed As DataRow
            drChainUsed = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")(0)
            If Me.funcDs.chkColumnExists(drChainUsed, c_WHERE_CHAIN_USED) = False Then
                Return True
            End If
            If drChainUsed.Item(c_WHERE_CHAIN_USED).ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBWhereChainUsed情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Applies the WHERE_USER_USED rule to a grid, with the same default of True.
    ''' </summary>
    Public Function getGridDBWhereUserUsed(ByVal strGridName As String) As Boolean
        Try
            Dim drUserUsed As DataRow
            drUserUsed = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")(0)
            If Me.funcDs.chkColumnExists(drUserUsed, c_WHERE_USER_USED) = False Then
                Return True
            End If
            If drUserUsed.Item(c_WHERE_USER_USED).ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBWhereUserUsed情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Defaults to 1 when the column is missing, empty or not an integer. For example "5" returns
    ''' 5, while "" or "abc" returns 1.
    ''' </summary>
    Public Function getGridDBMaxPage(ByVal strGridName As String) As Integer
        Dim wkStr As String = String.Empty

        Dim ipage As Integer = 1
        Dim drMaxPage As DataRow

        Try

            drMaxPage = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")(0)
            If Me.funcDs.chkColumnExists(drMaxPage, c_GRID_MAX_PAGE) = False Then
                Return ipage
            End If

            ' ToString turns a DBNull value into "", so a null value falls into the empty-string
            ' case below.
            wkStr = drMaxPage.Item(c_GRID_MAX_PAGE).ToString

            If wkStr = String.Empty Then
                Return ipage
            End If

            ' A failed TryParse overwrites ipage with 0, which is why the fallback below returns a
            ' literal 1 rather than ipage.
            If Integer.TryParse(wkStr, ipage) = True Then
                Return ipage
            End If
            Return 1

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[グリッド最大ページ数情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' Returns whether the given input type is enabled for the grid. A missing column or the value
    ''' "FALSE" means disabled, and any other present value means enabled. When enabled, startViewID
    ''' is set from the matching *_VIEW_ID column if that column exists.
    ''' </summary>
    Public Function getGridInputUse(ByVal strGridName As String, ByVal inputID As Integer, ByRef startViewID As Integer) As Boolean

        Dim wkStr As String = String.Empty

        Try
            Dim drUsed As DataRow
            drUsed = dsXml.Tables(c_GRID_SETTING).Select("GRID_NAME='" & strGridName & "' ")(0)

            ' Each case follows the same order: first the enable flag, then the optional view ID.
            ' Input types other than these three return False.
            Select Case inputID
                Case DataGridInputType.QUANTITY_TYPE
                    If Me.funcDs.chkColumnExists(drUsed, c_INPUT_QUANT) = False Then
                        Return False
                    End If
                    If drUsed.Item(c_INPUT_QUANT).ToString.ToUpper = "FALSE" Then
                        Return False
                    End If
                    ' When the view ID column is absent, startViewID keeps whatever value the
                    ' caller passed in.
                    If Me.funcDs.chkColumnExists(drUsed, c_INPUT_QUANT_VIEW_ID) Then
                        wkStr = drUsed(c_INPUT_QUANT_VIEW_ID).ToString
                        If wkStr = String.Empty Then
                            startViewID = 0
                        End If
                        ' A value that is present but not numeric also leaves startViewID at 0,
                        ' because TryParse writes 0 when parsing fails.
                        Integer.TryParse(wkStr, startViewID)
                    End If
                Case DataGridInputType.UNITPRICE_TYPE
                    If Me.funcDs.chkColumnExists(drUsed, c_INPUT_UNIT) = False Then
                        Return False
                    End If
                    If drUsed.Item(c_INPUT_UNIT).ToString.ToUpper = "FALSE" Then
                        Return False
                    End If
                    If Me.funcDs.chkColumnExists(drUsed, c_INPUT_UNIT_VIEW_ID) Then
                        wkStr = drUsed(c_INPUT_UNIT_VIEW_ID).ToString
                        If wkStr = String.Empty Then
                            startViewID = 0
                        End If
                        Integer.TryParse(wkStr, startViewID)
                    End If
                Case DataGridInputType.KG_WEIGHT_TYPE
                    If Me.funcDs.chkColumnExists(drUsed, c_INPUT_WEIGHT) = False Then
                        Return False
                    End If
                    If drUsed.Item(c_INPUT_WEIGHT).ToString.ToUpper = "FALSE" Then
                        Return False
                    End If
                    If Me.funcDs.chkColumnExists(drUsed, c_INPUT_WEIGHT_VIEW_ID) Then
                        wkStr = drUsed(c_INPUT_WEIGHT_VIEW_ID).ToString
                        If wkStr = String.Empty Then
                            startViewID = 0
                        End If
                        Integer.TryParse(wkStr, startViewID)
                    End If

                Case Else
                    Return False
            End Select

            Return True


        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[入力方式使用有無情報取得：" & ex.Message & "]")
        End Try

    End Function

    ''' <summary>
    ''' The getGrid wrappers delegate to the matching getBind accessor, so a failure carries both
    ''' the Bind label and the Grid label.
    ''' </summary>
    Public Function getGridCodeListID(ByRef paraDr As DataRow) As String
        Dim strID As String
        Try
            strID = getBindCodeListID(paraDr)
            Return strID
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridCodeListID情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getGridDafaultValue(ByRef paraDr As DataRow) As String
        Dim strDaffaultValue As String
        Try
            strDaffaultValue = getBindDafaultValue(paraDr)
            Return strDaffaultValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDafaultValue情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getGridBindType(ByRef paraDr As DataRow) As Integer
        Dim strDaffaultValue As Integer
        Try
            strDaffaultValue = getBindType(paraDr)
            Return strDaffaultValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridBindType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getGridDBColumnName(ByRef paraDr As DataRow) As String
        Dim strColname As String
        Try
            strColname = getBindDBColumnName(paraDr)
            Return strColname
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColumnName情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getGridDBColumnType(ByRef paraDr As DataRow) As Integer
        Dim iType As Integer
        Try
            iType = getBindDBColumnType(paraDr)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColumnType情報取得：" & ex.Message & "]")

        End Try
    End Function

    Public Function getGridDisplayType(ByRef paraDr As DataRow) As Integer
        Dim iType As Integer
        Try
            iType = getBindDisplayType(paraDr)
            Return iType
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDisplayType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Returns COL_NO as text, with "" as setDrData's third argument; grid column numbers are
    ''' stored and compared as two-digit text (see getGridDBInfoFromColNo).
    ''' </summary>
    Public Function getGridColNo(ByRef paraDr As DataRow) As String

        Try
            getGridColNo = Me.funcDs.setDrData(paraDr, c_COL_NO, "")
            Return getGridColNo
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColNo情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Reads CELL_TITLE, the header text for a grid column row.
    ''' </summary>
    Public Function getGridCellTitle(ByRef paraDr As DataRow) As String

        Try
            getGridCellTitle = Me.funcDs.setDrData(paraDr, c_CELL_TITLE, "")
            Return getGridCellTitle
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridCellTitle情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' A non-numeric or missing CELL_TITLE_SIZE gives 9. A numeric value is read a second time and
    ''' converted to Integer on return.
    ''' </summary>
    Public Function getGridCellTitleFontSize(ByRef paraDr As DataRow) As Integer

        Try
            If IsNumeric(Me.funcDs.setDrData(paraDr, c_CELL_TITLE_SIZE, "")) Then
                Return Me.funcDs.setDrData(paraDr, c_CELL_TITLE_SIZE, "")
            End If
            Return 9
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' COL_TYPE is used only when it is numeric; otherwise the result is 0.
    ''' </summary>
    Public Function getGridColType(ByRef paraDr As DataRow) As Integer

        Try
            If IsNumeric(Me.funcDs.setDrData(paraDr, c_COL_TYPE, "")) Then
                Return Me.funcDs.setDrData(paraDr, c_COL_TYPE, "")
            End If
            Return 0
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColType情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' COL_WIDTH is used only when it is numeric; otherwise the result is 0.
    ''' </summary>
    Public Function getGridColWidth(ByRef paraDr As DataRow) As Integer

        Try
            If IsNumeric(Me.funcDs.setDrData(paraDr, c_COL_WIDTH, "")) Then
                Return Me.funcDs.setDrData(paraDr, c_COL_WIDTH, "")
            End If
            Return 0
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColWidth情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Sorting is off unless SORT is present and reads "TRUE" in any casing.
    ''' </summary>
    Public Function getGridColSort(ByRef paraDr As DataRow) As Boolean

        Try
            If Me.funcDs.chkColumnExists(paraDr, c_SORT) = False Then
                Return False
            End If
            If paraDr.Item(c_SORT).ToString.ToUpper = "TRUE" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColSort情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Returns the GRID_DATA_BIND rows for a grid, optionally narrowed to one view, ordered by
    ''' COL_NO. When nothing matches it throws rather than returning an empty array.
    ''' </summary>
    Public Sub getGridColInfo(ByVal strGridName As String, ByRef drAry() As DataRow, Optional ByVal strViewID As String = "")
        Try
            If strViewID = String.Empty Then
                ' The sort is on COL_NO; when the column holds text, this only gives numeric order
                ' if the numbers are zero-padded ("02" before "10").
                drAry = dsXml.Tables(c_GRID_DATA_BIND).Select("GRID_NAME='" & strGridName & "' ", c_COL_NO)
            Else
                drAry = dsXml.Tables(c_GRID_DATA_BIND).Select("GRID_NAME='" & strGridName & "' AND GRID_VIEW_ID='" & strViewID & "' ", c_COL_NO)
            End If

            If IsNothing(drAry) Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridColInfo情報取得：該当定義なし" & strGridName & ":" & strViewID & "]")
            End If
            If drAry.Length = 0 Then
                Throw New ScreenException("画面制御定義ファイルエラー[getGridColInfo情報取得：該当定義なし" & strGridName & ":" & strViewID & "]")
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColInfo情報取得：" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the COL_PROPERTY child rows of a grid column row through the relation that
    ''' DataSet.ReadXml creates for nested elements. When that relation does not exist, drAry is
    ''' left as the caller passed it.
    ''' </summary>
    Public Sub getGridColPropertyInfo(ByRef paraDr As DataRow, ByRef drAry() As DataRow)
        Try
            If paraDr.Table.ChildRelations.Contains("GRID_DATA_BIND_COL_PROPERTY") Then
                drAry = paraDr.GetChildRows("GRID_DATA_BIND_COL_PROPERTY")
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColPropertyInfo情報取得：" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Reads COL_PROPERTY_NAME from a child row returned by getGridColPropertyInfo.
    ''' </summary>
    Public Function getGridColPropertyName(ByRef paraDr As DataRow) As String

        Try
            getGridColPropertyName = Me.funcDs.setDrData(paraDr, c_COL_PROPERTY_NAME, "")
            Return getGridColPropertyName
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColPropertyName情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Reads COL_PROPERTY_VALUE from the same child row.
    ''' </summary>
    Public Function getGridColPropertyValue(ByRef paraDr As DataRow) As String

        Try
            getGridColPropertyValue = Me.funcDs.setDrData(paraDr, c_COL_PROPERTY_VALUE, "")
            Return getGridColPropertyValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridColPropertyValue情報取得：" & ex.Message & "]")

        End Try

    End Function

    ''' <summary>
    ''' Finds the grid column with the given number and returns its DB column name (type 1) or DB
    ''' column type as text (type 2). When no column matches it returns an empty string.
    ''' </summary>
    Public Function getGridDBInfoFromColNo(ByVal strGridName As String, ByVal colNo As Integer, ByVal type As Integer, Optional ByVal strViewID As String = "") As String

        Try
            ' The number is padded to two digits to match the stored text: 3 becomes "03", 12
            ' stays "12", and 123 becomes "123".
            Dim wColNo As String = String.Format("{0:D2}", colNo)
            Dim drAry() As DataRow = Nothing
            If strViewID = String.Empty Then
                drAry = dsXml.Tables(c_GRID_DATA_BIND).Select("GRID_NAME='" & strGridName & "' AND COL_NO = '" & wColNo & "'")
            Else
                drAry = dsXml.Tables(c_GRID_DATA_BIND).Select("GRID_NAME='" & strGridName & "' AND GRID_VIEW_ID='" & strViewID & "' AND COL_NO = '" & wColNo & "'")
            End If

            If drAry.Length = 0 Then
                Return String.Empty
            End If

            ' Any type other than 1 or 2 matches no case, so the function reaches End Function
            ' without an explicit Return.
            Select Case type
                Case 1
                    Return Me.funcDs.setDrData(drAry(0), c_DB_COLUMN_NAME, "")
                Case 2
                    Return Me.funcDs.setDrData(drAry(0), c_DB_COLUMN_TYPE, "")
            End Select

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColFromColNo情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Returns the CONDITION_SETTING child rows of a grid column row through the nested relation;
    ''' drAry is left unchanged when there is no such relation.
    ''' </summary>
    Public Sub getGridConditionPropertyInfo(ByRef paraDr As DataRow, ByRef drAry() As DataRow)
        Try
            If paraDr.Table.ChildRelations.Contains("GRID_DATA_BIND_CONDITION_SETTING") Then
                drAry = paraDr.GetChildRows("GRID_DATA_BIND_CONDITION_SETTING")
            End If
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridConditionPropertyInfo情報取得：" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Reads CONDITON_VALUE (spelled as in the XML) from a condition row.
    ''' </summary>
    Public Function getGridConditionValue(ByRef paraDr As DataRow) As String

        Try
            getGridConditionValue = Me.funcDs.setDrData(paraDr, c_CONDITON_VALUE, "")
            Return getGridConditionValue
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridConditionValue情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Reads CONDITON_BACKCOLOR as text; turning it into a color is left to the caller.
    ''' </summary>
    Public Function getGridConditionBackColor(ByRef paraDr As DataRow) As String

        Try
            getGridConditionBackColor = Me.funcDs.setDrData(paraDr, c_CONDITON_BACKCOLOR, "")
            Return getGridConditionBackColor
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridConditionBackColor情報取得：" & ex.Message & "]")

        End Try
    End Function

    ''' <summary>
    ''' Returns the GRID_COMBO_SET rows for a grid, optionally for one view. When the table is
    ''' missing, drAry is left as the caller passed it, and no match gives an empty array.
    ''' </summary>
    Public Sub getMRComboSetInfo(ByVal strGridName As String, ByRef drAry() As DataRow, Optional ByVal strViewID As String = "")
        Try

            If dsXml.Tables.Contains(c_GRID_COMBO_SET) = False Then
                Exit Sub
            End If

            If strViewID = String.Empty Then
                drAry = dsXml.Tables(c_GRID_COMBO_SET).Select("GRID_NAME='" & strGridName & "' ")
            Else
                drAry = dsXml.Tables(c_GRID_COMBO_SET).Select("GRID_NAME='" & strGridName & "' AND GRID_VIEW_ID='" & strViewID & "' ")
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetInfo情報取得：" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Same as getMRComboSetInfo but also filters on COMBO_BIND_COLUMN, so a grid can have
    ''' different combo sources per bound DB column.
    ''' </summary>
    Public Sub getMRComboSetInfoFromBindDBColumn(ByVal strGridName As String, ByRef drAry() As DataRow, ByVal bindDBColName As String, Optional ByVal strViewID As String = "")
        Try

            If dsXml.Tables.Contains(c_GRID_COMBO_SET) = False Then
                Exit Sub
            End If

            If strViewID = String.Empty Then
                drAry = dsXml.Tables(c_GRID_COMBO_SET).Select("GRID_NAME='" & strGridName & "' AND COMBO_BIND_COLUMN='" & bindDBColName & "' ")
            Else
                drAry = dsXml.Tables(c_GRID_COMBO_SET).Select("GRID_NAME='" & strGridName & "' AND COMBO_BIND_COLUMN='" & bindDBColName & "' AND GRID_VIEW_ID='" & strViewID & "' ")
            End If

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetInfoFromBindDBColumn情報取得：" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Reads COMBO_MAKE_TYPE with 0 as setDrData's third argument.
    ''' </summary>
    Public Function getMRComboSetMakeType(ByRef paraDr As DataRow) As Integer
        Try
            Return Me.funcDs.setDrData(paraDr, c_COMBO_MAKE_TYPE, 0)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetMakeType情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' The accessors from here on read one text column each from a GRID_COMBO_SET row, passing
    ''' String.Empty as setDrData's third argument.
    ''' </summary>
    Public Function getMRComboSetSource(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_COMBO_MAKE_SOURCE, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetSource情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetBindColumn(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_COMBO_BIND_COLUMN, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetBindColumn情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' The SOURCE_COLUMN_* accessors name columns in the combo's source data; the DB_COLUMN_*
    ''' accessors below name columns on the grid's DB side.
    ''' </summary>
    Public Function getMRComboSetSourceColumnCD(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_SOURCE_COLUMN_CD, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetSourceColumnCD情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetSourceColumnGLN(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_SOURCE_COLUMN_GLN, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetSourceColumnGLN情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetSourceColumnNAME(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_SOURCE_COLUMN_NAME, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetSourceColumnNAME情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetSourceColumnKANA(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_SOURCE_COLUMN_KANA, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetSourceColumnKANA情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetDBColumnCD(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_DB_COLUMN_CD, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetDBColumnCD情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetDBColumnGLN(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_DB_COLUMN_GLN, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetDBColumnGLN情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads the shared DB_COLUMN_NAME column, the same column that grid and single bindings use
    ''' for their DB column name.
    ''' </summary>
    Public Function getMRComboSetDBColumnNAME(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_DB_COLUMN_NAME, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetDBColumnNAME情報取得：" & ex.Message & "]")
        End Try
    End Function

    Public Function getMRComboSetDBColumnKANA(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_DB_COLUMN_KANA, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetDBColumnKANA情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reads COMBO_LINK_COLUMN from the combo setting row.
    ''' </summary>
    Public Function getMRComboSetLinkColumn(ByRef paraDr As DataRow) As String
        Try
            Return Me.funcDs.setDrData(paraDr, c_COMBO_LINK_COLUMN, String.Empty)
        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getMRComboSetLinkColumn情報取得：" & ex.Message & "]")
        End Try
    End Function

    ''' <summary>
    ''' Reverse of getGridDBInfoFromColNo: it finds the first grid column bound to a DB column name
    ''' and returns its column number, for example COL_NO "03" becomes 3.
    ''' </summary>
    Public Function getGridDBColNoFromDBColName(ByVal strGridName As String, ByVal DBColName As String, Optional ByVal strViewID As String = "") As Integer
        Try
            Dim drAry() As DataRow = Nothing

            If strViewID = String.Empty Then
                drAry = dsXml.Tables(c_GRID_DATA_BIND).Select("GRID_NAME='" & strGridName & "' AND DB_COLUMN_NAME = '" & DBColName & "'")
            Else
                drAry = dsXml.Tables(c_GRID_DATA_BIND).Select("GRID_NAME='" & strGridName & "' AND GRID_VIEW_ID='" & strViewID & "' AND DB_COLUMN_NAME = '" & DBColName & "'")
            End If

            ' 0 stands for not found, so column numbering is expected to start at 1 or above.
            If drAry.Length = 0 Then Return 0

            ' COL_NO is read with 0 as setDrData's third argument and converted to Integer on
            ' return.
            Return Me.funcDs.setDrData(drAry(0), c_COL_NO, 0)

        Catch ex As Exception
            Throw New ScreenException("画面制御定義ファイルエラー[getGridDBColNoFromDBColName情報取得：" & ex.Message & "]")
        End Try
    End Function

End Class

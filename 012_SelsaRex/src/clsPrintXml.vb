'帳票定義XMLの読込クラス
'  システム設定(SYSCONF)の REPORT_SET_FILE が指す帳票ごとの定義ファイルを読み、帳票の各ファイル名・取得/更新SQL・
'  DB項目とXSD項目の対応(DATA_MAP)・コードリスト(CODE_LIST)を返す。
'  定義形式:
'  <REPORT_DEFINE>
'    <REPORT><REPORT_ID/><XSD_FILE/><RPT_FILE/><GN_SET_FILE/><SELECT_DB_ENGINE/><SELECT_SQL_ID/>
'            <UPDATE_DB_ENGINE/><UPDATE_SQL_ID/><UPDATE_DATA_COLUMN/></REPORT>
'    <SELECT_SQL><SQL_KEY/><DB_ENGINE/><SQL_ID/></SELECT_SQL>...                  (getDBdata(キー, ...) 用)
'    <DATA_MAP><DB_COLUMN/><XSD_COLUMN/><CODE_LIST_NAME/><CODE_KEY/><CODE_SPLIT/></DATA_MAP>...
'    <CODE_LIST><CODE_LIST_NAME/><CODE_LIST_FILE/></CODE_LIST>...                 (ファイルは DIR_CHAIN_XML から)
'  </REPORT_DEFINE>
Public Class clsPrintXml

    Private Const c_REPORT As String = "REPORT"
    Private Const c_SELECT_SQL As String = "SELECT_SQL"
    Private Const c_DATA_MAP As String = "DATA_MAP"
    Private Const c_CODE_LIST As String = "CODE_LIST"

    Private DefDs As DataSet
    Private strErrMsg As String

    ''' <summary>
    ''' Set by initReadXml and getDataMapDataRowAry on failure, and never cleared on success.
    ''' </summary>
    Public Property ERR_MSG() As String
        Get
            Return strErrMsg
        End Get
        Set(ByVal Value As String)
            strErrMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be called before any getter, since all of them read DefDs. ReadXml infers a table for
    ''' each repeated element and a column for each child element.
    ''' </summary>
    Public Function initReadXml(ByVal strFile As String) As Boolean
        Try
            If IO.File.Exists(strFile) = False Then
                ERR_MSG = "帳票定義XMLが存在しません" & vbCrLf & strFile
                Return False
            End If
            DefDs = New DataSet
            DefDs.ReadXml(strFile)
            ' At least one REPORT row is required because every report getter reads row 0.
            If DefDs.Tables.Contains(c_REPORT) = False OrElse DefDs.Tables(c_REPORT).Rows.Count = 0 Then
                ERR_MSG = "帳票定義XMLに REPORT がありません" & vbCrLf & strFile
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Any missing-file, parse or read error ends as False with a message rather than an
            ' exception.
            ERR_MSG = "帳票定義XMLの読込みに失敗しました" & vbCrLf & ex.Message
            Return False
        End Try
    End Function

#Region "帳票"
    ''' <summary>
    ''' Every getter in this region reads the first REPORT row through getItem, so an absent element
    ''' gives "".
    ''' </summary>
    Public Function getReportID() As String
        Return getReportItem("REPORT_ID")
    End Function

    Public Function getXSDFileName() As String
        Return getReportItem("XSD_FILE")
    End Function

    Public Function getRptFileName() As String
        Return getReportItem("RPT_FILE")
    End Function

    Public Function getGNSetFileName() As String
        Return getReportItem("GN_SET_FILE")
    End Function

    Public Function getSelctDBEngine() As String
        Return getReportItem("SELECT_DB_ENGINE")
    End Function

    Public Function getSelctSQL_ID() As String
        Return getReportItem("SELECT_SQL_ID")
    End Function

    Public Function getUpdateDBEngine() As String
        Return getReportItem("UPDATE_DB_ENGINE")
    End Function

    Public Function getUpdateSQL_ID() As String
        Return getReportItem("UPDATE_SQL_ID")
    End Function

    Public Function getUpdateDataColumnName() As String
        Return getReportItem("UPDATE_DATA_COLUMN")
    End Function
#End Region

#Region "キー指定の取得SQL"
    Public Function getSelctDBEngine_fromKey(ByVal strKey As String) As String
        Return getItem(findSelectRow(strKey), "DB_ENGINE")
    End Function

    Public Function getSelectSQL_ID_fromKey(ByVal strKey As String) As String
        Return getItem(findSelectRow(strKey), "SQL_ID")
    End Function

    ''' <summary>
    ''' Returns the first SELECT_SQL row whose trimmed key matches exactly; with no table or no
    ''' match it returns Nothing, and the callers then get "" from getItem.
    ''' </summary>
    Private Function findSelectRow(ByVal strKey As String) As DataRow
        If DefDs.Tables.Contains(c_SELECT_SQL) = False Then Return Nothing
        For Each dr As DataRow In DefDs.Tables(c_SELECT_SQL).Rows
            If getItem(dr, "SQL_KEY") = strKey Then Return dr
        Next
        Return Nothing
    End Function
#End Region

#Region "項目対応"
    Public Function getDataMapDataRowAry(ByRef drAry() As DataRow) As Boolean
        If DefDs.Tables.Contains(c_DATA_MAP) = False Then
            ERR_MSG = "帳票定義XMLに DATA_MAP がありません"
            Return False
        End If
        ' An empty filter selects every row in the table.
        drAry = DefDs.Tables(c_DATA_MAP).Select("")
        Return True
    End Function

    Public Function getDBColumnName(ByVal dr As DataRow) As String
        Return getItem(dr, "DB_COLUMN")
    End Function

    Public Function getXSDColumnName(ByVal dr As DataRow) As String
        Return getItem(dr, "XSD_COLUMN")
    End Function

    ''' <summary>コードリスト名。書かれていない項目は DBNull</summary>
    Public Function getCodeListName(ByVal dr As DataRow) As Object
        ' Unlike getItem, the value is not trimmed and DBNull is kept, so callers can tell an
        ' absent value from an empty one.
        If dr.Table.Columns.Contains("CODE_LIST_NAME") = False Then Return DBNull.Value
        Return dr("CODE_LIST_NAME")
    End Function

    Public Function getCodeListkey(ByVal dr As DataRow) As String
        Return getItem(dr, "CODE_KEY")
    End Function

    ''' <summary>コードリスト変換の方法(1, 2。それ以外は変換しない)</summary>
    Public Function getCodeListSplit(ByVal dr As DataRow) As Integer
        ' A missing or non-numeric value gives 0, and "2" gives 2.
        Dim strValue As String = getItem(dr, "CODE_SPLIT")
        If IsNumeric(strValue) = False Then Return 0
        Return CInt(strValue)
    End Function
#End Region

#Region "コードリスト"
    Public Function getCodeListDataRowAry(ByRef drAry() As DataRow) As Boolean
        If DefDs.Tables.Contains(c_CODE_LIST) = False Then
            ' A definition without CODE_LIST is not an error; it yields an empty array and True.
            drAry = New DataRow() {}
        Else
            drAry = DefDs.Tables(c_CODE_LIST).Select("")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the same column as getCodeListName, but as a trimmed string with "" for a missing
    ''' value.
    ''' </summary>
    Public Function getCodeList(ByVal dr As DataRow) As String
        Return getItem(dr, "CODE_LIST_NAME")
    End Function

    Public Function getCodeListFile(ByVal dr As DataRow) As String
        Return getItem(dr, "CODE_LIST_FILE")
    End Function
#End Region

    Private Function getReportItem(ByVal strCol As String) As String
        Return getItem(DefDs.Tables(c_REPORT).Rows(0), strCol)
    End Function

    Private Function getItem(ByVal dr As DataRow, ByVal strCol As String) As String
        ' A null row, a missing column or DBNull gives "", and any other value is converted to
        ' text and trimmed.
        If IsNothing(dr) OrElse dr.Table.Columns.Contains(strCol) = False OrElse IsDBNull(dr(strCol)) Then Return ""
        Return CStr(dr(strCol)).Trim
    End Function

End Class

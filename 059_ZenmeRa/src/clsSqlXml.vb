'SQL定義XMLの解析クラス
'  clsBaseEngine が読み込んだ SQL_FILE_NAME のXML(複数ファイルはマージ済み)から、SQL_ID の行を取り出し、
'  各句(SELECT / FROM / JOIN / WHERE / GROUP BY / ORDER BY / UPDATE / SET / INSERT)を組み立てる。
'  定義形式: <SQL_DEFINE><SQL><SQL_ID/><TABLE_NAME/><SELECT/><JOIN/><WHERE/><GROUP_BY/><ORDER_BY/><SET/></SQL>...</SQL_DEFINE>
'  SELECT は列の並び(コンボの場合は「コード,名称」の列)、WHERE / SET は条件・代入の本文だけを書く。
Public Class clsSqlXml

    ''' <summary>
    ''' Name of the DataSet table that holds one row per SQL definition; findRow searches only this
    ''' table.
    ''' </summary>
    Private Const c_TABLE As String = "SQL"

    Public Function makeDataRowSelect(ByRef paraDs As DataSet, ByVal strSQL_ID As String) As DataRow
        ' The four makeDataRow functions return the same row; the caller picks which clause
        ' builders to apply.
        Return findRow(paraDs, strSQL_ID)
    End Function

    Public Function makeDataRowUpdate(ByRef paraDs As DataSet, ByVal strSQL_ID As String) As DataRow
        Return findRow(paraDs, strSQL_ID)
    End Function

    Public Function makeDataRowInsert(ByRef paraDs As DataSet, ByVal strSQL_ID As String) As DataRow
        Return findRow(paraDs, strSQL_ID)
    End Function

    Public Function makeComboDataRow(ByRef paraDs As DataSet, ByVal strSQL_ID As String) As DataRow
        Return findRow(paraDs, strSQL_ID)
    End Function

    Public Function getTableName(ByRef paraDr As DataRow) As String
        Return getItem(paraDr, "TABLE_NAME")
    End Function

    Public Function makeSelect(ByRef paraDr As DataRow) As String
        ' An empty SELECT definition gives "SELECT *" through makeComboColumn.
        Return "SELECT " & makeComboColumn(paraDr)
    End Function

    Public Function makeComboColumn(ByRef paraDr As DataRow) As String
        Dim strCol As String = getItem(paraDr, "SELECT")
        If strCol = "" Then strCol = "*"
        Return strCol
    End Function

    Public Function makeFrom(ByRef paraDr As DataRow) As String
        Return "FROM " & getTableName(paraDr)
    End Function

    Public Function makeJoin(ByRef paraDr As DataRow) As String
        ' JOIN text is returned as written with no keyword added, so the definition must contain
        ' the JOIN keyword itself.
        Return getItem(paraDr, "JOIN")
    End Function

    '定義のWHERE条件を、それまでに組み立てたWHERE句に AND で加える
    Public Function makeWhere(ByRef paraDr As DataRow, ByVal strWhere As String) As String
        Dim strCond As String = getItem(paraDr, "WHERE")
        If strCond = "" Then Return strWhere
        If IsNothing(strWhere) OrElse strWhere.Trim = "" Then Return "WHERE " & strCond
        Return strWhere.TrimEnd & " AND " & strCond
    End Function

    Public Function makeGroupBy(ByRef paraDr As DataRow) As String
        Return addKeyword("GROUP BY ", getItem(paraDr, "GROUP_BY"))
    End Function

    Public Function makeOrderBy(ByRef paraDr As DataRow) As String
        Return addKeyword("ORDER BY ", getItem(paraDr, "ORDER_BY"))
    End Function

    Public Function makeUpdate(ByRef paraDr As DataRow) As String
        Return "UPDATE " & getTableName(paraDr)
    End Function

    Public Function makeSet(ByRef paraDr As DataRow) As String
        Return addKeyword("SET ", getItem(paraDr, "SET"))
    End Function

    Public Function makeInsert(ByRef paraDr As DataRow) As String
        Return "INSERT INTO " & getTableName(paraDr)
    End Function

    ''' <summary>
    ''' The first row whose trimmed SQL_ID equals the argument wins, so among duplicate IDs after
    ''' merging the earliest row is used. A missing DataSet, table or ID gives Nothing.
    ''' </summary>
    Private Function findRow(ByVal paraDs As DataSet, ByVal strSQL_ID As String) As DataRow
        If IsNothing(paraDs) OrElse Not paraDs.Tables.Contains(c_TABLE) Then Return Nothing
        For Each dr As DataRow In paraDs.Tables(c_TABLE).Rows
            If getItem(dr, "SQL_ID") = strSQL_ID Then Return dr
        Next
        Return Nothing
    End Function

    Private Function getItem(ByVal paraDr As DataRow, ByVal strCol As String) As String
        ' A Nothing row, missing column or DBNull all read as "", so clause builders fall back to
        ' their empty form instead of throwing.
        If IsNothing(paraDr) OrElse Not paraDr.Table.Columns.Contains(strCol) OrElse IsDBNull(paraDr(strCol)) Then Return ""
        Return CStr(paraDr(strCol)).Trim
    End Function

    Private Function addKeyword(ByVal strKeyword As String, ByVal strBody As String) As String
        ' An empty body yields "" rather than a bare keyword such as "GROUP BY ".
        If strBody = "" Then Return ""
        Return strKeyword & strBody
    End Function

End Class

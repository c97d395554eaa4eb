' Wraps common DataRow and DataSet chores: reading a column with a fallback value, testing whether
' a table or column exists, mapping a column's or value's .NET type to a ClsCst type code, turning
' database values into strings, and writing a row value with a substitute for Nothing or DBNull.
' The type codes link the methods: setObj2DrNoNull picks its substitute through getColType, and
' CsvCol in ClsFuncStringEdit uses the same codes to decide quoting. The existence checks turn any
' exception into False, while the other methods rethrow.
Imports System.Data
Public Class ClsFuncDataSet
#Region " 設定処理関数 関連処理"

    ''' <summary>
    ''' Returns the row's value when the column exists and holds neither DBNull nor an empty string,
    ''' and otherwise returns orgValue, which is Nothing by default. AndAlso checks the column
    ''' first, so a missing column falls back instead of throwing.
    ''' </summary>
    Public Function setDrData(ByVal Dr As DataRow, ByVal strColName As String, Optional ByVal orgValue As Object = Nothing) As Object
        Try
            Dim Table As DataTable = Dr.Table ' DataRowからDataTableを参照

            Dim Value As Object = orgValue
            ' DataTableに該当カラムがある場合
            ' かつ, 設定されている値がNULL, DBNullでない場合
            ' かつ, 設定されている値が空白でない場合
            If Table.Columns.Contains(strColName) _
                    AndAlso Not IsDBNull(Dr(strColName)) _
                    AndAlso Not String.Empty.Equals(Dr(strColName)) Then
                Value = Dr(strColName)
            End If
            Return Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
#Region " Table参照関連処理"

    ''' <summary>
    ''' DataSetの中にテーブルが存在するか
    ''' </summary>
    Public Function chkTable(ByRef paraDs As DataSet, ByVal strTableName As String) As Boolean
        Try
            ' The copy is thrown away; only whether the lookup throws matters. A missing name
            ' makes Tables return Nothing, so Copy throws and the Catch gives False, as it also
            ' does for a Nothing DataSet.
            paraDs.Tables(strTableName).Copy()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' DataSetの中にテーブルが存在するか
    ''' </summary>
    Public Function chkTable(ByRef paraDs As DataSet, ByVal intTableNo As Integer) As Boolean
        Try
            ' An index outside the collection throws, and the Catch turns that into False.
            paraDs.Tables(intTableNo).Copy()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#End Region
#Region " Column参照関連処理"

    Public Function chkColumnExists(ByRef dr As DataRow, ByVal ColName As String) As Boolean
        Try
            ' Any exception, such as one from a Nothing row, becomes False rather than
            ' propagating.
            Return dr.Table.Columns.Contains(ColName)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function getColType(ByRef dr As DataRow, ByVal ColName As String) As Integer
        Try
            ' Classifies by the upper-cased name of the column's declared type. Double and Decimal
            ' share TYP_INTEGER with the whole-number types, and unlisted types such as Single or
            ' Byte give TYP_UNKNOWN.
            Select Case dr.Table.Columns(ColName).DataType.Name.ToUpper
                Case "STRING", "CHAR"
                    Return ClsCst.TYP_STRING
                Case "INT64", "INT32", "INT16", "INTEGER", "DOUBLE", "DECIMAL", "LONG", "SHORT"
                    Return ClsCst.TYP_INTEGER
                Case "DATETIME", "DATE"
                    Return ClsCst.TYP_DATE
                Case "BOOLEAN"
                    Return ClsCst.TYP_BOOLEAN
                Case Else
                    Return ClsCst.TYP_UNKNOWN
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getColType(ByVal item As Object) As Integer
        Try
            ' Nothing and DBNull are tested before GetType, which cannot run on Nothing. Unlike
            ' the row overload, this one classifies the runtime type of the value itself.
            If IsNothing(item) Then
                Return ClsCst.TYP_NOTHING
            End If
            If IsDBNull(item) Then
                Return ClsCst.TYP_DBNULL
            End If
            Select Case item.GetType.Name.ToUpper
                Case "STRING", "CHAR"
                    Return ClsCst.TYP_STRING
                Case "INT64", "INT32", "INT16", "INTEGER", "DOUBLE", "DECIMAL", "LONG", "SHORT"
                    Return ClsCst.TYP_INTEGER
                Case "DATETIME", "DATE"
                    Return ClsCst.TYP_DATE
                Case "BOOLEAN"
                    Return ClsCst.TYP_BOOLEAN
                Case Else
                    Return ClsCst.TYP_UNKNOWN
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region " Row参照関連処理"

    Public Function getTableName(ByRef dr As DataRow) As String
        Try
            Return dr.Table.TableName
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
#Region " RowArray参照関連処理"

    Public Function getDataRowAryCount(ByRef DrAry As DataRow()) As Integer
        Try
            ' -1 marks a Nothing array, which keeps it apart from 0 for an empty one.
            If IsNothing(DrAry) Then
                Return -1
            End If
            Return DrAry.Length ' DataRowの件数
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
#Region " その他データ取得関連処理"
    ''' <summary>
    ''' DBデータを文字列化する
    ''' </summary>
    Public Function DB2String(ByRef obj As Object) As String
        Try
            If IsNothing(obj) Then
                Return ""
            End If
            If IsDBNull(obj) Then
                Return ""
            End If
            ' Other values go through VB string conversion, so 5 becomes "5"; a value with no such
            ' conversion throws InvalidCastException.
            Return CType(obj, String)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' 指定されたオブジェクトの値をサニタイジング(Null,DBNull 回避)してDataRowに格納する
    ''' </summary>
    Public Sub setObj2DrNoNull(ByRef Dr As DataRow, ByVal ColumnName As String, ByVal ObjValue As Object)
        Try
            ' A real value is stored as it is, with no conversion here, so only Nothing or DBNull
            ' reaches the defaults below.
            If Not (IsNothing(ObjValue) OrElse IsDBNull(ObjValue)) Then
                Dr(ColumnName) = ObjValue
                Exit Sub
            End If
            ' Defaults are "" for strings, 0 for numerics and DBNull for dates. Other value types,
            ' Boolean included, get their type's default; any other type gets "". A missing column makes getColType throw.
            Select Case getColType(Dr, ColumnName)
                Case ClsCst.TYP_STRING
                    Dr(ColumnName) = ""
                Case ClsCst.TYP_INTEGER
                    Dr(ColumnName) = 0
                Case ClsCst.TYP_DATE
                    Dr(ColumnName) = DBNull.Value
                Case Else
                    Dim ColType As Type = Dr.Table.Columns(ColumnName).DataType
                    If ColType.IsValueType Then Dr(ColumnName) = Activator.CreateInstance(ColType) Else Dr(ColumnName) = ""
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


End Class

' Wraps one Jet OLE DB connection to an MDB file, with a single shared command and an optional
' transaction. Its helpers run SQL, open readers, fill DataSets and read typed values from reader
' rows. DBOpen has to succeed first, because the other paths go through p_oleCon and p_oleCmd.
' BeginTrans binds its transaction to that shared command, so Execute(String) and OpenReader run
' inside it. Failures are not thrown to the caller: each wrapped call shows a message box, logs
' through ITZ99Z.WriteLog and returns False. CompactMDB compacts into a .tmp file, swaps it over
' the original and reopens.
Option Strict Off
Option Explicit On 

Public Class ClsITZ09D
    ''' <summary>
    ''' Set by DBOpen and reset to Nothing when opening fails; CompactMDB closes it and then
    ''' replaces it through DBOpen.
    ''' </summary>
    Public p_oleCon As OleDb.OleDbConnection
    ''' <summary>
    ''' Execute(String) and OpenReader both overwrite CommandText on this one command, so each call
    ''' replaces the statement left by the previous one.
    ''' </summary>
    Public p_oleCmd As OleDb.OleDbCommand
    ''' <summary>
    ''' Set by BeginTrans and cleared only on the failure paths of CommitTrans and RollbackTrans;
    ''' OpenDataSet copies whatever it holds onto its adapter.
    ''' </summary>
    Public p_oleTrn As OleDb.OleDbTransaction
    Public p_oleRdr As OleDb.OleDbDataReader
    ''' <summary>
    ''' Replaced with a new adapter on every OpenDataSet call.
    ''' </summary>
    Public p_oleAdp As OleDb.OleDbDataAdapter
    Friend ITZ99Z As ClsITZ99Z

    ''' <summary>
    ''' Success comes back through blnStatus rather than as an exception, because DBOpen catches
    ''' every failure itself.
    ''' </summary>
    Sub New(ByVal strMDBPath As String, ByRef blnStatus As Boolean)
        blnStatus = DBOpen(strMDBPath)
    End Sub
    ' 接続を開かずに作る(ITOP.ClsITO09D がログ先を決めてから DBOpen する)
    Protected Sub New()
    End Sub
    '建立MDB数据库连接方法
    Public Function DBOpen(ByVal strMDBPath As String) As Boolean
        ' strMDBPath is appended verbatim as the Data Source of the Jet 4.0 provider.
        Dim _strConnect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMDBPath
        Try
            p_oleCon = New OleDb.OleDbConnection(_strConnect)
            p_oleCon.Open()
            ' The shared command is created only after Open succeeds, so it always belongs to a
            ' live connection.
            p_oleCmd = p_oleCon.CreateCommand
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "DBOpen", ex.Message)
            ' Clearing both fields leaves the object with no connection, so a retry has to call
            ' DBOpen again.
            p_oleCon = Nothing
            p_oleCmd = Nothing
            Return False
        Finally

        End Try
        Return True
    End Function

    '开始事务
    Public Function BeginTrans() As Boolean
        Try
            ' A missing or closed connection makes this throw, and the catch below turns that into
            ' False.
            p_oleTrn = p_oleCon.BeginTransaction()
            ' Binding the transaction to the shared command is what makes Execute(String) and
            ' OpenReader join it; commands passed to Execute(paraCmd) are not bound here.
            p_oleCmd.Transaction = p_oleTrn
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "BeginTrans", ex.Message)
            p_oleTrn = Nothing
            Return False
        Finally

        End Try
        Return True
    End Function
    '提交事务
    Public Function CommitTrans() As Boolean
        Try
            p_oleTrn.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "CommitTrans", ex.Message)
            ' After a failed commit, a rollback is attempted and any error from it is ignored. The
            ' command is then detached so later statements run outside a transaction.
            Try
                p_oleTrn.Rollback()
            Catch
            End Try
            p_oleCmd.Transaction = Nothing
            p_oleTrn = Nothing
            Return False
        Finally

        End Try
        Return True
    End Function
    '回滚事务
    Public Function RollbackTrans() As Boolean
        Try
            p_oleTrn.Rollback()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "RollbackTrans", ex.Message)
            ' On success, both this field and p_oleCmd.Transaction keep their values.
            p_oleTrn = Nothing
            Return False
        Finally

        End Try
        Return True
    End Function
    '执行的SQL语句
    Public Function Execute(ByVal strSQL As String) As Boolean
        Try
            p_oleCmd.CommandText = strSQL
            p_oleCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "Execute", "SQL=" & strSQL, ex.Message)
            Return False
        Finally

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Runs on a command supplied by the caller instead of the shared one, so its connection and
    ''' transaction are whatever the caller set; only its CommandText is overwritten.
    ''' </summary>
    Public Function Execute(ByRef paraCmd As OleDb.OleDbCommand, ByVal strSQL As String) As Boolean
        Try
            paraCmd.CommandText = strSQL
            paraCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "Execute", "SQL=" & strSQL, ex.Message)
            Return False
        Finally

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Closes a still-open reader passed in, then returns the new reader through oleReader; on
    ''' failure oleReader stays Nothing and the result is False.
    ''' </summary>
    Public Function OpenReader(ByRef oleReader As OleDb.OleDbDataReader,
                               ByVal strSQL As String) As Boolean
        If Not IsNothing(oleReader) Then
            If Not oleReader.IsClosed Then
                oleReader.Close()
            End If
        End If
        ' Cleared before the Try so that a failed ExecuteReader hands back Nothing rather than the
        ' old closed reader.
        oleReader = Nothing

        Try
            p_oleCmd.CommandText = strSQL
            oleReader = p_oleCmd.ExecuteReader()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "OpenReader", "SQL=" & strSQL, ex.Message)
            Return False
        Finally

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates objDataSet when it is Nothing; Fill adds rows to an existing table of the same name
    ''' rather than replacing it.
    ''' </summary>
    Public Function OpenDataSet(ByRef objDataSet As DataSet, ByVal strTable As String, ByVal strSQL As String) As Boolean
        '初始化
        If IsNothing(objDataSet) = True Then
            objDataSet = New DataSet
        End If
        Try
            p_oleAdp = New OleDb.OleDbDataAdapter(strSQL, p_oleCon)
            ' Adapter commands are separate from p_oleCmd, so the pending transaction has to be
            ' copied onto them explicitly; Nothing means no transaction.
            p_oleAdp.SelectCommand.Transaction = p_oleTrn
            p_oleAdp.Fill(objDataSet, strTable)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "OpenDataSet", "SQL=" & strSQL, ex.Message)
            Return False
        Finally

        End Try
        Return True
    End Function

    Public Function GetString(ByVal oleReader As OleDb.OleDbDataReader, ByVal intCol As Integer) As String
        ' A null gives ""; any other value becomes text with trailing spaces removed, so a padded
        ' "AB  " returns "AB".
        If oleReader.IsDBNull(intCol) Then
            GetString = ""
        Else
            GetString = RTrim(oleReader.GetValue(intCol))
        End If
    End Function

    Public Function GetString(ByVal oleReader As OleDb.OleDbDataReader, ByVal strCol As String) As String
        Dim intCol As Integer
        ' GetOrdinal throws for an unknown column name, and nothing here catches it; the same
        ' holds for every name-based overload below.
        intCol = oleReader.GetOrdinal(strCol)
        GetString = GetString(oleReader, intCol)
    End Function

    Public Function GetDouble(ByVal oleReader As OleDb.OleDbDataReader, ByVal intCol As Integer) As Double
        If oleReader.IsDBNull(intCol) Then
            GetDouble = 0
        Else
            ' Val reads only the leading numeric part of text, so "12.5kg" gives 12.5 and
            ' non-numeric text gives 0 instead of an error.
            GetDouble = Val(oleReader.GetValue(intCol))
        End If
    End Function

    Public Function GetDouble(ByVal oleReader As OleDb.OleDbDataReader, ByVal strCol As String) As Double
        Dim intCol As Integer
        intCol = oleReader.GetOrdinal(strCol)
        GetDouble = GetDouble(oleReader, intCol)
    End Function

    Public Function GetInt(ByVal oleReader As OleDb.OleDbDataReader, ByVal intCol As Integer) As Integer
        If oleReader.IsDBNull(intCol) Then
            GetInt = 0
        Else
            ' Val returns a Double, and Option Strict Off lets it narrow to Integer with banker's
            ' rounding: 2.5 becomes 2 and 3.5 becomes 4. Values outside the Integer range throw
            ' OverflowException.
            GetInt = Val(oleReader.GetValue(intCol))
        End If
    End Function

    Public Function GetInt(ByVal oleReader As OleDb.OleDbDataReader, ByVal strCol As String) As Integer
        Dim intCol As Integer
        intCol = oleReader.GetOrdinal(strCol)
        GetInt = GetInt(oleReader, intCol)
    End Function

    Public Function GetLng(ByVal oleReader As OleDb.OleDbDataReader, ByVal intCol As Integer) As Long
        If oleReader.IsDBNull(intCol) Then
            GetLng = 0
        Else
            ' The same narrowing as GetInt applies, but into the wider Long range.
            GetLng = Val(oleReader.GetValue(intCol))
        End If
    End Function

    Public Function GetLng(ByVal oleReader As OleDb.OleDbDataReader, ByVal strCol As String) As Long
        Dim intCol As Integer
        intCol = oleReader.GetOrdinal(strCol)
        GetLng = GetLng(oleReader, intCol)
    End Function

    Public Function GetDate(ByVal oleReader As OleDb.OleDbDataReader, ByVal intCol As Integer) As Date
        If oleReader.IsDBNull(intCol) Then
            ' A null and a value that is not a date both return Nothing, which is the default Date
            ' value.
            GetDate = Nothing
        Else
            If IsDate(oleReader.GetValue(intCol)) Then
                GetDate = oleReader.GetValue(intCol)
            Else
                GetDate = Nothing
            End If
        End If
    End Function

    Public Function GetDate(ByVal oleReader As OleDb.OleDbDataReader, ByVal strCol As String) As Date
        Dim intCol As Integer
        intCol = oleReader.GetOrdinal(strCol)
        GetDate = GetDate(oleReader, intCol)
    End Function

    '压缩数据库
    Public Function CompactMDB() As Boolean
        ' The JRO JetEngine COM object performs the compaction from one Jet connection string to
        ' another.
        Dim jroEngine As JRO.JetEngine = New JRO.JetEngineClass
        Dim strOld, strNew As String
        Dim strMDB As String = p_oleCon.DataSource
        ' Only the extension changes, so "data.mdb" becomes "data.tmp" in the same folder.
        Dim strTmp As String = System.IO.Path.ChangeExtension(strMDB, ".tmp")
        strOld = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMDB
        strNew = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strTmp

        Try
            ' The MDB must be closed by this connection before it is compacted. If compaction
            ' fails, the method returns False with the connection still closed.
            p_oleCon.Close()
            ' CompactDatabase will not write over an existing file, so any leftover temporary file
            ' is removed first.
            If System.IO.File.Exists(strTmp) Then System.IO.File.Delete(strTmp)
            jroEngine.CompactDatabase(strOld, strNew)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "CompactMDB", ex.Message)
            Return False
        Finally
            jroEngine = Nothing
        End Try

        Dim Connection As OleDb.OleDbConnection

        Try
            ' Opening and closing the compacted copy checks that it is usable before the original
            ' file is deleted.
            Connection = New OleDb.OleDbConnection(strNew)
            Connection.Open()
            Connection.Close()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "CompactMDB", ex.Message)
            Return False
        Finally

        End Try

        Try
            ' The original is replaced by the compacted copy under its old name only after that
            ' check has passed.
            System.IO.File.Delete(strMDB)
            System.IO.File.Move(strTmp, strMDB)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            '写错误日志
            ITZ99Z.WriteLog("ClsITZ09D", "CompactMDB", ex.Message)
            Return False
        Finally

        End Try

        ' Reopening builds a new connection and command; the result is DBOpen's result.
        Return DBOpen(strMDB)
    End Function

    ''' <summary>
    ''' The Columns schema restrictions are catalog, schema and table name, and only the table name
    ''' is filled in. Sorting by ORDINAL_POSITION keeps the table's column order. The method always
    ''' returns True; an unknown table yields an empty array.
    ''' </summary>
    Public Function GetMDBTableInfo(ByVal TableName As String, ByRef columnInfo() As DataRow) As Boolean
        Dim dbScheme As OleDb.OleDbSchemaGuid = New OleDb.OleDbSchemaGuid
        Dim restrictions(2) As Object
        Dim schema As DataTable

        restrictions(0) = Nothing
        restrictions(1) = Nothing
        restrictions(2) = TableName
        schema = p_oleCon.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Columns, restrictions)
        columnInfo = schema.Select("", "ORDINAL_POSITION asc")

        Return True
    End Function

    ''' <summary>
    ''' Builds an empty DataTable whose columns mirror the table's schema and adds it to para_DS,
    ''' creating para_DS when it is Nothing. No rows are loaded. A table name already present in
    ''' para_DS makes Tables.Add throw.
    ''' </summary>
    Public Function GetMDBTableDataSet(ByVal TableName As String, ByRef para_DS As DataSet) As Boolean
        Dim columnInfo() As DataRow
        Dim iCount As Integer = 0
        Dim strDataType As String = String.Empty
        Dim para_DT As DataTable = New DataTable
        If para_DS Is Nothing Then
            para_DS = New DataSet
        End If
        If Me.GetMDBTableInfo(TableName, columnInfo) Then
            Dim para_DC As DataColumn
            For iCount = columnInfo.GetLowerBound(0) To columnInfo.GetUpperBound(0)
                ' TableName is assigned only inside the loop, so a table with no columns adds a
                ' DataTable whose name was never set here.
                para_DT.TableName = TableName
                para_DC = New DataColumn
                ' Each schema data_type code maps to a .NET type name. Both 6 and 131 give
                ' Decimal, and any code not listed falls back to Object.
                Select Case columnInfo(iCount).Item("data_type")
                    Case 2
                        strDataType = "System.Int16"
                    Case 3
                        strDataType = "System.Int32"
                    Case 4
                        strDataType = "System.Single"
                    Case 5
                        strDataType = "System.Double"
                    Case 131
                        strDataType = "System.Decimal"
                    Case 130
                        strDataType = "System.String"
                    Case 7
                        strDataType = "System.DateTime"
                    Case 6
                        strDataType = "System.Decimal"
                    Case 11
                        strDataType = "System.Boolean"
                    Case Else
                        strDataType = "System.Object"
                End Select
                ' These System type names all resolve through Type.GetType without an assembly
                ' qualifier.
                para_DC.DataType = System.Type.GetType(strDataType)
                para_DC.ColumnName = columnInfo(iCount).Item("column_name")
                para_DT.Columns.Add(para_DC)
            Next
        Else
            Return False
        End If
        para_DS.Tables.Add(para_DT)
        Return True
    End Function

    ''' <summary>
    ''' Puts the columns of TableName1 and then TableName2 into one DataTable named TableName. A
    ''' column name found in both tables makes Columns.Add throw. If either schema lookup fails,
    ''' False is returned and nothing is added.
    ''' </summary>
    Public Function GetMDBTableDataSet(ByVal TableName1 As String, ByVal TableName2 As String, ByVal TableName As String, ByRef para_DS As DataSet) As Boolean
        Dim columnInfo() As DataRow
        Dim iCount As Integer = 0
        Dim strDataType As String = String.Empty
        Dim para_DT As DataTable = New DataTable
        If para_DS Is Nothing Then
            para_DS = New DataSet
        End If
        Dim para_DC As DataColumn
        Dim strTableName As String = TableName1
        Do
            If Me.GetMDBTableInfo(strTableName, columnInfo) Then
                For iCount = columnInfo.GetLowerBound(0) To columnInfo.GetUpperBound(0)
                    para_DT.TableName = TableName
                    para_DC = New DataColumn
                    Select Case columnInfo(iCount).Item("data_type")
                        Case 2
                            strDataType = "System.Int16"
                        Case 3
                            strDataType = "System.Int32"
                        Case 4
                            strDataType = "System.Single"
                        Case 5
                            strDataType = "System.Double"
                        Case 131
                            strDataType = "System.Decimal"
                        Case 130
                            strDataType = "System.String"
                        Case 7
                            strDataType = "System.DateTime"
                        Case 6
                            strDataType = "System.Decimal"
                        Case 11
                            strDataType = "System.Boolean"
                        Case Else
                            strDataType = "System.Object"
                    End Select
                    para_DC.DataType = System.Type.GetType(strDataType)
                    para_DC.ColumnName = columnInfo(iCount).Item("column_name")
                    para_DT.Columns.Add(para_DC)
                Next
            Else
                Return False
            End If
            ' Traced with "A" and "B": the first pass reads A, the name switches to B, and the
            ' second pass reads B; since "B" differs from "A", the loop exits.
            If strTableName <> TableName1 Then
                Exit Do
            End If
            strTableName = TableName2
        Loop
        para_DS.Tables.Add(para_DT)
        Return True
    End Function

End Class

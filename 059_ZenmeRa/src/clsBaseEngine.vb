' Wraps one database control object as an engine that loads SQL definitions and runs queries and
' inserts through that control. The controller constructs it with a control and key-column tables,
' then calls setSQLFile one or more times to merge SQL XML files into a single DataSet. The make*
' methods look up an SQL ID in that merged DataSet to get a definition row. getDataDataSet and
' makeComboObject turn that row into SQL text with the SQL editor and run it through the control's
' OpenDataSet or OpenReader. Connection and transaction methods forward to the control and copy
' its error text into ERR_MSG, so callers check the result first and then read ERR_MSG.
Imports System.IO


''' <summary>
''' DBエンジンの機能を定義する。このクラスが基本クラスとなる
''' </summary>
''' <remarks></remarks>
Public Class clsBaseEngine


    ''' <summary>
    ''' Database control given to the constructor; the controller hands the same instance to every
    ''' engine with the same DB_KEY, so connect, close and transaction calls here affect all of
    ''' them.
    ''' </summary>
    Private myDB As TelteVik.clsdbctl
    Private sql As clsSQLEdit
    Private sXml As clsSqlXml
    Private log As IT2logger.clsLogger
    ''' <summary>
    ''' Merged contents of every SQL XML file loaded by setSQLFile; it stays Nothing until the first
    ''' successful load.
    ''' </summary>
    Private sqlDS As DataSet
    Private WhereDr As DataRow
    Private WhereStr As String
    Private strErrMsg As String
    Private intErrNo As Integer
    ''' <summary>
    ''' Set to 1 by engineStart and 0 by engineStop; engineStatus does not read it.
    ''' </summary>
    Private myEngineStatus As Integer
    Public strDBPath As String

    ''' <summary>
    ''' Table-name-to-column-name maps stored by reference in setKeyColumn; the controller passes
    ''' the same two Hashtables to every engine, so the engines share them.
    ''' </summary>
    Private ChainColumnTable As Hashtable
    Private UserColumnTable As Hashtable


#Region "プロパティ"

    ''' <summary>
    ''' エラーメッセージ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ERR_MSG() As String
        Get
            ERR_MSG = Me.strErrMsg
        End Get
        Set(ByVal paraStr As String)
            Me.strErrMsg = paraStr
        End Set
    End Property

#End Region


    ''' <summary>
    ''' コンストラクタ　DBctlを引数とし且つクロスチェックをする場合に使用する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraDB As TelteVik.clsdbctl)
        ' Each engine gets its own logger, SQL editor and SQL XML helper; only the database
        ' control comes from outside.
        Me.log = New IT2logger.clsLogger

        Me.sql = New clsSQLEdit
        Me.sXml = New clsSqlXml
        '利用するデータベースコントロールのセット
        Me.myDB = paraDB
    End Sub


    ''' <summary>
    ''' SQLXMLファイルをセットする。
    ''' </summary>
    ''' <param name="paraSQLFile">SQLXMLファイル名称（フルパス）</param>
    ''' <returns>成否　True成功 False失敗</returns>
    ''' <remarks></remarks>
    Public Function setSQLFile(ByVal paraSQLFile As String) As Boolean
        'このメソッドがなかったら、タイプセーフでなくなるため、お試しON版である

        Try
            '引数で渡されたXMLファイルの存在チェック--------------------------------------------------------------
            If System.IO.File.Exists(paraSQLFile) = False Then
                ' A missing file is reported through ERR_MSG and False instead of an exception;
                ' the controller turns that False into an exception.
                Me.ERR_MSG = "SQLXMLファイルが存在しません。sqlxml=[" & paraSQLFile & "]"
                Return False
            End If

            '戻り値のデータセット作成-------------------------------------------------------------
            If IsNothing(sqlDS) = True Then
                ' Created once and kept, so repeated calls accumulate: each file is read into a
                ' temporary DataSet and merged in, letting one engine serve SQL IDs from several
                ' files.
                sqlDS = New DataSet
            End If

            'XMLを読みこむ
            Dim RetDs As New DataSet
            ' ReadXml infers tables from the file; malformed XML raises an exception, which the
            ' Catch rethrows to the caller.
            RetDs.ReadXml(paraSQLFile)
            If IsNothing(RetDs) = True Then
                Me.ERR_MSG = "SQLXMLファイル読込に失敗しました。DataSetがNull"
                Return False
            End If
            ''Mergeメソッドに取得したsql_xmlファイルに記載されたプロパティをセットする
            Me.sqlDS.Merge(RetDs)
            RetDs = Nothing
            Me.log.DEBUG(":SQLファイルを追加しました。SQL_FILE=" & paraSQLFile)
            Return True
        Catch ex As Exception
            ' Throw ex rethrows the same exception object but restarts its stack trace at this
            ' method.
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Reads the control's connection flag, so an engine counts as running whenever its control is
    ''' open, even if another engine sharing that control opened it.
    ''' </summary>
    Public Function engineStatus() As Boolean
        Return myDB.blnDBConStatus
    End Function

    ''' <summary>
    ''' STARTイベントでコールする
    ''' </summary>
    ''' <remarks></remarks>
    Public Function engineStart(Optional ByVal dbConnect As Boolean = True) As Boolean
        Try
            ' With dbConnect False no connection is attempted and only the engine flag is set.
            If dbConnect Then
                ' Opening is skipped when the control is already connected, for example when
                ' another engine sharing it started first.
                If myDB.blnDBConStatus = False Then
                    If myDB.DBOpen() = False Then
                        ERR_MSG = myDB.ERR_MSG
                        Return False
                    End If
                    Me.log.DEBUG("MDBに接続開始 MDB=" & myDB.strDBpath)
                Else
                    Me.log.DEBUG("既に接続中 MDB=" & myDB.strDBpath)
                End If
            End If

            Me.myEngineStatus = 1

            ' The integer 1 converts to True for the Boolean result.
            Return 1
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Closes the control even when other engines share it. Any exception is swallowed, and the
    ''' function then returns its default value, False.
    ''' </summary>
    Public Function engineStop() As Boolean
        Try
            myDB.DBClose()
            Me.log.DEBUG("MDBの切断終了 MDB=" & myDB.strDBpath)

            myEngineStatus = 0
            Return True

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' transaction開始 'myDB と同じ
    ''' </summary>
    ''' <remarks></remarks>
    Public Function engineTransStart() As Boolean
        Try
            ' The transaction belongs to the control, so one begun here also covers work done
            ' through other engines sharing that control.
            If myDB.BeginTrans() = False Then
                Me.ERR_MSG = myDB.ERR_MSG
                Return False
            End If
            Me.log.DEBUG("トランザクション開始 MDB=" & Me.myDB.strDBpath)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' transaction Commit 'myDB と同じ
    ''' </summary>
    ''' <remarks></remarks>
    Public Function engineTransCommit() As Boolean
        Try
            ' A failed commit triggers a rollback before returning False; the rollback result is
            ' ignored, so ERR_MSG keeps the commit error.
            If myDB.CommitTrans() = False Then
                Me.ERR_MSG = myDB.ERR_MSG
                myDB.RollbackTrans()
                Return False
            End If
            Me.log.DEBUG("コミット完了 MDB=" & Me.myDB.strDBpath)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' transaction RollBack
    ''' </summary>
    ''' <remarks></remarks>
    Public Function engineTransRollBack() As Boolean
        Try
            If myDB.RollbackTrans() = False Then
                Me.ERR_MSG = myDB.ERR_MSG
                Return False
            End If
            Me.log.DEBUG("ロールバック完了 MDB=" & Me.myDB.strDBpath)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#Region "SQLFileの操作"


    ''' <summary>
    ''' Each make* wrapper asks the SQL XML helper for the definition row of strSQL_ID in the merged
    ''' DataSet and returns it through the ByRef argument; any exception becomes False, with
    ''' message, source and stack trace in ERR_MSG.
    ''' </summary>
    Public Function makeDataRowCombo(ByRef paradr As DataRow, ByVal strSQL_ID As String) As Boolean
        Try
            paradr = sXml.makeComboDataRow(Me.sqlDS, strSQL_ID)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Supplies the SELECT definition row that getDataDataSet turns into SQL.
    ''' </summary>
    Public Function makeDataRowSelect(ByRef paraDr As DataRow, ByVal strSQL_ID As String) As Boolean
        Try
            paraDr = sXml.makeDataRowSelect(Me.sqlDS, strSQL_ID)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function

    Public Function makeDataRowUpdate(ByRef paraDr As DataRow, ByVal strSQL_ID As String) As Boolean
        Try
            paraDr = sXml.makeDataRowUpdate(Me.sqlDS, strSQL_ID)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function

    Public Function makeDataRowInsert(ByRef paraDr As DataRow, ByVal strSQL_ID As String) As Boolean
        Try
            paraDr = sXml.makeDataRowInsert(Me.sqlDS, strSQL_ID)
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace
            Return False
        End Try
    End Function


    ''' <summary>
    ''' DataSetの取得
    ''' </summary>
    ''' <param name="ds">取得するDataSet</param>
    ''' <param name="strSQLID">sql_fileに登録してあるSQL_ID</param>
    ''' <returns>成功：True 失敗：Flase</returns>
    ''' <remarks></remarks>
    Public Function getDataDataSet(ByRef ds As DataSet, ByVal strSQLID As String) As Boolean
        Try
            ' Delegates with no before or after WHERE tables.
            Return getDataDataSet(ds, strSQLID, Nothing, Nothing)
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DataSetの取得
    ''' </summary>
    ''' <param name="ds">取得するDataSet</param>
    ''' <param name="strSQLID">sql_fileに登録してあるSQL_ID</param>
    ''' <param name="BfWhere">WhereのBeforeHashTable</param>
    ''' <param name="AfWhere">WhereのAfterHashTable</param>
    ''' <returns>成否 True：成功　False：失敗</returns>
    ''' <remarks></remarks>
    Public Function getDataDataSet(ByRef ds As DataSet, ByVal strSQLID As String, ByVal BfWhere As WeldeVio.IT2EXHashTable, ByVal AfWhere As WeldeVio.IT2EXHashTable) As Boolean
        Try
            Dim sqlStr As String
            Dim dr As DataRow

            Call makeDataRowSelect(dr, strSQLID)
            Dim TableName As String
            ' The table name comes from the definition row, so the filled DataSet table is named
            ' after the SQL definition.
            TableName = sXml.getTableName(dr)
            ' BfWhere and AfWhere go to the SQL editor, which builds the SELECT text; both are
            ' Nothing when called from the two-argument overload.
            sqlStr = sql.makeSQLSelect(dr, BfWhere, AfWhere, "")

            ' Resolves to the three-argument overload because TableName and sqlStr are both
            ' strings.
            Return getDataDataSet(ds, TableName, sqlStr)
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

    End Function


    ''' <summary>
    ''' DataSetの取得
    ''' </summary>
    ''' <param name="ds">取得するDataSet</param>
    ''' <param name="strTableName">DataSetにつけるテーブル名</param>
    ''' <param name="strSQL">取得するDataSetのSQL</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getDataDataSet(ByRef ds As DataSet, ByVal strTableName As String, ByVal strSQL As String) As Boolean

        Try
            ' The control fills ds under strTableName; its error text is copied so callers only
            ' need this engine's ERR_MSG.
            If myDB.OpenDataSet(ds, strTableName, strSQL) = False Then
                Me.ERR_MSG = myDB.ERR_MSG
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try
    End Function


    ''' <summary>
    ''' 指定されたTableの項目に、NULLが格納されているレコードを抽出するメソッド
    ''' </summary>
    ''' <param name="ds">取得するDataSet</param>
    ''' <param name="strTableName">DataSetにつけるテーブル名</param>
    ''' <param name="strKeyName">検索を行うtableのId項目</param>
    ''' <returns>true:取得成功 false:取得失敗</returns>
    ''' <remarks></remarks>
    Public Function getNullDataset(ByRef ds As DataSet, ByVal strTableName As String, ByVal strKeyName As String) As Boolean
        'SQL文の生成
        Dim strSQL As String
        ' Example: table T1 and key K give SELECT * FROM T1 WHERE K is null. Both names are
        ' inserted as plain text, so they must be valid identifiers for the database.
        strSQL = "SELECT * FROM " & strTableName & " WHERE " & strKeyName & " is null "

        Try
            If myDB.OpenDataSet(ds, strTableName, strSQL) = False Then
                Me.ERR_MSG = myDB.ERR_MSG
                Return False
            End If

            Return True
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try

    End Function


    ''' <summary>
    ''' SQLを実行する
    ''' </summary>
    ''' <param name="strSQL">実行するＳＱＬ文字列</param>
    ''' <returns>成否 0:成功 1以外:失敗</returns>
    ''' <remarks></remarks>
    Public Function executeSQL(ByVal strSQL As String) As Integer
        Try
            Dim ret As Integer
            ret = myDB.Execute(strSQL)
            ' The control's Execute result is mapped: 0 and 1 pass through, any other value
            ' becomes 200 with the control's message, and an exception becomes 255.
            Select Case ret
                Case 0
                    Return 0
                Case 1
                    Return 1
                Case Else
                    Me.ERR_MSG = myDB.ERR_MSG
                    Return 200
            End Select
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return 255
        End Try
    End Function


    ''' <summary>
    ''' Builds and runs an INSERT for one row: every column of the row's table, in column order,
    ''' goes into the column list, and the row's value for that column goes into VALUES in the same
    ''' position.
    ''' </summary>
    Public Function executeDataRow(ByRef paraDr As DataRow) As Integer
        Try
            Dim dt As DataTable
            dt = paraDr.Table

            Dim strSql As String
            Dim sqlInto As String
            Dim sqlValue As String
            Dim ret As Integer
            Dim TableName As String
            TableName = dt.TableName


            Dim objCol As Object
            For ii As Integer = 0 To dt.Columns.Count() - 1
                ' sqlInto and sqlValue start as Nothing, which equals String.Empty in a VB
                ' comparison, so the first column gets no leading comma.
                If sqlInto <> String.Empty Then
                    sqlInto = sqlInto & ","
                End If
                sqlInto = sqlInto & dt.Columns.Item(ii).ColumnName

                If sqlValue <> String.Empty Then
                    sqlValue = sqlValue & ","
                End If

                objCol = paraDr(dt.Columns.Item(ii).ColumnName)
                ' Both Nothing and DBNull become the SQL keyword null.
                If IsNothing(objCol) Then
                    sqlValue = sqlValue & "null"
                Else
                    If IsDBNull(objCol) = True Then
                        'vs2438 実行前チェックで排他判定を行う為
                        'NULLがない場合，NULLｾｯﾄする
                        sqlValue = sqlValue & "null"
                    Else
                        ' The quoting choice uses the column's declared type, not the value.
                        ' Strings and dates are wrapped in single quotes with inner quotes
                        ' doubled, so O'Neil becomes 'O''Neil'. Other types are appended through
                        ' VB's default string conversion, which follows the current culture's
                        ' number format.
                        Select Case dt.Columns.Item(ii).DataType.Name.ToUpper
                            Case "STRING", "DATETIME"
                                sqlValue = sqlValue & "'" & Replace(objCol, "'", "''") & "'"
                            Case Else
                                sqlValue = sqlValue & objCol
                        End Select
                    End If
                End If
            Next

            strSql = "INSERT INTO " & TableName & " (" & sqlInto & ") " & _
                     "VALUES (" & sqlValue & ") "

            ' The result of executeSQL is returned unchanged, so 0, 1, 200 and 255 keep the
            ' meanings set there.
            ret = executeSQL(strSql)
            Select Case ret
                Case 0 '成功
                Case Else '0以外
            End Select
            Return ret
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return 255
        End Try
    End Function
#End Region

    '''#########################################################################################################################################
    ''' <summary>
    ''' コンボ用データセット
    ''' </summary>
    ''' <param name="strSQL">作成するコンボボックスのSQL文（一般用SQLファイルの修正したデータ）</param>
    ''' <param name="aryLst">コンボボックスにセットするのデータが返されるベルトリスト</param>
    ''' <param name="SplitCount"></param>
    ''' <param name="strSplitChar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function makeComboObject(ByVal strSQL As String, ByRef aryLst As ArrayList, ByVal SplitCount As Integer, Optional ByVal strSplitChar As String = ":") As Boolean
        ' Reads rows with the control's reader p_oleRdr. Column 0 becomes the code text, and when
        ' SplitCount is 1 to 3, columns 1 up to SplitCount are appended after strSplitChar.
        ' Example: SplitCount 2, row (5, A, B) and the default separator give 5:A:B.
        Try
            ' A new list is created only when aryLst is Nothing; otherwise results are appended
            ' after its existing items.
            If IsNothing(aryLst) = True Then
                aryLst = New ArrayList
            End If

            ' A failed open returns False without setting ERR_MSG here.
            If myDB.OpenReader(myDB.p_oleRdr, strSQL) = False Then
                Return False
            End If


            Do While myDB.p_oleRdr.Read

                Dim strCode As String
                ' The runtime type name of column 0 selects the typed getter; any type not listed
                ' is converted with ToString.
                Select Case myDB.p_oleRdr.GetValue(0).GetType.Name.ToUpper
                    Case "STRING"
                        strCode = myDB.p_oleRdr.GetString(0)

                    Case "DATATIME"
                        strCode = myDB.p_oleRdr.GetDateTime(0).ToString
                    Case "INT64"
                        strCode = myDB.p_oleRdr.GetInt64(0).ToString
                    Case "INT32"
                        strCode = myDB.p_oleRdr.GetInt32(0).ToString
                    Case "INT16"
                        strCode = myDB.p_oleRdr.GetInt16(0).ToString
                    Case "DECIMAL"
                        strCode = myDB.p_oleRdr.GetDecimal(0).ToString

                    Case Else
                        strCode = myDB.p_oleRdr.GetValue(0).ToString()
                End Select

                Try
                    ' GetString throws when a column is missing or not a string. The empty Catch
                    ' stops appending at that point and keeps what was built, so the row is still
                    ' added.
                    If SplitCount >= 1 Then strCode = strCode & strSplitChar & myDB.p_oleRdr.GetString(1)
                    If SplitCount >= 2 Then strCode = strCode & strSplitChar & myDB.p_oleRdr.GetString(2)
                    If SplitCount >= 3 Then strCode = strCode & strSplitChar & myDB.p_oleRdr.GetString(3)
                Catch ex As Exception
                End Try

                aryLst.Add(strCode)
            Loop

            ' The reader belongs to the control, so it is closed here on success and in the Catch
            ' on failure, never left open after this method.
            myDB.p_oleRdr.Close()
            Return True
        Catch ex As Exception
            Try
                myDB.p_oleRdr.Close()
            Catch ex2 As Exception
            End Try


            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try
    End Function


    'pulic Sub -----------------------------------------
    Public Function makeComboObject(ByRef paraDr As DataRow, ByRef aryLst As ArrayList, ByVal splitCount As Integer, Optional ByVal strSplitChar As String = ":") As Boolean
        Try
            If IsNothing(aryLst) = True Then
                aryLst = New ArrayList
            End If


            Dim strSQL As String
            ' The SQL editor builds the combo SQL from the definition row, and the string overload
            ' runs it.
            strSQL = sql.makeComboSQL(paraDr, "")
            If makeComboObject(strSQL, aryLst, splitCount, strSplitChar) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try
    End Function

    '’pulic Sub -----------------------------------------
    Public Function makeComboObject(ByRef paraDr As DataRow, ByRef BeforeWhereHashTable As Hashtable, ByRef AfterWhereHashTable As Hashtable, ByRef aryLst As ArrayList, ByVal splitCount As Integer, Optional ByVal strSplitChar As String = ":") As Boolean
        Try
            If IsNothing(aryLst) = True Then
                aryLst = New ArrayList
            End If


            Dim strSQL As String
            ' Same as the previous overload, except that the before and after WHERE tables are
            ' passed to the editor.
            strSQL = sql.makeComboSQL(paraDr, BeforeWhereHashTable, AfterWhereHashTable, "")
            If makeComboObject(strSQL, aryLst, splitCount, strSplitChar) = False Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Me.ERR_MSG = ex.Message & ":" & ex.StackTrace
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The controller calls this right after construction; until then both tables are Nothing and
    ''' the lookups below throw.
    ''' </summary>
    Friend Sub setKeyColumn(ByVal paraChainH As Hashtable, ByVal paraUserH As Hashtable)
        ChainColumnTable = paraChainH
        UserColumnTable = paraUserH
    End Sub


    ''' <summary>
    ''' Returns the configured chain column for a table, or an empty string when the table has no
    ''' entry.
    ''' </summary>
    Public Function getChainCodeDBColumn(ByVal strTableName As String) As String
        Try
            If ChainColumnTable.Contains(strTableName) = True Then
                Return ChainColumnTable.Item(strTableName)
            End If

            Return ""

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getUserCodeDBColumn(ByVal strTableName As String) As String
        Try
            If UserColumnTable.Contains(strTableName) = True Then
                Return UserColumnTable.Item(strTableName)
            End If

            Return ""

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as getUserCodeDBColumn, but any exception, including unset tables, yields an
    ''' empty string instead of propagating.
    ''' </summary>
    Public Function getUserCodeDBColumnErrorEmpty(ByVal strTableName As String) As String
        Try
            If UserColumnTable.Contains(strTableName) = True Then
                Return UserColumnTable.Item(strTableName)
            End If

            Return ""

        Catch ex As Exception
            Return ""
        End Try
    End Function
#Region "追加"
    ''' <summary>
    ''' SQL文からWhere文に記載してあるカラム名称を取得する
    ''' </summary>
    ''' <param name="strSQL">解析するSQL</param>
    ''' <returns>取得したカラム名カンマ区切り</returns>
    ''' <remarks></remarks>
    Public Function getWhereInSQL(ByVal strSQL As String) As String
        Return Me.sql.getWhereAnalysisSQL(strSQL)
    End Function


#End Region


    ''' <summary>
    ''' Exposes the control so callers can use it directly; the Try only rethrows.
    ''' </summary>
    Public Function getDBctl() As TelteVik.clsdbctl
        Try
            Return myDB
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class

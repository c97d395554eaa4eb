' Builds database engines from an XML configuration file. setEngine reads DB_CONTROL rows to
' create one control per DB_KEY, DB_DEFAULT_WHERE rows to fill table-to-column maps, and DB_ENGINE
' rows to create one engine per ENGINE_NAME bound to the control for its key; an engine named in
' several rows merges each row's SQL file. setMDBPath and setSQLPath only take effect when called
' before setEngine, and lookups need setEngine first. AllEngineStop and AllEngineStopToGo work as
' a pair that closes running engines and later reopens exactly those.
Imports TelteVik
Imports System.IO
Public Class clsDBEngineCtl
    ''' <summary>
    ''' Replaced by the constructor argument; a relative path is resolved against the current
    ''' directory by File.Exists and ReadXml.
    ''' </summary>
    Private DBCtlXml As String = "sysconf.xml"

    ''' <summary>
    ''' ENGINE_NAME to engine, filled by setEngine.
    ''' </summary>
    Private EngineTable As Hashtable
    ''' <summary>
    ''' DB_KEY to control; engines with the same key receive the same instance from here.
    ''' </summary>
    Private DBTable As Hashtable
    Private xmlDs As DataSet
    Private strMDBPath As String
    Private strSQLPath As String

    Private Const c_DB_CONTROL = "DB_CONTROL"
    Private Const c_DB_KEY = "DB_KEY"
    Private Const c_MDB_FILE = "MDB_FILE"
    Private Const c_DB_ENGINE = "DB_ENGINE"
    Private Const c_ENGINE_NAME = "ENGINE_NAME"
    Private Const c_SQL_FILE_NAME = "SQL_FILE_NAME"

    Private Const c_DB_DEFAULT_WHERE = "DB_DEFAULT_WHERE"
    Private Const c_TABLE_KEY = "TABLE_KEY"
    Private Const c_CHAIN_COLUMN = "CHAIN_COLUMN"
    Private Const c_USER_COLUMN = "USER_COLUMN"

    Private ChainColumnTable As Hashtable
    Private UserColumnTable As Hashtable


    ''' <summary>
    ''' Keys and names in the order first added, which follows the sorted Select order in setEngine.
    ''' </summary>
    Private DBTableKeyAryLst As ArrayList

    Private DBEngineNameList As ArrayList
    ''' <summary>
    ''' Engines closed by the last AllEngineStop; Nothing when no restart is pending.
    ''' </summary>
    Private DBStopAndStartList As ArrayList


    Public Sub New(ByVal strDBCtlXMLPath As String)
        Me.DBCtlXml = strDBCtlXMLPath
        Me.EngineTable = New Hashtable
        Me.DBTable = New Hashtable
        DBTableKeyAryLst = New ArrayList
        Me.DBEngineNameList = New ArrayList
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Sub setMDBPath(ByVal strpath As String)
        Me.strMDBPath = strpath
    End Sub
    Public Sub setSQLPath(ByVal strpath As String)
        Me.strSQLPath = strpath
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Function getEngineStatus(ByVal strEngineName As String) As Boolean
        Try
            ' An unknown name gives Nothing, so the engineStatus call throws, and the exception is
            ' wrapped with the controller prefix.
            Return CType(Me.EngineTable.Item(strEngineName), ZenmeRa.clsBaseEngine).engineStatus
        Catch ex As Exception
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function
    'Funciton－前提として　この前にメソッドコールを行う下さい。------------------------------------------------
    Public Function setEngine() As Boolean
        Try
            xmlDs = New DataSet
            If File.Exists(DBCtlXml) = False Then
                Throw New Exception("DBコントロールファイルが存在しません。FILE=" & DBCtlXml)
            End If


            xmlDs.ReadXml(DBCtlXml)
            ' Rows sorted by DB_KEY; when the file has no DB_CONTROL table, the Select call throws
            ' and the outer Catch wraps it.
            Dim dr() As DataRow = xmlDs.Tables(c_DB_CONTROL).Select("", c_DB_KEY)

            If IsNothing(dr) Then
                Throw New Exception("DBコントロールファイル内からDB情報の取得に失敗しました。NULL")
            End If

            If dr.Length = 0 Then
                Throw New Exception("DBコントロールファイル内からDB情報の取得に失敗しました。LENGTH=0")
            End If

            Dim strDbKey As String
            Dim strMDBfile As String
            Dim strEngine As String

            'DBインスタンスの作成-START
            For ii As Integer = 0 To dr.Length - 1
                strDbKey = dr(ii).Item(c_DB_KEY)
                strMDBfile = dr(ii).Item(c_MDB_FILE)
                ' Later rows with a key already seen are skipped, so only one MDB_FILE per key is
                ' used.
                If DBTable.ContainsKey(strDbKey) = False Then
                    ' The MDB path is prefixed only when setMDBPath set a non-empty value; Nothing
                    ' compares equal to empty, so without that call MDB_FILE is used as written.
                    If strMDBPath <> String.Empty Then
                        strMDBfile = Path.Combine(strMDBPath, strMDBfile)
                    End If
                    Dim dbc As clsdbctl
                    dbc = New clsdbctl(strMDBfile)
                    DBTable.Add(strDbKey, dbc)
                    DBTableKeyAryLst.Add(strDbKey)
                End If
            Next
            'DBインスタンスの作成-END
            '--------------------------------------------------------------------------------------------------
            'ボタン差し替えのための項目カラム情報を取得する
            Me.ChainColumnTable = New Hashtable
            Me.UserColumnTable = New Hashtable
            dr = Nothing
            ' Later rows for the same TABLE_KEY overwrite earlier ones. The maps are rebuilt on
            ' each call, and every engine created below receives a reference to them.
            dr = xmlDs.Tables(c_DB_DEFAULT_WHERE).Select("")
            For ii As Integer = 0 To dr.Length - 1
                Me.ChainColumnTable(dr(ii)(c_TABLE_KEY)) = dr(ii)(c_CHAIN_COLUMN)
                Me.UserColumnTable(dr(ii)(c_TABLE_KEY)) = dr(ii)(c_USER_COLUMN)
            Next


            'ENGINEのインスタンスの作成 START
            dr = xmlDs.Tables(c_DB_ENGINE).Select("", c_ENGINE_NAME)

            If IsNothing(dr) Then
                Throw New Exception("DBコントロールファイル内からENGINE情報の取得に失敗しました。NULL")
            End If

            If dr.Length = 0 Then
                Throw New Exception("DBコントロールファイル内からENGINE情報の取得に失敗しました。LENGTH=0")
            End If


            For ii As Integer = 0 To dr.Length - 1
                strEngine = dr(ii).Item(c_ENGINE_NAME)
                ' strMDBfile is reused here to hold the SQL file name, prefixed with the SQL path
                ' when one was set.
                strMDBfile = dr(ii).Item(c_SQL_FILE_NAME)
                strDbKey = dr(ii).Item(c_DB_KEY)

                If strSQLPath <> String.Empty Then
                    strMDBfile = Path.Combine(strSQLPath, strMDBfile)
                End If
                ' An engine name seen again only merges one more SQL file into the existing
                ' engine; that row's DB_KEY is not used.
                If Me.EngineTable.ContainsKey(strEngine) = True Then
                    If CType(Me.EngineTable.Item(strEngine), ZenmeRa.clsBaseEngine).setSQLFile(strMDBfile) = False Then
                        Throw New Exception(EngineTable.Item(strEngine).ERR_MSG)
                    End If
                Else
                    ' Create New instace of Database Cntrol by Name instance of assigned 
                    Dim be As ZenmeRa.clsBaseEngine
                    ' The engine receives the control stored under the row's DB_KEY, shared with
                    ' any other engine using that key.
                    be = New ZenmeRa.clsBaseEngine(DBTable.Item(strDbKey))
                    be.setKeyColumn(Me.ChainColumnTable, Me.UserColumnTable)
                    If be.setSQLFile(strMDBfile) = False Then
                        Throw New Exception(be.ERR_MSG)
                    End If
                    Me.EngineTable.Add(strEngine, be)
                    DBEngineNameList.Add(strEngine)
                End If
            Next

        Catch ex As Exception
            ' Every failure, including a False from setSQLFile, leaves as a wrapped exception, so
            ' a True result means all rows were processed.
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)

        End Try

        Return True
    End Function

    'Function－エンジンオブジェクトを返します。-------------------------------------------------------------------
    Public Function getEngine(ByVal strEngineName As String) As ZenmeRa.clsBaseEngine
        Try
            ' An unknown name returns Nothing instead of throwing.
            Return CType(Me.EngineTable.Item(strEngineName), ZenmeRa.clsBaseEngine)
        Catch ex As Exception
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function
    'Function－DBctlオブジェクトを返します。---------------------------------------------------------------------

    Public Function getDBctl(ByVal strDB_KEY As String) As TelteVik.clsdbctl
        Try
            Return CType(Me.DBTable.Item(strDB_KEY), clsdbctl)
        Catch ex As Exception
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    '停止とスタート----------------------------------------------------------------------------------------------
    Public Sub AllEngineStop()
        Try
            DBStopAndStartList = New ArrayList
            Dim be As clsBaseEngine
            ' Only engines whose control reports connected are closed and recorded for restart.
            For ii As Integer = 0 To getEngineNameList.Count - 1
                be = Me.getEngine(getEngineNameList.Item(ii))
                If IsNothing(be) = False Then
                    If be.engineStatus = True Then
                        be.engineStop()
                        DBStopAndStartList.Add(be)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Public Sub AllEngineStopToGo()

        Try
            ' Without a preceding AllEngineStop, or after a previous restart, the list is Nothing
            ' and nothing happens.
            If IsNothing(DBStopAndStartList) = True Then
                Exit Sub
            End If

            Dim be As clsBaseEngine
            For ii As Integer = 0 To DBStopAndStartList.Count - 1
                be = DBStopAndStartList.Item(ii)
                If IsNothing(be) = False Then
                    ' engineStart runs with its default, which opens the connection; its result is
                    ' ignored.
                    If be.engineStatus = False Then
                        be.engineStart()
                    End If
                End If
            Next
            ' Cleared so a second call does not restart the same engines again.
            DBStopAndStartList = Nothing
        Catch ex As Exception
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Function getEngineNameList() As ArrayList
        Try
            ' Returns the live list, so changes made by a caller also affect AllEngineStop.
            Return Me.DBEngineNameList
        Catch ex As Exception
            Throw New Exception("DBエンジンコントローラ" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function

End Class

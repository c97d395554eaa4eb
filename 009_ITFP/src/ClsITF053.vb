' Replaces rows in the local Jet database with rows read from per-table XML files in the folder
' held in strInportPath, and can then copy a configured list of tables into a second database.
' InportData and InportAllData both run the transaction-table routine and then the master-table
' routine, and they stop at the first routine that returns False. An empty mode limits every
' delete to the chain and vendor codes held in ITZ99Z, while "ALL" empties each table. For each
' table the code deletes and commits, then, only if the table's XML file exists, fills a DataSet
' from the table, appends the file's rows with ReadXml and writes the new rows back. The product
' master is written row by row through LP_InsertSHO, which formats numeric columns with
' LP_NumText, and the master routine finishes by calling setOutSideXml2DB, whose failure makes the
' whole import fail.
Imports System.Data.OleDb
Imports System.Globalization
Public Class ClsITF053
    ''' <summary>
    ''' Settings and services object. Its p_ITZ09D runs every DELETE, transaction and INSERT against
    ''' the local database, and its chain code, vendor code, database path, configuration DataSet,
    ''' Combine and WriteLog are used throughout.
    ''' </summary>
    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim ITZ09D As ITZP.ClsITZ09D
    Dim ITF099 As ClsITF099
    ''' <summary>
    ''' Folder holding the XML files, set by the caller before either import method runs. Each
    ''' table's file is looked up as this folder combined with the table name plus ".xml", for
    ''' example ITTDNH.xml.
    ''' </summary>
    Public strInportPath As String
    ''' <summary>
    ''' SQL buffer shared by both import routines for every DELETE and SELECT they build;
    ''' setOutSideXml2DB declares a local of the same name and does not touch this one.
    ''' </summary>
    Dim strSQL As String
    Dim tempDS As DataSet
    Sub New()
        ' Standalone construction: this object creates its own ITZ99Z, passing False, and its own
        ' ITF099 instead of sharing the caller's.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITF099 = New ClsITF099
    End Sub
    ''' <summary>
    ''' Shares the caller's objects, so the connection and transaction state of paraITZ99Z.p_ITZ09D
    ''' are the ones this class begins, commits and rolls back.
    ''' </summary>
    Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
    End Sub
    ''' <summary>
    ''' Imports for the current chain and vendor only. InportMstData runs only if InportTrnData
    ''' returned True. Any mode other than "ALL" produces the filtered deletes, so the empty string
    ''' passed here simply means not ALL.
    ''' </summary>
    Public Function InportData() As Boolean
        ' Preset to False so that each Exit Function below returns False.
        InportData = False
        If InportTrnData("") = False Then Exit Function
        If InportMstData("") = False Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' Same sequence as InportData, but with "ALL" every DELETE has no WHERE clause. All rows of
    ''' every listed table are removed before the files are loaded, whatever chain or vendor they
    ''' belong to.
    ''' </summary>
    Public Function InportAllData() As Boolean
        InportAllData = False
        If InportTrnData("ALL") = False Then Exit Function
        If InportMstData("ALL") = False Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Handles ten transaction tables in a fixed order: ITTDNH, ITTDNM, ITTDSH, ITTDSM, ITTDSS,
    ''' ITTSSH, ITTSSM, ITTSSS, ITTKSH, ITTKSM. Each table's delete and each table's load are
    ''' committed separately. A False return therefore leaves every earlier table already replaced
    ''' and every later table untouched. A missing XML file is not an error: that table is only
    ''' emptied for the selected rows and the next table starts.
    ''' </summary>
    Private Function InportTrnData(ByVal strMode As String) As Boolean
        ' One DataSet serves all ten tables. Each Fill adds a DataTable named after its table, and
        ' each Update names the table it writes, so tables loaded earlier are not sent again.
        Dim ds As New DataSet
        Dim MyConnString As String
        Dim MyOleConnection As OleDbConnection
        Dim MyAdapter As OleDbDataAdapter
        Dim MyAccessCmmdBld As New OleDbCommandBuilder
        InportTrnData = False
        ' Jet provider connection string for the database file at ITZ99Z.p_strDBPath; each table's
        ' adapter is built from it.
        MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
        ' Opens the transaction for the ITTDNH delete. Every later section opens its own
        ' transaction just before its delete, and the Execute result decides whether that
        ' transaction is committed or rolled back.
        ITZ99Z.p_ITZ09D.BeginTrans()
        '---------------
        '確定ヘッダ
        '---------------
        strSQL = ""
        ' Worked example: with chain code 001 and vendor code 123, normal mode builds " DELETE
        ' FROM ITTDNH  WHERE  DNH_SYA_CD = '001'   AND  DNH_TRI_CD = '123'", while ALL mode ends
        ' after the table name.
        strSQL += " DELETE FROM ITTDNH "
        If strMode <> "ALL" Then
            ' Each table filters on its own pair of columns, named with the table's three-letter
            ' prefix: SYA_CD receives the chain code and TRI_CD receives the vendor code.
            strSQL += " WHERE  DNH_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  DNH_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            ' Delete failure: the message names the table, the delete is rolled back, and False is
            ' returned before any file is read. All later tables keep their rows.
            MsgBox("既存データ(受注ヘッダ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        ' By this point the delete has been committed, so when the file is absent the table simply
        ' stays without the deleted rows.
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDNH.xml")) Then
            strSQL = "SELECT * FROM ITTDNH "
            ' SELECT * lets the command builder read the full column list, from which it generates
            ' the INSERT that Update uses.
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Fill runs after the delete is committed. In normal mode it reads back only the
                ' rows of other chains or vendors; in ALL mode it reads an empty table. In both
                ' cases it gives the DataTable the columns and types that ReadXml loads into, and
                ' the rows it reads are marked Unchanged.
                MyAdapter.Fill(ds, "ITTDNH")
            Catch ex As Exception
                ' Returning here needs no rollback, because no transaction is open. The delete
                ' committed above stays in effect.
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ' ReadXml appends the file's rows to the table that Fill created and marks them
                ' Added, which is the state Update looks for.
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDNH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Update sends only the Added rows, as INSERT statements from the command builder,
                ' and skips the Unchanged rows read by Fill. On any exception the p_ITZ09D
                ' transaction is rolled back and False is returned.
                MyAdapter.Update(ds, "ITTDNH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNH", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '確定明細
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTDNM, second of ten, reached only after ITTDNH was committed. A failure from here on
        ' leaves that one table replaced and the eight tables after ITTDNM untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTDNM "
        If strMode <> "ALL" Then
            strSQL += " WHERE  DNM_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  DNM_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(受注明細)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDNM.xml")) Then
            strSQL = "SELECT * FROM ITTDNM "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Fill adds ITTDNM as a second DataTable in the shared ds, beside ITTDNH.
                MyAdapter.Fill(ds, "ITTDNM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDNM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' ITTDNH's rows in ds became Unchanged when its own Update succeeded, and this
                ' call names ITTDNM, so only the rows just read from ITTDNM.xml are inserted.
                MyAdapter.Update(ds, "ITTDNM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNM", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '確定ヘッダ(日生協用)
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTDSH, third of ten: a failure here leaves two tables replaced and seven untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTDSH "
        If strMode <> "ALL" Then
            strSQL += " WHERE  DSH_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  DSH_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(受注ヘッダ(日生協用))の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDSH.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITTDSH "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Third DataTable in the shared ds; like the others it starts with only the rows
                ' the committed delete left behind.
                MyAdapter.Fill(ds, "ITTDSH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDSH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Only ITTDSH's Added rows go out here; the tables filled earlier in ds are not
                ' named, so they are not written again.
                MyAdapter.Update(ds, "ITTDSH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSH", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '確定明細(日生協用)
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTDSM, fourth of ten: a failure here leaves three tables replaced and six untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTDSM "
        If strMode <> "ALL" Then
            strSQL += " WHERE  DSM_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  DSM_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(受注明細(日生協用))の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDSM.xml")) Then
            strSQL = "SELECT * FROM ITTDSM "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Fill takes its columns from ITTDSM itself, so each table's XML rows are matched
                ' against that table's own schema.
                MyAdapter.Fill(ds, "ITTDSM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDSM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' A failing row in this Update stops the routine with False, and ITTDSS through
                ' ITTKSM keep their existing rows.
                MyAdapter.Update(ds, "ITTDSM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSM", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '確定製造
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTDSS, fifth of ten: a failure here leaves four tables replaced and five untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTDSS "
        If strMode <> "ALL" Then
            strSQL += " WHERE  DSS_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  DSS_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(受注製造)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDSS.xml")) Then
            strSQL = "SELECT * FROM ITTDSS "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Like each Fill here, a failure returns False with no transaction open, after
                ' this table's delete has already been committed.
                MyAdapter.Fill(ds, "ITTDSS")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSS", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDSS.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSS", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' The Added rows from ITTDSS.xml become INSERTs; rows that Fill read back for
                ' other chains or vendors stay as they are.
                MyAdapter.Update(ds, "ITTDSS")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSS", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '出荷ヘッダ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTSSH, sixth of ten: a failure here leaves five tables replaced and four untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTSSH "
        If strMode <> "ALL" Then
            strSQL += " WHERE  SSH_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  SSH_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(出荷ヘッダ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTSSH.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITTSSH "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Sixth DataTable added to the shared ds.
                MyAdapter.Fill(ds, "ITTSSH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTSSH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Only ITTSSH is written, because Update is limited to the table it names.
                MyAdapter.Update(ds, "ITTSSH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSH", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '出荷明細
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTSSM, seventh of ten: a failure here leaves six tables replaced and three untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTSSM "
        If strMode <> "ALL" Then
            strSQL += " WHERE  SSM_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  SSM_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(出荷明細)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTSSM.xml")) Then
            strSQL = "SELECT * FROM ITTSSM "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' The same schema-first order applies: Fill before ReadXml, so the XML rows land
                ' in a table shaped like ITTSSM.
                MyAdapter.Fill(ds, "ITTSSM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTSSM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Insert of the ITTSSM file rows; on failure ITTSSS, ITTKSH and ITTKSM are not
                ' reached.
                MyAdapter.Update(ds, "ITTSSM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSM", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '出荷製造
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTSSS, eighth of ten: a failure here leaves seven tables replaced and two untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTSSS "
        If strMode <> "ALL" Then
            strSQL += " WHERE  SSS_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  SSS_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(出荷製造)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTSSS.xml")) Then
            strSQL = "SELECT * FROM ITTSSS "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Eighth DataTable in ds.
                MyAdapter.Fill(ds, "ITTSSS")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSS", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTSSS.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSS", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Rows from ITTSSS.xml are sent as INSERTs; an exception rolls back and ends the
                ' routine.
                MyAdapter.Update(ds, "ITTSSS")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSS", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '仕入ヘッダ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTKSH, ninth of ten: a failure here leaves eight tables replaced and only ITTKSM
        ' untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITTKSH "
        If strMode <> "ALL" Then
            strSQL += " WHERE  KSH_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  KSH_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(仕入ヘッダ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTKSH.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITTKSH "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Ninth DataTable in ds.
                MyAdapter.Fill(ds, "ITTKSH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTKSH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSH", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Only ITTKSH's Added rows are written here.
                MyAdapter.Update(ds, "ITTKSH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSH", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '仕入明細
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITTKSM, the last transaction table: a failure here leaves the nine tables before it
        ' replaced.
        strSQL = ""
        strSQL += " DELETE FROM ITTKSM "
        If strMode <> "ALL" Then
            strSQL += " WHERE  KSM_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  KSM_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(仕入明細)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportTrnData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTKSM.xml")) Then
            strSQL = "SELECT * FROM ITTKSM "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Tenth and last DataTable added to ds.
                MyAdapter.Fill(ds, "ITTKSM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITTKSM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSM", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' After this commit every transaction table has been processed.
                MyAdapter.Update(ds, "ITTKSM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSM", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        ' True only after all ten sections finish; tables without a file still count as processed.
        Return True
    End Function

    ''' <summary>
    ''' Handles six master tables in order: ITMSHO, ITMMSE, ITMBST, ITMTRI, ITMCOP, ITMUSO. Each
    ''' gets a committed delete followed by a load when its XML file exists, and then control passes
    ''' to setOutSideXml2DB. ITMSHO is written row by row through LP_InsertSHO inside one
    ''' transaction; the other five go through an adapter Update, as the transaction tables do.
    ''' </summary>
    Private Function InportMstData(ByVal strMode As String) As Boolean
        ' New DataSet for the master tables. ITMSHO is the first table filled into it, which is
        ' why the insert loop below can reach it as Tables(0); filling any other table into ds
        ' before ITMSHO would make that index point elsewhere.
        Dim ds As New DataSet
        Dim MyConnString As String
        Dim MyOleConnection As OleDbConnection
        Dim MyAdapter As OleDbDataAdapter
        'HT-->ITダウンロード用
        Dim theOthersSHOnM As New DataSet
        Dim MyAccessCmmdBld As New OleDbCommandBuilder
        ' Row index for the ITMSHO insert loop.
        Dim idx1 As Integer
        InportMstData = False
        ' Transaction for the ITMSHO delete.
        ITZ99Z.p_ITZ09D.BeginTrans()
        '---------------
        '商品マスタ
        '---------------
        strSQL = ""
        strSQL += " DELETE FROM ITMSHO "
        If strMode <> "ALL" Then
            ' Same chain and vendor filter as the transaction tables, on SHO_SYA_CD and
            ' SHO_TRI_CD.
            strSQL += " WHERE  SHO_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  SHO_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(商品マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportMstData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMSHO.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMSHO "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' No command builder INSERT is used for this table. Fill is still needed to give
                ' the rows the SHO_ column names that LP_InsertSHO reads.
                MyAdapter.Fill(ds, "ITMSHO")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMSHO", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITMSHO.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMSHO", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            ' One transaction covers every row insert of ITMSHO, because LP_InsertSHO executes
            ' through the same p_ITZ09D.
            ITZ99Z.p_ITZ09D.BeginTrans()
            ' Worked example: if Fill read back 3 rows of other vendors and the file added 5, the
            ' loop visits indices 0 to 7 and calls LP_InsertSHO 5 times. AndAlso keeps the 3
            ' Unchanged rows from being sent.
            For idx1 = 0 To ds.Tables(0).Rows.Count - 1
                ' Each row becomes its own INSERT through ITZ09D. The first row that fails rolls
                ' back the inserts of this table made so far, while the delete above stays
                ' committed.
                ' Only rows that ReadXml added are inserted; rows Fill read back from the database
                ' (other chains' or vendors' rows in the normal mode) are already there.
                If ds.Tables(0).Rows(idx1).RowState = DataRowState.Added AndAlso LP_InsertSHO(ds.Tables(0).Rows(idx1)) = False Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    Return False
                End If
            Next
            ' Reached only when every Added row was inserted. If the file yielded no rows, the
            ' loop body never calls LP_InsertSHO and this commit writes nothing new.
            ITZ99Z.p_ITZ09D.CommitTrans()
        End If
        '---------------
        '店マスタ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITMMSE, second of six masters: a failure here leaves ITMSHO replaced and the four
        ' masters after ITMMSE untouched, and setOutSideXml2DB does not run.
        strSQL = ""
        strSQL += " DELETE FROM ITMMSE "
        If strMode <> "ALL" Then
            strSQL += " WHERE  MSE_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  MSE_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(店マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportMstData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMMSE.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMMSE "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Fill adds ITMMSE as the second DataTable of ds, after ITMSHO.
                MyAdapter.Fill(ds, "ITMMSE")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMMSE", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITMMSE.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMMSE", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' ITMSHO's rows in ds are still marked Added, because LP_InsertSHO never accepts
                ' them. Naming ITMMSE here is what keeps those rows from being sent again.
                MyAdapter.Update(ds, "ITMMSE")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMMSE", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '部支店マスタ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITMBST, third of six masters: a failure here leaves two masters replaced and three
        ' untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITMBST "
        If strMode <> "ALL" Then
            strSQL += " WHERE  BST_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  BST_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(部支店マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportMstData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMBST.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMBST "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Third DataTable of ds.
                MyAdapter.Fill(ds, "ITMBST")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMBST", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITMBST.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMBST", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Only ITMBST is written; ITMSHO's still-Added rows are left alone because that
                ' table is not named.
                MyAdapter.Update(ds, "ITMBST")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMBST", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '取引先マスタ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITMTRI, fourth of six masters: a failure here leaves three masters replaced and two
        ' untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITMTRI "
        If strMode <> "ALL" Then
            strSQL += " WHERE  TRI_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  TRI_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(取引先マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportMstData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMTRI.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMTRI "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Fourth DataTable of ds.
                MyAdapter.Fill(ds, "ITMTRI")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMTRI", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITMTRI.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMTRI", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Inserts the rows read from ITMTRI.xml; rows Fill read back for other chains or
                ' vendors are not resent.
                MyAdapter.Update(ds, "ITMTRI")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMTRI", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try

        End If
        '---------------
        '会員生協マスタ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITMCOP, fifth of six masters: a failure here leaves four masters replaced and only
        ' ITMUSO untouched.
        strSQL = ""
        strSQL += " DELETE FROM ITMCOP "
        If strMode <> "ALL" Then
            strSQL += " WHERE  COP_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  COP_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(会員生協マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportMstData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMCOP.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMCOP "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Fifth DataTable of ds.
                MyAdapter.Fill(ds, "ITMCOP")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMCOP", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITMCOP.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMCOP", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Added rows from ITMCOP.xml become INSERTs; an exception rolls back and returns
                ' False.
                MyAdapter.Update(ds, "ITMCOP")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMCOP", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        '---------------
        '運送店マスタ
        '---------------
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' ITMUSO, last master table. Only after it succeeds does the copy to the second database
        ' start.
        strSQL = ""
        strSQL += " DELETE FROM ITMUSO "
        If strMode <> "ALL" Then
            strSQL += " WHERE  USO_SYA_CD = '" + ITZ99Z.p_strChainCD + "'"
            strSQL += "   AND  USO_TRI_CD = '" + ITZ99Z.p_strVenderCD + "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
            ITZ99Z.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
        Else                                      'msgboxを出し,Rollbackされる
            MsgBox("既存データ(運送店マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            InportMstData = False
            Exit Function
        End If
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMUSO.xml")) Then
            MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMUSO "
            MyAdapter = New OleDbDataAdapter(strSQL, MyConnString)
            MyAccessCmmdBld = New OleDbCommandBuilder(MyAdapter)
            Try
                ' Sixth and last DataTable of ds.
                MyAdapter.Fill(ds, "ITMUSO")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ds.ReadXml(ITZ99Z.Combine(strInportPath, "ITMUSO.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)     '例外:      ログに記録        
                Return False
            End Try
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' After this commit all local master tables have been processed; the remaining
                ' work belongs to setOutSideXml2DB.
                MyAdapter.Update(ds, "ITMUSO")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)     '例外:  ログに記録        
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If
        'ユーザー拡張項目のファイルに出力を依頼する
        ' The second-database copy must succeed for the True returned below.
        If setOutSideXml2DB() <> "True" Then Return False

        Return True

    End Function
    ''' <summary>
    ''' Copies the tables listed in the system configuration from their XML files into a second
    ''' database at a configured path. The declared result is a String, so each Boolean Return
    ''' becomes "True" or "False", which is why the caller compares with "True". Missing or blank
    ''' configuration is not an error: the function returns "True" without opening a second
    ''' connection.
    ''' </summary>
    Function setOutSideXml2DB() As String
        Dim Ret As ITOP.ClsITO99Z
        Dim drDBPath() As DataRow
        Dim fldDBPath As String = ""
        Dim fltDBPath As String
        Dim drExImportEx() As DataRow
        Dim fldExImportEx As String
        Dim fltExImportEx As String
        Dim setExImportName() As String
        Dim setExImportNo As Integer
        Dim outSideDbPath As String
        Dim strSQL As String
        Dim i As Integer
        Dim ITZP505 As Boolean = True

        '出力先のパスを調べる
        drDBPath = Nothing
        ' The second database's path is taken from the configuration row whose KUBUN is
        ' OUT_DBPATH; only the first matching row is used.
        fltDBPath = "KUBUN='OUT_DBPATH'"
        drDBPath = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(fltDBPath)
        If drDBPath.Length > 0 Then
            fldDBPath = CType(drDBPath(0)("VALUE"), String)
            ' A blank path means no second database is configured, so the copy is skipped and
            ' reported as success.
            If Trim(fldDBPath) = String.Empty Then
                Ret = Nothing
                Return True
            Else
                '出力先のフォルダがない場合は後続で処理されるの判定しない
                outSideDbPath = fldDBPath
            End If
        Else
            '見つかりませんでした。
            Ret = Nothing
            ' No OUT_DBPATH row: also reported as success.
            Return True
        End If

        'ユーザー出力先xml名を調べる
        drExImportEx = Nothing
        ' Table names come from rows with KUBUN DATAEXPIMP and KEY2 NAME, sorted by KEY1, so KEY1
        ' fixes the copy order. The name itself is read from Key3; VALUE only has to be non-blank.
        fltExImportEx = "KUBUN='DATAEXPIMP' and KEY2='NAME'"
        drExImportEx = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(fltExImportEx, "KEY1 asc")
        If drExImportEx.Length > 0 Then
            For i = drExImportEx.GetLowerBound(0) To drExImportEx.GetUpperBound(0)
                fldExImportEx = CType(drExImportEx(i)("VALUE"), String)
                ' A blank VALUE in any listed row ends the whole function with success, so no
                ' table is copied, including those already collected from earlier rows.
                If Trim(fldExImportEx) = String.Empty Then
                    Ret = Nothing
                    Return True
                End If
                ' Worked example: with two rows the array is resized to indices 0..1 and then
                ' 0..2, and the names go into 0 and 1. The array is always one slot longer than
                ' the row count, and that trailing Nothing slot is skipped by the blank check in
                ' the copy loop.
                ReDim Preserve setExImportName(setExImportNo + 1)
                setExImportName(setExImportNo) = CType(drExImportEx(i)("Key3"), String)
                setExImportNo = setExImportNo + 1
            Next
        Else
            '見つかりませんでした。
            Ret = Nothing
            ' No DATAEXPIMP name rows: reported as success.
            Return True
        End If

        '他のパソコンのSQLServerに登録
        'START
        Ret = New ITOP.ClsITO99Z(False)
        ' Ret receives the same settings and service objects as ITZ99Z. Only its database object
        ' is replaced below.
        Ret.p_ITZ09A = ITZ99Z.p_ITZ09A
        Ret.p_ITZ09B = ITZ99Z.p_ITZ09B
        Ret.p_ITZ09C = ITZ99Z.p_ITZ09C
        Ret.p_ITZ09E = ITZ99Z.p_ITZ09E
        Ret.blnDebug = ITZ99Z.blnDebug
        Ret.blnITTMR = ITZ99Z.blnITTMR
        Ret.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        Ret.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        Ret.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        Ret.p_intChainMod = ITZ99Z.p_intChainMod
        Ret.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        Ret.p_strChainCD = ITZ99Z.p_strChainCD
        Ret.p_strChainNM = ITZ99Z.p_strChainNM
        Ret.p_strReportPath = ITZ99Z.p_strReportPath
        Ret.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        Ret.p_strSysEnv = ITZ99Z.p_strSysEnv
        Ret.p_strVenderCD = ITZ99Z.p_strVenderCD
        Ret.p_strVenderNM = ITZ99Z.p_strVenderNM
        Ret.p_strVerNo = ITZ99Z.p_strVerNo
        Ret.p_strVersion = ITZ99Z.p_strVersion
        Ret.REPORTFLD = ITZ99Z.REPORTFLD
        Ret.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        ' The database object created by the constructor is closed first and then replaced with a
        ' ClsITO09D opened on outSideDbPath. p_strDBPath and p_ITZ09G are rebuilt from it, so
        ' every later call on Ret uses the second database.
        Ret.p_ITZ09D.p_oleCon.Close()
        Ret.p_ITZ09D = Nothing
        Ret.p_ITZ09D = New ITOP.ClsITO09D(outSideDbPath, False)
        Ret.p_strDBPath = outSideDbPath
        Ret.p_ITZ09G = New ITOP.ClsITO09G(Ret.p_ITZ09D, _
         Ret.p_strChainCD, Ret.p_strVenderCD)
        'END

        Dim n As Integer
        Try
            ' Each name is handled in KEY1 order, with its own committed delete and load. Unlike
            ' the local tables, the delete has no chain or vendor filter, so each listed table is
            ' emptied completely.
            For n = setExImportName.GetLowerBound(0) To setExImportName.GetUpperBound(0)
                ' Skips the trailing empty slot of the array and any blank Key3 value; VB's Trim
                ' turns Nothing into an empty string, so the comparison works for both.
                If Trim(setExImportName(n)) = "" Then
                    Continue For
                End If

                ' Transaction on the second database's connection, committed or rolled back
                ' according to the delete's result.
                Ret.p_ITZ09D.BeginTrans()
                strSQL = ""
                strSQL += " DELETE FROM " + setExImportName(n)
                If Ret.p_ITZ09D.Execute(strSQL) Then   'Deleteは件数がゼロでもTrue
                    Ret.p_ITZ09D.CommitTrans()         '件数がゼロならば後続処理で
                Else                                      'msgboxを出し,Rollbackされる
                    MsgBox("既存データ(" + setExImportName(n) + ")の削除に失敗！")
                    Ret.p_ITZ09D.RollbackTrans()
                    Return False
                End If
                ' As in the local routines, a missing file leaves the table emptied and moves on
                ' to the next name.
                If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, _
                setExImportName(n) + ".xml")) Then
                    Dim ds_TEMP As New DataSet
                    Dim MyAccessCmmdBld_TEMP As New OleDbCommandBuilder
                    Dim MyConnString As String
                    ' The adapter is built on the second database's path, so Fill, ReadXml and
                    ' Update all work against that database instead of the local one.
                    MyConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Ret.p_strDBPath
                    strSQL = "SELECT * FROM " + setExImportName(n)
                    Dim MyAdapter_TEMP As New OleDbDataAdapter(strSQL, MyConnString)
                    MyAccessCmmdBld_TEMP = New OleDbCommandBuilder(MyAdapter_TEMP)
                    Try
                        ' ds_TEMP is new on each iteration, so it holds only this table; Fill
                        ' gives it the columns and ReadXml then adds the rows as Added.
                        MyAdapter_TEMP.Fill(ds_TEMP, setExImportName(n))
                    Catch ex As Exception
                        MsgBox(ex.ToString, MsgBoxStyle.Critical)
                        ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)     '例外:      ログに記録        
                        Return False
                    End Try
                    Try
                        ds_TEMP.ReadXml(ITZ99Z.Combine(strInportPath, setExImportName(n) + ".xml"))
                    Catch ex As Exception
                        MsgBox(ex.ToString, MsgBoxStyle.Critical)
                        ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)     '例外:      ログに記録        
                        Return False
                    End Try
                    Try
                        Ret.p_ITZ09D.BeginTrans()
                        ' Sends the Added rows as command builder INSERTs; on an exception the
                        ' transaction is rolled back and False is returned.
                        MyAdapter_TEMP.Update(ds_TEMP, setExImportName(n))
                        Ret.p_ITZ09D.CommitTrans()
                    Catch ex As Exception
                        MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
                        ITZ99Z.WriteLog("ClsITF053", "setOutSideXml2DB", "復元テーブル名=" & setExImportName(n), ex.Message)
                        Ret.p_ITZ09D.RollbackTrans()
                        Return False
                    End Try
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            Return False
        Finally
            ' Closes the second connection on every exit from the Try, including the Return False
            ' paths inside the loop. The early Return True paths above never opened it.
            Ret.p_ITZ09D.p_oleCon.Close()
        End Try
        Ret = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Inserts one ITMSHO row. It builds a literal INSERT of 24 columns in a fixed order and runs
    ''' it through ITZ99Z.p_ITZ09D, so the insert joins whatever transaction is open there. The
    ''' column list and the value list must keep the same order and count, and Execute's Boolean is
    ''' returned as the result.
    ''' </summary>
    Public Function LP_InsertSHO(ByVal paraRow As DataRow) As Boolean
        Dim sql As String
        sql = "INSERT INTO ITMSHO(" + vbCrLf

        sql += " SHO_SYA_CD" + vbCrLf
        sql += ",SHO_TRI_CD" + vbCrLf
        sql += ",SHO_JAN_CD" + vbCrLf
        sql += ",SHO_SHO_CD" + vbCrLf
        sql += ",SHO_HSH_CD" + vbCrLf
        sql += ",SHO_SHO_NM" + vbCrLf
        sql += ",SHO_SHO_KKK" + vbCrLf
        sql += ",SHO_SHO_IRO" + vbCrLf
        sql += ",SHO_SHO_SIZ" + vbCrLf
        sql += ",SHO_IRISU" + vbCrLf
        sql += ",SHO_TANI" + vbCrLf
        sql += ",SHO_GEN_TAN" + vbCrLf
        sql += ",SHO_BAI_TAN" + vbCrLf
        sql += ",SHO_OPT_TAN" + vbCrLf
        sql += ",SHO_BUN_CD" + vbCrLf
        sql += ",SHO_FIL_CHR1" + vbCrLf
        sql += ",SHO_FIL_CHR2" + vbCrLf
        sql += ",SHO_FIL_NUM1" + vbCrLf
        sql += ",SHO_FIL_NUM2" + vbCrLf
        sql += ",SHO_ADD_KBN" + vbCrLf
        sql += ",SHO_ADD_DT" + vbCrLf
        sql += ",SHO_UPD_KBN" + vbCrLf
        sql += ",SHO_UPD_DT" + vbCrLf
        sql += ",SHO_DEL_F" + vbCrLf

        sql += ") VALUES (" + vbCrLf
        ' Text values: "" & value turns a DBNull into an empty string, and Replace doubles each
        ' single quote, so text such as it's is written as 'it''s'.
        sql &= "'" & Replace("" & paraRow("SHO_SYA_CD"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_TRI_CD"), "'", "''") & "'," & vbCrLf
        Dim work As String
        ' Four key text columns are padded with spaces instead of being left empty when blank: 13
        ' spaces for SHO_JAN_CD, 20 for SHO_SHO_CD and SHO_HSH_CD, and 40 for SHO_SHO_NM. A DBNull
        ' JAN code, for example, becomes thirteen spaces between quotes. IIf evaluates both
        ' branches but uses only the chosen one.
        work = IIf("" & paraRow("SHO_JAN_CD") = String.Empty, _
         Space(13), paraRow("SHO_JAN_CD"))
        sql += "'" + Replace(work, "'", "''") + "'," + vbCrLf
        work = IIf("" & paraRow("SHO_SHO_CD") = String.Empty, _
         Space(20), paraRow("SHO_SHO_CD"))
        sql += "'" + Replace(work, "'", "''") + "'," + vbCrLf
        work = IIf("" & paraRow("SHO_HSH_CD") = String.Empty, _
         Space(20), paraRow("SHO_HSH_CD"))
        sql += "'" + Replace(work, "'", "''") + "'," + vbCrLf
        work = IIf("" & paraRow("SHO_SHO_NM") = String.Empty, _
         Space(40), paraRow("SHO_SHO_NM"))
        sql += "'" + Replace(work, "'", "''") + "'," + vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_SHO_KKK"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_SHO_IRO"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_SHO_SIZ"), "'", "''") & "'," & vbCrLf
        ' Numeric columns are written unquoted through LP_NumText so that their decimal separator
        ' does not depend on the current culture.
        sql &= LP_NumText(paraRow("SHO_IRISU")) & "," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_TANI"), "'", "''") & "'," & vbCrLf
        sql &= LP_NumText(paraRow("SHO_GEN_TAN")) & "," & vbCrLf
        sql &= LP_NumText(paraRow("SHO_BAI_TAN")) & "," & vbCrLf
        sql &= LP_NumText(paraRow("SHO_OPT_TAN")) & "," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_BUN_CD"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_FIL_CHR1"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_FIL_CHR2"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_FIL_NUM1"), "'", "''") & "'," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_FIL_NUM2"), "'", "''") & "'," & vbCrLf
        ' SHO_ADD_KBN and SHO_UPD_KBN are numeric and go through LP_NumText; the date columns
        ' beside them are quoted like text.
        sql &= LP_NumText(paraRow("SHO_ADD_KBN")) & "," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_ADD_DT"), "'", "''") & "'," & vbCrLf
        sql &= LP_NumText(paraRow("SHO_UPD_KBN")) & "," & vbCrLf
        sql &= "'" & Replace("" & paraRow("SHO_UPD_DT"), "'", "''") & "'," & vbCrLf
        ' The last value closes the VALUES list. A Boolean SHO_DEL_F arrives from LP_NumText as
        ' True or False.
        sql &= LP_NumText(paraRow("SHO_DEL_F")) & ")" & vbCrLf

        ' The INSERT runs inside the caller's open transaction on p_ITZ09D; a False here makes
        ' InportMstData roll back all ITMSHO inserts made so far.
        If ITZ99Z.p_ITZ09D.Execute(sql) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    '数値項目をSQL用の文字列にする(数値として解釈できない値は空文字となりINSERTは失敗する)
    Private Function LP_NumText(ByVal value As Object) As String
        ' Nothing and DBNull give an empty string, which leaves an empty slot in the INSERT.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        ' Booleans are returned as CStr formats them, "True" or "False", because that text would
        ' not parse as a Decimal below.
        If TypeOf value Is Boolean Then Return CStr(value)
        Dim num As Decimal
        ' Parsed with the current culture, because CStr formatted the value with it, and written
        ' with the invariant culture so the SQL always uses a period as the decimal separator.
        ' Example: under a culture with a comma decimal separator, 3.75 becomes "3,75" from CStr,
        ' parses back to 3.75 and is returned as "3.75"; an Integer 24 returns "24". Float accepts
        ' a sign, a decimal point, an exponent and surrounding white space, but not thousands
        ' separators.
        If Decimal.TryParse(CStr(value), NumberStyles.Float, CultureInfo.CurrentCulture, num) Then
            Return num.ToString(CultureInfo.InvariantCulture)
        End If
        Return ""
    End Function
End Class

' Restores Access tables from XML files. For each table it first deletes the existing rows: only
' those with the current chain and vendor codes, or all of them. When a file named after the table
' exists in strInportPath, it reads that file into a DataSet and inserts its rows. InportData and
' InportAllData run in the same order: ten transaction tables, then six master tables, then
' configured tables copied into a second Access database. The product master goes in row by row
' through LP_InsertSHO, and the rest go through OleDb data adapters. Each delete and each insert
' commits on its own, so the first failure returns False while earlier tables stay replaced.
Option Strict Off
Option Explicit On

Imports C1.C1Excel
Imports JRO
Imports ADODB
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.XPath
Imports System.Globalization


Public Class ClsITF053

    ''' <summary>
    ''' Shared context for every step here. It supplies the Access file path, the chain and vendor
    ''' codes that scope the deletes, the system configuration rows, WriteLog, and Combine for file
    ''' paths. It also holds p_ITZ09D, which executes SQL and begins, commits and rolls back
    ''' transactions.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z                     '// ITZP - ClsITZ99Z
    Private ITZ09D As ITZP.ClsITZ09D                     '// ITZP - ClsITZ09D
    Private ITF099 As ClsITF099
    ''' <summary>
    ''' Scratch SQL text reused by each block in turn; every block resets or overwrites it before
    ''' use. LP_InsertSHO declares its own local of the same name, so building an INSERT does not
    ''' touch this field.
    ''' </summary>
    Private strSQL As String                             '// SQL文
    Private tempDS As DataSet

    ''' <summary>
    ''' Folder holding the XML files, which callers must set before importing. Every file is looked
    ''' up as ITZ99Z.Combine of this folder and the table name plus ".xml". A table whose file is
    ''' absent is still emptied by its delete but gets no new rows.
    ''' </summary>
    Public strInportPath As String                       '// Inport Path


    '========================================================================
    '// コンストラクタ
    '//------------------------------------------------------------------------
    Public Sub New()
        ' Without arguments the class builds its own ITZ99Z (passing False) and its own ClsITF099,
        ' so it works from whatever settings that new ITZ99Z holds rather than from a caller's.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITF099 = New ClsITF099()
    End Sub
    ''' <summary>
    ''' Takes the caller's objects by reference and keeps those same instances. The database path,
    ''' the chain and vendor codes and any transaction state of the caller's ITZ99Z are therefore
    ''' the ones used here.
    ''' </summary>
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099
    End Sub


    '========================================================================
    '// メニュー処理
    '//------------------------------------------------------------------------
    '// メニュー 取込み処理（実行）
    Public Function InportData() As Boolean

        '//-------------------------------
        '//処理区分チェック
        '//-------------------------------
        '// Transaction Data
        If InportTrnData("") = False Then
            ' Scoped run: the empty mode makes every DELETE match only the current chain and
            ' vendor codes. Transaction tables go first. When that part fails, master data is not
            ' touched, and nothing already committed is undone.
            Return False
        End If
        '// Master Data
        If InportMstData("") = False Then
            Return False
        End If

        Return True

    End Function
    '// メニュー 取込み処理（実行）
    Public Function InportAllData() As Boolean

        '//-------------------------------
        '//処理区分チェック
        '//-------------------------------
        '// Transaction Data
        If InportTrnData("ALL") = False Then
            ' Full run: the mode "ALL" drops the WHERE clause from every DELETE, so each table
            ' loses every row, whatever its chain or vendor code, before its file is loaded. The
            ' order and the stop-at-first-failure rule are the same as in InportData.
            Return False
        End If
        '// Master Data
        If InportMstData("ALL") = False Then
            Return False
        End If

        Return True

    End Function


    '========================================================================
    '// 取込み処理（取引データ部分）
    '//------------------------------------------------------------------------
    Private Function InportTrnData(ByVal strMode As String) As Boolean
        '//-------------------------------
        '//Begin Trans
        '//-------------------------------
        Dim DsItem As New DataSet
        ' Replaces ten transaction tables in a fixed order: ITTDNH, ITTDNM, ITTDSH, ITTDSM,
        ' ITTDSS, ITTSSH, ITTSSM, ITTSSS, ITTKSH, ITTKSM. Each table gets the same steps: delete
        ' its old rows in a transaction of their own, then, if its XML file exists, fill DsItem
        ' with what is left, read the file into it and write the new rows with DaItem.Update.
        ' DsItem is shared and gathers one DataTable per loaded table, while DaItem and CbItem are
        ' replaced for each table. The first failing step returns False, and later tables keep
        ' their old rows.
        Dim DaItem As OleDb.OleDbDataAdapter
        Dim CbItem As OleDb.OleDbCommandBuilder

        '//-------------------------------
        '//Begin Trans
        '//-------------------------------
        Dim ACCdbPath As String
        ' Jet 4.0 OLE DB connection string for the Access file at ITZ99Z.p_strDBPath. Each adapter
        ' below opens its own connection from this string. The DELETEs and the BeginTrans,
        ' CommitTrans and RollbackTrans calls go through ITZ99Z.p_ITZ09D instead.
        ACCdbPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
        '// 受注データ
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' Builds the delete for the order header table. In scoped mode with chain code 0001 and
        ' vendor code 123, the text becomes DELETE FROM ITTDNH WHERE DNH_SYA_CD = '0001' AND
        ' DNH_TRI_CD = '123'. In "ALL" mode it stays a bare DELETE FROM ITTDNH.
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTDNH "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        ' The delete commits on its own before the file is read. If Execute reports failure, a
        ' message box shows and the method returns False, while tables handled earlier in this run
        ' stay replaced.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(受注ヘッダ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
        ' When the file is missing, the table is left without the deleted rows and the run moves
        ' on; this counts as success.
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDNH.xml")) Then
            strSQL = "SELECT * FROM ITTDNH "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            ' The command builder derives the INSERT that DaItem.Update needs from the SELECT *
            ' text, so the inserted columns are exactly the table's columns.
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                ' Loads whatever survived the DELETE into a DataTable named after the table:
                ' nothing in "ALL" mode, and rows of other chain and vendor codes otherwise. These
                ' rows are Unchanged, so Update does not write them back. Loading them first also
                ' gives the DataTable the database's columns before the file's rows are added.
                DaItem.Fill(DsItem, "ITTDNH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNH", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                ' ReadXml appends the file's records as rows in the Added state, into the
                ' DataTable of the same name when the file's record elements carry that name. Only
                ' Added rows become INSERTs in Update. A read error here returns False after the
                ' delete has already committed, so the table stays emptied for this scope.
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDNH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNH", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                ' Update issues one INSERT per Added row of the named DataTable only, so tables
                ' loaded earlier into DsItem are not written again. If the database refuses a row,
                ' the call throws, and the Catch shows and logs the error, calls RollbackTrans and
                ' returns False.
                DaItem.Update(DsItem, "ITTDNH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNH", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 受注明細データ
        ITZ99Z.p_ITZ09D.BeginTrans()
        ' The order detail table is handled with the same delete, fill, read and update steps as
        ' the header above. From here on, DsItem holds one more DataTable per loaded file.
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTDNM "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  DNM_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  DNM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(受注明細)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDNM.xml")) Then
            strSQL = "SELECT * FROM ITTDNM "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTDNM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNM", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDNM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNM", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTDNM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDNM", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 受注データ（日生協用）
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTDSH "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(受注ヘッダ(日生協用))の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
        ' Rebuilds the same connection string from the same path, so ACCdbPath keeps its value.
        ACCdbPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDSH.xml")) Then
            strSQL = "SELECT * FROM ITTDSH "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTDSH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSH", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDSH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSH", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTDSH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSH", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 受注明細データ（日生協用）
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTDSM "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  DSM_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  DSM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(受注明細(日生協用))の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDSM.xml")) Then
            strSQL = "SELECT * FROM ITTDSM "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTDSM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSM", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDSM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSM", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTDSM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSM", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If


        '// 受注製造データ（日生協用）
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTDSS "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  DSS_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  DSS_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(受注製造)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTDSS.xml")) Then
            strSQL = "SELECT * FROM ITTDSS "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTDSS")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSS", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTDSS.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSS", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTDSS")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTDSS", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 出荷ヘッダデータ（日生協用）
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTSSH "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  SSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(出荷ヘッダ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
        ' Sets the string again to the value it already holds.
        ACCdbPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTSSH.xml")) Then
            strSQL = "SELECT * FROM ITTSSH "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTSSH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSH", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTSSH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSH", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTSSH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSH", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 出荷明細データ（日生協用）
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTSSM "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  SSM_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  SSM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(出荷明細)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTSSM.xml")) Then
            strSQL = "SELECT * FROM ITTSSM "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTSSM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSM", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTSSM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSM", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTSSM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSM", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 出荷製造データ（日生協用）
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTSSS "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  SSS_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  SSS_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(出荷製造)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTSSS.xml")) Then
            strSQL = "SELECT * FROM ITTSSS "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTSSS")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSS", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTSSS.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSS", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTSSS")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTSSS", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If


        '// 仕入ヘッダデータ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        ' The purchase header and detail tables close the transaction part. Any failure here still
        ' leaves every order and shipment table above already replaced.
        strSQL = strSQL & " DELETE FROM ITTKSH "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  KSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  KSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(仕入ヘッダ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If
        ACCdbPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTKSH.xml")) Then
            strSQL = "SELECT * FROM ITTKSH "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTKSH")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSH", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTKSH.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSH", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTKSH")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSH", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 仕入明細データ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITTKSM "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  KSM_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  KSM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(仕入明細)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITTKSM.xml")) Then
            strSQL = "SELECT * FROM ITTKSM "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, ACCdbPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITTKSM")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSM", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITTKSM.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSM", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITTKSM")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportTrnData", "復元テーブル名=ITTKSM", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        ' Reached only when all ten tables passed both the delete and, where a file existed, the
        ' load.
        Return True

    End Function


    '========================================================================
    '// 取込み処理（マスター部分）
    '//------------------------------------------------------------------------
    Private Function InportMstData(ByVal strMode As String) As Boolean

        '//-------------------------------
        '//Begin Trans
        '//-------------------------------
        Dim DsItem As New DataSet
        ' Replaces six master tables in order: ITMSHO, ITMMSE, ITMBST, ITMTRI, ITMCOP and ITMUSO.
        ' It uses the same delete-then-load steps as InportTrnData, then hands over to
        ' setOutSideXml2DB for the second database. ITMSHO alone is written through LP_InsertSHO
        ' inside one transaction instead of through DaItem.Update. Its INSERTs therefore run
        ' through the same ITZ99Z.p_ITZ09D executor as its transaction calls.
        Dim DsTemp As New DataSet
        Dim DaItem As OleDb.OleDbDataAdapter
        Dim CbItem As OleDb.OleDbCommandBuilder
        Dim strDBPath As String
        Dim lngI As Integer

        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITMSHO "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(商品マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            ' A failed delete returns before any XML is read, so the product table keeps its rows
            ' and no other master table is touched.
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMSHO.xml")) Then
            strDBPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMSHO "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, strDBPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            Try
                ' Filling ITMSHO first, into a fresh DataSet, is what makes it Tables(0). For this
                ' table DaItem only reads; the loop below does the writing.
                DaItem.Fill(DsItem, "ITMSHO")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMSHO", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITMSHO.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMSHO", ex.Message)
                Return False
            End Try
            '// Begin Trans
            ITZ99Z.p_ITZ09D.BeginTrans()
            ' Tables(0) is ITMSHO only because ITMSHO is the first table filled into this fresh
            ' DataSet. Filling another table before it would send that table's rows through
            ' LP_InsertSHO. Only rows that ReadXml added are inserted; rows Fill read back from the
            ' database are skipped.
            For lngI = 0 To DsItem.Tables(0).Rows.Count - 1
                ' Each LP_InsertSHO call runs its INSERT through ITZ99Z.p_ITZ09D, inside the
                ' transaction begun above. The first row it rejects, whether for a blank or
                ' unreadable number or a failed Execute, rolls back every row of this file. The
                ' method then returns False with no message box or log entry.
                If DsItem.Tables(0).Rows(lngI).RowState = DataRowState.Added AndAlso LP_InsertSHO(DsItem.Tables(0).Rows(lngI)) = False Then
                    ITZ99Z.p_ITZ09D.RollbackTrans()
                    Return False
                End If
            Next
            ' Commits all product rows from the file together.
            ITZ99Z.p_ITZ09D.CommitTrans()
        End If

        '// 店マスタ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        ' The store master goes back to the adapter path. DsItem already holds ITMSHO, and ITMMSE
        ' becomes its second table. Update by table name touches only ITMMSE, so the product rows,
        ' still marked Added, are not inserted a second time.
        strSQL = strSQL & " DELETE FROM ITMMSE "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(店マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMMSE.xml")) Then
            strDBPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMMSE "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, strDBPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITMMSE")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMMSE", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITMMSE.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMMSE", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITMMSE")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMMSE", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 部支店マスタ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITMBST "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  BST_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(部支店マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMBST.xml")) Then
            strDBPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMBST "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, strDBPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITMBST")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMBST", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITMBST.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMBST", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITMBST")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMBST", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 取引先マスタ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITMTRI "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  TRI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(取引先マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMTRI.xml")) Then
            strDBPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMTRI "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, strDBPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITMTRI")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMTRI", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITMTRI.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMTRI", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITMTRI")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMTRI", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 会員生協マスタ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        strSQL = strSQL & " DELETE FROM ITMCOP "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  COP_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  COP_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(会員生協マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMCOP.xml")) Then
            strDBPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMCOP "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, strDBPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITMCOP")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMCOP", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITMCOP.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMCOP", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITMCOP")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMCOP", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If

        '// 運送店マスタ
        ITZ99Z.p_ITZ09D.BeginTrans()
        strSQL = ""
        ' The carrier master is the last table in this database; the next step moves on to the
        ' second one.
        strSQL = strSQL & " DELETE FROM ITMUSO "
        '// Mode Checkで削除範囲を確定
        If strMode <> "ALL" Then
            strSQL = strSQL & " WHERE  USO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strSQL = strSQL & "   AND  USO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        End If
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            ITZ99Z.p_ITZ09D.CommitTrans()
        Else
            MsgBox("既存データ(運送店マスタ)の削除に失敗！")
            ITZ99Z.p_ITZ09D.RollbackTrans()
            Return False
        End If

        If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, "ITMUSO.xml")) Then
            strDBPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ITZ99Z.p_strDBPath
            strSQL = "SELECT * FROM ITMUSO "
            DaItem = New OleDb.OleDbDataAdapter(strSQL, strDBPath)
            CbItem = New OleDb.OleDbCommandBuilder(DaItem)

            'キーがダブリすると落ちる->Check
            Try
                DaItem.Fill(DsItem, "ITMUSO")
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)
                Return False
            End Try
            '// XML File read 2 Dataset
            Try
                DsItem.ReadXml(ITZ99Z.Combine(strInportPath, "ITMUSO.xml"))
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)
                Return False
            End Try
            '// Begin Trans
            Try
                ITZ99Z.p_ITZ09D.BeginTrans()
                DaItem.Update(DsItem, "ITMUSO")
                ITZ99Z.p_ITZ09D.CommitTrans()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ITZ99Z.WriteLog("ClsITF053", "InportMstData", "復元テーブル名=ITMUSO", ex.Message)
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End Try
        End If


        ' The second-database copy must succeed for the True returned below.
        If setOutSideXml2DB() <> "True" Then Return False

        ' Reached only when all six master tables and the second-database copy succeeded.
        ' setOutSideXml2DB is declared As String, so under Option Strict Off its True and False
        ' come back as "True" and "False". That is why the check above compares text.
        Return True

    End Function

    '========================================================================
    '// 外部DB取込み
    '//------------------------------------------------------------------------
    Public Function setOutSideXml2DB() As String

        ' Copies a configured list of tables into a second Access database. It reads that
        ' database's path from the OUT_DBPATH configuration row and the table names from
        ' DATAEXPIMP rows. It then builds a ClsITO99Z pointed at that path and, for each name,
        ' deletes every row and loads name.xml from strInportPath like the other tables. A missing
        ' or blank setting ends the method early with True, meaning there is nothing to copy.
        Dim dbconitem As ITOP.ClsITO99Z
        Dim strDeleteSQL As String
        Dim FromappDBPath As String

        'From AppDBPath
        Dim strDBPath As String
        Dim appDBEdt() As DataRow = Nothing
        Dim appStr As String
        FromappDBPath = "KUBUN='OUT_DBPATH'"

        ' p_dsSysConf.Tables(0) holds the configuration rows. Select with this filter returns the
        ' matching rows as an array, which is empty when none match.
        appDBEdt = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(FromappDBPath)
        If appDBEdt.Length > 0 Then
            ' Only the first OUT_DBPATH row counts. Its VALUE is the Access file path used both
            ' for the new executor and in the Jet connection string. No such row, or a blank
            ' VALUE, ends the method with True before any connection is made.
            appStr = appDBEdt(0)("VALUE")
            If Trim(appStr) = String.Empty Then
                dbconitem = Nothing
                Return True
            End If
            strDBPath = appStr
        Else
            dbconitem = Nothing
            Return True
        End If

        '// 出力用の空ファイルが存在する場合は削除（ACCESS）
        appDBEdt = Nothing
        ' These rows name the tables to copy, sorted by KEY1 so the copy order follows it. The
        ' table name itself is read from Key3, while VALUE is only checked for blankness.
        appDBEdt = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='DATAEXPIMP' and KEY2='NAME'", "KEY1 asc")
        Dim lngI As Integer
        Dim strTableNM() As String
        Dim lngTableNM As Integer
        Dim lngCountTable As Integer = 0
        Dim dbFolder As String
        If appDBEdt.Length > 0 Then
            For lngI = appDBEdt.GetLowerBound(0) To appDBEdt.GetUpperBound(0)
                'Result行に存在するコードを取得
                appStr = appDBEdt(lngI)("VALUE")
                ' A blank VALUE on any row, even after earlier rows were collected, ends the
                ' method with True and nothing is copied.
                If Trim(appStr) = String.Empty Then
                    dbconitem = Nothing
                    Return True
                Else
                    ' Grows the array one slot ahead of the count, so after n names it holds n + 1
                    ' slots and the last is left Nothing. With three rows, the array is
                    ' redimensioned to upper bounds 1, 2 and 3 in turn. Names land in slots 0 to
                    ' 2, and slot 3 stays empty.
                    ReDim Preserve strTableNM(lngCountTable + 1)
                    strTableNM(lngCountTable) = appDBEdt(lngI)("Key3")
                    lngCountTable = lngCountTable + 1
                End If
            Next
        Else
            dbconitem = Nothing
            Return True
        End If


        ' A separate context for the second database. It takes over the settings, flags, codes and
        ' helper objects of ITZ99Z, so logging, configuration and the chain and vendor codes
        ' match, but it gets its own executor below.
        dbconitem = New ITOP.ClsITO99Z(False)
        dbconitem.p_ITZ09A = ITZ99Z.p_ITZ09A
        dbconitem.p_ITZ09B = ITZ99Z.p_ITZ09B
        dbconitem.p_ITZ09C = ITZ99Z.p_ITZ09C
        dbconitem.p_ITZ09E = ITZ99Z.p_ITZ09E
        dbconitem.blnDebug = ITZ99Z.blnDebug
        dbconitem.blnITTMR = ITZ99Z.blnITTMR
        dbconitem.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        dbconitem.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
        dbconitem.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        dbconitem.p_intChainMod = ITZ99Z.p_intChainMod
        dbconitem.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        dbconitem.p_strChainCD = ITZ99Z.p_strChainCD
        dbconitem.p_strChainNM = ITZ99Z.p_strChainNM
        dbconitem.p_strReportPath = ITZ99Z.p_strReportPath
        dbconitem.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        dbconitem.p_strSysEnv = ITZ99Z.p_strSysEnv
        dbconitem.p_strVenderCD = ITZ99Z.p_strVenderCD
        dbconitem.p_strVenderNM = ITZ99Z.p_strVenderNM
        dbconitem.p_strVerNo = ITZ99Z.p_strVerNo
        dbconitem.p_strVersion = ITZ99Z.p_strVersion
        dbconitem.REPORTFLD = ITZ99Z.REPORTFLD
        dbconitem.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        ' Closes the connection of the executor the new context was built with, before that
        ' executor is dropped and replaced by one on the configured path.
        dbconitem.p_ITZ09D.p_oleCon.Close()

        dbconitem.p_ITZ09D = Nothing
        '// Create Access connection
        dbconitem.p_ITZ09D = New ITOP.ClsITO09D(strDBPath, False)
        ' Stored so the adapters' connection string below points at the same file as the new
        ' executor. The ClsITO09G helper is then handed that executor and the copied chain and
        ' vendor codes.
        dbconitem.p_strDBPath = strDBPath
        '//-------------------------------
        '//Create BackDB Seqno Class
        dbconitem.p_ITZ09G = New ITOP.ClsITO09G(dbconitem.p_ITZ09D, dbconitem.p_strChainCD, dbconitem.p_strVenderCD)

        Try
            Dim lngJ As Integer
            ' Walks every slot of the name array; the trailing empty slot left by the ReDim above
            ' fails the Trim check and is skipped.
            For lngJ = strTableNM.GetLowerBound(0) To strTableNM.GetUpperBound(0)
                If Trim(strTableNM(lngJ)) <> "" Then

                    dbconitem.p_ITZ09D.BeginTrans()
                    strDeleteSQL = ""
                    ' Unlike in the first database, this delete has no chain or vendor filter, so
                    ' each listed table is emptied completely in both run modes.
                    strDeleteSQL = strDeleteSQL & " DELETE FROM " & strTableNM(lngJ)
                    If dbconitem.p_ITZ09D.Execute(strDeleteSQL) = True Then
                        dbconitem.p_ITZ09D.CommitTrans()
                    Else
                        MsgBox("既存データ(" & strTableNM(lngJ) & ")の削除に失敗！")
                        dbconitem.p_ITZ09D.RollbackTrans()
                        Return False
                    End If

                    ' The files for these tables come from the same strInportPath folder, named
                    ' after the table with .xml added.
                    If System.IO.File.Exists(ITZ99Z.Combine(strInportPath, strTableNM(lngJ) & ".xml")) Then

                        ' A fresh DataSet per table, so nothing from one table carries into the
                        ' next. The adapter's connection string uses the second database's path
                        ' taken from p_strDBPath.
                        Dim DsItem As New DataSet
                        Dim DaItem As OleDb.OleDbDataAdapter
                        Dim CbItem As New OleDb.OleDbCommandBuilder
                        Dim ACCdbPath As String
                        ACCdbPath = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbconitem.p_strDBPath
                        strDeleteSQL = "SELECT * FROM " & strTableNM(lngJ)
                        DaItem = New OleDb.OleDbDataAdapter(strDeleteSQL, ACCdbPath)
                        CbItem = New OleDb.OleDbCommandBuilder(DaItem)

                        'キーがダブリすると落ちる->Check
                        Try
                            ' After the unfiltered delete, Fill finds no rows. Only the file's
                            ' rows, all Added, are in the DataTable when Update runs.
                            DaItem.Fill(DsItem, strTableNM(lngJ))
                        Catch ex As Exception
                            MsgBox(ex.ToString, MsgBoxStyle.Critical)
                            ITZ99Z.WriteLog("ClsITF053", "setOutSideXml2DB", "復元テーブル名=" & strTableNM(lngJ), ex.Message)
                            Return False
                        End Try
                        '// XML File read 2 Dataset
                        Try
                            DsItem.ReadXml(ITZ99Z.Combine(strInportPath, strTableNM(lngJ) & ".xml"))
                        Catch ex As Exception
                            MsgBox(ex.ToString, MsgBoxStyle.Critical)
                            ITZ99Z.WriteLog("ClsITF053", "setOutSideXml2DB", "復元テーブル名=" & strTableNM(lngJ), ex.Message)
                            Return False
                        End Try
                        '// Begin Trans
                        Try
                            ' The transaction calls go through the new executor, while the adapter
                            ' writes over its own connection. A refused row shows the error, logs
                            ' it, rolls back and returns False, which reaches the caller as
                            ' "False".
                            dbconitem.p_ITZ09D.BeginTrans()
                            DaItem.Update(DsItem, strTableNM(lngJ))
                            dbconitem.p_ITZ09D.CommitTrans()
                        Catch ex As Exception
                            MsgBox(ex.ToString)
                            ITZ99Z.WriteLog("ClsITF053", "setOutSideXml2DB", "復元テーブル名=" & strTableNM(lngJ), ex.Message)
                            dbconitem.p_ITZ09D.RollbackTrans()
                            Return False
                        End Try

                    End If

                End If
            Next

        Catch ex As Exception

            ' Any other exception in the loop shows and returns False. Returns from inside the
            ' Try, including the earlier False ones, still run the Finally, which closes the
            ' executor's connection.
            MsgBox(ex.ToString)
            Return False

        Finally
            dbconitem.p_ITZ09D.p_oleCon.Close()
        End Try

        'Access connection close
        dbconitem.p_ITZ09D.p_oleCon.Close()
        ' After a full pass, the connection is closed once more and the context released before
        ' True goes back as "True".
        dbconitem = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Writes one product master row by building an INSERT into ITMSHO whose 24 column names are
    ''' listed in the same order as the values. Text columns are quoted with doubled apostrophes.
    ''' Four code and name columns get a space-filled default when empty, and numeric columns go
    ''' through LP_SqlNumber. Returns False without executing when any numeric value cannot be
    ''' converted; otherwise returns whether Execute succeeded.
    ''' </summary>
    Public Function LP_InsertSHO(ByVal paraRow As DataRow) As Boolean
        Dim strSQL As String
        Dim strTemp As String

        '// Insert SQL生成
        strSQL = "INSERT INTO ITMSHO(" & vbNewLine
        strSQL = strSQL & " SHO_SYA_CD" & vbNewLine
        strSQL = strSQL & ",SHO_TRI_CD" & vbNewLine
        strSQL = strSQL & ",SHO_JAN_CD" & vbNewLine
        strSQL = strSQL & ",SHO_SHO_CD" & vbNewLine
        strSQL = strSQL & ",SHO_HSH_CD" & vbNewLine
        strSQL = strSQL & ",SHO_SHO_NM" & vbNewLine
        strSQL = strSQL & ",SHO_SHO_KKK" & vbNewLine
        strSQL = strSQL & ",SHO_SHO_IRO" & vbNewLine
        strSQL = strSQL & ",SHO_SHO_SIZ" & vbNewLine
        strSQL = strSQL & ",SHO_IRISU" & vbNewLine
        strSQL = strSQL & ",SHO_TANI" & vbNewLine
        strSQL = strSQL & ",SHO_GEN_TAN" & vbNewLine
        strSQL = strSQL & ",SHO_BAI_TAN" & vbNewLine
        strSQL = strSQL & ",SHO_OPT_TAN" & vbNewLine
        strSQL = strSQL & ",SHO_BUN_CD" & vbNewLine
        strSQL = strSQL & ",SHO_FIL_CHR1" & vbNewLine
        strSQL = strSQL & ",SHO_FIL_CHR2" & vbNewLine
        strSQL = strSQL & ",SHO_FIL_NUM1" & vbNewLine
        strSQL = strSQL & ",SHO_FIL_NUM2" & vbNewLine
        strSQL = strSQL & ",SHO_ADD_KBN" & vbNewLine
        strSQL = strSQL & ",SHO_ADD_DT" & vbNewLine
        strSQL = strSQL & ",SHO_UPD_KBN" & vbNewLine
        strSQL = strSQL & ",SHO_UPD_DT" & vbNewLine
        strSQL = strSQL & ",SHO_DEL_F" & vbNewLine
        strSQL = strSQL & ") VALUES (" & vbNewLine
        ' Prefixing "" turns the field into text, with DBNull giving an empty string. Replace then
        ' doubles each apostrophe, so Men's is written as 'Men''s'.
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_SYA_CD"), "'", "''") & "'," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_TRI_CD"), "'", "''") & "'," & vbNewLine

        ' Empty SHO_JAN_CD, SHO_SHO_CD, SHO_HSH_CD and SHO_SHO_NM values are stored as runs of 13,
        ' 20, 20 and 40 spaces rather than empty strings. For example, an empty SHO_JAN_CD goes in
        ' as thirteen blanks. A non-empty value is used as it is.
        strTemp = IIf("" & paraRow("SHO_JAN_CD") = String.Empty, Space(13), paraRow("SHO_JAN_CD"))
        strSQL = strSQL & "'" & Replace(strTemp, "'", "''") & "'," & vbNewLine
        strTemp = IIf("" & paraRow("SHO_SHO_CD") = String.Empty, Space(20), paraRow("SHO_SHO_CD"))
        strSQL = strSQL & "'" & Replace(strTemp, "'", "''") & "'," & vbNewLine
        strTemp = IIf("" & paraRow("SHO_HSH_CD") = String.Empty, Space(20), paraRow("SHO_HSH_CD"))
        strSQL = strSQL & "'" & Replace(strTemp, "'", "''") & "'," & vbNewLine
        strTemp = IIf("" & paraRow("SHO_SHO_NM") = String.Empty, Space(40), paraRow("SHO_SHO_NM"))
        strSQL = strSQL & "'" & Replace(strTemp, "'", "''") & "'," & vbNewLine

        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_SHO_KKK"), "'", "''") & "'," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_SHO_IRO"), "'", "''") & "'," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_SHO_SIZ"), "'", "''") & "'," & vbNewLine
        ' Numeric columns are written unquoted. LP_SqlNumber returns Nothing for a blank or
        ' unreadable value, and the method then returns False at once. One such column blocks the
        ' row and, through the caller, the whole file.
        strTemp = LP_SqlNumber(paraRow("SHO_IRISU"))
        If strTemp Is Nothing Then Return False
        strSQL = strSQL & strTemp & "," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_TANI"), "'", "''") & "'," & vbNewLine
        strTemp = LP_SqlNumber(paraRow("SHO_GEN_TAN"))
        If strTemp Is Nothing Then Return False
        strSQL = strSQL & strTemp & "," & vbNewLine
        strTemp = LP_SqlNumber(paraRow("SHO_BAI_TAN"))
        If strTemp Is Nothing Then Return False
        strSQL = strSQL & strTemp & "," & vbNewLine
        strTemp = LP_SqlNumber(paraRow("SHO_OPT_TAN"))
        If strTemp Is Nothing Then Return False
        strSQL = strSQL & strTemp & "," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_BUN_CD"), "'", "''") & "'," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_FIL_CHR1"), "'", "''") & "'," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_FIL_CHR2"), "'", "''") & "'," & vbNewLine
        ' SHO_FIL_NUM1 and SHO_FIL_NUM2 are quoted as text like the character columns, not passed
        ' through LP_SqlNumber.
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_FIL_NUM1"), "'", "''") & "'," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_FIL_NUM2"), "'", "''") & "'," & vbNewLine
        strTemp = LP_SqlNumber(paraRow("SHO_ADD_KBN"))
        If strTemp Is Nothing Then Return False
        strSQL = strSQL & strTemp & "," & vbNewLine
        ' The date columns go in as quoted text in whatever string form the row holds, so the
        ' database does the parsing.
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_ADD_DT"), "'", "''") & "'," & vbNewLine
        strTemp = LP_SqlNumber(paraRow("SHO_UPD_KBN"))
        If strTemp Is Nothing Then Return False
        strSQL = strSQL & strTemp & "," & vbNewLine
        strSQL = strSQL & "'" & Replace("" & paraRow("SHO_UPD_DT"), "'", "''") & "'," & vbNewLine
        strTemp = LP_SqlNumber(paraRow("SHO_DEL_F"))
        If strTemp Is Nothing Then Return False
        ' The statement runs on ITZ99Z.p_ITZ09D, the executor whose transaction InportMstData
        ' began, so this insert commits or rolls back with the rest of the file.
        strSQL = strSQL & strTemp & ")" & vbNewLine

        '// Insert SQL実行
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Turns a field value into a number literal for the INSERT, written the same way whatever the
    ''' machine's culture. Returns Nothing when the value cannot be read as a number.
    ''' </summary>
    Private Function LP_SqlNumber(ByVal paraValue As Object) As String
        Dim decValue As Decimal
        If TypeOf paraValue Is Boolean Then
            ' Booleans become the words True or False, unquoted in the SQL.
            Return If(CBool(paraValue), "True", "False")
        End If
        ' Parsing uses the current culture and NumberStyles.Float, which allows a sign, a decimal
        ' point, an exponent and surrounding spaces, but no group separators. Under a culture with
        ' comma decimals, "1,5" becomes 1.5 and is written "1.5". "1e3" is written "1000", and
        ' under en-US "1,000" fails because the comma is a group separator.
        If Decimal.TryParse("" & paraValue, NumberStyles.Float, CultureInfo.CurrentCulture, decValue) Then
            Return decValue.ToString(CultureInfo.InvariantCulture)
        End If
        ' Empty strings, DBNull (which the "" prefix makes empty) and any other unreadable text
        ' end here. LP_InsertSHO treats Nothing as a failure.
        Return Nothing
    End Function


End Class

' Keeps one checkpoint record in ProcessManage.xml, in the directory given to the constructor.
' writeXml replaces the CheckPoint table with a single row holding the current time, a process
' stage and an error code, and deleteXml drops that table. Both load the whole file into a DataSet
' and write all of it back, so other tables in the file survive. Every exception is swallowed, so
' callers never learn that a write failed.
Option Explicit On
Imports System.IO
Imports System.Xml

Public Class ClsCheckPointXml
    '=================================================
    '定数定義
    '=================================================
    Private XmlDir As String

    Private Const XmlFileName As String = "ProcessManage.xml"

    Private Const c_CheckPoint As String = "CheckPoint"
    Private Const c_StartDate As String = "StartDate"
    Private Const c_Process As String = "Process"
    Private Const c_ErrMsgCode As String = "ErrMsgCode"



    '-----------add -----start-----------
    'XML用
    Private Const c_define As String = "define"
    Private Const c_XML_PROCESS_MANAGE As String = "processManage"
    Private Const c_XML_DUMMY As String = "dummy"
    Private Const c_XML_PROCESS_NO As String = "ProcessNo"
    Private Const c_XML_PROCESS_NAME As String = "ProcessName"
    Private Const c_XML_STATUS As String = "Status"
    Private Const c_XML_START_DATE As String = "StartDate"
    Private Const c_XML_END_DATE As String = "EndDate"
    '-----------add -----end-----------

    '=================================================
    'コンストラクタ処理
    '=================================================
    Public Sub New(ByVal paraXmlDir As String)
        ' Only the directory is kept. Each call joins it with the fixed file name, so both methods
        ' always act on the same file.
        XmlDir = paraXmlDir
    End Sub
    ''' <summary>
    ''' XMLファイルへデータを書き込む
    ''' </summary>
    ''' <param name="paraProcess">処理段階</param>
    ''' <param name="paraErrMsgcode">エラーコード</param>
    Public Sub writeXml( _
            ByVal paraProcess As String, _
            ByVal paraErrMsgcode As String _
            )
        Try
            Dim xmlDs As New DataSet
            Dim checkDt As New DataTable()
            Dim checkDt2 As New DataTable()
            Dim checkDr As DataRow
            Dim FullPath As String = Path.Combine(XmlDir, XmlFileName)
            ' Reading an existing file keeps its other tables and its root name. A new file gets
            ' the root element name define instead.
            If File.Exists(FullPath) Then
                '既存ファイル読込み
                xmlDs.ReadXml(FullPath)
                ' The old CheckPoint table is removed and rebuilt, so the file never holds more
                ' than one checkpoint row and each call overwrites the previous one.
                If xmlDs.Tables.Contains(c_CheckPoint) Then
                    xmlDs.Tables.Remove(c_CheckPoint)
                End If
            Else
                xmlDs.DataSetName = c_define
            End If

            xmlDs.Tables.Add(checkDt)
            checkDt.TableName = c_CheckPoint
            ' These columns are added without a type, so they are text columns and the timestamp
            ' is stored in its string form.
            checkDt.Columns.Add(c_StartDate)
            checkDt.Columns.Add(c_Process)
            checkDt.Columns.Add(c_ErrMsgCode)

            checkDr = checkDt.NewRow()
            checkDr.Item(c_StartDate) = Now
            checkDr.Item(c_Process) = paraProcess
            checkDr.Item(c_ErrMsgCode) = paraErrMsgcode
            checkDt.Rows.Add(checkDr)
            checkDt.AcceptChanges()
            ' WriteXml rewrites the entire file from the DataSet, not just the CheckPoint table.
            xmlDs.WriteXml(FullPath)
            xmlDs = Nothing
        Catch ex As Exception
            '異常時も処理は継続
        End Try
    End Sub
    Public Sub deleteXml()
        Try
            Dim xmlDs As New DataSet
            Dim FullPath As String = Path.Combine(XmlDir, XmlFileName)
            If File.Exists(FullPath) Then
                '既存ファイル読込み
                xmlDs.ReadXml(FullPath)
                If xmlDs.Tables.Contains(c_CheckPoint) Then
                    xmlDs.Tables.Remove(c_CheckPoint)
                    ' The file is rewritten only when the table existed. A missing file or missing
                    ' table leaves the disk untouched.
                    xmlDs.AcceptChanges()
                    xmlDs.WriteXml(FullPath)
                End If
            End If
            xmlDs = Nothing
        Catch ex As Exception
            '異常時も処理は継続
        End Try
    End Sub
End Class

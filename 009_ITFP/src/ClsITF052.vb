' Exports a fixed set of database tables to files in strExportPath, one file per table, using the
' connection and chain/vendor codes held by ITZ99Z. ExportData filters each query by the chain and
' vendor codes, while ExportAllData passes "ALL" and exports every row. Transaction tables are
' written first, then the outside tables named in system configuration, then the master tables. A
' table with no rows is written as a schema-only .xsd file, and any other table as a .xml data
' file. Errors are logged through ITZ99Z.WriteLog and reported as False, and the remaining steps
' are skipped. The shared fields tempDS and strSQL are reused for every table, so calls on one
' instance must not overlap.
Option Strict Off
Option Explicit On

Imports System.data.oledb

Public Class ClsITF052

    ''' <summary>
    ''' Supplies the database access object p_ITZ09D, the chain and vendor codes used as filters,
    ''' the system configuration, path combining and logging for every export method here.
    ''' </summary>
    Private ITZ99Z As ITZP.ClsITZ99Z
	''' <summary>
	''' tempDS only ever holds the most recent table's result. Each export sets it to Nothing and
	''' then expects OpenDataSet to fill it before Tables(0) is read.
	''' </summary>
	Private ITF099 As ITFP.ClsITF099, tempDS As DataSet
	''' <summary>
	''' Must be set by the caller before exporting. File names are appended by plain concatenation,
	''' so after Combine the value must already end with a directory separator for the files to land
	''' inside the folder.
	''' </summary>
	Public strExportPath As String
	''' <summary>
	''' Rebuilt from scratch for each table. ExportOutSideData declares a local strSQL that hides
	''' this field.
	''' </summary>
	Private strSQL As String
	
	''' <summary>
	''' Builds private instances of both helpers, so exports through this constructor use a fresh
	''' ITZ99Z whose codes and paths must be set before exporting.
	''' </summary>
	Public Sub New()
		
        ITZ99Z = New ITZP.ClsITZ99Z
        ITF099 = New ITFP.ClsITF099

	End Sub
	
	''' <summary>
	''' Keeps the caller's helper objects so that connection, codes and configuration are shared.
	''' Only the references are stored, and later reassignment of these fields does not change the
	''' caller's variables.
	''' </summary>
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ITFP.ClsITF099)
		
        ITZ99Z = paraITZ99Z
        ITF099 = paraITF099

	End Sub
	
	''' <summary>
	''' Filtered export. Any mode other than "ALL" (here "") adds the chain/vendor WHERE clause to
	''' each table. Master data is attempted only when every transaction step, including the outside
	''' tables, has succeeded.
	''' </summary>
	Public Function ExportData() As Boolean
		' Combine runs on every call and is given the current value each time, so a repeated call
		' starts from a path that has already been combined.
		strExportPath = ITZ99Z.Combine(strExportPath, String.Empty)
        If ExportTrnData("") = False Then Return False
        If ExportMstData("") = False Then Return False
        Return True

	End Function

    ''' <summary>
    ''' Unfiltered export of the same tables in the same order. Outside tables are never filtered,
    ''' so for them the mode makes no difference.
    ''' </summary>
    Public Function ExportAllData() As Boolean
        strExportPath = ITZ99Z.Combine(strExportPath, String.Empty)
        If ExportTrnData("ALL") = False Then Return False
        If ExportMstData("ALL") = False Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Doubles each single quote so that a code stays inside its quoted literal, for example O'K
    ''' becomes O''K. Nothing is returned unchanged, and VB string concatenation turns it into an
    ''' empty string, so the filter then compares with ''.
    ''' </summary>
    Private Function SqlValue(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Exports ten transaction tables in a fixed order, each filtered on its own
    ''' &lt;prefix&gt;_SYA_CD and &lt;prefix&gt;_TRI_CD columns unless strMode is "ALL", and then
    ''' calls ExportOutSideData. An exception on any table skips the rest, and files already written
    ''' stay in place.
    ''' </summary>
    Private Function ExportTrnData(ByVal strMode As String) As Boolean
        Try
            '発注（変更）明細
            strSQL = ""
            strSQL += " SELECT * FROM ITTDNH "
            ' Only the exact string "ALL" drops the filter. Any other value, including the empty
            ' string, restricts rows to the current chain and vendor.
            If strMode <> "ALL" Then
                strSQL += " WHERE  DNH_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  DNH_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            ' Cleared first so that OpenDataSet builds a new DataSet rather than reusing the
            ' previous table's rows.
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDNH", strSQL)
            ' Zero rows produces only the schema, as a .xsd file, and otherwise WriteXml writes
            ' data without a schema to .xml. Nothing here deletes a file left by an earlier run
            ' with the other extension, so both may be present.
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTDNH.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTDNH.xml")
            End If

            '発注（変更）明細
            strSQL = ""
            strSQL += " SELECT * FROM ITTDNM "
            If strMode <> "ALL" Then
                strSQL += " WHERE  DNM_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  DNM_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDNM", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTDNM.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTDNM.xml")
            End If

            '検収（変更）明細
            strSQL = ""
            strSQL += " SELECT * FROM ITTDSH "
            If strMode <> "ALL" Then
                strSQL += " WHERE  DSH_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  DSH_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDSH", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTDSH.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTDSH.xml")
            End If

            '検収（変更）明細
            strSQL = ""
            strSQL += " SELECT * FROM ITTDSM "
            If strMode <> "ALL" Then
                strSQL += " WHERE  DSM_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  DSM_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDSM", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTDSM.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTDSM.xml")
            End If

            '検収（変更）明細
            strSQL = ""
            strSQL += " SELECT * FROM ITTDSS "
            If strMode <> "ALL" Then
                strSQL += " WHERE  DSS_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  DSS_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDSS", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTDSS.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTDSS.xml")
            End If

            '相殺チェック
            strSQL = ""
            strSQL += " SELECT * FROM ITTSSH "
            If strMode <> "ALL" Then
                strSQL += " WHERE  SSH_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  SSH_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTSSH", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTSSH.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTSSH.xml")
            End If

            '相殺チェック
            strSQL = ""
            strSQL += " SELECT * FROM ITTSSM "
            If strMode <> "ALL" Then
                strSQL += " WHERE  SSM_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  SSM_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTSSM", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTSSM.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTSSM.xml")
            End If

            '相殺チェック
            strSQL = ""
            strSQL += " SELECT * FROM ITTSSS "
            If strMode <> "ALL" Then
                strSQL += " WHERE  SSS_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  SSS_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTSSS", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTSSS.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTSSS.xml")
            End If

            '買掛
            strSQL = ""
            strSQL += " SELECT * FROM ITTKSH "
            If strMode <> "ALL" Then
                strSQL += " WHERE  KSH_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  KSH_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTKSH", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTKSH.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTKSH.xml")
            End If

            '買掛
            strSQL = ""
            strSQL += " SELECT * FROM ITTKSM "
            If strMode <> "ALL" Then
                strSQL += " WHERE  KSM_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  KSM_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTKSM", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITTKSM.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITTKSM.xml")
            End If

            ' The outside tables are exported inside the transaction step. If that step returns
            ' False, this method returns False without a log entry of its own, and ExportData
            ' stops before master data.
            If ExportOutSideData() = False Then Return False
            Return True
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITF052", "ExportTrnData", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports six master tables in a fixed order, with the same filter rule, reset, fill and
    ''' .xsd/.xml choice as the transaction tables. The first exception is logged and ends the
    ''' method with False.
    ''' </summary>
    Private Function ExportMstData(ByVal strMode As String) As Boolean
        Try
            '商品
            strSQL = ""
            strSQL += " SELECT * FROM ITMSHO "
            If strMode <> "ALL" Then
                strSQL += " WHERE  SHO_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  SHO_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMSHO", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITMSHO.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITMSHO.xml")
            End If

            '取引先マスタ
            strSQL = ""
            strSQL += " SELECT * FROM ITMTRI "
            If strMode <> "ALL" Then
                strSQL += " WHERE  TRI_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  TRI_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMTRI", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITMTRI.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITMTRI.xml")
            End If

            '明細属性
            strSQL = ""
            strSQL += " SELECT * FROM ITMMSE "
            If strMode <> "ALL" Then
                strSQL += " WHERE  MSE_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  MSE_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMMSE", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITMMSE.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITMMSE.xml")
            End If

            'BST（共同仕入先）
            strSQL = ""
            strSQL += " SELECT * FROM ITMBST "
            If strMode <> "ALL" Then
                strSQL += " WHERE  BST_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  BST_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMBST", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITMBST.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITMBST.xml")
            End If

            '取引先（共通取引先）
            strSQL = ""
            strSQL += " SELECT * FROM ITMCOP "
            If strMode <> "ALL" Then
                strSQL += " WHERE  COP_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  COP_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMCOP", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITMCOP.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITMCOP.xml")
            End If

            '取引先（アカウント）
            strSQL = ""
            strSQL += " SELECT * FROM ITMUSO "
            If strMode <> "ALL" Then
                strSQL += " WHERE  USO_SYA_CD = '" & SqlValue(ITZ99Z.p_strChainCD) & "'"
                strSQL += "   AND  USO_TRI_CD = '" & SqlValue(ITZ99Z.p_strVenderCD) & "'"
            End If
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMUSO", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITMUSO.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITMUSO.xml")
            End If

            Return True
        Catch ex As Exception
            ITZ99Z.WriteLog("ClsITF052", "ExportMstData", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports two tables, always unfiltered and without any mode. It does not call Combine, so it
    ''' uses strExportPath exactly as it stands, whether set by the caller or left by an earlier
    ''' ExportData or ExportAllData call.
    ''' </summary>
    Public Function ExportLogData() As Boolean
		Try
			strSQL = ""
            strSQL += " SELECT * FROM ITCCMH "
			tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITCCMH", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITCCMH.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITCCMH.xml")
            End If

            strSQL = ""
            strSQL += " SELECT * FROM ITCOPH "
            tempDS = Nothing
            Call ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITCOPH", strSQL)
            If tempDS.Tables(0).Rows.Count = 0 Then
                tempDS.WriteXml(strExportPath & "ITCOPH.xsd", XmlWriteMode.WriteSchema)
            Else
                tempDS.WriteXml(strExportPath & "ITCOPH.xml")
            End If

            Return True
		Catch ex As Exception
            ITZ99Z.WriteLog("ClsITF052", "ExportLogData", ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exports tables from a second database. The database path comes from the OUT_DBPATH
    ''' configuration row and the table names from DATAEXPIMP rows. A missing or blank path, or no
    ''' usable names, returns True without writing files. Only the table loop is inside Try, so
    ''' exceptions from the lookups or from opening the connection reach the caller, where
    ''' ExportTrnData logs them under its own name.
    ''' </summary>
    Public Function ExportOutSideData() As Boolean
        Dim ITO99Z As ITOP.ClsITO99Z
        Dim RETURNDATA As Boolean = True

        Dim drSelect() As DataRow
        Dim strWhere As String
        Dim st_dbpath As String = ""
        Dim st_export As String = ""
        Dim st_table() As String
        Dim strSQL As String = ""
        Dim ii As Integer
        Dim icnt As Integer

        'DBパス取得
        drSelect = Nothing
        ' Only the first matching row's VALUE is used. A blank value or no row at all ends the
        ' method early with True.
        strWhere = "KUBUN='OUT_DBPATH'"
        drSelect = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strWhere)
        If drSelect.Length > 0 Then
            st_export = drSelect(0)("VALUE")
            If Trim(st_export) = String.Empty Then
                ITO99Z = Nothing
                Return True 'DBパス("OUT_DBPATH)に設定が無ければ(のちの部課名チェックもFALSEになるため)何もしない
            Else
                st_dbpath = st_export
            End If
        Else
            ITO99Z = Nothing
            Return True 'DBパス("OUT_DBPATH)に設定が無ければ(のちの部課名チェックもFALSEになるため)何もしない
        End If

        '連携対象工程名
        drSelect = Nothing
        ' Sorting by KEY1 fixes the export order, and Key3 of each row names a table. Rows whose
        ' Key3 is blank are skipped.
        drSelect = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='DATAEXPIMP' and KEY2='NAME'", "KEY1 asc")
        If drSelect.Length > 0 Then
            For ii = drSelect.GetLowerBound(0) To drSelect.GetUpperBound(0)
                st_export = drSelect(ii)("Key3")
                If Trim(st_export) = String.Empty Then
                    Continue For
                Else
                    ' Growing to icnt + 1 always keeps one spare slot at the end. After two names
                    ' the array has three elements and the last is Nothing, and the later Trim
                    ' check treats it as "" and skips it.
                    ReDim Preserve st_table(icnt + 1)
                    st_table(icnt) = drSelect(ii)("Key3")
                    icnt = icnt + 1
                End If
            Next
        Else
            ITO99Z = Nothing
            Return True
        End If
        ' Every Key3 blank names no table, so there is nothing to export.
        If icnt = 0 Then
            ITO99Z = Nothing
            Return True
        End If

        'オープン
        ITO99Z = New ITOP.ClsITO99Z()
        'オープン中暗号化定義IFをcopy
        ITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
        ' Together with p_ITZ09A above, these assignments give the new ITO99Z the same helper
        ' objects, flags, chain and vendor codes, and paths as ITZ99Z, so the outside export runs
        ' under the same settings.
        ITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
        ITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
        ITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E
        ITO99Z.blnDebug = ITZ99Z.blnDebug
        ITO99Z.blnITTMR = ITZ99Z.blnITTMR
        ITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
        ITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED

        ' Copies the rest of ITZ99Z's settings onto the new instance.
        ITO99Z.p_HTTPLIB = ITZ99Z.p_HTTPLIB
        ITO99Z.p_intChainMod = ITZ99Z.p_intChainMod
        ITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
        ITO99Z.p_strChainCD = ITZ99Z.p_strChainCD
        ITO99Z.p_strChainNM = ITZ99Z.p_strChainNM
        ITO99Z.p_strReportPath = ITZ99Z.p_strReportPath
        ITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
        ITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
        ITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
        ITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
        ITO99Z.p_strVerNo = ITZ99Z.p_strVerNo
        ITO99Z.p_strVersion = ITZ99Z.p_strVersion
        ITO99Z.REPORTFLD = ITZ99Z.REPORTFLD
        ITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

        '約の接続は閉じておく
        ITO99Z.p_ITZ09D.p_oleCon.Close()
        ' The connection created with ITO99Z has already been closed just above, and is replaced
        ' here by a ClsITO09D opened on the configured path.
        ITO99Z.p_ITZ09D = Nothing
        ITO99Z.p_ITZ09D = New ITOP.ClsITO09D(st_dbpath, False)
        ' Records the outside path on ITO99Z so its own members see the same database that
        ' p_ITZ09D now points to.
        ITO99Z.p_strDBPath = st_dbpath
        '暗号レコード(ITO09G)のオープン(ITO09G)はデータによってフラグが変わるため別途オープンする必要あり
        ITO99Z.p_ITZ09G = New ITOP.ClsITO09G(ITO99Z.p_ITZ09D, ITO99Z.p_strChainCD, ITO99Z.p_strVenderCD)

        ' The Try starts after setup, so only failures while reading or writing tables are caught
        ' here.
        Try

            ' Runs through every slot, including the spare one at the end, which the blank check
            ' skips.
            For ii = st_table.GetLowerBound(0) To st_table.GetUpperBound(0)
                If Trim(st_table(ii)) <> "" Then
                    strSQL = ""
                    ' The configured name is used unchanged as the FROM target, as the DataSet
                    ' table name and as the output file name.
                    strSQL = strSQL & " SELECT * FROM " & st_table(ii)
                    tempDS = Nothing
                    Call ITO99Z.p_ITZ09D.OpenDataSet(tempDS, st_table(ii), strSQL)
                    If tempDS.Tables(0).Rows.Count = 0 Then
                        ' Applies the same rule as the fixed tables: no rows gives a schema-only
                        ' .xsd, otherwise a .xml data file, both named after the configured table.
                        tempDS.WriteXml(strExportPath & st_table(ii) & ".xsd", XmlWriteMode.WriteSchema)
                    Else
                        tempDS.WriteXml(strExportPath & st_table(ii) & ".xml")
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors in the table loop are shown to the user and logged. The remaining
            ' tables are skipped, and the method returns False.
            MsgBox(ex.ToString)
            ' Logged with ex.Message only, while the message box above shows the full exception
            ' text.
            ITZ99Z.WriteLog("ClsITF052", "ExportOutSideData", ex.Message)
            RETURNDATA = False
        End Try
        '約の接続は閉じておく
        ITO99Z.p_ITZ09D.p_oleCon.Close()

        ' The outside connection is closed before this point in both the success and the failure
        ' path of the loop, and then the instance is released.
        ITO99Z = Nothing

        ' False means that a table read or write in the loop failed. Tables exported before the
        ' failure keep their files.
        If RETURNDATA = True Then
            Return True '異常なし
        Else
            Return False '異常あり
        End If
    End Function

End Class

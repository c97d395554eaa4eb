''' <summary>
''' Dumps database tables to XML files in the folder held by strExportPath, one file per table.
''' ExportData and ExportAllData both run the transaction export and then the master export. They
''' differ only in whether each SELECT is limited to the chain code and vendor code held by ITZ99Z.
''' The transaction export also copies every table listed in the system configuration from a second
''' database named there. Each table is read into the shared tempDS field, then written as data to
''' Table.xml or, when it has no rows, with its schema to Table.xsd. Failures are logged through
''' ITZ99Z.WriteLog and reported as False, and files already written stay in place.
''' </summary>
Public Class ClsITF052
	Private ITZ99Z As ITZP.ClsITZ99Z
	Private ITF099 As ClsITF099
	''' <summary>
	''' Scratch DataSet reused by every export step; each step sets it to Nothing and passes it to
	''' OpenDataSet, so after a call it holds only the last table read.
	''' </summary>
	Private tempDS As DataSet
	''' <summary>
	''' SQL text rebuilt from empty for each table; ExportOutSideData declares its own local of the
	''' same name and does not touch this field.
	''' </summary>
	Private strSQL As String
	''' <summary>
	''' Output folder prefix; table names plus .xml or .xsd are appended to it by plain
	''' concatenation, so the caller must set it before any export method runs.
	''' </summary>
	Public strExportPath As String

#Region "CONSTRACTOR"

	''' <summary>
	''' Builds fresh helper instances, so the chain code, vendor code, data access and logging all
	''' come from a new ClsITZ99Z rather than from the caller's.
	''' </summary>
	Public Sub New()
		ITZ99Z = New ITZP.ClsITZ99Z
		ITF099 = New ClsITF099
	End Sub

	''' <summary>
	''' Shares the caller's objects, so the caller's chain and vendor codes and its data access
	''' drive the filters and queries here.
	''' </summary>
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITF099 As ClsITF099)
		Me.ITZ99Z = paraITZ99Z
		Me.ITF099 = paraITF099
	End Sub
#End Region

#Region "PUBLIC FUNCTION"

	Public Function ExportData() As Boolean
		' The path is passed through ITZ99Z.Combine before any file is written, and the result
		' replaces the field, so a later call on the same instance starts from the already
		' combined value.
		strExportPath = ITZ99Z.Combine(Me.strExportPath, String.Empty)

		' An empty mode filters every table by chain and vendor code; a transaction failure
		' returns here, so no master file is written.
		If ExportTrnData("") = False Then
			Return False
		End If

		If ExportMstData("") = False Then
			Return False
		End If

		Return True
	End Function

	Public Function ExportAllData() As Boolean
		strExportPath = ITZ99Z.Combine(Me.strExportPath, String.Empty)

		' ALL drops every WHERE clause, so each table is exported in full regardless of chain or
		' vendor.
		If ExportTrnData("ALL") = False Then
			Return False
		End If

		If ExportMstData("ALL") = False Then
			Return False
		End If

		Return True
	End Function

	'SQL文字列リテラル用エスケープ
	Private Function EscapeSql(ByVal strValue As String) As String
		' Doubling each single quote keeps a code inside the quoted literal; for example a vendor
		' code A'B becomes A''B in the WHERE clause.
		Return Replace(strValue, "'", "''")
	End Function

	'Trn出力
	Private Function ExportTrnData(ByVal strMode As String) As Boolean
		Try
			'ITTDNH-入荷伝票ヘッダー
			strSQL = ""
			strSQL &= " SELECT * FROM ITTDNH "
			' Any mode other than ALL, including the empty string, adds the chain and vendor
			' filter.
			If strMode <> "ALL" Then
				strSQL &= " WHERE  DNH_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  DNH_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDNH", strSQL)
			' An empty table still produces a file that keeps its column layout through
			' WriteSchema. For example, ITTDNH with 0 rows yields ITTDNH.xsd, while 3 rows yield
			' ITTDNH.xml written without a schema.
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTDNH.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTDNH.xml")
			End If

			'ITTDNM-入荷伝票明細
			strSQL = ""
			strSQL &= " SELECT * FROM ITTDNM "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  DNM_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  DNM_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDNM", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTDNM.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTDNM.xml")
			End If

			'ITTDSH-出荷伝票ヘッダー
			strSQL = ""
			strSQL &= " SELECT * FROM ITTDSH "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  DSH_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  DSH_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDSH", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTDSH.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTDSH.xml")
			End If

			'ITTDSM-出荷伝票明細
			strSQL = ""
			strSQL &= " SELECT * FROM ITTDSM "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  DSM_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  DSM_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDSM", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTDSM.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTDSM.xml")
			End If

			'ITTDSS-出荷伝票送り先
			strSQL = ""
			strSQL &= " SELECT * FROM ITTDSS "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  DSS_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  DSS_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTDSS", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTDSS.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTDSS.xml")
			End If

			'ITTSSH-送信伝票ヘッダー
			strSQL = ""
			strSQL &= " SELECT * FROM ITTSSH "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  SSH_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  SSH_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTSSH", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTSSH.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTSSH.xml")
			End If

			'ITTSSM-送信伝票明細
			strSQL = ""
			strSQL &= " SELECT * FROM ITTSSM "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  SSM_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  SSM_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTSSM", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTSSM.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTSSM.xml")
			End If

			'ITTSSS-送信伝票送り先
			strSQL = ""
			strSQL &= " SELECT * FROM ITTSSS "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  SSS_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  SSS_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTSSS", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTSSS.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTSSS.xml")
			End If

			'ITTKSH-棚卸ヘッダー
			strSQL = ""
			strSQL &= " SELECT * FROM ITTKSH "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  KSH_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  KSH_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTKSH", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTKSH.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTKSH.xml")
			End If

			'ITTKSM-棚卸明細
			strSQL = ""
			strSQL &= " SELECT * FROM ITTKSM "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  KSM_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  KSM_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITTKSM", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITTKSM.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITTKSM.xml")
			End If

			'outside
			If ExportOutSideData() = False Then Return False

			' Reached only after the outside export also succeeded; that export ignores strMode,
			' so its tables are never filtered by chain or vendor.
			Return True
		Catch ex As Exception
			ITZ99Z.WriteLog("ClsITF052", "ExportTrnData", ex.Message)
			Return False
		End Try
	End Function

	'卸データを出力
	Private Function ExportMstData(ByVal strMode As String) As Boolean
		Try
			'ITMSHO-SHOPマスタ
			strSQL = ""
			strSQL &= " SELECT * FROM ITMSHO "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  SHO_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  SHO_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMSHO", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITMSHO.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITMSHO.xml")
			End If

			'ITMTRI-取引先マスタ
			strSQL = ""
			strSQL &= " SELECT * FROM ITMTRI "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  TRI_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  TRI_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMTRI", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITMTRI.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITMTRI.xml")
			End If

			'ITMMSE-商品マスタ
			strSQL = ""
			strSQL &= " SELECT * FROM ITMMSE "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  MSE_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  MSE_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMMSE", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITMMSE.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITMMSE.xml")
			End If

			'ITMBST-仕入検収先マスタ
			strSQL = ""
			strSQL &= " SELECT * FROM ITMBST "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  BST_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  BST_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMBST", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITMBST.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITMBST.xml")
			End If

			'ITMCOP-協力会社マスタ
			strSQL = ""
			strSQL &= " SELECT * FROM ITMCOP "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  COP_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  COP_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMCOP", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITMCOP.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITMCOP.xml")
			End If

			'ITMUSO-運送会社マスタ
			strSQL = ""
			strSQL &= " SELECT * FROM ITMUSO "
			If strMode <> "ALL" Then
				strSQL &= " WHERE  USO_SYA_CD = '" & EscapeSql(ITZ99Z.p_strChainCD) & "'"
				strSQL &= "   AND  USO_TRI_CD = '" & EscapeSql(ITZ99Z.p_strVenderCD) & "'"
			End If
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITMUSO", strSQL)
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

	'データ交換履歴出力
	Public Function ExportLogData() As Boolean
		Try
			strSQL = ""
			strSQL &= " SELECT * FROM ITCCMH "
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITCCMH", strSQL)
			If tempDS.Tables(0).Rows.Count = 0 Then
				tempDS.WriteXml(strExportPath & "ITCCMH.xsd", XmlWriteMode.WriteSchema)
			Else
				tempDS.WriteXml(strExportPath & "ITCCMH.xml")
			End If

			strSQL = ""
			strSQL &= " SELECT * FROM ITCOPH "
			tempDS = Nothing
			ITZ99Z.p_ITZ09D.OpenDataSet(tempDS, "ITCOPH", strSQL)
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

	'outside Trn出力
	Public Function ExportOutSideData() As Boolean
		' A table error sets this to False, so the function returns False.
		Dim blnResult As Boolean = True
		Dim objITO99Z As ITOP.ClsITO99Z
		Dim strDBPath, tmpStr As String
		Dim arrFilter() As DataRow = Nothing
		Dim strFilter As String
		Dim i As Integer
		Dim c As Integer
		Dim strTables() As String
		Dim strSQL As String

		' The second database path comes from the system configuration row whose KUBUN is
		' OUT_DBPATH; a missing row means there is no outside database, and that counts as
		' success.
		strFilter = "KUBUN='OUT_DBPATH'"

		arrFilter = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select(strFilter)
		If arrFilter.Length > 0 Then
			'DBのパス取得
			tmpStr = arrFilter(0).Item("VALUE")
			' Only the first matching row is read, and a VALUE of only spaces is treated as blank.
			If Trim(tmpStr) = String.Empty Then
				objITO99Z = Nothing
				Return True
			Else
				strDBPath = tmpStr
			End If
		Else
			objITO99Z = Nothing
			Return True
		End If
		arrFilter = Nothing

		' Table names come from DATAEXPIMP rows whose KEY2 is NAME, sorted by KEY1, so the export
		' order follows the configuration.
		arrFilter = ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0).Select("KUBUN='DATAEXPIMP' and KEY2='NAME'", "KEY1 asc")
		If arrFilter.Length > 0 Then
			For i = arrFilter.GetLowerBound(0) To arrFilter.GetUpperBound(0)
				tmpStr = arrFilter(i).Item("Key3")
				If Trim(tmpStr) <> String.Empty Then
					' The array is sized one past the next index, so it ends with an unset slot.
					' After names T1 and T2, c is 2 and strTables holds indices 0 to 2, with index
					' 2 empty; the blank check in the export loop skips that slot.
					ReDim Preserve strTables(c + 1)
					strTables(c) = arrFilter(i).Item("Key3")
					c = c + 1
				End If
			Next i
		Else
			objITO99Z = Nothing
			Return True
		End If
		' Every Key3 blank names no table, so there is nothing to export.
		If c = 0 Then
			objITO99Z = Nothing
			Return True
		End If

		' A separate ClsITO99Z receives copies of the session settings from ITZ99Z, including the
		' chain and vendor codes, so the outside helpers work in the same context.
		objITO99Z = New ITOP.ClsITO99Z
		objITO99Z.p_ITZ09A = ITZ99Z.p_ITZ09A
		objITO99Z.p_ITZ09B = ITZ99Z.p_ITZ09B
		objITO99Z.p_ITZ09C = ITZ99Z.p_ITZ09C
		objITO99Z.p_ITZ09E = ITZ99Z.p_ITZ09E
		objITO99Z.blnDebug = ITZ99Z.blnDebug
		objITO99Z.blnITTMR = ITZ99Z.blnITTMR
		objITO99Z.BST_BST_CD_ENABLED = ITZ99Z.BST_BST_CD_ENABLED
		objITO99Z.MSE_MSE_GRP_ENABLED = ITZ99Z.MSE_MSE_GRP_ENABLED
		objITO99Z.p_HTTPLIB = ITZ99Z.p_HTTPLIB
		objITO99Z.p_intChainMod = ITZ99Z.p_intChainMod
		objITO99Z.p_ITZ014_IsPrinted = ITZ99Z.p_ITZ014_IsPrinted
		objITO99Z.p_strChainCD = ITZ99Z.p_strChainCD
		objITO99Z.p_strChainNM = ITZ99Z.p_strChainNM
		objITO99Z.p_strReportPath = ITZ99Z.p_strReportPath
		objITO99Z.p_strSchemaPath = ITZ99Z.p_strSchemaPath
		objITO99Z.p_strSysEnv = ITZ99Z.p_strSysEnv
		objITO99Z.p_strVenderCD = ITZ99Z.p_strVenderCD
		objITO99Z.p_strVenderNM = ITZ99Z.p_strVenderNM
		objITO99Z.p_strVerNo = ITZ99Z.p_strVerNo
		objITO99Z.p_strVersion = ITZ99Z.p_strVersion
		objITO99Z.REPORTFLD = ITZ99Z.REPORTFLD
		objITO99Z.SHO_UNIQUE_KEY = ITZ99Z.SHO_UNIQUE_KEY

		' The connection of the new object's default data access is closed before that object is
		' replaced by one bound to strDBPath; the ClsITO09G helper is then built on the
		' replacement.
		objITO99Z.p_ITZ09D.p_oleCon.Close()
		objITO99Z.p_ITZ09D = Nothing
		objITO99Z.p_ITZ09D = New ITOP.ClsITO09D(strDBPath, False)
		objITO99Z.p_strDBPath = strDBPath
		objITO99Z.p_ITZ09G = New ITOP.ClsITO09G(objITO99Z.p_ITZ09D, objITO99Z.p_strChainCD, objITO99Z.p_strVenderCD)

		Try
			' Each configured table is read whole, with no chain or vendor filter, and written
			' under the same .xml or .xsd rule as the local tables.
			For i = strTables.GetLowerBound(0) To strTables.GetUpperBound(0)
				If Trim(strTables(i)) <> "" Then

					strSQL = ""
					strSQL &= " SELECT * FROM " & strTables(i)
					tempDS = Nothing
					objITO99Z.p_ITZ09D.OpenDataSet(tempDS, strTables(i), strSQL)
					If tempDS.Tables(0).Rows.Count = 0 Then
						tempDS.WriteXml(strExportPath & strTables(i) & ".xsd", XmlWriteMode.WriteSchema)
					Else
						tempDS.WriteXml(strExportPath & strTables(i) & ".xml")
					End If
				End If
			Next
		Catch ex As Exception
			' A failure shows the full exception to the user, logs its message and ends the loop,
			' leaving tables already written in place.
			MsgBox(ex.ToString)
			ITZ99Z.WriteLog("ClsITF052", "ExportOutSideData", ex.Message)
			blnResult = False
		End Try

		' Runs after both success and failure, so the outside database connection is closed before
		' the method returns.
		objITO99Z.p_ITZ09D.p_oleCon.Close()
		objITO99Z = Nothing

		If blnResult Then
			Return True
		Else
			Return False
		End If
	End Function
#End Region

End Class

' Saves a slip, made of one header row and several detail rows, to the database. It can insert,
' update or delete the slip, and each of these runs inside a single ITZ99Z.p_ITZ09D transaction.
' The edited rows in drcDNHTemp and drcDNMTemp are compared with the loaded originals in drcDNH
' and drcDNM to decide which statements to build. Helpers turn column values into SQL literals and
' emit SET fragments only for columns that changed. Other routines total the detail rows, read
' master-table names into form fields, map numbered control names to row indexes, run an external
' dialog under swapped configuration, and print.
Imports System.Math
Imports System.Globalization
Imports ITOP.ClsITO099
Imports ITOP.ClsITO051
Imports ITBP.ClsITB099
Imports ITYP.ClsITY012
Imports ITYP.ClsITY013
Imports ITEP.ClsITE099

Partial Public Class ClsITA061
	Inherits System.Windows.Forms.Form

#Region "֐錾"

#Region "private"
	'////////////////////////////////////////
	'   Mydbľ                       //
	'////////////////////////////////////////

	Private Function LPblnInsertDB() As Boolean
		dim strSQL as string
		dim intDataIndex as integer
		dim lngDenNo as Long

		' Every later failure path rolls back before returning False, so a header is never
		' committed without its detail rows.
		ITZ99Z.p_ITZ09D.BeginTrans()
		
		'DB ɓ̓̒ǉ
		strSQL = LPstrSQLDNHIns(drcDNHTemp(0))
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			return False
		End If
		intDataIndex = 0
		For Each drDNM as DataRow in drcDNMTemp
			With drDNM
				' With blnReplace True, a null column yields "''". Comparing against "''"
				' therefore treats null like empty. A row is written only if a JAN, product or HSH
				' code is present.
				If LPstrEditSQL(.Item("DNM_JAN_CD") ,true , true , "") <> "''" _
						Or LPstrEditSQL(.Item("DNM_SHO_CD") ,true , true , "") <> "''" _
						Or LPstrEditSQL(.Item("DNM_HSH_CD") ,true , true , "") <> "''" Then
					intDataIndex += 1
					' Kept rows are renumbered without gaps. For example, if rows 1 and 3 are
					' filled and row 2 is blank, they are saved as line numbers 1 and 2.
					drDNM("DNM_GYO_NO")		= intDataIndex.ToString
				Else
					Continue For
				End If
			End With
			'DB ɓ̓̒ǉ
			strSQL = LPstrSQLDNMIns(drcDNHTemp(0), drDNM)
			If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				return False
			End If
		Next
		' When no row qualified, the already executed header insert is rolled back as well.
		If intDataIndex = 0 Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Me.Text)
			return False
		End If
		
		' With automatic numbering, the number shown in cboDen is written back to the ITMSAI row
		' for the current chain and vendor code.
		If blnAutoNumber Then
			If bln_CheckDigit Then
				Select Case ITZ99Z.p_intChainMod
				Case 3	'U}s
					dim txtDenTemp as string

					' For chain mode 3 with a check digit, leading zeros are trimmed and the last
					' character is dropped before parsing. For example, "00012345" becomes
					' "12345", then 1234. Other chain modes leave strSQL empty, so no ITMSAI
					' update runs.
					txtDenTemp = cboDen.Text.TrimStart("0")
					txtDenTemp = mid(txtDenTemp,1,txtDenTemp.Length -1)
					If Not Long.TryParse(txtDenTemp, NumberStyles.Integer, CultureInfo.InvariantCulture, lngDenNo) Then
						ITZ99Z.p_ITZ09D.RollbackTrans()
						return False
					End If

					strSQL = "UPDATE ITMSAI SET" & vbCrLf
					strSQL &= "SAI_DEN_NO = "& lngDenNo.ToString(CultureInfo.InvariantCulture) & vbCrLf	''No
					strSQL &= "WHERE SAI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf	'`F[Ncode
					strSQL &= "AND   SAI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf	'cƃR[h
	
				Case Else
					strSQL = String.Empty
				End Select
				bln_CheckDigit = false
			Else
				If Not Long.TryParse(cboDen.Text.TrimStart("0"), NumberStyles.Integer, CultureInfo.InvariantCulture, lngDenNo) Then
					ITZ99Z.p_ITZ09D.RollbackTrans()
					return False
				End If
				strSQL = "UPDATE ITMSAI SET" & vbCrLf
				strSQL &= "SAI_DEN_NO = "& lngDenNo.ToString(CultureInfo.InvariantCulture) & vbCrLf	''No
				strSQL &= "WHERE SAI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf	'`F[Ncode
				strSQL &= "AND   SAI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf	'cƃR[h
			End If
			' An empty strSQL means there is nothing to store, and the commit still happens.
			If strSQL <> String.Empty AndAlso Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				return False
			End If
		End If
		
		ITZ99Z.p_ITZ09D.CommitTrans()
		return True
		
	End Function
	Private Function LPblnUpdateDB() As Boolean
		Dim colSQL As New Collection
		Dim strSQL As String
		Dim i As Integer
		Dim drDNM As DataRow
		Dim blnUpdated As Boolean
		Dim intDataIndex As Integer

		'SQL𐶐
		For i = 0 To drcDNMTemp.Count - 1
			drDNM = drcDNMTemp(i)
			With drDNM
				If LPstrEditSQL(.Item("DNM_JAN_CD") ,true , true , "") <> "''" _
						Or LPstrEditSQL(.Item("DNM_SHO_CD") ,true , true , "") <> "''" _
						Or LPstrEditSQL(.Item("DNM_HSH_CD") ,true , true , "") <> "''" Then
					intDataIndex += 1
					drDNM("DNM_GYO_NO")		= intDataIndex.ToString
					If i > drcDNM.Count - 1 Then
						strSQL = LPstrSQLDNMIns(drcDNHTemp(0), drDNM)
						'DBɓ̓̒ǉ
						colSQL.Add(strSQL)
					Else
						strSQL = LPstrSQLDNMUpd(blnUpdated, drcDNM(i), drDNM)
						'DBɓ̓̒ǉ
						If blnUpdated Then
							colSQL.Add(strSQL)
						End If
					End If
				Else	'DNM͓poɂւ炸͑Ȃ
					If i <= drcDNM.Count - 1 Then
						strSQL = LPstrSQLDNMDel(drcDNM(i), false)
						colSQL.Add(strSQL)
					End If
				End If
			End With
		Next
		' This check runs before any transaction is opened, so rejecting the edit touches nothing
		' in the database.
		If intDataIndex = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Me.Text)
			Return False
		End If
		strSQL = LPstrSQLDNHUpd(blnUpdated, drcDNH(0), drcDNHTemp(0))
		' Nothing is saved when no detail statement was collected and blnUpdated is still False.
		If colSQL.Count = 0 And Not blnUpdated Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
			return False
		End If
		colSQL.Add(strSQL)
		
		
		'o׊mσf[^ݒ̓̏ꍇx
		If Not IsDBNull(drcDNH(0).Item("DNH_SHK_DT")) Then
			If MsgBox(	"出荷確定済の伝票データが変更されています。" & vbCrLf & _
						"更新すると出荷確定は解除されます。"		, MsgBoxStyle.Information _
							+ MsgBoxStyle.OkCancel, _
						Me.Text.Split("(")(0) _
				) = MsgBoxResult.Cancel Then
				Return False
			End If
		End If
		
		ITZ99Z.p_ITZ09D.BeginTrans()
		' Collection is 1-based. The statements run in the order collected: detail rows first,
		' then the header.
		For i = 1 To colSQL.Count
			strSQL = colSQL(i)
			'DBɓ̓̒ǉ
			If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				return False
			End If
		Next
		
		ITZ99Z.p_ITZ09D.CommitTrans()
		
		return true
		
	End Function
	Private Function LPblnDeleteDB() As Boolean
		dim strSQL as string
	
		' The header is deleted, then all detail rows of the same slip, which are selected through
		' the header row with True. Both deletes share one transaction.
		ITZ99Z.p_ITZ09D.BeginTrans()
		'Header`[ 폜
		strSQL = LPstrSQLDNHDel(drcDNH(0))
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			Return False
		End If
		'Detail`[ 폜
		strSQL = LPstrSQLDNMDel(drcDNH(0), True)
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			Return False
		End If
		ITZ99Z.p_ITZ09D.CommitTrans()
		return true

	End Function

	''' <summary>
	''' Null handling depends on blnReplace. With blnReplace, a string column gives txtDefault in
	''' quotes, and a number gives txtDefault or "0" when txtDefault is empty. Without blnReplace,
	''' the result is NULL. Non-null values become strings: string columns are quoted after ReSNGL,
	''' and numeric ones are returned as text.
	''' </summary>
	Private Function LPstrEditSQL(ByRef objCol As Object, _
			ByVal blnString As Boolean, _
			Optional blnReplace As Boolean = False, _
			Optional txtDefault As String = "" _
			) As String
		
		If IsDBNull(objCol) Then
			If blnReplace Then
				If blnString Then
					return "'" & txtDefault & "'"
				Else
					If txtDefault = String.Empty Then
						Return "0"
					Else
						Return txtDefault
					End If
				End If
			Else
				Return "NULL"
			End If
		Else
			Dim objText As Object = CType(objCol, String)
			If blnString Then
				Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(objText) & "'"
			Else
				Return CType(objText, String)
			End If
		End If

	End Function
	Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, _
		strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, _
		blnString As Boolean, _
		Optional blnReplace As Boolean = False, _
		Optional blnComma As Boolean = True) As String
		
		'f[^̃NG[R[hʂ͗ANULLlɂȂ킸',ł邱ƂULbվ',"NULL"o^Ƃ
		If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
			Return String.Empty
		ElseIf Not IsDBNull(drOrigin(strColName)) And Not IsDBNull(drUpdated(strColName))  Then
			If drOrigin(strColName) = drUpdated(strColName) Then
				Return String.Empty
			End If
		End If
		' The fragment starts with a line break, plus a comma when blnComma is True, so it can be
		' appended directly after a previous assignment. For example, it gives ",DNM_SU = 5".
		Dim strReturn As String = vbCrLf
		If blnComma Then strReturn &= ","
		strReturn &= strColName & " = " _
			&	LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
		' This method only ever sets the flag to True. A caller's flag therefore stays True once
		' any column across several calls has changed.
		blnUpdated = True
		return strReturn
	End Function

#End Region

#Region "public"
	'////////////////////////////////////////
	'   Mydbľ                       //
	'////////////////////////////////////////

	Private Sub LPsubSum()
		' Sums DNM_SU, DNM_GEN_GAK and DNM_BAI_GAK over every edited detail row, blank rows
		' included, and skips nulls. The totals go into the three summary controls.
		Dim drDNM As DataRow
		Dim dblSuryo As Decimal
		Dim intGenkin As Decimal
		Dim intBaikin As Decimal
		
		For Each drDNM In drcDNMTemp
			If Not IsDBNull(drDNM.Item("DNM_SU")) Then
				dblSuryo += drDNM.Item("DNM_SU")
			End If
			If Not IsDBNull(drDNM.Item("DNM_GEN_GAK")) Then
				intGenkin += drDNM.Item("DNM_GEN_GAK")
			End If
			If Not IsDBNull(drDNM.Item("DNM_BAI_GAK")) Then
				intBaikin += drDNM.Item("DNM_BAI_GAK")
			End If
		Next
		
		'X
		numSuryoSum.ValueText = dblSuryo
		numGenkinSum.ValueText = intGenkin
		numBaikinSum.ValueText = intBaikin
	End Sub

	''' <summary>
	''' Loads the vendor names for the current chain and vendor code into the strDNH_TRI_ fields. If
	''' the reader cannot open or finds no row, the fields keep their previous values.
	''' </summary>
	Private Sub LPsubReadTRI()
		dim strSQL as string

		strSQL = "SELECT TRI_TRI_NM1,TRI_TRI_NM2,TRI_TRI_NM3,TRI_TRI_KANA" & vbCrLf
		strSQL &= "FROM   ITMTRI" & vbCrLf
		strSQL &= "WHERE  TRI_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
		strSQL &= "AND    TRI_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
		With ITZ99Z.p_ITZ09D
			If Not .OpenReader(.p_oleRdr,strSQL) Then
				Exit Sub
			End If
			If Not .p_oleRdr.Read Then
				.p_oleRdr.Close()
				Exit Sub
			End If
			strDNH_TRI_NM1	= .GetString(.p_oleRdr,"TRI_TRI_NM1")
			strDNH_TRI_NM2	= .GetString(.p_oleRdr,"TRI_TRI_NM2")
			strDNH_TRI_NM3	= .GetString(.p_oleRdr,"TRI_TRI_NM3")
			strDNH_TRI_KANA	= .GetString(.p_oleRdr,"TRI_TRI_KANA")
			.p_oleRdr.Close()
		End With
	End Sub
	
	''' <summary>
	''' Works the same way as LPsubReadTRI, but fills strBST_NM and strBST_KANA from ITMBST.
	''' </summary>
	Private Sub LPsubReadBST()
		dim strSQL as string

		strSQL = "SELECT BST_BST_NM,BST_KANA_NM" & vbCrLf
		strSQL &= "FROM   ITMBST" & vbCrLf
		strSQL &= "WHERE  BST_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
		strSQL &= "AND    BST_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
		With ITZ99Z.p_ITZ09D
			If Not .OpenReader(.p_oleRdr,strSQL) Then
				Exit Sub
			End If
			If Not .p_oleRdr.Read Then
				.p_oleRdr.Close()
				Exit Sub
			End If
			strBST_NM		= .GetString(.p_oleRdr,"BST_BST_NM")
			strBST_KANA	= .GetString(.p_oleRdr,"BST_KANA_NM")
			.p_oleRdr.Close()
		End With

	End Sub
	Private Function LPsubReadMSE(MSE_CD as String) As String
		dim strSQL as string

		strSQL = "SELECT  MSE_MSE_KANA" & vbCrLf
		strSQL &= "FROM   ITMMSE" & vbCrLf
		strSQL &= "WHERE  MSE_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
		strSQL &= "AND    MSE_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
		' The caller-supplied code passes through ReSNGL before it is quoted.
		strSQL &= "AND    MSE_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(MSE_CD) & "'" & vbCrLf
		With ITZ99Z.p_ITZ09D
			' A failed read or a missing row returns an empty string.
			If Not .OpenReader(.p_oleRdr,strSQL) Then
				Return String.Empty
			End If
			If Not .p_oleRdr.Read Then
				.p_oleRdr.Close()
				Return String.Empty
			End If
			LPsubReadMSE	= .GetString(.p_oleRdr,"MSE_MSE_KANA")
			.p_oleRdr.Close()
		End With
	End Function
	''' <summary>
	''' Concatenates every digit in the name and converts the result. For example, "cboShoCD12"
	''' gives 12, and "a1b2" gives 12. A name with no digits gives Val("") = 0.
	''' </summary>
	Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
		dim strCode as string = ""
		dim intLoopCount as integer
		For intLoopCount = 0 To strName.Length - 1
			If IsNumeric( strName.Chars(intLoopCount) )  Then
 				strCode = strCode & strName.Chars(intLoopCount)
			End If
		Next
		Return Val(strCode)
	End Function
	Private Function LPintGetDataIndex(ByVal strName As String) As Integer
		' Converts a 1-based display number into a 0-based data index offset by intStartRow. For
		' example, display 3 with intStartRow 11 gives 2 + 10 = 12.
		return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)
	End Function

	'////////////////////////////////////////
	'    ǂݍ[IN011
	'////////////////////////////////////////
	Private Sub LPsubCallITE011()
		Dim strValue() As String
		Dim intCount As Integer
		Dim cboTarget As ComboBox

		Dim ITE099 As New ITEP.ClsITE099

		' This program's function configuration is dropped and the ITEP configuration is loaded
		' before the dialog opens. Both ITAP configurations are reloaded after it closes.
		ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRFUNCCONF)
		ITZ99Z.p_ITZ09E.GetConfFile("ITEP")
		Using ITE011 As New ITEP.ClsITE011(ITZ99Z, ITE099)
			ITE011.ShowDialog()
		End Using
		ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
		ITZ99Z.p_ITZ09E.GetConfFile("ITAP", c_STRFUNCCONF)
        ' Outside mode 0, the product combos are refilled. Each combo's current code, the text
        ' before ":", is saved first and reselected with FindString afterwards.
        If Not intGamenMode = 0 Then
            ReDim strValue(c_INTMAXDETAIL - 1)
            For intCount = 1 To c_INTMAXDETAIL
                cboTarget = clcDetail("cboShoCD" & intCount.ToString)
                strValue(intCount - 1) = cboTarget.Text.Trim
                If strValue(intCount - 1) <> String.Empty Then
                    strValue(intCount - 1) = strValue(intCount - 1).Split(":")(0)
                End If
            Next intCount
            ' The refill is filtered by the header's DNH_BUN_CD only when intBunruiCheck is 2.
            If intBunruiCheck = 2 Then
                LPblnSetcboShoCD(drcDNHTemp(0).Item("DNH_BUN_CD"))
            Else
                LPblnSetcboShoCD("")
            End If
            For intCount = 1 To c_INTMAXDETAIL
                cboTarget = clcDetail("cboShoCD" & intCount.ToString)
                cboTarget.SelectedIndex = cboTarget.FindString(strValue(intCount - 1))
            Next intCount
        End If
		
	End Sub
	
	Private Sub LPsubPrint()
		Dim ds As DataSet = Nothing

		'[f[^쐬
		Select Case ITZ99Z.p_intChainMod
		' Chain mode 7 builds its report dataset with a separate routine. If dataset creation
		' fails, printing stops before the toolbar is touched.
		Case 7	'v g
			If Not LPblnCreateDSDenpyo_PRANT(ds) Then Exit Sub
		Case Else
			If Not LPblnCreateDSDenpyo(ds) Then Exit Sub
		End Select

		' Finally re-enables the toolbar on every path, including the early Exit Sub inside Using.
		ctlToolBar.Enabled = False
		Try
			Using ita051 As New ClsITA051(ITZ99Z, ITA099)
				ita051.dsTemp = ds
				If Not ita051.PrintReport() Then Exit Sub
			End Using
			' print_denUpdate runs only after PrintReport returns True. Exceptions are logged and
			' not rethrown.
			print_denUpdate()
		Catch ex As Exception
			ITZ99Z.WriteLog(Text, "LPsubPrint", ex.Message)
		Finally
			ctlToolBar.Enabled = True
		End Try
	End Sub

#End Region

#End Region

End Class

' Private helpers of a slip-editing form that assign slip numbers, total detail rows, and write
' header and detail rows to the database. Numbering reads the master row for the current chain and
' vendor codes. It builds a five-digit body plus a check digit and probes the header table until
' it finds an unused number. Inserts, updates and deletes run in transactions against the edited
' copies (drcDNHTemp, drcDNMTemp), compared with the loaded rows (drcDNH, drcDNM). All queries
' share one reader, ITZ99Z.p_ITZ09D.p_oleRdr, which each method closes before the next query opens
' it.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA063
	Inherits System.Windows.Forms.Form
	'************************************************************************************************
	'　機能：出荷検収修正検索画面クラス
	'　引数：なし
	'　備考：
	'************************************************************************************************

	''' <summary>
	''' 伝票番号を自動採番する
	''' </summary>
	''' <returns>採番した伝票番号(失敗時は空文字)</returns>
	''' <remarks></remarks>
	Private Function LPstrGetAutoNumber() As String
		' Selects the numbering master row for the current chain and vendor codes, with single
		' quotes doubled so the codes stay inside their literals.
		Dim strSQL As String = "SELECT *" & vbCrLf
		strSQL &= "FROM ITMSAI" & vbCrLf
		strSQL = strSQL & "WHERE SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & "AND   SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		Dim lngDenNo, lngNewNo, lngMin, lngMax, lngCnt As Long
		Dim strFmt, strDenNo As String
		With ITZ99Z.p_ITZ09D
			.OpenReader(.p_oleRdr, strSQL)
			If Not .p_oleRdr.Read() Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため自動採番ができません", Me.Text)
				.p_oleRdr.Close()
				Return String.Empty
			End If
			' The counter, range and format are read as doubles and narrowed with CLng.
			lngDenNo = CLng(.GetDouble(.p_oleRdr, "SAI_DEN_NO"))
			lngMin = CLng(.GetDouble(.p_oleRdr, "SAI_DEN_MIN"))
			lngMax = CLng(.GetDouble(.p_oleRdr, "SAI_DEN_MAX"))
			strFmt = .GetString(.p_oleRdr, "SAI_DEN_FMT")
			.p_oleRdr.Close()
		End With

		' Only the six-zero format is accepted, because the code below always yields a five-digit
		' body plus one check digit.
		If strFmt <> "000000" Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(92, "選択したチェーンでは採番マスタのフォーマットは「000000」（0が6個）で登録する必要があります。" & vbCrLf & "採番マスタの登録内容を変更してください。", Me.Text)
			Return String.Empty
		End If

		' The next number is last plus one, wrapped to the minimum when it passes the maximum and
		' raised to the minimum when below it; with last 999, min 1 and max 999, 1000 becomes 1.
		lngNewNo = lngDenNo + 1
		If lngNewNo > lngMax Then
			lngNewNo = lngMin
		End If
		If lngNewNo < lngMin Then
			lngNewNo = lngMin
		End If
		strDenNo = Format(lngNewNo, strFmt)
		' Set before the conversion so that LPblnInsertDB knows to drop the trailing check digit
		' when it stores the counter; it stays True even if the Try below fails.
		bln_CheckDigit = True
		Try
			' Only the last five digits are kept; 123456 formats to "123456", which has six
			' characters, so Substring leaves "23456" before the check digit is appended.
			strDenNo = Format(CInt(strDenNo), "00000")
			strDenNo = strDenNo.Substring(strDenNo.Length - 5)
			strDenNo &= LPstrGetCheckDigit_cydevik(strDenNo)
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.OkOnly)
			ITZ99Z.p_ITZ09C.ShowMsgBox(92, "自動採番マスタのフォーマットが正しくありません", Me.Text)
			Return String.Empty
		End Try

		' The first candidate is returned at once when no header row uses it.
		If Not LPblnIsExistDenNo(strDenNo) Then
			Return strDenNo
		End If

		' The search over other numbers runs only when the user confirms; Cancel returns an empty
		' string.
		If MsgBox("自動採番した番号は既に使用されています。採番できる番号を検索します。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
			Return String.Empty
		End If

		' The first pass scans from last+1 up to the maximum; Mod 100000 keeps each candidate to
		' five digits before the check digit.
		For lngCnt = lngDenNo + 1 To lngMax
			strDenNo = Format(lngCnt Mod 100000, "00000")
			strDenNo &= LPstrGetCheckDigit_cydevik(strDenNo)
			If Not LPblnIsExistDenNo(strDenNo) Then
				Return strDenNo
			End If
		Next

		' The second pass wraps around from the minimum up to the last issued number, clamped to
		' the maximum so it stays within the range.
		If lngDenNo > lngMax Then
			lngDenNo = lngMax
		End If
		For lngCnt = lngMin To lngDenNo
			strDenNo = Format(lngCnt Mod 100000, "00000")
			strDenNo &= LPstrGetCheckDigit_cydevik(strDenNo)
			If Not LPblnIsExistDenNo(strDenNo) Then
				Return strDenNo
			End If
		Next

		' Every number in the range is taken.
		ITZ99Z.p_ITZ09C.ShowMsgBox(91, "自動採番に失敗しました", Me.Text)
		Return String.Empty
	End Function

	''' <summary>
	''' 伝票番号が既に使用されているかどうか
	''' </summary>
	''' <param name="strDenNo">伝票番号</param>
	''' <returns>True:使用済 False:未使用</returns>
	''' <remarks></remarks>
	Private Function LPblnIsExistDenNo(ByVal strDenNo As String) As Boolean
		' Counts header rows with this chain, vendor and slip number; COUNT(*) always yields one
		' row, so Read is not checked.
		Dim strSQL As String = "SELECT COUNT(*)" & vbCrLf
		strSQL &= "FROM  ITTDNH" & vbCrLf
		strSQL = strSQL & "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & "AND   DNH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf
		Dim lngCount As Long
		With ITZ99Z.p_ITZ09D
			.OpenReader(.p_oleRdr, strSQL)
			.p_oleRdr.Read()
			lngCount = CLng(.p_oleRdr.GetValue(0))
			.p_oleRdr.Close()
		End With
		If lngCount = 0 Then
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' 明細の合計を算出する
	''' </summary>
	''' <remarks></remarks>
	Private Sub LPsubSum()
		' Sums quantity, cost amount and sales amount over the edited detail rows, skipping DBNull
		' cells; no rows give zeros.
		Dim drDNM As DataRow
		Dim decSuryo, decGenkin, decBaikin As Decimal
		For Each drDNM In drcDNMTemp
			If Not IsDBNull(drDNM("DNM_SU")) Then
				decSuryo += drDNM("DNM_SU")
			End If
			If Not IsDBNull(drDNM("DNM_GEN_GAK")) Then
				decGenkin += drDNM("DNM_GEN_GAK")
			End If
			If Not IsDBNull(drDNM("DNM_BAI_GAK")) Then
				decBaikin += drDNM("DNM_BAI_GAK")
			End If
		Next
		numSuryoSum.ValueText = decSuryo
		numGenkinSum.ValueText = decGenkin
		numBaikinSum.ValueText = decBaikin
	End Sub

	''' <summary>
	''' 伝票データを新規登録する
	''' </summary>
	''' <returns>True:成功 False:失敗</returns>
	''' <remarks></remarks>
	Private Function LPblnInsertDB() As Boolean
		' The transaction starts before the header insert, so every failure path below rolls back
		' the header as well.
		Dim intGyoNo As Integer
		ITZ99Z.p_ITZ09D.BeginTrans()
		Dim strSQL As String
		Dim intCnt As Integer
		Dim drDNM As DataRow
		strSQL = LPstrSQLDNHIns(drcDNHTemp(0))
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			Return False
		End If

		For intCnt = 0 To drcDNMTemp.Count - 1
			drDNM = drcDNMTemp(intCnt)
			' A detail row counts as entered when any of its three code columns gives something
			' other than "''"; LPstrEditSQL turns DBNull into "''" here.
			If LPstrEditSQL(drDNM("DNM_JAN_CD"), True, True, "") <> "''" Or _
			   LPstrEditSQL(drDNM("DNM_SHO_CD"), True, True, "") <> "''" Or _
			   LPstrEditSQL(drDNM("DNM_HSH_CD"), True, True, "") <> "''" Then
				' Line numbers are renumbered 1, 2, … over entered rows only, so if rows 0 and 2
				' are filled they get 1 and 2.
				intGyoNo += 1
				drDNM("DNM_GYO_NO") = intGyoNo.ToString()
				strSQL = LPstrSQLDNMIns(drcDNHTemp(0), drDNM)
				If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
					ITZ99Z.p_ITZ09D.RollbackTrans()
					Return False
				End If
			End If
		Next

		' The header was already inserted, so the rollback discards it when no detail row
		' qualified.
		If intGyoNo = 0 Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Text)
			Return False
		End If

		' For an auto-numbered slip the master counter is advanced to the number used. The
		' IsNumeric check keeps the value that is concatenated without quotes numeric.
		If blnAutoNumber Then
			If Not IsNumeric(cboDen.Text) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				Return False
			End If
			If bln_CheckDigit Then
				' Leading zeros are trimmed, then the last character, the check digit, is removed:
				' "012345" becomes "12345" and then "1234". An all-zero number becomes "01" and
				' then "0".
				Dim strNo As String = cboDen.Text.TrimStart("0"c)
				If strNo = String.Empty Then
					strNo = "01"
				End If
				strNo = Mid(strNo, 1, strNo.Length - 1)
				strSQL = "UPDATE ITMSAI SET" & vbCrLf
				strSQL = strSQL & "SAI_DEN_NO = " & strNo & vbCrLf
				strSQL = strSQL & "WHERE SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
				strSQL = strSQL & "AND   SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
				' Cleared so that a later insert without auto-numbering stores the whole number.
				bln_CheckDigit = False
			Else
				strSQL = "UPDATE ITMSAI SET" & vbCrLf
				strSQL = strSQL & "SAI_DEN_NO = " & cboDen.Text.TrimStart("0"c) & vbCrLf
				strSQL = strSQL & "WHERE SAI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
				strSQL = strSQL & "AND   SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
			End If
			If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				Return False
			End If
		End If

		ITZ99Z.p_ITZ09D.CommitTrans()
		Return True
	End Function

	''' <summary>
	''' 伝票データを更新する
	''' </summary>
	''' <returns>True:成功 False:失敗</returns>
	''' <remarks></remarks>
	Private Function LPblnUpdateDB() As Boolean
		' All statements are collected first and executed only after the checks and the
		' confirmation. Returning False before that point therefore needs no rollback.
		Dim intGyoNo As Integer
		Dim blnUpdated As Boolean
		Dim strSQL As String
		Dim clcSQL As New Collection
		Dim intCnt As Integer
		Dim drDNM As DataRow

		For intCnt = 0 To drcDNMTemp.Count - 1
			drDNM = drcDNMTemp(intCnt)
			If LPstrEditSQL(drDNM("DNM_JAN_CD"), True, True, "") <> "''" Or _
			   LPstrEditSQL(drDNM("DNM_SHO_CD"), True, True, "") <> "''" Or _
			   LPstrEditSQL(drDNM("DNM_HSH_CD"), True, True, "") <> "''" Then
				intGyoNo += 1
				drDNM("DNM_GYO_NO") = intGyoNo.ToString()
				' A row index beyond the loaded detail rows means a new row, which gets an insert.
				' A loaded row gets an update only when some column differs.
				If intCnt > drcDNM.Count - 1 Then
					strSQL = LPstrSQLDNMIns(drcDNHTemp(0), drDNM)
					clcSQL.Add(strSQL)
				Else
					strSQL = LPstrSQLDNMUpd(blnUpdated, drcDNM(intCnt), drDNM)
					If blnUpdated Then
						clcSQL.Add(strSQL)
					End If
				End If
			ElseIf intCnt <= drcDNM.Count - 1 Then
				' A loaded row that is now blank is deleted. Blank rows beyond the loaded count
				' produce no statement.
				strSQL = LPstrSQLDNMDel(drcDNM(intCnt), False)
				clcSQL.Add(strSQL)
			End If
		Next

		If intGyoNo = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票明細を最低１件入力して下さい", Text)
			Return False
		End If

		strSQL = LPstrSQLDNHUpd(blnUpdated, drcDNH(0), drcDNHTemp(0))
		' Nothing is written when no detail statement was collected and the header update reports
		' no change.
		If clcSQL.Count = 0 And Not blnUpdated Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Text)
			Return False
		End If
		clcSQL.Add(strSQL)

		' A header with a shipping date set needs user confirmation; Cancel aborts before anything
		' is executed.
		If Not IsDBNull(drcDNH(0)("DNH_SHK_DT")) AndAlso _
		   MsgBox("出荷確定済の伝票データが変更されています。" & vbCrLf & _
		          "更新すると出荷確定は解除されます。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
			Return False
		End If

		ITZ99Z.p_ITZ09D.BeginTrans()
		' VB Collection indexes start at 1.
		For intCnt = 1 To clcSQL.Count
			strSQL = CStr(clcSQL(intCnt))
			If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				Return False
			End If
		Next
		ITZ99Z.p_ITZ09D.CommitTrans()
		Return True
	End Function

	''' <summary>
	''' 伝票データを削除する
	''' </summary>
	''' <returns>True:成功 False:失敗</returns>
	''' <remarks></remarks>
	Private Function LPblnDeleteDB() As Boolean
		' The header and all of its detail rows (True selects the whole slip) are deleted in one
		' transaction.
		ITZ99Z.p_ITZ09D.BeginTrans()
		Dim strSQL As String
		strSQL = LPstrSQLDNHDel(drcDNH(0))
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			Return False
		End If
		strSQL = LPstrSQLDNMDel(drcDNH(0), True)
		If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
			ITZ99Z.p_ITZ09D.RollbackTrans()
			Return False
		End If
		ITZ99Z.p_ITZ09D.CommitTrans()
		Return True
	End Function

	''' <summary>
	''' SQL用に値を編集する
	''' </summary>
	''' <param name="objCol">値</param>
	''' <param name="blnString">文字列かどうか</param>
	''' <param name="blnReplace">NULLを置き換えるかどうか</param>
	''' <param name="txtDefault">置き換える値</param>
	''' <returns>編集後の文字列</returns>
	''' <remarks></remarks>
	Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String
		' Turns a cell into an SQL literal. DBNull becomes NULL, or with replacement a quoted
		' default for strings, "0" for numbers when the default is empty, or else the raw default.
		' Other values become strings, quoted through ReSNGL when blnString is set.
		If IsDBNull(objCol) Then
			If blnReplace Then
				If blnString Then
					Return "'" & txtDefault & "'"
				ElseIf txtDefault = String.Empty Then
					Return "0"
				Else
					Return txtDefault
				End If
			Else
				Return "NULL"
			End If
		Else
			Dim objValue As Object = CStr(objCol)
			If blnString Then
				Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(objValue)) & "'"
			Else
				Return CStr(objValue)
			End If
		End If
	End Function

	''' <summary>
	''' 更新SQL用に変更された列を編集する
	''' </summary>
	''' <param name="blnUpdated">変更があった場合True</param>
	''' <param name="strColName">列名</param>
	''' <param name="drOrigin">変更前の行</param>
	''' <param name="drUpdated">変更後の行</param>
	''' <param name="blnString">文字列かどうか</param>
	''' <param name="blnReplace">NULLを置き換えるかどうか</param>
	''' <param name="blnComma">先頭にカンマを付けるかどうか</param>
	''' <returns>編集後の文字列(変更が無い場合は空文字)</returns>
	''' <remarks></remarks>
	Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal blnComma As Boolean = True) As String
		' Returns an empty string when both values are null or both are equal. Otherwise it
		' returns a CRLF, an optional comma and "COL = literal", and sets blnUpdated. It never
		' resets the flag, so the caller initialises it.
		If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
			Return String.Empty
		ElseIf Not IsDBNull(drOrigin(strColName)) And Not IsDBNull(drUpdated(strColName)) AndAlso drOrigin(strColName) = drUpdated(strColName) Then
			Return String.Empty
		Else
			Dim strSQL As String = vbCrLf
			If blnComma Then
				strSQL &= ","
			End If
			strSQL = strSQL & strColName & " = "
			strSQL = strSQL & LPstrEditSQL(drUpdated(strColName), blnString, blnReplace, "")
			blnUpdated = True
			Return strSQL
		End If
	End Function

	''' <summary>
	''' コントロール名から表示上の行番号を取得する
	''' </summary>
	''' <param name="strName">コントロール名</param>
	''' <returns>行番号</returns>
	''' <remarks></remarks>
	Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
		Dim strIndex As String
		' Joins every digit in the control name, so "cboShoCD12" gives "12" and then 12; digits
		' anywhere in the name are joined.
		For intCnt As Integer = 0 To strName.Length - 1
			If IsNumeric(strName.Chars(intCnt)) Then
				strIndex &= CStr(strName.Chars(intCnt))
			End If
		Next
		Return CInt(Val(strIndex))
	End Function

	''' <summary>
	''' コントロール名からデータ上の行番号を取得する
	''' </summary>
	''' <param name="strName">コントロール名</param>
	''' <returns>行番号</returns>
	''' <remarks></remarks>
	Private Function LPintGetDataIndex(ByVal strName As String) As Integer
		' Maps a 1-based display row to a 0-based data index; control 3 with intStartRow 11 gives
		' 3-1+10 = 12.
		Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)
	End Function

	''' <summary>
	''' 取引先マスタを読み込む
	''' </summary>
	''' <remarks></remarks>
	Private Sub LPsubReadTRI()
		Dim strSQL As String = "SELECT TRI_TRI_NM1,TRI_TRI_NM2,TRI_TRI_NM3,TRI_TRI_KANA" & vbCrLf
		strSQL &= ",TRI_FIL_CHR1,TRI_FIL_CHR2 " & vbCrLf
		strSQL &= " FROM ITMTRI " & vbCrLf
		strSQL = strSQL & " WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND   TRI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		With ITZ99Z.p_ITZ09D
			.OpenReader(.p_oleRdr, strSQL)
			' When the vendor row is missing, the name fields keep their previous values.
			If Not .p_oleRdr.Read() Then
				.p_oleRdr.Close()
				Exit Sub
			End If
			strDNH_TRI_NM1 = .GetString(.p_oleRdr, "TRI_TRI_NM1")
			strDNH_TRI_NM2 = .GetString(.p_oleRdr, "TRI_TRI_NM2")
			strDNH_TRI_NM3 = .GetString(.p_oleRdr, "TRI_TRI_NM3")
			strDNH_TRI_KANA = .GetString(.p_oleRdr, "TRI_TRI_KANA")
			strTRI_FIL_CHA1 = .GetString(.p_oleRdr, "TRI_FIL_CHR1")
			strTRI_FIL_CHA2 = .GetString(.p_oleRdr, "TRI_FIL_CHR2")
			.p_oleRdr.Close()
		End With
	End Sub

	''' <summary>
	''' 商品マスタメンテナンス画面を呼び出す
	''' </summary>
	''' <remarks></remarks>
	Private Sub LPsubCallITE011()
		Dim ITE099 As New ITEP.ClsITE099
		' This form's function settings are dropped and the other package's configuration loaded
		' for the modal dialog, then this package's settings are reloaded afterwards.
		ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRFUNCCONF)
		ITZ99Z.p_ITZ09E.GetConfFile("ITEP")
		Dim frmITE011 As New ITEP.ClsITE011(ITZ99Z, ITE099)
		frmITE011.ShowDialog()
		frmITE011.Close()
		frmITE011.Dispose()
		ITZ99Z.p_ITZ09E.GetConfFile("ITAP")
		ITZ99Z.p_ITZ09E.GetConfFile("ITAP", c_STRFUNCCONF)

		' Each row's product code (text before ':') is saved before the combo lists are rebuilt.
		' It is then reselected with FindString, which gives -1 and clears the selection when the
		' code is gone.
		If intGamenMode <> 0 Then
			Dim strShoCD(c_INTMAXDETAIL - 1) As String
			Dim intCnt As Integer
			For intCnt = 1 To c_INTMAXDETAIL
				strShoCD(intCnt - 1) = CType(clcDetail("cboShoCD" & intCnt.ToString()), ComboBox).Text.Trim()
				If strShoCD(intCnt - 1) <> String.Empty Then
					strShoCD(intCnt - 1) = strShoCD(intCnt - 1).Split(":"c)(0)
				End If
			Next
			' With intBunruiCheck 2 the list is filtered by the header's classification code.
			If intBunruiCheck = 2 Then
				LPblnSetcboShoCD(CStr(drcDNHTemp(0)("DNH_BUN_CD")))
			Else
				LPblnSetcboShoCD("")
			End If
			For intCnt = 1 To c_INTMAXDETAIL
				CType(clcDetail("cboShoCD" & intCnt.ToString()), ComboBox).SelectedIndex = CType(clcDetail("cboShoCD" & intCnt.ToString()), ComboBox).FindString(strShoCD(intCnt - 1))
			Next
		End If
	End Sub

	''' <summary>
	''' 伝票を印刷する
	''' </summary>
	''' <remarks></remarks>
	Private Sub LPsubPrint()
		Dim dsDenpyo As DataSet
		If LPblnCreateDSDenpyo(dsDenpyo) Then
			' The toolbar is disabled during printing. Finally re-enables it even on the early
			' Exit Sub.
			ctlToolBar.Enabled = False
			Dim frmITA051 As ClsITA051 = Nothing
			Try
				frmITA051 = New ClsITA051(ITZ99Z, ITA099)
				frmITA051.dsTemp = dsDenpyo
				If Not frmITA051.PrintReport() Then
					Exit Sub
				End If
				' The slip update runs only after PrintReport succeeds. Exceptions are logged
				' rather than shown.
				print_denUpdate()
			Catch ex As Exception
				ITZ99Z.WriteLog(New String() {Text, "LPsubPrint", ex.Message})
			Finally
				If frmITA051 IsNot Nothing Then
					frmITA051.Dispose()
				End If
				ctlToolBar.Enabled = True
			End Try
		End If
	End Sub
End Class

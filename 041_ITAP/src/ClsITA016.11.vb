' Validates and completes the header rows of ITTDNH and their detail rows of ITTDNM in a DataSet.
' A first pass checks each header's codes, dates and detail count against configuration and master
' data. It fills blank codes and names from defaults or master lookups, and copies the header key
' onto each detail row. A second pass flags keys that are duplicated inside the DataSet or already
' stored in the ITTDNH database table. A third pass hands each header whose own flag and detail
' flags are all zero, with its details, to LPblnOKds; any failed check sets DEL_F to 999 and makes
' the function return False.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Math

Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITYP.ClsITY99Z
Imports ITOP.ClsITO001
Imports ITOP.ClsITO003


Partial Public Class ClsITA016

#Region "入庫処理"

	''' <summary>
	''' Returns True only if no header or detail was flagged. Rows are changed in place, so callers
	''' see the flags, normalized dates and filled defaults even when the result is False.
	''' </summary>
	Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

		Dim drDNH As DataRow
		Dim drDNM() As DataRow
		Dim strBuf As String
		Dim lngCNT As Long
		Dim strDATE As String
		Dim blnOK As Boolean
		Dim intOK As Boolean
		Dim i As Integer
		Dim drSHO() As DataRow
		Dim objTRI() As Object
		Dim intMaxRows As Integer
		Dim strSHOSHO_CD As String
		Dim blnWSHENKAN As Boolean
		'最大行数取得(オプションマスタより)
		With ITZ99Z.p_ITZ09E
            ' If the MAXROWS option is not found, intMaxRows stays 0, and every header with one or
            ' more details then fails the row-count check below.
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drSHO) Then
                intMaxRows = CInt(Val(drSHO(0)("VALUE")))
            End If
			'商品キー取得(システムマスタより)
            If .GetConfInfo("ITMSHO", "UNIQUE", .p_dsSysConf.Tables(0), drSHO) Then
                ' The value is used as a column-name suffix: "DNM_" & value picks the detail key
                ' column and "SHO_" & value the product master column, so a value of JAN_CD would
                ' mean DNM_JAN_CD and SHO_JAN_CD.
                strSHOSHO_CD = drSHO(0)("VALUE")
            End If
			'和暦変換機能使用(システムマスタより)
            If .GetConfInfo("WSHENKAN", .p_dsSysConf.Tables(0), drSHO) Then
                ' Chooses how valid dates are stored: converted by GetSeireki with the calendar
                ' configuration, or just reformatted to yyyyMMdd.
                blnWSHENKAN = CBool(drSHO(0)("VALUE"))
            Else
                blnWSHENKAN = False
            End If
		End With
		blnOK = True
		'ヘッダー、明細のチェック
		strBuf = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
		strBuf = strBuf & "FROM  ITMTRI" & vbCrLf
		' Lists the active partner codes for the current chain code; single quotes are doubled so
		' the value stays a literal.
		strBuf = strBuf & "WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strBuf = strBuf & "AND   TRI_DEL_F = 0" & vbCrLf

		'取引先 ＣＨＥＣＫ用
        With ITZ99Z.p_ITZ09D
            ' Slot 0 is a filler so that codes start at index 1, which is where the matching loop
            ' below begins; i starts at 0 here.
            ReDim objTRI(0)
            objTRI(0) = New Object
            If .OpenReader(.p_oleRdr, strBuf) Then
                While .p_oleRdr.Read = True
                    i = i + 1
                    ReDim Preserve objTRI(i)
                    objTRI(i) = New Object
                    objTRI(i) = .GetString(.p_oleRdr, 0)
                End While
            End If
            .p_oleRdr.Close()
        End With

		'DNH
		For Each drDNH In ds.Tables("ITTDNH").Rows
			' Resets the flag so that only this run's checks can mark the header.
			drDNH("DNH_DEL_F") = 0

			' Matches details to the header on the seven key columns using the raw header values,
			' before defaults and date conversion change them.
			strBuf = "      DNM_SYA_CD = " & LPstrEditSQL(drDNH("DNH_SYA_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_BST_CD = " & LPstrEditSQL(drDNH("DNH_BST_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_GRP_CD = " & LPstrEditSQL(drDNH("DNH_GRP_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_MSE_CD = " & LPstrEditSQL(drDNH("DNH_MSE_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_TRI_CD = " & LPstrEditSQL(drDNH("DNH_TRI_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_NOU_DT = " & LPstrEditSQL(drDNH("DNH_NOU_DT"), False, False, "")
			strBuf = strBuf & " AND DNM_DEN_NO = " & LPstrEditSQL(drDNH("DNH_DEN_NO"), True, False, "")
			drDNM = ds.Tables("ITTDNM").Select(strBuf, "DNM_GYO_NO")
			'取引先 check
			If Trim(drDNH("DNH_TRI_CD") & String.Empty) <> String.Empty Then
				' The header is assumed unknown until its partner code is found in the list. A
				' blank code skips this check and is filled from p_strVenderCD further down.
				drDNH("DNH_DEL_F") = 999
				For i = 1 To UBound(objTRI)
					If drDNH("DNH_TRI_CD") = objTRI(i) Then
						drDNH("DNH_DEL_F") = 0
						Exit For
					End If
				Next
				If drDNH("DNH_DEL_F") = 999 Then
					blnOK = False
				End If
			End If

			'明細check
			If drDNM.GetLength(0) = 0 Then
				drDNH("DNH_DEL_F") = 999
				blnOK = False
			End If
			If drDNM.GetLength(0) > intMaxRows Then
				drDNH("DNH_DEL_F") = 999
				blnOK = False
			End If

			'車種 check
			If Trim(drDNH("DNH_SYA_CD") & String.Empty) <> String.Empty Then
				' A non-blank SYA code must equal the current chain code; a blank one is filled
				' later.
				If drDNH("DNH_SYA_CD") <> ITZ99Z.p_strChainCD Then
					drDNH("DNH_DEL_F") = 999
					blnOK = False
				End If
			End If

			'課 check
			If Trim(drDNH("DNH_MSE_CD") & String.Empty) = String.Empty Then
				drDNH("DNH_DEL_F") = 999
				blnOK = False
			End If

			'伝票NO check
			If Trim(drDNH("DNH_DEN_NO") & String.Empty) = String.Empty Then
				drDNH("DNH_DEL_F") = 999
				blnOK = False
			End If

			'納入日 check
			If IsDBNull(drDNH("DNH_NOU_DT")) Then
				drDNH("DNH_DEL_F") = 999
				blnOK = False
			Else
				' The value is zero-padded to six digits (50401 becomes "050401"), passed through
				' EditDateSrash, and the result is tested with IsDate. The converted value
				' replaces the column only when the test passes.
				strDATE = ITZ99Z.p_ITZ09B.EditDateSrash(Format(drDNH("DNH_NOU_DT"), "000000"))
				If IsDate(strDATE) = False Then
					drDNH("DNH_DEL_F") = 999
					blnOK = False
				ElseIf blnWSHENKAN Then
					strDATE = ITZ99Z.p_ITZ09B.GetSeireki(drDNH("DNH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					drDNH("DNH_NOU_DT") = strDATE
				Else
					strDATE = Format(CDate(strDATE), "yyyyMMdd")
					drDNH("DNH_NOU_DT") = strDATE
				End If
			End If

			'発生日 check
			If IsDBNull(drDNH("DNH_HAT_DT")) Then
				' A missing HAT_DT is not an error: it becomes today's date in yyyyMMdd form.
				strDATE = Format(Date.Today, "yyyyMMdd")
				drDNH("DNH_HAT_DT") = strDATE
			Else
				strDATE = ITZ99Z.p_ITZ09B.EditDateSrash(Format(drDNH("DNH_HAT_DT"), "000000"))
				If IsDate(strDATE) = False Then
					drDNH("DNH_DEL_F") = 999
					blnOK = False
				ElseIf blnWSHENKAN Then
					strDATE = ITZ99Z.p_ITZ09B.GetSeireki(drDNH("DNH_HAT_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					drDNH("DNH_HAT_DT") = strDATE
				Else
					strDATE = Format(CDate(strDATE), "yyyyMMdd")
					drDNH("DNH_HAT_DT") = strDATE
				End If
			End If

			'車種
			If Trim(drDNH("DNH_SYA_CD") & String.Empty) = String.Empty Then
				' Defaults are applied only after the checks above, so blank codes pass those
				' checks. SYA is filled first so that BST can copy the filled value just below.
				drDNH("DNH_SYA_CD") = ITZ99Z.p_strChainCD
			End If

			'取引先
			If Trim(drDNH("DNH_TRI_CD") & String.Empty) = String.Empty Then
				drDNH("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
			End If

			'場所
			If Trim(drDNH("DNH_BST_CD") & String.Empty) = String.Empty Then
				drDNH("DNH_BST_CD") = drDNH("DNH_SYA_CD")
			End If

			'課
			If Trim(drDNH("DNH_GRP_CD") & String.Empty) = String.Empty Then
				drDNH("DNH_GRP_CD") = drDNH("DNH_MSE_CD")
			End If

			'車種名
			If Trim(drDNH("DNH_SYA_NM") & String.Empty) = String.Empty Then
				' Both the SYA name and the BST name are read from BST_BST_NM; BST_DATA_KBN '0' or
				' '1' selects which master row is used. GetTblVal takes the connection, table,
				' column and then the conditions.
				drDNH("DNH_SYA_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", _
				 "BST_DATA_KBN='0'", "BST_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", _
				 "BST_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'")
			End If

			'場所名
			If Trim(drDNH("DNH_BST_NM") & String.Empty) = String.Empty Then
				drDNH("DNH_BST_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", _
				 "BST_DATA_KBN='1'", "BST_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", _
				 "BST_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'", _
				 "BST_BST_CD='" & Replace(drDNH("DNH_BST_CD") & "", "'", "''") & "'")
			End If

			'課名
			If Trim(drDNH("DNH_GRP_NM") & String.Empty) = String.Empty Then
				drDNH("DNH_GRP_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", _
				 "MSE_DATA_KBN='0'", "MSE_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", _
				 "MSE_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'", _
				 "MSE_GRP_CD='" & Replace(drDNH("DNH_GRP_CD") & "", "'", "''") & "'")
			End If

			'係
			If Trim(drDNH("DNH_MSE_NM") & String.Empty) = String.Empty Then
				drDNH("DNH_MSE_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMMSE", "MSE_MSE_NM", _
				 "MSE_DATA_KBN='1'", "MSE_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", _
				 "MSE_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'", _
				 "MSE_GRP_CD='" & Replace(drDNH("DNH_GRP_CD") & "", "'", "''") & "'", _
				 "MSE_MSE_CD='" & Replace(drDNH("DNH_MSE_CD") & "", "'", "''") & "'")
			End If

			'取引先名
			If Trim(drDNH("DNH_TRI_NM1") & String.Empty) = String.Empty And _
			   Trim(drDNH("DNH_TRI_NM2") & String.Empty) = String.Empty And _
			   Trim(drDNH("DNH_TRI_NM3") & String.Empty) = String.Empty Then
				' The three partner-name columns are refetched together only when all three are
				' blank, so one filled name keeps the others as given.
				drDNH("DNH_TRI_NM1") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM1", _
				 "TRI_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", "TRI_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'")
				drDNH("DNH_TRI_NM2") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM2", _
				 "TRI_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", "TRI_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'")
				drDNH("DNH_TRI_NM3") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMTRI", "TRI_TRI_NM3", _
				 "TRI_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", "TRI_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'")
			End If
			For i = 0 To drDNM.GetUpperBound(0)
				drDNM(i)("DNM_DEL_F") = 0
				'check
				If Trim(drDNM(i)("DNM_GYO_NO") & String.Empty) = String.Empty Then
					drDNM(i)("DNM_DEL_F") = 999
					blnOK = False
				End If
				If Trim(drDNM(i)("DNM_JAN_CD") & String.Empty) = String.Empty And _
				   Trim(drDNM(i)("DNM_SHO_CD") & String.Empty) = String.Empty And _
				   Trim(drDNM(i)("DNM_HSH_CD") & String.Empty) = String.Empty Then
					drDNM(i)("DNM_DEL_F") = 999
					blnOK = False
				End If
				' The configured key column must be filled even when another product code is
				' present.
				If Trim(drDNM(i)("DNM_" & strSHOSHO_CD) & String.Empty) = String.Empty Then
					drDNM(i)("DNM_DEL_F") = 999
					blnOK = False
				End If
				' Copies the final header key onto each detail. Without this, the later Select
				' calls on normalized header values would not find details whose key was blank or
				' held an unconverted date.
				drDNM(i)("DNM_SYA_CD") = drDNH("DNH_SYA_CD")
				drDNM(i)("DNM_BST_CD") = drDNH("DNH_BST_CD")
				drDNM(i)("DNM_GRP_CD") = drDNH("DNH_GRP_CD")
				drDNM(i)("DNM_MSE_CD") = drDNH("DNH_MSE_CD")
				drDNM(i)("DNM_TRI_CD") = drDNH("DNH_TRI_CD")
				drDNM(i)("DNM_NOU_DT") = drDNH("DNH_NOU_DT")
				drDNM(i)("DNM_DEN_NO") = drDNH("DNH_DEN_NO")
				' Pads or cuts the line number to two characters: "3" becomes "03", and "123"
				' becomes "23".
				drDNM(i)("DNM_GYO_NO") = Right("00" & drDNM(i)("DNM_GYO_NO"), 2)

				'商品名
				If Trim(drDNM(i)("DNM_SHO_NM") & String.Empty) = String.Empty Then
					' The product name lookup uses the configured key column on both the detail
					' and the master.
					drDNM(i)("DNM_SHO_NM") = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", _
					 "SHO_SYA_CD='" & Replace(drDNH("DNH_SYA_CD") & "", "'", "''") & "'", _
					  "SHO_TRI_CD='" & Replace(drDNH("DNH_TRI_CD") & "", "'", "''") & "'", _
					  "SHO_" & strSHOSHO_CD & "='" & Replace(drDNM(i)("DNM_" & strSHOSHO_CD) & "", "'", "''") & "'")
				End If
			Next
		Next
		' Runs after every header is normalized, so the duplicate checks compare final values.
		For Each drDNH In ds.Tables("ITTDNH").Rows
			'DNH データが存在するかを調べる
			strBuf = "DNM_ADD_KBN = '" & drDNH("DNH_ADD_KBN") & "'"
			drDNM = ds.Tables("ITTDNM").Select(strBuf, "DNM_GYO_NO")

			strBuf = "      DNH_SYA_CD = " & LPstrEditSQL(drDNH("DNH_SYA_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_BST_CD = " & LPstrEditSQL(drDNH("DNH_BST_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_GRP_CD = " & LPstrEditSQL(drDNH("DNH_GRP_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_MSE_CD = " & LPstrEditSQL(drDNH("DNH_MSE_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_TRI_CD = " & LPstrEditSQL(drDNH("DNH_TRI_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_NOU_DT = " & LPstrEditSQL(drDNH("DNH_NOU_DT"), False, False, "")
			strBuf = strBuf & " AND DNH_DEN_NO = " & LPstrEditSQL(drDNH("DNH_DEN_NO"), True, False, "")

			' The count must exceed 1 because the header matches its own filter.
			If ds.Tables("ITTDNH").Select(strBuf).GetLength(0) > 1 Then

				drDNH("DNH_DEL_F") = 999
				blnOK = False
			End If


			strBuf = "      DNH_SYA_CD = " & LPstrEditSQL(drDNH("DNH_SYA_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_BST_CD = " & LPstrEditSQL(drDNH("DNH_BST_CD"), True, False, "")
			' The database check compares only the rightmost 3 characters of GRP and MSE and the
			' rightmost 7 of DEN_NO; "000012345" is compared as "0012345".
			strBuf = strBuf & " AND DNH_GRP_CD = " & LPstrEditSQL(Right(drDNH("DNH_GRP_CD"), 3), True, False, "")
			strBuf = strBuf & " AND DNH_MSE_CD = " & LPstrEditSQL(Right(drDNH("DNH_MSE_CD"), 3), True, False, "")
			strBuf = strBuf & " AND DNH_TRI_CD = " & LPstrEditSQL(drDNH("DNH_TRI_CD"), True, False, "")
			strBuf = strBuf & " AND DNH_NOU_DT = " & LPstrEditSQL(drDNH("DNH_NOU_DT"), False, False, "")
			strBuf = strBuf & " AND DNH_DEN_NO = " & LPstrEditSQL(Right(drDNH("DNH_DEN_NO"), 7), True, False, "")
			'SELECT SQL文生成
			strBuf = "SELECT COUNT(*) FROM ITTDNH WHERE" & strBuf
			With ITZ99Z.p_ITZ09D
				.OpenReader(.p_oleRdr, strBuf)
				.p_oleRdr.Read()
				lngCNT = .p_oleRdr(0)
				.p_oleRdr.Close()
				' Any stored header with the same key rejects the incoming one.
				If lngCNT > 0 Then
					drDNH("DNH_DEL_F") = 999
					blnOK = False
				End If
			End With
			For i = 0 To drDNM.GetUpperBound(0)
				strBuf = "      DNM_SYA_CD = " & LPstrEditSQL(drDNM(i)("DNM_SYA_CD"), True, False, "")
				strBuf = strBuf & " AND DNM_BST_CD = " & LPstrEditSQL(drDNM(i)("DNM_BST_CD"), True, False, "")
				strBuf = strBuf & " AND DNM_GRP_CD = " & LPstrEditSQL(drDNM(i)("DNM_GRP_CD"), True, False, "")
				strBuf = strBuf & " AND DNM_MSE_CD = " & LPstrEditSQL(drDNM(i)("DNM_MSE_CD"), True, False, "")
				strBuf = strBuf & " AND DNM_TRI_CD = " & LPstrEditSQL(drDNM(i)("DNM_TRI_CD"), True, False, "")
				strBuf = strBuf & " AND DNM_NOU_DT = " & LPstrEditSQL(drDNM(i)("DNM_NOU_DT"), False, False, "")
				strBuf = strBuf & " AND DNM_DEN_NO = " & LPstrEditSQL(drDNM(i)("DNM_DEN_NO"), True, False, "")
				strBuf = strBuf & " AND DNM_GYO_NO = " & LPstrEditSQL(drDNM(i)("DNM_GYO_NO"), True, False, "")

				' As with headers, a count above 1 means another detail in the DataSet has the
				' same key and line number.
				If ds.Tables("ITTDNM").Select(strBuf).GetLength(0) > 1 Then

					drDNM(i)("DNM_DEL_F") = 999
					blnOK = False
				End If

			Next
		Next
		'OKってる?
		For Each drDNH In ds.Tables("ITTDNH").Rows
			intOK = True
			If drDNH("DNH_DEL_F") <> 0 Then
				intOK = False
			End If
			strBuf = "      DNM_SYA_CD = " & LPstrEditSQL(drDNH("DNH_SYA_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_BST_CD = " & LPstrEditSQL(drDNH("DNH_BST_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_GRP_CD = " & LPstrEditSQL(drDNH("DNH_GRP_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_MSE_CD = " & LPstrEditSQL(drDNH("DNH_MSE_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_TRI_CD = " & LPstrEditSQL(drDNH("DNH_TRI_CD"), True, False, "")
			strBuf = strBuf & " AND DNM_NOU_DT = " & LPstrEditSQL(drDNH("DNH_NOU_DT"), False, False, "")
			strBuf = strBuf & " AND DNM_DEN_NO = " & LPstrEditSQL(drDNH("DNH_DEN_NO"), True, False, "")
			' Re-selects the details by the normalized key, which now matches because the key was
			' copied onto them in the first pass.
			drDNM = ds.Tables("ITTDNM").Select(strBuf, "DNM_GYO_NO")
			For i = 0 To drDNM.GetLength(0) - 1
				If drDNM(i)("DNM_DEL_F") <> 0 Then
					intOK = False
				End If
			Next
			If intOK = True Then
				' Each header that passes is handed over even when other headers failed and blnOK
				' is False; the return value of LPblnOKds is not used.
				LPblnOKds(ds, drDNH, drDNM)
			End If
		Next
		' Reports whether every check in all passes succeeded.
		LPblnCheck = blnOK
	End Function

#End Region
End Class

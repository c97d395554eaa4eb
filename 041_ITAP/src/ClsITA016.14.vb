' Validates and normalizes a DataSet of header rows (ITTSHH) and their child rows (ITTSHM, ITTSHT)
' before registration, marking each rejected row with a delete flag of 999. It first loads the
' active codes from ITMTRI for the current chain code. A first pass then checks each header's
' codes and start/end periods, rewrites the periods, fills blank codes and copies the header key
' onto its children. A second pass flags duplicate keys inside the DataSet and, when a valid key
' already exists in the database, deletes the stored rows in one transaction. A final pass hands
' each fully valid header and its children to LPblnOKds_Shiharai.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA016

    '---------------------------------------------------------------------------------
    '   ŠÖ”–­(>>) : Ž¾×“o˜^‚Ìˆê”Ô®‚Ì—L•s—L[’õ]
    '
    '   ˆø”(>>) : Žæ‚èo‚µDataSet
    '           : IN
    '
    '   –ß‚è’l    :  ƒŠƒ^[ƒ“’l‚Ísuccess‚Ìê‡‚É@True
    '
    '   Ö”à–¾(>>) : Ž¾×“o˜^‚Ì—L•s—L[‚ðŠm”F‚·‚é.
    '
    '---------------------------------------------------------------------------------
	Private Function LPblnCheck_Shiharai(ByRef ds As DataSet) As Boolean
		' LPblnRtn collects the overall result across all three passes, while LPblnRtnL is reset
		' for each header in the final pass and only decides whether that header is handed on.
		Dim LPblnRtn As Boolean			'Œ³”‚Ì–³‚¢Ž¾×“o˜^Žž‚ÌˆêŽž”Û”»
		Dim LPblnRtnL As Boolean		'ƒ‰ƒCƒ“•Ê‚ÌŒ³”‚Ì–³‚¢Ž¾×“o˜^Žž‚ÌˆêŽž”Û”»
		Dim LPstrDate As String			'’†ŠÔ‚Ç‚èƒ`ƒFƒbƒN—p‚ÌŒë‘Î”
		Dim LPdr As DataRow				'ˆ—‘ÎÛ‚ÌDataRow
		Dim LPdrs As DataRow()			'ˆ—‘ÎÛ‚ÌDataRs
		' Counts the rows read from ITMTRI first, then serves as the index for every later loop.
		Dim intCnt As Integer			'ƒ‹[ƒv—p	
		Dim SEL_ITM_Shiharai As String	'Œˆ‡î•ñŠi”[—p(’Pˆê)
		Dim SEL_ITM_ER As String
		Dim SEL_MSE_Shiharai As String	'Œˆ‡î•ñŠi”[—p(•¡”)
		Dim drsTyosei As DataRow()		'‚¢‚åFItems
		Dim lLink As Integer			'Œˆ‡î•ñÈ—ª` ƒŠƒ“ƒN	 ‚¢‚åFItems
		Dim intmaxdmy As Integer
		Dim strUnique As String
		Dim lngCntL As Long
		Dim blnWSHENKAN As Boolean
		Dim _ClsReg As ITZP.ClsITZ09E
		'################
		'ÄÞRÌÞÝ¯ÊÞÝ’è
		LPblnCheck_Shiharai = True
		' Both flags start True and are only ever set to False afterwards, so a single rejected
		' row anywhere makes the function return False.
		LPblnRtn = True
		LPblnRtnL = True

		'**************************************************
		' ÀÚ°À…Ù×°ÆÞÊÞÝ’è‚©‚çÕ¼Þ®Ý‚Ìÿ±(Œ³”)‚Ì‘¶ÝÁª¯Ä
		'**************************************************
		_ClsReg = ITZ99Z.p_ITZ09E
		'ÊÞÝ‚Ì•¶Žš—ñ’·‚Ìæ“¾
		'Ž¾×•s—L
		If _ClsReg.GetConfInfo("OPTION", "MAXROWS", _
			_ClsReg.p_dsSubConf.Tables(0), drsTyosei) = True Then
			' Val yields 0 for text that does not start with a number, so a malformed MAXROWS
			' value becomes 0 instead of raising an error.
			lLink = CInt(Val(drsTyosei(0).Item("VALUE")))
		End If
		'Œˆ‡î•ñˆê——‚Ì[’¼]’†‚Ì[ƒ}ƒ‹]’¼
		If _ClsReg.GetConfInfo("ITMSHO", "UNIQUE", _
			_ClsReg.p_dsSysConf.Tables(0), drsTyosei) = True Then
			strUnique = CType(drsTyosei(0).Item("VALUE"), String)
		End If
		If _ClsReg.GetConfInfo("WSHENKAN", _
			_ClsReg.p_dsSysConf.Tables(0), drsTyosei) = True Then
			' Chooses how periods are converted in the first pass; when the setting cannot be
			' read, the Format/CDate branch is used.
			blnWSHENKAN = CType(drsTyosei(0).Item("VALUE"), Boolean)
		Else
			blnWSHENKAN = False
		End If
		' Later period conversion reads ITZ99Z.p_ITZ09E directly, so clearing this local reference
		' does not affect it.
		_ClsReg = Nothing

		'Œ³”‚Ì–³‚¢Ž¾×“o˜^Žž‚ÌˆêŽž”Û”»
		SEL_ITM_Shiharai = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf & _
				"FROM  ITMTRI" & vbCrLf & _
				"WHERE TRI_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf & _
				"AND   TRI_DEL_F = 0" & vbCrLf

		'ÃÞ°À Å°¿°Ý“Ç‚Ýž°R°ÄÞÝ
		Dim TriCd(0) As Object

		' Slot 0 is a placeholder and codes are stored from index 1 up, which is why the lookup
		' loop below starts at 1; for example, three rows read leave codes in TriCd(1) to TriCd(3)
		' and UBound = 3.
		TriCd(0) = New Object()

		With ITZ99Z.p_ITZ09D
			If .OpenReader(.p_oleRdr, SEL_ITM_Shiharai) = True Then
				While .p_oleRdr.Read()
					intCnt = intCnt + 1
					ReDim Preserve TriCd(intCnt)
					TriCd(intCnt) = New Object()
					TriCd(intCnt) = .GetString(.p_oleRdr, 0)
				End While
			End If
			.p_oleRdr.Close()
		End With

		For Each LPdr In ds.Tables("ITTSHH").Rows
			' Each header starts as valid (0); any of the checks below can raise it to 999, and
			' none of them sets it back.
			LPdr("SHH_DEL_F") = 0
			SEL_ITM_Shiharai = "      SHM_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
			SEL_MSE_Shiharai = "      SHT_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
			' Children are matched on the header key as it stands before the blank-code defaults
			' and period conversion below; the rewritten key is then copied onto them so the later
			' passes can still find them by the new values.
			drsTyosei = ds.Tables("ITTSHM").Select(SEL_ITM_Shiharai, "SHM_DEN_NO")
			LPdrs = ds.Tables("ITTSHT").Select(SEL_MSE_Shiharai)
			' A non-blank code must be one of those loaded from ITMTRI; a blank code skips this
			' check and receives the vendor code further down.
			If Trim(LPdr("SHH_TRI_CD") & String.Empty) <> String.Empty Then
				LPdr("SHH_DEL_F") = 999			'‘¶Ý‚µ‚È‚¢
				intmaxdmy = UBound(TriCd)
				intCnt = 1
				While intCnt <= intmaxdmy
					If LPdr("SHH_TRI_CD") = TriCd(intCnt) Then
						LPdr("SHH_DEL_F") = 0		'‘¶Ý‚Å‚«‚é
						Exit While
					End If
					intCnt = intCnt + 1
				End While
				If LPdr("SHH_DEL_F") = 999 Then
					LPblnRtn = False
				End If
			End If
			' A header with no ITTSHM rows under its key is rejected.
			If drsTyosei.GetLength(0) = 0 Then
				LPdr("SHH_DEL_F") = 999
				LPblnRtn = False
			End If
			If Trim(LPdr("SHH_SYA_CD") & String.Empty) <> String.Empty Then
				' A non-blank company code must equal the current chain code; a blank one is
				' filled with it further down.
				If LPdr("SHH_SYA_CD") <> ITZ99Z.p_strChainCD Then
					LPdr("SHH_DEL_F") = 999
					LPblnRtn = False
				End If
			End If

			If IsDBNull(LPdr("SHH_KIKAN_ST")) = True Then
				LPdr("SHH_DEL_F") = 999
				LPblnRtn = False
			Else
				' The period is padded to six digits with Format, and the text returned by
				' EditDateSrash must parse as a date; otherwise the header is rejected and the
				' period is left unchanged.
				LPstrDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(LPdr("SHH_KIKAN_ST"), "000000"))
				If Not IsDate(LPstrDate) Then
					LPdr("SHH_DEL_F") = 999
					LPblnRtn = False
				Else
					' When WSHENKAN is set, GetSeireki converts the raw stored value using the
					' p_dsiTeranConf table; otherwise the parsed date is written back as an
					' eight-digit yyyyMMdd string.
					If blnWSHENKAN = True Then
						LPstrDate = ITZ99Z.p_ITZ09B.GetSeireki(CStr(LPdr("SHH_KIKAN_ST")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
						LPdr("SHH_KIKAN_ST") = LPstrDate
					Else
						LPstrDate = Format(CDate(LPstrDate), "yyyyMMdd")
						LPdr("SHH_KIKAN_ST") = LPstrDate
					End If
				End If
			End If

			If IsDBNull(LPdr("SHH_KIKAN_ED")) = True Then
				LPdr("SHH_DEL_F") = 999
				LPblnRtn = False
			Else
				LPstrDate = ITZ99Z.p_ITZ09B.EditDateSrash(Format(LPdr("SHH_KIKAN_ED"), "000000"))
				If Not IsDate(LPstrDate) Then
					LPdr("SHH_DEL_F") = 999
					LPblnRtn = False
				Else
					If blnWSHENKAN = True Then
						LPstrDate = ITZ99Z.p_ITZ09B.GetSeireki(CStr(LPdr("SHH_KIKAN_ED")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
						LPdr("SHH_KIKAN_ED") = LPstrDate
					Else
						LPstrDate = Format(CDate(LPstrDate), "yyyyMMdd")
						LPdr("SHH_KIKAN_ED") = LPstrDate
					End If
				End If
			End If
			' Defaults are applied only after the checks, so a blank code is never rejected by
			' them but still yields a complete key for the children.
			If Trim(LPdr("SHH_SYA_CD") & String.Empty) = String.Empty Then
				LPdr("SHH_SYA_CD") = ITZ99Z.p_strChainCD
			End If
			If Trim(LPdr("SHH_TRI_CD") & String.Empty) = String.Empty Then
				LPdr("SHH_TRI_CD") = ITZ99Z.p_strVenderCD
			End If

			For intCnt = 0 To drsTyosei.GetUpperBound(0)
				drsTyosei(intCnt)("SHM_DEL_F") = 0
				If Trim(drsTyosei(intCnt)("SHM_DEN_NO") & String.Empty) = String.Empty Then
					drsTyosei(intCnt)("SHM_DEL_F") = 999
					LPblnRtn = False
				End If
				If Trim(drsTyosei(intCnt)("SHM_MSE_CD") & String.Empty) = String.Empty Then
					drsTyosei(intCnt)("SHM_DEL_F") = 999
					LPblnRtn = False
				End If
				' A KEN_DT of eight zeros is replaced with the header's converted end period.
				If drsTyosei(intCnt)("SHM_KEN_DT") = "00000000" Then
					drsTyosei(intCnt)("SHM_KEN_DT") = LPdr("SHH_KIKAN_ED")
				End If
				drsTyosei(intCnt)("SHM_SYA_CD") = LPdr("SHH_SYA_CD")
				drsTyosei(intCnt)("SHM_TRI_CD") = LPdr("SHH_TRI_CD")
				drsTyosei(intCnt)("SHM_KIKAN_ST") = LPdr("SHH_KIKAN_ST")
				drsTyosei(intCnt)("SHM_KIKAN_ED") = LPdr("SHH_KIKAN_ED")
			Next intCnt

			' ITTSHT rows are not validated in this pass; they are only reset to 0 and given the
			' header's rewritten key.
			For intCnt = 0 To LPdrs.GetUpperBound(0)
				LPdrs(intCnt)("SHT_DEL_F") = 0
				LPdrs(intCnt)("SHT_SYA_CD") = LPdr("SHH_SYA_CD")
				LPdrs(intCnt)("SHT_TRI_CD") = LPdr("SHH_TRI_CD")
				LPdrs(intCnt)("SHT_KIKAN_ST") = LPdr("SHH_KIKAN_ST")
				LPdrs(intCnt)("SHT_KIKAN_ED") = LPdr("SHH_KIKAN_ED")
			Next intCnt
		Next LPdr

		For Each LPdr In ds.Tables("ITTSHH").Rows
			' In this pass drsTyosei holds the ITTSHM rows that share the header's SHH_ADD_KBN,
			' not the key-matched rows from the first pass.
			SEL_ITM_Shiharai = "SHM_ADD_KBN = '" & LPdr("SHH_ADD_KBN") & "'"
			drsTyosei = ds.Tables("ITTSHM").Select(SEL_ITM_Shiharai, "SHM_DEN_NO")
			SEL_ITM_Shiharai = "      SHH_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHH_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHH_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHH_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
			'“¯ˆêƒL[‚ÌˆêŽž”Û”»SELECT‚ðŽÀ{
			If ds.Tables("ITTSHH").Select(SEL_ITM_Shiharai).GetLength(0) > 1 Then
				LPdr("SHH_DEL_F") = 999		'ˆÙíŒŸo
				LPblnRtn = False
			End If
			SEL_ITM_Shiharai = "SELECT COUNT(*) FROM ITTSHH" & " WHERE" & SEL_ITM_Shiharai
			lngCntL = 0
			' The database count runs only when both periods are all digits; otherwise lngCntL
			' stays 0 and nothing is deleted. For example, a period still DBNull gives an empty
			' string and fails LPblnIsDigits.
			If LPblnIsDigits(LPdr("SHH_KIKAN_ST")) And LPblnIsDigits(LPdr("SHH_KIKAN_ED")) Then
				With CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D
					.OpenReader(.p_oleRdr, SEL_ITM_Shiharai)
					.p_oleRdr.Read()
					lngCntL = CLng(.p_oleRdr.Item(0))
					.p_oleRdr.Close()
				End With
			End If
			'Ý‚¦‚½ƒL[‚ªÄÞ°À‚É‘¶Ý‚·‚éê‡A‰Æ‚
			If lngCntL > 0 AndAlso LPdr("SHH_DEL_F") = 0 Then
				SEL_ITM_Shiharai = "      SHH_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
				SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHH_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
				SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHH_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
				SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHH_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
				SEL_ITM_ER = "      SHM_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
				SEL_ITM_ER = SEL_ITM_ER & " AND SHM_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
				SEL_ITM_ER = SEL_ITM_ER & " AND SHM_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
				SEL_ITM_ER = SEL_ITM_ER & " AND SHM_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
				SEL_MSE_Shiharai = "      SHT_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
				SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
				SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
				SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)

				'Ž¾×“o˜^‚Ì“Á’è[·]ˆÙíÃÞ°ÀŽû“¾
				Try
					' The header and both child-table deletes run in one transaction; on any
					' exception it is rolled back and the function returns False immediately,
					' skipping the remaining headers and the final pass.
					CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.BeginTrans()
					SEL_ITM_Shiharai = "DELETE FROM ITTSHH" & " WHERE" & SEL_ITM_Shiharai
					CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(SEL_ITM_Shiharai)
					SEL_ITM_ER = "DELETE FROM ITTSHM" & " WHERE" & SEL_ITM_ER
					CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(SEL_ITM_ER)
					SEL_MSE_Shiharai = "DELETE FROM ITTSHT" & " WHERE" & SEL_MSE_Shiharai
					CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.Execute(SEL_MSE_Shiharai)
					CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.CommitTrans()
				Catch oExcept As Exception
					CType(ITO99Z, ITZP.ClsITZ99Z).p_ITZ09D.RollbackTrans()
					LPblnCheck_Shiharai = False
					Exit Function
				End Try
			End If

			For intCnt = 0 To drsTyosei.GetUpperBound(0)
				' Child rows whose SHM_MSE_CD is "00000" and whose SHM_DEN_NO is "000000000" are
				' exempt from the duplicate check.
				If Not (drsTyosei(intCnt)("SHM_MSE_CD") = "00000" And drsTyosei(intCnt)("SHM_DEN_NO") = "000000000") Then
					SEL_ITM_Shiharai = "      SHM_SYA_CD = " & LPstrEditSQL(drsTyosei(intCnt)("SHM_SYA_CD"))
					SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_MSE_CD = " & LPstrEditSQL(drsTyosei(intCnt)("SHM_MSE_CD"))
					SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_TRI_CD = " & LPstrEditSQL(drsTyosei(intCnt)("SHM_TRI_CD"))
					SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_KIKAN_ST = " & LPstrEditSQL(drsTyosei(intCnt)("SHM_KIKAN_ST"), False)
					SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_KIKAN_ED = " & LPstrEditSQL(drsTyosei(intCnt)("SHM_KIKAN_ED"), False)
					SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_DEN_NO = " & LPstrEditSQL(drsTyosei(intCnt)("SHM_DEN_NO"))
					'“¯ˆêƒL[‚ÌˆêŽž”Û”»SELECT‚ðŽÀ{
					If ds.Tables("ITTSHM").Select(SEL_ITM_Shiharai).GetLength(0) > 1 Then
						drsTyosei(intCnt)("SHM_DEL_F") = 999		'ˆÙíŒŸo
						LPblnRtn = False
					End If
				End If
			Next intCnt

			SEL_MSE_Shiharai = "      SHT_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
			' Reselected by key because LPdrs still holds the rows chosen for the last header of
			' the first pass.
			LPdrs = ds.Tables("ITTSHT").Select(SEL_MSE_Shiharai)
			For intCnt = 0 To LPdrs.GetUpperBound(0)
				SEL_MSE_Shiharai = "      SHT_SYA_CD = " & LPstrEditSQL(LPdrs(intCnt)("SHT_SYA_CD"))
				SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_TRI_CD = " & LPstrEditSQL(LPdrs(intCnt)("SHT_TRI_CD"))
				SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ST = " & LPstrEditSQL(LPdrs(intCnt)("SHT_KIKAN_ST"), False)
				SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ED = " & LPstrEditSQL(LPdrs(intCnt)("SHT_KIKAN_ED"), False)
				'“¯ˆêƒL[‚ÌˆêŽž”Û”»SELECT‚ðŽÀ{
				If ds.Tables("ITTSHT").Select(SEL_MSE_Shiharai).GetLength(0) > 1 Then
					LPdrs(intCnt)("SHT_DEL_F") = 999		'ˆÙíŒŸo
					LPblnRtn = False
				End If
			Next intCnt
		Next LPdr

		'  “o˜^ƒ{ƒ^ƒ“‚ª‰Ÿ‚³‚ê‚½‚ÆŽž
		For Each LPdr In ds.Tables("ITTSHH").Rows
			' Reset for each header so that one header's failure does not block the next.
			LPblnRtnL = True
			If LPdr("SHH_DEL_F") <> 0 Then
				LPblnRtnL = False
			End If

			SEL_ITM_Shiharai = "      SHM_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
			SEL_ITM_Shiharai = SEL_ITM_Shiharai & " AND SHM_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
			SEL_MSE_Shiharai = "      SHT_SYA_CD = " & LPstrEditSQL(LPdr("SHH_SYA_CD"))
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_TRI_CD = " & LPstrEditSQL(LPdr("SHH_TRI_CD"))
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ST = " & LPstrEditSQL(LPdr("SHH_KIKAN_ST"), False)
			SEL_MSE_Shiharai = SEL_MSE_Shiharai & " AND SHT_KIKAN_ED = " & LPstrEditSQL(LPdr("SHH_KIKAN_ED"), False)
			drsTyosei = ds.Tables("ITTSHM").Select(SEL_ITM_Shiharai, "SHM_DEN_NO")
			LPdrs = ds.Tables("ITTSHT").Select(SEL_MSE_Shiharai)

			'Œ³“`Ý’è‚·‚é‚Æ‚•s–Þ-999‚ÌÌÃÞ°À‚œ É“ê“`µÙÌ©¯Ä[054AI74Aï¼â94F8AªA0e]e
			For intCnt = 0 To drsTyosei.GetLength(0) - 1
				If drsTyosei(intCnt)("SHM_DEL_F") <> 0 Then
					LPblnRtnL = False
				End If
			Next intCnt
			For intCnt = 0 To LPdrs.GetLength(0) - 1
				If LPdrs(intCnt)("SHT_DEL_F") <> 0 Then
					LPblnRtnL = False
				End If
			Next intCnt

			' o—Í—pƒeƒŒƒR[ƒh‚ÌÝ’è[žØÀ-ºù]
			If LPblnRtnL = True Then	'‚’¥°À‚ÌÃÞ°À‚Ìê‡
				' The header with its ITTSHM rows and the ITTSHT rows go to two separate
				' LPblnOKds_Shiharai overloads; rejected rows stay in the DataSet with their 999
				' flag.
				Call LPblnOKds_Shiharai(ds, LPdr, drsTyosei)
			End If

			If LPblnRtnL = True Then	'‚’¥°À‚ÌÃÞ°À‚Ìê‡
				Call LPblnOKds_Shiharai(ds, LPdrs)
			End If
		Next
		' Reflects the validation flags only, since the transaction failure path has already
		' returned.
		LPblnCheck_Shiharai = LPblnRtn
	End Function

	''' <summary>
	''' True only when the trimmed value is non-empty and every character is 0 to 9; DBNull
	''' concatenates to an empty string and gives False. For example, " 20240131 " gives True and
	''' "2024/01/31" gives False.
	''' </summary>
	Private Function LPblnIsDigits(ByVal value As Object) As Boolean
		Dim s As String = Trim(value & String.Empty)
		If s = String.Empty Then
			Return False
		End If
		For Each c As Char In s
			If c < "0"c Or c > "9"c Then
				Return False
			End If
		Next
		Return True
	End Function
End Class

' Checks, routes and configures the transfer-slip data handled by ClsPRISATRO027. One routine
' confirms that every header row in the c_STRITTSSH table has a matching ITTDSH row, another
' builds the working DataSet with four empty clone tables, and a third copies a header and its
' detail rows into one of those clone pairs. LPblnGetConfigInfo reads the configuration named by
' p_strFileID into the class fields aryCol, intBaseLen, intIdtPos, intIdtLen, strIdtLine and the
' objConf record objects, stopping at the first invalid entry. LPblnInitDS must run on a DataSet
' before LPblnOKds, because the target tables only exist after it.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsPRISATRO027

#Region "ÅQ ê¢åæ"
	'***************************************
	'* íËêîíËã` ================================
	'***************************************
	'== ÉÅÉbÉZÅ[ÉWÉRÅ[Éh ==

    '***************************************
	'* ÉOÉçÅ[ÉoÉãïœêî ==============================
	'***************************************

	'éØï Çöç◊ÇÕîªíË

	'èàóùägí£ïΩÖÇÉRÇÕ

#End Region

#Region "ÅQ éüå≥çÌèúÉç\ÉbÉh"

	'***************************************
    '* àÍò^Å@ì`ï[èÓïÒÇéüå≥çÌèú	
	'***************************************
    Public Function LP_DataCheckProc(ByRef ds As DataSet) As Boolean

		' Returns True only when every row of ds.Tables(c_STRITTSSH) has at least one ITTDSH row
		' with the same eight key values. It stops with False at the first row without a match, or
		' when the query cannot be opened or read. An empty table gives True, since the loop never
		' runs.
		Dim dr As DataRow	'ÉåÉRÅ[ÉhÉIÉuÉWÉFÉNÉg
		Dim strSQL As String

        For Each dr In ds.Tables(c_STRITTSSH).Rows

			'''''SQLï∂éöóÒÇÃçƒç\ê¨
			'''''ç°âÒÇÕçXêVÇÃÇ›Ç»ÇÃÇ≈äYìñÇµÇΩÉåÉRÅ[ÉhÇÕçÌèú
            strSQL = "SELECT "
            ' The query counts rather than fetches rows, so one scalar per header row is enough to
            ' decide whether a match exists.
            strSQL = strSQL & " COUNT(*) " & vbCrLf
			strSQL = strSQL & " FROM  ITTDSH " & vbCrLf
			strSQL = strSQL & " WHERE DSH_SYA_CD = " & LPstrEditSQL(dr.Item("SSH_SYA_CD"), True, False, "") & vbCrLf
			strSQL = strSQL & " AND   DSH_BST_CD = " & LPstrEditSQL(dr.Item("SSH_BST_CD"), True, False, "") & vbCrLf
			strSQL = strSQL & " AND   DSH_MSE_CD = " & LPstrEditSQL(dr.Item("SSH_MSE_CD"), True, False, "") & vbCrLf
			strSQL = strSQL & " AND   DSH_SEI_CD = " & LPstrEditSQL(dr.Item("SSH_SEI_CD"), True, False, "") & vbCrLf
			strSQL = strSQL & " AND   DSH_TRI_CD = " & LPstrEditSQL(dr.Item("SSH_TRI_CD"), True, False, "") & vbCrLf
			' SSH_NOU_DT is the only key passed to LPstrEditSQL with the second argument False, so
			' it is edited differently from the seven code columns.
			strSQL = strSQL & " AND   DSH_NOU_DT = " & LPstrEditSQL(dr.Item("SSH_NOU_DT"), False, False, "") & vbCrLf
			strSQL = strSQL & " AND   DSH_DEN_NO = " & LPstrEditSQL(dr.Item("SSH_DEN_NO"), True, False, "") & vbCrLf
			strSQL = strSQL & " AND   DSH_REN_NO = " & LPstrEditSQL(dr.Item("SSH_REN_NO"), True, False, "") & vbCrLf

			'SQLåãâ Çê›íËÅ@
            With ITZ99Z.p_ITZ09D

                'çÏê¨ÇµÇΩSELECTï∂Çãã£ÇÕÇkÇíµÇƒéÊìæ
                If .OpenReader(.p_oleRdr, strSQL) Then
                    ' A reader that returns no row is treated the same as a zero count.
                    If .p_oleRdr.Read Then
                        ' The count comes back through GetString as text. With Option Strict Off
                        ' it is converted for the numeric comparison, so "0" means no matching
                        ' ITTDSH row.
                        If .GetString(.p_oleRdr, 0) = 0 Then
                            ' The reader is a member of ITZ99Z.p_ITZ09D rather than a local, so it
                            ' is closed before each early return.
                            .p_oleRdr.Close()
                            Return False
                        End If

                    Else
                        .p_oleRdr.Close()
                        Return False

                    End If
                Else
                    Return False

                End If
				' Closed after a non-zero count so the next loop pass can open a fresh reader into
				' the same p_oleRdr member.
				.p_oleRdr.Close()
			End With
		Next dr

		Return True

	End Function


#End Region

#Region "ÅQ îªíËÉÖÅ[É`Éì"
	'================================================================
	'=== OKì`ï[ÇÃçÌèúdsÇíäèo=======================================
	'================================================================
    Private Function LPblnOKds(ByRef ds As DataSet, ByVal drH As DataRow, ByVal drM() As DataRow) As Boolean

		' Copies one header row and its detail rows into the pair of working tables chosen by the
		' header's SSH_DAT_KBN, and always returns True. The target tables must already exist in
		' ds, which LPblnInitDS ensures. drM must not be Nothing; an empty array adds the header
		' alone.
		Dim drOK_H As DataRow
		Dim drOK_M As DataRow
		Dim i As Integer
		Dim strOKTableH As String
		Dim strOKTableM As String

		'''''ÉwÉbÉ_ï™ê⁄ìÆÉ`ÉFÉbÉN

		Select Case drH.Item("SSH_DAT_KBN")
			' c_STR2ST and c_STR3ST go to c_STROKSSH/c_STROKSSM; every other value falls to the
			' _UPD pair.
			Case c_STR2ST, c_STR3ST				'åoóùǺå≈íË
				strOKTableH = c_STROKSSH		'Ç∞Å[Ç∏Ç®ÇKÇjÇrÇrÇg
				strOKTableM = c_STROKSSM		'Ç∞Å[Ç∏Ç®ÇKÇjÇrÇrÇl
			Case Else							'å¥èÉÇΩÇÕç◊éÉãÜÅ^åÙë÷
				strOKTableH = c_STROKSSH_UPD	'Ç∞Å[Ç∏Ç®ÇKÇjÇrÇrÇg
				strOKTableM = c_STROKSSM_UPD	'Ç∞Å[Ç∏Ç®ÇKÇjÇrÇrÇl
		End Select

		'''''ÉwÉbÉ_èÓïÒ
		drOK_H = ds.Tables(strOKTableH).NewRow
		' NewRow gives a row with the target table's schema, and assigning ItemArray fills it by
		' column position. Source and target therefore need the same column order, which the Clone
		' calls in LPblnInitDS provide.
		drOK_H.ItemArray = drH.ItemArray
		ds.Tables(strOKTableH).Rows.Add(drOK_H)

		'''''ÉÜÅ[ÉUÉ_ÉtÉ@ÉCÉãï™ÉãÅ[Év
		For i = 0 To drM.GetUpperBound(0) Step 1

			'''''ñæç◊
			drOK_M = ds.Tables(strOKTableM).NewRow
			' Each detail row is copied the same positional way; for an empty drM (upper bound -1)
			' the loop body never runs.
			drOK_M.ItemArray = drM(i).ItemArray
			ds.Tables(strOKTableM).Rows.Add(drOK_M)

		Next i

		Return True

	End Function

#End Region

#Region "ÅQ TofficeÉfÅ[É^ÉZÉbÉgèÄîı"
	'================================================================
	'===	ÉfÅ[É^ÉZÉbÉgì‡ÇÃÇrÇqÇb,ÇnÇjÉeÅ[ÉuÉãÇÃÉNÉäÉA
	'=== ó^ÇÃÇrÇqÇb,ÇnÇjÇë‰è€ÇµÅCÉfÅ[É^ÉZÉbÉgÇ…í«â¡
	'=== DATEóìÕÇÕÉNÉäÉA
	'================================================================
    Private Function LPblnInitDS(ByRef ds As DataSet) As Boolean

		'''''OKì`ï[ÇÃÉXÉLÅ[É}ÇèÄîı
		ITZ99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTSSH, ds)		'ëOÉåÉRÅ[Éhèàóù
        ' Loads the header and detail table schemas into ds through ITZ99Z.p_ITZ09D, then adds
        ' four empty copies under the names LPblnOKds writes to; it always returns True. A DataSet
        ' that already holds a table named c_STROKSSH makes the first Tables.Add throw, since
        ' table names in a DataSet must be unique.
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTSSM, ds)		'ÉVÉÖÅ[ÉVÉÖîÑìÆÇjâ¡çHé©éûåπí[êUë÷ì`ï[ÉfÅ[É^
        ITZ99Z.p_ITZ09D.GetMDBTableDataSet(c_STRITTSSM, c_STRITTSSH, c_STRITTSSHM, ds)		'ÉVÉÖÅ[ÉVÉÖîÑìÆÇjâ¡çHé©éûåπí[êUë÷ì`ï[ÉfÅ[É^

		Dim dt As DataTable

		'''''1)DataTable
		dt = ds.Tables(c_STRITTSSH).Clone
		' Clone copies the columns and constraints but no rows, so each new table starts empty
		' with the same column order as its source.
		dt.TableName = c_STROKSSH
		ds.Tables.Add(dt)

		dt = ds.Tables(c_STRITTSSM).Clone
		dt.TableName = c_STROKSSM
		ds.Tables.Add(dt)

		' Header and detail each get a second empty copy under the _UPD names, the pair LPblnOKds
		' uses when SSH_DAT_KBN is neither c_STR2ST nor c_STR3ST.
		dt = ds.Tables(c_STRITTSSH).Clone
		dt.TableName = c_STROKSSH_UPD
		ds.Tables.Add(dt)
		dt = ds.Tables(c_STRITTSSM).Clone
		dt.TableName = c_STROKSSM_UPD
		ds.Tables.Add(dt)
		Return True

	End Function
#End Region

#Region "ÅQ ê›íËÉtÉ@ÉCÉãì«çûäÌë"
	'================================================================
	'===	êÆçá
	'================================================================
    Private Function LPblnGetConfigInfo() As Boolean

		' Rows whose KEY1 is "FILE" set the file-level fields, and all other rows are grouped by
		' KEY2 into one structRec per record ID, stored in aryCol. Each finished record and then
		' the file-level values are validated. After that the record-info objects are created, and
		' GetRecordInf is called for each record kind marked in use. Any failure returns False,
		' leaving aryCol only partly filled.
		Dim i As Integer
		Dim drowAry() As DataRow
		Dim strPreKey As String		'ÉLÅ[ÇQÇÃînÉvÉåÉtÉBÉNÉX
		Dim enumRecdc As Integer	'ÉåÉRÅ[Éhèóë‘ó^
        Dim structRecdc As structRec    'ÉåÉRÅ[Éhèóë‘ 
		Dim strWK As Object
        Dim structWK As structRec

		' aryCol is replaced on each call, so records from an earlier configuration never mix with
		' this one.
		aryCol = Nothing
		aryCol = New SortedList

		'''''ê›íËÉtÉ@ÉCÉãì«çû
		If Not ITZ99Z.p_ITZ09E.GetConfFile("", "", p_strFileID) Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG12, c_STRClsPRISATRO027)	'''''ê›íËÉtÉ@ÉCÉãïsîı
			Return False
		End If

		'''''ê›íËÉtÉ@ÉCÉãì«çûÇØ
		drowAry = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(p_strFileID).Select("", "KEY1 ASC,KEY2 ASC")

		'''''êÆçáÉ`ÉFÉbÉN
		If drowAry.GetUpperBound(0) <= 0 Then
			' GetUpperBound(0) is -1 for no rows and 0 for one row, so fewer than two
			' configuration rows are rejected.
			ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG13, c_STRClsPRISATRO027)	'''''ê›íËÉtÉ@ÉCÉãïsîı
			Return False
		End If

		' File-level fields are reset so a value left from an earlier load cannot satisfy the
		' checks after the loop.
		strPreKey = String.Empty
		intBaseLen = 0
		intIdtPos = 0
		intIdtLen = 0
		strIdtLine = String.Empty

        'èâä˙âª
        enumRecdc = 0
        ' structRecdc collects the settings of the record currently being read. strMultiRec and
        ' strMixedRec default to "NO" and change only on a non-null value.
        structRecdc = New structRec

		structRecdc.strIdent = String.Empty	'é ï ÉRÅ[Éh
		structRecdc.strUsage = String.Empty	'é ï ÉRÅ[ÉhóL
		structRecdc.strMultiRec = "NO"		'ï°êîÉåÉRÅ[ÉhóL
		structRecdc.strMixedRec = "NO"		'ç◊é
		structRecdc.intRecLen = 0			'ÉåÉRÅ[Éhí∑
		structRecdc.strRecID = String.Empty	'ÉåÉRÅ[ÉhID


		'''''inputÉÜÅ[ÉUÉfÅ[É^É`ÉFÉbÉN
		For i = drowAry.GetLowerBound(0) To drowAry.GetUpperBound(0) Step 1

			'''''åoóùê›íËñ¢ê›íË

			'''''1)ãÊï™(16)

			'''''2)ÉLÅ[ÇP
			If IsDBNull(drowAry(i).Item("KUBUN")) Then	'ñ¢ê›íË
				' KUBUN, KEY1 and KEY2 must be non-null on every row, FILE rows included.
				ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG14, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[ÉhÉçÉìÉOÉXñ¢ê›íË
				Return False
			End If

			'''''3)ÉLÅ[ÇQ
			If IsDBNull(drowAry(i).Item("KEY1")) Then	'ñ¢ê›íË
				ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG15, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[ÉhÉçÉìÉOÉXñ¢ê›íË
				Return False
			End If

			'''''4)ÉLÅ[ÇR
			If IsDBNull(drowAry(i).Item("KEY2")) Then	'ñ¢ê›íË
				ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG16, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[ÉhÉçÉìÉOÉXñ¢ê›íË
				Return False
			End If

            'ÉtÉ@ÉCÉãÉåÉxÉãÇ©

			If drowAry(i).Item("KEY1") = "FILE" Then

				'ÉLÅ[ÇR
				Select Case drowAry(i).Item("KEY2")
					Case "BASELEN"	'êÆçáäÓñ{ÉåÉRÅ[Éhí∑
						' VALUE is assigned to Integer fields by implicit conversion under Option
						' Strict Off; a FILE row with any other KEY2 is ignored.
						intBaseLen = drowAry(i).Item("VALUE")
					Case "IDTPOS"	'êÆçáé ï ìàà íu
						intIdtPos = drowAry(i).Item("VALUE")
					Case "IDTLEN"	'êÆçáé ï í∑
						intIdtLen = drowAry(i).Item("VALUE")
					Case "IDTLINE"	'êÆçáé ï çsî‘çÜ
						strIdtLine = drowAry(i).Item("VALUE")
				End Select

			Else

				'''''5)ÉLÅ[ÇS
				If IsDBNull(drowAry(i).Item("KEY3")) Then	'ñ¢ê›íË
					' A missing KEY3 ends the load with False but, unlike the other checks, shows
					' no message.
					Return False
				End If

				' The first non-FILE row only remembers its KEY2; nothing is stored until a
				' different KEY2 appears.
				If strPreKey = String.Empty Then	'å¥èÉÇΩÇÕç◊éÉãÜÅ^åÙë÷
					strPreKey = drowAry(i).Item("KEY2")
				Else
					' Grouping compares KEY2 alone, so all rows of one record must be adjacent
					' after the KEY1, KEY2 sort. For example, rows DH, DH, DM close the DH record
					' when the first DM row arrives.
					If drowAry(i).Item("KEY2") <> strPreKey Then

						'''''ÉåÉRÅ[ÉhèÓïÒÇÇo
						If structRecdc.strUsage = String.Empty Then
							ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG17, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[Éhóp
							Return False
						End If
						' Only a USAGE of exactly "YES" requires an IDENT value and, for the
						' "FIXED" format, a non-zero RECLEN; any other non-empty USAGE skips both
						' checks.
						If structRecdc.strUsage = "YES" Then
							If structRecdc.strIdent = String.Empty Then
								ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG18, c_STRClsPRISATRO027)	'''''é ï
								Return False
							End If
							'é ï ç◊ñ⁄í∑É`ÉFÉbÉNÅ@ 2001/05/11 í«â¡
							If p_strFormat = "FIXED" And structRecdc.intRecLen = 0 Then
								ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG19, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[Éhí∑
								Return False
							End If
						End If

						'''''ÉRÉåÉNÉVÉáÉì êVãKí«â
                        aryCol.Add(structRecdc.strRecID, structRecdc)

						' The record has been stored under its KEY2 by the Add above. A KEY2 that
						' reappears later, after another KEY2, would make that SortedList Add
						' throw on the duplicate key.
						enumRecdc = enumRecdc + 1

                        'ÉåÉRÅ[ÉhèÓïÒÉNÉäÉA
                        structRecdc = Nothing

                        structRecdc = New structRec

						'''''ÉåÉRÅ[Éhèóë‘ÉNÉäÉA
                        structRecdc.strIdent = String.Empty 'é ï ÉRÅ[Éh
                        structRecdc.strUsage = String.Empty 'é ï ÉRÅ[ÉhóL
                        structRecdc.strMultiRec = "NO"      'ï°êîÉåÉRÅ[ÉhóL
                        structRecdc.strMixedRec = "NO"      'ç◊é
                        structRecdc.intRecLen = 0           'ÉåÉRÅ[Éhí∑
                        structRecdc.strRecID = String.Empty 'ÉåÉRÅ[ÉhID


						strPreKey = drowAry(i).Item("KEY2")
					End If
				End If

				' Set on every row, so the record ID is the group's KEY2 even though its values
				' come from several rows.
				structRecdc.strRecID = drowAry(i).Item("KEY2")

				'''''6)ÉLÅ[ÇT
				strWK = drowAry(i).Item("KEY3")
                ' KEY3 picks which attribute this row's VALUE fills, and an unrecognised KEY3 is
                ' ignored. A null VALUE clears IDENT and USAGE but leaves MULTIREC and MIXEDREC as
                ' they were.
                If strWK = "IDENT" Then         '@'é ï 
                    If IsDBNull((drowAry(i).Item("VALUE"))) Then
                        structRecdc.strIdent = String.Empty
                    Else
                        structRecdc.strIdent = drowAry(i).Item("VALUE") '@'é ï 
                    End If
                ElseIf strWK = "USAGE" Then     '@'é ï ÉRÅ[ÉhóLñ≥
                    If IsDBNull((drowAry(i).Item("VALUE"))) Then
                        structRecdc.strUsage = String.Empty
                    Else
                        structRecdc.strUsage = drowAry(i).Item("VALUE") '@'é ï ÉRÅ[ÉhóL
                    End If
                ElseIf strWK = "MULTIREC" Then  '@'ï°êîóLñ≥
                    If Not IsDBNull((drowAry(i).Item("VALUE"))) Then
                        structRecdc.strMultiRec = drowAry(i).Item("VALUE") '@'ï°êîÉåÉRÅ[ÉhóL
                    End If
                ElseIf strWK = "MIXEDREC" Then  '@'ç◊é
                    If Not IsDBNull((drowAry(i).Item("VALUE"))) Then
                        structRecdc.strMixedRec = drowAry(i).Item("VALUE") '@'ç◊é
                    End If
                ElseIf strWK = "RECLEN" Then    '@'ÉåÉRÅ[Éhí∑
                    '2001/05/11 í«â¡
                    If Not IsNumeric(drowAry(i).Item("VALUE")) Then
                        ' A non-numeric RECLEN, such as text or a null, counts as 0, so it fails
                        ' the fixed-length check when USAGE is "YES".
                        structRecdc.intRecLen = 0
                    Else
                        structRecdc.intRecLen = drowAry(i).Item("VALUE") '@'ÉåÉRÅ[Éhí∑
                    End If
                End If

				'''''ï∂éöç ï ÉRÅ[Éhä÷åWÇÃ
			End If

		Next i

		'''''> ç≈ëÂÇÃÉåÉRÅ[ÉhÇo
		'''''ÉåÉRÅ[ÉhèÓïÒÇo
		If structRecdc.strUsage = String.Empty Then
			' The last group has not been stored when the loop ends, so it gets the same checks
			' and Add here. If every row was a FILE row, structRecdc is still the initial record
			' with empty USAGE, and this message ends the load.
			ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG17, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[Éhóp
            Return False
		End If

		If structRecdc.strUsage = "YES" Then
			If structRecdc.strIdent = String.Empty Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG18, c_STRClsPRISATRO027)	'''''é ï
				Return False
			End If
			'é ï ç◊ñ⁄í∑É`ÉFÉbÉNÅ@ 2001/05/11 í«â¡
			If p_strFormat = "FIXED" And structRecdc.intRecLen = 0 Then
				ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG19, c_STRClsPRISATRO027)	'''''ÉåÉRÅ[Éhí∑
				Return False
			End If
		End If

		'''''> ÉRÉåÉNÉVÉáÉì ç≈ëÂÇÃÉåÉRÅ[ÉhìoòióÚ

		aryCol.Add(structRecdc.strRecID, structRecdc)

		'''''âÒêî
		enumRecdc = enumRecdc + 1

        '''''ÉtÉ@ÉCÉãÉåÉxÉãÉ`ÉFÉbÉN
        'äÓñ{ÉåÉRÅ[Éhí∑
        If p_strFormat = "FIXED" And intBaseLen = 0 Then
            ' BASELEN and IDTLEN are required only for the "FIXED" format, while IDTPOS is
            ' required for every format.
            ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG20, c_STRClsPRISATRO027)	'''''ê›íËÉtÉ@ÉCÉãïsîı
            Return False
        End If

		'é ï ìàà íu
        If intIdtPos = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG21, c_STRClsPRISATRO027)	'''''ê›íËÉtÉ@ÉCÉãïsîı
            Return False
        End If

        'é ï ç◊ñ⁄
        If p_strFormat = "FIXED" And intIdtLen = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG22, c_STRClsPRISATRO027)	'''''ê›íËÉtÉ@ÉCÉãïsîı
            Return False
        End If

        'éÊìæÉåÉRÅ[ÉhÉNÉäÉA
        structRecdc = Nothing

		'ç≈ëÂÇÃÉåÉRÅ[Éhï™ÇÕçÏê¨Ç≥ÇÍÇƒÇ¢ÇÈÇÕÇ∏
        If aryCol.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG23, c_STRClsPRISATRO027)	'''''ê›íËÉtÉ@ÉCÉãïsîı
            Return False
        End If

		'''''ÉtÉ@ÉCÉãä«óùèÓïÒì«çû
		Select Case p_strFileID
			' New record-info objects are created only for the c_STRTSYFMT and c_STRITTSSH file
			' IDs; FH and FT use literal names while the others use constants.
			Case c_STRTSYFMT,c_STRITTSSH	'çÏã∆ÉtÉ@ÉCÉã
				objConfFH = New ClsITZ09H(ITZ99Z, "TSYRLFH")
				objConfDH = New ClsITZ09H(ITZ99Z, c_STRTSYRLDH)
				objConfHO = New ClsITZ09H(ITZ99Z, c_STRTSYRLHO)
				objConfDM = New ClsITZ09H(ITZ99Z, c_STRTSYRLDM)
				objConfMO = New ClsITZ09H(ITZ99Z, c_STRTSYRLMO)
				objConfDT = New ClsITZ09H(ITZ99Z, c_STRTSYRLDT)
				objConfFT = New ClsITZ09H(ITZ99Z, "TSYRLFT")
        End Select

        '**********êÆçáé¿ç€ï‚fhç†ë§çÄñ⁄Çí«â¡
        'ÉtÉ@ÉCÉãÉwÉbÉ_èÓïÒÉ`ÉFÉbÉN
        structWK = aryCol.Item("FH")
        ' Each of the seven record kinds is looked up in aryCol by its fixed ID, and GetRecordInf
        ' runs only when that record's USAGE is "YES". The first failure shows its own message and
        ' returns False.
        If structWK.strUsage = "YES" Then
            If Not objConfFH.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG25, c_STRClsPRISATRO027)	'''''ÉtÉ@ÉCÉãÉwÉbÉ_èÓïÒä«óùèÓïÒ
                Return False
            End If
        End If

        'ì`ï[ÉwÉbÉ_èÓïÒÉ`ÉFÉbÉN
        structWK = aryCol.Item("DH")
        If structWK.strUsage = "YES" Then
            If Not objConfDH.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG26, c_STRClsPRISATRO027)	'''''ì`ï[ÉwÉbÉ_èÓïÒä«óùèÓïÒ
                Return False
            End If
        End If

        'ì`ï[ÉwÉbÉ_ÉIÉvÉVÉáÉìÉ`ÉFÉbÉN
        structWK = aryCol.Item("HO")
        If structWK.strUsage = "YES" Then
            If Not objConfHO.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG27, c_STRClsPRISATRO027)	'''''ì`ï[ÉwÉbÉ_ÉIÉvÉVÉáÉìèÓïÒä«óùèÓïÒ
                Return False
            End If
        End If

        'ì`ï[ñæç◊É`ÉFÉbÉN
        structWK = aryCol.Item("DM")
        If structWK.strUsage = "YES" Then
            If Not objConfDM.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG28, c_STRClsPRISATRO027)	'''''ì`ï[ñæç◊èÓïÒä«óùèÓïÒ
                Return False
            End If
        End If

        'ì`ï[ñæç◊ÉIÉvÉVÉáÉìÉ`ÉFÉbÉN
        structWK = aryCol.Item("MO")
        If structWK.strUsage = "YES" Then
            If Not objConfMO.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG29, c_STRClsPRISATRO027)	'''''ì`ï[ñæç◊ÉIÉvÉVÉáÉìèÓïÒä«óùèÓïÒ
                Return False
            End If
        End If

        'ì`ï[ÉgÉåÅ[ÉâÉ`ÉFÉbÉN
        structWK = aryCol.Item("DT")
        If structWK.strUsage = "YES" Then
            If Not objConfDT.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG30, c_STRClsPRISATRO027)	'''''ÉgÉåÅ[ÉâÉåÉRÅ[ÉhèÓïÒä«óùèÓïÒ
                Return False
            End If
        End If

        'ÉtÉ@ÉCÉãÉgÉåÅ[ÉâÉ`ÉFÉbÉN
        structWK = aryCol.Item("FT")
        If structWK.strUsage = "YES" Then
            If Not objConfFT.GetRecordInf() Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(CShort(91), c_STRMSG31, c_STRClsPRISATRO027)	'''''ÉtÉ@ÉCÉãÉgÉåÅ[ÉâÉåÉRÅ[ÉhèÓïÒä«óùèÓïÒ
                Return False
            End If
		End If

		Return True

	End Function

#End Region

#Region "èèÓïÒïœä∑ä÷êî"
	'======================================================================
	'==  ä÷êîñºÅ@Å@ÅFGetDouble
	'==  ÇÕÇÒÇ∑Å@Å@ÅFêîílÇÇ`â»Ç±Ç…Ç»Ç©Ç¡ÇΩÇÁÇPÇ`â»Åi£óÆêîï‘ÇµÅjÇó^Ç¶ÇÈ
	'==  à¯êîÇP		ÅFÉZÉbÉgÅ®íRÇ¡ÇøÇÒÇ—ÇÈç‡ñ⁄
	'==  í≤ÇÀÇÈ		ÅFÇnÅ^í«â¡
	'==	çXêVçÇÇª		ÅFÇn
	'======================================================================
    Public Function GetDouble(ByVal objTarget As Object) As Double

        ' DBNull becomes 0. Anything else goes through Val, which reads the leading numeric part
        ' of its text form, so "12.5kg" gives 12.5 and "abc" gives 0.
        If IsDBNull(objTarget) Then
            Return CDbl(0)
        Else
            Return Val(objTarget)
        End If

    End Function
    '======================================================================
    '==  ä÷êîñºÅ@Å@ÅFGetString
    '==  ÇÕÇÒÇ∑Å@Å@ÅFï∂éöóÒÇa/lÇóDà^Ç…å°∫≠ÇÕȸ
    '==  à¯êîÇP		ÅFÉZÉbÉgÅ®íRÇ¡ÇøÇÒÇ—ÇÈç‡ñ⁄
    '==  í≤ÇÀÇÈ		ÅFÇnÅ^í«â¡
    '==	çXêVçÇÇª		ÅFÇn
    '======================================================================
    Public Function GetString(ByVal objTarget As Object) As String

        ' DBNull becomes an empty string. Other values are converted to text with only trailing
        ' spaces removed, so "  AB  " returns "  AB".
        If IsDBNull(objTarget) Then
            Return String.Empty
        Else
            Return RTrim(objTarget)
        End If

    End Function

#End Region


End Class

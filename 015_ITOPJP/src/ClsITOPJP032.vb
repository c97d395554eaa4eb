' Builds a purchase listing in the DataSet dstemp by making two passes over ITTSKH header rows.
' LPstrMakeSQL or LPstrMakeSQL2 must run first: LPstrMakeSQL returns the query that joins headers
' to their detail lines, and both store a header-only query in strSQL2, which LPblnCreateDS reads
' before anything else. The first pass groups headers by partner key and, per group, counts and
' sums non-negative and negative slip amounts. The second pass copies each joined row into a table
' whose columns come from an XSD schema, and attaches that row's group totals.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ99Z
Imports ITYP.ClsITY02D
Imports ITYP.ClsITY99Z

Imports ITOP.ClsITO99Z

Imports ITBP.ClsITB99Z
Imports ITBP.ClsITB08D

Public Class ClsITOPJP032
	
	'共通領域クラスの宣言 
	Dim ITZ99Z As ITZP.ClsITZ99Z
	''' <summary>
	''' Set only by the two-argument constructor; LPblnCreateDS reads its database access through
	''' ITO99Z.p_ITZ09D, so instances built with the parameterless constructor leave it Nothing.
	''' </summary>
	Dim ITO99Z As ITOP.ClsITO99Z
	
	''' <summary>
	''' Output of LPblnCreateDS: recreated on every call, with Tables(0) shaped by the schema file
	''' passed in.
	''' </summary>
	Public dstemp As DataSet    '仮想ｸｴﾘｰA
	Public tempDR As DataRow '仮想ｸｴﾘｰAの行オブジェクト
	Dim dsTempTL As DataSet
	
	''' <summary>
	''' Header-only query shared between the SQL builders and LPblnCreateDS; it keeps whatever the
	''' last LPstrMakeSQL or LPstrMakeSQL2 call wrote.
	''' </summary>
	Private strSQL2 As String
	
	Public Sub New()
		
		MyBase.New()
		Dim blnDDflg As Boolean
		' blnDDflg is handed over at its default value False.
		ITZ99Z = New ITZP.ClsITZ99Z(blnDDflg)
		
	End Sub
	
	'●機能　　　:コンストラクタｰから呼び出されたときのみ使用する**************
	Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
		
		'----------------------------
		'共通領域クラスの設定
		'----------------------------
		ITZ99Z = paraITZ99Z
		ITO99Z = paraITO99Z
		
	End Sub
	
	'INDEX
	'1.LPblnCreateDS:ＤＳの仮想クエリー作成
	'2.LPstrMakeSQL:SQLの作成
	
	'processing start
	
	'*******************************************************************************
	'1.
	'機能      :ＤＳの仮想クエリー作成
	'返り値    :true=正常終了;false=異常終了
	'機能説明  :
	'			:
	'
	'備考      :作成クエリ名...AGQUERY.DTagent => dstemp
	'*******************************************************************************
	Public Function LPblnCreateDS(ByVal strSQL As String, ByVal strSchemaPath As String) As Boolean
		
		' Parallel arrays, one slot per distinct partner key: index i in every array describes the
		' same group. All start as Nothing and are grown with ReDim Preserve as new keys appear.
		Dim SUM_KURO_DEN(), SUM_AKA_DEN(), SUM_KURO_GAK(), SUM_AKA_GAK() As Double
		Dim SEI_CD(), HSI_CD(), MSE_CD(), NTS_CD(), FIL_CHR1() As String
		Dim FIL_NUM1() As Decimal
		
		Dim RADR As Double
		Dim KENSU As Double = 0
		
		dstemp = Nothing
		dstemp = New DataSet
		
		'処理年月から、28日以降かの判定をおこないクエリを実行する(20250610)
		Dim SKY_DT As String
		
		' Pass one reads strSQL2, so each header row is counted once regardless of how many detail
		' lines it has.
		With ITO99Z.p_ITZ09D
			
			RADR = 0
			Dim ORADR As Double = 0
			
			If .OpenReader(.p_oleRdr, strSQL2) = True Then
				Do While .p_oleRdr.Read = True
					
					' ORADR is the number of groups found so far; zero means this is the first
					' row, so there is nothing to match against yet and slot 0 is created
					' directly.
					If ORADR = 0 Then
						' Sizing to ORADR + 1 gives length ORADR + 2, so the arrays always carry
						' one spare trailing slot beyond the groups filled.
						ReDim Preserve SEI_CD(ORADR + 1)
						ReDim Preserve HSI_CD(ORADR + 1)
						ReDim Preserve MSE_CD(ORADR + 1)
						ReDim Preserve NTS_CD(ORADR + 1)
						ReDim Preserve SUM_KURO_DEN(ORADR + 1)
						ReDim Preserve SUM_AKA_DEN(ORADR + 1)
						ReDim Preserve SUM_KURO_GAK(ORADR + 1)
						ReDim Preserve SUM_AKA_GAK(ORADR + 1)
						ReDim Preserve FIL_CHR1(ORADR + 1)
						ReDim Preserve FIL_NUM1(ORADR + 1)
						SEI_CD(ORADR) = .GetString(.p_oleRdr, "SKH_SEI_CD")
						HSI_CD(ORADR) = .GetString(.p_oleRdr, "SKH_HSI_CD")
						MSE_CD(ORADR) = .GetString(.p_oleRdr, "SKH_MSE_CD")
						NTS_CD(ORADR) = .GetString(.p_oleRdr, "SKH_NTS_CD")
						FIL_CHR1(ORADR) = .GetString(.p_oleRdr, "SKH_FIL_CHR1")
						FIL_NUM1(ORADR) = .GetDouble(.p_oleRdr, "SKH_FIL_NUM1")
						
						' An amount of exactly 0 is counted with the non-negative (KURO) totals,
						' not the negative (AKA) ones.
						If .GetDouble(.p_oleRdr, "SKH_DEN_GAK") >= 0 Then
							SUM_KURO_GAK(ORADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
							SUM_KURO_DEN(ORADR) += 1
						Else
							SUM_AKA_GAK(ORADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
							SUM_AKA_DEN(ORADR) += 1
						End If
						
						ORADR = ORADR + 1
					Else
						' Scans every slot, including the spare trailing one, for a group with the
						' same key as the current header.
						For RADR = 0 To HSI_CD.Length - 1
							'相手先をチェックする
							SKY_DT = .GetString(.p_oleRdr, "SKH_SKY_DT")
							'処理年月から、28日以降かの判定をおこないクエリを実行する(20250610)
							'28日以降(201910以降)
							If SKY_DT >= "201910" Then
								If SEI_CD(RADR) = .GetString(.p_oleRdr, "SKH_SEI_CD") And _
									 HSI_CD(RADR) = .GetString(.p_oleRdr, "SKH_HSI_CD") And _
									 MSE_CD(RADR) = .GetString(.p_oleRdr, "SKH_MSE_CD") And _
									 NTS_CD(RADR) = .GetString(.p_oleRdr, "SKH_NTS_CD") And _
									 FIL_CHR1(RADR) = .GetString(.p_oleRdr, "SKH_FIL_CHR1") And _
									 FIL_NUM1(RADR) = .GetDouble(.p_oleRdr, "SKH_FIL_NUM1") Then
									If .GetDouble(.p_oleRdr, "SKH_DEN_GAK") >= 0 Then
										SUM_KURO_GAK(RADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
										SUM_KURO_DEN(RADR) += 1
									Else
										SUM_AKA_GAK(RADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
										SUM_AKA_DEN(RADR) += 1
									End If
									' Continue Do leaves both the For and this row, so the append
									' step below runs only when no slot matched.
									Continue Do
								Else
									'もし一致しない場合は読み飛ばす
								End If
								
							Else
								'処理年月が201909以前の場合は、消費税区分・消費税率を比較しない
								If SEI_CD(RADR) = .GetString(.p_oleRdr, "SKH_SEI_CD") And _
									 HSI_CD(RADR) = .GetString(.p_oleRdr, "SKH_HSI_CD") And _
									 MSE_CD(RADR) = .GetString(.p_oleRdr, "SKH_MSE_CD") And _
									 NTS_CD(RADR) = .GetString(.p_oleRdr, "SKH_NTS_CD") Then
									If .GetDouble(.p_oleRdr, "SKH_DEN_GAK") >= 0 Then
										SUM_KURO_GAK(RADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
										SUM_KURO_DEN(RADR) += 1
									Else
										SUM_AKA_GAK(RADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
										SUM_AKA_DEN(RADR) += 1
									End If
									Continue Do
								Else
									'もし一致しない場合は読み飛ばす
								End If
							End If
						Next
						
						' No existing group matched: append a new slot at index ORADR. Example:
						' first header makes slot 0 (ORADR becomes 1); a second header with a
						' different HSI code scans slots 0 and 1, finds no match, grows the arrays
						' to length 3 and fills slot 1.
						ReDim Preserve SEI_CD(ORADR + 1)
						ReDim Preserve HSI_CD(ORADR + 1)
						ReDim Preserve MSE_CD(ORADR + 1)
						ReDim Preserve NTS_CD(ORADR + 1)
						ReDim Preserve SUM_KURO_DEN(ORADR + 1)
						ReDim Preserve SUM_AKA_DEN(ORADR + 1)
						ReDim Preserve SUM_KURO_GAK(ORADR + 1)
						ReDim Preserve SUM_AKA_GAK(ORADR + 1)
						ReDim Preserve FIL_CHR1(ORADR + 1)
						ReDim Preserve FIL_NUM1(ORADR + 1)
						SEI_CD(ORADR) = .GetString(.p_oleRdr, "SKH_SEI_CD")
						HSI_CD(ORADR) = .GetString(.p_oleRdr, "SKH_HSI_CD")
						MSE_CD(ORADR) = .GetString(.p_oleRdr, "SKH_MSE_CD")
						NTS_CD(ORADR) = .GetString(.p_oleRdr, "SKH_NTS_CD")
						FIL_CHR1(ORADR) = .GetString(.p_oleRdr, "SKH_FIL_CHR1")
						FIL_NUM1(ORADR) = .GetDouble(.p_oleRdr, "SKH_FIL_NUM1")
						If .GetDouble(.p_oleRdr, "SKH_DEN_GAK") >= 0 Then
							SUM_KURO_GAK(ORADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
							SUM_KURO_DEN(ORADR) += 1
						Else
							SUM_AKA_GAK(ORADR) += .GetDouble(.p_oleRdr, "SKH_DEN_GAK")
							SUM_AKA_DEN(ORADR) += 1
						End If
						ORADR = ORADR + 1
					End If
					
					
				Loop
				
				' p_oleRdr is reused for the second query, so it is closed and cleared before
				' reopening.
				.p_oleRdr.Close()
				.p_oleRdr = Nothing
				
			Else
				.p_oleRdr.Close()
				.p_oleRdr = Nothing
			End If
			
			
			'仮想クエリー作成  - スキーマのみ設定
			dstemp.ReadXmlSchema(strSchemaPath)
			
			' Pass two reads strSQL, expected to be the string returned by LPstrMakeSQL, whose
			' ORDER BY matches strSQL2 plus the detail line number.
			If .OpenReader(.p_oleRdr, strSQL) = True Then
				
				Do While .p_oleRdr.Read = True
					' One table row per joined row, so a header with three detail lines yields
					' three rows that repeat the header fields and the same group totals.
					tempDR = dstemp.Tables(0).NewRow
					tempDR.Item("PJ031_SYA_CD") = .GetString(.p_oleRdr, "SKH_SYA_CD")        'ﾁｪｰﾝCD
					tempDR.Item("PJ031_BST_CD") = .GetString(.p_oleRdr, "SKH_BST_CD")        'BTCD
					tempDR.Item("PJ031_MSE_CD") = .GetString(.p_oleRdr, "SKH_MSE_CD")        '店CD
					tempDR.Item("PJ031_SEI_CD") = .GetString(.p_oleRdr, "SKH_SEI_CD") 'メーカーCD
					tempDR.Item("PJ031_TRI_CD") = .GetString(.p_oleRdr, "SKH_TRI_CD")        '取引先CD
					tempDR.Item("PJ031_NOU_DT") = .GetString(.p_oleRdr, "SKH_NOU_DT")       '納品日
					tempDR.Item("PJ031_DEN_NO") = .GetString(.p_oleRdr, "SKH_DEN_NO")          '伝票NO
					tempDR.Item("PJ031_REN_NO") = .GetString(.p_oleRdr, "SKH_REN_NO")       '連番
					tempDR.Item("PJ031_HSI_CD") = .GetString(.p_oleRdr, "SKH_HSI_CD")           '発CD
					tempDR.Item("PJ031_TRI_NM") = .GetString(.p_oleRdr, "SKH_TRI_NM")           '取引先名
					tempDR.Item("PJ031_SKY_DT") = .GetString(.p_oleRdr, "SKH_SKY_DT")       '仕入年月
					'受領日(20240805 顧客要望、その他イシュー管理表#350)
					tempDR.Item("PJ031_TNH_DT") = .GetString(.p_oleRdr, "SKH_TNH_DT")       '顧客要望No.350(20240805)
					tempDR.Item("PJ031_SKY_CNT") = .GetDouble(.p_oleRdr, "SKH_SKY_CNT")      '仕入件数
					tempDR.Item("PJ031_SUM_SKY_GAK") = .GetDouble(.p_oleRdr, "SKH_SKY_GAK") '仕入金額
					tempDR.Item("PJ031_GYO_NO") = .GetString(.p_oleRdr, "SKM_GYO_NO")       '行番号
					tempDR.Item("PJ031_JAN_CD") = .GetString(.p_oleRdr, "SKM_JAN_CD")       'JANCD
					tempDR.Item("PJ031_SHO_CD") = .GetString(.p_oleRdr, "SKM_SHO_CD")       '商品CD
					tempDR.Item("PJ031_SHO_KANA") = .GetString(.p_oleRdr, "SKM_SHO_KANA")   '商品名
					tempDR.Item("PJ031_SKY_GAK") = .GetDouble(.p_oleRdr, "SKM_SKY_GAK")     '仕入原価
					tempDR.Item("PJ031_SKY_SU") = .GetDouble(.p_oleRdr, "SKM_SKY_SU")       '仕入数
					tempDR.Item("PJ031_SKY_TAN") = .GetDouble(.p_oleRdr, "SKM_SKY_TAN")     '仕入単価
					tempDR.Item("PJ031_ROT_KBN") = .GetString(.p_oleRdr, "SKH_ROT_KBN")         'ラウンド区分
					tempDR.Item("PJ031_NTS_CD") = .GetString(.p_oleRdr, "SKH_NTS_CD")
					tempDR.Item("PJ031_SEI_NM") = .GetString(.p_oleRdr, "SKH_SEI_NM")          'メーカー名
					tempDR.Item("PJ031_MSE_NM") = .GetString(.p_oleRdr, "SKH_MSE_NM")          '店名
					tempDR.Item("PJ031_IRISU") = .GetDouble(.p_oleRdr, "SKM_IRISU")        '入数
					tempDR.Item("PJ031_HTN_SU") = .GetDouble(.p_oleRdr, "SKM_HTN_SU")          '発注数
					tempDR.Item("PJ031_HTN_KBN") = .GetString(.p_oleRdr, "SKM_HTN_KBN")        '発注区分
					' Holds this slip's own amount, while the SUM_ columns set below hold totals
					' for its whole group.
					tempDR.Item("PJ031_SUM_DENGAK") = .GetDouble(.p_oleRdr, "SKH_DEN_GAK") ' 伝票金額
					tempDR.Item("PJ031_ZEI_KBN") = .GetString(.p_oleRdr, "SKH_FIL_CHR1") '消費税区分
					tempDR.Item("PJ031_ZEI_RITU") = .GetDouble(.p_oleRdr, "SKH_FIL_NUM1") '消費税率
					
					
					' Here the match uses SEI, HSI, MSE and NTS codes (plus tax class and rate from
					' 201910). Every non-matching partner checked writes zeros, and
					' Exit For keeps the first match. A row with no match keeps zeros.
					For RADR = 0 To HSI_CD.Length - 1
						'相手先をチェックする(20250610)
						SKY_DT = .GetString(.p_oleRdr, "SKH_SKY_DT")
						'処理年月から、28日以降かの判定をおこないクエリを実行する(20250610)
						If SKY_DT >= "201910" Then
							If SEI_CD(RADR) = .GetString(.p_oleRdr, "SKH_SEI_CD") And _
								 HSI_CD(RADR) = .GetString(.p_oleRdr, "SKH_HSI_CD") And _
								 MSE_CD(RADR) = .GetString(.p_oleRdr, "SKH_MSE_CD") And _
								 NTS_CD(RADR) = .GetString(.p_oleRdr, "SKH_NTS_CD") And _
								 FIL_CHR1(RADR) = .GetString(.p_oleRdr, "SKH_FIL_CHR1") And _
								 FIL_NUM1(RADR) = .GetDouble(.p_oleRdr, "SKH_FIL_NUM1") Then
								tempDR.Item("PJ031_SUM_KURODEN") = SUM_KURO_DEN(RADR)  '黒伝票数
								tempDR.Item("PJ031_SUM_AKADEN") = SUM_AKA_DEN(RADR)    '赤伝票数
								tempDR.Item("PJ031_SUM_KUROGAK") = SUM_KURO_GAK(RADR)   '黒金額
								tempDR.Item("PJ031_SUM_AKAGAK") = SUM_AKA_GAK(RADR)     '赤金額
								Exit For
							Else
								'もし一致しない場合は0にする
								tempDR.Item("PJ031_SUM_KURODEN") = 0  '黒伝票数
								tempDR.Item("PJ031_SUM_AKADEN") = 0    '赤伝票数
								tempDR.Item("PJ031_SUM_KUROGAK") = 0   '黒金額
								tempDR.Item("PJ031_SUM_AKAGAK") = 0     '赤金額
							End If
						Else
							If SEI_CD(RADR) = .GetString(.p_oleRdr, "SKH_SEI_CD") And _
								 HSI_CD(RADR) = .GetString(.p_oleRdr, "SKH_HSI_CD") And _
								 MSE_CD(RADR) = .GetString(.p_oleRdr, "SKH_MSE_CD") And _
								 NTS_CD(RADR) = .GetString(.p_oleRdr, "SKH_NTS_CD") Then
								tempDR.Item("PJ031_SUM_KURODEN") = SUM_KURO_DEN(RADR)  '黒伝票数
								tempDR.Item("PJ031_SUM_AKADEN") = SUM_AKA_DEN(RADR)    '赤伝票数
								tempDR.Item("PJ031_SUM_KUROGAK") = SUM_KURO_GAK(RADR)   '黒金額
								tempDR.Item("PJ031_SUM_AKAGAK") = SUM_AKA_GAK(RADR)     '赤金額
								Exit For
							Else
								'もし一致しない場合は0にする
								tempDR.Item("PJ031_SUM_KURODEN") = 0  '黒伝票数
								tempDR.Item("PJ031_SUM_AKADEN") = 0    '赤伝票数
								tempDR.Item("PJ031_SUM_KUROGAK") = 0   '黒金額
								tempDR.Item("PJ031_SUM_AKAGAK") = 0     '赤金額
							End If
						End If
					Next
					
					
					' KENSU counts rows added; it alone decides the return value.
					KENSU += 1
					dstemp.Tables(0).Rows.Add(tempDR)
				Loop
				
				.p_oleRdr.Close()
				.p_oleRdr = Nothing
				
				' Returns False when the query returned no rows; if OpenReader fails, the function
				' is never assigned and also returns False.
				If KENSU = 0 Then
					LPblnCreateDS = False
				Else
					LPblnCreateDS = True
				End If
			Else
				' Closing on the failure path is wrapped so that an error from the reader does not
				' escape.
				Try
					.p_oleRdr.Close()
					.p_oleRdr = Nothing
				Catch
				End Try
			End If
			
			
		End With
		
	End Function
	
	
	'*******************************************************************************
	'2.
	'機能      :SQL文の作成
	'返り値    :SQL文
	'機能説明  :
	'
	'備考      :
	'*******************************************************************************
	Public Function LPstrMakeSQL(ByVal SKY_DT As String, ByVal strWhere As String) As String
		
		'-------------------------------------
		'SQL文の作成
		'-------------------------------------
		Dim strSQL As String = " SELECT * " & vbCrLf
		' LEFT JOIN keeps headers that have no detail lines; the ON clause matches all nine header
		' key columns, including SKH_ADD_DT.
		strSQL = strSQL & "FROM ITTSKH LEFT JOIN ITTSKM ON (" & vbCrLf
		strSQL = strSQL & " ITTSKH.SKH_SYA_CD = ITTSKM.SKM_SYA_CD) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_BST_CD = ITTSKM.SKM_BST_CD) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_MSE_CD = ITTSKM.SKM_MSE_CD) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_SEI_CD = ITTSKM.SKM_SEI_CD) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_TRI_CD = ITTSKM.SKM_TRI_CD) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_NOU_DT = ITTSKM.SKM_NOU_DT) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_DEN_NO = ITTSKM.SKM_DEN_NO) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_REN_NO = ITTSKM.SKM_REN_NO) " & vbCrLf
		strSQL = strSQL & " AND (ITTSKH.SKH_ADD_DT = ITTSKM.SKM_ADD_DT) " & vbCrLf
		strSQL = strSQL & " WHERE ITTSKH.SKH_DEL_F = 0 " & vbCrLf
		' Chain and vendor codes come from ITZ99Z, with single quotes doubled so they stay inside
		' the SQL literal; & "" turns Nothing into an empty string first.
		strSQL = strSQL & " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD & "", "'", "''") & "'" & vbCrLf
		strSQL = strSQL & " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD & "", "'", "''") & "'" & vbCrLf
		If SKY_DT <> String.Empty Then
			' Val makes the year-month numeric, so an empty SKY_DT skips the filter, but a
			' non-numeric one becomes 0.
			strSQL = strSQL & " AND ITTSKH.SKH_SKY_DT = " & Val(SKY_DT) & vbCrLf
		End If
		If strWhere <> String.Empty Then
			' strWhere is appended as given, so it must begin with its own AND and a leading
			' space.
			strSQL = strSQL & strWhere
		End If
		' Sorting by tax code, tax class and rate first keeps rows of the same tax grouping
		' together in the output.
		strSQL = strSQL & " ORDER BY ITTSKH.SKH_NTS_CD,ITTSKH.SKH_FIL_CHR1,ITTSKH.SKH_FIL_NUM1, ITTSKH.SKH_ROT_KBN, ITTSKH.SKH_HSI_CD, ITTSKH.SKH_MSE_CD, ITTSKH.SKH_NOU_DT, ITTSKH.SKH_DEN_NO, ITTSKH.SKH_REN_NO, ITTSKM.SKM_GYO_NO " & vbCrLf
		
		'２次処理用、レコード取得件数を求める為のＳＱＬ文
		strSQL2 = ""
		' Same filters as strSQL but without the detail join, so pass one sees each header exactly
		' once; its ORDER BY is strSQL's minus SKM_GYO_NO.
		strSQL2 = " SELECT * " & vbCrLf
		strSQL2 += "FROM ITTSKH " & vbCrLf
		strSQL2 += " WHERE ITTSKH.SKH_DEL_F = 0 " & vbCrLf
		strSQL2 += " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD & "", "'", "''") & "'" & vbCrLf
		strSQL2 += " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD & "", "'", "''") & "'" & vbCrLf
		If SKY_DT <> String.Empty Then
			strSQL2 += " AND ITTSKH.SKH_SKY_DT = " & Val(SKY_DT) & vbCrLf
		End If
		If strWhere <> String.Empty Then
			strSQL2 += strWhere
		End If
		strSQL2 += " ORDER BY ITTSKH.SKH_NTS_CD,ITTSKH.SKH_FIL_CHR1,ITTSKH.SKH_FIL_NUM1, ITTSKH.SKH_ROT_KBN, ITTSKH.SKH_HSI_CD, ITTSKH.SKH_MSE_CD, ITTSKH.SKH_NOU_DT, ITTSKH.SKH_DEN_NO, ITTSKH.SKH_REN_NO" & vbCrLf
		
		Return strSQL
		
	End Function
	
	
	'2.
	'機能      :SQL文の作成
	'返り値    :なし
	'機能説明  :
	'
	'備考      :
	'*******************************************************************************
	Public Sub LPstrMakeSQL2(ByVal strWhere As String)
		
		'２次処理用、レコード取得件数を求める為のＳＱＬ文
		strSQL2 = ""
		' Unlike LPstrMakeSQL, this adds no SKY_DT condition and returns nothing; any period
		' filter must come inside strWhere, and the caller must supply strSQL for pass two
		' separately.
		strSQL2 = " SELECT * " & vbCrLf
		strSQL2 += "FROM ITTSKH " & vbCrLf
		strSQL2 += " WHERE ITTSKH.SKH_DEL_F = 0 " & vbCrLf
		strSQL2 += " AND ITTSKH.SKH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD & "", "'", "''") & "'" & vbCrLf
		strSQL2 += " AND ITTSKH.SKH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD & "", "'", "''") & "'" & vbCrLf
		If strWhere <> String.Empty Then
			strSQL2 += strWhere
		End If
		strSQL2 += " ORDER BY ITTSKH.SKH_NTS_CD,ITTSKH.SKH_FIL_CHR1,ITTSKH.SKH_FIL_NUM1, ITTSKH.SKH_ROT_KBN, ITTSKH.SKH_HSI_CD, ITTSKH.SKH_MSE_CD, ITTSKH.SKH_NOU_DT, ITTSKH.SKH_DEN_NO, ITTSKH.SKH_REN_NO" & vbCrLf
		
	End Sub
	
End Class

' Builds, without running it, the text of one INSERT statement that adds a single row to ITTDSM,
' taking the key columns from the header row drH and every other value from the edited detail row
' drUpdated. Each value is formatted by LPstrEditSQL, except for the class field p_intCMHNO, the
' timestamp strReceive and a few fixed constants. For external rows whose header DSH_ROT_KBN is
' "3", quantities or amounts whose sign column holds "-" are written negated. Option Strict Off is
' required, because the late-bound DataRow comparisons and the negation of LPstrEditSQL's result
' depend on implicit conversion.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA014

	'************************************************************************************************
	'* 機能      : 流通等データの更新及び新規追加(外部)/SQL文(追加)生成
	'*           : 流通等データの更新及び新規追加(内部)/SQL文(追加)生成
	'* 返り値    : SQL文
	'* 機能説明  : SQL文を生成する
	'* 引数      : drH       - (INP)流通ヘッダーDataRow
	'*           : drUpdated - (INP)編集明細データRow
	'*           : blnGaibu  - (INP)True:外部 False:内部
	'* 備考終了  : 
	'************************************************************************************************
	Private Function LPstrSQLDSMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow, ByVal blnGaibu As Boolean) As String

		Dim strSQL As String
		' Each fragment starts on a new line, so the finished statement can be read line by line
		' when logged or debugged; the line breaks do not change the SQL.
		Dim strCRLF As String = vbCrLf

		' Both flags stay False unless the conditions below are met, so internal calls (blnGaibu
		' False) never negate anything and always write NULL into both sign columns.
		Dim blnUpdSuFu As Boolean = False
		Dim blnUpdKinFu As Boolean = False

		' The IsDBNull test is evaluated before the header value is compared with "3"; a null
		' DSH_ROT_KBN leaves both flags False.
		If blnGaibu And Not IsDBNull(drH("DSH_ROT_KBN")) Then
			If drH("DSH_ROT_KBN") = "3" Then
				' AndAlso stops before the comparison when the field is DBNull, so a null sign
				' counts as "not negative". Example: DSH_ROT_KBN "3", DSM_SU_FU "-" and DSM_KIN_FU
				' null sets only blnUpdSuFu, so quantities are negated and amounts are not.
				blnUpdSuFu = Not IsDBNull(drUpdated("DSM_SU_FU")) AndAlso (drUpdated("DSM_SU_FU") = "-")
				blnUpdKinFu = Not IsDBNull(drUpdated("DSM_KIN_FU")) AndAlso (drUpdated("DSM_KIN_FU") = "-")
			End If
		End If

		' The 80 columns listed here are matched by position with the 80 values appended after
		' VALUES, so adding, removing or reordering a column requires the same change in the value
		' section.
		strSQL = "INSERT INTO ITTDSM("
		strSQL = strSQL & strCRLF & " DSM_SYA_CD"			'車種コード
		strSQL = strSQL & strCRLF & ",DSM_BST_CD"			'部品識別コード
		strSQL = strSQL & strCRLF & ",DSM_MSE_CD"			'メーカー識別コード
		strSQL = strSQL & strCRLF & ",DSM_SEI_CD"			'請求識別コード
		strSQL = strSQL & strCRLF & ",DSM_TRI_CD"			'取引先コード
		strSQL = strSQL & strCRLF & ",DSM_NOU_DT"			'納入日
		strSQL = strSQL & strCRLF & ",DSM_DEN_NO"			'伝票番号
		strSQL = strSQL & strCRLF & ",DSM_REN_NO"			'連番
		strSQL = strSQL & strCRLF & ",DSM_GYO_NO"			'行番号
		strSQL = strSQL & strCRLF & ",DSM_CMH_NO"			'補足行番号(ヘッダー用)
		strSQL = strSQL & strCRLF & ",DSM_HYM_KBN"
		strSQL = strSQL & strCRLF & ",DSM_SKH_KBN"
		strSQL = strSQL & strCRLF & ",DSM_AZA_KBN"
		strSQL = strSQL & strCRLF & ",DSM_SHI_KBN"
		strSQL = strSQL & strCRLF & ",DSM_THA_KBN"
		strSQL = strSQL & strCRLF & ",DSM_JAN_CD"
		strSQL = strSQL & strCRLF & ",DSM_HSH_CD"
		strSQL = strSQL & strCRLF & ",DSM_SHO_CD"
		strSQL = strSQL & strCRLF & ",DSM_KJN_CD"
		strSQL = strSQL & strCRLF & ",DSM_SHO_KANA"
		strSQL = strSQL & strCRLF & ",DSM_SHO_NM"
		strSQL = strSQL & strCRLF & ",DSM_SIZ_CD"
		strSQL = strSQL & strCRLF & ",DSM_IRO_CD"
		strSQL = strSQL & strCRLF & ",DSM_SIZ_KANA"
		strSQL = strSQL & strCRLF & ",DSM_IRO_KANA"
		strSQL = strSQL & strCRLF & ",DSM_HTK_KBN"
		strSQL = strSQL & strCRLF & ",DSM_HDK_KBN"
		strSQL = strSQL & strCRLF & ",DSM_UGI_DAY"
		strSQL = strSQL & strCRLF & ",DSM_USE_DT"
		strSQL = strSQL & strCRLF & ",DSM_UGS_DT"
		strSQL = strSQL & strCRLF & ",DSM_SSZ_DT"
		strSQL = strSQL & strCRLF & ",DSM_SLO_NO"
		strSQL = strSQL & strCRLF & ",DSM_AIT_NO"
		strSQL = strSQL & strCRLF & ",DSM_SU"				'数量
		strSQL = strSQL & strCRLF & ",DSM_HTN_SU"
		strSQL = strSQL & strCRLF & ",DSM_HTN_KBN"
		strSQL = strSQL & strCRLF & ",DSM_IRISU"
		strSQL = strSQL & strCRLF & ",DSM_SU_FU"
		strSQL = strSQL & strCRLF & ",DSM_BAN_SU"
		strSQL = strSQL & strCRLF & ",DSM_KPN_RYU"
		strSQL = strSQL & strCRLF & ",DSM_TEI_SU"
		strSQL = strSQL & strCRLF & ",DSM_TEI_TAN"
		strSQL = strSQL & strCRLF & ",DSM_SEI_GEN"
		strSQL = strSQL & strCRLF & ",DSM_GEN_TAN"
		strSQL = strSQL & strCRLF & ",DSM_BAI_TAN"
		strSQL = strSQL & strCRLF & ",DSM_KIN_FU"
		strSQL = strSQL & strCRLF & ",DSM_SEI_GNK"
		strSQL = strSQL & strCRLF & ",DSM_GEN_GAK"
		strSQL = strSQL & strCRLF & ",DSM_BAI_GAK"
		strSQL = strSQL & strCRLF & ",DSM_TEI_GNK"
		strSQL = strSQL & strCRLF & ",DSM_TEI_BIK"
		strSQL = strSQL & strCRLF & ",DSM_EDI_SU"			'手入力数量
		strSQL = strSQL & strCRLF & ",DSM_EDI_TAN"			'	単価
		strSQL = strSQL & strCRLF & ",DSM_EDI_GNK"			'	金額
		strSQL = strSQL & strCRLF & ",DSM_EDI_BIK"			'	備考
		strSQL = strSQL & strCRLF & ",DSM_ZEI_KBN"
		strSQL = strSQL & strCRLF & ",DSM_ZEI_RIT"
		strSQL = strSQL & strCRLF & ",DSM_KUN_KBN"
		strSQL = strSQL & strCRLF & ",DSM_KUN_RIT"
		strSQL = strSQL & strCRLF & ",DSM_PAR_MSU"
		strSQL = strSQL & strCRLF & ",DSM_PAR_DSU"
		strSQL = strSQL & strCRLF & ",DSM_FIL_CHR1"
		strSQL = strSQL & strCRLF & ",DSM_FIL_CHR2"
		strSQL = strSQL & strCRLF & ",DSM_FIL_CHR3"
		strSQL = strSQL & strCRLF & ",DSM_FIL_CHR4"
		strSQL = strSQL & strCRLF & ",DSM_FIL_CHR5"
		strSQL = strSQL & strCRLF & ",DSM_FIL_NUM1"
		strSQL = strSQL & strCRLF & ",DSM_FIL_NUM2"
		strSQL = strSQL & strCRLF & ",DSM_FIL_NUM3"
		strSQL = strSQL & strCRLF & ",DSM_FIL_NUM4"
		strSQL = strSQL & strCRLF & ",DSM_FIL_NUM5"
		strSQL = strSQL & strCRLF & ",DSM_JTS_DT"
		strSQL = strSQL & strCRLF & ",DSM_SEI_DT"
		strSQL = strSQL & strCRLF & ",DSM_SHO_DT"			'処理年月日
		strSQL = strSQL & strCRLF & ",DSM_SEI_GYO"
		strSQL = strSQL & strCRLF & ",DSM_ADD_KBN"
		strSQL = strSQL & strCRLF & ",DSM_ADD_DT"
		strSQL = strSQL & strCRLF & ",DSM_UPD_KBN"
		strSQL = strSQL & strCRLF & ",DSM_UPD_DT"
		strSQL = strSQL & strCRLF & ",DSM_DEL_F"
		strSQL = strSQL & strCRLF & ") VALUES ("

		' The first eight key values come from the header row, so every detail row inserted for
		' the same header shares the same vehicle, identification, supplier, delivery date, slip
		' and sequence keys.
		strSQL = strSQL & strCRLF & "  " & LPstrEditSQL(drH("DSH_SYA_CD"), True)												'	車種
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_BST_CD"), True)													'	部品識別コード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_MSE_CD"), True)													'	メーカー識別コード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_SEI_CD"), True)													'	請求識別コード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_TRI_CD"), True)													'	取引先
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_NOU_DT"), False)												'	納入日
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_DEN_NO"), True)													'	伝票番号
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drH("DSH_REN_NO"), True)													'	連番
		' The second argument of LPstrEditSQL is True for code or text columns and False for dates
		' and numbers throughout this method.
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_GYO_NO"), False)											'	明細
		' Written as a bare number from the class field, not through LPstrEditSQL, so whatever
		' p_intCMHNO holds when this method is called is stored for every detail row built in that
		' call.
		strSQL = strSQL & strCRLF & ", " & p_intCMHNO.ToString																	'	補足行番号

		' External calls pass two extra arguments (True, "0") for these classification columns,
		' and again for the two below; internal calls use the plain two-argument form.
		If blnGaibu Then
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HYM_KBN"), True, True, "0")							'	補足明細
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SKH_KBN"), True, True, "0")							'	作成
		Else
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HYM_KBN"), True)										'	補足明細
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SKH_KBN"), True)										'	作成
		End If

		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_AZA_KBN"), True)											'	値上げ値下げFLG
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SHI_KBN"), True)											'	支給品FLG
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_THA_KBN"), True)											'	他仕入FLG
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_JAN_CD"), True)											'	jancode
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HSH_CD"), True)											'	品種コード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SHO_CD"), True)											'	商品コード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_KJN_CD"), True)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SHO_KANA"), True)										'	商品名
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SHO_NM"), True)											'	商品名
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SIZ_CD"), True)											'	サイズコード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_IRO_CD"), True)											'	色コード
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SIZ_KANA"), True)										'	サイズ
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_IRO_KANA"), True)										'	色
		' Same external/internal split as the two classification columns above, applied to
		' DSM_HTK_KBN and DSM_HDK_KBN.
		If blnGaibu Then
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HTK_KBN"), True, True, "0")							'	仮伝区分
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HDK_KBN"), True, True, "0")							'	返品区分
		Else
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HTK_KBN"), True)										'	仮伝区分
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HDK_KBN"), True)										'	返品区分
		End If

		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_UGI_DAY"), False)										'	受注日
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_USE_DT"), False)											'	受注発生日
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_UGS_DT"), False)											'	売上入力日
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SSZ_DT"), False)											'	仕入入力日
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SLO_NO"), True)											'	売上№
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_AIT_NO"), True)											'	相手先売上№

		'戻伝区分="-"の場合、数量は符号を反転させて書き込む。2010,4,22
		If blnUpdSuFu Then
			' The formatted text is multiplied by -1 through implicit conversion, so this
			' formatting has to yield numeric text. Example: DSM_SU 12 is stored as -12.
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_SU"), False) * (-1))   						'	数量
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_HTN_SU"), False) * (-1))						'	発注数量
		Else
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SU"), False)											'	数量
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HTN_SU"), False)										'	発注数量
		End If
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HTN_KBN"), True)											'	発注区分
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_IRISU"), False)											'	入数

		' The sign column gets the row's own "-" only when the quantities were negated; in every
		' other case it receives NULL, even if the detail row holds a value there.
		If blnUpdSuFu Then
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SU_FU"), True)										'	数量符号
		Else
			strSQL = strSQL & strCRLF & ", NULL"
		End If

		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_BAN_SU"), False)											'	パック数量
		' DSM_KPN_RYU is always inserted as NULL, whatever the detail row contains.
		strSQL = strSQL & strCRLF & ", NULL"																					'	換算率適用

		'戻伝区分="-"の場合、数量の符号を反転させて書き込む
		'加えて、定数数量にも同じ値を書き込む	2010,4,22
		If blnUpdSuFu Then
			' By position these two values land in DSM_TEI_SU and DSM_TEI_TAN, so both copy DSM_SU
			' and DSM_HTN_SU, negated under the same condition as the quantities above. Example:
			' DSM_SU 12 with a "-" sign fills both DSM_SU and DSM_TEI_SU with -12.
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_SU"), False) * (-1))							'	定数数量
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_HTN_SU"), False) * (-1))
		Else
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SU"), False)											'	定数数量
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_HTN_SU"), False)
		End If

		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SEI_GEN"), False)										'	請求原価
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_GEN_TAN"), False)										'	原単価
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_BAI_TAN"), False)										'	売単価

		' Like the quantity sign, DSM_KIN_FU keeps its "-" only when the amounts below are
		' negated; otherwise it is NULL.
		If blnUpdKinFu Then
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_KIN_FU"), True)										'	金額符号
		Else
			strSQL = strSQL & strCRLF & ", NULL"
		End If

		'戻伝区分="-"の場合、請求額の符号を反転させて書き込む	2010,4,22
		If blnUpdKinFu Then
			' The negation is driven by blnUpdKinFu, independent of the quantity flag. Example:
			' DSM_BAI_GAK 3000 with DSM_KIN_FU "-" on an external return-type-3 header is stored
			' as -3000.
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_SEI_GNK"), False) * (-1))						'	請求額
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_GEN_GAK"), False) * (-1))						'	原価額
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_BAI_GAK"), False) * (-1))						'	売上額
		Else
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SEI_GNK"), False)										'	請求額
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_GEN_GAK"), False)										'	原価額
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_BAI_GAK"), False)										'	売上額
		End If

		'戻伝区分="-"の場合、定数原価額、定数売上額にも符号を反転させて書き込む	2010,4,22
		If blnUpdKinFu Then
			' By position these fill DSM_TEI_GNK and DSM_TEI_BIK, duplicating the cost and sales
			' amounts with the same sign handling, so both pairs of columns always agree in sign.
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_GEN_GAK"), False) * (-1))						'	定数原価額
			strSQL = strSQL & strCRLF & ", " & CStr(LPstrEditSQL(drUpdated("DSM_BAI_GAK"), False) * (-1))						'	定数売上額
		Else
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_GEN_GAK"), False)										'	定数原価額
			strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_BAI_GAK"), False)										'	定数売上額
		End If

		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_EDI_SU"), False)											'	入力数量
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_EDI_TAN"), False)										'	入力単価
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_EDI_GNK"), False)										'	入力額
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_EDI_BIK"), False)										'	入力備考
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_ZEI_KBN"), True)											'	税区分
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_ZEI_RIT"), False)										'	税率
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_KUN_KBN"), True)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_KUN_RIT"), False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_PAR_MSU"), False)										'	PAR前月数量
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_PAR_DSU"), False)										'	PAR当月数量
		' Only the five character filler columns pass an explicit third argument of False; the
		' numeric fillers use the two-argument form.
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_CHR1"), True, False)									'	フィラー
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_CHR2"), True, False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_CHR3"), True, False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_CHR4"), True, False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_CHR5"), True, False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_NUM1"), False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_NUM2"), False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_NUM3"), False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_NUM4"), False)
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_FIL_NUM5"), False)		'フィラー
		' By position this NULL goes into DSM_JTS_DT.
		strSQL = strSQL & strCRLF & ", NULL"																					'	時間
		' DSM_SSZ_DT is read a second time here, and by position this value fills DSM_SEI_DT, so
		' that column repeats the purchase input date written earlier.
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SSZ_DT"), False)											'	ST入力日	2009,11,25
		strSQL = strSQL & strCRLF & ", " & LPstrEditSQL(drUpdated("DSM_SHO_DT"), False)											'	処理年月日
		' The billing line number always starts at 0 for a newly inserted row.
		strSQL = strSQL & strCRLF & ", " & 0																					'	請求行
		strSQL = strSQL & strCRLF & ", " & "2"																					'	追加区分
		' The same strReceive value fills both the added and updated timestamps, quoted directly,
		' so a new row shows identical add and update times, and both class codes are fixed at
		' "2".
		strSQL = strSQL & strCRLF & ",'" & strReceive & "'"																		'		   日時
		strSQL = strSQL & strCRLF & ", " & "2"																					'	更新区分
		strSQL = strSQL & strCRLF & ",'" & strReceive & "'"																		'		   日時
		' The delete flag always starts at "0" for a new row.
		strSQL = strSQL & strCRLF & ", " & "0"																					'	削除フラグ
		strSQL = strSQL & strCRLF & ") "

		' The caller receives the finished statement text; executing it is left to the caller.
		LPstrSQLDSMIns = strSQL

	End Function

End Class

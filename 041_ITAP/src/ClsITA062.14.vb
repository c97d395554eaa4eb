' Builds the text of one INSERT statement for the ITTDSH table from a single DataRow and returns
' it, leaving execution to the caller. The column list and the VALUES list are appended in two
' separate passes, so both must keep the same order and the same count: a column added, removed or
' moved in one pass needs the matching edit in the other. Most values go through LPstrEditSQL. The
' rest come from form state (cboDen, strSSG_KBN, strNow), from the shared ITZ99Z object, or from
' literals fixed here. A GenGakRoundingFile check chooses between two sources for DSH_SSG_KBN.
Partial Public Class ClsITA062
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' ＳＱＬ文事前処理（受託データ追加文）
	''' </summary>
	''' <param name="drUpdated">[IN] 更新するデータ</param>
	''' <returns>ＳＱＬ文</returns>
	''' <remarks></remarks>
	Private Function LPstrSQLDSHIns(ByRef drUpdated As DataRow) As String

		' The statement is built by repeated string concatenation, so each step creates a new
		' string from the whole text built so far.
		Dim strSQL As String		'ＳＱＬ文
		' Every fragment starts with CRLF, so each column and each value sits on its own line of
		' the finished text; the line breaks change only its layout.
		Dim strCrLf As String = ControlChars.CrLf


		'受託データ追加ＳＱＬ文
		strSQL = "INSERT INTO ITTDSH("
		'[KEY]			'ｼｽﾃﾑｴﾘｱｰ
		strSQL = strSQL & strCrLf & " DSH_SYA_CD"			'車庫コード
		strSQL = strSQL & strCrLf & ",DSH_BST_CD"			'部締日コード
		strSQL = strSQL & strCrLf & ",DSH_MSE_CD"			'元請先コード
		strSQL = strSQL & strCrLf & ",DSH_SEI_CD"			'請求先コード
		strSQL = strSQL & strCrLf & ",DSH_TRI_CD"			'取引先コード
		strSQL = strSQL & strCrLf & ",DSH_NOU_DT"			'納品日
		strSQL = strSQL & strCrLf & ",DSH_DEN_NO"			'伝票番号
		strSQL = strSQL & strCrLf & ",DSH_REN_NO"			'連番
		strSQL = strSQL & strCrLf & ",DSH_CMH_NO"			'コマ№
		strSQL = strSQL & strCrLf & ",DSH_SOU_CD"			'走行区分(15:車庫_社員コード)
		strSQL = strSQL & strCrLf & ",DSH_DSY_NO"			'電車No.
		strSQL = strSQL & strCrLf & ",DSH_ACT_CD"			'ActionCD
		strSQL = strSQL & strCrLf & ",DSH_GYO_MSG"			'行情報メッセージ
		strSQL = strSQL & strCrLf & ",DSH_DAT_DT"			'データ受信日時
		strSQL = strSQL & strCrLf & ",DSH_HAT_DT"			'発日時
		strSQL = strSQL & strCrLf & ",DSH_SAN_DT"			'完日時
		strSQL = strSQL & strCrLf & ",DSH_KIN_TIM"			'時間
		strSQL = strSQL & strCrLf & ",DSH_TOK_KBN"			'特品_分類区分
		strSQL = strSQL & strCrLf & ",DSH_KIK_CD"			'（期間）_期間
		strSQL = strSQL & strCrLf & ",DSH_BUN_CD"			'（分類）_分類
		strSQL = strSQL & strCrLf & ",DSH_DEN_KBN"			'処理状況区分
		strSQL = strSQL & strCrLf & ",DSH_KTO_CD"			'回転区分
		strSQL = strSQL & strCrLf & ",DSH_URI_CD"			'売上区分
		strSQL = strSQL & strCrLf & ",DSH_NRU_CD"			'入力区分
		strSQL = strSQL & strCrLf & ",DSH_BIN"				'便
		strSQL = strSQL & strCrLf & ",DSH_NBA_CD"			'荷場コード(倉庫コード)
		strSQL = strSQL & strCrLf & ",DSH_MSG"				'メッセージ(450)
		strSQL = strSQL & strCrLf & ",DSH_DNH_KBN"			'伝票発行区分
		strSQL = strSQL & strCrLf & ",DSH_NMH_KBN"			'明細発行区分
		strSQL = strSQL & strCrLf & ",DSH_BJH_KBN"			'分類発行区分
		strSQL = strSQL & strCrLf & ",DSH_TA_KBN"			'他支払区分
		strSQL = strSQL & strCrLf & ",DSH_NDN_KBN"			'サイン区分（サイン必要）
		strSQL = strSQL & strCrLf & ",DSH_ROT_KBN"			'履歴表示区分(3=配送完了）
		strSQL = strSQL & strCrLf & ",DSH_NSK_MSG"			'入力者情報(45)
		strSQL = strSQL & strCrLf & ",DSH_SSG_KBN"			'処理状態区分
		strSQL = strSQL & strCrLf & ",DSH_SWB_CD"			'請求部門コード
		strSQL = strSQL & strCrLf & ",DSH_NOK_CD"			'納品先コード
		strSQL = strSQL & strCrLf & ",DSH_SWK_KBN"			'請求区分
		strSQL = strSQL & strCrLf & ",DSH_JCK_CD"			'認識コード
		strSQL = strSQL & strCrLf & ",DSH_JUN_KANA"			'荷主名カナ
		strSQL = strSQL & strCrLf & ",DSH_JUN_NM"			'荷主名
		strSQL = strSQL & strCrLf & ",DSH_SSB_CD"			'請求部課コード
		strSQL = strSQL & strCrLf & ",DSH_NTS_CD"			'納品先店コード
		strSQL = strSQL & strCrLf & ",DSH_SYA_KANA"			'車庫名カナ
		strSQL = strSQL & strCrLf & ",DSH_SYA_NM"			'車庫名
		strSQL = strSQL & strCrLf & ",DSH_SEI_KANA"			'請求先名カナ
		strSQL = strSQL & strCrLf & ",DSH_SEI_NM"			'請求先名
		strSQL = strSQL & strCrLf & ",DSH_MSE_KANA"			'元請先カナ
		strSQL = strSQL & strCrLf & ",DSH_MSE_NM"			'元請先名
		strSQL = strSQL & strCrLf & ",DSH_HSI_CD"			'配車支店コード
		strSQL = strSQL & strCrLf & ",DSH_NOS_CD"			'納品証発行支店コード
		strSQL = strSQL & strCrLf & ",DSH_NOS_KANA"			'納品証発行支店名カナ
		strSQL = strSQL & strCrLf & ",DSH_NOS_NM"			'納品証発行支店名
		strSQL = strSQL & strCrLf & ",DSH_TNO_KBN"			'取戻し伝票区分(0=なし,1=荷主より,2=相手より)
		strSQL = strSQL & strCrLf & ",DSH_TNS_JUS"			'納品先住所(30)
		strSQL = strSQL & strCrLf & ",DSH_TNS_TEL"			'納品先TEL№
		strSQL = strSQL & strCrLf & ",DSH_SHU_DT"			'期日 = 納品日+請求区分にもとづく日数
		strSQL = strSQL & strCrLf & ",DSH_KAG_NO"			'得意先管理№
		strSQL = strSQL & strCrLf & ",DSH_OKR_NO"			'送状№
		strSQL = strSQL & strCrLf & ",DSH_BUT_MSG"			'物件メッセージ(210)
		strSQL = strSQL & strCrLf & ",DSH_USO_CD"			'運送店コード
		strSQL = strSQL & strCrLf & ",DSH_USO_NM"			'運送店名
		strSQL = strSQL & strCrLf & ",DSH_USO_REN"			'運送伝票連番
		strSQL = strSQL & strCrLf & ",DSH_FIL_CHR1"			'フィールド1<-31列目の1/2個じゃ
		strSQL = strSQL & strCrLf & ",DSH_FIL_CHR2"
		strSQL = strSQL & strCrLf & ",DSH_FIL_CHR3"
		strSQL = strSQL & strCrLf & ",DSH_FIL_CHR4"
		strSQL = strSQL & strCrLf & ",DSH_FIL_CHR5"
		strSQL = strSQL & strCrLf & ",DSH_FIL_NUM1"		'分類金数量等
		strSQL = strSQL & strCrLf & ",DSH_FIL_NUM2"
		strSQL = strSQL & strCrLf & ",DSH_FIL_NUM3"
		strSQL = strSQL & strCrLf & ",DSH_FIL_NUM4"
		strSQL = strSQL & strCrLf & ",DSH_FIL_NUM5"
		strSQL = strSQL & strCrLf & ",DSH_TNH_DT"			'伝票発行日時
		strSQL = strSQL & strCrLf & ",DSH_RCV_DT"			'受取日時
		strSQL = strSQL & strCrLf & ",DSH_TEL_DT"			'着電日時
		strSQL = strSQL & strCrLf & ",DSH_JTS_DT"			'受取伝送日時
		strSQL = strSQL & strCrLf & ",DSH_PRF_DT"			'プレ日時
		strSQL = strSQL & strCrLf & ",DSH_DHK_DT"			'日配日時
		strSQL = strSQL & strCrLf & ",DSH_SPN_DT"			'配送開始日時
		strSQL = strSQL & strCrLf & ",DSH_MPN_DT"			'配完日時
		strSQL = strSQL & strCrLf & ",DSH_BJH_DT"			'分類発行日時
		strSQL = strSQL & strCrLf & ",DSH_NMH_DT"			'明細発行日時
		strSQL = strSQL & strCrLf & ",DSH_SHK_DT"			'送信日時
		strSQL = strSQL & strCrLf & ",DSH_SHS_DT"			'受信日時
		strSQL = strSQL & strCrLf & ",DSH_ADD_KBN"			'追加機能区分
		strSQL = strSQL & strCrLf & ",DSH_ADD_DT"			'追加日時
		strSQL = strSQL & strCrLf & ",DSH_UPD_KBN"			'更新機能区分
		strSQL = strSQL & strCrLf & ",DSH_UPD_DT"			'更新日時
		strSQL = strSQL & strCrLf & ",DSH_DEL_F"			'削除フラグ
		' The column list ends here and the values begin. From this point each appended value
		' fills the column in the same position above, so the two lists must stay aligned one to
		' one.
		strSQL = strSQL & strCrLf & ") VALUES ("

		' The first column ignores drUpdated. It takes ITZ99Z.p_strChainCD and wraps it in quotes
		' here rather than passing it through LPstrEditSQL.
		strSQL = strSQL & strCrLf & " '" & ITZ99Z.p_strChainCD & "'"					'DSH_SYA_CD
		' Row values are read by column name, so drUpdated must contain every DSH_ column named
		' below. Calls that pass only the item use LPstrEditSQL's defaults for its other
		' arguments.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_BST_CD"))			'DSH_BST_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_MSE_CD"))			'DSH_MSE_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SEI_CD"))			'DSH_SEI_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_TRI_CD"))			'DSH_TRI_CD
		' Date-like columns such as DSH_NOU_DT pass False as the second argument to LPstrEditSQL,
		' while the plain code and name columns leave it at its default.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NOU_DT"), False)			'DSH_NOU_DT

		'伝票番号・連番・コマ№は登録時に新規を求める
		strSQL = strSQL & strCrLf & ",'" & ITZ99Z.p_ITZ09A.ReSNGL(Me.cboDen.Text) & "'"	'DSH_DEN_NO
		' DSH_REN_NO passes True, True and a ten-zero string as the last three arguments to
		' LPstrEditSQL. No other call in this method uses that combination.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_REN_NO"), True, True, "0000000000")				'DSH_REN_NO
		' DSH_CMH_NO never reads the row: it is always the unquoted number 0.
		strSQL = strSQL & strCrLf & ", " & CStr(0)				'DSH_CMH_NO	'<--ハードデフォルト

		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SOU_CD"))			'DSH_SOU_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_DSY_NO"))			'DSH_DSY_NO
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_ACT_CD"))			'DSH_ACT_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_GYO_MSG"))			'DSH_GYO_MSG
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_DAT_DT"), False)			'DSH_DAT_DT
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_HAT_DT"), False)			'DSH_HAT_DT
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SAN_DT"), False)			'DSH_SAN_DT
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_KIN_TIM"))			'DSH_KIN_TIM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_TOK_KBN"))			'DSH_TOK_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_KIK_CD"))			'DSH_KIK_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_BUN_CD"))			'DSH_BUN_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_DEN_KBN"))			'DSH_DEN_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_KTO_CD"))			'DSH_KTO_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_URI_CD"))			'DSH_URI_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NRU_CD"))			'DSH_NRU_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_BIN"))			'DSH_BIN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NBA_CD"))			'DSH_NBA_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_MSG"))			'DSH_MSG
		' These four flag columns pass True, True and a one-character fallback. DSH_DNH_KBN gets
		' "0" and the next three get "1", so changing one fallback does not change the others.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_DNH_KBN"), True, True, "0")	'DSH_DNH_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NMH_KBN"), True, True, "1")	'DSH_NMH_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_BJH_KBN"), True, True, "1")	'DSH_BJH_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_TA_KBN"), True, True, "1")	'DSH_TA_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NDN_KBN"))			'DSH_NDN_KBN
		' DSH_ROT_KBN is always the literal '3', whatever the row holds in that column.
		strSQL = strSQL & strCrLf & ", '3'"												'DSH_ROT_KBN<-ハードデフォルト配送完了
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NSK_MSG"))			'DSH_NSK_MSG

		' intWOU_DT holds the value that GenGakRoundingFile supplies. It is compared against the
		' delivery date below to choose DSH_SSG_KBN.
		Dim intWOU_DT As Integer

		' Setting intWOU_DT to 0 before the call means that if GenGakRoundingFile returns True
		' without changing it, every delivery date of 0 or more selects '1'.
		intWOU_DT = 0
		' When this returns False, DSH_SSG_KBN falls back to strSSG_KBN without any date
		' comparison.
		If GenGakRoundingFile(intWOU_DT) Then
			' The row's delivery date is turned into an integer by GetIntegerItem. For example,
			' with intWOU_DT = 500, a date value of 600 gives '1', while a date value of 400 gives
			' strSSG_KBN.
			If intWOU_DT <= GetIntegerItem(drUpdated.Item("DSH_NOU_DT")) Then
				strSQL = strSQL & strCrLf & ", '1'"												'DSH_SSG_KBN
			Else
				' strSSG_KBN is a form field wrapped in quotes here as it stands. Both the else
				' branch below and this branch write the same text, so the field must hold its
				' intended value before this method runs.
				strSQL = strSQL & strCrLf & ", '" & Me.strSSG_KBN & "'"												'DSH_SSG_KBN
			End If
		Else
			strSQL = strSQL & strCrLf & ", '" & Me.strSSG_KBN & "'"												'DSH_SSG_KBN
		End If

		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SWB_CD"))			'DSH_SWB_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NOK_CD"))			'DSH_NOK_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SWK_KBN"))			'DSH_SWK_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_JCK_CD"))			'DSH_JCK_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_JUN_KANA"))			'DSH_JUN_KANA
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_JUN_NM"))			'DSH_JUN_NM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SSB_CD"))			'DSH_SSB_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NTS_CD"))			'DSH_NTS_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SYA_KANA"))			'DSH_SYA_KANA
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SYA_NM"))			'DSH_SYA_NM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SEI_KANA"))			'DSH_SEI_KANA
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SEI_NM"))			'DSH_SEI_NM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_MSE_KANA"))			'DSH_MSE_KANA
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_MSE_NM"))			'DSH_MSE_NM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_HSI_CD"))			'DSH_HSI_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NOS_CD"))			'DSH_NOS_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NOS_KANA"))			'DSH_NOS_KANA
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NOS_NM"))			'DSH_NOS_NM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_TNO_KBN"))			'DSH_TNO_KBN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_TNS_JUS"))			'DSH_TNS_JUS
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_TNS_TEL"))			'DSH_TNS_TEL
		' DSH_SHU_DT is the only date column here that also passes True and a fallback of CStr(0),
		' which is "0", to LPstrEditSQL.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_SHU_DT"), False, True, CStr(0))				'DSH_SHU_DT
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_KAG_NO"))			'DSH_KAG_NO
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_OKR_NO"))			'DSH_OKR_NO
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_BUT_MSG"))			'DSH_BUT_MSG
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_USO_CD"))			'DSH_USO_CD
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_USO_NM"))			'DSH_USO_NM
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_USO_REN"))			'DSH_USO_REN
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_CHR1"))			'DSH_FIL_CHR1
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_CHR2"))			'DSH_FIL_CHR2
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_CHR3"))			'DSH_FIL_CHR3
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_CHR4"))			'DSH_FIL_CHR4
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_CHR5"))			'DSH_FIL_CHR5
		' The five numeric filler columns pass False and True but no fourth argument, so
		' LPstrEditSQL's own default applies as the fallback.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_NUM1"), False, True)	'DSH_FIL_NUM1
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_NUM2"), False, True)	'DSH_FIL_NUM2
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_NUM3"), False, True)	'DSH_FIL_NUM3
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_NUM4"), False, True)	'DSH_FIL_NUM4
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_FIL_NUM5"), False, True)	'DSH_FIL_NUM5
		' DSH_TNH_DT is filled from DSH_NOU_DT, not from a DSH_TNH_DT item, so whatever the row
		' holds for DSH_TNH_DT is not written.
		strSQL = strSQL & strCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSH_NOU_DT"), False)			'DSH_TNH_DT←納品日
		' DSH_RCV_DT and the later time columns through DSH_SHS_DT are always inserted as SQL NULL
		' on a new row.
		strSQL = strSQL & strCrLf & ",NULL"														'DSH_RCV_DT←
		' strNow fills DSH_TEL_DT, DSH_ADD_DT and DSH_UPD_DT, so all three receive identical text.
		' It is quoted directly, so it must already be in a form the database accepts as a date.
		strSQL = strSQL & strCrLf & ",'" & strNow & "'"											'DSH_TEL_DT←着電日時
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_JTS_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_PRF_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_DHK_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_SPN_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_MPN_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_BJH_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_NMH_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_SHK_DT←
		strSQL = strSQL & strCrLf & ", NULL"													'DSH_SHS_DT←
		' DSH_ADD_KBN and DSH_UPD_KBN are both fixed at 1 here.
		strSQL = strSQL & strCrLf & ", 1"														'DSH_ADD_KBN
		strSQL = strSQL & strCrLf & ",'" & strNow & "'"											'DSH_ADD_DT
		strSQL = strSQL & strCrLf & ", 1"														'DSH_UPD_KBN
		strSQL = strSQL & strCrLf & ",'" & strNow & "'"											'DSH_UPD_DT
		' A new row always starts with DSH_DEL_F = 0.
		strSQL = strSQL & strCrLf & ", 0"														'DSH_DEL_F = 0: 使用
		' The closing parenthesis ends the text with a trailing space and no statement terminator.
		strSQL = strSQL & strCrLf & ") "

		' Only the SQL text is returned. Nothing in this method touches the database, and
		' drUpdated is read but never assigned, although it is passed ByRef.
		Return strSQL

	End Function

End Class

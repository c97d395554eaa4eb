' Builds the text of one INSERT statement that adds a single record to the ITTDNM table, using a
' header row and an edited detail row. Column names are appended first and values second, one per
' CRLF-separated line, so both lists must stay in the same order and the same count, 51 each. Most
' values pass through LPstrEditSQL. The rest come from ITZ99Z settings, the cboDen combo box text,
' the class fields strDNH_DAT_KBN, strNow and strTA_KBN, or fixed literals. Those fields are only
' read here, so they must be set before the call, and the statement is returned rather than
' executed.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z
Imports ITBP.ClsITB00Z
Imports ITEP.ClsITE01W
Imports ITOP.ClsITO01W
Imports ITYP.ClsITY01W
Imports ITZP.ClsCommon


Partial Public Class CLSITA064
	Inherits System.Windows.Forms.Form

	'共通クラス

	'退避用

	''=========================================================================
	''機能      :INSERT文生成（納品明細）
	''
	''返り値    :生成されたINSERT文
	''
	''機能説明  :パラメータで渡されたデータの値をフィールドに設定したINSERT文を
	''          ：作成する。
	''
	''備考      :
	''          :
	''=========================================================================
	Private Function LPstrSQLDNMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
		'Ver.14.1.3 SJ入荷確定対応 Start
		''Ver.2.3 2009.06.09 changed INSERTに字僧ファイル色々追加
		Dim strSQL_Insert As String
		' The column list starts here; any column added or removed must get a matching value at
		' the same position in the VALUES part below, or the statement will fail.
		strSQL_Insert = "INSERT INTO ITTDNM("
		strSQL_Insert = strSQL_Insert & vbCrLf & " DNM_SYA_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_BST_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_GRP_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_MSE_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TRI_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_NOU_DT"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_DEN_NO"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_DEN_EDA"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_GYO_NO"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_CMH_NO"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_DAT_KBN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_JAN_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_SHO_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_HSH_CD"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_SHO_NM"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_SHO_KKK"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_SHO_IRO"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_SHO_SIZ"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_IRISU"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_HTN_SU"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TANI"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_SU"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_GEN_TAN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_BAI_TAN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_OPT_TAN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_GEN_GAK"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_BAI_GAK"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_SU"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_HTN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_GEN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_BAI"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_OPT"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_GNK"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_TEI_BIK"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_KPN_RYU"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_CHR1"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_CHR2"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_CHR3"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_CHR4"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_CHR5"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_NUM1"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_NUM2"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_NUM3"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_NUM4"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_FIL_NUM5"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_JTS_DT"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_ADD_KBN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_ADD_DT"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_UPD_KBN"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_UPD_DT"
		strSQL_Insert = strSQL_Insert & vbCrLf & ",DNM_DEL_F"
		' Switching from columns to values; the first value, the chain code from ITZ99Z, is the
		' only one written without a leading comma.
		strSQL_Insert = strSQL_Insert & vbCrLf & ") VALUES ("
		'Ver.14.1.3 SJ入荷確定対応 End
		strSQL_Insert = strSQL_Insert & vbCrLf & " '" & ITZ99Z.p_strChainCD & "'"      'DNM_SYA_CD
		' Store keys and the delivery date come from the header row drH, while the line data after
		' the slip number comes from drUpdated. The second argument to LPstrEditSQL is True for
		' code and name columns and False for quantities, prices, amounts and the date.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drH("DNH_BST_CD"), True, False, "")     'DNM_BST_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drH("DNH_GRP_CD"), True, False, "")     'DNM_GRP_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drH("DNH_MSE_CD"), True, False, "")     'DNM_MSE_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ",'" & ITZ99Z.p_strVenderCD & "'"           'DNM_TRI_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drH("DNH_NOU_DT"), False, False, "")  'DNM_NOU_DT
		' The slip number is taken from the combo box text with single quotes doubled, so a text
		' of AB'1 becomes 'AB''1' in the statement.
		strSQL_Insert = strSQL_Insert & vbCrLf & ",'" & Replace(cboDen.Text, "'", "''") & "'"                 'DNM_DEN_NO
		'Ver.3.2 2009.11.17　デフォルト登録を’とする　Start
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "0"                               'DNM_DEN_EDA
		'Ver.3.2 2009.11.17　デフォルト登録を’とする　End
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GYO_NO"), True, False, "")  'DNM_GYO_NO
		' Fixed 0 written unquoted as a numeric literal; the data kind on the next line comes from
		' the strDNH_DAT_KBN field and is wrapped in quotes as stored.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "0"    'DNM_CMH_NO
		strSQL_Insert = strSQL_Insert & vbCrLf & ",'" & strDNH_DAT_KBN & "'"    'DNM_DAT_KBN
		' Product identity and description columns copy the same-named fields of the edited detail
		' row, each with the text flag set.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_JAN_CD"), True, False, "")      'DNM_JAN_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_CD"), True, False, "")      'DNM_SHO_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HSH_CD"), True, False, "")      'DNM_HSH_CD
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_NM"), True, False, "")      'DNM_SHO_NM
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_KKK"), True, False, "")      'DNM_SHO_KKK
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_IRO"), True, False, "")      'DNM_SHO_IRO
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_SIZ"), True, False, "")      'DNM_SHO_SIZ
		' Pack quantity, quantities and unit prices copy the edited row's values with the numeric
		' flag, so whatever the user changed on the screen is what gets stored.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_IRISU"), False, False, "")       'DNM_IRISU
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "")       'DNM_HTN_SU
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_TANI"), True, False, "")       'DNM_TANI
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "")            'DNM_SU
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, False, "")        'DNM_GEN_TAN
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, False, "")        'DNM_BAI_TAN
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, False, "")        'DNM_OPT_TAN
		'****** 金額の桁数をあわせる  ー 2014.07.02 追加 ******
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, False, "") 'DNM_GEN_GAK
		' DNM_BAI_GAK closes the current-value block. The DNM_TEI_ columns that follow reuse
		' DNM_SU, DNM_HTN_SU, the three unit prices and the two amounts from the same row, so a
		' new record starts with both sets of values equal.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, False, "") 'DNM_BAI_GAK

		'************************************************************

		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "")            'DNM_TEI_SU
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "")            'DNM_TEI_HTN
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, False, "")            'DNM_TEI_GEN
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, False, "")            'DNM_TEI_BAI
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, False, "")            'DNM_TEI_OPT
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, False, "")    'DNM_TEI_GNK
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, False, "")    'DNM_TEI_BIK
		' DNM_KPN_RYU is always inserted as SQL NULL and is not read from the row.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "NULL"    'DNM_KPN_RYU
		' The filler text and number columns mostly copy the same-named fields of drUpdated; only
		' FIL_CHR2 and FIL_NUM2 are chosen by ITZ99Z.p_intChainMod below.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR1"), True, False, "")                  'DNM_FIL_CHR1

		'Ver.2.3 2009.06.09 changed 最終コントロールBが富士通の場合、DNM_FIL_CHR2にはDNM_GYO_NOを設定する
		'  (現在は"0"が設定されている)
		If ITZ99Z.p_intChainMod = 8 Then
			' For chain mode 8 the value is built by hand: a literal 0 followed by the row's line
			' number with quotes doubled. A line number of 12 gives '012', and a DBNull line
			' number converts to an empty string and gives '0'.
			strSQL_Insert = strSQL_Insert & vbCrLf & ", '0" & Replace(Convert.ToString(drUpdated("DNM_GYO_NO")), "'", "''") & "'"     'DNM_FIL_CHR2
		Else
			' Every chain mode other than 8 copies the row's own DNM_FIL_CHR2 through
			' LPstrEditSQL.
			strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"), True, False, "")                  'DNM_FIL_CHR2
		End If

		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR3"), True, False, "")      'DNM_FIL_CHR3
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR4"), True, False, "")      'DNM_FIL_CHR4
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR5"), True, False, "")      'DNM_FIL_CHR5

		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM1"), False, False, "")      'DNM_FIL_NUM1
		'Ver.3.2 2010.04.02　商品交換の帳合返品でDNM_FIL_NUM2に’1’が表示されていたため修正　Start
		If ITZ99Z.p_intChainMod = 3 Then
			' In chain mode 3 the value depends on the strTA_KBN field: "1" forces 0 regardless of
			' the row, while "3" copies the row's DNM_FIL_NUM2.
			If strTA_KBN = "1" Then
				strSQL_Insert = strSQL_Insert & vbCrLf & ", " & 0       'DNM_FIL_NUM2
			ElseIf strTA_KBN = "3" Then
				strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False, False, "")    'DNM_FIL_NUM2
			End If

		Else
			' Chain modes other than 3 always take DNM_FIL_NUM2 from the edited row.
			strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False, False, "")    'DNM_FIL_NUM2
		End If
		'Ver.3.2 2010.04.02　商品交換の帳合返品でDNM_FIL_NUM2に’1’が表示されていたため修正　End
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM3"), False, False, "")      'DNM_FIL_NUM3
		' FIL_NUM3 to FIL_NUM5 are copied unconditionally with the numeric flag, like FIL_NUM1.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM4"), False, False, "")      'DNM_FIL_NUM4
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM5"), False, False, "")      'DNM_FIL_NUM5

		' DNM_JTS_DT starts as NULL. The add and update kinds are both 1, and both timestamps use
		' the same strNow value, so a record inserted here shows identical add and update times.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "NULL" 'DNM_JTS_DT
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "1"   'DNM_ADD_KBN
		strSQL_Insert = strSQL_Insert & vbCrLf & ",'" & strNow & "'" 'DNM_ADD_DT
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "1"   'DNM_UPD_KBN
		strSQL_Insert = strSQL_Insert & vbCrLf & ",'" & strNow & "'" 'DNM_UPD_DT
		' The delete flag is written as 0 for every record this function builds.
		strSQL_Insert = strSQL_Insert & vbCrLf & ", " & "0"   'DNM_DEL_F
		' The closing parenthesis ends the VALUES list; no statement terminator is appended.
		strSQL_Insert = strSQL_Insert & vbCrLf & ") "

		' The caller receives the finished statement text; neither row is modified here, even
		' though both are passed ByRef.
		Return strSQL_Insert

	End Function
End Class

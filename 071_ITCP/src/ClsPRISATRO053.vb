' Validates a DataSet of imported slip headers (ITTDSH) and their lines (ITTDSM) as corrections to
' slips already stored in the database, then hands each acceptable slip to LPblnOKds. There are
' three passes over the headers. The first checks the fields, rewrites the dates, fills in
' defaults and names, and copies the header keys onto the lines. The second checks for duplicates
' in the file and compares each slip with its stored source slip and lines. The third picks the
' slips to pass on. Results are recorded as flags in DSH_DEL_F and DSM_DEL_F: 0 means ok, 999 an
' error, 777 a header already sent and 888 a line marked for removal. All database queries share
' the single reader p_oleRdr, so each query must close it before the next OpenReader.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Data.OleDb

Imports ITBP.ClsITZB01
Imports ITYP.ClsITY055
Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ013
Imports ITZP.ClsITZ014
Imports ITZP.ClsITZ016

Partial Public Class ClsPRISATRO053
	Inherits ITZP.ClsITZ013

#Region "１次チェック"
	'******************************************************************************
	'【戻り値】
	'    True・・・取り込み可
	'    False・・・取り込み不可
	'******************************************************************************
	Private Function LPblnCheck(ByRef ds As DataSet) As Boolean

        ' ITTDSH_Row is the loop variable in all three header passes. ITTDSM_Rows is selected
        ' again in every pass because the first pass changes the key values it is matched on.
        Dim ITTDSH_Row As DataRow 'データセット
        Dim ITTDSM_Rows() As DataRow 'データセット
        ' Counts the supplier codes read from the master and also serves as the upper index of
        ' strVenderCodeCheck. It starts at zero.
        Dim intRcnt As Integer 'データ件数
		Dim strSQL As String
		' Despite its name, this holds date text: first the slash-formatted date given to IsDate,
		' then the converted value written back to the row.
		Dim strOKSQL As String
		' Holds a COUNT(*) result, or 1 or 0 to say whether the per-line source query returned a
		' row.
		Dim lngWK As Long
		Dim strMSG As String
		' strSM2 and strMSG receive the stored line's DSM_SKH_KBN and DSM_HYM_KBN as strings, with
		' null read as an empty string.
		Dim strSM2 As String
		Dim blnTempOK As Boolean
		Dim idx As Integer

        ' Object array of supplier codes. Under Option Strict Off it is compared with the header
        ' value by plain =.
        Dim strVenderCodeCheck() As Object
        Dim strWk As String
        Dim strWK2 As String

        ' Any failed check makes the result False. Checking still goes on, so every row gets its
        ' flag, and strErrMsg keeps only the first message.
        LPblnCheck = True

        ' Cleared so that the first failing check in this run is the one whose message is kept.
        strErrMsg = ""

        '***日生協伝票日付の値チェック***
        '共通メニューの納品日ソートが日生協伝票日付に設定されている事を利用する。
        Dim wsRow() As DataRow
        ' This suffix is used only in the product-name lookup near the end of the first pass.
        Dim strNouDateSortWord As String
        Dim blnHenkan As Boolean

        ' This config value is the column suffix used to find a line's product name, as SHO_ and
        ' DSM_ followed by the value.
        If ITZ99Z.p_ITZ09E.GetConfInfo("ITMSHO", "UNIQUE", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), wsRow) = True Then
            ' Only the first matching configuration row is used.
            strNouDateSortWord = wsRow(0).Item("VALUE")
        End If

        ' When this is True, dates go through era conversion. Otherwise they are rewritten as
        ' yyyyMMdd. If the setting is missing, it is False.
        If ITZ99Z.p_ITZ09E.GetConfInfo("WSHENKAN", ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), wsRow) = True Then
            blnHenkan = wsRow(0).Item("VALUE")
        Else
            blnHenkan = False
        End If

		' Master list of suppliers for the chain chosen in the menu, excluding deleted rows.
		' Single quotes in the chain code are doubled so the literal stays intact.
		strSQL = "SELECT DISTINCT TRI_TRI_CD,TRI_TRI_NM" & vbCrLf
		strSQL &= "FROM  ITMTRI" & vbCrLf
		strSQL &= "WHERE TRI_SYA_CD = '" & (ITZ99Z.p_strChainCD & "").Replace("'", "''") & "'" & vbCrLf
		strSQL &= "AND   TRI_DEL_F = 0" & vbCrLf

		' Element 0 is a placeholder, and supplier codes are stored from index 1 on. The match
		' loop below relies on this.
		ReDim strVenderCodeCheck(0)
		strVenderCodeCheck(0) = New Object
		' If the reader cannot be opened, the array keeps only its placeholder, so every non-blank
		' supplier code then fails the match below.
		If ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL) = True Then
			Do While ITZ99Z.p_ITZ09D.p_oleRdr.Read
				intRcnt += 1
                ReDim Preserve strVenderCodeCheck(intRcnt)
				strVenderCodeCheck(intRcnt) = New Object
				strVenderCodeCheck(intRcnt) = ITZ99Z.p_ITZ09D.GetString(ITZ99Z.p_ITZ09D.p_oleRdr, 0)
			Loop
		End If
		' Frees the shared reader before any later OpenReader in this method reuses it.
		ITZ99Z.p_ITZ09D.p_oleRdr.Close()

		'ITTDSHに関するチェック
        For Each ITTDSH_Row In ds.Tables("ITTDSH").Rows 'データセット取得
            'チェック用フラグ
			ITTDSH_Row("DSH_DEL_F") = 0
			'共通SQL文の作成(見出しテーブル(ITTDSH)と明細テーブル(ITTDSM)を同時に検索している)
			strWK = "      DSM_SYA_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SYA_CD"), True)
			' The filter is built one key column at a time from the header. The date key is passed
			' to LPstrEditSQL with False, the code keys with True.
			strWK &= " AND DSM_BST_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_BST_CD"), True)
			strWK &= " AND DSM_MSE_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_MSE_CD"), True)
			strWK &= " AND DSM_SEI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SEI_CD"), True)
			strWK &= " AND DSM_TRI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_TRI_CD"), True)
			strWK &= " AND DSM_NOU_DT = " & LPstrEditSQL(ITTDSH_Row("DSH_NOU_DT"), False)
			strWK &= " AND DSM_DEN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_DEN_NO"), True)
			strWK &= " AND DSM_REN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_REN_NO"), True)
            '共通SQLを用いた該当データの検索
            ITTDSM_Rows = ds.Tables("ITTDSM").Select(strWK, "DSM_GYO_NO")
            ' These lines were matched on the header's raw file values, before the dates are
            ' rewritten below. Lines whose keys differ from their header's raw keys are never
            ' picked up, and a header with none is rejected.
            If ITTDSM_Rows.GetLength(0) = 0 Then
                '明細が無い場合、即、エラー
				ITTDSH_Row("DSH_DEL_F") = 999
				' Every check follows the same pattern: flag the row 999, make the result False,
				' and set the message only if none has been set yet.
				LPblnCheck = False
				If strErrMsg = "" Then
					strErrMsg = "明細が一件もありません。"
				End If
			End If
			'チェーンコードが設定されている時はメニューで選択されたチェーンと一致するかチェックする
            If Trim(ITTDSH_Row("DSH_SYA_CD") & String.Empty) <> String.Empty Then
                ' A blank chain code skips this test and is filled in from the menu chain further
                ' down.
                If ITTDSH_Row("DSH_SYA_CD") <> ITZ99Z.p_strChainCD Then
                    'メニューで選択したチェーンが異なる時はエラー
                    ITTDSH_Row("DSH_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "メニューで選択したチェーンと異なるデータが存在します。"
                    End If
                End If
            End If
			'取引先コードのチェック
            If Trim(ITTDSH_Row("DSH_TRI_CD") & String.Empty) <> String.Empty Then
                ' The code counts as found only on a match in the master list. The list starts at
                ' index 1, so an empty master list rejects every non-blank supplier code.
                blnTempOK = False
                ' The upper bound equals the number of codes read, and starting at 1 skips the
                ' placeholder in element 0.
                For idx2 As Integer = 1 To UBound(strVenderCodeCheck)
                    If ITTDSH_Row("DSH_TRI_CD") = strVenderCodeCheck(idx2) Then
                        blnTempOK = True
                        Exit For
                    End If
                Next

                If Not blnTempOK Then
                    ITTDSH_Row("DSH_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "マスタに未登録の取引先コードがあります。"
                    End If
                End If

			End If
			'伝票番号のチェック
			If Trim(ITTDSH_Row("DSH_DEN_NO") & String.Empty) = String.Empty Then
				' A blank or null slip number flags the header. Checking still continues, so the
				' key is still used in the later filters.
				ITTDSH_Row("DSH_DEL_F") = 999
				LPblnCheck = False
				If strErrMsg = "" Then
					strErrMsg = "伝票番号が設定されていません。"
				End If
			End If
			'日生協伝票番号のチェック
			If Trim(ITTDSH_Row("DSH_REN_NO") & String.Empty) = String.Empty Then
				ITTDSH_Row("DSH_DEL_F") = 999
				LPblnCheck = False
				If strErrMsg = "" Then
					strErrMsg = "日生協伝票番号が設定されていません。"
				End If
			End If
			'納品日のチェック
			If IsDBNull(ITTDSH_Row("DSH_NOU_DT")) = True Then
				'エラーフラグセット
				ITTDSH_Row("DSH_DEL_F") = 999
				' A null delivery date flags the header and is left null. The date conversion
				' below then does not run for this row.
				LPblnCheck = False
				If strErrMsg = "" Then
					strErrMsg = "納品日が設定されていません。"
				End If
			Else
                ' A numeric date is padded to six digits before the validity check, so 50401
                ' becomes 050401.
                strOKSQL = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITTDSH_Row("DSH_NOU_DT"), "000000"))

                '有効日付チェック
                If IsDate(strOKSQL) = False Then
                    'エラーフラグセット
                    ITTDSH_Row("DSH_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "納品日が有効日付ではありません。"
                    End If
                Else
                    ' GetSeireki receives the row's original value, not the padded slash string
                    ' that passed IsDate.
                    If blnHenkan = True Then
                        '***納品日ソートが日生協伝票日付の場合のみ***
                        '***元号変換を行う***
                        strOKSQL = ITZ99Z.p_ITZ09B.GetSeireki(ITTDSH_Row("DSH_NOU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        ' The converted date goes back into the row, so every later key comparison
                        ' uses this form and not the file's form.
                        ITTDSH_Row("DSH_NOU_DT") = strOKSQL
                    Else
                        ' The slash text is reparsed and stored as eight digits. For example, a
                        ' value CDate reads as 1 April 2005 becomes 20050401.
                        strOKSQL = Format(CDate(strOKSQL), "yyyyMMdd")
                        ITTDSH_Row("DSH_NOU_DT") = strOKSQL
                    End If
                End If
			End If
			'出荷日のチェック
			If IsDBNull(ITTDSH_Row("DSH_SHU_DT")) = True Then
				'エラーフラグセット
				ITTDSH_Row("DSH_DEL_F") = 999
				LPblnCheck = False
				If strErrMsg = "" Then
					strErrMsg = "出荷日が設定されていません。"
				End If
			Else
                ' The ship date goes through the same six-digit padding and validity test as the
                ' delivery date.
                strOKSQL = ITZ99Z.p_ITZ09B.EditDateSrash(Format(ITTDSH_Row("DSH_SHU_DT"), "000000"))
                '有効日付チェック
                If IsDate(strOKSQL) = False Then
                    'エラーフラグセット
                    ITTDSH_Row("DSH_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "出荷日が有効日付ではありません。"
                    End If
                Else
                    If blnHenkan = True Then
                        '***出荷日ソートが日生協伝票日付の場合のみ***
                        '***元号変換を行う***
                        strOKSQL = ITZ99Z.p_ITZ09B.GetSeireki(ITTDSH_Row("DSH_SHU_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                        ITTDSH_Row("DSH_SHU_DT") = strOKSQL
                    Else
                        ' Same rule as the delivery date. The rewritten value replaces the file
                        ' value in the row.
                        strOKSQL = Format(CDate(strOKSQL), "yyyyMMdd")
                        ITTDSH_Row("DSH_SHU_DT") = strOKSQL
                    End If
                End If
			End If

			'チェーンコードが設定されていない時はログインしているユーザが属するチェーンのデータを採用する
            If Trim(ITTDSH_Row("DSH_SYA_CD") & String.Empty) = String.Empty Then
                ' The default is applied after the chain check has run, so a filled-in chain is
                ' never compared with the menu chain again.
                ITTDSH_Row("DSH_SYA_CD") = ITZ99Z.p_strChainCD
            End If

			'取引先コードが設定されていない時はメニューで選択された取引先を自動設定する
            If Trim(ITTDSH_Row("DSH_TRI_CD") & String.Empty) = String.Empty Then
                ' Filled in after the master-list match, so a supplier code supplied this way is
                ' not checked against strVenderCodeCheck.
                ITTDSH_Row("DSH_TRI_CD") = ITZ99Z.p_strVenderCD
            End If

			'部支所コードのチェック
            If Trim(ITTDSH_Row("DSH_BST_CD") & String.Empty) = String.Empty Then
                ' This check runs after the defaults are filled in, but the branch code has no
                ' default of its own.
                ITTDSH_Row("DSH_DEL_F") = 999
                LPblnCheck = False
                If strErrMsg = "" Then
                    strErrMsg = "部支所区分が設定されていません。"
                End If
            End If

			'名称をセット(ITMBSTテーブルよりセット)
            If Trim(ITTDSH_Row("DSH_SYA_NM") & String.Empty) = String.Empty Then
                ' The name is looked up only when the file leaves it blank, using the chain and
                ' supplier code that are now filled in.
                ITTDSH_Row("DSH_SYA_NM") = GetTblVal(ITZ99Z.p_ITZ09D, "ITMBST", "BST_BST_NM", "BST_DATA_KBN='0'", "BST_SYA_CD='" & CStr(ITTDSH_Row("DSH_SYA_CD") & "").Replace("'", "''") & "'", "BST_TRI_CD='" & CStr(ITTDSH_Row("DSH_TRI_CD") & "").Replace("'", "''") & "'")
            End If

            'ITTDSMに関する項目のチェック
            For idx = 0 To ITTDSM_Rows.GetUpperBound(0)
                'チェック用フラグ
				ITTDSM_Rows(idx).Item("DSM_DEL_F") = 0
				'伝票行番号の設定チェック
				If Trim(ITTDSM_Rows(idx).Item("DSM_GYO_NO") & String.Empty) = String.Empty Then
					' Line errors flag only the line. The header stays unflagged by them, so the
					' third pass can still pass the slip on while the overall result is False.
					ITTDSM_Rows(idx).Item("DSM_DEL_F") = 999
					LPblnCheck = False
					If strErrMsg = "" Then
						strErrMsg = "伝票行番号が設定されていません。"
					End If
				End If
                '商品コードのチェック
                If Trim(ITTDSM_Rows(idx).Item("DSM_SHO_CD") & String.Empty) = String.Empty Then
                    ' A blank product code also matters for the name lookup below when the
                    ' configured suffix points to this column.
                    ITTDSM_Rows(idx).Item("DSM_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "日生協商品コードが設定されていません。"
                    End If
                End If

                'ITTDSM項目に親情報を設定する
                ITTDSM_Rows(idx).Item("DSM_SYA_CD") = ITTDSH_Row("DSH_SYA_CD")
                ITTDSM_Rows(idx).Item("DSM_BST_CD") = ITTDSH_Row("DSH_BST_CD")
                ITTDSM_Rows(idx).Item("DSM_MSE_CD") = ITTDSH_Row("DSH_MSE_CD")
                ITTDSM_Rows(idx).Item("DSM_SEI_CD") = ITTDSH_Row("DSH_SEI_CD")
                ITTDSM_Rows(idx).Item("DSM_TRI_CD") = ITTDSH_Row("DSH_TRI_CD")
                ' From here on the line carries the header's converted date, along with any
                ' defaulted chain and supplier. This is what lets the second pass select these
                ' lines by the header keys.
                ITTDSM_Rows(idx).Item("DSM_NOU_DT") = ITTDSH_Row("DSH_NOU_DT")
                ITTDSM_Rows(idx).Item("DSM_DEN_NO") = ITTDSH_Row("DSH_DEN_NO")
                ITTDSM_Rows(idx).Item("DSM_REN_NO") = ITTDSH_Row("DSH_REN_NO")

                '行番号は2バイトのデータとする
                ITTDSM_Rows(idx).Item("DSM_GYO_NO") = ITZ99Z.p_ITZ09A.RightB("00" & ITTDSM_Rows(idx).Item("DSM_GYO_NO"), 2)

                ' The name lookup uses the chain and supplier just copied from the header, and the
                ' product value taken from the line column named by the suffix.
                If Trim(ITTDSM_Rows(idx).Item("DSM_SHO_NM") & String.Empty) = String.Empty Then
                    ' The product name is fetched only when blank. The match uses the product
                    ' column named by the configured suffix.
                    ITTDSM_Rows(idx).Item("DSM_SHO_NM") = GetTblVal(ITZ99Z.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", "SHO_SYA_CD='" & CStr(ITTDSH_Row("DSH_SYA_CD") & "").Replace("'", "''") & "'", "SHO_TRI_CD='" & CStr(ITTDSH_Row("DSH_TRI_CD") & "").Replace("'", "''") & "'", "SHO_" & strNouDateSortWord & "='" & CStr(ITTDSM_Rows(idx).Item("DSM_" & strNouDateSortWord) & "").Replace("'", "''") & "'")
                End If

            Next
        Next

        ' This pass runs only after every header and its lines carry the same converted key
        ' values. Run it earlier and the line lookups would miss.
        For Each ITTDSH_Row In ds.Tables("ITTDSH").Rows 'データセット取得

			'共通SQL文の作成(見出しテーブル(ITTDSH)と明細テーブル(ITTDSM)を同時に検索している)
			strWK = "      DSM_SYA_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SYA_CD"), True)
			' The same line filter as in the first pass, now built from the converted and
			' defaulted header values.
			strWK &= " AND DSM_BST_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_BST_CD"), True)
			strWK &= " AND DSM_MSE_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_MSE_CD"), True)
			strWK &= " AND DSM_SEI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SEI_CD"), True)
			strWK &= " AND DSM_TRI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_TRI_CD"), True)
			strWK &= " AND DSM_NOU_DT = " & LPstrEditSQL(ITTDSH_Row("DSH_NOU_DT"), False)
			strWK &= " AND DSM_DEN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_DEN_NO"), True)
			strWK &= " AND DSM_REN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_REN_NO"), True)
            '共通SQLを用いた該当データの検索
            ITTDSM_Rows = ds.Tables("ITTDSM").Select(strWK, "DSM_GYO_NO")

            '***見出しの共通SQL***
            strWK = "      DSH_SYA_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SYA_CD"), True)
            ' This header filter is used both to search the in-file headers and as the WHERE
            ' clause of the database queries below.
            strWK &= " AND DSH_BST_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_BST_CD"), True)
            strWK &= " AND DSH_MSE_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_MSE_CD"), True)
            strWK &= " AND DSH_SEI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SEI_CD"), True)
            strWK &= " AND DSH_TRI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_TRI_CD"), True)
            strWK &= " AND DSH_NOU_DT = " & LPstrEditSQL(ITTDSH_Row("DSH_NOU_DT"), False)
            strWK &= " AND DSH_DEN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_DEN_NO"), True)
            strWK &= " AND DSH_REN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_REN_NO"), True)

            '入力データの正当性チェック
            '共通SQL文を使った該当伝票の件数が1件より大きい場合
            '見出しテーブルITTDSHへの二重登録をチェック
            '※１．現在のSQL検索コマンドは、現入力データを条件に含めて検索を行っている。
            '　そのため該当データは既存データ＋入力データ（現入力時点では未登録）が検索される事になる。
            '★★指摘事項173(検索結果が一つでも重複になるため、重複エラーになる)を修正★★
            If ds.Tables("ITTDSH").Select(strWK).GetLength(0) > 1 Then
                '該当データが複数ありの場合、エラー
                ITTDSH_Row("DSH_DEL_F") = 999
                ' The current header always matches itself, so a count above 1 means another
                ' header in the file has the same eight key values.
                LPblnCheck = False
                If strErrMsg = "" Then
                    strErrMsg = "入力ファイル内に同じ伝票が存在します。"
                End If
            End If

            '訂正元の見出しデータシーク
            '見出し訂正区分の状態に関係なく見出しテーブルより該当レコードを取得する
            strSQL = "SELECT COUNT(*) FROM ITTDSH "
            ' Counts stored headers with these keys that have at least one stored line whose
            ' DSM_SKH_KBN and DSM_HYM_KBN are both '0'.
            strSQL &= "INNER JOIN ITTDSM " & vbCrLf
            strSQL &= "    ON   ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO  " & vbCrLf
            strSQL &= "    AND  ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO  " & vbCrLf
            ' strWK uses DSH_ column names, so the WHERE clause applies to the header side of the
            ' join.
            strSQL &= " WHERE " & strWK
            strSQL &= " AND DSM_SKH_KBN = '0'"
            strSQL &= " AND DSM_HYM_KBN = '0'"

            '訂正元の存在を確認(該当データがカウントされなければ、新規データであるか訂正以外のデータである)
            ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL)
            ' COUNT(*) always returns one row, so Read is not tested here.
            ITZ99Z.p_ITZ09D.p_oleRdr.Read()
            ' The count is converted to Long implicitly under Option Strict Off.
            lngWK = ITZ99Z.p_ITZ09D.p_oleRdr(0)
            ITZ99Z.p_ITZ09D.p_oleRdr.Close()

            ' Zero means no stored slip with uncorrected lines matches, so this input cannot be a
            ' correction of an existing slip.
            If lngWK = 0 Then
                'エラーフラグセット(訂正元データなし)
                ITTDSH_Row("DSH_DEL_F") = 999
                LPblnCheck = False
                If strErrMsg = "" Then
                    strErrMsg = "訂正元のデータがありません。"
                End If
            Else
                'DSH_SHS_DT(見出し送信日)がNULL以外は見出し送信済み(訂正データが存在する)
                strWK &= " AND DSH_SHS_DT IS  NULL"
                ' Appends a condition to the header filter and counts only stored headers whose
                ' DSH_SHS_DT is still null, that is, headers not yet sent.
                strSQL = "SELECT COUNT(*) FROM ITTDSH WHERE" & strWK

                ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL)
                ITZ99Z.p_ITZ09D.p_oleRdr.Read()
                lngWK = ITZ99Z.p_ITZ09D.p_oleRdr(0)
                ITZ99Z.p_ITZ09D.p_oleRdr.Close()
                ' Zero means every matching stored header already has a send date, and the header
                ' is flagged 777 rather than 999.
                If lngWK = 0 Then
                    'エラーフラグセット(既に訂正済み)
                    ITTDSH_Row("DSH_DEL_F") = 777
                    '訂正の時、既に訂正済みのデータが見つかった場合、その伝票がまだ送信されていない場合は再訂正を認める
                    If Not blnIsInputSent Then
                        ' The 777 flag fails the check only when blnIsInputSent is False.
                        ' Otherwise the slip stays eligible for the third pass.
                        LPblnCheck = False
                        If strErrMsg = "" Then
                            strErrMsg = "既に送信済のデータが含まれています。"
                        End If
                    End If
                End If
            End If

            '明細が十分な訂正データを保有しているか検査する
            '訂正元の明細データシーク
            '---共通SQL文の作成(見出しテーブル(ITTDSH)と明細テーブル(ITTDSM)を同時に検索している)---
            strWK = "      DSM_SYA_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SYA_CD"), True)
            ' Rebuilt as a line filter because strWK was extended with the header send-date
            ' condition above.
            strWK &= " AND DSM_BST_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_BST_CD"), True)
            strWK &= " AND DSM_MSE_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_MSE_CD"), True)
            strWK &= " AND DSM_SEI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SEI_CD"), True)
            strWK &= " AND DSM_TRI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_TRI_CD"), True)
            strWK &= " AND DSM_NOU_DT = " & LPstrEditSQL(ITTDSH_Row("DSH_NOU_DT"), False)
            strWK &= " AND DSM_DEN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_DEN_NO"), True)
            strWK &= " AND DSM_REN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_REN_NO"), True)

            '該当見出し伝票の明細を全行検索する
            strSQL = "SELECT DSM_GYO_NO FROM ITTDSM WHERE" & strWK
            '訂正済みのデータは入力対象外
            strSQL &= " AND DSM_SKH_KBN = '0' AND DSM_HYM_KBN = '0'"
            ' Every stored line that is not yet corrected must also appear in the file. A missing
            ' one flags the whole header. Lines in the file that are not stored are checked in the
            ' next loop.
            ITZ99Z.p_ITZ09D.OpenReader(ITZ99Z.p_ITZ09D.p_oleRdr, strSQL)
            ' Inside this loop only DataTable.Select is called, so the shared reader stays open
            ' and is not reused while it is being iterated.
            Do While ITZ99Z.p_ITZ09D.p_oleRdr.Read
                '1行ずつの取り込み確認
                strSQL = strWK & " AND DSM_GYO_NO = " & LPstrEditSQL(ITZ99Z.p_ITZ09D.GetInt(ITZ99Z.p_ITZ09D.p_oleRdr, "DSM_GYO_NO"), False)
                ' The in-file line is matched on the header keys plus the stored line number read
                ' from the database.
                If ds.Tables("ITTDSM").Select(strSQL).GetLength(0) = 0 Then
                    'エラーフラグセット
                    ITTDSH_Row("DSH_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "該当伝票の明細が不足しています。"
                    End If
                End If
            Loop
            ITZ99Z.p_ITZ09D.p_oleRdr.Close()


            ' Per-line checks for this header's lines as selected at the start of this pass.
            For idx = 0 To ITTDSM_Rows.GetUpperBound(0)


                '訂正元の明細データシーク
                '---共通SQL文の作成(見出しテーブル(ITTDSH)と明細テーブル(ITTDSM)を同時に検索している)---
                strWK2 = "      DSM_SYA_CD = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_SYA_CD"), True)
                strWK2 &= " AND DSM_BST_CD = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_BST_CD"), True)
                strWK2 &= " AND DSM_MSE_CD = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_MSE_CD"), True)
                strWK2 &= " AND DSM_SEI_CD = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_SEI_CD"), True)
                strWK2 &= " AND DSM_TRI_CD = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_TRI_CD"), True)
                strWK2 &= " AND DSM_NOU_DT = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_NOU_DT"), False)
                strWK2 &= " AND DSM_DEN_NO = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_DEN_NO"), True)
                strWK2 &= " AND DSM_REN_NO = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_REN_NO"), True)
                ' DSM_GYO_NO has already been cut to two characters in the first pass, so this
                ' compares normalized line numbers.
                strWK2 &= " AND DSM_GYO_NO = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_GYO_NO"), False)
                ' The line key includes DSM_SEI_GYO. The same line number with a different
                ' DSM_SEI_GYO is not counted as a duplicate.
                strWK2 &= " AND DSM_SEI_GYO = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_SEI_GYO"), True)
                '行番号のダブり検査
                If ds.Tables("ITTDSM").Select(strWK2).GetLength(0) > 1 Then
                    '同じ内容の伝票が複数ある場合、エラー
                    ITTDSH_Row("DSH_DEL_F") = 999
                    ' A duplicated line flags the header, not the line, so the whole slip is held
                    ' back in the third pass.
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "入力ファイル内に同じ伝票が存在します。"
                    End If
                End If

                'DSM_SKH_KBN(訂正区分)が１以上又はDSM_HYM_KBN(表示区分)が１以上の場合は取込対象外
                'ITTDSMテーブル付加項目(訂正区分)
                strSQL = strWK & " AND DSM_GYO_NO = " & LPstrEditSQL(ITTDSM_Rows(idx).Item("DSM_GYO_NO"), False)
                ' Looks up the stored line by header keys and line number without the class
                ' filter, so a source line that is already corrected is still found here.
                strSQL = "SELECT DSM_SKH_KBN ,DSM_HYM_KBN FROM ITTDSM WHERE" & strSQL
                With ITZ99Z.p_ITZ09D
                    .OpenReader(.p_oleRdr, strSQL)
                    ' Only the first returned row is read. It decides both class values.
                    If .p_oleRdr.Read Then
                        strSM2 = .p_oleRdr("DSM_SKH_KBN") & ""
                        strMSG = .p_oleRdr("DSM_HYM_KBN") & ""
                        lngWK = 1
                    Else
                        lngWK = 0
                    End If
                    .p_oleRdr.Close()
                End With

                If lngWK = 0 Then
                    'エラーフラグセット
                    ITTDSH_Row("DSH_DEL_F") = 999
                    LPblnCheck = False
                    If strErrMsg = "" Then
                        strErrMsg = "訂正元のデータがありません。"
                    End If
                Else
                    '日生協実データでは訂正区分は常に１なので全伝票全行訂正とみなす。
                    If strSM2 = 1 Or strMSG = 1 Then
                        '訂正時に明細の対象外行の表示を即消しとする(訂正行のみ汎用履歴に残す)
                        ITTDSM_Rows(idx).Item("DSM_DEL_F") = 888
                    End If
                End If
            Next
		Next

		' This pass only picks slips. A slip that is not 999 goes to LPblnOKds with its lines, and
		' so does a 777 slip when blnIsInputSent is True. This happens even when the overall
		' result is False.
		For Each ITTDSH_Row In ds.Tables("ITTDSH").Rows 'データセット取得
            ' Each header starts as acceptable, and only its own flag can turn this off.
            blnTempOK = True

            'この見出しが使用出来ない場合はフラグセット
            If ITTDSH_Row("DSH_DEL_F") = 999 Then
				' A 999 header is held back, whether it came from its own fields, its lines or its
				' source checks.
				blnTempOK = False
			End If

            '伝票の再入力が不可能な場合はフラグセット
            If Not blnIsInputSent AndAlso ITTDSH_Row("DSH_DEL_F") = 777 Then
                ' A 777 header, one already sent, is held back only when blnIsInputSent is False.
                blnTempOK = False
            End If

            '該当伝票(見出し+明細)は使用可能か検査している
            strWK = "      DSM_SYA_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SYA_CD"), True)
            ' The lines are selected again with the final header keys, so they are the same lines
            ' that the second pass checked.
            strWK &= " AND DSM_BST_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_BST_CD"), True)
            strWK &= " AND DSM_MSE_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_MSE_CD"), True)
            strWK &= " AND DSM_SEI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_SEI_CD"), True)
            strWK &= " AND DSM_TRI_CD = " & LPstrEditSQL(ITTDSH_Row("DSH_TRI_CD"), True)
            strWK &= " AND DSM_NOU_DT = " & LPstrEditSQL(ITTDSH_Row("DSH_NOU_DT"), False)
            strWK &= " AND DSM_DEN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_DEN_NO"), True)
            strWK &= " AND DSM_REN_NO = " & LPstrEditSQL(ITTDSH_Row("DSH_REN_NO"), True)
            '見出し + 該当明細の抽出
            ITTDSM_Rows = ds.Tables("ITTDSM").Select(strWK, "DSM_GYO_NO")

            If blnTempOK = True Then
                ' The lines are handed over with their own flags, including 999 and 888, still set
                ' on them.
                LPblnOKds(ds, ITTDSH_Row, ITTDSM_Rows)
            End If
		Next

	End Function

#End Region

End Class

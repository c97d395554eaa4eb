' This form shows a window of data rows in per-row controls and fills cascading combo boxes from
' queries on ITTDNH. It also writes the checked rows back in one transaction and decides, from a
' small XML setting file, whether to list pending delivery dates before closing. Scrolling calls
' LP_SaveToArray(0) and then LP_SetDataFrm, and both read intTopRow, intDispRow and intMaxRow over
' the shared clcLine array. Each combo is filtered by the ones before it: the maker combo feeds
' the delivery-date combo, which feeds the store combo. The store combo then fills the time,
' shipping-date and CHR4 combos. checkNoShipFixData reads the setting with getGNFile, builds its
' message with getNoShipFixData and stores a choice with CreateGNFile.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITOP
Imports ITYP
Imports System.IO
Imports System.Xml
Imports System.Globalization

Partial Public Class ClsITOPD011
	Inherits System.Windows.Forms.Form

	'現在行

	'1行当たりのコントロールの名前構造体
	Public Structure strControl
		''' <summary>
		''' Holds the controls of one on-screen row; LP_SetDataFrm addresses them as clcControl(1)
		''' to clcControl(intDispRow).
		''' </summary>
		Dim ctl_KAKUTEI As CheckBox
		Dim ctl_NOU_DT As Control
		Dim ctl_DEN_NO As Control
		Dim ctl_SYA_CD As Control
		Dim ctl_MSE_CD As Control
		Dim ctl_MSE_NM As Control
		Dim ctl_SU As Control
		Dim ctl_GEN_GAK As Control
	End Structure

	''' <summary>
	''' Holds one data row; the KOUMOKU fields and TMP1/TMP2 are display text, while KAKUTEI,
	''' NOU_DT, DEN_NO and KOUMOKU5 drive LP_UpdateProc.
	''' </summary>
	Public Structure strLine
		Dim wk_KAKUTEI As Boolean
		Dim wk_KOUMOKU1 As String ' 納品日
		Dim wk_KOUMOKU2 As String ' 伝票№
		Dim wk_KOUMOKU3 As String ' 車№
		Dim wk_KOUMOKU4 As String ' 数量
		Dim wk_KOUMOKU5 As String ' 原単価
		Dim wk_MSE_CD As String
		Dim wk_MSE_NM As String
		''' <summary>
		''' Goes into the UPDATE's WHERE clause through LP_ToSqlNumber, so unlike the display text
		''' in wk_KOUMOKU1 it must parse as a plain number.
		''' </summary>
		Dim wk_NOU_DT As String
		Dim wk_DEN_NO As String
		Dim wk_BUN_CD As String
		''' <summary>
		''' wk_TMP1 and wk_TMP2 are what the store code and store name columns show.
		''' </summary>
		Dim wk_TMP1 As String
		Dim wk_TMP2 As String
		Dim wk_TMP3 As String
		Dim wk_TMP4 As String
		Dim wk_TMP5 As String
	End Structure

	''' <summary>
	''' 画面にデータをセットする
	''' </summary>
	''' <remarks></remarks>
	Private Sub LP_SetDataFrm()
		Dim i As Long
		Dim j As Integer
		j = 0
		' Row i goes to control j = i - intTopRow + 1; with intTopRow 11 and intDispRow 10, rows
		' 11-20 fill controls 1-10. Past intMaxRow the loop stops, and the remaining controls keep
		' their earlier text.
		For i = intTopRow To intTopRow + intDispRow - 1
			If i > intMaxRow Then Exit For
			j = j + 1
			With clcControl(j)
				.ctl_KAKUTEI.Checked = clcLine(CInt(i)).wk_KAKUTEI
				.ctl_NOU_DT.Text = clcLine(CInt(i)).wk_KOUMOKU1
				.ctl_DEN_NO.Text = clcLine(CInt(i)).wk_KOUMOKU2
				.ctl_SYA_CD.Text = clcLine(CInt(i)).wk_KOUMOKU3
				.ctl_MSE_CD.Text = clcLine(CInt(i)).wk_TMP1
				.ctl_MSE_NM.Text = clcLine(CInt(i)).wk_TMP2
				.ctl_SU.Text = clcLine(CInt(i)).wk_KOUMOKU4
				.ctl_GEN_GAK.Text = clcLine(CInt(i)).wk_KOUMOKU5
			End With
		Next

	End Sub

	''' <summary>
	''' 更新処理
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function LP_UpdateProc() As Boolean

		Dim blnRtn As Boolean : blnRtn = False

		Dim strSQL As String

		'システム時間の取得
		If Format(System.DateTime.Now, "yyyy").Length < 4 Then '西暦４桁対応
			' When the formatted year is shorter than four characters, the date is rebuilt from
			' yyMMdd through GetSeireki; both branches give one strNow, which every row updated in
			' this call receives.
			strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(System.DateTime.Now, "HH:mm:ss")
		Else
			strNow = Format(System.DateTime.Now, "yyyy/MM/dd HH:mm:ss")
		End If

		' Any failure inside the loop rolls back every row already updated and leaves the function
		' without setting blnRtn, so the caller gets False.
		ITZ99Z.p_ITZ09D.BeginTrans() 'トランザクション開始

		Dim strType As String
		Dim strSouHako As String = Nothing
		Dim strUnso As String = Nothing
		Dim strGenGak As String = Nothing
		Dim strNouDt As String = Nothing
		strSQL = ""
		Dim i As Long
		' Starts at index 1, so clcLine(0) is never written; unchecked rows produce no statement.
		For i = 1 To UBound(clcLine)
			'チェックされている場合
			If clcLine(CInt(i)).wk_KAKUTEI = True Then
				'SQL文の作成
				strSQL = "UPDATE ITTDNH SET "
				'出荷が解除される場合は出荷時刻更新用フィールドをクリアする
				If optKakutei.Checked = True Then
					' With optKakutei checked, the shipping fields are cleared and DNH_FIL_NUM5 is
					' left alone; otherwise DNH_SHK_DT gets strNow and the three numeric fields
					' are set.
					strSQL += "DNH_SHK_DT = NULL"
					strSQL += ",DNH_SHH_DT = NULL"
					strSQL += ",DNH_FIL_NUM2 = NULL "
					strSQL += ",DNH_FIL_NUM3 = NULL "
				Else
					'運送会社が選択されている場合はそのコードをDNH_FIL_NUM3に渡す
					If cboUnso.Text <> String.Empty Then
						' Takes the text before the first colon, so "12:name" gives "12"; text
						' without a colon is used whole, and an empty combo gives "0".
						strType = cboUnso.Text().Split(":"c)(0)
					Else
						strType = "0"
					End If
					' OrElse stops at the first value that fails to parse. Commas are removed from
					' the unit price first, so "1,200" becomes "1200". The shipping-box value is
					' re-parsed for every checked row.
					If Not LP_ToSqlNumber(txtSouHako.ValueText, strSouHako) _
					  OrElse Not LP_ToSqlNumber(strType, strUnso) _
					  OrElse Not LP_ToSqlNumber(clcLine(CInt(i)).wk_KOUMOKU5.Replace(",", ""), strGenGak) Then
						'ロールバック
						ITZ99Z.p_ITZ09D.RollbackTrans()
						Exit Function
					End If
					strSQL += "DNH_SHK_DT = '" & strNow & "'"
					strSQL &= ",DNH_FIL_NUM2 = " & strSouHako
					strSQL &= ",DNH_FIL_NUM3 = " & strUnso
					strSQL &= ",DNH_FIL_NUM5 = " & strGenGak
				End If
				' Runs for both branches, so a row with an unparsable delivery date cancels a
				' release as well as a shipment.
				If Not LP_ToSqlNumber(clcLine(CInt(i)).wk_NOU_DT, strNouDt) Then
					'ロールバック
					ITZ99Z.p_ITZ09D.RollbackTrans()
					Exit Function
				End If
				strSQL += " WHERE "
				strSQL &= "DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
				strSQL &= " AND DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
				' Quotes in the slip number are doubled to keep the literal intact; the delivery
				' date is compared as an unquoted number.
				strSQL &= " AND DNH_DEN_NO = '" & clcLine(CInt(i)).wk_DEN_NO.Replace("'", "''") & "'"
				strSQL &= " AND DNH_TNH_DT = " & strNouDt
				'更新処理が失敗した場合
				If ITZ99Z.p_ITZ09D.Execute(strSQL) = False Then
					'ロールバック
					ITZ99Z.p_ITZ09D.RollbackTrans()
					Exit Function
				End If
			End If
		Next

		' Reached only when every checked row updated; if none were checked, an empty transaction
		' is committed and True is returned.
		ITZ99Z.p_ITZ09D.CommitTrans()

		blnRtn = True
		Return blnRtn
	End Function

	''' <summary>
	''' 数値文字列をSQL用の数値表記に変換する
	''' </summary>
	''' <param name="strValue">変換元文字列</param>
	''' <param name="strNumber">変換後文字列</param>
	''' <returns>数値として解釈できた場合True</returns>
	''' <remarks></remarks>
	Private Function LP_ToSqlNumber(ByVal strValue As String, ByRef strNumber As String) As Boolean
		Dim decValue As Decimal
		' NumberStyles.Number with the invariant culture accepts surrounding spaces, a leading
		' sign, comma group separators and a dot decimal, but no exponent. "1,234.5" gives
		' "1234.5", while empty text returns False and leaves strNumber untouched.
		If Not Decimal.TryParse(strValue, NumberStyles.Number, CultureInfo.InvariantCulture, decValue) Then
			Return False
		End If
		strNumber = decValue.ToString(CultureInfo.InvariantCulture)
		Return True
	End Function

	''' <summary>
	''' メーカーコンボ
	''' </summary>
	''' <remarks></remarks>
	Private Sub LPblnSetcboDate()

		Dim strSQL As String
		Dim strArray() As Object

		strSQL = ""

		' strSQL_allWhere must already hold a WHERE clause, because an AND condition follows it
		' directly.
		strSQL = " SELECT DISTINCT ITTDNH.DNH_FIL_CHR2" & vbCrLf
		strSQL += " FROM ITTDNH " & vbCrLf
		strSQL += strSQL_allWhere
		strSQL &= " AND ITTDNH.DNH_FIL_CHR2 <> ''"
		strArray = Nothing
		ITZ99Z.p_ITZ09G.GetCboString(strArray, 0, strSQL, False)

		' The list always starts with a blank entry at index 0 and "指定なし" at index 1, which is why
		' the handlers test SelectedIndex > 0. An empty result leaves the combo as it was.
		If strArray.GetLength(0) <> 0 Then
			If strArray.GetLength(0) = 1 AndAlso strArray.GetValue(0) = "" Then
				Me.cboMakerCD.Items.Clear()
				Me.cboMakerCD.Items.Add("")
				Me.cboMakerCD.Items.Add("指定なし")
			Else
				Me.cboMakerCD.Items.Clear()
				Me.cboMakerCD.Items.Add("")
				Me.cboMakerCD.Items.Add("指定なし")
				Me.cboMakerCD.Items.AddRange(CType(strArray.Clone(), Object()))
			End If
		End If
	End Sub

	''' <summary>
	''' スクロールバー
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ctlScrollBar_ValueChanged(sender As Object, e As EventArgs) Handles ctlScrollBar.ValueChanged
		' Runs while intTopRow still points at the rows on screen, before the window moves.
		Call LP_SaveToArray(0)
		' Scroll value v shows rows v+1 to v+intDispRow. With intMaxRow 25 and intDispRow 10,
		' value 15 shows rows 16-25, while value 16 is ignored and the previous window stays.
		If ctlScrollBar.Value + intDispRow <= intMaxRow Then
			intTopRow = ctlScrollBar.Value + 1

			Call LP_SetDataFrm()
		Else
			Exit Sub
		End If

	End Sub

	Private Sub cboMakerCD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMakerCD.SelectedIndexChanged
		Dim strMakerNm As String
		'納品日
		Me.cboNohinDate.Items.Clear()
		' All downstream combos are emptied on every change; choosing the blank entry clears
		' blnNouDtSelFlg and leaves them empty.
		Me.cboMse.Items.Clear()
		Me.cboNioro.Items.Clear()
		Me.CboNouTM.Items.Clear()
		'出荷予定日
		Me.cboSyuDt.Items.Clear()

		' "指定なし" becomes an empty maker name, so the later filter matches only rows whose
		' DNH_FIL_CHR2 is ''.
		If cboMakerCD.SelectedIndex > 0 Then
			If Me.cboMakerCD.Text = "指定なし" Then
				strMakerNm = String.Empty
			Else
				strMakerNm = Me.cboMakerCD.Text.Replace("'", "''")
			End If
			blnNouDtSelFlg = True
		Else
			blnNouDtSelFlg = False
			Exit Sub
		End If
		With ITZ99Z.p_ITZ09G
			Dim strSQL As String = ""
			' Cuts the eight-digit yyyyMMdd value into yyyy/MM/dd text, which the next handler
			' turns back into yyyyMMdd with CDate and Format.
			strSQL &= " SELECT DISTINCT Mid(ITTDNH.DNH_TNH_DT,1,4) & '/' &" & vbCrLf
			strSQL &= " Mid(ITTDNH.DNH_TNH_DT,5,2) & '/' &" & vbCrLf
			strSQL &= " Mid(ITTDNH.DNH_TNH_DT,7,2) as NOU_DT " & vbCrLf
			strSQL &= " FROM ITTDNH " & vbCrLf
			strSQL &= strSQL_allWhere & vbCrLf
			If cboMakerCD.SelectedIndex > 0 Then
				strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & strMakerNm & "'" & vbCrLf
			End If
			Dim strArray() As Object
			.GetCboString(strArray, 0, strSQL, True)
			If strArray.GetLength(0) <> 0 Then
				cboNohinDate.Items.Clear()
				cboNohinDate.Items.AddRange(CType(strArray.Clone(), Object()))
				strArray = Nothing
			End If
		End With
	End Sub


	''' <summary>
	''' 『納品日』を選択した場合
	''' </summary>
	''' <remarks></remarks>
	Private Sub cboNohinDate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNohinDate.SelectedIndexChanged
		Dim strMakerNm As String
		Dim strNohinDate As Integer

		Me.cboMse.Items.Clear()

		Me.cboNioro.Items.Clear()

		Me.CboNouTM.Items.Clear()
		Me.cboSyuDt.Items.Clear()
		' Nothing is refreshed unless a maker entry past the blank one is chosen; index 0 of the
		' date combo clears blnNouDtSelFlg and exits.
		If cboMakerCD.SelectedIndex > 0 Then
			If Me.cboMakerCD.Text = "指定なし" Then
				strMakerNm = String.Empty
			Else
				strMakerNm = Me.cboMakerCD.Text.Replace("'", "''")
			End If
			If Me.cboNohinDate.SelectedIndex > 0 Then
				' Format returns a string, which Option Strict Off converts into the Integer used
				' unquoted in the query.
				strNohinDate = Format(CDate(Me.cboNohinDate.Text), "yyyyMMdd")
				blnNouDtSelFlg = True
			Else
				blnNouDtSelFlg = False
				Exit Sub
			End If

			With ITZ99Z.p_ITZ09G
				Dim strSQL As String = ""
				Dim strArray() As Object
				'SQL文の作成
				strSQL &= " SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" & vbCrLf
				strSQL &= " FROM ITTDNH " & vbCrLf
				strSQL &= strSQL_allWhere & vbCrLf
				If Me.cboNohinDate.SelectedIndex > 0 Then
					strSQL &= " AND ITTDNH.DNH_TNH_DT = " & strNohinDate & vbCrLf
				End If
				If cboMakerCD.SelectedIndex > 0 Then
					strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & strMakerNm & "'" & vbCrLf
				End If
				' Store entries carry the code before a colon, and cboMse_SelectedIndexChanged
				' splits on that colon to take the code.
				.GetCboString(strArray, 1, strSQL, True)
				If strArray.GetLength(0) <> 0 Then
					cboMse.Items.Clear()
					cboMse.Items.AddRange(CType(strArray.Clone(), Object()))
					strArray = Nothing
				End If
			End With
		End If
	End Sub

	''' <summary>
	''' 『店舗』を選択した場合
	''' </summary>
	''' <remarks></remarks>
	Private Sub cboMse_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMse.SelectedIndexChanged

		Dim strDenpinNmMor() As String
		Dim strMakerNm As String
		Dim strNohinDate As Int32

		Me.cboNioro.Items.Clear()
		Me.CboNouTM.Items.Clear()
		'出荷予定日
		Me.cboSyuDt.Items.Clear()



		' Without a chosen maker nothing is refilled. Without a chosen date, strNohinDate stays 0
		' and the date filter is left out of all three queries.
		If cboMakerCD.SelectedIndex > 0 Then
			If Me.cboMakerCD.Text = "指定なし" Then
				strMakerNm = String.Empty
			Else
				strMakerNm = Me.cboMakerCD.Text.Replace("'", "''")
			End If
			If cboNohinDate.SelectedIndex > 0 Then
				' Runs only when a date is chosen; otherwise strNohinDate stays 0 and is never put
				' into the queries.
				strNohinDate = Format(CDate(Me.cboNohinDate.Text), "yyyyMMdd")
			End If
			If cboMse.SelectedIndex > 0 Then
				' Only the part before the colon, with quotes doubled, is used as the store code
				' in all three queries.
				strDenpinNmMor = cboMse.Text.Split(":"c)
				strDenpinNmMor(0) = strDenpinNmMor(0).Replace("'", "''")
				With ITZ99Z.p_ITZ09G

					Dim strSQL As String = ""
					Dim strArray() As Object
					'SQL文の作成
					strSQL = " SELECT  DISTINCT FORMAT(ITTDNH.DNH_FIL_NUM1,'00:00') as NOU_TM" & vbCrLf
					strSQL &= " FROM ITTDNH " & vbCrLf

					strSQL &= strSQL_allWhere
					strSQL &= " AND ITTDNH.DNH_FIL_NUM1 IS NOT NULL " & vbCrLf

					If cboMakerCD.SelectedIndex > 0 Then
						strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & strMakerNm & "'" & vbCrLf
					End If
					If cboNohinDate.SelectedIndex > 0 Then
						strSQL &= "AND ITTDNH.DNH_TNH_DT = " & strNohinDate & vbCrLf
					End If
					strSQL &= " AND ITTDNH.DNH_MSE_CD='" & strDenpinNmMor(0) & "' " & vbCrLf
					strSQL &= " ORDER BY  FORMAT(ITTDNH.DNH_FIL_NUM1,'00:00') "

					.GetCboString(strArray, 0, strSQL, True)

					If strArray.GetLength(0) <> 0 Then
						' If the entry at index 1 reads "00:00", it is shown as c_strNohinDtDef
						' instead. When the list has exactly two entries, index 1 is selected
						' automatically.
						If strArray.Length > 1 AndAlso CStr(strArray(1)) = "00:00" Then
							strArray(1) = c_strNohinDtDef
						End If
						CboNouTM.Items.Clear()
						CboNouTM.Items.AddRange(CType(strArray.Clone(), Object()))
						If CboNouTM.Items.Count = 2 Then
							CboNouTM.SelectedIndex = 1
						End If

					End If
					strArray = Nothing
					'出荷予定日のコンポボックス項目を追加する
					'SQL文の作成
					strSQL = " SELECT  DISTINCT FORMAT(ITTDNH.DNH_FIL_NUM4,'####/##/##') as SYU_DT " & vbCrLf
					strSQL &= " FROM ITTDNH " & vbCrLf

					strSQL &= strSQL_allWhere
					strSQL &= " AND ITTDNH.DNH_FIL_NUM4 IS NOT NULL " & vbCrLf
					If cboMakerCD.SelectedIndex > 0 Then
						strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & strMakerNm & "'" & vbCrLf
					End If
					If cboNohinDate.SelectedIndex > 0 Then
						strSQL &= "AND ITTDNH.DNH_TNH_DT = " & strNohinDate & vbCrLf
					End If
					strSQL &= " AND ITTDNH.DNH_MSE_CD='" & strDenpinNmMor(0) & "' " & vbCrLf
					strSQL &= " ORDER BY  FORMAT(ITTDNH.DNH_FIL_NUM4,'####/##/##') "

					.GetCboString(strArray, 0, strSQL, True)

					If strArray.GetLength(0) <> 0 Then
						' Same rule as the time list, with the formatted text "//" replaced by
						' c_strNohinDtDef.
						If strArray.Length > 1 AndAlso CStr(strArray(1)) = "//" Then
							strArray(1) = c_strNohinDtDef
						End If
						cboSyuDt.Items.Clear()
						cboSyuDt.Items.AddRange(CType(strArray.Clone(), Object()))
						If cboSyuDt.Items.Count = 2 Then
							cboSyuDt.SelectedIndex = 1
						End If

					End If
					strArray = Nothing

					strSQL = " SELECT  DISTINCT ITTDNH.DNH_FIL_CHR4 " & vbCrLf
					strSQL &= " FROM ITTDNH " & vbCrLf

					strSQL &= strSQL_allWhere
					If cboMakerCD.SelectedIndex > 0 Then
						strSQL &= " AND ITTDNH.DNH_FIL_CHR2 = '" & strMakerNm & "'" & vbCrLf
					End If
					If cboNohinDate.SelectedIndex > 0 Then
						strSQL &= "AND ITTDNH.DNH_TNH_DT = " & strNohinDate & vbCrLf
					End If

					strSQL &= " AND ITTDNH.DNH_MSE_CD='" & strDenpinNmMor(0) & "' " & vbCrLf
					strSQL &= " ORDER BY   ITTDNH.DNH_FIL_CHR4 "

					.GetCboString(strArray, 0, strSQL, True)

					If strArray.GetLength(0) <> 0 Then
						' A blank DNH_FIL_CHR4 value at index 1 is shown as c_strNohinDtDef, and a
						' single choice is preselected as before.
						If strArray.Length > 1 AndAlso CStr(strArray(1)).Trim() = "" Then
							strArray(1) = c_strNohinDtDef
						End If
						cboNioro.Items.Clear()
						cboNioro.Items.AddRange(CType(strArray.Clone(), Object()))
						If cboNioro.Items.Count = 2 Then
							cboNioro.SelectedIndex = 1
						End If

					End If

					strArray = Nothing

				End With
			End If
		End If

	End Sub

	''' <summary>
	''' 入荷予定データ未作成ファイルの存在を確認する。
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function checkNoShipFixData() As Boolean

		Dim blnRtn As Boolean : blnRtn = False

		Dim dtFilePath As String
		Dim fileType As Integer
		Dim dtResu As DialogResult

		Try
			dtResu = DialogResult.No
			' The setting file lives in a folder named by the chain code under the XML path, so
			' each chain keeps its own choice.
			dtFilePath = Path.Combine(Path.Combine(CType(ITO99Z, ClsITZ99Z).p_ITZ09E.p_strXMLPath, CType(ITO99Z, ClsITZ99Z).p_strChainCD), GN_MSG_SET_FILE)
			'設定ファイルのパスの設定
			Dim strMsg As String = String.Empty
			fileType = getGNFile(dtFilePath)
			' getGNFile returns 2 when the saved flag is not TRUE, and the prompt is skipped. A
			' return of 0 (no usable file) or 1 goes on to check the data.
			If fileType = 2 Then
				'非表示
				Return True
			Else
				If getNoShipFixData(strMsg) = False Then
					Return True
				End If

				strMsg = "以下のデータは入荷予定データ未作成です。" & vbCrLf & strMsg & vbCrLf & vbCrLf
				strMsg &= "入荷予定データ作成画面を閉じますか？" & vbCrLf
				strMsg &= "※「キャンセル」を選択すると今後は当確認メッセージは表示されません。" & vbCrLf & vbCrLf

				' True is returned for Yes, for Cancel, when nothing is pending and on any
				' exception; only No returns False.
				dtResu = MsgBox(strMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "入荷予定データ作成確認")

				If dtResu = DialogResult.Yes Then
					Return True
				End If
				If dtResu = DialogResult.No Then
					Return False
				End If

				If dtResu = DialogResult.Cancel Then
					' Confirming writes ShowDialog FALSE, so later calls get 2 from getGNFile and
					' return True without asking.
					If MsgBox("今後は確認メッセージは表示されませんが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "入荷予定データ作成確認") _
					  = MsgBoxResult.Yes Then
						CreateGNFile(dtFilePath, False)
					End If
					Return True
				End If
			End If

		Catch ex As Exception
			Return True
		End Try

		Return blnRtn

	End Function

	''' <summary>
	''' 入荷予定データ未作成の年月を取得する。
	''' </summary>
	''' <param name="strMsg">抽出文字列</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function getNoShipFixData(ByRef strMsg As String) As Boolean

		Dim blnRtn As Boolean : blnRtn = False
		Dim strSQL As String = (String.Empty)
		Dim strAccessDt As String = String.Empty
		Dim intCount As Integer = 0

		Try
			' Counts rows per delivery date where DNH_TNH_DT is set and non-zero, the SHS, SHK and
			' TEL dates are still null and the delete flag is 0; the newest dates come first.
			strSQL = "SELECT DNH_TNH_DT, COUNT(*) AS CNT FROM ITTDNH"

			strSQL &= " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbCrLf
			strSQL &= " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbCrLf
			strSQL &= " AND ITTDNH.DNH_TNH_DT <> 0 "
			strSQL &= " AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
			strSQL &= " AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
			strSQL &= " AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
			strSQL &= " AND ITTDNH.DNH_TEL_DT IS NULL " & vbCrLf
			strSQL &= " AND ITTDNH.DNH_DEL_F = 0 "
			strSQL &= " GROUP BY DNH_TNH_DT "
			strSQL &= " ORDER BY DNH_TNH_DT DESC "

			With ITZ99Z.p_ITZ09D
				If Not .OpenReader(.p_oleRdr, strSQL) Then
					Return False
				Else
					While .p_oleRdr.Read
						' Five dates are listed; if a sixth row exists, a note is appended and the
						' loop ends, so strMsg holds at most five date lines.
						If intCount = 5 Then '最大5件表示
							strMsg &= "※最新の５日分のみを表示しています。"
							Exit While
						End If
						strAccessDt = .GetString(.p_oleRdr, "DNH_TNH_DT")
						strMsg &= "納品予定日：" & Mid(strAccessDt, 1, 4) & "/" & Mid(strAccessDt, 5, 2) & "/" & Mid(strAccessDt, 7, 2)
						strMsg &= "    未作成伝票数：" & .GetString(.p_oleRdr, "CNT") & vbCrLf
						intCount += 1
					End While
					.p_oleRdr.Close()
					.p_oleRdr = Nothing
				End If
			End With
			' False means either the reader did not open or no rows matched; in both cases
			' checkNoShipFixData returns True without asking.
			If intCount = 0 Then
				Return False
			Else
				Return True
			End If

		Catch ex As Exception
			Throw ex
		End Try

	End Function

	''' <summary>
	''' GNファイルを作成する。
	''' </summary>
	''' <param name="setFilePath">ファイルパス</param>
	''' <param name="showDialogFlag">表示フラグ</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function CreateGNFile(setFilePath As String, showDialogFlag As Boolean) As Boolean

		Dim blnRtn As Boolean : blnRtn = False

		Try
			Dim dataSet As New DataSet
			Dim newRow As DataRow = Nothing
			Dim table As New DataTable

			'テーブル名の設定
			table.TableName = "MsgSet"
			' The file holds a DataSet named MsgSetting with one MsgSet table, one ShowDialog
			' column and one row.
			table.Columns.Add("ShowDialog")

			'データセットの初期化
			Dim dtMessage As New DataSet With {
				.DataSetName = "MsgSetting"
			}
			dtMessage.Tables.Add(table)
			newRow = dtMessage.Tables(0).NewRow
			' Stored as "TRUE" or "FALSE", matching the upper-cased comparison in getGNFile;
			' WriteXml replaces any existing file at that path.
			newRow.Item("ShowDialog") = showDialogFlag.ToString.ToUpper '表示可フラグ
			dtMessage.Tables(0).Rows.Add(newRow)

			'XMLに書き込む
			dtMessage.WriteXml(setFilePath)

			Return True
		Catch ex As Exception
			Throw ex
		End Try

	End Function

	''' <summary>
	''' GNファイルのデータを取得する。
	''' </summary>
	''' <param name="setFilePath">ファイルパス</param>
	''' <returns>1:Yes 2:No 0:Error or NoFile</returns>
	''' <remarks></remarks>
	Private Function getGNFile(setFilePath As String) As Integer

		Dim blnRtn As Boolean : blnRtn = False
		Dim dataSet As New DataSet
		Dim strMsg As String = (String.Empty)

		Try
			' 0 means the prompt should appear, just as when the file is missing.
			If Not File.Exists(setFilePath) Then
				Return 0
			Else
				' DTD processing is prohibited and no resolver is set, so the reader opens no
				' external entities.
				Dim xmlSettings As New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing}
				Using xmlRdr As XmlReader = XmlReader.Create(setFilePath, xmlSettings)
					dataSet.ReadXml(xmlRdr)
				End Using
				' A file with no table or no row is deleted so that a later CreateGNFile call
				' writes it afresh.
				If dataSet.Tables.Count = 0 Then
					File.Delete(setFilePath)
					Return 0
				End If
				If dataSet.Tables(0).Rows.Count = 0 Then
					File.Delete(setFilePath)
					Return 0
				End If
				' Compared after ToUpper, so "true" also counts as shown; any other value returns
				' 2. A missing ShowDialog column throws, and checkNoShipFixData turns that into
				' True.
				If CStr(dataSet.Tables(0).Rows(0).Item("ShowDialog")).ToUpper = "TRUE" Then
					Return 1 '表示
				Else
					Return 2 '非表示
				End If

			End If

		Catch ex As Exception
			Throw ex
		End Try

	End Function

End Class

' Validates the detail rows of a slip-editing form, warns about suspicious manufacturing dates,
' and writes the edited rows back to the database. LPblnCheck walks the visible detail rows, marks
' and focuses failing controls, and collects failures into per-category sorted lists keyed by
' control name. Those lists are then regrouped by row number through LPintGetDisplayIndex into one
' message box per category. LPblnCheckWarninng inspects the edited detail rows in drcDenTemp and
' asks the user to confirm. LPblnUpdateDB compares the original rows (drcDen, dtDSS) with the
' edited ones (drcDenTemp, dtDSSTemp), queues the SQL returned by the LPstrSQL* builders, and runs
' the queue in one transaction.
Option Explicit On

Partial Public Class ClsITA024
	Inherits System.Windows.Forms.Form

	'明細コントロールコレクション

	'その他の変数

	'データセット

	'データロウコレクション（MDB取得時のデータレイアウト）

	'データロウコレクション（入力されたデータレイアウト）

	Private Function LPblnCheck() As Boolean
		' Starts True and is cleared by any failed check, but the loop still checks every row so
		' all errors are collected before returning.
		Dim blnRetValue As Boolean = True			'チェックメソッドリターン値

		Dim intIndex As Integer					'インデックス

		'チェックエラーコレクション
		Dim cllWTAN As New SortedList			'Key:項目名、Value:表示名（必須入力）
		Dim cllWFUK As New SortedList			'Key:項目名、Value:表示名（端数）
		Dim cllWMSG As New SortedList			'Key:項目名、Value:表示名（日付）
		Dim cllWDAT As New SortedList			'Key:項目名、Value:表示名（製造日入力）
		Dim cllWAME As New SortedList			'Key:項目名、Value:表示名（不定貫）
		Dim clcWDAT As New Collection			'製造日入力エラーコントロールコレクション
		Dim cllWHTK As New SortedList			'Key:項目名、Value:表示名（製造日受入日関連）
		Dim clcWHSE As New Collection			'製造日受入日関連エラーコントロールコレクション
		Dim cllWHIN As New SortedList			'Key:項目名、Value:表示名（製造日詳細入力関連）

		Dim strMsg As String						'メッセージ保管バッファ
		Dim strDispName As String				'表示名保管バッファ
		Dim strWorkMsg() As String = New String(7) {}	'編集用メッセージ

		Dim strChk As String						'チェックバッファ
		Dim blnSetErr As Boolean = False			'エラーコントロール設定済フラグ

		Dim ctlErrSeizoubi As ITYP.ClsITY011		'最初の製造日入力エラーコントロール
		Dim ctlHinSei As ITYP.ClsITY011			'最初の製造日受入日関連エラーコントロール
		Dim ctlSeizoubi As ITYP.ClsITY011
		Dim ctl As Control
		Dim numSu As ITYP.ClsITY012					'prirorel数量
		Dim txtUkeire As TextBox					'V1.03

		'入力チェック
		If (cboJanCDJ.SelectedIndex <= 0 And cboKJigyou.SelectedIndex <= 0 And cboKSeikyo.SelectedIndex <= 0 _
			And cboNouhin.SelectedIndex <= 0 And cboNounyu.SelectedIndex <= 0 And cboShoCDJ.SelectedIndex <= 0 _
			And cboSyukabiJ.SelectedIndex <= 0 _
				) Then
			Return False
		End If

		' Earlier error marks are cleared first so that only failures from this pass stay
		' highlighted.
		LPsubReleaseAllError()

		'明細行入力チェック
		For intIndex = 1 To 7
			' Rows are checked from 1 up to 7, and the loop stops at the first row whose
			' manufacturing-date box is hidden, so later rows are never validated.
			ctlSeizoubi = DirectCast(CType(clcDetail, Collection)("txtSeizoubi" & intIndex.ToString), ITYP.ClsITY011)
			If Not ctlSeizoubi.Visible Then
				Exit For
			End If

			'数量（出荷）
			ctl = CType(CType(clcDetail, Collection)("numSuryoAF" & intIndex.ToString), Control)	'V1.20
			' Quantity is checked for required input first; the receipt-quantity total check in
			' LPblnCheckDSS runs only when this check passes.
			If Not LPblnCheckInput(ctl, True, True) Then
				'エラーメッセージ設定
				If Not blnSetErr Then	'V1.20
					' blnSetErr makes focus land on the first failing control in check order (row
					' by row, then field order within the row); later failures only add messages.
					CType(CType(clcDetail, Collection)("numSuryoAF" & intIndex.ToString), ITYP.ClsITY012).Focus()
					blnSetErr = True
				End If
				' Each key carries the row number, so within one pass each key is added once and
				' SortedList.Add never meets a duplicate; the row is later recovered from the key
				' by LPintGetDisplayIndex.
				cllWTAN.Add("numSuryoAF" & intIndex.ToString, lblSuryoAF.Text)
				blnRetValue = False
			Else
				'V2.00.02.00 --->
				ctl = CType(CType(clcDetail, Collection)("numSuryoAF" & intIndex.ToString), Control)	'V1.20
				If Not LPblnCheckDSS(ctl) Then
					'エラーメッセージ設定
					If Not blnSetErr Then	'V1.20
						CType(CType(clcDetail, Collection)("numSuryoAF" & intIndex.ToString), ITYP.ClsITY012).Focus()
						blnSetErr = True
					End If
					cllWHIN.Add("numSuryoAF" & intIndex.ToString, lblSuryoAF.Text)
					blnRetValue = False
				End If
				'V2.00.02.00 <---
			End If
			'理由
			ctl = CType(CType(clcDetail, Collection)("cboReason" & intIndex.ToString), Control)
			If Not LPblnCheckInput(ctl, True, False) Then
				'エラーメッセージ設定
				If Not blnSetErr Then	'V1.20
					CType(CType(clcDetail, Collection)("cboReason" & intIndex.ToString), ComboBox).Focus()
					blnSetErr = True
				End If
				cllWTAN.Add("cboReason" & intIndex.ToString, lblReason.Text)
				blnRetValue = False
			End If

			' When the row's txtHTKKbn text is anything other than 1, the quantity goes through
			' LPblnCheckRound with mode 2 and a failure goes to the variable-weight (不定貫) list;
			' rows holding 1 skip this check.
			If CType(CType(clcDetail, Collection)("txtHTKKbn" & intIndex.ToString), ITYP.ClsITY011).Text <> 1 Then
				'端数処理（数量）
				If Not LPblnCheckRound("numSuryoAF", CType(CType(clcDetail, Collection)("numSuryoAF" & intIndex.ToString), ITYP.ClsITY012), 2) Then
					'エラーメッセージ設定
					If Not blnSetErr Then	'V1.20
						CType(CType(clcDetail, Collection)("numSuryoAF" & intIndex.ToString), ITYP.ClsITY012).Focus()
						blnSetErr = True
					End If
					cllWAME.Add("numSuryoAF" & intIndex.ToString, lblSuryoAF.Text)
					blnRetValue = False
				End If
			End If
			'端数処理（原価金額）
			If Not LPblnCheckRound("numGenkin", CType(CType(clcDetail, Collection)("numGenkinAF" & intIndex.ToString), ITYP.ClsITY012), 1) Then
				'エラーメッセージ設定
				If Not blnSetErr Then	'V1.20
					CType(CType(clcDetail, Collection)("numGenkin" & intIndex.ToString), ITYP.ClsITY012).Focus()
					blnSetErr = True
				End If
				cllWFUK.Add("numGenkin" & intIndex.ToString, "原価金額")
				blnRetValue = False
			End If
			'端数処理（売価金額）
			If Not LPblnCheckRound("numBaikin", CType(CType(clcDetail, Collection)("numBaikin" & intIndex.ToString), ITYP.ClsITY012), 1) Then
				'エラーメッセージ設定
				If Not blnSetErr Then	'V1.20
					CType(CType(clcDetail, Collection)("numBaikin" & intIndex.ToString), ITYP.ClsITY012).Focus()
					blnSetErr = True
				End If
				cllWFUK.Add("numBaikin" & intIndex.ToString, "売価金額")
				blnRetValue = False
			End If
			'端数処理（単数）
			If Not LPblnCheckRound("numTanisu", CType(CType(clcDetail, Collection)("numTanisu" & intIndex.ToString), ITYP.ClsITY012), 1) Then
				'エラーメッセージ設定
				If Not blnSetErr Then	'V1.20
					CType(CType(clcDetail, Collection)("numTanisu" & intIndex.ToString), ITYP.ClsITY012).Focus()
					blnSetErr = True
				End If
				cllWFUK.Add("numTanisu" & intIndex.ToString, lblTanisu.Text)
				blnRetValue = False
			End If

			' Read-only date boxes are skipped entirely, including the receipt-date relation
			' check.
			If Not ctlSeizoubi.ReadOnly Then
				'製造日１入力チェック
				If Not LPblnCheckInput(ctlSeizoubi, False, True) Then
					' Only the first failing date control is kept in ctlErrSeizoubi; every failing
					' control still goes into the collections.
					If ctlErrSeizoubi Is Nothing Then
						ctlErrSeizoubi = ctlSeizoubi
					End If
					cllWDAT.Add("txtSeizoubi" & intIndex.ToString, lblSeizoubi.Text)
					clcWDAT.Add(ctlSeizoubi)
				Else
					'日付型コントロールの設定をされた文字列型のデータを再設定
					strChk = ITZ99Z.p_ITZ09B.CheckDateChange(ctlSeizoubi.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					' An empty result from CheckDateChange while the box holds text is treated as
					' an invalid date; an empty box gives two equal strings and falls through to
					' the else branch, where it is set to empty again.
					If strChk = String.Empty And ctlSeizoubi.Text <> strChk Then
						'入力エラーメッセージ
						If Not blnSetErr Then	'V1.20
							ctlSeizoubi.Focus()
							blnSetErr = True
						End If
						cllWMSG.Add("txtSeizoubi" & intIndex.ToString, lblSeizoubi.Text)
						ITZ99Z.p_ITZ09C.SetCtlError(CType(CType(clcDetail, Collection)("txtSeizoubi" & intIndex.ToString), ITYP.ClsITY011))	'V1.08
						blnRetValue = False
					Else
						'入力エラーがなければ日付を再設定
						ctlSeizoubi.Text = strChk
						'受け入れ日付関連チェック
						If Not LPblnCheckSeiDate(ctlSeizoubi, CType(CType(clcDetail, Collection)("txtUkeire" & intIndex.ToString), TextBox)) Then	'V1.03
							If ctlHinSei Is Nothing Then
								ctlHinSei = ctlSeizoubi
							End If
							cllWHTK.Add("txtSeizoubi" & intIndex.ToString, lblSeizoubi.Text)
							clcWHSE.Add(ctlSeizoubi)
						End If
					End If
				End If	'V1.02
			End If

		Next

		'エラーメッセージの設定 ※縦にならべる処理
		If Not blnRetValue Then
			strMsg = String.Empty
			' Each category reuses strWorkMsg: ReDim gives fresh slots 0 to 7, and rows 1 to 7
			' fill slots 0 to 6.
			ReDim strWorkMsg(7)
			'必須入力
			For Each strDispName In cllWTAN.Keys
				' Each display name is appended, with a leading comma, to its row's slot;
				' SortedList enumerates keys in sorted order, so cboReason2 and numSuryoAF2 give
				' slot 1 = ",<reason label>,<quantity label>".
				strWorkMsg(LPintGetDisplayIndex(strDispName) - 1) &= "," & cllWTAN(strDispName)
			Next
			For intIndex = 0 To strWorkMsg.GetUpperBound(0)
				If strWorkMsg(intIndex) <> String.Empty Then
					' Substring(1) drops the leading comma, and the row number is shown in
					' full-width digits, so slot 1 becomes a line such as ２行目:<reason
					' label>,<quantity label>.
					strMsg &= vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目:" & strWorkMsg(intIndex).Substring(1)
				End If
			Next
			If strMsg <> String.Empty Then
				strMsg = "以下の項目で必須入力エラーが発生しました。" & strMsg
				' Each non-empty category gets its own message box, so up to five boxes can appear
				' in turn before False is returned.
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
			End If
			'不定貫
			strMsg = String.Empty
			ReDim strWorkMsg(7)

			For Each strDispName In cllWAME.Keys
				strWorkMsg(LPintGetDisplayIndex(strDispName) - 1) &= "," & cllWAME(strDispName)
			Next
			For intIndex = 0 To strWorkMsg.GetUpperBound(0)
				If strWorkMsg(intIndex) <> String.Empty Then
					strMsg &= vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目:" & strWorkMsg(intIndex).Substring(1)
				End If
			Next
			If strMsg <> String.Empty Then
				strMsg = "以下の項目で不定貫エラーが発生しました。" & strMsg
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
			End If
			'小数点以下桁数
			strMsg = String.Empty
			ReDim strWorkMsg(7)

			For Each strDispName In cllWFUK.Keys
				strWorkMsg(LPintGetDisplayIndex(strDispName) - 1) &= "," & cllWFUK(strDispName)
			Next
			For intIndex = 0 To strWorkMsg.GetUpperBound(0)
				If strWorkMsg(intIndex) <> String.Empty Then
					strMsg &= vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目:" & strWorkMsg(intIndex).Substring(1)
				End If
			Next
			If strMsg <> String.Empty Then
				strMsg = "以下の項目で端数エラーが発生しました。" & strMsg
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
			End If
			'日付
			strMsg = String.Empty
			ReDim strWorkMsg(7)

			For Each strDispName In cllWMSG.Keys
				strWorkMsg(LPintGetDisplayIndex(strDispName) - 1) &= "," & cllWMSG(strDispName)
			Next
			For intIndex = 0 To strWorkMsg.GetUpperBound(0)
				If strWorkMsg(intIndex) <> String.Empty Then
					strMsg &= vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目:" & strWorkMsg(intIndex).Substring(1)
				End If
			Next
			If strMsg <> String.Empty Then
				strMsg = "以下の項目で日付エラーが発生しました。" & strMsg
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text) 'V1.28
			End If

			' Receipt-quantity mismatches found by LPblnCheckDSS are reported last.
			strMsg = String.Empty
			ReDim strWorkMsg(7)

			For Each strDispName In cllWHIN.Keys
				strWorkMsg(LPintGetDisplayIndex(strDispName) - 1) &= "," & cllWHIN(strDispName)
			Next
			For intIndex = 0 To strWorkMsg.GetUpperBound(0)
				If strWorkMsg(intIndex) <> String.Empty Then
					strMsg &= vbCrLf & StrConv((intIndex + 1).ToString, VbStrConv.Wide) & "行目:" & strWorkMsg(intIndex).Substring(1)
				End If
			Next
			If strMsg <> String.Empty Then
				strMsg = "以下の項目で製造日詳細入力関連エラーが発生しました。" & strMsg
				ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
			End If

			Return False
		Else
			Return True
		End If

	End Function

	''' <summary>
	''' Scans the edited detail rows and raises a single warning covering three kinds of
	''' manufacturing date; returns True when there is nothing to warn about or when the user
	''' presses OK.
	''' </summary>
	Private Function LPblnCheckWarninng() As Boolean
		'Warningチェック（データグリッドの製造日）
		'ワーニング： メッセージを表示し、キーの押下を待つ

		Dim drwGrid As DataRow
		Dim intIndex As Integer
		Dim strSeizoubi As String

		Dim strMsg As String

		Dim blnSeizoubiMisyuryoku As Boolean = False	'製造日（未入力）
		Dim blnSeizoubiMirainichi As Boolean = False	'製造日（未来日）
		Dim blnSeizoubiShiyou As Boolean = False			'製造日（使用打切日評価）
		Dim blnText As Boolean = False					'エラーが発生している場合True'V1.26

		For intIndex = 0 To drcDenTemp.Count - 1 'V1.24
			blnText = False
			'再計算されている場合の処理	'V1.22
			drwGrid = CType(drcDenTemp(intIndex), DataRow)
			' Only rows whose DSM_HDK_KBN is present and not "0" are evaluated; other rows never
			' set a flag.
			If Not IsDBNull(drwGrid("DSM_HDK_KBN")) Then
				If drwGrid("DSM_HDK_KBN") <> "0" Then
					blnText = True 'V1.26
				End If
			End If
			If blnText Then
				'製造日（未入力）
				If IsDBNull(drwGrid("DSM_SEI_DT")) Then
					blnSeizoubiMisyuryoku = True
				Else
					strSeizoubi = ITZ99Z.p_ITZ09B.CheckDateChange(CStr(drwGrid("DSM_SEI_DT")), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					' A zero date, or one that CheckDateChange returns as empty, counts as
					' missing. In the ElseIf chain one row sets at most one flag: missing wins
					' over future, and future wins over the use-limit check.
					If (drwGrid("DSM_SEI_DT") = 0) _
					Or (strSeizoubi = String.Empty) Then
						blnSeizoubiMisyuryoku = True
						'製造日（未来日）
					ElseIf drwGrid("DSM_SEI_DT") > strNowYMD Then
						blnSeizoubiMirainichi = True
						'製造日（使用打切日評価）
					ElseIf Not IsDBNull(drwGrid("DSM_USE_DT")) _
					AndAlso (drwGrid("DSM_SEI_DT") <> 0) _
					AndAlso (drwGrid("DSM_SEI_DT") < drwGrid("DSM_USE_DT")) Then
						' A manufacturing date earlier than DSM_USE_DT is reported as past the
						' receipt-limit manufacturing date.
						blnSeizoubiShiyou = True
					End If
				End If
			End If
			' Once all three flags are set, further rows cannot change the message, so scanning
			' stops.
			If blnSeizoubiMisyuryoku And blnSeizoubiMirainichi And blnSeizoubiShiyou Then
				Exit For
			End If
		Next 'V1.24

		strMsg = String.Empty
		If blnSeizoubiMisyuryoku Then
			strMsg = "未入力" & vbCrLf
		End If
		If blnSeizoubiMirainichi Then
			strMsg &= "未来日" & vbCrLf
		End If
		If blnSeizoubiShiyou Then
			strMsg &= "受入限界製造日を経過した日付" & vbCrLf
		End If
		If strMsg <> String.Empty Then
			strMsg = "製造日に以下のような日付が指定されました。" & vbCrLf & strMsg	'V1.22

			strMsg &= "処理を続けてよろしいですか。"
			' The dialog title is the form caption up to its first "(", so "Edit(ABC)" gives
			' "Edit"; Cancel makes the method return False.
			If MsgBox(strMsg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split(New Char() {"("c})(0)) = MsgBoxResult.Ok Then
				Return True
			Else
				Return False
			End If
		Else
			Return True
		End If

	End Function

	''' <summary>
	''' Turns every change into an SQL statement in cllUpdate, stops with a message when nothing
	''' changed, and asks before shipment confirmation is released. It then executes the statements
	''' in queue order inside one transaction.
	''' </summary>
	Private Function LPblnUpdateDB() As Boolean

		Dim strUpdate As String							'更新ＳＱＬ文字列'V1.12
		Dim cllUpdate As New Collection 				'更新ＳＱＬコレクション'V1.12
		Dim intCnt As Integer

		Dim drwDen As DataRow

		Dim blnDSMChg As Boolean	'更新フラグ	'V1.15
		Dim blnDSHChg As Boolean	'更新フラグ（DSH）	'V1.15

		Dim blnHasShipKakutei As Boolean = False			'出荷確定済データ有りフラグ	'V1.17
		Dim blnDSSChanged As Boolean = False				'Modified When True	'V1.29

		'set current year '20040913
		If (Format(DateTime.Now, "yyyy")).Length < 4 Then
			' strNow normally holds yyyy/MM/dd HH:mm:ss; when the four-digit year format yields
			' fewer than four characters, the date part is instead rebuilt from yyMMdd through
			' GetSeireki and EditDateSrash.
			strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(DateTime.Now, "HH:mm:ss")
		Else
			strNow = Format(DateTime.Now, "yyyy/MM/dd" & " " & "HH:mm:ss")
		End If

		'V1.29 受入数量データの編集があった場合当該レコードが削除され新データが作成される
		If dtDSS.Rows.Count <> dtDSSTemp.Rows.Count Then
			blnDSSChanged = True
		Else
			' Rows are compared by position on seven columns, so a row that moved, was added or
			' was removed counts as a change, just like an edited value.
			For intCnt = 0 To dtDSS.Rows.Count - 1
				If dtDSSTemp.Rows(intCnt).Item("DSS_DEN_NO") <> dtDSS.Rows(intCnt).Item("DSS_DEN_NO") _
						   Or dtDSSTemp.Rows(intCnt).Item("DSS_REN_NO") <> dtDSS.Rows(intCnt).Item("DSS_REN_NO") _
						   Or dtDSSTemp.Rows(intCnt).Item("DSS_GYO_NO") <> dtDSS.Rows(intCnt).Item("DSS_GYO_NO") _
						   Or dtDSSTemp.Rows(intCnt).Item("DSS_SEI_GYO") <> dtDSS.Rows(intCnt).Item("DSS_SEI_GYO") _
						   Or dtDSSTemp.Rows(intCnt).Item("DSS_SU") <> dtDSS.Rows(intCnt).Item("DSS_SU") _
						   Or dtDSSTemp.Rows(intCnt).Item("DSS_SHO_DT") <> dtDSS.Rows(intCnt).Item("DSS_SHO_DT") _
						   Or dtDSSTemp.Rows(intCnt).Item("DSS_SEI_DT") <> dtDSS.Rows(intCnt).Item("DSS_SEI_DT") _
						   Then
					blnDSSChanged = True
				End If
			Next
		End If

		' Receipt quantities are rewritten as a whole: one delete statement is queued when either
		' the original or the edited collection has rows, followed by one insert per edited row.
		If blnDSSChanged Then
			'受入数量更新（削除）	'V1.29
			If drcDSSTemp.Count <> 0 Then
				strUpdate = LPstrSQLDSSDel()
				cllUpdate.Add(strUpdate)
			ElseIf drcDSS.Count <> 0 Then
				strUpdate = LPstrSQLDSSDel()
				cllUpdate.Add(strUpdate)
			End If

			'受入数量更新（更新）	'V1.15
			For intCnt = 0 To drcDSSTemp.Count - 1
				drwDen = CType(drcDSSTemp(intCnt), DataRow)
				' The insert is queued only when blnDSMChg is True after LPstrSQLDSSIns returns.
				strUpdate = LPstrSQLDSSIns(blnDSMChg, drwDen)
				If blnDSMChg Then
					cllUpdate.Add(strUpdate)
				End If
			Next
		End If

		'電発明細更新（更新）	'V1.15
		For intCnt = 0 To drcDenTemp.Count - 1
			drwDen = CType(drcDenTemp(intCnt), DataRow)
			' drcDen and drcDenTemp are paired by position, so both must list the same detail rows
			' in the same order.
			strUpdate = LPstrSQLDSMUpd(blnDSMChg, CType(drcDen(intCnt), DataRow), drwDen)	'V1.18
			If blnDSMChg Then
				' When the detail row changed, the header update is queued whatever blnDSHChg
				' holds; otherwise the header statement is queued only when blnDSMChg is True
				' after the header builder returns.
				cllUpdate.Add(strUpdate)
				strUpdate = LPstrSQLDSHUpd(blnDSHChg, CType(drcDen(intCnt), DataRow), drwDen)	'V1.18
				cllUpdate.Add(strUpdate)
			Else
				strUpdate = LPstrSQLDSHUpd(blnDSMChg, CType(drcDen(intCnt), DataRow), drwDen)	'V1.18
				If blnDSMChg Then
					cllUpdate.Add(strUpdate)
				End If
			End If

			' A changed row whose DSH_SHK_DT is set means already-confirmed shipment data is being
			' modified, which triggers the confirmation below.
			If blnDSMChg = True Then
				If Not IsDBNull(drwDen("DSH_SHK_DT")) Then	'V1.17
					blnHasShipKakutei = True											'V1.17
				End If
			End If
		Next

		Dim strConfMsg As String
		' Message 93 ends the update without touching the database when no statement was queued.
		If cllUpdate.Count = 0 Then
			ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません。", Me.Text)
			Return False
		End If	'V1.12

		'出荷確定済データが1件でも修正されていれば出荷確定が解除される
		If blnHasShipKakutei Then
			strConfMsg = "出荷確定済の伝票データが変更されています。" & vbCrLf & "更新すると出荷確定は解除されます。"
			If MsgBox(strConfMsg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split(New Char() {"("c})(0)) = MsgBoxResult.Cancel Then
				Return False
			End If
		End If

		'更新処理
		ITZ99Z.p_ITZ09D.BeginTrans()
		' Statements run in queue order, so the DSS delete comes before the DSS inserts and both
		' come before the detail and header updates; the first failing Execute rolls everything
		' back and returns False, with no message from this method.
		For intCnt = 1 To cllUpdate.Count
			strUpdate = CStr(cllUpdate(intCnt))
			If Not ITZ99Z.p_ITZ09D.Execute(strUpdate) Then
				ITZ99Z.p_ITZ09D.RollbackTrans()
				Return False
			End If
		Next

		ITZ99Z.p_ITZ09D.CommitTrans()

		' Message 12 is shown only after a successful commit.
		ITZ99Z.p_ITZ09C.ShowMsgBox(12, "", Me.Text)

		Return True

	End Function

	''' <summary>
	''' Checks that the receipt-quantity rows for one detail row add up to its quantity, and marks
	''' the control as in error when they do not.
	''' </summary>
	Private Function LPblnCheckDSS(ByRef ctl As Control) As Boolean
		Dim intCnt As Integer = 0									'インデックス	'V1.06
		Dim drwDSS As DataRow											'出荷データロウ	'V1.06
		Dim drwDSM As DataRow											'出荷データロウ	'V1.06
		Dim intIndex As Integer										'インデックス	'V1.06
		Dim dblSu As Double = 0										'単数(出荷)集計用	'V1.06

		' LPintGetDataIndex turns the row digit in the control name into a drcDenTemp position by
		' adding intStartRow - 2, so numSuryoAF3 with intStartRow 1 gives index 2.
		intIndex = LPintGetDataIndex(ctl.Name)
		drwDSM = CType(drcDenTemp(intIndex), DataRow)
		' Rows with DSM_SEI_GYO = 0 have no receipt breakdown and always pass.
		If drwDSM("DSM_SEI_GYO") <> 0 Then
			For intCnt = 0 To drcDSSTemp.Count - 1
				drwDSS = CType(drcDSSTemp(intCnt), DataRow)
				' A receipt row belongs to the detail row when both DSS_REN_NO and DSS_GYO_NO
				' match.
				If ((drwDSS("DSS_REN_NO") = drwDSM("DSM_REN_NO")) And (drwDSS("DSS_GYO_NO") = drwDSM("DSM_GYO_NO"))) Then
					dblSu += drwDSS("DSS_SU")
				End If
			Next
			' A zero total, as when no rows match, passes. For example, DSM_SU 10 with matching
			' DSS_SU 4 and 5 totals 9 and fails, while 4 and 6 pass.
			If dblSu <> 0 And drwDSM("DSM_SU") <> dblSu Then
				ITZ99Z.p_ITZ09C.SetCtlError(ctl)
				Return False
			End If
		End If
		Return True
	End Function

	Private Function LPblnCheckHTK(ByVal txtSu As TextBox, ByRef txtHTK As TextBox) As Boolean

		Dim dblSu As Double

		' CDbl raises InvalidCastException for text that is not numeric, so such input ends the
		' call with an exception instead of a result.
		dblSu = CDbl(txtHTK.Text)

		Return True

	End Function

	''' <summary>
	''' Formats one column value as an SQL literal: DBNull becomes NULL, or '' or 0 when blnReplace
	''' is set; strings are quoted after passing through ReSNGL; other values are inserted as CStr
	''' text without quotes.
	''' </summary>
	Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False) As String

		If IsDBNull(objCol) Then
			If blnReplace Then
				If blnString Then
					Return "''"
				Else
					Return "0"
				End If
			Else
				Return "NULL"
			End If
		Else
			If blnString Then
				Return "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(objCol)) & "'"
			Else
				Return CStr(objCol)
			End If
		End If
	End Function

	'引数❸ drOrigin：更新前のデータロウ
	'引数❹ drUpdated：更新後のデータロウ
	'引数❺ blnString：文字列型フラグ
	'引数❻ blnReplace：その他型発生時の処置（置換）フラグ
	'引数❼ blnComma：カンマ挿入処理フラグ
	'更新されたフラグを設定	'V1.15
	Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal blnComma As Boolean = True) As String

		' An unchanged column gives an empty fragment when both values are DBNull, or both are
		' present and equal; a change between DBNull and a value always produces a fragment.
		If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
			Return String.Empty
		ElseIf Not IsDBNull(drOrigin(strColName)) And Not IsDBNull(drUpdated(strColName)) Then
			If drOrigin(strColName) = drUpdated(strColName) Then
				Return String.Empty
			End If
		End If
		' For example, DSM_SU going from 5 to 7 with blnComma True yields a line break followed by
		' ",DSM_SU = 7".
		Dim strReturn As String = vbCrLf & ""
		If blnComma Then
			strReturn &= ","
		End If
		strReturn &= strColName & " = "
		strReturn &= LPstrEditSQL(drUpdated(strColName), blnString, blnReplace)
		' The flag is only ever set to True here, so a caller passing one flag through several
		' columns sees True when any column changed.
		blnUpdated = True
		Return strReturn
	End Function

	''' <summary>
	''' コントロール名に含まれる数字（1オリジンの行番号）を返す
	''' </summary>
	''' <param name="strName">Controlの名前プロパティ</param>
	''' <returns>1オリジンの行番号</returns>
	''' <remarks></remarks>
	Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
		' Joins every digit in the name and converts the result, so numSuryoAF3 gives 3 and
		' txtSeizoubi7 gives 7.
		Dim intCnt As Integer
		Dim strReturn As String
		For intCnt = 0 To strName.Length - 1
			If IsNumeric(strName(intCnt)) Then
				strReturn &= strName(intCnt)
			End If
		Next
		Return CInt(Val(strReturn))
	End Function

	''' <summary>
	''' 配列の要素番号を返す
	''' </summary>
	''' <param name="strName">インデックスを取得するコントロールの名前プロパティ</param>
	''' <returns>配列の要素番号</returns>
	''' <remarks></remarks>
	Private Function LPintGetDataIndex(ByVal strName As String) As Integer
		'配列の要素番号は0オリジンとみなす
		Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)
	End Function

End Class

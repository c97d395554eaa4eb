' Holds part of a Windows Forms data-entry screen: it validates detail rows and input controls,
' applies the configured rounding rules, switches the screen between its modes, and fills its
' combo boxes from configuration tables and from SQL queries. The checks read the detail rows held
' in drcDSMTemp and drcDSSTemp. They mark bad controls through ITZ99Z.p_ITZ09C.SetCtlError, and
' LPsubReleaseAllError clears those marks again while keeping each control's Tag. LPsubChangeMode
' drives the screen state. Mode 0 resets the form and reloads every header combo, with events
' switched off so the reload does not fire handlers. Each header combo query filters on the
' current p_strChainCD and p_strVenderCD.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP
Imports ITBP
Imports ITEP

Partial Public Class ClsITA025
	Inherits System.Windows.Forms.Form
	'コレクション
	'現在の画面の状態
	'現在のデータのポジション
	'変更モード
	'修正モード
	'DataRowCollection
	'status
#Region " Windows フォーム デザイナで生成されたコード "


#End Region

	''' <summary>
	''' Asks the user to confirm before going on when any manual-entry detail row has a suspect
	''' manufacture date. Returns True when there are no warnings or the user presses OK, and False
	''' on Cancel.
	''' </summary>
	Private Function LPblnCheckWarninng() As Boolean
		Dim drcTemp As DataRow
		Dim intCnt As Integer
		Dim strBuff As String
		Dim strErrMsg As String
		'警告エラー
		Dim blnHenkouW As Boolean = False
		' The three flags are set once per kind and never reset inside the loop, so one offending
		' row is enough to put that kind into the message.
		Dim blnMiraiW As Boolean = False
		Dim blnLimitW As Boolean = False
		'Bug-1801 append strat
		Dim blnHdk As Boolean = False
		'Bug-1801 append end

		For intCnt = 0 To drcDSMTemp.Count - 1
			'Bug-1801 append strat
			blnHdk = False
			'Bug-1801 append end
			drcTemp = drcDSMTemp(intCnt)
			'Mrid-1407 modify strat
			'数量がNULL,0の場合でも手入力対象とする
			If IsDBNull(drcTemp.Item("DSM_HDK_KBN")) = False Then
				' A row is checked only when DSM_HDK_KBN is non-null and not "0". The quantity
				' plays no part, so rows with a null or zero quantity are still checked.
				If drcTemp.Item("DSM_HDK_KBN") <> "0" Then
					blnHdk = True
				End If
			End If
			If blnHdk = True Then
				'Mrid-1407 modify end
				'変更あり必須チェック（エラー）-------------------------------
				If IsDBNull(drcTemp.Item("DSM_SEI_DT")) Then
					' A null date counts as "not entered" and skips the future and limit checks
					' for this row.
					blnHenkouW = True
				Else
					'変更あり必須チェック（警告）（未入力、処理日数10.0 、0 はエラー）
					strBuff = ITZ99Z.p_ITZ09B.CheckDateChange(drcTemp.Item("DSM_SEI_DT"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					' Zero, or an empty result from CheckDateChange against the first
					' configuration table, also counts as "not entered".
					If drcTemp.Item("DSM_SEI_DT") = 0 Or strBuff = String.Empty Then
						blnHenkouW = True
					Else
						'未来日
						If drcTemp.Item("DSM_SEI_DT") > strNowYMD Then
							' The future-date check runs only on a date that passed the entry
							' check. The row is then compared against the acceptance limit only if
							' it is not in the future.
							blnMiraiW = True
						Else
							'受入限界日
							If IsDBNull(drcTemp.Item("DSM_USE_DT")) = False AndAlso drcTemp.Item("DSM_SEI_DT") <> 0 AndAlso drcTemp.Item("DSM_SEI_DT") < drcTemp.Item("DSM_USE_DT") Then
								' Warns when the manufacture date is earlier than DSM_USE_DT. A
								' null DSM_USE_DT skips this check.
								blnLimitW = True
							End If
						End If
					End If
				End If
				'-----------------------------------------------------------------------
			End If

			' Once all three kinds have been found, scanning more rows cannot change the message,
			' so the loop stops early.
			If blnHenkouW = True And blnMiraiW = True And blnLimitW = True Then
				Exit For
			End If
		Next intCnt
		strErrMsg = String.Empty

		'警告エラーがあるとき
		If blnHenkouW = True Then
			' Example: one row with a null date and another with a future date give "未入力" then
			' "未来日", each on its own line, under the heading line.
			strErrMsg = "未入力" & vbNewLine
		End If
		If blnMiraiW = True Then
			strErrMsg &= "未来日" & vbNewLine
		End If
		If blnLimitW = True Then
			strErrMsg &= "受入限界製造日を経過した日付" & vbNewLine
		End If

		If strErrMsg <> String.Empty Then
			strErrMsg = "製造日に以下のような日付が指定されました。" & vbNewLine & strErrMsg
			strErrMsg &= "処理を続けてよろしいですか。"

			' The dialog title is the window caption up to its first "(". For example, "X(Y)"
			' gives "X", and a caption without "(" is used whole.
			If MsgBox(strErrMsg, MsgBoxStyle.OKCancel + MsgBoxStyle.Information, Me.Text.Split("(")(0)) = MsgBoxResult.Ok Then
				LPblnCheckWarninng = True
			Else
				LPblnCheckWarninng = False
			End If
		Else
			LPblnCheckWarninng = True
		End If

	End Function

	Private Sub LPsubReleaseAllError()
		Dim i As Integer
		' Clears the error marks on the header, then on detail rows 1 to 6, the fixed number of
		' detail lines on the screen.
		LPsubReleaseHeaderError()
		For i = 1 To 6
			LPsubReleaseDetailError(i)
		Next
	End Sub

	Private Sub LPsubReleaseHeaderError()
		Dim strErrInfo(0) As String

		'納品日
		strErrInfo(0) = CType(txtNouhinbi.Tag, String)
		' Tag is read before ReleaseCtlError and written back after it, so whatever that call does
		' to Tag, the control keeps the required-input flag that LPblnCheckInput reads.
		ITZ99Z.p_ITZ09C.ReleaseCtlError(txtNouhinbi)
		txtNouhinbi.Tag = strErrInfo(0)
		'出荷日
		strErrInfo(0) = CType(txtSyukabi.Tag, String)
		ITZ99Z.p_ITZ09C.ReleaseCtlError(txtSyukabi)
		txtSyukabi.Tag = strErrInfo(0)
	End Sub

	Private Sub LPsubReleaseDetailError(ByVal intIndex As Integer)
		Dim strErrInfo(4) As String

		'数量
		strErrInfo(0) = CType(clcDetail.Item("numSuryo" & intIndex.ToString).Tag, String)
		'単位数
		strErrInfo(1) = CType(clcDetail.Item("numTanisu" & intIndex.ToString).Tag, String)
		'原単位
		strErrInfo(2) = CType(clcDetail.Item("numGenkin" & intIndex.ToString).Tag, String)
		'理由
		strErrInfo(3) = CType(clcDetail.Item("cboReason" & intIndex.ToString).Tag, String)
		'製造日
		strErrInfo(4) = CType(clcDetail.Item("txtSeizoubi" & intIndex.ToString).Tag, String)

		ITZ99Z.p_ITZ09C.ReleaseCtlError((clcDetail.Item("numSuryo" & intIndex.ToString)))
		ITZ99Z.p_ITZ09C.ReleaseCtlError((clcDetail.Item("numTanisu" & intIndex.ToString)))
		ITZ99Z.p_ITZ09C.ReleaseCtlError((clcDetail.Item("numGenkin" & intIndex.ToString)))
		ITZ99Z.p_ITZ09C.ReleaseCtlError((clcDetail.Item("cboReason" & intIndex.ToString)))
		ITZ99Z.p_ITZ09C.ReleaseCtlError((clcDetail.Item("txtSeizoubi" & intIndex.ToString)))

		clcDetail.Item("numSuryo" & intIndex.ToString).Tag = strErrInfo(0)
		clcDetail.Item("numTanisu" & intIndex.ToString).Tag = strErrInfo(1)
		clcDetail.Item("numGenkin" & intIndex.ToString).Tag = strErrInfo(2)
		clcDetail.Item("cboReason" & intIndex.ToString).Tag = strErrInfo(3)
		clcDetail.Item("txtSeizoubi" & intIndex.ToString).Tag = strErrInfo(4)

	End Sub

	''' <summary>
	''' Rounds decPara to intDec places using the ROUNDOPERATION setting for strName: 1 selects
	''' RoundDown, 2 Round and 3 RoundUp. Zero or a non-numeric setting falls back to intDefault,
	''' and any other value uses RoundDown.
	''' </summary>
	Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal
		Dim intRound As Integer = 1
		Dim decAns As Decimal
		Dim blnMinus As Boolean = False

		' Zero is marked as negative too, but negating a zero result still compares equal to zero.
		If decPara > 0 Then
			blnMinus = False
		Else
			blnMinus = True
		End If

		intRound = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
		If intRound = 0 Then
			intRound = intDefault
		End If

		Select Case intRound
			Case 1
				' Rounding is applied to the absolute value and the sign is restored afterwards,
				' so negatives mirror positives. Example: -2.5 with setting 3 runs RoundUp on 2.5,
				' then negates the result.
				decAns = ITA099.RoundDown(Math.Abs(decPara), intDec)
			Case 2
				decAns = ITA099.Round(Math.Abs(decPara), intDec)
			Case 3
				decAns = ITA099.RoundUp(Math.Abs(decPara), intDec)
			Case Else
				decAns = ITA099.RoundDown(Math.Abs(decPara), intDec)
		End Select

		If blnMinus = True Then
			decAns = decAns * -1
		End If

		LPdecOpeRound = decAns
	End Function

	''' <summary>
	''' Chooses rounding from a separate code whose values are one lower than LPdecOpeRound's: 0
	''' selects RoundDown, 1 Round and 2 RoundUp, with anything else using RoundDown. Unlike
	''' LPdecOpeRound, it rounds the signed value directly.
	''' </summary>
	Private Function LPdecSsgRound(ByVal strSsgKbn As String, ByVal decPara As Decimal, ByVal intDec As Integer) As Decimal
		Dim intSsgKbn As Integer = 0
		Dim decAns As Decimal

		intSsgKbn = Val(strSsgKbn)
		Select Case intSsgKbn
			Case Is = 0
				decAns = ITA099.RoundDown(decPara, intDec)
			Case Is = 1
				decAns = ITA099.Round(decPara, intDec)
			Case Is = 2
				decAns = ITA099.RoundUp(decPara, intDec)
			Case Else
				decAns = ITA099.RoundDown(decPara, intDec)
		End Select

		LPdecSsgRound = decAns
	End Function

	Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, ByVal intDefault As Integer) As Boolean
		Dim intRound As Integer = 1

		' ROUNDCHECK is 1 to accept any value and 2 to reject values with a fractional part. Zero
		' or non-numeric falls back to intDefault, and any other value behaves like 1.
		intRound = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))
		If intRound = 0 Then
			intRound = intDefault
		End If

		If intRound = 1 Then
			'処理なし

		ElseIf intRound = 2 Then
			'小数点チェック
			If ITA099.IsExistDecimal(num.ValueText) = True Then
				' Marks the control as an error before returning False, so the caller only has to
				' stop.
				ITZ99Z.p_ITZ09C.SetCtlError(num)
				Return False
			End If
		End If

		Return True
	End Function

	''' <summary>
	''' Checks a required field. A control's Tag decides whether input is required: an empty Tag
	''' defers to blnDefault, otherwise CBool(Tag) decides. Under late binding a Nothing Tag
	''' compares equal to String.Empty, and a Tag that is not a Boolean string makes CBool throw.
	''' </summary>
	Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean
		If ctl.Tag = String.Empty Then
			If blnDefault = False Then
				Return True
			End If
		ElseIf CBool(ctl.Tag) = False Then
			Return True
		End If

		'ゼロチェック
		If blnNumber = True Then
			' For numeric input ctl must be an ITYP.ClsITY012, and a value of zero counts as
			' missing. For other controls, text that is empty after trimming trailing spaces
			' counts as missing.
			If CType(ctl, ITYP.ClsITY012).ValueText = 0 Then
				Return False
			End If
		Else
			If ctl.Text.TrimEnd = String.Empty Then
				Return False
			End If
		End If

		Return True
	End Function

	''' <summary>
	''' Checks that the split-delivery rows add up to the detail row's quantity, for a detail row
	''' that carries a DSM_SEI_GYO line. The row is found through the index parsed from the
	''' control's name.
	''' </summary>
	Private Function LPblnCheckDSS(ByRef ctl As System.Windows.Forms.Control) As Boolean
		Dim drcDSS, drc As DataRow
		Dim i As Integer
		Dim intIndex As Integer
		Dim decSuryo As Double = 0

		intIndex = LPintGetDataIndex(ctl.Name)
		drcDSS = drcDSMTemp(intIndex)

		'製番行である場合
		If drcDSS.Item("DSM_SEI_GYO") <> 0 Then
			For i = 0 To drcDSSTemp.Count - 1
				drc = drcDSSTemp.Item(i)

				If drc.Item("DSS_GYO_NO") = drcDSS.Item("DSM_GYO_NO") Then
					' Sums DSS_SU over every drcDSSTemp row with the same line number, in the
					' Double decSuryo.
					decSuryo += drc.Item("DSS_SU")
				End If
			Next i

			'製品数量と分納の数量が一致していない場合
			If decSuryo <> 0 And CDec(drcDSS.Item("DSM_SU")) <> CDec(decSuryo) Then
				ITZ99Z.p_ITZ09C.SetCtlError(ctl)
				Return False
			End If
		End If

		Return True
	End Function

	Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer)
		' Error marks are cleared before any mode change. intGamenMode is updated only at the end,
		' so code called during the switch still sees the old mode.
		LPsubReleaseAllError()

		Select Case intNextGamenMode
			Case Is = 0
				'グループの設定
				grpDen.Enabled = True
				grpHeader.Enabled = False
				grpDetail.Enabled = False

				'コマンドボタン
				tbbCommit.Enabled = True
				tbbBack.Enabled = True
				tbbForward.Enabled = True

				'イベント制御
				LPsubSetEvent(False)

				'フォーム初期化
				LPsubInitForm()

				'コンボボックス設定
				LPsubSetcboNouhin()
				' Events stay off while the form is reset and the combos are reloaded, so
				' selecting the first item in each combo does not trigger the screen's change
				' handlers.
				LPsubSetcboKSeikyo()
				LPsubSetcboStatus()
				LPsubSetcboKJigyou()
				LPsubSetcboNounyu()
				LPsubSetcboSyukabi(True)
				LPsubSetcboUnsoten()
				LPsubSetcboRenDen()
				LPsubSetcboDen(True)

				cboDen.Focus()

				'イベント有効
				LPsubSetEvent(True)

				'変更チェック解除
				blnChange = False
				blnEdit = False
				intDataPos = 0			 'データの位置
				intDataPos_T = 0			 'データの位置
				ctlVScrollBar.Visible = False
			' Mode 2 resets the form like mode 0 but keeps the current combo contents.
			Case Is = 2
				'グループの設定
				grpDen.Enabled = True
				grpHeader.Enabled = False
				grpDetail.Enabled = False

				'コマンドボタン
				tbbCommit.Enabled = True
				tbbBack.Enabled = True
				tbbForward.Enabled = True

				'イベント制御
				LPsubSetEvent(False)

				'フォーム初期化
				LPsubInitForm()

				'イベント有効
				LPsubSetEvent(True)

				'変更チェック解除
				blnChange = False
				blnEdit = False
				intDataPos = 0			 'データの位置
				intDataPos_T = 0			 'データの位置
				ctlVScrollBar.Visible = False
			' Mode 1 opens the header and detail groups for editing. It clears blnChange but keeps
			' blnEdit and the data positions. Any other mode value only clears errors and is
			' stored as it is.
			Case Is = 1
				'グループの設定
				grpDen.Enabled = True
				grpHeader.Enabled = True
				grpDetail.Enabled = True

				'コマンドボタン
				tbbCommit.Enabled = True

				txtSyukabi.Focus()

				blnChange = False

		End Select

		intGamenMode = intNextGamenMode
	End Sub

	Private Sub LPsubSetcboReason()
		Dim arrstrBuffer2(0) As Object
		Dim drRows() As DataRow
		Dim str As String
		Dim intCnt As Integer
		Dim intcbo As Integer

		' Index 0 is a blank entry of ten spaces, so each reason combo can show "no reason". The
		' following items are "Key2:Value" pairs in Key2 order.
		arrstrBuffer2(0) = New Object
		arrstrBuffer2(0) = Space(10)

		drRows = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDSM' and Key1 = 'KPN_RYU'", "key2 ASC")
		For intCnt = drRows.GetLowerBound(0) To drRows.GetUpperBound(0)
			str = drRows(intCnt).Item("Key2")
			str &= ":"
			str &= drRows(intCnt).Item("Value")
			ReDim Preserve arrstrBuffer2(UBound(arrstrBuffer2) + 1)
			arrstrBuffer2(UBound(arrstrBuffer2)) = New Object
			arrstrBuffer2(UBound(arrstrBuffer2)) = str
		Next

		For intcbo = 1 To 6
			' Each of the six reason combos gets its own copy of the array. Items are appended to
			' what the combo already holds.
			CType(clcDetail.Item("cboReason" & intcbo.ToString), ComboBox).Items.AddRange(arrstrBuffer2.Clone)
		Next
	End Sub

	Private Sub LPsubSetcboStatus()
		Dim arrstrBuffer(1) As Object
		Dim drRows() As DataRow
		Dim str As String
		Dim intCnt As Integer

		arrstrBuffer(0) = New Object
		' The array starts with two blank entries, and RemoveAt(0) later drops one. The combo is
		' left with a single blank entry followed by the configured status values, and index 0
		' selects that blank.
		arrstrBuffer(0) = Space(10)

		arrstrBuffer(1) = New Object
		arrstrBuffer(1) = Space(10)

		'Statusをクリア
		StatusList.Clear()
		drRows = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'JYOUKYO'", "key2 ASC")
		For intCnt = drRows.GetLowerBound(0) To drRows.GetUpperBound(0)
			str = drRows(intCnt).Item("Value")
			ReDim Preserve arrstrBuffer(UBound(arrstrBuffer) + 1)
			arrstrBuffer(UBound(arrstrBuffer)) = New Object
			arrstrBuffer(UBound(arrstrBuffer)) = str
			' StatusList is rebuilt in step with the combo and maps each Key2 code to its
			' displayed Value.
			StatusList.Add(drRows(intCnt).Item("Key2"), drRows(intCnt).Item("Value"))
		Next

		cboStatus.Items.Clear()
		cboStatus.Items.AddRange(arrstrBuffer.Clone)
		cboStatus.Items.RemoveAt(0)

		If cboStatus.Items.Count <> 0 Then
			cboStatus.SelectedIndex = 0
		End If
	End Sub

	Private Sub LPsubSetcboNouhin()
		Dim strSQL As String
		Dim arrstrDenno() As Object

		' Lists delivery dates as eight-digit strings for headers of the current chain and vendor
		' that are received, not yet marked by DSH_SHS_DT, and not deleted. The DSM_HYM_KBN
		' condition in the WHERE clause also drops headers with no matching detail row, because
		' the joined column is NULL for them.
		strSQL = "SELECT DISTINCT FORMAT(DSH_NOU_DT,'00000000') " & vbCrLf
		strSQL &= "FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
		strSQL &= "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
		' Single quotes in the codes are doubled so they stay inside the SQL string literals.
		strSQL &= "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_RCV_DT IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_SHS_DT IS NULL" & vbCrLf
		strSQL &= "AND    DSH_DEL_F = 0" & vbCrLf
		strSQL &= "AND    DSM_HYM_KBN = '0'" & vbCrLf

		ITZ99Z.p_ITZ09G.GetCboString(arrstrDenno, 0, strSQL)
		' When the query returns nothing, the combo is not cleared and keeps its earlier items.
		If arrstrDenno.GetLength(0) <> 0 Then
			cboNouhin.Items.Clear()
			cboNouhin.Items.AddRange(arrstrDenno.Clone)
			If cboNouhin.Items.Count <> 0 Then
				cboNouhin.SelectedIndex = 0
			End If
		End If
	End Sub

	Private Sub LPsubSetcboKSeikyo()
		Dim strSQL As String
		Dim arrstrHinmei() As Object

		' Uses the same join and filters as the delivery-date query, returning code and name pairs
		' and skipping headers without a DSH_HSI_CD.
		strSQL = "SELECT DISTINCT DSH_HSI_CD,DSH_SEI_NM " & vbCrLf
		strSQL &= "FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
		strSQL &= "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
		strSQL &= "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_RCV_DT IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_SHS_DT IS NULL" & vbCrLf
		strSQL &= "AND    DSH_HSI_CD IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_DEL_F = 0" & vbCrLf
		strSQL &= "AND    DSM_HYM_KBN = '0'" & vbCrLf

		ITZ99Z.p_ITZ09G.GetCboString(arrstrHinmei, 1, strSQL)
		If arrstrHinmei.GetLength(0) <> 0 Then
			cboKSeikyo.Items.Clear()
			cboKSeikyo.Items.AddRange(arrstrHinmei.Clone)

			If cboKSeikyo.Items.Count <> 0 Then
				cboKSeikyo.SelectedIndex = 0
			End If
		End If
	End Sub

	Private Sub LPsubSetcboKJigyou()
		Dim strSQL As String
		Dim arrstrSeihhinmei() As Object

		strSQL = "SELECT DISTINCT DSH_SEI_CD " & vbCrLf
		strSQL &= "FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
		strSQL &= "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
		strSQL &= "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_RCV_DT IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_SHS_DT IS NULL" & vbCrLf
		strSQL &= "AND    DSH_SEI_CD IS NOT NULL" & vbCrLf
		' Empty codes are excluded as well as NULL ones, so no blank entry appears in this list.
		strSQL &= "AND    DSH_SEI_CD <> '' " & vbCrLf
		strSQL &= "AND    DSH_DEL_F = 0" & vbCrLf
		strSQL &= "AND   DSM_HYM_KBN = '0'" & vbCrLf

		ITZ99Z.p_ITZ09G.GetCboString(arrstrSeihhinmei, 0, strSQL)
		If arrstrSeihhinmei.GetLength(0) <> 0 Then
			cboKJigyou.Items.Clear()
			cboKJigyou.Items.AddRange(arrstrSeihhinmei.Clone)

			If cboKJigyou.Items.Count <> 0 Then
				cboKJigyou.SelectedIndex = 0
			End If
		End If
	End Sub

	Private Sub LPsubSetcboNounyu()
		Dim strSQL As String
		Dim arrstrSire() As Object

		strSQL = "SELECT DISTINCT DSH_NOS_CD,DSH_NOS_NM " & vbCrLf
		strSQL &= "FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
		strSQL &= "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
		strSQL &= "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_RCV_DT IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_SHS_DT IS NULL" & vbCrLf
		strSQL &= "AND    DSH_NOS_CD IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_DEL_F = 0" & vbCrLf
		strSQL &= "AND   DSM_HYM_KBN = '0'" & vbCrLf

		ITZ99Z.p_ITZ09G.GetCboString(arrstrSire, 1, strSQL)
		If arrstrSire.GetLength(0) <> 0 Then
			cboNounyu.Items.Clear()
			cboNounyu.Items.AddRange(arrstrSire.Clone)

			If cboNounyu.Items.Count <> 0 Then
				cboNounyu.SelectedIndex = 0
			End If
		End If
	End Sub

	Private Sub LPsubSetcboSyukabi(ByVal blnInit As Boolean)
		Dim strSQL As String
		Dim arrstrCboHanbaiSoku() As Object

		' Ship dates that are NULL or zero are left out. blnInit decides whether the first date is
		' selected after loading. Passing False keeps the combo with no selection.
		strSQL = "SELECT DISTINCT FORMAT(DSH_SHU_DT,'00000000') " & vbCrLf
		strSQL &= "FROM  ITTDSH LEFT JOIN ITTDSM" & vbCrLf
		strSQL &= "ON    ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD" & vbCrLf
		strSQL &= "AND   ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD" & vbCrLf
		strSQL &= "WHERE  DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
		strSQL &= "AND    DSH_RCV_DT IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_SHU_DT IS NOT NULL" & vbCrLf
		strSQL &= "AND    DSH_SHU_DT <> 0 " & vbCrLf
		strSQL &= "AND    DSH_SHS_DT IS NULL" & vbCrLf
		strSQL &= "AND    DSH_DEL_F = 0" & vbCrLf
		strSQL &= "AND   DSM_HYM_KBN = '0'" & vbCrLf

		ITZ99Z.p_ITZ09G.GetCboString(arrstrCboHanbaiSoku, 0, strSQL)
		If arrstrCboHanbaiSoku.GetLength(0) <> 0 Then
			cboSyukabi.Items.Clear()
			cboSyukabi.Items.AddRange(arrstrCboHanbaiSoku.Clone)

			If cboSyukabi.Items.Count <> 0 Then
				If blnInit = True Then
					cboSyukabi.SelectedIndex = 0
				End If
			End If
		End If
	End Sub

End Class

' Copies edits on this entry form into a temporary header row (drcDSHTemp item 0) and its detail
' rows (drcDSMTemp). Header date boxes are checked when the user leaves them and stored as
' numbers. The delivery date is also pushed to every detail row and then passed to
' NouDateCangeAutoCalc. Detail boxes write to the row chosen by LPintGetDataIndex, and price edits
' call LPsubSum. Header combos read colon-separated entries from the objBuf* buffers and copy
' supplier and trading-partner codes into every detail row. The scroll bar checks the shown rows
' before it moves intStartRow and redraws with the handlers switched off.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Partial Public Class ClsITA062
	Inherits System.Windows.Forms.Form


	'明細コレクション
	'入力モード
	'開始行数
	'変更フラグ
	'HEADERテンポラリオブジェクト
	'MEISAIテンポラリオブジェクト

	'取引先マスター用バッファ配列
	'仕入先マスター用バッファ配列
	'納入基準場所バッファ配列
	'運送店

	'納入基準場所名

	'ﾍｯﾀﾞｰDISPLAYイベント
	Private Sub txtHeader_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Dim txtTextBox As ITYP.ClsITY011

		' CType throws if the sender is not a ClsITY011, so this handler suits only those boxes.
		txtTextBox = CType(sender, ITYP.ClsITY011)
		'入力が有ったら評価する
		If txtTextBox.Text.Length <> 0 Then

			'テンポラリ　データロウを保持
			Dim drHTemp As DataRow = drcDSHTemp.Item(0)

			Dim strTextBoxValue As String
			Dim strTextBoxTEXTValue As String

			' Only the three date boxes are handled. Empty text skips the check, so clearing a
			' date leaves the old value in the row.
			Select Case txtTextBox.Name

				'出荷日
				Case "txtSyukabi"
					'抽出の戻り値が空かどうかでOK・NG判定
					strTextBoxTEXTValue = ITZ99Z.p_ITZ09B.CheckDateChange(txtTextBox.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					' CheckDateChange returns an empty string when it rejects the input. Focus
					' then returns to the box and the row is left unchanged.
					If strTextBoxTEXTValue = String.Empty Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
						txtTextBox.Focus()
					Else
						'抽出値をテキストボックスにshowする
						txtTextBox.Text = strTextBoxTEXTValue
						'時間以外の値をDB書式にして保存
						strTextBoxValue = CStr(Val(txtTextBox.Text))
						' Val reads the leading digits, skips spaces and stops at the first other
						' character. The stored string is that number written as text.
						drHTemp("DSH_SHU_DT") = strTextBoxValue
					End If

				Case "txtNouhinbi"
					'抽出の戻り値が空かどうかでOK・NG判定
					strTextBoxTEXTValue = ITZ99Z.p_ITZ09B.CheckDateChange(txtTextBox.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					If strTextBoxTEXTValue = String.Empty Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
						txtTextBox.Focus()
					Else
						'抽出値をテキストボックスにshowする
						txtTextBox.Text = strTextBoxTEXTValue
						'時間以外の値をDB書式にして保存
						strTextBoxValue = CStr(Val(txtTextBox.Text))
						'納品日と納入日を更新
						drHTemp("DSH_NOU_DT") = strTextBoxValue
						' The delivery date fills both header date columns and each detail row's
						' DSM_NOU_DT before NouDateCangeAutoCalc is called with it.
						drHTemp("DSH_TNH_DT") = strTextBoxValue
						'明細の納入日を更新
						For Each drMTemp As DataRow In drcDSMTemp
							drMTemp("DSM_NOU_DT") = strTextBoxValue
						Next
						'納品日変更に伴い自動計算データの計算し直し
						NouDateCangeAutoCalc(strTextBoxValue)
					End If

				Case "txtHattyubi"
					'抽出の戻り値が空かどうかでOK・NG判定
					strTextBoxTEXTValue = ITZ99Z.p_ITZ09B.CheckDateChange(txtTextBox.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
					If strTextBoxTEXTValue = String.Empty Then
						ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
						txtTextBox.Focus()
					Else
						'抽出値をテキストボックスにshowする
						txtTextBox.Text = strTextBoxTEXTValue
						'時間以外の値をDB書式にして保存
						strTextBoxValue = CStr(Val(txtTextBox.Text))
						drHTemp("DSH_HAT_DT") = strTextBoxValue
					End If

			End Select

		End If

	End Sub

	'明細部DISPLAYイベント
	Private Sub txtDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		' Each Case range compares names as strings, so "txtShoCD1" To "txtShoCD6" takes the row
		' suffixes 1 to 6 of each field.
		Const intLINECOUNTSTR As Integer = 6
		Dim txtTextBox As ITYP.ClsITY011

		txtTextBox = CType(sender, ITYP.ClsITY011)
		'読取専用なら処理しない
		If txtTextBox.ReadOnly = True Then
			' Read-only boxes are ignored. Otherwise the row is looked up before the Select, even
			' for names that fall to Case Else.
			Exit Sub
		End If

		'テンポラリ　データロウを保持
		Dim drMTemp As DataRow = drcDSMTemp.Item(LPintGetDataIndex(txtTextBox.Name))

		Dim strTextBoxValue As String
		Dim intTextBoxValue As Integer

		Select Case txtTextBox.Name

			'商品コード
			Case "txtShoCD1" To "txtShoCD" & intLINECOUNTSTR.ToString
				strTextBoxValue = txtTextBox.Text
				drMTemp("DSM_HSH_CD") = strTextBoxValue


			'JanCD
			Case "txtJanCD1" To "txtJanCD" & intLINECOUNTSTR.ToString
				strTextBoxValue = txtTextBox.Text
				drMTemp("DSM_JAN_CD") = strTextBoxValue

			'商品名
			Case "txtShoNM1" To "txtShoNM" & intLINECOUNTSTR.ToString
				strTextBoxValue = txtTextBox.Text
				drMTemp("DSM_SHO_KANA") = strTextBoxValue

			'色名
			Case "txtIro1" To "txtIro" & intLINECOUNTSTR.ToString
				strTextBoxValue = txtTextBox.Text
				drMTemp("DSM_IRO_KANA") = strTextBoxValue

			'サイズ
			Case "txtSiz1" To "txtSiz" & intLINECOUNTSTR.ToString
				strTextBoxValue = txtTextBox.Text
				drMTemp("DSM_SIZ_KANA") = strTextBoxValue

			'製造日
			Case "txtSeizoubi1" To "txtSeizoubi" & intLINECOUNTSTR.ToString
				' Empty text becomes 0. Val also gives 0 for text that is not a number, and for
				' example "12a" gives 12, which CInt stores.
				intTextBoxValue = CInt(Val(IIf(txtTextBox.Text = "", 0, txtTextBox.Text)))
				drMTemp("DSM_SEI_DT") = intTextBoxValue

			'賞味期限
			Case "txtShomibi1" To "txtShomibi" & intLINECOUNTSTR.ToString
				intTextBoxValue = CInt(Val(IIf(txtTextBox.Text = "", 0, txtTextBox.Text)))
				drMTemp("DSM_SHO_DT") = intTextBoxValue

			Case "txtFreeB1" To "txtFreeB" & intLINECOUNTSTR.ToString
				' Free columns B and C are handed to LPsubSetBindTrnValue with their control
				' prefix. False is passed here, and blnChange is set after the Select anyway.
				LPsubSetBindTrnValue("txtFreeB", txtTextBox, drMTemp, False)


			Case "txtFreeC1" To "txtFreeC" & intLINECOUNTSTR.ToString
				LPsubSetBindTrnValue("txtFreeC", txtTextBox, drMTemp, False)

			Case Else
				' Names outside the ranges leave both the row and blnChange untouched.
				Exit Sub

		End Select
		'変更フラグON
		blnChange = True

	End Sub

	'明細部DISPLAYイベント
	Private Sub numDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Const intLINECOUNTSTR As Integer = 6
		Dim numNumericTextBox As ITYP.ClsITY012
		Dim intNumTextIndex As Integer
		Dim strNumTextIndex As String
		Dim drMTemp As DataRow

		numNumericTextBox = CType(sender, ITYP.ClsITY012)
		'読取専用なら処理しない
		If numNumericTextBox.ReadOnly Then Exit Sub

		' The display index is the suffix used to name the paired amount control. The data index
		' picks the row in drcDSMTemp.
		intNumTextIndex = LPintGetDisplayIndex(numNumericTextBox.Name)
		strNumTextIndex = intNumTextIndex.ToString
		'テンポラリ　データロウを保持
		drMTemp = drcDSMTemp.Item(LPintGetDataIndex(numNumericTextBox.Name))

		Select Case numNumericTextBox.Name

			Case "numBandor1" To "numBandor" & intLINECOUNTSTR.ToString
				' blnChange is raised only when the new text differs from the stored value, a
				' late-bound comparison under Option Strict Off. The value is written in both
				' cases.
				If drMTemp("DSM_BAN_SU") <> numNumericTextBox.ValueText Then blnChange = True
				drMTemp("DSM_BAN_SU") = numNumericTextBox.ValueText

			Case "numGentan1" To "numGentan" & intLINECOUNTSTR.ToString
				If drMTemp("DSM_SEI_GEN") <> numNumericTextBox.ValueText Then blnChange = True
				drMTemp("DSM_SEI_GEN") = numNumericTextBox.ValueText
				' For example, editing numGentan3 stores its unit price, then copies numGenkin3's
				' ValueText into DSM_SEI_GNK. LPsubSum runs only after both columns are in the
				' row.
				drMTemp("DSM_SEI_GNK") = CType(clcDetail.Item("numGenkin" & strNumTextIndex), ITYP.ClsITY012).ValueText
				'データが変更されたので再計算処理
				LPsubSum()

			Case "numNGentan1" To "numNGentan" & intLINECOUNTSTR.ToString
				If drMTemp("DSM_GEN_TAN") <> numNumericTextBox.ValueText Then blnChange = True
				drMTemp("DSM_GEN_TAN") = numNumericTextBox.ValueText
				drMTemp("DSM_GEN_GAK") = CType(clcDetail.Item("numNGenkin" & strNumTextIndex), ITYP.ClsITY012).ValueText
				'データが変更されたので再計算処理
				LPsubSum()

			Case "numBaitan1" To "numBaitan" & intLINECOUNTSTR.ToString
				If drMTemp("DSM_BAI_TAN") <> numNumericTextBox.ValueText Then blnChange = True
				drMTemp("DSM_BAI_TAN") = numNumericTextBox.ValueText
				drMTemp("DSM_BAI_GAK") = CType(clcDetail.Item("numBaikin" & strNumTextIndex), ITYP.ClsITY012).ValueText
				'データが変更されたので再計算処理
				LPsubSum()

			Case "numTani1" To "numTani" & intLINECOUNTSTR.ToString
				If drMTemp("DSM_HTN_KBN") <> numNumericTextBox.ValueText Then blnChange = True
				drMTemp("DSM_HTN_KBN") = numNumericTextBox.ValueText

			Case "numFreeA1" To "numFreeA" & intLINECOUNTSTR.ToString
				' Unlike the text free columns, this one receives the current blnChange.
				LPsubSetBindTrnValue("numFreeA", numNumericTextBox, drMTemp, blnChange)

		End Select

	End Sub

	'COMBOヘッダー部 SELECT
	Private Sub cboHeader_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Dim cboComboBox As ComboBox
		Dim strTextValue As String
		Dim strTextCode As String
		Dim strTextNM As String
		Dim intLength As Integer

		cboComboBox = CType(sender, ComboBox)
		'テンポラリ　データロウを保持
		Dim drHTemp As DataRow = drcDSHTemp.Item(0)

		Select Case cboComboBox.Name

			' Empty text clears code, kana and name. The lines after End If then keep the kana box
			' and take the code from the first colon field of cboKSeikyoCD.
			Case "cboNounyuCD"
				'ヘッダの納入先を押下したとき
				If cboComboBox.Text.Trim = String.Empty Then
					'データに何もなればデータへはDB初期値を登録しテキストには何もセットしない。
					strTextCode = String.Empty
					strTextValue = String.Empty
					strTextNM = String.Empty
				Else
					Try



						strTextCode = cboComboBox.Text
						' Buffer entries are colon-separated: field 1 is kana and field 2 is name,
						' found by SelectedIndex. Text typed without picking an entry leaves
						' SelectedIndex at -1, so the read fails and the Catch handles the free
						' input.
						strTextValue = objBufNos(cboComboBox.SelectedIndex).Split(":")(1)
						strTextNM = objBufNos(cboComboBox.SelectedIndex).Split(":")(2)
						'納入基準コードは3件以上あるため不必要なコントロールを使用・表示し
						'選択を促す
						cboComboBox.Enabled = False

					Catch

						' Each character is measured in Shift-JIS, and more than one byte means
						' full-width. For example, "12Ａ3" stops at position 2 and is cut with
						' LeftB to "12". The combo is re-enabled and the handler leaves without
						' touching the row or blnChange.
						For intLength = 0 To cboComboBox.Text.Length - 1
							'納入基準場所を全角にすると納入基準場所がリストに配属されていないため
							'何もコントロールされないので半角チェックを行っておくお
							strTextCode = cboComboBox.Text.Substring(intLength, 1)
							If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(strTextCode) > 1 Then
								MsgBox("全角文字が入力されました" & vbCrLf & _
										"この項目は半角文字のみ入力できます", _
										vbInformation, "文字入力チェック")
								cboComboBox.Text = ITZ99Z.p_ITZ09A.LeftB(cboComboBox.Text, intLength)
								cboComboBox.Enabled = True
								Exit Sub
							End If
						Next

						' Accepted free text keeps the kana already in txtNounyuKANA and an empty
						' name.
						strTextCode = cboComboBox.Text
						strTextValue = txtNounyuKANA.Text
						strTextNM = ""
					End Try
				End If
				'入力された納入先にかかわらず仕入先カナに値があればカナ自動表示を停止する。
				txtNounyuKANA.Text = IIf(strTextCode = "", txtNounyuKANA.Text, strTextValue)
				' IIf evaluates both branches, so the cboKSeikyoCD split always runs. Split always
				' returns at least one element, so index 0 exists.
				drHTemp("DSH_NOS_CD") = IIf(strTextCode = "", cboKSeikyoCD.Text.Split(CType(":", Char))(0), strTextCode)
				drHTemp("DSH_NOS_KANA") = IIf(strTextCode = "", txtNounyuKANA.Text, strTextValue)
				' The name column is taken from the form field strNosNM, whichever branch ran.
				drHTemp("DSH_NOS_NM") = strNosNM

			Case "cboBstKbn"
				'ヘッダの発注用コンボボックスを選択したとき
				cboComboBox.Enabled = False
				If cboComboBox.Text.Trim = String.Empty Then
					'データに何もなればデータへはDB初期値を登録しテキストには何もセットしない。
					strTextCode = String.Empty
					strTextValue = String.Empty
				Else
					strTextCode = cboComboBox.Text
					' Chain mode 10 uses a fixed name instead of reading the buffer.
					Select Case ITZ99Z.p_intChainMod
						Case 10
							strTextValue = "83ｻﾝﾌﾟﾙｼｮｳｼﾞ"
						Case Else
							strTextValue = objBufBst(cboComboBox.SelectedIndex).Split(":")(1)
					End Select
				End If
				txtBstNM.Text = strTextValue
				' The new code is copied into every detail row so the rows match the header.
				drHTemp("DSH_BST_CD") = strTextCode
				'仕入先コードが変更になったら明細データの仕入先コードも変更
				For Each drMTemp As DataRow In drcDSMTemp
					drMTemp("DSM_BST_CD") = strTextCode
				Next

			Case "cboNDenKbn"
				'ヘッダの納品区分を選択したとき
				cboComboBox.Enabled = False
				If cboComboBox.Text.Trim = String.Empty Then
					'データに何もなればデータへはDB初期値を登録しテキストには何もセットしない。
					drHTemp("DSH_NDN_KBN") = String.Empty
				Else
					' Only the code before the first colon is stored; for example, "05:ABC" stores
					' "05".
					drHTemp("DSH_NDN_KBN") = cboComboBox.Text.Split(CType(":", Char))(0)

				End If

			Case "cboTokKbn"
				'ヘッダの特殊区分を選択したとき
				cboComboBox.Enabled = False
				If cboComboBox.Text.Trim = String.Empty Then
					'データに何もなればデータへはDB初期値を登録しテキストには何もセットしない。
					drHTemp("DSH_TOK_KBN") = String.Empty
				Else
					drHTemp("DSH_TOK_KBN") = cboComboBox.Text.Split(CType(":", Char))(0)

				End If

			Case "cboTriCD"

				'ヘッダの取引先を押下したとき
				cboComboBox.Enabled = False
				If cboComboBox.Text.Trim = String.Empty Then
					'データに何もなればデータへはDB初期値を登録しテキストには何もセットしない。
					strTextCode = String.Empty
					strTextValue = String.Empty
				Else
					strTextCode = cboComboBox.Text
					strTextValue = objBufTri(cboComboBox.SelectedIndex).Split(":")(1)
					'納入先は4件以上出力されるメインコードのほかに
					'発注用納入
					strTextNM = objBufTri(cboComboBox.SelectedIndex).Split(":")(2)
					objBufTri(cboComboBox.SelectedIndex).Split(":")(1) = strTextNM.PadRight(7)
				End If
				drHTemp("DSH_TRI_CD") = strTextCode
				' DSH_NTS_CD takes field 2 of the buffer entry, cut by LeftB to 7.
				drHTemp("DSH_NTS_CD") = ITZ99Z.p_ITZ09A.LeftB(strTextNM, 7)
				'選択されたコードをバッファから再生しテキストへDISPLAY
				txtTriNM.Text = strTextValue

				'取引先コードが変更になったら明細データの取引先コードも変更
				For Each drMTemp As DataRow In drcDSMTemp
					drMTemp("DSM_TRI_CD") = strTextCode
				Next

			Case "cboUnsoten"
				'ヘッダの運送店を選択したとき

				cboComboBox.Enabled = False
				If cboComboBox.Text.Trim = String.Empty Then
					'データに何もなればデータへはDB初期値を登録しテキストには何もセットしない。
					strTextCode = CStr(0)
					strTextValue = String.Empty
					strTextNM = String.Empty
				Else
					' For example, the text "12:ABC" gives code "12" and name "ABC". The contact
					' comes from field 2 of the buffer entry and is shown in txtRenrakusaki.
					strTextCode = cboComboBox.Text.Split(CType(":", Char))(0)
					strTextValue = cboComboBox.Text.Split(CType(":", Char))(1)
					strTextNM = objBufUns(cboComboBox.SelectedIndex).Split(":")(2)
				End If
				txtRenrakusaki.Text = strTextNM
				drHTemp("DSH_USO_CD") = strTextCode
				drHTemp("DSH_USO_NM") = strTextValue
				drHTemp("DSH_USO_REN") = strTextNM

		End Select
		'変更フラグを立てる
		blnChange = True
		' Every path except the full-width exit ends here. Combo names outside the cases also
		' raise blnChange.
		cboComboBox.Enabled = True

	End Sub

	'スクロールバーUPDOWNイベント
	Private Sub ctlVScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        '明細部入力チェック
        If LPblnCheckDetail(intKinouMode) = False Then
            ' If the shown rows fail the check, the bar is put back to intStartRow with events
            ' switched off around the reset.
            LPsubSetEvent(False)
            '前回スクロール位置に戻す
            ctlVScrollBar.Value = intStartRow
            LPsubSetEvent(True)
            Exit Sub
        End If
        ' intStartRow changes only after the check passes, so it stays the last accepted position
        ' for the revert above.
        intStartRow = ctlVScrollBar.Value
        'イベント削除
        LPsubSetEvent(False)
        ' The detail handlers here have no Handles clause and run only while attached. The redraw
        ' happens between LPsubSetEvent(False) and LPsubSetEvent(True).
        LPsubDisplay(intKinouMode, False)
        'イベント復活
        LPsubSetEvent(True)

    End Sub

End Class

' Part of a form class that fills and pages a grid of up to seven detail rows from the row
' collection drcDenTemp, looks up display names in a configuration table, and switches the screen
' between a criteria mode and a detail mode. LPsubChangeMode drives the flow: mode 1 calls
' LPsubDisplay(True) to reset the scroll position, fill the visible slots, hide unused slots and
' check every row for a shipping date. Scrolling is expected to call LPsubDisplay(False) after
' changing the shared field intStartRow, which only refills the visible slots. LPstrTANIName and
' LPstrGetName both take the first hit from GetConfInfo and fall back to an empty string.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITZM
Imports ITYP
Imports ITOP.BaseFunction
Imports System.Data.SqlClient


Partial Public Class ClsITA024
	Inherits System.Windows.Forms.Form
	'=========================================================
	'   （プロジェクト）　ITA
	'	（処理名      ）　ＩＴ出荷確定（ＩＴA024）
	'=========================================================

	'=========================================================
	' 変数宣言
	'=========================================================

	Private Sub LPsubDisplay(ByVal blnInit As Boolean)

		' intViewRow is how many of the seven screen slots get filled; intStartRow, a class field,
		' is the 1-based index of the first row shown.
		Dim intLoop As Integer
		Dim intViewRow As Integer
		Dim datRow As DataRow
		Dim decTeisu As Decimal
		Dim decGenkin As Decimal
		Dim decBaikin As Decimal
		Dim bolSyukkazumi As Boolean = False

		' The grid has seven fixed slots, so the scroll bar appears only when there are more than
		' seven rows; with seven or fewer, every row fits and the scroll bar is hidden.
		If drcDenTemp.Count > 7 Then
			intViewRow = 7
			ctlVScrollBar.Visible = True
		Else
			intViewRow = drcDenTemp.Count
			ctlVScrollBar.Visible = False
		End If

		' On a full refresh the scroll range and start row are reset to the top. With no rows this
		' is skipped, intViewRow is 0, the fill loop does not run and all seven slots are hidden
		' below.
		If blnInit = True And drcDenTemp.Count <> 0 Then
			ctlVScrollBar.Maximum = drcDenTemp.Count
			ctlVScrollBar.Value = 1
			intStartRow = 1
		End If

		' Each slot N shows row N-1+(intStartRow-1) of the collection; for example with
		' intStartRow = 3, slot 1 shows row index 2 and slot 7 shows row index 8.
		For intLoop = 1 To intViewRow
			datRow = drcDenTemp(intLoop - 1 + (intStartRow - 1))

			'字起因区分
			If datRow("DSM_HDK_KBN") & "" = "0" Then
				CType(clcDetail("btnSeizoubi" & intLoop.ToString), Button).Enabled = False
				CType(CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011), ITYP.ClsITY011).ReadOnly = True
				CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).TabStop = False
			Else
				CType(clcDetail("btnSeizoubi" & intLoop.ToString), Button).Enabled = True
				CType(CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011), ITYP.ClsITY011).ReadOnly = False
				CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).TabStop = True
				'受入日
				If Not IsDBNull(datRow.Item("DSM_USE_DT")) Then
					CType(clcDetail("txtUkeire" & intLoop.ToString), ClsITY011).Text = Format(datRow.Item("DSM_USE_DT"), "00000000")
				Else
					CType(clcDetail("txtUkeire" & intLoop.ToString), ClsITY011).Text = 0
				End If
				' Even when the first branch unlocked the field, a non-zero DSM_SEI_GYO locks it
				' again, and the button colour marks which case applies: blue for editable, maroon
				' for locked.
				If datRow.Item("DSM_SEI_GYO") = 0 Then
					CType(CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011), ITYP.ClsITY011).ReadOnly = False
					CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).TabStop = True
					CType(clcDetail("btnSeizoubi" & intLoop.ToString), Button).ForeColor = Color.Blue
				Else
					CType(CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011), ITYP.ClsITY011).ReadOnly = True
					CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).TabStop = False
					CType(clcDetail("btnSeizoubi" & intLoop.ToString), Button).ForeColor = Color.Maroon
				End If
			End If

			CType(clcDetail("btnSeizoubi" & intLoop.ToString), Button).Visible = True
			CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).Visible = True
			' A DSM_SEI_DT of 0 shows as blank rather than "00000000".
			CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).Text = IIf(datRow.Item("DSM_SEI_DT") = 0, String.Empty, Format(datRow.Item("DSM_SEI_DT"), "00000000"))
			CType(clcDetail("lblJanCD" & intLoop.ToString), Label).Visible = True
			CType(clcDetail("lblJanCD" & intLoop.ToString), Label).Text = datRow.Item("DSM_JAN_CD") & ""
			' The code is shown in red only when DSM_KJN_CD is non-empty and differs from
			' DSM_JAN_CD; an empty DSM_KJN_CD always gives black.
			If (datRow.Item("DSM_JAN_CD") & "" <> datRow.Item("DSM_KJN_CD") & "") And (datRow.Item("DSM_KJN_CD") & "" <> "") Then
				CType(clcDetail("lblJanCD" & intLoop.ToString), Label).ForeColor = Color.Red
			Else
				CType(clcDetail("lblJanCD" & intLoop.ToString), Label).ForeColor = Color.Black
			End If
			CType(clcDetail("txtShoCD" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtShoCD" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSM_SHO_CD") & ""
			CType(clcDetail("txtShoNM" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtShoNM" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSM_SHO_KANA") & ""
			CType(clcDetail("txtNaibuCD" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtNaibuCD" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSM_HSH_CD") & ""

			CType(clcDetail("txtKSeikyoNM" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtKSeikyoNM" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSH_SEI_NM") & ""
			CType(clcDetail("txtKSeikyoCD" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtKSeikyoCD" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSH_HSI_CD") & ""

			CType(clcDetail("txtNounyuNM" & intLoop.ToString), ClsITY011).Visible = True
			' The name falls back to DSH_MSE_NM when DSH_NOS_NM is empty, and the code on the next
			' line falls back to DSH_SEI_CD the same way, so each name/code pair can come from
			' different columns.
			CType(clcDetail("txtNounyuNM" & intLoop.ToString), ClsITY011).Text = IIf(datRow.Item("DSH_NOS_NM") & "" = "", datRow.Item("DSH_MSE_NM") & "", datRow.Item("DSH_NOS_NM") & "")
			CType(clcDetail("txtNounyuCD" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtNounyuCD" & intLoop.ToString), ClsITY011).Text = IIf(datRow.Item("DSH_NOS_CD") & "" = "", datRow.Item("DSH_SEI_CD") & "", datRow.Item("DSH_NOS_CD") & "")
			CType(clcDetail("txtMise" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtMise" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSM_MSE_CD") & ""
			CType(clcDetail("txtKaiinjigyo" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtKaiinjigyo" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSH_SEI_CD") & ""
			CType(clcDetail("txtTani" & intLoop.ToString), ClsITY011).Visible = True
			' The unit text comes from the configuration lookup keyed by DSM_HTN_KBN, and is empty
			' when no match is found.
			CType(clcDetail("txtTani" & intLoop.ToString), ClsITY011).Text = LPstrTANIName(datRow.Item("DSM_HTN_KBN"))

			CType(clcDetail("numIrisu" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_IRISU")), 0, datRow.Item("DSM_IRISU"))
			CType(clcDetail("numTanisuBF" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_TEI_TAN")), 0, Val(datRow.Item("DSM_TEI_TAN")))
			CType(clcDetail("numTanisu" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_HTN_SU")), 0, Val(datRow.Item("DSM_HTN_SU")))
			CType(clcDetail("txtNou" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtNou" & intLoop.ToString), ClsITY011).Text = Format(datRow.Item("DSH_NOU_DT"), "00000000")
			If datRow.Item("DSM_HTK_KBN") & "" = "1" Then
				CType(clcDetail("numSuryoBF" & intLoop.ToString), ClsITY012).FormatText = "##,##0.00"
			Else
				CType(clcDetail("numSuryoBF" & intLoop.ToString), ClsITY012).FormatText = "##,##0"
			End If
			CType(clcDetail("txtHTKKbn" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSM_HTK_KBN") & ""

			CType(clcDetail("numSuryoBF" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_TEI_SU")), 0, Val(datRow.Item("DSM_TEI_SU")))
			CType(clcDetail("numSuryoAF" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_SU")), 0, Val(datRow.Item("DSM_SU")))
			CType(clcDetail("numGentan" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_GEN_TAN")), 0, Val(datRow.Item("DSM_GEN_TAN")))
			' FindString matches by prefix on the text of DSM_KPN_RYU and yields -1 when nothing
			' matches, which leaves the combo box with no selection.
			CType(clcDetail("cboReason" & intLoop.ToString), ComboBox).SelectedIndex = (CType(clcDetail("cboReason" & intLoop.ToString), ComboBox).FindString("" & datRow.Item("DSM_KPN_RYU")))
			CType(clcDetail("numGenkinBF" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_TEI_GNK")), 0, Val(datRow.Item("DSM_TEI_GNK")))
			CType(clcDetail("numGenkinAF" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_GEN_GAK")), 0, Val(datRow.Item("DSM_GEN_GAK")))
			CType(clcDetail("txtSsgKbn" & intLoop.ToString), ClsITY011).Text = datRow.Item("DSH_SSG_KBN") & ""
			CType(clcDetail("numBaikin" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_BAI_GAK")), 0, Val(datRow.Item("DSM_BAI_GAK")))
			CType(clcDetail("numBaitan" & intLoop.ToString), ClsITY012).ValueText = IIf(IsDBNull(datRow.Item("DSM_BAI_TAN")), 0, Val(datRow.Item("DSM_BAI_TAN")))

			'必要な項目を表示
			CType(clcDetail("numIrisu" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("numTanisu" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("numTanisuBF" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("numSuryoBF" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("numSuryoAF" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("numGentan" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("cboReason" & intLoop.ToString), ComboBox).Visible = True
			CType(clcDetail("numGenkinBF" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("numGenkinAF" & intLoop.ToString), ClsITY012).Visible = True
			CType(clcDetail("txtFreeA" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtFreeA" & intLoop.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", datRow)
			CType(clcDetail("txtNou" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtFreeC" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtFreeC" & intLoop.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", datRow)
			CType(clcDetail("txtFreeD" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtFreeD" & intLoop.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", datRow)
			CType(clcDetail("txtFreeE" & intLoop.ToString), ClsITY011).Visible = True
			CType(clcDetail("txtFreeE" & intLoop.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeE", datRow)
			' The marker is shown only for rows whose DSH_SHK_DT is not null, and it is set each
			' time, so a scrolled slot never keeps the previous row's marker.
			If IsDBNull(datRow.Item("DSH_SHK_DT")) Then
				CType(clcDetail("ctlSyukkazumi" & intLoop.ToString), PictureBox).Visible = False
			Else
				CType(clcDetail("ctlSyukkazumi" & intLoop.ToString), PictureBox).Visible = True
			End If
		Next intLoop

		' Hiding slots and scanning all rows happens only on a full refresh. Scrolling keeps the
		' row count unchanged, so the same slots stay in use.
		If blnInit = True Then
			' Slots after the last filled one are hidden; with three rows, slots 4 to 7 are
			' hidden.
			For intLoop = intViewRow + 1 To 7
				CType(clcDetail("btnSeizoubi" & intLoop.ToString), Button).Visible = False
				CType(clcDetail("txtSeizoubi" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("lblJanCD" & intLoop.ToString), Label).Visible = False
				CType(clcDetail("txtShoCD" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtNaibuCD" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtShoNM" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtKSeikyoNM" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtNounyuNM" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtNounyuCD" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("numTanisuBF" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("numGentan" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("numSuryoAF" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("txtFreeA" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtNou" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtFreeC" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtFreeD" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtFreeE" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("numTanisuBF" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("txtMise" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("txtKaiinjigyo" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("numSuryoBF" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("numTanisu" & intLoop.ToString), ClsITY012).Visible = False

				CType(clcDetail("txtKSeikyoCD" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("numIrisu" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("txtTani" & intLoop.ToString), ClsITY011).Visible = False
				CType(clcDetail("numGentan" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("numGenkinBF" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("numGenkinAF" & intLoop.ToString), ClsITY012).Visible = False
				CType(clcDetail("cboReason" & intLoop.ToString), ComboBox).Visible = False
				CType(clcDetail("ctlSyukkazumi" & intLoop.ToString), PictureBox).Visible = False
			Next intLoop

			' This pass covers every row in the collection, not just the visible ones, so the
			' warning also appears when the shipped row is scrolled out of view.
			For intLoop = 1 To drcDenTemp.Count
				datRow = drcDenTemp.Item(intLoop - 1)
				decTeisu = decTeisu + IIf(IsDBNull(datRow.Item("DSM_TEI_SU")), 0, datRow.Item("DSM_TEI_SU"))
				decGenkin = decGenkin + IIf(IsDBNull(datRow.Item("DSM_TEI_GNK")), 0, datRow.Item("DSM_TEI_GNK"))
				decBaikin = decBaikin + IIf(IsDBNull(datRow.Item("DSM_TEI_BIK")), 0, datRow.Item("DSM_TEI_BIK"))
				If Not IsDBNull(datRow.Item("DSH_SHK_DT")) Then bolSyukkazumi = True
			Next intLoop

			If bolSyukkazumi = True Then
				' The message is shown once per full refresh, however many rows have a shipping
				' date.
				ITZ99Z.p_ITZ09C.ShowMsgBox(93, "出荷確定済の伝票が含まれています。", Me.Text)
			End If

		End If
	End Sub

	''' <summary>
	''' Returns the unit name for a code from the "COMBSET"/"TANINM" configuration entries, or an
	''' empty string for an empty code, no match or a null VALUE.
	''' </summary>
	Private Function LPstrTANIName(ByVal strKubun As String) As String
		Dim strResult As String
		Dim drHit() As DataRow
		Dim drRow As DataRow

		If strKubun = String.Empty Then
			strResult = String.Empty
			Return strResult
		End If

		If ITZ99Z.p_ITZ09E.GetConfInfo("COMBSET", "TANINM", ITZ99Z.p_ITZ09A.ReSNGL(strKubun), ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drHit) = False Then
			strResult = String.Empty
			Return strResult
		End If

		' The loop exits on its first pass, leaving drRow as the first hit; if the hit array is
		' empty drRow stays Nothing and the next check returns empty.
		For Each drRow In drHit
			Exit For
		Next

		If drRow Is Nothing Then
			strResult = String.Empty
			Return strResult
		End If

		If IsDBNull(drRow("VALUE")) Then
			strResult = String.Empty
			Return strResult
		End If

		strResult = drRow("VALUE")

		Return strResult
	End Function

	''' <summary>
	''' General form of the lookup, with all three keys passed through ReSNGL. An empty strKey2
	''' returns an empty string before any lookup.
	''' </summary>
	Private Function LPstrGetName(ByVal strKubun As String, ByVal strKey1 As String, ByVal strKey2 As String, Optional ByVal bolKubun As Boolean = True) As String
		Dim strResult As String
		Dim drHit() As DataRow
		Dim drRow As DataRow

		If strKey2 = String.Empty Then
			strResult = String.Empty
			Return strResult
		End If

		If ITZ99Z.p_ITZ09E.GetConfInfo(ITZ99Z.p_ITZ09A.ReSNGL(strKubun), ITZ99Z.p_ITZ09A.ReSNGL(strKey1), ITZ99Z.p_ITZ09A.ReSNGL(strKey2), ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drHit) = False Then
			strResult = String.Empty
			Return strResult
		End If

		For Each drRow In drHit
			Exit For
		Next

		If drRow Is Nothing Then
			strResult = String.Empty
			Return strResult
		End If

		If IsDBNull(drRow("VALUE")) Then
			strResult = String.Empty
		ElseIf bolKubun = True Then
			strResult = strKey2 & ":" & drRow("VALUE")
		Else
			strResult = drRow("VALUE")
		End If

		Return strResult

	End Function

	''' <summary>
	''' Switches the screen to mode 0 (criteria entry) or mode 1 (detail display). Other values only
	''' clear errors and store the mode number.
	''' </summary>
	Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0)

		' Any error markings are cleared before the mode changes, so none carry over into the new
		' layout.
		LPsubReleaseAllError()

		Select Case intNextGamenMode
			Case 0
				'画面のモードを更新中・照会中で共通なのでモードチェックは不要

				'検索条件(出荷日)入力	
				'変更処理実行中でない場合	
				grpCriteria.Enabled = True
				grpDetail.Enabled = False
				' LPsubSetEvent is turned off while controls are refilled and back on afterwards;
				' keep this pairing around any new code that fills controls.
				LPsubSetEvent(False)
				LPsubInitForm()
				LPsubSetEvent(True)
				cboJanCDJ.Focus()

				' The change flag is reset after refilling, so the freshly loaded screen counts as
				' unchanged.
				blnChange = False

			Case 1
				'画面のモードを更新中・照会中で共通なのでモードチェックは不要

				'詳細表示  
				'処理途中でキャンセルした場合

				grpCriteria.Enabled = True
				grpDetail.Enabled = True
				tbbCommit.Enabled = True
				LPsubSetEvent(False)
				' A full refresh resets scrolling to the first row, hides unused slots and shows
				' the shipped-slip warning when any row has a shipping date.
				LPsubDisplay(True)
				LPsubSetEvent(True)

				' Focus goes to the first slot's quantity field, which exists even when there are
				' no rows, although it is then hidden.
				numSuryoAF1.Focus()

				blnChange = False

		End Select

		' The mode number is stored only after the switch, so code in the branches above still
		' sees the previous mode.
		intGamenMode = intNextGamenMode

	End Sub

End Class

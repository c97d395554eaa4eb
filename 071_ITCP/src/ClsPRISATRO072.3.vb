' Prepares, guards and tears down a slip-entry form made of a header group and a six-row detail
' group. On load it records every detail control by name, reads flags and a row limit from system
' configuration, applies the module layout to each header and detail control, works out today's
' date string and ends by calling LPsubChangeMode(0). LPsubSetEvent attaches or detaches all of
' the form's input handlers as one set, and it depends on clcDetail having been filled during
' load. On closing the user may cancel if blnChange is set, and on closed the layout table loaded
' at start is dropped and an operation-history record is written.
Option Strict Off
Option Explicit On

Imports ITYP
Imports ITBP
Imports System.Data.SqlClient

Partial Public Class ClsPRISATRO072
	Inherits System.Windows.Forms.Form

#Region "フォームロード"
	'処理概要：
	'引数：なし
	'備考：クライアント部分的定義クラス（初期処理）（別ファイル）
	'最終更新日：2005/7/30
	'更新履歴：1.0.0 新規作成

	Protected Overloads Overrides Sub OnLoad(ByVal e As EventArgs)
		' The base call comes first, so handlers subscribed to the Load event run before any of
		' the setup below.
		MyBase.OnLoad(e)

		' clcDetail must be filled before the SetDetailProp calls and LPsubSetEvent, because both
		' of them look up detail controls by name in it.
		Dim ctlControl As Control
		' スキップ処理用にContorolを登録
		For Each ctlControl In grpDetail.Controls
			' The control's Name is the key, so later lookups such as "numSuryo" & row number
			' resolve only if the designer names match exactly.
			clcDetail.Add(ctlControl, ctlControl.Name)
		Next ctlControl

		'Ver.2.03 追加
		'ユーザー毎グループ分け機能稼働フラグ取得
		Dim drTmpConf() As DataRow
		' Each GetConfInfo call below uses only the first returned row; when a call returns False,
		' the matching field keeps the value it already had.
		With ITZ99Z.p_ITZ09E
			' strGroupUse holds the trimmed text of the VALUE column and is not converted to a
			' number.
			If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), drTmpConf) = True Then
				strGroupUse = Trim(CStr(drTmpConf(0).Item("VALUE")))
			End If

			'Ver.3.12 追加
			'部署コード使用有無
			If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), drTmpConf) = True Then
				' This comes from the same system configuration table as strGroupUse, but under a
				' different section and key.
				strBusitenUse = Trim(CStr(drTmpConf(0).Item("VALUE")))
			End If

			'Ver.3.10.8.2 追加
			'スクロールバー用データ抽出上限
			If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), drTmpConf) = True Then
				' Val reads only the leading numeric part of the text, so "200" gives 200 and
				' non-numeric text gives 0; this one comes from p_dsSubConf rather than
				' p_dsSysConf.
				intMaxRows = Val(drTmpConf(0).Item("VALUE"))
			End If

			' The layout table is loaded under c_STRMODCONF with the same two keys that OnClosed
			' later passes to DropConfData. If loading fails, none of the property calls below run
			' and the controls keep their designer settings.
			If (ITZ99Z.p_ITZ09E.GetConfFile("ITCP", "PRISATRO07", c_STRMODCONF) = True) Then
				'form
				.SetFrmProp(Me.Name, Me, .p_dsModConf.Tables(c_STRMODCONF))

				'control
				.SetCtlProp(Me.Name, grpDen, .p_dsModConf.Tables(c_STRMODCONF))
				' All calls in this block pass Me.Name and the same loaded table, so every
				' control's settings are looked up under this form's name.
				.SetCtlProp(Me.Name, grpHeader, .p_dsModConf.Tables(c_STRMODCONF))
				' The detail group itself is laid out here, and its child controls are handled
				' further down, row by row.
				.SetCtlProp(Me.Name, grpDetail, .p_dsModConf.Tables(c_STRMODCONF))

				' The labels run in the same order as the header input controls set through
				' PRISATRO099.SetHeaderProp below, each label paired with one input.
				.SetCtlProp(Me.Name, lblDen, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblNouhin, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblStatusJ, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblRenDenJ, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblNounyu, .p_dsModConf.Tables(c_STRMODCONF))

				' These labels sit beside text inputs, unlike the labels above, which sit beside
				' combo boxes.
				.SetCtlProp(Me.Name, lblKSeikyoNM, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblKSeikyoCD, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblMise, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblSyukabi, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblOkurijyo, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblRenDen, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblKaiinjigyo, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblSNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblUnsoten, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblStatus, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblBMessage, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblRenrakusaki, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblFree1, .p_dsModConf.Tables(c_STRMODCONF))

				' Header input controls go through PRISATRO099.SetHeaderProp, while their labels above
				' go through SetCtlProp.
				PRISATRO099.SetHeaderProp(Me.Name, cboDen, .p_dsModConf.Tables(c_STRMODCONF))
				' Each call passes the control object itself, unlike SetDetailProp, which takes a
				' name string.
				PRISATRO099.SetHeaderProp(Me.Name, cboNouhin, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, cboKSeikyo, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, cboStatus, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, cboRenDen, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, cboKJigyou, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, cboNounyu, .p_dsModConf.Tables(c_STRMODCONF))

				' The header text inputs get the same treatment as the combo boxes, through
				' SetHeaderProp.
				PRISATRO099.SetHeaderProp(Me.Name, txtKSeikyoNM, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtKSeikyoCD, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtMise, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtHattyubi, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtSyukabi, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtOkurijyo, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtRenDen, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtNounyuNM, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtNounyuCD, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtKaiinjigyo, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtSNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtNouhinbi, .p_dsModConf.Tables(c_STRMODCONF))
				' cboUnsoten is a combo box in the middle of the text inputs. It matches
				' lblUnsoten's position in the label list.
				PRISATRO099.SetHeaderProp(Me.Name, cboUnsoten, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtStatus, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtBMessage, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtRenrakusaki, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, txtFree1, .p_dsModConf.Tables(c_STRMODCONF))

				' These are the column-heading labels of the detail grid, set once each and not
				' once per row.
				.SetCtlProp(Me.Name, lblSeizoubi1, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblJanCD, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblNaibuCD, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblShoCD, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblIrisu, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblLine, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblTanisuBF, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblGentan, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblTanisu, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblReason, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblFreeA, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblSeizoubi2, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblShoNM, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblBandor, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblTani, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblSuryoBF, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblGenkinBF, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblSuryo, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblGenkin, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblFreeB, .p_dsModConf.Tables(c_STRMODCONF))

				' Detail controls are passed as base names together with clcDetail and the range 1
				' to 6, the same six rows that LPsubSetEvent covers when it builds "numSuryo1" to
				' "numSuryo6".
				PRISATRO099.SetDetailProp(Me.Name, "btnSeizoubi", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "lblJanCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "txtNaibuCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "txtShoCD", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numIrisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "txtLine", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numTanisuBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numGentan", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numTanisu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "txtReason", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numFreeA", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				' This base name differs from the btnSeizoubi, lblSeizoubi1 and lblSeizoubi2 names
				' used elsewhere, so it resolves only against controls named that way in
				' clcDetail.
				PRISATRO099.SetDetailProp(Me.Name, "numSeizoubu", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "txtShoNM", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numBandor", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "txtTani", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numSuryoBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numGenkinBF", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numSuryo", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numGenkin", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)
				PRISATRO099.SetDetailProp(Me.Name, "numFreeB", .p_dsModConf.Tables(c_STRMODCONF), clcDetail, 1, 6)

				' The total labels and fields come after the detail rows and use the plain header
				' routines, because they are single controls and not per-row ones.
				.SetCtlProp(Me.Name, lblGenkinSumBF, .p_dsModConf.Tables(c_STRMODCONF))
				.SetCtlProp(Me.Name, lblGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))

				' The totals go through SetHeaderProp even though they sit after the detail
				' section.
				PRISATRO099.SetHeaderProp(Me.Name, numGenkinSumBF, .p_dsModConf.Tables(c_STRMODCONF))
				PRISATRO099.SetHeaderProp(Me.Name, numGenkinSum, .p_dsModConf.Tables(c_STRMODCONF))

			End If
		End With

		' If the formatted year is shorter than four characters, the date is rebuilt from a
		' two-digit-year yyMMdd string through GetSeireki and a configuration table.
		If Format(Date.Now, "yyyy").Length < 4 Then
			'Ver.3.10.11,3.10.8 修正
			strNowYMD = ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
		Else
			' On the usual path this gives an eight-character string in year, month, day order.
			strNowYMD = Format(Date.Now, "yyyyMMdd")
		End If

		' The mode change runs last, after layout and strNowYMD are both in place.
		LPsubChangeMode(0)
	End Sub
#End Region

#Region "イベント設定処理"
	'備考：クライアント部分的定義クラス（初期処理）（別ファイル）

	Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
		' One routine serves both directions: True subscribes and False unsubscribes the same
		' handlers on the same controls, so the two branches must be kept in step when handlers
		' are added or removed.
		Dim ctlControl As Control
		' The two instances are created only so that their runtime types can be compared by exact
		' GetType equality. A control of a derived type does not match.
		Dim ctlTextBox As ITYP.ClsITY011
		Dim ctlKingaku As ITYP.ClsITY012
		' Calling with True twice without a False in between subscribes each handler twice, and
		' every event would then fire its handler twice.
		Dim intRowCnt As Integer

		' The named combo boxes are hooked individually because the type-based loops below pick up
		' only ITYP text and numeric controls.
		If blnOn = True Then
			'イベントの設定

			'デンコードのイベント追加
			AddHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
			' cboDen, cboRenDen and cboKJigyou get both KeyPress and SelectedIndexChanged, while
			' the other header combo boxes get only selection changes.
			AddHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged

			'納品先のイベント追加
			AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged

			'T_M_進特殊請求先のイベント追加
			AddHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboKSeikyo_SelectedIndexChanged

			'ステータス区分
			AddHandler cboStatus.SelectedIndexChanged, AddressOf cboStatus_SelectedIndexChanged

			'レンジ伝票番号
			AddHandler cboRenDen.KeyPress, AddressOf cboRenDen_KeyPress
			' The handler is added here and removed in the False branch with the same control and
			' event pair.
			AddHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged

			'契約事業所
			AddHandler cboKJigyou.KeyPress, AddressOf cboKJigyou_KeyPress
			' KeyPress is hooked here just as for cboDen and cboRenDen.
			AddHandler cboKJigyou.SelectedIndexChanged, AddressOf cboKJigyou_SelectedIndexChanged

			'納入先区分
			AddHandler cboNounyu.SelectedIndexChanged, AddressOf cboNounyu_SelectedIndexChanged

			'テキストチェック
			ctlTextBox = New ITYP.ClsITY011
			' Only header controls whose type is exactly ClsITY011 receive the text-change and
			' leave handlers.
			For Each ctlControl In grpHeader.Controls
				If ctlControl.GetType Is ctlTextBox.GetType Then
					AddHandler ctlControl.TextChanged, AddressOf txtHeader_TextChanged
					AddHandler ctlControl.Leave, AddressOf txtHeader_Leave
				End If
			Next
			' cboUnsoten is not a ClsITY011, so the header loop skips it and its selection change
			' is routed to the shared header handler here.
			AddHandler cboUnsoten.SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged

			'金額項目の自動計算
			For intRowCnt = 1 To 6
				' The keys are built as "numSuryo1" to "numSuryo6"; a missing key makes the lookup
				' fail. These controls are hooked before the type loop below, so if they are
				' exactly ClsITY012 their calculation handler runs ahead of numDetail_TextChanged.
				AddHandler CType(clcDetail.Item("numSuryo" & intRowCnt.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
			Next

			'数値項目のチェック
			ctlKingaku = New ITYP.ClsITY012
			' Every detail control of exactly type ClsITY012, across all six rows, gets the
			' numeric check handler.
			For Each ctlControl In grpDetail.Controls
				If ctlControl.GetType() Is ctlKingaku.GetType Then
					AddHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
				End If

			Next

			'詳細チェック
			Dim ctlButton As New Button
			' Only controls whose type is exactly Button match, so every plain button in the
			' detail group shares btnDetail_Click.
			For Each ctlControl In grpDetail.Controls
				If ctlControl.GetType() Is ctlButton.GetType Then
					AddHandler ctlControl.Click, AddressOf btnDetail_Click
				End If
			Next

			' Detail text inputs get both Leave and TextChanged, in the same way as header
			' ClsITY011 controls but with the detail handlers.
			ctlTextBox = New ITYP.ClsITY011
			For Each ctlControl In grpDetail.Controls
				If ctlControl.GetType Is ctlTextBox.GetType Then
					AddHandler ctlControl.Leave, AddressOf txtDetail_Leave
					AddHandler ctlControl.TextChanged, AddressOf txtDetail_TextChanged
				End If
			Next

			'スクロールバー
			AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
		Else

			'イベントの設定削除
			'デンコードのイベントを削除
			RemoveHandler cboDen.KeyPress, AddressOf cboDen_KeyPress
			' The removal branch mirrors the additions in the same order. RemoveHandler must name
			' the same method that was added, or the subscription stays in place.
			RemoveHandler cboDen.SelectedIndexChanged, AddressOf cboDen_SelectedIndexChanged

			'納品先のイベントを削除
			RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged

			'T_M_進特殊請求先のイベントを削除
			RemoveHandler cboKSeikyo.SelectedIndexChanged, AddressOf cboKSeikyo_SelectedIndexChanged

			'ステータス区分
			RemoveHandler cboStatus.SelectedIndexChanged, AddressOf cboStatus_SelectedIndexChanged

			'レンジ伝票番号
			RemoveHandler cboRenDen.KeyPress, AddressOf cboRenDen_KeyPress
			' This removal matches the cboRenDen additions in the True branch.
			RemoveHandler cboRenDen.SelectedIndexChanged, AddressOf cboRenDen_SelectedIndexChanged

			'契約事業所
			RemoveHandler cboKJigyou.KeyPress, AddressOf cboKJigyou_KeyPress
			' This removal matches the cboKJigyou additions in the True branch.
			RemoveHandler cboKJigyou.SelectedIndexChanged, AddressOf cboKJigyou_SelectedIndexChanged

			'納入先区分
			RemoveHandler cboNounyu.SelectedIndexChanged, AddressOf cboNounyu_SelectedIndexChanged

			'テキストチェック
			ctlTextBox = New ITYP.ClsITY011
			' The same exact-type test as in the True branch decides which header controls are
			' unhooked.
			For Each ctlControl In grpHeader.Controls
				If ctlControl.GetType Is ctlTextBox.GetType Then
					RemoveHandler ctlControl.TextChanged, AddressOf txtHeader_TextChanged
					RemoveHandler ctlControl.Leave, AddressOf txtHeader_Leave
				End If
			Next
			' This detaches the shared header handler from cboUnsoten, matching its separate hook
			' in the True branch.
			RemoveHandler cboUnsoten.SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged

			'数値項目の自動計算
			For intRowCnt = 1 To 6
				' The same six keys are rebuilt, so clcDetail must still hold them when handlers
				' are removed.
				RemoveHandler CType(clcDetail.Item("numSuryo" & intRowCnt.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
			Next

			'数値項目のチェック
			ctlKingaku = New ITYP.ClsITY012
			' This matches the numeric-check loop in the True branch.
			For Each ctlControl In grpDetail.Controls
				If ctlControl.GetType() Is ctlKingaku.GetType Then
					RemoveHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
				End If
			Next

			'詳細チェック
			Dim ctlButton As New Button
			' This matches the button loop in the True branch.
			For Each ctlControl In grpDetail.Controls
				If ctlControl.GetType() Is ctlButton.GetType Then
					'Ver.2.02 手修正
					RemoveHandler ctlControl.Click, AddressOf btnDetail_Click
				End If
			Next

			' This matches the detail text-input loop in the True branch.
			ctlTextBox = New ITYP.ClsITY011
			For Each ctlControl In grpDetail.Controls
				If ctlControl.GetType Is ctlTextBox.GetType Then
					RemoveHandler ctlControl.Leave, AddressOf txtDetail_Leave
					RemoveHandler ctlControl.TextChanged, AddressOf txtDetail_TextChanged
				End If
			Next

			'スクロールバー
			RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
		End If


	End Sub
#End Region

#Region "フォームコロージング"
	'処理概要：フォーム終了時処理（コロージング）
	'引数：
	'備考：クライアント部分的定義クラス（初期処理）（別ファイル）

	Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
		' The base call raises the Closing event before the prompt, so outside subscribers see the
		' event first.
		MyBase.OnClosing(e)
		' The prompt appears only when blnChange is True; without unsaved changes the form closes
		' without asking.
		If blnChange = True Then
			' The title is the form text up to the first "(", e.g. "Slip entry(PRISATRO072)" gives
			' "Slip entry". OK lets the close go ahead, and Cancel keeps the form open.
			If MsgBox("内容が変更されています。", CInt(MsgBoxStyle.OkCancel) + CInt(MsgBoxStyle.Information), Me.Text.Split(CChar("("))(0)) = MsgBoxResult.Cancel Then
				' Setting Cancel stops the close, so the form stays open with its edits.
				e.Cancel = True
			End If
		End If
	End Sub
#End Region

#Region "フォームクローズド"
	'処理概要：フォーム終了時処理
	'引数：
	'備考：クライアント部分的定義クラス（初期処理）（別ファイル）

	Protected Overloads Overrides Sub OnClosed(ByVal e As EventArgs)
		' This runs after the close has gone through, so nothing here can cancel it.
		MyBase.OnClosed(e)

		' This releases the layout table that GetConfFile loaded in OnLoad, using the same keys
		' and table name.
		ITZ99Z.p_ITZ09E.DropConfData("ITCP", "PRISATRO07", c_STRMODCONF)

		'オペレーション結果書き込み
		ITZ99Z.p_ITZ09F.WriteOPHistory(2, _
				ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, _
				ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, _
				ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
	End Sub
#End Region

End Class

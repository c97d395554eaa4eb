' Output form for the acceptance and return slip extraction list. It registers its screen and data
' ids, runs Display before the base load, and starts output through OutPutProc(True) when Button1
' is clicked. After the base fills the condition combos, cboWhere11 and cboWhere12 are always
' sorted JapanLwr. Each later pair is sorted JapanLwr or Ascend depending on the text mode of its
' first combo.
Imports WeldeVio
Imports ZenmeRa
Imports TelteVik

''' <summary>
''' 検収返品伝票抽出指示一覧データ印字クラス
''' </summary>
''' <remarks>検収返品伝票抽出指示一覧の印字を行う</remarks>
Public Class FrmV7PickAcceptDataOutput
	Inherits PrivoLia.FrmV7OutputBase

#Region " コンストラクタ "
	Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
		MyBase.New(paraInfo)

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		DISPLAY_ID = "DISP_INOUTPickAcceptDataOutput"
		DISPLAY_NAME = "FrmV7PickAcceptDataOutput"
		DataID = "SHR"
	End Sub
#End Region


#Region "フォームロード"
	''' <summary>
	''' フォームロード
	''' </summary>
	''' <remarks>フォームをロード時の制御</remarks>
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

		' 表示制御
		Call Display()
		MyBase.OnLoad(e)

	End Sub
#End Region

#Region "Where句、Orderコンボボックスのセット"

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		OutPutProc(True)
	End Sub
	''' <summary>
	''' Where句、Orderコンボボックスのセット
	''' </summary>
	Public Overrides Sub setWhereComboBox()
		'基本側で実行
		Call MyBase.setWhereComboBox()

		Call cboWhere11.MySorted(CcmbSortOrder.JapanLwr)
		Call cboWhere12.MySorted(CcmbSortOrder.JapanLwr)

		' The second combo of each pair follows the first combo's text mode, so both lists in a
		' pair share one order even if their own modes differ.
		If Me.cboWhere21.TextMode = CcmbTextMode.JapanName Then
			Call cboWhere21.MySorted(CcmbSortOrder.JapanLwr)
			Call cboWhere22.MySorted(CcmbSortOrder.JapanLwr)
		Else
			Call cboWhere21.MySorted(CcmbSortOrder.Ascend)
			Call cboWhere22.MySorted(CcmbSortOrder.Ascend)
		End If
		If Me.cboWhere31.TextMode = CcmbTextMode.JapanName Then
			Call cboWhere31.MySorted(CcmbSortOrder.JapanLwr)
			Call cboWhere32.MySorted(CcmbSortOrder.JapanLwr)
		Else
			Call cboWhere31.MySorted(CcmbSortOrder.Ascend)
			Call cboWhere32.MySorted(CcmbSortOrder.Ascend)
		End If
		If Me.cboWhere41.TextMode = CcmbTextMode.JapanName Then
			Call cboWhere41.MySorted(CcmbSortOrder.JapanLwr)
			Call cboWhere42.MySorted(CcmbSortOrder.JapanLwr)
		Else
			Call cboWhere41.MySorted(CcmbSortOrder.Ascend)
			Call cboWhere42.MySorted(CcmbSortOrder.Ascend)
		End If
		If Me.cboWhere51.TextMode = CcmbTextMode.JapanName Then
			Call cboWhere51.MySorted(CcmbSortOrder.JapanLwr)
			Call cboWhere52.MySorted(CcmbSortOrder.JapanLwr)
		Else
			Call cboWhere51.MySorted(CcmbSortOrder.Ascend)
			Call cboWhere52.MySorted(CcmbSortOrder.Ascend)
		End If
	End Sub

#End Region

End Class

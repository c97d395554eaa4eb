' Shows a proof-report condition form whose display key goes to the base form, running InitDisplay
' before the base load. The condition reset and WHERE building both defer to the base class.
Imports ZenmeRa.clsSQLDBUtility
Imports WeldeVio.Common
Imports WeldeVio.SysParam
Imports WeldeVio.IT2EXHashTable
Imports PrivoLia.htInOutCtl
Imports SelsaRex.clsPrintOutProc

Public Class frmPrintOutProof

	Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
		MyBase.New(paraInfo, "DISP_RptPrintOutAcceptReturnProof")

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

	End Sub

#Region "イベント処理"
	'================================================================================
	'	イベント処理
	'================================================================================
	Protected Overrides Sub OnLoad(ByVal e As EventArgs)
		InitDisplay()
		MyBase.OnLoad(e)
	End Sub
#End Region

#Region "帳票関連メソッドのオーバーライド"
	'****************************************************************************
	'機能：帳票出力条件入力画面を初期状態に戻すメソッド
	'
	'機能説明：条件入力画面を初期状態に戻す
	'
	'備考：
	'****************************************************************************
	Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)
		Call MyBase.setWhereComboBox(strRadioName)
		' After the base reset, both combo boxes get MySorted(1) whatever radio name is passed.
		Me.cboWhere1.MySorted(1)
		Me.cboWhere2.MySorted(1)
	End Sub

	Public Overrides Function makeSQLWhere(ByRef WHash As WeldeVio.IT2EXHashTable) As Boolean

		' Returns the base result unchanged, and WHash is handed to the base by reference.
		If MyBase.makeSQLWhere(WHash) = False Then
			Return False
		End If

		Return True

	End Function

#End Region

End Class

' Shows a report-output condition form whose display key goes to the base form, running
' InitDisplay before the base load. Data-set creation and the condition reset defer to the base
' class, adding error reporting, a sort choice driven by rdoRpt2 and clearing of the condition
' fields.
Imports ZenmeRa.clsSQLDBUtility
Imports WeldeVio.Common
Imports WeldeVio.SysParam
Imports WeldeVio.IT2EXHashTable
Imports PrivoLia.htInOutCtl
Imports SelsaRex.clsPrintOutProc

Public Class FrmPrintOutAcceptReturn

	Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
		MyBase.New(paraInfo, "DISP_RptPrintOutAcceptReturnList")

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
	'機能：ＤＳ，ＸＳＤファイル作成メソッド
	'
	'機能説明：ＤＳ，ＸＳＤファイル作成
	'
	'備考：
	'****************************************************************************
	Public Overrides Function makeXsdDs(ByRef printProc As SelsaRex.clsPrintOutProc) As Boolean

		Try
			If MyBase.makeXsdDs(printProc) = False Then Return False
			Return True

		Catch ex As Exception
			' Any exception from the base data-set creation is shown with its stack trace and
			' reported as failure instead of being rethrown.
			MsgBox("帳票出力に失敗しました:データセット作成失敗" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
			Return False
		End Try

	End Function

	Public Overrides Sub setWhereComboBox(ByVal strRadioName As String)
		Call MyBase.setWhereComboBox(strRadioName)
		' The base reset runs first; MySorted then gets 0 when rdoRpt2 is checked and 1 otherwise.
		If Me.rdoRpt2.Checked = True Then
			Me.cboWhere3.MySorted(0)
			Me.cboWhere4.MySorted(0)
		Else
			Me.cboWhere3.MySorted(1)
			Me.cboWhere4.MySorted(1)
		End If
		Me.txtWhere1.Text = ""
		Me.txtWhere2.Text = ""
		Me.cboWhere3.Text = ""
		Me.cboWhere4.Text = ""
		Me.cboWhere5.Text = ""
		Me.cboWhere6.Text = ""
	End Sub

	Private Sub ctlToolBar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlToolBar.MouseEnter
		' A six-character entry gets "20" prepended, so "123456" becomes "20123456". Other lengths
		' are left alone, so an already prefixed value is not changed on later mouse entries.
		If Me.txtWhere1.TextLength = 6 Then
			Me.txtWhere1.Text = "20" & Me.txtWhere1.Text
		End If
		If Me.txtWhere2.TextLength = 6 Then
			Me.txtWhere2.Text = "20" & Me.txtWhere2.Text
		End If
	End Sub


#End Region

End Class

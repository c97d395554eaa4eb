' Handles clicks on the 21 detail-row buttons by reading the slip number and member name shown in
' the clicked row and opening a ClsITOPEP022 dialog for them. The clicked button's control name
' sets a row slot index, which picks the matching txtDenNo and txtKaiinNM controls from the
' clcDetail collection. The form is disabled while the modal dialog is open and enabled again
' after the dialog is disposed. A structure groups the vehicle, master, trade, slip and difference
' values for one line.
Partial Public Class ClsITOPEP021
	Inherits System.Windows.Forms.Form

#Region "クラス内定数宣言"
#End Region

#Region "API"
#End Region

#Region "メンバ変数宣言"
#End Region

#Region "明細イベント"
	''' <summary>
	''' One handler serves every button, and the row is chosen by the sender's Name, not by which
	''' button object raised the event. A button renamed in the designer without a matching case
	''' leaves the index at 0, so the lookups use names ending in 0.
	''' </summary>
	Private Sub btnMeisai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMeisai21.Click, btnMeisai20.Click, btnMeisai19.Click, btnMeisai18.Click, btnMeisai17.Click, btnMeisai16.Click, btnMeisai15.Click, btnMeisai14.Click, btnMeisai13.Click, btnMeisai12.Click, btnMeisai11.Click, btnMeisai10.Click, btnMeisai9.Click, btnMeisai8.Click, btnMeisai7.Click, btnMeisai6.Click, btnMeisai5.Click, btnMeisai4.Click, btnMeisai3.Click, btnMeisai2.Click, btnMeisai1.Click

		Dim wk_intIDX As Integer 'クリックされた明細を格納
		Dim wk_intRow As Integer '実際に操作している明細を格納

		Dim wk_strDenNO As String
		Dim wk_strKaiNM As String
		Dim wk_intI_NM As Integer
		Dim wk_objForm As Object

		Dim wk_strBTNNM As String

		'ボタンを押せなくする
		Me.Enabled = False

		'どの明細がクリックされたか判断
		wk_strBTNNM = CType(eventSender, System.Windows.Forms.Control).Name

		' Each case sets the on-screen slot and the row offset by the scrollbar. For slot 3 with
		' the scrollbar at 10, the row is 10 + 3 - 1 = 12.
		Select Case wk_strBTNNM
			Case "btnMeisai1"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 1 - 1
				wk_intIDX = 1

			Case "btnMeisai2"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 2 - 1
				wk_intIDX = 2

			Case "btnMeisai3"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 3 - 1
				wk_intIDX = 3

			Case "btnMeisai4"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 4 - 1
				wk_intIDX = 4

			Case "btnMeisai5"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 5 - 1
				wk_intIDX = 5

			Case "btnMeisai6"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 6 - 1
				wk_intIDX = 6

			Case "btnMeisai7"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 7 - 1
				wk_intIDX = 7

			Case "btnMeisai8"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 8 - 1
				wk_intIDX = 8

			Case "btnMeisai9"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 9 - 1
				wk_intIDX = 9

			Case "btnMeisai10"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 10 - 1
				wk_intIDX = 10

			Case "btnMeisai11"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 11 - 1
				wk_intIDX = 11

			Case "btnMeisai12"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 12 - 1
				wk_intIDX = 12

			Case "btnMeisai13"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + c_INTENTKEY - 1
				wk_intIDX = c_INTENTKEY

			Case "btnMeisai14"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 14 - 1
				wk_intIDX = 14

			Case "btnMeisai15"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 15 - 1
				wk_intIDX = 15

			Case "btnMeisai16"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 16 - 1
				wk_intIDX = 16

			Case "btnMeisai17"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 17 - 1
				wk_intIDX = 17

			Case "btnMeisai18"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 18 - 1
				wk_intIDX = 18

			Case "btnMeisai19"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 19 - 1
				wk_intIDX = 19

			Case "btnMeisai20"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + 20 - 1
				wk_intIDX = 20

			Case "btnMeisai21"
				'明細ＩＤＸの決定
				wk_intRow = ctlVScrollBar.Value + c_INTMAXDETAIL - 1
				wk_intIDX = c_INTMAXDETAIL

		End Select

		'伝票№の取得
		wk_strDenNO = CType(clcDetail.Item("txtDenNo" & CStr(wk_intIDX)), ITYP.ClsITY011).Text

		'会員名の取得
		wk_intI_NM = InStr(CType(clcDetail.Item("txtKaiinNM" & CStr(wk_intIDX)), ITYP.ClsITY011).Text, ":")
		' When the name text contains a colon, only the part before the first colon is kept, so
		' "Taro:123" gives InStr 5 and Mid(…, 1, 4) = "Taro". With no colon InStr gives 0, and the
		' whole text is kept.
		wk_strKaiNM = CType(clcDetail.Item("txtKaiinNM" & CStr(wk_intIDX)), ITYP.ClsITY011).Text
		If wk_intI_NM > 0 Then wk_strKaiNM = Mid(wk_strKaiNM, 1, wk_intI_NM - 1)

		'項目入力フォーム表示
		wk_objForm = New ClsITOPEP022(ITZ99Z, ITO99Z, wk_strDenNO, wk_strKaiNM)
		' ShowDialog blocks until the dialog closes, so the form is enabled again only after the
		' user finishes there.
		CType(wk_objForm, ClsITOPEP022).ShowDialog()

		' A form shown with ShowDialog is not disposed when it closes, so it is released here
		' explicitly.
		CType(wk_objForm, ClsITOPEP022).Dispose()

		'ボタンを押せるようにする
		Me.Enabled = True

	End Sub

	''' <summary>
	''' Holds one line's values as five strings plus the inspection date, which is stored as an
	''' Integer rather than a date type.
	''' </summary>
	Public Structure strLine

		Dim wk_strSyaCD As String '車輌CD
		Dim wk_strMseCD As String  'マスターCD
		Dim wk_strTriCD As String  '取引CD
		Dim wk_intKenDT As Integer '検収日付
		Dim wk_strDenNO As String  '伝票No
		Dim wk_strSaiFLG As String   ''差異
	End Structure
#End Region

#Region "デザイナー"
#End Region

End Class

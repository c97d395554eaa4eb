' Opens a detail dialog for one row of a scrolled list that shows up to 21 rows at a time. Every
' row button is routed to one click handler. The handler works out the row from the button's name
' and reads that row's voucher number and member-name text from the text boxes held in clcDetail.
' It passes them, with ITZ99Z and ITO99Z, to a modal ClsITOPEP022 dialog and keeps this form
' disabled until the dialog closes. A structure for one voucher's values is declared alongside.
Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

    Private Sub btnMeisai_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
    Handles btnMeisai1.Click, _
            btnMeisai2.Click, _
            btnMeisai3.Click, _
            btnMeisai4.Click, _
            btnMeisai5.Click, _
            btnMeisai6.Click, _
            btnMeisai7.Click, _
            btnMeisai8.Click, _
            btnMeisai9.Click, _
            btnMeisai10.Click, _
            btnMeisai11.Click, _
            btnMeisai12.Click, _
            btnMeisai13.Click, _
            btnMeisai14.Click, _
            btnMeisai15.Click, _
            btnMeisai16.Click, _
            btnMeisai17.Click, _
            btnMeisai18.Click, _
            btnMeisai19.Click, _
            btnMeisai20.Click, _
            btnMeisai21.Click
        '*********************************************************
        ' 処理概要 : 行ボタン押下時処理
        '            該当行のクリックレベル秘伝票明細画面を起動
        ' 引き数   : なし
        '--------------------------------------------------------
        ' 戻り値　 : なし
        '*********************************************************
        Dim wk_strName As String                                  'コントロール名
        ' wk_intPos is the visible row, 1 to 21, and is the suffix of the text box keys read
        ' below, such as "txtDenNo3".
        Dim wk_intPos As Integer
        Dim wk_strDenNO As String
        Dim wk_strTaiKBN As String
        ' wk_intVPos is the row's index within the whole list, counted from the scroll bar's
        ' value; with the scroll bar at 10, button 3 gives 10 + 3 - 1 = 12.
        Dim wk_intVPos As Integer

        '選択行の取得
        Me.Enabled = False
        ' The sender is always one of the 21 buttons in the Handles list, so its Name alone
        ' identifies the row.
        wk_strName = CType(sender, System.Windows.Forms.Control).Name
        ' Each case string must equal the Name of a handled button; if none matches, wk_intPos
        ' stays 0 and the lookups below use keys ending in "0".
        Select Case wk_strName
            Case "btnMeisai1" : wk_intVPos = ctlVScrollBar.Value + 1 - 1 : wk_intPos = 1
            Case "btnMeisai2" : wk_intVPos = ctlVScrollBar.Value + 2 - 1 : wk_intPos = 2
            Case "btnMeisai3" : wk_intVPos = ctlVScrollBar.Value + 3 - 1 : wk_intPos = 3
            Case "btnMeisai4" : wk_intVPos = ctlVScrollBar.Value + 4 - 1 : wk_intPos = 4
            Case "btnMeisai5" : wk_intVPos = ctlVScrollBar.Value + 5 - 1 : wk_intPos = 5
            Case "btnMeisai6" : wk_intVPos = ctlVScrollBar.Value + 6 - 1 : wk_intPos = 6
            Case "btnMeisai7" : wk_intVPos = ctlVScrollBar.Value + 7 - 1 : wk_intPos = 7
            Case "btnMeisai8" : wk_intVPos = ctlVScrollBar.Value + 8 - 1 : wk_intPos = 8
            Case "btnMeisai9" : wk_intVPos = ctlVScrollBar.Value + 9 - 1 : wk_intPos = 9
            Case "btnMeisai10" : wk_intVPos = ctlVScrollBar.Value + 10 - 1 : wk_intPos = 10
            Case "btnMeisai11" : wk_intVPos = ctlVScrollBar.Value + 11 - 1 : wk_intPos = 11
            Case "btnMeisai12" : wk_intVPos = ctlVScrollBar.Value + 12 - 1 : wk_intPos = 12
            Case "btnMeisai13" : wk_intVPos = ctlVScrollBar.Value + 13 - 1 : wk_intPos = 13
            Case "btnMeisai14" : wk_intVPos = ctlVScrollBar.Value + 14 - 1 : wk_intPos = 14
            Case "btnMeisai15" : wk_intVPos = ctlVScrollBar.Value + 15 - 1 : wk_intPos = 15
            Case "btnMeisai16" : wk_intVPos = ctlVScrollBar.Value + 16 - 1 : wk_intPos = 16
            Case "btnMeisai17" : wk_intVPos = ctlVScrollBar.Value + 17 - 1 : wk_intPos = 17
            Case "btnMeisai18" : wk_intVPos = ctlVScrollBar.Value + 18 - 1 : wk_intPos = 18
            Case "btnMeisai19" : wk_intVPos = ctlVScrollBar.Value + 19 - 1 : wk_intPos = 19
            Case "btnMeisai20" : wk_intVPos = ctlVScrollBar.Value + 20 - 1 : wk_intPos = 20
            Case "btnMeisai21" : wk_intVPos = ctlVScrollBar.Value + 21 - 1 : wk_intPos = 21
        End Select

        'クリックレベル秘伝票明細画面の起動

        wk_strDenNO = CType(clcDetail.Item("txtDenNo" & wk_intPos.ToString), ITYP.ClsITY011).Text

        'wk_strTaiKBN取得
        Dim wk_intStartByte As Integer
        'wk_strTaiKBN = 先頭からコロンの手前まで
        wk_intStartByte = InStr(CType(clcDetail.Item("txtKaiinNM" & wk_intPos.ToString), ITYP.ClsITY011).Text, ":")
        ' InStr is 1-based and returns the colon's position, so the length is that position minus
        ' one. For "AB:Name" the colon is at 3, and the category code is "AB". With no colon the
        ' whole text is kept.
        wk_strTaiKBN = CType(clcDetail.Item("txtKaiinNM" & wk_intPos.ToString), ITYP.ClsITY011).Text
        ' If the colon is the first character, the position is 1 and the length is 0, so the code
        ' becomes an empty string.
        If wk_intStartByte > 0 Then wk_strTaiKBN = Mid(wk_strTaiKBN, 1, wk_intStartByte - 1)

        ' The dialog receives the row's voucher number and the category code cut from the
        ' member-name field.
        Dim objITOPEP022 As New ITOPEP.ClsITOPEP022(ITZ99Z, ITO99Z, wk_strDenNO, wk_strTaiKBN)
        objITOPEP022.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' the call returns.
        objITOPEP022.Dispose()
        ' The form is enabled again only after the dialog has been closed and disposed.
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Holds the values of one voucher; every field is a string except the integer wk_intKenDT.
    ''' </summary>
    Public Structure strLine                                  '伝票情報配列用構造体
        Public wk_strSyaCD As String
        Public wk_strMseCD As String
        Public wk_strTriCD As String
        Public wk_intKenDT As Integer
        Public wk_strDenNO As String
        Public wk_strSaiFLG As String
    End Structure


End Class

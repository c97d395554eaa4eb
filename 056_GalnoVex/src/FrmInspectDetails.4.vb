' Shows, read-only and 15 lines per page, the detail lines for one header row that the user picked
' on a parent screen. On load, MakeInitDisplay builds a screen controller from an XML layout named
' after DISPLAY_ID and locks both groups through NoDataShow. setDisplayShow then copies the first
' seven columns of ListDr into the txtListCol boxes, searches the detail group using six of those
' boxes as the condition, binds the first page and sets up paging. The picBefore and picNext
' handlers change the page number and rebind from row (page - 1) * 15. The form fields str0 to
' str6, DetailDrAry, DetailRowNo and DetailWHash pass data between these steps, so the list boxes
' must be filled before the details are searched.
Imports WeldeVio
Imports IT2ShareInfo
Imports GarleDex
Imports System.IO
Imports ZenmeRa
Imports System.ComponentModel

Partial Public Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

    'FrmInspectDetailsで画面に表示されているLISTデータからDETAILデータを取得し、表示する
    '前提条件）　FrmInspectDetails.DISPLAY_IDに表示する伝票タイプ（2008.02.09現在ではSHIP,CARI,SIRE）が設定されていること
    '　　　　　　FrmInspectDetails.ListDrに親でユーザが選択した行の情報が格納されていること

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' All screen setup starts here, and the controller scr that every other method in this
        ' class uses is created in this call.
        MakeInitDisplay()

    End Sub

    '初期表示
    Private Sub MakeInitDisplay()

        ' If building the controller or the screen fails, the error text and stack trace are shown
        ' and the form is disposed rather than left half built.
        Try

            '出荷案内受領作成共通クラスのインスタンス化
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            ' The layout file is picked by DISPLAY_ID, so a value of SHIP reads SHIP.xml from
            ' Info.DIR_CHAIN_XML, and the group definitions used by every later scr call come from
            ' that file.
            scr.initScreen(Path.Combine(Info.DIR_CHAIN_XML, String.Concat(DISPLAY_ID, ".xml")))

            'タイトル取得
            Me.Text = scr.getMyTitle
            ' DISPLAY_NAME keeps the title read from the layout file, and that same title is the
            ' process name in both history entries.
            DISPLAY_NAME = Me.Text
            '全ロック
            scr.setGroupBoxAllObjectProperty(grpList, False)
            ' NoDataShow then disables both groups, and setDisplayShow enables them again only
            ' after they have been filled.
            scr.setGroupBoxAllObjectProperty(grpDetails, True)


            ' 初期化時のLISTデータのない場合制御部メソッド
            NoDataShow()

            '初期画面表示処理
            setDisplayShow()

            'ヒストリー出力
            Info.setProcHistory(Me.Text, "検品受領明細画面開始", 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()

        End Try

    End Sub

    'LISTデータ表示（記述順は必ずパラメーター編集画面内での【同一グループのオブジェクトには半角バーで同一値を設定】設定順と「は一致していなけばいけない）
    Private Sub getListData()

        Try

            ' Columns 0 to 6 of the chosen parent row go into str0 to str6 in order, and
            ' setListShow maps them by position to boxes A to G, so the column order must match
            ' the group order set in the parameter editor; a row with fewer than seven columns
            ' throws and closes the form.
            str0 = ListDr.ItemArray(0).ToString
            str1 = ListDr.ItemArray(1).ToString
            str2 = ListDr.ItemArray(2).ToString
            str3 = ListDr.ItemArray(3).ToString
            str4 = ListDr.ItemArray(4).ToString
            str5 = ListDr.ItemArray(5).ToString
            str6 = ListDr.ItemArray(6).ToString

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LISTデータ取得失敗)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    '明細データ表示
    Private Sub getDetailData()

        Try

            ' The search condition is built from the list boxes that setListShow has just filled,
            ' and an empty box still adds its key with DBNull.Value, so each of the six keys is
            ' added either way.
            Dim CondHash As New IT2EXHashTable


            '画面上に表示されているLISTデータを検索キーに、DETAILデータを取得する。
            If txtListColA.Text Is DBNull.Value Or txtListColA.Text = "" Then
                CondHash.Add("CKIS_RECV_DATE", DBNull.Value, False, "")
            Else
                ' The received date is shown with hyphens, and swapping them for slashes lets the
                ' implicit string-to-Date conversion parse it (yyyy-MM-dd becomes yyyy/MM/dd);
                ' text that still cannot be parsed throws and closes the form.
                Dim DateTxt As Date = txtListColA.Text.Replace("-", "/")
                CondHash.Add("CKIS_RECV_DATE", DateTxt, False, "")
            End If

            If txtListColB.Text Is DBNull.Value Or txtListColB.Text = "" Then
                CondHash.Add("CKIS_SHIP_PLACE", DBNull.Value, False, "")
            Else
                CondHash.Add("CKIS_SHIP_PLACE", txtListColB.Text, False, "")
            End If

            If txtListColC.Text Is DBNull.Value Or txtListColC.Text = "" Then
                CondHash.Add("CKIS_ORDER_NO", DBNull.Value, False, "")
            Else
                CondHash.Add("CKIS_ORDER_NO", txtListColC.Text, False, "")
            End If

            If txtListColD.Text Is DBNull.Value Or txtListColD.Text = "" Then
                CondHash.Add("CKIS_DELV_DATE", DBNull.Value, False, "")
            Else
                ' Unlike the received date, the delivery date is passed as a digit string with its
                ' hyphens removed, so yyyy-MM-dd becomes yyyyMMdd.
                CondHash.Add("CKIS_DELV_DATE", txtListColD.Text.Replace("-", ""), False, "")
            End If

            If txtListColE.Text Is DBNull.Value Or txtListColE.Text = "" Then
                CondHash.Add("CKIS_P_ASN_DATA", DBNull.Value, False, "")
            Else
                CondHash.Add("CKIS_P_ASN_DATA", txtListColE.Text, False, "")
            End If

            If txtListColF.Text Is DBNull.Value Or txtListColF.Text = "" Then
                CondHash.Add("CKIS_P_DELV_RESULT", DBNull.Value, False, "")
            Else
                CondHash.Add("CKIS_P_DELV_RESULT", txtListColF.Text, False, "")
            End If

            ' Only boxes A to F form the condition, and box G is not used. The condition goes to
            ' the controller for the detail group and is kept in DetailWHash, and the matching
            ' rows are fetched into DetailDrAry, which setDetailShow binds one page at a time.
            scr.setGroupDBData(grpDetails.Name, CondHash)
            Me.DetailWHash = CondHash
            scr.getGroupDBDataRowArray(Me.DetailDrAry, grpDetails.Name)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(Detailデータ取得失敗)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    '初期画面表示処理
    Private Sub setDisplayShow()

        ' The order of these steps matters: the list boxes must be filled before the detail search
        ' reads them, and the detail rows must be loaded before setDetailShow and setPaging count
        ' them.
        Try
            '初期表示情報を画面に設定する
            DisplayInit()


            'LISTデータの取得
            getListData()
            'LISTデータの表示
            setListShow()
            'DETAILデータの取得
            getDetailData()
            'DETAILデータの表示
            setDetailShow(0)

            'ページング用ラベルテキスト、ボタン等設定
            setPaging()

            'グループボックスリロック
            grpList.Enabled = True
            ' This undoes the lock that NoDataShow applied, now that both groups hold data.
            grpDetails.Enabled = True

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    'LISTデータ表示（)
    Private Sub setListShow()

        Try

            txtListColA.Text = str0
            txtListColB.Text = str1
            txtListColC.Text = str2
            txtListColD.Text = str3
            txtListColE.Text = str4
            txtListColF.Text = str5
            txtListColG.Text = str6

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    '明細データ表示
    Private Sub setDetailShow(ByVal dataRowNo As Integer)

        ' Rows of DetailDrAry are bound starting at index dataRowNo, so page 2 passes 15. The
        ' visible count passed on is the total minus the rows on earlier pages: with 40 rows, page
        ' 3 gives 40 - 30 = 10.
        Try
            '抽出機能
            scr.setGroupObjectDataBind(grpDetails.Name, DetailDrAry, dataRowNo)

            '画面上に設定されているデータ量を変数に格納する（ページング・明細カウント機能用）
            Me.DetailRowNo = dataRowNo

            '行番号の設定
            setNO(Me.DetailRowNo)

            '画面上に表示されているすべてのオブジェクトに色を付する
            setChangeTextColor()

            '表示されていないテキストをINVISIBLEにする
            scr.setGroupObjectVisibleFlase(grpDetails.Name, (scr.getGroupDBDataCount(grpDetails.Name) - ((txtPageNow.ValueText - 1) * 15)))

            'データがない場合、メッセージを表示する
            If scr.getGroupDBDataCount(grpDetails.Name) <= 0 Then
                ' Zero rows for a header taken from the list is treated as unexpected, but the
                ' form stays open after the message.
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(Detail表示失敗)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try

    End Sub

    '行番号表示
    Private Sub setNO(ByVal TopDataRowNo As Integer)
        ' Line numbers count across all pages, so with TopDataRowNo 15 the boxes txtDetailA1 to
        ' txtDetailA15 show 16 to 30; the boxes are found by name, so designer names must follow
        ' this pattern.
        Dim i As Integer
        Dim txtNO As String
        For i = 1 To 15
            txtNO = "txtDetailA" & i
            scr.getGroupObject(grpDetails.Name, (txtNO)).text = i + TopDataRowNo
        Next
    End Sub

    'テキストカラー変更(検品対象設定解除対象)
    Private Sub setChangeTextColor()

        ' The header status box becomes read-only and red only when it holds the mismatch text,
        ' and any other value keeps its look.
        If txtListColG.Text = "不一致あり" Then
            txtListColG.ReadOnly = True
            txtListColG.BackColor = System.Drawing.SystemColors.Control
            txtListColG.ForeColor = System.Drawing.Color.Red
        End If

        Dim i As Integer
        Dim strObjcetDetailD As String '出荷予定数量
        Dim strObjcetDetailE As String '出荷予定数量
        Dim strObjcetDetailF As String '出荷単位
        Dim strObjcetDetailG As String '出荷数量
        Dim strObjcetDetailH As String '単位コード
        Dim strObjcetDetailI As String '不一致数量
        Dim objcetDetailD As Object
        Dim objcetDetailE As Object
        Dim objcetDetailF As Object
        Dim objcetDetailG As Object
        Dim objcetDetailH As Object
        Dim objcetDetailI As Object

        ' Each of the 15 lines is looked up by control name as an Object, so text, BackColor and
        ' ReadOnly are resolved through late binding, and a wrong name fails only at run time.
        For i = 1 To 15
            strObjcetDetailD = "txtDetailD" & i
            strObjcetDetailE = "txtDetailE" & i
            strObjcetDetailF = "txtDetailF" & i
            strObjcetDetailG = "txtDetailG" & i
            strObjcetDetailH = "txtDetailH" & i
            strObjcetDetailI = "txtDetailI" & i

            objcetDetailD = scr.getGroupObject(grpDetails.Name, (strObjcetDetailD))
            objcetDetailE = scr.getGroupObject(grpDetails.Name, (strObjcetDetailE))
            objcetDetailF = scr.getGroupObject(grpDetails.Name, (strObjcetDetailF))
            objcetDetailG = scr.getGroupObject(grpDetails.Name, (strObjcetDetailG))
            objcetDetailH = scr.getGroupObject(grpDetails.Name, (strObjcetDetailH))
            objcetDetailI = scr.getGroupObject(grpDetails.Name, (strObjcetDetailI))

            '色を変える（数量）
            If Not ((objcetDetailD.text = objcetDetailE.text)) Then
                objcetDetailE.BackColor = System.Drawing.SystemColors.Control
                objcetDetailE.ForeColor = System.Drawing.Color.Red
            Else
                objcetDetailE.BackColor = System.Drawing.SystemColors.Control
                objcetDetailE.ForeColor = System.Drawing.Color.Black
            End If
            '色を変える（単位）
            If Not ((objcetDetailF.text = objcetDetailG.text)) Then
                objcetDetailG.BackColor = System.Drawing.SystemColors.Control
                objcetDetailG.ForeColor = System.Drawing.Color.Red
            Else
                objcetDetailG.BackColor = System.Drawing.SystemColors.Control
                objcetDetailG.ForeColor = System.Drawing.Color.Black
            End If
            '検品対象設定解除
            If objcetDetailI.text = "不一致" Then
                objcetDetailI.ReadOnly = True
                objcetDetailI.BackColor = System.Drawing.SystemColors.Control
                objcetDetailI.ForeColor = System.Drawing.Color.Red
            Else
                objcetDetailI.ReadOnly = True
                objcetDetailI.BackColor = System.Drawing.SystemColors.Control
                objcetDetailI.ForeColor = System.Drawing.Color.Black
            End If

            objcetDetailE = Nothing
            objcetDetailF = Nothing
            objcetDetailG = Nothing
            objcetDetailI = Nothing
        Next
    End Sub

    '初期表示時、パラメーター編集で設定された内容を画面に表示する
    Private Sub DisplayInit()

        Try

            'パラメーター編集で設定された内容を画面に表示する
            scr.initInputMustBe(grpList.Controls)
            ' The controller applies its parameter-editor settings to every control in both
            ' groups; this runs once from NoDataShow and again from setDisplayShow.
            scr.initInputMustBe(grpDetails.Controls)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try
    End Sub

    ' データがない場合
    Private Sub NoDataShow()

        ' This runs before any data is loaded: both groups are disabled and the controller is
        ' given a visible count of 0 for the detail group.
        Try
            'パラメーター編集で設定された内容を画面に表示する
            DisplayInit()

            'グループボックスロック
            grpList.Enabled = False

            '表示されていないラベルをINVISIBLEにする
            scr.setGroupObjectVisibleFlase(grpDetails.Name, 0)
            grpDetails.Enabled = False

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()

        End Try
    End Sub

    Private Sub setPaging()

        Try
            ' Paging controls appear only when there are more than 15 detail rows; 15 or fewer fit
            ' on one page, and every paging control is hidden.
            If 15 < scr.getGroupDBDataCount(grpDetails.Name) Then

                Dim mf As New ClsFuncMathematics

                'ロード時は必ず1ページ目
                txtPageMax.ValueText = mf.RoundUp((scr.getGroupDBDataCount(grpDetails.Name) / 15), 0)
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                Me.lblPaging.Visible = True
                Me.picBefore.Visible = False

                Me.picNext.Visible = True

            Else
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                Me.lblPaging.Visible = False
                Me.picBefore.Visible = False

                Me.picNext.Visible = False
            End If

        Catch ex As Exception
            ' Unlike the other steps, a paging failure only shows a message and does not close the
            ' form.
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    Private Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ' Reaching page 1 hides the previous button, and the next button is shown again
            ' because a later page now exists.
            Me.txtPageNow.ValueText -= 1
            If txtPageNow.ValueText <= 1 Then
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If
            ' Rebinding starts at the first row of the new page, so page 2 starts at (2 - 1) * 15
            ' = 15.
            setDetailShow(((txtPageNow.ValueText - 1) * 15))
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            Me.txtPageNow.ValueText += 1
            ' Reaching the last page hides the next button, as when moving from page 2 to page 3
            ' of 3.
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                Me.picNext.Visible = False
                Me.picBefore.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If
            setDetailShow(((txtPageNow.ValueText - 1) * 15))
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ' 閉じるボタンクリック
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBtn1.ButtonClick

        ' Closing runs the OnClosing override below, which writes the end-of-screen history entry.
        Me.Close()

    End Sub

    ' フォームが閉じられるとき
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)

        'ヒストリー出力
        Info.setProcHistory(Me.Text, "検品受領明細画面終了", 0)

    End Sub
    ' フォームが閉じられたとき
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

    End Sub
End Class

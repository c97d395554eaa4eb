' Order shipping list that opens a modal detail dialog for a row, then re-runs the search and
' returns to the page the user was on, holding that page number in a field across the dialog.
Option Strict Off
Option Explicit On
Imports ZenmeRa.IT2Converter
Imports WeldeVio.clsCommon
Imports WeldeVio.IT2EXHashTable

Public Class FrmOrderShipList
    Inherits FrmBaseList
    Dim strPageNow As Int32 = 1

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.MakeInitDisplay()
    End Sub

    Overrides Sub gotoDetailsForm(ByVal strDetailKeyNo As String, _
                             ByVal strDetailDelvFormNo As String)
        Try
            Dim frmOD As Object
            ' Rows whose delivery form text contains "ケース" open the case detail form, and all
            ' other rows open the other-detail form.
            If strDetailDelvFormNo.IndexOf("ケース") >= 0 Then
                frmOD = New FrmOrderCaseDetailList(Info, strDetailKeyNo)
            Else
                frmOD = New FrmOrderOtherDetailList(Info, strDetailKeyNo)
            End If
            ' The page is captured before the dialog and the reload so it can be restored once the
            ' list is rebuilt.
            strPageNow = Convert.ToInt32(txtPageNow.ValueText)
            frmOD.ShowDialog()
            frmOD.Dispose()
            frmOD = Nothing
            '画面DB_DATAデータバッファリセット
            scr.setGroupDBData(grpList.Name)

            '検索データバッファリセット
            '検索中の―ターを解放
            ListDataDataRowAry = Nothing
            System.GC.Collect()

            '検索再実行
            '追加検索項目の作成
            Dim whereHash As WeldeVio.IT2EXHashTable = scr.getComboSQLWhere(GrpWhereAdd.Name)

            '全件検索
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, whereHash)
            setPaging()
            ' Restores the saved page. The list then starts at row (page - 1) * 15, so page 3
            ' shows from row 30.
            txtPageNow.ValueText = CDec(strPageNow)
            '一覧設定
            setListShow(CInt((txtPageNow.ValueText - 1) * 15))

            'ページ制御項目表示非表示設定
            '  前二を非表示へ
            If txtPageNow.ValueText <= 1 Or txtPageNow.Visible = False Then
                ' The back arrow is hidden on the first page or when paging is hidden.
                picBefore.Visible = False
            Else
                picBefore.Visible = True
            End If

            '  次後へを非表示へ
            If txtPageNow.ValueText >= txtPageMax.ValueText Or txtPageNow.Visible = False Then
                picNext.Visible = False
            Else
                picNext.Visible = True
            End If
        Catch ex As Exception
            MsgBox("明細画面遷移エラー" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

End Class

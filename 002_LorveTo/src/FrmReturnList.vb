' Filters records by a date range into a grid and opens a modal detail form for the row the user
' picks. SearchButtonClick loads the rows for the period into the grid group, clears and rebuilds
' the five narrowing combos, then sets up paging and shows the list from index 0.
' WhereAddComboChanged narrows the rows again from the combo selections, without another date
' search. A row button click reads the key from the matching txtColA text box and passes it to
' gotoDetailsForm. That method uses bCorrectFlg so that only one detail dialog is open at a time.
Imports WeldeVio.IT2EXFunctions
Imports TelteVik
Imports GarleDex
Imports IT2ShareInfo.clsShareInfo

Public Class FrmReturnList
    Inherits frmBaseList

    ''' <summary>
    ''' True while no detail dialog is open; gotoDetailsForm clears it for as long as the dialog is
    ''' shown and sets it back afterwards.
    ''' </summary>
    Private bCorrectFlg As Boolean = True

#Region "コンストラクタ・初期処理"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraInfo">プロジェクト情報＆共通プロパティ</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        bCorrectFlg = True

        InitializeComponent()

        DISPLAY_ID = "DISP_FrmReturnList"

        DISPLAY_NAME = "ReturnList"
    End Sub

    ''' <summary>
    ''' ロード時、初期処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '基本的な初期処理実行
        MakeInitDisplay()
    End Sub
#End Region

#Region "スーパークラスのオーバーライド"
    ''' <summary>
    ''' 詳細「***」遷移ロジック
    ''' </summary>
    ''' <param name="strDetailKeyNo">詳細キーNO</param>
    ''' <remarks></remarks>
    Public Overrides Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        '明細画面表示中でない場合
        If bCorrectFlg = True Then
            '明細画面表示中
            bCorrectFlg = False

            ' The flag is reset after the Try block, so it returns to True whether the dialog
            ' closes normally or throws. A second call made while the dialog is showing finds
            ' False and does nothing.
            Try
                Dim frmCorrect As New FrmReturnCorrect(Info, strDetailKeyNo)
                frmCorrect.ShowDialog()
                frmCorrect.Dispose()
            Catch ex As Exception
                MsgBox("明細画面遷移エラー" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            End Try
            bCorrectFlg = True
        End If
    End Sub

    ''' <summary>
    ''' 検索ボタン・Shift+F5 - 検索処理のロジック
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SearchButtonClick()

        Try
            '入力チェック（期間）
            If (txtDateFrom.Text & txtDateTo.Text).Trim = String.Empty Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If


            '検索条件をdbWhereにセット

            '検索条件用ワークエリアのインスタンス化
            Dim dbWhere As New WeldeVio.IT2EXHashTable
            'IT2EXHashTableに期間検索条件をセット
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, dbWhere)

            'データ部に検索条件をセット
            scr.setGroupDBData(grpList.Name, dbWhere)
            'グリッドのデータの存在するカラムへ検索条件セット
            ListWHash = dbWhere

            'コンボボックスが選択された場合に他の絞込コンボボックスの内容を連動して絞り込む設定を
            '一旦解除する
            setWhereAddComboHandle(False)

            '後で絞り込み出来る他のコンボボックスの絞込コンボの選択内容をリセットする
            cboWhere1.Text = String.Empty
            cboWhere2.Text = String.Empty
            cboWhere3.Text = String.Empty
            cboWhere4.Text = String.Empty
            cboWhere5.Text = String.Empty

            '検索条件コンボオブジェクト作成
            makeWhereAddCombo()

            'コンボソート
            CboSort()

            'ページング
            setPaging()

            'リスト表示
            setListShow(0)

            'イベント再設定
            setWhereAddComboHandle(True)

            setListEnabled(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' A failure here disposes the whole form, while the other handlers only show the
            ' message and return.
            Me.Dispose()
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' コンボソート　特定コンボは降順に
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CboSort()
        'IT2EXComboBoxのMySorted(ソートオーダー) とIT2EXCOMBOBOX　の Enum f(SortOrder)
        'ソートオーダー 0 or Asc = Enum 0 ASC 昇順
        'ソートオーダー 1 or Desc = Enum 1 DESC 降順
        'ソートオーダー 2 otherwise = Enum 2 NONE 未設定

        cboWhere1.MySorted(If(cboWhere1.TextMode = WeldeVio.TextMode.number, 1, 0))
        cboWhere2.MySorted(If(cboWhere2.TextMode = WeldeVio.TextMode.number, 1, 0))
        cboWhere3.MySorted(If(cboWhere3.TextMode = WeldeVio.TextMode.number, 1, 0))
        cboWhere4.MySorted(If(cboWhere4.TextMode = WeldeVio.TextMode.number, 1, 0))
        cboWhere5.MySorted(If(cboWhere5.TextMode = WeldeVio.TextMode.number, 1, 0))
    End Sub

    ''' <summary>
    ''' 詳細チェックコンボを選択された場合の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'コンボのある部分にフォーカスを与える
        GrpWhereAdd.Focus()

        Try
            'コンボの設定から検索条件取得
            Dim dbWhere As WeldeVio.IT2EXHashTable = scr.getComboSQLWhere(GrpWhereAdd.Name)
            'dbWhereに一致するデータをListDataDataRowAryへ格納
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, dbWhere)

            'ページング
            setPaging()

            'リスト表示
            setListShow(0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 明細ボタンが押された場合の処理　 ***_Click → 詳細画面へ遷移　→　結果の取得に用いるメソッド
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub btnColA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            '空行をクリックした場合は詳細に遷移しない
            If Not (sender.text.trim = Nothing) Then
                'ボタン名の戻り　***NNNNまたは***NNN
                Dim btnName As Button = CType(sender, Button)
                ' Removing the Tag prefix from the button name leaves the row suffix. For example,
                ' a Name of "btnColA0012" with a Tag of "btnColA" gives "0012", so the key is read
                ' from "txtColA0012".
                Dim numName As String = btnName.Name.Replace(btnName.Tag, "")
                '並行処理のため呼び出し直前にオブジェクトを取得

                Dim colAname As String = "txtColA" & numName

                Dim tmpDetailKeyNo As String
                ' The text box is looked up by name at click time rather than stored, and its text
                ' becomes the detail key.
                Dim tmpOBJ As Object = scr.getGroupObject(grpList.Name, colAname)
                tmpDetailKeyNo = tmpOBJ.text

                gotoDetailsForm(tmpDetailKeyNo)

            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' システムクロース
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        'イベントの設定をクリア
        txtDateFrom.setLeaveEvent(False)
        ' Leave handling is switched off on the date boxes and on each of the five combos. The
        ' closing of the screen is then recorded in the history with code 0.
        txtDateTo.setLeaveEvent(False)
        cboWhere1.setLeaveEvent(False)
        cboWhere2.setLeaveEvent(False)
        cboWhere3.setLeaveEvent(False)
        cboWhere4.setLeaveEvent(False)
        cboWhere5.setLeaveEvent(False)

        '処理終了を履歴に記録
        Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub

#End Region

End Class

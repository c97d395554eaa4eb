''' <summary>
''' Searches records by a from/to date range, lets the user narrow the results with five filter
''' combo boxes, and opens a detail dialog for a clicked row, on top of GarleDex.frmBaseList.
''' SearchButtonClick builds a WHERE hash table from the date boxes, loads the list group through
''' scr and keeps the conditions in ListWHash, then rebuilds, sorts and pages the filter combos
''' before showing page 0. WhereAddComboChanged queries again using the combo conditions.
''' btnColA_Click reads the clicked row's key text and passes it to gotoDetailsForm. The bCorrectFlg
''' field stops a second detail dialog from opening while one is already showing.
''' </summary>
Public Class FrmAcceptList
    Inherits GarleDex.frmBaseList

    ''' <summary>
    ''' Re-entry guard for gotoDetailsForm: True means a detail dialog may open, and it is False
    ''' while one is shown.
    ''' </summary>
    Private bCorrectFlg As Boolean = True

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        '呼び出し先 正引 CorrectFlg
        bCorrectFlg = True
        InitializeComponent()


        DISPLAY_ID = "DISP_FrmAcceptList"
        DISPLAY_NAME = "AcceptList"
    End Sub

    ''' <summary>画面ロード時の初期表示処理</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MakeInitDisplay()
    End Sub
    ''' <summary>
    ''' 明細画面作成・表示
    ''' </summary>
    ''' <param name="strDetailKeyNo"></param>
    ''' <remarks></remarks>
    Public Overrides Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        ' If an earlier call is still inside ShowDialog, for example after a second click, the
        ' call returns without opening another form.
        If bCorrectFlg = False Then
            Exit Sub
        End If
        bCorrectFlg = False

        Dim wFrmDetail As System.Windows.Forms.Form

        Try
            '明細フォーム作成
            wFrmDetail = New FrmAcceptCorrect(Info, strDetailKeyNo)
            ' ShowDialog blocks until the detail form closes, so the flag stays False for as long
            ' as the dialog is open.
            wFrmDetail.ShowDialog()
            wFrmDetail.Dispose()

        Catch ex As Exception
            MsgBox("明細画面遷移エラー" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, _
                        MsgBoxStyle.Exclamation, Me.Text)
        End Try

        ' The reset sits after the Try, so the guard is released even when creating or showing the
        ' form threw.
        bCorrectFlg = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' 検索
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SearchButtonClick()
        Try
            ' Both boxes are joined before Trim, so the search goes ahead when either date is
            ' filled. It stops only when both are blank or whitespace.
            If (Me.txtDateFrom.Text & Me.txtDateTo.Text).Trim = String.Empty Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim hashtblWhere As New WeldeVio.IT2EXHashTable
            'WHEREハッシュテーブル作成
            scr.setDBWhereHashWithTextBoxFromTo(Me.txtDateFrom, Me.txtDateTo, hashtblWhere)
            '作成したWHEREハッシュテーブルで表示リストデータテーブルを作成し、
            'その結果を基に表示。
            '基本情報のリストへWhere条件をセット
            scr.setGroupDBData(Me.grpList.Name, hashtblWhere)
            ' ListWHash is set only after setGroupDBData has run without throwing.
            ListWHash = hashtblWhere
            ' setWhereAddComboHandle is called with False here and with True at the end, around
            ' the clearing and refilling of the five combos.
            Call setWhereAddComboHandle(False)

            Me.cboWhere1.Text = String.Empty
            Me.cboWhere2.Text = String.Empty
            Me.cboWhere3.Text = String.Empty
            Me.cboWhere4.Text = String.Empty
            Me.cboWhere5.Text = String.Empty

            ' The order matters: the combos are rebuilt from the new data, then sorted, then
            ' paging is set before page 0 is shown.
            makeWhereAddCombo()
            CboSort()
            setPaging()
            'リスト表示
            setListShow(0)
            Call setWhereAddComboHandle(True)
            Call setListEnabled(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, _
                        MsgBoxStyle.Exclamation, Me.Text)
            ' On failure the form disposes itself instead of staying open with a partly built
            ' list.
            Me.Dispose()
            Exit Sub
        End Try
    End Sub

    'デフォルトソートをコンボボックスにも実装
    Private Sub CboSort()
        ' A DropDownList-style combo gets MySorted(1) and any other style gets MySorted(0). The
        ' same rule applies to all five combos.
        If cboWhere1.TextMode = ComboBoxStyle.DropDownList Then cboWhere1.MySorted(1) Else cboWhere1.MySorted(0)
        If cboWhere2.TextMode = ComboBoxStyle.DropDownList Then cboWhere2.MySorted(1) Else cboWhere2.MySorted(0)
        If cboWhere3.TextMode = ComboBoxStyle.DropDownList Then cboWhere3.MySorted(1) Else cboWhere3.MySorted(0)
        If cboWhere4.TextMode = ComboBoxStyle.DropDownList Then cboWhere4.MySorted(1) Else cboWhere4.MySorted(0)
        If cboWhere5.TextMode = ComboBoxStyle.DropDownList Then cboWhere5.MySorted(1) Else cboWhere5.MySorted(0)
    End Sub

    ''' <summary>
    ''' 絞込コンボボックス値変更イベント処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Public Overrides Sub WhereAddComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'フォーカス移動(連打対策)
        GrpWhereAdd.Focus()
        Try
            ' Only the row array and paging are refreshed here. The combos are not cleared or
            ' rebuilt, unlike in SearchButtonClick.
            Dim hashtblWhere As WeldeVio.IT2EXHashTable
            '絞り込み指定されたコンボボックス以外の入力内容をWHEREステートメントに変換
            hashtblWhere = scr.getComboSQLWhere(GrpWhereAdd.Name)
            'WHEREステートメントを含んだSELECTを実行しリストに表示するデータを取得
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name, hashtblWhere)
            setPaging()
            'リスト表示
            setListShow(0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, _
                       MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' 各行の項目（OLE)クリック時の処理（行の表示）
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Public Overrides Sub btnColA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim wkbtnColA As System.Windows.Forms.Button
        Dim wkNumStr As String
        Dim wkColAStr As String
        Dim wkobj As Object
        Dim wkKeyStr As String
        Try

            ' Buttons with blank text, such as those on empty rows, are ignored.
            If Not (sender.text.trim = Nothing) Then
                wkbtnColA = sender
                ' The row number is whatever is left of the button name after its Tag text is
                ' removed. For example, a button named "btnColA3" with Tag "btnColA" gives "3", so
                ' the key is read from "txtColA3".
                wkNumStr = wkbtnColA.Name.Replace(wkbtnColA.Tag, "")
                wkColAStr = "txtColA" + wkNumStr

                'キー項目取得
                wkobj = scr.getGroupObject(grpList.Name, wkColAStr)
                ' wkobj is typed Object, so .text is resolved late-bound at run time.
                wkKeyStr = wkobj.text

                Call gotoDetailsForm(wkKeyStr)

            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, _
                       MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' setLeaveEvent(False) is called on the two date boxes and the five combos before the
        ' closing history entry is written.
        Me.txtDateFrom.setLeaveEvent(False)
        Me.txtDateTo.setLeaveEvent(False)
        Me.cboWhere1.setLeaveEvent(False)
        Me.cboWhere2.setLeaveEvent(False)
        Me.cboWhere3.setLeaveEvent(False)
        Me.cboWhere4.setLeaveEvent(False)
        Me.cboWhere5.setLeaveEvent(False)

        '処理履歴
        Info.setProcHistory(Me.Text, "画面終了", 0)

    End Sub

End Class

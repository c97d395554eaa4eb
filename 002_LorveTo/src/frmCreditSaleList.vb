' A list screen for credit sales that loads rows for an entered date range, narrows them with five
' extra filter combos, and opens a modal details form when a row's button is clicked. A search
' loads the group data, rebuilds and sorts the combos from the loaded rows, and shows the first
' page. A combo change re-queries the rows with the combo conditions and shows the first page
' again. Both paths run setStatus, which sets the button caption for each row. The isDetailes flag
' stops a second details form from being opened while one is already opening.
Partial Public Class FrmCreditSaleList

    ''' <summary>
    ''' True while a details form may be opened. btnColA_Click sets it False before opening, and
    ''' gotoDetailsForm sets it back after the dialog closes or fails.
    ''' </summary>
    Private isDetailes As Boolean = True

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)   'インフォクラスを渡す
        Me.isDetailes = True
        InitializeComponent()

        'ディスプレイIDとディスプレイ名を設定する(必須)
        Me.DISPLAY_ID = "DISP_FrmCreditSaleList"
        Me.DISPLAY_NAME = "CreditSaleList"

    End Sub

    ''' <summary>
    ''' 　画面ロード処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        'デザイナによって設定されたグリッドクリック便利コントロールを設定する
        MyBase.MakeInitDisplay()

    End Sub

    ''' <summary>
    ''' 　データの存在する行の画面遷移イベントを実行する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        Try
            Dim Form As New FrmCreditSaleDetails(Info, strDetailKeyNo)

            ' ShowDialog blocks until the details form closes, so Dispose and the flag reset run
            ' only after the user returns.
            Form.ShowDialog()
            Form.Dispose()

            isDetailes = True
        Catch ex As Exception
            MsgBox("明細画面遷移エラー" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' The flag is reset here as well, so a failed open does not leave every row button
            ' dead.
            isDetailes = True
        End Try
    End Sub

    ''' <summary>
    ''' 　データリスト中にステータスから作った列がある場合初期表示にリストに表示したい場合の処理。
    ''' 　scr.extravalue("DispBtn_column")に詳細ボタンを表示させたいヘッダーをセット
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub setStatus()
        Try
            ' StatusRow holds the column name of the button caption. ckey holds the DB column
            ' bound to txtColK.
            Dim StatusRow As String = scr.getExtraValue("DispBtn_column")
            Dim ckey As String = scr.getGroupBindDBColumnName("txtColK")
            Dim i As Integer
            For i = 0 To ListDataDataRowAry.Length - 1
                If IsDBNull(ListDataDataRowAry(i).Item(ckey)) Then
                    ListDataDataRowAry(i).Item(StatusRow) = "詳細"
                Else
                    ' A key value of 9 gets an empty caption, which makes btnColA_Click ignore
                    ' that row. DBNull or any other value, for example 3, gets "詳細".
                    If ListDataDataRowAry(i).Item(ckey) = 9 Then
                        ListDataDataRowAry(i).Item(StatusRow) = ""
                    Else
                        ListDataDataRowAry(i).Item(StatusRow) = "詳細"
                    End If
                End If
            Next


        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 　期間指定での検索処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SearchButtonClick()
        Try
            '期間が入力されていなければ終了する
            If String.Concat(txtDateFrom.Text, txtDateTo.Text).Trim() = String.Empty Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim HashDate As New WeldeVio.IT2EXHashTable
            ' The From/To boxes become a WHERE hash, which loads the list group and is kept in
            ' ListWHash.
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, HashDate)

            scr.setGroupDBData(grpList.Name, HashDate)
            Me.ListWHash = HashDate

            ' Combo handling is switched off while the combos are cleared and rebuilt, and
            ' switched on again once page 0 is shown.
            setWhereAddComboHandle(False)

            'WHERE追加コンボをクリア
            Me.cboWhere1.Text = String.Empty
            Me.cboWhere2.Text = String.Empty
            Me.cboWhere3.Text = String.Empty
            Me.cboWhere4.Text = String.Empty
            Me.cboWhere5.Text = String.Empty

            ' The combos are rebuilt from the freshly loaded rows before they are sorted and
            ' before paging is recalculated.
            Me.makeWhereAddCombo()

            CboSort()

            setPaging()
            setListShow(0)

            setWhereAddComboHandle(True)
            setListEnabled(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            'セットボタン失敗時無限ループにならないように
            Me.Dispose()
        End Try
    End Sub

    Private Sub CboSort()
        'WHERE追加コンボのコードをSORTする
        Me.cboWhere1.MySorted(1)
        ' cboWhere1 is always sorted with 1. The others use 1 when their TextMode is 2, and 0
        ' otherwise.
        If cboWhere2.TextMode = 2 Then Me.cboWhere2.MySorted(1) Else Me.cboWhere2.MySorted(0)
        If cboWhere3.TextMode = 2 Then Me.cboWhere3.MySorted(1) Else Me.cboWhere3.MySorted(0)
        If cboWhere4.TextMode = 2 Then Me.cboWhere4.MySorted(1) Else Me.cboWhere4.MySorted(0)
        If cboWhere5.TextMode = 2 Then Me.cboWhere5.MySorted(1) Else Me.cboWhere5.MySorted(0)

    End Sub

    Public Overrides Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        GrpWhereAdd.Focus()
        Try
            Dim HashTable As WeldeVio.IT2EXHashTable
            ' The conditions come from the combo group, and cboWhere5's condition is then added.
            ' The filtered rows replace ListDataDataRowAry, so setStatus must label them again
            ' before paging restarts at page 0.
            HashTable = scr.getComboSQLWhere(GrpWhereAdd.Name)

            scr.setDBWhereHashWithComboBox(cboWhere5, HashTable, "")
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, HashTable)
            setStatus()

            setPaging()
            setListShow(0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub


    ''' <summary>
    ''' 　A列のボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub btnColA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If isDetailes = True Then
                ' A blank caption, which setStatus gives to rows whose key is 9, opens nothing.
                If Not sender.text.trim() = Nothing Then

                    isDetailes = False
                    Dim btn As Button = CType(sender, Button)
                    ' The row suffix is the button name minus its Tag. For example, "btnColA3"
                    ' with Tag "btnColA" gives "3", and the key is then read from "txtColA3".
                    Dim strRow As String = btn.Name.Replace(CType(btn.Tag, String), "")
                    Dim stracolA_fieldname As String = "txtColA" & strRow
                    Dim strDetailKeyNo As String = scr.getGroupObject(grpList.Name, stracolA_fieldname).text

                    gotoDetailsForm(strDetailKeyNo)

                End If
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' The flag is reset so a failed lookup does not block later clicks.
            isDetailes = True
        End Try
    End Sub

    ''' <summary>
    ''' 　画面クローズイベント：全終了ボタンをクリックすると流れる
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Screenクラスを開放
    ''' </remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        '全終了ボタンで作動
        '処理履歴更新（画面終了）

        txtDateFrom.setLeaveEvent(False)
        ' Leave events on the date boxes and all five combos are switched off before the "画面終了"
        ' history entry is written.
        txtDateTo.setLeaveEvent(False)
        cboWhere1.setLeaveEvent(False)
        cboWhere2.setLeaveEvent(False)
        cboWhere3.setLeaveEvent(False)
        cboWhere4.setLeaveEvent(False)
        cboWhere5.setLeaveEvent(False)

        Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub


    ''' <summary>
    ''' 　WHERE追加コンボの作成（１つ目）：とりあえず品目 品目分類を仮コンボにする
    '''   ステータスで作った列を含有するコンボの場合はセットステータスを呼ぶ
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub setComboWhereGroup()
        Try

            ' Only cboWhere1 to cboWhere4 are registered here. cboWhere5's condition is added
            ' separately in WhereAddComboChanged.
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere1)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere2)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere3)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere4)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' If setup fails, the form disposes itself.
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 　データ行がある時に、長さと長さに比例したIndex配列を作成する。
    ''' 　リストは基本的に情報がなければ作らない。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub makeWhereAddCombo()

        Try
            '現在表示されているデータをすべて拾う

            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name)

            ' The rows are reloaded for the list group without an extra WHERE hash, and their
            ' captions are set before the combo items are built from them.
            setStatus()

            scr.setComboBoxItemFromDataRowGroup(GrpWhereAdd.Name, ListDataDataRowAry)


            ' When the rows give cboWhere5 at most one item, its items are filled through
            ' setComboBoxItem with Nothing instead.
            If Me.cboWhere5.Items.Count <= 1 Then
                scr.setComboBoxItem(cboWhere5.Name, cboWhere5, Nothing)
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

End Class

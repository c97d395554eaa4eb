' Builds a detail screen with a header group and a list group that shows its data rows eight at a
' time, and keeps the register buttons off until the user actually changes something.
' MakeInitDisplay loads the layout through scr and fills both groups. setNO, setColR and
' setNotEditInput then fill the row numbers, reason text and combo, and edit rights for the page
' that begins at TopDataRowNo. The change handlers check typed quantities against
' ListDataDataRowAry and against controls in the same row, recompute the paired quantity and
' enable registration. All of them skip their work while pagingFlg is True, and they share scr,
' ListDataDataRowAry and the tmp_txtColN/tmp_txtColP backups.
Option Explicit On

Partial Public Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    '画面ID設定

    'データリスト用

    '====================================================================================================
    '   初期表示作成処理
    '====================================================================================================
    Public Overridable Sub MakeInitDisplay()
        ' Any failure in these steps shows the message and stack trace, then disposes the form
        ' rather than leaving a half-built screen open.
        Try
            '開いた時に一度だけイベントを発生させる
            AddHandler Me.Activated, AddressOf Me.Form_Activated

            ' scr must exist before anything below, because the layout, title, group properties
            ' and control lookups all go through it.
            Me.scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            '----------------------------------
            ' 画面XML定義の読み込み
            '----------------------------------
            Me.scr.initScreen(System.IO.Path.Combine(Me.Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))

            'タイトル設定
            Me.Text = Me.scr.getMyTitle()
            '-----------------------------------
            ' 画面上の各コントロールの初期化
            '-----------------------------------
            ' 明細部
            Me.scr.setGroupBoxAllObjectProperty(Me.grpHead, False)
            ' 一覧部
            Me.scr.setGroupBoxAllObjectProperty(Me.grpList, True)

            'Groupを使用可/不可に設定
            Me.grpHead.Enabled = True
            ' The second argument to setGroupBoxAllObjectProperty is False for the header and True
            ' for the list.
            Me.grpList.Enabled = True

            '-----------------------------------
            ' データの取得
            '-----------------------------------
            Call Me.dispHead()      '明細部
            ' Header is filled before the list; the state check in Form_Activated later reads
            ' txtHeadColK1 from the header data.
            Call Me.dispList()     '一覧部
            '-----------------------------------
            ' 確定処理後の設定
            '   databind後に設定しないとcomboBoxの選択が正しく動作しないため現在の位置にあり
            '-----------------------------------
            '編集終了まで登録機能を使用不可とする(関連メソッドでtrueに設定)
            Me.ToolBar2.Enabled = False             '登録ボタン
            ' Both register controls are switched off together here, and every change handler
            ' below switches both back on together.
            Me.toolbtnRec.Enabled = False

            ' Cleared only after loading and disabling, so text changes raised while binding data
            ' do nothing, and edits made from now on are checked and can enable registration.
            pagingFlg = False

            'プロセス履歴登録
            Me.Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            ' Caught exceptions end up here, so a form that fails to build never opens half
            ' initialised.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the first activation only, after MakeInitDisplay has filled the header, so the state
    ''' text is already in place.
    ''' </summary>
    Private Sub Form_Activated(sender As Object, e As System.EventArgs)
        Dim _txtCtl As WeldeVio.IT2EXCtextBox = Me.txtHeadColK1

        'アクティブになった時に1度のみ実行される
        'once only!
        RemoveHandler Me.Activated, AddressOf Me.Form_Activated

        ' A header state of 送信済 or 確定済 triggers only an information message; this handler does not
        ' lock the screen.
        If _txtCtl.Text = "送信済" Or _txtCtl.Text = "確定済" Then
            Me.Activate()
            MsgBox(_txtCtl.Text & "データです", MsgBoxStyle.Information, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Writes the 1-based overall row number into txtColB1..txtColB8 for the page whose first data
    ''' row is at index TopDataRowNo.
    ''' </summary>
    Public Overridable Sub setNO(ByVal TopDataRowNo As Integer)

        Dim txtName As String
        Dim txtCtl As Object

        '行数の取得
        Dim dRowCount As Integer = 8

        ' A short last page limits the count. With 13 rows and TopDataRowNo 8, dRowCount is 5 and
        ' the numbers shown are 9 to 13; if no rows remain, the loop does not run.
        If (Me.ListDataDataRowAry.Length - TopDataRowNo) < 8 Then
            dRowCount = (Me.ListDataDataRowAry.Length - TopDataRowNo)
        End If

        For j As Integer = 1 To dRowCount
            'NO表示
            txtName = String.Concat("txtColB", j)
            ' Controls are found by name through scr inside grpList, so the slot number j decides
            ' which control is written.
            txtCtl = Me.scr.getGroupObject(Me.grpList.Name, txtName)
            txtCtl.text = j + TopDataRowNo
        Next
    End Sub

    ''' <summary>
    ''' Shows the stock-out reason of each row on the current page both as text in txtColR&lt;n&gt;
    ''' and as the selected entry in cboColR&lt;n&gt;.
    ''' </summary>
    Public Overridable Sub setColR(ByVal TopDataRowNo As Integer)

        Dim txtName, cboName As String
        Dim txtCtl, cboCtl As Object

        '行数の取得
        Dim dRowCount As Integer = 8

        ' Uses the same eight-row page limit as setNO, so only slots that have a data row are
        ' touched.
        If (Me.ListDataDataRowAry.Length - TopDataRowNo) < 8 Then
            dRowCount = (Me.ListDataDataRowAry.Length - TopDataRowNo)
        End If

        For j As Integer = 1 To dRowCount

            txtName = String.Concat("txtColR", j)
            txtCtl = Me.scr.getGroupObject(Me.grpList.Name, txtName)

            cboName = String.Concat("cboColR", j)
            cboCtl = Me.scr.getGroupObject(Me.grpList.Name, cboName)

            ' Codes map to combo indexes as "1"→1, "2"→2, "3"→3, "4"→4 and "99"→5; any other value
            ' or DBNull falls to index 0, 変更なし.
            Dim _strColumn As String = "CKOD_STOCKOUT_CD"
            If Not IsDBNull(Me.ListDataDataRowAry(j - 1 + TopDataRowNo).Item(_strColumn)) Then
                If Me.ListDataDataRowAry(j - 1 + TopDataRowNo).Item(_strColumn) = "1" Then
                    txtCtl.text = "発注取消"
                    cboCtl.SelectedIndex = 1
                ElseIf Me.ListDataDataRowAry(j - 1 + TopDataRowNo).Item(_strColumn) = "2" Then
                    txtCtl.text = "該当商品なし"
                    cboCtl.SelectedIndex = 2
                ElseIf Me.ListDataDataRowAry(j - 1 + TopDataRowNo).Item(_strColumn) = "3" Then
                    txtCtl.text = "終売"
                    cboCtl.SelectedIndex = 3
                ElseIf Me.ListDataDataRowAry(j - 1 + TopDataRowNo).Item(_strColumn) = "4" Then
                    txtCtl.text = "品切れ"
                    cboCtl.SelectedIndex = 4
                ElseIf Me.ListDataDataRowAry(j - 1 + TopDataRowNo).Item(_strColumn) = "99" Then
                    txtCtl.text = "その他"
                    cboCtl.SelectedIndex = 5
                Else
                    txtCtl.text = "変更なし"
                    cboCtl.SelectedIndex = 0
                End If
            Else
                txtCtl.text = "変更なし"
                cboCtl.SelectedIndex = 0
            End If
        Next
    End Sub

    '*******************************************************************************
    '   名称：setNotEditInput
    '   目的：個数、ピース数の入力可否（検品可否）を設定する。
    '   　　　初期表示用、ページング処理用に共通で使用する。
    ' 　引数：TopDataRowNo
    ' 　戻値：なし
    '*******************************************************************************
    Public Overridable Sub setNotEditInput(ByVal TopDataRowNo As Integer)
        ' For each txtColS<n> and txtColT<n> control, the slot number n is taken from the name by
        ' stripping the prefix, and rows are matched the same way as in setNO.
        Dim grpctl As New WeldeVio.IT2EXCcmbBox
        Dim txtctl As New WeldeVio.IT2EXCtextBox

        ' Walks every control in grpList instead of looping 1 to 8, so the column prefix in the
        ' name alone decides which quantity column a control belongs to.
        For Each ctl As Object In Me.grpList.Controls

            '最大検品数量の列
            If ctl.name.indexOf("txtColS") >= 0 Then
                ' Guards against slots past the end of the data. With TopDataRowNo 8, txtColS3
                ' maps to index 10 and is handled only when at least 11 rows exist; other controls
                ' keep their earlier ReadOnly state.
                If Me.ListDataDataRowAry.Length >= (TopDataRowNo + CDbl(Replace(ctl.name, "txtColS", ""))) Then
                    'CKOD_FRESH_TYPE:"1"：生鮮・冷凍マスタを参照し単位区分(生鮮・冷凍)が「1(青果)」の商品コードなら個数、ピース数入力可とする。
                    If Me.ListDataDataRowAry(CInt(CDbl(Replace(ctl.name, "txtColS", "")) - 1 + TopDataRowNo)).Item("CKOD_FRESH_TYPE").ToString = "1" Then
                        ctl.ReadOnly = False
                        ctl.TabStop = True
                    Else
                        ctl.ReadOnly = True
                        ctl.TabStop = False
                    End If
                End If
            End If

            'ピース数の列
            If ctl.name.indexOf("txtColT") >= 0 Then
                ' Same slot-to-row rule as the txtColS branch; both columns become editable or
                ' read-only together, decided by CKOD_FRESH_TYPE.
                If Me.ListDataDataRowAry.Length >= (TopDataRowNo + CDbl(Replace(ctl.name, "txtColT", ""))) Then
                    'CKOD_FRESH_TYPE:"1"：生鮮・冷凍マスタを参照し単位区分(生鮮・冷凍)が「1(青果)」の商品コードならピース数入力可とする。
                    If Me.ListDataDataRowAry(CInt(CDbl(Replace(ctl.name, "txtColT", "")) - 1 + TopDataRowNo)).Item("CKOD_FRESH_TYPE").ToString = "1" Then
                        ctl.ReadOnly = False
                        ctl.TabStop = True
                    Else
                        ctl.ReadOnly = True
                        ctl.TabStop = False
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks the header quantity typed by the user and enables registration when numComparison
    ''' returns True for the new text against the value of the control's bound column in the
    ''' header's data row.
    ''' </summary>
    Public Overridable Sub txtHeadColI1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim drAry() As DataRow

        Try
            If Not Me.pagingFlg Then

                ' Any minus sign counts as below zero; the text is reset to 0 and the comparison
                ' is skipped for this change.
                If Me.txtHeadColI1.Text.IndexOf("-") >= 0 Then
                    MsgBox("最小値より小さい値が入力されました。" & System.Environment.NewLine & _
                                  "最小値：0", MsgBoxStyle.Exclamation, Me.Text)
                    Me.txtHeadColI1.Text = 0
                    Exit Sub
                End If

                ' drAry receives the header group's data rows, and only the first row is compared.
                Me.scr.getSingleDBDataRowAry(drAry, Me.grpHead.Name)

                If numComparison(sender.text, drAry(0).Item(Me.scr.getSingleBindDBColumnName(sender.name))) Then
                    Me.ToolBar2.Enabled = True
                    Me.toolbtnRec.Enabled = True
                End If
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '*******************************************************************************
    '   名称：txtColN_TextChanged
    '   目的：入力チェック処理
    ' 　引数：s,e
    ' 　戻値：なし
    '*******************************************************************************
    Public Overridable Sub txtColN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While pagingFlg is True, page changes rewrite the list controls, so no checks or button
        ' changes happen.
        Try
            If Not Me.pagingFlg Then

                'テキストボックスの見出しと同列の行番号を抽出
                Dim _rowNo As Object = ((CDec(Me.txtPageNow.ValueText) - 1) * 8) + _
                    CInt(Replace(sender.name, sender.tag, "")) - 1
                ' The control's Tag holds its column prefix: stripping it from the name gives the
                ' slot n, and the row index is (page − 1) × 8 + n − 1. Example: page 2, txtColN3
                ' gives index 10.
                If numComparison(sender.text, ListDataDataRowAry(_rowNo).Item(scr.getGroupBindDBColumnName(sender.tag)).ToString) Then
                    Me.ToolBar2.Enabled = True
                    Me.toolbtnRec.Enabled = True
                End If

                '発注数チェック
                If Not sender.text.trim = Nothing Then
                    ' Blank input skips the range checks and the recalculation.
                    Dim _txtCtl As System.Windows.Forms.TextBox = sender
                    Dim _key As String = _txtCtl.Name.Replace(_txtCtl.Tag, "")

                    Dim txtCtlM As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColM" & _key)
                    Dim txtCtlN As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColN" & _key)
                    Dim txtCtlL As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColL" & _key)
                    Dim txtCtlP As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColP" & _key)

                    'txtColN
                    If txtCtlN.text.indexOf("-") >= 0 Then
                        MsgBox("最小値より小さい値が入力されました。" & System.Environment.NewLine & _
                                      "最小値：0", MsgBoxStyle.Exclamation, Me.Text)
                        ' A rejected value is replaced by the saved backup for this slot, and the
                        ' handler returns before P is recalculated.
                        txtCtlN.text = Me.tmp_txtColN(_key)
                        Return
                    ElseIf CLng(txtCtlN.text.Replace(",", "")) > CLng(txtCtlM.text.Replace(",", "")) Then
                        MsgBox("「発注数量」より大きい値が入力されました。" & System.Environment.NewLine & _
                       "発注数量：" & txtCtlM.text, MsgBoxStyle.Exclamation, Me.Text)
                        txtCtlN.text = Me.tmp_txtColN(_key)
                        Return
                    End If

                    ' Piece count = count × L. With N 3 and L 12, P becomes 36.
                    txtCtlP.text = CLng(txtCtlN.text) * CLng(txtCtlL.text)

                    ' The backup is updated only after the value has passed both checks, so it
                    ' always holds the last accepted value.
                    Call Me.setTmpTxtColN()
                End If
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '*******************************************************************************
    '   名称：txtColP_TextChanged
    '   目的：入力チェック処理
    ' 　引数：s,e
    ' 　戻値：なし
    '*******************************************************************************
    Public Overridable Sub txtColP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same row lookup and button enabling as txtColN_TextChanged, but the check is against
        ' txtColO and the result is written back into N.
        Try
            If Not Me.pagingFlg Then

                'テキストボックスの見出しと同列の行番号を抽出
                Dim _rowNo As Object = ((CDec(Me.txtPageNow.ValueText) - 1) * 8) + _
                CInt(Replace(sender.name, sender.tag, "")) - 1
                If numComparison(sender.text, ListDataDataRowAry(_rowNo).Item(scr.getGroupBindDBColumnName(sender.tag)).ToString) Then
                    Me.ToolBar2.Enabled = True
                    Me.toolbtnRec.Enabled = True
                End If

                If Not sender.text.trim = Nothing Then
                    Dim _txtCtl As System.Windows.Forms.TextBox = sender
                    Dim _key As String = _txtCtl.Name.Replace(_txtCtl.Tag, "")

                    Dim txtCtlO As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColO" & _key)
                    Dim txtCtlP As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColP" & _key)
                    Dim txtCtlL As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColL" & _key)
                    Dim txtCtlN As Object = Me.scr.getGroupObject(Me.grpList.Name, "txtColN" & _key)

                    txtCtlP = Me.scr.getGroupObject(Me.grpList.Name, "txtColP" & _key)
                    'txtColP
                    If txtCtlP.text.indexOf("-") >= 0 Then
                        MsgBox("最小値より小さい値が入力されました。" & System.Environment.NewLine & _
                                      "最小値：0", MsgBoxStyle.Exclamation, Me.Text)
                        txtCtlP.text = Me.tmp_txtColP(_key)
                        Return
                    ElseIf CLng(txtCtlP.text.Replace(",", "")) > CLng(txtCtlO.text.Replace(",", "")) Then
                        MsgBox("「ピース発注数量」より大きい値が入力されました。" & System.Environment.NewLine & _
                     "ピース発注数量：" & txtCtlO.text, MsgBoxStyle.Exclamation, Me.Text)
                        txtCtlP.text = Me.tmp_txtColP(_key)
                        Return
                    End If

                    ' N is the number of packs, rounded up. With P 25 and L 12, 25 / 12 ≈ 2.08, so
                    ' N becomes 3; a zero L gives N 0 instead of dividing.
                    If CLng(txtCtlL.text) <> 0 Then
                        txtCtlN.text = Math.Ceiling(CLng(txtCtlP.text) / CLng(txtCtlL.text))
                    Else
                        txtCtlN.text = 0
                    End If

                    ' The P backup is refreshed only after the value passes both checks.
                    Call Me.setTmpTxtColP()
                End If
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '*******************************************************************************
    '   名称：cboColR_SelectedIndexChanged
    '   目的：理由が変更された際にtoolbuttonを押下可にする
    ' 　引数：s,e
    ' 　戻値：なし
    '*******************************************************************************
    Public Overridable Sub cboColR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any change of reason outside paging enables registration; the value is not compared with
        ' the data row.
        Try
            If Not Me.pagingFlg Then
                Me.ToolBar2.Enabled = True
                Me.toolbtnRec.Enabled = True
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

End Class

' Provides the shared behaviour of a header-and-detail form whose detail list shows eight rows per
' page from ListDataDataRowAry, with header fields loaded from the database by DETAIL_KEY_NO.
' Before a page move or a save, focus moves to grpHead and inputCheck runs. Page moves then copy
' the visible rows' quantities, reason code and dates back into the row array through
' saveInputData, and redraw with setListShow. Saving runs updateData inside a transaction on the
' engine registered for grpList, then reloads the header and redraws the current page. pagingFlg
' is True while the list is being redrawn, so the edit handlers do not enable the save toolbar for
' text the code itself wrote. dispList, inputCheck, updateData and setEditTextHandle only show a
' message here and are meant to be overridden.
Option Explicit On 

Imports System.Windows.Forms
Imports WeldeVio
Imports ZenmeRa
Imports PrivoLia
Imports GarleDex

Partial Public Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any edit to an expiry date box enables the save toolbar. While pagingFlg is True, the change
    ''' comes from setListShow rebinding the page, so the toolbar is left as it is.
    ''' </summary>
    Public Overridable Sub txtColS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If pagingFlg = False Then
                Me.ToolBar2.Enabled = True
                Me.toolbtnRec.Enabled = True
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as txtColS_TextChanged, applied to the manufacture date boxes.
    ''' </summary>
    Public Overridable Sub txtColT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If pagingFlg = False Then
                Me.ToolBar2.Enabled = True
                Me.toolbtnRec.Enabled = True
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the eight txtColN boxes of grpList into tmp_txtColN(1..8) as Long values, so slot i
    ''' matches screen row i; "1,200" is stored as 1200. A blank box leaves its slot with its
    ''' earlier value. Text that CLng cannot read raises an exception, which ends the loop with a
    ''' message.
    ''' </summary>
    Public Overridable Sub setTmpTxtColN()
        Try
            Dim Coltxt As String
            Dim grpTempObj As Object
            Dim i As Integer

            For i = 1 To 8
                Coltxt = "txtColN" & CStr(i)
                grpTempObj = scr.getGroupObject(grpList.Name, Coltxt)
                ' 明細のない行（空欄）は飛ばす（8 行に満たない伝票で CLng("") が画面エラーになっていた）
                If grpTempObj.text = "" Then Continue For
                tmp_txtColN(i) = CLng(grpTempObj.text.Replace(",", ""))
            Next

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Same as setTmpTxtColN, but reads the txtColP boxes and fills tmp_txtColP.
    ''' </summary>
    Public Overridable Sub setTmpTxtColP()
        Try
            Dim Coltxt As String
            Dim grpTempObj As Object
            Dim i As Integer

            For i = 1 To 8
                Coltxt = "txtColP" & CStr(i)
                grpTempObj = scr.getGroupObject(grpList.Name, Coltxt)
                If grpTempObj.text = "" Then Continue For   '明細のない行
                tmp_txtColP(i) = CLng(grpTempObj.text.Replace(",", ""))
            Next

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>現在のページの入力データを保持する。
    ''' </summary>
    Public Overridable Sub saveInputData()
        ' Writes back only the values that differ from the row's current value, so
        ' ListDataDataRowAry keeps the user's edits across page moves. It must run before
        ' txtPageNow changes, because the page number selects which rows are written.
        Try
            Dim intTopNum As Object                   '現ページのデータとデータテーブル添字のずれ
            Dim DBName As String                    'テーブルに合わせた名称 
            Dim grpTempObj As Object                'グループコントロールを受けるobject型
            Dim intDataTblArrayNum As Integer       '今のページで表示しているデータの件数
            Dim wkDbColName As String
            Dim wkDbCode As String

            'ページ先頭位置とデータ配列添字の差を求める。
            intTopNum = (txtPageNow.ValueText - 1) * 8

            '現在のページで表示しているデータ件数を求める
            intDataTblArrayNum = 8
            ' intTopNum is the array index of the page's first row, (page − 1) × 8. With 20 rows
            ' on page 3 it is 16; 20 − 16 = 4 is under 8, so only four rows are copied back and no
            ' index past the array is read.
            If ListDataDataRowAry.Length - intTopNum < 8 Then
                intDataTblArrayNum = CInt(ListDataDataRowAry.Length - intTopNum)
            End If

            ' Screen row i maps to array element i − 1 + intTopNum.
            For i As Integer = 1 To intDataTblArrayNum
                'ｎの出庫数量を保持
                DBName = "txtColN" & CStr(i)
                'オブジェクト取得
                grpTempObj = scr.getGroupObject(grpList.Name, DBName)
                wkDbColName = "CKOD_SHIP_UNIT_QUANT"
                ' Commas are stripped before comparing with the stored value, so "1,000" on screen
                ' matches a stored 1000 and nothing is written.
                If Replace(grpTempObj.text, ",", "") = CStr(ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName).ToString) Then
                    '画面とDBに差異なし
                Else
                    ' A cleared box is stored as 0 rather than as empty text; any other text is
                    ' stored with its commas removed.
                    If grpTempObj.text Is Nothing Or grpTempObj.text = "" Then
                        'テキストに文字なし
                        'テーブルのRerodに0を設定
                        ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = 0
                    Else
                        'テキストに文字あり
                        'テーブルのRecordに入力文字列を設定
                        ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = Replace(grpTempObj.text, ",", "")
                    End If
                End If

                'Pの出庫数量を保持
                DBName = "txtColP" & CStr(i)
                'オブジェクト取得
                grpTempObj = scr.getGroupObject(grpList.Name, DBName)
                wkDbColName = "CKOD_SHIP_QUANT"
                If Replace(grpTempObj.text, ",", "") = CStr(ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName).ToString) Then
                    '画面とDBに差異なし
                Else
                    If grpTempObj.text Is Nothing Or grpTempObj.text = "" Then
                        'テキストに文字なし
                        'テーブルのRerodに0を設定
                        ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = 0
                    Else
                        'テキストに文字あり
                        'テーブルのRecordに入力文字列を設定
                        ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = Replace(grpTempObj.text, ",", "")
                    End If
                End If

                '事由を保持
                DBName = "cboColR" & CStr(i)
                'オブジェクト取得
                grpTempObj = scr.getGroupObject(grpList.Name, DBName)
                wkDbColName = "CKOD_STOCKOUT_CD"

                ' The combo position becomes the stored stock-out code: positions 0 to 4 give "0"
                ' to "4", and position 5 gives "99".
                If grpTempObj.SelectedIndex = 0 Then
                    wkDbCode = "0"
                ElseIf grpTempObj.SelectedIndex = 1 Then
                    wkDbCode = "1"
                ElseIf grpTempObj.SelectedIndex = 2 Then
                    wkDbCode = "2"
                ElseIf grpTempObj.SelectedIndex = 3 Then
                    wkDbCode = "3"
                ElseIf grpTempObj.SelectedIndex = 4 Then
                    wkDbCode = "4"
                ElseIf grpTempObj.SelectedIndex = 5 Then
                    wkDbCode = "99"
                End If

                If wkDbCode = CStr(ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName).ToString) Then
                    '画面とDBに差異なし
                Else
                    ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = wkDbCode
                End If

                '賞味期限を保持
                DBName = "txtColS" & CStr(i)
                'オブジェクト取得
                grpTempObj = scr.getGroupObject(grpList.Name, DBName)
                wkDbColName = "CKOD_ITEM_EXP_DATE"
                ' Dates are stored as the text shown, with no comma stripping and no empty-to-zero
                ' rule.
                If Not grpTempObj.text = CStr(ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName).ToString) Then
                    ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = grpTempObj.text
                End If
                '製造日を保持
                DBName = "txtColT" & CStr(i)
                'オブジェクト取得
                grpTempObj = scr.getGroupObject(grpList.Name, DBName)
                wkDbColName = "CKOD_ITEM_MAKE_DATE"
                If Not grpTempObj.text = CStr(ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName).ToString) Then
                    ListDataDataRowAry(i - 1 + intTopNum)(wkDbColName) = grpTempObj.text
                End If

            Next
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(変更データ保持)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the controls of grpHead into headObjCollection, which dispHead binds to the loaded
    ''' header record. If this fails, the form is disposed.
    ''' </summary>
    Public Overridable Sub setHeadObjectCollection()
        Try
            scr.setCollectionInGroupBox(headObjCollection, grpHead)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    Public Overridable Sub dispHead()
        Try
            Try
                ' Loads the header record whose CKOL_INDEX equals DETAIL_KEY_NO into grpHead's
                ' data source.
                AddWHash = New WeldeVio.IT2EXHashTable
                AddWHash.Add("CKOL_INDEX", DETAIL_KEY_NO)
                scr.setSingleDBData(Me.grpHead.Name, AddWHash)

                'オブジェクト解放	
                GC.Collect()

                ' The collection is rebuilt here, and the save and cancel handlers clear
                ' headObjCollection before calling dispHead. Binding uses row 0, the single header
                ' record.
                Call setHeadObjectCollection()
                scr.setSingleObjectDataBind(headObjCollection, 0)

                '状態が未確定の場合文字色を赤色に
                If txtHeadColK1.Text = "未確定" Then
                    txtHeadColK1.ForeColor = Color.Red
                End If

                ' When txtHeadColH1 shows "ケース", txtHeadColI1 is switched to normal text mode and
                ' emptied.
                If txtHeadColH1.Text = "ケース" Then
                    txtHeadColI1.TextMode = CSM_Normal
                    txtHeadColI1.Text = ""
                End If

            Catch ex As Exception
                ' Any failure while loading the header disposes the form.
                MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
                Me.Dispose()
            End Try
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Derived forms override this to load and show the detail list. The cancel handler relies on
    ''' that override to redraw the list.
    ''' </summary>
    Public Overridable Sub dispList()
        Try
            Try
                MsgBox("明細一覧表示は画面ごとによりことなるので、dispList関数をオーバーライドしてください。")
            Catch ex As Exception
                MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            End Try
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Binds rows starting at array index TopDataRowNo into the eight row controls, then numbers
    ''' them and sets the reason combos from the same start. The count passed to
    ''' setGroupObjectVisibleFlase comes from txtPageNow, not TopDataRowNo, so the two must agree;
    ''' with 20 rows on page 3 the count is 4.
    ''' </summary>
    Public Overridable Sub setListShow(ByVal TopDataRowNo As Integer)
        Try
            scr.setGroupObjectDataBind(grpList.Name, ListDataDataRowAry, CInt(TopDataRowNo))
            'No振り
            setNO(CInt(TopDataRowNo))
            '事由セット
            setColR(CInt(TopDataRowNo))

            scr.setGroupObjectVisibleFlase(grpList.Name, ListDataDataRowAry.Length - ((txtPageNow.ValueText - 1) * 8))

            '数量1/数量2/賞味期限の入力禁止設定
            setNotEditInput(TopDataRowNo)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Derived forms override this to set up the input handlers according to setMode; here it only
    ''' shows a message.
    ''' </summary>
    Public Overridable Sub setEditTextHandle(ByVal setMode As Boolean)
        Try
            MsgBox("入力項目ハンドラ設定は画面ごとによりことなるので、updateData関数をオーバーライドしてください。")

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '更新ボタン処理
    Public Overridable Sub toolbtnEdit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolbtnEdit.ButtonClick
        Dim dbCtl As ZenmeRa.clsBaseEngine      'DBエンジン
        'まずは入力チェック
        grpHead.Focus() 'ここで、フォーカスを移動することで、ロストフォーカス処理にて、Summary情報を更新させる。
        ' inputCheck returns True for invalid input, so the update only starts when it returns
        ' False.
        If inputCheck() = False Then
            '状態フラグを更新
            If IsNothing(Info.DBECTL) = True Then
                MsgBox("更新処理にてDBエラーが発生しました.", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            Else
                ' The engine is chosen by the main DB engine name registered for grpList. A
                ' missing engine controller or an unknown engine name stops the save with a
                ' message before any transaction begins.
                dbCtl = Info.DBECTL.getEngine(scr.getMainDBEngineName_G(Me.grpList.Name))
            End If
            If IsNothing(dbCtl) = True Then
                MsgBox("更新処理にてDBエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' updateData runs inside one transaction. False rolls back and returns, leaving the
            ' screen and toolbar unchanged so the user can retry. True commits, and the form then
            ' reloads from the database.
            dbCtl.engineTransStart()
            If updateData(dbCtl) = False Then
                dbCtl.engineTransRollBack()
                MsgBox("更新失敗", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            Else
                dbCtl.engineTransCommit()
                MsgBox("更新完了しました。", MsgBoxStyle.Information, Me.Text)
            End If
            '画面をやり直し(再表示）する。
            '１）ヘッダーオブジェクトコレクション削除してそれから、dispHeadを呼び出す。
            headObjCollection = Nothing
            ' dispHead rebuilds the cleared collection and rebinds the header to the committed
            ' data; the list is then redrawn at the current page.
            dispHead()                          'ヘッダー部分表示
            '２）明細一覧ListBoxをやり直し(再表示）する。
            setListShow((txtPageNow.ValueText - 1) * 8)

            '３）編集モードからただのめかくへ
            'インクリメンタルデータセットクラスの再設定は行わない。

            Me.ToolBar2.Enabled = False
            ' The save toolbar stays disabled until the next edit fires a TextChanged handler.
            Me.toolbtnRec.Enabled = False

            pagingFlg = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the header and calls dispList to redraw the list. It then disables the save toolbar
    ''' and records "やり直し" in the processing history.
    ''' </summary>
    Private Sub toolbtnCancel_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolbtnCancel.ButtonClick
        '画面をやり直し(再表示）する。
        '１）ヘッダーオブジェクトコレクション削除してそれから、dispHeadを呼び出す。
        headObjCollection = Nothing
        dispHead()                          'ヘッダー部分表示
        '２）明細一覧ListBoxをやり直し(再表示）する。
        dispList()                          '明細部を表示
        ToolBar2.Enabled = False
        toolbtnRec.Enabled = False

        pagingFlg = False

        '３）編集モードからただのめかくへ
        'インクリメンタルデータセットクラスの再設定は行わない。

        Info.setProcHistory(Me.Text, "やり直し", 0)
    End Sub

    '終了ボタン処理
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        ' Closing goes through OnClosing, which records the screen exit in the processing history.
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Records "画面終了" in the processing history each time the form starts to close.
        Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub

    ''' <summary>
    ''' Derived forms override this to write the changes through MyEngine. The caller has already
    ''' started the transaction and commits or rolls back based on the returned result.
    ''' </summary>
    Public Overridable Function updateData(ByRef MyEngine As ZenmeRa.clsBaseEngine) As Boolean
        Try
            MsgBox("データ更新処理は画面ごとによりことなるので、updateData関数をオーバーライドしてください。")
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

    ''' <summary>ページング処理を行う。
    ''' </summary>
    ''' <remarks>明細が９件以上のときに
    ''' ページング処理を行う。
    ''' </remarks>
    Public Overridable Sub setPaging()
        ' Each call resets to page 1. With 20 rows, 20 / 8 = 2.5 rounds up to 3 pages, picBefore
        ' starts hidden and picNext shown. With 8 or fewer rows, every paging control is hidden.
        Try
            '行数が8行より多かったらページング
            If ListDataDataRowAry.Length > 8 Then

                '最大ページ数を算出する。
                Dim RoundUp As ClsFuncMathematics = New ClsFuncMathematics

                txtPageMax.ValueText = RoundUp.RoundUp(CDec(ListDataDataRowAry.Length / 8), 0)
                txtPageNow.ValueText = 1

                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                picBefore.Visible = False
                'ページ数が２ページ目以降なら表示
                picNext.Visible = True
            Else
                'ページ数を設定
                txtPageNow.ValueText = 1
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>前ページ移動
    ''' </summary>
    Public Overridable Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try

            '現在のデータテーブルのデータをラベルオブジェクトに保存する。
            grpHead.Focus() 'ここで、フォーカスを移動することで、ロストフォーカス処理にて、Summary情報を更新させる。
            'ボタン制御
            picBefore.Enabled = False
            ' Both arrows stay disabled during the move, so a second click cannot start another
            ' move before saveInputData and setListShow finish.
            picNext.Enabled = False

            ' Invalid input keeps the current page, so the bad values stay visible and are not
            ' copied into the row array.
            If inputCheck() = True Then
                '入力データ不正(前ページに移動しない。)
                picBefore.Enabled = True
                picNext.Enabled = True
                Exit Sub
            End If
            ' Edits are copied back while txtPageNow still names the page being left.
            saveInputData()

            txtPageNow.ValueText -= 1


            '現在１ページ目ならpicBeforeは非表示
            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            ' pagingFlg is True only during the redraw, so text written by setListShow does not
            ' enable the save toolbar.
            pagingFlg = True
            setListShow((txtPageNow.ValueText - 1) * 8)
            pagingFlg = False

            'ボタン制御
            picBefore.Enabled = True
            picNext.Enabled = True

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>次ページ移動
    ''' </summary>
    Public Overridable Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        ' Mirrors picBefore_Click in the other direction: check, save the page's edits, advance,
        ' then redraw.
        Try
            '現在のデータテーブルのデータをラベルオブジェクトに保存する。
            grpHead.Focus() 'ここで、フォーカスを移動することで、ロストフォーカス処理にて、Summary情報を更新させる。
            'ボタン制御
            picBefore.Enabled = False
            picNext.Enabled = False

            If inputCheck() = True Then
                '入力データ不正(次ページに移動しない。)
                picBefore.Enabled = True
                picNext.Enabled = True
                Exit Sub
            End If

            saveInputData()

            txtPageNow.ValueText += 1

            '現在、最終ページならpicNextは非表示
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If

            pagingFlg = True
            setListShow((txtPageNow.ValueText - 1) * 8)
            pagingFlg = False

            'ボタン制御
            picBefore.Enabled = True
            picNext.Enabled = True

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    '入力チェック
    Public Overridable Function inputCheck() As Boolean
        ' Overrides return True when input is invalid; the save handler and both page moves treat
        ' True as a reason to stop.
        Try
            MsgBox("入力チェックは画面ごとによりことなるので、inputCheck関数をオーバーライドしてください。")
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

    '数量の比較をする
    '同じならFalse
    '異なるならTrue
    Private Function numComparison(ByVal val1 As Object, ByVal val2 As Object) As Boolean
        ' Compares two quantities as text with commas removed and returns True when they differ;
        ' "1,000" and "1000" give False. A Nothing argument leaves its string unset, which VB
        ' compares as equal to an empty string.
        Dim tmp1 As String
        Dim tmp2 As String

        If Not val1 Is Nothing Then
            tmp1 = Replace(CStr(val1), ",", "")
        End If
        If Not val2 Is Nothing Then
            tmp2 = Replace(CStr(val2), ",", "")
        End If

        If tmp1 = tmp2 Then
            numComparison = False
        Else
            numComparison = True
        End If
    End Function

End Class

' Saves a slip's header and detail edits, and keeps working copies of those rows in step with the
' form. Event handlers copy values from the detail controls, the date picker and the reason combos
' into the working rows in drcDNHTemp and drcDNMTemp, and set blnChange. Each control's row comes
' from the digits in its name plus the scroll offset intStartRow. On register, the header and
' details are checked first. LPblnUpdateDB then compares each working row with its original in
' drcDNH/drcDNM, builds UPDATE statements only for changed rows and runs them in one transaction.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP

Partial Public Class ClsITOPJP011

    Inherits System.Windows.Forms.Form

#Region " 共有クラス定義 "

    '明細先頭行番号

    '値が変更されたフラグ

#End Region

#Region " 共通処理 "

    '機能    :SQL文の更新を作成する
    '
    '返り値  :True     ：成功
    '         :False    ：失敗
    '
    '機能説明:
    '
    '備考    :

    Private Function LPblnUpdateDB() As Boolean

        Dim intDNMi As Integer
        Dim drDNM, drDNMTemp As DataRow
        Dim blnUpdated As Boolean
        Dim strSQL As String

        Dim clcSQL As New Collection

        '現在の日付と時間を取得
        If Format(Date.Now, "yyyy").Length < 4 Then
            ' strNow is a shared field that is set before any statement is built. When the
            ' formatted year is shorter than four characters, the timestamp is rebuilt through the
            ' ITZ09B helpers instead of being formatted directly.
            strNow = ITZ99Z.p_ITZ09B.EditDateSrash( _
                        Mid(ITZ99Z.p_ITZ09B.GetSeireki( _
                        Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0) _
                        ), 3, 6)) _
                        & " " & Format(Date.Now, "HH:mm:ss")
        Else
            strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
        End If


        ' drcDNM and drcDNMTemp must hold the same rows in the same order, because the original
        ' row is taken at the same index as the working row.
        For intDNMi = 0 To drcDNMTemp.Count - 1

            drDNMTemp = drcDNMTemp.Item(intDNMi)

            ' Rows whose KSM_SHO_CD is null or empty are skipped: with blnReplace a null becomes
            ' '' and an empty string also quotes to ''.
            If LPstrEditSQL(drDNMTemp("KSM_SHO_CD"), True, True) <> "''" Then
                drDNM = drcDNM.Item(intDNMi)

                ' blnUpdated comes back True only when one of the four compared columns differs;
                ' otherwise the statement text, whose SET list is empty, is not kept.
                strSQL = LPstrSQLDNMUpd(blnUpdated, drDNM, drDNMTemp)

                If blnUpdated Then
                    clcSQL.Add(strSQL)
                End If

            End If

        Next

        ' When the header is unchanged, the call returns "FALSE" without touching blnUpdated. The
        ' flag then holds the last detail result, which is True only if a detail statement was
        ' already added, so the test below still means "nothing changed".
        strSQL = LPstrSQLDNHUpd(blnUpdated, drcDNH.Item(0), drcDNHTemp.Item(0))

        ' Example: no detail row differs and the header date is the same, so message 93 is shown
        ' and False is returned, leaving the form in its current mode.
        If clcSQL.Count = 0 And blnUpdated = False Then
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(93, "伝票データは変更されていません", Me.Text)
            Return False
        End If

        If strSQL <> "FALSE" Then clcSQL.Add(strSQL)

        Call ITZ99Z.p_ITZ09D.BeginTrans()

        ' Collection indexes start at 1. Statements run in the order they were added: details
        ' first, header last.
        For intDNMi = 1 To clcSQL.Count()

            strSQL = clcSQL(intDNMi)

            ' The first failing statement rolls back everything already run in this transaction
            ' and returns False.
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                Call ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If

        Next

        Call ITZ99Z.p_ITZ09D.CommitTrans()

        Return True

    End Function


    '機能    :SQL組み込み文字列を生成する
    '
    '返り値  :SQL組み込み文字列
    '
    '機能説明:
    '
    '備考    :
    '
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal txtDefault As String = "") As String

        ' For DBNull, blnReplace chooses between a default literal and NULL. Example: DBNull with
        ' blnString False, blnReplace True and no default gives "0"; without blnReplace it gives
        ' "NULL".
        If IsDBNull(objCol) Then

            If blnReplace Then

                If blnString Then
                    Return "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        Return "0"
                    Else
                        Return txtDefault
                    End If
                End If

            Else
                Return "NULL"
            End If
        Else

            Dim strValue As String = CType(objCol, String)

            If blnString Then
                ' Embedded quotes are doubled, so the value O'K becomes 'O''K'.
                Return "'" & Replace(strValue, "'", "''") & "'"
            Else
                ' Non-string values go in as their raw text, with no quoting.
                Return strValue
            End If

        End If

    End Function


    '機能    :値を比べて変更の有無を判定する
    '
    '返り値  :True     ：変更あり
    '         :False    ：変更なし
    '
    '機能説明:
    '
    '備考    :

    Private Function LPstrEditUpdSQL _
            (ByRef blnUpdated As Boolean, ByVal strColName As String, _
             ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, _
             ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, _
             Optional ByVal blnComma As Boolean = True) As Boolean

        ' Two nulls count as unchanged, and so do two equal non-null values. A null on only one
        ' side counts as a change.
        If IsDBNull(drOrigin(strColName)) And IsDBNull(drUpdated(strColName)) Then
            Return False
        ElseIf Not IsDBNull(drOrigin(strColName)) And Not IsDBNull(drUpdated(strColName)) Then
            If drOrigin(strColName) = drUpdated(strColName) Then Return False
        End If

        ' The flag is only ever set True here, never cleared, so one ByRef flag can gather changes
        ' across several calls.
        blnUpdated = True
        Return True

    End Function


    '機能    :文字列の添え文字の配列
    '
    '返り値  :添え文字
    '
    '機能説明:
    '
    '備考    :

    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer

        Dim txtValue As String
        Dim intColi As Integer

        ' Every digit in the name is concatenated, wherever it sits: "numSuryo3" gives 3, and a
        ' name such as "a1b2" would give 12.
        For intColi = 0 To strName.Length - 1
            If IsNumeric(strName(intColi)) Then
                txtValue &= strName(intColi)
            End If
        Next

        Return Val(txtValue)

    End Function


    '機能    :文字列の添え文字からコレクションの添え文字を求める
    '
    '返り値  :添え文字
    '
    '機能説明:
    '
    '備考    :

    Private Function LPintGetDataIndex(ByVal strName As String) As Integer

        ' This turns a 1-based display row into a 0-based data index shifted by the scroll
        ' position. Example: "numSuryo3" with intStartRow 5 gives 3 - 1 + 4 = 6.
        Return LPintGetDisplayIndex(strName) - 1 + (intStartRow - 1)

    End Function

#End Region

#Region " イベント制御 "

    '機能    :ボタン押下時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:フォームまたは、機能クラスのビジネスロジックを起動する
    '
    '備考    :

    Private Sub ctlToolBar_ButtonClick( _
                ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                Call Me.Close()
                Exit Sub

            Case "ctlToolBar"

                ' Buttons are told apart by their position in the toolbar: 0 clear, 1 search, 2
                ' register.
                Select Case Me.ctlToolBar.Buttons.IndexOf(e.Button)

                    Case 0 'クリア

                        If blnChange Then

                            ' The dialog title is the form caption up to its first "(".
                            If MsgBox("内容が変更されています", MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                                Exit Sub
                            End If

                        End If

                        Call LPsubChangeMode(0)

                    Case 1 '検索

                        If LPblnCheckDenNo() Then
                            Call LPsubChangeMode(1)
                        End If

                    Case 2 '登録

                        ' Validation runs header first, then details, then the save; each step
                        ' runs only if the previous one succeeded, and the screen resets only
                        ' after a successful commit.
                        If LPblnCheckHeader() Then

                            If LPblnCheckDetail() Then

                                If LPblnUpdateDB() Then
                                    Call LPsubChangeMode(0)
                                End If

                            End If

                        End If

                        Exit Sub

                End Select

        End Select

    End Sub


    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:
    '
    '備考    :

    Private Sub cboNouhin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.cboDen.Items.Clear()
        Me.cboDen.Text = ""
        Me.cboMse.Items.Clear()
        Me.cboMse.Text = ""
        LPsubSetcboDen()

    End Sub


    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:明細部の計算を実行する
    '
    '備考    :

    Private Sub numCalc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strPosition As String
        Dim dblGenkin As Double
        Dim dblGentan As Double
        Dim dblSuryo As Double
        Dim dblIrisu As Double

        Dim clcText As ClsITY012

        clcText = CType(sender, ClsITY012)

        ' The digits in the sender's name select the matching numIrisu, numSuryo, numGentan and
        ' numGenkin controls from clcDetail.
        strPosition = LPintGetDisplayIndex(CType(sender, Control).Name).ToString()

        dblIrisu = Convert.ToDouble(CType(clcDetail("numIrisu" & strPosition), ClsITY012).ValueText)
        dblSuryo = Convert.ToDouble(CType(clcDetail("numSuryo" & strPosition), ClsITY012).ValueText)
        dblGentan = Convert.ToDouble(CType(clcDetail("numGentan" & strPosition), ClsITY012).ValueText)

        ' Example: unit price 120.5 and quantity 3 give 361.5, before rounding.
        dblGenkin = Convert.ToDouble(dblGentan * dblSuryo)

        ' Rounding uses the decimal places set on numGenkin1 for every row.
        dblGenkin = Convert.ToDouble(LPdecOpeRound("numGenkin", dblGenkin, numGenkin1.DecimalPlace, 10))

        CType(clcDetail("numGenkin" & strPosition), ClsITY012).ValueText = dblGenkin


    End Sub


    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:該当値を変更する
    '
    '備考    :

    Private Sub numDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strPosition As String, intDataIndex As Integer
        Dim clcText As ClsITY012
        Dim drDNM As DataRow

        clcText = CType(sender, ClsITY012)

        ' Read-only fields never write back to the data rows.
        If clcText.ReadOnly Then Exit Sub

        strPosition = LPintGetDisplayIndex(CType(sender, Control).Name).ToString()

        intDataIndex = LPintGetDataIndex(CType(sender, Control).Name)

        ' Display rows beyond the loaded detail rows are ignored.
        If intDataIndex <= drcDNMTemp.Count - 1 Then

            drDNM = drcDNMTemp.Item(intDataIndex)

            Select Case CType(sender, Control).Name

                ' This is a string range comparison, so names are matched lexically between
                ' "numSuryo1" and "numSuryo6".
                Case "numSuryo1" To "numSuryo" & 6.ToString

                    If drDNM("KSM_FIL_NUM3") <> clcText.ValueText Then
                        blnChange = True
                    End If

                    drDNM("KSM_FIL_NUM3") = clcText.ValueText
                    ' KSM_FIL_NUM5 takes whatever numGenkin shows at this moment, so it is current
                    ' only if the amount was recalculated before this handler ran.
                    drDNM("KSM_FIL_NUM5") = CType(clcDetail("numGenkin" & strPosition), ClsITY012).ValueText

                    ' LPsubSum runs after the row has been updated, so any totals it derives from
                    ' the rows see the new value.
                    Call LPsubSum()

                Case "numGentan1" To "numGentan" & 6.ToString

                    If drDNM("KSM_FIL_NUM4") <> clcText.ValueText Then
                        blnChange = True
                    End If

                    drDNM("KSM_FIL_NUM4") = clcText.ValueText
                    drDNM("KSM_FIL_NUM5") = CType(clcDetail("numGenkin" & strPosition), ClsITY012).ValueText

                    Call LPsubSum()

            End Select
        End If
    End Sub


    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:該当値を変更する
    '
    '備考    : 
    Private Sub dtpHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim dtpText As DateTimePicker
        Dim intDataIndex As Integer

        dtpText = CType(sender, DateTimePicker)

        ' A disabled picker is skipped only for real events; a call made with EventArgs.Empty
        ' still writes the value.
        If Not dtpText.Enabled And e IsNot EventArgs.Empty Then
            Exit Sub
        End If

        intDataIndex = 0

        Dim drHeader As DataRow = drcDNHTemp.Item(intDataIndex)

        Select Case dtpText.Name

            Case "dtpNouhinbi"

                ' The date is stored as an eight-digit yyyyMMdd number.
                Dim strValue As String = Val(Format(dtpText.Value, "yyyyMMdd"))

                drHeader("KSH_FIL_NUM2") = strValue

                ' The same date goes into every detail row, so changing it marks every row as
                ' changed when saved.
                For Each drcDetail As DataRow In drcDNMTemp
                    drcDetail("KSM_FIL_NUM2") = strValue
                Next

        End Select

        ' blnChange is set even when the picker's name matches no case.
        blnChange = True

    End Sub


    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:該当値を変更する
    '
    '備考    :

    Private Sub cboDetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cboCombo As ComboBox

        cboCombo = CType(sender, ComboBox)
        If Not cboCombo.Enabled Then Exit Sub

        Dim strPosition As String = LPintGetDisplayIndex(cboCombo.Name).ToString()

        Dim intDataIndex As Integer
        intDataIndex = LPintGetDataIndex(cboCombo.Name)

        ' Rows past the loaded details are ignored.
        If intDataIndex > drcDNMTemp.Count - 1 Then Exit Sub

        Dim drDNM As DataRow = drcDNMTemp.Item(intDataIndex)

        Select Case cboCombo.Name

            Case "cboReason1" To "cboReason" & 6.ToString

                ' Only the code before the first ":" is stored; for example, "01:text" stores
                ' "01".
                drDNM("DNM_KPN_RYU") = cboCombo.Text.Split(":"c)(0)


        End Select

        blnChange = True

    End Sub

#End Region

#Region " 画面制御 "

    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:該当値を変更する
    '
    '備考    : 

    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The scroll is refused while the visible details fail validation. The bar's value is
        ' restored with events suspended, so this handler is not re-entered.
        If Not LPblnCheckDetail() Then
            Call LPsubSetEvent(False)
            Me.ctlVScrollBar.Value = intStartRow
            Call LPsubSetEvent(True)
            Exit Sub
        End If

        intStartRow = ctlVScrollBar.Value

        ' Events are suspended while the controls are refilled, so the TextChanged handlers do not
        ' write the displayed values back as edits.
        Call LPsubSetEvent(False)

        Call LPsubDisplay(False)

        Call LPsubSetEvent(True)

    End Sub


    '機能    :数め入力用SQL文を作成する
    '
    '返り値  :
    '
    '機能説明:数め入力用SQL文を作成する
    '
    '備考    :
    '
    Private Function LPstrSQLDNHUpd _
            (ByRef blnUpdated As Boolean, _
             ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        Dim blnUpd As Boolean = False
        strSQL = "UPDATE ITTKSH SET"

        'ヘッダー部
        If LPstrEditUpdSQL(blnUpd, "KSH_FIL_NUM2", drOrigin, drUpdated, False, , True) Then
            strSQL &= vbCrLf & "KSH_FIL_NUM2  = " & LPstrEditSQL(drUpdated("KSH_FIL_NUM2"), False)
        Else
            ' "FALSE" is a sentinel that the caller checks for. It means only KSH_FIL_NUM2 was
            ' compared and it did not change.
            Return "FALSE"
        End If


        '更新キー
        strSQL &= vbCrLf & "WHERE KSH_SYA_CD  = " & LPstrEditSQL(drOrigin("KSH_SYA_CD"), True)
        strSQL &= vbCrLf & "AND   KSH_MSE_CD  = " & LPstrEditSQL(drOrigin("KSH_MSE_CD"), True)
        strSQL &= vbCrLf & "AND   KSH_SEI_CD  = " & LPstrEditSQL(drOrigin("KSH_SEI_CD"), True)
        strSQL &= vbCrLf & "AND   KSH_TRI_CD  = " & LPstrEditSQL(drOrigin("KSH_TRI_CD"), True)
        ' KSH_NOU_DT is written unquoted as a number, and the other keys are written as quoted
        ' strings. All key values come from the original row, so the WHERE clause matches the
        ' stored record.
        strSQL &= vbCrLf & "AND   KSH_NOU_DT  = " & LPstrEditSQL(drOrigin("KSH_NOU_DT"), False)
        strSQL &= vbCrLf & "AND   KSH_DEN_NO  = " & LPstrEditSQL(drOrigin("KSH_DEN_NO"), True)

        ' blnUpdated is assigned only on this path.
        blnUpdated = blnUpd

        Return strSQL

    End Function


    '機能    :数え入力用SQL文を作成する
    '
    '返り値  :
    '
    '機能説明:数え入力用SQL文を作成する
    '
    '備考    :
    '
    Private Function LPstrSQLDNMUpd _
            (ByRef blnUpdated As Boolean, _
             ByRef drOrigin As DataRow, ByRef drUpdated As DataRow) As String

        Dim strSQL As String
        strSQL = "UPDATE ITTKSM SET "

        ' The flag is reset so that each row is judged on its own columns.
        blnUpdated = False

        '内容
        If LPstrEditUpdSQL(blnUpdated, "KSM_FIL_NUM2", drOrigin, drUpdated, False, , True) _
            Or LPstrEditUpdSQL(blnUpdated, "KSM_FIL_NUM3", drOrigin, drUpdated, False, , True) _
            Or LPstrEditUpdSQL(blnUpdated, "KSM_FIL_NUM4", drOrigin, drUpdated, False, , True) _
            Or LPstrEditUpdSQL(blnUpdated, "KSM_FIL_NUM5", drOrigin, drUpdated, False, , True) Then
            ' Or does not short-circuit, so all four comparisons run. If any column differs, all
            ' four columns are written from the working row.
            strSQL &= vbCrLf & " KSM_FIL_NUM2  = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM2"), False)
            strSQL &= vbCrLf & ",KSM_FIL_NUM3  = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM3"), False)
            strSQL &= vbCrLf & ",KSM_FIL_NUM4  = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM4"), False)
            strSQL &= vbCrLf & ",KSM_FIL_NUM5  = " & LPstrEditSQL(drUpdated("KSM_FIL_NUM5"), False)
        End If

        '更新キー
        strSQL &= vbCrLf & "WHERE KSM_SYA_CD  = " & LPstrEditSQL(drOrigin("KSM_SYA_CD"), True)
        strSQL &= vbCrLf & "AND   KSM_MSE_CD  = " & LPstrEditSQL(drOrigin("KSM_MSE_CD"), True)
        strSQL &= vbCrLf & "AND   KSM_SEI_CD  = " & LPstrEditSQL(drOrigin("KSM_SEI_CD"), True)
        strSQL &= vbCrLf & "AND   KSM_TRI_CD  = " & LPstrEditSQL(drOrigin("KSM_TRI_CD"), True)
        strSQL &= vbCrLf & "AND   KSM_NOU_DT  = " & LPstrEditSQL(drOrigin("KSM_NOU_DT"), False)
        strSQL &= vbCrLf & "AND   KSM_DEN_NO  = " & LPstrEditSQL(drOrigin("KSM_DEN_NO"), True)
        ' KSM_GYO_NO narrows the update to a single line of the slip.
        strSQL &= vbCrLf & "AND   KSM_GYO_NO  = " & LPstrEditSQL(drOrigin("KSM_GYO_NO"), False)

        Return strSQL

    End Function


    '機能    :値が変更時に発生するイベント
    '
    '返り値  :
    '
    '機能説明:洗浄品セレクト
    '
    '備考    :

    Private Sub cboDen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles cboDen.SelectedIndexChanged

        ' Choosing a slip refills the cboMse list.
        Call LPsubSetcboMse()

    End Sub


#End Region

End Class

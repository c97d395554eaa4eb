' Provides the detail form's shared screen behaviour: paging the grpDetails rows nine per page,
' dispatching function keys, checking the date boxes in grpList, and limiting paste and clearing
' bad values in the GcMultiRow grid. setPaging or setPagingOff must set the page counters before
' the before/next arrows are used. The arrows then step txtPageNow between 1 and txtPageMax and
' pass the first row offset of the new page to setDetailShow. Arrow clicks and key presses go
' through Overridable hooks, so a derived screen can replace each action. grpListTextBoxDateCheck
' calls CheckDate, which both checks each date box and rewrites it as YYYYMMDD.
Imports WeldeVio

Partial Public Class frmBaseDetailsMR
    Inherits System.Windows.Forms.Form

    '-------------------------------
    'コミュニケートクラス
    '-------------------------------

#Region "ページング機能"
    '-------------------------------
    ' ページング機能
    Public Overridable Sub setPaging()
        Try
            '明細が一定数以上の時
            If scr.getGroupDBDataCount(grpDetails.Name) > 9 Then
                Dim ct As New WeldeVio.ClsFuncMathematics
                ' The page count is the row count divided by nine and rounded up, so 23 rows give
                ' 23 / 9 = 2.56, rounded up to 3 pages.
                txtPageMax.ValueText = ct.RoundUp(scr.getGroupDBDataCount(grpDetails.Name) / 9, 0)
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                ' The screen starts on page 1, so only the next arrow is offered.
                picBefore.Visible = False
                picNext.Visible = True
            Else
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub
    Public Overridable Sub setPagingOff()
        Try
            ' ページングオフの時
            txtPageNow.ValueText = 1
            txtPageMax.ValueText = 1
            txtPageMax.Visible = False
            txtPageNow.Visible = False
            lblPaging.Visible = False
            picBefore.Visible = False
            picNext.Visible = False
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
    Private Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ' The click handler only forwards to the Overridable method, so a derived form can
            ' change what the arrow does.
            ClickpicBefore()
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
    Public Overridable Sub ClickpicBefore()
        Try
            txtPageNow.ValueText -= 1
            ' The before arrow hides again once page 1 is reached; next is always shown here
            ' because at least one later page now exists.
            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            ' The offset is the number of rows on the earlier pages: page 3 gives (3 - 1) * 9 =
            ' 18.
            setDetailShow(((txtPageNow.ValueText) - 1) * 9)
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            ClickpicNext()
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
    Public Overridable Sub ClickpicNext()
        Try
            txtPageNow.ValueText += 1
            ' On the last page, for example page 3 of 3, the next arrow is hidden, and before
            ' stays visible because the page is past 1.
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            setDetailShow(((txtPageNow.ValueText) - 1) * 9)
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' KeyPreview is turned off while a key is dispatched and always turned back on in
            ' Finally, even if a hook throws.
            Me.KeyPreview = False
            ' Keys handled here return True, so they are used up and never reach the focused
            ' control. Any other key goes to the base class. If a hook throws, the message is
            ' shown and the function returns the default False.
            Select Case keyData
                Case Keys.F1                       'F1
                    KEY_F1_Press()
                    Return True
                Case Keys.F2                       'F2 
                    KEY_F2_Press()
                    Return True
                Case Keys.F3                       'F3 
                    KEY_F3_Press()
                    Return True
                Case Keys.F4                       'F4 
                    KEY_F4_Press()
                    Return True
                Case Keys.F5                       'F5 
                    KEY_F5_Press()
                    Return True
                Case Keys.F6                       'F6 
                    KEY_F6_Press()
                    Return True
                Case Keys.F7                      'F7 
                    KEY_F7_Press()
                    Return True
                Case Keys.F8                       'F8 
                    KEY_F8_Press()
                    Return True
                Case Keys.F9                       'F9 
                    KEY_F9_Press()
                    Return True
                Case Keys.F10                       'F10 
                    KEY_F10_Press()
                    Return True
                Case Keys.F11                       'F11 
                    KEY_F11_Press()
                    Return True
                Case Keys.F12                       'F12 
                    KEY_F12_Press()
                    Return True
                ' This matches only Shift plus PageUp; with Ctrl or Alt also held, the value
                ' differs and falls to Case Else.
                Case Keys.Shift + Keys.PageUp                       'ShiftPageUp 
                    KEY_PageUp_Press()
                    Return True
                Case Keys.Shift + Keys.PageDown                 'ShiftPageDown 
                    KEY_PageDown_Press()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            Me.KeyPreview = True
        End Try
    End Function
    ''' <summary>
    ''' The key hooks are empty by default; a derived screen overrides the ones it needs.
    ''' </summary>
    Overridable Sub KEY_F1_Press()

    End Sub
    Overridable Sub KEY_F2_Press()

    End Sub
    Overridable Sub KEY_F3_Press()

    End Sub
    Overridable Sub KEY_F4_Press()

    End Sub
    Overridable Sub KEY_F5_Press()

    End Sub
    Overridable Sub KEY_F6_Press()

    End Sub
    Overridable Sub KEY_F7_Press()

    End Sub
    Overridable Sub KEY_F8_Press()

    End Sub
    Overridable Sub KEY_F9_Press()

    End Sub
    Overridable Sub KEY_F10_Press()

    End Sub
    Overridable Sub KEY_F11_Press()

    End Sub
    Overridable Sub KEY_F12_Press()
        ' F12 closes the form unless a derived form overrides this hook.
        Me.Close()
    End Sub
    Overridable Sub KEY_PageUp_Press()

    End Sub
    Overridable Sub KEY_PageDown_Press()

    End Sub

#End Region

   
    Private Sub toolbtnRec_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolbtnRec.MouseEnter
        ' Whenever the pointer moves over the toolbar button, focus moves to grpList.
        grpList.Focus()
    End Sub
    Public Function grpListTextBoxDateCheck() As Boolean
        Try
            ' Only direct children of grpList are checked; boxes inside nested containers are not
            ' visited.
            For Each Ctl As System.Windows.Forms.Control In grpList.Controls
                If TypeOf (Ctl) Is WeldeVio.IT2EXCtextBox Then
                    Dim txt As WeldeVio.IT2EXCtextBox = DirectCast(Ctl, WeldeVio.IT2EXCtextBox)
                    If Not txt.ReadOnly AndAlso txt.TextMode = MaskMode.DateType Then
                        ' The first bad date shows the message and stops the loop, so later boxes
                        ' are not checked. Every box that passes has already had its text
                        ' rewritten by CheckDate.
                        If CheckDate(txt) = False Then
                            MsgBox("日付の入力形式が正しくありません。" & vbNewLine & _
                                "日付フォーマットは、「YYYYMMDD」「YYMMDD」で入力して下さい。", _
                                MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
                            Return False
                        End If
                    End If
                End If
            Next Ctl
            Return True
        Catch ex As Exception
            ' Any failure becomes a new exception with a fixed message; the original exception is
            ' not attached.
            Throw New Exception("日付チェック")
        End Try

    End Function
    Private Function CheckDate(ByVal txt As WeldeVio.IT2EXCtextBox) As Boolean
        Try
            Dim Y As String
            Dim M As String
            Dim D As String
            Dim TargetString As String = txt.Text.Trim()
            '年
            Dim Yyyy As String
            ' Yyyy holds the current year, and its first two digits give the century for six-digit
            ' input.
            If Format(Date.Now, "yyyy").Length >= 4 Then
                Yyyy = Format(Date.Now, "yyyy")
            End If

            Select Case TargetString.Length
                Case 0
                    ' An empty or all-space box counts as valid and is left unchanged.
                    Return True
                Case 8
                    ' Eight characters are read as YYYYMMDD: the year from positions 1 to 4, the
                    ' month from 5 to 6 and the day from 7 to 8.
                    Y = Mid(TargetString, 1, 4)
                    M = Mid(TargetString, 3, 2)
                    M = Mid(TargetString, 5, 2)
                    D = Mid(TargetString, 7, 2)
                Case 6
                    ' The two-digit year is compared as text, so "90" to "99" is read as the
                    ' 1900s. Any other value takes the current century: "950312" gives year
                    ' "1995".
                    If Mid(TargetString, 1, 2) >= "90" And Mid(TargetString, 1, 2) <= "99" Then
                        Y = "19" & Mid(TargetString, 1, 2)
                    Else
                        Y = Mid(Yyyy, 1, 2) & Mid(TargetString, 1, 2)
                    End If
                    M = Mid(TargetString, 1, 2)
                    M = Mid(TargetString, 3, 2)
                    ' For six characters, the month comes from positions 3 to 4 and the day from 5
                    ' to 6.
                    D = Mid(TargetString, 5, 2)
                Case Else
                    Return False
            End Select
            ' The parts are put together as a #MM/DD/YYYY# date literal so IsDate can reject
            ' impossible days, such as 0230.
            Dim s As String = "#" & M & "/" & D & "/" & Y & "#"
            If IsDate(s) = False Then
                Return False
            Else
                s = Y & M & D
                ' A valid date is written back as eight digits, so "950312" becomes "19950312" in
                ' the box.
                txt.Text = s
                Return True
            End If
        Catch ex As Exception
            ' The inner error message is kept in the new exception's text.
            Throw New Exception("日付チェックエラー" & vbNewLine & ex.Message)
        End Try
    End Function
#Region "GcMultiRow"
    Private Sub GcMultiRow1_ClipboardOperating(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.ClipboardOperationEventArgs) Handles GcMultiRow1.ClipboardOperating
        Try
            '貼り付け
            If e.ClipboardOperation = GrapeCity.Win.MultiRow.ClipboardOperation.Paste Then
                Dim cellTmp As GrapeCity.Win.MultiRow.Cell = GcMultiRow1.CurrentCell
                ' Pasting is allowed into text box and combo box cells; for any other cell type,
                ' Handled is set so the paste is cancelled.
                If TypeOf cellTmp Is GrapeCity.Win.MultiRow.TextBoxCell Then
                Else
                    If TypeOf cellTmp Is GrapeCity.Win.MultiRow.ComboBoxCell Then

                    Else
                        '貼り付け禁止
                        e.Handled = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' MultiRowのデータエラーをキャッチし、編集中のセルの値をクリアする。
    ''' </summary>
    ''' <param name="sender">共通パラメータ</param>
    ''' <param name="e">共通パラメータ</param>
    Private Sub gcMultiRow1_DataError(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.DataErrorEventArgs) Handles GcMultiRow1.DataError
        ' Any failure while clearing the cell is ignored, so handling the error never raises
        ' another one.
        Try
            ' The cell is cleared only while it is in edit mode; otherwise nothing is changed.
            If GcMultiRow1.IsCurrentCellInEditMode Then
                GcMultiRow1.SetValue(GcMultiRow1.CurrentCell.RowIndex, GcMultiRow1.CurrentCell.CellIndex, DBNull.Value)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class

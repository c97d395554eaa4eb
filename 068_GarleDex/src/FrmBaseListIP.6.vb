' Pages through a list fifteen rows at a time and fetches database engines. The Previous and Next
' handlers change the page number in txtPageNow, show or hide the arrows against page 1 and
' txtPageMax, then call SetListShow with the starting row offset. GetEngine returns a named engine
' from info.DBECTL.
Imports GrapeCity.Win.MultiRow
Imports ZenmeRa
Imports IT2ShareInfo

Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ページング機能(前へ)
    ''' </summary>
    Public Overridable Sub picBefore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ' The page number is kept as text and converted for arithmetic; at page 1 or below the
            ' Previous arrow is hidden.
            Me.txtPageNow.ValueText -= 1
            If txtPageNow.ValueText <= 1 Then
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If
            ' Page 3 starts at row offset (3-1)*15 = 30.
            SetListShow((Me.txtPageNow.ValueText - 1) * 15)
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' ページング機能(次へ)
    ''' </summary>
    Public Overridable Sub picNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            Me.txtPageNow.ValueText += 1
            ' Reaching or passing the last page hides Next.
            If Me.txtPageNow.ValueText >= Me.txtPageMax.ValueText Then
                Me.picNext.Visible = False
                Me.picBefore.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If
            SetListShow((Me.txtPageNow.ValueText - 1) * 15)
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' エンジン取得
    ''' </summary>
    Public Overridable Function GetEngine(ByVal engineName As String) As clsBaseEngine
        Try
            ' A missing DB control and an unknown engine name raise the same message.
            If (IsNothing(info.DBECTL) = True) Then
                Throw New Exception("更新処理にてDBエラーが発生しました")
            End If

            Dim eng As clsBaseEngine = info.DBECTL.getEngine(engineName)

            If (IsNothing(eng) = True) Then
                Throw New Exception("更新処理にてDBエラーが発生しました")
            End If

            Return eng
        Catch ex As Exception
            ' Callers get a new exception carrying only the message text.
            Throw New Exception(ex.Message)
        End Try
    End Function
End Class

' Registration dialog that adds one job to the schedule settings XML. It shows one label and text
' box per field, validates the entry, and writes it through clsScheduleSetXml. The Entry button
' closes the dialog only when the entry is saved; otherwise it shows a warning and keeps the
' input.
Imports System.IO
Imports IT2ScheCommonLib

''' <summary>
''' ジョブ登録画面：SCHEDULE_SET.xml に1ジョブを追加する。
''' </summary>
Public Class FrmRegistration
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must stay in the same order as clsScheduleSetXml's columns, because setNewData maps values
    ''' by position.
    ''' </summary>
    Private Shared ReadOnly c_ITEMS() As String = {"チェーンコード", "チェーン名", "利用会社コード", "利用会社名", _
        "起動時(HH)", "起動分(mm)", "ジョブID", "ジョブ名", "帳票出力", "ファイル出力先", "ファイル種別"}
    Public txtItems(c_ITEMS.Length - 1) As TextBox
    Friend WithEvents btnEntry As Button
    Friend WithEvents btnCancel As Button
    ''' <summary>スケジュール設定XMLのパス（既定は ..\conf\SCHEDULE_SET.xml）</summary>
    Public SetXmlPath As String = Path.Combine(Application.StartupPath, "..\conf\SCHEDULE_SET.xml")

    Public Sub New()
        MyBase.New()
        Me.Text = "ジョブ登録"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        ' The height grows with the field count: 11 fields give 11 × 26 + 50 = 336 pixels.
        Me.ClientSize = New Size(420, c_ITEMS.Length * 26 + 50)
        For i As Integer = 0 To c_ITEMS.Length - 1
            Me.Controls.Add(New Label With {.Text = c_ITEMS(i), .Location = New Point(10, 12 + i * 26), .Size = New Size(110, 20)})
            txtItems(i) = New TextBox With {.Location = New Point(125, 10 + i * 26), .Size = New Size(280, 20)}
            Me.Controls.Add(txtItems(i))
        Next
        btnEntry = New Button With {.Text = "登録", .Location = New Point(245, c_ITEMS.Length * 26 + 15)}
        btnCancel = New Button With {.Text = "閉じる", .Location = New Point(330, c_ITEMS.Length * 26 + 15)}
        Me.Controls.Add(btnEntry)
        Me.Controls.Add(btnCancel)
    End Sub

    ''' <summary>
    ''' 入力内容を登録する（時・分は2桁にそろえる：起動判定は時分の文字列比較）
    ''' </summary>
    Public Function Registration() As Boolean
        Dim values(c_ITEMS.Length - 1) As String
        For i As Integer = 0 To c_ITEMS.Length - 1
            values(i) = txtItems(i).Text.Trim
        Next
        Dim h, m As Integer
        ' Index 0 is the chain code, 6 the job ID, 4 the hour and 5 the minute; an empty chain
        ' code or job ID, non-numeric input, or an hour or minute outside 0–23 or 0–59 returns
        ' False.
        If values(0) = "" OrElse values(6) = "" OrElse Not Integer.TryParse(values(4), h) OrElse Not Integer.TryParse(values(5), m) _
            OrElse h < 0 OrElse h > 23 OrElse m < 0 OrElse m > 59 Then
            Return False
        End If
        ' Pads the values, so an hour of "9" is saved as "09" and getJOB's string comparison
        ' orders "0905" after "0859".
        values(4) = h.ToString("00")
        values(5) = m.ToString("00")
        Dim scsxml As New clsScheduleSetXml(SetXmlPath)
        ' The return value is ignored: with no file the table is still empty, so the first
        ' registration creates the file.
        scsxml.initScheduleSetXml()
        Return scsxml.setNewData(values)
    End Function

    Private Sub btnEntry_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEntry.Click
        If Registration() Then
            Me.Close()
        Else
            MessageBox.Show("チェーンコード・ジョブID・起動時刻を正しく入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class

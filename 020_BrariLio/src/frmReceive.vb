''' <summary>
''' 受信画面（048 のスケジューラとメニューが開く）。
''' clsProcRecv で受信し、受信したファイルを PrivoLia で取り込み、ファイル毎の結果を一覧に出す。
''' </summary>
Public Class frmReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>最後の受信の通信情報（R_PROC_ERR_FLG は True が正常）</summary>
    Public commInfo As DranoVel.clsCommunicationInfo
    Protected info As IT2ShareInfo.clsShareInfo
    Protected procRecv As clsProcRecv
    ''' <summary>
    ''' Set by SetScheduler. While it is True, ReceiveProc always asks clsProcRecv not to display,
    ''' whatever blnResultDisp says.
    ''' </summary>
    Protected schedulerMode As Boolean = False

    Protected WithEvents btnReceive As New Button
    Protected WithEvents btnClose As New Button
    Protected grdResult As New DataGridView
    Protected lblStatus As New Label

    ''' <summary>
    ''' The grid columns are created in the order KIND, FILE, RECORD, ERR_RECORD, MESSAGE.
    ''' showResult adds cell values by position, so the two lists must stay in the same order.
    ''' </summary>
    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo)
        info = paraInfo
        commInfo = New DranoVel.clsCommunicationInfo
        Me.Text = "データ受信"
        Me.ClientSize = New Size(720, 420)
        Me.StartPosition = FormStartPosition.CenterScreen
        lblStatus.SetBounds(12, 12, 560, 24)
        lblStatus.Text = "［受信］で受信と取込を行います。"
        grdResult.SetBounds(12, 44, 696, 320)
        grdResult.ReadOnly = True
        grdResult.AllowUserToAddRows = False
        grdResult.RowHeadersVisible = False
        For Each col As String() In New String()() {New String() {"KIND", "データ種"}, New String() {"FILE", "ファイル"}, _
                New String() {"RECORD", "件数"}, New String() {"ERR_RECORD", "エラー件数"}, New String() {"MESSAGE", "結果"}}
            grdResult.Columns.Add(col(0), col(1))
        Next
        grdResult.Columns("FILE").Width = 220
        grdResult.Columns("MESSAGE").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        btnReceive.Text = "受信"
        btnReceive.SetBounds(524, 378, 88, 30)
        btnClose.Text = "閉じる"
        btnClose.SetBounds(620, 378, 88, 30)
        ' Esc and the close button both end a modally shown form with Cancel.
        btnClose.DialogResult = DialogResult.Cancel
        Me.CancelButton = btnClose
        Me.Controls.AddRange(New Control() {lblStatus, grdResult, btnReceive, btnClose})
    End Sub

    ''' <summary>スケジューラから動かす（確認・結果の表示をしない）</summary>
    Public Sub SetScheduler()
        schedulerMode = True
    End Sub

    ''' <summary>
    ''' 受信と取込。戻り値は clsProcRecv.ReceiveProc のもの（0 正常、1 受信なし、101/201/301 取込の異常・警告、
    ''' 1000 通信異常、9900 中止、9999 準備異常、-1 例外）。ok は通信と取込が最後まで動いたとき True。
    ''' print は帳票出力の指定（スケジューラの引数をそのまま受ける）。
    ''' </summary>
    Public Function ReceiveProc(ByVal blnResultDisp As Boolean, ByVal print As String, ByRef ok As Boolean) As Integer
        ' A new clsProcRecv is made for each run, and commInfo is replaced by its result. After
        ' this call, callers and showResult see only the latest run.
        procRecv = New clsProcRecv(info)
        ' For example, in scheduler mode ReceiveProc(True, ...) still passes False.
        Dim ret As Integer = procRecv.ReceiveProc(blnResultDisp AndAlso Not schedulerMode)
        commInfo = procRecv.commInfo
        ' Communication failure, cancel, preparation failure and exception count as not ok. Any
        ' other code counts as ok, including 1 (nothing received) and the import warnings
        ' 101/201/301.
        Select Case ret
            Case 1000, 9900, 9999, -1
                ok = False
            Case Else
                ok = True
        End Select
        ' The grid and label are refreshed even in scheduler mode.
        showResult(ret)
        Return ret
    End Function

    Protected Sub showResult(ByVal ret As Integer)
        grdResult.Rows.Clear()
        ' There is one grid row per received file. A file count of 0 leaves the grid empty.
        For i As Integer = 0 To CInt(commInfo.R_FILE_COUNT) - 1
            Dim r As DranoVel.clsCommunicationInfo.COMM_RESULT = commInfo.RESULT(i)
            ' A True ERR_FLG shows "正常"; otherwise the file's error message is shown.
            grdResult.Rows.Add(r.FILE_DATA_KIND, IO.Path.GetFileName(r.FILE_PATH), r.RECORD_COUNT, r.ERR_RECORD_COUNT, _
                               IIf(r.ERR_FLG, "正常", r.ERR_MESSAGE))
        Next
        Select Case ret
            Case 0 : lblStatus.Text = "受信 " & commInfo.R_FILE_COUNT & " ファイルを取り込みました。"
            Case 1 : lblStatus.Text = "受信データはありませんでした。"
            Case 101, 201, 301 : lblStatus.Text = "取込でエラーのあったファイルがあります。"
            Case 9900 : lblStatus.Text = "受信を中止しました。"
            ' This branch covers 1000, 9999, -1 and any unlisted code, with the process error
            ' message appended.
            Case Else : lblStatus.Text = "受信でエラーが発生しました。" & commInfo.R_PROC_ERR_MSG
        End Select
    End Sub

    Private Sub btnReceive_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReceive.Click
        Dim ok As Boolean
        ' The button is disabled during the run, and the Finally block enables it again even when
        ' an exception escapes.
        btnReceive.Enabled = False
        Try
            Dim ret As Integer = ReceiveProc(True, "", ok)
            ' Only code 1000 raises a message box; every other outcome is reported through the
            ' label alone.
            If ret = 1000 Then
                MsgBox("通信でエラーが発生しました" & vbCrLf & commInfo.R_PROC_ERR_MSG, MsgBoxStyle.Critical, Me.Text)
                ' AndAlso means ReceiveCommErrProc runs only for the JX protocol. A nonzero result
                ' from it shows its own message.
                If commInfo.P_PROTOCOL = DranoVel.clsCommunicationInfo.PROTOCOL_JX_PRIVANO AndAlso procRecv.ReceiveCommErrProc() <> 0 Then
                    MsgBox(procRecv.CommErrProcErrMsg, MsgBoxStyle.Critical, Me.Text)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        Finally
            btnReceive.Enabled = True
        End Try
    End Sub

End Class

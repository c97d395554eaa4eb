''' <summary>
''' IT2iteran.exe（プロセス番号 2）の起動。二重起動などを確認し、スプラッシュを出してメニューをモーダルで開く。
''' 引数：CmdArgs(0) = 選択しておくチェーンコード（システム切替時）
''' </summary>
Module IT2iteranMain
    Private Const ProgramName As String = "quateRen/AE"

    <STAThread()> _
    Public Sub Main(ByVal CmdArgs() As String)
        Try
            Dim ProcessCtrl As New IT2ProcessCtl.clsProcessCtl
            Dim strArg As String = String.Empty
            Dim blnLastProcNGFlg As Boolean = False
            Dim strLastProcNGMsg As String = String.Empty
            Dim blnProcCheckErrMsg As Boolean = False

            ' Only the first argument is used; with none, FrmiTeran receives an empty chain code.
            If CmdArgs.Length > 0 Then strArg = CmdArgs(0)

            ' The second argument is True whenever any argument was passed; the return code picks
            ' a branch below, and 0 goes straight on.
            Dim iRet As Integer = ProcessCtrl.quateRenStartProc(2, CmdArgs.Length > 0, False)
            Select Case iRet
                Case 0
                ' Code 10 brings the process registered as number 2 to the front, waits one second
                ' and then still opens this instance's menu.
                Case 10
                    ProcessCtrl.setProcessActive(ProcessCtrl.getProcessNo2Name(2))
                    Threading.Thread.Sleep(1000)
                ' Codes 5 and 90 stop the process with End, so quateRenEndProc is never reached
                ' for them.
                Case 5
                    MsgBox("quateRen/AEは既に起動中です", MsgBoxStyle.Information, ProgramName)
                    ProcessCtrl.setProcessActive(ProcessCtrl.getProcessNo2Name(2))
                    End
                ' Code 20 flags the form and calls quateRenStartProc again with True; that second
                ' return value is not checked.
                Case 20
                    MsgBox("quateRen/AEの前回起動時に異常終了している可能性があります", MsgBoxStyle.Exclamation, ProgramName)
                    blnLastProcNGFlg = True
                    ProcessCtrl.quateRenStartProc(2, True, False)
                Case 90
                    MsgBox("スケジューラ起動中です", MsgBoxStyle.Information, ProgramName)
                    End
                Case 999
                    blnProcCheckErrMsg = True
                ' Any unlisted code becomes text for the form to show, e.g. 3000 gives
                ' "…（コード：3000）".
                Case Else
                    'チェックポイントのエラーコード（例 3000：自動データ削除処理中）
                    strLastProcNGMsg = "前回終了時に処理中断の可能性があります（コード：" & iRet & "）"
            End Select

            Dim StartDisp As New FrmStartDisp
            StartDisp.Show()
            ' DoEvents lets the splash paint before FrmiTeran is built; the form receives the
            ' splash so it can hide it.
            Application.DoEvents()

            Dim frm As New FrmiTeran(strArg, StartDisp)
            frm.blnLastProcNGFlg = blnLastProcNGFlg
            frm.strLastProcNGMsg = strLastProcNGMsg
            frm.blnProcCheckErrMsg = blnProcCheckErrMsg
            ' ShowDialog blocks until the menu closes, and only then are both forms disposed and
            ' the end of process 2 recorded.
            frm.ShowDialog()
            frm.Dispose()
            StartDisp.Dispose()

            ProcessCtrl.quateRenEndProc(2)
        Catch ex As Exception
            ' Any exception, including one thrown inside the menu, ends here with End, so
            ' quateRenEndProc is skipped.
            MsgBox("起動時に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, ProgramName)
            End
        End Try
    End Sub

End Module

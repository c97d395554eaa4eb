' Runs a start check for code 9 before opening the Zallalix form, which may stop the launch or
' warn about an abnormal last run. The form runs modally, and the end call for code 9 follows its
' closing, so the two calls bracket the form's lifetime.
Imports IT2Global.gFnc

Module Zallalix
    Private Const ProgramName As String = "Zallalix"

    <STAThread>
    Public Sub Main(ByVal CmdArgs() As String)
        Try
            Dim clsProcessMng As IT2ProcessCtl.clsProcessCtl = New IT2ProcessCtl.clsProcessCtl()
            Dim iRet As Integer
            Dim blnArg As Boolean = False
            Dim blnLastProcNGFlg As Boolean = False
            Dim strArg As String

            ' Only the first argument is used; without one, strArg stays Nothing and the form
            ' receives Nothing.
            If CmdArgs.Length > 0 Then
                strArg = CmdArgs(0)
                blnArg = True
            End If

            iRet = clsProcessMng.quateRenStartProc(9, blnArg, False)

            ' Return codes not tested below fall through to opening the form.
            If (iRet = 10) Then
                clsProcessMng.setProcessActive(ProgramName)
                Threading.Thread.Sleep(1000)
            ElseIf (iRet = 5) Then
                'Process Error
                MsgBox("Zallalixは既に起動中です", MsgBoxStyle.Information, ProgramName)
                clsProcessMng.setProcessActive(ProgramName)
                Threading.Thread.Sleep(1000)
                End
            ElseIf (iRet = 20) Then
                MsgBox("Zallalixの前回起動時に異常終了している可能性があります", MsgBoxStyle.Exclamation, ProgramName)
                blnLastProcNGFlg = True
                ' Start is requested again with the argument flag forced True, and its result is
                ' ignored.
                clsProcessMng.quateRenStartProc(9, True, False)
            ElseIf (iRet = 90) Then
                'RScheduler Error
                MsgBox("スケジューラ起動中です", MsgBoxStyle.Information, ProgramName)
                End
            End If

            Dim frm As FrmZallalix = New FrmZallalix(strArg)
            frm.blnLastProcNGFlg = blnLastProcNGFlg
            frm.ShowDialog()
            frm.Dispose()
            ' Not reached if an exception escapes, since the handler ends the process.
            clsProcessMng.quateRenEndProc(9)

        Catch ex As Exception
            MsgBox("起動時に失敗しました" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace, MsgBoxStyle.Critical, ProgramName)
            End
        End Try
    End Sub

End Module

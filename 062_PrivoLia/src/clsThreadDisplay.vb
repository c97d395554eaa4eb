' Shows frmProcDisp as a modal dialog on its own worker thread, so its message loop runs apart
' from the calling thread, and tears it down afterwards. DisplayStartProc creates the form and
' thread and waits until the thread runs. DisplayWait_ctl runs the dialog and disposes it once
' ShowDialog ends. DisplayEndProc hides the form, then aborts and joins the worker.
Imports System.Threading
Imports PrivoLia.frmProcDisp

Public Class clsThreadDisplay
    Private DispFrm As frmProcDisp
    Private Disp_Thread As Threading.Thread

    Public Sub DisplayStartProc()

        DispFrm = New frmProcDisp
        Disp_Thread = New Threading.Thread(AddressOf DisplayWait_ctl)
        Try
            Disp_Thread.Start()
            ' Busy-waits until the worker reports Running, then gives the dialog 300 ms to appear.
            Do
            Loop While Disp_Thread.ThreadState <> Threading.ThreadState.Running
            Threading.Thread.Sleep(300)

            Application.DoEvents()

        Catch ex As System.Exception
        End Try

    End Sub

    Private Sub DisplayWait_ctl()
        Try
            DispFrm.ShowDialog()
        Catch ex As Threading.ThreadAbortException
            Try
                Threading.Thread.ResetAbort()
            Catch ex2 As System.Exception
            End Try
        Catch ex As System.Exception
        Finally
            Try
                DispFrm.Close()
                DispFrm.Dispose()
                DispFrm = Nothing
            Catch ex As System.Exception
            End Try
        End Try
    End Sub

    Public Sub DisplayEndProc()
        Dim state As Threading.ThreadState

        ' The field is copied because the worker's Finally sets it to Nothing; Invoke runs the
        ' hide on the thread running the dialog's message loop.
        Dim frm As frmProcDisp = DispFrm
        If Not IsNothing(frm) Then
            Try
                frm.Invoke(New MethodInvoker(Sub()
                                                 frm.Enabled = False
                                                 frm.Hide()
                                             End Sub))
            Catch ex As System.Exception
            End Try
        End If

        If IsNothing(Disp_Thread) Then Exit Sub
        state = Disp_Thread.ThreadState
        Try
            Disp_Thread.Abort()
            Disp_Thread.Join()
            Disp_Thread = Nothing
            DispFrm = Nothing
        Catch wExcept As Threading.ThreadAbortException
            Threading.Thread.ResetAbort()
        Catch ex As System.Exception

        Finally
            Try
                DispFrm.Close()
                DispFrm.Dispose()
                DispFrm = Nothing
            Catch ex As System.Exception
            End Try

        End Try
    End Sub

End Class

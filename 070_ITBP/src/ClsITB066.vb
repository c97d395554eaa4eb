' DisplayStartProc creates the dialog and a thread that shows it modally, then waits briefly for
' the dialog to appear. DisplayEndProc hides the dialog through Invoke, then aborts and joins that
' thread. The two share the DispFrm and Disp_Thread fields, so the dialog is closed and disposed
' by whichever thread's cleanup reaches it.
Option Strict On
Option Explicit On
Imports System.Threading

''' <summary>
''' Shows a ClsITB067 dialog on a separate thread. DisplayEndProc hides it on that thread and does
''' nothing to the form when DisplayStartProc has not run.
''' </summary>
Public Class ClsITB066

    Private DispFrm As ClsITB067
    Private Disp_Thread As System.Threading.Thread
    Private disptitle As String
    Public Sub New(ByVal paraTitle As String)

        disptitle = paraTitle
    End Sub

    Public Sub DisplayStartProc()

        DispFrm = New ClsITB067
        DispFrm.MyTitle = disptitle
        Disp_Thread = New System.Threading.Thread(AddressOf DisplayWait_ctl)
        Try
            Disp_Thread.Start()
            ' Spins until the display thread reports Running or has stopped, then waits 300 ms so
            ' ShowDialog can start before the caller continues.
            Do
            Loop Until Disp_Thread.ThreadState = ThreadState.Running OrElse (Disp_Thread.ThreadState And ThreadState.Stopped) = ThreadState.Stopped
            Threading.Thread.Sleep(300)
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DisplayWait_ctl()

        Try
            ' ShowDialog blocks the display thread until the form closes or the thread is aborted;
            ' the Finally then disposes the form and clears DispFrm.
            DispFrm.ShowDialog()
        Catch thex As ThreadAbortException
            Try
                ' ResetAbort stops the abort from being raised again when this handler ends.
                Threading.Thread.ResetAbort()
            Catch ex As Exception

            End Try
        Catch ex As Exception
        Finally
            Try
                DispFrm.Close()
                DispFrm.Dispose()
                DispFrm = Nothing
            Catch ex As Exception

            End Try
        End Try
    End Sub

    Public Sub DisplayEndProc()

        ' フォームは表示スレッドのもの: 隠すのもそのスレッドで
        Dim frm As ClsITB067 = DispFrm
        ' A local copy is used because the display thread may set DispFrm to Nothing at any
        ' moment.
        If Not IsNothing(frm) Then
            Try
                frm.Invoke(New Windows.Forms.MethodInvoker(Sub()
                                                               frm.Enabled = False
                                                               frm.Hide()
                                                           End Sub))
            Catch ex As Exception
            End Try
        End If
        Dim ts As ThreadState
        If IsNothing(Disp_Thread) = False Then
            ts = Disp_Thread.ThreadState

            Try
                ' Join waits until the display thread's Finally has closed and disposed the form.
                Disp_Thread.Abort()
                Disp_Thread.Join()
                Disp_Thread = Nothing
                DispFrm = Nothing
            Catch thex As ThreadAbortException
                Threading.Thread.ResetAbort()
            Catch ex As Exception
            Finally
                Try
                    DispFrm.Close()
                    DispFrm.Dispose()
                    DispFrm = Nothing
                Catch ex As Exception

                End Try
            End Try
        End If
    End Sub

End Class

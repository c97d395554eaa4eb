' Shows a modal progress form with a given title on its own thread while the calling thread keeps
' working. DisplayStartProc builds the form, starts the display thread and waits until it runs.
' DisplayEndProc closes the form on that thread through Invoke, then joins the thread and aborts
' it if needed. DispFrm and Disp_Thread are shared by both threads, and the two public calls must
' come in that order.
Option Strict On
Option Explicit On
Imports System.Threading
Imports System.Windows.Forms
''' <summary>
'''通信処理中の画面表示処理クラス
'''</summary>
'''<remarks></remarks>
Public Class clsThreadDisplay
    Private DispFrm As DranoVel.frmCommunicationDisp
    Private Disp_Thread As System.Threading.Thread
    Private disptitle As String

    Public Sub New(ByVal paraTitle As String)

        disptitle = paraTitle

    End Sub

    Public Sub DisplayStartProc()

        DispFrm = New DranoVel.frmCommunicationDisp()
        DispFrm.MyTitle = disptitle
        Disp_Thread = New Thread(New System.Threading.ThreadStart(AddressOf DisplayWait_ctl))

        Try
            Disp_Thread.Start()

            ' Busy-waits until the thread reports Running. The 300 ms sleep and DoEvents then give
            ' the dialog time to appear before the caller goes on.
            Do While (Disp_Thread.ThreadState <> Threading.ThreadState.Running)
            Loop

            System.Threading.Thread.Sleep(300)
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception

        End Try

    End Sub

    'Modal画面を表示
    Private Sub DisplayWait_ctl()

        Try
            ' ShowDialog runs a message loop on this thread and returns once CloseDisp closes the
            ' form; the Finally then disposes it.
            DispFrm.ShowDialog()

        Catch ex As ThreadAbortException
            Try
                ' ResetAbort cancels the automatic rethrow of the abort, so the thread still
                ' reaches the Finally and ends normally.
                System.Threading.Thread.ResetAbort()
            Catch exResetAbort As Exception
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

    Private Sub CloseDisp()
        DispFrm.Close()
    End Sub

    Public Sub DisplayEndProc()

        ' DisplayStartProc must have run first, otherwise DispFrm is Nothing here.
        ' フォームは表示スレッドのもの: 閉じるのもそのスレッドで (別スレッドからの Hide は Mono で止まる)。
        ' 閉じたモーダルのループは他の画面を使えるように戻して終わる (中止されたループは戻さない)
        If DispFrm.IsHandleCreated Then
            ' Invoke needs a window handle, so a form whose handle was never created is not closed
            ' here.
            DispFrm.Invoke(New MethodInvoker(AddressOf CloseDisp))
        End If

        If Not (IsNothing(Disp_Thread)) Then

            If Not (Disp_Thread.ThreadState = Threading.ThreadState.Running) Then
            End If

            Try

                ' The closed dialog ends its thread; Abort only ends a ShowDialog still running, and
                ' Join waits until the display thread's Finally has disposed the form.
                Disp_Thread.Join(3000)
                Disp_Thread.Abort()
                Disp_Thread.Join()
                Disp_Thread = Nothing
                DispFrm = Nothing

            Catch ex As ThreadAbortException
                System.Threading.Thread.ResetAbort()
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
